Namespace Api
Friend Class Likes
    ''' <summary>
    ''' Добавляет specified объект в список «Мне нравится» текущего пользователя.
    ''' </summary>
    ''' <param name="type">Тип лайка</param>
    ''' <param name="owner_id">ID владельца комментария, к которому добавляется лайк или пустая строка, если лайк добавляется к записи на стене текущего пользователя.</param>
    ''' <param name="item_id">ID комментария, к которому добавляется лайк или, если объект —запись на стене или комментарий к фотографии, его id.</param>
    ''' <param name="access_key">Ключ доступа для закрытого объекта.</param>
    Public Shared Async Function Add(type As Enums.LikeTypes, owner_id As Integer, item_id As Integer, Optional access_key As String = "") As Task(Of LikesCount)

        ' type is sent by its enum member name and owner_id as a number, so 0 goes out as "0"
        ' rather than an empty value.
        Return Await MicroVkApi.GetResponse(Of LikesCount)("likes.add",
            {{"type", type.ToString()},
             {"item_id", item_id.ToString()},
             {"owner_id", owner_id.ToString()},
             {"access_key", access_key}
        }, False)

    End Function

    ''' <summary>
    ''' Удаляет указанный объект из списка «Мне нравится» текущего пользователя.
    ''' </summary>
    ''' <param name="type">Тип лайка</param>
    ''' <param name="owner_id">ID владельца комментария, к которому добавляется лайк или пустая строка, если лайк добавляется к записи на стене текущего пользователя.</param>
    ''' <param name="item_id">ID комментария, к которому добавляется лайк или, если объект —запись на стене или комментарий к фотографии, его id.</param>
    ''' <param name="access_key">Ключ доступа для закрытого объекта.</param>
    Public Shared Async Function Delete(type As Enums.LikeTypes, owner_id As Integer, item_id As Integer, Optional access_key As String = "") As Task(Of LikesCount)

        ' Uses the same parameters as Add; only the method name differs.
        Return Await MicroVkApi.GetResponse(Of LikesCount)("likes.delete",
            {{"type", type.ToString()},
             {"item_id", item_id.ToString()},
             {"owner_id", owner_id.ToString()},
             {"access_key", access_key}
        }, False)

    End Function

    ''' <summary>
    ''' As an Async Sub this cannot be awaited; likes is updated later, when the request finishes.
    ''' </summary>
    Public Shared Async Sub LikeToggle(ByVal likes As ApiTypes.likes, type As Enums.LikeTypes, owner_id As Integer, item_id As Integer)
        ' Without a likes object there is no state to toggle, so no request is sent.
        If likes Is Nothing Then Return

        If likes.user_likes Then
            Dim result = Await Delete(type, owner_id, item_id)
            ' Any answer means the like is gone, also when the count drops to 0.
            If result IsNot Nothing Then
                likes.user_likes = False
                likes.count = result.likes
            End If
        Else
            Dim result = Await Add(type, owner_id, item_id)
            ' likes changes only when the server returns a positive count; otherwise it keeps its
            ' previous state.
            If result IsNot Nothing AndAlso result.likes > 0 Then
                likes.user_likes = True
                likes.count = result.likes
            End If
        End If
    End Sub

End Class

End Namespace
