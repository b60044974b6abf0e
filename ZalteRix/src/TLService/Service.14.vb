' Client-side SOAP proxy for a remote trading service. Each remote operation has three parts: a
' blocking method that passes its arguments to the base class Invoke and casts the object array it
' gets back, a pair of async overloads that start the same call with InvokeAsync, and a private
' handler that turns the base class's InvokeCompletedEventArgs into a typed Completed event. Each
' async path lazily stores its handler delegate in a per-operation field and reuses it on later
' calls. Every operation is marked to send the SecuredHeaderValue member as a SOAP header, so
' whatever that member holds when a call starts is what the server receives. Arguments go out in
' declared order, and results come back with the return value first, followed by any ByRef values.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TLService

    Partial Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' The action URI and namespaces must match the service contract exactly. With Literal use
        ''' and Wrapped style, the four arguments become child elements of a SaveUserSystemInfo
        ''' wrapper and are named after the parameters, so renaming a parameter changes the XML that
        ''' is sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"), _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/SaveUserSystemInfo", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Sub SaveUserSystemInfo(ByVal p_ClientCode As String, ByVal p_OSName As String, ByVal p_OSType As String, ByVal p_FrameworkVersio As String)
            ' This operation returns nothing, so the array from Invoke is discarded. A SOAP fault
            ' or transport error still reaches the caller as an exception thrown by Invoke.
            Me.Invoke("SaveUserSystemInfo", New Object() {p_ClientCode, p_OSName, p_OSType, p_FrameworkVersio})
        End Sub

        ''' <summary>
        ''' This overload passes Nothing as userState. The base class tracks pending calls by their
        ''' state object, so starting a second call through this overload before the first has
        ''' finished makes InvokeAsync throw. Overlapping calls need distinct userState values.
        ''' </summary>
        Public Overloads Sub SaveUserSystemInfoAsync(ByVal p_ClientCode As String, ByVal p_OSName As String, ByVal p_OSType As String, ByVal p_FrameworkVersio As String)
            Me.SaveUserSystemInfoAsync(p_ClientCode, p_OSName, p_OSType, p_FrameworkVersio, Nothing)
        End Sub

        ''' <summary>
        ''' Starts the call without blocking. userState is handed back unchanged in the completed
        ''' event, which lets a caller match each reply to its request.
        ''' </summary>
        Public Overloads Sub SaveUserSystemInfoAsync(ByVal p_ClientCode As String, ByVal p_OSName As String, ByVal p_OSType As String, ByVal p_FrameworkVersio As String, ByVal userState As Object)
            ' The delegate is created on the first async call and kept in the field, so later
            ' calls reuse it instead of binding a new one each time.
            If (Me.SaveUserSystemInfoOperationCompleted Is Nothing) Then
                Me.SaveUserSystemInfoOperationCompleted = AddressOf Me.OnSaveUserSystemInfoOperationCompleted
            End If
            ' InvokeAsync captures the caller's synchronization context, so the completion
            ' delegate later runs on that context, such as the UI thread of a forms app, rather
            ' than on a worker thread.
            Me.InvokeAsync("SaveUserSystemInfo", New Object() {p_ClientCode, p_OSName, p_OSType, p_FrameworkVersio}, Me.SaveUserSystemInfoOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Receives the completion record for this operation. InvokeAsync passes an
        ''' InvokeCompletedEventArgs, which is why the cast below is expected to succeed.
        ''' </summary>
        Private Sub OnSaveUserSystemInfoOperationCompleted(ByVal arg As Object)
            ' SaveUserSystemInfoCompletedEvent is the hidden backing field that Visual Basic
            ' creates for the SaveUserSystemInfoCompleted event. Testing it skips building event
            ' args when no handler is attached.
            If (Not (Me.SaveUserSystemInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Plain AsyncCompletedEventArgs is enough because there is no result to carry,
                ' only the error, the cancel flag and userState. Handlers must check Error before
                ' assuming the save took place.
                RaiseEvent SaveUserSystemInfoCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"), _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/GetDownloadURL", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetDownloadURL(ByVal p_sClientCode As String, ByVal p_iClientType As Short) As String
            ' The Short client type is sent as an XML short. The array holds the two arguments in
            ' the order of the method's parameters.
            Dim results() As Object = Me.Invoke("GetDownloadURL", New Object() {p_sClientCode, p_iClientType})
            ' results(0) holds the deserialized return element. If the response omits it, the cast
            ' yields Nothing, so callers should be ready for a Nothing URL.
            Return CType(results(0), String)
        End Function

        Public Overloads Sub GetDownloadURLAsync(ByVal p_sClientCode As String, ByVal p_iClientType As Short)
            Me.GetDownloadURLAsync(p_sClientCode, p_iClientType, Nothing)
        End Sub

        ''' <summary>
        ''' Follows the same shape as every async entry point here: bind the callback once, then
        ''' start InvokeAsync with the caller's userState.
        ''' </summary>
        Public Overloads Sub GetDownloadURLAsync(ByVal p_sClientCode As String, ByVal p_iClientType As Short, ByVal userState As Object)
            If (Me.GetDownloadURLOperationCompleted Is Nothing) Then
                Me.GetDownloadURLOperationCompleted = AddressOf Me.OnGetDownloadURLOperationCompleted
            End If
            Me.InvokeAsync("GetDownloadURL", New Object() {p_sClientCode, p_iClientType}, Me.GetDownloadURLOperationCompleted, userState)
        End Sub

        Private Sub OnGetDownloadURLOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDownloadURLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Unlike the SaveUserSystemInfo handler, this one passes invokeArgs.Results along.
                ' That is the same array the synchronous GetDownloadURL indexes, so async callers
                ' receive the URL through the event args instead of a return value.
                RaiseEvent GetDownloadURLCompleted(Me, New GetDownloadURLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' ClientCode and VendorID keep their names as element names on the wire. XML names are
        ''' case-sensitive, so their spelling and casing must match what the service declares.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"), _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/GetClientSubscriptiondetails", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetClientSubscriptiondetails(ByVal ClientCode As String, ByVal VendorID As Integer) As String
            Dim results() As Object = Me.Invoke("GetClientSubscriptiondetails", New Object() {ClientCode, VendorID})
            Return CType(results(0), String)
        End Function

        Public Overloads Sub GetClientSubscriptiondetailsAsync(ByVal ClientCode As String, ByVal VendorID As Integer)
            Me.GetClientSubscriptiondetailsAsync(ClientCode, VendorID, Nothing)
        End Sub

        ''' <summary>
        ''' Async form of GetClientSubscriptiondetails. The ClientCode and VendorID pair is sent in
        ''' the same order as in the synchronous call.
        ''' </summary>
        Public Overloads Sub GetClientSubscriptiondetailsAsync(ByVal ClientCode As String, ByVal VendorID As Integer, ByVal userState As Object)
            If (Me.GetClientSubscriptiondetailsOperationCompleted Is Nothing) Then
                Me.GetClientSubscriptiondetailsOperationCompleted = AddressOf Me.OnGetClientSubscriptiondetailsOperationCompleted
            End If
            Me.InvokeAsync("GetClientSubscriptiondetails", New Object() {ClientCode, VendorID}, Me.GetClientSubscriptiondetailsOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises GetClientSubscriptiondetailsCompleted with the full Results array. The string
        ''' returned by the server sits at index 0, the same slot the synchronous call reads.
        ''' </summary>
        Private Sub OnGetClientSubscriptiondetailsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetClientSubscriptiondetailsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetClientSubscriptiondetailsCompleted(Me, New GetClientSubscriptiondetailsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' This is a separate server operation from GetDownloadURL, with its own action URI. It
        ''' also sends the caller-supplied p_sLocalIP as a third element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"), _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/GetDownloadURL_New", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetDownloadURL_New(ByVal p_sClientCode As String, ByVal p_iClientType As Short, ByVal p_sLocalIP As String) As String
            Dim results() As Object = Me.Invoke("GetDownloadURL_New", New Object() {p_sClientCode, p_iClientType, p_sLocalIP})
            Return CType(results(0), String)
        End Function

        Public Overloads Sub GetDownloadURL_NewAsync(ByVal p_sClientCode As String, ByVal p_iClientType As Short, ByVal p_sLocalIP As String)
            Me.GetDownloadURL_NewAsync(p_sClientCode, p_iClientType, p_sLocalIP, Nothing)
        End Sub

        ''' <summary>
        ''' The async form takes the same three values and keeps the same order, so it produces the
        ''' same request body as the synchronous call.
        ''' </summary>
        Public Overloads Sub GetDownloadURL_NewAsync(ByVal p_sClientCode As String, ByVal p_iClientType As Short, ByVal p_sLocalIP As String, ByVal userState As Object)
            If (Me.GetDownloadURL_NewOperationCompleted Is Nothing) Then
                Me.GetDownloadURL_NewOperationCompleted = AddressOf Me.OnGetDownloadURL_NewOperationCompleted
            End If
            ' p_sLocalIP is sent exactly as given. Nothing here checks that it holds an address.
            Me.InvokeAsync("GetDownloadURL_New", New Object() {p_sClientCode, p_iClientType, p_sLocalIP}, Me.GetDownloadURL_NewOperationCompleted, userState)
        End Sub

        Private Sub OnGetDownloadURL_NewOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDownloadURL_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDownloadURL_NewCompleted(Me, New GetDownloadURL_NewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes no arguments, so the request body is just the empty GetDateTime wrapper plus the
        ''' SOAP header.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"), _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/GetDateTime", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetDateTime() As String
            ' New Object(-1) {} builds a zero-length array. Visual Basic array bounds give the
            ' upper index, and an upper bound of -1 means no elements.
            Dim results() As Object = Me.Invoke("GetDateTime", New Object(-1) {})
            ' The server's time comes back as a String, not a Date, so any parsing or time-zone
            ' handling is up to the caller.
            Return CType(results(0), String)
        End Function

        Public Overloads Sub GetDateTimeAsync()
            Me.GetDateTimeAsync(Nothing)
        End Sub

        Public Overloads Sub GetDateTimeAsync(ByVal userState As Object)
            If (Me.GetDateTimeOperationCompleted Is Nothing) Then
                Me.GetDateTimeOperationCompleted = AddressOf Me.OnGetDateTimeOperationCompleted
            End If
            ' Uses the same empty argument array as the synchronous call. userState is the only
            ' thing that tells concurrent GetDateTime requests apart.
            Me.InvokeAsync("GetDateTime", New Object(-1) {}, Me.GetDateTimeOperationCompleted, userState)
        End Sub

        Private Sub OnGetDateTimeOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDateTimeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDateTimeCompleted(Me, New GetDateTimeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"), _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/BulkOrderCount", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function BulkOrderCount(ByVal ClientType As Integer) As Integer
            Dim results() As Object = Me.Invoke("BulkOrderCount", New Object() {ClientType})
            ' CType unboxes the Integer produced by the serializer. If the response lacked the
            ' element, results(0) would be Nothing and the conversion would give 0, so an absent
            ' count looks the same as a real zero.
            Return CType(results(0), Integer)
        End Function

        Public Overloads Sub BulkOrderCountAsync(ByVal ClientType As Integer)
            Me.BulkOrderCountAsync(ClientType, Nothing)
        End Sub

        ''' <summary>
        ''' ClientType is an Integer here, whereas the download URL calls send a Short. The element
        ''' type on the wire follows each declaration.
        ''' </summary>
        Public Overloads Sub BulkOrderCountAsync(ByVal ClientType As Integer, ByVal userState As Object)
            If (Me.BulkOrderCountOperationCompleted Is Nothing) Then
                Me.BulkOrderCountOperationCompleted = AddressOf Me.OnBulkOrderCountOperationCompleted
            End If
            Me.InvokeAsync("BulkOrderCount", New Object() {ClientType}, Me.BulkOrderCountOperationCompleted, userState)
        End Sub

        Private Sub OnBulkOrderCountOperationCompleted(ByVal arg As Object)
            If (Not (Me.BulkOrderCountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent BulkOrderCountCompleted(Me, New BulkOrderCountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The return is declared base64Binary. The server's bytes arrive base64-encoded inside the
        ''' XML, and the serializer decodes them into the Byte array. Their content is not
        ''' interpreted here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"), _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/getClientCategory", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function getClientCategory(ByVal p_sClientCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("getClientCategory", New Object() {p_sClientCode})
            ' The cast returns the decoded array as it is. A missing element yields Nothing rather
            ' than an empty array.
            Return CType(results(0), Byte())
        End Function

        Public Overloads Sub getClientCategoryAsync(ByVal p_sClientCode As String)
            Me.getClientCategoryAsync(p_sClientCode, Nothing)
        End Sub

        ''' <summary>
        ''' p_sClientCode is the only argument. Async callers get the raw bytes through the Results
        ''' array of getClientCategoryCompleted.
        ''' </summary>
        Public Overloads Sub getClientCategoryAsync(ByVal p_sClientCode As String, ByVal userState As Object)
            If (Me.getClientCategoryOperationCompleted Is Nothing) Then
                Me.getClientCategoryOperationCompleted = AddressOf Me.OngetClientCategoryOperationCompleted
            End If
            Me.InvokeAsync("getClientCategory", New Object() {p_sClientCode}, Me.getClientCategoryOperationCompleted, userState)
        End Sub

        Private Sub OngetClientCategoryOperationCompleted(ByVal arg As Object)
            If (Not (Me.getClientCategoryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getClientCategoryCompleted(Me, New getClientCategoryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Thirteen arguments map to wire elements by position. The serializer converts each Char,
        ''' Double, Long, Date and Boolean to its schema type, and the reply is another
        ''' base64-decoded Byte array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"), _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/OrderEntryRquestForMobile", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function OrderEntryRquestForMobile(ByVal p_sClientCode As String, ByVal p_cOrderFor As Char, ByVal p_cMarketType As Char, ByVal p_dPrice As Double, ByVal p_lOrderID As Long, ByVal p_cOrderType As Char, ByVal p_lTransQty As Long, ByVal p_dtOrderDateTime As Date, ByVal p_lScripCode As Long, ByVal p_cProdType As Char, ByVal p_bAtMarket As Boolean, ByVal p_lRemoteOrderID As Long, ByVal p_lExchOrderID As Long) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The array order must mirror the parameter list exactly because Invoke pairs values
            ' with parameters by position. Swapping two of the Long IDs here would send each under
            ' the other's element name without any compile error.
            Dim results() As Object = Me.Invoke("OrderEntryRquestForMobile", New Object() {p_sClientCode, p_cOrderFor, p_cMarketType, p_dPrice, p_lOrderID, p_cOrderType, p_lTransQty, p_dtOrderDateTime, p_lScripCode, p_cProdType, p_bAtMarket, p_lRemoteOrderID, p_lExchOrderID})
            Return CType(results(0), Byte())
        End Function

        Public Overloads Sub OrderEntryRquestForMobileAsync(ByVal p_sClientCode As String, ByVal p_cOrderFor As Char, ByVal p_cMarketType As Char, ByVal p_dPrice As Double, ByVal p_lOrderID As Long, ByVal p_cOrderType As Char, ByVal p_lTransQty As Long, ByVal p_dtOrderDateTime As Date, ByVal p_lScripCode As Long, ByVal p_cProdType As Char, ByVal p_bAtMarket As Boolean, ByVal p_lRemoteOrderID As Long, ByVal p_lExchOrderID As Long)
            Me.OrderEntryRquestForMobileAsync(p_sClientCode, p_cOrderFor, p_cMarketType, p_dPrice, p_lOrderID, p_cOrderType, p_lTransQty, p_dtOrderDateTime, p_lScripCode, p_cProdType, p_bAtMarket, p_lRemoteOrderID, p_lExchOrderID, Nothing)
        End Sub

        Public Overloads Sub OrderEntryRquestForMobileAsync(ByVal p_sClientCode As String, ByVal p_cOrderFor As Char, ByVal p_cMarketType As Char, ByVal p_dPrice As Double, ByVal p_lOrderID As Long, ByVal p_cOrderType As Char, ByVal p_lTransQty As Long, ByVal p_dtOrderDateTime As Date, ByVal p_lScripCode As Long, ByVal p_cProdType As Char, ByVal p_bAtMarket As Boolean, ByVal p_lRemoteOrderID As Long, ByVal p_lExchOrderID As Long, ByVal userState As Object)
            If (Me.OrderEntryRquestForMobileOperationCompleted Is Nothing) Then
                Me.OrderEntryRquestForMobileOperationCompleted = AddressOf Me.OnOrderEntryRquestForMobileOperationCompleted
            End If
            ' The async array repeats the same thirteen values in the same order. Keep it in step
            ' with the synchronous version whenever an argument is added or moved.
            Me.InvokeAsync("OrderEntryRquestForMobile", New Object() {p_sClientCode, p_cOrderFor, p_cMarketType, p_dPrice, p_lOrderID, p_cOrderType, p_lTransQty, p_dtOrderDateTime, p_lScripCode, p_cProdType, p_bAtMarket, p_lRemoteOrderID, p_lExchOrderID}, Me.OrderEntryRquestForMobileOperationCompleted, userState)
        End Sub

        Private Sub OnOrderEntryRquestForMobileOperationCompleted(ByVal arg As Object)
            If (Not (Me.OrderEntryRquestForMobileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent OrderEntryRquestForMobileCompleted(Me, New OrderEntryRquestForMobileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' bIsCompress is ByRef: its value is sent to the server, and the server's reply for it
        ''' overwrites the caller's variable.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"), _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/getNewlyAddScrip", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function getNewlyAddScrip(ByVal p_lLastLoginDT As Long, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Because of the ByRef parameter, Invoke returns two entries: index 0 is the Byte
            ' array result and index 1 is the value returned for bIsCompress.
            Dim results() As Object = Me.Invoke("getNewlyAddScrip", New Object() {p_lLastLoginDT, bIsCompress})
            ' The flag is written back before the return, so the caller's variable reflects the
            ' server's reply and can be checked before the returned bytes are used.
            bIsCompress = CType(results(1), Boolean)
            Return CType(results(0), Byte())
        End Function

        ''' <summary>
        ''' The async overloads take bIsCompress ByVal, so the updated flag never flows back into
        ''' the argument. Handlers of getNewlyAddScripCompleted must read it from index 1 of the
        ''' Results array.
        ''' </summary>
        Public Overloads Sub getNewlyAddScripAsync(ByVal p_lLastLoginDT As Long, ByVal bIsCompress As Boolean)
            Me.getNewlyAddScripAsync(p_lLastLoginDT, bIsCompress, Nothing)
        End Sub

        Public Overloads Sub getNewlyAddScripAsync(ByVal p_lLastLoginDT As Long, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.getNewlyAddScripOperationCompleted Is Nothing) Then
                Me.getNewlyAddScripOperationCompleted = AddressOf Me.OngetNewlyAddScripOperationCompleted
            End If
            Me.InvokeAsync("getNewlyAddScrip", New Object() {p_lLastLoginDT, bIsCompress}, Me.getNewlyAddScripOperationCompleted, userState)
        End Sub

        Private Sub OngetNewlyAddScripOperationCompleted(ByVal arg As Object)
            If (Not (Me.getNewlyAddScripCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results carries both the bytes and the returned flag, at positions 0 and 1, the
                ' same positions the synchronous method reads.
                RaiseEvent getNewlyAddScripCompleted(Me, New getNewlyAddScripCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Returns a DataSet, which the serializer rebuilds from the schema and rows the server
        ''' places in the response. userid and Password are sent as ordinary body elements.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"), _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/IWINLoginGlobal", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function IWINLoginGlobal(ByVal userid As String, ByVal Password As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("IWINLoginGlobal", New Object() {userid, Password})
            ' A Nothing DataSet is possible if the response omits the element, so check it before
            ' reading its tables.
            Return CType(results(0), System.Data.DataSet)
        End Function

        Public Overloads Sub IWINLoginGlobalAsync(ByVal userid As String, ByVal Password As String)
            Me.IWINLoginGlobalAsync(userid, Password, Nothing)
        End Sub

        ''' <summary>
        ''' Async login follows the usual pattern. The returned DataSet reaches
        ''' IWINLoginGlobalCompleted handlers at index 0 of Results.
        ''' </summary>
        Public Overloads Sub IWINLoginGlobalAsync(ByVal userid As String, ByVal Password As String, ByVal userState As Object)
            If (Me.IWINLoginGlobalOperationCompleted Is Nothing) Then
                Me.IWINLoginGlobalOperationCompleted = AddressOf Me.OnIWINLoginGlobalOperationCompleted
            End If
            Me.InvokeAsync("IWINLoginGlobal", New Object() {userid, Password}, Me.IWINLoginGlobalOperationCompleted, userState)
        End Sub

        Private Sub OnIWINLoginGlobalOperationCompleted(ByVal arg As Object)
            If (Not (Me.IWINLoginGlobalCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent IWINLoginGlobalCompleted(Me, New IWINLoginGlobalCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' A single-argument call that returns the server's text reply. The format of that string
        ''' is defined by the service, not here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"), _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/ForgotPassword_PWDReset", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function ForgotPassword_PWDReset(ByVal Clientcode As String) As String
            Dim results() As Object = Me.Invoke("ForgotPassword_PWDReset", New Object() {Clientcode})
            Return CType(results(0), String)
        End Function

        Public Overloads Sub ForgotPassword_PWDResetAsync(ByVal Clientcode As String)
            Me.ForgotPassword_PWDResetAsync(Clientcode, Nothing)
        End Sub

        ''' <summary>
        ''' Clientcode is the only element in the request array, matching the synchronous
        ''' ForgotPassword_PWDReset.
        ''' </summary>
        Public Overloads Sub ForgotPassword_PWDResetAsync(ByVal Clientcode As String, ByVal userState As Object)
            If (Me.ForgotPassword_PWDResetOperationCompleted Is Nothing) Then
                Me.ForgotPassword_PWDResetOperationCompleted = AddressOf Me.OnForgotPassword_PWDResetOperationCompleted
            End If
            Me.InvokeAsync("ForgotPassword_PWDReset", New Object() {Clientcode}, Me.ForgotPassword_PWDResetOperationCompleted, userState)
        End Sub

        Private Sub OnForgotPassword_PWDResetOperationCompleted(ByVal arg As Object)
            If (Not (Me.ForgotPassword_PWDResetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ForgotPassword_PWDResetCompleted(Me, New ForgotPassword_PWDResetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Differs from ForgotPassword_PWDReset by an Integer iRequestType, sent as a second
        ''' element. The value is passed through unchecked, so its valid range is whatever the
        ''' service accepts.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"), _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/ForgotPassword_PWDResetNew", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function ForgotPassword_PWDResetNew(ByVal Clientcode As String, ByVal iRequestType As Integer) As String
            Dim results() As Object = Me.Invoke("ForgotPassword_PWDResetNew", New Object() {Clientcode, iRequestType})
            Return CType(results(0), String)
        End Function

        Public Overloads Sub ForgotPassword_PWDResetNewAsync(ByVal Clientcode As String, ByVal iRequestType As Integer)
            Me.ForgotPassword_PWDResetNewAsync(Clientcode, iRequestType, Nothing)
        End Sub

        ''' <summary>
        ''' Sends Clientcode and iRequestType in parameter order and reports through
        ''' ForgotPassword_PWDResetNewCompleted.
        ''' </summary>
        Public Overloads Sub ForgotPassword_PWDResetNewAsync(ByVal Clientcode As String, ByVal iRequestType As Integer, ByVal userState As Object)
            If (Me.ForgotPassword_PWDResetNewOperationCompleted Is Nothing) Then
                Me.ForgotPassword_PWDResetNewOperationCompleted = AddressOf Me.OnForgotPassword_PWDResetNewOperationCompleted
            End If
            Me.InvokeAsync("ForgotPassword_PWDResetNew", New Object() {Clientcode, iRequestType}, Me.ForgotPassword_PWDResetNewOperationCompleted, userState)
        End Sub

        Private Sub OnForgotPassword_PWDResetNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.ForgotPassword_PWDResetNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ForgotPassword_PWDResetNewCompleted(Me, New ForgotPassword_PWDResetNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Reason is ByRef: whatever the caller passes in is sent, then replaced by the server's
        ''' value. The Boolean at index 0 is the method's result.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"), _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/IsRegisteredForOTP_TradeLine", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function IsRegisteredForOTP_TradeLine(ByVal ClientCode As String, ByRef Reason As String) As Boolean
            ' results has two entries here: the Boolean return at index 0 and Reason at index 1.
            Dim results() As Object = Me.Invoke("IsRegisteredForOTP_TradeLine", New Object() {ClientCode, Reason})
            ' Reason is written back whatever the Boolean result is, so callers should not assume
            ' it is empty when the result is True.
            Reason = CType(results(1), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' As with the other async forms, Reason is ByVal here, so the server's reason reaches
        ''' IsRegisteredForOTP_TradeLineCompleted handlers only through Results(1).
        ''' </summary>
        Public Overloads Sub IsRegisteredForOTP_TradeLineAsync(ByVal ClientCode As String, ByVal Reason As String)
            Me.IsRegisteredForOTP_TradeLineAsync(ClientCode, Reason, Nothing)
        End Sub

        Public Overloads Sub IsRegisteredForOTP_TradeLineAsync(ByVal ClientCode As String, ByVal Reason As String, ByVal userState As Object)
            If (Me.IsRegisteredForOTP_TradeLineOperationCompleted Is Nothing) Then
                Me.IsRegisteredForOTP_TradeLineOperationCompleted = AddressOf Me.OnIsRegisteredForOTP_TradeLineOperationCompleted
            End If
            Me.InvokeAsync("IsRegisteredForOTP_TradeLine", New Object() {ClientCode, Reason}, Me.IsRegisteredForOTP_TradeLineOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raised only when a handler is attached. Results holds the Boolean at 0 and Reason at 1.
        ''' </summary>
        Private Sub OnIsRegisteredForOTP_TradeLineOperationCompleted(ByVal arg As Object)
            If (Not (Me.IsRegisteredForOTP_TradeLineCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent IsRegisteredForOTP_TradeLineCompleted(Me, New IsRegisteredForOTP_TradeLineCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' OTP and Reason are both ByRef, so Invoke returns three entries in parameter order: the
        ''' Boolean verdict, then OTP, then Reason.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"), _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/IsOTPValid", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function IsOTPValid(ByVal ClientCode As String, ByRef OTP As Integer, ByRef Reason As String) As Boolean
            Dim results() As Object = Me.Invoke("IsOTPValid", New Object() {ClientCode, OTP, Reason})
            ' OTP is overwritten with the value the server sends back, so the caller's original
            ' value is not kept after the call.
            OTP = CType(results(1), Integer)
            ' Reason is read from index 2. These indexes follow the order of the ByRef parameters,
            ' so reordering the parameters means shifting these lines as well.
            Reason = CType(results(2), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Forwards with no userState. OTP and Reason are ByVal here, so their returned values are
        ''' available only through the completion results.
        ''' </summary>
        Public Overloads Sub IsOTPValidAsync(ByVal ClientCode As String, ByVal OTP As Integer, ByVal Reason As String)
            Me.IsOTPValidAsync(ClientCode, OTP, Reason, Nothing)
        End Sub

        ''' <summary>
        ''' Like the other async entry points, it binds IsOTPValidOperationCompleted on first use
        ''' and reuses it afterwards.
        ''' </summary>
        Public Overloads Sub IsOTPValidAsync(ByVal ClientCode As String, ByVal OTP As Integer, ByVal Reason As String, ByVal userState As Object)
            If (Me.IsOTPValidOperationCompleted Is Nothing) Then
                Me.IsOTPValidOperationCompleted = AddressOf Me.OnIsOTPValidOperationCompleted
            End If
            ' Starts the call with the bound callback, which receives an InvokeCompletedEventArgs
            ' once the reply, fault or cancellation arrives.
            Me.InvokeAsync("IsOTPValid", New Object() {ClientCode, OTP, Reason}, Me.IsOTPValidOperationCompleted, userState)
        End Sub

    End Class

End Namespace
