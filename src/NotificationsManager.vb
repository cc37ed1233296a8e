' Shows pop-up notifications in a single shared GrowlNotifiactions window and records every
' incoming batch to the notification history. ShowNotify first stores the batch through
' AddRangeToDB, then applies the bell state, per-type settings and per-conversation NoticeSettings
' to each item, and wraps the items that pass in a GrowlNotification for AddNotification. At most
' MaxNotifications are visible; any extra wait in Buffer, and RemoveNotification promotes them one
' at a time. UpdatePositions places and sizes the window from the chosen screen and the alignment
' setting after every change to the visible set.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Forms
Imports System.Windows.Media.Animation
Imports MicroVK.MicroVKTypes
Imports MicroVK.WPFGrowlNotification
Imports SQLite
Imports MicroVK.MicroVKDB
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Windows.Media
Imports MicroVK.ApiTypes
Imports MicroVK.ScreenUtils
Imports MicroVK.MicroVKDBTypes

Public Class NotificationsManager

    ''' <summary>
    ''' Checked by ShowNotify only after the batch is stored, so a silenced bell still keeps
    ''' history.
    ''' </summary>
    Public Shared IsBellOff As Boolean
    ''' <summary>
    ''' While IsBellSleep is set, notifications stay silent until this moment passes.
    ''' </summary>
    Public Shared BellSleepTime As DateTime
    Public Shared IsBellSleep As Boolean

    REM WPF Notifications
    Public Shared TopOffset As Double = 5
    Private Shared ReadOnly GrowlNotifiactions1 As New GrowlNotifiactions
    Public Shared SoundPlayer1 As New MediaPlayer
    Public Shared Property VisibleNotifications As Notifications = New Notifications
    ''' <summary>
    ''' Both lists stay Nothing until the first AddRangeToDB call creates them.
    ''' </summary>
    Friend Shared NotificationsCache As List(Of Notification) = Nothing
    Friend Shared AllNotifications As List(Of Notification) = Nothing
    ''' <summary>
    ''' Overflow queue used first-in, first-out: RemoveNotification always promotes the item at
    ''' index 0.
    ''' </summary>
    Private Shared ReadOnly Buffer As Notifications = New Notifications
    Const MaxNotifications As Byte = 8
    ''' <summary>
    ''' Source of GrowlNotification ids, raised with Interlocked.Increment, so the first id is 1.
    ''' </summary>
    Private Shared _count As Integer

    ''' <summary>
    ''' The first call opens vk.mp3 relative to the application; later calls stop the player first,
    ''' so a sound that is still playing restarts from the start.
    ''' </summary>
    Public Shared Sub PlaySound()
        If SoundPlayer1.Source Is Nothing Then
            SoundPlayer1.Open(New Uri("vk.mp3", UriKind.Relative))
        Else StopSound()
        End If
        SoundPlayer1.Play()
    End Sub

    Public Shared Sub StopSound()
        SoundPlayer1.Stop()
    End Sub

    Public Shared Sub RemoveByType(type As Integer)
        ' Walks backwards because each removal shortens VisibleNotifications.
        For i = VisibleNotifications.Count - 1 To 0 Step -1
            Dim ctrl = VisibleNotifications.Item(i)
            If ctrl.Type = type Then RemoveNotification(ctrl)
        Next
    End Sub

    Public Shared Sub AddNotification(ByVal notification As GrowlNotification)
        notification.Id = Math.Max(Interlocked.Increment(_count), _count - 1)
        ' With 8 shown, 8 + 1 > 8 sends the ninth to Buffer; with 7 shown, 8 > 8 is false and it
        ' is displayed.
        If VisibleNotifications.Count + 1 > MaxNotifications Then
            Buffer.Add(notification)
        Else
            ' Alignments 3 to 5 anchor the list at the bottom and take new items at index 0; 0 to
            ' 2 append at the end.
            If My.Settings.NotificationAligment > 2 Then
                VisibleNotifications.Insert(0, notification)
            Else
                VisibleNotifications.Add(notification)
            End If
            UpdatePositions()
        End If

        ' The window is shown only when inactive, and its DataContext is bound to
        ' VisibleNotifications just once.
        If VisibleNotifications.Count > 0 AndAlso Not GrowlNotifiactions1.IsActive Then
            If GrowlNotifiactions1.NotificationItemsControl.DataContext Is Nothing Then GrowlNotifiactions1.NotificationItemsControl.DataContext = VisibleNotifications
            GrowlNotifiactions1.Show()
        End If
    End Sub

    Public Shared Sub RemoveNotification(notification As GrowlNotification)
        VisibleNotifications.Remove(notification)

        ' A freed slot is refilled from Buffer with the same placement rule as AddNotification, so
        ' the visible count stays at the limit while items are waiting.
        If Buffer.Count > 0 Then

            If My.Settings.NotificationAligment < 3 Then
                VisibleNotifications.Add(Buffer(0))
            Else
                VisibleNotifications.Insert(0, Buffer(0))
            End If
            Buffer.RemoveAt(0)
        End If

        UpdatePositions()

        ' The window hides once the last notification goes and is shown again by the next
        ' AddNotification.
        If VisibleNotifications.Count < 1 Then
            GrowlNotifiactions1.Hide()
        End If

    End Sub

    Public Shared Sub Clear()
        VisibleNotifications.Clear()
    End Sub

    Public Shared Sub UpdatePositions()
        ' Falls back to the first screen when the saved screen index is beyond the number of
        ' connected screens.
        Dim activeScreen As Screen = If(Screen.AllScreens.Count > My.Settings.ActiveScreen, Screen.AllScreens(My.Settings.ActiveScreen), Screen.AllScreens.FirstOrDefault)
        If activeScreen Is Nothing Then Return
        Dim screenRect = activeScreen.WorkingArea

        If My.Settings.NotificationAligment = 2 Then
            TopOffset = 20
        Else
            TopOffset = 5
        End If

        Dim xPosition As Double

        Select Case My.Settings.NotificationAligment
            Case 0, 3
                REM Reset X Value to set Grid position
                xPosition = screenRect.Left + WidthToScreen(GrowlNotifiactions1, TopOffset)
            Case 1, 4
                ' Example: working area Left 0, Width 1920, window width giving 300 screen units:
                ' 0 + 960 - 150 = 810.
                xPosition = (screenRect.Left + screenRect.Width / 2) - WidthToScreen(GrowlNotifiactions1, GrowlNotifiactions1.ActualWidth) / 2
            Case 2, 5
                xPosition = (screenRect.Left + screenRect.Width) - WidthToScreen(GrowlNotifiactions1, GrowlNotifiactions1.ActualWidth + 5)
        End Select

        Dim yPosition = screenRect.Top + HeightToScreen(GrowlNotifiactions1, TopOffset)

        ' Positions are worked out in the working area's screen units and passed through
        ' SizeFromScreen before they are given to the window.
        Dim transformedPoint = SizeFromScreen(GrowlNotifiactions1, New Point(xPosition, yPosition))
        ' The height fills the working area less the top offset and a 5-unit margin, e.g. 1040 - 5
        ' - 5 = 1030 before the conversion.
        Dim endHeight = SizeFromScreen(GrowlNotifiactions1, New Point(xPosition, screenRect.Height - TopOffset - 5))

        GrowlNotifiactions1.Left = transformedPoint.X
        GrowlNotifiactions1.Top = transformedPoint.Y
        GrowlNotifiactions1.Height = endHeight.Y
        If My.Settings.NotificationAligment < 3 Then
            GrowlNotifiactions1.NotificationItemsControl.VerticalAlignment = VerticalAlignment.Top
        Else GrowlNotifiactions1.NotificationItemsControl.VerticalAlignment = VerticalAlignment.Bottom
        End If

    End Sub

    ''' <summary>
    ''' Async Sub: callers cannot await it, and items are handled one by one with an awaited
    ''' database lookup for each.
    ''' </summary>
    Public Shared Async Sub ShowNotify(ByVal notifications As List(Of Notification), Optional ByVal isIgnoreSetting As Boolean = False, Optional ByVal fromNotify As Boolean = False)
        Dim currentTime = Now()
        AddRangeToDB(notifications)
        If IsBellOff Then Return
        If IsBellSleep Then
            ' When the sleep time has passed, the bell status is reset through BeelChangeStatus(0)
            ' and the batch goes on to be shown.
            If BellSleepTime > Now() Then Return Else OtherApi.MyWindow1.BeelChangeStatus(0)
        End If
        For Each item In notifications
            item.Index = GrowlNotifiactions1.IndexCounter
            GrowlNotifiactions1.IndexCounter += 1
            ' The shared index counter wraps to 0 at Integer.MaxValue.
            If GrowlNotifiactions1.IndexCounter = Integer.MaxValue Then GrowlNotifiactions1.IndexCounter = 0
            item.date = currentTime.ToString("HH:mm:ss  dd.MM.yy")
            ' The per-type switch is read by name, e.g. type 4 reads the "Notification4" setting;
            ' isIgnoreSetting overrides it.
            Dim NotificationSetting = CBool(My.Settings.PropertyValues("Notification" & item.type).PropertyValue) OrElse isIgnoreSetting

            ' выключаем уведомления от сообщений пользователя
            Dim IsEnableNotification = NotificationSetting
            ' Type 41 is turned off when SendSuccessfullyNotify is set, unless the call came from
            ' a notification or ignores settings.
            If item.type = 41 AndAlso IsEnableNotification AndAlso My.Settings.SendSuccessfullyNotify AndAlso Not fromNotify AndAlso Not isIgnoreSetting Then IsEnableNotification = False

            ' пользователь вручную не включил показ оповещения с этого типа
            If Not isIgnoreSetting Then
                Dim setting As NoticeSettings

                Try

                    ' Chat settings use the key "c" plus the chat id; others use the plain user
                    ' id.
                    Dim Id As String = If(item.chat_id <> 0, $"c{item.chat_id}", item.user_id.ToString())

                    setting = Await Client.Table(Of NoticeSettings)().Where(Function(s) s.Id = Id).FirstOrDefaultAsync()

                    ' если настройка есть
                    If Not setting Is Nothing Then
                        If setting.Favorite AndAlso setting.ActiveNotifications?.Contains(item.type) Then
                            IsEnableNotification = True
                        End If
                        ' Checked after the favourite rule, so a type listed under both Favorite
                        ' and Ignore ends disabled.
                        If setting.Ignore AndAlso setting.NotActiveNotifications?.Contains(item.type) Then IsEnableNotification = False

                        If IsEnableNotification AndAlso Not setting.Favorite AndAlso My.Settings.OnlyFavorite Then IsEnableNotification = False
                        ' если не из избранных - не отображаем
                    ElseIf My.Settings.OnlyFavorite Then
                        ' With OnlyFavorite set, a conversation that has no settings row is
                        ' treated as not a favourite.
                        IsEnableNotification = False
                    End If
                Catch ex As Exception
                    ' On a lookup failure the decision made so far stands and the error is
                    ' reported.
                    MetricaManager.ReportError(ex.Message, ex)
                End Try
            End If
            If item.type = Notification.NotificationType.messageDeleteFlags AndAlso IsEnableNotification Then
                ' отключаем определенные уведомления
                If My.Settings.Notification30 Then
                    ' With Notification30 set, delete-flag notices appear only while the
                    ' application window is not active.
                    If Not OtherApi.IsWindowsNotActive() Then
                        IsEnableNotification = False
                    End If
                End If
                If My.Settings.Notification31 Then
                    Dim key = If(item.chat_id > 0, "c" & item.chat_id, item.user_id.ToString())
                    ' With Notification31 set, they appear only for the dialog that is open at the
                    ' moment.
                    If key <> OtherApi.ActiveDialogKey Then
                        IsEnableNotification = False
                    End If
                End If
            End If

            Dim notifiaction As System.Windows.Controls.UserControl = Nothing
            If IsEnableNotification Then
                Select Case item.type
                    Case Notification.NotificationType.messageDeleteFlags
                        notifiaction = New ControlNotificationMessageDeleteFlags

                    Case Notification.NotificationType.messageFromChat, Notification.NotificationType.message
                        NotificationsManager.PlaySound()
                        ' The taskbar progress and unread counter change only while the
                        ' application window is not active.
                        If OtherApi.IsWindowsNotActive Then
                            OtherApi.MyWindow1.TaskbarItemInfo.ProgressValue = 100
                            TrayIconManager.SetUnreadTaskBarEvent(TrayIconManager.UnreadLocalEvent + 1)
                        End If
                        notifiaction = New ControlNotificationMessage

                    Case Notification.NotificationType.Messagereadforchat
                        notifiaction = New ControlMessageSendSuccessfully
                    Case Notification.NotificationType.FriendOnline
                        notifiaction = New ControlNotificationFriendsOnline
                    Case Notification.NotificationType.FriendOffline
                        notifiaction = New ControlNotificationFriendsOnline
                    Case Notification.NotificationType.onlineMobile
                        ' Replaces an earlier mobile-online notice for the same user, so each user
                        ' shows one at most.
                        For Each notificationElement As GrowlNotification In VisibleNotifications
                            Dim friendControl = TryCast(notificationElement.Content, ControlNotificationFriendsOnline)
                            If friendControl IsNot Nothing Then
                                Dim shownNotification = CType(friendControl.DataContext, Notification)
                                If shownNotification.user_id = item.user_id AndAlso shownNotification.type = Notification.NotificationType.onlineMobile Then
                                    RemoveNotification(notificationElement)
                                    ' Leaves the loop right after RemoveNotification changes the
                                    ' collection being enumerated.
                                    Exit For
                                End If
                            End If
                        Next

                        notifiaction = New ControlNotificationFriendsOnline
                    Case Notification.NotificationType.offlineMobile
                        For Each notificationElement As GrowlNotification In VisibleNotifications
                            Dim friendControl = TryCast(notificationElement.Content, ControlNotificationFriendsOnline)
                            ' Unlike the onlineMobile case, any friend notice for this user is
                            ' removed, whatever its type.
                            If friendControl IsNot Nothing AndAlso CType(friendControl.DataContext, Notification).user_id = item.user_id Then
                                RemoveNotification(notificationElement)
                                Exit For
                            End If
                        Next
                        notifiaction = New ControlNotificationFriendsOnline
                End Select
                ' Types without a case leave notifiaction as Nothing and show nothing.
                If notifiaction IsNot Nothing AndAlso IsEnableNotification Then
                    notifiaction.DataContext = item
                    AddNotification(New GrowlNotification() With {.Content = notifiaction, .Type = item.type})
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Each item is inserted at the front, so AllNotifications stays newest-first and the last item
    ''' of a batch ends up first. The batch is also written to the NotificationDB table (history).
    ''' </summary>
    Private Shared Async Sub AddRangeToDB(ByVal notifications As IEnumerable(Of Notification))
        If NotificationsCache Is Nothing Then NotificationsCache = New List(Of Notification)
        If AllNotifications Is Nothing Then AllNotifications = New List(Of Notification)
        For Each item In notifications
            ' Stamped again here because ShowNotify calls this before it sets the date on each
            ' item.
            item.date = Now.ToString("HH:mm:ss  dd.MM.yy")
            AllNotifications.Insert(0, item)
        Next
        ' Not awaited by ShowNotify, so the database insert may finish after the notifications are
        ' displayed.
        Await Client.InsertAllAsync(NotificationDB.ConvertAll(notifications))
    End Sub
End Class
