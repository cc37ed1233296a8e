' Marks the signed-in account online or offline through VkPost, discarding the reply.
Partial Module account
#Region "Online"
    ''' <summary>
    ''' Empty params suffice, since VkPost appends the version and access token.
    ''' </summary>
    Async Function SetOnline() As Task
        Await VkPost("account.setOnline", "")
    End Function

    Async Function SetOffline() As Task
        Await VkPost("account.setOffline", "")
    End Function
#End Region
End Module
