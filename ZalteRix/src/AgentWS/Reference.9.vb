' Defines plain data carriers that the System.Xml serializer maps to and from SOAP-encoded
' elements. Each class only stores private fields behind public get/set properties, with no logic,
' validation or shared state, so every rule about a value lives in the code that fills or reads
' it. On output, each public property is written as an element named after that property. On
' input, an instance is built through the implicit parameterless constructor and its setters are
' called. UDDisposition and UDConsultIn also hold a UDCallInfoUserDefinedIn object, so serializing
' either one walks that type too, while Option Strict forces every narrowing conversion into these
' typed properties to be explicit.
Option Strict On
Option Explicit On


Namespace AgentWS
    
    ''' <summary>
    ''' Every class below carries the same attribute set. Serializable lets runtime serialization
    ''' store the private fields by name. DebuggerStepThrough makes the debugger skip over the
    ''' accessors. DesignerCategory("code") keeps the IDE from opening the class in a designer.
    ''' SoapType places the encoded type name in one shared namespace, so type names must stay
    ''' unique within that namespace for the serializer to map them. This class holds four
    ''' independent Integers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDForwardEmailSent
        
        ''' <summary>
        ''' An Integer field starts at 0. There is no companion Specified member, so the serializer
        ''' always writes it. A receiver therefore cannot tell an id that was never set from a real
        ''' id of 0.
        ''' </summary>
        Private callIdField As Integer
        
        ''' <summary>
        ''' Because runtime serialization stores private fields by name, renaming a backing field
        ''' affects that path even when the public property keeps its name.
        ''' </summary>
        Private forwardTypeField As Integer
        
        Private messageIdField As Integer
        
        Private queueIdField As Integer
        
        ''' <summary>
        ''' The property name, including its letter case, becomes the XML element name. Renaming
        ''' callId to CallId still compiles the same in Visual Basic, because identifiers ignore
        ''' case there, but XML names are case-sensitive, so the wire format changes.
        ''' </summary>
        Public Property callId() As Integer
            Get
                Return Me.callIdField
            End Get
            Set
                Me.callIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any Integer is accepted here. The class keeps no list of allowed forward types and does
        ''' no range check, so negative or unknown codes pass through unchanged.
        ''' </summary>
        Public Property forwardType() As Integer
            Get
                Return Me.forwardTypeField
            End Get
            Set
                Me.forwardTypeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' messageId and queueId are stored independently of callId. Nothing in the class ties the
        ''' three ids together or checks that they refer to the same item.
        ''' </summary>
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
    
    ''' <summary>
    ''' Carries an Integer RSTid with a name string and a description string. Only the two strings
    ''' can be sent as nil.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDRecStoreType
        
        ''' <summary>
        ''' A String field starts as Nothing, not as an empty string. Because the property is marked
        ''' IsNullable, an unset name goes out as a nil element rather than as an empty one.
        ''' </summary>
        Private rSTNameField As String
        
        Private rSTdescField As String
        
        Private rSTidField As Integer
        
        ''' <summary>
        ''' With IsNullable:=True, the serializer writes a Nothing value as an element marked nil,
        ''' and reading such an element back yields Nothing. Code that consumes a received instance
        ''' must test for Nothing before calling string methods on it.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property RSTName() As String
            Get
                Return Me.rSTNameField
            End Get
            Set
                Me.rSTNameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The element name keeps this exact mix of capital and lower-case letters, so any code
        ''' that matches elements by name must use the same casing.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property RSTdesc() As String
            Get
                Return Me.rSTdescField
            End Get
            Set
                Me.rSTdescField = value
            End Set
        End Property
        
        ''' <summary>
        ''' There is no IsNullable on this property because an Integer can never be Nothing. The
        ''' value is always present on the wire, as 0 when unset.
        ''' </summary>
        Public Property RSTid() As Integer
            Get
                Return Me.rSTidField
            End Get
            Set
                Me.rSTidField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Pairs a site id with a description. Only the description can be nil on the wire, and an
    ''' empty description string is sent as an empty element rather than as nil.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDSite
        
        Private siteDescriptionField As String
        
        Private siteIdField As Integer
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property siteDescription() As String
            Get
                Return Me.siteDescriptionField
            End Get
            Set
                Me.siteDescriptionField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A freshly created UDSite sends siteId 0 unless a caller assigns it, since 0 is both the
        ''' default and an ordinary Integer value.
        ''' </summary>
        Public Property siteId() As Integer
            Get
                Return Me.siteIdField
            End Get
            Set
                Me.siteIdField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds two Integer codes, an agent index, a start and end pair, and a free-text value, all
    ''' exactly as the caller supplies them. The dates are plain strings, so the class neither
    ''' parses them nor checks that startDate comes before endDate.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDExclude
        
        Private iAppIdField As Integer
        
        Private iTypeField As Integer
        
        ''' <summary>
        ''' agentIndex is a plain Integer with no bounds, so a negative index or one past any list
        ''' size is stored and sent as given.
        ''' </summary>
        Private agentIndexField As Integer
        
        ''' <summary>
        ''' Because the dates are strings, their format and time zone are whatever the caller
        ''' writes. Comparing two of them as text orders them by characters, not by time, so "9"
        ''' sorts after "10".
        ''' </summary>
        Private endDateField As String
        
        Private startDateField As String
        
        Private valueField As String
        
        Public Property IAppId() As Integer
            Get
                Return Me.iAppIdField
            End Get
            Set
                Me.iAppIdField = value
            End Set
        End Property
        
        Public Property IType() As Integer
            Get
                Return Me.iTypeField
            End Get
            Set
                Me.iTypeField = value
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
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property endDate() As String
            Get
                Return Me.endDateField
            End Get
            Set
                Me.endDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property startDate() As String
            Get
                Return Me.startDateField
            End Get
            Set
                Me.startDateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Inside the Set block, the name value refers to the setter's implicit parameter, which
        ''' hides this property. The assignment therefore stores the incoming value and does not
        ''' read the property. The element on the wire is also named value.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property value() As String
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Pairs a call id with a phone number string. The number is not validated or normalized here,
    ''' so spaces, symbols or an empty string reach the serializer unchanged.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDChatDialRequest
        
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
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property phoneNumber() As String
            Get
                Return Me.phoneNumberField
            End Get
            Set
                Me.phoneNumberField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Carries a url together with a separate urlLength, plus an entity code and an entity name.
    ''' The class never derives any of these values from the others.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDChatEntityPushURL
        
        Private callIdField As Integer
        
        Private entityField As Integer
        
        Private entityNameField As String
        
        ''' <summary>
        ''' Any text is accepted as the url. The serializer escapes characters such as ampersand and
        ''' less-than, as it does for every string, but the class itself does not parse or check the
        ''' address.
        ''' </summary>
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
        
        ''' <summary>
        ''' entity is an Integer code and entityName is a separate string. The class keeps no
        ''' mapping between the two, so they can disagree without any error.
        ''' </summary>
        Public Property entity() As Integer
            Get
                Return Me.entityField
            End Get
            Set
                Me.entityField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property entityName() As String
            Get
                Return Me.entityNameField
            End Get
            Set
                Me.entityNameField = value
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
        ''' urlLength is not computed from url. If url is set to a 20-character string and urlLength
        ''' is never assigned, the receiver gets urlLength 0 beside a 20-character url.
        ''' </summary>
        Public Property urlLength() As Integer
            Get
                Return Me.urlLengthField
            End Get
            Set
                Me.urlLengthField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Has the same shape as UDChatEntityPushURL, with text in place of url. The same rule applies:
    ''' text and textLength are stored independently and never reconciled.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDChatEntitySendText
        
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
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property entityName() As String
            Get
                Return Me.entityNameField
            End Get
            Set
                Me.entityNameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The text travels as a nullable string. Line breaks and markup characters are kept as
        ''' content and escaped by the serializer, not stripped.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property text() As String
            Get
                Return Me.textField
            End Get
            Set
                Me.textField = value
            End Set
        End Property
        
        ''' <summary>
        ''' If a caller fills this from text.Length, note that String.Length counts UTF-16 code
        ''' units. A character outside the Basic Multilingual Plane therefore adds 2, not 1.
        ''' </summary>
        Public Property textLength() As Integer
            Get
                Return Me.textLengthField
            End Get
            Set
                Me.textLengthField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Wraps a single Integer array. The array is the only content, so a Nothing array means the
    ''' whole list is absent.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDChatEntityList
        
        ''' <summary>
        ''' Arrays are reference types, and the getter returns the stored array itself. A caller
        ''' that changes an element after assigning the array changes what will be serialized later.
        ''' </summary>
        Private entitiesField() As Integer
        
        ''' <summary>
        ''' IsNullable covers the array as a whole. Nothing is sent as nil, while an array with zero
        ''' elements is sent as an empty array, so the receiver can tell the two cases apart. The
        ''' Integer elements themselves can never be nil.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property entities() As Integer()
            Get
                Return Me.entitiesField
            End Get
            Set
                Me.entitiesField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Pairs a call id with a text string. Unlike UDChatEntitySendText, it has no length field, so
    ''' the string is the only measure of the message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDChatMessage
        
        ''' <summary>
        ''' Like the other call id fields, this one always serializes, and an unset value arrives as
        ''' 0.
        ''' </summary>
        Private callIdField As Integer
        
        Private textField As String
        
        Public Property callId() As Integer
            Get
                Return Me.callIdField
            End Get
            Set
                Me.callIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property text() As String
            Get
                Return Me.textField
            End Get
            Set
                Me.textField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' The largest carrier here has 32 independent values, 20 Integers and 12 Strings. No field is
    ''' computed from another, and no combination is checked, so the caller is responsible for
    ''' keeping related values consistent.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDRecorderData
        
        ''' <summary>
        ''' VCI and VPI keep their capitalised names on the wire. They are plain Integers with no
        ''' relation enforced between them.
        ''' </summary>
        Private vCIField As Integer
        
        Private vPIField As Integer
        
        Private agentIdField As String
        
        Private agentStationField As String
        
        ''' <summary>
        ''' audio_f, dualRec_f and video_f are Integers, not Booleans, so any number, not only 0 and
        ''' 1, can be stored and sent. Under Option Strict, assigning a Boolean to them needs an
        ''' explicit conversion.
        ''' </summary>
        Private audio_fField As Integer
        
        Private bitsPerSampleField As Integer
        
        ''' <summary>
        ''' This field is spelled callID here but callId in several other classes. Visual Basic
        ''' treats both spellings as one identifier, yet the serialized element names differ, so
        ''' copying values between classes by element name needs care.
        ''' </summary>
        Private callIDField As Integer
        
        Private custNameField As String
        
        Private dualRec_fField As Integer
        
        ''' <summary>
        ''' duration and startPosition are bare Integers with no unit attached by this class.
        ''' Nothing stops startPosition from being larger than duration, or either one from being
        ''' negative.
        ''' </summary>
        Private durationField As Integer
        
        ''' <summary>
        ''' fileName is free text. The class does not check path characters, extensions or whether
        ''' the name matches fileTypeId.
        ''' </summary>
        Private fileNameField As String
        
        Private fileTypeIdField As Integer
        
        ''' <summary>
        ''' key1, key2 and key3 are three independent nullable strings. Any of them may be Nothing
        ''' while the others are set.
        ''' </summary>
        Private key1Field As String
        
        Private key2Field As String
        
        Private key3Field As String
        
        ''' <summary>
        ''' lastUpdateDt is a string, so no date parsing happens here, and an unset value is sent as
        ''' nil rather than as a default date.
        ''' </summary>
        Private lastUpdateDtField As String
        
        Private monitorClassIdField As Integer
        
        Private phone1Field As String
        
        ''' <summary>
        ''' recStoreId is an Integer, and RSTid in UDRecStoreType is also an Integer. The class
        ''' itself does not check that a matching store exists.
        ''' </summary>
        Private recStoreIdField As Integer
        
        Private recordFormatIdField As Integer
        
        Private recordRateField As Integer
        
        Private recorderIdField As String
        
        Private recorderStationField As String
        
        Private recordingIndexField As Integer
        
        Private recordingTypeIdField As Integer
        
        Private requestTypeField As Integer
        
        ''' <summary>
        ''' samplingRate, recordRate and bitsPerSample are stored separately and never
        ''' cross-checked. Inconsistent combinations pass through to the receiver unchanged.
        ''' </summary>
        Private samplingRateField As Integer
        
        ''' <summary>
        ''' There is no auto-increment here. seqNumber keeps whatever the caller sets, and it is 0
        ''' in a new instance.
        ''' </summary>
        Private seqNumberField As Integer
        
        Private serviceIdField As Integer
        
        Private startPositionField As Integer
        
        ''' <summary>
        ''' status is free text rather than an Integer code, so the class imposes no fixed set of
        ''' values, and Nothing is sent as nil.
        ''' </summary>
        Private statusField As String
        
        Private video_fField As Integer
        
        Public Property VCI() As Integer
            Get
                Return Me.vCIField
            End Get
            Set
                Me.vCIField = value
            End Set
        End Property
        
        Public Property VPI() As Integer
            Get
                Return Me.vPIField
            End Get
            Set
                Me.vPIField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property agentId() As String
            Get
                Return Me.agentIdField
            End Get
            Set
                Me.agentIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property agentStation() As String
            Get
                Return Me.agentStationField
            End Get
            Set
                Me.agentStationField = value
            End Set
        End Property
        
        Public Property audio_f() As Integer
            Get
                Return Me.audio_fField
            End Get
            Set
                Me.audio_fField = value
            End Set
        End Property
        
        Public Property bitsPerSample() As Integer
            Get
                Return Me.bitsPerSampleField
            End Get
            Set
                Me.bitsPerSampleField = value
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
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property custName() As String
            Get
                Return Me.custNameField
            End Get
            Set
                Me.custNameField = value
            End Set
        End Property
        
        Public Property dualRec_f() As Integer
            Get
                Return Me.dualRec_fField
            End Get
            Set
                Me.dualRec_fField = value
            End Set
        End Property
        
        Public Property duration() As Integer
            Get
                Return Me.durationField
            End Get
            Set
                Me.durationField = value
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
        
        Public Property fileTypeId() As Integer
            Get
                Return Me.fileTypeIdField
            End Get
            Set
                Me.fileTypeIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property key1() As String
            Get
                Return Me.key1Field
            End Get
            Set
                Me.key1Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property key2() As String
            Get
                Return Me.key2Field
            End Get
            Set
                Me.key2Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property key3() As String
            Get
                Return Me.key3Field
            End Get
            Set
                Me.key3Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property lastUpdateDt() As String
            Get
                Return Me.lastUpdateDtField
            End Get
            Set
                Me.lastUpdateDtField = value
            End Set
        End Property
        
        Public Property monitorClassId() As Integer
            Get
                Return Me.monitorClassIdField
            End Get
            Set
                Me.monitorClassIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property phone1() As String
            Get
                Return Me.phone1Field
            End Get
            Set
                Me.phone1Field = value
            End Set
        End Property
        
        Public Property recStoreId() As Integer
            Get
                Return Me.recStoreIdField
            End Get
            Set
                Me.recStoreIdField = value
            End Set
        End Property
        
        Public Property recordFormatId() As Integer
            Get
                Return Me.recordFormatIdField
            End Get
            Set
                Me.recordFormatIdField = value
            End Set
        End Property
        
        Public Property recordRate() As Integer
            Get
                Return Me.recordRateField
            End Get
            Set
                Me.recordRateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property recorderId() As String
            Get
                Return Me.recorderIdField
            End Get
            Set
                Me.recorderIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property recorderStation() As String
            Get
                Return Me.recorderStationField
            End Get
            Set
                Me.recorderStationField = value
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
        
        Public Property recordingTypeId() As Integer
            Get
                Return Me.recordingTypeIdField
            End Get
            Set
                Me.recordingTypeIdField = value
            End Set
        End Property
        
        Public Property requestType() As Integer
            Get
                Return Me.requestTypeField
            End Get
            Set
                Me.requestTypeField = value
            End Set
        End Property
        
        Public Property samplingRate() As Integer
            Get
                Return Me.samplingRateField
            End Get
            Set
                Me.samplingRateField = value
            End Set
        End Property
        
        Public Property seqNumber() As Integer
            Get
                Return Me.seqNumberField
            End Get
            Set
                Me.seqNumberField = value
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
        
        Public Property startPosition() As Integer
            Get
                Return Me.startPositionField
            End Get
            Set
                Me.startPositionField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property status() As String
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        Public Property video_f() As Integer
            Get
                Return Me.video_fField
            End Get
            Set
                Me.video_fField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Pairs a call id with a digits string. The string is not limited to numeric characters, so
    ''' letters, symbols or an empty string pass through as given.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDDigits
        
        Private callIdField As Integer
        
        Private digitsField As String
        
        Public Property callId() As Integer
            Get
                Return Me.callIdField
            End Get
            Set
                Me.callIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Keeping digits as a string preserves leading zeros. For example, "007" would become 7 if
        ''' converted to an Integer.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property digits() As String
            Get
                Return Me.digitsField
            End Get
            Set
                Me.digitsField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A generic request shape with one funcCode, ten Integer parameters and four String
    ''' parameters, all independent. The class gives the parameters no meaning for any particular
    ''' code, so which ones a given funcCode uses is decided outside this class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDUpdateRequest
        
        ''' <summary>
        ''' Unused parameters are still serialized. All ten Integers always go out, as 0 when unset,
        ''' while unset sparm strings go out as nil.
        ''' </summary>
        Private funcCodeField As Integer
        
        Private parm1Field As Integer
        
        ''' <summary>
        ''' parm10 sits between parm1 and parm2 because the members are listed in text order. Look
        ''' up a parameter by name rather than by its position in the class.
        ''' </summary>
        Private parm10Field As Integer
        
        Private parm2Field As Integer
        
        Private parm3Field As Integer
        
        Private parm4Field As Integer
        
        Private parm5Field As Integer
        
        Private parm6Field As Integer
        
        Private parm7Field As Integer
        
        Private parm8Field As Integer
        
        Private parm9Field As Integer
        
        ''' <summary>
        ''' The string parameters are numbered 1 to 4 separately from the Integer parm1 to parm10.
        ''' So sparm1 and parm1 are two unrelated slots.
        ''' </summary>
        Private sparm1Field As String
        
        Private sparm2Field As String
        
        Private sparm3Field As String
        
        Private sparm4Field As String
        
        ''' <summary>
        ''' funcCode is unchecked, so an unknown code is sent as readily as a known one.
        ''' </summary>
        Public Property funcCode() As Integer
            Get
                Return Me.funcCodeField
            End Get
            Set
                Me.funcCodeField = value
            End Set
        End Property
        
        Public Property parm1() As Integer
            Get
                Return Me.parm1Field
            End Get
            Set
                Me.parm1Field = value
            End Set
        End Property
        
        Public Property parm10() As Integer
            Get
                Return Me.parm10Field
            End Get
            Set
                Me.parm10Field = value
            End Set
        End Property
        
        Public Property parm2() As Integer
            Get
                Return Me.parm2Field
            End Get
            Set
                Me.parm2Field = value
            End Set
        End Property
        
        Public Property parm3() As Integer
            Get
                Return Me.parm3Field
            End Get
            Set
                Me.parm3Field = value
            End Set
        End Property
        
        Public Property parm4() As Integer
            Get
                Return Me.parm4Field
            End Get
            Set
                Me.parm4Field = value
            End Set
        End Property
        
        Public Property parm5() As Integer
            Get
                Return Me.parm5Field
            End Get
            Set
                Me.parm5Field = value
            End Set
        End Property
        
        Public Property parm6() As Integer
            Get
                Return Me.parm6Field
            End Get
            Set
                Me.parm6Field = value
            End Set
        End Property
        
        Public Property parm7() As Integer
            Get
                Return Me.parm7Field
            End Get
            Set
                Me.parm7Field = value
            End Set
        End Property
        
        Public Property parm8() As Integer
            Get
                Return Me.parm8Field
            End Get
            Set
                Me.parm8Field = value
            End Set
        End Property
        
        Public Property parm9() As Integer
            Get
                Return Me.parm9Field
            End Get
            Set
                Me.parm9Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property sparm1() As String
            Get
                Return Me.sparm1Field
            End Get
            Set
                Me.sparm1Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property sparm2() As String
            Get
                Return Me.sparm2Field
            End Get
            Set
                Me.sparm2Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property sparm3() As String
            Get
                Return Me.sparm3Field
            End Get
            Set
                Me.sparm3Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property sparm4() As String
            Get
                Return Me.sparm4Field
            End Get
            Set
                Me.sparm4Field = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A single pair of a name string and a value string. When several instances are used together,
    ''' nothing in the class prevents two of them from having the same name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDProperty
        
        Private nameField As String
        
        Private valueField As String
        
        ''' <summary>
        ''' Both members are nullable, so a pair can travel with a nil name, a nil value or both.
        ''' Consumers must handle each case.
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
        
        ''' <summary>
        ''' As in UDExclude, inside the setter the name value is the implicit parameter, not this
        ''' property, so the assignment stores the new value.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property value() As String
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Pairs a call id with an Integer command type. Any Integer is accepted as the command type,
    ''' with no list of valid values.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDScreenRecorderData
        
        Private callIdField As Integer
        
        Private commandTypeField As Integer
        
        Public Property callId() As Integer
            Get
                Return Me.callIdField
            End Get
            Set
                Me.callIdField = value
            End Set
        End Property
        
        Public Property commandType() As Integer
            Get
                Return Me.commandTypeField
            End Get
            Set
                Me.commandTypeField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds two call ids. Nothing checks that callIdTo differs from callId or that either one is
    ''' nonzero.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDFocus
        
        Private callIdField As Integer
        
        Private callIdToField As Integer
        
        Public Property callId() As Integer
            Get
                Return Me.callIdField
            End Get
            Set
                Me.callIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A new instance has callIdTo 0. Because Integers always serialize, the receiver sees 0
        ''' rather than a missing element when the value is unset.
        ''' </summary>
        Public Property callIdTo() As Integer
            Get
                Return Me.callIdToField
            End Get
            Set
                Me.callIdToField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds a user id and a session id as strings, a workgroup id and a session type as Integers,
    ''' and a sipURI string. The URI is stored as text and never parsed here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDKWInfo
        
        ''' <summary>
        ''' KWUserId is a String while KWWorkGroupId is an Integer. Under Option Strict, moving a
        ''' value between these two kinds of id needs an explicit conversion such as CInt or CStr.
        ''' </summary>
        Private kWUserIdField As String
        
        Private kWWorkGroupIdField As Integer
        
        Private sessionIdField As String
        
        Private sessionTypeField As Integer
        
        Private sipURIField As String
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property KWUserId() As String
            Get
                Return Me.kWUserIdField
            End Get
            Set
                Me.kWUserIdField = value
            End Set
        End Property
        
        Public Property KWWorkGroupId() As Integer
            Get
                Return Me.kWWorkGroupIdField
            End Get
            Set
                Me.kWWorkGroupIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property sessionId() As String
            Get
                Return Me.sessionIdField
            End Get
            Set
                Me.sessionIdField = value
            End Set
        End Property
        
        Public Property sessionType() As Integer
            Get
                Return Me.sessionTypeField
            End Get
            Set
                Me.sessionTypeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' sipURI is accepted as any string, including Nothing, which is sent as nil, and an empty
        ''' string, which is sent as an empty element.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property sipURI() As String
            Get
                Return Me.sipURIField
            End Get
            Set
                Me.sipURIField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds three Integers: an assistance type, a call id and a notify type. None of them is
    ''' range-checked.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDEmailNotify
        
        Private assistanceTypeField As Integer
        
        ''' <summary>
        ''' The callID spelling here matches UDRecorderData but not UDChatURL, which affects the
        ''' element name, not Visual Basic code.
        ''' </summary>
        Private callIDField As Integer
        
        Private notifyTypeField As Integer
        
        Public Property assistanceType() As Integer
            Get
                Return Me.assistanceTypeField
            End Get
            Set
                Me.assistanceTypeField = value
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
        
        Public Property notifyType() As Integer
            Get
                Return Me.notifyTypeField
            End Get
            Set
                Me.notifyTypeField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Pairs a call id with a url. Unlike UDChatEntityPushURL, it carries no length field, so only
    ''' the string itself is sent.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDChatURL
        
        Private callIdField As Integer
        
        Private urlField As String
        
        Public Property callId() As Integer
            Get
                Return Me.callIdField
            End Get
            Set
                Me.callIdField = value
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
    End Class
    
    ''' <summary>
    ''' Bundles connection details: an IP address kept as a string, a port kept as an Integer, plus
    ''' names and ids. The class neither parses the IP nor limits the port to 0–65535, so a port of
    ''' 70000 is stored and sent unchanged.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDChatConnect
        
        Private callIdField As Integer
        
        Private chatserverCSLPortField As Integer
        
        Private chatserverIPField As String
        
        Private entityTypeField As Integer
        
        ''' <summary>
        ''' firstName and lastName are independent, so either one may be Nothing, and therefore nil,
        ''' while the other is set.
        ''' </summary>
        Private firstNameField As String
        
        Private lastNameField As String
        
        Private serviceIdField As Integer
        
        Public Property callId() As Integer
            Get
                Return Me.callIdField
            End Get
            Set
                Me.callIdField = value
            End Set
        End Property
        
        Public Property chatserverCSLPort() As Integer
            Get
                Return Me.chatserverCSLPortField
            End Get
            Set
                Me.chatserverCSLPortField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property chatserverIP() As String
            Get
                Return Me.chatserverIPField
            End Get
            Set
                Me.chatserverIPField = value
            End Set
        End Property
        
        ''' <summary>
        ''' entityType and serviceId are unconstrained Integers that default to 0 like every other
        ''' Integer here.
        ''' </summary>
        Public Property entityType() As Integer
            Get
                Return Me.entityTypeField
            End Get
            Set
                Me.entityTypeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property firstName() As String
            Get
                Return Me.firstNameField
            End Get
            Set
                Me.firstNameField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property lastName() As String
            Get
                Return Me.lastNameField
            End Get
            Set
                Me.lastNameField = value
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
    End Class
    
    ''' <summary>
    ''' Mixes Integer, String, Boolean and a nested object. The Boolean flags start as False and,
    ''' having no Specified member, are always sent, so an unset flag reads as False on the other
    ''' side.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDDisposition
        
        Private iDispositionField As Integer
        
        Private iTypeField As Integer
        
        Private sDispositionField As String
        
        ''' <summary>
        ''' callBackFlag, saleFlag and wrapRequiredFlag are independent. The class allows any
        ''' combination, including all three being True.
        ''' </summary>
        Private callBackFlagField As Boolean
        
        Private callIdField As Integer
        
        Private nextCallIdField As Integer
        
        Private saleFlagField As Boolean
        
        ''' <summary>
        ''' Holds a reference, not a copy. The getter returns the same instance that was assigned,
        ''' so later changes to that object show up when this disposition is serialized.
        ''' </summary>
        Private updatedCallInfoUserDefinedField As UDCallInfoUserDefinedIn
        
        Private wrapRequiredFlagField As Boolean
        
        Public Property IDisposition() As Integer
            Get
                Return Me.iDispositionField
            End Get
            Set
                Me.iDispositionField = value
            End Set
        End Property
        
        Public Property IType() As Integer
            Get
                Return Me.iTypeField
            End Get
            Set
                Me.iTypeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' SDisposition and IDisposition are stored separately. Nothing derives the string from the
        ''' Integer or checks that they agree.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property SDisposition() As String
            Get
                Return Me.sDispositionField
            End Get
            Set
                Me.sDispositionField = value
            End Set
        End Property
        
        Public Property callBackFlag() As Boolean
            Get
                Return Me.callBackFlagField
            End Get
            Set
                Me.callBackFlagField = value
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
        
        ''' <summary>
        ''' nextCallId is not tied to callId. It may equal callId, be 0, or name any other call.
        ''' </summary>
        Public Property nextCallId() As Integer
            Get
                Return Me.nextCallIdField
            End Get
            Set
                Me.nextCallIdField = value
            End Set
        End Property
        
        Public Property saleFlag() As Boolean
            Get
                Return Me.saleFlagField
            End Get
            Set
                Me.saleFlagField = value
            End Set
        End Property
        
        ''' <summary>
        ''' When no nested object is assigned, this property stays Nothing and is sent as nil. A
        ''' receiver must check for Nothing before reading its members.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property updatedCallInfoUserDefined() As UDCallInfoUserDefinedIn
            Get
                Return Me.updatedCallInfoUserDefinedField
            End Get
            Set
                Me.updatedCallInfoUserDefinedField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This flag is a Boolean here, while UDCall has an Integer flag of the same name. Under
        ''' Option Strict, CInt(True) is needed to go from this one to that one, and it yields -1,
        ''' not 1.
        ''' </summary>
        Public Property wrapRequiredFlag() As Boolean
            Get
                Return Me.wrapRequiredFlagField
            End Get
            Set
                Me.wrapRequiredFlagField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Wraps a single query string that is sent verbatim. Apart from the XML escaping the
    ''' serializer applies to any string, no quoting or escaping is done here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDExternalRouteIn
        
        Private strQueryField As String
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property strQuery() As String
            Get
                Return Me.strQueryField
            End Get
            Set
                Me.strQueryField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds only a call id, so a new UDParm sends callId 0 unless one is assigned.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDParm
        
        Private callIdField As Integer
        
        Public Property callId() As Integer
            Get
                Return Me.callIdField
            End Get
            Set
                Me.callIdField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Describes a consult with flags, ids, a phone number, a user id and a nested user-defined
    ''' object. The class does not choose between phoneNumber, serviceID, externalRouteID and
    ''' userID, so any combination of them may be set.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDConsultIn
        
        ''' <summary>
        ''' blindXferFlag is an Integer rather than a Boolean, so values other than 0 and 1 are
        ''' stored and sent as given.
        ''' </summary>
        Private blindXferFlagField As Integer
        
        Private callIDField As Integer
        
        Private consultTypeField As Integer
        
        ''' <summary>
        ''' externalRouteID and serviceID default to 0 and are always sent, so a receiver sees 0 for
        ''' either one when it is unused.
        ''' </summary>
        Private externalRouteIDField As Integer
        
        Private phoneNumberField As String
        
        Private serviceIDField As Integer
        
        ''' <summary>
        ''' The nested object is shared by reference with whatever the caller assigned. A nested
        ''' object set to Nothing goes out as nil because its property is marked IsNullable.
        ''' </summary>
        Private userDefinedDataField As UDCallInfoUserDefinedIn
        
        Private userIDField As String
        
        Public Property blindXferFlag() As Integer
            Get
                Return Me.blindXferFlagField
            End Get
            Set
                Me.blindXferFlagField = value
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
        
        Public Property consultType() As Integer
            Get
                Return Me.consultTypeField
            End Get
            Set
                Me.consultTypeField = value
            End Set
        End Property
        
        Public Property externalRouteID() As Integer
            Get
                Return Me.externalRouteIDField
            End Get
            Set
                Me.externalRouteIDField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property phoneNumber() As String
            Get
                Return Me.phoneNumberField
            End Get
            Set
                Me.phoneNumberField = value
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
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property userDefinedData() As UDCallInfoUserDefinedIn
            Get
                Return Me.userDefinedDataField
            End Get
            Set
                Me.userDefinedDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' userID is a String here, while the Integer ids in this class carry an uppercase ID too.
        ''' Only the declared type decides how each one is written.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property userID() As String
            Get
                Return Me.userIDField
            End Get
            Set
                Me.userIDField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Describes an outgoing call with a call id, a route, a call type, a phone number, a service,
    ''' a user and a wrap flag. Like UDConsultIn, it does not pick one target among phoneNumber,
    ''' serviceID, externalRouteID and userID.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDCall
        
        Private callIDField As Integer
        
        Private externalRouteIDField As Integer
        
        Private makeCallTypeField As Integer
        
        Private phoneNumberField As String
        
        Private serviceIDField As Integer
        
        Private userIDField As String
        
        Private wrapRequiredFlagField As Integer
        
        Public Property callID() As Integer
            Get
                Return Me.callIDField
            End Get
            Set
                Me.callIDField = value
            End Set
        End Property
        
        Public Property externalRouteID() As Integer
            Get
                Return Me.externalRouteIDField
            End Get
            Set
                Me.externalRouteIDField = value
            End Set
        End Property
        
        ''' <summary>
        ''' makeCallType accepts any Integer. No value is checked against the other fields of the
        ''' call.
        ''' </summary>
        Public Property makeCallType() As Integer
            Get
                Return Me.makeCallTypeField
            End Get
            Set
                Me.makeCallTypeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property phoneNumber() As String
            Get
                Return Me.phoneNumberField
            End Get
            Set
                Me.phoneNumberField = value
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
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property userID() As String
            Get
                Return Me.userIDField
            End Get
            Set
                Me.userIDField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This wrap flag is an Integer, unlike the Boolean of the same name in UDDisposition. A
        ''' value copied from there with CInt(True) arrives here as -1.
        ''' </summary>
        Public Property wrapRequiredFlag() As Integer
            Get
                Return Me.wrapRequiredFlagField
            End Get
            Set
                Me.wrapRequiredFlagField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds three Integers: an agent index, a call id and a consult call id. Nothing checks that
    ''' the two call ids differ or that the index is in range.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDConferenceIn
        
        Private agentIndexField As Integer
        
        Private callIDField As Integer
        
        Private consultCallIDField As Integer
        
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
        
        ''' <summary>
        ''' consultCallID is stored independently of callID. If it is left unset, the receiver gets
        ''' 0, which is indistinguishable from a real id of 0.
        ''' </summary>
        Public Property consultCallID() As Integer
            Get
                Return Me.consultCallIDField
            End Get
            Set
                Me.consultCallIDField = value
            End Set
        End Property
    End Class
    
End Namespace
