Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ZalbevanReportComm
    
    ''' <summary>
    ''' Stepping with the debugger passes over every member of this class because of
    ''' DebuggerStepThrough, so stepping through a call lands in the caller or in an event handler
    ''' instead. The binding name and namespace declared here must agree with the request and
    ''' response namespaces on every operation below, or the service will not recognise the
    ''' messages.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://ZalbevanReports.solroria.example/")>  _
    Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion delegates, one per operation, all typed as SendOrPostCallback. Each starts as
        ''' Nothing, is created by the first Async call for its operation and is reused by every
        ''' later call on this instance. It always points at the matching private
        ''' On...OperationCompleted handler, which turns the base completion arguments into the
        ''' public event.
        ''' </summary>
        Private MarginInfoRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private HoldingRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private OrdersReportRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private OrdersReportRequest_NewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TradesReportRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TradesReportRequest_NewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TickDataRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AvailableMarginOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AvailableMargin_NewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetScripDetailOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetScripDetailNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetScripDetailNew1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private EODRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetLastIntraDayChartOperationCompleted As System.Threading.SendOrPostCallback
        
        Private OrderRequestForAllClientOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TradeReqForAllClientOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TradeReqForAllClient_NewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetOrderInformationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetOrderInformationNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ReadBhavCopyOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once a caller assigns UseDefaultCredentials through the shadowing property, or when
        ''' the constructor found a non-local endpoint. It is False only while default credentials
        ''' are on because the constructor switched them on for a localhost endpoint. The Url setter
        ''' reads it to decide whether it may switch those credentials off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Takes the endpoint from the application settings, then applies the localhost rule. For
        ''' example, an endpoint with host localhost and port 8080 leaves UseDefaultCredentials True
        ''' and the flag False. An endpoint on any other host leaves UseDefaultCredentials at the
        ''' base default and sets the flag True, so later Url changes never touch credentials.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' Assigns through the shadowing Url setter rather than the base property, so the
            ' setter's credential check runs here as well.
            Me.Url = Global.Client.My.MySettings.Default.Client_ZalbevanReportComm_Service
            ' IsLocalFileSystemWebService parses the URL just stored. A string that System.Uri
            ' cannot parse as an absolute URI throws from the constructor at this point.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' The order of these two lines matters. The shadowing UseDefaultCredentials setter
                ' above always sets the flag True, so this line must come after it to record that
                ' the credentials were chosen automatically and not by a caller.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' Setting the flag True here turns off the Url setter's switch-off branch for the
                ' life of the instance, even if the URL is later changed to a localhost address
                ' and then away again.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows rather than overrides, so code holding this object through a
        ''' SoapHttpClientProtocol or WebClientProtocol reference reaches the base Url and skips the
        ''' credential rule below.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold: the current URL is localhost on port 1024 or
                ' above, the credentials were switched on by the constructor and not by a caller,
                ' and the new URL is not such a localhost address. Example: moving from localhost
                ' port 8080 to a host named reports on port 80 switches default credentials off.
                ' Moving from localhost port 8080 to localhost port 9090 keeps them.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the explicit flag stays False; going
                    ' through Me.UseDefaultCredentials would set it True. Nothing here switches
                    ' the credentials back on if the URL later returns to localhost.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new value is stored only after the check, because the check has to read the
                ' old URL from MyBase.Url.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Also Shadows, so only writes made through this class's type count. Every such write,
        ''' True or False, is treated as an explicit choice, and after it the Url setter never
        ''' changes credentials again.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' The base property is written first and the flag second; the constructor relies
                ' on this order when it resets the flag right after assigning this property.
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' One Completed event per operation, raised by the matching private handler when an Async
        ''' call finishes, fails or is cancelled. VB backs each event with a hidden field named
        ''' after the event with Event appended, and the handlers test that field before building
        ''' their arguments.
        ''' </summary>
        Public Event MarginInfoRequestCompleted As MarginInfoRequestCompletedEventHandler
        
        Public Event HoldingRequestCompleted As HoldingRequestCompletedEventHandler
        
        Public Event OrdersReportRequestCompleted As OrdersReportRequestCompletedEventHandler
        
        Public Event OrdersReportRequest_NewCompleted As OrdersReportRequest_NewCompletedEventHandler
        
        Public Event TradesReportRequestCompleted As TradesReportRequestCompletedEventHandler
        
        Public Event TradesReportRequest_NewCompleted As TradesReportRequest_NewCompletedEventHandler
        
        Public Event TickDataRequestCompleted As TickDataRequestCompletedEventHandler
        
        Public Event AvailableMarginCompleted As AvailableMarginCompletedEventHandler
        
        Public Event AvailableMargin_NewCompleted As AvailableMargin_NewCompletedEventHandler
        
        Public Event GetScripDetailCompleted As GetScripDetailCompletedEventHandler
        
        Public Event GetScripDetailNewCompleted As GetScripDetailNewCompletedEventHandler
        
        Public Event GetScripDetailNew1Completed As GetScripDetailNew1CompletedEventHandler
        
        Public Event EODRequestCompleted As EODRequestCompletedEventHandler
        
        Public Event GetLastIntraDayChartCompleted As GetLastIntraDayChartCompletedEventHandler
        
        Public Event OrderRequestForAllClientCompleted As OrderRequestForAllClientCompletedEventHandler
        
        Public Event TradeReqForAllClientCompleted As TradeReqForAllClientCompletedEventHandler
        
        Public Event TradeReqForAllClient_NewCompleted As TradeReqForAllClient_NewCompletedEventHandler
        
        Public Event GetOrderInformationCompleted As GetOrderInformationCompletedEventHandler
        
        Public Event GetOrderInformationNewCompleted As GetOrderInformationNewCompletedEventHandler
        
        Public Event ReadBhavCopyCompleted As ReadBhavCopyCompletedEventHandler
        
        ''' <summary>
        ''' Invoke finds the SOAP metadata for an operation by the method name passed as its first
        ''' argument, so that string must stay equal to this function's name. Because the style is
        ''' Wrapped and Literal, the parameter name p_sClientCode becomes the XML element name in
        ''' the request, so renaming a parameter changes what is sent. The returned bytes travel as
        ''' base64 text and are decoded by the serializer.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://ZalbevanReports.solroria.example/MarginInfoRequest", RequestNamespace:="http://ZalbevanReports.solroria.example/", ResponseNamespace:="http://ZalbevanReports.solroria.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MarginInfoRequest(ByVal p_sClientCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' results(0) holds the decoded return value. A SOAP fault from the service surfaces
            ' here as a SoapException and a transport failure as a WebException, thrown straight
            ' to the caller without any handling in this class.
            Dim results() As Object = Me.Invoke("MarginInfoRequest", New Object() {p_sClientCode})
            ' If the response carries no value, results(0) is Nothing and so is the returned
            ' array, so callers must allow for Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Convenience overload that carries no user state, so its completion cannot be told apart
        ''' from another MarginInfoRequest started the same way.
        ''' </summary>
        Public Overloads Sub MarginInfoRequestAsync(ByVal p_sClientCode As String)
            Me.MarginInfoRequestAsync(p_sClientCode, Nothing)
        End Sub
        
        Public Overloads Sub MarginInfoRequestAsync(ByVal p_sClientCode As String, ByVal userState As Object)
            ' The delegate is built only on the first async call and then kept in the field for
            ' every later one.
            If (Me.MarginInfoRequestOperationCompleted Is Nothing) Then
                Me.MarginInfoRequestOperationCompleted = AddressOf Me.OnMarginInfoRequestOperationCompleted
            End If
            ' InvokeAsync returns at once. It captures the current SynchronizationContext, so the
            ' callback, and through it the event, runs in the context that started the call, such
            ' as a Windows Forms UI thread. The base class throws if another call is still
            ' outstanding with the same non-null userState.
            Me.InvokeAsync("MarginInfoRequest", New Object() {p_sClientCode}, Me.MarginInfoRequestOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' arg is the InvokeCompletedEventArgs the base class posts when the call ends; its Results
        ''' array, Error, Cancelled flag and UserState are passed on unchanged.
        ''' </summary>
        Private Sub OnMarginInfoRequestOperationCompleted(ByVal arg As Object)
            ' Testing the hidden event field skips building the args object when no handler is
            ' attached; RaiseEvent itself would do nothing in that case.
            If (Not (Me.MarginInfoRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' On failure or cancellation Error or Cancelled is set alongside the results, and
                ' handlers need to check those before reading the result.
                RaiseEvent MarginInfoRequestCompleted(Me, New MarginInfoRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike MarginInfoRequest, this operation adds the connection type and the ByRef
        ''' bIsCompress flag. The caller's current flag value goes out in the request, and the value
        ''' in the response replaces the caller's variable. The ClientConnectionTypes enum is
        ''' written as the member name in XML text.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://ZalbevanReports.solroria.example/HoldingRequest", RequestNamespace:="http://ZalbevanReports.solroria.example/", ResponseNamespace:="http://ZalbevanReports.solroria.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HoldingRequest(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The object array must list the values in declared parameter order, because the
            ' serializer maps them to request elements by position.
            Dim results() As Object = Me.Invoke("HoldingRequest", New Object() {p_sClientCode, p_ConnectionType, bIsCompress})
            ' results(1) exists only because bIsCompress is ByRef. The return value always comes
            ' first, followed by the ByRef parameters in declaration order, so adding another
            ' ByRef parameter would shift these indexes.
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' In the async form bIsCompress is ByVal, so the flag returned by the service is not
        ''' written back to a variable; it reaches the caller only through the Results array given
        ''' to HoldingRequestCompletedEventArgs.
        ''' </summary>
        Public Overloads Sub HoldingRequestAsync(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            Me.HoldingRequestAsync(p_sClientCode, p_ConnectionType, bIsCompress, Nothing)
        End Sub
        
        Public Overloads Sub HoldingRequestAsync(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.HoldingRequestOperationCompleted Is Nothing) Then
                Me.HoldingRequestOperationCompleted = AddressOf Me.OnHoldingRequestOperationCompleted
            End If
            ' Sends the same three values, in the same order, as the blocking HoldingRequest.
            Me.InvokeAsync("HoldingRequest", New Object() {p_sClientCode, p_ConnectionType, bIsCompress}, Me.HoldingRequestOperationCompleted, userState)
        End Sub
        
        Private Sub OnHoldingRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.HoldingRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler runs once per HoldingRequestAsync call, and the Results array it
                ' forwards holds both the bytes and the returned compress flag.
                RaiseEvent HoldingRequestCompleted(Me, New HoldingRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a client code, a start and an end exchange time as 32-bit Integer values, the
        ''' connection type and the compress flag. The service's reply is returned as raw bytes, and
        ''' nothing in this class interprets their layout.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://ZalbevanReports.solroria.example/OrdersReportRequest", RequestNamespace:="http://ZalbevanReports.solroria.example/", ResponseNamespace:="http://ZalbevanReports.solroria.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OrdersReportRequest(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The two time bounds go out exactly as passed; nothing here checks that the start
            ' precedes the end or that either is positive.
            Dim results() As Object = Me.Invoke("OrdersReportRequest", New Object() {p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress})
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub OrdersReportRequestAsync(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            Me.OrdersReportRequestAsync(p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress, Nothing)
        End Sub
        
        Public Overloads Sub OrdersReportRequestAsync(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.OrdersReportRequestOperationCompleted Is Nothing) Then
                Me.OrdersReportRequestOperationCompleted = AddressOf Me.OnOrdersReportRequestOperationCompleted
            End If
            ' The async form sends the same five values in the same order as the blocking call.
            Me.InvokeAsync("OrdersReportRequest", New Object() {p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress}, Me.OrdersReportRequestOperationCompleted, userState)
        End Sub
        
        Private Sub OnOrdersReportRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.OrdersReportRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results forwarded here hold the report bytes at index 0 and the compress flag at
                ' index 1, matching the blocking call.
                RaiseEvent OrdersReportRequestCompleted(Me, New OrdersReportRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same parameters and unpacking as OrdersReportRequest, but bound to the separate
        ''' operation OrdersReportRequest_New. The service may answer the two differently, and a
        ''' change to one method here leaves the other untouched.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://ZalbevanReports.solroria.example/OrdersReportRequest_New", RequestNamespace:="http://ZalbevanReports.solroria.example/", ResponseNamespace:="http://ZalbevanReports.solroria.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OrdersReportRequest_New(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The operation name string ends in _New and must match both this function's name and
            ' the name in the attribute above.
            Dim results() As Object = Me.Invoke("OrdersReportRequest_New", New Object() {p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress})
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub OrdersReportRequest_NewAsync(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            Me.OrdersReportRequest_NewAsync(p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress, Nothing)
        End Sub
        
        Public Overloads Sub OrdersReportRequest_NewAsync(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.OrdersReportRequest_NewOperationCompleted Is Nothing) Then
                Me.OrdersReportRequest_NewOperationCompleted = AddressOf Me.OnOrdersReportRequest_NewOperationCompleted
            End If
            ' Uses its own cached delegate and its own event, so completions of
            ' OrdersReportRequest and OrdersReportRequest_New are never mixed.
            Me.InvokeAsync("OrdersReportRequest_New", New Object() {p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress}, Me.OrdersReportRequest_NewOperationCompleted, userState)
        End Sub
        
        Private Sub OnOrdersReportRequest_NewOperationCompleted(ByVal arg As Object)
            If (Not (Me.OrdersReportRequest_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent OrdersReportRequest_NewCompleted(Me, New OrdersReportRequest_NewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Trade report counterpart of OrdersReportRequest, with the same client code, time window,
        ''' connection type and ByRef compress flag, sent to the TradesReportRequest operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://ZalbevanReports.solroria.example/TradesReportRequest", RequestNamespace:="http://ZalbevanReports.solroria.example/", ResponseNamespace:="http://ZalbevanReports.solroria.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TradesReportRequest(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("TradesReportRequest", New Object() {p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress})
            ' Overwrites the caller's bIsCompress with the value the service returned before the
            ' bytes are handed back.
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub TradesReportRequestAsync(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            Me.TradesReportRequestAsync(p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress, Nothing)
        End Sub
        
        Public Overloads Sub TradesReportRequestAsync(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.TradesReportRequestOperationCompleted Is Nothing) Then
                Me.TradesReportRequestOperationCompleted = AddressOf Me.OnTradesReportRequestOperationCompleted
            End If
            ' The start and end times are sent as Integer values exactly as given; nothing here
            ' converts or validates them.
            Me.InvokeAsync("TradesReportRequest", New Object() {p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress}, Me.TradesReportRequestOperationCompleted, userState)
        End Sub
        
        Private Sub OnTradesReportRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.TradesReportRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TradesReportRequestCompleted(Me, New TradesReportRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as TradesReportRequest, bound to the distinct TradesReportRequest_New
        ''' operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://ZalbevanReports.solroria.example/TradesReportRequest_New", RequestNamespace:="http://ZalbevanReports.solroria.example/", ResponseNamespace:="http://ZalbevanReports.solroria.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TradesReportRequest_New(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("TradesReportRequest_New", New Object() {p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress})
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub TradesReportRequest_NewAsync(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            Me.TradesReportRequest_NewAsync(p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress, Nothing)
        End Sub
        
        Public Overloads Sub TradesReportRequest_NewAsync(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.TradesReportRequest_NewOperationCompleted Is Nothing) Then
                Me.TradesReportRequest_NewOperationCompleted = AddressOf Me.OnTradesReportRequest_NewOperationCompleted
            End If
            ' Follows the same pattern as the other report calls; its completion is reported only
            ' through TradesReportRequest_NewCompleted.
            Me.InvokeAsync("TradesReportRequest_New", New Object() {p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress}, Me.TradesReportRequest_NewOperationCompleted, userState)
        End Sub
        
        Private Sub OnTradesReportRequest_NewOperationCompleted(ByVal arg As Object)
            If (Not (Me.TradesReportRequest_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TradesReportRequest_NewCompleted(Me, New TradesReportRequest_NewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike the report calls, the request itself is a byte array, BytesRes, built by the
        ''' caller and sent as base64 text without being inspected here. A Nothing array is not
        ''' checked by this method. The connection type and ByRef compress flag work as in
        ''' HoldingRequest.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://ZalbevanReports.solroria.example/TickDataRequest", RequestNamespace:="http://ZalbevanReports.solroria.example/", ResponseNamespace:="http://ZalbevanReports.solroria.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TickDataRequest(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' BytesRes is passed by reference to the same array; the proxy serializes its current
            ' contents when the request is written.
            Dim results() As Object = Me.Invoke("TickDataRequest", New Object() {BytesRes, p_ConnectionType, bIsCompress})
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub TickDataRequestAsync(ByVal BytesRes() As Byte, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            Me.TickDataRequestAsync(BytesRes, p_ConnectionType, bIsCompress, Nothing)
        End Sub
        
        Public Overloads Sub TickDataRequestAsync(ByVal BytesRes() As Byte, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.TickDataRequestOperationCompleted Is Nothing) Then
                Me.TickDataRequestOperationCompleted = AddressOf Me.OnTickDataRequestOperationCompleted
            End If
            ' For the async form the array is serialized later, when the request is sent, so the
            ' caller should not change BytesRes until completion is reported.
            Me.InvokeAsync("TickDataRequest", New Object() {BytesRes, p_ConnectionType, bIsCompress}, Me.TickDataRequestOperationCompleted, userState)
        End Sub
        
        Private Sub OnTickDataRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.TickDataRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Both the reply bytes and the returned compress flag sit inside
                ' invokeArgs.Results.
                RaiseEvent TickDataRequestCompleted(Me, New TickDataRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns a DataSet instead of bytes. The serializer rebuilds it from the schema and data
        ''' in the response, so table and column names come entirely from the service. Both
        ''' parameters are strings, and sMargin is sent as text with no conversion.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://ZalbevanReports.solroria.example/AvailableMargin", RequestNamespace:="http://ZalbevanReports.solroria.example/", ResponseNamespace:="http://ZalbevanReports.solroria.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AvailableMargin(ByVal sClientCode As String, ByVal sMargin As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("AvailableMargin", New Object() {sClientCode, sMargin})
            ' A response without a DataSet yields Nothing, not an empty DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub AvailableMarginAsync(ByVal sClientCode As String, ByVal sMargin As String)
            Me.AvailableMarginAsync(sClientCode, sMargin, Nothing)
        End Sub
        
        Public Overloads Sub AvailableMarginAsync(ByVal sClientCode As String, ByVal sMargin As String, ByVal userState As Object)
            If (Me.AvailableMarginOperationCompleted Is Nothing) Then
                Me.AvailableMarginOperationCompleted = AddressOf Me.OnAvailableMarginOperationCompleted
            End If
            ' No connection type or compress flag is involved, so the Results array forwarded
            ' later holds only the DataSet.
            Me.InvokeAsync("AvailableMargin", New Object() {sClientCode, sMargin}, Me.AvailableMarginOperationCompleted, userState)
        End Sub
        
        Private Sub OnAvailableMarginOperationCompleted(ByVal arg As Object)
            If (Not (Me.AvailableMarginCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AvailableMarginCompleted(Me, New AvailableMarginCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the same two string parameters as AvailableMargin, but the result arrives as a
        ''' base64 byte array instead of a DataSet, and there is no compress flag.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://ZalbevanReports.solroria.example/AvailableMargin_New", RequestNamespace:="http://ZalbevanReports.solroria.example/", ResponseNamespace:="http://ZalbevanReports.solroria.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AvailableMargin_New(ByVal sClientCode As String, ByVal sMargin As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("AvailableMargin_New", New Object() {sClientCode, sMargin})
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub AvailableMargin_NewAsync(ByVal sClientCode As String, ByVal sMargin As String)
            Me.AvailableMargin_NewAsync(sClientCode, sMargin, Nothing)
        End Sub
        
        Public Overloads Sub AvailableMargin_NewAsync(ByVal sClientCode As String, ByVal sMargin As String, ByVal userState As Object)
            If (Me.AvailableMargin_NewOperationCompleted Is Nothing) Then
                Me.AvailableMargin_NewOperationCompleted = AddressOf Me.OnAvailableMargin_NewOperationCompleted
            End If
            ' Completion is reported through AvailableMargin_NewCompleted, separately from the
            ' DataSet-returning AvailableMargin.
            Me.InvokeAsync("AvailableMargin_New", New Object() {sClientCode, sMargin}, Me.AvailableMargin_NewOperationCompleted, userState)
        End Sub
        
        Private Sub OnAvailableMargin_NewOperationCompleted(ByVal arg As Object)
            If (Not (Me.AvailableMargin_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AvailableMargin_NewCompleted(Me, New AvailableMargin_NewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends the scrip code as a 64-bit Long and the exchange and exchange type as single Char
        ''' values, and returns a plain string. With no ByRef parameters, results holds only the
        ''' return value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://ZalbevanReports.solroria.example/GetScripDetail", RequestNamespace:="http://ZalbevanReports.solroria.example/", ResponseNamespace:="http://ZalbevanReports.solroria.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetScripDetail(ByVal lScripCode As Long, ByVal cExch As Char, ByVal cExchType As Char) As String
            Dim results() As Object = Me.Invoke("GetScripDetail", New Object() {lScripCode, cExch, cExchType})
            ' A nil or missing string in the response is returned as Nothing.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetScripDetailAsync(ByVal lScripCode As Long, ByVal cExch As Char, ByVal cExchType As Char)
            Me.GetScripDetailAsync(lScripCode, cExch, cExchType, Nothing)
        End Sub
        
        Public Overloads Sub GetScripDetailAsync(ByVal lScripCode As Long, ByVal cExch As Char, ByVal cExchType As Char, ByVal userState As Object)
            If (Me.GetScripDetailOperationCompleted Is Nothing) Then
                Me.GetScripDetailOperationCompleted = AddressOf Me.OnGetScripDetailOperationCompleted
            End If
            ' Boxing the Long and the two Char values into the object array keeps their types for
            ' the serializer; passing an Integer literal here would still widen to Long at the
            ' call site.
            Me.InvokeAsync("GetScripDetail", New Object() {lScripCode, cExch, cExchType}, Me.GetScripDetailOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetScripDetailOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetScripDetailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetScripDetailCompleted(Me, New GetScripDetailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Adds ConnectionType to the three GetScripDetail parameters and calls the separate
        ''' GetScripDetailNew operation; the result is still a single string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://ZalbevanReports.solroria.example/GetScripDetailNew", RequestNamespace:="http://ZalbevanReports.solroria.example/", ResponseNamespace:="http://ZalbevanReports.solroria.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetScripDetailNew(ByVal lScripCode As Long, ByVal cExch As Char, ByVal cExchType As Char, ByVal ConnectionType As ClientConnectionTypes) As String
            Dim results() As Object = Me.Invoke("GetScripDetailNew", New Object() {lScripCode, cExch, cExchType, ConnectionType})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetScripDetailNewAsync(ByVal lScripCode As Long, ByVal cExch As Char, ByVal cExchType As Char, ByVal ConnectionType As ClientConnectionTypes)
            Me.GetScripDetailNewAsync(lScripCode, cExch, cExchType, ConnectionType, Nothing)
        End Sub
        
        Public Overloads Sub GetScripDetailNewAsync(ByVal lScripCode As Long, ByVal cExch As Char, ByVal cExchType As Char, ByVal ConnectionType As ClientConnectionTypes, ByVal userState As Object)
            If (Me.GetScripDetailNewOperationCompleted Is Nothing) Then
                Me.GetScripDetailNewOperationCompleted = AddressOf Me.OnGetScripDetailNewOperationCompleted
            End If
            ' The four values are sent in declared order; the enum is written by member name.
            Me.InvokeAsync("GetScripDetailNew", New Object() {lScripCode, cExch, cExchType, ConnectionType}, Me.GetScripDetailNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetScripDetailNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetScripDetailNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetScripDetailNewCompleted(Me, New GetScripDetailNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Has exactly the same signature as GetScripDetailNew but targets the distinct
        ''' GetScripDetailNew1 operation, so the two methods differ only in the operation name sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://ZalbevanReports.solroria.example/GetScripDetailNew1", RequestNamespace:="http://ZalbevanReports.solroria.example/", ResponseNamespace:="http://ZalbevanReports.solroria.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetScripDetailNew1(ByVal lScripCode As Long, ByVal cExch As Char, ByVal cExchType As Char, ByVal ConnectionType As ClientConnectionTypes) As String
            Dim results() As Object = Me.Invoke("GetScripDetailNew1", New Object() {lScripCode, cExch, cExchType, ConnectionType})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetScripDetailNew1Async(ByVal lScripCode As Long, ByVal cExch As Char, ByVal cExchType As Char, ByVal ConnectionType As ClientConnectionTypes)
            Me.GetScripDetailNew1Async(lScripCode, cExch, cExchType, ConnectionType, Nothing)
        End Sub
        
        Public Overloads Sub GetScripDetailNew1Async(ByVal lScripCode As Long, ByVal cExch As Char, ByVal cExchType As Char, ByVal ConnectionType As ClientConnectionTypes, ByVal userState As Object)
            If (Me.GetScripDetailNew1OperationCompleted Is Nothing) Then
                Me.GetScripDetailNew1OperationCompleted = AddressOf Me.OnGetScripDetailNew1OperationCompleted
            End If
            ' Uses its own cached delegate and event, so a handler on GetScripDetailNewCompleted
            ' does not see these results.
            Me.InvokeAsync("GetScripDetailNew1", New Object() {lScripCode, cExch, cExchType, ConnectionType}, Me.GetScripDetailNew1OperationCompleted, userState)
        End Sub
        
        Private Sub OnGetScripDetailNew1OperationCompleted(ByVal arg As Object)
            If (Not (Me.GetScripDetailNew1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetScripDetailNew1Completed(Me, New GetScripDetailNew1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as TickDataRequest: a caller-built byte array in, raw bytes out, with the
        ''' connection type and a ByRef compress flag that the service overwrites. It is bound to
        ''' the EODRequest operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://ZalbevanReports.solroria.example/EODRequest", RequestNamespace:="http://ZalbevanReports.solroria.example/", ResponseNamespace:="http://ZalbevanReports.solroria.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EODRequest(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("EODRequest", New Object() {BytesRes, p_ConnectionType, bIsCompress})
            ' As in the other compress-flag calls, results(1) is the flag and results(0) the
            ' returned bytes.
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub EODRequestAsync(ByVal BytesRes() As Byte, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            Me.EODRequestAsync(BytesRes, p_ConnectionType, bIsCompress, Nothing)
        End Sub
        
        Public Overloads Sub EODRequestAsync(ByVal BytesRes() As Byte, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.EODRequestOperationCompleted Is Nothing) Then
                Me.EODRequestOperationCompleted = AddressOf Me.OnEODRequestOperationCompleted
            End If
            ' BytesRes is serialized when the async request is written, after this method returns.
            Me.InvokeAsync("EODRequest", New Object() {BytesRes, p_ConnectionType, bIsCompress}, Me.EODRequestOperationCompleted, userState)
        End Sub
        
        Private Sub OnEODRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.EODRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent EODRequestCompleted(Me, New EODRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes six parameters: a 64-bit scrip code, an Integer day value, exchange and exchange
        ''' type as Strings (unlike the Char values used by GetScripDetail), the connection type and
        ''' the ByRef compress flag. Bytes are returned.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://ZalbevanReports.solroria.example/GetLastIntraDayChart", RequestNamespace:="http://ZalbevanReports.solroria.example/", ResponseNamespace:="http://ZalbevanReports.solroria.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLastIntraDayChart(ByVal p_lScripCode As Long, ByVal p_Day As Integer, ByVal p_sExch As String, ByVal p_sExchType As String, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The value order here follows the declaration and must match the service's element
            ' order.
            Dim results() As Object = Me.Invoke("GetLastIntraDayChart", New Object() {p_lScripCode, p_Day, p_sExch, p_sExchType, p_ConnectionType, bIsCompress})
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub GetLastIntraDayChartAsync(ByVal p_lScripCode As Long, ByVal p_Day As Integer, ByVal p_sExch As String, ByVal p_sExchType As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            Me.GetLastIntraDayChartAsync(p_lScripCode, p_Day, p_sExch, p_sExchType, p_ConnectionType, bIsCompress, Nothing)
        End Sub
        
        Public Overloads Sub GetLastIntraDayChartAsync(ByVal p_lScripCode As Long, ByVal p_Day As Integer, ByVal p_sExch As String, ByVal p_sExchType As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.GetLastIntraDayChartOperationCompleted Is Nothing) Then
                Me.GetLastIntraDayChartOperationCompleted = AddressOf Me.OnGetLastIntraDayChartOperationCompleted
            End If
            ' Passes bIsCompress ByVal in this form, so any flag the service returns is available
            ' only through the event args.
            Me.InvokeAsync("GetLastIntraDayChart", New Object() {p_lScripCode, p_Day, p_sExch, p_sExchType, p_ConnectionType, bIsCompress}, Me.GetLastIntraDayChartOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetLastIntraDayChartOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLastIntraDayChartCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLastIntraDayChartCompleted(Me, New GetLastIntraDayChartCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes a manager code instead of a client code, together with the connection type and a
        ''' ByRef compress flag, and returns bytes from the OrderRequestForAllClient operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://ZalbevanReports.solroria.example/OrderRequestForAllClient", RequestNamespace:="http://ZalbevanReports.solroria.example/", ResponseNamespace:="http://ZalbevanReports.solroria.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OrderRequestForAllClient(ByVal p_sManagerCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("OrderRequestForAllClient", New Object() {p_sManagerCode, p_ConnectionType, bIsCompress})
            ' The caller's compress flag is replaced by the service's value before the bytes are
            ' returned.
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub OrderRequestForAllClientAsync(ByVal p_sManagerCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            Me.OrderRequestForAllClientAsync(p_sManagerCode, p_ConnectionType, bIsCompress, Nothing)
        End Sub
        
        Public Overloads Sub OrderRequestForAllClientAsync(ByVal p_sManagerCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.OrderRequestForAllClientOperationCompleted Is Nothing) Then
                Me.OrderRequestForAllClientOperationCompleted = AddressOf Me.OnOrderRequestForAllClientOperationCompleted
            End If
            ' Completion surfaces through OrderRequestForAllClientCompleted with the bytes and
            ' flag in Results.
            Me.InvokeAsync("OrderRequestForAllClient", New Object() {p_sManagerCode, p_ConnectionType, bIsCompress}, Me.OrderRequestForAllClientOperationCompleted, userState)
        End Sub
        
        Private Sub OnOrderRequestForAllClientOperationCompleted(ByVal arg As Object)
            If (Not (Me.OrderRequestForAllClientCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent OrderRequestForAllClientCompleted(Me, New OrderRequestForAllClientCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Trade counterpart of OrderRequestForAllClient: same manager code, connection type and
        ''' ByRef compress flag, sent to TradeReqForAllClient.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://ZalbevanReports.solroria.example/TradeReqForAllClient", RequestNamespace:="http://ZalbevanReports.solroria.example/", ResponseNamespace:="http://ZalbevanReports.solroria.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TradeReqForAllClient(ByVal p_sManagerCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("TradeReqForAllClient", New Object() {p_sManagerCode, p_ConnectionType, bIsCompress})
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub TradeReqForAllClientAsync(ByVal p_sManagerCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            Me.TradeReqForAllClientAsync(p_sManagerCode, p_ConnectionType, bIsCompress, Nothing)
        End Sub
        
        Public Overloads Sub TradeReqForAllClientAsync(ByVal p_sManagerCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.TradeReqForAllClientOperationCompleted Is Nothing) Then
                Me.TradeReqForAllClientOperationCompleted = AddressOf Me.OnTradeReqForAllClientOperationCompleted
            End If
            ' The operation name string here is TradeReqForAllClient and must match the function
            ' name exactly.
            Me.InvokeAsync("TradeReqForAllClient", New Object() {p_sManagerCode, p_ConnectionType, bIsCompress}, Me.TradeReqForAllClientOperationCompleted, userState)
        End Sub
        
        Private Sub OnTradeReqForAllClientOperationCompleted(ByVal arg As Object)
            If (Not (Me.TradeReqForAllClientCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TradeReqForAllClientCompleted(Me, New TradeReqForAllClientCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same signature as TradeReqForAllClient, bound to the distinct TradeReqForAllClient_New
        ''' operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://ZalbevanReports.solroria.example/TradeReqForAllClient_New", RequestNamespace:="http://ZalbevanReports.solroria.example/", ResponseNamespace:="http://ZalbevanReports.solroria.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TradeReqForAllClient_New(ByVal p_sManagerCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("TradeReqForAllClient_New", New Object() {p_sManagerCode, p_ConnectionType, bIsCompress})
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub TradeReqForAllClient_NewAsync(ByVal p_sManagerCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            Me.TradeReqForAllClient_NewAsync(p_sManagerCode, p_ConnectionType, bIsCompress, Nothing)
        End Sub
        
        Public Overloads Sub TradeReqForAllClient_NewAsync(ByVal p_sManagerCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.TradeReqForAllClient_NewOperationCompleted Is Nothing) Then
                Me.TradeReqForAllClient_NewOperationCompleted = AddressOf Me.OnTradeReqForAllClient_NewOperationCompleted
            End If
            ' Uses its own delegate field and event, separate from TradeReqForAllClient.
            Me.InvokeAsync("TradeReqForAllClient_New", New Object() {p_sManagerCode, p_ConnectionType, bIsCompress}, Me.TradeReqForAllClient_NewOperationCompleted, userState)
        End Sub
        
        Private Sub OnTradeReqForAllClient_NewOperationCompleted(ByVal arg As Object)
            If (Not (Me.TradeReqForAllClient_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TradeReqForAllClient_NewCompleted(Me, New TradeReqForAllClient_NewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a client code, an order request code and four 64-bit values (broker order ID,
        ''' local order ID, scrip code and quantity), and returns bytes. There is no connection type
        ''' or compress flag, so results holds only the return value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://ZalbevanReports.solroria.example/GetOrderInformation", RequestNamespace:="http://ZalbevanReports.solroria.example/", ResponseNamespace:="http://ZalbevanReports.solroria.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetOrderInformation(ByVal p_sClientCode As String, ByVal p_sOrderReqCode As String, ByVal p_lBrokerOrderID As Long, ByVal p_lLocalOrderID As Long, ByVal p_lScripCode As Long, ByVal p_lQty As Long) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("GetOrderInformation", New Object() {p_sClientCode, p_sOrderReqCode, p_lBrokerOrderID, p_lLocalOrderID, p_lScripCode, p_lQty})
            ' Nothing is returned when the response carries no bytes.
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub GetOrderInformationAsync(ByVal p_sClientCode As String, ByVal p_sOrderReqCode As String, ByVal p_lBrokerOrderID As Long, ByVal p_lLocalOrderID As Long, ByVal p_lScripCode As Long, ByVal p_lQty As Long)
            Me.GetOrderInformationAsync(p_sClientCode, p_sOrderReqCode, p_lBrokerOrderID, p_lLocalOrderID, p_lScripCode, p_lQty, Nothing)
        End Sub
        
        Public Overloads Sub GetOrderInformationAsync(ByVal p_sClientCode As String, ByVal p_sOrderReqCode As String, ByVal p_lBrokerOrderID As Long, ByVal p_lLocalOrderID As Long, ByVal p_lScripCode As Long, ByVal p_lQty As Long, ByVal userState As Object)
            If (Me.GetOrderInformationOperationCompleted Is Nothing) Then
                Me.GetOrderInformationOperationCompleted = AddressOf Me.OnGetOrderInformationOperationCompleted
            End If
            ' All six values are sent in the same order as the blocking call.
            Me.InvokeAsync("GetOrderInformation", New Object() {p_sClientCode, p_sOrderReqCode, p_lBrokerOrderID, p_lLocalOrderID, p_lScripCode, p_lQty}, Me.GetOrderInformationOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetOrderInformationOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetOrderInformationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetOrderInformationCompleted(Me, New GetOrderInformationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Extends GetOrderInformation with p_BuySell, sent as an unsignedByte element, and
        ''' p_dRate, sent as a double, and calls the separate GetOrderInformationNew operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://ZalbevanReports.solroria.example/GetOrderInformationNew", RequestNamespace:="http://ZalbevanReports.solroria.example/", ResponseNamespace:="http://ZalbevanReports.solroria.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetOrderInformationNew(ByVal p_sClientCode As String, ByVal p_sOrderReqCode As String, ByVal p_lBrokerOrderID As Long, ByVal p_lLocalOrderID As Long, ByVal p_lScripCode As Long, ByVal p_lQty As Long, ByVal p_BuySell As Byte, ByVal p_dRate As Double) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The eight values follow declaration order; any Byte value from 0 to 255 is accepted
            ' here without checking.
            Dim results() As Object = Me.Invoke("GetOrderInformationNew", New Object() {p_sClientCode, p_sOrderReqCode, p_lBrokerOrderID, p_lLocalOrderID, p_lScripCode, p_lQty, p_BuySell, p_dRate})
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub GetOrderInformationNewAsync(ByVal p_sClientCode As String, ByVal p_sOrderReqCode As String, ByVal p_lBrokerOrderID As Long, ByVal p_lLocalOrderID As Long, ByVal p_lScripCode As Long, ByVal p_lQty As Long, ByVal p_BuySell As Byte, ByVal p_dRate As Double)
            Me.GetOrderInformationNewAsync(p_sClientCode, p_sOrderReqCode, p_lBrokerOrderID, p_lLocalOrderID, p_lScripCode, p_lQty, p_BuySell, p_dRate, Nothing)
        End Sub
        
        Public Overloads Sub GetOrderInformationNewAsync(ByVal p_sClientCode As String, ByVal p_sOrderReqCode As String, ByVal p_lBrokerOrderID As Long, ByVal p_lLocalOrderID As Long, ByVal p_lScripCode As Long, ByVal p_lQty As Long, ByVal p_BuySell As Byte, ByVal p_dRate As Double, ByVal userState As Object)
            If (Me.GetOrderInformationNewOperationCompleted Is Nothing) Then
                Me.GetOrderInformationNewOperationCompleted = AddressOf Me.OnGetOrderInformationNewOperationCompleted
            End If
            ' The async form forwards the same eight values and reports through
            ' GetOrderInformationNewCompleted.
            Me.InvokeAsync("GetOrderInformationNew", New Object() {p_sClientCode, p_sOrderReqCode, p_lBrokerOrderID, p_lLocalOrderID, p_lScripCode, p_lQty, p_BuySell, p_dRate}, Me.GetOrderInformationNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetOrderInformationNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetOrderInformationNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetOrderInformationNewCompleted(Me, New GetOrderInformationNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no parameters and returns bytes from the ReadBhavCopy operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://ZalbevanReports.solroria.example/ReadBhavCopy", RequestNamespace:="http://ZalbevanReports.solroria.example/", ResponseNamespace:="http://ZalbevanReports.solroria.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReadBhavCopy() As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' New Object(-1) {} declares an array whose upper bound is -1, that is, an empty
            ' array, which is how Invoke is told the request has no parameters.
            Dim results() As Object = Me.Invoke("ReadBhavCopy", New Object(-1) {})
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub ReadBhavCopyAsync()
            ' Starts the call with no user state, as the other convenience overloads do.
            Me.ReadBhavCopyAsync(Nothing)
        End Sub
        
        Public Overloads Sub ReadBhavCopyAsync(ByVal userState As Object)
            If (Me.ReadBhavCopyOperationCompleted Is Nothing) Then
                Me.ReadBhavCopyOperationCompleted = AddressOf Me.OnReadBhavCopyOperationCompleted
            End If
            ' Sends the same empty parameter array as the blocking call.
            Me.InvokeAsync("ReadBhavCopy", New Object(-1) {}, Me.ReadBhavCopyOperationCompleted, userState)
        End Sub
        
        Private Sub OnReadBhavCopyOperationCompleted(ByVal arg As Object)
            If (Not (Me.ReadBhavCopyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Results array forwarded here holds only the returned bytes.
                RaiseEvent ReadBhavCopyCompleted(Me, New ReadBhavCopyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base method but only forwards to it. It cancels the outstanding call whose
        ''' userState matches; the base class then posts completion with Cancelled True, so the
        ''' matching Completed event still fires.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Despite its name, this test does not touch the file system. It returns True only for an
        ''' absolute URL whose host is localhost, matched without regard to case, and whose port is
        ''' 1024 or above.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing or an empty string returns False before any parsing is attempted.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' System.Uri throws UriFormatException for a relative or malformed string, and nothing
            ' here catches it, so such a value fails the constructor or the Url setter at this
            ' line.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
