Imports System.Windows
Imports System.Windows.Controls

Public Class WindowPlayer
    Inherits Window

    ''' <summary>
    ''' This acts only when checked. Unchecking does not remove the track.
    ''' </summary>
    Private Async Sub AddToMyAudio(ByVal sender As Object, ByVal element As FrameworkElement)
        If CType(sender, CheckBox).IsChecked Then
            Dim Track As types.audio = CType(element.DataContext, types.audio)
            Await audio.Add(Track.id, Track.owner_id)
            ShowMicroVkNot(Track.artist & "-" & Track.title, "Добавлено в Ваши аудиозаписи")
        End If
    End Sub

    Private Async Sub SetAudioStatus(ByVal sender As Object, ByVal element As FrameworkElement)
        Dim Track As types.audio = CType(element.DataContext, types.audio)
        If CType(sender, CheckBox).IsChecked Then
            ' The broadcast id is owner_id, underscore, id. For example, owner 5 with track 42
            ' gives "5_42".
            Await audio.SetBroadcast(Track.owner_id & "_" & Track.id)
            ShowMicroVkNot(Track.artist & "-" & Track.title, "Аудиостатус установлен")
        Else
            ' An empty id removes the audio status.
            Await audio.SetBroadcast("")
            ShowMicroVkNot("MicroVK", "Аудиостатус удален")
        End If
    End Sub
End Class
