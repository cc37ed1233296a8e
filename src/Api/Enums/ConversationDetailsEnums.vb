' Declares enumerations of fixed option values: like targets, name cases, platforms, photo size
' letters, hint filters and profile fields. No member sets an explicit value, so each takes its
' position from 0 upward. Inserting or reordering members therefore renumbers every later one and
' changes any stored integer.
Namespace Api.Enums

    Public Enum LikeTypes
        none
        post
        comment
        audio
        video
        note
        market
        photo_comment
        video_comment
        topic_comment
        market_comment
        photo
    End Enum

    Public Enum NameCases
        none
        nom
        gen
        dat
        acc
        ins
        abl
    End Enum

    Public Enum Platforms
        none
        ios
        android
        winphone
        web
    End Enum

    ''' <summary>
    ''' No none member exists here, so the default value of a PhotoSizeTypes variable is s, which is
    ''' 0.
    ''' </summary>
    Public Enum PhotoSizeTypes
        s
        m
        x
        o
        p
        q
        r
        y
        z
        w
    End Enum

    ''' <summary>
    ''' This enum has no access modifier, so it is Friend. Because none is declared second, it is 1,
    ''' and an uninitialized GetHintsFilters is friends, not none.
    ''' </summary>
    Enum GetHintsFilters
        friends
        none
        idols
        publics
        groups
        events
        correspondents
        mutual_friends
    End Enum

    Public Enum fields
        bdate
        can_post
        can_see_all_posts
        can_write_private_message
        city
        contacts
        counters
        country
        education
        has_mobile
        last_seen
        nickname
        online
        photo_100
        photo_200_orig
        photo_50
        relation
        screen_name
        sex
        status
        timezone
        universities
        first_name
        verified
        photo
        photo_200
        photo_400_orig
        photo_max
        photo_max_orig
        online_mobile
        lists
        domain
        connections
        site
        schools
        common_count
        relatives
    End Enum
End Namespace
