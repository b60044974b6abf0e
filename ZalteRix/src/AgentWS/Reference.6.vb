' Holds plain data classes that XmlSerializer turns into SOAP-encoded XML and back, each one a set
' of private fields exposed one to one through public read/write properties with no logic in them.
' The UD-prefixed classes share one SOAP type namespace, and all of them except UDDirectorAck
' include an Integer agentIndex. The other classes share a second namespace and hold records such
' as dispositions, routes, emails and media recordings. No class refers to another, no instance
' shares state, and no call order is needed: a sender fills properties before a message is
' written, and the serializer fills them when one is read.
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
    ''' Holds a monitoring state together with ipAddress and portNum. SoapType gives the XML type
    ''' name (the class name by default) inside the namespace shared by the UD-prefixed classes, so
    ''' renaming the class or changing the namespace changes what the serializer writes and expects.
    ''' XmlSerializer creates instances through the implicit parameterless constructor, so adding a
    ''' constructor with parameters without also declaring a parameterless one would stop
    ''' deserialization.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDMonitorState
        
        ''' <summary>
        ''' Private backing fields like this are what formatters relying on SerializableAttribute
        ''' save, while XmlSerializer reads and writes only the public properties. Renaming a field
        ''' therefore changes formatter streams but not the SOAP XML, and renaming a property
        ''' changes the XML element name.
        ''' </summary>
        Private agentIndexField As Integer
        
        Private ipAddressField As String
        
        Private monitoringSeqField As Integer
        
        Private monitoringStateField As Integer
        
        ''' <summary>
        ''' Int32 with no range check, so negative or very large numbers pass through unchanged in
        ''' both directions.
        ''' </summary>
        Private portNumField As Integer
        
        ''' <summary>
        ''' Every accessor in this file only reads or writes its backing field, with no validation,
        ''' defaulting or change notification, so a new instance reports 0 here until something sets
        ''' it.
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
        ''' IsNullable True makes the serializer write Nothing as an element marked xsi:nil instead
        ''' of leaving the element out, and read such an element back as Nothing. Every String
        ''' property in this file carries this attribute; the Integer and Boolean properties have
        ''' none because value types cannot hold Nothing.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property ipAddress() As String
            Get
                Return Me.ipAddressField
            End Get
            Set
                ' Any string is stored as given; the class does not check that it has the form of
                ' an address.
                Me.ipAddressField = value
            End Set
        End Property
        
        ''' <summary>
        ''' When an incoming message lacks this element, the Integer keeps its default 0, so a 0
        ''' here cannot be told apart from a 0 the peer actually sent.
        ''' </summary>
        Public Property monitoringSeq() As Integer
            Get
                Return Me.monitoringSeqField
            End Get
            Set
                Me.monitoringSeqField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A raw Integer with no enumeration behind it, so code that branches on it receives
        ''' whatever number arrives, known or not.
        ''' </summary>
        Public Property monitoringState() As Integer
            Get
                Return Me.monitoringStateField
            End Get
            Set
                Me.monitoringStateField = value
            End Set
        End Property
        
        Public Property portNum() As Integer
            Get
                Return Me.portNumField
            End Get
            Set
                Me.portNumField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Pairs an Integer id with a nullable description. MediaRecordings repeats both members under
    ''' the same names, yet the two types are unrelated, so moving values between them means copying
    ''' monitorclassid and monitorclassdesc one at a time.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class MonitorClass
        
        ''' <summary>
        ''' DesignerCategory "code" makes the IDE open these classes in the code editor rather than
        ''' a component designer; DebuggerStepThrough makes the debugger step over their accessors
        ''' instead of into them.
        ''' </summary>
        Private monitorclassdescField As String
        
        Private monitorclassidField As Integer
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property monitorclassdesc() As String
            Get
                Return Me.monitorclassdescField
            End Get
            Set
                Me.monitorclassdescField = value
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
    ''' Holds twenty-eight independent members. Nothing in the class ties one member to another:
    ''' recordcount and rowcount are separate Integers, fromdate is not compared with todate, and
    ''' none of the size, duration or sampling values is derived from the others.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class MediaRecordings
        
        ''' <summary>
        ''' A Boolean that reads False when its element is missing, so False also covers the case
        ''' where the peer did not send it.
        ''' </summary>
        Private accessfField As Boolean
        
        Private bitspersampleField As Integer
        
        Private commentField As String
        
        Private custnameField As String
        
        Private filenameField As String
        
        ''' <summary>
        ''' fromdate, todate and startdt are Strings rather than DateTime, so the serializer
        ''' performs no parsing or time zone conversion and the text is kept exactly as sent.
        ''' Comparing two such values compares text; for example, an ordinal comparison places "9"
        ''' after "10".
        ''' </summary>
        Private fromdateField As String
        
        ''' <summary>
        ''' key1, key2 and key3 are independent nullable Strings; none is required, so any of them
        ''' can be Nothing after deserialization.
        ''' </summary>
        Private key1Field As String
        
        Private key2Field As String
        
        Private key3Field As String
        
        Private mediaseqField As Integer
        
        ''' <summary>
        ''' Integer identifiers such as mediatypeid, mediaseq and recseq are stored with no lookup,
        ''' so an id with no matching entry anywhere is still accepted.
        ''' </summary>
        Private mediatypeidField As Integer
        
        Private minmsgidField As Integer
        
        Private monitorclassdescField As String
        
        Private monitorclassidField As Integer
        
        Private phoneField As String
        
        Private recordcountField As Integer
        
        ''' <summary>
        ''' Int32 limits this to 2,147,483,647; a larger number in an incoming message cannot be
        ''' stored, and deserialization throws instead of wrapping or truncating.
        ''' </summary>
        Private recordingbytesField As Integer
        
        ''' <summary>
        ''' Held independently of recordingbytes, samplingrate and bitspersample; no member is
        ''' computed from the others here.
        ''' </summary>
        Private recordingsecsField As Integer
        
        Private recordrateField As Integer
        
        Private recseqField As Integer
        
        Private rowcountField As Integer
        
        Private samplingrateField As Integer
        
        Private servicecField As String
        
        Private serviceidField As Integer
        
        Private startdtField As String
        
        Private todateField As String
        
        ''' <summary>
        ''' userid is a String in every class in this file that has it, whereas agent identity in
        ''' the UD-prefixed classes is the Integer agentIndex; this file does not map one to the
        ''' other.
        ''' </summary>
        Private useridField As String
        
        ''' <summary>
        ''' An Integer with no bit meanings defined in this file; the class only carries the number,
        ''' and any masking happens wherever the value is used.
        ''' </summary>
        Private usertypemaskField As Integer
        
        ''' <summary>
        ''' As with every property here, the public property name is the XML element name, and XML
        ''' matching is case sensitive, so the lower-case spelling has to stay as it is.
        ''' </summary>
        Public Property accessf() As Boolean
            Get
                Return Me.accessfField
            End Get
            Set
                Me.accessfField = value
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
        Public Property custname() As String
            Get
                Return Me.custnameField
            End Get
            Set
                Me.custnameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any text is kept, including path separators; the class does not check or normalise it.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property filename() As String
            Get
                Return Me.filenameField
            End Get
            Set
                Me.filenameField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property fromdate() As String
            Get
                Return Me.fromdateField
            End Get
            Set
                Me.fromdateField = value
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
        
        Public Property mediaseq() As Integer
            Get
                Return Me.mediaseqField
            End Get
            Set
                Me.mediaseqField = value
            End Set
        End Property
        
        Public Property mediatypeid() As Integer
            Get
                Return Me.mediatypeidField
            End Get
            Set
                Me.mediatypeidField = value
            End Set
        End Property
        
        Public Property minmsgid() As Integer
            Get
                Return Me.minmsgidField
            End Get
            Set
                Me.minmsgidField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property monitorclassdesc() As String
            Get
                Return Me.monitorclassdescField
            End Get
            Set
                Me.monitorclassdescField = value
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
        
        ''' <summary>
        ''' Stored as text, so leading zeros and symbols survive; converting to a number would turn
        ''' "0123" into 123.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property phone() As String
            Get
                Return Me.phoneField
            End Get
            Set
                Me.phoneField = value
            End Set
        End Property
        
        ''' <summary>
        ''' recordcount and rowcount are both plain Integers defaulting to 0; the class keeps no
        ''' link between them or to any list.
        ''' </summary>
        Public Property recordcount() As Integer
            Get
                Return Me.recordcountField
            End Get
            Set
                Me.recordcountField = value
            End Set
        End Property
        
        Public Property recordingbytes() As Integer
            Get
                Return Me.recordingbytesField
            End Get
            Set
                Me.recordingbytesField = value
            End Set
        End Property
        
        Public Property recordingsecs() As Integer
            Get
                Return Me.recordingsecsField
            End Get
            Set
                Me.recordingsecsField = value
            End Set
        End Property
        
        Public Property recordrate() As Integer
            Get
                Return Me.recordrateField
            End Get
            Set
                Me.recordrateField = value
            End Set
        End Property
        
        Public Property recseq() As Integer
            Get
                Return Me.recseqField
            End Get
            Set
                Me.recseqField = value
            End Set
        End Property
        
        Public Property rowcount() As Integer
            Get
                Return Me.rowcountField
            End Get
            Set
                Me.rowcountField = value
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
        
        ''' <summary>
        ''' A nullable String that sits beside the Integer serviceid; the two are set separately and
        ''' never reconciled here.
        ''' </summary>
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
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property startdt() As String
            Get
                Return Me.startdtField
            End Get
            Set
                Me.startdtField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property todate() As String
            Get
                Return Me.todateField
            End Get
            Set
                Me.todateField = value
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
        ''' Last of the twenty-eight members; as with every other member, a missing element leaves
        ''' the default, 0 for this Integer.
        ''' </summary>
        Public Property usertypemask() As Integer
            Get
                Return Me.usertypemaskField
            End Get
            Set
                Me.usertypemaskField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds only agentIndex and statusReason. UDLoggingIn and UDIdle have exactly the same two
    ''' members but are distinct types with their own SOAP type names, so code handling them cannot
    ''' treat one as another without copying values across.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDLogout
        
        Private agentIndexField As Integer
        
        ''' <summary>
        ''' statusReason is a raw Integer in every UD-prefixed class that has it, and no meaning for
        ''' its values is defined in this file.
        ''' </summary>
        Private statusReasonField As Integer
        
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
    End Class
    
    ''' <summary>
    ''' Combines the nullable String agentLoginName with four Integers, so after deserialization the
    ''' name can be Nothing while the numbers read 0 when absent.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDLoginConf
        
        Private agentIndexField As Integer
        
        ''' <summary>
        ''' May be Nothing after deserialization because of IsNullable; callers reading it get
        ''' Nothing rather than an exception when the peer sent nil.
        ''' </summary>
        Private agentLoginNameField As String
        
        Private agentTypeField As Integer
        
        ''' <summary>
        ''' UDLogin has a member with the same name; the two are independent fields, and nothing
        ''' here copies one into the other.
        ''' </summary>
        Private ntSwitchIdField As Integer
        
        ''' <summary>
        ''' An Integer passed through as sent; the class does not connect it to any other record.
        ''' </summary>
        Private referenceIDField As Integer
        
        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property agentLoginName() As String
            Get
                Return Me.agentLoginNameField
            End Get
            Set
                Me.agentLoginNameField = value
            End Set
        End Property
        
        Public Property agentType() As Integer
            Get
                Return Me.agentTypeField
            End Get
            Set
                Me.agentTypeField = value
            End Set
        End Property
        
        Public Property ntSwitchId() As Integer
            Get
                Return Me.ntSwitchIdField
            End Get
            Set
                Me.ntSwitchIdField = value
            End Set
        End Property
        
        Public Property referenceID() As Integer
            Get
                Return Me.referenceIDField
            End Get
            Set
                Me.referenceIDField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' enableUCF is the only Boolean and reads False when its element is absent; systemFeature is a
    ''' plain Integer whose meaning is not defined in this file.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDLogin
        
        Private agentIndexField As Integer
        
        Private enableUCFField As Boolean
        
        Private ntSwitchIdField As Integer
        
        Private statusReasonField As Integer
        
        ''' <summary>
        ''' Read and written only as a whole Integer; nothing in this class splits it into parts.
        ''' </summary>
        Private systemFeatureField As Integer
        
        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property
        
        Public Property enableUCF() As Boolean
            Get
                Return Me.enableUCFField
            End Get
            Set
                Me.enableUCFField = value
            End Set
        End Property
        
        Public Property ntSwitchId() As Integer
            Get
                Return Me.ntSwitchIdField
            End Get
            Set
                Me.ntSwitchIdField = value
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
        
        Public Property systemFeature() As Integer
            Get
                Return Me.systemFeatureField
            End Get
            Set
                Me.systemFeatureField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Same two members as UDLogout and UDIdle; only the type name separates them on the wire.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDLoggingIn
        
        Private agentIndexField As Integer
        
        Private statusReasonField As Integer
        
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
    End Class
    
    ''' <summary>
    ''' Same two members as UDLogout and UDLoggingIn; the class adds nothing to the pair.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDIdle
        
        Private agentIndexField As Integer
        
        Private statusReasonField As Integer
        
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
    End Class
    
    ''' <summary>
    ''' Adds callID to the agentIndex and statusReason pair; UDDialing, UDCallReleasedXferred and
    ''' UDCallReRouted carry exactly these three members too, each under its own type name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDHeld
        
        Private agentIndexField As Integer
        
        ''' <summary>
        ''' A call id of 0 may mean the element was missing, since the Integer default is also 0.
        ''' </summary>
        Private callIDField As Integer
        
        Private statusReasonField As Integer
        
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
    ''' A general pair of one Integer id and one nullable String; with no other members, an instance
    ''' carries nothing that says which list it came from.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class GetIdDesc
        
        Private descField As String
        
        Private idField As Integer
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property desc() As String
            Get
                Return Me.descField
            End Get
            Set
                Me.descField = value
            End Set
        End Property
        
        Public Property id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Has the same seven members as External, all except externalid, which only External carries.
    ''' The two types are unrelated, so converting one to the other means copying each member and
    ''' choosing a value for externalid.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class Externals
        
        Private externalroutedescField As String
        
        Private externalrouteidField As Integer
        
        Private externalroutetypeField As Integer
        
        ''' <summary>
        ''' Kept as text so leading zeros and symbols such as a plus sign survive, which an Integer
        ''' would lose.
        ''' </summary>
        Private phonenumField As String
        
        ''' <summary>
        ''' routeaccessid, externalroutetype and serviceid are separate Integers with no checks
        ''' against each other.
        ''' </summary>
        Private routeaccessidField As Integer
        
        Private serviceidField As Integer
        
        Private useridField As String
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property externalroutedesc() As String
            Get
                Return Me.externalroutedescField
            End Get
            Set
                Me.externalroutedescField = value
            End Set
        End Property
        
        Public Property externalrouteid() As Integer
            Get
                Return Me.externalrouteidField
            End Get
            Set
                Me.externalrouteidField = value
            End Set
        End Property
        
        Public Property externalroutetype() As Integer
            Get
                Return Me.externalroutetypeField
            End Get
            Set
                Me.externalroutetypeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property phonenum() As String
            Get
                Return Me.phonenumField
            End Get
            Set
                Me.phonenumField = value
            End Set
        End Property
        
        Public Property routeaccessid() As Integer
            Get
                Return Me.routeaccessidField
            End Get
            Set
                Me.routeaccessidField = value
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
    ''' Spells its route member externalRouteId, with capital R and I, whereas Externals and
    ''' External use externalrouteid. Because property names become element names and XML is case
    ''' sensitive, these spellings must each keep matching the peer and cannot be unified.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDExternalRoute
        
        Private agentIndexField As Integer
        
        ''' <summary>
        ''' A raw Integer, not an enumeration; any number arriving here is stored unchanged.
        ''' </summary>
        Private externalRequestTypeField As Integer
        
        Private externalRouteIdField As Integer
        
        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property
        
        Public Property externalRequestType() As Integer
            Get
                Return Me.externalRequestTypeField
            End Get
            Set
                Me.externalRequestTypeField = value
            End Set
        End Property
        
        Public Property externalRouteId() As Integer
            Get
                Return Me.externalRouteIdField
            End Get
            Set
                Me.externalRouteIdField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Eight members: the seven of Externals plus the Integer externalid, which defaults to 0 when
    ''' the peer leaves it out.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class External
        
        Private externalidField As Integer
        
        Private externalroutedescField As String
        
        Private externalrouteidField As Integer
        
        Private externalroutetypeField As Integer
        
        Private phonenumField As String
        
        Private routeaccessidField As Integer
        
        Private serviceidField As Integer
        
        Private useridField As String
        
        Public Property externalid() As Integer
            Get
                Return Me.externalidField
            End Get
            Set
                Me.externalidField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property externalroutedesc() As String
            Get
                Return Me.externalroutedescField
            End Get
            Set
                Me.externalroutedescField = value
            End Set
        End Property
        
        Public Property externalrouteid() As Integer
            Get
                Return Me.externalrouteidField
            End Get
            Set
                Me.externalrouteidField = value
            End Set
        End Property
        
        Public Property externalroutetype() As Integer
            Get
                Return Me.externalroutetypeField
            End Get
            Set
                Me.externalroutetypeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property phonenum() As String
            Get
                Return Me.phonenumField
            End Get
            Set
                Me.phonenumField = value
            End Set
        End Property
        
        Public Property routeaccessid() As Integer
            Get
                Return Me.routeaccessidField
            End Get
            Set
                Me.routeaccessidField = value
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
    ''' The largest UD-prefixed class, with ten members. failReason and localizedFailReason are
    ''' separate nullable Strings, so either can be Nothing while the other is set. licensedCount
    ''' and currentLicenseCount are independent Integers, and nothing here compares them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDError
        
        Private agentIndexField As Integer
        
        Private callIDField As Integer
        
        Private currentLicenseCountField As Integer
        
        ''' <summary>
        ''' eventCode and failCode are both raw Integers; neither is checked against a list of known
        ''' values.
        ''' </summary>
        Private eventCodeField As Integer
        
        Private failCodeField As Integer
        
        Private failReasonField As String
        
        Private licensedCountField As Integer
        
        Private localizedFailReasonField As String
        
        ''' <summary>
        ''' mbox is an Integer carried as is, with no meaning given to it in this file.
        ''' </summary>
        Private mboxField As Integer
        
        ''' <summary>
        ''' Spelled serviceId here but serviceid in MediaRecordings, Externals, External and
        ''' DirectorXfer; each spelling is the element name its own class reads and writes, so none
        ''' can be changed to match the others.
        ''' </summary>
        Private serviceIdField As Integer
        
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
        
        Public Property currentLicenseCount() As Integer
            Get
                Return Me.currentLicenseCountField
            End Get
            Set
                Me.currentLicenseCountField = value
            End Set
        End Property
        
        Public Property eventCode() As Integer
            Get
                Return Me.eventCodeField
            End Get
            Set
                Me.eventCodeField = value
            End Set
        End Property
        
        Public Property failCode() As Integer
            Get
                Return Me.failCodeField
            End Get
            Set
                Me.failCodeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property failReason() As String
            Get
                Return Me.failReasonField
            End Get
            Set
                Me.failReasonField = value
            End Set
        End Property
        
        Public Property licensedCount() As Integer
            Get
                Return Me.licensedCountField
            End Get
            Set
                Me.licensedCountField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Independent of failReason: the serializer fills each from its own element, and neither
        ''' is derived from the other.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property localizedFailReason() As String
            Get
                Return Me.localizedFailReasonField
            End Get
            Set
                Me.localizedFailReasonField = value
            End Set
        End Property
        
        Public Property mbox() As Integer
            Get
                Return Me.mboxField
            End Get
            Set
                Me.mboxField = value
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
    ''' defaultflag is the only Boolean, so an Email whose flag element was not sent reads False,
    ''' the same as one explicitly marked False. greeting, closing and description can each be
    ''' Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class Email
        
        Private closingField As String
        
        ''' <summary>
        ''' Nothing in this class or file stops several Email instances from all having defaultflag
        ''' True.
        ''' </summary>
        Private defaultflagField As Boolean
        
        Private descriptionField As String
        
        Private greetingField As String
        
        Private idField As Integer
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property closing() As String
            Get
                Return Me.closingField
            End Get
            Set
                Me.closingField = value
            End Set
        End Property
        
        Public Property defaultflag() As Boolean
            Get
                Return Me.defaultflagField
            End Get
            Set
                Me.defaultflagField = value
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
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property greeting() As String
            Get
                Return Me.greetingField
            End Get
            Set
                Me.greetingField = value
            End Set
        End Property
        
        Public Property id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Has the six members of Disposition plus dispplanid, while DispositionPlan shares dispid and
    ''' dispplanid but has desc instead of code and description. All three are separate types, so
    ''' moving data among them means copying the matching members by hand.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class Dispositions
        
        ''' <summary>
        ''' callbackf, exclusionf and salesf are Integers, not Booleans, so values other than 0 and
        ''' 1 pass through unchanged. A test written as = 1 and one written as &lt;&gt; 0 then give
        ''' different answers for 2.
        ''' </summary>
        Private callbackfField As Integer
        
        ''' <summary>
        ''' code and description are both nullable, so either can be Nothing while dispid still
        ''' holds a number.
        ''' </summary>
        Private codeField As String
        
        Private descriptionField As String
        
        Private dispidField As Integer
        
        Private dispplanidField As Integer
        
        Private exclusionfField As Integer
        
        Private salesfField As Integer
        
        Public Property callbackf() As Integer
            Get
                Return Me.callbackfField
            End Get
            Set
                Me.callbackfField = value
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
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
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
        
        Public Property exclusionf() As Integer
            Get
                Return Me.exclusionfField
            End Get
            Set
                Me.exclusionfField = value
            End Set
        End Property
        
        Public Property salesf() As Integer
            Get
                Return Me.salesfField
            End Get
            Set
                Me.salesfField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Links one dispid to one dispplanid with a nullable desc; the class does not check that
    ''' either id exists among Dispositions instances.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class DispositionPlan
        
        Private descField As String
        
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
    ''' Same as Dispositions without dispplanid, so an instance carries no plan id of its own.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class Disposition
        
        Private callbackfField As Integer
        
        Private codeField As String
        
        Private descriptionField As String
        
        Private dispidField As Integer
        
        Private exclusionfField As Integer
        
        Private salesfField As Integer
        
        Public Property callbackf() As Integer
            Get
                Return Me.callbackfField
            End Get
            Set
                Me.callbackfField = value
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
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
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
        
        Public Property exclusionf() As Integer
            Get
                Return Me.exclusionfField
            End Get
            Set
                Me.exclusionfField = value
            End Set
        End Property
        
        Public Property salesf() As Integer
            Get
                Return Me.salesfField
            End Get
            Set
                Me.salesfField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds userfname, userlname, userid and emailAddress as nullable Strings and agentindex,
    ''' securityid and serviceid as Integers. Its property is agentindex in lower case, whereas the
    ''' UD-prefixed classes use agentIndex, and the two spellings become different XML element
    ''' names.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class DirectorXfer
        
        Private agentindexField As Integer
        
        Private emailAddressField As String
        
        ''' <summary>
        ''' A plain Integer passed through as sent; nothing in this class checks or interprets it.
        ''' </summary>
        Private securityidField As Integer
        
        Private serviceidField As Integer
        
        Private userfnameField As String
        
        Private useridField As String
        
        Private userlnameField As String
        
        Public Property agentindex() As Integer
            Get
                Return Me.agentindexField
            End Get
            Set
                Me.agentindexField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any text is kept; the class does not check that it has the form of an email address.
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
        
        Public Property securityid() As Integer
            Get
                Return Me.securityidField
            End Get
            Set
                Me.securityidField = value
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
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property userfname() As String
            Get
                Return Me.userfnameField
            End Get
            Set
                Me.userfnameField = value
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
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property userlname() As String
            Get
                Return Me.userlnameField
            End Get
            Set
                Me.userlnameField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' The only UD-prefixed class without agentIndex. It pairs the Integer directorId with ackData,
    ''' a nullable String that is stored without being parsed.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDDirectorAck
        
        Private ackDataField As String
        
        Private directorIdField As Integer
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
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
    
    ''' <summary>
    ''' Same three members as UDHeld, UDCallReleasedXferred and UDCallReRouted, under its own SOAP
    ''' type name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDDialing
        
        Private agentIndexField As Integer
        
        Private callIDField As Integer
        
        Private statusReasonField As Integer
        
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
    ''' Carries two call ids, originalCallID and consultCallID, and two agent indexes, agentIndex
    ''' and consultedAgentIndex. Nothing requires them to differ, and any one that is missing reads
    ''' as 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDConsult
        
        Private agentIndexField As Integer
        
        Private consultCallIDField As Integer
        
        ''' <summary>
        ''' Kept separate from agentIndex, so the receiver sees both sides of the consultation as
        ''' two plain Integers.
        ''' </summary>
        Private consultedAgentIndexField As Integer
        
        Private originalCallIDField As Integer
        
        Private statusReasonField As Integer
        
        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property
        
        Public Property consultCallID() As Integer
            Get
                Return Me.consultCallIDField
            End Get
            Set
                Me.consultCallIDField = value
            End Set
        End Property
        
        Public Property consultedAgentIndex() As Integer
            Get
                Return Me.consultedAgentIndexField
            End Get
            Set
                Me.consultedAgentIndexField = value
            End Set
        End Property
        
        Public Property originalCallID() As Integer
            Get
                Return Me.originalCallIDField
            End Get
            Set
                Me.originalCallIDField = value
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
    ''' Six Integers: three call ids (originalCallID, consultCallID and newCallID), two agent
    ''' indexes (agentIndex and originalAgentIndex) and statusReason. Each is set on its own, and
    ''' the class does not check that newCallID differs from the other two ids.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDCallXferred
        
        Private agentIndexField As Integer
        
        Private consultCallIDField As Integer
        
        Private newCallIDField As Integer
        
        ''' <summary>
        ''' Paired with agentIndex, so two agent indexes travel together; a 0 in either may be a
        ''' missing element rather than a real index.
        ''' </summary>
        Private originalAgentIndexField As Integer
        
        Private originalCallIDField As Integer
        
        Private statusReasonField As Integer
        
        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property
        
        Public Property consultCallID() As Integer
            Get
                Return Me.consultCallIDField
            End Get
            Set
                Me.consultCallIDField = value
            End Set
        End Property
        
        Public Property newCallID() As Integer
            Get
                Return Me.newCallIDField
            End Get
            Set
                Me.newCallIDField = value
            End Set
        End Property
        
        Public Property originalAgentIndex() As Integer
            Get
                Return Me.originalAgentIndexField
            End Get
            Set
                Me.originalAgentIndexField = value
            End Set
        End Property
        
        Public Property originalCallID() As Integer
            Get
                Return Me.originalCallIDField
            End Get
            Set
                Me.originalCallIDField = value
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
    ''' Same three members as UDHeld and UDDialing; like them, it carries one callID with no link to
    ''' the ids in UDCallXferred or UDConsult.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDCallReleasedXferred
        
        Private agentIndexField As Integer
        
        Private callIDField As Integer
        
        Private statusReasonField As Integer
        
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
    ''' Same three members as UDHeld, UDDialing and UDCallReleasedXferred, and like all the other
    ''' classes it holds only values, with no behaviour.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDCallReRouted
        
        Private agentIndexField As Integer
        
        Private callIDField As Integer
        
        Private statusReasonField As Integer
        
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
