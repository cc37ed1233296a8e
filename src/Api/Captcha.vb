' Calls captcha.force with no parameters; as an Async Sub, callers cannot await completion.
Imports Newtonsoft.Json.Linq

Namespace Api
    Class Captcha
        Public Async Sub Force()
            Await MicroVkApi.GetResponse(Of JToken)("captcha.force", Nothing, False)
        End Sub
    End Class
End Namespace
