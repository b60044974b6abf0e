' Client-side proxy methods for a SOAP web service, where each remote operation is offered as a
' blocking call, a pair of asynchronous overloads, and a private completion callback. The blocking
' form hands the operation name and an ordered argument array to the inherited Invoke and casts
' the first returned element to the declared type. The asynchronous form stores its callback
' delegate in a per-operation field the first time, then queues the call through InvokeAsync. When
' the reply arrives, the callback turns the raw InvokeCompletedEventArgs into the operation's
' completed event. Callers must subscribe to that event before the reply lands, or the outcome is
' lost.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace JalriMex
    
    Partial Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as userState, so the call cannot be told apart
        ''' from other pending SetPLMRequest_New1 calls when its completed event fires.
        ''' </summary>
        Public Overloads Sub SetPLMRequest_New1Async(ByVal p_iStatus As Short, ByVal p_sClientCode As String, ByVal p_sMACAddress As String, ByVal p_sHDNo As String, ByVal p_sMachineID As String, ByVal p_iPLMsCount As Short)
            Me.SetPLMRequest_New1Async(p_iStatus, p_sClientCode, p_sMACAddress, p_sHDNo, p_sMachineID, p_iPLMsCount, Nothing)
        End Sub
        
        Public Overloads Sub SetPLMRequest_New1Async(ByVal p_iStatus As Short, ByVal p_sClientCode As String, ByVal p_sMACAddress As String, ByVal p_sHDNo As String, ByVal p_sMachineID As String, ByVal p_iPLMsCount As Short, ByVal userState As Object)
            ' The delegate is created on first use and kept in the field, so every later call for
            ' this operation reuses the same callback instance instead of allocating a new one.
            If (Me.SetPLMRequest_New1OperationCompleted Is Nothing) Then
                Me.SetPLMRequest_New1OperationCompleted = AddressOf Me.OnSetPLMRequest_New1OperationCompleted
            End If
            ' The array order must match the server operation's parameter order, because the base
            ' class maps elements to parameters by position; swapping p_sMACAddress and p_sHDNo
            ' would silently send each value under the other's name. InvokeAsync returns at once,
            ' and the reply is delivered later through the callback.
            Me.InvokeAsync("SetPLMRequest_New1", New Object() {p_iStatus, p_sClientCode, p_sMACAddress, p_sHDNo, p_sMachineID, p_iPLMsCount}, Me.SetPLMRequest_New1OperationCompleted, userState)
        End Sub
        
        Private Sub OnSetPLMRequest_New1OperationCompleted(ByVal arg As Object)
            ' Reads the hidden backing field that VB creates for the SetPLMRequest_New1Completed
            ' event. If nothing has subscribed, the callback returns without doing anything, so a
            ' server error from this call is dropped rather than thrown.
            If (Not (Me.SetPLMRequest_New1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The plain AsyncCompletedEventArgs is enough here because the operation returns
                ' no value. A handler learns of failure only by checking Error, and of
                ' cancellation by checking Cancelled.
                RaiseEvent SetPLMRequest_New1Completed(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/SetBindingRequest_New", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SetBindingRequest_New(ByVal Status As Short, ByVal p_sClientCode As String)
            ' Blocks the calling thread until the server replies. The returned result array is
            ' ignored because the operation has no return value, but a SOAP fault or transport
            ' failure still surfaces as an exception from Invoke.
            Me.Invoke("SetBindingRequest_New", New Object() {Status, p_sClientCode})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetBindingRequest_NewAsync(ByVal Status As Short, ByVal p_sClientCode As String)
            ' Forwards with a Nothing userState. This is the right choice when only one
            ' SetBindingRequest_New call is in flight at a time.
            Me.SetBindingRequest_NewAsync(Status, p_sClientCode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetBindingRequest_NewAsync(ByVal Status As Short, ByVal p_sClientCode As String, ByVal userState As Object)
            If (Me.SetBindingRequest_NewOperationCompleted Is Nothing) Then
                Me.SetBindingRequest_NewOperationCompleted = AddressOf Me.OnSetBindingRequest_NewOperationCompleted
            End If
            ' A non-Nothing userState must differ from the state of every other call still
            ' outstanding on this proxy, or InvokeAsync throws. The same value is the key that
            ' CancelAsync uses to cancel this particular call.
            Me.InvokeAsync("SetBindingRequest_New", New Object() {Status, p_sClientCode}, Me.SetBindingRequest_NewOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetBindingRequest_NewOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetBindingRequest_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event is raised through the synchronization context that was current when
                ' InvokeAsync was called. When the call starts on a UI thread, handlers run on
                ' that thread and may touch controls directly.
                RaiseEvent SetBindingRequest_NewCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/SetBindingRequest_New1", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SetBindingRequest_New1(ByVal Status As Short, ByVal p_sClientCode As String, ByVal p_iPLMsCount As Short)
            ' Invoke looks up this proxy method by the name string to read its SOAP attributes. If
            ' the method is renamed, the string must be renamed with it, or the call fails at run
            ' time.
            Me.Invoke("SetBindingRequest_New1", New Object() {Status, p_sClientCode, p_iPLMsCount})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetBindingRequest_New1Async(ByVal Status As Short, ByVal p_sClientCode As String, ByVal p_iPLMsCount As Short)
            ' Forwards with no userState, so it shares the tracking limits described for the other
            ' userState-free overloads.
            Me.SetBindingRequest_New1Async(Status, p_sClientCode, p_iPLMsCount, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetBindingRequest_New1Async(ByVal Status As Short, ByVal p_sClientCode As String, ByVal p_iPLMsCount As Short, ByVal userState As Object)
            If (Me.SetBindingRequest_New1OperationCompleted Is Nothing) Then
                Me.SetBindingRequest_New1OperationCompleted = AddressOf Me.OnSetBindingRequest_New1OperationCompleted
            End If
            ' Sends three values in the positions the server expects: Status, then client code,
            ' then the Short count. A count that the caller computes as an Integer must fit the
            ' Short range of -32768 to 32767 before it can be passed here.
            Me.InvokeAsync("SetBindingRequest_New1", New Object() {Status, p_sClientCode, p_iPLMsCount}, Me.SetBindingRequest_New1OperationCompleted, userState)
        End Sub
        
        Private Sub OnSetBindingRequest_New1OperationCompleted(ByVal arg As Object)
            If (Not (Me.SetBindingRequest_New1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' As with the other void operations, handlers receive only Error, Cancelled and
                ' UserState, because there is no Results array to expose.
                RaiseEvent SetBindingRequest_New1Completed(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/PLMsAllowed", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub PLMsAllowed(ByVal p_sClientCode As String, ByVal p_iPLMCount As Short)
            ' One-way in effect: the caller gets no value back. Success is shown only by the
            ' absence of an exception.
            Me.Invoke("PLMsAllowed", New Object() {p_sClientCode, p_iPLMCount})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PLMsAllowedAsync(ByVal p_sClientCode As String, ByVal p_iPLMCount As Short)
            ' Short form of the asynchronous call with no userState, for callers that do not need
            ' to match this reply to the request that caused it.
            Me.PLMsAllowedAsync(p_sClientCode, p_iPLMCount, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PLMsAllowedAsync(ByVal p_sClientCode As String, ByVal p_iPLMCount As Short, ByVal userState As Object)
            If (Me.PLMsAllowedOperationCompleted Is Nothing) Then
                Me.PLMsAllowedOperationCompleted = AddressOf Me.OnPLMsAllowedOperationCompleted
            End If
            ' The client code and count are boxed into the argument array here. The Short count
            ' keeps its type on the wire and is not widened.
            Me.InvokeAsync("PLMsAllowed", New Object() {p_sClientCode, p_iPLMCount}, Me.PLMsAllowedOperationCompleted, userState)
        End Sub
        
        Private Sub OnPLMsAllowedOperationCompleted(ByVal arg As Object)
            If (Not (Me.PLMsAllowedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Only raised when a handler is attached. Otherwise both the completion and any
                ' error are discarded silently.
                RaiseEvent PLMsAllowedCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/ChangeBCASTServerIP", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ChangeBCASTServerIP(ByVal sClientCode As String, ByVal sClientIp As String, ByVal sLocalClient As String, ByVal sVsatClient As String) As String
            ' Invoke returns the reply values as an object array. For an operation with a return
            ' value and no ByRef parameters, that array holds just the return value, at index 0.
            Dim results() As Object = Me.Invoke("ChangeBCASTServerIP", New Object() {sClientCode, sClientIp, sLocalClient, sVsatClient})
            ' The cast assumes the reply element was deserialised as a String. Because Invoke has
            ' already thrown on any fault, reaching this line means the server answered normally.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ChangeBCASTServerIPAsync(ByVal sClientCode As String, ByVal sClientIp As String, ByVal sLocalClient As String, ByVal sVsatClient As String)
            ' Delegates to the full overload with a Nothing userState, keeping the four
            ' address-related strings in the same order as the blocking call.
            Me.ChangeBCASTServerIPAsync(sClientCode, sClientIp, sLocalClient, sVsatClient, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ChangeBCASTServerIPAsync(ByVal sClientCode As String, ByVal sClientIp As String, ByVal sLocalClient As String, ByVal sVsatClient As String, ByVal userState As Object)
            If (Me.ChangeBCASTServerIPOperationCompleted Is Nothing) Then
                Me.ChangeBCASTServerIPOperationCompleted = AddressOf Me.OnChangeBCASTServerIPOperationCompleted
            End If
            ' The four strings travel in the order code, client IP, local client, then
            ' sVsatClient. The server binds them by that order, so the caller must not reorder
            ' them.
            Me.InvokeAsync("ChangeBCASTServerIP", New Object() {sClientCode, sClientIp, sLocalClient, sVsatClient}, Me.ChangeBCASTServerIPOperationCompleted, userState)
        End Sub
        
        Private Sub OnChangeBCASTServerIPOperationCompleted(ByVal arg As Object)
            If (Not (Me.ChangeBCASTServerIPCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Unlike the void operations, this passes invokeArgs.Results to a dedicated
                ' event-args type, so handlers can reach the returned string there. Reading it
                ' after a failure or cancellation is not meaningful.
                RaiseEvent ChangeBCASTServerIPCompleted(Me, New ChangeBCASTServerIPCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/MarginInfoRequest", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MarginInfoRequest(ByVal p_sClientCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The return element is declared as base64Binary. The reply carries the bytes as
            ' base64 text, which the serializer decodes into a Byte array before Invoke returns.
            Dim results() As Object = Me.Invoke("MarginInfoRequest", New Object() {p_sClientCode})
            ' Returns the decoded bytes exactly as received. Any further parsing of the payload is
            ' left to the caller.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub MarginInfoRequestAsync(ByVal p_sClientCode As String)
            ' Forwards with no userState, which is suitable when only one margin request is
            ' pending.
            Me.MarginInfoRequestAsync(p_sClientCode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub MarginInfoRequestAsync(ByVal p_sClientCode As String, ByVal userState As Object)
            If (Me.MarginInfoRequestOperationCompleted Is Nothing) Then
                Me.MarginInfoRequestOperationCompleted = AddressOf Me.OnMarginInfoRequestOperationCompleted
            End If
            ' Queues the request and returns immediately. The decoded bytes reach the caller only
            ' through MarginInfoRequestCompleted.
            Me.InvokeAsync("MarginInfoRequest", New Object() {p_sClientCode}, Me.MarginInfoRequestOperationCompleted, userState)
        End Sub
        
        Private Sub OnMarginInfoRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.MarginInfoRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is handed to the event args so that handlers can obtain the Byte array
                ' payload from the completed event.
                RaiseEvent MarginInfoRequestCompleted(Me, New MarginInfoRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/ZeroTerminalRequest", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ZeroTerminalRequest(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' bIsCompress is sent as an input and also comes back in the reply. Invoke places the
            ' return value at index 0 and each ByRef parameter after it, in declaration order. For
            ' example, a reply of {bytes, True} yields results(0) = bytes and results(1) = True.
            Dim results() As Object = Me.Invoke("ZeroTerminalRequest", New Object() {p_sClientCode, p_ConnectionType, bIsCompress})
            ' Overwrites the caller's variable with the server's flag, so after the call it
            ' describes the returned payload rather than the value the caller sent.
            bIsCompress = CType(results(1),Boolean)
            ' Returns the payload only after the out-flag is copied back, so the caller always has
            ' both values when the function completes.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub ZeroTerminalRequestAsync(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            ' In the asynchronous overloads bIsCompress is ByVal. The caller's variable is never
            ' updated, so the server's flag is available only through the results held by the
            ' completed event args.
            Me.ZeroTerminalRequestAsync(p_sClientCode, p_ConnectionType, bIsCompress, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ZeroTerminalRequestAsync(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.ZeroTerminalRequestOperationCompleted Is Nothing) Then
                Me.ZeroTerminalRequestOperationCompleted = AddressOf Me.OnZeroTerminalRequestOperationCompleted
            End If
            ' The connection type is sent in second position as a ClientConnectionTypes value. The
            ' serializer writes it out by enum member name, not by its numeric value.
            Me.InvokeAsync("ZeroTerminalRequest", New Object() {p_sClientCode, p_ConnectionType, bIsCompress}, Me.ZeroTerminalRequestOperationCompleted, userState)
        End Sub
        
        Private Sub OnZeroTerminalRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.ZeroTerminalRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' invokeArgs.Results holds the same two-element layout as the blocking call, with
                ' the payload first and the flag second. The event-args type receives the whole
                ' array.
                RaiseEvent ZeroTerminalRequestCompleted(Me, New ZeroTerminalRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/MappedClientsRequest", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MappedClientsRequest(ByVal p_sAdminCode As String) As String()
            ' Takes an admin code rather than a client code, but follows the same single-argument,
            ' single-return pattern as the other request calls.
            Dim results() As Object = Me.Invoke("MappedClientsRequest", New Object() {p_sAdminCode})
            ' Casts the first reply element to a String array. Each element corresponds to one
            ' repeated XML element in the reply.
            Return CType(results(0),String())
        End Function
        
        '''<remarks/>
        Public Overloads Sub MappedClientsRequestAsync(ByVal p_sAdminCode As String)
            ' Shorthand that starts the mapped-clients request without any userState to correlate
            ' its reply.
            Me.MappedClientsRequestAsync(p_sAdminCode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub MappedClientsRequestAsync(ByVal p_sAdminCode As String, ByVal userState As Object)
            If (Me.MappedClientsRequestOperationCompleted Is Nothing) Then
                Me.MappedClientsRequestOperationCompleted = AddressOf Me.OnMappedClientsRequestOperationCompleted
            End If
            ' Queues the call. The String array reaches handlers through
            ' MappedClientsRequestCompleted and is never returned from this method.
            Me.InvokeAsync("MappedClientsRequest", New Object() {p_sAdminCode}, Me.MappedClientsRequestOperationCompleted, userState)
        End Sub
        
        Private Sub OnMappedClientsRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.MappedClientsRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the raw Results array on, so the handler reads the String array from the
                ' event args instead of from a return value.
                RaiseEvent MappedClientsRequestCompleted(Me, New MappedClientsRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/MappedClientsRequestNew", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MappedClientsRequestNew(ByVal p_sAdminCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Same input as MappedClientsRequest, but the reply is declared as base64Binary, so it
            ' arrives as a Byte array rather than a String array. Decoding it is left to the
            ' caller.
            Dim results() As Object = Me.Invoke("MappedClientsRequestNew", New Object() {p_sAdminCode})
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub MappedClientsRequestNewAsync(ByVal p_sAdminCode As String)
            ' Forwards with Nothing as userState.
            Me.MappedClientsRequestNewAsync(p_sAdminCode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub MappedClientsRequestNewAsync(ByVal p_sAdminCode As String, ByVal userState As Object)
            If (Me.MappedClientsRequestNewOperationCompleted Is Nothing) Then
                Me.MappedClientsRequestNewOperationCompleted = AddressOf Me.OnMappedClientsRequestNewOperationCompleted
            End If
            ' Queues the byte-returning variant. Its reply comes through a separate completed
            ' event from the String array variant, so handlers for the two operations do not mix.
            Me.InvokeAsync("MappedClientsRequestNew", New Object() {p_sAdminCode}, Me.MappedClientsRequestNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnMappedClientsRequestNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.MappedClientsRequestNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results goes into MappedClientsRequestNewCompletedEventArgs, which is where
                ' handlers pick up the returned bytes.
                RaiseEvent MappedClientsRequestNewCompleted(Me, New MappedClientsRequestNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/ForgotPassword", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ForgotPassword(ByVal ClientCode As String, ByVal PanNo As String, ByVal DateOfBirth As String, ByVal MobileNo As String) As String
            ' All four identifying values are sent as plain strings, including DateOfBirth. This
            ' method applies no date format or validation, so the caller must produce whatever
            ' text the server expects.
            Dim results() As Object = Me.Invoke("ForgotPassword", New Object() {ClientCode, PanNo, DateOfBirth, MobileNo})
            ' The server's reply comes back as a single string at index 0.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ForgotPasswordAsync(ByVal ClientCode As String, ByVal PanNo As String, ByVal DateOfBirth As String, ByVal MobileNo As String)
            ' Forwards to the full overload with no userState, keeping the same argument order.
            Me.ForgotPasswordAsync(ClientCode, PanNo, DateOfBirth, MobileNo, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ForgotPasswordAsync(ByVal ClientCode As String, ByVal PanNo As String, ByVal DateOfBirth As String, ByVal MobileNo As String, ByVal userState As Object)
            If (Me.ForgotPasswordOperationCompleted Is Nothing) Then
                Me.ForgotPasswordOperationCompleted = AddressOf Me.OnForgotPasswordOperationCompleted
            End If
            ' Queues the call. Any SOAP fault is reported through the Error property of the
            ' completed event, never as an exception thrown here.
            Me.InvokeAsync("ForgotPassword", New Object() {ClientCode, PanNo, DateOfBirth, MobileNo}, Me.ForgotPasswordOperationCompleted, userState)
        End Sub
        
        Private Sub OnForgotPasswordOperationCompleted(ByVal arg As Object)
            If (Not (Me.ForgotPasswordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers receive the server's string through ForgotPasswordCompletedEventArgs
                ' built from invokeArgs.Results.
                RaiseEvent ForgotPasswordCompleted(Me, New ForgotPasswordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/UploadFile", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadFile(ByVal sData As String, ByVal sFileName As String) As Boolean
            ' The file content travels as a string in sData, alongside the target file name. Any
            ' encoding of binary content into that string is the caller's job.
            Dim results() As Object = Me.Invoke("UploadFile", New Object() {sData, sFileName})
            ' Returns the Boolean reported by the server. A server fault throws from Invoke and is
            ' not turned into False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UploadFileAsync(ByVal sData As String, ByVal sFileName As String)
            ' Forwards with no userState.
            Me.UploadFileAsync(sData, sFileName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UploadFileAsync(ByVal sData As String, ByVal sFileName As String, ByVal userState As Object)
            If (Me.UploadFileOperationCompleted Is Nothing) Then
                Me.UploadFileOperationCompleted = AddressOf Me.OnUploadFileOperationCompleted
            End If
            ' sData goes first and sFileName second, matching the blocking UploadFile call.
            Me.InvokeAsync("UploadFile", New Object() {sData, sFileName}, Me.UploadFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnUploadFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Boolean outcome reaches handlers through UploadFileCompletedEventArgs. Error
                ' must be checked first, since Results is only meaningful on success.
                RaiseEvent UploadFileCompleted(Me, New UploadFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/Bodrahvtt", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Bodrahvtt(ByVal ClientCode As String) As System.Data.DataSet
            ' The reply element is deserialised into a System.Data.DataSet, so the tables and
            ' columns are defined by the server's reply rather than by this proxy.
            Dim results() As Object = Me.Invoke("Bodrahvtt", New Object() {ClientCode})
            ' Casts index 0 to DataSet. The caller receives a fully populated object and must read
            ' it through table and column names.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub BodrahvttAsync(ByVal ClientCode As String)
            ' Starts Bodrahvtt asynchronously with no userState.
            Me.BodrahvttAsync(ClientCode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub BodrahvttAsync(ByVal ClientCode As String, ByVal userState As Object)
            If (Me.BodrahvttOperationCompleted Is Nothing) Then
                Me.BodrahvttOperationCompleted = AddressOf Me.OnBodrahvttOperationCompleted
            End If
            ' Queues the call. The DataSet is delivered later through BodrahvttCompleted.
            Me.InvokeAsync("Bodrahvtt", New Object() {ClientCode}, Me.BodrahvttOperationCompleted, userState)
        End Sub
        
        Private Sub OnBodrahvttOperationCompleted(ByVal arg As Object)
            If (Not (Me.BodrahvttCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes Results to BodrahvttCompletedEventArgs, where the DataSet from the reply
                ' can be found.
                RaiseEvent BodrahvttCompleted(Me, New BodrahvttCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/BodrahvttNew", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function BodrahvttNew(ByVal ClientCode As String, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Same ByRef flag pattern as ZeroTerminalRequest: the reply array is {payload, flag},
            ' and the flag is sent out as well as read back.
            Dim results() As Object = Me.Invoke("BodrahvttNew", New Object() {ClientCode, bIsCompress})
            ' Copies the returned flag into the caller's variable before the payload is returned,
            ' so the two always arrive together.
            bIsCompress = CType(results(1),Boolean)
            ' The payload is a Byte array decoded from base64, whereas Bodrahvtt returns a
            ' DataSet.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub BodrahvttNewAsync(ByVal ClientCode As String, ByVal bIsCompress As Boolean)
            ' Here bIsCompress is ByVal. The updated flag is not written back and is only
            ' available from the results of the completed event.
            Me.BodrahvttNewAsync(ClientCode, bIsCompress, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub BodrahvttNewAsync(ByVal ClientCode As String, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.BodrahvttNewOperationCompleted Is Nothing) Then
                Me.BodrahvttNewOperationCompleted = AddressOf Me.OnBodrahvttNewOperationCompleted
            End If
            ' Both the client code and the outgoing flag are queued, and the reply holds the
            ' payload and the flag in that order.
            Me.InvokeAsync("BodrahvttNew", New Object() {ClientCode, bIsCompress}, Me.BodrahvttNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnBodrahvttNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.BodrahvttNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The full two-element Results array goes to BodrahvttNewCompletedEventArgs.
                RaiseEvent BodrahvttNewCompleted(Me, New BodrahvttNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/AvailableMargin_New", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AvailableMargin_New(ByVal sClientCode As String, ByVal sMargin As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The margin figure is sent as a string, not a number. Its formatting is passed
            ' through unchanged and returned bytes come back as base64-decoded data.
            Dim results() As Object = Me.Invoke("AvailableMargin_New", New Object() {sClientCode, sMargin})
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub AvailableMargin_NewAsync(ByVal sClientCode As String, ByVal sMargin As String)
            ' Forwards with a Nothing userState.
            Me.AvailableMargin_NewAsync(sClientCode, sMargin, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AvailableMargin_NewAsync(ByVal sClientCode As String, ByVal sMargin As String, ByVal userState As Object)
            If (Me.AvailableMargin_NewOperationCompleted Is Nothing) Then
                Me.AvailableMargin_NewOperationCompleted = AddressOf Me.OnAvailableMargin_NewOperationCompleted
            End If
            ' Queues the request. The returned bytes reach callers only through
            ' AvailableMargin_NewCompleted.
            Me.InvokeAsync("AvailableMargin_New", New Object() {sClientCode, sMargin}, Me.AvailableMargin_NewOperationCompleted, userState)
        End Sub
        
        Private Sub OnAvailableMargin_NewOperationCompleted(ByVal arg As Object)
            If (Not (Me.AvailableMargin_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Builds AvailableMargin_NewCompletedEventArgs from Results so handlers can reach
                ' the byte payload.
                RaiseEvent AvailableMargin_NewCompleted(Me, New AvailableMargin_NewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/FnooutStanding", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FnooutStanding(ByVal sClientCode As String) As System.Data.DataSet
            ' Blocking call that waits for the server and takes only a client code. The class
            ' offers no asynchronous pair for this operation.
            Dim results() As Object = Me.Invoke("FnooutStanding", New Object() {sClientCode})
            ' The first reply element is cast to a DataSet, whose table layout is decided by the
            ' server.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
    End Class
    
End Namespace
