''' <summary>
''' Wraps audio API methods: each builds a query string by concatenation, sends it through VkPost,
''' and either deserializes the reply into an ObservableCollection of ApiTypes.audio via
''' MyJsonConvert or returns the raw token. Offsets are passed through as strings.
''' </summary>
Module audio
    Async Function GetAudio(offset As String) As Task(Of ObjectModel.ObservableCollection(Of ApiTypes.audio))
        Dim response = Await VkPost("audio.get", "count=100&offset=" & offset)
        ' Only the "items" member of the reply is deserialized, so any other fields alongside it
        ' are dropped.
        Dim items = Await MyJsonConvert.DeserializeObjectAsync(Of ObjectModel.ObservableCollection(Of ApiTypes.audio))(response("items").ToString)
        Return items
    End Function

    Async Function AudioSearch(q As String, offset As String) As Task(Of ObjectModel.ObservableCollection(Of ApiTypes.audio))
        ' Only q is URL-encoded; offset goes in as given, and auto_complete is always 1.
        Dim response = Await VkPost("audio.search", "q=" & NetHelper.UrlEncode(q) & "&auto_complete=1&offset=" & offset)
        Dim items = Await MyJsonConvert.DeserializeObjectAsync(Of ObjectModel.ObservableCollection(Of ApiTypes.audio))(response("items").ToString)
        Return items
    End Function

    Async Function AudioAdd(ByVal audio_id As Integer, owner_id As Integer) As Task(Of Newtonsoft.Json.Linq.JToken)
        ' The & operator turns the integers into decimal text, so audio_id 5 and owner_id -3 give
        ' "audio_id=5&owner_id=-3".
        Return Await VkPost("audio.add", "audio_id=" & audio_id & "&owner_id=" & owner_id)
    End Function

    Async Function GetRecommendations(offset As String) As Task(Of ObjectModel.ObservableCollection(Of ApiTypes.audio))
        Dim response = Await VkPost("audio.getRecommendations", "offset=" & offset)
        Dim items = Await MyJsonConvert.DeserializeObjectAsync(Of ObjectModel.ObservableCollection(Of ApiTypes.audio))(response("items").ToString)
        Return items
    End Function

    Async Function GetPopular(genre_id As String, only_eng As String, offset As String) As Task(Of ObjectModel.ObservableCollection(Of ApiTypes.audio))
        Dim method As String = "audio.getPopular"
        Dim response = Await VkPost(method, "genre_id=" & genre_id & "&only_eng=" & only_eng & "&offset=" & offset)
        ' Unlike the other list calls, this deserializes the whole reply rather than its "items"
        ' member, so the reply itself must be the array.
        Dim items = Await MyJsonConvert.DeserializeObjectAsync(Of ObjectModel.ObservableCollection(Of ApiTypes.audio))(response.ToString)
        Return items
    End Function

    Async Function SetBroadcast(audioo As String) As Task(Of Newtonsoft.Json.Linq.JToken)
        ' The audio value is inserted without URL encoding.
        Return Await VkPost("audio.setBroadcast", "audio=" & audioo)
    End Function

End Module
