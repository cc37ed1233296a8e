Imports System.Text.RegularExpressions
Imports System.Windows.Markup

''' <summary>
''' Text of a post for display: a mention such as "[id1|Имя]" or "[club1|Группа]" shows as its name.
''' Used as a markup extension: Converter={microVk:TextConverter}.
''' </summary>
Public Class TextConverter
    Inherits MarkupExtension
    Implements IValueConverter

    Private Shared ReadOnly MentionRegex As New Regex("\[(?:id|club|public|event)\d+\|([^\]]*)\]")

    Public Overrides Function ProvideValue(serviceProvider As IServiceProvider) As Object
        Return Me
    End Function

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        Dim text = TryCast(value, String)
        If text Is Nothing Then Return ""
        Return MentionRegex.Replace(text, "$1")
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException
    End Function
End Class
