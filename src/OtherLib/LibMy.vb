' Holds a stored account's identity and token, BASS audio effect settings, and a small
' notification settings type.
Imports System.Windows
Imports Un4seen.Bass
Imports Un4seen.Bass.AddOn.Fx

Namespace OtherLib
Public Class MicroVkAccount
    Public Property full_name As String

    Public Property photo As String

    Public Property AccessToken As String
    Public Property id As String
End Class

''' <summary>
''' Each effect pairs an on flag with a parameter block. Every block starts with lChannel set to
''' BASS_BFX_CHANALL, so the effect covers all channels.
''' </summary>
Class MyBassSetting
    Public Property IsEcho As Boolean = False
    Public Property IsDistortion As Boolean = False
    ''' <summary>
    ''' This flag has no initializer, but it still starts False, the Boolean default.
    ''' </summary>
    Public Property IsRotate As Boolean


    Public Property Echo As New BASS_BFX_ECHO4() _
        With {
            .lChannel = BASSFXChan.BASS_BFX_CHANALL
        }

    Public Property Distortion As New BASS_BFX_DISTORTION() _
        With {
            .lChannel = BASSFXChan.BASS_BFX_CHANALL
        }

    Public Property Rotate As New BASS_BFX_ROTATE() _
        With {
            .lChannel = BASSFXChan.BASS_BFX_CHANALL
        }
End Class

Public Class NoticeSettings
    ''' <summary>
    ''' –Ě–Ķ–į–ļ—ā–ł–≤–Ĺ—č–Ķ —É–≤–Ķ–ī–ĺ–ľ–Ľ–Ķ–Ĺ–ł—Ź
    ''' </summary>
    Public Property InActiveNotifications As Integer()
End Class
End Namespace
