Imports Newtonsoft.Json.Linq
Imports System.Net
Imports FirstFloor.ModernUI.Windows.Controls
Imports System.Windows
Imports System.Windows.Forms.Integration
Imports System.Windows.Controls
Imports Microsoft.Runtime.CompilerServices

Partial Module Api
    Public IsCaptchaShow As Boolean = False
    Public IsAuthShow As Boolean = False
    Public md As ModernDialog

    Public AccessToken As String = ""

    ''' <summary>
    ''' Posts form-encoded parameters to the API method and returns the "response" token. For any
    ''' error it reports the error and returns Nothing, except a captcha, which repeats the request.
    ''' </summary>
    Async Function VkPost(ByVal Method As String, ByVal Str As String) As Task(Of JToken)
        Dim json As JObject
        Dim D = ""

6:
        ' The captcha retry jumps back here, so each attempt uses a new WebClient and rereads the
        ' token.
        Using w As New WebClient()
            w.Encoding = Text.Encoding.UTF8
            w.Headers.Add(HttpRequestHeader.ContentType, "application/x-www-form-urlencoded")
            ' The stored token is loaded only while the in-memory one is empty.
            If AccessToken.Length = 0 Then AccessToken = My.Settings.AccessToken
            Dim ho = "https://api.vk.com/method/" & Method
            ' Str is placed before the version and token. With an empty Str the body starts with
            ' "&v=5.14".
            D = Await w.UploadStringTaskAsync(ho, Str & "&v=5.14" & "&access_token=" & AccessToken)
        End Using
        json = JObject.Parse(D)
        ' A reply with an "error" key is treated as a failure whatever else it contains.
        If IsNothing(json("error")) = False Then
            Dim VkEr = Await MyJsonConvert.DeserializeObjectAsync(Of types.VKError)(json("error").ToString)
            Dim ErP As types.VKError = VkEr
            Select Case ErP.error_code
                Case 1
                    ShowMicroVkNot("MicroVK - VKAPI", "Произошла неизвестная ошибка (" & Method & ")")
                Case 2
                    ShowMicroVkNot("MicroVK - VKAPI", "Приложение выключено (" & Method & ")")
                Case 3
                    ShowMicroVkNot("MicroVK - VKAPI", "Передан неизвестный метод (" & Method & ")")
                Case 4
                    ShowMicroVkNot("MicroVK - VKAPI", "Неверная подпись (" & Method & ")")
                Case 5
                    ' While the modal dialog runs, other pending requests can still complete. This
                    ' flag keeps them from opening a second login window.
                    If Not IsAuthShow Then

                        ' The dialog is reused across logins, so the Closing handler is attached
                        ' only once.
                        If IsNothing(md) Then
                            md = New ModernDialog
                            AddHandler md.Closing, AddressOf md_Closing
                        End If

                        md.Title = "Вход"
                        md.Width = 640
                        md.Height = 480
                        md.SizeToContent = SizeToContent.Manual
                        ' A new browser is built each time because the previous one is disposed
                        ' after the dialog closes.
                        Dim Browser = New Windows.Forms.WebBrowser
                        Browser.Url = New Uri("https://oauth.vk.com/authorize?client_id=YOUR_APP_ID&scope=2080255&display=mobile&revoke=1&redirect_uri=https://oauth.vk.com/blank.html&v=5.14&response_type=token")
                        Browser.ScriptErrorsSuppressed = True
                        WebBrowser1 = Browser
                        md.Content = New WindowsFormsHost With {.Child = WebBrowser1}
                        AddHandler WebBrowser1.DocumentCompleted, AddressOf WebBrowser1_LoadCompleted


                        IsAuthShow = True
                        ' This blocks until the dialog closes. The failed request is not repeated
                        ' and returns Nothing.
                        md.ShowDialog()
                        IsAuthShow = False
                        WebBrowser1.Dispose()
                    End If
                Case 6
                    ShowMicroVkNot("MicroVK - VKAPI", "Слишком много запросов в секунду (" & Method & ")")
                Case 7
                    Dim DialogResult = ModernDialog.ShowMessage("Нет прав для выполнения этого действия (" & Method & ")" & vbNewLine & "Получить новые права доступа?", "MicroVK - VKAPI", MessageBoxButton.YesNo)
                    ' Yes clears the stored token and shuts this instance down. No leaves the
                    ' request failed.
                    If DialogResult = MessageBoxResult.Yes Then
                        Windows.Forms.Application.Restart()
                        My.Settings.AccessToken = ""
                        My.Application.Shutdown()
                    End If

                Case 8
                    ShowMicroVkNot("MicroVK - VKAPI", "Неверный запрос (" & Method & ")")
                Case 9
                    ShowMicroVkNot("MicroVK - VKAPI", "Слишком много однотипных действий (" & Method & ")")
                Case 10
                    ShowMicroVkNot("MicroVK - VKAPI", "Произошла внутренняя ошибка сервера (" & Method & ")")
                Case 11
                    ShowMicroVkNot("MicroVK - VKAPI", "В тестовом режиме приложение должно быть выключено или пользователь должен быть залогинен (" & Method & ")")
                Case 14
                    ' If a captcha dialog is already open, this request just fails with Nothing.
                    If Not IsCaptchaShow Then
                        IsCaptchaShow = True

                        Dim s As New StackPanel
                        Dim t As New TextBox
                        With s.Children
                            Dim i As New Image
                            i.Source = New Windows.Media.Imaging.BitmapImage(New Uri(json("error")("captcha_img").ToString))
                            i.Stretch = Windows.Media.Stretch.Uniform
                            i.Width = 130
                            i.Height = 50
                            i.HorizontalAlignment = HorizontalAlignment.Left
                            .Add(i)
                        End With
                        s.Children.Add(t)

                        Dim md = New ModernDialog
                        md.Title = "Введите код"
                        md.Content = s
                        md.ShowDialog()
                        ' The flag is cleared before retrying, so a new captcha error on the retry
                        ' shows the dialog again.
                        IsCaptchaShow = False
                        ' Each retry appends another sid and key pair to Str.
                        Str = Str & "&captcha_sid=" & json("error")("captcha_sid").ToString & "&captcha_key=" & t.Text
                        GoTo 6
                    End If
                Case 15
                    ShowMicroVkNot("MicroVK - VKAPI", "Доступ запрещен (" & Method & ")")
                Case 16
                    ShowMicroVkNot("MicroVK - VKAPI", "Требуется выполнение запросов по протоколу HTTPS, т.к. пользователь включил настройку, требующую работу через безопасное соединение (" & Method & ")")
                Case 17
                    ShowMicroVkNot("MicroVK - VKAPI", "Требуется валидация пользователя (" & Method & ")")
                Case 20
                    ShowMicroVkNot("MicroVK - VKAPI", "Данное действие запрещено для не Standalone приложений (" & Method & ")")
                Case 21
                    ShowMicroVkNot("MicroVK - VKAPI", "Данное действие разрешено только для Standalone и Open API приложений (" & Method & ")")
                Case 23
                    ShowMicroVkNot("MicroVK - VKAPI", "Метод был выключен (" & Method & ")")
                Case 100
                    ShowMicroVkNot("MicroVK - VKAPI", "Один из необходимых параметров был не передан или неверен (" & Method & ")")
                Case 101
                    ShowMicroVkNot("MicroVK - VKAPI", "Неверный API ID приложения (" & Method & ")")
                Case 113
                    ShowMicroVkNot("MicroVK - VKAPI", "Неверный идентификатор пользователя (" & Method & ")")
                Case 150
                    ShowMicroVkNot("MicroVK - VKAPI", "Неверный timestamp (" & Method & ")")
                Case 200
                    ShowMicroVkNot("MicroVK - VKAPI", "Доступ к альбому запрещен (" & Method & ")")
                Case 201
                    ShowMicroVkNot("MicroVK - VKAPI", "Доступ к аудио запрещен (" & Method & ")")
                Case 203
                    ShowMicroVkNot("MicroVK - VKAPI", "Доступ к группе запрещен (" & Method & ")")
                Case 300
                    ShowMicroVkNot("MicroVK - VKAPI", "Альбом переполнен (" & Method & ")")
                Case 500
                    ShowMicroVkNot("MicroVK - VKAPI", "Действие запрещено. Вы должны включить переводы голосов в настройках приложения (" & Method & ")")
                Case 600
                    ShowMicroVkNot("MicroVK - VKAPI", "Нет прав на выполнение данных операций с рекламным кабинетом (" & Method & ")")
                Case 603
                    ShowMicroVkNot("MicroVK - VKAPI", "Произошла ошибка при работе с рекламным кабинетом (" & Method & ")")
                ' Unlisted codes show the raw code, message and request parameters.
                Case Else
                    MsgMui("error_code: " & ErP.error_code &
                                        vbNewLine & "error_msg: " & ErP.error_msg &
                                        vbNewLine & "request_params: " & Newtonsoft.Json.JsonConvert.SerializeObject(ErP.request_params))
            End Select
            Return Nothing
        Else
            Return json("response")
        End If
    End Function

    ''' <summary>
    ''' With link checking on, the URL is checked first and a "banned" result is never opened.
    ''' </summary>
    Async Function CheckLink(ByVal Url As String) As Task
        If My.Settings.CheckLink Then
            Dim check = Await utils.CheckLink(Trim(Url))
            Dim c As types.CheskUrl = check

            If c.status = "banned" Then
                ShowMicroVkNot("Опасная ссылка", "Адрес заблокирован (" & c.link & ")")
            Else
                ' Links that are not banned are opened through OpenLink, which validates them
                ' again.
                If Url <> c.link Then
                    OpenLink(Url)
                Else
                    OpenLink(c.link)
                End If
            End If
        Else
            OpenLink(Trim(Url))
        End If
    End Function

    ''' <summary>
    ''' Only absolute http or https URIs reach Process.Start. Anything else, such as file paths or
    ''' other schemes, is ignored without notice.
    ''' </summary>
    Private Sub OpenLink(ByVal Url As String)
        Dim u As Uri = Nothing
        If Uri.TryCreate(Url, UriKind.Absolute, u) AndAlso
           (u.Scheme = Uri.UriSchemeHttp OrElse u.Scheme = Uri.UriSchemeHttps) Then
            Process.Start(u.AbsoluteUri)
        End If
    End Sub


End Module
