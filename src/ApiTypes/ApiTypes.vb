' Plain data classes for API responses, filled by Newtonsoft.Json from property names, plus a few
' that raise change notifications for bindings. Setting the attachments list on SetDockAttachments
' (and on copy_post, which inherits it) splits the list into top and bottom lists, passes the
' object to ApiHelper.ProcessingAttacments, then raises the notifications. AttachmentHelper picks
' a photo URL by display size, and only when the instance is a photo. Setting updates on
' LongPoolServerUpdates rebuilds its infos list with one ServerUpdate per element of the token.
Imports System.ComponentModel,
        MicroVK.Api.Enums,
        MicroVK.ApiTypes,
        Newtonsoft.Json,
        Newtonsoft.Json.Linq,
        System.Collections.ObjectModel,
        FirstFloor.ModernUI.Presentation,
        System.Threading,
        Microsoft.Threading.Tasks

Namespace ApiTypes

''' <summary>
''' Extends user with profile fields; it is Friend, so only this assembly can use it.
''' </summary>
Friend Class user_info
    Inherits user
    Public Property photo_200_orig As String
    Public Property nickname As String
    Public Property bdate As String
    Public Property city As city
    Public Property home_town As String
    Public Property mobile_phone As String
    Public Property home_phone As String
    Public Property skype As String
    Public Property site As String
    Public Property university_name As String
    Public Property faculty_name As String
    Public Property education_form As String
    Public Property graduation As Int32
    Public Property universities As List(Of university)
    Public Property personal As personal
    Public Property activities As String
    Public Property interests As String
    Public Property music As String
    Public Property movies As String
    Public Property tv As String
    Public Property books As String
    Public Property games As String
    Public Property about As String
    Public Property quotes As String
    Public Property can_write_private_message As Boolean
    Public Property counters As counters
End Class

''' <summary>
''' Error payload: error_code and error_msg describe the failure, and captcha_img and captcha_sid
''' are filled only when the response asks for a captcha.
''' </summary>
Public Class VKError
    Public Property redirect_uri As String
    Public Property error_code As Integer
    Public Property error_msg As String
    Public Property request_params As request_param()
    Public Property captcha_img As String
    Public Property captcha_sid As String
End Class

Public Class SetDockAttachments
    Inherits NotifyPropertyChanged

    Sub New()
    End Sub

    Private _attachments As List(Of attachment)
    ''' <summary>
    ''' Attachments of these types go to TopAttachment; a doc attachment goes there only when its
    ''' doc type is also in TopDocTypes.
    ''' </summary>
    ReadOnly TopAttachmentTypes As AttachmentsTypes() = {AttachmentsTypes.gift, AttachmentsTypes.photo, AttachmentsTypes.sticker, AttachmentsTypes.video, AttachmentsTypes.post}
    ReadOnly TopDocTypes As DocTypes() = {DocTypes.gif}
    Public Property attachments As List(Of attachment)
        Get
            Return _attachments
        End Get
        Set(ByVal value As List(Of attachment))
            ' The two filters are exact complements, so each attachment lands in exactly one list.
            ' For example, a photo or a doc of type gif goes to top, and an audio or a doc of any
            ' other type goes to bottom. A Nothing value leaves both lists Nothing. The doc field
            ' is read only when the type is doc.
            _topAttachment = If(value Is Nothing, Nothing, value.Where(Function(attachment) TopAttachmentTypes.Contains(attachment.type) OrElse (attachment.type = AttachmentsTypes.doc AndAlso TopDocTypes.Contains(attachment.doc.type))).ToList)
            _bottomAttachment = If(value Is Nothing, Nothing, value.Where(Function(attachment) Not TopAttachmentTypes.Contains(attachment.type) AndAlso (Not attachment.type = AttachmentsTypes.doc OrElse Not TopDocTypes.Contains(attachment.doc.type))).ToList)
            _attachments = value
            ' Both lists are built before this call, so the processing already sees the split. A
            ' Nothing list makes value?.Count Nothing, which If treats as False, so empty and
            ' Nothing lists skip processing.
            If value?.Count > 0 Then ApiHelper.ProcessingAttacments(Me)
            ' All three notifications come after every field is updated, so bindings read a
            ' consistent state. TopAttachment and BottomAttachment have no setters, so these are
            ' the only notifications they get.
            OnPropertyChanged("attachments")
            OnPropertyChanged("TopAttachment")
            OnPropertyChanged("BottomAttachment")
        End Set
    End Property
    Private _topAttachment As List(Of attachment)
    Public ReadOnly Property TopAttachment As List(Of attachment)
        Get
            Return _topAttachment
        End Get
    End Property
    Private _bottomAttachment As List(Of attachment)
    Public ReadOnly Property BottomAttachment As List(Of attachment)
        Get
            Return _bottomAttachment
        End Get
    End Property
    ''' <summary>
    ''' Always returns False, wrapped in a nullable.
    ''' </summary>
    Public ReadOnly Property AnyPhoto As Boolean?
        Get
            Return (New Boolean?(False))
        End Get
    End Property
