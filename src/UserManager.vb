' Keeps in-memory caches of users and groups keyed by id, filled through Add and AddRange and read
' through Get, GetUser and GetGroup. Group ids are stored and looked up by absolute value, so a
' negative id finds the same group. UpdateOnline changes the cached user's online flag and
' refreshes the open messages page when it belongs to that user.
Imports MicroVK.Managers.MessagesManager
Imports MicroVK.ApiTypes

Public Class UserManager
    Private Shared ReadOnly UsersDictionary As New Dictionary(Of Integer, user)
    Private Shared ReadOnly GroupsDictionary As New Dictionary(Of Integer, group)

    Public Shared Sub Add(ByVal user As user)
        If user Is Nothing Then Return
        ' Assigning by key replaces an existing entry, so the most recently added copy wins.
        UsersDictionary(user.id) = user
    End Sub

    ''' <summary>
    ''' Private, so groups reach the cache only through AddRange.
    ''' </summary>
    Private Shared Sub Add(ByVal group As group)
        If group Is Nothing Then Return
        GroupsDictionary(group.id) = group
    End Sub

    Public Shared Function Contains(ByVal id As Integer) As Boolean
        Return UsersDictionary.ContainsKey(id)
    End Function

    Public Shared Function ContainsGroup(ByVal group_id As Integer) As Boolean
        Return GroupsDictionary.ContainsKey(Math.Abs(group_id))
    End Function

    Public Shared Function [Get](ByVal id As Integer) As user
        Return GetUser(id)
    End Function

    Public Shared Function GetUser(ByVal user_id As Integer) As user
        ' Returns Nothing for an unknown id rather than throwing.
        Return If(Contains(user_id), UsersDictionary(user_id), Nothing)
    End Function

    Public Shared Function GetGroup(ByVal group_id As Integer) As group
        group_id = Math.Abs(group_id)
        Return If(ContainsGroup(group_id), GroupsDictionary(group_id), Nothing)
    End Function

    Public Shared Sub AddRange(ByVal users As IEnumerable(Of user))
        If users Is Nothing Then Return
        For Each u In users
            Add(u)
        Next
    End Sub

    Public Shared Sub AddRange(ByVal groups As group())
        If groups Is Nothing Then Return
        For Each g In groups
            Add(g)
        Next
    End Sub

    Public Shared Sub UpdateOnline(ByVal user_id As Integer, ByVal online As Boolean)
        Dim user = GetUser(user_id)
        If user IsNot Nothing Then user.online = online
        REM обновляем страницу сообщений
        If MessagesManager.CurrentUserId > 0 AndAlso MessagesManager.CurrentUserId = user_id Then
            ' BeginInvoke queues the refresh on the main window's UI thread and returns without
            ' waiting.
            OtherApi.MyWindow1.Dispatcher.BeginInvoke(Sub()
                                                          OtherApi.UpdatePageMessageStatus(user_id, 0, "")
                                                      End Sub)
        End If
    End Sub

End Class
