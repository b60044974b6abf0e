Namespace EventWS

    <Global.System.SerializableAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class AlertEvent

        Private payloadField As String

        <Global.System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property payload() As String
            Get
                Return Me.payloadField
            End Get
            Set
                Me.payloadField = value
            End Set
        End Property
    End Class

    <Global.System.SerializableAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://EventServiceFault.EventService.UD.concerto.com")>  _
    Public Class EventServiceFault
    End Class

    <Global.System.SerializableAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://xml.apache.org/xml-soap")>  _
    Public Class Vector

        Private itemField() As Object

        Public Property item() As Object()
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
            End Set
        End Property
    End Class

    <Global.System.SerializableAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDVoiceUnlock

        Private agentIndexField As Integer

        Private callIDField As Integer

        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property

        Public Property callID() As Integer
            Get
                Return Me.callIDField
            End Get
            Set
                Me.callIDField = value
            End Set
        End Property
    End Class

    <Global.System.SerializableAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDVoiceLock

        Private agentIndexField As Integer

        Private callIDField As Integer

        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property

        Public Property callID() As Integer
            Get
                Return Me.callIDField
            End Get
            Set
                Me.callIDField = value
            End Set
        End Property
    End Class

    <Global.System.SerializableAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDWrapTimeout

        Private agentDispExpectedField As Integer

        Private agentIndexField As Integer

        Private callIDField As Integer

        Public Property agentDispExpected() As Integer
            Get
                Return Me.agentDispExpectedField
            End Get
            Set
                Me.agentDispExpectedField = value
            End Set
        End Property

        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property

        Public Property callID() As Integer
            Get
                Return Me.callIDField
            End Get
            Set
                Me.callIDField = value
            End Set
        End Property
    End Class

    <Global.System.SerializableAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDReserved

        Private agentIndexField As Integer

        Private callIDField As Integer

        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property

        Public Property callID() As Integer
            Get
                Return Me.callIDField
            End Get
            Set
                Me.callIDField = value
            End Set
        End Property
    End Class

    <Global.System.SerializableAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDForwardEmailAck

        Private agentIndexField As Integer

        Private callIdField As Integer

        Private messageIdField As Integer

        Private queueIdField As Integer

        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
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
    End Class

    <Global.System.SerializableAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDAudioPathConnection

        Private agentIndexField As Integer

        Private audioPathField As Boolean

        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property

        Public Property audioPath() As Boolean
            Get
                Return Me.audioPathField
            End Get
            Set
                Me.audioPathField = value
            End Set
        End Property
    End Class

    <Global.System.SerializableAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDNotifyUrl

        Private nameField As String

        Private urlField As String

        Private urlidField As Integer

        <Global.System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property

        <Global.System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property url() As String
            Get
                Return Me.urlField
            End Get
            Set
                Me.urlField = value
            End Set
        End Property

        Public Property urlid() As Integer
            Get
                Return Me.urlidField
            End Get
            Set
                Me.urlidField = value
            End Set
        End Property
    End Class

    <Global.System.SerializableAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDDialRequest

        Private callIdField As Integer

        Private phoneNumberField As String

        Public Property callId() As Integer
            Get
                Return Me.callIdField
            End Get
            Set
                Me.callIdField = value
            End Set
        End Property

        <Global.System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property phoneNumber() As String
            Get
                Return Me.phoneNumberField
            End Get
            Set
                Me.phoneNumberField = value
            End Set
        End Property
    End Class

    <Global.System.SerializableAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDCCDown

        Private timeoutField As Integer

        Public Property timeout() As Integer
            Get
                Return Me.timeoutField
            End Get
            Set
                Me.timeoutField = value
            End Set
        End Property
    End Class

    <Global.System.SerializableAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDEntitySendText

        Private callIdField As Integer

        Private entityField As Integer

        Private entityNameField As String

        Private textField As String

        Private textLengthField As Integer

        Public Property callId() As Integer
            Get
                Return Me.callIdField
            End Get
            Set
                Me.callIdField = value
            End Set
        End Property

        Public Property entity() As Integer
            Get
                Return Me.entityField
            End Get
            Set
                Me.entityField = value
            End Set
        End Property

        <Global.System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property entityName() As String
            Get
                Return Me.entityNameField
            End Get
            Set
                Me.entityNameField = value
            End Set
        End Property

        <Global.System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property text() As String
            Get
                Return Me.textField
            End Get
            Set
                Me.textField = value
            End Set
        End Property

        Public Property textLength() As Integer
            Get
                Return Me.textLengthField
            End Get
            Set
                Me.textLengthField = value
            End Set
        End Property
    End Class

    <Global.System.SerializableAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDEntityPushUrl

        Private callIdField As Integer

        Private entityField As Integer

        Private entityNameField As String

        Private urlField As String

        Private urlLengthField As Integer

        Public Property callId() As Integer
            Get
                Return Me.callIdField
            End Get
            Set
                Me.callIdField = value
            End Set
        End Property

        Public Property entity() As Integer
            Get
                Return Me.entityField
            End Get
            Set
                Me.entityField = value
            End Set
        End Property

        <Global.System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property entityName() As String
            Get
                Return Me.entityNameField
            End Get
            Set
                Me.entityNameField = value
            End Set
        End Property

        <Global.System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property url() As String
            Get
                Return Me.urlField
            End Get
            Set
                Me.urlField = value
            End Set
        End Property

        Public Property urlLength() As Integer
            Get
                Return Me.urlLengthField
            End Get
            Set
                Me.urlLengthField = value
            End Set
        End Property
    End Class

    <Global.System.SerializableAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDEntityList

        Private entitiesField() As Object

        <Global.System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property entities() As Object()
            Get
                Return Me.entitiesField
            End Get
            Set
                Me.entitiesField = value
            End Set
        End Property
    End Class

    <Global.System.SerializableAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDEntity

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

        <Global.System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
    End Class

    <Global.System.SerializableAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDEMailServiceStatisticsColl

        Private agentIndexField As Integer

        Private lstEMailServiceStatisticsField() As UDEMailServiceStatistics

        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property

        <Global.System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property lstEMailServiceStatistics() As UDEMailServiceStatistics()
            Get
                Return Me.lstEMailServiceStatisticsField
            End Get
            Set
                Me.lstEMailServiceStatisticsField = value
            End Set
        End Property
    End Class

    <Global.System.SerializableAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDEMailServiceStatistics

        Private numberOfEmailsInPendingProcessQField As Integer

        Private numberOfEmailsInReviewQField As Integer

        Private queuIdField As Integer

        Private queueNameField As String

        Private serviceIDField As Integer

        Public Property numberOfEmailsInPendingProcessQ() As Integer
            Get
                Return Me.numberOfEmailsInPendingProcessQField
            End Get
            Set
                Me.numberOfEmailsInPendingProcessQField = value
            End Set
        End Property

        Public Property numberOfEmailsInReviewQ() As Integer
            Get
                Return Me.numberOfEmailsInReviewQField
            End Get
            Set
                Me.numberOfEmailsInReviewQField = value
            End Set
        End Property

        Public Property queuId() As Integer
            Get
                Return Me.queuIdField
            End Get
            Set
                Me.queuIdField = value
            End Set
        End Property

        <Global.System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property queueName() As String
            Get
                Return Me.queueNameField
            End Get
            Set
                Me.queueNameField = value
            End Set
        End Property

        Public Property serviceID() As Integer
            Get
                Return Me.serviceIDField
            End Get
            Set
                Me.serviceIDField = value
            End Set
        End Property
    End Class

    <Global.System.SerializableAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDAgentStatsCollection

        Private uDAgentStatsField As UDAgentStats

        Private agentIndexField As Integer

        Private lstAgentStatisticsField() As UDAgentStats

        <Global.System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property UDAgentStats() As UDAgentStats
            Get
                Return Me.uDAgentStatsField
            End Get
            Set
                Me.uDAgentStatsField = value
            End Set
        End Property

        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property

        <Global.System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property lstAgentStatistics() As UDAgentStats()
            Get
                Return Me.lstAgentStatisticsField
            End Get
            Set
                Me.lstAgentStatisticsField = value
            End Set
        End Property
    End Class

    <Global.System.SerializableAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDAgentStats

        Private cTICallsField As Integer

        Private eMailCallsField As Integer

        Private iMCallsField As Integer

        Private acdCallsField As Integer

        Private activeSecondsField As Integer

        Private agdCallsField As Integer

        Private agentIndexField As Integer

        Private aodCallsField As Integer

        Private chatCallsField As Integer

        Private didCallsField As Integer

        Private idleSecondsField As Integer

        Private loggedInSecondsField As Integer

        Private manualCallsField As Integer

        Private notReadySecondsField As Integer

        Private numberOfCallbacksField As Integer

        Private numberOfRefusalsField As Integer

        Private numberOfSuccessesField As Integer

        Private otherSecondsField As Integer

        Private parkSecondsField As Integer

        Private serviceField As String

        Private serviceIdField As Integer

        Private stationField As String

        Private statusSecondsField As Integer

        Private statusStartTimeMilitaryField As Integer

        Private userIdField As String

        Private wrapSecondsField As Integer

        Public Property CTICalls() As Integer
            Get
                Return Me.cTICallsField
            End Get
            Set
                Me.cTICallsField = value
            End Set
        End Property

        Public Property EMailCalls() As Integer
            Get
                Return Me.eMailCallsField
            End Get
            Set
                Me.eMailCallsField = value
            End Set
        End Property

        Public Property IMCalls() As Integer
            Get
                Return Me.iMCallsField
            End Get
            Set
                Me.iMCallsField = value
            End Set
        End Property

        Public Property acdCalls() As Integer
            Get
                Return Me.acdCallsField
            End Get
            Set
                Me.acdCallsField = value
            End Set
        End Property

        Public Property activeSeconds() As Integer
            Get
                Return Me.activeSecondsField
            End Get
            Set
                Me.activeSecondsField = value
            End Set
        End Property

        Public Property agdCalls() As Integer
            Get
                Return Me.agdCallsField
            End Get
            Set
                Me.agdCallsField = value
            End Set
        End Property

        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property

        Public Property aodCalls() As Integer
            Get
                Return Me.aodCallsField
            End Get
            Set
                Me.aodCallsField = value
            End Set
        End Property

        Public Property chatCalls() As Integer
            Get
                Return Me.chatCallsField
            End Get
            Set
                Me.chatCallsField = value
            End Set
        End Property

        Public Property didCalls() As Integer
            Get
                Return Me.didCallsField
            End Get
            Set
                Me.didCallsField = value
            End Set
        End Property

        Public Property idleSeconds() As Integer
            Get
                Return Me.idleSecondsField
            End Get
            Set
                Me.idleSecondsField = value
            End Set
        End Property

        Public Property loggedInSeconds() As Integer
            Get
                Return Me.loggedInSecondsField
            End Get
            Set
                Me.loggedInSecondsField = value
            End Set
        End Property

        Public Property manualCalls() As Integer
            Get
                Return Me.manualCallsField
            End Get
            Set
                Me.manualCallsField = value
            End Set
        End Property

        Public Property notReadySeconds() As Integer
            Get
                Return Me.notReadySecondsField
            End Get
            Set
                Me.notReadySecondsField = value
            End Set
        End Property

        Public Property numberOfCallbacks() As Integer
            Get
                Return Me.numberOfCallbacksField
            End Get
            Set
                Me.numberOfCallbacksField = value
            End Set
        End Property

        Public Property numberOfRefusals() As Integer
            Get
                Return Me.numberOfRefusalsField
            End Get
            Set
                Me.numberOfRefusalsField = value
            End Set
        End Property

        Public Property numberOfSuccesses() As Integer
            Get
                Return Me.numberOfSuccessesField
            End Get
            Set
                Me.numberOfSuccessesField = value
            End Set
        End Property

        Public Property otherSeconds() As Integer
            Get
                Return Me.otherSecondsField
            End Get
            Set
                Me.otherSecondsField = value
            End Set
        End Property

        Public Property parkSeconds() As Integer
            Get
                Return Me.parkSecondsField
            End Get
            Set
                Me.parkSecondsField = value
            End Set
        End Property

        <Global.System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property service() As String
            Get
                Return Me.serviceField
            End Get
            Set
                Me.serviceField = value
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

        <Global.System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property station() As String
            Get
                Return Me.stationField
            End Get
            Set
                Me.stationField = value
            End Set
        End Property

        Public Property statusSeconds() As Integer
            Get
                Return Me.statusSecondsField
            End Get
            Set
                Me.statusSecondsField = value
            End Set
        End Property

        Public Property statusStartTimeMilitary() As Integer
            Get
                Return Me.statusStartTimeMilitaryField
            End Get
            Set
                Me.statusStartTimeMilitaryField = value
            End Set
        End Property

        <Global.System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property userId() As String
            Get
                Return Me.userIdField
            End Get
            Set
                Me.userIdField = value
            End Set
        End Property

        Public Property wrapSeconds() As Integer
            Get
                Return Me.wrapSecondsField
            End Get
            Set
                Me.wrapSecondsField = value
            End Set
        End Property
    End Class

    <Global.System.SerializableAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDScreenCapture

        Private agentIndexField As Integer

        Private agentStationField As String

        Private callIdField As Integer

        Private funcCodeField As Integer

        Private keyField As String

        Private monitorAgentIpField As String

        Private seqNumField As Integer

        Private serverIdField As Integer

        Private serviceIdField As Integer

        Private siteIdField As Integer

        Private statusField As Integer

        Private supervisorIndexField As Integer

        Private supervisorStationField As String

        Private tenantIdField As Integer

        Private urlField As String

        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property

        <Global.System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property agentStation() As String
            Get
                Return Me.agentStationField
            End Get
            Set
                Me.agentStationField = value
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

        Public Property funcCode() As Integer
            Get
                Return Me.funcCodeField
            End Get
            Set
                Me.funcCodeField = value
            End Set
        End Property

        <Global.System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property key() As String
            Get
                Return Me.keyField
            End Get
            Set
                Me.keyField = value
            End Set
        End Property

        <Global.System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property monitorAgentIp() As String
            Get
                Return Me.monitorAgentIpField
            End Get
            Set
                Me.monitorAgentIpField = value
            End Set
        End Property

        Public Property seqNum() As Integer
            Get
                Return Me.seqNumField
            End Get
            Set
                Me.seqNumField = value
            End Set
        End Property

        Public Property serverId() As Integer
            Get
                Return Me.serverIdField
            End Get
            Set
                Me.serverIdField = value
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

        Public Property siteId() As Integer
            Get
                Return Me.siteIdField
            End Get
            Set
                Me.siteIdField = value
            End Set
        End Property

        Public Property status() As Integer
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property

        Public Property supervisorIndex() As Integer
            Get
                Return Me.supervisorIndexField
            End Get
            Set
                Me.supervisorIndexField = value
            End Set
        End Property

        <Global.System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property supervisorStation() As String
            Get
                Return Me.supervisorStationField
            End Get
            Set
                Me.supervisorStationField = value
            End Set
        End Property

        Public Property tenantId() As Integer
            Get
                Return Me.tenantIdField
            End Get
            Set
                Me.tenantIdField = value
            End Set
        End Property

        <Global.System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property url() As String
            Get
                Return Me.urlField
            End Get
            Set
                Me.urlField = value
            End Set
        End Property
    End Class

    <Global.System.SerializableAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDDirectorAck

        Private ackDataField As String

        Private directorIdField As Integer

        <Global.System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property ackData() As String
            Get
                Return Me.ackDataField
            End Get
            Set
                Me.ackDataField = value
            End Set
        End Property

        Public Property directorId() As Integer
            Get
                Return Me.directorIdField
            End Get
            Set
                Me.directorIdField = value
            End Set
        End Property
    End Class

    <Global.System.SerializableAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDBadPassCode

        Private agentIndexField As Integer

        Private codeShouldBeField As String

        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property

        <Global.System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property codeShouldBe() As String
            Get
                Return Me.codeShouldBeField
            End Get
            Set
                Me.codeShouldBeField = value
            End Set
        End Property
    End Class

    <Global.System.SerializableAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDPasscode

        Private agentIndexField As Integer

        Private codeField As String

        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property

        <Global.System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
            End Set
        End Property
    End Class

    <Global.System.SerializableAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDRealTimePort

        Private agentIndexField As Integer

        Private alawMuLawField As Integer

        Private codecIdField As Integer

        Private echoCancelField As Integer

        Private ipAddressField As String

        Private ipPrecedenceField As Integer

        Private jitterBufMinDelayField As Integer

        Private payloadBytesField As Integer

        Private rfu1Field As Integer

        Private rfu2Field As Integer

        Private rfu3Field As Integer

        Private rfu4Field As Integer

        Private rfu5Field As Integer

        Private rtpPortField As Integer

        Private rtpRedundancyField As Integer

        Private silenceCompressionField As Integer

        Private typeOfServiceField As Integer

        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property

        Public Property alawMuLaw() As Integer
            Get
                Return Me.alawMuLawField
            End Get
            Set
                Me.alawMuLawField = value
            End Set
        End Property

        Public Property codecId() As Integer
            Get
                Return Me.codecIdField
            End Get
            Set
                Me.codecIdField = value
            End Set
        End Property

        Public Property echoCancel() As Integer
            Get
                Return Me.echoCancelField
            End Get
            Set
                Me.echoCancelField = value
            End Set
        End Property

        <Global.System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property ipAddress() As String
            Get
                Return Me.ipAddressField
            End Get
            Set
                Me.ipAddressField = value
            End Set
        End Property

        Public Property ipPrecedence() As Integer
            Get
                Return Me.ipPrecedenceField
            End Get
            Set
                Me.ipPrecedenceField = value
            End Set
        End Property

        Public Property jitterBufMinDelay() As Integer
            Get
                Return Me.jitterBufMinDelayField
            End Get
            Set
                Me.jitterBufMinDelayField = value
            End Set
        End Property

        Public Property payloadBytes() As Integer
            Get
                Return Me.payloadBytesField
            End Get
            Set
                Me.payloadBytesField = value
            End Set
        End Property

        Public Property rfu1() As Integer
            Get
                Return Me.rfu1Field
            End Get
            Set
                Me.rfu1Field = value
            End Set
        End Property

        Public Property rfu2() As Integer
            Get
                Return Me.rfu2Field
            End Get
            Set
                Me.rfu2Field = value
            End Set
        End Property

        Public Property rfu3() As Integer
            Get
                Return Me.rfu3Field
            End Get
            Set
                Me.rfu3Field = value
            End Set
        End Property

        Public Property rfu4() As Integer
            Get
                Return Me.rfu4Field
            End Get
            Set
                Me.rfu4Field = value
            End Set
        End Property

        Public Property rfu5() As Integer
            Get
                Return Me.rfu5Field
            End Get
            Set
                Me.rfu5Field = value
            End Set
        End Property

        Public Property rtpPort() As Integer
            Get
                Return Me.rtpPortField
            End Get
            Set
                Me.rtpPortField = value
            End Set
        End Property

        Public Property rtpRedundancy() As Integer
            Get
                Return Me.rtpRedundancyField
            End Get
            Set
                Me.rtpRedundancyField = value
            End Set
        End Property

        Public Property silenceCompression() As Integer
            Get
                Return Me.silenceCompressionField
            End Get
            Set
                Me.silenceCompressionField = value
            End Set
        End Property

        Public Property typeOfService() As Integer
            Get
                Return Me.typeOfServiceField
            End Get
            Set
                Me.typeOfServiceField = value
            End Set
        End Property
    End Class

    <Global.System.SerializableAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDUpdateDispositionPlan

        Private planIDField As Integer

        Public Property planID() As Integer
            Get
                Return Me.planIDField
            End Get
            Set
                Me.planIDField = value
            End Set
        End Property
    End Class

    <Global.System.SerializableAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDSystemWait

        Private agentIndexField As Integer

        Private switchIDField As Integer

        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property

        Public Property switchID() As Integer
            Get
                Return Me.switchIDField
            End Get
            Set
                Me.switchIDField = value
            End Set
        End Property
    End Class

    <Global.System.SerializableAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDPreview

        Private callIDField As Integer

        Private callInfoField As UDCallInfo

        Private originalServiceNameField As String

        Private preemptiveField As Integer

        Private serviceNameField As String

        Private statusReasonField As Integer

        Public Property callID() As Integer
            Get
                Return Me.callIDField
            End Get
            Set
                Me.callIDField = value
            End Set
        End Property

        <Global.System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property callInfo() As UDCallInfo
            Get
                Return Me.callInfoField
            End Get
            Set
                Me.callInfoField = value
            End Set
        End Property

        <Global.System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property originalServiceName() As String
            Get
                Return Me.originalServiceNameField
            End Get
            Set
                Me.originalServiceNameField = value
            End Set
        End Property

        Public Property preemptive() As Integer
            Get
                Return Me.preemptiveField
            End Get
            Set
                Me.preemptiveField = value
            End Set
        End Property

        <Global.System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property serviceName() As String
            Get
                Return Me.serviceNameField
            End Get
            Set
                Me.serviceNameField = value
            End Set
        End Property

        Public Property statusReason() As Integer
            Get
                Return Me.statusReasonField
            End Get
            Set
                Me.statusReasonField = value
            End Set
        End Property
    End Class
End Namespace
