' Stores a tip string, mirroring each assignment into TipTextBlock, and each button click toggles
' TipPopup between open and closed.
Imports System.Windows.Controls.Primitives

Public NotInheritable Class HelpButton

    Private _tipText1 As String
    Public Property TipText() As String
        Get
            Return _tipText1
        End Get
        Set(value As String)
            _tipText1 = value
            TipTextBlock.Text = value
        End Set
    End Property

    Private Sub TipButton_OnClick(sender As Object, e As RoutedEventArgs)
        TipPopup.IsOpen = Not TipPopup.IsOpen
    End Sub
End Class
