' Toggles the like on a news post and shows the new like count. The parameter is a list holding
' the post and the button that was clicked. The post's user_likes flag is flipped first, then
' Api.Likes.Add or Delete is called and the returned count is stored on the post. The button's
' third text Run is refreshed afterwards.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Documents
Imports System.Windows.Input

Namespace Command
    Class LikeCommand
        Implements ICommand

        Public Event CanExecuteChanged As EventHandler Implements ICommand.CanExecuteChanged

        Public Function CanExecute(ByVal parameter As Object) As Boolean Implements ICommand.CanExecute
            Return True
        End Function

        Public Async Sub Execute(ByVal o_parameter As Object) Implements ICommand.Execute
            Dim commandArgs As List(Of Object) = o_parameter
            Dim post As types.post_news = commandArgs(0), element As Button = commandArgs(1)
            ' Takes the third inline (index 2) of the button's TextBlock, which gives Nothing if
            ' the TextBlock has fewer than three inlines.
            Dim likesRun As Run = CType(element.Content, TextBlock).Inlines.ElementAtOrDefault(2)

            post.likes.user_likes = Not post.likes.user_likes
            ' Enum.Parse throws unless post.type matches a LikeTypes member name.
            Dim type As Api.Enums.LikeTypes = [Enum].Parse(GetType(Api.Enums.LikeTypes), post.type)

            If post.likes.user_likes Then
                Dim likes = post.likes
                likes.count = (Await Api.Likes.Add(type, post.source_id, post.post_id))?.likes
            Else
                Dim likes = post.likes
                likes.count = (Await Api.Likes.Delete(type, post.source_id, post.post_id))?.likes
            End If

            element.Visibility = Visibility.Collapsed
            element.Visibility = Visibility.Visible

            ' Reads the Run's bound text again from its source, so the count stored above is
            ' shown.
            likesRun.GetBindingExpression(Run.TextProperty).UpdateTarget()
        End Sub
    End Class
End Namespace
