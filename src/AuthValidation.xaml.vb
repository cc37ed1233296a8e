' Shows a dialog with an embedded browser opened at the given URL. It reports each loaded page's
' full address through OnMessage until the user cancels.
Imports System.Windows.Controls
Imports FirstFloor.ModernUI.Windows.Controls
Imports System.Windows

Public NotInheritable Class AuthValidation
    Inherits ModernDialog

    Event OnMessage(url As String)

    Sub New(url As String)
        InitializeComponent()

        Dim CancelButton As New Button With {
            .Content = My.Resources.cancel
        }

        AddHandler CancelButton.Click, Sub(sender As Object, args As RoutedEventArgs)
                                           Close()
                                       End Sub

        Buttons = New List(Of Button)({CancelButton})

        ' New Uri throws on a relative or malformed url, so construction fails before the dialog
        ' appears.
        WebBrowser1.Navigate(New Uri(url))
    End Sub

    Private Sub WebBrowser1_OnLoadCompleted(sender As Object, e As Navigation.NavigationEventArgs)
        RaiseEvent OnMessage(e.Uri.AbsoluteUri)
    End Sub
End Class
