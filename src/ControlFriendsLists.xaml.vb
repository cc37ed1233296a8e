Imports System.Windows.Controls
Imports System.Windows.Input
Imports FirstFloor.ModernUI.Windows
Imports FirstFloor.ModernUI.Windows.Navigation
Imports MicroVK.Api
Imports MicroVK.ApiTypes

Public NotInheritable Class ControlFriendsLists
	Implements IContent

	''' <summary>
	''' -1 means no list has been shown yet, so the first selection always loads its members.
	''' </summary>
	Private _id As Integer = -1

	''' <summary>
	''' Set when a list is opened for editing: the next click loads the lists and the members again.
	''' </summary>
	Private _edited As Boolean

	Public Sub OnFragmentNavigation(e As FragmentNavigationEventArgs) Implements IContent.OnFragmentNavigation

	End Sub

	Public Async Sub OnNavigatedTo(e As NavigationEventArgs) Implements IContent.OnNavigatedTo
		' Lists are fetched only on the first visit. If the request returns nothing,
		' ItemsSource stays Nothing and the next visit tries again.
		If Me.FriendsListBox1.ItemsSource Is Nothing Then
			Me.FriendsListBox1.ItemsSource = (Await Friends.GetLists())?.items
			If Me.FriendsListBox1.Items.Count > 0 Then
				Me.FriendsListBox1.SelectedIndex = 0
				Me.UpdateViewListBox()
			End If
		End If
	End Sub

	Public Sub OnNavigatedFrom(e As NavigationEventArgs) Implements IContent.OnNavigatedFrom

	End Sub

	Public Sub OnNavigatingFrom(e As NavigatingCancelEventArgs) Implements IContent.OnNavigatingFrom

	End Sub

	''' <summary>
	''' Clicking the list that is already selected fires this too. UpdateViewListBox skips the
	''' reload in that case, unless a list was opened for editing since.
	''' </summary>
	Private Sub FriendsListBox1_OnPreviewMouseUp(sender As Object, e As MouseButtonEventArgs)
		Me.UpdateViewListBox()
	End Sub

	Private Sub FriendsViewListBox1_OnPreviewMouseUp(sender As Object, e As MouseButtonEventArgs)
		Me.UpdateModernFrame()
	End Sub

	''' <summary>
	''' Opens the chosen list in EditFriendList in the side panel; the name goes URL-encoded.
	''' </summary>
	Private Sub EditMenuItem_OnClick(sender As Object, e As RoutedEventArgs)
		Dim listItem As FriendListItem = TryCast(FriendsListBox1.SelectedItem, FriendListItem)
		If listItem Is Nothing Then Return
		Me._edited = True
		OtherApi.MyWindow1.ShowFlyout(MahApps.Metro.Controls.Position.Right, "EditFriendList.xaml#id=" & listItem.id & "&name=" & listItem.name.UrlEncode, listItem.name, False, 0, True)
	End Sub

	Private Sub UpdateModernFrame()
		If Me.FriendsViewListBox1.SelectedItem IsNot Nothing Then
			Dim selectedUser As user = TryCast(FriendsViewListBox1.SelectedItem, user)
			Me.ModernFrame1.Source = New Uri("/Pages/PageUserInfo.xaml#user_id=" & CStr(selectedUser.id) & "&margin=-360", UriKind.RelativeOrAbsolute)
		End If
	End Sub

	Public Async Sub UpdateViewListBox()
		If FriendsListBox1.SelectedItem Is Nothing Then
			Return
		End If
		Dim listItem As FriendListItem = TryCast(FriendsListBox1.SelectedItem, FriendListItem)

		' Reselecting the list already shown does nothing, so its members are not fetched
		' again, unless a list was opened for editing since.
		If listItem.id = Me._id AndAlso Not Me._edited Then
			Return
		End If
		' The id is stored before the await. A repeat click during loading then returns early
		' instead of starting a second request.
		Me._id = listItem.id
		If Me._edited Then
			Me._edited = False
			' The lists are fetched again for the names as saved; the selection stays.
			Dim index = Me.FriendsListBox1.SelectedIndex
			Me.FriendsListBox1.ItemsSource = If((Await Friends.GetLists())?.items, Me.FriendsListBox1.ItemsSource)
			Me.FriendsListBox1.SelectedIndex = index
		End If
		' Clears the profile on the right, since that friend may not belong to the newly
		' chosen list.
		ModernFrame1.Source = Nothing
		Dim members = (Await MicroVK.Api.Friends.Get("", "", "", {MicroVK.Api.Enums.fields.photo_100}, "", listItem.id, "name"))?.items
		' A list chosen while this one loaded keeps its own members.
		If listItem.id = Me._id Then Me.FriendsViewListBox1.ItemsSource = members
	End Sub

End Class
