' Client-side calls to a SOAP web service for holdings, order books, spread order books, trade
' books, pivot values and tick data, each offered as a blocking call and as an event-based
' asynchronous pair. A blocking call packs its arguments into an object array in declared order,
' passes it to the base class's Invoke under the operation's name, and casts the first returned
' element to the result; where a Boolean is passed ByRef, the second element is copied back into
' it. An asynchronous call caches a completion delegate in a field on first use and starts
' InvokeAsync with the same name and argument order. When the request ends, that delegate wraps
' the base class's results, error, cancel flag and user state in an operation-specific event args
' object and raises the matching Completed event. Every synchronous method here carries a
' SoapHeader attribute naming SecuredHeaderValue, so the value held in that member travels as a
' SOAP header on each such request.
Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace RealReports
    
    Partial Public Class Equity
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Overloads Sub UpdateClientAllotedMarginAsync(ByVal ManagerID As String, ByVal ClientCode As String, ByVal Amount As Double, ByVal AllotMargin As Boolean, ByVal userState As Object)
            ' The delegate is built once and kept in the field, so later calls reuse the same
            ' callback instead of creating a new one per request.
            If (Me.UpdateClientAllotedMarginOperationCompleted Is Nothing) Then
                Me.UpdateClientAllotedMarginOperationCompleted = AddressOf Me.OnUpdateClientAllotedMarginOperationCompleted
            End If
            ' InvokeAsync returns at once; the array must follow the parameter order of the
            ' operation registered under this name (manager, client, amount, allot flag), because
            ' the base class serializes arguments by position. userState is passed through
            ' unchanged and comes back in the event args.
            Me.InvokeAsync("UpdateClientAllotedMargin", New Object() {ManagerID, ClientCode, Amount, AllotMargin}, Me.UpdateClientAllotedMarginOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Run by the base class when the asynchronous request ends, whether it succeeded, faulted
        ''' or was cancelled; arg is always the base class's InvokeCompletedEventArgs.
        ''' </summary>
        Private Sub OnUpdateClientAllotedMarginOperationCompleted(ByVal arg As Object)
            ' The subscriber check happens at completion, not at start, so a handler attached any
            ' time before the reply is still called; with no handler the outcome, including any
            ' error, is dropped.
            If (Not (Me.UpdateClientAllotedMarginCompletedEvent Is Nothing)) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are forwarded instead of thrown, so a failed asynchronous
                ' call shows up only through these event args, never as an exception at the call
                ' site.
                RaiseEvent UpdateClientAllotedMarginCompleted(Me, New UpdateClientAllotedMarginCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Holding", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Holding(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Invoke blocks until the reply arrives and raises an exception on a SOAP fault or a
            ' transport failure; the operation name string, not the VB method name, selects what
            ' is sent, so renaming one without the other breaks the call.
            Dim results() As Object = Me.Invoke("Holding", New Object() {p_sClientCode, p_ConnectionType, bIsCompress})
            ' The results array holds the return value at index 0 followed by ByRef parameters in
            ' declared order, so index 1 is the service's value for bIsCompress; sending False and
            ' getting back {bytes, True} leaves the caller's variable True.
            bIsCompress = CType(results(1),Boolean)
            ' The base64 element has already been decoded to bytes; casting here means a reply of
            ' the wrong shape fails with InvalidCastException inside this call.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub HoldingAsync(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            ' Passes Nothing as user state, so the Completed handler gets Nothing in UserState and
            ' cannot tell overlapping calls apart by it.
            Me.HoldingAsync(p_sClientCode, p_ConnectionType, bIsCompress, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub HoldingAsync(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            ' Same lazy, one-time wiring of the completion delegate used by every asynchronous
            ' method in this class.
            If (Me.HoldingOperationCompleted Is Nothing) Then
                Me.HoldingOperationCompleted = AddressOf Me.OnHoldingOperationCompleted
            End If
            ' bIsCompress is sent by value here; the flag the service returns is reachable only
            ' through the results in the event args, never through the caller's variable.
            Me.InvokeAsync("Holding", New Object() {p_sClientCode, p_ConnectionType, bIsCompress}, Me.HoldingOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the base class's completion data into HoldingCompletedEventArgs so handlers get
        ''' an operation-specific type.
        ''' </summary>
        Private Sub OnHoldingOperationCompleted(ByVal arg As Object)
            If (Not (Me.HoldingCompletedEvent Is Nothing)) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is passed whole, so the return value and the returned flag stay at
                ' indexes 0 and 1 as in the blocking call.
                RaiseEvent HoldingCompleted(Me, New HoldingCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PivotValue", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PivotValue(ByVal p_Exch As Char, ByVal p_ExchType As Char, ByVal p_ScripCode As Integer) As System.Xml.XmlElement
            ' Three scalar arguments in exchange, exchange type, scrip code order; no ByRef
            ' parameter, so the reply carries only the return value.
            Dim results() As Object = Me.Invoke("PivotValue", New Object() {p_Exch, p_ExchType, p_ScripCode})
            ' The reply is returned as a raw XmlElement; callers read its structure themselves,
            ' since nothing here maps it to a typed object.
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        '''<remarks/>
        Public Overloads Sub PivotValueAsync(ByVal p_Exch As Char, ByVal p_ExchType As Char, ByVal p_ScripCode As Integer)
            ' Overload without user state; it forwards Nothing to the four-argument version below.
            Me.PivotValueAsync(p_Exch, p_ExchType, p_ScripCode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PivotValueAsync(ByVal p_Exch As Char, ByVal p_ExchType As Char, ByVal p_ScripCode As Integer, ByVal userState As Object)
            ' The cached delegate is shared by all PivotValue calls on this instance.
            If (Me.PivotValueOperationCompleted Is Nothing) Then
                Me.PivotValueOperationCompleted = AddressOf Me.OnPivotValueOperationCompleted
            End If
            ' Argument order must match the PivotValue declaration above, because the base class
            ' pairs values with parameters by position.
            Me.InvokeAsync("PivotValue", New Object() {p_Exch, p_ExchType, p_ScripCode}, Me.PivotValueOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for PivotValue; same shape as the other handlers, differing only in the
        ''' event and args type raised.
        ''' </summary>
        Private Sub OnPivotValueOperationCompleted(ByVal arg As Object)
            If (Not (Me.PivotValueCompletedEvent Is Nothing)) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' UserState is the object given to PivotValueAsync, or Nothing when the shorter
                ' overload was used.
                RaiseEvent PivotValueCompleted(Me, New PivotValueCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/HoldingNew", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HoldingNew(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Same argument list and result layout as Holding, sent under the separate HoldingNew
            ' operation name.
            Dim results() As Object = Me.Invoke("HoldingNew", New Object() {p_sClientCode, p_ConnectionType, bIsCompress})
            ' Index 1 of the results is the returned flag written back to the caller's ByRef
            ' variable.
            bIsCompress = CType(results(1),Boolean)
            ' Index 0 is the decoded byte payload returned to the caller.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub HoldingNewAsync(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            ' Forwards to the full overload with Nothing as user state.
            Me.HoldingNewAsync(p_sClientCode, p_ConnectionType, bIsCompress, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub HoldingNewAsync(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            ' The delegate field is set once and then reused for every HoldingNew request from
            ' this instance.
            If (Me.HoldingNewOperationCompleted Is Nothing) Then
                Me.HoldingNewOperationCompleted = AddressOf Me.OnHoldingNewOperationCompleted
            End If
            ' The flag travels by value; the returned flag is reachable only inside the completion
            ' results.
            Me.InvokeAsync("HoldingNew", New Object() {p_sClientCode, p_ConnectionType, bIsCompress}, Me.HoldingNewOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises HoldingNewCompleted only when a handler is attached at the moment the reply
        ''' arrives.
        ''' </summary>
        Private Sub OnHoldingNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.HoldingNewCompletedEvent Is Nothing)) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied straight from the base
                ' class's completion data.
                RaiseEvent HoldingNewCompleted(Me, New HoldingNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/HoldingXML", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HoldingXML(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes) As System.Xml.XmlElement
            ' Two arguments only, client code and connection type; unlike Holding there is no flag
            ' to send or read back.
            Dim results() As Object = Me.Invoke("HoldingXML", New Object() {p_sClientCode, p_ConnectionType})
            ' Returns the reply element as-is; with no ByRef parameter, index 0 is the only value
            ' read.
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        '''<remarks/>
        Public Overloads Sub HoldingXMLAsync(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes)
            ' Shorter overload supplying Nothing as user state.
            Me.HoldingXMLAsync(p_sClientCode, p_ConnectionType, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub HoldingXMLAsync(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal userState As Object)
            ' Lazy setup of the HoldingXML completion delegate, done on the first asynchronous
            ' call only.
            If (Me.HoldingXMLOperationCompleted Is Nothing) Then
                Me.HoldingXMLOperationCompleted = AddressOf Me.OnHoldingXMLOperationCompleted
            End If
            ' Arguments must stay in client code, connection type order to match HoldingXML above.
            Me.InvokeAsync("HoldingXML", New Object() {p_sClientCode, p_ConnectionType}, Me.HoldingXMLOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for HoldingXML; skips building event args when nobody listens.
        ''' </summary>
        Private Sub OnHoldingXMLOperationCompleted(ByVal arg As Object)
            If (Not (Me.HoldingXMLCompletedEvent Is Nothing)) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed event args wrap the base class's results so handlers can read the
                ' XmlElement from index 0.
                RaiseEvent HoldingXMLCompleted(Me, New HoldingXMLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/OrdersBook", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OrdersBook(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Five arguments in order: client code, start and end exchange times, connection type
            ' and the flag; the two times are sent as given, without checks on their range or
            ' order here.
            Dim results() As Object = Me.Invoke("OrdersBook", New Object() {p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress})
            ' The service's value for the flag overwrites the caller's variable before the bytes
            ' are returned.
            bIsCompress = CType(results(1),Boolean)
            ' Index 0 is the order book payload as decoded bytes.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub OrdersBookAsync(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            ' Forwards with Nothing as user state; the returned flag reaches the handler only
            ' through the event args.
            Me.OrdersBookAsync(p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub OrdersBookAsync(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            ' The delegate is cached on first use and shared by later OrdersBook requests.
            If (Me.OrdersBookOperationCompleted Is Nothing) Then
                Me.OrdersBookOperationCompleted = AddressOf Me.OnOrdersBookOperationCompleted
            End If
            ' Array order must mirror the OrdersBook signature exactly, with the flag last, for
            ' the server to receive each value in the right place.
            Me.InvokeAsync("OrdersBook", New Object() {p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress}, Me.OrdersBookOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for OrdersBook, run when the request finishes, fails or is cancelled.
        ''' </summary>
        Private Sub OnOrdersBookOperationCompleted(ByVal arg As Object)
            If (Not (Me.OrdersBookCompletedEvent Is Nothing)) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error is forwarded rather than rethrown, so handlers must check it before using
                ' the results.
                RaiseEvent OrdersBookCompleted(Me, New OrdersBookCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/OrdersBookXML", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OrdersBookXML(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As System.Xml.XmlElement
            ' Same five arguments as OrdersBook, but the reply's first element is an XmlElement
            ' instead of bytes.
            Dim results() As Object = Me.Invoke("OrdersBookXML", New Object() {p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress})
            ' The ByRef flag is updated from index 1 just as in the byte-returning variant.
            bIsCompress = CType(results(1),Boolean)
            ' Returns the XML element from index 0; a reply with a different shape fails at this
            ' cast.
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        '''<remarks/>
        Public Overloads Sub OrdersBookXMLAsync(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            ' Overload without user state, forwarding Nothing.
            Me.OrdersBookXMLAsync(p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub OrdersBookXMLAsync(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            ' One-time creation of the OrdersBookXML completion delegate.
            If (Me.OrdersBookXMLOperationCompleted Is Nothing) Then
                Me.OrdersBookXMLOperationCompleted = AddressOf Me.OnOrdersBookXMLOperationCompleted
            End If
            ' Argument order matches OrdersBookXML above; the flag is sent by value and its
            ' returned value stays in the results.
            Me.InvokeAsync("OrdersBookXML", New Object() {p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress}, Me.OrdersBookXMLOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for OrdersBookXML.
        ''' </summary>
        Private Sub OnOrdersBookXMLOperationCompleted(ByVal arg As Object)
            If (Not (Me.OrdersBookXMLCompletedEvent Is Nothing)) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers read the XmlElement at index 0 and the returned flag at index 1 of
                ' Results.
                RaiseEvent OrdersBookXMLCompleted(Me, New OrdersBookXMLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/OrdersBookXMLNew", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OrdersBookXMLNew(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Takes only client code and connection type, with no time range or flag, and returns
            ' base64-decoded bytes rather than an XmlElement.
            Dim results() As Object = Me.Invoke("OrdersBookXMLNew", New Object() {p_sClientCode, p_ConnectionType})
            ' With no ByRef parameter, index 0 is the only result element read.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub OrdersBookXMLNewAsync(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes)
            ' Forwards with Nothing as user state.
            Me.OrdersBookXMLNewAsync(p_sClientCode, p_ConnectionType, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub OrdersBookXMLNewAsync(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal userState As Object)
            ' The completion delegate is created on the first asynchronous call and reused
            ' afterwards.
            If (Me.OrdersBookXMLNewOperationCompleted Is Nothing) Then
                Me.OrdersBookXMLNewOperationCompleted = AddressOf Me.OnOrdersBookXMLNewOperationCompleted
            End If
            ' Two-element argument array, in the same order as the synchronous OrdersBookXMLNew.
            Me.InvokeAsync("OrdersBookXMLNew", New Object() {p_sClientCode, p_ConnectionType}, Me.OrdersBookXMLNewOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for OrdersBookXMLNew.
        ''' </summary>
        Private Sub OnOrdersBookXMLNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.OrdersBookXMLNewCompletedEvent Is Nothing)) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The byte payload sits at index 0 of the forwarded Results.
                RaiseEvent OrdersBookXMLNewCompleted(Me, New OrdersBookXMLNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SpreadOrderBook", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SpreadOrderBook(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Per-client spread order book request; sends client code and connection type only.
            Dim results() As Object = Me.Invoke("SpreadOrderBook", New Object() {p_sClientCode, p_ConnectionType})
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub SpreadOrderBookAsync(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes)
            ' Shorter overload; user state is Nothing.
            Me.SpreadOrderBookAsync(p_sClientCode, p_ConnectionType, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SpreadOrderBookAsync(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal userState As Object)
            ' Lazy, one-time delegate setup for SpreadOrderBook completions.
            If (Me.SpreadOrderBookOperationCompleted Is Nothing) Then
                Me.SpreadOrderBookOperationCompleted = AddressOf Me.OnSpreadOrderBookOperationCompleted
            End If
            ' Same argument order as SpreadOrderBook above.
            Me.InvokeAsync("SpreadOrderBook", New Object() {p_sClientCode, p_ConnectionType}, Me.SpreadOrderBookOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for SpreadOrderBook.
        ''' </summary>
        Private Sub OnSpreadOrderBookOperationCompleted(ByVal arg As Object)
            If (Not (Me.SpreadOrderBookCompletedEvent Is Nothing)) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Cancelled is forwarded alongside Error, so handlers can tell a cancelled request
                ' from a failed one.
                RaiseEvent SpreadOrderBookCompleted(Me, New SpreadOrderBookCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SpreadOrderBookForManager", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SpreadOrderBookForManager(ByVal p_ManagerID As String, ByVal p_ConnectionType As ClientConnectionTypes) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Same request shape as SpreadOrderBook, but keyed by a manager identifier instead of
            ' a client code.
            Dim results() As Object = Me.Invoke("SpreadOrderBookForManager", New Object() {p_ManagerID, p_ConnectionType})
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub SpreadOrderBookForManagerAsync(ByVal p_ManagerID As String, ByVal p_ConnectionType As ClientConnectionTypes)
            ' Forwards with Nothing as user state.
            Me.SpreadOrderBookForManagerAsync(p_ManagerID, p_ConnectionType, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SpreadOrderBookForManagerAsync(ByVal p_ManagerID As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal userState As Object)
            ' The delegate is cached so all manager-level spread requests share one callback.
            If (Me.SpreadOrderBookForManagerOperationCompleted Is Nothing) Then
                Me.SpreadOrderBookForManagerOperationCompleted = AddressOf Me.OnSpreadOrderBookForManagerOperationCompleted
            End If
            ' The manager identifier goes first, matching the synchronous signature's order.
            Me.InvokeAsync("SpreadOrderBookForManager", New Object() {p_ManagerID, p_ConnectionType}, Me.SpreadOrderBookForManagerOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for SpreadOrderBookForManager.
        ''' </summary>
        Private Sub OnSpreadOrderBookForManagerOperationCompleted(ByVal arg As Object)
            If (Not (Me.SpreadOrderBookForManagerCompletedEvent Is Nothing)) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' UserState lets a handler match this completion to the call that started it.
                RaiseEvent SpreadOrderBookForManagerCompleted(Me, New SpreadOrderBookForManagerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/TradesBook", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TradesBook(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Same five-argument layout as OrdersBook: client code, start time, end time,
            ' connection type and flag.
            Dim results() As Object = Me.Invoke("TradesBook", New Object() {p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress})
            ' The returned flag at index 1 replaces the caller's ByRef value before the payload is
            ' returned.
            bIsCompress = CType(results(1),Boolean)
            ' Index 0 is the trade book payload as bytes.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub TradesBookAsync(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            ' Forwards with Nothing as user state.
            Me.TradesBookAsync(p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub TradesBookAsync(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            ' One-time creation of the TradesBook completion delegate.
            If (Me.TradesBookOperationCompleted Is Nothing) Then
                Me.TradesBookOperationCompleted = AddressOf Me.OnTradesBookOperationCompleted
            End If
            ' The flag is sent by value; its returned value is reachable only through Results in
            ' the event args.
            Me.InvokeAsync("TradesBook", New Object() {p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress}, Me.TradesBookOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for TradesBook.
        ''' </summary>
        Private Sub OnTradesBookOperationCompleted(ByVal arg As Object)
            If (Not (Me.TradesBookCompletedEvent Is Nothing)) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event args wrap Results whole, keeping payload at index 0 and flag at index
                ' 1.
                RaiseEvent TradesBookCompleted(Me, New TradesBookCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/TradesBookNew", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TradesBookNew(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Same arguments and result layout as TradesBook, under the TradesBookNew operation
            ' name.
            Dim results() As Object = Me.Invoke("TradesBookNew", New Object() {p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress})
            ' The caller's ByRef flag takes the value returned at index 1.
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub TradesBookNewAsync(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            ' Shorter overload passing Nothing as user state.
            Me.TradesBookNewAsync(p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub TradesBookNewAsync(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            ' Lazy setup of the TradesBookNew completion delegate.
            If (Me.TradesBookNewOperationCompleted Is Nothing) Then
                Me.TradesBookNewOperationCompleted = AddressOf Me.OnTradesBookNewOperationCompleted
            End If
            ' Argument order must match the TradesBookNew signature for the server to receive each
            ' value in the right place.
            Me.InvokeAsync("TradesBookNew", New Object() {p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress}, Me.TradesBookNewOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for TradesBookNew.
        ''' </summary>
        Private Sub OnTradesBookNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.TradesBookNewCompletedEvent Is Nothing)) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TradesBookNewCompleted(Me, New TradesBookNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/TradesBookDS", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TradesBookDS(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Takes client code and connection type only, with no time range and no flag; the
            ' reply is decoded from base64.
            Dim results() As Object = Me.Invoke("TradesBookDS", New Object() {p_sClientCode, p_ConnectionType})
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub TradesBookDSAsync(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes)
            ' Forwards with Nothing as user state.
            Me.TradesBookDSAsync(p_sClientCode, p_ConnectionType, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub TradesBookDSAsync(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal userState As Object)
            ' The completion delegate is created once per instance.
            If (Me.TradesBookDSOperationCompleted Is Nothing) Then
                Me.TradesBookDSOperationCompleted = AddressOf Me.OnTradesBookDSOperationCompleted
            End If
            ' Two-element argument array in the synchronous method's order.
            Me.InvokeAsync("TradesBookDS", New Object() {p_sClientCode, p_ConnectionType}, Me.TradesBookDSOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for TradesBookDS.
        ''' </summary>
        Private Sub OnTradesBookDSOperationCompleted(ByVal arg As Object)
            If (Not (Me.TradesBookDSCompletedEvent Is Nothing)) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TradesBookDSCompleted(Me, New TradesBookDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/TickData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TickData(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The caller's byte array is sent base64-encoded as the first argument; the reply is
            ' base64-decoded bytes plus the returned flag.
            Dim results() As Object = Me.Invoke("TickData", New Object() {BytesRes, p_ConnectionType, bIsCompress})
            ' As elsewhere, index 1 is the flag the service returns, written back into the ByRef
            ' argument.
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub TickDataAsync(ByVal BytesRes() As Byte, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            ' Forwards with Nothing as user state; BytesRes is passed through unchanged.
            Me.TickDataAsync(BytesRes, p_ConnectionType, bIsCompress, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub TickDataAsync(ByVal BytesRes() As Byte, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            ' One-time creation of the TickData completion delegate.
            If (Me.TickDataOperationCompleted Is Nothing) Then
                Me.TickDataOperationCompleted = AddressOf Me.OnTickDataOperationCompleted
            End If
            ' The byte array, connection type and flag go in the same order as the synchronous
            ' TickData.
            Me.InvokeAsync("TickData", New Object() {BytesRes, p_ConnectionType, bIsCompress}, Me.TickDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for TickData, the last of this class's event-based pairs.
        ''' </summary>
        Private Sub OnTickDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.TickDataCompletedEvent Is Nothing)) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TickDataCompleted(Me, New TickDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
