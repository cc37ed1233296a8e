' Declares more enumerations for news items, sender kinds, chat actions, document kinds and
' long-poll events. Only LongPollEvent sets explicit numbers; the rest count from 0 in declaration
' order.
Namespace Api.Enums

    Public Enum NewsTypes
        none
        post
        photo
        photo_tag
        wall_photo
        ''' <summary>
        ''' Brackets let the keyword Friend serve as a member name, and the same holds for [event]
        ''' below.
        ''' </summary>
        [friend]
        note
        audio
        video
        friends_recomm
    End Enum


    Public Enum FromTypes
        profile
        page
        group
        chat
        [event]
    End Enum
    Public Enum ChatActions
        none
        chat_photo_update
        chat_photo_remove
        chat_create
        chat_title_update
        chat_invite_user
        chat_kick_user
        chat_pin_message
        chat_unpin_message
        chat_invite_user_by_link
    End Enum

    Public Enum DocTypes
        none
        text
        archive
        gif
        images
        audio
        video
        e_books
        unknown
    End Enum

    Public Enum LongPollEvent
        DeleteMessage
        ReplacingMessageFlags
        SetMessageFlags
        ResetMessageFlags
        NewMessage
        EditMessage
        ReadingAllIncomingMessages
        ReadAllOutgoingMessages
        FriendOnline
        FriendOffline
        ResetDialogFlags
        ReplacingDialogFlags
        SetDialogFlags
        DeletingAllMessagesInDialog
        ''' <summary>
        ''' The members above take 0 through 13 by position, so DeletingAllMessagesInDialog is 13.
        ''' From here on, values are fixed explicitly and leave gaps.
        ''' </summary>
        ChatSettingChanged = 51
        UserTypesTextInDialog = 61
        ''' <summary>
        ''' This alias shares the value 61, so Enum.ToString on 61 may return either name; compare
        ''' by value, not by name.
        ''' </summary>
        Typing = UserTypesTextInDialog
        UserTypesTextInChat = 62
        RecordsAudio = 64
        UserСall = 70
        UnreadCountChanged = 80
        ChangedNotificationSettings = 114
    End Enum

End Namespace

Namespace Enums
    ''' <summary>
    ''' Themes by their My.Settings.Theme index (ThemeManager.SetTheme): the two light ones.
    ''' </summary>
    Public Enum skinTheme
        я_люблю_си_шарп = 0
        нереальная_мощща = 2
    End Enum
End Namespace
