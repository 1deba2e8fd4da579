Option Strict On
Option Explicit On

' My.Settings: the user settings BrivaBex reads and writes.
Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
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
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property AllowApplicationLoginFallbackOverride() As Boolean
            Get
                Return CType(Me("AllowApplicationLoginFallbackOverride"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("AllowApplicationLoginFallbackOverride") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("Control")> _
        Public Property ColourControlBackground() As Global.System.Drawing.Color
            Get
                Return CType(Me("ColourControlBackground"), Global.System.Drawing.Color)
            End Get
            Set(ByVal value As Global.System.Drawing.Color)
                Me("ColourControlBackground") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("ControlLight")> _
        Public Property ColourControlBackgroundLight() As Global.System.Drawing.Color
            Get
                Return CType(Me("ColourControlBackgroundLight"), Global.System.Drawing.Color)
            End Get
            Set(ByVal value As Global.System.Drawing.Color)
                Me("ColourControlBackgroundLight") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("ControlText")> _
        Public Property ColourControlText() As Global.System.Drawing.Color
            Get
                Return CType(Me("ColourControlText"), Global.System.Drawing.Color)
            End Get
            Set(ByVal value As Global.System.Drawing.Color)
                Me("ColourControlText") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property ColourHasThemeBeenDefaultedIn() As Boolean
            Get
                Return CType(Me("ColourHasThemeBeenDefaultedIn"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ColourHasThemeBeenDefaultedIn") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("Highlight")> _
        Public Property ColourHighlight() As Global.System.Drawing.Color
            Get
                Return CType(Me("ColourHighlight"), Global.System.Drawing.Color)
            End Get
            Set(ByVal value As Global.System.Drawing.Color)
                Me("ColourHighlight") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("InactiveCaption")> _
        Public Property ColourTab() As Global.System.Drawing.Color
            Get
                Return CType(Me("ColourTab"), Global.System.Drawing.Color)
            End Get
            Set(ByVal value As Global.System.Drawing.Color)
                Me("ColourTab") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("ActiveCaption")> _
        Public Property ColourTabHighlight() As Global.System.Drawing.Color
            Get
                Return CType(Me("ColourTabHighlight"), Global.System.Drawing.Color)
            End Get
            Set(ByVal value As Global.System.Drawing.Color)
                Me("ColourTabHighlight") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("InactiveCaptionText")> _
        Public Property ColourTabText() As Global.System.Drawing.Color
            Get
                Return CType(Me("ColourTabText"), Global.System.Drawing.Color)
            End Get
            Set(ByVal value As Global.System.Drawing.Color)
                Me("ColourTabText") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property ColourTheme() As String
            Get
                Return CType(Me("ColourTheme"), String)
            End Get
            Set(ByVal value As String)
                Me("ColourTheme") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("Window")> _
        Public Property ColourWindowBackground() As Global.System.Drawing.Color
            Get
                Return CType(Me("ColourWindowBackground"), Global.System.Drawing.Color)
            End Get
            Set(ByVal value As Global.System.Drawing.Color)
                Me("ColourWindowBackground") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("WindowText")> _
        Public Property ColourWindowText() As Global.System.Drawing.Color
            Get
                Return CType(Me("ColourWindowText"), Global.System.Drawing.Color)
            End Get
            Set(ByVal value As Global.System.Drawing.Color)
                Me("ColourWindowText") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property DBNameMainOverride() As String
            Get
                Return CType(Me("DBNameMainOverride"), String)
            End Get
            Set(ByVal value As String)
                Me("DBNameMainOverride") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property DBNameMessageStoreOverride() As String
            Get
                Return CType(Me("DBNameMessageStoreOverride"), String)
            End Get
            Set(ByVal value As String)
                Me("DBNameMessageStoreOverride") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property DBNameOfflineOverride() As String
            Get
                Return CType(Me("DBNameOfflineOverride"), String)
            End Get
            Set(ByVal value As String)
                Me("DBNameOfflineOverride") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property DatabaseConnectionsDBServerNameOverride() As String
            Get
                Return CType(Me("DatabaseConnectionsDBServerNameOverride"), String)
            End Get
            Set(ByVal value As String)
                Me("DatabaseConnectionsDBServerNameOverride") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property DatabaseConnectionsPasswordOverride() As String
            Get
                Return CType(Me("DatabaseConnectionsPasswordOverride"), String)
            End Get
            Set(ByVal value As String)
                Me("DatabaseConnectionsPasswordOverride") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property DatabaseConnectionsUserNameOverride() As String
            Get
                Return CType(Me("DatabaseConnectionsUserNameOverride"), String)
            End Get
            Set(ByVal value As String)
                Me("DatabaseConnectionsUserNameOverride") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property ImportingPickFilesToImportIsDefault() As Boolean
            Get
                Return CType(Me("ImportingPickFilesToImportIsDefault"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ImportingPickFilesToImportIsDefault") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property IsTracingEnabled() As Boolean
            Get
                Return CType(Me("IsTracingEnabled"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("IsTracingEnabled") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property LastAppHeight() As Integer
            Get
                Return CType(Me("LastAppHeight"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("LastAppHeight") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("-1")> _
        Public Property LastAppPosX() As Integer
            Get
                Return CType(Me("LastAppPosX"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("LastAppPosX") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("-1")> _
        Public Property LastAppPosY() As Integer
            Get
                Return CType(Me("LastAppPosY"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("LastAppPosY") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property LastAppWidth() As Integer
            Get
                Return CType(Me("LastAppWidth"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("LastAppWidth") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property LogonTypeOverride() As String
            Get
                Return CType(Me("LogonTypeOverride"), String)
            End Get
            Set(ByVal value As String)
                Me("LogonTypeOverride") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property MainFormPanelCollapsed() As Boolean
            Get
                Return CType(Me("MainFormPanelCollapsed"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("MainFormPanelCollapsed") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property MainFormPanelSelected() As String
            Get
                Return CType(Me("MainFormPanelSelected"), String)
            End Get
            Set(ByVal value As String)
                Me("MainFormPanelSelected") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("200")> _
        Public Property MainFormPanelWidth() As Integer
            Get
                Return CType(Me("MainFormPanelWidth"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("MainFormPanelWidth") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property PlaySystemSounds() As Boolean
            Get
                Return CType(Me("PlaySystemSounds"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("PlaySystemSounds") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("100")> _
        Public Property ScreenScalingCustomScalePercent() As Integer
            Get
                Return CType(Me("ScreenScalingCustomScalePercent"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("ScreenScalingCustomScalePercent") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property ScreenScalingMode() As Integer
            Get
                Return CType(Me("ScreenScalingMode"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("ScreenScalingMode") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property UseNewStyleGridRowPadding() As Boolean
            Get
                Return CType(Me("UseNewStyleGridRowPadding"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("UseNewStyleGridRowPadding") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property UseNewStyleRHSForCommands() As Boolean
            Get
                Return CType(Me("UseNewStyleRHSForCommands"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("UseNewStyleRHSForCommands") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property UseNewStyleRHSForContextPanel() As Boolean
            Get
                Return CType(Me("UseNewStyleRHSForContextPanel"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("UseNewStyleRHSForContextPanel") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property WizardStepPanelCollapsed() As Boolean
            Get
                Return CType(Me("WizardStepPanelCollapsed"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("WizardStepPanelCollapsed") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("200")> _
        Public Property WizardStepPanelWidth() As Integer
            Get
                Return CType(Me("WizardStepPanelWidth"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("WizardStepPanelWidth") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.EvlaVan.TorbeRel.BrivaBex.My.MySettings
            Get
                Return Global.EvlaVan.TorbeRel.BrivaBex.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
