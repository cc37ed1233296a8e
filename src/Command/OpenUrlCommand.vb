' Command that can always run and opens its parameter's string form as a link through
' OtherApi.OpenLink, without waiting for the link to open.
Imports System.Windows.Input

Namespace Command
    Class OpenUrlCommand
        Implements ICommand

        Public Event CanExecuteChanged As EventHandler Implements ICommand.CanExecuteChanged

        Public Function CanExecute(ByVal parameter As Object) As Boolean Implements ICommand.CanExecute
            Return True
        End Function

        Public Async Sub Execute(ByVal parameter As Object) Implements ICommand.Execute
            Await OtherApi.OpenLink(parameter.ToString)
        End Sub
    End Class
End Namespace
