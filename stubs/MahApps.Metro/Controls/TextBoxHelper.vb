' Stand-in for MahApps.Metro (not served by NuGet here): only the members MicroVK uses.
' There is no button drawn in the TextBox: the command runs when Enter is pressed in it.
Namespace MahApps.Metro.Controls
    ''' <summary>Attached ButtonCommand: pressing Enter in the TextBox runs it with the TextBox's Text.</summary>
    Public NotInheritable Class TextBoxHelper
        Public Shared ReadOnly ButtonCommandProperty As DependencyProperty =
            DependencyProperty.RegisterAttached("ButtonCommand", GetType(ICommand), GetType(TextBoxHelper),
                                                New FrameworkPropertyMetadata(Nothing, AddressOf OnButtonCommandChanged))

        Private Sub New()
        End Sub

        Public Shared Function GetButtonCommand(obj As DependencyObject) As ICommand
            Return DirectCast(obj.GetValue(ButtonCommandProperty), ICommand)
        End Function

        Public Shared Sub SetButtonCommand(obj As DependencyObject, value As ICommand)
            obj.SetValue(ButtonCommandProperty, value)
        End Sub

        Private Shared Sub OnButtonCommandChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim textBox = TryCast(d, TextBox)
            If textBox Is Nothing Then Return
            ' Removed first so that setting a second command does not hook the key twice.
            RemoveHandler textBox.KeyDown, AddressOf TextBox_KeyDown
            If e.NewValue IsNot Nothing Then AddHandler textBox.KeyDown, AddressOf TextBox_KeyDown
        End Sub

        Private Shared Sub TextBox_KeyDown(sender As Object, e As KeyEventArgs)
            If e.Key <> Key.Enter Then Return
            Dim textBox = DirectCast(sender, TextBox)
            Dim command = GetButtonCommand(textBox)
            If command IsNot Nothing AndAlso command.CanExecute(textBox.Text) Then
                command.Execute(textBox.Text)
                e.Handled = True
            End If
        End Sub
    End Class
End Namespace
