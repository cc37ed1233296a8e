Imports MicroVK.ApiTypes

Namespace Api

    Public Class Notifications

        Public Shared Async Function [Get](Optional parameters As String = "") As Task(Of Notification())
            ' parameters is a ready query string such as "count=10". Returns Nothing on any API or
            ' network error.
            Return (Await MicroVkApi.GetResponse(Of NotificationGet)("notifications.get", {{"", parameters}}))?.items
        End Function

    End Class

End Namespace
