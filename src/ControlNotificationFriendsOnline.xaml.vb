''' <summary>
''' On load, reads the Notification held in DataContext, writes a text for its type into Run1 and
''' then speaks TextBlock1's text as the per-type settings allow. Typing notifications share
''' Speak.TypingDictionary, keyed by user id, so each user's typing is voiced at most about once a
''' minute.
''' </summary>
Public Class ControlNotificationFriendsOnline

    Private Sub ControlNotificationFriendsOnline_OnLoaded(sender As Object, e As RoutedEventArgs)
        Dim notify As MicroVKTypes.Notification = CType(DataContext, MicroVKTypes.Notification)
        ' Run1 is filled only for users UserManager already knows; for any other user it is left
        ' unchanged, yet the speaking step below still runs.
        If UserManager.Contains(notify.user_id) Then
            Select Case notify.type
                Case MicroVKTypes.Notification.NotificationType.FriendOnline
                    ' Online and offline texts pass through SexToString together with the user's
                    ' sex, while the typing texts are used as they are.
                    Run1.Text = OtherApi.SexToString(My.Resources.friend_online, UserManager.GetUser(notify.user_id).sex)
                Case MicroVKTypes.Notification.NotificationType.FriendOffline
                    Run1.Text = OtherApi.SexToString(My.Resources.friend_offline, UserManager.GetUser(notify.user_id).sex)
                Case 61
                    Run1.Text = My.Resources.friend_typing
                Case 62
                    Run1.Text = My.Resources.friend_typing_chat
            End Select

        End If

        Select Case notify.type
            Case MicroVKTypes.Notification.NotificationType.FriendOnline
                If My.Settings.speak8 Then
                    Speak.SpeakText(TextBlock1.Text)
                End If
            Case MicroVKTypes.Notification.NotificationType.FriendOffline
                If My.Settings.speak9 Then
                    Speak.SpeakText(TextBlock1.Text)
                End If
            Case 61, 62
                Dim key_forTyping As String = notify.user_id.ToString
                If (My.Settings.speak61 AndAlso notify.type = 61) OrElse (My.Settings.speak62 AndAlso notify.type = 62) Then
                    If Speak.TypingDictionary.ContainsKey(key_forTyping) Then
                        ' DateDiff counts whole seconds since the stored time, so a user last
                        ' voiced at 12:00:00 is spoken again only from 12:01:01, when the
                        ' difference reaches 61.
                        If DateDiff(DateInterval.Second, Speak.TypingDictionary(key_forTyping), Now) > 60 Then
                            Speak.TypingDictionary(key_forTyping) = Now
                            Speak.SpeakText(TextBlock1.Text)
                        End If
                    Else
                        ' This is the first typing event from this user, so the time is recorded
                        ' and the text is spoken at once.
                        Speak.TypingDictionary.Add(key_forTyping, Now)
                        Speak.SpeakText(TextBlock1.Text)
                    End If
                End If
            Case Else
                ' Any other type is spoken without checking a setting.
                Speak.SpeakText(TextBlock1.Text)
        End Select


    End Sub
End Class
