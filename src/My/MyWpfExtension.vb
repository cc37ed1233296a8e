' Exposes the My.Application, My.Computer, My.User, My.Log and My.Windows entry points for this
' WPF project, compiled only when _MyType is not "Empty". Computer, User, Log and Windows each
' come from their own ThreadSafeObjectProvider field through GetInstance, while Application casts
' the running WPF Application.Current to the project's Application class. MyWindows keeps one
' lazily built instance per window class: each getter passes its backing field to
' Create__Instance__, which constructs the window on first read and hands back the cached one
' afterwards. Setters accept only Nothing and clear the field, so the next read builds a new
' window. A thread-static table stops a window's constructor from reading its own My.Windows
' property.
#If _MyType <> "Empty" Then

Namespace My
    ''' <summary>
    ''' Module used to define the properties that are available in the My Namespace for WPF projects.
    ''' </summary>
    ''' <remarks></remarks>
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Module MyWpfExtension
        ''' <summary>
        ''' Each of these four providers backs exactly one property below, so when an object is
        ''' created and which instance is returned is decided by the provider's GetInstance, not by
        ''' the property.
        ''' </summary>
        Private s_Computer As New ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.Devices.Computer)
        Private s_User As New ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.ApplicationServices.User)
        Private s_Windows As New ThreadSafeObjectProvider(Of MyWindows)
        Private s_Log As New ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.Logging.Log)
        ''' <summary>
        ''' Returns information about the current application.
        ''' </summary>
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend ReadOnly Property Application() As Global.MicroVK.Application
            Get
                ' If Application.Current is Nothing the result is Nothing; if it holds an
                ' application of another class, CType throws InvalidCastException.
                Return CType(Global.System.Windows.Application.Current, Global.MicroVK.Application)
            End Get
        End Property
        ''' <summary>
        ''' Returns information about the host computer.
        ''' </summary>
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend ReadOnly Property Computer() As Global.Microsoft.VisualBasic.Devices.Computer
            Get
                Return s_Computer.GetInstance()
            End Get
        End Property
        ''' <summary>
        ''' Returns information for the current Web user.
        ''' </summary>
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend ReadOnly Property User() As Global.Microsoft.VisualBasic.ApplicationServices.User
            Get
                Return s_User.GetInstance()
            End Get
        End Property
        ''' <summary>
        ''' Returns the Application Log.
        ''' </summary>
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend ReadOnly Property Log() As Global.Microsoft.VisualBasic.Logging.Log
            Get
                Return s_Log.GetInstance()
            End Get
        End Property
        ''' <summary>
        ''' Provides access to WPF windows added to this project.
        ''' </summary>
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend ReadOnly Property Windows() As MyWindows
            <Global.System.Diagnostics.DebuggerHidden()> _
            Get
                ' The window fields live on this MyWindows object, so every window lookup goes
                ' through the instance held by s_Windows.
                Return s_Windows.GetInstance()
            End Get
        End Property

        ''' <summary>
        ''' Each window's property is written out below; a MyGroupCollection attribute would have the
        ''' compiler generate the same properties again (error BC36015).
        ''' </summary>
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1812")> _
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
        Friend NotInheritable Class MyWindows

            ''' <summary>
            ''' Keys are the window classes whose constructors are currently running on this thread
            ''' (values are unused Nothing). Being ThreadStatic, the table starts as Nothing on
            ''' every thread and one thread's construction never blocks another's.
            ''' </summary>
            <Global.System.ThreadStatic()> Private Shared s_WindowBeingCreated As Global.System.Collections.Hashtable

            <Global.System.Diagnostics.DebuggerHidden()> _
            Private Shared Function Create__Instance__(Of T As {New, Global.System.Windows.Window})(ByVal instance As T) As T
                ' Nothing means the window was never built or its property was set to Nothing; any
                ' other value is returned unchanged at the Else branch without checking the
                ' window's state.
                If instance Is Nothing Then
                    If s_WindowBeingCreated IsNot Nothing Then
                        ' Example: if MainWindow's constructor reads My.Windows.MainWindow,
                        ' m_MainWindow is still Nothing because New T() has not returned, so the
                        ' getter re-enters here, finds GetType(MainWindow) already registered and
                        ' throws instead of constructing another MainWindow recursively.
                        If s_WindowBeingCreated.ContainsKey(GetType(T)) = True Then
                            Throw New InvalidOperationException("The window cannot be accessed via My.Windows from the Window constructor.")
                        End If
                    Else
                        ' Created lazily on the first window construction on each thread.
                        s_WindowBeingCreated = New Global.System.Collections.Hashtable()
                    End If
                    ' Registered before the constructor runs so the check above sees it; different
                    ' classes may nest, e.g. window A's constructor reading window B leaves both
                    ' keys present until B returns.
                    s_WindowBeingCreated.Add(GetType(T), Nothing)
                    Try
                        Return New T()
                    Finally
                        ' Runs even when the constructor throws, so a failed construction does not
                        ' leave the class blocked and the next read simply tries again.
                        s_WindowBeingCreated.Remove(GetType(T))
                    End Try
                Else
                    Return instance
                End If
            End Function

            <Global.System.Diagnostics.DebuggerHidden()> _
            Private Sub Dispose__Instance__(Of T As Global.System.Windows.Window)(ByRef instance As T)
                ' Clears the caller's backing field through ByRef; the window itself is neither
                ' closed nor disposed, only forgotten.
                instance = Nothing
            End Sub

            <Global.System.Diagnostics.DebuggerHidden()> _
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public Sub New()
                MyBase.New()
            End Sub

            ''' <summary>
            ''' These overrides only forward to the base implementation; EditorBrowsable Never keeps
            ''' them out of IntelliSense so the window properties stand out.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public Overrides Function Equals(ByVal o As Object) As Boolean
                Return MyBase.Equals(o)
            End Function
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public Overrides Function GetHashCode() As Integer
                Return MyBase.GetHashCode
            End Function
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Friend Overloads Function [GetType]() As Global.System.Type
                Return GetType(MyWindows)
            End Function
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public Overrides Function ToString() As String
                Return MyBase.ToString
            End Function

            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
            Public Property DownloadControl() As Global.MicroVK.DownloadControl
                Get
                    ' Writing the result back caches the window: the first read stores the new
                    ' instance, and later reads pass it in and get the same object.
                    Me.m_DownloadControl = MyWpfExtension.MyWindows.Create__Instance__(Of Global.MicroVK.DownloadControl)(Me.m_DownloadControl)
                    Return Me.m_DownloadControl
                End Get
                Set(ByVal value As Global.MicroVK.DownloadControl)
                    ' Setting the current instance or Nothing while already Nothing does nothing;
                    ' any other non-Nothing value throws; Nothing clears the field, so for example
                    ' DownloadControl = Nothing followed by a read constructs a fresh
                    ' DownloadControl.
                    If value IsNot Me.m_DownloadControl Then
                        If value IsNot Nothing Then
                            Throw New ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of Global.MicroVK.DownloadControl)(Me.m_DownloadControl)
                    End If
                End Set
            End Property
            ''' <summary>
            ''' Backing field, Nothing until the first read of DownloadControl and again after it is
            ''' set to Nothing.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public m_DownloadControl As Global.MicroVK.DownloadControl

            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
            Public Property GrowlNotifiactions() As Global.MicroVK.WPFGrowlNotification.GrowlNotifiactions
                Get
                    ' Same create-on-first-read caching as DownloadControl, with the same
                    ' constructor re-entry check.
                    Me.m_GrowlNotifiactions = MyWpfExtension.MyWindows.Create__Instance__(Of Global.MicroVK.WPFGrowlNotification.GrowlNotifiactions)(Me.m_GrowlNotifiactions)
                    Return Me.m_GrowlNotifiactions
                End Get
                Set(ByVal value As Global.MicroVK.WPFGrowlNotification.GrowlNotifiactions)
                    ' Only Nothing may be assigned; it clears the cached GrowlNotifiactions so the
                    ' next read constructs a new one.
                    If value IsNot Me.m_GrowlNotifiactions Then
                        If value IsNot Nothing Then
                            Throw New ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of Global.MicroVK.WPFGrowlNotification.GrowlNotifiactions)(Me.m_GrowlNotifiactions)
                    End If
                End Set
            End Property
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public m_GrowlNotifiactions As Global.MicroVK.WPFGrowlNotification.GrowlNotifiactions

            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
            Public Property MainWindow() As Global.MicroVK.MainWindow
                Get
                    ' MainWindow follows the same lazy pattern; its constructor must not read
                    ' My.Windows.MainWindow or Create__Instance__ throws.
                    Me.m_MainWindow = MyWpfExtension.MyWindows.Create__Instance__(Of Global.MicroVK.MainWindow)(Me.m_MainWindow)
                    Return Me.m_MainWindow
                End Get
                Set(ByVal value As Global.MicroVK.MainWindow)
                    ' Same Nothing-only setter rule: clearing drops the cached MainWindow, it does
                    ' not close it.
                    If value IsNot Me.m_MainWindow Then
                        If value IsNot Nothing Then
                            Throw New ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of Global.MicroVK.MainWindow)(Me.m_MainWindow)
                    End If
                End Set
            End Property
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public m_MainWindow As Global.MicroVK.MainWindow

            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
            Public Property WindowPlayer() As Global.MicroVK.WindowPlayer
                Get
                    ' WindowPlayer is cached the same way, one instance per MyWindows object until
                    ' the property is set to Nothing.
                    Me.m_WindowPlayer = MyWpfExtension.MyWindows.Create__Instance__(Of Global.MicroVK.WindowPlayer)(Me.m_WindowPlayer)
                    Return Me.m_WindowPlayer
                End Get
                Set(ByVal value As Global.MicroVK.WindowPlayer)
                    ' Any non-Nothing value other than the cached WindowPlayer throws
                    ' ArgumentException; Nothing clears the field.
                    If value IsNot Me.m_WindowPlayer Then
                        If value IsNot Nothing Then
                            Throw New ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Of Global.MicroVK.WindowPlayer)(Me.m_WindowPlayer)
                    End If
                End Set
            End Property
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public m_WindowPlayer As Global.MicroVK.WindowPlayer
        End Class
    End Module
End Namespace

#End If
