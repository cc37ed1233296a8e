' Sends VK API calls as HTTPS form POSTs and turns the JSON replies into typed results.
' GetResponse flattens a key/value table into a query string and passes it to VkPost. VkPost picks
' a token, posts the request, and deserializes a VKResponse wrapper. It then returns the wrapper's
' response, or reacts to the error code and returns Nothing. The shared Lang and AccessToken
' fields feed every request.
Imports System.Net
Imports System.Text
Imports System.Windows
Imports Newtonsoft.Json
Imports FirstFloor.ModernUI.Windows.Controls
Imports Microsoft.Win32
Imports System.Windows.Media.Imaging
Imports System.Windows.Media.Animation
Imports MicroVK.ApiTypes
Imports MicroVK.Utils
Imports System.Windows.Media
Imports System.Windows.Media.Effects
Imports MicroVK.PageTypes
Imports System.IO.Compression
Imports System.Windows.Threading
Imports System.Windows.Controls
Imports System.Net.NetworkInformation
Imports System.Threading.Tasks

Namespace Api

    Friend Class MicroVkApi

        ''' <summary>
        ''' Posted as the lang parameter on every request; if it is unset, the request carries an
        ''' empty lang=.
        ''' </summary>
        Public Shared Lang As String
        ''' <summary>
        ''' Cached user token; while it is empty, VkPost reloads it from My.Settings before each
        ''' request.
        ''' </summary>
        Public Shared AccessToken As String = ""

        ''' <summary>
        ''' Each args row is (key, value); the result is whatever VkPost returns, so callers must
        ''' expect Nothing on any failure.
        ''' </summary>
        Public Shared Async Function GetResponse(Of T)(method As String, Optional args As String(,) = Nothing, Optional useServiceToken As Boolean = False) As Task(Of T)
            Dim parameters As String = ""
            If args IsNot Nothing Then
                For i = 0 To args.GetLength(0) - 1
                    ' Rows with an empty value are skipped. A row with an empty key has its value
                    ' appended verbatim, so it can carry a ready query fragment. For example,
                    ' {{"count","10"},{"","offset=5"}} yields "count=10&offset=5&". Keys and
                    ' values are inserted as given.
                    If Not args(i, 1).IsNullOrEmpty Then
                        If Not args(i, 0).IsNullOrEmpty Then
                            parameters = String.Format("{0}={1}&", parameters & args(i, 0), args(i, 1))
                        Else
                            parameters = String.Format("{0}&", parameters & args(i, 1))
                        End If
                    End If
                Next
            End If

            Return Await VkPost(Of T)(method, parameters, "", useServiceToken)
        End Function

        Public Shared Async Function VkPost(Of T)(method As String, Optional parameters As String = "", Optional customToken As String = "", Optional useServiceToken As Boolean = False) As Task(Of T)
            Dim result As VKResponse(Of T)
            Dim responseText As String
            Dim post As String

