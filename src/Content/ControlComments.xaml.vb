' Shows the comments of a wall post or photo, fetching them in pages and appending each page to
' one observable collection that the list box is bound to. The navigation fragment supplies the
' content type, owner id and post id, and also starts the first load. Later loads come from
' scrolling to the bottom, the button, or sending a comment. The isLoading flag keeps a new
' request from starting while another is still running.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports Microsoft.Threading.Tasks
Imports MicroVK.Api
Imports MicroVK.Api.Enums

Partial Public Class ControlComments
    Implements FirstFloor.ModernUI.Windows.IContent

    ''' <summary>
    ''' Created on the first page that returns data and bound to the list box once, so later
    ''' additions show without resetting ItemsSource.
    ''' </summary>
    Dim _commentsCollection As ObjectModel.ObservableCollection(Of ApiTypes.comment)
    Dim isLoading As Boolean

    Dim type As NewsTypes
    Dim owner_id As String
    Dim post_id As String


    Public Sub OnFragmentNavigation(ByVal e As FirstFloor.ModernUI.Windows.Navigation.FragmentNavigationEventArgs) Implements FirstFloor.ModernUI.Windows.IContent.OnFragmentNavigation
        ' Once owner_id holds a value, later fragment navigations leave the page unchanged.
        If owner_id.IsNullOrEmpty() = False Then Exit Sub
        ' The TryParse result is ignored; if parsing fails, type receives the enum's zero value.
        [Enum].TryParse(e.Fragment.GetParametr("type"), type)
        owner_id = e.Fragment.GetParametr("owner_id")
        post_id = e.Fragment.GetParametr("post_id")

        CommentSendControl.Type = SendControl.SendControlType.WallComment
        CommentSendControl.CommentSettings1 = New SendControl.CommentSettings
        CommentSendControl.CommentSettings1.OwnerId = owner_id.ToInt
        CommentSendControl.CommentSettings1.PostId = post_id.ToInt


        ' Removing the handler before adding it keeps a single subscription.
        RemoveHandler CommentSendControl.OnSend, AddressOf CommentSendControl_OnSend
        AddHandler CommentSendControl.OnSend, AddressOf CommentSendControl_OnSend


        ' Earlier comments are dropped and the flag is reset so the first page is requested
        ' straight away.
        Me._commentsCollection?.Clear()
        isLoading = False
        LoadMore()

    End Sub
   
    ''' <summary>
    ''' Requests the page after the last loaded comment, which can include the comment just sent.
    ''' </summary>
    Private Sub CommentSendControl_OnSend()
        isLoading = False
        LoadMore()
    End Sub

    Public Sub OnNavigatedFrom(ByVal e As FirstFloor.ModernUI.Windows.Navigation.NavigationEventArgs) Implements FirstFloor.ModernUI.Windows.IContent.OnNavigatedFrom

    End Sub

    Public Sub OnNavigatedTo(ByVal e As FirstFloor.ModernUI.Windows.Navigation.NavigationEventArgs) Implements FirstFloor.ModernUI.Windows.IContent.OnNavigatedTo

    End Sub

    Public Sub OnNavigatingFrom(ByVal e As FirstFloor.ModernUI.Windows.Navigation.NavigatingCancelEventArgs) Implements FirstFloor.ModernUI.Windows.IContent.OnNavigatingFrom

    End Sub
    ''' <summary>
    ''' Loads more only when the vertical scrollbar sits at its maximum after a downward scroll. The
    ''' item count check keeps an empty list from triggering a load.
    ''' </summary>
    Private Sub CommentsListBox1_OnScrollChanged(ByVal sender As Object, ByVal e As ScrollChangedEventArgs)
        Dim ScrollViewer As ScrollViewer = e.OriginalSource
        ScrollViewer.ApplyTemplate()
        ' The scrollbar comes from the ScrollViewer template part, which ApplyTemplate makes sure
        ' exists.
        Dim ScrollBarElement As ScrollBar = ScrollViewer.Template.FindName("PART_VerticalScrollBar", ScrollViewer)
        If (ScrollBarElement.Maximum = ScrollBarElement.Value) AndAlso (e.VerticalChange > 0) Then
            If Me.CommentsListBox1.Items.Count > 0 Then LoadMore()
        End If
    End Sub

    Private Sub ButtonBase_OnClick(sender As Object, e As RoutedEventArgs)
        LoadMore()
    End Sub

    Private Sub CommentsListBox1_OnInitialized(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Fetches one page for the current type and appends it in order, with the progress bar shown
    ''' while the await is pending.
    ''' </summary>
    Private Async Sub LoadMore()

        If Me.isLoading Then Exit Sub

        Me.isLoading = True
        Me.LoadingProgressBar.IsIndeterminate = True
        Dim commentBuffer As ObjectModel.ObservableCollection(Of ApiTypes.comment) = Nothing
        Dim startCommentId As Integer = 0
        Dim offset As Integer = 0

        Select Case Me.type
            Case NewsTypes.post
                ' With no comments yet, startCommentId and offset stay 0; afterwards the last loaded
                ' id is passed as startCommentId with offset 1.
                Dim lastid = Me._commentsCollection?.LastOrDefault?.id
                If lastid.HasValue Then
                    startCommentId = lastid.Value
                    offset = 1
                End If
                Dim comments = Await Wall.GetComments(owner_id, post_id, offset, startCommentId, 50)
                commentBuffer = comments.ToObservableCollection
            Case NewsTypes.photo
                ' The next page starts after the comments already shown.
                Dim comments = Await Api.Photos.GetComments(owner_id, post_id, If(Me._commentsCollection?.Count, 0))
                commentBuffer = comments.ToObservableCollection
        End Select

        ' If type matches neither case, the buffer stays Nothing and nothing is added, but the
        ' progress bar and flag are still reset below.
        If commentBuffer IsNot Nothing Then

            If Me._commentsCollection Is Nothing Then Me._commentsCollection = New ObjectModel.ObservableCollection(Of ApiTypes.comment)

            For Each comment In commentBuffer
                Me._commentsCollection.Add(comment)
            Next
        End If

        ' Set only on the first successful load, since later pages reuse the same collection
        ' instance.
        If CommentsListBox1.ItemsSource Is Nothing Then Me.CommentsListBox1.ItemsSource = _commentsCollection
        Me.LoadingProgressBar.IsIndeterminate = False
        Me.isLoading = False
    End Sub

End Class
