' Defines plain data classes that carry provisioning and notification records through SOAP-encoded
' XML serialization. Each class holds only private backing fields, exposed one-to-one by public
' properties that store and return values with no validation or logic. Classes tagged with the
' provisioning-beans namespace hold service, settings, transfer, voice mail, email queue, URL and
' status reason records. Classes tagged with the notification namespace hold records that, except
' for UDNotifyDispositionPlan, are keyed by an Integer agentIndex, and UDNewService is the only
' class that nests other typed objects and Integer arrays. Property names become XML element names
' and the attributes fix the XML namespace, so renaming a property or changing an attribute
' changes the wire format the other side must read.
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
    ''' Holds a display name, a url string and an Integer urlid under the provisioning-beans
    ''' namespace. SerializableAttribute also allows runtime serialization of the private fields,
    ''' and DesignerCategory("code") makes the IDE open the class as code rather than in a component
    ''' designer. The url text is stored as given, with no check that it is a well-formed address.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class URL
        
        ''' <summary>
        ''' Renaming a backing field leaves the SOAP XML unchanged, because element names come from
        ''' the property names. It does change the member names recorded by the runtime
        ''' serialization that SerializableAttribute enables.
        ''' </summary>
        Private nameField As String
        
        Private urlField As String
        
        Private urlidField As Integer
        
        ''' <summary>
        ''' IsNullable set to true makes the serializer write a Nothing value as an element carrying
        ''' xsi:null="true" rather than leaving the element out, so a receiver can tell an explicit
        ''' null from an absent member.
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
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property url() As String
            Get
                Return Me.urlField
            End Get
            Set
                Me.urlField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Has no SoapElement attribute because an Integer can never be Nothing. An instance
        ''' created with New and never assigned sends urlid as 0. An incoming record that lacks this
        ''' element leaves the field at 0, which cannot be told apart from an explicit 0.
        ''' </summary>
        Public Property urlid() As Integer
            Get
                Return Me.urlidField
            End Get
            Set
                Me.urlidField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Notification record for one agent, holding sixteen Integer members and one ipAddress string.
    ''' Each Integer goes out as 0 unless it is assigned, so a receiver cannot tell an unset value
    ''' from a real 0. The class relates none of its members to each other and checks no ranges.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDRealTimePort
        
        ''' <summary>
        ''' agentIndex appears with this same lowercase element name and Integer type in every
        ''' notification-namespace class in this file except UDNotifyDispositionPlan. Code that
        ''' reads the agent key from different record types can therefore rely on one name.
        ''' </summary>
        Private agentIndexField As Integer
        
        Private alawMuLawField As Integer
        
        Private codecIdField As Integer
        
        Private echoCancelField As Integer
        
        ''' <summary>
        ''' Kept as text rather than parsed into an address type, so any string, including an empty
        ''' one, passes through unchanged. Only this member of the class can be sent as a null
        ''' element.
        ''' </summary>
        Private ipAddressField As String
        
        Private ipPrecedenceField As Integer
        
        Private jitterBufMinDelayField As Integer
        
        Private payloadBytesField As Integer
        
        ''' <summary>
        ''' rfu1 through rfu5 are five separate Integer members, and each is serialized as its own
        ''' element. Removing or reordering one changes the set or the sequence of elements the
        ''' receiver sees, even though nothing in this file reads them.
        ''' </summary>
        Private rfu1Field As Integer
        
        Private rfu2Field As Integer
        
        Private rfu3Field As Integer
        
        Private rfu4Field As Integer
        
        Private rfu5Field As Integer
        
        ''' <summary>
        ''' Stored as a plain Integer with no range check, so a value such as 70000 is kept and sent
        ''' unchanged. Any limit on it must be enforced by the code that fills the record.
        ''' </summary>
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
        
        ''' <summary>
        ''' The element name is ipAddress with a lowercase i, while UDActive uses IPAddress. XML
        ''' element matching is case-sensitive, so the two spellings are different elements even
        ''' though Visual Basic treats the identifiers as equal.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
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
    
    ''' <summary>
    ''' Notification record for one agent, holding IPAddress text and the Integers agentIndex,
    ''' callID, mediaType, portNumber and statusReason. statusReason also appears in UDNotReady, and
    ''' mediaType also appears in UDRecordState, each time with the same element name and type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDActive
        
        ''' <summary>
        ''' This field differs from its property only in letter case. Visual Basic identifiers are
        ''' case-insensitive, so the two names do not clash, and the XML element takes the
        ''' property's spelling, IPAddress.
        ''' </summary>
        Private iPAddressField As String
        
        Private agentIndexField As Integer
        
        Private callIDField As Integer
        
        Private mediaTypeField As Integer
        
        Private portNumberField As Integer
        
        Private statusReasonField As Integer
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property IPAddress() As String
            Get
                Return Me.iPAddressField
            End Get
            Set
                Me.iPAddressField = value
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
        
        Public Property mediaType() As Integer
            Get
                Return Me.mediaTypeField
            End Get
            Set
                Me.mediaTypeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' portNumber here and rtpPort in UDRealTimePort are unrelated members of different
        ''' classes, and nothing in this file copies one into the other.
        ''' </summary>
        Public Property portNumber() As Integer
            Get
                Return Me.portNumberField
            End Get
            Set
                Me.portNumberField = value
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
    
    ''' <summary>
    ''' Smallest notification record, pairing agentIndex with switchId. Both are Integers, so an
    ''' instance built with New and never assigned serializes as two elements holding 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDSwitch
        
        Private agentIndexField As Integer
        
        Private switchIdField As Integer
        
        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property
        
        Public Property switchId() As Integer
            Get
                Return Me.switchIdField
            End Get
            Set
                Me.switchIdField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Provisioning record holding an agentstatusid, a reasonid and a nullable description.
    ''' reasonid is a different element from the statusReason Integer in UDActive and UDNotReady,
    ''' and nothing in this file maps one to the other.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class StatusReasons
        
        Private agentstatusidField As Integer
        
        Private descriptionField As String
        
        Private reasonidField As Integer
        
        ''' <summary>
        ''' agentstatusid and reasonid are independent Integers, so a record can pair any status
        ''' value with any reason value. The class does not check that either one refers to an
        ''' existing entry.
        ''' </summary>
        Public Property agentstatusid() As Integer
            Get
                Return Me.agentstatusidField
            End Get
            Set
                Me.agentstatusidField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        Public Property reasonid() As Integer
            Get
                Return Me.reasonidField
            End Get
            Set
                Me.reasonidField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Provisioning record pairing a service, given by serviceid, servicetypeid and servicec, with
    ''' a userid, an emailAddress and an xferlisttype Integer. userid is a String here, as it is in
    ''' ServiceVoiceMail and ServiceSettings. A value such as "007" therefore keeps its leading
    ''' zeros, which an Integer member would drop.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class ServiceXfer
        
        Private emailAddressField As String
        
        ''' <summary>
        ''' servicec is text held next to the Integer serviceid. No rule ties the two together, so
        ''' either one can be set or left at its default without affecting the other.
        ''' </summary>
        Private servicecField As String
        
        Private serviceidField As Integer
        
        Private servicetypeidField As Integer
        
        Private useridField As String
        
        Private xferlisttypeField As Integer
        
        ''' <summary>
        ''' emailAddress has a capital A, while ServiceEmailQueues uses emailaddress in all
        ''' lowercase. Because element matching is case-sensitive, the two are different element
        ''' names on the wire.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property emailAddress() As String
            Get
                Return Me.emailAddressField
            End Get
            Set
                Me.emailAddressField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property servicec() As String
            Get
                Return Me.servicecField
            End Get
            Set
                Me.servicecField = value
            End Set
        End Property
        
        Public Property serviceid() As Integer
            Get
                Return Me.serviceidField
            End Get
            Set
                Me.serviceidField = value
            End Set
        End Property
        
        Public Property servicetypeid() As Integer
            Get
                Return Me.servicetypeidField
            End Get
            Set
                Me.servicetypeidField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property userid() As String
            Get
                Return Me.useridField
            End Get
            Set
                Me.useridField = value
            End Set
        End Property
        
        ''' <summary>
        ''' xferlisttype is an Integer with no restriction on its value, so any number assigned here
        ''' is serialized as is.
        ''' </summary>
        Public Property xferlisttype() As Integer
            Get
                Return Me.xferlisttypeField
            End Get
            Set
                Me.xferlisttypeField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Provisioning record with the strings ani, fullfilename, messagedt and userid and the
    ''' Integers bitspersample, messageid, samplingrate, serviceid and statusid. messagedt is text
    ''' rather than a DateTime, so serialization does no date parsing or time-zone conversion.
    ''' Callers that need a date must parse the string themselves.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class ServiceVoiceMail
        
        Private aniField As String
        
        ''' <summary>
        ''' bitspersample and samplingrate are independent Integers. Nothing here derives one from
        ''' the other or checks them against the file named by fullfilename.
        ''' </summary>
        Private bitspersampleField As Integer
        
        Private fullfilenameField As String
        
        Private messagedtField As String
        
        Private messageidField As Integer
        
        Private samplingrateField As Integer
        
        Private serviceidField As Integer
        
        Private statusidField As Integer
        
        Private useridField As String
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property ani() As String
            Get
                Return Me.aniField
            End Get
            Set
                Me.aniField = value
            End Set
        End Property
        
        Public Property bitspersample() As Integer
            Get
                Return Me.bitspersampleField
            End Get
            Set
                Me.bitspersampleField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The path is stored verbatim. The class does not open, check or normalize it, and a
        ''' Nothing value travels as an explicitly null element.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property fullfilename() As String
            Get
                Return Me.fullfilenameField
            End Get
            Set
                Me.fullfilenameField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property messagedt() As String
            Get
                Return Me.messagedtField
            End Get
            Set
                Me.messagedtField = value
            End Set
        End Property
        
        ''' <summary>
        ''' messageid and serviceid are both Integers in the same record, and the class keeps no
        ''' rule linking them. Both default to 0 when an instance is created with New.
        ''' </summary>
        Public Property messageid() As Integer
            Get
                Return Me.messageidField
            End Get
            Set
                Me.messageidField = value
            End Set
        End Property
        
        Public Property samplingrate() As Integer
            Get
                Return Me.samplingrateField
            End Get
            Set
                Me.samplingrateField = value
            End Set
        End Property
        
        Public Property serviceid() As Integer
            Get
                Return Me.serviceidField
            End Get
            Set
                Me.serviceidField = value
            End Set
        End Property
        
        Public Property statusid() As Integer
            Get
                Return Me.statusidField
            End Get
            Set
                Me.statusidField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property userid() As String
            Get
                Return Me.useridField
            End Get
            Set
                Me.useridField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Largest provisioning record, holding settings for one serviceid, servicetypeid and userid.
    ''' Six members are Strings (appdesc, lyricallscriptname, scriptclassname, scriptcommandline,
    ''' scriptscreenpopmethod and userid), and all the rest are Integers. A settings object sent
    ''' without any assignments therefore reports 0 for every Integer and a null element for every
    ''' String.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class ServiceSettings
        
        ''' <summary>
        ''' allowkb begins a run of Integer switches whose meaning is not defined in this class. The
        ''' class imposes no 0/1 restriction, so a value such as 2 is stored and sent exactly as
        ''' given.
        ''' </summary>
        Private allowkbField As Integer
        
        Private allowphonechangeinpreviewField As Integer
        
        Private appdescField As String
        
        ''' <summary>
        ''' Like the other btn members, this is held as a plain Integer. Each one serializes as a
        ''' separate element named exactly after its property.
        ''' </summary>
        Private btnblindxferfField As Integer
        
        Private btncallbackfField As Integer
        
        Private btnconsultfField As Integer
        
        Private btndialfField As Integer
        
        Private btnhangupfField As Integer
        
        Private btnholdfField As Integer
        
        ''' <summary>
        ''' The element name is btnnextcall exactly, without the trailing f its neighbours have.
        ''' Renaming it to match them would change the element the receiver expects.
        ''' </summary>
        Private btnnextcallField As Integer
        
        Private btnplayfField As Integer
        
        Private btnrecordfField As Integer
        
        Private btnthreecusthangupfField As Integer
        
        Private btnthreewayfField As Integer
        
        Private btnxferfField As Integer
        
        ''' <summary>
        ''' callbackdays is an Integer with no lower bound, so 0 or a negative number such as -1 is
        ''' stored and sent unchanged.
        ''' </summary>
        Private callbackdaysField As Integer
        
        Private calldatadefidField As Integer
        
        ''' <summary>
        ''' calldatadialogduration and showcalldatadialogf are separate Integers. Setting one does
        ''' not change or check the other.
        ''' </summary>
        Private calldatadialogdurationField As Integer
        
        Private canaddattachmentsField As Integer
        
        Private cbselfcallbackflagField As Integer
        
        Private cbservicecallbackflagField As Integer
        
        Private chatblindtransferallowedField As Integer
        
        Private chatdisconnectallowedField As Integer
        
        Private chatrecordallowedField As Integer
        
        Private chattransferallowedField As Integer
        
        Private displayCallbackTimeWarningFField As Integer
        
        Private displayservicerecordingfField As Integer
        
        Private displayservicesfField As Integer
        
        Private hidePhoneOnSpeedDialField As Integer
        
        ''' <summary>
        ''' lyricallscriptid and lyricallscriptname are held separately. Nothing keeps the name in
        ''' step with the id, so updating one leaves the other as it was.
        ''' </summary>
        Private lyricallscriptidField As Integer
        
        Private lyricallscriptnameField As String
        
        Private mailclientidField As Integer
        
        ''' <summary>
        ''' No check keeps minWrapTime at or below maxWrapTime. A record with minWrapTime 30 and
        ''' maxWrapTime 10 is stored and sent unchanged, so any ordering rule must be applied by the
        ''' caller.
        ''' </summary>
        Private maxWrapTimeField As Integer
        
        Private minWrapTimeField As Integer
        
        Private pbxAODServiceIdField As Integer
        
        ''' <summary>
        ''' Only the name suggests seconds as the unit. The member is a plain Integer, and any
        ''' value, including 0 or a negative one, passes through unchanged.
        ''' </summary>
        Private previewtimeoutinsecsField As Integer
        
        Private replayAgentRecordingField As Integer
        
        Private replayAgentVMField As Integer
        
        Private replayServiceVMField As Integer
        
        ''' <summary>
        ''' reqdispositionf, requireservicef and reqwrapf sit in that order because in
        ''' case-sensitive ordering d sorts before u and u before w. Keeping this order keeps the
        ''' element sequence the serializer writes.
        ''' </summary>
        Private reqdispositionfField As Integer
        
        Private requireservicefField As Integer
        
        Private reqwrapfField As Integer
        
        ''' <summary>
        ''' scriptclassname, scriptcommandline and scriptscreenpopmethod are nullable Strings stored
        ''' verbatim. The class neither runs nor interprets the command line text.
        ''' </summary>
        Private scriptclassnameField As String
        
        Private scriptcommandlineField As String
        
        Private scriptscreenpopmethodField As String
        
        ''' <summary>
        ''' scriptscreenpopnotifytype is an Integer, unlike the three script String members around
        ''' it, so it is sent as 0 rather than null when unset.
        ''' </summary>
        Private scriptscreenpopnotifytypeField As Integer
        
        Private serviceidField As Integer
        
        Private servicetypeidField As Integer
        
        Private showcalldatadialogfField As Integer
        
        Private timedpreviewflagField As Integer
        
        Private useridField As String
        
        Private warmtransferField As Integer
        
        Private webCollabAgentLedTypeIdField As Integer
        
        ''' <summary>
        ''' wrapExceedAction and wrapwarningdelay are independent Integers, unchecked against
        ''' maxWrapTime or minWrapTime.
        ''' </summary>
        Private wrapExceedActionField As Integer
        
        Private wrapwarningdelayField As Integer
        
        Public Property allowkb() As Integer
            Get
                Return Me.allowkbField
            End Get
            Set
                Me.allowkbField = value
            End Set
        End Property
        
        Public Property allowphonechangeinpreview() As Integer
            Get
                Return Me.allowphonechangeinpreviewField
            End Get
            Set
                Me.allowphonechangeinpreviewField = value
            End Set
        End Property
        
        ''' <summary>
        ''' appdesc is the first of the six nullable String members in this class. A Nothing value
        ''' becomes an xsi:null element instead of being omitted.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property appdesc() As String
            Get
                Return Me.appdescField
            End Get
            Set
                Me.appdescField = value
            End Set
        End Property
        
        Public Property btnblindxferf() As Integer
            Get
                Return Me.btnblindxferfField
            End Get
            Set
                Me.btnblindxferfField = value
            End Set
        End Property
        
        Public Property btncallbackf() As Integer
            Get
                Return Me.btncallbackfField
            End Get
            Set
                Me.btncallbackfField = value
            End Set
        End Property
        
        Public Property btnconsultf() As Integer
            Get
                Return Me.btnconsultfField
            End Get
            Set
                Me.btnconsultfField = value
            End Set
        End Property
        
        Public Property btndialf() As Integer
            Get
                Return Me.btndialfField
            End Get
            Set
                Me.btndialfField = value
            End Set
        End Property
        
        Public Property btnhangupf() As Integer
            Get
                Return Me.btnhangupfField
            End Get
            Set
                Me.btnhangupfField = value
            End Set
        End Property
        
        Public Property btnholdf() As Integer
            Get
                Return Me.btnholdfField
            End Get
            Set
                Me.btnholdfField = value
            End Set
        End Property
        
        Public Property btnnextcall() As Integer
            Get
                Return Me.btnnextcallField
            End Get
            Set
                Me.btnnextcallField = value
            End Set
        End Property
        
        Public Property btnplayf() As Integer
            Get
                Return Me.btnplayfField
            End Get
            Set
                Me.btnplayfField = value
            End Set
        End Property
        
        Public Property btnrecordf() As Integer
            Get
                Return Me.btnrecordfField
            End Get
            Set
                Me.btnrecordfField = value
            End Set
        End Property
        
        Public Property btnthreecusthangupf() As Integer
            Get
                Return Me.btnthreecusthangupfField
            End Get
            Set
                Me.btnthreecusthangupfField = value
            End Set
        End Property
        
        Public Property btnthreewayf() As Integer
            Get
                Return Me.btnthreewayfField
            End Get
            Set
                Me.btnthreewayfField = value
            End Set
        End Property
        
        Public Property btnxferf() As Integer
            Get
                Return Me.btnxferfField
            End Get
            Set
                Me.btnxferfField = value
            End Set
        End Property
        
        Public Property callbackdays() As Integer
            Get
                Return Me.callbackdaysField
            End Get
            Set
                Me.callbackdaysField = value
            End Set
        End Property
        
        Public Property calldatadefid() As Integer
            Get
                Return Me.calldatadefidField
            End Get
            Set
                Me.calldatadefidField = value
            End Set
        End Property
        
        Public Property calldatadialogduration() As Integer
            Get
                Return Me.calldatadialogdurationField
            End Get
            Set
                Me.calldatadialogdurationField = value
            End Set
        End Property
        
        Public Property canaddattachments() As Integer
            Get
                Return Me.canaddattachmentsField
            End Get
            Set
                Me.canaddattachmentsField = value
            End Set
        End Property
        
        Public Property cbselfcallbackflag() As Integer
            Get
                Return Me.cbselfcallbackflagField
            End Get
            Set
                Me.cbselfcallbackflagField = value
            End Set
        End Property
        
        Public Property cbservicecallbackflag() As Integer
            Get
                Return Me.cbservicecallbackflagField
            End Get
            Set
                Me.cbservicecallbackflagField = value
            End Set
        End Property
        
        Public Property chatblindtransferallowed() As Integer
            Get
                Return Me.chatblindtransferallowedField
            End Get
            Set
                Me.chatblindtransferallowedField = value
            End Set
        End Property
        
        Public Property chatdisconnectallowed() As Integer
            Get
                Return Me.chatdisconnectallowedField
            End Get
            Set
                Me.chatdisconnectallowedField = value
            End Set
        End Property
        
        Public Property chatrecordallowed() As Integer
            Get
                Return Me.chatrecordallowedField
            End Get
            Set
                Me.chatrecordallowedField = value
            End Set
        End Property
        
        Public Property chattransferallowed() As Integer
            Get
                Return Me.chattransferallowedField
            End Get
            Set
                Me.chattransferallowedField = value
            End Set
        End Property
        
        Public Property displayCallbackTimeWarningF() As Integer
            Get
                Return Me.displayCallbackTimeWarningFField
            End Get
            Set
                Me.displayCallbackTimeWarningFField = value
            End Set
        End Property
        
        Public Property displayservicerecordingf() As Integer
            Get
                Return Me.displayservicerecordingfField
            End Get
            Set
                Me.displayservicerecordingfField = value
            End Set
        End Property
        
        Public Property displayservicesf() As Integer
            Get
                Return Me.displayservicesfField
            End Get
            Set
                Me.displayservicesfField = value
            End Set
        End Property
        
        Public Property hidePhoneOnSpeedDial() As Integer
            Get
                Return Me.hidePhoneOnSpeedDialField
            End Get
            Set
                Me.hidePhoneOnSpeedDialField = value
            End Set
        End Property
        
        Public Property lyricallscriptid() As Integer
            Get
                Return Me.lyricallscriptidField
            End Get
            Set
                Me.lyricallscriptidField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property lyricallscriptname() As String
            Get
                Return Me.lyricallscriptnameField
            End Get
            Set
                Me.lyricallscriptnameField = value
            End Set
        End Property
        
        Public Property mailclientid() As Integer
            Get
                Return Me.mailclientidField
            End Get
            Set
                Me.mailclientidField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The getter returns whatever was last assigned, or 0 if nothing was assigned. The same
        ''' holds for minWrapTime just below, and no relation between the two is enforced here.
        ''' </summary>
        Public Property maxWrapTime() As Integer
            Get
                Return Me.maxWrapTimeField
            End Get
            Set
                Me.maxWrapTimeField = value
            End Set
        End Property
        
        Public Property minWrapTime() As Integer
            Get
                Return Me.minWrapTimeField
            End Get
            Set
                Me.minWrapTimeField = value
            End Set
        End Property
        
        Public Property pbxAODServiceId() As Integer
            Get
                Return Me.pbxAODServiceIdField
            End Get
            Set
                Me.pbxAODServiceIdField = value
            End Set
        End Property
        
        Public Property previewtimeoutinsecs() As Integer
            Get
                Return Me.previewtimeoutinsecsField
            End Get
            Set
                Me.previewtimeoutinsecsField = value
            End Set
        End Property
        
        Public Property replayAgentRecording() As Integer
            Get
                Return Me.replayAgentRecordingField
            End Get
            Set
                Me.replayAgentRecordingField = value
            End Set
        End Property
        
        Public Property replayAgentVM() As Integer
            Get
                Return Me.replayAgentVMField
            End Get
            Set
                Me.replayAgentVMField = value
            End Set
        End Property
        
        Public Property replayServiceVM() As Integer
            Get
                Return Me.replayServiceVMField
            End Get
            Set
                Me.replayServiceVMField = value
            End Set
        End Property
        
        Public Property reqdispositionf() As Integer
            Get
                Return Me.reqdispositionfField
            End Get
            Set
                Me.reqdispositionfField = value
            End Set
        End Property
        
        Public Property requireservicef() As Integer
            Get
                Return Me.requireservicefField
            End Get
            Set
                Me.requireservicefField = value
            End Set
        End Property
        
        Public Property reqwrapf() As Integer
            Get
                Return Me.reqwrapfField
            End Get
            Set
                Me.reqwrapfField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The string is passed through unchanged, so quoting or spaces inside it reach the
        ''' receiver exactly as set.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property scriptclassname() As String
            Get
                Return Me.scriptclassnameField
            End Get
            Set
                Me.scriptclassnameField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property scriptcommandline() As String
            Get
                Return Me.scriptcommandlineField
            End Get
            Set
                Me.scriptcommandlineField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property scriptscreenpopmethod() As String
            Get
                Return Me.scriptscreenpopmethodField
            End Get
            Set
                Me.scriptscreenpopmethodField = value
            End Set
        End Property
        
        Public Property scriptscreenpopnotifytype() As Integer
            Get
                Return Me.scriptscreenpopnotifytypeField
            End Get
            Set
                Me.scriptscreenpopnotifytypeField = value
            End Set
        End Property
        
        Public Property serviceid() As Integer
            Get
                Return Me.serviceidField
            End Get
            Set
                Me.serviceidField = value
            End Set
        End Property
        
        Public Property servicetypeid() As Integer
            Get
                Return Me.servicetypeidField
            End Get
            Set
                Me.servicetypeidField = value
            End Set
        End Property
        
        Public Property showcalldatadialogf() As Integer
            Get
                Return Me.showcalldatadialogfField
            End Get
            Set
                Me.showcalldatadialogfField = value
            End Set
        End Property
        
        Public Property timedpreviewflag() As Integer
            Get
                Return Me.timedpreviewflagField
            End Get
            Set
                Me.timedpreviewflagField = value
            End Set
        End Property
        
        ''' <summary>
        ''' In this class userid is a String, which keeps identifiers such as "007" intact. An
        ''' Integer member would drop the leading zeros.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property userid() As String
            Get
                Return Me.useridField
            End Get
            Set
                Me.useridField = value
            End Set
        End Property
        
        Public Property warmtransfer() As Integer
            Get
                Return Me.warmtransferField
            End Get
            Set
                Me.warmtransferField = value
            End Set
        End Property
        
        Public Property webCollabAgentLedTypeId() As Integer
            Get
                Return Me.webCollabAgentLedTypeIdField
            End Get
            Set
                Me.webCollabAgentLedTypeIdField = value
            End Set
        End Property
        
        Public Property wrapExceedAction() As Integer
            Get
                Return Me.wrapExceedActionField
            End Get
            Set
                Me.wrapExceedActionField = value
            End Set
        End Property
        
        Public Property wrapwarningdelay() As Integer
            Get
                Return Me.wrapwarningdelayField
            End Get
            Set
                Me.wrapwarningdelayField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Provisioning record tying a mailqueueid to a serviceid, with nullable description and
    ''' emailaddress strings. Several queues for one service would appear as several instances
    ''' sharing the same serviceid; nothing here prevents duplicates.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class ServiceEmailQueues
        
        Private descriptionField As String
        
        Private emailaddressField As String
        
        ''' <summary>
        ''' mailqueueid is an Integer that defaults to 0. The class does not check that it is unique
        ''' or positive.
        ''' </summary>
        Private mailqueueidField As Integer
        
        Private serviceidField As Integer
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property emailaddress() As String
            Get
                Return Me.emailaddressField
            End Get
            Set
                Me.emailaddressField = value
            End Set
        End Property
        
        Public Property mailqueueid() As Integer
            Get
                Return Me.mailqueueidField
            End Get
            Set
                Me.mailqueueidField = value
            End Set
        End Property
        
        Public Property serviceid() As Integer
            Get
                Return Me.serviceidField
            End Get
            Set
                Me.serviceidField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Provisioning record for one service, holding serviceid, servicetypeid, servicec text and the
    ''' Integers auditableAlertForAcceptCall, dispplanid and outgoingmask. dispplanid has the same
    ''' element name as the member of UDNotifyDispositionPlan. The two classes sit in different XML
    ''' namespaces, and nothing here links them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class Service
        
        Private auditableAlertForAcceptCallField As Integer
        
        Private dispplanidField As Integer
        
        ''' <summary>
        ''' Held as a signed 32-bit Integer. A value with the top bit set, such as &amp;H80000000,
        ''' reads back as -2147483648, so treat the value as raw bits rather than comparing its
        ''' size.
        ''' </summary>
        Private outgoingmaskField As Integer
        
        Private servicecField As String
        
        Private serviceidField As Integer
        
        Private servicetypeidField As Integer
        
        ''' <summary>
        ''' auditableAlertForAcceptCall is an Integer rather than a Boolean, so it can hold values
        ''' other than 0 and 1.
        ''' </summary>
        Public Property auditableAlertForAcceptCall() As Integer
            Get
                Return Me.auditableAlertForAcceptCallField
            End Get
            Set
                Me.auditableAlertForAcceptCallField = value
            End Set
        End Property
        
        Public Property dispplanid() As Integer
            Get
                Return Me.dispplanidField
            End Get
            Set
                Me.dispplanidField = value
            End Set
        End Property
        
        Public Property outgoingmask() As Integer
            Get
                Return Me.outgoingmaskField
            End Get
            Set
                Me.outgoingmaskField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property servicec() As String
            Get
                Return Me.servicecField
            End Get
            Set
                Me.servicecField = value
            End Set
        End Property
        
        Public Property serviceid() As Integer
            Get
                Return Me.serviceidField
            End Get
            Set
                Me.serviceidField = value
            End Set
        End Property
        
        Public Property servicetypeid() As Integer
            Get
                Return Me.servicetypeidField
            End Get
            Set
                Me.servicetypeidField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Notification record naming an agentIndex and a serviceID. The element serviceID has an
    ''' uppercase ID, matching UDNewService, while the provisioning classes use all-lowercase
    ''' serviceid; the two spellings are distinct elements.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDRemoveService
        
        Private agentIndexField As Integer
        
        Private serviceIDField As Integer
        
        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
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
    
    ''' <summary>
    ''' Provisioning record pairing a nullable comment string with an Integer monitorclassid. The
    ''' comment text is stored verbatim, with XML escaping applied only by the serializer when the
    ''' record is written.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class RecordingComments
        
        Private commentField As String
        
        Private monitorclassidField As Integer
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property comment() As String
            Get
                Return Me.commentField
            End Get
            Set
                Me.commentField = value
            End Set
        End Property
        
        Public Property monitorclassid() As Integer
            Get
                Return Me.monitorclassidField
            End Get
            Set
                Me.monitorclassidField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Notification record for one agent's recording, holding nine members, of which only fileName
    ''' is a String. mediaType uses the same element name and Integer type as in UDActive.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDRecordState
        
        Private agentIndexField As Integer
        
        ''' <summary>
        ''' autoRecording is an Integer rather than a Boolean, so values other than 0 and 1 pass
        ''' through unchanged.
        ''' </summary>
        Private autoRecordingField As Integer
        
        ''' <summary>
        ''' The file name is stored as text without validation. A Nothing value is sent as a null
        ''' element rather than as an empty name.
        ''' </summary>
        Private fileNameField As String
        
        Private mediaTypeField As Integer
        
        ''' <summary>
        ''' recordingIndex, recordingSeq and recordingStoreId are independent Integers. The class
        ''' neither increments recordingSeq nor checks any of them for uniqueness, so the sender
        ''' must supply consistent values.
        ''' </summary>
        Private recordingIndexField As Integer
        
        ''' <summary>
        ''' recordingRate is an Integer, so a fractional rate cannot be stored; assigning 7.6
        ''' through the implicit conversion that Option Strict Off allows rounds it to 8.
        ''' </summary>
        Private recordingRateField As Integer
        
        Private recordingSeqField As Integer
        
        Private recordingStateField As Integer
        
        Private recordingStoreIdField As Integer
        
        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property
        
        Public Property autoRecording() As Integer
            Get
                Return Me.autoRecordingField
            End Get
            Set
                Me.autoRecordingField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property fileName() As String
            Get
                Return Me.fileNameField
            End Get
            Set
                Me.fileNameField = value
            End Set
        End Property
        
        Public Property mediaType() As Integer
            Get
                Return Me.mediaTypeField
            End Get
            Set
                Me.mediaTypeField = value
            End Set
        End Property
        
        Public Property recordingIndex() As Integer
            Get
                Return Me.recordingIndexField
            End Get
            Set
                Me.recordingIndexField = value
            End Set
        End Property
        
        Public Property recordingRate() As Integer
            Get
                Return Me.recordingRateField
            End Get
            Set
                Me.recordingRateField = value
            End Set
        End Property
        
        Public Property recordingSeq() As Integer
            Get
                Return Me.recordingSeqField
            End Get
            Set
                Me.recordingSeqField = value
            End Set
        End Property
        
        Public Property recordingState() As Integer
            Get
                Return Me.recordingStateField
            End Get
            Set
                Me.recordingStateField = value
            End Set
        End Property
        
        Public Property recordingStoreId() As Integer
            Get
                Return Me.recordingStoreIdField
            End Get
            Set
                Me.recordingStoreIdField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Notification record pairing an agentIndex with a code string. Because code is a String, a
    ''' value such as "0042" keeps its leading zeros.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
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
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Notification record holding agentIndex, statusReason and toParkState, the only Boolean
    ''' member in this file. A new instance has toParkState False, and it is serialized as an
    ''' xsd:boolean value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDNotReady
        
        Private agentIndexField As Integer
        
        Private statusReasonField As Integer
        
        ''' <summary>
        ''' Unlike the Integer members, this field can only hold True or False. It has no nullable
        ''' form, so an incoming record that omits it leaves it at False.
        ''' </summary>
        Private toParkStateField As Boolean
        
        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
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
        
        Public Property toParkState() As Boolean
            Get
                Return Me.toParkStateField
            End Get
            Set
                Me.toParkStateField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' The only notification-namespace class without an agentIndex. It holds a nullable desc string
    ''' with Integer dispid and dispplanid, and it is carried inside UDNewService as its
    ''' dispositionPlan member.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDNotifyDispositionPlan
        
        Private descField As String
        
        ''' <summary>
        ''' dispid and dispplanid are independent Integers. The class does not check that dispid
        ''' belongs to the plan named by dispplanid.
        ''' </summary>
        Private dispidField As Integer
        
        Private dispplanidField As Integer
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property desc() As String
            Get
                Return Me.descField
            End Get
            Set
                Me.descField = value
            End Set
        End Property
        
        Public Property dispid() As Integer
            Get
                Return Me.dispidField
            End Get
            Set
                Me.dispidField = value
            End Set
        End Property
        
        Public Property dispplanid() As Integer
            Get
                Return Me.dispplanidField
            End Get
            Set
                Me.dispplanidField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Notification record for one agent that nests a call data definition, a disposition plan,
    ''' service info and service settings, plus two Integer arrays. Every reference member is
    ''' nullable, so any nested part can be sent as a null element while the Integers agentIndex and
    ''' serviceID are always sent.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDNewService
        
        Private agentIndexField As Integer
        
        ''' <summary>
        ''' Holds a reference to a separate object. Assigning an instance here does not copy it, so
        ''' later changes to that instance show up when this record is serialized.
        ''' </summary>
        Private callDataDefField As UDNotifyCallDataDef
        
        ''' <summary>
        ''' The setter stores the array reference it receives, and the getter returns that same
        ''' array, so changing an element through either one changes this record. Nothing is sent as
        ''' a null element, while an empty array is sent as a SOAP-encoded array of length 0.
        ''' </summary>
        Private callDataDefFieldsField() As Integer
        
        Private dispositionPlanField As UDNotifyDispositionPlan
        
        ''' <summary>
        ''' dispositions is independent of dispositionPlan. A value such as {4, 9} is not checked
        ''' against the dispid of the nested plan, and duplicates such as {4, 4} are kept as given.
        ''' </summary>
        Private dispositionsField() As Integer
        
        ''' <summary>
        ''' serviceID is stored separately from serviceInfo and serviceSettings. Setting it does not
        ''' update either nested object, so the caller must keep them consistent.
        ''' </summary>
        Private serviceIDField As Integer
        
        Private serviceInfoField As UDNotifyService
        
        Private serviceSettingsField As UDNotifyServiceSettings
        
        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The nested object is serialized with its own members under the type's own SOAP
        ''' namespace. A Nothing value produces an xsi:null element instead of an empty object.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property callDataDef() As UDNotifyCallDataDef
            Get
                Return Me.callDataDefField
            End Get
            Set
                Me.callDataDefField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property callDataDefFields() As Integer()
            Get
                Return Me.callDataDefFieldsField
            End Get
            Set
                Me.callDataDefFieldsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property dispositionPlan() As UDNotifyDispositionPlan
            Get
                Return Me.dispositionPlanField
            End Get
            Set
                Me.dispositionPlanField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property dispositions() As Integer()
            Get
                Return Me.dispositionsField
            End Get
            Set
                Me.dispositionsField = value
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
        
        ''' <summary>
        ''' serviceInfo and serviceSettings are typed by their own classes, distinct from the
        ''' Service and ServiceSettings classes in this file, so their element names and namespaces
        ''' follow those types rather than the provisioning records.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property serviceInfo() As UDNotifyService
            Get
                Return Me.serviceInfoField
            End Get
            Set
                Me.serviceInfoField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property serviceSettings() As UDNotifyServiceSettings
            Get
                Return Me.serviceSettingsField
            End Get
            Set
                Me.serviceSettingsField = value
            End Set
        End Property
    End Class
End Namespace
