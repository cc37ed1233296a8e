' Two one-way converters turn a Boolean into Thickness values for dialog tabs: one gives a 2-unit
' border edge, the other a top margin. The border converter also reads the IsTabBottom user
' setting each time it runs, so its result depends on that setting as well as on the bound value.
Imports System.Windows
Imports System.Windows.Data

Namespace Converter
Class BoolToDialogTabsBorderThickness
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        ' True always puts the edge on top; False moves it to the bottom only when IsTabBottom is
        ' set.
        If CBool(value) Then
            Return New Thickness(0, 2, 0, 0)
        Else
            If My.Settings.IsTabBottom Then
                Return New Thickness(0, 0, 0, 2)
            Else
                Return New Thickness(0, 2, 0, 0)
            End If
        End If
    End Function

    Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException
    End Function
End Class

''' <summary>
''' True gives no margin; False pulls the element up by 10 units through a negative top margin.
''' </summary>
Class BoolToDialogTabsMargin
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        If CBool(value) Then
            Return New Thickness(0, 0, 0, 0)
        Else
            Return New Thickness(0, -10, 0, 0)
        End If
    End Function

    Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException
    End Function
End Class
End Namespace
