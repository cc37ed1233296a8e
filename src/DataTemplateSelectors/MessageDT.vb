' Chooses the row template for an item in a message list based on its chat action. A plain message
' (action none) gets the regular small-message template, and each listed service action gets its
' own resource. A link invitation gets an empty template. In the designer it returns Nothing
' before looking at the item.
Imports MicroVK.Api
Imports System.Windows
Imports System.Windows.Controls

Namespace DataTemplateSelectors
Class MessageDT
    Inherits DataTemplateSelector

    Public Overrides Function SelectTemplate(item As Object, container As DependencyObject) As DataTemplate
        Dim frwrkElmnt = TryCast(container, FrameworkElement)

        If FirstFloor.ModernUI.ModernUIHelper.IsInDesignMode Then Return Nothing

        ' DirectCast throws if the item is not a message, and an action that is not listed falls
        ' through to Nothing.
        Select Case DirectCast(item, ApiTypes.message).action
            Case Api.Enums.ChatActions.chat_create
                ' TryCast gives Nothing if the resource under the key is not a DataTemplate; the
                ' none case below uses DirectCast and throws in that case instead.
                Return TryCast(frwrkElmnt.FindResource("ChatCreateAction"), DataTemplate)
            Case Api.Enums.ChatActions.chat_kick_user
                Return TryCast(frwrkElmnt.FindResource("ChatKickUserAction"), DataTemplate)
            Case Api.Enums.ChatActions.chat_invite_user
                Return TryCast(frwrkElmnt.FindResource("ChatInviteUserAction"), DataTemplate)
            Case Api.Enums.ChatActions.chat_invite_user_by_link
                ' An empty template; with Nothing the row would show the item's type name.
                Return New DataTemplate 'ничего не пишем в таком случае
            Case Api.Enums.ChatActions.chat_title_update
                Return TryCast(frwrkElmnt.FindResource("ChatTitleUpdateAction"), DataTemplate)
            Case Api.Enums.ChatActions.chat_photo_update
                Return TryCast(frwrkElmnt.FindResource("ChatPhotoUpdateAction"), DataTemplate)
            Case Api.Enums.ChatActions.chat_photo_remove
                Return TryCast(frwrkElmnt.FindResource("ChatPhotoRemoveAction"), DataTemplate)
            Case Api.Enums.ChatActions.chat_pin_message
                Return TryCast(frwrkElmnt.FindResource("ChatPinMessage"), DataTemplate)
            Case Api.Enums.ChatActions.chat_unpin_message
                Return TryCast(frwrkElmnt.FindResource("ChatUnpinMessage"), DataTemplate)

            Case Api.Enums.ChatActions.none
                ' This is the path for ordinary messages that have no chat action.
                Return DirectCast(frwrkElmnt.FindResource("SmallMessageListTemplate1"), DataTemplate)

        End Select
        Return Nothing
    End Function
End Class

End Namespace
