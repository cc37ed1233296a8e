Imports FirstFloor.ModernUI.Presentation
Imports System.Windows
Imports WPFSpark

Public Class ThemeManager

    ''' <summary>
    ''' The instance XAML reaches through x:Static (PostViewControl).
    ''' </summary>
    Public Shared ReadOnly Property Current As New ThemeManager

    Public ReadOnly Property CurrentTheme As New ThemeImages

    ''' <summary>
    ''' 0 and 1 are image themes, 2 and 3 acrylic. The index is stored in My.Settings.Theme; any
    ''' other index keeps the current theme source but still saves settings and refreshes windows.
    ''' </summary>
    Public Shared Sub SetTheme(index As Integer)
        My.Settings.Theme = index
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

''' <summary>
''' Icons of the post buttons, in a grey that reads on light and dark themes.
''' </summary>
Public Class ThemeImages
    Public Property likeImg As ImageSource = Icon("M12,21 L3.5,12.5 C1,10 1.5,5.5 5,4.5 C8,3.7 10.5,5.5 12,8 C13.5,5.5 16,3.7 19,4.5 C22.5,5.5 23,10 20.5,12.5 Z")
    Public Property commentImg As ImageSource = Icon("M3,4 H21 V16 H9 L4,21 V16 H3 Z")
    Public Property shareImg As ImageSource = Icon("M13,3 L22,11 L13,19 V14 C7,14 4,16 2,21 C3,14 6,9 13,8 Z")

    Private Shared Function Icon(data As String) As ImageSource
        Dim image As New DrawingImage(New GeometryDrawing(New SolidColorBrush(Color.FromRgb(&H8A, &H8A, &H8A)), Nothing, Geometry.Parse(data)))
        image.Freeze()
        Return image
    End Function
End Class
