' Builds a sample notification for the button that was clicked, so each kind of notification can
' be previewed. The button's Tag holds the type number, and Select Case fills a Notification with
' preview text for that type. Tags that match no case produce no notification. When no current
' user is known, a placeholder user with id 0 is used, so user_id and tag still get values. The
' notification is passed to NotificationsManager.ShowNotify as a one-element list.
Imports System.Windows
Imports System.Windows.Controls
Imports MicroVK.MicroVKTypes

Public NotInheritable Class NotificationPage


    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
        Dim user = OtherApi.MyUser
        If user Is Nothing Then
            user = New ApiTypes.user With {.id = 0}
        End If

        Dim notify As Notification
        ' CInt converts the Tag, which may be a string set in XAML, and a non-numeric Tag makes it
        ' throw.
        Select Case CInt(DirectCast(sender, Button).Tag)
            Case Notification.NotificationType.messageDeleteFlags
                notify = New Notification With {.user_id = user.id, .type = Notification.NotificationType.messageDeleteFlags, .text = My.Resources.notifycation_color_prewiew}
            Case Notification.NotificationType.message
                ' Message previews carry a message whose body is the preview text, and the tag
                ' reads "user_id=" plus the id, e.g. "user_id=0" for the placeholder user.
                notify = New Notification With {.user_id = user.id, .text = My.Resources.notifycation_color_prewiew, .type = Notification.NotificationType.message, .Message = New ApiTypes.message With {.body = My.Resources.notifycation_color_prewiew}, .tag = "user_id=" & user.id}
            Case Notification.NotificationType.messageFromChat
                notify = New Notification With {.user_id = user.id, .text = My.Resources.notifycation_color_prewiew, .type = Notification.NotificationType.messageFromChat, .Message = New ApiTypes.message With {.body = My.Resources.notifycation_color_prewiew}, .tag = "user_id=" & user.id}
            Case 41
                notify = New Notification With {.user_id = user.id, .type = 41, .text = My.Resources.SendSuccessfully, .tag = "user_id=" & user.id}
            Case Notification.NotificationType.FriendOnline
                ' Online and offline previews show entry 6 of Api.Messages.DeviceNames in
                ' parentheses.
                notify = New Notification With {.user_id = user.id, .type = Notification.NotificationType.FriendOnline, .text = "(" & Api.Messages.DeviceNames(6) & ")"}
            Case Notification.NotificationType.FriendOffline
                notify = New Notification With {.user_id = user.id, .type = Notification.NotificationType.FriendOffline, .text = "(" & Api.Messages.DeviceNames(6) & ")"}
            Case 61
                ' Types 61 and 62 set only the user and the type, with no text.
                notify = New Notification With {.user_id = user.id, .type = 61}
            Case 62
                notify = New Notification With {.user_id = user.id, .type = 62}
            Case Else
                notify = Nothing
        End Select

        If notify IsNot Nothing Then
            NotificationsManager.ShowNotify({notify}.ToList, True, False)
        End If

    End Sub
End Class
