''' <summary>
''' The sign-in page that MainWindow opens with no stored token: the authorize page in a browser
''' (its token opens the main content), and AuthDirect's login and password panel for audio access.
''' </summary>
Public NotInheritable Class PageLogin2
    Private WithEvents WebBrowser1 As New Forms.WebBrowser

    Public Sub New()
        InitializeComponent()
        WebBrowserHost.Child = WebBrowser1
        ' After error 17 the validation address saved in redirect_uri opens instead; it also ends on
        ' blank.html with the token.
        WebBrowser1.Url = New Uri(If(My.Settings.redirect_uri.IsNullOrEmpty, OtherApi.AuthorizeUrl, My.Settings.redirect_uri))
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(sender As Object, e As Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        OtherApi.WebBrowser1_LoadCompleted(sender, e)
        If My.Settings.AccessToken.IsNullOrEmpty Then Return
        My.Settings.redirect_uri = ""
        My.Settings.Save()
        OtherApi.MyWindow1.OpenMainContent()
    End Sub
End Class
