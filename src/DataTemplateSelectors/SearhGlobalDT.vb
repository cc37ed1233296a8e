' Picks the template for a search hint: profile hints get the profile template, and every other
' hint type gets the group template.
Imports MicroVK.ApiTypes
Imports System.Windows
Imports System.Windows.Controls

Namespace DataTemplateSelectors
Class SearhGlobalDT
    Inherits DataTemplateSelector

    Public Overrides Function SelectTemplate(item As Object, container As DependencyObject) As DataTemplate
        ' Assigning the Object item converts it implicitly, which throws for an item that is not a
        ' SearchHints.
        Dim hint As SearchHints = item
        Dim frwrkElmnt = TryCast(container, FrameworkElement)

        If hint.type = SearchHints.HintType.Profile Then
            Return frwrkElmnt.FindResource("ProfileSearchDataTemplate")
        Else '''''if group
            Return frwrkElmnt.FindResource("GroupSearchDataTemplate")
        End If

    End Function
End Class
End Namespace
