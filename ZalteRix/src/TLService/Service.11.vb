' Acts as a client proxy for a SOAP web service. For most operations it offers a blocking method
' that calls the inherited Invoke and casts the first result, plus a pair of Async overloads that
' call InvokeAsync. The async path always runs in this order: the public overload stores a
' callback delegate in a per-operation field if none is stored yet, InvokeAsync sends the request,
' and the private On...OperationCompleted handler turns the library's InvokeCompletedEventArgs
' into the event's own args and raises the event only when it has a subscriber. Operations
' declared as Sub raise a plain AsyncCompletedEventArgs because they have no return value to
' carry. Every operation declared here except LoginRequestNew1 sends the SecuredHeaderValue member
' as a SOAP header.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TLService
    
    Partial Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' InvokeAsync calls this as its SendOrPostCallback when a LoginRequestXML call ends. The
        ''' call is posted through the synchronization context that was current when the request
        ''' started, so a call begun on a UI thread is handled on that thread. The argument is typed
        ''' as Object and must be cast back before use.
        ''' </summary>
        Private Sub OnLoginRequestXMLOperationCompleted(ByVal arg As Object)
            ' LoginRequestXMLCompletedEvent is the hidden delegate field that VB generates for the
            ' LoginRequestXMLCompleted event. While nobody is subscribed it is Nothing, and the
            ' completion is dropped without building any args, so both the result and any error
            ' from that call are lost.
            If (Not (Me.LoginRequestXMLCompletedEvent) Is Nothing) Then
                ' The protocol base class hands the callback an InvokeCompletedEventArgs, so this
                ' cast matches what InvokeAsync delivers. Passing a different object type here
                ' would throw InvalidCastException.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are forwarded unchanged. A failed call
                ' does not throw at this point; the exception arrives in Error, so subscribers
                ' must check it before they read any result.
                RaiseEvent LoginRequestXMLCompleted(Me, New LoginRequestXMLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/LoginRequestXMLAuth", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LoginRequestXMLAuth(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte, ByVal p_bIsWebClient As Boolean, ByVal p_Info As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Invoke finds this method by the name string and reads its attributes to build the
            ' wrapped, literal request, so the string must stay equal to the .NET method name. The
            ' array slots are mapped to the declared parameters by position. BytesRes goes out as
            ' base64 text, so 30 bytes become 40 characters. A SOAP fault or a transport failure
            ' is thrown from here as an exception.
            Dim results() As Object = Me.Invoke("LoginRequestXMLAuth", New Object() {BytesRes, p_bIsWebClient, p_Info})
            ' results(0) holds the deserialized return element. If it is Nothing, CType passes
            ' Nothing through rather than producing an empty array, so callers must test for both
            ' cases.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub LoginRequestXMLAuthAsync(ByVal BytesRes() As Byte, ByVal p_bIsWebClient As Boolean, ByVal p_Info As String)
            ' Passing Nothing as userState means the event args of overlapping calls made through
            ' this overload cannot be told apart by their state.
            Me.LoginRequestXMLAuthAsync(BytesRes, p_bIsWebClient, p_Info, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LoginRequestXMLAuthAsync(ByVal BytesRes() As Byte, ByVal p_bIsWebClient As Boolean, ByVal p_Info As String, ByVal userState As Object)
            ' The delegate is created only on the first async call on this proxy instance, and
            ' every later call reuses the same handler instead of allocating a new one per
            ' request.
            If (Me.LoginRequestXMLAuthOperationCompleted Is Nothing) Then
                Me.LoginRequestXMLAuthOperationCompleted = AddressOf Me.OnLoginRequestXMLAuthOperationCompleted
            End If
            ' InvokeAsync returns at once, and the request is sent in the background. When it
            ' finishes, the stored callback receives the outcome with userState attached. The
            ' argument order matches the synchronous call exactly.
            Me.InvokeAsync("LoginRequestXMLAuth", New Object() {BytesRes, p_bIsWebClient, p_Info}, Me.LoginRequestXMLAuthOperationCompleted, userState)
        End Sub
        
        Private Sub OnLoginRequestXMLAuthOperationCompleted(ByVal arg As Object)
            ' Same guard against a missing subscriber as the other completion handlers. Without
            ' it, the event args would be built for no listener.
            If (Not (Me.LoginRequestXMLAuthCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The whole Results array is passed to LoginRequestXMLAuthCompletedEventArgs. When
                ' Error is Nothing, its first element is the returned byte array.
                RaiseEvent LoginRequestXMLAuthCompleted(Me, New LoginRequestXMLAuthCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/LoginRequestNew1", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LoginRequestNew1(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte, ByVal p_bIsWebClient As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Unlike every other operation in this class, this one has no SoapHeader attribute, so
            ' SecuredHeaderValue is not written into its request. It takes only the byte payload
            ' and the web-client flag, with no p_Info string.
            Dim results() As Object = Me.Invoke("LoginRequestNew1", New Object() {BytesRes, p_bIsWebClient})
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub LoginRequestNew1Async(ByVal BytesRes() As Byte, ByVal p_bIsWebClient As Boolean)
            ' Forwards with a Nothing userState, so both overloads share one code path and one
            ' callback field.
            Me.LoginRequestNew1Async(BytesRes, p_bIsWebClient, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LoginRequestNew1Async(ByVal BytesRes() As Byte, ByVal p_bIsWebClient As Boolean, ByVal userState As Object)
            ' The check means only the first async LoginRequestNew1 call allocates the delegate.
            ' Later calls find the field already set.
            If (Me.LoginRequestNew1OperationCompleted Is Nothing) Then
                Me.LoginRequestNew1OperationCompleted = AddressOf Me.OnLoginRequestNew1OperationCompleted
            End If
            ' The array must hold exactly LoginRequestNew1's two declared parameters in order.
            ' Adding a slot or reordering the slots breaks the positional mapping that Invoke
            ' relies on.
            Me.InvokeAsync("LoginRequestNew1", New Object() {BytesRes, p_bIsWebClient}, Me.LoginRequestNew1OperationCompleted, userState)
        End Sub
        
        Private Sub OnLoginRequestNew1OperationCompleted(ByVal arg As Object)
            If (Not (Me.LoginRequestNew1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' LoginRequestNew1CompletedEventArgs is built from the same four fields as the
                ' other typed completions, and it keeps the returned bytes inside Results.
                RaiseEvent LoginRequestNew1Completed(Me, New LoginRequestNew1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/GetClientCode", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetClientCode(ByVal p_sContactNumber As String) As String
            ' The contact number string is sent as it is given. XmlSerializer omits a Nothing
            ' string from the request instead of sending an empty element, so the server sees
            ' those two inputs differently.
            Dim results() As Object = Me.Invoke("GetClientCode", New Object() {p_sContactNumber})
            ' The reply is a single string. If results(0) is Nothing, the cast yields Nothing, so
            ' callers should not assume a non-empty code.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetClientCodeAsync(ByVal p_sContactNumber As String)
            ' Short form for callers that do not need to match a completion to its request.
            Me.GetClientCodeAsync(p_sContactNumber, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetClientCodeAsync(ByVal p_sContactNumber As String, ByVal userState As Object)
            ' The callback field is filled in lazily here. Every later GetClientCodeAsync call on
            ' the same instance reuses it.
            If (Me.GetClientCodeOperationCompleted Is Nothing) Then
                Me.GetClientCodeOperationCompleted = AddressOf Me.OnGetClientCodeOperationCompleted
            End If
            ' Only the contact number travels in the request. userState stays on the client and
            ' comes back through GetClientCodeCompletedEventArgs.
            Me.InvokeAsync("GetClientCode", New Object() {p_sContactNumber}, Me.GetClientCodeOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetClientCodeOperationCompleted(ByVal arg As Object)
            ' Skips the work when no handler is attached to GetClientCodeCompleted.
            If (Not (Me.GetClientCodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The returned string sits in Results, and a server fault sits in Error instead of
                ' being thrown.
                RaiseEvent GetClientCodeCompleted(Me, New GetClientCodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/LogOut", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogOut(ByVal p_sClientCode As String, ByVal MachineID As String, ByVal ITS_IP As String, ByVal ServerIP As String, ByVal ClientIP As String) As Byte
            ' Five strings go out in this order: client code, machine ID, ITS_IP, server IP,
            ' client IP. All five share the String type, so swapping two of them in this array
            ' would still compile but would send each value under the wrong element name.
            Dim results() As Object = Me.Invoke("LogOut", New Object() {p_sClientCode, MachineID, ITS_IP, ServerIP, ClientIP})
            ' The reply is one byte, so its value ranges from 0 to 255. CType turns a Nothing
            ' result into 0, so a 0 cannot be told apart from a missing value.
            Return CType(results(0),Byte)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LogOutAsync(ByVal p_sClientCode As String, ByVal MachineID As String, ByVal ITS_IP As String, ByVal ServerIP As String, ByVal ClientIP As String)
            ' Delegates to the six-argument overload with userState set to Nothing.
            Me.LogOutAsync(p_sClientCode, MachineID, ITS_IP, ServerIP, ClientIP, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LogOutAsync(ByVal p_sClientCode As String, ByVal MachineID As String, ByVal ITS_IP As String, ByVal ServerIP As String, ByVal ClientIP As String, ByVal userState As Object)
            ' The LogOut callback is assigned once and kept for the life of the proxy.
            If (Me.LogOutOperationCompleted Is Nothing) Then
                Me.LogOutOperationCompleted = AddressOf Me.OnLogOutOperationCompleted
            End If
            ' The argument order must match the synchronous LogOut call. The completion args carry
            ' the byte reply in Results.
            Me.InvokeAsync("LogOut", New Object() {p_sClientCode, MachineID, ITS_IP, ServerIP, ClientIP}, Me.LogOutOperationCompleted, userState)
        End Sub
        
        Private Sub OnLogOutOperationCompleted(ByVal arg As Object)
            ' Without a LogOutCompleted subscriber, the outcome of an async logout, including any
            ' error, is discarded.
            If (Not (Me.LogOutCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' LogOutCompletedEventArgs receives Results unchanged, so the status byte must be
                ' read from there by the args type.
                RaiseEvent LogOutCompleted(Me, New LogOutCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/PasswordChangeRequest", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PasswordChangeRequest(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Both the request and the response are raw byte arrays encoded as base64. This proxy
            ' neither builds nor interprets their content.
            Dim results() As Object = Me.Invoke("PasswordChangeRequest", New Object() {BytesRes})
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub PasswordChangeRequestAsync(ByVal BytesRes() As Byte)
            ' Short overload; userState is Nothing.
            Me.PasswordChangeRequestAsync(BytesRes, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PasswordChangeRequestAsync(ByVal BytesRes() As Byte, ByVal userState As Object)
            ' Assigned only on the first async password-change request.
            If (Me.PasswordChangeRequestOperationCompleted Is Nothing) Then
                Me.PasswordChangeRequestOperationCompleted = AddressOf Me.OnPasswordChangeRequestOperationCompleted
            End If
            ' A single byte array is sent. A Nothing BytesRes is serialized as an absent element
            ' rather than an empty one.
            Me.InvokeAsync("PasswordChangeRequest", New Object() {BytesRes}, Me.PasswordChangeRequestOperationCompleted, userState)
        End Sub
        
        Private Sub OnPasswordChangeRequestOperationCompleted(ByVal arg As Object)
            ' The event is raised only when a PasswordChangeRequestCompleted handler exists.
            If (Not (Me.PasswordChangeRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args carry the reply bytes together with Error, Cancelled and
                ' UserState.
                RaiseEvent PasswordChangeRequestCompleted(Me, New PasswordChangeRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/PasswordChangeRequestNew", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PasswordChangeRequestNew(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Same shape as PasswordChangeRequest, but bound to its own SOAPAction URI, so the
            ' server dispatches it to a separate operation.
            Dim results() As Object = Me.Invoke("PasswordChangeRequestNew", New Object() {BytesRes})
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub PasswordChangeRequestNewAsync(ByVal BytesRes() As Byte)
            ' Forwards with no user state.
            Me.PasswordChangeRequestNewAsync(BytesRes, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PasswordChangeRequestNewAsync(ByVal BytesRes() As Byte, ByVal userState As Object)
            ' This callback field belongs only to PasswordChangeRequestNew. Sharing a field with
            ' another operation would route completions to the wrong event.
            If (Me.PasswordChangeRequestNewOperationCompleted Is Nothing) Then
                Me.PasswordChangeRequestNewOperationCompleted = AddressOf Me.OnPasswordChangeRequestNewOperationCompleted
            End If
            ' The request body holds only BytesRes under the PasswordChangeRequestNew element
            ' name.
            Me.InvokeAsync("PasswordChangeRequestNew", New Object() {BytesRes}, Me.PasswordChangeRequestNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnPasswordChangeRequestNewOperationCompleted(ByVal arg As Object)
            ' Returns quietly if nobody listens.
            If (Not (Me.PasswordChangeRequestNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The reply bytes stay in Results for PasswordChangeRequestNewCompletedEventArgs
                ' to expose.
                RaiseEvent PasswordChangeRequestNewCompleted(Me, New PasswordChangeRequestNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/PasswordChange", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PasswordChange(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' This is the third byte-array password operation. All three send one base64 argument
            ' and return base64 bytes, and they differ only in the operation name and SOAPAction.
            Dim results() As Object = Me.Invoke("PasswordChange", New Object() {BytesRes})
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub PasswordChangeAsync(ByVal BytesRes() As Byte)
            ' userState defaults to Nothing.
            Me.PasswordChangeAsync(BytesRes, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PasswordChangeAsync(ByVal BytesRes() As Byte, ByVal userState As Object)
            ' Lazy assignment, as with the other operations, keyed to PasswordChange only.
            If (Me.PasswordChangeOperationCompleted Is Nothing) Then
                Me.PasswordChangeOperationCompleted = AddressOf Me.OnPasswordChangeOperationCompleted
            End If
            ' Sends BytesRes asynchronously. The outcome reaches
            ' OnPasswordChangeOperationCompleted through the stored delegate.
            Me.InvokeAsync("PasswordChange", New Object() {BytesRes}, Me.PasswordChangeOperationCompleted, userState)
        End Sub
        
        Private Sub OnPasswordChangeOperationCompleted(ByVal arg As Object)
            ' No subscriber means no event and no exception, even if the call failed.
            If (Not (Me.PasswordChangeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the four completion fields into PasswordChangeCompletedEventArgs.
                RaiseEvent PasswordChangeCompleted(Me, New PasswordChangeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/SetPLM", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetPLM(ByVal p_sClientCode As String) As Byte
            ' The client code is the only input, and the reply is a single status byte.
            Dim results() As Object = Me.Invoke("SetPLM", New Object() {p_sClientCode})
            ' As with LogOut, a Nothing result converts to 0 rather than raising an error.
            Return CType(results(0),Byte)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SetPLMAsync(ByVal p_sClientCode As String)
            ' Short overload with a Nothing state.
            Me.SetPLMAsync(p_sClientCode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetPLMAsync(ByVal p_sClientCode As String, ByVal userState As Object)
            ' The SetPLM callback is created on first use.
            If (Me.SetPLMOperationCompleted Is Nothing) Then
                Me.SetPLMOperationCompleted = AddressOf Me.OnSetPLMOperationCompleted
            End If
            ' The client code is the only argument, and userState rides along for the completion.
            Me.InvokeAsync("SetPLM", New Object() {p_sClientCode}, Me.SetPLMOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetPLMOperationCompleted(ByVal arg As Object)
            ' Skips the event when SetPLMCompleted has no handlers.
            If (Not (Me.SetPLMCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' SetPLMCompletedEventArgs receives the status byte inside Results.
                RaiseEvent SetPLMCompleted(Me, New SetPLMCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/SetUserAction", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetUserAction(ByVal p_sClientCode As String, ByVal p_Product As String) As Boolean
            ' The two strings are sent as client code, then product. The Boolean reply converts to
            ' False if results(0) is Nothing, so False may also mean an empty answer.
            Dim results() As Object = Me.Invoke("SetUserAction", New Object() {p_sClientCode, p_Product})
            ' CType to Boolean means a Nothing result and a genuine False look the same to
            ' callers.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SetUserActionAsync(ByVal p_sClientCode As String, ByVal p_Product As String)
            ' Passes Nothing for userState.
            Me.SetUserActionAsync(p_sClientCode, p_Product, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetUserActionAsync(ByVal p_sClientCode As String, ByVal p_Product As String, ByVal userState As Object)
            ' Lazily stores the SetUserAction callback.
            If (Me.SetUserActionOperationCompleted Is Nothing) Then
                Me.SetUserActionOperationCompleted = AddressOf Me.OnSetUserActionOperationCompleted
            End If
            ' Keeps the order client code, then product, the same as the blocking call.
            Me.InvokeAsync("SetUserAction", New Object() {p_sClientCode, p_Product}, Me.SetUserActionOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetUserActionOperationCompleted(ByVal arg As Object)
            ' Drops the completion when no handler is attached.
            If (Not (Me.SetUserActionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Boolean outcome travels in Results to SetUserActionCompletedEventArgs.
                RaiseEvent SetUserActionCompleted(Me, New SetUserActionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/SetPLMRequest_New", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SetPLMRequest_New(ByVal p_iStatus As Short, ByVal p_sClientCode As String, ByVal p_sMACAddress As String, ByVal p_sHDNo As String, ByVal p_sMachineID As String)
            ' Declared as Sub, so the results array that Invoke returns is discarded. The call
            ' still blocks until the reply arrives and still throws on a SOAP fault. p_iStatus is
            ' a Short and must lie between -32768 and 32767.
            Me.Invoke("SetPLMRequest_New", New Object() {p_iStatus, p_sClientCode, p_sMACAddress, p_sHDNo, p_sMachineID})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetPLMRequest_NewAsync(ByVal p_iStatus As Short, ByVal p_sClientCode As String, ByVal p_sMACAddress As String, ByVal p_sHDNo As String, ByVal p_sMachineID As String)
            ' Short overload; no state is attached.
            Me.SetPLMRequest_NewAsync(p_iStatus, p_sClientCode, p_sMACAddress, p_sHDNo, p_sMachineID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetPLMRequest_NewAsync(ByVal p_iStatus As Short, ByVal p_sClientCode As String, ByVal p_sMACAddress As String, ByVal p_sHDNo As String, ByVal p_sMachineID As String, ByVal userState As Object)
            ' Assigned once for this operation.
            If (Me.SetPLMRequest_NewOperationCompleted Is Nothing) Then
                Me.SetPLMRequest_NewOperationCompleted = AddressOf Me.OnSetPLMRequest_NewOperationCompleted
            End If
            ' The five values keep the order status, client code, MAC address, HD number, machine
            ' ID. Only the first slot is a Short, so the strings can be swapped without a compile
            ' error.
            Me.InvokeAsync("SetPLMRequest_New", New Object() {p_iStatus, p_sClientCode, p_sMACAddress, p_sHDNo, p_sMachineID}, Me.SetPLMRequest_NewOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetPLMRequest_NewOperationCompleted(ByVal arg As Object)
            ' Returns early when nothing is subscribed.
            If (Not (Me.SetPLMRequest_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' With no return value to carry, the handler raises a plain
                ' AsyncCompletedEventArgs holding only Error, Cancelled and UserState.
                ' invokeArgs.Results is ignored.
                RaiseEvent SetPLMRequest_NewCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/SetPLMRequest_New1", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SetPLMRequest_New1(ByVal p_iStatus As Short, ByVal p_sClientCode As String, ByVal p_sMACAddress As String, ByVal p_sHDNo As String, ByVal p_sMachineID As String, ByVal p_iPLMsCount As Short)
            ' Same as SetPLMRequest_New plus p_iPLMsCount as a sixth slot. That count must stay
            ' last in the array to match the declared signature.
            Me.Invoke("SetPLMRequest_New1", New Object() {p_iStatus, p_sClientCode, p_sMACAddress, p_sHDNo, p_sMachineID, p_iPLMsCount})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetPLMRequest_New1Async(ByVal p_iStatus As Short, ByVal p_sClientCode As String, ByVal p_sMACAddress As String, ByVal p_sHDNo As String, ByVal p_sMachineID As String, ByVal p_iPLMsCount As Short)
            ' Forwards all six values with a Nothing state.
            Me.SetPLMRequest_New1Async(p_iStatus, p_sClientCode, p_sMACAddress, p_sHDNo, p_sMachineID, p_iPLMsCount, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetPLMRequest_New1Async(ByVal p_iStatus As Short, ByVal p_sClientCode As String, ByVal p_sMACAddress As String, ByVal p_sHDNo As String, ByVal p_sMachineID As String, ByVal p_iPLMsCount As Short, ByVal userState As Object)
            ' This callback field is separate from SetPLMRequest_New's, so the two operations
            ' raise their own events.
            If (Me.SetPLMRequest_New1OperationCompleted Is Nothing) Then
                Me.SetPLMRequest_New1OperationCompleted = AddressOf Me.OnSetPLMRequest_New1OperationCompleted
            End If
            ' Six slots are sent asynchronously in the same order as the blocking call.
            Me.InvokeAsync("SetPLMRequest_New1", New Object() {p_iStatus, p_sClientCode, p_sMACAddress, p_sHDNo, p_sMachineID, p_iPLMsCount}, Me.SetPLMRequest_New1OperationCompleted, userState)
        End Sub
        
        Private Sub OnSetPLMRequest_New1OperationCompleted(ByVal arg As Object)
            ' No handler means no event.
            If (Not (Me.SetPLMRequest_New1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A plain AsyncCompletedEventArgs, because the operation returns nothing.
                RaiseEvent SetPLMRequest_New1Completed(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/SetBindingRequest_New", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SetBindingRequest_New(ByVal Status As Short, ByVal p_sClientCode As String)
            ' Status comes before the client code here. PLMsAllowed uses the reverse order, so the
            ' two argument lists must not be copied between the operations.
            Me.Invoke("SetBindingRequest_New", New Object() {Status, p_sClientCode})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetBindingRequest_NewAsync(ByVal Status As Short, ByVal p_sClientCode As String)
            ' Defaults userState to Nothing.
            Me.SetBindingRequest_NewAsync(Status, p_sClientCode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetBindingRequest_NewAsync(ByVal Status As Short, ByVal p_sClientCode As String, ByVal userState As Object)
            ' Stores the SetBindingRequest_New callback on first use.
            If (Me.SetBindingRequest_NewOperationCompleted Is Nothing) Then
                Me.SetBindingRequest_NewOperationCompleted = AddressOf Me.OnSetBindingRequest_NewOperationCompleted
            End If
            ' Sends status and client code. The reply has no result, only a possible fault.
            Me.InvokeAsync("SetBindingRequest_New", New Object() {Status, p_sClientCode}, Me.SetBindingRequest_NewOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetBindingRequest_NewOperationCompleted(ByVal arg As Object)
            ' Guard against a missing subscriber.
            If (Not (Me.SetBindingRequest_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Only error, cancellation and state are reported, because there is no return
                ' value.
                RaiseEvent SetBindingRequest_NewCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/SetBindingRequest_New1", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SetBindingRequest_New1(ByVal Status As Short, ByVal p_sClientCode As String, ByVal p_iPLMsCount As Short)
            ' Extends SetBindingRequest_New with p_iPLMsCount as a third, Short-typed slot placed
            ' last.
            Me.Invoke("SetBindingRequest_New1", New Object() {Status, p_sClientCode, p_iPLMsCount})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetBindingRequest_New1Async(ByVal Status As Short, ByVal p_sClientCode As String, ByVal p_iPLMsCount As Short)
            ' Short overload; userState is Nothing.
            Me.SetBindingRequest_New1Async(Status, p_sClientCode, p_iPLMsCount, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetBindingRequest_New1Async(ByVal Status As Short, ByVal p_sClientCode As String, ByVal p_iPLMsCount As Short, ByVal userState As Object)
            ' Lazily assigned, separately from the non-1 variant.
            If (Me.SetBindingRequest_New1OperationCompleted Is Nothing) Then
                Me.SetBindingRequest_New1OperationCompleted = AddressOf Me.OnSetBindingRequest_New1OperationCompleted
            End If
            ' The three slots keep the order status, client code, count.
            Me.InvokeAsync("SetBindingRequest_New1", New Object() {Status, p_sClientCode, p_iPLMsCount}, Me.SetBindingRequest_New1OperationCompleted, userState)
        End Sub
        
        Private Sub OnSetBindingRequest_New1OperationCompleted(ByVal arg As Object)
            ' Returns when SetBindingRequest_New1Completed has no handler.
            If (Not (Me.SetBindingRequest_New1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A plain AsyncCompletedEventArgs; any fault appears in Error.
                RaiseEvent SetBindingRequest_New1Completed(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/PLMsAllowed", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub PLMsAllowed(ByVal p_sClientCode As String, ByVal p_iPLMCount As Short)
            ' Sends the client code and then a Short count. Nothing is returned, so success shows
            ' only as the absence of an exception.
            Me.Invoke("PLMsAllowed", New Object() {p_sClientCode, p_iPLMCount})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PLMsAllowedAsync(ByVal p_sClientCode As String, ByVal p_iPLMCount As Short)
            ' Forwards with a Nothing state.
            Me.PLMsAllowedAsync(p_sClientCode, p_iPLMCount, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PLMsAllowedAsync(ByVal p_sClientCode As String, ByVal p_iPLMCount As Short, ByVal userState As Object)
            ' Creates the PLMsAllowed callback once.
            If (Me.PLMsAllowedOperationCompleted Is Nothing) Then
                Me.PLMsAllowedOperationCompleted = AddressOf Me.OnPLMsAllowedOperationCompleted
            End If
            ' The order is client code, then count, which is the reverse of
            ' SetBindingRequest_New's status-first order.
            Me.InvokeAsync("PLMsAllowed", New Object() {p_sClientCode, p_iPLMCount}, Me.PLMsAllowedOperationCompleted, userState)
        End Sub
        
        Private Sub OnPLMsAllowedOperationCompleted(ByVal arg As Object)
            ' Skips raising the event if nobody is subscribed.
            If (Not (Me.PLMsAllowedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' With no result to report, the event carries only Error, Cancelled and UserState.
                RaiseEvent PLMsAllowedCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/ChangeBCASTServerIP", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ChangeBCASTServerIP(ByVal sClientCode As String, ByVal sClientIp As String, ByVal sLocalClient As String, ByVal sVsatClient As String) As String
            ' Blocks the calling thread for the whole round trip. The four strings are sent in the
            ' order sClientCode, sClientIp, sLocalClient, sVsatClient, and because they share a
            ' type, only this array fixes which value lands under which element name.
            Dim results() As Object = Me.Invoke("ChangeBCASTServerIP", New Object() {sClientCode, sClientIp, sLocalClient, sVsatClient})
            ' A Nothing result stays Nothing through the cast, so callers must handle a null
            ' string as well as an empty one.
            Return CType(results(0),String)
        End Function
        
    End Class
    
End Namespace
