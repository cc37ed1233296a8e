Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Imports System.Windows
Imports FirstFloor.ModernUI.Windows
Imports MicroVK.types
Partial Public Class ControlDialog
    Implements IContent
    Public Property UserDialogUd1 As String 'ИД пользователя для отправки сообщения
    Public Property chat_id As String 'ИД чата для отправки сообщения

    ''' <summary>
    ''' A fragment whose first character is "u" opens a user dialog. Anything else opens a chat. The
    ''' ID is the text after the first "=".
    ''' </summary>
    Private Async Sub ControlDialog_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        Dim ID As String = Me.Fragment.Split("="c)(1)

        Api.Publiclistbox1 = ListBox1

        If Me.Fragment(0) = "u" Then
            Me.UserDialogUd1 = ID
            Me.Tag = "user_id=" + ID
            Me.chat_id = ""
            ' History is fetched only while the cached items are Nothing. Later loads reuse the
            ' collection. Chat entries are keyed "c" + ID, so they stay apart from user IDs.
            If IsNothing(messages.MessageList1.Item(ID).items) Then
                Dim bv As vk_list = Await messages.GetHistory(Me.Fragment)
                Dim vvd As vk_list = bv
                messages.MessageList1.Item(ID).items = New ObjectModel.ObservableCollection(Of message)
                messages.MessageList1.Item(ID).unread = vvd.unread
                For Each ion As message In vvd.items
                    ' Inserting at index 0 reverses the received order.
                    messages.MessageList1.Item(ID).items.Insert(0, ion)
                    ' The ContainsKey check keeps Add from throwing on an id that is already
                    ' recorded.
                    If messages.BadDictionaryMessages1.ContainsKey(ion.id) = False And ion.read_state = False Then
                        messages.BadDictionaryMessages1.Add(ion.id, ion)
                    End If
                Next
            End If
            messages.MessageList1.Item(ID).ListBoxDialog = ListBox1
            ListBox1.ItemsSource = messages.MessageList1.Item(ID).items
        Else
            Me.UserDialogUd1 = ""
            Me.chat_id = ID
            Me.Tag = "chat_id=" + ID
            If IsNothing(messages.MessageList1.Item("c" + ID).items) Then
                Dim bv As vk_list = Await messages.GetHistory(Me.Fragment)
                Dim vvd As vk_list = bv
                messages.MessageList1.Item("c" + ID).items = New ObjectModel.ObservableCollection(Of message)
                messages.MessageList1.Item("c" + ID).unread = vvd.unread
                For Each ion As message In vvd.items
                    messages.MessageList1.Item("c" + ID).items.Insert(0, ion)
                    If messages.BadDictionaryMessages1.ContainsKey(ion.id) = False And ion.read_state = False Then
                        messages.BadDictionaryMessages1.Add(ion.id, ion)
                    End If
                Next
            End If
            messages.MessageList1.Item("c" + ID).ListBoxDialog = ListBox1
            ListBox1.ItemsSource = messages.MessageList1.Item("c" + ID).items
        End If

        ' The dialog opens at the bottom, where the last inserted message sits.
        If Not IsNothing(CType(GetScrollViewer(ListBox1), ScrollViewer)) Then
            CType(GetScrollViewer(ListBox1), ScrollViewer).ScrollToBottom()
        End If

    End Sub

    Private Async Sub ScrollViewer_ScrollChanged(sender As Object, e As ScrollChangedEventArgs)
        Dim scrollViewer As ScrollViewer, scrollbar As Object
        scrollViewer = CType(e.OriginalSource, ScrollViewer)
        scrollViewer.ApplyTemplate()
        scrollbar = scrollViewer.Template.FindName("PART_VerticalScrollBar", scrollViewer)
        Dim scrollbar1 As System.Windows.Controls.Primitives.ScrollBar = CType(scrollbar, System.Windows.Controls.Primitives.ScrollBar)

        ' While isScroll is set, any growth in content height keeps the view at the end.
        If e.ExtentHeightChange > 0 And Me.isScroll Then
            scrollViewer.ScrollToEnd()
        End If
        ' VerticalChange <> 0 ignores changes in content height alone. Clearing isScroll stops the
        ' older messages inserted at the top from jumping the view to the end.
        If scrollbar1.Value = scrollbar1.Minimum And e.VerticalChange <> 0 Then

            Me.isScroll = False
            If Me.UserDialogUd1 <> "" Then
                ' A nonzero count means item 0 exists. Its id anchors the request for older
                ' messages.
                If messages.MessageList1.Item(Me.UserDialogUd1).items.Count Then
                    Dim bv As vk_list = Await messages.GetHistory("user_id=" + Me.UserDialogUd1, messages.MessageList1.Item(Me.UserDialogUd1).items.Item(0).id.ToString)
                    Dim vvd As vk_list = bv

                    ' The first returned item is skipped. Only the rest are inserted.
                    Dim ion1 As IEnumerable(Of message) = vvd.items.Skip(1)
                    messages.MessageList1.Item(Me.UserDialogUd1).unread = vvd.unread
                    For Each ion As message In ion1
                        messages.MessageList1.Item(Me.UserDialogUd1).items.Insert(0, ion)
                    Next
                    ' Index 19 is a fixed offset. If 19 messages were inserted, it is the message
                    ' that was previously at the top.
                    If messages.MessageList1.Item(Me.UserDialogUd1).items.Count > 19 Then Me.ListBox1.ScrollIntoView(messages.MessageList1.Item(Me.UserDialogUd1).items.Item(19))
                End If
            Else
                If messages.MessageList1.Item("c" + Me.chat_id).items.Count Then
                    Dim bv As vk_list = Await messages.GetHistory("chat_id=" + Me.chat_id, messages.MessageList1.Item("c" + Me.chat_id).items.Item(0).id.ToString)
                    Dim vvd As vk_list = bv

                    Dim ion1 As IEnumerable(Of message) = vvd.items.Skip(1)
                    messages.MessageList1.Item("c" + Me.chat_id).unread = vvd.unread
                    For Each ion As message In ion1
                        messages.MessageList1.Item("c" + Me.chat_id).items.Insert(0, ion)
                    Next
                    If messages.MessageList1.Item("c" + Me.chat_id).items.Count > 19 Then Me.ListBox1.ScrollIntoView(messages.MessageList1.Item("c" + Me.chat_id).items.Item(19))
                End If
            End If


        ElseIf scrollbar1.Value = scrollbar1.Maximum And e.VerticalChange <> 0 Then
            ' Reaching the bottom turns following new messages back on.
            Me.isScroll = True
        End If
    End Sub

End Class
