' Navigable ModernUI page listing notifications in ListBox1; each navigation here refetches them
' through Api.Notifications.Get with an empty argument and binds the result, while the other
' navigation and list handlers do nothing.
Imports System.Windows.Controls

Public NotInheritable Class NewNotificationCentrControl
    Implements FirstFloor.ModernUI.Windows.IContent

    Public Sub OnFragmentNavigation(e As FirstFloor.ModernUI.Windows.Navigation.FragmentNavigationEventArgs) Implements FirstFloor.ModernUI.Windows.IContent.OnFragmentNavigation

    End Sub

    Public Sub OnNavigatedFrom(e As FirstFloor.ModernUI.Windows.Navigation.NavigationEventArgs) Implements FirstFloor.ModernUI.Windows.IContent.OnNavigatedFrom

    End Sub

    ''' <summary>
    ''' Async Sub, so the navigation call returns before the data arrives, and the previous
    ''' ItemsSource stays shown until then.
    ''' </summary>
    Public Async Sub OnNavigatedTo(e As FirstFloor.ModernUI.Windows.Navigation.NavigationEventArgs) Implements FirstFloor.ModernUI.Windows.IContent.OnNavigatedTo
        ListBox1.ItemsSource = Await Api.Notifications.Get("")
    End Sub

    Private Sub ListBox1_OnInitialized(sender As Object, e As EventArgs)

    End Sub

    Public Sub OnNavigatingFrom(e As FirstFloor.ModernUI.Windows.Navigation.NavigatingCancelEventArgs) Implements FirstFloor.ModernUI.Windows.IContent.OnNavigatingFrom

    End Sub

    Private Sub ListBox1_ScrollChanged(sender As Object, e As ScrollChangedEventArgs)

    End Sub
End Class
