' Handles the player window's track check boxes: each handler reads the audio bound to the box's
' DataContext, awaits the matching audio API call and then shows a pop-up notice through
' ShowMicroVkNot.
Imports System.Windows
Imports System.Windows.Controls

Public Class WindowPlayer
    Inherits Window

    Private Async Sub AddToMyAudio(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Dim element As FrameworkElement = CType(sender, FrameworkElement)
        ' Only checking the box adds the track; clearing it sends no request and removes nothing.
        If CType(sender, CheckBox).IsChecked Then
            Dim Track As ApiTypes.audio = CType(element.DataContext, ApiTypes.audio)
            Await Api.Audio.Add(Track.id, Track.owner_id)
            ShowMicroVkNot(Track.artist & "-" & Track.title, "Добавлено в Ваши аудиозаписи")
        End If
    End Sub

    Private Async Sub SetAudioStatus(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Dim element As FrameworkElement = CType(sender, FrameworkElement)
        Dim Track As ApiTypes.audio = CType(element.DataContext, ApiTypes.audio)
        If CType(sender, CheckBox).IsChecked Then
            ' The broadcast target joins owner_id and id with an underscore, so owner 5 and id 42
            ' give "5_42"; clearing the box sends an empty string instead.
            Await Api.Audio.SetBroadcast(Track.owner_id & "_" & Track.id)
            ShowMicroVkNot(Track.artist & "-" & Track.title, "Аудиостатус установлен")
        Else
            Await Api.Audio.SetBroadcast("")
            ShowMicroVkNot("MicroVK", "Аудиостатус удален")
        End If
    End Sub
End Class
