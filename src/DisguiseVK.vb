''' <summary>
''' Holds the Boolean constant BadVKConst, fixed at True and usable unqualified anywhere in the
''' project; the file also declares the attachment-type enumeration, valued 0 onward.
''' </summary>
Module GlobalDef
    Public Const BadVKConst As Boolean = True
End Module


Namespace Api.Enums

    Public Enum AttachmentsTypes
        photo
        video
        audio
        doc
        link
        market
        market_album
        wall
        wall_reply
        sticker
        gift
        posted_photo
        graffiti
        note
        poll
        page
        album
        photos_list
        app
        post
        wall_post
        pretty_cards

    End Enum
End Namespace
