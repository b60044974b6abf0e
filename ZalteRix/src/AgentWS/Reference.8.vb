' Defines the SOAP-encoded data types an agent web service client exchanges with its service.
' UDState bundles one slot for each kind of call, agent, service, recording and configuration
' object. UDAnswerCall, UDChatEntity and UDForwardEmail are small records that UDState holds
' through its ansCall, currentUDChatEntity and forwardEmail slots. XML serialization reads and
' writes every type through its public properties, and each property only stores or returns a
' private backing field, with no checks or side effects. No member depends on another, so
' properties can be set in any order and an instance may be only partly filled.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace AgentWS
    
    ''' <summary>
    ''' Each UDState instance holds at most one object per kind, and any slot left at its default is
    ''' simply not populated. SoapTypeAttribute binds the class to its encoded type name in the
    ''' namespace given here. The class name and that namespace string must therefore stay exactly
    ''' as the service defines them, or encoded messages no longer map onto this type.
    ''' SerializableAttribute also permits runtime serialization of the whole object graph, which
    ''' works only if every type reachable from these slots is serializable as well.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDState
        Inherits Object
        
        ''' <summary>
        ''' Integer backing fields start at 0 when the object is constructed. A message that omits
        ''' the element leaves them at 0, so an explicit 0 cannot be told apart from an absent
        ''' value.
        ''' </summary>
        Private agentIndexField As Integer
        
        ''' <summary>
        ''' Every non-Integer field stays at its type's default until deserialization or a caller
        ''' assigns it. Nothing in this class fills slots in on demand.
        ''' </summary>
        Private agentTypeField As AgentType
        
        ''' <summary>
        ''' Holds the UDAnswerCall record declared further down in this namespace. Its four Integer
        ''' members arrive nested inside the UDState element.
        ''' </summary>
        Private ansCallField As UDAnswerCall
        
        Private catField As Catalog
        
        ''' <summary>
        ''' The name curremailsubject is all lower case, unlike the neighbouring current* names. The
        ''' serializer uses the property name as the element name, so it has to stay exactly as
        ''' written.
        ''' </summary>
        Private curremailsubjectField As EmailSubject
        
        Private currentActivateCallField As UDActivateCall
        
        Private currentAgentXferField As AgentXfer
        
        ''' <summary>
        ''' The names currentAttachemnts and Attachemnts must be kept exactly as spelled. The
        ''' serializer matches elements by the property name, so changing it here alone would detach
        ''' the property from the data the service sends.
        ''' </summary>
        Private currentAttachemntsField As Attachemnts
        
        Private currentCallBackServiceField As CallBackService
        
        Private currentCallClearField As UDCallClear
        
        Private currentCallDataDefField As CallDataDef
        
        Private currentCallLoggerField As CallLogger
        
        Private currentCallReRoutedField As UDCallReRouted
        
        Private currentCallReleasedXferredField As UDCallReleasedXferred
        
        ''' <summary>
        ''' Stored as a raw Integer rather than a named type. The meaning of its values comes from
        ''' the service and is not interpreted anywhere in this code.
        ''' </summary>
        Private currentCallTypeField As Integer
        
        Private currentCallXferredField As UDCallXferred
        
        Private currentConsultField As UDConsult
        
        ''' <summary>
        ''' currentCtiUpDown and currentGatewayUpDown are plain Integers, while currentSwitchUpDown
        ''' holds a UDSwitch object. Code that handles the three together has to deal with both
        ''' shapes.
        ''' </summary>
        Private currentCtiUpDownField As Integer
        
        Private currentDialingField As UDDialing
        
        Private currentDirectorAckField As UDDirectorAck
        
        Private currentDirectorXferField As DirectorXfer
        
        Private currentDispositionField As Disposition
        
        Private currentDispositionPlanField As DispositionPlan
        
        Private currentDispositionsField As Dispositions
        
        Private currentEmailField As Email
        
        Private currentErrorField As UDError
        
        Private currentExternalField As External
        
        Private currentExternalRouteField As UDExternalRoute
        
        Private currentExternalsField As Externals
        
        Private currentGatewayUpDownField As Integer
        
        Private currentGetIdDescField As GetIdDesc
        
        Private currentHeldField As UDHeld
        
        Private currentIdleField As UDIdle
        
        Private currentLoggingInField As UDLoggingIn
        
        Private currentLoginAgentField As UDLogin
        
        Private currentLoginConfField As UDLoginConf
        
        ''' <summary>
        ''' Another raw Integer code with no range check. A missing element reads back as 0.
        ''' </summary>
        Private currentLogoffPendingReasonField As Integer
        
        Private currentLogoutField As UDLogout
        
        Private currentMediaRecordingsField As MediaRecordings
        
        Private currentMonitorClassField As MonitorClass
        
        Private currentMonitorStateField As UDMonitorState
        
        Private currentNewServiceField As UDNewService
        
        Private currentNotReadyField As UDNotReady
        
        Private currentPasscodeField As UDPasscode
        
        ''' <summary>
        ''' Unlike most current* slots, the preview is carried as a String rather than a structured
        ''' object.
        ''' </summary>
        Private currentPreviewField As String
        
        Private currentRecordStateField As UDRecordState
        
        Private currentRecordingCommentsField As RecordingComments
        
        Private currentRemoveServiceField As UDRemoveService
        
        Private currentServiceField As Service
        
        Private currentServiceEmailQueuesField As ServiceEmailQueues
        
        Private currentServiceSettingsField As ServiceSettings
        
        Private currentServiceVoiceMailField As ServiceVoiceMail
        
        Private currentServiceXferField As ServiceXfer
        
        ''' <summary>
        ''' Held as a bare Integer. Any value, including negatives, is accepted and passed through
        ''' unchanged.
        ''' </summary>
        Private currentStateField As Integer
        
        Private currentStatusReasonsField As StatusReasons
        
        Private currentSwitchUpDownField As UDSwitch
        
        ''' <summary>
        ''' An Integer identifier rather than an object reference. It is unrelated in code to the
        ''' currentSwitchUpDown object, so keeping the two consistent is up to the caller.
        ''' </summary>
        Private currentSystemWaitSwitchIDField As Integer
        
        Private currentUDActiveField As UDActive
        
        Private currentUDChatEntityField As UDChatEntity
        
        Private currentUDRealTimePortField As UDRealTimePort
        
        Private currentURLField As URL
        
        ''' <summary>
        ''' The property name currentUpdataService differs in spelling from its type
        ''' UDUpdateService. The property name is what appears on the wire, so it must be kept as
        ''' written.
        ''' </summary>
        Private currentUpdataServiceField As UDUpdateService
        
        Private currentUpdateCallDataDefField As UDUpdateCallDataDef
        
        Private currentUpdateDispositionField As UDUpdateDisposition
        
        Private currentUserField As User
        
        Private currentUserVoiceMailField As UserVoiceMail
        
        Private currentVoicemailField As VoiceMail
        
        Private currentWrapField As UDWrap
        
        Private currentWrapTimeoutField As UDWrapTimeout
        
        Private dispositionCodeField As SGDispositionCode
        
        ''' <summary>
        ''' field1, field2 and field3 are the element names the serializer uses for these three
        ''' differently typed values. Code must address them by these exact names even though the
        ''' names say nothing about their content.
        ''' </summary>
        Private field1Field As UDUpdateDispositionPlan
        
        Private field2Field As CallDataDefFields
        
        Private field3Field As SGRecordingTypes
        
        Private forwardEmailField As UDForwardEmail
        
        Private forwardEmailSentField As UDForwardEmailSent
        
        Private kwSkillField As KWSkill
        
        Private kwUserInfoField As AgentKWUserInfo
        
        Private loggedInUsersField As LoggedInUsers
        
        Private loggedInUsersIMField As LoggedInUsersIM
        
        ''' <summary>
        ''' monclass holds an SGMonitorClass, while currentMonitorClass holds a MonitorClass. Both
        ''' can be filled at once, and nothing here keeps them consistent.
        ''' </summary>
        Private monclassField As SGMonitorClass
        
        Private nlpCategoryField As NLPCategory
        
        Private nlpResultField As NLPResult
        
        Private osConfigField As OCSConfig
        
        Private personalGreetingField As PersonalGreeting
        
        Private psAgentField As Agent
        
        Private pwAgentSettingField As AgentSetting
        
        Private recStoreTypeField As UDRecStoreType
        
        Private recordingField As SGRecording
        
        Private recstoreField As SGRecordingStore
        
        Private reservedField As UDReserved
        
        ''' <summary>
        ''' serv (SGService) and currentService (Service) are separate slots of different types.
        ''' Assigning one never updates or clears the other.
        ''' </summary>
        Private servField As SGService
        
        Private serverSettingsField As ServerSettings
        
        Private systemLocaleField As UserLocale
        
        Private tenField As Tenant
        
        Private udSiteField As UDSite
        
        ''' <summary>
        ''' The seven updateService and updateSevice slots hold UDNotify objects and are separate
        ''' fields from the currentUpdate slots holding UDUpdate objects. Setting a member of one
        ''' group leaves the other group unchanged.
        ''' </summary>
        Private updateServiceCallDataDefField As UDNotifyCallDataDef
        
        Private updateServiceCallDataDefFieldsField As UDNotifyCallDataDefFields
        
        Private updateServiceDispositionPlanField As UDNotifyDispositionPlan
        
        Private updateServiceDispositionsField As UDNotifyDispositions
        
        Private updateServiceServiceSettingsField As UDNotifyServiceSettings
        
        Private updateServiceUrlField As UDNotifyUrl
        
        ''' <summary>
        ''' updateSeviceService must keep its spelling because the serializer derives the element
        ''' name from it.
        ''' </summary>
        Private updateSeviceServiceField As UDNotifyService
        
        Private vmgrpField As SGVMGroup
        
        ''' <summary>
        ''' voiceLock and voiceUnlock are independent slots. Both may be non-Nothing at the same
        ''' time, since nothing clears one when the other is set.
        ''' </summary>
        Private voiceLockField As UDVoiceLock
        
        Private voiceUnlockField As UDVoiceUnlock
        
        Private wrkgrpField As SGWorkgroup
        
        ''' <summary>
        ''' Integer properties carry no SoapElementAttribute because IsNullable applies only to
        ''' values that can be Nothing. With no Specified or ShouldSerialize member to suppress
        ''' them, they are always written, as 0 when unset.
        ''' </summary>
        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property
        
        ''' <summary>
        ''' IsNullable:=true makes the serializer write a Nothing value as an element marked xsi:nil
        ''' instead of dropping it, and read such an element back as Nothing. Every non-Integer
        ''' property in these four classes carries this same marking.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property agentType() As AgentType
            Get
                Return Me.agentTypeField
            End Get
            Set
                Me.agentTypeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property ansCall() As UDAnswerCall
            Get
                ' Returns the stored UDAnswerCall instance itself, not a copy. A caller that edits
                ' its members is editing this state directly.
                Return Me.ansCallField
            End Get
            Set
                ' UDAnswerCall is a class, so this stores a shared reference. Later changes made
                ' through any other reference to the same object show up here and in whatever this
                ' UDState serializes afterwards.
                Me.ansCallField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property cat() As Catalog
            Get
                Return Me.catField
            End Get
            Set
                Me.catField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property curremailsubject() As EmailSubject
            Get
                Return Me.curremailsubjectField
            End Get
            Set
                Me.curremailsubjectField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentActivateCall() As UDActivateCall
            Get
                Return Me.currentActivateCallField
            End Get
            Set
                Me.currentActivateCallField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentAgentXfer() As AgentXfer
            Get
                Return Me.currentAgentXferField
            End Get
            Set
                Me.currentAgentXferField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentAttachemnts() As Attachemnts
            Get
                Return Me.currentAttachemntsField
            End Get
            Set
                Me.currentAttachemntsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentCallBackService() As CallBackService
            Get
                Return Me.currentCallBackServiceField
            End Get
            Set
                Me.currentCallBackServiceField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentCallClear() As UDCallClear
            Get
                Return Me.currentCallClearField
            End Get
            Set
                Me.currentCallClearField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentCallDataDef() As CallDataDef
            Get
                Return Me.currentCallDataDefField
            End Get
            Set
                Me.currentCallDataDefField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentCallLogger() As CallLogger
            Get
                Return Me.currentCallLoggerField
            End Get
            Set
                Me.currentCallLoggerField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentCallReRouted() As UDCallReRouted
            Get
                Return Me.currentCallReRoutedField
            End Get
            Set
                Me.currentCallReRoutedField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentCallReleasedXferred() As UDCallReleasedXferred
            Get
                Return Me.currentCallReleasedXferredField
            End Get
            Set
                Me.currentCallReleasedXferredField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Plain pass-through of the Integer with no validation. Callers comparing it against
        ''' expected codes must handle values they do not recognise, including the 0 left when the
        ''' element is missing.
        ''' </summary>
        Public Property currentCallType() As Integer
            Get
                Return Me.currentCallTypeField
            End Get
            Set
                Me.currentCallTypeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentCallXferred() As UDCallXferred
            Get
                Return Me.currentCallXferredField
            End Get
            Set
                Me.currentCallXferredField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentConsult() As UDConsult
            Get
                Return Me.currentConsultField
            End Get
            Set
                Me.currentConsultField = value
            End Set
        End Property
        
        Public Property currentCtiUpDown() As Integer
            Get
                Return Me.currentCtiUpDownField
            End Get
            Set
                Me.currentCtiUpDownField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentDialing() As UDDialing
            Get
                Return Me.currentDialingField
            End Get
            Set
                Me.currentDialingField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentDirectorAck() As UDDirectorAck
            Get
                Return Me.currentDirectorAckField
            End Get
            Set
                Me.currentDirectorAckField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentDirectorXfer() As DirectorXfer
            Get
                Return Me.currentDirectorXferField
            End Get
            Set
                Me.currentDirectorXferField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentDisposition() As Disposition
            Get
                Return Me.currentDispositionField
            End Get
            Set
                Me.currentDispositionField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentDispositionPlan() As DispositionPlan
            Get
                Return Me.currentDispositionPlanField
            End Get
            Set
                Me.currentDispositionPlanField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentDispositions() As Dispositions
            Get
                Return Me.currentDispositionsField
            End Get
            Set
                Me.currentDispositionsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentEmail() As Email
            Get
                Return Me.currentEmailField
            End Get
            Set
                Me.currentEmailField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentError() As UDError
            Get
                Return Me.currentErrorField
            End Get
            Set
                Me.currentErrorField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentExternal() As External
            Get
                Return Me.currentExternalField
            End Get
            Set
                Me.currentExternalField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentExternalRoute() As UDExternalRoute
            Get
                Return Me.currentExternalRouteField
            End Get
            Set
                Me.currentExternalRouteField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentExternals() As Externals
            Get
                Return Me.currentExternalsField
            End Get
            Set
                Me.currentExternalsField = value
            End Set
        End Property
        
        Public Property currentGatewayUpDown() As Integer
            Get
                Return Me.currentGatewayUpDownField
            End Get
            Set
                Me.currentGatewayUpDownField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentGetIdDesc() As GetIdDesc
            Get
                Return Me.currentGetIdDescField
            End Get
            Set
                Me.currentGetIdDescField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentHeld() As UDHeld
            Get
                Return Me.currentHeldField
            End Get
            Set
                Me.currentHeldField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentIdle() As UDIdle
            Get
                Return Me.currentIdleField
            End Get
            Set
                Me.currentIdleField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentLoggingIn() As UDLoggingIn
            Get
                Return Me.currentLoggingInField
            End Get
            Set
                Me.currentLoggingInField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentLoginAgent() As UDLogin
            Get
                Return Me.currentLoginAgentField
            End Get
            Set
                Me.currentLoginAgentField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentLoginConf() As UDLoginConf
            Get
                Return Me.currentLoginConfField
            End Get
            Set
                Me.currentLoginConfField = value
            End Set
        End Property
        
        Public Property currentLogoffPendingReason() As Integer
            Get
                Return Me.currentLogoffPendingReasonField
            End Get
            Set
                Me.currentLogoffPendingReasonField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentLogout() As UDLogout
            Get
                Return Me.currentLogoutField
            End Get
            Set
                Me.currentLogoutField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentMediaRecordings() As MediaRecordings
            Get
                Return Me.currentMediaRecordingsField
            End Get
            Set
                Me.currentMediaRecordingsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentMonitorClass() As MonitorClass
            Get
                Return Me.currentMonitorClassField
            End Get
            Set
                Me.currentMonitorClassField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentMonitorState() As UDMonitorState
            Get
                Return Me.currentMonitorStateField
            End Get
            Set
                Me.currentMonitorStateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentNewService() As UDNewService
            Get
                Return Me.currentNewServiceField
            End Get
            Set
                Me.currentNewServiceField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentNotReady() As UDNotReady
            Get
                Return Me.currentNotReadyField
            End Get
            Set
                Me.currentNotReadyField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentPasscode() As UDPasscode
            Get
                Return Me.currentPasscodeField
            End Get
            Set
                Me.currentPasscodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A Nothing value is sent as a nil element and an empty String as an empty element. The
        ''' two arrive as distinct values, so readers should test for both.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentPreview() As String
            Get
                Return Me.currentPreviewField
            End Get
            Set
                Me.currentPreviewField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentRecordState() As UDRecordState
            Get
                Return Me.currentRecordStateField
            End Get
            Set
                Me.currentRecordStateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentRecordingComments() As RecordingComments
            Get
                Return Me.currentRecordingCommentsField
            End Get
            Set
                Me.currentRecordingCommentsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentRemoveService() As UDRemoveService
            Get
                Return Me.currentRemoveServiceField
            End Get
            Set
                Me.currentRemoveServiceField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentService() As Service
            Get
                Return Me.currentServiceField
            End Get
            Set
                Me.currentServiceField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentServiceEmailQueues() As ServiceEmailQueues
            Get
                Return Me.currentServiceEmailQueuesField
            End Get
            Set
                Me.currentServiceEmailQueuesField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentServiceSettings() As ServiceSettings
            Get
                Return Me.currentServiceSettingsField
            End Get
            Set
                Me.currentServiceSettingsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentServiceVoiceMail() As ServiceVoiceMail
            Get
                Return Me.currentServiceVoiceMailField
            End Get
            Set
                Me.currentServiceVoiceMailField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentServiceXfer() As ServiceXfer
            Get
                Return Me.currentServiceXferField
            End Get
            Set
                Me.currentServiceXferField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Whatever the caller assigns is returned unchanged. No transition rules between states
        ''' are enforced by this class.
        ''' </summary>
        Public Property currentState() As Integer
            Get
                Return Me.currentStateField
            End Get
            Set
                Me.currentStateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentStatusReasons() As StatusReasons
            Get
                Return Me.currentStatusReasonsField
            End Get
            Set
                Me.currentStatusReasonsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A UDSwitch object sits in a slot whose Integer neighbours currentCtiUpDown and
        ''' currentGatewayUpDown use the same UpDown naming. Reading it can yield Nothing, whereas
        ''' those two yield 0 when absent.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentSwitchUpDown() As UDSwitch
            Get
                Return Me.currentSwitchUpDownField
            End Get
            Set
                Me.currentSwitchUpDownField = value
            End Set
        End Property
        
        Public Property currentSystemWaitSwitchID() As Integer
            Get
                Return Me.currentSystemWaitSwitchIDField
            End Get
            Set
                Me.currentSystemWaitSwitchIDField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentUDActive() As UDActive
            Get
                Return Me.currentUDActiveField
            End Get
            Set
                Me.currentUDActiveField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Holds the UDChatEntity record declared below. If the element is nil or missing, this
        ''' returns Nothing, so callers must check before reading entity, entityID or name.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentUDChatEntity() As UDChatEntity
            Get
                Return Me.currentUDChatEntityField
            End Get
            Set
                Me.currentUDChatEntityField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentUDRealTimePort() As UDRealTimePort
            Get
                Return Me.currentUDRealTimePortField
            End Get
            Set
                Me.currentUDRealTimePortField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentURL() As URL
            Get
                Return Me.currentURLField
            End Get
            Set
                Me.currentURLField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The getter and setter only touch currentUpdataServiceField. Renaming the property
        ''' changes the element name the serializer reads and writes.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentUpdataService() As UDUpdateService
            Get
                Return Me.currentUpdataServiceField
            End Get
            Set
                Me.currentUpdataServiceField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentUpdateCallDataDef() As UDUpdateCallDataDef
            Get
                Return Me.currentUpdateCallDataDefField
            End Get
            Set
                Me.currentUpdateCallDataDefField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentUpdateDisposition() As UDUpdateDisposition
            Get
                Return Me.currentUpdateDispositionField
            End Get
            Set
                Me.currentUpdateDispositionField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentUser() As User
            Get
                Return Me.currentUserField
            End Get
            Set
                Me.currentUserField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentUserVoiceMail() As UserVoiceMail
            Get
                Return Me.currentUserVoiceMailField
            End Get
            Set
                Me.currentUserVoiceMailField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentVoicemail() As VoiceMail
            Get
                Return Me.currentVoicemailField
            End Get
            Set
                Me.currentVoicemailField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentWrap() As UDWrap
            Get
                Return Me.currentWrapField
            End Get
            Set
                Me.currentWrapField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property currentWrapTimeout() As UDWrapTimeout
            Get
                Return Me.currentWrapTimeoutField
            End Get
            Set
                Me.currentWrapTimeoutField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property dispositionCode() As SGDispositionCode
            Get
                Return Me.dispositionCodeField
            End Get
            Set
                Me.dispositionCodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Holds a UDUpdateDispositionPlan, which is independent of the
        ''' updateServiceDispositionPlan slot holding a UDNotifyDispositionPlan. Either, both or
        ''' neither may be set.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property field1() As UDUpdateDispositionPlan
            Get
                Return Me.field1Field
            End Get
            Set
                Me.field1Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property field2() As CallDataDefFields
            Get
                Return Me.field2Field
            End Get
            Set
                Me.field2Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property field3() As SGRecordingTypes
            Get
                Return Me.field3Field
            End Get
            Set
                Me.field3Field = value
            End Set
        End Property
        
        ''' <summary>
        ''' Holds the UDForwardEmail record declared at the end of this namespace. forwardEmailSent
        ''' is a separate slot of its own type, and setting one does not affect the other.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property forwardEmail() As UDForwardEmail
            Get
                Return Me.forwardEmailField
            End Get
            Set
                Me.forwardEmailField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property forwardEmailSent() As UDForwardEmailSent
            Get
                Return Me.forwardEmailSentField
            End Get
            Set
                Me.forwardEmailSentField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property kwSkill() As KWSkill
            Get
                Return Me.kwSkillField
            End Get
            Set
                Me.kwSkillField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property kwUserInfo() As AgentKWUserInfo
            Get
                Return Me.kwUserInfoField
            End Get
            Set
                Me.kwUserInfoField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property loggedInUsers() As LoggedInUsers
            Get
                Return Me.loggedInUsersField
            End Get
            Set
                Me.loggedInUsersField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property loggedInUsersIM() As LoggedInUsersIM
            Get
                Return Me.loggedInUsersIMField
            End Get
            Set
                Me.loggedInUsersIMField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property monclass() As SGMonitorClass
            Get
                Return Me.monclassField
            End Get
            Set
                Me.monclassField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property nlpCategory() As NLPCategory
            Get
                Return Me.nlpCategoryField
            End Get
            Set
                Me.nlpCategoryField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property nlpResult() As NLPResult
            Get
                Return Me.nlpResultField
            End Get
            Set
                Me.nlpResultField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The property name osConfig and its type OCSConfig differ. Because the serializer goes by
        ''' the property name, both must be left as they stand.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property osConfig() As OCSConfig
            Get
                Return Me.osConfigField
            End Get
            Set
                Me.osConfigField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property personalGreeting() As PersonalGreeting
            Get
                Return Me.personalGreetingField
            End Get
            Set
                Me.personalGreetingField = value
            End Set
        End Property
        
        ''' <summary>
        ''' psAgent and pwAgentSetting hold an Agent and an AgentSetting in separate slots. Nothing
        ''' here ties one to the other or to agentIndex.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property psAgent() As Agent
            Get
                Return Me.psAgentField
            End Get
            Set
                Me.psAgentField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property pwAgentSetting() As AgentSetting
            Get
                Return Me.pwAgentSettingField
            End Get
            Set
                Me.pwAgentSettingField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property recStoreType() As UDRecStoreType
            Get
                Return Me.recStoreTypeField
            End Get
            Set
                Me.recStoreTypeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property recording() As SGRecording
            Get
                Return Me.recordingField
            End Get
            Set
                Me.recordingField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property recstore() As SGRecordingStore
            Get
                Return Me.recstoreField
            End Get
            Set
                Me.recstoreField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property reserved() As UDReserved
            Get
                Return Me.reservedField
            End Get
            Set
                Me.reservedField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property serv() As SGService
            Get
                Return Me.servField
            End Get
            Set
                Me.servField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property serverSettings() As ServerSettings
            Get
                Return Me.serverSettingsField
            End Get
            Set
                Me.serverSettingsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property systemLocale() As UserLocale
            Get
                Return Me.systemLocaleField
            End Get
            Set
                Me.systemLocaleField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The short name ten is the element name for the Tenant value and must be used as it
        ''' stands.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property ten() As Tenant
            Get
                Return Me.tenField
            End Get
            Set
                Me.tenField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property udSite() As UDSite
            Get
                Return Me.udSiteField
            End Get
            Set
                Me.udSiteField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property updateServiceCallDataDef() As UDNotifyCallDataDef
            Get
                Return Me.updateServiceCallDataDefField
            End Get
            Set
                Me.updateServiceCallDataDefField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property updateServiceCallDataDefFields() As UDNotifyCallDataDefFields
            Get
                Return Me.updateServiceCallDataDefFieldsField
            End Get
            Set
                Me.updateServiceCallDataDefFieldsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property updateServiceDispositionPlan() As UDNotifyDispositionPlan
            Get
                Return Me.updateServiceDispositionPlanField
            End Get
            Set
                Me.updateServiceDispositionPlanField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property updateServiceDispositions() As UDNotifyDispositions
            Get
                Return Me.updateServiceDispositionsField
            End Get
            Set
                Me.updateServiceDispositionsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property updateServiceServiceSettings() As UDNotifyServiceSettings
            Get
                Return Me.updateServiceServiceSettingsField
            End Get
            Set
                Me.updateServiceServiceSettingsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property updateServiceUrl() As UDNotifyUrl
            Get
                Return Me.updateServiceUrlField
            End Get
            Set
                Me.updateServiceUrlField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property updateSeviceService() As UDNotifyService
            Get
                Return Me.updateSeviceServiceField
            End Get
            Set
                Me.updateSeviceServiceField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property vmgrp() As SGVMGroup
            Get
                Return Me.vmgrpField
            End Get
            Set
                Me.vmgrpField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Only stores the reference. Pairing with voiceUnlock, or any ordering between the two, is
        ''' left entirely to callers.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property voiceLock() As UDVoiceLock
            Get
                Return Me.voiceLockField
            End Get
            Set
                Me.voiceLockField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property voiceUnlock() As UDVoiceUnlock
            Get
                Return Me.voiceUnlockField
            End Get
            Set
                Me.voiceUnlockField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property wrkgrp() As SGWorkgroup
            Get
                Return Me.wrkgrpField
            End Get
            Set
                Me.wrkgrpField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds four Integers and no nullable members, so every property of a deserialized instance
    ''' has a value, 0 where the message left one out. DebuggerStepThroughAttribute makes the
    ''' debugger step over these accessors instead of into them. DesignerCategoryAttribute("code")
    ''' tells Visual Studio to open the file in the code editor rather than a designer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDAnswerCall
        Inherits Object
        
        ''' <summary>
        ''' Shares the name agentIndex with the UDState member of the same type, but the two are
        ''' separate fields and nothing copies one into the other.
        ''' </summary>
        Private agentIndexField As Integer
        
        Private callIDField As Integer
        
        Private rejectReasonField As Integer
        
        Private resultField As Integer
        
        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The element name is callID with an upper-case D, while UDForwardEmail uses callId. The
        ''' serializer matches names case-sensitively, so the two spellings are not interchangeable.
        ''' </summary>
        Public Property callID() As Integer
            Get
                Return Me.callIDField
            End Get
            Set
                Me.callIDField = value
            End Set
        End Property
        
        ''' <summary>
        ''' rejectReason and result are independent Integers. No code here derives one from the
        ''' other or checks that they agree, so a reader must inspect both.
        ''' </summary>
        Public Property rejectReason() As Integer
            Get
                Return Me.rejectReasonField
            End Get
            Set
                Me.rejectReasonField = value
            End Set
        End Property
        
        Public Property result() As Integer
            Get
                Return Me.resultField
            End Get
            Set
                Me.resultField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Describes a chat participant with two Integers and a nullable name. The Integer members
    ''' always have a value after deserialization, while name may come back as Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDChatEntity
        Inherits Object
        
        Private entityField As Integer
        
        Private entityIDField As Integer
        
        Private nameField As String
        
        Public Property entity() As Integer
            Get
                Return Me.entityField
            End Get
            Set
                Me.entityField = value
            End Set
        End Property
        
        Public Property entityID() As Integer
            Get
                Return Me.entityIDField
            End Get
            Set
                Me.entityIDField = value
            End Set
        End Property
        
        ''' <summary>
        ''' name is the only member of UDChatEntity that can be Nothing. Callers formatting it
        ''' should not assume a non-null string even when entityID is set.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Carries the data for an email-forwarding request: agentId, externalEmail and fromAddress as
    ''' Strings, six Integer fields for ids and the forward type, and an optional userDefinedData
    ''' object. Only the String and userDefinedData members can be Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDForwardEmail
        Inherits Object
        
        ''' <summary>
        ''' agentId is a nullable String here, whereas UDState and UDAnswerCall use an Integer
        ''' agentIndex. Code moving an agent reference between these types must convert explicitly.
        ''' </summary>
        Private agentIdField As String
        
        Private callIdField As Integer
        
        Private externalEmailField As String
        
        ''' <summary>
        ''' forwardServiceId and serviceId are separate Integers. Nothing checks that they differ or
        ''' that either refers to an existing service.
        ''' </summary>
        Private forwardServiceIdField As Integer
        
        ''' <summary>
        ''' The forwardType values are defined by the service and are not interpreted here. An
        ''' omitted element reads back as 0.
        ''' </summary>
        Private forwardTypeField As Integer
        
        ''' <summary>
        ''' fromAddress and externalEmail are stored as given. No format check is applied, so an
        ''' empty or malformed address passes through to the service unchanged.
        ''' </summary>
        Private fromAddressField As String
        
        Private messageIdField As Integer
        
        Private queueIdField As Integer
        
        Private serviceIdField As Integer
        
        ''' <summary>
        ''' userDefinedData holds a UDCallInfoUserDefinedIn and may be Nothing, which is sent as a
        ''' nil element.
        ''' </summary>
        Private userDefinedDataField As UDCallInfoUserDefinedIn
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property agentId() As String
            Get
                Return Me.agentIdField
            End Get
            Set
                Me.agentIdField = value
            End Set
        End Property
        
        Public Property callId() As Integer
            Get
                Return Me.callIdField
            End Get
            Set
                Me.callIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property externalEmail() As String
            Get
                Return Me.externalEmailField
            End Get
            Set
                Me.externalEmailField = value
            End Set
        End Property
        
        Public Property forwardServiceId() As Integer
            Get
                Return Me.forwardServiceIdField
            End Get
            Set
                Me.forwardServiceIdField = value
            End Set
        End Property
        
        Public Property forwardType() As Integer
            Get
                Return Me.forwardTypeField
            End Get
            Set
                Me.forwardTypeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property fromAddress() As String
            Get
                Return Me.fromAddressField
            End Get
            Set
                Me.fromAddressField = value
            End Set
        End Property
        
        Public Property messageId() As Integer
            Get
                Return Me.messageIdField
            End Get
            Set
                Me.messageIdField = value
            End Set
        End Property
        
        Public Property queueId() As Integer
            Get
                Return Me.queueIdField
            End Get
            Set
                Me.queueIdField = value
            End Set
        End Property
        
        Public Property serviceId() As Integer
            Get
                Return Me.serviceIdField
            End Get
            Set
                Me.serviceIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property userDefinedData() As UDCallInfoUserDefinedIn
            Get
                ' Returns the stored reference itself, so changes a caller makes to the returned
                ' object are reflected in this record.
                Return Me.userDefinedDataField
            End Get
            Set
                ' Assigning Nothing here clears the payload. The next serialization then writes a
                ' nil element for it rather than omitting it.
                Me.userDefinedDataField = value
            End Set
        End Property
    End Class
End Namespace
