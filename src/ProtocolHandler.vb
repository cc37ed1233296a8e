' Handles activation links and builds desktop shortcuts that open them. ProcessingCommandLineArg
' takes the text after the protocol prefix and uses its first path segment, or the part before
' '?', as a command. It opens a dialog or the 2048 flyout, then may restore and activate the main
' window. GetQueryString supplies that text from the ClickOnce activation URI or the first
' command-line argument. UrlShortcutToDesktop asks for a name, may add compact=1, and writes a
' .url file to the desktop.
Imports System.Deployment.Application
Imports System.Windows
Imports System.Windows.Interop
Imports System.IO
Imports MicroVK.CSharp.Others

Public Class ProtocolHandler

    Public Shared Sub ProcessingCommandLineArg(activationData As String)

        ' Splitting on the prefix with empty entries removed keeps the first non-empty piece, so
        ' for prefix plus im?sel=5 it is im?sel=5. Without a prefix it is the whole input, and
        ' empty input leaves args Nothing and arg empty.
        Dim args = activationData.Split(New String() {"microvk://"}, StringSplitOptions.RemoveEmptyEntries).FirstOrDefault()
        Dim arg = ""
        If args IsNot Nothing AndAlso args.IndexOf("?", StringComparison.Ordinal) < 0 Then
            arg = args.Split(New String() {"/"}, StringSplitOptions.RemoveEmptyEntries).FirstOrDefault()
        ElseIf args IsNot Nothing AndAlso args.IndexOf("?", StringComparison.Ordinal) >= 0 Then
            arg = args.Split(New String() {"?"}, StringSplitOptions.RemoveEmptyEntries).FirstOrDefault()
        End If

        Dim showMainWindow = True
        If arg IsNot Nothing Then
            ' A path before the '?', as in im/?sel=5, leaves a slash in the command, which is
            ' stripped here.
            arg = arg.Replace("/", "")
            Select Case arg
                Case "im"

                    ' Parameters are read from the whole activation text. A sel starting with c is
                    ' a chat id with the c dropped, e.g. sel=c12 gives chat_id 12 and peer_id 0;
                    ' any other sel is a peer id.
                    Dim sel = MyExtension.GetParametr(activationData, "sel")
                    Dim compact = MyExtension.GetIntParametr(activationData, "compact")
                    Dim peer_id, chat_id As Integer
                    If sel.StartsWith("c", StringComparison.Ordinal) Then
                        chat_id = MyExtension.ToInt(sel.Substring(1))
                    Else
                        peer_id = MyExtension.ToInt(sel)
                    End If
                    Managers.MessagesManager.MessagesManager.OpenDialog(peer_id, chat_id, "", "", compact)
                    ' Compact mode opens only the dialog; the main window is shown only when
                    ' compact is 0.
                    showMainWindow = compact = 0
                Case "2048"
                    OtherApi.MyWindow1.ShowFlyout(MahApps.Metro.Controls.Position.Right, "_2048/Game2048.xaml", My.Resources.Game, True, 0, False)

                    My.Settings.isButton = True
                    showMainWindow = True
            End Select
        End If
        ' Unknown or missing commands also bring the main window forward, since showMainWindow starts True.
        If showMainWindow Then
            If OtherApi.MyWindow1.WindowState = WindowState.Minimized Then
                OtherApi.MyWindow1.WindowState = WindowState.Normal
            End If
            ' A failure in Show is reported and does not stop Activate from being called.
            Try
                OtherApi.MyWindow1.Show()
            Catch ex As Exception
                MetricaManager.ReportError(ex.Message, ex)
            End Try
            OtherApi.MyWindow1.Activate()
        End If

    End Sub

    Public Shared Function GetQueryString() As String
        Dim queryString As String = ""
        If DeploymentManager.IsNetworkDeployed Then
            ' If launched from network path, get query string for ClickOnce deployment
            If ApplicationDeployment.CurrentDeployment.ActivationUri IsNot Nothing Then
                queryString = ApplicationDeployment.CurrentDeployment.ActivationUri.ToString()
            End If
        Else
            ' If not ClickOnce deployment, get query string for command-line deployment.
            Dim args As [String]() = Environment.GetCommandLineArgs()
            ' Only the first argument is used; with no argument the text is empty.
            If args.Length > 1 Then
                queryString = args(1)
            Else
                queryString = [String].Empty
            End If
        End If

        ' Remove setup arguments passed to first run
        Return queryString.Replace("--squirrel-firstrun", "").Trim()

    End Function

    Public Shared Sub UrlShortcutToDesktop(name As String, url As String, imgUrl As String, Optional iconName As String = "")
        Dim dialog As New ToDesktopDialog(name)
        dialog.ShowDialog()
        ' Cancel writes no shortcut, whether a name was suggested or not.
        If Not dialog.Result Then dialog.Close() : Return
        name = dialog.UserName
        ' The flag is joined with &, so it parses only when url already carries a query string.
        If dialog.CompactViewCheckBox.IsChecked Then url += "&compact=1"

        dialog.Close()

        ' The .ico is kept under local application data because the shortcut keeps pointing at it
        ' after this method ends.
        Dim pathForApp As String = Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "MicroVK"), "Icons")
        If Not Directory.Exists(pathForApp) Then
            Directory.CreateDirectory(pathForApp)
        End If

        Dim desktopDir As String
        desktopDir = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        Dim icon = Path.Combine(pathForApp, iconName & ".jpg")
        Dim iconToShortcut = Path.Combine(pathForApp, iconName & ".ico")

        ' The download overwrites any existing file and times out after 5000 ms. Without an image
        ' URL, IconFile is written empty.
        If Not MyExtension.IsNullOrEmpty(imgUrl) Then
            My.Computer.Network.DownloadFile(imgUrl, icon, "", "", True, 5000, True)
            ImagingHelper.ConvertToIcon(icon, iconToShortcut, 48, False)
        Else
            iconToShortcut = ""
        End If

        Using outputFile As New StreamWriter(desktopDir + "\\" & name & ".url")
            outputFile.WriteLine("[InternetShortcut]")
            outputFile.WriteLine("URL=" + url)
            outputFile.WriteLine("IconIndex=0")
            outputFile.WriteLine("IconFile=" + iconToShortcut)
            outputFile.Flush()
        End Using
        ' Only the downloaded .jpg is removed. When nothing was downloaded the file is absent,
        ' which File.Delete does not treat as an error.
        File.Delete(icon)
    End Sub
End Class
