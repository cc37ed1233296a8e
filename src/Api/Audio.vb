' Exposes VK audio API methods as shared async functions with no shared state. Each builds a
' two-column array of parameter name and value pairs and passes it, with the method name, to
' MicroVkApi.GetResponse. Each returns the response deserialized into the type that method
' expects, so calls can be made in any order.
Imports System.Collections.ObjectModel
Imports MicroVK.ApiTypes
Imports Newtonsoft.Json.Linq

Namespace Api
    Friend Class Audio
        Public Shared Async Function [Get](Optional offset As String = "") As Task(Of VKList(Of ApiTypes.audio))
            ' Page size is fixed at 100 tracks; the caller supplies only offset, which defaults to
            ' an empty string.
            Return Await MicroVkApi.GetResponse(Of VKList(Of ApiTypes.audio))("audio.get", New String(,) {{"offset", offset}, {"count", "100"}}, False)
        End Function
        ''' <summary>
        ''' audio.getById answers with a plain array of tracks.
        ''' </summary>
        Public Shared Async Function GetById(audios As String) As Task(Of ApiTypes.audio())
            Return Await MicroVkApi.GetResponse(Of ApiTypes.audio())("audio.getById", New String(,) {{"audios", audios}}, False)
        End Function

        Public Shared Async Function GetLyrics(lyrics_id As String) As Task(Of String)
            ' Read as a raw JToken so only the text field is pulled out; a Nothing response yields
            ' an empty string instead.
            Dim t As JToken = Await MicroVkApi.GetResponse(Of JToken)("audio.getLyrics", New String(,) {{"lyrics_id", lyrics_id}}, False)
            If t Is Nothing Then Return ""
            Return t.Item("text").ToString()
        End Function
        Public Shared Async Function Search(q As String, Optional offset As String = "") As Task(Of VKList(Of ApiTypes.audio))
            ' Only q is URL-encoded; offset and the fixed auto_complete value of 1 go through
            ' unchanged.
            Return Await MicroVkApi.GetResponse(Of VKList(Of ApiTypes.audio))("audio.search", New String(,) {{"q", q.UrlEncode}, {"auto_complete", "1"}, {"offset", offset}}, False)
        End Function
        Public Shared Async Function Add(audioId As String, ownerId As String) As Task(Of JToken)
            ' Returns the raw JToken, leaving interpretation of the result to the caller.
            Return Await MicroVkApi.GetResponse(Of JToken)("audio.add", New String(,) {{"audio_id", audioId}, {"owner_id", ownerId}}, False)
        End Function
        Public Shared Async Function GetPopular(Optional genre_id As String = "", Optional only_eng As String = "", Optional offset As String = "") As Task(Of ObservableCollection(Of ApiTypes.audio))
            ' Unlike Get and Search, the result is deserialized straight into an
            ' ObservableCollection rather than a VKList.
            Return Await MicroVkApi.GetResponse(Of ObservableCollection(Of ApiTypes.audio))("audio.getPopular", New String(,) {{"genre_id", genre_id}, {"only_eng", only_eng}, {"offset", offset}}, False)
        End Function
        Public Shared Async Function SetBroadcast(audio As String) As Task(Of JToken)
            Return Await MicroVkApi.GetResponse(Of JToken)("audio.setBroadcast", New String(,) {{"audio", audio}}, False)
        End Function
        Public Shared Async Function GetRecommendations(Optional offset As String = "", Optional target_audio As String = "", Optional shuffle As String = "") As Task(Of VKList(Of ApiTypes.audio))
            Return Await MicroVkApi.GetResponse(Of VKList(Of ApiTypes.audio))("audio.getRecommendations", New String(,) {{"offset", offset}, {"target_audio", target_audio}, {"shuffle", shuffle}}, False)
        End Function

    End Class
End Namespace
