''' <summary>
''' Pop-up content for code 41 (message sent): the recipient's name and the notification text.
''' DataContext is a MicroVKTypes.Notification.
''' </summary>
Public Class ControlMessageSendSuccessfully

    Private Sub ControlMessageSendSuccessfully_OnLoaded(sender As Object, e As RoutedEventArgs)
        Dim notify As MicroVKTypes.Notification = CType(DataContext, MicroVKTypes.Notification)
        TitleTextBlock.Text = New Converter.ConverterNameGet().Convert(notify.user_id, GetType(String), Nothing, Nothing).ToString
        TextTextBlock.Text = notify.text
        If My.Settings.speak41 Then Speak.SpeakText(TextTextBlock.Text)
    End Sub
End Class
