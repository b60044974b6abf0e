Option Strict On
Option Explicit On

Namespace My

    ' The program's settings: the web-service addresses and the broadcast server address (app.config).
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8090/JalriMex/Service.asmx")>  _
        Public ReadOnly Property Client_JalriMex_Service() As String
            Get
                Return CType(Me("Client_JalriMex_Service"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8090/RealReports/Service.asmx")>  _
        Public ReadOnly Property Client_RealReports_Service() As String
            Get
                Return CType(Me("Client_RealReports_Service"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8090/OtherReport/Service.asmx")>  _
        Public ReadOnly Property Client_OtherReport_Service() As String
            Get
                Return CType(Me("Client_OtherReport_Service"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8090/Telvevo/Service.asmx")>  _
        Public ReadOnly Property Client_Telvevo_Service() As String
            Get
                Return CType(Me("Client_Telvevo_Service"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8090/ZalbevanReportComm/Service.asmx")>  _
        Public ReadOnly Property Client_ZalbevanReportComm_Service() As String
            Get
                Return CType(Me("Client_ZalbevanReportComm_Service"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("127.0.0.1")>  _
        Public ReadOnly Property BroadcastIP() As String
            Get
                Return CType(Me("BroadcastIP"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8090/myip.aspx")>  _
        Public ReadOnly Property PublicIPPage() As String
            Get
                Return CType(Me("PublicIPPage"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8090/myip.aspx")>  _
        Public ReadOnly Property LocalIPPage() As String
            Get
                Return CType(Me("LocalIPPage"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8090/Download/TTADVClient/")>  _
        Public ReadOnly Property MastersDownloadURL() As String
            Get
                Return CType(Me("MastersDownloadURL"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8090/TTAvatar/Download/SupportingFiles4/")>  _
        Public ReadOnly Property SupportingFile() As String
            Get
                Return CType(Me("SupportingFile"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8090/download/")>  _
        Public ReadOnly Property DefaultGroupURL() As String
            Get
                Return CType(Me("DefaultGroupURL"), String)
            End Get
        End Property

    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.Client.My.MySettings
            Get
                Return Global.Client.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace
