' Marks the signed-in account online or offline by posting the matching account method, with no
' parameters, through VkPost.
Imports Newtonsoft.Json.Linq
Imports System.Timers
Imports Microsoft.Runtime.CompilerServices

Partial Module account
    Public Async Function VkSetOnline() As Task
        Await VkPost("account.setOnline", "")
    End Function

    Public Async Function VkSetOffline() As Task
        Await VkPost("account.setOffline", "")
    End Function
End Module
