Imports MicroVK.ApiTypes

Namespace Api
Public Class Users
    ''' <summary>
    ''' ids is a comma-separated list of user ids or screen names; fields a comma-separated list.
    ''' </summary>
    Public Shared Async Function [Get](ids As String, Optional fields As String = "") As Task(Of user())
        Return Await MicroVkApi.GetResponse(Of user())("users.get", {{"user_ids", ids}, {"fields", fields}}, False)
    End Function
End Class
End Namespace
