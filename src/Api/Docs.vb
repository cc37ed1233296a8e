' Async wrappers for three docs API methods: each passes a method name and its parameter pairs to
' MicroVkApi.GetResponse and returns the response as UploadServer or as an array of doc.
Imports Newtonsoft.Json.Linq
Imports MicroVK.ApiTypes
Namespace Api
Public Class Docs
    Public Shared Async Function GetUploadServer(type As String) As Task(Of UploadServer)
        Return Await MicroVkApi.GetResponse(Of UploadServer)("docs.getUploadServer", {{"type", type}}, False)
    End Function

    Public Shared Async Function GetWallUploadServer() As Task(Of UploadServer)
        Return Await MicroVkApi.GetResponse(Of UploadServer)("docs.getWallUploadServer", Nothing, False)
    End Function

    ''' <summary>
    ''' Title and tags default to empty strings, which are still encoded and sent as parameters
    ''' rather than omitted.
    ''' </summary>
    Public Shared Async Function Save(file As String, Optional title As String = "", Optional tags As String = "") As Task(Of doc())
        ' GetResponse sends values as given, so each one goes through NetHelper.UrlEncode.
        Return Await MicroVkApi.GetResponse(Of doc())("docs.save", {{"file", NetHelper.UrlEncode(file)}, {"title", NetHelper.UrlEncode(title)}, {"tags", NetHelper.UrlEncode(tags)}}, False)
    End Function

End Class
End Namespace
