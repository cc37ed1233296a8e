''' <summary>
''' Pop-up content for a new message (codes 4 and 40) and for the notices of OtherApi.ShowMicroVkNot.
''' DataContext is a MicroVKTypes.Notification: its title (or the sender's name) and its message body
''' (or text). A message pop-up has a reply box: Enter sends the reply to the message's dialog.
''' </summary>
Public Class ControlNotificationMessage

    Private Sub ControlNotificationMessage_OnLoaded(sender As Object, e As RoutedEventArgs)
        Dim notify As MicroVKTypes.Notification = CType(DataContext, MicroVKTypes.Notification)
        TitleTextBlock.Text = If(notify.title.IsNullOrEmpty, New Converter.ConverterNameGet().Convert(notify.user_id, GetType(String), Nothing, Nothing).ToString, notify.title)
        TextTextBlock.Text = If(notify.Message?.body, notify.text)
        If notify.Message IsNot Nothing Then ReplyTextBox.Visibility = Visibility.Visible
        If (notify.type = MicroVKTypes.Notification.NotificationType.message AndAlso My.Settings.speak4) OrElse (notify.type = MicroVKTypes.Notification.NotificationType.messageFromChat AndAlso My.Settings.speak40) Then
            Speak.SpeakText(TitleTextBlock.Text & ". " & TextTextBlock.Text)
        End If
    End Sub

    ''' <summary>
    ''' The pop-up stays while a reply is typed.
    ''' </summary>
    Private Sub ReplyTextBox_OnGotKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs)
        Dim growl = NotificationsManager.VisibleNotifications.FirstOrDefault(Function(g) g.Content Is Me)
        If growl IsNot Nothing Then growl.IsPinned = True
    End Sub

    ''' <summary>
    ''' A sent reply closes the pop-up and raises "message sent" (41) as a reply from a notification.
    ''' </summary>
    Private Async Sub ReplyTextBox_OnKeyDown(sender As Object, e As KeyEventArgs)
        If e.Key <> Key.Enter OrElse ReplyTextBox.Text.Trim.Length = 0 Then Return
        Dim notify As MicroVKTypes.Notification = CType(DataContext, MicroVKTypes.Notification)
        ReplyTextBox.IsEnabled = False
        Dim mid = Await Api.Messages.Send(ApiHelper.GetPeerId(notify.user_id, notify.chat_id).ToString, ReplyTextBox.Text, "", "", "", "")
        ReplyTextBox.IsEnabled = True
        If mid <= 0 Then Return
        NotificationsManager.VisibleNotifications.FirstOrDefault(Function(g) g.Content Is Me)?.growParrentContent?.PlayHideAnimation()
        NotificationsManager.ShowNotify({New MicroVKTypes.Notification With {.user_id = notify.user_id, .chat_id = notify.chat_id, .type = 41, .text = My.Resources.SendSuccessfully, .tag = notify.tag}}.ToList, False, True)
    End Sub
End Class
