Imports MicroVK.ApiTypes

Namespace Api
Friend Class Groups

    ''' <summary>
    ''' none is the default filter in Get; the text sent for each member comes from ToVKEnum.
    ''' </summary>
    Public Enum GetFilter
        admin
        editor
        moder
        groups
        publics
        events
        none
    End Enum

    ''' <summary>
    ''' Проверяет, является ли пользователь участником сообщества. 
    ''' </summary>
    ''' <param name="group_id">ID или screen_name сообщества.</param>
    ''' <returns>True - если пользователья состоит в группе</returns>
    Public Shared Async Function IsMember(group_id As String) As Task(Of Boolean)

        Return Await MicroVkApi.GetResponse(Of Boolean)("groups.isMember", {{"group_id", group_id}}, False)

    End Function

    ''' <summary>
    ''' Возвращает список сообществ указанного пользователя. 
    ''' </summary>
    ''' <param name="user_id">идентификатор пользователя. По умолчанию — идентификатор текущего пользователя.</param>
    ''' <returns>Object VKList с записями class group.</returns>
    Public Shared Async Function [Get](Optional user_id As String = "", Optional extended As Boolean = False, Optional filter As GetFilter = GetFilter.none) As Task(Of VKList(Of group))

        ' extended is sent as "1" or as an empty string, never "0"; user_id defaults to an empty
        ' string.
        Return Await MicroVkApi.GetResponse(Of VKList(Of group))(
        "groups.get",
        {{"user_id", user_id},
         {"extended", If(extended, "1", "")},
         {"filter", filter.ToVKEnum}}, False)

    End Function

    ''' <summary>
    ''' Возвращает информацию о сообществе. 
    ''' </summary>
    ''' <param name="group_id">ID сообщества или его screen_name; несколько — через запятую (по умолчанию — screen_name текущего пользователя).</param>
    ''' <returns>Массив, содержащий объекты.</returns>
    Public Shared Async Function GetById(Optional group_id As String = "", Optional extended As Boolean = False, Optional fields As Enums.fields() = Nothing) As Task(Of group())

        ' fields defaults to Nothing and is handed to ToVKEnums unchanged, so that extension has
        ' to accept a null array.
        Return Await MicroVkApi.GetResponse(Of group())(
        "groups.getById",
        {{"group_ids", group_id},
         {"extended", If(extended, "1", "")},
         {"fields", fields.ToVKEnums}}, False)

    End Function

    ''' <summary>
    ''' Возвращает список участников сообщества. 
    ''' </summary>
    ''' <param name="group_id">Идентификатор сообщества.</param>
    ''' <returns>профилей участников сообщества.</returns>
    Public Shared Async Function GetMembers(group_id As String) As Task(Of VKList(Of user))

        ' The member fields and sort order are fixed here; no offset or count is sent, so the
        ' server's defaults decide how many members come back.
        Return Await MicroVkApi.GetResponse(Of VKList(Of user))(
        "groups.getMembers",
        {{"group_id", group_id},
         {"fields", "photo_100"},
         {"sort", "time_desc"}}, False)

    End Function

    ''' <summary>
    ''' С помощью этого метода пользователь может вступить в группу, публичную страницу, а также подтвердить участие во встрече.
    ''' </summary>
    ''' <param name="group_id">Идентификатор сообщества или его короткий адрес (например, apiclub или club1).</param>
    ''' <returns>code = 1 - анкета полностью заполнена и оповещение отправлено администраторам сообщества; <para/>code = 2 - анкета заполнена не полностью. В этом случае необходимо перенаправить пользователя на полную версию сайта для заполнения анкеты.</returns>
    Public Shared Async Function Join(group_id As String) As Task(Of Integer)
        ' The raw Integer response is returned unchanged; callers interpret the result codes.
        Return Await MicroVkApi.GetResponse(Of Integer)("groups.join", {{"group_id", group_id}}, False)
    End Function

End Class
End Namespace
