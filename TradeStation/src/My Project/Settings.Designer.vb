Namespace My

    '''<summary>The launcher's settings (app.config): where it finds the broker's service and download site.</summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8090/Tservice/")>
        Public ReadOnly Property WebServiceURL() As String
            Get
                Return CType(Me("WebServiceURL"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8090/TTAvatar/Download/SupportingFiles4/")>
        Public ReadOnly Property SupportingFile() As String
            Get
                Return CType(Me("SupportingFile"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8090/TTAvatar/Download/ExeVersion4/")>
        Public ReadOnly Property ExeFile() As String
            Get
                Return CType(Me("ExeFile"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8090/Download/TTADVClient/")>
        Public ReadOnly Property ScripMasterFiles() As String
            Get
                Return CType(Me("ScripMasterFiles"), String)
            End Get
        End Property

    End Class

End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.TradeStation.My.MySettings
            Get
                Return Global.TradeStation.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace
