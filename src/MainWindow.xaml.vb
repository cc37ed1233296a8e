Imports FirstFloor.ModernUI.Windows
Imports FirstFloor.ModernUI.Windows.Navigation
Imports MahApps.Metro.Controls.Dialogs
Imports FirstFloor.ModernUI.Presentation
Imports System.Net.WebRequestMethods
Imports System.Deployment
Imports MicroVK.CachedImage
Imports System.Windows.Threading

Partial Public Class MainWindow
    ''' <summary>
    ''' The options of the flyout now shown (NavigationManager keeps their history).
    ''' </summary>
    Public Property FlyoutsOptions As FlyoutsOptions

    Public ReadOnly Property Flyout As MahApps.Metro.Controls.Flyout
        Get
            Return Flyout1
        End Get
    End Property

    Public Sub New()
        InitializeComponent()
        ContentFrame = ContentModernFrame1
        BellOffMenuItem.Header = My.Resources.bell_off
        BellSleepHourMenuItem.Header = My.Resources.bell_sleep_hour
        BellSleepMinuteMenuItem.Header = My.Resources.bell_sleep_minute
        Call New MicroVKGlowWindowBehavior().Attach(Me)
    End Sub

#Region "Init"
    Private Async Sub MainWindow_Loaded(sender As Object, e As Windows.RoutedEventArgs) Handles Me.Loaded

        OtherApi.MyWindow1 = Me

        ' With no stored token the login page opens instead.
        If My.Settings.AccessToken = "" Then
            ContentSource = New Uri("Pages/PageLogin2.xaml", UriKind.RelativeOrAbsolute)
        Else
            OpenMainContent()
        End If

        ' AndAlso matters: CurrentDeployment throws unless the application is network-deployed.
        If DeploymentManager.IsNetworkDeployed AndAlso
            My.Settings.Version <> System.Deployment.Application.ApplicationDeployment.CurrentDeployment.CurrentVersion.ToString() Then

            NotificationsManager.AddNotification(New WPFGrowlNotification.GrowlNotification With {.Content = New ControlNotificationNewVersion With {.DataContext = New MicroVKTypes.Notification With {.title = "MicroVK " + System.Deployment.Application.ApplicationDeployment.CurrentDeployment.CurrentVersion.ToString(), .text = "Программа успешно обновлена"}}})

            ' Storing the running version keeps the update notice from repeating until the version
            ' changes.
            My.Settings.Version = System.Deployment.Application.ApplicationDeployment.CurrentDeployment.CurrentVersion.ToString()
            My.Settings.Save()
        End If

    End Sub

    ''' <summary>
    ''' Shows the first menu entry, loads the signed-in user (with a stored token, or after sign-in) and
    ''' then starts receiving the server's events.
    ''' </summary>
    Public Async Sub OpenMainContent()
        Dim first = MenuPanel.Children.OfType(Of Button).FirstOrDefault()
        If first IsNot Nothing Then ContentSource = New Uri(CStr(first.Tag), UriKind.RelativeOrAbsolute)
        OtherApi.MyUser = (Await Api.Users.Get("", "photo_50,sex"))?.FirstOrDefault()
        ' The previews of NotificationPage name the signed-in user through UserManager.
        UserManager.Add(OtherApi.MyUser)
        LongPoll.LongPollServerParser.Start()
    End Sub

    ''' <summary>
    ''' Clears the unread mark that message pop-ups put on the taskbar button.
    ''' </summary>
    Private Sub MainWindow_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        If TrayIconManager.UnreadLocalEvent = 0 Then Return
        TaskbarItemInfo.ProgressValue = 0
        TrayIconManager.SetUnreadTaskBarEvent(0)
    End Sub
#End Region

    Private Sub MenuPanel_Click(sender As Object, e As RoutedEventArgs)
        ContentSource = New Uri(CStr(CType(e.OriginalSource, FrameworkElement).Tag), UriKind.RelativeOrAbsolute)
    End Sub

#Region "Flyout"
    ''' <summary>
    ''' Opens uri in the flyout at pos under title: over the whole window when stretch, else
    ''' customWidth wide (0 gives the usual width). isReload loads the page again when it is shown.
    ''' </summary>
    Public Sub ShowFlyout(pos As MahApps.Metro.Controls.Position, uri As String, title As String, stretch As Boolean, customWidth As Integer, isReload As Boolean)
        FlyoutsOptions = New FlyoutsOptions With {.Pos = pos, .Uri = uri, .TitleFlyout = title, .Stretch = stretch, .CustomWidth = customWidth, .IsReload = isReload}
        Flyout1.Position = pos
        Flyout1.Header = title
        Flyout1.Width = If(stretch, Double.NaN, If(customWidth > 0, customWidth, 400))
        Flyout1.HorizontalAlignment = If(stretch, HorizontalAlignment.Stretch, If(pos = MahApps.Metro.Controls.Position.Right, HorizontalAlignment.Right, HorizontalAlignment.Left))
        If isReload Then FlyoutModernFrame1.Source = Nothing
        FlyoutModernFrame1.Source = New Uri(uri, UriKind.RelativeOrAbsolute)
        ' An open flyout raises no IsOpenChanged: the new page still goes into the history.
        If Flyout1.IsOpen Then NavigationManager.FlyoutOnIsOpenChanged() Else Flyout1.IsOpen = True
    End Sub

    Private _isBackButtonClick As Boolean

    Private Sub Flyout1_IsOpenChanged(sender As Object, e As RoutedEventArgs)
        If Flyout1.IsOpen Then
            NavigationManager.FlyoutOnIsOpenChanged()
        Else
            ' The back button closes the flyout before its Click reaches Flyout1_Click, so the
            ' history hears of the close after that: the back button steps back one flyout.
            Dispatcher.BeginInvoke(Sub()
                                       NavigationManager.FlyoutOnIsOpenChanged(_isBackButtonClick)
                                       _isBackButtonClick = False
                                   End Sub)
        End If
    End Sub

    Private Sub Flyout1_Click(sender As Object, e As RoutedEventArgs)
        ' Only the back button of the flyout's own template has the flyout as TemplatedParent.
        If TryCast(e.OriginalSource, FrameworkElement)?.TemplatedParent Is Flyout1 Then _isBackButtonClick = True
    End Sub
#End Region

#Region "Bell"
    ''' <summary>
    ''' 0 turns the bell back on, 1 turns it off, 2 and 3 let it sleep for an hour or 30 minutes.
    ''' </summary>
    Public Sub BeelChangeStatus(status As Integer)
        NotificationsManager.IsBellOff = status = 1
        NotificationsManager.IsBellSleep = status >= 2
        NotificationsManager.BellSleepTime = Now.AddMinutes(If(status = 2, 60, 30))
        BellButton.Content = If(status = 0, ChrW(&HD83D) & ChrW(&HDD14), ChrW(&HD83D) & ChrW(&HDD15))
    End Sub

    Private Sub BellButton_Click(sender As Object, e As RoutedEventArgs)
        If NotificationsManager.IsBellOff OrElse NotificationsManager.IsBellSleep Then
            BeelChangeStatus(0)
        Else
            BellButton.ContextMenu.PlacementTarget = BellButton
            BellButton.ContextMenu.IsOpen = True
        End If
    End Sub

    Private Sub BellMenu_Click(sender As Object, e As RoutedEventArgs)
        BeelChangeStatus(CInt(CType(e.OriginalSource, MenuItem).Tag))
    End Sub
#End Region

End Class
