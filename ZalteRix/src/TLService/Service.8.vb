' Exposes the order-entry and client-verification operations of a SOAP web service as methods of a
' partial client proxy class derived from SoapHttpClientProtocol. Each blocking function packs its
' arguments into an object array in declaration order, passes it with the operation name to the
' inherited Invoke, and unpacks the returned array: index 0 is the return value and later indices
' are the ByRef values. Each operation's two ...Async overloads funnel into the longer one. That
' overload creates a completion delegate once, stores it in a per-operation field and calls
' InvokeAsync. When the background request ends, the matching On...OperationCompleted method wraps
' the framework's InvokeCompletedEventArgs in an operation-specific args object and raises the
' ...Completed event, but only if a handler is attached. Option Strict Off allows implicit
' narrowing and late binding, though the result casts here are still written out with CType.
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
        
        '''<remarks/>
        Public Overloads Sub PlaceOrderNewSpreadAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal p_ClientPublicIP As String)
            ' Passes Nothing as userState, so the completion event reports UserState as Nothing. A
            ' caller with several PlaceOrderNewSpread requests in flight should use the longer
            ' overload and pass a distinct token per request to tell the completions apart.
            Me.PlaceOrderNewSpreadAsync(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PlaceOrderNewSpreadAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal p_ClientPublicIP As String, ByVal userState As Object)
            ' The completion delegate is built on first use and kept in the field. Later calls
            ' reuse it, so one On...Completed method serves every outstanding PlaceOrderNewSpread
            ' request on this proxy.
            If (Me.PlaceOrderNewSpreadOperationCompleted Is Nothing) Then
                ' AddressOf binds the delegate to this instance, so completion events are raised
                ' with this proxy as sender.
                Me.PlaceOrderNewSpreadOperationCompleted = AddressOf Me.OnPlaceOrderNewSpreadOperationCompleted
            End If
            ' InvokeAsync returns at once and runs the request in the background. The string names
            ' the proxy method whose SOAP attributes describe the message, so it must match that
            ' method's name exactly. The seven values are matched to the operation's parameters by
            ' position, so reordering the array changes what the service receives.
            Me.InvokeAsync("PlaceOrderNewSpread", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP}, Me.PlaceOrderNewSpreadOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Called once per finished PlaceOrderNewSpread request, whether it succeeded, failed or
        ''' was cancelled. It does not inspect the outcome and leaves that to handlers through the
        ''' Error and Cancelled values it forwards.
        ''' </summary>
        Private Sub OnPlaceOrderNewSpreadOperationCompleted(ByVal arg As Object)
            ' PlaceOrderNewSpreadCompletedEvent is the hidden backing field Visual Basic creates
            ' for the event. It is Nothing while no handler is attached, and in that case the
            ' reply, including any error, is dropped without notice.
            If (Not (Me.PlaceOrderNewSpreadCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands its callback an InvokeCompletedEventArgs, so this cast matches
                ' what the framework passes in.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are forwarded unchanged. Handlers should
                ' check Error and Cancelled before relying on the results array.
                RaiseEvent PlaceOrderNewSpreadCompleted(Me, New PlaceOrderNewSpreadCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://orders.example/VerifyClientToPlaceOrder", RequestNamespace:="http://orders.example/", ResponseNamespace:="http://orders.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function VerifyClientToPlaceOrder(ByVal ClientCode As String, ByRef OTP As Integer, ByRef Reason As String) As Boolean
            ' Because of the SoapHeader attribute, the SecuredHeaderValue member travels as a SOAP
            ' header with this call, so it has to be set on the proxy first for the header to
            ' carry a value. OTP and Reason are ByRef, so their current values are also sent as
            ' inputs. Invoke blocks until the reply arrives; a SOAP fault surfaces as
            ' SoapException and a transport failure as WebException.
            Dim results() As Object = Me.Invoke("VerifyClientToPlaceOrder", New Object() {ClientCode, OTP, Reason})
            ' Invoke returns the return value at index 0, followed by the ByRef parameters in
            ' declaration order. Here index 1 is OTP and index 2 is Reason, for example {True,
            ' 4821, "ok"}, and both overwrite the caller's variables.
            OTP = CType(results(1),Integer)
            ' A Reason the service leaves out comes back as Nothing and still replaces whatever
            ' text the caller passed in.
            Reason = CType(results(2),String)
            ' The Boolean answer sits first in the array. It is read last only because the ByRef
            ' copies are written back before returning.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub VerifyClientToPlaceOrderAsync(ByVal ClientCode As String, ByVal OTP As Integer, ByVal Reason As String)
            ' Same pattern as the other short overloads: delegates to the full overload with a
            ' Nothing userState.
            Me.VerifyClientToPlaceOrderAsync(ClientCode, OTP, Reason, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub VerifyClientToPlaceOrderAsync(ByVal ClientCode As String, ByVal OTP As Integer, ByVal Reason As String, ByVal userState As Object)
            ' The completion delegate is created lazily and reused, exactly as for the other
            ' operations. All concurrent VerifyClientToPlaceOrder requests share this one field.
            If (Me.VerifyClientToPlaceOrderOperationCompleted Is Nothing) Then
                Me.VerifyClientToPlaceOrderOperationCompleted = AddressOf Me.OnVerifyClientToPlaceOrderOperationCompleted
            End If
            ' The asynchronous form takes OTP and Reason ByVal, so the caller's variables are
            ' never updated. The values the service returns reach the caller only inside the
            ' results carried by the completion event args.
            Me.InvokeAsync("VerifyClientToPlaceOrder", New Object() {ClientCode, OTP, Reason}, Me.VerifyClientToPlaceOrderOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the framework completion into a VerifyClientToPlaceOrderCompleted event. The
        ''' returned Boolean, OTP and Reason stay inside invokeArgs.Results in the same 0, 1, 2
        ''' order the blocking version reads.
        ''' </summary>
        Private Sub OnVerifyClientToPlaceOrderOperationCompleted(ByVal arg As Object)
            ' Without an attached handler the backing field is Nothing and the verification
            ' outcome is discarded.
            If (Not (Me.VerifyClientToPlaceOrderCompletedEvent) Is Nothing) Then
                ' This cast relies on InvokeAsync always supplying InvokeCompletedEventArgs to its
                ' callback.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are forwarded so handlers can skip the results when the call
                ' did not succeed.
                RaiseEvent VerifyClientToPlaceOrderCompleted(Me, New VerifyClientToPlaceOrderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://orders.example/SendOrder", RequestNamespace:="http://orders.example/", ResponseNamespace:="http://orders.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendOrder(ByVal iRequestType As Short, ByVal sBuySell As String, ByVal sScripName As String, ByVal lQty As Long, ByVal dOldOrderNumber As Long, ByVal lOldOrderVolume As Integer, ByVal lOldTradedQty As Integer, ByVal dExchOrderTime As Long, ByVal sExch As String, ByVal sExchType As String, ByVal sSeries As String, ByVal lDisQty As Long, ByVal bAtMarket As Boolean, ByVal dCurrentRate As Double, ByVal dTriggerRate As Double, ByVal bIOC As Boolean, ByVal bStopLoss As Boolean, ByVal iScripCode As Integer, ByVal AfterHours As String, ByVal LocalOrderID As Long, ByVal IsBulkUpload As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal bProCli As Boolean, ByVal lTerminalID As Long, ByVal sOrderFor As String, ByVal bHasOrderTypeChange As Boolean, ByVal p_sALIASCode As String, ByVal SLTriggered As Boolean, ByVal sUniqueOrderID As String, ByVal ClientCode As String, ByVal OrderRequesterCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' SendOrder carries the SecuredHeaderValue SOAP header, like VerifyClientToPlaceOrder.
            ' Its 31 arguments are listed in the same order as the signature. A mismatch between
            ' this array and the parameter list would shift every later value into the wrong
            ' element without any error.
            Dim results() As Object = Me.Invoke("SendOrder", New Object() {iRequestType, sBuySell, sScripName, lQty, dOldOrderNumber, lOldOrderVolume, lOldTradedQty, dExchOrderTime, sExch, sExchType, sSeries, lDisQty, bAtMarket, dCurrentRate, dTriggerRate, bIOC, bStopLoss, iScripCode, AfterHours, LocalOrderID, IsBulkUpload, IsDuplicateOrder, bProCli, lTerminalID, sOrderFor, bHasOrderTypeChange, p_sALIASCode, SLTriggered, sUniqueOrderID, ClientCode, OrderRequesterCode})
            ' The return attribute marks the reply as base64Binary, so XmlSerializer decodes the
            ' element's text back into bytes. Any structure inside those bytes is defined by the
            ' service, not by this proxy.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub SendOrderAsync(ByVal iRequestType As Short, ByVal sBuySell As String, ByVal sScripName As String, ByVal lQty As Long, ByVal dOldOrderNumber As Long, ByVal lOldOrderVolume As Integer, ByVal lOldTradedQty As Integer, ByVal dExchOrderTime As Long, ByVal sExch As String, ByVal sExchType As String, ByVal sSeries As String, ByVal lDisQty As Long, ByVal bAtMarket As Boolean, ByVal dCurrentRate As Double, ByVal dTriggerRate As Double, ByVal bIOC As Boolean, ByVal bStopLoss As Boolean, ByVal iScripCode As Integer, ByVal AfterHours As String, ByVal LocalOrderID As Long, ByVal IsBulkUpload As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal bProCli As Boolean, ByVal lTerminalID As Long, ByVal sOrderFor As String, ByVal bHasOrderTypeChange As Boolean, ByVal p_sALIASCode As String, ByVal SLTriggered As Boolean, ByVal sUniqueOrderID As String, ByVal ClientCode As String, ByVal OrderRequesterCode As String)
            ' Forwards all 31 order values plus a Nothing userState to the full asynchronous
            ' overload.
            Me.SendOrderAsync(iRequestType, sBuySell, sScripName, lQty, dOldOrderNumber, lOldOrderVolume, lOldTradedQty, dExchOrderTime, sExch, sExchType, sSeries, lDisQty, bAtMarket, dCurrentRate, dTriggerRate, bIOC, bStopLoss, iScripCode, AfterHours, LocalOrderID, IsBulkUpload, IsDuplicateOrder, bProCli, lTerminalID, sOrderFor, bHasOrderTypeChange, p_sALIASCode, SLTriggered, sUniqueOrderID, ClientCode, OrderRequesterCode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendOrderAsync(ByVal iRequestType As Short, ByVal sBuySell As String, ByVal sScripName As String, ByVal lQty As Long, ByVal dOldOrderNumber As Long, ByVal lOldOrderVolume As Integer, ByVal lOldTradedQty As Integer, ByVal dExchOrderTime As Long, ByVal sExch As String, ByVal sExchType As String, ByVal sSeries As String, ByVal lDisQty As Long, ByVal bAtMarket As Boolean, ByVal dCurrentRate As Double, ByVal dTriggerRate As Double, ByVal bIOC As Boolean, ByVal bStopLoss As Boolean, ByVal iScripCode As Integer, ByVal AfterHours As String, ByVal LocalOrderID As Long, ByVal IsBulkUpload As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal bProCli As Boolean, ByVal lTerminalID As Long, ByVal sOrderFor As String, ByVal bHasOrderTypeChange As Boolean, ByVal p_sALIASCode As String, ByVal SLTriggered As Boolean, ByVal sUniqueOrderID As String, ByVal ClientCode As String, ByVal OrderRequesterCode As String, ByVal userState As Object)
            ' The SendOrder completion delegate is created only on the first asynchronous call and
            ' shared by later ones.
            If (Me.SendOrderOperationCompleted Is Nothing) Then
                ' Points at OnSendOrderOperationCompleted, which raises SendOrderCompleted for
                ' this proxy.
                Me.SendOrderOperationCompleted = AddressOf Me.OnSendOrderOperationCompleted
            End If
            ' The array must match the blocking SendOrder call element for element, because
            ' InvokeAsync looks up that method's SOAP description by the "SendOrder" name and maps
            ' values by position. The header attribute on SendOrder applies here too.
            Me.InvokeAsync("SendOrder", New Object() {iRequestType, sBuySell, sScripName, lQty, dOldOrderNumber, lOldOrderVolume, lOldTradedQty, dExchOrderTime, sExch, sExchType, sSeries, lDisQty, bAtMarket, dCurrentRate, dTriggerRate, bIOC, bStopLoss, iScripCode, AfterHours, LocalOrderID, IsBulkUpload, IsDuplicateOrder, bProCli, lTerminalID, sOrderFor, bHasOrderTypeChange, p_sALIASCode, SLTriggered, sUniqueOrderID, ClientCode, OrderRequesterCode}, Me.SendOrderOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the finished SendOrder request into a SendOrderCompleted event. The returned byte
        ''' array sits at index 0 of the forwarded Results.
        ''' </summary>
        Private Sub OnSendOrderOperationCompleted(ByVal arg As Object)
            ' No handler means no event, and a failed or successful SendOrder reply alike is lost.
            If (Not (Me.SendOrderCompletedEvent) Is Nothing) Then
                ' The framework's InvokeCompletedEventArgs is the concrete type behind the Object
                ' parameter.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The operation-specific args object receives the raw results array together with
                ' Error, Cancelled and UserState.
                RaiseEvent SendOrderCompleted(Me, New SendOrderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://orders.example/SendCommOrderRISK", RequestNamespace:="http://orders.example/", ResponseNamespace:="http://orders.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendCommOrderRISK(ByVal iRequestType As Short, ByVal sOrderFor As String, ByVal sSymbol As String, ByVal lQty As Long, ByVal lDisQty As Long, ByVal dOldOrderNumber As Long, ByVal iOldOrderVolume As Integer, ByVal iOldTradedQty As Integer, ByVal lExchOrderTime As Long, ByVal sExch As String, ByVal sExchType As String, ByVal lExpiryDt As Long, ByVal bAtMarket As Boolean, ByVal dLimitRate As Double, ByVal dTriggerRate As Double, ByVal bIOC As Boolean, ByVal bStoppLoss As Boolean, ByVal iScripCode As Integer, ByVal sAfterHours As String, ByVal LocalOrderID As Long, ByVal IsBulkUpLoad As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal lTerminalID As Long, ByVal iLotSize As Integer, ByVal p_iOrderValidity As OrderValidity, ByVal p_dtOrderValidUpTo As Date, ByVal p_bIsTriggered As Boolean, ByVal sUniqueOrderID As String, ByVal ClientCode As String, ByVal OrderRequestorCode As String, ByVal pOrderData As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' SendCommOrderRISK has no SoapHeader attribute, so SecuredHeaderValue is not sent
            ' with it. Its parameter order differs from SendOrder: sOrderFor is second and lDisQty
            ' is fifth. Values cannot be copied positionally from one call to the other.
            Dim results() As Object = Me.Invoke("SendCommOrderRISK", New Object() {iRequestType, sOrderFor, sSymbol, lQty, lDisQty, dOldOrderNumber, iOldOrderVolume, iOldTradedQty, lExchOrderTime, sExch, sExchType, lExpiryDt, bAtMarket, dLimitRate, dTriggerRate, bIOC, bStoppLoss, iScripCode, sAfterHours, LocalOrderID, IsBulkUpLoad, IsDuplicateOrder, lTerminalID, iLotSize, p_iOrderValidity, p_dtOrderValidUpTo, p_bIsTriggered, sUniqueOrderID, ClientCode, OrderRequestorCode, pOrderData})
            ' The reply is decoded from base64Binary into bytes in the same way as SendOrder's.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub SendCommOrderRISKAsync(ByVal iRequestType As Short, ByVal sOrderFor As String, ByVal sSymbol As String, ByVal lQty As Long, ByVal lDisQty As Long, ByVal dOldOrderNumber As Long, ByVal iOldOrderVolume As Integer, ByVal iOldTradedQty As Integer, ByVal lExchOrderTime As Long, ByVal sExch As String, ByVal sExchType As String, ByVal lExpiryDt As Long, ByVal bAtMarket As Boolean, ByVal dLimitRate As Double, ByVal dTriggerRate As Double, ByVal bIOC As Boolean, ByVal bStoppLoss As Boolean, ByVal iScripCode As Integer, ByVal sAfterHours As String, ByVal LocalOrderID As Long, ByVal IsBulkUpLoad As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal lTerminalID As Long, ByVal iLotSize As Integer, ByVal p_iOrderValidity As OrderValidity, ByVal p_dtOrderValidUpTo As Date, ByVal p_bIsTriggered As Boolean, ByVal sUniqueOrderID As String, ByVal ClientCode As String, ByVal OrderRequestorCode As String, ByVal pOrderData As String)
            ' Adds a Nothing userState and forwards the other 31 values unchanged.
            Me.SendCommOrderRISKAsync(iRequestType, sOrderFor, sSymbol, lQty, lDisQty, dOldOrderNumber, iOldOrderVolume, iOldTradedQty, lExchOrderTime, sExch, sExchType, lExpiryDt, bAtMarket, dLimitRate, dTriggerRate, bIOC, bStoppLoss, iScripCode, sAfterHours, LocalOrderID, IsBulkUpLoad, IsDuplicateOrder, lTerminalID, iLotSize, p_iOrderValidity, p_dtOrderValidUpTo, p_bIsTriggered, sUniqueOrderID, ClientCode, OrderRequestorCode, pOrderData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendCommOrderRISKAsync(ByVal iRequestType As Short, ByVal sOrderFor As String, ByVal sSymbol As String, ByVal lQty As Long, ByVal lDisQty As Long, ByVal dOldOrderNumber As Long, ByVal iOldOrderVolume As Integer, ByVal iOldTradedQty As Integer, ByVal lExchOrderTime As Long, ByVal sExch As String, ByVal sExchType As String, ByVal lExpiryDt As Long, ByVal bAtMarket As Boolean, ByVal dLimitRate As Double, ByVal dTriggerRate As Double, ByVal bIOC As Boolean, ByVal bStoppLoss As Boolean, ByVal iScripCode As Integer, ByVal sAfterHours As String, ByVal LocalOrderID As Long, ByVal IsBulkUpLoad As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal lTerminalID As Long, ByVal iLotSize As Integer, ByVal p_iOrderValidity As OrderValidity, ByVal p_dtOrderValidUpTo As Date, ByVal p_bIsTriggered As Boolean, ByVal sUniqueOrderID As String, ByVal ClientCode As String, ByVal OrderRequestorCode As String, ByVal pOrderData As String, ByVal userState As Object)
            ' Lazily creates the shared SendCommOrderRISK completion delegate the first time any
            ' asynchronous call is made.
            If (Me.SendCommOrderRISKOperationCompleted Is Nothing) Then
                ' Binds the completion to this proxy's OnSendCommOrderRISKOperationCompleted
                ' method.
                Me.SendCommOrderRISKOperationCompleted = AddressOf Me.OnSendCommOrderRISKOperationCompleted
            End If
            ' The argument order here must stay in step with the blocking SendCommOrderRISK, whose
            ' SOAP description InvokeAsync uses for this request.
            Me.InvokeAsync("SendCommOrderRISK", New Object() {iRequestType, sOrderFor, sSymbol, lQty, lDisQty, dOldOrderNumber, iOldOrderVolume, iOldTradedQty, lExchOrderTime, sExch, sExchType, lExpiryDt, bAtMarket, dLimitRate, dTriggerRate, bIOC, bStoppLoss, iScripCode, sAfterHours, LocalOrderID, IsBulkUpLoad, IsDuplicateOrder, lTerminalID, iLotSize, p_iOrderValidity, p_dtOrderValidUpTo, p_bIsTriggered, sUniqueOrderID, ClientCode, OrderRequestorCode, pOrderData}, Me.SendCommOrderRISKOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when a background SendCommOrderRISK request ends and hands the outcome to
        ''' SendCommOrderRISKCompleted handlers.
        ''' </summary>
        Private Sub OnSendCommOrderRISKOperationCompleted(ByVal arg As Object)
            ' When the event has no subscribers, its backing field is Nothing and the reply is
            ' ignored.
            If (Not (Me.SendCommOrderRISKCompletedEvent) Is Nothing) Then
                ' The cast matches the args type InvokeAsync passes to its callback.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is passed through unread, so decoding the byte reply is left to the args
                ' class and its handlers.
                RaiseEvent SendCommOrderRISKCompleted(Me, New SendCommOrderRISKCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://orders.example/SendRISKOrders", RequestNamespace:="http://orders.example/", ResponseNamespace:="http://orders.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendRISKOrders(ByVal Exch As String, ByVal Exchtype As String, ByVal ScripCode As Integer, ByVal ClientCode As String, ByVal OrderRequesterCode As String, ByVal BuySell As Integer, ByVal iRequestType As Integer, ByVal DisclosedVol As Integer, ByVal DisclosedVolRemaining As Integer, ByVal TotalVolRemaining As Integer, ByVal Volume As Integer, ByVal Price As Double, ByVal TriggerPrice As Double, ByVal LotSize As Integer, ByVal IsIOC As Boolean, ByVal IsAtMarket As Boolean, ByVal IsSL As Boolean, ByVal GTDDate As Date, ByVal LocalOrderID As Integer, ByVal LocalOrderDt As Date, ByVal ExchOrderNumber As Long, ByVal ExchOrderTime As Integer, ByVal TerminalID As Integer, ByVal OrdValidity As OrderValidity, ByVal OldOrderVolume As Integer, ByVal OldTradedQty As Integer, ByVal OldOrderNumber As Long, ByVal AfterHrs As String, ByVal IsBulkOrder As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal HasOrderTypeChange As Boolean, ByVal IsIntraDay As String, ByVal ALIASCode As String, ByVal IsSLTriggered As Boolean, ByVal UniqueOrderID As String, ByVal OrderProduct As String, ByVal OrderFor As String, ByVal pOrderData As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' SendRISKOrders sends no SOAP header and takes 38 values. Position matters: for
            ' example, Price is the twelfth argument and sits at index 11 of this array, while
            ' TriggerPrice is at index 12.
            Dim results() As Object = Me.Invoke("SendRISKOrders", New Object() {Exch, Exchtype, ScripCode, ClientCode, OrderRequesterCode, BuySell, iRequestType, DisclosedVol, DisclosedVolRemaining, TotalVolRemaining, Volume, Price, TriggerPrice, LotSize, IsIOC, IsAtMarket, IsSL, GTDDate, LocalOrderID, LocalOrderDt, ExchOrderNumber, ExchOrderTime, TerminalID, OrdValidity, OldOrderVolume, OldTradedQty, OldOrderNumber, AfterHrs, IsBulkOrder, IsDuplicateOrder, HasOrderTypeChange, IsIntraDay, ALIASCode, IsSLTriggered, UniqueOrderID, OrderProduct, OrderFor, pOrderData})
            ' The first and only result element is the decoded byte array from the base64Binary
            ' reply.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub SendRISKOrdersAsync(ByVal Exch As String, ByVal Exchtype As String, ByVal ScripCode As Integer, ByVal ClientCode As String, ByVal OrderRequesterCode As String, ByVal BuySell As Integer, ByVal iRequestType As Integer, ByVal DisclosedVol As Integer, ByVal DisclosedVolRemaining As Integer, ByVal TotalVolRemaining As Integer, ByVal Volume As Integer, ByVal Price As Double, ByVal TriggerPrice As Double, ByVal LotSize As Integer, ByVal IsIOC As Boolean, ByVal IsAtMarket As Boolean, ByVal IsSL As Boolean, ByVal GTDDate As Date, ByVal LocalOrderID As Integer, ByVal LocalOrderDt As Date, ByVal ExchOrderNumber As Long, ByVal ExchOrderTime As Integer, ByVal TerminalID As Integer, ByVal OrdValidity As OrderValidity, ByVal OldOrderVolume As Integer, ByVal OldTradedQty As Integer, ByVal OldOrderNumber As Long, ByVal AfterHrs As String, ByVal IsBulkOrder As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal HasOrderTypeChange As Boolean, ByVal IsIntraDay As String, ByVal ALIASCode As String, ByVal IsSLTriggered As Boolean, ByVal UniqueOrderID As String, ByVal OrderProduct As String, ByVal OrderFor As String, ByVal pOrderData As String)
            ' Supplies Nothing as userState and otherwise passes the 38 values through in the same
            ' order.
            Me.SendRISKOrdersAsync(Exch, Exchtype, ScripCode, ClientCode, OrderRequesterCode, BuySell, iRequestType, DisclosedVol, DisclosedVolRemaining, TotalVolRemaining, Volume, Price, TriggerPrice, LotSize, IsIOC, IsAtMarket, IsSL, GTDDate, LocalOrderID, LocalOrderDt, ExchOrderNumber, ExchOrderTime, TerminalID, OrdValidity, OldOrderVolume, OldTradedQty, OldOrderNumber, AfterHrs, IsBulkOrder, IsDuplicateOrder, HasOrderTypeChange, IsIntraDay, ALIASCode, IsSLTriggered, UniqueOrderID, OrderProduct, OrderFor, pOrderData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendRISKOrdersAsync(ByVal Exch As String, ByVal Exchtype As String, ByVal ScripCode As Integer, ByVal ClientCode As String, ByVal OrderRequesterCode As String, ByVal BuySell As Integer, ByVal iRequestType As Integer, ByVal DisclosedVol As Integer, ByVal DisclosedVolRemaining As Integer, ByVal TotalVolRemaining As Integer, ByVal Volume As Integer, ByVal Price As Double, ByVal TriggerPrice As Double, ByVal LotSize As Integer, ByVal IsIOC As Boolean, ByVal IsAtMarket As Boolean, ByVal IsSL As Boolean, ByVal GTDDate As Date, ByVal LocalOrderID As Integer, ByVal LocalOrderDt As Date, ByVal ExchOrderNumber As Long, ByVal ExchOrderTime As Integer, ByVal TerminalID As Integer, ByVal OrdValidity As OrderValidity, ByVal OldOrderVolume As Integer, ByVal OldTradedQty As Integer, ByVal OldOrderNumber As Long, ByVal AfterHrs As String, ByVal IsBulkOrder As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal HasOrderTypeChange As Boolean, ByVal IsIntraDay As String, ByVal ALIASCode As String, ByVal IsSLTriggered As Boolean, ByVal UniqueOrderID As String, ByVal OrderProduct As String, ByVal OrderFor As String, ByVal pOrderData As String, ByVal userState As Object)
            ' The SendRISKOrders completion delegate is created once and reused for every later
            ' asynchronous request.
            If (Me.SendRISKOrdersOperationCompleted Is Nothing) Then
                ' Binds the delegate to OnSendRISKOrdersOperationCompleted on this instance.
                Me.SendRISKOrdersOperationCompleted = AddressOf Me.OnSendRISKOrdersOperationCompleted
            End If
            ' This array has to keep exactly the element order of the blocking SendRISKOrders
            ' call, since the same SOAP description is used for both.
            Me.InvokeAsync("SendRISKOrders", New Object() {Exch, Exchtype, ScripCode, ClientCode, OrderRequesterCode, BuySell, iRequestType, DisclosedVol, DisclosedVolRemaining, TotalVolRemaining, Volume, Price, TriggerPrice, LotSize, IsIOC, IsAtMarket, IsSL, GTDDate, LocalOrderID, LocalOrderDt, ExchOrderNumber, ExchOrderTime, TerminalID, OrdValidity, OldOrderVolume, OldTradedQty, OldOrderNumber, AfterHrs, IsBulkOrder, IsDuplicateOrder, HasOrderTypeChange, IsIntraDay, ALIASCode, IsSLTriggered, UniqueOrderID, OrderProduct, OrderFor, pOrderData}, Me.SendRISKOrdersOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises SendRISKOrdersCompleted for each finished background request, whatever its
        ''' outcome.
        ''' </summary>
        Private Sub OnSendRISKOrdersOperationCompleted(ByVal arg As Object)
            ' The reply is dropped when no handler has subscribed to SendRISKOrdersCompleted.
            If (Not (Me.SendRISKOrdersCompletedEvent) Is Nothing) Then
                ' InvokeAsync supplies InvokeCompletedEventArgs, which makes this cast valid.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the results together with the error, cancellation flag and caller's
                ' token.
                RaiseEvent SendRISKOrdersCompleted(Me, New SendRISKOrdersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://orders.example/SendRISKOrders_XML", RequestNamespace:="http://orders.example/", ResponseNamespace:="http://orders.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendRISKOrders_XML(ByVal Exch As String, ByVal Exchtype As String, ByVal ScripCode As Integer, ByVal ClientCode As String, ByVal OrderRequesterCode As String, ByVal BuySell As Integer, ByVal iRequestType As Integer, ByVal DisclosedVol As Integer, ByVal DisclosedVolRemaining As Integer, ByVal TotalVolRemaining As Integer, ByVal Volume As Integer, ByVal Price As Double, ByVal TriggerPrice As Double, ByVal LotSize As Integer, ByVal IsIOC As Boolean, ByVal IsAtMarket As Boolean, ByVal IsSL As Boolean, ByVal GTDDate As Date, ByVal LocalOrderID As Integer, ByVal LocalOrderDt As Date, ByVal ExchOrderNumber As Long, ByVal ExchOrderTime As Integer, ByVal TerminalID As Integer, ByVal OrdValidity As OrderValidity, ByVal OldOrderVolume As Integer, ByVal OldTradedQty As Integer, ByVal OldOrderNumber As Long, ByVal AfterHrs As String, ByVal IsBulkOrder As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal HasOrderTypeChange As Boolean, ByVal IsIntraDay As String, ByVal ALIASCode As String, ByVal IsSLTriggered As Boolean, ByVal UniqueOrderID As String, ByVal OrderProduct As String, ByVal OrderFor As String, ByVal pOrderData As String) As System.Xml.XmlElement
            ' Takes the same 38 parameters in the same order as SendRISKOrders and likewise sends
            ' no header. Only the declared return type differs.
            Dim results() As Object = Me.Invoke("SendRISKOrders_XML", New Object() {Exch, Exchtype, ScripCode, ClientCode, OrderRequesterCode, BuySell, iRequestType, DisclosedVol, DisclosedVolRemaining, TotalVolRemaining, Volume, Price, TriggerPrice, LotSize, IsIOC, IsAtMarket, IsSL, GTDDate, LocalOrderID, LocalOrderDt, ExchOrderNumber, ExchOrderTime, TerminalID, OrdValidity, OldOrderVolume, OldTradedQty, OldOrderNumber, AfterHrs, IsBulkOrder, IsDuplicateOrder, HasOrderTypeChange, IsIntraDay, ALIASCode, IsSLTriggered, UniqueOrderID, OrderProduct, OrderFor, pOrderData})
            ' The reply element is returned as a raw XmlElement rather than decoded bytes, so the
            ' caller reads the service's XML directly.
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SendRISKOrders_XMLAsync(ByVal Exch As String, ByVal Exchtype As String, ByVal ScripCode As Integer, ByVal ClientCode As String, ByVal OrderRequesterCode As String, ByVal BuySell As Integer, ByVal iRequestType As Integer, ByVal DisclosedVol As Integer, ByVal DisclosedVolRemaining As Integer, ByVal TotalVolRemaining As Integer, ByVal Volume As Integer, ByVal Price As Double, ByVal TriggerPrice As Double, ByVal LotSize As Integer, ByVal IsIOC As Boolean, ByVal IsAtMarket As Boolean, ByVal IsSL As Boolean, ByVal GTDDate As Date, ByVal LocalOrderID As Integer, ByVal LocalOrderDt As Date, ByVal ExchOrderNumber As Long, ByVal ExchOrderTime As Integer, ByVal TerminalID As Integer, ByVal OrdValidity As OrderValidity, ByVal OldOrderVolume As Integer, ByVal OldTradedQty As Integer, ByVal OldOrderNumber As Long, ByVal AfterHrs As String, ByVal IsBulkOrder As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal HasOrderTypeChange As Boolean, ByVal IsIntraDay As String, ByVal ALIASCode As String, ByVal IsSLTriggered As Boolean, ByVal UniqueOrderID As String, ByVal OrderProduct As String, ByVal OrderFor As String, ByVal pOrderData As String)
            ' Forwards to the full overload with a Nothing userState.
            Me.SendRISKOrders_XMLAsync(Exch, Exchtype, ScripCode, ClientCode, OrderRequesterCode, BuySell, iRequestType, DisclosedVol, DisclosedVolRemaining, TotalVolRemaining, Volume, Price, TriggerPrice, LotSize, IsIOC, IsAtMarket, IsSL, GTDDate, LocalOrderID, LocalOrderDt, ExchOrderNumber, ExchOrderTime, TerminalID, OrdValidity, OldOrderVolume, OldTradedQty, OldOrderNumber, AfterHrs, IsBulkOrder, IsDuplicateOrder, HasOrderTypeChange, IsIntraDay, ALIASCode, IsSLTriggered, UniqueOrderID, OrderProduct, OrderFor, pOrderData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendRISKOrders_XMLAsync(ByVal Exch As String, ByVal Exchtype As String, ByVal ScripCode As Integer, ByVal ClientCode As String, ByVal OrderRequesterCode As String, ByVal BuySell As Integer, ByVal iRequestType As Integer, ByVal DisclosedVol As Integer, ByVal DisclosedVolRemaining As Integer, ByVal TotalVolRemaining As Integer, ByVal Volume As Integer, ByVal Price As Double, ByVal TriggerPrice As Double, ByVal LotSize As Integer, ByVal IsIOC As Boolean, ByVal IsAtMarket As Boolean, ByVal IsSL As Boolean, ByVal GTDDate As Date, ByVal LocalOrderID As Integer, ByVal LocalOrderDt As Date, ByVal ExchOrderNumber As Long, ByVal ExchOrderTime As Integer, ByVal TerminalID As Integer, ByVal OrdValidity As OrderValidity, ByVal OldOrderVolume As Integer, ByVal OldTradedQty As Integer, ByVal OldOrderNumber As Long, ByVal AfterHrs As String, ByVal IsBulkOrder As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal HasOrderTypeChange As Boolean, ByVal IsIntraDay As String, ByVal ALIASCode As String, ByVal IsSLTriggered As Boolean, ByVal UniqueOrderID As String, ByVal OrderProduct As String, ByVal OrderFor As String, ByVal pOrderData As String, ByVal userState As Object)
            ' This operation gets its own lazily created completion delegate, separate from the
            ' one SendRISKOrders uses.
            If (Me.SendRISKOrders_XMLOperationCompleted Is Nothing) Then
                ' Binds the delegate to OnSendRISKOrders_XMLOperationCompleted.
                Me.SendRISKOrders_XMLOperationCompleted = AddressOf Me.OnSendRISKOrders_XMLOperationCompleted
            End If
            ' Same 38-value array as SendRISKOrdersAsync, but the "SendRISKOrders_XML" name
            ' selects the method whose reply is kept as XML.
            Me.InvokeAsync("SendRISKOrders_XML", New Object() {Exch, Exchtype, ScripCode, ClientCode, OrderRequesterCode, BuySell, iRequestType, DisclosedVol, DisclosedVolRemaining, TotalVolRemaining, Volume, Price, TriggerPrice, LotSize, IsIOC, IsAtMarket, IsSL, GTDDate, LocalOrderID, LocalOrderDt, ExchOrderNumber, ExchOrderTime, TerminalID, OrdValidity, OldOrderVolume, OldTradedQty, OldOrderNumber, AfterHrs, IsBulkOrder, IsDuplicateOrder, HasOrderTypeChange, IsIntraDay, ALIASCode, IsSLTriggered, UniqueOrderID, OrderProduct, OrderFor, pOrderData}, Me.SendRISKOrders_XMLOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises SendRISKOrders_XMLCompleted, whose results carry the XmlElement reply at index 0.
        ''' </summary>
        Private Sub OnSendRISKOrders_XMLOperationCompleted(ByVal arg As Object)
            ' Nothing is raised, and the XML reply is lost, when no handler is attached.
            If (Not (Me.SendRISKOrders_XMLCompletedEvent) Is Nothing) Then
                ' The Object argument is the InvokeCompletedEventArgs built by the framework.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the framework results for handlers of this operation.
                RaiseEvent SendRISKOrders_XMLCompleted(Me, New SendRISKOrders_XMLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://orders.example/SMOOrderEntryRequestWithReply", RequestNamespace:="http://orders.example/", ResponseNamespace:="http://orders.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SMOOrderEntryRequestWithReply(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal IsWebTTOrder As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The SecuredHeaderValue header is sent with this call. The order bytes travel base64
            ' encoded because of the parameter's base64Binary attribute, and the reply is decoded
            ' back into bytes the same way.
            Dim results() As Object = Me.Invoke("SMOOrderEntryRequestWithReply", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, IsWebTTOrder})
            ' Index 0 holds the decoded reply bytes, since this operation has no ByRef parameters.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub SMOOrderEntryRequestWithReplyAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal IsWebTTOrder As Byte)
            ' Forwards with a Nothing userState, so completions from this overload cannot be told
            ' apart by token.
            Me.SMOOrderEntryRequestWithReplyAsync(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, IsWebTTOrder, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SMOOrderEntryRequestWithReplyAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal IsWebTTOrder As Byte, ByVal userState As Object)
            ' The completion delegate for this operation is created the first time an asynchronous
            ' request is made.
            If (Me.SMOOrderEntryRequestWithReplyOperationCompleted Is Nothing) Then
                ' Binds it to OnSMOOrderEntryRequestWithReplyOperationCompleted on this proxy.
                Me.SMOOrderEntryRequestWithReplyOperationCompleted = AddressOf Me.OnSMOOrderEntryRequestWithReplyOperationCompleted
            End If
            ' InvokeAsync uses the blocking method's attributes, so the header and the base64
            ' encoding of p_OrdBytes apply here as well.
            Me.InvokeAsync("SMOOrderEntryRequestWithReply", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, IsWebTTOrder}, Me.SMOOrderEntryRequestWithReplyOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises SMOOrderEntryRequestWithReplyCompleted once the background request ends, in
        ''' success, failure or cancellation.
        ''' </summary>
        Private Sub OnSMOOrderEntryRequestWithReplyOperationCompleted(ByVal arg As Object)
            ' With no subscribers the backing field is Nothing and the reply bytes are discarded.
            If (Not (Me.SMOOrderEntryRequestWithReplyCompletedEvent) Is Nothing) Then
                ' The cast depends on InvokeAsync passing InvokeCompletedEventArgs to its
                ' callback.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the reply, any error, the cancellation flag and the caller's token to
                ' the event's handlers.
                RaiseEvent SMOOrderEntryRequestWithReplyCompleted(Me, New SMOOrderEntryRequestWithReplyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
