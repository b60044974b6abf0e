' Client-side SOAP proxy operations for the Service class, built on SoapHttpClientProtocol: each
' remote operation gets a blocking wrapper, two asynchronous overloads and a private completion
' callback. A blocking wrapper packs its arguments into an object array in signature order, calls
' Invoke, then unpacks the returned array: element 0 is the return value and any later elements
' are ByRef outputs. An asynchronous call creates and caches its operation's callback delegate,
' then hands the same argument array to InvokeAsync. When the call finishes, the callback wraps
' the results in typed event arguments and raises the operation's Completed event, but only if a
' handler is attached.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TLService
    
    Partial Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback for GetClientDPDetail asynchronous calls. It follows the same shape
        ''' as every other On...OperationCompleted method below: test for handlers, cast the
        ''' argument, repackage it and raise the event.
        ''' </summary>
        Private Sub OnGetClientDPDetailOperationCompleted(ByVal arg As Object)
            ' The hidden ...Event backing field is Nothing while no handler is attached. In that
            ' case the outcome is discarded silently, including any Error, and nothing is thrown
            ' to anyone.
            If (Not (Me.GetClientDPDetailCompletedEvent) Is Nothing) Then
                ' The protocol passes its callback an InvokeCompletedEventArgs boxed as Object, so
                ' this cast fails only if the method is reached some other way with a different
                ' argument.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are forwarded unchanged. On a failed or
                ' cancelled call, Error or Cancelled is set and Results should not be relied on.
                RaiseEvent GetClientDPDetailCompleted(Me, New GetClientDPDetailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' SoapHeaderAttribute makes the current value of the member named SecuredHeaderValue go
        ''' out as a SOAP header on this request. Document/literal wrapped style puts each parameter
        ''' in a child element of a wrapper element named after the method, in the given namespace.
        ''' The first attribute argument is sent as the SOAPAction.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingservice.example/RunningAccountAuthorization_New", RequestNamespace:="http://tradingservice.example/", ResponseNamespace:="http://tradingservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RunningAccountAuthorization_New(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_Data() As Byte) As Boolean
            ' Invoke blocks until the response arrives or fails. Transport and server faults
            ' surface here as exceptions (WebException or SoapException) rather than as a return
            ' value. The byte array is sent as base64 text because of its XmlElementAttribute.
            Dim results() As Object = Me.Invoke("RunningAccountAuthorization_New", New Object() {p_Data})
            ' Element 0 of the result array is the method's return value. If the response carries
            ' no value, CType of Nothing to Boolean yields False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Passing Nothing as userState means handlers of the Completed event cannot tell
        ''' overlapping calls apart by UserState. CancelAsync also cannot single out a call started
        ''' this way.
        ''' </summary>
        Public Overloads Sub RunningAccountAuthorization_NewAsync(ByVal p_Data() As Byte)
            Me.RunningAccountAuthorization_NewAsync(p_Data, Nothing)
        End Sub
        
        Public Overloads Sub RunningAccountAuthorization_NewAsync(ByVal p_Data() As Byte, ByVal userState As Object)
            ' The callback delegate is built on first use and kept in a field, so every later
            ' asynchronous call for this operation reuses the same delegate.
            If (Me.RunningAccountAuthorization_NewOperationCompleted Is Nothing) Then
                Me.RunningAccountAuthorization_NewOperationCompleted = AddressOf Me.OnRunningAccountAuthorization_NewOperationCompleted
            End If
            ' InvokeAsync returns at once. Under the event-based asynchronous pattern, the
            ' callback later runs through the SynchronizationContext captured when the call was
            ' made, so UI applications receive the event on their UI thread.
            Me.InvokeAsync("RunningAccountAuthorization_New", New Object() {p_Data}, Me.RunningAccountAuthorization_NewOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for RunningAccountAuthorization_New. Its Results array holds the
        ''' Boolean in element 0.
        ''' </summary>
        Private Sub OnRunningAccountAuthorization_NewOperationCompleted(ByVal arg As Object)
            If (Not (Me.RunningAccountAuthorization_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RunningAccountAuthorization_NewCompleted(Me, New RunningAccountAuthorization_NewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' SendMsgOnLogin also sends the SecuredHeaderValue header. It passes a client code and two
        ''' Short flags and returns the service's string reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingservice.example/SendMsgOnLogin", RequestNamespace:="http://tradingservice.example/", ResponseNamespace:="http://tradingservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendMsgOnLogin(ByVal ClientCode As String, ByVal ClientType As Short, ByVal iConnType As Short) As String
            ' The two Short arguments are serialized as xs:short elements. The argument array
            ' order must match this method's parameter order, because the serializer pairs them by
            ' position.
            Dim results() As Object = Me.Invoke("SendMsgOnLogin", New Object() {ClientCode, ClientType, iConnType})
            ' A missing return element makes CType produce Nothing rather than an empty string, so
            ' callers should test for Nothing.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub SendMsgOnLoginAsync(ByVal ClientCode As String, ByVal ClientType As Short, ByVal iConnType As Short)
            Me.SendMsgOnLoginAsync(ClientCode, ClientType, iConnType, Nothing)
        End Sub
        
        ''' <summary>
        ''' The same lazy-delegate-then-InvokeAsync sequence as the other asynchronous overloads.
        ''' Changing the operation name string here without changing the blocking wrapper would send
        ''' the two calls to different operations.
        ''' </summary>
        Public Overloads Sub SendMsgOnLoginAsync(ByVal ClientCode As String, ByVal ClientType As Short, ByVal iConnType As Short, ByVal userState As Object)
            If (Me.SendMsgOnLoginOperationCompleted Is Nothing) Then
                Me.SendMsgOnLoginOperationCompleted = AddressOf Me.OnSendMsgOnLoginOperationCompleted
            End If
            Me.InvokeAsync("SendMsgOnLogin", New Object() {ClientCode, ClientType, iConnType}, Me.SendMsgOnLoginOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for SendMsgOnLogin. It raises the event only when a handler is
        ''' attached.
        ''' </summary>
        Private Sub OnSendMsgOnLoginOperationCompleted(ByVal arg As Object)
            If (Not (Me.SendMsgOnLoginCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SendMsgOnLoginCompleted(Me, New SendMsgOnLoginCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' VIPAuth sends the header, a base64-encoded byte array and a Short action code, and
        ''' returns a string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingservice.example/VIPAuth", RequestNamespace:="http://tradingservice.example/", ResponseNamespace:="http://tradingservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function VIPAuth(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_Data() As Byte, ByVal Action As Short) As String
            ' Both arguments travel in one request. If p_Data is Nothing, the serializer writes no
            ' content for it rather than an empty base64 element.
            Dim results() As Object = Me.Invoke("VIPAuth", New Object() {p_Data, Action})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub VIPAuthAsync(ByVal p_Data() As Byte, ByVal Action As Short)
            Me.VIPAuthAsync(p_Data, Action, Nothing)
        End Sub
        
        Public Overloads Sub VIPAuthAsync(ByVal p_Data() As Byte, ByVal Action As Short, ByVal userState As Object)
            If (Me.VIPAuthOperationCompleted Is Nothing) Then
                Me.VIPAuthOperationCompleted = AddressOf Me.OnVIPAuthOperationCompleted
            End If
            Me.InvokeAsync("VIPAuth", New Object() {p_Data, Action}, Me.VIPAuthOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for VIPAuth. Element 0 of Results carries the string reply.
        ''' </summary>
        Private Sub OnVIPAuthOperationCompleted(ByVal arg As Object)
            If (Not (Me.VIPAuthCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent VIPAuthCompleted(Me, New VIPAuthCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' UserProfile has no SoapHeaderAttribute, so SecuredHeaderValue is not sent with this
        ''' request even if it has been set.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingservice.example/UserProfile", RequestNamespace:="http://tradingservice.example/", ResponseNamespace:="http://tradingservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UserProfile(ByVal ClientCode As String, ByVal ProfileType As Object, ByVal ProfileSetting As Object) As Object
            ' ProfileType and ProfileSetting are typed Object, so the XmlSerializer writes each
            ' value with an xsi:type taken from its runtime type. A value whose type the
            ' serializer does not know makes the call fail before anything is sent.
            Dim results() As Object = Me.Invoke("UserProfile", New Object() {ClientCode, ProfileType, ProfileSetting})
            ' The result is returned without a cast. Its runtime type depends on what the response
            ' element carries, so callers must inspect it before use.
            Return results(0)
        End Function
        
        Public Overloads Sub UserProfileAsync(ByVal ClientCode As String, ByVal ProfileType As Object, ByVal ProfileSetting As Object)
            Me.UserProfileAsync(ClientCode, ProfileType, ProfileSetting, Nothing)
        End Sub
        
        ''' <summary>
        ''' The asynchronous form sends the same three arguments. The untyped result comes back only
        ''' through the Completed event arguments.
        ''' </summary>
        Public Overloads Sub UserProfileAsync(ByVal ClientCode As String, ByVal ProfileType As Object, ByVal ProfileSetting As Object, ByVal userState As Object)
            If (Me.UserProfileOperationCompleted Is Nothing) Then
                Me.UserProfileOperationCompleted = AddressOf Me.OnUserProfileOperationCompleted
            End If
            Me.InvokeAsync("UserProfile", New Object() {ClientCode, ProfileType, ProfileSetting}, Me.UserProfileOperationCompleted, userState)
        End Sub
        
        Private Sub OnUserProfileOperationCompleted(ByVal arg As Object)
            If (Not (Me.UserProfileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UserProfileCompleted(Me, New UserProfileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' GetUnreadDjNews sends the header and returns a base64-decoded byte array. bIsCompress is
        ''' ByRef, which in wrapped style makes it both an input and an output element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingservice.example/GetUnreadDjNews", RequestNamespace:="http://tradingservice.example/", ResponseNamespace:="http://tradingservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUnreadDjNews(ByVal p_dFromDT As Date, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The caller's current bIsCompress value is sent along with p_dFromDT, because ByRef
            ' parameters are serialized on the request too.
            Dim results() As Object = Me.Invoke("GetUnreadDjNews", New Object() {p_dFromDT, bIsCompress})
            ' ByRef outputs follow the return value in the result array. For example, a response
            ' of bytes {1,2} with the flag True gives results = {Byte() {1,2}, True}, sets
            ' bIsCompress to True and returns {1,2}.
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' The asynchronous overloads take bIsCompress ByVal. The flag the service returns reaches
        ''' the caller only through the Completed event's Results, never through the caller's
        ''' variable.
        ''' </summary>
        Public Overloads Sub GetUnreadDjNewsAsync(ByVal p_dFromDT As Date, ByVal bIsCompress As Boolean)
            Me.GetUnreadDjNewsAsync(p_dFromDT, bIsCompress, Nothing)
        End Sub
        
        Public Overloads Sub GetUnreadDjNewsAsync(ByVal p_dFromDT As Date, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.GetUnreadDjNewsOperationCompleted Is Nothing) Then
                Me.GetUnreadDjNewsOperationCompleted = AddressOf Me.OnGetUnreadDjNewsOperationCompleted
            End If
            Me.InvokeAsync("GetUnreadDjNews", New Object() {p_dFromDT, bIsCompress}, Me.GetUnreadDjNewsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for GetUnreadDjNews. Results holds the byte array at 0 and the
        ''' returned flag at 1.
        ''' </summary>
        Private Sub OnGetUnreadDjNewsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUnreadDjNewsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUnreadDjNewsCompleted(Me, New GetUnreadDjNewsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' AuthenticateSoftToken is sent without the SecuredHeaderValue header. sMsg is ByRef, so
        ''' it is both sent and overwritten by the service's reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingservice.example/AuthenticateSoftToken", RequestNamespace:="http://tradingservice.example/", ResponseNamespace:="http://tradingservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AuthenticateSoftToken(ByVal ClientCode As String, ByVal STPassword As String, ByRef sMsg As String) As Boolean
            ' Whatever sMsg holds before the call goes out in the request, even though the
            ' service's value replaces it afterward.
            Dim results() As Object = Me.Invoke("AuthenticateSoftToken", New Object() {ClientCode, STPassword, sMsg})
            ' For a response giving False and a message, results = {False, message}: sMsg becomes
            ' the message and the function returns False. The message is written before the
            ' Boolean is returned.
            sMsg = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' In the asynchronous overloads sMsg is ByVal. The service's message is available only in
        ''' the Completed event's Results at index 1.
        ''' </summary>
        Public Overloads Sub AuthenticateSoftTokenAsync(ByVal ClientCode As String, ByVal STPassword As String, ByVal sMsg As String)
            Me.AuthenticateSoftTokenAsync(ClientCode, STPassword, sMsg, Nothing)
        End Sub
        
        Public Overloads Sub AuthenticateSoftTokenAsync(ByVal ClientCode As String, ByVal STPassword As String, ByVal sMsg As String, ByVal userState As Object)
            If (Me.AuthenticateSoftTokenOperationCompleted Is Nothing) Then
                Me.AuthenticateSoftTokenOperationCompleted = AddressOf Me.OnAuthenticateSoftTokenOperationCompleted
            End If
            Me.InvokeAsync("AuthenticateSoftToken", New Object() {ClientCode, STPassword, sMsg}, Me.AuthenticateSoftTokenOperationCompleted, userState)
        End Sub
        
        Private Sub OnAuthenticateSoftTokenOperationCompleted(ByVal arg As Object)
            If (Not (Me.AuthenticateSoftTokenCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AuthenticateSoftTokenCompleted(Me, New AuthenticateSoftTokenCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' AuthenticateMobileText returns a Subject object deserialized from the response, and
        ''' writes the service's message back into sMsg.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingservice.example/AuthenticateMobileText", RequestNamespace:="http://tradingservice.example/", ResponseNamespace:="http://tradingservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AuthenticateMobileText(ByVal MobileUserID As String, ByRef sMsg As String) As Subject
            Dim results() As Object = Me.Invoke("AuthenticateMobileText", New Object() {MobileUserID, sMsg})
            sMsg = CType(results(1),String)
            ' If the response has no Subject element, CType yields Nothing. Callers must check it
            ' before passing it on, for example to CallOTP.
            Return CType(results(0),Subject)
        End Function
        
        Public Overloads Sub AuthenticateMobileTextAsync(ByVal MobileUserID As String, ByVal sMsg As String)
            Me.AuthenticateMobileTextAsync(MobileUserID, sMsg, Nothing)
        End Sub
        
        Public Overloads Sub AuthenticateMobileTextAsync(ByVal MobileUserID As String, ByVal sMsg As String, ByVal userState As Object)
            If (Me.AuthenticateMobileTextOperationCompleted Is Nothing) Then
                Me.AuthenticateMobileTextOperationCompleted = AddressOf Me.OnAuthenticateMobileTextOperationCompleted
            End If
            Me.InvokeAsync("AuthenticateMobileText", New Object() {MobileUserID, sMsg}, Me.AuthenticateMobileTextOperationCompleted, userState)
        End Sub
        
        Private Sub OnAuthenticateMobileTextOperationCompleted(ByVal arg As Object)
            If (Not (Me.AuthenticateMobileTextCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AuthenticateMobileTextCompleted(Me, New AuthenticateMobileTextCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' CallOTP takes a Subject parameter of the same type that AuthenticateMobileText returns,
        ''' so that result can be passed straight in. The Subject is serialized into the request
        ''' body along with the OTP string and sMsg.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingservice.example/CallOTP", RequestNamespace:="http://tradingservice.example/", ResponseNamespace:="http://tradingservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CallOTP(ByVal OTP As String, ByVal AuthSub As Subject, ByRef sMsg As String) As Boolean
            Dim results() As Object = Me.Invoke("CallOTP", New Object() {OTP, AuthSub, sMsg})
            ' The message comes back as results(1) and overwrites the caller's sMsg. The Boolean
            ' outcome in results(0) is returned after that.
            sMsg = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub CallOTPAsync(ByVal OTP As String, ByVal AuthSub As Subject, ByVal sMsg As String)
            Me.CallOTPAsync(OTP, AuthSub, sMsg, Nothing)
        End Sub
        
        Public Overloads Sub CallOTPAsync(ByVal OTP As String, ByVal AuthSub As Subject, ByVal sMsg As String, ByVal userState As Object)
            If (Me.CallOTPOperationCompleted Is Nothing) Then
                Me.CallOTPOperationCompleted = AddressOf Me.OnCallOTPOperationCompleted
            End If
            Me.InvokeAsync("CallOTP", New Object() {OTP, AuthSub, sMsg}, Me.CallOTPOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for CallOTP. Results carries the Boolean at 0 and the message at 1.
        ''' </summary>
        Private Sub OnCallOTPOperationCompleted(ByVal arg As Object)
            If (Not (Me.CallOTPCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CallOTPCompleted(Me, New CallOTPCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Deactivate_SecureTrade_Manager sends the header plus four arguments and returns the
        ''' service's string answer. It has no ByRef outputs, so the result array is read only at
        ''' index 0.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingservice.example/Deactivate_SecureTrade_Manager", RequestNamespace:="http://tradingservice.example/", ResponseNamespace:="http://tradingservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Deactivate_SecureTrade_Manager(ByVal userid As String, ByVal Password As String, ByVal ClientType As Short, ByVal AuthType As String) As String
            ' The four values are packed in signature order: userid, Password, ClientType,
            ' AuthType.
            Dim results() As Object = Me.Invoke("Deactivate_SecureTrade_Manager", New Object() {userid, Password, ClientType, AuthType})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub Deactivate_SecureTrade_ManagerAsync(ByVal userid As String, ByVal Password As String, ByVal ClientType As Short, ByVal AuthType As String)
            Me.Deactivate_SecureTrade_ManagerAsync(userid, Password, ClientType, AuthType, Nothing)
        End Sub
        
        Public Overloads Sub Deactivate_SecureTrade_ManagerAsync(ByVal userid As String, ByVal Password As String, ByVal ClientType As Short, ByVal AuthType As String, ByVal userState As Object)
            If (Me.Deactivate_SecureTrade_ManagerOperationCompleted Is Nothing) Then
                Me.Deactivate_SecureTrade_ManagerOperationCompleted = AddressOf Me.OnDeactivate_SecureTrade_ManagerOperationCompleted
            End If
            Me.InvokeAsync("Deactivate_SecureTrade_Manager", New Object() {userid, Password, ClientType, AuthType}, Me.Deactivate_SecureTrade_ManagerOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeactivate_SecureTrade_ManagerOperationCompleted(ByVal arg As Object)
            If (Not (Me.Deactivate_SecureTrade_ManagerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Deactivate_SecureTrade_ManagerCompleted(Me, New Deactivate_SecureTrade_ManagerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Deactivate_SecureTrade_Client sends the header plus five string arguments. DateOfBirth
        ''' travels as a string, so its format is whatever the caller supplies, with no conversion
        ''' here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingservice.example/Deactivate_SecureTrade_Client", RequestNamespace:="http://tradingservice.example/", ResponseNamespace:="http://tradingservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Deactivate_SecureTrade_Client(ByVal ClientCode As String, ByVal PanNo As String, ByVal DateOfBirth As String, ByVal MobileNo As String, ByVal AuthType As String) As String
            ' Argument order must stay ClientCode, PanNo, DateOfBirth, MobileNo, AuthType to match
            ' the parameters the serializer reflects from this method.
            Dim results() As Object = Me.Invoke("Deactivate_SecureTrade_Client", New Object() {ClientCode, PanNo, DateOfBirth, MobileNo, AuthType})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub Deactivate_SecureTrade_ClientAsync(ByVal ClientCode As String, ByVal PanNo As String, ByVal DateOfBirth As String, ByVal MobileNo As String, ByVal AuthType As String)
            Me.Deactivate_SecureTrade_ClientAsync(ClientCode, PanNo, DateOfBirth, MobileNo, AuthType, Nothing)
        End Sub
        
        Public Overloads Sub Deactivate_SecureTrade_ClientAsync(ByVal ClientCode As String, ByVal PanNo As String, ByVal DateOfBirth As String, ByVal MobileNo As String, ByVal AuthType As String, ByVal userState As Object)
            If (Me.Deactivate_SecureTrade_ClientOperationCompleted Is Nothing) Then
                Me.Deactivate_SecureTrade_ClientOperationCompleted = AddressOf Me.OnDeactivate_SecureTrade_ClientOperationCompleted
            End If
            Me.InvokeAsync("Deactivate_SecureTrade_Client", New Object() {ClientCode, PanNo, DateOfBirth, MobileNo, AuthType}, Me.Deactivate_SecureTrade_ClientOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeactivate_SecureTrade_ClientOperationCompleted(ByVal arg As Object)
            If (Not (Me.Deactivate_SecureTrade_ClientCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Deactivate_SecureTrade_ClientCompleted(Me, New Deactivate_SecureTrade_ClientCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' IsNewSession takes no arguments and sends no custom header. It returns the service's
        ''' Boolean, which CType turns into False when the element is absent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingservice.example/IsNewSession", RequestNamespace:="http://tradingservice.example/", ResponseNamespace:="http://tradingservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsNewSession() As Boolean
            ' New Object(-1) {} is a zero-length array, since -1 is the upper bound. The wrapper
            ' element is therefore sent with no children.
            Dim results() As Object = Me.Invoke("IsNewSession", New Object(-1) {})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub IsNewSessionAsync()
            Me.IsNewSessionAsync(Nothing)
        End Sub
        
        Public Overloads Sub IsNewSessionAsync(ByVal userState As Object)
            If (Me.IsNewSessionOperationCompleted Is Nothing) Then
                Me.IsNewSessionOperationCompleted = AddressOf Me.OnIsNewSessionOperationCompleted
            End If
            Me.InvokeAsync("IsNewSession", New Object(-1) {}, Me.IsNewSessionOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsNewSessionOperationCompleted(ByVal arg As Object)
            If (Not (Me.IsNewSessionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent IsNewSessionCompleted(Me, New IsNewSessionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' GetSessionId is a parameterless call without the header that returns a string, or
        ''' Nothing if the response element is missing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingservice.example/GetSessionId", RequestNamespace:="http://tradingservice.example/", ResponseNamespace:="http://tradingservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSessionId() As String
            Dim results() As Object = Me.Invoke("GetSessionId", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetSessionIdAsync()
            Me.GetSessionIdAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetSessionIdAsync(ByVal userState As Object)
            If (Me.GetSessionIdOperationCompleted Is Nothing) Then
                Me.GetSessionIdOperationCompleted = AddressOf Me.OnGetSessionIdOperationCompleted
            End If
            Me.InvokeAsync("GetSessionId", New Object(-1) {}, Me.GetSessionIdOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSessionIdOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSessionIdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSessionIdCompleted(Me, New GetSessionIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' EndSession returns nothing. Success is signalled only by Invoke returning without
        ''' throwing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingservice.example/EndSession", RequestNamespace:="http://tradingservice.example/", ResponseNamespace:="http://tradingservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub EndSession()
            ' The array Invoke returns is ignored because the operation has no return value or
            ' ByRef outputs.
            Me.Invoke("EndSession", New Object(-1) {})
        End Sub
        
        Public Overloads Sub EndSessionAsync()
            Me.EndSessionAsync(Nothing)
        End Sub
        
        Public Overloads Sub EndSessionAsync(ByVal userState As Object)
            If (Me.EndSessionOperationCompleted Is Nothing) Then
                Me.EndSessionOperationCompleted = AddressOf Me.OnEndSessionOperationCompleted
            End If
            Me.InvokeAsync("EndSession", New Object(-1) {}, Me.EndSessionOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for EndSession. With no result to carry, it raises the event with
        ''' plain AsyncCompletedEventArgs, so handlers see only Error, Cancelled and UserState.
        ''' </summary>
        Private Sub OnEndSessionOperationCompleted(ByVal arg As Object)
            If (Not (Me.EndSessionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent EndSessionCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' LoginRequest sends a base64 byte array and a Boolean and returns a byte array. Unlike
        ''' LoginRequestXML below, which has the same signature, it carries no SecuredHeaderValue
        ''' header.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingservice.example/LoginRequest", RequestNamespace:="http://tradingservice.example/", ResponseNamespace:="http://tradingservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LoginRequest(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte, ByVal p_bIsWebClient As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' If the response omits the return element, CType yields Nothing rather than an empty
            ' array.
            Dim results() As Object = Me.Invoke("LoginRequest", New Object() {BytesRes, p_bIsWebClient})
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub LoginRequestAsync(ByVal BytesRes() As Byte, ByVal p_bIsWebClient As Boolean)
            Me.LoginRequestAsync(BytesRes, p_bIsWebClient, Nothing)
        End Sub
        
        Public Overloads Sub LoginRequestAsync(ByVal BytesRes() As Byte, ByVal p_bIsWebClient As Boolean, ByVal userState As Object)
            If (Me.LoginRequestOperationCompleted Is Nothing) Then
                Me.LoginRequestOperationCompleted = AddressOf Me.OnLoginRequestOperationCompleted
            End If
            Me.InvokeAsync("LoginRequest", New Object() {BytesRes, p_bIsWebClient}, Me.LoginRequestOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for LoginRequest. The returned byte array is in Results at index 0.
        ''' </summary>
        Private Sub OnLoginRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.LoginRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LoginRequestCompleted(Me, New LoginRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' LoginRequestXML has the same parameters and return type as LoginRequest, but it adds the
        ''' SecuredHeaderValue SOAP header and targets its own operation name and SOAPAction.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingservice.example/LoginRequestXML", RequestNamespace:="http://tradingservice.example/", ResponseNamespace:="http://tradingservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LoginRequestXML(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte, ByVal p_bIsWebClient As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The operation name string must match this method's name, because Invoke looks up the
            ' method's attributes by that name.
            Dim results() As Object = Me.Invoke("LoginRequestXML", New Object() {BytesRes, p_bIsWebClient})
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub LoginRequestXMLAsync(ByVal BytesRes() As Byte, ByVal p_bIsWebClient As Boolean)
            Me.LoginRequestXMLAsync(BytesRes, p_bIsWebClient, Nothing)
        End Sub
        
        ''' <summary>
        ''' The callback field assigned here must point at a completion method that accepts the
        ''' InvokeCompletedEventArgs the protocol supplies. InvokeAsync passes that delegate through
        ''' unchanged.
        ''' </summary>
        Public Overloads Sub LoginRequestXMLAsync(ByVal BytesRes() As Byte, ByVal p_bIsWebClient As Boolean, ByVal userState As Object)
            If (Me.LoginRequestXMLOperationCompleted Is Nothing) Then
                Me.LoginRequestXMLOperationCompleted = AddressOf Me.OnLoginRequestXMLOperationCompleted
            End If
            ' The call starts with the same two arguments as the blocking form. Its outcome is
            ' delivered only to that callback, never returned here.
            Me.InvokeAsync("LoginRequestXML", New Object() {BytesRes, p_bIsWebClient}, Me.LoginRequestXMLOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
