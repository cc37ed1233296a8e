Imports System.Speech.Synthesis

''' <summary>
''' Reads notifications aloud through System.Speech when the IsSpeak setting is on, with the Voice,
''' SpeakRate and SpeakVolume settings.
''' </summary>
Public Module Speak
    Public SpeechSynthesizer1 As SpeechSynthesizer
    ''' <summary>
    ''' When each user's typing was last spoken, keyed by user id.
    ''' </summary>
    Public TypingDictionary As New Dictionary(Of String, Date)

    Public Sub Init()
        If SpeechSynthesizer1 Is Nothing Then SpeechSynthesizer1 = New SpeechSynthesizer
    End Sub

    Public Sub SpeakText(text As String)
        If Not My.Settings.IsSpeak OrElse text.IsNullOrEmpty Then Return
        Init()
        Try
            If Not My.Settings.Voice.IsNullOrEmpty Then SpeechSynthesizer1.SelectVoice(My.Settings.Voice)
            SpeechSynthesizer1.Rate = My.Settings.SpeakRate
            SpeechSynthesizer1.Volume = My.Settings.SpeakVolume
            SpeechSynthesizer1.SpeakAsync(text)
        Catch ex As Exception
            MetricaManager.ReportError(ex.Message, ex)
        End Try
    End Sub
End Module
