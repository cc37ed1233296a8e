' Settings page for per-contact notifications. A filter list chooses which stored NoticeSettings
' rows (all, favorites or ignored) appear as checked entries in FriendSelectControl1, and
' selecting a checked entry reveals CheckBoxsPanel with NotifySettings1 loaded for it.
' OnNavigatedTo subscribes to the friend control's events and does the first load, and unchecking
' an entry deletes its stored row. Users and chats share one table, keyed by the user id as text
' or by "c" followed by the chat id.
Imports System.Windows
Imports System.Windows.Controls
Imports FirstFloor.ModernUI.Windows
Imports FirstFloor.ModernUI.Windows.Navigation

Public NotInheritable Class ControlNotifyListSetting
    Implements IContent

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub OnFragmentNavigation(e As FragmentNavigationEventArgs) Implements IContent.OnFragmentNavigation
    End Sub

    ''' <summary>
    ''' Shows the settings panel only when the list has a selection and the control's selected user
    ''' is checked; SelectedUser?.IsSelected yields Nothing when no user is set, which If treats as
    ''' False, so the panel collapses.
    ''' </summary>
    Private Sub FriendSelectControl1_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        Dim uselect = TryCast(FriendSelectControl1.FriendsViewListBox1.SelectedItem, ApiTypes.UserSelect)
        If If(FriendSelectControl1.FriendsViewListBox1.SelectedIndex >= 0, FriendSelectControl1.SelectedUser?.IsSelected, False) Then
            CheckBoxsPanel.Visibility = Visibility.Visible
            NameTextBlock.Text = uselect?.full_name
            UpdateCheckBoxPanel(uselect)
        Else
            CheckBoxsPanel.Visibility = Visibility.Collapsed
        End If

    End Sub

    ''' <summary>
    ''' With no argument the current list item is used; NotifySettings1 is refreshed only for a
    ''' checked user, so unchecked entries leave the panel's previous content in place.
    ''' </summary>
    Private Sub UpdateCheckBoxPanel(Optional u As ApiTypes.UserSelect = Nothing)
        If u Is Nothing Then u = TryCast(FriendSelectControl1.FriendsViewListBox1.SelectedItem, ApiTypes.UserSelect)
        If FriendSelectControl1.SelectedUser IsNot Nothing AndAlso FriendSelectControl1.SelectedUser.IsSelected Then
            NotifySettings1.UpdateView(u)
        End If
    End Sub

    Public Sub OnNavigatedFrom(e As NavigationEventArgs) Implements IContent.OnNavigatedFrom
    End Sub

    Public Sub OnNavigatedTo(e As NavigationEventArgs) Implements IContent.OnNavigatedTo

        ' Removing before adding keeps exactly one subscription per event, so navigating back to
        ' the page several times does not make each handler run more than once.
        RemoveHandler FriendSelectControl1.FriendsViewListBox1.SelectionChanged, AddressOf FriendSelectControl1_SelectionChanged
        AddHandler FriendSelectControl1.FriendsViewListBox1.SelectionChanged, AddressOf FriendSelectControl1_SelectionChanged

        RemoveHandler FriendSelectControl1.CheckedFriend, AddressOf FriendSelectControl1_CheckedFriend
        AddHandler FriendSelectControl1.CheckedFriend, AddressOf FriendSelectControl1_CheckedFriend

        RemoveHandler FriendSelectControl1.UnCheckedFriend, AddressOf FriendSelectControl1_UnCheckedFriend
        AddHandler FriendSelectControl1.UnCheckedFriend, AddressOf FriendSelectControl1_UnCheckedFriend
        ' Loads the entries for whatever filter is currently chosen in FriendsListBox1.
        SetSelectedFriends()
    End Sub

    Private Sub FriendSelectControl1_UnCheckedFriend()
        UpddateSettings()

    End Sub

    Private Sub FriendSelectControl1_CheckedFriend()
        UpddateSettings()


    End Sub

    Public Sub OnNavigatingFrom(e As NavigatingCancelEventArgs) Implements IContent.OnNavigatingFrom
    End Sub

    ''' <summary>
    ''' Ignores selection changes while the page is hidden; a cleared selection falls back to index
    ''' 0, the all-settings filter, before reloading.
    ''' </summary>
    Private Sub FriendsListBox1_OnSelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        If Not IsVisible Then Exit Sub
        If FriendsListBox1.SelectedIndex < 0 Then FriendsListBox1.SelectedIndex = 0
        SetSelectedFriends()
    End Sub


    ''' <summary>
    ''' Runs after a friend is checked or unchecked. It first syncs panel visibility, then, if the
    ''' selected user is now unchecked, removes its stored NoticeSettings row so it no longer
    ''' appears in the filtered lists.
    ''' </summary>
    Private Async Sub UpddateSettings()
        UpdateVisiblity()
        If FriendSelectControl1.SelectedUser Is Nothing Then Exit Sub
        ' Builds the same key used when rows are read back: chat_id 5 gives "c5", while chat_id 0
        ' with id 42 gives "42".
        Dim noticeKey As String = If(FriendSelectControl1.SelectedUser.chat_id <= 0, FriendSelectControl1.SelectedUser.id.ToString(), "c" & FriendSelectControl1.SelectedUser.chat_id)
        Dim noticeSetting = Await MicroVKDB.Client.Table(Of NoticeSettings)().Where(Function(s) s.Id = noticeKey).FirstOrDefaultAsync()

        If Not FriendSelectControl1.SelectedUser.IsSelected AndAlso noticeSetting IsNot Nothing Then
            Await MicroVKDB.Client.DeleteAsync(noticeSetting)
        End If

    End Sub

    ''' <summary>
    ''' Index 0 lists every stored setting, 1 only rows with Favorite set, and any other index only
    ''' rows with Ignore set; each row becomes a checked UserSelect, and an empty result clears the
    ''' control's selection instead.
    ''' </summary>
    Private Async Sub SetSelectedFriends()

        If FriendsListBox1.SelectedIndex = 0 Then

            Dim sttngs = Await MicroVKDB.Client.Table(Of NoticeSettings)().ToListAsync

            If sttngs IsNot Nothing AndAlso sttngs.Any() Then
                ' Reverses the key: "c5" becomes id 0 and chat_id 5, and "42" becomes id 42 and
                ' chat_id 0.
                Dim users As List(Of ApiTypes.UserSelect) = sttngs.Select(Function(settings) New ApiTypes.UserSelect() With {
                        .id = If(settings.Id.StartsWith("c", StringComparison.Ordinal), 0, settings.Id.ToInt),
                        .chat_id = If(settings.Id.StartsWith("c", StringComparison.Ordinal), settings.Id.Substring(1).ToInt, 0),
                        .first_name = settings.first_name,
                        .last_name = settings.last_name,
                        .photo_50 = settings.photo, .IsSelected = True
                    }).ToList()

                FriendSelectControl1.SetSelectedUsers(users)
            Else
                FriendSelectControl1.ClearSelectedUsers()
            End If
        ElseIf FriendsListBox1.SelectedIndex = 1 Then
            Dim sttngs = Await MicroVKDB.Client.Table(Of NoticeSettings)().Where(Function(s) s.Favorite = True).ToListAsync
            If sttngs IsNot Nothing AndAlso sttngs.Any() Then
                Dim users As List(Of ApiTypes.UserSelect) = sttngs.Select(Function(settings) New ApiTypes.UserSelect() With {
                        .id = If(settings.Id.StartsWith("c", StringComparison.Ordinal), 0, settings.Id.ToInt),
                        .chat_id = If(settings.Id.StartsWith("c", StringComparison.Ordinal), settings.Id.Substring(1).ToInt, 0),
                        .first_name = settings.first_name,
                        .last_name = settings.last_name,
                        .photo_50 = settings.photo, .IsSelected = True
                    }).ToList()

                FriendSelectControl1.SetSelectedUsers(users)
            Else
                FriendSelectControl1.ClearSelectedUsers()
            End If
        Else
            Dim sttngs = Await MicroVKDB.Client.Table(Of NoticeSettings)().Where(Function(s) s.Ignore = True).ToListAsync
            If sttngs IsNot Nothing AndAlso sttngs.Any() Then
                Dim users As List(Of ApiTypes.UserSelect) = sttngs.Select(Function(settings) New ApiTypes.UserSelect() With {
                        .id = If(settings.Id.StartsWith("c", StringComparison.Ordinal), 0, settings.Id.ToInt),
                        .chat_id = If(settings.Id.StartsWith("c", StringComparison.Ordinal), settings.Id.Substring(1).ToInt, 0),
                        .first_name = settings.first_name,
                        .last_name = settings.last_name,
                        .photo_50 = settings.photo, .IsSelected = True
                    }).ToList()

                FriendSelectControl1.SetSelectedUsers(users)
            Else
                FriendSelectControl1.ClearSelectedUsers()
            End If
        End If


    End Sub

    ''' <summary>
    ''' When no item is selected the ?. yields Nothing, which is treated as False, so the panel
    ''' collapses.
    ''' </summary>
    Public Sub UpdateVisiblity()
        If TryCast(FriendSelectControl1.FriendsViewListBox1.SelectedItem, ApiTypes.UserSelect)?.IsSelected Then
            CheckBoxsPanel.Visibility = Visibility.Visible
        Else
            CheckBoxsPanel.Visibility = Visibility.Collapsed
        End If
    End Sub

End Class
