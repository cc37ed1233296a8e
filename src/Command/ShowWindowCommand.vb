Namespace Command
    ''' <summary>
    ''' Brings the main window up: shown, restored from minimized and activated.
    ''' </summary>
    Class ShowWindowCommand
        Implements ICommand

        Public Event CanExecuteChanged As EventHandler Implements ICommand.CanExecuteChanged

        Public Function CanExecute(ByVal parameter As Object) As Boolean Implements ICommand.CanExecute
            ' Always True, so a bound control is never disabled and CanExecuteChanged is never
            ' raised.
            Return True
        End Function

        Public Sub Execute(ByVal parameter As Object) Implements ICommand.Execute
            Dim window = OtherApi.MyWindow1
            ' OtherApi.MyWindow1 must already be set, or this line throws; a minimized window is
            ' restored before Activate.
            window.Show()
            If window.WindowState = WindowState.Minimized Then window.WindowState = WindowState.Normal
            window.Activate()
        End Sub
    End Class
End Namespace
