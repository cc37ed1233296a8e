Imports MicroVK.Api.Enums
Imports MicroVK.Api.Messages
Imports MicroVK.ApiTypes
Imports MicroVK.MicroVKTypes
Imports MicroVK.Managers.MessagesManager

Namespace LongPoll
''' <summary>
''' Receives the events of the network's LongPoll server (http://vk.com/dev/using_longpoll) and hands
''' them to the open dialogs, the dialog list and the pop-ups.
''' </summary>
Public Class LongPollServerParser
    ''' <summary>
    ''' The largest message id seen so far (message.id raises it).
    ''' </summary>
    Public Shared MaxMsgId As Integer

    ''' <summary>
    ''' Asks for a server and waits for its events for as long as the program runs. Started on the
    ''' UI thread, so each await comes back there and the updates are handled on it.
    ''' </summary>
    Public Shared Async Sub Start()
        Dim server As LongPollServer = Nothing
        Do
            If server Is Nothing Then server = Await Api.Messages.GetLongPollServer()
            Dim res As LongPoolServerUpdates = Nothing
            If server IsNot Nothing Then
                Try
                    Using w As New Net.WebClient With {.Encoding = Text.Encoding.UTF8}
                        Dim json = Await w.DownloadStringTaskAsync($"https://{server.server}?act=a_check&key={server.key}&ts={server.ts}&wait=25&mode=2&version={MicroVKConst.LpVersion}")
                        res = Await MyJsonConvert.DeserializeObjectAsync(Of LongPoolServerUpdates)(json)
                    End Using
                Catch ex As Exception
                    NetworkManager.AddError(ex)
                End Try
            End If
            ' With no server or no answer the loop tries again after a short pause.
            If res Is Nothing Then
                Await Task.Delay(5000)
            ElseIf res.failed = 2 OrElse res.failed = 3 Then
                ' The key has expired or the user's data is lost: a new server is needed.
                server = Nothing
            Else
                ' failed 1 (events lost) gives only the ts to go on with.
                server.ts = res.ts
                For Each u In If(res.infos, New List(Of ServerUpdate))
                    Apply(u)
                Next
            End If
        Loop
    End Sub

    ''' <summary>
    ''' The pop-up of one update, built as NotificationPage.Button_Click builds its previews; Nothing
    ''' for an outgoing message, a flags reset that leaves Unread, and the events that have none.
    ''' </summary>
    Public Shared Function ToNotification(u As ServerUpdate) As Notification
        Select Case u.type
            Case LongPollEvent.NewMessage
                If u.flags.HasFlag(MessageFlags.Outbox) Then Return Nothing
                Return New Notification With {.type = If(u.chat_id > 0, Notification.NotificationType.messageFromChat, Notification.NotificationType.message), .user_id = u.user_id, .chat_id = u.chat_id, .text = u.text, .tag = "user_id=" & u.user_id}
            Case LongPollEvent.ResetMessageFlags
                If u.flags.HasFlag(MessageFlags.Unread) Then Return New Notification With {.type = Notification.NotificationType.messageDeleteFlags, .user_id = u.user_id, .chat_id = u.chat_id}
            Case LongPollEvent.FriendOnline, LongPollEvent.FriendOffline
                Return New Notification With {.type = u.type, .user_id = u.user_id, .text = "(" & Api.Messages.DeviceNames.ElementAtOrDefault(u.platform_id) & ")"}
            Case LongPollEvent.Typing, LongPollEvent.UserTypesTextInChat
                Return New Notification With {.type = u.type, .user_id = u.user_id, .chat_id = u.chat_id}
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' A new message joins its open dialog and its row of the dialog list; a reset Unread flag marks
    ''' the held message read; typing reaches the dialog.
    ''' Then the pop-up, if any, goes to ShowNotify.
    ''' </summary>
    Private Shared Sub Apply(u As ServerUpdate)
        Dim n = ToNotification(u)
        Dim key = MessagesManager.GetKey(u.user_id, u.chat_id)
        Dim openDialog = MessagesManager.GetDialogForKey(key)
        Select Case u.type
            Case LongPollEvent.NewMessage
                Dim m As New message With {.chat_id = u.chat_id}
                m.ApplyServerUpdate(u)
                ' A message sent from this program is already in its dialog (SendControl).
                If openDialog?.items IsNot Nothing AndAlso Not openDialog.items.Any(Function(i) i.id = m.id) Then openDialog.items.Add(m)
                ' The message ends the typing shown in the dialog.
                If openDialog?.IsTyping Then openDialog.SetActivity(False)
                Dim row = Api.Messages.DialogsDictionary.GetSafeValue(key)
                If row IsNot Nothing Then
                    ' A chat's row shows its name from its last message.
                    m.title = row.message?.title
                    row.message = m
                End If
                If n IsNot Nothing Then n.Message = m
            Case LongPollEvent.ResetMessageFlags
                Dim held = openDialog?.items?.FirstOrDefault(Function(i) i.id = u.message_id)
                If held IsNot Nothing AndAlso n IsNot Nothing Then
                    held.read_state = True
                    n.text = held.body
                End If
            Case LongPollEvent.Typing, LongPollEvent.UserTypesTextInChat
                openDialog?.SetActivity(True, u.user_id)
        End Select
        If n IsNot Nothing Then NotificationsManager.ShowNotify({n}.ToList)
    End Sub
End Class
End Namespace
