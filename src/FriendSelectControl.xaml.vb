' A WPF control that lets the user tick people in a list box, keeping each ticked entry in
' FriendDictionary and showing the count in SelectedCountRun. Typing in TextBox1 restarts a 500 ms
' DispatcherTimer. When it fires in Users mode, search hints replace the list. Becoming visible
' attaches the tick handler and, if NeedLoadDataOnStartup is set, loads either the friend list or
' the current selection. Checkbox clicks update the dictionary and raise CheckedFriend or
' UnCheckedFriend, while SetSelectedUsers and ClearSelectedUsers let callers preload or reset the
' selection.
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports FirstFloor.ModernUI
Imports MicroVK.ApiTypes

Public Class FriendSelectControl
    Public FriendsList1 As ObservableCollection(Of UserSelect)

    ''' <summary>
    ''' Holds the ticked entries, keyed by chat_id when it is positive and by id otherwise;
    ''' SetSelectedUsers may replace this instance.
    ''' </summary>
    Public FriendDictionary As New Dictionary(Of Integer, UserSelect)

    ''' <summary>
    ''' Debounces typing: each keystroke stops and restarts the timer, so a tick only follows a 500
    ''' ms pause.
    ''' </summary>
    Private ReadOnly _timer1 As New System.Windows.Threading.DispatcherTimer() With {.Interval = New TimeSpan(0, 0, 0, 0, 500)}

    Public Enum FriendSelectMode
        Friends
        Users
    End Enum

    Public Property Mode As FriendSelectMode

    Public Event CheckedFriend()
    Public Event UnCheckedFriend()

    Private _NeedLoadDataOnStartup As Boolean

    Public ListId As Integer

    Public ReadOnly Property SelectedUser As UserSelect
        Get
            Return TryCast(FriendsViewListBox1.SelectedItem, UserSelect)
        End Get
    End Property

    Public Property NeedLoadDataOnStartup As Boolean
        Get
            Return Me._NeedLoadDataOnStartup
        End Get
        Set(value As Boolean)
            Me._NeedLoadDataOnStartup = value
        End Set
    End Property

    Private Sub TextBox1_OnTextChanged(sender As Object, e As TextChangedEventArgs)
        ' Clearing the box starts no search and leaves the current list and ring state as they
        ' are.
        If TextBox1.Text.IsNullOrEmpty() Then Return
        _timer1.Stop()
        _timer1.Start()
        ModernProgressRing1.Visibility = Visibility.Visible
    End Sub

    Private Sub FriendsViewListBox1_OnPreviewMouseUp(sender As Object, e As MouseButtonEventArgs)

    End Sub

    Private Sub FriendsViewListBox1_OnChecked(e As RoutedEventArgs)
        ' The checkbox carries its UserSelect in Tag; either cast failing yields Nothing, so the
        ' dictionary is untouched but the event is still raised.
        Dim userSelect = TryCast((TryCast(e.OriginalSource, CheckBox))?.Tag, UserSelect)
        FriendsViewListBox1.SelectedItem = userSelect
        If userSelect IsNot Nothing Then
            ' Indexer assignment overwrites, so checking an entry already present does not throw;
            ' with chat_id 0 and id 42 the key is 42.
            FriendDictionary(If(userSelect.chat_id > 0, userSelect.chat_id, userSelect.id)) = userSelect
            SelectedCountRun.Text = FriendDictionary.Count.ToString()
        End If
        RaiseEvent CheckedFriend()
    End Sub

    Private Sub FriendsViewListBox1_OnUnchecked(e As RoutedEventArgs)
        Dim userSelect = TryCast((TryCast(e.OriginalSource, CheckBox))?.Tag, UserSelect)
        FriendsViewListBox1.SelectedItem = userSelect
        If userSelect IsNot Nothing Then
            ' Keyed as SetSelectedUsers keys them: chat_id when positive, otherwise id.
            FriendDictionary.Remove(If(userSelect.chat_id > 0, userSelect.chat_id, userSelect.id))
            SelectedCountRun.Text = FriendDictionary.Count.ToString()
        End If
        RaiseEvent UnCheckedFriend()
    End Sub

    Private Sub Hyperlink_OnClick(sender As Object, e As RoutedEventArgs)
        ' Shows a snapshot of only the ticked entries; later changes to the dictionary do not
        ' refresh this list.
        FriendsViewListBox1.ItemsSource = FriendDictionary.Values.ToList()
    End Sub

    Public Sub SetSelectedUsers(users As List(Of UserSelect))
        If users IsNot Nothing Then
            FriendsViewListBox1.ItemsSource = users
            ' ToDictionary throws if two entries produce the same key.
            FriendDictionary = users.ToDictionary(Function(select1) If(select1.chat_id > 0, select1.chat_id, select1.id))
        Else
            FriendsViewListBox1.ItemsSource = Nothing
            FriendDictionary.Clear()
        End If
        SelectedCountRun.Text = FriendDictionary.Count.ToString()
    End Sub

    ''' <summary>
    ''' Each user is wrapped with True in the flag that the other constructor calls fill from
    ''' dictionary membership.
    ''' </summary>
    Public Sub SetSelectedUsers(users As ObservableCollection(Of user))
        If users Is Nothing Then Return
        SetSelectedUsers((From user In users
                         Select New UserSelect(user.id, user.first_name, user.last_name, user.photo_50, True)).ToList())
    End Sub

    Public Sub ClearSelectedUsers()
        FriendsViewListBox1.ItemsSource = Nothing
        FriendDictionary.Clear()
        SelectedCountRun.Text = FriendDictionary.Count.ToString()
    End Sub

    Private Sub FriendsViewListBox1_OnClick(sender As Object, e As RoutedEventArgs)
        ' IsChecked is read after the click has toggled it, so it gives the new state.
        If TryCast(e.OriginalSource, CheckBox).IsChecked.GetValueOrDefault() Then
            FriendsViewListBox1_OnChecked(e)
        Else
            FriendsViewListBox1_OnUnchecked(e)
        End If
    End Sub

    Private Sub FriendsViewListBox1_OnInitialized(sender As Object, e As EventArgs)

    End Sub

    Private Async Sub timer1_Tick(sender As Object, e As EventArgs)
        ' Stopping first makes each pause produce one search, not a repeating one.
        _timer1.Stop()
        Select Case Mode
            Case FriendSelectMode.Users
                Dim listBox = FriendsViewListBox1
                ' Only hints carrying a profile are kept, and each is flagged from the dictionary
                ' by profile id; a Nothing result clears the list.
                listBox.ItemsSource = (Await Api.Search.GetHints(TextBox1.Text, "1", New Api.Enums.GetHintsFilters() {Api.Enums.GetHintsFilters.friends, Api.Enums.GetHintsFilters.mutual_friends}, 50, Nothing))?.
                                      Where(Function(hints) hints.profile IsNot Nothing).
                                      Select(Function(hints) New UserSelect(hints.profile.id, hints.profile.first_name, hints.profile.last_name,
                                                                            hints.profile.photo_50,
                                                                            FriendDictionary.ContainsKey(hints.profile.id)))
        End Select
        ' Runs in every mode, so the ring is also hidden in Friends mode, where no search is made.
        ModernProgressRing1.Visibility = Visibility.Hidden
    End Sub

    Private Async Sub FriendSelectControl_OnIsVisibleChanged(sender As Object, e As DependencyPropertyChangedEventArgs)
        If Not IsVisible OrElse ModernUIHelper.IsInDesignMode Then Return
        ' Removing before adding keeps repeated visibility changes from attaching the handler more
        ' than once.
        RemoveHandler _timer1.Tick, AddressOf timer1_Tick
        AddHandler _timer1.Tick, AddressOf timer1_Tick
        If NeedLoadDataOnStartup Then

            ' With nothing selected, the full friend list is fetched; otherwise only the selection
            ' is shown.
            If FriendDictionary.Count = 0 Then
                Dim listBox = FriendsViewListBox1
                listBox.ItemsSource = (Await Api.Friends.Get("", "", "", New Api.Enums.fields() {Api.Enums.fields.photo_50}, "", 0, "hints"))?.
                                      items.Select(Function(user) New UserSelect(user.id, user.first_name, user.last_name, user.photo_50,
                                                                                 FriendDictionary.ContainsKey(user.id)))
            Else
                FriendsViewListBox1.ItemsSource = FriendDictionary.Values.ToList()
            End If
        End If
        SelectedCountRun.Text = FriendDictionary.Count.ToString()
    End Sub

    ''' <summary>
    ''' Reloads the whole friend list, flagging each user as ticked if its id is a key in the
    ''' dictionary.
    ''' </summary>
    Private Async Sub AllHyperlink_OnClick(sender As Object, e As RoutedEventArgs)
        Dim listBox = FriendsViewListBox1
        listBox.ItemsSource = (Await Api.Friends.Get("", "", "", New Api.Enums.fields() {Api.Enums.fields.photo_50}, "", 0, "hints"))?.
                              items.Select(Function(user) New UserSelect(user.id, user.first_name, user.last_name, user.photo_50,
                                                                         FriendDictionary.ContainsKey(user.id)))
    End Sub
End Class
