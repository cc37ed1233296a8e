' Edits an existing friend list. Fragment navigation reads the list id and name, loads that list's
' friends with photos and marks them selected in the picker. Saving diffs the picker's list
' against its dictionary and sends the name, removed ids and added ids in one call, then closes
' the flyout. The list id kept between the two handlers means navigation must come first.
Imports System.Windows
Imports FirstFloor.ModernUI.Windows
Imports FirstFloor.ModernUI.Windows.Controls
Imports FirstFloor.ModernUI.Windows.Navigation

Public NotInheritable Class EditFriendList
    Implements IContent


#Region "Page methods"

    Public Sub OnNavigatedFrom(ByVal e As NavigationEventArgs) Implements IContent.OnNavigatedFrom
    End Sub

    Public Sub OnNavigatedTo(ByVal e As NavigationEventArgs) Implements IContent.OnNavigatedTo
    End Sub

    Public Sub OnNavigatingFrom(ByVal e As NavigatingCancelEventArgs) Implements IContent.OnNavigatingFrom
    End Sub

#End Region

    ''' <summary>
    ''' Filled from the fragment's "id" parameter. It stays 0 if saving happens before any
    ''' navigation.
    ''' </summary>
    Dim _listId As Integer

    Private Sub EditFriendList_OnInitialized(sender As Object, e As EventArgs)
    End Sub

    Public Async Sub OnFragmentNavigation(e As FragmentNavigationEventArgs) Implements IContent.OnFragmentNavigation
        FriendSelectControl1.Mode = FriendSelectControl.FriendSelectMode.Friends
        _listId = e.Fragment.GetIntParametr("id")
        Dim res = Await Api.Friends.Get("", "", "", New Api.Enums.fields() {Api.Enums.fields.photo_50}, "", _listId, "hints")

        Dim users = res?.items

        FriendSelectControl1.SetSelectedUsers(users.ToObservableCollection)
        ' The members as loaded; the save handler compares the ticked ones against them.
        FriendSelectControl1.FriendsList1 = FriendSelectControl1.FriendDictionary.Values.ToObservableCollection

        ListNameTextBox.Text = e.Fragment.GetParametr("name").UrlDecode
    End Sub

    Private Async Sub FriendsListSave_OnClick(sender As Object, e As RoutedEventArgs)
        ' Keying by id turns the membership tests below into lookups. A repeated id in the list
        ' would make ToDictionary throw.
        Dim friendDict = FriendSelectControl1.FriendsList1.ToDictionary(Function(user) user.id)
        ' For example, dictionary ids {1,2,3} against list ids {2,3,4} give removeInt {1} and
        ' addInt {4}.
        Dim removeInt = (From pair In FriendSelectControl1.FriendDictionary _
            Where Not (friendDict.ContainsKey(pair.Key)) _
            Select pair.Key).ToList()
        Dim addInt = (From pair In friendDict _
            Where Not (FriendSelectControl1.FriendDictionary.ContainsKey(pair.Key)) _
            Select pair.Key).ToList()
        Await Api.Friends.EditList(ListNameTextBox.Text, _listId, removeInt, addInt)
        OtherApi.MyWindow1.Flyout1.IsOpen = False
    End Sub
End Class
