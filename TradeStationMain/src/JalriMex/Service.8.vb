' Client-side proxy for a SOAP web service, built on SoapHttpClientProtocol, with one block of
' members per remote operation. Each operation has a blocking function that calls Invoke and casts
' the first result. One async overload supplies Nothing as the user state and forwards to a second
' overload. That second overload caches a completion callback in a per-operation field, then calls
' InvokeAsync. When the call finishes, the callback raises the matching Completed event only if a
' handler is attached. The order orders, scrip and account-authorization calls also send the
' SecuredHeaderValue SOAP header, so that member should be set before those calls.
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
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://zalbevan.evrera.com/PlaceOrdersV4", RequestNamespace:="http://zalbevan.evrera.com/", ResponseNamespace:="http://zalbevan.evrera.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlaceOrdersV4(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Integer, ByVal p_ClientPublicIP As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Invoke sends the arguments as wrapped, literal child elements of the operation
            ' element, in the order of this array. That order and the parameter names must match
            ' what the service expects. The byte array is written as base64 text, and
            ' SecuredHeaderValue goes into the SOAP header. A SOAP fault or transport failure is
            ' raised here as an exception and is not caught.
            Dim results() As Object = Me.Invoke("PlaceOrdersV4", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP})
            ' Element 0 holds the decoded base64 response as a byte array, and CType passes
            ' Nothing through unchanged. For an operation like this one with no out or ByRef
            ' parameters, the results array has just this one element.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub PlaceOrdersV4Async(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Integer, ByVal p_ClientPublicIP As String)
            ' Passes Nothing as the user state, so the UserState of the completion event arguments
            ' will be Nothing. Callers then cannot tell overlapping calls apart by their state.
            Me.PlaceOrdersV4Async(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PlaceOrdersV4Async(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Integer, ByVal p_ClientPublicIP As String, ByVal userState As Object)
            ' The delegate is created on the first async call and then reused for every later call
            ' on this instance. This avoids allocating a new callback each time.
            If (Me.PlaceOrdersV4OperationCompleted Is Nothing) Then
                Me.PlaceOrdersV4OperationCompleted = AddressOf Me.OnPlaceOrdersV4OperationCompleted
            End If
            ' InvokeAsync returns at once without waiting for the response. Under the event-based
            ' async pattern, the callback runs in the synchronization context that was current
            ' when this call was made, such as a UI thread. The userState is carried through to
            ' the completion event.
            Me.InvokeAsync("PlaceOrdersV4", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP}, Me.PlaceOrdersV4OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the InvokeCompletedEventArgs from the base class as an untyped argument, so the
        ''' cast below relies on that exact type.
        ''' </summary>
        Private Sub OnPlaceOrdersV4OperationCompleted(ByVal arg As Object)
            ' PlaceOrdersV4CompletedEvent is the backing delegate field that Visual Basic creates
            ' for the event declaration. It is Nothing when no handler is attached. In that case
            ' the result, and any error or cancellation, is discarded without notice.
            If (Not (Me.PlaceOrdersV4CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The whole results array, the Error, the Cancelled flag and the UserState are
                ' handed to the typed event arguments. A failed call therefore still raises the
                ' event, with Error set, instead of throwing.
                RaiseEvent PlaceOrdersV4Completed(Me, New PlaceOrdersV4CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://zalbevan.evrera.com/DefultScrip", RequestNamespace:="http://zalbevan.evrera.com/", ResponseNamespace:="http://zalbevan.evrera.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DefultScrip(ByVal sFileVersion As String) As String
            ' Sends sFileVersion as the only argument and includes the SecuredHeaderValue header.
            Dim results() As Object = Me.Invoke("DefultScrip", New Object() {sFileVersion})
            ' Returns the string from the response. An element that is missing or nil comes back
            ' as Nothing, not an empty string.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DefultScripAsync(ByVal sFileVersion As String)
            Me.DefultScripAsync(sFileVersion, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DefultScripAsync(ByVal sFileVersion As String, ByVal userState As Object)
            ' Same lazy delegate caching as the other operations, here using its own field,
            ' DefultScripOperationCompleted.
            If (Me.DefultScripOperationCompleted Is Nothing) Then
                Me.DefultScripOperationCompleted = AddressOf Me.OnDefultScripOperationCompleted
            End If
            Me.InvokeAsync("DefultScrip", New Object() {sFileVersion}, Me.DefultScripOperationCompleted, userState)
        End Sub
        
        Private Sub OnDefultScripOperationCompleted(ByVal arg As Object)
            ' Raises the event only when a handler is attached, so callers using the async
            ' overloads must subscribe before they call.
            If (Not (Me.DefultScripCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DefultScripCompleted(Me, New DefultScripCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://zalbevan.evrera.com/DefultScrips", RequestNamespace:="http://zalbevan.evrera.com/", ResponseNamespace:="http://zalbevan.evrera.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DefultScrips(ByVal ClientCode As String) As System.Xml.XmlElement
            ' Sends ClientCode with the SecuredHeaderValue header.
            Dim results() As Object = Me.Invoke("DefultScrips", New Object() {ClientCode})
            ' The response is returned as a raw XmlElement rather than a mapped type. Callers must
            ' read its child nodes themselves, and any change to the service's response schema
            ' reaches them without a compile-time check.
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DefultScripsAsync(ByVal ClientCode As String)
            Me.DefultScripsAsync(ClientCode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DefultScripsAsync(ByVal ClientCode As String, ByVal userState As Object)
            If (Me.DefultScripsOperationCompleted Is Nothing) Then
                Me.DefultScripsOperationCompleted = AddressOf Me.OnDefultScripsOperationCompleted
            End If
            ' Uses its own cached callback field, DefultScripsOperationCompleted, so it does not
            ' share the delegate used by DefultScrip despite the similar name.
            Me.InvokeAsync("DefultScrips", New Object() {ClientCode}, Me.DefultScripsOperationCompleted, userState)
        End Sub
        
        Private Sub OnDefultScripsOperationCompleted(ByVal arg As Object)
            If (Not (Me.DefultScripsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DefultScripsCompleted(Me, New DefultScripsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://zalbevan.evrera.com/RunningAccountAuthorization", RequestNamespace:="http://zalbevan.evrera.com/", ResponseNamespace:="http://zalbevan.evrera.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RunningAccountAuthorization(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_Data() As Byte) As Boolean
            ' The byte payload is sent as base64 inside the wrapped request, together with the
            ' SecuredHeaderValue header.
            Dim results() As Object = Me.Invoke("RunningAccountAuthorization", New Object() {p_Data})
            ' CType unboxes the result to Boolean. If the result were Nothing, Visual Basic would
            ' convert it to False, which could not be told apart from a real False reply.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub RunningAccountAuthorizationAsync(ByVal p_Data() As Byte)
            Me.RunningAccountAuthorizationAsync(p_Data, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RunningAccountAuthorizationAsync(ByVal p_Data() As Byte, ByVal userState As Object)
            If (Me.RunningAccountAuthorizationOperationCompleted Is Nothing) Then
                Me.RunningAccountAuthorizationOperationCompleted = AddressOf Me.OnRunningAccountAuthorizationOperationCompleted
            End If
            ' The Boolean result reaches subscribers only through
            ' RunningAccountAuthorizationCompleted. No value is returned from this method.
            Me.InvokeAsync("RunningAccountAuthorization", New Object() {p_Data}, Me.RunningAccountAuthorizationOperationCompleted, userState)
        End Sub
        
        Private Sub OnRunningAccountAuthorizationOperationCompleted(ByVal arg As Object)
            If (Not (Me.RunningAccountAuthorizationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Like the other completion handlers, errors reach subscribers through the Error
                ' property of the event arguments rather than as an exception.
                RaiseEvent RunningAccountAuthorizationCompleted(Me, New RunningAccountAuthorizationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://zalbevan.evrera.com/CheckBlockSell", RequestNamespace:="http://zalbevan.evrera.com/", ResponseNamespace:="http://zalbevan.evrera.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckBlockSell(ByVal p_sClientCode As String) As String
            ' This operation has no SoapHeaderAttribute, so SecuredHeaderValue is not sent with it
            ' even when it has been set. It takes only the client code.
            Dim results() As Object = Me.Invoke("CheckBlockSell", New Object() {p_sClientCode})
            ' Returns the raw string reply, and Nothing passes through unchanged.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckBlockSellAsync(ByVal p_sClientCode As String)
            Me.CheckBlockSellAsync(p_sClientCode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckBlockSellAsync(ByVal p_sClientCode As String, ByVal userState As Object)
            If (Me.CheckBlockSellOperationCompleted Is Nothing) Then
                Me.CheckBlockSellOperationCompleted = AddressOf Me.OnCheckBlockSellOperationCompleted
            End If
            ' Pending results are delivered through CheckBlockSellCompleted in the captured
            ' context.
            Me.InvokeAsync("CheckBlockSell", New Object() {p_sClientCode}, Me.CheckBlockSellOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckBlockSellOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckBlockSellCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed event arguments wrap the same four values that the other handlers pass
                ' along.
                RaiseEvent CheckBlockSellCompleted(Me, New CheckBlockSellCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://zalbevan.evrera.com/GetBirthDay", RequestNamespace:="http://zalbevan.evrera.com/", ResponseNamespace:="http://zalbevan.evrera.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetBirthDay(ByVal p_sClientCode As String) As String
            ' Like CheckBlockSell, this call sends no SOAP header, only the client code string.
            Dim results() As Object = Me.Invoke("GetBirthDay", New Object() {p_sClientCode})
            ' The value is returned as a plain string with no date parsing. Interpreting its
            ' format is left to the caller.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetBirthDayAsync(ByVal p_sClientCode As String)
            ' Forwards with Nothing as the user state, in the same way as the single-argument
            ' async overloads above.
            Me.GetBirthDayAsync(p_sClientCode, Nothing)
        End Sub
        
    End Class
    
End Namespace
