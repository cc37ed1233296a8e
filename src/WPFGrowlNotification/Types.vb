' Defines the data item for one growl notification and the observable collection that holds such
' items. GrowlNotification raises change notifications through NotifyPropertyChanged for its text
' and identity properties, and it forwards pinning to its GrowNotificationContent. It derives the
' user id, display name and settings key from the Notification bound as the DataContext of its
' Content element. Type and IsPinned raise no change notification, so a binding reads them only
' when it first evaluates.
Imports System.Windows
Imports System.Windows.Controls
Imports MicroVK.MicroVKTypes
Imports FirstFloor.ModernUI.Presentation
Namespace WPFGrowlNotification
''' <summary>
''' The growl notification.
''' </summary>
Public Class GrowlNotification
    Inherits NotifyPropertyChanged
    Private _Type As Int32
    ''' <summary>
    ''' Matched by value against the entries of ActiveNotifications and NotActiveNotifications in a
    ''' NoticeSettings row.
    ''' </summary>
    Public Property Type() As Int32
        Get
            Return _Type
        End Get
        Set(ByVal value As Int32)
            _Type = value
        End Set
    End Property




    Private m_message As String

    Public Property Message() As String
        Get
            Return m_message
        End Get
        Set(value As String)
            ' Assigning an equal string raises no event; VB's <> treats Nothing and the empty
            ' string as equal, so a switch between them is not reported.
            If m_message <> value Then
                m_message = value
                OnPropertyChanged("Message")
            End If
        End Set
    End Property

    Private m_content As UIElement

    Public Property Content() As UIElement
        Get
            Return m_content
        End Get
        Set(value As UIElement)
            ' Content raises a change event on every assignment, even for the same element;
            ' UserId, full_name, IsUser and SettingsKey all read from it.
            m_content = value
            OnPropertyChanged("Content")
        End Set
    End Property


    Private m_id As Int32

    Public Property Id() As Int32
        Get
            Return m_id
        End Get
        Set(value As Int32)
            If m_id <> value Then
                m_id = value
                OnPropertyChanged("Id")
            End If
        End Set
    End Property

    Private _mImageUrl As String

    Public Property ImageUrl() As String
        Get
            Return _mImageUrl
        End Get
        Set(value As String)
            If _mImageUrl <> value Then
                _mImageUrl = value
                OnPropertyChanged("ImageUrl")
            End If
        End Set
    End Property

    Private m_title As String

    Public Property Title() As String
        Get
            Return m_title
        End Get
        Set(value As String)
            If m_title <> value Then
                m_title = value
                OnPropertyChanged("Title")
            End If
        End Set
    End Property

    Private m_mytag As String

    Public Property MyTag() As String
        Get
            Return m_mytag
        End Get
        Set(value As String)
            If m_mytag <> value Then
                m_mytag = value
                OnPropertyChanged("MyTag")
            End If
        End Set
    End Property

    Private _isPinned As Boolean
    Public Property IsPinned() As Boolean
        Get
            Return _isPinned
        End Get
        Set(value As Boolean)
            ' The flag is stored even when no content is attached, but it reaches Pin only if
            ' growParrentContent is already set; assigning that field later does not apply the
            ' stored value.
            _isPinned = value
            If growParrentContent IsNot Nothing Then
                growParrentContent.Pin(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigned from outside this class; IsPinned uses it to pin or unpin the displayed element.
    ''' </summary>
    Public growParrentContent As GrowNotificationContent

    Public ReadOnly Property IsUser() As Boolean
        Get
            ' Content must be a UserControl whose DataContext is a Notification; anything else
            ' gives False.
            Dim parrentNotification = TryCast(TryCast(Content, UserControl)?.DataContext, Notification)
            If parrentNotification Is Nothing Then Return False
            ' Both type and user_id must be nonzero: type 4 with user_id 0 gives False.
            Return parrentNotification.type <> 0 AndAlso parrentNotification.user_id <> 0
        End Get
    End Property
    Public ReadOnly Property full_name() As String
        Get
            ' With no user id, the result is the empty string and no converter call is made.
            If UserId <> 0 Then
                Return (New Converter.ConverterNameGet).Convert(UserId, GetType(String), Nothing, Nothing).ToString
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property UserId() As Integer
        Get
            ' 0 unless Content is a FrameworkElement bound to a Notification.
            Return (TryCast(TryCast(Content, FrameworkElement)?.DataContext, Notification)?.user_id).GetValueOrDefault()
        End Get
    End Property

    ''' <summary>
    ''' The NoticeSettings row that ShowNotify reads for this notification: "c" and the chat id for
    ''' a chat, the user id otherwise.
    ''' </summary>
    Public ReadOnly Property SettingsKey() As String
        Get
            Dim n = TryCast(TryCast(Content, FrameworkElement)?.DataContext, Notification)
            ' A chat_id of 12 gives "c12", while chat_id 0 with user_id 34 gives "34".
            Return If(n.chat_id <> 0, $"c{n.chat_id}", n.user_id.ToString())
        End Get
    End Property
End Class
''' <summary>
''' As an ObservableCollection, it raises CollectionChanged when notifications are added or removed,
''' so bound item lists follow it.
''' </summary>
Public Class Notifications
    Inherits ObjectModel.ObservableCollection(Of GrowlNotification)
End Class

End Namespace
