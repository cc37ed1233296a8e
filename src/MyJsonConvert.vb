Imports Newtonsoft.Json

''' <summary>
''' Newtonsoft.Json off the UI thread.
''' </summary>
Public Class MyJsonConvert

    Public Shared Function DeserializeObjectAsync(Of T)(json As String, Optional settings As JsonSerializerSettings = Nothing) As Task(Of T)
        Return Task.Run(Function() JsonConvert.DeserializeObject(Of T)(json, settings))
    End Function

    Public Shared Function SerializeObjectAsync(o As Object) As Task(Of String)
        Return Task.Run(Function() JsonConvert.SerializeObject(o))
    End Function

    ''' <summary>Skips a value that does not fit its field instead of failing the whole object.</summary>
    Public Shared Sub HandleDeserializationCallBack(sender As Object, e As Serialization.ErrorEventArgs)
        e.ErrorContext.Handled = True
    End Sub

End Class
