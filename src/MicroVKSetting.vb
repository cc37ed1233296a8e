' Stores app settings as JSON files in the MicroVK\Settings folder under local application data,
' and defines the notification preferences record. Every loader and the saver creates that folder
' first and then builds the same file name from name and isConfig. NoticeSettings keeps its code
' arrays and their comma-separated forms in step, because every write goes through the array
' setters.
Imports System.IO
Imports MicroVK.ApiTypes
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class MicroVKSetting

    ''' <summary>
    ''' Every method below reassigns this to the same settings folder just before building a file
    ''' path from it.
    ''' </summary>
    Private Shared _appConfigPath As String

    ''' <summary>
    ''' Reads name.json, or name.config.json when isConfig is set: name "notice" with isConfig True
    ''' gives notice.config.json. Folder creation is not inside a Try here, so I/O errors reach the
    ''' caller.
    ''' </summary>
    Public Shared Function LoadSettings(Of T As New)(name As String, isConfig As Boolean) As T
        Dim appDir As String = Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "MicroVK"), "Settings")
        If Not Directory.Exists(appDir) Then
            Directory.CreateDirectory(appDir)
        End If
        _appConfigPath = appDir

        Dim settingsFile As String = Path.Combine(_appConfigPath, $"{name}{If(isConfig, ".config", "")}.json")
        If File.Exists(settingsFile) Then
            Return JsonConvert.DeserializeObject(Of T)(File.ReadAllText(settingsFile))
        End If
        ' A missing file yields a fresh default T, which is why T needs a parameterless
        ' constructor.
        Return New T()
    End Function


    ''' <summary>
    ''' Errors raised while preparing the folder or writing are reported, not thrown, so callers
    ''' never see a failed save. The task ends once the file is written.
    ''' </summary>
    Public Shared Async Function SaveSettings(name As String, value As Object, Optional isConfig As Boolean = False) As Task
        Dim appDir As String = Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "MicroVK"), "Settings")
        Try
            If Not Directory.Exists(appDir) Then
                Directory.CreateDirectory(appDir)
            End If
            _appConfigPath = appDir

            ' The naming matches the loaders, so a value saved under a name and isConfig pair
            ' loads back with the same pair.
            Await FileUtils.WriteJsonAsync(Path.Combine(_appConfigPath, $"{name}{If(isConfig, ".config", "")}.json"), value)
        Catch ex As Exception
            MetricaManager.ReportError(ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Same folder and file naming as LoadSettings, but the reading and the missing-file case are
    ''' left to FileUtils.ReadJsonAsync.
    ''' </summary>
    Public Shared Async Function LoadSettingsAsync(Of T As New)(name As String, isConfig As Boolean) As Task(Of T)
        Dim appDir As String = Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "MicroVK"), "Settings")
        If Not Directory.Exists(appDir) Then
            Directory.CreateDirectory(appDir)
        End If
        _appConfigPath = appDir

        Return Await FileUtils.ReadJsonAsync(Of T)(Path.Combine(_appConfigPath, $"{name}{If(isConfig, ".config", "")}.json"))
    End Function
End Class


''' <summary>
''' The code arrays are skipped by SQLite and kept under short JSON names, and SQLite stores them
''' through the two string properties instead.
''' </summary>
Public Class NoticeSettings
    ''' <summary>
    ''' –Ě–Ķ–į–ļ—ā–ł–≤–Ĺ—č–Ķ —É–≤–Ķ–ī–ĺ–ľ–Ľ–Ķ–Ĺ–ł—Ź
    ''' </summary>
    <JsonProperty(PropertyName:="ignoreN")>
    <SQLite.Ignore>
    Public Property NotActiveNotifications As Integer()
        Get
            Return _notActiveNotifications1
        End Get
        Set(value As Integer())
            ' Code 41 is stored as 40, so [4, 41] becomes [4, 40], and a null array stays null.
            _notActiveNotifications1 = value?.Select(Function(i) If(i = 41, 40, i)).ToArray
        End Set
    End Property

    <JsonProperty(PropertyName:="favoriteN")>
    <SQLite.Ignore>
    Public Property ActiveNotifications As Integer()
        Get
            Return _activeNotifications1
        End Get
        Set(value As Integer())
            _activeNotifications1 = value?.Select(Function(i) If(i = 41, 40, i)).ToArray
        End Set
    End Property
    Public Property Ignore As Boolean
    Public Property Favorite As Boolean

    <SQLite.PrimaryKey>
    Public Property Id As String
    Public Property ActiveString As String
        Get
            ' Joins codes with commas and writes 0 as an empty item: [5, 0, 7] gives "5,,7", while
            ' [0, 5] gives "5" because no comma follows an empty start. Null or empty arrays give
            ' "".
            Return If(ActiveNotifications?.Any(), ActiveNotifications?.[Select](Function(i) If(i = 0, "", i.ToString())).Aggregate(Function(i, i1) i & (If(i.IsNullOrEmpty(), "", ",")) & i1), "")
        End Get
        Set(value As String)
            ' Parsing passes through the ActiveNotifications setter, so "5,41" reads back as
            ' "5,40".
            ActiveNotifications = value?.Split(","c).Select(Function(s) s.ToInt()).ToArray
        End Set
    End Property


    Public Property NotActiveString As String
        Get
            Return If(NotActiveNotifications?.Any(), NotActiveNotifications?.[Select](Function(i) If(i = 0, "", i.ToString())).Aggregate(Function(i, i1) i & (If(i.IsNullOrEmpty(), "", ",")) & i1), "")
        End Get
        Set(value As String)
            NotActiveNotifications = value?.Split(","c).Select(Function(s) s.ToInt()).ToArray
        End Set
    End Property

    Public Property photo As String

    Public Property first_name As String

    Public Property last_name As String

    Private _notActiveNotifications1 As Integer()
    Private _activeNotifications1 As Integer()
End Class
