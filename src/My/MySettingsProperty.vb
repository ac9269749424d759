Namespace My
    ''' <summary>
    ''' HideModuleName lets code write My.Settings directly; Settings returns the single shared
    ''' default instance.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.dashboard.My.MySettings
            Get
                Return Global.dashboard.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
