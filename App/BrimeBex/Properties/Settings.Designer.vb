Namespace BrimeBex.Properties
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.12.0.0")> _
Friend NotInheritable Class Settings
    Inherits Global.System.Configuration.ApplicationSettingsBase

    Private Shared defaultInstance As Settings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New Settings()), Settings)

    Public Shared ReadOnly Property [Default]() As Settings
        Get
            Return defaultInstance
        End Get
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property SaveFolderPath() As String
        Get
            Return CType(Me("SaveFolderPath"), String)
        End Get
        Set(ByVal value As String)
            Me("SaveFolderPath") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property Maximize() As Boolean
        Get
            Return CType(Me("Maximize"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("Maximize") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property DefaultDocBAE() As String
        Get
            Return CType(Me("DefaultDocBAE"), String)
        End Get
        Set(ByVal value As String)
            Me("DefaultDocBAE") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property RecentBlockNameWildcards() As String
        Get
            Return CType(Me("RecentBlockNameWildcards"), String)
        End Get
        Set(ByVal value As String)
            Me("RecentBlockNameWildcards") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property StyleColor() As String
        Get
            Return CType(Me("StyleColor"), String)
        End Get
        Set(ByVal value As String)
            Me("StyleColor") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property ExportDefault() As Boolean
        Get
            Return CType(Me("ExportDefault"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("ExportDefault") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property ExportDefaultFilename() As String
        Get
            Return CType(Me("ExportDefaultFilename"), String)
        End Get
        Set(ByVal value As String)
            Me("ExportDefaultFilename") = value
        End Set
    End Property
End Class
End Namespace
