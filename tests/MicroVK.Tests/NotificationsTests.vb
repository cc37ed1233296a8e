Imports MicroVK

''' <summary>
''' Per-contact notification rules (NoticeSettings) in the program's SQLite database, as MicroVKDB.Init
''' opens it and the settings pages and ShowNotify query it.
''' </summary>
Public Class NotificationsTests
    ''' <summary>
    ''' Runs against the program's real database opened by Init. It uses a key not expected to be
    ''' there and deletes the row before any assertion, so a failing assertion leaves no row behind.
    ''' </summary>
    <Fact>
    Public Async Function RowIsReadBackByKeyListedByItsFlagAndUpdates() As Task
        Await MicroVKDB.Init()
        Dim key = "c777000001"
        ' Favorite is left at its default False. The id arrays are stored and read back through
        ' the database client.
        Dim row = New NoticeSettings With {.Id = key, .Ignore = True, .ActiveNotifications = {4, 41, 61}, .NotActiveNotifications = {40}, .first_name = "Test"}
        Await MicroVKDB.Client.InsertOrReplaceAsync(row)
        ' stored is fetched before the update, so it still holds Ignore True after the row is
        ' changed.
        Dim stored = Await MicroVKDB.Client.Table(Of NoticeSettings)().Where(Function(s) s.Id = key).FirstOrDefaultAsync()
        Dim ignored = Await MicroVKDB.Client.Table(Of NoticeSettings)().Where(Function(s) s.Ignore = True).ToListAsync()
        Dim favorites = Await MicroVKDB.Client.Table(Of NoticeSettings)().Where(Function(s) s.Favorite = True).ToListAsync()
        row.Ignore = False
        ' UpdateAsync and DeleteAsync find the row by the Id key.
        Await MicroVKDB.Client.UpdateAsync(row)
        Dim readBack = Await MicroVKDB.Client.Table(Of NoticeSettings)().Where(Function(s) s.Id = key).FirstOrDefaultAsync()
        Await MicroVKDB.Client.DeleteAsync(Of NoticeSettings)(key)

        Assert.NotNull(stored)
        Assert.True(stored.Ignore)
        ' 41 (message sent) is kept as 40.
        Assert.Equal({4, 40, 61}, stored.ActiveNotifications)
        Assert.Equal({40}, stored.NotActiveNotifications)
        Assert.Equal("Test", stored.first_name)
        Assert.Contains(ignored, Function(s) s.Id = key)
        Assert.DoesNotContain(favorites, Function(s) s.Id = key)
        Assert.False(readBack.Ignore)
    End Function
End Class
