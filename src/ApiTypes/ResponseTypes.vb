Imports System.Collections.ObjectModel
Imports FirstFloor.ModernUI.Presentation

Namespace ApiTypes
''' <summary>
''' A page of messages (messages.getHistory) and the dialog it is shown in.
''' </summary>
Public Class vk_list
    Inherits NotifyPropertyChanged
    Private _unread As Integer
    ''' <summary>
    ''' count is a plain auto-property: nothing here ties it to items.Count, so adding messages to
    ''' items leaves it as it was set.
    ''' </summary>
    Public Property count As Integer
    ''' <summary>
    ''' Unlike the other properties, unread raises PropertyChanged on each set, so a binding to it
    ''' follows changes; setting the same value raises it too.
    ''' </summary>
    Public Property unread As Integer
        Get
            Return _unread
        End Get
        Set(value As Integer)
            _unread = value
            OnPropertyChanged("unread")
        End Set
    End Property
    ''' <summary>
    ''' Messages added to or removed from items reach bound lists through the collection's own
    ''' events, but assigning a new collection raises no notice.
    ''' </summary>
    Public Property items As ObservableCollection(Of message)
    Public Property profiles As user()
    Public Property groups As group()
    ''' <summary>
    ''' These hold the tab and list box that show this page; nothing here sets them, so they are
    ''' Nothing until other code assigns them.
    ''' </summary>
    Public Property DialogTabItem As TabItem
    Public Property ListBoxDialog As ListBox
End Class

Public Class audio
    Public Property id As Integer
    Public Property owner_id As Integer
    Public Property artist As String
    Public Property title As String
    Public Property url As String
    Public Property duration As Integer
End Class

Public Class CommentId
    Public Property comment_id As Integer
    Public Property not_saved As Integer
End Class

Public Class FriendListItem
    Public Property id As Integer
    Public Property name As String
End Class

Public Class NewsList
    Public Property id As Integer
    Public Property title As String
End Class

Public Class app
    Public Property id As Integer
    Public Property title As String
End Class

Public Class city
    Public Property id As Integer
    Public Property title As String
End Class

Public Class personal
    Public Property langs As String()
    Public Property religion As String
    Public Property inspired_by As String
End Class

Public Class graffiti
    Public Property src As String
    Public Property width As Integer
    Public Property height As Integer
End Class

Public Class photo_size
    Public Property type As String
    Public Property src As String
    Public Property width As Integer
    Public Property height As Integer
End Class

Public Class currency
    Public Property id As Integer
    Public Property name As String
End Class
End Namespace

Namespace Api
Public Class LikesCount
    Public Property likes As Integer
End Class

''' <summary>
''' The reply of notifications.get. The site's notifications stand here, in Api, apart from the
''' program's own pop-ups (MicroVKTypes.Notification).
''' </summary>
Public Class NotificationGet
    ''' <summary>
    ''' Inside namespace Api the name Notification resolves to Api.Notification below, not to the
    ''' pop-up type.
    ''' </summary>
    Public Property items As Notification()
End Class

Public Class Notification
    Public Property type As ApiTypes.NotificationType
    ''' <summary>
    ''' The brackets are needed because Date is a Visual Basic keyword.
    ''' </summary>
    Public Property [date] As Integer
End Class
End Namespace
