' Provides an attached Boolean property, DisableError, that controls whether a WebBrowser shows
' script error dialogs. Changing the property calls HideScriptErrors with the new value.
' HideScriptErrors uses reflection to reach the control's inner COM browser object and sets its
' Silent property. If that object doesn't exist yet, the call is retried when the control raises
' Loaded.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Reflection

Public Class WebBrowserHelper
#Region "Disable Js-Error"

    Public Shared ReadOnly DisableErrorProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("DisableError", GetType(Boolean), GetType(WebBrowserHelper),
        New PropertyMetadata(New PropertyChangedCallback(AddressOf DisableErrorChanged)))

    Private Shared Sub DisableErrorChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        HideScriptErrors(TryCast(d, WebBrowser), CBool(e.NewValue))
    End Sub

    Public Shared Function GetDisableError(element As DependencyObject) As Boolean
        Return CBool(element.GetValue(DisableErrorProperty))
    End Function

    Public Shared Sub SetDisableError(element As DependencyObject, value As Boolean)
        element.SetValue(DisableErrorProperty, value)
    End Sub

    Public Shared Sub HideScriptErrors(wb As WebBrowser, hide As Boolean)
        ' The COM browser is held in a non-public instance field found by name, and if no such
        ' field exists, nothing changes.
        Dim fiComWebBrowser As FieldInfo = GetType(WebBrowser).GetField("_axIWebBrowser2", BindingFlags.Instance Or BindingFlags.NonPublic)
        If fiComWebBrowser Is Nothing Then
            Return
        End If
        Dim objComWebBrowser As Object = fiComWebBrowser.GetValue(wb)
        If objComWebBrowser Is Nothing Then
            ' The COM object is created later in the control's life, so the same call is repeated
            ' once the control has loaded.
            AddHandler wb.Loaded, Sub(o, s) HideScriptErrors(wb, hide)
            Return
        End If
        ' Silent is set late-bound through InvokeMember, because the field is typed only as Object
        ' here.
        objComWebBrowser.GetType().InvokeMember("Silent", BindingFlags.SetProperty, Nothing, objComWebBrowser, New Object() {hide})
    End Sub

#End Region
End Class
