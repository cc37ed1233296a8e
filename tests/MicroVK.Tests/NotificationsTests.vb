Imports MicroVK

''' <summary>
''' Per-contact notification rules (NoticeSettings) in the program's SQLite database, as MicroVKDB.Init
''' opens it and the settings pages and ShowNotify query it.
''' </summary>
Public Class NotificationsTests
    <Fact>
    Public Async Function FavoriteRowIsReadBackByKeyWithItsCodes() As Task
        Await MicroVKDB.Init()
        Dim key = "777000001"
        Await MicroVKDB.Client.InsertOrReplaceAsync(New NoticeSettings With {.Id = key, .Favorite = True, .ActiveNotifications = {4, 41, 61}, .first_name = "Test"})
        Dim row = Await MicroVKDB.Client.Table(Of NoticeSettings)().Where(Function(s) s.Id = key).FirstOrDefaultAsync()
        Await MicroVKDB.Client.DeleteAsync(Of NoticeSettings)(key)

        Assert.NotNull(row)
        Assert.True(row.Favorite)
        Assert.False(row.Ignore)
        ' 41 (message sent) is kept as 40.
        Assert.Equal({4, 40, 61}, row.ActiveNotifications)
        Assert.Equal("Test", row.first_name)
    End Function

    <Fact>
    Public Async Function IgnoredChatRowIsListedUnderIgnoredOnlyAndUpdates() As Task
        Await MicroVKDB.Init()
        Dim key = "c777000002"
        Dim row = New NoticeSettings With {.Id = key, .Ignore = True, .NotActiveNotifications = {40}}
        Await MicroVKDB.Client.InsertOrReplaceAsync(row)
        Dim ignored = Await MicroVKDB.Client.Table(Of NoticeSettings)().Where(Function(s) s.Ignore = True).ToListAsync()
        Dim favorites = Await MicroVKDB.Client.Table(Of NoticeSettings)().Where(Function(s) s.Favorite = True).ToListAsync()
        row.Ignore = False
        Await MicroVKDB.Client.UpdateAsync(row)
        Dim readBack = Await MicroVKDB.Client.Table(Of NoticeSettings)().Where(Function(s) s.Id = key).FirstOrDefaultAsync()
        Await MicroVKDB.Client.DeleteAsync(Of NoticeSettings)(key)

        Assert.Contains(ignored, Function(s) s.Id = key AndAlso s.NotActiveNotifications.SequenceEqual({40}))
        Assert.DoesNotContain(favorites, Function(s) s.Id = key)
        Assert.False(readBack.Ignore)
    End Function
End Class
