' Two multi-value converters color message bubbles: one gives the background brush and the other
' the text brush. Both read only the first bound value, a Boolean that chooses the outgoing or the
' incoming color. The Theme setting then picks the color set: the two themes named in the test use
' the plain settings, and every other theme uses the settings ending in Dark. Colors are kept as
' strings in user settings and parsed again on every conversion.
Imports System.Globalization
Imports System.Windows.Data
Imports System.Windows.Media

Namespace Converter
Class SmallMessageColorOut
    Implements IMultiValueConverter

    Public Function ConvertBack(ByVal value As Object, ByVal targetType() As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
        Throw New NotSupportedException()
    End Function

    Public Function Convert(values() As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
        ' Only values(0) is used; other values in the MultiBinding still make it convert again
        ' when they change.
        Dim bl = CBool(values(0))
        If My.Settings.Theme = Enums.skinTheme.я_люблю_си_шарп OrElse My.Settings.Theme = Enums.skinTheme.нереальная_мощща Then
            If bl Then
                ' True selects the outgoing color. ColorConverter.ConvertFromString parses the
                ' stored text, such as a named color or #AARRGGBB, and a string it cannot parse
                ' raises an exception.
                Return New SolidColorBrush(ColorConverter.ConvertFromString(My.Settings.dsColorOut))
            Else
                Return New SolidColorBrush(ColorConverter.ConvertFromString(My.Settings.dsColor))
            End If
        Else
            If bl Then
                Return New SolidColorBrush(ColorConverter.ConvertFromString(My.Settings.dsColorOutDark))
            Else
                Return New SolidColorBrush(ColorConverter.ConvertFromString(My.Settings.dsColorDark))
            End If
        End If
    End Function
End Class

Class SmallMessageFontColor
    Implements IMultiValueConverter

    Public Function Convert(values() As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
        ' Follows the same theme and direction rules as the background converter, but reads the
        ' font color settings.
        Dim bl = CBool(values(0))
        If My.Settings.Theme = Enums.skinTheme.я_люблю_си_шарп OrElse My.Settings.Theme = Enums.skinTheme.нереальная_мощща Then
            If bl Then
                Return New SolidColorBrush(ColorConverter.ConvertFromString(My.Settings.dsFontColorOut))
            Else
                Return New SolidColorBrush(ColorConverter.ConvertFromString(My.Settings.dsFontColor))
            End If
        Else
            If bl Then
                Return New SolidColorBrush(ColorConverter.ConvertFromString(My.Settings.dsFontColorOutDark))
            Else
                Return New SolidColorBrush(ColorConverter.ConvertFromString(My.Settings.dsFontColorDark))
            End If
        End If
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType() As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
        Throw New NotSupportedException()
    End Function
End Class
End Namespace
