' Plain serializable data classes that XmlSerializer maps to SOAP-encoded types. Each class names
' its XML type namespace through SoapTypeAttribute, keeps its values in private fields and exposes
' them as public properties, which are what the serializer reads and writes. Element names come
' from the property names as written, so renaming a property changes the wire format while
' renaming a private field does not. String properties carry IsNullable so that Nothing travels as
' a nil element, while Integer properties are value types and read as 0 when the element is
' absent.
Option Strict Off
Option Explicit On

' Data types the AgentWS proxy's pieces name but do not hold. The six UDNotify/UDVoice/UDReserved
' types have the members of their EventWS twins in the agent service's notify namespace; the rest
' carry no member the code reads.
Namespace AgentWS
    
    ''' <summary>
    ''' Holds two Integers in the notify namespace. UDVoiceLock and UDReserved below have the same
    ''' two properties, but each is a separate SOAP type, so one cannot stand in for another when
    ''' deserializing.
    ''' </summary>
    <Global.System.SerializableAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDVoiceUnlock

        ''' <summary>
        ''' Backing store for agentIndex; the serializer never sees private fields, so only the
        ''' property name matters on the wire.
        ''' </summary>
        Private agentIndexField As Integer

        ''' <summary>
        ''' Backing store for callID; it stays 0 until it is set or read from a message.
        ''' </summary>
        Private callIDField As Integer

        ''' <summary>
        ''' An Integer cannot hold Nothing, so no IsNullable is given and the value is written as a
        ''' number.
        ''' </summary>
        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                ' The Set block has no parameter list and takes VB's implicit value argument; no
                ' range or sign check is made.
                Me.agentIndexField = value
            End Set
        End Property

        ''' <summary>
        ''' The serializer uses callID as the element name, case included, because no
        ''' SoapElementAttribute renames it.
        ''' </summary>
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
    ''' Same shape as UDVoiceUnlock under its own type name; a message carrying this type fills this
    ''' class, not the other.
    ''' </summary>
    <Global.System.SerializableAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDVoiceLock

        Private agentIndexField As Integer

        Private callIDField As Integer

        ''' <summary>
        ''' The getter and setter are plain pass-throughs, so reading after deserializing returns
        ''' exactly what the message held.
        ''' </summary>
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
    
    ''' <summary>
    ''' Another class with the agentIndex and callID pair. Its property names must match the
    ''' service's element names, because an element with a different name is not filled and the
    ''' property stays 0.
    ''' </summary>
    <Global.System.SerializableAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Notify.AgentService.UD.concerto.com")>  _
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
    
    ''' <summary>
    ''' Pairs two nullable strings with an Integer id. A message that omits name or url leaves them
    ''' Nothing, while an omitted urlid reads as 0.
    ''' </summary>
    <Global.System.SerializableAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.SoapTypeAttribute(Namespace:="http://Notify.AgentService.UD.concerto.com")>  _
    Public Class UDNotifyUrl

        Private nameField As String

        Private urlField As String

        Private urlidField As Integer

        ''' <summary>
        ''' IsNullable on name means a Nothing value goes out as an explicit nil element rather than
        ''' being left out.
        ''' </summary>
        <Global.System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property

        ''' <summary>
        ''' url is held as a plain String, and nothing here checks its form.
        ''' </summary>
        <Global.System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property url() As String
            Get
                Return Me.urlField
            End Get
            Set
                Me.urlField = value
            End Set
        End Property

        ''' <summary>
        ''' urlid has no nullable marker, so a value of 0 cannot be told apart from a missing
        ''' element.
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
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
    Partial Public Class UDNotifyCallDataDefFields
        Inherits Object
        
        ''' <summary>
        ''' fieldorder is only a number carried with each field. The array is not sorted by it here,
        ''' so code that shows the fields in order has to sort them itself.
        ''' </summary>
        Private calldatadefidField As Integer
        
        Private fieldorderField As Integer
        
        ''' <summary>
        ''' fieldtype is kept as free text, and no check here limits it to a fixed set of values.
        ''' </summary>
        Private fieldtypeField As String
        
        Private labelField As String
        
        Private mediatypeidField As Integer
        
        Private reservedwordField As String
        
        ''' <summary>
        ''' calldatadefid, like the other Integers in this class, defaults to 0 when the element is
        ''' missing.
        ''' </summary>
        Public Property calldatadefid() As Integer
            Get
                Return Me.calldatadefidField
            End Get
            Set
                Me.calldatadefidField = value
            End Set
        End Property
        
        Public Property fieldorder() As Integer
            Get
                Return Me.fieldorderField
            End Get
            Set
                Me.fieldorderField = value
            End Set
        End Property
        
        ''' <summary>
        ''' fieldtype, label and reservedword are nullable strings, so each may arrive as Nothing,
        ''' and code reading them has to allow for that.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property fieldtype() As String
            Get
                Return Me.fieldtypeField
            End Get
            Set
                Me.fieldtypeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property label() As String
            Get
                Return Me.labelField
            End Get
            Set
                Me.labelField = value
            End Set
        End Property
        
        ''' <summary>
        ''' mediatypeid is an Integer stored exactly as received; no mapping to a named value
        ''' happens here.
        ''' </summary>
        Public Property mediatypeid() As Integer
            Get
                Return Me.mediatypeidField
            End Get
            Set
                Me.mediatypeidField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property reservedword() As String
            Get
                Return Me.reservedwordField
            End Get
            Set
                Me.reservedwordField = value
            End Set
        End Property
    End Class
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.AgentService.UD.concerto.com")>  _
    Partial Public Class UDNotifyDispositions
        Inherits Object
        
        ''' <summary>
        ''' callbackf, exclusionf and salesf are Integers, not Booleans. Any value the service sends
        ''' is kept as it is, nothing here limits them to 0 and 1, and a missing element reads as 0.
        ''' </summary>
        Private callbackfField As Integer
        
        ''' <summary>
        ''' code and description may be Nothing when the service sends nil for them.
        ''' </summary>
        Private codeField As String
        
        Private descriptionField As String
        
        ''' <summary>
        ''' dispid and dispplanid are separate Integers; nothing here links a disposition to its
        ''' plan beyond carrying both numbers.
        ''' </summary>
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
    ''' Has no members, so the serializer can map an element of this type but keeps none of its
    ''' child elements.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class Site
    End Class
    
    ''' <summary>
    ''' Like Site, an empty type in the client namespace; a value from this element becomes readable
    ''' only once a public property with the service's element name is added.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class Server
    End Class
    
    ''' <summary>
    ''' Empty type, so a deserialized instance is a blank object whatever the message held.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class SGRecordingStore
    End Class
    
    ''' <summary>
    ''' Empty as well; only its type name and namespace take part in serialization.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class SGService
    End Class
    
    ''' <summary>
    ''' Declares no members, so nothing from an element of this type survives deserialization.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class ServerSettings
    End Class
    
    ''' <summary>
    ''' No members, so an instance serializes as an empty element of this type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UserLocale
    End Class
    
    ''' <summary>
    ''' Empty type that shares the client namespace with the other member-less classes here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class Tenant
    End Class
    
    ''' <summary>
    ''' No members, and nothing overrides Equals, so two instances compare by reference only.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class SGVMGroup
    End Class
    
    ''' <summary>
    ''' Empty type; a SOAP message may still name it, and the serializer then creates a blank
    ''' instance.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class SGWorkgroup
    End Class
    
    ''' <summary>
    ''' Last of the member-less client types; like the others, it keeps no data from the message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDCallInfoUserDefinedIn
    End Class
    
End Namespace
