' Shares a wall post from a flyout dialog in one of three ways: a repost to the user's own wall, a
' repost to a chosen community, or a private message to picked friends. The shared fields must be
' set before the share button is clicked. After a successful repost, the counts returned by the
' server are written back into wall_post1. Initialization hides the send-related parts of
' SendControl1 so that the dialog's own share button drives sending.
Imports System.Windows
Imports MicroVK.Api

''' <summary>
''' Логика взаимодействия для SharePostDialog.xaml
''' </summary>
Public NotInheritable Class SharePostDialog

    ''' <summary>
    ''' Shared state set from outside the dialog; passed as the object to both Wall.Repost and
    ''' Messages.Send.
    ''' </summary>
    Public Shared repost_object As String
    ''' <summary>
    ''' Post whose repost and like counters are updated in place after a successful repost.
    ''' </summary>
    Public Shared wall_post1 As ApiTypes.wall_post

    Private Sub SendAPrivateMessageRadioButton_OnChecked(sender As Object, e As RoutedEventArgs)

    End Sub

    Private Sub FriendSelectControl1_OnIsVisibleChanged(sender As Object, e As DependencyPropertyChangedEventArgs)
        ' Checks the dialog's IsVisible and switches the friend picker to Users mode, so private
        ' messages go to users.
        If (IsVisible AndAlso Not FriendSelectControl1.Mode = FriendSelectControl.FriendSelectMode.Users) Then
            FriendSelectControl1.Mode = FriendSelectControl.FriendSelectMode.Users
        End If
    End Sub

    Private Async Sub ShareButton_OnClick(sender As Object, e As RoutedEventArgs)
        Dim repostResponse As Wall.WallPostResponse = Nothing
        If FriendsAndSubscribersRadioButton.IsChecked = True Then
            repostResponse = Await Wall.Repost(repost_object, SendControl1.GetText(False), "")
        ElseIf SubscribersCommunityRadioButton.IsChecked = True Then
            ' If no group is selected, TryCast gives Nothing and the null-conditional passes
            ' Nothing as the group id.
            repostResponse = Await Wall.Repost(repost_object, SendControl1.GetText(False), (TryCast(GroupSelectControl1.GroupsComboBox.SelectedItem, ApiTypes.group)?.id.ToString()))
        ElseIf SendAPrivateMessageRadioButton.IsChecked = True Then
            ' Comma-joins the ids of every picked friend, for example ids 5 and 9 give "5,9".
            Dim Users As String = String.Join(",", FriendSelectControl1.FriendDictionary.Select(Function(pair) pair.Value.id.ToString()))
            Await Api.Messages.Send("", SendControl1.GetText(False), repost_object, "", Users, "")
        End If
        ' repostResponse stays Nothing on the private-message path, so a Nothing result counts as
        ' false and only a successful wall repost updates the counters.
        If (repostResponse?.success = 1) Then
            wall_post1.reposts.count = repostResponse?.reposts_count
            wall_post1.reposts.user_reposted = True
            wall_post1.likes.count = repostResponse?.likes_count
        End If
        ' Runs after whichever branch ran, including when no option is checked.
        OtherApi.MyWindow1.Flyout1.IsOpen = False
    End Sub

    Private Sub SharePostDialog_OnInitialized(sender As Object, e As EventArgs)
        SendControl1.Type = SendControl.SendControlType.Repost
        SendControl1.SendButton1.Visibility = Visibility.Collapsed
        SendControl1.SendSettingButton.Visibility = Visibility.Collapsed
        SendControl1.AddAttachmentButton.Visibility = Visibility.Collapsed
        SendControl1.SeparatorRectangle1.Visibility = Visibility.Collapsed
    End Sub
End Class
