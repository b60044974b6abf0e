' Holds the data classes that XmlSerializer writes into and reads from SOAP-encoded messages, and
' the event-argument classes that report the outcome of asynchronous web-service calls. Each data
' class is a set of private backing fields with public get/set properties. The serializer takes
' each element name from the property, and the SoapTypeAttribute namespace qualifies the type. The
' event-argument classes are built from a raw result array plus any error and cancellation flag.
' Reading Result first rethrows a stored failure and then returns the array's first element.
Namespace AgentWS

    ''' <summary>
    ''' SoapTypeAttribute ties this class to the SOAP-encoded namespace used on the wire.
    ''' Serializable also lets the runtime's binary serialization copy it. DebuggerStepThrough makes
    ''' the debugger skip over the plain accessors below.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDInfo

        Inherits Object

        ''' <summary>
        ''' Integer backing fields start at 0 and, being value types, always have a value to
        ''' serialize, so an unset Integer member goes out as 0 rather than being absent.
        ''' </summary>
        Private attachementIdField As Integer

        Private callDataDefIdField As Integer

        ''' <summary>
        ''' Array reference, Nothing until assigned, unlike the Integer fields around it.
        ''' </summary>
        Private categoryArrayField() As Integer

        Private classIdField As Integer

        ''' <summary>
        ''' String backing fields start as Nothing; the IsNullable attribute on their properties
        ''' decides how that Nothing is written.
        ''' </summary>
        Private descriptionField As String

        Private dispostionIdField As Integer

        ''' <summary>
        ''' Stored as text, so no date parsing or formatting happens here; whatever string the
        ''' caller sets is what the serializer emits.
        ''' </summary>
        Private fromDateField As String

        Private idField As Integer

        Private indicatorField As Integer

        Private ipAddress1Field As String

        Private ipAddress2Field As String

        Private listTypeField As Integer

        Private localeUserField As String

        Private mailIdField As Integer

        Private mailQIdField As Integer

        Private messageIdField As Integer

        Private minMsgIdField As Integer

        ''' <summary>
        ''' recordCount and rowCount are independent fields; nothing in this class keeps them
        ''' consistent with each other or with any array.
        ''' </summary>
        Private recordCountField As Integer

        Private recordingCommentField As String

        Private rowCountField As Integer

        ''' <summary>
        ''' The backing field for the searchField property, so the doubled "Field" suffix is the
        ''' naming pattern, not a typo to remove.
        ''' </summary>
        Private searchFieldField As String

        Private searchTextField As String

        Private searchTypeField As String

        Private seqNumField As Integer

        Private serviceIdField As Integer

        Private serviceTypeField As Integer

        Private statusIdField As Integer

        Private statusReasonsTypeField As Integer

        Private statusTypeField As Integer

        Private toDateField As String

        Private urlIdField As Integer

        Private userTypeField As Integer

        Private userTypeMaskField As Integer

        ''' <summary>
        ''' The property name, including its spelling, is the element name the serializer uses, so
        ''' renaming it changes the message and breaks matching with the service.
        ''' </summary>
        Public Property attachementId() As Integer
            Get
                Return Me.attachementIdField
            End Get
            Set
                Me.attachementIdField = value
            End Set
        End Property

        Public Property callDataDefId() As Integer
            Get
                Return Me.callDataDefIdField
            End Get
            Set
                Me.callDataDefIdField = value
            End Set
        End Property

        ''' <summary>
        ''' IsNullable:=true makes a Nothing array serialize as an element marked nil instead of
        ''' being left out; an empty array is a different case and serializes as an empty array.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property categoryArray() As Integer()
            Get
                Return Me.categoryArrayField
            End Get
            Set
                ' Stores the caller's array reference without copying, so later changes to that
                ' array by the caller are seen by this object and by the serializer.
                Me.categoryArrayField = value
            End Set
        End Property

        Public Property classId() As Integer
            Get
                Return Me.classIdField
            End Get
            Set
                Me.classIdField = value
            End Set
        End Property

        ''' <summary>
        ''' A Nothing description is sent as a nil element; an empty string is sent as an empty
        ''' element, so the two stay distinguishable to the receiver.
        ''' </summary>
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
        ''' Keep the spelling "dispostion" as it stands; it is the wire element name and must match
        ''' what the other side expects.
        ''' </summary>
        Public Property dispostionId() As Integer
            Get
                Return Me.dispostionIdField
            End Get
            Set
                Me.dispostionIdField = value
            End Set
        End Property

        ''' <summary>
        ''' No check ties fromDate to toDate; an empty or reversed range is passed through
        ''' unchanged.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property fromDate() As String
            Get
                Return Me.fromDateField
            End Get
            Set
                Me.fromDateField = value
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

        Public Property indicator() As Integer
            Get
                Return Me.indicatorField
            End Get
            Set
                Me.indicatorField = value
            End Set
        End Property

        ''' <summary>
        ''' ipAddress1 and ipAddress2 are plain strings with no format validation in this class.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property ipAddress1() As String
            Get
                Return Me.ipAddress1Field
            End Get
            Set
                Me.ipAddress1Field = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property ipAddress2() As String
            Get
                Return Me.ipAddress2Field
            End Get
            Set
                Me.ipAddress2Field = value
            End Set
        End Property

        Public Property listType() As Integer
            Get
                Return Me.listTypeField
            End Get
            Set
                Me.listTypeField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property localeUser() As String
            Get
                Return Me.localeUserField
            End Get
            Set
                Me.localeUserField = value
            End Set
        End Property

        Public Property mailId() As Integer
            Get
                Return Me.mailIdField
            End Get
            Set
                Me.mailIdField = value
            End Set
        End Property

        Public Property mailQId() As Integer
            Get
                Return Me.mailQIdField
            End Get
            Set
                Me.mailQIdField = value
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

        ''' <summary>
        ''' Integer property with no nullable marker, so it cannot express "not set" apart from 0.
        ''' </summary>
        Public Property minMsgId() As Integer
            Get
                Return Me.minMsgIdField
            End Get
            Set
                Me.minMsgIdField = value
            End Set
        End Property

        Public Property recordCount() As Integer
            Get
                Return Me.recordCountField
            End Get
            Set
                Me.recordCountField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property recordingComment() As String
            Get
                Return Me.recordingCommentField
            End Get
            Set
                Me.recordingCommentField = value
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

        ''' <summary>
        ''' searchField, searchText and searchType are three separate nullable strings; each can be
        ''' nil on its own.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property searchField() As String
            Get
                Return Me.searchFieldField
            End Get
            Set
                Me.searchFieldField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property searchText() As String
            Get
                Return Me.searchTextField
            End Get
            Set
                Me.searchTextField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property searchType() As String
            Get
                Return Me.searchTypeField
            End Get
            Set
                Me.searchTypeField = value
            End Set
        End Property

        ''' <summary>
        ''' Like every Integer member here, seqNum defaults to 0 and is always written.
        ''' </summary>
        Public Property seqNum() As Integer
            Get
                Return Me.seqNumField
            End Get
            Set
                Me.seqNumField = value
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

        Public Property serviceType() As Integer
            Get
                Return Me.serviceTypeField
            End Get
            Set
                Me.serviceTypeField = value
            End Set
        End Property

        Public Property statusId() As Integer
            Get
                Return Me.statusIdField
            End Get
            Set
                Me.statusIdField = value
            End Set
        End Property

        Public Property statusReasonsType() As Integer
            Get
                Return Me.statusReasonsTypeField
            End Get
            Set
                Me.statusReasonsTypeField = value
            End Set
        End Property

        Public Property statusType() As Integer
            Get
                Return Me.statusTypeField
            End Get
            Set
                Me.statusTypeField = value
            End Set
        End Property

        ''' <summary>
        ''' Nil when Nothing, for the same reason as fromDate above.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property toDate() As String
            Get
                Return Me.toDateField
            End Get
            Set
                Me.toDateField = value
            End Set
        End Property

        Public Property urlId() As Integer
            Get
                Return Me.urlIdField
            End Get
            Set
                Me.urlIdField = value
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

        ''' <summary>
        ''' Held as a plain Integer; this class does no bit handling on userTypeMask and simply
        ''' stores whatever value is assigned.
        ''' </summary>
        Public Property userTypeMask() As Integer
            Get
                Return Me.userTypeMaskField
            End Get
            Set
                Me.userTypeMaskField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Same attribute set as UDInfo, so this class is also serialized in SOAP-encoded form under
    ''' the same namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDMonitor

        Inherits Object

        ''' <summary>
        ''' The field's "ID" casing matches the property, which fixes the element name as agentID.
        ''' </summary>
        Private agentIDField As String

        Private agentIndexField As Integer

        Private agentStationIDField As String

        Private monitoringIDField As Integer

        Private monitoringStationIDField As String

        Private requestTypeField As Integer

        ''' <summary>
        ''' A Nothing agentID is emitted as a nil element because of IsNullable:=true.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property agentID() As String
            Get
                Return Me.agentIDField
            End Get
            Set
                Me.agentIDField = value
            End Set
        End Property

        ''' <summary>
        ''' The same property name, agentIndex, also appears on UDAgentInfo; each class keeps its
        ''' own field, and nothing links the two values.
        ''' </summary>
        Public Property agentIndex() As Integer
            Get
                Return Me.agentIndexField
            End Get
            Set
                Me.agentIndexField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property agentStationID() As String
            Get
                Return Me.agentStationIDField
            End Get
            Set
                Me.agentStationIDField = value
            End Set
        End Property

        Public Property monitoringID() As Integer
            Get
                Return Me.monitoringIDField
            End Get
            Set
                Me.monitoringIDField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property monitoringStationID() As String
            Get
                Return Me.monitoringStationIDField
            End Get
            Set
                Me.monitoringStationIDField = value
            End Set
        End Property

        ''' <summary>
        ''' requestType is a bare Integer; its meaning is not interpreted in this class.
        ''' </summary>
        Public Property requestType() As Integer
            Get
                Return Me.requestTypeField
            End Get
            Set
                Me.requestTypeField = value
            End Set
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDUpdate

        Inherits Object

        Private updateCommandField As String

        ''' <summary>
        ''' Nil is written when no command has been set.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property updateCommand() As String
            Get
                Return Me.updateCommandField
            End Get
            Set
                Me.updateCommandField = value
            End Set
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDWarning

        Inherits Object

        Private warnTypeField As Integer

        Public Property warnType() As Integer
            Get
                Return Me.warnTypeField
            End Get
            Set
                Me.warnTypeField = value
            End Set
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDTransfer

        Inherits Object

        ''' <summary>
        ''' Object reference, Nothing by default; the serializer writes it as a nested element, or
        ''' nil when Nothing.
        ''' </summary>
        Private callInfoUserDefinedField As UDCallInfoUserDefinedIn

        Private conferenceCallIDField As Integer

        Private originalCallIDField As Integer

        Private serviceIDField As Integer

        ''' <summary>
        ''' Keep the spelling "thirdPary"; it is the element name used when this property is
        ''' serialized.
        ''' </summary>
        Private thirdParyCallIDField As Integer

        Private transferTypeField As Integer

        ''' <summary>
        ''' Setting this stores the reference only; changes made later to the same nested object
        ''' show up when this UDTransfer is serialized.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property callInfoUserDefined() As UDCallInfoUserDefinedIn
            Get
                Return Me.callInfoUserDefinedField
            End Get
            Set
                Me.callInfoUserDefinedField = value
            End Set
        End Property

        Public Property conferenceCallID() As Integer
            Get
                Return Me.conferenceCallIDField
            End Get
            Set
                Me.conferenceCallIDField = value
            End Set
        End Property

        ''' <summary>
        ''' Each call ID is a separate Integer; the class does not require them to differ from each
        ''' other.
        ''' </summary>
        Public Property originalCallID() As Integer
            Get
                Return Me.originalCallIDField
            End Get
            Set
                Me.originalCallIDField = value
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

        Public Property thirdParyCallID() As Integer
            Get
                Return Me.thirdParyCallIDField
            End Get
            Set
                Me.thirdParyCallIDField = value
            End Set
        End Property

        Public Property transferType() As Integer
            Get
                Return Me.transferTypeField
            End Get
            Set
                Me.transferTypeField = value
            End Set
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDStateInput

        Inherits Object

        Private stateTypeField As Integer

        Public Property stateType() As Integer
            Get
                Return Me.stateTypeField
            End Get
            Set
                Me.stateTypeField = value
            End Set
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Client.AgentService.UD.concerto.com")>  _
    Public Class UDAgentInfo

        Inherits Object

        ''' <summary>
        ''' The field starts with lowercase "aTM" while the property is "ATMAddress"; the property
        ''' name is what appears on the wire.
        ''' </summary>
        Private aTMAddressField As String

        Private agentIndexField As Integer

        Private agentLoginNameField As String

        Private agentMboxField As String

        Private agentRouteAccessIDField As Integer

        Private agentTypeField As Integer

        Private agentVCIField As Integer

        Private agentVPIField As Integer

        Private agentWorkgroupIDField As Integer

        Private codecField As Integer

        ''' <summary>
        ''' errorMessage is an ordinary data member; setting it does not raise anything or change
        ''' the other fields.
        ''' </summary>
        Private errorMessageField As String

        Private firstNameField As String

        Private ipAddressField As String

        Private lastNameField As String

        Private loginTypeField As String

        Private ntSwitchIDField As Integer

        ''' <summary>
        ''' passcode and password are separate strings; each is kept and serialized exactly as
        ''' assigned, with nil for Nothing.
        ''' </summary>
        Private passcodeField As String

        Private passwordField As String

        ''' <summary>
        ''' payloadLength, rtpPort and codec are stored as Integers without range checks, so any
        ''' Int32 value, negative ones included, is accepted and sent.
        ''' </summary>
        Private payloadLengthField As Integer

        Private referenceIDField As Integer

        Private rtpPortField As Integer

        Private serverTypeField As Integer

        Private stationIdField As String

        ''' <summary>
        ''' Because the property name sets the element name, this serializes as ATMAddress, not
        ''' aTMAddress.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property ATMAddress() As String
            Get
                Return Me.aTMAddressField
            End Get
            Set
                Me.aTMAddressField = value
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
        Public Property agentLoginName() As String
            Get
                Return Me.agentLoginNameField
            End Get
            Set
                Me.agentLoginNameField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property agentMbox() As String
            Get
                Return Me.agentMboxField
            End Get
            Set
                Me.agentMboxField = value
            End Set
        End Property

        Public Property agentRouteAccessID() As Integer
            Get
                Return Me.agentRouteAccessIDField
            End Get
            Set
                Me.agentRouteAccessIDField = value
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

        ''' <summary>
        ''' agentVCI and agentVPI are independent Integers with no validation between them.
        ''' </summary>
        Public Property agentVCI() As Integer
            Get
                Return Me.agentVCIField
            End Get
            Set
                Me.agentVCIField = value
            End Set
        End Property

        Public Property agentVPI() As Integer
            Get
                Return Me.agentVPIField
            End Get
            Set
                Me.agentVPIField = value
            End Set
        End Property

        Public Property agentWorkgroupID() As Integer
            Get
                Return Me.agentWorkgroupIDField
            End Get
            Set
                Me.agentWorkgroupIDField = value
            End Set
        End Property

        Public Property codec() As Integer
            Get
                Return Me.codecField
            End Get
            Set
                Me.codecField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property errorMessage() As String
            Get
                Return Me.errorMessageField
            End Get
            Set
                Me.errorMessageField = value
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
        Public Property ipAddress() As String
            Get
                Return Me.ipAddressField
            End Get
            Set
                Me.ipAddressField = value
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

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property loginType() As String
            Get
                Return Me.loginTypeField
            End Get
            Set
                Me.loginTypeField = value
            End Set
        End Property

        ''' <summary>
        ''' ntSwitchID defaults to 0 like the other Integer members.
        ''' </summary>
        Public Property ntSwitchID() As Integer
            Get
                Return Me.ntSwitchIDField
            End Get
            Set
                Me.ntSwitchIDField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property passcode() As String
            Get
                Return Me.passcodeField
            End Get
            Set
                Me.passcodeField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                Me.passwordField = value
            End Set
        End Property

        Public Property payloadLength() As Integer
            Get
                Return Me.payloadLengthField
            End Get
            Set
                Me.payloadLengthField = value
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

        Public Property rtpPort() As Integer
            Get
                Return Me.rtpPortField
            End Get
            Set
                Me.rtpPortField = value
            End Set
        End Property

        Public Property serverType() As Integer
            Get
                Return Me.serverTypeField
            End Get
            Set
                Me.serverTypeField = value
            End Set
        End Property

        ''' <summary>
        ''' stationId uses lowercase "d", unlike agentStationID on UDMonitor; the two names differ
        ''' on the wire.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property stationId() As String
            Get
                Return Me.stationIdField
            End Get
            Set
                Me.stationIdField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Event arguments for a completed asynchronous call, built from the call's raw result array.
    ''' No Serializable or SOAP attributes here: these objects are handed to completion handlers,
    ''' not sent.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getStateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Holds every value the call returned; only index 0 is exposed through Result.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Friend limits construction to code in this assembly. The base class keeps exception,
        ''' cancelled and userState, which later decide whether Result throws.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Keeps the array reference as given; it is not copied or checked for length here.
            Me.results = results
        End Sub

        ''' <summary>
        ''' Typed as Object, so callers must cast the value themselves.
        ''' </summary>
        Public ReadOnly Property Result() As Object
            Get
                ' The base class throws if the call failed or was cancelled. An error is rethrown
                ' wrapped in a TargetInvocationException, and cancellation raises an
                ' InvalidOperationException, so results is read only after a successful call.
                Me.RaiseExceptionIfNecessary
                ' Needs a non-null array with at least one element. For results = {x}, no error
                ' and not cancelled, Result returns x; with an empty array, indexing throws
                ' IndexOutOfRangeException.
                Return CType(Me.results(0),Object)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Same structure as getStateCompletedEventArgs, with the result again exposed as Object.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' Passes error, cancellation and user state to AsyncCompletedEventArgs, which exposes them
        ''' as Error, Cancelled and UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Object
            Get
                ' This check runs before the array access; without it, a failed call would expose
                ' whatever the array held instead of the error.
                Me.RaiseExceptionIfNecessary
                ' Casting Object to Object does no conversion, so any value, Nothing included, is
                ' returned unchanged.
                Return CType(Me.results(0),Object)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Event arguments for another completed call, built the same way and also returning Object.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getExpertsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' The getter throws on failure or cancellation before touching results, as in the classes
        ''' above.
        ''' </summary>
        Public ReadOnly Property Result() As Object
            Get
                Me.RaiseExceptionIfNecessary
                ' Only the first array element is returned; any further elements are not reachable
                ' through this class.
                Return CType(Me.results(0),Object)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The only event-argument class here whose Result is strongly typed, as UDState.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getAgentStateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' The constructor does not check that results(0) is a UDState; that is checked only when
        ''' Result is read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Callers get a UDState directly and need no cast of their own.
        ''' </summary>
        Public ReadOnly Property Result() As UDState
            Get
                Me.RaiseExceptionIfNecessary
                ' CType throws InvalidCastException if the first element is some other type; a
                ' Nothing element passes the cast and comes back as Nothing.
                Return CType(Me.results(0),UDState)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Built the same way as the other event-argument classes, with the result returned as Object.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getRemoteInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The array reference is kept for later reads by Result; its contents are not looked
            ' at here.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Object
            Get
                ' UserState stays readable from the base class even when this call throws, so a
                ' handler can still match the call it had started.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Object)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Event arguments for completion of the recordingManagement call, following the same pattern.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class recordingManagementCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' Error, Cancelled and UserState are passed straight through to AsyncCompletedEventArgs.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Object
            Get
                ' A cancelled call makes this throw InvalidOperationException even when results
                ' holds data.
                Me.RaiseExceptionIfNecessary
                ' Returns the first returned value as Object; with a null results array this line
                ' throws NullReferenceException.
                Return CType(Me.results(0),Object)
            End Get
        End Property
    End Class
End Namespace
