' A selectable user entry for lists. The full constructor fills identity, name and photo fields,
' and only IsSelected raises change notifications, so toggling it updates bound check states while
' the other fields stay fixed once set.
Imports FirstFloor.ModernUI.Presentation


Namespace ApiTypes
Public Class UserSelect
    Inherits NotifyPropertyChanged

    Public Sub New(id As Integer, firstName As String, lastName As String, photo50 As String, selected As Boolean)
        Me.id = id
        first_name = firstName
        last_name = lastName
        photo_50 = photo50
        Me.IsSelected = selected
    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New()
    End Sub

    Private _selected1 As Boolean
    ''' <summary>
    ''' Neither constructor sets it, so it stays zero unless assigned.
    ''' </summary>
    Public Property chat_id As Integer
    Public Property id As Integer
    Public Property first_name As String
    Public Property last_name As String
    Public Property photo_50 As String

    Public Property IsSelected As Boolean
        Get
            Return _selected1
        End Get
        Set(value As Boolean)
            _selected1 = value
            OnPropertyChanged("IsSelected")
        End Set
    End Property
    Public ReadOnly Property full_name As String
        Get
            ' A missing name concatenates as empty, so Nothing & " " & "Lee" gives " Lee".
            Return first_name & " " & last_name
        End Get
    End Property
End Class
End Namespace
