' Refreshes the smile list on any list selection change and restarts through OtherApi when the
' button is clicked.
Imports System.Windows.Controls

Public NotInheritable Class ControlSmiles

    Private Sub UserControl_Loaded(sender As Object, e As System.Windows.RoutedEventArgs)
    End Sub

    Private Sub ListBox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        ' Skips the refresh if SmileListBox1 is not yet assigned when the event fires.
        If (SmileListBox1 Is Nothing) Then
            Return
        End If
        SmileListBox1.Items.Refresh()
    End Sub

    Private Sub Button_Click(sender As Object, e As Windows.RoutedEventArgs)
        OtherApi.Restart()
    End Sub
End Class
