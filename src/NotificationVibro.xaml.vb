' Checks for a gamepad and reports problems in ErrorTextBlock, both on load and from the refresh
' link. Refresh clears the message first. It then reports a missing pad only when the XInput DLL
' exists, or reports the DLL error otherwise.
Imports System.Windows
Imports MicroVK.X
Public NotInheritable Class NotificationVibro

    Private Sub RefreshHyperlink_OnClick(sender As Object, e As RoutedEventArgs)
        Refresh()
    End Sub

    Private Sub Refresh()
        Dim pad = GamepadManager.GetGamepad
        ' A message from an earlier refresh goes once the pad is found.
        ErrorTextBlock.Text = ""

        If GamepadManager.HasXinputDll() Then
            If pad Is Nothing Then
                ErrorTextBlock.Text = "Устройство не обнаружено"
                Exit Sub
            End If
        Else
            ErrorTextBlock.Text = My.Resources.Xinput1_4DllError
        End If
    End Sub

    Private Sub NotificationVibro_OnLoaded(sender As Object, e As RoutedEventArgs)
        Refresh()
    End Sub

    Private Sub ButtonBase_OnClick(sender As Object, e As RoutedEventArgs)
        Dim pad = GamepadManager.GetGamepad
    End Sub
End Class
