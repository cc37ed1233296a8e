' Finds the address a link finally lands on by sending a web request while the binding converts.
' GetResponse blocks the calling thread until the response arrives. If the request fails, the
' error goes to NetworkManager.AddError and the link is returned unchanged.
Imports System.Globalization
Imports System.Windows.Data
Imports System.Net

Namespace Converter
Class GetRedirectConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        Dim linkStr As String = value.ToString
        Dim request As WebRequest = WebRequest.Create(linkStr)
        Try

            Using response As WebResponse = request.GetResponse()
                ' ResponseUri is the address after any redirects were followed; the If falls back
                ' to the input link only when that text is Nothing.
                linkStr = If(response.ResponseUri.ToString, linkStr)
            End Using

        Catch ex As Exception
            NetworkManager.AddError(ex)
        End Try
        Return linkStr

    End Function

    Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException
    End Function

End Class
End Namespace
