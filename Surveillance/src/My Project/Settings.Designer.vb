Option Strict On
Option Explicit On

Namespace My

    ' The library's settings: the address of the WebWireSurve back-office service (this machine's stand-in).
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
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8090/WebWireSurve/Service.asmx")>  _
        Public ReadOnly Property Surveillance_WebWireSurve_Service() As String
            Get
                Return CType(Me("Surveillance_WebWireSurve_Service"), String)
            End Get
        End Property
    End Class
End Namespace
