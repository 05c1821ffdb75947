Namespace My
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.12.0.0")> _
Partial Friend NotInheritable Class MySettings
    Inherits Global.System.Configuration.ApplicationSettingsBase

    Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

    Public Shared ReadOnly Property [Default]() As MySettings
        Get
            Return defaultInstance
        End Get
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property BrowseFolderPath() As String
        Get
            Return CType(Me("BrowseFolderPath"), String)
        End Get
        Set(ByVal value As String)
            Me("BrowseFolderPath") = value
        End Set
    End Property
End Class

<Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
Friend Module MySettingsProperty
    Friend ReadOnly Property Settings() As Global._lorrefenAppForm.My.MySettings
        Get
            Return Global._lorrefenAppForm.My.MySettings.Default
        End Get
    End Property
End Module
End Namespace
