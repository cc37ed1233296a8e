' Models wall posts and news items, plus the small attachment types they contain: view counts,
' comment info, polls and their answers, stickers, documents and previews. Apart from wall_post,
' the types are plain property bags. wall_post derives several values when read: source_id falls
' back to from_id, owner_id falls back to source_id, and type defaults to post. Its date turns
' stored Unix seconds into local time text, and name picks the owner's name for reposted photos.
' Setting source_id also overwrites from_id, and setting post_id also sets id, so the order in
' which these are assigned decides which value each one ends with.
Imports MicroVK.Api.Enums

Namespace ApiTypes
''' <summary>
''' OnPropertyChanged, called in SetFromName, comes from the base type chain through
''' SetDockAttachments.
''' </summary>
Public Class wall_post
    Inherits SetDockAttachments


    Public Property photos As VKList(Of photo)
        Get
            Return _photos
        End Get
        Set(value As VKList(Of photo))
            _photos = value
        End Set
    End Property
    Public Property photo_tags As VKList(Of photo)
        Get
            Return _photo_tags
        End Get
        Set(value As VKList(Of photo))
            _photo_tags = value
        End Set
    End Property
    ''' <summary>
    ''' Read here only by the user property, which passes it on as photo_50; that user's photo then
    ''' falls back to it.
    ''' </summary>
    Public Property source_photo As String
        Get
            Return _source_photo
        End Get
        Set(value As String)
            _source_photo = value
        End Set
    End Property
    ''' <summary>
    ''' Together with IsCopyHistory, this flag makes IsCompactView true.
    ''' </summary>
    Public Property IsMessage As Boolean
        Get
            Return Me._IsMessage
        End Get
        Set(ByVal value As Boolean)
            Me._IsMessage = value
        End Set
    End Property

    Public Property type As NewsTypes
        Get
            ' Only news items carry a type: a wall post (a message's attachment, a reposted copy) has
            ' none and is liked, shared and commented as a post.
            If _type = NewsTypes.none Then Return NewsTypes.post
            Return _type
        End Get
        Set(ByVal value As NewsTypes)
            _type = value
        End Set
    End Property
    ''' <summary>
    ''' The getter treats 0 as unset and returns from_id until a nonzero value is stored. Example:
    ''' with from_id 5 and nothing set, source_id reads 5; after source_id is set to -20, both read
    ''' -20.
    ''' </summary>
    Public Property source_id As Integer
        Get
            If _sourceId <> 0 Then Return _sourceId
            Return from_id
        End Get
        Set(ByVal value As Integer)
            _sourceId = value
            ' Writing from_id here keeps the two ids in step. A later direct from_id assignment
            ' changes only from_id, and the stored source_id then wins on read.
            from_id = value
        End Set
    End Property
    Public Property friends As VKList(Of vk_list_user_uid)
        Get
            Return Me._friends
        End Get
        Set(ByVal value As VKList(Of vk_list_user_uid))
            Me._friends = value
        End Set
    End Property
    ''' <summary>
    ''' The stored value is raw Unix seconds as text, while reads return formatted local date text,
    ''' so the string written differs from the string read back.
    ''' </summary>
    Public Property [date] As String
        Get
            Dim postDate = New DateTime(1970, 1, 1, 0, 0, 0)
            ' CInt limits the stored seconds to the Int32 range, and a non-numeric string makes it
            ' throw. Example: "86400" gives 1970-01-02 00:00 before the time-zone shift.
            postDate = postDate.AddSeconds(CInt(_date1))
            ' Shifts the UTC-based instant into the machine's local zone. ToString then formats it
            ' with the current culture's default pattern.
            postDate = System.TimeZone.CurrentTimeZone.ToLocalTime(postDate)
            Return postDate.ToString
        End Get
        Set(ByVal value As String)
            _date1 = value
        End Set
    End Property

    Public Property copy_history As wall_post()
        Get
            Return Me._copy_history
        End Get
        Set(ByVal value As wall_post())
            Me._copy_history = value
        End Set
    End Property
    ''' <summary>
    ''' True for a post shown inside a message or as a reposted copy.
    ''' </summary>
    Public ReadOnly Property IsCompactView As Boolean
        Get
            Return IsMessage OrElse IsCopyHistory
        End Get
    End Property
    Public Property copy_owner_id As String
        Get
            Return Me._copy_owner_id
        End Get
        Set(ByVal value As String)
            Me._copy_owner_id = value
        End Set
    End Property

    Public Property from_id As Integer
        Get
            Return Me._from_id
        End Get
        Set(ByVal value As Integer)
            Me._from_id = value
        End Set
    End Property
    Public Property post_id As Integer
        Get
            Return _postId
        End Get
        Set(value As Integer)
            ' Assigning post_id also overwrites id, so whichever of the two is assigned last
            ' decides id, while post_id keeps its own value. Example: post_id 7 then id 9 leaves
            ' id 9 and post_id 7.
            Me.id = value
            _postId = value
        End Set
    End Property
    Public Property source_name As String
        Get
            Return Me._source_name
        End Get
        Set(ByVal value As String)
            Me._source_name = value
        End Set
    End Property

    ''' <summary>
    ''' The source_name setter raises no notice, so one is raised here by hand and bindings to
    ''' source_name refresh. Bindings to name or user get no notice from this call.
    ''' </summary>
    Friend Sub SetFromName(sname As String)
        Me.source_name = sname
        OnPropertyChanged("source_name")
    End Sub


    Public Property id As Integer
        Get
            Return Me._id
        End Get
        Set(ByVal value As Integer)
            Me._id = value
        End Set
    End Property

    Public Property IsCopyHistory As Boolean
        Get
            Return Me._IsCopyHistory
        End Get
        Set(ByVal value As Boolean)
            Me._IsCopyHistory = value
        End Set
    End Property

    Public Property likes As likes
        Get
            Return Me._likes
        End Get
        Set(ByVal value As likes)
            Me._likes = value
        End Set
    End Property
    Public Property reposts As repost
        Get
            Return Me._reposts
        End Get
        Set(ByVal value As repost)
            Me._reposts = value
        End Set
    End Property
    Public Property comments As comments
        Get
            Return Me._comments
        End Get
        Set(ByVal value As comments)
            Me._comments = value
        End Set
    End Property
    Public Property views As view

    Public Property owner_id As Integer
        Get
            ' 0 means unset. owner_id then falls back to source_id, which itself may fall back to
            ' from_id. Example: with nothing set but from_id 42, owner_id reads 42.
            If _ownerId <> 0 Then Return _ownerId
            Return source_id
        End Get
        Set(ByVal value As Integer)
            _ownerId = value
        End Set
    End Property
    Public Property owner_name As String
        Get
            Return Me._owner_name
        End Get
        Set(ByVal value As String)
            Me._owner_name = value
        End Set
    End Property
    Public Property post_type As String
        Get
            Return Me._post_type
        End Get
        Set(ByVal value As String)
            Me._post_type = value
        End Set
    End Property
    Public Property text As String
        Get
            Return Me._text
        End Get
        Set(ByVal value As String)
            Me._text = value
        End Set
    End Property
    Public Property to_id As Integer
        Get
            Return Me._to_id
        End Get
        Set(ByVal value As Integer)
            Me._to_id = value
        End Set
    End Property
    Public Property name As String
        Get
            ' For a reposted copy whose post_type is "photo", the owner's name is shown; every
            ' other post shows source_name. The setter below discards its value, so assigning name
            ' has no effect.
            If IsCopyHistory AndAlso post_type = "photo" Then Return owner_name
            Return source_name
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    ''' <summary>
    ''' The author as PostViewControl shows it: the name and photo that ApiHelper found for
    ''' source_id, user or group.
    ''' </summary>
    Public ReadOnly Property user As user
        Get
            ' A new user is built on every read. The whole source name goes into first_name, so
            ' that user's full_name ends with a space, and its photo falls back to source_photo
            ' through photo_50.
            Return New user With {.id = source_id, .first_name = source_name, .photo_50 = source_photo}
        End Get
    End Property
    Public Property from As SearchHints
        Get
            Return Me._from
        End Get
        Set(ByVal value As SearchHints)
            Me._from = value
        End Set
    End Property

    Private _photos As VKList(Of photo)
    Private _photo_tags As VKList(Of photo)
    Private _source_photo As String
    Private _IsMessage As Boolean
    Private _sourceId As Integer
    Private _postId As Integer
    Private _type As NewsTypes
    Private _friends As VKList(Of vk_list_user_uid)
    Private _date1 As String
    Private _copy_history As wall_post()
    Private _copy_owner_id As String
    Private _from_id As Integer
    Private _source_name As String
    Private _id As Integer
    Private _IsCopyHistory As Boolean
    Private _likes As likes
    Private _reposts As repost
    Private _comments As comments
    Private _ownerId As Integer
    Private _owner_name As String
    Private _post_type As String
    Private _text As String
    Private _to_id As Integer
    Private _from As SearchHints
End Class

''' <summary>
''' Holds a post's view count; wall_post exposes it as views.
''' </summary>
Public Class view
    Public Property count As Integer
        Get
            Return _count
        End Get
        Set(ByVal value As Integer)
            _count = value
        End Set
    End Property

    Private _count As Integer
