' Wraps the VK newsfeed.get and newsfeed.getLists calls. Fetched posts are post-processed together
' with the profiles and groups returned in the same response.
Imports MicroVK.ApiTypes

Namespace Api

    Friend Class Newsfeed

        Public Shared Async Function [Get](Optional parameters As String = "") As Task(Of NewsFeedVKList(Of wall_post))
            ' The empty key makes GetResponse append parameters verbatim; processing is skipped
            ' when the call failed.
            Dim res = Await MicroVkApi.GetResponse(Of NewsFeedVKList(Of wall_post))("newsfeed.get", New String(,) {{"", parameters}})
            If res IsNot Nothing Then
                ApiHelper.ProcessingWallPosts(res.items?.ToList, res.profiles, res.groups)
            End If

            Return res
        End Function

        Public Shared Async Function GetLists() As Task(Of VKList(Of NewsList))
            Return Await MicroVkApi.GetResponse(Of VKList(Of NewsList))("newsfeed.getLists")
        End Function

    End Class

End Namespace
