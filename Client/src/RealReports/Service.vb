' Wraps a remote SOAP web service as a client class in which every operation comes in three forms.
' A blocking call sends the arguments through Invoke and casts the first result slot to the
' declared type; a pair of Async overloads starts the same request through InvokeAsync; a private
' callback turns the framework's InvokeCompletedEventArgs into an event for that operation. The
' endpoint comes from application settings at construction. Url and UseDefaultCredentials share
' one flag, so credentials switched on automatically for a localhost endpoint are switched off
' again when the URL moves elsewhere. Many operations return byte arrays carried as base64, some
' with a compression flag passed by reference.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization
Imports System.Xml

Namespace RealReports

    ''' <summary>
    ''' The binding attribute names the SOAP binding and namespace that every operation below is
    ''' sent under. DebuggerStepThrough makes the debugger step over these members. Inheriting
    ''' SoapHttpClientProtocol supplies Invoke, InvokeAsync, CancelAsync, Url, credentials and
    ''' timeout handling, so the class itself only maps typed arguments to and from object arrays.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://brokerservice.example/")>  _
    Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Completion delegate for asynchronous MarginInfoRequest calls. It stays Nothing until the
        ''' first MarginInfoRequestAsync call creates it, and that one delegate is reused for all
        ''' later calls on this instance. Each OperationCompleted field below follows the same lazy
        ''' pattern for its own operation.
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

        Private GetLastIntraDayChartNewOperationCompleted As System.Threading.SendOrPostCallback

        Private OrderRequestForAllClientOperationCompleted As System.Threading.SendOrPostCallback

        Private TradeReqForAllClientOperationCompleted As System.Threading.SendOrPostCallback

        Private TradeReqForAllClient_NewOperationCompleted As System.Threading.SendOrPostCallback

        Private GetOrderInformationOperationCompleted As System.Threading.SendOrPostCallback

        Private GetOrderInformationNewOperationCompleted As System.Threading.SendOrPostCallback

        Private GetTradeConfirmationOperationCompleted As System.Threading.SendOrPostCallback

        Private GetOrderConfirmationForMobileOperationCompleted As System.Threading.SendOrPostCallback

        Private GetVSAT_BlockRequestOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' False only after the constructor has itself switched default credentials on for a
        ''' localhost endpoint. It becomes True when the endpoint was not local at construction, or
        ''' when any caller writes UseDefaultCredentials through this type. The Url setter reads it
        ''' to decide whether it may undo that automatic choice.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean

        Public Sub New()
            MyBase.New
            ' The assignment goes through the shadowed Url setter below rather than straight to
            ' the base class, so the value is stored by that setter.
            Me.Url = My.MySettings.Default.Client_RealReports_Service
            ' Example: a setting whose host is localhost and whose port is 8080 takes this branch.
            ' A setting for localhost on port 80, or for any other host, takes the Else branch.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This goes through the shadowed property, whose setter also marks the value as
                ' explicitly chosen.
                Me.UseDefaultCredentials = true
                ' This reset must come after the assignment above, which had just set the flag to
                ' True. Clearing it records the choice as automatic, so a later switch to a
                ' non-local Url can undo it. Reversing the two statements would leave the flag
                ' True, and default credentials would then stick after a move away from localhost.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local endpoint the base class's credential setting is kept and counted
                ' as explicit, so later Url changes never alter UseDefaultCredentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub

        ''' <summary>
        ''' Because this property uses Shadows rather than Overrides, the setter runs only when the
        ''' object is reached through the Service type. A reference typed as SoapHttpClientProtocol
        ''' or one of its bases writes the base Url directly and skips the credential check.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Default credentials are turned off only when all three tests hold: the old URL
                ' is localhost on port 1024 or above, the credentials were switched on
                ' automatically rather than by a caller, and the new URL is not such a local one.
                ' Example: an instance built for localhost port 8080 and then pointed at another
                ' host loses its default credentials. If a caller had set UseDefaultCredentials
                ' first, they are kept.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This writes the base property directly so the flag stays False. Writing it
                    ' through Me.UseDefaultCredentials would mark the change as explicit.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new value is stored only after the check, because the check has to read the
                ' old URL from the base class.
                MyBase.Url = value
            End Set
        End Property

        ''' <summary>
        ''' Shadows the base property so that any write through this type is remembered as a
        ''' deliberate choice, which the Url setter then leaves alone.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Setting the flag even when the value does not change is what stops the Url
                ' setter from reverting a caller's choice.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property

        ''' <summary>
        ''' Raised when a MarginInfoRequestAsync call finishes. It fires on the synchronization
        ''' context that was current when the call started, which in a Windows Forms or WPF program
        ''' is the UI thread. Each event below is paired in the same way with the Async method whose
        ''' name it starts with.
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

        Public Event GetLastIntraDayChartNewCompleted As GetLastIntraDayChartNewCompletedEventHandler

        Public Event OrderRequestForAllClientCompleted As OrderRequestForAllClientCompletedEventHandler

        Public Event TradeReqForAllClientCompleted As TradeReqForAllClientCompletedEventHandler

        Public Event TradeReqForAllClient_NewCompleted As TradeReqForAllClient_NewCompletedEventHandler

        Public Event GetOrderInformationCompleted As GetOrderInformationCompletedEventHandler

        Public Event GetOrderInformationNewCompleted As GetOrderInformationNewCompletedEventHandler

        Public Event GetTradeConfirmationCompleted As GetTradeConfirmationCompletedEventHandler

        Public Event GetOrderConfirmationForMobileCompleted As GetOrderConfirmationForMobileCompletedEventHandler

        Public Event GetVSAT_BlockRequestCompleted As GetVSAT_BlockRequestCompletedEventHandler

        ''' <summary>
        ''' Document/literal, wrapped: the request body is a single element named after the
        ''' operation, in the service namespace, with one child element per argument. The first
        ''' attribute argument is sent as the SOAPAction header. The base64Binary element type makes
        ''' the returned Byte array travel as base64 text.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brokerservice.example/MarginInfoRequest", RequestNamespace:="http://brokerservice.example/", ResponseNamespace:="http://brokerservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MarginInfoRequest(ByVal p_sClientCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Invoke blocks until the response arrives. It throws SoapException for a SOAP fault
            ' and WebException for transport failures. The array it returns holds the return value
            ' first, followed by any ByRef values in parameter order.
            Dim results() As Object = Me.Invoke("MarginInfoRequest", New Object() {p_sClientCode})
            ' The cast assumes the response element deserialised as a byte array. An absent or nil
            ' element comes back as Nothing, so callers should check for it before reading a
            ' length.
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub MarginInfoRequestAsync(ByVal p_sClientCode As String)
            ' Passes Nothing as the user state, so the completion event reports Nothing in
            ' UserState. Callers that run overlapping requests must use the other overload to tell
            ' the results apart.
            Me.MarginInfoRequestAsync(p_sClientCode, Nothing)
        End Sub

        ''' <summary>
        ''' Returns at once, and the outcome arrives only through MarginInfoRequestCompleted. A
        ''' caller that has not subscribed by the time the call completes gets no result and never
        ''' sees any error.
        ''' </summary>
        Public Overloads Sub MarginInfoRequestAsync(ByVal p_sClientCode As String, ByVal userState As Object)
            ' Builds the callback delegate on the first asynchronous call and caches it in the
            ' field for every later one.
            If (Me.MarginInfoRequestOperationCompleted Is Nothing) Then
                Me.MarginInfoRequestOperationCompleted = AddressOf Me.OnMarginInfoRequestOperationCompleted
            End If
            ' userState is handed back unchanged in the event arguments, and CancelAsync uses it
            ' to find this pending call.
            Me.InvokeAsync("MarginInfoRequest", New Object() {p_sClientCode}, Me.MarginInfoRequestOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' The base class calls this through the cached delegate once the asynchronous request
        ''' finishes. arg is the InvokeCompletedEventArgs that the base class built for it.
        ''' </summary>
        Private Sub OnMarginInfoRequestOperationCompleted(ByVal arg As Object)
            ' MarginInfoRequestCompletedEvent is the hidden delegate field that Visual Basic
            ' creates for the event. When no handler is attached, the result and any error are
            ' dropped without a trace.
            If (Not (Me.MarginInfoRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' invokeArgs.Results is the same ordered array that the blocking form gets from
                ' Invoke, so index 0 is the return value. Error and Cancelled are passed through
                ' as the base class reported them.
                RaiseEvent MarginInfoRequestCompleted(Me, New MarginInfoRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends a client code and a connection type, plus a compression flag that goes out with
        ''' the request and is replaced by the value in the reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brokerservice.example/HoldingRequest", RequestNamespace:="http://brokerservice.example/", ResponseNamespace:="http://brokerservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HoldingRequest(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The argument array must list values in the same order as the method's parameters.
            ' Invoke serialises them by position against this method's signature, not by name.
            Dim results() As Object = Me.Invoke("HoldingRequest", New Object() {p_sClientCode, p_ConnectionType, bIsCompress})
            ' Index 1 exists only because bIsCompress is ByRef. If that parameter became ByVal,
            ' the response would map to a one-element array and this cast would fail with an index
            ' error.
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function

        ''' <summary>
        ''' Unlike the blocking form, this overload takes bIsCompress ByVal. The flag the service
        ''' sends back never reaches the caller's variable; it can only be read from the event's
        ''' results.
        ''' </summary>
        Public Overloads Sub HoldingRequestAsync(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            Me.HoldingRequestAsync(p_sClientCode, p_ConnectionType, bIsCompress, Nothing)
        End Sub

        Public Overloads Sub HoldingRequestAsync(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.HoldingRequestOperationCompleted Is Nothing) Then
                Me.HoldingRequestOperationCompleted = AddressOf Me.OnHoldingRequestOperationCompleted
            End If
            ' The three values are sent in the same order as in the blocking call. The reply,
            ' including the returned flag, comes back later through
            ' OnHoldingRequestOperationCompleted.
            Me.InvokeAsync("HoldingRequest", New Object() {p_sClientCode, p_ConnectionType, bIsCompress}, Me.HoldingRequestOperationCompleted, userState)
        End Sub

        Private Sub OnHoldingRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.HoldingRequestCompletedEvent) Is Nothing) Then
                ' The cast assumes the base class always passes InvokeCompletedEventArgs to this
                ' callback. Any other type would throw on the context that raises the event.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent HoldingRequestCompleted(Me, New HoldingRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends a client code, a start and an end exchange time as 32-bit Integers, a connection
        ''' type and the compression flag. Time values beyond the Integer range cannot be passed
        ''' without changing the signature.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brokerservice.example/OrdersReportRequest", RequestNamespace:="http://brokerservice.example/", ResponseNamespace:="http://brokerservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OrdersReportRequest(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The five values map positionally onto the wrapped request element. Swapping the two
            ' time arguments here would silently send the range reversed.
            Dim results() As Object = Me.Invoke("OrdersReportRequest", New Object() {p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress})
            bIsCompress = CType(results(1),Boolean)
            ' The byte array is returned exactly as the service sent it; no decompression or
            ' parsing happens in this class.
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub OrdersReportRequestAsync(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            Me.OrdersReportRequestAsync(p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress, Nothing)
        End Sub

        ''' <summary>
        ''' Keeps the same parameter order as the blocking form, so a caller can switch between them
        ''' without reordering arguments.
        ''' </summary>
        Public Overloads Sub OrdersReportRequestAsync(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.OrdersReportRequestOperationCompleted Is Nothing) Then
                Me.OrdersReportRequestOperationCompleted = AddressOf Me.OnOrdersReportRequestOperationCompleted
            End If
            Me.InvokeAsync("OrdersReportRequest", New Object() {p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress}, Me.OrdersReportRequestOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises OrdersReportRequestCompleted only; replies for OrdersReportRequest_New go to a
        ''' separate event and callback.
        ''' </summary>
        Private Sub OnOrdersReportRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.OrdersReportRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent OrdersReportRequestCompleted(Me, New OrdersReportRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same signature and argument order as OrdersReportRequest. On the client side, only the
        ''' operation name and the SOAPAction header differ.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brokerservice.example/OrdersReportRequest_New", RequestNamespace:="http://brokerservice.example/", ResponseNamespace:="http://brokerservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OrdersReportRequest_New(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The first string passed to Invoke must equal this method's name. The base class
            ' looks up the method's SOAP metadata by that name, so renaming the method alone would
            ' break the call.
            Dim results() As Object = Me.Invoke("OrdersReportRequest_New", New Object() {p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress})
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function

        ''' <summary>
        ''' Wraps the six-argument overload with Nothing as the user state.
        ''' </summary>
        Public Overloads Sub OrdersReportRequest_NewAsync(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            Me.OrdersReportRequest_NewAsync(p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress, Nothing)
        End Sub

        Public Overloads Sub OrdersReportRequest_NewAsync(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.OrdersReportRequest_NewOperationCompleted Is Nothing) Then
                Me.OrdersReportRequest_NewOperationCompleted = AddressOf Me.OnOrdersReportRequest_NewOperationCompleted
            End If
            Me.InvokeAsync("OrdersReportRequest_New", New Object() {p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress}, Me.OrdersReportRequest_NewOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Uses its own cached delegate and event, so replies to OrdersReportRequest and
        ''' OrdersReportRequest_New never cross over even when both are in flight.
        ''' </summary>
        Private Sub OnOrdersReportRequest_NewOperationCompleted(ByVal arg As Object)
            If (Not (Me.OrdersReportRequest_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent OrdersReportRequest_NewCompleted(Me, New OrdersReportRequest_NewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same argument shape as the order report calls, but addressed to the TradesReportRequest
        ''' operation and SOAPAction.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brokerservice.example/TradesReportRequest", RequestNamespace:="http://brokerservice.example/", ResponseNamespace:="http://brokerservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TradesReportRequest(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("TradesReportRequest", New Object() {p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress})
            ' Overwrites the caller's flag with the server's value. Whatever the caller passed is
            ' lost once the call returns.
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub TradesReportRequestAsync(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            Me.TradesReportRequestAsync(p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress, Nothing)
        End Sub

        ''' <summary>
        ''' The flag passed here only goes into the request; the flag in the reply travels back in
        ''' the event's Results.
        ''' </summary>
        Public Overloads Sub TradesReportRequestAsync(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.TradesReportRequestOperationCompleted Is Nothing) Then
                Me.TradesReportRequestOperationCompleted = AddressOf Me.OnTradesReportRequestOperationCompleted
            End If
            Me.InvokeAsync("TradesReportRequest", New Object() {p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress}, Me.TradesReportRequestOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Fires TradesReportRequestCompleted with the raw results; callers read the byte array and
        ''' flag from the args type built here.
        ''' </summary>
        Private Sub OnTradesReportRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.TradesReportRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TradesReportRequestCompleted(Me, New TradesReportRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same signature and argument order as TradesReportRequest, under the
        ''' TradesReportRequest_New operation name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brokerservice.example/TradesReportRequest_New", RequestNamespace:="http://brokerservice.example/", ResponseNamespace:="http://brokerservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TradesReportRequest_New(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Both the string name and the SOAPAction in the attribute above identify the
            ' operation. Changing one without the other sends a request the service may route
            ' differently.
            Dim results() As Object = Me.Invoke("TradesReportRequest_New", New Object() {p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress})
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub TradesReportRequest_NewAsync(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            Me.TradesReportRequest_NewAsync(p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress, Nothing)
        End Sub

        ''' <summary>
        ''' Has the same six-parameter shape as the other report overloads, and the cached delegate
        ''' is created on first use.
        ''' </summary>
        Public Overloads Sub TradesReportRequest_NewAsync(ByVal p_sClientCode As String, ByVal p_lStartExchTime As Integer, ByVal p_lEndExchTime As Integer, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.TradesReportRequest_NewOperationCompleted Is Nothing) Then
                Me.TradesReportRequest_NewOperationCompleted = AddressOf Me.OnTradesReportRequest_NewOperationCompleted
            End If
            Me.InvokeAsync("TradesReportRequest_New", New Object() {p_sClientCode, p_lStartExchTime, p_lEndExchTime, p_ConnectionType, bIsCompress}, Me.TradesReportRequest_NewOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raised for TradesReportRequest_New replies only.
        ''' </summary>
        Private Sub OnTradesReportRequest_NewOperationCompleted(ByVal arg As Object)
            If (Not (Me.TradesReportRequest_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TradesReportRequest_NewCompleted(Me, New TradesReportRequest_NewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Here the request payload itself is a byte array, sent as base64 text. Its layout is
        ''' defined by whatever builds BytesRes, not by this class.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brokerservice.example/TickDataRequest", RequestNamespace:="http://brokerservice.example/", ResponseNamespace:="http://brokerservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TickDataRequest(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' BytesRes is passed by reference into the argument array. Changing its contents after
            ' this call starts but before serialisation finishes would change what is sent.
            Dim results() As Object = Me.Invoke("TickDataRequest", New Object() {BytesRes, p_ConnectionType, bIsCompress})
            bIsCompress = CType(results(1),Boolean)
            ' The reply is another byte array, accompanied by the compression flag at index 1.
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub TickDataRequestAsync(ByVal BytesRes() As Byte, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            Me.TickDataRequestAsync(BytesRes, p_ConnectionType, bIsCompress, Nothing)
        End Sub

        ''' <summary>
        ''' The asynchronous request serialises BytesRes later, on the base class's own schedule.
        ''' The caller should not change the array until the completed event fires.
        ''' </summary>
        Public Overloads Sub TickDataRequestAsync(ByVal BytesRes() As Byte, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.TickDataRequestOperationCompleted Is Nothing) Then
                Me.TickDataRequestOperationCompleted = AddressOf Me.OnTickDataRequestOperationCompleted
            End If
            Me.InvokeAsync("TickDataRequest", New Object() {BytesRes, p_ConnectionType, bIsCompress}, Me.TickDataRequestOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raised with the tick-data reply bytes and the returned flag in Results.
        ''' </summary>
        Private Sub OnTickDataRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.TickDataRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TickDataRequestCompleted(Me, New TickDataRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes a client code and a margin value as strings. Unlike the other calls, the reply is
        ''' deserialised into a System.Data.DataSet carrying its own schema and rows.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brokerservice.example/AvailableMargin", RequestNamespace:="http://brokerservice.example/", ResponseNamespace:="http://brokerservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AvailableMargin(ByVal sClientCode As String, ByVal sMargin As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("AvailableMargin", New Object() {sClientCode, sMargin})
            ' A reply that does not contain a DataSet yields Nothing or an invalid-cast error
            ' here, not an empty DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function

        Public Overloads Sub AvailableMarginAsync(ByVal sClientCode As String, ByVal sMargin As String)
            Me.AvailableMarginAsync(sClientCode, sMargin, Nothing)
        End Sub

        ''' <summary>
        ''' Has no compression flag and no ByRef parameter, so the event's Results holds only the
        ''' DataSet at index 0.
        ''' </summary>
        Public Overloads Sub AvailableMarginAsync(ByVal sClientCode As String, ByVal sMargin As String, ByVal userState As Object)
            If (Me.AvailableMarginOperationCompleted Is Nothing) Then
                Me.AvailableMarginOperationCompleted = AddressOf Me.OnAvailableMarginOperationCompleted
            End If
            Me.InvokeAsync("AvailableMargin", New Object() {sClientCode, sMargin}, Me.AvailableMarginOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raised with the DataSet reply for AvailableMarginAsync calls.
        ''' </summary>
        Private Sub OnAvailableMarginOperationCompleted(ByVal arg As Object)
            If (Not (Me.AvailableMarginCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AvailableMarginCompleted(Me, New AvailableMarginCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same two string inputs as AvailableMargin, but the reply comes back as a base64 byte
        ''' array instead of a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brokerservice.example/AvailableMargin_New", RequestNamespace:="http://brokerservice.example/", ResponseNamespace:="http://brokerservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AvailableMargin_New(ByVal sClientCode As String, ByVal sMargin As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("AvailableMargin_New", New Object() {sClientCode, sMargin})
            ' Results has a single element because this operation declares no ByRef parameters.
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub AvailableMargin_NewAsync(ByVal sClientCode As String, ByVal sMargin As String)
            Me.AvailableMargin_NewAsync(sClientCode, sMargin, Nothing)
        End Sub

        ''' <summary>
        ''' Like its DataSet sibling, this overload sends only the two strings plus the caller's
        ''' state.
        ''' </summary>
        Public Overloads Sub AvailableMargin_NewAsync(ByVal sClientCode As String, ByVal sMargin As String, ByVal userState As Object)
            If (Me.AvailableMargin_NewOperationCompleted Is Nothing) Then
                Me.AvailableMargin_NewOperationCompleted = AddressOf Me.OnAvailableMargin_NewOperationCompleted
            End If
            Me.InvokeAsync("AvailableMargin_New", New Object() {sClientCode, sMargin}, Me.AvailableMargin_NewOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raised with the byte-array reply for AvailableMargin_NewAsync calls.
        ''' </summary>
        Private Sub OnAvailableMargin_NewOperationCompleted(ByVal arg As Object)
            If (Not (Me.AvailableMargin_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AvailableMargin_NewCompleted(Me, New AvailableMargin_NewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends a 64-bit scrip code and two single characters, and gets a plain string back rather
        ''' than bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brokerservice.example/GetScripDetail", RequestNamespace:="http://brokerservice.example/", ResponseNamespace:="http://brokerservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetScripDetail(ByVal lScripCode As Long, ByVal cExch As Char, ByVal cExchType As Char) As String
            Dim results() As Object = Me.Invoke("GetScripDetail", New Object() {lScripCode, cExch, cExchType})
            ' The reply string is returned as is; Nothing is possible when the response element is
            ' missing.
            Return CType(results(0),String)
        End Function

        Public Overloads Sub GetScripDetailAsync(ByVal lScripCode As Long, ByVal cExch As Char, ByVal cExchType As Char)
            Me.GetScripDetailAsync(lScripCode, cExch, cExchType, Nothing)
        End Sub

        ''' <summary>
        ''' The Long and Char values are boxed into the object array, and the serialiser converts
        ''' them using each parameter's declared type.
        ''' </summary>
        Public Overloads Sub GetScripDetailAsync(ByVal lScripCode As Long, ByVal cExch As Char, ByVal cExchType As Char, ByVal userState As Object)
            If (Me.GetScripDetailOperationCompleted Is Nothing) Then
                Me.GetScripDetailOperationCompleted = AddressOf Me.OnGetScripDetailOperationCompleted
            End If
            Me.InvokeAsync("GetScripDetail", New Object() {lScripCode, cExch, cExchType}, Me.GetScripDetailOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raised with the string reply for GetScripDetailAsync calls.
        ''' </summary>
        Private Sub OnGetScripDetailOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetScripDetailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetScripDetailCompleted(Me, New GetScripDetailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Adds a connection type to the three GetScripDetail inputs. The reply is still a single
        ''' string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brokerservice.example/GetScripDetailNew", RequestNamespace:="http://brokerservice.example/", ResponseNamespace:="http://brokerservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetScripDetailNew(ByVal lScripCode As Long, ByVal cExch As Char, ByVal cExchType As Char, ByVal ConnectionType As ClientConnectionTypes) As String
            ' Four values are sent in the signature's order. The connection type goes last,
            ' matching its position as the fourth parameter.
            Dim results() As Object = Me.Invoke("GetScripDetailNew", New Object() {lScripCode, cExch, cExchType, ConnectionType})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub GetScripDetailNewAsync(ByVal lScripCode As Long, ByVal cExch As Char, ByVal cExchType As Char, ByVal ConnectionType As ClientConnectionTypes)
            Me.GetScripDetailNewAsync(lScripCode, cExch, cExchType, ConnectionType, Nothing)
        End Sub

        ''' <summary>
        ''' Uses its own delegate field, separate from the one for GetScripDetail.
        ''' </summary>
        Public Overloads Sub GetScripDetailNewAsync(ByVal lScripCode As Long, ByVal cExch As Char, ByVal cExchType As Char, ByVal ConnectionType As ClientConnectionTypes, ByVal userState As Object)
            If (Me.GetScripDetailNewOperationCompleted Is Nothing) Then
                Me.GetScripDetailNewOperationCompleted = AddressOf Me.OnGetScripDetailNewOperationCompleted
            End If
            Me.InvokeAsync("GetScripDetailNew", New Object() {lScripCode, cExch, cExchType, ConnectionType}, Me.GetScripDetailNewOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raised for GetScripDetailNew replies only.
        ''' </summary>
        Private Sub OnGetScripDetailNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetScripDetailNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetScripDetailNewCompleted(Me, New GetScripDetailNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same signature as GetScripDetailNew, but sent under the GetScripDetailNew1 operation
        ''' name and SOAPAction.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brokerservice.example/GetScripDetailNew1", RequestNamespace:="http://brokerservice.example/", ResponseNamespace:="http://brokerservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetScripDetailNew1(ByVal lScripCode As Long, ByVal cExch As Char, ByVal cExchType As Char, ByVal ConnectionType As ClientConnectionTypes) As String
            ' Only the operation name distinguishes this request from the GetScripDetailNew one on
            ' the client side.
            Dim results() As Object = Me.Invoke("GetScripDetailNew1", New Object() {lScripCode, cExch, cExchType, ConnectionType})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub GetScripDetailNew1Async(ByVal lScripCode As Long, ByVal cExch As Char, ByVal cExchType As Char, ByVal ConnectionType As ClientConnectionTypes)
            Me.GetScripDetailNew1Async(lScripCode, cExch, cExchType, ConnectionType, Nothing)
        End Sub

        ''' <summary>
        ''' Has the same parameter order as the blocking GetScripDetailNew1.
        ''' </summary>
        Public Overloads Sub GetScripDetailNew1Async(ByVal lScripCode As Long, ByVal cExch As Char, ByVal cExchType As Char, ByVal ConnectionType As ClientConnectionTypes, ByVal userState As Object)
            If (Me.GetScripDetailNew1OperationCompleted Is Nothing) Then
                Me.GetScripDetailNew1OperationCompleted = AddressOf Me.OnGetScripDetailNew1OperationCompleted
            End If
            Me.InvokeAsync("GetScripDetailNew1", New Object() {lScripCode, cExch, cExchType, ConnectionType}, Me.GetScripDetailNew1OperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raised for GetScripDetailNew1 replies only.
        ''' </summary>
        Private Sub OnGetScripDetailNew1OperationCompleted(ByVal arg As Object)
            If (Not (Me.GetScripDetailNew1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetScripDetailNew1Completed(Me, New GetScripDetailNew1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same shape as TickDataRequest: a base64 byte array goes in, and a byte array plus the
        ''' ByRef compression flag come back.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brokerservice.example/EODRequest", RequestNamespace:="http://brokerservice.example/", ResponseNamespace:="http://brokerservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EODRequest(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("EODRequest", New Object() {BytesRes, p_ConnectionType, bIsCompress})
            ' The flag the server returns replaces the caller's value before the bytes are handed
            ' back.
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub EODRequestAsync(ByVal BytesRes() As Byte, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            Me.EODRequestAsync(BytesRes, p_ConnectionType, bIsCompress, Nothing)
        End Sub

        ''' <summary>
        ''' As with TickDataRequestAsync, BytesRes is read when the request is serialised, so it
        ''' should stay unchanged until completion.
        ''' </summary>
        Public Overloads Sub EODRequestAsync(ByVal BytesRes() As Byte, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.EODRequestOperationCompleted Is Nothing) Then
                Me.EODRequestOperationCompleted = AddressOf Me.OnEODRequestOperationCompleted
            End If
            Me.InvokeAsync("EODRequest", New Object() {BytesRes, p_ConnectionType, bIsCompress}, Me.EODRequestOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raised with the reply bytes and returned flag for EODRequestAsync calls.
        ''' </summary>
        Private Sub OnEODRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.EODRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent EODRequestCompleted(Me, New EODRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends a 64-bit scrip code, a day count, exchange and exchange-type strings, a connection
        ''' type and the compression flag.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brokerservice.example/GetLastIntraDayChart", RequestNamespace:="http://brokerservice.example/", ResponseNamespace:="http://brokerservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLastIntraDayChart(ByVal p_lScripCode As Long, ByVal p_Day As Integer, ByVal p_sExch As String, ByVal p_sExchType As String, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Six values go out, but the response carries only the return value and the one ByRef
            ' flag. The flag therefore sits at index 1 of results, not index 6.
            Dim results() As Object = Me.Invoke("GetLastIntraDayChart", New Object() {p_lScripCode, p_Day, p_sExch, p_sExchType, p_ConnectionType, bIsCompress})
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub GetLastIntraDayChartAsync(ByVal p_lScripCode As Long, ByVal p_Day As Integer, ByVal p_sExch As String, ByVal p_sExchType As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            Me.GetLastIntraDayChartAsync(p_lScripCode, p_Day, p_sExch, p_sExchType, p_ConnectionType, bIsCompress, Nothing)
        End Sub

        ''' <summary>
        ''' Here p_sExch and p_sExchType are strings, whereas GetScripDetail takes the same kind of
        ''' inputs as Char. Callers moving between the two must convert.
        ''' </summary>
        Public Overloads Sub GetLastIntraDayChartAsync(ByVal p_lScripCode As Long, ByVal p_Day As Integer, ByVal p_sExch As String, ByVal p_sExchType As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.GetLastIntraDayChartOperationCompleted Is Nothing) Then
                Me.GetLastIntraDayChartOperationCompleted = AddressOf Me.OnGetLastIntraDayChartOperationCompleted
            End If
            Me.InvokeAsync("GetLastIntraDayChart", New Object() {p_lScripCode, p_Day, p_sExch, p_sExchType, p_ConnectionType, bIsCompress}, Me.GetLastIntraDayChartOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raised with the chart bytes and returned flag for GetLastIntraDayChartAsync calls.
        ''' </summary>
        Private Sub OnGetLastIntraDayChartOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLastIntraDayChartCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLastIntraDayChartCompleted(Me, New GetLastIntraDayChartCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same signature and order as GetLastIntraDayChart, under the GetLastIntraDayChartNew
        ''' operation name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brokerservice.example/GetLastIntraDayChartNew", RequestNamespace:="http://brokerservice.example/", ResponseNamespace:="http://brokerservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLastIntraDayChartNew(ByVal p_lScripCode As Long, ByVal p_Day As Integer, ByVal p_sExch As String, ByVal p_sExchType As String, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("GetLastIntraDayChartNew", New Object() {p_lScripCode, p_Day, p_sExch, p_sExchType, p_ConnectionType, bIsCompress})
            ' As in the other ByRef calls, the server's flag is written back before the bytes are
            ' returned.
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub GetLastIntraDayChartNewAsync(ByVal p_lScripCode As Long, ByVal p_Day As Integer, ByVal p_sExch As String, ByVal p_sExchType As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            Me.GetLastIntraDayChartNewAsync(p_lScripCode, p_Day, p_sExch, p_sExchType, p_ConnectionType, bIsCompress, Nothing)
        End Sub

        ''' <summary>
        ''' Reuses its cached completion delegate after the first call.
        ''' </summary>
        Public Overloads Sub GetLastIntraDayChartNewAsync(ByVal p_lScripCode As Long, ByVal p_Day As Integer, ByVal p_sExch As String, ByVal p_sExchType As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.GetLastIntraDayChartNewOperationCompleted Is Nothing) Then
                Me.GetLastIntraDayChartNewOperationCompleted = AddressOf Me.OnGetLastIntraDayChartNewOperationCompleted
            End If
            Me.InvokeAsync("GetLastIntraDayChartNew", New Object() {p_lScripCode, p_Day, p_sExch, p_sExchType, p_ConnectionType, bIsCompress}, Me.GetLastIntraDayChartNewOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raised for GetLastIntraDayChartNew replies only.
        ''' </summary>
        Private Sub OnGetLastIntraDayChartNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLastIntraDayChartNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLastIntraDayChartNewCompleted(Me, New GetLastIntraDayChartNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Keyed by a manager code rather than a client code. Otherwise it has the same three-value
        ''' shape as HoldingRequest.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brokerservice.example/OrderRequestForAllClient", RequestNamespace:="http://brokerservice.example/", ResponseNamespace:="http://brokerservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OrderRequestForAllClient(ByVal p_sManagerCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("OrderRequestForAllClient", New Object() {p_sManagerCode, p_ConnectionType, bIsCompress})
            ' The returned flag replaces the caller's bIsCompress value.
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub OrderRequestForAllClientAsync(ByVal p_sManagerCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            Me.OrderRequestForAllClientAsync(p_sManagerCode, p_ConnectionType, bIsCompress, Nothing)
        End Sub

        ''' <summary>
        ''' The manager code, connection type and flag are sent in that order, with the caller's
        ''' state kept for the event.
        ''' </summary>
        Public Overloads Sub OrderRequestForAllClientAsync(ByVal p_sManagerCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.OrderRequestForAllClientOperationCompleted Is Nothing) Then
                Me.OrderRequestForAllClientOperationCompleted = AddressOf Me.OnOrderRequestForAllClientOperationCompleted
            End If
            Me.InvokeAsync("OrderRequestForAllClient", New Object() {p_sManagerCode, p_ConnectionType, bIsCompress}, Me.OrderRequestForAllClientOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raised with the reply bytes for OrderRequestForAllClientAsync calls.
        ''' </summary>
        Private Sub OnOrderRequestForAllClientOperationCompleted(ByVal arg As Object)
            If (Not (Me.OrderRequestForAllClientCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent OrderRequestForAllClientCompleted(Me, New OrderRequestForAllClientCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same manager-code inputs as OrderRequestForAllClient, addressed to the
        ''' TradeReqForAllClient operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brokerservice.example/TradeReqForAllClient", RequestNamespace:="http://brokerservice.example/", ResponseNamespace:="http://brokerservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TradeReqForAllClient(ByVal p_sManagerCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("TradeReqForAllClient", New Object() {p_sManagerCode, p_ConnectionType, bIsCompress})
            ' Index 1 again holds the ByRef flag echoed by the service.
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub TradeReqForAllClientAsync(ByVal p_sManagerCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            Me.TradeReqForAllClientAsync(p_sManagerCode, p_ConnectionType, bIsCompress, Nothing)
        End Sub

        ''' <summary>
        ''' Only the outgoing flag is sent; the returned one comes back through the event.
        ''' </summary>
        Public Overloads Sub TradeReqForAllClientAsync(ByVal p_sManagerCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.TradeReqForAllClientOperationCompleted Is Nothing) Then
                Me.TradeReqForAllClientOperationCompleted = AddressOf Me.OnTradeReqForAllClientOperationCompleted
            End If
            Me.InvokeAsync("TradeReqForAllClient", New Object() {p_sManagerCode, p_ConnectionType, bIsCompress}, Me.TradeReqForAllClientOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raised for TradeReqForAllClient replies only.
        ''' </summary>
        Private Sub OnTradeReqForAllClientOperationCompleted(ByVal arg As Object)
            If (Not (Me.TradeReqForAllClientCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TradeReqForAllClientCompleted(Me, New TradeReqForAllClientCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same signature as TradeReqForAllClient, under the TradeReqForAllClient_New operation
        ''' name and SOAPAction.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brokerservice.example/TradeReqForAllClient_New", RequestNamespace:="http://brokerservice.example/", ResponseNamespace:="http://brokerservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TradeReqForAllClient_New(ByVal p_sManagerCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The method-name string must match this method exactly, including the underscore, for
            ' Invoke to find its metadata.
            Dim results() As Object = Me.Invoke("TradeReqForAllClient_New", New Object() {p_sManagerCode, p_ConnectionType, bIsCompress})
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub TradeReqForAllClient_NewAsync(ByVal p_sManagerCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            Me.TradeReqForAllClient_NewAsync(p_sManagerCode, p_ConnectionType, bIsCompress, Nothing)
        End Sub

        ''' <summary>
        ''' Has its own delegate field and event, separate from TradeReqForAllClient.
        ''' </summary>
        Public Overloads Sub TradeReqForAllClient_NewAsync(ByVal p_sManagerCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.TradeReqForAllClient_NewOperationCompleted Is Nothing) Then
                Me.TradeReqForAllClient_NewOperationCompleted = AddressOf Me.OnTradeReqForAllClient_NewOperationCompleted
            End If
            Me.InvokeAsync("TradeReqForAllClient_New", New Object() {p_sManagerCode, p_ConnectionType, bIsCompress}, Me.TradeReqForAllClient_NewOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raised for TradeReqForAllClient_New replies only.
        ''' </summary>
        Private Sub OnTradeReqForAllClient_NewOperationCompleted(ByVal arg As Object)
            If (Not (Me.TradeReqForAllClient_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TradeReqForAllClient_NewCompleted(Me, New TradeReqForAllClient_NewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends a client code, an order request code and four 64-bit identifiers or amounts. It
        ''' has no ByRef flag, so the reply is only the byte array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brokerservice.example/GetOrderInformation", RequestNamespace:="http://brokerservice.example/", ResponseNamespace:="http://brokerservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetOrderInformation(ByVal p_sClientCode As String, ByVal p_sOrderReqCode As String, ByVal p_lBrokerOrderID As Long, ByVal p_lLocalOrderID As Long, ByVal p_lScripCode As Long, ByVal p_lQty As Long) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The six values must stay in signature order. Swapping two of the Long arguments
            ' would still serialise without error but send the wrong fields.
            Dim results() As Object = Me.Invoke("GetOrderInformation", New Object() {p_sClientCode, p_sOrderReqCode, p_lBrokerOrderID, p_lLocalOrderID, p_lScripCode, p_lQty})
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub GetOrderInformationAsync(ByVal p_sClientCode As String, ByVal p_sOrderReqCode As String, ByVal p_lBrokerOrderID As Long, ByVal p_lLocalOrderID As Long, ByVal p_lScripCode As Long, ByVal p_lQty As Long)
            Me.GetOrderInformationAsync(p_sClientCode, p_sOrderReqCode, p_lBrokerOrderID, p_lLocalOrderID, p_lScripCode, p_lQty, Nothing)
        End Sub

        ''' <summary>
        ''' The seven-parameter overload carries the caller's state through to
        ''' GetOrderInformationCompleted.
        ''' </summary>
        Public Overloads Sub GetOrderInformationAsync(ByVal p_sClientCode As String, ByVal p_sOrderReqCode As String, ByVal p_lBrokerOrderID As Long, ByVal p_lLocalOrderID As Long, ByVal p_lScripCode As Long, ByVal p_lQty As Long, ByVal userState As Object)
            If (Me.GetOrderInformationOperationCompleted Is Nothing) Then
                Me.GetOrderInformationOperationCompleted = AddressOf Me.OnGetOrderInformationOperationCompleted
            End If
            Me.InvokeAsync("GetOrderInformation", New Object() {p_sClientCode, p_sOrderReqCode, p_lBrokerOrderID, p_lLocalOrderID, p_lScripCode, p_lQty}, Me.GetOrderInformationOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raised with the reply bytes for GetOrderInformationAsync calls.
        ''' </summary>
        Private Sub OnGetOrderInformationOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetOrderInformationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetOrderInformationCompleted(Me, New GetOrderInformationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Extends GetOrderInformation with a Byte, sent as an unsigned value from 0 to 255, and a
        ''' Double rate.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brokerservice.example/GetOrderInformationNew", RequestNamespace:="http://brokerservice.example/", ResponseNamespace:="http://brokerservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetOrderInformationNew(ByVal p_sClientCode As String, ByVal p_sOrderReqCode As String, ByVal p_lBrokerOrderID As Long, ByVal p_lLocalOrderID As Long, ByVal p_lScripCode As Long, ByVal p_lQty As Long, ByVal p_BuySell As Byte, ByVal p_dRate As Double) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The eight values map positionally onto the wrapped request element, with the Byte
            ' and Double last.
            Dim results() As Object = Me.Invoke("GetOrderInformationNew", New Object() {p_sClientCode, p_sOrderReqCode, p_lBrokerOrderID, p_lLocalOrderID, p_lScripCode, p_lQty, p_BuySell, p_dRate})
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub GetOrderInformationNewAsync(ByVal p_sClientCode As String, ByVal p_sOrderReqCode As String, ByVal p_lBrokerOrderID As Long, ByVal p_lLocalOrderID As Long, ByVal p_lScripCode As Long, ByVal p_lQty As Long, ByVal p_BuySell As Byte, ByVal p_dRate As Double)
            Me.GetOrderInformationNewAsync(p_sClientCode, p_sOrderReqCode, p_lBrokerOrderID, p_lLocalOrderID, p_lScripCode, p_lQty, p_BuySell, p_dRate, Nothing)
        End Sub

        ''' <summary>
        ''' The nine-parameter overload keeps the blocking form's order, then adds userState.
        ''' </summary>
        Public Overloads Sub GetOrderInformationNewAsync(ByVal p_sClientCode As String, ByVal p_sOrderReqCode As String, ByVal p_lBrokerOrderID As Long, ByVal p_lLocalOrderID As Long, ByVal p_lScripCode As Long, ByVal p_lQty As Long, ByVal p_BuySell As Byte, ByVal p_dRate As Double, ByVal userState As Object)
            If (Me.GetOrderInformationNewOperationCompleted Is Nothing) Then
                Me.GetOrderInformationNewOperationCompleted = AddressOf Me.OnGetOrderInformationNewOperationCompleted
            End If
            Me.InvokeAsync("GetOrderInformationNew", New Object() {p_sClientCode, p_sOrderReqCode, p_lBrokerOrderID, p_lLocalOrderID, p_lScripCode, p_lQty, p_BuySell, p_dRate}, Me.GetOrderInformationNewOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raised for GetOrderInformationNew replies only.
        ''' </summary>
        Private Sub OnGetOrderInformationNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetOrderInformationNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetOrderInformationNewCompleted(Me, New GetOrderInformationNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes a client code and one 64-bit exchange order identifier, and returns the reply as
        ''' bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brokerservice.example/GetTradeConfirmation", RequestNamespace:="http://brokerservice.example/", ResponseNamespace:="http://brokerservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTradeConfirmation(ByVal p_sClientCode As String, ByVal p_lExchOrderID As Long) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("GetTradeConfirmation", New Object() {p_sClientCode, p_lExchOrderID})
            ' Results has one element because the operation declares no ByRef parameters.
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub GetTradeConfirmationAsync(ByVal p_sClientCode As String, ByVal p_lExchOrderID As Long)
            Me.GetTradeConfirmationAsync(p_sClientCode, p_lExchOrderID, Nothing)
        End Sub

        ''' <summary>
        ''' Sends the two values plus the caller's state for the completed event.
        ''' </summary>
        Public Overloads Sub GetTradeConfirmationAsync(ByVal p_sClientCode As String, ByVal p_lExchOrderID As Long, ByVal userState As Object)
            If (Me.GetTradeConfirmationOperationCompleted Is Nothing) Then
                Me.GetTradeConfirmationOperationCompleted = AddressOf Me.OnGetTradeConfirmationOperationCompleted
            End If
            Me.InvokeAsync("GetTradeConfirmation", New Object() {p_sClientCode, p_lExchOrderID}, Me.GetTradeConfirmationOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raised with the reply bytes for GetTradeConfirmationAsync calls.
        ''' </summary>
        Private Sub OnGetTradeConfirmationOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTradeConfirmationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTradeConfirmationCompleted(Me, New GetTradeConfirmationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends a client code, two 64-bit identifiers and a single Char order type, and returns
        ''' bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brokerservice.example/GetOrderConfirmationForMobile", RequestNamespace:="http://brokerservice.example/", ResponseNamespace:="http://brokerservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetOrderConfirmationForMobile(ByVal p_sClientCode As String, ByVal p_lScripCode As Long, ByVal p_lOrderID As Long, ByVal p_cOrderType As Char) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The Char travels as the serialiser's character form, so the service must expect that
            ' representation for p_cOrderType.
            Dim results() As Object = Me.Invoke("GetOrderConfirmationForMobile", New Object() {p_sClientCode, p_lScripCode, p_lOrderID, p_cOrderType})
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub GetOrderConfirmationForMobileAsync(ByVal p_sClientCode As String, ByVal p_lScripCode As Long, ByVal p_lOrderID As Long, ByVal p_cOrderType As Char)
            Me.GetOrderConfirmationForMobileAsync(p_sClientCode, p_lScripCode, p_lOrderID, p_cOrderType, Nothing)
        End Sub

        ''' <summary>
        ''' The five-parameter overload passes the Char through unchanged to the asynchronous
        ''' request.
        ''' </summary>
        Public Overloads Sub GetOrderConfirmationForMobileAsync(ByVal p_sClientCode As String, ByVal p_lScripCode As Long, ByVal p_lOrderID As Long, ByVal p_cOrderType As Char, ByVal userState As Object)
            If (Me.GetOrderConfirmationForMobileOperationCompleted Is Nothing) Then
                Me.GetOrderConfirmationForMobileOperationCompleted = AddressOf Me.OnGetOrderConfirmationForMobileOperationCompleted
            End If
            Me.InvokeAsync("GetOrderConfirmationForMobile", New Object() {p_sClientCode, p_lScripCode, p_lOrderID, p_cOrderType}, Me.GetOrderConfirmationForMobileOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raised for GetOrderConfirmationForMobile replies only.
        ''' </summary>
        Private Sub OnGetOrderConfirmationForMobileOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetOrderConfirmationForMobileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetOrderConfirmationForMobileCompleted(Me, New GetOrderConfirmationForMobileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends one string and returns one string; neither side uses base64.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brokerservice.example/GetVSAT_BlockRequest", RequestNamespace:="http://brokerservice.example/", ResponseNamespace:="http://brokerservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetVSAT_BlockRequest(ByVal p_sLocalIP As String) As String
            Dim results() As Object = Me.Invoke("GetVSAT_BlockRequest", New Object() {p_sLocalIP})
            ' Nothing comes back when the reply element is absent, so callers should not assume a
            ' non-empty string.
            Return CType(results(0),String)
        End Function

        Public Overloads Sub GetVSAT_BlockRequestAsync(ByVal p_sLocalIP As String)
            Me.GetVSAT_BlockRequestAsync(p_sLocalIP, Nothing)
        End Sub

        ''' <summary>
        ''' Passes the single string and the caller's state.
        ''' </summary>
        Public Overloads Sub GetVSAT_BlockRequestAsync(ByVal p_sLocalIP As String, ByVal userState As Object)
            If (Me.GetVSAT_BlockRequestOperationCompleted Is Nothing) Then
                Me.GetVSAT_BlockRequestOperationCompleted = AddressOf Me.OnGetVSAT_BlockRequestOperationCompleted
            End If
            Me.InvokeAsync("GetVSAT_BlockRequest", New Object() {p_sLocalIP}, Me.GetVSAT_BlockRequestOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raised with the string reply for GetVSAT_BlockRequestAsync calls.
        ''' </summary>
        Private Sub OnGetVSAT_BlockRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetVSAT_BlockRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetVSAT_BlockRequestCompleted(Me, New GetVSAT_BlockRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Cancels the pending asynchronous call that was started with this same userState object.
        ''' That call's completed event then fires with Cancelled set to True instead of carrying a
        ''' result. Calls made through the blocking methods are not affected.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub

        ''' <summary>
        ''' Treats an endpoint as local only when its host is localhost, compared
        ''' case-insensitively, and its port is 1024 or higher. Example: localhost on port 8080
        ''' returns True, but localhost on the default port 80 returns False, as does any other host
        ''' on port 8080.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A missing URL is reported as not local. The emptiness test compares references, so
            ' it matches String.Empty itself rather than every zero-length string.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' Any non-empty value must be an absolute URI, because the System.Uri constructor
            ' throws UriFormatException for relative or malformed text.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Port comes from the URI, so a URL without an explicit port reports its scheme's
            ' default port, such as 80 for http or 443 for https, and fails the 1024 test.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class

End Namespace
