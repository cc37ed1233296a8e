Imports MicroVK._2048.Model

Namespace _2048

    ''' <summary>
    ''' The 2048 game that ProtocolHandler opens in the flyout: the arrow keys move the tiles of a
    ''' GameModel.
    ''' </summary>
    Public Class Game2048
        ''' <summary>
        ''' One model lives as long as the control, so loading it again keeps the game in progress.
        ''' </summary>
        Private ReadOnly _game As New GameModel

        Private Sub Game2048_OnLoaded(sender As Object, e As RoutedEventArgs)
            ' An all-zero board means no game has started yet; a board already in play is left as
            ' it is.
            If _game.Cells.Cast(Of Integer).All(Function(v) v = 0) Then _game.NewGame()
            ShowBoard()
            ' Focus is taken here so the arrow keys reach this control.
            Focus()
        End Sub

        Private Sub Game2048_OnMouseDown(sender As Object, e As MouseButtonEventArgs)
            ' A click brings keyboard focus back after another element has taken it.
            Focus()
        End Sub

        Private Sub NewGameButton_OnClick(sender As Object, e As RoutedEventArgs)
            _game.NewGame()
            ShowBoard()
            Focus()
        End Sub

        Private Sub Game2048_OnPreviewKeyDown(sender As Object, e As KeyEventArgs)
            Dim direction As MoveDirection
            Select Case e.Key
                Case Key.Up : direction = MoveDirection.Up
                Case Key.Down : direction = MoveDirection.Down
                Case Key.Left : direction = MoveDirection.Left
                Case Key.Right : direction = MoveDirection.Right
                Case Else : Return
            End Select
            ' Only arrow keys are marked handled; every other key passes on.
            e.Handled = True
            ' The result of Move is ignored, so the board is redrawn even when nothing moved.
            _game.Move(direction)
            ShowBoard()
        End Sub

        Private Sub ShowBoard()
            ' Cells enumerates row by row, so the control gets 16 strings from row 0 to row 3,
            ' with empty cells as "".
            BoardItemsControl.ItemsSource = _game.Cells.Cast(Of Integer).Select(Function(v) If(v = 0, "", v.ToString)).ToList()
            ScoreTextBlock.Text = "Счёт: " & _game.Score & If(_game.IsGameOver, " — игра окончена", "")
        End Sub
    End Class

End Namespace
