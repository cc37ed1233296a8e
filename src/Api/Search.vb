Imports MicroVK.Api.Enums
Imports MicroVK.ApiTypes

Namespace Api
Friend Class Search
    ''' <summary>
    ''' Quick search for users, groups and chats by the start of a name.
    ''' </summary>
    Public Shared Async Function GetHints(q As String, search_global As String, filters As GetHintsFilters(), limit As Integer, fields As fields()) As Task(Of SearchHints())
        Return Await MicroVkApi.GetResponse(Of SearchHints())("search.getHints", New String(,) {
                    {"q", q.UrlEncode},
                    {"search_global", search_global},
                    {"filters", filters.ToVKEnums},
                    {"limit", limit.ToString},
                    {"fields", fields.ToVKEnums}
                    }, False)
    End Function
End Class
End Namespace
