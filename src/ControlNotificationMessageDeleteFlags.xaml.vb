''' <summary>
''' Pop-up content for code 3 (message flags reset): the contact's name and the notification text.
''' DataContext is a MicroVKTypes.Notification.
''' </summary>
Public Class ControlNotificationMessageDeleteFlags

    Private Sub ControlNotificationMessageDeleteFlags_OnLoaded(sender As Object, e As RoutedEventArgs)
        Dim notify As MicroVKTypes.Notification = CType(DataContext, MicroVKTypes.Notification)
        TitleTextBlock.Text = New Converter.ConverterNameGet().Convert(notify.user_id, GetType(String), Nothing, Nothing).ToString
        TextTextBlock.Text = notify.text
        If My.Settings.speak3 Then Speak.SpeakText(TitleTextBlock.Text & ". " & TextTextBlock.Text)
    End Sub
End Class
