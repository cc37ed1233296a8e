' Code-behind for a post view that caps long text behind a "show more" link and forwards like,
' share and comment clicks for the wall_post in its DataContext. Each button handler does nothing
' unless the DataContext is a wall_post. Sharing hands the post over through shared fields on
' SharePostDialog, which are set before the flyout opens.
Imports System.Windows
Imports FirstFloor.ModernUI.Helpers
Imports MahApps.Metro.Controls
Imports MicroVK.ApiTypes

Public NotInheritable Class PostViewControl
    Private Sub FrameworkElement_OnSizeChanged(sender As Object, e As SizeChangedEventArgs)
        ' Text taller than 150 is capped at 200; once expanded, the MaxHeight test fails, so later
        ' resizes never collapse it again.
        If Me.TextTextBlock.MaxHeight <= 250 AndAlso Me.TextTextBlock.ActualHeight > 150 Then
            Me.TextTextBlock.MaxHeight = 200
            Me.ShowMoreTextBlock.Visibility = Visibility.Visible
        End If
    End Sub

    Private Sub Hyperlink_OnClick(sender As Object, e As RoutedEventArgs)
        Me.TextTextBlock.MaxHeight = Double.PositiveInfinity
        Me.TextTextBlock.TextTrimming = TextTrimming.None
        Me.ShowMoreTextBlock.Visibility = Visibility.Collapsed
    End Sub

    Private Sub LikeButton_OnClick(sender As Object, e As RoutedEventArgs)
        Dim post As wall_post = TryCast(DataContext, wall_post)
        If post IsNot Nothing Then
            Api.Likes.LikeToggle(post.likes, post.type.CastToEnum(Of Api.Enums.LikeTypes), post.source_id, post.id)
        End If
    End Sub

    Private Sub ShareButton_OnClick(sender As Object, e As RoutedEventArgs)
        Dim post As wall_post = TryCast(DataContext, wall_post)
        If post IsNot Nothing Then
            ' For example, type "post", source_id 5, id 7 gives "wall5_7"; other types keep their
            ' own name.
            SharePostDialog.repost_object = $"{(If(post.type.ToString = "post", "wall", post.type.ToString))}{post.source_id}_{post.id}"
            SharePostDialog.wall_post1 = post
            OtherApi.MyWindow1.ShowFlyout(Position.Right, "Content/Flyouts/SharePostDialog.xaml", My.Resources.Share, False, 0, True)
        End If
    End Sub

    Private Sub CommentButton_OnClick(sender As Object, e As RoutedEventArgs)
        Dim post As wall_post = TryCast(DataContext, wall_post)
        If post IsNot Nothing Then
            NavigationManager.OpenComments(post)
        End If
    End Sub
End Class

Public Class PostWithCommentViewControl

End Class
