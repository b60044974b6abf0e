' Client-side SOAP proxy calls for a trade service. Each remote operation has a blocking function
' that passes its arguments to Invoke and casts the first returned value. Most operations also
' have a pair of Async overloads that start the same call through InvokeAsync and report back
' through a Completed event. Both paths find the SOAP settings by the operation name string, which
' matches the attributed blocking method, so that method's attributes also govern the wire format
' of the async call. Each attributed method sends the SecuredHeaderValue member as a SOAP header,
' so that member must hold the header before a call for it to be sent. Each async operation stores
' its callback delegate in a field on first use, and its event's hidden backing field shows
' whether any handler is listening.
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
        ''' Callback for a finished asynchronous LoginForMobile call. The SOAP client passes it the
        ''' completion data as Object, and this method turns that data into the typed event argument
        ''' for LoginForMobileCompleted.
        ''' </summary>
        Private Sub OnLoginForMobileOperationCompleted(ByVal arg As Object)
            ' LoginForMobileCompletedEvent is the backing field Visual Basic creates for the
            ' LoginForMobileCompleted event. It is Nothing while no handler is attached, and in
            ' that case the finished call's result or error is dropped without notice.
            If (Not (Me.LoginForMobileCompletedEvent) Is Nothing) Then
                ' The callback delegate takes a plain Object, so the argument is cast back to the
                ' InvokeCompletedEventArgs that InvokeAsync supplies.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes on the raw Results array with Error, Cancelled and UserState. On a failed
                ' call, Error carries the exception the blocking call would have thrown, so
                ' handlers must check it instead of relying on a try block. UserState is the
                ' object given when the call started.
                RaiseEvent LoginForMobileCompleted(Me, New LoginForMobileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/HoCallsForMobile", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HoCallsForMobile() As String
            ' Invoke uses this name to find the attributed method's SOAP settings. It sends an
            ' empty wrapped request element because there are no arguments, then blocks until the
            ' reply arrives. A SOAP fault comes back as a thrown SoapException, not as a value.
            Dim results() As Object = Me.Invoke("HoCallsForMobile", New Object(-1) {})
            ' Element 0 of the results array holds the operation's return value, already
            ' deserialized as a String, so the CType only casts the reference.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub HoCallsForMobileAsync()
            ' Passing Nothing as the user state means handlers cannot tell this call apart by
            ' UserState from other running HoCallsForMobile calls. It also cannot be singled out
            ' for cancellation, because CancelAsync takes a user state.
            Me.HoCallsForMobileAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub HoCallsForMobileAsync(ByVal userState As Object)
            ' The completion delegate is built only on the first async call and kept in this
            ' field, so later calls reuse the same callback instead of creating a new one each
            ' time.
            If (Me.HoCallsForMobileOperationCompleted Is Nothing) Then
                Me.HoCallsForMobileOperationCompleted = AddressOf Me.OnHoCallsForMobileOperationCompleted
            End If
            ' InvokeAsync returns at once, and the request runs in the background. When it
            ' finishes, the cached callback is posted through the synchronization context captured
            ' when the call started. A call started on a UI thread therefore completes on that
            ' thread.
            Me.InvokeAsync("HoCallsForMobile", New Object(-1) {}, Me.HoCallsForMobileOperationCompleted, userState)
        End Sub
        
        Private Sub OnHoCallsForMobileOperationCompleted(ByVal arg As Object)
            ' When no HoCallsForMobileCompleted handler is attached, the reply is discarded. A
            ' handler must be attached before HoCallsForMobileAsync is called, or it may miss the
            ' completion.
            If (Not (Me.HoCallsForMobileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed HoCallsForMobileCompletedEventArgs receives the untouched Results
                ' array, so the reply string is still boxed as element 0 when it gets there.
                RaiseEvent HoCallsForMobileCompleted(Me, New HoCallsForMobileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/ValidateMobileClient", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ValidateMobileClient(ByVal p_sClientCode As String, ByVal p_lMobileNo As Long) As Short
            ' The mobile number is sent as a 64-bit Long written as plain digits, so any leading
            ' zeros from text input are not carried. Invoke pairs array entries with the
            ' attributed method's parameters by position, so the order here must match the
            ' signature.
            Dim results() As Object = Me.Invoke("ValidateMobileClient", New Object() {p_sClientCode, p_lMobileNo})
            ' The service returns a Short. Element 0 is that value boxed, and the CType unboxes it
            ' back to Short.
            Return CType(results(0),Short)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ValidateMobileClientAsync(ByVal p_sClientCode As String, ByVal p_lMobileNo As Long)
            ' Convenience overload that starts the call with no user state. Completion still
            ' arrives through ValidateMobileClientCompleted.
            Me.ValidateMobileClientAsync(p_sClientCode, p_lMobileNo, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ValidateMobileClientAsync(ByVal p_sClientCode As String, ByVal p_lMobileNo As Long, ByVal userState As Object)
            ' Each operation has its own callback field and its own On…Completed method. This
            ' keeps a ValidateMobileClient completion from raising another operation's event.
            If (Me.ValidateMobileClientOperationCompleted Is Nothing) Then
                Me.ValidateMobileClientOperationCompleted = AddressOf Me.OnValidateMobileClientOperationCompleted
            End If
            ' The operation name string, not this method's name, decides whose SOAP attributes are
            ' used. Here it is the blocking ValidateMobileClient, so both paths send identical
            ' requests.
            Me.InvokeAsync("ValidateMobileClient", New Object() {p_sClientCode, p_lMobileNo}, Me.ValidateMobileClientOperationCompleted, userState)
        End Sub
        
        Private Sub OnValidateMobileClientOperationCompleted(ByVal arg As Object)
            ' Same guard as the other completions: with no ValidateMobileClientCompleted handler
            ' attached, the Short reply and any error are lost.
            If (Not (Me.ValidateMobileClientCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ValidateMobileClientCompleted(Me, New ValidateMobileClientCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/TransPassword", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TransPassword(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The byte array is written into the request as base64 text, as the base64Binary data
            ' type on the parameter requires, and the reply is decoded from base64 into a new
            ' array. For example, the three bytes 1, 2, 3 travel as the four characters AQID.
            Dim results() As Object = Me.Invoke("TransPassword", New Object() {BytesRes})
            ' Element 0 is already a Byte array after deserialization, so the CType only casts the
            ' reference. The array comes from the reply, not from BytesRes.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub TransPasswordAsync(ByVal BytesRes() As Byte)
            ' Starts TransPassword with no user state. Its result reaches handlers only through
            ' TransPasswordCompleted.
            Me.TransPasswordAsync(BytesRes, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub TransPasswordAsync(ByVal BytesRes() As Byte, ByVal userState As Object)
            ' The delegate is created lazily here because the field starts as Nothing. Without
            ' this step, InvokeAsync would be handed a Nothing callback and no completion event
            ' would be raised.
            If (Me.TransPasswordOperationCompleted Is Nothing) Then
                Me.TransPasswordOperationCompleted = AddressOf Me.OnTransPasswordOperationCompleted
            End If
            ' The byte array is passed through as is inside a one-element argument array. Its
            ' base64 encoding happens inside the SOAP client, as in the blocking call.
            Me.InvokeAsync("TransPassword", New Object() {BytesRes}, Me.TransPasswordOperationCompleted, userState)
        End Sub
        
        Private Sub OnTransPasswordOperationCompleted(ByVal arg As Object)
            ' If TransPasswordCompleted has no handler, the returned bytes and any error are
            ' discarded at this point.
            If (Not (Me.TransPasswordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers get the raw results array through TransPasswordCompletedEventArgs. A
                ' cancelled call shows up through the Cancelled flag, not as an exception.
                RaiseEvent TransPasswordCompleted(Me, New TransPasswordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/ChangeTransPassword", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ChangeTransPassword(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Same byte-in, byte-out shape as TransPassword, but with its own SOAP action,
            ' ChangeTransPassword, so the service handles it as a separate operation. The two are
            ' not interchangeable even though their signatures match.
            Dim results() As Object = Me.Invoke("ChangeTransPassword", New Object() {BytesRes})
            ' Element 0 holds the decoded reply bytes. A Nothing entry here would pass through the
            ' CType unchanged.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub ChangeTransPasswordAsync(ByVal BytesRes() As Byte)
            ' Starts ChangeTransPassword without a user state, so its completion cannot be matched
            ' to this call by UserState.
            Me.ChangeTransPasswordAsync(BytesRes, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ChangeTransPasswordAsync(ByVal BytesRes() As Byte, ByVal userState As Object)
            ' The callback for ChangeTransPassword is cached separately from TransPassword's, even
            ' though both carry bytes. This keeps the two completion events apart.
            If (Me.ChangeTransPasswordOperationCompleted Is Nothing) Then
                Me.ChangeTransPasswordOperationCompleted = AddressOf Me.OnChangeTransPasswordOperationCompleted
            End If
            ' The argument array has one entry, the byte array, in the same position as in the
            ' blocking call.
            Me.InvokeAsync("ChangeTransPassword", New Object() {BytesRes}, Me.ChangeTransPasswordOperationCompleted, userState)
        End Sub
        
        Private Sub OnChangeTransPasswordOperationCompleted(ByVal arg As Object)
            If (Not (Me.ChangeTransPasswordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the completion data in ChangeTransPasswordCompletedEventArgs. Error,
                ' Cancelled and UserState are forwarded unchanged.
                RaiseEvent ChangeTransPasswordCompleted(Me, New ChangeTransPasswordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/ToMakeConnectionActive", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub ToMakeConnectionActive()
            ' The operation returns nothing, so Invoke's results are ignored. Returning normally
            ' only means no SOAP fault or transport error was thrown.
            Me.Invoke("ToMakeConnectionActive", New Object(-1) {})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ToMakeConnectionActiveAsync()
            ' Starts the no-argument ToMakeConnectionActive call asynchronously with no user
            ' state.
            Me.ToMakeConnectionActiveAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ToMakeConnectionActiveAsync(ByVal userState As Object)
            ' This callback field starts as Nothing and is filled on the first
            ' ToMakeConnectionActiveAsync call. The same delegate is reused after that.
            If (Me.ToMakeConnectionActiveOperationCompleted Is Nothing) Then
                Me.ToMakeConnectionActiveOperationCompleted = AddressOf Me.OnToMakeConnectionActiveOperationCompleted
            End If
            ' An empty argument array, matching the parameterless blocking method.
            Me.InvokeAsync("ToMakeConnectionActive", New Object(-1) {}, Me.ToMakeConnectionActiveOperationCompleted, userState)
        End Sub
        
        Private Sub OnToMakeConnectionActiveOperationCompleted(ByVal arg As Object)
            ' With no ToMakeConnectionActiveCompleted handler, a failed call goes unnoticed,
            ' because its error exists only in the completion data.
            If (Not (Me.ToMakeConnectionActiveCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Because there is no return value, the plain AsyncCompletedEventArgs is used and
                ' invokeArgs.Results is not forwarded. Handlers see only Error, Cancelled and
                ' UserState.
                RaiseEvent ToMakeConnectionActiveCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/OrderEntryRequestForCommWithReply", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OrderEntryRequestForCommWithReply(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Six arguments go in this order: the client code, the local order ID as a 32-bit
            ' Integer, the order bytes as base64, the local IP string, the Boolean
            ' p_bPropriteryOrd and the Short requester type. Reordering the array without matching
            ' the attributed signature would put values into the wrong parameter elements.
            Dim results() As Object = Me.Invoke("OrderEntryRequestForCommWithReply", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, p_iOrderRequesterType})
            ' The reply is a byte array decoded from base64 and returned as element 0.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub OrderEntryRequestForCommWithReplyAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short)
            ' Forwards all six order arguments with Nothing as the user state.
            Me.OrderEntryRequestForCommWithReplyAsync(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, p_iOrderRequesterType, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub OrderEntryRequestForCommWithReplyAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal userState As Object)
            ' The callback is created on first use and kept for later
            ' OrderEntryRequestForCommWithReply calls.
            If (Me.OrderEntryRequestForCommWithReplyOperationCompleted Is Nothing) Then
                Me.OrderEntryRequestForCommWithReplyOperationCompleted = AddressOf Me.OnOrderEntryRequestForCommWithReplyOperationCompleted
            End If
            ' Same argument order as the blocking call. The name string selects that method's SOAP
            ' action and header.
            Me.InvokeAsync("OrderEntryRequestForCommWithReply", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, p_iOrderRequesterType}, Me.OrderEntryRequestForCommWithReplyOperationCompleted, userState)
        End Sub
        
        Private Sub OnOrderEntryRequestForCommWithReplyOperationCompleted(ByVal arg As Object)
            ' Without an OrderEntryRequestForCommWithReplyCompleted handler, the reply bytes of an
            ' async order call are discarded here.
            If (Not (Me.OrderEntryRequestForCommWithReplyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The results array is passed unchanged, so handlers read the reply bytes from it
                ' as the blocking call does.
                RaiseEvent OrderEntryRequestForCommWithReplyCompleted(Me, New OrderEntryRequestForCommWithReplyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/OrderEntryRequestForCommWithReplyNew", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OrderEntryRequestForCommWithReplyNew(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Differs from OrderEntryRequestForCommWithReply only in having no requester-type
            ' Short. The request carries five parameter elements under its own SOAP action.
            Dim results() As Object = Me.Invoke("OrderEntryRequestForCommWithReplyNew", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd})
            ' Element 0 holds the reply bytes, decoded from base64.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub OrderEntryRequestForCommWithReplyNewAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean)
            ' Starts the five-argument order call without a user state.
            Me.OrderEntryRequestForCommWithReplyNewAsync(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub OrderEntryRequestForCommWithReplyNewAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal userState As Object)
            ' This operation has its own cached callback, separate from the six-argument
            ' variant's, so their completions raise different events.
            If (Me.OrderEntryRequestForCommWithReplyNewOperationCompleted Is Nothing) Then
                Me.OrderEntryRequestForCommWithReplyNewOperationCompleted = AddressOf Me.OnOrderEntryRequestForCommWithReplyNewOperationCompleted
            End If
            ' Five arguments, in the same order as the blocking
            ' OrderEntryRequestForCommWithReplyNew.
            Me.InvokeAsync("OrderEntryRequestForCommWithReplyNew", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd}, Me.OrderEntryRequestForCommWithReplyNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnOrderEntryRequestForCommWithReplyNewOperationCompleted(ByVal arg As Object)
            ' With no OrderEntryRequestForCommWithReplyNewCompleted handler, the result is
            ' dropped.
            If (Not (Me.OrderEntryRequestForCommWithReplyNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the results, error, cancellation flag and user state in the typed event
                ' argument.
                RaiseEvent OrderEntryRequestForCommWithReplyNewCompleted(Me, New OrderEntryRequestForCommWithReplyNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/GetClientProfileDetail", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetClientProfileDetail(ByVal p_sClientCode As String, ByVal p_BussType As Char) As System.Data.DataSet
            ' The XML serializer writes the Char p_BussType as its numeric character code, not as
            ' a letter. For example, 'E' goes out as 69.
            Dim results() As Object = Me.Invoke("GetClientProfileDetail", New Object() {p_sClientCode, p_BussType})
            ' Element 0 is a DataSet the serializer rebuilt from the schema and data in the
            ' response. The CType only casts the reference.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetClientProfileDetailAsync(ByVal p_sClientCode As String, ByVal p_BussType As Char)
            ' Starts GetClientProfileDetail with no user state.
            Me.GetClientProfileDetailAsync(p_sClientCode, p_BussType, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetClientProfileDetailAsync(ByVal p_sClientCode As String, ByVal p_BussType As Char, ByVal userState As Object)
            ' The callback is created on the first async call and reused after that.
            If (Me.GetClientProfileDetailOperationCompleted Is Nothing) Then
                Me.GetClientProfileDetailOperationCompleted = AddressOf Me.OnGetClientProfileDetailOperationCompleted
            End If
            ' The client code and the Char business type, in the blocking method's order.
            Me.InvokeAsync("GetClientProfileDetail", New Object() {p_sClientCode, p_BussType}, Me.GetClientProfileDetailOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetClientProfileDetailOperationCompleted(ByVal arg As Object)
            ' Without a GetClientProfileDetailCompleted handler, the returned DataSet is
            ' discarded.
            If (Not (Me.GetClientProfileDetailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The DataSet stays inside the raw results array handed to
                ' GetClientProfileDetailCompletedEventArgs.
                RaiseEvent GetClientProfileDetailCompleted(Me, New GetClientProfileDetailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/UpdateContractType", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateContractType(ByVal p_sClientCode As String, ByVal p_ContractType As Char, ByVal p_ClientIP As String) As String
            ' p_ContractType is a Char and goes out as its numeric code, like p_BussType. The
            ' client IP is sent as the third string.
            Dim results() As Object = Me.Invoke("UpdateContractType", New Object() {p_sClientCode, p_ContractType, p_ClientIP})
            ' The reply is a String whose content is defined by the service. Element 0 is cast to
            ' it.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateContractTypeAsync(ByVal p_sClientCode As String, ByVal p_ContractType As Char, ByVal p_ClientIP As String)
            ' Forwards the three arguments with Nothing as the user state.
            Me.UpdateContractTypeAsync(p_sClientCode, p_ContractType, p_ClientIP, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateContractTypeAsync(ByVal p_sClientCode As String, ByVal p_ContractType As Char, ByVal p_ClientIP As String, ByVal userState As Object)
            ' The callback is cached on first use for UpdateContractType completions.
            If (Me.UpdateContractTypeOperationCompleted Is Nothing) Then
                Me.UpdateContractTypeOperationCompleted = AddressOf Me.OnUpdateContractTypeOperationCompleted
            End If
            ' The argument order (client code, contract type, client IP) must match the blocking
            ' method.
            Me.InvokeAsync("UpdateContractType", New Object() {p_sClientCode, p_ContractType, p_ClientIP}, Me.UpdateContractTypeOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateContractTypeOperationCompleted(ByVal arg As Object)
            ' With no UpdateContractTypeCompleted handler, the reply string and any error are
            ' lost.
            If (Not (Me.UpdateContractTypeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateContractTypeCompleted(Me, New UpdateContractTypeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/UpdateClientProfileDetails", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateClientProfileDetails(ByVal p_TableName As String, ByVal p_ClientID As String, ByVal p_ColumnName As String, ByVal p_OldValue As String, ByVal p_NewValue As String, ByVal p_LocalPCName As String, ByVal p_LocalIPAddress As String, ByVal p_LocalMACAddress As String, ByVal p_AppInProductVersion As String, ByVal p_UserId As String, ByVal p_MkrId As String, ByVal p_MkrDt As Date, ByVal p_BussType As Char) As Boolean
            ' Thirteen positional arguments: table, client ID, column, old and new value, local PC
            ' name, IP and MAC address, p_AppInProductVersion, p_UserId, p_MkrId, p_MkrDt as a
            ' Date sent as an xs:dateTime, and p_BussType as a Char code. Swapping two of the many
            ' strings still compiles but sends each under the wrong element.
            Dim results() As Object = Me.Invoke("UpdateClientProfileDetails", New Object() {p_TableName, p_ClientID, p_ColumnName, p_OldValue, p_NewValue, p_LocalPCName, p_LocalIPAddress, p_LocalMACAddress, p_AppInProductVersion, p_UserId, p_MkrId, p_MkrDt, p_BussType})
            ' The reply is a Boolean. Element 0 is boxed and the CType unboxes it.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateClientProfileDetailsAsync(ByVal p_TableName As String, ByVal p_ClientID As String, ByVal p_ColumnName As String, ByVal p_OldValue As String, ByVal p_NewValue As String, ByVal p_LocalPCName As String, ByVal p_LocalIPAddress As String, ByVal p_LocalMACAddress As String, ByVal p_AppInProductVersion As String, ByVal p_UserId As String, ByVal p_MkrId As String, ByVal p_MkrDt As Date, ByVal p_BussType As Char)
            ' Forwards all thirteen arguments unchanged with no user state.
            Me.UpdateClientProfileDetailsAsync(p_TableName, p_ClientID, p_ColumnName, p_OldValue, p_NewValue, p_LocalPCName, p_LocalIPAddress, p_LocalMACAddress, p_AppInProductVersion, p_UserId, p_MkrId, p_MkrDt, p_BussType, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateClientProfileDetailsAsync(ByVal p_TableName As String, ByVal p_ClientID As String, ByVal p_ColumnName As String, ByVal p_OldValue As String, ByVal p_NewValue As String, ByVal p_LocalPCName As String, ByVal p_LocalIPAddress As String, ByVal p_LocalMACAddress As String, ByVal p_AppInProductVersion As String, ByVal p_UserId As String, ByVal p_MkrId As String, ByVal p_MkrDt As Date, ByVal p_BussType As Char, ByVal userState As Object)
            ' The completion delegate for UpdateClientProfileDetails is created only once.
            If (Me.UpdateClientProfileDetailsOperationCompleted Is Nothing) Then
                Me.UpdateClientProfileDetailsOperationCompleted = AddressOf Me.OnUpdateClientProfileDetailsOperationCompleted
            End If
            ' The same thirteen values in the same order as the blocking call, since Invoke and
            ' InvokeAsync share that method's parameter mapping.
            Me.InvokeAsync("UpdateClientProfileDetails", New Object() {p_TableName, p_ClientID, p_ColumnName, p_OldValue, p_NewValue, p_LocalPCName, p_LocalIPAddress, p_LocalMACAddress, p_AppInProductVersion, p_UserId, p_MkrId, p_MkrDt, p_BussType}, Me.UpdateClientProfileDetailsOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateClientProfileDetailsOperationCompleted(ByVal arg As Object)
            ' With no UpdateClientProfileDetailsCompleted handler, the Boolean outcome is not
            ' reported.
            If (Not (Me.UpdateClientProfileDetailsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateClientProfileDetailsCompleted(Me, New UpdateClientProfileDetailsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/VerifyClientDuplicateInfo", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function VerifyClientDuplicateInfo(ByVal ClientCode As String, ByVal ColumnName As String, ByVal NewValue As String, ByVal p_BussType As Char) As System.Xml.XmlElement
            ' Returns the reply as a raw XmlElement instead of a typed object, so callers must
            ' walk its child nodes themselves. The three strings go out as text and p_BussType as
            ' a Char code.
            Dim results() As Object = Me.Invoke("VerifyClientDuplicateInfo", New Object() {ClientCode, ColumnName, NewValue, p_BussType})
            ' Element 0 is the XmlElement holding the response content. The CType only casts the
            ' reference.
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        '''<remarks/>
        Public Overloads Sub VerifyClientDuplicateInfoAsync(ByVal ClientCode As String, ByVal ColumnName As String, ByVal NewValue As String, ByVal p_BussType As Char)
            ' Starts VerifyClientDuplicateInfo with no user state.
            Me.VerifyClientDuplicateInfoAsync(ClientCode, ColumnName, NewValue, p_BussType, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub VerifyClientDuplicateInfoAsync(ByVal ClientCode As String, ByVal ColumnName As String, ByVal NewValue As String, ByVal p_BussType As Char, ByVal userState As Object)
            ' The callback is cached on first use, as for the other operations.
            If (Me.VerifyClientDuplicateInfoOperationCompleted Is Nothing) Then
                Me.VerifyClientDuplicateInfoOperationCompleted = AddressOf Me.OnVerifyClientDuplicateInfoOperationCompleted
            End If
            ' Four arguments, in the blocking method's order.
            Me.InvokeAsync("VerifyClientDuplicateInfo", New Object() {ClientCode, ColumnName, NewValue, p_BussType}, Me.VerifyClientDuplicateInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnVerifyClientDuplicateInfoOperationCompleted(ByVal arg As Object)
            ' Without a VerifyClientDuplicateInfoCompleted handler, the returned XmlElement is
            ' dropped.
            If (Not (Me.VerifyClientDuplicateInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent VerifyClientDuplicateInfoCompleted(Me, New VerifyClientDuplicateInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/OrderEntryRequestWithReplyNew", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OrderEntryRequestWithReplyNew(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Seven arguments. They follow OrderEntryRequestForCommWithReply's order, then add
            ' IsWebTTOrder, a Byte sent as an unsigned number from 0 to 255.
            Dim results() As Object = Me.Invoke("OrderEntryRequestWithReplyNew", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder})
            ' The reply bytes come back base64-decoded in element 0.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub OrderEntryRequestWithReplyNewAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte)
            ' Forwards all seven order arguments with Nothing as the user state.
            Me.OrderEntryRequestWithReplyNewAsync(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub OrderEntryRequestWithReplyNewAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte, ByVal userState As Object)
            ' This seven-argument order call has its own cached callback, separate from the other
            ' order variants.
            If (Me.OrderEntryRequestWithReplyNewOperationCompleted Is Nothing) Then
                Me.OrderEntryRequestWithReplyNewOperationCompleted = AddressOf Me.OnOrderEntryRequestWithReplyNewOperationCompleted
            End If
            ' The argument order must match the blocking OrderEntryRequestWithReplyNew, including
            ' IsWebTTOrder in the last position.
            Me.InvokeAsync("OrderEntryRequestWithReplyNew", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder}, Me.OrderEntryRequestWithReplyNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnOrderEntryRequestWithReplyNewOperationCompleted(ByVal arg As Object)
            ' With no OrderEntryRequestWithReplyNewCompleted handler, the reply bytes are
            ' discarded.
            If (Not (Me.OrderEntryRequestWithReplyNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent OrderEntryRequestWithReplyNewCompleted(Me, New OrderEntryRequestWithReplyNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/PlaceOrder", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlaceOrder(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal IsWebTTOrder As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Like OrderEntryRequestWithReplyNew, but without the local IP string, so six
            ' arguments are sent under the PlaceOrder SOAP action. The position of each value must
            ' still match this method's signature.
            Dim results() As Object = Me.Invoke("PlaceOrder", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_bPropriteryOrd, p_iOrderRequesterType, IsWebTTOrder})
            ' Element 0 holds the decoded reply bytes for the placed order.
            Return CType(results(0),Byte())
        End Function
        
    End Class
    
End Namespace
