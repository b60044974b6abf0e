' Client-side SOAP proxy calls to a remote trading service. Each operation comes as a blocking
' call, two Async overloads and a private completion handler. The blocking form passes its
' arguments to the base Invoke, which sends a wrapped, literal SOAP request with the
' SecuredHeaderValue header and returns the reply's values as an object array whose first slot is
' the return value. The Async forms create one callback delegate per operation on first use, start
' InvokeAsync with it, and the handler turns the base class's InvokeCompletedEventArgs into that
' operation's Completed event. The header is read from SecuredHeaderValue at call time, so it
' should be set before any call.
Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace JalriMex
    
    Partial Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/GetClientCode", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetClientCode(ByVal p_sContactNumber As String) As String
            ' Invoke finds this class's method by the name given, so the string must match the
            ' method name exactly. The object array is matched to that method's parameters by
            ' position, so reordering one without the other sends values under the wrong XML
            ' elements.
            Dim results() As Object = Me.Invoke("GetClientCode", New Object() {p_sContactNumber})
            ' results(0) holds the deserialized return element. A SOAP fault makes Invoke throw
            ' before this line, so reaching it means the service replied normally.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetClientCodeAsync(ByVal p_sContactNumber As String)
            ' Passing Nothing as userState leaves the completion event's UserState empty, so
            ' callers running several GetClientCode calls at once cannot tell the replies apart
            ' through it. Use the two-argument overload for that.
            Me.GetClientCodeAsync(p_sContactNumber, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetClientCodeAsync(ByVal p_sContactNumber As String, ByVal userState As Object)
            ' The delegate is built on the first async call and kept in its field, so every later
            ' call reuses one instance instead of allocating a new one.
            If (Me.GetClientCodeOperationCompleted Is Nothing) Then
                Me.GetClientCodeOperationCompleted = AddressOf Me.OnGetClientCodeOperationCompleted
            End If
            ' InvokeAsync returns at once. When the reply or an error arrives, the stored delegate
            ' runs OnGetClientCodeOperationCompleted, and userState travels unchanged into the
            ' event arguments.
            Me.InvokeAsync("GetClientCode", New Object() {p_sContactNumber}, Me.GetClientCodeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Bridges the base class's untyped callback to the public GetClientCodeCompleted event.
        ''' </summary>
        Private Sub OnGetClientCodeOperationCompleted(ByVal arg As Object)
            ' GetClientCodeCompletedEvent is the hidden backing field VB creates for the
            ' GetClientCodeCompleted event. When no handler is attached, the reply, including any
            ' error, is dropped without notice.
            If (Not (Me.GetClientCodeCompletedEvent) Is Nothing) Then
                ' The cast relies on the base class handing its callback an
                ' InvokeCompletedEventArgs built from the finished request.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args object carries Results alongside Error, Cancelled and UserState,
                ' so handlers should check Error and Cancelled before reading the result.
                RaiseEvent GetClientCodeCompleted(Me, New GetClientCodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/LogOut", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogOut(ByVal p_sClientCode As String, ByVal MachineID As String, ByVal ITS_IP As String, ByVal ServerIP As String, ByVal ClientIP As String) As Byte
            ' The five strings are sent in this exact order. Swapping two of them, for example
            ' ServerIP and ClientIP, would still compile but would send each value under the
            ' other's element.
            Dim results() As Object = Me.Invoke("LogOut", New Object() {p_sClientCode, MachineID, ITS_IP, ServerIP, ClientIP})
            ' The reply is a single Byte rather than a Boolean. CType only unboxes the already
            ' deserialized value, and what each byte value means is left to the service.
            Return CType(results(0),Byte)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LogOutAsync(ByVal p_sClientCode As String, ByVal MachineID As String, ByVal ITS_IP As String, ByVal ServerIP As String, ByVal ClientIP As String)
            ' Behaves like the six-argument overload with no userState, so completions of
            ' overlapping LogOut calls share an empty UserState.
            Me.LogOutAsync(p_sClientCode, MachineID, ITS_IP, ServerIP, ClientIP, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LogOutAsync(ByVal p_sClientCode As String, ByVal MachineID As String, ByVal ITS_IP As String, ByVal ServerIP As String, ByVal ClientIP As String, ByVal userState As Object)
            ' Each operation keeps its own delegate field, so LogOut completions always reach
            ' OnLogOutOperationCompleted and never another operation's handler.
            If (Me.LogOutOperationCompleted Is Nothing) Then
                Me.LogOutOperationCompleted = AddressOf Me.OnLogOutOperationCompleted
            End If
            ' The array must list the same five values in the same order as the blocking LogOut,
            ' because serialization is driven by that method's parameter list.
            Me.InvokeAsync("LogOut", New Object() {p_sClientCode, MachineID, ITS_IP, ServerIP, ClientIP}, Me.LogOutOperationCompleted, userState)
        End Sub
        
        Private Sub OnLogOutOperationCompleted(ByVal arg As Object)
            ' With no LogOutCompleted subscriber, the Byte result and any fault from the
            ' asynchronous call are discarded.
            If (Not (Me.LogOutCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event is raised from the callback the base class schedules. When the call
                ' started on a thread with a synchronization context, such as a UI thread,
                ' handlers run there.
                RaiseEvent LogOutCompleted(Me, New LogOutCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/PasswordChangeRequest", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PasswordChangeRequest(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The byte array travels as one base64Binary element and the reply is decoded the same
            ' way. The proxy neither inspects nor changes the bytes, so their layout is agreed
            ' between caller and service.
            Dim results() As Object = Me.Invoke("PasswordChangeRequest", New Object() {BytesRes})
            ' The cast returns the decoded array itself. An empty or absent return element can
            ' leave it Nothing, so callers should check before reading its length.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub PasswordChangeRequestAsync(ByVal BytesRes() As Byte)
            ' Forwards with a Nothing userState, like the other single-state overloads.
            Me.PasswordChangeRequestAsync(BytesRes, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PasswordChangeRequestAsync(ByVal BytesRes() As Byte, ByVal userState As Object)
            ' The delegate is created once per proxy instance and reused for every
            ' PasswordChangeRequest async call.
            If (Me.PasswordChangeRequestOperationCompleted Is Nothing) Then
                Me.PasswordChangeRequestOperationCompleted = AddressOf Me.OnPasswordChangeRequestOperationCompleted
            End If
            ' BytesRes is placed in the array as is, so if the caller changes the array before the
            ' request is serialized, the changed bytes may be sent.
            Me.InvokeAsync("PasswordChangeRequest", New Object() {BytesRes}, Me.PasswordChangeRequestOperationCompleted, userState)
        End Sub
        
        Private Sub OnPasswordChangeRequestOperationCompleted(ByVal arg As Object)
            ' Without a PasswordChangeRequestCompleted handler, the returned bytes are lost.
            If (Not (Me.PasswordChangeRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args wrap Results, and its first element holds the returned byte
                ' array.
                RaiseEvent PasswordChangeRequestCompleted(Me, New PasswordChangeRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/PasswordChangeRequestNew", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PasswordChangeRequestNew(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Same wire shape as PasswordChangeRequest: bytes in, bytes out. Only the operation
            ' name and SOAP action differ, so the two strings must stay distinct or requests reach
            ' the wrong operation.
            Dim results() As Object = Me.Invoke("PasswordChangeRequestNew", New Object() {BytesRes})
            ' As with PasswordChangeRequest, the result can be Nothing when the reply carries no
            ' data.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub PasswordChangeRequestNewAsync(ByVal BytesRes() As Byte)
            Me.PasswordChangeRequestNewAsync(BytesRes, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PasswordChangeRequestNewAsync(ByVal BytesRes() As Byte, ByVal userState As Object)
            ' Uses its own delegate field, separate from PasswordChangeRequest's, so the two
            ' operations' completions are never mixed.
            If (Me.PasswordChangeRequestNewOperationCompleted Is Nothing) Then
                Me.PasswordChangeRequestNewOperationCompleted = AddressOf Me.OnPasswordChangeRequestNewOperationCompleted
            End If
            ' The operation name string selects both the method whose parameters describe the
            ' request and the SOAP action sent.
            Me.InvokeAsync("PasswordChangeRequestNew", New Object() {BytesRes}, Me.PasswordChangeRequestNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnPasswordChangeRequestNewOperationCompleted(ByVal arg As Object)
            ' Skipped when no PasswordChangeRequestNewCompleted handler is attached.
            If (Not (Me.PasswordChangeRequestNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the raw Results array to the typed args, which expose the returned bytes
                ' to handlers.
                RaiseEvent PasswordChangeRequestNewCompleted(Me, New PasswordChangeRequestNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/PasswordChange", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PasswordChange(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' A third bytes-in, bytes-out operation. It differs from the two before it only in
            ' name and action, so any change to the string must match the method name.
            Dim results() As Object = Me.Invoke("PasswordChange", New Object() {BytesRes})
            ' A fault from the service surfaces as an exception from Invoke, never as an empty
            ' array here.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub PasswordChangeAsync(ByVal BytesRes() As Byte)
            Me.PasswordChangeAsync(BytesRes, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PasswordChangeAsync(ByVal BytesRes() As Byte, ByVal userState As Object)
            ' The delegate is built on first use and kept in PasswordChangeOperationCompleted for
            ' every later call.
            If (Me.PasswordChangeOperationCompleted Is Nothing) Then
                Me.PasswordChangeOperationCompleted = AddressOf Me.OnPasswordChangeOperationCompleted
            End If
            ' Returns before the request completes. The outcome only reaches the caller through
            ' PasswordChangeCompleted.
            Me.InvokeAsync("PasswordChange", New Object() {BytesRes}, Me.PasswordChangeOperationCompleted, userState)
        End Sub
        
        Private Sub OnPasswordChangeOperationCompleted(ByVal arg As Object)
            If (Not (Me.PasswordChangeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers receive the decoded reply bytes through the typed args along with
                ' Error, Cancelled and UserState.
                RaiseEvent PasswordChangeCompleted(Me, New PasswordChangeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/SetPLM", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetPLM(ByVal p_sClientCode As String) As Byte
            ' Sends only the client code. The Byte result's meaning is defined by the service, not
            ' by this proxy.
            Dim results() As Object = Me.Invoke("SetPLM", New Object() {p_sClientCode})
            Return CType(results(0),Byte)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SetPLMAsync(ByVal p_sClientCode As String)
            ' Single-state overload: the completion carries an empty UserState.
            Me.SetPLMAsync(p_sClientCode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetPLMAsync(ByVal p_sClientCode As String, ByVal userState As Object)
            ' The delegate is created once per proxy instance and kept in
            ' SetPLMOperationCompleted.
            If (Me.SetPLMOperationCompleted Is Nothing) Then
                Me.SetPLMOperationCompleted = AddressOf Me.OnSetPLMOperationCompleted
            End If
            ' The one-element array matches SetPLM's single parameter.
            Me.InvokeAsync("SetPLM", New Object() {p_sClientCode}, Me.SetPLMOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetPLMOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetPLMCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Typed args expose the Byte result. Reading it is only meaningful when Error is
                ' Nothing and Cancelled is False.
                RaiseEvent SetPLMCompleted(Me, New SetPLMCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/SetUserAction", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetUserAction(ByVal p_sClientCode As String, ByVal p_Product As String) As Boolean
            ' Sends the client code and product string in that order and reads a Boolean reply,
            ' unboxed by the CType.
            Dim results() As Object = Me.Invoke("SetUserAction", New Object() {p_sClientCode, p_Product})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SetUserActionAsync(ByVal p_sClientCode As String, ByVal p_Product As String)
            ' Same as the three-argument overload with userState set to Nothing.
            Me.SetUserActionAsync(p_sClientCode, p_Product, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetUserActionAsync(ByVal p_sClientCode As String, ByVal p_Product As String, ByVal userState As Object)
            ' The delegate is built on the first async call and reused afterwards.
            If (Me.SetUserActionOperationCompleted Is Nothing) Then
                Me.SetUserActionOperationCompleted = AddressOf Me.OnSetUserActionOperationCompleted
            End If
            ' Order matters: p_sClientCode first, then p_Product, as in the blocking
            ' SetUserAction.
            Me.InvokeAsync("SetUserAction", New Object() {p_sClientCode, p_Product}, Me.SetUserActionOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetUserActionOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetUserActionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers receive the Boolean reply inside SetUserActionCompletedEventArgs.
                RaiseEvent SetUserActionCompleted(Me, New SetUserActionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/SetPLMRequest_New", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SetPLMRequest_New(ByVal p_iStatus As Short, ByVal p_sClientCode As String, ByVal p_sMACAddress As String, ByVal p_sHDNo As String, ByVal p_sMachineID As String)
            ' The operation returns nothing, so no result is read. Invoke still blocks until the
            ' reply arrives and throws on a SOAP fault, so returning normally is the only success
            ' signal.
            Me.Invoke("SetPLMRequest_New", New Object() {p_iStatus, p_sClientCode, p_sMACAddress, p_sHDNo, p_sMachineID})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetPLMRequest_NewAsync(ByVal p_iStatus As Short, ByVal p_sClientCode As String, ByVal p_sMACAddress As String, ByVal p_sHDNo As String, ByVal p_sMachineID As String)
            ' Forwards all five values plus a Nothing userState.
            Me.SetPLMRequest_NewAsync(p_iStatus, p_sClientCode, p_sMACAddress, p_sHDNo, p_sMachineID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetPLMRequest_NewAsync(ByVal p_iStatus As Short, ByVal p_sClientCode As String, ByVal p_sMACAddress As String, ByVal p_sHDNo As String, ByVal p_sMachineID As String, ByVal userState As Object)
            ' The delegate is created once and stored in SetPLMRequest_NewOperationCompleted.
            If (Me.SetPLMRequest_NewOperationCompleted Is Nothing) Then
                Me.SetPLMRequest_NewOperationCompleted = AddressOf Me.OnSetPLMRequest_NewOperationCompleted
            End If
            ' p_iStatus is a Short, so it is serialized as a 16-bit integer. The strings follow in
            ' declared order.
            Me.InvokeAsync("SetPLMRequest_New", New Object() {p_iStatus, p_sClientCode, p_sMACAddress, p_sHDNo, p_sMachineID}, Me.SetPLMRequest_NewOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetPLMRequest_NewOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetPLMRequest_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Plain AsyncCompletedEventArgs is used because there is no return value to carry.
                ' Handlers see only Error, Cancelled and UserState.
                RaiseEvent SetPLMRequest_NewCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/SetPLMRequest_New1", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SetPLMRequest_New1(ByVal p_iStatus As Short, ByVal p_sClientCode As String, ByVal p_sMACAddress As String, ByVal p_sHDNo As String, ByVal p_sMachineID As String, ByVal p_iPLMsCount As Short)
            ' Adds p_iPLMsCount after the fields SetPLMRequest_New sends. As a Short, it limits
            ' the count to the range -32768 to 32767.
            Me.Invoke("SetPLMRequest_New1", New Object() {p_iStatus, p_sClientCode, p_sMACAddress, p_sHDNo, p_sMachineID, p_iPLMsCount})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetPLMRequest_New1Async(ByVal p_iStatus As Short, ByVal p_sClientCode As String, ByVal p_sMACAddress As String, ByVal p_sHDNo As String, ByVal p_sMachineID As String, ByVal p_iPLMsCount As Short)
            ' Forwards the six values with a Nothing userState.
            Me.SetPLMRequest_New1Async(p_iStatus, p_sClientCode, p_sMACAddress, p_sHDNo, p_sMachineID, p_iPLMsCount, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetPLMRequest_New1Async(ByVal p_iStatus As Short, ByVal p_sClientCode As String, ByVal p_sMACAddress As String, ByVal p_sHDNo As String, ByVal p_sMachineID As String, ByVal p_iPLMsCount As Short, ByVal userState As Object)
            ' Uses its own delegate field, distinct from SetPLMRequest_New's, so the two variants
            ' complete into separate events.
            If (Me.SetPLMRequest_New1OperationCompleted Is Nothing) Then
                Me.SetPLMRequest_New1OperationCompleted = AddressOf Me.OnSetPLMRequest_New1OperationCompleted
            End If
            ' The six-element array must follow the parameter order of the blocking
            ' SetPLMRequest_New1.
            Me.InvokeAsync("SetPLMRequest_New1", New Object() {p_iStatus, p_sClientCode, p_sMACAddress, p_sHDNo, p_sMachineID, p_iPLMsCount}, Me.SetPLMRequest_New1OperationCompleted, userState)
        End Sub
        
        Private Sub OnSetPLMRequest_New1OperationCompleted(ByVal arg As Object)
            If (Not (Me.SetPLMRequest_New1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A void operation, so the event carries only completion status and UserState.
                RaiseEvent SetPLMRequest_New1Completed(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/SetBindingRequest_New", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SetBindingRequest_New(ByVal Status As Short, ByVal p_sClientCode As String)
            ' Status goes first and the client code second. A normal return means the service
            ' accepted the call without a fault.
            Me.Invoke("SetBindingRequest_New", New Object() {Status, p_sClientCode})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetBindingRequest_NewAsync(ByVal Status As Short, ByVal p_sClientCode As String)
            ' Two-value forwarder with userState set to Nothing.
            Me.SetBindingRequest_NewAsync(Status, p_sClientCode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetBindingRequest_NewAsync(ByVal Status As Short, ByVal p_sClientCode As String, ByVal userState As Object)
            ' The delegate is built once and reused for every SetBindingRequest_New async call.
            If (Me.SetBindingRequest_NewOperationCompleted Is Nothing) Then
                Me.SetBindingRequest_NewOperationCompleted = AddressOf Me.OnSetBindingRequest_NewOperationCompleted
            End If
            ' Argument order must match SetBindingRequest_New: Status, then p_sClientCode.
            Me.InvokeAsync("SetBindingRequest_New", New Object() {Status, p_sClientCode}, Me.SetBindingRequest_NewOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetBindingRequest_NewOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetBindingRequest_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Uses plain AsyncCompletedEventArgs because the operation returns nothing.
                RaiseEvent SetBindingRequest_NewCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/SetBindingRequest_New1", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SetBindingRequest_New1(ByVal Status As Short, ByVal p_sClientCode As String, ByVal p_iPLMsCount As Short)
            ' Like SetBindingRequest_New with p_iPLMsCount appended as a third, Short-typed
            ' argument.
            Me.Invoke("SetBindingRequest_New1", New Object() {Status, p_sClientCode, p_iPLMsCount})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetBindingRequest_New1Async(ByVal Status As Short, ByVal p_sClientCode As String, ByVal p_iPLMsCount As Short)
            ' Forwards the three values and Nothing as userState.
            Me.SetBindingRequest_New1Async(Status, p_sClientCode, p_iPLMsCount, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetBindingRequest_New1Async(ByVal Status As Short, ByVal p_sClientCode As String, ByVal p_iPLMsCount As Short, ByVal userState As Object)
            ' Kept in its own field so completions reach SetBindingRequest_New1Completed and not
            ' the variant without the count.
            If (Me.SetBindingRequest_New1OperationCompleted Is Nothing) Then
                Me.SetBindingRequest_New1OperationCompleted = AddressOf Me.OnSetBindingRequest_New1OperationCompleted
            End If
            ' The array order Status, p_sClientCode, p_iPLMsCount must match the blocking method's
            ' parameters.
            Me.InvokeAsync("SetBindingRequest_New1", New Object() {Status, p_sClientCode, p_iPLMsCount}, Me.SetBindingRequest_New1OperationCompleted, userState)
        End Sub
        
        Private Sub OnSetBindingRequest_New1OperationCompleted(ByVal arg As Object)
            If (Not (Me.SetBindingRequest_New1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' There is no result to wrap, only Error, Cancelled and UserState.
                RaiseEvent SetBindingRequest_New1Completed(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/PLMsAllowed", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub PLMsAllowed(ByVal p_sClientCode As String, ByVal p_iPLMCount As Short)
            ' Sends a client code and a Short count. There is no return value, so failure shows
            ' only as an exception from Invoke.
            Me.Invoke("PLMsAllowed", New Object() {p_sClientCode, p_iPLMCount})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PLMsAllowedAsync(ByVal p_sClientCode As String, ByVal p_iPLMCount As Short)
            ' Two-value forwarder with an empty userState.
            Me.PLMsAllowedAsync(p_sClientCode, p_iPLMCount, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PLMsAllowedAsync(ByVal p_sClientCode As String, ByVal p_iPLMCount As Short, ByVal userState As Object)
            ' The delegate is created on first use and reused for every PLMsAllowed async call.
            If (Me.PLMsAllowedOperationCompleted Is Nothing) Then
                Me.PLMsAllowedOperationCompleted = AddressOf Me.OnPLMsAllowedOperationCompleted
            End If
            ' The client code comes before the count, matching PLMsAllowed's signature.
            Me.InvokeAsync("PLMsAllowed", New Object() {p_sClientCode, p_iPLMCount}, Me.PLMsAllowedOperationCompleted, userState)
        End Sub
        
        Private Sub OnPLMsAllowedOperationCompleted(ByVal arg As Object)
            If (Not (Me.PLMsAllowedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised only when a PLMsAllowedCompleted handler is attached, and carries no
                ' result.
                RaiseEvent PLMsAllowedCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/ChangeBCASTServerIP", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ChangeBCASTServerIP(ByVal sClientCode As String, ByVal sClientIp As String, ByVal sLocalClient As String, ByVal sVsatClient As String) As String
            ' Four strings go out in order: client code, client IP, then the two further client
            ' strings. The reply is a single string.
            Dim results() As Object = Me.Invoke("ChangeBCASTServerIP", New Object() {sClientCode, sClientIp, sLocalClient, sVsatClient})
            ' The cast unboxes the deserialized string. An empty reply element can leave it
            ' Nothing, so callers should check before use.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ChangeBCASTServerIPAsync(ByVal sClientCode As String, ByVal sClientIp As String, ByVal sLocalClient As String, ByVal sVsatClient As String)
            ' Forwards the four strings with Nothing as userState.
            Me.ChangeBCASTServerIPAsync(sClientCode, sClientIp, sLocalClient, sVsatClient, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ChangeBCASTServerIPAsync(ByVal sClientCode As String, ByVal sClientIp As String, ByVal sLocalClient As String, ByVal sVsatClient As String, ByVal userState As Object)
            ' The delegate is built once and kept in ChangeBCASTServerIPOperationCompleted.
            If (Me.ChangeBCASTServerIPOperationCompleted Is Nothing) Then
                Me.ChangeBCASTServerIPOperationCompleted = AddressOf Me.OnChangeBCASTServerIPOperationCompleted
            End If
            ' The array order must mirror ChangeBCASTServerIP's parameters, since serialization
            ' follows that method.
            Me.InvokeAsync("ChangeBCASTServerIP", New Object() {sClientCode, sClientIp, sLocalClient, sVsatClient}, Me.ChangeBCASTServerIPOperationCompleted, userState)
        End Sub
        
        Private Sub OnChangeBCASTServerIPOperationCompleted(ByVal arg As Object)
            If (Not (Me.ChangeBCASTServerIPCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Typed args give handlers the returned string.
                RaiseEvent ChangeBCASTServerIPCompleted(Me, New ChangeBCASTServerIPCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/ChangeBCASTServerIPNew", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ChangeBCASTServerIPNew(ByVal sClientCode As String, ByVal sClientIp As String, ByVal sLocalClient As String, ByVal sVsatClient As String, ByVal Version As String) As String
            ' Same request as ChangeBCASTServerIP with Version appended as a fifth string, sent
            ' under the separate ChangeBCASTServerIPNew operation.
            Dim results() As Object = Me.Invoke("ChangeBCASTServerIPNew", New Object() {sClientCode, sClientIp, sLocalClient, sVsatClient, Version})
            ' Returns the reply string unboxed from results(0).
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ChangeBCASTServerIPNewAsync(ByVal sClientCode As String, ByVal sClientIp As String, ByVal sLocalClient As String, ByVal sVsatClient As String, ByVal Version As String)
            ' Five-string forwarder with userState set to Nothing.
            Me.ChangeBCASTServerIPNewAsync(sClientCode, sClientIp, sLocalClient, sVsatClient, Version, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ChangeBCASTServerIPNewAsync(ByVal sClientCode As String, ByVal sClientIp As String, ByVal sLocalClient As String, ByVal sVsatClient As String, ByVal Version As String, ByVal userState As Object)
            ' Its own delegate field keeps completions apart from ChangeBCASTServerIP's.
            If (Me.ChangeBCASTServerIPNewOperationCompleted Is Nothing) Then
                Me.ChangeBCASTServerIPNewOperationCompleted = AddressOf Me.OnChangeBCASTServerIPNewOperationCompleted
            End If
            ' Version must stay last in the array, matching its position in the blocking method.
            Me.InvokeAsync("ChangeBCASTServerIPNew", New Object() {sClientCode, sClientIp, sLocalClient, sVsatClient, Version}, Me.ChangeBCASTServerIPNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnChangeBCASTServerIPNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.ChangeBCASTServerIPNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers read the returned string from ChangeBCASTServerIPNewCompletedEventArgs.
                RaiseEvent ChangeBCASTServerIPNewCompleted(Me, New ChangeBCASTServerIPNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/MarginInfoRequest", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MarginInfoRequest(ByVal p_sClientCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Sends a client code string and receives a base64Binary element decoded into a byte
            ' array. How those bytes are laid out is agreed between caller and service.
            Dim results() As Object = Me.Invoke("MarginInfoRequest", New Object() {p_sClientCode})
            ' Returns the decoded array. An empty reply element can leave it Nothing.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub MarginInfoRequestAsync(ByVal p_sClientCode As String)
            ' Forwards with Nothing as userState, like the other single-state overloads.
            Me.MarginInfoRequestAsync(p_sClientCode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub MarginInfoRequestAsync(ByVal p_sClientCode As String, ByVal userState As Object)
            ' The delegate pointing at OnMarginInfoRequestOperationCompleted is created on first
            ' use and reused for later calls.
            If (Me.MarginInfoRequestOperationCompleted Is Nothing) Then
                Me.MarginInfoRequestOperationCompleted = AddressOf Me.OnMarginInfoRequestOperationCompleted
            End If
            ' Starts the request and returns at once. The margin bytes arrive later through the
            ' completion handler bound here.
            Me.InvokeAsync("MarginInfoRequest", New Object() {p_sClientCode}, Me.MarginInfoRequestOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
