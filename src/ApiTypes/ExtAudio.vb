' Holds a playback position and its upper bound as bindable values, and each setter raises a
' change notification so bound controls refresh.
Imports FirstFloor.ModernUI.Presentation

Namespace ApiTypes
Public Class ExtAudio
    Inherits NotifyPropertyChanged

    Private _value1 As Double
    ''' <summary>
    ''' Defaults to 100 until set, while Value starts at zero.
    ''' </summary>
    Private _max1 As Double = 100

    Public Property Value As Double
        Get
            Return _value1
        End Get
        Set(value As Double)
            _value1 = value
            OnPropertyChanged("Value")
        End Set
    End Property

    Public Property Maximum As Double
        Get
            Return _max1
        End Get
        Set(value As Double)
            _max1 = value
            OnPropertyChanged("Maximum")
        End Set
    End Property
End Class
End Namespace
