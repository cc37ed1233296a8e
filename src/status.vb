' Sets the status text, URL-encoding it before posting.
Imports System.Net

Module status
    Async Function setStatus(text As String) As Task
        Await OtherApi.VkPost("status.set", "text=" & WebUtility.UrlEncode(text))
    End Function
End Module
