' Gives a wall_post whose post_type is "post" the WallPostTemplate and returns Nothing for every
' other type.
Imports MicroVK.ApiTypes
Imports System.Windows
Imports System.Windows.Controls

Namespace DataTemplateSelectors
Class WallTemplateSelector
    Inherits DataTemplateSelector

    Public Overrides Function SelectTemplate(item As Object, container As DependencyObject) As DataTemplate
        Dim wp As wall_post = TryCast(item, wall_post)
        Dim frwrkElmnt = TryCast(container, FrameworkElement)
        ' Only the exact text "post" matches, so "photo" entries, which the copy-history selector
        ' accepts, get Nothing here.
        If wp.post_type = "post" Then
            Return frwrkElmnt.FindResource("WallPostTemplate")
        End If
        Return Nothing
    End Function
End Class
End Namespace
