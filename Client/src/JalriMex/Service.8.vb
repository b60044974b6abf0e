' Wraps remote SOAP operations as methods on a SoapHttpClientProtocol subclass. Each operation is
' offered as a blocking call and as event-based async overloads. The blocking form gives Invoke
' the operation name and an array of arguments in order, then casts the first result. The async
' form caches a completion delegate in a field and starts InvokeAsync; a private handler then
' turns the framework's InvokeCompletedEventArgs into a per-operation event. Url, timeout and
' credentials are set on the base class and apply to every call on the instance.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace JalriMex
    
    Partial Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' ClientCode goes into a one-element array. userState is passed unchanged to the
        ''' completion event, so a caller with several calls in flight can tell the replies apart;
        ''' the same object can also be passed to CancelAsync to abort this call.
        ''' </summary>
        Public Overloads Sub ForgotPassword_GetOwnerCodeAsync(ByVal ClientCode As String, ByVal userState As Object)
            ' The callback delegate is built on first use and kept in the field, so later calls
            ' reuse one delegate instead of allocating a new one each time. The check has no lock,
            ' so two threads racing here both assign an equivalent delegate to the same method.
            If (Me.ForgotPassword_GetOwnerCodeOperationCompleted Is Nothing) Then
                Me.ForgotPassword_GetOwnerCodeOperationCompleted = AddressOf Me.OnForgotPassword_GetOwnerCodeOperationCompleted
            End If
            ' InvokeAsync returns at once and the request runs in the background. The cached
            ' delegate is posted back through the synchronization context captured here, so in a
            ' UI application the completion event fires on the thread that started the call.
            Me.InvokeAsync("ForgotPassword_GetOwnerCode", New Object() {ClientCode}, Me.ForgotPassword_GetOwnerCodeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' arg is the state object the framework passes to the delegate that was given to
        ''' InvokeAsync. For these calls it is an InvokeCompletedEventArgs, which this handler only
        ''' repackages.
        ''' </summary>
        Private Sub OnForgotPassword_GetOwnerCodeOperationCompleted(ByVal arg As Object)
            ' ForgotPassword_GetOwnerCodeCompletedEvent is the backing field Visual Basic creates
            ' for the event. Testing it against Nothing skips building arguments when no handler
            ' is attached, so the result or error of a call with no subscriber is dropped.
            If (Not (Me.ForgotPassword_GetOwnerCodeCompletedEvent) Is Nothing) Then
                ' The cast relies on InvokeAsync having handed this delegate an
                ' InvokeCompletedEventArgs; any other argument type would raise
                ' InvalidCastException.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is the raw object array from the response, and element 0 is the return
                ' value. Error is non-Nothing when the call failed or returned a SOAP fault, and
                ' Cancelled is True after CancelAsync. In either of those cases Results holds no
                ' usable reply.
                RaiseEvent ForgotPassword_GetOwnerCodeCompleted(Me, New ForgotPassword_GetOwnerCodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The first argument becomes the SOAPAction header. With Literal use and Wrapped
        ''' parameters, the body is one element named BAQT_LinkNew in the request namespace, with
        ''' one child per parameter named after that parameter. Renaming Userid therefore changes
        ''' the XML the server receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/BAQT_LinkNew", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function BAQT_LinkNew(ByVal Userid As String) As String
            ' The string passed to Invoke must equal this method's own name, because the base
            ' class finds the method by that name to read its SOAP attributes and parameter list.
            ' The array elements are matched to those parameters by position.
            Dim results() As Object = Me.Invoke("BAQT_LinkNew", New Object() {Userid})
            ' Invoke throws a WebException on transport errors and a SoapException on faults, so
            ' reaching this line means a response was parsed; results(0) is its single return
            ' element.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' This short overload passes Nothing as userState, which is enough when only one
        ''' BAQT_LinkNew call is in flight at a time.
        ''' </summary>
        Public Overloads Sub BAQT_LinkNewAsync(ByVal Userid As String)
            Me.BAQT_LinkNewAsync(Userid, Nothing)
        End Sub
        
        Public Overloads Sub BAQT_LinkNewAsync(ByVal Userid As String, ByVal userState As Object)
            If (Me.BAQT_LinkNewOperationCompleted Is Nothing) Then
                Me.BAQT_LinkNewOperationCompleted = AddressOf Me.OnBAQT_LinkNewOperationCompleted
            End If
            ' The argument array must list the same values in the same order as the synchronous
            ' BAQT_LinkNew, because both are serialized against that method's parameter list.
            Me.InvokeAsync("BAQT_LinkNew", New Object() {Userid}, Me.BAQT_LinkNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnBAQT_LinkNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.BAQT_LinkNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent BAQT_LinkNewCompleted(Me, New BAQT_LinkNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Both the parameter and the return value carry XmlElement DataType base64Binary, so the
        ''' byte arrays travel as base64 text inside the XML and grow by about a third. For example,
        ''' a 300-byte payload becomes 4 × 300/3 = 400 characters.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/LoginForMobile", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function LoginForMobile(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("LoginForMobile", New Object() {BytesRes})
            ' The cast is to Byte() because the serializer has already decoded the base64 text
            ' back into bytes. No length or content check is made here, so an empty array from the
            ' server is returned as it is.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' The reply bytes arrive only through LoginForMobileCompleted, which the handler below
        ''' raises.
        ''' </summary>
        Public Overloads Sub LoginForMobileAsync(ByVal BytesRes() As Byte)
            Me.LoginForMobileAsync(BytesRes, Nothing)
        End Sub
        
        Public Overloads Sub LoginForMobileAsync(ByVal BytesRes() As Byte, ByVal userState As Object)
            If (Me.LoginForMobileOperationCompleted Is Nothing) Then
                Me.LoginForMobileOperationCompleted = AddressOf Me.OnLoginForMobileOperationCompleted
            End If
            Me.InvokeAsync("LoginForMobile", New Object() {BytesRes}, Me.LoginForMobileOperationCompleted, userState)
        End Sub
        
        Private Sub OnLoginForMobileOperationCompleted(ByVal arg As Object)
            ' As with every handler in this class, a call made while no one is subscribed is lost,
            ' so attach to LoginForMobileCompleted before calling LoginForMobileAsync.
            If (Not (Me.LoginForMobileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LoginForMobileCompleted(Me, New LoginForMobileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' HoCallsForMobile takes no parameters, so the wrapped request body is an empty element
        ''' named after the operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/HoCallsForMobile", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function HoCallsForMobile() As String
            ' New Object(-1) {} declares an upper bound of -1, which gives zero elements and
            ' matches the empty parameter list.
            Dim results() As Object = Me.Invoke("HoCallsForMobile", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub HoCallsForMobileAsync()
            Me.HoCallsForMobileAsync(Nothing)
        End Sub
        
        Public Overloads Sub HoCallsForMobileAsync(ByVal userState As Object)
            If (Me.HoCallsForMobileOperationCompleted Is Nothing) Then
                Me.HoCallsForMobileOperationCompleted = AddressOf Me.OnHoCallsForMobileOperationCompleted
            End If
            Me.InvokeAsync("HoCallsForMobile", New Object(-1) {}, Me.HoCallsForMobileOperationCompleted, userState)
        End Sub
        
        Private Sub OnHoCallsForMobileOperationCompleted(ByVal arg As Object)
            If (Not (Me.HoCallsForMobileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent HoCallsForMobileCompleted(Me, New HoCallsForMobileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' p_lMobileNo is Long and goes out as xs:long. A value such as 9876543210 is larger than
        ''' Integer's maximum of 2147483647 and would overflow an Int32.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/ValidateMobileClient", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function ValidateMobileClient(ByVal p_sClientCode As String, ByVal p_lMobileNo As Long) As Short
            ' The Long stays a Long when boxed into the array, so the serializer writes it with
            ' its full 64-bit range.
            Dim results() As Object = Me.Invoke("ValidateMobileClient", New Object() {p_sClientCode, p_lMobileNo})
            ' CType unboxes the Int16 the serializer produced. A reply outside -32768 to 32767
            ' fails during deserialization inside Invoke, before this line runs.
            Return CType(results(0),Short)
        End Function
        
        Public Overloads Sub ValidateMobileClientAsync(ByVal p_sClientCode As String, ByVal p_lMobileNo As Long)
            Me.ValidateMobileClientAsync(p_sClientCode, p_lMobileNo, Nothing)
        End Sub
        
        Public Overloads Sub ValidateMobileClientAsync(ByVal p_sClientCode As String, ByVal p_lMobileNo As Long, ByVal userState As Object)
            If (Me.ValidateMobileClientOperationCompleted Is Nothing) Then
                Me.ValidateMobileClientOperationCompleted = AddressOf Me.OnValidateMobileClientOperationCompleted
            End If
            Me.InvokeAsync("ValidateMobileClient", New Object() {p_sClientCode, p_lMobileNo}, Me.ValidateMobileClientOperationCompleted, userState)
        End Sub
        
        Private Sub OnValidateMobileClientOperationCompleted(ByVal arg As Object)
            If (Not (Me.ValidateMobileClientCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ValidateMobileClientCompleted(Me, New ValidateMobileClientCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' TransPassword takes a byte array and returns one, both base64 on the wire like
        ''' LoginForMobile. The proxy never interprets the bytes, so any encoding of the payload is
        ''' the caller's job.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/TransPassword", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function TransPassword(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("TransPassword", New Object() {BytesRes})
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub TransPasswordAsync(ByVal BytesRes() As Byte)
            Me.TransPasswordAsync(BytesRes, Nothing)
        End Sub
        
        Public Overloads Sub TransPasswordAsync(ByVal BytesRes() As Byte, ByVal userState As Object)
            If (Me.TransPasswordOperationCompleted Is Nothing) Then
                Me.TransPasswordOperationCompleted = AddressOf Me.OnTransPasswordOperationCompleted
            End If
            Me.InvokeAsync("TransPassword", New Object() {BytesRes}, Me.TransPasswordOperationCompleted, userState)
        End Sub
        
        Private Sub OnTransPasswordOperationCompleted(ByVal arg As Object)
            If (Not (Me.TransPasswordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TransPasswordCompleted(Me, New TransPasswordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This differs from TransPassword only in the operation name and SOAPAction. Swapping
        ''' those strings between the two methods would send the bytes to the other operation with
        ''' no compile-time error.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/ChangeTransPassword", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function ChangeTransPassword(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("ChangeTransPassword", New Object() {BytesRes})
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub ChangeTransPasswordAsync(ByVal BytesRes() As Byte)
            Me.ChangeTransPasswordAsync(BytesRes, Nothing)
        End Sub
        
        Public Overloads Sub ChangeTransPasswordAsync(ByVal BytesRes() As Byte, ByVal userState As Object)
            If (Me.ChangeTransPasswordOperationCompleted Is Nothing) Then
                Me.ChangeTransPasswordOperationCompleted = AddressOf Me.OnChangeTransPasswordOperationCompleted
            End If
            Me.InvokeAsync("ChangeTransPassword", New Object() {BytesRes}, Me.ChangeTransPasswordOperationCompleted, userState)
        End Sub
        
        Private Sub OnChangeTransPasswordOperationCompleted(ByVal arg As Object)
            If (Not (Me.ChangeTransPasswordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ChangeTransPasswordCompleted(Me, New ChangeTransPasswordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' ToMakeConnectionActive is a Sub, so the response has no return element and Invoke's
        ''' result array is ignored. A fault still surfaces as a SoapException.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/ToMakeConnectionActive", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Sub ToMakeConnectionActive()
            Me.Invoke("ToMakeConnectionActive", New Object(-1) {})
        End Sub
        
        Public Overloads Sub ToMakeConnectionActiveAsync()
            Me.ToMakeConnectionActiveAsync(Nothing)
        End Sub
        
        Public Overloads Sub ToMakeConnectionActiveAsync(ByVal userState As Object)
            If (Me.ToMakeConnectionActiveOperationCompleted Is Nothing) Then
                Me.ToMakeConnectionActiveOperationCompleted = AddressOf Me.OnToMakeConnectionActiveOperationCompleted
            End If
            Me.InvokeAsync("ToMakeConnectionActive", New Object(-1) {}, Me.ToMakeConnectionActiveOperationCompleted, userState)
        End Sub
        
        Private Sub OnToMakeConnectionActiveOperationCompleted(ByVal arg As Object)
            If (Not (Me.ToMakeConnectionActiveCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' With no return value there is nothing to wrap, so the plain
                ' AsyncCompletedEventArgs is raised, carrying only Error, Cancelled and UserState.
                RaiseEvent ToMakeConnectionActiveCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The six parameters are sent as sibling elements in declaration order. Only p_OrdBytes is
        ''' marked base64Binary; the Boolean and Short go out as xs:boolean and xs:short.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/OrderEntryRequestWithReply", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function OrderEntryRequestWithReply(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Invoke assigns values by position, so this array must follow the signature exactly.
            ' Swapping p_sClientCode and p_sLocalIP would still compile and would send each string
            ' under the other's element name.
            Dim results() As Object = Me.Invoke("OrderEntryRequestWithReply", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, p_iOrderRequesterType})
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' This overload passes Nothing as userState. Use the seven-argument overload when several
        ''' of these calls run at once, so each completion can be matched to its request.
        ''' </summary>
        Public Overloads Sub OrderEntryRequestWithReplyAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short)
            Me.OrderEntryRequestWithReplyAsync(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, p_iOrderRequesterType, Nothing)
        End Sub
        
        Public Overloads Sub OrderEntryRequestWithReplyAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal userState As Object)
            If (Me.OrderEntryRequestWithReplyOperationCompleted Is Nothing) Then
                Me.OrderEntryRequestWithReplyOperationCompleted = AddressOf Me.OnOrderEntryRequestWithReplyOperationCompleted
            End If
            ' This array repeats the synchronous one element for element. If a parameter is added
            ' to OrderEntryRequestWithReply, both async signatures, this array and the synchronous
            ' call all have to change together.
            Me.InvokeAsync("OrderEntryRequestWithReply", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, p_iOrderRequesterType}, Me.OrderEntryRequestWithReplyOperationCompleted, userState)
        End Sub
        
        Private Sub OnOrderEntryRequestWithReplyOperationCompleted(ByVal arg As Object)
            If (Not (Me.OrderEntryRequestWithReplyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent OrderEntryRequestWithReplyCompleted(Me, New OrderEntryRequestWithReplyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The parameter list and wire format are identical to OrderEntryRequestWithReply. Only the
        ''' operation name and SOAPAction differ, so the server's behavior depends on which of the
        ''' two is called.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/OrderEntryRequestForCommWithReply", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function OrderEntryRequestForCommWithReply(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("OrderEntryRequestForCommWithReply", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, p_iOrderRequesterType})
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub OrderEntryRequestForCommWithReplyAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short)
            Me.OrderEntryRequestForCommWithReplyAsync(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, p_iOrderRequesterType, Nothing)
        End Sub
        
        Public Overloads Sub OrderEntryRequestForCommWithReplyAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal userState As Object)
            If (Me.OrderEntryRequestForCommWithReplyOperationCompleted Is Nothing) Then
                Me.OrderEntryRequestForCommWithReplyOperationCompleted = AddressOf Me.OnOrderEntryRequestForCommWithReplyOperationCompleted
            End If
            Me.InvokeAsync("OrderEntryRequestForCommWithReply", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, p_iOrderRequesterType}, Me.OrderEntryRequestForCommWithReplyOperationCompleted, userState)
        End Sub
        
        Private Sub OnOrderEntryRequestForCommWithReplyOperationCompleted(ByVal arg As Object)
            If (Not (Me.OrderEntryRequestForCommWithReplyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent OrderEntryRequestForCommWithReplyCompleted(Me, New OrderEntryRequestForCommWithReplyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This adds a seventh parameter, IsWebTTOrder, declared as Byte, which the serializer
        ''' writes as xs:unsignedByte with a range of 0 through 255. Callers of
        ''' OrderEntryRequestWithReply are unaffected because that operation remains a separate
        ''' method.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/OrderEntryRequestWithReplyNew", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function OrderEntryRequestWithReplyNew(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' IsWebTTOrder is appended last, after p_iOrderRequesterType, which is its position in
            ' the signature.
            Dim results() As Object = Me.Invoke("OrderEntryRequestWithReplyNew", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder})
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' This overload only supplies Nothing for userState; the eight-argument overload below
        ''' starts the request.
        ''' </summary>
        Public Overloads Sub OrderEntryRequestWithReplyNewAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte)
            Me.OrderEntryRequestWithReplyNewAsync(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, Nothing)
        End Sub
        
        Public Overloads Sub OrderEntryRequestWithReplyNewAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal userState As Object)
            If (Me.OrderEntryRequestWithReplyNewOperationCompleted Is Nothing) Then
                Me.OrderEntryRequestWithReplyNewOperationCompleted = AddressOf Me.OnOrderEntryRequestWithReplyNewOperationCompleted
            End If
            Me.InvokeAsync("OrderEntryRequestWithReplyNew", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder}, Me.OrderEntryRequestWithReplyNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnOrderEntryRequestWithReplyNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.OrderEntryRequestWithReplyNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent OrderEntryRequestWithReplyNewCompleted(Me, New OrderEntryRequestWithReplyNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Both arguments are plain numbers, a Long and a Short, and only the result is
        ''' base64Binary, so the XmlElement attribute appears on the return type alone.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/GetExchConfirmation", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetExchConfirmation(ByVal p_lBrokerOrderID As Long, ByVal p_iRequestCount As Short) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("GetExchConfirmation", New Object() {p_lBrokerOrderID, p_iRequestCount})
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub GetExchConfirmationAsync(ByVal p_lBrokerOrderID As Long, ByVal p_iRequestCount As Short)
            Me.GetExchConfirmationAsync(p_lBrokerOrderID, p_iRequestCount, Nothing)
        End Sub
        
        Public Overloads Sub GetExchConfirmationAsync(ByVal p_lBrokerOrderID As Long, ByVal p_iRequestCount As Short, ByVal userState As Object)
            If (Me.GetExchConfirmationOperationCompleted Is Nothing) Then
                Me.GetExchConfirmationOperationCompleted = AddressOf Me.OnGetExchConfirmationOperationCompleted
            End If
            Me.InvokeAsync("GetExchConfirmation", New Object() {p_lBrokerOrderID, p_iRequestCount}, Me.GetExchConfirmationOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetExchConfirmationOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetExchConfirmationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Like the other async replies, the confirmation bytes are in Results and are
                ' valid only when Error is Nothing and Cancelled is False.
                RaiseEvent GetExchConfirmationCompleted(Me, New GetExchConfirmationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Each Date is written as xs:dateTime according to its Kind. A Local value is sent with
        ''' the machine's UTC offset, a Utc value with Z, and an Unspecified value with no offset,
        ''' so callers should build all three dates the same way.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/OrderTimeTrace", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Sub OrderTimeTrace(ByVal p_sUnqueOrderID As String, ByVal p_sSendIIFLDT As Date, ByVal p_sRMSDT As Date, ByVal p_sExchDT As Date)
            ' The three timestamps are all Date, so swapping any two of them in this array
            ' compiles and sends the times under the wrong elements.
            Me.Invoke("OrderTimeTrace", New Object() {p_sUnqueOrderID, p_sSendIIFLDT, p_sRMSDT, p_sExchDT})
        End Sub
        
        Public Overloads Sub OrderTimeTraceAsync(ByVal p_sUnqueOrderID As String, ByVal p_sSendIIFLDT As Date, ByVal p_sRMSDT As Date, ByVal p_sExchDT As Date)
            Me.OrderTimeTraceAsync(p_sUnqueOrderID, p_sSendIIFLDT, p_sRMSDT, p_sExchDT, Nothing)
        End Sub
        
        Public Overloads Sub OrderTimeTraceAsync(ByVal p_sUnqueOrderID As String, ByVal p_sSendIIFLDT As Date, ByVal p_sRMSDT As Date, ByVal p_sExchDT As Date, ByVal userState As Object)
            If (Me.OrderTimeTraceOperationCompleted Is Nothing) Then
                Me.OrderTimeTraceOperationCompleted = AddressOf Me.OnOrderTimeTraceOperationCompleted
            End If
            ' The async array must keep the same four values in the same order as the synchronous
            ' OrderTimeTrace call.
            Me.InvokeAsync("OrderTimeTrace", New Object() {p_sUnqueOrderID, p_sSendIIFLDT, p_sRMSDT, p_sExchDT}, Me.OrderTimeTraceOperationCompleted, userState)
        End Sub
        
        Private Sub OnOrderTimeTraceOperationCompleted(ByVal arg As Object)
            If (Not (Me.OrderTimeTraceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' There is no result to expose, so as with ToMakeConnectionActive the event
                ' carries only AsyncCompletedEventArgs. A handler can learn only whether the call
                ' failed or was cancelled.
                RaiseEvent OrderTimeTraceCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
