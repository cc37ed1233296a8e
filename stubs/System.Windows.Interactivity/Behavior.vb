' Stand-in for System.Windows.Interactivity (not served by NuGet here): only the members MicroVK uses.
' There is no Interaction.Behaviors collection: a behavior is attached in code with Attach(obj).
Namespace System.Windows.Interactivity
    ''' <summary>
    ''' Adds behaviour to one object of type T: Attach sets AssociatedObject and calls OnAttached.
    ''' </summary>
    Public MustInherit Class Behavior(Of T As DependencyObject)
        Inherits DependencyObject

        Private associatedObjectValue As T

        ''' <summary>The object this behavior is attached to; Nothing before Attach.</summary>
        Protected ReadOnly Property AssociatedObject As T
            Get
                Return associatedObjectValue
            End Get
        End Property

        Public Sub Attach(dependencyObject As DependencyObject)
            associatedObjectValue = DirectCast(dependencyObject, T)
            OnAttached()
        End Sub

        ''' <summary>Called after AssociatedObject is set.</summary>
        Protected Overridable Sub OnAttached()
        End Sub
    End Class
End Namespace
