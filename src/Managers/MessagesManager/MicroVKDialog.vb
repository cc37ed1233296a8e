' Wraps a fetched message list as one open conversation and raises change notifications for its
' typing state and last activity. The constructor copies the list's fields and records which user
' or chat it belongs to. SetActivity fills the typing fields. UpdateLastActivityAsync limits
' refreshes to one every five minutes, and ForceUpdateLastActivityAsync always queries and passes
' the online flag to UserManager.
Imports System.Windows.Controls
Imports System.ComponentModel

Namespace Managers.MessagesManager
Public Class MicroVKDialog
    Inherits ApiTypes.vk_list
    Private _isTyping As Boolean
    Public Property UserId As Integer
    Public Property ChatId As Integer

    Public Property LastActivity As ApiTypes.lastActivity
        Get
            Return _lastActivity
        End Get
        Set(value As ApiTypes.lastActivity)
            _lastActivity = value
            OnPropertyChanged("LastActivity")
        End Set
    End Property


    Public Property IsTyping As Boolean
        Get
            Return _isTyping
        End Get
        Set(value As Boolean)
            _isTyping = value
            OnPropertyChanged("IsTyping")
        End Set
    End Property
    Private _typingUserId As Integer
    Public Property TypingUserId As Integer
        Get
            Return _typingUserId
        End Get
        Set(value As Integer)
            _typingUserId = value
            OnPropertyChanged("TypingUserId")
        End Set
    End Property
    Public TypingUserName As String
    Public ReadOnly Property User As ApiTypes.user
        Get
            Return UserManager.Get(UserId)
        End Get
    End Property
    Private _lastActivity As ApiTypes.lastActivity
    ''' <summary>
    ''' Only count, unread, items and the two view fields are taken over from vkList.
    ''' </summary>
    Public Sub New(vkList As ApiTypes.vk_list, Optional user_id As Integer = 0, Optional chat_id As Integer = 0)
        Me.count = vkList.count
        Me.unread = vkList.unread
        Me.items = vkList.items
        Me.DialogTabItem = vkList.DialogTabItem
        Me.ListBoxDialog = vkList.ListBoxDialog
        UserId = user_id
        ChatId = chat_id
    End Sub
    Public Sub SetActivity(is_typing As Boolean, Optional user_id As Integer = 0)
        TypingUserId = user_id
        ' In a chat the typing person's name comes from ConverterNameGet, otherwise from
        ' GetFirstName.
        If ChatId > 0 Then
            TypingUserName = (New Converter.ConverterNameGet).Convert(user_id, GetType(String), Nothing, Nothing).ToString

        Else
            TypingUserName = (New Converter.GetFirstName).Convert(user_id, GetType(String), Nothing, Nothing).ToString
        End If
        ' Set last, so anything reacting to IsTyping already sees the new TypingUserId and
        ' TypingUserName.
        IsTyping = is_typing

    End Sub
    Private _lastActivityCheckTime As Date
    Public Async Function UpdateLastActivityAsync() As Task
        ' The first call always fetches because the check time starts at the default date; the
        ' time is stored before the await, so calls at 10:00 and 10:03 fetch once and one at 10:06
        ' fetches again.
        If (Now - _lastActivityCheckTime).TotalMinutes < 5 Then Return
        _lastActivityCheckTime = Now
        Await ForceUpdateLastActivityAsync()
    End Function
    Public Async Function ForceUpdateLastActivityAsync() As Task
        LastActivity = Await Api.Messages.GetLastActivity(UserId)
        ' A failed lookup leaves LastActivity as Nothing and skips UserManager.
        If LastActivity Is Nothing Then
            Return
        End If
        UserManager.UpdateOnline(UserId, LastActivity.online)
    End Function
End Class
End Namespace
