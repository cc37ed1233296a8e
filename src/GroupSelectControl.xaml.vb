' Fills the groups combo box once, on first becoming visible, with the groups returned by
' Groups.Get under the editor filter, then selects the first one.
Imports System.Windows
Imports System.Windows.Controls
Imports MicroVK.Api
Imports MicroVK.ApiTypes
Partial Public NotInheritable Class GroupSelectControl
    Inherits UserControl

    Sub New()
        InitializeComponent()
    End Sub

    Private Sub GroupSelectControl_OnInitialized(ByVal sender As Object, ByVal e As EventArgs)

    End Sub
    
    Private Async Sub GroupSelectControl_OnIsVisibleChanged(ByVal sender As Object, ByVal e As DependencyPropertyChangedEventArgs)
        If Visibility <> Visibility.Visible Then Return
        If GroupsComboBox.ItemsSource IsNot Nothing Then Return
        'load data
        Dim combo = GroupsComboBox
        Dim res = Await Groups.Get("", True, Groups.GetFilter.editor)
        ' A Nothing result leaves ItemsSource unset, so the next visibility change retries the
        ' load.
        combo.ItemsSource = res?.items
        If GroupsComboBox.Items.Count > 0 Then
            GroupsComboBox.SelectedIndex = 0
        End If
    End Sub
End Class
