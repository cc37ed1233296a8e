''' <summary>
''' Count of the messages that came while the main window was inactive, shown on its taskbar button
''' (a coloured bar and the count as its description); 0 clears it.
''' </summary>
Public Class TrayIconManager
    Public Shared UnreadLocalEvent As Integer

    Public Shared Sub SetUnreadTaskBarEvent(count As Integer)
        UnreadLocalEvent = count
        With OtherApi.MyWindow1.TaskbarItemInfo
            .ProgressState = If(count > 0, Shell.TaskbarItemProgressState.Paused, Shell.TaskbarItemProgressState.None)
            .Description = If(count > 0, count.ToString, "")
        End With
    End Sub
End Class
