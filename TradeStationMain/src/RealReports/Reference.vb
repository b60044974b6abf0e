' Wraps a SOAP web service whose operations return holdings, order books, trade books, client DP
' details and scrip master data for a client code, each as an XML element or a base64-decoded byte
' array. Each operation comes as a blocking call, two async overloads and a private completion
' handler. The blocking call sends the operation name and an argument array through Invoke and
' casts the first result slot. The async overload caches a completion delegate in a per-operation
' field and passes it to InvokeAsync, and the handler then raises that operation's Completed event
' with typed event args. SecuredHeader is the SOAP header type, and the event-args classes unpack
' the raw results array on demand.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace RealReports
    
    Partial Public Class Equity
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Overloads Sub OFSCategoriesAsync()
            ' Delegates to the userState overload with Nothing, so a caller who does not need to
            ' tell concurrent calls apart can ignore the state argument.
            Me.OFSCategoriesAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub OFSCategoriesAsync(ByVal userState As Object)
            ' The completion delegate is built once, on the first async call, and then reused, so
            ' repeated calls do not allocate a new delegate each time.
            If (Me.OFSCategoriesOperationCompleted Is Nothing) Then
                Me.OFSCategoriesOperationCompleted = AddressOf Me.OnOFSCategoriesOperationCompleted
            End If
            ' New Object(-1) {} is a zero-length array, because this operation takes no
            ' parameters; the cached delegate is what the base class calls back when the response
            ' arrives or the call fails.
            Me.InvokeAsync("OFSCategories", New Object(-1) {}, Me.OFSCategoriesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when InvokeAsync finishes; arg holds the raw results array along with the error,
        ''' cancelled flag and userState of the finished call.
        ''' </summary>
        Private Sub OnOFSCategoriesOperationCompleted(ByVal arg As Object)
            ' OFSCategoriesCompletedEvent is the backing delegate Visual Basic creates for the
            ' OFSCategoriesCompleted event; when nothing has subscribed, the result, and any error
            ' with it, is dropped silently.
            If (Not (Me.OFSCategoriesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The untyped Results array is passed on as it is; the event-args object casts
                ' slot 0 only when a subscriber reads Result, so a failed call raises no exception
                ' here.
                RaiseEvent OFSCategoriesCompleted(Me, New OFSCategoriesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/OFSOrdersBook", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OFSOrdersBook(ByVal p_sClientCode As String) As System.Xml.XmlElement
            ' Invoke blocks until the response arrives, then returns the return value in slot 0,
            ' followed by any ByRef parameters in declaration order; the operation name must match
            ' the SOAP method the attribute above declares.
            Dim results() As Object = Me.Invoke("OFSOrdersBook", New Object() {p_sClientCode})
            ' A SOAP fault or transport error surfaces as an exception from Invoke before this
            ' cast runs, so reaching this line means the call succeeded.
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        '''<remarks/>
        Public Overloads Sub OFSOrdersBookAsync(ByVal p_sClientCode As String)
            ' Same as the two-argument overload with no userState.
            Me.OFSOrdersBookAsync(p_sClientCode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub OFSOrdersBookAsync(ByVal p_sClientCode As String, ByVal userState As Object)
            ' Lazily creates the OFSOrdersBook completion delegate; after this the field is never
            ' reset, so every later call shares it.
            If (Me.OFSOrdersBookOperationCompleted Is Nothing) Then
                Me.OFSOrdersBookOperationCompleted = AddressOf Me.OnOFSOrdersBookOperationCompleted
            End If
            ' The argument array order must match the parameter order of the synchronous
            ' OFSOrdersBook, because the same serializer mapping is used for both.
            Me.InvokeAsync("OFSOrdersBook", New Object() {p_sClientCode}, Me.OFSOrdersBookOperationCompleted, userState)
        End Sub
        
        Private Sub OnOFSOrdersBookOperationCompleted(ByVal arg As Object)
            ' Without a subscriber to OFSOrdersBookCompleted, the async result is discarded.
            If (Not (Me.OFSOrdersBookCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' userState is copied through so a handler can tell which of several outstanding
                ' OFSOrdersBook calls has completed.
                RaiseEvent OFSOrdersBookCompleted(Me, New OFSOrdersBookCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/HoldingV1", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HoldingV1(ByVal ClientCode As String) As System.Xml.XmlElement
            ' Sends the single ClientCode argument and blocks for the response; a
            ' SecuredHeaderValue header is attached because of the SoapHeader attribute above.
            Dim results() As Object = Me.Invoke("HoldingV1", New Object() {ClientCode})
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        '''<remarks/>
        Public Overloads Sub HoldingV1Async(ByVal ClientCode As String)
            ' Forwards to the full overload with Nothing as userState.
            Me.HoldingV1Async(ClientCode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub HoldingV1Async(ByVal ClientCode As String, ByVal userState As Object)
            ' Creates and caches the HoldingV1 completion delegate on the first use.
            If (Me.HoldingV1OperationCompleted Is Nothing) Then
                Me.HoldingV1OperationCompleted = AddressOf Me.OnHoldingV1OperationCompleted
            End If
            ' Starts the HoldingV1 request without blocking; the outcome arrives later through
            ' OnHoldingV1OperationCompleted.
            Me.InvokeAsync("HoldingV1", New Object() {ClientCode}, Me.HoldingV1OperationCompleted, userState)
        End Sub
        
        Private Sub OnHoldingV1OperationCompleted(ByVal arg As Object)
            ' Raises HoldingV1Completed only when there is a handler; otherwise the completed call
            ' has no visible effect.
            If (Not (Me.HoldingV1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent HoldingV1Completed(Me, New HoldingV1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/OrdersBookCombinedEqComm", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OrdersBookCombinedEqComm(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' p_ConnectionType is sent as the enum value, serialized by name; the response element
            ' is declared base64Binary, so the serializer decodes it into a byte array before it
            ' lands in slot 0.
            Dim results() As Object = Me.Invoke("OrdersBookCombinedEqComm", New Object() {p_sClientCode, p_ConnectionType})
            ' The bytes are returned without any further processing; any later decoding of them is
            ' up to the caller.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub OrdersBookCombinedEqCommAsync(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes)
            ' Forwards to the three-argument overload with Nothing as userState.
            Me.OrdersBookCombinedEqCommAsync(p_sClientCode, p_ConnectionType, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub OrdersBookCombinedEqCommAsync(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal userState As Object)
            ' One delegate per operation: OrdersBookCombinedEqComm completions always route to
            ' their own handler, even when several different operations are pending at the same
            ' time.
            If (Me.OrdersBookCombinedEqCommOperationCompleted Is Nothing) Then
                Me.OrdersBookCombinedEqCommOperationCompleted = AddressOf Me.OnOrdersBookCombinedEqCommOperationCompleted
            End If
            ' Arguments go in the same order as in the blocking call: client code first, then
            ' connection type.
            Me.InvokeAsync("OrdersBookCombinedEqComm", New Object() {p_sClientCode, p_ConnectionType}, Me.OrdersBookCombinedEqCommOperationCompleted, userState)
        End Sub
        
        Private Sub OnOrdersBookCombinedEqCommOperationCompleted(ByVal arg As Object)
            ' No subscriber means the byte array from the response is dropped.
            If (Not (Me.OrdersBookCombinedEqCommCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event args wrap the untyped array; the byte-array cast happens only when
                ' Result is read.
                RaiseEvent OrdersBookCombinedEqCommCompleted(Me, New OrdersBookCombinedEqCommCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/TradesBookCombinedEqComm", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TradesBookCombinedEqComm(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Works like OrdersBookCombinedEqComm but asks for the trades book; the response is
            ' again base64 decoded into bytes.
            Dim results() As Object = Me.Invoke("TradesBookCombinedEqComm", New Object() {p_sClientCode, p_ConnectionType})
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub TradesBookCombinedEqCommAsync(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes)
            ' Delegates with a Nothing userState.
            Me.TradesBookCombinedEqCommAsync(p_sClientCode, p_ConnectionType, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub TradesBookCombinedEqCommAsync(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal userState As Object)
            ' Caches the TradesBookCombinedEqComm completion delegate on the first async call.
            If (Me.TradesBookCombinedEqCommOperationCompleted Is Nothing) Then
                Me.TradesBookCombinedEqCommOperationCompleted = AddressOf Me.OnTradesBookCombinedEqCommOperationCompleted
            End If
            ' Queues the request and returns at once; errors are reported through the Completed
            ' event, not thrown here.
            Me.InvokeAsync("TradesBookCombinedEqComm", New Object() {p_sClientCode, p_ConnectionType}, Me.TradesBookCombinedEqCommOperationCompleted, userState)
        End Sub
        
        Private Sub OnTradesBookCombinedEqCommOperationCompleted(ByVal arg As Object)
            ' Skips raising the event when TradesBookCombinedEqCommCompleted has no handlers.
            If (Not (Me.TradesBookCombinedEqCommCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TradesBookCombinedEqCommCompleted(Me, New TradesBookCombinedEqCommCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Holdingcomm_xml", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Holdingcomm_xml(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As System.Xml.XmlElement
            ' bIsCompress is both sent and received: its current value goes out as the third
            ' argument, and the value the service returns comes back in results(1).
            Dim results() As Object = Me.Invoke("Holdingcomm_xml", New Object() {p_sClientCode, p_ConnectionType, bIsCompress})
            ' Overwrites the caller's variable with the server's flag, since the parameter is
            ' ByRef; for example, a caller that passes False gets True back when the response
            ' carries True.
            bIsCompress = CType(results(1),Boolean)
            ' The XML payload is always in slot 0, ahead of the ByRef output.
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        '''<remarks/>
        Public Overloads Sub Holdingcomm_xmlAsync(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            ' In the async form bIsCompress is ByVal: only the value sent is supplied here, and
            ' the caller's variable is never updated.
            Me.Holdingcomm_xmlAsync(p_sClientCode, p_ConnectionType, bIsCompress, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub Holdingcomm_xmlAsync(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            ' Caches the Holdingcomm_xml completion delegate on the first use.
            If (Me.Holdingcomm_xmlOperationCompleted Is Nothing) Then
                Me.Holdingcomm_xmlOperationCompleted = AddressOf Me.OnHoldingcomm_xmlOperationCompleted
            End If
            ' The outgoing flag is included in the request; the server's returned flag stays in
            ' the results array that the completion handler receives.
            Me.InvokeAsync("Holdingcomm_xml", New Object() {p_sClientCode, p_ConnectionType, bIsCompress}, Me.Holdingcomm_xmlOperationCompleted, userState)
        End Sub
        
        Private Sub OnHoldingcomm_xmlOperationCompleted(ByVal arg As Object)
            ' Without a Holdingcomm_xmlCompleted subscriber, both the XML and the returned flag
            ' are discarded.
            If (Not (Me.Holdingcomm_xmlCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The whole results array, slot 0 for the XML and slot 1 for the flag, is handed
                ' to the event args to unpack.
                RaiseEvent Holdingcomm_xmlCompleted(Me, New Holdingcomm_xmlCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetClientDPDetails", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetClientDPDetails(ByVal p_sClientCode As String) As System.Xml.XmlElement
            ' Sends one client code and waits for the DP details element.
            Dim results() As Object = Me.Invoke("GetClientDPDetails", New Object() {p_sClientCode})
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetClientDPDetailsAsync(ByVal p_sClientCode As String)
            ' Forwards to the overload that accepts a userState.
            Me.GetClientDPDetailsAsync(p_sClientCode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetClientDPDetailsAsync(ByVal p_sClientCode As String, ByVal userState As Object)
            ' Creates the GetClientDPDetails completion delegate once and keeps it in its field.
            If (Me.GetClientDPDetailsOperationCompleted Is Nothing) Then
                Me.GetClientDPDetailsOperationCompleted = AddressOf Me.OnGetClientDPDetailsOperationCompleted
            End If
            ' Starts the call asynchronously; the caller's thread continues at once.
            Me.InvokeAsync("GetClientDPDetails", New Object() {p_sClientCode}, Me.GetClientDPDetailsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetClientDPDetailsOperationCompleted(ByVal arg As Object)
            ' Raises GetClientDPDetailsCompleted only if something is listening.
            If (Not (Me.GetClientDPDetailsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetClientDPDetailsCompleted(Me, New GetClientDPDetailsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/OTBOrdersBook", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OTBOrdersBook(ByVal p_sClientCode As String) As System.Xml.XmlElement
            ' Same shape as OFSOrdersBook, against the OTBOrdersBook operation.
            Dim results() As Object = Me.Invoke("OTBOrdersBook", New Object() {p_sClientCode})
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        '''<remarks/>
        Public Overloads Sub OTBOrdersBookAsync(ByVal p_sClientCode As String)
            ' No-state overload of the async call.
            Me.OTBOrdersBookAsync(p_sClientCode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub OTBOrdersBookAsync(ByVal p_sClientCode As String, ByVal userState As Object)
            ' Caches the OTBOrdersBook completion delegate the first time it is needed.
            If (Me.OTBOrdersBookOperationCompleted Is Nothing) Then
                Me.OTBOrdersBookOperationCompleted = AddressOf Me.OnOTBOrdersBookOperationCompleted
            End If
            ' Passes the client code as the only argument, matching the blocking version.
            Me.InvokeAsync("OTBOrdersBook", New Object() {p_sClientCode}, Me.OTBOrdersBookOperationCompleted, userState)
        End Sub
        
        Private Sub OnOTBOrdersBookOperationCompleted(ByVal arg As Object)
            ' Drops the result when OTBOrdersBookCompleted has no subscribers.
            If (Not (Me.OTBOrdersBookCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent OTBOrdersBookCompleted(Me, New OTBOrdersBookCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/OTBScripMaster", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OTBScripMaster() As System.Xml.XmlElement
            ' The operation takes no parameters, so an empty argument array is sent; the response
            ' element comes back in slot 0.
            Dim results() As Object = Me.Invoke("OTBScripMaster", New Object(-1) {})
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        '''<remarks/>
        Public Overloads Sub OTBScripMasterAsync()
            ' Forwards with Nothing as userState.
            Me.OTBScripMasterAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub OTBScripMasterAsync(ByVal userState As Object)
            ' Caches the OTBScripMaster completion delegate on the first call.
            If (Me.OTBScripMasterOperationCompleted Is Nothing) Then
                Me.OTBScripMasterOperationCompleted = AddressOf Me.OnOTBScripMasterOperationCompleted
            End If
            ' Uses an empty argument array, as the blocking call does.
            Me.InvokeAsync("OTBScripMaster", New Object(-1) {}, Me.OTBScripMasterOperationCompleted, userState)
        End Sub
        
        Private Sub OnOTBScripMasterOperationCompleted(ByVal arg As Object)
            ' Raises OTBScripMasterCompleted only if it has handlers.
            If (Not (Me.OTBScripMasterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent OTBScripMasterCompleted(Me, New OTBScripMasterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/TradesBookCombinedEqCommV1", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TradesBookCombinedEqCommV1(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes) As System.Xml.XmlElement
            ' Same arguments as TradesBookCombinedEqComm, but the V1 operation returns an XML
            ' element rather than base64 bytes, so the cast type differs.
            Dim results() As Object = Me.Invoke("TradesBookCombinedEqCommV1", New Object() {p_sClientCode, p_ConnectionType})
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        '''<remarks/>
        Public Overloads Sub TradesBookCombinedEqCommV1Async(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes)
            ' Delegates with no userState.
            Me.TradesBookCombinedEqCommV1Async(p_sClientCode, p_ConnectionType, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub TradesBookCombinedEqCommV1Async(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal userState As Object)
            ' Caches the V1 completion delegate separately from the non-V1 one, so the two
            ' operations report through different events.
            If (Me.TradesBookCombinedEqCommV1OperationCompleted Is Nothing) Then
                Me.TradesBookCombinedEqCommV1OperationCompleted = AddressOf Me.OnTradesBookCombinedEqCommV1OperationCompleted
            End If
            ' The request is queued without blocking; the response goes to
            ' OnTradesBookCombinedEqCommV1OperationCompleted.
            Me.InvokeAsync("TradesBookCombinedEqCommV1", New Object() {p_sClientCode, p_ConnectionType}, Me.TradesBookCombinedEqCommV1OperationCompleted, userState)
        End Sub
        
        Private Sub OnTradesBookCombinedEqCommV1OperationCompleted(ByVal arg As Object)
            ' Discards the result when TradesBookCombinedEqCommV1Completed has no handlers.
            If (Not (Me.TradesBookCombinedEqCommV1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TradesBookCombinedEqCommV1Completed(Me, New TradesBookCombinedEqCommV1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending async call that was started with this userState; its Completed
            ' event still fires, with Cancelled set, and reading Result then throws. Shadows hides
            ' the base member, so calls made through an Equity reference reach this method.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns True only when the URL points at localhost on a port of 1024 or higher; the host
        ''' comparison ignores case.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Null or empty input returns False before any parsing, because constructing a Uri
            ' from it would throw.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' Parsing requires an absolute URL; System.Uri fills in the scheme's default port when
            ' none is given.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://tempuri.org/", IsNullable:=false)>  _
    Public Class SecuredHeader
        Inherits System.Web.Services.Protocols.SoapHeader
        
        ''' <summary>
        ''' Backing field for UserName, serialized as a child element of the header.
        ''' </summary>
        Private userNameField As String
        
        ''' <summary>
        ''' Backing field for Password, serialized like UserName.
        ''' </summary>
        Private passwordField As String
        
        ''' <summary>
        ''' Holds any extra XML attributes found on the header element during deserialization, and
        ''' writes them back out when the header is serialized.
        ''' </summary>
        Private anyAttrField() As System.Xml.XmlAttribute
        
        '''<remarks/>
        Public Property UserName() As String
            Get
                Return Me.userNameField
            End Get
            Set
                Me.userNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                Me.passwordField = value
            End Set
        End Property
        
        '''<remarks/>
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

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class MarginInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the raw results array from the SOAP call; slot 0 is the return value.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly can build one; the base class keeps the error,
        ''' cancelled flag and userState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Throws before any cast is attempted when the call was cancelled
                ' (InvalidOperationException) or failed (TargetInvocationException wrapping the
                ' error), so Result is only read from successful calls.
                Me.RaiseExceptionIfNecessary
                ' Slot 0 is expected to be a byte array decoded from base64; the cast throws if it
                ' holds some other type.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class FetchMangerMarginCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same results array as in the other event-args classes, passed in untouched.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Xml.XmlElement
            Get
                ' Checks for cancellation or an error before the array is touched, because a
                ' failed call may not carry a usable results array.
                Me.RaiseExceptionIfNecessary
                ' Casts slot 0 to an XML element; a response that carries no element gives
                ' Nothing.
                Return CType(Me.results(0),System.Xml.XmlElement)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateClientAllotedMarginCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Stores the results array by reference, exactly as it was passed in.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Xml.XmlElement
            Get
                ' Guards the cast; a cancelled call throws here rather than returning stale data.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Xml.XmlElement)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class HoldingCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Receives a two-slot results array: the payload and a returned Boolean.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Each property repeats the error check, so reading either bIsCompress or Result
                ' after a failure throws.
                Me.RaiseExceptionIfNecessary
                ' Slot 0 is the base64-decoded payload.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property bIsCompress() As Boolean
            Get
                ' Reading the flag on a failed call throws, as Result does.
                Me.RaiseExceptionIfNecessary
                ' Slot 1 is the Boolean that the service returned as a ByRef output, in the same
                ' position Holdingcomm_xml reads it from.
                Return CType(Me.results(1),Boolean)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class PivotValueCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Keeps the results array for the lazy cast in Result.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Xml.XmlElement
            Get
                ' Raises the stored error, or the cancellation, before returning the element.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Xml.XmlElement)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class HoldingNewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Stores the two-slot results array: bytes and the Boolean flag.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' The error and cancellation check comes first, so reading the cast on a failed
                ' call is never attempted.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Byte())
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property bIsCompress() As Boolean
            Get
                ' Same guard for the flag property.
                Me.RaiseExceptionIfNecessary
                ' Slot 1 carries the returned Boolean flag.
                Return CType(Me.results(1),Boolean)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class HoldingXMLCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Keeps the results array for the Result getter.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Xml.XmlElement
            Get
                ' Throws on a failed or cancelled call before the cast.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Xml.XmlElement)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class OrdersBookCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Receives bytes in slot 0 and the flag in slot 1.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Guards the payload read against a failed or cancelled call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Byte())
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property bIsCompress() As Boolean
            Get
                ' Guards the flag read the same way.
                Me.RaiseExceptionIfNecessary
                ' The flag sits after the return value, in slot 1.
                Return CType(Me.results(1),Boolean)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class OrdersBookXMLCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The results array here pairs an XML element with the Boolean flag.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Xml.XmlElement
            Get
                ' Throws instead of returning when the call did not succeed.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Xml.XmlElement)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property bIsCompress() As Boolean
            Get
                ' The error check repeats here, since the two properties can be read
                ' independently.
                Me.RaiseExceptionIfNecessary
                ' Slot 1 holds the returned flag.
                Return CType(Me.results(1),Boolean)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class OrdersBookXMLNewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Single-slot results array: only the byte payload.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Error or cancellation is rethrown here, on the reader's thread.
                Me.RaiseExceptionIfNecessary
                ' Casts slot 0 to bytes.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SpreadOrderBookCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Stores the raw results for a later typed read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Throws the stored error or cancellation before any data is returned.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SpreadOrderBookForManagerCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Hands exception, cancelled and userState to the base class, which exposes them as
            ' Error, Cancelled and UserState.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Rethrows a failure on read, as every Result property in this namespace does.
                Me.RaiseExceptionIfNecessary
                ' Slot 0 is returned as a byte array; a different payload type makes the cast
                ' throw.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
End Namespace
