Imports MicroVK.ApiTypes

Namespace Api

    Public Class Notifications

        Public Shared Async Function [Get](Optional parameters As String = "") As Task(Of Notification())
            ' Returns Nothing on any API or network error.
            Return (Await MicroVkApi.GetResponse(Of NotificationGet)("notifications.get"))?.items
        End Function

    End Class

End Namespace
