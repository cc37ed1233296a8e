' Stand-in for the XInput gamepad (a device, not rebuilt here): reports that no pad is connected.
Public Class X
    Public Class Gamepad
        ''' <summary>
        ''' Typed Object and Friend, so only this assembly can set it.
        ''' </summary>
        Friend Shared CapabilityFlags As Object
    End Class

    ''' <summary>
    ''' The library counts as present; the first pad is never connected.
    ''' </summary>
    Public Shared ReadOnly Property IsAvailable As Boolean = True

    Public Shared Function Gamepad_1() As Gamepad
        Return Nothing
    End Function
End Class
