''' <summary>
''' Pop-up content for a new message (codes 4 and 40) and for the notices of OtherApi.ShowMicroVkNot.
''' DataContext is a MicroVKTypes.Notification: its title (or the sender's name) and its message body
''' (or text).
''' </summary>
Public Class ControlNotificationMessage

    Private Sub ControlNotificationMessage_OnLoaded(sender As Object, e As RoutedEventArgs)
        Dim notify As MicroVKTypes.Notification = CType(DataContext, MicroVKTypes.Notification)
        TitleTextBlock.Text = If(notify.title.IsNullOrEmpty, New Converter.ConverterNameGet().Convert(notify.user_id, GetType(String), Nothing, Nothing).ToString, notify.title)
        TextTextBlock.Text = If(notify.Message?.body, notify.text)
        If (notify.type = 4 AndAlso My.Settings.speak4) OrElse (notify.type = 40 AndAlso My.Settings.speak40) Then
            Speak.ks(TitleTextBlock.Text & ". " & TextTextBlock.Text)
        End If
    End Sub
End Class
