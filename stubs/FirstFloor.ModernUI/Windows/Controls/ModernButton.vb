' Stand-in for FirstFloor.ModernUI (not served by NuGet here): only the members MicroVK uses.
' Its look (the icon Path beside the Content) is in Themes/Generic.xaml.
Namespace FirstFloor.ModernUI.Windows.Controls
    ''' <summary>A Button that shows the IconData geometry, IconWidth by IconHeight, before its Content.</summary>
    Public Class ModernButton
        Inherits Button

        Public Shared ReadOnly IconDataProperty As DependencyProperty =
            DependencyProperty.Register("IconData", GetType(Geometry), GetType(ModernButton))
        Public Shared ReadOnly IconWidthProperty As DependencyProperty =
            DependencyProperty.Register("IconWidth", GetType(Double), GetType(ModernButton), New PropertyMetadata(12.0))
        Public Shared ReadOnly IconHeightProperty As DependencyProperty =
            DependencyProperty.Register("IconHeight", GetType(Double), GetType(ModernButton), New PropertyMetadata(12.0))

        Shared Sub New()
            DefaultStyleKeyProperty.OverrideMetadata(GetType(ModernButton), New FrameworkPropertyMetadata(GetType(ModernButton)))
        End Sub

        Public Property IconData As Geometry
            Get
                Return DirectCast(GetValue(IconDataProperty), Geometry)
            End Get
            Set(value As Geometry)
                SetValue(IconDataProperty, value)
            End Set
        End Property

        Public Property IconWidth As Double
            Get
                Return CDbl(GetValue(IconWidthProperty))
            End Get
            Set(value As Double)
                SetValue(IconWidthProperty, value)
            End Set
        End Property

        Public Property IconHeight As Double
            Get
                Return CDbl(GetValue(IconHeightProperty))
            End Get
            Set(value As Double)
                SetValue(IconHeightProperty, value)
            End Set
        End Property
    End Class
End Namespace
