' Audio message data that inherits the bindable playback Value and Maximum from ExtAudio.
Namespace ApiTypes
Public Class audio_msg
    Inherits ExtAudio

    Public Property duration As Integer
    Public Property waveform As Integer()
    Public Property link_ogg As String
    Public Property link_mp3 As String
End Class
End Namespace
