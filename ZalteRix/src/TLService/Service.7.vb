' Calls a remote SOAP web service from the client side. Each synchronous method packs its
' arguments into an object array in declared order, passes it to the inherited Invoke, and casts
' the first element of the returned array to its own result type. Most operations also have two
' Async overloads. The shorter overload forwards with a Nothing userState, and the longer one
' caches a completion delegate in a per-operation field on first use before calling InvokeAsync.
' When a request finishes, the matching private completion handler wraps the
' InvokeCompletedEventArgs in an event-args object and raises that operation's Completed event,
' but only when a handler is attached. Every web method names SecuredHeaderValue in its SoapHeader
' attribute, so that member's value is sent as a SOAP header with each call.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TLService
    
    Partial Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback for the HoCallsForMobile asynchronous call. InvokeAsync calls it
        ''' with an InvokeCompletedEventArgs passed as Object, which is why the parameter is untyped
        ''' and is cast two lines below.
        ''' </summary>
        Private Sub OnHoCallsForMobileOperationCompleted(ByVal arg As Object)
            ' HoCallsForMobileCompletedEvent is the hidden delegate field that Visual Basic
            ' creates for the HoCallsForMobileCompleted event. It is Nothing while no handler is
            ' attached, and in that case the reply is dropped without notice, including any error
            ' it carries.
            If (Not (Me.HoCallsForMobileCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands its callbacks this type, so the cast matches for calls started
                ' through InvokeAsync. Results, Error, Cancelled and UserState are all read from
                ' it.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args receive the raw Results array together with the error, the
                ' cancellation flag and the caller's userState. A handler can use that userState
                ' to match this reply to the request that started it.
                RaiseEvent HoCallsForMobileCompleted(Me, New HoCallsForMobileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The action URI and both namespaces must match the service contract exactly. With the
        ''' Wrapped parameter style the request element is named after the method, and each
        ''' parameter becomes a child element named after the parameter. Renaming p_sClientCode or
        ''' p_lMobileNo would therefore change the message on the wire.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/ValidateMobileClient", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ValidateMobileClient(ByVal p_sClientCode As String, ByVal p_lMobileNo As Long) As Short
            ' Invoke blocks until the response arrives and throws a SoapException if the server
            ' returns a fault. The string must equal this method's name, because Invoke uses that
            ' name to find the SOAP metadata declared by the attributes above. p_lMobileNo is a
            ' 64-bit Long, so numbers of up to 19 digits fit without loss.
            Dim results() As Object = Me.Invoke("ValidateMobileClient", New Object() {p_sClientCode, p_lMobileNo})
            ' results(0) holds the wrapped return value. With Option Strict Off, a Nothing in that
            ' slot would convert to 0 rather than raise an error, so 0 and an absent value look
            ' the same to the caller.
            Return CType(results(0),Short)
        End Function
        
        ''' <summary>
        ''' Convenience overload that supplies Nothing as userState. Replies to concurrent
        ''' ValidateMobileClient calls made this way carry no object that would tell them apart.
        ''' </summary>
        Public Overloads Sub ValidateMobileClientAsync(ByVal p_sClientCode As String, ByVal p_lMobileNo As Long)
            ' Delegates to the full overload, so the cached-callback logic lives in one place.
            Me.ValidateMobileClientAsync(p_sClientCode, p_lMobileNo, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState is handed back unchanged in the completion event args. Give each concurrent
        ''' call a distinct object so that handlers can pair replies with requests.
        ''' </summary>
        Public Overloads Sub ValidateMobileClientAsync(ByVal p_sClientCode As String, ByVal p_lMobileNo As Long, ByVal userState As Object)
            ' The callback delegate is created on the first asynchronous call and kept in a field,
            ' so every later call reuses the same delegate instance.
            If (Me.ValidateMobileClientOperationCompleted Is Nothing) Then
                Me.ValidateMobileClientOperationCompleted = AddressOf Me.OnValidateMobileClientOperationCompleted
            End If
            ' InvokeAsync returns at once. The reply is processed later, and
            ' OnValidateMobileClientOperationCompleted then runs with the outcome, normally on the
            ' synchronization context that was current when this call was made.
            Me.InvokeAsync("ValidateMobileClient", New Object() {p_sClientCode, p_lMobileNo}, Me.ValidateMobileClientOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' This callback never inspects invokeArgs.Error itself. A failed or cancelled call still
        ''' raises the event, so handlers learn of failures only through the Error and Cancelled
        ''' values of the args.
        ''' </summary>
        Private Sub OnValidateMobileClientOperationCompleted(ByVal arg As Object)
            If (Not (Me.ValidateMobileClientCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Short result is not unpacked here. The raw Results array is passed on, and
                ' the typed args object is what exposes it to handlers.
                RaiseEvent ValidateMobileClientCompleted(Me, New ValidateMobileClientCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes and returns raw bytes. The base64Binary data type makes the serializer send
        ''' BytesRes as base64 text inside its element and decode the reply the same way, so at this
        ''' layer the byte content is opaque.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/TransPassword", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TransPassword(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The one-element array carries BytesRes as the only wrapped parameter.
            Dim results() As Object = Me.Invoke("TransPassword", New Object() {BytesRes})
            ' If results(0) is Nothing, the cast returns Nothing rather than an empty array, so
            ' callers need a null check before reading the length.
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub TransPasswordAsync(ByVal BytesRes() As Byte)
            ' Forwards with a Nothing userState, as the other short overloads do.
            Me.TransPasswordAsync(BytesRes, Nothing)
        End Sub
        
        ''' <summary>
        ''' Each operation has its own cached completion field, so a TransPassword reply is only
        ''' ever routed to TransPasswordCompleted and never to another operation's event.
        ''' </summary>
        Public Overloads Sub TransPasswordAsync(ByVal BytesRes() As Byte, ByVal userState As Object)
            If (Me.TransPasswordOperationCompleted Is Nothing) Then
                Me.TransPasswordOperationCompleted = AddressOf Me.OnTransPasswordOperationCompleted
            End If
            ' The callback passed here is the one cached above. When the exchange ends,
            ' OnTransPasswordOperationCompleted is called with the results, any error, and the
            ' userState.
            Me.InvokeAsync("TransPassword", New Object() {BytesRes}, Me.TransPasswordOperationCompleted, userState)
        End Sub
        
        Private Sub OnTransPasswordOperationCompleted(ByVal arg As Object)
            If (Not (Me.TransPasswordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' TransPasswordCompletedEventArgs receives the Results array, whose first element
                ' is the decoded byte reply.
                RaiseEvent TransPasswordCompleted(Me, New TransPasswordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as TransPassword: one base64 byte array in and one out. Only the operation
        ''' name string and the SOAP action distinguish the two, so swapping either one would
        ''' silently call the other server operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/ChangeTransPassword", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ChangeTransPassword(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Both the SOAP action and the request element name follow this string, which must
            ' stay identical to the method name.
            Dim results() As Object = Me.Invoke("ChangeTransPassword", New Object() {BytesRes})
            ' As with TransPassword, a Nothing result comes back as Nothing rather than as an
            ' empty array.
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub ChangeTransPasswordAsync(ByVal BytesRes() As Byte)
            Me.ChangeTransPasswordAsync(BytesRes, Nothing)
        End Sub
        
        Public Overloads Sub ChangeTransPasswordAsync(ByVal BytesRes() As Byte, ByVal userState As Object)
            ' Caches this operation's completion delegate on first use, as the other async methods
            ' do for their own operations.
            If (Me.ChangeTransPasswordOperationCompleted Is Nothing) Then
                Me.ChangeTransPasswordOperationCompleted = AddressOf Me.OnChangeTransPasswordOperationCompleted
            End If
            ' The argument array is built exactly as in the synchronous method, so both paths send
            ' an identical request body.
            Me.InvokeAsync("ChangeTransPassword", New Object() {BytesRes}, Me.ChangeTransPasswordOperationCompleted, userState)
        End Sub
        
        Private Sub OnChangeTransPasswordOperationCompleted(ByVal arg As Object)
            If (Not (Me.ChangeTransPasswordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' ChangeTransPasswordCompletedEventArgs carries the raw Results array, with the
                ' byte reply at index 0.
                RaiseEvent ChangeTransPasswordCompleted(Me, New ChangeTransPasswordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no parameters and returns nothing. It is not marked one-way, so Invoke still waits
        ''' for the HTTP response and still throws on a SOAP fault.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/ToMakeConnectionActive", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub ToMakeConnectionActive()
            ' New Object(-1) {} gives an array with upper bound -1, that is, zero elements, which
            ' matches the empty parameter list. Whatever Invoke returns is discarded.
            Me.Invoke("ToMakeConnectionActive", New Object(-1) {})
        End Sub
        
        Public Overloads Sub ToMakeConnectionActiveAsync()
            ' Forwards with a Nothing userState.
            Me.ToMakeConnectionActiveAsync(Nothing)
        End Sub
        
        Public Overloads Sub ToMakeConnectionActiveAsync(ByVal userState As Object)
            If (Me.ToMakeConnectionActiveOperationCompleted Is Nothing) Then
                Me.ToMakeConnectionActiveOperationCompleted = AddressOf Me.OnToMakeConnectionActiveOperationCompleted
            End If
            ' Passes the same empty argument array as the synchronous call.
            Me.InvokeAsync("ToMakeConnectionActive", New Object(-1) {}, Me.ToMakeConnectionActiveOperationCompleted, userState)
        End Sub
        
        Private Sub OnToMakeConnectionActiveOperationCompleted(ByVal arg As Object)
            If (Not (Me.ToMakeConnectionActiveCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' With no return value there are no Results to forward, so the plain
                ' AsyncCompletedEventArgs is raised with only the error, the cancellation flag and
                ' userState.
                RaiseEvent ToMakeConnectionActiveCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Six wrapped parameters. p_lLocalOrderID is a 32-bit Integer despite its l prefix,
        ''' p_iOrderRequesterType is a 16-bit Short, and p_OrdBytes travels as base64 text. The
        ''' reply is another opaque byte array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/OrderEntryRequestForCommWithReply", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OrderEntryRequestForCommWithReply(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The serializer writes the array elements against the declared parameters by
            ' position. Reordering the signature without reordering this array would put each
            ' value into the wrong element.
            Dim results() As Object = Me.Invoke("OrderEntryRequestForCommWithReply", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, p_iOrderRequesterType})
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub OrderEntryRequestForCommWithReplyAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short)
            ' Forwards all six arguments plus a Nothing userState to the full overload.
            Me.OrderEntryRequestForCommWithReplyAsync(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, p_iOrderRequesterType, Nothing)
        End Sub
        
        Public Overloads Sub OrderEntryRequestForCommWithReplyAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal userState As Object)
            If (Me.OrderEntryRequestForCommWithReplyOperationCompleted Is Nothing) Then
                Me.OrderEntryRequestForCommWithReplyOperationCompleted = AddressOf Me.OnOrderEntryRequestForCommWithReplyOperationCompleted
            End If
            ' The argument array must list the same six values in the same order as the
            ' synchronous method.
            Me.InvokeAsync("OrderEntryRequestForCommWithReply", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, p_iOrderRequesterType}, Me.OrderEntryRequestForCommWithReplyOperationCompleted, userState)
        End Sub
        
        Private Sub OnOrderEntryRequestForCommWithReplyOperationCompleted(ByVal arg As Object)
            If (Not (Me.OrderEntryRequestForCommWithReplyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' OrderEntryRequestForCommWithReplyCompletedEventArgs receives the Results array,
                ' whose first element is the byte reply.
                RaiseEvent OrderEntryRequestForCommWithReplyCompleted(Me, New OrderEntryRequestForCommWithReplyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same as OrderEntryRequestForCommWithReply but without p_iOrderRequesterType. It is a
        ''' separately named operation rather than an overload, because Invoke and InvokeAsync look
        ''' each operation up by its name string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/OrderEntryRequestForCommWithReplyNew", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OrderEntryRequestForCommWithReplyNew(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Five values in declared order. The request element and the SOAP action both come
            ' from the name OrderEntryRequestForCommWithReplyNew.
            Dim results() As Object = Me.Invoke("OrderEntryRequestForCommWithReplyNew", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd})
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub OrderEntryRequestForCommWithReplyNewAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean)
            Me.OrderEntryRequestForCommWithReplyNewAsync(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, Nothing)
        End Sub
        
        Public Overloads Sub OrderEntryRequestForCommWithReplyNewAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal userState As Object)
            If (Me.OrderEntryRequestForCommWithReplyNewOperationCompleted Is Nothing) Then
                Me.OrderEntryRequestForCommWithReplyNewOperationCompleted = AddressOf Me.OnOrderEntryRequestForCommWithReplyNewOperationCompleted
            End If
            ' Uses its own cached callback field, separate from the older operation, so replies
            ' from the two variants reach different events.
            Me.InvokeAsync("OrderEntryRequestForCommWithReplyNew", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd}, Me.OrderEntryRequestForCommWithReplyNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnOrderEntryRequestForCommWithReplyNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.OrderEntryRequestForCommWithReplyNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent OrderEntryRequestForCommWithReplyNewCompleted(Me, New OrderEntryRequestForCommWithReplyNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' p_BussType is a Char. XmlSerializer writes a Char as its numeric UTF-16 code, so 'E'
        ''' travels as 69, and the service has to read it in that form.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/GetClientProfileDetail", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetClientProfileDetail(ByVal p_sClientCode As String, ByVal p_BussType As Char) As System.Data.DataSet
            ' Two wrapped parameters, the client code string and the numeric char code.
            Dim results() As Object = Me.Invoke("GetClientProfileDetail", New Object() {p_sClientCode, p_BussType})
            ' The DataSet is rebuilt from the schema and data contained in the reply, so its
            ' tables and columns depend entirely on what the server sends. If results(0) is
            ' Nothing, Nothing is returned.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetClientProfileDetailAsync(ByVal p_sClientCode As String, ByVal p_BussType As Char)
            Me.GetClientProfileDetailAsync(p_sClientCode, p_BussType, Nothing)
        End Sub
        
        Public Overloads Sub GetClientProfileDetailAsync(ByVal p_sClientCode As String, ByVal p_BussType As Char, ByVal userState As Object)
            If (Me.GetClientProfileDetailOperationCompleted Is Nothing) Then
                Me.GetClientProfileDetailOperationCompleted = AddressOf Me.OnGetClientProfileDetailOperationCompleted
            End If
            ' Sends the same two-element array as the synchronous call. The DataSet arrives later
            ' inside the typed completion args.
            Me.InvokeAsync("GetClientProfileDetail", New Object() {p_sClientCode, p_BussType}, Me.GetClientProfileDetailOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetClientProfileDetailOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetClientProfileDetailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetClientProfileDetailCompleted(Me, New GetClientProfileDetailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends thirteen values as wrapped child elements in declared order. p_MkrDt is sent as an
        ''' xs:dateTime. p_BussType is sent as a numeric char code, as in GetClientProfileDetail.
        ''' The old and new values are both passed as strings, whatever the type of the column.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/UpdateClientProfileDetails", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateClientProfileDetails(ByVal p_TableName As String, ByVal p_ClientID As String, ByVal p_ColumnName As String, ByVal p_OldValue As String, ByVal p_NewValue As String, ByVal p_LocalPCName As String, ByVal p_LocalIPAddress As String, ByVal p_LocalMACAddress As String, ByVal p_AppInProductVersion As String, ByVal p_UserId As String, ByVal p_MkrId As String, ByVal p_MkrDt As Date, ByVal p_BussType As Char) As Boolean
            ' The thirteen arguments are listed in declaration order. Adding a parameter to the
            ' signature without inserting it at the same position here would shift every later
            ' value into the wrong element.
            Dim results() As Object = Me.Invoke("UpdateClientProfileDetails", New Object() {p_TableName, p_ClientID, p_ColumnName, p_OldValue, p_NewValue, p_LocalPCName, p_LocalIPAddress, p_LocalMACAddress, p_AppInProductVersion, p_UserId, p_MkrId, p_MkrDt, p_BussType})
            ' With Option Strict Off, a Nothing in results(0) converts to False, so an absent
            ' value reads the same as an explicit False.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub UpdateClientProfileDetailsAsync(ByVal p_TableName As String, ByVal p_ClientID As String, ByVal p_ColumnName As String, ByVal p_OldValue As String, ByVal p_NewValue As String, ByVal p_LocalPCName As String, ByVal p_LocalIPAddress As String, ByVal p_LocalMACAddress As String, ByVal p_AppInProductVersion As String, ByVal p_UserId As String, ByVal p_MkrId As String, ByVal p_MkrDt As Date, ByVal p_BussType As Char)
            ' Forwards all thirteen arguments plus a Nothing userState, keeping the same order.
            Me.UpdateClientProfileDetailsAsync(p_TableName, p_ClientID, p_ColumnName, p_OldValue, p_NewValue, p_LocalPCName, p_LocalIPAddress, p_LocalMACAddress, p_AppInProductVersion, p_UserId, p_MkrId, p_MkrDt, p_BussType, Nothing)
        End Sub
        
        Public Overloads Sub UpdateClientProfileDetailsAsync(ByVal p_TableName As String, ByVal p_ClientID As String, ByVal p_ColumnName As String, ByVal p_OldValue As String, ByVal p_NewValue As String, ByVal p_LocalPCName As String, ByVal p_LocalIPAddress As String, ByVal p_LocalMACAddress As String, ByVal p_AppInProductVersion As String, ByVal p_UserId As String, ByVal p_MkrId As String, ByVal p_MkrDt As Date, ByVal p_BussType As Char, ByVal userState As Object)
            If (Me.UpdateClientProfileDetailsOperationCompleted Is Nothing) Then
                Me.UpdateClientProfileDetailsOperationCompleted = AddressOf Me.OnUpdateClientProfileDetailsOperationCompleted
            End If
            ' The argument array repeats the thirteen values in the same order as the synchronous
            ' method. Any change to one must be mirrored in the other.
            Me.InvokeAsync("UpdateClientProfileDetails", New Object() {p_TableName, p_ClientID, p_ColumnName, p_OldValue, p_NewValue, p_LocalPCName, p_LocalIPAddress, p_LocalMACAddress, p_AppInProductVersion, p_UserId, p_MkrId, p_MkrDt, p_BussType}, Me.UpdateClientProfileDetailsOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateClientProfileDetailsOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateClientProfileDetailsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' UpdateClientProfileDetailsCompletedEventArgs receives the Results array, whose
                ' first element is the Boolean outcome.
                RaiseEvent UpdateClientProfileDetailsCompleted(Me, New UpdateClientProfileDetailsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Adds IsWebTTOrder, a Byte, so only values from 0 to 255 can be sent. The serializer
        ''' writes it as xs:unsignedByte.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/OrderEntryRequestWithReplyNew", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OrderEntryRequestWithReplyNew(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Seven values in declared order, with IsWebTTOrder last.
            Dim results() As Object = Me.Invoke("OrderEntryRequestWithReplyNew", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder})
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub OrderEntryRequestWithReplyNewAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte)
            Me.OrderEntryRequestWithReplyNewAsync(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, Nothing)
        End Sub
        
        Public Overloads Sub OrderEntryRequestWithReplyNewAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal userState As Object)
            If (Me.OrderEntryRequestWithReplyNewOperationCompleted Is Nothing) Then
                Me.OrderEntryRequestWithReplyNewOperationCompleted = AddressOf Me.OnOrderEntryRequestWithReplyNewOperationCompleted
            End If
            ' Same seven-value array as the synchronous call, so both paths produce an identical
            ' request.
            Me.InvokeAsync("OrderEntryRequestWithReplyNew", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder}, Me.OrderEntryRequestWithReplyNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnOrderEntryRequestWithReplyNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.OrderEntryRequestWithReplyNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent OrderEntryRequestWithReplyNewCompleted(Me, New OrderEntryRequestWithReplyNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the parameters of OrderEntryRequestWithReplyNew except p_sLocalIP. The array below
        ''' therefore has six elements, not seven.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/PlaceOrder", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlaceOrder(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Puts p_bPropriteryOrd directly after p_OrdBytes, because no local IP element sits
            ' between them in this operation.
            Dim results() As Object = Me.Invoke("PlaceOrder", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder})
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub PlaceOrderAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte)
            Me.PlaceOrderAsync(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, Nothing)
        End Sub
        
        Public Overloads Sub PlaceOrderAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal userState As Object)
            If (Me.PlaceOrderOperationCompleted Is Nothing) Then
                Me.PlaceOrderOperationCompleted = AddressOf Me.OnPlaceOrderOperationCompleted
            End If
            ' Same six-value array as the synchronous PlaceOrder, ending with IsWebTTOrder.
            Me.InvokeAsync("PlaceOrder", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder}, Me.PlaceOrderOperationCompleted, userState)
        End Sub
        
        Private Sub OnPlaceOrderOperationCompleted(ByVal arg As Object)
            If (Not (Me.PlaceOrderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PlaceOrderCompleted(Me, New PlaceOrderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Extends PlaceOrder with p_ClientPublicIP as the final wrapped element. The return value
        ''' is still a base64 byte array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/PlaceOrderNew", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlaceOrderNew(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal p_ClientPublicIP As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' p_ClientPublicIP comes after IsWebTTOrder, matching the parameter order declared
            ' above.
            Dim results() As Object = Me.Invoke("PlaceOrderNew", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP})
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub PlaceOrderNewAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal p_ClientPublicIP As String)
            Me.PlaceOrderNewAsync(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP, Nothing)
        End Sub
        
        Public Overloads Sub PlaceOrderNewAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal p_ClientPublicIP As String, ByVal userState As Object)
            If (Me.PlaceOrderNewOperationCompleted Is Nothing) Then
                Me.PlaceOrderNewOperationCompleted = AddressOf Me.OnPlaceOrderNewOperationCompleted
            End If
            ' The argument array mirrors the synchronous PlaceOrderNew exactly, with the public IP
            ' last.
            Me.InvokeAsync("PlaceOrderNew", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP}, Me.PlaceOrderNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnPlaceOrderNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.PlaceOrderNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' PlaceOrderNewCompletedEventArgs receives the Results array, whose first element
                ' is the byte reply.
                RaiseEvent PlaceOrderNewCompleted(Me, New PlaceOrderNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the same seven parameters as PlaceOrderNew, but its return is typed as XmlElement.
        ''' The serializer therefore hands back the response content as an XML node instead of
        ''' mapping it onto a typed object.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/PlaceOrderNewSpread", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlaceOrderNewSpread(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal p_ClientPublicIP As String) As System.Xml.XmlElement
            ' The argument array matches PlaceOrderNew position for position, and only the
            ' operation name string differs.
            Dim results() As Object = Me.Invoke("PlaceOrderNewSpread", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, p_ClientPublicIP})
            ' If results(0) is Nothing, the cast yields Nothing. Otherwise callers must walk the
            ' element's child nodes themselves, since nothing here checks its structure.
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
    End Class
    
End Namespace
