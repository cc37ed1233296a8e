' Handles clicks and the context menu on the attachment list. A left click loads the list's items
' into PhotoViewer, sets its start index and opens a right-side flyout whose title names that
' attachment and its position. Opening the context menu stores the attachment under the pointer in
' AttachmentPropertiesControl, and the Properties item then opens a left flyout to show it. The
' menu-opening handler therefore has to run before the Properties click.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports MahApps.Metro.Controls

Public Class ControlAttachments

    ''' <summary>
    ''' A click on no attachment opens the viewer at the first item; otherwise the item whose
    ''' DataContext was clicked is used.
    ''' </summary>
    Private Sub ListBox_OnMouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs)
        Dim element As FrameworkElement = TryCast(e.OriginalSource, FrameworkElement)
        Dim index As Integer = 0
        If Not element Is Nothing AndAlso TypeOf element.DataContext Is ApiTypes.attachment Then
            ' IndexOf returns -1 when the DataContext is not one of the list's items, so the guard
            ' below keeps index at 0.
            Dim i = TopAttachmentListBox.Items.IndexOf(element.DataContext)
            If i >= 0 Then index = i
        End If
        PhotoViewer.Attachments = New ObjectModel.ObservableCollection(Of Object)(TryCast(TopAttachmentListBox.ItemsSource, List(Of ApiTypes.attachment)))
        PhotoViewer.CurrentIndex = index
        OtherApi.MyWindow1.FlyoutModernFrame1.Source = Nothing
        ' The position in the title is one-based: clicking the third of five items gives index 2
        ' and the suffix "(3/5)".
        OtherApi.MyWindow1.ShowFlyout(Position.Right, "Content/Flyouts/PhotoViewer.xaml",
                       $"{OtherApi.AttachmentToString(TryCast(PhotoViewer.Attachments.ElementAtOrDefault(index), ApiTypes.attachment))} ({index + 1}/{TopAttachmentListBox.Items.Count})", True, 0, False)
    End Sub

    Private Sub ControlAttachments_OnContextMenuOpening(sender As Object, e As ContextMenuEventArgs)
        Dim element As Object = TryCast(e.OriginalSource, FrameworkElement)?.DataContext
        ' The menu opens only over an attachment that has a properties template, which
        ' "Properties" then shows.
        If TypeOf element Is ApiTypes.attachment AndAlso New DataTemplateSelectors.AttachmentPropertiesSelector().SelectTemplate(element, Me) IsNot Nothing Then
            AttachmentPropertiesControl.attachment = element
        Else
            ' Marking the event handled stops the menu from appearing, so Properties is never
            ' offered for other targets.
            e.Handled = True
        End If
    End Sub

    Private Sub PropertiesMenuItem_OnClick(sender As Object, e As RoutedEventArgs)
        ' The flyout path ends in "#" and goes through MyExtension.AddRandomParametr before
        ' ShowFlyout gets it.
        OtherApi.MyWindow1.ShowFlyout(Position.Left, MyExtension.AddRandomParametr("Content/Flyouts/AttachmentPropertiesControl.xaml#"), My.Resources.properties, False, 0, False)
    End Sub
End Class
