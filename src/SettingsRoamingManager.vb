' Builds the per-user settings folder under LocalApplicationData\MicroVK\Settings and makes sure
' it exists when Save is called.
Imports System.IO



Public Class SettingEntry
    Private _settingsPath As String

    Public Overridable Sub Save()
        InitPath()
        If Not Directory.Exists(_settingsPath) Then Directory.CreateDirectory(_settingsPath)
    End Sub

    Private Sub InitPath()
        ' The path is built only once and then reused by later Save calls.
        If _settingsPath.IsNullOrEmpty Then
            Dim localAppData As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            _settingsPath = Path.Combine(Path.Combine(localAppData, "MicroVK"), "Settings")
        End If
    End Sub
End Class

Public Class SettingsManager


End Class
