' Wraps friend-related remote API methods as shared async functions that each build a two-column
' string table of parameter names and values, then pass it with a method name to
' MicroVkApi.GetResponse. Each call awaits the result, deserialized into the type given as
' GetResponse's generic argument. The class keeps no state of its own, so the calls are
' independent and need no particular order. Most calls target names under "friends.", while
' GetOnline and GetMutual target names under "execute.".
Imports System.Collections.ObjectModel
Imports MicroVK.Api.Enums
Imports MicroVK.ApiTypes

Namespace Api
''' <summary>
''' Holds no fields, and every member is Shared, so callers use it without creating an instance.
''' </summary>
Friend Class Friends

    ''' <summary>
    ''' Возвращает список идентификаторов пользователей или расширенную информацию о пользователях, 
    ''' являющихся друзьями текущего пользователя.
    ''' </summary>
    ''' <param name="user_id">
    ''' Идентификатор пользователя, для которого необходимо получить список друзей.
    ''' Обратите внимание, для серверных ключей доступа этот параметр является обязательным.
    ''' По умолчанию — идентификатор текущего пользователя.
    ''' </param>
    ''' <param name="offset">
    ''' Смещение, необходимое для выборки определенного подмножества друзей.
    ''' </param>
    ''' <param name="count">
    ''' Количество друзей, которое необходимо вернуть.
    ''' </param>
    ''' <param name="fields">
    ''' Дополнительные поля профилей, которые необходимо вернуть.
    ''' </param>
    ''' <param name="name_case">
    ''' В случае указания падежа – именительный, родительный, 
    ''' дательный, винительный, творительный или предложный ('nom','gen','dat','acc','ins','abl'), 
    ''' возвращает имя и фамилию пользователя в соответствующем падеже.
    ''' </param>
    ''' <param name="list_id">
    ''' ID списка друзей, из которого необходимо получить список друзей. 
    ''' Обратите внимание, для серверных ключей доступа этот параметр является обязательным.
    ''' </param>
    ''' <param name="order">
    ''' Сортировка полученного списка
    ''' </param>
    Public Shared Async Function [Get](Optional user_id As String = "", Optional offset As String = "",
                                     Optional count As String = "", Optional fields As fields() = Nothing,
                                     Optional name_case As String = "",
                                     Optional list_id As Integer = 0,
                                     Optional order As String = "hints") As Task(Of VKList(Of user))

        ' Every row is sent even when its value is an empty string, so how empty values are
        ' treated rests with GetResponse. A list_id of 0 becomes an empty string rather than "0":
        ' list_id 5 sends "5", and the default 0 sends "". The fields array goes through the
        ' ToVKEnums extension to become a single string value.
        Return Await MicroVkApi.GetResponse(Of VKList(Of user))("friends.get",
                                                                  New String(,) {
                                                                     {"fields", fields.ToVKEnums},
                                                                     {"order", order},
                                                                     {"user_id", user_id},
                                                                     {"offset", offset},
                                                                     {"count", count},
                                                                     {"name_case", name_case},
                                                                     {"list_id", If(list_id = 0, "", list_id.ToString())}
                                                                  }, False)


    End Function

    ''' <summary>
    ''' Fetches friends through "execute.FriendsOnline" and returns them as an ObservableCollection
    ''' rather than the VKList wrapper that the friends.* calls use.
    ''' </summary>
    Public Shared Async Function GetOnline(user_id As String, Optional offset As String = "") _
        As Task(Of ObservableCollection(Of user))

        ' The order value depends on whose friends are requested: "hints" when user_id equals the
        ' current user's id text, otherwise "random". If OtherApi.MyUser is Nothing, the whole ?.
        ' chain yields Nothing. VB string equality treats Nothing like an empty string, so an
        ' empty user_id still selects "hints", while any non-empty id selects "random".
        Dim response =
                Await _
                    MicroVkApi.GetResponse(Of ObservableCollection(Of user))("execute.FriendsOnline",
                                                                             New String(,) _
                                                                                 {
                                                                                     {"user_id", user_id},
                                                                                     {
                                                                                         "order",
                                                                                         If(user_id = OtherApi.MyUser?.id.ToString(), "hints", "random")
                                                                                     },
                                                                                     {
                                                                                         "offset", offset
                                                                                     }
                                                                                 }, False)

        Return response
    End Function

    ''' <summary>
    ''' Fetches mutual friends through "execute.FriendGetMutual". Unlike GetOnline, it sends no
    ''' order row, only user_id and offset, and offset defaults to an empty string.
    ''' </summary>
    Public Shared Async Function GetMutual(user_id As String, Optional offset As String = "") _
        As Task(Of ObservableCollection(Of user))

        Dim response =
                Await _
                    MicroVkApi.GetResponse(Of ObservableCollection(Of user))("execute.FriendGetMutual",
                                                                             New String(,) _
                                                                                 {
                                                                                     {"user_id", user_id},
                                                                                     {
                                                                                         "offset", offset
                                                                                     }
                                                                                 }, False)

        ' The awaited collection is handed back unchanged; no filtering or sorting happens on this
        ' side.
        Return response
    End Function

    Public Shared Async Function GetLists() As Task(Of VKList(Of FriendListItem))
        ' Always sends return_system as "1", with no parameter letting the caller change it, and
        ' deserializes the answer into a VKList of FriendListItem.
        Dim response = Await MicroVkApi.GetResponse(Of VKList(Of FriendListItem))("friends.getLists",
                                                                                  New String(,) _
                                                                                      {
                                                                                          {"return_system", "1"}
                                                                                      }, False)

        Return response
    End Function

    Public Shared Async Function EditList(name As String, list_id As Integer, add_user_ids As List(Of Integer),
                                          delete_user_ids As List(Of Integer)) As Task(Of Integer)
        ' The name passes through UrlEncode before going into the table, while list_id is sent as
        ' its decimal text. Each id list is joined with commas, so ids 1, 2 and 3 become "1,2,3".
        ' The Integer result is returned exactly as GetResponse produces it.
        Return Await MicroVkApi.GetResponse(Of Integer)("friends.editList",
                                                        New String(,) {
                                                            {"name", name.UrlEncode},
                                                            {"list_id", list_id.ToString()},
                                                            {"add_user_ids", add_user_ids.Join(",")},
                                                            {"delete_user_ids", delete_user_ids.Join(",")}
                                                        }, False)
    End Function

    Public Shared Async Function Search(q As String) As Task(Of VKList(Of user))
        ' The query q passes through UrlEncode, as the list name does in EditList, whereas user_id
        ' and the other values in the remaining methods are placed in the table unchanged.
        Dim response = Await MicroVkApi.GetResponse(Of VKList(Of user))("friends.search",
                                                                        New String(,) {
                                                                            {"q", q.UrlEncode}
                                                                        }, False)
        ' Returns the awaited VKList directly, so callers see whatever GetResponse produced for
        ' "friends.search".
        Return response
    End Function

End Class
End Namespace