End Class
''' <summary>
''' Holds a post's comment count and whether comments may be posted, matching the JSON block shown
''' inside the class.
''' </summary>
Public Class comments
    '   "comments": {
    '"count": 1,
    '   "can_post": 1
    '},

    Private _count As Integer
    Private _can_post As Boolean

    Public Property count As Integer
        Get
            Return _count
        End Get
        Set(ByVal value As Integer)
            _count = value
        End Set
    End Property
    Public Property can_post As Boolean
        Get
            Return _can_post
        End Get
        Set(ByVal value As Boolean)
            _can_post = value
        End Set
    End Property

End Class

''' <summary>
''' Poll attachment data. The answers array holds one answer object per option, and anonymous is
''' kept as a raw Integer rather than a Boolean.
''' </summary>
Public Class poll
    Public Property answer_id As Integer
        Get
            Return _answer_id
        End Get
        Set(ByVal value As Integer)
            _answer_id = value
        End Set
    End Property

    Public Property answers As answer()
        Get
            Return _answers
        End Get
        Set(ByVal value As answer())
            _answers = value
        End Set
    End Property

    Public Property created As Integer
        Get
            Return _created
        End Get
        Set(ByVal value As Integer)
            _created = value
        End Set
    End Property

    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property

    Public Property owner_id As Integer
        Get
            Return _owner_id
        End Get
        Set(ByVal value As Integer)
            _owner_id = value
        End Set
    End Property

    Public Property question As String
        Get
            Return _question
        End Get
        Set(ByVal value As String)
            _question = value
        End Set
    End Property

    Public Property votes As Integer
        Get
            Return _votes
        End Get
        Set(ByVal value As Integer)
            _votes = value
        End Set
    End Property

    Public Property anonymous As Integer
        Get
            Return _anonymous
        End Get
        Set(ByVal value As Integer)
            _anonymous = value
        End Set
    End Property


    Private _answer_id As Integer
    Private _answers As answer()
    Private _created As Integer
    Private _id As Integer
    Private _owner_id As Integer
    Private _question As String
    Private _votes As Integer
    Private _anonymous As Integer
