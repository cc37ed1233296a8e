Imports System.IO
Imports System.IO.Pipes
Imports System.Threading

Class Application
    Private Const InstanceMonitorName As String = "MicroVK.InstanceMonitor"
    Private _instanceMutex As Mutex
    Private _instancePipe As NamedPipeServerStream

    Private Async Sub Application_Startup(sender As Object, e As StartupEventArgs) Handles Me.Startup
        ' A second start hands its activation string to the running instance and ends.
        If MicroVKConst.UseApplicationInstanceMonitor AndAlso Not StartInstanceMonitor() Then
            Shutdown()
            Return
        End If

        Await MicroVKDB.Init()
        ThemeManager.Init()
        NetworkManager.InitProxy()

        Dim window As New MainWindow
        MainWindow = window
        ' MainWindow_Loaded sets OtherApi.MyWindow1 first, which ProtocolHandler works on.
        AddHandler window.Loaded, Sub()
                                      ProtocolHandler.ProcessingCommandLineArg(ProtocolHandler.GetQueryString())
                                      If _instanceMutex IsNot Nothing Then ListenInstances()
                                  End Sub
        window.Show()
    End Sub

    ''' <summary>
    ''' True for the first instance (it listens for later starts once the main window is loaded);
    ''' False when another instance runs (it has been handed this start's activation string).
    ''' </summary>
    Private Function StartInstanceMonitor() As Boolean
        Dim createdNew As Boolean
        _instanceMutex = New Mutex(False, InstanceMonitorName, createdNew)
        If Not createdNew Then
            Try
                Using client As New NamedPipeClientStream(".", InstanceMonitorName, PipeDirection.Out)
                    client.Connect(5000)
                    Using writer As New StreamWriter(client)
                        writer.Write(ProtocolHandler.GetQueryString())
                    End Using
                End Using
            Catch ex As Exception
                MetricaManager.ReportError(ex.Message, ex)
            End Try
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Each later start's activation string reaches ProtocolHandler on the UI thread, until
    ''' RemoveInstanceMonitor.
    ''' </summary>
    Private Async Sub ListenInstances()
        Do While _instanceMutex IsNot Nothing
            _instancePipe = New NamedPipeServerStream(InstanceMonitorName, PipeDirection.In, NamedPipeServerStream.MaxAllowedServerInstances, PipeTransmissionMode.Byte, PipeOptions.Asynchronous)
            Dim activationData As String
            Try
                Await _instancePipe.WaitForConnectionAsync()
                Using reader As New StreamReader(_instancePipe)
                    activationData = Await reader.ReadToEndAsync()
                End Using
            Catch ex As Exception
                ' RemoveInstanceMonitor closed the pipe (the loop ends), or that start broke off.
                _instancePipe.Dispose()
                Continue Do
            End Try
            ProtocolHandler.ProcessingCommandLineArg(activationData)
        Loop
    End Sub

    ''' <summary>
    ''' The settings pages write My.Settings as they change; they are kept when the program ends.
    ''' </summary>
    Private Sub Application_Exit(sender As Object, e As ExitEventArgs) Handles Me.Exit
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Lets a new process (DeploymentManager.RestartApp) start as the first instance.
    ''' </summary>
    Public Sub RemoveInstanceMonitor()
        _instanceMutex?.Dispose()
        _instanceMutex = Nothing
        _instancePipe?.Dispose()
    End Sub
End Class
