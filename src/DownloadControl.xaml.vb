Imports System.ComponentModel
Imports System.IO
Imports System.Net

''' <summary>
''' Downloads Url to a file the user picks, with progress. Closing the window cancels the download;
''' a cancelled or failed download leaves no partial file.
''' </summary>
Public Class DownloadControl
    Public Property Url As String

    Private _webClient As WebClient
    Private _fileName As String

    Private Sub DownloadControl_OnLoaded(sender As Object, e As RoutedEventArgs)
        ' The suggested name is the last segment of the URL path, without its query; Url must be
        ' an absolute URI or the Uri constructor throws.
        Dim dialog As New Microsoft.Win32.SaveFileDialog With {.FileName = Path.GetFileName(New Uri(Url).LocalPath)}
        ' Cancelling the dialog closes the window before any WebClient exists, so the closing
        ' handler then finds nothing to cancel.
        If dialog.ShowDialog(Me) <> True Then
            Close()
            Return
        End If
        _fileName = dialog.FileName
        FileNameTextBlock.Text = Path.GetFileName(_fileName)

        ' WebClient raises its progress and completion events on the thread that started the
        ' download, here the UI thread, which lets the handlers set controls directly.
        _webClient = New WebClient()
        AddHandler _webClient.DownloadProgressChanged, AddressOf WebClient_DownloadProgressChanged
        AddHandler _webClient.DownloadFileCompleted, AddressOf WebClient_DownloadFileCompleted
        _webClient.DownloadFileAsync(New Uri(Url), _fileName)
    End Sub

    Private Sub WebClient_DownloadProgressChanged(sender As Object, e As DownloadProgressChangedEventArgs)
        DownloadProgressBar.Value = e.ProgressPercentage
        StatusTextBlock.Text = String.Format("{0}/{1}({2}%)", e.BytesReceived.SizeSuffix(1), e.TotalBytesToReceive.SizeSuffix(1), e.ProgressPercentage)
    End Sub

    Private Sub WebClient_DownloadFileCompleted(sender As Object, e As AsyncCompletedEventArgs)
        If e.Error IsNot Nothing OrElse e.Cancelled Then
            ' A CancelAsync from the closing handler also ends here with Cancelled set;
            ' File.Delete does nothing if no file was created.
            File.Delete(_fileName)
            StatusTextBlock.Text = If(e.Error?.Message, "Загрузка отменена")
        Else
            DownloadProgressBar.Value = 100
            StatusTextBlock.Text = "Загрузка завершена"
        End If
    End Sub

    Private Sub DownloadControl_OnClosing(sender As Object, e As CancelEventArgs)
        If _webClient IsNot Nothing AndAlso _webClient.IsBusy Then _webClient.CancelAsync()
    End Sub
End Class
