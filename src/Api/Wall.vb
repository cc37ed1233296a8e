' Thin async wrappers for the wall.* API methods: each one puts its arguments into a two-column
' array of name/value pairs and passes it, with the method name and False, to
' MicroVkApi.GetResponse. Free-text messages are URL-encoded first, while attachments and ids are
' passed as given. GetById and GetComments also hand the returned items, profiles and groups to
' ApiHelper before returning the items list. GetById then sets each post's source_name from those
' profiles and groups.
Imports MicroVK.ApiTypes

Namespace Api
Class Wall
    ''' <summary>
    ''' Result shape shared by Post and Repost.
    ''' </summary>
    Public Class WallPostResponse
        Public Property success As Integer
        Public Property post_id As Integer
        Public Property reposts_count As Integer
        Public Property likes_count As Integer
    End Class

    '{"response":{"comment_id":2117,"not_saved":1}}
    Public Shared Async Function CreateComment(owner_id As Int32, post_id As Int32,
                                            Optional ByVal message As String = "", Optional ByVal reply_to_comment As Int32 = Nothing, Optional ByVal attachments As String = "", Optional ByVal sticker_id As String = "", Optional ByVal from_group As String = "") As Task(Of CommentId)
        ' Int32 optionals that default to Nothing hold 0, so an omitted reply_to_comment goes
        ' through ToEmptyStringIfZero as 0.
        Return Await MicroVkApi.GetResponse(Of CommentId)("wall.createComment", New String(,) {
                    {"owner_id", owner_id.ToString()},
                    {"post_id", post_id.ToString()},
                    {"message", message.UrlEncode},
                    {"reply_to_comment", reply_to_comment.ToEmptyStringIfZero()},
                    {"attachments", attachments},
                    {"sticker_id", sticker_id},
                    {"from_group", from_group}
                    }, False)
    End Function

    Public Shared Async Function [Get](owner_id As String) As Task(Of ExVKList(Of wall_post))
        ' Count is fixed at 100. Unlike GetById, the items get no ApiHelper processing and no
        ' source_name.
        Return Await MicroVkApi.GetResponse(Of ExVKList(Of wall_post))("wall.get", New String(,) {
                    {"count", "100"},
                    {"extended", "1"},{"owner_id", owner_id}
                    }, False)
    End Function

    Public Shared Async Function GetById(posts As String) As Task(Of List(Of wall_post))
        Dim data = Await MicroVkApi.GetResponse(Of ExVKList(Of wall_post))("wall.getById", New String(,) {
                    {"posts", posts},
                    {"extended", "1"}
                    }, False)
        ' If GetResponse returns Nothing or an answer without items, so does this method.
        If data?.items Is Nothing Then Return Nothing
        ApiHelper.ProcessingWallPosts(data.items?.ToList(), data.profiles, data.groups)
        ' ToDictionary throws if two profiles share an id. When profiles is Nothing, the
        ' dictionary is Nothing and the lookup below gives a Nothing source_name.
        Dim profilesDict = data.profiles?.ToDictionary(Function(profile) profile.id)
        Dim groupsDict = data.groups?.ToDictionary(Function(group) group.id)
        For Each wallPost In data?.items
            ' A positive from_id is looked up among profiles. Any other value is negated and
            ' looked up among groups, so -15 finds group 15, and 0 looks for group 0.
            If wallPost.from_id > 0 Then
                wallPost.source_name = profilesDict?.GetSafeValue(wallPost.from_id)?.full_name
            Else
                wallPost.source_name = groupsDict?.GetSafeValue(-wallPost.from_id)?.name
            End If
        Next
        Return data?.items
    End Function

    Public Shared Async Function GetComments(owner_id As String, post_id As String,
                                             Optional ByVal offset As Int32 = Nothing, Optional ByVal start_comment_id As Int32 = Nothing,
                                             Optional ByVal count As Int32 = 50) As Task(Of List(Of comment))
        ' Count defaults to 50. Offset and start_comment_id default to 0 and go through
        ' ToEmptyStringIfZero like count.
        Dim data = Await MicroVkApi.GetResponse(Of ExVKList(Of comment))("wall.getComments", New String(,) {
                    {"owner_id", owner_id},
                    {"post_id", post_id},
                    {"offset", offset.ToEmptyStringIfZero()},
                    {"start_comment_id", start_comment_id.ToEmptyStringIfZero()},
                    {"extended", "1"},
                    {"need_likes", "1"},
                    {"count", count.ToEmptyStringIfZero()}
                    }, False)
        ' Only a Nothing answer is caught here, so data.items may still be Nothing when passed to
        ' ProcessingComments.
        If data Is Nothing Then Return Nothing
        ApiHelper.ProcessingComments(data.items, data.profiles, data.groups)
        Return data?.items
    End Function

    Public Shared Async Function Post(message As String, attachments As String) As Task(Of WallPostResponse)
        ' Only message and attachments are sent, with no owner or group id.
        Return Await MicroVkApi.GetResponse(Of WallPostResponse)("wall.post", New String(,) {
                    {"message", message.UrlEncode()},
                    {"attachments", attachments}
                    }, False)
    End Function

    ''' <summary>
    ''' The object parameter is bracketed because Object is a keyword. An omitted group_id is sent
    ''' as an empty string.
    ''' </summary>
    Public Shared Async Function Repost([object] As String, message As String, Optional ByVal group_id As String = "") As Task(Of WallPostResponse)
        Return Await MicroVkApi.GetResponse(Of WallPostResponse)("wall.repost", New String(,) {
                    {"object", [object]},
                    {"message", message.UrlEncode()},
                    {"group_id", group_id}
                    }, False)
    End Function

    Public Shared Async Function Edit(owner_id As String, post_id As String, message As String, attachments As String) As Task(Of Integer)
        ' The answer is read as a bare Integer rather than an object.
        Return Await MicroVkApi.GetResponse(Of Integer)("wall.edit", New String(,) {
                    {"owner_id", owner_id},
                    {"post_id", post_id},{"message", message.UrlEncode()},
                    {"attachments", attachments}
                    }, False)
    End Function
End Class
End Namespace
