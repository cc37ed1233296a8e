Imports MicroVK
Imports MicroVK.Api.Enums
Imports MicroVK.ApiTypes

''' <summary>
''' Extended replies of the API read into the ApiTypes classes and completed by ApiHelper: authors'
''' names and photos, reply targets, reposted copies, the attachment split and the peer-id rules.
''' </summary>
Public Class ApiHelperTests
    ''' <summary>
    ''' One user profile with id 1 and one group with id 5. The items refer to the group by the
    ''' negative id -5, so every author and reply target in these tests resolves from these two
    ''' lists.
    ''' </summary>
    Private Const Authors As String = """profiles"":[{""id"":1,""first_name"":""Иван"",""last_name"":""Петров"",""photo_50"":""u1.jpg""}]," &
                                      """groups"":[{""id"":5,""name"":""Клуб"",""photo_50"":""g5.jpg""}]"

    ''' <summary>
    ''' Wraps the given items array and the shared author lists into an extended response envelope
    ''' and deserializes it. It blocks on the task's Result. The count is always 2, whatever the
    ''' items hold.
    ''' </summary>
    Private Shared Function Read(Of T)(items As String) As ExVKList(Of T)
        Dim json = "{""response"":{""count"":2,""items"":" & items & "," & Authors & "}}"
        Return MyJsonConvert.DeserializeObjectAsync(Of VKResponse(Of ExVKList(Of T)))(json).Result.response
    End Function

    <Fact>
    Public Sub CommentsGetAuthorsAndReplyTargetsOfEitherKind()
        ' The two comments point at each other: the user's comment replies to the group (-5), and
        ' the group's comment replies to the user (1). Both kinds of author and both kinds of
        ' reply target are therefore covered.
        Dim data = Read(Of comment)("[{""id"":10,""from_id"":1,""text"":""a"",""reply_to_user"":-5}," &
                                      "{""id"":11,""from_id"":-5,""text"":""b"",""reply_to_user"":1}]")
        ' The names and photos are written in place onto the deserialized items, so the assertions
        ' read them back from the same objects.
        ApiHelper.ProcessingComments(data.items, data.profiles, data.groups)

        Dim fromUser = data.items(0), fromGroup = data.items(1)
        Assert.Equal("Иван Петров", fromUser.from_name)
        Assert.Equal("u1.jpg", fromUser.from_photo)
        ' A negative reply target is looked up among the groups, giving the group's name.
        Assert.Equal("Клуб", fromUser.reply_to_user_name)
        Assert.Equal("Клуб", fromGroup.from_name)
        Assert.Equal("g5.jpg", fromGroup.from_photo)
        Assert.Equal("Иван Петров", fromGroup.reply_to_user_name)
        ' For a user reply target the first name is also filled in on its own.
        Assert.Equal("Иван", fromGroup.reply_to_user_first_name)
    End Sub

    <Fact>
    Public Sub WallPostsGetAuthorsAndEveryCopyIsMarked()
        ' The first post is a group post holding two reposted copies, one by the user and one by
        ' the group. The second post's author (id 9) is in neither list and comes only in its
        ' embedded from object.
        Dim data = Read(Of wall_post)("[{""id"":3,""from_id"":-5,""owner_id"":-5,""date"":1500000000,""text"":""repost"",""copy_history"":[" &
                                        "{""id"":7,""from_id"":1,""owner_id"":1,""post_type"":""post""}," &
                                        "{""id"":8,""from_id"":-5,""owner_id"":-5,""post_type"":""post""}]}," &
                                      "{""id"":4,""from_id"":9,""from"":{""id"":9,""first_name"":""Анна"",""last_name"":""Б"",""photo_50"":""u9.jpg"",""type"":""profile""}}]")
        ApiHelper.ProcessingWallPosts(data.items, data.profiles, data.groups)

        Dim post = data.items(0)
        Assert.Equal("Клуб", post.source_name)
        Assert.Equal("g5.jpg", post.user.photo_50)
        ' The date field is a formatted string built from Unix seconds. It is parsed back and
        ' compared with the same instant, built as a DateTime and converted to local time.
        Assert.Equal(TimeZone.CurrentTimeZone.ToLocalTime(New DateTime(2017, 7, 14, 2, 40, 0)), Date.Parse(post.date))
        ' The copies resolve their names and photos from the same lists and keep their order.
        Assert.Equal({"Иван Петров", "Клуб"}, post.copy_history.Select(Function(c) c.name))
        Assert.Equal({"u1.jpg", "g5.jpg"}, post.copy_history.Select(Function(c) c.source_photo))
        Assert.True(post.copy_history.All(Function(c) c.IsCopyHistory))
        ' An author that comes only inside the post (a wall attachment of a message).
        Assert.Equal("Анна Б", data.items(1).source_name)
    End Sub

    <Fact>
    Public Sub AttachmentsAreSplitAndGetAPreviewForTheirSize()
        ' Seven attachments: a photo, a doc of type 3, a doc of type 1, an audio, a video, a
        ' sticker and a gift.
        Dim json = "{""id"":1,""from_id"":1,""attachments"":[" &
            "{""type"":""photo"",""photo"":{""id"":1,""width"":1280,""height"":960,""photo_130"":""p130"",""photo_604"":""p604""}}," &
            "{""type"":""doc"",""doc"":{""id"":2,""type"":3,""photo_130"":""gif130""}}," &
            "{""type"":""doc"",""doc"":{""id"":3,""type"":1,""title"":""a.pdf""}}," &
            "{""type"":""audio"",""audio"":{""id"":4,""artist"":""A"",""title"":""T""}}," &
            "{""type"":""video"",""video"":{""id"":5,""photo_320"":""v320""}}," &
            "{""type"":""sticker"",""sticker"":{""id"":6,""photo_128"":""s128""}}," &
            "{""type"":""gift"",""gift"":{""id"":7,""thumb_256"":""g256""}}]}"
        Dim c = MyJsonConvert.DeserializeObjectAsync(Of comment)(json).Result

        ' The doc of type 3 goes on top beside the photo, video, sticker and gift. The doc of type
        ' 1 and the audio go to the bottom, and both lists keep the source order.
        Assert.Equal(New AttachmentsTypes() {AttachmentsTypes.photo, AttachmentsTypes.doc, AttachmentsTypes.video, AttachmentsTypes.sticker, AttachmentsTypes.gift}, c.TopAttachment.Select(Function(a) a.type).ToArray)
        ' The bottom items are identified by id. For the audio, doc?.id is Nothing, so If falls
        ' back to audio.id, giving 3 then 4.
        Assert.Equal({3, 4}, c.BottomAttachment.Select(Function(a) If(a.doc?.id, a.audio.id)))
        ' Beside other top attachments a photo is shown 100 high, so the 130 size does.
        Assert.Equal("p130", c.TopAttachment(0).optimized_preview)
        ' The doc of type 3 uses its photo_130 as its preview.
        Assert.Equal("gif130", c.TopAttachment(1).optimized_preview)
        ' A video without photo_640 falls back to photo_320.
        Assert.Equal("v320", c.TopAttachment(2).optimized_preview)
        ' A sticker or a gift takes no picture of the attachment before it: the template shows its own.
        Assert.Equal({"", ""}, c.TopAttachment.Skip(3).Select(Function(a) a.optimized_preview))
        ' Alone on top, the same photo is shown up to 600 high.
        c.attachments = c.attachments.Take(1).ToList
        ' TopAttachment is read again after attachments is cut to the photo alone, so the preview
        ' size follows how many top attachments there are.
        Assert.Equal("p604", c.TopAttachment(0).optimized_preview)
    End Sub

    <Fact>
    Public Sub DialogsTakeTheVerifiedMarkOfAKnownUserAndOnesWithoutAMessageAreSkipped()
        UserManager.Add(New user With {.id = 77001, .verified = True})
        Dim known As New dialog With {.message = New message With {.user_id = 77001}}
        ' The dialog with no message comes first, so this also checks that it is passed over
        ' without stopping the known dialog from taking the verified mark held in UserManager.
        ApiHelper.ProcessingDialogs({New dialog, known})
        Assert.True(known.verified)
    End Sub

    <Fact>
    Public Sub PeerIdsOfUsersChatsAndGroups()
        ' A chat's peer id is the chat id plus 2000000000, while a zero chat id leaves the user id
        ' as the peer id.
        Assert.Equal(2000000005, ApiHelper.GetPeerId(7, 5))
        Assert.Equal(7, ApiHelper.GetPeerId(7, 0))
        Assert.Equal("chat_id=5", ApiHelper.PeerIdToFragment(2000000005))
        Assert.Equal(5, ApiHelper.PeerIdToChatId(2000000005))
        Assert.Equal(0, ApiHelper.PeerIdToUserId(2000000005))
        ' A negative peer id is returned unchanged as the user id, and gives chat 0.
        Assert.Equal(-123, ApiHelper.PeerIdToUserId(-123))
        Assert.Equal(0, ApiHelper.PeerIdToChatId(-123))
    End Sub
End Class
