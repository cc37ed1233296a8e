' Wraps the account.setOnline and account.setOffline API calls and records, in shared fields,
' whether the account was last set offline and when; each call turns the integer response into a
' Boolean.
Imports MahApps.Metro.ValueBoxes
Imports MicroVK.ApiTypes
Imports MicroVK.Api
Imports MicroVK.Utils
Imports MicroVK.Api.Enums
Imports Newtonsoft.Json
Imports MicroVK.Api.Types

Namespace Api
Class Account
    Public Shared IsSetOffline As Boolean
    Public Shared SetOfflineTime As DateTime

    Public Shared Async Function SetOnline(Optional ByVal void As Boolean = False) As Threading.Tasks.Task(Of Boolean)
        IsSetOffline = False
        ' IsSetOffline is cleared first, so even an early return of False here counts as leaving
        ' offline mode; no request is sent without permanent online enabled and a stored access
        ' token.
        If Not My.Settings.PermanentOnline OrElse My.Settings.AccessToken.IsNullOrEmpty Then Return False
        Return FromVKBool(Await MicroVkApi.GetResponse(Of Integer)("account.setOnline", {{"void", void.ToVKInt}}))
    End Function

    Public Shared Async Function SetOffline() As Threading.Tasks.Task(Of Boolean)
        IsSetOffline = True
        SetOfflineTime = Now
        Return FromVKBool(Await MicroVkApi.GetResponse(Of Integer)("account.setOffline", Nothing))
    End Function
End Class
End Namespace
