' Stand-in for FirstFloor.ModernUI (not served by NuGet here): only the members MicroVK uses.

Namespace FirstFloor.ModernUI.Windows.Navigation
    ''' <summary>The part of the navigated Uri after '#', without the '#'.</summary>
    Public Class FragmentNavigationEventArgs
        Inherits EventArgs

        Public Sub New(fragment As String)
            Me.Fragment = fragment
        End Sub

        Public ReadOnly Property Fragment As String
    End Class

    ''' <summary>Handed to a page navigated to or from; the program reads nothing from it.</summary>
    Public Class NavigationEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>The type of IContent.OnNavigatingFrom's argument; the frame does not call it.</summary>
    Public Class NavigatingCancelEventArgs
        Inherits EventArgs
    End Class
End Namespace
