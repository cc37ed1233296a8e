' Style selector that returns Nothing for every item, so this selector gives no item container a
' style.
Imports System.Windows
Imports System.Windows.Controls

Namespace DataTemplateSelectors
Class PhotoVieverContainerTemplateSelector
    Inherits StyleSelector

    Public Overrides Function SelectStyle(item As Object, container As System.Windows.DependencyObject) As System.Windows.Style
        Return Nothing
    End Function
End Class
End Namespace
