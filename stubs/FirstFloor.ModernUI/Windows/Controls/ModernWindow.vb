' Stand-in for FirstFloor.ModernUI (not served by NuGet here): only the members MicroVK uses.
' No template of its own: the window keeps the look of a plain Window and its own XAML content.
Namespace FirstFloor.ModernUI.Windows.Controls
    ''' <summary>
    ''' A Window whose ContentSource is shown in its ContentFrame. The window's XAML may place a
    ''' ModernFrame anywhere and assign it to ContentFrame; if none is assigned when ContentSource
    ''' is set, a frame that is the window's Content is used, or else a new one becomes the Content.
    ''' </summary>
    Public Class ModernWindow
        Inherits Window

        Public Shared ReadOnly ContentSourceProperty As DependencyProperty =
            DependencyProperty.Register("ContentSource", GetType(Uri), GetType(ModernWindow),
                                        New FrameworkPropertyMetadata(Nothing, AddressOf OnContentSourceChanged))

        Public Shared ReadOnly ContentFrameProperty As DependencyProperty =
            DependencyProperty.Register("ContentFrame", GetType(ModernFrame), GetType(ModernWindow),
                                        New FrameworkPropertyMetadata(Nothing, AddressOf OnContentFrameChanged))

        Public Property ContentSource As Uri
            Get
                Return DirectCast(GetValue(ContentSourceProperty), Uri)
            End Get
            Set(value As Uri)
                SetValue(ContentSourceProperty, value)
            End Set
        End Property

        Public Property ContentFrame As ModernFrame
            Get
                Return DirectCast(GetValue(ContentFrameProperty), ModernFrame)
            End Get
            Set(value As ModernFrame)
                SetValue(ContentFrameProperty, value)
            End Set
        End Property

        Private Shared Sub OnContentSourceChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim window = DirectCast(d, ModernWindow)
            If window.ContentFrame Is Nothing Then
                Dim frame = TryCast(window.Content, ModernFrame)
                If frame Is Nothing Then
                    frame = New ModernFrame()
                    window.Content = frame
                End If
                ' Setting ContentFrame forwards ContentSource to it.
                window.ContentFrame = frame
            Else
                window.ContentFrame.Source = DirectCast(e.NewValue, Uri)
            End If
        End Sub

        Private Shared Sub OnContentFrameChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim window = DirectCast(d, ModernWindow)
            Dim frame = DirectCast(e.NewValue, ModernFrame)
            If frame IsNot Nothing AndAlso window.ContentSource IsNot Nothing Then frame.Source = window.ContentSource
        End Sub
    End Class
End Namespace
