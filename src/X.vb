Public Class X
    Public Class Gamepad
        ''' <summary>
        ''' Typed Object and Friend, so only this assembly can set it.
        ''' </summary>
        Friend Shared CapabilityFlags As Object
    End Class
End Class
