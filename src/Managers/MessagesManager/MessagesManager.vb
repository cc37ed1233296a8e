' Keeps a shared registry of open conversations keyed by a string and ties it to the tab control
' that shows them. A chat is keyed as "c" plus its id and a user as the bare id, and every lookup,
' add and remove applies that rule, with chat_id winning when positive. OpenDialog navigates the
' main window to the message page, and CloseDialog removes matching tabs and then the registry
' entry. GetHistory fetches a page of messages and registers its authors with UserManager.
Imports System.Windows
Imports System.Windows.Controls

Namespace Managers.MessagesManager
Public Class MessagesManager
    ''' <summary>
    ''' Keys come from GetKey: chat 5 is "c5" and user 42 is "42", so both kinds share one
    ''' dictionary without clashing.
    ''' </summary>
    Private Shared ReadOnly DialogDictyonary As New Dictionary(Of String, MicroVKDialog)
    Public Shared CurrentUserId As Integer
    Public Shared DialogsTabControl As TabControl
    Public Shared Function ContainsKey(key As String) As Boolean
        Return DialogDictyonary.ContainsKey(key)
    End Function
    ''' <summary>
    ''' Ids of zero or below never match, and a positive chat_id is checked first even when user_id
    ''' is also set.
    ''' </summary>
    Public Shared Function Contains(Optional user_id As Integer = 0, Optional chat_id As Integer = 0) As Boolean
        If chat_id > 0 Then
            Return ContainsKey("c" & chat_id)
        ElseIf user_id > 0 Then
            Return ContainsKey(user_id.ToString)
        Else
            Return False
        End If
    End Function
    Public Shared Function ContainsUser(user_id As Integer) As Boolean
        Return Contains(user_id)
    End Function
    Public Shared Function ContainsChat(chat_id As Integer) As Boolean
        ' Nothing for an Integer is 0, so only the chat key is checked.
        Return Contains(Nothing, chat_id)
    End Function
    Public Shared Function GetDialogForKey(key As String) As MicroVKDialog
        Return DialogDictyonary.GetSafeValue(key)
    End Function
    Public Shared Function GetDialog(Optional user_id As Integer = 0, Optional chat_id As Integer = 0) As MicroVKDialog
        ' Contains already applies the same key choice, so an unregistered dialog returns Nothing
        ' before any lookup.
        If Contains(user_id, chat_id) Then
            If chat_id > 0 Then
                Return GetDialogForKey("c" & chat_id)
            ElseIf user_id > 0 Then
                Return GetDialogForKey(user_id.ToString)
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function
    Public Shared Function GetUserDialog(user_id As Integer) As MicroVKDialog
        Return GetDialog(user_id)
    End Function
    Public Shared Function GetChatDialog(chat_id As Integer) As MicroVKDialog
        Return GetDialog(chat_id:=chat_id)
    End Function
    ''' <summary>
    ''' Dictionary.Add throws when the key is already registered, so callers must check Contains or
    ''' call Remove first.
    ''' </summary>
    Public Shared Sub AddDialog(vkList As ApiTypes.vk_list, Optional user_id As Integer = 0, Optional chat_id As Integer = 0)
        DialogDictyonary.Add(GetKey(user_id, chat_id), New MicroVKDialog(vkList, user_id, chat_id))
    End Sub
    Public Shared Sub AddUserDialog(list As ApiTypes.vk_list, user_id As Integer)
        AddDialog(list, user_id, 0)
    End Sub
    Public Shared Sub AddChatDialog(list As ApiTypes.vk_list, chat_id As Integer)
        AddDialog(list, 0, chat_id)
    End Sub
    ''' <summary>
    ''' Unlike Contains, a chat_id of zero or below always falls back to the user key, so zero for
    ''' both ids gives "0".
    ''' </summary>
    Public Shared Function GetKey(Optional user_id As Integer = 0, Optional chat_id As Integer = 0) As String
        If chat_id > 0 Then
            Return "c" & chat_id
        Else
            Return user_id.ToString
        End If
    End Function
    Public Shared Sub Remove(Optional user_id As Integer = 0, Optional chat_id As Integer = 0)
        If DialogDictyonary.ContainsKey(GetKey(user_id, chat_id)) Then
            DialogDictyonary.Remove(GetKey(user_id, chat_id))
        End If
    End Sub
    Public Shared Sub Clear()
        DialogDictyonary.Clear()
    End Sub
    Public Shared Sub OpenDialog(Optional user_id As Integer = 0, Optional chat_id As Integer = 0, Optional start_message_id As String = "", Optional forward_messages As String = "", Optional forceCompact As Integer = 0)
        ' The five values are turned into the fragment after "#?" by ToUrlParametrWithRandom, and
        ' the main window navigates there.
        OtherApi.MyWindow.ContentSource = New Uri("Pages/PageMessage.xaml#?" & {{"user_id", user_id.ToString}, {"chat_id", chat_id.ToString}, {"start_message_id", start_message_id}, {"forward_messages", forward_messages}, {"compact", forceCompact.ToString}}.ToUrlParametrWithRandom, UriKind.RelativeOrAbsolute)
        ' Any non-zero forceCompact navigates without showing, activating or restoring the window.
        If forceCompact = 0 Then
            OtherApi.MyWindow.Show()
            OtherApi.MyWindow.Activate()
            OtherApi.MyWindow.WindowState = WindowState.Normal
        End If
    End Sub
    Public Shared Sub CloseDialog(Optional user_id As Integer = 0, Optional chat_id As Integer = 0)
        Dim fragment As String = ApiHelper.GetFragment(user_id, chat_id)
        ' Walks backwards so removing an item does not shift the indices still to visit; each item
        ' is read as a MyTabItem and matched on its Description.
        For i As Integer = DialogsTabControl.Items.Count - 1 To 0 Step -1
            Dim dialogTab = TryCast(DialogsTabControl.Items(i), MyTabItem)
            If dialogTab.Description = fragment Then
                DialogsTabControl.Items.Remove(dialogTab)
            End If
        Next
        ' The registry entry is removed even when no tab matched.
        Remove(user_id, chat_id)
    End Sub
    Public Shared Sub CloseOtherDialog(user_id As Integer, chat_id As Integer)
        Dim fragment As String = ApiHelper.GetFragment(user_id, chat_id)
        For i As Integer = DialogsTabControl.Items.Count - 1 To 0 Step -1
            Dim dialogTab = TryCast(DialogsTabControl.Items(i), MyTabItem)
            ' Each removed tab's ids are parsed back from its Description so its registry entry
            ' goes too, while the matching tab stays registered.
            If dialogTab.Description <> fragment Then
                DialogsTabControl.Items.Remove(dialogTab)
                Dim user_id_1 As Integer = dialogTab.Description.GetIntParametr("user_id")
                Dim chat_id_1 As Integer = dialogTab.Description.GetIntParametr("chat_id")
                Remove(user_id_1, chat_id_1)
            End If
        Next
    End Sub
    Public Shared Function GeDialogFromFragment(fragment As String) As MicroVKDialog
        ' Both ids are parsed from the fragment text, and GetDialog then prefers chat_id when it
        ' is positive.
        Dim user_id As Integer = fragment.GetIntParametr("user_id")
        Dim chat_id As Integer = fragment.GetIntParametr("chat_id")
        Return GetDialog(user_id, chat_id)
    End Function

    Public Shared Async Sub RefreshDialog()
        ' Both caches are emptied before reloading so that old entries are not mixed into the new
        ' list; as an Async Sub it cannot be awaited by callers.
        Api.Messages.DialogsList.Clear()
        Api.Messages.DialogsDictionary.Clear()
        Await Api.Messages.GetDialogs("", "", False)
    End Sub

    ''' <summary>
    ''' Twenty messages of the dialog that fragment names ("user_id=N" or "chat_id=N"), newest first,
    ''' through ApiHelper.ProcessingMessages. A start_message_id starts the page at that message,
    ''' which is included. The authors join UserManager.
    ''' </summary>
    Public Shared Async Function GetHistory(fragment As String, Optional start_message_id As String = "") As Task(Of ApiTypes.vk_list)
        ' peer_id is built by ApiHelper.GetPeerId from both parsed ids, and an empty
        ' start_message_id is sent unchanged.
        Dim res = Await Api.MicroVkApi.GetResponse(Of ApiTypes.vk_list)("messages.getHistory", New String(,) {
                    {"peer_id", ApiHelper.GetPeerId(fragment.GetIntParametr("user_id"), fragment.GetIntParametr("chat_id")).ToString},
                    {"count", "20"},
                    {"start_message_id", start_message_id},
                    {"extended", "1"},
                    {"fields", "photo_50"}
                    }, False)
        ' A failed request or a reply without items yields Nothing, so nothing is registered or
        ' processed.
        If res?.items Is Nothing Then Return Nothing
        If res.profiles IsNot Nothing Then UserManager.AddRange(res.profiles)
        If res.groups IsNot Nothing Then UserManager.AddRange(res.groups)
        ' Runs only after the profiles and groups are added to UserManager.
        Await ApiHelper.ProcessingMessages(res)
        Return res
    End Function
End Class
End Namespace
