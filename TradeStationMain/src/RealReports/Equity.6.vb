' A SOAP client proxy that lets the trading application call remote report, balance,
' order-confirmation and scrip-subscription operations over HTTP. Each operation follows the same
' path: a blocking method hands its arguments to the base class Invoke, which serializes them into
' a document/literal wrapped request, sends it, and unwraps the response into an object array. An
' Async pair instead calls InvokeAsync with a per-operation callback delegate, and that callback
' raises a matching Completed event. The object held in the SecuredHeaderValue member is written
' into the SOAP header of every request, so it must be set before any call.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace RealReports
    
    Partial Public Class Equity
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/TradeBookForAllClient", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TradeBookForAllClient(ByVal p_sManagerCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Invoke looks up this class's method metadata by the name string, so the string must
            ' stay identical to the .NET method name. The object array is matched to the signature
            ' by position, so reordering its items or the parameters breaks serialization. Because
            ' bIsCompress is ByRef, its current value is sent and the server's reply is also read
            ' back.
            Dim results() As Object = Me.Invoke("TradeBookForAllClient", New Object() {p_sManagerCode, p_ConnectionType, bIsCompress})
            ' The array Invoke returns holds the return value first, then the ByRef values in
            ' signature order, so index 1 is the returned compress flag. For example, with a reply
            ' of {bytes, True}, a caller variable passed in as False is True after the call.
            bIsCompress = CType(results(1),Boolean)
            ' The byte array travels as base64 text and is decoded by the serializer before it
            ' reaches this cast. Under Option Strict, CType only converts the already typed object
            ' and does not change it. A SOAP fault never gets this far, because Invoke throws
            ' first.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub TradeBookForAllClientAsync(ByVal p_sManagerCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            ' This overload passes Nothing as the user state, so its Completed event carries no
            ' state object that could tell overlapping calls apart.
            Me.TradeBookForAllClientAsync(p_sManagerCode, p_ConnectionType, bIsCompress, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub TradeBookForAllClientAsync(ByVal p_sManagerCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            ' The callback delegate is created on the first async call only, and every later call
            ' for this operation reuses the same instance.
            If (Me.TradeBookForAllClientOperationCompleted Is Nothing) Then
                Me.TradeBookForAllClientOperationCompleted = AddressOf Me.OnTradeBookForAllClientOperationCompleted
            End If
            ' In this overload bIsCompress is ByVal, so the server's updated flag is never written
            ' back to the caller's variable; it is returned only inside the Results array of the
            ' completion arguments. The method returns at once and the outcome is delivered later
            ' through the callback.
            Me.InvokeAsync("TradeBookForAllClient", New Object() {p_sManagerCode, p_ConnectionType, bIsCompress}, Me.TradeBookForAllClientOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The base class calls this once the async request finishes, whether it succeeded, faulted
        ''' or was cancelled, and passes an InvokeCompletedEventArgs boxed as Object.
        ''' </summary>
        Private Sub OnTradeBookForAllClientOperationCompleted(ByVal arg As Object)
            ' TradeBookForAllClientCompletedEvent is the hidden delegate field VB creates for the
            ' TradeBookForAllClientCompleted event. When no handler is attached, the result and
            ' any error are dropped without notice.
            If (Not (Me.TradeBookForAllClientCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Results array has the same layout as in the blocking call: the byte array at
                ' index 0 and the compress flag at index 1. Any failure is carried in Error and is
                ' not thrown here.
                RaiseEvent TradeBookForAllClientCompleted(Me, New TradeBookForAllClientCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/TradeBookForAllClientNew", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TradeBookForAllClientNew(ByVal p_sManagerCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Apart from a different action string and a different wrapper element name, this
            ' builds the same request as TradeBookForAllClient, so the server routes it to a
            ' separate operation.
            Dim results() As Object = Me.Invoke("TradeBookForAllClientNew", New Object() {p_sManagerCode, p_ConnectionType, bIsCompress})
            ' As with the older variant, index 1 of the results is the server's compress flag,
            ' which overwrites the caller's ByRef argument.
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub TradeBookForAllClientNewAsync(ByVal p_sManagerCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            ' This forwards to the four-argument overload with Nothing as the user state.
            Me.TradeBookForAllClientNewAsync(p_sManagerCode, p_ConnectionType, bIsCompress, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub TradeBookForAllClientNewAsync(ByVal p_sManagerCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            ' The delegate is created lazily and shared by every TradeBookForAllClientNewAsync
            ' call on this instance.
            If (Me.TradeBookForAllClientNewOperationCompleted Is Nothing) Then
                Me.TradeBookForAllClientNewOperationCompleted = AddressOf Me.OnTradeBookForAllClientNewOperationCompleted
            End If
            ' The compress flag is sent by value, and any value the server returns stays in the
            ' event's Results array.
            Me.InvokeAsync("TradeBookForAllClientNew", New Object() {p_sManagerCode, p_ConnectionType, bIsCompress}, Me.TradeBookForAllClientNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnTradeBookForAllClientNewOperationCompleted(ByVal arg As Object)
            ' Without a subscriber to TradeBookForAllClientNewCompleted, the completed call
            ' produces no observable effect.
            If (Not (Me.TradeBookForAllClientNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState pass unchanged into the
                ' operation-specific event arguments.
                RaiseEvent TradeBookForAllClientNewCompleted(Me, New TradeBookForAllClientNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/TradeBookOfAllClient", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TradeBookOfAllClient(ByVal p_sManagerCode As String, ByVal p_ConnectionType As ClientConnectionTypes) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Unlike the two TradeBookForAllClient methods, this request has only two parameters
            ' and no ByRef flag, so only index 0 of the results is read.
            Dim results() As Object = Me.Invoke("TradeBookOfAllClient", New Object() {p_sManagerCode, p_ConnectionType})
            ' The base64 response element is decoded into this byte array, which is returned as
            ' is.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub TradeBookOfAllClientAsync(ByVal p_sManagerCode As String, ByVal p_ConnectionType As ClientConnectionTypes)
            ' With Nothing as the user state, handlers cannot use the state object to match this
            ' call to its completion.
            Me.TradeBookOfAllClientAsync(p_sManagerCode, p_ConnectionType, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub TradeBookOfAllClientAsync(ByVal p_sManagerCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal userState As Object)
            ' This is the same lazy one-time creation of the callback delegate used by the other
            ' operations.
            If (Me.TradeBookOfAllClientOperationCompleted Is Nothing) Then
                Me.TradeBookOfAllClientOperationCompleted = AddressOf Me.OnTradeBookOfAllClientOperationCompleted
            End If
            ' Both arguments go into the request in signature order, the manager code first and
            ' the connection type second.
            Me.InvokeAsync("TradeBookOfAllClient", New Object() {p_sManagerCode, p_ConnectionType}, Me.TradeBookOfAllClientOperationCompleted, userState)
        End Sub
        
        Private Sub OnTradeBookOfAllClientOperationCompleted(ByVal arg As Object)
            ' The handler runs only if something is attached to TradeBookOfAllClientCompleted.
            If (Not (Me.TradeBookOfAllClientCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event arguments receive the raw Results array, whose index 0 holds the byte
                ' array.
                RaiseEvent TradeBookOfAllClientCompleted(Me, New TradeBookOfAllClientCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetClearBalance", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetClearBalance(ByVal sClientCode As String, ByVal Amount As Double) As System.Xml.XmlElement
            ' Amount is serialized as an XML double next to the client code, and no range or sign
            ' check is made on the client side.
            Dim results() As Object = Me.Invoke("GetClearBalance", New Object() {sClientCode, Amount})
            ' The response body is returned as an untyped XmlElement rather than mapped to a
            ' class, so callers must walk the XML themselves, and a change in its shape is not
            ' detected here.
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetClearBalanceAsync(ByVal sClientCode As String, ByVal Amount As Double)
            ' This forwards to the three-argument overload with no user state.
            Me.GetClearBalanceAsync(sClientCode, Amount, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetClearBalanceAsync(ByVal sClientCode As String, ByVal Amount As Double, ByVal userState As Object)
            ' The delegate is created once on first use and reused afterwards.
            If (Me.GetClearBalanceOperationCompleted Is Nothing) Then
                Me.GetClearBalanceOperationCompleted = AddressOf Me.OnGetClearBalanceOperationCompleted
            End If
            ' The request carries the same two values as the blocking GetClearBalance call, but
            ' the XmlElement result is returned only through the Completed event.
            Me.InvokeAsync("GetClearBalance", New Object() {sClientCode, Amount}, Me.GetClearBalanceOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetClearBalanceOperationCompleted(ByVal arg As Object)
            ' Nothing happens here unless a handler is attached to GetClearBalanceCompleted.
            If (Not (Me.GetClearBalanceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Index 0 of Results holds the XmlElement that the blocking version would have
                ' returned.
                RaiseEvent GetClearBalanceCompleted(Me, New GetClearBalanceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTradeConfirmation", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTradeConfirmation(ByVal p_sClientCode As String, ByVal p_lExchOrderID As Long) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The order ID is a Long, so it is sent as a 64-bit integer, and values beyond the
            ' Integer range are kept intact on the wire.
            Dim results() As Object = Me.Invoke("GetTradeConfirmation", New Object() {p_sClientCode, p_lExchOrderID})
            ' The byte array is taken from index 0; this operation returns no other values.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetTradeConfirmationAsync(ByVal p_sClientCode As String, ByVal p_lExchOrderID As Long)
            ' This forwards with Nothing as the user state.
            Me.GetTradeConfirmationAsync(p_sClientCode, p_lExchOrderID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetTradeConfirmationAsync(ByVal p_sClientCode As String, ByVal p_lExchOrderID As Long, ByVal userState As Object)
            ' The callback delegate is created lazily and shared by all GetTradeConfirmationAsync
            ' calls.
            If (Me.GetTradeConfirmationOperationCompleted Is Nothing) Then
                Me.GetTradeConfirmationOperationCompleted = AddressOf Me.OnGetTradeConfirmationOperationCompleted
            End If
            ' The client code and the order ID go into the request in the same order as in the
            ' blocking method.
            Me.InvokeAsync("GetTradeConfirmation", New Object() {p_sClientCode, p_lExchOrderID}, Me.GetTradeConfirmationOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTradeConfirmationOperationCompleted(ByVal arg As Object)
            ' The completion is dropped when GetTradeConfirmationCompleted has no handlers.
            If (Not (Me.GetTradeConfirmationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled should be checked by handlers before they use Results,
                ' because this method forwards failures instead of throwing them.
                RaiseEvent GetTradeConfirmationCompleted(Me, New GetTradeConfirmationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTradeConfirmationNew", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTradeConfirmationNew(ByVal p_sClientCode As String, ByVal p_lExchOrderID As Long) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' This request mirrors GetTradeConfirmation but uses its own action and wrapper names,
            ' so the two are separate server operations with identical client signatures.
            Dim results() As Object = Me.Invoke("GetTradeConfirmationNew", New Object() {p_sClientCode, p_lExchOrderID})
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetTradeConfirmationNewAsync(ByVal p_sClientCode As String, ByVal p_lExchOrderID As Long)
            ' The default overload passes Nothing as the user state.
            Me.GetTradeConfirmationNewAsync(p_sClientCode, p_lExchOrderID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetTradeConfirmationNewAsync(ByVal p_sClientCode As String, ByVal p_lExchOrderID As Long, ByVal userState As Object)
            ' This is the same lazy delegate setup as the other async operations.
            If (Me.GetTradeConfirmationNewOperationCompleted Is Nothing) Then
                Me.GetTradeConfirmationNewOperationCompleted = AddressOf Me.OnGetTradeConfirmationNewOperationCompleted
            End If
            ' The arguments are positional and must match the order of the blocking method's
            ' parameters.
            Me.InvokeAsync("GetTradeConfirmationNew", New Object() {p_sClientCode, p_lExchOrderID}, Me.GetTradeConfirmationNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTradeConfirmationNewOperationCompleted(ByVal arg As Object)
            ' The result is discarded unless GetTradeConfirmationNewCompleted has a subscriber.
            If (Not (Me.GetTradeConfirmationNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTradeConfirmationNewCompleted(Me, New GetTradeConfirmationNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetOrderConfirmationForMobile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetOrderConfirmationForMobile(ByVal p_sClientCode As String, ByVal p_lScripCode As Long, ByVal p_lOrderID As Long, ByVal p_cOrderType As Char) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Four values go into the request in signature order: client code, scrip code, order
            ' ID and order-type character. Swapping the two Long arguments would still compile and
            ' serialize but would send the values under the wrong element names.
            Dim results() As Object = Me.Invoke("GetOrderConfirmationForMobile", New Object() {p_sClientCode, p_lScripCode, p_lOrderID, p_cOrderType})
            ' The byte array is read from index 0 of the results.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetOrderConfirmationForMobileAsync(ByVal p_sClientCode As String, ByVal p_lScripCode As Long, ByVal p_lOrderID As Long, ByVal p_cOrderType As Char)
            ' This forwards all four values with no user state.
            Me.GetOrderConfirmationForMobileAsync(p_sClientCode, p_lScripCode, p_lOrderID, p_cOrderType, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetOrderConfirmationForMobileAsync(ByVal p_sClientCode As String, ByVal p_lScripCode As Long, ByVal p_lOrderID As Long, ByVal p_cOrderType As Char, ByVal userState As Object)
            ' The delegate is created on the first call and reused for later ones.
            If (Me.GetOrderConfirmationForMobileOperationCompleted Is Nothing) Then
                Me.GetOrderConfirmationForMobileOperationCompleted = AddressOf Me.OnGetOrderConfirmationForMobileOperationCompleted
            End If
            ' The parameter order here must match both the blocking method and the signature that
            ' Invoke uses for metadata.
            Me.InvokeAsync("GetOrderConfirmationForMobile", New Object() {p_sClientCode, p_lScripCode, p_lOrderID, p_cOrderType}, Me.GetOrderConfirmationForMobileOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetOrderConfirmationForMobileOperationCompleted(ByVal arg As Object)
            ' The handler does nothing unless GetOrderConfirmationForMobileCompleted is
            ' subscribed.
            If (Not (Me.GetOrderConfirmationForMobileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Results array is passed on for the event arguments to unwrap.
                RaiseEvent GetOrderConfirmationForMobileCompleted(Me, New GetOrderConfirmationForMobileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SLTriggeredStatus", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SLTriggeredStatus(ByVal p_lExchOrderID As Long) As String
            ' The only argument is the order ID, and the reply is read as a string.
            Dim results() As Object = Me.Invoke("SLTriggeredStatus", New Object() {p_lExchOrderID})
            ' The string from index 0 is returned without any parsing or validation here.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SLTriggeredStatusAsync(ByVal p_lExchOrderID As Long)
            ' This forwards with Nothing as the user state.
            Me.SLTriggeredStatusAsync(p_lExchOrderID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SLTriggeredStatusAsync(ByVal p_lExchOrderID As Long, ByVal userState As Object)
            ' This is the shared one-time creation of the callback delegate for SLTriggeredStatus.
            If (Me.SLTriggeredStatusOperationCompleted Is Nothing) Then
                Me.SLTriggeredStatusOperationCompleted = AddressOf Me.OnSLTriggeredStatusOperationCompleted
            End If
            ' The one-element array carries the order ID to the server.
            Me.InvokeAsync("SLTriggeredStatus", New Object() {p_lExchOrderID}, Me.SLTriggeredStatusOperationCompleted, userState)
        End Sub
        
        Private Sub OnSLTriggeredStatusOperationCompleted(ByVal arg As Object)
            ' The completion reaches callers only through the SLTriggeredStatusCompleted event.
            If (Not (Me.SLTriggeredStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The string result stays inside Results until the event arguments expose it.
                RaiseEvent SLTriggeredStatusCompleted(Me, New SLTriggeredStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getClientOrderCount", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getClientOrderCount(ByVal p_sClientCode As String) As Long
            ' The name begins with a lowercase letter, and the string passed to Invoke must keep
            ' exactly that spelling so the metadata lookup matches this method.
            Dim results() As Object = Me.Invoke("getClientOrderCount", New Object() {p_sClientCode})
            ' The result is converted to Long. Under Option Strict, CType from Object to a value
            ' type unboxes the value, so the reply must contain a numeric value of that type.
            Return CType(results(0),Long)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getClientOrderCountAsync(ByVal p_sClientCode As String)
            ' This forwards with Nothing as the user state.
            Me.getClientOrderCountAsync(p_sClientCode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getClientOrderCountAsync(ByVal p_sClientCode As String, ByVal userState As Object)
            ' The delegate is created once, and its handler name keeps the lowercase spelling of
            ' the operation.
            If (Me.getClientOrderCountOperationCompleted Is Nothing) Then
                Me.getClientOrderCountOperationCompleted = AddressOf Me.OngetClientOrderCountOperationCompleted
            End If
            ' The client code is the only request parameter.
            Me.InvokeAsync("getClientOrderCount", New Object() {p_sClientCode}, Me.getClientOrderCountOperationCompleted, userState)
        End Sub
        
        Private Sub OngetClientOrderCountOperationCompleted(ByVal arg As Object)
            ' The order count is lost unless getClientOrderCountCompleted has a handler.
            If (Not (Me.getClientOrderCountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event arguments receive Results with the count at index 0.
                RaiseEvent getClientOrderCountCompleted(Me, New getClientOrderCountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetVSAT_BlockRequest", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetVSAT_BlockRequest(ByVal p_sLocalIP As String) As String
            ' The local IP string is sent as given, with no format check on the client side.
            Dim results() As Object = Me.Invoke("GetVSAT_BlockRequest", New Object() {p_sLocalIP})
            ' The returned string is handed back unchanged.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetVSAT_BlockRequestAsync(ByVal p_sLocalIP As String)
            ' This forwards with Nothing as the user state.
            Me.GetVSAT_BlockRequestAsync(p_sLocalIP, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetVSAT_BlockRequestAsync(ByVal p_sLocalIP As String, ByVal userState As Object)
            ' The delegate is created lazily for this operation.
            If (Me.GetVSAT_BlockRequestOperationCompleted Is Nothing) Then
                Me.GetVSAT_BlockRequestOperationCompleted = AddressOf Me.OnGetVSAT_BlockRequestOperationCompleted
            End If
            ' The single string argument becomes the only request parameter.
            Me.InvokeAsync("GetVSAT_BlockRequest", New Object() {p_sLocalIP}, Me.GetVSAT_BlockRequestOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetVSAT_BlockRequestOperationCompleted(ByVal arg As Object)
            ' The completion goes out only through GetVSAT_BlockRequestCompleted.
            If (Not (Me.GetVSAT_BlockRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are forwarded unchanged.
                RaiseEvent GetVSAT_BlockRequestCompleted(Me, New GetVSAT_BlockRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Add_Remove_UDPScrips_Return", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Add_Remove_UDPScrips_Return(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_ScripBytes() As Byte, ByVal p_ActionFlag As Integer, ByVal p_sLoginID As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Both the incoming and the returned byte arrays travel as base64 text. The action
            ' flag is passed as a plain integer whose meaning is decided only by the server.
            Dim results() As Object = Me.Invoke("Add_Remove_UDPScrips_Return", New Object() {p_ScripBytes, p_ActionFlag, p_sLoginID})
            ' The byte array the server returns is read from index 0.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub Add_Remove_UDPScrips_ReturnAsync(ByVal p_ScripBytes() As Byte, ByVal p_ActionFlag As Integer, ByVal p_sLoginID As String)
            ' This forwards all three arguments with no user state.
            Me.Add_Remove_UDPScrips_ReturnAsync(p_ScripBytes, p_ActionFlag, p_sLoginID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub Add_Remove_UDPScrips_ReturnAsync(ByVal p_ScripBytes() As Byte, ByVal p_ActionFlag As Integer, ByVal p_sLoginID As String, ByVal userState As Object)
            ' This is the same one-time creation of the callback delegate used by the other
            ' operations.
            If (Me.Add_Remove_UDPScrips_ReturnOperationCompleted Is Nothing) Then
                Me.Add_Remove_UDPScrips_ReturnOperationCompleted = AddressOf Me.OnAdd_Remove_UDPScrips_ReturnOperationCompleted
            End If
            ' The scrip bytes, the flag and the login ID must stay in this order to match the
            ' signature.
            Me.InvokeAsync("Add_Remove_UDPScrips_Return", New Object() {p_ScripBytes, p_ActionFlag, p_sLoginID}, Me.Add_Remove_UDPScrips_ReturnOperationCompleted, userState)
        End Sub
        
        Private Sub OnAdd_Remove_UDPScrips_ReturnOperationCompleted(ByVal arg As Object)
            ' Without a handler on Add_Remove_UDPScrips_ReturnCompleted, the response bytes are
            ' never seen.
            If (Not (Me.Add_Remove_UDPScrips_ReturnCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The returned byte array sits at index 0 of the forwarded Results.
                RaiseEvent Add_Remove_UDPScrips_ReturnCompleted(Me, New Add_Remove_UDPScrips_ReturnCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MarketDepth_UDPScrips_Return", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MarketDepth_UDPScrips_Return(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_ScripBytes() As Byte, ByVal p_sLoginID As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' This is shaped like Add_Remove_UDPScrips_Return but has no action flag: the scrip
            ' bytes and the login ID go out, and bytes come back.
            Dim results() As Object = Me.Invoke("MarketDepth_UDPScrips_Return", New Object() {p_ScripBytes, p_sLoginID})
            ' The decoded response bytes are returned from index 0.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub MarketDepth_UDPScrips_ReturnAsync(ByVal p_ScripBytes() As Byte, ByVal p_sLoginID As String)
            ' This forwards with Nothing as the user state.
            Me.MarketDepth_UDPScrips_ReturnAsync(p_ScripBytes, p_sLoginID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub MarketDepth_UDPScrips_ReturnAsync(ByVal p_ScripBytes() As Byte, ByVal p_sLoginID As String, ByVal userState As Object)
            ' The delegate is created on first use and kept for later calls.
            If (Me.MarketDepth_UDPScrips_ReturnOperationCompleted Is Nothing) Then
                Me.MarketDepth_UDPScrips_ReturnOperationCompleted = AddressOf Me.OnMarketDepth_UDPScrips_ReturnOperationCompleted
            End If
            ' The two arguments are sent in the blocking method's order.
            Me.InvokeAsync("MarketDepth_UDPScrips_Return", New Object() {p_ScripBytes, p_sLoginID}, Me.MarketDepth_UDPScrips_ReturnOperationCompleted, userState)
        End Sub
        
        Private Sub OnMarketDepth_UDPScrips_ReturnOperationCompleted(ByVal arg As Object)
            ' The handler runs only when MarketDepth_UDPScrips_ReturnCompleted has subscribers.
            If (Not (Me.MarketDepth_UDPScrips_ReturnCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is passed along for the event arguments to expose the returned bytes.
                RaiseEvent MarketDepth_UDPScrips_ReturnCompleted(Me, New MarketDepth_UDPScrips_ReturnCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RemoveAll_UDP_Scrip", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub RemoveAll_UDP_Scrip(ByVal p_sLoginID As String)
            ' The operation returns nothing, so the result array from Invoke is ignored. A SOAP
            ' fault still surfaces as an exception.
            Me.Invoke("RemoveAll_UDP_Scrip", New Object() {p_sLoginID})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RemoveAll_UDP_ScripAsync(ByVal p_sLoginID As String)
            ' This forwards with Nothing as the user state.
            Me.RemoveAll_UDP_ScripAsync(p_sLoginID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RemoveAll_UDP_ScripAsync(ByVal p_sLoginID As String, ByVal userState As Object)
            ' This is the lazy, shared creation of the callback delegate for this operation.
            If (Me.RemoveAll_UDP_ScripOperationCompleted Is Nothing) Then
                Me.RemoveAll_UDP_ScripOperationCompleted = AddressOf Me.OnRemoveAll_UDP_ScripOperationCompleted
            End If
            ' Only the login ID is sent; the server call returns no data.
            Me.InvokeAsync("RemoveAll_UDP_Scrip", New Object() {p_sLoginID}, Me.RemoveAll_UDP_ScripOperationCompleted, userState)
        End Sub
        
        Private Sub OnRemoveAll_UDP_ScripOperationCompleted(ByVal arg As Object)
            ' Failures from the async call are visible only if RemoveAll_UDP_ScripCompleted has a
            ' handler.
            If (Not (Me.RemoveAll_UDP_ScripCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' There is no return value to forward, so the base AsyncCompletedEventArgs carries
                ' only the error, the cancellation flag and the user state, with no Results.
                RaiseEvent RemoveAll_UDP_ScripCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/OFSScripMaster", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OFSScripMaster() As System.Xml.XmlElement
            ' New Object(-1) {} has an upper bound of -1, so it is a zero-length array, meaning
            ' the request sends no parameters and its wrapper element is empty.
            Dim results() As Object = Me.Invoke("OFSScripMaster", New Object(-1) {})
            ' The reply is kept as a raw XmlElement, so callers read the scrip data straight from
            ' the XML.
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        '''<remarks/>
        Public Overloads Sub OFSScripMasterAsync()
            ' This forwards to the overload that takes a user state, passing Nothing.
            Me.OFSScripMasterAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub OFSScripMasterAsync(ByVal userState As Object)
            ' The delegate is created once and reused by later OFSScripMasterAsync calls.
            If (Me.OFSScripMasterOperationCompleted Is Nothing) Then
                Me.OFSScripMasterOperationCompleted = AddressOf Me.OnOFSScripMasterOperationCompleted
            End If
            ' As in the blocking call, an empty argument array is sent.
            Me.InvokeAsync("OFSScripMaster", New Object(-1) {}, Me.OFSScripMasterOperationCompleted, userState)
        End Sub
        
        Private Sub OnOFSScripMasterOperationCompleted(ByVal arg As Object)
            ' The scrip master XML is dropped unless OFSScripMasterCompleted has a handler.
            If (Not (Me.OFSScripMasterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Index 0 of Results holds the XmlElement for the event arguments.
                RaiseEvent OFSScripMasterCompleted(Me, New OFSScripMasterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/OFSCategories", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OFSCategories() As System.Xml.XmlElement
            ' The call takes no arguments and blocks until the reply arrives.
            Dim results() As Object = Me.Invoke("OFSCategories", New Object(-1) {})
            ' The response comes back as an untyped XmlElement taken from index 0.
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
    End Class
    
End Namespace
