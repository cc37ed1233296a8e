Imports System.IO

''' <summary>
''' Pictures as icons (ProtocolHandler.UrlShortcutToDesktop).
''' </summary>
Public Class ImagingHelper

    ''' <summary>
    ''' Writes the picture at src to dst as a one-image .ico of size x size pixels, the image stored as
    ''' PNG inside. With preserveAspectRatio the longer side is size and the other keeps the ratio.
    ''' </summary>
    Public Shared Sub ConvertToIcon(src As String, dst As String, size As Integer, preserveAspectRatio As Boolean)
        Dim width = size, height = size
        Dim png As Byte()
        Using input As New System.Drawing.Bitmap(src)
            If preserveAspectRatio Then
                If input.Width > input.Height Then height = CInt(size * input.Height / input.Width) Else width = CInt(size * input.Width / input.Height)
            End If
            Using scaled As New System.Drawing.Bitmap(input, New System.Drawing.Size(width, height)), ms As New MemoryStream
                scaled.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                png = ms.ToArray
            End Using
        End Using
        Using w As New BinaryWriter(File.Create(dst))
            ' Header: reserved, type 1 (icon), one image.
            w.Write(0S) : w.Write(1S) : w.Write(1S)
            ' Entry: width and height (0 stands for 256), colours, reserved, planes, bits per pixel,
            ' byte count and offset of the image.
            w.Write(CByte(width Mod 256)) : w.Write(CByte(height Mod 256))
            w.Write(CByte(0)) : w.Write(CByte(0)) : w.Write(1S) : w.Write(32S)
            w.Write(png.Length) : w.Write(6 + 16)
            w.Write(png)
        End Using
    End Sub
End Class
