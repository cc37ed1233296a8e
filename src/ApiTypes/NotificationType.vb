' Lists notification kinds, each valued by its position from 0 (follow) to 25
' (mention_comment_video). Appending a member keeps existing values, but inserting one mid-list
' shifts every later number.
Imports Newtonsoft.Json
Imports Microsoft.Win32


Namespace ApiTypes


    Public Enum NotificationType
        follow
        friend_accepted
        mention
        mention_comments
        wall
        wall_publish
        comment_post
        comment_photo
        comment_video
        reply_comment
        reply_comment_photo
        reply_comment_video
        reply_comment_market
        reply_topic
        like_post
        like_comment
        like_photo
        like_video
        like_comment_photo
        like_comment_video
        like_comment_topic
        copy_post
        copy_photo
        copy_video
        mention_comment_photo
        mention_comment_video
    End Enum

End Namespace
