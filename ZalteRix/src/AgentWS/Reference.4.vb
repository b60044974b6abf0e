' Defines record types that a SOAP client in the AgentWS namespace exchanges with a remote
' service: recording types, disposition codes, call data definitions, voice mail entries, user
' settings and several notification messages. Each class pairs each private backing field with one
' public property that returns and stores the field unchanged, and each has a public parameterless
' constructor. XmlSerializer in SOAP-encoded mode creates instances through that constructor and
' fills them property by property. When sending, it writes each property under its own name, in
' the namespace set by the class's SoapType attribute. The only links between types are by
' nesting: UDUpdateCallDataDef holds a UDNotifyCallDataDef, and UDUpdateService holds a
' UDNotifyService and a UDNotifyServiceSettings.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace AgentWS

    ''' <summary>
    ''' One recording type entry: an Integer ID with name and description strings.
    ''' SerializableAttribute also lets the runtime serializers copy instances, and
    ''' DebuggerStepThrough makes the debugger step over these accessors rather than into them.
    ''' SGDispositionCode uses the same SoapType namespace, while the other classes use one of two
    ''' different ones. The namespace qualifies the encoded type on the wire, so it has to stay in
    ''' line with what the service expects.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://recmanWS.epro.concerto.com")>  _
    Public Class SGRecordingTypes

        ''' <summary>
        ''' Stays Nothing until a caller or the deserializer assigns it; nothing here turns Nothing
        ''' into an empty string.
        ''' </summary>
        Private descriptionField As String

        Private nameField As String

        ''' <summary>
        ''' Integer backing field, so it starts at 0 rather than Nothing.
        ''' </summary>
        Private recordingTypeIDField As Integer

        ''' <summary>
        ''' XmlSerializer needs this public parameterless constructor to create the object before it
        ''' sets any property. The constructor runs only Object's constructor, so every field keeps
        ''' its default value.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' With IsNullable:=True, a Nothing description is written as an element flagged nil
        ''' instead of being left out, so the receiver sees an explicit null rather than a missing
        ''' element.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set(value As String)
                ' No trimming, length check or null check happens here; whatever is assigned is
                ' exactly what gets serialized.
                Me.descriptionField = value
            End Set
        End Property

        ''' <summary>
        ''' The property name is also the XML element name, so renaming it, or changing only its
        ''' casing, changes the message format that the other side has to read.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set(value As String)
                Me.nameField = value
            End Set
        End Property

        ''' <summary>
        ''' Carries no IsNullable because an Integer cannot be Nothing. An ID that was never set is
        ''' sent as 0, and a received 0 cannot be told apart from a value the sender left at its
        ''' default.
        ''' </summary>
        Public Property recordingTypeID() As Integer
            Get
                Return Me.recordingTypeIDField
            End Get
            Set(value As Integer)
                Me.recordingTypeIDField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Describes one field of a call data definition: the definition's ID, a position, a type
    ''' string, a label, a media type ID and a reserved word. It shares its SoapType namespace with
    ''' VoiceMail, UserVoiceMail and User. The three Integer members are always present on the wire;
    ''' only the three strings can be nil.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class CallDataDefFields

        ''' <summary>
        ''' UDNotifyCallDataDef and UDNotifyServiceSettings have members with the same name, but
        ''' nothing in these classes copies values between them or checks that they agree.
        ''' </summary>
        Private calldatadefidField As Integer

        ''' <summary>
        ''' Stored as given. The class does not sort, renumber or reject duplicates, so two entries
        ''' can carry the same order value, and callers that display fields in order must sort them
        ''' themselves.
        ''' </summary>
        Private fieldorderField As Integer

        ''' <summary>
        ''' A free-form string; no list of allowed values is enforced in this class.
        ''' </summary>
        Private fieldtypeField As String

        Private labelField As String

        Private mediatypeidField As Integer

        Private reservedwordField As String

        ''' <summary>
        ''' Leaves calldatadefid, fieldorder and mediatypeid at 0 and the three strings at Nothing
        ''' until they are set.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Property calldatadefid() As Integer
            Get
                Return Me.calldatadefidField
            End Get
            Set(value As Integer)
                Me.calldatadefidField = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the stored Integer by value, so changing the returned number does not affect the
        ''' object.
        ''' </summary>
        Public Property fieldorder() As Integer
            Get
                Return Me.fieldorderField
            End Get
            Set(value As Integer)
                Me.fieldorderField = value
            End Set
        End Property

        ''' <summary>
        ''' A Nothing fieldtype is sent as a nil element, not omitted, because of IsNullable:=True.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property fieldtype() As String
            Get
                Return Me.fieldtypeField
            End Get
            Set(value As String)
                Me.fieldtypeField = value
            End Set
        End Property

        ''' <summary>
        ''' The label text passes through unchanged; no trimming or length limit is applied.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property label() As String
            Get
                Return Me.labelField
            End Get
            Set(value As String)
                Me.labelField = value
            End Set
        End Property

        Public Property mediatypeid() As Integer
            Get
                Return Me.mediatypeidField
            End Get
            Set(value As Integer)
                Me.mediatypeidField = value
            End Set
        End Property

        ''' <summary>
        ''' Kept verbatim and, like the other strings here, serialized as nil when Nothing.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property reservedword() As String
            Get
                Return Me.reservedwordField
            End Get
            Set(value As String)
                Me.reservedwordField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Notification message carrying a single plan ID, in the same SoapType namespace as the other
    ''' UD notification types. With only one Integer member, an instance that was never filled still
    ''' serializes, with planID 0.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDUpdateDispositionPlan

        Private planIDField As Integer

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' The setter accepts any Integer, including 0 and negative values; no range check takes
        ''' place.
        ''' </summary>
        Public Property planID() As Integer
            Get
                Return Me.planIDField
            End Get
            Set(value As Integer)
                Me.planIDField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' One disposition code entry: its ID, a description and the plan number it belongs to. It
    ''' shares the SoapType namespace of SGRecordingTypes.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://recmanWS.epro.concerto.com")>  _
    Public Class SGDispositionCode

        ''' <summary>
        ''' A plain Integer; this class does not check it against any UDUpdateDispositionPlan.planID
        ''' or UDNotifyService.dispplanid.
        ''' </summary>
        Private dispPlanField As Integer

        Private dispositionCodeDescriptionField As String

        Private dispositionCodeIDField As Integer

        Public Sub New()
            MyBase.New()
        End Sub

        Public Property dispPlan() As Integer
            Get
                Return Me.dispPlanField
            End Get
            Set(value As Integer)
                Me.dispPlanField = value
            End Set
        End Property

        ''' <summary>
        ''' The only member of this class that can be nil on the wire; the two Integers are always
        ''' written.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property dispositionCodeDescription() As String
            Get
                Return Me.dispositionCodeDescriptionField
            End Get
            Set(value As String)
                Me.dispositionCodeDescriptionField = value
            End Set
        End Property

        ''' <summary>
        ''' The ID is held by value. Two SGDispositionCode instances with the same ID are still
        ''' separate objects, and no duplicate detection happens here.
        ''' </summary>
        Public Property dispositionCodeID() As Integer
            Get
                Return Me.dispositionCodeIDField
            End Get
            Set(value As Integer)
                Me.dispositionCodeIDField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Notification holding an agent index, a call ID and agentDispExpected. It repeats the
    ''' agentIndex and callID members of UDWrap, but the two classes share no base type, so code
    ''' handling both has to read each one separately.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDWrapTimeout

        ''' <summary>
        ''' An Integer, not a Boolean, so any value round-trips unchanged; nothing limits it to 0
        ''' and 1.
        ''' </summary>
        Private agentDispExpectedField As Integer

        Private agentIndexField As Integer

        Private callIDField As Integer

        Public Sub New()
            MyBase.New()
        End Sub

        Public Property agentDispExpected() As Integer
            Get
                Return Me.agentDispExpectedField
            End Get
            Set(value As Integer)
                Me.agentDispExpectedField = value
            End Set
        End Property

        ''' <summary>
        ''' Capitalised differently from User.agentindex. Element names come from property names and
        ''' XML names are case-sensitive, so these are distinct elements on the wire.
        ''' </summary>
        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set(value As Integer)
                Me.agentIndexField = value
            End Set
        End Property

        ''' <summary>
        ''' Matches UDWrap.callID by name only; no shared field or interface ties the two classes
        ''' together.
        ''' </summary>
        Public Property callID() As Integer
            Get
                Return Me.callIDField
            End Get
            Set(value As Integer)
                Me.callIDField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Carries the same agentIndex and callID pair as UDWrapTimeout, with statusReason in place of
    ''' agentDispExpected. All three members are Integers, so no element of this message is ever
    ''' nil.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDWrap

        Private agentIndexField As Integer

        Private callIDField As Integer

        ''' <summary>
        ''' An Integer code stored as received; no enumeration in this code maps its values.
        ''' </summary>
        Private statusReasonField As Integer

        Public Sub New()
            MyBase.New()
        End Sub

        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set(value As Integer)
                Me.agentIndexField = value
            End Set
        End Property

        Public Property callID() As Integer
            Get
                Return Me.callIDField
            End Get
            Set(value As Integer)
                Me.callIDField = value
            End Set
        End Property

        ''' <summary>
        ''' The setter does no validation, so any Integer, including 0 from an unset sender, reaches
        ''' the reader as is.
        ''' </summary>
        Public Property statusReason() As Integer
            Get
                Return Me.statusReasonField
            End Get
            Set(value As Integer)
                Me.statusReasonField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds five Integer values under the SoapType namespace it shares with UserVoiceMail and
    ''' User. Every member is an Integer, so a fresh instance serializes as five zeros and no
    ''' element is ever nil.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class VoiceMail

        ''' <summary>
        ''' UserVoiceMail also has a member with this name, but values are never shared between
        ''' instances of the two classes.
        ''' </summary>
        Private bitspersampleField As Integer

        ''' <summary>
        ''' Held as a 32-bit Integer. A received value outside the Integer range makes
        ''' deserialization fail instead of being truncated, and the setter does no range check of
        ''' its own.
        ''' </summary>
        Private messagesizeField As Integer

        Private samplingrateField As Integer

        Private serviceidField As Integer

        Private vmmsgsField As Integer

        Public Sub New()
            MyBase.New()
        End Sub

        Public Property bitspersample() As Integer
            Get
                Return Me.bitspersampleField
            End Get
            Set(value As Integer)
                Me.bitspersampleField = value
            End Set
        End Property

        Public Property messagesize() As Integer
            Get
                Return Me.messagesizeField
            End Get
            Set(value As Integer)
                Me.messagesizeField = value
            End Set
        End Property

        Public Property samplingrate() As Integer
            Get
                Return Me.samplingrateField
            End Get
            Set(value As Integer)
                Me.samplingrateField = value
            End Set
        End Property

        Public Property serviceid() As Integer
            Get
                Return Me.serviceidField
            End Get
            Set(value As Integer)
                Me.serviceidField = value
            End Set
        End Property

        ''' <summary>
        ''' Like the other members, returned and stored without any transformation.
        ''' </summary>
        Public Property vmmsgs() As Integer
            Get
                Return Me.vmmsgsField
            End Get
            Set(value As Integer)
                Me.vmmsgsField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' One voice mail message for a user: Integer IDs, a status and audio format numbers, plus
    ''' strings for ani, file name, user and three date-like values. The dates are held as String,
    ''' so this class does no parsing, time zone handling or format checking; whatever text the
    ''' service sends is passed through.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class UserVoiceMail

        ''' <summary>
        ''' A Nothing ani is sent as a nil element; an empty string is sent as an empty element, and
        ''' the two stay distinct.
        ''' </summary>
        Private aniField As String

        Private bitspersampleField As Integer

        ''' <summary>
        ''' fromdate and todate are independent strings, and nothing here checks that one comes
        ''' before the other.
        ''' </summary>
        Private fromdateField As String

        ''' <summary>
        ''' The path text is kept verbatim; nothing here resolves, normalises or checks it.
        ''' </summary>
        Private fullfilenameField As String

        Private messagedtField As String

        ''' <summary>
        ''' An Integer ID, defaulting to 0 until it is set.
        ''' </summary>
        Private messageidField As Integer

        Private samplingrateField As Integer

        Private statusidField As Integer

        Private todateField As String

        ''' <summary>
        ''' A String here, while User.agentindex is an Integer; code matching users across these
        ''' types has to compare values of the right kind.
        ''' </summary>
        Private useridField As String

        Public Sub New()
            MyBase.New()
        End Sub

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property ani() As String
            Get
                Return Me.aniField
            End Get
            Set(value As String)
                Me.aniField = value
            End Set
        End Property

        Public Property bitspersample() As Integer
            Get
                Return Me.bitspersampleField
            End Get
            Set(value As Integer)
                Me.bitspersampleField = value
            End Set
        End Property

        ''' <summary>
        ''' Because the value is a string, sorting or comparing dates needs parsing by the caller;
        ''' this property only stores the text.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property fromdate() As String
            Get
                Return Me.fromdateField
            End Get
            Set(value As String)
                Me.fromdateField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property fullfilename() As String
            Get
                Return Me.fullfilenameField
            End Get
            Set(value As String)
                Me.fullfilenameField = value
            End Set
        End Property

        ''' <summary>
        ''' The same pass-through rule as fromdate applies to messagedt.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property messagedt() As String
            Get
                Return Me.messagedtField
            End Get
            Set(value As String)
                Me.messagedtField = value
            End Set
        End Property

        Public Property messageid() As Integer
            Get
                Return Me.messageidField
            End Get
            Set(value As Integer)
                Me.messageidField = value
            End Set
        End Property

        Public Property samplingrate() As Integer
            Get
                Return Me.samplingrateField
            End Get
            Set(value As Integer)
                Me.samplingrateField = value
            End Set
        End Property

        ''' <summary>
        ''' An Integer status stored as received; no mapping to named states exists in this class.
        ''' </summary>
        Public Property statusid() As Integer
            Get
                Return Me.statusidField
            End Get
            Set(value As Integer)
                Me.statusidField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property todate() As String
            Get
                Return Me.todateField
            End Get
            Set(value As String)
                Me.todateField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property userid() As String
            Get
                Return Me.useridField
            End Get
            Set(value As String)
                Me.useridField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Carries one user's configuration: identity, name, contact and station strings, plus many
    ''' Integer settings for messaging, wrap time, call limits, park behaviour and routing. Integer
    ''' members that read like switches are plain Integers, so any value round-trips, and nothing
    ''' limits them to 0 and 1. The string members are the only ones marked IsNullable. Each string
    ''' defaults to Nothing and each Integer to 0.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class User

        ''' <summary>
        ''' The lower-case spelling is part of the wire format; UDWrap and UDUpdateService spell
        ''' their member agentIndex instead.
        ''' </summary>
        Private agentindexField As Integer

        Private allowAgentToAgentIMField As Integer

        Private allowAgentToSupervisorIMField As Integer

        Private allowAskAnExpertInParkField As Integer

        Private allowInboundIMField As Integer

        Private allowNotReadyFlagField As Integer

        Private auditableAlertForAcceptCallField As Integer

        Private autoAcceptField As Integer

        Private beginIdleTimeoutOnWrapField As Integer

        ''' <summary>
        ''' Stored as plain text; no address format check happens in this class.
        ''' </summary>
        Private emailaddressField As String

        Private emailprotocolidField As Integer

        Private enableucfField As Integer

        ''' <summary>
        ''' Held as a string, so no address parsing takes place and any text is accepted.
        ''' </summary>
        Private ipaddressField As String

        Private ldapuseridField As String

        ''' <summary>
        ''' Set independently of minWrapTime. Any ordering between the two has to be kept by whoever
        ''' fills them, since the class does not compare them.
        ''' </summary>
        Private maxWrapTimeField As Integer

        ''' <summary>
        ''' maxchatcalls and maxtotalcalls are separate Integers; the class does not check one
        ''' against the other.
        ''' </summary>
        Private maxchatcallsField As Integer

        Private maxtotalcallsField As Integer

        Private minWrapTimeField As Integer

        Private multiLineField As Integer

        Private notreadyIfRejectField As Integer

        Private onDemandFlagField As Integer

        ''' <summary>
        ''' An Integer mask whose bits are not interpreted anywhere in this class; UDNotifyService
        ''' carries its own separate outgoingmask.
        ''' </summary>
        Private outgoingmaskField As Integer

        Private parkField As Integer

        Private parkdelayField As Integer

        Private passwordField As String

        Private pgAllowedField As Integer

        Private requireRejectReasonField As Integer

        Private routeaccessidField As Integer

        Private stationField As String

        Private statusField As String

        Private taskOfferedTimeoutField As Integer

        Private userfnameField As String

        Private userfullnameField As String

        Private useridField As String

        Private userlnameField As String

        ''' <summary>
        ''' Another Integer mask stored as received, with no bit meanings defined in this code.
        ''' </summary>
        Private usertypemaskField As Integer

        Private warmtransferField As Integer

        Private workgroupidField As Integer

        ''' <summary>
        ''' UDNotifyServiceSettings has a member with the same name, but this class neither reads
        ''' nor copies it.
        ''' </summary>
        Private wrapExceedActionField As Integer

        ''' <summary>
        ''' After construction every Integer setting is 0, so a User sent without being filled
        ''' reports 0 for each switch and limit.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Returned by value; the setter accepts any Integer without checks.
        ''' </summary>
        Public Property agentindex() As Integer
            Get
                Return Me.agentindexField
            End Get
            Set(value As Integer)
                Me.agentindexField = value
            End Set
        End Property

        Public Property allowAgentToAgentIM() As Integer
            Get
                Return Me.allowAgentToAgentIMField
            End Get
            Set(value As Integer)
                Me.allowAgentToAgentIMField = value
            End Set
        End Property

        Public Property allowAgentToSupervisorIM() As Integer
            Get
                Return Me.allowAgentToSupervisorIMField
            End Get
            Set(value As Integer)
                Me.allowAgentToSupervisorIMField = value
            End Set
        End Property

        Public Property allowAskAnExpertInPark() As Integer
            Get
                Return Me.allowAskAnExpertInParkField
            End Get
            Set(value As Integer)
                Me.allowAskAnExpertInParkField = value
            End Set
        End Property

        Public Property allowInboundIM() As Integer
            Get
                Return Me.allowInboundIMField
            End Get
            Set(value As Integer)
                Me.allowInboundIMField = value
            End Set
        End Property

        Public Property allowNotReadyFlag() As Integer
            Get
                Return Me.allowNotReadyFlagField
            End Get
            Set(value As Integer)
                Me.allowNotReadyFlagField = value
            End Set
        End Property

        Public Property auditableAlertForAcceptCall() As Integer
            Get
                Return Me.auditableAlertForAcceptCallField
            End Get
            Set(value As Integer)
                Me.auditableAlertForAcceptCallField = value
            End Set
        End Property

        Public Property autoAccept() As Integer
            Get
                Return Me.autoAcceptField
            End Get
            Set(value As Integer)
                Me.autoAcceptField = value
            End Set
        End Property

        Public Property beginIdleTimeoutOnWrap() As Integer
            Get
                Return Me.beginIdleTimeoutOnWrapField
            End Get
            Set(value As Integer)
                Me.beginIdleTimeoutOnWrapField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property emailaddress() As String
            Get
                Return Me.emailaddressField
            End Get
            Set(value As String)
                Me.emailaddressField = value
            End Set
        End Property

        Public Property emailprotocolid() As Integer
            Get
                Return Me.emailprotocolidField
            End Get
            Set(value As Integer)
                Me.emailprotocolidField = value
            End Set
        End Property

        Public Property enableucf() As Integer
            Get
                Return Me.enableucfField
            End Get
            Set(value As Integer)
                Me.enableucfField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property ipaddress() As String
            Get
                Return Me.ipaddressField
            End Get
            Set(value As String)
                Me.ipaddressField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property ldapuserid() As String
            Get
                Return Me.ldapuseridField
            End Get
            Set(value As String)
                Me.ldapuseridField = value
            End Set
        End Property

        ''' <summary>
        ''' Paired with minWrapTime further down. Both are plain Integers, and the setters do not
        ''' compare them.
        ''' </summary>
        Public Property maxWrapTime() As Integer
            Get
                Return Me.maxWrapTimeField
            End Get
            Set(value As Integer)
                Me.maxWrapTimeField = value
            End Set
        End Property

        Public Property maxchatcalls() As Integer
            Get
                Return Me.maxchatcallsField
            End Get
            Set(value As Integer)
                Me.maxchatcallsField = value
            End Set
        End Property

        Public Property maxtotalcalls() As Integer
            Get
                Return Me.maxtotalcallsField
            End Get
            Set(value As Integer)
                Me.maxtotalcallsField = value
            End Set
        End Property

        Public Property minWrapTime() As Integer
            Get
                Return Me.minWrapTimeField
            End Get
            Set(value As Integer)
                Me.minWrapTimeField = value
            End Set
        End Property

        Public Property multiLine() As Integer
            Get
                Return Me.multiLineField
            End Get
            Set(value As Integer)
                Me.multiLineField = value
            End Set
        End Property

        Public Property notreadyIfReject() As Integer
            Get
                Return Me.notreadyIfRejectField
            End Get
            Set(value As Integer)
                Me.notreadyIfRejectField = value
            End Set
        End Property

        Public Property onDemandFlag() As Integer
            Get
                Return Me.onDemandFlagField
            End Get
            Set(value As Integer)
                Me.onDemandFlagField = value
            End Set
        End Property

        ''' <summary>
        ''' Callers that test individual bits must apply their own masks, because this property only
        ''' stores the combined number.
        ''' </summary>
        Public Property outgoingmask() As Integer
            Get
                Return Me.outgoingmaskField
            End Get
            Set(value As Integer)
                Me.outgoingmaskField = value
            End Set
        End Property

        Public Property park() As Integer
            Get
                Return Me.parkField
            End Get
            Set(value As Integer)
                Me.parkField = value
            End Set
        End Property

        Public Property parkdelay() As Integer
            Get
                Return Me.parkdelayField
            End Get
            Set(value As Integer)
                Me.parkdelayField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property password() As String
            Get
                Return Me.passwordField
            End Get
            Set(value As String)
                Me.passwordField = value
            End Set
        End Property

        Public Property pgAllowed() As Integer
            Get
                Return Me.pgAllowedField
            End Get
            Set(value As Integer)
                Me.pgAllowedField = value
            End Set
        End Property

        Public Property requireRejectReason() As Integer
            Get
                Return Me.requireRejectReasonField
            End Get
            Set(value As Integer)
                Me.requireRejectReasonField = value
            End Set
        End Property

        Public Property routeaccessid() As Integer
            Get
                Return Me.routeaccessidField
            End Get
            Set(value As Integer)
                Me.routeaccessidField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property station() As String
            Get
                Return Me.stationField
            End Get
            Set(value As String)
                Me.stationField = value
            End Set
        End Property

        ''' <summary>
        ''' status is a String here, unlike the Integer statusid on UserVoiceMail, so values from
        ''' the two types cannot be compared directly.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property status() As String
            Get
                Return Me.statusField
            End Get
            Set(value As String)
                Me.statusField = value
            End Set
        End Property

        Public Property taskOfferedTimeout() As Integer
            Get
                Return Me.taskOfferedTimeoutField
            End Get
            Set(value As Integer)
                Me.taskOfferedTimeoutField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property userfname() As String
            Get
                Return Me.userfnameField
            End Get
            Set(value As String)
                Me.userfnameField = value
            End Set
        End Property

        ''' <summary>
        ''' Stored separately from userfname and userlname; this class does not build the full name
        ''' from the parts or keep them consistent.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property userfullname() As String
            Get
                Return Me.userfullnameField
            End Get
            Set(value As String)
                Me.userfullnameField = value
            End Set
        End Property

        ''' <summary>
        ''' Marked IsNullable, so a user object without an ID is sent with an explicit nil userid
        ''' rather than an empty string.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property userid() As String
            Get
                Return Me.useridField
            End Get
            Set(value As String)
                Me.useridField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property userlname() As String
            Get
                Return Me.userlnameField
            End Get
            Set(value As String)
                Me.userlnameField = value
            End Set
        End Property

        Public Property usertypemask() As Integer
            Get
                Return Me.usertypemaskField
            End Get
            Set(value As Integer)
                Me.usertypemaskField = value
            End Set
        End Property

        Public Property warmtransfer() As Integer
            Get
                Return Me.warmtransferField
            End Get
            Set(value As Integer)
                Me.warmtransferField = value
            End Set
        End Property

        Public Property workgroupid() As Integer
            Get
                Return Me.workgroupidField
            End Get
            Set(value As Integer)
                Me.workgroupidField = value
            End Set
        End Property

        Public Property wrapExceedAction() As Integer
            Get
                Return Me.wrapExceedActionField
            End Get
            Set(value As Integer)
                Me.wrapExceedActionField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Notification carrying a single disposition ID. Nothing here ties it to
    ''' SGDispositionCode.dispositionCodeID, which is a separate member on another class.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDUpdateDisposition

        Private dispIDField As Integer

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' An unset value serializes as 0, so a receiver cannot tell "no disposition" from an ID of
        ''' 0.
        ''' </summary>
        Public Property dispID() As Integer
            Get
                Return Me.dispIDField
            End Get
            Set(value As Integer)
                Me.dispIDField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Update message for a call data definition: its ID, an optional nested UDNotifyCallDataDef
    ''' and an Integer array. The nested object and the array may each be Nothing after
    ''' deserialization, so readers should check them before use. This class does not keep the
    ''' nested object's calldatadefid equal to callDataDefId.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDUpdateCallDataDef

        ''' <summary>
        ''' Holds a reference to a separate object. Assigning it shares that instance instead of
        ''' copying it, so later changes to the UDNotifyCallDataDef also show through this message.
        ''' </summary>
        Private callDataDefField As UDNotifyCallDataDef

        ''' <summary>
        ''' The property returns and stores this same array reference. For example, after
        ''' msg.callDataDefFields = ids, setting ids(0) = 7 also makes msg.callDataDefFields(0)
        ''' equal 7, because no copy is made.
        ''' </summary>
        Private callDataDefFieldsField() As Integer

        Private callDataDefIdField As Integer

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' When Nothing, the nested object is written as a nil element; otherwise it is serialized
        ''' as a UDNotifyCallDataDef in that class's SoapType namespace.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property callDataDef() As UDNotifyCallDataDef
            Get
                Return Me.callDataDefField
            End Get
            Set(value As UDNotifyCallDataDef)
                Me.callDataDefField = value
            End Set
        End Property

        ''' <summary>
        ''' A Nothing array is written as a nil element, while a zero-length array is written as an
        ''' empty array. Readers therefore get back either Nothing or an array of length 0 and
        ''' should handle both.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property callDataDefFields() As Integer()
            Get
                Return Me.callDataDefFieldsField
            End Get
            Set(value As Integer())
                Me.callDataDefFieldsField = value
            End Set
        End Property

        ''' <summary>
        ''' Differs in casing from UDNotifyCallDataDef.calldatadefid, so the two serialize under
        ''' distinct element names even though they sit in the same message.
        ''' </summary>
        Public Property callDataDefId() As Integer
            Get
                Return Me.callDataDefIdField
            End Get
            Set(value As Integer)
                Me.callDataDefIdField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A call data definition summary with an ID, a name and a table definition ID.
    ''' UDUpdateCallDataDef nests it, but the class itself holds no reference back to the message
    ''' that contains it.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDNotifyCallDataDef

        Private calldatadefidField As Integer

        Private nameField As String

        ''' <summary>
        ''' An Integer reference to another definition, stored without any lookup or check.
        ''' </summary>
        Private tabledefidField As Integer

        Public Sub New()
            MyBase.New()
        End Sub

        Public Property calldatadefid() As Integer
            Get
                Return Me.calldatadefidField
            End Get
            Set(value As Integer)
                Me.calldatadefidField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property name() As String
            Get
                ' Returns the stored string as is; strings are immutable, so callers cannot change
                ' the field through the returned value.
                Return Me.nameField
            End Get
            Set(value As String)
                Me.nameField = value
            End Set
        End Property

        Public Property tabledefid() As Integer
            Get
                Return Me.tabledefidField
            End Get
            Set(value As Integer)
                Me.tabledefidField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Update message for one service, addressed to an agent index: the service ID, two Integer
    ''' arrays, and nested objects for service information and settings. serviceID here,
    ''' serviceInfo.serviceid and serviceSettings.serviceid are three separate fields. Nothing in
    ''' these classes keeps them equal, so code relying on them matching must compare them itself.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDUpdateService

        Private agentIndexField As Integer

        ''' <summary>
        ''' Shares its name with UDUpdateCallDataDef.callDataDefFields, but each message holds its
        ''' own array reference.
        ''' </summary>
        Private callDataDefFieldsField() As Integer

        ''' <summary>
        ''' Another Integer array with the same reference semantics. Assigning it stores the
        ''' caller's array itself, so later edits to that array change what this message serializes.
        ''' </summary>
        Private dispositionsField() As Integer

        Private serviceIDField As Integer

        ''' <summary>
        ''' Either nested reference can be Nothing. A receiver that dereferences serviceInfo or
        ''' serviceSettings without a null check fails on messages that omit them.
        ''' </summary>
        Private serviceInfoField As UDNotifyService

        Private serviceSettingsField As UDNotifyServiceSettings

        Public Sub New()
            MyBase.New()
        End Sub

        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set(value As Integer)
                Me.agentIndexField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property callDataDefFields() As Integer()
            Get
                Return Me.callDataDefFieldsField
            End Get
            Set(value As Integer())
                Me.callDataDefFieldsField = value
            End Set
        End Property

        ''' <summary>
        ''' Nothing is sent as nil and an empty array as an empty array, the same rule as
        ''' callDataDefFields.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property dispositions() As Integer()
            Get
                Return Me.dispositionsField
            End Get
            Set(value As Integer())
                Me.dispositionsField = value
            End Set
        End Property

        Public Property serviceID() As Integer
            Get
                Return Me.serviceIDField
            End Get
            Set(value As Integer)
                Me.serviceIDField = value
            End Set
        End Property

        ''' <summary>
        ''' The setter stores the given object without cloning, so this message and any other holder
        ''' of the same UDNotifyService see the same changes.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property serviceInfo() As UDNotifyService
            Get
                Return Me.serviceInfoField
            End Get
            Set(value As UDNotifyService)
                Me.serviceInfoField = value
            End Set
        End Property

        ''' <summary>
        ''' Serialized as a UDNotifyServiceSettings in that class's namespace, or as nil when
        ''' Nothing.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property serviceSettings() As UDNotifyServiceSettings
            Get
                Return Me.serviceSettingsField
            End Get
            Set(value As UDNotifyServiceSettings)
                Me.serviceSettingsField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Summary of one service: IDs for the service, its type and its disposition plan, an outgoing
    ''' mask and the servicec string. The four Integer members always appear on the wire; only
    ''' servicec can be nil.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDNotifyService

        ''' <summary>
        ''' A plain Integer. This class does not verify that a disposition plan with this ID exists.
        ''' </summary>
        Private dispplanidField As Integer

        Private outgoingmaskField As Integer

        ''' <summary>
        ''' The name is also the element name, so it must stay spelled exactly as servicec for
        ''' messages to match.
        ''' </summary>
        Private servicecField As String

        Private serviceidField As Integer

        Private servicetypeidField As Integer

        Public Sub New()
            MyBase.New()
        End Sub

        Public Property dispplanid() As Integer
            Get
                Return Me.dispplanidField
            End Get
            Set(value As Integer)
                Me.dispplanidField = value
            End Set
        End Property

        ''' <summary>
        ''' Separate from User.outgoingmask; nothing combines or compares the two masks here.
        ''' </summary>
        Public Property outgoingmask() As Integer
            Get
                Return Me.outgoingmaskField
            End Get
            Set(value As Integer)
                Me.outgoingmaskField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property servicec() As String
            Get
                Return Me.servicecField
            End Get
            Set(value As String)
                Me.servicecField = value
            End Set
        End Property

        Public Property serviceid() As Integer
            Get
                Return Me.serviceidField
            End Get
            Set(value As Integer)
                Me.serviceidField = value
            End Set
        End Property

        Public Property servicetypeid() As Integer
            Get
                Return Me.servicetypeidField
            End Get
            Set(value As Integer)
                Me.servicetypeidField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A per-service settings bundle with many Integer switches for buttons, callbacks, chat,
    ''' replay and wrap behaviour, plus script, description and user strings. As in User, Integer
    ''' settings accept any value and only the strings can be nil. A new instance has every Integer
    ''' at 0 and every String at Nothing, and this class applies no defaults of its own.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDNotifyServiceSettings

        Private allowkbField As Integer

        Private allowphonechangeinpreviewField As Integer

        Private appdescField As String

        ''' <summary>
        ''' The btn members differ only by the action in their names; btnnextcall has no trailing f.
        ''' Because each property name is its element name, those spellings must stay exactly as
        ''' they are.
        ''' </summary>
        Private btnblindxferfField As Integer

        Private btncallbackfField As Integer

        Private btnconsultfField As Integer

        Private btndialfField As Integer

        Private btnhangupfField As Integer

        Private btnholdfField As Integer

        Private btnnextcallField As Integer

        Private btnplayfField As Integer

        Private btnrecordfField As Integer

        Private btnthreecusthangupfField As Integer

        Private btnthreewayfField As Integer

        Private btnxferfField As Integer

        ''' <summary>
        ''' An Integer stored as received, with no lower or upper bound applied.
        ''' </summary>
        Private callbackdaysField As Integer

        ''' <summary>
        ''' Stored independently of the calldatadefid members on CallDataDefFields and
        ''' UDNotifyCallDataDef; no cross-check happens.
        ''' </summary>
        Private calldatadefidField As Integer

        Private calldatadialogdurationField As Integer

        Private canaddattachmentsField As Integer

        Private cbselfcallbackflagField As Integer

        Private cbservicecallbackflagField As Integer

        Private chatblindtransferallowedField As Integer

        Private chatdisconnectallowedField As Integer

        Private chatrecordallowedField As Integer

        Private chattransferallowedField As Integer

        Private displaycallbacktimewarningfField As Integer

        Private displayservicerecordingfField As Integer

        Private displayservicesfField As Integer

        Private hidePhoneOnSpeedDialField As Integer

        ''' <summary>
        ''' The script ID and name are independent. A name paired with ID 0, or an ID with a Nothing
        ''' name, is stored without complaint.
        ''' </summary>
        Private lyricallscriptidField As Integer

        Private lyricallscriptnameField As String

        Private mailclientidField As Integer

        ''' <summary>
        ''' Set independently of minWrapTime, exactly as in User. Any ordering between the two has
        ''' to be kept by the sender.
        ''' </summary>
        Private maxWrapTimeField As Integer

        Private minWrapTimeField As Integer

        Private pbxaodserviceidField As Integer

        ''' <summary>
        ''' An Integer value that the setter neither clamps nor checks; 0 and negative numbers pass
        ''' through.
        ''' </summary>
        Private previewtimeoutinsecsField As Integer

        Private replayAgentRecordingField As Integer

        Private replayAgentVMField As Integer

        Private replayServiceVMField As Integer

        Private reqdispositionfField As Integer

        Private requireservicefField As Integer

        Private reqwrapfField As Integer

        ''' <summary>
        ''' The three script strings are stored verbatim. Nothing in this class parses, checks or
        ''' runs the class name, command line or screen pop method.
        ''' </summary>
        Private scriptclassnameField As String

        Private scriptcommandlineField As String

        Private scriptscreenpopmethodField As String

        ''' <summary>
        ''' An Integer code; no mapping of its values exists in this code.
        ''' </summary>
        Private scriptscreenpopnotifytypeField As Integer

        ''' <summary>
        ''' Can differ from UDUpdateService.serviceID and UDNotifyService.serviceid in the same
        ''' message, because no code here synchronises them.
        ''' </summary>
        Private serviceidField As Integer

        Private servicetypeidField As Integer

        Private showcalldatadialogfField As Integer

        Private timedpreviewflagField As Integer

        ''' <summary>
        ''' A String user ID, unlike the Integer agentIndex on UDUpdateService that carries these
        ''' settings.
        ''' </summary>
        Private useridField As String

        Private warmtransferField As Integer

        Private webCollabAgentLedTypeIdField As Integer

        Private wrapExceedActionField As Integer

        ''' <summary>
        ''' Held alongside minWrapTime and maxWrapTime, with no relation to them enforced here.
        ''' </summary>
        Private wrapwarningdelayField As Integer

        ''' <summary>
        ''' Leaves every setting at its type default, which the receiver sees as 0 for switches and
        ''' nil for strings.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Returned by value; the setter accepts any Integer without checks.
        ''' </summary>
        Public Property allowkb() As Integer
            Get
                Return Me.allowkbField
            End Get
            Set(value As Integer)
                Me.allowkbField = value
            End Set
        End Property

        Public Property allowphonechangeinpreview() As Integer
            Get
                Return Me.allowphonechangeinpreviewField
            End Get
            Set(value As Integer)
                Me.allowphonechangeinpreviewField = value
            End Set
        End Property

        ''' <summary>
        ''' With IsNullable:=True, a Nothing appdesc is sent as a nil element instead of being
        ''' dropped.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property appdesc() As String
            Get
                Return Me.appdescField
            End Get
            Set(value As String)
                Me.appdescField = value
            End Set
        End Property

        Public Property btnblindxferf() As Integer
            Get
                Return Me.btnblindxferfField
            End Get
            Set(value As Integer)
                Me.btnblindxferfField = value
            End Set
        End Property

        Public Property btncallbackf() As Integer
            Get
                Return Me.btncallbackfField
            End Get
            Set(value As Integer)
                Me.btncallbackfField = value
            End Set
        End Property

        Public Property btnconsultf() As Integer
            Get
                Return Me.btnconsultfField
            End Get
            Set(value As Integer)
                Me.btnconsultfField = value
            End Set
        End Property

        Public Property btndialf() As Integer
            Get
                Return Me.btndialfField
            End Get
            Set(value As Integer)
                Me.btndialfField = value
            End Set
        End Property

        Public Property btnhangupf() As Integer
            Get
                Return Me.btnhangupfField
            End Get
            Set(value As Integer)
                Me.btnhangupfField = value
            End Set
        End Property

        Public Property btnholdf() As Integer
            Get
                Return Me.btnholdfField
            End Get
            Set(value As Integer)
                Me.btnholdfField = value
            End Set
        End Property

        ''' <summary>
        ''' The getter and setter follow the same pattern as the btn...f members; only the name
        ''' differs, and that name is the element name on the wire.
        ''' </summary>
        Public Property btnnextcall() As Integer
            Get
                Return Me.btnnextcallField
            End Get
            Set(value As Integer)
                Me.btnnextcallField = value
            End Set
        End Property

        Public Property btnplayf() As Integer
            Get
                Return Me.btnplayfField
            End Get
            Set(value As Integer)
                Me.btnplayfField = value
            End Set
        End Property

        Public Property btnrecordf() As Integer
            Get
                Return Me.btnrecordfField
            End Get
            Set(value As Integer)
                Me.btnrecordfField = value
            End Set
        End Property

        Public Property btnthreecusthangupf() As Integer
            Get
                Return Me.btnthreecusthangupfField
            End Get
            Set(value As Integer)
                Me.btnthreecusthangupfField = value
            End Set
        End Property

        Public Property btnthreewayf() As Integer
            Get
                Return Me.btnthreewayfField
            End Get
            Set(value As Integer)
                Me.btnthreewayfField = value
            End Set
        End Property

        Public Property btnxferf() As Integer
            Get
                Return Me.btnxferfField
            End Get
            Set(value As Integer)
                Me.btnxferfField = value
            End Set
        End Property

        Public Property callbackdays() As Integer
            Get
                Return Me.callbackdaysField
            End Get
            Set(value As Integer)
                Me.callbackdaysField = value
            End Set
        End Property

        Public Property calldatadefid() As Integer
            Get
                Return Me.calldatadefidField
            End Get
            Set(value As Integer)
                Me.calldatadefidField = value
            End Set
        End Property

        Public Property calldatadialogduration() As Integer
            Get
                Return Me.calldatadialogdurationField
            End Get
            Set(value As Integer)
                Me.calldatadialogdurationField = value
            End Set
        End Property

        Public Property canaddattachments() As Integer
            Get
                Return Me.canaddattachmentsField
            End Get
            Set(value As Integer)
                Me.canaddattachmentsField = value
            End Set
        End Property

        Public Property cbselfcallbackflag() As Integer
            Get
                Return Me.cbselfcallbackflagField
            End Get
            Set(value As Integer)
                Me.cbselfcallbackflagField = value
            End Set
        End Property

        Public Property cbservicecallbackflag() As Integer
            Get
                Return Me.cbservicecallbackflagField
            End Get
            Set(value As Integer)
                Me.cbservicecallbackflagField = value
            End Set
        End Property

        Public Property chatblindtransferallowed() As Integer
            Get
                Return Me.chatblindtransferallowedField
            End Get
            Set(value As Integer)
                Me.chatblindtransferallowedField = value
            End Set
        End Property

        Public Property chatdisconnectallowed() As Integer
            Get
                Return Me.chatdisconnectallowedField
            End Get
            Set(value As Integer)
                Me.chatdisconnectallowedField = value
            End Set
        End Property

        Public Property chatrecordallowed() As Integer
            Get
                Return Me.chatrecordallowedField
            End Get
            Set(value As Integer)
                Me.chatrecordallowedField = value
            End Set
        End Property

        Public Property chattransferallowed() As Integer
            Get
                Return Me.chattransferallowedField
            End Get
            Set(value As Integer)
                Me.chattransferallowedField = value
            End Set
        End Property

        Public Property displaycallbacktimewarningf() As Integer
            Get
                Return Me.displaycallbacktimewarningfField
            End Get
            Set(value As Integer)
                Me.displaycallbacktimewarningfField = value
            End Set
        End Property

        Public Property displayservicerecordingf() As Integer
            Get
                Return Me.displayservicerecordingfField
            End Get
            Set(value As Integer)
                Me.displayservicerecordingfField = value
            End Set
        End Property

        Public Property displayservicesf() As Integer
            Get
                Return Me.displayservicesfField
            End Get
            Set(value As Integer)
                Me.displayservicesfField = value
            End Set
        End Property

        Public Property hidePhoneOnSpeedDial() As Integer
            Get
                Return Me.hidePhoneOnSpeedDialField
            End Get
            Set(value As Integer)
                Me.hidePhoneOnSpeedDialField = value
            End Set
        End Property

        Public Property lyricallscriptid() As Integer
            Get
                Return Me.lyricallscriptidField
            End Get
            Set(value As Integer)
                Me.lyricallscriptidField = value
            End Set
        End Property

        ''' <summary>
        ''' Nil when Nothing, matching the rule for the other string settings in this class.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property lyricallscriptname() As String
            Get
                Return Me.lyricallscriptnameField
            End Get
            Set(value As String)
                Me.lyricallscriptnameField = value
            End Set
        End Property

        Public Property mailclientid() As Integer
            Get
                Return Me.mailclientidField
            End Get
            Set(value As Integer)
                Me.mailclientidField = value
            End Set
        End Property

        ''' <summary>
        ''' Returned and stored unchanged; any comparison with minWrapTime is left to the caller.
        ''' </summary>
        Public Property maxWrapTime() As Integer
            Get
                Return Me.maxWrapTimeField
            End Get
            Set(value As Integer)
                Me.maxWrapTimeField = value
            End Set
        End Property

        Public Property minWrapTime() As Integer
            Get
                Return Me.minWrapTimeField
            End Get
            Set(value As Integer)
                Me.minWrapTimeField = value
            End Set
        End Property

        Public Property pbxaodserviceid() As Integer
            Get
                Return Me.pbxaodserviceidField
            End Get
            Set(value As Integer)
                Me.pbxaodserviceidField = value
            End Set
        End Property

        Public Property previewtimeoutinsecs() As Integer
            Get
                Return Me.previewtimeoutinsecsField
            End Get
            Set(value As Integer)
                Me.previewtimeoutinsecsField = value
            End Set
        End Property

        Public Property replayAgentRecording() As Integer
            Get
                Return Me.replayAgentRecordingField
            End Get
            Set(value As Integer)
                Me.replayAgentRecordingField = value
            End Set
        End Property

        Public Property replayAgentVM() As Integer
            Get
                Return Me.replayAgentVMField
            End Get
            Set(value As Integer)
                Me.replayAgentVMField = value
            End Set
        End Property

        Public Property replayServiceVM() As Integer
            Get
                Return Me.replayServiceVMField
            End Get
            Set(value As Integer)
                Me.replayServiceVMField = value
            End Set
        End Property

        Public Property reqdispositionf() As Integer
            Get
                Return Me.reqdispositionfField
            End Get
            Set(value As Integer)
                Me.reqdispositionfField = value
            End Set
        End Property

        Public Property requireservicef() As Integer
            Get
                Return Me.requireservicefField
            End Get
            Set(value As Integer)
                Me.requireservicefField = value
            End Set
        End Property

        Public Property reqwrapf() As Integer
            Get
                Return Me.reqwrapfField
            End Get
            Set(value As Integer)
                Me.reqwrapfField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property scriptclassname() As String
            Get
                Return Me.scriptclassnameField
            End Get
            Set(value As String)
                Me.scriptclassnameField = value
            End Set
        End Property

        ''' <summary>
        ''' The command line text is kept exactly as assigned, including any spaces or quotes,
        ''' because no processing happens in the setter.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property scriptcommandline() As String
            Get
                Return Me.scriptcommandlineField
            End Get
            Set(value As String)
                Me.scriptcommandlineField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property scriptscreenpopmethod() As String
            Get
                Return Me.scriptscreenpopmethodField
            End Get
            Set(value As String)
                Me.scriptscreenpopmethodField = value
            End Set
        End Property

        Public Property scriptscreenpopnotifytype() As Integer
            Get
                Return Me.scriptscreenpopnotifytypeField
            End Get
            Set(value As Integer)
                Me.scriptscreenpopnotifytypeField = value
            End Set
        End Property

        Public Property serviceid() As Integer
            Get
                Return Me.serviceidField
            End Get
            Set(value As Integer)
                Me.serviceidField = value
            End Set
        End Property

        Public Property servicetypeid() As Integer
            Get
                Return Me.servicetypeidField
            End Get
            Set(value As Integer)
                Me.servicetypeidField = value
            End Set
        End Property

        Public Property showcalldatadialogf() As Integer
            Get
                Return Me.showcalldatadialogfField
            End Get
            Set(value As Integer)
                Me.showcalldatadialogfField = value
            End Set
        End Property

        Public Property timedpreviewflag() As Integer
            Get
                Return Me.timedpreviewflagField
            End Get
            Set(value As Integer)
                Me.timedpreviewflagField = value
            End Set
        End Property

        ''' <summary>
        ''' Serialized as nil when Nothing; an empty string is written as an empty element, so the
        ''' two remain distinct.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=True)>  _
        Public Property userid() As String
            Get
                Return Me.useridField
            End Get
            Set(value As String)
                Me.useridField = value
            End Set
        End Property

        Public Property warmtransfer() As Integer
            Get
                Return Me.warmtransferField
            End Get
            Set(value As Integer)
                Me.warmtransferField = value
            End Set
        End Property

        Public Property webCollabAgentLedTypeId() As Integer
            Get
                Return Me.webCollabAgentLedTypeIdField
            End Get
            Set(value As Integer)
                Me.webCollabAgentLedTypeIdField = value
            End Set
        End Property

        Public Property wrapExceedAction() As Integer
            Get
                Return Me.wrapExceedActionField
            End Get
            Set(value As Integer)
                Me.wrapExceedActionField = value
            End Set
        End Property

        ''' <summary>
        ''' The last of the Integer settings; like the others, it defaults to 0 and accepts any
        ''' value.
        ''' </summary>
        Public Property wrapwarningdelay() As Integer
            Get
                Return Me.wrapwarningdelayField
            End Get
            Set(value As Integer)
                Me.wrapwarningdelayField = value
            End Set
        End Property
    End Class

End Namespace
