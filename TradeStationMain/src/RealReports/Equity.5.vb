' Client-side SOAP calls to a remote market-data and order service, built on
' SoapHttpClientProtocol. Each operation comes in three parts. A blocking function calls Invoke
' and unpacks the returned object array. Two Async overloads pass the same argument array to
' InvokeAsync. A private callback turns the framework's completion arguments into a typed event.
' Every operation carries the SOAP header held in the member named SecuredHeaderValue, so whatever
' that member holds when a call starts goes out with it. Each operation keeps its own lazily
' created completion delegate in a field, and every later async call of that operation reuses it.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace RealReports
    
    Partial Public Class Equity
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' The header attribute makes the proxy serialize the member named SecuredHeaderValue into
        ''' the request's SOAP header. Document/literal wrapped style puts the arguments inside one
        ''' element named after the operation, in the request namespace. The action URI, both
        ''' namespaces and the parameter names must therefore match the service contract exactly, or
        ''' the server will not bind the arguments.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/TickDataNew", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TickDataNew(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Invoke returns the return value first and then each ByRef argument in declaration
            ' order, so results(0) is the byte payload and results(1) is the server's compression
            ' flag. The argument array is read by position, so its order must follow the
            ' signature.
            Dim results() As Object = Me.Invoke("TickDataNew", New Object() {BytesRes, p_ConnectionType, bIsCompress})
            ' The caller's flag is overwritten with the server's answer. Passing False and getting
            ' back {bytes, True} leaves bIsCompress True. A missing value converts to False,
            ' because CType of Nothing to Boolean gives False.
            bIsCompress = CType(results(1),Boolean)
            ' A payload of Nothing passes straight through, so callers must check for it before
            ' reading Length or decompressing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Passes Nothing as the user state, so the completion handler cannot tell concurrent calls
        ''' of this operation apart by state.
        ''' </summary>
        Public Overloads Sub TickDataNewAsync(ByVal BytesRes() As Byte, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            Me.TickDataNewAsync(BytesRes, p_ConnectionType, bIsCompress, Nothing)
        End Sub
        
        ''' <summary>
        ''' Here bIsCompress is ByVal, so the flag the server returns reaches the caller only
        ''' through the completed event's results, never through this variable.
        ''' </summary>
        Public Overloads Sub TickDataNewAsync(ByVal BytesRes() As Byte, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            ' The callback delegate is built once and cached in the field, so later calls reuse
            ' the same instance instead of allocating a new one each time.
            If (Me.TickDataNewOperationCompleted Is Nothing) Then
                Me.TickDataNewOperationCompleted = AddressOf Me.OnTickDataNewOperationCompleted
            End If
            ' InvokeAsync returns at once while the request runs in the background. The callback
            ' is posted through the synchronization context captured here, so in a UI application
            ' the event fires on the thread that started the call. A non-Nothing userState must be
            ' unique among calls still running, or the framework rejects the new call.
            Me.InvokeAsync("TickDataNew", New Object() {BytesRes, p_ConnectionType, bIsCompress}, Me.TickDataNewOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the framework's completion arguments, whether the call succeeded, failed or was
        ''' cancelled, and republishes them as the typed TickDataNewCompleted event.
        ''' </summary>
        Private Sub OnTickDataNewOperationCompleted(ByVal arg As Object)
            ' TickDataNewCompletedEvent is the backing field the compiler creates for the event.
            ' Checking it for Nothing skips building event arguments when no handler is attached.
            If (Not (Me.TickDataNewCompletedEvent) Is Nothing) Then
                ' The cast holds because InvokeAsync hands its callback an
                ' InvokeCompletedEventArgs.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are forwarded unchanged. On failure or
                ' cancellation the results carry no usable payload, so handlers should look at
                ' Error and Cancelled before reading the data.
                RaiseEvent TickDataNewCompleted(Me, New TickDataNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Uses the same header and wrapped-literal binding as the byte operations, but returns an
        ''' XML element and takes no compression flag.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetHistoricalTickData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetHistoricalTickData(ByVal p_sExch As String, ByVal p_sExchType As String, ByVal p_sScripCode As Integer, ByVal p_FromDate As Date, ByVal p_Todate As Date) As System.Xml.XmlElement
            ' The two Date values are serialized as xs:dateTime with the offset implied by their
            ' Kind, and the scrip code goes as xs:int. Callers should therefore pass dates whose
            ' Kind the service expects.
            Dim results() As Object = Me.Invoke("GetHistoricalTickData", New Object() {p_sExch, p_sExchType, p_sScripCode, p_FromDate, p_Todate})
            ' results(0) is the response as a parsed XML element, and the caller walks its
            ' children. An empty response yields Nothing.
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as the user state to the full overload below.
        ''' </summary>
        Public Overloads Sub GetHistoricalTickDataAsync(ByVal p_sExch As String, ByVal p_sExchType As String, ByVal p_sScripCode As Integer, ByVal p_FromDate As Date, ByVal p_Todate As Date)
            Me.GetHistoricalTickDataAsync(p_sExch, p_sExchType, p_sScripCode, p_FromDate, p_Todate, Nothing)
        End Sub
        
        ''' <summary>
        ''' The array handed to InvokeAsync must keep the parameter order of the synchronous
        ''' GetHistoricalTickData, because that method's metadata drives serialization.
        ''' </summary>
        Public Overloads Sub GetHistoricalTickDataAsync(ByVal p_sExch As String, ByVal p_sExchType As String, ByVal p_sScripCode As Integer, ByVal p_FromDate As Date, ByVal p_Todate As Date, ByVal userState As Object)
            If (Me.GetHistoricalTickDataOperationCompleted Is Nothing) Then
                Me.GetHistoricalTickDataOperationCompleted = AddressOf Me.OnGetHistoricalTickDataOperationCompleted
            End If
            ' The operation name is used to look up the attributes of the synchronous method with
            ' that name. Renaming GetHistoricalTickData without changing this string breaks the
            ' async path while the blocking one keeps working.
            Me.InvokeAsync("GetHistoricalTickData", New Object() {p_sExch, p_sExchType, p_sScripCode, p_FromDate, p_Todate}, Me.GetHistoricalTickDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raised on the captured context once the historical tick request finishes, with the XML
        ''' result or the error inside the event arguments.
        ''' </summary>
        Private Sub OnGetHistoricalTickDataOperationCompleted(ByVal arg As Object)
            ' Skips all work when nothing is subscribed to GetHistoricalTickDataCompleted.
            If (Not (Me.GetHistoricalTickDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetHistoricalTickDataCompleted(Me, New GetHistoricalTickDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the scrip details as a plain string element rather than bytes or XML.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetScripDetail", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetScripDetail(ByVal lScripCode As Long, ByVal cExch As Char, ByVal cExchType As Char, ByVal ConnectionType As ClientConnectionTypes) As String
            ' XmlSerializer sends each Char as its numeric character code, so an exchange passed
            ' as 'N' goes out as 78, and the service must read it that way. lScripCode is sent as
            ' xs:long.
            Dim results() As Object = Me.Invoke("GetScripDetail", New Object() {lScripCode, cExch, cExchType, ConnectionType})
            ' A nil response gives Nothing rather than an empty string, so callers should test for
            ' Nothing before parsing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Shorthand for the full overload with no user state.
        ''' </summary>
        Public Overloads Sub GetScripDetailAsync(ByVal lScripCode As Long, ByVal cExch As Char, ByVal cExchType As Char, ByVal ConnectionType As ClientConnectionTypes)
            Me.GetScripDetailAsync(lScripCode, cExch, cExchType, ConnectionType, Nothing)
        End Sub
        
        ''' <summary>
        ''' No ByRef parameters here, so the completed event's results hold only the detail string.
        ''' </summary>
        Public Overloads Sub GetScripDetailAsync(ByVal lScripCode As Long, ByVal cExch As Char, ByVal cExchType As Char, ByVal ConnectionType As ClientConnectionTypes, ByVal userState As Object)
            If (Me.GetScripDetailOperationCompleted Is Nothing) Then
                ' Created on first use and cached, like the other operations' callbacks.
                Me.GetScripDetailOperationCompleted = AddressOf Me.OnGetScripDetailOperationCompleted
            End If
            ' Same argument order as the synchronous call; a mismatch would send the Char codes in
            ' the wrong slots.
            Me.InvokeAsync("GetScripDetail", New Object() {lScripCode, cExch, cExchType, ConnectionType}, Me.GetScripDetailOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the finished GetScripDetail call to subscribers of GetScripDetailCompleted.
        ''' </summary>
        Private Sub OnGetScripDetailOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetScripDetailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the framework results in the operation-specific args type so handlers can
                ' read the string result.
                RaiseEvent GetScripDetailCompleted(Me, New GetScripDetailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a client code, a broker order number and a rejection message, and gets back a
        ''' Short status.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/OrderRejectedByRMS", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OrderRejectedByRMS(ByVal p_ClientCode As String, ByVal p_BrokerOrderID As Long, ByVal p_RejectionMsg As String) As Short
            ' p_BrokerOrderID travels as xs:long, and both strings are sent as given, with Nothing
            ' leaving its element out of the request.
            Dim results() As Object = Me.Invoke("OrderRejectedByRMS", New Object() {p_ClientCode, p_BrokerOrderID, p_RejectionMsg})
            ' The boxed Short is unboxed by CType. A response with no value would yield 0 through
            ' CType of Nothing, and a caller cannot tell that apart from a real zero status.
            Return CType(results(0),Short)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as the user state, so concurrent rejection reports cannot be matched to
        ''' their requests by state.
        ''' </summary>
        Public Overloads Sub OrderRejectedByRMSAsync(ByVal p_ClientCode As String, ByVal p_BrokerOrderID As Long, ByVal p_RejectionMsg As String)
            Me.OrderRejectedByRMSAsync(p_ClientCode, p_BrokerOrderID, p_RejectionMsg, Nothing)
        End Sub
        
        ''' <summary>
        ''' Give a distinct userState, such as the order number, when several rejections are
        ''' reported at once, so each completion can be matched to its order.
        ''' </summary>
        Public Overloads Sub OrderRejectedByRMSAsync(ByVal p_ClientCode As String, ByVal p_BrokerOrderID As Long, ByVal p_RejectionMsg As String, ByVal userState As Object)
            If (Me.OrderRejectedByRMSOperationCompleted Is Nothing) Then
                ' The cached delegate points at the private handler below.
                Me.OrderRejectedByRMSOperationCompleted = AddressOf Me.OnOrderRejectedByRMSOperationCompleted
            End If
            ' Returns before the service has recorded the rejection; the Short status arrives only
            ' through the completed event.
            Me.InvokeAsync("OrderRejectedByRMS", New Object() {p_ClientCode, p_BrokerOrderID, p_RejectionMsg}, Me.OrderRejectedByRMSOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the framework completion into the typed OrderRejectedByRMSCompleted event.
        ''' </summary>
        Private Sub OnOrderRejectedByRMSOperationCompleted(ByVal arg As Object)
            ' Checks the compiler-made backing field so nothing is built when no handler is
            ' attached.
            If (Not (Me.OrderRejectedByRMSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent OrderRejectedByRMSCompleted(Me, New OrderRejectedByRMSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fetches scrip changes since a point given as an integer, returning base64 bytes plus the
        ''' in-out compression flag.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetLatestScripUpdate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLatestScripUpdate(ByVal LastLogindt As Integer, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' LastLogindt is a plain Integer, not a Date, so the caller is responsible for
            ' encoding it the way the service expects. bIsCompress goes out in the request and
            ' comes back at index 1.
            Dim results() As Object = Me.Invoke("GetLatestScripUpdate", New Object() {LastLogindt, bIsCompress})
            ' Replaces the caller's flag with the server's, so the same variable must not be
            ' reused as an input for the next call without resetting it.
            bIsCompress = CType(results(1),Boolean)
            ' The payload's meaning depends on the flag just read, so read the flag before
            ' decoding the bytes.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Passes Nothing as the user state to the full overload.
        ''' </summary>
        Public Overloads Sub GetLatestScripUpdateAsync(ByVal LastLogindt As Integer, ByVal bIsCompress As Boolean)
            Me.GetLatestScripUpdateAsync(LastLogindt, bIsCompress, Nothing)
        End Sub
        
        ''' <summary>
        ''' The flag passed here is sent but not updated; the returned flag is available only in the
        ''' completed event.
        ''' </summary>
        Public Overloads Sub GetLatestScripUpdateAsync(ByVal LastLogindt As Integer, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.GetLatestScripUpdateOperationCompleted Is Nothing) Then
                ' Lazily binds the cached callback for GetLatestScripUpdate.
                Me.GetLatestScripUpdateOperationCompleted = AddressOf Me.OnGetLatestScripUpdateOperationCompleted
            End If
            ' The two-element array matches the two parameters of the synchronous method in order.
            Me.InvokeAsync("GetLatestScripUpdate", New Object() {LastLogindt, bIsCompress}, Me.GetLatestScripUpdateOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Delivers the update bytes, or the error, to GetLatestScripUpdateCompleted subscribers.
        ''' </summary>
        Private Sub OnGetLatestScripUpdateOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLatestScripUpdateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLatestScripUpdateCompleted(Me, New GetLatestScripUpdateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the same integer cut-off as GetLatestScripUpdate but returns XML and has no
        ''' compression flag in either direction.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetLatestScripUpdateNew", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLatestScripUpdateNew(ByVal LastLogindt As Integer) As System.Xml.XmlElement
            ' The argument array has one element, so results holds only the returned element.
            Dim results() As Object = Me.Invoke("GetLatestScripUpdateNew", New Object() {LastLogindt})
            ' Nothing comes back if the service returns an empty response.
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as the user state to the full overload.
        ''' </summary>
        Public Overloads Sub GetLatestScripUpdateNewAsync(ByVal LastLogindt As Integer)
            Me.GetLatestScripUpdateNewAsync(LastLogindt, Nothing)
        End Sub
        
        ''' <summary>
        ''' Because this operation has its own delegate field, its calls never share a callback with
        ''' GetLatestScripUpdate.
        ''' </summary>
        Public Overloads Sub GetLatestScripUpdateNewAsync(ByVal LastLogindt As Integer, ByVal userState As Object)
            If (Me.GetLatestScripUpdateNewOperationCompleted Is Nothing) Then
                Me.GetLatestScripUpdateNewOperationCompleted = AddressOf Me.OnGetLatestScripUpdateNewOperationCompleted
            End If
            ' Uses the operation name GetLatestScripUpdateNew, which selects this method's
            ' attributes and the matching action URI.
            Me.InvokeAsync("GetLatestScripUpdateNew", New Object() {LastLogindt}, Me.GetLatestScripUpdateNewOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetLatestScripUpdateNewCompleted with the XML result, the error or the
        ''' cancellation.
        ''' </summary>
        Private Sub OnGetLatestScripUpdateNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLatestScripUpdateNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLatestScripUpdateNewCompleted(Me, New GetLatestScripUpdateNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as TickDataNew: a request byte array, a connection type and an in-out
        ''' compression flag, with bytes returned.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EODChart", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EODChart(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' BytesRes is base64-encoded into the request, so it grows to 4 × ceil(n/3)
            ' characters. For example, 300 bytes become 400 characters.
            Dim results() As Object = Me.Invoke("EODChart", New Object() {BytesRes, p_ConnectionType, bIsCompress})
            ' As with the other byte operations, index 1 of the results is the compression flag
            ' the server reports.
            bIsCompress = CType(results(1),Boolean)
            ' Returns the response bytes as decoded from base64; they may be Nothing if the
            ' element was absent.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Passes Nothing as the user state to the full overload.
        ''' </summary>
        Public Overloads Sub EODChartAsync(ByVal BytesRes() As Byte, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            Me.EODChartAsync(BytesRes, p_ConnectionType, bIsCompress, Nothing)
        End Sub
        
        ''' <summary>
        ''' Passes the flag by value, so only the event carries the server's answer.
        ''' </summary>
        Public Overloads Sub EODChartAsync(ByVal BytesRes() As Byte, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.EODChartOperationCompleted Is Nothing) Then
                Me.EODChartOperationCompleted = AddressOf Me.OnEODChartOperationCompleted
            End If
            ' Each call sends a fresh argument array, so changing BytesRes after this returns does
            ' not alter what is sent.
            Me.InvokeAsync("EODChart", New Object() {BytesRes, p_ConnectionType, bIsCompress}, Me.EODChartOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Publishes the EOD chart completion to EODChartCompleted handlers.
        ''' </summary>
        Private Sub OnEODChartOperationCompleted(ByVal arg As Object)
            If (Not (Me.EODChartCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent EODChartCompleted(Me, New EODChartCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes six arguments, and bIsCompress is the only ByRef among them.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetLastIntraDayChart", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLastIntraDayChart(ByVal p_lScripCode As Long, ByVal p_Day As Integer, ByVal p_sExch As String, ByVal p_sExchType As String, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Only the ByRef flag is echoed back, so results has two entries: index 0 is the
            ' payload and index 1 is the flag. The other five arguments are not returned.
            Dim results() As Object = Me.Invoke("GetLastIntraDayChart", New Object() {p_lScripCode, p_Day, p_sExch, p_sExchType, p_ConnectionType, bIsCompress})
            ' The caller's flag becomes whatever the server sent back.
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Passes Nothing as the user state to the full overload.
        ''' </summary>
        Public Overloads Sub GetLastIntraDayChartAsync(ByVal p_lScripCode As Long, ByVal p_Day As Integer, ByVal p_sExch As String, ByVal p_sExchType As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            Me.GetLastIntraDayChartAsync(p_lScripCode, p_Day, p_sExch, p_sExchType, p_ConnectionType, bIsCompress, Nothing)
        End Sub
        
        ''' <summary>
        ''' p_Day travels as a plain xs:int, with no range check on this side.
        ''' </summary>
        Public Overloads Sub GetLastIntraDayChartAsync(ByVal p_lScripCode As Long, ByVal p_Day As Integer, ByVal p_sExch As String, ByVal p_sExchType As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.GetLastIntraDayChartOperationCompleted Is Nothing) Then
                Me.GetLastIntraDayChartOperationCompleted = AddressOf Me.OnGetLastIntraDayChartOperationCompleted
            End If
            ' Argument order here must stay identical to the synchronous GetLastIntraDayChart.
            Me.InvokeAsync("GetLastIntraDayChart", New Object() {p_lScripCode, p_Day, p_sExch, p_sExchType, p_ConnectionType, bIsCompress}, Me.GetLastIntraDayChartOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the intraday chart result to GetLastIntraDayChartCompleted subscribers.
        ''' </summary>
        Private Sub OnGetLastIntraDayChartOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLastIntraDayChartCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLastIntraDayChartCompleted(Me, New GetLastIntraDayChartCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Has the same parameter list as GetLastThreeDayChartNew. Only the action URI and the
        ''' operation name differ, and they alone route the call to a different server operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetLastThreeDayChart", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLastThreeDayChart(ByVal p_lScripCode As Long, ByVal p_sExch As String, ByVal p_sExchType As String, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Five arguments with one ByRef, so the results array holds the payload and the
            ' returned flag.
            Dim results() As Object = Me.Invoke("GetLastThreeDayChart", New Object() {p_lScripCode, p_sExch, p_sExchType, p_ConnectionType, bIsCompress})
            bIsCompress = CType(results(1),Boolean)
            ' The bytes are returned as the service sent them, with the flag telling how they are
            ' packed.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Passes Nothing as the user state to the full overload.
        ''' </summary>
        Public Overloads Sub GetLastThreeDayChartAsync(ByVal p_lScripCode As Long, ByVal p_sExch As String, ByVal p_sExchType As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            Me.GetLastThreeDayChartAsync(p_lScripCode, p_sExch, p_sExchType, p_ConnectionType, bIsCompress, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async counterpart of GetLastThreeDayChart; the returned flag arrives only in the event
        ''' arguments.
        ''' </summary>
        Public Overloads Sub GetLastThreeDayChartAsync(ByVal p_lScripCode As Long, ByVal p_sExch As String, ByVal p_sExchType As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.GetLastThreeDayChartOperationCompleted Is Nothing) Then
                Me.GetLastThreeDayChartOperationCompleted = AddressOf Me.OnGetLastThreeDayChartOperationCompleted
            End If
            ' The name string must be GetLastThreeDayChart exactly, or the call would bind to the
            ' other three-day operation's attributes or fail.
            Me.InvokeAsync("GetLastThreeDayChart", New Object() {p_lScripCode, p_sExch, p_sExchType, p_ConnectionType, bIsCompress}, Me.GetLastThreeDayChartOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetLastThreeDayChartCompleted with the framework results.
        ''' </summary>
        Private Sub OnGetLastThreeDayChartOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLastThreeDayChartCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLastThreeDayChartCompleted(Me, New GetLastThreeDayChartCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Differs from GetLastThreeDayChart only in the action URI and operation name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetLastThreeDayChartNew", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLastThreeDayChartNew(ByVal p_lScripCode As Long, ByVal p_sExch As String, ByVal p_sExchType As String, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Same results layout as the older three-day call: index 0 is the payload, index 1 is
            ' the flag.
            Dim results() As Object = Me.Invoke("GetLastThreeDayChartNew", New Object() {p_lScripCode, p_sExch, p_sExchType, p_ConnectionType, bIsCompress})
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Passes Nothing as the user state to the full overload.
        ''' </summary>
        Public Overloads Sub GetLastThreeDayChartNewAsync(ByVal p_lScripCode As Long, ByVal p_sExch As String, ByVal p_sExchType As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            Me.GetLastThreeDayChartNewAsync(p_lScripCode, p_sExch, p_sExchType, p_ConnectionType, bIsCompress, Nothing)
        End Sub
        
        ''' <summary>
        ''' Uses its own cached delegate, separate from the older three-day operation's.
        ''' </summary>
        Public Overloads Sub GetLastThreeDayChartNewAsync(ByVal p_lScripCode As Long, ByVal p_sExch As String, ByVal p_sExchType As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.GetLastThreeDayChartNewOperationCompleted Is Nothing) Then
                Me.GetLastThreeDayChartNewOperationCompleted = AddressOf Me.OnGetLastThreeDayChartNewOperationCompleted
            End If
            ' Sends the arguments under the operation name GetLastThreeDayChartNew.
            Me.InvokeAsync("GetLastThreeDayChartNew", New Object() {p_lScripCode, p_sExch, p_sExchType, p_ConnectionType, bIsCompress}, Me.GetLastThreeDayChartNewOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards completion to GetLastThreeDayChartNewCompleted handlers.
        ''' </summary>
        Private Sub OnGetLastThreeDayChartNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLastThreeDayChartNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLastThreeDayChartNewCompleted(Me, New GetLastThreeDayChartNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Requests the order book for a manager code and returns base64 bytes with the in-out
        ''' compression flag.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/OrderBookForAllClient", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OrderBookForAllClient(ByVal p_sManagerCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The manager code goes as a string element, and bIsCompress comes back at index 1 of
            ' the results.
            Dim results() As Object = Me.Invoke("OrderBookForAllClient", New Object() {p_sManagerCode, p_ConnectionType, bIsCompress})
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Passes Nothing as the user state to the full overload.
        ''' </summary>
        Public Overloads Sub OrderBookForAllClientAsync(ByVal p_sManagerCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            Me.OrderBookForAllClientAsync(p_sManagerCode, p_ConnectionType, bIsCompress, Nothing)
        End Sub
        
        ''' <summary>
        ''' The flag given here is sent but never updated for the caller.
        ''' </summary>
        Public Overloads Sub OrderBookForAllClientAsync(ByVal p_sManagerCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.OrderBookForAllClientOperationCompleted Is Nothing) Then
                Me.OrderBookForAllClientOperationCompleted = AddressOf Me.OnOrderBookForAllClientOperationCompleted
            End If
            ' The name string selects OrderBookForAllClient's header and binding attributes.
            Me.InvokeAsync("OrderBookForAllClient", New Object() {p_sManagerCode, p_ConnectionType, bIsCompress}, Me.OrderBookForAllClientOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises OrderBookForAllClientCompleted with the order book bytes or the error.
        ''' </summary>
        Private Sub OnOrderBookForAllClientOperationCompleted(ByVal arg As Object)
            If (Not (Me.OrderBookForAllClientCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent OrderBookForAllClientCompleted(Me, New OrderBookForAllClientCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' XML form of the manager order book request: no compression flag, and an element comes
        ''' back instead of bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/OrderBookForAllClientXML", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OrderBookForAllClientXML(ByVal p_sManagerCode As String, ByVal p_ConnectionType As ClientConnectionTypes) As System.Xml.XmlElement
            ' Two arguments and no ByRef, so the results array has only the returned element.
            Dim results() As Object = Me.Invoke("OrderBookForAllClientXML", New Object() {p_sManagerCode, p_ConnectionType})
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as the user state to the full overload.
        ''' </summary>
        Public Overloads Sub OrderBookForAllClientXMLAsync(ByVal p_sManagerCode As String, ByVal p_ConnectionType As ClientConnectionTypes)
            Me.OrderBookForAllClientXMLAsync(p_sManagerCode, p_ConnectionType, Nothing)
        End Sub
        
        ''' <summary>
        ''' Shares nothing with the byte-returning order book call; each has its own delegate field.
        ''' </summary>
        Public Overloads Sub OrderBookForAllClientXMLAsync(ByVal p_sManagerCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal userState As Object)
            If (Me.OrderBookForAllClientXMLOperationCompleted Is Nothing) Then
                Me.OrderBookForAllClientXMLOperationCompleted = AddressOf Me.OnOrderBookForAllClientXMLOperationCompleted
            End If
            ' Sends the manager code and connection type in the same order as the synchronous
            ' method.
            Me.InvokeAsync("OrderBookForAllClientXML", New Object() {p_sManagerCode, p_ConnectionType}, Me.OrderBookForAllClientXMLOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Publishes the XML order book result to OrderBookForAllClientXMLCompleted subscribers.
        ''' </summary>
        Private Sub OnOrderBookForAllClientXMLOperationCompleted(ByVal arg As Object)
            If (Not (Me.OrderBookForAllClientXMLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent OrderBookForAllClientXMLCompleted(Me, New OrderBookForAllClientXMLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns base64 bytes, but unlike the other byte-returning operations it has no
        ''' compression flag in either direction.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/OrdersBookForManager", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OrdersBookForManager(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' With no ByRef parameter, results holds only the payload at index 0.
            Dim results() As Object = Me.Invoke("OrdersBookForManager", New Object() {p_sClientCode, p_ConnectionType})
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Passes Nothing as the user state to the full overload.
        ''' </summary>
        Public Overloads Sub OrdersBookForManagerAsync(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes)
            Me.OrdersBookForManagerAsync(p_sClientCode, p_ConnectionType, Nothing)
        End Sub
        
        ''' <summary>
        ''' The completion delegate is cached on first use like the others.
        ''' </summary>
        Public Overloads Sub OrdersBookForManagerAsync(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal userState As Object)
            If (Me.OrdersBookForManagerOperationCompleted Is Nothing) Then
                Me.OrdersBookForManagerOperationCompleted = AddressOf Me.OnOrdersBookForManagerOperationCompleted
            End If
            ' The name string must match OrdersBookForManager, with its plural spelling, for the
            ' attribute lookup to succeed.
            Me.InvokeAsync("OrdersBookForManager", New Object() {p_sClientCode, p_ConnectionType}, Me.OrdersBookForManagerOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards completion of the manager order book call to its typed event.
        ''' </summary>
        Private Sub OnOrdersBookForManagerOperationCompleted(ByVal arg As Object)
            If (Not (Me.OrdersBookForManagerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Hands Results, Error, Cancelled and UserState unchanged to
                ' OrdersBookForManagerCompleted handlers.
                RaiseEvent OrdersBookForManagerCompleted(Me, New OrdersBookForManagerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
