' Holds the data classes exchanged with a SOAP event-notification web service, plus the completion
' arguments for one asynchronous call. Each class keeps private fields behind public read/write
' properties, and XmlSerializer in SOAP-encoded mode reads and writes those properties under the
' XML namespace named in each SoapType attribute. AgentEvent acts as the outer record: it carries
' agent and event identifiers, a 64-bit timestamp and an untyped payload whose runtime type a
' reader has to test. Some classes hold others by reference, such as UDUpdateService holding a
' UDNotifyServiceSettings and UDScreenPop holding a UDCallInfo. No member validates its input or
' keeps related members consistent, so values pass through exactly as they were set or received.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace EventWS
    
    ''' <summary>
    ''' A flat record of per-service settings: Integer flags and identifiers plus a few nullable
    ''' strings, sent inside UDUpdateService.serviceSettings. SoapType places the type in the
    ''' service's XML namespace, and the class name becomes the SOAP type name. XmlSerializer maps
    ''' each public property to an element of the same name, so renaming or re-casing a property
    ''' changes the wire format. An incoming element that no longer matches is skipped and leaves
    ''' its field at the default. DebuggerStepThrough makes the debugger skip these accessors, and
    ''' DesignerCategory("code") makes Visual Studio open the file as code rather than in a
    ''' designer.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDNotifyServiceSettings
        Inherits Object
        
        ''' <summary>
        ''' Backing fields start at the language defaults, 0 for each Integer and Nothing for each
        ''' String. A new instance sent without any property being set therefore transmits zeros and
        ''' nil strings, and the receiver cannot tell "not set" apart from a real 0.
        ''' </summary>
        Private allowkbField As Integer
        
        Private allowphonechangeinpreviewField As Integer
        
        ''' <summary>
        ''' Private fields are never serialized directly; only the public property that wraps each
        ''' one reaches the wire, so a new field needs a matching public read/write property before
        ''' it travels.
        ''' </summary>
        Private appdescField As String
        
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
        ''' Integer fields accept any 32-bit value, negative ones included. Nothing in this class
        ''' limits callbackdays or any other number, so a range rule has to be enforced by whichever
        ''' code reads it.
        ''' </summary>
        Private callbackdaysField As Integer
        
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
        ''' lyricallscriptid and lyricallscriptname are two independent fields; setting one never
        ''' updates or checks the other.
        ''' </summary>
        Private lyricallscriptidField As Integer
        
        Private lyricallscriptnameField As String
        
        Private mailclientidField As Integer
        
        ''' <summary>
        ''' maxWrapTime and minWrapTime are stored separately, and no setter compares them. A pair
        ''' such as min 30 and max 10 is kept and transmitted exactly as given.
        ''' </summary>
        Private maxWrapTimeField As Integer
        
        Private minWrapTimeField As Integer
        
        Private pbxaodserviceidField As Integer
        
        Private previewtimeoutinsecsField As Integer
        
        Private replayAgentRecordingField As Integer
        
        Private replayAgentVMField As Integer
        
        Private replayServiceVMField As Integer
        
        Private reqdispositionfField As Integer
        
        Private requireservicefField As Integer
        
        Private reqwrapfField As Integer
        
        ''' <summary>
        ''' The four script-related strings are stored verbatim, with no trimming, quoting or
        ''' parsing of scriptcommandline or the others.
        ''' </summary>
        Private scriptclassnameField As String
        
        Private scriptcommandlineField As String
        
        Private scriptscreenpopmethodField As String
        
        Private scriptscreenpopnotifytypeField As Integer
        
        ''' <summary>
        ''' Spelled serviceid here, serviceID in UDRemoveService and UDUpdateService, and serviceId
        ''' in UDError. XML names are case-sensitive, so each spelling has to stay as it is for its
        ''' own class.
        ''' </summary>
        Private serviceidField As Integer
        
        Private servicetypeidField As Integer
        
        Private showcalldatadialogfField As Integer
        
        Private timedpreviewflagField As Integer
        
        ''' <summary>
        ''' userid is a String, while every other identifier in this class is an Integer, so it can
        ''' be nil on the wire where the numeric ones cannot.
        ''' </summary>
        Private useridField As String
        
        Private warmtransferField As Integer
        
        Private webCollabAgentLedTypeIdField As Integer
        
        Private wrapExceedActionField As Integer
        
        Private wrapwarningdelayField As Integer
        
        '''<remarks/>
        Public Property allowkb() As Integer
            Get
                ' Each accessor in this class is a plain read or write of its backing field, with
                ' no validation, conversion or change notification. A read returns exactly the
                ' last value set or deserialized.
                Return Me.allowkbField
            End Get
            Set
                ' The Set block declares no parameter, so Visual Basic supplies the implicit value
                ' parameter typed as the property, Integer here.
                Me.allowkbField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property allowphonechangeinpreview() As Integer
            Get
                ' Value-type properties such as this one carry no IsNullable setting and cannot be
                ' nil. When the element is missing on input, the field simply keeps 0.
                Return Me.allowphonechangeinpreviewField
            End Get
            Set
                Me.allowphonechangeinpreviewField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property appdesc() As String
            Get
                ' With IsNullable:=true, a Nothing appdesc is written as an element marked xsi:nil
                ' instead of being left out, and a nil element read back yields Nothing. An empty
                ' string is a different value and is sent as an empty element.
                Return Me.appdescField
            End Get
            Set
                Me.appdescField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property btnblindxferf() As Integer
            Get
                ' Like the other btn…f members, this is an Integer and not a Boolean. Any number,
                ' not just 0 or 1, is stored and sent unchanged.
                Return Me.btnblindxferfField
            End Get
            Set
                Me.btnblindxferfField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property btncallbackf() As Integer
            Get
                Return Me.btncallbackfField
            End Get
            Set
                Me.btncallbackfField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property btnconsultf() As Integer
            Get
                Return Me.btnconsultfField
            End Get
            Set
                Me.btnconsultfField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property btndialf() As Integer
            Get
                Return Me.btndialfField
            End Get
            Set
                Me.btndialfField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property btnhangupf() As Integer
            Get
                Return Me.btnhangupfField
            End Get
            Set
                Me.btnhangupfField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property btnholdf() As Integer
            Get
                Return Me.btnholdfField
            End Get
            Set
                Me.btnholdfField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property btnnextcall() As Integer
            Get
                ' Unlike the btn…f properties around it, this one is spelled btnnextcall with no
                ' trailing f. The spelling is the element name, so it has to match the service
                ' exactly.
                Return Me.btnnextcallField
            End Get
            Set
                Me.btnnextcallField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property btnplayf() As Integer
            Get
                Return Me.btnplayfField
            End Get
            Set
                Me.btnplayfField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property btnrecordf() As Integer
            Get
                Return Me.btnrecordfField
            End Get
            Set
                Me.btnrecordfField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property btnthreecusthangupf() As Integer
            Get
                Return Me.btnthreecusthangupfField
            End Get
            Set
                Me.btnthreecusthangupfField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property btnthreewayf() As Integer
            Get
                Return Me.btnthreewayfField
            End Get
            Set
                Me.btnthreewayfField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property btnxferf() As Integer
            Get
                Return Me.btnxferfField
            End Get
            Set
                Me.btnxferfField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property callbackdays() As Integer
            Get
                Return Me.callbackdaysField
            End Get
            Set
                Me.callbackdaysField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property calldatadefid() As Integer
            Get
                ' calldatadefid is a plain number. Nothing ties it to
                ' UDUpdateCallDataDef.callDataDefId or to any call-data object in this document.
                Return Me.calldatadefidField
            End Get
            Set
                Me.calldatadefidField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property calldatadialogduration() As Integer
            Get
                Return Me.calldatadialogdurationField
            End Get
            Set
                Me.calldatadialogdurationField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property canaddattachments() As Integer
            Get
                Return Me.canaddattachmentsField
            End Get
            Set
                Me.canaddattachmentsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property cbselfcallbackflag() As Integer
            Get
                Return Me.cbselfcallbackflagField
            End Get
            Set
                Me.cbselfcallbackflagField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property cbservicecallbackflag() As Integer
            Get
                Return Me.cbservicecallbackflagField
            End Get
            Set
                Me.cbservicecallbackflagField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property chatblindtransferallowed() As Integer
            Get
                Return Me.chatblindtransferallowedField
            End Get
            Set
                Me.chatblindtransferallowedField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property chatdisconnectallowed() As Integer
            Get
                Return Me.chatdisconnectallowedField
            End Get
            Set
                Me.chatdisconnectallowedField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property chatrecordallowed() As Integer
            Get
                Return Me.chatrecordallowedField
            End Get
            Set
                Me.chatrecordallowedField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property chattransferallowed() As Integer
            Get
                Return Me.chattransferallowedField
            End Get
            Set
                Me.chattransferallowedField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property displaycallbacktimewarningf() As Integer
            Get
                Return Me.displaycallbacktimewarningfField
            End Get
            Set
                Me.displaycallbacktimewarningfField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property displayservicerecordingf() As Integer
            Get
                Return Me.displayservicerecordingfField
            End Get
            Set
                Me.displayservicerecordingfField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property displayservicesf() As Integer
            Get
                Return Me.displayservicesfField
            End Get
            Set
                Me.displayservicesfField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property hidePhoneOnSpeedDial() As Integer
            Get
                ' hidePhoneOnSpeedDial uses mixed case where most neighbours are all lowercase.
                ' The serializer copies that case into the element name, so normalising it would
                ' break matching with the service.
                Return Me.hidePhoneOnSpeedDialField
            End Get
            Set
                Me.hidePhoneOnSpeedDialField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property lyricallscriptid() As Integer
            Get
                Return Me.lyricallscriptidField
            End Get
            Set
                Me.lyricallscriptidField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property lyricallscriptname() As String
            Get
                ' Like the other nullable strings here, Nothing goes out as xsi:nil, and the
                ' getter returns whatever reference was stored without copying it.
                Return Me.lyricallscriptnameField
            End Get
            Set
                Me.lyricallscriptnameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property mailclientid() As Integer
            Get
                Return Me.mailclientidField
            End Get
            Set
                Me.mailclientidField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property maxWrapTime() As Integer
            Get
                ' The getter returns maxWrapTime as stored; no clamp against minWrapTime or
                ' wrapwarningdelay is applied on read.
                Return Me.maxWrapTimeField
            End Get
            Set
                Me.maxWrapTimeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property minWrapTime() As Integer
            Get
                ' minWrapTime is read back unchanged as well. For example, setting 0 and then
                ' reading gives 0, identical to an instance on which the property was never set.
                Return Me.minWrapTimeField
            End Get
            Set
                Me.minWrapTimeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property pbxaodserviceid() As Integer
            Get
                Return Me.pbxaodserviceidField
            End Get
            Set
                Me.pbxaodserviceidField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property previewtimeoutinsecs() As Integer
            Get
                Return Me.previewtimeoutinsecsField
            End Get
            Set
                Me.previewtimeoutinsecsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property replayAgentRecording() As Integer
            Get
                Return Me.replayAgentRecordingField
            End Get
            Set
                Me.replayAgentRecordingField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property replayAgentVM() As Integer
            Get
                Return Me.replayAgentVMField
            End Get
            Set
                Me.replayAgentVMField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property replayServiceVM() As Integer
            Get
                Return Me.replayServiceVMField
            End Get
            Set
                Me.replayServiceVMField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property reqdispositionf() As Integer
            Get
                Return Me.reqdispositionfField
            End Get
            Set
                Me.reqdispositionfField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property requireservicef() As Integer
            Get
                Return Me.requireservicefField
            End Get
            Set
                Me.requireservicefField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property reqwrapf() As Integer
            Get
                Return Me.reqwrapfField
            End Get
            Set
                Me.reqwrapfField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property scriptclassname() As String
            Get
                Return Me.scriptclassnameField
            End Get
            Set
                Me.scriptclassnameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property scriptcommandline() As String
            Get
                ' scriptcommandline is returned as the exact string received or assigned, embedded
                ' spaces and quotes included.
                Return Me.scriptcommandlineField
            End Get
            Set
                Me.scriptcommandlineField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property scriptscreenpopmethod() As String
            Get
                Return Me.scriptscreenpopmethodField
            End Get
            Set
                Me.scriptscreenpopmethodField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property scriptscreenpopnotifytype() As Integer
            Get
                Return Me.scriptscreenpopnotifytypeField
            End Get
            Set
                Me.scriptscreenpopnotifytypeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property serviceid() As Integer
            Get
                ' serviceid is held independently of the serviceID on an enclosing
                ' UDUpdateService. The two can differ, and no code here reconciles them.
                Return Me.serviceidField
            End Get
            Set
                Me.serviceidField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property servicetypeid() As Integer
            Get
                Return Me.servicetypeidField
            End Get
            Set
                Me.servicetypeidField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property showcalldatadialogf() As Integer
            Get
                Return Me.showcalldatadialogfField
            End Get
            Set
                Me.showcalldatadialogfField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property timedpreviewflag() As Integer
            Get
                Return Me.timedpreviewflagField
            End Get
            Set
                Me.timedpreviewflagField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property userid() As String
            Get
                ' userid may come back as Nothing when the service sent nil, so callers should
                ' test for Nothing before using string methods on it.
                Return Me.useridField
            End Get
            Set
                Me.useridField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property warmtransfer() As Integer
            Get
                Return Me.warmtransferField
            End Get
            Set
                Me.warmtransferField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property webCollabAgentLedTypeId() As Integer
            Get
                Return Me.webCollabAgentLedTypeIdField
            End Get
            Set
                Me.webCollabAgentLedTypeIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property wrapExceedAction() As Integer
            Get
                Return Me.wrapExceedActionField
            End Get
            Set
                ' wrapExceedAction is an Integer code passed through without interpretation. Any
                ' mapping from number to behaviour lives outside this class.
                Me.wrapExceedActionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property wrapwarningdelay() As Integer
            Get
                Return Me.wrapwarningdelayField
            End Get
            Set
                ' wrapwarningdelay is the last member of the settings class, and like the others
                ' it is plain storage with no relation enforced to the wrap times above.
                Me.wrapwarningdelayField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDLogin
        Inherits Object
        
        ''' <summary>
        ''' A five-member login record: an agent index, one Boolean and three Integer codes. Every
        ''' member is a value type, so none can be nil on the wire, and a missing element reads as 0
        ''' or False.
        ''' </summary>
        Private agentIndexField As Integer
        
        ''' <summary>
        ''' Booleans serialize as xsd:boolean. Left unset, enableUCF is False, so a sender that
        ''' never assigns it transmits False, not an absent value.
        ''' </summary>
        Private enableUCFField As Boolean
        
        ''' <summary>
        ''' ntSwitchId also appears on UDLoginConf with the same name and type. Nothing copies one
        ''' into the other; matching them is left to the caller.
        ''' </summary>
        Private ntSwitchIdField As Integer
        
        ''' <summary>
        ''' statusReason recurs with the same name and Integer type on several classes in this
        ''' document, but each class keeps its own copy, and no shared code interprets it.
        ''' </summary>
        Private statusReasonField As Integer
        
        Private systemFeatureField As Integer
        
        '''<remarks/>
        Public Property agentIndex() As Integer
            Get
                ' agentIndex appears on most event classes and on AgentEvent. A consumer can
                ' compare them to relate a payload to its agent, but nothing here checks that they
                ' agree.
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property enableUCF() As Boolean
            Get
                Return Me.enableUCFField
            End Get
            Set
                Me.enableUCFField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ntSwitchId() As Integer
            Get
                Return Me.ntSwitchIdField
            End Get
            Set
                Me.ntSwitchIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property statusReason() As Integer
            Get
                Return Me.statusReasonField
            End Get
            Set
                Me.statusReasonField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property systemFeature() As Integer
            Get
                Return Me.systemFeatureField
            End Get
            Set
                Me.systemFeatureField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDScreenPop
        Inherits Object
        
        ''' <summary>
        ''' Carries the data for an incoming-call pop-up: call identifiers, a nested UDCallInfo,
        ''' service names, Boolean response options and two Integer timeouts. Its only
        ''' reference-typed members are callInfo and the two service-name strings, all nullable; the
        ''' rest default to 0 or False.
        ''' </summary>
        Private agentIndexField As Integer
        
        ''' <summary>
        ''' callID and switchCallID are two separate Integer identifiers. Neither is derived from
        ''' the other, and they can hold different values for the same instance.
        ''' </summary>
        Private callIDField As Integer
        
        ''' <summary>
        ''' A nested object reference. In SOAP-encoded serialization, a complex member like this is
        ''' normally written as a separate element linked by an href/id pair instead of inline.
        ''' Sharing one UDCallInfo between two instances therefore shares it on the wire as well.
        ''' </summary>
        Private callInfoField As UDCallInfo
        
        Private originalServiceNameField As String
        
        Private pbxaodserviceidField As Integer
        
        ''' <summary>
        ''' playAudioAlert and timeoutForAudioAlert are independent: setting the timeout does not
        ''' turn the alert on, and a False alert does not clear the timeout.
        ''' </summary>
        Private playAudioAlertField As Boolean
        
        Private preemptiveField As Integer
        
        ''' <summary>
        ''' requiredRejectReason and requiredResponse are separate flags with no ordering rule
        ''' between them; all four True/False combinations can be stored.
        ''' </summary>
        Private requiredRejectReasonField As Boolean
        
        Private requiredResponseField As Boolean
        
        ''' <summary>
        ''' serviceName and originalServiceName are kept apart, so a reader can compare them. When
        ''' the service sends only one, the other stays Nothing.
        ''' </summary>
        Private serviceNameField As String
        
        Private statusReasonField As Integer
        
        Private switchCallIDField As Integer
        
        Private timeoutForAcceptCallField As Integer
        
        Private timeoutForAudioAlertField As Integer
        
        '''<remarks/>
        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property callID() As Integer
            Get
                Return Me.callIDField
            End Get
            Set
                Me.callIDField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property callInfo() As UDCallInfo
            Get
                ' Returns the stored UDCallInfo reference itself, not a copy, so changes made
                ' through the returned object show up in this UDScreenPop too. The value is
                ' Nothing when the service sent nil.
                Return Me.callInfoField
            End Get
            Set
                Me.callInfoField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property originalServiceName() As String
            Get
                Return Me.originalServiceNameField
            End Get
            Set
                Me.originalServiceNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property pbxaodserviceid() As Integer
            Get
                Return Me.pbxaodserviceidField
            End Get
            Set
                Me.pbxaodserviceidField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property playAudioAlert() As Boolean
            Get
                Return Me.playAudioAlertField
            End Get
            Set
                Me.playAudioAlertField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property preemptive() As Integer
            Get
                Return Me.preemptiveField
            End Get
            Set
                Me.preemptiveField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property requiredRejectReason() As Boolean
            Get
                Return Me.requiredRejectReasonField
            End Get
            Set
                Me.requiredRejectReasonField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property requiredResponse() As Boolean
            Get
                Return Me.requiredResponseField
            End Get
            Set
                Me.requiredResponseField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property serviceName() As String
            Get
                Return Me.serviceNameField
            End Get
            Set
                Me.serviceNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property statusReason() As Integer
            Get
                Return Me.statusReasonField
            End Get
            Set
                Me.statusReasonField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property switchCallID() As Integer
            Get
                Return Me.switchCallIDField
            End Get
            Set
                Me.switchCallIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property timeoutForAcceptCall() As Integer
            Get
                ' timeoutForAcceptCall is passed through as received; its unit and allowed range
                ' are not defined by this class.
                Return Me.timeoutForAcceptCallField
            End Get
            Set
                Me.timeoutForAcceptCallField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property timeoutForAudioAlert() As Integer
            Get
                Return Me.timeoutForAudioAlertField
            End Get
            Set
                Me.timeoutForAudioAlertField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDCallClear
        Inherits Object
        
        ''' <summary>
        ''' UDCallClear, UDHeld, UDCallReleasedXferred and UDDialing all have the same three Integer
        ''' members. Only the class, and therefore its SOAP type name, tells them apart, so code
        ''' that dispatches on events must test the runtime type rather than the values.
        ''' </summary>
        Private agentIndexField As Integer
        
        Private callIDField As Integer
        
        Private statusReasonField As Integer
        
        '''<remarks/>
        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property callID() As Integer
            Get
                ' callID lets a consumer relate this event to the one that started the call, for
                ' example a UDScreenPop with the same callID; no lookup is performed here.
                Return Me.callIDField
            End Get
            Set
                Me.callIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property statusReason() As Integer
            Get
                Return Me.statusReasonField
            End Get
            Set
                Me.statusReasonField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDLoginConf
        Inherits Object
        
        ''' <summary>
        ''' A login confirmation record: agent index, a nullable login name, agent type, switch id
        ''' and a reference number.
        ''' </summary>
        Private agentIndexField As Integer
        
        Private agentLoginNameField As String
        
        Private agentTypeField As Integer
        
        Private ntSwitchIdField As Integer
        
        ''' <summary>
        ''' referenceID is stored as received, and nothing in this document reads or generates it.
        ''' </summary>
        Private referenceIDField As Integer
        
        '''<remarks/>
        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property agentLoginName() As String
            Get
                ' agentLoginName is nullable, so a confirmation can arrive with no name; Nothing
                ' here means the element came as xsi:nil or was absent.
                Return Me.agentLoginNameField
            End Get
            Set
                Me.agentLoginNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property agentType() As Integer
            Get
                Return Me.agentTypeField
            End Get
            Set
                ' agentType is an Integer code held without validation; any value, including
                ' negatives, round-trips unchanged.
                Me.agentTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ntSwitchId() As Integer
            Get
                Return Me.ntSwitchIdField
            End Get
            Set
                Me.ntSwitchIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property referenceID() As Integer
            Get
                Return Me.referenceIDField
            End Get
            Set
                Me.referenceIDField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDRemoveService
        Inherits Object
        
        ''' <summary>
        ''' Identifies a service to remove for an agent by two Integers only. Without a string
        ''' member it can never carry nil, and an unset instance names agent 0 and service 0.
        ''' </summary>
        Private agentIndexField As Integer
        
        Private serviceIDField As Integer
        
        '''<remarks/>
        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property serviceID() As Integer
            Get
                ' serviceID uses an upper-case ID, unlike serviceid in UDNotifyServiceSettings;
                ' the case is part of the wire name.
                Return Me.serviceIDField
            End Get
            Set
                Me.serviceIDField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDLoggingIn
        Inherits Object
        
        ''' <summary>
        ''' The smallest agent-state record after UDUpdateDisposition and UDActivateCall: an agent
        ''' index and a status reason, both defaulting to 0.
        ''' </summary>
        Private agentIndexField As Integer
        
        Private statusReasonField As Integer
        
        '''<remarks/>
        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property statusReason() As Integer
            Get
                Return Me.statusReasonField
            End Get
            Set
                Me.statusReasonField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDUpdateDisposition
        Inherits Object
        
        ''' <summary>
        ''' Carries only a disposition number. It has no agentIndex or callID of its own, so any
        ''' link to an agent or call has to come from outside this object.
        ''' </summary>
        Private dispIDField As Integer
        
        '''<remarks/>
        Public Property dispID() As Integer
            Get
                Return Me.dispIDField
            End Get
            Set
                Me.dispIDField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDError
        Inherits Object
        
        ''' <summary>
        ''' An error report that mixes identifiers (agent, call, service, mailbox), numeric codes,
        ''' two license counts and two nullable message strings. Members are independent: a report
        ''' may fill only some of them and leave the rest at 0 or Nothing.
        ''' </summary>
        Private agentIndexField As Integer
        
        Private callIDField As Integer
        
        ''' <summary>
        ''' currentLicenseCount and licensedCount are two plain numbers; no comparison between them
        ''' is made here. A report of 12 current against 10 licensed is stored as is.
        ''' </summary>
        Private currentLicenseCountField As Integer
        
        ''' <summary>
        ''' eventCode and failCode are separate Integer codes, and neither is mapped to text in this
        ''' class; failReason and localizedFailReason are the only text members.
        ''' </summary>
        Private eventCodeField As Integer
        
        Private failCodeField As Integer
        
        Private failReasonField As String
        
        Private licensedCountField As Integer
        
        Private localizedFailReasonField As String
        
        Private mboxField As Integer
        
        Private serviceIdField As Integer
        
        '''<remarks/>
        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property callID() As Integer
            Get
                Return Me.callIDField
            End Get
            Set
                Me.callIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property currentLicenseCount() As Integer
            Get
                Return Me.currentLicenseCountField
            End Get
            Set
                Me.currentLicenseCountField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property eventCode() As Integer
            Get
                Return Me.eventCodeField
            End Get
            Set
                Me.eventCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property failCode() As Integer
            Get
                Return Me.failCodeField
            End Get
            Set
                Me.failCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property failReason() As String
            Get
                ' failReason and localizedFailReason are filled independently, so either may be
                ' Nothing while the other has text. A caller showing a message should fall back
                ' from one to the other.
                Return Me.failReasonField
            End Get
            Set
                Me.failReasonField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property licensedCount() As Integer
            Get
                Return Me.licensedCountField
            End Get
            Set
                Me.licensedCountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property localizedFailReason() As String
            Get
                Return Me.localizedFailReasonField
            End Get
            Set
                Me.localizedFailReasonField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property mbox() As Integer
            Get
                ' mbox is an Integer kept with the other identifiers and is not checked against
                ' anything.
                Return Me.mboxField
            End Get
            Set
                Me.mboxField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property serviceId() As Integer
            Get
                Return Me.serviceIdField
            End Get
            Set
                Me.serviceIdField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDMonitorState
        Inherits Object
        
        ''' <summary>
        ''' Monitoring status for an agent: an address as text, a port number, a sequence number and
        ''' a state code.
        ''' </summary>
        Private agentIndexField As Integer
        
        ''' <summary>
        ''' ipAddress is kept as text and never parsed, so malformed or IPv6 strings are stored and
        ''' sent without complaint.
        ''' </summary>
        Private ipAddressField As String
        
        Private monitoringSeqField As Integer
        
        Private monitoringStateField As Integer
        
        ''' <summary>
        ''' portNum accepts any Integer; nothing limits it to the 0 to 65535 range that a port
        ''' number can take.
        ''' </summary>
        Private portNumField As Integer
        
        '''<remarks/>
        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property ipAddress() As String
            Get
                Return Me.ipAddressField
            End Get
            Set
                Me.ipAddressField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property monitoringSeq() As Integer
            Get
                ' monitoringSeq is returned unchanged. Any ordering of updates by sequence number
                ' has to be done by the reader, since this class keeps only the latest value set.
                Return Me.monitoringSeqField
            End Get
            Set
                Me.monitoringSeqField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property monitoringState() As Integer
            Get
                Return Me.monitoringStateField
            End Get
            Set
                Me.monitoringStateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property portNum() As Integer
            Get
                Return Me.portNumField
            End Get
            Set
                Me.portNumField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDRecordState
        Inherits Object
        
        ''' <summary>
        ''' Recording status: agent index, several Integer codes and counters, and a nullable
        ''' fileName. All members except fileName are value types and default to 0.
        ''' </summary>
        Private agentIndexField As Integer
        
        Private autoRecordingField As Integer
        
        Private fileNameField As String
        
        Private mediaTypeField As Integer
        
        Private recordingIndexField As Integer
        
        Private recordingRateField As Integer
        
        Private recordingSeqField As Integer
        
        Private recordingStateField As Integer
        
        Private recordingStoreIdField As Integer
        
        '''<remarks/>
        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property autoRecording() As Integer
            Get
                Return Me.autoRecordingField
            End Get
            Set
                Me.autoRecordingField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property fileName() As String
            Get
                ' fileName is returned exactly as received, with no path combining or existence
                ' check.
                Return Me.fileNameField
            End Get
            Set
                Me.fileNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property mediaType() As Integer
            Get
                Return Me.mediaTypeField
            End Get
            Set
                Me.mediaTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property recordingIndex() As Integer
            Get
                Return Me.recordingIndexField
            End Get
            Set
                Me.recordingIndexField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property recordingRate() As Integer
            Get
                Return Me.recordingRateField
            End Get
            Set
                Me.recordingRateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property recordingSeq() As Integer
            Get
                ' recordingSeq and recordingIndex are separate counters, and neither is advanced
                ' automatically when a new state is set.
                Return Me.recordingSeqField
            End Get
            Set
                Me.recordingSeqField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property recordingState() As Integer
            Get
                Return Me.recordingStateField
            End Get
            Set
                Me.recordingStateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property recordingStoreId() As Integer
            Get
                Return Me.recordingStoreIdField
            End Get
            Set
                Me.recordingStoreIdField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDUpdateService
        Inherits Object
        
        ''' <summary>
        ''' A service update that bundles an id, a UDNotifyService, a UDNotifyServiceSettings, and
        ''' arrays of UDNotifyCallDataDefFields and UDNotifyDispositions. All four reference members
        ''' are nullable.
        ''' </summary>
        Private agentIndexField As Integer
        
        ''' <summary>
        ''' Arrays travel as SOAP-encoded arrays. Nothing gives a nil element, while a zero-length
        ''' array gives an empty array element, and the two read back differently, as Nothing and as
        ''' an array of length 0.
        ''' </summary>
        Private callDataDefFieldsField() As UDNotifyCallDataDefFields
        
        Private dispositionsField() As UDNotifyDispositions
        
        Private serviceIDField As Integer
        
        Private serviceInfoField As UDNotifyService
        
        Private serviceSettingsField As UDNotifyServiceSettings
        
        '''<remarks/>
        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property callDataDefFields() As UDNotifyCallDataDefFields()
            Get
                ' Hands out the stored array itself. Writing into an element of the returned array
                ' changes this object's contents without going through the setter.
                Return Me.callDataDefFieldsField
            End Get
            Set
                ' The setter stores the caller's array reference without copying, so later changes
                ' the caller makes to that array are seen here and are serialized.
                Me.callDataDefFieldsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property dispositions() As UDNotifyDispositions()
            Get
                Return Me.dispositionsField
            End Get
            Set
                Me.dispositionsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property serviceID() As Integer
            Get
                ' serviceID here and serviceSettings.serviceid are separate fields; an update may
                ' carry one value in each, and nothing here checks that they match.
                Return Me.serviceIDField
            End Get
            Set
                Me.serviceIDField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property serviceInfo() As UDNotifyService
            Get
                Return Me.serviceInfoField
            End Get
            Set
                Me.serviceInfoField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property serviceSettings() As UDNotifyServiceSettings
            Get
                ' serviceSettings is Nothing whenever the service sends nil. Reading a setting
                ' through it, as in serviceSettings.maxWrapTime, then raises
                ' NullReferenceException unless Nothing is tested first.
                Return Me.serviceSettingsField
            End Get
            Set
                Me.serviceSettingsField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDActivateCall
        Inherits Object
        
        ''' <summary>
        ''' Holds a single call identifier. An unset instance names call 0, which cannot be told
        ''' apart from a real call 0 on the wire.
        ''' </summary>
        Private callIDField As Integer
        
        '''<remarks/>
        Public Property callID() As Integer
            Get
                Return Me.callIDField
            End Get
            Set
                Me.callIDField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDHeld
        Inherits Object
        
        ''' <summary>
        ''' Same shape as UDCallClear; only the class tells a hold event apart from the others with
        ''' these three members.
        ''' </summary>
        Private agentIndexField As Integer
        
        Private callIDField As Integer
        
        Private statusReasonField As Integer
        
        '''<remarks/>
        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property callID() As Integer
            Get
                Return Me.callIDField
            End Get
            Set
                Me.callIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property statusReason() As Integer
            Get
                Return Me.statusReasonField
            End Get
            Set
                Me.statusReasonField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDUpdateCallDataDef
        Inherits Object
        
        ''' <summary>
        ''' Pairs a UDNotifyCallDataDef object with its field array and a separate Integer id. The
        ''' id is not read from the object, so the two can disagree.
        ''' </summary>
        Private callDataDefField As UDNotifyCallDataDef
        
        Private callDataDefFieldsField() As UDNotifyCallDataDefFields
        
        Private callDataDefIdField As Integer
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property callDataDef() As UDNotifyCallDataDef
            Get
                Return Me.callDataDefField
            End Get
            Set
                Me.callDataDefField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property callDataDefFields() As UDNotifyCallDataDefFields()
            Get
                ' Uses the same UDNotifyCallDataDefFields array type as
                ' UDUpdateService.callDataDefFields, so code that processes one can take either;
                ' Nothing versus an empty array matters here in the same way.
                Return Me.callDataDefFieldsField
            End Get
            Set
                Me.callDataDefFieldsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property callDataDefId() As Integer
            Get
                Return Me.callDataDefIdField
            End Get
            Set
                Me.callDataDefIdField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDCallReleasedXferred
        Inherits Object
        
        ''' <summary>
        ''' Another three-Integer event with the same members as UDCallClear. Code that copies
        ''' between these classes must copy each member, since they share no base class.
        ''' </summary>
        Private agentIndexField As Integer
        
        Private callIDField As Integer
        
        Private statusReasonField As Integer
        
        '''<remarks/>
        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property callID() As Integer
            Get
                Return Me.callIDField
            End Get
            Set
                Me.callIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property statusReason() As Integer
            Get
                Return Me.statusReasonField
            End Get
            Set
                Me.statusReasonField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class UDDialing
        Inherits Object
        
        ''' <summary>
        ''' Same members and defaults as UDHeld; a default instance reports agent 0, call 0 and
        ''' reason 0.
        ''' </summary>
        Private agentIndexField As Integer
        
        Private callIDField As Integer
        
        Private statusReasonField As Integer
        
        '''<remarks/>
        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property callID() As Integer
            Get
                Return Me.callIDField
            End Get
            Set
                Me.callIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property statusReason() As Integer
            Get
                Return Me.statusReasonField
            End Get
            Set
                Me.statusReasonField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Public Class AgentEvent
        Inherits Object
        
        ''' <summary>
        ''' The outer record for an agent event: a string agent id, an Integer agent index, an event
        ''' number and description, a 64-bit timestamp, and an Object payload that can hold any
        ''' serializable type.
        ''' </summary>
        Private agentIdField As String
        
        ''' <summary>
        ''' agentId (String) and agentIndex (Integer) are two separate ways of naming the agent;
        ''' neither is derived from the other.
        ''' </summary>
        Private agentIndexField As Integer
        
        Private eventDescriptionField As String
        
        Private eventIdField As Integer
        
        ''' <summary>
        ''' eventTimestamp is a Long and travels as xsd:long. This class does not convert it to a
        ''' DateTime, and its unit is not fixed here.
        ''' </summary>
        Private eventTimestampField As Long
        
        ''' <summary>
        ''' Declared as Object, so the SOAP-encoded serializer writes the value with an xsi:type
        ''' attribute naming its runtime type. Serializing a payload of a type the serializer was
        ''' not told about throws InvalidOperationException.
        ''' </summary>
        Private payloadField As Object
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property agentId() As String
            Get
                Return Me.agentIdField
            End Get
            Set
                Me.agentIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property eventDescription() As String
            Get
                Return Me.eventDescriptionField
            End Get
            Set
                Me.eventDescriptionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property eventId() As Integer
            Get
                ' eventId is an Integer passed through as received. Mapping it to a particular
                ' payload class is not done here; readers must rely on payload's runtime type.
                Return Me.eventIdField
            End Get
            Set
                Me.eventIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property eventTimestamp() As Long
            Get
                Return Me.eventTimestampField
            End Get
            Set
                Me.eventTimestampField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property payload() As Object
            Get
                ' Returns Object, so a reader must test the runtime type before use, for example
                ' TryCast(evt.payload, UDScreenPop), which yields Nothing when the payload is
                ' another class or nil.
                Return Me.payloadField
            End Get
            Set
                Me.payloadField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class registerAlertEventSubscriberCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The raw result array handed in when the asynchronous call completes; Result reads
        ''' element 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend limits construction to code in the same assembly, so callers receive these
        ''' arguments from the completion event and never build them.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Passes exception, cancelled and userState to AsyncCompletedEventArgs, which exposes
            ' them as Error, Cancelled and UserState and uses them in RaiseExceptionIfNecessary.
            MyBase.New(exception, cancelled, userState)
            ' Stores the array reference as given, not a copy, so Result reflects the array's
            ' contents at the moment it is read.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                ' Throws before any result is read: a TargetInvocationException wrapping Error if
                ' the call failed, otherwise an InvalidOperationException if it was cancelled.
                ' Every read of Result repeats the check.
                Me.RaiseExceptionIfNecessary
                ' Converts element 0 with CInt and ignores any further elements. A boxed 42 gives
                ' 42, a string "7" converts to 7, and a Nothing element gives 0.
                Return CInt(Me.results(0))
            End Get
        End Property
    End Class
    
End Namespace
