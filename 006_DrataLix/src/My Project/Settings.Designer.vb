Option Strict On
Option Explicit On

Namespace My

    'The updater's settings (My Project\Settings.settings): where Version.txt, the files and their FTP list are.
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://www.driver-updates.example/Install/AutoUpdate/Version.txt")>  _
        Public Property Version_Info_Url() As String
            Get
                Return CType(Me("Version_Info_Url"), String)
            End Get
            Set
                Me("Version_Info_Url") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("ftp://ftp.driver-updates.example")>  _
        Public Property Ftp_Address() As String
            Get
                Return CType(Me("Ftp_Address"), String)
            End Get
            Set
                Me("Ftp_Address") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("YOUR_FTP_USER")>  _
        Public Property Ftp_User() As String
            Get
                Return CType(Me("Ftp_User"), String)
            End Get
            Set
                Me("Ftp_User") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("YOUR_FTP_PASSWORD")>  _
        Public Property Ftp_Password() As String
            Get
                Return CType(Me("Ftp_Password"), String)
            End Get
            Set
                Me("Ftp_Password") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://www.driver-updates.example/Install/AutoUpdate/")>  _
        Public Property Download_Url() As String
            Get
                Return CType(Me("Download_Url"), String)
            End Get
            Set
                Me("Download_Url") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.DrataLix.My.MySettings
            Get
                Return Global.DrataLix.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
