' Calls a remote SOAP web service for placing, modifying and cancelling orders and for client,
' holding, NAV and margin lookups, acting as a typed client over SoapHttpClientProtocol. Each
' remote operation appears in three forms. A blocking function passes its arguments to Invoke and
' casts the first result. Two Async overloads hand the same argument array to InvokeAsync with a
' per-operation cached callback, and a private handler turns that completion into a typed event.
' The constructor takes the endpoint from application settings, and the shadowed Url and
' UseDefaultCredentials properties share one flag that decides whether default credentials are
' dropped when the endpoint moves off a local host. Handlers must be attached before an Async call
' starts, because a completion with no subscriber is discarded.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MFWeb
    
    ''' <summary>
    ''' The binding name ties this class to the ServiceSoap binding of the service description.
    ''' DebuggerStepThrough makes the debugger step over these members. Inheriting
    ''' SoapHttpClientProtocol supplies Invoke, InvokeAsync, CancelAsync, Url, credentials and
    ''' timeout handling, which all members below rely on.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Cached completion callback for GetOrderBookAsync. It stays Nothing until the first async
        ''' call creates it, and is then reused for the life of the instance. Each other
        ''' OperationCompleted field below follows the same lazy pattern for its own operation.
        ''' </summary>
        Private GetOrderBookOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback reused by every GetOrderBookNewAsync call on this instance; it is kept apart
        ''' from the GetOrderBook one so the two completions raise different events.
        ''' </summary>
        Private GetOrderBookNewOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for UpdateInsertAsync, created on its first use.
        ''' </summary>
        Private UpdateInsertOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for PlaceOrderMFAsync, created on its first use.
        ''' </summary>
        Private PlaceOrderMFOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for TLSecurityQuestionAsync; it routes completions to the DataSet-returning
        ''' event.
        ''' </summary>
        Private TLSecurityQuestionOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for TLSecurityCheckAsync, created on its first use.
        ''' </summary>
        Private TLSecurityCheckOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for GetClientDPInfoAsync, created on its first use.
        ''' </summary>
        Private GetClientDPInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for GetHoldingReportAsync, created on its first use.
        ''' </summary>
        Private GetHoldingReportOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for PlaceOrder_Demat_PhysicalBSEAsync, created on its first use.
        ''' </summary>
        Private PlaceOrder_Demat_PhysicalBSEOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for PlaceOrder_Demat_PhysicalNSEAsync, the operation with the longest argument
        ''' list.
        ''' </summary>
        Private PlaceOrder_Demat_PhysicalNSEOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for PlaceOrder_NewAsync, created on its first use.
        ''' </summary>
        Private PlaceOrder_NewOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for PlaceOrder_New_V2Async; it is separate from PlaceOrder_New so each raises
        ''' its own event.
        ''' </summary>
        Private PlaceOrder_New_V2OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for PlaceOrderAsync, created on its first use.
        ''' </summary>
        Private PlaceOrderOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for PlaceOrderNSE_MF_NewAsync, created on its first use.
        ''' </summary>
        Private PlaceOrderNSE_MF_NewOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for PlaceOrderNSE_MF_New_V2Async, created on its first use.
        ''' </summary>
        Private PlaceOrderNSE_MF_New_V2OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for PlaceOrderNSE_MF_JO_ASAsync, created on its first use.
        ''' </summary>
        Private PlaceOrderNSE_MF_JO_ASOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for PlaceOrderNSE_MFAsync, created on its first use.
        ''' </summary>
        Private PlaceOrderNSE_MFOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for ModifyOrderMFAsync, created on its first use.
        ''' </summary>
        Private ModifyOrderMFOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for CancelOrderMFAsync, created on its first use.
        ''' </summary>
        Private CancelOrderMFOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for CancelRejectedByExchOrderAsync, created on its first use.
        ''' </summary>
        Private CancelRejectedByExchOrderOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for GetpendingOrdersAsync, created on its first use.
        ''' </summary>
        Private GetpendingOrdersOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for GetExchConfirmationAsync; it routes completions to the event whose result
        ''' is an XmlElement.
        ''' </summary>
        Private GetExchConfirmationOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for GetClientInfoAsync, created on its first use.
        ''' </summary>
        Private GetClientInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for GetOrdersForDealerAsync, created on its first use.
        ''' </summary>
        Private GetOrdersForDealerOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for MFActivityAsync, created on its first use.
        ''' </summary>
        Private MFActivityOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for GetSchemeNavAsync, created on its first use.
        ''' </summary>
        Private GetSchemeNavOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for GetRMSMarginDetailsAsync, created on its first use.
        ''' </summary>
        Private GetRMSMarginDetailsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True when default credentials are a caller's decision, or when the proxy started on a
        ''' non-local endpoint. False only when the constructor switched them on automatically for a
        ''' local endpoint. Only in that False state does the Url setter clear them again.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Points the proxy at the endpoint stored in application settings and sets up credentials.
        ''' For a local endpoint, default credentials are switched on but marked as automatic, so a
        ''' later move to a remote URL turns them off again. For any other endpoint the flag is set
        ''' to True, so later URL changes leave credentials alone.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' The setting is read once, here, so editing it later does not move an existing
            ' instance. The assignment goes through the shadowed Url setter, whose clearing rule
            ' depends on the previous base Url and on the flag, which is still False at this
            ' point.
            Me.Url = My.MySettings.Default.MarketWatch_MFWeb_Service
            ' The same local test the Url setter uses. It throws if the configured value is not an
            ' absolute URI, so a bad setting fails at construction.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This assignment goes through the shadowed property, which also sets the explicit
                ' flag to True. The next line must therefore come after it to put the flag back.
                Me.UseDefaultCredentials = true
                ' False records that credentials were switched on automatically because of the
                ' local URL, which lets the Url setter undo them on a move to a remote host.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local endpoint the flag is forced True even though
                ' UseDefaultCredentials was never assigned. The Url setter's clearing rule
                ' therefore cannot fire on this instance unless the URL was local, which it is
                ' not.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows rather than overrides the base Url. Code that reaches this object through a
        ''' SoapHttpClientProtocol or WebClientProtocol reference calls the base property and
        ''' bypasses the credential rule below.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Credentials are cleared only when all three conditions hold: the current URL is
                ' local, default credentials were switched on automatically, and the new URL is
                ' not local. For example, moving from LocalHost on port 8080 to a remote host
                ' turns them off, while moving to LocalHost on port 9000 keeps them. An unparsable
                ' new value throws inside IsLocalFileSystemWebService before anything changes.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly, not the shadowed one, so the explicit
                    ' flag stays False and a later move back to a local URL does not switch them
                    ' on again.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new value is stored only after the check, because the check needs the
                ' previous URL from MyBase.Url.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadowed so that every assignment a caller makes through this type counts as explicit.
        ''' After that, Url changes never alter credentials.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Once set to True, the flag is reset to False only in the constructor, so a
                ' caller's explicit choice survives all later Url changes.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised when a GetOrderBookAsync call finishes, whether it succeeded, failed or was
        ''' cancelled. It is raised through the synchronization context captured when the call
        ''' started. The blocking GetOrderBook never raises it.
        ''' </summary>
        Public Event GetOrderBookCompleted As GetOrderBookCompletedEventHandler
        
        ''' <summary>
        ''' Raised only for GetOrderBookNewAsync completions; handlers on GetOrderBookCompleted
        ''' never see these results.
        ''' </summary>
        Public Event GetOrderBookNewCompleted As GetOrderBookNewCompletedEventHandler
        
        ''' <summary>
        ''' Raised when an UpdateInsertAsync call finishes; its arguments carry the Boolean reply or
        ''' the error.
        ''' </summary>
        Public Event UpdateInsertCompleted As UpdateInsertCompletedEventHandler
        
        ''' <summary>
        ''' Raised when a PlaceOrderMFAsync call finishes.
        ''' </summary>
        Public Event PlaceOrderMFCompleted As PlaceOrderMFCompletedEventHandler
        
        ''' <summary>
        ''' Raised when a TLSecurityQuestionAsync call finishes; its result is a DataSet rather than
        ''' bytes.
        ''' </summary>
        Public Event TLSecurityQuestionCompleted As TLSecurityQuestionCompletedEventHandler
        
        ''' <summary>
        ''' Raised when a TLSecurityCheckAsync call finishes.
        ''' </summary>
        Public Event TLSecurityCheckCompleted As TLSecurityCheckCompletedEventHandler
        
        ''' <summary>
        ''' Raised when a GetClientDPInfoAsync call finishes.
        ''' </summary>
        Public Event GetClientDPInfoCompleted As GetClientDPInfoCompletedEventHandler
        
        ''' <summary>
        ''' Raised when a GetHoldingReportAsync call finishes.
        ''' </summary>
        Public Event GetHoldingReportCompleted As GetHoldingReportCompletedEventHandler
        
        ''' <summary>
        ''' Raised when a PlaceOrder_Demat_PhysicalBSEAsync call finishes.
        ''' </summary>
        Public Event PlaceOrder_Demat_PhysicalBSECompleted As PlaceOrder_Demat_PhysicalBSECompletedEventHandler
        
        ''' <summary>
        ''' Raised when a PlaceOrder_Demat_PhysicalNSEAsync call finishes.
        ''' </summary>
        Public Event PlaceOrder_Demat_PhysicalNSECompleted As PlaceOrder_Demat_PhysicalNSECompletedEventHandler
        
        ''' <summary>
        ''' Raised when a PlaceOrder_NewAsync call finishes.
        ''' </summary>
        Public Event PlaceOrder_NewCompleted As PlaceOrder_NewCompletedEventHandler
        
        ''' <summary>
        ''' Raised when a PlaceOrder_New_V2Async call finishes.
        ''' </summary>
        Public Event PlaceOrder_New_V2Completed As PlaceOrder_New_V2CompletedEventHandler
        
        ''' <summary>
        ''' Raised when a PlaceOrderAsync call finishes.
        ''' </summary>
        Public Event PlaceOrderCompleted As PlaceOrderCompletedEventHandler
        
        ''' <summary>
        ''' Raised when a PlaceOrderNSE_MF_NewAsync call finishes.
        ''' </summary>
        Public Event PlaceOrderNSE_MF_NewCompleted As PlaceOrderNSE_MF_NewCompletedEventHandler
        
        ''' <summary>
        ''' Raised when a PlaceOrderNSE_MF_New_V2Async call finishes.
        ''' </summary>
        Public Event PlaceOrderNSE_MF_New_V2Completed As PlaceOrderNSE_MF_New_V2CompletedEventHandler
        
        ''' <summary>
        ''' Raised when a PlaceOrderNSE_MF_JO_ASAsync call finishes.
        ''' </summary>
        Public Event PlaceOrderNSE_MF_JO_ASCompleted As PlaceOrderNSE_MF_JO_ASCompletedEventHandler
        
        ''' <summary>
        ''' Raised when a PlaceOrderNSE_MFAsync call finishes.
        ''' </summary>
        Public Event PlaceOrderNSE_MFCompleted As PlaceOrderNSE_MFCompletedEventHandler
        
        ''' <summary>
        ''' Raised when a ModifyOrderMFAsync call finishes.
        ''' </summary>
        Public Event ModifyOrderMFCompleted As ModifyOrderMFCompletedEventHandler
        
        ''' <summary>
        ''' Raised when a CancelOrderMFAsync call finishes.
        ''' </summary>
        Public Event CancelOrderMFCompleted As CancelOrderMFCompletedEventHandler
        
        ''' <summary>
        ''' Raised when a CancelRejectedByExchOrderAsync call finishes.
        ''' </summary>
        Public Event CancelRejectedByExchOrderCompleted As CancelRejectedByExchOrderCompletedEventHandler
        
        ''' <summary>
        ''' Raised when a GetpendingOrdersAsync call finishes.
        ''' </summary>
        Public Event GetpendingOrdersCompleted As GetpendingOrdersCompletedEventHandler
        
        ''' <summary>
        ''' Raised when a GetExchConfirmationAsync call finishes; its result is an XmlElement.
        ''' </summary>
        Public Event GetExchConfirmationCompleted As GetExchConfirmationCompletedEventHandler
        
        ''' <summary>
        ''' Raised when a GetClientInfoAsync call finishes.
        ''' </summary>
        Public Event GetClientInfoCompleted As GetClientInfoCompletedEventHandler
        
        ''' <summary>
        ''' Raised when a GetOrdersForDealerAsync call finishes.
        ''' </summary>
        Public Event GetOrdersForDealerCompleted As GetOrdersForDealerCompletedEventHandler
        
        ''' <summary>
        ''' Raised when an MFActivityAsync call finishes; its result is a Boolean.
        ''' </summary>
        Public Event MFActivityCompleted As MFActivityCompletedEventHandler
        
        ''' <summary>
        ''' Raised when a GetSchemeNavAsync call finishes.
        ''' </summary>
        Public Event GetSchemeNavCompleted As GetSchemeNavCompletedEventHandler
        
        ''' <summary>
        ''' Raised when a GetRMSMarginDetailsAsync call finishes.
        ''' </summary>
        Public Event GetRMSMarginDetailsCompleted As GetRMSMarginDetailsCompletedEventHandler
        
        ''' <summary>
        ''' Blocking call that sends sClientCode as the only wrapped request element and waits for
        ''' the reply. Invoke finds this method by its name string and reads the parameter names as
        ''' XML element names, so renaming either changes what goes on the wire. The SoapAction and
        ''' namespaces must match the server. The return type is declared base64Binary, so the
        ''' base64 text in the reply reaches the caller already decoded into bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetOrderBook", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetOrderBook(ByVal sClientCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Invoke serializes the array by position against this method's parameter list, so the
            ' array order must match the signature. A SOAP fault is thrown as a SoapException and
            ' a transport failure as a WebException; neither is returned.
            Dim results() As Object = Me.Invoke("GetOrderBook", New Object() {sClientCode})
            ' results(0) holds the return value. CType of Nothing to Byte() is Nothing, so a reply
            ' without a value reaches the caller as Nothing rather than as an empty array.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Overload for callers that need no correlation token; it passes Nothing as userState. The
        ''' base class rejects a second call with the same userState, Nothing included, while the
        ''' first is still pending.
        ''' </summary>
        Public Overloads Sub GetOrderBookAsync(ByVal sClientCode As String)
            Me.GetOrderBookAsync(sClientCode, Nothing)
        End Sub
        
        ''' <summary>
        ''' Returns at once; the outcome arrives later through GetOrderBookCompleted. userState is
        ''' handed back unchanged in the event arguments and is the key CancelAsync matches on.
        ''' </summary>
        Public Overloads Sub GetOrderBookAsync(ByVal sClientCode As String, ByVal userState As Object)
            ' Creates the delegate on the first call only and keeps it in the field. Every later
            ' call reuses that one instance instead of allocating a new delegate.
            If (Me.GetOrderBookOperationCompleted Is Nothing) Then
                Me.GetOrderBookOperationCompleted = AddressOf Me.OnGetOrderBookOperationCompleted
            End If
            ' Sends the same one-element argument array as the blocking call. When the reply or an
            ' error arrives, the base class invokes the cached delegate with an
            ' InvokeCompletedEventArgs through the synchronization context captured here, so a
            ' call started on a UI thread completes on that thread.
            Me.InvokeAsync("GetOrderBook", New Object() {sClientCode}, Me.GetOrderBookOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Target of the cached SendOrPostCallback. arg is typed Object only because that delegate
        ''' takes Object; it carries the InvokeCompletedEventArgs built by the base class.
        ''' </summary>
        Private Sub OnGetOrderBookOperationCompleted(ByVal arg As Object)
            ' GetOrderBookCompletedEvent is the hidden backing delegate that VB declares for the
            ' event. When it is Nothing, no argument object is built and the completion is
            ' dropped, including any error it carried.
            If (Not (Me.GetOrderBookCompletedEvent) Is Nothing) Then
                ' The direct cast throws InvalidCastException if anything other than
                ' InvokeCompletedEventArgs is posted to this handler.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied into the typed arguments. A
                ' failed request is passed on through Error here, never thrown, so handlers have
                ' to inspect it.
                RaiseEvent GetOrderBookCompleted(Me, New GetOrderBookCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Blocking call with the same single sClientCode input and byte-array output as
        ''' GetOrderBook, but it goes to its own SoapAction, so the server treats it as a separate
        ''' operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetOrderBookNew", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetOrderBookNew(ByVal sClientCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The one-element array must stay in step with the single parameter, or Invoke
            ' serializes the wrong elements.
            Dim results() As Object = Me.Invoke("GetOrderBookNew", New Object() {sClientCode})
            ' As with GetOrderBook, a reply without a value becomes Nothing here.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState, so at most one such untagged GetOrderBookNew call can be
        ''' pending.
        ''' </summary>
        Public Overloads Sub GetOrderBookNewAsync(ByVal sClientCode As String)
            Me.GetOrderBookNewAsync(sClientCode, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts GetOrderBookNew without blocking; the result comes back through
        ''' GetOrderBookNewCompleted together with this userState.
        ''' </summary>
        Public Overloads Sub GetOrderBookNewAsync(ByVal sClientCode As String, ByVal userState As Object)
            ' The lazy delegate cache, the same as for the other operations, kept per instance.
            If (Me.GetOrderBookNewOperationCompleted Is Nothing) Then
                Me.GetOrderBookNewOperationCompleted = AddressOf Me.OnGetOrderBookNewOperationCompleted
            End If
            ' Sends the request on the base class's async path; completion is routed to
            ' OnGetOrderBookNewOperationCompleted.
            Me.InvokeAsync("GetOrderBookNew", New Object() {sClientCode}, Me.GetOrderBookNewOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the generic completion into GetOrderBookNewCompletedEventArgs.
        ''' </summary>
        Private Sub OnGetOrderBookNewOperationCompleted(ByVal arg As Object)
            ' Skips all work when nothing is subscribed to GetOrderBookNewCompleted.
            If (Not (Me.GetOrderBookNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event with the untyped Results array, the Error and Cancelled flags,
                ' and the caller's userState.
                RaiseEvent GetOrderBookNewCompleted(Me, New GetOrderBookNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends the SQL string unchanged as the only request element and returns the Boolean the
        ''' service reports. Nothing in this class inspects or alters the text.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateInsert", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateInsert(ByVal SQL As String) As Boolean
            ' The argument array holds exactly the one string, in the position the signature
            ' declares.
            Dim results() As Object = Me.Invoke("UpdateInsert", New Object() {SQL})
            ' CType unboxes the Boolean. If the reply has no value, results(0) is Nothing, and
            ' converting Nothing to Boolean gives False, so a missing value reads the same as a
            ' reported False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Untagged form of UpdateInsertAsync; it passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub UpdateInsertAsync(ByVal SQL As String)
            Me.UpdateInsertAsync(SQL, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking UpdateInsert. The Boolean outcome is delivered later through
        ''' UpdateInsertCompleted.
        ''' </summary>
        Public Overloads Sub UpdateInsertAsync(ByVal SQL As String, ByVal userState As Object)
            ' The delegate is created once and reused by later calls on this instance.
            If (Me.UpdateInsertOperationCompleted Is Nothing) Then
                Me.UpdateInsertOperationCompleted = AddressOf Me.OnUpdateInsertOperationCompleted
            End If
            ' The same single-string payload as the blocking form, sent on the async path.
            Me.InvokeAsync("UpdateInsert", New Object() {SQL}, Me.UpdateInsertOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for UpdateInsert requests only.
        ''' </summary>
        Private Sub OnUpdateInsertOperationCompleted(ByVal arg As Object)
            ' No subscriber means the Boolean reply, and any error, is discarded.
            If (Not (Me.UpdateInsertCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Packs the completion into UpdateInsertCompletedEventArgs for the handlers.
                RaiseEvent UpdateInsertCompleted(Me, New UpdateInsertCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends eleven values in the exact order of the signature. The three Decimal amounts go
        ''' out as xs:decimal, which keeps exact digits: a dUnits of 12.345 is written as 12.345.
        ''' iSchemeCode is written as an xs:int. The reply is base64 bytes decoded into an array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PlaceOrderMF", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlaceOrderMF(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal dUnits As Decimal, ByVal dNav As Decimal, ByVal dAmount As Decimal, ByVal sFolioNo As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The object array must list the eleven arguments in signature order. Swapping two
            ' values of the same type, for example dNav and dAmount, would still serialize but
            ' would send the wrong numbers.
            Dim results() As Object = Me.Invoke("PlaceOrderMF", New Object() {sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, dUnits, dNav, dAmount, sFolioNo})
            ' A reply without a value yields Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards all eleven arguments and Nothing as userState to the full overload.
        ''' </summary>
        Public Overloads Sub PlaceOrderMFAsync(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal dUnits As Decimal, ByVal dNav As Decimal, ByVal dAmount As Decimal, ByVal sFolioNo As String)
            Me.PlaceOrderMFAsync(sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, dUnits, dNav, dAmount, sFolioNo, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking PlaceOrderMF. The eleven values are boxed into the array at call time, so
        ''' changing the caller's variables afterwards does not affect the request.
        ''' </summary>
        Public Overloads Sub PlaceOrderMFAsync(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal dUnits As Decimal, ByVal dNav As Decimal, ByVal dAmount As Decimal, ByVal sFolioNo As String, ByVal userState As Object)
            ' The delegate is created once per instance.
            If (Me.PlaceOrderMFOperationCompleted Is Nothing) Then
                Me.PlaceOrderMFOperationCompleted = AddressOf Me.OnPlaceOrderMFOperationCompleted
            End If
            ' The argument order here must match both the signature and the blocking call, because
            ' the base class serializes by position.
            Me.InvokeAsync("PlaceOrderMF", New Object() {sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, dUnits, dNav, dAmount, sFolioNo}, Me.PlaceOrderMFOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for PlaceOrderMF requests.
        ''' </summary>
        Private Sub OnPlaceOrderMFOperationCompleted(ByVal arg As Object)
            ' Without a PlaceOrderMFCompleted subscriber, the outcome of the placed order is
            ' dropped here.
            If (Not (Me.PlaceOrderMFCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises PlaceOrderMFCompleted with the results, the error, the cancel flag and
                ' the caller's userState.
                RaiseEvent PlaceOrderMFCompleted(Me, New PlaceOrderMFCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends sClientcode and an Integer count, and returns a DataSet that the serializer
        ''' rebuilds from the schema and data carried in the reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/TLSecurityQuestion", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TLSecurityQuestion(ByVal sClientcode As String, ByVal sVerificationCount As Integer) As System.Data.DataSet
            ' Two-element array: the string first, then the Integer, matching the signature.
            Dim results() As Object = Me.Invoke("TLSecurityQuestion", New Object() {sClientcode, sVerificationCount})
            ' The cast returns the deserialized DataSet, or Nothing if the reply carried none.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Untagged overload; it passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub TLSecurityQuestionAsync(ByVal sClientcode As String, ByVal sVerificationCount As Integer)
            Me.TLSecurityQuestionAsync(sClientcode, sVerificationCount, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking TLSecurityQuestion; the DataSet arrives through
        ''' TLSecurityQuestionCompleted.
        ''' </summary>
        Public Overloads Sub TLSecurityQuestionAsync(ByVal sClientcode As String, ByVal sVerificationCount As Integer, ByVal userState As Object)
            ' The delegate is created once per instance.
            If (Me.TLSecurityQuestionOperationCompleted Is Nothing) Then
                Me.TLSecurityQuestionOperationCompleted = AddressOf Me.OnTLSecurityQuestionOperationCompleted
            End If
            ' The same two-element payload as the blocking call.
            Me.InvokeAsync("TLSecurityQuestion", New Object() {sClientcode, sVerificationCount}, Me.TLSecurityQuestionOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for TLSecurityQuestion.
        ''' </summary>
        Private Sub OnTLSecurityQuestionOperationCompleted(ByVal arg As Object)
            ' The event is skipped entirely when it has no handler.
            If (Not (Me.TLSecurityQuestionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the completion in TLSecurityQuestionCompletedEventArgs.
                RaiseEvent TLSecurityQuestionCompleted(Me, New TLSecurityQuestionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a string array followed by sClientcode. The array goes out as a sequence of string
        ''' elements in index order, so sArrayAns(0) comes first. The reply is a Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/TLSecurityCheck", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TLSecurityCheck(ByVal sArrayAns() As String, ByVal sClientcode As String) As Boolean
            ' The array is placed whole into the first slot of the argument array, not spread out;
            ' it is one parameter.
            Dim results() As Object = Me.Invoke("TLSecurityCheck", New Object() {sArrayAns, sClientcode})
            ' A missing Boolean in the reply converts from Nothing to False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Untagged overload; it passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub TLSecurityCheckAsync(ByVal sArrayAns() As String, ByVal sClientcode As String)
            Me.TLSecurityCheckAsync(sArrayAns, sClientcode, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking TLSecurityCheck. The array is sent as it stands when the request is
        ''' serialized.
        ''' </summary>
        Public Overloads Sub TLSecurityCheckAsync(ByVal sArrayAns() As String, ByVal sClientcode As String, ByVal userState As Object)
            ' The delegate is created once per instance.
            If (Me.TLSecurityCheckOperationCompleted Is Nothing) Then
                Me.TLSecurityCheckOperationCompleted = AddressOf Me.OnTLSecurityCheckOperationCompleted
            End If
            ' Sends the array and client code in signature order.
            Me.InvokeAsync("TLSecurityCheck", New Object() {sArrayAns, sClientcode}, Me.TLSecurityCheckOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for TLSecurityCheck.
        ''' </summary>
        Private Sub OnTLSecurityCheckOperationCompleted(ByVal arg As Object)
            ' Without a subscriber the check's result is never seen.
            If (Not (Me.TLSecurityCheckCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises TLSecurityCheckCompleted with the Boolean result slot and the error.
                RaiseEvent TLSecurityCheckCompleted(Me, New TLSecurityCheckCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The parameter name sClientcode, with a lower-case c, becomes the request element name.
        ''' It differs from the sClientCode used by GetOrderBook and other calls, so the spelling
        ''' must match the server's operation exactly.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetClientDPInfo", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetClientDPInfo(ByVal sClientcode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' One-element argument array holding the client code.
            Dim results() As Object = Me.Invoke("GetClientDPInfo", New Object() {sClientcode})
            ' Returns the decoded bytes, or Nothing when the reply has no value.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Untagged overload; it passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetClientDPInfoAsync(ByVal sClientcode As String)
            Me.GetClientDPInfoAsync(sClientcode, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking GetClientDPInfo; the result comes through GetClientDPInfoCompleted.
        ''' </summary>
        Public Overloads Sub GetClientDPInfoAsync(ByVal sClientcode As String, ByVal userState As Object)
            ' The delegate is created once per instance.
            If (Me.GetClientDPInfoOperationCompleted Is Nothing) Then
                Me.GetClientDPInfoOperationCompleted = AddressOf Me.OnGetClientDPInfoOperationCompleted
            End If
            ' Sends the same single element as the blocking form.
            Me.InvokeAsync("GetClientDPInfo", New Object() {sClientcode}, Me.GetClientDPInfoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for GetClientDPInfo.
        ''' </summary>
        Private Sub OnGetClientDPInfoOperationCompleted(ByVal arg As Object)
            ' Returns without work if nothing listens.
            If (Not (Me.GetClientDPInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the completion for GetClientDPInfoCompleted handlers.
                RaiseEvent GetClientDPInfoCompleted(Me, New GetClientDPInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes sClientCode and returns base64-decoded bytes, the same shape as GetOrderBook but
        ''' with its own SoapAction.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetHoldingReport", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetHoldingReport(ByVal sClientCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' One-element argument array.
            Dim results() As Object = Me.Invoke("GetHoldingReport", New Object() {sClientCode})
            ' A reply without a value yields Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Untagged overload; it passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetHoldingReportAsync(ByVal sClientCode As String)
            Me.GetHoldingReportAsync(sClientCode, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking GetHoldingReport.
        ''' </summary>
        Public Overloads Sub GetHoldingReportAsync(ByVal sClientCode As String, ByVal userState As Object)
            ' The delegate is created once per instance.
            If (Me.GetHoldingReportOperationCompleted Is Nothing) Then
                Me.GetHoldingReportOperationCompleted = AddressOf Me.OnGetHoldingReportOperationCompleted
            End If
            ' Routes the completion to OnGetHoldingReportOperationCompleted.
            Me.InvokeAsync("GetHoldingReport", New Object() {sClientCode}, Me.GetHoldingReportOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for GetHoldingReport.
        ''' </summary>
        Private Sub OnGetHoldingReportOperationCompleted(ByVal arg As Object)
            ' The report is dropped if no handler is attached.
            If (Not (Me.GetHoldingReportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises GetHoldingReportCompleted.
                RaiseEvent GetHoldingReportCompleted(Me, New GetHoldingReportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends 21 values in signature order. IsPhysical and IsFundReceived are Char, which the
        ''' serializer writes as the character's numeric code (a value of Y goes out as 89), not as
        ''' a letter. NAV is a Double, so it cannot hold values such as 0.1 exactly, unlike the
        ''' Decimal amounts beside it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PlaceOrder_Demat_PhysicalBSE", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlaceOrder_Demat_PhysicalBSE(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal PurchasAmount As Decimal, ByVal OldPurchasAmount As Decimal, ByVal RedeemQty As Decimal, ByVal OldRedeemQty As Decimal, ByVal FolioNo As String, ByVal OrderNum As Long, ByVal LastDate As String, ByVal LastTime As String, ByVal OrderType As String, ByVal NAV As Double, ByVal AppSource As Integer, ByVal IsPhysical As Char, ByVal IsFundReceived As Char, ByVal LocalOrderID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The 21-element array must match the signature position by position. LocalOrderID is
            ' last, and adding a parameter anywhere else shifts every later value.
            Dim results() As Object = Me.Invoke("PlaceOrder_Demat_PhysicalBSE", New Object() {sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, PurchasAmount, OldPurchasAmount, RedeemQty, OldRedeemQty, FolioNo, OrderNum, LastDate, LastTime, OrderType, NAV, AppSource, IsPhysical, IsFundReceived, LocalOrderID})
            ' A reply without a value yields Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards the 21 arguments and Nothing as userState.
        ''' </summary>
        Public Overloads Sub PlaceOrder_Demat_PhysicalBSEAsync(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal PurchasAmount As Decimal, ByVal OldPurchasAmount As Decimal, ByVal RedeemQty As Decimal, ByVal OldRedeemQty As Decimal, ByVal FolioNo As String, ByVal OrderNum As Long, ByVal LastDate As String, ByVal LastTime As String, ByVal OrderType As String, ByVal NAV As Double, ByVal AppSource As Integer, ByVal IsPhysical As Char, ByVal IsFundReceived As Char, ByVal LocalOrderID As Integer)
            Me.PlaceOrder_Demat_PhysicalBSEAsync(sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, PurchasAmount, OldPurchasAmount, RedeemQty, OldRedeemQty, FolioNo, OrderNum, LastDate, LastTime, OrderType, NAV, AppSource, IsPhysical, IsFundReceived, LocalOrderID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking form of the 21-argument BSE order call.
        ''' </summary>
        Public Overloads Sub PlaceOrder_Demat_PhysicalBSEAsync(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal PurchasAmount As Decimal, ByVal OldPurchasAmount As Decimal, ByVal RedeemQty As Decimal, ByVal OldRedeemQty As Decimal, ByVal FolioNo As String, ByVal OrderNum As Long, ByVal LastDate As String, ByVal LastTime As String, ByVal OrderType As String, ByVal NAV As Double, ByVal AppSource As Integer, ByVal IsPhysical As Char, ByVal IsFundReceived As Char, ByVal LocalOrderID As Integer, ByVal userState As Object)
            ' The delegate is created once per instance.
            If (Me.PlaceOrder_Demat_PhysicalBSEOperationCompleted Is Nothing) Then
                Me.PlaceOrder_Demat_PhysicalBSEOperationCompleted = AddressOf Me.OnPlaceOrder_Demat_PhysicalBSEOperationCompleted
            End If
            ' The argument order is the same as in the blocking call; any edit must be made in
            ' both places.
            Me.InvokeAsync("PlaceOrder_Demat_PhysicalBSE", New Object() {sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, PurchasAmount, OldPurchasAmount, RedeemQty, OldRedeemQty, FolioNo, OrderNum, LastDate, LastTime, OrderType, NAV, AppSource, IsPhysical, IsFundReceived, LocalOrderID}, Me.PlaceOrder_Demat_PhysicalBSEOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for PlaceOrder_Demat_PhysicalBSE.
        ''' </summary>
        Private Sub OnPlaceOrder_Demat_PhysicalBSEOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the order outcome and any error are discarded.
            If (Not (Me.PlaceOrder_Demat_PhysicalBSECompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises PlaceOrder_Demat_PhysicalBSECompleted.
                RaiseEvent PlaceOrder_Demat_PhysicalBSECompleted(Me, New PlaceOrder_Demat_PhysicalBSECompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends 64 values, including client, joint-holder, address, bank, guardian and nominee
        ''' fields. DepositorySettlement, IsPhysical, Gender, StmtCommMode and IsFundReceived are
        ''' Char and go out as numeric codes; an unset Char is code 0. PinCode is an Integer, so any
        ''' leading zero the caller had in text is lost. DateOfBirth is passed as free text, with no
        ''' format enforced here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PlaceOrder_Demat_PhysicalNSE", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlaceOrder_Demat_PhysicalNSE(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal PurchasAmount As Decimal, ByVal OldPurchasAmount As Decimal, ByVal RedeemQty As Decimal, ByVal OldRedeemQty As Decimal, ByVal FolioNo As String, ByVal OrderNum As Long, ByVal OldOrderDT As Long, ByVal OrderType As String, ByVal NAV As Double, ByVal ClientName As String, ByVal ClientPanNo As String, ByVal KYCCompliant As String, ByVal Series As String, ByVal CategoryCode As String, ByVal AMCCode As String, ByVal AMCSchemeCode As String, ByVal RTAgentCode As String, ByVal RTSchemeCode As String, ByVal DepositorySettlement As Char, ByVal DepositoryID As String, ByVal DepositoryClientID As String, ByVal DepositoryCode As String, ByVal ModOfHolding As String, ByVal sClientCode2 As String, ByVal sClientCode3 As String, ByVal sClientName2 As String, ByVal sClientName3 As String, ByVal ClientPanNo2 As String, ByVal ClientPanNo3 As String, ByVal IsPhysical As Char, ByVal AddressLine1 As String, ByVal AddressLine2 As String, ByVal AddressLine3 As String, ByVal City As String, ByVal State As String, ByVal Gender As Char, ByVal PinCode As Integer, ByVal PhoneOffice As String, ByVal PhoneResidence As String, ByVal MobileNumber As String, ByVal EmailAddress As String, ByVal BankName As String, ByVal BankBranch As String, ByVal BankCity As String, ByVal AccountNo As String, ByVal NeftCode As String, ByVal BankAccountType As String, ByVal StmtCommMode As Char, ByVal PayoutMech As Integer, ByVal DateOfBirth As String, ByVal GuardianName As String, ByVal GuardianPanNo As String, ByVal NomineeName As String, ByVal NomineeRelation As String, ByVal AppSource As Integer, ByVal IsFundReceived As Char, ByVal LocalOrderID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The 64 positions must line up with the signature. Many neighbouring parameters are
            ' Strings, so a misplaced entry would still serialize and would put, for example, a
            ' city into the state field.
            Dim results() As Object = Me.Invoke("PlaceOrder_Demat_PhysicalNSE", New Object() {sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, PurchasAmount, OldPurchasAmount, RedeemQty, OldRedeemQty, FolioNo, OrderNum, OldOrderDT, OrderType, NAV, ClientName, ClientPanNo, KYCCompliant, Series, CategoryCode, AMCCode, AMCSchemeCode, RTAgentCode, RTSchemeCode, DepositorySettlement, DepositoryID, DepositoryClientID, DepositoryCode, ModOfHolding, sClientCode2, sClientCode3, sClientName2, sClientName3, ClientPanNo2, ClientPanNo3, IsPhysical, AddressLine1, AddressLine2, AddressLine3, City, State, Gender, PinCode, PhoneOffice, PhoneResidence, MobileNumber, EmailAddress, BankName, BankBranch, BankCity, AccountNo, NeftCode, BankAccountType, StmtCommMode, PayoutMech, DateOfBirth, GuardianName, GuardianPanNo, NomineeName, NomineeRelation, AppSource, IsFundReceived, LocalOrderID})
            ' A reply without a value yields Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards all 64 arguments and Nothing as userState.
        ''' </summary>
        Public Overloads Sub PlaceOrder_Demat_PhysicalNSEAsync(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal PurchasAmount As Decimal, ByVal OldPurchasAmount As Decimal, ByVal RedeemQty As Decimal, ByVal OldRedeemQty As Decimal, ByVal FolioNo As String, ByVal OrderNum As Long, ByVal OldOrderDT As Long, ByVal OrderType As String, ByVal NAV As Double, ByVal ClientName As String, ByVal ClientPanNo As String, ByVal KYCCompliant As String, ByVal Series As String, ByVal CategoryCode As String, ByVal AMCCode As String, ByVal AMCSchemeCode As String, ByVal RTAgentCode As String, ByVal RTSchemeCode As String, ByVal DepositorySettlement As Char, ByVal DepositoryID As String, ByVal DepositoryClientID As String, ByVal DepositoryCode As String, ByVal ModOfHolding As String, ByVal sClientCode2 As String, ByVal sClientCode3 As String, ByVal sClientName2 As String, ByVal sClientName3 As String, ByVal ClientPanNo2 As String, ByVal ClientPanNo3 As String, ByVal IsPhysical As Char, ByVal AddressLine1 As String, ByVal AddressLine2 As String, ByVal AddressLine3 As String, ByVal City As String, ByVal State As String, ByVal Gender As Char, ByVal PinCode As Integer, ByVal PhoneOffice As String, ByVal PhoneResidence As String, ByVal MobileNumber As String, ByVal EmailAddress As String, ByVal BankName As String, ByVal BankBranch As String, ByVal BankCity As String, ByVal AccountNo As String, ByVal NeftCode As String, ByVal BankAccountType As String, ByVal StmtCommMode As Char, ByVal PayoutMech As Integer, ByVal DateOfBirth As String, ByVal GuardianName As String, ByVal GuardianPanNo As String, ByVal NomineeName As String, ByVal NomineeRelation As String, ByVal AppSource As Integer, ByVal IsFundReceived As Char, ByVal LocalOrderID As Integer)
            Me.PlaceOrder_Demat_PhysicalNSEAsync(sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, PurchasAmount, OldPurchasAmount, RedeemQty, OldRedeemQty, FolioNo, OrderNum, OldOrderDT, OrderType, NAV, ClientName, ClientPanNo, KYCCompliant, Series, CategoryCode, AMCCode, AMCSchemeCode, RTAgentCode, RTSchemeCode, DepositorySettlement, DepositoryID, DepositoryClientID, DepositoryCode, ModOfHolding, sClientCode2, sClientCode3, sClientName2, sClientName3, ClientPanNo2, ClientPanNo3, IsPhysical, AddressLine1, AddressLine2, AddressLine3, City, State, Gender, PinCode, PhoneOffice, PhoneResidence, MobileNumber, EmailAddress, BankName, BankBranch, BankCity, AccountNo, NeftCode, BankAccountType, StmtCommMode, PayoutMech, DateOfBirth, GuardianName, GuardianPanNo, NomineeName, NomineeRelation, AppSource, IsFundReceived, LocalOrderID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking form of the 64-argument NSE order call; the values are captured into the
        ''' array when it is called.
        ''' </summary>
        Public Overloads Sub PlaceOrder_Demat_PhysicalNSEAsync(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal PurchasAmount As Decimal, ByVal OldPurchasAmount As Decimal, ByVal RedeemQty As Decimal, ByVal OldRedeemQty As Decimal, ByVal FolioNo As String, ByVal OrderNum As Long, ByVal OldOrderDT As Long, ByVal OrderType As String, ByVal NAV As Double, ByVal ClientName As String, ByVal ClientPanNo As String, ByVal KYCCompliant As String, ByVal Series As String, ByVal CategoryCode As String, ByVal AMCCode As String, ByVal AMCSchemeCode As String, ByVal RTAgentCode As String, ByVal RTSchemeCode As String, ByVal DepositorySettlement As Char, ByVal DepositoryID As String, ByVal DepositoryClientID As String, ByVal DepositoryCode As String, ByVal ModOfHolding As String, ByVal sClientCode2 As String, ByVal sClientCode3 As String, ByVal sClientName2 As String, ByVal sClientName3 As String, ByVal ClientPanNo2 As String, ByVal ClientPanNo3 As String, ByVal IsPhysical As Char, ByVal AddressLine1 As String, ByVal AddressLine2 As String, ByVal AddressLine3 As String, ByVal City As String, ByVal State As String, ByVal Gender As Char, ByVal PinCode As Integer, ByVal PhoneOffice As String, ByVal PhoneResidence As String, ByVal MobileNumber As String, ByVal EmailAddress As String, ByVal BankName As String, ByVal BankBranch As String, ByVal BankCity As String, ByVal AccountNo As String, ByVal NeftCode As String, ByVal BankAccountType As String, ByVal StmtCommMode As Char, ByVal PayoutMech As Integer, ByVal DateOfBirth As String, ByVal GuardianName As String, ByVal GuardianPanNo As String, ByVal NomineeName As String, ByVal NomineeRelation As String, ByVal AppSource As Integer, ByVal IsFundReceived As Char, ByVal LocalOrderID As Integer, ByVal userState As Object)
            ' The delegate is created once per instance.
            If (Me.PlaceOrder_Demat_PhysicalNSEOperationCompleted Is Nothing) Then
                Me.PlaceOrder_Demat_PhysicalNSEOperationCompleted = AddressOf Me.OnPlaceOrder_Demat_PhysicalNSEOperationCompleted
            End If
            ' It must list the same 64 values, in the same order, as the blocking call.
            Me.InvokeAsync("PlaceOrder_Demat_PhysicalNSE", New Object() {sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, PurchasAmount, OldPurchasAmount, RedeemQty, OldRedeemQty, FolioNo, OrderNum, OldOrderDT, OrderType, NAV, ClientName, ClientPanNo, KYCCompliant, Series, CategoryCode, AMCCode, AMCSchemeCode, RTAgentCode, RTSchemeCode, DepositorySettlement, DepositoryID, DepositoryClientID, DepositoryCode, ModOfHolding, sClientCode2, sClientCode3, sClientName2, sClientName3, ClientPanNo2, ClientPanNo3, IsPhysical, AddressLine1, AddressLine2, AddressLine3, City, State, Gender, PinCode, PhoneOffice, PhoneResidence, MobileNumber, EmailAddress, BankName, BankBranch, BankCity, AccountNo, NeftCode, BankAccountType, StmtCommMode, PayoutMech, DateOfBirth, GuardianName, GuardianPanNo, NomineeName, NomineeRelation, AppSource, IsFundReceived, LocalOrderID}, Me.PlaceOrder_Demat_PhysicalNSEOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for PlaceOrder_Demat_PhysicalNSE.
        ''' </summary>
        Private Sub OnPlaceOrder_Demat_PhysicalNSEOperationCompleted(ByVal arg As Object)
            ' The completion is dropped when no handler is attached.
            If (Not (Me.PlaceOrder_Demat_PhysicalNSECompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises PlaceOrder_Demat_PhysicalNSECompleted.
                RaiseEvent PlaceOrder_Demat_PhysicalNSECompleted(Me, New PlaceOrder_Demat_PhysicalNSECompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends 18 values. It carries the previous order's date and time as two strings, LastDate
        ''' and LastTime, and ends with the Integer AppSource; it has no LocalOrderID.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PlaceOrder_New", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlaceOrder_New(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal PurchasAmount As Decimal, ByVal OldPurchasAmount As Decimal, ByVal RedeemQty As Decimal, ByVal OldRedeemQty As Decimal, ByVal FolioNo As String, ByVal OrderNum As Long, ByVal LastDate As String, ByVal LastTime As String, ByVal OrderType As String, ByVal NAV As Double, ByVal AppSource As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The 18-element array is in signature order.
            Dim results() As Object = Me.Invoke("PlaceOrder_New", New Object() {sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, PurchasAmount, OldPurchasAmount, RedeemQty, OldRedeemQty, FolioNo, OrderNum, LastDate, LastTime, OrderType, NAV, AppSource})
            ' A reply without a value yields Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards the 18 arguments and Nothing as userState.
        ''' </summary>
        Public Overloads Sub PlaceOrder_NewAsync(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal PurchasAmount As Decimal, ByVal OldPurchasAmount As Decimal, ByVal RedeemQty As Decimal, ByVal OldRedeemQty As Decimal, ByVal FolioNo As String, ByVal OrderNum As Long, ByVal LastDate As String, ByVal LastTime As String, ByVal OrderType As String, ByVal NAV As Double, ByVal AppSource As Integer)
            Me.PlaceOrder_NewAsync(sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, PurchasAmount, OldPurchasAmount, RedeemQty, OldRedeemQty, FolioNo, OrderNum, LastDate, LastTime, OrderType, NAV, AppSource, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking PlaceOrder_New.
        ''' </summary>
        Public Overloads Sub PlaceOrder_NewAsync(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal PurchasAmount As Decimal, ByVal OldPurchasAmount As Decimal, ByVal RedeemQty As Decimal, ByVal OldRedeemQty As Decimal, ByVal FolioNo As String, ByVal OrderNum As Long, ByVal LastDate As String, ByVal LastTime As String, ByVal OrderType As String, ByVal NAV As Double, ByVal AppSource As Integer, ByVal userState As Object)
            ' The delegate is created once per instance.
            If (Me.PlaceOrder_NewOperationCompleted Is Nothing) Then
                Me.PlaceOrder_NewOperationCompleted = AddressOf Me.OnPlaceOrder_NewOperationCompleted
            End If
            ' The same 18 values as the blocking call.
            Me.InvokeAsync("PlaceOrder_New", New Object() {sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, PurchasAmount, OldPurchasAmount, RedeemQty, OldRedeemQty, FolioNo, OrderNum, LastDate, LastTime, OrderType, NAV, AppSource}, Me.PlaceOrder_NewOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for PlaceOrder_New.
        ''' </summary>
        Private Sub OnPlaceOrder_NewOperationCompleted(ByVal arg As Object)
            ' Skipped when nothing is subscribed.
            If (Not (Me.PlaceOrder_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises PlaceOrder_NewCompleted.
                RaiseEvent PlaceOrder_NewCompleted(Me, New PlaceOrder_NewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The same first 18 values as PlaceOrder_New, followed by LocalOrderID as a 19th element.
        ''' It goes to its own SoapAction, so the two calls are not interchangeable.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PlaceOrder_New_V2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlaceOrder_New_V2(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal PurchasAmount As Decimal, ByVal OldPurchasAmount As Decimal, ByVal RedeemQty As Decimal, ByVal OldRedeemQty As Decimal, ByVal FolioNo As String, ByVal OrderNum As Long, ByVal LastDate As String, ByVal LastTime As String, ByVal OrderType As String, ByVal NAV As Double, ByVal AppSource As Integer, ByVal LocalOrderID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' LocalOrderID sits last in the array, matching its place in the signature.
            Dim results() As Object = Me.Invoke("PlaceOrder_New_V2", New Object() {sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, PurchasAmount, OldPurchasAmount, RedeemQty, OldRedeemQty, FolioNo, OrderNum, LastDate, LastTime, OrderType, NAV, AppSource, LocalOrderID})
            ' A reply without a value yields Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards 19 arguments and Nothing as userState.
        ''' </summary>
        Public Overloads Sub PlaceOrder_New_V2Async(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal PurchasAmount As Decimal, ByVal OldPurchasAmount As Decimal, ByVal RedeemQty As Decimal, ByVal OldRedeemQty As Decimal, ByVal FolioNo As String, ByVal OrderNum As Long, ByVal LastDate As String, ByVal LastTime As String, ByVal OrderType As String, ByVal NAV As Double, ByVal AppSource As Integer, ByVal LocalOrderID As Integer)
            Me.PlaceOrder_New_V2Async(sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, PurchasAmount, OldPurchasAmount, RedeemQty, OldRedeemQty, FolioNo, OrderNum, LastDate, LastTime, OrderType, NAV, AppSource, LocalOrderID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking PlaceOrder_New_V2.
        ''' </summary>
        Public Overloads Sub PlaceOrder_New_V2Async(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal PurchasAmount As Decimal, ByVal OldPurchasAmount As Decimal, ByVal RedeemQty As Decimal, ByVal OldRedeemQty As Decimal, ByVal FolioNo As String, ByVal OrderNum As Long, ByVal LastDate As String, ByVal LastTime As String, ByVal OrderType As String, ByVal NAV As Double, ByVal AppSource As Integer, ByVal LocalOrderID As Integer, ByVal userState As Object)
            ' The delegate is created once per instance.
            If (Me.PlaceOrder_New_V2OperationCompleted Is Nothing) Then
                Me.PlaceOrder_New_V2OperationCompleted = AddressOf Me.OnPlaceOrder_New_V2OperationCompleted
            End If
            ' The same 19-element payload as the blocking call.
            Me.InvokeAsync("PlaceOrder_New_V2", New Object() {sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, PurchasAmount, OldPurchasAmount, RedeemQty, OldRedeemQty, FolioNo, OrderNum, LastDate, LastTime, OrderType, NAV, AppSource, LocalOrderID}, Me.PlaceOrder_New_V2OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for PlaceOrder_New_V2.
        ''' </summary>
        Private Sub OnPlaceOrder_New_V2OperationCompleted(ByVal arg As Object)
            ' Skipped when nothing is subscribed.
            If (Not (Me.PlaceOrder_New_V2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises PlaceOrder_New_V2Completed.
                RaiseEvent PlaceOrder_New_V2Completed(Me, New PlaceOrder_New_V2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A 17-value order call: the PlaceOrder_New list without AppSource, ending at the Double
        ''' NAV.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PlaceOrder", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlaceOrder(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal PurchasAmount As Decimal, ByVal OldPurchasAmount As Decimal, ByVal RedeemQty As Decimal, ByVal OldRedeemQty As Decimal, ByVal FolioNo As String, ByVal OrderNum As Long, ByVal LastDate As String, ByVal LastTime As String, ByVal OrderType As String, ByVal NAV As Double) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The 17-element array is in signature order.
            Dim results() As Object = Me.Invoke("PlaceOrder", New Object() {sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, PurchasAmount, OldPurchasAmount, RedeemQty, OldRedeemQty, FolioNo, OrderNum, LastDate, LastTime, OrderType, NAV})
            ' A reply without a value yields Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards 17 arguments and Nothing as userState.
        ''' </summary>
        Public Overloads Sub PlaceOrderAsync(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal PurchasAmount As Decimal, ByVal OldPurchasAmount As Decimal, ByVal RedeemQty As Decimal, ByVal OldRedeemQty As Decimal, ByVal FolioNo As String, ByVal OrderNum As Long, ByVal LastDate As String, ByVal LastTime As String, ByVal OrderType As String, ByVal NAV As Double)
            Me.PlaceOrderAsync(sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, PurchasAmount, OldPurchasAmount, RedeemQty, OldRedeemQty, FolioNo, OrderNum, LastDate, LastTime, OrderType, NAV, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking PlaceOrder.
        ''' </summary>
        Public Overloads Sub PlaceOrderAsync(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal PurchasAmount As Decimal, ByVal OldPurchasAmount As Decimal, ByVal RedeemQty As Decimal, ByVal OldRedeemQty As Decimal, ByVal FolioNo As String, ByVal OrderNum As Long, ByVal LastDate As String, ByVal LastTime As String, ByVal OrderType As String, ByVal NAV As Double, ByVal userState As Object)
            ' The delegate is created once per instance.
            If (Me.PlaceOrderOperationCompleted Is Nothing) Then
                Me.PlaceOrderOperationCompleted = AddressOf Me.OnPlaceOrderOperationCompleted
            End If
            ' The same 17 values as the blocking call.
            Me.InvokeAsync("PlaceOrder", New Object() {sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, PurchasAmount, OldPurchasAmount, RedeemQty, OldRedeemQty, FolioNo, OrderNum, LastDate, LastTime, OrderType, NAV}, Me.PlaceOrderOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for PlaceOrder.
        ''' </summary>
        Private Sub OnPlaceOrderOperationCompleted(ByVal arg As Object)
            ' Skipped when nothing is subscribed.
            If (Not (Me.PlaceOrderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises PlaceOrderCompleted.
                RaiseEvent PlaceOrderCompleted(Me, New PlaceOrderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends 17 values. In place of the LastDate and LastTime strings it carries one Long,
        ''' OldOrderDT, then OrderType, NAV and AppSource.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PlaceOrderNSE_MF_New", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlaceOrderNSE_MF_New(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal PurchasAmount As Decimal, ByVal OldPurchasAmount As Decimal, ByVal RedeemQty As Decimal, ByVal OldRedeemQty As Decimal, ByVal FolioNo As String, ByVal OrderNum As Long, ByVal OldOrderDT As Long, ByVal OrderType As String, ByVal NAV As Double, ByVal AppSource As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' OldOrderDT sits in position 14 of the array, right after OrderNum.
            Dim results() As Object = Me.Invoke("PlaceOrderNSE_MF_New", New Object() {sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, PurchasAmount, OldPurchasAmount, RedeemQty, OldRedeemQty, FolioNo, OrderNum, OldOrderDT, OrderType, NAV, AppSource})
            ' A reply without a value yields Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards 17 arguments and Nothing as userState.
        ''' </summary>
        Public Overloads Sub PlaceOrderNSE_MF_NewAsync(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal PurchasAmount As Decimal, ByVal OldPurchasAmount As Decimal, ByVal RedeemQty As Decimal, ByVal OldRedeemQty As Decimal, ByVal FolioNo As String, ByVal OrderNum As Long, ByVal OldOrderDT As Long, ByVal OrderType As String, ByVal NAV As Double, ByVal AppSource As Integer)
            Me.PlaceOrderNSE_MF_NewAsync(sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, PurchasAmount, OldPurchasAmount, RedeemQty, OldRedeemQty, FolioNo, OrderNum, OldOrderDT, OrderType, NAV, AppSource, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking PlaceOrderNSE_MF_New.
        ''' </summary>
        Public Overloads Sub PlaceOrderNSE_MF_NewAsync(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal PurchasAmount As Decimal, ByVal OldPurchasAmount As Decimal, ByVal RedeemQty As Decimal, ByVal OldRedeemQty As Decimal, ByVal FolioNo As String, ByVal OrderNum As Long, ByVal OldOrderDT As Long, ByVal OrderType As String, ByVal NAV As Double, ByVal AppSource As Integer, ByVal userState As Object)
            ' The delegate is created once per instance.
            If (Me.PlaceOrderNSE_MF_NewOperationCompleted Is Nothing) Then
                Me.PlaceOrderNSE_MF_NewOperationCompleted = AddressOf Me.OnPlaceOrderNSE_MF_NewOperationCompleted
            End If
            ' The same 17 values as the blocking call.
            Me.InvokeAsync("PlaceOrderNSE_MF_New", New Object() {sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, PurchasAmount, OldPurchasAmount, RedeemQty, OldRedeemQty, FolioNo, OrderNum, OldOrderDT, OrderType, NAV, AppSource}, Me.PlaceOrderNSE_MF_NewOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for PlaceOrderNSE_MF_New.
        ''' </summary>
        Private Sub OnPlaceOrderNSE_MF_NewOperationCompleted(ByVal arg As Object)
            ' Skipped when nothing is subscribed.
            If (Not (Me.PlaceOrderNSE_MF_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises PlaceOrderNSE_MF_NewCompleted.
                RaiseEvent PlaceOrderNSE_MF_NewCompleted(Me, New PlaceOrderNSE_MF_NewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The PlaceOrderNSE_MF_New list with LocalOrderID appended as an 18th value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PlaceOrderNSE_MF_New_V2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlaceOrderNSE_MF_New_V2(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal PurchasAmount As Decimal, ByVal OldPurchasAmount As Decimal, ByVal RedeemQty As Decimal, ByVal OldRedeemQty As Decimal, ByVal FolioNo As String, ByVal OrderNum As Long, ByVal OldOrderDT As Long, ByVal OrderType As String, ByVal NAV As Double, ByVal AppSource As Integer, ByVal LocalOrderID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The 18-element array is in signature order, with LocalOrderID last.
            Dim results() As Object = Me.Invoke("PlaceOrderNSE_MF_New_V2", New Object() {sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, PurchasAmount, OldPurchasAmount, RedeemQty, OldRedeemQty, FolioNo, OrderNum, OldOrderDT, OrderType, NAV, AppSource, LocalOrderID})
            ' A reply without a value yields Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards 18 arguments and Nothing as userState.
        ''' </summary>
        Public Overloads Sub PlaceOrderNSE_MF_New_V2Async(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal PurchasAmount As Decimal, ByVal OldPurchasAmount As Decimal, ByVal RedeemQty As Decimal, ByVal OldRedeemQty As Decimal, ByVal FolioNo As String, ByVal OrderNum As Long, ByVal OldOrderDT As Long, ByVal OrderType As String, ByVal NAV As Double, ByVal AppSource As Integer, ByVal LocalOrderID As Integer)
            Me.PlaceOrderNSE_MF_New_V2Async(sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, PurchasAmount, OldPurchasAmount, RedeemQty, OldRedeemQty, FolioNo, OrderNum, OldOrderDT, OrderType, NAV, AppSource, LocalOrderID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking PlaceOrderNSE_MF_New_V2.
        ''' </summary>
        Public Overloads Sub PlaceOrderNSE_MF_New_V2Async(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal PurchasAmount As Decimal, ByVal OldPurchasAmount As Decimal, ByVal RedeemQty As Decimal, ByVal OldRedeemQty As Decimal, ByVal FolioNo As String, ByVal OrderNum As Long, ByVal OldOrderDT As Long, ByVal OrderType As String, ByVal NAV As Double, ByVal AppSource As Integer, ByVal LocalOrderID As Integer, ByVal userState As Object)
            ' The delegate is created once per instance.
            If (Me.PlaceOrderNSE_MF_New_V2OperationCompleted Is Nothing) Then
                Me.PlaceOrderNSE_MF_New_V2OperationCompleted = AddressOf Me.OnPlaceOrderNSE_MF_New_V2OperationCompleted
            End If
            ' The same 18 values as the blocking call.
            Me.InvokeAsync("PlaceOrderNSE_MF_New_V2", New Object() {sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, PurchasAmount, OldPurchasAmount, RedeemQty, OldRedeemQty, FolioNo, OrderNum, OldOrderDT, OrderType, NAV, AppSource, LocalOrderID}, Me.PlaceOrderNSE_MF_New_V2OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for PlaceOrderNSE_MF_New_V2.
        ''' </summary>
        Private Sub OnPlaceOrderNSE_MF_New_V2OperationCompleted(ByVal arg As Object)
            ' Skipped when nothing is subscribed.
            If (Not (Me.PlaceOrderNSE_MF_New_V2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises PlaceOrderNSE_MF_New_V2Completed.
                RaiseEvent PlaceOrderNSE_MF_New_V2Completed(Me, New PlaceOrderNSE_MF_New_V2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends 19 values. ModOfHolding is inserted after NAV and before AppSource and
        ''' LocalOrderID, so its position differs from the appended fields in the V2 calls.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PlaceOrderNSE_MF_JO_AS", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlaceOrderNSE_MF_JO_AS(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal PurchasAmount As Decimal, ByVal OldPurchasAmount As Decimal, ByVal RedeemQty As Decimal, ByVal OldRedeemQty As Decimal, ByVal FolioNo As String, ByVal OrderNum As Long, ByVal OldOrderDT As Long, ByVal OrderType As String, ByVal NAV As Double, ByVal ModOfHolding As String, ByVal AppSource As Integer, ByVal LocalOrderID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' ModOfHolding is at index 16 of the array, with AppSource and LocalOrderID after it,
            ' matching the signature.
            Dim results() As Object = Me.Invoke("PlaceOrderNSE_MF_JO_AS", New Object() {sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, PurchasAmount, OldPurchasAmount, RedeemQty, OldRedeemQty, FolioNo, OrderNum, OldOrderDT, OrderType, NAV, ModOfHolding, AppSource, LocalOrderID})
            ' A reply without a value yields Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards 19 arguments and Nothing as userState.
        ''' </summary>
        Public Overloads Sub PlaceOrderNSE_MF_JO_ASAsync(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal PurchasAmount As Decimal, ByVal OldPurchasAmount As Decimal, ByVal RedeemQty As Decimal, ByVal OldRedeemQty As Decimal, ByVal FolioNo As String, ByVal OrderNum As Long, ByVal OldOrderDT As Long, ByVal OrderType As String, ByVal NAV As Double, ByVal ModOfHolding As String, ByVal AppSource As Integer, ByVal LocalOrderID As Integer)
            Me.PlaceOrderNSE_MF_JO_ASAsync(sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, PurchasAmount, OldPurchasAmount, RedeemQty, OldRedeemQty, FolioNo, OrderNum, OldOrderDT, OrderType, NAV, ModOfHolding, AppSource, LocalOrderID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking PlaceOrderNSE_MF_JO_AS.
        ''' </summary>
        Public Overloads Sub PlaceOrderNSE_MF_JO_ASAsync(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal PurchasAmount As Decimal, ByVal OldPurchasAmount As Decimal, ByVal RedeemQty As Decimal, ByVal OldRedeemQty As Decimal, ByVal FolioNo As String, ByVal OrderNum As Long, ByVal OldOrderDT As Long, ByVal OrderType As String, ByVal NAV As Double, ByVal ModOfHolding As String, ByVal AppSource As Integer, ByVal LocalOrderID As Integer, ByVal userState As Object)
            ' The delegate is created once per instance.
            If (Me.PlaceOrderNSE_MF_JO_ASOperationCompleted Is Nothing) Then
                Me.PlaceOrderNSE_MF_JO_ASOperationCompleted = AddressOf Me.OnPlaceOrderNSE_MF_JO_ASOperationCompleted
            End If
            ' The same 19 values, in the same order, as the blocking call.
            Me.InvokeAsync("PlaceOrderNSE_MF_JO_AS", New Object() {sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, PurchasAmount, OldPurchasAmount, RedeemQty, OldRedeemQty, FolioNo, OrderNum, OldOrderDT, OrderType, NAV, ModOfHolding, AppSource, LocalOrderID}, Me.PlaceOrderNSE_MF_JO_ASOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for PlaceOrderNSE_MF_JO_AS.
        ''' </summary>
        Private Sub OnPlaceOrderNSE_MF_JO_ASOperationCompleted(ByVal arg As Object)
            ' Skipped when nothing is subscribed.
            If (Not (Me.PlaceOrderNSE_MF_JO_ASCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises PlaceOrderNSE_MF_JO_ASCompleted.
                RaiseEvent PlaceOrderNSE_MF_JO_ASCompleted(Me, New PlaceOrderNSE_MF_JO_ASCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The shortest of the order calls that use OldOrderDT: 16 values ending at NAV, with no
        ''' AppSource.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PlaceOrderNSE_MF", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlaceOrderNSE_MF(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal PurchasAmount As Decimal, ByVal OldPurchasAmount As Decimal, ByVal RedeemQty As Decimal, ByVal OldRedeemQty As Decimal, ByVal FolioNo As String, ByVal OrderNum As Long, ByVal OldOrderDT As Long, ByVal OrderType As String, ByVal NAV As Double) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The 16-element array is in signature order.
            Dim results() As Object = Me.Invoke("PlaceOrderNSE_MF", New Object() {sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, PurchasAmount, OldPurchasAmount, RedeemQty, OldRedeemQty, FolioNo, OrderNum, OldOrderDT, OrderType, NAV})
            ' A reply without a value yields Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards 16 arguments and Nothing as userState.
        ''' </summary>
        Public Overloads Sub PlaceOrderNSE_MFAsync(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal PurchasAmount As Decimal, ByVal OldPurchasAmount As Decimal, ByVal RedeemQty As Decimal, ByVal OldRedeemQty As Decimal, ByVal FolioNo As String, ByVal OrderNum As Long, ByVal OldOrderDT As Long, ByVal OrderType As String, ByVal NAV As Double)
            Me.PlaceOrderNSE_MFAsync(sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, PurchasAmount, OldPurchasAmount, RedeemQty, OldRedeemQty, FolioNo, OrderNum, OldOrderDT, OrderType, NAV, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking PlaceOrderNSE_MF.
        ''' </summary>
        Public Overloads Sub PlaceOrderNSE_MFAsync(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal PurchasAmount As Decimal, ByVal OldPurchasAmount As Decimal, ByVal RedeemQty As Decimal, ByVal OldRedeemQty As Decimal, ByVal FolioNo As String, ByVal OrderNum As Long, ByVal OldOrderDT As Long, ByVal OrderType As String, ByVal NAV As Double, ByVal userState As Object)
            ' The delegate is created once per instance.
            If (Me.PlaceOrderNSE_MFOperationCompleted Is Nothing) Then
                Me.PlaceOrderNSE_MFOperationCompleted = AddressOf Me.OnPlaceOrderNSE_MFOperationCompleted
            End If
            ' The same 16 values as the blocking call.
            Me.InvokeAsync("PlaceOrderNSE_MF", New Object() {sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, PurchasAmount, OldPurchasAmount, RedeemQty, OldRedeemQty, FolioNo, OrderNum, OldOrderDT, OrderType, NAV}, Me.PlaceOrderNSE_MFOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for PlaceOrderNSE_MF.
        ''' </summary>
        Private Sub OnPlaceOrderNSE_MFOperationCompleted(ByVal arg As Object)
            ' Skipped when nothing is subscribed.
            If (Not (Me.PlaceOrderNSE_MFCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises PlaceOrderNSE_MFCompleted.
                RaiseEvent PlaceOrderNSE_MFCompleted(Me, New PlaceOrderNSE_MFCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends 14 values: the new units, NAV and amount as Decimals, the previous units, the
        ''' previous exchange order id as a Long, the folio, and finally the previous amount.
        ''' OldOrderAmount comes after sFolioNo, not next to dAmount.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ModifyOrderMF", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ModifyOrderMF(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal dUnits As Decimal, ByVal dNav As Decimal, ByVal dAmount As Decimal, ByVal dOldOrderUnits As Decimal, ByVal lOldExchOrderId As Long, ByVal sFolioNo As String, ByVal OldOrderAmount As Decimal) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The array order follows the signature, with lOldExchOrderId at index 11 and
            ' OldOrderAmount last.
            Dim results() As Object = Me.Invoke("ModifyOrderMF", New Object() {sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, dUnits, dNav, dAmount, dOldOrderUnits, lOldExchOrderId, sFolioNo, OldOrderAmount})
            ' A reply without a value yields Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards 14 arguments and Nothing as userState.
        ''' </summary>
        Public Overloads Sub ModifyOrderMFAsync(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal dUnits As Decimal, ByVal dNav As Decimal, ByVal dAmount As Decimal, ByVal dOldOrderUnits As Decimal, ByVal lOldExchOrderId As Long, ByVal sFolioNo As String, ByVal OldOrderAmount As Decimal)
            Me.ModifyOrderMFAsync(sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, dUnits, dNav, dAmount, dOldOrderUnits, lOldExchOrderId, sFolioNo, OldOrderAmount, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking ModifyOrderMF.
        ''' </summary>
        Public Overloads Sub ModifyOrderMFAsync(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal dUnits As Decimal, ByVal dNav As Decimal, ByVal dAmount As Decimal, ByVal dOldOrderUnits As Decimal, ByVal lOldExchOrderId As Long, ByVal sFolioNo As String, ByVal OldOrderAmount As Decimal, ByVal userState As Object)
            ' The delegate is created once per instance.
            If (Me.ModifyOrderMFOperationCompleted Is Nothing) Then
                Me.ModifyOrderMFOperationCompleted = AddressOf Me.OnModifyOrderMFOperationCompleted
            End If
            ' The same 14 values as the blocking call.
            Me.InvokeAsync("ModifyOrderMF", New Object() {sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, dUnits, dNav, dAmount, dOldOrderUnits, lOldExchOrderId, sFolioNo, OldOrderAmount}, Me.ModifyOrderMFOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for ModifyOrderMF.
        ''' </summary>
        Private Sub OnModifyOrderMFOperationCompleted(ByVal arg As Object)
            ' Skipped when nothing is subscribed, so the outcome of the modification is lost.
            If (Not (Me.ModifyOrderMFCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises ModifyOrderMFCompleted.
                RaiseEvent ModifyOrderMFCompleted(Me, New ModifyOrderMFCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends 12 values identifying the order to cancel, with the existing exchange order id as
        ''' a Long just before the folio.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CancelOrderMF", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CancelOrderMF(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal dUnits As Decimal, ByVal dNav As Decimal, ByVal dAmount As Decimal, ByVal lOldExchOrderId As Long, ByVal sFolioNo As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The 12-element array is in signature order.
            Dim results() As Object = Me.Invoke("CancelOrderMF", New Object() {sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, dUnits, dNav, dAmount, lOldExchOrderId, sFolioNo})
            ' A reply without a value yields Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards 12 arguments and Nothing as userState.
        ''' </summary>
        Public Overloads Sub CancelOrderMFAsync(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal dUnits As Decimal, ByVal dNav As Decimal, ByVal dAmount As Decimal, ByVal lOldExchOrderId As Long, ByVal sFolioNo As String)
            Me.CancelOrderMFAsync(sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, dUnits, dNav, dAmount, lOldExchOrderId, sFolioNo, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking CancelOrderMF. This calls the remote operation and is unrelated to
        ''' CancelAsync, which aborts a pending request.
        ''' </summary>
        Public Overloads Sub CancelOrderMFAsync(ByVal sClientCode As String, ByVal sOrderRequesterCode As String, ByVal sExch As String, ByVal iSchemeCode As Integer, ByVal sSymbol As String, ByVal sBuySell As String, ByVal sPurchaseType As String, ByVal dUnits As Decimal, ByVal dNav As Decimal, ByVal dAmount As Decimal, ByVal lOldExchOrderId As Long, ByVal sFolioNo As String, ByVal userState As Object)
            ' The delegate is created once per instance.
            If (Me.CancelOrderMFOperationCompleted Is Nothing) Then
                Me.CancelOrderMFOperationCompleted = AddressOf Me.OnCancelOrderMFOperationCompleted
            End If
            ' The same 12 values as the blocking call.
            Me.InvokeAsync("CancelOrderMF", New Object() {sClientCode, sOrderRequesterCode, sExch, iSchemeCode, sSymbol, sBuySell, sPurchaseType, dUnits, dNav, dAmount, lOldExchOrderId, sFolioNo}, Me.CancelOrderMFOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for CancelOrderMF.
        ''' </summary>
        Private Sub OnCancelOrderMFOperationCompleted(ByVal arg As Object)
            ' Skipped when nothing is subscribed.
            If (Not (Me.CancelOrderMFCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises CancelOrderMFCompleted.
                RaiseEvent CancelOrderMFCompleted(Me, New CancelOrderMFCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends six values. Amount and Brokerage are Doubles, written in the serializer's
        ''' round-trip form, so binary rounding such as 0.1 not being exact carries through.
        ''' iBrokerOrderId is a String and goes out as text.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CancelRejectedByExchOrder", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CancelRejectedByExchOrder(ByVal sClientCode As String, ByVal Buysell As String, ByVal Amount As Double, ByVal Brokerage As Double, ByVal ActivityBy As String, ByVal iBrokerOrderId As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The six-element array is in signature order.
            Dim results() As Object = Me.Invoke("CancelRejectedByExchOrder", New Object() {sClientCode, Buysell, Amount, Brokerage, ActivityBy, iBrokerOrderId})
            ' A reply without a value yields Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards six arguments and Nothing as userState.
        ''' </summary>
        Public Overloads Sub CancelRejectedByExchOrderAsync(ByVal sClientCode As String, ByVal Buysell As String, ByVal Amount As Double, ByVal Brokerage As Double, ByVal ActivityBy As String, ByVal iBrokerOrderId As String)
            Me.CancelRejectedByExchOrderAsync(sClientCode, Buysell, Amount, Brokerage, ActivityBy, iBrokerOrderId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking CancelRejectedByExchOrder.
        ''' </summary>
        Public Overloads Sub CancelRejectedByExchOrderAsync(ByVal sClientCode As String, ByVal Buysell As String, ByVal Amount As Double, ByVal Brokerage As Double, ByVal ActivityBy As String, ByVal iBrokerOrderId As String, ByVal userState As Object)
            ' The delegate is created once per instance.
            If (Me.CancelRejectedByExchOrderOperationCompleted Is Nothing) Then
                Me.CancelRejectedByExchOrderOperationCompleted = AddressOf Me.OnCancelRejectedByExchOrderOperationCompleted
            End If
            ' The same six values as the blocking call.
            Me.InvokeAsync("CancelRejectedByExchOrder", New Object() {sClientCode, Buysell, Amount, Brokerage, ActivityBy, iBrokerOrderId}, Me.CancelRejectedByExchOrderOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for CancelRejectedByExchOrder.
        ''' </summary>
        Private Sub OnCancelRejectedByExchOrderOperationCompleted(ByVal arg As Object)
            ' Skipped when nothing is subscribed.
            If (Not (Me.CancelRejectedByExchOrderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises CancelRejectedByExchOrderCompleted.
                RaiseEvent CancelRejectedByExchOrderCompleted(Me, New CancelRejectedByExchOrderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no input; the request element is sent empty and the reply is decoded into bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetpendingOrders", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetpendingOrders() As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' New Object(-1) {} has an upper bound of -1, which makes a zero-length array,
            ' matching the empty parameter list. Passing Nothing instead would not describe the
            ' parameters.
            Dim results() As Object = Me.Invoke("GetpendingOrders", New Object(-1) {})
            ' A reply without a value yields Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Untagged overload; it passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetpendingOrdersAsync()
            Me.GetpendingOrdersAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking GetpendingOrders; its only argument is the correlation token.
        ''' </summary>
        Public Overloads Sub GetpendingOrdersAsync(ByVal userState As Object)
            ' The delegate is created once per instance.
            If (Me.GetpendingOrdersOperationCompleted Is Nothing) Then
                Me.GetpendingOrdersOperationCompleted = AddressOf Me.OnGetpendingOrdersOperationCompleted
            End If
            ' Sends the same zero-length array as the blocking call.
            Me.InvokeAsync("GetpendingOrders", New Object(-1) {}, Me.GetpendingOrdersOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for GetpendingOrders.
        ''' </summary>
        Private Sub OnGetpendingOrdersOperationCompleted(ByVal arg As Object)
            ' Skipped when nothing is subscribed.
            If (Not (Me.GetpendingOrdersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises GetpendingOrdersCompleted.
                RaiseEvent GetpendingOrdersCompleted(Me, New GetpendingOrdersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a Long order id, a Char written as its numeric code, and a Short. The reply is
        ''' returned as a raw XmlElement, not mapped to a type, so callers must read its child nodes
        ''' themselves. With Option Strict Off, an Integer above 32767 passed for p_iRequestCount
        ''' narrows implicitly and throws OverflowException before any request is sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetExchConfirmation", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetExchConfirmation(ByVal p_lBrokerOrderID As Long, ByVal p_Exch As Char, ByVal p_iRequestCount As Short) As System.Xml.XmlElement
            ' The three-element array is in signature order.
            Dim results() As Object = Me.Invoke("GetExchConfirmation", New Object() {p_lBrokerOrderID, p_Exch, p_iRequestCount})
            ' The cast returns the response element, or Nothing when the reply carried none.
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        ''' <summary>
        ''' Untagged overload; it passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetExchConfirmationAsync(ByVal p_lBrokerOrderID As Long, ByVal p_Exch As Char, ByVal p_iRequestCount As Short)
            Me.GetExchConfirmationAsync(p_lBrokerOrderID, p_Exch, p_iRequestCount, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking GetExchConfirmation.
        ''' </summary>
        Public Overloads Sub GetExchConfirmationAsync(ByVal p_lBrokerOrderID As Long, ByVal p_Exch As Char, ByVal p_iRequestCount As Short, ByVal userState As Object)
            ' The delegate is created once per instance.
            If (Me.GetExchConfirmationOperationCompleted Is Nothing) Then
                Me.GetExchConfirmationOperationCompleted = AddressOf Me.OnGetExchConfirmationOperationCompleted
            End If
            ' The same three values as the blocking call.
            Me.InvokeAsync("GetExchConfirmation", New Object() {p_lBrokerOrderID, p_Exch, p_iRequestCount}, Me.GetExchConfirmationOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for GetExchConfirmation.
        ''' </summary>
        Private Sub OnGetExchConfirmationOperationCompleted(ByVal arg As Object)
            ' Skipped when nothing is subscribed.
            If (Not (Me.GetExchConfirmationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises GetExchConfirmationCompleted with the raw XML result slot.
                RaiseEvent GetExchConfirmationCompleted(Me, New GetExchConfirmationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes sClientCode and returns base64-decoded bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetClientInfo", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetClientInfo(ByVal sClientCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' One-element argument array.
            Dim results() As Object = Me.Invoke("GetClientInfo", New Object() {sClientCode})
            ' A reply without a value yields Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Untagged overload; it passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetClientInfoAsync(ByVal sClientCode As String)
            Me.GetClientInfoAsync(sClientCode, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking GetClientInfo.
        ''' </summary>
        Public Overloads Sub GetClientInfoAsync(ByVal sClientCode As String, ByVal userState As Object)
            ' The delegate is created once per instance.
            If (Me.GetClientInfoOperationCompleted Is Nothing) Then
                Me.GetClientInfoOperationCompleted = AddressOf Me.OnGetClientInfoOperationCompleted
            End If
            ' Sends the same single element as the blocking form.
            Me.InvokeAsync("GetClientInfo", New Object() {sClientCode}, Me.GetClientInfoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for GetClientInfo.
        ''' </summary>
        Private Sub OnGetClientInfoOperationCompleted(ByVal arg As Object)
            ' Skipped when nothing is subscribed.
            If (Not (Me.GetClientInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises GetClientInfoCompleted.
                RaiseEvent GetClientInfoCompleted(Me, New GetClientInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends three strings, Exch, RequestType and BuySell, in that order; no client code is
        ''' involved. The reply is decoded into bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetOrdersForDealer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetOrdersForDealer(ByVal Exch As String, ByVal RequestType As String, ByVal BuySell As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The three-element array is in signature order.
            Dim results() As Object = Me.Invoke("GetOrdersForDealer", New Object() {Exch, RequestType, BuySell})
            ' A reply without a value yields Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Untagged overload; it passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetOrdersForDealerAsync(ByVal Exch As String, ByVal RequestType As String, ByVal BuySell As String)
            Me.GetOrdersForDealerAsync(Exch, RequestType, BuySell, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking GetOrdersForDealer.
        ''' </summary>
        Public Overloads Sub GetOrdersForDealerAsync(ByVal Exch As String, ByVal RequestType As String, ByVal BuySell As String, ByVal userState As Object)
            ' The delegate is created once per instance.
            If (Me.GetOrdersForDealerOperationCompleted Is Nothing) Then
                Me.GetOrdersForDealerOperationCompleted = AddressOf Me.OnGetOrdersForDealerOperationCompleted
            End If
            ' The same three strings as the blocking call.
            Me.InvokeAsync("GetOrdersForDealer", New Object() {Exch, RequestType, BuySell}, Me.GetOrdersForDealerOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for GetOrdersForDealer.
        ''' </summary>
        Private Sub OnGetOrdersForDealerOperationCompleted(ByVal arg As Object)
            ' Skipped when nothing is subscribed.
            If (Not (Me.GetOrdersForDealerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises GetOrdersForDealerCompleted.
                RaiseEvent GetOrdersForDealerCompleted(Me, New GetOrdersForDealerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends three strings and returns the Boolean the service reports. The element names
        ''' Clientcode and Activityby are spelled as the parameters are.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MFActivity", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MFActivity(ByVal Clientcode As String, ByVal Activity As String, ByVal Activityby As String) As Boolean
            ' The three-element array is in signature order.
            Dim results() As Object = Me.Invoke("MFActivity", New Object() {Clientcode, Activity, Activityby})
            ' A missing value converts from Nothing to False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Untagged overload; it passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub MFActivityAsync(ByVal Clientcode As String, ByVal Activity As String, ByVal Activityby As String)
            Me.MFActivityAsync(Clientcode, Activity, Activityby, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking MFActivity.
        ''' </summary>
        Public Overloads Sub MFActivityAsync(ByVal Clientcode As String, ByVal Activity As String, ByVal Activityby As String, ByVal userState As Object)
            ' The delegate is created once per instance.
            If (Me.MFActivityOperationCompleted Is Nothing) Then
                Me.MFActivityOperationCompleted = AddressOf Me.OnMFActivityOperationCompleted
            End If
            ' The same three strings as the blocking call.
            Me.InvokeAsync("MFActivity", New Object() {Clientcode, Activity, Activityby}, Me.MFActivityOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for MFActivity.
        ''' </summary>
        Private Sub OnMFActivityOperationCompleted(ByVal arg As Object)
            ' Skipped when nothing is subscribed.
            If (Not (Me.MFActivityCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises MFActivityCompleted.
                RaiseEvent MFActivityCompleted(Me, New MFActivityCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' SchemeId is sent as a String here, although the order calls take the scheme code as an
        ''' Integer, so callers convert it themselves. The reply is decoded into bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSchemeNav", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSchemeNav(ByVal SchemeId As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' One-element argument array.
            Dim results() As Object = Me.Invoke("GetSchemeNav", New Object() {SchemeId})
            ' A reply without a value yields Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Untagged overload; it passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetSchemeNavAsync(ByVal SchemeId As String)
            Me.GetSchemeNavAsync(SchemeId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking GetSchemeNav.
        ''' </summary>
        Public Overloads Sub GetSchemeNavAsync(ByVal SchemeId As String, ByVal userState As Object)
            ' The delegate is created once per instance.
            If (Me.GetSchemeNavOperationCompleted Is Nothing) Then
                Me.GetSchemeNavOperationCompleted = AddressOf Me.OnGetSchemeNavOperationCompleted
            End If
            ' Sends the same single element as the blocking form.
            Me.InvokeAsync("GetSchemeNav", New Object() {SchemeId}, Me.GetSchemeNavOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for GetSchemeNav.
        ''' </summary>
        Private Sub OnGetSchemeNavOperationCompleted(ByVal arg As Object)
            ' Skipped when nothing is subscribed.
            If (Not (Me.GetSchemeNavCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises GetSchemeNavCompleted.
                RaiseEvent GetSchemeNavCompleted(Me, New GetSchemeNavCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The element name here is ClientCode, with no s prefix, unlike the sClientCode of the
        ''' other lookups. The reply is decoded into bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetRMSMarginDetails", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRMSMarginDetails(ByVal ClientCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' One-element argument array.
            Dim results() As Object = Me.Invoke("GetRMSMarginDetails", New Object() {ClientCode})
            ' A reply without a value yields Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Untagged overload; it passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetRMSMarginDetailsAsync(ByVal ClientCode As String)
            Me.GetRMSMarginDetailsAsync(ClientCode, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking GetRMSMarginDetails.
        ''' </summary>
        Public Overloads Sub GetRMSMarginDetailsAsync(ByVal ClientCode As String, ByVal userState As Object)
            ' The delegate is created once per instance.
            If (Me.GetRMSMarginDetailsOperationCompleted Is Nothing) Then
                Me.GetRMSMarginDetailsOperationCompleted = AddressOf Me.OnGetRMSMarginDetailsOperationCompleted
            End If
            ' Sends the same single element as the blocking form.
            Me.InvokeAsync("GetRMSMarginDetails", New Object() {ClientCode}, Me.GetRMSMarginDetailsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for GetRMSMarginDetails.
        ''' </summary>
        Private Sub OnGetRMSMarginDetailsOperationCompleted(ByVal arg As Object)
            ' Skipped when nothing is subscribed.
            If (Not (Me.GetRMSMarginDetailsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises GetRMSMarginDetailsCompleted.
                RaiseEvent GetRMSMarginDetailsCompleted(Me, New GetRMSMarginDetailsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Aborts the pending async call that was started with this same userState object; that
        ''' call's completed event then reports Cancelled instead of a result. Calls started through
        ''' the untagged overloads are matched by passing Nothing. Blocking calls cannot be
        ''' cancelled this way.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' All cancellation logic lives in the base class.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether a URL points at a server on this machine. The host must be LocalHost,
        ''' compared ordinally without regard to case, and the port must be 1024 or above. For
        ''' example, host LocalHost on port 8080 gives True, while the same host on port 80, or any
        ''' other host on port 8080, gives False. A loopback address written as digits is not
        ''' matched, because only the host text is compared.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A Nothing URL, or one that is the String.Empty instance, returns False before
            ' parsing.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' New Uri throws UriFormatException for a relative or malformed string. The exception
            ' propagates out of whichever Url setter or constructor called this.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' When the URL names no port, Uri reports the scheme default, 80 for http and 443 for
            ' https. Both are below 1024, so a plain LocalHost URL without a port counts as not
            ' local here.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
