' Acts as a SOAP client for a remote back-office service: each public operation packs its
' arguments, in declared order, into an object array, hands it with the operation name to the
' inherited Invoke or InvokeAsync, and casts the returned slots back to typed values. Blocking
' calls return result slot zero and copy any ByRef flag back from slot one. Async variants lazily
' cache one SendOrPostCallback per operation and, when a handler is attached, raise a matching
' Completed event carrying results, error, cancellation and user state. The endpoint comes from
' application settings at construction, and a private flag couples the shadowed Url and
' UseDefaultCredentials properties.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WebWireSurve

    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over these members. DesignerCategory("code")
    ''' keeps the designer from opening the class as a component surface. The binding name
    ''' ServiceSoap ties the operations below to that binding. Every operation attribute further
    ''' down repeats the same request and response namespace, so changing the service namespace
    ''' means editing the binding attribute and each method attribute together.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://backoffice.example/")>  _
    Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' One completion callback per operation, created on the first Async call of that operation
        ''' and reused by later calls on the same instance. A Nothing value only means that
        ''' operation has never been started asynchronously; the field is never cleared once set.
        ''' </summary>
        Private ZeroTerminalRequestOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Cached callback for Bodrahvtt; it routes every asynchronous completion of that operation
        ''' to OnBodrahvttOperationCompleted.
        ''' </summary>
        Private BodrahvttOperationCompleted As System.Threading.SendOrPostCallback

        Private BodrahvttNewOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Like the other callback fields, this one is assigned without locking, so two threads
        ''' starting the first FnooutStanding call together may each build a delegate; both point at
        ''' the same handler, so the outcome is the same.
        ''' </summary>
        Private FnooutStandingOperationCompleted As System.Threading.SendOrPostCallback

        Private FnooutStandingNewOperationCompleted As System.Threading.SendOrPostCallback

        Private GetCashPLSummaryOperationCompleted As System.Threading.SendOrPostCallback

        Private GetCashPLSummaryNewOperationCompleted As System.Threading.SendOrPostCallback

        Private GetCashPLSummaryNew1OperationCompleted As System.Threading.SendOrPostCallback

        Private GetFOPLSummaryOperationCompleted As System.Threading.SendOrPostCallback

        Private GetFOPLSummaryNewOperationCompleted As System.Threading.SendOrPostCallback

        Private CheckBlockSellOperationCompleted As System.Threading.SendOrPostCallback

        Private CheckBlockSellNewOperationCompleted As System.Threading.SendOrPostCallback

        Private GetClientDPDetailOperationCompleted As System.Threading.SendOrPostCallback

        Private GetBirthDayOperationCompleted As System.Threading.SendOrPostCallback

        Private GetDateTimeOperationCompleted As System.Threading.SendOrPostCallback

        Private GetClientsLocalSingleNewOperationCompleted As System.Threading.SendOrPostCallback

        Private GetHoldLocalNewOperationCompleted As System.Threading.SendOrPostCallback

        Private GetTradeLocalNewOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Cached callback for CheckIWINLogin completions, built on first use by
        ''' CheckIWINLoginAsync.
        ''' </summary>
        Private CheckIWINLoginOperationCompleted As System.Threading.SendOrPostCallback

        Private WireBODOperationCompleted As System.Threading.SendOrPostCallback

        Private WireHoldingOperationCompleted As System.Threading.SendOrPostCallback

        Private WireHoldingFNOOperationCompleted As System.Threading.SendOrPostCallback

        Private WireUndlvOperationCompleted As System.Threading.SendOrPostCallback

        Private WIRELmtStatOperationCompleted As System.Threading.SendOrPostCallback

        Private GetShortClientsOperationCompleted As System.Threading.SendOrPostCallback

        Private GetShortClientsHoldOperationCompleted As System.Threading.SendOrPostCallback

        Private WIRECheckValidClientOperationCompleted As System.Threading.SendOrPostCallback

        Private WIRELoadValidClientOperationCompleted As System.Threading.SendOrPostCallback

        Private WIREGetAllRequestsOperationCompleted As System.Threading.SendOrPostCallback

        Private WIREContactInfoOperationCompleted As System.Threading.SendOrPostCallback

        Private WIREBrokerageInfoOperationCompleted As System.Threading.SendOrPostCallback

        Private WIRERealTimeOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' The ClientActi fields from here down follow the same lazy pattern; each name pairs with
        ''' an OnXOperationCompleted method and an XCompleted event of the same stem.
        ''' </summary>
        Private ClientActiValidateEMPIdOperationCompleted As System.Threading.SendOrPostCallback

        Private ClientActiDBvalidatePANOperationCompleted As System.Threading.SendOrPostCallback

        Private ClientActiDBvalidatePANNewOperationCompleted As System.Threading.SendOrPostCallback

        Private ClientActiDBvalidatePANByDefaultOperationCompleted As System.Threading.SendOrPostCallback

        Private ClientActiNewClientIDCheckNewFinalOperationCompleted As System.Threading.SendOrPostCallback

        Private ClientActiNewClientIDCheckNewOperationCompleted As System.Threading.SendOrPostCallback

        Private ClientActiCheckNewIdOperationCompleted As System.Threading.SendOrPostCallback

        Private ClientActiCheckNewIdNewOperationCompleted As System.Threading.SendOrPostCallback

        Private ClientActiClientIDNewOperationCompleted As System.Threading.SendOrPostCallback

        Private ClientActiNewClientIDOperationCompleted As System.Threading.SendOrPostCallback

        Private ClientActiNewClientIDNewOperationCompleted As System.Threading.SendOrPostCallback

        Private ClientActiDataOperationCompleted As System.Threading.SendOrPostCallback

        Private ClientActiDataNewOperationCompleted As System.Threading.SendOrPostCallback

        Private validateformnoOperationCompleted As System.Threading.SendOrPostCallback

        Private ClientActiCheckIdInAllSegmentOperationCompleted As System.Threading.SendOrPostCallback

        Private ClientActiIsClientIDPresentCommCurrOperationCompleted As System.Threading.SendOrPostCallback

        Private ClientActiData_23OperationCompleted As System.Threading.SendOrPostCallback

        Private ClientActi_GetRmEmpIdOperationCompleted As System.Threading.SendOrPostCallback

        Private ClientActi_GetEmpEmailIdOperationCompleted As System.Threading.SendOrPostCallback

        Private CheckExistClintEmailIdOrMobileNOOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Records whether UseDefaultCredentials is under the caller's control. While it is False,
        ''' moving Url from a local endpoint to a non-local one switches default credentials off
        ''' automatically; once True, the Url setter leaves credentials alone.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean

        ''' <summary>
        ''' Builds a client pointed at the configured endpoint and decides the initial credential
        ''' policy from whether that endpoint counts as local, using IsLocalFileSystemWebService.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' The assignment goes through the shadowed Url setter below. At this moment MyBase.Url
            ' has not been set by this class, so the local check on the old value is False and the
            ' setter only stores the new URL. A setting that System.Uri cannot parse makes the
            ' later local check throw out of this constructor.
            Me.Url = My.MySettings.Default.Surveillance_WebWireSurve_Service
            ' Example: a configured URL with host localhost and port 8080 passes the check, so the
            ' first branch runs; the same host on the default HTTP port 80 fails it and the Else
            ' branch runs.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Setting the shadowed property also sets the explicit flag to True, which is why
                ' the next line must come after it and reset the flag; swapping the two lines
                ' would leave the flag True and disable the automatic switch-off in the Url
                ' setter.
                Me.UseDefaultCredentials = true
                ' Marks the default credentials as automatic, so a later move to a non-local Url
                ' may turn them off again.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local endpoint the flag is set True at once, so later Url changes
                ' never touch UseDefaultCredentials unless the caller sets it; default credentials
                ' stay at whatever the base class starts with.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub

        ''' <summary>
        ''' Shadows rather than overrides, so this logic runs only when the object is accessed
        ''' through this class; code holding it as a SoapHttpClientProtocol or WebClientProtocol
        ''' reaches the base Url directly and skips the credential adjustment.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                ' Reads straight from the base class; no state of its own is kept for the URL.
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold: the current URL is local, credentials were set
                ' automatically rather than by the caller, and the new URL is not local. Example:
                ' localhost port 8080 to a remote host on port 80 turns default credentials off;
                ' localhost 8080 to localhost 9090 leaves them on.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the explicit flag stays False; going
                    ' through the shadowed setter here would mark the change as the caller's own.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new URL is stored after the check because the check must see the old value
                ' in MyBase.Url; reversing the order would compare the new URL with itself.
                MyBase.Url = value
            End Set
        End Property

        ''' <summary>
        ''' Shadowed for the same reason as Url, so any assignment through this class is recorded as
        ''' an explicit choice that the Url setter must then respect.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' Stores the value first, then records the choice; assigning False here keeps it
                ' False across later Url changes.
                MyBase.UseDefaultCredentials = value
                ' Once True this flag is never reset by anything but the constructor, so an
                ' explicit choice is permanent for the life of the instance.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property

        ''' <summary>
        ''' Each Completed event gets a hidden backing field named with an Event suffix, which the
        ''' completion handlers test before raising; with no subscriber the result of the
        ''' asynchronous call, including any error, is dropped without notice.
        ''' </summary>
        Public Event ZeroTerminalRequestCompleted As ZeroTerminalRequestCompletedEventHandler

        ''' <summary>
        ''' Raised once per finished BodrahvttAsync call, through the callback the base class posts
        ''' back to the context captured when the call began.
        ''' </summary>
        Public Event BodrahvttCompleted As BodrahvttCompletedEventHandler

        Public Event BodrahvttNewCompleted As BodrahvttNewCompletedEventHandler

        Public Event FnooutStandingCompleted As FnooutStandingCompletedEventHandler

        Public Event FnooutStandingNewCompleted As FnooutStandingNewCompletedEventHandler

        Public Event GetCashPLSummaryCompleted As GetCashPLSummaryCompletedEventHandler

        Public Event GetCashPLSummaryNewCompleted As GetCashPLSummaryNewCompletedEventHandler

        Public Event GetCashPLSummaryNew1Completed As GetCashPLSummaryNew1CompletedEventHandler

        Public Event GetFOPLSummaryCompleted As GetFOPLSummaryCompletedEventHandler

        Public Event GetFOPLSummaryNewCompleted As GetFOPLSummaryNewCompletedEventHandler

        Public Event CheckBlockSellCompleted As CheckBlockSellCompletedEventHandler

        Public Event CheckBlockSellNewCompleted As CheckBlockSellNewCompletedEventHandler

        Public Event GetClientDPDetailCompleted As GetClientDPDetailCompletedEventHandler

        Public Event GetBirthDayCompleted As GetBirthDayCompletedEventHandler

        Public Event GetDateTimeCompleted As GetDateTimeCompletedEventHandler

        Public Event GetClientsLocalSingleNewCompleted As GetClientsLocalSingleNewCompletedEventHandler

        Public Event GetHoldLocalNewCompleted As GetHoldLocalNewCompletedEventHandler

        Public Event GetTradeLocalNewCompleted As GetTradeLocalNewCompletedEventHandler

        ''' <summary>
        ''' Subscribers to CheckIWINLoginCompleted receive the String result and any error in the
        ''' event arguments; nothing is raised for the blocking CheckIWINLogin call.
        ''' </summary>
        Public Event CheckIWINLoginCompleted As CheckIWINLoginCompletedEventHandler

        Public Event WireBODCompleted As WireBODCompletedEventHandler

        Public Event WireHoldingCompleted As WireHoldingCompletedEventHandler

        Public Event WireHoldingFNOCompleted As WireHoldingFNOCompletedEventHandler

        Public Event WireUndlvCompleted As WireUndlvCompletedEventHandler

        Public Event WIRELmtStatCompleted As WIRELmtStatCompletedEventHandler

        Public Event GetShortClientsCompleted As GetShortClientsCompletedEventHandler

        Public Event GetShortClientsHoldCompleted As GetShortClientsHoldCompletedEventHandler

        Public Event WIRECheckValidClientCompleted As WIRECheckValidClientCompletedEventHandler

        Public Event WIRELoadValidClientCompleted As WIRELoadValidClientCompletedEventHandler

        Public Event WIREGetAllRequestsCompleted As WIREGetAllRequestsCompletedEventHandler

        Public Event WIREContactInfoCompleted As WIREContactInfoCompletedEventHandler

        Public Event WIREBrokerageInfoCompleted As WIREBrokerageInfoCompletedEventHandler

        Public Event WIRERealTimeCompleted As WIRERealTimeCompletedEventHandler

        ''' <summary>
        ''' Events from here to the end of the list belong to the ClientActi group and the remaining
        ''' checks; each is raised only by its own OnXOperationCompleted handler.
        ''' </summary>
        Public Event ClientActiValidateEMPIdCompleted As ClientActiValidateEMPIdCompletedEventHandler

        Public Event ClientActiDBvalidatePANCompleted As ClientActiDBvalidatePANCompletedEventHandler

        Public Event ClientActiDBvalidatePANNewCompleted As ClientActiDBvalidatePANNewCompletedEventHandler

        Public Event ClientActiDBvalidatePANByDefaultCompleted As ClientActiDBvalidatePANByDefaultCompletedEventHandler

        Public Event ClientActiNewClientIDCheckNewFinalCompleted As ClientActiNewClientIDCheckNewFinalCompletedEventHandler

        Public Event ClientActiNewClientIDCheckNewCompleted As ClientActiNewClientIDCheckNewCompletedEventHandler

        Public Event ClientActiCheckNewIdCompleted As ClientActiCheckNewIdCompletedEventHandler

        Public Event ClientActiCheckNewIdNewCompleted As ClientActiCheckNewIdNewCompletedEventHandler

        Public Event ClientActiClientIDNewCompleted As ClientActiClientIDNewCompletedEventHandler

        Public Event ClientActiNewClientIDCompleted As ClientActiNewClientIDCompletedEventHandler

        Public Event ClientActiNewClientIDNewCompleted As ClientActiNewClientIDNewCompletedEventHandler

        Public Event ClientActiDataCompleted As ClientActiDataCompletedEventHandler

        Public Event ClientActiDataNewCompleted As ClientActiDataNewCompletedEventHandler

        Public Event validateformnoCompleted As validateformnoCompletedEventHandler

        Public Event ClientActiCheckIdInAllSegmentCompleted As ClientActiCheckIdInAllSegmentCompletedEventHandler

        Public Event ClientActiIsClientIDPresentCommCurrCompleted As ClientActiIsClientIDPresentCommCurrCompletedEventHandler

        Public Event ClientActiData_23Completed As ClientActiData_23CompletedEventHandler

        Public Event ClientActi_GetRmEmpIdCompleted As ClientActi_GetRmEmpIdCompletedEventHandler

        Public Event ClientActi_GetEmpEmailIdCompleted As ClientActi_GetEmpEmailIdCompletedEventHandler

        Public Event CheckExistClintEmailIdOrMobileNOCompleted As CheckExistClintEmailIdOrMobileNOCompletedEventHandler

        ''' <summary>
        ''' The SOAPAction and namespaces here, with Literal use and Wrapped style, make each
        ''' parameter a child element of a wrapper named after the operation, in parameter order;
        ''' reordering parameters changes the message.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/ZeroTerminalRequest", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ZeroTerminalRequest(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The string passed to Invoke must match this method's own name, because the base
            ' class looks up the method's SOAP metadata by that name; renaming the method without
            ' updating the string breaks the call. The array order matches the declared parameter
            ' order.
            Dim results() As Object = Me.Invoke("ZeroTerminalRequest", New Object() {p_sClientCode, p_ConnectionType, bIsCompress})
            ' Slot one carries the flag sent back for the ByRef bIsCompress parameter; the value
            ' the caller passed in is overwritten. If the slot holds Nothing, the VB conversion
            ' gives False.
            bIsCompress = CType(results(1),Boolean)
            ' Slot zero is the base64-encoded return element, already decoded to raw bytes by the
            ' serializer; the method does not inspect or decompress them.
            Return CType(results(0),Byte())
        End Function

        ''' <summary>
        ''' Convenience overload that starts the call with no user state; such a call cannot be
        ''' singled out later through CancelAsync, which matches on user state.
        ''' </summary>
        Public Overloads Sub ZeroTerminalRequestAsync(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            Me.ZeroTerminalRequestAsync(p_sClientCode, p_ConnectionType, bIsCompress, Nothing)
        End Sub

        ''' <summary>
        ''' Unlike the blocking version, bIsCompress is ByVal here, so the returned flag reaches the
        ''' caller only through the Results array carried by the event arguments.
        ''' </summary>
        Public Overloads Sub ZeroTerminalRequestAsync(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            ' Lazy creation of the shared callback; after the first call the same delegate is
            ' reused, so the handler is never bound more than once per operation.
            If (Me.ZeroTerminalRequestOperationCompleted Is Nothing) Then
                Me.ZeroTerminalRequestOperationCompleted = AddressOf Me.OnZeroTerminalRequestOperationCompleted
            End If
            ' Returns immediately; the request runs in the background and the outcome arrives only
            ' through OnZeroTerminalRequestOperationCompleted.
            Me.InvokeAsync("ZeroTerminalRequest", New Object() {p_sClientCode, p_ConnectionType, bIsCompress}, Me.ZeroTerminalRequestOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler invoked by the base class with an InvokeCompletedEventArgs boxed as
        ''' Object.
        ''' </summary>
        Private Sub OnZeroTerminalRequestOperationCompleted(ByVal arg As Object)
            ' Tests the hidden event field; without a subscriber nothing is cast or raised, so an
            ' error from the call is silently lost.
            If (Not (Me.ZeroTerminalRequestCompletedEvent) Is Nothing) Then
                ' The cast succeeds only because the base class always passes
                ' InvokeCompletedEventArgs to callbacks given to InvokeAsync.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results holds the same slots as in the blocking call: the bytes at index zero
                ' and the returned flag at index one. Reading Result on the new event args is the
                ' caller's concern.
                RaiseEvent ZeroTerminalRequestCompleted(Me, New ZeroTerminalRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Returns a DataSet deserialized from the literal response; the single string argument is
        ''' sent as one child element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/Bodrahvtt", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Bodrahvtt(ByVal ClientCode As String) As System.Data.DataSet
            ' One-element argument array; passing Nothing for ClientCode still sends a slot, and
            ' what the service does with it is outside this class.
            Dim results() As Object = Me.Invoke("Bodrahvtt", New Object() {ClientCode})
            ' If the response carries no DataSet, slot zero is Nothing and the conversion returns
            ' Nothing rather than throwing, so callers should test before use.
            Return CType(results(0),System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Delegates to the full overload with Nothing as the user state.
        ''' </summary>
        Public Overloads Sub BodrahvttAsync(ByVal ClientCode As String)
            Me.BodrahvttAsync(ClientCode, Nothing)
        End Sub

        ''' <summary>
        ''' Starts Bodrahvtt in the background; the DataSet arrives through BodrahvttCompleted.
        ''' </summary>
        Public Overloads Sub BodrahvttAsync(ByVal ClientCode As String, ByVal userState As Object)
            ' Same lazy callback rule as every other operation: created once, then reused.
            If (Me.BodrahvttOperationCompleted Is Nothing) Then
                Me.BodrahvttOperationCompleted = AddressOf Me.OnBodrahvttOperationCompleted
            End If
            ' The operation name string must stay identical to the blocking method's name so the
            ' base class finds the matching SOAP metadata.
            Me.InvokeAsync("Bodrahvtt", New Object() {ClientCode}, Me.BodrahvttOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Forwards completion data to subscribers; does nothing when BodrahvttCompleted has no
        ''' handler.
        ''' </summary>
        Private Sub OnBodrahvttOperationCompleted(ByVal arg As Object)
            If (Not (Me.BodrahvttCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results index zero holds the DataSet; Error is set instead when the call failed
                ' or was cancelled.
                RaiseEvent BodrahvttCompleted(Me, New BodrahvttCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Byte-array counterpart of Bodrahvtt with an in-and-out compression flag, following the
        ''' same two-slot result layout as ZeroTerminalRequest.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/BodrahvttNew", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function BodrahvttNew(ByVal ClientCode As String, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Two request slots in declared order: ClientCode then bIsCompress.
            Dim results() As Object = Me.Invoke("BodrahvttNew", New Object() {ClientCode, bIsCompress})
            ' Copies the service's flag back into the caller's variable; a caller who passed True
            ' may get False back.
            bIsCompress = CType(results(1),Boolean)
            ' Raw bytes are returned unchanged; any decoding according to the flag is left to the
            ' caller.
            Return CType(results(0),Byte())
        End Function

        ''' <summary>
        ''' Starts BodrahvttNew without user state; the flag is sent but cannot be updated in the
        ''' caller's variable.
        ''' </summary>
        Public Overloads Sub BodrahvttNewAsync(ByVal ClientCode As String, ByVal bIsCompress As Boolean)
            Me.BodrahvttNewAsync(ClientCode, bIsCompress, Nothing)
        End Sub

        ''' <summary>
        ''' Sends the same two-element array as the blocking call and hands completion to
        ''' OnBodrahvttNewOperationCompleted.
        ''' </summary>
        Public Overloads Sub BodrahvttNewAsync(ByVal ClientCode As String, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.BodrahvttNewOperationCompleted Is Nothing) Then
                Me.BodrahvttNewOperationCompleted = AddressOf Me.OnBodrahvttNewOperationCompleted
            End If
            Me.InvokeAsync("BodrahvttNew", New Object() {ClientCode, bIsCompress}, Me.BodrahvttNewOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises BodrahvttNewCompleted only when someone listens; the args carry both the bytes
        ''' and the returned flag in Results.
        ''' </summary>
        Private Sub OnBodrahvttNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.BodrahvttNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent BodrahvttNewCompleted(Me, New BodrahvttNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Single-argument query returning a DataSet, with the same result handling as Bodrahvtt.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/FnooutStanding", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FnooutStanding(ByVal sClientCode As String) As System.Data.DataSet
            ' The parameter is named sClientCode here, but only its position in the array matters
            ' to Invoke.
            Dim results() As Object = Me.Invoke("FnooutStanding", New Object() {sClientCode})
            ' A missing DataSet comes back as Nothing rather than an exception.
            Return CType(results(0),System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Starts FnooutStanding with no user state.
        ''' </summary>
        Public Overloads Sub FnooutStandingAsync(ByVal sClientCode As String)
            Me.FnooutStandingAsync(sClientCode, Nothing)
        End Sub

        ''' <summary>
        ''' Background counterpart of FnooutStanding; the DataSet is delivered through
        ''' FnooutStandingCompleted.
        ''' </summary>
        Public Overloads Sub FnooutStandingAsync(ByVal sClientCode As String, ByVal userState As Object)
            If (Me.FnooutStandingOperationCompleted Is Nothing) Then
                Me.FnooutStandingOperationCompleted = AddressOf Me.OnFnooutStandingOperationCompleted
            End If
            Me.InvokeAsync("FnooutStanding", New Object() {sClientCode}, Me.FnooutStandingOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler; unsubscribed completions are dropped.
        ''' </summary>
        Private Sub OnFnooutStandingOperationCompleted(ByVal arg As Object)
            If (Not (Me.FnooutStandingCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FnooutStandingCompleted(Me, New FnooutStandingCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same request as FnooutStanding but the response element is base64 binary, so the result
        ''' is a byte array instead of a DataSet; no ByRef flag is involved.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/FnooutStandingNew", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FnooutStandingNew(ByVal sClientCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("FnooutStandingNew", New Object() {sClientCode})
            ' Slot zero only; there is no second result slot for this operation.
            Return CType(results(0),Byte())
        End Function

        ''' <summary>
        ''' Starts FnooutStandingNew with no user state.
        ''' </summary>
        Public Overloads Sub FnooutStandingNewAsync(ByVal sClientCode As String)
            Me.FnooutStandingNewAsync(sClientCode, Nothing)
        End Sub

        ''' <summary>
        ''' Caches OnFnooutStandingNewOperationCompleted on first use and starts the background
        ''' call.
        ''' </summary>
        Public Overloads Sub FnooutStandingNewAsync(ByVal sClientCode As String, ByVal userState As Object)
            If (Me.FnooutStandingNewOperationCompleted Is Nothing) Then
                Me.FnooutStandingNewOperationCompleted = AddressOf Me.OnFnooutStandingNewOperationCompleted
            End If
            Me.InvokeAsync("FnooutStandingNew", New Object() {sClientCode}, Me.FnooutStandingNewOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Wraps the finished call's Results, Error, Cancelled and UserState into
        ''' FnooutStandingNewCompletedEventArgs for subscribers.
        ''' </summary>
        Private Sub OnFnooutStandingNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.FnooutStandingNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FnooutStandingNewCompleted(Me, New FnooutStandingNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Three string arguments: client code and the two dates. The dates travel as plain
        ''' strings, so their format is whatever the caller supplies; this class does no parsing or
        ''' validation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/GetCashPLSummary", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCashPLSummary(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String) As System.Data.DataSet
            ' Array order ClientCode, StartDT, EndDT must match the declared order; swapping the
            ' two dates here would silently swap them on the wire.
            Dim results() As Object = Me.Invoke("GetCashPLSummary", New Object() {ClientCode, StartDT, EndDT})
            ' Returns Nothing if the response has no DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Starts GetCashPLSummary with no user state.
        ''' </summary>
        Public Overloads Sub GetCashPLSummaryAsync(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String)
            Me.GetCashPLSummaryAsync(ClientCode, StartDT, EndDT, Nothing)
        End Sub

        ''' <summary>
        ''' Background form of GetCashPLSummary; the three strings are sent in the same order as the
        ''' blocking call.
        ''' </summary>
        Public Overloads Sub GetCashPLSummaryAsync(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String, ByVal userState As Object)
            If (Me.GetCashPLSummaryOperationCompleted Is Nothing) Then
                Me.GetCashPLSummaryOperationCompleted = AddressOf Me.OnGetCashPLSummaryOperationCompleted
            End If
            Me.InvokeAsync("GetCashPLSummary", New Object() {ClientCode, StartDT, EndDT}, Me.GetCashPLSummaryOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises GetCashPLSummaryCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OnGetCashPLSummaryOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCashPLSummaryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCashPLSummaryCompleted(Me, New GetCashPLSummaryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Five request slots: client code, two date strings, the compression flag and the
        ''' connection type. The flag sits fourth here, unlike ZeroTerminalRequest, where it is
        ''' third, yet it still comes back in result slot one.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/GetCashPLSummaryNew", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCashPLSummaryNew(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String, ByRef bIsCompress As Boolean, ByVal p_ConnectionType As ClientConnectionTypes) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' bIsCompress is sent as its current value; p_ConnectionType is serialized by its enum
            ' member name under literal encoding.
            Dim results() As Object = Me.Invoke("GetCashPLSummaryNew", New Object() {ClientCode, StartDT, EndDT, bIsCompress, p_ConnectionType})
            ' Result slot one is the returned flag regardless of the flag's position among the
            ' request parameters, because output slots are numbered from the return value.
            bIsCompress = CType(results(1),Boolean)
            ' Raw bytes from slot zero, passed through untouched.
            Return CType(results(0),Byte())
        End Function

        ''' <summary>
        ''' Starts GetCashPLSummaryNew without user state.
        ''' </summary>
        Public Overloads Sub GetCashPLSummaryNewAsync(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String, ByVal bIsCompress As Boolean, ByVal p_ConnectionType As ClientConnectionTypes)
            Me.GetCashPLSummaryNewAsync(ClientCode, StartDT, EndDT, bIsCompress, p_ConnectionType, Nothing)
        End Sub

        ''' <summary>
        ''' Sends the same five-element array as the blocking version; the returned flag only
        ''' appears in the event's Results.
        ''' </summary>
        Public Overloads Sub GetCashPLSummaryNewAsync(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String, ByVal bIsCompress As Boolean, ByVal p_ConnectionType As ClientConnectionTypes, ByVal userState As Object)
            If (Me.GetCashPLSummaryNewOperationCompleted Is Nothing) Then
                Me.GetCashPLSummaryNewOperationCompleted = AddressOf Me.OnGetCashPLSummaryNewOperationCompleted
            End If
            Me.InvokeAsync("GetCashPLSummaryNew", New Object() {ClientCode, StartDT, EndDT, bIsCompress, p_ConnectionType}, Me.GetCashPLSummaryNewOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler for GetCashPLSummaryNew.
        ''' </summary>
        Private Sub OnGetCashPLSummaryNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCashPLSummaryNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCashPLSummaryNewCompleted(Me, New GetCashPLSummaryNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same signature and result layout as GetCashPLSummaryNew; only the operation name and
        ''' SOAPAction differ, so the two are distinguishable only by the string passed to Invoke.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/GetCashPLSummaryNew1", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCashPLSummaryNew1(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String, ByRef bIsCompress As Boolean, ByVal p_ConnectionType As ClientConnectionTypes) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Must say GetCashPLSummaryNew1, not GetCashPLSummaryNew, or the request is sent as
            ' the other operation.
            Dim results() As Object = Me.Invoke("GetCashPLSummaryNew1", New Object() {ClientCode, StartDT, EndDT, bIsCompress, p_ConnectionType})
            ' Flag copied back from slot one, as in the sibling method.
            bIsCompress = CType(results(1),Boolean)
            ' Bytes returned unchanged from slot zero.
            Return CType(results(0),Byte())
        End Function

        ''' <summary>
        ''' Starts GetCashPLSummaryNew1 without user state.
        ''' </summary>
        Public Overloads Sub GetCashPLSummaryNew1Async(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String, ByVal bIsCompress As Boolean, ByVal p_ConnectionType As ClientConnectionTypes)
            Me.GetCashPLSummaryNew1Async(ClientCode, StartDT, EndDT, bIsCompress, p_ConnectionType, Nothing)
        End Sub

        ''' <summary>
        ''' Background call with its own cached callback, separate from GetCashPLSummaryNew's, so
        ''' the two never share a completion path.
        ''' </summary>
        Public Overloads Sub GetCashPLSummaryNew1Async(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String, ByVal bIsCompress As Boolean, ByVal p_ConnectionType As ClientConnectionTypes, ByVal userState As Object)
            If (Me.GetCashPLSummaryNew1OperationCompleted Is Nothing) Then
                Me.GetCashPLSummaryNew1OperationCompleted = AddressOf Me.OnGetCashPLSummaryNew1OperationCompleted
            End If
            Me.InvokeAsync("GetCashPLSummaryNew1", New Object() {ClientCode, StartDT, EndDT, bIsCompress, p_ConnectionType}, Me.GetCashPLSummaryNew1OperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises GetCashPLSummaryNew1Completed when subscribed.
        ''' </summary>
        Private Sub OnGetCashPLSummaryNew1OperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCashPLSummaryNew1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCashPLSummaryNew1Completed(Me, New GetCashPLSummaryNew1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same three-string request shape as GetCashPLSummary, returning a DataSet for the other
        ''' summary kind the service exposes under this name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/GetFOPLSummary", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFOPLSummary(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String) As System.Data.DataSet
            ' Argument order ClientCode, StartDT, EndDT.
            Dim results() As Object = Me.Invoke("GetFOPLSummary", New Object() {ClientCode, StartDT, EndDT})
            ' Nothing is returned rather than an exception when the DataSet is absent.
            Return CType(results(0),System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Starts GetFOPLSummary without user state.
        ''' </summary>
        Public Overloads Sub GetFOPLSummaryAsync(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String)
            Me.GetFOPLSummaryAsync(ClientCode, StartDT, EndDT, Nothing)
        End Sub

        ''' <summary>
        ''' Background call; completion goes to OnGetFOPLSummaryOperationCompleted.
        ''' </summary>
        Public Overloads Sub GetFOPLSummaryAsync(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String, ByVal userState As Object)
            If (Me.GetFOPLSummaryOperationCompleted Is Nothing) Then
                Me.GetFOPLSummaryOperationCompleted = AddressOf Me.OnGetFOPLSummaryOperationCompleted
            End If
            Me.InvokeAsync("GetFOPLSummary", New Object() {ClientCode, StartDT, EndDT}, Me.GetFOPLSummaryOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Forwards completion to GetFOPLSummaryCompleted subscribers, if any.
        ''' </summary>
        Private Sub OnGetFOPLSummaryOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetFOPLSummaryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetFOPLSummaryCompleted(Me, New GetFOPLSummaryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Five-slot request mirroring GetCashPLSummaryNew, with the same ByRef flag in result slot
        ''' one and bytes in slot zero.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/GetFOPLSummaryNew", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFOPLSummaryNew(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String, ByRef bIsCompress As Boolean, ByVal p_ConnectionType As ClientConnectionTypes) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Flag fourth and connection type fifth in the request array, matching the declared
            ' parameters.
            Dim results() As Object = Me.Invoke("GetFOPLSummaryNew", New Object() {ClientCode, StartDT, EndDT, bIsCompress, p_ConnectionType})
            ' Overwrites the caller's flag with the service's value.
            bIsCompress = CType(results(1),Boolean)
            ' Raw bytes returned as received.
            Return CType(results(0),Byte())
        End Function

        ''' <summary>
        ''' Starts GetFOPLSummaryNew with no user state.
        ''' </summary>
        Public Overloads Sub GetFOPLSummaryNewAsync(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String, ByVal bIsCompress As Boolean, ByVal p_ConnectionType As ClientConnectionTypes)
            Me.GetFOPLSummaryNewAsync(ClientCode, StartDT, EndDT, bIsCompress, p_ConnectionType, Nothing)
        End Sub

        ''' <summary>
        ''' Background form; the ByVal flag is sent but the reply flag is readable only from the
        ''' event's Results.
        ''' </summary>
        Public Overloads Sub GetFOPLSummaryNewAsync(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String, ByVal bIsCompress As Boolean, ByVal p_ConnectionType As ClientConnectionTypes, ByVal userState As Object)
            If (Me.GetFOPLSummaryNewOperationCompleted Is Nothing) Then
                Me.GetFOPLSummaryNewOperationCompleted = AddressOf Me.OnGetFOPLSummaryNewOperationCompleted
            End If
            Me.InvokeAsync("GetFOPLSummaryNew", New Object() {ClientCode, StartDT, EndDT, bIsCompress, p_ConnectionType}, Me.GetFOPLSummaryNewOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler for GetFOPLSummaryNew.
        ''' </summary>
        Private Sub OnGetFOPLSummaryNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetFOPLSummaryNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetFOPLSummaryNewCompleted(Me, New GetFOPLSummaryNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Yes-or-no check for one client code.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/CheckBlockSell", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckBlockSell(ByVal p_sClientCode As String) As Boolean
            ' One-element argument array.
            Dim results() As Object = Me.Invoke("CheckBlockSell", New Object() {p_sClientCode})
            ' VB converts a Nothing slot to False, so a response with no value reads as False
            ' rather than failing.
            Return CType(results(0),Boolean)
        End Function

        ''' <summary>
        ''' Starts CheckBlockSell with no user state.
        ''' </summary>
        Public Overloads Sub CheckBlockSellAsync(ByVal p_sClientCode As String)
            Me.CheckBlockSellAsync(p_sClientCode, Nothing)
        End Sub

        ''' <summary>
        ''' Background CheckBlockSell; the Boolean arrives in CheckBlockSellCompleted.
        ''' </summary>
        Public Overloads Sub CheckBlockSellAsync(ByVal p_sClientCode As String, ByVal userState As Object)
            If (Me.CheckBlockSellOperationCompleted Is Nothing) Then
                Me.CheckBlockSellOperationCompleted = AddressOf Me.OnCheckBlockSellOperationCompleted
            End If
            Me.InvokeAsync("CheckBlockSell", New Object() {p_sClientCode}, Me.CheckBlockSellOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises CheckBlockSellCompleted only when subscribed.
        ''' </summary>
        Private Sub OnCheckBlockSellOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckBlockSellCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckBlockSellCompleted(Me, New CheckBlockSellCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same request as CheckBlockSell but the reply is a string instead of a Boolean; the
        ''' content of that string is interpreted by callers, not here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/CheckBlockSellNew", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckBlockSellNew(ByVal p_sClientCode As String) As String
            Dim results() As Object = Me.Invoke("CheckBlockSellNew", New Object() {p_sClientCode})
            ' A missing value gives Nothing, not an empty string.
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' Starts CheckBlockSellNew with no user state.
        ''' </summary>
        Public Overloads Sub CheckBlockSellNewAsync(ByVal p_sClientCode As String)
            Me.CheckBlockSellNewAsync(p_sClientCode, Nothing)
        End Sub

        ''' <summary>
        ''' Background call with its own cached callback.
        ''' </summary>
        Public Overloads Sub CheckBlockSellNewAsync(ByVal p_sClientCode As String, ByVal userState As Object)
            If (Me.CheckBlockSellNewOperationCompleted Is Nothing) Then
                Me.CheckBlockSellNewOperationCompleted = AddressOf Me.OnCheckBlockSellNewOperationCompleted
            End If
            Me.InvokeAsync("CheckBlockSellNew", New Object() {p_sClientCode}, Me.CheckBlockSellNewOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler for CheckBlockSellNew.
        ''' </summary>
        Private Sub OnCheckBlockSellNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckBlockSellNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckBlockSellNewCompleted(Me, New CheckBlockSellNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Returns a single string for one client code; any structure inside the string is left to
        ''' callers to parse.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/GetClientDPDetail", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetClientDPDetail(ByVal p_sClientCode As String) As String
            Dim results() As Object = Me.Invoke("GetClientDPDetail", New Object() {p_sClientCode})
            ' Nothing when the response has no value.
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' Starts GetClientDPDetail with no user state.
        ''' </summary>
        Public Overloads Sub GetClientDPDetailAsync(ByVal p_sClientCode As String)
            Me.GetClientDPDetailAsync(p_sClientCode, Nothing)
        End Sub

        ''' <summary>
        ''' Background form of GetClientDPDetail.
        ''' </summary>
        Public Overloads Sub GetClientDPDetailAsync(ByVal p_sClientCode As String, ByVal userState As Object)
            If (Me.GetClientDPDetailOperationCompleted Is Nothing) Then
                Me.GetClientDPDetailOperationCompleted = AddressOf Me.OnGetClientDPDetailOperationCompleted
            End If
            Me.InvokeAsync("GetClientDPDetail", New Object() {p_sClientCode}, Me.GetClientDPDetailOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises GetClientDPDetailCompleted when a handler exists.
        ''' </summary>
        Private Sub OnGetClientDPDetailOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetClientDPDetailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetClientDPDetailCompleted(Me, New GetClientDPDetailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Returns a string for one client code; no date parsing happens in this class, so the
        ''' format is whatever the service sends.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/GetBirthDay", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetBirthDay(ByVal p_sClientCode As String) As String
            Dim results() As Object = Me.Invoke("GetBirthDay", New Object() {p_sClientCode})
            ' Nothing when the response element is absent.
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' Starts GetBirthDay with no user state.
        ''' </summary>
        Public Overloads Sub GetBirthDayAsync(ByVal p_sClientCode As String)
            Me.GetBirthDayAsync(p_sClientCode, Nothing)
        End Sub

        ''' <summary>
        ''' Background GetBirthDay call.
        ''' </summary>
        Public Overloads Sub GetBirthDayAsync(ByVal p_sClientCode As String, ByVal userState As Object)
            If (Me.GetBirthDayOperationCompleted Is Nothing) Then
                Me.GetBirthDayOperationCompleted = AddressOf Me.OnGetBirthDayOperationCompleted
            End If
            Me.InvokeAsync("GetBirthDay", New Object() {p_sClientCode}, Me.GetBirthDayOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler for GetBirthDay.
        ''' </summary>
        Private Sub OnGetBirthDayOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetBirthDayCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetBirthDayCompleted(Me, New GetBirthDayCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The only operation here without parameters; it returns a string, not a Date, so callers
        ''' must parse it themselves.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/GetDateTime", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDateTime() As String
            ' New Object(-1) {} creates a zero-length array, sending an empty wrapper element;
            ' passing Nothing instead of an empty array is not what the base class receives here.
            Dim results() As Object = Me.Invoke("GetDateTime", New Object(-1) {})
            ' Nothing when the response carries no value.
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' Starts GetDateTime with no user state.
        ''' </summary>
        Public Overloads Sub GetDateTimeAsync()
            Me.GetDateTimeAsync(Nothing)
        End Sub

        ''' <summary>
        ''' Sends the same empty argument array as the blocking call.
        ''' </summary>
        Public Overloads Sub GetDateTimeAsync(ByVal userState As Object)
            If (Me.GetDateTimeOperationCompleted Is Nothing) Then
                Me.GetDateTimeOperationCompleted = AddressOf Me.OnGetDateTimeOperationCompleted
            End If
            Me.InvokeAsync("GetDateTime", New Object(-1) {}, Me.GetDateTimeOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises GetDateTimeCompleted for subscribers.
        ''' </summary>
        Private Sub OnGetDateTimeOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDateTimeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDateTimeCompleted(Me, New GetDateTimeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes an employee identifier rather than a client code and returns raw bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/GetClientsLocalSingleNew", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetClientsLocalSingleNew(ByVal sEmpId As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' One-element argument array holding sEmpId.
            Dim results() As Object = Me.Invoke("GetClientsLocalSingleNew", New Object() {sEmpId})
            ' Bytes returned unchanged from slot zero.
            Return CType(results(0),Byte())
        End Function

        ''' <summary>
        ''' Starts GetClientsLocalSingleNew with no user state.
        ''' </summary>
        Public Overloads Sub GetClientsLocalSingleNewAsync(ByVal sEmpId As String)
            Me.GetClientsLocalSingleNewAsync(sEmpId, Nothing)
        End Sub

        ''' <summary>
        ''' Background form; the bytes arrive through GetClientsLocalSingleNewCompleted.
        ''' </summary>
        Public Overloads Sub GetClientsLocalSingleNewAsync(ByVal sEmpId As String, ByVal userState As Object)
            If (Me.GetClientsLocalSingleNewOperationCompleted Is Nothing) Then
                Me.GetClientsLocalSingleNewOperationCompleted = AddressOf Me.OnGetClientsLocalSingleNewOperationCompleted
            End If
            Me.InvokeAsync("GetClientsLocalSingleNew", New Object() {sEmpId}, Me.GetClientsLocalSingleNewOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler; unsubscribed results are discarded.
        ''' </summary>
        Private Sub OnGetClientsLocalSingleNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetClientsLocalSingleNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetClientsLocalSingleNewCompleted(Me, New GetClientsLocalSingleNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same request and result shape as GetClientsLocalSingleNew under a different operation
        ''' name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/GetHoldLocalNew", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetHoldLocalNew(ByVal sEmpId As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The operation name string is the only thing that distinguishes this call from its
            ' siblings on the wire.
            Dim results() As Object = Me.Invoke("GetHoldLocalNew", New Object() {sEmpId})
            Return CType(results(0),Byte())
        End Function

        ''' <summary>
        ''' Starts GetHoldLocalNew with no user state.
        ''' </summary>
        Public Overloads Sub GetHoldLocalNewAsync(ByVal sEmpId As String)
            Me.GetHoldLocalNewAsync(sEmpId, Nothing)
        End Sub

        ''' <summary>
        ''' Background GetHoldLocalNew call.
        ''' </summary>
        Public Overloads Sub GetHoldLocalNewAsync(ByVal sEmpId As String, ByVal userState As Object)
            If (Me.GetHoldLocalNewOperationCompleted Is Nothing) Then
                Me.GetHoldLocalNewOperationCompleted = AddressOf Me.OnGetHoldLocalNewOperationCompleted
            End If
            Me.InvokeAsync("GetHoldLocalNew", New Object() {sEmpId}, Me.GetHoldLocalNewOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises GetHoldLocalNewCompleted when subscribed.
        ''' </summary>
        Private Sub OnGetHoldLocalNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetHoldLocalNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetHoldLocalNewCompleted(Me, New GetHoldLocalNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Another employee-keyed byte query with the same shape as GetHoldLocalNew.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/GetTradeLocalNew", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTradeLocalNew(ByVal sEmpId As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' One argument, sEmpId.
            Dim results() As Object = Me.Invoke("GetTradeLocalNew", New Object() {sEmpId})
            Return CType(results(0),Byte())
        End Function

        ''' <summary>
        ''' Starts GetTradeLocalNew with no user state.
        ''' </summary>
        Public Overloads Sub GetTradeLocalNewAsync(ByVal sEmpId As String)
            Me.GetTradeLocalNewAsync(sEmpId, Nothing)
        End Sub

        ''' <summary>
        ''' Background GetTradeLocalNew call with its own callback.
        ''' </summary>
        Public Overloads Sub GetTradeLocalNewAsync(ByVal sEmpId As String, ByVal userState As Object)
            If (Me.GetTradeLocalNewOperationCompleted Is Nothing) Then
                Me.GetTradeLocalNewOperationCompleted = AddressOf Me.OnGetTradeLocalNewOperationCompleted
            End If
            Me.InvokeAsync("GetTradeLocalNew", New Object() {sEmpId}, Me.GetTradeLocalNewOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler for GetTradeLocalNew.
        ''' </summary>
        Private Sub OnGetTradeLocalNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTradeLocalNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTradeLocalNewCompleted(Me, New GetTradeLocalNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends an employee identifier and a password string as two plain elements and returns a
        ''' string reply; the class adds no hashing or encoding of its own.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/CheckIWINLogin", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckIWINLogin(ByVal sEmpId As String, ByVal sPass As String) As String
            ' Order is sEmpId then sPass.
            Dim results() As Object = Me.Invoke("CheckIWINLogin", New Object() {sEmpId, sPass})
            ' The reply string is returned as is; what values mean success is decided by callers.
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' Starts CheckIWINLogin with no user state.
        ''' </summary>
        Public Overloads Sub CheckIWINLoginAsync(ByVal sEmpId As String, ByVal sPass As String)
            Me.CheckIWINLoginAsync(sEmpId, sPass, Nothing)
        End Sub

        ''' <summary>
        ''' Background login check; the reply string arrives through CheckIWINLoginCompleted.
        ''' </summary>
        Public Overloads Sub CheckIWINLoginAsync(ByVal sEmpId As String, ByVal sPass As String, ByVal userState As Object)
            If (Me.CheckIWINLoginOperationCompleted Is Nothing) Then
                Me.CheckIWINLoginOperationCompleted = AddressOf Me.OnCheckIWINLoginOperationCompleted
            End If
            Me.InvokeAsync("CheckIWINLogin", New Object() {sEmpId, sPass}, Me.CheckIWINLoginOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler for CheckIWINLogin.
        ''' </summary>
        Private Sub OnCheckIWINLoginOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckIWINLoginCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckIWINLoginCompleted(Me, New CheckIWINLoginCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Two-argument query, employee identifier then client code, returning raw bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/WireBOD", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WireBOD(ByVal sEmpId As String, ByVal sClientCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The employee identifier comes first in the array; callers passing the client code
            ' first would send the values swapped.
            Dim results() As Object = Me.Invoke("WireBOD", New Object() {sEmpId, sClientCode})
            ' Bytes returned unchanged.
            Return CType(results(0),Byte())
        End Function

        ''' <summary>
        ''' Starts WireBOD with no user state.
        ''' </summary>
        Public Overloads Sub WireBODAsync(ByVal sEmpId As String, ByVal sClientCode As String)
            Me.WireBODAsync(sEmpId, sClientCode, Nothing)
        End Sub

        ''' <summary>
        ''' Background WireBOD call.
        ''' </summary>
        Public Overloads Sub WireBODAsync(ByVal sEmpId As String, ByVal sClientCode As String, ByVal userState As Object)
            If (Me.WireBODOperationCompleted Is Nothing) Then
                Me.WireBODOperationCompleted = AddressOf Me.OnWireBODOperationCompleted
            End If
            Me.InvokeAsync("WireBOD", New Object() {sEmpId, sClientCode}, Me.WireBODOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises WireBODCompleted when subscribed.
        ''' </summary>
        Private Sub OnWireBODOperationCompleted(ByVal arg As Object)
            If (Not (Me.WireBODCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent WireBODCompleted(Me, New WireBODCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same two-argument, byte-returning shape as WireBOD.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/WireHolding", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WireHolding(ByVal sEmpId As String, ByVal sClientCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' sEmpId then sClientCode.
            Dim results() As Object = Me.Invoke("WireHolding", New Object() {sEmpId, sClientCode})
            Return CType(results(0),Byte())
        End Function

        ''' <summary>
        ''' Starts WireHolding with no user state.
        ''' </summary>
        Public Overloads Sub WireHoldingAsync(ByVal sEmpId As String, ByVal sClientCode As String)
            Me.WireHoldingAsync(sEmpId, sClientCode, Nothing)
        End Sub

        ''' <summary>
        ''' Background WireHolding call with its own cached callback.
        ''' </summary>
        Public Overloads Sub WireHoldingAsync(ByVal sEmpId As String, ByVal sClientCode As String, ByVal userState As Object)
            If (Me.WireHoldingOperationCompleted Is Nothing) Then
                Me.WireHoldingOperationCompleted = AddressOf Me.OnWireHoldingOperationCompleted
            End If
            Me.InvokeAsync("WireHolding", New Object() {sEmpId, sClientCode}, Me.WireHoldingOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler for WireHolding.
        ''' </summary>
        Private Sub OnWireHoldingOperationCompleted(ByVal arg As Object)
            If (Not (Me.WireHoldingCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent WireHoldingCompleted(Me, New WireHoldingCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same request shape as WireHolding under a separate operation name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/WireHoldingFNO", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WireHoldingFNO(ByVal sEmpId As String, ByVal sClientCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Operation name must read WireHoldingFNO exactly, matching this method.
            Dim results() As Object = Me.Invoke("WireHoldingFNO", New Object() {sEmpId, sClientCode})
            Return CType(results(0),Byte())
        End Function

        ''' <summary>
        ''' Starts WireHoldingFNO with no user state.
        ''' </summary>
        Public Overloads Sub WireHoldingFNOAsync(ByVal sEmpId As String, ByVal sClientCode As String)
            Me.WireHoldingFNOAsync(sEmpId, sClientCode, Nothing)
        End Sub

        ''' <summary>
        ''' Background WireHoldingFNO call.
        ''' </summary>
        Public Overloads Sub WireHoldingFNOAsync(ByVal sEmpId As String, ByVal sClientCode As String, ByVal userState As Object)
            If (Me.WireHoldingFNOOperationCompleted Is Nothing) Then
                Me.WireHoldingFNOOperationCompleted = AddressOf Me.OnWireHoldingFNOOperationCompleted
            End If
            Me.InvokeAsync("WireHoldingFNO", New Object() {sEmpId, sClientCode}, Me.WireHoldingFNOOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises WireHoldingFNOCompleted for subscribers.
        ''' </summary>
        Private Sub OnWireHoldingFNOOperationCompleted(ByVal arg As Object)
            If (Not (Me.WireHoldingFNOCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent WireHoldingFNOCompleted(Me, New WireHoldingFNOCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Two-argument byte query like the other Wire operations.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/WireUndlv", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WireUndlv(ByVal sEmpId As String, ByVal sClientCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' sEmpId then sClientCode.
            Dim results() As Object = Me.Invoke("WireUndlv", New Object() {sEmpId, sClientCode})
            Return CType(results(0),Byte())
        End Function

        ''' <summary>
        ''' Starts WireUndlv with no user state.
        ''' </summary>
        Public Overloads Sub WireUndlvAsync(ByVal sEmpId As String, ByVal sClientCode As String)
            Me.WireUndlvAsync(sEmpId, sClientCode, Nothing)
        End Sub

        ''' <summary>
        ''' Background WireUndlv call.
        ''' </summary>
        Public Overloads Sub WireUndlvAsync(ByVal sEmpId As String, ByVal sClientCode As String, ByVal userState As Object)
            If (Me.WireUndlvOperationCompleted Is Nothing) Then
                Me.WireUndlvOperationCompleted = AddressOf Me.OnWireUndlvOperationCompleted
            End If
            Me.InvokeAsync("WireUndlv", New Object() {sEmpId, sClientCode}, Me.WireUndlvOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler for WireUndlv.
        ''' </summary>
        Private Sub OnWireUndlvOperationCompleted(ByVal arg As Object)
            If (Not (Me.WireUndlvCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent WireUndlvCompleted(Me, New WireUndlvCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same two arguments as the Wire byte queries, but the reply is a string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/WIRELmtStat", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WIRELmtStat(ByVal sEmpId As String, ByVal sClientCode As String) As String
            Dim results() As Object = Me.Invoke("WIRELmtStat", New Object() {sEmpId, sClientCode})
            ' Nothing when the response has no value.
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' Starts WIRELmtStat with no user state.
        ''' </summary>
        Public Overloads Sub WIRELmtStatAsync(ByVal sEmpId As String, ByVal sClientCode As String)
            Me.WIRELmtStatAsync(sEmpId, sClientCode, Nothing)
        End Sub

        ''' <summary>
        ''' Background WIRELmtStat call.
        ''' </summary>
        Public Overloads Sub WIRELmtStatAsync(ByVal sEmpId As String, ByVal sClientCode As String, ByVal userState As Object)
            If (Me.WIRELmtStatOperationCompleted Is Nothing) Then
                Me.WIRELmtStatOperationCompleted = AddressOf Me.OnWIRELmtStatOperationCompleted
            End If
            Me.InvokeAsync("WIRELmtStat", New Object() {sEmpId, sClientCode}, Me.WIRELmtStatOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises WIRELmtStatCompleted when a handler is attached.
        ''' </summary>
        Private Sub OnWIRELmtStatOperationCompleted(ByVal arg As Object)
            If (Not (Me.WIRELmtStatCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent WIRELmtStatCompleted(Me, New WIRELmtStatCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Employee-keyed query returning raw bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/GetShortClients", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetShortClients(ByVal sEmpId As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' One argument, sEmpId.
            Dim results() As Object = Me.Invoke("GetShortClients", New Object() {sEmpId})
            Return CType(results(0),Byte())
        End Function

        ''' <summary>
        ''' Starts GetShortClients with no user state.
        ''' </summary>
        Public Overloads Sub GetShortClientsAsync(ByVal sEmpId As String)
            Me.GetShortClientsAsync(sEmpId, Nothing)
        End Sub

        ''' <summary>
        ''' Background GetShortClients call.
        ''' </summary>
        Public Overloads Sub GetShortClientsAsync(ByVal sEmpId As String, ByVal userState As Object)
            If (Me.GetShortClientsOperationCompleted Is Nothing) Then
                Me.GetShortClientsOperationCompleted = AddressOf Me.OnGetShortClientsOperationCompleted
            End If
            Me.InvokeAsync("GetShortClients", New Object() {sEmpId}, Me.GetShortClientsOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler for GetShortClients.
        ''' </summary>
        Private Sub OnGetShortClientsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetShortClientsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetShortClientsCompleted(Me, New GetShortClientsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same shape as GetShortClients under a different operation name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/GetShortClientsHold", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetShortClientsHold(ByVal sEmpId As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The name string must stay GetShortClientsHold to reach this operation rather than
            ' GetShortClients.
            Dim results() As Object = Me.Invoke("GetShortClientsHold", New Object() {sEmpId})
            Return CType(results(0),Byte())
        End Function

        ''' <summary>
        ''' Starts GetShortClientsHold with no user state.
        ''' </summary>
        Public Overloads Sub GetShortClientsHoldAsync(ByVal sEmpId As String)
            Me.GetShortClientsHoldAsync(sEmpId, Nothing)
        End Sub

        ''' <summary>
        ''' Background GetShortClientsHold call.
        ''' </summary>
        Public Overloads Sub GetShortClientsHoldAsync(ByVal sEmpId As String, ByVal userState As Object)
            If (Me.GetShortClientsHoldOperationCompleted Is Nothing) Then
                Me.GetShortClientsHoldOperationCompleted = AddressOf Me.OnGetShortClientsHoldOperationCompleted
            End If
            Me.InvokeAsync("GetShortClientsHold", New Object() {sEmpId}, Me.GetShortClientsHoldOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises GetShortClientsHoldCompleted for subscribers.
        ''' </summary>
        Private Sub OnGetShortClientsHoldOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetShortClientsHoldCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetShortClientsHoldCompleted(Me, New GetShortClientsHoldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Boolean check taking an employee identifier and a client identifier.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/WIRECheckValidClient", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WIRECheckValidClient(ByVal sEmpId As String, ByVal sClientId As String) As Boolean
            ' sEmpId then sClientId.
            Dim results() As Object = Me.Invoke("WIRECheckValidClient", New Object() {sEmpId, sClientId})
            ' A Nothing slot converts to False.
            Return CType(results(0),Boolean)
        End Function

        ''' <summary>
        ''' Starts WIRECheckValidClient with no user state.
        ''' </summary>
        Public Overloads Sub WIRECheckValidClientAsync(ByVal sEmpId As String, ByVal sClientId As String)
            Me.WIRECheckValidClientAsync(sEmpId, sClientId, Nothing)
        End Sub

        ''' <summary>
        ''' Background WIRECheckValidClient call.
        ''' </summary>
        Public Overloads Sub WIRECheckValidClientAsync(ByVal sEmpId As String, ByVal sClientId As String, ByVal userState As Object)
            If (Me.WIRECheckValidClientOperationCompleted Is Nothing) Then
                Me.WIRECheckValidClientOperationCompleted = AddressOf Me.OnWIRECheckValidClientOperationCompleted
            End If
            Me.InvokeAsync("WIRECheckValidClient", New Object() {sEmpId, sClientId}, Me.WIRECheckValidClientOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler for WIRECheckValidClient.
        ''' </summary>
        Private Sub OnWIRECheckValidClientOperationCompleted(ByVal arg As Object)
            If (Not (Me.WIRECheckValidClientCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent WIRECheckValidClientCompleted(Me, New WIRECheckValidClientCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same arguments and Boolean result as WIRECheckValidClient, sent as a separate operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/WIRELoadValidClient", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WIRELoadValidClient(ByVal sEmpId As String, ByVal sClientId As String) As Boolean
            ' Operation name WIRELoadValidClient distinguishes it from WIRECheckValidClient.
            Dim results() As Object = Me.Invoke("WIRELoadValidClient", New Object() {sEmpId, sClientId})
            ' Nothing converts to False here as well.
            Return CType(results(0),Boolean)
        End Function

        ''' <summary>
        ''' Starts WIRELoadValidClient with no user state.
        ''' </summary>
        Public Overloads Sub WIRELoadValidClientAsync(ByVal sEmpId As String, ByVal sClientId As String)
            Me.WIRELoadValidClientAsync(sEmpId, sClientId, Nothing)
        End Sub

        ''' <summary>
        ''' Background WIRELoadValidClient call.
        ''' </summary>
        Public Overloads Sub WIRELoadValidClientAsync(ByVal sEmpId As String, ByVal sClientId As String, ByVal userState As Object)
            If (Me.WIRELoadValidClientOperationCompleted Is Nothing) Then
                Me.WIRELoadValidClientOperationCompleted = AddressOf Me.OnWIRELoadValidClientOperationCompleted
            End If
            Me.InvokeAsync("WIRELoadValidClient", New Object() {sEmpId, sClientId}, Me.WIRELoadValidClientOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises WIRELoadValidClientCompleted when subscribed.
        ''' </summary>
        Private Sub OnWIRELoadValidClientOperationCompleted(ByVal arg As Object)
            If (Not (Me.WIRELoadValidClientCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent WIRELoadValidClientCompleted(Me, New WIRELoadValidClientCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Two identifiers in, one string out; any list packed into the string is for callers to
        ''' split.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/WIREGetAllRequests", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WIREGetAllRequests(ByVal sEmpId As String, ByVal sClientId As String) As String
            ' sEmpId then sClientId.
            Dim results() As Object = Me.Invoke("WIREGetAllRequests", New Object() {sEmpId, sClientId})
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' Starts WIREGetAllRequests with no user state.
        ''' </summary>
        Public Overloads Sub WIREGetAllRequestsAsync(ByVal sEmpId As String, ByVal sClientId As String)
            Me.WIREGetAllRequestsAsync(sEmpId, sClientId, Nothing)
        End Sub

        ''' <summary>
        ''' Background WIREGetAllRequests call.
        ''' </summary>
        Public Overloads Sub WIREGetAllRequestsAsync(ByVal sEmpId As String, ByVal sClientId As String, ByVal userState As Object)
            If (Me.WIREGetAllRequestsOperationCompleted Is Nothing) Then
                Me.WIREGetAllRequestsOperationCompleted = AddressOf Me.OnWIREGetAllRequestsOperationCompleted
            End If
            Me.InvokeAsync("WIREGetAllRequests", New Object() {sEmpId, sClientId}, Me.WIREGetAllRequestsOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler for WIREGetAllRequests.
        ''' </summary>
        Private Sub OnWIREGetAllRequestsOperationCompleted(ByVal arg As Object)
            If (Not (Me.WIREGetAllRequestsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent WIREGetAllRequestsCompleted(Me, New WIREGetAllRequestsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same request shape as WIREGetAllRequests with a string result.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/WIREContactInfo", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WIREContactInfo(ByVal sEmpId As String, ByVal sClientId As String) As String
            ' sEmpId then sClientId.
            Dim results() As Object = Me.Invoke("WIREContactInfo", New Object() {sEmpId, sClientId})
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' Starts WIREContactInfo with no user state.
        ''' </summary>
        Public Overloads Sub WIREContactInfoAsync(ByVal sEmpId As String, ByVal sClientId As String)
            Me.WIREContactInfoAsync(sEmpId, sClientId, Nothing)
        End Sub

        ''' <summary>
        ''' Background WIREContactInfo call.
        ''' </summary>
        Public Overloads Sub WIREContactInfoAsync(ByVal sEmpId As String, ByVal sClientId As String, ByVal userState As Object)
            If (Me.WIREContactInfoOperationCompleted Is Nothing) Then
                Me.WIREContactInfoOperationCompleted = AddressOf Me.OnWIREContactInfoOperationCompleted
            End If
            Me.InvokeAsync("WIREContactInfo", New Object() {sEmpId, sClientId}, Me.WIREContactInfoOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises WIREContactInfoCompleted for subscribers.
        ''' </summary>
        Private Sub OnWIREContactInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.WIREContactInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent WIREContactInfoCompleted(Me, New WIREContactInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Two identifiers in, one string out, like WIREContactInfo.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/WIREBrokerageInfo", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WIREBrokerageInfo(ByVal sEmpId As String, ByVal sClientId As String) As String
            ' sEmpId then sClientId.
            Dim results() As Object = Me.Invoke("WIREBrokerageInfo", New Object() {sEmpId, sClientId})
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' Starts WIREBrokerageInfo with no user state.
        ''' </summary>
        Public Overloads Sub WIREBrokerageInfoAsync(ByVal sEmpId As String, ByVal sClientId As String)
            Me.WIREBrokerageInfoAsync(sEmpId, sClientId, Nothing)
        End Sub

        ''' <summary>
        ''' Background WIREBrokerageInfo call.
        ''' </summary>
        Public Overloads Sub WIREBrokerageInfoAsync(ByVal sEmpId As String, ByVal sClientId As String, ByVal userState As Object)
            If (Me.WIREBrokerageInfoOperationCompleted Is Nothing) Then
                Me.WIREBrokerageInfoOperationCompleted = AddressOf Me.OnWIREBrokerageInfoOperationCompleted
            End If
            Me.InvokeAsync("WIREBrokerageInfo", New Object() {sEmpId, sClientId}, Me.WIREBrokerageInfoOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler for WIREBrokerageInfo.
        ''' </summary>
        Private Sub OnWIREBrokerageInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.WIREBrokerageInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent WIREBrokerageInfoCompleted(Me, New WIREBrokerageInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Unlike the other WIRE operations, this one takes only a client identifier, with no
        ''' employee identifier, and returns raw bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/WIRERealTime", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WIRERealTime(ByVal sClientId As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' One-element argument array.
            Dim results() As Object = Me.Invoke("WIRERealTime", New Object() {sClientId})
            Return CType(results(0),Byte())
        End Function

        ''' <summary>
        ''' Starts WIRERealTime with no user state.
        ''' </summary>
        Public Overloads Sub WIRERealTimeAsync(ByVal sClientId As String)
            Me.WIRERealTimeAsync(sClientId, Nothing)
        End Sub

        ''' <summary>
        ''' Background WIRERealTime call.
        ''' </summary>
        Public Overloads Sub WIRERealTimeAsync(ByVal sClientId As String, ByVal userState As Object)
            If (Me.WIRERealTimeOperationCompleted Is Nothing) Then
                Me.WIRERealTimeOperationCompleted = AddressOf Me.OnWIRERealTimeOperationCompleted
            End If
            Me.InvokeAsync("WIRERealTime", New Object() {sClientId}, Me.WIRERealTimeOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises WIRERealTimeCompleted when a handler exists.
        ''' </summary>
        Private Sub OnWIRERealTimeOperationCompleted(ByVal arg As Object)
            If (Not (Me.WIRERealTimeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent WIRERealTimeCompleted(Me, New WIRERealTimeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends an employee identifier and returns a string reply whose meaning callers decide.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/ClientActiValidateEMPId", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClientActiValidateEMPId(ByVal sEmpId As String) As String
            ' One argument, sEmpId.
            Dim results() As Object = Me.Invoke("ClientActiValidateEMPId", New Object() {sEmpId})
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' Starts ClientActiValidateEMPId with no user state.
        ''' </summary>
        Public Overloads Sub ClientActiValidateEMPIdAsync(ByVal sEmpId As String)
            Me.ClientActiValidateEMPIdAsync(sEmpId, Nothing)
        End Sub

        ''' <summary>
        ''' Background ClientActiValidateEMPId call.
        ''' </summary>
        Public Overloads Sub ClientActiValidateEMPIdAsync(ByVal sEmpId As String, ByVal userState As Object)
            If (Me.ClientActiValidateEMPIdOperationCompleted Is Nothing) Then
                Me.ClientActiValidateEMPIdOperationCompleted = AddressOf Me.OnClientActiValidateEMPIdOperationCompleted
            End If
            Me.InvokeAsync("ClientActiValidateEMPId", New Object() {sEmpId}, Me.ClientActiValidateEMPIdOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler for ClientActiValidateEMPId.
        ''' </summary>
        Private Sub OnClientActiValidateEMPIdOperationCompleted(ByVal arg As Object)
            If (Not (Me.ClientActiValidateEMPIdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ClientActiValidateEMPIdCompleted(Me, New ClientActiValidateEMPIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends one PAN string and returns a string reply; the class itself applies no format
        ''' check to the value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/ClientActiDBvalidatePAN", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClientActiDBvalidatePAN(ByVal sPanNo As String) As String
            ' One argument, sPanNo.
            Dim results() As Object = Me.Invoke("ClientActiDBvalidatePAN", New Object() {sPanNo})
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' Starts ClientActiDBvalidatePAN with no user state.
        ''' </summary>
        Public Overloads Sub ClientActiDBvalidatePANAsync(ByVal sPanNo As String)
            Me.ClientActiDBvalidatePANAsync(sPanNo, Nothing)
        End Sub

        ''' <summary>
        ''' Background ClientActiDBvalidatePAN call.
        ''' </summary>
        Public Overloads Sub ClientActiDBvalidatePANAsync(ByVal sPanNo As String, ByVal userState As Object)
            If (Me.ClientActiDBvalidatePANOperationCompleted Is Nothing) Then
                Me.ClientActiDBvalidatePANOperationCompleted = AddressOf Me.OnClientActiDBvalidatePANOperationCompleted
            End If
            Me.InvokeAsync("ClientActiDBvalidatePAN", New Object() {sPanNo}, Me.ClientActiDBvalidatePANOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises ClientActiDBvalidatePANCompleted for subscribers.
        ''' </summary>
        Private Sub OnClientActiDBvalidatePANOperationCompleted(ByVal arg As Object)
            If (Not (Me.ClientActiDBvalidatePANCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ClientActiDBvalidatePANCompleted(Me, New ClientActiDBvalidatePANCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same input as ClientActiDBvalidatePAN but the reply is raw bytes instead of a string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/ClientActiDBvalidatePANNew", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClientActiDBvalidatePANNew(ByVal sPanNo As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' One argument, sPanNo.
            Dim results() As Object = Me.Invoke("ClientActiDBvalidatePANNew", New Object() {sPanNo})
            Return CType(results(0),Byte())
        End Function

        ''' <summary>
        ''' Starts ClientActiDBvalidatePANNew with no user state.
        ''' </summary>
        Public Overloads Sub ClientActiDBvalidatePANNewAsync(ByVal sPanNo As String)
            Me.ClientActiDBvalidatePANNewAsync(sPanNo, Nothing)
        End Sub

        ''' <summary>
        ''' Background ClientActiDBvalidatePANNew call.
        ''' </summary>
        Public Overloads Sub ClientActiDBvalidatePANNewAsync(ByVal sPanNo As String, ByVal userState As Object)
            If (Me.ClientActiDBvalidatePANNewOperationCompleted Is Nothing) Then
                Me.ClientActiDBvalidatePANNewOperationCompleted = AddressOf Me.OnClientActiDBvalidatePANNewOperationCompleted
            End If
            Me.InvokeAsync("ClientActiDBvalidatePANNew", New Object() {sPanNo}, Me.ClientActiDBvalidatePANNewOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler for ClientActiDBvalidatePANNew.
        ''' </summary>
        Private Sub OnClientActiDBvalidatePANNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.ClientActiDBvalidatePANNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ClientActiDBvalidatePANNewCompleted(Me, New ClientActiDBvalidatePANNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Third variant on the same input, returning a Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/ClientActiDBvalidatePANByDefault", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClientActiDBvalidatePANByDefault(ByVal sPanNo As String) As Boolean
            Dim results() As Object = Me.Invoke("ClientActiDBvalidatePANByDefault", New Object() {sPanNo})
            ' A Nothing slot converts to False.
            Return CType(results(0),Boolean)
        End Function

        ''' <summary>
        ''' Starts ClientActiDBvalidatePANByDefault with no user state.
        ''' </summary>
        Public Overloads Sub ClientActiDBvalidatePANByDefaultAsync(ByVal sPanNo As String)
            Me.ClientActiDBvalidatePANByDefaultAsync(sPanNo, Nothing)
        End Sub

        ''' <summary>
        ''' Background ClientActiDBvalidatePANByDefault call.
        ''' </summary>
        Public Overloads Sub ClientActiDBvalidatePANByDefaultAsync(ByVal sPanNo As String, ByVal userState As Object)
            If (Me.ClientActiDBvalidatePANByDefaultOperationCompleted Is Nothing) Then
                Me.ClientActiDBvalidatePANByDefaultOperationCompleted = AddressOf Me.OnClientActiDBvalidatePANByDefaultOperationCompleted
            End If
            Me.InvokeAsync("ClientActiDBvalidatePANByDefault", New Object() {sPanNo}, Me.ClientActiDBvalidatePANByDefaultOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises ClientActiDBvalidatePANByDefaultCompleted when subscribed.
        ''' </summary>
        Private Sub OnClientActiDBvalidatePANByDefaultOperationCompleted(ByVal arg As Object)
            If (Not (Me.ClientActiDBvalidatePANByDefaultCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ClientActiDBvalidatePANByDefaultCompleted(Me, New ClientActiDBvalidatePANByDefaultCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Nineteen positional arguments returning a Boolean. Here lFormNo is a Long and the last
        ''' parameter is Source, whereas ClientActiNewClientIDCheckNew takes lFormNo as a String and
        ''' has no source; callers must match the variant they call.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/ClientActiNewClientIDCheckNewFinal", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClientActiNewClientIDCheckNewFinal(ByVal sCustID As String, ByVal sCustNm As String, ByVal sEmail As String, ByVal sExeEmail As String, ByVal sclientType As String, ByVal Cmsno As String, ByVal Amount As String, ByVal sBrn As String, ByVal sUserId As String, ByVal sPANNO As String, ByVal sOnline As String, ByVal sEmpId As String, ByVal sBankName As String, ByVal sOtherBankName As String, ByVal sBankBranchName As String, ByVal dtChqDate As Date, ByVal lMobileNo As Long, ByVal lFormNo As Long, ByVal Source As String) As Boolean
            ' The nineteen slots must keep exactly the declared order; the date goes out as an XML
            ' dateTime and the two Long values as numbers.
            Dim results() As Object = Me.Invoke("ClientActiNewClientIDCheckNewFinal", New Object() {sCustID, sCustNm, sEmail, sExeEmail, sclientType, Cmsno, Amount, sBrn, sUserId, sPANNO, sOnline, sEmpId, sBankName, sOtherBankName, sBankBranchName, dtChqDate, lMobileNo, lFormNo, Source})
            ' Nothing converts to False, so a missing result reads as a negative answer.
            Return CType(results(0),Boolean)
        End Function

        ''' <summary>
        ''' Starts the nineteen-argument call with no user state.
        ''' </summary>
        Public Overloads Sub ClientActiNewClientIDCheckNewFinalAsync(ByVal sCustID As String, ByVal sCustNm As String, ByVal sEmail As String, ByVal sExeEmail As String, ByVal sclientType As String, ByVal Cmsno As String, ByVal Amount As String, ByVal sBrn As String, ByVal sUserId As String, ByVal sPANNO As String, ByVal sOnline As String, ByVal sEmpId As String, ByVal sBankName As String, ByVal sOtherBankName As String, ByVal sBankBranchName As String, ByVal dtChqDate As Date, ByVal lMobileNo As Long, ByVal lFormNo As Long, ByVal Source As String)
            Me.ClientActiNewClientIDCheckNewFinalAsync(sCustID, sCustNm, sEmail, sExeEmail, sclientType, Cmsno, Amount, sBrn, sUserId, sPANNO, sOnline, sEmpId, sBankName, sOtherBankName, sBankBranchName, dtChqDate, lMobileNo, lFormNo, Source, Nothing)
        End Sub

        ''' <summary>
        ''' Background form sending the same nineteen-element array; the Boolean arrives in
        ''' ClientActiNewClientIDCheckNewFinalCompleted.
        ''' </summary>
        Public Overloads Sub ClientActiNewClientIDCheckNewFinalAsync(ByVal sCustID As String, ByVal sCustNm As String, ByVal sEmail As String, ByVal sExeEmail As String, ByVal sclientType As String, ByVal Cmsno As String, ByVal Amount As String, ByVal sBrn As String, ByVal sUserId As String, ByVal sPANNO As String, ByVal sOnline As String, ByVal sEmpId As String, ByVal sBankName As String, ByVal sOtherBankName As String, ByVal sBankBranchName As String, ByVal dtChqDate As Date, ByVal lMobileNo As Long, ByVal lFormNo As Long, ByVal Source As String, ByVal userState As Object)
            If (Me.ClientActiNewClientIDCheckNewFinalOperationCompleted Is Nothing) Then
                Me.ClientActiNewClientIDCheckNewFinalOperationCompleted = AddressOf Me.OnClientActiNewClientIDCheckNewFinalOperationCompleted
            End If
            Me.InvokeAsync("ClientActiNewClientIDCheckNewFinal", New Object() {sCustID, sCustNm, sEmail, sExeEmail, sclientType, Cmsno, Amount, sBrn, sUserId, sPANNO, sOnline, sEmpId, sBankName, sOtherBankName, sBankBranchName, dtChqDate, lMobileNo, lFormNo, Source}, Me.ClientActiNewClientIDCheckNewFinalOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler for ClientActiNewClientIDCheckNewFinal.
        ''' </summary>
        Private Sub OnClientActiNewClientIDCheckNewFinalOperationCompleted(ByVal arg As Object)
            If (Not (Me.ClientActiNewClientIDCheckNewFinalCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ClientActiNewClientIDCheckNewFinalCompleted(Me, New ClientActiNewClientIDCheckNewFinalCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Eighteen arguments, without a source value, with lFormNo typed as String rather than
        ''' Long, so a form number is sent exactly as the caller formats it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/ClientActiNewClientIDCheckNew", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClientActiNewClientIDCheckNew(ByVal sCustID As String, ByVal sCustNm As String, ByVal sEmail As String, ByVal sExeEmail As String, ByVal sclientType As String, ByVal Cmsno As String, ByVal Amount As String, ByVal sBrn As String, ByVal sUserId As String, ByVal sPANNO As String, ByVal sOnline As String, ByVal sEmpId As String, ByVal sBankName As String, ByVal sOtherBankName As String, ByVal sBankBranchName As String, ByVal dtChqDate As Date, ByVal lMobileNo As Long, ByVal lFormNo As String) As Boolean
            ' Same order as the Final variant minus the trailing source slot.
            Dim results() As Object = Me.Invoke("ClientActiNewClientIDCheckNew", New Object() {sCustID, sCustNm, sEmail, sExeEmail, sclientType, Cmsno, Amount, sBrn, sUserId, sPANNO, sOnline, sEmpId, sBankName, sOtherBankName, sBankBranchName, dtChqDate, lMobileNo, lFormNo})
            ' Nothing converts to False.
            Return CType(results(0),Boolean)
        End Function

        ''' <summary>
        ''' Starts ClientActiNewClientIDCheckNew with no user state.
        ''' </summary>
        Public Overloads Sub ClientActiNewClientIDCheckNewAsync(ByVal sCustID As String, ByVal sCustNm As String, ByVal sEmail As String, ByVal sExeEmail As String, ByVal sclientType As String, ByVal Cmsno As String, ByVal Amount As String, ByVal sBrn As String, ByVal sUserId As String, ByVal sPANNO As String, ByVal sOnline As String, ByVal sEmpId As String, ByVal sBankName As String, ByVal sOtherBankName As String, ByVal sBankBranchName As String, ByVal dtChqDate As Date, ByVal lMobileNo As Long, ByVal lFormNo As String)
            Me.ClientActiNewClientIDCheckNewAsync(sCustID, sCustNm, sEmail, sExeEmail, sclientType, Cmsno, Amount, sBrn, sUserId, sPANNO, sOnline, sEmpId, sBankName, sOtherBankName, sBankBranchName, dtChqDate, lMobileNo, lFormNo, Nothing)
        End Sub

        ''' <summary>
        ''' Background call sending the eighteen-element array.
        ''' </summary>
        Public Overloads Sub ClientActiNewClientIDCheckNewAsync(ByVal sCustID As String, ByVal sCustNm As String, ByVal sEmail As String, ByVal sExeEmail As String, ByVal sclientType As String, ByVal Cmsno As String, ByVal Amount As String, ByVal sBrn As String, ByVal sUserId As String, ByVal sPANNO As String, ByVal sOnline As String, ByVal sEmpId As String, ByVal sBankName As String, ByVal sOtherBankName As String, ByVal sBankBranchName As String, ByVal dtChqDate As Date, ByVal lMobileNo As Long, ByVal lFormNo As String, ByVal userState As Object)
            If (Me.ClientActiNewClientIDCheckNewOperationCompleted Is Nothing) Then
                Me.ClientActiNewClientIDCheckNewOperationCompleted = AddressOf Me.OnClientActiNewClientIDCheckNewOperationCompleted
            End If
            Me.InvokeAsync("ClientActiNewClientIDCheckNew", New Object() {sCustID, sCustNm, sEmail, sExeEmail, sclientType, Cmsno, Amount, sBrn, sUserId, sPANNO, sOnline, sEmpId, sBankName, sOtherBankName, sBankBranchName, dtChqDate, lMobileNo, lFormNo}, Me.ClientActiNewClientIDCheckNewOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises ClientActiNewClientIDCheckNewCompleted for subscribers.
        ''' </summary>
        Private Sub OnClientActiNewClientIDCheckNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.ClientActiNewClientIDCheckNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ClientActiNewClientIDCheckNewCompleted(Me, New ClientActiNewClientIDCheckNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Boolean check on one client identifier.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/ClientActiCheckNewId", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClientActiCheckNewId(ByVal sClientId As String) As Boolean
            Dim results() As Object = Me.Invoke("ClientActiCheckNewId", New Object() {sClientId})
            ' Nothing converts to False.
            Return CType(results(0),Boolean)
        End Function

        ''' <summary>
        ''' Starts ClientActiCheckNewId with no user state.
        ''' </summary>
        Public Overloads Sub ClientActiCheckNewIdAsync(ByVal sClientId As String)
            Me.ClientActiCheckNewIdAsync(sClientId, Nothing)
        End Sub

        ''' <summary>
        ''' Background ClientActiCheckNewId call.
        ''' </summary>
        Public Overloads Sub ClientActiCheckNewIdAsync(ByVal sClientId As String, ByVal userState As Object)
            If (Me.ClientActiCheckNewIdOperationCompleted Is Nothing) Then
                Me.ClientActiCheckNewIdOperationCompleted = AddressOf Me.OnClientActiCheckNewIdOperationCompleted
            End If
            Me.InvokeAsync("ClientActiCheckNewId", New Object() {sClientId}, Me.ClientActiCheckNewIdOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler for ClientActiCheckNewId.
        ''' </summary>
        Private Sub OnClientActiCheckNewIdOperationCompleted(ByVal arg As Object)
            If (Not (Me.ClientActiCheckNewIdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ClientActiCheckNewIdCompleted(Me, New ClientActiCheckNewIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Extends ClientActiCheckNewId with a PAN argument and returns a string instead of a
        ''' Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/ClientActiCheckNewIdNew", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClientActiCheckNewIdNew(ByVal sClientId As String, ByVal sPan As String) As String
            ' sClientId then sPan.
            Dim results() As Object = Me.Invoke("ClientActiCheckNewIdNew", New Object() {sClientId, sPan})
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' Starts ClientActiCheckNewIdNew with no user state.
        ''' </summary>
        Public Overloads Sub ClientActiCheckNewIdNewAsync(ByVal sClientId As String, ByVal sPan As String)
            Me.ClientActiCheckNewIdNewAsync(sClientId, sPan, Nothing)
        End Sub

        ''' <summary>
        ''' Background ClientActiCheckNewIdNew call.
        ''' </summary>
        Public Overloads Sub ClientActiCheckNewIdNewAsync(ByVal sClientId As String, ByVal sPan As String, ByVal userState As Object)
            If (Me.ClientActiCheckNewIdNewOperationCompleted Is Nothing) Then
                Me.ClientActiCheckNewIdNewOperationCompleted = AddressOf Me.OnClientActiCheckNewIdNewOperationCompleted
            End If
            Me.InvokeAsync("ClientActiCheckNewIdNew", New Object() {sClientId, sPan}, Me.ClientActiCheckNewIdNewOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises ClientActiCheckNewIdNewCompleted when subscribed.
        ''' </summary>
        Private Sub OnClientActiCheckNewIdNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.ClientActiCheckNewIdNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ClientActiCheckNewIdNewCompleted(Me, New ClientActiCheckNewIdNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Nineteen arguments like the Final variant, but lFormNo is a String and the last slot is
        ''' named sSource; the wire element names follow these parameter names.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/ClientActiClientIDNew", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClientActiClientIDNew(ByVal sCustID As String, ByVal sCustNm As String, ByVal sEmail As String, ByVal sExeEmail As String, ByVal sclientType As String, ByVal Cmsno As String, ByVal Amount As String, ByVal sBrn As String, ByVal sUserId As String, ByVal sPANNO As String, ByVal sOnline As String, ByVal sEmpId As String, ByVal sBankName As String, ByVal sOtherBankName As String, ByVal sBankBranchName As String, ByVal dtChqDate As Date, ByVal lMobileNo As Long, ByVal lFormNo As String, ByVal sSource As String) As Boolean
            ' Array order must stay aligned with the declared parameters; the final slot carries
            ' sSource.
            Dim results() As Object = Me.Invoke("ClientActiClientIDNew", New Object() {sCustID, sCustNm, sEmail, sExeEmail, sclientType, Cmsno, Amount, sBrn, sUserId, sPANNO, sOnline, sEmpId, sBankName, sOtherBankName, sBankBranchName, dtChqDate, lMobileNo, lFormNo, sSource})
            ' Nothing converts to False.
            Return CType(results(0),Boolean)
        End Function

        ''' <summary>
        ''' Starts ClientActiClientIDNew with no user state.
        ''' </summary>
        Public Overloads Sub ClientActiClientIDNewAsync(ByVal sCustID As String, ByVal sCustNm As String, ByVal sEmail As String, ByVal sExeEmail As String, ByVal sclientType As String, ByVal Cmsno As String, ByVal Amount As String, ByVal sBrn As String, ByVal sUserId As String, ByVal sPANNO As String, ByVal sOnline As String, ByVal sEmpId As String, ByVal sBankName As String, ByVal sOtherBankName As String, ByVal sBankBranchName As String, ByVal dtChqDate As Date, ByVal lMobileNo As Long, ByVal lFormNo As String, ByVal sSource As String)
            Me.ClientActiClientIDNewAsync(sCustID, sCustNm, sEmail, sExeEmail, sclientType, Cmsno, Amount, sBrn, sUserId, sPANNO, sOnline, sEmpId, sBankName, sOtherBankName, sBankBranchName, dtChqDate, lMobileNo, lFormNo, sSource, Nothing)
        End Sub

        ''' <summary>
        ''' Background ClientActiClientIDNew call with the same nineteen-element array.
        ''' </summary>
        Public Overloads Sub ClientActiClientIDNewAsync(ByVal sCustID As String, ByVal sCustNm As String, ByVal sEmail As String, ByVal sExeEmail As String, ByVal sclientType As String, ByVal Cmsno As String, ByVal Amount As String, ByVal sBrn As String, ByVal sUserId As String, ByVal sPANNO As String, ByVal sOnline As String, ByVal sEmpId As String, ByVal sBankName As String, ByVal sOtherBankName As String, ByVal sBankBranchName As String, ByVal dtChqDate As Date, ByVal lMobileNo As Long, ByVal lFormNo As String, ByVal sSource As String, ByVal userState As Object)
            If (Me.ClientActiClientIDNewOperationCompleted Is Nothing) Then
                Me.ClientActiClientIDNewOperationCompleted = AddressOf Me.OnClientActiClientIDNewOperationCompleted
            End If
            Me.InvokeAsync("ClientActiClientIDNew", New Object() {sCustID, sCustNm, sEmail, sExeEmail, sclientType, Cmsno, Amount, sBrn, sUserId, sPANNO, sOnline, sEmpId, sBankName, sOtherBankName, sBankBranchName, dtChqDate, lMobileNo, lFormNo, sSource}, Me.ClientActiClientIDNewOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler for ClientActiClientIDNew.
        ''' </summary>
        Private Sub OnClientActiClientIDNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.ClientActiClientIDNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ClientActiClientIDNewCompleted(Me, New ClientActiClientIDNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes one packed data string and returns a string; any field layout inside sData is
        ''' agreed between callers and the service, not built here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/ClientActiNewClientID", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClientActiNewClientID(ByVal sData As String) As String
            ' One argument, sData.
            Dim results() As Object = Me.Invoke("ClientActiNewClientID", New Object() {sData})
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' Starts ClientActiNewClientID with no user state.
        ''' </summary>
        Public Overloads Sub ClientActiNewClientIDAsync(ByVal sData As String)
            Me.ClientActiNewClientIDAsync(sData, Nothing)
        End Sub

        ''' <summary>
        ''' Background ClientActiNewClientID call.
        ''' </summary>
        Public Overloads Sub ClientActiNewClientIDAsync(ByVal sData As String, ByVal userState As Object)
            If (Me.ClientActiNewClientIDOperationCompleted Is Nothing) Then
                Me.ClientActiNewClientIDOperationCompleted = AddressOf Me.OnClientActiNewClientIDOperationCompleted
            End If
            Me.InvokeAsync("ClientActiNewClientID", New Object() {sData}, Me.ClientActiNewClientIDOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises ClientActiNewClientIDCompleted for subscribers.
        ''' </summary>
        Private Sub OnClientActiNewClientIDOperationCompleted(ByVal arg As Object)
            If (Not (Me.ClientActiNewClientIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ClientActiNewClientIDCompleted(Me, New ClientActiNewClientIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same shape as ClientActiNewClientID under a separate operation name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/ClientActiNewClientIDNew", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClientActiNewClientIDNew(ByVal sData As String) As String
            ' The name string must stay ClientActiNewClientIDNew to reach this operation.
            Dim results() As Object = Me.Invoke("ClientActiNewClientIDNew", New Object() {sData})
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' Starts ClientActiNewClientIDNew with no user state.
        ''' </summary>
        Public Overloads Sub ClientActiNewClientIDNewAsync(ByVal sData As String)
            Me.ClientActiNewClientIDNewAsync(sData, Nothing)
        End Sub

        ''' <summary>
        ''' Background ClientActiNewClientIDNew call.
        ''' </summary>
        Public Overloads Sub ClientActiNewClientIDNewAsync(ByVal sData As String, ByVal userState As Object)
            If (Me.ClientActiNewClientIDNewOperationCompleted Is Nothing) Then
                Me.ClientActiNewClientIDNewOperationCompleted = AddressOf Me.OnClientActiNewClientIDNewOperationCompleted
            End If
            Me.InvokeAsync("ClientActiNewClientIDNew", New Object() {sData}, Me.ClientActiNewClientIDNewOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler for ClientActiNewClientIDNew.
        ''' </summary>
        Private Sub OnClientActiNewClientIDNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.ClientActiNewClientIDNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ClientActiNewClientIDNewCompleted(Me, New ClientActiNewClientIDNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Employee-keyed query returning raw bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/ClientActiData", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClientActiData(ByVal sEmpId As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' One argument, sEmpId.
            Dim results() As Object = Me.Invoke("ClientActiData", New Object() {sEmpId})
            Return CType(results(0),Byte())
        End Function

        ''' <summary>
        ''' Starts ClientActiData with no user state.
        ''' </summary>
        Public Overloads Sub ClientActiDataAsync(ByVal sEmpId As String)
            Me.ClientActiDataAsync(sEmpId, Nothing)
        End Sub

        ''' <summary>
        ''' Background ClientActiData call.
        ''' </summary>
        Public Overloads Sub ClientActiDataAsync(ByVal sEmpId As String, ByVal userState As Object)
            If (Me.ClientActiDataOperationCompleted Is Nothing) Then
                Me.ClientActiDataOperationCompleted = AddressOf Me.OnClientActiDataOperationCompleted
            End If
            Me.InvokeAsync("ClientActiData", New Object() {sEmpId}, Me.ClientActiDataOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises ClientActiDataCompleted when subscribed.
        ''' </summary>
        Private Sub OnClientActiDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.ClientActiDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ClientActiDataCompleted(Me, New ClientActiDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same shape as ClientActiData under its own operation name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/ClientActiDataNew", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClientActiDataNew(ByVal sEmpId As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' One argument, sEmpId.
            Dim results() As Object = Me.Invoke("ClientActiDataNew", New Object() {sEmpId})
            Return CType(results(0),Byte())
        End Function

        ''' <summary>
        ''' Starts ClientActiDataNew with no user state.
        ''' </summary>
        Public Overloads Sub ClientActiDataNewAsync(ByVal sEmpId As String)
            Me.ClientActiDataNewAsync(sEmpId, Nothing)
        End Sub

        ''' <summary>
        ''' Background ClientActiDataNew call.
        ''' </summary>
        Public Overloads Sub ClientActiDataNewAsync(ByVal sEmpId As String, ByVal userState As Object)
            If (Me.ClientActiDataNewOperationCompleted Is Nothing) Then
                Me.ClientActiDataNewOperationCompleted = AddressOf Me.OnClientActiDataNewOperationCompleted
            End If
            Me.InvokeAsync("ClientActiDataNew", New Object() {sEmpId}, Me.ClientActiDataNewOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler for ClientActiDataNew.
        ''' </summary>
        Private Sub OnClientActiDataNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.ClientActiDataNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ClientActiDataNewCompleted(Me, New ClientActiDataNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends a form number as a string and returns an Integer code; the meaning of each code is
        ''' not defined in this class.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/validateformno", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function validateformno(ByVal sformno As String) As Integer
            Dim results() As Object = Me.Invoke("validateformno", New Object() {sformno})
            ' A Nothing slot converts to 0, so an empty response cannot be told apart from a real
            ' zero.
            Return CType(results(0),Integer)
        End Function

        ''' <summary>
        ''' Starts validateformno with no user state.
        ''' </summary>
        Public Overloads Sub validateformnoAsync(ByVal sformno As String)
            Me.validateformnoAsync(sformno, Nothing)
        End Sub

        ''' <summary>
        ''' Background validateformno call.
        ''' </summary>
        Public Overloads Sub validateformnoAsync(ByVal sformno As String, ByVal userState As Object)
            If (Me.validateformnoOperationCompleted Is Nothing) Then
                Me.validateformnoOperationCompleted = AddressOf Me.OnvalidateformnoOperationCompleted
            End If
            Me.InvokeAsync("validateformno", New Object() {sformno}, Me.validateformnoOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises validateformnoCompleted for subscribers; the handler name keeps the lower-case
        ''' stem of the operation.
        ''' </summary>
        Private Sub OnvalidateformnoOperationCompleted(ByVal arg As Object)
            If (Not (Me.validateformnoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent validateformnoCompleted(Me, New validateformnoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' One client identifier in, one string out.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/ClientActiCheckIdInAllSegment", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClientActiCheckIdInAllSegment(ByVal sClientId As String) As String
            ' One argument, sClientId.
            Dim results() As Object = Me.Invoke("ClientActiCheckIdInAllSegment", New Object() {sClientId})
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' Starts ClientActiCheckIdInAllSegment with no user state.
        ''' </summary>
        Public Overloads Sub ClientActiCheckIdInAllSegmentAsync(ByVal sClientId As String)
            Me.ClientActiCheckIdInAllSegmentAsync(sClientId, Nothing)
        End Sub

        ''' <summary>
        ''' Background ClientActiCheckIdInAllSegment call.
        ''' </summary>
        Public Overloads Sub ClientActiCheckIdInAllSegmentAsync(ByVal sClientId As String, ByVal userState As Object)
            If (Me.ClientActiCheckIdInAllSegmentOperationCompleted Is Nothing) Then
                Me.ClientActiCheckIdInAllSegmentOperationCompleted = AddressOf Me.OnClientActiCheckIdInAllSegmentOperationCompleted
            End If
            Me.InvokeAsync("ClientActiCheckIdInAllSegment", New Object() {sClientId}, Me.ClientActiCheckIdInAllSegmentOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler for ClientActiCheckIdInAllSegment.
        ''' </summary>
        Private Sub OnClientActiCheckIdInAllSegmentOperationCompleted(ByVal arg As Object)
            If (Not (Me.ClientActiCheckIdInAllSegmentCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ClientActiCheckIdInAllSegmentCompleted(Me, New ClientActiCheckIdInAllSegmentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same shape as ClientActiCheckIdInAllSegment; despite the Is prefix the result is a
        ''' string, not a Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/ClientActiIsClientIDPresentCommCurr", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClientActiIsClientIDPresentCommCurr(ByVal sClientId As String) As String
            Dim results() As Object = Me.Invoke("ClientActiIsClientIDPresentCommCurr", New Object() {sClientId})
            ' Nothing when the response has no value.
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' Starts ClientActiIsClientIDPresentCommCurr with no user state.
        ''' </summary>
        Public Overloads Sub ClientActiIsClientIDPresentCommCurrAsync(ByVal sClientId As String)
            Me.ClientActiIsClientIDPresentCommCurrAsync(sClientId, Nothing)
        End Sub

        ''' <summary>
        ''' Background ClientActiIsClientIDPresentCommCurr call.
        ''' </summary>
        Public Overloads Sub ClientActiIsClientIDPresentCommCurrAsync(ByVal sClientId As String, ByVal userState As Object)
            If (Me.ClientActiIsClientIDPresentCommCurrOperationCompleted Is Nothing) Then
                Me.ClientActiIsClientIDPresentCommCurrOperationCompleted = AddressOf Me.OnClientActiIsClientIDPresentCommCurrOperationCompleted
            End If
            Me.InvokeAsync("ClientActiIsClientIDPresentCommCurr", New Object() {sClientId}, Me.ClientActiIsClientIDPresentCommCurrOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises ClientActiIsClientIDPresentCommCurrCompleted when subscribed.
        ''' </summary>
        Private Sub OnClientActiIsClientIDPresentCommCurrOperationCompleted(ByVal arg As Object)
            If (Not (Me.ClientActiIsClientIDPresentCommCurrCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ClientActiIsClientIDPresentCommCurrCompleted(Me, New ClientActiIsClientIDPresentCommCurrCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Employee-keyed byte query, same shape as ClientActiData under another name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/ClientActiData_23", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClientActiData_23(ByVal sEmpId As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The underscore in ClientActiData_23 is part of the operation name and must stay in
            ' the string.
            Dim results() As Object = Me.Invoke("ClientActiData_23", New Object() {sEmpId})
            Return CType(results(0),Byte())
        End Function

        ''' <summary>
        ''' Starts ClientActiData_23 with no user state.
        ''' </summary>
        Public Overloads Sub ClientActiData_23Async(ByVal sEmpId As String)
            Me.ClientActiData_23Async(sEmpId, Nothing)
        End Sub

        ''' <summary>
        ''' Background ClientActiData_23 call.
        ''' </summary>
        Public Overloads Sub ClientActiData_23Async(ByVal sEmpId As String, ByVal userState As Object)
            If (Me.ClientActiData_23OperationCompleted Is Nothing) Then
                Me.ClientActiData_23OperationCompleted = AddressOf Me.OnClientActiData_23OperationCompleted
            End If
            Me.InvokeAsync("ClientActiData_23", New Object() {sEmpId}, Me.ClientActiData_23OperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler for ClientActiData_23.
        ''' </summary>
        Private Sub OnClientActiData_23OperationCompleted(ByVal arg As Object)
            If (Not (Me.ClientActiData_23CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ClientActiData_23Completed(Me, New ClientActiData_23CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes an e-mail string and returns a Boolean, not an identifier, despite the Get in its
        ''' name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/ClientActi_GetRmEmpId", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClientActi_GetRmEmpId(ByVal sEmailId As String) As Boolean
            Dim results() As Object = Me.Invoke("ClientActi_GetRmEmpId", New Object() {sEmailId})
            ' Nothing converts to False.
            Return CType(results(0),Boolean)
        End Function

        ''' <summary>
        ''' Starts ClientActi_GetRmEmpId with no user state.
        ''' </summary>
        Public Overloads Sub ClientActi_GetRmEmpIdAsync(ByVal sEmailId As String)
            Me.ClientActi_GetRmEmpIdAsync(sEmailId, Nothing)
        End Sub

        ''' <summary>
        ''' Background ClientActi_GetRmEmpId call.
        ''' </summary>
        Public Overloads Sub ClientActi_GetRmEmpIdAsync(ByVal sEmailId As String, ByVal userState As Object)
            If (Me.ClientActi_GetRmEmpIdOperationCompleted Is Nothing) Then
                Me.ClientActi_GetRmEmpIdOperationCompleted = AddressOf Me.OnClientActi_GetRmEmpIdOperationCompleted
            End If
            Me.InvokeAsync("ClientActi_GetRmEmpId", New Object() {sEmailId}, Me.ClientActi_GetRmEmpIdOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises ClientActi_GetRmEmpIdCompleted for subscribers.
        ''' </summary>
        Private Sub OnClientActi_GetRmEmpIdOperationCompleted(ByVal arg As Object)
            If (Not (Me.ClientActi_GetRmEmpIdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ClientActi_GetRmEmpIdCompleted(Me, New ClientActi_GetRmEmpIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Employee identifier in, one string out.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/ClientActi_GetEmpEmailId", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClientActi_GetEmpEmailId(ByVal sEmpId As String) As String
            Dim results() As Object = Me.Invoke("ClientActi_GetEmpEmailId", New Object() {sEmpId})
            ' Nothing when the response has no value.
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' Starts ClientActi_GetEmpEmailId with no user state.
        ''' </summary>
        Public Overloads Sub ClientActi_GetEmpEmailIdAsync(ByVal sEmpId As String)
            Me.ClientActi_GetEmpEmailIdAsync(sEmpId, Nothing)
        End Sub

        ''' <summary>
        ''' Background ClientActi_GetEmpEmailId call.
        ''' </summary>
        Public Overloads Sub ClientActi_GetEmpEmailIdAsync(ByVal sEmpId As String, ByVal userState As Object)
            If (Me.ClientActi_GetEmpEmailIdOperationCompleted Is Nothing) Then
                Me.ClientActi_GetEmpEmailIdOperationCompleted = AddressOf Me.OnClientActi_GetEmpEmailIdOperationCompleted
            End If
            Me.InvokeAsync("ClientActi_GetEmpEmailId", New Object() {sEmpId}, Me.ClientActi_GetEmpEmailIdOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler for ClientActi_GetEmpEmailId.
        ''' </summary>
        Private Sub OnClientActi_GetEmpEmailIdOperationCompleted(ByVal arg As Object)
            If (Not (Me.ClientActi_GetEmpEmailIdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ClientActi_GetEmpEmailIdCompleted(Me, New ClientActi_GetEmpEmailIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends an e-mail string and a mobile number string and returns a DataSet; either may be
        ''' empty as far as this class is concerned, since nothing is checked before sending.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/CheckExistClintEmailIdOrMobileNO", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckExistClintEmailIdOrMobileNO(ByVal sClientEmailId As String, ByVal sMobileNo As String) As System.Data.DataSet
            ' sClientEmailId then sMobileNo.
            Dim results() As Object = Me.Invoke("CheckExistClintEmailIdOrMobileNO", New Object() {sClientEmailId, sMobileNo})
            ' Nothing when no DataSet is returned.
            Return CType(results(0),System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Starts CheckExistClintEmailIdOrMobileNO with no user state.
        ''' </summary>
        Public Overloads Sub CheckExistClintEmailIdOrMobileNOAsync(ByVal sClientEmailId As String, ByVal sMobileNo As String)
            Me.CheckExistClintEmailIdOrMobileNOAsync(sClientEmailId, sMobileNo, Nothing)
        End Sub

        ''' <summary>
        ''' Background CheckExistClintEmailIdOrMobileNO call.
        ''' </summary>
        Public Overloads Sub CheckExistClintEmailIdOrMobileNOAsync(ByVal sClientEmailId As String, ByVal sMobileNo As String, ByVal userState As Object)
            If (Me.CheckExistClintEmailIdOrMobileNOOperationCompleted Is Nothing) Then
                Me.CheckExistClintEmailIdOrMobileNOOperationCompleted = AddressOf Me.OnCheckExistClintEmailIdOrMobileNOOperationCompleted
            End If
            Me.InvokeAsync("CheckExistClintEmailIdOrMobileNO", New Object() {sClientEmailId, sMobileNo}, Me.CheckExistClintEmailIdOrMobileNOOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises CheckExistClintEmailIdOrMobileNOCompleted when a handler exists.
        ''' </summary>
        Private Sub OnCheckExistClintEmailIdOrMobileNOOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckExistClintEmailIdOrMobileNOCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckExistClintEmailIdOrMobileNOCompleted(Me, New CheckExistClintEmailIdOrMobileNOCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Forwards to the base cancellation, which matches pending calls by the user state given
        ''' to an Async overload; to cancel a particular call, start it with a distinct user state
        ''' object and pass that same object here.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub

        ''' <summary>
        ''' Decides whether a URL points at the local machine on a non-privileged port; used by the
        ''' constructor and the Url setter to drive the default-credentials policy.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing or the String.Empty reference counts as not local, so a client with no URL
            ' yet never takes the local branch.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' System.Uri throws on a relative or malformed string, and that exception propagates
            ' to whichever caller, constructor or Url setter, asked for the check.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            ' Any other URL, including remote hosts on high ports, counts as non-local.
            Return false
        End Function
    End Class

End Namespace