' Retry point for the captcha case, which jumps back here with captcha fields added to parameters.
SendRequest:
            Using client As New WebClient()
                client.Encoding = Encoding.UTF8
                client.Headers.Add(System.Net.HttpRequestHeader.ContentType, "application/x-www-form-urlencoded")

                ' Lazy load so the saved token is picked up even if nothing assigned AccessToken
                ' yet.
                If AccessToken.Length = 0 Then
                    If Not My.Settings.AccessToken.IsNullOrEmpty Then
                        AccessToken = My.Settings.AccessToken
                    End If
                End If

                Dim url = "https://api.vk.com/method/" & method

                Dim token As String = ""

                ' The service token wins when useServiceToken is set; otherwise a non-empty
                ' customToken overrides the cached user token.
                If Not useServiceToken Then
                    If customToken = "" Then
                        token = AccessToken
                    Else
                        token = customToken
                    End If
                Else
                    If useServiceToken Then
                        token = "YOUR_SERVICE_TOKEN"
                    End If
                End If

                post = String.Format("{0}&lang={1}&v={2}&access_token={3}", parameters, Lang, MicroVKConst.ApiVersion, token)

                Try
                    responseText = Await client.UploadStringTaskAsync(url, post)
                Catch ex As Exception
                    ' A transport failure is logged and ends the call with Nothing, the default of
                    ' T, without reading a response.
                    NetworkManager.AddError(ex)
                    Return Nothing
                End Try
            End Using

            result = Await MyJsonConvert.DeserializeObjectAsync(Of VKResponse(Of T))(responseText)

            If result.error IsNot Nothing Then '--------------- Проверяем на наличие ошибки ---------------
                MetricaManager.ReportError("VKAPIError - " & method, New Exception(result.error.ToJson))

                Select Case result.error.error_code
                    ' Clears the saved token and restarts the app, except for methods starting
                    ' with apps.get or execute.getConfig, which simply return Nothing.
                    Case 5
                        If Not method.StartsWith("apps.get", StringComparison.Ordinal) AndAlso
                           Not method.StartsWith("execute.getConfig", StringComparison.Ordinal) Then
                            My.Settings.AccessToken = ""
                            My.Settings.Save()

                            OtherApi.Restart()
                        End If
                        Exit Select
                    Case 14 'Captcha needed'
                        ' The flag stops a second captcha dialog from opening while one is shown;
                        ' a call that hits it just returns Nothing.
                        If Not OtherApi.IsCaptchaShow Then
                            OtherApi.IsCaptchaShow = True
                            Dim stckPanel As New StackPanel
                            Dim txbKey As New TextBox

                            stckPanel.Children.Add(New Image() With {.Source = New System.Windows.Media.Imaging.BitmapImage(New Uri(result.error.captcha_img)), .Stretch = Stretch.Uniform, .Width = 130, .Height = 50, .HorizontalAlignment = HorizontalAlignment.Left})
                            stckPanel.Children.Add(txbKey)

                            Dim dlg = New ModernDialog With {
                                .Title = My.Resources.ApiError14,
                                .Content = stckPanel
                            }
                            ' Blocks until the dialog closes; the box's text is sent as typed,
                            ' even if empty.
                            dlg.ShowDialog()
                            OtherApi.IsCaptchaShow = False

                            ' Appended to the existing parameters, so each further captcha adds
                            ' another pair rather than replacing the old one.
                            parameters &= "&captcha_sid=" & result.error.captcha_sid & "&captcha_key=" & txbKey.Text

                            GoTo SendRequest
                        End If
                        Exit Select
                    Case 17

                        ' Saves the returned redirect_uri, clears the token and restarts, unless
                        ' the method starts with apps.get.
                        If Not method.StartsWith("apps.get", StringComparison.Ordinal) Then 'Validation needed'
                            OtherApi.ShowMicroVkNot("MicroVK - VKAPI", My.Resources.ApiError17 & " (" & method & ")")

                            My.Settings.redirect_uri = result.error.redirect_uri
                            My.Settings.AccessToken = ""
                            My.Settings.Save()

                            OtherApi.Restart()
                        End If
                        Exit Select

                    Case Else
                        ' Looks for a localized message named after the code, for example
                        ' "ApiError6" for code 6, and falls back to the server's error_msg.
                        Dim err = My.Resources.ResourceManager.GetString("ApiError" & result.error.error_code)

                        If Not err.IsNullOrEmpty Then
                            OtherApi.ShowMicroVkNot("MicroVK - VKAPI", err & " (" & method & ")")
                        Else
                            OtherApi.ShowMicroVkNot("MicroVK - VKAPI", result.error.error_msg & " (" & method & ")")
                        End If
                        Exit Select
                End Select

                ' Every error path, including the ones above that restart, ends the call with
                ' Nothing.
                Return Nothing
            End If

            Return result.response
        End Function

    End Class

End Namespace
