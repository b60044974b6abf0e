' Client-side SOAP proxy for a trading web service. Each remote operation has a blocking function
' that calls Invoke and casts the first result, and a pair of Async overloads that call
' InvokeAsync. A private callback turns the completion data into a typed Completed event. On the
' async path, the short overload forwards Nothing as userState; the long overload creates the
' shared completion delegate once and queues the request, and the base class later hands an
' InvokeCompletedEventArgs to the callback. Blocking and async forms of an operation send the same
' operation name and the same argument array, so both must list arguments in the declared
' parameter order. Order payloads and replies travel as byte arrays encoded in base64, and the
' SoapHeaderAttribute on the operations sends whatever the SecuredHeaderValue member holds at call
' time.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace JalriMex
    
    Partial Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Overloads Sub Deactivate_SecureTrade_ClientAsync(ByVal ClientCode As String, ByVal PanNo As String, ByVal DateOfBirth As String, ByVal MobileNo As String, ByVal AuthType As String, ByVal userState As Object)
            ' The completion delegate is built on the first async call of this operation and kept
            ' in its field, so later calls reuse it instead of allocating a new one each time.
            If (Me.Deactivate_SecureTrade_ClientOperationCompleted Is Nothing) Then
                ' AddressOf binds to this instance, so completions come back to the same proxy
                ' object that started the call.
                Me.Deactivate_SecureTrade_ClientOperationCompleted = AddressOf Me.OnDeactivate_SecureTrade_ClientOperationCompleted
            End If
            ' InvokeAsync returns at once, and the reply is delivered later to the callback on the
            ' synchronization context that was current when the call began. A non-Nothing
            ' userState is the key CancelAsync uses to find this call, so concurrent calls should
            ' each pass a distinct one.
            Me.InvokeAsync("Deactivate_SecureTrade_Client", New Object() {ClientCode, PanNo, DateOfBirth, MobileNo, AuthType}, Me.Deactivate_SecureTrade_ClientOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Takes Object because SendOrPostCallback has that signature; the argument is the
        ''' InvokeCompletedEventArgs built by the base class for this call.
        ''' </summary>
        Private Sub OnDeactivate_SecureTrade_ClientOperationCompleted(ByVal arg As Object)
            ' Deactivate_SecureTrade_ClientCompletedEvent is the hidden backing field VB creates
            ' for the event. With no handler attached, the method returns without building event
            ' args, and the reply is dropped.
            If (Not (Me.Deactivate_SecureTrade_ClientCompletedEvent) Is Nothing) Then
                ' A failed or cancelled call still arrives here: Error and Cancelled are carried
                ' into the typed args rather than thrown, so a handler has to look at them before
                ' using any result.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results holds the decoded return value at index 0, the same slot the blocking
                ' form reads; UserState is passed through so a handler can tell overlapping calls
                ' apart.
                RaiseEvent Deactivate_SecureTrade_ClientCompleted(Me, New Deactivate_SecureTrade_ClientCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/PlaceOTBOrder", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlaceOTBOrder(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal p_ClientPublicIP As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Invoke looks up the method named by the string on this class and uses its SOAP
            ' attributes and parameter list to build the request. The name must therefore match
            ' this method, and the array must follow the declared parameter order. It blocks until
            ' the reply arrives and throws on a SOAP fault or transport error. IsWebTTOrder is a
            ' Byte here and is serialized as an unsigned byte, so only 0 to 255 can be sent.
            Dim results() As Object = Me.Invoke("PlaceOTBOrder", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP})
            ' results(0) is the return value, already decoded from base64 back to bytes: for
            ' example, 12 characters of reply text yield 9 bytes, or fewer when the text ends in =
            ' padding.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub PlaceOTBOrderAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal p_ClientPublicIP As String)
            ' Forwards Nothing as userState, so a call started this way has no state of its own
            ' for CancelAsync to match.
            Me.PlaceOTBOrderAsync(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PlaceOTBOrderAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal p_ClientPublicIP As String, ByVal userState As Object)
            ' The delegate field is specific to this operation, which keeps PlaceOTBOrderCompleted
            ' separate from the other operations' events.
            If (Me.PlaceOTBOrderOperationCompleted Is Nothing) Then
                Me.PlaceOTBOrderOperationCompleted = AddressOf Me.OnPlaceOTBOrderOperationCompleted
            End If
            ' This argument array must stay identical in content and order to the one in
            ' PlaceOTBOrder, since both are serialized against that method's signature.
            Me.InvokeAsync("PlaceOTBOrder", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP}, Me.PlaceOTBOrderOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs once per finished PlaceOTBOrder async call, whether it succeeded, failed or was
        ''' cancelled.
        ''' </summary>
        Private Sub OnPlaceOTBOrderOperationCompleted(ByVal arg As Object)
            ' Only PlaceOTBOrderCompleted handlers are told; handlers attached to other operations
            ' never see this reply.
            If (Not (Me.PlaceOTBOrderCompletedEvent) Is Nothing) Then
                ' The cast matches what InvokeAsync passes to its callback; an argument of any
                ' other type would make CType throw InvalidCastException.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args wrap the raw Results array so a handler can read the returned
                ' bytes without indexing into it.
                RaiseEvent PlaceOTBOrderCompleted(Me, New PlaceOTBOrderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/PlaceOTBOrderRisk", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlaceOTBOrderRisk(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal IsWebTTOrder As Byte, ByVal p_ClientPublicIP As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Six arguments, with no requester type between the proprietary flag and IsWebTTOrder,
            ' unlike PlaceOTBOrder. With wrapped style, each becomes an element named after its
            ' parameter inside a wrapper element named after the operation.
            Dim results() As Object = Me.Invoke("PlaceOTBOrderRisk", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, IsWebTTOrder, p_ClientPublicIP})
            ' The byte array is returned as decoded, with no parsing; reading its layout is up to
            ' the caller.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub PlaceOTBOrderRiskAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal IsWebTTOrder As Byte, ByVal p_ClientPublicIP As String)
            ' Nothing becomes the userState, as in the other short overloads.
            Me.PlaceOTBOrderRiskAsync(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, IsWebTTOrder, p_ClientPublicIP, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PlaceOTBOrderRiskAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal IsWebTTOrder As Byte, ByVal p_ClientPublicIP As String, ByVal userState As Object)
            ' Lazy creation here means the first PlaceOTBOrderRiskAsync call is the one that wires
            ' the callback.
            If (Me.PlaceOTBOrderRiskOperationCompleted Is Nothing) Then
                Me.PlaceOTBOrderRiskOperationCompleted = AddressOf Me.OnPlaceOTBOrderRiskOperationCompleted
            End If
            ' The array mirrors PlaceOTBOrderRisk exactly, so that the async request has the same
            ' shape as the blocking one.
            Me.InvokeAsync("PlaceOTBOrderRisk", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, IsWebTTOrder, p_ClientPublicIP}, Me.PlaceOTBOrderRiskOperationCompleted, userState)
        End Sub
        
        Private Sub OnPlaceOTBOrderRiskOperationCompleted(ByVal arg As Object)
            ' Skips building event args when PlaceOTBOrderRiskCompleted has no subscriber;
            ' RaiseEvent with no handlers would do nothing anyway.
            If (Not (Me.PlaceOTBOrderRiskCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and UserState pass through unchanged from the base class.
                RaiseEvent PlaceOTBOrderRiskCompleted(Me, New PlaceOTBOrderRiskCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/RejectOTBOrderRisk", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RejectOTBOrderRisk(ByVal p_sClientCode As String, ByVal p_BrokerOrderId As Integer, ByVal Qty As Long, ByVal Scripcode As Long, ByVal ErrorMessage As String, ByVal p_ClientPublicIP As String) As Boolean
            ' Qty and Scripcode are Long and go out as 64-bit integers, while p_BrokerOrderId is a
            ' 32-bit Integer, so a broker id above 2,147,483,647 cannot be passed at all.
            ' ErrorMessage travels as plain text in its own element.
            Dim results() As Object = Me.Invoke("RejectOTBOrderRisk", New Object() {p_sClientCode, p_BrokerOrderId, Qty, Scripcode, ErrorMessage, p_ClientPublicIP})
            ' The reply is a boxed Boolean, and CType unboxes it. Unlike the order methods, no
            ' byte payload comes back, only the flag.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub RejectOTBOrderRiskAsync(ByVal p_sClientCode As String, ByVal p_BrokerOrderId As Integer, ByVal Qty As Long, ByVal Scripcode As Long, ByVal ErrorMessage As String, ByVal p_ClientPublicIP As String)
            ' Forwards Nothing as userState to the overload below.
            Me.RejectOTBOrderRiskAsync(p_sClientCode, p_BrokerOrderId, Qty, Scripcode, ErrorMessage, p_ClientPublicIP, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RejectOTBOrderRiskAsync(ByVal p_sClientCode As String, ByVal p_BrokerOrderId As Integer, ByVal Qty As Long, ByVal Scripcode As Long, ByVal ErrorMessage As String, ByVal p_ClientPublicIP As String, ByVal userState As Object)
            ' The first RejectOTBOrderRiskAsync call sets the delegate; later calls find it
            ' already set.
            If (Me.RejectOTBOrderRiskOperationCompleted Is Nothing) Then
                Me.RejectOTBOrderRiskOperationCompleted = AddressOf Me.OnRejectOTBOrderRiskOperationCompleted
            End If
            ' The argument order must follow RejectOTBOrderRisk's declaration; swapping Qty and
            ' Scripcode here would still compile, since both are Long, but would send each value
            ' under the other's element name.
            Me.InvokeAsync("RejectOTBOrderRisk", New Object() {p_sClientCode, p_BrokerOrderId, Qty, Scripcode, ErrorMessage, p_ClientPublicIP}, Me.RejectOTBOrderRiskOperationCompleted, userState)
        End Sub
        
        Private Sub OnRejectOTBOrderRiskOperationCompleted(ByVal arg As Object)
            ' Only raised when a handler exists; otherwise the Boolean reply of this async call is
            ' discarded.
            If (Not (Me.RejectOTBOrderRiskCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args expose the Boolean from Results(0) together with the error and
                ' cancellation flags.
                RaiseEvent RejectOTBOrderRiskCompleted(Me, New RejectOTBOrderRiskCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/RecalculateAndUpdateMargin", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RecalculateAndUpdateMargin(ByVal p_Client As String) As Boolean
            ' One string argument, serialized as a single element inside the wrapper.
            Dim results() As Object = Me.Invoke("RecalculateAndUpdateMargin", New Object() {p_Client})
            ' Converts the single reply value to Boolean; no other data is returned.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub RecalculateAndUpdateMarginAsync(ByVal p_Client As String)
            ' Supplies Nothing as userState, so overlapping margin calls cannot be told apart by
            ' state in the Completed handler.
            Me.RecalculateAndUpdateMarginAsync(p_Client, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RecalculateAndUpdateMarginAsync(ByVal p_Client As String, ByVal userState As Object)
            ' Same set-up-once pattern as the other operations, in a field used only by this
            ' operation.
            If (Me.RecalculateAndUpdateMarginOperationCompleted Is Nothing) Then
                Me.RecalculateAndUpdateMarginOperationCompleted = AddressOf Me.OnRecalculateAndUpdateMarginOperationCompleted
            End If
            ' The request carries only the client string, as in the blocking form.
            Me.InvokeAsync("RecalculateAndUpdateMargin", New Object() {p_Client}, Me.RecalculateAndUpdateMarginOperationCompleted, userState)
        End Sub
        
        Private Sub OnRecalculateAndUpdateMarginOperationCompleted(ByVal arg As Object)
            ' The event backing field is tested first, so an unsubscribed proxy does no extra
            ' allocation on completion.
            If (Not (Me.RecalculateAndUpdateMarginCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the raw completion data into the typed args for
                ' RecalculateAndUpdateMarginCompleted.
                RaiseEvent RecalculateAndUpdateMarginCompleted(Me, New RecalculateAndUpdateMarginCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/PlacePositionConvertion", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlacePositionConvertion(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Data() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The whole request is one byte array sent as base64: for example, a 10-byte array
            ' becomes 16 characters (4 groups of 4, with padding).
            Dim results() As Object = Me.Invoke("PlacePositionConvertion", New Object() {Data})
            ' The reply is another opaque byte array, decoded from base64 before it is returned.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub PlacePositionConvertionAsync(ByVal Data() As Byte)
            ' Forwards Nothing as userState.
            Me.PlacePositionConvertionAsync(Data, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PlacePositionConvertionAsync(ByVal Data() As Byte, ByVal userState As Object)
            ' Builds the completion delegate only once for this operation.
            If (Me.PlacePositionConvertionOperationCompleted Is Nothing) Then
                Me.PlacePositionConvertionOperationCompleted = AddressOf Me.OnPlacePositionConvertionOperationCompleted
            End If
            ' The single byte array is wrapped in a one-element argument array, matching the
            ' blocking call.
            Me.InvokeAsync("PlacePositionConvertion", New Object() {Data}, Me.PlacePositionConvertionOperationCompleted, userState)
        End Sub
        
        Private Sub OnPlacePositionConvertionOperationCompleted(ByVal arg As Object)
            ' Returns quietly when nobody has subscribed to PlacePositionConvertionCompleted.
            If (Not (Me.PlacePositionConvertionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args carry the result bytes, or the error if the call failed.
                RaiseEvent PlacePositionConvertionCompleted(Me, New PlacePositionConvertionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/PlacePositionConvertionHolding", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlacePositionConvertionHolding(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Data() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Same single base64 byte-array shape as PlacePositionConvertion; only the operation
            ' name differs, and that decides which server method runs.
            Dim results() As Object = Me.Invoke("PlacePositionConvertionHolding", New Object() {Data})
            ' Returns the decoded reply bytes unchanged.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub PlacePositionConvertionHoldingAsync(ByVal Data() As Byte)
            ' Forwards Nothing as userState.
            Me.PlacePositionConvertionHoldingAsync(Data, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PlacePositionConvertionHoldingAsync(ByVal Data() As Byte, ByVal userState As Object)
            ' Delegate created on first use, then reused.
            If (Me.PlacePositionConvertionHoldingOperationCompleted Is Nothing) Then
                Me.PlacePositionConvertionHoldingOperationCompleted = AddressOf Me.OnPlacePositionConvertionHoldingOperationCompleted
            End If
            ' Operation name and argument array match PlacePositionConvertionHolding, so both
            ' forms send the same request.
            Me.InvokeAsync("PlacePositionConvertionHolding", New Object() {Data}, Me.PlacePositionConvertionHoldingOperationCompleted, userState)
        End Sub
        
        Private Sub OnPlacePositionConvertionHoldingOperationCompleted(ByVal arg As Object)
            ' Exits without allocating when PlacePositionConvertionHoldingCompleted has no
            ' handler.
            If (Not (Me.PlacePositionConvertionHoldingCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled travel with the args, so a handler can tell a failed call
                ' from a successful one.
                RaiseEvent PlacePositionConvertionHoldingCompleted(Me, New PlacePositionConvertionHoldingCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/PlaceOrdersV2", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlaceOrdersV2(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Integer, ByVal p_ClientPublicIP As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' IsWebTTOrder is an Integer here, so it is serialized as a 32-bit int rather than the
            ' unsigned byte PlaceOTBOrder sends. Otherwise the parameters match PlaceOTBOrder in
            ' name and order.
            Dim results() As Object = Me.Invoke("PlaceOrdersV2", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP})
            ' The first element of Results is the decoded reply bytes.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub PlaceOrdersV2Async(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Integer, ByVal p_ClientPublicIP As String)
            ' Nothing is used as userState.
            Me.PlaceOrdersV2Async(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PlaceOrdersV2Async(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Integer, ByVal p_ClientPublicIP As String, ByVal userState As Object)
            ' Creates this operation's completion delegate on the first async call only.
            If (Me.PlaceOrdersV2OperationCompleted Is Nothing) Then
                Me.PlaceOrdersV2OperationCompleted = AddressOf Me.OnPlaceOrdersV2OperationCompleted
            End If
            ' Must list the same seven values in the same order as PlaceOrdersV2.
            Me.InvokeAsync("PlaceOrdersV2", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP}, Me.PlaceOrdersV2OperationCompleted, userState)
        End Sub
        
        Private Sub OnPlaceOrdersV2OperationCompleted(ByVal arg As Object)
            ' No handler for PlaceOrdersV2Completed means no event args are built.
            If (Not (Me.PlaceOrdersV2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes through Results, Error, Cancelled and UserState from the base class.
                RaiseEvent PlaceOrdersV2Completed(Me, New PlaceOrdersV2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/PlaceOrdersV3", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlaceOrdersV3(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Integer, ByVal p_ClientPublicIP As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Same signature as PlaceOrdersV2; only the operation name and SOAP action differ, so
            ' switching between them changes which server method runs, not the shape of the
            ' payload.
            Dim results() As Object = Me.Invoke("PlaceOrdersV3", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP})
            ' Returns the decoded reply bytes.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub PlaceOrdersV3Async(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Integer, ByVal p_ClientPublicIP As String)
            ' Forwards Nothing as userState.
            Me.PlaceOrdersV3Async(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PlaceOrdersV3Async(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Integer, ByVal p_ClientPublicIP As String, ByVal userState As Object)
            ' Built once per proxy instance for this operation.
            If (Me.PlaceOrdersV3OperationCompleted Is Nothing) Then
                Me.PlaceOrdersV3OperationCompleted = AddressOf Me.OnPlaceOrdersV3OperationCompleted
            End If
            ' The order of arguments follows PlaceOrdersV3's declaration.
            Me.InvokeAsync("PlaceOrdersV3", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP}, Me.PlaceOrdersV3OperationCompleted, userState)
        End Sub
        
        Private Sub OnPlaceOrdersV3OperationCompleted(ByVal arg As Object)
            ' Checks for subscribers before building event args.
            If (Not (Me.PlaceOrdersV3CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises PlaceOrdersV3Completed with the completion data.
                RaiseEvent PlaceOrdersV3Completed(Me, New PlaceOrdersV3CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/AdvanceSMOOrderEntryRequestWithReplyv2", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AdvanceSMOOrderEntryRequestWithReplyv2(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal IsWebTTOrder As Integer, ByVal p_DeviceID As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Here the local IP comes fourth, before the proprietary flag, and there is no
            ' requester type or client public IP. The array positions must follow this method's
            ' own declaration, not those of the PlaceOrders methods.
            Dim results() As Object = Me.Invoke("AdvanceSMOOrderEntryRequestWithReplyv2", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, IsWebTTOrder, p_DeviceID})
            ' results(0) holds the decoded reply bytes.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub AdvanceSMOOrderEntryRequestWithReplyv2Async(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal IsWebTTOrder As Integer, ByVal p_DeviceID As String)
            ' Forwards Nothing as userState.
            Me.AdvanceSMOOrderEntryRequestWithReplyv2Async(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, IsWebTTOrder, p_DeviceID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AdvanceSMOOrderEntryRequestWithReplyv2Async(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal IsWebTTOrder As Integer, ByVal p_DeviceID As String, ByVal userState As Object)
            ' The delegate field for this operation is filled on the first async call.
            If (Me.AdvanceSMOOrderEntryRequestWithReplyv2OperationCompleted Is Nothing) Then
                Me.AdvanceSMOOrderEntryRequestWithReplyv2OperationCompleted = AddressOf Me.OnAdvanceSMOOrderEntryRequestWithReplyv2OperationCompleted
            End If
            ' The array repeats the blocking call's order, with p_sLocalIP fourth and p_DeviceID
            ' last.
            Me.InvokeAsync("AdvanceSMOOrderEntryRequestWithReplyv2", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, IsWebTTOrder, p_DeviceID}, Me.AdvanceSMOOrderEntryRequestWithReplyv2OperationCompleted, userState)
        End Sub
        
        Private Sub OnAdvanceSMOOrderEntryRequestWithReplyv2OperationCompleted(ByVal arg As Object)
            ' Returns without work when AdvanceSMOOrderEntryRequestWithReplyv2Completed has no
            ' handler.
            If (Not (Me.AdvanceSMOOrderEntryRequestWithReplyv2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the completion data in the operation's own args type.
                RaiseEvent AdvanceSMOOrderEntryRequestWithReplyv2Completed(Me, New AdvanceSMOOrderEntryRequestWithReplyv2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/PlaceOrders_DeviceV2", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlaceOrders_DeviceV2(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Integer, ByVal p_ClientPublicIP As String, ByVal p_DeviceID As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Eight arguments: the PlaceOrdersV2 set in the same order, with p_DeviceID appended
            ' last.
            Dim results() As Object = Me.Invoke("PlaceOrders_DeviceV2", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP, p_DeviceID})
            ' The decoded reply bytes come from the first result slot.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub PlaceOrders_DeviceV2Async(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Integer, ByVal p_ClientPublicIP As String, ByVal p_DeviceID As String)
            ' Nothing is passed on as userState.
            Me.PlaceOrders_DeviceV2Async(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP, p_DeviceID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PlaceOrders_DeviceV2Async(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Integer, ByVal p_ClientPublicIP As String, ByVal p_DeviceID As String, ByVal userState As Object)
            ' Delegate created on first use for this operation.
            If (Me.PlaceOrders_DeviceV2OperationCompleted Is Nothing) Then
                Me.PlaceOrders_DeviceV2OperationCompleted = AddressOf Me.OnPlaceOrders_DeviceV2OperationCompleted
            End If
            ' The array must match PlaceOrders_DeviceV2, including the trailing device id.
            Me.InvokeAsync("PlaceOrders_DeviceV2", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP, p_DeviceID}, Me.PlaceOrders_DeviceV2OperationCompleted, userState)
        End Sub
        
        Private Sub OnPlaceOrders_DeviceV2OperationCompleted(ByVal arg As Object)
            ' Fires only if PlaceOrders_DeviceV2Completed has a subscriber.
            If (Not (Me.PlaceOrders_DeviceV2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, cancellation and user state pass through unchanged.
                RaiseEvent PlaceOrders_DeviceV2Completed(Me, New PlaceOrders_DeviceV2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/PlaceOrderWithTrailingSLv2", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlaceOrderWithTrailingSLv2(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Integer, ByVal p_DeviceID As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Takes p_DeviceID in the last position, where the PlaceOrders methods take
            ' p_ClientPublicIP, so no client public IP is sent with this operation.
            Dim results() As Object = Me.Invoke("PlaceOrderWithTrailingSLv2", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_DeviceID})
            ' Returns the decoded reply bytes from results(0).
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub PlaceOrderWithTrailingSLv2Async(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Integer, ByVal p_DeviceID As String)
            ' Forwards the same seven values with Nothing as userState to the overload that takes
            ' one.
            Me.PlaceOrderWithTrailingSLv2Async(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_DeviceID, Nothing)
        End Sub
        
    End Class
    
End Namespace
