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

    Partial Friend NotInheritable Class MySettings
        ''' <summary>
        ''' Mono's settings provider writes back only the settings that were not yet in user.config
        ''' (its minimal save leaves out the ones it loaded), so a later save loses them. On Mono the
        ''' whole user.config is written here from the current values instead.
        ''' </summary>
        Private Sub MySettings_SettingsSaving(sender As Object, e As Global.System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            Dim Provider = GetType(Global.System.Configuration.LocalFileSettingsProvider).Assembly.GetType("System.Configuration.CustomizableFileSettingsProvider")
            If Type.GetType("Mono.Runtime") Is Nothing OrElse Provider Is Nothing Then Exit Sub
            Dim File = CStr(Provider.GetProperty("UserLocalFullPath", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing))
            Dim Section As New XElement(GetType(MySettings).FullName)
            For Each P As Global.System.Configuration.SettingsProperty In Properties
                If P.Attributes.Contains(GetType(Global.System.Configuration.UserScopedSettingAttribute)) Then Section.Add(New XElement("setting", New XAttribute("name", P.Name), New XAttribute("serializeAs", "String"), New XElement("value", Convert.ToString(Me(P.Name)))))
            Next
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(File))
            Dim Declared As New XElement("sectionGroup", New XAttribute("name", "userSettings"), New XAttribute("type", GetType(Global.System.Configuration.UserSettingsGroup).AssemblyQualifiedName),
                                         New XElement("section", New XAttribute("name", Section.Name.LocalName), New XAttribute("type", GetType(Global.System.Configuration.ClientSettingsSection).AssemblyQualifiedName), New XAttribute("allowExeDefinition", "MachineToLocalUser"), New XAttribute("requirePermission", "false")))
            Call New XElement("configuration", New XElement("configSections", Declared), New XElement("userSettings", Section)).Save(File)
            e.Cancel = True
        End Sub
    End Class
End Namespace
