Imports System.Net
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Documents
Partial Public Class ControlSendMessage

    ''' <summary>
    ''' Upload state for the current image, kept in ListBox1.Tag.
    ''' </summary>
    Private Class ImagePath
        Property Path As String
        Property Status As Boolean
        Property Response As types.ResponseMessagesUploadServer

    End Class
    Private Async Sub Button_Click_4(sender As Object, e As RoutedEventArgs)
        Dim t As String = New TextRange(TextBox1.Document.ContentStart, TextBox1.Document.ContentEnd).Text
        Dim tt As String = ""
        ' Any exception stops the rebuild, and whatever text was built so far is still sent.
        Try
            For Each p As Paragraph In TextBox1.Document.Blocks
                For Each inline As Inline In p.Inlines
                    Dim itup As InlineUIContainer
                    Dim byteArrays As Byte()
                    Dim HexString As String
                    Dim pp As Run
                    If TypeOf inline Is Run Then
                        pp = CType(inline, Run)
                        tt = tt + pp.Text
                    ElseIf TypeOf inline Is InlineUIContainer Then
                        itup = CType(inline, InlineUIContainer)
                        If TypeOf itup.Child Is Image Then
                            ' An emoji image stores its character as hex in the file name, between
                            ' the last "/" and the first ".".
                            HexString = CType(itup.Child, Image).Source.ToString.Split("/").LastOrDefault.Split(".").FirstOrDefault
                            ' An empty name stops the whole rebuild, so the following inlines are
                            ' dropped.
                            If HexString.Length = 0 Then Exit Try
                            ' Two hex digits make one byte; an odd last digit is ignored.
                            byteArrays = New Byte(HexString.Length \ 2 - 1) {}

                            For I_LOL As Integer = 0 To byteArrays.Length - 1
                                byteArrays(I_LOL) = Byte.Parse(HexString.Substring(I_LOL * 2, 2), System.Globalization.NumberStyles.HexNumber)
                            Next

                            ' Code page 1201 is big-endian UTF-16, so "0041" gives bytes 00 41,
                            ' which is "A".
                            Dim unicodeString As String =
                            System.Text.Encoding.GetEncoding(1201).GetString(byteArrays)
                            tt = tt + unicodeString
                        End If


                    End If
                Next
            Next
        Catch exc As Exception

        End Try
        t = tt

        TextBox1.Document.Blocks.Clear()
        If IsNothing(Button3.Tag) Then Button3.Tag = ""
        ' Button3.Tag holds the attachment list and is set to "" first so ToString works.
        Await messages.Send(Tag.ToString, t, Button3.Tag.ToString)
        ' For tags starting with "u", the id after "=" has its activity entry removed.
        If Tag.ToString(0) = "u" Then
            If messages.SetActivityDictionary.ContainsKey(Tag.ToString.Split("=")(1)) Then
                messages.SetActivityDictionary.Remove(Tag.ToString.Split("=")(1))

            End If
        End If
        ' Clears the attachments once the message is sent.
        ListBox1.Items.Clear()
        Button3.Tag = ""
        Button1.Visibility = If(ListBox1.Items.Count > 0, Visibility.Visible, Visibility.Collapsed)

        ProgressBar1.Visibility = Visibility.Collapsed
        ProgressBar2.Visibility = Visibility.Collapsed
    End Sub
    Private Async Sub uploadserver(sender As Object, e As DownloadDataCompletedEventArgs)

        If IsNothing(e.Error) Then
            CType(ListBox1.Tag, ImagePath).Status = True
            CType(ListBox1.Tag, ImagePath).Response = Await MyJsonConvert.DeserializeObjectAsync(Of types.ResponseMessagesUploadServer)(System.Text.Encoding.UTF8.GetString(e.Result))

            Dim photo_ As types.photo() = Await photos.SaveMessagesPhoto(CType(ListBox1.Tag, ImagePath).Response)
            ' Only the first saved photo is attached; an empty result throws.
            Dim photo_one As types.photo = photo_.First
            ' An owner of 5 and id of 7 append "photo5_7,".
            Button3.Tag = Button3.Tag.ToString + "photo" + CType(photo_one.owner_id, String) + "_" + CType(photo_one.id, String) + ","
            ProgressBar1.Visibility = Visibility.Collapsed
            ProgressBar2.Visibility = Visibility.Collapsed
            UploadImage()
        Else
            ShowMicroVkNot("MicroVK", "Не удалось загрузить файл на сервер." + e.Error.Message)
        End If
    End Sub


End Class
