' User control whose code-behind handles the delayed text box's change event and the result list's
' selection, reading the mode list's selected index.
Imports System.Windows
Imports System.Windows.Controls

Partial Public NotInheritable Class VKSelect
    Inherits UserControl

    Sub New()
        InitializeComponent()
    End Sub

    Private Sub DelayedTextBox_OnDelayedTextChanged()
        Dim i = ModeListBox.SelectedIndex
    End Sub

    Private Sub ResultListBox_SelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs)

    End Sub
End Class
