' Fetches configuration by calling the execute.getConfig API method with no parameters and
' returning the response as a MicroVKConfig, whose properties and isExe field hold the result.
Imports Newtonsoft.Json.Linq
Namespace Api
Friend Class Execute
    Public Shared Async Function GetConfig() As Task(Of MicroVKConfig)
        Return Await MicroVkApi.GetResponse(Of MicroVKConfig)("execute.getConfig", Nothing, False)
    End Function
End Class
Public Class MicroVKConfig
    Public Property CurrentVersion As String
    Public Property DownloadLinks As String()
    Public Property DownloadSize As Integer
    Public Property IsActive As Boolean
    Public isExe As Boolean
End Class
End Namespace
