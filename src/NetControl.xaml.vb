' Registers itself with NetworkManager on initialisation and shows itself if errors were already
' collected. Its button opens a context menu. One item navigates to the connection settings page,
' and another clears the errors and hides the control.
Imports System.Windows.Controls.Primitives

Partial Public NotInheritable Class NetControl
    Private Sub UserControl_Initialized(sender As Object, e As EventArgs)
        NetworkManager.NetControl = Me
        If NetworkManager.ErrorCollection.Count > 0 Then
            Me.Visibility = Visibility.Visible
        End If
    End Sub

    Private Sub ButtonBase_OnClick(sender As Object, e As RoutedEventArgs)
        Me.ContextMenu.IsOpen = True
    End Sub

    Private Sub ViewErrorMenuItem_OnClick(sender As Object, e As RoutedEventArgs)
        OtherApi.MyWindow1.ContentSource = new Uri("Pages/PageSetting.xaml#page=ConnectionSettings",UriKind.RelativeOrAbsolute)
    End Sub

    Private Sub RemoveErrorMenuItem_OnClick(sender As Object, e As RoutedEventArgs)
        ' Clearing and hiding go together, so the control reappears only through code outside this
        ' class.
        NetworkManager.ErrorCollection.Clear()
        Me.Visibility = Visibility.Collapsed
    End Sub
End Class
