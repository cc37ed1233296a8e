Imports FirstFloor.ModernUI.Windows
Imports FirstFloor.ModernUI.Windows.Navigation

Partial Public Class FriendsList
    Implements IContent

    Private Async Function GetAllFriends(e As FirstFloor.ModernUI.Windows.Navigation.FragmentNavigationEventArgs) As Task

        ' Kept so the scroll handler can request further pages of the same list.
        MyFragment = e.Fragment

        ' Without an "=" in the fragment this index throws; the part after it is passed to every
        ' request.
        Dim myFragmentValue = e.Fragment.Split("=")(1)

        ' Offset 0 fetches the first page; any other first character leaves the previous
        ' collection in place.
        Select Case e.Fragment(0)
            Case "a"
                FriendsCollection1 = Await friends.[get](myFragmentValue, 0)
            Case "o"
                FriendsCollection1 = Await friends.GetOnline(myFragmentValue, 0)
            Case "m"
                FriendsCollection1 = Await friends.GetMutual(myFragmentValue, 0)
        End Select

        ListBox1.ItemsSource = FriendsCollection1
        If ListBox1.Items.Count > 0 Then
            ListBox1.ScrollIntoView(ListBox1.Items(0))
            ListBox1.SelectedIndex = 0
        End If

    End Function

    Private Async Sub ScrollViewer_ScrollChanged(sender As Object, e As ScrollChangedEventArgs)

        Dim viewer As ScrollViewer = e.OriginalSource
        viewer.ApplyTemplate()
        Dim scb = viewer.Template.FindName("PART_VerticalScrollBar", viewer)

        Dim verticalBar As ScrollBar = scb
        If Not IsNothing(FriendsCollection1) Then

            ' Only a positive multiple of 50 means the last page was full; the next starts at
            ' offset Count, so 100 items ask from 100 while 120 stop.
            If verticalBar.Value = verticalBar.Maximum And FriendsCollection1.Count > 0 And FriendsCollection1.Count Mod 50 = 0 Then
                Dim myFragmentValue = MyFragment.Split("=")(1)

                Select Case MyFragment(0)
                    Case "a" ' все
                        For Each MyFriend In Await friends.[get](myFragmentValue, FriendsCollection1.Count)
                            FriendsCollection1.Add(MyFriend)
                        Next
                    Case "o" ' Online
                        For Each MyFriend In Await friends.GetOnline(myFragmentValue, FriendsCollection1.Count)
                            FriendsCollection1.Add(MyFriend)
                        Next
                    Case "m" ' Вместе
                        For Each MyFriend In Await friends.GetMutual(myFragmentValue, FriendsCollection1.Count)
                            FriendsCollection1.Add(MyFriend)
                        Next
                End Select
            End If

        End If

    End Sub

End Class
