' Client-side proxy for a SOAP web service: each remote operation gets a blocking method, two
' asynchronous overloads and a private completion callback that turns the framework's result into
' a typed completed event. Every call goes through the base class's Invoke or InvokeAsync, which
' serialize the argument array as a document/literal wrapped request in the service namespace and
' read the response back into an object array. The async overloads rely on the SOAP metadata
' declared on the blocking method of the same name, so the two must stay in step. Each attributed
' operation also sends the member named SecuredHeaderValue as a SOAP header.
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
        
        '''<remarks/>
        Private Sub OnGetDateTimeOperationCompleted(ByVal arg As Object)
            ' The event's backing delegate is Nothing when no handler is attached; testing it
            ' first skips the cast and the event-args allocation. RaiseEvent would do nothing
            ' without handlers in any case.
            If (Not (Me.GetDateTimeCompletedEvent) Is Nothing) Then
                ' InvokeAsync always hands its callback an InvokeCompletedEventArgs boxed as
                ' Object, so this cast matches what the base class supplies.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed straight through, so a failed
                ' or cancelled call still raises the event and the handler must inspect Error and
                ' Cancelled before using the results.
                RaiseEvent GetDateTimeCompleted(Me, New GetDateTimeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/BulkOrderCount", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function BulkOrderCount(ByVal ClientType As Integer) As Integer
            ' Invoke blocks until the response arrives, and "BulkOrderCount" must match this
            ' method's name exactly because the base class finds the SOAP action and header rules
            ' by that name. A SOAP fault or transport error surfaces here as an exception rather
            ' than a return value.
            Dim results() As Object = Me.Invoke("BulkOrderCount", New Object() {ClientType})
            ' The return value is always at index 0 of the results array; any ByRef parameters
            ' follow it in declaration order.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub BulkOrderCountAsync(ByVal ClientType As Integer)
            ' Passing Nothing as userState means the caller cannot tell this call's completion
            ' apart from other pending calls of the same operation.
            Me.BulkOrderCountAsync(ClientType, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub BulkOrderCountAsync(ByVal ClientType As Integer, ByVal userState As Object)
            ' The callback delegate is created on the first async call and stored, so every later
            ' call reuses the same delegate instead of allocating a new one.
            If (Me.BulkOrderCountOperationCompleted Is Nothing) Then
                Me.BulkOrderCountOperationCompleted = AddressOf Me.OnBulkOrderCountOperationCompleted
            End If
            ' InvokeAsync returns at once and later runs the stored callback, through the
            ' synchronization context captured when the call started, so in a UI app the completed
            ' event is raised on the starting thread. The userState doubles as the token that
            ' CancelAsync accepts.
            Me.InvokeAsync("BulkOrderCount", New Object() {ClientType}, Me.BulkOrderCountOperationCompleted, userState)
        End Sub
        
        Private Sub OnBulkOrderCountOperationCompleted(ByVal arg As Object)
            ' Same guard as the other completion callbacks: nothing is built unless a handler is
            ' listening.
            If (Not (Me.BulkOrderCountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The results array carries the Integer count at index 0, which the typed event
                ' args expose to the handler.
                RaiseEvent BulkOrderCountCompleted(Me, New BulkOrderCountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/getClientCategory", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getClientCategory(ByVal p_sClientCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The client code is the only element inside the wrapped request; the response element
            ' is declared base64Binary, so it travels as base64 text.
            Dim results() As Object = Me.Invoke("getClientCategory", New Object() {p_sClientCode})
            ' The serializer has already decoded the base64 text into a byte array, so the cast
            ' only unboxes it; no further decoding happens here.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub getClientCategoryAsync(ByVal p_sClientCode As String)
            ' Forwards with no state object, like the other single-argument async overloads.
            Me.getClientCategoryAsync(p_sClientCode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getClientCategoryAsync(ByVal p_sClientCode As String, ByVal userState As Object)
            ' Lazy creation of the callback delegate, reused by every later call of this
            ' operation.
            If (Me.getClientCategoryOperationCompleted Is Nothing) Then
                Me.getClientCategoryOperationCompleted = AddressOf Me.OngetClientCategoryOperationCompleted
            End If
            ' The argument array must list the same values in the same order as the blocking
            ' method's parameters, because the base class serializes them against that method's
            ' signature.
            Me.InvokeAsync("getClientCategory", New Object() {p_sClientCode}, Me.getClientCategoryOperationCompleted, userState)
        End Sub
        
        Private Sub OngetClientCategoryOperationCompleted(ByVal arg As Object)
            ' Handler check before any work, as in the other callbacks.
            If (Not (Me.getClientCategoryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The byte array result sits at index 0 of Results inside the typed args.
                RaiseEvent getClientCategoryCompleted(Me, New getClientCategoryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/OrderEntryRquestForMobile", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OrderEntryRquestForMobile( _
                    ByVal p_sClientCode As String,  _
                    ByVal p_cOrderFor As Char,  _
                    ByVal p_cMarketType As Char,  _
                    ByVal p_dPrice As Double,  _
                    ByVal p_lOrderID As Long,  _
                    ByVal p_cOrderType As Char,  _
                    ByVal p_lTransQty As Long,  _
                    ByVal p_dtOrderDateTime As Date,  _
                    ByVal p_lScripCode As Long,  _
                    ByVal p_cProdType As Char,  _
                    ByVal p_bAtMarket As Boolean,  _
                    ByVal p_lRemoteOrderID As Long,  _
                    ByVal p_lExchOrderID As Long) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The array lists all 13 order fields in exactly the declared parameter order; the
            ' serializer pairs each position with a parameter of the same index, so swapping two
            ' entries sends each value under the other's element name. For example, index 3
            ' carries p_dPrice and index 6 carries p_lTransQty.
            Dim results() As Object = Me.Invoke("OrderEntryRquestForMobile", New Object() {p_sClientCode, p_cOrderFor, p_cMarketType, p_dPrice, p_lOrderID, p_cOrderType, p_lTransQty, p_dtOrderDateTime, p_lScripCode, p_cProdType, p_bAtMarket, p_lRemoteOrderID, p_lExchOrderID})
            ' The service replies with a byte array, returned unchanged from index 0.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub OrderEntryRquestForMobileAsync( _
                    ByVal p_sClientCode As String,  _
                    ByVal p_cOrderFor As Char,  _
                    ByVal p_cMarketType As Char,  _
                    ByVal p_dPrice As Double,  _
                    ByVal p_lOrderID As Long,  _
                    ByVal p_cOrderType As Char,  _
                    ByVal p_lTransQty As Long,  _
                    ByVal p_dtOrderDateTime As Date,  _
                    ByVal p_lScripCode As Long,  _
                    ByVal p_cProdType As Char,  _
                    ByVal p_bAtMarket As Boolean,  _
                    ByVal p_lRemoteOrderID As Long,  _
                    ByVal p_lExchOrderID As Long)
            ' Forwards all 13 fields unchanged and adds Nothing as the state object.
            Me.OrderEntryRquestForMobileAsync(p_sClientCode, p_cOrderFor, p_cMarketType, p_dPrice, p_lOrderID, p_cOrderType, p_lTransQty, p_dtOrderDateTime, p_lScripCode, p_cProdType, p_bAtMarket, p_lRemoteOrderID, p_lExchOrderID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub OrderEntryRquestForMobileAsync( _
                    ByVal p_sClientCode As String,  _
                    ByVal p_cOrderFor As Char,  _
                    ByVal p_cMarketType As Char,  _
                    ByVal p_dPrice As Double,  _
                    ByVal p_lOrderID As Long,  _
                    ByVal p_cOrderType As Char,  _
                    ByVal p_lTransQty As Long,  _
                    ByVal p_dtOrderDateTime As Date,  _
                    ByVal p_lScripCode As Long,  _
                    ByVal p_cProdType As Char,  _
                    ByVal p_bAtMarket As Boolean,  _
                    ByVal p_lRemoteOrderID As Long,  _
                    ByVal p_lExchOrderID As Long,  _
                    ByVal userState As Object)
            ' Delegate is created once per proxy instance and reused for every later async order
            ' call.
            If (Me.OrderEntryRquestForMobileOperationCompleted Is Nothing) Then
                Me.OrderEntryRquestForMobileOperationCompleted = AddressOf Me.OnOrderEntryRquestForMobileOperationCompleted
            End If
            ' This array must stay identical in content and order to the one in the blocking
            ' method; any parameter added to one signature has to be added to the other two
            ' overloads as well.
            Me.InvokeAsync("OrderEntryRquestForMobile", New Object() {p_sClientCode, p_cOrderFor, p_cMarketType, p_dPrice, p_lOrderID, p_cOrderType, p_lTransQty, p_dtOrderDateTime, p_lScripCode, p_cProdType, p_bAtMarket, p_lRemoteOrderID, p_lExchOrderID}, Me.OrderEntryRquestForMobileOperationCompleted, userState)
        End Sub
        
        Private Sub OnOrderEntryRquestForMobileOperationCompleted(ByVal arg As Object)
            ' Nothing is cast or allocated when no handler is attached.
            If (Not (Me.OrderEntryRquestForMobileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' An order placed asynchronously reports failure only through the Error field of
                ' the raised args, not through an exception at the call site.
                RaiseEvent OrderEntryRquestForMobileCompleted(Me, New OrderEntryRquestForMobileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/getNewlyAddScrip", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getNewlyAddScrip(ByVal p_lLastLoginDT As Long, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' bIsCompress is ByRef, so its current value is sent in the request and the server's
            ' reply carries a value for it back.
            Dim results() As Object = Me.Invoke("getNewlyAddScrip", New Object() {p_lLastLoginDT, bIsCompress})
            ' Index 1 holds the echoed ByRef flag, because index 0 is reserved for the return
            ' value; the caller's variable is overwritten with whatever the server returned.
            bIsCompress = CType(results(1),Boolean)
            ' The byte array return value comes from index 0 after the flag has been copied back.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub getNewlyAddScripAsync(ByVal p_lLastLoginDT As Long, ByVal bIsCompress As Boolean)
            ' The async overloads take bIsCompress by value, so the caller's variable is never
            ' updated; the server's flag is only available in the results of the completed event.
            Me.getNewlyAddScripAsync(p_lLastLoginDT, bIsCompress, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getNewlyAddScripAsync(ByVal p_lLastLoginDT As Long, ByVal bIsCompress As Boolean, ByVal userState As Object)
            ' One delegate per proxy instance, created on first use.
            If (Me.getNewlyAddScripOperationCompleted Is Nothing) Then
                Me.getNewlyAddScripOperationCompleted = AddressOf Me.OngetNewlyAddScripOperationCompleted
            End If
            ' Both values are sent in the same order as the blocking method's parameters, the flag
            ' being serialized as an in/out element.
            Me.InvokeAsync("getNewlyAddScrip", New Object() {p_lLastLoginDT, bIsCompress}, Me.getNewlyAddScripOperationCompleted, userState)
        End Sub
        
        Private Sub OngetNewlyAddScripOperationCompleted(ByVal arg As Object)
            ' Handler guard, as elsewhere.
            If (Not (Me.getNewlyAddScripCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results holds the byte array at index 0 and the returned flag at index 1,
                ' mirroring the blocking method's array.
                RaiseEvent getNewlyAddScripCompleted(Me, New getNewlyAddScripCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/IWINLoginGlobal", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IWINLoginGlobal(ByVal userid As String, ByVal Password As String) As System.Data.DataSet
            ' userid and Password are sent as two plain string elements inside the wrapped request
            ' body, in declared order.
            Dim results() As Object = Me.Invoke("IWINLoginGlobal", New Object() {userid, Password})
            ' The response is read back into a DataSet; the cast only changes the static type and
            ' performs no conversion.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub IWINLoginGlobalAsync(ByVal userid As String, ByVal Password As String)
            ' No state object is given, so concurrent login calls cannot be told apart in the
            ' completed event.
            Me.IWINLoginGlobalAsync(userid, Password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub IWINLoginGlobalAsync(ByVal userid As String, ByVal Password As String, ByVal userState As Object)
            ' Lazy, one-time delegate creation, shared by all later async logins on this instance.
            If (Me.IWINLoginGlobalOperationCompleted Is Nothing) Then
                Me.IWINLoginGlobalOperationCompleted = AddressOf Me.OnIWINLoginGlobalOperationCompleted
            End If
            ' Arguments mirror the blocking method's order: userid at index 0, Password at index
            ' 1.
            Me.InvokeAsync("IWINLoginGlobal", New Object() {userid, Password}, Me.IWINLoginGlobalOperationCompleted, userState)
        End Sub
        
        Private Sub OnIWINLoginGlobalOperationCompleted(ByVal arg As Object)
            ' Skips the cast when no one is listening.
            If (Not (Me.IWINLoginGlobalCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The DataSet result travels inside Results at index 0.
                RaiseEvent IWINLoginGlobalCompleted(Me, New IWINLoginGlobalCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/ForgotPassword_PWDReset", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ForgotPassword_PWDReset(ByVal Clientcode As String) As String
            ' One string element is sent and one string is returned; with Option Strict Off the
            ' CType below converts late-bound.
            Dim results() As Object = Me.Invoke("ForgotPassword_PWDReset", New Object() {Clientcode})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ForgotPassword_PWDResetAsync(ByVal Clientcode As String)
            ' Forwards with Nothing as userState.
            Me.ForgotPassword_PWDResetAsync(Clientcode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ForgotPassword_PWDResetAsync(ByVal Clientcode As String, ByVal userState As Object)
            ' Delegate created once and reused for this operation.
            If (Me.ForgotPassword_PWDResetOperationCompleted Is Nothing) Then
                Me.ForgotPassword_PWDResetOperationCompleted = AddressOf Me.OnForgotPassword_PWDResetOperationCompleted
            End If
            ' Queues the call and returns immediately; the outcome arrives only through the
            ' completed event.
            Me.InvokeAsync("ForgotPassword_PWDReset", New Object() {Clientcode}, Me.ForgotPassword_PWDResetOperationCompleted, userState)
        End Sub
        
        Private Sub OnForgotPassword_PWDResetOperationCompleted(ByVal arg As Object)
            ' Handler check, as in the other callbacks.
            If (Not (Me.ForgotPassword_PWDResetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ForgotPassword_PWDResetCompleted(Me, New ForgotPassword_PWDResetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/ForgotPassword_PWDResetNew", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ForgotPassword_PWDResetNew(ByVal Clientcode As String, ByVal iRequestType As Integer) As String
            ' iRequestType is sent as an Integer element after Clientcode; the method name string
            ' must match exactly for the base class to find this operation's metadata.
            Dim results() As Object = Me.Invoke("ForgotPassword_PWDResetNew", New Object() {Clientcode, iRequestType})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ForgotPassword_PWDResetNewAsync(ByVal Clientcode As String, ByVal iRequestType As Integer)
            ' Same forwarding pattern, adding only the state object.
            Me.ForgotPassword_PWDResetNewAsync(Clientcode, iRequestType, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ForgotPassword_PWDResetNewAsync(ByVal Clientcode As String, ByVal iRequestType As Integer, ByVal userState As Object)
            ' One-time creation of the callback delegate.
            If (Me.ForgotPassword_PWDResetNewOperationCompleted Is Nothing) Then
                Me.ForgotPassword_PWDResetNewOperationCompleted = AddressOf Me.OnForgotPassword_PWDResetNewOperationCompleted
            End If
            ' Both arguments are passed in declared order, with the integer request type second.
            Me.InvokeAsync("ForgotPassword_PWDResetNew", New Object() {Clientcode, iRequestType}, Me.ForgotPassword_PWDResetNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnForgotPassword_PWDResetNewOperationCompleted(ByVal arg As Object)
            ' Avoids building event args when nothing is subscribed.
            If (Not (Me.ForgotPassword_PWDResetNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ForgotPassword_PWDResetNewCompleted(Me, New ForgotPassword_PWDResetNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/IsRegisteredForOTP_TradeLine", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsRegisteredForOTP_TradeLine(ByVal ClientCode As String, ByRef Reason As String) As Boolean
            ' Reason is ByRef, so its current value is sent and the server's reply replaces it.
            Dim results() As Object = Me.Invoke("IsRegisteredForOTP_TradeLine", New Object() {ClientCode, Reason})
            ' Index 1 is the first ByRef value after the Boolean return at index 0.
            Reason = CType(results(1),String)
            ' The Boolean return value is taken from index 0 after Reason has been written back.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub IsRegisteredForOTP_TradeLineAsync(ByVal ClientCode As String, ByVal Reason As String)
            ' Reason is ByVal in the async overloads, so the server's Reason comes back only
            ' inside the completed event's results.
            Me.IsRegisteredForOTP_TradeLineAsync(ClientCode, Reason, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub IsRegisteredForOTP_TradeLineAsync(ByVal ClientCode As String, ByVal Reason As String, ByVal userState As Object)
            ' Lazy delegate creation, as in every other operation.
            If (Me.IsRegisteredForOTP_TradeLineOperationCompleted Is Nothing) Then
                Me.IsRegisteredForOTP_TradeLineOperationCompleted = AddressOf Me.OnIsRegisteredForOTP_TradeLineOperationCompleted
            End If
            ' The array order matches the blocking method: ClientCode first, then Reason.
            Me.InvokeAsync("IsRegisteredForOTP_TradeLine", New Object() {ClientCode, Reason}, Me.IsRegisteredForOTP_TradeLineOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsRegisteredForOTP_TradeLineOperationCompleted(ByVal arg As Object)
            ' Handler guard before any allocation.
            If (Not (Me.IsRegisteredForOTP_TradeLineCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results carries the Boolean at index 0 and the returned Reason at index 1.
                RaiseEvent IsRegisteredForOTP_TradeLineCompleted(Me, New IsRegisteredForOTP_TradeLineCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/IsOTPValid", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsOTPValid(ByVal ClientCode As String, ByRef OTP As Integer, ByRef Reason As String) As Boolean
            ' Both OTP and Reason are ByRef, so both are sent and both are read back. The layout
            ' is results(0) for the Boolean, results(1) for OTP and results(2) for Reason.
            Dim results() As Object = Me.Invoke("IsOTPValid", New Object() {ClientCode, OTP, Reason})
            ' The caller's OTP variable is overwritten with the server's value, which may differ
            ' from what was sent.
            OTP = CType(results(1),Integer)
            ' Reason is read from index 2, after the OTP at index 1.
            Reason = CType(results(2),String)
            ' The validity flag is returned last, after both ByRef parameters have been copied
            ' back.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub IsOTPValidAsync(ByVal ClientCode As String, ByVal OTP As Integer, ByVal Reason As String)
            ' OTP and Reason are ByVal here, so the server's values for them arrive only in the
            ' completed event's results.
            Me.IsOTPValidAsync(ClientCode, OTP, Reason, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub IsOTPValidAsync(ByVal ClientCode As String, ByVal OTP As Integer, ByVal Reason As String, ByVal userState As Object)
            ' One delegate per instance, created on the first async call.
            If (Me.IsOTPValidOperationCompleted Is Nothing) Then
                Me.IsOTPValidOperationCompleted = AddressOf Me.OnIsOTPValidOperationCompleted
            End If
            ' The three values keep the blocking method's order, so the three results line up with
            ' the indexes used there.
            Me.InvokeAsync("IsOTPValid", New Object() {ClientCode, OTP, Reason}, Me.IsOTPValidOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsOTPValidOperationCompleted(ByVal arg As Object)
            ' Handler check.
            If (Not (Me.IsOTPValidCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results holds three entries: the Boolean at index 0, OTP at index 1 and Reason
                ' at index 2.
                RaiseEvent IsOTPValidCompleted(Me, New IsOTPValidCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/ForgotPassword_Manager", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ForgotPassword_Manager(ByVal userid As String, ByVal Password As String) As String
            ' Sends userid and Password in that order and returns the single string reply from
            ' index 0.
            Dim results() As Object = Me.Invoke("ForgotPassword_Manager", New Object() {userid, Password})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ForgotPassword_ManagerAsync(ByVal userid As String, ByVal Password As String)
            ' Forwards with no state object.
            Me.ForgotPassword_ManagerAsync(userid, Password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ForgotPassword_ManagerAsync(ByVal userid As String, ByVal Password As String, ByVal userState As Object)
            ' Callback delegate created once and reused.
            If (Me.ForgotPassword_ManagerOperationCompleted Is Nothing) Then
                Me.ForgotPassword_ManagerOperationCompleted = AddressOf Me.OnForgotPassword_ManagerOperationCompleted
            End If
            ' Argument order matches the blocking method.
            Me.InvokeAsync("ForgotPassword_Manager", New Object() {userid, Password}, Me.ForgotPassword_ManagerOperationCompleted, userState)
        End Sub
        
        Private Sub OnForgotPassword_ManagerOperationCompleted(ByVal arg As Object)
            ' Guard before building event args.
            If (Not (Me.ForgotPassword_ManagerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ForgotPassword_ManagerCompleted(Me, New ForgotPassword_ManagerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/ForgotPassword_GetOwnerCode", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ForgotPassword_GetOwnerCode(ByVal ClientCode As String) As String
            ' A single string goes in and a single string comes back.
            Dim results() As Object = Me.Invoke("ForgotPassword_GetOwnerCode", New Object() {ClientCode})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ForgotPassword_GetOwnerCodeAsync(ByVal ClientCode As String)
            ' Forwards with Nothing as userState.
            Me.ForgotPassword_GetOwnerCodeAsync(ClientCode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ForgotPassword_GetOwnerCodeAsync(ByVal ClientCode As String, ByVal userState As Object)
            ' Delegate created lazily, once per instance.
            If (Me.ForgotPassword_GetOwnerCodeOperationCompleted Is Nothing) Then
                Me.ForgotPassword_GetOwnerCodeOperationCompleted = AddressOf Me.OnForgotPassword_GetOwnerCodeOperationCompleted
            End If
            ' The call is queued; the owner code reaches the caller only through the completed
            ' event.
            Me.InvokeAsync("ForgotPassword_GetOwnerCode", New Object() {ClientCode}, Me.ForgotPassword_GetOwnerCodeOperationCompleted, userState)
        End Sub
        
        Private Sub OnForgotPassword_GetOwnerCodeOperationCompleted(ByVal arg As Object)
            ' Handler check, as in the other callbacks.
            If (Not (Me.ForgotPassword_GetOwnerCodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ForgotPassword_GetOwnerCodeCompleted(Me, New ForgotPassword_GetOwnerCodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/SaveErrorLogs", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SaveErrorLogs(ByVal LoginID As String, ByVal ErrorLogs() As String)
            ' The operation has no return value, so Invoke's results array is discarded; a SOAP
            ' fault still raises an exception here. ErrorLogs is serialized as a repeated string
            ' element, one per array entry.
            Me.Invoke("SaveErrorLogs", New Object() {LoginID, ErrorLogs})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveErrorLogsAsync(ByVal LoginID As String, ByVal ErrorLogs() As String)
            ' Forwards with Nothing as the state object.
            Me.SaveErrorLogsAsync(LoginID, ErrorLogs, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveErrorLogsAsync(ByVal LoginID As String, ByVal ErrorLogs() As String, ByVal userState As Object)
            ' One-time creation of the callback delegate.
            If (Me.SaveErrorLogsOperationCompleted Is Nothing) Then
                Me.SaveErrorLogsOperationCompleted = AddressOf Me.OnSaveErrorLogsOperationCompleted
            End If
            ' Queues the upload; completion or failure is reported only through
            ' SaveErrorLogsCompleted.
            Me.InvokeAsync("SaveErrorLogs", New Object() {LoginID, ErrorLogs}, Me.SaveErrorLogsOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveErrorLogsOperationCompleted(ByVal arg As Object)
            ' Skips the work when no handler is attached.
            If (Not (Me.SaveErrorLogsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' With no return value there are no results to carry, so only the error,
                ' cancellation flag and state are passed in the base AsyncCompletedEventArgs type.
                RaiseEvent SaveErrorLogsCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/BAQT_LinkNew", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function BAQT_LinkNew(ByVal Userid As String) As String
            ' Sends Userid and returns the string reply from index 0.
            Dim results() As Object = Me.Invoke("BAQT_LinkNew", New Object() {Userid})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub BAQT_LinkNewAsync(ByVal Userid As String)
            ' Forwards with no state object.
            Me.BAQT_LinkNewAsync(Userid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub BAQT_LinkNewAsync(ByVal Userid As String, ByVal userState As Object)
            ' Delegate created once per instance.
            If (Me.BAQT_LinkNewOperationCompleted Is Nothing) Then
                Me.BAQT_LinkNewOperationCompleted = AddressOf Me.OnBAQT_LinkNewOperationCompleted
            End If
            ' Queues the request; the string result arrives via BAQT_LinkNewCompleted.
            Me.InvokeAsync("BAQT_LinkNew", New Object() {Userid}, Me.BAQT_LinkNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnBAQT_LinkNewOperationCompleted(ByVal arg As Object)
            ' Handler check.
            If (Not (Me.BAQT_LinkNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The string result is at index 0 of Results inside the typed args.
                RaiseEvent BAQT_LinkNewCompleted(Me, New BAQT_LinkNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/LoginForMobile", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LoginForMobile(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The request body is a byte array and so is the response; both are declared
            ' base64Binary, so they travel as base64 text and are decoded back to bytes by the
            ' serializer.
            Dim results() As Object = Me.Invoke("LoginForMobile", New Object() {BytesRes})
            ' The decoded response bytes come from index 0 unchanged.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub LoginForMobileAsync(ByVal BytesRes() As Byte)
            ' Forwards the bytes with Nothing as the state object.
            Me.LoginForMobileAsync(BytesRes, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LoginForMobileAsync(ByVal BytesRes() As Byte, ByVal userState As Object)
            ' The completion delegate is created on the first async login and reused afterwards.
            If (Me.LoginForMobileOperationCompleted Is Nothing) Then
                Me.LoginForMobileOperationCompleted = AddressOf Me.OnLoginForMobileOperationCompleted
            End If
            ' The byte array is the sole argument, so the array passed to InvokeAsync has one
            ' element, as in the blocking method.
            Me.InvokeAsync("LoginForMobile", New Object() {BytesRes}, Me.LoginForMobileOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
