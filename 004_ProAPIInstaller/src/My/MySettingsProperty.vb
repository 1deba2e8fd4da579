Namespace My

    ''' <summary>
    ''' My.Settings: the default instance of MySettings (MySettings.Designer.vb).
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.ProAPIInstaller.My.MySettings
            Get
                Return Global.ProAPIInstaller.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
