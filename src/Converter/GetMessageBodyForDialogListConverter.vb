' Builds the preview text shown for a message in the dialog list. The body is flattened to one
' line. Tags for forwarded messages and attachments are then each put in front on their own line,
' so the tag added last comes first. A chat-action tag goes directly in front of all of that. A
' value that is not a message gives a localized "unknown" tag, and the final Trim removes leftover
' line breaks.
Imports System.Text
Imports MicroVK.ApiTypes

Namespace Converter
Class GetMessageBodyForDialogListConverter
    Implements System.Windows.Data.IValueConverter

    Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        Dim msg = TryCast(value, message)
        Dim res = ""
        If msg IsNot Nothing Then
            ' With a null body the ?. gives Nothing, which the If treats as False, so a null body
            ' and an empty body both leave res empty.
            If msg.body?.Length > 0 Then
                res = msg.body
                ' CRLF is replaced before a lone LF so that a Windows line break becomes one
                ' space, not two.
                res = res.Replace(vbCrLf, " ").Replace(vbLf, " ")
            End If

            If msg.fwd_messages?.Count > 0 Then
                res = $"[{My.Resources.Resources.Messages} ({msg.fwd_messages.Count})]" + vbCrLf + res
            End If

            If msg.attachments?.Count > 0 Then
                ' A single attachment is described by OtherApi.AttachmentToString; several are
                ' only counted. Body "hi" with two forwards and one attachment gives
                ' "[attachment]", "[Messages (2)]" and "hi" on three lines.
                If msg.attachments.Count = 1 Then
                    res = $"[{OtherApi.AttachmentToString(msg.attachments.Item(0))}]" + vbCrLf + res
                Else
                    res = $"[{My.Resources.Resources.attachments} ({msg.attachments.Count})]" + vbCrLf + res
                End If

            End If

            If msg.action <> Api.Enums.ChatActions.none Then
                Dim actSB As New StringBuilder("[")

                ' Each listed action adds its localized label, and a title change also adds the
                ' new title in guillemets; an action not listed here leaves only the brackets.
                Select Case msg.action
                    Case Api.Enums.ChatActions.chat_photo_update : actSB.Append(My.Resources.Resources.chat_photo_update)
                    Case Api.Enums.ChatActions.chat_photo_remove : actSB.Append(My.Resources.Resources.chat_photo_remove)
                    Case Api.Enums.ChatActions.chat_create : actSB.Append(My.Resources.Resources.action_chat_create)
                    Case Api.Enums.ChatActions.chat_title_update
                        actSB.Append(My.Resources.Resources.chat_title_update)
                        actSB.Append(" «")
                        actSB.Append(msg.action_text)
                        actSB.Append("»")
                    Case Api.Enums.ChatActions.chat_invite_user : actSB.Append(My.Resources.Resources.chat_invite_user)
                    Case Api.Enums.ChatActions.chat_kick_user : actSB.Append(My.Resources.Resources.chat_kick_user)
                    Case Api.Enums.ChatActions.chat_pin_message : actSB.Append(My.Resources.Resources.chat_pin_message)
                    Case Api.Enums.ChatActions.chat_unpin_message : actSB.Append(My.Resources.Resources.chat_unpin_message)
                    Case Api.Enums.ChatActions.chat_invite_user_by_link : actSB.Append(My.Resources.Resources.chat_invite_user_by_link)
                End Select

                actSB.Append("]")
                ' AppendLine puts res directly after the closing bracket, with no separator, and
                ' adds a line break at the end; the Trim below removes that break.
                actSB.AppendLine(res)
                res = actSB.ToString
            End If

        Else
            res = $"[{My.Resources.Resources.unknown}]" + vbCrLf + res
        End If

        Return res.Trim
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Throw New NotSupportedException()
    End Function
End Class
End Namespace
