' Stand-in for FirstFloor.ModernUI (not served by NuGet here): only the members MicroVK uses.
' Its look (Content above a right-aligned row of Buttons) is in Themes/Generic.xaml.
Imports System.Globalization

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

            Dim closeButton = MakeButton(Caption("Close", "Закрыть"))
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
        ''' Shows text in a modal dialog with the buttons that the MessageBoxButton names and returns
        ''' the one pressed (None when the window was closed otherwise).
        ''' </summary>
        Public Shared Function ShowMessage(text As String, title As String, button As MessageBoxButton, Optional owner As Window = Nothing) As MessageBoxResult
            Dim dialog As New ModernDialog With {
                .Title = title,
                .Content = New TextBlock With {.Text = text, .TextWrapping = TextWrapping.Wrap, .MaxWidth = 480}
            }
            If owner IsNot Nothing Then
                dialog.Owner = owner
                dialog.WindowStartupLocation = WindowStartupLocation.CenterOwner
            End If

            Dim result = MessageBoxResult.None
            Dim answer = Function(caption As String, value As MessageBoxResult) As Button
                             Dim b = MakeButton(caption)
                             AddHandler b.Click, Sub(sender As Object, e As RoutedEventArgs)
                                                     result = value
                                                     dialog.Close()
                                                 End Sub
                             Return b
                         End Function

            Dim ok = Function() answer(Caption("OK", "ОК"), MessageBoxResult.OK)
            Dim cancel = Function() answer(Caption("Cancel", "Отмена"), MessageBoxResult.Cancel)
            Dim yes = Function() answer(Caption("Yes", "Да"), MessageBoxResult.Yes)
            Dim no = Function() answer(Caption("No", "Нет"), MessageBoxResult.No)
            Select Case button
                Case MessageBoxButton.OKCancel
                    dialog.Buttons = New Button() {ok(), cancel()}
                Case MessageBoxButton.YesNo
                    dialog.Buttons = New Button() {yes(), no()}
                Case MessageBoxButton.YesNoCancel
                    dialog.Buttons = New Button() {yes(), no(), cancel()}
                Case Else
                    dialog.Buttons = New Button() {ok()}
            End Select

            dialog.ShowDialog()
            Return result
        End Function

        Private Shared Function MakeButton(caption As String) As Button
            Return New Button With {.Content = caption, .MinWidth = 80, .Margin = New Thickness(8, 0, 0, 0)}
        End Function

        ''' <summary>The button caption in Russian when the user interface is Russian, else in English.</summary>
        Private Shared Function Caption(english As String, russian As String) As String
            Return If(CultureInfo.CurrentUICulture.TwoLetterISOLanguageName = "ru", russian, english)
        End Function
    End Class
End Namespace
