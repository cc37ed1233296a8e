' Applies the user's proxy settings to web requests and keeps a list of recent network errors.
' Errors are stored newest first, capped at 100, and shown on NetControl when one is attached.
Imports System.Windows
Imports System.Collections.ObjectModel
Imports System.Net
Imports MicroVK.ApiTypes

Public Class NetworkManager
    Friend Shared NetControl As NetControl
    Public Shared Sub InitProxy()
        ' ProxyMode 0 leaves the default proxy untouched, 1 selects http and any other positive
        ' value selects https.
        If My.Settings.ProxyMode > 0 Then
            WebRequest.DefaultWebProxy = GetWebProxy()
        End If
    End Sub
    Public Shared Function GetWebProxy() As WebProxy
        Dim mode As String = If(My.Settings.ProxyMode = 1, "http", "https")
        Return New WebProxy(String.Format("{0}://{1}:{2}", mode, My.Settings.ProxyAdress, My.Settings.ProxyPort)) With {.UseDefaultCredentials = False, .Credentials = New NetworkCredential With {.Password = My.Settings.ProxyPassword, .UserName = My.Settings.ProxyLogin}}
    End Function
    Friend Shared ErrorCollection As New ObservableCollection(Of String)
    Public Shared Sub AddError(message As String)
        ErrorCollection.Insert(0, message)
        ' Inserting at 0 and trimming the tail keeps the newest 100 messages.
        If ErrorCollection.Count > 100 Then
            ErrorCollection.RemoveAt(ErrorCollection.Count - 1)
        End If
        If NetControl IsNot Nothing Then
            ' The control is changed through its Dispatcher, so AddError can be called from any
            ' thread.
            NetControl.Dispatcher.BeginInvoke(
        Sub()
            NetControl.ToolTip = message
            NetControl.Visibility = Visibility.Visible
        End Sub)
        End If
    End Sub
    Public Shared Sub AddError(ex As Exception)
        ' Joins up to three levels of messages, for example "Timeout. Socket closed. Reset".
        Dim text As String = ex?.Message
        If ex?.InnerException IsNot Nothing Then
            text += ". " & ex.InnerException.Message
            If ex.InnerException.InnerException IsNot Nothing Then
                text += ". " & ex.InnerException.InnerException.Message
            End If
        End If
        AddError(text)
    End Sub
End Class
