Imports System.IO

''' <summary>
''' System.Drawing bitmaps for WPF (NotificationAlignment's screen previews).
''' </summary>
Public Class BitampEx

    Public Shared Function BitmapToImageSource(bitmap As System.Drawing.Bitmap) As BitmapImage
        Using ms As New MemoryStream
            bitmap.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
            ms.Position = 0
            Dim image As New BitmapImage
            image.BeginInit()
            ' OnLoad reads the stream now, so it can be closed on return.
            image.CacheOption = BitmapCacheOption.OnLoad
            image.StreamSource = ms
            image.EndInit()
            Return image
        End Using
    End Function
End Class
