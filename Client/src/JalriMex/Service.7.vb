' Wraps remote SOAP operations as methods on a client proxy. Most operations have three parts: a
' synchronous function that calls Invoke and casts the first result, a pair of Async overloads
' that start the same call with InvokeAsync, and a private completion callback that turns
' InvokeCompletedEventArgs into a Completed event. On the async path, one SendOrPostCallback per
' operation is created lazily and stored in an instance field, then reused by later calls. The
' operation name strings must match the proxy method names, and the argument arrays must keep
' parameter order, because the base class maps both onto the wrapped literal SOAP message. Option
' Strict Off lets the Object results be narrowed with CType without compile-time checks.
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
        ''' Completion callback for the CheckBlockSell async call; the base class calls it through
        ''' the stored delegate once the reply arrives, the call fails, or it is cancelled.
        ''' </summary>
        Private Sub OnCheckBlockSellOperationCompleted(ByVal arg As Object)
            ' CheckBlockSellCompletedEvent is the backing delegate Visual Basic creates for the
            ' CheckBlockSellCompleted event; with no handler attached it is Nothing, and the
            ' outcome, including any error, is dropped without notice.
            If (Not (Me.CheckBlockSellCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands an InvokeCompletedEventArgs to this callback as its Object
                ' argument, which is why the cast works; any other object passed here would throw
                ' InvalidCastException.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are forwarded unchanged; a server fault
                ' arrives in Error instead of being thrown, so handlers have to inspect it
                ' themselves.
                RaiseEvent CheckBlockSellCompleted(Me, New CheckBlockSellCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/GetBirthDay", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetBirthDay(ByVal p_sClientCode As String) As String
            ' Invoke finds this proxy method by the name string, serializes the argument array
            ' into a wrapped literal request, and blocks until the reply arrives; a SOAP fault or
            ' transport failure surfaces as an exception from this line.
            Dim results() As Object = Me.Invoke("GetBirthDay", New Object() {p_sClientCode})
            ' Element 0 of the result array is the return value; a null string element comes back
            ' as Nothing rather than failing the cast.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetBirthDayAsync(ByVal p_sClientCode As String)
            ' Forwards with Nothing as user state, so a Completed handler cannot tell concurrent
            ' stateless GetBirthDay calls apart by UserState.
            Me.GetBirthDayAsync(p_sClientCode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetBirthDayAsync(ByVal p_sClientCode As String, ByVal userState As Object)
            ' The delegate is built on the first async call and kept in an instance field, so
            ' every later async GetBirthDay call on this proxy reuses the same SendOrPostCallback.
            If (Me.GetBirthDayOperationCompleted Is Nothing) Then
                Me.GetBirthDayOperationCompleted = AddressOf Me.OnGetBirthDayOperationCompleted
            End If
            ' InvokeAsync returns at once; the reply is delivered later to
            ' OnGetBirthDayOperationCompleted through the synchronization context captured when
            ' the call started, with userState carried through unchanged.
            Me.InvokeAsync("GetBirthDay", New Object() {p_sClientCode}, Me.GetBirthDayOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the async GetBirthDay call ends; like the other callbacks, it raises the event
        ''' only when a handler is attached.
        ''' </summary>
        Private Sub OnGetBirthDayOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetBirthDayCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' GetBirthDayCompletedEventArgs receives the whole Results array, whose element 0
                ' is the same string the synchronous GetBirthDay would return.
                RaiseEvent GetBirthDayCompleted(Me, New GetBirthDayCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/CheckService", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub CheckService()
            ' New Object(-1) {} is an empty array, because an upper bound of -1 means no elements;
            ' the result array is discarded, so the only outcome a caller sees is whether Invoke
            ' throws.
            Me.Invoke("CheckService", New Object(-1) {})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckServiceAsync()
            ' Starts the parameterless check with no user state.
            Me.CheckServiceAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckServiceAsync(ByVal userState As Object)
            ' The delegate is cached in the same lazy way as for the other operations, so repeated
            ' checks allocate no new callback.
            If (Me.CheckServiceOperationCompleted Is Nothing) Then
                Me.CheckServiceOperationCompleted = AddressOf Me.OnCheckServiceOperationCompleted
            End If
            ' Sends the same empty argument array as the synchronous CheckService; completion is
            ' routed to OnCheckServiceOperationCompleted.
            Me.InvokeAsync("CheckService", New Object(-1) {}, Me.CheckServiceOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for the async CheckService call; the operation has no return value to unpack.
        ''' </summary>
        Private Sub OnCheckServiceOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckServiceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' With no results to carry, the plain AsyncCompletedEventArgs is raised, holding
                ' only Error, Cancelled and UserState, so success means Error is Nothing and
                ' Cancelled is False.
                RaiseEvent CheckServiceCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/GetDownloadURL", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDownloadURL(ByVal p_sClientCode As String, ByVal p_iClientType As Short) As String
            ' The client code goes first and the Short client type second, matching the parameter
            ' order; swapping them would hand the serializer values that no longer fit the
            ' declared parameter types.
            Dim results() As Object = Me.Invoke("GetDownloadURL", New Object() {p_sClientCode, p_iClientType})
            ' The string at element 0 is returned as received, with no check that it is a usable
            ' address.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDownloadURLAsync(ByVal p_sClientCode As String, ByVal p_iClientType As Short)
            ' Passes both arguments through and adds Nothing as user state.
            Me.GetDownloadURLAsync(p_sClientCode, p_iClientType, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDownloadURLAsync(ByVal p_sClientCode As String, ByVal p_iClientType As Short, ByVal userState As Object)
            ' Creates the completion delegate once per proxy instance and reuses it afterwards.
            If (Me.GetDownloadURLOperationCompleted Is Nothing) Then
                Me.GetDownloadURLOperationCompleted = AddressOf Me.OnGetDownloadURLOperationCompleted
            End If
            ' The argument array repeats the synchronous order exactly, so both paths produce the
            ' same request body.
            Me.InvokeAsync("GetDownloadURL", New Object() {p_sClientCode, p_iClientType}, Me.GetDownloadURLOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for the async GetDownloadURL call.
        ''' </summary>
        Private Sub OnGetDownloadURLOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDownloadURLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event args get the full Results array, whose element 0 is the same string
                ' the synchronous GetDownloadURL would return.
                RaiseEvent GetDownloadURLCompleted(Me, New GetDownloadURLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/GetDownloadURL_New", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDownloadURL_New(ByVal p_sClientCode As String, ByVal p_iClientType As Short, ByVal p_sLocalIP As String) As String
            ' GetDownloadURL_New is a separate operation with its own SOAP action; it sends the
            ' local IP string as a third element after the same two arguments GetDownloadURL uses.
            Dim results() As Object = Me.Invoke("GetDownloadURL_New", New Object() {p_sClientCode, p_iClientType, p_sLocalIP})
            ' Returns element 0 as a string, exactly as the older GetDownloadURL does.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDownloadURL_NewAsync(ByVal p_sClientCode As String, ByVal p_iClientType As Short, ByVal p_sLocalIP As String)
            ' Forwards all three values with Nothing as user state.
            Me.GetDownloadURL_NewAsync(p_sClientCode, p_iClientType, p_sLocalIP, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDownloadURL_NewAsync(ByVal p_sClientCode As String, ByVal p_iClientType As Short, ByVal p_sLocalIP As String, ByVal userState As Object)
            ' Lazily caches this operation's own completion delegate, separate from the one
            ' GetDownloadURL uses.
            If (Me.GetDownloadURL_NewOperationCompleted Is Nothing) Then
                Me.GetDownloadURL_NewOperationCompleted = AddressOf Me.OnGetDownloadURL_NewOperationCompleted
            End If
            ' Starts the three-argument request; completion goes to
            ' OnGetDownloadURL_NewOperationCompleted.
            Me.InvokeAsync("GetDownloadURL_New", New Object() {p_sClientCode, p_iClientType, p_sLocalIP}, Me.GetDownloadURL_NewOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for the async GetDownloadURL_New call.
        ''' </summary>
        Private Sub OnGetDownloadURL_NewOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDownloadURL_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised only when a handler is attached; otherwise the returned string is lost.
                RaiseEvent GetDownloadURL_NewCompleted(Me, New GetDownloadURL_NewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/GetDateTime", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDateTime() As String
            ' The server's date and time come back as a plain string; nothing here parses it, so
            ' any conversion to Date is left to the caller.
            Dim results() As Object = Me.Invoke("GetDateTime", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDateTimeAsync()
            ' Starts the parameterless request with no user state.
            Me.GetDateTimeAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDateTimeAsync(ByVal userState As Object)
            ' Uses the same lazy, once-per-instance delegate caching as the other operations.
            If (Me.GetDateTimeOperationCompleted Is Nothing) Then
                Me.GetDateTimeOperationCompleted = AddressOf Me.OnGetDateTimeOperationCompleted
            End If
            ' Sends an empty argument array, since GetDateTime takes no parameters.
            Me.InvokeAsync("GetDateTime", New Object(-1) {}, Me.GetDateTimeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for the async GetDateTime call.
        ''' </summary>
        Private Sub OnGetDateTimeOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDateTimeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The string result travels inside the Results array handed to
                ' GetDateTimeCompletedEventArgs.
                RaiseEvent GetDateTimeCompleted(Me, New GetDateTimeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/BulkOrderCount", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function BulkOrderCount(ByVal ClientType As Integer) As Integer
            ' The Integer client type is sent as the only request element.
            Dim results() As Object = Me.Invoke("BulkOrderCount", New Object() {ClientType})
            ' The return value arrives boxed in the Object array, and this cast unboxes it to
            ' Integer.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub BulkOrderCountAsync(ByVal ClientType As Integer)
            ' Forwards the client type with Nothing as user state.
            Me.BulkOrderCountAsync(ClientType, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub BulkOrderCountAsync(ByVal ClientType As Integer, ByVal userState As Object)
            ' Caches the BulkOrderCount completion delegate on first use.
            If (Me.BulkOrderCountOperationCompleted Is Nothing) Then
                Me.BulkOrderCountOperationCompleted = AddressOf Me.OnBulkOrderCountOperationCompleted
            End If
            ' Starts the request; the count arrives later through the BulkOrderCountCompleted
            ' event, not as a return value.
            Me.InvokeAsync("BulkOrderCount", New Object() {ClientType}, Me.BulkOrderCountOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for the async BulkOrderCount call.
        ''' </summary>
        Private Sub OnBulkOrderCountOperationCompleted(ByVal arg As Object)
            If (Not (Me.BulkOrderCountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the boxed count along in Results, together with Error, Cancelled and
                ' UserState.
                RaiseEvent BulkOrderCountCompleted(Me, New BulkOrderCountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/getClientCategory", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getClientCategory(ByVal p_sClientCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The return is marked base64Binary, so the serializer decodes the response text into
            ' a Byte array; this proxy does not interpret the bytes.
            Dim results() As Object = Me.Invoke("getClientCategory", New Object() {p_sClientCode})
            ' A null element would yield Nothing, so callers should check for it before using the
            ' array's length.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub getClientCategoryAsync(ByVal p_sClientCode As String)
            ' Forwards the client code with Nothing as user state.
            Me.getClientCategoryAsync(p_sClientCode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getClientCategoryAsync(ByVal p_sClientCode As String, ByVal userState As Object)
            ' Caches the completion delegate on the first async getClientCategory call.
            If (Me.getClientCategoryOperationCompleted Is Nothing) Then
                Me.getClientCategoryOperationCompleted = AddressOf Me.OngetClientCategoryOperationCompleted
            End If
            ' Starts the request; the bytes are delivered later through the
            ' getClientCategoryCompleted event.
            Me.InvokeAsync("getClientCategory", New Object() {p_sClientCode}, Me.getClientCategoryOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for the async getClientCategory call.
        ''' </summary>
        Private Sub OngetClientCategoryOperationCompleted(ByVal arg As Object)
            If (Not (Me.getClientCategoryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getClientCategoryCompleted(Me, New getClientCategoryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/OrderEntryRquestForMobile", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OrderEntryRquestForMobile(ByVal p_sClientCode As String, ByVal p_cOrderFor As Char, ByVal p_cMarketType As Char, ByVal p_dPrice As Double, ByVal p_lOrderID As Int64, ByVal p_cOrderType As Char, ByVal p_lTransQty As Int64, ByVal p_dtOrderDateTime As Date, ByVal p_lScripCode As Int64, ByVal p_cProdType As Char, ByVal p_bAtMarket As Boolean, ByVal p_lRemoteOrderID As Int64, ByVal p_lExchOrderID As Int64) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' All thirteen arguments are packed in declaration order; the Char, Double, Date,
            ' Boolean and Int64 values are serialized according to their .NET types, so this order
            ' has to keep matching the method signature.
            Dim results() As Object = Me.Invoke("OrderEntryRquestForMobile", New Object() {p_sClientCode, p_cOrderFor, p_cMarketType, p_dPrice, p_lOrderID, p_cOrderType, p_lTransQty, p_dtOrderDateTime, p_lScripCode, p_cProdType, p_bAtMarket, p_lRemoteOrderID, p_lExchOrderID})
            ' The reply is a base64-decoded Byte array that is returned as received.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub OrderEntryRquestForMobileAsync(ByVal p_sClientCode As String, ByVal p_cOrderFor As Char, ByVal p_cMarketType As Char, ByVal p_dPrice As Double, ByVal p_lOrderID As Int64, ByVal p_cOrderType As Char, ByVal p_lTransQty As Int64, ByVal p_dtOrderDateTime As Date, ByVal p_lScripCode As Int64, ByVal p_cProdType As Char, ByVal p_bAtMarket As Boolean, ByVal p_lRemoteOrderID As Int64, ByVal p_lExchOrderID As Int64)
            ' Forwards all thirteen values unchanged and adds Nothing as user state.
            Me.OrderEntryRquestForMobileAsync(p_sClientCode, p_cOrderFor, p_cMarketType, p_dPrice, p_lOrderID, p_cOrderType, p_lTransQty, p_dtOrderDateTime, p_lScripCode, p_cProdType, p_bAtMarket, p_lRemoteOrderID, p_lExchOrderID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub OrderEntryRquestForMobileAsync(ByVal p_sClientCode As String, ByVal p_cOrderFor As Char, ByVal p_cMarketType As Char, ByVal p_dPrice As Double, ByVal p_lOrderID As Int64, ByVal p_cOrderType As Char, ByVal p_lTransQty As Int64, ByVal p_dtOrderDateTime As Date, ByVal p_lScripCode As Int64, ByVal p_cProdType As Char, ByVal p_bAtMarket As Boolean, ByVal p_lRemoteOrderID As Int64, ByVal p_lExchOrderID As Int64, ByVal userState As Object)
            ' Caches the completion delegate once per proxy instance.
            If (Me.OrderEntryRquestForMobileOperationCompleted Is Nothing) Then
                Me.OrderEntryRquestForMobileOperationCompleted = AddressOf Me.OnOrderEntryRquestForMobileOperationCompleted
            End If
            ' Builds the same thirteen-element array as the synchronous path, so both produce
            ' identical requests for identical inputs.
            Me.InvokeAsync("OrderEntryRquestForMobile", New Object() {p_sClientCode, p_cOrderFor, p_cMarketType, p_dPrice, p_lOrderID, p_cOrderType, p_lTransQty, p_dtOrderDateTime, p_lScripCode, p_cProdType, p_bAtMarket, p_lRemoteOrderID, p_lExchOrderID}, Me.OrderEntryRquestForMobileOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for the async order-entry call.
        ''' </summary>
        Private Sub OnOrderEntryRquestForMobileOperationCompleted(ByVal arg As Object)
            If (Not (Me.OrderEntryRquestForMobileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Any SOAP fault from the order request arrives in invokeArgs.Error and is carried
                ' into the event args rather than thrown.
                RaiseEvent OrderEntryRquestForMobileCompleted(Me, New OrderEntryRquestForMobileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/getNewlyAddScrip", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getNewlyAddScrip(ByVal p_lLastLoginDT As Long, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' bIsCompress travels both ways: its current value goes into the request, and because
            ' it is ByRef, the reply carries an updated copy back.
            Dim results() As Object = Me.Invoke("getNewlyAddScrip", New Object() {p_lLastLoginDT, bIsCompress})
            ' ByRef values follow the return value in the result array, so element 1 holds the
            ' returned flag; for example, a caller that passes False and gets True from the server
            ' reads True afterwards.
            bIsCompress = CType(results(1),Boolean)
            ' The Byte array at element 0 is returned after the flag has been written back.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub getNewlyAddScripAsync(ByVal p_lLastLoginDT As Long, ByVal bIsCompress As Boolean)
            ' The async overloads take the flag ByVal, so no caller variable is updated; the
            ' returned flag exists only in the Results array handed to the event args.
            Me.getNewlyAddScripAsync(p_lLastLoginDT, bIsCompress, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getNewlyAddScripAsync(ByVal p_lLastLoginDT As Long, ByVal bIsCompress As Boolean, ByVal userState As Object)
            ' Caches the getNewlyAddScrip completion delegate on first use.
            If (Me.getNewlyAddScripOperationCompleted Is Nothing) Then
                Me.getNewlyAddScripOperationCompleted = AddressOf Me.OngetNewlyAddScripOperationCompleted
            End If
            ' Sends the timestamp and the flag in the same order as the synchronous call.
            Me.InvokeAsync("getNewlyAddScrip", New Object() {p_lLastLoginDT, bIsCompress}, Me.getNewlyAddScripOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for the async getNewlyAddScrip call.
        ''' </summary>
        Private Sub OngetNewlyAddScripOperationCompleted(ByVal arg As Object)
            If (Not (Me.getNewlyAddScripCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results carries both the returned bytes and the returned flag, in that order.
                RaiseEvent getNewlyAddScripCompleted(Me, New getNewlyAddScripCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/IWINLoginGlobal", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IWINLoginGlobal(ByVal userid As String, ByVal Password As String) As System.Data.DataSet
            ' The user id and password are sent as the two request elements; the reply is
            ' deserialized into a DataSet whose tables and columns are defined by the response.
            Dim results() As Object = Me.Invoke("IWINLoginGlobal", New Object() {userid, Password})
            ' Casts element 0 to DataSet; a null element gives Nothing rather than an empty
            ' DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub IWINLoginGlobalAsync(ByVal userid As String, ByVal Password As String)
            ' Forwards both credentials with Nothing as user state.
            Me.IWINLoginGlobalAsync(userid, Password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub IWINLoginGlobalAsync(ByVal userid As String, ByVal Password As String, ByVal userState As Object)
            ' Caches the completion delegate for IWINLoginGlobal.
            If (Me.IWINLoginGlobalOperationCompleted Is Nothing) Then
                Me.IWINLoginGlobalOperationCompleted = AddressOf Me.OnIWINLoginGlobalOperationCompleted
            End If
            ' Starts the request; the DataSet arrives later through IWINLoginGlobalCompleted.
            Me.InvokeAsync("IWINLoginGlobal", New Object() {userid, Password}, Me.IWINLoginGlobalOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for the async IWINLoginGlobal call; it wraps Results into
        ''' IWINLoginGlobalCompletedEventArgs when a handler is attached.
        ''' </summary>
        Private Sub OnIWINLoginGlobalOperationCompleted(ByVal arg As Object)
            If (Not (Me.IWINLoginGlobalCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent IWINLoginGlobalCompleted(Me, New IWINLoginGlobalCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/ForgotPassword_PWDReset", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ForgotPassword_PWDReset(ByVal Clientcode As String) As String
            ' Sends only the client code and returns element 0 as a string.
            Dim results() As Object = Me.Invoke("ForgotPassword_PWDReset", New Object() {Clientcode})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ForgotPassword_PWDResetAsync(ByVal Clientcode As String)
            ' Forwards the client code with Nothing as user state.
            Me.ForgotPassword_PWDResetAsync(Clientcode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ForgotPassword_PWDResetAsync(ByVal Clientcode As String, ByVal userState As Object)
            ' Caches the completion delegate on first use.
            If (Me.ForgotPassword_PWDResetOperationCompleted Is Nothing) Then
                Me.ForgotPassword_PWDResetOperationCompleted = AddressOf Me.OnForgotPassword_PWDResetOperationCompleted
            End If
            ' Starts the single-argument request asynchronously.
            Me.InvokeAsync("ForgotPassword_PWDReset", New Object() {Clientcode}, Me.ForgotPassword_PWDResetOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for the async ForgotPassword_PWDReset call.
        ''' </summary>
        Private Sub OnForgotPassword_PWDResetOperationCompleted(ByVal arg As Object)
            If (Not (Me.ForgotPassword_PWDResetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ForgotPassword_PWDResetCompleted(Me, New ForgotPassword_PWDResetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/ForgotPassword_PWDResetNew", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ForgotPassword_PWDResetNew(ByVal Clientcode As String, ByVal iRequestType As Integer) As String
            ' Differs from ForgotPassword_PWDReset by the extra Integer request type sent after
            ' the client code; the proxy passes that value through without checking its range.
            Dim results() As Object = Me.Invoke("ForgotPassword_PWDResetNew", New Object() {Clientcode, iRequestType})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ForgotPassword_PWDResetNewAsync(ByVal Clientcode As String, ByVal iRequestType As Integer)
            ' Forwards both values with Nothing as user state.
            Me.ForgotPassword_PWDResetNewAsync(Clientcode, iRequestType, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ForgotPassword_PWDResetNewAsync(ByVal Clientcode As String, ByVal iRequestType As Integer, ByVal userState As Object)
            ' Keeps a delegate field separate from ForgotPassword_PWDReset's, so the two
            ' operations' completions never cross.
            If (Me.ForgotPassword_PWDResetNewOperationCompleted Is Nothing) Then
                Me.ForgotPassword_PWDResetNewOperationCompleted = AddressOf Me.OnForgotPassword_PWDResetNewOperationCompleted
            End If
            ' Sends the client code and request type in signature order.
            Me.InvokeAsync("ForgotPassword_PWDResetNew", New Object() {Clientcode, iRequestType}, Me.ForgotPassword_PWDResetNewOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for the async ForgotPassword_PWDResetNew call.
        ''' </summary>
        Private Sub OnForgotPassword_PWDResetNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.ForgotPassword_PWDResetNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ForgotPassword_PWDResetNewCompleted(Me, New ForgotPassword_PWDResetNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/ForgotPassword_Manager", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ForgotPassword_Manager(ByVal userid As String, ByVal Password As String) As String
            ' Sends the user id and password as two elements and returns element 0 as a string.
            Dim results() As Object = Me.Invoke("ForgotPassword_Manager", New Object() {userid, Password})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ForgotPassword_ManagerAsync(ByVal userid As String, ByVal Password As String)
            ' Forwards both values with Nothing as user state.
            Me.ForgotPassword_ManagerAsync(userid, Password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ForgotPassword_ManagerAsync(ByVal userid As String, ByVal Password As String, ByVal userState As Object)
            ' Caches the completion delegate for ForgotPassword_Manager.
            If (Me.ForgotPassword_ManagerOperationCompleted Is Nothing) Then
                Me.ForgotPassword_ManagerOperationCompleted = AddressOf Me.OnForgotPassword_ManagerOperationCompleted
            End If
            ' Starts the two-argument request; the result arrives through
            ' ForgotPassword_ManagerCompleted.
            Me.InvokeAsync("ForgotPassword_Manager", New Object() {userid, Password}, Me.ForgotPassword_ManagerOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for the async ForgotPassword_Manager call; it raises the event only when a
        ''' handler is attached.
        ''' </summary>
        Private Sub OnForgotPassword_ManagerOperationCompleted(ByVal arg As Object)
            If (Not (Me.ForgotPassword_ManagerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ForgotPassword_ManagerCompleted(Me, New ForgotPassword_ManagerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/ForgotPassword_GetOwnerCode", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ForgotPassword_GetOwnerCode(ByVal ClientCode As String) As String
            ' Sends only the client code and returns element 0 as a string.
            Dim results() As Object = Me.Invoke("ForgotPassword_GetOwnerCode", New Object() {ClientCode})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ForgotPassword_GetOwnerCodeAsync(ByVal ClientCode As String)
            ' Forwards with Nothing as user state to the two-argument overload, which starts the
            ' asynchronous ForgotPassword_GetOwnerCode call.
            Me.ForgotPassword_GetOwnerCodeAsync(ClientCode, Nothing)
        End Sub
        
    End Class
    
End Namespace
