' Wraps VK API photos methods: each function sends a method name and key–value parameter pairs
' through MicroVkApi.GetResponse and returns the result typed by its generic argument. The
' upload-server getters pair with the save methods for wall and message photos. Each save method
' forwards the server, photo and hash fields of a ResponseUploadServer it is given. Only
' GetComments works on its response before returning it.
Imports MicroVK.ApiTypes

Namespace Api
    Friend Class Photos

        Public Async Function [Get](param As String) As Task(Of VKList(Of photo))
            Dim photos As VKList(Of photo)
            ' The request has a single pair whose key is empty, and its value is whatever the
            ' caller passes in param.
            photos = Await MicroVkApi.GetResponse(Of VKList(Of photo))("photos.get", {{"", param}}, False)
            Return photos
        End Function


        Public Async Function GetById(photos As String) As Task(Of photo())
            Dim response As photo()
            response = Await MicroVkApi.GetResponse(Of photo())("photos.getById", {{"photos", photos}}, False)
            Return response
        End Function

        Shared Async Function SaveWallPhoto(upload As ResponseUploadServer, group_id As String) As Task(Of photo())
            Dim response As photo()
            ' group_id is sent as given alongside the three upload fields.
            response = Await MicroVkApi.GetResponse(Of photo())("photos.saveWallPhoto", {{"server", upload.server}, {"photo", upload.photo}, {"hash", upload.hash}, {"group_id", group_id}}, False)
            Return response
        End Function

        Shared Async Function GetWallUploadServer() As Task(Of UploadServer)
            Dim response As UploadServer
            response = Await MicroVkApi.GetResponse(Of UploadServer)("photos.getWallUploadServer", Nothing, False)
            Return response
        End Function

        Shared Async Function GetMessagesUploadServer() As Task(Of UploadServer)
            Dim response As UploadServer
            response = Await MicroVkApi.GetResponse(Of UploadServer)("photos.getMessagesUploadServer", Nothing, False)
            Return response
        End Function

        Shared Async Function SaveMessagesPhoto(upload As ResponseUploadServer) As Task(Of photo())
            Dim response As photo()
            response = Await MicroVkApi.GetResponse(Of photo())("photos.saveMessagesPhoto", {{"server", upload.server}, {"photo", upload.photo}, {"hash", upload.hash}}, False)
            Return response
        End Function

        Shared Async Function GetComments(owner_id As String, photo_id As String, Optional offset As Integer = 0) As Task(Of List(Of comment))
            Dim ret As ExVKList(Of comment)
            ' The offset is passed through ToEmptyStringIfZero. extended=1 asks VK to return
            ' profiles and groups with the comments, and the processing step below uses them.
            ret = Await MicroVkApi.GetResponse(Of ExVKList(Of comment))("photos.getComments", {{"owner_id", owner_id},
                                                                        {"photo_id", photo_id},
                                                                        {"offset", offset.ToEmptyStringIfZero()},
                                                                        {"extended", "1"}}, False)
            ' A null response returns Nothing rather than failing, so callers must check for it.
            If ret Is Nothing Then Return Nothing
            ApiHelper.ProcessingComments(ret.items, ret.profiles, ret.groups)
            Return ret?.items
        End Function

    End Class
End Namespace
