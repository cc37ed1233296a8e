' Shows a link with its file name, an upper-case extension badge and an optional size, plus
' buttons to open, copy or download it. Each of the four dependency properties has a static change
' callback that writes the new value into a named child element. The CLR properties only wrap
' GetValue and SetValue, so bindings and code both end up in those callbacks. Callbacks run only
' when a value actually changes. Setting ShowSize to False or Size to 0 while they still hold
' their defaults leaves the XAML-set visibility and size text as they were.
Imports System.Windows
Imports System.Windows.Controls

Public NotInheritable Class CopyAndSaveLinkControl
    Public Shared ReadOnly UrlProperty As DependencyProperty = DependencyProperty.Register("Url", GetType(String),
    GetType(CopyAndSaveLinkControl), New PropertyMetadata(AddressOf OnUrlChanged))

    Public Shared ReadOnly ShowSizeProperty As DependencyProperty = DependencyProperty.Register("ShowSize", GetType(Boolean),
    GetType(CopyAndSaveLinkControl), New PropertyMetadata(AddressOf OnShowSizeChanged))

    Public Shared ReadOnly FileNameProperty As DependencyProperty = DependencyProperty.Register("FileName", GetType(Object),
    GetType(CopyAndSaveLinkControl), New PropertyMetadata(AddressOf OnFileNameChanged))

    Public Shared ReadOnly SizeProperty As DependencyProperty = DependencyProperty.Register("Size", GetType(Long),
    GetType(CopyAndSaveLinkControl), New PropertyMetadata(AddressOf OnSizeChanged))

    Private Shared Sub OnSizeChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        ' The Long value is written as text through the SizeSuffix extension, called with argument
        ' 1.
        TryCast(d, CopyAndSaveLinkControl).SizeTextBlock.Text = CLng(e.NewValue).SizeSuffix(1)
    End Sub

    Private Shared Sub OnFileNameChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        ' FileName is registered as Object, so a non-string value becomes Nothing here and nothing
        ' on screen changes.
        Dim filename As String = TryCast(e.NewValue, String)
        If Not filename.IsNullOrEmpty Then
            ' Only the part after the last slash is kept, so "files/docs/report.pdf" becomes
            ' "report.pdf".
            If filename.IndexOf("/", StringComparison.Ordinal) >= 0 Then filename = filename.Split("/"c).LastOrDefault
            ' A name without a dot clears the extension badge but leaves FileNameBlock showing its
            ' previous text.
            If filename.IndexOf(".", StringComparison.Ordinal) >= 0 Then

                TryCast(d, CopyAndSaveLinkControl).FileNameBlock.Text = filename
                Dim ext = (filename)?.Split("."c).LastOrDefault
                ' A name ending in a dot, such as "archive.", yields an empty extension and keeps
                ' the old badge text.
                If Not ext.IsNullOrEmpty Then
                    TryCast(d, CopyAndSaveLinkControl).ExtTextBlock.Text = ext.ToUpper
                End If
            Else
                TryCast(d, CopyAndSaveLinkControl).ExtTextBlock.Text = ""
            End If

        End If
    End Sub

    Private Shared Sub OnShowSizeChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        If CBool(e.NewValue) Then
            TryCast(d, CopyAndSaveLinkControl).SizeGrid.Visibility = Visibility.Visible
        Else
            TryCast(d, CopyAndSaveLinkControl).SizeGrid.Visibility = Visibility.Collapsed
        End If
    End Sub

    Private Shared Sub OnUrlChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        ' A Nothing or non-string Url gives Nothing here, which empties the text box.
        TryCast(d, CopyAndSaveLinkControl).TextBox1.Text = TryCast(e.NewValue, String)
    End Sub


    Public Property Url As String
        Get
            Return DirectCast(GetValue(UrlProperty), String)
        End Get
        Set(value As String)
            SetValue(UrlProperty, value)
        End Set
    End Property
    Public Property ShowSize As Boolean
        Get
            Return DirectCast(GetValue(ShowSizeProperty), Boolean)
        End Get
        Set(value As Boolean)
            SetValue(ShowSizeProperty, value)
        End Set
    End Property

    Public Property FileName As String
        Get
            Return DirectCast(GetValue(FileNameProperty), String)
        End Get
        Set(value As String)
            SetValue(FileNameProperty, value)
        End Set
    End Property

    Public Property Size As Long
        Get
            Return DirectCast(GetValue(SizeProperty), Long)
        End Get
        Set(value As Long)
            SetValue(SizeProperty, value)
        End Set
    End Property

    Private Sub OpenInBrowserButton_OnClick(sender As Object, e As RoutedEventArgs)
        Dim target As Uri = Nothing
        ' Only absolute http or https addresses are launched. Relative, empty and other-scheme
        ' values make the button do nothing.
        If Uri.TryCreate(Url, UriKind.Absolute, target) AndAlso
           (target.Scheme = Uri.UriSchemeHttp OrElse target.Scheme = Uri.UriSchemeHttps) Then
            ' Passing the URL string to Process.Start lets the shell open it with the default
            ' browser.
            Process.Start(target.AbsoluteUri)
        End If
    End Sub

    Private Sub CopyButton_OnClick(sender As Object, e As RoutedEventArgs)
        ' The clipboard is cleared first, so only the Url text remains on it.
        Clipboard.Clear()
        Clipboard.SetDataObject(Url)
    End Sub

    Private Sub SaveButton_OnClick(sender As Object, e As RoutedEventArgs)
        ' Each click creates a separate non-modal DownloadControl for the current Url.
        Dim downloadControl As New DownloadControl With {.Url = Url}
        downloadControl.Show()
    End Sub
End Class
