Imports System.Windows

Public Class DialogStyleSettings

    ''' <summary>
    ''' Resets the light and dark colour sets and the avatar flags to the defaults declared for each
    ''' setting, and saves them.
    ''' </summary>
    Private Sub ResetButton_OnClick(sender As Object, e As RoutedEventArgs)
        With My.Settings
            ' DefaultValue comes back as Object, so CBool and ToString convert it to the
            ' property's type.
            .dsAvatar = CBool(.Properties("dsAvatar").DefaultValue)
            .dsAvatarOut = CBool(.Properties("dsAvatarOut").DefaultValue)
            .dsColor = .Properties("dsColor").DefaultValue.ToString
            .dsFontColor = .Properties("dsFontColor").DefaultValue.ToString
            .dsColorOut = .Properties("dsColorOut").DefaultValue.ToString
            .dsFontColorOut = .Properties("dsFontColorOut").DefaultValue.ToString

            .dsColorDark = .Properties("dsColorDark").DefaultValue.ToString
            .dsFontColorDark = .Properties("dsFontColorDark").DefaultValue.ToString
            .dsColorOutDark = .Properties("dsColorOutDark").DefaultValue.ToString
            .dsFontColorOutDark = .Properties("dsFontColorOutDark").DefaultValue.ToString
            .Save()
        End With
    End Sub


End Class
