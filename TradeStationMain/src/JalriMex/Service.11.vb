' Calls a remote SOAP service over HTTP to place orders, log in, and query or end a session,
' exposing operations as blocking calls paired with event-based asynchronous overloads. A blocking
' method packs its arguments into an object array, passes it to the inherited Invoke with the
' operation name, and casts the first result element back; its attributes set the SOAP action, the
' wrapped literal body and base64 encoding for byte arrays. An Async overload sends the same name
' and array to InvokeAsync with a completion delegate that is created once and kept in a
' per-operation field, and that handler turns the raw outcome into the operation's Completed
' event. Operations marked with a SOAP header send whatever SecuredHeaderValue holds at call time,
' so it must be assigned before those calls.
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
        ''' Starts PlaceOrderWithTrailingSLv2 without blocking and returns at once; the reply
        ''' arrives later through PlaceOrderWithTrailingSLv2Completed. Unlike the order calls below,
        ''' it sends seven values with no client IP, and IsWebTTOrder is an Integer. userState comes
        ''' back as UserState in the event args and identifies this call to the inherited
        ''' CancelAsync.
        ''' </summary>
        Public Overloads Sub PlaceOrderWithTrailingSLv2Async(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes As Byte(), ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Integer, ByVal p_DeviceID As String, ByVal userState As Object)
            ' The completion delegate is built on the first asynchronous call and stored in this
            ' field, so later calls reuse that one instance instead of creating a new delegate
            ' each time.
            If (Me.PlaceOrderWithTrailingSLv2OperationCompleted Is Nothing) Then
                Me.PlaceOrderWithTrailingSLv2OperationCompleted = AddressOf Me.OnPlaceOrderWithTrailingSLv2OperationCompleted
            End If
            ' InvokeAsync takes its serialization rules from the method of this class named by the
            ' string, so the name must match exactly and the array must follow that method's
            ' parameter order; a reordered array assigns values to the wrong parameters.
            Me.InvokeAsync("PlaceOrderWithTrailingSLv2", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_DeviceID}, Me.PlaceOrderWithTrailingSLv2OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the inherited asynchronous machinery finishes the request and unwraps the
        ''' InvokeCompletedEventArgs it receives into this operation's own event args.
        ''' </summary>
        Private Sub OnPlaceOrderWithTrailingSLv2OperationCompleted(ByVal arg As Object)
            ' Visual Basic keeps an event's handlers in a hidden field named by adding Event to
            ' the event name, and that field is Nothing while no handler is attached; in that case
            ' the outcome, including any error, is dropped without building event args.
            If (Not (Me.PlaceOrderWithTrailingSLv2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results carries the return value as its first element; Error and Cancelled let a
                ' handler tell a fault or a cancellation apart from a normal reply before it reads
                ' the result.
                RaiseEvent PlaceOrderWithTrailingSLv2Completed(Me, New PlaceOrderWithTrailingSLv2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends an order and blocks the calling thread until the reply arrives or the request
        ''' fails; a SOAP fault or transport error comes out as an exception from Invoke, not as a
        ''' return value. SecuredHeaderValue goes into the SOAP header, and p_OrdBytes travels as
        ''' base64 text, so a 10-byte payload becomes 16 characters (ceiling of 10/3 is 4 groups,
        ''' times 4).
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/PlaceOTBOrderV1", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlaceOTBOrderV1(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal p_ClientPublicIP As String, ByVal p_DeviceID As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Invoke maps array positions to this method's parameters, so the order here must
            ' match the signature. IsWebTTOrder is a Byte, so only values from 0 to 255 can be
            ' passed.
            Dim results() As Object = Me.Invoke("PlaceOTBOrderV1", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP, p_DeviceID})
            ' Element 0 holds the deserialized reply bytes; a null reply element comes back as
            ' Nothing, so callers should check it before indexing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing user state, so calls made through this overload all carry the
        ''' same UserState and their completions cannot be told apart by it.
        ''' </summary>
        Public Overloads Sub PlaceOTBOrderV1Async(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal p_ClientPublicIP As String, ByVal p_DeviceID As String)
            Me.PlaceOTBOrderV1Async(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP, p_DeviceID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same wire shape as the blocking PlaceOTBOrderV1, but the caller gets the result only
        ''' through PlaceOTBOrderV1Completed, which fires after this method has returned.
        ''' </summary>
        Public Overloads Sub PlaceOTBOrderV1Async(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal p_ClientPublicIP As String, ByVal p_DeviceID As String, ByVal userState As Object)
            If (Me.PlaceOTBOrderV1OperationCompleted Is Nothing) Then
                Me.PlaceOTBOrderV1OperationCompleted = AddressOf Me.OnPlaceOTBOrderV1OperationCompleted
            End If
            ' The operation name and the eight-value array must stay in step with the
            ' PlaceOTBOrderV1 signature, because that method's attributes define how each value is
            ' serialized.
            Me.InvokeAsync("PlaceOTBOrderV1", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP, p_DeviceID}, Me.PlaceOTBOrderV1OperationCompleted, userState)
        End Sub
        
        Private Sub OnPlaceOTBOrderV1OperationCompleted(ByVal arg As Object)
            ' With no subscriber the handler does nothing, so an asynchronous order sent with no
            ' handler attached gives the caller no sign of success or failure.
            If (Not (Me.PlaceOTBOrderV1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event args get the raw results array, and the reply bytes are read from its
                ' first element, just as in the blocking call.
                RaiseEvent PlaceOTBOrderV1Completed(Me, New PlaceOTBOrderV1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same parameters, header and wire types as PlaceOTBOrderV1; only the operation name and
        ''' SOAP action differ, and the action is the only thing on the wire that separates the two
        ''' requests.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/PlaceOrderNewV1", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlaceOrderNewV1(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal p_ClientPublicIP As String, ByVal p_DeviceID As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The array order matches the signature one to one, with IsWebTTOrder in sixth place
            ' as a Byte, followed by p_ClientPublicIP and p_DeviceID.
            Dim results() As Object = Me.Invoke("PlaceOrderNewV1", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP, p_DeviceID})
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing user state to the full overload below.
        ''' </summary>
        Public Overloads Sub PlaceOrderNewV1Async(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal p_ClientPublicIP As String, ByVal p_DeviceID As String)
            Me.PlaceOrderNewV1Async(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP, p_DeviceID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Returns as soon as the request is queued; the reply bytes reach the caller only through
        ''' PlaceOrderNewV1Completed.
        ''' </summary>
        Public Overloads Sub PlaceOrderNewV1Async(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal p_ClientPublicIP As String, ByVal p_DeviceID As String, ByVal userState As Object)
            If (Me.PlaceOrderNewV1OperationCompleted Is Nothing) Then
                Me.PlaceOrderNewV1OperationCompleted = AddressOf Me.OnPlaceOrderNewV1OperationCompleted
            End If
            ' Uses the PlaceOrderNewV1 name so the serializer applies that method's header and
            ' base64 rules to this asynchronous request.
            Me.InvokeAsync("PlaceOrderNewV1", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP, p_DeviceID}, Me.PlaceOrderNewV1OperationCompleted, userState)
        End Sub
        
        Private Sub OnPlaceOrderNewV1OperationCompleted(ByVal arg As Object)
            ' Skips the cast and the event args when nothing is subscribed.
            If (Not (Me.PlaceOrderNewV1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PlaceOrderNewV1Completed(Me, New PlaceOrderNewV1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Another eight-value order call with the same parameter types and header as
        ''' PlaceOTBOrderV1; a caller picks it only by the PlaceOrdersV5 operation name and action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/PlaceOrdersV5", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlaceOrdersV5(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal p_ClientPublicIP As String, ByVal p_DeviceID As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' IsWebTTOrder goes out as a Byte here; changing its type would change the XML schema
            ' type sent for that element.
            Dim results() As Object = Me.Invoke("PlaceOrdersV5", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP, p_DeviceID})
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing user state.
        ''' </summary>
        Public Overloads Sub PlaceOrdersV5Async(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal p_ClientPublicIP As String, ByVal p_DeviceID As String)
            Me.PlaceOrdersV5Async(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP, p_DeviceID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The completion field is filled once and kept, so switching the handler for later calls
        ''' means changing the PlaceOrdersV5Completed subscription, not this field.
        ''' </summary>
        Public Overloads Sub PlaceOrdersV5Async(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal p_ClientPublicIP As String, ByVal p_DeviceID As String, ByVal userState As Object)
            If (Me.PlaceOrdersV5OperationCompleted Is Nothing) Then
                Me.PlaceOrdersV5OperationCompleted = AddressOf Me.OnPlaceOrdersV5OperationCompleted
            End If
            ' The array is built fresh for each call, so later changes to the caller's variables
            ' do not reach a request already queued.
            Me.InvokeAsync("PlaceOrdersV5", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP, p_DeviceID}, Me.PlaceOrdersV5OperationCompleted, userState)
        End Sub
        
        Private Sub OnPlaceOrdersV5OperationCompleted(ByVal arg As Object)
            ' No subscriber means no event and no result handling.
            If (Not (Me.PlaceOrdersV5CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PlaceOrdersV5Completed(Me, New PlaceOrdersV5CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Matches the other eight-value order calls except that IsWebTTOrder is an Integer, so it
        ''' is serialized as a 32-bit int rather than an unsigned byte, and a value such as 300 is
        ''' accepted here where the Byte versions would reject it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/PlaceOrdersV3_Mob", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlaceOrdersV3_Mob(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Integer, ByVal p_ClientPublicIP As String, ByVal p_DeviceID As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' SecuredHeaderValue is sent with this request as well; the array order follows the
            ' signature.
            Dim results() As Object = Me.Invoke("PlaceOrdersV3_Mob", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP, p_DeviceID})
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing user state.
        ''' </summary>
        Public Overloads Sub PlaceOrdersV3_MobAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Integer, ByVal p_ClientPublicIP As String, ByVal p_DeviceID As String)
            Me.PlaceOrdersV3_MobAsync(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP, p_DeviceID, Nothing)
        End Sub
        
        ''' <summary>
        ''' IsWebTTOrder stays an Integer here, as in the blocking version, so both paths send the
        ''' same schema type.
        ''' </summary>
        Public Overloads Sub PlaceOrdersV3_MobAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Integer, ByVal p_ClientPublicIP As String, ByVal p_DeviceID As String, ByVal userState As Object)
            If (Me.PlaceOrdersV3_MobOperationCompleted Is Nothing) Then
                Me.PlaceOrdersV3_MobOperationCompleted = AddressOf Me.OnPlaceOrdersV3_MobOperationCompleted
            End If
            ' The operation name given here must be PlaceOrdersV3_Mob so that the Integer-typed
            ' metadata is used.
            Me.InvokeAsync("PlaceOrdersV3_Mob", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP, p_DeviceID}, Me.PlaceOrdersV3_MobOperationCompleted, userState)
        End Sub
        
        Private Sub OnPlaceOrdersV3_MobOperationCompleted(ByVal arg As Object)
            ' The check avoids building event args when no handler is attached.
            If (Not (Me.PlaceOrdersV3_MobCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PlaceOrdersV3_MobCompleted(Me, New PlaceOrdersV3_MobCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Asks the service whether the session is new; unlike the order calls it carries no SOAP
        ''' header, so it can run before SecuredHeaderValue is set.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/IsNewSession", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsNewSession() As Boolean
            ' New Object(-1) {} creates an empty array, because an upper bound of -1 gives zero
            ' elements, which matches an operation that takes no arguments.
            Dim results() As Object = Me.Invoke("IsNewSession", New Object(-1) {})
            ' The reply's first element is converted to Boolean; if that element were Nothing, the
            ' conversion would give False, which cannot be told apart from a real False reply.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing user state.
        ''' </summary>
        Public Overloads Sub IsNewSessionAsync()
            Me.IsNewSessionAsync(Nothing)
        End Sub
        
        Public Overloads Sub IsNewSessionAsync(ByVal userState As Object)
            ' The completion delegate is created on first use and reused afterward.
            If (Me.IsNewSessionOperationCompleted Is Nothing) Then
                Me.IsNewSessionOperationCompleted = AddressOf Me.OnIsNewSessionOperationCompleted
            End If
            ' An empty argument array again, since IsNewSession takes no parameters.
            Me.InvokeAsync("IsNewSession", New Object(-1) {}, Me.IsNewSessionOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsNewSessionOperationCompleted(ByVal arg As Object)
            ' When nothing is subscribed, the Boolean answer of the asynchronous call is
            ' discarded.
            If (Not (Me.IsNewSessionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent IsNewSessionCompleted(Me, New IsNewSessionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Gets the session identifier as a string, with no header and no arguments.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/GetSessionId", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSessionId() As String
            Dim results() As Object = Me.Invoke("GetSessionId", New Object(-1) {})
            ' The string is cast straight from the first result element, so a missing element
            ' comes back as Nothing rather than an empty string.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing user state.
        ''' </summary>
        Public Overloads Sub GetSessionIdAsync()
            Me.GetSessionIdAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy setup of the completion delegate as the other operations.
        ''' </summary>
        Public Overloads Sub GetSessionIdAsync(ByVal userState As Object)
            If (Me.GetSessionIdOperationCompleted Is Nothing) Then
                Me.GetSessionIdOperationCompleted = AddressOf Me.OnGetSessionIdOperationCompleted
            End If
            Me.InvokeAsync("GetSessionId", New Object(-1) {}, Me.GetSessionIdOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSessionIdOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the identifier returned by the asynchronous call is lost.
            If (Not (Me.GetSessionIdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSessionIdCompleted(Me, New GetSessionIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Ends the session on the service; it returns nothing, but Invoke still blocks and throws
        ''' if the call fails.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/EndSession", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub EndSession()
            ' The results array is ignored because the operation has no return value.
            Me.Invoke("EndSession", New Object(-1) {})
        End Sub
        
        ''' <summary>
        ''' Forwards with a Nothing user state.
        ''' </summary>
        Public Overloads Sub EndSessionAsync()
            Me.EndSessionAsync(Nothing)
        End Sub
        
        Public Overloads Sub EndSessionAsync(ByVal userState As Object)
            ' Same lazy delegate setup; the field is specific to EndSession.
            If (Me.EndSessionOperationCompleted Is Nothing) Then
                Me.EndSessionOperationCompleted = AddressOf Me.OnEndSessionOperationCompleted
            End If
            Me.InvokeAsync("EndSession", New Object(-1) {}, Me.EndSessionOperationCompleted, userState)
        End Sub
        
        Private Sub OnEndSessionOperationCompleted(ByVal arg As Object)
            ' Without a subscriber, a failed asynchronous EndSession gives no sign of the error.
            If (Not (Me.EndSessionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Uses the plain AsyncCompletedEventArgs because there is no result to carry, only
                ' the error, the cancelled flag and the user state.
                RaiseEvent EndSessionCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends an encoded login payload and returns the reply bytes; it carries no SOAP header,
        ''' so it needs no SecuredHeaderValue beforehand. BytesRes travels as base64, so 3 bytes
        ''' become 4 characters.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/LoginRequest", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LoginRequest(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte, ByVal p_bIsWebClient As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The two values follow the signature: the payload first, then the web-client flag.
            Dim results() As Object = Me.Invoke("LoginRequest", New Object() {BytesRes, p_bIsWebClient})
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing user state.
        ''' </summary>
        Public Overloads Sub LoginRequestAsync(ByVal BytesRes() As Byte, ByVal p_bIsWebClient As Boolean)
            Me.LoginRequestAsync(BytesRes, p_bIsWebClient, Nothing)
        End Sub
        
        ''' <summary>
        ''' The reply bytes reach the caller only through LoginRequestCompleted.
        ''' </summary>
        Public Overloads Sub LoginRequestAsync(ByVal BytesRes() As Byte, ByVal p_bIsWebClient As Boolean, ByVal userState As Object)
            If (Me.LoginRequestOperationCompleted Is Nothing) Then
                Me.LoginRequestOperationCompleted = AddressOf Me.OnLoginRequestOperationCompleted
            End If
            ' The payload array passed here is the one sent; it is put into the argument array,
            ' not copied by this method.
            Me.InvokeAsync("LoginRequest", New Object() {BytesRes, p_bIsWebClient}, Me.LoginRequestOperationCompleted, userState)
        End Sub
        
        Private Sub OnLoginRequestOperationCompleted(ByVal arg As Object)
            ' Skips building event args when no handler is attached.
            If (Not (Me.LoginRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LoginRequestCompleted(Me, New LoginRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same two inputs as LoginRequest, but this variant also sends SecuredHeaderValue as a
        ''' SOAP header, so that member must be set before the call.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/LoginRequestXML", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LoginRequestXML(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte, ByVal p_bIsWebClient As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Argument order follows the signature.
            Dim results() As Object = Me.Invoke("LoginRequestXML", New Object() {BytesRes, p_bIsWebClient})
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing user state.
        ''' </summary>
        Public Overloads Sub LoginRequestXMLAsync(ByVal BytesRes() As Byte, ByVal p_bIsWebClient As Boolean)
            Me.LoginRequestXMLAsync(BytesRes, p_bIsWebClient, Nothing)
        End Sub
        
        ''' <summary>
        ''' The completion delegate is built on first use and reused afterward.
        ''' </summary>
        Public Overloads Sub LoginRequestXMLAsync(ByVal BytesRes() As Byte, ByVal p_bIsWebClient As Boolean, ByVal userState As Object)
            If (Me.LoginRequestXMLOperationCompleted Is Nothing) Then
                Me.LoginRequestXMLOperationCompleted = AddressOf Me.OnLoginRequestXMLOperationCompleted
            End If
            ' The LoginRequestXML name selects the header-bearing metadata for this request.
            Me.InvokeAsync("LoginRequestXML", New Object() {BytesRes, p_bIsWebClient}, Me.LoginRequestXMLOperationCompleted, userState)
        End Sub
        
        Private Sub OnLoginRequestXMLOperationCompleted(ByVal arg As Object)
            ' With no subscriber the reply is dropped.
            If (Not (Me.LoginRequestXMLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LoginRequestXMLCompleted(Me, New LoginRequestXMLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Adds the p_Info string as a third input to the header-bearing login; the string is sent
        ''' as-is, with no base64 encoding, because only byte arrays carry the base64Binary
        ''' attribute.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/LoginRequestXMLAuth", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LoginRequestXMLAuth(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte, ByVal p_bIsWebClient As Boolean, ByVal p_Info As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Three values in signature order: payload, flag, info.
            Dim results() As Object = Me.Invoke("LoginRequestXMLAuth", New Object() {BytesRes, p_bIsWebClient, p_Info})
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing user state.
        ''' </summary>
        Public Overloads Sub LoginRequestXMLAuthAsync(ByVal BytesRes() As Byte, ByVal p_bIsWebClient As Boolean, ByVal p_Info As String)
            Me.LoginRequestXMLAuthAsync(BytesRes, p_bIsWebClient, p_Info, Nothing)
        End Sub
        
        ''' <summary>
        ''' The reply arrives through LoginRequestXMLAuthCompleted.
        ''' </summary>
        Public Overloads Sub LoginRequestXMLAuthAsync(ByVal BytesRes() As Byte, ByVal p_bIsWebClient As Boolean, ByVal p_Info As String, ByVal userState As Object)
            If (Me.LoginRequestXMLAuthOperationCompleted Is Nothing) Then
                Me.LoginRequestXMLAuthOperationCompleted = AddressOf Me.OnLoginRequestXMLAuthOperationCompleted
            End If
            ' The operation name must match so that p_Info is serialized as the third element.
            Me.InvokeAsync("LoginRequestXMLAuth", New Object() {BytesRes, p_bIsWebClient, p_Info}, Me.LoginRequestXMLAuthOperationCompleted, userState)
        End Sub
        
        Private Sub OnLoginRequestXMLAuthOperationCompleted(ByVal arg As Object)
            ' Skips event args when nothing is subscribed.
            If (Not (Me.LoginRequestXMLAuthCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LoginRequestXMLAuthCompleted(Me, New LoginRequestXMLAuthCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same signature and header as LoginRequestXMLAuth; the two requests differ only in the
        ''' operation name and SOAP action sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/LoginRequestXMLAuthClient", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LoginRequestXMLAuthClient(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte, ByVal p_bIsWebClient As Boolean, ByVal p_Info As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Argument order follows the signature, as in LoginRequestXMLAuth.
            Dim results() As Object = Me.Invoke("LoginRequestXMLAuthClient", New Object() {BytesRes, p_bIsWebClient, p_Info})
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing user state.
        ''' </summary>
        Public Overloads Sub LoginRequestXMLAuthClientAsync(ByVal BytesRes() As Byte, ByVal p_bIsWebClient As Boolean, ByVal p_Info As String)
            Me.LoginRequestXMLAuthClientAsync(BytesRes, p_bIsWebClient, p_Info, Nothing)
        End Sub
        
        ''' <summary>
        ''' Completion delegate created once and reused.
        ''' </summary>
        Public Overloads Sub LoginRequestXMLAuthClientAsync(ByVal BytesRes() As Byte, ByVal p_bIsWebClient As Boolean, ByVal p_Info As String, ByVal userState As Object)
            If (Me.LoginRequestXMLAuthClientOperationCompleted Is Nothing) Then
                Me.LoginRequestXMLAuthClientOperationCompleted = AddressOf Me.OnLoginRequestXMLAuthClientOperationCompleted
            End If
            ' Sends the three login values under the LoginRequestXMLAuthClient name.
            Me.InvokeAsync("LoginRequestXMLAuthClient", New Object() {BytesRes, p_bIsWebClient, p_Info}, Me.LoginRequestXMLAuthClientOperationCompleted, userState)
        End Sub
        
        Private Sub OnLoginRequestXMLAuthClientOperationCompleted(ByVal arg As Object)
            ' With no subscriber the reply is dropped.
            If (Not (Me.LoginRequestXMLAuthClientCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LoginRequestXMLAuthClientCompleted(Me, New LoginRequestXMLAuthClientCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Two-value login like LoginRequest, with no SOAP header, sent under its own operation
        ''' name and action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/LoginRequestNew1", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LoginRequestNew1(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte, ByVal p_bIsWebClient As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Payload first, then the web-client flag, matching the signature.
            Dim results() As Object = Me.Invoke("LoginRequestNew1", New Object() {BytesRes, p_bIsWebClient})
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing user state.
        ''' </summary>
        Public Overloads Sub LoginRequestNew1Async(ByVal BytesRes() As Byte, ByVal p_bIsWebClient As Boolean)
            Me.LoginRequestNew1Async(BytesRes, p_bIsWebClient, Nothing)
        End Sub
        
        ''' <summary>
        ''' The reply bytes reach the caller only through LoginRequestNew1Completed.
        ''' </summary>
        Public Overloads Sub LoginRequestNew1Async(ByVal BytesRes() As Byte, ByVal p_bIsWebClient As Boolean, ByVal userState As Object)
            If (Me.LoginRequestNew1OperationCompleted Is Nothing) Then
                Me.LoginRequestNew1OperationCompleted = AddressOf Me.OnLoginRequestNew1OperationCompleted
            End If
            ' Uses the LoginRequestNew1 name so this method's base64 rules apply to the request.
            Me.InvokeAsync("LoginRequestNew1", New Object() {BytesRes, p_bIsWebClient}, Me.LoginRequestNew1OperationCompleted, userState)
        End Sub
        
        Private Sub OnLoginRequestNew1OperationCompleted(ByVal arg As Object)
            ' As with every operation here, an unsubscribed completion builds no event args and
            ' raises nothing.
            If (Not (Me.LoginRequestNew1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LoginRequestNew1Completed(Me, New LoginRequestNew1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
