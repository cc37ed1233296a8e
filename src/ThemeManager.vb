Imports FirstFloor.ModernUI.Presentation
Imports System.Windows
Imports WPFSpark

Public Class ThemeManager

    ''' <summary>
    ''' 0 and 1 are image themes, 2 and 3 acrylic. Any other index keeps the current theme source
    ''' but still saves settings and refreshes windows.
    ''' </summary>
    Public Shared Sub SetTheme(index As Integer)
        Select Case index
            Case 0
                AppearanceManager.Current.ThemeSource = New Uri("Themes/ThemeMyImage.xaml", UriKind.RelativeOrAbsolute)
            Case 1
                AppearanceManager.Current.ThemeSource = New Uri("Themes/ThemeMyImageDark.xaml", UriKind.RelativeOrAbsolute)
            Case 2
                AppearanceManager.Current.ThemeSource = New Uri("Themes/ThemeAcrylic.xaml", UriKind.RelativeOrAbsolute)
            Case 3
                AppearanceManager.Current.ThemeSource = New Uri("Themes/ThemeAcrylicDark.xaml", UriKind.RelativeOrAbsolute)
        End Select
        OtherApi.UpdateTheme()
        My.Settings.Save()

        ' Windows are refreshed only once the main window exists. The notification window is
        ' skipped, so its blur never changes.
        If OtherApi.MyWindow1 Is Nothing Then Return
        For Each openWindow As Window In Application.Current.Windows
            If openWindow Is Nothing OrElse TypeOf openWindow Is WPFGrowlNotification.GrowlNotifiactions Then Continue For
            Update(openWindow)
        Next
    End Sub

    Public Shared Sub Init()
        SetTheme(My.Settings.Theme)
    End Sub

    ''' <summary>
    ''' Must match the acrylic indices in SetTheme.
    ''' </summary>
    Public Shared Function IsAcrylic() As Boolean
        Return My.Settings.Theme = 2 OrElse My.Settings.Theme = 3
    End Function

    Public Shared Sub Update(_window As Window)
        If IsAcrylic() Then _window.EnableBlur() Else _window.DisableBlur()
    End Sub

End Class
