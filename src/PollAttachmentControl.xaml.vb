''' <summary>
''' Shows a poll attachment and lets the user vote, or take back a vote, by clicking an answer's
''' radio button. A DataContext change and a click both end in UpdateView, which marks as selected
''' the answer whose id equals the poll's answer_id; an answer_id of 0 means no vote.
''' </summary>
Public NotInheritable Class PollAttachmentControl

    Private _poll As ApiTypes.poll
    Private _attachment As ApiTypes.attachment

    Private Sub PollAttachmentControl_OnDataContextChanged(sender As Object, e As DependencyPropertyChangedEventArgs)
        _attachment = TryCast(DataContext, ApiTypes.attachment)
        _poll = _attachment?.poll
        UpdateView()
    End Sub

    Private Sub UpdateView()
        If _poll Is Nothing Then Return
        For Each answer As ApiTypes.answer In _poll.answers
            answer.IsSelected = (answer.id = _poll.answer_id)
            ' The poll's id names the radio group, so each poll has its own.
            answer.owner_id = _poll.id
        Next
    End Sub

    Private Async Sub ButtonBase_OnClick(sender As Object, e As RoutedEventArgs)
        Dim button = TryCast(sender, RadioButton)
        ' The button's Tag holds the answer id as text.
        Dim idAnswer As Integer = button.Tag.ToString().ToInt

        Dim isChanged = False

        ' With no vote yet, any answer adds one; clicking the voted answer removes it; clicking a
        ' different answer while voted does nothing.
        If _poll.answer_id = 0 Then
            Dim res = Await Api.Polls.AddVote(_poll.owner_id, _poll.id, idAnswer, False)
            ' answer_id changes only when the API returns a positive result, so a failed call
            ' leaves it as it was.
            If res > 0 Then
                _poll.answer_id = idAnswer
                isChanged = True
            End If
        ElseIf idAnswer = _poll.answer_id Then
            Dim res = Await Api.Polls.DeleteVote(_poll.owner_id, _poll.id, idAnswer, False)
            If res > 0 Then
                _poll.answer_id = 0
                isChanged = True
            End If
        End If

        If isChanged Then
            AnswersItemsControl.Items.Refresh()
        End If

        UpdateView()

    End Sub

End Class
