Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Documents
Imports MicroVK.Managers.MessagesManager

''' <summary>
''' The composer: text, attachments through FileUploadControl1, and a send by Type. For Message,
''' Tag holds the dialog's fragment, "user_id=N" or "chat_id=N".
''' </summary>
Partial Public Class SendControl

    Public Enum SendControlType
        Message
        Wall
        Repost
        WallComment
    End Enum

    ''' <summary>
    ''' The post that a WallComment goes to.
    ''' </summary>
    Public Class CommentSettings
        Public Property OwnerId As Integer
        Public Property PostId As Integer
    End Class

    Public Property CommentSettings1 As CommentSettings
    ''' <summary>
    ''' Ids for forward_messages, sent with the next message only.
    ''' </summary>
    Public Property ForwardMessages As String = ""

    ''' <summary>
    ''' Raised after a successful send.
    ''' </summary>
    Public Event OnSend()

    Private _type As SendControlType
    Public Property Type As SendControlType
        Get
            Return _type
        End Get
        Set(value As SendControlType)
            _type = value
            ' The upload server and the save call depend on the kind of send.
            FileUploadControl1.Type = value
        End Set
    End Property

    ''' <summary>
    ''' The text typed, with smile images turned back into their characters. isClear empties the box.
    ''' </summary>
    Public Function GetText(isClear As Boolean) As String
        Dim text As String = ""
        ' Any exception stops the rebuild, and whatever text was built so far is returned.
        Try
            For Each p As Paragraph In TextBox1.Document.Blocks
                ' Paragraphs after the first start on a new line.
                If p IsNot TextBox1.Document.Blocks.FirstBlock Then text = text + vbNewLine
                For Each inline As Inline In p.Inlines
                    Dim container As InlineUIContainer
                    Dim byteArrays As Byte()
                    Dim HexString As String
                    Dim textRun As Run
                    If TypeOf inline Is Run Then
                        textRun = CType(inline, Run)
                        text = text + textRun.Text
                    ElseIf TypeOf inline Is LineBreak Then
                        text = text + vbNewLine
                    ElseIf TypeOf inline Is InlineUIContainer Then
                        container = CType(inline, InlineUIContainer)
                        If TypeOf container.Child Is Image Then
                            ' An emoji image stores its character as hex in the file name, between
                            ' the last "/" and the first ".".
                            HexString = CType(container.Child, Image).Source.ToString.Split("/").LastOrDefault.Split(".").FirstOrDefault
                            ' An empty name stops the whole rebuild, so the following inlines are
                            ' dropped.
                            If HexString.Length = 0 Then Exit Try
                            ' Two hex digits make one byte; an odd last digit is ignored.
                            byteArrays = New Byte(HexString.Length \ 2 - 1) {}

                            For i As Integer = 0 To byteArrays.Length - 1
                                byteArrays(i) = Byte.Parse(HexString.Substring(i * 2, 2), System.Globalization.NumberStyles.HexNumber)
                            Next

                            ' Code page 1201 is big-endian UTF-16, so "0041" gives bytes 00 41,
                            ' which is "A".
                            Dim unicodeString As String =
                            System.Text.Encoding.GetEncoding(1201).GetString(byteArrays)
                            text = text + unicodeString
                        End If


                    End If
                Next
            Next
        Catch exc As Exception

        End Try

        If isClear Then TextBox1.Document.Blocks.Clear()
        Return text
    End Function

    Private Async Sub Button_Click_4(sender As Object, e As RoutedEventArgs)
        ' Attachments still uploading would be left out of the attachment string.
        If FileUploadControl1.IsLoadingAny Then Return
        Dim text As String = GetText(False)
        Dim attachments As String = FileUploadControl1.GetAttachmentString
        If text.Trim.Length = 0 AndAlso attachments.Length = 0 AndAlso ForwardMessages.Length = 0 Then Return

        SendButton1.IsEnabled = False
        Dim isSent As Boolean = False
        Select Case Type
            Case SendControlType.Message
                Dim fragment As String = Tag.ToString
                Dim user_id As Integer = fragment.GetIntParametr("user_id")
                Dim chat_id As Integer = fragment.GetIntParametr("chat_id")
                Dim mid As Integer = Await Api.Messages.Send(ApiHelper.GetPeerId(user_id, chat_id).ToString, text, attachments, ForwardMessages, "", "")
                isSent = mid > 0
                If isSent Then
                    ' The sent message joins the open dialog, so the view shows it at the bottom.
                    MessagesManager.GetDialogForKey(MessagesManager.GetKey(user_id, chat_id))?.items?.Add(New ApiTypes.message With {
                        .id = mid, .body = text, .out = True, .chat_id = chat_id,
                        .user_id = If(chat_id > 0, If(OtherApi.MyUser?.id, 0), user_id),
                        .date = DateTimeOffset.Now.ToUnixTimeSeconds.ToString})
                    ' Sending ends the typing shown for this user.
                    If user_id > 0 Then MessagesManager.GetUserDialog(user_id)?.SetActivity(False)
                    NotificationsManager.ShowNotify({New MicroVKTypes.Notification With {.user_id = user_id, .chat_id = chat_id, .type = 41, .text = My.Resources.SendSuccessfully, .tag = "user_id=" & user_id}}.ToList, False, False)
                End If
            Case SendControlType.WallComment
                isSent = (Await Api.Wall.CreateComment(CommentSettings1.OwnerId, CommentSettings1.PostId, text, 0, attachments)) IsNot Nothing
            Case SendControlType.Wall
                isSent = (Await Api.Wall.Post(text, attachments)) IsNot Nothing
        End Select
        SendButton1.IsEnabled = True
        If Not isSent Then Return

        ' Clears the text once the message is sent, and the attachments when they went with it
        ' (delayed ones are kept for a later message).
        TextBox1.Document.Blocks.Clear()
        If attachments.Length > 0 Then FileUploadControl1.Clear()
        ForwardMessages = ""
        RaiseEvent OnSend()
    End Sub

    ''' <summary>
    ''' Images go as photos, other files as documents.
    ''' </summary>
    Private Sub AddAttachmentButton_OnClick(sender As Object, e As RoutedEventArgs)
        Dim dialog As New Microsoft.Win32.OpenFileDialog With {.Multiselect = True, .Filter = My.Resources.all_files & "|*.*"}
        If dialog.ShowDialog <> True Then Return
        Dim isPhoto = Function(name As String) {".jpeg", ".jpg", ".jpe", ".png", ".gif", ".bmp"}.Contains(IO.Path.GetExtension(name).ToLower)
        Dim photos = dialog.FileNames.Where(isPhoto).ToArray
        Dim docs = dialog.FileNames.Where(Function(name) Not isPhoto(name)).ToArray
        ' Each AddFiles starts an upload, so a group without files is not added.
        If photos.Length > 0 Then FileUploadControl1.AddFiles(photos)
        If docs.Length > 0 Then FileUploadControl1.AddFiles(docs, True)
    End Sub

    Private Sub SendSettingButton_OnClick(sender As Object, e As RoutedEventArgs)
        SendOption1MenuItem.IsChecked = My.Settings.MessageSendType1
        SendOption2MenuItem.IsChecked = My.Settings.MessageSendType2
        SendSettingButton.ContextMenu.PlacementTarget = SendSettingButton
        SendSettingButton.ContextMenu.IsOpen = True
    End Sub

    Private Sub SendOptionMenuItem_OnClick(sender As Object, e As RoutedEventArgs)
        My.Settings.MessageSendType1 = sender Is SendOption1MenuItem
        My.Settings.MessageSendType2 = sender Is SendOption2MenuItem
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' MessageSendType1: Enter sends, Shift+Enter starts a new line. MessageSendType2: Ctrl+Enter
    ''' sends. Without a send button (SharePostDialog) Enter only starts a new line.
    ''' </summary>
    Private Sub TextBox1_OnPreviewKeyDown(sender As Object, e As KeyEventArgs)
        If e.Key <> Key.Enter OrElse SendButton1.Visibility <> Visibility.Visible Then Return
        If (My.Settings.MessageSendType1 AndAlso Keyboard.Modifiers = ModifierKeys.None) OrElse
           (My.Settings.MessageSendType2 AndAlso Keyboard.Modifiers = ModifierKeys.Control) Then
            e.Handled = True
            Button_Click_4(sender, e)
        End If
    End Sub
End Class
