Namespace Converter
''' <summary>
''' User id to the user's first name as UserManager holds it; "" for a user it does not hold.
''' </summary>
Class GetFirstName
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        Return If(UserManager.GetUser(CInt(value))?.first_name, "")
    End Function

    Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException
    End Function
End Class
End Namespace
