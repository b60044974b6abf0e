' Defines plain data classes that System.Xml.Serialization maps to and from SOAP-encoded XML
' within the AgentWS namespace: agent identity, callbacks, reasons, email queues, recording
' parameters, screen monitoring, person records, node details, dial requests, an untyped object
' vector and a pair of fault types. Each class holds only private fields behind get/set
' properties, and every setter stores the value exactly as given, with no checks or side effects,
' so any validation falls to the caller or the remote side. The serializer matches types by the
' namespace in each SoapTypeAttribute together with the class name, and matches members by the
' exact public property name. Private field names never reach the XML. Strings, arrays and the one
' Nullable member whose property is marked IsNullable go out as nil when Nothing, while Integer,
' Long and Boolean members always carry a value and default to 0 or False when never set.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace AgentWS
    
    ''' <summary>
    ''' Holds an agent's login name and LDAP user id as strings, plus four Integer codes whose
    ''' meaning is set by the remote side and not checked here. The namespace in SoapTypeAttribute
    ''' is the same one used by UDCallback, UDReason, UDEmail, UDRecordingManagementParms,
    ''' UDScreenMonitor and UDKWDial, so all seven resolve under one XML namespace. Editing it here
    ''' changes only this class and leaves the others on the old value. DebuggerStepThroughAttribute
    ''' makes the debugger step over these accessors, and the same holds for every class in this
    ''' file.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDAgent
        
        ''' <summary>
        ''' Backing store for LDAPUserId. The serializer reads and writes through the property, so
        ''' renaming this private field leaves the XML unchanged, and the same is true of every
        ''' field in this file.
        ''' </summary>
        Private lDAPUserIdField As String
        
        Private agentIndexField As Integer
        
        Private agentLoginNameField As String
        
        Private clientRoleField As Integer
        
        Private initStateField As Integer
        
        Private serverTypeField As Integer
        
        ''' <summary>
        ''' IsNullable:=true makes a Nothing value go out as an element marked nil instead of being
        ''' treated as an empty string, and a nil element reads back as Nothing. Code reading a
        ''' received UDAgent therefore has to test for Nothing as well as for an empty string.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property LDAPUserId() As String
            Get
                Return Me.lDAPUserIdField
            End Get
            Set
                Me.lDAPUserIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' An Integer member can't be Nothing, so an agent created with New UDAgent and never
        ''' assigned sends 0 here. The receiver can't tell an unset index from a real index of 0.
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
        ''' The property name, including its lower-case first letter, is the element name on the
        ''' wire. XML names are case-sensitive even though VB identifiers are not, so recasing it to
        ''' AgentLoginName would stop the serializer from matching the element.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property agentLoginName() As String
            Get
                Return Me.agentLoginNameField
            End Get
            Set
                Me.agentLoginNameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any Integer is stored unchanged. No enumeration limits clientRole, so an unknown code
        ''' passes straight through to the other side.
        ''' </summary>
        Public Property clientRole() As Integer
            Get
                Return Me.clientRoleField
            End Get
            Set
                Me.clientRoleField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like clientRole, initState takes any Integer without a range check. Converting it to
        ''' Boolean with CBool would make every nonzero code True alike.
        ''' </summary>
        Public Property initState() As Integer
            Get
                Return Me.initStateField
            End Get
            Set
                Me.initStateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' serverType is another free Integer code. It defaults to 0 when not set, which is
        ''' indistinguishable from an explicit 0.
        ''' </summary>
        Public Property serverType() As Integer
            Get
                Return Me.serverTypeField
            End Get
            Set
                Me.serverTypeField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Wraps an untyped Object array under its own SOAP namespace, separate from the service types
    ''' in this file. Because the element type is Object, the serializer records each entry's
    ''' runtime type. It can handle only entries whose types it already knows, such as primitives,
    ''' strings and mapped classes, and it raises an exception for an instance of a type it was
    ''' never told about.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://xml.apache.org/xml-soap")>  _
    Public Class Vector
        
        ''' <summary>
        ''' The array is held by reference: the getter returns this same array, not a copy. Changing
        ''' an element through the returned array therefore changes this Vector's contents.
        ''' </summary>
        Private itemField() As Object
        
        ''' <summary>
        ''' Entries may be of mixed types, so code reading a deserialized Vector has to test each
        ''' element's type before casting it. Nothing here restricts what the array holds.
        ''' </summary>
        Public Property item() As Object()
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Carries a numeric fault code and a message as serializable data. It does not inherit
    ''' System.Exception, so it is read like any other returned object rather than thrown or caught.
    ''' SoapIncludeAttribute names AgentPortalException so that a member typed as ConcertoFault can
    ''' hold that subclass. The serializer then writes and reads the subclass under its own type
    ''' name; without the attribute, it would not know how to handle the derived type.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://portalcommon.concerto.com"),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(AgentPortalException))>  _
    Public Class ConcertoFault
        
        ''' <summary>
        ''' Defaults to 0 when never set, so a fault object created without a code sends 0.
        ''' </summary>
        Private concertoFaultCodeField As Integer
        
        Private concertoFaultStringField As String
        
        Public Property concertoFaultCode() As Integer
            Get
                Return Me.concertoFaultCodeField
            End Get
            Set
                Me.concertoFaultCodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A Nothing message is sent as nil, so a fault can arrive with a code and no text. Code
        ''' that displays the message needs to handle Nothing.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property concertoFaultString() As String
            Get
                Return Me.concertoFaultStringField
            End Get
            Set
                Me.concertoFaultStringField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Adds no members, so its XML body has the same two fields as ConcertoFault. Only its type
    ''' name and SOAP namespace differ, and those are what let the receiver tell it apart from a
    ''' plain ConcertoFault. Despite its name, it inherits only ConcertoFault and cannot be used
    ''' with Throw.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://AgentService.UD.concerto.com")>  _
    Public Class AgentPortalException
        Inherits ConcertoFault
    End Class
    
    ''' <summary>
    ''' Describes one person record: first and last name, user and workgroup ids, a SIP URI, a
    ''' source label, Integer arrays for document links and phone numbers, and an optional Double
    ''' relevance score. Unlike the other service classes here, every serialized member is nullable
    ''' on the wire. For the score this is done with Nullable(Of Double), so an absent score is not
    ''' confused with 0.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://AspectUnifiedIPExpertQueryServiceCommon.07.2004.schemas.datacontract.org")>  _
    Public Class Expert
        
        ''' <summary>
        ''' Both arrays in this class are stored and returned by reference. A caller that edits the
        ''' array it got from DocumentLink or PhoneNumbers edits this object's data.
        ''' </summary>
        Private documentLinkField() As Integer
        
        Private firstNameField As String
        
        Private lastNameField As String
        
        ''' <summary>
        ''' Each phone entry is an Integer, so only values from -2147483648 to 2147483647 fit. Any
        ''' number held as text must be converted by the caller before it is stored.
        ''' </summary>
        Private phoneNumbersField() As Integer
        
        ''' <summary>
        ''' Nothing means no score. Because the property is marked IsNullable, the empty case is
        ''' sent as nil rather than as 0.0.
        ''' </summary>
        Private relevanceField As System.Nullable(Of Double)
        
        ''' <summary>
        ''' The name pairs this flag with Relevance by the XmlSerializer naming convention for
        ''' presence flags. However, SoapIgnoreAttribute on its property keeps the flag itself out
        ''' of the XML, and the Relevance setter never touches it, so the two values change
        ''' independently.
        ''' </summary>
        Private relevanceFieldSpecified As Boolean
        
        Private sipUriField As String
        
        Private sourceField As String
        
        Private userIdField As String
        
        Private workgroupIdField As String
        
        ''' <summary>
        ''' A Nothing array is written as nil, whereas an empty array is written as an array with no
        ''' items. The receiver can therefore tell "not given" apart from "zero links".
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property DocumentLink() As Integer()
            Get
                Return Me.documentLinkField
            End Get
            Set
                Me.documentLinkField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property FirstName() As String
            Get
                Return Me.firstNameField
            End Get
            Set
                Me.firstNameField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property LastName() As String
            Get
                Return Me.lastNameField
            End Get
            Set
                Me.lastNameField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property PhoneNumbers() As Integer()
            Get
                Return Me.phoneNumbersField
            End Get
            Set
                Me.phoneNumbersField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The getter returns a Nullable(Of Double). Callers should check HasValue, or compare with
        ''' Nothing, before reading Value, because Value throws InvalidOperationException when no
        ''' score is present.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property Relevance() As System.Nullable(Of Double)
            Get
                Return Me.relevanceField
            End Get
            Set
                Me.relevanceField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Setting Relevance does not set this flag, and setting this flag does not clear
        ''' Relevance. Code that relies on the flag must assign both together.
        ''' </summary>
        <System.Xml.Serialization.SoapIgnoreAttribute()>  _
        Public Property RelevanceSpecified() As Boolean
            Get
                Return Me.relevanceFieldSpecified
            End Get
            Set
                Me.relevanceFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Stored as plain text. No URI parsing or format check happens, so a malformed value is
        ''' sent exactly as assigned.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property SipUri() As String
            Get
                Return Me.sipUriField
            End Get
            Set
                Me.sipUriField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Source is a free string with no fixed set of values enforced here.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property Source() As String
            Get
                Return Me.sourceField
            End Get
            Set
                Me.sourceField = value
            End Set
        End Property
        
        ''' <summary>
        ''' UserId is text here, whereas the matching id in UDKWDial is KWUserId. The element names
        ''' differ, so values must be copied between the two classes explicitly.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property UserId() As String
            Get
                Return Me.userIdField
            End Get
            Set
                Me.userIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' WorkgroupId is a String here, while UDKWDial.KWWorkGroupId is an Integer. Passing one
        ''' into the other needs an explicit conversion, such as Integer.Parse, which throws
        ''' FormatException on non-numeric text.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property WorkgroupId() As String
            Get
                Return Me.workgroupIdField
            End Get
            Set
                Me.workgroupIdField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Describes one node record: two target identifiers, a name and a number, primary and backup
    ''' provisioning server addresses with their ports, a secure-transmission setting, and site and
    ''' tenant ids. Each address is a String and each port an Integer, kept as separate pairs, so a
    ''' caller building an endpoint joins an IP and its port itself. Nothing here checks that an
    ''' address parses or that a port lies between 0 and 65535.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Tables.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class IPNIQNodeDetail
        
        ''' <summary>
        ''' Backs UCCUIPTargetSystemID. The element name comes from that upper-case property name,
        ''' not from this field.
        ''' </summary>
        Private uCCUIPTargetSystemIDField As String
        
        Private uIPTargetNameField As String
        
        Private backupProvisioningServerIPField As String
        
        Private backupProvisioningServerPortField As Integer
        
        Private nameField As String
        
        Private numberField As Integer
        
        Private primaryProvisioningServerIPField As String
        
        Private primaryProvisioningServerPortField As Integer
        
        Private secureDataTransmissionField As Integer
        
        Private siteIdField As Integer
        
        Private tenantIdField As Integer
        
        ''' <summary>
        ''' Nullable text. A node received without this identifier shows Nothing here rather than an
        ''' empty string.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property UCCUIPTargetSystemID() As String
            Get
                Return Me.uCCUIPTargetSystemIDField
            End Get
            Set
                Me.uCCUIPTargetSystemIDField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property UIPTargetName() As String
            Get
                Return Me.uIPTargetNameField
            End Get
            Set
                Me.uIPTargetNameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' IsNullable lets the backup address arrive as nil. The matching
        ''' backupProvisioningServerPort is an Integer, so it still sends 0 when no backup is set,
        ''' and code should test the address, not the port, to detect a missing backup.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property backupProvisioningServerIP() As String
            Get
                Return Me.backupProvisioningServerIPField
            End Get
            Set
                Me.backupProvisioningServerIPField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any Integer is stored. For example, 70000 is accepted even though it lies outside the 0
        ''' to 65535 port range, so range checks belong to the caller.
        ''' </summary>
        Public Property backupProvisioningServerPort() As Integer
            Get
                Return Me.backupProvisioningServerPortField
            End Get
            Set
                Me.backupProvisioningServerPortField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The element names are the lower-case words name and number. VB identifiers ignore case,
        ''' so a new member called Name or Number in this class would clash with these properties.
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
        ''' number is an Integer and defaults to 0 when not assigned.
        ''' </summary>
        Public Property number() As Integer
            Get
                Return Me.numberField
            End Get
            Set
                Me.numberField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The primary address is nullable text like the backup one. A parsed form would come from
        ''' IPAddress.TryParse in the caller, since nothing parses it here.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property primaryProvisioningServerIP() As String
            Get
                Return Me.primaryProvisioningServerIPField
            End Get
            Set
                Me.primaryProvisioningServerIPField = value
            End Set
        End Property
        
        ''' <summary>
        ''' primaryProvisioningServerPort has the same lack of range checking as the backup port.
        ''' </summary>
        Public Property primaryProvisioningServerPort() As Integer
            Get
                Return Me.primaryProvisioningServerPortField
            End Get
            Set
                Me.primaryProvisioningServerPortField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Held as Integer rather than Boolean, so any whole number is accepted and sent. CBool on
        ''' this value would treat every nonzero code alike.
        ''' </summary>
        Public Property secureDataTransmission() As Integer
            Get
                Return Me.secureDataTransmissionField
            End Get
            Set
                Me.secureDataTransmissionField = value
            End Set
        End Property
        
        ''' <summary>
        ''' siteId and tenantId share names with members of UDScreenMonitor, but the two classes are
        ''' unrelated types. Copying between them is done member by member.
        ''' </summary>
        Public Property siteId() As Integer
            Get
                Return Me.siteIdField
            End Get
            Set
                Me.siteIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Defaults to 0 when never assigned, like every Integer member here.
        ''' </summary>
        Public Property tenantId() As Integer
            Get
                Return Me.tenantIdField
            End Get
            Set
                Me.tenantIdField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds a callback record: a service id, a call id, a name, a scheduled time as text, a dial
    ''' mode, a memo, a phone number, a same-agent setting and a snooze interval in minutes. Time
    ''' values are strings and intervals are Integers, so no DateTime or TimeSpan conversion happens
    ''' in this class.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDCallback
        
        ''' <summary>
        ''' aodServiceID is a plain Integer id with no link to the other members.
        ''' </summary>
        Private aodServiceIDField As Integer
        
        Private callIDField As Integer
        
        Private callbackNameField As String
        
        ''' <summary>
        ''' dateTime is a String, not a DateTime, so the text goes onto the wire exactly as
        ''' assigned. The caller must produce the format the receiver expects, and culture-dependent
        ''' ToString output can differ between machines. Because VB names ignore case, this property
        ''' hides the System.DateTime type inside this class, so code added here must write
        ''' System.DateTime to reach the type.
        ''' </summary>
        Private dateTimeField As String
        
        ''' <summary>
        ''' dialMode takes any Integer code without validation.
        ''' </summary>
        Private dialModeField As Integer
        
        Private memoField As String
        
        Private phoneNumberField As String
        
        ''' <summary>
        ''' Held as Integer, not Boolean, so values other than 0 and 1 pass through unchanged.
        ''' </summary>
        Private returnToSameAgentField As Integer
        
        ''' <summary>
        ''' A minute count as an Integer. A TimeSpan must be converted first:
        ''' TimeSpan.FromMinutes(90).TotalMinutes gives 90.0, and CInt turns that into 90.
        ''' Fractional minutes are rounded half to even, so CInt(90.5) gives 90 and CInt(91.5) gives
        ''' 92.
        ''' </summary>
        Private snoozeTimeInMinsField As Integer
        
        Public Property aodServiceID() As Integer
            Get
                Return Me.aodServiceIDField
            End Get
            Set
                Me.aodServiceIDField = value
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
        ''' The callback name is nullable text and is sent as nil when Nothing.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property callbackName() As String
            Get
                Return Me.callbackNameField
            End Get
            Set
                Me.callbackNameField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property dateTime() As String
            Get
                Return Me.dateTimeField
            End Get
            Set
                Me.dateTimeField = value
            End Set
        End Property
        
        Public Property dialMode() As Integer
            Get
                Return Me.dialModeField
            End Get
            Set
                Me.dialModeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The memo is free text. The class sets no length limit, so any limit is enforced on the
        ''' other side.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property memo() As String
            Get
                Return Me.memoField
            End Get
            Set
                Me.memoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The phone number is a String here, unlike the Integer phone entries in Expert, so
        ''' leading characters and formatting survive as typed.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property phoneNumber() As String
            Get
                Return Me.phoneNumberField
            End Get
            Set
                Me.phoneNumberField = value
            End Set
        End Property
        
        Public Property returnToSameAgent() As Integer
            Get
                Return Me.returnToSameAgentField
            End Get
            Set
                Me.returnToSameAgentField = value
            End Set
        End Property
        
        Public Property snoozeTimeInMins() As Integer
            Get
                Return Me.snoozeTimeInMinsField
            End Get
            Set
                Me.snoozeTimeInMinsField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Pairs a reason id and description with toParkState. This is the only class here whose
    ''' serialized members include a Boolean, and that Boolean always goes out as true or false
    ''' because it cannot be Nothing.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDReason
        
        Private reasonDescriptionField As String
        
        ''' <summary>
        ''' reasonId defaults to 0, so an unset reason and a reason with id 0 look the same on the
        ''' wire.
        ''' </summary>
        Private reasonIdField As Integer
        
        ''' <summary>
        ''' Defaults to False when not assigned.
        ''' </summary>
        Private toParkStateField As Boolean
        
        ''' <summary>
        ''' The description is nullable text and may arrive as Nothing even when reasonId is set.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property reasonDescription() As String
            Get
                Return Me.reasonDescriptionField
            End Get
            Set
                Me.reasonDescriptionField = value
            End Set
        End Property
        
        Public Property reasonId() As Integer
            Get
                Return Me.reasonIdField
            End Get
            Set
                Me.reasonIdField = value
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
    ''' Holds only two Integer ids, a mail queue and a service. Both always serialize, so an object
    ''' left at its defaults sends 0 for each.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDEmail
        
        Private mailQueueIDField As Integer
        
        Private serviceIDField As Integer
        
        ''' <summary>
        ''' mailQueueID is not checked against serviceID or any other member.
        ''' </summary>
        Public Property mailQueueID() As Integer
            Get
                Return Me.mailQueueIDField
            End Get
            Set
                Me.mailQueueIDField = value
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
    ''' Gathers into one flat object the parameters named for recording work: call and party data, a
    ''' date range, file and audio format values, storage, recorder and paging values, three key
    ''' strings and twenty numbered user strings. No member is computed from or checked against
    ''' another, so a caller fills the members its request needs and the rest go out as 0 or nil.
    ''' The members are declared in text-sorted order, which is why user10 to user19 sit between
    ''' user1 and user2.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDRecordingManagementParms
        
        ''' <summary>
        ''' agent is nullable text and, like every String member of this class, is sent as nil when
        ''' Nothing.
        ''' </summary>
        Private agentField As String
        
        Private autoInitField As Integer
        
        ''' <summary>
        ''' beginMediaSeq and mediaSeq are independent Integers, and no check keeps one below the
        ''' other.
        ''' </summary>
        Private beginMediaSeqField As Integer
        
        ''' <summary>
        ''' The audio format values are unrelated Integers. For example, bitsPerSample 16 at
        ''' samplingRate 8000 works out to 16 × 8000 / 8 = 16000 bytes per second for one channel,
        ''' but no member is derived from the others, so totalBytes, fileSize and duration must each
        ''' be set explicitly.
        ''' </summary>
        Private bitsPerSampleField As Integer
        
        Private broadcastField As Integer
        
        Private callIDField As Integer
        
        Private calledPartyField As String
        
        Private callingPartyField As String
        
        Private callingPartyNameField As String
        
        Private catalogIDField As Integer
        
        Private commentField As String
        
        Private customerNameField As String
        
        ''' <summary>
        ''' The range bounds are strings next to an Integer dateRangeType. No ordering of From
        ''' before To is checked, and the text is passed on as assigned.
        ''' </summary>
        Private dateRangeFromField As String
        
        Private dateRangeToField As String
        
        Private dateRangeTypeField As Integer
        
        Private dispositionCodeField As Integer
        
        Private dnisField As String
        
        Private durationField As Integer
        
        Private encodingField As Integer
        
        Private fileFormatField As Integer
        
        Private fileNameField As String
        
        ''' <summary>
        ''' fileSize and totalBytes are Integers, so a size above 2147483647 bytes, about 2 GiB,
        ''' cannot be held. Converting a larger Long with CInt throws OverflowException.
        ''' </summary>
        Private fileSizeField As Integer
        
        Private fileSizeIdField As Integer
        
        Private fileTypeField As Integer
        
        Private greetingIdField As Integer
        
        ''' <summary>
        ''' handle and mediaRecordingsHandle are the only 64-bit members here. Assigning one to an
        ''' Integer member needs CInt, which throws OverflowException for a value such as
        ''' 3000000000.
        ''' </summary>
        Private handleField As Long
        
        Private hasVideoField As Integer
        
        Private isMergedFileField As Integer
        
        ''' <summary>
        ''' key1, key2 and key3 are independent nullable strings. None of them is required by this
        ''' class.
        ''' </summary>
        Private key1Field As String
        
        Private key2Field As String
        
        Private key3Field As String
        
        Private locationField As Integer
        
        Private mailBoxField As String
        
        Private mediaRecordingsHandleField As Long
        
        Private mediaSeqField As Integer
        
        Private mediaTypeField As Integer
        
        Private modeField As Integer
        
        Private monitorClassField As Integer
        
        ''' <summary>
        ''' Paging is described by pageNum and rowCount as separate Integers, and nothing derives an
        ''' offset from them. If pages count from 1, a caller needing the first row for pageNum 3
        ''' with rowCount 50 computes (3 - 1) × 50 = 100 itself.
        ''' </summary>
        Private numberOfRecordingsField As Integer
        
        Private pageNumField As Integer
        
        Private recFormatIDField As Integer
        
        Private recStoreIDField As Integer
        
        Private recorderField As String
        
        Private recorderIDField As Integer
        
        ''' <summary>
        ''' Backs the recordingId property. The element name is recordingId with a lower-case d,
        ''' taken from the property, so the field's different casing has no effect on the XML.
        ''' </summary>
        Private recordingIDField As Integer
        
        Private recordingManagementTypeField As Integer
        
        Private rowCountField As Integer
        
        Private samplingRateField As Integer
        
        Private samplingSizeField As Integer
        
        Private scoredField As Integer
        
        Private screenAvailField As Integer
        
        Private serviceField As Integer
        
        Private siteField As Integer
        
        Private sortFilterField As Integer
        
        Private storageMachineTypeField As Integer
        
        Private tenantIDField As Integer
        
        Private totalBytesField As Integer
        
        ''' <summary>
        ''' url is stored as plain text and is not parsed as a Uri.
        ''' </summary>
        Private urlField As String
        
        ''' <summary>
        ''' The twenty userN strings are unrelated to each other and all nullable. Setting one never
        ''' affects another.
        ''' </summary>
        Private user1Field As String
        
        Private user10Field As String
        
        Private user11Field As String
        
        Private user12Field As String
        
        Private user13Field As String
        
        Private user14Field As String
        
        Private user15Field As String
        
        Private user16Field As String
        
        Private user17Field As String
        
        Private user18Field As String
        
        Private user19Field As String
        
        Private user2Field As String
        
        Private user20Field As String
        
        Private user3Field As String
        
        Private user4Field As String
        
        Private user5Field As String
        
        Private user6Field As String
        
        Private user7Field As String
        
        Private user8Field As String
        
        Private user9Field As String
        
        Private userIDField As String
        
        Private userTypeField As Integer
        
        Private vmGroupField As Integer
        
        Private workgroupField As Integer
        
        ''' <summary>
        ''' Sent as nil when Nothing, as for every String property of this class.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property agent() As String
            Get
                Return Me.agentField
            End Get
            Set
                Me.agentField = value
            End Set
        End Property
        
        ''' <summary>
        ''' autoInit is an Integer, so values beyond 0 and 1 are stored without complaint.
        ''' </summary>
        Public Property autoInit() As Integer
            Get
                Return Me.autoInitField
            End Get
            Set
                Me.autoInitField = value
            End Set
        End Property
        
        Public Property beginMediaSeq() As Integer
            Get
                Return Me.beginMediaSeqField
            End Get
            Set
                Me.beginMediaSeqField = value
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
        
        Public Property broadcast() As Integer
            Get
                Return Me.broadcastField
            End Get
            Set
                Me.broadcastField = value
            End Set
        End Property
        
        ''' <summary>
        ''' callID defaults to 0 when not set, like every Integer member of this class.
        ''' </summary>
        Public Property callID() As Integer
            Get
                Return Me.callIDField
            End Get
            Set
                Me.callIDField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property calledParty() As String
            Get
                Return Me.calledPartyField
            End Get
            Set
                Me.calledPartyField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property callingParty() As String
            Get
                Return Me.callingPartyField
            End Get
            Set
                Me.callingPartyField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property callingPartyName() As String
            Get
                Return Me.callingPartyNameField
            End Get
            Set
                Me.callingPartyNameField = value
            End Set
        End Property
        
        Public Property catalogID() As Integer
            Get
                Return Me.catalogIDField
            End Get
            Set
                Me.catalogIDField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property comment() As String
            Get
                Return Me.commentField
            End Get
            Set
                Me.commentField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property customerName() As String
            Get
                Return Me.customerNameField
            End Get
            Set
                Me.customerNameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' dateRangeFrom is sent exactly as written. Formatting it, for example with an invariant
        ''' culture, is the caller's job.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property dateRangeFrom() As String
            Get
                Return Me.dateRangeFromField
            End Get
            Set
                Me.dateRangeFromField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property dateRangeTo() As String
            Get
                Return Me.dateRangeToField
            End Get
            Set
                Me.dateRangeToField = value
            End Set
        End Property
        
        Public Property dateRangeType() As Integer
            Get
                Return Me.dateRangeTypeField
            End Get
            Set
                Me.dateRangeTypeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' dispositionCode takes any Integer without validation.
        ''' </summary>
        Public Property dispositionCode() As Integer
            Get
                Return Me.dispositionCodeField
            End Get
            Set
                Me.dispositionCodeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property dnis() As String
            Get
                Return Me.dnisField
            End Get
            Set
                Me.dnisField = value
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
        
        Public Property encoding() As Integer
            Get
                Return Me.encodingField
            End Get
            Set
                Me.encodingField = value
            End Set
        End Property
        
        Public Property fileFormat() As Integer
            Get
                Return Me.fileFormatField
            End Get
            Set
                Me.fileFormatField = value
            End Set
        End Property
        
        ''' <summary>
        ''' fileName is plain text, and no path or character check is applied.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property fileName() As String
            Get
                Return Me.fileNameField
            End Get
            Set
                Me.fileNameField = value
            End Set
        End Property
        
        Public Property fileSize() As Integer
            Get
                Return Me.fileSizeField
            End Get
            Set
                Me.fileSizeField = value
            End Set
        End Property
        
        Public Property fileSizeId() As Integer
            Get
                Return Me.fileSizeIdField
            End Get
            Set
                Me.fileSizeIdField = value
            End Set
        End Property
        
        Public Property fileType() As Integer
            Get
                Return Me.fileTypeField
            End Get
            Set
                Me.fileTypeField = value
            End Set
        End Property
        
        Public Property greetingId() As Integer
            Get
                Return Me.greetingIdField
            End Get
            Set
                Me.greetingIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Long carries values up to 9223372036854775807. Reading it into an Integer variable needs
        ''' an explicit conversion once Option Strict is on.
        ''' </summary>
        Public Property handle() As Long
            Get
                Return Me.handleField
            End Get
            Set
                Me.handleField = value
            End Set
        End Property
        
        Public Property hasVideo() As Integer
            Get
                Return Me.hasVideoField
            End Get
            Set
                Me.hasVideoField = value
            End Set
        End Property
        
        Public Property isMergedFile() As Integer
            Get
                Return Me.isMergedFileField
            End Get
            Set
                Me.isMergedFileField = value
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
        
        Public Property location() As Integer
            Get
                Return Me.locationField
            End Get
            Set
                Me.locationField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property mailBox() As String
            Get
                Return Me.mailBoxField
            End Get
            Set
                Me.mailBoxField = value
            End Set
        End Property
        
        ''' <summary>
        ''' mediaRecordingsHandle is a Long, like handle, and is independent of it.
        ''' </summary>
        Public Property mediaRecordingsHandle() As Long
            Get
                Return Me.mediaRecordingsHandleField
            End Get
            Set
                Me.mediaRecordingsHandleField = value
            End Set
        End Property
        
        Public Property mediaSeq() As Integer
            Get
                Return Me.mediaSeqField
            End Get
            Set
                Me.mediaSeqField = value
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
        
        Public Property mode() As Integer
            Get
                Return Me.modeField
            End Get
            Set
                Me.modeField = value
            End Set
        End Property
        
        Public Property monitorClass() As Integer
            Get
                Return Me.monitorClassField
            End Get
            Set
                Me.monitorClassField = value
            End Set
        End Property
        
        ''' <summary>
        ''' numberOfRecordings is not compared with rowCount or with any array size.
        ''' </summary>
        Public Property numberOfRecordings() As Integer
            Get
                Return Me.numberOfRecordingsField
            End Get
            Set
                Me.numberOfRecordingsField = value
            End Set
        End Property
        
        Public Property pageNum() As Integer
            Get
                Return Me.pageNumField
            End Get
            Set
                Me.pageNumField = value
            End Set
        End Property
        
        Public Property recFormatID() As Integer
            Get
                Return Me.recFormatIDField
            End Get
            Set
                Me.recFormatIDField = value
            End Set
        End Property
        
        Public Property recStoreID() As Integer
            Get
                Return Me.recStoreIDField
            End Get
            Set
                Me.recStoreIDField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property recorder() As String
            Get
                Return Me.recorderField
            End Get
            Set
                Me.recorderField = value
            End Set
        End Property
        
        Public Property recorderID() As Integer
            Get
                Return Me.recorderIDField
            End Get
            Set
                Me.recorderIDField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The property is spelled recordingId, while recorderID and recFormatID end in ID. XML
        ''' matches names exactly, so each property keeps its own casing.
        ''' </summary>
        Public Property recordingId() As Integer
            Get
                Return Me.recordingIDField
            End Get
            Set
                Me.recordingIDField = value
            End Set
        End Property
        
        ''' <summary>
        ''' recordingManagementType is an Integer code with no enumeration and no check here.
        ''' </summary>
        Public Property recordingManagementType() As Integer
            Get
                Return Me.recordingManagementTypeField
            End Get
            Set
                Me.recordingManagementTypeField = value
            End Set
        End Property
        
        Public Property rowCount() As Integer
            Get
                Return Me.rowCountField
            End Get
            Set
                Me.rowCountField = value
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
        
        Public Property samplingSize() As Integer
            Get
                Return Me.samplingSizeField
            End Get
            Set
                Me.samplingSizeField = value
            End Set
        End Property
        
        Public Property scored() As Integer
            Get
                Return Me.scoredField
            End Get
            Set
                Me.scoredField = value
            End Set
        End Property
        
        Public Property screenAvail() As Integer
            Get
                Return Me.screenAvailField
            End Get
            Set
                Me.screenAvailField = value
            End Set
        End Property
        
        Public Property service() As Integer
            Get
                Return Me.serviceField
            End Get
            Set
                Me.serviceField = value
            End Set
        End Property
        
        Public Property site() As Integer
            Get
                Return Me.siteField
            End Get
            Set
                Me.siteField = value
            End Set
        End Property
        
        ''' <summary>
        ''' sortFilter takes any Integer, and its values are interpreted only on the other side.
        ''' </summary>
        Public Property sortFilter() As Integer
            Get
                Return Me.sortFilterField
            End Get
            Set
                Me.sortFilterField = value
            End Set
        End Property
        
        Public Property storageMachineType() As Integer
            Get
                Return Me.storageMachineTypeField
            End Get
            Set
                Me.storageMachineTypeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Spelled tenantID here, but tenantId in IPNIQNodeDetail and UDScreenMonitor. VB treats
        ''' the spellings as one identifier, but XML names are case-sensitive, so each property's
        ''' exact casing must be kept.
        ''' </summary>
        Public Property tenantID() As Integer
            Get
                Return Me.tenantIDField
            End Get
            Set
                Me.tenantIDField = value
            End Set
        End Property
        
        Public Property totalBytes() As Integer
            Get
                Return Me.totalBytesField
            End Get
            Set
                Me.totalBytesField = value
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
        ''' Each userN property is a straight store. A value longer than the receiver accepts is not
        ''' trimmed here.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user1() As String
            Get
                Return Me.user1Field
            End Get
            Set
                Me.user1Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user10() As String
            Get
                Return Me.user10Field
            End Get
            Set
                Me.user10Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user11() As String
            Get
                Return Me.user11Field
            End Get
            Set
                Me.user11Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user12() As String
            Get
                Return Me.user12Field
            End Get
            Set
                Me.user12Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user13() As String
            Get
                Return Me.user13Field
            End Get
            Set
                Me.user13Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user14() As String
            Get
                Return Me.user14Field
            End Get
            Set
                Me.user14Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user15() As String
            Get
                Return Me.user15Field
            End Get
            Set
                Me.user15Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user16() As String
            Get
                Return Me.user16Field
            End Get
            Set
                Me.user16Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user17() As String
            Get
                Return Me.user17Field
            End Get
            Set
                Me.user17Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user18() As String
            Get
                Return Me.user18Field
            End Get
            Set
                Me.user18Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user19() As String
            Get
                Return Me.user19Field
            End Get
            Set
                Me.user19Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user2() As String
            Get
                Return Me.user2Field
            End Get
            Set
                Me.user2Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user20() As String
            Get
                Return Me.user20Field
            End Get
            Set
                Me.user20Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user3() As String
            Get
                Return Me.user3Field
            End Get
            Set
                Me.user3Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user4() As String
            Get
                Return Me.user4Field
            End Get
            Set
                Me.user4Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user5() As String
            Get
                Return Me.user5Field
            End Get
            Set
                Me.user5Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user6() As String
            Get
                Return Me.user6Field
            End Get
            Set
                Me.user6Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user7() As String
            Get
                Return Me.user7Field
            End Get
            Set
                Me.user7Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user8() As String
            Get
                Return Me.user8Field
            End Get
            Set
                Me.user8Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user9() As String
            Get
                Return Me.user9Field
            End Get
            Set
                Me.user9Field = value
            End Set
        End Property
        
        ''' <summary>
        ''' userID is text, while userType is an Integer code. The two are set independently.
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
        
        Public Property userType() As Integer
            Get
                Return Me.userTypeField
            End Get
            Set
                Me.userTypeField = value
            End Set
        End Property
        
        Public Property vmGroup() As Integer
            Get
                Return Me.vmGroupField
            End Get
            Set
                Me.vmGroupField = value
            End Set
        End Property
        
        ''' <summary>
        ''' workgroup is an Integer here, whereas the workgroup id in Expert is a String.
        ''' </summary>
        Public Property workgroup() As Integer
            Get
                Return Me.workgroupField
            End Get
            Set
                Me.workgroupField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds one screen-monitor record: call, sequence, server, service, site and tenant ids, a
    ''' function code and status, the monitoring agent's IP as text, a recording key, and the video
    ''' byte count, length in seconds and start time as text. videoBytes and videoSecs are separate,
    ''' so any rate is derived by the caller. For example, 6000000 bytes over 120 seconds is 50000
    ''' bytes per second, and videoSecs 0 must be checked before dividing.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDScreenMonitor
        
        Private callIdField As Integer
        
        ''' <summary>
        ''' funcCode is an Integer code with no range check.
        ''' </summary>
        Private funcCodeField As Integer
        
        ''' <summary>
        ''' The IP address is plain text and is not parsed. IPAddress.TryParse in the caller is the
        ''' step to use if a valid address matters.
        ''' </summary>
        Private monitorAgentIpField As String
        
        Private recordingKeyField As String
        
        ''' <summary>
        ''' seqNum is stored as given, and nothing here increments it.
        ''' </summary>
        Private seqNumField As Integer
        
        Private serverIdField As Integer
        
        Private serviceIdField As Integer
        
        Private siteIdField As Integer
        
        ''' <summary>
        ''' status is a free Integer that defaults to 0.
        ''' </summary>
        Private statusField As Integer
        
        Private tenantIdField As Integer
        
        ''' <summary>
        ''' With VB's / operator, a videoSecs of 0 makes videoBytes / videoSecs return Infinity
        ''' rather than throw, while \ throws DivideByZeroException.
        ''' </summary>
        Private videoBytesField As Integer
        
        Private videoSecsField As Integer
        
        ''' <summary>
        ''' The start time is text with no DateTime parsing. This is the same pattern as the
        ''' dateTime member of UDCallback.
        ''' </summary>
        Private videoStartDtField As String
        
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
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property monitorAgentIp() As String
            Get
                Return Me.monitorAgentIpField
            End Get
            Set
                Me.monitorAgentIpField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property recordingKey() As String
            Get
                Return Me.recordingKeyField
            End Get
            Set
                Me.recordingKeyField = value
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
        
        Public Property tenantId() As Integer
            Get
                Return Me.tenantIdField
            End Get
            Set
                Me.tenantIdField = value
            End Set
        End Property
        
        Public Property videoBytes() As Integer
            Get
                Return Me.videoBytesField
            End Get
            Set
                Me.videoBytesField = value
            End Set
        End Property
        
        Public Property videoSecs() As Integer
            Get
                Return Me.videoSecsField
            End Get
            Set
                Me.videoSecsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property videoStartDt() As String
            Get
                Return Me.videoStartDtField
            End Get
            Set
                Me.videoStartDtField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Carries a dial request with both a phoneNumber and a sipURI string, plus call, service,
    ''' external route, KW user and KW workgroup ids. The class neither requires nor excludes either
    ''' target, so both may be set, both may be nil, or only one may be set.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDKWDial
        
        ''' <summary>
        ''' Backs KWUserId. The leading KW stays upper-case in the element name because the
        ''' property, not this field, supplies the name.
        ''' </summary>
        Private kWUserIdField As String
        
        ''' <summary>
        ''' KWWorkGroupId is an Integer, unlike the String workgroup id in Expert.
        ''' </summary>
        Private kWWorkGroupIdField As Integer
        
        Private callIdField As Integer
        
        Private externalRouteIdField As Integer
        
        Private phoneNumberField As String
        
        Private serviceIdField As Integer
        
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
        
        Public Property callId() As Integer
            Get
                Return Me.callIdField
            End Get
            Set
                Me.callIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' externalRouteId defaults to 0 when not assigned.
        ''' </summary>
        Public Property externalRouteId() As Integer
            Get
                Return Me.externalRouteIdField
            End Get
            Set
                Me.externalRouteIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' phoneNumber is nullable text and is sent as nil when Nothing.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property phoneNumber() As String
            Get
                Return Me.phoneNumberField
            End Get
            Set
                Me.phoneNumberField = value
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
        
        ''' <summary>
        ''' Spelled sipURI here but SipUri in Expert. The element names differ in casing, so the two
        ''' do not map to each other automatically.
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
    
End Namespace
