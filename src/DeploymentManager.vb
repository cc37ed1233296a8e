' Collects shared helpers about the running executable and restarting it. ExeFolder and ExePath
' read the executing assembly on first use and cache the result in shared fields. RestartApp saves
' settings and starts a new process before calling OtherApi.Shutdown. The new process is either
' the executable or a launcher one folder up, and the launcher is used only when asked for and
' present.
Imports System.Reflection
Imports System.Windows.Threading
Imports System.Deployment.Application
Imports System.Windows
Imports System.IO

Public Class DeploymentManager
    Public Shared ReadOnly Property Version3 As String
        Get
            Dim asmVersion = Assembly.GetExecutingAssembly().GetName().Version
            Return String.Format("{0}.{1}.{2}", asmVersion.Major, asmVersion.Minor, asmVersion.Build)
        End Get
    End Property
    Public Shared ReadOnly Property RawVersion As Version
        Get
            Return Nothing
        End Get
    End Property
    Private Shared _exeFolder As String
    Public Shared ReadOnly Property ExeFolder As String
        Get
            ' An empty or null field triggers the lookup, so the folder is computed on the first
            ' read and reused afterwards.
            If (_exeFolder).IsNullOrEmpty Then
                _exeFolder = Directory.GetParent(Assembly.GetExecutingAssembly.Location).FullName
            End If
            Return _exeFolder
        End Get
    End Property
    Private Shared _exePath As String
    Public Shared ReadOnly Property ExePath As String
        Get
            If (_exePath).IsNullOrEmpty Then
                _exePath = Path.Combine(Directory.GetParent(Assembly.GetExecutingAssembly.Location).FullName, Assembly.GetExecutingAssembly.ManifestModule.Name)
            End If
            Return _exePath
        End Get
    End Property
    Public Shared Sub RestartApp(Optional isRunLauncher As Boolean = False)
        ' The cast yields Nothing when the current application is not this Application type, and
        ' the call is then skipped; settings are saved before any process starts, so the new
        ' instance reads them.
        TryCast(System.Windows.Application.Current, Application)?.RemoveInstanceMonitor()
        My.Settings.Save()
        If Not isRunLauncher Then
            Process.Start(ExePath)
        Else
            ' Falls back to restarting the executable itself when no launcher file exists.
            If Not RunLauncher() Then
                Process.Start(ExePath)
            End If
        End If
        OtherApi.Shutdown()
    End Sub
    Public Shared Function RunLauncher() As Boolean
        ' Looks one folder above the executable, so for an app in X\bin it checks X\MicroVK.exe.
        Dim launcher = Path.Combine(Directory.GetParent(ExeFolder).FullName, "MicroVK.exe")
        If File.Exists(launcher) Then
            Process.Start(launcher)
            Return True
        End If
        Return False
    End Function
    Public Enum DeploymentTypes As Integer
        ClickOnce = 0
        InnoSetup = 1
    End Enum
    Public Const DeploymentType As DeploymentTypes = DeploymentTypes.ClickOnce
    Public Shared ReadOnly Property IsNetworkDeployed As Boolean
        Get
            ' Any exception from the deployment query counts as not network deployed.
            Try
                Return ApplicationDeployment.IsNetworkDeployed
            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property
    Public Shared Sub FirstRun()
        NetHelper.RunTask(
          Sub()
          End Sub
        )

    End Sub
    Public Shared Property Config As Api.MicroVKConfig
End Class
