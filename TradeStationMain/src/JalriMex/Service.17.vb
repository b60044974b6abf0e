' Declares, as part of the Service SOAP client class, request methods for placing, sending,
' verifying and modifying orders on a remote web service, each operation in a blocking form and an
' event-based asynchronous form. A blocking method packs its arguments into an object array in
' signature order, passes it to the base Invoke, and casts element 0 of the returned array to the
' result type. Each asynchronous operation follows one path: the short overload forwards a Nothing
' userState, the long one lazily caches a completion delegate and calls InvokeAsync, and a private
' handler turns the base class's completion data into the matching Completed event. The blocking
' methods marked with SoapHeaderAttribute send the SecuredHeaderValue header, while
' SendCommOrderRISK and both ModifyATMO_TrailSLOrder calls carry no header attribute.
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
        Public Overloads Sub PlaceOrderAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte)
            ' Passing Nothing as userState leaves the completed event with no caller tag, so
            ' handlers cannot tell this call apart from another PlaceOrder call still in flight;
            ' use the longer overload when calls may overlap or when CancelAsync must target one
            ' call.
            Me.PlaceOrderAsync(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PlaceOrderAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal userState As Object)
            ' The callback delegate is created on first use and cached in a field, so every later
            ' PlaceOrderAsync call reuses the same instance rather than allocating a new one.
            If (Me.PlaceOrderOperationCompleted Is Nothing) Then
                Me.PlaceOrderOperationCompleted = AddressOf Me.OnPlaceOrderOperationCompleted
            End If
            ' InvokeAsync returns at once. The name "PlaceOrder" must match a method of this class
            ' that carries the SOAP attributes, because the base class reads the message shape
            ' from that method, and the array must keep its parameter order. When the response,
            ' fault or cancellation arrives, the cached delegate runs on the synchronization
            ' context captured here, for example the UI thread in a forms app.
            Me.InvokeAsync("PlaceOrder", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder}, Me.PlaceOrderOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback handed to InvokeAsync; arg is always the InvokeCompletedEventArgs
        ''' built by the base class, holding the result array, any error, the cancelled flag and the
        ''' caller's userState.
        ''' </summary>
        Private Sub OnPlaceOrderOperationCompleted(ByVal arg As Object)
            ' PlaceOrderCompletedEvent is the hidden delegate field behind the PlaceOrderCompleted
            ' event; when no handler is attached, the outcome is dropped without building event
            ' args.
            If (Not (Me.PlaceOrderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is passed through unconverted and the event args type decides how to
                ' read it; a failed call still raises the event, with Error set, instead of
                ' throwing here.
                RaiseEvent PlaceOrderCompleted(Me, New PlaceOrderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://orders.broker.example/PlaceOrderNew", RequestNamespace:="http://orders.broker.example/", ResponseNamespace:="http://orders.broker.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlaceOrderNew(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal p_ClientPublicIP As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Invoke blocks until the response arrives and throws on a SOAP fault or transport
            ' failure. The SecuredHeaderValue member is read while the request is built, so it
            ' should be set before this call. p_OrdBytes is written as base64 text in the wrapped
            ' PlaceOrderNew element.
            Dim results() As Object = Me.Invoke("PlaceOrderNew", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP})
            ' Element 0 of the result array holds the operation's return value, and the base64
            ' response element has already been decoded back into a byte array.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub PlaceOrderNewAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal p_ClientPublicIP As String)
            ' Forwards with a Nothing userState, so overlapping PlaceOrderNew calls cannot be told
            ' apart in PlaceOrderNewCompleted.
            Me.PlaceOrderNewAsync(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PlaceOrderNewAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal p_ClientPublicIP As String, ByVal userState As Object)
            ' Lazy, one-time creation of the cached completion delegate; the field is shared by
            ' all PlaceOrderNewAsync calls on this instance.
            If (Me.PlaceOrderNewOperationCompleted Is Nothing) Then
                Me.PlaceOrderNewOperationCompleted = AddressOf Me.OnPlaceOrderNewOperationCompleted
            End If
            ' The seven values must stay in the same order as the blocking PlaceOrderNew
            ' parameters, because the base class maps them by position onto that method's
            ' metadata. Renaming the blocking method without changing this string would break the
            ' call.
            Me.InvokeAsync("PlaceOrderNew", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP}, Me.PlaceOrderNewOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the base class completion data for PlaceOrderNew; like the other handlers here,
        ''' it runs on the context captured when InvokeAsync was called.
        ''' </summary>
        Private Sub OnPlaceOrderNewOperationCompleted(ByVal arg As Object)
            ' Skips building event args when nothing subscribes to PlaceOrderNewCompleted.
            If (Not (Me.PlaceOrderNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The byte-array result, any exception and the cancelled flag all travel inside
                ' the event args; nothing is thrown to the caller of PlaceOrderNewAsync.
                RaiseEvent PlaceOrderNewCompleted(Me, New PlaceOrderNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://orders.broker.example/PlaceOFSOrder", RequestNamespace:="http://orders.broker.example/", ResponseNamespace:="http://orders.broker.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlaceOFSOrder(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal p_ClientPublicIP As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Takes the same seven parameters as PlaceOrderNew and sends the same header; only the
            ' operation name and SOAPAction differ, so the server decides what distinguishes the
            ' two.
            Dim results() As Object = Me.Invoke("PlaceOFSOrder", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP})
            ' Cast of element 0, the decoded base64 return value; a response with no content there
            ' yields Nothing.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub PlaceOFSOrderAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal p_ClientPublicIP As String)
            ' Short overload: same call with a Nothing userState.
            Me.PlaceOFSOrderAsync(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PlaceOFSOrderAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal p_ClientPublicIP As String, ByVal userState As Object)
            ' Caches the PlaceOFSOrder completion delegate on first use.
            If (Me.PlaceOFSOrderOperationCompleted Is Nothing) Then
                Me.PlaceOFSOrderOperationCompleted = AddressOf Me.OnPlaceOFSOrderOperationCompleted
            End If
            ' Argument order must match the blocking PlaceOFSOrder signature; the base class pairs
            ' values with parameters by position.
            Me.InvokeAsync("PlaceOFSOrder", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP}, Me.PlaceOFSOrderOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for PlaceOFSOrder; arg carries results, error, cancelled flag and
        ''' userState.
        ''' </summary>
        Private Sub OnPlaceOFSOrderOperationCompleted(ByVal arg As Object)
            If (Not (Me.PlaceOFSOrderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the raw completion data in PlaceOFSOrderCompletedEventArgs, and failures
                ' reach handlers through the Error value rather than as an exception.
                RaiseEvent PlaceOFSOrderCompleted(Me, New PlaceOFSOrderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://orders.broker.example/PlaceOrderNewSpread", RequestNamespace:="http://orders.broker.example/", ResponseNamespace:="http://orders.broker.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlaceOrderNewSpread(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal p_ClientPublicIP As String) As System.Xml.XmlElement
            ' Unlike the other order calls, the response here is declared as XmlElement, so the
            ' serializer hands back the raw response element and the caller must parse its
            ' contents.
            Dim results() As Object = Me.Invoke("PlaceOrderNewSpread", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP})
            ' Element 0 is the XmlElement built from the response body; no typed deserialization
            ' happens here.
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        '''<remarks/>
        Public Overloads Sub PlaceOrderNewSpreadAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal p_ClientPublicIP As String)
            ' Forwards with Nothing as userState.
            Me.PlaceOrderNewSpreadAsync(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PlaceOrderNewSpreadAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal p_ClientPublicIP As String, ByVal userState As Object)
            ' One-time creation of the cached PlaceOrderNewSpread callback.
            If (Me.PlaceOrderNewSpreadOperationCompleted Is Nothing) Then
                Me.PlaceOrderNewSpreadOperationCompleted = AddressOf Me.OnPlaceOrderNewSpreadOperationCompleted
            End If
            ' Values are matched by position to the blocking PlaceOrderNewSpread parameters.
            Me.InvokeAsync("PlaceOrderNewSpread", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP}, Me.PlaceOrderNewSpreadOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for PlaceOrderNewSpread.
        ''' </summary>
        Private Sub OnPlaceOrderNewSpreadOperationCompleted(ByVal arg As Object)
            If (Not (Me.PlaceOrderNewSpreadCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers receive the XmlElement result through the event args, together with any
                ' error, the cancelled flag and the userState.
                RaiseEvent PlaceOrderNewSpreadCompleted(Me, New PlaceOrderNewSpreadCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://orders.broker.example/VerifyClientToPlaceOrder", RequestNamespace:="http://orders.broker.example/", ResponseNamespace:="http://orders.broker.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function VerifyClientToPlaceOrder(ByVal ClientCode As String, ByRef OTP As Integer, ByRef Reason As String) As Boolean
            ' OTP and Reason are ByRef, so they are sent in the request and also come back as out
            ' values. The result array therefore has three elements: the Boolean return value at
            ' 0, then OTP at 1 and Reason at 2, in parameter order.
            Dim results() As Object = Me.Invoke("VerifyClientToPlaceOrder", New Object() {ClientCode, OTP, Reason})
            ' Written back to the caller's variables only when Invoke returns normally; if it
            ' throws, OTP and Reason keep the values they had before the call.
            OTP = CType(results(1),Integer)
            Reason = CType(results(2),String)
            ' The Boolean return value is read last, after both out values have been copied back.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub VerifyClientToPlaceOrderAsync(ByVal ClientCode As String, ByVal OTP As Integer, ByVal Reason As String)
            ' The asynchronous form takes OTP and Reason by value, so the server's updated values
            ' never reach the caller's variables; handlers must read them from the event args
            ' instead.
            Me.VerifyClientToPlaceOrderAsync(ClientCode, OTP, Reason, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub VerifyClientToPlaceOrderAsync(ByVal ClientCode As String, ByVal OTP As Integer, ByVal Reason As String, ByVal userState As Object)
            ' Caches the VerifyClientToPlaceOrder completion delegate on first use.
            If (Me.VerifyClientToPlaceOrderOperationCompleted Is Nothing) Then
                Me.VerifyClientToPlaceOrderOperationCompleted = AddressOf Me.OnVerifyClientToPlaceOrderOperationCompleted
            End If
            ' The three values are sent in the same order as the blocking method. The returned
            ' result array again holds the return value, OTP and Reason at indexes 0, 1 and 2.
            Me.InvokeAsync("VerifyClientToPlaceOrder", New Object() {ClientCode, OTP, Reason}, Me.VerifyClientToPlaceOrderOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for VerifyClientToPlaceOrder.
        ''' </summary>
        Private Sub OnVerifyClientToPlaceOrderOperationCompleted(ByVal arg As Object)
            If (Not (Me.VerifyClientToPlaceOrderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The whole result array, including the OTP and Reason out values, is handed to
                ' the event args unchanged.
                RaiseEvent VerifyClientToPlaceOrderCompleted(Me, New VerifyClientToPlaceOrderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://orders.broker.example/SendOrder", RequestNamespace:="http://orders.broker.example/", ResponseNamespace:="http://orders.broker.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendOrder(ByVal iRequestType As Short, ByVal sBuySell As String, ByVal sScripName As String, ByVal lQty As Long, ByVal dOldOrderNumber As Long, ByVal lOldOrderVolume As Integer, ByVal lOldTradedQty As Integer, ByVal dExchOrderTime As Long, ByVal sExch As String, ByVal sExchType As String, ByVal sSeries As String, ByVal lDisQty As Long, ByVal bAtMarket As Boolean, ByVal dCurrentRate As Double, ByVal dTriggerRate As Double, ByVal bIOC As Boolean, ByVal bStopLoss As Boolean, ByVal iScripCode As Integer, ByVal AfterHours As String, ByVal LocalOrderID As Long, ByVal IsBulkUpload As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal bProCli As Boolean, ByVal lTerminalID As Long, ByVal sOrderFor As String, ByVal bHasOrderTypeChange As Boolean, ByVal p_sALIASCode As String, ByVal SLTriggered As Boolean, ByVal sUniqueOrderID As String, ByVal ClientCode As String, ByVal OrderRequesterCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Sends 31 values, and the array order must match the signature exactly because values
            ' are paired with element names by position. For example, swapping lQty and lDisQty,
            ' both Long, would still compile and serialize, but each quantity would arrive under
            ' the other's element. Long parameters travel as xs:long and Boolean parameters as
            ' xs:boolean.
            Dim results() As Object = Me.Invoke("SendOrder", New Object() {iRequestType, sBuySell, sScripName, lQty, dOldOrderNumber, lOldOrderVolume, lOldTradedQty, dExchOrderTime, sExch, sExchType, sSeries, lDisQty, bAtMarket, dCurrentRate, dTriggerRate, bIOC, bStopLoss, iScripCode, AfterHours, LocalOrderID, IsBulkUpload, IsDuplicateOrder, bProCli, lTerminalID, sOrderFor, bHasOrderTypeChange, p_sALIASCode, SLTriggered, sUniqueOrderID, ClientCode, OrderRequesterCode})
            ' Element 0 is the decoded base64 byte array returned by SendOrder.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub SendOrderAsync(ByVal iRequestType As Short, ByVal sBuySell As String, ByVal sScripName As String, ByVal lQty As Long, ByVal dOldOrderNumber As Long, ByVal lOldOrderVolume As Integer, ByVal lOldTradedQty As Integer, ByVal dExchOrderTime As Long, ByVal sExch As String, ByVal sExchType As String, ByVal sSeries As String, ByVal lDisQty As Long, ByVal bAtMarket As Boolean, ByVal dCurrentRate As Double, ByVal dTriggerRate As Double, ByVal bIOC As Boolean, ByVal bStopLoss As Boolean, ByVal iScripCode As Integer, ByVal AfterHours As String, ByVal LocalOrderID As Long, ByVal IsBulkUpload As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal bProCli As Boolean, ByVal lTerminalID As Long, ByVal sOrderFor As String, ByVal bHasOrderTypeChange As Boolean, ByVal p_sALIASCode As String, ByVal SLTriggered As Boolean, ByVal sUniqueOrderID As String, ByVal ClientCode As String, ByVal OrderRequesterCode As String)
            ' Forwards all 31 arguments unchanged with a Nothing userState.
            Me.SendOrderAsync(iRequestType, sBuySell, sScripName, lQty, dOldOrderNumber, lOldOrderVolume, lOldTradedQty, dExchOrderTime, sExch, sExchType, sSeries, lDisQty, bAtMarket, dCurrentRate, dTriggerRate, bIOC, bStopLoss, iScripCode, AfterHours, LocalOrderID, IsBulkUpload, IsDuplicateOrder, bProCli, lTerminalID, sOrderFor, bHasOrderTypeChange, p_sALIASCode, SLTriggered, sUniqueOrderID, ClientCode, OrderRequesterCode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendOrderAsync(ByVal iRequestType As Short, ByVal sBuySell As String, ByVal sScripName As String, ByVal lQty As Long, ByVal dOldOrderNumber As Long, ByVal lOldOrderVolume As Integer, ByVal lOldTradedQty As Integer, ByVal dExchOrderTime As Long, ByVal sExch As String, ByVal sExchType As String, ByVal sSeries As String, ByVal lDisQty As Long, ByVal bAtMarket As Boolean, ByVal dCurrentRate As Double, ByVal dTriggerRate As Double, ByVal bIOC As Boolean, ByVal bStopLoss As Boolean, ByVal iScripCode As Integer, ByVal AfterHours As String, ByVal LocalOrderID As Long, ByVal IsBulkUpload As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal bProCli As Boolean, ByVal lTerminalID As Long, ByVal sOrderFor As String, ByVal bHasOrderTypeChange As Boolean, ByVal p_sALIASCode As String, ByVal SLTriggered As Boolean, ByVal sUniqueOrderID As String, ByVal ClientCode As String, ByVal OrderRequesterCode As String, ByVal userState As Object)
            ' Caches the SendOrder completion delegate once per instance.
            If (Me.SendOrderOperationCompleted Is Nothing) Then
                Me.SendOrderOperationCompleted = AddressOf Me.OnSendOrderOperationCompleted
            End If
            ' Same 31-value order as the blocking SendOrder. Any change to the signature must be
            ' mirrored here and in both async overloads.
            Me.InvokeAsync("SendOrder", New Object() {iRequestType, sBuySell, sScripName, lQty, dOldOrderNumber, lOldOrderVolume, lOldTradedQty, dExchOrderTime, sExch, sExchType, sSeries, lDisQty, bAtMarket, dCurrentRate, dTriggerRate, bIOC, bStopLoss, iScripCode, AfterHours, LocalOrderID, IsBulkUpload, IsDuplicateOrder, bProCli, lTerminalID, sOrderFor, bHasOrderTypeChange, p_sALIASCode, SLTriggered, sUniqueOrderID, ClientCode, OrderRequesterCode}, Me.SendOrderOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for SendOrder.
        ''' </summary>
        Private Sub OnSendOrderOperationCompleted(ByVal arg As Object)
            If (Not (Me.SendOrderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the SendOrder outcome, including any fault in Error, to
                ' PlaceOrder-style handlers through SendOrderCompletedEventArgs.
                RaiseEvent SendOrderCompleted(Me, New SendOrderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://orders.broker.example/SendCommOrderRISK", RequestNamespace:="http://orders.broker.example/", ResponseNamespace:="http://orders.broker.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendCommOrderRISK(ByVal iRequestType As Short, ByVal sOrderFor As String, ByVal sSymbol As String, ByVal lQty As Long, ByVal lDisQty As Long, ByVal dOldOrderNumber As Long, ByVal iOldOrderVolume As Integer, ByVal iOldTradedQty As Integer, ByVal lExchOrderTime As Long, ByVal sExch As String, ByVal sExchType As String, ByVal lExpiryDt As Long, ByVal bAtMarket As Boolean, ByVal dLimitRate As Double, ByVal dTriggerRate As Double, ByVal bIOC As Boolean, ByVal bStoppLoss As Boolean, ByVal iScripCode As Integer, ByVal sAfterHours As String, ByVal LocalOrderID As Long, ByVal IsBulkUpLoad As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal lTerminalID As Long, ByVal iLotSize As Integer, ByVal p_iOrderValidity As OrderValidity, ByVal p_dtOrderValidUpTo As Date, ByVal p_bIsTriggered As Boolean, ByVal sUniqueOrderID As String, ByVal ClientCode As String, ByVal OrderRequestorCode As String, ByVal pOrderData As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Sends no SOAP header, because the method has no SoapHeaderAttribute. Parameter order
            ' differs from SendOrder: lDisQty is fifth here, right after lQty, but twelfth in
            ' SendOrder, so argument lists cannot be copied between the two. The OrderValidity
            ' value is serialized by its enum member name, and p_dtOrderValidUpTo as an
            ' xs:dateTime.
            Dim results() As Object = Me.Invoke("SendCommOrderRISK", New Object() {iRequestType, sOrderFor, sSymbol, lQty, lDisQty, dOldOrderNumber, iOldOrderVolume, iOldTradedQty, lExchOrderTime, sExch, sExchType, lExpiryDt, bAtMarket, dLimitRate, dTriggerRate, bIOC, bStoppLoss, iScripCode, sAfterHours, LocalOrderID, IsBulkUpLoad, IsDuplicateOrder, lTerminalID, iLotSize, p_iOrderValidity, p_dtOrderValidUpTo, p_bIsTriggered, sUniqueOrderID, ClientCode, OrderRequestorCode, pOrderData})
            ' Element 0 is the decoded base64 return value.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub SendCommOrderRISKAsync(ByVal iRequestType As Short, ByVal sOrderFor As String, ByVal sSymbol As String, ByVal lQty As Long, ByVal lDisQty As Long, ByVal dOldOrderNumber As Long, ByVal iOldOrderVolume As Integer, ByVal iOldTradedQty As Integer, ByVal lExchOrderTime As Long, ByVal sExch As String, ByVal sExchType As String, ByVal lExpiryDt As Long, ByVal bAtMarket As Boolean, ByVal dLimitRate As Double, ByVal dTriggerRate As Double, ByVal bIOC As Boolean, ByVal bStoppLoss As Boolean, ByVal iScripCode As Integer, ByVal sAfterHours As String, ByVal LocalOrderID As Long, ByVal IsBulkUpLoad As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal lTerminalID As Long, ByVal iLotSize As Integer, ByVal p_iOrderValidity As OrderValidity, ByVal p_dtOrderValidUpTo As Date, ByVal p_bIsTriggered As Boolean, ByVal sUniqueOrderID As String, ByVal ClientCode As String, ByVal OrderRequestorCode As String, ByVal pOrderData As String)
            ' Forwards the 31 arguments with Nothing as userState.
            Me.SendCommOrderRISKAsync(iRequestType, sOrderFor, sSymbol, lQty, lDisQty, dOldOrderNumber, iOldOrderVolume, iOldTradedQty, lExchOrderTime, sExch, sExchType, lExpiryDt, bAtMarket, dLimitRate, dTriggerRate, bIOC, bStoppLoss, iScripCode, sAfterHours, LocalOrderID, IsBulkUpLoad, IsDuplicateOrder, lTerminalID, iLotSize, p_iOrderValidity, p_dtOrderValidUpTo, p_bIsTriggered, sUniqueOrderID, ClientCode, OrderRequestorCode, pOrderData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendCommOrderRISKAsync(ByVal iRequestType As Short, ByVal sOrderFor As String, ByVal sSymbol As String, ByVal lQty As Long, ByVal lDisQty As Long, ByVal dOldOrderNumber As Long, ByVal iOldOrderVolume As Integer, ByVal iOldTradedQty As Integer, ByVal lExchOrderTime As Long, ByVal sExch As String, ByVal sExchType As String, ByVal lExpiryDt As Long, ByVal bAtMarket As Boolean, ByVal dLimitRate As Double, ByVal dTriggerRate As Double, ByVal bIOC As Boolean, ByVal bStoppLoss As Boolean, ByVal iScripCode As Integer, ByVal sAfterHours As String, ByVal LocalOrderID As Long, ByVal IsBulkUpLoad As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal lTerminalID As Long, ByVal iLotSize As Integer, ByVal p_iOrderValidity As OrderValidity, ByVal p_dtOrderValidUpTo As Date, ByVal p_bIsTriggered As Boolean, ByVal sUniqueOrderID As String, ByVal ClientCode As String, ByVal OrderRequestorCode As String, ByVal pOrderData As String, ByVal userState As Object)
            ' Caches the SendCommOrderRISK completion delegate on first use.
            If (Me.SendCommOrderRISKOperationCompleted Is Nothing) Then
                Me.SendCommOrderRISKOperationCompleted = AddressOf Me.OnSendCommOrderRISKOperationCompleted
            End If
            ' Values follow the blocking SendCommOrderRISK parameter order, which is not the
            ' SendOrder order, so copying an argument list between the two methods misplaces
            ' values.
            Me.InvokeAsync("SendCommOrderRISK", New Object() {iRequestType, sOrderFor, sSymbol, lQty, lDisQty, dOldOrderNumber, iOldOrderVolume, iOldTradedQty, lExchOrderTime, sExch, sExchType, lExpiryDt, bAtMarket, dLimitRate, dTriggerRate, bIOC, bStoppLoss, iScripCode, sAfterHours, LocalOrderID, IsBulkUpLoad, IsDuplicateOrder, lTerminalID, iLotSize, p_iOrderValidity, p_dtOrderValidUpTo, p_bIsTriggered, sUniqueOrderID, ClientCode, OrderRequestorCode, pOrderData}, Me.SendCommOrderRISKOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for SendCommOrderRISK.
        ''' </summary>
        Private Sub OnSendCommOrderRISKOperationCompleted(ByVal arg As Object)
            If (Not (Me.SendCommOrderRISKCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises SendCommOrderRISKCompleted with the base class's result array, error,
                ' cancelled flag and userState.
                RaiseEvent SendCommOrderRISKCompleted(Me, New SendCommOrderRISKCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://orders.broker.example/ModifyATMO_TrailSLOrder", RequestNamespace:="http://orders.broker.example/", ResponseNamespace:="http://orders.broker.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ModifyATMO_TrailSLOrder(ByVal SLBrokerOrderID As Integer, ByVal NewTriggerRate As Double, ByVal pOrderData As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Three-value request with no SOAP header; the response is a base64 byte array.
            Dim results() As Object = Me.Invoke("ModifyATMO_TrailSLOrder", New Object() {SLBrokerOrderID, NewTriggerRate, pOrderData})
            ' Returns element 0, the decoded byte array.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub ModifyATMO_TrailSLOrderAsync(ByVal SLBrokerOrderID As Integer, ByVal NewTriggerRate As Double, ByVal pOrderData As String)
            ' Forwards with a Nothing userState.
            Me.ModifyATMO_TrailSLOrderAsync(SLBrokerOrderID, NewTriggerRate, pOrderData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ModifyATMO_TrailSLOrderAsync(ByVal SLBrokerOrderID As Integer, ByVal NewTriggerRate As Double, ByVal pOrderData As String, ByVal userState As Object)
            ' Caches the ModifyATMO_TrailSLOrder completion delegate once per instance.
            If (Me.ModifyATMO_TrailSLOrderOperationCompleted Is Nothing) Then
                Me.ModifyATMO_TrailSLOrderOperationCompleted = AddressOf Me.OnModifyATMO_TrailSLOrderOperationCompleted
            End If
            ' Order must stay SLBrokerOrderID, NewTriggerRate, pOrderData to match the blocking
            ' method.
            Me.InvokeAsync("ModifyATMO_TrailSLOrder", New Object() {SLBrokerOrderID, NewTriggerRate, pOrderData}, Me.ModifyATMO_TrailSLOrderOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for ModifyATMO_TrailSLOrder.
        ''' </summary>
        Private Sub OnModifyATMO_TrailSLOrderOperationCompleted(ByVal arg As Object)
            If (Not (Me.ModifyATMO_TrailSLOrderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers get the byte-array result or the failure through the event args.
                RaiseEvent ModifyATMO_TrailSLOrderCompleted(Me, New ModifyATMO_TrailSLOrderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://orders.broker.example/ModifyATMO_TrailSLOrder_Limit", RequestNamespace:="http://orders.broker.example/", ResponseNamespace:="http://orders.broker.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ModifyATMO_TrailSLOrder_Limit(ByVal SLBrokerOrderID As Integer, ByVal NewTriggerRate As Double, ByVal LimitRate As Double, ByVal pOrderData As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Same as ModifyATMO_TrailSLOrder, but with LimitRate inserted between NewTriggerRate
            ' and pOrderData, so the two methods' argument lists are not interchangeable. No SOAP
            ' header is sent.
            Dim results() As Object = Me.Invoke("ModifyATMO_TrailSLOrder_Limit", New Object() {SLBrokerOrderID, NewTriggerRate, LimitRate, pOrderData})
            ' Returns element 0, the decoded base64 byte array.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub ModifyATMO_TrailSLOrder_LimitAsync(ByVal SLBrokerOrderID As Integer, ByVal NewTriggerRate As Double, ByVal LimitRate As Double, ByVal pOrderData As String)
            ' Forwards with a Nothing userState.
            Me.ModifyATMO_TrailSLOrder_LimitAsync(SLBrokerOrderID, NewTriggerRate, LimitRate, pOrderData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ModifyATMO_TrailSLOrder_LimitAsync(ByVal SLBrokerOrderID As Integer, ByVal NewTriggerRate As Double, ByVal LimitRate As Double, ByVal pOrderData As String, ByVal userState As Object)
            ' Caches the ModifyATMO_TrailSLOrder_Limit completion delegate on first use.
            If (Me.ModifyATMO_TrailSLOrder_LimitOperationCompleted Is Nothing) Then
                Me.ModifyATMO_TrailSLOrder_LimitOperationCompleted = AddressOf Me.OnModifyATMO_TrailSLOrder_LimitOperationCompleted
            End If
            ' The four values keep the blocking method's order, with LimitRate third.
            Me.InvokeAsync("ModifyATMO_TrailSLOrder_Limit", New Object() {SLBrokerOrderID, NewTriggerRate, LimitRate, pOrderData}, Me.ModifyATMO_TrailSLOrder_LimitOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for ModifyATMO_TrailSLOrder_Limit.
        ''' </summary>
        Private Sub OnModifyATMO_TrailSLOrder_LimitOperationCompleted(ByVal arg As Object)
            If (Not (Me.ModifyATMO_TrailSLOrder_LimitCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the Limit variant's own event, separate from
                ' ModifyATMO_TrailSLOrderCompleted, so handlers must subscribe to each variant
                ' they call.
                RaiseEvent ModifyATMO_TrailSLOrder_LimitCompleted(Me, New ModifyATMO_TrailSLOrder_LimitCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
