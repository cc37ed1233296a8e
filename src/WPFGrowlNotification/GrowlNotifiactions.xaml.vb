' Handles the events of the growl notification window. Right-clicking a notification's content
' removes it. A settings button opens a context menu for that notification's user, and two
' checkable items in that menu add or remove the notification's type from the user's favorite or
' ignore lists, which are stored as NoticeSettings rows in MicroVKDB. When the menu opens, the
' same row is read to set the check marks. For this to work, SettingsButton_OnClick must first put
' the GrowlNotification into ContextMenu.Tag, because UpdateList and ContextMenu_OnOpened both
' read it from there. The window also refuses to close or leave the normal state, and it asks
' NotificationsManager to reposition notifications when its visibility or size changes.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports MicroVK.MicroVKTypes
Imports System.Windows.Controls.Primitives
Imports FirstFloor.ModernUI.Windows.Controls

Namespace WPFGrowlNotification
Public Class GrowlNotifiactions
    Public IndexCounter As Int32

    Private Sub ContentControl1_MouseRightButtonDown(sender As Object, e As MouseButtonEventArgs)

        ' Notifications are matched by comparing their Content element with the event source, and
        ' only the first match is removed before the loop returns.
        For Each notif As GrowlNotification In NotificationsManager.VisibleNotifications
            If notif.Content.Equals(e.Source) Then
                NotificationsManager.RemoveNotification(notif)
                Return
            End If
        Next
    End Sub

    

    Private Sub SettingsButton_OnClick(sender As Object, e As RoutedEventArgs)
        Dim owner = TryCast(sender, Button)
        ' The button's Tag carries the GrowlNotification it belongs to; without it the menu is
        ' still toggled but keeps its previous title, Tag and check state.
        Dim parentNotif = TryCast(owner.Tag, GrowlNotification)
        If parentNotif IsNot Nothing Then
            ' Item 0 of the menu is a TextBlock that shows the user's display name, resolved from
            ' UserId by ConverterNameGet.
            TryCast(owner.ContextMenu.Items(0), TextBlock).Text = (New Converter.ConverterNameGet).Convert(parentNotif.UserId, GetType(String), Nothing, Nothing).ToString
            ' This pins the notification through IsPinned, which forwards to its content's Pin; no
            ' handler in this class sets it back to False.
            TryCast(owner.Tag, GrowlNotification).IsPinned = True
            ' UpdateList and ContextMenu_OnOpened find the notification through this Tag, so it
            ' has to be set before the menu opens.
            owner.ContextMenu.Tag = parentNotif
        End If
        ' A second click on the same button closes the menu again.
        owner.ContextMenu.IsOpen = Not owner.ContextMenu.IsOpen
    End Sub

    Private Sub ShowUserListNotifySettings_OnClick(sender As Object, e As RoutedEventArgs)
        ' The main window is shown first, and its content is then navigated to the per-user
        ' notification list settings page.
        Dim showWindowCommand As New Command.ShowWindowCommand
        showWindowCommand.Execute(Nothing)
        OtherApi.MyWindow1.ContentSource = New Uri("Content/ControlNotifyListSetting.xaml", UriKind.RelativeOrAbsolute)
    End Sub

    ''' <summary>
    ''' This is the favorite item, ContextMenu item 1; its check state decides in UpdateList whether
    ''' the type is added or removed.
    ''' </summary>
    Private Sub WhiteListMenuItem_OnClick(sender As Object, e As RoutedEventArgs)
        UpdateList(sender, True)
    End Sub

    ''' <summary>
    ''' Loads the NoticeSettings row keyed by the notification's user id and adds or removes the
    ''' notification's Type in ActiveNotifications (favorite) or NotActiveNotifications (ignore). It
    ''' then refreshes the stored name and photo and writes the row back. Being Async Sub, the click
    ''' handlers return before the database write completes.
    ''' </summary>
    Private Shared Async Sub UpdateList(sender As Object, isFavorite As Boolean)
        Dim checkedItem = TryCast(sender, MenuItem)
        Dim notification = TryCast(TryCast(checkedItem.Parent, ContextMenu).Tag, GrowlNotification)
        Dim id As String = notification.UserId.ToString
        Dim existedSettings = Await MicroVKDB.Client.Table(Of NoticeSettings).Where(Function(s) s.Id = id).FirstOrDefaultAsync()
        ' Records whether a row existed before the fallback below, so that the save step can
        ' choose between UpdateAsync and InsertAsync.
        Dim existedSettingsCache = existedSettings
        If existedSettings Is Nothing Then existedSettings = New NoticeSettings
        ' IsChecked holds the state after the click, so checked means add and unchecked means
        ' remove.
        If checkedItem.IsChecked Then
            If isFavorite Then
                If existedSettings.ActiveNotifications Is Nothing Then
                    existedSettings.ActiveNotifications = {notification.Type}
                Else
                    ' Removing before adding keeps the type in the list at most once: {3, 5} with
                    ' Type 5 becomes {3} and then {3, 5}, while with Type 7 it becomes {3, 5, 7}.
                    Dim x = existedSettings.ActiveNotifications.ToList
                    x.Remove(notification.Type)
                    x.Add(notification.Type)
                    existedSettings.ActiveNotifications = x.ToArray
                End If
                ' Favorite and Ignore are set independently of each other, so a user can be on
                ' both lists at the same time.
                existedSettings.Favorite = True
            Else
                If existedSettings.NotActiveNotifications Is Nothing Then
                    existedSettings.NotActiveNotifications = {notification.Type}
                Else
                    Dim x = existedSettings.NotActiveNotifications.ToList
                    x.Remove(notification.Type)
                    x.Add(notification.Type)
                    existedSettings.NotActiveNotifications = x.ToArray
                End If
                existedSettings.Ignore = True
            End If
        Else
            If isFavorite Then
                If existedSettings IsNot Nothing AndAlso existedSettings.ActiveNotifications IsNot Nothing Then
                    Dim x = existedSettings.ActiveNotifications.ToList
                    ' Removing a type that is not in the list leaves the list unchanged.
                    x.Remove(notification.Type)
                    existedSettings.ActiveNotifications = x.ToArray
                End If
                ' Favorite is one flag for all types, and ContextMenu_OnOpened needs both it and
                ' list membership to show a check, so it stays while other types are left.
                existedSettings.Favorite = If(existedSettings.ActiveNotifications?.Any, False)
            Else
                If existedSettings IsNot Nothing AndAlso existedSettings.NotActiveNotifications IsNot Nothing Then
                    Dim x = existedSettings.NotActiveNotifications.ToList
                    x.Remove(notification.Type)
                    existedSettings.NotActiveNotifications = x.ToArray
                End If
                ' Ignore stays True while any type remains in NotActiveNotifications; when the
                ' list is Nothing or empty it becomes False.
                existedSettings.Ignore = If(existedSettings.NotActiveNotifications?.Any, False)
            End If
        End If
        Dim userConverter As New Converter.ConverterUserGet
        ' The row is saved only when ConverterUserGet returns an ApiTypes.user for the id;
        ' otherwise nothing is written, and the menu shows the stored state again the next time it
        ' opens.
        Dim apiUser = TryCast(userConverter.Convert(id, GetType(String), Nothing, Nothing), ApiTypes.user)
        If apiUser IsNot Nothing Then
            ' Id is assigned on every save so that a new row gets its key, and the name and photo
            ' are copied from the current user data.
            existedSettings.Id = id
            existedSettings.first_name = apiUser.first_name
            existedSettings.last_name = apiUser.last_name
            existedSettings.photo = apiUser.photo
            If existedSettingsCache IsNot Nothing Then
                Await MicroVKDB.Client.UpdateAsync(existedSettings)
            Else
                Await MicroVKDB.Client.InsertAsync(existedSettings)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the check on item 1 (favorite) and item 2 (ignore) from the stored row. Each check
    ''' needs both the flag and the type in the matching list: Favorite True with
    ''' ActiveNotifications {3} checks item 1 only for notifications of Type 3. The checks are
    ''' applied after the await, once the menu is already open.
    ''' </summary>
    Private Async Sub ContextMenu_OnOpened(sender As Object, e As RoutedEventArgs)
        Dim notification = TryCast(TryCast(sender, ContextMenu).Tag, GrowlNotification)
        Dim id As String = notification.UserId.ToString
        Dim existedSettings = Await MicroVKDB.Client.Table(Of NoticeSettings).Where(Function(s) s.Id = id).FirstOrDefaultAsync()
        If existedSettings IsNot Nothing Then
            ' AndAlso skips the array lookup whenever the flag is False.
            TryCast(TryCast(sender, ContextMenu).Items(1), MenuItem).IsChecked = existedSettings.Favorite AndAlso Array.IndexOf(existedSettings.ActiveNotifications, notification.Type) >= 0
            TryCast(TryCast(sender, ContextMenu).Items(2), MenuItem).IsChecked = existedSettings.Ignore AndAlso Array.IndexOf(existedSettings.NotActiveNotifications, notification.Type) >= 0
        Else
            TryCast(TryCast(sender, ContextMenu).Items(1), MenuItem).IsChecked = False
            TryCast(TryCast(sender, ContextMenu).Items(2), MenuItem).IsChecked = False
        End If

    End Sub

    ''' <summary>
    ''' This is the ignore item, ContextMenu item 2.
    ''' </summary>
    Private Sub GrayListMenuItem_OnClick(sender As Object, e As RoutedEventArgs)
        UpdateList(sender, False)
    End Sub

    Private Sub ContextMenu_OnClosed(sender As Object, e As RoutedEventArgs)
    End Sub

    Private Sub GrowlNotifiactions_OnStateChanged(sender As Object, e As EventArgs)
        ' Any minimize or maximize is undone, so the window stays in the normal state.
        Me.WindowState = WindowState.Normal
    End Sub

    Private Sub GrowlNotifiactions_OnClosing(sender As Object, e As ComponentModel.CancelEventArgs)
        ' Closing is always cancelled, so the window stays open.
        e.Cancel = True
    End Sub

    Private Sub GrowlNotifiactions_OnIsVisibleChanged(sender As Object, e As DependencyPropertyChangedEventArgs)
        If Me.IsVisible Then
            ' Positions are recomputed when the window becomes visible and on every size change,
            ' so NotificationsManager works from the current window layout.
            NotificationsManager.UpdatePositions()
        End If
    End Sub

    Private Sub GrowlNotifiactions_OnSizeChanged(sender As Object, e As SizeChangedEventArgs)
        NotificationsManager.UpdatePositions()
    End Sub
   
End Class
End Namespace
