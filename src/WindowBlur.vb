Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports System.Windows.Interop

''' <summary>
''' The blur behind a window for the acrylic themes (ThemeManager.Update), through the window
''' composition attribute of user32.
''' </summary>
Partial Public Module MyExtension

    <Extension()>
    Public Sub EnableBlur(window As Window)
        SetAccent(window, 3)
    End Sub

    <Extension()>
    Public Sub DisableBlur(window As Window)
        SetAccent(window, 0)
    End Sub

    <StructLayout(LayoutKind.Sequential)>
    Private Structure AccentPolicy
        Public AccentState As Integer
        Public AccentFlags As Integer
        Public GradientColor As Integer
        Public AnimationId As Integer
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Private Structure WindowCompositionAttributeData
        Public Attribute As Integer
        Public Data As IntPtr
        Public SizeOfData As Integer
    End Structure

    Private Declare Function SetWindowCompositionAttribute Lib "user32.dll" (hwnd As IntPtr, ByRef data As WindowCompositionAttributeData) As Integer

    ''' <summary>
    ''' accentState 3 is ACCENT_ENABLE_BLURBEHIND, 0 ACCENT_DISABLED; attribute 19 is
    ''' WCA_ACCENT_POLICY. A window without a handle yet is left alone (MicroVKGlowWindowBehavior
    ''' calls again once it has one).
    ''' </summary>
    Private Sub SetAccent(window As Window, accentState As Integer)
        Dim hwnd = New WindowInteropHelper(window).Handle
        If hwnd = IntPtr.Zero Then Return
        ' WPF paints the window's own background over what is behind it; the theme's see-through
        ' WindowBackground then lets the blur show.
        HwndSource.FromHwnd(hwnd).CompositionTarget.BackgroundColor = Colors.Transparent
        Dim accent As New AccentPolicy With {.AccentState = accentState}
        Dim size = Marshal.SizeOf(accent)
        Dim ptr = Marshal.AllocHGlobal(size)
        Try
            Marshal.StructureToPtr(accent, ptr, False)
            Dim data As New WindowCompositionAttributeData With {.Attribute = 19, .Data = ptr, .SizeOfData = size}
            SetWindowCompositionAttribute(hwnd, data)
        Finally
            Marshal.FreeHGlobal(ptr)
        End Try
    End Sub
End Module
