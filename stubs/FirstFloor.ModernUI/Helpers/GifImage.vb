' Stand-in for FirstFloor.ModernUI's GifImage (not served by NuGet here): only the members MicroVK uses.
' It does not animate: a GIF shows its first frame, as BitmapImage decodes it.
Namespace FirstFloor.ModernUI.Helpers
    ''' <summary>An Image whose picture is loaded from UriSource.</summary>
    Public Class GifImage
        Inherits Image

        Public Shared ReadOnly UriSourceProperty As DependencyProperty =
            DependencyProperty.Register("UriSource", GetType(Uri), GetType(GifImage),
                                        New FrameworkPropertyMetadata(Nothing, AddressOf OnUriSourceChanged))

        Public Property UriSource As Uri
            Get
                Return DirectCast(GetValue(UriSourceProperty), Uri)
            End Get
            Set(value As Uri)
                SetValue(UriSourceProperty, value)
            End Set
        End Property

        Private Shared Sub OnUriSourceChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim image = DirectCast(d, GifImage)
            Dim uri = DirectCast(e.NewValue, Uri)
            If uri Is Nothing Then
                image.Source = Nothing
                Return
            End If
            Try
                ' A web address downloads in the background; the picture appears when it arrives.
                image.Source = New BitmapImage(uri)
            Catch ex As Exception
                ' An address that cannot be read leaves the image empty.
                image.Source = Nothing
            End Try
        End Sub
    End Class
End Namespace
