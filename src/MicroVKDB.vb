Imports System.IO
Imports System.Threading.Tasks
Imports MicroVK.MicroVKDBTypes
Imports SQLite

Public Class MicroVKDB
    Inherits SQLiteAsyncConnection
    Shared Property Client As MicroVKDB

    Sub New(databasePath As String, Optional storeDateTimeAsTicks As Boolean = False)
        ' FullMutex serializes access because one shared connection is used from many threads.
        MyBase.New(databasePath, SQLiteOpenFlags.ReadWrite Or SQLiteOpenFlags.Create Or SQLiteOpenFlags.FullMutex, storeDateTimeAsTicks)
    End Sub

    Shared Async Function Init() As Task
        ' The folder is created first because SQLite creates only the file, not missing
        ' directories.
        Dim settingsPath As String = Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "MicroVK"), "Settings")
        If Directory.Exists(settingsPath) = False Then Directory.CreateDirectory(settingsPath)
        Dim dbPath = Path.Combine(settingsPath, "MicroVk.db")
        Try
            Client = New MicroVKDB(dbPath)
        Catch ex As Exception
            MetricaManager.ReportError(ex.Message, ex)
        End Try
        ' Tables are created when missing. Client must be assigned before these calls.
        Await Client.CreateTableAsync(Of NoticeSettings)()
        Await Client.CreateTableAsync(Of NotificationDB)()
    End Function

End Class
