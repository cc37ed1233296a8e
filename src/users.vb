' Extension methods on a user id string that call users.get through OtherApi.VkPost and
' deserialize the reply with MyJsonConvert. getById asks for a long field list and returns one
' user_info. getExtendedById returns the whole reply array as a profile collection.
Imports System.Collections.ObjectModel
Imports System.Runtime.CompilerServices
Imports FirstFloor.ModernUI

Partial Module users
    <Extension()>
    Async Function getById(user_id As String) As Task(Of ApiTypes.user_info)
        Dim response = Await OtherApi.VkPost("users.get", "user_ids=" + user_id + "&fields=personal,bdate,nickname,contacts,connections,site,city,home_town,photo_200_orig,activities,interests,music,movies,tv,books,games,about,quotes,education,can_write_private_message, counters")

        ' The reply is read as an array and only its first user is kept, so several ids still give
        ' a single result.
        Dim json = response(0).ToString

        Dim setting As New Newtonsoft.Json.JsonSerializerSettings
        ' Deserialization errors go to HandleDeserializationCallBack instead of the serializer's
        ' default handling.
        setting.Error = AddressOf MyJsonConvert.HandleDeserializationCallBack

        Dim result = Await MyJsonConvert.DeserializeObjectAsync(Of ApiTypes.user_info)(json, setting)

        Return result
    End Function

    <Extension()>
    Async Function getExtendedById(user_id As String, Optional user_fields As String = "sex,online") As Task(Of ObservableCollection(Of types.profile))
        Dim query As String
        ' With an empty id, the request omits user_ids and sends only the fields.
        If user_id = "" Then
            query = "fields=" + user_fields
        Else
            query = "user_ids=" + user_id + "&fields=" + user_fields
        End If

        Dim response = Await OtherApi.VkPost("users.get", query)

        Return Await MyJsonConvert.DeserializeObjectAsync(Of ObservableCollection(Of types.profile))(response.ToString)
    End Function
End Module
