' A SOAP-over-HTTP client proxy for a remote event service: it registers subscribers for alert or
' agent events, fetches the next alert or agent event, acknowledges an agent event by sequence
' number, and unregisters. Each remote operation has three entry points. The blocking function
' calls Invoke and casts the first result. The two Async overloads go through InvokeAsync to a
' private completion handler, which raises the matching public Completed event. The register
' operations return an Integer, and the fetch and unregister operations take an Integer
' registrationId; the class stores none of these values, so the caller must keep the id and pass
' it back, and no call order is enforced here. The only shared mutable state is the Url and
' UseDefaultCredentials pair, which the constructor and both setters keep consistent through one
' flag.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace EventWS
    
    ''' <summary>
    ''' The SoapInclude list tells the SOAP serializer which concrete types may appear in an encoded
    ''' message in place of a declared type. A type left off this list cannot be read from a
    ''' response. DebuggerStepThrough makes the debugger step over these members. The binding name
    ''' and namespace must match the service description, or the endpoint will reject the messages.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="EventServiceSoapBinding", [Namespace]:="http://EventService.UD.concerto.com"),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(EventServiceFault)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(Vector)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDVoiceUnlock)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDVoiceLock)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDWrapTimeout)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDReserved)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDForwardEmailAck)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDAudioPathConnection)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDNotifyUrl)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDDialRequest)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDCCDown)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDEntitySendText)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDEntityPushUrl)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDEntityList)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDEntity)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDEMailServiceStatisticsColl)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDEMailServiceStatistics)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDAgentStatsCollection)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDScreenCapture)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDDirectorAck)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDBadPassCode)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDPasscode)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDRealTimePort)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDUpdateDispositionPlan)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDSystemWait)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDPreview)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDConference)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDAgentIndex)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDWrap)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDIdle)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDLogout)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDExternalRoute)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDConsult)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDSwitch)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDActive)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDCallReRouted)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDNotReady)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDCallXferred)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDNewService)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDLogin)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDScreenPop)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDCallClear)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDLoginConf)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDRemoveService)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDLoggingIn)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDUpdateDisposition)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDError)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDMonitorState)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDRecordState)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDUpdateService)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDNotifyDispositions)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDActivateCall)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDHeld)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDUpdateCallDataDef)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDNotifyCallDataDefFields)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDCallReleasedXferred)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(UDDialing))>  _
    Public Class EventServiceService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each of these cached callbacks is created on the first Async call for its operation and
        ''' then reused. Every later call of that operation passes the same delegate to InvokeAsync,
        ''' so no new delegate is allocated per call.
        ''' </summary>
        Private registerAlertEventSubscriberOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getNextAlertEventOperationCompleted As System.Threading.SendOrPostCallback
        
        Private registerAgentEventSubscriberOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getNextAgentEventOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getNextAgentEventAckOperationCompleted As System.Threading.SendOrPostCallback
        
        Private unregisterAlertEventSubscriberOperationCompleted As System.Threading.SendOrPostCallback
        
        Private unregisterAgentEventSubscriberOperationCompleted As System.Threading.SendOrPostCallback
        
        Private registerAllAgentEventSubscriberOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while UseDefaultCredentials was switched on automatically because the URL
        ''' pointed at a local port. Once a caller assigns UseDefaultCredentials, or the starting
        ''' URL is not local, it becomes true and the Url setter stops touching credentials.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' The endpoint comes from the application settings, so the target server can change
        ''' without rebuilding.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.Url = Global.ZalteRix.My.MySettings.Default.ZalteRix_EventWS_EventServiceService
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local starting URL, the flag is set to true up front. As a result, the
                ' Url setter never changes the credential setting for this instance.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Overloads (hides) the base Url property so that changing the endpoint can also undo the
        ''' automatic credential choice made in the constructor.
        ''' </summary>
        Public Overloads Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This writes the base property directly rather than this class's
                    ' UseDefaultCredentials. That keeps the flag false, so an automatic choice is
                    ' not mistaken for an explicit one.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Overloads (hides) the base property only to record that a caller chose the value. The
        ''' Url setter then respects that choice.
        ''' </summary>
        Public Overloads Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any assignment counts as explicit, even one that repeats the current value.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' The Completed events are raised from the private completion handlers after an Async call
        ''' finishes. The base class posts those handlers through the synchronization context of the
        ''' thread that started the call, so handlers on a UI thread run on that thread.
        ''' </summary>
        Public Event registerAlertEventSubscriberCompleted As registerAlertEventSubscriberCompletedEventHandler
        
        Public Event getNextAlertEventCompleted As getNextAlertEventCompletedEventHandler
        
        Public Event registerAgentEventSubscriberCompleted As registerAgentEventSubscriberCompletedEventHandler
        
        Public Event getNextAgentEventCompleted As getNextAgentEventCompletedEventHandler
        
        Public Event getNextAgentEventAckCompleted As getNextAgentEventAckCompletedEventHandler
        
        Public Event unregisterAlertEventSubscriberCompleted As unregisterAlertEventSubscriberCompletedEventHandler
        
        Public Event unregisterAgentEventSubscriberCompleted As unregisterAgentEventSubscriberCompletedEventHandler
        
        Public Event registerAllAgentEventSubscriberCompleted As registerAllAgentEventSubscriberCompletedEventHandler
        
        ''' <summary>
        ''' RPC-style SOAP with an empty SOAPAction. The request and response elements use the
        ''' service namespace, and the return element name given on the function must match what the
        ''' server sends.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://EventService.UD.concerto.com", ResponseNamespace:="http://EventService.UD.concerto.com")>  _
        Public Function registerAlertEventSubscriber() As <System.Xml.Serialization.SoapElementAttribute("registerAlertEventSubscriberReturn")> Integer
            ' New Object(-1) {} is an empty argument array, so the request carries no parameters.
            ' Invoke blocks until the response arrives. A SOAP fault is thrown as an exception,
            ' not returned.
            Dim results() As Object = Me.Invoke("registerAlertEventSubscriber", New Object(-1) {})
            ' Element 0 of the results holds the return value; any later elements would be out
            ' parameters, and this operation has none. Because Option Strict is off, CType
            ' converts a non-Integer value at run time and fails then if it cannot.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState, so this call carries no user token back in the completion
        ''' event.
        ''' </summary>
        Public Overloads Sub registerAlertEventSubscriberAsync()
            Me.registerAlertEventSubscriberAsync(Nothing)
        End Sub
        
        Public Overloads Sub registerAlertEventSubscriberAsync(ByVal userState As Object)
            ' The delegate is created once and kept in the field, so every call of this operation
            ' shares one callback.
            If (Me.registerAlertEventSubscriberOperationCompleted Is Nothing) Then
                Me.registerAlertEventSubscriberOperationCompleted = AddressOf Me.OnregisterAlertEventSubscriberOperationCompleted
            End If
            ' userState comes back unchanged in the completion event's arguments. CancelAsync also
            ' uses it to identify which pending call to cancel.
            Me.InvokeAsync("registerAlertEventSubscriber", New Object(-1) {}, Me.registerAlertEventSubscriberOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The base class calls this handler with an InvokeCompletedEventArgs boxed as Object. That
        ''' is why the cast below cannot fail for calls started by this class.
        ''' </summary>
        Private Sub OnregisterAlertEventSubscriberOperationCompleted(ByVal arg As Object)
            ' registerAlertEventSubscriberCompletedEvent is the hidden delegate field behind the
            ' event. If no handler is attached, the completion, including any error, is dropped
            ' silently.
            If (Not (Me.registerAlertEventSubscriberCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The whole Results array is wrapped together with Error, Cancelled and UserState.
                ' When Error is set or Cancelled is true, the results should not be relied on.
                RaiseEvent registerAlertEventSubscriberCompleted(Me, New registerAlertEventSubscriberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same RPC settings as the other operations; only the operation name and return element
        ''' differ.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://EventService.UD.concerto.com", ResponseNamespace:="http://EventService.UD.concerto.com")>  _
        Public Function getNextAlertEvent(ByVal registrationId As Integer) As <System.Xml.Serialization.SoapElementAttribute("getNextAlertEventReturn")> AlertEvent
            ' The Integer is boxed into the argument array. Argument order must match the
            ' parameter order the service expects, since RPC encoding maps them by position.
            Dim results() As Object = Me.Invoke("getNextAlertEvent", New Object() {registrationId})
            ' If the response carries a null return element, the cast yields Nothing, so callers
            ' should check for it before use.
            Return CType(results(0),AlertEvent)
        End Function
        
        Public Overloads Sub getNextAlertEventAsync(ByVal registrationId As Integer)
            Me.getNextAlertEventAsync(registrationId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy-callback pattern as the other Async methods, with registrationId as the single
        ''' argument.
        ''' </summary>
        Public Overloads Sub getNextAlertEventAsync(ByVal registrationId As Integer, ByVal userState As Object)
            If (Me.getNextAlertEventOperationCompleted Is Nothing) Then
                Me.getNextAlertEventOperationCompleted = AddressOf Me.OngetNextAlertEventOperationCompleted
            End If
            Me.InvokeAsync("getNextAlertEvent", New Object() {registrationId}, Me.getNextAlertEventOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises getNextAlertEventCompleted only when a handler is attached; the results array is
        ''' passed through unchanged.
        ''' </summary>
        Private Sub OngetNextAlertEventOperationCompleted(ByVal arg As Object)
            If (Not (Me.getNextAlertEventCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getNextAlertEventCompleted(Me, New getNextAlertEventCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://EventService.UD.concerto.com", ResponseNamespace:="http://EventService.UD.concerto.com")>  _
        Public Function registerAgentEventSubscriber(ByVal agentName As String) As <System.Xml.Serialization.SoapElementAttribute("registerAgentEventSubscriberReturn")> Integer
            ' agentName is sent as given. A Nothing string is serialized as a null parameter
            ' rather than rejected here.
            Dim results() As Object = Me.Invoke("registerAgentEventSubscriber", New Object() {agentName})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub registerAgentEventSubscriberAsync(ByVal agentName As String)
            Me.registerAgentEventSubscriberAsync(agentName, Nothing)
        End Sub
        
        Public Overloads Sub registerAgentEventSubscriberAsync(ByVal agentName As String, ByVal userState As Object)
            If (Me.registerAgentEventSubscriberOperationCompleted Is Nothing) Then
                Me.registerAgentEventSubscriberOperationCompleted = AddressOf Me.OnregisterAgentEventSubscriberOperationCompleted
            End If
            Me.InvokeAsync("registerAgentEventSubscriber", New Object() {agentName}, Me.registerAgentEventSubscriberOperationCompleted, userState)
        End Sub
        
        Private Sub OnregisterAgentEventSubscriberOperationCompleted(ByVal arg As Object)
            If (Not (Me.registerAgentEventSubscriberCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent registerAgentEventSubscriberCompleted(Me, New registerAgentEventSubscriberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://EventService.UD.concerto.com", ResponseNamespace:="http://EventService.UD.concerto.com")>  _
        Public Function getNextAgentEvent(ByVal registrationId As Integer) As <System.Xml.Serialization.SoapElementAttribute("getNextAgentEventReturn")> AgentEvent
            ' Returns the next agent event for the given registration, or Nothing if the
            ' response's return element is null. Faults surface as exceptions from Invoke.
            Dim results() As Object = Me.Invoke("getNextAgentEvent", New Object() {registrationId})
            Return CType(results(0),AgentEvent)
        End Function
        
        Public Overloads Sub getNextAgentEventAsync(ByVal registrationId As Integer)
            Me.getNextAgentEventAsync(registrationId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy-callback pattern as the other Async methods; the completion is reported
        ''' through getNextAgentEventCompleted.
        ''' </summary>
        Public Overloads Sub getNextAgentEventAsync(ByVal registrationId As Integer, ByVal userState As Object)
            If (Me.getNextAgentEventOperationCompleted Is Nothing) Then
                Me.getNextAgentEventOperationCompleted = AddressOf Me.OngetNextAgentEventOperationCompleted
            End If
            Me.InvokeAsync("getNextAgentEvent", New Object() {registrationId}, Me.getNextAgentEventOperationCompleted, userState)
        End Sub
        
        Private Sub OngetNextAgentEventOperationCompleted(ByVal arg As Object)
            If (Not (Me.getNextAgentEventCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getNextAgentEventCompleted(Me, New getNextAgentEventCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://EventService.UD.concerto.com", ResponseNamespace:="http://EventService.UD.concerto.com")>  _
        Public Function getNextAgentEventAck(ByVal registrationId As Integer, ByVal sequenceNumber As Long) As <System.Xml.Serialization.SoapElementAttribute("getNextAgentEventAckReturn")> AgentEvent
            ' The Integer id comes first and the Long sequence number second. Swapping them would
            ' change the message, not just the meaning, because RPC parameters are positional.
            Dim results() As Object = Me.Invoke("getNextAgentEventAck", New Object() {registrationId, sequenceNumber})
            Return CType(results(0),AgentEvent)
        End Function
        
        Public Overloads Sub getNextAgentEventAckAsync(ByVal registrationId As Integer, ByVal sequenceNumber As Long)
            Me.getNextAgentEventAckAsync(registrationId, sequenceNumber, Nothing)
        End Sub
        
        ''' <summary>
        ''' Both values are boxed in the same order as the blocking call, so the async and blocking
        ''' forms send identical requests.
        ''' </summary>
        Public Overloads Sub getNextAgentEventAckAsync(ByVal registrationId As Integer, ByVal sequenceNumber As Long, ByVal userState As Object)
            If (Me.getNextAgentEventAckOperationCompleted Is Nothing) Then
                Me.getNextAgentEventAckOperationCompleted = AddressOf Me.OngetNextAgentEventAckOperationCompleted
            End If
            Me.InvokeAsync("getNextAgentEventAck", New Object() {registrationId, sequenceNumber}, Me.getNextAgentEventAckOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises getNextAgentEventAckCompleted with the results array, error, cancellation flag
        ''' and user token from the base class.
        ''' </summary>
        Private Sub OngetNextAgentEventAckOperationCompleted(ByVal arg As Object)
            If (Not (Me.getNextAgentEventAckCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getNextAgentEventAckCompleted(Me, New getNextAgentEventAckCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://EventService.UD.concerto.com", ResponseNamespace:="http://EventService.UD.concerto.com")>  _
        Public Sub unregisterAlertEventSubscriber(ByVal registrationId As Integer)
            ' The operation returns nothing, so the results array from Invoke is discarded.
            ' Failure still surfaces as an exception.
            Me.Invoke("unregisterAlertEventSubscriber", New Object() {registrationId})
        End Sub
        
        Public Overloads Sub unregisterAlertEventSubscriberAsync(ByVal registrationId As Integer)
            Me.unregisterAlertEventSubscriberAsync(registrationId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy-callback pattern as the other Async methods, with registrationId as the single
        ''' argument.
        ''' </summary>
        Public Overloads Sub unregisterAlertEventSubscriberAsync(ByVal registrationId As Integer, ByVal userState As Object)
            If (Me.unregisterAlertEventSubscriberOperationCompleted Is Nothing) Then
                Me.unregisterAlertEventSubscriberOperationCompleted = AddressOf Me.OnunregisterAlertEventSubscriberOperationCompleted
            End If
            Me.InvokeAsync("unregisterAlertEventSubscriber", New Object() {registrationId}, Me.unregisterAlertEventSubscriberOperationCompleted, userState)
        End Sub
        
        Private Sub OnunregisterAlertEventSubscriberOperationCompleted(ByVal arg As Object)
            If (Not (Me.unregisterAlertEventSubscriberCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The plain AsyncCompletedEventArgs type is used because a Sub has no result to
                ' pass on; only Error, Cancelled and UserState are reported.
                RaiseEvent unregisterAlertEventSubscriberCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://EventService.UD.concerto.com", ResponseNamespace:="http://EventService.UD.concerto.com")>  _
        Public Sub unregisterAgentEventSubscriber(ByVal registrationId As Integer)
            ' Like the alert form, it sends only the id and ignores the empty results. An
            ' exception is the only sign of failure.
            Me.Invoke("unregisterAgentEventSubscriber", New Object() {registrationId})
        End Sub
        
        Public Overloads Sub unregisterAgentEventSubscriberAsync(ByVal registrationId As Integer)
            Me.unregisterAgentEventSubscriberAsync(registrationId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy-callback pattern as the other Async methods; the completion is reported
        ''' through unregisterAgentEventSubscriberCompleted.
        ''' </summary>
        Public Overloads Sub unregisterAgentEventSubscriberAsync(ByVal registrationId As Integer, ByVal userState As Object)
            If (Me.unregisterAgentEventSubscriberOperationCompleted Is Nothing) Then
                Me.unregisterAgentEventSubscriberOperationCompleted = AddressOf Me.OnunregisterAgentEventSubscriberOperationCompleted
            End If
            Me.InvokeAsync("unregisterAgentEventSubscriber", New Object() {registrationId}, Me.unregisterAgentEventSubscriberOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Uses AsyncCompletedEventArgs for the same reason as the alert unregister handler: there
        ''' is no return value to pass on.
        ''' </summary>
        Private Sub OnunregisterAgentEventSubscriberOperationCompleted(ByVal arg As Object)
            If (Not (Me.unregisterAgentEventSubscriberCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent unregisterAgentEventSubscriberCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://EventService.UD.concerto.com", ResponseNamespace:="http://EventService.UD.concerto.com")>  _
        Public Function registerAllAgentEventSubscriber() As <System.Xml.Serialization.SoapElementAttribute("registerAllAgentEventSubscriberReturn")> Integer
            ' Sends an empty argument list, like registerAlertEventSubscriber, and casts element 0
            ' of the results to Integer.
            Dim results() As Object = Me.Invoke("registerAllAgentEventSubscriber", New Object(-1) {})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub registerAllAgentEventSubscriberAsync()
            Me.registerAllAgentEventSubscriberAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Uses an empty argument array, the same as the blocking form, so both forms send
        ''' identical requests.
        ''' </summary>
        Public Overloads Sub registerAllAgentEventSubscriberAsync(ByVal userState As Object)
            If (Me.registerAllAgentEventSubscriberOperationCompleted Is Nothing) Then
                Me.registerAllAgentEventSubscriberOperationCompleted = AddressOf Me.OnregisterAllAgentEventSubscriberOperationCompleted
            End If
            Me.InvokeAsync("registerAllAgentEventSubscriber", New Object(-1) {}, Me.registerAllAgentEventSubscriberOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises registerAllAgentEventSubscriberCompleted only when a handler is attached;
        ''' otherwise the outcome is lost.
        ''' </summary>
        Private Sub OnregisterAllAgentEventSubscriberOperationCompleted(ByVal arg As Object)
            If (Not (Me.registerAllAgentEventSubscriberCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent registerAllAgentEventSubscriberCompleted(Me, New registerAllAgentEventSubscriberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base CancelAsync and forwards to it, so callers can cancel through this
        ''' class. A cancelled call still runs its completion handler, and the event reports
        ''' Cancelled as true.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether an endpoint counts as local for the automatic credential choice. A URL
        ''' of Nothing returns false, so no credential change is triggered when no endpoint is set.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' The URL must be absolute; a relative or malformed string makes the Uri constructor
            ' throw. That exception would escape from the constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
