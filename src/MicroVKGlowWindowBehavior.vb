' Applies the theme to the attached window at once, and again when its window handle is created;
' the SourceInitialized handler then removes itself, so it runs one time.
Imports System.Windows
Imports System.Windows.Interactivity
Imports MahApps.Metro

Public Class MicroVKGlowWindowBehavior
    Inherits Behavior(Of Window)

    Protected Overrides Sub OnAttached()
        AddHandler AssociatedObject.SourceInitialized, AddressOf AssociatedObject_SourceInitialized
        ThemeManager.Update(Me.AssociatedObject)
    End Sub

    Private Sub AssociatedObject_SourceInitialized(sender As Object, e As EventArgs)
        RemoveHandler AssociatedObject.SourceInitialized, AddressOf AssociatedObject_SourceInitialized
        ThemeManager.Update(Me.AssociatedObject)
    End Sub
End Class
