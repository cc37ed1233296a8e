' Plain data shapes for a user-info result: GetUserInfo pairs a user record with a lastActivity
' object, whose online flag and time string notify bindings when they change.
Imports FirstFloor.ModernUI.Presentation

Namespace ApiTypes
Friend Class GetUserInfo
    Public Property user As user_info
    Public Property lastActivity As lastActivity
End Class
Public Class lastActivity
    Inherits NotifyPropertyChanged
    Private _online1 As Boolean
    Public Property online As Boolean
        Get
            Return _online1
        End Get
        Set(value As Boolean)
            _online1 = value
            ' The raised name must match the property name exactly, or bound controls won't
            ' update.
            OnPropertyChanged("online")
        End Set
    End Property
    Private _time1 As String
    Public Property time As String
        Get
            Return _time1
        End Get
        Set(value As String)
            _time1 = value
            OnPropertyChanged("time")
        End Set
    End Property
End Class
End Namespace
