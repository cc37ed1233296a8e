' Edits notification settings for one contact, stored as NoticeSettings rows in the local
' MicroVKDB table under Key. A page fragment or a UserSelect sets the user and chat ids.
' UpdateView then reads the row and fills the Favorite and Ignore checkbox panels.
' MainStackPanel_OnClick reads the panels back and inserts or updates the row, and
' DeleteHyperlink_OnClick removes it. The reader and the writer both set the new-message checkbox
' tags from the chat id first, because each child checkbox's Tag is the code that gets stored.
Imports System.Windows
Imports System.Windows.Controls
Imports FirstFloor.ModernUI.Windows
Imports FirstFloor.ModernUI.Windows.Controls
Imports FirstFloor.ModernUI.Windows.Navigation
Imports MicroVK.ApiTypes

Partial Public NotInheritable Class NotifySettings
    Implements IContent

    ''' <summary>
    ''' _userSelect1 is set only by UpdateView(u). While it is set, the name and photo for a new row
    ''' come from it.
    ''' </summary>
    Dim _userId As String, _chatId As String, _userSelect1 As UserSelect, _title As String

    ''' <summary>
    ''' A nonzero chat id wins, so chat_id "12" gives the key "c12". Otherwise the raw user id is
    ''' the key.
    ''' </summary>
    Public ReadOnly Property Key As String
        Get
            If _chatId.ToInt <> 0 Then Return $"c{_chatId}"
            Return _userId
        End Get
    End Property

    ''' <summary>
    ''' Clearing _userSelect1 here means UpdateView only reads an existing row for a fragment
    ''' navigation and never inserts one.
    ''' </summary>
    Sub OnFragmentNavigation(e As FragmentNavigationEventArgs) Implements IContent.OnFragmentNavigation
        _userId = e.Fragment.GetParametr("user_id")
        _chatId = e.Fragment.GetParametr("chat_id")
        _title = e.Fragment.GetParametr("title")
        _userSelect1 = Nothing
        UpdateView()
    End Sub

    Sub OnNavigatedFrom(e As NavigationEventArgs) Implements IContent.OnNavigatedFrom
    End Sub

    Sub OnNavigatedTo(e As NavigationEventArgs) Implements IContent.OnNavigatedTo
    End Sub

    Sub OnNavigatingFrom(e As NavigatingCancelEventArgs) Implements IContent.OnNavigatingFrom
    End Sub

    ''' <summary>
    ''' Holding the picked contact lets the parameterless UpdateView create a row with its name and
    ''' photo if none exists yet.
    ''' </summary>
    Sub UpdateView(u As UserSelect)
        _userId = u.id.ToString
        _chatId = u.chat_id.ToString
        _userSelect1 = u
        HyperlinkSGrid.Visibility = Visibility.Collapsed
        UpdateView()
    End Sub

    ''' <summary>
    ''' Closes the flyout, then points the main window at the ControlNotifyListSetting page.
    ''' </summary>
    Private Sub SettingsHyperlink_OnClick(sender As Object, e As RoutedEventArgs)
        OtherApi.MyWindow1.Flyout1.IsOpen = False
        OtherApi.MyWindow1.ContentSource = New Uri("Content/ControlNotifyListSetting.xaml", UriKind.RelativeOrAbsolute)
    End Sub

    ''' <summary>
    ''' Loads the row for Key. A missing row is created here only when a selection is held.
    ''' </summary>
    Async Sub UpdateView()
        Dim n = Await MicroVKDB.Client.Table(Of NoticeSettings).Where(Function(s) s.Id = Key).FirstOrDefaultAsync

        If n Is Nothing AndAlso _userSelect1 IsNot Nothing Then
            n = New NoticeSettings With {.Id = Key}
            n.first_name = _userSelect1.first_name
            n.last_name = _userSelect1.last_name
            n.photo = _userSelect1.photo_50
            Await MicroVKDB.Client.InsertAsync(n)
        End If

        ' The tags must be set before the panels are read below, since each box's Tag is matched
        ' against the stored codes. Chats use a different code and hide Favorite61CheckBox and
        ' Ignore61CheckBox.
        If _chatId.ToInt = 0 Then
            FavoriteNewMessageCheckBox.Tag = 4
            IgnoreNewMessageCheckBox.Tag = 4
            Favorite61CheckBox.Visibility = Visibility.Visible
            Ignore61CheckBox.Visibility = Visibility.Visible
        Else
            FavoriteNewMessageCheckBox.Tag = 40
            IgnoreNewMessageCheckBox.Tag = 40
            Favorite61CheckBox.Visibility = Visibility.Collapsed
            Ignore61CheckBox.Visibility = Visibility.Collapsed
        End If

        If n IsNot Nothing Then
            FavoriteCheckBox.IsChecked = n.Favorite
            IgnoreCheckBox.IsChecked = n.Ignore

            ' With the master box on, a child is checked only if its Tag code is in the stored
            ' list. With it off, every child shows checked as the default.
            If n.Favorite Then
                For Each box In FavoriteCheckBoxsPanel.Children.OfType(Of CheckBox)
                    box.IsChecked = n.ActiveNotifications?.Contains(box.Tag?.ToString.ToInt)
                Next
            Else
                For Each box In FavoriteCheckBoxsPanel.Children.OfType(Of CheckBox)
                    box.IsChecked = True
                Next
            End If

            If n.Ignore Then
                For Each box In IgnoreCheckBoxsPanel.Children.OfType(Of CheckBox)
                    box.IsChecked = n.NotActiveNotifications?.Contains(box.Tag?.ToString.ToInt)
                Next
            Else
                For Each box In IgnoreCheckBoxsPanel.Children.OfType(Of CheckBox)
                    box.IsChecked = True
                Next
            End If
        Else
            ' With no row, both master boxes are off and every child is checked.
            FavoriteCheckBox.IsChecked = False
            IgnoreCheckBox.IsChecked = False

            For Each box In FavoriteCheckBoxsPanel.Children.OfType(Of CheckBox)
                box.IsChecked = True
            Next

            For Each box In IgnoreCheckBoxsPanel.Children.OfType(Of CheckBox)
                box.IsChecked = True
            Next
        End If
    End Sub

    ''' <summary>
    ''' Saves the panel state on a click inside the main panel. existing keeps the loaded row so
    ''' that the end chooses between insert and update.
    ''' </summary>
    Private Async Sub MainStackPanel_OnClick(sender As Object, e As RoutedEventArgs)
        Dim n = Await MicroVKDB.Client.Table(Of NoticeSettings).Where(Function(s) s.Id = Key).FirstOrDefaultAsync
        Dim existing = n
        Dim u As user = Nothing

        ' This repeats the tag setup from UpdateView so the collected codes match chat or user
        ' mode. For a user, the profile is looked up through ConverterUserGet.
        If _chatId.ToInt = 0 Then
            FavoriteNewMessageCheckBox.Tag = 4
            IgnoreNewMessageCheckBox.Tag = 4
            Favorite61CheckBox.Visibility = Visibility.Visible
            Ignore61CheckBox.Visibility = Visibility.Visible
            u = TryCast(New Converter.ConverterUserGet().Convert(_userId, GetType(String), Nothing, Nothing), user)
        Else
            FavoriteNewMessageCheckBox.Tag = 40
            IgnoreNewMessageCheckBox.Tag = 40
            Favorite61CheckBox.Visibility = Visibility.Collapsed
            Ignore61CheckBox.Visibility = Visibility.Collapsed
        End If

        ' A chat gets no lookup, so a held selection supplies the names. Without one, the page
        ' title and a default camera photo are used.
        If u Is Nothing AndAlso _userSelect1 IsNot Nothing Then
            If _userSelect1 IsNot Nothing Then
                u = New user With {.first_name = _userSelect1.first_name, .last_name = _userSelect1.last_name, .photo = _userSelect1.photo_50}
            End If
        ElseIf _chatId.ToInt > 0 Then
            u = New user With {.first_name = _title, .photo = "https://vk.com/images/camera_50.png"}
        End If

        Dim checkedFavoriteBoxes = (From box In FavoriteCheckBoxsPanel.Children.OfType(Of CheckBox)
                      Where box.IsChecked)
        ' Each checked child adds its Tag as an integer code; for example, a checked new-message
        ' box in a chat adds 40.
        Dim activeCodes = checkedFavoriteBoxes.Select(Function(box) CInt(box.Tag?.ToString.ToInt)).ToArray

        Dim checkedIgnoreBoxes = (From box In IgnoreCheckBoxsPanel.Children.OfType(Of CheckBox)
                      Where box.IsChecked)
        Dim notActiveCodes = checkedIgnoreBoxes.Select(Function(box) CInt(box.Tag?.ToString.ToInt)).ToArray

        ' Name and photo are written only for a new row, so an existing row keeps the ones it has.
        If n Is Nothing Then
            n = New NoticeSettings With {.Id = Key}
            ' A contact found nowhere gets a row without name and photo.
            n.first_name = u?.first_name
            n.last_name = u?.last_name
            n.photo = u?.photo
        End If

        ' A code list is kept only while its master box is checked. Unchecking the box stores
        ' Nothing, so UpdateView later shows the all-checked default.
        n.ActiveNotifications = If(FavoriteCheckBox.IsChecked, activeCodes, Nothing)
        n.Favorite = FavoriteCheckBox.IsChecked.Value
        n.NotActiveNotifications = If(IgnoreCheckBox.IsChecked, notActiveCodes, Nothing)
        n.Ignore = IgnoreCheckBox.IsChecked.Value

        If existing Is Nothing Then
            Await MicroVKDB.Client.InsertAsync(n)
        Else
            Await MicroVKDB.Client.UpdateAsync(n)
        End If
    End Sub

    ''' <summary>
    ''' Deletes the row for Key, then refreshes the view. If a selection is held, UpdateView at once
    ''' inserts a fresh row for the same Key.
    ''' </summary>
    Private Async Sub DeleteHyperlink_OnClick(sender As Object, e As RoutedEventArgs)
        Dim n = Await MicroVKDB.Client.Table(Of NoticeSettings).Where(Function(s) s.Id = Key).FirstOrDefaultAsync
        If n IsNot Nothing Then Await MicroVKDB.Client.DeleteAsync(n)
        UpdateView()
    End Sub
End Class
