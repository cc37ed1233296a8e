' Declares a sealed user control whose code-behind adds no members.
Imports System.Windows.Controls

Public NotInheritable Class ControlCheckLink
    Inherits UserControl

End Class
