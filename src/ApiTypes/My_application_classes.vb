Imports MicroVK.Api.Enums
Imports MicroVK.ApiTypes
Namespace ApiTypes
''' <summary>
''' Search hint that can describe a user profile, a group or a chat. When profile or group is set,
''' it overrides the stored id, name and photo_50.
''' </summary>
Public Class SearchHints
    ''' <summary>
    ''' The kind SearhGlobalDT picks a template by; the value is that of type.
    ''' </summary>
    Public Enum HintType
        Profile = FromTypes.profile
    End Enum

    Public Property section As String

    Public Property profile As user

    Public Property group As group

    ''' <summary>
    ''' Sign rule: profiles and the types profile and chat give the stored id as is, while groups and other
    ''' types give it negated. For example, group 42 gives -42. The setter stores the raw value, so
    ''' reading back may not return what was written.
    ''' </summary>
    Public Property id As Integer
        Get
            ' Profile is checked before group, so when both are set the profile wins.
            If profile IsNot Nothing Then
                Return profile.id
            ElseIf group IsNot Nothing Then
                Return -group.id
            ElseIf type = FromTypes.profile OrElse type = FromTypes.chat Then
                Return _id1
            Else
                Return -_id1
            End If

        End Get
        Set(ByVal value As Integer)
            _id1 = value
        End Set
    End Property
    Private _id1 As Integer
    Public Property first_name As String

    Public Property last_name As String

    ''' <summary>
    ''' The setter only fills the fallback branch. When profile, group or type profile or chat applies,
    ''' the written value is not returned.
    ''' </summary>
    Public Property name As String
        Get
            If profile IsNot Nothing Then
                Return profile.full_name
            ElseIf group IsNot Nothing Then
                Return group.name
            ElseIf type = FromTypes.profile Then
                ' For type profile the name is built from first_name and last_name, so a missing part
                ' leaves a leading or trailing space.
                Return first_name & " " & last_name
            ElseIf type = FromTypes.chat Then
                Return title
            Else
                Return _name1
            End If

        End Get
        Set(ByVal value As String)
            _name1 = value
        End Set
    End Property
    Private _name1 As String
    Public Property type As FromTypes

    Public Property title As String

    ''' <summary>
    ''' The stored value is returned only when neither profile nor group is set.
    ''' </summary>
    Public Property photo_50 As String
        Get
            If profile IsNot Nothing Then
                Return profile.photo_50
            ElseIf group IsNot Nothing Then
                Return group.photo_50
            Else
                Return _photo50
            End If

        End Get
        Set(ByVal value As String)
            _photo50 = value
        End Set
    End Property
    Private _photo50 As String
    Public Property users As Integer()

    Public Property screen_name As String

    Public Property description As String

    ''' <summary>
    ''' Text shown under the name. For type chat, users must be set, because its length gives the
    ''' count, for example "(3)" for three users.
    ''' </summary>
    Public ReadOnly Property mydescription As String
        Get
            If profile IsNot Nothing Then
                Return description
            ElseIf group IsNot Nothing Then
                Return description
            ElseIf type = FromTypes.profile Then
                Return screen_name
            ElseIf type = FromTypes.chat Then
                Return My.Resources.chat_users & " (" & users.Length & ")"
            Else
                Return screen_name
            End If
        End Get
    End Property

    Public Property photo As String

End Class
Friend Class university
    ''' <summary>
    ''' Unique ID
    ''' </summary>
    ''' <value>Integer</value>
    ''' <returns>Unique ID</returns>
    ''' <remarks>Уникальный идентификатор</remarks>
    Public Property id As Integer
    ''' <summary>
    ''' Name
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>Name</returns>
    ''' <remarks>Название университета</remarks>
    Public Property name As String
    ''' <summary>
    ''' Faculty Name
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>Faculty Name</returns>
    ''' <remarks>Название факультета</remarks>
    Public Property faculty_name As String
    ''' <summary>
    ''' kafedra Name
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>kafedra Name</returns>
    ''' <remarks>Название кафедры</remarks>
    Public Property chair_name As String
    ''' <summary>
    ''' Graduation
    ''' </summary>
    ''' <value>Integer</value>
    ''' <returns>Graduation</returns>
    ''' <remarks>Год окончания</remarks>
    Public Property graduation As Integer
End Class
Friend Class counters
    Public Property albums As Integer

    Public Property videos As Integer

    Public Property audios As Integer

    Public Property photos As Integer

    Public Property notes As Integer

    Public Property friends As Integer

    Public Property groups As Integer

    Public Property online_friends As Integer

    Public Property mutual_friends As Integer

    Public Property user_videos As Integer

    Public Property followers As Integer

    Public Property user_photos As Integer

    Public Property subscriptions As Integer

End Class

