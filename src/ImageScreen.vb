' Snapshots a Windows Forms Screen's device name, bounds and primary flag and carries a WPF
' BitmapSource screenshot; only Screenshot raises PropertyChanged, so bindings see new images but
' not changes to other properties.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Windows.Media.Imaging

Public Class ImageScreen
    Implements INotifyPropertyChanged

    Sub New()

    End Sub

    ''' <summary>
    ''' Copies the values once, so later display changes are not tracked.
    ''' </summary>
    Sub New(screen As Screen)
        Bounds = screen.Bounds
        Primary = screen.Primary
        DeviceName = screen.DeviceName
    End Sub

    Property DeviceName As String

    Property Bounds As Rectangle

    Private _Screenshot As BitmapSource
    Property Screenshot As BitmapSource
        Get
            Return _Screenshot
        End Get
        Set(ByVal value As BitmapSource)
            _Screenshot = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Screenshot"))
        End Set
    End Property

    Property Primary As Boolean

    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged
End Class
