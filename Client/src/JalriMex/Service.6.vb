' Client-side SOAP proxy members that call a remote web service over HTTP. Each operation is
' offered both as a blocking function and as an event-based asynchronous pair. A blocking function
' packs its arguments into an object array and hands it to the inherited Invoke. It then casts the
' first element of the reply to the return type and copies any ByRef value back from the next
' element. The Async overloads forward to a full overload, which lazily stores a completion
' callback in a per-operation field and starts InvokeAsync with the same argument array; when the
' request finishes, the matching private handler unwraps the InvokeCompletedEventArgs and raises
' the operation's Completed event, but only if a handler is attached.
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
        
        ''' <summary>
        ''' Runs when an asynchronous OrderEntryRequestForXmitted call finishes. InvokeAsync
        ''' receives this method as its completion callback and passes the result boxed as Object,
        ''' so the argument has to be cast back before use.
        ''' </summary>
        Private Sub OnOrderEntryRequestForXmittedOperationCompleted(ByVal arg As Object)
            ' OrderEntryRequestForXmittedCompletedEvent is the hidden delegate field Visual Basic
            ' creates for the event, and it is Nothing while no handler is attached. In that case
            ' the result, including any Error, is dropped without being raised.
            If (Not (Me.OrderEntryRequestForXmittedCompletedEvent) Is Nothing) Then
                ' The cast is needed because the callback signature takes Object, while the
                ' protocol hands over an InvokeCompletedEventArgs for the finished call.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are forwarded unchanged, so a handler
                ' must check Error and Cancelled before reading a result. UserState is the object
                ' the caller gave the Async overload, which lets one handler tell concurrent calls
                ' apart.
                RaiseEvent OrderEntryRequestForXmittedCompleted(Me, New OrderEntryRequestForXmittedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradedesk.example/HOCallRequest", RequestNamespace:="http://tradedesk.example/", ResponseNamespace:="http://tradedesk.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HOCallRequest(ByVal p_dFromDT As Date) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Invoke finds this class's method by the name in the string, so the string must match
            ' the function's own name, and the array must list the arguments in parameter order.
            ' The Date is sent as an XML dateTime, and the call blocks until a reply arrives or an
            ' exception such as SoapException or WebException is thrown.
            Dim results() As Object = Me.Invoke("HOCallRequest", New Object() {p_dFromDT})
            ' Element 0 holds the return value, decoded from base64 text into bytes because of the
            ' base64Binary attribute on the return type; a reply without that value casts to
            ' Nothing, so callers should test for it.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub HOCallRequestAsync(ByVal p_dFromDT As Date)
            ' Passing Nothing as userState means the Completed handler cannot tell this call apart
            ' from others started the same way.
            Me.HOCallRequestAsync(p_dFromDT, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub HOCallRequestAsync(ByVal p_dFromDT As Date, ByVal userState As Object)
            ' The callback delegate is built on first use and kept in this field, so every later
            ' HOCallRequestAsync call reuses the same instance.
            If (Me.HOCallRequestOperationCompleted Is Nothing) Then
                ' AddressOf binds to this instance, so the completion handler raises its event on
                ' the same proxy that started the request.
                Me.HOCallRequestOperationCompleted = AddressOf Me.OnHOCallRequestOperationCompleted
            End If
            ' InvokeAsync returns at once. The reply is processed in the background, and the
            ' callback is posted through the synchronization context captured when the call began,
            ' so in a UI application the Completed event arrives on the UI thread.
            Me.InvokeAsync("HOCallRequest", New Object() {p_dFromDT}, Me.HOCallRequestOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Same unwrap-and-raise step as the order-entry handler, feeding
        ''' HOCallRequestCompletedEventArgs with the byte payload in Results.
        ''' </summary>
        Private Sub OnHOCallRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.HOCallRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent HOCallRequestCompleted(Me, New HOCallRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradedesk.example/HOCallRequestNew", RequestNamespace:="http://tradedesk.example/", ResponseNamespace:="http://tradedesk.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HOCallRequestNew(ByVal p_dFromDT As Date, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' bIsCompress travels in both directions: its current value goes out in the request,
            ' and because it is ByRef the reply echoes it back as an extra output element.
            Dim results() As Object = Me.Invoke("HOCallRequestNew", New Object() {p_dFromDT, bIsCompress})
            ' ByRef outputs follow the return value in the results array, so index 1 is the flag.
            ' For example, a reply of {payload, True} leaves payload in results(0) and sets the
            ' caller's variable to True; a missing flag casts to False.
            bIsCompress = CType(results(1),Boolean)
            ' The flag is written back before the bytes are returned, so a caller reading
            ' bIsCompress right after the call sees the server's value and can use it to interpret
            ' the returned bytes.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub HOCallRequestNewAsync(ByVal p_dFromDT As Date, ByVal bIsCompress As Boolean)
            ' The async form takes the flag ByVal, so no caller variable is ever updated; the
            ' server's flag only travels back inside the Results array handed to the event args.
            Me.HOCallRequestNewAsync(p_dFromDT, bIsCompress, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub HOCallRequestNewAsync(ByVal p_dFromDT As Date, ByVal bIsCompress As Boolean, ByVal userState As Object)
            ' Cached like the other callbacks, so only the first HOCallRequestNewAsync call
            ' creates the delegate.
            If (Me.HOCallRequestNewOperationCompleted Is Nothing) Then
                Me.HOCallRequestNewOperationCompleted = AddressOf Me.OnHOCallRequestNewOperationCompleted
            End If
            ' The request carries the same two values as the blocking HOCallRequestNew, in the
            ' same order, so both forms produce an identical message.
            Me.InvokeAsync("HOCallRequestNew", New Object() {p_dFromDT, bIsCompress}, Me.HOCallRequestNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnHOCallRequestNewOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the payload, the returned flag and any error from the call are
            ' all discarded.
            If (Not (Me.HOCallRequestNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent HOCallRequestNewCompleted(Me, New HOCallRequestNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradedesk.example/HOCallRequestNew1", RequestNamespace:="http://tradedesk.example/", ResponseNamespace:="http://tradedesk.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HOCallRequestNew1(ByVal p_dFromDT As Date, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' HOCallRequestNew1 has the same signature and reply layout as HOCallRequestNew but
            ' names its own SOAP action and method, so the string here decides which operation the
            ' server runs.
            Dim results() As Object = Me.Invoke("HOCallRequestNew1", New Object() {p_dFromDT, bIsCompress})
            ' Index 1 again holds the echoed flag, and it must be copied before returning or the
            ' ByRef update is lost.
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub HOCallRequestNew1Async(ByVal p_dFromDT As Date, ByVal bIsCompress As Boolean)
            ' This overload has no userState and defers to the full overload, so the callback
            ' caching lives in one place.
            Me.HOCallRequestNew1Async(p_dFromDT, bIsCompress, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub HOCallRequestNew1Async(ByVal p_dFromDT As Date, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.HOCallRequestNew1OperationCompleted Is Nothing) Then
                Me.HOCallRequestNew1OperationCompleted = AddressOf Me.OnHOCallRequestNew1OperationCompleted
            End If
            ' The flag sent here is only the caller's starting value; the reply's value comes back
            ' through the Completed event.
            Me.InvokeAsync("HOCallRequestNew1", New Object() {p_dFromDT, bIsCompress}, Me.HOCallRequestNew1OperationCompleted, userState)
        End Sub
        
        Private Sub OnHOCallRequestNew1OperationCompleted(ByVal arg As Object)
            If (Not (Me.HOCallRequestNew1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Results array passed on holds the bytes first and the flag second, the same
                ' order the blocking method reads.
                RaiseEvent HOCallRequestNew1Completed(Me, New HOCallRequestNew1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradedesk.example/SetSelectedClientCode", RequestNamespace:="http://tradedesk.example/", ResponseNamespace:="http://tradedesk.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetSelectedClientCode(ByVal p_sClientCode As String) As Boolean
            ' The one-element array must line up with the single p_sClientCode parameter that
            ' Invoke reads from this method's signature.
            Dim results() As Object = Me.Invoke("SetSelectedClientCode", New Object() {p_sClientCode})
            ' A reply without a value casts to False, so False alone cannot separate a refusal
            ' from an empty answer.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SetSelectedClientCodeAsync(ByVal p_sClientCode As String)
            ' Starts the call with no userState, relying on the full overload to set up the
            ' callback.
            Me.SetSelectedClientCodeAsync(p_sClientCode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetSelectedClientCodeAsync(ByVal p_sClientCode As String, ByVal userState As Object)
            If (Me.SetSelectedClientCodeOperationCompleted Is Nothing) Then
                Me.SetSelectedClientCodeOperationCompleted = AddressOf Me.OnSetSelectedClientCodeOperationCompleted
            End If
            ' Completion is reported through SetSelectedClientCodeCompleted, whose event args
            ' carry the Boolean in Results(0).
            Me.InvokeAsync("SetSelectedClientCode", New Object() {p_sClientCode}, Me.SetSelectedClientCodeOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetSelectedClientCodeOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetSelectedClientCodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetSelectedClientCodeCompleted(Me, New SetSelectedClientCodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradedesk.example/CheckDLLsVersion", RequestNamespace:="http://tradedesk.example/", ResponseNamespace:="http://tradedesk.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckDLLsVersion(ByVal p_sDllVersion As String, ByVal p_sChartVersion As String, ByVal p_sSurvVersion As String) As String
            ' The three version strings are sent as separate elements in the order dll, chart,
            ' surv. Swapping entries in the array would send values under the wrong element names
            ' without raising any error.
            Dim results() As Object = Me.Invoke("CheckDLLsVersion", New Object() {p_sDllVersion, p_sChartVersion, p_sSurvVersion})
            ' The server's verdict is a single string that the caller must interpret; a missing
            ' value casts to Nothing.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckDLLsVersionAsync(ByVal p_sDllVersion As String, ByVal p_sChartVersion As String, ByVal p_sSurvVersion As String)
            ' Forwards all three version strings unchanged, adding only a Nothing userState.
            Me.CheckDLLsVersionAsync(p_sDllVersion, p_sChartVersion, p_sSurvVersion, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckDLLsVersionAsync(ByVal p_sDllVersion As String, ByVal p_sChartVersion As String, ByVal p_sSurvVersion As String, ByVal userState As Object)
            If (Me.CheckDLLsVersionOperationCompleted Is Nothing) Then
                Me.CheckDLLsVersionOperationCompleted = AddressOf Me.OnCheckDLLsVersionOperationCompleted
            End If
            ' The argument array repeats the blocking call's order, so a change to one must be
            ' mirrored in the other.
            Me.InvokeAsync("CheckDLLsVersion", New Object() {p_sDllVersion, p_sChartVersion, p_sSurvVersion}, Me.CheckDLLsVersionOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckDLLsVersionOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckDLLsVersionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckDLLsVersionCompleted(Me, New CheckDLLsVersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradedesk.example/CheckDLLsVersion1", RequestNamespace:="http://tradedesk.example/", ResponseNamespace:="http://tradedesk.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckDLLsVersion1(ByVal p_sDllVersion As String, ByVal p_sChartVersion As String, ByVal p_sSurvVersion As String, ByVal p_sFunction As String, ByVal TcpClientConnector As String) As String
            ' Extends the three-string check with p_sFunction and TcpClientConnector, giving a
            ' five-element array in parameter order.
            Dim results() As Object = Me.Invoke("CheckDLLsVersion1", New Object() {p_sDllVersion, p_sChartVersion, p_sSurvVersion, p_sFunction, TcpClientConnector})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckDLLsVersion1Async(ByVal p_sDllVersion As String, ByVal p_sChartVersion As String, ByVal p_sSurvVersion As String, ByVal p_sFunction As String, ByVal TcpClientConnector As String)
            ' Forwards all five strings with a Nothing userState to the full overload.
            Me.CheckDLLsVersion1Async(p_sDllVersion, p_sChartVersion, p_sSurvVersion, p_sFunction, TcpClientConnector, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckDLLsVersion1Async(ByVal p_sDllVersion As String, ByVal p_sChartVersion As String, ByVal p_sSurvVersion As String, ByVal p_sFunction As String, ByVal TcpClientConnector As String, ByVal userState As Object)
            If (Me.CheckDLLsVersion1OperationCompleted Is Nothing) Then
                Me.CheckDLLsVersion1OperationCompleted = AddressOf Me.OnCheckDLLsVersion1OperationCompleted
            End If
            ' All five strings go out in the same order as in CheckDLLsVersion1, and the string
            ' answer arrives through CheckDLLsVersion1Completed.
            Me.InvokeAsync("CheckDLLsVersion1", New Object() {p_sDllVersion, p_sChartVersion, p_sSurvVersion, p_sFunction, TcpClientConnector}, Me.CheckDLLsVersion1OperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckDLLsVersion1OperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckDLLsVersion1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckDLLsVersion1Completed(Me, New CheckDLLsVersion1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradedesk.example/CheckDLLsVersionForManager", RequestNamespace:="http://tradedesk.example/", ResponseNamespace:="http://tradedesk.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckDLLsVersionForManager(ByVal sDLLNames As String) As String
            ' sDLLNames is sent as one string, so any list of names has to be combined into it by
            ' the caller before the call.
            Dim results() As Object = Me.Invoke("CheckDLLsVersionForManager", New Object() {sDLLNames})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckDLLsVersionForManagerAsync(ByVal sDLLNames As String)
            Me.CheckDLLsVersionForManagerAsync(sDLLNames, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckDLLsVersionForManagerAsync(ByVal sDLLNames As String, ByVal userState As Object)
            If (Me.CheckDLLsVersionForManagerOperationCompleted Is Nothing) Then
                Me.CheckDLLsVersionForManagerOperationCompleted = AddressOf Me.OnCheckDLLsVersionForManagerOperationCompleted
            End If
            ' Completion is raised through CheckDLLsVersionForManagerCompleted only if a handler
            ' is attached.
            Me.InvokeAsync("CheckDLLsVersionForManager", New Object() {sDLLNames}, Me.CheckDLLsVersionForManagerOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckDLLsVersionForManagerOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckDLLsVersionForManagerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckDLLsVersionForManagerCompleted(Me, New CheckDLLsVersionForManagerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradedesk.example/CheckDLLsVersionNew", RequestNamespace:="http://tradedesk.example/", ResponseNamespace:="http://tradedesk.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckDLLsVersionNew(ByVal p_sDllVersion As String, ByVal p_sChartVersion As String, ByVal p_sSurvVersion As String, ByVal p_sTTConnectVer As String, ByVal p_sMsgConnectNET20 As String) As String
            ' The five strings map by position onto the five parameters, with the two connector
            ' versions in the last two slots.
            Dim results() As Object = Me.Invoke("CheckDLLsVersionNew", New Object() {p_sDllVersion, p_sChartVersion, p_sSurvVersion, p_sTTConnectVer, p_sMsgConnectNET20})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckDLLsVersionNewAsync(ByVal p_sDllVersion As String, ByVal p_sChartVersion As String, ByVal p_sSurvVersion As String, ByVal p_sTTConnectVer As String, ByVal p_sMsgConnectNET20 As String)
            ' Adds a Nothing userState and defers to the full overload.
            Me.CheckDLLsVersionNewAsync(p_sDllVersion, p_sChartVersion, p_sSurvVersion, p_sTTConnectVer, p_sMsgConnectNET20, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckDLLsVersionNewAsync(ByVal p_sDllVersion As String, ByVal p_sChartVersion As String, ByVal p_sSurvVersion As String, ByVal p_sTTConnectVer As String, ByVal p_sMsgConnectNET20 As String, ByVal userState As Object)
            If (Me.CheckDLLsVersionNewOperationCompleted Is Nothing) Then
                Me.CheckDLLsVersionNewOperationCompleted = AddressOf Me.OnCheckDLLsVersionNewOperationCompleted
            End If
            ' Uses its own callback field, separate from the other version-check operations, so
            ' each operation raises only its own event.
            Me.InvokeAsync("CheckDLLsVersionNew", New Object() {p_sDllVersion, p_sChartVersion, p_sSurvVersion, p_sTTConnectVer, p_sMsgConnectNET20}, Me.CheckDLLsVersionNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckDLLsVersionNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckDLLsVersionNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckDLLsVersionNewCompleted(Me, New CheckDLLsVersionNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradedesk.example/CheckTradeLineMQVersionNew", RequestNamespace:="http://tradedesk.example/", ResponseNamespace:="http://tradedesk.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckTradeLineMQVersionNew(ByVal p_sDllVersion As String, ByVal p_sChartVersion As String) As String
            ' Only two version strings are sent here, in dll-then-chart order; the answer is the
            ' first reply element cast to String.
            Dim results() As Object = Me.Invoke("CheckTradeLineMQVersionNew", New Object() {p_sDllVersion, p_sChartVersion})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckTradeLineMQVersionNewAsync(ByVal p_sDllVersion As String, ByVal p_sChartVersion As String)
            Me.CheckTradeLineMQVersionNewAsync(p_sDllVersion, p_sChartVersion, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckTradeLineMQVersionNewAsync(ByVal p_sDllVersion As String, ByVal p_sChartVersion As String, ByVal userState As Object)
            If (Me.CheckTradeLineMQVersionNewOperationCompleted Is Nothing) Then
                Me.CheckTradeLineMQVersionNewOperationCompleted = AddressOf Me.OnCheckTradeLineMQVersionNewOperationCompleted
            End If
            ' The request matches the blocking form's two-element array exactly.
            Me.InvokeAsync("CheckTradeLineMQVersionNew", New Object() {p_sDllVersion, p_sChartVersion}, Me.CheckTradeLineMQVersionNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckTradeLineMQVersionNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckTradeLineMQVersionNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckTradeLineMQVersionNewCompleted(Me, New CheckTradeLineMQVersionNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradedesk.example/CheckDLLsVersionForClient", RequestNamespace:="http://tradedesk.example/", ResponseNamespace:="http://tradedesk.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckDLLsVersionForClient(ByVal sDLLNames As String) As String
            ' Same one-string shape as CheckDLLsVersionForManager, but a distinct operation name,
            ' so the two are routed to different server methods.
            Dim results() As Object = Me.Invoke("CheckDLLsVersionForClient", New Object() {sDLLNames})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckDLLsVersionForClientAsync(ByVal sDLLNames As String)
            Me.CheckDLLsVersionForClientAsync(sDLLNames, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckDLLsVersionForClientAsync(ByVal sDLLNames As String, ByVal userState As Object)
            If (Me.CheckDLLsVersionForClientOperationCompleted Is Nothing) Then
                Me.CheckDLLsVersionForClientOperationCompleted = AddressOf Me.OnCheckDLLsVersionForClientOperationCompleted
            End If
            ' The answer reaches the caller only through CheckDLLsVersionForClientCompleted.
            Me.InvokeAsync("CheckDLLsVersionForClient", New Object() {sDLLNames}, Me.CheckDLLsVersionForClientOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckDLLsVersionForClientOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckDLLsVersionForClientCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckDLLsVersionForClientCompleted(Me, New CheckDLLsVersionForClientCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradedesk.example/CheckTradeLineMQVersionNew1", RequestNamespace:="http://tradedesk.example/", ResponseNamespace:="http://tradedesk.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckTradeLineMQVersionNew1(ByVal p_sDllVersion As String, ByVal p_sChartVersion As String, ByVal p_sTTConnectVer As String, ByVal p_sMsgConnectNet20Ver As String) As String
            ' Four strings are sent in parameter order; the connector versions follow the dll and
            ' chart versions.
            Dim results() As Object = Me.Invoke("CheckTradeLineMQVersionNew1", New Object() {p_sDllVersion, p_sChartVersion, p_sTTConnectVer, p_sMsgConnectNet20Ver})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckTradeLineMQVersionNew1Async(ByVal p_sDllVersion As String, ByVal p_sChartVersion As String, ByVal p_sTTConnectVer As String, ByVal p_sMsgConnectNet20Ver As String)
            Me.CheckTradeLineMQVersionNew1Async(p_sDllVersion, p_sChartVersion, p_sTTConnectVer, p_sMsgConnectNet20Ver, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckTradeLineMQVersionNew1Async(ByVal p_sDllVersion As String, ByVal p_sChartVersion As String, ByVal p_sTTConnectVer As String, ByVal p_sMsgConnectNet20Ver As String, ByVal userState As Object)
            If (Me.CheckTradeLineMQVersionNew1OperationCompleted Is Nothing) Then
                Me.CheckTradeLineMQVersionNew1OperationCompleted = AddressOf Me.OnCheckTradeLineMQVersionNew1OperationCompleted
            End If
            ' The four-element array repeats the blocking call's order so both forms send the same
            ' request.
            Me.InvokeAsync("CheckTradeLineMQVersionNew1", New Object() {p_sDllVersion, p_sChartVersion, p_sTTConnectVer, p_sMsgConnectNet20Ver}, Me.CheckTradeLineMQVersionNew1OperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckTradeLineMQVersionNew1OperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckTradeLineMQVersionNew1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckTradeLineMQVersionNew1Completed(Me, New CheckTradeLineMQVersionNew1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradedesk.example/GetIndiceValue", RequestNamespace:="http://tradedesk.example/", ResponseNamespace:="http://tradedesk.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetIndiceValue() As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' New Object(-1) {} declares an array whose upper bound is -1, which gives zero
            ' elements and matches a method with no parameters.
            Dim results() As Object = Me.Invoke("GetIndiceValue", New Object(-1) {})
            ' As with HOCallRequest, the base64 text of the reply becomes the returned byte array.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetIndiceValueAsync()
            ' No userState is attached, so every call started this way looks alike to the handler.
            Me.GetIndiceValueAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetIndiceValueAsync(ByVal userState As Object)
            If (Me.GetIndiceValueOperationCompleted Is Nothing) Then
                Me.GetIndiceValueOperationCompleted = AddressOf Me.OnGetIndiceValueOperationCompleted
            End If
            ' The same empty argument array is used as in the blocking form, so both send an
            ' identical parameterless request.
            Me.InvokeAsync("GetIndiceValue", New Object(-1) {}, Me.GetIndiceValueOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetIndiceValueOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetIndiceValueCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results(0) in the raised event args holds the byte payload when Error is Nothing
                ' and the call was not cancelled.
                RaiseEvent GetIndiceValueCompleted(Me, New GetIndiceValueCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradedesk.example/CheckBlockSell", RequestNamespace:="http://tradedesk.example/", ResponseNamespace:="http://tradedesk.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckBlockSell(ByVal p_sClientCode As String) As Boolean
            ' Asks the server about one client code and returns its Boolean answer; an absent
            ' result casts to False.
            Dim results() As Object = Me.Invoke("CheckBlockSell", New Object() {p_sClientCode})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckBlockSellAsync(ByVal p_sClientCode As String)
            ' Starts the check with a Nothing userState through the full overload.
            Me.CheckBlockSellAsync(p_sClientCode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckBlockSellAsync(ByVal p_sClientCode As String, ByVal userState As Object)
            ' The delegate is created once, and later calls reuse it.
            If (Me.CheckBlockSellOperationCompleted Is Nothing) Then
                Me.CheckBlockSellOperationCompleted = AddressOf Me.OnCheckBlockSellOperationCompleted
            End If
            ' When the reply arrives, OnCheckBlockSellOperationCompleted runs through the cached
            ' callback on the captured synchronization context.
            Me.InvokeAsync("CheckBlockSell", New Object() {p_sClientCode}, Me.CheckBlockSellOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
