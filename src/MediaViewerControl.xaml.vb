' Downloads and plays the attachment given as DataContext, looping it. Loading, or a DataContext
' change, picks a temp file name and a URL: the preview video's source saved as ".mp4", or else
' the document URL. A cached file plays at once. Otherwise the download goes to a ".tmp" name with
' progress text, and completion renames it and plays it. The handlers share _attacment, _webClient
' and _fileName. Reload deletes the cached file and loads again, and unloading cancels any running
' download.
Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Windows.Controls

Partial Public NotInheritable Class MediaViewerControl
    ''' <summary>
    ''' Last attachment loaded, compared against DataContext to skip repeat loads; reload clears it
    ''' to force one.
    ''' </summary>
    Private _attacment As ApiTypes.attachment

    Private _webClient As WebClient
    Private _fileName As String

    Private Sub MediaViewerControl_OnLoaded(sender As Object, e As RoutedEventArgs)

        ' Loaded and DataContextChanged both call this, so the same attachment arriving twice
        ' returns here instead of restarting its download.
        If TryCast(Me.DataContext, ApiTypes.attachment) IsNot Nothing AndAlso _
            TryCast(Me.DataContext, ApiTypes.attachment).Equals(_attacment) Then
            Return

        End If

        StatusTextBlock.Visibility = Visibility.Visible
        PreviewImage.Visibility = Visibility.Visible
        _attacment = TryCast(Me.DataContext, ApiTypes.attachment)

        ' A cancelled client stays busy until its completion has run, so the new download takes a
        ' new client.
        If _webClient IsNot Nothing AndAlso _webClient.IsBusy Then
            _webClient.CancelAsync()
            _webClient = Nothing
        End If
        If _webClient Is Nothing Then
            _webClient = New WebClient()
            AddHandler _webClient.DownloadProgressChanged, AddressOf _webClient_DownloadProgressChanged
            AddHandler _webClient.DownloadFileCompleted, AddressOf _webClient_DownloadFileCompleted
        End If

        ' With no attachment, the client is ready but nothing is fetched, and the status text and
        ' preview stay visible.
        If _attacment Is Nothing Then Return

        Dim Url = ""

        If _attacment.doc.preview.video Is Nothing Then
            _fileName = Path.Combine(Path.GetTempPath(), MyExtension.CleanFileName(_attacment.doc.title))
            url = _attacment.doc.url
        Else
            ' Drops the last four characters of the cleaned title, such as ".gif", and appends
            ' ".mp4". ClampMin guards titles shorter than four characters.
            Dim cleanTitle = MyExtension.CleanFileName(_attacment.doc.title)
            _fileName = Path.Combine(Path.GetTempPath(), cleanTitle.Substring(0, (cleanTitle.Length - 4).ClampMin(0)) & ".mp4")
            url = _attacment.doc.preview.video.src
        End If

        ' Only completed downloads are renamed to this name, so an existing file is played without
        ' touching the network.
        If File.Exists(_fileName) Then
            UpdateMediaElement()
            Return
        End If

        ' The ".tmp" suffix keeps an unfinished download from counting as cached.
        _webClient.DownloadFileAsync(New Uri(url), _fileName & ".tmp")
        PreviewImage.Visibility = Visibility.Visible

    End Sub

    ''' <summary>
    ''' This runs on success, error and cancel alike; only a finished download becomes the cached
    ''' file, so a partial one is never played and the next load downloads again.
    ''' </summary>
    Private Sub _webClient_DownloadFileCompleted(sender As Object, e As AsyncCompletedEventArgs)
        ' A replaced client's cancelled download no longer belongs to _fileName.
        If sender IsNot _webClient Then Return

        If e.Error Is Nothing AndAlso Not e.Cancelled AndAlso File.Exists(_fileName & ".tmp") Then
            File.Delete(_fileName)
            File.Move(_fileName & ".tmp", _fileName)
        Else
            File.Delete(_fileName & ".tmp")
        End If

        If e.Error IsNot Nothing Then
            NetworkManager.AddError(e.Error)
        End If
        
        ' Runs after errors and cancels too, pointing the player at whatever is at _fileName.
        UpdateMediaElement()

    End Sub

    Private Sub UpdateMediaElement()
        ErrorGrid.Visibility = Visibility.Collapsed
        StatusTextBlock.Visibility = Visibility.Collapsed
        PreviewImage.Visibility = Visibility.Collapsed

        ' _fileName is an absolute temp path, so this Uri is a file URI.
        MediaElement1.Source = New Uri(_fileName)
        MediaElement1.Play()
    End Sub
    
    Private Sub _webClient_DownloadProgressChanged(sender As Object, e As DownloadProgressChangedEventArgs)
        StatusTextBlock.Visibility = Visibility.Visible
        ' Shows received size, total size and percent, each size passed through SizeSuffix with
        ' argument 1.
        StatusTextBlock.Text = String.Format("{0}/{1}({2}%)", e.BytesReceived.SizeSuffix(1), e.TotalBytesToReceive.SizeSuffix(1), e.ProgressPercentage)
    End Sub

    Private Sub MediaViewerControl_OnUnloaded(sender As Object, e As RoutedEventArgs)
        ' The client is kept; the next load finds it busy and replaces it.
        If _webClient IsNot Nothing AndAlso _webClient.IsBusy Then _webClient.CancelAsync()
    End Sub

    Private Sub MediaElement1_OnMediaEnded(sender As Object, e As RoutedEventArgs)
        ' Rewinding and playing again makes the media loop.
        MediaElement1.Position = TimeSpan.Zero
        MediaElement1.Play()
    End Sub

    Private Sub MediaViewerControl_OnDataContextChanged(sender As Object, e As DependencyPropertyChangedEventArgs)
        ' Passing Nothing is harmless because OnLoaded never reads its arguments.
        MediaViewerControl_OnLoaded(Nothing, Nothing)
    End Sub

    Private Sub MediaElement1_OnMediaFailed(sender As Object, e As System.Windows.ExceptionRoutedEventArgs)
        ErrorGrid.Visibility = Visibility.Visible
        ErrorText.Text = e.ErrorException.Message
    End Sub

    Private Sub ReloadButton_OnClick(sender As Object, e As RoutedEventArgs)
        ' Deleting the file and clearing _attacment defeats both the equality check and the cache
        ' check, so the load below downloads afresh.
        File.Delete(_fileName)
        _attacment = Nothing
        MediaElement1.Source = nothing
        ErrorGrid.Visibility = Visibility.Collapsed
        MediaViewerControl_OnLoaded(Nothing, Nothing)
    End Sub
End Class
