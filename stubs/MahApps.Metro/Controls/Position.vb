' Stand-in for MahApps.Metro (not served by NuGet here): only the members MicroVK uses.
Namespace MahApps.Metro.Controls
    ''' <summary>The side of the window a Flyout sits on.</summary>
    Public Enum Position
        Left
        Right
    End Enum
End Namespace
