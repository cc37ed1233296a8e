' One-way binding converter that adds the ConverterParameter to the bound value, both converted to
' Double; converting back is not supported.
Imports System.Windows.Data

Namespace Converter
Class AddNumberConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        ' CDbl takes numbers or numeric strings and turns Nothing into 0, so value 5 with
        ' parameter "10" from XAML gives 15.0.
        Return CDbl(value) + CDbl(parameter)
    End Function

    Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException
    End Function
End Class
End Namespace
