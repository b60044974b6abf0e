' Sends order requests to a remote SOAP web service and returns its replies, as a client proxy
' built on SoapHttpClientProtocol. Each operation has three parts: a blocking function that calls
' Invoke and casts the first result, a short Async sub, and a longer Async sub. The short sub
' passes Nothing as userState to the longer one. The longer sub creates a per-operation completion
' delegate on first use and calls InvokeAsync. A private On…Completed handler then wraps the
' InvokeCompletedEventArgs into an operation-specific event. The operations that take a ready-made
' byte payload also send the SOAP header held in the member named SecuredHeaderValue, so that
' member must be set before calling them. Replies come back as base64-decoded byte arrays, except
' SendRISKOrders_XML, which returns a raw XmlElement.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace JalriMex
    
    Partial Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://orderservice.example/SendRISKOrders_ATMO", RequestNamespace:="http://orderservice.example/", ResponseNamespace:="http://orderservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendRISKOrders_ATMO(ByVal Exch As String, ByVal Exchtype As String, ByVal ScripCode As Integer, ByVal ClientCode As String, ByVal OrderRequesterCode As String, ByVal BuySell As Integer, ByVal iRequestType As Integer, ByVal DisclosedVol As Integer, ByVal DisclosedVolRemaining As Integer, ByVal TotalVolRemaining As Integer, ByVal Volume As Integer, ByVal Price As Double, ByVal TriggerPrice As Double, ByVal LotSize As Integer, ByVal IsIOC As Boolean, ByVal IsAtMarket As Boolean, ByVal IsSL As Boolean, ByVal GTDDate As Date, ByVal LocalOrderID As Integer, ByVal LocalOrderDt As Date, ByVal ExchOrderNumber As Long, ByVal ExchOrderTime As Integer, ByVal TerminalID As Integer, ByVal OrdValidity As OrderValidity, ByVal OldOrderVolume As Integer, ByVal OldTradedQty As Integer, ByVal OldOrderNumber As Long, ByVal AfterHrs As String, ByVal IsBulkOrder As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal HasOrderTypeChange As Boolean, ByVal IsIntraDay As String, ByVal ALIASCode As String, ByVal IsSLTriggered As Boolean, ByVal UniqueOrderID As String, ByVal OrderProduct As String, ByVal OrderFor As String, ByVal TrailingSL As Double, ByVal legType As Integer, ByVal TMOPartnerOrderID As Integer, ByVal pOrderData As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Invoke finds the operation by this exact string among the class's SOAP-attributed
            ' methods. It serializes the array into the wrapped request element by position, posts
            ' it over HTTP to Url, and blocks until the reply is parsed. A SOAP fault surfaces as
            ' a SoapException and a transport failure as a WebException. The array must list all
            ' 41 parameters in signature order, ending with TrailingSL, legType, TMOPartnerOrderID
            ' and pOrderData; dropping or reordering one shifts every later value into the wrong
            ' element.
            Dim results() As Object = Me.Invoke("SendRISKOrders_ATMO", New Object() {Exch, Exchtype, ScripCode, ClientCode, OrderRequesterCode, BuySell, iRequestType, DisclosedVol, DisclosedVolRemaining, TotalVolRemaining, Volume, Price, TriggerPrice, LotSize, IsIOC, IsAtMarket, IsSL, GTDDate, LocalOrderID, LocalOrderDt, ExchOrderNumber, ExchOrderTime, TerminalID, OrdValidity, OldOrderVolume, OldTradedQty, OldOrderNumber, AfterHrs, IsBulkOrder, IsDuplicateOrder, HasOrderTypeChange, IsIntraDay, ALIASCode, IsSLTriggered, UniqueOrderID, OrderProduct, OrderFor, TrailingSL, legType, TMOPartnerOrderID, pOrderData})
            ' Element 0 holds the return value, and this operation has no out or ByRef values
            ' after it. The base64 reply text is already decoded into bytes at this point; a nil
            ' reply element gives Nothing, so callers should test the result before indexing it.
            Return CType(results(0), Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub SendRISKOrders_ATMOAsync(ByVal Exch As String, ByVal Exchtype As String, ByVal ScripCode As Integer, ByVal ClientCode As String, ByVal OrderRequesterCode As String, ByVal BuySell As Integer, ByVal iRequestType As Integer, ByVal DisclosedVol As Integer, ByVal DisclosedVolRemaining As Integer, ByVal TotalVolRemaining As Integer, ByVal Volume As Integer, ByVal Price As Double, ByVal TriggerPrice As Double, ByVal LotSize As Integer, ByVal IsIOC As Boolean, ByVal IsAtMarket As Boolean, ByVal IsSL As Boolean, ByVal GTDDate As Date, ByVal LocalOrderID As Integer, ByVal LocalOrderDt As Date, ByVal ExchOrderNumber As Long, ByVal ExchOrderTime As Integer, ByVal TerminalID As Integer, ByVal OrdValidity As OrderValidity, ByVal OldOrderVolume As Integer, ByVal OldTradedQty As Integer, ByVal OldOrderNumber As Long, ByVal AfterHrs As String, ByVal IsBulkOrder As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal HasOrderTypeChange As Boolean, ByVal IsIntraDay As String, ByVal ALIASCode As String, ByVal IsSLTriggered As Boolean, ByVal UniqueOrderID As String, ByVal OrderProduct As String, ByVal OrderFor As String, ByVal TrailingSL As Double, ByVal legType As Integer, ByVal TMOPartnerOrderID As Integer, ByVal pOrderData As String)
            ' Forwards every argument unchanged with Nothing as userState. The completed event
            ' therefore cannot tell this call apart from others, and CancelAsync has no per-call
            ' object to target it by.
            Me.SendRISKOrders_ATMOAsync(Exch, Exchtype, ScripCode, ClientCode, OrderRequesterCode, BuySell, iRequestType, DisclosedVol, DisclosedVolRemaining, TotalVolRemaining, Volume, Price, TriggerPrice, LotSize, IsIOC, IsAtMarket, IsSL, GTDDate, LocalOrderID, LocalOrderDt, ExchOrderNumber, ExchOrderTime, TerminalID, OrdValidity, OldOrderVolume, OldTradedQty, OldOrderNumber, AfterHrs, IsBulkOrder, IsDuplicateOrder, HasOrderTypeChange, IsIntraDay, ALIASCode, IsSLTriggered, UniqueOrderID, OrderProduct, OrderFor, TrailingSL, legType, TMOPartnerOrderID, pOrderData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendRISKOrders_ATMOAsync(ByVal Exch As String, ByVal Exchtype As String, ByVal ScripCode As Integer, ByVal ClientCode As String, ByVal OrderRequesterCode As String, ByVal BuySell As Integer, ByVal iRequestType As Integer, ByVal DisclosedVol As Integer, ByVal DisclosedVolRemaining As Integer, ByVal TotalVolRemaining As Integer, ByVal Volume As Integer, ByVal Price As Double, ByVal TriggerPrice As Double, ByVal LotSize As Integer, ByVal IsIOC As Boolean, ByVal IsAtMarket As Boolean, ByVal IsSL As Boolean, ByVal GTDDate As Date, ByVal LocalOrderID As Integer, ByVal LocalOrderDt As Date, ByVal ExchOrderNumber As Long, ByVal ExchOrderTime As Integer, ByVal TerminalID As Integer, ByVal OrdValidity As OrderValidity, ByVal OldOrderVolume As Integer, ByVal OldTradedQty As Integer, ByVal OldOrderNumber As Long, ByVal AfterHrs As String, ByVal IsBulkOrder As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal HasOrderTypeChange As Boolean, ByVal IsIntraDay As String, ByVal ALIASCode As String, ByVal IsSLTriggered As Boolean, ByVal UniqueOrderID As String, ByVal OrderProduct As String, ByVal OrderFor As String, ByVal TrailingSL As Double, ByVal legType As Integer, ByVal TMOPartnerOrderID As Integer, ByVal pOrderData As String, ByVal userState As Object)
            ' The completion delegate is built once per instance, on the first async call, and
            ' reused afterwards. It always points at the private handler below, never directly at
            ' user code.
            If (Me.SendRISKOrders_ATMOOperationCompleted Is Nothing) Then
                ' AddressOf binds to this instance, so completions of calls made on this proxy are
                ' routed back to this same object's event.
                Me.SendRISKOrders_ATMOOperationCompleted = AddressOf Me.OnSendRISKOrders_ATMOOperationCompleted
            End If
            ' InvokeAsync returns at once. It captures the current SynchronizationContext, so the
            ' completion handler and the event it raises run on the caller's context, such as a UI
            ' thread, rather than on an arbitrary worker thread. The argument array must match the
            ' synchronous call element for element.
            Me.InvokeAsync("SendRISKOrders_ATMO", New Object() {Exch, Exchtype, ScripCode, ClientCode, OrderRequesterCode, BuySell, iRequestType, DisclosedVol, DisclosedVolRemaining, TotalVolRemaining, Volume, Price, TriggerPrice, LotSize, IsIOC, IsAtMarket, IsSL, GTDDate, LocalOrderID, LocalOrderDt, ExchOrderNumber, ExchOrderTime, TerminalID, OrdValidity, OldOrderVolume, OldTradedQty, OldOrderNumber, AfterHrs, IsBulkOrder, IsDuplicateOrder, HasOrderTypeChange, IsIntraDay, ALIASCode, IsSLTriggered, UniqueOrderID, OrderProduct, OrderFor, TrailingSL, legType, TMOPartnerOrderID, pOrderData}, Me.SendRISKOrders_ATMOOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the InvokeCompletedEventArgs for both success and failure. Errors and
        ''' cancellation travel inside the args rather than being thrown here.
        ''' </summary>
        Private Sub OnSendRISKOrders_ATMOOperationCompleted(ByVal arg As Object)
            ' VB parses this as Not (X Is Nothing). SendRISKOrders_ATMOCompletedEvent is the
            ' hidden delegate field behind the SendRISKOrders_ATMOCompleted event, so when nobody
            ' has subscribed, the result and any error are dropped without notice.
            If (Not (Me.SendRISKOrders_ATMOCompletedEvent) Is Nothing) Then
                ' The cast is needed because the callback delegate passes a plain Object; for
                ' calls started by the Async sub above, InvokeAsync hands over an
                ' InvokeCompletedEventArgs.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results has the same shape as the array the synchronous Invoke returns, with the
                ' reply in element 0. Error, Cancelled and UserState pass through untouched, so
                ' handlers can match a reply to the userState they supplied.
                RaiseEvent SendRISKOrders_ATMOCompleted(Me, New SendRISKOrders_ATMOCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://orderservice.example/SendRISKOrders", RequestNamespace:="http://orderservice.example/", ResponseNamespace:="http://orderservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendRISKOrders(ByVal Exch As String, ByVal Exchtype As String, ByVal ScripCode As Integer, ByVal ClientCode As String, ByVal OrderRequesterCode As String, ByVal BuySell As Integer, ByVal iRequestType As Integer, ByVal DisclosedVol As Integer, ByVal DisclosedVolRemaining As Integer, ByVal TotalVolRemaining As Integer, ByVal Volume As Integer, ByVal Price As Double, ByVal TriggerPrice As Double, ByVal LotSize As Integer, ByVal IsIOC As Boolean, ByVal IsAtMarket As Boolean, ByVal IsSL As Boolean, ByVal GTDDate As Date, ByVal LocalOrderID As Integer, ByVal LocalOrderDt As Date, ByVal ExchOrderNumber As Long, ByVal ExchOrderTime As Integer, ByVal TerminalID As Integer, ByVal OrdValidity As OrderValidity, ByVal OldOrderVolume As Integer, ByVal OldTradedQty As Integer, ByVal OldOrderNumber As Long, ByVal AfterHrs As String, ByVal IsBulkOrder As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal HasOrderTypeChange As Boolean, ByVal IsIntraDay As String, ByVal ALIASCode As String, ByVal IsSLTriggered As Boolean, ByVal UniqueOrderID As String, ByVal OrderProduct As String, ByVal OrderFor As String, ByVal pOrderData As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Same request as SendRISKOrders_ATMO minus TrailingSL, legType and TMOPartnerOrderID:
            ' 38 values, with pOrderData last. Value-type arguments are boxed into the Object
            ' array. XmlSerializer writes GTDDate and LocalOrderDt as xs:dateTime and OrdValidity
            ' as its enum member name.
            Dim results() As Object = Me.Invoke("SendRISKOrders", New Object() {Exch, Exchtype, ScripCode, ClientCode, OrderRequesterCode, BuySell, iRequestType, DisclosedVol, DisclosedVolRemaining, TotalVolRemaining, Volume, Price, TriggerPrice, LotSize, IsIOC, IsAtMarket, IsSL, GTDDate, LocalOrderID, LocalOrderDt, ExchOrderNumber, ExchOrderTime, TerminalID, OrdValidity, OldOrderVolume, OldTradedQty, OldOrderNumber, AfterHrs, IsBulkOrder, IsDuplicateOrder, HasOrderTypeChange, IsIntraDay, ALIASCode, IsSLTriggered, UniqueOrderID, OrderProduct, OrderFor, pOrderData})
            ' The reply bytes are not interpreted here; parsing them is left entirely to the
            ' caller.
            Return CType(results(0), Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub SendRISKOrdersAsync(ByVal Exch As String, ByVal Exchtype As String, ByVal ScripCode As Integer, ByVal ClientCode As String, ByVal OrderRequesterCode As String, ByVal BuySell As Integer, ByVal iRequestType As Integer, ByVal DisclosedVol As Integer, ByVal DisclosedVolRemaining As Integer, ByVal TotalVolRemaining As Integer, ByVal Volume As Integer, ByVal Price As Double, ByVal TriggerPrice As Double, ByVal LotSize As Integer, ByVal IsIOC As Boolean, ByVal IsAtMarket As Boolean, ByVal IsSL As Boolean, ByVal GTDDate As Date, ByVal LocalOrderID As Integer, ByVal LocalOrderDt As Date, ByVal ExchOrderNumber As Long, ByVal ExchOrderTime As Integer, ByVal TerminalID As Integer, ByVal OrdValidity As OrderValidity, ByVal OldOrderVolume As Integer, ByVal OldTradedQty As Integer, ByVal OldOrderNumber As Long, ByVal AfterHrs As String, ByVal IsBulkOrder As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal HasOrderTypeChange As Boolean, ByVal IsIntraDay As String, ByVal ALIASCode As String, ByVal IsSLTriggered As Boolean, ByVal UniqueOrderID As String, ByVal OrderProduct As String, ByVal OrderFor As String, ByVal pOrderData As String)
            ' Passes Nothing for userState. A caller that needs to correlate several pending
            ' SendRISKOrders calls should use the overload below with its own state object.
            Me.SendRISKOrdersAsync(Exch, Exchtype, ScripCode, ClientCode, OrderRequesterCode, BuySell, iRequestType, DisclosedVol, DisclosedVolRemaining, TotalVolRemaining, Volume, Price, TriggerPrice, LotSize, IsIOC, IsAtMarket, IsSL, GTDDate, LocalOrderID, LocalOrderDt, ExchOrderNumber, ExchOrderTime, TerminalID, OrdValidity, OldOrderVolume, OldTradedQty, OldOrderNumber, AfterHrs, IsBulkOrder, IsDuplicateOrder, HasOrderTypeChange, IsIntraDay, ALIASCode, IsSLTriggered, UniqueOrderID, OrderProduct, OrderFor, pOrderData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendRISKOrdersAsync(ByVal Exch As String, ByVal Exchtype As String, ByVal ScripCode As Integer, ByVal ClientCode As String, ByVal OrderRequesterCode As String, ByVal BuySell As Integer, ByVal iRequestType As Integer, ByVal DisclosedVol As Integer, ByVal DisclosedVolRemaining As Integer, ByVal TotalVolRemaining As Integer, ByVal Volume As Integer, ByVal Price As Double, ByVal TriggerPrice As Double, ByVal LotSize As Integer, ByVal IsIOC As Boolean, ByVal IsAtMarket As Boolean, ByVal IsSL As Boolean, ByVal GTDDate As Date, ByVal LocalOrderID As Integer, ByVal LocalOrderDt As Date, ByVal ExchOrderNumber As Long, ByVal ExchOrderTime As Integer, ByVal TerminalID As Integer, ByVal OrdValidity As OrderValidity, ByVal OldOrderVolume As Integer, ByVal OldTradedQty As Integer, ByVal OldOrderNumber As Long, ByVal AfterHrs As String, ByVal IsBulkOrder As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal HasOrderTypeChange As Boolean, ByVal IsIntraDay As String, ByVal ALIASCode As String, ByVal IsSLTriggered As Boolean, ByVal UniqueOrderID As String, ByVal OrderProduct As String, ByVal OrderFor As String, ByVal pOrderData As String, ByVal userState As Object)
            ' Each operation has its own delegate field, so completions for SendRISKOrders never
            ' raise the ATMO or XML events, even when several kinds of call are pending on one
            ' proxy.
            If (Me.SendRISKOrdersOperationCompleted Is Nothing) Then
                ' Because it is created here and not earlier, the field stays Nothing until the
                ' first async SendRISKOrders call.
                Me.SendRISKOrdersOperationCompleted = AddressOf Me.OnSendRISKOrdersOperationCompleted
            End If
            ' The operation name must equal the one used by the synchronous method, since
            ' InvokeAsync builds the message from the same method metadata. The callback and
            ' userState travel with the request and come back in the completion args.
            Me.InvokeAsync("SendRISKOrders", New Object() {Exch, Exchtype, ScripCode, ClientCode, OrderRequesterCode, BuySell, iRequestType, DisclosedVol, DisclosedVolRemaining, TotalVolRemaining, Volume, Price, TriggerPrice, LotSize, IsIOC, IsAtMarket, IsSL, GTDDate, LocalOrderID, LocalOrderDt, ExchOrderNumber, ExchOrderTime, TerminalID, OrdValidity, OldOrderVolume, OldTradedQty, OldOrderNumber, AfterHrs, IsBulkOrder, IsDuplicateOrder, HasOrderTypeChange, IsIntraDay, ALIASCode, IsSLTriggered, UniqueOrderID, OrderProduct, OrderFor, pOrderData}, Me.SendRISKOrdersOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for SendRISKOrdersAsync; it runs on the context captured when the call
        ''' began.
        ''' </summary>
        Private Sub OnSendRISKOrdersOperationCompleted(ByVal arg As Object)
            ' Subscribe to SendRISKOrdersCompleted before calling the Async sub. If no handler is
            ' attached when the call completes, its result is discarded here.
            If (Not (Me.SendRISKOrdersCompletedEvent) Is Nothing) Then
                ' InvokeCompletedEventArgs carries the raw Results array alongside Error,
                ' Cancelled and UserState.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers should check Error and Cancelled before relying on Results, because a
                ' failed call still reaches this point.
                RaiseEvent SendRISKOrdersCompleted(Me, New SendRISKOrdersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://orderservice.example/SendRISKOrders_XML", RequestNamespace:="http://orderservice.example/", ResponseNamespace:="http://orderservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendRISKOrders_XML(ByVal Exch As String, ByVal Exchtype As String, ByVal ScripCode As Integer, ByVal ClientCode As String, ByVal OrderRequesterCode As String, ByVal BuySell As Integer, ByVal iRequestType As Integer, ByVal DisclosedVol As Integer, ByVal DisclosedVolRemaining As Integer, ByVal TotalVolRemaining As Integer, ByVal Volume As Integer, ByVal Price As Double, ByVal TriggerPrice As Double, ByVal LotSize As Integer, ByVal IsIOC As Boolean, ByVal IsAtMarket As Boolean, ByVal IsSL As Boolean, ByVal GTDDate As Date, ByVal LocalOrderID As Integer, ByVal LocalOrderDt As Date, ByVal ExchOrderNumber As Long, ByVal ExchOrderTime As Integer, ByVal TerminalID As Integer, ByVal OrdValidity As OrderValidity, ByVal OldOrderVolume As Integer, ByVal OldTradedQty As Integer, ByVal OldOrderNumber As Long, ByVal AfterHrs As String, ByVal IsBulkOrder As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal HasOrderTypeChange As Boolean, ByVal IsIntraDay As String, ByVal ALIASCode As String, ByVal IsSLTriggered As Boolean, ByVal UniqueOrderID As String, ByVal OrderProduct As String, ByVal OrderFor As String, ByVal pOrderData As String) As System.Xml.XmlElement
            ' Sends the same 38 values in the same order as SendRISKOrders; only the reply
            ' handling differs.
            Dim results() As Object = Me.Invoke("SendRISKOrders_XML", New Object() {Exch, Exchtype, ScripCode, ClientCode, OrderRequesterCode, BuySell, iRequestType, DisclosedVol, DisclosedVolRemaining, TotalVolRemaining, Volume, Price, TriggerPrice, LotSize, IsIOC, IsAtMarket, IsSL, GTDDate, LocalOrderID, LocalOrderDt, ExchOrderNumber, ExchOrderTime, TerminalID, OrdValidity, OldOrderVolume, OldTradedQty, OldOrderNumber, AfterHrs, IsBulkOrder, IsDuplicateOrder, HasOrderTypeChange, IsIntraDay, ALIASCode, IsSLTriggered, UniqueOrderID, OrderProduct, OrderFor, pOrderData})
            ' The response element is returned as a raw XmlElement rather than decoded into bytes,
            ' so the caller must navigate the XML itself; a missing element yields Nothing.
            Return CType(results(0), System.Xml.XmlElement)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SendRISKOrders_XMLAsync(ByVal Exch As String, ByVal Exchtype As String, ByVal ScripCode As Integer, ByVal ClientCode As String, ByVal OrderRequesterCode As String, ByVal BuySell As Integer, ByVal iRequestType As Integer, ByVal DisclosedVol As Integer, ByVal DisclosedVolRemaining As Integer, ByVal TotalVolRemaining As Integer, ByVal Volume As Integer, ByVal Price As Double, ByVal TriggerPrice As Double, ByVal LotSize As Integer, ByVal IsIOC As Boolean, ByVal IsAtMarket As Boolean, ByVal IsSL As Boolean, ByVal GTDDate As Date, ByVal LocalOrderID As Integer, ByVal LocalOrderDt As Date, ByVal ExchOrderNumber As Long, ByVal ExchOrderTime As Integer, ByVal TerminalID As Integer, ByVal OrdValidity As OrderValidity, ByVal OldOrderVolume As Integer, ByVal OldTradedQty As Integer, ByVal OldOrderNumber As Long, ByVal AfterHrs As String, ByVal IsBulkOrder As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal HasOrderTypeChange As Boolean, ByVal IsIntraDay As String, ByVal ALIASCode As String, ByVal IsSLTriggered As Boolean, ByVal UniqueOrderID As String, ByVal OrderProduct As String, ByVal OrderFor As String, ByVal pOrderData As String)
            ' Forwards with Nothing as userState. The XmlElement reply then reaches the caller
            ' only through the SendRISKOrders_XMLCompleted event, because async subs return
            ' nothing.
            Me.SendRISKOrders_XMLAsync(Exch, Exchtype, ScripCode, ClientCode, OrderRequesterCode, BuySell, iRequestType, DisclosedVol, DisclosedVolRemaining, TotalVolRemaining, Volume, Price, TriggerPrice, LotSize, IsIOC, IsAtMarket, IsSL, GTDDate, LocalOrderID, LocalOrderDt, ExchOrderNumber, ExchOrderTime, TerminalID, OrdValidity, OldOrderVolume, OldTradedQty, OldOrderNumber, AfterHrs, IsBulkOrder, IsDuplicateOrder, HasOrderTypeChange, IsIntraDay, ALIASCode, IsSLTriggered, UniqueOrderID, OrderProduct, OrderFor, pOrderData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendRISKOrders_XMLAsync(ByVal Exch As String, ByVal Exchtype As String, ByVal ScripCode As Integer, ByVal ClientCode As String, ByVal OrderRequesterCode As String, ByVal BuySell As Integer, ByVal iRequestType As Integer, ByVal DisclosedVol As Integer, ByVal DisclosedVolRemaining As Integer, ByVal TotalVolRemaining As Integer, ByVal Volume As Integer, ByVal Price As Double, ByVal TriggerPrice As Double, ByVal LotSize As Integer, ByVal IsIOC As Boolean, ByVal IsAtMarket As Boolean, ByVal IsSL As Boolean, ByVal GTDDate As Date, ByVal LocalOrderID As Integer, ByVal LocalOrderDt As Date, ByVal ExchOrderNumber As Long, ByVal ExchOrderTime As Integer, ByVal TerminalID As Integer, ByVal OrdValidity As OrderValidity, ByVal OldOrderVolume As Integer, ByVal OldTradedQty As Integer, ByVal OldOrderNumber As Long, ByVal AfterHrs As String, ByVal IsBulkOrder As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal HasOrderTypeChange As Boolean, ByVal IsIntraDay As String, ByVal ALIASCode As String, ByVal IsSLTriggered As Boolean, ByVal UniqueOrderID As String, ByVal OrderProduct As String, ByVal OrderFor As String, ByVal pOrderData As String, ByVal userState As Object)
            ' Checking for Nothing keeps a single delegate for this operation no matter how many
            ' XML calls are started.
            If (Me.SendRISKOrders_XMLOperationCompleted Is Nothing) Then
                Me.SendRISKOrders_XMLOperationCompleted = AddressOf Me.OnSendRISKOrders_XMLOperationCompleted
            End If
            ' Element order must stay identical to the synchronous SendRISKOrders_XML array. The
            ' two arrays are written out separately, so a parameter added to one must be added to
            ' both in the same position.
            Me.InvokeAsync("SendRISKOrders_XML", New Object() {Exch, Exchtype, ScripCode, ClientCode, OrderRequesterCode, BuySell, iRequestType, DisclosedVol, DisclosedVolRemaining, TotalVolRemaining, Volume, Price, TriggerPrice, LotSize, IsIOC, IsAtMarket, IsSL, GTDDate, LocalOrderID, LocalOrderDt, ExchOrderNumber, ExchOrderTime, TerminalID, OrdValidity, OldOrderVolume, OldTradedQty, OldOrderNumber, AfterHrs, IsBulkOrder, IsDuplicateOrder, HasOrderTypeChange, IsIntraDay, ALIASCode, IsSLTriggered, UniqueOrderID, OrderProduct, OrderFor, pOrderData}, Me.SendRISKOrders_XMLOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the raw completion into the XML-specific event.
        ''' </summary>
        Private Sub OnSendRISKOrders_XMLOperationCompleted(ByVal arg As Object)
            ' Same guard as the other handlers: with no subscriber, the XmlElement reply and any
            ' error are discarded.
            If (Not (Me.SendRISKOrders_XMLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The XmlElement reply sits in element 0 of the Results array passed on here.
                RaiseEvent SendRISKOrders_XMLCompleted(Me, New SendRISKOrders_XMLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://orderservice.example/SMOOrderEntryRequestWithReply", RequestNamespace:="http://orderservice.example/", ResponseNamespace:="http://orderservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SMOOrderEntryRequestWithReply(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal IsWebTTOrder As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The SoapHeader attribute makes Invoke read the member named SecuredHeaderValue from
            ' this instance and write it into the SOAP envelope header, so that member must be
            ' assigned before the call. p_OrdBytes goes out as base64 text, which grows by a
            ' third; for example, 300 bytes become 400 characters on the wire.
            Dim results() As Object = Me.Invoke("SMOOrderEntryRequestWithReply", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, IsWebTTOrder})
            ' The base64 reply is decoded back into bytes; for example, 400 base64 characters
            ' without padding become 300 bytes here.
            Return CType(results(0), Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub SMOOrderEntryRequestWithReplyAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal IsWebTTOrder As Byte)
            ' Forwards with Nothing as userState. IsWebTTOrder is a Byte in this operation, so
            ' only values 0 to 255 can be passed.
            Me.SMOOrderEntryRequestWithReplyAsync(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, IsWebTTOrder, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SMOOrderEntryRequestWithReplyAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal IsWebTTOrder As Byte, ByVal userState As Object)
            ' Only the async path uses this delegate; the synchronous method above never touches
            ' it.
            If (Me.SMOOrderEntryRequestWithReplyOperationCompleted Is Nothing) Then
                Me.SMOOrderEntryRequestWithReplyOperationCompleted = AddressOf Me.OnSMOOrderEntryRequestWithReplyOperationCompleted
            End If
            ' InvokeAsync reads the same method's SoapHeader attribute, so the SecuredHeaderValue
            ' header is attached on this asynchronous path as well.
            Me.InvokeAsync("SMOOrderEntryRequestWithReply", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, IsWebTTOrder}, Me.SMOOrderEntryRequestWithReplyOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for SMOOrderEntryRequestWithReplyAsync.
        ''' </summary>
        Private Sub OnSMOOrderEntryRequestWithReplyOperationCompleted(ByVal arg As Object)
            ' With no subscriber to SMOOrderEntryRequestWithReplyCompleted, the reply is dropped.
            If (Not (Me.SMOOrderEntryRequestWithReplyCompletedEvent) Is Nothing) Then
                ' Same cast as in the other completion handlers.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error carries any SoapException or WebException raised by the call, and Results
                ' holds the reply bytes at element 0 on success.
                RaiseEvent SMOOrderEntryRequestWithReplyCompleted(Me, New SMOOrderEntryRequestWithReplyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://orderservice.example/PlaceOrdersV1", RequestNamespace:="http://orderservice.example/", ResponseNamespace:="http://orderservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlaceOrdersV1(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal p_ClientPublicIP As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Compared with SMOOrderEntryRequestWithReply, this operation sends no local IP
            ' string. Instead it adds a Short requester type before IsWebTTOrder and a client
            ' public IP string after it, for seven values in signature order. The same
            ' SecuredHeaderValue header is attached.
            Dim results() As Object = Me.Invoke("PlaceOrdersV1", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP})
            ' Returns the decoded reply bytes, or Nothing if the service sends a nil element.
            Return CType(results(0), Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub PlaceOrdersV1Async(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal p_ClientPublicIP As String)
            ' Forwards all seven arguments plus Nothing as userState.
            Me.PlaceOrdersV1Async(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PlaceOrdersV1Async(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal p_ClientPublicIP As String, ByVal userState As Object)
            ' Lazily creates the PlaceOrdersV1 completion delegate once per instance.
            If (Me.PlaceOrdersV1OperationCompleted Is Nothing) Then
                Me.PlaceOrdersV1OperationCompleted = AddressOf Me.OnPlaceOrdersV1OperationCompleted
            End If
            ' The seven-element array must mirror the synchronous PlaceOrdersV1 call exactly,
            ' including the Short requester type, which is serialized as xs:short.
            Me.InvokeAsync("PlaceOrdersV1", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP}, Me.PlaceOrdersV1OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for PlaceOrdersV1Async.
        ''' </summary>
        Private Sub OnPlaceOrdersV1OperationCompleted(ByVal arg As Object)
            ' Nothing is raised when PlaceOrdersV1Completed has no handlers.
            If (Not (Me.PlaceOrdersV1CompletedEvent) Is Nothing) Then
                ' Same cast as in the other completion handlers.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and UserState are copied unchanged into the typed event args.
                RaiseEvent PlaceOrdersV1Completed(Me, New PlaceOrdersV1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://orderservice.example/AdvanceSMOOrderEntryRequestWithReply", RequestNamespace:="http://orderservice.example/", ResponseNamespace:="http://orderservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AdvanceSMOOrderEntryRequestWithReply(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal IsWebTTOrder As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Takes the same six parameters, with the same types, as
            ' SMOOrderEntryRequestWithReply. Its SOAP action differs, so the server routes it to a
            ' separate operation, and the header from SecuredHeaderValue is sent here too.
            Dim results() As Object = Me.Invoke("AdvanceSMOOrderEntryRequestWithReply", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, IsWebTTOrder})
            ' The reply is decoded from base64 into bytes and is not interpreted here.
            Return CType(results(0), Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub AdvanceSMOOrderEntryRequestWithReplyAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal IsWebTTOrder As Byte)
            ' Forwards with Nothing as userState.
            Me.AdvanceSMOOrderEntryRequestWithReplyAsync(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, IsWebTTOrder, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AdvanceSMOOrderEntryRequestWithReplyAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal IsWebTTOrder As Byte, ByVal userState As Object)
            ' The delegate is created on the first async call and reused for later ones.
            If (Me.AdvanceSMOOrderEntryRequestWithReplyOperationCompleted Is Nothing) Then
                Me.AdvanceSMOOrderEntryRequestWithReplyOperationCompleted = AddressOf Me.OnAdvanceSMOOrderEntryRequestWithReplyOperationCompleted
            End If
            ' The operation name and argument order match the synchronous
            ' AdvanceSMOOrderEntryRequestWithReply call.
            Me.InvokeAsync("AdvanceSMOOrderEntryRequestWithReply", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, IsWebTTOrder}, Me.AdvanceSMOOrderEntryRequestWithReplyOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for AdvanceSMOOrderEntryRequestWithReplyAsync.
        ''' </summary>
        Private Sub OnAdvanceSMOOrderEntryRequestWithReplyOperationCompleted(ByVal arg As Object)
            ' The reply is discarded when AdvanceSMOOrderEntryRequestWithReplyCompleted has no
            ' subscribers.
            If (Not (Me.AdvanceSMOOrderEntryRequestWithReplyCompletedEvent) Is Nothing) Then
                ' Same cast as in the other completion handlers.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers receive the Results array, with the byte reply in element 0, along with
                ' Error, Cancelled and their own userState.
                RaiseEvent AdvanceSMOOrderEntryRequestWithReplyCompleted(Me, New AdvanceSMOOrderEntryRequestWithReplyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://orderservice.example/AdvanceSMOOrderEntryRequestWithReplyv1", RequestNamespace:="http://orderservice.example/", ResponseNamespace:="http://orderservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AdvanceSMOOrderEntryRequestWithReplyv1(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal IsWebTTOrder As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Differs from AdvanceSMOOrderEntryRequestWithReply only in IsWebTTOrder being an
            ' Integer. It therefore goes on the wire as xs:int instead of xs:unsignedByte, so
            ' values outside 0 to 255 can be sent.
            Dim results() As Object = Me.Invoke("AdvanceSMOOrderEntryRequestWithReplyv1", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, IsWebTTOrder})
            ' Returns the decoded reply bytes, or Nothing for a nil reply element.
            Return CType(results(0), Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub AdvanceSMOOrderEntryRequestWithReplyv1Async(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal IsWebTTOrder As Integer)
            ' Forwards all six arguments, with Nothing as userState, to the overload that also
            ' takes a userState.
            Me.AdvanceSMOOrderEntryRequestWithReplyv1Async(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, IsWebTTOrder, Nothing)
        End Sub
        
    End Class
    
End Namespace
