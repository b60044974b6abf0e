' Defines the SOAP-encoded data classes for event notifications in one namespace: a
' call-information record split into six optional sections, small classes for individual agent and
' call events, and a service definition that bundles a call-data layout, a disposition plan,
' dispositions and settings. The System.Xml.Serialization attributes let XmlSerializer create and
' fill these objects by matching element names to the public property names, and write them back
' the same way. Each property reads or writes its own private field with no checks or side
' effects, so instances share no state and members can be set in any order. Reference-typed
' members start as Nothing and may arrive as nil, while Integer and Boolean members fall back to 0
' or False when their element is absent.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace EventWS
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Partial Public Class UDCallInfo
        Inherits Object
        
        ''' <summary>
        ''' Groups the six sections of call information for one event. Each section is nullable, so
        ''' any of them can be Nothing after a message is read, and each one must be checked before
        ''' its members are used. The namespace in SoapType is part of the type's identity on the
        ''' wire, so a message typed under another namespace is not mapped onto this class.
        ''' </summary>
        Private aodDataField As UDCallInfoAod
        
        ''' <summary>
        ''' Each section field starts as Nothing on a new instance. Code that builds a UDCallInfo to
        ''' send must create and assign every section it wants populated, because nothing here
        ''' creates one on demand.
        ''' </summary>
        Private callbackDataField As UDCallInfoCallback
        
        Private emailDataField As UDCallInfoEmail
        
        Private otherDataField As UDCallInfoOther
        
        Private screenDataField As UDCallInfoScreen
        
        Private userDefinedDataField As UDCallInfoUserDefined
        
        ''' <summary>
        ''' IsNullable makes a Nothing section go out as an element marked nil instead of being
        ''' dropped, and a nil element comes back as Nothing.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property aodData() As UDCallInfoAod
            Get
                ' The getter returns the stored section object itself, not a copy, so setting
                ' aodData.tableName on the result also changes this UDCallInfo.
                Return Me.aodDataField
            End Get
            Set
                ' Assignment keeps the reference as given. One section object assigned to two
                ' UDCallInfo instances is shared between them, and a later edit through either one
                ' shows in both.
                Me.aodDataField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property callbackData() As UDCallInfoCallback
            Get
                ' On a message with no callback section this returns Nothing, and reading
                ' callbackData.callbackMemo without a check then throws NullReferenceException.
                Return Me.callbackDataField
            End Get
            Set
                Me.callbackDataField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property emailData() As UDCallInfoEmail
            Get
                Return Me.emailDataField
            End Get
            Set
                Me.emailDataField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property otherData() As UDCallInfoOther
            Get
                ' A Nothing result means the whole section was nil. A section that is present but
                ' lacks its own elements gives a UDCallInfoOther whose Integers are all 0, which
                ' is a separate case to test for.
                Return Me.otherDataField
            End Get
            Set
                Me.otherDataField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property screenData() As UDCallInfoScreen
            Get
                ' Reaching a caller's name takes two checks: this section for Nothing, then
                ' firstName or lastName inside it.
                Return Me.screenDataField
            End Get
            Set
                Me.screenDataField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property userDefinedData() As UDCallInfoUserDefined
            Get
                ' Reaching a key takes two levels of checks: this section itself, then
                ' userDefinedItems or UDCallInfoUserDefinedItem inside it, and each can be Nothing
                ' independently.
                Return Me.userDefinedDataField
            End Get
            Set
                Me.userDefinedDataField = value
            End Set
        End Property
    End Class
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Partial Public Class UDCallInfoAod
        Inherits Object
        
        ''' <summary>
        ''' tableName can be Nothing, and the three Integer identifiers read as 0 when their
        ''' elements are missing.
        ''' </summary>
        Private callTableRecordNumField As Integer
        
        ''' <summary>
        ''' Unlike tableName, this Integer has no nullable marking and no Nothing state, so it
        ''' cannot travel as nil, and a new instance holds 0 until it is set.
        ''' </summary>
        Private storeManagerIdField As Integer
        
        ''' <summary>
        ''' SerializableAttribute lets runtime serialization store private fields by their names, so
        ''' renaming this field changes that stored form, while the SOAP form depends on the
        ''' property name instead.
        ''' </summary>
        Private tableNameField As String
        
        Private targetManagerIdField As Integer
        
        Public Property callTableRecordNum() As Integer
            Get
                ' The getter returns a copy of the Integer, so changing the returned number does
                ' not change the stored record number.
                Return Me.callTableRecordNumField
            End Get
            Set
                Me.callTableRecordNumField = value
            End Set
        End Property
        
        Public Property storeManagerId() As Integer
            Get
                Return Me.storeManagerIdField
            End Get
            Set
                Me.storeManagerIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' An empty string and Nothing stay distinct: "" travels as an empty element and reads back
        ''' as "", while Nothing travels as nil and reads back as Nothing.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property tableName() As String
            Get
                Return Me.tableNameField
            End Get
            Set
                Me.tableNameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' storeManagerId and targetManagerId are independent values. Nothing here requires them to
        ''' differ or match, and both can be 0 at once.
        ''' </summary>
        Public Property targetManagerId() As Integer
            Get
                Return Me.targetManagerIdField
            End Get
            Set
                Me.targetManagerIdField = value
            End Set
        End Property
    End Class
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Partial Public Class UDCallInfoCallback
        Inherits Object
        
        ''' <summary>
        ''' callbackMemo can be Nothing. callBackFlag and dialModeCode are plain Integers with no
        ''' range check here.
        ''' </summary>
        Private callBackFlagField As Integer
        
        ''' <summary>
        ''' The memo is stored with whatever length and characters arrive, and this class applies no
        ''' trimming or length limit.
        ''' </summary>
        Private callbackMemoField As String
        
        Private dialModeCodeField As Integer
        
        ''' <summary>
        ''' The name is spelled callBackFlag with a capital B, unlike callbackData and callbackMemo.
        ''' The element name comes from the property name, so that capital letter has to stay
        ''' exactly as written.
        ''' </summary>
        Public Property callBackFlag() As Integer
            Get
                Return Me.callBackFlagField
            End Get
            Set
                Me.callBackFlagField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property callbackMemo() As String
            Get
                Return Me.callbackMemoField
            End Get
            Set
                ' Assigning Nothing here makes the memo go out as nil, and assigning "" makes it
                ' go out as an empty element, so the two values stay distinguishable on the other
                ' side.
                Me.callbackMemoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' dialModeCode is stored exactly as sent; a value such as 7 stays 7 whether or not any
        ''' code elsewhere expects it.
        ''' </summary>
        Public Property dialModeCode() As Integer
            Get
                Return Me.dialModeCodeField
            End Get
            Set
                Me.dialModeCodeField = value
            End Set
        End Property
    End Class
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Partial Public Class UDCallInfoEmail
        Inherits Object
        
        ''' <summary>
        ''' Details of the e-mail behind a contact. The address fields are strings taken as sent and
        ''' may be Nothing. mailQueId and messageId read as 0 when their elements are missing.
        ''' </summary>
        Private forwardToMBoxField As String
        
        ''' <summary>
        ''' fromAddress is kept as one string. If the text holds a display name as well as an
        ''' address, both stay together in this value, because nothing here splits them.
        ''' </summary>
        Private fromAddressField As String
        
        Private mailQueIdField As Integer
        
        ''' <summary>
        ''' messageId and mailQueId are both signed 32-bit Integers, so 2147483647 is the largest
        ''' identifier either can carry.
        ''' </summary>
        Private messageIdField As Integer
        
        ''' <summary>
        ''' senderCC is a single string. If it holds several recipients, the separator between them
        ''' is kept exactly as sent, and splitting is left to the caller.
        ''' </summary>
        Private senderCCField As String
        
        Private senderDateTimeField As String
        
        Private senderNameField As String
        
        Private senderToField As String
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property forwardToMBox() As String
            Get
                Return Me.forwardToMBoxField
            End Get
            Set
                ' The setter stores the text unchanged; no address format is checked, so any
                ' string, including "", is accepted.
                Me.forwardToMBoxField = value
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
        
        Public Property mailQueId() As Integer
            Get
                Return Me.mailQueIdField
            End Get
            Set
                Me.mailQueIdField = value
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
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property senderCC() As String
            Get
                Return Me.senderCCField
            End Get
            Set
                Me.senderCCField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The value is kept as the text the service sends. No date parsing happens here, so its
        ''' format is whatever arrives, and it can be Nothing.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property senderDateTime() As String
            Get
                Return Me.senderDateTimeField
            End Get
            Set
                Me.senderDateTimeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' senderName and fromAddress are filled separately, so one can be Nothing while the other
        ''' holds a value.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property senderName() As String
            Get
                Return Me.senderNameField
            End Get
            Set
                Me.senderNameField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property senderTo() As String
            Get
                ' The getter returns the stored text as is, so a caller that needs several To
                ' recipients must split this string itself.
                Return Me.senderToField
            End Get
            Set
                Me.senderToField = value
            End Set
        End Property
    End Class
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Partial Public Class UDCallInfoOther
        Inherits Object
        
        ''' <summary>
        ''' Holds the numeric identifiers of the call. Every field is a value type, so an element
        ''' missing from the message leaves the field at 0, and that 0 cannot be told apart from a 0
        ''' the service really sent.
        ''' </summary>
        Private callCategoryField As Integer
        
        Private callIDField As Integer
        
        ''' <summary>
        ''' callType and callCategory are separate codes. Nothing here derives one from the other or
        ''' checks that a pair belongs together.
        ''' </summary>
        Private callTypeField As Integer
        
        Private eventCodeField As Integer
        
        ''' <summary>
        ''' originalServiceID and serviceID are stored independently. Equal and differing values are
        ''' kept the same way, and any comparison between them is left to the caller.
        ''' </summary>
        Private originalServiceIDField As Integer
        
        Private serviceIDField As Integer
        
        Public Property callCategory() As Integer
            Get
                Return Me.callCategoryField
            End Get
            Set
                Me.callCategoryField = value
            End Set
        End Property
        
        ''' <summary>
        ''' callID is a signed 32-bit Integer, so 2147483647 is the largest value it can hold. A
        ''' wire value such as 2147483648 cannot be read into it, and the whole message then fails
        ''' to deserialize rather than wrapping round.
        ''' </summary>
        Public Property callID() As Integer
            Get
                Return Me.callIDField
            End Get
            Set
                Me.callIDField = value
            End Set
        End Property
        
        Public Property callType() As Integer
            Get
                Return Me.callTypeField
            End Get
            Set
                Me.callTypeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' eventCode is a bare Integer, and this class does no mapping from the number to a name.
        ''' </summary>
        Public Property eventCode() As Integer
            Get
                Return Me.eventCodeField
            End Get
            Set
                Me.eventCodeField = value
            End Set
        End Property
        
        Public Property originalServiceID() As Integer
            Get
                Return Me.originalServiceIDField
            End Get
            Set
                Me.originalServiceIDField = value
            End Set
        End Property
        
        ''' <summary>
        ''' serviceID holds whatever number arrives. A 0 here can mean a missing element as easily
        ''' as a sent value.
        ''' </summary>
        Public Property serviceID() As Integer
            Get
                Return Me.serviceIDField
            End Get
            Set
                Me.serviceIDField = value
            End Set
        End Property
    End Class
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Partial Public Class UDCallInfoScreen
        Inherits Object
        
        ''' <summary>
        ''' Caller details, all strings and all nullable. Numbers kept as text keep leading zeros
        ''' and a plus sign, which an Integer would lose.
        ''' </summary>
        Private aniField As String
        
        ''' <summary>
        ''' callerID and ani are separate strings. Nothing here copies one into the other when only
        ''' one of them is present.
        ''' </summary>
        Private callerIDField As String
        
        Private dnisField As String
        
        ''' <summary>
        ''' Each name part may be Nothing on its own, so a display that joins firstName and lastName
        ''' has to allow for either one missing.
        ''' </summary>
        Private firstNameField As String
        
        Private lastNameField As String
        
        Private phoneNumberField As String
        
        ''' <summary>
        ''' The text is not checked as digits, so spaces, dashes or letters in ani are kept exactly
        ''' as sent.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property ani() As String
            Get
                Return Me.aniField
            End Get
            Set
                Me.aniField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property callerID() As String
            Get
                Return Me.callerIDField
            End Get
            Set
                Me.callerIDField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property dnis() As String
            Get
                ' dnis is returned as the stored string, so comparing it with a number needs an
                ' explicit conversion, which fails on text that is not numeric.
                Return Me.dnisField
            End Get
            Set
                Me.dnisField = value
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
        
        ''' <summary>
        ''' A full name is not built here. Joining firstName and lastName is left to the caller, who
        ''' must handle Nothing in either part.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property lastName() As String
            Get
                Return Me.lastNameField
            End Get
            Set
                Me.lastNameField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property phoneNumber() As String
            Get
                Return Me.phoneNumberField
            End Get
            Set
                ' Assignment stores the reference to the given string, and strings cannot be
                ' changed in place, so the stored number cannot be altered through another
                ' reference.
                Me.phoneNumberField = value
            End Set
        End Property
    End Class
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Partial Public Class UDCallInfoUserDefined
        Inherits Object
        
        ''' <summary>
        ''' The single item and the array are two separate members. Filling one does not fill the
        ''' other, and either can be Nothing on its own.
        ''' </summary>
        Private uDCallInfoUserDefinedItemField As UDCallInfoUserDefinedItem
        
        ''' <summary>
        ''' An array field starts as Nothing on a new instance. Arrays have a fixed length, so
        ''' adding an item means building a larger array, for example with ReDim Preserve, and
        ''' assigning it back.
        ''' </summary>
        Private userDefinedItemsField() As UDCallInfoUserDefinedItem
        
        ''' <summary>
        ''' The element name comes from this property's name, which matches the name of the item
        ''' type. Renaming the property to avoid that match would change the element it reads.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property UDCallInfoUserDefinedItem() As UDCallInfoUserDefinedItem
            Get
                Return Me.uDCallInfoUserDefinedItemField
            End Get
            Set
                Me.uDCallInfoUserDefinedItemField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Items keep the order in which they arrive, and nothing here removes or merges duplicate
        ''' keys. The array can be Nothing or empty.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property userDefinedItems() As UDCallInfoUserDefinedItem()
            Get
                ' The getter returns the stored array, not a copy, so assigning an element of the
                ' result replaces that item inside this object.
                Return Me.userDefinedItemsField
            End Get
            Set
                ' Loading these items into a Dictionary with Add throws ArgumentException on the
                ' second of two equal keys, such as "a" and "a", while assigning through the
                ' indexer keeps the last one; a Nothing key throws ArgumentNullException either
                ' way.
                Me.userDefinedItemsField = value
            End Set
        End Property
    End Class
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Partial Public Class UDCallInfoUserDefinedItem
        Inherits Object
        
        ''' <summary>
        ''' Key and value are strings that may each be Nothing on their own, so an item can carry a
        ''' value without a key, or a key without a value.
        ''' </summary>
        Private keyField As String
        
        ''' <summary>
        ''' Key comparison is left to the caller; with ordinary String equality, "Key" and "key"
        ''' count as two different keys.
        ''' </summary>
        Private valueField As String
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property key() As String
            Get
                ' The getter returns the key exactly as received, with no trimming, so a key with
                ' a trailing space does not equal the same key without it.
                Return Me.keyField
            End Get
            Set
                Me.keyField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property value() As String
            Get
                ' Inside Get there is no implicit parameter, so the bare name value there would
                ' refer to the property itself; the field is named explicitly for that reason.
                Return Me.valueField
            End Get
            Set
                ' Inside this setter the bare name value is the incoming argument, not the
                ' property of the same name, because the implicit Set parameter hides the member.
                ' Writing Me.value here would read the property instead of the new value.
                Me.valueField = value
            End Set
        End Property
    End Class
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Partial Public Class UDConference
        Inherits Object
        
        ''' <summary>
        ''' The call IDs involved in the conference arrive as three independent fields, along with
        ''' two agent indexes. None of them is checked against another here.
        ''' </summary>
        Private agentIndexField As Integer
        
        ''' <summary>
        ''' agentIndex and conferenceAgentIndex are stored separately. Both can hold the same
        ''' number, and nothing here checks that they differ.
        ''' </summary>
        Private conferenceAgentIndexField As Integer
        
        Private conferenceCallIDField As Integer
        
        Private consultCallIDField As Integer
        
        ''' <summary>
        ''' originalCallID, consultCallID and conferenceCallID can all be 0 at once when their
        ''' elements are missing, and that 0 cannot be told apart from a real call ID of 0.
        ''' </summary>
        Private originalCallIDField As Integer
        
        ''' <summary>
        ''' statusReason is a raw Integer, kept exactly as sent with no mapping to text.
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
        
        Public Property conferenceAgentIndex() As Integer
            Get
                Return Me.conferenceAgentIndexField
            End Get
            Set
                Me.conferenceAgentIndexField = value
            End Set
        End Property
        
        ''' <summary>
        ''' All three call IDs here share the 2147483647 ceiling of a signed 32-bit Integer.
        ''' </summary>
        Public Property conferenceCallID() As Integer
            Get
                Return Me.conferenceCallIDField
            End Get
            Set
                Me.conferenceCallIDField = value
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
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Partial Public Class UDAgentIndex
        Inherits Object
        
        ''' <summary>
        ''' Carries only the agent index. A missing element gives 0.
        ''' </summary>
        Private agentIndexField As Integer
        
        ''' <summary>
        ''' The whole SOAP form of this class is a single agentIndex element. An Integer has no
        ''' Nothing state, so it cannot travel as nil.
        ''' </summary>
        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                ' Integer is signed, so negative input is accepted as well; -1 is stored as -1
                ' with no check.
                Me.agentIndexField = value
            End Set
        End Property
    End Class
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Partial Public Class UDWrap
        Inherits Object
        
        ''' <summary>
        ''' statusReason is a raw Integer code, and nothing in this type maps it to text or checks
        ''' its range.
        ''' </summary>
        Private agentIndexField As Integer
        
        ''' <summary>
        ''' callID is a number carried in this message only; nothing here links it to a UDCallInfo
        ''' object.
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
        
        ''' <summary>
        ''' This callID has the same 32-bit range as the other call IDs in this namespace, so
        ''' 2147483647 is its upper limit.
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
        ''' The getter returns the stored code unchanged; turning it into text is left to the
        ''' caller.
        ''' </summary>
        Public Property statusReason() As Integer
            Get
                Return Me.statusReasonField
            End Get
            Set
                Me.statusReasonField = value
            End Set
        End Property
    End Class
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Partial Public Class UDIdle
        Inherits Object
        
        ''' <summary>
        ''' Holds the same two fields as UDLogout, but it is a distinct SOAP type, so one cannot be
        ''' read as the other.
        ''' </summary>
        Private agentIndexField As Integer
        
        ''' <summary>
        ''' statusReason is a plain Integer, so any value in the signed 32-bit range is kept as it
        ''' arrives.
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
        
        ''' <summary>
        ''' A missing element reads as 0, which cannot be told apart from a status reason that was
        ''' really sent as 0.
        ''' </summary>
        Public Property statusReason() As Integer
            Get
                Return Me.statusReasonField
            End Get
            Set
                Me.statusReasonField = value
            End Set
        End Property
    End Class
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Partial Public Class UDLogout
        Inherits Object
        
        ''' <summary>
        ''' statusReason is a raw Integer code. A missing element gives 0.
        ''' </summary>
        Private agentIndexField As Integer
        
        ''' <summary>
        ''' The field holds the reason number as it arrives; nothing here checks it against a list
        ''' of known values.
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
        
        ''' <summary>
        ''' The getter returns a copy of the code, so changing the result does not change this
        ''' UDLogout.
        ''' </summary>
        Public Property statusReason() As Integer
            Get
                Return Me.statusReasonField
            End Get
            Set
                Me.statusReasonField = value
            End Set
        End Property
    End Class
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Partial Public Class UDExternalRoute
        Inherits Object
        
        ''' <summary>
        ''' Both request type and route identifier are raw Integers with no range check here.
        ''' </summary>
        Private agentIndexField As Integer
        
        ''' <summary>
        ''' externalRequestType is independent of externalRouteId, and nothing here checks that a
        ''' given pair belongs together.
        ''' </summary>
        Private externalRequestTypeField As Integer
        
        ''' <summary>
        ''' externalRouteId is a signed 32-bit Integer, so a negative number such as -5 is kept as
        ''' -5.
        ''' </summary>
        Private externalRouteIdField As Integer
        
        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A missing element reads as 0, which looks the same as a request type really sent as 0.
        ''' </summary>
        Public Property externalRequestType() As Integer
            Get
                Return Me.externalRequestTypeField
            End Get
            Set
                Me.externalRequestTypeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The getter returns the stored number as is, with no lookup of a route behind it.
        ''' </summary>
        Public Property externalRouteId() As Integer
            Get
                Return Me.externalRouteIdField
            End Get
            Set
                Me.externalRouteIdField = value
            End Set
        End Property
    End Class
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Partial Public Class UDConsult
        Inherits Object
        
        ''' <summary>
        ''' The original call, the consult call and the consulted agent are separate fields. Each
        ''' reads as 0 when its element is missing.
        ''' </summary>
        Private agentIndexField As Integer
        
        ''' <summary>
        ''' consultCallID and originalCallID can hold the same number; nothing here requires them to
        ''' differ.
        ''' </summary>
        Private consultCallIDField As Integer
        
        ''' <summary>
        ''' consultedAgentIndex is separate from agentIndex, so the two agent numbers of a consult
        ''' are read from two distinct elements.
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
        
        ''' <summary>
        ''' Both agent indexes are signed Integers with no range check, so any value from
        ''' -2147483648 to 2147483647 is kept.
        ''' </summary>
        Public Property consultedAgentIndex() As Integer
            Get
                Return Me.consultedAgentIndexField
            End Get
            Set
                Me.consultedAgentIndexField = value
            End Set
        End Property
        
        ''' <summary>
        ''' originalCallID is stored as sent, and nothing here connects it to the callID of a
        ''' UDCallInfoOther object.
        ''' </summary>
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
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Partial Public Class UDSwitch
        Inherits Object
        
        ''' <summary>
        ''' switchId is a raw Integer. A missing element gives 0.
        ''' </summary>
        Private agentIndexField As Integer
        
        ''' <summary>
        ''' switchId is kept only as a number; this class does not look anything up from it.
        ''' </summary>
        Private switchIdField As Integer
        
        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The getter returns the stored value, which is 0 both for a missing element and for a
        ''' switch ID sent as 0.
        ''' </summary>
        Public Property switchId() As Integer
            Get
                Return Me.switchIdField
            End Get
            Set
                Me.switchIdField = value
            End Set
        End Property
    End Class
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Partial Public Class UDActive
        Inherits Object
        
        ''' <summary>
        ''' The address is a string and is not parsed or checked here. portNumber is a 32-bit
        ''' Integer, so any port up to 65535 fits, and 0 means the element was missing or really
        ''' sent as 0.
        ''' </summary>
        Private iPAddressField As String
        
        ''' <summary>
        ''' agentIndex is stored next to the address and port with no link between them checked
        ''' here.
        ''' </summary>
        Private agentIndexField As Integer
        
        Private callIDField As Integer
        
        ''' <summary>
        ''' mediaType is a raw Integer kept as sent, with no mapping to a name in this class.
        ''' </summary>
        Private mediaTypeField As Integer
        
        ''' <summary>
        ''' A port read from the wire is not checked against 0 to 65535, so a value such as 70000 is
        ''' stored as 70000.
        ''' </summary>
        Private portNumberField As Integer
        
        Private statusReasonField As Integer
        
        ''' <summary>
        ''' The element name is taken from the property name exactly as written, with this
        ''' capitalisation, because no element name is given. XML names are case-sensitive, so
        ''' renaming the property or changing its case stops it matching the element, and the value
        ''' then stays unset.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property IPAddress() As String
            Get
                ' The getter returns the address string unparsed, so converting it to an address
                ' object is left to the caller and can fail on malformed text.
                Return Me.iPAddressField
            End Get
            Set
                ' Any string is accepted, including "" and text that is not an address, because
                ' the setter performs no parsing.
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
        ''' The getter returns the stored number unchanged; a caller that opens a connection must
        ''' check the range itself.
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
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Partial Public Class UDCallReRouted
        Inherits Object
        
        ''' <summary>
        ''' callID is the same 32-bit Integer as in UDCallInfoOther, so values above 2147483647
        ''' cannot be read.
        ''' </summary>
        Private agentIndexField As Integer
        
        ''' <summary>
        ''' callID here is stored independently of any other message's call ID; nothing compares
        ''' them.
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
        
        ''' <summary>
        ''' The getter returns a copy of the stored number, so changing the result does not change
        ''' this object.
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
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Partial Public Class UDNotReady
        Inherits Object
        
        ''' <summary>
        ''' statusReason is a raw Integer code, and toParkState is a separate Boolean sent alongside
        ''' it.
        ''' </summary>
        Private agentIndexField As Integer
        
        ''' <summary>
        ''' statusReason and toParkState are read from separate elements, so either can be missing
        ''' while the other is present.
        ''' </summary>
        Private statusReasonField As Integer
        
        ''' <summary>
        ''' Boolean has no Nothing state, so this member cannot travel as nil and always holds True
        ''' or False.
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
        
        ''' <summary>
        ''' A missing element leaves this False, the Boolean default, which cannot be told apart
        ''' from an explicit False.
        ''' </summary>
        Public Property toParkState() As Boolean
            Get
                ' The getter returns the stored flag; a message that left the element out reads as
                ' False here.
                Return Me.toParkStateField
            End Get
            Set
                Me.toParkStateField = value
            End Set
        End Property
    End Class
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Partial Public Class UDCallXferred
        Inherits Object
        
        ''' <summary>
        ''' The call IDs and agent indexes from before and after the transfer travel in this one
        ''' message as separate fields. Nothing here links originalCallID to newCallID, and any of
        ''' them reads as 0 when its element is missing.
        ''' </summary>
        Private agentIndexField As Integer
        
        ''' <summary>
        ''' consultCallID sits alongside originalCallID and newCallID as a third independent number,
        ''' and all three can hold the same value.
        ''' </summary>
        Private consultCallIDField As Integer
        
        ''' <summary>
        ''' newCallID is a signed 32-bit Integer, so 2147483647 is the largest value it can carry.
        ''' </summary>
        Private newCallIDField As Integer
        
        ''' <summary>
        ''' originalAgentIndex and agentIndex are separate fields, so the agents from before and
        ''' after the transfer are read from two distinct elements.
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
        
        ''' <summary>
        ''' A newCallID of 0 may mean a missing element as easily as a value that was really sent.
        ''' </summary>
        Public Property newCallID() As Integer
            Get
                Return Me.newCallIDField
            End Get
            Set
                Me.newCallIDField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The getter returns the stored number unchanged; nothing here compares it with
        ''' agentIndex.
        ''' </summary>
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
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Partial Public Class UDNewService
        Inherits Object
        
        ''' <summary>
        ''' Carries a service definition with its call-data layout, disposition plan, dispositions
        ''' and settings. Several identifiers are repeated across these parts: serviceID here and
        ''' serviceid in serviceInfo, dispplanid in dispositionPlan, in each disposition and in
        ''' serviceInfo, and calldatadefid in callDataDef and in each field. They are plain copies,
        ''' and nothing in these types checks that they agree.
        ''' </summary>
        Private agentIndexField As Integer
        
        ''' <summary>
        ''' callDataDef is a single object, while callDataDefFields is an array, so the definition
        ''' and its fields arrive as separate members of this message.
        ''' </summary>
        Private callDataDefField As UDNotifyCallDataDef
        
        ''' <summary>
        ''' An array field starts as Nothing on a new instance, so code building a UDNewService must
        ''' create the array before filling it.
        ''' </summary>
        Private callDataDefFieldsField() As UDNotifyCallDataDefFields
        
        Private dispositionPlanField As UDNotifyDispositionPlan
        
        ''' <summary>
        ''' dispositions and dispositionPlan are separate members; a message can carry dispositions
        ''' while dispositionPlan is Nothing, or the other way round.
        ''' </summary>
        Private dispositionsField() As UDNotifyDispositions
        
        ''' <summary>
        ''' serviceID here is a plain copy and is not read from serviceInfo, so the two can
        ''' disagree.
        ''' </summary>
        Private serviceIDField As Integer
        
        ''' <summary>
        ''' serviceInfo starts as Nothing and is filled only when the message or the caller supplies
        ''' it.
        ''' </summary>
        Private serviceInfoField As UDNotifyService
        
        ''' <summary>
        ''' serviceSettings is held by reference, and like the other object members it can be
        ''' Nothing.
        ''' </summary>
        Private serviceSettingsField As UDNotifyServiceSettings
        
        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property callDataDef() As UDNotifyCallDataDef
            Get
                ' The getter returns the stored definition object, not a copy, so edits through
                ' the result change this UDNewService.
                Return Me.callDataDefField
            End Get
            Set
                Me.callDataDefField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Nothing and an empty array are different here. A nil element gives Nothing and an
        ''' element with no items gives an empty array, so a loop over this must allow for both.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property callDataDefFields() As UDNotifyCallDataDefFields()
            Get
                ' The getter returns the stored array itself, so sorting it in place, for example
                ' by fieldorder, reorders the items inside this object.
                Return Me.callDataDefFieldsField
            End Get
            Set
                ' The array reference is kept as given. An array assigned to two objects is
                ' shared, and a change to its items shows in both.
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
        
        ''' <summary>
        ''' The same rule applies as for callDataDefFields: Nothing when nil, possibly empty
        ''' otherwise, and kept in the order the items arrive.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property dispositions() As UDNotifyDispositions()
            Get
                Return Me.dispositionsField
            End Get
            Set
                Me.dispositionsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' serviceID reads as 0 when its element is missing, which cannot be told apart from an
        ''' explicit 0.
        ''' </summary>
        Public Property serviceID() As Integer
            Get
                Return Me.serviceIDField
            End Get
            Set
                Me.serviceIDField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property serviceInfo() As UDNotifyService
            Get
                ' serviceInfo can be Nothing, so reading serviceInfo.serviceid needs a check
                ' first, or it throws NullReferenceException.
                Return Me.serviceInfoField
            End Get
            Set
                Me.serviceInfoField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property serviceSettings() As UDNotifyServiceSettings
            Get
                ' The getter returns the stored settings object itself, so changes through the
                ' result affect this UDNewService.
                Return Me.serviceSettingsField
            End Get
            Set
                Me.serviceSettingsField = value
            End Set
        End Property
    End Class
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Partial Public Class UDNotifyCallDataDef
        Inherits Object
        
        ''' <summary>
        ''' Names one call-data definition. Its calldatadefid is the value that each
        ''' UDNotifyCallDataDefFields entry carries in its own calldatadefid.
        ''' </summary>
        Private calldatadefidField As Integer
        
        ''' <summary>
        ''' name is a nullable String and starts as Nothing on a new instance.
        ''' </summary>
        Private nameField As String
        
        ''' <summary>
        ''' tabledefid is kept only as a number; nothing here looks up a table from it.
        ''' </summary>
        Private tabledefidField As Integer
        
        ''' <summary>
        ''' calldatadefid is stored as sent, so a 0 here can come from a missing element.
        ''' </summary>
        Public Property calldatadefid() As Integer
            Get
                Return Me.calldatadefidField
            End Get
            Set
                Me.calldatadefidField = value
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
        
        Public Property tabledefid() As Integer
            Get
                Return Me.tabledefidField
            End Get
            Set
                Me.tabledefidField = value
            End Set
        End Property
    End Class
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Partial Public Class UDNotifyCallDataDefFields
        Inherits Object
        
        ''' <summary>
        ''' fieldorder is only a number carried with each field. The array is not sorted by it here,
        ''' so code that shows the fields in order has to sort them itself.
        ''' </summary>
        Private calldatadefidField As Integer
        
        ''' <summary>
        ''' fieldorder is stored as sent, so two fields can share the same order number or leave
        ''' gaps between numbers.
        ''' </summary>
        Private fieldorderField As Integer
        
        ''' <summary>
        ''' fieldtype is free text, not an enumeration; any string, or Nothing, is accepted.
        ''' </summary>
        Private fieldtypeField As String
        
        Private labelField As String
        
        ''' <summary>
        ''' mediatypeid is kept per field, so fields in one definition can carry different values.
        ''' </summary>
        Private mediatypeidField As Integer
        
        ''' <summary>
        ''' reservedword is a nullable String kept exactly as it arrives.
        ''' </summary>
        Private reservedwordField As String
        
        ''' <summary>
        ''' Each field carries its own calldatadefid. Matching fields to their definition means
        ''' comparing this value with UDNotifyCallDataDef.calldatadefid, which nothing here does.
        ''' </summary>
        Public Property calldatadefid() As Integer
            Get
                Return Me.calldatadefidField
            End Get
            Set
                Me.calldatadefidField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Fields arriving with fieldorder 3, 1, 2 stay in that order in the array, and sorting
        ''' gives 1, 2, 3. Two fields with the same number, such as 2 and 2, are both kept, and an
        ''' unstable sort like Array.Sort may place them either way round.
        ''' </summary>
        Public Property fieldorder() As Integer
            Get
                Return Me.fieldorderField
            End Get
            Set
                Me.fieldorderField = value
            End Set
        End Property
        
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
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Partial Public Class UDNotifyDispositionPlan
        Inherits Object
        
        ''' <summary>
        ''' desc can be Nothing, and the two identifiers read as 0 when their elements are missing.
        ''' </summary>
        Private descField As String
        
        ''' <summary>
        ''' dispid here is a single number and is not linked to the dispid values in the
        ''' dispositions array.
        ''' </summary>
        Private dispidField As Integer
        
        ''' <summary>
        ''' dispplanid is stored as sent and can differ from the copies in serviceInfo and in each
        ''' disposition.
        ''' </summary>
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
        
        ''' <summary>
        ''' The getter returns a copy of the number, so changing the result does not change the
        ''' plan.
        ''' </summary>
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
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Partial Public Class UDNotifyDispositions
        Inherits Object
        
        ''' <summary>
        ''' callbackf, exclusionf and salesf are Integers, not Booleans. Any value the service sends
        ''' is kept as it is, nothing here limits them to 0 and 1, and a missing element reads as 0.
        ''' </summary>
        Private callbackfField As Integer
        
        ''' <summary>
        ''' code and description are nullable strings that are set separately, so either can be
        ''' Nothing while the other holds text.
        ''' </summary>
        Private codeField As String
        
        ''' <summary>
        ''' The description is stored with whatever characters and length arrive, unchanged.
        ''' </summary>
        Private descriptionField As String
        
        ''' <summary>
        ''' dispid is kept per disposition; nothing here checks that each disposition's dispid is
        ''' unique within the array.
        ''' </summary>
        Private dispidField As Integer
        
        ''' <summary>
        ''' Each disposition carries its own dispplanid, which may or may not equal the plan's
        ''' dispplanid; nothing here compares them.
        ''' </summary>
        Private dispplanidField As Integer
        
        Private exclusionfField As Integer
        
        Private salesfField As Integer
        
        ''' <summary>
        ''' A callbackf of 2 is kept as 2, so a test for = 1 and a test for &lt;&gt; 0 give
        ''' different answers for the same disposition.
        ''' </summary>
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
        
        ''' <summary>
        ''' The getter returns the stored number unchanged, with no lookup of a matching
        ''' disposition.
        ''' </summary>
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
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Notify.EventService.UD.concerto.com")>  _
    Partial Public Class UDNotifyService
        Inherits Object
        
        ''' <summary>
        ''' dispplanid here is a separate copy of the plan identifier also sent in dispositionPlan.
        ''' Nothing here compares the two.
        ''' </summary>
        Private dispplanidField As Integer
        
        ''' <summary>
        ''' outgoingmask is a signed Integer, so a value with bit 31 set, &amp;H80000000, reads as
        ''' -2147483648, and a test such as &gt; 0 misses it.
        ''' </summary>
        Private outgoingmaskField As Integer
        
        ''' <summary>
        ''' servicec is the only text member of this class and can be Nothing.
        ''' </summary>
        Private servicecField As String
        
        ''' <summary>
        ''' serviceid here is separate from UDNewService.serviceID, and nothing here checks that
        ''' they match.
        ''' </summary>
        Private serviceidField As Integer
        
        Private servicetypeidField As Integer
        
        Public Property dispplanid() As Integer
            Get
                Return Me.dispplanidField
            End Get
            Set
                Me.dispplanidField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The getter returns the stored bits unchanged; any testing of individual bits is left to
        ''' the caller.
        ''' </summary>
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
        
        ''' <summary>
        ''' A serviceid of 0 may mean a missing element as easily as a value that was really sent.
        ''' </summary>
        Public Property serviceid() As Integer
            Get
                Return Me.serviceidField
            End Get
            Set
                Me.serviceidField = value
            End Set
        End Property
        
        ''' <summary>
        ''' servicetypeid is a raw Integer kept as sent, with no mapping to a name in this class.
        ''' </summary>
        Public Property servicetypeid() As Integer
            Get
                Return Me.servicetypeidField
            End Get
            Set
                Me.servicetypeidField = value
            End Set
        End Property
    End Class
    
End Namespace
