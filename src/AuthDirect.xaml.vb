' Signs the user in with a login and password through an OAuth password-grant token request and
' saves the returned access token in the settings. A web failure is logged through NetworkManager
' and shown by ShowError. A 401 reply asking for validation opens an AuthValidation dialog on the
' returned redirect URI. That dialog reports URLs back through OnMessage, which saves a token on
' success=1 and closes the dialog on success or fail.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Windows
Imports Newtonsoft.Json.Linq

Public NotInheritable Class AuthDirect
    ''' <summary>
    ''' Created on the first login click and reused afterwards, so its Credentials keep the login
    ''' and password typed at that time, while the query string always carries the current ones.
    ''' </summary>
    Private _webClient As WebClient
    Private _authValidation As AuthValidation

    Public Sub New()

        ' Этот вызов является обязательным для конструктора.
        InitializeComponent()

        ' Добавьте все инициализирующие действия после вызова InitializeComponent().

    End Sub

    Private Sub AudioTipsHyperlink_OnClick(sender As Object, e As RoutedEventArgs)
        If AudioTipsTextBlock.Visibility = Visibility.Collapsed Then
            AudioTipsTextBlock.Visibility = Visibility.Visible
        Else
            AudioTipsTextBlock.Visibility = Visibility.Collapsed
        End If
    End Sub

    Private Sub OnMessage(url As String)
        Dim success = MyExtension.GetIntParametr(url, "success")
        Dim fail = MyExtension.GetIntParametr(url, "fail")
        ' The check ends on blank.html with success=1 and the token, or with fail=1.
        If success = 1 Then
            My.Settings.AudioAccessToken = MyExtension.GetParametr(url, "access_token")
            My.Settings.Save()
        End If
        ' Closing the dialog ends the ShowDialog call in the login handler; any other URL leaves
        ' the dialog open.
        If success = 1 OrElse fail = 1 Then _authValidation.Close()
    End Sub

    Private Sub AuthDirect_OnLoaded(sender As Object, e As RoutedEventArgs)
    End Sub


    Sub ShowError(message As String)
        ErrorTextBlock.Text = message
        ErrorTextBlock.Visibility = Visibility.Visible
    End Sub

    Private Async Sub LoginButon_OnClick(sender As Object, e As RoutedEventArgs)
        ErrorTextBlock.Visibility = Visibility.Collapsed
        If _webClient Is Nothing Then
            _webClient = New WebClient
            _webClient.Encoding = Encoding.UTF8
            _webClient.Headers.Add(HttpRequestHeader.ContentType, "application/x-www-form-urlencoded")
            _webClient.Credentials = New NetworkCredential(LoginTextBox.Text, PasswordBox1.Password)
        End If
        Dim url = "https://oauth.vk.com/token?grant_type=password&client_id=YOUR_CLIENT_ID&client_secret=YOUR_CLIENT_SECRET&scope=8&test_redirect_uri=1&v=5.28&2fa_supported=1&username=" & Uri.EscapeDataString(LoginTextBox.Text) & "&password=" & Uri.EscapeDataString(PasswordBox1.Password)
        ' Stays Nothing unless a WebException carries an HTTP response, so the validation branch
        ' below only runs after a failed request.
        Dim res As HttpWebResponse = Nothing
        Try
            Dim response = JObject.Parse(Await _webClient.DownloadStringTaskAsync(url))
            My.Settings.AudioAccessToken = response("access_token").ToString
            My.Settings.Save()
        Catch ex As WebException
            res = TryCast(ex.Response, HttpWebResponse)
            NetworkManager.AddError(ex)
            ShowError(ex.Message)
        End Try

        If res IsNot Nothing AndAlso res.StatusCode = HttpStatusCode.Unauthorized Then
            Dim reader As New StreamReader(res.GetResponseStream())
            Dim errorJson = Await reader.ReadToEndAsync()
            Dim errorAnswer = JObject.Parse(errorJson)

            ' Only a need_validation error whose description contains "[2]" opens the validation
            ' dialog; every other 401 ends with the message already shown.
            If errorAnswer("error") IsNot Nothing AndAlso errorAnswer("error").ToString = "need_validation" AndAlso errorAnswer("error_description") IsNot Nothing AndAlso errorAnswer("error_description").ToString.Contains("[2]") Then
                Dim redirectUri = errorAnswer("redirect_uri").ToString
                _authValidation = New AuthValidation(redirectUri)
                AddHandler _authValidation.OnMessage, AddressOf OnMessage
                _authValidation.ShowDialog()
            End If
        End If
    End Sub

End Class
