Imports System.Collections.ObjectModel
Imports System.Windows.Threading
Imports System.Windows
Imports System.Windows.Controls
Imports FirstFloor.ModernUI.Windows
Imports FirstFloor.ModernUI.Windows.Controls
Imports FirstFloor.ModernUI.Windows.Navigation
Imports System.Windows.Controls.Primitives

Partial Public Class ControlAudio : Implements IContent
    Property MyFragment As String = ""
    ''' <summary>
    ''' The fragment picks the source. Fragments starting "searc" or "popul" carry a query after
    ''' "q="; "popul" also needs a second value after "#". Any other fragment leaves the list
    ''' unchanged.
    ''' </summary>
    Public Async Sub OnFragmentNavigation(ByVal e As FragmentNavigationEventArgs) Implements IContent.OnFragmentNavigation
        MyFragment = e.Fragment
        Select Case e.Fragment
            Case "my"
                MusicList1 = Await audio.Get("")
                ListBox1.ItemsSource = MusicList1
            Case "recommendations"
                MusicList1 = Await audio.GetRecommendations("")
                ListBox1.ItemsSource = MusicList1
            Case "playlist"
                MusicList1 = BassPlayer1.Playlist1
                ListBox1.ItemsSource = MusicList1
                ' Reselects the track the player is on and scrolls to it.
                ListBox1.SelectedIndex = BassPlayer1.PlaylistTecIndex1
                ListBox1.ScrollIntoView(ListBox1.SelectedItem)
            Case Else
                If Mid(e.Fragment, 1, 5) = "searc" Then
                    ' Takes the text after the first "q="; a fragment without "q=" throws here.
                    MusicList1 = Await audio.Search(Split(e.Fragment, "q=")(1), "")
                    ListBox1.ItemsSource = MusicList1
                ElseIf Mid(e.Fragment, 1, 5) = "popul" Then
                    ' For "popul…q=A#B", A is the first argument and B the second.
                    MusicList1 = Await audio.GetPopular(Split(e.Fragment, "q=")(1).Split("#")(0), e.Fragment.Split("#")(1), "")
                    ListBox1.ItemsSource = MusicList1
                End If
        End Select

    End Sub
    ''' <summary>
    ''' Событие блокировки списка, во избежании множетсвеннной автоподгрузки.
    ''' </summary>
    Public Shared IsLockScroll As Boolean = False
    ''' <summary>
    ''' Обрабатываем прокрутку списка аудиозаписей: при достижении конца списка начинается автоподгрузка.
    ''' </summary>
    Private Async Sub OnRequestBringIntoView(ByVal sender As Object, e As RequestBringIntoViewEventArgs)
        ' Throws unless the request came from a ScrollViewer.
        Dim scrollView As ScrollViewer = CType(e.OriginalSource, ScrollViewer)

        ' Builds the template so the scroll bar part can be found.
        scrollView.ApplyTemplate()
        Dim finName As Object = scrollView.Template.FindName("PART_VerticalScrollBar", scrollView)
        Dim scrollBar As ScrollBar = CType(finName, ScrollBar)
        If IsNothing(MusicList1) Then Exit Sub
        ' Loads more only at the exact bottom and only for a non-empty list. The current count is
        ' the offset: with 100 items loaded, the next page starts at "100".
        If scrollBar.Value = scrollBar.Maximum And MusicList1.Count > 0 Then
            If MyFragment = "my" Then
                Dim music__ As ObservableCollection(Of types.audio) = Await audio.Get(MusicList1.Count.ToString)
                For Each item In music__
                    MusicList1.Add(item)

                Next
            ElseIf MyFragment = "recommendations" Then
                Dim music__ As ObservableCollection(Of types.audio) = Await audio.GetRecommendations(MusicList1.Count.ToString)
                For Each item In music__
                    MusicList1.Add(item)

                Next
            ElseIf MyFragment = "playlist" Then
            ElseIf Mid(MyFragment, 1, 5) = "searc" Then

                Dim music__ As ObservableCollection(Of types.audio) = Await audio.Search(Split(MyFragment, "q=")(1), MusicList1.Count.ToString)
                For Each item In music__
                    MusicList1.Add(item)
                Next
            ElseIf Mid(MyFragment, 1, 5) = "popul" Then
                Dim music__ As ObservableCollection(Of types.audio) = Await audio.GetPopular(Split(MyFragment, "q=")(1).Split("#")(0), MyFragment.Split("#")(1), MusicList1.Count.ToString)
                For Each item In music__
                    MusicList1.Add(item)
                Next
            End If
        End If

    End Sub
End Class
