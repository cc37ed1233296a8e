Imports Newtonsoft.Json.Linq
Imports System.Net
Imports FirstFloor.ModernUI.Windows.Controls
Imports System.Windows
Imports System.Windows.Forms.Integration
Imports System.Windows.Controls
Imports Microsoft.Runtime.CompilerServices

Partial Module OtherApi
    Public IsCaptchaShow As Boolean = False
    Public IsAuthShow As Boolean = False
    Public authDialog As ModernDialog

    Public AccessToken As String = ""
    ''' <summary>
    ''' The player's queue (ControlAudio "playlist", WindowPlayer).
    ''' </summary>
    Public BassPlayer1 As New BassPlayer

    ''' <summary>
    ''' The main window; MyWindow is the same window under its other name.
    ''' </summary>
    Public MyWindow1 As MainWindow

    Public ReadOnly Property MyWindow As MainWindow
        Get
            Return MyWindow1
        End Get
    End Property

    ''' <summary>
    ''' The signed-in user (MainWindow.OpenMainContent loads it); Nothing until loaded.
    ''' </summary>
    Public MyUser As ApiTypes.user

    Public Sub MsgMui(text As String)
        ModernDialog.ShowMessage(text, "MicroVK", MessageBoxButton.OK)
    End Sub

    Public Sub Restart()
        DeploymentManager.RestartApp()
    End Sub

    Public Sub Shutdown()
        Application.Current.Shutdown()
    End Sub

    ''' <summary>
    ''' The sign-in dialog authDialog is shown again on the next error 5: closing only hides it.
    ''' </summary>
    Public Sub authDialog_Closing(sender As Object, e As ComponentModel.CancelEventArgs)
        e.Cancel = True
        authDialog.Hide()
    End Sub

    ''' <summary>
    ''' Sign-in ends on blank.html#access_token=…: the token is stored and the sign-in dialog closes.
    ''' </summary>
    Public Sub WebBrowser1_LoadCompleted(sender As Object, e As Forms.WebBrowserDocumentCompletedEventArgs)
        Dim token = MyExtension.GetParametr(e.Url.Fragment, "access_token")
        If Not e.Url.AbsolutePath.EndsWith("blank.html") OrElse token.IsNullOrEmpty Then Return
        AccessToken = token
        My.Settings.AccessToken = token
        My.Settings.Save()
        authDialog?.Close()
    End Sub

    ''' <summary>
    ''' The localised name of an attachment type: the resource named as the type, else the type's name.
    ''' </summary>
    Public Function AttachmentToString(type As Api.Enums.AttachmentsTypes) As String
        Return If(My.Resources.ResourceManager.GetString(type.ToString), type.ToString)
    End Function

    Public Function AttachmentToString(attachment As ApiTypes.attachment) As String
        Return If(attachment Is Nothing, "", AttachmentToString(attachment.type))
    End Function

    ''' <summary>
    ''' A resource text "male form|female form" in the form for sex (1 female, 2 male); a text without '|' stays as it is.
    ''' </summary>
    Public Function SexToString(text As String, sex As Integer) As String
        If text Is Nothing Then Return ""
        Dim forms = text.Split("|"c)
        Return If(sex = 1 AndAlso forms.Length > 1, forms(1), forms(0))
    End Function

    ''' <summary>
    ''' Puts the colour settings over the theme just loaded (ThemeManager.SetTheme): AccentColor as
    ''' the application resource Accent.
    ''' </summary>
    Public Sub UpdateTheme()
        Application.Current.Resources("Accent") = New SolidColorBrush(My.Settings.AccentColor)
    End Sub

    ''' <summary>
    ''' Shows a pop-up notice with a title and a text.
    ''' </summary>
    Public Sub ShowMicroVkNot(title As String, text As String)
        NotificationsManager.AddNotification(New WPFGrowlNotification.GrowlNotification With {.Content = New ControlNotificationMessage With {.DataContext = New MicroVKTypes.Notification With {.title = title, .text = text}}})
    End Sub

    ''' <summary>
    ''' Key (MessagesManager.GetKey) of the dialog the messages page shows; "" while none is shown.
    ''' </summary>
    Public ActiveDialogKey As String = ""

    Public Function IsWindowsNotActive() As Boolean
        Return Not MyWindow1.IsActive
    End Function

    ''' <summary>
    ''' Refreshes the status line of the dialog shown, when it is this one; a text that is not empty
    ''' is shown in place of the typing and online status.
    ''' </summary>
    Public Sub UpdatePageMessageStatus(user_id As Integer, chat_id As Integer, text As String)
        If ActiveDialogKey <> Managers.MessagesManager.MessagesManager.GetKey(user_id, chat_id) Then Return
        TryCast(TryCast(Managers.MessagesManager.MessagesManager.DialogsTabControl?.SelectedItem, MyTabItem)?.Content, ControlDialog)?.UpdateStatus(text)
    End Sub

End Module
