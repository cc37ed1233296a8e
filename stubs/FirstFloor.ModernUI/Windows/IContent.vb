' Stand-in for FirstFloor.ModernUI (not served by NuGet here): only the members MicroVK uses.
Imports FirstFloor.ModernUI.Windows.Navigation

Namespace FirstFloor.ModernUI.Windows
    ''' <summary>A page that a ModernFrame tells when it is navigated to and away from.</summary>
    Public Interface IContent
        ''' <summary>Called with the part of the Uri after '#' (also when only that part changed).</summary>
        Sub OnFragmentNavigation(e As FragmentNavigationEventArgs)
        ''' <summary>Called on the old page once the frame has left it.</summary>
        Sub OnNavigatedFrom(e As NavigationEventArgs)
        ''' <summary>Called on the new page once the frame shows it.</summary>
        Sub OnNavigatedTo(e As NavigationEventArgs)
        ''' <summary>Not called by this frame: every page of the program leaves it empty.</summary>
        Sub OnNavigatingFrom(e As NavigatingCancelEventArgs)
    End Interface
End Namespace
