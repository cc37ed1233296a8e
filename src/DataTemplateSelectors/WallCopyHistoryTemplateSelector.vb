' Selects a template for wall_post items by their post_type. Both "post" and "photo" use
' WallPostTemplate; other types, and items that are not posts, get Nothing.
Imports MicroVK.ApiTypes
Imports System.Windows
Imports System.Windows.Controls

Namespace DataTemplateSelectors
Class WallCopyHistoryTemplateSelector
    Inherits DataTemplateSelector

    Public Overrides Function SelectTemplate(item As Object, container As DependencyObject) As DataTemplate
        Dim wp As wall_post = TryCast(item, wall_post)
        Dim frwrkElmnt = TryCast(container, FrameworkElement)

        ' An item that is not a wall_post returns here, before the container is used.
        If wp Is Nothing Then Return Nothing

        Select Case wp.post_type
            Case "post"
                Return frwrkElmnt.FindResource("WallPostTemplate")
            Case "photo"
                Return frwrkElmnt.FindResource("WallPostTemplate")
        End Select
        Return Nothing
    End Function
End Class
End Namespace
