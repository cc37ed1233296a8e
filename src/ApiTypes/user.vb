' Holds one user's profile data for data binding. Most properties just store a value, while photo,
' full_name and online_pc are derived from other properties. Only the online and online_mobile
' setters raise change notifications. Each of them also raises one for online_pc, so bindings to
' the computed desktop-online flag refresh whenever either input changes.
Imports FirstFloor.ModernUI.Presentation
Namespace ApiTypes
''' <summary>
''' Inherits OnPropertyChanged from the ModernUI NotifyPropertyChanged base, which the online
''' setters rely on.
''' </summary>
Public Class user
    Inherits NotifyPropertyChanged


    Private _photo1 As String
    Private _onlineMobile As Boolean
    Private _online As Boolean

    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property
    Public Property deactivated As String
        Get
            Return _deactivated
        End Get
        Set(ByVal value As String)
            _deactivated = value
        End Set
    End Property
    Public Property first_name As String
        Get
            Return _first_name
        End Get
        Set(ByVal value As String)
            _first_name = value
        End Set
    End Property
    Public Property last_name As String
        Get
            Return _last_name
        End Get
        Set(ByVal value As String)
            _last_name = value
        End Set
    End Property
    Public Property photo As String
        Get
            ' When the stored value counts as empty under IsNullOrEmpty, photo_50 is copied into
            ' the field, so the fallback is cached: later changes to photo_50 stay hidden until
            ' photo is emptied again.
            If _photo1.IsNullOrEmpty Then _photo1 = photo_50
            Return _photo1
        End Get
        Set(value As String)
            _photo1 = value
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
    Public Property sex As Integer
        Get
            Return _sex
        End Get
        Set(ByVal value As Integer)
            _sex = value
        End Set
    End Property

    Public ReadOnly Property full_name As String
        Get
            ' VB's & treats a Nothing operand as empty text, so first_name "Ann" with no last_name
            ' yields "Ann " with a trailing space.
            Return first_name & " " & last_name
        End Get
    End Property
    Public Property photo_50 As String
        Get
            Return _photo_50
        End Get
        Set(ByVal value As String)
            _photo_50 = value
        End Set
    End Property

    Public Property online_mobile As Boolean
        Get
            Return _onlineMobile
        End Get
        Set(value As Boolean)
            _onlineMobile = value
            ' online_pc is computed from this flag, so its bindings are told to re-read as well.
            Me.OnPropertyChanged("online_pc")
            Me.OnPropertyChanged("online_mobile")
        End Set
    End Property

    Public Property online_app As String
        Get
            Return _online_app
        End Get
        Set(ByVal value As String)
            _online_app = value
        End Set
    End Property
    Public Property online As Boolean
        Get
            Return _online
        End Get
        Set(value As Boolean)
            _online = value
            Me.OnPropertyChanged("online_pc")
            Me.OnPropertyChanged("online")
        End Set
    End Property

    Public ReadOnly Property online_pc As Boolean
        Get
            OnPropertyChanged("online_mobile")
            ' Example: online True and online_mobile True gives False, online True and
            ' online_mobile False gives True, and an offline user always gives False.
            Return online AndAlso (Not online_mobile)
        End Get
    End Property
    Public Property verified As Boolean
        Get
            Return _verified
        End Get
        Set(ByVal value As Boolean)
            _verified = value
        End Set
    End Property
    Private _id As Integer
    Private _deactivated As String
    Private _first_name As String
    Private _last_name As String
    Private _photo_100 As String
    Private _sex As Integer
    Private _photo_50 As String
    Private _online_app As String
    Private _verified As Boolean
End Class
End Namespace