End Class

''' <summary>
''' One poll option. Only IsSelected raises a change notice, so among its properties only selection
''' changes reach bindings after the object is filled.
''' </summary>
Public Class answer
    Inherits FirstFloor.ModernUI.Presentation.NotifyPropertyChanged

    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property

    Public Property text As String
        Get
            Return _text
        End Get
        Set(ByVal value As String)
            _text = value
        End Set
    End Property

    Public Property votes As Integer
        Get
            Return _votes
        End Get
        Set(ByVal value As Integer)
            _votes = value
        End Set
    End Property

    ''' <summary>
    ''' The radio group of the answer (PollAttachmentControl).
    ''' </summary>
    Public Property owner_id As Integer

    ''' <summary>
    ''' Stored as given; nothing here computes it from votes.
    ''' </summary>
    Public Property rate As Double
        Get
            Return _rate
        End Get
        Set(ByVal value As Double)
            _rate = value
        End Set
    End Property

    Public Property IsSelected As Boolean
        Get
            Return Me._IsSelected
        End Get
        Set(ByVal value As Boolean)
            Me._IsSelected = value
            ' The notice lets a bound control show a selection that is changed from code.
            OnPropertyChanged("IsSelected")
        End Set
    End Property

    Private _IsSelected As Boolean
    Private _id As Integer
    Private _text As String
    Private _votes As Integer
    Private _rate As Double
End Class

