''' <summary>
''' Event, error, activation and version calls take their arguments and return without any effect,
''' and Init only sets a shared flag the first time, so repeated calls change nothing.
''' </summary>
Public Class MetricaManager
    Private Shared _inited As Boolean
    ''' <summary>
    ''' Записать событие
    ''' </summary>
    Public Shared Sub ReportEvent(eventName As String)
    End Sub
    Public Shared Sub ReportEvent(eventName As String, json As String)
    End Sub
    Public Shared Sub ReportError(message As String, exception As Exception)

    End Sub
    Public Shared Sub Init()
        If Not _inited Then
            _inited = True
        End If
    End Sub

    Public Shared Sub Activate(apiKey As String)
    End Sub
    Public Shared Sub ReportUnhandledException(exception As Exception)
    End Sub
    Public Shared Sub SetCustomAppVersion()

    End Sub

End Class
