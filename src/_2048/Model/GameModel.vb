Namespace _2048.Model

    ''' <summary>
    ''' The 2048 board (Game2048): 4 x 4 cells, 0 for an empty one. A move slides every tile toward
    ''' the side its MoveDirection names; two equal tiles that meet merge once per move, and the new
    ''' tile's value is added to Score.
    ''' </summary>
    Public Class GameModel
        Public Const BoardSize As Integer = 4

        Public ReadOnly Property Cells As Integer(,) = New Integer(BoardSize - 1, BoardSize - 1) {}
        Public Property Score As Integer

        Private ReadOnly _random As New Random

        ''' <summary>
        ''' Empties the board and puts two tiles on it.
        ''' </summary>
        Public Sub NewGame()
            Array.Clear(Cells, 0, Cells.Length)
            Score = 0
            AddTile()
            AddTile()
        End Sub

        ''' <summary>
        ''' Moves and merges the tiles. When anything moved, a new tile (2, one time in ten 4) comes
        ''' on an empty cell. Returns whether anything moved.
        ''' </summary>
        Public Function Move(direction As MoveDirection) As Boolean
            Dim moved = False
            For lineIndex = 0 To BoardSize - 1
                ' The cells of one row or column, from the side the tiles move toward.
                Dim line = lineIndex
                Dim positions = Enumerable.Range(0, BoardSize).Select(Function(i) CellAt(direction, line, i)).ToArray()
                Dim values = positions.Select(Function(p) Cells(p.Item1, p.Item2)).Where(Function(v) v <> 0).ToList()
                Dim merged As New List(Of Integer)
                Dim k = 0
                While k < values.Count
                    If k + 1 < values.Count AndAlso values(k) = values(k + 1) Then
                        merged.Add(values(k) * 2)
                        Score += values(k) * 2
                        k += 2
                    Else
                        merged.Add(values(k))
                        k += 1
                    End If
                End While
                For i = 0 To BoardSize - 1
                    Dim v = If(i < merged.Count, merged(i), 0)
                    If Cells(positions(i).Item1, positions(i).Item2) <> v Then moved = True
                    Cells(positions(i).Item1, positions(i).Item2) = v
                Next
            Next
            If moved Then AddTile()
            Return moved
        End Function

        ''' <summary>
        ''' True when no cell is empty and no two neighbours are equal.
        ''' </summary>
        Public ReadOnly Property IsGameOver As Boolean
            Get
                For r = 0 To BoardSize - 1
                    For c = 0 To BoardSize - 1
                        If Cells(r, c) = 0 Then Return False
                        If c + 1 < BoardSize AndAlso Cells(r, c) = Cells(r, c + 1) Then Return False
                        If r + 1 < BoardSize AndAlso Cells(r, c) = Cells(r + 1, c) Then Return False
                    Next
                Next
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Row and column of the index-th cell of a line, counted from the side the tiles move toward.
        ''' </summary>
        Private Shared Function CellAt(direction As MoveDirection, line As Integer, index As Integer) As Tuple(Of Integer, Integer)
            Select Case direction
                Case MoveDirection.Up : Return Tuple.Create(index, line)
                Case MoveDirection.Down : Return Tuple.Create(BoardSize - 1 - index, line)
                Case MoveDirection.Left : Return Tuple.Create(line, index)
                Case Else : Return Tuple.Create(line, BoardSize - 1 - index)
            End Select
        End Function

        Private Sub AddTile()
            Dim empty = (From r In Enumerable.Range(0, BoardSize) From c In Enumerable.Range(0, BoardSize)
                         Where Cells(r, c) = 0 Select Tuple.Create(r, c)).ToList()
            If empty.Count = 0 Then Return
            Dim cell = empty(_random.Next(empty.Count))
            Cells(cell.Item1, cell.Item2) = If(_random.Next(10) = 0, 4, 2)
        End Sub
    End Class

End Namespace
