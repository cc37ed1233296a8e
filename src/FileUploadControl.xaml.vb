' Keeps a list of up to ten files picked for a message, wall post, repost or wall comment, and
' uploads them one after another through a single WebClient. AddFiles queues the files and calls
' UploadImage, which fetches and caches an upload URL, starts the first file that is not done and
' then exits. The completed handler saves the uploaded file through the API, stores its attachment
' id on the file and calls UploadImage again, so the queue moves on by one file per completion.
' _currentFile is shared by these handlers as the file in flight. GetAttachmentString and
' GetFilesCount read the finished attachments back.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Windows
Imports System.Windows.Controls
Imports MicroVK.ApiTypes
Imports MicroVK.MicroVKTypes
Imports Newtonsoft.Json

Public NotInheritable Class FileUploadControl
    ''' <summary>
    ''' Type selects which photo upload server and save call are used, and whether the delay
    ''' checkbox is shown.
    ''' </summary>
    Public Type As SendControl.SendControlType
    ''' <summary>
    ''' The file whose upload is in flight; the progress and completion handlers write their results
    ''' to it, so it must be set before UploadFileAsync starts.
    ''' </summary>
    Private _currentFile As UploadFileInfo
    Private ReadOnly _files As New ObservableCollection(Of UploadFileInfo)()
    Public Property Attachments As New List(Of String)
    ''' <summary>
    ''' One client is created lazily and reused; its IsBusy flag is what keeps uploads to one at a
    ''' time.
    ''' </summary>
    Private _webClient1 As WebClient
    ''' <summary>
    ''' Upload URLs are fetched once per kind and reused for later files until Clear empties them.
    ''' </summary>
    Private _uploadPhotoUrl As String
    Private _uploadDocUrl As String

    Public Sub AddFiles(fileNames As String(), Optional isDoc As Boolean = False)
        For Each fileName As String In fileNames
            ' The limit counts files already in the list, so with 8 files and 4 new ones the last
            ' 2 are rejected, each with its own notification.
            If _files.Count < 10 Then
                _files.Add(New UploadFileInfo With {.Path = fileName, .IsDoc = isDoc})
            Else
                OtherApi.ShowMicroVkNot(My.Resources.AttachmentError1, My.Resources.AttachmentError2)
            End If
        Next

        FilesListBox.ItemsSource = _files
        UpdateVisibility()
        ' UploadImage returns at once if an upload is already running; the completion handler
        ' reaches the new files later.
        UploadImage()
    End Sub

    Public Sub UpdateVisibility()
        If _files.Count > 0 Then
            Visibility = Visibility.Visible
        Else
            Visibility = Visibility.Collapsed
            ' The client exists only once an upload has been started.
            _webClient1?.CancelAsync()
        End If

        delaySendingCheckBox1.Visibility = If(Type = SendControl.SendControlType.Message, Visibility.Visible, Visibility.Collapsed)
    End Sub

    Private Sub webClient1_UploadProgressChanged(sender As Object, e As UploadProgressChangedEventArgs)
        ' Example: 512 of 2048 bytes sent gives 25.
        Dim value As Integer = CInt(e.BytesSent / e.TotalBytesToSend * 100)

        ' Held at 99 so the bar does not look complete before the server response has been saved;
        ' completion is shown through IsDone instead.
        If value = 100 Then
            value = 99
        End If

        _currentFile.ProgressValue = value
    End Sub

    Public Function GetAttachmentString() As String
        ' IsChecked is nullable; an unset state counts as unchecked here.
        If delaySendingCheckBox1.IsChecked Then
            Return ""
        End If

        ' Entries are joined with commas, for example "photo5_7,doc5_8". Files that failed or are
        ' still loading have no attachment and are left out.
        Return String.Join(",", _files.Where(Function(info) Not info.Attachment.IsNullOrEmpty).Select(Function(info) info.Attachment))
    End Function

    Public Function GetFilesCount() As Integer
        If delaySendingCheckBox1.IsChecked Then
            Return 0
        End If

        ' IsDone is also set on a failed or cancelled file, so only files with an attachment count.
        Return _files.AsEnumerable().Count(Function(info) Not info.Attachment.IsNullOrEmpty)
    End Function

    Private Sub RemoveButton1_OnClick(sender As Object, e As RoutedEventArgs)
        Dim info = DirectCast(DirectCast(sender, Button).DataContext, UploadFileInfo)

        ' Cancelling raises the completed event with Cancelled set, which marks this file done and
        ' starts the next one.
        If info.Equals(_currentFile) Then
            _webClient1.CancelAsync()
        End If

        _files.Remove(info)
        UpdateVisibility()
    End Sub

    ''' <summary>
    ''' Emptying the cached URLs makes the next upload request fresh servers.
    ''' </summary>
    Friend Sub Clear()
        _uploadDocUrl = ""
        _uploadPhotoUrl = ""

        _files.Clear()
        Attachments.Clear()
        Visibility = Visibility.Collapsed
    End Sub

    Public Function IsLoadingAny() As Boolean
        Return _files.Any(Function(info) info.IsLoading)
    End Function

    ''' <summary>
    ''' As an Async Sub it cannot be awaited; it returns to the caller at its first Await, or after
    ''' starting one upload.
    ''' </summary>
    Public Async Sub UploadImage()
        If _webClient1 Is Nothing Then
            _webClient1 = New WebClient

            AddHandler _webClient1.UploadFileCompleted, AddressOf webClient1_UploadFileCompleted
            AddHandler _webClient1.UploadProgressChanged, AddressOf webClient1_UploadProgressChanged
        End If
        ' A second call while a file is uploading does nothing.
        If _webClient1.IsBusy Then Return


        If Attachments Is Nothing Then
            Attachments = New List(Of String)
        End If

        ' Walks the list in order and starts only the first file not yet done, so files upload in
        ' the order they were added.
        For Each fileInfo As UploadFileInfo In FilesListBox.Items
            If fileInfo.IsLoading AndAlso fileInfo.IsError Then
                Exit For
            End If

            If fileInfo.IsDone Then
                Continue For
            End If

            Dim uploadServer As UploadServer = Nothing

            ' Documents use the wall upload server whatever Type is.
            If fileInfo.IsDoc Then
                If _uploadDocUrl.IsNullOrEmpty() Then
                    uploadServer = Await Api.Docs.GetWallUploadServer()

                    If uploadServer IsNot Nothing Then
                        _uploadDocUrl = uploadServer.upload_url
                    Else
                        fileInfo.IsError = True
                    End If
                End If
            Else
                If _uploadPhotoUrl.IsNullOrEmpty() Then
                    ' For any Type other than these four, no server is requested and the file is
                    ' marked as failed.
                    If Type = SendControl.SendControlType.Message Then
                        uploadServer = Await Api.Photos.GetMessagesUploadServer()
                    ElseIf Type = SendControl.SendControlType.Wall OrElse
                       Type = SendControl.SendControlType.Repost OrElse
                       Type = SendControl.SendControlType.WallComment Then
                        uploadServer = Await Api.Photos.GetWallUploadServer()
                    End If

                    If uploadServer IsNot Nothing Then
                        _uploadPhotoUrl = uploadServer.upload_url
                    Else
                        fileInfo.IsError = True
                    End If
                End If
            End If

            If fileInfo.IsError Then
                ' A failed file stops this pass; files after it wait until UploadImage is called
                ' again.
                Exit For
            End If

            ' Another call may have started an upload while this one awaited the server above.
            If _webClient1.IsBusy Then Return

            Dim uploadUrl As String = If(fileInfo.IsDoc, _uploadDocUrl, _uploadPhotoUrl)

            _currentFile = fileInfo

            fileInfo.IsLoading = True
            ' The next file is started from webClient1_UploadFileCompleted.
            _webClient1.UploadFileAsync(New Uri(uploadUrl), fileInfo.Path)
            Exit For
        Next fileInfo
    End Sub

    Private Async Sub webClient1_UploadFileCompleted(sender As Object, e As UploadFileCompletedEventArgs)
        ' Every outcome, including cancel and error, marks the file done so later passes skip it.
        _currentFile.IsLoading = False
        _currentFile.IsDone = True

        If e.Cancelled Then
            UploadImage()

            Return
        ElseIf e.Error Is Nothing Then
            ' The upload server answers with JSON in the body; it is decoded as UTF-8 and passed
            ' on to the save call.
            Dim response As ResponseUploadServer = Await MyJsonConvert.DeserializeObjectAsync(Of ResponseUploadServer)(Encoding.UTF8.GetString(e.Result))

            If response IsNot Nothing Then
                If response.error?.Length > 0 Then
                    _currentFile.IsError = True
                    _currentFile.ErrorMessage = response.error

                    UploadImage()

                    Return
                Else
                    Dim attachString As String = ""

                    If _currentFile.IsDoc Then
                        Dim doc = (Await Api.Docs.Save(response.file, "", ""))?.FirstOrDefault()

                        If doc IsNot Nothing Then
                            ' Example: owner_id 5 and id 8 give "doc5_8".
                            attachString = "doc" & doc.owner_id & "_" & doc.id
                            _currentFile.Name = doc.title
                        End If
                    Else
                        Dim photo As photo = Nothing

                        If Type = SendControl.SendControlType.Message Then
                            photo = (Await Api.Photos.SaveMessagesPhoto(response))?.FirstOrDefault()
                        ElseIf Type = SendControl.SendControlType.Wall OrElse
                               Type = SendControl.SendControlType.Repost OrElse
                               Type = SendControl.SendControlType.WallComment Then
                            photo = (Await Api.Photos.SaveWallPhoto(response, ""))?.FirstOrDefault()
                        End If

                        If photo IsNot Nothing Then
                            attachString = "photo" & photo.owner_id & "_" & photo.id
                        End If
                    End If
                    ' If the save call returned nothing, the attachment stays empty and the file
                    ' is left out of the count and the string.
                    _currentFile.Attachment = attachString
                End If
            Else
                ' When the response cannot be read, the handler returns without starting the next
                ' file.
                Return
            End If
        ElseIf e.Error IsNot Nothing Then
            NetworkManager.AddError(e.Error)

            _currentFile.IsError = True
        End If

        ' Continues the queue with the next file that is not done.
        UploadImage()
    End Sub
End Class
