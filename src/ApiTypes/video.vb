' Video data: identifiers, text, duration, preview image URLs at three sizes, view and comment
' counters, a player URL and an access key, with the date kept as an Integer.
Namespace ApiTypes
Public Class video
    Public Property id As Integer
    Public Property owner_id As Integer
    Public Property title As String
    Public Property description As String
    Public Property duration As Integer
    Public Property link As String
    Public Property photo_130 As String
    Public Property photo_320 As String
    Public Property photo_640 As String
    Public Property [date] As Integer
    Public Property views As Integer
    Public Property comments As Integer
    Public Property player As String
    Public Property access_key As String
End Class
End Namespace
