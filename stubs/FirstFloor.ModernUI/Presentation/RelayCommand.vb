' Stand-in for FirstFloor.ModernUI (not served by NuGet here): only the members MicroVK uses.
Namespace FirstFloor.ModernUI.Presentation
    ''' <summary>A command that runs the given delegate; CanExecute asks the optional predicate.</summary>
    Public Class RelayCommand
        Implements ICommand

        Private ReadOnly executeAction As Action(Of Object)
        Private ReadOnly canExecuteFunc As Func(Of Object, Boolean)

        Public Sub New(execute As Action(Of Object), Optional canExecute As Func(Of Object, Boolean) = Nothing)
            If execute Is Nothing Then Throw New ArgumentNullException(NameOf(execute))
            executeAction = execute
            canExecuteFunc = canExecute
        End Sub

        ''' <summary>WPF asks CanExecute again whenever CommandManager suggests it.</summary>
        Public Custom Event CanExecuteChanged As EventHandler Implements ICommand.CanExecuteChanged
            AddHandler(value As EventHandler)
                AddHandler CommandManager.RequerySuggested, value
            End AddHandler
            RemoveHandler(value As EventHandler)
                RemoveHandler CommandManager.RequerySuggested, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                CommandManager.InvalidateRequerySuggested()
            End RaiseEvent
        End Event

        Public Function CanExecute(parameter As Object) As Boolean Implements ICommand.CanExecute
            Return canExecuteFunc Is Nothing OrElse canExecuteFunc(parameter)
        End Function

        Public Sub Execute(parameter As Object) Implements ICommand.Execute
            executeAction(parameter)
        End Sub
    End Class
End Namespace
