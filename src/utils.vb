Imports System.Net
Imports System.Runtime.CompilerServices

Partial Module utils
    <Extension()>
    Async Function checkURL(link As String) As Task(Of ApiTypes.CheskUrl)
        ' The link is HTML-encoded, not URL-encoded, before being sent as url.
        Dim req = Await OtherApi.VkPost("utils.checkLink", "url=" + WebUtility.HtmlEncode(link))
        Dim result = Await MyJsonConvert.DeserializeObjectAsync(Of ApiTypes.CheskUrl)(req.ToString)

        Return result
    End Function
End Module
