' Client-side SOAP proxy. The Service class turns each remote operation into a blocking method
' that calls Invoke and casts the first entry of the returned object array, plus two async
' overloads that go through InvokeAsync. An async call flows from the overload that takes a
' userState, through a per-operation callback delegate cached in a field on first use, into a
' private On…OperationCompleted handler. That handler wraps the base InvokeCompletedEventArgs in a
' typed event-args object and raises the matching Completed event. The typed event-args classes
' keep the raw results array and expose it through read-only properties that first rethrow any
' failure or cancellation. SecuredHeader carries a user name and password as a SOAP header on the
' operations whose SoapHeaderAttribute names SecuredHeaderValue.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TLService
    
    Partial Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion path for IsOTPValid. It follows the same shape as the other handlers and is
        ''' raised only when something subscribes.
        ''' </summary>
        Private Sub OnIsOTPValidOperationCompleted(ByVal arg As Object)
            ' Not binds more loosely than Is in Visual Basic, so this reads as Not
            ' (IsOTPValidCompletedEvent Is Nothing). IsOTPValidCompletedEvent is the hidden
            ' backing field the language creates for the IsOTPValidCompleted event, and it is
            ' non-Nothing only while at least one handler is attached.
            If (Not (Me.IsOTPValidCompletedEvent) Is Nothing) Then
                ' The parameter is typed Object only because the callback delegate passed to
                ' InvokeAsync has that shape. The value it carries is the InvokeCompletedEventArgs
                ' the base protocol builds for the finished call.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are moved into the typed args, so
                ' subscribers read the return value through a named property instead of indexing
                ' an Object array.
                RaiseEvent IsOTPValidCompleted(Me, New IsOTPValidCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The header comes from the member named SecuredHeaderValue on this class and must be set
        ''' before calling. With Wrapped, Literal binding, each parameter name becomes the XML
        ''' element name on the wire. Renaming userid or Password changes the request the server
        ''' receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/ForgotPassword_Manager", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ForgotPassword_Manager(ByVal userid As String, ByVal Password As String) As String
            ' Invoke blocks the calling thread until the response arrives, so calling it from a UI
            ' thread freezes the form for the round trip. A SOAP fault from the server surfaces
            ' here as SoapException. results(0) holds the return value.
            Dim results() As Object = Me.Invoke("ForgotPassword_Manager", New Object() {userid, Password})
            ' Invoke returns one entry per return value and out value, in response order. This
            ' operation has only a return value, so index 0 is the whole result.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards to the three-argument overload, so the lazy callback setup there applies to
        ''' both entry points.
        ''' </summary>
        Public Overloads Sub ForgotPassword_ManagerAsync(ByVal userid As String, ByVal Password As String)
            ' Starts the call with Nothing as userState, so the completion handler cannot tell
            ' overlapping calls apart.
            Me.ForgotPassword_ManagerAsync(userid, Password, Nothing)
        End Sub
        
        Public Overloads Sub ForgotPassword_ManagerAsync(ByVal userid As String, ByVal Password As String, ByVal userState As Object)
            ' The callback delegate is created on the first async call and reused for every later
            ' call of this operation. Each in-flight call is identified only by its userState, so
            ' overlapping calls need distinct userState objects.
            If (Me.ForgotPassword_ManagerOperationCompleted Is Nothing) Then
                ' AddressOf binds to this instance. Completions for calls started on this proxy
                ' therefore run this object's handler and raise this object's event, never another
                ' proxy's.
                Me.ForgotPassword_ManagerOperationCompleted = AddressOf Me.OnForgotPassword_ManagerOperationCompleted
            End If
            ' Returns at once. The outcome arrives only through the completion event.
            Me.InvokeAsync("ForgotPassword_Manager", New Object() {userid, Password}, Me.ForgotPassword_ManagerOperationCompleted, userState)
        End Sub
        
        Private Sub OnForgotPassword_ManagerOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the completion is dropped: the result and any error from the
            ' server are never seen. When the call starts on a Windows Forms UI thread, this
            ' callback runs back on that thread, so handlers may touch controls.
            If (Not (Me.ForgotPassword_ManagerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ForgotPassword_ManagerCompleted(Me, New ForgotPassword_ManagerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' SoapDocumentMethodAttribute sets the SOAPAction header to the given URI and places the
        ''' request and response wrapper elements in the service namespace. Changing any of these
        ''' strings changes what the server receives and how the response is matched.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/ForgotPassword_GetOwnerCode", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ForgotPassword_GetOwnerCode(ByVal ClientCode As String) As String
            ' A Nothing ClientCode is sent as an absent element. What the service then returns is
            ' decided by the server.
            Dim results() As Object = Me.Invoke("ForgotPassword_GetOwnerCode", New Object() {ClientCode})
            ' The owner code comes back as text and is handed over unchanged; any trimming,
            ' parsing or empty-value check is left to the caller.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Single-argument form. Completion is reported through
        ''' ForgotPassword_GetOwnerCodeCompleted with UserState Nothing.
        ''' </summary>
        Public Overloads Sub ForgotPassword_GetOwnerCodeAsync(ByVal ClientCode As String)
            Me.ForgotPassword_GetOwnerCodeAsync(ClientCode, Nothing)
        End Sub
        
        Public Overloads Sub ForgotPassword_GetOwnerCodeAsync(ByVal ClientCode As String, ByVal userState As Object)
            ' Same lazy delegate setup as the ForgotPassword_Manager overload. The field starts as
            ' Nothing and is filled on the first async call of this operation.
            If (Me.ForgotPassword_GetOwnerCodeOperationCompleted Is Nothing) Then
                Me.ForgotPassword_GetOwnerCodeOperationCompleted = AddressOf Me.OnForgotPassword_GetOwnerCodeOperationCompleted
            End If
            ' Arguments go into the Object array in the same order as the method's parameters. The
            ' serializer maps them to request elements by position, so reordering this array
            ' reorders or mismatches the request.
            Me.InvokeAsync("ForgotPassword_GetOwnerCode", New Object() {ClientCode}, Me.ForgotPassword_GetOwnerCodeOperationCompleted, userState)
        End Sub
        
        Private Sub OnForgotPassword_GetOwnerCodeOperationCompleted(ByVal arg As Object)
            ' The body runs only when a handler is attached. Without one, the owner code and any
            ' error from the call are discarded.
            If (Not (Me.ForgotPassword_GetOwnerCodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ForgotPassword_GetOwnerCodeCompleted(Me, New ForgotPassword_GetOwnerCodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Although this is a Sub, Invoke still waits for the server's empty response. A fault from
        ''' the server is thrown to the caller, so a failed log save surfaces as an exception here
        ''' rather than being ignored.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/SaveErrorLogs", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SaveErrorLogs(ByVal LoginID As String, ByVal ErrorLogs() As String)
            ' The string array is sent as a repeated sequence of elements, one per entry, in array
            ' order.
            Me.Invoke("SaveErrorLogs", New Object() {LoginID, ErrorLogs})
        End Sub
        
        ''' <summary>
        ''' Starts the call with UserState Nothing. SaveErrorLogsCompleted then reports only Error
        ''' and Cancelled.
        ''' </summary>
        Public Overloads Sub SaveErrorLogsAsync(ByVal LoginID As String, ByVal ErrorLogs() As String)
            Me.SaveErrorLogsAsync(LoginID, ErrorLogs, Nothing)
        End Sub
        
        Public Overloads Sub SaveErrorLogsAsync(ByVal LoginID As String, ByVal ErrorLogs() As String, ByVal userState As Object)
            If (Me.SaveErrorLogsOperationCompleted Is Nothing) Then
                Me.SaveErrorLogsOperationCompleted = AddressOf Me.OnSaveErrorLogsOperationCompleted
            End If
            ' LoginID and ErrorLogs are placed in parameter order, matching the order of elements
            ' inside the SaveErrorLogs request wrapper.
            Me.InvokeAsync("SaveErrorLogs", New Object() {LoginID, ErrorLogs}, Me.SaveErrorLogsOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveErrorLogsOperationCompleted(ByVal arg As Object)
            ' As with the other handlers, nothing is raised when no one is subscribed, so a failed
            ' asynchronous log save goes unnoticed unless a handler is attached.
            If (Not (Me.SaveErrorLogsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' SaveErrorLogs returns nothing, so plain AsyncCompletedEventArgs carries only
                ' Error, Cancelled and UserState. There is no Result to read.
                RaiseEvent SaveErrorLogsCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' With Wrapped style, Userid is written inside a BAQT_LinkNew element in the service
        ''' namespace. The result is read from the BAQT_LinkNewResponse wrapper, whose name the
        ''' framework derives from the method name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/BAQT_LinkNew", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function BAQT_LinkNew(ByVal Userid As String) As String
            ' The returned string is passed through as given; Nothing if the response element is
            ' empty or absent.
            Dim results() As Object = Me.Invoke("BAQT_LinkNew", New Object() {Userid})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub BAQT_LinkNewAsync(ByVal Userid As String)
            ' Uses Nothing as userState, like the other single-argument async overloads.
            Me.BAQT_LinkNewAsync(Userid, Nothing)
        End Sub
        
        Public Overloads Sub BAQT_LinkNewAsync(ByVal Userid As String, ByVal userState As Object)
            If (Me.BAQT_LinkNewOperationCompleted Is Nothing) Then
                Me.BAQT_LinkNewOperationCompleted = AddressOf Me.OnBAQT_LinkNewOperationCompleted
            End If
            ' Returns without waiting for the response. The string result reaches callers only
            ' through BAQT_LinkNewCompleted, carried in the typed args built by the handler below.
            Me.InvokeAsync("BAQT_LinkNew", New Object() {Userid}, Me.BAQT_LinkNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnBAQT_LinkNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.BAQT_LinkNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent BAQT_LinkNewCompleted(Me, New BAQT_LinkNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The XmlElement attributes with DataType base64Binary, on both the parameter and the
        ''' return value, make the serializer write BytesRes as base64 text and read the response
        ''' element back as base64.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/LoginForMobile", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LoginForMobile(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The byte array goes into the argument array by reference. Its contents are read
            ' while the request body is written during this blocking call.
            Dim results() As Object = Me.Invoke("LoginForMobile", New Object() {BytesRes})
            ' The base64 text in the response is decoded to this byte array before the cast.
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub LoginForMobileAsync(ByVal BytesRes() As Byte)
            ' Uses Nothing as userState. Overlapping mobile logins started through this overload
            ' share that same state.
            Me.LoginForMobileAsync(BytesRes, Nothing)
        End Sub
        
        Public Overloads Sub LoginForMobileAsync(ByVal BytesRes() As Byte, ByVal userState As Object)
            If (Me.LoginForMobileOperationCompleted Is Nothing) Then
                Me.LoginForMobileOperationCompleted = AddressOf Me.OnLoginForMobileOperationCompleted
            End If
            ' Like the other async overloads, this returns without waiting for the response.
            ' Overlapping mobile logins need distinct userState values so their completions can be
            ' matched to the calls that started them.
            Me.InvokeAsync("LoginForMobile", New Object() {BytesRes}, Me.LoginForMobileOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The returned byte array reaches subscribers through
        ''' LoginForMobileCompletedEventArgs.Result.
        ''' </summary>
        Private Sub OnLoginForMobileOperationCompleted(ByVal arg As Object)
            ' Same subscriber check as the other handlers. Without a handler, the returned byte
            ' array is dropped.
            If (Not (Me.LoginForMobileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LoginForMobileCompleted(Me, New LoginForMobileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels only the pending call whose userState matches. That call still completes, with
        ''' Cancelled set to True, so its handler runs and must not read Result.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Delegates straight to the base implementation. Shadows only hides the inherited
            ' member by name, so a call made through a SoapHttpClientProtocol reference reaches
            ' the same base method.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns True only when the address parses to host localhost, matched without regard to
        ''' case, on a port of 1024 or higher. Every other parsable address returns False.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A Nothing address returns False before any parsing is attempted.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' System.Uri throws UriFormatException for a relative or malformed address. Only
            ' Nothing is screened out above, so any other bad text reaches this constructor and
            ' throws.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Header sent with every operation marked SecuredHeaderAttribute. UserName and Password
    ''' serialize as child elements in the service namespace. IsNullable False means a Nothing
    ''' header is left out rather than written as a nil element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tradeservice.example/"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://tradeservice.example/", IsNullable:=false)>  _
    Public Class SecuredHeader
        Inherits System.Web.Services.Protocols.SoapHeader
        
        ''' <summary>
        ''' Backing field for UserName. It is written into the header exactly as set, with no
        ''' trimming or validation in this class.
        ''' </summary>
        Private userNameField As String
        
        ''' <summary>
        ''' Backing field for Password, serialized as a plain string child element of the header.
        ''' </summary>
        Private passwordField As String
        
        ''' <summary>
        ''' Attributes on the header element that match no declared property are collected here
        ''' instead of being dropped. This lets them round-trip when the header is sent back.
        ''' </summary>
        Private anyAttrField() As System.Xml.XmlAttribute
        
        ''' <summary>
        ''' The XmlSerializer uses the public property names UserName and Password as element names.
        ''' Renaming either property changes the header the server receives.
        ''' </summary>
        Public Property UserName() As String
            Get
                Return Me.userNameField
            End Get
            Set
                Me.userNameField = value
            End Set
        End Property
        
        Public Property Password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                Me.passwordField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlAnyAttributeAttribute makes the serializer fill this array when reading and write its
        ''' entries back onto the header element when sending. The array stays Nothing when no extra
        ''' attributes are present.
        ''' </summary>
        <System.Xml.Serialization.XmlAnyAttributeAttribute()>  _
        Public Property AnyAttr() As System.Xml.XmlAttribute()
            Get
                Return Me.anyAttrField
            End Get
            Set
                Me.anyAttrField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Empty type bound to the service namespace. An instance serializes as an element with no
    ''' content, and any child elements in a response are skipped on read because there are no
    ''' members to hold them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tradeservice.example/")>  _
    Public Class Subject
    End Class
    
    ''' <summary>
    ''' Typed completion args with a String Result. The base AsyncCompletedEventArgs keeps Error,
    ''' Cancelled and UserState; this class adds the results array and reads index 0 of it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class HoCallsForMobileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw results array from the completed call: one entry per return value and out value, in
        ''' response order.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly builds these from a completed call. The results
        ''' array is kept as received, and each property below reads one index of it.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The array is kept by reference, not copied.
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' RaiseExceptionIfNecessary throws InvalidOperationException if the call was
                ' cancelled. If the call failed, it throws TargetInvocationException with the
                ' failure as inner exception. Handlers should check Cancelled and Error before
                ' reading Result.
                Me.RaiseExceptionIfNecessary
                ' CType from Object to String uses Visual Basic's runtime conversion, so a
                ' non-string value would be turned into text instead of failing a type check, and
                ' Nothing stays Nothing.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed completion args whose Result reads index 0 of the results array as a Short, after the
    ''' usual error and cancellation check.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ValidateMobileClientCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Same construction as the other completion args: the base keeps the error, cancel flag
        ''' and state, and the array is stored for the property.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Short
            Get
                ' Because this throws on a failed or cancelled call, results(0) is only read after
                ' a successful response.
                Me.RaiseExceptionIfNecessary
                ' The boxed value is unboxed to Short. Reading it as another integer type would
                ' need a different cast.
                Return CType(Me.results(0),Short)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed completion args whose Result is a Byte array taken from index 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class TransPasswordCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The property returns the array held in results rather than a copy, so every read gives
        ''' the same instance.
        ''' </summary>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' The payload is returned as the raw byte array from the response. Any structure
                ' inside it is defined by the caller and the service, not here.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed completion args with a Byte array Result, built and read the same way as
    ''' TransPasswordCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ChangeTransPasswordCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' All handlers of one event receive the same args object and therefore the same array
        ''' instance. A handler that modifies the bytes changes what later handlers see.
        ''' </summary>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed completion args with a Byte array Result at index 0. Reading Result rethrows a stored
    ''' error or cancellation instead of returning bytes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class OrderEntryRequestForCommWithReplyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Handlers should check Cancelled and Error first; Result is only meaningful when both
        ''' show success.
        ''' </summary>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Structurally identical to OrderEntryRequestForCommWithReplyCompletedEventArgs. It is a
    ''' separate type so its Completed event has its own argument class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class OrderEntryRequestForCommWithReplyNewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed completion args whose Result is a DataSet read from index 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetClientProfileDetailCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Each read returns the same DataSet object, so rows or tables changed by one handler are
        ''' visible to the next handler and to any later read.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' The DataSet is rebuilt from the schema and data the service sends in the
                ' response.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed completion args whose Result is a Boolean read from index 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateClientProfileDetailsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Success is signalled by the Boolean itself. A False value means the service answered
        ''' False, because a failed or cancelled call throws before the conversion.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' CType of Nothing to Boolean gives False. However, RaiseExceptionIfNecessary
                ' throws first whenever the call failed or was cancelled.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed completion args with a Byte array Result, following the same index 0 pattern as the
    ''' other order-entry args.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class OrderEntryRequestWithReplyNewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed completion args with a Byte array Result at index 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class PlaceOrderCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The bytes are passed through without inspection; their length and layout are whatever
        ''' the response carried.
        ''' </summary>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same shape as PlaceOrderCompletedEventArgs, kept as its own type for its own Completed
    ''' event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class PlaceOrderNewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed completion args whose Result is an XmlElement rather than bytes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class PlaceOrderNewSpreadCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The response element is handed back as raw XML, so callers parse it themselves.
        ''' </summary>
        Public ReadOnly Property Result() As System.Xml.XmlElement
            Get
                Me.RaiseExceptionIfNecessary
                ' The returned XmlElement belongs to the XmlDocument created during
                ' deserialization. Adding it to another document requires ImportNode first.
                Return CType(Me.results(0),System.Xml.XmlElement)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed completion args for an operation with out values: a Boolean Result plus OTP and
    ''' Reason, all read from one results array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class VerifyClientToPlaceOrderCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' CType of a Nothing entry to Boolean would give False. The error check above
                ' throws first on a failed or cancelled call.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        ''' <summary>
        ''' This operation returns three values in one results array. Index 0 is the return value,
        ''' and 1 and 2 are the OTP and Reason out values in the order the response lists them.
        ''' Shifting an index here would silently put one value in another's property.
        ''' </summary>
        Public ReadOnly Property OTP() As Integer
            Get
                ' Each of the three properties repeats the error check, so reading OTP or Reason
                ' on a failed or cancelled call throws just as Result does.
                Me.RaiseExceptionIfNecessary
                ' CType from Object to Integer uses Visual Basic's runtime conversion. A Nothing
                ' entry converts to 0, which cannot be told apart from a returned OTP of 0.
                Return CType(Me.results(1),Integer)
            End Get
        End Property
        
        Public ReadOnly Property Reason() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Index 2 holds the Reason text. It is Nothing if the response carried no value
                ' for it.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed completion args with a Byte array Result at index 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SendOrderCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed completion args with a Byte array Result at index 0, read after the usual error and
    ''' cancellation check.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SendCommOrderRISKCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same Byte array pattern as SendCommOrderRISKCompletedEventArgs, kept as a separate type for
    ''' its own event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SendRISKOrdersCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed completion args whose Result is an XmlElement. The response fragment is handed back
    ''' unparsed, unlike the Byte array form of SendRISKOrdersCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SendRISKOrders_XMLCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Xml.XmlElement
            Get
                Me.RaiseExceptionIfNecessary
                ' As with the other XmlElement results, the node stays attached to the document
                ' built during deserialization.
                Return CType(Me.results(0),System.Xml.XmlElement)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed completion args with a Byte array Result at index 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SMOOrderEntryRequestWithReplyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed completion args whose Result is a String at index 0. It follows the runtime string
    ''' conversion described for HoCallsForMobileCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateConnectionCountCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed completion args with a Byte array Result at index 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetExchConfirmationNewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same shape as GetExchConfirmationNewCompletedEventArgs, kept as a separate type for its own
    ''' Completed event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetExchConfirmationSpreadCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed completion args whose Result is the raw XmlElement from index 0, left for the caller
    ''' to parse.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetCampaignsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Xml.XmlElement
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Xml.XmlElement)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed completion args whose Result is a DataSet at index 0. As with
    ''' GetClientProfileDetailCompletedEventArgs, each read returns the same instance.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetFanCodeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed completion args whose Result is a Boolean at index 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SetCampaignInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' A failed or cancelled call throws before this line, so a False result here is
                ' one the service actually returned.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
End Namespace
