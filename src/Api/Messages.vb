Imports System.Collections.ObjectModel
Imports MicroVK.ApiTypes

Namespace Api
Public Class Messages

    ''' <summary>
    ''' Message flags as the API and LongPoll send them.
    ''' </summary>
    <Flags>
    Public Enum MessageFlags
        Unread = 1
        Outbox = 2
    End Enum

    ''' <summary>
    ''' Platform names by the LongPoll platform code (1 mobile … 7 full site).
    ''' </summary>
    Public Shared ReadOnly DeviceNames As String() = {"", "мобильная версия", "iPhone", "iPad", "Android", "Windows Phone", "Windows 10", "полная версия сайта"}

    ''' <summary>
    ''' The loaded dialogs in list order, and the same dialogs by MessagesManager.GetKey.
    ''' </summary>
    Public Shared ReadOnly DialogsList As New ObservableCollection(Of dialog)
    Public Shared ReadOnly DialogsDictionary As New Dictionary(Of String, dialog)

    ''' <summary>
    ''' Returns the id of the sent message. Only message is URL-encoded.
    ''' </summary>
    Public Shared Async Function Send(peer_id As String, message As String, attachment As String, forward_messages As String, user_ids As String, sticker_id As String) As Task(Of Integer)
        Return Await MicroVkApi.GetResponse(Of Integer)("messages.send", New String(,) {
                    {"peer_id", peer_id},
                    {"message", message.UrlEncode},
                    {"attachment", attachment},
                    {"forward_messages", forward_messages},
                    {"user_ids", user_ids},
                    {"sticker_id", sticker_id}
                    }, False)
    End Function

    Public Shared Async Function MarkAsRead(peer_id As Integer, message_ids As String, start_message_id As String) As Task(Of Integer)
        Return Await MicroVkApi.GetResponse(Of Integer)("messages.markAsRead", New String(,) {
                    {"peer_id", peer_id.ToString},
                    {"message_ids", message_ids},
                    {"start_message_id", start_message_id}
                    }, False)
    End Function

    Public Shared Async Function GetLastActivity(user_id As Integer) As Task(Of lastActivity)
        Return Await MicroVkApi.GetResponse(Of lastActivity)("messages.getLastActivity", {{"user_id", user_id.ToString}}, False)
    End Function

    Public Shared Async Function GetLongPollServer() As Task(Of LongPollServer)
        Return Await MicroVkApi.GetResponse(Of LongPollServer)("messages.getLongPollServer", {{"lp_version", MicroVKConst.LpVersion.ToString}}, False)
    End Function

    ''' <summary>
    ''' Loads a page of dialogs into DialogsList and DialogsDictionary; a dialog already loaded is
    ''' replaced in place. Users and communities not yet known are fetched first, so each user dialog
    ''' has its user and each community dialog its group.
    ''' </summary>
    Public Shared Async Function GetDialogs(offset As String, count As String, unread As Boolean) As Task(Of VKList(Of dialog))
        Dim res = Await MicroVkApi.GetResponse(Of VKList(Of dialog))("messages.getDialogs", New String(,) {
                    {"offset", offset},
                    {"count", count},
                    {"unread", If(unread, "1", "")}
                    }, False)
        If res?.items Is Nothing Then Return res

        Dim unknown = res.items.Where(Function(d) d.message IsNot Nothing AndAlso d.message.user_id > 0 AndAlso Not UserManager.Contains(d.message.user_id)).
                                Select(Function(d) d.message.user_id).Distinct.ToList
        If unknown.Any Then UserManager.AddRange(Await Users.Get(String.Join(",", unknown), "photo_50,online,verified"))
        Dim communities = res.items.Where(Function(d) d.message IsNot Nothing AndAlso d.message.user_id < 0 AndAlso Not UserManager.ContainsGroup(d.message.user_id)).
                                    Select(Function(d) -d.message.user_id).Distinct.ToList
        If communities.Any Then UserManager.AddRange(Await Groups.GetById(String.Join(",", communities)))

        For Each d In res.items.Where(Function(i) i.message IsNot Nothing)
            If d.message.chat_id = 0 AndAlso d.message.user_id > 0 Then d.user = UserManager.GetUser(d.message.user_id)
            If d.message.user_id < 0 Then d.group = UserManager.GetGroup(d.message.user_id)
            Dim key = Managers.MessagesManager.MessagesManager.GetKey(d.message.user_id, d.message.chat_id)
            Dim old = DialogsDictionary.GetSafeValue(key)
            If old IsNot Nothing Then
                DialogsList(DialogsList.IndexOf(old)) = d
            Else
                DialogsList.Add(d)
            End If
            DialogsDictionary(key) = d
        Next
        ApiHelper.ProcessingDialogs(res.items)
        Return res
    End Function

End Class
End Namespace
