Option Strict On
Option Explicit On


Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.0.0.0"),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property SettingsVersion() As String
            Get
                Return CType(Me("SettingsVersion"), String)
            End Get
            Set
                Me("SettingsVersion") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("NEW")>
        Public Property analyspath() As String
            Get
                Return CType(Me("analyspath"), String)
            End Get
            Set
                Me("analyspath") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("NEW")>
        Public Property standardtbeleg() As String
            Get
                Return CType(Me("standardtbeleg"), String)
            End Get
            Set
                Me("standardtbeleg") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("NEW")>
        Public Property qrcodebeleg() As String
            Get
                Return CType(Me("qrcodebeleg"), String)
            End Get
            Set
                Me("qrcodebeleg") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property DBAutoconnect() As Boolean
            Get
                Return CType(Me("DBAutoconnect"), Boolean)
            End Get
            Set
                Me("DBAutoconnect") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property DoubleClickSelectsMainkey() As Boolean
            Get
                Return CType(Me("DoubleClickSelectsMainkey"), Boolean)
            End Get
            Set
                Me("DoubleClickSelectsMainkey") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("1")>
        Public Property DBType() As String
            Get
                Return CType(Me("DBType"), String)
            End Get
            Set
                Me("DBType") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property Licence() As String
            Get
                Return CType(Me("Licence"), String)
            End Get
            Set
                Me("Licence") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property GSexe() As String
            Get
                Return CType(Me("GSexe"), String)
            End Get
            Set
                Me("GSexe") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property tipstart() As Integer
            Get
                Return CType(Me("tipstart"), Integer)
            End Get
            Set
                Me("tipstart") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property AutoconnectDB() As String
            Get
                Return CType(Me("AutoconnectDB"), String)
            End Get
            Set
                Me("AutoconnectDB") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property RecentDBs() As String
            Get
                Return CType(Me("RecentDBs"), String)
            End Get
            Set
                Me("RecentDBs") = Value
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
        Friend ReadOnly Property Settings() As Global.Palettenkonto_v3.My.MySettings
            Get
                Return Global.Palettenkonto_v3.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
