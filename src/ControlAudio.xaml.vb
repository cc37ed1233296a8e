' Shows a list of audio tracks chosen by the navigation fragment and loads more when the list is
' scrolled to its end. OnFragmentNavigation stores the fragment in MyFragment, fills MusicList1
' and binds it to ListBox1. ScrollViewer_ScrollChanged reads the same two members to repeat that
' query, passing the current item count as the offset and appending the results in place. The
' shared IsLockScroll flag keeps overlapping scroll events from starting a second load while one
' is awaited. Playlist mode shows the player's own list and never pages.
Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Imports System.Windows
Imports FirstFloor.ModernUI.Windows
Imports MicroVK.types
Imports System.Collections.ObjectModel
Imports System.Windows.Threading
Imports FirstFloor.ModernUI.Windows.Controls
Imports FirstFloor.ModernUI.Windows.Navigation
Imports System.Windows.Controls.Primitives
Partial Public Class ControlAudio
    Implements IContent

    ''' <summary>
    ''' Kept so the scroll handler can repeat the query that filled the list.
    ''' </summary>
    Property MyFragment As String = ""
    ''' <summary>
    ''' Items are added to this same collection, so the bound ListBox shows new pages without being
    ''' rebound.
    ''' </summary>
    Property MusicList1 As ObservableCollection(Of ApiTypes.audio)
    Public Async Sub OnFragmentNavigation(ByVal e As FragmentNavigationEventArgs) Implements IContent.OnFragmentNavigation
        MyFragment = e.Fragment
        Select Case e.Fragment
            Case "my"
                ' The first page is requested here; later pages pass the number of tracks already
                ' loaded.
                MusicList1 = (Await Api.Audio.Get("")).items.ToObservableCollection
                ListBox1.ItemsSource = MusicList1
            Case "recommendations"
                MusicList1 = (Await Api.Audio.GetRecommendations("")).items.ToObservableCollection
                ListBox1.ItemsSource = MusicList1
            Case "playlist"
                ' With no player the previous list stays bound.
                If IsNothing(BassPlayer1) Then
                    Exit Sub
                End If
                MusicList1 = BassPlayer1.Playlist1
                ListBox1.ItemsSource = MusicList1
                ' Selects the track the player is on and scrolls it into view.
                ListBox1.SelectedIndex = BassPlayer1.PlaylistTecIndex1
                ListBox1.ScrollIntoView(ListBox1.SelectedItem)
            Case Else
                ' Any fragment whose first five characters are "searc" counts as a search. The
                ' text after the first "q=" is the query; for example "search?q=abc" gives "abc".
                If Mid(e.Fragment, 1, 5) = "searc" Then
                    MusicList1 = (Await Api.Audio.Search(Split(e.Fragment, "q=")(1), "")).items.ToObservableCollection
                    ListBox1.ItemsSource = MusicList1
                ElseIf Mid(e.Fragment, 1, 5) = "popul" Then
                    ' For "popular?q=12#1" the genre is "12", the part after "q=" up to "#", and
                    ' the second argument is "1", the part after "#". This call returns the
                    ' collection directly rather than an items list.
                    MusicList1 = Await Api.Audio.GetPopular(Split(e.Fragment, "q=")(1).Split("#")(0), e.Fragment.Split("#")(1), "")
                    ListBox1.ItemsSource = MusicList1
                End If
        End Select

    End Sub

    Public Sub OnNavigatedFrom(e As NavigationEventArgs) Implements IContent.OnNavigatedFrom
    End Sub

    Public Sub OnNavigatedTo(e As NavigationEventArgs) Implements IContent.OnNavigatedTo
    End Sub

    Public Sub OnNavigatingFrom(e As NavigatingCancelEventArgs) Implements IContent.OnNavigatingFrom
    End Sub
    ''' <summary>
    ''' Событие блокировки списка, во избежании множетсвеннной автоподгрузки.
    ''' </summary>
    Public Shared IsLockScroll As Boolean = False
    ''' <summary>
    ''' Обрабатываем прокрутку списка аудиозаписей: при достижении конца списка начинается автоподгрузка.
    ''' </summary>
    Private Async Sub ScrollViewer_ScrollChanged(sender As Object, e As ScrollChangedEventArgs)
        Dim scrollViewer As ScrollViewer, scrollbar As Object
        scrollViewer = CType(e.OriginalSource, ScrollViewer)
        ' The template is applied first so that FindName can locate the vertical scrollbar part.
        scrollViewer.ApplyTemplate()
        scrollbar = scrollViewer.Template.FindName("PART_VerticalScrollBar", scrollViewer)
        Dim scrollbar1 As System.Windows.Controls.Primitives.ScrollBar = CType(scrollbar, System.Windows.Controls.Primitives.ScrollBar)

        If Not IsNothing(MusicList1) Then
            ' Loads only at the very bottom of a non-empty list while no other load is running.
            If scrollbar1.Value = scrollbar1.Maximum And MusicList1.Count > 0 And Not IsLockScroll Then
                ' Set before any await so that scroll events raised during the request skip
                ' loading.
                IsLockScroll = True
                Select Case MyFragment
                    Case "my"
                        ' The offset is the current count; with 50 tracks shown, "50" is sent.
                        For Each track As ApiTypes.audio In (Await Api.Audio.Get(MusicList1.Count.ToString)).items
                            MusicList1.Add(track)
                        Next

                    Case "recommendations"
                        For Each track As ApiTypes.audio In (Await Api.Audio.GetRecommendations(MusicList1.Count.ToString)).items
                            MusicList1.Add(track)
                        Next
                    ' The player's playlist is shown whole, so nothing is fetched.
                    Case "playlist"

                    Case Else
                        Select Case Mid(MyFragment, 1, 5)
                            Case "searc"
                                Dim q As String = Split(Me.MyFragment, "q=")(1)
                                For Each track As ApiTypes.audio In (Await Api.Audio.Search(q, MusicList1.Count.ToString)).items
                                    MusicList1.Add(track)
                                Next
                            Case "popul"
                                Dim genreId As String = Split(Me.MyFragment, "q=")(1).Split("#"c)(0)
                                Dim onlyEng = Me.MyFragment.Split("#"c)(1)
                                For Each track As ApiTypes.audio In Await Api.Audio.GetPopular(genreId, onlyEng, MusicList1.Count.ToString)
                                    MusicList1.Add(track)
                                Next
                        End Select

                End Select
                IsLockScroll = False

            End If
        End If
    End Sub

End Class
