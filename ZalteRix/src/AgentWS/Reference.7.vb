' Defines plain data classes that carry agent, call, callback, e-mail, attachment and catalog
' records inside SOAP-encoded web service messages. Each class keeps one private backing field per
' public read-write property, and the XML serializer reads and writes instances through those
' public properties, using the type namespaces and nullability set by the attributes. No member
' does any work beyond storing or returning a value, so there is no shared state and properties
' may be set in any order. Catalog is the only class here that nests other types, holding a
' CopyCountMode, a BarcodeMode and a Server by reference.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace AgentWS
    
    ''' <summary>
    ''' Holds two Integer settings under the type namespace it shares with CallDataDef,
    ''' CallBackService, Attachemnts, AgentXfer, EmailSubject and AgentType. The serializer maps an
    ''' incoming element to this class only when that namespace string matches the one in the
    ''' message, so editing it stops deserialization from recognising the type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class CallLogger
        
        ''' <summary>
        ''' Integer backing fields start at 0, and no member marks a value as unset, so an instance
        ''' whose properties were never assigned still sends 0 for each; a receiver cannot tell an
        ''' untouched mode from an explicit 0.
        ''' </summary>
        Private callloggermodeField As Integer
        
        Private callloggertypeField As Integer
        
        ''' <summary>
        ''' Get and Set only pass the backing field through with no range check, so any Integer,
        ''' negative values included, is stored and sent unchanged.
        ''' </summary>
        Public Property callloggermode() As Integer
            Get
                Return Me.callloggermodeField
            End Get
            Set
                Me.callloggermodeField = value
            End Set
        End Property
        
        Public Property callloggertype() As Integer
            Get
                Return Me.callloggertypeField
            End Get
            Set
                Me.callloggertypeField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Pairs a definition id and a table definition id with a display name. Nothing in the class
    ''' links the two ids, so keeping tabledefid consistent with an existing table is left to
    ''' whoever fills the object.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class CallDataDef
        
        Private calldatadefidField As Integer
        
        Private nameField As String
        
        Private tabledefidField As Integer
        
        Public Property calldatadefid() As Integer
            Get
                Return Me.calldatadefidField
            End Get
            Set
                Me.calldatadefidField = value
            End Set
        End Property
        
        ''' <summary>
        ''' IsNullable makes a Nothing name go out as an element marked nil instead of being
        ''' dropped, so the element stays present in the message; reading such an element back
        ''' yields Nothing, which callers must check before using the string.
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
        ''' Like calldatadefid this is a bare Integer, defaulting to 0 when the sender never set it.
        ''' </summary>
        Public Property tabledefid() As Integer
            Get
                Return Me.tabledefidField
            End Get
            Set
                Me.tabledefidField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Notification payload under a namespace it shares only with UDActivateCall. agentIndex,
    ''' callID and statusReason are all Integers with no validation, so a 0 in any of them may mean
    ''' either a field that was never set or a real value of zero.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDCallClear
        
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
        
        ''' <summary>
        ''' callID is the one member this class has in common with UDActivateCall, with the same
        ''' name and type, so a caller matching a clear against an earlier activation can compare
        ''' the two values directly.
        ''' </summary>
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
    ''' Groups eight callback settings for one service and user: six Integers and two nullable
    ''' strings. None is checked against the others, so for example callbackdays may hold a positive
    ''' count while allowcallbacks is 0, and the class keeps both exactly as given.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class CallBackService
        
        Private allowcallbacksField As Integer
        
        Private callbackdaysField As Integer
        
        Private cbselfcallbackflagField As Integer
        
        Private cbservicecallbackflagField As Integer
        
        Private displayCallbackTimeWarningFField As Integer
        
        Private servicecField As String
        
        Private serviceidField As Integer
        
        Private useridField As String
        
        Public Property allowcallbacks() As Integer
            Get
                Return Me.allowcallbacksField
            End Get
            Set
                Me.allowcallbacksField = value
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
        
        ''' <summary>
        ''' Element names follow the property names exactly, so renaming this or any other property,
        ''' including the odd spellings such as displayCallbackTimeWarningF and servicec, changes
        ''' the XML element and breaks matching with the messages the service sends.
        ''' </summary>
        Public Property displayCallbackTimeWarningF() As Integer
            Get
                Return Me.displayCallbackTimeWarningFField
            End Get
            Set
                Me.displayCallbackTimeWarningFField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Nullable like userid below; a Nothing value is written as a nil element rather than
        ''' omitted, and comes back as Nothing on reading.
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
        
        ''' <summary>
        ''' serviceid also appears on AgentXfer with the same Integer type, but nothing in either
        ''' class ties the two values together.
        ''' </summary>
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
    ''' Describes one attached file with four nullable strings. Even createddt and filesize are kept
    ''' as text, so no date or number parsing happens here; a caller that needs a numeric size or a
    ''' timestamp must parse the string itself and handle Nothing or malformed text.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class Attachemnts
        
        Private createddtField As String
        
        Private filenameField As String
        
        Private filesizeField As String
        
        Private filesummaryField As String
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property createddt() As String
            Get
                Return Me.createddtField
            End Get
            Set
                Me.createddtField = value
            End Set
        End Property
        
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
        Public Property filesize() As String
            Get
                Return Me.filesizeField
            End Get
            Set
                Me.filesizeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property filesummary() As String
            Get
                Return Me.filesummaryField
            End Get
            Set
                Me.filesummaryField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Identifies an agent by index, service and user together with name parts and an address. The
    ''' two Integer members are written with their current value, 0 if never set, while each of the
    ''' four strings may independently be Nothing and then goes out as nil.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class AgentXfer
        
        Private agentindexField As Integer
        
        Private emailAddressField As String
        
        Private serviceidField As Integer
        
        Private userfnameField As String
        
        Private useridField As String
        
        Private userlnameField As String
        
        ''' <summary>
        ''' Spelled agentindex in lower case, unlike agentIndex on UDCallClear; since element names
        ''' come from the property names, each casing must stay as it is for its own message to
        ''' match.
        ''' </summary>
        Public Property agentindex() As Integer
            Get
                Return Me.agentindexField
            End Get
            Set
                Me.agentindexField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property emailAddress() As String
            Get
                Return Me.emailAddressField
            End Get
            Set
                Me.emailAddressField = value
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
    ''' Smallest payload in the notify namespace, carrying only a call id; a default instance sends
    ''' callID 0, since nothing else marks the value as missing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDActivateCall
        
        Private callIDField As Integer
        
        Public Property callID() As Integer
            Get
                Return Me.callIDField
            End Get
            Set
                Me.callIDField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Links a name and a subject line to a signature id. signatureid defaults to 0 when not set,
    ''' whereas name and subject default to Nothing and are then written as nil elements.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class EmailSubject
        
        Private nameField As String
        
        Private signatureidField As Integer
        
        Private subjectField As String
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        Public Property signatureid() As Integer
            Get
                Return Me.signatureidField
            End Get
            Set
                Me.signatureidField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property subject() As String
            Get
                Return Me.subjectField
            End Get
            Set
                Me.subjectField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Id, name and description record under the namespace it shares with CopyCountMode. The two
    ''' classes have identical members but are distinct types, so an instance of one cannot be
    ''' assigned where Catalog expects the other.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://concerto.com/epro/recmanWS")>  _
    Public Class BarcodeMode
        
        Private descriptionField As String
        
        Private idField As Integer
        
        Private nameField As String
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        ''' <summary>
        ''' id is the only non-nullable member; a mode built without setting it sends id 0 alongside
        ''' whatever name and description were assigned.
        ''' </summary>
        Public Property id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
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
    ''' Serialized as a type of its own, so Catalog's appendCopyCountMode nests a full id, name and
    ''' description record rather than a plain number.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://concerto.com/epro/recmanWS")>  _
    Public Class CopyCountMode
        
        Private descriptionField As String
        
        Private idField As Integer
        
        Private nameField As String
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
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
    ''' Largest record here, combining label, copy and storage settings with three nested objects.
    ''' Catalog uses a namespace distinct from the one BarcodeMode and CopyCountMode use, so each
    ''' nested mode object is written under its own type namespace inside a Catalog. Booleans
    ''' default to False and Integers to 0, so a freshly created instance sends every switch off and
    ''' numberOfCopies 0 unless they are set.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://recmanWS.epro.concerto.com")>  _
    Public Class Catalog
        
        ''' <summary>
        ''' The three object-typed fields hold references, so assigning a mode or server shares that
        ''' instance with the caller; later changes made through the caller's reference show up when
        ''' this catalog is serialized.
        ''' </summary>
        Private appendCopyCountModeField As CopyCountMode
        
        Private assignLabelToVolumeField As Boolean
        
        Private autoCutField As Boolean
        
        Private barCodeModeField As BarcodeMode
        
        Private catalog_BaseAlphaField As String
        
        Private catalog_BaseNumField As Integer
        
        Private catalog_IndexField As Integer
        
        Private descriptionField As String
        
        Private generateLabelField As Boolean
        
        Private idField As Integer
        
        Private labelFileNameField As String
        
        Private labelFilePathField As String
        
        Private labelPosIdField As String
        
        Private labelServerField As Server
        
        Private nameField As String
        
        Private numberOfCopiesField As Integer
        
        Private printRecStoreField As Boolean
        
        Private recStorePosIdField As String
        
        Private writeVolumeHeaderFileField As Boolean
        
        ''' <summary>
        ''' Nullable object members are written as nil when Nothing, and reading a nil element back
        ''' leaves the property Nothing, so code reaching into appendCopyCountMode.id or
        ''' barCodeMode.name must check for Nothing first.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property appendCopyCountMode() As CopyCountMode
            Get
                Return Me.appendCopyCountModeField
            End Get
            Set
                Me.appendCopyCountModeField = value
            End Set
        End Property
        
        Public Property assignLabelToVolume() As Boolean
            Get
                Return Me.assignLabelToVolumeField
            End Get
            Set
                Me.assignLabelToVolumeField = value
            End Set
        End Property
        
        Public Property autoCut() As Boolean
            Get
                Return Me.autoCutField
            End Get
            Set
                Me.autoCutField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property barCodeMode() As BarcodeMode
            Get
                Return Me.barCodeModeField
            End Get
            Set
                Me.barCodeModeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property catalog_BaseAlpha() As String
            Get
                Return Me.catalog_BaseAlphaField
            End Get
            Set
                Me.catalog_BaseAlphaField = value
            End Set
        End Property
        
        ''' <summary>
        ''' catalog_BaseNum and catalog_Index are plain Integers stored without checks; this class
        ''' computes nothing from them or from catalog_BaseAlpha, it only carries the three values
        ''' side by side.
        ''' </summary>
        Public Property catalog_BaseNum() As Integer
            Get
                Return Me.catalog_BaseNumField
            End Get
            Set
                Me.catalog_BaseNumField = value
            End Set
        End Property
        
        Public Property catalog_Index() As Integer
            Get
                Return Me.catalog_IndexField
            End Get
            Set
                Me.catalog_IndexField = value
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
        
        Public Property generateLabel() As Boolean
            Get
                Return Me.generateLabelField
            End Get
            Set
                Me.generateLabelField = value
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
        
        ''' <summary>
        ''' labelFileName and labelFilePath are separate strings that are neither joined nor
        ''' validated here, and either may be Nothing while the other is set.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property labelFileName() As String
            Get
                Return Me.labelFileNameField
            End Get
            Set
                Me.labelFileNameField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property labelFilePath() As String
            Get
                Return Me.labelFilePathField
            End Get
            Set
                Me.labelFilePathField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property labelPosId() As String
            Get
                Return Me.labelPosIdField
            End Get
            Set
                Me.labelPosIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Holds a Server instance by reference; as with the mode members, Nothing is sent as a nil
        ''' element.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property labelServer() As Server
            Get
                Return Me.labelServerField
            End Get
            Set
                Me.labelServerField = value
            End Set
        End Property
        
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
        ''' Accepts any Integer, 0 and negative values included, since no lower bound is enforced
        ''' before the value is sent.
        ''' </summary>
        Public Property numberOfCopies() As Integer
            Get
                Return Me.numberOfCopiesField
            End Get
            Set
                Me.numberOfCopiesField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like the other Boolean switches on this class, printRecStore cannot be Nothing, so an
        ''' unset value is indistinguishable from an explicit False on the receiving side.
        ''' </summary>
        Public Property printRecStore() As Boolean
            Get
                Return Me.printRecStoreField
            End Get
            Set
                Me.printRecStoreField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property recStorePosId() As String
            Get
                Return Me.recStorePosIdField
            End Get
            Set
                Me.recStorePosIdField = value
            End Set
        End Property
        
        Public Property writeVolumeHeaderFile() As Boolean
            Get
                Return Me.writeVolumeHeaderFileField
            End Get
            Set
                Me.writeVolumeHeaderFileField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Associates a user id with an Integer type code. This class gives type no numeric meaning and
    ''' checks no range, and a default instance sends type 0 together with a nil userid.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class AgentType
        
        Private typeField As Integer
        
        Private useridField As String
        
        Public Property type() As Integer
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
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
    
End Namespace
