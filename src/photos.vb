' Wraps photo-related VK API methods. Each function posts a method name and a query string through
' OtherApi.VkPost, then deserializes the returned JSON with MyJsonConvert into photo or
' upload-server types.
Imports System.Collections.ObjectModel
Imports Newtonsoft.Json.Linq
Imports MicroVK.ApiTypes

Module photos
    Async Function PhotosGet(parameters As String) As Task(Of ObservableCollection(Of photo))
        ' Only the "items" array of the photos.get response is deserialized. The parameters string
        ' is sent unchanged, so callers must pass an already encoded query.
        Return Await MyJsonConvert.DeserializeObjectAsync(Of ObservableCollection(Of photo))((Await OtherApi.VkPost("photos.get", parameters))("items").ToString)
    End Function

    Async Function PhotosGetById(id As String) As Task(Of photo())
        Dim response = Await OtherApi.VkPost("photos.getById", "photos=" & id)
        Return Await MyJsonConvert.DeserializeObjectAsync(Of photo())(response.ToString)
    End Function

    Async Function MessagesGetPhotoUploadServer() As Task(Of UploadServer)
        Return (Await MyJsonConvert.DeserializeObjectAsync(Of UploadServer)((Await OtherApi.VkPost("photos.getMessagesUploadServer", "")).ToString))
    End Function

    Async Function copySavedMessagePhoto(param As ResponseUploadServer) As Task(Of photo())
        ' Sends the server, photo and hash values of an upload response back to the save method.
        Dim response = Await OtherApi.VkPost("photos.saveMessagesPhoto", "server=" & param.server & "&photo=" & param.photo & "&hash=" & param.hash)
        Return Await MyJsonConvert.DeserializeObjectAsync(Of photo())(response.ToString)
    End Function

End Module
