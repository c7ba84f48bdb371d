Option Strict On
Option Explicit On

Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.0.0.0"),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("NTSC")>
        Public Property StandardVideo() As Global.EazyRF_V4.StandardVideo
            Get
                Return CType(Me("StandardVideo"), Global.EazyRF_V4.StandardVideo)
            End Get
            Set(ByVal value As Global.EazyRF_V4.StandardVideo)
                Me("StandardVideo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property BloquerCanauxNTSC() As Boolean
            Get
                Return CType(Me("BloquerCanauxNTSC"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("BloquerCanauxNTSC") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property BloquerCanauxPALBG() As Boolean
            Get
                Return CType(Me("BloquerCanauxPALBG"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("BloquerCanauxPALBG") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property BloquerCanauxPALI() As Boolean
            Get
                Return CType(Me("BloquerCanauxPALI"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("BloquerCanauxPALI") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property BloquerCanauxSECAML700() As Boolean
            Get
                Return CType(Me("BloquerCanauxSECAML700"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("BloquerCanauxSECAML700") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property BloquerCanauxSECAML() As Boolean
            Get
                Return CType(Me("BloquerCanauxSECAML"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("BloquerCanauxSECAML") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property DuplexGapSECAML700() As Boolean
            Get
                Return CType(Me("DuplexGapSECAML700"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("DuplexGapSECAML700") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property DuplexGapSECAML() As Boolean
            Get
                Return CType(Me("DuplexGapSECAML"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("DuplexGapSECAML") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property DuplexGap10MHzSECAML() As Boolean
            Get
                Return CType(Me("DuplexGap10MHzSECAML"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("DuplexGap10MHzSECAML") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property CanalNTSC() As Integer
            Get
                Return CType(Me("CanalNTSC"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("CanalNTSC") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property CanalPALBG() As Integer
            Get
                Return CType(Me("CanalPALBG"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("CanalPALBG") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property CanalPALI() As Integer
            Get
                Return CType(Me("CanalPALI"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("CanalPALI") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property CanalSECAML() As Integer
            Get
                Return CType(Me("CanalSECAML"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("CanalSECAML") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property ModeSelectionCanal() As Integer
            Get
                Return CType(Me("ModeSelectionCanal"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("ModeSelectionCanal") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.EazyRF_V4.My.MySettings
            Get
                Return Global.EazyRF_V4.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