''' <summary>
''' A sticker image at three sizes, plus its width and height.
''' </summary>
Public Class sticker
    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property

    Public Property photo_64 As String
        Get
            Return _photo_64
        End Get
        Set(ByVal value As String)
            _photo_64 = value
        End Set
    End Property

    Public Property photo_128 As String
        Get
            Return _photo_128
        End Get
        Set(ByVal value As String)
            _photo_128 = value
        End Set
    End Property

    Public Property photo_256 As String
        Get
            Return _photo_256
        End Get
        Set(ByVal value As String)
            _photo_256 = value
        End Set
    End Property

    Public Property width As Integer
        Get
            Return _width
        End Get
        Set(ByVal value As Integer)
            _width = value
        End Set
    End Property

    Public Property height As Integer
        Get
            Return _height
        End Get
        Set(ByVal value As Integer)
            _height = value
        End Set
    End Property

    Private _id As Integer
    Private _photo_64 As String
    Private _photo_128 As String
    Private _photo_256 As String
    Private _width As Integer
    Private _height As Integer
End Class
''' <summary>
''' A document attachment: file metadata, thumbnail addresses, type and an optional preview.
''' </summary>
Public Class doc
    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property

    Public Property owner_id As Integer
        Get
            Return _owner_id
        End Get
        Set(ByVal value As Integer)
            _owner_id = value
        End Set
    End Property

    Public Property title As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            _title = value
        End Set
    End Property

    Public Property size As Integer
        Get
            Return _size
        End Get
        Set(ByVal value As Integer)
            _size = value
        End Set
    End Property

    Public Property ext As String
        Get
            Return _ext
        End Get
        Set(ByVal value As String)
            _ext = value
        End Set
    End Property

    Public Property url As String
        Get
            Return _url
        End Get
        Set(ByVal value As String)
            _url = value
        End Set
    End Property

    Public Property photo_100 As String
        Get
            Return _photo_100
        End Get
        Set(ByVal value As String)
            _photo_100 = value
        End Set
    End Property

    Public Property photo_130 As String
        Get
            Return _photo_130
        End Get
        Set(ByVal value As String)
            _photo_130 = value
        End Set
    End Property

    Public Property preview As doc_preview
        Get
            Return _preview
        End Get
        Set(ByVal value As doc_preview)
            _preview = value
        End Set
    End Property

    Public Property type As DocTypes
        Get
            Return _type
        End Get
        Set(ByVal value As DocTypes)
            _type = value
        End Set
    End Property

    ''' <summary>
    ''' Kept as a Long and returned raw, unlike wall_post's date, which is stored as text and
    ''' converted to local time on read.
    ''' </summary>
    Public Property [date] As Long
        Get
            Return _date
        End Get
        Set(ByVal value As Long)
            _date = value
        End Set
    End Property

    Private _id As Integer
    Private _owner_id As Integer
    Private _title As String
    Private _size As Integer
    Private _ext As String
    Private _url As String
    Private _photo_100 As String
    Private _photo_130 As String
    Private _preview As doc_preview
    Private _type As DocTypes
    Private _date As Int64
End Class
''' <summary>
''' Each member is a separate kind of preview, and any of them can be Nothing when unset.
''' </summary>
Public Class doc_preview
    Public Property photo As doc_preview_photo
        Get
            Return _photo
        End Get
        Set(ByVal value As doc_preview_photo)
            _photo = value
        End Set
    End Property

    Public Property video As doc_preview_video
        Get
            Return _video
        End Get
        Set(ByVal value As doc_preview_video)
            _video = value
        End Set
    End Property

    Public Property audio_msg As audio_msg
        Get
            Return _audio_msg
        End Get
        Set(ByVal value As audio_msg)
            _audio_msg = value
        End Set
    End Property

    Public Property graffiti As graffiti
        Get
            Return _graffiti
        End Get
        Set(ByVal value As graffiti)
            _graffiti = value
        End Set
    End Property

    Private _photo As doc_preview_photo
    Private _video As doc_preview_video
    Private _audio_msg As audio_msg
    Private _graffiti As graffiti
End Class

''' <summary>
''' A video preview: its source, its pixel size and its file_size as a Long.
''' </summary>
Public Class doc_preview_video
    Public Property src As String
        Get
            Return _src
        End Get
        Set(ByVal value As String)
            _src = value
        End Set
    End Property

    Public Property width As Integer
        Get
            Return _width
        End Get
        Set(ByVal value As Integer)
            _width = value
        End Set
    End Property

    Public Property height As Integer
        Get
            Return _height
        End Get
        Set(ByVal value As Integer)
            _height = value
        End Set
    End Property

    Public Property file_size As Long
        Get
            Return _file_size
        End Get
        Set(ByVal value As Long)
            _file_size = value
        End Set
    End Property

    Private _src As String
    Private _width As Integer
    Private _height As Integer
    Private _file_size As Long
End Class

''' <summary>
''' An image preview given as an array of photo_size entries.
''' </summary>
Public Class doc_preview_photo
    Public Property sizes As photo_size()
        Get
            Return _sizes
        End Get
        Set(ByVal value As photo_size())
            _sizes = value
        End Set
    End Property

    Private _sizes As photo_size()
End Class
End Namespace
