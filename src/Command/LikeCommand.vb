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
            ' The parameter must be a list holding the post at index 0 and the button at index 1.
            ' Any other shape fails at run time.
            Dim generic_list As List(Of Object) = o_parameter
            Dim parameter As types.post_news = generic_list(0), element As Button = generic_list(1)
            Dim _likes As Run = CType(element.Content, TextBlock).Inlines.ElementAtOrDefault(2)

            ' The flag is flipped before the request, so its new value picks Add or Delete.
            parameter.likes.user_likes = Not parameter.likes.user_likes
            Dim type As Api.Enums.LikeTypes = [Enum].Parse(GetType(Api.Enums.LikeTypes), parameter.type)

            If parameter.likes.user_likes Then
                Dim likes = parameter.likes
                ' The count shown is the one the service returns, not a local increment.
                likes.count = (Await Api.Likes.Add(type, parameter.source_id, parameter.post_id))?.likes
            Else
                Dim likes = parameter.likes
                likes.count = (Await Api.Likes.Delete(type, parameter.source_id, parameter.post_id))?.likes
            End If

            element.Visibility = Visibility.Collapsed
            element.Visibility = Visibility.Visible

            ' Refreshes the Run's text from the updated count.
            _likes.GetBindingExpression(Run.TextProperty).UpdateTarget()
        End Sub
    End Class
End Namespace
