Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As MySettings
            Get
                ' Every caller shares the single MySettings.Default instance, so a change made
                ' through My.Settings is seen everywhere.
                Return MySettings.Default
            End Get
        End Property
    End Module
End Namespace