End Class

Public Class attachment
    Public isOld As Boolean
    Public Property access_key As String
    Public Property optimized_preview As String
    Public Property type As AttachmentsTypes
    Public Property photo As photo
    Public Property video As video
    Public Property audio As audio
    Public Property link As linkvk
    Public Property sticker As sticker
    Public Property wall As wall_post
    Public Property doc As doc
    Public Property poll As poll
    Public Property gift As gift
    Public Property Width As Double
    Public Property Height As Double
    Public Property ActualWidth As Double
    Public Property ActualHeight As Double
    ''' <summary>
    ''' The display text comes from OtherApi.AttachmentToString for the current type.
    ''' </summary>
    Public ReadOnly Property typeString As String
        Get
            Return OtherApi.AttachmentToString(type)
        End Get
    End Property

    Public Property wall_reply As comment
End Class

Public Class AttachmentHelper
    ''' <summary>
    ''' Uses the larger side, except when the height is under 150, where it uses the height. For
    ''' example, 200x100 gives 100, so photo_130 is chosen if present. When a size's URL is empty,
    ''' the check falls through to the next larger band. Above 2560, or when no band matches, it
    ''' uses GetPhotoMaxSize. It returns an empty string when this instance is not a photo.
    ''' </summary>
    Public Function GetPhotoUrlForSize(ByVal avariableSize As System.Windows.Size) As String
        Dim photoUrl As String = ""
        Dim photo = TryCast(Me, photo)
        If photo IsNot Nothing Then
            Dim maxSize As Double = Math.Max(avariableSize.Width, avariableSize.Height)
            If avariableSize.Height < 150 Then maxSize = avariableSize.Height
            If maxSize <= 75.0 AndAlso (Not photo.photo_75.IsNullOrEmpty()) Then
                photoUrl = photo.photo_75
            ElseIf maxSize <= 130.0 AndAlso Not photo.photo_130.IsNullOrEmpty Then
                photoUrl = photo.photo_130
            ElseIf maxSize <= 604.0 AndAlso Not photo.photo_604.IsNullOrEmpty Then
                photoUrl = photo.photo_604
            ElseIf maxSize <= 807.0 AndAlso Not photo.photo_807.IsNullOrEmpty Then
                photoUrl = photo.photo_807
            ElseIf maxSize <= 1280.0 AndAlso Not photo.photo_1280.IsNullOrEmpty Then
                photoUrl = photo.photo_1280
            ElseIf maxSize <= 2560.0 AndAlso Not photo.photo_2560.IsNullOrEmpty Then
                photoUrl = photo.photo_2560
            Else
                photoUrl = GetPhotoMaxSize()
            End If
        End If
        Return photoUrl
    End Function
    ''' <summary>
    ''' Returns the largest non-empty URL, checking 2560 down to 75, or an empty string if none is
    ''' set or the instance is not a photo.
    ''' </summary>
    Public Function GetPhotoMaxSize() As String
        Dim photoUrl As String = ""
        Dim photo = TryCast(Me, photo)
        If photo IsNot Nothing Then
            If Not photo.photo_2560.IsNullOrEmpty Then
                photoUrl = photo.photo_2560
            ElseIf Not photo.photo_1280.IsNullOrEmpty Then
                photoUrl = photo.photo_1280
            ElseIf Not photo.photo_807.IsNullOrEmpty Then
                photoUrl = photo.photo_807
            ElseIf Not photo.photo_604.IsNullOrEmpty Then
                photoUrl = photo.photo_604
            ElseIf Not photo.photo_130.IsNullOrEmpty Then
                photoUrl = photo.photo_130
            ElseIf Not photo.photo_75.IsNullOrEmpty() Then
                photoUrl = photo.photo_75
            End If
        End If
        Return photoUrl
    End Function
End Class

Public Class vk_list_user_uid
    Public Property user_id As Integer
    Public Property photo As String
    Public Property full_name As String
End Class

''' <summary>
''' Inherits SetDockAttachments, so the reposted post's attachments are split and processed the same
''' way.
''' </summary>
Public Class copy_post
    Inherits SetDockAttachments
    Public Property type As String
    Public Property source_id As Integer
    Public Property owner_id As Integer
    Public Property [date] As Int32
    Public Property post_id As Int32
    Public Property text As String
    Public Property owner_name As String
End Class

''' <summary>
''' Both setters raise a notification, so a bound view updates when the repost count or flag changes
''' after loading.
''' </summary>
Public Class repost
    Inherits NotifyPropertyChanged

    Private _count1 As Integer
    Public Property count As Integer
        Get
            Return _count1
        End Get
        Set(ByVal value As Integer)
            _count1 = value
            OnPropertyChanged("count")
        End Set
    End Property
    Private _userReposted As Boolean
    Public Property user_reposted As Boolean
        Get
            Return _userReposted
        End Get
        Set(ByVal value As Boolean)
            _userReposted = value
            OnPropertyChanged("user_reposted")
        End Set
    End Property
End Class

''' <summary>
''' count and user_likes notify on change, so a like toggle shows at once; can_like and can_publish
''' do not notify.
''' </summary>
Public Class likes
    Inherits NotifyPropertyChanged

    Private _userLikes As Boolean
    Private _count1 As Integer

    Public Property count As Integer
        Get
            Return _count1
        End Get
        Set(ByVal value As Integer)
            _count1 = value
            OnPropertyChanged("count")
        End Set
    End Property

    Public Property user_likes As Boolean
        Get
            Return _userLikes
        End Get
        Set(ByVal value As Boolean)
            _userLikes = value
            OnPropertyChanged("user_likes")
        End Set
    End Property
    Public Property can_like As Boolean
    Public Property can_publish As Boolean
End Class

Public Class LongPollServer
    Public Property key As String
    Public Property server As String
    Public Property ts As String
End Class

Friend Class LongPoolServerUpdates
    ''' <summary>
    ''' The parsed form of updates; it stays in step only through the updates setter.
    ''' </summary>
    Public infos As List(Of ServerUpdate)
    Public Sub New()
    End Sub
    Public Property ts As String
    Public Property failed As Integer
    Public Property pts As String
    Public Property updates As JToken
        Get
            Return _updates1
        End Get
        Set(ByVal value As JToken)
            ' infos is replaced with a new list on each assignment, not appended to. The value is
            ' enumerated, so it must not be Nothing, and each element is handed to the
            ' ServerUpdate constructor.
            infos = New List(Of ServerUpdate)
            For Each update As JToken In value
                infos.Add(New ServerUpdate(update))
            Next
            ' The raw token is stored only after every element has been converted, so if a
            ' conversion throws, the getter still returns the previous token.
            _updates1 = value
        End Set
    End Property
    Private _updates1 As JToken
End Class

''' <summary>
''' A key/value pair echoing one parameter of the failed request inside VKError.
''' </summary>
Public Class request_param
    Public Property key As String
    Public Property value As String
End Class

End Namespace
