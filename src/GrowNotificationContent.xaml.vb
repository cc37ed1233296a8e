' Code-behind for one notification card: on load it plays a 300 ms grow-and-fade-in storyboard
' that also carries a delayed fade to half opacity, and when that storyboard completes the hide
' animation collapses the card and asks NotificationsManager to remove it. Hovering pauses the
' countdown, and pinning detaches it so the card stays until closed. The settings button opens a
' context menu tagged with the bound GrowlNotification. Opening that menu reads the NoticeSettings
' row keyed by SettingsKey to set two check items, and clicking one rewrites that row's type
' lists. The bound notification arrives through DataContextChanged and is linked back to this
' control.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Media.Animation

Public Class GrowNotificationContent

    ''' <summary>
    ''' Set on the first hide and never reset, so the close button and the storyboard completion
    ''' cannot start the hide animation twice.
    ''' </summary>
    Private isClosed As Boolean
    Private Shared ReadOnly ShowAnimationTime As Duration = TimeSpan.FromMilliseconds(300)
    Private Shared ReadOnly HideAnimationTime As Duration = TimeSpan.FromMilliseconds(300)
    ''' <summary>
    ''' The fade-out starts at 4.5 s and runs 2 s, which makes the show storyboard last 6.5 s before
    ''' its Completed fires.
    ''' </summary>
    Private fadeOutAnimation As DoubleAnimation
    ''' <summary>
    ''' Assigned only in PlayShowAnimation, so the mouse handlers and Pin depend on Loaded having
    ''' run first.
    ''' </summary>
    Private showStoryboard As Storyboard
    ''' <summary>
    ''' Bound notification taken from DataContext; Storyboard_Completed passes it to
    ''' RemoveNotification.
    ''' </summary>
    Private _notify As WPFGrowlNotification.GrowlNotification

    ''' <summary>
    ''' Right-click removes at once, with no hide animation, by finding the visible notification
    ''' whose Content equals this control's content.
    ''' </summary>
    Private Sub ContentControl1_MouseRightButtonDown(sender As Object, e As Input.MouseButtonEventArgs)
        For Each noti In NotificationsManager.VisibleNotifications
            If noti.Content.Equals(ContentControl1.Content) Then
                NotificationsManager.RemoveNotification(noti)
                ' Leaving right after the removal stops at the first match and ends the loop over
                ' the collection just changed.
                Return
            End If
        Next
    End Sub

    Private Sub SettingsButton_OnClick(sender As Object, e As RoutedEventArgs)
        Dim settingsBtn As System.Windows.Controls.Button = TryCast(sender, System.Windows.Controls.Button)
        ' The button's Tag is expected to hold the GrowlNotification; without it the menu still
        ' toggles but its label and Tag stay as before.
        Dim notf = TryCast(settingsBtn.Tag, WPFGrowlNotification.GrowlNotification)
        If notf IsNot Nothing Then

            ' The first menu item is a TextBlock that shows the name the converter returns for the
            ' notification's user.
            Dim lbl As TextBlock = TryCast(settingsBtn.ContextMenu.Items(0), TextBlock)
            lbl.Text = New Converter.ConverterNameGet().Convert(notf.UserId, GetType(String), Nothing, Nothing).ToString

            TryCast(settingsBtn.Tag, WPFGrowlNotification.GrowlNotification).IsPinned = True
            ' ContextMenu_OnOpened and UpdateList both read the notification back from this Tag.
            settingsBtn.ContextMenu.Tag = notf
        End If
        ' Toggling lets a second click on the button close the menu.
        settingsBtn.ContextMenu.IsOpen = Not settingsBtn.ContextMenu.IsOpen
    End Sub

    Private Sub ShowUserListNotifySettings_OnClick(sender As Object, e As RoutedEventArgs)
        Dim showWindow As New Command.ShowWindowCommand
        showWindow.Execute(Nothing)
        ' The window is shown first, then its content is pointed at the notification-list settings
        ' page.
        OtherApi.MyWindow1.ContentSource = New Uri("Content/ControlNotifyListSetting.xaml", System.UriKind.RelativeOrAbsolute)
    End Sub

    Private Sub ContextMenu_OnClosed(ByVal sender As Object, ByVal e As RoutedEventArgs)
    End Sub

    Private Sub WhiteListMenuItem_OnClick(sender As Object, e As RoutedEventArgs)
        UpdateList(sender, True)
    End Sub

    Private Sub GrayListMenuItem_OnClick(sender As Object, e As RoutedEventArgs)
        UpdateList(sender, False)
    End Sub

    Private Sub GrowNotificationContent_OnLoaded(sender As Object, e As RoutedEventArgs)
        PlayShowAnimation()
    End Sub

    ''' <summary>
    ''' Scale X, scale Y and opacity each go from 0 to 1 over 300 ms. The property paths require
    ''' RenderTransform to be a ScaleTransform, which PlayHideAnimation also casts to.
    ''' </summary>
    Public Sub PlayShowAnimation()
        showStoryboard = New Storyboard()
        fadeOutAnimation = New DoubleAnimation() With {
            .Duration = TimeSpan.FromSeconds(2),
            .From = 1,
            .[To] = 0.5,
            .BeginTime = TimeSpan.FromSeconds(4.5)
        }

        Dim scaleYAnimation = New DoubleAnimation() With {
            .Duration = ShowAnimationTime,
            .From = 0,
            .[To] = 1
        }
        showStoryboard.Children.Add(scaleYAnimation)

        Dim scaleXAnimation = New DoubleAnimation() With {
            .Duration = ShowAnimationTime,
            .From = 0,
            .[To] = 1
        }
        showStoryboard.Children.Add(scaleXAnimation)

        Dim opacityAnimation = New DoubleAnimation() With {
            .Duration = ShowAnimationTime,
            .From = 0,
            .[To] = 1
        }
        showStoryboard.Children.Add(opacityAnimation)

        Storyboard.SetTargetProperty(scaleYAnimation, New PropertyPath("RenderTransform.ScaleY"))
        Storyboard.SetTarget(scaleYAnimation, GrowNotificationContent1)

        Storyboard.SetTargetProperty(scaleXAnimation, New PropertyPath("RenderTransform.ScaleX"))
        Storyboard.SetTarget(scaleXAnimation, GrowNotificationContent1)

        Storyboard.SetTargetProperty(opacityAnimation, New PropertyPath("Opacity"))
        Storyboard.SetTarget(opacityAnimation, GrowNotificationContent1)

        ' This second Opacity animation starts at 4.5 s, long after the fade-in ends, and takes
        ' the card from 1 to 0.5 by 6.5 s.
        showStoryboard.Children.Add(fadeOutAnimation)
        Storyboard.SetTargetProperty(fadeOutAnimation, New PropertyPath("Opacity"))
        Storyboard.SetTarget(fadeOutAnimation, GrowNotificationContent1)

        ' Completion of the whole 6.5 s timeline starts the hide, so an unpinned card closes
        ' itself about 6.5 s after loading.
        AddHandler showStoryboard.Completed, AddressOf showStoryboard_Completed
        showStoryboard.Begin()
    End Sub

    Private Sub showStoryboard_Completed(sender As Object, e As EventArgs)
        PlayHideAnimation()
    End Sub

    Public Sub PlayHideAnimation()
        If isClosed Then Return
        isClosed = True
        ' Cleared so the Height animation below can reach zero.
        GrowNotificationContent1.MinHeight = 0
        With CType(GrowNotificationContent1.RenderTransform, ScaleTransform)
            .CenterY = 0.5
            .CenterX = 0.5
        End With

        Dim sb As New Storyboard()

        ' Height runs from its current rendered value to 0 over 300 ms; for example, 80 becomes 0
        ' while ScaleX shrinks from 1 to 0.
        Dim heightAnimation = New DoubleAnimation() With {
                .Duration = HideAnimationTime,
                .From = GrowNotificationContent1.ActualHeight,
                .[To] = 0
            }
        sb.Children.Add(heightAnimation)

        Dim scaleAnimation = New DoubleAnimation() With {
                .Duration = HideAnimationTime,
                .From = 1,
                .[To] = 0
            }
        sb.Children.Add(scaleAnimation)

        Storyboard.SetTargetProperty(heightAnimation, New PropertyPath("Height"))
        Storyboard.SetTarget(heightAnimation, GrowNotificationContent1)

        Storyboard.SetTargetProperty(scaleAnimation, New PropertyPath("RenderTransform.ScaleX"))
        Storyboard.SetTarget(scaleAnimation, GrowNotificationContent1)

        ' After the 300 ms collapse the bound notification is removed from the manager.
        AddHandler sb.Completed, AddressOf Storyboard_Completed
        sb.Begin()
    End Sub

    Private Sub Storyboard_Completed(sender As Object, e As EventArgs)
        NotificationsManager.RemoveNotification(_notify)
    End Sub

    Private Sub OnCloseButton(sender As Object, e As RoutedEventArgs)
        PlayHideAnimation()
    End Sub

    Private Sub GrowNotificationContent_OnMouseEnter(sender As Object, e As Input.MouseEventArgs)
        ' Seeking to 3 s, before the fade-out's 4.5 s start, holds the card at full opacity while
        ' the mouse is over it.
        showStoryboard.Pause()
        showStoryboard.Seek(TimeSpan.FromSeconds(3))
    End Sub

    Private Sub GrowNotificationContent_OnMouseLeave(sender As Object, e As Input.MouseEventArgs)
        ' Resuming from 3 s leaves 3.5 s (6.5 − 3) before the hide begins, so each hover restarts
        ' that remaining time.
        showStoryboard.Seek(TimeSpan.FromSeconds(3))
        showStoryboard.Resume()
    End Sub

    Private Sub GrowNotificationContent_OnDataContextChanged(sender As Object, e As DependencyPropertyChangedEventArgs)
        ' Anything that is not a GrowlNotification leaves _notify as Nothing, and no
        ' back-reference is set.
        _notify = TryCast(e.NewValue, WPFGrowlNotification.GrowlNotification)
        If _notify IsNot Nothing Then _notify.growParrentContent = Me
    End Sub

    ''' <summary>
    ''' Remove stops the storyboard and drops its animated values, and with the handler detached no
    ''' automatic hide follows; the close button still runs it. Pin(False) only hides the icon and
    ''' does not restart the countdown.
    ''' </summary>
    Public Sub Pin(value As Boolean)
        PinPath.Visibility = If(value, Visibility.Visible, Visibility.Collapsed)
        showStoryboard.Seek(TimeSpan.FromSeconds(3))
        RemoveHandler showStoryboard.Completed, AddressOf showStoryboard_Completed
        showStoryboard.Remove()
    End Sub

    ''' <summary>
    ''' Items(1) is the favourite entry and Items(2) the ignore entry. Each is checked only when its
    ''' flag is set and this type is in the matching list; for example, Favorite True without this
    ''' type in ActiveNotifications leaves it unchecked. The checks appear once the database query
    ''' returns.
    ''' </summary>
    Private Async Sub ContextMenu_OnOpened(sender As Object, e As RoutedEventArgs)
        Dim Notification = TryCast(sender, ContextMenu).Tag

        Dim growl = TryCast(Notification, WPFGrowlNotification.GrowlNotification)
        Dim index = growl.SettingsKey
        Dim savedSettings = Await MicroVKDB.Client.Table(Of NoticeSettings).Where(Function(s) s.Id = index).FirstOrDefaultAsync
        If savedSettings IsNot Nothing Then
            TryCast(TryCast(sender, ContextMenu).Items(1), MenuItem).IsChecked = (savedSettings.Favorite AndAlso Array.IndexOf(savedSettings.ActiveNotifications, growl.Type) >= 0)
            TryCast(TryCast(sender, ContextMenu).Items(2), MenuItem).IsChecked = (savedSettings.Ignore AndAlso Array.IndexOf(savedSettings.NotActiveNotifications, growl.Type) >= 0)
        Else
            TryCast(TryCast(sender, ContextMenu).Items(1), MenuItem).IsChecked = False
            TryCast(TryCast(sender, ContextMenu).Items(2), MenuItem).IsChecked = False
        End If

    End Sub

    ''' <summary>
    ''' IsCheckable toggles IsChecked before Click, so IsChecked holds the new state. Rows are keyed
    ''' by SettingsKey, as ShowNotify reads them; the name stored is the sender's.
    ''' </summary>
    Private Shared Async Sub UpdateList(sender As Object, isFavorite As Boolean)
        Dim menuItem = TryCast(sender, MenuItem)
        Dim Notification = TryCast(TryCast(menuItem.Parent, ContextMenu).Tag, WPFGrowlNotification.GrowlNotification)
        Dim index = Notification.SettingsKey

        ' existingNotice keeps the lookup result so that the save at the end picks update or
        ' insert.
        Dim findNotice = Await MicroVKDB.Client.Table(Of NoticeSettings).Where(Function(s) s.Id = index).FirstOrDefaultAsync
        Dim existingNotice = findNotice
        If findNotice Is Nothing Then findNotice = New NoticeSettings()
        If menuItem.IsChecked Then
            If isFavorite Then
                If findNotice.ActiveNotifications Is Nothing Then
                    findNotice.ActiveNotifications = {Notification.Type}
                Else
                    ' Removing and then adding keeps each type in the list once; for example,
                    ' {1,3} with type 3 stays {1,3}.
                    Dim ifavlist = findNotice.ActiveNotifications.ToList
                    ifavlist.Remove(Notification.Type)
                    ifavlist.Add(Notification.Type)
                    findNotice.ActiveNotifications = ifavlist.ToArray
                End If
                findNotice.Favorite = True
            Else
                If findNotice.NotActiveNotifications Is Nothing Then
                    findNotice.NotActiveNotifications = {Notification.Type}
                Else
                    Dim list = findNotice.NotActiveNotifications.ToList

                    list.Remove(Notification.Type)
                    list.Add(Notification.Type)

                    findNotice.NotActiveNotifications = list.ToArray
                End If
                findNotice.Ignore = True
            End If
        Else
            If isFavorite Then

                If findNotice IsNot Nothing AndAlso findNotice.ActiveNotifications IsNot Nothing Then

                    Dim newlist = findNotice.ActiveNotifications.ToList
                    newlist.Remove(Notification.Type)
                    findNotice.ActiveNotifications = newlist.ToArray
                End If

                ' Unchecking clears the flag for the whole row even when other types remain
                ' listed, so ContextMenu_OnOpened then shows this entry unchecked for every type.
                findNotice.Favorite = False
            Else
                If findNotice IsNot Nothing AndAlso findNotice.NotActiveNotifications IsNot Nothing Then
                    Dim newlist = findNotice.NotActiveNotifications.ToList
                    newlist.Remove(Notification.Type)
                    findNotice.NotActiveNotifications = newlist.ToArray
                End If

                findNotice.Ignore = False
            End If
        End If
        ' The row is saved only when the converter returns a user; otherwise the changes made
        ' above are dropped.
        Dim user = TryCast(New MicroVK.Converter.ConverterUserGet().Convert(Notification.UserId, GetType(String), Nothing, Nothing), MicroVK.ApiTypes.user)
        If user IsNot Nothing Then
            ' Setting Id here gives a new row its SettingsKey, and rewrites the name and photo
            ' stored on an existing one.
            findNotice.Id = index
            findNotice.first_name = user.first_name
            findNotice.last_name = user.last_name
            findNotice.photo = user.photo
            If existingNotice IsNot Nothing Then
                Await MicroVKDB.Client.UpdateAsync(findNotice)
            Else
                Await MicroVKDB.Client.InsertAsync(findNotice)
            End If
        End If
    End Sub


End Class
