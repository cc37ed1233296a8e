' Photo data with owner and album ids, image URLs at sizes from 75 to 2560, and pixel dimensions,
' derived from AttachmentHelper.
Namespace ApiTypes
Public Class photo
    Inherits AttachmentHelper
    Public Property id As Integer
    Public Property album_id As Integer
    Public Property owner_id As Integer
    ''' <summary>
    ''' (max 75x75)
    ''' </summary>
    ''' <remarks>http://vk.com/dev/photos.getUserPhotos</remarks>
    Public Property photo_75 As String
    ''' <summary>
    ''' (max 130x130)
    ''' </summary>
    ''' <remarks>http://vk.com/dev/photos.getUserPhotos</remarks>
    Public Property photo_130 As String
    Public Property photo_604 As String
    ''' <summary>
    ''' (max 807x807)
    ''' </summary>
    ''' <remarks>http://vk.com/dev/photos.getUserPhotos</remarks>
    Public Property photo_807 As String
    Public Property photo_1280 As String
    Public Property photo_2560 As String
    Public Property width As Integer
    Public Property height As Integer
    Public Property text As String
    ''' <summary>
    ''' The date is held as a String here, unlike video, whose date is an Integer.
    ''' </summary>
    Public Property [date] As String
End Class

End Namespace
