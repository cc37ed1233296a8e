' Code-behind for a WPF user control that adds nothing to UserControl itself.
Imports System.Windows.Controls
Imports MicroVK.MicroVKTypes
Public NotInheritable Class IconPreview
    Inherits UserControl

End Class
