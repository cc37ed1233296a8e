' Represents one chat message as a bindable model that extends SetDockAttachments. Most properties
' store a backing field, and some setters also call OnPropertyChanged so listeners are told of the
' change. Each assignment to id can raise the shared LongPollServerParser.MaxMsgId, so every
' message built or updated moves that process-wide maximum forward. Read-only properties such as
' not_out, chat_active4, IsEnabledItem, Key and isShowFullName derive display values from the
' stored fields. ApplyServerUpdate fills the message from a long-poll ServerUpdate and decodes the
' direction and read state from its flags.
Namespace ApiTypes
Public Class message
    Inherits SetDockAttachments

    ''' <summary>
    ''' Starts as True, so a message counts as sent successfully until IsSuccessfulSending is set to
    ''' False.
    ''' </summary>
    Dim _isSuccessfulSending As Boolean = True
    Dim _readState As Boolean
    Dim _isError As Boolean
    Dim _isSend As Boolean
    Dim _user_id As Integer
    Dim _out As Boolean
    Dim _isAudioLoading As Boolean
    Dim _chat_id As Integer
    Dim _chat_active As Integer()
    Dim _title As String
    Dim _emoji As Boolean
    Dim _date As String
    Dim _action As Api.Enums.ChatActions
    Dim _action_text As String
    Dim _action_email As String
    Dim _action_mid As String
    Dim _Tag As String
    ''' <summary>
    ''' Cache for Key. It is filled on the first read and never reset here, so changing chat_id or
    ''' user_id after Key has been read leaves Key unchanged.
    ''' </summary>
    Dim _key As String


    ''' <summary>
    ''' The setter updates the shared maximum only upward. With MaxMsgId 500, an id of 512 makes it
    ''' 512, and an id of 300 leaves it at 500.
    ''' </summary>
    Public Property id As Int32
        Set(value As Int32)
            If LongPollServerParser.MaxMsgId < value Then
                LongPollServerParser.MaxMsgId = value
            End If
            _id = value
        End Set
        Get
            Return _id
        End Get
    End Property

    Private _id As Int32
    Public Property user_id As Int32
        Set(value As Int32)
            _user_id = value
        End Set
        Get
            Return _user_id
        End Get
    End Property
    ''' <summary>
    ''' A plain field, not a property, so changing it sends no notification; isShowFullName reads
    ''' it.
    ''' </summary>
    Public ShowFullName As Boolean
    Private _body As String
    ''' <summary>
    ''' Notifies on change so edited text reaches listeners; setters such as out, user_id and
    ''' chat_id in this class do not notify.
    ''' </summary>
    Public Property body As String
        Set(value As String)
            _body = value
            OnPropertyChanged("body")
        End Set
        Get
            Return _body
        End Get
    End Property

    Public Property [out] As Boolean
        Set(value As Boolean)
            _out = value
        End Set
        Get
            Return _out
        End Get
    End Property

    Public Property isAudioLoading As Boolean
        Set(value As Boolean)
            _isAudioLoading = value
        End Set
        Get
            Return _isAudioLoading
        End Get
    End Property
    ''' <summary>
    ''' Computed from out on every read and never announced through OnPropertyChanged.
    ''' </summary>
    Public ReadOnly Property not_out As Boolean
        Get
            Return Not [out]
        End Get
    End Property

    Private _update_time As Integer
    Public Property read_state As Boolean
        Set(value As Boolean)
            _readState = value
            OnPropertyChanged("read_state")
        End Set
        Get
            Return _readState
        End Get
    End Property
    ''' <summary>
    ''' Id чата,
    ''' Если этот данные присутсвуют, то сообщение для
    ''' группового чата
    '''
    ''' Иначе сообщение частное
    ''' </summary>
    ''' <remarks></remarks>
    Public Property chat_id As Int32
        Set(value As Int32)
            _chat_id = value
        End Set
        Get
            Return _chat_id
        End Get
    End Property

    Public Property chat_active As Integer()
        Set(value As Integer())
            _chat_active = value
        End Set
        Get
            Return _chat_active
        End Get
    End Property
    ''' <summary>
    ''' Returns at most the first four ids, or fewer if the array is shorter. Gives Nothing, not an
    ''' empty array, when chat_active is Nothing.
    ''' </summary>
    Public ReadOnly Property chat_active4 As Integer()
        Get
            If chat_active Is Nothing Then Return Nothing
            Return chat_active.Take(4).ToArray
        End Get
    End Property

    Public Property title As String
        Set(value As String)
            _title = value
        End Set
        Get
            Return _title
        End Get
    End Property

    ''' <summary>
    ''' Replacing the list notifies listeners, but adding items to the existing list raises nothing
    ''' from this class.
    ''' </summary>
    Private _fwd_messages As List(Of message)
    Public Property fwd_messages As List(Of message)
        Set(value As List(Of message))
            _fwd_messages = value
            OnPropertyChanged("fwd_messages")
        End Set
        Get
            Return _fwd_messages
        End Get
    End Property


    Public Property emoji As Boolean
        Set(value As Boolean)
            _emoji = value
        End Set
        Get
            Return _emoji
        End Get
    End Property

    Public Property IsSend As Boolean
        Set(value As Boolean)
            _isSend = value
            OnPropertyChanged("IsSend")
        End Set
        Get
            Return _isSend
        End Get
    End Property

    Public Property [date] As String
        Set(value As String)
            _date = value
        End Set
        Get
            Return _date
        End Get
    End Property

    Public Property action As Api.Enums.ChatActions
        Set(value As Api.Enums.ChatActions)
            _action = value
        End Set
        Get
            Return _action
        End Get
    End Property

    ''' <summary>
    ''' True only when action is none; any chat action marks the item as not enabled.
    ''' </summary>
    Public ReadOnly Property IsEnabledItem As Boolean
        Get
            Return action = Api.Enums.ChatActions.none
        End Get
    End Property

    Public Property action_text As String
        Set(value As String)
            _action_text = value
        End Set
        Get
            Return _action_text
        End Get
    End Property

    Public Property action_email As String
        Set(value As String)
            _action_email = value
        End Set
        Get
            Return _action_email
        End Get
    End Property

    Public Property action_mid As String
        Set(value As String)
            _action_mid = value
        End Set
        Get
            Return _action_mid
        End Get
    End Property

    Public Property IsSuccessfulSending As Boolean
        Set(value As Boolean)
            _isSuccessfulSending = value
            OnPropertyChanged("IsSuccessfulSending")
        End Set
        Get
            Return _isSuccessfulSending
        End Get
    End Property

    Public Property IsError As Boolean
        Set(value As Boolean)
            _isError = value
            OnPropertyChanged("IsError")
        End Set
        Get
            Return _isError
        End Get
    End Property

    Public Property Tag As String
        Set(value As String)
            _Tag = value
        End Set
        Get
            Return _Tag
        End Get
    End Property
    Private _important As Boolean

    Public Property important As Boolean
        Set(value As Boolean)
            _important = value
            OnPropertyChanged("important")
        End Set
        Get
            Return _important
        End Get
    End Property

    ''' <summary>
    ''' Identifies the conversation. A chat message gives "c" plus its chat id, so chat_id 12 gives
    ''' "c12". Otherwise it gives the user id as text, so user_id 345 gives "345". A chat_id of zero
    ''' or below falls back to user_id.
    ''' </summary>
    ReadOnly Property Key As String
        Get
            If _key.IsNullOrEmpty Then
                _key = If(chat_id > 0, "c" & chat_id, user_id.ToString)
            End If
            Return _key
        End Get
    End Property

    Public Property photo_50 As String

    ''' <summary>
    ''' The full name shows for every chat message, and for a private message only when ShowFullName
    ''' is set.
    ''' </summary>
    Public ReadOnly Property isShowFullName As Boolean
        Get
            Return chat_id > 0 OrElse ShowFullName
        End Get
    End Property

    Public Property update_time As Integer
        Get
            Return _update_time
        End Get
        Set(value As Integer)
            _update_time = value
            OnPropertyChanged("update_time")
        End Set
    End Property

    ''' <summary>
    ''' Setting id first runs the MaxMsgId check. Of the values set here, only body and read_state
    ''' raise notifications, and emoji is set to True whatever the update contains.
    ''' </summary>
    Public Sub ApplyServerUpdate(serverUpdate As ServerUpdate)

        With serverUpdate
            id = .message_id
            body = .text
            user_id = .user_id
            [date] = .timestamp.ToString
            emoji = True

            ' out is true when the Outbox flag is present, and read_state is the inverse of
            ' Unread. An update with neither flag therefore gives an incoming, read message.
            [out] = .flags.HasFlag(Api.Messages.MessageFlags.Outbox)
            read_state = Not .flags.HasFlag(Api.Messages.MessageFlags.Unread)
        End With

    End Sub

End Class
End Namespace
