Imports FirstFloor.ModernUI.Windows
Imports FirstFloor.ModernUI.Windows.Navigation
Imports MicroVK.Managers.MessagesManager

''' <summary>
''' The messages page: the dialog list, and the open dialogs as tabs (MyTabItem, each holding a
''' ControlDialog). MessagesManager.OpenDialog navigates here with the fragment
''' ?user_id=…&amp;chat_id=…&amp;start_message_id=…&amp;forward_messages=…&amp;compact=…, which selects or adds
''' that dialog's tab.
''' </summary>
Public NotInheritable Class PageMessage
    Implements IContent

    Public Sub New()
        InitializeComponent()
        MessagesManager.DialogsTabControl = DialogsTabControl1
        ' The tab strip follows the setting while the page is shown.
        DialogsTabControl1.SetBinding(TabControl.TabStripPlacementProperty, New Binding("IsTabBottom") With {.Source = My.Settings, .Converter = New Converter.BoolToDockConvert})
        DialogsListBox.ItemsSource = Api.Messages.DialogsList
    End Sub

    Private Sub PageMessage_Loaded(sender As Object, e As RoutedEventArgs)
        If Api.Messages.DialogsList.Count = 0 Then MessagesManager.RefreshDialog()
    End Sub

    Private Sub RefreshButton_Click(sender As Object, e As RoutedEventArgs)
        MessagesManager.RefreshDialog()
    End Sub

    Private Sub DialogsListBox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        Dim dialog = TryCast(DialogsListBox.SelectedItem, ApiTypes.dialog)
        If dialog?.message Is Nothing Then Return
        ' Cleared so that a second click on the same row opens it again.
        DialogsListBox.SelectedIndex = -1
        MessagesManager.OpenDialog(dialog.message.user_id, dialog.message.chat_id)
    End Sub

    Public Async Sub OnFragmentNavigation(e As FragmentNavigationEventArgs) Implements IContent.OnFragmentNavigation
        ' GetFragment also turns a chat's peer id given as user_id into "chat_id=N".
        Dim fragment As String = ApiHelper.GetFragment(e.Fragment.GetIntParametr("user_id"), e.Fragment.GetIntParametr("chat_id"))
        Dim user_id As Integer = fragment.GetIntParametr("user_id")
        Dim chat_id As Integer = fragment.GetIntParametr("chat_id")
        If user_id = 0 AndAlso chat_id = 0 Then Return

        If FindTab(fragment) Is Nothing Then
            ' The tab header names the user, so an unknown user is fetched first.
            If user_id > 0 AndAlso Not UserManager.Contains(user_id) Then UserManager.AddRange(Await Api.Users.Get(user_id.ToString, "photo_50,online"))
            If FindTab(fragment) Is Nothing Then DialogsTabControl1.Items.Add(NewTab(user_id, chat_id, fragment))
        End If
        Dim tab = FindTab(fragment)
        Dim forward_messages As String = e.Fragment.GetParametr("forward_messages")
        If Not forward_messages.IsNullOrEmpty Then DirectCast(tab.Content, ControlDialog).SendControl1.ForwardMessages = forward_messages
        tab.IsSelected = True
    End Sub

    Private Function FindTab(fragment As String) As MyTabItem
        Return DialogsTabControl1.Items.OfType(Of MyTabItem).FirstOrDefault(Function(t) t.Description = fragment)
    End Function

    ''' <summary>
    ''' The header shows the dialog's name with a close button; its menu closes this tab or the others.
    ''' </summary>
    Private Function NewTab(user_id As Integer, chat_id As Integer, fragment As String) As MyTabItem
        Dim tab As New MyTabItem With {.Description = fragment, .Content = New ControlDialog With {.Fragment = fragment}}
        Dim dialog = Api.Messages.DialogsDictionary.GetSafeValue(MessagesManager.GetKey(user_id, chat_id))
        Dim title As String = If(chat_id > 0, dialog?.message?.title, If(user_id < 0, UserManager.GetGroup(user_id)?.name, UserManager.GetUser(user_id)?.full_name))
        If title.IsNullOrEmpty Then title = If(chat_id > 0, chat_id, user_id).ToString

        Dim closeButton As New Button With {.Content = "×", .Padding = New Thickness(4, 0, 4, 0), .Margin = New Thickness(6, 0, 0, 0), .ToolTip = My.Resources.Close}
        AddHandler closeButton.Click, Sub() MessagesManager.CloseDialog(user_id, chat_id)
        Dim closeItem As New MenuItem With {.Header = My.Resources.Close}
        AddHandler closeItem.Click, Sub() MessagesManager.CloseDialog(user_id, chat_id)
        Dim closeOthersItem As New MenuItem With {.Header = My.Resources.closeOthersTab}
        AddHandler closeOthersItem.Click, Sub() MessagesManager.CloseOtherDialog(user_id, chat_id)

        Dim panel As New StackPanel With {.Orientation = Orientation.Horizontal}
        panel.Children.Add(New TextBlock With {.Text = title, .VerticalAlignment = VerticalAlignment.Center})
        panel.Children.Add(closeButton)
        Dim header As New Border With {.Child = panel, .BorderBrush = SystemColors.HighlightBrush, .ContextMenu = New ContextMenu}
        header.ContextMenu.Items.Add(closeItem)
        header.ContextMenu.Items.Add(closeOthersItem)
        header.SetBinding(Border.BorderThicknessProperty, New Binding("IsSelected") With {.Source = tab, .Converter = New Converter.BoolToDialogTabsBorderThickness})
        tab.Header = header
        Return tab
    End Function

    ''' <summary>
    ''' The dialog now shown is told to the notifications (ActiveDialogKey) and to UserManager
    ''' (CurrentUserId).
    ''' </summary>
    Private Sub DialogsTabControl1_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        ' Selection changes in the lists inside the tabs bubble up here too.
        If e.OriginalSource IsNot DialogsTabControl1 Then Return
        Dim fragment As String = If(TryCast(DialogsTabControl1.SelectedItem, MyTabItem)?.Description, "")
        Dim user_id As Integer = fragment.GetIntParametr("user_id")
        Dim chat_id As Integer = fragment.GetIntParametr("chat_id")
        OtherApi.ActiveDialogKey = If(fragment = "", "", MessagesManager.GetKey(user_id, chat_id))
        MessagesManager.CurrentUserId = user_id
    End Sub

    Public Sub OnNavigatedFrom(e As NavigationEventArgs) Implements IContent.OnNavigatedFrom
        OtherApi.ActiveDialogKey = ""
        MessagesManager.CurrentUserId = 0
    End Sub

    Public Sub OnNavigatedTo(e As NavigationEventArgs) Implements IContent.OnNavigatedTo
    End Sub

    Public Sub OnNavigatingFrom(e As NavigatingCancelEventArgs) Implements IContent.OnNavigatingFrom
    End Sub
End Class
