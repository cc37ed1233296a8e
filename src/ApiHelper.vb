' Fills display data onto API objects and converts between peer ids and query fragments. The
' Processing methods take items from a response and build id-keyed lookups of users and groups.
' They then copy names and 50-pixel photos onto comments, wall posts, friends and dialogs;
' positive ids go to users and negative ids, by absolute value, to groups. ProcessingMessages
' handles a message batch: it gathers nested attachments and forwarded messages, fetches unknown
' authors, then hands wall replies to ProcessingComments and wall posts to ProcessingWallPosts.
' MarkAllMessagesAsRead keeps _lastSentUnreadId across all calls.
Imports MicroVK.Api.Enums
Imports MicroVK.ApiTypes
Imports MicroVK.Managers
Public Class ApiHelper
    ''' <summary>
    ''' Id of the last message passed to MarkAsRead, shared by all dialogs, so a repeat call with
    ''' the same id sends nothing.
    ''' </summary>
    Private Shared _lastSentUnreadId As Integer
    ''' <summary>
    ''' Fills author and reply-target names and photos on each comment. Ids above zero are looked up
    ''' in profiles; zero and negative ids use groups by absolute value, so author -42 takes group
    ''' 42's name for both from_name and from_first_name. When profiles or groups is omitted its
    ''' dictionary stays Nothing, and ToDictionary throws on a duplicate id.
    ''' </summary>
    Public Shared Sub ProcessingComments(comments As IEnumerable(Of comment), Optional profiles As IEnumerable(Of user) = Nothing, Optional groups() As group = Nothing)
        Dim profiles_by_id = If(profiles Is Nothing, Nothing, profiles.ToDictionary(Function(profile) profile.id))
        Dim groups_by_id = If(groups Is Nothing, Nothing, groups.ToDictionary(Function(group) group.id))

        For Each item In comments
            If item.from_id > 0 Then
                item.from_name = profiles_by_id.GetSafeValue(item.from_id)?.full_name
                item.from_first_name = profiles_by_id.GetSafeValue(item.from_id)?.first_name
                item.from_photo = profiles_by_id.GetSafeValue(item.from_id)?.photo_50
            Else
                item.from_name = groups_by_id.GetSafeValue(Math.Abs(item.from_id))?.name
                item.from_first_name = groups_by_id.GetSafeValue(Math.Abs(item.from_id))?.name
                item.from_photo = groups_by_id.GetSafeValue(Math.Abs(item.from_id))?.photo_50
            End If
            ' The reply target goes by its own sign, whoever the author is.
            If item.reply_to_user > 0 Then
                item.reply_to_user_name = profiles_by_id.GetSafeValue(item.reply_to_user)?.full_name
                item.reply_to_user_first_name = profiles_by_id.GetSafeValue(item.reply_to_user)?.first_name
            Else
                item.reply_to_user_name = groups_by_id.GetSafeValue(Math.Abs(item.reply_to_user))?.name
                item.reply_to_user_first_name = groups_by_id.GetSafeValue(Math.Abs(item.reply_to_user))?.name
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sets optimized_preview for each attachment in the set, using sizes from
    ''' UpdateAttachmentWidth; types other than photo, video and doc end with an empty preview.
    ''' </summary>
    Public Shared Sub ProcessingAttacments(attachments As ApiTypes.SetDockAttachments)
        For Each attachment In attachments.attachments
            Dim preview As String = ""


            ' Must run first, because the branches below read the Width and Height set here.
            UpdateAttachmentWidth(attachment)

            If attachment.type = AttachmentsTypes.photo Then
                ' Photos get a height cap of 600 when TopAttachment holds exactly one item,
                ' otherwise 100, and the photo URL is chosen for that limited size.
                preview = attachment.photo.GetPhotoUrlForSize(New System.Windows.Size(attachment.Width, attachment.Height).LimitHeight(If(attachments.TopAttachment?.Count = 1, 600, 100), True))
            ElseIf attachment.type = AttachmentsTypes.video Then
                ' UpdateAttachmentWidth always sets a video to 400 wide, so this reaches the 640
                ' branch: photo_640, or photo_320 when that is empty. A width above 640 leaves the
                ' preview empty.
                If attachment.Width <= 130 Then
                    preview = attachment.video.photo_130
                ElseIf attachment.Width <= 320 Then
                    preview = attachment.video.photo_320
                ElseIf attachment.Width <= 640 Then
                    preview = If(attachment.video.photo_640.IsNullOrEmpty, attachment.video.photo_320, attachment.video.photo_640)
                End If
            ElseIf attachment.type = AttachmentsTypes.doc Then
                ' Docs are set to 400 wide, so photo_130 is used; a missing preview stays an empty
                ' string.
                If attachment.Width <= 100 Then
                    preview = If(attachment.doc.photo_100.IsNullOrEmpty, "", attachment.doc.photo_100)
                Else
                    preview = If(attachment.doc.photo_130.IsNullOrEmpty, "", attachment.doc.photo_130)
                End If
            End If
            attachment.optimized_preview = preview

        Next
    End Sub


    ''' <summary>
    ''' Fills source names and photos on wall posts, on the posts in their copy_history and on
    ''' friend entries. Unlike ProcessingComments, a source_id of zero counts as a user here.
    ''' </summary>
    Public Shared Sub ProcessingWallPosts(wall_posts As List(Of wall_post), Optional profiles() As user = Nothing, Optional groups() As group = Nothing)

        ' Starting with empty dictionaries keeps the lookups from running on Nothing when profiles
        ' or groups is omitted.
        Dim profiles_by_id As New Dictionary(Of Integer, user)
        Dim groups_by_id As New Dictionary(Of Integer, group)

        If profiles IsNot Nothing Then profiles_by_id = profiles.ToDictionary(Function(user) user.id)
        If groups IsNot Nothing Then groups_by_id = groups.ToDictionary(Function(group) group.id)

        ' This first pass must finish before the lookups below. It overwrites entries from profiles and
        ' groups with the authors embedded in each post.
        For Each item In wall_posts
            If item.from IsNot Nothing Then
                ' Profiles are keyed by id as given; any other from type is keyed by absolute id,
                ' matching the group lookups below.
                If item.from.type = FromTypes.profile Then
                    profiles_by_id(item.from.id) = New user With {.id = item.from.id, .first_name = item.from.first_name, .last_name = item.from.last_name, .photo = item.from.photo_50, .photo_50 = item.from.photo_50}
                Else
                    groups_by_id(Math.Abs(item.from.id)) = New group With {.id = Math.Abs(item.from.id), .name = item.from.name, .photo_50 = item.from.photo_50}
                End If
            End If
        Next

        For Each item In wall_posts
            If item.source_id >= 0 Then
                item.source_name = profiles_by_id.GetSafeValue(item.source_id)?.full_name
                item.source_photo = profiles_by_id.GetSafeValue(item.source_id)?.photo_50
            Else
                item.source_name = groups_by_id.GetSafeValue(Math.Abs(item.source_id))?.name
                item.source_photo = groups_by_id.GetSafeValue(Math.Abs(item.source_id))?.photo_50
            End If

            If item.copy_history?.Length > 0 Then
                For Each copied_post In item.copy_history
                    ' Flags each repost entry so it can be told apart from the top-level post.
                    copied_post.IsCopyHistory = True
                    If copied_post.source_id >= 0 Then
                        copied_post.source_name = profiles_by_id.GetSafeValue(copied_post.source_id)?.full_name
                        copied_post.source_photo = profiles_by_id.GetSafeValue(copied_post.source_id)?.photo_50
                    Else
                        copied_post.source_name = groups_by_id.GetSafeValue(Math.Abs(copied_post.source_id))?.name
                        copied_post.source_photo = groups_by_id.GetSafeValue(Math.Abs(copied_post.source_id))?.photo_50
                    End If
                Next
            End If

            ' Friends resolve only through profiles, including authors added by the first pass.
            If item.friends?.items?.Any Then
                For Each [friend] In item.friends?.items
                    [friend].photo = profiles_by_id.GetSafeValue([friend].user_id)?.photo_50
                    [friend].full_name = profiles_by_id.GetSafeValue([friend].user_id)?.full_name
                Next
            End If
        Next
    End Sub

    Public Shared Function GetPeerId(user_id As Integer, chat_id As Integer) As Integer
        ' Chat peers are offset by 2000000000: chat 7 gives 2000000007, and a zero chat_id returns
        ' user_id unchanged.
        Return If(chat_id = 0, user_id, 2000000000 + chat_id)
    End Function
    Public Shared Function GetFragment(user_id As Integer, chat_id As Integer) As String
        Return PeerIdToFragment(GetPeerId(user_id, chat_id))
    End Function


    Public Shared Function PeerIdToFragment(peer_id As Integer) As String
        ' Reverses GetPeerId: 2000000007 has ten digits and starts with 20, giving "chat_id=7";
        ' 12345 gives "user_id=12345", and a negative group peer such as -30 gives "user_id=-30".
        If peer_id.ToString.Length = 10 AndAlso peer_id.ToString.StartsWith("20", StringComparison.Ordinal) Then
            Return "chat_id=" & (peer_id - 2000000000)
        Else
            Return "user_id=" & peer_id
        End If
    End Function

    Public Shared Function PeerIdToUserId(peer_id As Integer) As Integer
        ' Parses the fragment back, so a chat peer yields whatever GetIntParametr returns for an
        ' absent user_id; PeerIdToChatId mirrors this for chats.
        Return PeerIdToFragment(peer_id).GetIntParametr("user_id")
    End Function

    Public Shared Function PeerIdToChatId(peer_id As Integer) As Integer
        Return PeerIdToFragment(peer_id).GetIntParametr("chat_id")
    End Function

    Public Shared Sub MarkAllMessagesAsRead(userId As Integer, chatId As Integer)
        ' Dialogs are looked up under the user id as text, or "c" plus the chat id, so chat 3 uses
        ' "c3".
        Dim key As String = If(chatId = 0, userId.ToString(), "c" & chatId)
        If key Is Nothing Then Return
        Dim dialog = MessagesManager.MessagesManager.GetDialogForKey(key)
        If dialog Is Nothing Then Return
        With dialog
            If .items Is Nothing Then Return
            ' The local unread count is cleared before any check, even when no request is sent
            ' below.
            .unread = 0
            Dim unreadId As Integer = 0
            ' Walks back from the last item until it meets a read or outgoing message, so unreadId
            ' ends as the first message of the trailing unread incoming run: items 10 (read), 11,
            ' 12 give 11.
            For index As Integer = .items.Count - 1 To 0 Step -1
                Dim message = .items(index)
                If message.read_state OrElse message.out Then
                    Exit For
                End If
                unreadId = message.id
            Next

            ' Nothing is sent when the list does not end with an unread incoming message, or when
            ' the same id was sent last time from any dialog.
            If unreadId <= 0 OrElse unreadId = _lastSentUnreadId Then Return
            _lastSentUnreadId = unreadId
            MicroVK.Api.Messages.MarkAsRead(GetPeerId(userId, chatId), "", unreadId.ToString())

        End With
    End Sub


    Public Shared Sub MarkAsReadById(peerId As Integer, messageId As Integer)
    End Sub



    ''' <summary>
    ''' Sets the display size for each listed attachment type. Photos take their own dimensions and
    ''' are flagged isOld when either is zero; types not listed keep their current size.
    ''' </summary>
    Friend Shared Sub UpdateAttachmentWidth(attachment As attachment)
        If attachment.type = AttachmentsTypes.photo Then
            attachment.Width = attachment.photo.width
            attachment.Height = attachment.photo.height
            If attachment.Width = 0 OrElse attachment.Height = 0 Then
                attachment.isOld = True
            End If
        ElseIf attachment.type = AttachmentsTypes.sticker Then
            attachment.Width = 130
            attachment.Height = 130
        ElseIf attachment.type = AttachmentsTypes.gift Then
            attachment.Width = 258
            attachment.Height = 258
        ElseIf attachment.type = AttachmentsTypes.video Then
            attachment.Width = 400
            attachment.Height = 300
        ElseIf attachment.type = AttachmentsTypes.doc Then
            attachment.Width = 400
            attachment.Height = 50
        ElseIf attachment.type = AttachmentsTypes.wall Then
            attachment.Width = 400
            attachment.Height = 50
        End If
    End Sub


    Public Shared Sub ProcessingDialogs(dialogs As IEnumerable(Of dialog))
        If dialogs Is Nothing Then Return
        For Each dialog In dialogs
            ' A dialog without a message is skipped before the user lookup.
            If dialog?.message IsNot Nothing AndAlso dialog.message.chat_id = 0 AndAlso UserManager.Contains(dialog.message.user_id) Then
                dialog.verified = UserManager.GetUser(dialog.message.user_id).verified
            End If
        Next
    End Sub

    ''' <summary>
    ''' Prepares a message batch for display: collects nested attachments and forwarded messages,
    ''' requests missing authors, and fills wall replies and wall posts. A Nothing result does
    ''' nothing.
    ''' </summary>
    Public Shared Async Function ProcessingMessages(result As vk_list) As Task
        If result Is Nothing Then Return
        Dim attachments As New List(Of attachment)
        Dim fwd_messages As New List(Of ApiTypes.message)
        For Each message In result.items
            If message.attachments IsNot Nothing Then
                message.attachments.ForEach(Sub(attachment) VKExtension.AttachmentsDescendants(attachment, attachments))
            End If
            If message.fwd_messages IsNot Nothing Then
                message.fwd_messages.ForEach(Sub(fwd_message) VKExtension.FwdMessagesDescendants(fwd_message, fwd_messages))
            End If
        Next

        ' The author lookup for wall replies happens only inside this branch, so a batch without
        ' forwarded messages fetches no comment authors.
        If fwd_messages.Any Then
            fwd_messages.ForEach(Sub(message)
                                     ' Attachments of forwarded messages join the same list, so
                                     ' wall replies and posts inside forwards are processed too.
                                     message?.attachments?.ForEach(Sub(attachment) VKExtension.AttachmentsDescendants(attachment, attachments))
                                 End Sub)
            'чето для фиксации фвдов с вложениями
            fwd_messages = fwd_messages.
                Where(Function(message)
                          ' Keeps only forwarded messages whose author is in neither UserManager
                          ' nor this response's profiles or groups.
                          If message.user_id > 0 Then
                              Return Not UserManager.Contains(message.user_id) AndAlso result.profiles?.Any(Function(user) user.id = message.user_id) = False
                          Else
                              Return Not UserManager.ContainsGroup(message.user_id) AndAlso result.groups?.Any(Function(group) group.id = Math.Abs(message.user_id)) = False
                          End If
                      End Function).ToList
            Dim author_ids = ""
            ' Ids are comma-joined, so authors 15 and -3 give "15,-3".
            If fwd_messages.Any Then author_ids = String.Join(",", fwd_messages.Select(Function(message) message.user_id.ToString))

            Dim comments_from = attachments.Where(
                Function(attachment)
                    ' Same unknown-author filter as above, applied to wall_reply attachments;
                    ' attachments without a wall reply are dropped.
                    If attachment.wall_reply IsNot Nothing Then
                        If attachment.wall_reply.from_id > 0 Then
                            Return Not UserManager.Contains(attachment.wall_reply.from_id) AndAlso result.profiles?.Any(Function(user) user.id = attachment.wall_reply.from_id) = False
                        Else
                            Return Not UserManager.ContainsGroup(attachment.wall_reply.from_id) AndAlso result.groups?.Any(Function(group) group.id = Math.Abs(attachment.wall_reply.from_id)) = False
                        End If
                    Else
                        Return False
                    End If
                End Function).Select(Function(attachment) attachment.wall_reply).ToList

            If comments_from.Any Then
                ' The comma keeps the two id lists apart: "15,-3" plus reply author 42 becomes
                ' "15,-3,42".
                If author_ids.Length > 0 Then author_ids &= ","
                author_ids &= String.Join(",", comments_from.Select(Function(x) x.from_id))
                ' Replies whose authors needed fetching are marked compact.
                comments_from.ForEach(Sub(x) x.isCompact = True)
            End If

            If author_ids.Any Then
                ' One Users.Get call with photo_50 covers all missing authors, and its result is
                ' added to UserManager before the replies are filled.
                Dim result_user = Await Api.Users.Get(author_ids, "photo_50")
                If result_user IsNot Nothing Then
                    UserManager.AddRange(result_user)

                    If comments_from IsNot Nothing AndAlso
                        comments_from.Any Then
                        ' Only the fetched users are passed, with no groups, so the comment
                        ' lookups run against this response alone.
                        ApiHelper.ProcessingComments(comments_from, result_user, Nothing)
                    End If
                End If
            End If
        End If


        ' Runs for every batch, outside the forwarded-message branch.
        Dim wall_posts = attachments.Where(Function(attachment) attachment.wall IsNot Nothing).Select(Function(attachment) attachment.wall).ToList
        If wall_posts.Any Then
            For Each post In wall_posts
                post.IsMessage = True
            Next
            ' No profiles or groups are passed, so names come only from each post's embedded from
            ' author.
            ApiHelper.ProcessingWallPosts(wall_posts, Nothing, Nothing)
        End If
    End Function
End Class
