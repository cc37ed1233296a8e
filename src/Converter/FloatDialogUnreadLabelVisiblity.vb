' Shows an unread-count label only when the bound count is positive.
Imports System.Windows
Imports System.Windows.Data

Namespace Converter
Class FloatDialogUnreadLabelVisiblity
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        ' An empty string is treated as zero so that CInt gets a number.
        If value.ToString = "" Then value = "0"
        ' Zero or a negative count collapses the label so it takes no layout space; "3" makes it
        ' Visible.
        If CInt(value) > 0 Then
            Return Visibility.Visible
        Else
            Return Visibility.Collapsed
        End If
    End Function

    Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException
    End Function
End Class
End Namespace
