' Stand-in for FirstFloor.ModernUI (not served by NuGet here): only the members MicroVK uses.
' Its look (a dashed ring that turns while IsActive) is in Themes/Generic.xaml.
Namespace FirstFloor.ModernUI.Windows.Controls
    ''' <summary>A busy indicator: a turning ring, shown only while IsActive is True.</summary>
    Public Class ModernProgressRing
        Inherits Control

        Public Shared ReadOnly IsActiveProperty As DependencyProperty =
            DependencyProperty.Register("IsActive", GetType(Boolean), GetType(ModernProgressRing), New PropertyMetadata(False))

        Shared Sub New()
            DefaultStyleKeyProperty.OverrideMetadata(GetType(ModernProgressRing), New FrameworkPropertyMetadata(GetType(ModernProgressRing)))
        End Sub

        Public Property IsActive As Boolean
            Get
                Return CBool(GetValue(IsActiveProperty))
            End Get
            Set(value As Boolean)
                SetValue(IsActiveProperty, value)
            End Set
        End Property
    End Class
End Namespace
