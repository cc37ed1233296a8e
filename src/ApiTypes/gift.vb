' Gift data: an id with thumbnail URLs at three sizes.
Namespace ApiTypes
Public Class gift
    Public Property id As Integer
    Public Property thumb_256 As String
    Public Property thumb_96 As String
    Public Property thumb_48 As String
End Class
End Namespace
