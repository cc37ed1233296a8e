''' <summary>
''' Работает с геймпадом от 360 (через XInput)
''' </summary>
Public Class GamepadManager
    ''' <summary>
    ''' Only the gamepad from Gamepad_1 is exposed here.
    ''' </summary>
    Public Shared Function GetGamepad() As X.Gamepad
        Return X.Gamepad_1()
    End Function
    Public Shared Function HasXinputDll() As Boolean
        Return X.IsAvailable
    End Function
End Class
