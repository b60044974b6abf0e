' Client-side SOAP proxy that exposes each remote operation as a blocking call and as an
' event-based asynchronous pair, all sent through the inherited SoapHttpClientProtocol. Each
' blocking method packs its arguments into an object array in parameter order, calls Invoke with
' the operation name, and casts element 0 of the returned array to the declared result type. Each
' asynchronous pair funnels into one overload that caches a per-operation completion delegate on
' first use, starts InvokeAsync, and later routes the outcome to a private callback. That callback
' repackages InvokeCompletedEventArgs into an operation-specific argument object and raises the
' matching Completed event, but only when a handler is attached. Byte arrays travel as base64
' text, and every operation shares one request and response namespace with literal, wrapped
' encoding.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace JalriMex
    
    Partial Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        Public Event OrderEntryRequestWithReplyNewCompleted As OrderEntryRequestWithReplyNewCompletedEventHandler
        
        Public Event GetExchConfirmationCompleted As GetExchConfirmationCompletedEventHandler
        
        Public Event OrderTimeTraceCompleted As OrderTimeTraceCompletedEventHandler
        
        ''' <summary>
        ''' The first attribute argument is the SOAPAction value sent with the request. Literal use
        ''' with Wrapped style puts all parameters inside one element named after the operation, in
        ''' the request namespace, so parameter names, types and order here must match the service
        ''' contract or the server will not bind them.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://trading.example/RunningAccountAuthorization_New", RequestNamespace:="http://trading.example/", ResponseNamespace:="http://trading.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RunningAccountAuthorization_New(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_Data() As Byte) As Boolean
            ' Invoke looks up this method's SOAP metadata by the name string, so the string must
            ' equal the method's own name and the array order must equal the parameter order. A
            ' SOAP fault or transport failure is thrown from this call, so the cast below is never
            ' reached on failure.
            Dim results() As Object = Me.Invoke("RunningAccountAuthorization_New", New Object() {p_Data})
            ' With Option Strict Off, a Nothing in element 0 would convert to False instead of
            ' throwing, so an absent reply value and a real False look the same to the caller.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub RunningAccountAuthorization_NewAsync(ByVal p_Data() As Byte)
            ' Passes Nothing as userState, so completions of calls started through this overload
            ' cannot be told apart by their UserState.
            Me.RunningAccountAuthorization_NewAsync(p_Data, Nothing)
        End Sub
        
        Public Overloads Sub RunningAccountAuthorization_NewAsync(ByVal p_Data() As Byte, ByVal userState As Object)
            ' The completion delegate is built on the first asynchronous call and kept in a field,
            ' so every later call of this operation reuses the same callback instead of allocating
            ' a new one.
            If (Me.RunningAccountAuthorization_NewOperationCompleted Is Nothing) Then
                Me.RunningAccountAuthorization_NewOperationCompleted = AddressOf Me.OnRunningAccountAuthorization_NewOperationCompleted
            End If
            ' InvokeAsync returns at once and the outcome arrives later through the cached
            ' delegate. userState comes back unchanged in the completed event and is also what
            ' CancelAsync on the base class uses to pick out this pending call, so give concurrent
            ' calls distinct states when they must be cancelled or matched individually.
            Me.InvokeAsync("RunningAccountAuthorization_New", New Object() {p_Data}, Me.RunningAccountAuthorization_NewOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Called by the base class when the request finishes, fails or is cancelled; arg is always
        ''' an InvokeCompletedEventArgs, which the cast below relies on.
        ''' </summary>
        Private Sub OnRunningAccountAuthorization_NewOperationCompleted(ByVal arg As Object)
            ' The event's backing field is Nothing when no handler is attached; in that case the
            ' outcome, including any Error, is discarded without notice, so subscribe before
            ' starting the call.
            If (Not (Me.RunningAccountAuthorization_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results carries the deserialized return values with the operation's result at
                ' index 0, while Error is set when the call failed. Handlers should check Error
                ' and Cancelled before relying on the result.
                RaiseEvent RunningAccountAuthorization_NewCompleted(Me, New RunningAccountAuthorization_NewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same encoding rules as the other operations; the three parameters become three child
        ''' elements of the wrapper in this order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://trading.example/SendMsgOnLogin", RequestNamespace:="http://trading.example/", ResponseNamespace:="http://trading.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendMsgOnLogin(ByVal ClientCode As String, ByVal ClientType As Short, ByVal iConnType As Short) As String
            ' ClientCode is sent as a string element, and the two Short values are sent as numeric
            ' text.
            Dim results() As Object = Me.Invoke("SendMsgOnLogin", New Object() {ClientCode, ClientType, iConnType})
            ' CType leaves a Nothing reply as Nothing for String, so callers should test for
            ' Nothing before using the returned text.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub SendMsgOnLoginAsync(ByVal ClientCode As String, ByVal ClientType As Short, ByVal iConnType As Short)
            ' Convenience overload that forwards with a Nothing userState.
            Me.SendMsgOnLoginAsync(ClientCode, ClientType, iConnType, Nothing)
        End Sub
        
        Public Overloads Sub SendMsgOnLoginAsync(ByVal ClientCode As String, ByVal ClientType As Short, ByVal iConnType As Short, ByVal userState As Object)
            If (Me.SendMsgOnLoginOperationCompleted Is Nothing) Then
                ' Cached once and reused; each operation keeps its own delegate field, so
                ' callbacks of different operations never mix.
                Me.SendMsgOnLoginOperationCompleted = AddressOf Me.OnSendMsgOnLoginOperationCompleted
            End If
            ' Arguments are packed in the same order as in the blocking SendMsgOnLogin, which is
            ' how the base class maps them onto the request.
            Me.InvokeAsync("SendMsgOnLogin", New Object() {ClientCode, ClientType, iConnType}, Me.SendMsgOnLoginOperationCompleted, userState)
        End Sub
        
        Private Sub OnSendMsgOnLoginOperationCompleted(ByVal arg As Object)
            If (Not (Me.SendMsgOnLoginCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler receives the returned string through the wrapped Results array,
                ' alongside error, cancellation and the caller's state.
                RaiseEvent SendMsgOnLoginCompleted(Me, New SendMsgOnLoginCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The byte array parameter is marked base64Binary, so its bytes are written as base64
        ''' text; Action goes as a plain number.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://trading.example/VIPAuth", RequestNamespace:="http://trading.example/", ResponseNamespace:="http://trading.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function VIPAuth(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_Data() As Byte, ByVal Action As Short) As String
            ' An empty array is written as an empty element, while a Nothing array is left out of
            ' the request entirely, so the server sees those two cases differently.
            Dim results() As Object = Me.Invoke("VIPAuth", New Object() {p_Data, Action})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub VIPAuthAsync(ByVal p_Data() As Byte, ByVal Action As Short)
            ' Forwards with Nothing as userState, so completed events for calls started here carry
            ' no state.
            Me.VIPAuthAsync(p_Data, Action, Nothing)
        End Sub
        
        Public Overloads Sub VIPAuthAsync(ByVal p_Data() As Byte, ByVal Action As Short, ByVal userState As Object)
            If (Me.VIPAuthOperationCompleted Is Nothing) Then
                Me.VIPAuthOperationCompleted = AddressOf Me.OnVIPAuthOperationCompleted
            End If
            ' Same two arguments in the same order as the blocking VIPAuth, delivered later
            ' through the cached callback.
            Me.InvokeAsync("VIPAuth", New Object() {p_Data, Action}, Me.VIPAuthOperationCompleted, userState)
        End Sub
        
        Private Sub OnVIPAuthOperationCompleted(ByVal arg As Object)
            If (Not (Me.VIPAuthCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The reply string reaches the handler through the wrapped results together with
                ' any error.
                RaiseEvent VIPAuthCompleted(Me, New VIPAuthCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' ProfileType and ProfileSetting are declared as Object, so the XML serializer writes each
        ''' with an xsi:type naming its runtime type; only types the serializer already knows, such
        ''' as primitives and strings, can be written, and others fail while the request is being
        ''' built.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://trading.example/UserProfile", RequestNamespace:="http://trading.example/", ResponseNamespace:="http://trading.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UserProfile(ByVal ClientCode As String, ByVal ProfileType As Object, ByVal ProfileSetting As Object) As Object
            ' ClientCode goes as a string element, and the two Object values are serialized
            ' according to whatever runtime types the caller passes.
            Dim results() As Object = Me.Invoke("UserProfile", New Object() {ClientCode, ProfileType, ProfileSetting})
            ' Returned uncast, so the caller gets whatever runtime type the serializer built from
            ' the reply's xsi:type, or an array of XML nodes when that type is not recognised;
            ' inspect the type before converting.
            Return results(0)
        End Function
        
        Public Overloads Sub UserProfileAsync(ByVal ClientCode As String, ByVal ProfileType As Object, ByVal ProfileSetting As Object)
            Me.UserProfileAsync(ClientCode, ProfileType, ProfileSetting, Nothing)
        End Sub
        
        Public Overloads Sub UserProfileAsync(ByVal ClientCode As String, ByVal ProfileType As Object, ByVal ProfileSetting As Object, ByVal userState As Object)
            If (Me.UserProfileOperationCompleted Is Nothing) Then
                Me.UserProfileOperationCompleted = AddressOf Me.OnUserProfileOperationCompleted
            End If
            ' Same three arguments as the blocking UserProfile, so the same serializer limits on
            ' the Object values apply here too.
            Me.InvokeAsync("UserProfile", New Object() {ClientCode, ProfileType, ProfileSetting}, Me.UserProfileOperationCompleted, userState)
        End Sub
        
        Private Sub OnUserProfileOperationCompleted(ByVal arg As Object)
            If (Not (Me.UserProfileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler gets the untyped result wrapped together with error, cancellation
                ' and the caller's state.
                RaiseEvent UserProfileCompleted(Me, New UserProfileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Operation with no parameters; the request wrapper element is sent empty.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://trading.example/IsNewSession", RequestNamespace:="http://trading.example/", ResponseNamespace:="http://trading.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsNewSession() As Boolean
            ' New Object(-1) {} has upper bound -1, which means zero elements, matching the empty
            ' parameter list of this operation.
            Dim results() As Object = Me.Invoke("IsNewSession", New Object(-1) {})
            ' A Nothing reply converts to False here as well, so False cannot distinguish an
            ' absent value from a real one.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub IsNewSessionAsync()
            Me.IsNewSessionAsync(Nothing)
        End Sub
        
        Public Overloads Sub IsNewSessionAsync(ByVal userState As Object)
            If (Me.IsNewSessionOperationCompleted Is Nothing) Then
                Me.IsNewSessionOperationCompleted = AddressOf Me.OnIsNewSessionOperationCompleted
            End If
            ' An empty argument array is passed just as in the blocking form.
            Me.InvokeAsync("IsNewSession", New Object(-1) {}, Me.IsNewSessionOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsNewSessionOperationCompleted(ByVal arg As Object)
            If (Not (Me.IsNewSessionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent IsNewSessionCompleted(Me, New IsNewSessionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://trading.example/GetSessionId", RequestNamespace:="http://trading.example/", ResponseNamespace:="http://trading.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSessionId() As String
            ' Zero-element argument array because the operation takes no input.
            Dim results() As Object = Me.Invoke("GetSessionId", New Object(-1) {})
            ' The reply string is cast directly; Nothing passes through unchanged.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetSessionIdAsync()
            Me.GetSessionIdAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetSessionIdAsync(ByVal userState As Object)
            If (Me.GetSessionIdOperationCompleted Is Nothing) Then
                Me.GetSessionIdOperationCompleted = AddressOf Me.OnGetSessionIdOperationCompleted
            End If
            ' No arguments; the result arrives later in GetSessionIdCompleted through the cached
            ' callback.
            Me.InvokeAsync("GetSessionId", New Object(-1) {}, Me.GetSessionIdOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSessionIdOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSessionIdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSessionIdCompleted(Me, New GetSessionIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Operation with no inputs and no return value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://trading.example/EndSession", RequestNamespace:="http://trading.example/", ResponseNamespace:="http://trading.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub EndSession()
            ' The returned array is ignored because there is no result, but Invoke still throws on
            ' a SOAP fault or transport error, so failures surface to the caller.
            Me.Invoke("EndSession", New Object(-1) {})
        End Sub
        
        Public Overloads Sub EndSessionAsync()
            Me.EndSessionAsync(Nothing)
        End Sub
        
        Public Overloads Sub EndSessionAsync(ByVal userState As Object)
            If (Me.EndSessionOperationCompleted Is Nothing) Then
                Me.EndSessionOperationCompleted = AddressOf Me.OnEndSessionOperationCompleted
            End If
            ' Starts the call with an empty argument array; any failure is reported only through
            ' EndSessionCompleted.
            Me.InvokeAsync("EndSession", New Object(-1) {}, Me.EndSessionOperationCompleted, userState)
        End Sub
        
        Private Sub OnEndSessionOperationCompleted(ByVal arg As Object)
            If (Not (Me.EndSessionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' With no result, a plain AsyncCompletedEventArgs is enough; invokeArgs.Results is
                ' not read, and only error, cancellation and state reach the handler.
                RaiseEvent EndSessionCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Both the parameter and the return value are base64Binary, so a byte array goes out as
        ''' base64 text and the reply element is decoded back into bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://trading.example/LoginRequest", RequestNamespace:="http://trading.example/", ResponseNamespace:="http://trading.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LoginRequest(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' BytesRes is the only argument; a Nothing array is left out of the request rather
            ' than sent as an empty element.
            Dim results() As Object = Me.Invoke("LoginRequest", New Object() {BytesRes})
            ' A reply with no result element yields Nothing, so check the array for Nothing before
            ' reading its Length or contents.
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub LoginRequestAsync(ByVal BytesRes() As Byte)
            Me.LoginRequestAsync(BytesRes, Nothing)
        End Sub
        
        Public Overloads Sub LoginRequestAsync(ByVal BytesRes() As Byte, ByVal userState As Object)
            If (Me.LoginRequestOperationCompleted Is Nothing) Then
                Me.LoginRequestOperationCompleted = AddressOf Me.OnLoginRequestOperationCompleted
            End If
            ' Same single byte-array argument as the blocking LoginRequest; the decoded bytes
            ' reach the handler through the wrapped results.
            Me.InvokeAsync("LoginRequest", New Object() {BytesRes}, Me.LoginRequestOperationCompleted, userState)
        End Sub
        
        Private Sub OnLoginRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.LoginRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LoginRequestCompleted(Me, New LoginRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same byte-array exchange as LoginRequest plus a Boolean, which is written as XML boolean
        ''' text.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://trading.example/LoginRequestNew", RequestNamespace:="http://trading.example/", ResponseNamespace:="http://trading.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LoginRequestNew(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte, ByVal p_bIsWebClient As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The byte array must stay first and the flag second, matching the parameter order the
            ' serializer maps them to.
            Dim results() As Object = Me.Invoke("LoginRequestNew", New Object() {BytesRes, p_bIsWebClient})
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub LoginRequestNewAsync(ByVal BytesRes() As Byte, ByVal p_bIsWebClient As Boolean)
            Me.LoginRequestNewAsync(BytesRes, p_bIsWebClient, Nothing)
        End Sub
        
        Public Overloads Sub LoginRequestNewAsync(ByVal BytesRes() As Byte, ByVal p_bIsWebClient As Boolean, ByVal userState As Object)
            If (Me.LoginRequestNewOperationCompleted Is Nothing) Then
                Me.LoginRequestNewOperationCompleted = AddressOf Me.OnLoginRequestNewOperationCompleted
            End If
            ' Both arguments are passed in the same order as in the blocking LoginRequestNew.
            Me.InvokeAsync("LoginRequestNew", New Object() {BytesRes, p_bIsWebClient}, Me.LoginRequestNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnLoginRequestNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.LoginRequestNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LoginRequestNewCompleted(Me, New LoginRequestNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same parameters and result type as LoginRequestNew; only the SOAPAction and element name
        ''' differ, so the name string alone decides which server operation runs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://trading.example/LoginRequestNew1", RequestNamespace:="http://trading.example/", ResponseNamespace:="http://trading.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LoginRequestNew1(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte, ByVal p_bIsWebClient As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Changing this string to another operation's name would silently send the request to
            ' that operation's metadata, since Invoke resolves by name.
            Dim results() As Object = Me.Invoke("LoginRequestNew1", New Object() {BytesRes, p_bIsWebClient})
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub LoginRequestNew1Async(ByVal BytesRes() As Byte, ByVal p_bIsWebClient As Boolean)
            Me.LoginRequestNew1Async(BytesRes, p_bIsWebClient, Nothing)
        End Sub
        
        Public Overloads Sub LoginRequestNew1Async(ByVal BytesRes() As Byte, ByVal p_bIsWebClient As Boolean, ByVal userState As Object)
            If (Me.LoginRequestNew1OperationCompleted Is Nothing) Then
                Me.LoginRequestNew1OperationCompleted = AddressOf Me.OnLoginRequestNew1OperationCompleted
            End If
            ' Mirrors the blocking LoginRequestNew1; the returned bytes arrive through
            ' LoginRequestNew1Completed.
            Me.InvokeAsync("LoginRequestNew1", New Object() {BytesRes, p_bIsWebClient}, Me.LoginRequestNew1OperationCompleted, userState)
        End Sub
        
        Private Sub OnLoginRequestNew1OperationCompleted(ByVal arg As Object)
            If (Not (Me.LoginRequestNew1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LoginRequestNew1Completed(Me, New LoginRequestNew1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Byte array in, byte array out, each carried as base64 text inside the wrapped request
        ''' and response.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://trading.example/PasswordChangeRequest", RequestNamespace:="http://trading.example/", ResponseNamespace:="http://trading.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PasswordChangeRequest(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Faults and transport errors are thrown here, before the cast, just as in the other
            ' blocking calls.
            Dim results() As Object = Me.Invoke("PasswordChangeRequest", New Object() {BytesRes})
            ' A missing result element gives Nothing rather than an empty array.
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub PasswordChangeRequestAsync(ByVal BytesRes() As Byte)
            Me.PasswordChangeRequestAsync(BytesRes, Nothing)
        End Sub
        
        Public Overloads Sub PasswordChangeRequestAsync(ByVal BytesRes() As Byte, ByVal userState As Object)
            If (Me.PasswordChangeRequestOperationCompleted Is Nothing) Then
                Me.PasswordChangeRequestOperationCompleted = AddressOf Me.OnPasswordChangeRequestOperationCompleted
            End If
            ' The single byte-array argument is sent asynchronously; the handler receives the
            ' decoded reply bytes.
            Me.InvokeAsync("PasswordChangeRequest", New Object() {BytesRes}, Me.PasswordChangeRequestOperationCompleted, userState)
        End Sub
        
        Private Sub OnPasswordChangeRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.PasswordChangeRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PasswordChangeRequestCompleted(Me, New PasswordChangeRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as PasswordChangeRequest, bound to a different SOAPAction and element name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://trading.example/PasswordChangeRequestNew", RequestNamespace:="http://trading.example/", ResponseNamespace:="http://trading.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PasswordChangeRequestNew(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The name string selects this operation's own metadata, separate from
            ' PasswordChangeRequest.
            Dim results() As Object = Me.Invoke("PasswordChangeRequestNew", New Object() {BytesRes})
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub PasswordChangeRequestNewAsync(ByVal BytesRes() As Byte)
            Me.PasswordChangeRequestNewAsync(BytesRes, Nothing)
        End Sub
        
        Public Overloads Sub PasswordChangeRequestNewAsync(ByVal BytesRes() As Byte, ByVal userState As Object)
            If (Me.PasswordChangeRequestNewOperationCompleted Is Nothing) Then
                Me.PasswordChangeRequestNewOperationCompleted = AddressOf Me.OnPasswordChangeRequestNewOperationCompleted
            End If
            ' Same argument packing as the blocking PasswordChangeRequestNew.
            Me.InvokeAsync("PasswordChangeRequestNew", New Object() {BytesRes}, Me.PasswordChangeRequestNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnPasswordChangeRequestNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.PasswordChangeRequestNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PasswordChangeRequestNewCompleted(Me, New PasswordChangeRequestNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Operation with five inputs and no result, so the response carries only success or a
        ''' fault.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://trading.example/SetPLMRequest_New", RequestNamespace:="http://trading.example/", ResponseNamespace:="http://trading.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SetPLMRequest_New(ByVal p_iStatus As Short, ByVal p_sClientCode As String, ByVal p_sMACAddress As String, ByVal p_sHDNo As String, ByVal p_sMachineID As String)
            ' The five values are mapped by position: the Short first, then the four strings; any
            ' string that is Nothing is left out of the request rather than sent as an empty
            ' element.
            Me.Invoke("SetPLMRequest_New", New Object() {p_iStatus, p_sClientCode, p_sMACAddress, p_sHDNo, p_sMachineID})
        End Sub
        
        Public Overloads Sub SetPLMRequest_NewAsync(ByVal p_iStatus As Short, ByVal p_sClientCode As String, ByVal p_sMACAddress As String, ByVal p_sHDNo As String, ByVal p_sMachineID As String)
            Me.SetPLMRequest_NewAsync(p_iStatus, p_sClientCode, p_sMACAddress, p_sHDNo, p_sMachineID, Nothing)
        End Sub
        
        Public Overloads Sub SetPLMRequest_NewAsync(ByVal p_iStatus As Short, ByVal p_sClientCode As String, ByVal p_sMACAddress As String, ByVal p_sHDNo As String, ByVal p_sMachineID As String, ByVal userState As Object)
            If (Me.SetPLMRequest_NewOperationCompleted Is Nothing) Then
                Me.SetPLMRequest_NewOperationCompleted = AddressOf Me.OnSetPLMRequest_NewOperationCompleted
            End If
            ' Arguments are packed in the same order as the blocking form; the completion carries
            ' no result value.
            Me.InvokeAsync("SetPLMRequest_New", New Object() {p_iStatus, p_sClientCode, p_sMACAddress, p_sHDNo, p_sMachineID}, Me.SetPLMRequest_NewOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetPLMRequest_NewOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetPLMRequest_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' No return value, so only error, cancellation and the caller's state reach
                ' SetPLMRequest_NewCompleted.
                RaiseEvent SetPLMRequest_NewCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same five inputs as SetPLMRequest_New plus one more Short, under its own SOAPAction.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://trading.example/SetPLMRequest_New1", RequestNamespace:="http://trading.example/", ResponseNamespace:="http://trading.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SetPLMRequest_New1(ByVal p_iStatus As Short, ByVal p_sClientCode As String, ByVal p_sMACAddress As String, ByVal p_sHDNo As String, ByVal p_sMachineID As String, ByVal p_iPLMsCount As Short)
            ' p_iPLMsCount must stay sixth in the array, because Invoke maps array entries to
            ' parameters by position, not by name; the returned array is ignored, but faults are
            ' still thrown.
            Me.Invoke("SetPLMRequest_New1", New Object() {p_iStatus, p_sClientCode, p_sMACAddress, p_sHDNo, p_sMachineID, p_iPLMsCount})
        End Sub
        
    End Class
    
End Namespace
