''' <summary>
''' Shared helpers that URL-encode text and run an action on the thread pool.
''' </summary>
Public Class NetHelper

    Public Shared Function UrlEncode(s As String) As String
        Return Net.WebUtility.UrlEncode(s)
    End Function

    Public Shared Function RunTask(action As Action) As Task
        Return Task.Run(action)
    End Function

End Class
