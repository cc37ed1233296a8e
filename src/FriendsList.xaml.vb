' Shows one user's friends list, picked by the navigation fragment, and loads more of it as the
' list scrolls to the bottom. GetAllFriends keeps the fragment in MyFragment and fills
' FriendsCollection1, which ListBox1 shows. The scroll handler reads both back and appends further
' pages to that collection, so it does nothing until a fragment navigation has run. isLoading lets
' one page request run at a time.
Imports FirstFloor.ModernUI.Windows
Imports FirstFloor.ModernUI.Windows.Navigation
Imports System.Collections.ObjectModel
Imports System.Windows.Controls.Primitives
Imports MicroVK.ApiTypes

Partial Public Class FriendsList
    Implements IContent

    ''' <summary>
    ''' Kept so the scroll handler can repeat the same kind of request for the same user id.
    ''' </summary>
    Private MyFragment As String
    Private FriendsCollection1 As ObservableCollection(Of user)
    Private isLoading As Boolean

    ''' <summary>
    ''' Fragment a=, o= or m= followed by the user id: all, online or mutual friends.
    ''' </summary>
    Public Async Sub OnFragmentNavigation(e As FragmentNavigationEventArgs) Implements IContent.OnFragmentNavigation
        Await GetAllFriends(e)
    End Sub

    Public Sub OnNavigatedFrom(e As NavigationEventArgs) Implements IContent.OnNavigatedFrom
    End Sub

    Public Sub OnNavigatedTo(e As NavigationEventArgs) Implements IContent.OnNavigatedTo
    End Sub

    Public Sub OnNavigatingFrom(e As NavigatingCancelEventArgs) Implements IContent.OnNavigatingFrom
    End Sub

    Private Async Function GetAllFriends(e As FirstFloor.ModernUI.Windows.Navigation.FragmentNavigationEventArgs) As Task

        MyFragment = e.Fragment

        ' The text after the first "=" is the user id: "o=123" gives "123".
        Dim myFragmentValue = e.Fragment.Split("=")(1)

        ' Any other first letter leaves FriendsCollection1 as the previous navigation left it.
        Select Case e.Fragment(0)
            Case "a"
                ' A null response makes the collection Nothing, and the scroll handler then never
                ' loads more.
                FriendsCollection1 = (Await Api.Friends.Get(myFragmentValue, 0, 50, FriendFields))?.items.ToObservableCollection
            Case "o"
                FriendsCollection1 = Await Api.Friends.GetOnline(myFragmentValue, 0)
            Case "m"
                FriendsCollection1 = Await Api.Friends.GetMutual(myFragmentValue, 0)
        End Select

        ListBox1.ItemsSource = FriendsCollection1
        ' Each new load selects the first friend and scrolls it into view.
        If ListBox1.Items.Count > 0 Then
            ListBox1.ScrollIntoView(ListBox1.Items(0))
            ListBox1.SelectedIndex = 0
        End If

    End Function

    Private Shared ReadOnly FriendFields As Api.Enums.fields() = {Api.Enums.fields.photo_100, Api.Enums.fields.online}

    Private Async Sub ScrollViewer_ScrollChanged(sender As Object, e As ScrollChangedEventArgs)

        Dim viewer As ScrollViewer = e.OriginalSource
        ' Applying the template first lets FindName reach PART_VerticalScrollBar.
        viewer.ApplyTemplate()

        Dim verticalBar As ScrollBar = viewer.Template.FindName("PART_VerticalScrollBar", viewer)
        If Not IsNothing(FriendsCollection1) Then

            ' Only a positive multiple of 50 means the last page was full; the next starts at
            ' offset Count, so 100 items ask from 100 while 120 stop.
            ' A scroll at the bottom while a page is loading would ask for the same offset again.
            If verticalBar.Value = verticalBar.Maximum And FriendsCollection1.Count > 0 And FriendsCollection1.Count Mod 50 = 0 And Not isLoading Then
                isLoading = True
                Dim myFragmentValue = MyFragment.Split("=")(1)

                Select Case MyFragment(0)
                    Case "a" ' все
                        ' A null response becomes an empty list, so nothing is added. The Count
                        ' stays a multiple of 50, and the next scroll to the bottom asks for the
                        ' same offset again.
                        For Each MyFriend In If((Await Api.Friends.Get(myFragmentValue, FriendsCollection1.Count, 50, FriendFields))?.items, New List(Of user))
                            FriendsCollection1.Add(MyFriend)
                        Next
                    Case "o" ' Online
                        For Each MyFriend In If(Await Api.Friends.GetOnline(myFragmentValue, FriendsCollection1.Count), New ObservableCollection(Of user))
                            FriendsCollection1.Add(MyFriend)
                        Next
                    Case "m" ' Вместе
                        For Each MyFriend In If(Await Api.Friends.GetMutual(myFragmentValue, FriendsCollection1.Count), New ObservableCollection(Of user))
                            FriendsCollection1.Add(MyFriend)
                        Next
                End Select
                ' This runs only after the awaited page has been appended, which closes the window
                ' for duplicate requests.
                isLoading = False
            End If

        End If

    End Sub

End Class