Public Class UploadServer
    ''' <summary>
    ''' URL image uploading server.
    ''' </summary>
    ''' <returns>URL image uploading server</returns>
    Public Property upload_url As String
    ''' <summary>
    ''' Album ID for uploading (only for photos).
    ''' </summary>
    ''' <returns>Album ID for uploading (only for photos)</returns>
    Public Property album_id As Integer
    ''' <summary>
    ''' Current user ID.
    ''' </summary>
    ''' <returns>Current user ID</returns>
    Public Property user_id As Integer

End Class
Public Class ResponseUploadServer
    ''' <summary>
    ''' Bracketed because error is a Visual Basic keyword. Every reply field is kept as a string,
    ''' ids included.
    ''' </summary>
    Public Property [error] As String

    Public Property server As String

    Public Property photo As String

    Public Property [file] As String

    Public Property hash As String

    Public Property user_id As String

    Public Property group_id As String

End Class
Friend Class CheskUrl
    Public Property status As String

    Public Property link As String

End Class

''' <summary>
''' Chat info
''' </summary>
Public Class chat
    ''' <summary>
    ''' ID беседы
    ''' </summary>
    Public Property id As Integer
    ''' <summary>
    ''' Тип чата: Открытый или закрытый.
    ''' </summary>
    Public Property type As String
    ''' <summary>
    ''' Название беседы
    ''' </summary>
    Public Property title As String
    ''' <summary>
    ''' ID администратора беседы.
    ''' Примечание: Администратор беседы может выгонять участников из беседы, а так же изменять название беседы.
    ''' </summary>
    Public Property admin_id As String
    ''' <summary>
    ''' Cписок объектов user:  участники беседы.
    ''' </summary>
    Public Property users As user()

End Class
''' <summary>
''' Roster Products
''' </summary>
Friend Class Product

    ''' <summary>
    ''' ID комплекта
    ''' </summary>
    Public Property id As Integer

    ''' <summary>
    ''' Тип Комплекта
    ''' </summary>
    Public Property type As String

    ''' <summary>
    ''' Доступен
    ''' </summary>
    Public Property purchased As Boolean
    ''' <summary>
    ''' ACTIVE
    ''' </summary>
    Public Property active As Boolean
    Public Property promoted As Boolean

    ''' <summary>
    ''' Дата покупки
    ''' </summary>
    Public Property purchase_date As String
    ''' <summary>
    ''' Title
    ''' </summary>
    Public Property title As String
    Public Property base_url As String
    Public Property stickers As Stickers
    Public Property ListBox1 As System.Windows.Controls.ListBox
End Class
Friend Class Stickers
    ''' <summary>
    ''' base_url
    ''' </summary>
    Public Property base_url As String

    ''' <summary>
    ''' Идентификаторы стикеров
    ''' </summary>
    Public Property sticker_ids As Integer()
End Class
Public Class LanguageItem
    Public Property Culture As String
    Public Property Description As String
    Public Property AutoTranslate As Boolean
End Class
Public Class dialog
    Inherits FirstFloor.ModernUI.Presentation.NotifyPropertyChanged

    ''' <summary>
    ''' Raises unread_string as well, because that value is derived from unread and bound views
    ''' would otherwise keep the old text.
    ''' </summary>
    Public Property unread As Integer
        Get
            Return _unread
        End Get
        Set(ByVal value As Integer)
            _unread = value
            OnPropertyChanged("unread")
            OnPropertyChanged("unread_string")
        End Set
    End Property

    ''' <summary>
    ''' Counts above 99 show as "∞", so 99 shows "99" and 100 shows "∞".
    ''' </summary>
    Public ReadOnly Property unread_string As String
        Get
            If unread > 99 Then Return "∞" Else Return unread.ToString
        End Get
    End Property

    Private _unread As Integer

    Public Property message As message
        Get
            Return _message
        End Get
        Set(ByVal value As message)
            _message = value
            OnPropertyChanged("message")
        End Set
    End Property

    Private _message As message

    ''' <summary>
    ''' Unlike unread, message and user, changes to chat, group and verified raise no notification,
    ''' so bound views do not refresh on their own.
    ''' </summary>
    Public Property chat As chat
    Public Property group As group

    Public Property user As user
        Get

            Return _user1
        End Get
        Set(ByVal value As user)
            _user1 = value
            OnPropertyChanged("user")
        End Set
    End Property
    Private _user1 As user

    Public Property verified As Boolean
End Class
''' <summary>
''' Radio station stored as an audio item so it can use the audio list views.
''' </summary>
Friend Class radio
    Inherits audio
    Public Property name As String
        Get
            Return _name1
        End Get
        Set(ByVal value As String)
            ' Every write to name is copied into the inherited title. Writing title directly does
            ' not update name.
            _name1 = value
            title = value
        End Set
    End Property
    Private _name1 As String

    Public Property rating As Integer

End Class
End Namespace
