Imports FirstFloor.ModernUI.Windows
Imports FirstFloor.ModernUI.Windows.Navigation
Imports MicroVK.ApiTypes

''' <summary>
''' A user's profile: photo, name, last activity and the profile fields that are filled. The fragment
''' gives user_id and margin, the left margin of the page (-360 hides the photo column when the page
''' sits in a narrow frame, as in ControlFriendsLists).
''' </summary>
Public NotInheritable Class PageUserInfo
    Implements IContent

    ''' <summary>
    ''' The fragment is read again on every navigation, and the user and the last activity are
    ''' fetched one after the other before anything is shown.
    ''' </summary>
    Public Async Sub OnFragmentNavigation(e As FragmentNavigationEventArgs) Implements IContent.OnFragmentNavigation
        Dim userId = e.Fragment.GetIntParametr("user_id")
        ' The margin is applied before the awaits, so the layout shifts at once while the data is
        ' still loading.
        RootGrid.Margin = New Thickness(e.Fragment.GetIntParametr("margin"), 0, 0, 0)
        Dim info As New GetUserInfo With {
            .user = Await users.usersGet(userId.ToString),
            .lastActivity = Await Api.Messages.GetLastActivity(userId)}
        ' The text and the field list below read this same info object.
        DataContext = info

        Dim la = info.lastActivity
        ' No activity data gives an empty line, and online wins over the time. Otherwise time, in
        ' Unix seconds, is shown in local time with the general short pattern.
        LastActivityTextBlock.Text = If(la Is Nothing, "", If(la.online, My.Resources.Online,
            My.Resources.LastActivity & " " & DateTimeOffset.FromUnixTimeSeconds(la.time.ToInt).LocalDateTime.ToString("g")))

        Dim u = info.user
        ' With no user, the field list is emptied so the previous user's fields are not left on
        ' screen.
        If u Is Nothing Then
            FieldsItemsControl.ItemsSource = Nothing
            Return
        End If
        ' Column 0 holds the label and column 1 the profile value, which can be Nothing, as
        ' city?.title is when no city is set.
        Dim rows(,) As String = {
            {My.Resources.birthday, u.bdate},
            {My.Resources.city, u.city?.title},
            {My.Resources.Hometown, u.home_town},
            {My.Resources.mobile_phone, u.mobile_phone},
            {My.Resources.additional_phone, u.home_phone},
            {My.Resources.Skype, u.skype},
            {My.Resources.Website, u.site},
            {My.Resources.education, u.university_name},
            {My.Resources.faculty, u.faculty_name},
            {My.Resources.activities, u.activities},
            {My.Resources.interests, u.interests},
            {My.Resources.favorite_music, u.music},
            {My.Resources.favorite_films, u.movies},
            {My.Resources.Favourite_teleshows, u.tv},
            {My.Resources.favorite_Books, u.books},
            {My.Resources.favorite_games, u.games},
            {My.Resources.favorite_Quotes, u.quotes},
            {My.Resources.About_Me, u.about}}
        ' Only rows with a value are kept, in table order. For example, a user with only bdate and
        ' skype gives two pairs, birthday and then Skype.
        FieldsItemsControl.ItemsSource = Enumerable.Range(0, rows.GetLength(0)).
            Where(Function(i) Not rows(i, 1).IsNullOrEmpty).
            Select(Function(i) New KeyValuePair(Of String, String)(rows(i, 0), rows(i, 1))).ToList()
    End Sub

    Public Sub OnNavigatedFrom(e As NavigationEventArgs) Implements IContent.OnNavigatedFrom
    End Sub

    Public Sub OnNavigatedTo(e As NavigationEventArgs) Implements IContent.OnNavigatedTo
    End Sub

    Public Sub OnNavigatingFrom(e As NavigatingCancelEventArgs) Implements IContent.OnNavigatingFrom
    End Sub
End Class
