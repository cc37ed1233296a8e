' Turns an Integer waveform array into path geometry for drawing. A baseline is drawn along y = 0
' across the array's width. Then one connected trace joins the samples: even indices are plotted
' at +value and odd ones at -value, so the trace swings from one side of the baseline to the
' other.
Imports System.Windows
Imports System.Windows.Data
Imports System.Windows.Media


Namespace Converter
Class WaveformToPathDataConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        Dim waveform = TryCast(value, Integer())

        Dim res As New PathGeometry
        ' The path is not scaled: the sample index is the x coordinate and the sample value is the
        ' y coordinate, so the baseline runs from x = 0 to the last index.
        res.AddGeometry(New LineGeometry(New Point(0, 0), New Point(UBound(waveform), 0)))

        ' The first segment starts at the origin. For {3, 5, 2} the trace runs (0,0), (0,3),
        ' (1,-5), (2,2).
        Dim prevPoint As New Point(0, 0)

        For i = LBound(waveform) To UBound(waveform)

            Dim val = waveform(i)
            If i Mod 2 = 0 Then
                res.AddGeometry(New LineGeometry(prevPoint, New Point(i, val)))
                prevPoint = New Point(i, val)
            Else
                res.AddGeometry(New LineGeometry(prevPoint, New Point(i, -val)))
                prevPoint = New Point(i, -val)
            End If
        Next

        Return res
    End Function

    Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException
    End Function
End Class
End Namespace
