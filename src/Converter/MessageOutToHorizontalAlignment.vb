Imports System.Windows
Imports System.Windows.Data

Namespace Converter
''' <summary>
''' A true value aligns the item to the right, false to the left.
''' </summary>
Class MessageOutToHorizontalAlignment
    Implements IValueConverter

    ''' <summary>
    ''' CBool coerces the bound value, so Nothing counts as False and yields Left, while a string
    ''' such as "True" also works; a value CBool cannot convert throws InvalidCastException.
    ''' </summary>
    Function Convert(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        If CBool(value) Then
            Return HorizontalAlignment.Right
        Else
            Return HorizontalAlignment.Left
        End If
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        ' Converting back is unsupported, so bindings using this converter must stay one-way.
        Throw New NotSupportedException()
    End Function
End Class
End Namespace
