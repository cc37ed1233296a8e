Imports System.IO
Imports MicroVK
Imports MicroVK._2048.Model

''' <summary>
''' Checks MicroVKSetting saving and loading JSON files, FileUtils.ReadJsonAsync on a file with a
''' byte order mark, and moves of the 2048 GameModel.
''' </summary>
Public Class SettingsTests
    ''' <summary>
    ''' Saved with the last argument True, a setting named n is the file n.config.json in this
    ''' folder.
    ''' </summary>
    Private Shared ReadOnly SettingsDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "MicroVK", "Settings")

    <Fact>
    Public Async Function SaveSettingsWritesAJsonFileThatLoadSettingsReads() As Task
        ' A fresh GUID name means no earlier file can exist under it.
        Dim name = "tests_" & Guid.NewGuid.ToString("N")
        Await MicroVKSetting.SaveSettings(name, New Dictionary(Of String, String) From {{"theme", "dark"}}, True)
        ' A save has closed the file when its task ends, so a second save and a read right after it
        ' see the latest value.
        Await MicroVKSetting.SaveSettings(name, New Dictionary(Of String, String) From {{"theme", "light"}}, True)
        Assert.Equal("light", (Await MicroVKSetting.LoadSettingsAsync(Of Dictionary(Of String, String))(name, True))("theme"))
        Assert.True(File.Exists(Path.Combine(SettingsDir, name & ".config.json")))
        Assert.Equal("light", MicroVKSetting.LoadSettings(Of Dictionary(Of String, String))(name, True)("theme"))
        File.Delete(Path.Combine(SettingsDir, name & ".config.json"))
    End Function

    <Fact>
    Public Async Function LoadSettingsGivesANewObjectForAMissingFileAndReadsAFileWithBom() As Task
        Dim name = "tests_" & Guid.NewGuid.ToString("N")
        ' A missing file gives an empty new dictionary from both the synchronous and the
        ' asynchronous load.
        Assert.Empty(MicroVKSetting.LoadSettings(Of Dictionary(Of String, String))(name, False))
        Assert.Empty(Await MicroVKSetting.LoadSettingsAsync(Of Dictionary(Of String, String))(name, False))

        Dim file = Path.Combine(SettingsDir, name & ".json")
        ' UTF8Encoding(True) writes a byte order mark before the JSON, which ReadJsonAsync has to
        ' read past.
        IO.File.WriteAllText(file, "{""a"":""1""}", New Text.UTF8Encoding(True))
        Assert.Equal("1", (Await FileUtils.ReadJsonAsync(Of Dictionary(Of String, String))(file))("a"))
        IO.File.Delete(file)
    End Function

    ''' <summary>
    ''' Rows are given top to bottom, four cells each from left to right, and copied into Cells(row,
    ''' column), so exactly four rows of four are expected.
    ''' </summary>
    Private Shared Function Board(ParamArray rows As Integer()()) As GameModel
        Dim game As New GameModel
        For r = 0 To 3
            For c = 0 To 3
                game.Cells(r, c) = rows(r)(c)
            Next
        Next
        Return game
    End Function

    <Fact>
    Public Sub MoveSlidesTilesAndMergesEachPairOnce()
        ' Row 0 gives 4,4 rather than 8, since each pair merges once. In row 1 the merged 4 does
        ' not merge again with the 4 beside it. The score adds each merged tile: 4+4+4 = 12.
        Dim game = Board({2, 2, 2, 2}, {0, 2, 2, 4}, {0, 0, 0, 0}, {0, 0, 0, 0})
        Assert.True(game.Move(MoveDirection.Left))
        Assert.Equal(4, game.Cells(0, 0))
        Assert.Equal(4, game.Cells(0, 1))
        Assert.Equal(4, game.Cells(1, 0))
        Assert.Equal(4, game.Cells(1, 1))
        Assert.Equal(12, game.Score)
        ' One new tile comes on an empty cell after a move.
        Assert.Equal(5, game.Cells.Cast(Of Integer).Count(Function(v) v <> 0))

        game = Board({2, 0, 0, 0}, {2, 0, 0, 0}, {4, 0, 0, 0}, {0, 0, 0, 0})
        ' Column 0 holds 2,2,4 from top to bottom. Moving down, the bottom 4 stays and the two 2s
        ' merge above it, leaving 4 at row 3 and 4 at row 2, unmerged.
        game.Move(MoveDirection.Down)
        Assert.Equal(4, game.Cells(3, 0))
        Assert.Equal(4, game.Cells(2, 0))
    End Sub

    <Fact>
    Public Sub AMoveThatChangesNothingAddsNoTileAndAFullBoardWithoutPairsIsOver()
        ' No two neighbouring cells are equal, so no direction changes the board. Move returns
        ' False and adds no tile.
        Dim game = Board({2, 4, 2, 4}, {4, 2, 4, 2}, {2, 4, 2, 4}, {4, 2, 4, 2})
        Assert.False(game.Move(MoveDirection.Right))
        Assert.True(game.IsGameOver)
        ' A 4 in the last cell equals its left and upper neighbours, so a merge is still possible
        ' and the game is not over.
        Assert.False(Board({2, 4, 2, 4}, {4, 2, 4, 2}, {2, 4, 2, 4}, {4, 2, 4, 4}).IsGameOver)
    End Sub
End Class
