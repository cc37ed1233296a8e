' Checks a URL through utils.checkLink, URL-encoding it and deserializing the result into
' CheskUrl.
Imports System.Net
Imports MicroVK.ApiTypes

Partial Module utils

    Async Function CheskLink(url As String) As Task(Of CheskUrl)
        Dim response = Await OtherApi.VkPost("utils.checkLink", "url=" & WebUtility.UrlEncode(url))
        Return Await MyJsonConvert.DeserializeObjectAsync(Of CheskUrl)(response.ToString)
    End Function

End Module
