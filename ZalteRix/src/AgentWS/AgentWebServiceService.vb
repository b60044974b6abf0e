Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace AgentWS
    
    ''' <summary>
    ''' Client of the agent portal service (RPC/encoded, like EventWS): the calls the connector makes.
    ''' RegisterOnUAD sets Url to the portal it is given.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ConcertoAgentPortalSoapBinding", [Namespace]:="http://AgentService.UD.concerto.com"),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(User))>  _
    Partial Public Class AgentWebServiceService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        Public Sub New()
            MyBase.New
            Me.Url = Global.ZalteRix.My.MySettings.Default.ZalteRix_AgentWS_AgentWebServiceService
        End Sub
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://AgentService.UD.concerto.com", ResponseNamespace:="http://AgentService.UD.concerto.com")>  _
        Public Function getInfo(ByVal agent As UDAgent, ByVal info As UDInfo) As <System.Xml.Serialization.SoapElementAttribute("getInfoReturn")> Object
            Dim results() As Object = Me.Invoke("getInfo", New Object() {agent, info})
            Return CType(results(0),Object)
        End Function
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://AgentService.UD.concerto.com", ResponseNamespace:="http://AgentService.UD.concerto.com")>  _
        Public Sub keepAlive(ByVal agent As UDAgent)
            Me.Invoke("keepAlive", New Object() {agent})
        End Sub
    End Class
    
    ' The portal's constants that the connector puts in the Integer fields of UDInfo, UDAgent and
    ' UDAgentInfo.
    Public Enum ListType
        CONCERTO_LIST_USER = 1
    End Enum
    
    Public Enum ServerType
        CONCERTO_SERVER_PRIMARY = 1
    End Enum
    
    Public Enum AgentState
        CONCERTO_AGENTSTATE_NOTREADY = 1
    End Enum
    
    Partial Public Class AgentType
        Public Const CONCERTO_NORMAL_AGENT As Integer = 1
    End Class
End Namespace

Namespace EventWS
    
    ' The AgentEvent.eventId values the connector acts on (0 stays "no event").
    Public Enum AgentEventID
        CONCERTO_EVENT_SCREEN_POP = 1
        CONCERTO_EVENT_CALLENDED = 2
        CONCERTO_EVENT_FAILED = 3
        CONCERTO_EVENT_AGENT_UNREG_SUCCESS = 4
    End Enum
End Namespace
