' Maps a Boolean to a DockPanel side for one-way bindings: True docks at Bottom and False at Top.
Imports System.Windows.Controls
Imports System.Windows.Data

Namespace Converter
Class BoolToDockConvert
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        ' CBool turns Nothing into False, so a missing value docks at Top; input it cannot convert
        ' throws.
        If CBool(value) Then
            Return Dock.Bottom
        Else
            Return Dock.Top
        End If
    End Function

    Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException
    End Function
End Class
End Namespace
