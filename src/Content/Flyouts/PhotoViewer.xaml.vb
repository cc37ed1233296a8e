Imports MicroVK.Api.Enums

''' <summary>
''' Flyout page that shows Attachments from CurrentIndex, with previous and next. Both are set
''' before navigating here (ControlAttachments).
''' </summary>
Public Class PhotoViewer
    Public Shared Attachments As ObjectModel.ObservableCollection(Of Object)
    Public Shared CurrentIndex As Integer

    Private Sub PhotoViewer_OnLoaded(sender As Object, e As RoutedEventArgs)
        ShowCurrent()
    End Sub

    Private Sub ShowCurrent()
        If Attachments Is Nothing Then Return
        Dim attachment = TryCast(Attachments.ElementAtOrDefault(CurrentIndex), ApiTypes.attachment)
        PreviousButton.IsEnabled = CurrentIndex > 0
        NextButton.IsEnabled = CurrentIndex < Attachments.Count - 1
        OtherApi.MyWindow1.Flyout1.Header = $"{OtherApi.AttachmentToString(attachment)} ({CurrentIndex + 1}/{Attachments.Count})"

        If attachment?.type = AttachmentsTypes.doc AndAlso attachment.doc?.type = DocTypes.gif Then
            ' A new player for each GIF: the one it replaces cancels its download when unloaded.
            PhotoImage.Source = Nothing
            MediaContentControl.Content = New MediaViewerControl With {.DataContext = attachment}
        Else
            MediaContentControl.Content = Nothing
            ' The flyout is stretched over the window, so the photo size is picked for the window.
            Dim url = If(attachment?.photo IsNot Nothing,
                         attachment.photo.GetPhotoUrlForSize(New Size(OtherApi.MyWindow1.ActualWidth, OtherApi.MyWindow1.ActualHeight)),
                         attachment?.optimized_preview)
            PhotoImage.Source = If(url.IsNullOrEmpty, Nothing, New BitmapImage(New Uri(url)))
        End If
    End Sub

    Private Sub PreviousButton_OnClick(sender As Object, e As RoutedEventArgs)
        CurrentIndex -= 1
        ShowCurrent()
    End Sub

    Private Sub NextButton_OnClick(sender As Object, e As RoutedEventArgs)
        CurrentIndex += 1
        ShowCurrent()
    End Sub
End Class
