Imports MicroVK

''' <summary>
''' The messages page (PageMessage) reads the fragment that MessagesManager.OpenDialog builds and names
''' the dialog's tab by it. The dialog cache itself (MicroVKDialog) holds WPF types, so Mono cannot
''' load it.
''' </summary>
Public Class MessagesTests
    <Fact>
    Public Sub OpenDialogFragmentNamesTheDialogTab()
        ' microvk://im?sel=5 opens user 5; a chat's peer id as sel opens the chat.
        For Each c In {({"5", "user_id=5"}), ({"2000000005", "chat_id=5"})}
            Dim fragment = "?" & {{"user_id", c(0)}, {"chat_id", "0"}, {"start_message_id", ""}, {"forward_messages", "7,8"}, {"compact", "0"}}.ToUrlParametrWithRandom
            Assert.Equal(c(1), ApiHelper.GetFragment(fragment.GetIntParametr("user_id"), fragment.GetIntParametr("chat_id")))
            Assert.Equal("7,8", fragment.GetParametr("forward_messages"))
        Next
    End Sub
End Class
