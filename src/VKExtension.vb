' Extension methods that flatten a tree into a caller-supplied list with an explicit stack:
' forwarded messages through fwd_messages, and attachments nested in wall.attachments. The root
' comes first, then descendants depth first, with the last child taken first because the stack
' pops in reverse.
Imports MicroVK.ApiTypes

Module VKExtension
    <Runtime.CompilerServices.Extension>
    Sub FwdMessagesDescendants(root As message, ByRef result As List(Of message))
        Dim stack As New Stack(Of message)({root})
        Dim current As message
        While stack.Any()
            current = stack.Pop()
            result.Add(current)
            ' A null root or child is still added to the result; only its descendants are skipped.
            If current?.fwd_messages IsNot Nothing Then
                For Each element In current.fwd_messages
                    stack.Push(element)
                Next
            End If
        End While
    End Sub

    <Runtime.CompilerServices.Extension>
    Sub AttachmentsDescendants(root As attachment, ByRef result As List(Of attachment))
        Dim stack As New Stack(Of attachment)({root})
        Dim current As attachment
        While stack.Any()
            current = stack.Pop()
            result.Add(current)
            If current?.wall?.attachments IsNot Nothing Then
                For Each element In current.wall.attachments
                    stack.Push(element)
                Next
            End If
        End While
    End Sub
End Module
