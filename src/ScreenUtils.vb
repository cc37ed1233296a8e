Imports System.Windows
Imports System.Windows.Interop
Imports System.Windows.Media

''' <summary>
''' Converts between device pixels and WPF device-independent units using the DPI of the
''' element's presentation source.
''' </summary>
Public Class ScreenUtils

    Public Shared Function SizeFromScreen(ByVal element As FrameworkElement, _
     ByVal s As System.Windows.Point) As System.Windows.Point
        ' An element not yet shown has no presentation source, so a temporary HwndSource
        ' supplies the system DPI and is disposed right after.
        Dim source As PresentationSource = _
            PresentationSource.FromVisual(element)
        If Not source Is Nothing Then
            ' At 144 DPI a 300-pixel point becomes 200 units.
            Return source.CompositionTarget.TransformFromDevice.Transform(s)
        End If
        ' Use this if the element haven't been shown on
        ' the screen yet:
        Using source2 As New HwndSource(New HwndSourceParameters())
            Return source2.CompositionTarget.TransformFromDevice.Transform(s)
        End Using
    End Function

    Public Shared Function SizeToScreen(ByVal element As FrameworkElement, ByVal s As Size) As Size
        Dim source As PresentationSource = _
            PresentationSource.FromVisual(element)
        If Not source Is Nothing Then
            ' Transforming the size as a Vector scales it without applying any translation.
            Return CType(source.CompositionTarget.TransformToDevice.Transform(CType(s, Vector)), Size)
        End If
        ' Use this if the element haven't been shown on
        ' the screen yet:
        Using source2 As New HwndSource(New HwndSourceParameters())
            Return CType(source2.CompositionTarget.TransformToDevice.Transform(CType(s, Vector)), Size)
        End Using
    End Function

    Public Shared Function HeightToScreen(ByVal element As FrameworkElement, height As Double) As Double
        ' Zero width means only the height is scaled.
        Return SizeToScreen(element, New Size(0, height)).Height
    End Function

    Public Shared Function WidthToScreen(ByVal element As FrameworkElement, width As Double) As Double
        Return SizeToScreen(element, New Size(width, 0)).Width
    End Function

End Class
