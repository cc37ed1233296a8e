' Fetches VK user data through OtherApi.VkPost and deserializes it with MyJsonConvert. usersGet
' requests a fixed field list and tolerates deserialization errors. usersGetProfiles returns a
' collection of profiles for the given ids and fields.
Imports System.Collections.ObjectModel
Imports System.Runtime.CompilerServices
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports MicroVK.types
Imports MicroVK.ApiTypes

Partial Module users
    Async Function usersGet(user_id As String) As Task(Of user_info)
        ' Only element (0) of the response array is kept, so a comma-separated id list still
        ' yields just the first user.
        Dim json = (Await OtherApi.VkPost("users.get", "user_ids=" & user_id & "&fields=personal,bdate,nickname,contacts,connections,site,city,home_town,photo_200_orig,activities,interests,music,movies,tv,books,games,about,quotes,education,can_write_private_message, counters"))(0).ToString

        Dim settings As New JsonSerializerSettings
        settings.Error = AddressOf HandleFirstNameMissing

        Return Await MyJsonConvert.DeserializeObjectAsync(Of user_info)(json, settings)
    End Function

    <Extension()>
    Sub HandleFirstNameMissing(sender As Object, args As Newtonsoft.Json.Serialization.ErrorEventArgs)
        If True Then
            args.ErrorContext.Handled = True
        End If

    End Sub

    Async Function usersGetProfiles(user_ids As String, Optional fields As String = "") As Task(Of ObservableCollection(Of profile))
        Dim query As String
        ' An empty id list omits user_ids and sends only fields.
        If user_ids = "" Then
            query = "fields=" & fields
        Else
            query = "user_ids=" & user_ids & "&fields=" & fields
        End If
        Dim response As JToken = Await OtherApi.VkPost("users.get", query)
        Return Await MyJsonConvert.DeserializeObjectAsync(Of ObservableCollection(Of profile))(response.ToString)
    End Function
End Module
