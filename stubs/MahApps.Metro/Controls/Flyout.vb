' Stand-in for MahApps.Metro (not served by NuGet here): only the members MicroVK uses.
' No sliding animation: opening shows it, closing collapses it. Its look (Header with a close
' button above the Content) is in Themes/Generic.xaml.
Imports System.Windows.Controls.Primitives

Namespace MahApps.Metro.Controls
    ''' <summary>
    ''' A panel at the Left or Right edge of its container, visible while IsOpen. Each change of
    ''' IsOpen raises IsOpenChanged. The button before the Header sets IsOpen to False.
    ''' </summary>
    <TemplatePart(Name:="PART_BackButton", Type:=GetType(ButtonBase))>
    Public Class Flyout
        Inherits ContentControl

        Public Shared ReadOnly IsOpenProperty As DependencyProperty =
            DependencyProperty.Register("IsOpen", GetType(Boolean), GetType(Flyout),
                                        New FrameworkPropertyMetadata(False, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, AddressOf OnIsOpenChanged))

        Public Shared ReadOnly HeaderProperty As DependencyProperty =
            DependencyProperty.Register("Header", GetType(Object), GetType(Flyout))

        Public Shared ReadOnly PositionProperty As DependencyProperty =
            DependencyProperty.Register("Position", GetType(Position), GetType(Flyout),
                                        New FrameworkPropertyMetadata(Position.Left, AddressOf OnPositionChanged))

        Public Shared ReadOnly IsOpenChangedEvent As RoutedEvent =
            EventManager.RegisterRoutedEvent("IsOpenChanged", RoutingStrategy.Bubble, GetType(RoutedEventHandler), GetType(Flyout))

        Private backButton As ButtonBase

        Shared Sub New()
            DefaultStyleKeyProperty.OverrideMetadata(GetType(Flyout), New FrameworkPropertyMetadata(GetType(Flyout)))
        End Sub

        Public Sub New()
            Visibility = Visibility.Collapsed
            HorizontalAlignment = HorizontalAlignment.Left
        End Sub

        Public Property IsOpen As Boolean
            Get
                Return CBool(GetValue(IsOpenProperty))
            End Get
            Set(value As Boolean)
                SetValue(IsOpenProperty, value)
            End Set
        End Property

        Public Property Header As Object
            Get
                Return GetValue(HeaderProperty)
            End Get
            Set(value As Object)
                SetValue(HeaderProperty, value)
            End Set
        End Property

        Public Property Position As Position
            Get
                Return DirectCast(GetValue(PositionProperty), Position)
            End Get
            Set(value As Position)
                SetValue(PositionProperty, value)
            End Set
        End Property

        ''' <summary>Raised after IsOpen has changed, whichever way it was changed.</summary>
        Public Custom Event IsOpenChanged As RoutedEventHandler
            AddHandler(value As RoutedEventHandler)
                Me.AddHandler(IsOpenChangedEvent, value)
            End AddHandler
            RemoveHandler(value As RoutedEventHandler)
                Me.RemoveHandler(IsOpenChangedEvent, value)
            End RemoveHandler
            RaiseEvent(sender As Object, e As RoutedEventArgs)
                Me.RaiseEvent(e)
            End RaiseEvent
        End Event

        Public Overrides Sub OnApplyTemplate()
            If backButton IsNot Nothing Then RemoveHandler backButton.Click, AddressOf BackButton_Click
            MyBase.OnApplyTemplate()
            backButton = TryCast(GetTemplateChild("PART_BackButton"), ButtonBase)
            If backButton IsNot Nothing Then AddHandler backButton.Click, AddressOf BackButton_Click
        End Sub

        Private Sub BackButton_Click(sender As Object, e As RoutedEventArgs)
            IsOpen = False
        End Sub

        Private Shared Sub OnIsOpenChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim flyout = DirectCast(d, Flyout)
            flyout.Visibility = If(CBool(e.NewValue), Visibility.Visible, Visibility.Collapsed)
            flyout.RaiseEvent(New RoutedEventArgs(IsOpenChangedEvent, flyout))
        End Sub

        Private Shared Sub OnPositionChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim flyout = DirectCast(d, Flyout)
            ' Any Position other than Right aligns the flyout to the left, and only its horizontal
            ' alignment changes, unlike MahApps, which also places Top and Bottom flyouts along
            ' those edges.
            flyout.HorizontalAlignment = If(DirectCast(e.NewValue, Position) = Position.Right, HorizontalAlignment.Right, HorizontalAlignment.Left)
        End Sub
    End Class
End Namespace
