' Stand-in for System.Windows.Interactivity (not served by NuGet here): only the members MicroVK uses.
' There is no Interaction.Behaviors collection: a behavior is attached in code with Attach(obj).
Namespace System.Windows.Interactivity
    ''' <summary>
    ''' Adds behaviour to one object of type T: Attach sets AssociatedObject and calls OnAttached;
    ''' Detach calls OnDetaching and clears it.
    ''' </summary>
    Public MustInherit Class Behavior(Of T As DependencyObject)
        Inherits DependencyObject

        Private associatedObjectValue As T

        ''' <summary>The object this behavior is attached to; Nothing before Attach and after Detach.</summary>
        Protected ReadOnly Property AssociatedObject As T
            Get
                Return associatedObjectValue
            End Get
        End Property

        Public Sub Attach(dependencyObject As DependencyObject)
            If dependencyObject Is associatedObjectValue Then Return
            If associatedObjectValue IsNot Nothing Then
                Throw New InvalidOperationException("This behavior is already attached to another object.")
            End If
            Dim target = TryCast(dependencyObject, T)
            If target Is Nothing Then
                Throw New InvalidOperationException("This behavior can only be attached to a " & GetType(T).Name & ".")
            End If
            associatedObjectValue = target
            OnAttached()
        End Sub

        Public Sub Detach()
            If associatedObjectValue Is Nothing Then Return
            OnDetaching()
            associatedObjectValue = Nothing
        End Sub

        ''' <summary>Called after AssociatedObject is set.</summary>
        Protected Overridable Sub OnAttached()
        End Sub

        ''' <summary>Called before AssociatedObject is cleared.</summary>
        Protected Overridable Sub OnDetaching()
        End Sub
    End Class
End Namespace
