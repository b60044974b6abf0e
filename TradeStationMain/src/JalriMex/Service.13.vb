' Implements the client side of a SOAP web service by exposing each remote operation in three
' forms: a blocking function that calls Invoke and casts the first result, an Async overload pair
' that queues the same operation through InvokeAsync, and a private completion handler that turns
' the framework's InvokeCompletedEventArgs into a typed Completed event. The blocking and async
' forms share the SOAP metadata placed on the blocking function, because both pass the same
' operation name string and the base class looks that metadata up by method name. Each operation
' stores its completion delegate in a field the first time its async form is used. Every call
' sends the value held in the member named SecuredHeaderValue as a SOAP header.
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
        ''' Runs after an asynchronous MarginInfoRequest finishes. MarginInfoRequestCompletedEvent
        ''' is the backing delegate that VB creates for the MarginInfoRequestCompleted event, so
        ''' this test skips the work when nobody has subscribed. In that case the result is dropped,
        ''' along with any error it carries, and nothing is reported.
        ''' </summary>
        Private Sub OnMarginInfoRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.MarginInfoRequestCompletedEvent) Is Nothing) Then
                ' The base class passes an InvokeCompletedEventArgs as the Object argument. Its
                ' Results holds the deserialized values with the return value at index 0. A fault
                ' or transport failure is reported through Error instead of being thrown on this
                ' thread.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Copies the results, error, cancel flag and caller's token unchanged into the
                ' operation-specific args object, so a handler can match this completion to the
                ' call that started it by UserState.
                RaiseEvent MarginInfoRequestCompleted(Me, New MarginInfoRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' SoapHeader makes the protocol serialize the current value of the member named
        ''' SecuredHeaderValue into the envelope when the call starts. SoapDocumentMethod fixes the
        ''' SOAPAction. With Literal use and Wrapped style, the parameters go out as child elements
        ''' of one element named after the operation. The async overloads below rely on these same
        ''' attributes, because they pass this method's name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/AllMarketStatus", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AllMarketStatus() As String
            ' New Object(-1) {} has an upper bound of -1, which makes a zero-length array and
            ' matches an operation with no parameters. Invoke blocks until the reply arrives, and
            ' it throws on a SOAP fault or network failure.
            Dim results() As Object = Me.Invoke("AllMarketStatus", New Object(-1) {})
            ' Slot 0 of the results array is the operation's return value. With Option Strict Off,
            ' CType is a runtime conversion, so a value of an unexpected type surfaces here as an
            ' InvalidCastException.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Passing Nothing as userState leaves the completion event with no token that tells this
        ''' call apart from other pending AllMarketStatus calls.
        ''' </summary>
        Public Overloads Sub AllMarketStatusAsync()
            Me.AllMarketStatusAsync(Nothing)
        End Sub
        
        Public Overloads Sub AllMarketStatusAsync(ByVal userState As Object)
            ' The delegate is created only on first use and then kept in the field, so later calls
            ' pass the same instance.
            If (Me.AllMarketStatusOperationCompleted Is Nothing) Then
                Me.AllMarketStatusOperationCompleted = AddressOf Me.OnAllMarketStatusOperationCompleted
            End If
            ' InvokeAsync returns at once. The base class captures the caller's synchronization
            ' context, so on a UI thread the stored callback runs back on that thread once the
            ' reply or an error arrives. userState is also the key that CancelAsync takes to
            ' cancel this pending call.
            Me.InvokeAsync("AllMarketStatus", New Object(-1) {}, Me.AllMarketStatusOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises AllMarketStatusCompleted only when a handler is attached. Otherwise the returned
        ''' string or error from the asynchronous call is discarded.
        ''' </summary>
        Private Sub OnAllMarketStatusOperationCompleted(ByVal arg As Object)
            If (Not (Me.AllMarketStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AllMarketStatusCompleted(Me, New AllMarketStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns a DataSet that the XmlSerializer rebuilds from the schema and data carried in
        ''' the response. sVerificationCount goes out as an integer element after sClientcode, in
        ''' declared order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/TLSecurityQuestion", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TLSecurityQuestion(ByVal sClientcode As String, ByVal sVerificationCount As Integer) As System.Data.DataSet
            ' The argument array must list values in the same order as this method's parameters,
            ' because the base class pairs them by position with the parameter metadata it
            ' reflected from the method signature.
            Dim results() As Object = Me.Invoke("TLSecurityQuestion", New Object() {sClientcode, sVerificationCount})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub TLSecurityQuestionAsync(ByVal sClientcode As String, ByVal sVerificationCount As Integer)
            Me.TLSecurityQuestionAsync(sClientcode, sVerificationCount, Nothing)
        End Sub
        
        ''' <summary>
        ''' The same pattern as the other async overloads. Because the parameter values are placed
        ''' into a new array here, later changes the caller makes to its own variables do not affect
        ''' the queued request.
        ''' </summary>
        Public Overloads Sub TLSecurityQuestionAsync(ByVal sClientcode As String, ByVal sVerificationCount As Integer, ByVal userState As Object)
            If (Me.TLSecurityQuestionOperationCompleted Is Nothing) Then
                Me.TLSecurityQuestionOperationCompleted = AddressOf Me.OnTLSecurityQuestionOperationCompleted
            End If
            ' The operation name string must match the blocking function's name exactly. If the
            ' function is renamed without changing this string, the base class cannot find its
            ' SOAP metadata.
            Me.InvokeAsync("TLSecurityQuestion", New Object() {sClientcode, sVerificationCount}, Me.TLSecurityQuestionOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises TLSecurityQuestionCompleted only when a handler is subscribed. A handler should
        ''' check Error before using the DataSet result.
        ''' </summary>
        Private Sub OnTLSecurityQuestionOperationCompleted(ByVal arg As Object)
            If (Not (Me.TLSecurityQuestionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TLSecurityQuestionCompleted(Me, New TLSecurityQuestionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The answer array is serialized as a wrapped sequence of string elements, placed ahead of
        ''' the client code as the signature orders them.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/TLSecurityCheck", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TLSecurityCheck(ByVal sArrayAns() As String, ByVal sClientcode As String) As Boolean
            Dim results() As Object = Me.Invoke("TLSecurityCheck", New Object() {sArrayAns, sClientcode})
            ' Converting Object to Boolean with CType gives False for Nothing rather than
            ' throwing. An absent value in slot 0 would therefore read the same as a negative
            ' result.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub TLSecurityCheckAsync(ByVal sArrayAns() As String, ByVal sClientcode As String)
            Me.TLSecurityCheckAsync(sArrayAns, sClientcode, Nothing)
        End Sub
        
        Public Overloads Sub TLSecurityCheckAsync(ByVal sArrayAns() As String, ByVal sClientcode As String, ByVal userState As Object)
            If (Me.TLSecurityCheckOperationCompleted Is Nothing) Then
                Me.TLSecurityCheckOperationCompleted = AddressOf Me.OnTLSecurityCheckOperationCompleted
            End If
            ' Queues the check. Both arguments travel in the same order as in the blocking
            ' TLSecurityCheck call.
            Me.InvokeAsync("TLSecurityCheck", New Object() {sArrayAns, sClientcode}, Me.TLSecurityCheckOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Drops the result silently when TLSecurityCheckCompleted has no subscribers.
        ''' </summary>
        Private Sub OnTLSecurityCheckOperationCompleted(ByVal arg As Object)
            If (Not (Me.TLSecurityCheckCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TLSecurityCheckCompleted(Me, New TLSecurityCheckCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The response's repeated string elements are deserialized into a String array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/MappedClientsRequest", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MappedClientsRequest(ByVal p_sAdminCode As String) As String()
            Dim results() As Object = Me.Invoke("MappedClientsRequest", New Object() {p_sAdminCode})
            ' The cast succeeds only if the deserializer produced a String array; Nothing passes
            ' through the cast unchanged.
            Return CType(results(0),String())
        End Function
        
        Public Overloads Sub MappedClientsRequestAsync(ByVal p_sAdminCode As String)
            Me.MappedClientsRequestAsync(p_sAdminCode, Nothing)
        End Sub
        
        Public Overloads Sub MappedClientsRequestAsync(ByVal p_sAdminCode As String, ByVal userState As Object)
            If (Me.MappedClientsRequestOperationCompleted Is Nothing) Then
                Me.MappedClientsRequestOperationCompleted = AddressOf Me.OnMappedClientsRequestOperationCompleted
            End If
            ' Uses the same one-argument array as the blocking form, so the two paths send
            ' identical requests.
            Me.InvokeAsync("MappedClientsRequest", New Object() {p_sAdminCode}, Me.MappedClientsRequestOperationCompleted, userState)
        End Sub
        
        Private Sub OnMappedClientsRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.MappedClientsRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MappedClientsRequestCompleted(Me, New MappedClientsRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The base64Binary data type means the byte array travels as Base64 text inside the XML
        ''' and is decoded back into raw bytes before it is returned. The service decides what those
        ''' bytes contain.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/MappedClientsRequestNew", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MappedClientsRequestNew(ByVal p_sAdminCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("MappedClientsRequestNew", New Object() {p_sAdminCode})
            ' Returns the decoded bytes directly; no decompression or parsing happens in this
            ' class.
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub MappedClientsRequestNewAsync(ByVal p_sAdminCode As String)
            Me.MappedClientsRequestNewAsync(p_sAdminCode, Nothing)
        End Sub
        
        Public Overloads Sub MappedClientsRequestNewAsync(ByVal p_sAdminCode As String, ByVal userState As Object)
            If (Me.MappedClientsRequestNewOperationCompleted Is Nothing) Then
                Me.MappedClientsRequestNewOperationCompleted = AddressOf Me.OnMappedClientsRequestNewOperationCompleted
            End If
            Me.InvokeAsync("MappedClientsRequestNew", New Object() {p_sAdminCode}, Me.MappedClientsRequestNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnMappedClientsRequestNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.MappedClientsRequestNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MappedClientsRequestNewCompleted(Me, New MappedClientsRequestNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the raw response element as an XmlElement, so the caller reads the XML itself
        ''' instead of receiving a typed object.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/MappedClients", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MappedClients(ByVal p_sAdminCode As String) As System.Xml.XmlElement
            ' Takes the same single admin-code argument as the MappedClientsRequest variants; only
            ' the operation name and the shape of the result differ.
            Dim results() As Object = Me.Invoke("MappedClients", New Object() {p_sAdminCode})
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        Public Overloads Sub MappedClientsAsync(ByVal p_sAdminCode As String)
            Me.MappedClientsAsync(p_sAdminCode, Nothing)
        End Sub
        
        Public Overloads Sub MappedClientsAsync(ByVal p_sAdminCode As String, ByVal userState As Object)
            If (Me.MappedClientsOperationCompleted Is Nothing) Then
                Me.MappedClientsOperationCompleted = AddressOf Me.OnMappedClientsOperationCompleted
            End If
            Me.InvokeAsync("MappedClients", New Object() {p_sAdminCode}, Me.MappedClientsOperationCompleted, userState)
        End Sub
        
        Private Sub OnMappedClientsOperationCompleted(ByVal arg As Object)
            If (Not (Me.MappedClientsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MappedClientsCompleted(Me, New MappedClientsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' All four values go out as plain strings, DateOfBirth included. Its text format must
        ''' therefore match what the service expects, because no Date conversion happens on this
        ''' side.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/ForgotPassword", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ForgotPassword(ByVal ClientCode As String, ByVal PanNo As String, ByVal DateOfBirth As String, ByVal MobileNo As String) As String
            ' The order of the four arguments is significant. Swapping two of them would send each
            ' value under the wrong element name.
            Dim results() As Object = Me.Invoke("ForgotPassword", New Object() {ClientCode, PanNo, DateOfBirth, MobileNo})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ForgotPasswordAsync(ByVal ClientCode As String, ByVal PanNo As String, ByVal DateOfBirth As String, ByVal MobileNo As String)
            Me.ForgotPasswordAsync(ClientCode, PanNo, DateOfBirth, MobileNo, Nothing)
        End Sub
        
        Public Overloads Sub ForgotPasswordAsync(ByVal ClientCode As String, ByVal PanNo As String, ByVal DateOfBirth As String, ByVal MobileNo As String, ByVal userState As Object)
            If (Me.ForgotPasswordOperationCompleted Is Nothing) Then
                Me.ForgotPasswordOperationCompleted = AddressOf Me.OnForgotPasswordOperationCompleted
            End If
            ' The async form sends the same four strings in the same order as the blocking call.
            Me.InvokeAsync("ForgotPassword", New Object() {ClientCode, PanNo, DateOfBirth, MobileNo}, Me.ForgotPasswordOperationCompleted, userState)
        End Sub
        
        Private Sub OnForgotPasswordOperationCompleted(ByVal arg As Object)
            If (Not (Me.ForgotPasswordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ForgotPasswordCompleted(Me, New ForgotPasswordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' sData is declared as String, not base64Binary. Any binary content must already be
        ''' encoded as text before it is passed in.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/UploadFile", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadFile(ByVal sData As String, ByVal sFileName As String) As Boolean
            ' Returns True or False from the service. Transport or SOAP failures throw instead of
            ' returning False.
            Dim results() As Object = Me.Invoke("UploadFile", New Object() {sData, sFileName})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub UploadFileAsync(ByVal sData As String, ByVal sFileName As String)
            Me.UploadFileAsync(sData, sFileName, Nothing)
        End Sub
        
        Public Overloads Sub UploadFileAsync(ByVal sData As String, ByVal sFileName As String, ByVal userState As Object)
            If (Me.UploadFileOperationCompleted Is Nothing) Then
                Me.UploadFileOperationCompleted = AddressOf Me.OnUploadFileOperationCompleted
            End If
            Me.InvokeAsync("UploadFile", New Object() {sData, sFileName}, Me.UploadFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnUploadFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UploadFileCompleted(Me, New UploadFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Both the client code and the margin value go out as strings. The reply is Base64 byte
        ''' content that the caller has to interpret.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/AvailableMargin_New", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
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
            ' Queues AvailableMargin_New with the same two string arguments as the blocking call.
            Me.InvokeAsync("AvailableMargin_New", New Object() {sClientCode, sMargin}, Me.AvailableMargin_NewOperationCompleted, userState)
        End Sub
        
        Private Sub OnAvailableMargin_NewOperationCompleted(ByVal arg As Object)
            If (Not (Me.AvailableMargin_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AvailableMargin_NewCompleted(Me, New AvailableMargin_NewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' LastChangeDt is serialized as an xs:dateTime. Its DateTimeKind controls the text: Utc
        ''' writes a trailing Z, Local writes the local offset, and Unspecified writes no zone.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/GetLatestScripChanges", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLatestScripChanges(ByVal LastChangeDt As Date, ByVal sExch As String, ByVal sExchType As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The date is placed into the argument array ahead of the two exchange strings,
            ' matching the parameter order the base class reflects.
            Dim results() As Object = Me.Invoke("GetLatestScripChanges", New Object() {LastChangeDt, sExch, sExchType})
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub GetLatestScripChangesAsync(ByVal LastChangeDt As Date, ByVal sExch As String, ByVal sExchType As String)
            Me.GetLatestScripChangesAsync(LastChangeDt, sExch, sExchType, Nothing)
        End Sub
        
        Public Overloads Sub GetLatestScripChangesAsync(ByVal LastChangeDt As Date, ByVal sExch As String, ByVal sExchType As String, ByVal userState As Object)
            If (Me.GetLatestScripChangesOperationCompleted Is Nothing) Then
                Me.GetLatestScripChangesOperationCompleted = AddressOf Me.OnGetLatestScripChangesOperationCompleted
            End If
            ' The Date value is placed into the array here, so the timestamp the request sends is
            ' fixed when the call is queued, not when it is sent.
            Me.InvokeAsync("GetLatestScripChanges", New Object() {LastChangeDt, sExch, sExchType}, Me.GetLatestScripChangesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetLatestScripChangesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLatestScripChangesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLatestScripChangesCompleted(Me, New GetLatestScripChangesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' No input parameters. The reply is a single string produced by the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/WhatISMyIP", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WhatISMyIP() As String
            ' Uses the same zero-length argument array as AllMarketStatus, since the operation
            ' declares no parameters.
            Dim results() As Object = Me.Invoke("WhatISMyIP", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub WhatISMyIPAsync()
            Me.WhatISMyIPAsync(Nothing)
        End Sub
        
        Public Overloads Sub WhatISMyIPAsync(ByVal userState As Object)
            If (Me.WhatISMyIPOperationCompleted Is Nothing) Then
                Me.WhatISMyIPOperationCompleted = AddressOf Me.OnWhatISMyIPOperationCompleted
            End If
            Me.InvokeAsync("WhatISMyIP", New Object(-1) {}, Me.WhatISMyIPOperationCompleted, userState)
        End Sub
        
        Private Sub OnWhatISMyIPOperationCompleted(ByVal arg As Object)
            If (Not (Me.WhatISMyIPCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent WhatISMyIPCompleted(Me, New WhatISMyIPCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' p_OrdBytes is sent as Base64 text and the reply comes back the same way. p_lLocalOrderID
        ''' goes as an integer element, and p_bPropriteryOrd as a boolean element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/OrderEntryRequest", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OrderEntryRequest(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The argument array has five entries, one for each parameter in declared order.
            ' Adding a parameter to the signature without adding it here would break the
            ' positional pairing.
            Dim results() As Object = Me.Invoke("OrderEntryRequest", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd})
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub OrderEntryRequestAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean)
            Me.OrderEntryRequestAsync(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, Nothing)
        End Sub
        
        Public Overloads Sub OrderEntryRequestAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal userState As Object)
            If (Me.OrderEntryRequestOperationCompleted Is Nothing) Then
                Me.OrderEntryRequestOperationCompleted = AddressOf Me.OnOrderEntryRequestOperationCompleted
            End If
            ' The byte array reference is placed into the request array. If the caller changes its
            ' contents before the request is serialized, the changed bytes are the ones sent.
            Me.InvokeAsync("OrderEntryRequest", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd}, Me.OrderEntryRequestOperationCompleted, userState)
        End Sub
        
        Private Sub OnOrderEntryRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.OrderEntryRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent OrderEntryRequestCompleted(Me, New OrderEntryRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Differs from OrderEntryRequest only by the extra Short parameter, sent as a short
        ''' element, and by its own SOAPAction and operation name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/OrderEntryRequestNew", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OrderEntryRequestNew(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Six entries, with p_iOrderRequesterType last, matching the signature order.
            Dim results() As Object = Me.Invoke("OrderEntryRequestNew", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, p_iOrderRequesterType})
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub OrderEntryRequestNewAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short)
            Me.OrderEntryRequestNewAsync(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, p_iOrderRequesterType, Nothing)
        End Sub
        
        Public Overloads Sub OrderEntryRequestNewAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal userState As Object)
            If (Me.OrderEntryRequestNewOperationCompleted Is Nothing) Then
                Me.OrderEntryRequestNewOperationCompleted = AddressOf Me.OnOrderEntryRequestNewOperationCompleted
            End If
            ' Queues OrderEntryRequestNew with the same six arguments. Completion comes back
            ' through OnOrderEntryRequestNewOperationCompleted.
            Me.InvokeAsync("OrderEntryRequestNew", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, p_iOrderRequesterType}, Me.OrderEntryRequestNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnOrderEntryRequestNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.OrderEntryRequestNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent OrderEntryRequestNewCompleted(Me, New OrderEntryRequestNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A single Date argument, serialized as xs:dateTime. The reply is Base64 content decoded
        ''' into bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/HOCallRequest", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HOCallRequest(ByVal p_dFromDT As Date) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("HOCallRequest", New Object() {p_dFromDT})
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub HOCallRequestAsync(ByVal p_dFromDT As Date)
            Me.HOCallRequestAsync(p_dFromDT, Nothing)
        End Sub
        
        Public Overloads Sub HOCallRequestAsync(ByVal p_dFromDT As Date, ByVal userState As Object)
            If (Me.HOCallRequestOperationCompleted Is Nothing) Then
                Me.HOCallRequestOperationCompleted = AddressOf Me.OnHOCallRequestOperationCompleted
            End If
            ' Queues HOCallRequest. The completion handler below raises HOCallRequestCompleted
            ' only when a handler is attached.
            Me.InvokeAsync("HOCallRequest", New Object() {p_dFromDT}, Me.HOCallRequestOperationCompleted, userState)
        End Sub
        
        Private Sub OnHOCallRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.HOCallRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent HOCallRequestCompleted(Me, New HOCallRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' bIsCompress is ByRef, so it goes to the service in the request and comes back in the
        ''' response. In the results array, the return value comes first and the returned flag
        ''' second.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/HOCallRequestNew", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HOCallRequestNew(ByVal p_dFromDT As Date, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The current value of bIsCompress is sent as input alongside the date.
            Dim results() As Object = Me.Invoke("HOCallRequestNew", New Object() {p_dFromDT, bIsCompress})
            ' results(1) holds the flag returned by the service, and it overwrites the caller's
            ' variable before the bytes are returned. For example, a call made with False whose
            ' reply carries True leaves the caller's variable set to True.
            bIsCompress = CType(results(1),Boolean)
            ' The returned bytes may need decompressing, depending on the flag just written back.
            ' This method returns them without any such processing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' The async form takes bIsCompress ByVal because it returns before any reply exists, so
        ''' the flag the service sends back cannot be written into the caller's variable.
        ''' </summary>
        Public Overloads Sub HOCallRequestNewAsync(ByVal p_dFromDT As Date, ByVal bIsCompress As Boolean)
            ' Forwards with Nothing as userState, the same way as every other single-call
            ' convenience overload here.
            Me.HOCallRequestNewAsync(p_dFromDT, bIsCompress, Nothing)
        End Sub
        
    End Class
    
End Namespace
