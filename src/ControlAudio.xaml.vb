Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Imports System.Windows
Imports FirstFloor.ModernUI.Windows
Imports MicroVK.types
Partial Public Class ControlAudio
    Implements IContent


    ''' <summary>
    ''' The fragment picks the source: "my", "recommendations", "playlist", or a value starting with
    ''' "searc" or "popul" that carries "q=".
    ''' </summary>
    Private Async Sub ControlAudio_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded


        ' ScrollChanged reads MyFragment so that more tracks are loaded from the same source that
        ' filled the list.
        Me.MyFragment = Me.Fragment
        Select Case Me.Fragment
            Case "my"
                MusicList1 = Await audio.Get
                ListBox1.ItemsSource = MusicList1
            Case "recommendations"
                MusicList1 = Await audio.GetRecommendations
                ListBox1.ItemsSource = MusicList1
            Case "playlist"
                If IsNothing(BassPlayer1) Then
                    Exit Sub
                End If
                ' The list uses the player's own queue collection, and the selection follows the
                ' player's current index.
                MusicList1 = BassPlayer1.Playlist1
                ListBox1.ItemsSource = MusicList1
                ListBox1.SelectedIndex = BassPlayer1.PlaylistTecIndex1
                ListBox1.ScrollIntoView(ListBox1.SelectedItem)
            Case Else
                Select Case Mid(Me.Fragment, 1, 5)
                    Case "searc"
                        MusicList1 = Await audio.Search(Split(Me.Fragment, "q=")(1))
                        ListBox1.ItemsSource = MusicList1
                    Case "popul"

                        ' The first argument is the text between "q=" and the first "#". The
                        ' second is the text after the first "#". For example, "...q=a#b" gives
                        ' "a" and "b".
                        MusicList1 = Await audio.GetPopular(Split(Me.Fragment, "q=")(1).Split("#"c)(0), Me.Fragment.Split("#"c)(1))
                        ListBox1.ItemsSource = MusicList1
                End Select
        End Select

    End Sub


    Private Async Sub ScrollViewer_ScrollChanged(sender As Object, e As ScrollChangedEventArgs)
        Dim scrollViewer As ScrollViewer, scrollbar As Object
        scrollViewer = CType(e.OriginalSource, ScrollViewer)
        scrollViewer.ApplyTemplate()
        scrollbar = scrollViewer.Template.FindName("PART_VerticalScrollBar", scrollViewer)
        Dim scrollbar1 As System.Windows.Controls.Primitives.ScrollBar = CType(scrollbar, System.Windows.Controls.Primitives.ScrollBar)

        If Not IsNothing(MusicList1) Then
            ' At the bottom, the current count is sent as the offset. For example, 50 loaded
            ' tracks request "50". An empty list never pages.
            If scrollbar1.Value = scrollbar1.Maximum And MusicList1.Count > 0 Then
                Select Case MyFragment
                    Case "my"
                        For Each ionv As audio In Await audio.Get(MusicList1.Count.ToString)
                            MusicList1.Add(ionv)
                        Next

                    Case "recommendations"
                        For Each ionv As audio In Await audio.GetRecommendations(MusicList1.Count.ToString)
                            MusicList1.Add(ionv)
                        Next
                    ' The play queue is never paged.
                    Case "playlist"

                    Case Else
                        Select Case Mid(MyFragment, 1, 5)
                            Case "searc"
                                Dim q As String = Split(Me.MyFragment, "q=")(1)
                                For Each ionv As audio In Await audio.Search(q, MusicList1.Count.ToString)
                                    MusicList1.Add(ionv)
                                Next
                            Case "popul"
                                Dim ot1q As String = Split(Me.MyFragment, "q=")(1).Split("#"c)(0)
                                Dim ot2q = Me.MyFragment.Split("#"c)(1)
                                For Each ionv As audio In Await audio.GetPopular(ot1q, ot2q, MusicList1.Count.ToString)
                                    MusicList1.Add(ionv)
                                Next
                        End Select

                End Select

            End If
        End If
    End Sub

End Class
