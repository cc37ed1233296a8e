Namespace Converter
''' <summary>
''' User id (number or text) to the ApiTypes.user that UserManager holds; Nothing for an unknown user.
''' </summary>
Public Class ConverterUserGet
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        Return UserManager.GetUser(CInt(Val(value)))
    End Function

    Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException
    End Function
End Class
End Namespace
