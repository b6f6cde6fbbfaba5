Namespace My

    ''' <summary>
    ''' The application settings of My Project/Settings.settings, read from the program's config
    ''' file: BroadcastAddress is where BroadcastToDFR sends, MondoStartAddress where
    ''' SendMondoStart sends.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("192.168.15.255")>
        Public ReadOnly Property BroadcastAddress() As String
            Get
                Return CType(Me("BroadcastAddress"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("192.168.15.69")>
        Public ReadOnly Property MondoStartAddress() As String
            Get
                Return CType(Me("MondoStartAddress"), String)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.PrineBex.My.MySettings
            Get
                Return Global.PrineBex.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace
