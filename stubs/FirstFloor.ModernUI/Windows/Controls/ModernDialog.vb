' Stand-in for FirstFloor.ModernUI (not served by NuGet here): only the members MicroVK uses.
' Its look (Content above a right-aligned row of Buttons) is in Themes/Generic.xaml.

Namespace FirstFloor.ModernUI.Windows.Controls
    ''' <summary>A dialog window: Title, Content, and a row of Buttons (by default one that closes it).</summary>
    Public Class ModernDialog
        Inherits Window

        Public Shared ReadOnly ButtonsProperty As DependencyProperty =
            DependencyProperty.Register("Buttons", GetType(IEnumerable(Of Button)), GetType(ModernDialog))

        Shared Sub New()
            DefaultStyleKeyProperty.OverrideMetadata(GetType(ModernDialog), New FrameworkPropertyMetadata(GetType(ModernDialog)))
        End Sub

        Public Sub New()
            ' Centred on the program's main window when that is already shown.
            Dim app = Application.Current
            If app IsNot Nothing AndAlso app.CheckAccess() Then
                Dim main = app.MainWindow
                If main IsNot Nothing AndAlso main IsNot Me AndAlso main.IsVisible Then Owner = main
            End If
            WindowStartupLocation = If(Owner Is Nothing, WindowStartupLocation.CenterScreen, WindowStartupLocation.CenterOwner)

            Dim closeButton = MakeButton("Закрыть")
            AddHandler closeButton.Click, Sub(sender As Object, e As RoutedEventArgs) Close()
            Buttons = New Button() {closeButton}
        End Sub

        ''' <summary>The buttons shown in a row under the content, right-aligned.</summary>
        Public Property Buttons As IEnumerable(Of Button)
            Get
                Return DirectCast(GetValue(ButtonsProperty), IEnumerable(Of Button))
            End Get
            Set(value As IEnumerable(Of Button))
                SetValue(ButtonsProperty, value)
            End Set
        End Property

        ''' <summary>
        ''' Shows text in a modal dialog with Yes and No for YesNo, else OK, and returns the one
        ''' pressed (None when the window was closed otherwise).
        ''' </summary>
        Public Shared Function ShowMessage(text As String, title As String, button As MessageBoxButton) As MessageBoxResult
            Dim dialog As New ModernDialog With {
                .Title = title,
                .Content = New TextBlock With {.Text = text, .TextWrapping = TextWrapping.Wrap, .MaxWidth = 480}
            }

            Dim result = MessageBoxResult.None
            Dim answer = Function(caption As String, value As MessageBoxResult) As Button
                             Dim b = MakeButton(caption)
                             AddHandler b.Click, Sub(sender As Object, e As RoutedEventArgs)
                                                     result = value
                                                     dialog.Close()
                                                 End Sub
                             Return b
                         End Function

            If button = MessageBoxButton.YesNo Then
                dialog.Buttons = New Button() {answer("Да", MessageBoxResult.Yes), answer("Нет", MessageBoxResult.No)}
            Else
                dialog.Buttons = New Button() {answer("ОК", MessageBoxResult.OK)}
            End If

            dialog.ShowDialog()
            Return result
        End Function

        Private Shared Function MakeButton(caption As String) As Button
            Return New Button With {.Content = caption, .MinWidth = 80, .Margin = New Thickness(8, 0, 0, 0)}
        End Function
    End Class
End Namespace
