' Stand-in for FirstFloor.ModernUI (not served by NuGet here): only the members MicroVK uses.
Imports System.ComponentModel

Namespace FirstFloor.ModernUI.Windows.Navigation
    ''' <summary>The part of the navigated Uri after '#', without the '#'.</summary>
    Public Class FragmentNavigationEventArgs
        Inherits EventArgs

        Public Sub New(fragment As String)
            Me.Fragment = fragment
        End Sub

        Public ReadOnly Property Fragment As String
    End Class

    ''' <summary>The Uri navigated to and the page loaded for it (Nothing when the frame was cleared).</summary>
    Public Class NavigationEventArgs
        Inherits EventArgs

        Public Sub New(source As Uri, content As Object)
            Me.Source = source
            Me.Content = content
        End Sub

        Public ReadOnly Property Source As Uri
        Public ReadOnly Property Content As Object
    End Class

    ''' <summary>The Uri about to be navigated to; setting Cancel stops the navigation.</summary>
    Public Class NavigatingCancelEventArgs
        Inherits CancelEventArgs

        Public Sub New(source As Uri)
            Me.Source = source
        End Sub

        Public ReadOnly Property Source As Uri
    End Class
End Namespace
