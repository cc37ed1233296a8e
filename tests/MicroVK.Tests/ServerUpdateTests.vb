Imports MicroVK.Api.Enums
Imports MicroVK.ApiTypes
Imports MicroVK.LongPoll
Imports Newtonsoft.Json.Linq

''' <summary>
''' One LongPoll update array read into a ServerUpdate, and a message filled from it.
''' </summary>
Public Class ServerUpdateTests
    <Fact>
    Public Sub NewMessageInAChatIsReadAndApplied()
        Dim u As New ServerUpdate(JArray.Parse("[4, 123, 3, 2000000005, 1500000000, ""a&lt;br&gt;b"", {""attach1_type"":""photo"",""attach1"":""1_2"",""fwd_count"":""2"",""from"":""42""}, 99]"))

        Assert.Equal(LongPollEvent.NewMessage, u.type)
        Assert.Equal(5, u.chat_id)
        ' In a chat the sender comes from the extra field "from".
        Assert.Equal(42, u.user_id)
        Assert.Equal("a" & vbNewLine & "b", u.text)
        Assert.Equal("1_2", u.attachments.Single.attach)
        Assert.Equal(2, u.fwd_count)
        Assert.Equal(99, u.random_id)

        Dim m As New message
        m.ApplyServerUpdate(u)
        Assert.Equal(123, m.id)
        Assert.True(m.out)
        Assert.False(m.read_state)
    End Sub

    <Fact>
    Public Sub ReadTypingAndUnreadEvents()
        Dim read As New ServerUpdate(JArray.Parse("[6, 42, 120]"))
        Assert.Equal(42, read.user_id)
        Assert.Equal(120, read.message_id)

        ' In a dialog the third element is $flags, not a chat.
        Dim typing As New ServerUpdate(JArray.Parse("[61, 42, 1]"))
        Assert.Equal(42, typing.user_id)
        Assert.Equal(0, typing.chat_id)
        Dim chatTyping As New ServerUpdate(JArray.Parse("[62, 42, 7]"))
        Assert.Equal(7, chatTyping.chat_id)

        Assert.Equal(9, New ServerUpdate(JArray.Parse("[80, 9, 0]")).count)
        Dim flags As New ServerUpdate(JArray.Parse("[3, 120, 1, 42]"))
        Assert.Equal(Api.Messages.MessageFlags.Unread, flags.flags)
    End Sub

    <Fact>
    Public Sub RecordedAnswerGivesThePopUps()
        ' An a_check answer (mode 2): messages in a dialog and in a chat, then typing.
        Dim answer = Newtonsoft.Json.JsonConvert.DeserializeObject(Of LongPoolServerUpdates)("{""ts"":1840000002,""updates"":[" &
            "[4,501,1,42,1500000000,""Привет"",{""title"":"" ... ""}]," &
            "[4,502,1,2000000005,1500000001,""Всем"",{""title"":""Чат"",""from"":""43""}]," &
            "[61,42,1]]}")
        Dim n = answer.infos.Select(Function(u) LongPollServerParser.ToNotification(u)).ToList

        Assert.Equal({4, 40, 61}, n.Select(Function(i) i.type))
        Assert.Equal({42, 43, 42}, n.Select(Function(i) i.user_id))
        Assert.Equal({0, 5, 0}, n.Select(Function(i) i.chat_id))
        Assert.Equal({"Привет", "Всем"}, n.Take(2).Select(Function(i) i.text))
        Assert.Equal("user_id=43", n(1).tag)
    End Sub
End Class
