Imports System.Collections.ObjectModel

''' <summary>
''' Stand-in for the player over the sound output (Un4seen.Bass, a device, not rebuilt here): it holds
''' only the program's own play queue and the index of the current track (-1: none); it plays nothing.
''' </summary>
Public Class BassPlayer
    Public Property Playlist1 As New ObservableCollection(Of ApiTypes.audio)
    Public Property PlaylistTecIndex1 As Integer = -1
End Class
