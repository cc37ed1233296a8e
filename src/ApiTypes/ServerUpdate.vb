Imports MicroVK.Api.Enums
Imports MicroVK.Api.Messages
Imports MicroVK.Api.Types
Imports Newtonsoft.Json.Linq

Namespace ApiTypes
''' <summary>
''' http://vk.com/dev/using_longpoll - разбор пакетов
''' </summary>
Public Class ServerUpdate
    ''' <summary>
    ''' Public fields filled by position from one update array. Any field an event does not carry
    ''' keeps its default value.
    ''' </summary>
    Public type As LongPollEvent
    Public flags As MessageFlags
    Public message_id As Integer
    Public chat_id As Integer
    Public user_id As Integer
    Public text As String
    Public platform_id As Integer
    Public peer_id As Integer
    Public count As Integer
    Public timestamp As Integer
    Public random_id As Integer
    Public attachments As List(Of LPAtachment)
    Public fwd As JToken
    Public fwd_count As Integer
    Public source_act As ChatActions

    ' http://vk.com/dev/using_longpoll
    Public Sub New(ByVal _raw As JToken)
        ' Element 0 is the event code, and every case below reads the remaining elements by
        ' position.
        Me.type = CInt(_raw(0))
        Select Case type
            Case LongPollEvent.ResetMessageFlags '	$mid,	$flags	Сброс флагов сообщения
                message_id = _raw(1)
                flags = CInt(_raw(2))
                ' The peer is optional for this event, so it is read only when a fourth element is
                ' present.
                If _raw.Count > 3 Then
                    ' вообще, тут не нужно было передавать этот параметр, но vkontakte, как всегда:)
                    peer_id = _raw(3)
                    user_id = ApiHelper.PeerIdToUserId(peer_id)
                    chat_id = ApiHelper.PeerIdToChatId(peer_id)
                End If
            Case LongPollEvent.NewMessage, LongPollEvent.EditMessage '	$mid,	$flags,	$from_id,	$timestamp,	$subject,	$text,	$attachments
                message_id = _raw(1)
                flags = CInt(_raw(2))
                peer_id = _raw(3)
                user_id = ApiHelper.PeerIdToUserId(peer_id)
                chat_id = ApiHelper.PeerIdToChatId(peer_id)
                timestamp = _raw(4)
                ' Decoding comes first, so an encoded "&lt;br&gt;" also becomes a line break:
                ' "a&lt;br&gt;b" turns into "a", a newline, then "b".
                text = Net.WebUtility.HtmlDecode(_raw(5).ToString).Replace("<br>", vbNewLine)

                If _raw.Count > 6 Then
                    attachments = New List(Of LPAtachment)
                    fwd = _raw(6)("fwd")
                    ' In a chat the sender is not in the peer id but in the extra field "from".
                    If chat_id > 0 Then user_id = MyExtension.ToInt(_raw(6)("from"))
                    For Each extraField As JProperty In _raw(6).Children
                        If extraField.Name Like "attach*_type" Then
                            ' "attach2_type" gives "2", and the matching payload is then read from
                            ' "attach2".
                            Dim thisnum = extraField.Name.Replace("attach", "").Replace("_type", "")
                            attachments.Add(New LPAtachment(extraField.Value.ToString, _raw(6)("attach" & thisnum).ToString))
                        ElseIf extraField.Name.StartsWith("fwd_count", StringComparison.Ordinal) Then
                            fwd_count = MyExtension.ToInt(_raw(6)("fwd_count"))
                        ElseIf extraField.Name = "source_act" Then
                            ' An unknown action name leaves source_act at its zero value.
                            [Enum].TryParse(_raw(6)("source_act").ToString, source_act)
                        End If
                    Next
                End If

                If _raw.Count > 7 Then random_id = _raw(7)
                ' Outgoing messages stop here, before the metric, so only received messages are
                ' counted. All fields above are already filled.
                If flags.HasFlag(MessageFlags.Outbox) Then Return

                ' A nonzero chat_id marks a group conversation rather than a one-to-one dialog.
                If chat_id > 0 Then
                    MetricaManager.ReportEvent("message_chat_receive")
                Else
                    MetricaManager.ReportEvent("message_receive")
                End If
            Case LongPollEvent.ReadingAllIncomingMessages, LongPollEvent.ReadAllOutgoingMessages '	$peerId,	$local_id
                peer_id = _raw(1)
                user_id = ApiHelper.PeerIdToUserId(peer_id)
                chat_id = ApiHelper.PeerIdToChatId(peer_id)
                message_id = _raw(2)
            ' The raw user id is negated, so -123 becomes user 123.
            Case LongPollEvent.FriendOnline, LongPollEvent.FriendOffline
                ' @FriendOnline: $user_id, $extra, $timestamp
                ' @FriendOffline:	$user_id,	$flags,	$timestamp
                user_id = CInt(_raw(1)) * -1
                platform_id = _raw(2)
                If type = LongPollEvent.FriendOnline Then
                    ' Building this update already changes the online state held by UserManager.
                    UserManager.UpdateOnline(user_id, True)
                ElseIf type = LongPollEvent.FriendOffline Then
                    UserManager.UpdateOnline(user_id, False)
                Else
                    Return
                End If


            Case LongPollEvent.Typing, LongPollEvent.UserTypesTextInChat, LongPollEvent.RecordsAudio '@UserTyping:
                '[61, $user_id, $flags]	$user_id (При добавлении флага 0 offset)	Пользователь $user_id печатает в диалоге
                '[62, $user_id, $chat_id]	$user_id, $chat_id (При добавлении флага 0 offset)	Пользователь $user_id печатает в беседе $chat_id
                user_id = _raw(1)
                If type = LongPollEvent.UserTypesTextInChat Then chat_id = _raw(2)
            Case LongPollEvent.UnreadCountChanged
                count = _raw(1)
            ' Any other event keeps only type.
            Case Else
        End Select
    End Sub
End Class
End Namespace
