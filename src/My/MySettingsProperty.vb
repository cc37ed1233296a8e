Namespace My
    ''' <summary>
    ''' The My.Settings accessor for the program's MySettings.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.MicroVK.MySettings
            Get
                Return Global.MicroVK.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
