' Stand-in for FirstFloor.ModernUI (not served by NuGet here): only the members MicroVK uses.
' Understands [b], [i], [u], [color=..], [size=..] and [url=..] / [url]..[/url]; anything else is text.
Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace FirstFloor.ModernUI.Windows.Controls
    ''' <summary>A TextBlock whose Inlines are built from the BBCode text.</summary>
    Public Class BBCodeBlock
        Inherits TextBlock

        Public Shared ReadOnly BBCodeProperty As DependencyProperty =
            DependencyProperty.Register("BBCode", GetType(String), GetType(BBCodeBlock),
                                        New FrameworkPropertyMetadata(Nothing, AddressOf OnBBCodeChanged))

        Private Shared ReadOnly TagRegex As New Regex("\[(/?)(b|i|u|color|size|url)(?:=([^\]]*))?\]", RegexOptions.IgnoreCase)

        Public Property BBCode As String
            Get
                Return DirectCast(GetValue(BBCodeProperty), String)
            End Get
            Set(value As String)
                SetValue(BBCodeProperty, value)
            End Set
        End Property

        Private Shared Sub OnBBCodeChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim block = DirectCast(d, BBCodeBlock)
            block.Inlines.Clear()
            Dim code = DirectCast(e.NewValue, String)
            If Not String.IsNullOrEmpty(code) Then block.Inlines.AddRange(Parse(code))
        End Sub

        ''' <summary>
        ''' Turns BBCode into Runs (inside Hyperlinks for [url]). Each open tag holds until its own
        ''' closing tag; a closing tag with no open tag of its kind, or a bad value, stays as text.
        ''' </summary>
        Private Shared Function Parse(code As String) As List(Of Inline)
            Dim result As New List(Of Inline)
            ' Open tags, innermost last: the tag name and its value.
            Dim open As New List(Of KeyValuePair(Of String, String))
            Dim position = 0

            For Each match As Match In TagRegex.Matches(code)
                AddText(result, code.Substring(position, match.Index - position), open)
                position = match.Index + match.Length

                Dim closing = match.Groups(1).Value = "/"
                Dim name = match.Groups(2).Value.ToLowerInvariant()
                Dim value = If(match.Groups(3).Success, match.Groups(3).Value.Trim().Trim(""""c), Nothing)

                If closing Then
                    Dim index = open.FindLastIndex(Function(t) t.Key = name)
                    If index >= 0 Then open.RemoveAt(index) Else AddText(result, match.Value, open)
                ElseIf IsValid(name, value) Then
                    open.Add(New KeyValuePair(Of String, String)(name, value))
                Else
                    AddText(result, match.Value, open)
                End If
            Next
            AddText(result, code.Substring(position), open)
            Return result
        End Function

        Private Shared Function IsValid(name As String, value As String) As Boolean
            Select Case name
                Case "color"
                    Return value IsNot Nothing AndAlso ToBrush(value) IsNot Nothing
                Case "size"
                    Dim size As Double
                    Return value IsNot Nothing AndAlso Double.TryParse(value, NumberStyles.Float, CultureInfo.InvariantCulture, size) AndAlso size > 0
                Case Else
                    Return True
            End Select
        End Function

        Private Shared Function ToBrush(value As String) As Brush
            Try
                Return New SolidColorBrush(DirectCast(ColorConverter.ConvertFromString(value), Color))
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>Adds text formatted by the open tags; [url]text[/url] with no value links to the text.</summary>
        Private Shared Sub AddText(result As List(Of Inline), text As String, open As List(Of KeyValuePair(Of String, String)))
            If text.Length = 0 Then Return
            Dim run As New Run(text)
            Dim link As String = Nothing
            Dim isLink = False
            For Each openTag In open
                Select Case openTag.Key
                    Case "b" : run.FontWeight = FontWeights.Bold
                    Case "i" : run.FontStyle = FontStyles.Italic
                    Case "u" : run.TextDecorations = System.Windows.TextDecorations.Underline
                    Case "color" : run.Foreground = ToBrush(openTag.Value)
                    Case "size" : run.FontSize = Double.Parse(openTag.Value, CultureInfo.InvariantCulture)
                    Case "url"
                        isLink = True
                        link = If(openTag.Value, text)
                End Select
            Next

            If Not isLink Then
                result.Add(run)
                Return
            End If

            Dim hyperlink As New Hyperlink(run)
            Dim target As Uri = Nothing
            If Uri.TryCreate(link.Trim(), UriKind.Absolute, target) Then
                hyperlink.NavigateUri = target
                hyperlink.ToolTip = target.OriginalString
                AddHandler hyperlink.RequestNavigate, AddressOf OnRequestNavigate
            End If
            result.Add(hyperlink)
        End Sub

        ''' <summary>A link opens in the system's browser (or the program that handles its scheme).</summary>
        Private Shared Sub OnRequestNavigate(sender As Object, e As System.Windows.Navigation.RequestNavigateEventArgs)
            Try
                Process.Start(New ProcessStartInfo(e.Uri.AbsoluteUri) With {.UseShellExecute = True})
            Catch ex As Exception
                ' No program handles the link: nothing to open.
            End Try
            e.Handled = True
        End Sub
    End Class
End Namespace
