' Pairs two public strings, type and attach, both filled in by the constructor.
Namespace Api.Types
    Public Class LPAtachment
        Public type, attach As String
        Public Sub New(type As String, attach As String)
            Me.type = type
            Me.attach = attach
        End Sub
    End Class

End Namespace
