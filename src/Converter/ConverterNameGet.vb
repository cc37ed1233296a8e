Namespace Converter
''' <summary>
''' User id (number or text) to the user's full name from UserManager; "" for an unknown user, never
''' Nothing.
''' </summary>
Public Class ConverterNameGet
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        Return If(UserManager.GetUser(CInt(Val(value)))?.full_name, "")
    End Function

    Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException
    End Function
End Class
End Namespace
