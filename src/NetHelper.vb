Imports System.Threading

Public Class NetHelper

    Public Shared Function UrlEncode(s As String) As String
        Return Net.WebUtility.UrlEncode(s)
    End Function

    Public Shared Function RunTask(action As Action) As Task
        Return Task.Run(action)
    End Function

    Public Shared Function Delay(ms As Integer, token As CancellationToken) As Task
        Return Task.Delay(ms, token)
    End Function

End Class
