' Extends a SOAP client proxy class with one group of remote operations. Each operation is exposed
' in a blocking form and in an event-based asynchronous form. The blocking functions pass their
' arguments, in signature order, to the base class Invoke and cast the first element of the
' returned array to the declared type, so faults and transport errors surface as exceptions on the
' caller's thread. The asynchronous pairs forward to an overload that takes a userState, lazily
' store a completion callback in a field kept for each operation, and hand the call to
' InvokeAsync. When the call finishes, the matching On...Completed handler wraps the outcome in a
' typed event args object and raises that operation's Completed event, which is the only way
' results or errors reach the caller.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TLService
    
    Partial Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Shorthand overload that starts the call with a Nothing userState, so the Completed event
        ''' later reports UserState as Nothing and the call cannot be told apart from other untagged
        ''' calls.
        ''' </summary>
        Public Overloads Sub ChangeBCASTServerIPAsync(ByVal sClientCode As String, ByVal sClientIp As String, ByVal sLocalClient As String, ByVal sVsatClient As String)
            Me.ChangeBCASTServerIPAsync(sClientCode, sClientIp, sLocalClient, sVsatClient, Nothing)
        End Sub
        
        Public Overloads Sub ChangeBCASTServerIPAsync(ByVal sClientCode As String, ByVal sClientIp As String, ByVal sLocalClient As String, ByVal sVsatClient As String, ByVal userState As Object)
            ' The completion delegate is created on first use and kept in the field, so later
            ' calls reuse one SendOrPostCallback instead of allocating one for each request.
            If (Me.ChangeBCASTServerIPOperationCompleted Is Nothing) Then
                Me.ChangeBCASTServerIPOperationCompleted = AddressOf Me.OnChangeBCASTServerIPOperationCompleted
            End If
            ' InvokeAsync finds the operation's SOAP description by this name string, so the
            ' string must stay equal to the name of the proxy method that carries the SOAP
            ' attributes; renaming only one of them breaks the call at run time. The array order
            ' must match that method's parameter order. The base class rejects a non-null
            ' userState that a pending call is still using, so pass a distinct object for each
            ' concurrent call, or Nothing.
            Me.InvokeAsync("ChangeBCASTServerIP", New Object() {sClientCode, sClientIp, sLocalClient, sVsatClient}, Me.ChangeBCASTServerIPOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Called by the base class when the request ends, on the synchronization context captured
        ''' when InvokeAsync was called; for a UI caller that is the UI thread, so handlers may
        ''' touch controls.
        ''' </summary>
        Private Sub OnChangeBCASTServerIPOperationCompleted(ByVal arg As Object)
            ' When no handler is attached, the outcome, including any Error, is dropped without
            ' notice.
            If (Not (Me.ChangeBCASTServerIPCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied unchanged into the typed
                ' args; when Error is set or Cancelled is True, Results carries no usable return
                ' value.
                RaiseEvent ChangeBCASTServerIPCompleted(Me, New ChangeBCASTServerIPCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The SoapHeader attribute makes the base class send the value held in the
        ''' SecuredHeaderValue member as a SOAP header with this request. The wrapped literal style
        ''' serializes each parameter as a child element named after it, so renaming a parameter
        ''' changes the wire format and the server would no longer bind it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/ChangeBCASTServerIPNew", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ChangeBCASTServerIPNew(ByVal sClientCode As String, ByVal sClientIp As String, ByVal sLocalClient As String, ByVal sVsatClient As String, ByVal Version As String) As String
            ' Invoke blocks the calling thread until the response arrives. A server fault is
            ' thrown here as a SoapException and a transport failure as a WebException.
            Dim results() As Object = Me.Invoke("ChangeBCASTServerIPNew", New Object() {sClientCode, sClientIp, sLocalClient, sVsatClient, Version})
            ' The first element of the results array is the operation's return value; any later
            ' elements would be ByRef parameters, and this method has none.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Starts ChangeBCASTServerIPNew without blocking and with no userState; the reply arrives
        ''' through ChangeBCASTServerIPNewCompleted.
        ''' </summary>
        Public Overloads Sub ChangeBCASTServerIPNewAsync(ByVal sClientCode As String, ByVal sClientIp As String, ByVal sLocalClient As String, ByVal sVsatClient As String, ByVal Version As String)
            Me.ChangeBCASTServerIPNewAsync(sClientCode, sClientIp, sLocalClient, sVsatClient, Version, Nothing)
        End Sub
        
        ''' <summary>
        ''' Version travels as a fifth element, after the same four values the ChangeBCASTServerIP
        ''' calls send.
        ''' </summary>
        Public Overloads Sub ChangeBCASTServerIPNewAsync(ByVal sClientCode As String, ByVal sClientIp As String, ByVal sLocalClient As String, ByVal sVsatClient As String, ByVal Version As String, ByVal userState As Object)
            ' Same create-once caching of the callback delegate as the other operations, so
            ' concurrent calls share one delegate and are told apart only by userState.
            If (Me.ChangeBCASTServerIPNewOperationCompleted Is Nothing) Then
                Me.ChangeBCASTServerIPNewOperationCompleted = AddressOf Me.OnChangeBCASTServerIPNewOperationCompleted
            End If
            ' The name string and the five-element array must match the ChangeBCASTServerIPNew
            ' function above in name, count and order.
            Me.InvokeAsync("ChangeBCASTServerIPNew", New Object() {sClientCode, sClientIp, sLocalClient, sVsatClient, Version}, Me.ChangeBCASTServerIPNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnChangeBCASTServerIPNewOperationCompleted(ByVal arg As Object)
            ' Without a subscriber to ChangeBCASTServerIPNewCompleted, a failed call goes
            ' unreported.
            If (Not (Me.ChangeBCASTServerIPNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results(0) inside these args holds the String returned by the server when the
                ' call succeeds.
                RaiseEvent ChangeBCASTServerIPNewCompleted(Me, New ChangeBCASTServerIPNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Marking the return value as base64Binary tells the serializer that the response element
        ''' holds base64 text, which it decodes into the returned byte array; how those bytes are
        ''' laid out is decided by the server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/MarginInfoRequest", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MarginInfoRequest(ByVal p_sClientCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' A single argument is sent, wrapped in a one-element array.
            Dim results() As Object = Me.Invoke("MarginInfoRequest", New Object() {p_sClientCode})
            ' The cast yields the decoded bytes as they are; no decompression or parsing happens
            ' in this class.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Shorthand async form with a Nothing userState.
        ''' </summary>
        Public Overloads Sub MarginInfoRequestAsync(ByVal p_sClientCode As String)
            Me.MarginInfoRequestAsync(p_sClientCode, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same pattern as the other async methods: cache the callback once, then queue the request
        ''' with the caller's userState.
        ''' </summary>
        Public Overloads Sub MarginInfoRequestAsync(ByVal p_sClientCode As String, ByVal userState As Object)
            If (Me.MarginInfoRequestOperationCompleted Is Nothing) Then
                Me.MarginInfoRequestOperationCompleted = AddressOf Me.OnMarginInfoRequestOperationCompleted
            End If
            ' The name string must match MarginInfoRequest, the function whose attributes describe
            ' this operation.
            Me.InvokeAsync("MarginInfoRequest", New Object() {p_sClientCode}, Me.MarginInfoRequestOperationCompleted, userState)
        End Sub
        
        Private Sub OnMarginInfoRequestOperationCompleted(ByVal arg As Object)
            ' Results are discarded when MarginInfoRequestCompleted has no subscribers.
            If (Not (Me.MarginInfoRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args receive the raw results array; the byte array stays in
                ' Results(0).
                RaiseEvent MarginInfoRequestCompleted(Me, New MarginInfoRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This operation takes no parameters, so the wrapper element of the request is empty apart
        ''' from the SOAP header.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/AllMarketStatus", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AllMarketStatus() As String
            ' New Object(-1) {} declares an array whose upper bound is -1, which is an array with
            ' zero elements, matching the empty parameter list of AllMarketStatus.
            Dim results() As Object = Me.Invoke("AllMarketStatus", New Object(-1) {})
            ' The whole status reply is one string; splitting or interpreting it is left to the
            ' caller.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' No-argument async form; only the userState is forwarded, as Nothing.
        ''' </summary>
        Public Overloads Sub AllMarketStatusAsync()
            Me.AllMarketStatusAsync(Nothing)
        End Sub
        
        Public Overloads Sub AllMarketStatusAsync(ByVal userState As Object)
            If (Me.AllMarketStatusOperationCompleted Is Nothing) Then
                Me.AllMarketStatusOperationCompleted = AddressOf Me.OnAllMarketStatusOperationCompleted
            End If
            ' Also sends an empty argument array; the completion still arrives through
            ' AllMarketStatusCompleted.
            Me.InvokeAsync("AllMarketStatus", New Object(-1) {}, Me.AllMarketStatusOperationCompleted, userState)
        End Sub
        
        Private Sub OnAllMarketStatusOperationCompleted(ByVal arg As Object)
            ' Unobserved completions, including failures, are dropped here.
            If (Not (Me.AllMarketStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AllMarketStatusCompleted(Me, New AllMarketStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The Integer parameter is sent as an XML int element despite the s prefix in its name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/TLSecurityQuestion", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TLSecurityQuestion(ByVal sClientcode As String, ByVal sVerificationCount As Integer) As DataSet
            ' The client code and the count are sent in that order, as the wrapped style requires.
            Dim results() As Object = Me.Invoke("TLSecurityQuestion", New Object() {sClientcode, sVerificationCount})
            ' The serializer rebuilds the DataSet from the schema and data carried in the
            ' response, so the returned tables follow whatever structure the server sent.
            Return CType(results(0),DataSet)
        End Function
        
        ''' <summary>
        ''' Async shorthand with a Nothing userState.
        ''' </summary>
        Public Overloads Sub TLSecurityQuestionAsync(ByVal sClientcode As String, ByVal sVerificationCount As Integer)
            Me.TLSecurityQuestionAsync(sClientcode, sVerificationCount, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same cached-callback pattern; the count is boxed into the object array as an Integer.
        ''' </summary>
        Public Overloads Sub TLSecurityQuestionAsync(ByVal sClientcode As String, ByVal sVerificationCount As Integer, ByVal userState As Object)
            If (Me.TLSecurityQuestionOperationCompleted Is Nothing) Then
                Me.TLSecurityQuestionOperationCompleted = AddressOf Me.OnTLSecurityQuestionOperationCompleted
            End If
            Me.InvokeAsync("TLSecurityQuestion", New Object() {sClientcode, sVerificationCount}, Me.TLSecurityQuestionOperationCompleted, userState)
        End Sub
        
        Private Sub OnTLSecurityQuestionOperationCompleted(ByVal arg As Object)
            ' If nobody handles TLSecurityQuestionCompleted, the DataSet and any error are lost.
            If (Not (Me.TLSecurityQuestionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TLSecurityQuestionCompleted(Me, New TLSecurityQuestionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The answers array is serialized as one element holding one child element per answer
        ''' string, in array order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/TLSecurityCheck", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TLSecurityCheck(ByVal sArrayAns() As String, ByVal sClientcode As String) As Boolean
            ' The array goes first and the client code second, following the signature order that
            ' the wrapped element layout depends on.
            Dim results() As Object = Me.Invoke("TLSecurityCheck", New Object() {sArrayAns, sClientcode})
            ' The Boolean reply arrives boxed as Object; CType unboxes it.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Async shorthand; the answers array is passed through by reference, so changing it before
        ''' the request is serialized would change what is sent.
        ''' </summary>
        Public Overloads Sub TLSecurityCheckAsync(ByVal sArrayAns() As String, ByVal sClientcode As String)
            Me.TLSecurityCheckAsync(sArrayAns, sClientcode, Nothing)
        End Sub
        
        ''' <summary>
        ''' The callback field is set only when it is still Nothing, so the first call fixes it for
        ''' the rest of this instance's lifetime.
        ''' </summary>
        Public Overloads Sub TLSecurityCheckAsync(ByVal sArrayAns() As String, ByVal sClientcode As String, ByVal userState As Object)
            If (Me.TLSecurityCheckOperationCompleted Is Nothing) Then
                Me.TLSecurityCheckOperationCompleted = AddressOf Me.OnTLSecurityCheckOperationCompleted
            End If
            Me.InvokeAsync("TLSecurityCheck", New Object() {sArrayAns, sClientcode}, Me.TLSecurityCheckOperationCompleted, userState)
        End Sub
        
        Private Sub OnTLSecurityCheckOperationCompleted(ByVal arg As Object)
            ' Without a handler for TLSecurityCheckCompleted, the Boolean outcome is discarded.
            If (Not (Me.TLSecurityCheckCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TLSecurityCheckCompleted(Me, New TLSecurityCheckCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the mapped client list as a String array decoded from repeated XML elements.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/MappedClientsRequest", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MappedClientsRequest(ByVal p_sAdminCode As String) As String()
            ' Only the admin code is sent.
            Dim results() As Object = Me.Invoke("MappedClientsRequest", New Object() {p_sAdminCode})
            ' The array comes back as the serializer built it; an empty list gives an empty or
            ' Nothing array depending on what the server wrote.
            Return CType(results(0),String())
        End Function
        
        ''' <summary>
        ''' Async shorthand with a Nothing userState.
        ''' </summary>
        Public Overloads Sub MappedClientsRequestAsync(ByVal p_sAdminCode As String)
            Me.MappedClientsRequestAsync(p_sAdminCode, Nothing)
        End Sub
        
        Public Overloads Sub MappedClientsRequestAsync(ByVal p_sAdminCode As String, ByVal userState As Object)
            If (Me.MappedClientsRequestOperationCompleted Is Nothing) Then
                Me.MappedClientsRequestOperationCompleted = AddressOf Me.OnMappedClientsRequestOperationCompleted
            End If
            ' Queues MappedClientsRequest with the same single argument as the blocking form.
            Me.InvokeAsync("MappedClientsRequest", New Object() {p_sAdminCode}, Me.MappedClientsRequestOperationCompleted, userState)
        End Sub
        
        Private Sub OnMappedClientsRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.MappedClientsRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MappedClientsRequestCompleted(Me, New MappedClientsRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same request as MappedClientsRequest, but the reply is a base64 byte array instead of a
        ''' string array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/MappedClientsRequestNew", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MappedClientsRequestNew(ByVal p_sAdminCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The name string differs from MappedClientsRequest only by the New suffix, and each
            ' must match its own function.
            Dim results() As Object = Me.Invoke("MappedClientsRequestNew", New Object() {p_sAdminCode})
            ' The decoded bytes are returned unchanged.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Async shorthand with no userState.
        ''' </summary>
        Public Overloads Sub MappedClientsRequestNewAsync(ByVal p_sAdminCode As String)
            Me.MappedClientsRequestNewAsync(p_sAdminCode, Nothing)
        End Sub
        
        Public Overloads Sub MappedClientsRequestNewAsync(ByVal p_sAdminCode As String, ByVal userState As Object)
            If (Me.MappedClientsRequestNewOperationCompleted Is Nothing) Then
                Me.MappedClientsRequestNewOperationCompleted = AddressOf Me.OnMappedClientsRequestNewOperationCompleted
            End If
            ' Queues MappedClientsRequestNew; its result arrives as bytes inside the event args.
            Me.InvokeAsync("MappedClientsRequestNew", New Object() {p_sAdminCode}, Me.MappedClientsRequestNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnMappedClientsRequestNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.MappedClientsRequestNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MappedClientsRequestNewCompleted(Me, New MappedClientsRequestNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A third form of the mapped-clients call that returns raw XML.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/MappedClients", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MappedClients(ByVal p_sAdminCode As String) As System.Xml.XmlElement
            ' Same single admin-code argument as the other two mapped-clients operations.
            Dim results() As Object = Me.Invoke("MappedClients", New Object() {p_sAdminCode})
            ' The reply is handed back as an untyped XmlElement, so callers must walk the XML
            ' themselves and no schema is checked here.
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        ''' <summary>
        ''' Async shorthand with a Nothing userState.
        ''' </summary>
        Public Overloads Sub MappedClientsAsync(ByVal p_sAdminCode As String)
            Me.MappedClientsAsync(p_sAdminCode, Nothing)
        End Sub
        
        Public Overloads Sub MappedClientsAsync(ByVal p_sAdminCode As String, ByVal userState As Object)
            If (Me.MappedClientsOperationCompleted Is Nothing) Then
                Me.MappedClientsOperationCompleted = AddressOf Me.OnMappedClientsOperationCompleted
            End If
            ' Queues MappedClients; the XmlElement reaches the caller through
            ' MappedClientsCompleted.
            Me.InvokeAsync("MappedClients", New Object() {p_sAdminCode}, Me.MappedClientsOperationCompleted, userState)
        End Sub
        
        Private Sub OnMappedClientsOperationCompleted(ByVal arg As Object)
            If (Not (Me.MappedClientsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MappedClientsCompleted(Me, New MappedClientsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' All four inputs are typed as String, including DateOfBirth, so any date format is chosen
        ''' by the caller and is not checked here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/ForgotPassword", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ForgotPassword(ByVal ClientCode As String, ByVal PanNo As String, ByVal DateOfBirth As String, ByVal MobileNo As String) As String
            ' The four values are sent in signature order, each as its own element named after its
            ' parameter.
            Dim results() As Object = Me.Invoke("ForgotPassword", New Object() {ClientCode, PanNo, DateOfBirth, MobileNo})
            ' The server's reply comes back as a single string.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Async shorthand; the four values are forwarded unchanged with a Nothing userState.
        ''' </summary>
        Public Overloads Sub ForgotPasswordAsync(ByVal ClientCode As String, ByVal PanNo As String, ByVal DateOfBirth As String, ByVal MobileNo As String)
            Me.ForgotPasswordAsync(ClientCode, PanNo, DateOfBirth, MobileNo, Nothing)
        End Sub
        
        Public Overloads Sub ForgotPasswordAsync(ByVal ClientCode As String, ByVal PanNo As String, ByVal DateOfBirth As String, ByVal MobileNo As String, ByVal userState As Object)
            If (Me.ForgotPasswordOperationCompleted Is Nothing) Then
                Me.ForgotPasswordOperationCompleted = AddressOf Me.OnForgotPasswordOperationCompleted
            End If
            ' Queues ForgotPassword with the same four-element array as the blocking form.
            Me.InvokeAsync("ForgotPassword", New Object() {ClientCode, PanNo, DateOfBirth, MobileNo}, Me.ForgotPasswordOperationCompleted, userState)
        End Sub
        
        Private Sub OnForgotPasswordOperationCompleted(ByVal arg As Object)
            ' Unhandled completions of ForgotPassword are dropped, including faults.
            If (Not (Me.ForgotPasswordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ForgotPasswordCompleted(Me, New ForgotPasswordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' File content is typed as String, so any binary content has to be turned into text by the
        ''' caller before this call.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/UploadFile", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadFile(ByVal sData As String, ByVal sFileName As String) As Boolean
            ' The data goes before the file name, matching the signature order.
            Dim results() As Object = Me.Invoke("UploadFile", New Object() {sData, sFileName})
            ' Only a Boolean comes back; no further detail about the upload is returned.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Async shorthand with a Nothing userState.
        ''' </summary>
        Public Overloads Sub UploadFileAsync(ByVal sData As String, ByVal sFileName As String)
            Me.UploadFileAsync(sData, sFileName, Nothing)
        End Sub
        
        Public Overloads Sub UploadFileAsync(ByVal sData As String, ByVal sFileName As String, ByVal userState As Object)
            If (Me.UploadFileOperationCompleted Is Nothing) Then
                Me.UploadFileOperationCompleted = AddressOf Me.OnUploadFileOperationCompleted
            End If
            ' Both strings are queued together in one request.
            Me.InvokeAsync("UploadFile", New Object() {sData, sFileName}, Me.UploadFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnUploadFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UploadFileCompleted(Me, New UploadFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns a DataSet for one client code; the Bodrahvtt name is used here exactly as the
        ''' server publishes it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/Bodrahvtt", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Bodrahvtt(ByVal ClientCode As String) As DataSet
            ' The single client code is the only argument.
            Dim results() As Object = Me.Invoke("Bodrahvtt", New Object() {ClientCode})
            ' The DataSet is rebuilt from the response, as in TLSecurityQuestion.
            Return CType(results(0),DataSet)
        End Function
        
        ''' <summary>
        ''' Async shorthand with no userState.
        ''' </summary>
        Public Overloads Sub BodrahvttAsync(ByVal ClientCode As String)
            Me.BodrahvttAsync(ClientCode, Nothing)
        End Sub
        
        Public Overloads Sub BodrahvttAsync(ByVal ClientCode As String, ByVal userState As Object)
            If (Me.BodrahvttOperationCompleted Is Nothing) Then
                Me.BodrahvttOperationCompleted = AddressOf Me.OnBodrahvttOperationCompleted
            End If
            ' Queues Bodrahvtt with one argument.
            Me.InvokeAsync("Bodrahvtt", New Object() {ClientCode}, Me.BodrahvttOperationCompleted, userState)
        End Sub
        
        Private Sub OnBodrahvttOperationCompleted(ByVal arg As Object)
            ' With no handler for BodrahvttCompleted, the result is discarded.
            If (Not (Me.BodrahvttCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent BodrahvttCompleted(Me, New BodrahvttCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The ByRef flag is sent to the server and also returned by it, so the caller's variable
        ''' may change after the call.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/BodrahvttNew", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function BodrahvttNew(ByVal ClientCode As String, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The current value of bIsCompress is sent as the second element of the request.
            Dim results() As Object = Me.Invoke("BodrahvttNew", New Object() {ClientCode, bIsCompress})
            ' Invoke places ByRef values after the return value, so results(1) is the server's
            ' flag. For example, a reply holding some bytes and True sets the caller's variable to
            ' True before the bytes are returned.
            bIsCompress = CType(results(1),Boolean)
            ' The bytes are returned as received; whether they need decompressing is signalled
            ' only through bIsCompress.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' The async forms take bIsCompress ByVal, so the server's updated flag is not written back
        ''' to any caller variable; it is available only as Results(1) of the event args.
        ''' </summary>
        Public Overloads Sub BodrahvttNewAsync(ByVal ClientCode As String, ByVal bIsCompress As Boolean)
            Me.BodrahvttNewAsync(ClientCode, bIsCompress, Nothing)
        End Sub
        
        Public Overloads Sub BodrahvttNewAsync(ByVal ClientCode As String, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.BodrahvttNewOperationCompleted Is Nothing) Then
                Me.BodrahvttNewOperationCompleted = AddressOf Me.OnBodrahvttNewOperationCompleted
            End If
            ' The flag is boxed into the argument array, so later changes to the caller's variable
            ' do not affect this request.
            Me.InvokeAsync("BodrahvttNew", New Object() {ClientCode, bIsCompress}, Me.BodrahvttNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnBodrahvttNewOperationCompleted(ByVal arg As Object)
            ' If BodrahvttNewCompleted has no handler, both the bytes and the returned flag are
            ' lost.
            If (Not (Me.BodrahvttNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent BodrahvttNewCompleted(Me, New BodrahvttNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The margin is sent as a String, so its numeric format is the caller's responsibility.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/AvailableMargin_New", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AvailableMargin_New(ByVal sClientCode As String, ByVal sMargin As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The client code comes first and the margin second, as the wrapped layout requires.
            Dim results() As Object = Me.Invoke("AvailableMargin_New", New Object() {sClientCode, sMargin})
            ' The reply bytes are returned without any decoding beyond base64.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Async shorthand with a Nothing userState.
        ''' </summary>
        Public Overloads Sub AvailableMargin_NewAsync(ByVal sClientCode As String, ByVal sMargin As String)
            Me.AvailableMargin_NewAsync(sClientCode, sMargin, Nothing)
        End Sub
        
        Public Overloads Sub AvailableMargin_NewAsync(ByVal sClientCode As String, ByVal sMargin As String, ByVal userState As Object)
            If (Me.AvailableMargin_NewOperationCompleted Is Nothing) Then
                Me.AvailableMargin_NewOperationCompleted = AddressOf Me.OnAvailableMargin_NewOperationCompleted
            End If
            ' Queues AvailableMargin_New; the name string includes the underscore and must stay
            ' identical to the function name.
            Me.InvokeAsync("AvailableMargin_New", New Object() {sClientCode, sMargin}, Me.AvailableMargin_NewOperationCompleted, userState)
        End Sub
        
        Private Sub OnAvailableMargin_NewOperationCompleted(ByVal arg As Object)
            ' Unobserved completions are dropped.
            If (Not (Me.AvailableMargin_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AvailableMargin_NewCompleted(Me, New AvailableMargin_NewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes only a client code and returns base64-decoded bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/FnooutStandingNew", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FnooutStandingNew(ByVal sClientCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' One-element argument array holding the client code.
            Dim results() As Object = Me.Invoke("FnooutStandingNew", New Object() {sClientCode})
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Async shorthand with no userState.
        ''' </summary>
        Public Overloads Sub FnooutStandingNewAsync(ByVal sClientCode As String)
            Me.FnooutStandingNewAsync(sClientCode, Nothing)
        End Sub
        
        Public Overloads Sub FnooutStandingNewAsync(ByVal sClientCode As String, ByVal userState As Object)
            If (Me.FnooutStandingNewOperationCompleted Is Nothing) Then
                Me.FnooutStandingNewOperationCompleted = AddressOf Me.OnFnooutStandingNewOperationCompleted
            End If
            ' Queues FnooutStandingNew with the single client code.
            Me.InvokeAsync("FnooutStandingNew", New Object() {sClientCode}, Me.FnooutStandingNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnFnooutStandingNewOperationCompleted(ByVal arg As Object)
            ' Without a handler for FnooutStandingNewCompleted, the bytes and any error are
            ' discarded.
            If (Not (Me.FnooutStandingNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FnooutStandingNewCompleted(Me, New FnooutStandingNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Asks for scrip changes after a given date for one exchange and exchange type, returned
        ''' as base64-decoded bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/GetLatestScripChanges", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLatestScripChanges(ByVal LastChangeDt As Date, ByVal sExch As String, ByVal sExchType As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' LastChangeDt is serialized as an XML dateTime, and its Kind decides whether a
            ' time-zone offset is written, so the same clock time built as Local, Utc or
            ' Unspecified can be read differently by the server.
            Dim results() As Object = Me.Invoke("GetLatestScripChanges", New Object() {LastChangeDt, sExch, sExchType})
            ' The bytes are returned unchanged.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Async shorthand that forwards the date and both exchange strings with a Nothing
        ''' userState to the overload taking a userState.
        ''' </summary>
        Public Overloads Sub GetLatestScripChangesAsync(ByVal LastChangeDt As Date, ByVal sExch As String, ByVal sExchType As String)
            Me.GetLatestScripChangesAsync(LastChangeDt, sExch, sExchType, Nothing)
        End Sub
        
    End Class
    
End Namespace
