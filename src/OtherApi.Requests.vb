Imports System.Collections.Specialized.NameValueCollection
Imports System.Net
Imports System.Text
Imports FirstFloor.ModernUI.Windows.Controls
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports MicroVK.LongPoll
Imports MicroVK.Bot.Commands
Imports MicroVK.types
Imports MicroVK.ApiTypes
Imports System.Windows.Controls
Imports System.Windows
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports System.Windows.Forms.Integration
Imports PropertyTools.Wpf
Imports FirstFloor.ModernUI.Presentation
Imports MicroVK.Controls
Imports System.Windows.Forms
Imports System.Runtime.CompilerServices
Imports MahApps.Metro

Partial Module OtherApi
#Region "Главные переменные"

    Dim WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    ' The sign-in address, for the dialog here and for PageLogin2.
    Public Const AuthorizeUrl As String = "https://oauth.vk.com/authorize?client_id=YOUR_APP_ID&scope=2080255&display=mobile&revoke=1&redirect_uri=https://oauth.vk.com/blank.html&v=5.14&response_type=token"
#End Region
    ''' <summary>
    ''' Выполняет вызов метода из API и обрабатывает "capcha needed" и другие ошибки
    ''' </summary>
    Async Function VkPost(Method As String, Params As String) As Task(Of JToken)
' The captcha branch jumps back here, so the same method is sent again with the captcha fields
' added to Params.
Retry:
        Dim replyText As String
        Using WC As New WebClient
            WC.Encoding = Encoding.UTF8
            WC.Headers.Add(HttpRequestHeader.ContentType, "application/x-www-form-urlencoded")

            Debug.Print("VK API > {0}.{1}", Method, Params)

            ' The token is read from saved settings only while the in-memory one is empty; after
            ' that it is reused for every call.
            If AccessToken.Length = 0 Then AccessToken = My.Settings.AccessToken

            Dim URL As String = "https://api.vk.com/method/" + Method
            ' Params is concatenated as is, so it must already be URL-encoded. For example,
            ' "user_id=1" becomes "user_id=1&v=5.14&access_token=…", and an empty Params gives a
            ' body starting with "&v=5.14".
            replyText = Await WC.UploadStringTaskAsync(URL, Params + "&v=5.14" + "&access_token=" + AccessToken)
        End Using

        ' Every reply is parsed as a JSON object, so a body that is not valid JSON throws here
        ' instead of returning Nothing.
        Dim reply As JObject = JObject.Parse(replyText)
        If Not IsNothing(reply("error")) Then
            Dim apiError As VKError = Await MyJsonConvert.DeserializeObjectAsync(Of VKError)(reply("error").ToString)

            ' Most codes only show a notification. Codes 5, 7 and 14 open windows. Codes not
            ' listed show the raw code, message and request parameters.
            Select Case apiError.error_code
                Case 1 ' Произошла неизвестная ошибка. Попробуйте повторить запрос позже.
                    ShowMicroVkNot("MicroVK - VKAPI", "Произошла неизвестная ошибка (" + Method + ")")

                Case 2 ' Приложение выключено. Необходимо включить приложение в настройках, https://vk.com/editapp?id={Ваш API_ID}
                    ShowMicroVkNot("MicroVK - VKAPI", "Приложение выключено (" + Method + ")")

                Case 3 ' Передан неизвестный метод.    
                    ShowMicroVkNot("MicroVK - VKAPI", "Передан неизвестный метод (" + Method + ")")

                Case 4 ' Неверная подпись.
                    ShowMicroVkNot("MicroVK - VKAPI", "Неверная подпись (" + Method + ")")

                Case 5 ' Авторизация пользователя не удалась. Возможно, передан неверный access_token
                    ' This flag stops another failing call from opening a second sign-in window
                    ' while one is already shown.
                    If Not IsAuthShow Then
                        ' The dialog is created once and reused, and the Closing handler is
                        ' attached only then, so it is never added twice.
                        If IsNothing(authDialog) Then
                            authDialog = New ModernDialog
                            AddHandler authDialog.Closing, AddressOf authDialog_Closing
                        End If

                        authDialog.Title = "Вход"
                        authDialog.Width = 640
                        authDialog.Height = 480
                        authDialog.SizeToContent = SizeToContent.Manual

                        ' A new browser is made for each sign-in because the previous one is
                        ' disposed after its dialog closes.
                        Dim WebBrowser1 As New System.Windows.Forms.WebBrowser
                        WebBrowser1.Url = New Uri(AuthorizeUrl)

                        ' The browser is kept in the module field so the completion handler works
                        ' with the page it loaded.
                        OtherApi.WebBrowser1 = WebBrowser1
                        authDialog.Content = New WindowsFormsHost With {.Child = OtherApi.WebBrowser1}

                        AddHandler OtherApi.WebBrowser1.DocumentCompleted, AddressOf WebBrowser1_LoadCompleted
                        OtherApi.IsAuthShow = True
                        ' This blocks until the window closes. After sign-in this call still
                        ' returns Nothing and the failed request is not sent again.
                        authDialog.ShowDialog()
                        OtherApi.IsAuthShow = False
                        OtherApi.WebBrowser1.Dispose()
                    End If
                Case 6 ' Слишком много запросов в секунду
                    ShowMicroVkNot("MicroVK - VKAPI", "Слишком много запросов в секунду (" + Method + ")")

                Case 7 ' Нет прав для выполнения этого действия
                    If ModernDialog.ShowMessage("Нет прав для выполнения этого действия (" + Method + ")" + vbNewLine + "Получить новые права доступа?", "MicroVK - VKAPI", MessageBoxButton.YesNo) = MessageBoxResult.Yes Then
                        My.Settings.AccessToken = ""
                        My.Settings.Save()
                        ' The new process must not find this one as the running instance.
                        My.Application.RemoveInstanceMonitor()
                        Forms.Application.Restart()
                        My.Application.Shutdown()
                    End If
                Case 8 ' Неверный запрос
                    ShowMicroVkNot("MicroVK - VKAPI", "Неверный запрос (" + Method + ")")

                Case 9 ' Слишком много однотипных действий
                    ShowMicroVkNot("MicroVK - VKAPI", "Слишком много однотипных действий (" + Method + ")")

                Case 10 ' Произошла внутренняя ошибка сервера
                    ShowMicroVkNot("MicroVK - VKAPI", "Произошла внутренняя ошибка сервера (" + Method + ")")

                Case 11 ' В тестовом режиме приложение должно быть выключено или пользователь должен быть залогинен
                    ShowMicroVkNot("MicroVK - VKAPI", "В тестовом режиме приложение должно быть выключено или пользователь должен быть залогинен (" + Method + ")")

                Case 14 ' Требуется ввод кода с картинки (Captcha)
                    ' A second call hitting a captcha while the window is open skips this block
                    ' and returns Nothing.
                    If Not IsCaptchaShow Then
                        IsCaptchaShow = True
                        Dim content As New StackPanel
                        Dim captchaNmb As New System.Windows.Controls.TextBox
                        ' The captcha_img value from the error is used as the image address, shown
                        ' at 130 by 50.
                        content.Children.Add(New Image With {.Source = New BitmapImage(New Uri(reply("error")("captcha_img").ToString())), .Stretch = Stretch.Uniform, .Width = 130, .Height = 50, .HorizontalAlignment = Windows.HorizontalAlignment.Left})
                        content.Children.Add(captchaNmb)

                        Dim captchaDialog As New ModernDialog
                        captchaDialog.Title = "Введите код"
                        captchaDialog.Content = content
                        ' Whatever is in the box when the window closes, even empty text, is sent
                        ' as the answer.
                        captchaDialog.ShowDialog()
                        IsCaptchaShow = False

                        ' captcha_sid links the typed key to the image that was shown. Both are
                        ' appended to the previous Params, for example
                        ' "user_id=1&captcha_sid=…&captcha_key=abc".
                        Params += "&captcha_sid=" + reply("error")("captcha_sid").ToString + "&captcha_key=" + captchaNmb.Text
                        ' If the reply is code 14 again, the window opens again with a new image.
                        GoTo Retry
                    End If

                Case 15 ' Доступ запрещен
                    ShowMicroVkNot("MicroVK - VKAPI", "Доступ запрещен (" + Method + ")")

                Case 16 ' Требуется выполнение запросов по протоколу HTTPS, т.к. пользователь включил настройку, требующую работу через безопасное соединение
                    ShowMicroVkNot("MicroVK - VKAPI", "Требуется выполнение запросов по протоколу HTTPS, т.к. пользователь включил настройку, требующую работу через безопасное соединение (" + Method + ")")

                Case 17 ' Требуется валидация пользователя
                    ShowMicroVkNot("MicroVK - VKAPI", "Требуется валидация пользователя (" + Method + ")")

                Case 20 ' Данное действие запрещено для не Standalone приложений.
                    ShowMicroVkNot("MicroVK - VKAPI", "Данное действие запрещено для не Standalone приложений (" + Method + ")")

                Case 21 ' Данное действие разрешено только для Standalone и Open API приложений.
                    ShowMicroVkNot("MicroVK - VKAPI", "Данное действие разрешено только для Standalone и Open API приложений (" + Method + ")")

                Case 23 ' Метод был выключен
                    ShowMicroVkNot("MicroVK - VKAPI", "Метод был выключен (" + Method + ")")

                Case 100 ' Один из необходимых параметров был не передан или неверен
                    ShowMicroVkNot("MicroVK - VKAPI", "Один из необходимых параметров был не передан или неверен (" + Method + ")")

                Case 101 ' Неверный API ID приложения.
                    ShowMicroVkNot("MicroVK - VKAPI", "Неверный API ID приложения (" + Method + ")")

                Case 113 ' Неверный идентификатор пользователя.
                    ShowMicroVkNot("MicroVK - VKAPI", "Неверный идентификатор пользователя (" + Method + ")")

                Case 150 ' Неверный timestamp.
                    ShowMicroVkNot("MicroVK - VKAPI", "Неверный timestamp (" + Method + ")")

                Case 200 ' Доступ к альбому запрещен
                    ShowMicroVkNot("MicroVK - VKAPI", "Доступ к альбому запрещен (" + Method + ")")

                Case 201 ' Доступ к аудио запрещен
                    ShowMicroVkNot("MicroVK - VKAPI", "Доступ к аудио запрещен (" + Method + ")")

                Case 203 ' Доступ к группе запрещен
                    ShowMicroVkNot("MicroVK - VKAPI", "Доступ к группе запрещен (" + Method + ")")

                Case 300 ' Альбом переполнен
                    ShowMicroVkNot("MicroVK - VKAPI", "Альбом переполнен (" + Method + ")")

                Case 500 ' Действие запрещено. Вы должны включить переводы голосов в настройках приложения
                    ShowMicroVkNot("MicroVK - VKAPI", "Действие запрещено. Вы должны включить переводы голосов в настройках приложения (" + Method + ")")

                Case 600 ' Нет прав на выполнение данных операций с рекламным кабинетом
                    ShowMicroVkNot("MicroVK - VKAPI", "Нет прав на выполнение данных операций с рекламным кабинетом (" + Method + ")")

                Case 603 ' Произошла ошибка при работе с рекламным кабинетом
                    ShowMicroVkNot("MicroVK - VKAPI", "Произошла ошибка при работе с рекламным кабинетом (" + Method + ")")

                Case Else
                    MsgMui("error_code: " & apiError.error_code & vbNewLine & "error_msg: " & apiError.error_msg & vbNewLine & "request_params: " & JsonConvert.SerializeObject(apiError.request_params))
            End Select

            ' Every error path ends here with Nothing, so callers must check for Nothing before
            ' using the result.
            Return Nothing
        Else
            ' Only the "response" member is returned, not the whole reply.
            Return reply("response")
        End If
    End Function

    ''' <summary>
    ''' Открывает ссылку, при необходимости предварительно проверив её
    ''' </summary>
    Async Function OpenLink(Url As String) As Task
        ' When checking is on, the link returned by the check is opened, not the text the user
        ' passed.
        If My.Settings.CheckLink Then
            Dim Check As CheskUrl = Await utils.checkURL(Trim(Url))
            ' Only the status "banned" blocks the link; any other status opens it.
            If Check.status = "banned" Then
                ShowMicroVkNot("Опасная ссылка", "Адрес заблокирован (" + Check.link + ")")
            Else
                StartWebLink(Check.link)
            End If
        Else
            StartWebLink(Trim(Url))
        End If
    End Function

    ''' <summary>
    ''' Открывает веб-адрес (http или https) в браузере
    ''' </summary>
    Private Sub StartWebLink(Link As String)
        Dim Target As Uri = Nothing
        ' Only absolute http and https addresses reach Process.Start. Relative addresses and other
        ' schemes are ignored without any message.
        If Uri.TryCreate(Link, UriKind.Absolute, Target) AndAlso
           (Target.Scheme = Uri.UriSchemeHttp OrElse Target.Scheme = Uri.UriSchemeHttps) Then
            Process.Start(Target.AbsoluteUri)
        End If
    End Sub

End Module
