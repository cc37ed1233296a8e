' Chooses one of two application-level button styles from a Boolean binding, and the
' ConverterParameter can invert the choice.
Imports System.Windows
Imports System.Windows.Data

Namespace Converter
Class BoolToButtonStyle
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        Dim bl As Boolean = CBool(value)
        ' The null-conditional makes a missing parameter compare as Nothing, so only the exact
        ' text "inverse" flips the flag.
        If parameter?.ToString = "inverse" Then
            bl = Not bl
        End If

        ' False gives the plain style and True the accent style; FindResource throws if the key is
        ' not found from application resources.
        If Not bl Then
            Return Application.Current.FindResource("MySystemButton")
        Else
            Return Application.Current.FindResource("MyAccentSystemButton")
        End If
    End Function

    Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException
    End Function
End Class
End Namespace
