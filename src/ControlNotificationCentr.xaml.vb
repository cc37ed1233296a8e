' Fills a grid with notifications chosen by the "mode" parameter of the navigation fragment: the
' in-memory notifications for "all", or every stored row of the notification table for "history".
' The search box's button runs the same handler as its text changes.
Imports System.Windows
Imports System.Windows.Controls
Imports FirstFloor.ModernUI.Presentation
Imports FirstFloor.ModernUI.Windows
Imports FirstFloor.ModernUI.Windows.Navigation
Imports MicroVK.MicroVKDBTypes

Partial Public Class ControlNotificationCentr
	Implements IContent

	Public Async Sub OnFragmentNavigation(e As FragmentNavigationEventArgs) Implements IContent.OnFragmentNavigation
		Dim mode As String = MyExtension.GetParametr(e.Fragment, "mode")
		TextBlock1.Visibility = Visibility.Hidden
		' Any other mode keeps the grid's previous items, though the text block is still hidden.
		Select Case mode
			Case "all"
				DataGrid1.ItemsSource = NotificationsManager.AllNotifications
			Case "history"
				DataGrid1.ItemsSource = Await MicroVKDB.Client.Table(Of NotificationDB)().ToListAsync()
		End Select
	End Sub

	Public Sub OnNavigatedFrom(e As NavigationEventArgs) Implements IContent.OnNavigatedFrom

	End Sub

	Public Sub OnNavigatedTo(e As NavigationEventArgs) Implements IContent.OnNavigatedTo

	End Sub

	Public Sub OnNavigatingFrom(e As NavigatingCancelEventArgs) Implements IContent.OnNavigatingFrom

	End Sub

	Private Sub SearchTextBox_OnTextChanged(sender As Object, e As TextChangedEventArgs)

	End Sub

	Private Sub SearchTextBox1_OnInitialized(sender As Object, e As EventArgs)
		' The handler is called with Nothing for both sender and arguments, so it cannot read
		' them.
		MahApps.Metro.Controls.TextBoxHelper.SetButtonCommand(SearchTextBox1, New RelayCommand(Sub(o) SearchTextBox_OnTextChanged(Nothing, Nothing), Nothing))
	End Sub
End Class
