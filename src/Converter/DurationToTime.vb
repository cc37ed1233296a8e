' Formats a duration given in seconds as clock text for one-way display.
Imports System.Windows.Data

Namespace Converter
Class DurationToTime
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        ' CInt rounds fractional seconds to the nearest whole number, and an exact half goes to
        ' the even one.
        Dim t As TimeSpan = TimeSpan.FromSeconds(CInt(value))
        ' From one hour up the hours field is shown: 3725 gives "01:02:05" and 125 gives "02:05".
        ' The hh field wraps at 24, so whole days are not shown.
        If t.TotalMinutes >= 60.0 Then
            Return t.ToString("hh\:mm\:ss")
        Else
            Return t.ToString("mm\:ss")
        End If
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException
    End Function
End Class
End Namespace
