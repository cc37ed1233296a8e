' Flat storage row for a notification, marked for SQLite with an auto-increment primary key Id.
' The copying constructor takes fields from a Notification and resolves from_name by running the
' user id through ConverterNameGet. ConvertAll maps a sequence with deferred Select, so the
' constructors run only when the result is enumerated.
Imports MicroVK.MicroVKTypes

Namespace MicroVKDBTypes
Friend Class NotificationDB

    Public Property Type As Integer
    Public Property UserId As Integer
    Public Property ChatId As Integer

    Public Property Title As String
    Public Property Text As String
    Public Property Tag As String
    Public Property [Date] As String


    Public Sub New()
    End Sub

    Public Sub New(notification As Notification)
        Me.Type = notification.type
        Me.UserId = notification.user_id
        Me.ChatId = notification.chat_id
        Me.Title = notification.title
        Me.Text = notification.text
        Me.Tag = notification.tag
        Me.Date = notification.date

        Me.from_name = New MicroVK.Converter.ConverterNameGet().Convert(notification.user_id, Nothing, Nothing, Nothing).ToString()
    End Sub

    <SQLite.PrimaryKey>
    <SQLite.AutoIncrement>
    Public Property Id As Integer


    Public Property from_name As String

    Friend Shared Function ConvertAll(notifications As IEnumerable(Of Notification)) As IEnumerable
        Return notifications.[Select](Function(notification) New NotificationDB(notification))
    End Function
End Class
End Namespace
