Namespace My

    ''' <summary>
    ''' The My.Settings accessor that MySettings.Designer.vb expects (the settings designer writes it
    ''' after the class).
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.XPS_VIEWER.My.MySettings
            Get
                Return Global.XPS_VIEWER.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
