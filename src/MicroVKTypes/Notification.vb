Imports MicroVK.ApiTypes

Namespace MicroVKTypes
Public Class Notification
    ''' <summary>
    ''' Notification codes, as in the Notification&lt;code&gt; settings: 3 message flags reset, 4 new
    ''' message, 40 new message in a chat, 41 message sent, 8 and 9 friend online/offline, 61 and 62
    ''' typing in a dialog/chat.
    ''' </summary>
    Public Enum NotificationType
        messageDeleteFlags = 3
        message = 4
        messageFromChat = 40
        Messagereadforchat = 41
        FriendOnline = 8
        FriendOffline = 9
        onlineMobile = 61
        offlineMobile = 62
    End Enum

    ''' <summary>
    ''' This is a public field, not a property, so it behaves differently from the members below.
    ''' </summary>
    Public Index As Integer
    ''' <summary>
    ''' –°–ĺ–ĺ–Ī—Č–Ķ–Ĺ–ł–Ķ
    ''' </summary>
    Public Property Message As message

    ''' <summary>
    ''' –Ę–ł–Ņ —É–≤–Ķ–ī–ĺ–ľ–Ľ–Ķ–Ĺ–ł—Ź
    ''' </summary>
    Public Property type As Integer

    ''' <summary>
    ''' –ö–ĺ–≥–ĺ –ł–≥–Ĺ–ĺ—Ä–ł—Ä–ĺ–≤–į—ā—Ć
    ''' </summary>
    Public Property user_id As Integer

    ''' <summary>
    ''' –í –ļ–į–ļ–ł—Ö —á–į—ā–į—Ö –ł–≥–Ĺ–ĺ—Ä–ł—Ä–ĺ–≤–į—ā—Ć
    ''' </summary>
    Public Property chat_id As Integer

    ''' <summary>
    ''' –ó–į–≥–ĺ–Ľ–ĺ–≤–ĺ–ļ
    ''' </summary>
    Public Property title As String

    ''' <summary>
    ''' –§–ĺ—Ä–ļ–į–Ľ—Ć–Ĺ–ł–ļ
    ''' </summary>
    Public Property text As String
    Public Property tag As String
    ''' <summary>
    ''' Kept as text and not parsed into a date here.
    ''' </summary>
    Public Property [date] As String

    ''' <summary>
    ''' –Ē–Ľ—Ź –Ľ—é–Ī—č—Ö –≤–į—ą–ł—Ö –∑–Ĺ–į—á–Ķ–Ĺ–ł–Ļ
    ''' </summary>
    Public Property mytag As Object
End Class
End Namespace
