Imports System.Net
Imports System.Runtime.CompilerServices

Partial Module utils
    <Extension()>
    Async Function checkURL(link As String) As Task(Of ApiTypes.CheskUrl)
        ' The link is URL-encoded, so a '&' or '+' in it stays part of url.
        Dim response = Await OtherApi.VkPost("utils.checkLink", "url=" + WebUtility.UrlEncode(link))
        Dim result = Await MyJsonConvert.DeserializeObjectAsync(Of ApiTypes.CheskUrl)(response.ToString)

        Return result
    End Function
End Module
