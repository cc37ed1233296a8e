#Region "Imports"
Imports System.Windows
Imports System.Windows.Controls
Imports FirstFloor.ModernUI.Windows
Imports FirstFloor.ModernUI.Windows.Navigation
#End Region

Public NotInheritable Class AttachmentPropertiesControl
    Inherits UserControl
    Implements IContent


#Region "Declarations"
    ''' <summary>
    ''' Shared across all instances; set it before navigating here, since only navigation reads it.
    ''' </summary>
    Public Shared attachment As ApiTypes.attachment
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub OnFragmentNavigation(ByVal e As FragmentNavigationEventArgs) Implements IContent.OnFragmentNavigation
        ' A repeat visit (same page, new random fragment) arrives only here.
        ViewContentControl.Content = attachment
    End Sub

    Public Sub OnNavigatedFrom(ByVal e As NavigationEventArgs) Implements IContent.OnNavigatedFrom
    End Sub

    Public Sub OnNavigatedTo(ByVal e As NavigationEventArgs) Implements IContent.OnNavigatedTo
        ' Read on every navigation, so changes appear on the next visit; Nothing leaves the view
        ' empty.
        ViewContentControl.Content = attachment
    End Sub

    Public Sub OnNavigatingFrom(ByVal e As NavigatingCancelEventArgs) Implements IContent.OnNavigatingFrom
    End Sub

    Private Sub AttachmentPropertiesControl_OnLoaded(sender As Object, e As RoutedEventArgs)

    End Sub
End Class
