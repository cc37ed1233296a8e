' Plain data object holding a group's id, name, screen name, photo_50 and verified flag.
Namespace ApiTypes
 Public Class group
    Public Property id As Int32
    Public Property name As String
    Public Property photo_50 As String
    Public Property screen_name As String
    Public Property verified As Boolean

End Class
End Namespace
