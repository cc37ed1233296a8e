Imports FirstFloor.ModernUI.Windows
Imports FirstFloor.ModernUI.Windows.Navigation

''' <summary>
''' The settings page: one tab per section, the fragment "page=" names the section to show (its Tag,
''' e.g. page=ConnectionSettings). Settings are saved when the page is left.
''' </summary>
Public NotInheritable Class PageSetting
    Implements IContent

    Public Sub OnFragmentNavigation(e As FragmentNavigationEventArgs) Implements IContent.OnFragmentNavigation
        Dim page = e.Fragment.GetParametr("page")
        For Each item As TabItem In SectionsTabControl.Items
            If item.Tag.ToString = page Then SectionsTabControl.SelectedItem = item
        Next
        ' The error log may change between visits, so it is read again each time.
        ErrorsListBox.ItemsSource = NetworkManager.ErrorCollection.ToList()
    End Sub

    Public Sub OnNavigatedTo(e As NavigationEventArgs) Implements IContent.OnNavigatedTo
        ProxyModeComboBox.SelectedIndex = My.Settings.ProxyMode
        ProxyAdressTextBox.Text = My.Settings.ProxyAdress
        ProxyPortTextBox.Text = My.Settings.ProxyPort
        ProxyLoginTextBox.Text = My.Settings.ProxyLogin
        ProxyPasswordBox.Password = My.Settings.ProxyPassword
        ErrorsListBox.ItemsSource = NetworkManager.ErrorCollection.ToList()
        ThemeComboBox.SelectedIndex = My.Settings.Theme
    End Sub

    Public Sub OnNavigatedFrom(e As NavigationEventArgs) Implements IContent.OnNavigatedFrom
        My.Settings.Save()
    End Sub

    Public Sub OnNavigatingFrom(e As NavigatingCancelEventArgs) Implements IContent.OnNavigatingFrom
    End Sub

    Private Sub ProxyApplyButton_OnClick(sender As Object, e As RoutedEventArgs)
        My.Settings.ProxyMode = ProxyModeComboBox.SelectedIndex.ClampMin(0)
        My.Settings.ProxyAdress = ProxyAdressTextBox.Text
        My.Settings.ProxyPort = ProxyPortTextBox.Text
        My.Settings.ProxyLogin = ProxyLoginTextBox.Text
        My.Settings.ProxyPassword = ProxyPasswordBox.Password
        My.Settings.Save()
        ' InitProxy leaves the proxy as it is for mode 0: "no proxy" brings the system's back here.
        If My.Settings.ProxyMode = 0 Then Net.WebRequest.DefaultWebProxy = Net.WebRequest.GetSystemWebProxy()
        NetworkManager.InitProxy()
    End Sub

    Private Sub ThemeComboBox_OnSelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        ' Also fires when OnNavigatedTo shows the stored theme, which is left as it is.
        If ThemeComboBox.SelectedIndex >= 0 AndAlso ThemeComboBox.SelectedIndex <> My.Settings.Theme Then
            ThemeManager.SetTheme(ThemeComboBox.SelectedIndex)
        End If
    End Sub
End Class
