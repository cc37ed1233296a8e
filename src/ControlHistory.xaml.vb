Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Imports System.Windows
Imports FirstFloor.ModernUI.Windows
Imports MicroVK.types
Imports System.IO
Imports FirstFloor.ModernUI.Windows.Navigation
Partial Public Class ControlHistory
    Implements IContent


    ''' <summary>
    ''' Async but awaits nothing, so it runs through synchronously on the UI thread; Loaded can fire
    ''' again each time the page is shown.
    ''' </summary>
    Private Async Sub ControlHistory_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        Try

            ' The file is read only while BBCode is Nothing. A read failure leaves the block
            ' unchanged.
            If IsNothing(BBCodeBlock1.BBCode) = True Then
                ' The path is relative, so history.txt is looked for in the process's current
                ' directory, not necessarily beside the executable.
                BBCodeBlock1.BBCode = File.ReadAllText("history.txt")
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' All four IContent navigation callbacks are empty: the page does nothing when navigated to or
    ''' from.
    ''' </summary>
    Public Sub OnFragmentNavigation(e As FragmentNavigationEventArgs) Implements IContent.OnFragmentNavigation
    End Sub

    Public Sub OnNavigatedFrom(e As NavigationEventArgs) Implements IContent.OnNavigatedFrom
    End Sub

    Public Sub OnNavigatedTo(e As NavigationEventArgs) Implements IContent.OnNavigatedTo
    End Sub

    Public Sub OnNavigatingFrom(e As NavigatingCancelEventArgs) Implements IContent.OnNavigatingFrom
    End Sub
End Class
