' Wraps a remote SOAP service as a client class. Most operations have a blocking method that
' passes the operation name and an ordered argument array to the base protocol's Invoke and casts
' entry 0 of the results. They also have a pair of asynchronous starters that pass the same array
' to InvokeAsync. Each asynchronous completion comes back through a per-operation callback
' delegate, created on first use and kept in a field, which copies the framework's completion data
' into event args and raises that operation's event only when a handler is attached. Every
' operation attribute shown names SecuredHeaderValue, so the value held in that member is written
' into the SOAP header of each of those requests. SecuredHeader below is a header type with a user
' name, a password and open attributes.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace JalriMex
    
    Partial Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Starts the order-entry call without blocking and sends the six values in the order
        ''' listed. userState comes back unchanged in the completion event and is the key
        ''' CancelAsync uses to find this call, so calls running at the same time need distinct
        ''' state objects.
        ''' </summary>
        Public Overloads Sub AdvanceSMOOrderEntryRequestWithReplyv1Async(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal IsWebTTOrder As Integer, ByVal userState As Object)
            ' The callback delegate is built once and cached in a field, so later calls reuse the
            ' same instance instead of allocating a new one each time.
            If (Me.AdvanceSMOOrderEntryRequestWithReplyv1OperationCompleted Is Nothing) Then
                Me.AdvanceSMOOrderEntryRequestWithReplyv1OperationCompleted = AddressOf Me.OnAdvanceSMOOrderEntryRequestWithReplyv1OperationCompleted
            End If
            ' InvokeAsync sends the request in the background and posts the completion callback
            ' through the synchronization context current at this call, so a call started on a UI
            ' thread raises its event back on that thread.
            Me.InvokeAsync("AdvanceSMOOrderEntryRequestWithReplyv1", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, IsWebTTOrder}, Me.AdvanceSMOOrderEntryRequestWithReplyv1OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the framework's InvokeCompletedEventArgs typed as Object and copies its results
        ''' array, error, cancelled flag and user state into the operation-specific args. When no
        ''' handler is attached, the completion is dropped, including any error it carries.
        ''' </summary>
        Private Sub OnAdvanceSMOOrderEntryRequestWithReplyv1OperationCompleted(ByVal arg As Object)
            ' The Event-suffixed name is the hidden delegate field behind the event, so this test
            ' skips building args when nobody listens.
            If (Not (Me.AdvanceSMOOrderEntryRequestWithReplyv1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AdvanceSMOOrderEntryRequestWithReplyv1Completed(Me, New AdvanceSMOOrderEntryRequestWithReplyv1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' In wrapped document/literal style, the arguments become child elements of one request
        ''' element named after the operation, and the first string is sent as the SOAPAction value.
        ''' The header attribute makes the base class serialize the member named SecuredHeaderValue
        ''' into the envelope header.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/PlaceOrderWithTrailingSL", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlaceOrderWithTrailingSL(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' There are no ByRef parameters, so the return value at index 0 is the only entry in
            ' results.
            Dim results() As Object = Me.Invoke("PlaceOrderWithTrailingSL", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder})
            ' If the reply carries no value, the cast passes Nothing through rather than an empty
            ' array, so callers must check before reading its length.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Convenience overload that forwards with Nothing as the user state, so handlers cannot
        ''' tell such calls apart by their state.
        ''' </summary>
        Public Overloads Sub PlaceOrderWithTrailingSLAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte)
            Me.PlaceOrderWithTrailingSLAsync(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, Nothing)
        End Sub
        
        ''' <summary>
        ''' The order byte array goes into the argument array by reference and is written out later
        ''' on a background path, so changing it before the request is sent can change what is sent.
        ''' </summary>
        Public Overloads Sub PlaceOrderWithTrailingSLAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal userState As Object)
            If (Me.PlaceOrderWithTrailingSLOperationCompleted Is Nothing) Then
                Me.PlaceOrderWithTrailingSLOperationCompleted = AddressOf Me.OnPlaceOrderWithTrailingSLOperationCompleted
            End If
            Me.InvokeAsync("PlaceOrderWithTrailingSL", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder}, Me.PlaceOrderWithTrailingSLOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' No cast happens here, unlike the blocking method; the raw results array goes into the
        ''' args object, whose own code decides how the result is read.
        ''' </summary>
        Private Sub OnPlaceOrderWithTrailingSLOperationCompleted(ByVal arg As Object)
            If (Not (Me.PlaceOrderWithTrailingSLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PlaceOrderWithTrailingSLCompleted(Me, New PlaceOrderWithTrailingSLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The SOAPAction and element name differ from the operation above, so the server routes
        ''' the two separately even though their arguments differ only in the type of IsWebTTOrder.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/PlaceOrderWithTrailingSLv1", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlaceOrderWithTrailingSLv1(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("PlaceOrderWithTrailingSLv1", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder})
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing user state; the argument types match the v1 blocking method, not
        ''' the earlier operation.
        ''' </summary>
        Public Overloads Sub PlaceOrderWithTrailingSLv1Async(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Integer)
            Me.PlaceOrderWithTrailingSLv1Async(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, Nothing)
        End Sub
        
        Public Overloads Sub PlaceOrderWithTrailingSLv1Async(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Integer, ByVal userState As Object)
            If (Me.PlaceOrderWithTrailingSLv1OperationCompleted Is Nothing) Then
                Me.PlaceOrderWithTrailingSLv1OperationCompleted = AddressOf Me.OnPlaceOrderWithTrailingSLv1OperationCompleted
            End If
            Me.InvokeAsync("PlaceOrderWithTrailingSLv1", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder}, Me.PlaceOrderWithTrailingSLv1OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Builds the v1 args type, not the one used by the earlier operation, so each version's
        ''' subscribers get their own event.
        ''' </summary>
        Private Sub OnPlaceOrderWithTrailingSLv1OperationCompleted(ByVal arg As Object)
            If (Not (Me.PlaceOrderWithTrailingSLv1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PlaceOrderWithTrailingSLv1Completed(Me, New PlaceOrderWithTrailingSLv1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Reports a machine address and a count, and returns whatever string the service sends
        ''' back.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/UpdateConnectionCount", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateConnectionCount(ByVal MachineIP As String, ByVal NumCount As Integer) As String
            ' The Object array is not type-checked at compile time, so swapping MachineIP and
            ' NumCount would still compile, but the serializer would then meet a string where an
            ' int is declared and fail at run time.
            Dim results() As Object = Me.Invoke("UpdateConnectionCount", New Object() {MachineIP, NumCount})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub UpdateConnectionCountAsync(ByVal MachineIP As String, ByVal NumCount As Integer)
            Me.UpdateConnectionCountAsync(MachineIP, NumCount, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState is not sent to the service; it is kept locally and handed back in the
        ''' completion args.
        ''' </summary>
        Public Overloads Sub UpdateConnectionCountAsync(ByVal MachineIP As String, ByVal NumCount As Integer, ByVal userState As Object)
            If (Me.UpdateConnectionCountOperationCompleted Is Nothing) Then
                Me.UpdateConnectionCountOperationCompleted = AddressOf Me.OnUpdateConnectionCountOperationCompleted
            End If
            Me.InvokeAsync("UpdateConnectionCount", New Object() {MachineIP, NumCount}, Me.UpdateConnectionCountOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateConnectionCountOperationCompleted(ByVal arg As Object)
            ' Raised through UpdateConnectionCountCompleted only when a handler exists; the string
            ' result stays boxed in the results array until the args object reads it.
            If (Not (Me.UpdateConnectionCountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateConnectionCountCompleted(Me, New UpdateConnectionCountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' XmlSerializer writes Char arguments as the character's numeric code, not as a one-letter
        ''' string; for example, a p_Exch of "N"c goes out as 78.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/GetExchConfirmationNew", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetExchConfirmationNew(ByVal p_lBrokerOrderID As Long, ByVal p_Exch As Char, ByVal p_ExchType As Char, ByVal p_iRequestCount As Short) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The Long order id is sent as a 64-bit long, so its full range survives the trip to
            ' the service.
            Dim results() As Object = Me.Invoke("GetExchConfirmationNew", New Object() {p_lBrokerOrderID, p_Exch, p_ExchType, p_iRequestCount})
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub GetExchConfirmationNewAsync(ByVal p_lBrokerOrderID As Long, ByVal p_Exch As Char, ByVal p_ExchType As Char, ByVal p_iRequestCount As Short)
            Me.GetExchConfirmationNewAsync(p_lBrokerOrderID, p_Exch, p_ExchType, p_iRequestCount, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same four values in the same order as the blocking call; the user state stays on the
        ''' client.
        ''' </summary>
        Public Overloads Sub GetExchConfirmationNewAsync(ByVal p_lBrokerOrderID As Long, ByVal p_Exch As Char, ByVal p_ExchType As Char, ByVal p_iRequestCount As Short, ByVal userState As Object)
            If (Me.GetExchConfirmationNewOperationCompleted Is Nothing) Then
                Me.GetExchConfirmationNewOperationCompleted = AddressOf Me.OnGetExchConfirmationNewOperationCompleted
            End If
            Me.InvokeAsync("GetExchConfirmationNew", New Object() {p_lBrokerOrderID, p_Exch, p_ExchType, p_iRequestCount}, Me.GetExchConfirmationNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetExchConfirmationNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetExchConfirmationNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetExchConfirmationNewCompleted(Me, New GetExchConfirmationNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The signature and argument order are the same as GetExchConfirmationNew; only the
        ''' operation name and SOAPAction differ, so mixing the two up still compiles and sends.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/GetExchConfirmationSpread", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetExchConfirmationSpread(ByVal p_lBrokerOrderID As Long, ByVal p_Exch As Char, ByVal p_ExchType As Char, ByVal p_iRequestCount As Short) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("GetExchConfirmationSpread", New Object() {p_lBrokerOrderID, p_Exch, p_ExchType, p_iRequestCount})
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub GetExchConfirmationSpreadAsync(ByVal p_lBrokerOrderID As Long, ByVal p_Exch As Char, ByVal p_ExchType As Char, ByVal p_iRequestCount As Short)
            Me.GetExchConfirmationSpreadAsync(p_lBrokerOrderID, p_Exch, p_ExchType, p_iRequestCount, Nothing)
        End Sub
        
        Public Overloads Sub GetExchConfirmationSpreadAsync(ByVal p_lBrokerOrderID As Long, ByVal p_Exch As Char, ByVal p_ExchType As Char, ByVal p_iRequestCount As Short, ByVal userState As Object)
            If (Me.GetExchConfirmationSpreadOperationCompleted Is Nothing) Then
                Me.GetExchConfirmationSpreadOperationCompleted = AddressOf Me.OnGetExchConfirmationSpreadOperationCompleted
            End If
            Me.InvokeAsync("GetExchConfirmationSpread", New Object() {p_lBrokerOrderID, p_Exch, p_ExchType, p_iRequestCount}, Me.GetExchConfirmationSpreadOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetExchConfirmationSpreadCompleted with its own args type, so handlers for the
        ''' other confirmation operation are not triggered.
        ''' </summary>
        Private Sub OnGetExchConfirmationSpreadOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetExchConfirmationSpreadCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetExchConfirmationSpreadCompleted(Me, New GetExchConfirmationSpreadCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Date values are written as xsd dateTime, and their Kind decides the text: UTC values get
        ''' a Z suffix, local values an offset, and unspecified values neither. The service may
        ''' therefore read the same clock time differently depending on Kind.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/OrderTimeTrace", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub OrderTimeTrace(ByVal p_sUnqueOrderID As String, ByVal p_sSend5paisaDT As Date, ByVal p_sRMSDT As Date, ByVal p_sExchDT As Date)
            ' The results array is ignored because this operation returns nothing, but Invoke
            ' still waits for the response and throws on a fault.
            Me.Invoke("OrderTimeTrace", New Object() {p_sUnqueOrderID, p_sSend5paisaDT, p_sRMSDT, p_sExchDT})
        End Sub
        
        Public Overloads Sub OrderTimeTraceAsync(ByVal p_sUnqueOrderID As String, ByVal p_sSend5paisaDT As Date, ByVal p_sRMSDT As Date, ByVal p_sExchDT As Date)
            Me.OrderTimeTraceAsync(p_sUnqueOrderID, p_sSend5paisaDT, p_sRMSDT, p_sExchDT, Nothing)
        End Sub
        
        Public Overloads Sub OrderTimeTraceAsync(ByVal p_sUnqueOrderID As String, ByVal p_sSend5paisaDT As Date, ByVal p_sRMSDT As Date, ByVal p_sExchDT As Date, ByVal userState As Object)
            If (Me.OrderTimeTraceOperationCompleted Is Nothing) Then
                Me.OrderTimeTraceOperationCompleted = AddressOf Me.OnOrderTimeTraceOperationCompleted
            End If
            Me.InvokeAsync("OrderTimeTrace", New Object() {p_sUnqueOrderID, p_sSend5paisaDT, p_sRMSDT, p_sExchDT}, Me.OrderTimeTraceOperationCompleted, userState)
        End Sub
        
        Private Sub OnOrderTimeTraceOperationCompleted(ByVal arg As Object)
            If (Not (Me.OrderTimeTraceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Uses plain AsyncCompletedEventArgs, which carries only the error, the cancelled
                ' flag and the state, since there is no result to hand over; the Results array is
                ' discarded.
                RaiseEvent OrderTimeTraceCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the reply content as a raw XmlElement, leaving the caller to walk the XML.
        ''' p_sLoginType is sent as a character code like the other Char arguments.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/GetCampaigns", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCampaigns(ByVal p_sClientCode As String, ByVal p_sLoginType As Char) As System.Xml.XmlElement
            Dim results() As Object = Me.Invoke("GetCampaigns", New Object() {p_sClientCode, p_sLoginType})
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing user state.
        ''' </summary>
        Public Overloads Sub GetCampaignsAsync(ByVal p_sClientCode As String, ByVal p_sLoginType As Char)
            Me.GetCampaignsAsync(p_sClientCode, p_sLoginType, Nothing)
        End Sub
        
        Public Overloads Sub GetCampaignsAsync(ByVal p_sClientCode As String, ByVal p_sLoginType As Char, ByVal userState As Object)
            If (Me.GetCampaignsOperationCompleted Is Nothing) Then
                Me.GetCampaignsOperationCompleted = AddressOf Me.OnGetCampaignsOperationCompleted
            End If
            Me.InvokeAsync("GetCampaigns", New Object() {p_sClientCode, p_sLoginType}, Me.GetCampaignsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The XmlElement result stays boxed in the results array until the GetCampaignsCompleted
        ''' args read it.
        ''' </summary>
        Private Sub OnGetCampaignsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCampaignsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCampaignsCompleted(Me, New GetCampaignsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The DataSet is rebuilt from the schema and data carried in the reply, so the caller
        ''' receives tables rather than XML.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/GetFanCode", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFanCode(ByVal ClientCode As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("GetFanCode", New Object() {ClientCode})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetFanCodeAsync(ByVal ClientCode As String)
            Me.GetFanCodeAsync(ClientCode, Nothing)
        End Sub
        
        ''' <summary>
        ''' ClientCode is the only argument; the array still has to be an Object array even for a
        ''' single value.
        ''' </summary>
        Public Overloads Sub GetFanCodeAsync(ByVal ClientCode As String, ByVal userState As Object)
            If (Me.GetFanCodeOperationCompleted Is Nothing) Then
                Me.GetFanCodeOperationCompleted = AddressOf Me.OnGetFanCodeOperationCompleted
            End If
            Me.InvokeAsync("GetFanCode", New Object() {ClientCode}, Me.GetFanCodeOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetFanCodeOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetFanCodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetFanCodeCompleted(Me, New GetFanCodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' UInteger is sent as an unsigned 32-bit int, so IDs from 0 to 4294967295 are accepted,
        ''' but negative values cannot be expressed.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/SetCampaignInfo", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetCampaignInfo(ByVal p_sClientCode As String, ByVal p_CampainID As UInteger) As Boolean
            Dim results() As Object = Me.Invoke("SetCampaignInfo", New Object() {p_sClientCode, p_CampainID})
            ' If the reply has no value, CType turns Nothing into False, so a missing answer reads
            ' the same as an explicit False.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub SetCampaignInfoAsync(ByVal p_sClientCode As String, ByVal p_CampainID As UInteger)
            Me.SetCampaignInfoAsync(p_sClientCode, p_CampainID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The callback field is specific to this operation, so completions of SetCampaignInfo
        ''' never reach another operation's event.
        ''' </summary>
        Public Overloads Sub SetCampaignInfoAsync(ByVal p_sClientCode As String, ByVal p_CampainID As UInteger, ByVal userState As Object)
            If (Me.SetCampaignInfoOperationCompleted Is Nothing) Then
                Me.SetCampaignInfoOperationCompleted = AddressOf Me.OnSetCampaignInfoOperationCompleted
            End If
            Me.InvokeAsync("SetCampaignInfo", New Object() {p_sClientCode, p_CampainID}, Me.SetCampaignInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetCampaignInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetCampaignInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetCampaignInfoCompleted(Me, New SetCampaignInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/GetDJUnreadNews_XML", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDJUnreadNews_XML(ByVal p_dFromDT As Date, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The caller's flag is boxed into the array here; the returned flag comes back as a
            ' separate entry, not by changing the array in place.
            Dim results() As Object = Me.Invoke("GetDJUnreadNews_XML", New Object() {p_dFromDT, bIsCompress})
            ' Output values follow the return value in results, so index 1 holds the first ByRef
            ' value while index 0 stays the returned bytes.
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' The asynchronous form takes the flag by value, so it cannot update the caller's
        ''' variable; the service's flag stays in the results array passed on to the completion
        ''' args.
        ''' </summary>
        Public Overloads Sub GetDJUnreadNews_XMLAsync(ByVal p_dFromDT As Date, ByVal bIsCompress As Boolean)
            Me.GetDJUnreadNews_XMLAsync(p_dFromDT, bIsCompress, Nothing)
        End Sub
        
        Public Overloads Sub GetDJUnreadNews_XMLAsync(ByVal p_dFromDT As Date, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.GetDJUnreadNews_XMLOperationCompleted Is Nothing) Then
                Me.GetDJUnreadNews_XMLOperationCompleted = AddressOf Me.OnGetDJUnreadNews_XMLOperationCompleted
            End If
            Me.InvokeAsync("GetDJUnreadNews_XML", New Object() {p_dFromDT, bIsCompress}, Me.GetDJUnreadNews_XMLOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Both the returned bytes and the returned flag travel inside invokeArgs.Results to the
        ''' args object.
        ''' </summary>
        Private Sub OnGetDJUnreadNews_XMLOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDJUnreadNews_XMLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDJUnreadNews_XMLCompleted(Me, New GetDJUnreadNews_XMLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Has the same shape and ByRef flag handling as the other unread-news operation; only the
        ''' operation name and SOAPAction differ.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/GetHeckylUnreadNews_XML", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetHeckylUnreadNews_XML(ByVal p_dFromDT As Date, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("GetHeckylUnreadNews_XML", New Object() {p_dFromDT, bIsCompress})
            ' Written back before the return, so the caller sees the updated flag together with
            ' the bytes.
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub GetHeckylUnreadNews_XMLAsync(ByVal p_dFromDT As Date, ByVal bIsCompress As Boolean)
            Me.GetHeckylUnreadNews_XMLAsync(p_dFromDT, bIsCompress, Nothing)
        End Sub
        
        ''' <summary>
        ''' As with the other news call, the flag passed here is sent but never written back to the
        ''' caller.
        ''' </summary>
        Public Overloads Sub GetHeckylUnreadNews_XMLAsync(ByVal p_dFromDT As Date, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.GetHeckylUnreadNews_XMLOperationCompleted Is Nothing) Then
                Me.GetHeckylUnreadNews_XMLOperationCompleted = AddressOf Me.OnGetHeckylUnreadNews_XMLOperationCompleted
            End If
            Me.InvokeAsync("GetHeckylUnreadNews_XML", New Object() {p_dFromDT, bIsCompress}, Me.GetHeckylUnreadNews_XMLOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetHeckylUnreadNews_XMLOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetHeckylUnreadNews_XMLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetHeckylUnreadNews_XMLCompleted(Me, New GetHeckylUnreadNews_XMLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base method without changing its behaviour. Cancelling matches a pending
        ''' InvokeAsync call by its userState, and the cancelled call still raises its completion
        ''' event with Cancelled set.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns True only for a URL whose host name is localhost, compared without regard to
        ''' case, on port 1024 or above. For example, host localhost on port 8080 gives True, while
        ''' the same host on the default HTTP port 80 gives False.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Null and empty inputs return False before parsing, since the Uri constructor would
            ' throw on them.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed URL makes this constructor throw UriFormatException instead
            ' of returning False.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Only the literal host name passes; a numeric loopback address fails this string
            ' comparison even though it points at the same machine.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Serialized as a SOAP header element named after the class in the service namespace; with
    ''' IsNullable False, no xsi:nil form of the root element is written.
    ''' </summary>
    <System.Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tradeservice.example/"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://tradeservice.example/", IsNullable:=false)>  _
    Public Class SecuredHeader
        Inherits System.Web.Services.Protocols.SoapHeader
        
        ''' <summary>
        ''' The fields back the public properties one to one with no checks; an unset user name or
        ''' password stays Nothing, and the serializer leaves that element out of the header.
        ''' </summary>
        Private userNameField As String
        
        Private passwordField As String
        
        Private anyAttrField() As System.Xml.XmlAttribute
        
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
        ''' When a header is read, this collects any attributes on the header element that match no
        ''' property, and it writes them back out when the header is sent, so unknown attributes
        ''' survive a round trip.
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
    ''' Declares a type with no members in the service namespace; an instance serializes as an empty
    ''' element.
    ''' </summary>
    <System.Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tradeservice.example/")>  _
    Public Class Subject
    End Class
    
    ''' <summary>
    ''' Holds the raw results array from an asynchronous call and exposes its first entry as bytes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class PlaceOrdersV4CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Kept private so the results are reachable only through Result, which checks for an error
        ''' first.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend constructor, so only code in this assembly can build these args; the base class
        ''' stores the error, cancelled flag and user state.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Get
                ' RaiseExceptionIfNecessary throws a TargetInvocationException wrapping the stored
                ' error, or an InvalidOperationException if the call was cancelled, so Result can
                ' be read only after a successful completion.
                Me.RaiseExceptionIfNecessary
                ' Index 0 is the return value; a reply with no value gives Nothing here rather
                ' than an empty array.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
End Namespace
