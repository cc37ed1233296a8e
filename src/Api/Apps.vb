' Fetches applications through the apps.get method, mapping optional arguments to request
' parameters and returning the response parsed as a VKList of app.
Imports MicroVK.Api.Enums
Imports MicroVK.ApiTypes
Imports MicroVK.Api.Types

Namespace Api
Public Class Apps
    ''' <summary>
    ''' Each Boolean flag sends "1" only when True; the array and enum arguments are converted with
    ''' ToVKEnums and ToVKEnum before being placed in the parameter table.
    ''' </summary>
    Public Shared Async Function [Get](Optional ByVal app_id As String = "", Optional ByVal app_ids() As String = Nothing, Optional ByVal platform As Platforms = Platforms.none,
                                 Optional ByVal extended As Boolean = False, Optional ByVal return_friends As Boolean = False, Optional ByVal fields() As fields = Nothing,
                                 Optional ByVal name_case As NameCases = NameCases.none, Optional ByVal useServiceToken As Boolean = False) As Task(Of VKList(Of app))
        ' Unset arguments (Nothing, none, False) are left out; useServiceToken is passed through to
        ' GetResponse.
        Return Await MicroVkApi.GetResponse(Of VKList(Of app))("apps.get", {{"app_id", app_id}, {"app_ids", app_ids.ToVKEnums}, {"platform", platform.ToVKEnum},
                                                                           {"extended", If(extended, "1", "")}, {"return_friends", If(return_friends, "1", "")},
                                                                           {"fields", fields.ToVKEnums}, {"name_case", name_case.ToVKEnum}}, useServiceToken)
    End Function
End Class
End Namespace
