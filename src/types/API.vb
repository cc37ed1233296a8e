' Defines plain data shapes for a user profile and a feed post, with no logic beyond two derived
' values. The profile builds a display name from its name parts on each read. The post exposes its
' members through the SetDockAttachments interface and copies the first item of its repost array
' into copy_history1 whenever that array is assigned.
Imports MicroVK.types
Namespace types
Class profile
    Property id As Integer
    Property first_name As String
    Property last_name As String
    Property photo As String
    Property photo_50 As String
    Property photo_100 As String
    Property deactivated As String
    Property sex As Integer
    Property online_mobile As Boolean
    Property online_app As String
    Property online As Boolean
    ReadOnly Property full_name As String
        Get
            Return Me.first_name & " " & Me.last_name
        End Get
    End Property
End Class
''' <summary>
''' The members of a post that the older views read, as types.post_news holds them.
''' </summary>
Public Interface SetDockAttachments
    Property type As String
    Property photos As VKList(Of ApiTypes.photo)
    Property source_name As String
    Property source_id As Integer
    Property [date] As Integer
    Property post_id As Integer
    Property photo_tags As VKList(Of ApiTypes.photo)
    Property text As String
    Property friends As VKList(Of ApiTypes.vk_list_user_uid)
    Property likes As ApiTypes.likes
    Property copy_history1 As ApiTypes.copy_post
    Property copy_history As ApiTypes.copy_post()
    Property comments As ApiTypes.comment
End Interface
Public Class post_news
    Implements SetDockAttachments
    ''' <summary>
    ''' A backing field is needed because the copy_history setter also updates copy_history1.
    ''' </summary>
    Private _copy_history As ApiTypes.copy_post()
    Public Property type As String Implements SetDockAttachments.type
    Public Property photos As VKList(Of ApiTypes.photo) Implements SetDockAttachments.photos
    Public Property source_name As String Implements SetDockAttachments.source_name
    Public Property source_id As Integer Implements SetDockAttachments.source_id
    ''' <summary>
    ''' The brackets let the keyword Date serve as the member name.
    ''' </summary>
    Public Property [date] As Integer Implements SetDockAttachments.[date]
    Public Property post_id As Integer Implements SetDockAttachments.post_id
    Public Property photo_tags As VKList(Of ApiTypes.photo) Implements SetDockAttachments.photo_tags
    Public Property text As String Implements SetDockAttachments.text
    Public Property friends As VKList(Of ApiTypes.vk_list_user_uid) Implements SetDockAttachments.friends
    Public Property likes As ApiTypes.likes Implements SetDockAttachments.likes
    ''' <summary>
    ''' This has its own setter, so a value assigned here after copy_history is set replaces the
    ''' mirrored first repost; assigning copy_history again overwrites it.
    ''' </summary>
    Public Property copy_history1 As ApiTypes.copy_post Implements SetDockAttachments.copy_history1
    Public Property copy_history As ApiTypes.copy_post() Implements SetDockAttachments.copy_history
        Get
            Return _copy_history
        End Get
        Set(value As ApiTypes.copy_post())
            ' The first reposted item is also kept in copy_history1. An empty array leaves it
            ' Nothing, and a Nothing array throws, so the array must be set, even if empty.
            _copy_history = value
            ' With two reposts in the array, copy_history1 becomes the first of them, and the
            ' second is reachable only through copy_history.
            copy_history1 = value.FirstOrDefault
        End Set
    End Property
    Public Property comments As ApiTypes.comment Implements SetDockAttachments.comments
End Class
End Namespace
