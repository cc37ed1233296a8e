''' <summary>
''' Declares the sealed class here with no members of its own.
''' </summary>
Public NotInheritable Class ControlOtherSetting
End Class
