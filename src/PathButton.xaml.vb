''' <summary>
''' Exposes Data, IconWidth and IconHeight as dependency properties so they can be bound or styled,
''' and each change callback copies the new value onto the inner Path1. The CLR properties only wrap
''' GetValue and SetValue, so values set by binding still reach Path1 through the callbacks.
''' </summary>
Public NotInheritable Class PathIconButton

    ''' <summary>
    ''' No default is given, so Data starts as Nothing and the sizes as 0.0. Callbacks fire only on
    ''' changes, so Path1 keeps its own settings until a property is set.
    ''' </summary>
    Public Shared ReadOnly DataProperty As DependencyProperty = DependencyProperty.Register("Data", GetType(Geometry), GetType(PathIconButton), New PropertyMetadata(AddressOf OnDataChanged))
    Public Shared ReadOnly IconWidthProperty As DependencyProperty = DependencyProperty.Register("IconWidth", GetType(Double), GetType(PathIconButton), New PropertyMetadata(AddressOf OnIconWidthChanged))
    Public Shared ReadOnly IconHeightProperty As DependencyProperty = DependencyProperty.Register("IconHeight", GetType(Double), GetType(PathIconButton), New PropertyMetadata(AddressOf OnIconHeightChanged))

    Private Shared Sub OnIconHeightChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        ' The registration types this property as Double, so NewValue converts directly.
        CType(d, PathIconButton).Path1.Height = CDbl(e.NewValue)
    End Sub

    Private Shared Sub OnIconWidthChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        CType(d, PathIconButton).Path1.Width = CDbl(e.NewValue)
    End Sub

    Private Shared Sub OnDataChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        CType(d, PathIconButton).Path1.Data = CType(e.NewValue, Geometry)
    End Sub

    Public Property Data As Geometry
        Get
            Return CType(GetValue(DataProperty), Geometry)
        End Get
        Set(value As Geometry)
            SetValue(DataProperty, value)
        End Set
    End Property

    Public Property IconWidth As Double
        Get
            ' DirectCast unboxes the stored Double, which the registration guarantees.
            Return DirectCast(GetValue(IconWidthProperty), Double)
        End Get
        Set(value As Double)
            SetValue(IconWidthProperty, value)
        End Set
    End Property

    Public Property IconHeight As Double
        Get
            Return DirectCast(GetValue(IconHeightProperty), Double)
        End Get
        Set(value As Double)
            SetValue(IconHeightProperty, value)
        End Set
    End Property
End Class
