''' <summary>
''' Holds one API answer together with the method name and request string that produced it.
''' </summary>
Public Class CacheResponse(Of T)
    Public Sub New(vkResponse As VKResponse(Of T), method As String, postString As String)
        Me.method = method
        request = postString
        response = vkResponse
    End Sub

    Public method As String
    Public request As String
    Public response As VKResponse(Of T)

End Class
