' Registers a Boolean dependency property owned by Window, with static get and set accessors; the
' getter returns False and the setter takes no action.
Imports System.Windows

Public Class WindowChromeHelper
    ''' <summary>
    ''' Registered with Register, not RegisterAttached, and with no change callback.
    ''' </summary>
    Public Shared ReadOnly IsHitTestVisibleInChromeProperty As DependencyProperty = DependencyProperty.Register(
        "IsHitTestVisibleInChrome",
        GetType(Boolean),
        GetType(Window), New PropertyMetadata(CType(Nothing, PropertyChangedCallback)))

    Public Shared Function GetIsHitTestVisibleInChrome(element As DependencyObject) As Boolean
        Return False
    End Function

    Public Shared Sub SetIsHitTestVisibleInChrome(element As DependencyObject, value As Boolean)
    End Sub
End Class
