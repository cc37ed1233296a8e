Imports System.Windows.Controls
Imports System.Windows
Imports MicroVK.ApiTypes
Imports MicroVK.Managers.MessagesManager
''' <summary>
''' One conversation inside a dialog tab: its history, its status line and its composer.
''' </summary>
Partial Public Class ControlDialog
    Public Property UserDialogUd1 As String 'ИД пользователя для отправки сообщения
    Public Property chat_id As String 'ИД чата для отправки сообщения
    ''' <summary>
    ''' "user_id=N" or "chat_id=N", set by the page that opens the tab.
    ''' </summary>
    Public Property Fragment As String
    ''' <summary>
    ''' While set, the view follows new messages at the bottom.
    ''' </summary>
    Private isScroll As Boolean = True
    Private _dialog As MicroVKDialog

    ''' <summary>
    ''' A fragment whose first character is "u" opens a user dialog. Anything else opens a chat. The
    ''' ID is the text after the first "=".
    ''' </summary>
    Private Async Sub ControlDialog_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        Dim ID As String = Me.Fragment.Split("="c)(1)

        If Me.Fragment(0) = "u" Then
            Me.UserDialogUd1 = ID
            Me.Tag = "user_id=" + ID
            Me.chat_id = ""
        Else
            Me.UserDialogUd1 = ""
            Me.chat_id = ID
            Me.Tag = "chat_id=" + ID
        End If
        SendControl1.Tag = Me.Tag
        Dim user_id As Integer = Me.UserDialogUd1.ToInt
        Dim chat As Integer = Me.chat_id.ToInt

        ' History is fetched only while MessagesManager holds no dialog for this key. Later loads
        ' reuse the collection. Chat entries are keyed "c" + ID, so they stay apart from user IDs;
        ' a community's dialog is keyed by its negative id.
        Dim key As String = MessagesManager.GetKey(user_id, chat)
        If Not MessagesManager.ContainsKey(key) Then
            Dim history As vk_list = Await MessagesManager.GetHistory(Me.Fragment)
            If history Is Nothing Then Return
            ' Inserting at index 0 reverses the received order, so the newest message is last.
            Dim items As New ObjectModel.ObservableCollection(Of message)
            For Each msg As message In history.items
                items.Insert(0, msg)
            Next
            history.items = items
            ' A second load of the same tab may have finished during the await.
            If Not MessagesManager.ContainsKey(key) Then MessagesManager.AddDialog(history, user_id, chat)
        End If
        If _dialog IsNot Nothing Then RemoveHandler _dialog.PropertyChanged, AddressOf Dialog_PropertyChanged
        _dialog = MessagesManager.GetDialogForKey(key)
        AddHandler _dialog.PropertyChanged, AddressOf Dialog_PropertyChanged
        _dialog.ListBoxDialog = ListBox1
        ListBox1.ItemsSource = _dialog.items

        ' The dialog opens at the bottom, where the last inserted message sits.
        If Not IsNothing(ListBox1.GetScrollViewer()) Then
            ListBox1.GetScrollViewer().ScrollToBottom()
        End If

        ApiHelper.MarkAllMessagesAsRead(user_id, chat)
        ' The dialog list shows the dialog as read too.
        Dim listDialog = Api.Messages.DialogsDictionary.GetSafeValue(MessagesManager.GetKey(user_id, chat))
        If listDialog IsNot Nothing Then listDialog.unread = 0
        UpdateStatus()
        If user_id > 0 Then Await _dialog.UpdateLastActivityAsync()
    End Sub

    Private Sub ControlDialog_Unloaded(sender As Object, e As RoutedEventArgs) Handles Me.Unloaded
        If _dialog IsNot Nothing Then RemoveHandler _dialog.PropertyChanged, AddressOf Dialog_PropertyChanged
        _dialog = Nothing
    End Sub

    Private Sub Dialog_PropertyChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs)
        If e.PropertyName = "IsTyping" OrElse e.PropertyName = "LastActivity" Then UpdateStatus()
    End Sub

    ''' <summary>
    ''' Shows text, or else who is typing, or else whether the user is online or when last seen.
    ''' </summary>
    Public Sub UpdateStatus(Optional text As String = "")
        If _dialog Is Nothing Then Return
        If text.IsNullOrEmpty Then
            If _dialog.IsTyping Then
                text = _dialog.TypingUserName & " " & My.Resources.is_typing
            ElseIf _dialog.UserId > 0 AndAlso (_dialog.User?.online OrElse _dialog.LastActivity?.online) Then
                text = My.Resources.Online
            ElseIf _dialog.UserId > 0 AndAlso Not (_dialog.LastActivity?.time).IsNullOrEmpty Then
                text = My.Resources.LastActivity & " " & DateTimeOffset.FromUnixTimeSeconds(_dialog.LastActivity.time.ToInt).LocalDateTime.ToString("g")
            End If
        End If
        StatusTextBlock.Text = text
    End Sub

    Private Async Sub ScrollViewer_ScrollChanged(sender As Object, e As ScrollChangedEventArgs)
        Dim scrollViewer As ScrollViewer, scrollbar As Object
        scrollViewer = CType(e.OriginalSource, ScrollViewer)
        scrollViewer.ApplyTemplate()
        scrollbar = scrollViewer.Template.FindName("PART_VerticalScrollBar", scrollViewer)
        Dim scrollbar1 As System.Windows.Controls.Primitives.ScrollBar = CType(scrollbar, System.Windows.Controls.Primitives.ScrollBar)

        ' While isScroll is set, any growth in content height keeps the view at the end.
        If e.ExtentHeightChange > 0 And Me.isScroll Then
            scrollViewer.ScrollToEnd()
        End If
        ' VerticalChange <> 0 ignores changes in content height alone. Clearing isScroll stops the
        ' older messages inserted at the top from jumping the view to the end.
        If scrollbar1.Value = scrollbar1.Minimum And e.VerticalChange <> 0 Then

            Me.isScroll = False
            Dim dialog = _dialog
            Dim items = dialog?.items
            ' A nonzero count means item 0 exists. Its id anchors the request for older
            ' messages.
            If items IsNot Nothing AndAlso items.Count Then
                Dim history As vk_list = Await MessagesManager.GetHistory(Me.Tag.ToString, items.Item(0).id.ToString)
                If history Is Nothing Then Return

                ' The first returned item is the anchor itself, so it is skipped. Only the rest are
                ' inserted.
                Dim olderMessages As IEnumerable(Of message) = history.items.Skip(1)
                dialog.unread = history.unread
                For Each msg As message In olderMessages
                    items.Insert(0, msg)
                Next
                ' Index 19 is a fixed offset. If 19 messages were inserted, it is the message
                ' that was previously at the top.
                If items.Count > 19 Then Me.ListBox1.ScrollIntoView(items.Item(19))
            End If


        ElseIf scrollbar1.Value = scrollbar1.Maximum And e.VerticalChange <> 0 Then
            ' Reaching the bottom turns following new messages back on.
            Me.isScroll = True
        End If
    End Sub

End Class
