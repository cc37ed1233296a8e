Imports System.Windows

Module SizeExtension
    ''' <summary>
    ''' Keeps the aspect ratio. Width is limited first, then height. Without stretch, a size is
    ''' never enlarged.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Function Limit(s As Size, width As Double, height As Double, stretch As Boolean) As Size
        Return LimitHeight(LimitWidth(s, width, stretch), height, stretch)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Function LimitHeight(s As Size, height As Double, stretch As Boolean) As Size
        If Not stretch AndAlso height > s.Height Then
            height = s.Height
        End If
        ' 800x600 limited to height 300 gives 400x300.
        Return New Size(s.Width / (s.Height / height), height)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Function LimitWidth(s As Size, width As Double, stretch As Boolean) As Size
        If Not stretch AndAlso width > s.Width Then
            width = s.Width
        End If
        ' 800x600 limited to width 400 gives 400x300.
        Return New Size(width, width * s.Height / s.Width)
    End Function
End Module
