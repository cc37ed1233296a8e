' Chooses an extra properties template for an attachment item. Only documents of GIF type get the
' GifProperties template; any other attachment, or any item that is not an attachment, gets
' Nothing.
Imports MicroVK.ApiTypes
Imports System.Windows.Controls
Imports System.Windows

Namespace DataTemplateSelectors
Class AttachmentPropertiesSelector
    Inherits DataTemplateSelector

    Public Overrides Function SelectTemplate(item As Object, container As DependencyObject) As DataTemplate
        Dim at As attachment = TryCast(item, attachment)
        Dim frwrkElmnt = TryCast(container, FrameworkElement)

        If at Is Nothing Then Return Nothing
        Select Case at.type
            Case Api.Enums.AttachmentsTypes.doc
                If at.doc.type = Api.Enums.DocTypes.gif Then
                    ' FindResource searches from the container up through its resource scopes to
                    ' the application and throws if the key is not found.
                    Return frwrkElmnt.FindResource("GifProperties")
                Else
                    Return Nothing

                End If
        End Select

        Return Nothing
    End Function
End Class
End Namespace
