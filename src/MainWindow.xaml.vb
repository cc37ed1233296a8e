Imports FirstFloor.ModernUI.Windows
Imports FirstFloor.ModernUI.Windows.Navigation
Imports MahApps.Metro.Controls.Dialogs
Imports FirstFloor.ModernUI.Presentation
Imports System.Net.WebRequestMethods
Imports System.Deployment
Imports MicroVK.CachedImage
Imports System.Windows.Threading

Partial Public Class MainWindow
#Region "Init"
    Private Async Sub MainWindow_Loaded(sender As Object, e As Windows.RoutedEventArgs) Handles Me.Loaded

        Api.MyWindow1 = Me

        ' With no stored token the login page opens instead.
        If My.Settings.AccessToken = "" Then
            ContentSource = New Uri("Pages/PageLogin2.xaml", UriKind.RelativeOrAbsolute)
        End If

        ' AndAlso matters: CurrentDeployment throws unless the application is network-deployed.
        If System.Deployment.Application.ApplicationDeployment.IsNetworkDeployed AndAlso
            My.Settings.Version <> System.Deployment.Application.ApplicationDeployment.CurrentDeployment.CurrentVersion.ToString() Then

            Api.GrowlNotifiactions1.AddNotification(New WPFGrowlNotification.Notification With {.Content = New ControlNotificationNewVersion With {.DataContext = New types.Notifycation With {.title = "MicroVK " + System.Deployment.Application.ApplicationDeployment.CurrentDeployment.CurrentVersion.ToString(), .text = "Программа успешно обновлена"}}})

            ' Storing the running version keeps the update notice from repeating until the version
            ' changes.
            My.Settings.Version = System.Deployment.Application.ApplicationDeployment.CurrentDeployment.CurrentVersion.ToString()
        End If

    End Sub
#End Region

End Class
