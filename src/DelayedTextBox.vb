Imports System.Windows.Controls
Imports System.Windows.Threading

''' <summary>
''' Raises DelayedTextChanged only after typing pauses for Delay milliseconds; each change restarts
''' the wait.
''' </summary>
Public Class DelayedTextBox
    Inherits TextBox


    Public Property Delay As Integer = 500

    Private _timer1 As DispatcherTimer

    Protected Overrides Sub OnInitialized(e As EventArgs)
        MyBase.OnInitialized(e)
        ' Interval is read once here, so Delay must be set before initialization.
        _timer1 = New DispatcherTimer() With {
            .Interval = New TimeSpan(0, 0, 0, 0, Delay)
        }
        RemoveHandler _timer1.Tick, AddressOf timer1_Tick
        AddHandler _timer1.Tick, AddressOf timer1_Tick
    End Sub

    Private Sub timer1_Tick(sender As Object, e As EventArgs)
        _timer1.Stop()
        RaiseEvent DelayedTextChanged()
    End Sub

    Protected Overrides Sub OnTextChanged(e As TextChangedEventArgs)
        ' Stop then Start resets the countdown. Text set in markup arrives before OnInitialized
        ' makes the timer, and starts no countdown.
        _timer1?.[Stop]()
        _timer1?.Start()
        MyBase.OnTextChanged(e)
    End Sub

    Public Event DelayedTextChanged As Action
End Class
