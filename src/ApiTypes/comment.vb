' Holds one comment as a data object: its author, reply target, text, likes and a compact-display
' flag. It extends SetDockAttachments. Of its properties, only isCompact keeps an explicit backing
' field.
Namespace ApiTypes
Public Class comment
    Inherits SetDockAttachments

    Public Property reply_to_user_name As String
    Public Property from_photo As String
    Public Property id As Int32
    Public Property from_id As Int32
    Public Property [date] As String
    Public Property text As String

    Public Property reply_to_user As Integer
    Public Property reply_to_comment As Integer
    Public Property from_name As String

    Public Property likes As likes

    Public Property reply_to_user_first_name As String
    Public Property from_first_name As String

    Dim _isCompact As Boolean

    Public Property isCompact As Boolean
        Get
            Return _isCompact
        End Get
        Set(value As Boolean)
            _isCompact = value
        End Set
    End Property


End Class


End Namespace
