' Lets the user choose which monitor and which alignment notifications use, and stores both
' choices as list indexes in application settings. Refresh runs on load and from the refresh link.
' It rebuilds the screen list from the screens attached now and restores each saved index when it
' is still in range. Each valid selection change saves its index and shows a sample notification,
' so the effect is visible at once. GetScreenShotFromDisplay copies one screen's area into a
' bitmap, writes a PNG copy to the temp folder and converts it for WPF.
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls
''' <summary>
''' Interaction logic for NotificationAlignment.xaml
''' </summary>
Public Class NotificationAlignment

    Private allScreens As ObservableCollection(Of ImageScreen)
    Private Sub NotificationAlignment_OnLoaded(sender As Object, e As RoutedEventArgs)
        Refresh()
    End Sub

    Private Sub AllScreensListBox_OnSelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        ' SelectedIndex is -1 when nothing is selected, and that value is never saved.
        If AllScreensListBox.SelectedIndex >= 0 Then
            My.Settings.ActiveScreen = AllScreensListBox.SelectedIndex
            TestNotifi()
        End If
    End Sub


    Private Sub RefreshHyperlink_OnClick(sender As Object, e As RoutedEventArgs)
        Refresh()
    End Sub

    Public Sub Refresh()
        allScreens = New ObservableCollection(Of ImageScreen)(From screen In System.Windows.Forms.Screen.AllScreens Select New ImageScreen(screen))
        AllScreensListBox.ItemsSource = allScreens

        ' Skips restoring a saved index from a monitor that is gone: a saved 2 with two screens
        ' (indexes 0 and 1) leaves the list unselected.
        If System.Windows.Forms.Screen.AllScreens.Count > My.Settings.ActiveScreen Then
            ' Setting the index fires the selection handler, which writes the same value back and
            ' shows a sample notification.
            AllScreensListBox.SelectedIndex = My.Settings.ActiveScreen
        End If

        If AligmentsListBox.Items.Count > My.Settings.NotificationAligment Then
            AligmentsListBox.SelectedIndex = My.Settings.NotificationAligment
        End If

        For Each screen In allScreens
        Next

    End Sub

    Private Sub AligmentsListBox_OnSelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        If AligmentsListBox.SelectedIndex >= 0 Then
            My.Settings.NotificationAligment = AligmentsListBox.SelectedIndex
            TestNotifi()
        End If
    End Sub

    Private Sub TestNotifi()
        OtherApi.ShowMicroVkNot("MicroVK", My.Resources.Resources.notifycation_aligment)
    End Sub

    Public Function GetScreenShotFromDisplay(screen As ImageScreen) As System.Windows.Media.Imaging.BitmapSource
        ' The bitmap matches the screen's size, and CopyFromScreen reads from the screen's desktop
        ' offset into the bitmap's origin.
        Dim bmp = New System.Drawing.Bitmap(screen.Bounds.Width, screen.Bounds.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Using g = System.Drawing.Graphics.FromImage(bmp)
            g.CopyFromScreen(screen.Bounds.X, screen.Bounds.Y, 0, 0, screen.Bounds.Size, System.Drawing.CopyPixelOperation.SourceCopy)
        End Using
        bmp.Save(IO.Path.Combine(IO.Path.GetTempPath(), "test.png"), System.Drawing.Imaging.ImageFormat.Png)
        Return BitampEx.BitmapToImageSource(bmp)
    End Function

End Class
