' Exposes each operation of one SOAP web service as a typed client method, built on
' SoapHttpClientProtocol. Every operation comes in three shapes that share one route to the wire:
' a blocking function that calls Invoke and unpacks the returned object array, a pair of Async
' overloads that call InvokeAsync with a lazily cached SendOrPostCallback, and a private
' completion handler that wraps the InvokeCompletedEventArgs in an operation-specific event args
' object and raises the matching Completed event. The constructor takes the endpoint from
' application settings. The shadowed Url and UseDefaultCredentials properties share one flag, so
' default credentials switched on automatically for a localhost endpoint are dropped when the URL
' moves to another host, unless the caller set them. Replies arrive as DataSets, strings, Booleans
' or base64-decoded byte arrays, and several operations also return a compression flag by
' reference.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace OtherReport

    ''' <summary>
    ''' WebServiceBindingAttribute names the SOAP binding that these methods map to.
    ''' DesignerCategory "code" keeps the designer from opening the class as a component surface.
    ''' DebuggerStepThrough makes the debugger step over these members instead of into them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://backoffice.example/")>  _
    Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Each operation has one cached completion callback. The field is Nothing until the first
        ''' Async call for that operation creates it, and every later call reuses the same delegate
        ''' instead of allocating a new one.
        ''' </summary>
        Private ZeroTerminalRequestOperationCompleted As System.Threading.SendOrPostCallback

        Private BodrahvttOperationCompleted As System.Threading.SendOrPostCallback

        Private BodrahvttNewOperationCompleted As System.Threading.SendOrPostCallback

        Private FnooutStandingOperationCompleted As System.Threading.SendOrPostCallback

        Private FnooutStandingNewOperationCompleted As System.Threading.SendOrPostCallback

        Private GetCashPLSummaryOperationCompleted As System.Threading.SendOrPostCallback

        Private GetCashPLSummaryNewOperationCompleted As System.Threading.SendOrPostCallback

        Private GetCashPLSummaryNew1OperationCompleted As System.Threading.SendOrPostCallback

        Private GetFOPLSummaryOperationCompleted As System.Threading.SendOrPostCallback

        Private GetFOPLSummaryNewOperationCompleted As System.Threading.SendOrPostCallback

        Private CheckBlockSellOperationCompleted As System.Threading.SendOrPostCallback

        Private CheckBlockSellNewOperationCompleted As System.Threading.SendOrPostCallback

        Private GetClientDPDetailOperationCompleted As System.Threading.SendOrPostCallback

        Private GetBirthDayOperationCompleted As System.Threading.SendOrPostCallback

        Private GetDateTimeOperationCompleted As System.Threading.SendOrPostCallback

        Private GetClientsLocalSingleNewOperationCompleted As System.Threading.SendOrPostCallback

        Private GetHoldLocalNewOperationCompleted As System.Threading.SendOrPostCallback

        Private GetTradeLocalNewOperationCompleted As System.Threading.SendOrPostCallback

        Private CheckIWINLoginOperationCompleted As System.Threading.SendOrPostCallback

        Private WireBODOperationCompleted As System.Threading.SendOrPostCallback

        Private WireHoldingOperationCompleted As System.Threading.SendOrPostCallback

        Private WireHoldingFNOOperationCompleted As System.Threading.SendOrPostCallback

        Private WireUndlvOperationCompleted As System.Threading.SendOrPostCallback

        Private WIRELmtStatOperationCompleted As System.Threading.SendOrPostCallback

        Private GetShortClientsOperationCompleted As System.Threading.SendOrPostCallback

        Private GetShortClientsHoldOperationCompleted As System.Threading.SendOrPostCallback

        Private WIRECheckValidClientOperationCompleted As System.Threading.SendOrPostCallback

        Private WIRELoadValidClientOperationCompleted As System.Threading.SendOrPostCallback

        Private WIREGetAllRequestsOperationCompleted As System.Threading.SendOrPostCallback

        Private WIREContactInfoOperationCompleted As System.Threading.SendOrPostCallback

        Private WIREBrokerageInfoOperationCompleted As System.Threading.SendOrPostCallback

        Private WIRERealTimeOperationCompleted As System.Threading.SendOrPostCallback

        Private ClientActiValidateEMPIdOperationCompleted As System.Threading.SendOrPostCallback

        Private ClientActiDBvalidatePANOperationCompleted As System.Threading.SendOrPostCallback

        Private ClientActiDBvalidatePANByDefaultOperationCompleted As System.Threading.SendOrPostCallback

        Private ClientActiNewClientIDCheckNewOperationCompleted As System.Threading.SendOrPostCallback

        Private ClientActiNewClientIDCheckOperationCompleted As System.Threading.SendOrPostCallback

        Private ClientActiCheckNewIdOperationCompleted As System.Threading.SendOrPostCallback

        Private ClientActiNewClientIDOperationCompleted As System.Threading.SendOrPostCallback

        Private ClientActiDataOperationCompleted As System.Threading.SendOrPostCallback

        Private ClientActi_GetRmEmpIdOperationCompleted As System.Threading.SendOrPostCallback

        Private ClientActi_GetEmpEmailIdOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Holds True when the caller assigned UseDefaultCredentials, or when the constructor found
        ''' a non-local endpoint, and False when the constructor turned the credentials on
        ''' automatically for a localhost endpoint. The Url setter reads it to decide whether to
        ''' revoke those automatic credentials.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean

        ''' <summary>
        ''' Points the client at the settings-defined endpoint and picks the initial credential mode
        ''' from that URL alone.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' Assigning through Me.Url runs the shadowed setter below. A relative or malformed
            ' settings value makes New Uri inside IsLocalFileSystemWebService throw
            ' UriFormatException, so construction fails instead of producing a client with a
            ' broken endpoint.
            Me.Url = My.MySettings.Default.Client_OtherReport_Service
            ' Example: a settings URL with host localhost and port 8080 passes the test, so
            ' default credentials are switched on. Host localhost on the default http port 80, or
            ' any other host on any port, takes the Else branch.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This goes through the shadowed setter, which also marks the choice as explicit.
                ' The next line must run after it to mark the credentials as automatic again. With
                ' the two lines swapped, the flag would stay True and the Url setter would never
                ' revoke them.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local endpoint the credentials stay at the base default and the flag
                ' is set True. Nothing in this class sets the flag back to False afterwards, so
                ' the revoking branch of the Url setter can no longer fire for this instance.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub

        ''' <summary>
        ''' Shadows, not Overrides: code that holds this object through a SoapHttpClientProtocol or
        ''' other base-class reference sets the base Url directly and skips the credential check
        ''' below.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Revokes default credentials only when all three conditions hold: the current URL
                ' is local, the credentials were switched on automatically, and the new URL is not
                ' local. Example: moving from localhost port 8080 to a remote host clears them,
                ' while moving from localhost port 8080 to localhost port 9090 keeps them.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This writes MyBase directly so the flag stays False. Going through
                    ' Me.UseDefaultCredentials would record the automatic change as a caller
                    ' choice.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new value is stored only after the check, because the test above needs the
                ' old URL still in MyBase.Url to compare with the incoming value.
                MyBase.Url = value
            End Set
        End Property

        ''' <summary>
        ''' Shadowed so that every caller assignment, True or False, is recorded as explicit and is
        ''' never undone by the Url setter. As with Url, an assignment made through a base-class
        ''' reference skips this bookkeeping.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any assignment counts as explicit, even one that repeats the current value.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property

        ''' <summary>
        ''' There is one public event per operation, raised from the matching private handler when
        ''' its InvokeAsync call finishes. Handlers run on the synchronization context that was
        ''' current when the Async method was called, which for a UI thread means the UI thread.
        ''' </summary>
        Public Event ZeroTerminalRequestCompleted As ZeroTerminalRequestCompletedEventHandler

        Public Event BodrahvttCompleted As BodrahvttCompletedEventHandler

        Public Event BodrahvttNewCompleted As BodrahvttNewCompletedEventHandler

        Public Event FnooutStandingCompleted As FnooutStandingCompletedEventHandler

        Public Event FnooutStandingNewCompleted As FnooutStandingNewCompletedEventHandler

        Public Event GetCashPLSummaryCompleted As GetCashPLSummaryCompletedEventHandler

        Public Event GetCashPLSummaryNewCompleted As GetCashPLSummaryNewCompletedEventHandler

        Public Event GetCashPLSummaryNew1Completed As GetCashPLSummaryNew1CompletedEventHandler

        Public Event GetFOPLSummaryCompleted As GetFOPLSummaryCompletedEventHandler

        Public Event GetFOPLSummaryNewCompleted As GetFOPLSummaryNewCompletedEventHandler

        Public Event CheckBlockSellCompleted As CheckBlockSellCompletedEventHandler

        Public Event CheckBlockSellNewCompleted As CheckBlockSellNewCompletedEventHandler

        Public Event GetClientDPDetailCompleted As GetClientDPDetailCompletedEventHandler

        Public Event GetBirthDayCompleted As GetBirthDayCompletedEventHandler

        Public Event GetDateTimeCompleted As GetDateTimeCompletedEventHandler

        Public Event GetClientsLocalSingleNewCompleted As GetClientsLocalSingleNewCompletedEventHandler

        Public Event GetHoldLocalNewCompleted As GetHoldLocalNewCompletedEventHandler

        Public Event GetTradeLocalNewCompleted As GetTradeLocalNewCompletedEventHandler

        Public Event CheckIWINLoginCompleted As CheckIWINLoginCompletedEventHandler

        Public Event WireBODCompleted As WireBODCompletedEventHandler

        Public Event WireHoldingCompleted As WireHoldingCompletedEventHandler

        Public Event WireHoldingFNOCompleted As WireHoldingFNOCompletedEventHandler

        Public Event WireUndlvCompleted As WireUndlvCompletedEventHandler

        Public Event WIRELmtStatCompleted As WIRELmtStatCompletedEventHandler

        Public Event GetShortClientsCompleted As GetShortClientsCompletedEventHandler

        Public Event GetShortClientsHoldCompleted As GetShortClientsHoldCompletedEventHandler

        Public Event WIRECheckValidClientCompleted As WIRECheckValidClientCompletedEventHandler

        Public Event WIRELoadValidClientCompleted As WIRELoadValidClientCompletedEventHandler

        Public Event WIREGetAllRequestsCompleted As WIREGetAllRequestsCompletedEventHandler

        Public Event WIREContactInfoCompleted As WIREContactInfoCompletedEventHandler

        Public Event WIREBrokerageInfoCompleted As WIREBrokerageInfoCompletedEventHandler

        Public Event WIRERealTimeCompleted As WIRERealTimeCompletedEventHandler

        Public Event ClientActiValidateEMPIdCompleted As ClientActiValidateEMPIdCompletedEventHandler

        Public Event ClientActiDBvalidatePANCompleted As ClientActiDBvalidatePANCompletedEventHandler

        Public Event ClientActiDBvalidatePANByDefaultCompleted As ClientActiDBvalidatePANByDefaultCompletedEventHandler

        Public Event ClientActiNewClientIDCheckNewCompleted As ClientActiNewClientIDCheckNewCompletedEventHandler

        Public Event ClientActiNewClientIDCheckCompleted As ClientActiNewClientIDCheckCompletedEventHandler

        Public Event ClientActiCheckNewIdCompleted As ClientActiCheckNewIdCompletedEventHandler

        Public Event ClientActiNewClientIDCompleted As ClientActiNewClientIDCompletedEventHandler

        Public Event ClientActiDataCompleted As ClientActiDataCompletedEventHandler

        Public Event ClientActi_GetRmEmpIdCompleted As ClientActi_GetRmEmpIdCompletedEventHandler

        Public Event ClientActi_GetEmpEmailIdCompleted As ClientActi_GetEmpEmailIdCompletedEventHandler

        ''' <summary>
        ''' Blocking call that sends a client code, a connection type and the compression flag, and
        ''' waits for the reply on the calling thread. With Literal use and Wrapped style, the
        ''' arguments become child elements of one element named after the operation, each named
        ''' after its parameter. Renaming or reordering a parameter therefore changes the message
        ''' the service receives. A SOAP fault from the service is thrown here as an exception.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/ZeroTerminalRequest", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ZeroTerminalRequest(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Invoke finds this function's SOAP metadata by the name string, so the string must
            ' stay equal to the function name. The returned array holds the return value at index
            ' 0 and then each ByRef parameter in declaration order, which puts bIsCompress at
            ' index 1.
            Dim results() As Object = Me.Invoke("ZeroTerminalRequest", New Object() {p_sClientCode, p_ConnectionType, bIsCompress})
            ' The caller's variable is overwritten with the flag from the reply, so after the call
            ' it holds what the service sent back, not what was passed in.
            bIsCompress = CType(results(1),Boolean)
            ' The base64Binary data type on the return element makes the serializer decode the
            ' element text into these bytes. This method does nothing further with them.
            Return CType(results(0),Byte())
        End Function

        ''' <summary>
        ''' Starts the call with Nothing as userState. bIsCompress is ByVal in both asynchronous
        ''' overloads, so the returned flag cannot reach the caller's variable; it travels only in
        ''' the results array handed to the event args.
        ''' </summary>
        Public Overloads Sub ZeroTerminalRequestAsync(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean)
            Me.ZeroTerminalRequestAsync(p_sClientCode, p_ConnectionType, bIsCompress, Nothing)
        End Sub

        Public Overloads Sub ZeroTerminalRequestAsync(ByVal p_sClientCode As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal userState As Object)
            ' The delegate is created on the first asynchronous call and kept for every later one.
            ' There is no lock, so two first calls racing on different threads may both assign it,
            ' each storing a delegate to the same handler.
            If (Me.ZeroTerminalRequestOperationCompleted Is Nothing) Then
                Me.ZeroTerminalRequestOperationCompleted = AddressOf Me.OnZeroTerminalRequestOperationCompleted
            End If
            ' Returns at once. InvokeAsync finds the metadata of the ZeroTerminalRequest function
            ' by this name, so that function's attribute also governs the asynchronous request.
            ' The cached callback runs when the call finishes, fails or is cancelled, and
            ' userState comes back unchanged so callers can match replies to requests.
            Me.InvokeAsync("ZeroTerminalRequest", New Object() {p_sClientCode, p_ConnectionType, bIsCompress}, Me.ZeroTerminalRequestOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler shared by every asynchronous ZeroTerminalRequest call. It takes
        ''' Object because SendOrPostCallback is untyped, and the cast below relies on InvokeAsync
        ''' passing an InvokeCompletedEventArgs.
        ''' </summary>
        Private Sub OnZeroTerminalRequestOperationCompleted(ByVal arg As Object)
            ' ZeroTerminalRequestCompletedEvent is the hidden delegate field that Visual Basic
            ' declares for the event. Checking it skips building the event args when no handler is
            ' attached.
            If (Not (Me.ZeroTerminalRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Nothing is thrown here. A failed request arrives with Error set, Cancelled marks
                ' a cancelled one, and both are passed on with the raw results array for the
                ' subscriber to inspect.
                RaiseEvent ZeroTerminalRequestCompleted(Me, New ZeroTerminalRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Blocking call with a single argument, sent as an element named ClientCode. The reply is
        ''' read back as a DataSet deserialized from the response XML, not as raw bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/Bodrahvtt", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Bodrahvtt(ByVal ClientCode As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("Bodrahvtt", New Object() {ClientCode})
            ' Only index 0 exists because there are no ByRef parameters. CType throws
            ' InvalidCastException if the deserialized object is not a DataSet, and passes Nothing
            ' through unchanged.
            Return CType(results(0),System.Data.DataSet)
        End Function

        Public Overloads Sub BodrahvttAsync(ByVal ClientCode As String)
            Me.BodrahvttAsync(ClientCode, Nothing)
        End Sub

        ''' <summary>
        ''' Both Async overloads end here. The argument array must match the blocking function's
        ''' parameter list in count and order, because the request is serialized against that
        ''' function's metadata.
        ''' </summary>
        Public Overloads Sub BodrahvttAsync(ByVal ClientCode As String, ByVal userState As Object)
            If (Me.BodrahvttOperationCompleted Is Nothing) Then
                Me.BodrahvttOperationCompleted = AddressOf Me.OnBodrahvttOperationCompleted
            End If
            Me.InvokeAsync("Bodrahvtt", New Object() {ClientCode}, Me.BodrahvttOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Builds BodrahvttCompletedEventArgs only when someone subscribes, and runs on the context
        ''' captured when BodrahvttAsync was called.
        ''' </summary>
        Private Sub OnBodrahvttOperationCompleted(ByVal arg As Object)
            If (Not (Me.BodrahvttCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent BodrahvttCompleted(Me, New BodrahvttCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Variant of Bodrahvtt that also exchanges a compression flag by reference and returns
        ''' base64-decoded bytes instead of a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/BodrahvttNew", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function BodrahvttNew(ByVal ClientCode As String, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The inputs are ClientCode and bIsCompress. The outputs are the bytes and then
            ' bIsCompress, because the response lists the return value first and then only the
            ' ByRef parameters.
            Dim results() As Object = Me.Invoke("BodrahvttNew", New Object() {ClientCode, bIsCompress})
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function

        ''' <summary>
        ''' As with every ByVal flag in the asynchronous overloads, the caller's bIsCompress is sent
        ''' but never updated; the replied flag stays inside the results array.
        ''' </summary>
        Public Overloads Sub BodrahvttNewAsync(ByVal ClientCode As String, ByVal bIsCompress As Boolean)
            Me.BodrahvttNewAsync(ClientCode, bIsCompress, Nothing)
        End Sub

        Public Overloads Sub BodrahvttNewAsync(ByVal ClientCode As String, ByVal bIsCompress As Boolean, ByVal userState As Object)
            ' This callback field is separate from the one for Bodrahvtt, so each operation's
            ' completions are raised only on its own event.
            If (Me.BodrahvttNewOperationCompleted Is Nothing) Then
                Me.BodrahvttNewOperationCompleted = AddressOf Me.OnBodrahvttNewOperationCompleted
            End If
            Me.InvokeAsync("BodrahvttNew", New Object() {ClientCode, bIsCompress}, Me.BodrahvttNewOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raised for every BodrahvttNewAsync completion, cancelled or failed ones included. The
        ''' subscriber has to check Error before relying on the bytes.
        ''' </summary>
        Private Sub OnBodrahvttNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.BodrahvttNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent BodrahvttNewCompleted(Me, New BodrahvttNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Blocking DataSet query. The argument element is named sClientCode, unlike the ClientCode
        ''' element of Bodrahvtt, because the wire name comes from the parameter name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/FnooutStanding", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FnooutStanding(ByVal sClientCode As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("FnooutStanding", New Object() {sClientCode})
            ' As in the other DataSet calls, a reply of the wrong type fails here with an
            ' InvalidCastException instead of later in the caller.
            Return CType(results(0),System.Data.DataSet)
        End Function

        Public Overloads Sub FnooutStandingAsync(ByVal sClientCode As String)
            Me.FnooutStandingAsync(sClientCode, Nothing)
        End Sub

        ''' <summary>
        ''' Network failures and SOAP faults from this request reach the caller through the event's
        ''' Error field, not as exceptions from this method.
        ''' </summary>
        Public Overloads Sub FnooutStandingAsync(ByVal sClientCode As String, ByVal userState As Object)
            If (Me.FnooutStandingOperationCompleted Is Nothing) Then
                Me.FnooutStandingOperationCompleted = AddressOf Me.OnFnooutStandingOperationCompleted
            End If
            Me.InvokeAsync("FnooutStanding", New Object() {sClientCode}, Me.FnooutStandingOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Passes the results array through untouched. Since the blocking function returns a
        ''' DataSet, the first element of that array corresponds to it.
        ''' </summary>
        Private Sub OnFnooutStandingOperationCompleted(ByVal arg As Object)
            If (Not (Me.FnooutStandingCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FnooutStandingCompleted(Me, New FnooutStandingCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Byte-array form of FnooutStanding. Unlike BodrahvttNew it has no compression flag, so
        ''' the request carries only sClientCode and the response array has a single element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/FnooutStandingNew", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FnooutStandingNew(ByVal sClientCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("FnooutStandingNew", New Object() {sClientCode})
            ' No conversion or decompression happens here; the caller interprets the bytes.
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub FnooutStandingNewAsync(ByVal sClientCode As String)
            Me.FnooutStandingNewAsync(sClientCode, Nothing)
        End Sub

        ''' <summary>
        ''' Starts the byte-array query. The callback for this operation is created once and then
        ''' reused.
        ''' </summary>
        Public Overloads Sub FnooutStandingNewAsync(ByVal sClientCode As String, ByVal userState As Object)
            If (Me.FnooutStandingNewOperationCompleted Is Nothing) Then
                Me.FnooutStandingNewOperationCompleted = AddressOf Me.OnFnooutStandingNewOperationCompleted
            End If
            Me.InvokeAsync("FnooutStandingNew", New Object() {sClientCode}, Me.FnooutStandingNewOperationCompleted, userState)
        End Sub

        Private Sub OnFnooutStandingNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.FnooutStandingNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FnooutStandingNewCompleted(Me, New FnooutStandingNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Blocking query for a client over a period. StartDT and EndDT are plain strings, with no
        ''' parsing, range or ordering check on this side, so both their format and a start that
        ''' falls after the end are left for the service to handle.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/GetCashPLSummary", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCashPLSummary(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String) As System.Data.DataSet
            ' The three values are sent in parameter order: ClientCode, StartDT, EndDT. Swapping
            ' the two dates at a call site compiles because both are String.
            Dim results() As Object = Me.Invoke("GetCashPLSummary", New Object() {ClientCode, StartDT, EndDT})
            Return CType(results(0),System.Data.DataSet)
        End Function

        Public Overloads Sub GetCashPLSummaryAsync(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String)
            Me.GetCashPLSummaryAsync(ClientCode, StartDT, EndDT, Nothing)
        End Sub

        ''' <summary>
        ''' The four-argument overload mirrors the blocking call's order and adds only userState,
        ''' which is not sent to the service.
        ''' </summary>
        Public Overloads Sub GetCashPLSummaryAsync(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String, ByVal userState As Object)
            If (Me.GetCashPLSummaryOperationCompleted Is Nothing) Then
                Me.GetCashPLSummaryOperationCompleted = AddressOf Me.OnGetCashPLSummaryOperationCompleted
            End If
            Me.InvokeAsync("GetCashPLSummary", New Object() {ClientCode, StartDT, EndDT}, Me.GetCashPLSummaryOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Runs for every completed GetCashPLSummaryAsync call, cancelled ones included, and
        ''' forwards userState so overlapping date-range requests can be told apart.
        ''' </summary>
        Private Sub OnGetCashPLSummaryOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCashPLSummaryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCashPLSummaryCompleted(Me, New GetCashPLSummaryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Adds a compression flag and a connection type to GetCashPLSummary's three strings and
        ''' returns bytes. The flag is fourth among the inputs but second among the outputs. Inputs
        ''' 0 to 4 are ClientCode, StartDT, EndDT, bIsCompress and p_ConnectionType, while the
        ''' response holds the bytes at 0 and bIsCompress at 1.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/GetCashPLSummaryNew", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCashPLSummaryNew(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String, ByRef bIsCompress As Boolean, ByVal p_ConnectionType As ClientConnectionTypes) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("GetCashPLSummaryNew", New Object() {ClientCode, StartDT, EndDT, bIsCompress, p_ConnectionType})
            ' The flag must be read from index 1 even though it sits at index 3 of the request
            ' array.
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub GetCashPLSummaryNewAsync(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String, ByVal bIsCompress As Boolean, ByVal p_ConnectionType As ClientConnectionTypes)
            Me.GetCashPLSummaryNewAsync(ClientCode, StartDT, EndDT, bIsCompress, p_ConnectionType, Nothing)
        End Sub

        ''' <summary>
        ''' p_ConnectionType is sent as the serialized value of ClientConnectionTypes. Its position
        ''' after the flag must match the blocking function's parameter order.
        ''' </summary>
        Public Overloads Sub GetCashPLSummaryNewAsync(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String, ByVal bIsCompress As Boolean, ByVal p_ConnectionType As ClientConnectionTypes, ByVal userState As Object)
            If (Me.GetCashPLSummaryNewOperationCompleted Is Nothing) Then
                Me.GetCashPLSummaryNewOperationCompleted = AddressOf Me.OnGetCashPLSummaryNewOperationCompleted
            End If
            Me.InvokeAsync("GetCashPLSummaryNew", New Object() {ClientCode, StartDT, EndDT, bIsCompress, p_ConnectionType}, Me.GetCashPLSummaryNewOperationCompleted, userState)
        End Sub

        Private Sub OnGetCashPLSummaryNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCashPLSummaryNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCashPLSummaryNewCompleted(Me, New GetCashPLSummaryNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same signature and the same argument and result handling as GetCashPLSummaryNew. In this
        ''' class the two differ only in the operation name, which sets the SOAP action and the
        ''' wrapper element, so each reaches a different service operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/GetCashPLSummaryNew1", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCashPLSummaryNew1(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String, ByRef bIsCompress As Boolean, ByVal p_ConnectionType As ClientConnectionTypes) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("GetCashPLSummaryNew1", New Object() {ClientCode, StartDT, EndDT, bIsCompress, p_ConnectionType})
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub GetCashPLSummaryNew1Async(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String, ByVal bIsCompress As Boolean, ByVal p_ConnectionType As ClientConnectionTypes)
            Me.GetCashPLSummaryNew1Async(ClientCode, StartDT, EndDT, bIsCompress, p_ConnectionType, Nothing)
        End Sub

        ''' <summary>
        ''' Uses its own callback field and event, so GetCashPLSummaryNew1Async completions never
        ''' raise GetCashPLSummaryNewCompleted, and the reverse never happens either.
        ''' </summary>
        Public Overloads Sub GetCashPLSummaryNew1Async(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String, ByVal bIsCompress As Boolean, ByVal p_ConnectionType As ClientConnectionTypes, ByVal userState As Object)
            If (Me.GetCashPLSummaryNew1OperationCompleted Is Nothing) Then
                Me.GetCashPLSummaryNew1OperationCompleted = AddressOf Me.OnGetCashPLSummaryNew1OperationCompleted
            End If
            Me.InvokeAsync("GetCashPLSummaryNew1", New Object() {ClientCode, StartDT, EndDT, bIsCompress, p_ConnectionType}, Me.GetCashPLSummaryNew1OperationCompleted, userState)
        End Sub

        Private Sub OnGetCashPLSummaryNew1OperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCashPLSummaryNew1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCashPLSummaryNew1Completed(Me, New GetCashPLSummaryNew1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Counterpart of GetCashPLSummary with the same three string arguments and a DataSet
        ''' result, sent under its own operation name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/GetFOPLSummary", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFOPLSummary(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("GetFOPLSummary", New Object() {ClientCode, StartDT, EndDT})
            Return CType(results(0),System.Data.DataSet)
        End Function

        Public Overloads Sub GetFOPLSummaryAsync(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String)
            Me.GetFOPLSummaryAsync(ClientCode, StartDT, EndDT, Nothing)
        End Sub

        ''' <summary>
        ''' Same asynchronous pattern. The lazy callback is specific to GetFOPLSummary and is never
        ''' shared with the cash summary calls.
        ''' </summary>
        Public Overloads Sub GetFOPLSummaryAsync(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String, ByVal userState As Object)
            If (Me.GetFOPLSummaryOperationCompleted Is Nothing) Then
                Me.GetFOPLSummaryOperationCompleted = AddressOf Me.OnGetFOPLSummaryOperationCompleted
            End If
            Me.InvokeAsync("GetFOPLSummary", New Object() {ClientCode, StartDT, EndDT}, Me.GetFOPLSummaryOperationCompleted, userState)
        End Sub

        Private Sub OnGetFOPLSummaryOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetFOPLSummaryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetFOPLSummaryCompleted(Me, New GetFOPLSummaryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Byte-array counterpart with the same five-argument layout as GetCashPLSummaryNew, so the
        ''' ByRef flag comes back from index 1 in the same way.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/GetFOPLSummaryNew", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFOPLSummaryNew(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String, ByRef bIsCompress As Boolean, ByVal p_ConnectionType As ClientConnectionTypes) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("GetFOPLSummaryNew", New Object() {ClientCode, StartDT, EndDT, bIsCompress, p_ConnectionType})
            ' A caller who passes True may get False back: the variable takes whatever value the
            ' reply holds.
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub GetFOPLSummaryNewAsync(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String, ByVal bIsCompress As Boolean, ByVal p_ConnectionType As ClientConnectionTypes)
            Me.GetFOPLSummaryNewAsync(ClientCode, StartDT, EndDT, bIsCompress, p_ConnectionType, Nothing)
        End Sub

        ''' <summary>
        ''' The ByVal flag and the connection type are sent as given. Only the event's results array
        ''' carries the service's flag back.
        ''' </summary>
        Public Overloads Sub GetFOPLSummaryNewAsync(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String, ByVal bIsCompress As Boolean, ByVal p_ConnectionType As ClientConnectionTypes, ByVal userState As Object)
            If (Me.GetFOPLSummaryNewOperationCompleted Is Nothing) Then
                Me.GetFOPLSummaryNewOperationCompleted = AddressOf Me.OnGetFOPLSummaryNewOperationCompleted
            End If
            Me.InvokeAsync("GetFOPLSummaryNew", New Object() {ClientCode, StartDT, EndDT, bIsCompress, p_ConnectionType}, Me.GetFOPLSummaryNewOperationCompleted, userState)
        End Sub

        Private Sub OnGetFOPLSummaryNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetFOPLSummaryNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetFOPLSummaryNewCompleted(Me, New GetFOPLSummaryNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Blocking yes-or-no query for one client code. CType converts the reply element to
        ''' Boolean and turns a Nothing result into False.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/CheckBlockSell", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckBlockSell(ByVal p_sClientCode As String) As Boolean
            Dim results() As Object = Me.Invoke("CheckBlockSell", New Object() {p_sClientCode})
            Return CType(results(0),Boolean)
        End Function

        Public Overloads Sub CheckBlockSellAsync(ByVal p_sClientCode As String)
            Me.CheckBlockSellAsync(p_sClientCode, Nothing)
        End Sub

        Public Overloads Sub CheckBlockSellAsync(ByVal p_sClientCode As String, ByVal userState As Object)
            If (Me.CheckBlockSellOperationCompleted Is Nothing) Then
                Me.CheckBlockSellOperationCompleted = AddressOf Me.OnCheckBlockSellOperationCompleted
            End If
            ' No Boolean is available until CheckBlockSellCompleted fires, and a failed request
            ' reaches that event with Error set instead of a value.
            Me.InvokeAsync("CheckBlockSell", New Object() {p_sClientCode}, Me.CheckBlockSellOperationCompleted, userState)
        End Sub

        Private Sub OnCheckBlockSellOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckBlockSellCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckBlockSellCompleted(Me, New CheckBlockSellCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same single argument as CheckBlockSell under a different operation name, but the reply
        ''' is read as text, so the caller must interpret the string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/CheckBlockSellNew", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckBlockSellNew(ByVal p_sClientCode As String) As String
            Dim results() As Object = Me.Invoke("CheckBlockSellNew", New Object() {p_sClientCode})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub CheckBlockSellNewAsync(ByVal p_sClientCode As String)
            Me.CheckBlockSellNewAsync(p_sClientCode, Nothing)
        End Sub

        Public Overloads Sub CheckBlockSellNewAsync(ByVal p_sClientCode As String, ByVal userState As Object)
            If (Me.CheckBlockSellNewOperationCompleted Is Nothing) Then
                Me.CheckBlockSellNewOperationCompleted = AddressOf Me.OnCheckBlockSellNewOperationCompleted
            End If
            ' This callback is cached in its own field, so CheckBlockSell and CheckBlockSellNew
            ' completions never mix.
            Me.InvokeAsync("CheckBlockSellNew", New Object() {p_sClientCode}, Me.CheckBlockSellNewOperationCompleted, userState)
        End Sub

        Private Sub OnCheckBlockSellNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckBlockSellNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckBlockSellNewCompleted(Me, New CheckBlockSellNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Returns the reply as one string with no parsing. A Nothing reply passes through as
        ''' Nothing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/GetClientDPDetail", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetClientDPDetail(ByVal p_sClientCode As String) As String
            Dim results() As Object = Me.Invoke("GetClientDPDetail", New Object() {p_sClientCode})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub GetClientDPDetailAsync(ByVal p_sClientCode As String)
            Me.GetClientDPDetailAsync(p_sClientCode, Nothing)
        End Sub

        Public Overloads Sub GetClientDPDetailAsync(ByVal p_sClientCode As String, ByVal userState As Object)
            If (Me.GetClientDPDetailOperationCompleted Is Nothing) Then
                Me.GetClientDPDetailOperationCompleted = AddressOf Me.OnGetClientDPDetailOperationCompleted
            End If
            ' The same client-code element is sent as in the blocking call, and userState stays on
            ' the client side.
            Me.InvokeAsync("GetClientDPDetail", New Object() {p_sClientCode}, Me.GetClientDPDetailOperationCompleted, userState)
        End Sub

        Private Sub OnGetClientDPDetailOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetClientDPDetailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetClientDPDetailCompleted(Me, New GetClientDPDetailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Text reply for one client code. It is not converted to a Date here, so any parsing and
        ''' its culture rules are left to the caller.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/GetBirthDay", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetBirthDay(ByVal p_sClientCode As String) As String
            Dim results() As Object = Me.Invoke("GetBirthDay", New Object() {p_sClientCode})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub GetBirthDayAsync(ByVal p_sClientCode As String)
            Me.GetBirthDayAsync(p_sClientCode, Nothing)
        End Sub

        Public Overloads Sub GetBirthDayAsync(ByVal p_sClientCode As String, ByVal userState As Object)
            If (Me.GetBirthDayOperationCompleted Is Nothing) Then
                Me.GetBirthDayOperationCompleted = AddressOf Me.OnGetBirthDayOperationCompleted
            End If
            Me.InvokeAsync("GetBirthDay", New Object() {p_sClientCode}, Me.GetBirthDayOperationCompleted, userState)
        End Sub

        Private Sub OnGetBirthDayOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetBirthDayCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetBirthDayCompleted(Me, New GetBirthDayCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The only operation with no arguments. The reply comes back as the string the service
        ''' sent, not as a Date.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/GetDateTime", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDateTime() As String
            ' New Object(-1) {} is a zero-length array, since -1 is the upper bound, so the
            ' request wrapper element is sent with no children.
            Dim results() As Object = Me.Invoke("GetDateTime", New Object(-1) {})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub GetDateTimeAsync()
            Me.GetDateTimeAsync(Nothing)
        End Sub

        Public Overloads Sub GetDateTimeAsync(ByVal userState As Object)
            If (Me.GetDateTimeOperationCompleted Is Nothing) Then
                Me.GetDateTimeOperationCompleted = AddressOf Me.OnGetDateTimeOperationCompleted
            End If
            ' The asynchronous form passes an empty array as well. With no arguments to vary,
            ' userState is the only way to tell overlapping requests apart.
            Me.InvokeAsync("GetDateTime", New Object(-1) {}, Me.GetDateTimeOperationCompleted, userState)
        End Sub

        Private Sub OnGetDateTimeOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDateTimeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDateTimeCompleted(Me, New GetDateTimeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Keyed by an employee identifier rather than a client code. It returns base64-decoded
        ''' bytes and exchanges no compression flag.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/GetClientsLocalSingleNew", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetClientsLocalSingleNew(ByVal sEmpId As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("GetClientsLocalSingleNew", New Object() {sEmpId})
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub GetClientsLocalSingleNewAsync(ByVal sEmpId As String)
            Me.GetClientsLocalSingleNewAsync(sEmpId, Nothing)
        End Sub

        Public Overloads Sub GetClientsLocalSingleNewAsync(ByVal sEmpId As String, ByVal userState As Object)
            If (Me.GetClientsLocalSingleNewOperationCompleted Is Nothing) Then
                Me.GetClientsLocalSingleNewOperationCompleted = AddressOf Me.OnGetClientsLocalSingleNewOperationCompleted
            End If
            ' sEmpId is sent under that element name. The response is delivered only through
            ' GetClientsLocalSingleNewCompleted.
            Me.InvokeAsync("GetClientsLocalSingleNew", New Object() {sEmpId}, Me.GetClientsLocalSingleNewOperationCompleted, userState)
        End Sub

        Private Sub OnGetClientsLocalSingleNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetClientsLocalSingleNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetClientsLocalSingleNewCompleted(Me, New GetClientsLocalSingleNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same shape as GetClientsLocalSingleNew: one sEmpId element goes out and one base64
        ''' element comes back as bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/GetHoldLocalNew", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetHoldLocalNew(ByVal sEmpId As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("GetHoldLocalNew", New Object() {sEmpId})
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub GetHoldLocalNewAsync(ByVal sEmpId As String)
            Me.GetHoldLocalNewAsync(sEmpId, Nothing)
        End Sub

        Public Overloads Sub GetHoldLocalNewAsync(ByVal sEmpId As String, ByVal userState As Object)
            If (Me.GetHoldLocalNewOperationCompleted Is Nothing) Then
                Me.GetHoldLocalNewOperationCompleted = AddressOf Me.OnGetHoldLocalNewOperationCompleted
            End If
            ' Uses its own lazily created callback, so completions are raised only on
            ' GetHoldLocalNewCompleted.
            Me.InvokeAsync("GetHoldLocalNew", New Object() {sEmpId}, Me.GetHoldLocalNewOperationCompleted, userState)
        End Sub

        Private Sub OnGetHoldLocalNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetHoldLocalNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetHoldLocalNewCompleted(Me, New GetHoldLocalNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Third operation of this shape. Only the name string differs, so swapping the strings
        ''' among these three would silently call a different operation with identical arguments.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/GetTradeLocalNew", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTradeLocalNew(ByVal sEmpId As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("GetTradeLocalNew", New Object() {sEmpId})
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub GetTradeLocalNewAsync(ByVal sEmpId As String)
            Me.GetTradeLocalNewAsync(sEmpId, Nothing)
        End Sub

        Public Overloads Sub GetTradeLocalNewAsync(ByVal sEmpId As String, ByVal userState As Object)
            If (Me.GetTradeLocalNewOperationCompleted Is Nothing) Then
                Me.GetTradeLocalNewOperationCompleted = AddressOf Me.OnGetTradeLocalNewOperationCompleted
            End If
            Me.InvokeAsync("GetTradeLocalNew", New Object() {sEmpId}, Me.GetTradeLocalNewOperationCompleted, userState)
        End Sub

        Private Sub OnGetTradeLocalNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTradeLocalNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTradeLocalNewCompleted(Me, New GetTradeLocalNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends sEmpId and sPass as plain element values in the request body and returns the text
        ''' reply unchanged. Nothing here reads the reply as success or failure.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/CheckIWINLogin", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckIWINLogin(ByVal sEmpId As String, ByVal sPass As String) As String
            Dim results() As Object = Me.Invoke("CheckIWINLogin", New Object() {sEmpId, sPass})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub CheckIWINLoginAsync(ByVal sEmpId As String, ByVal sPass As String)
            Me.CheckIWINLoginAsync(sEmpId, sPass, Nothing)
        End Sub

        Public Overloads Sub CheckIWINLoginAsync(ByVal sEmpId As String, ByVal sPass As String, ByVal userState As Object)
            If (Me.CheckIWINLoginOperationCompleted Is Nothing) Then
                Me.CheckIWINLoginOperationCompleted = AddressOf Me.OnCheckIWINLoginOperationCompleted
            End If
            ' The two values are passed in the same order as in the blocking call. Reversing them
            ' would send each under the other's element name.
            Me.InvokeAsync("CheckIWINLogin", New Object() {sEmpId, sPass}, Me.CheckIWINLoginOperationCompleted, userState)
        End Sub

        Private Sub OnCheckIWINLoginOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckIWINLoginCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckIWINLoginCompleted(Me, New CheckIWINLoginCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Two-argument byte query, sEmpId then sClientCode. Both are strings, so swapping them at
        ''' a call site compiles but sends each value under the other's element name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/WireBOD", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WireBOD(ByVal sEmpId As String, ByVal sClientCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("WireBOD", New Object() {sEmpId, sClientCode})
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub WireBODAsync(ByVal sEmpId As String, ByVal sClientCode As String)
            Me.WireBODAsync(sEmpId, sClientCode, Nothing)
        End Sub

        Public Overloads Sub WireBODAsync(ByVal sEmpId As String, ByVal sClientCode As String, ByVal userState As Object)
            If (Me.WireBODOperationCompleted Is Nothing) Then
                Me.WireBODOperationCompleted = AddressOf Me.OnWireBODOperationCompleted
            End If
            ' The request array order must stay sEmpId, sClientCode to match the blocking function
            ' that supplies the metadata.
            Me.InvokeAsync("WireBOD", New Object() {sEmpId, sClientCode}, Me.WireBODOperationCompleted, userState)
        End Sub

        Private Sub OnWireBODOperationCompleted(ByVal arg As Object)
            If (Not (Me.WireBODCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent WireBODCompleted(Me, New WireBODCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same two-string, byte-array layout as WireBOD, sent under its own operation name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/WireHolding", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WireHolding(ByVal sEmpId As String, ByVal sClientCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("WireHolding", New Object() {sEmpId, sClientCode})
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub WireHoldingAsync(ByVal sEmpId As String, ByVal sClientCode As String)
            Me.WireHoldingAsync(sEmpId, sClientCode, Nothing)
        End Sub

        Public Overloads Sub WireHoldingAsync(ByVal sEmpId As String, ByVal sClientCode As String, ByVal userState As Object)
            If (Me.WireHoldingOperationCompleted Is Nothing) Then
                Me.WireHoldingOperationCompleted = AddressOf Me.OnWireHoldingOperationCompleted
            End If
            ' Follows the shared pattern: the cached callback is posted back with userState when
            ' the request ends.
            Me.InvokeAsync("WireHolding", New Object() {sEmpId, sClientCode}, Me.WireHoldingOperationCompleted, userState)
        End Sub

        Private Sub OnWireHoldingOperationCompleted(ByVal arg As Object)
            If (Not (Me.WireHoldingCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent WireHoldingCompleted(Me, New WireHoldingCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Another two-string, byte-array operation. The reply bytes are returned as decoded, with
        ''' no flag or post-processing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/WireHoldingFNO", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WireHoldingFNO(ByVal sEmpId As String, ByVal sClientCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("WireHoldingFNO", New Object() {sEmpId, sClientCode})
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub WireHoldingFNOAsync(ByVal sEmpId As String, ByVal sClientCode As String)
            Me.WireHoldingFNOAsync(sEmpId, sClientCode, Nothing)
        End Sub

        Public Overloads Sub WireHoldingFNOAsync(ByVal sEmpId As String, ByVal sClientCode As String, ByVal userState As Object)
            If (Me.WireHoldingFNOOperationCompleted Is Nothing) Then
                Me.WireHoldingFNOOperationCompleted = AddressOf Me.OnWireHoldingFNOOperationCompleted
            End If
            ' Completions go only to WireHoldingFNOCompleted, never to WireHoldingCompleted,
            ' because the callback field and event are separate.
            Me.InvokeAsync("WireHoldingFNO", New Object() {sEmpId, sClientCode}, Me.WireHoldingFNOOperationCompleted, userState)
        End Sub

        Private Sub OnWireHoldingFNOOperationCompleted(ByVal arg As Object)
            If (Not (Me.WireHoldingFNOCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent WireHoldingFNOCompleted(Me, New WireHoldingFNOCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same request and reply shape as WireBOD and WireHolding, under the name WireUndlv.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/WireUndlv", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WireUndlv(ByVal sEmpId As String, ByVal sClientCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("WireUndlv", New Object() {sEmpId, sClientCode})
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub WireUndlvAsync(ByVal sEmpId As String, ByVal sClientCode As String)
            Me.WireUndlvAsync(sEmpId, sClientCode, Nothing)
        End Sub

        Public Overloads Sub WireUndlvAsync(ByVal sEmpId As String, ByVal sClientCode As String, ByVal userState As Object)
            If (Me.WireUndlvOperationCompleted Is Nothing) Then
                Me.WireUndlvOperationCompleted = AddressOf Me.OnWireUndlvOperationCompleted
            End If
            ' InvokeAsync looks up the WireUndlv function by this string, so the string and that
            ' function's name must stay in step.
            Me.InvokeAsync("WireUndlv", New Object() {sEmpId, sClientCode}, Me.WireUndlvOperationCompleted, userState)
        End Sub

        Private Sub OnWireUndlvOperationCompleted(ByVal arg As Object)
            If (Not (Me.WireUndlvCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent WireUndlvCompleted(Me, New WireUndlvCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same two string arguments as the byte-returning WIRE calls, but the reply is read as
        ''' text.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/WIRELmtStat", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WIRELmtStat(ByVal sEmpId As String, ByVal sClientCode As String) As String
            Dim results() As Object = Me.Invoke("WIRELmtStat", New Object() {sEmpId, sClientCode})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub WIRELmtStatAsync(ByVal sEmpId As String, ByVal sClientCode As String)
            Me.WIRELmtStatAsync(sEmpId, sClientCode, Nothing)
        End Sub

        Public Overloads Sub WIRELmtStatAsync(ByVal sEmpId As String, ByVal sClientCode As String, ByVal userState As Object)
            If (Me.WIRELmtStatOperationCompleted Is Nothing) Then
                Me.WIRELmtStatOperationCompleted = AddressOf Me.OnWIRELmtStatOperationCompleted
            End If
            ' The text result is only available through WIRELmtStatCompleted once the request
            ' ends.
            Me.InvokeAsync("WIRELmtStat", New Object() {sEmpId, sClientCode}, Me.WIRELmtStatOperationCompleted, userState)
        End Sub

        Private Sub OnWIRELmtStatOperationCompleted(ByVal arg As Object)
            If (Not (Me.WIRELmtStatCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent WIRELmtStatCompleted(Me, New WIRELmtStatCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Single sEmpId argument with a byte reply. No client code is sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/GetShortClients", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetShortClients(ByVal sEmpId As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("GetShortClients", New Object() {sEmpId})
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub GetShortClientsAsync(ByVal sEmpId As String)
            Me.GetShortClientsAsync(sEmpId, Nothing)
        End Sub

        Public Overloads Sub GetShortClientsAsync(ByVal sEmpId As String, ByVal userState As Object)
            If (Me.GetShortClientsOperationCompleted Is Nothing) Then
                Me.GetShortClientsOperationCompleted = AddressOf Me.OnGetShortClientsOperationCompleted
            End If
            ' Cached callback and userState follow the same rules as every other asynchronous
            ' operation here.
            Me.InvokeAsync("GetShortClients", New Object() {sEmpId}, Me.GetShortClientsOperationCompleted, userState)
        End Sub

        Private Sub OnGetShortClientsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetShortClientsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetShortClientsCompleted(Me, New GetShortClientsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same shape as GetShortClients under another operation name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/GetShortClientsHold", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetShortClientsHold(ByVal sEmpId As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("GetShortClientsHold", New Object() {sEmpId})
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub GetShortClientsHoldAsync(ByVal sEmpId As String)
            Me.GetShortClientsHoldAsync(sEmpId, Nothing)
        End Sub

        Public Overloads Sub GetShortClientsHoldAsync(ByVal sEmpId As String, ByVal userState As Object)
            If (Me.GetShortClientsHoldOperationCompleted Is Nothing) Then
                Me.GetShortClientsHoldOperationCompleted = AddressOf Me.OnGetShortClientsHoldOperationCompleted
            End If
            ' A separate callback field keeps these completions apart from those of
            ' GetShortClients.
            Me.InvokeAsync("GetShortClientsHold", New Object() {sEmpId}, Me.GetShortClientsHoldOperationCompleted, userState)
        End Sub

        Private Sub OnGetShortClientsHoldOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetShortClientsHoldCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetShortClientsHoldCompleted(Me, New GetShortClientsHoldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Boolean check over an employee identifier and a client identifier. The second element is
        ''' named sClientId, not sClientCode as in WireBOD, and the service matches by name, so the
        ''' two are not interchangeable.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/WIRECheckValidClient", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WIRECheckValidClient(ByVal sEmpId As String, ByVal sClientId As String) As Boolean
            Dim results() As Object = Me.Invoke("WIRECheckValidClient", New Object() {sEmpId, sClientId})
            ' A Nothing reply converts to False through CType, which a caller cannot tell apart
            ' from a genuine False here.
            Return CType(results(0),Boolean)
        End Function

        Public Overloads Sub WIRECheckValidClientAsync(ByVal sEmpId As String, ByVal sClientId As String)
            Me.WIRECheckValidClientAsync(sEmpId, sClientId, Nothing)
        End Sub

        Public Overloads Sub WIRECheckValidClientAsync(ByVal sEmpId As String, ByVal sClientId As String, ByVal userState As Object)
            If (Me.WIRECheckValidClientOperationCompleted Is Nothing) Then
                Me.WIRECheckValidClientOperationCompleted = AddressOf Me.OnWIRECheckValidClientOperationCompleted
            End If
            ' Arguments are sent in the order sEmpId, sClientId, as in the blocking call.
            Me.InvokeAsync("WIRECheckValidClient", New Object() {sEmpId, sClientId}, Me.WIRECheckValidClientOperationCompleted, userState)
        End Sub

        Private Sub OnWIRECheckValidClientOperationCompleted(ByVal arg As Object)
            If (Not (Me.WIRECheckValidClientCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent WIRECheckValidClientCompleted(Me, New WIRECheckValidClientCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same arguments and Boolean reply as WIRECheckValidClient, sent under a different
        ''' operation name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/WIRELoadValidClient", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WIRELoadValidClient(ByVal sEmpId As String, ByVal sClientId As String) As Boolean
            Dim results() As Object = Me.Invoke("WIRELoadValidClient", New Object() {sEmpId, sClientId})
            Return CType(results(0),Boolean)
        End Function

        Public Overloads Sub WIRELoadValidClientAsync(ByVal sEmpId As String, ByVal sClientId As String)
            Me.WIRELoadValidClientAsync(sEmpId, sClientId, Nothing)
        End Sub

        Public Overloads Sub WIRELoadValidClientAsync(ByVal sEmpId As String, ByVal sClientId As String, ByVal userState As Object)
            If (Me.WIRELoadValidClientOperationCompleted Is Nothing) Then
                Me.WIRELoadValidClientOperationCompleted = AddressOf Me.OnWIRELoadValidClientOperationCompleted
            End If
            ' Completions are reported on WIRELoadValidClientCompleted only.
            Me.InvokeAsync("WIRELoadValidClient", New Object() {sEmpId, sClientId}, Me.WIRELoadValidClientOperationCompleted, userState)
        End Sub

        Private Sub OnWIRELoadValidClientOperationCompleted(ByVal arg As Object)
            If (Not (Me.WIRELoadValidClientCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent WIRELoadValidClientCompleted(Me, New WIRELoadValidClientCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same two identifier arguments with a text reply returned unparsed.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/WIREGetAllRequests", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WIREGetAllRequests(ByVal sEmpId As String, ByVal sClientId As String) As String
            Dim results() As Object = Me.Invoke("WIREGetAllRequests", New Object() {sEmpId, sClientId})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub WIREGetAllRequestsAsync(ByVal sEmpId As String, ByVal sClientId As String)
            Me.WIREGetAllRequestsAsync(sEmpId, sClientId, Nothing)
        End Sub

        Public Overloads Sub WIREGetAllRequestsAsync(ByVal sEmpId As String, ByVal sClientId As String, ByVal userState As Object)
            If (Me.WIREGetAllRequestsOperationCompleted Is Nothing) Then
                Me.WIREGetAllRequestsOperationCompleted = AddressOf Me.OnWIREGetAllRequestsOperationCompleted
            End If
            ' The reply string stays in the results array of the event args until a subscriber
            ' reads it.
            Me.InvokeAsync("WIREGetAllRequests", New Object() {sEmpId, sClientId}, Me.WIREGetAllRequestsOperationCompleted, userState)
        End Sub

        Private Sub OnWIREGetAllRequestsOperationCompleted(ByVal arg As Object)
            If (Not (Me.WIREGetAllRequestsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent WIREGetAllRequestsCompleted(Me, New WIREGetAllRequestsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same two identifier arguments and text reply, under the WIREContactInfo name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/WIREContactInfo", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WIREContactInfo(ByVal sEmpId As String, ByVal sClientId As String) As String
            Dim results() As Object = Me.Invoke("WIREContactInfo", New Object() {sEmpId, sClientId})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub WIREContactInfoAsync(ByVal sEmpId As String, ByVal sClientId As String)
            Me.WIREContactInfoAsync(sEmpId, sClientId, Nothing)
        End Sub

        Public Overloads Sub WIREContactInfoAsync(ByVal sEmpId As String, ByVal sClientId As String, ByVal userState As Object)
            If (Me.WIREContactInfoOperationCompleted Is Nothing) Then
                Me.WIREContactInfoOperationCompleted = AddressOf Me.OnWIREContactInfoOperationCompleted
            End If
            ' Cached callback and userState are handled as in every other operation.
            Me.InvokeAsync("WIREContactInfo", New Object() {sEmpId, sClientId}, Me.WIREContactInfoOperationCompleted, userState)
        End Sub

        Private Sub OnWIREContactInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.WIREContactInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent WIREContactInfoCompleted(Me, New WIREContactInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same two-identifier, text-reply shape as the other WIRE string calls.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/WIREBrokerageInfo", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WIREBrokerageInfo(ByVal sEmpId As String, ByVal sClientId As String) As String
            Dim results() As Object = Me.Invoke("WIREBrokerageInfo", New Object() {sEmpId, sClientId})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub WIREBrokerageInfoAsync(ByVal sEmpId As String, ByVal sClientId As String)
            Me.WIREBrokerageInfoAsync(sEmpId, sClientId, Nothing)
        End Sub

        Public Overloads Sub WIREBrokerageInfoAsync(ByVal sEmpId As String, ByVal sClientId As String, ByVal userState As Object)
            If (Me.WIREBrokerageInfoOperationCompleted Is Nothing) Then
                Me.WIREBrokerageInfoOperationCompleted = AddressOf Me.OnWIREBrokerageInfoOperationCompleted
            End If
            ' Posts completion to WIREBrokerageInfoCompleted through its own cached callback.
            Me.InvokeAsync("WIREBrokerageInfo", New Object() {sEmpId, sClientId}, Me.WIREBrokerageInfoOperationCompleted, userState)
        End Sub

        Private Sub OnWIREBrokerageInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.WIREBrokerageInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent WIREBrokerageInfoCompleted(Me, New WIREBrokerageInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Unlike the other WIRE-named operations, this one sends only sClientId, with no employee
        ''' identifier, and returns bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/WIRERealTime", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WIRERealTime(ByVal sClientId As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("WIRERealTime", New Object() {sClientId})
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub WIRERealTimeAsync(ByVal sClientId As String)
            Me.WIRERealTimeAsync(sClientId, Nothing)
        End Sub

        Public Overloads Sub WIRERealTimeAsync(ByVal sClientId As String, ByVal userState As Object)
            If (Me.WIRERealTimeOperationCompleted Is Nothing) Then
                Me.WIRERealTimeOperationCompleted = AddressOf Me.OnWIRERealTimeOperationCompleted
            End If
            ' The single-element argument array must match the one-parameter blocking function.
            Me.InvokeAsync("WIRERealTime", New Object() {sClientId}, Me.WIRERealTimeOperationCompleted, userState)
        End Sub

        Private Sub OnWIRERealTimeOperationCompleted(ByVal arg As Object)
            If (Not (Me.WIRERealTimeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent WIRERealTimeCompleted(Me, New WIRERealTimeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends one employee identifier and returns the reply text unparsed.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/ClientActiValidateEMPId", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClientActiValidateEMPId(ByVal sEmpId As String) As String
            Dim results() As Object = Me.Invoke("ClientActiValidateEMPId", New Object() {sEmpId})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub ClientActiValidateEMPIdAsync(ByVal sEmpId As String)
            Me.ClientActiValidateEMPIdAsync(sEmpId, Nothing)
        End Sub

        Public Overloads Sub ClientActiValidateEMPIdAsync(ByVal sEmpId As String, ByVal userState As Object)
            If (Me.ClientActiValidateEMPIdOperationCompleted Is Nothing) Then
                Me.ClientActiValidateEMPIdOperationCompleted = AddressOf Me.OnClientActiValidateEMPIdOperationCompleted
            End If
            ' Results arrive on ClientActiValidateEMPIdCompleted. Until then the caller has no
            ' reply.
            Me.InvokeAsync("ClientActiValidateEMPId", New Object() {sEmpId}, Me.ClientActiValidateEMPIdOperationCompleted, userState)
        End Sub

        Private Sub OnClientActiValidateEMPIdOperationCompleted(ByVal arg As Object)
            If (Not (Me.ClientActiValidateEMPIdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ClientActiValidateEMPIdCompleted(Me, New ClientActiValidateEMPIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends sPanNo and returns the text reply unparsed. No format check is made on the value
        ''' before it is sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/ClientActiDBvalidatePAN", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClientActiDBvalidatePAN(ByVal sPanNo As String) As String
            Dim results() As Object = Me.Invoke("ClientActiDBvalidatePAN", New Object() {sPanNo})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub ClientActiDBvalidatePANAsync(ByVal sPanNo As String)
            Me.ClientActiDBvalidatePANAsync(sPanNo, Nothing)
        End Sub

        Public Overloads Sub ClientActiDBvalidatePANAsync(ByVal sPanNo As String, ByVal userState As Object)
            If (Me.ClientActiDBvalidatePANOperationCompleted Is Nothing) Then
                Me.ClientActiDBvalidatePANOperationCompleted = AddressOf Me.OnClientActiDBvalidatePANOperationCompleted
            End If
            ' Same single-argument pattern. A separate callback keeps these completions away from
            ' the Boolean ByDefault variant.
            Me.InvokeAsync("ClientActiDBvalidatePAN", New Object() {sPanNo}, Me.ClientActiDBvalidatePANOperationCompleted, userState)
        End Sub

        Private Sub OnClientActiDBvalidatePANOperationCompleted(ByVal arg As Object)
            If (Not (Me.ClientActiDBvalidatePANCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ClientActiDBvalidatePANCompleted(Me, New ClientActiDBvalidatePANCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same argument as ClientActiDBvalidatePAN but with a Boolean reply. As elsewhere, a
        ''' Nothing result converts to False.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/ClientActiDBvalidatePANByDefault", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClientActiDBvalidatePANByDefault(ByVal sPanNo As String) As Boolean
            Dim results() As Object = Me.Invoke("ClientActiDBvalidatePANByDefault", New Object() {sPanNo})
            Return CType(results(0),Boolean)
        End Function

        Public Overloads Sub ClientActiDBvalidatePANByDefaultAsync(ByVal sPanNo As String)
            Me.ClientActiDBvalidatePANByDefaultAsync(sPanNo, Nothing)
        End Sub

        Public Overloads Sub ClientActiDBvalidatePANByDefaultAsync(ByVal sPanNo As String, ByVal userState As Object)
            If (Me.ClientActiDBvalidatePANByDefaultOperationCompleted Is Nothing) Then
                Me.ClientActiDBvalidatePANByDefaultOperationCompleted = AddressOf Me.OnClientActiDBvalidatePANByDefaultOperationCompleted
            End If
            ' Starts the Boolean variant. Its completion carries the value only inside the results
            ' array.
            Me.InvokeAsync("ClientActiDBvalidatePANByDefault", New Object() {sPanNo}, Me.ClientActiDBvalidatePANByDefaultOperationCompleted, userState)
        End Sub

        Private Sub OnClientActiDBvalidatePANByDefaultOperationCompleted(ByVal arg As Object)
            If (Not (Me.ClientActiDBvalidatePANByDefaultCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ClientActiDBvalidatePANByDefaultCompleted(Me, New ClientActiDBvalidatePANByDefaultCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Twelve string arguments, Amount included, sent in exactly this order. Because all are
        ''' String, a misordered call still compiles and sends values under the wrong element names.
        ''' The reply is a Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/ClientActiNewClientIDCheckNew", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClientActiNewClientIDCheckNew(ByVal sCustID As String, ByVal sCustNm As String, ByVal sEmail As String, ByVal sExeEmail As String, ByVal sclientType As String, ByVal Cmsno As String, ByVal Amount As String, ByVal sBrn As String, ByVal sUserId As String, ByVal sPANNO As String, ByVal sOnline As String, ByVal sEmpId As String) As Boolean
            ' The twelve-element array mirrors the parameter list one to one. Adding a parameter
            ' means changing the signature, this array and both asynchronous overloads together.
            Dim results() As Object = Me.Invoke("ClientActiNewClientIDCheckNew", New Object() {sCustID, sCustNm, sEmail, sExeEmail, sclientType, Cmsno, Amount, sBrn, sUserId, sPANNO, sOnline, sEmpId})
            Return CType(results(0),Boolean)
        End Function

        Public Overloads Sub ClientActiNewClientIDCheckNewAsync(ByVal sCustID As String, ByVal sCustNm As String, ByVal sEmail As String, ByVal sExeEmail As String, ByVal sclientType As String, ByVal Cmsno As String, ByVal Amount As String, ByVal sBrn As String, ByVal sUserId As String, ByVal sPANNO As String, ByVal sOnline As String, ByVal sEmpId As String)
            Me.ClientActiNewClientIDCheckNewAsync(sCustID, sCustNm, sEmail, sExeEmail, sclientType, Cmsno, Amount, sBrn, sUserId, sPANNO, sOnline, sEmpId, Nothing)
        End Sub

        Public Overloads Sub ClientActiNewClientIDCheckNewAsync(ByVal sCustID As String, ByVal sCustNm As String, ByVal sEmail As String, ByVal sExeEmail As String, ByVal sclientType As String, ByVal Cmsno As String, ByVal Amount As String, ByVal sBrn As String, ByVal sUserId As String, ByVal sPANNO As String, ByVal sOnline As String, ByVal sEmpId As String, ByVal userState As Object)
            If (Me.ClientActiNewClientIDCheckNewOperationCompleted Is Nothing) Then
                Me.ClientActiNewClientIDCheckNewOperationCompleted = AddressOf Me.OnClientActiNewClientIDCheckNewOperationCompleted
            End If
            ' The asynchronous request must list the same twelve values in the same order as the
            ' blocking call's array.
            Me.InvokeAsync("ClientActiNewClientIDCheckNew", New Object() {sCustID, sCustNm, sEmail, sExeEmail, sclientType, Cmsno, Amount, sBrn, sUserId, sPANNO, sOnline, sEmpId}, Me.ClientActiNewClientIDCheckNewOperationCompleted, userState)
        End Sub

        Private Sub OnClientActiNewClientIDCheckNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.ClientActiNewClientIDCheckNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ClientActiNewClientIDCheckNewCompleted(Me, New ClientActiNewClientIDCheckNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes the same first twelve strings as ClientActiNewClientIDCheckNew, then three more
        ''' strings, a Date and two Long values, eighteen in all. dtChqDate is serialized as an XML
        ''' dateTime and the Long values as XML longs, so they can hold only integers.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/ClientActiNewClientIDCheck", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClientActiNewClientIDCheck(ByVal sCustID As String, ByVal sCustNm As String, ByVal sEmail As String, ByVal sExeEmail As String, ByVal sclientType As String, ByVal Cmsno As String, ByVal Amount As String, ByVal sBrn As String, ByVal sUserId As String, ByVal sPANNO As String, ByVal sOnline As String, ByVal sEmpId As String, ByVal sBankName As String, ByVal sOtherBankName As String, ByVal sBankBranchName As String, ByVal dtChqDate As Date, ByVal lMobileNo As Long, ByVal lFormNo As Long) As Boolean
            ' Eighteen elements in parameter order. The Date and Long values are boxed into Object
            ' here, and the serializer types them again from the function's signature.
            Dim results() As Object = Me.Invoke("ClientActiNewClientIDCheck", New Object() {sCustID, sCustNm, sEmail, sExeEmail, sclientType, Cmsno, Amount, sBrn, sUserId, sPANNO, sOnline, sEmpId, sBankName, sOtherBankName, sBankBranchName, dtChqDate, lMobileNo, lFormNo})
            Return CType(results(0),Boolean)
        End Function

        Public Overloads Sub ClientActiNewClientIDCheckAsync(ByVal sCustID As String, ByVal sCustNm As String, ByVal sEmail As String, ByVal sExeEmail As String, ByVal sclientType As String, ByVal Cmsno As String, ByVal Amount As String, ByVal sBrn As String, ByVal sUserId As String, ByVal sPANNO As String, ByVal sOnline As String, ByVal sEmpId As String, ByVal sBankName As String, ByVal sOtherBankName As String, ByVal sBankBranchName As String, ByVal dtChqDate As Date, ByVal lMobileNo As Long, ByVal lFormNo As Long)
            Me.ClientActiNewClientIDCheckAsync(sCustID, sCustNm, sEmail, sExeEmail, sclientType, Cmsno, Amount, sBrn, sUserId, sPANNO, sOnline, sEmpId, sBankName, sOtherBankName, sBankBranchName, dtChqDate, lMobileNo, lFormNo, Nothing)
        End Sub

        Public Overloads Sub ClientActiNewClientIDCheckAsync(ByVal sCustID As String, ByVal sCustNm As String, ByVal sEmail As String, ByVal sExeEmail As String, ByVal sclientType As String, ByVal Cmsno As String, ByVal Amount As String, ByVal sBrn As String, ByVal sUserId As String, ByVal sPANNO As String, ByVal sOnline As String, ByVal sEmpId As String, ByVal sBankName As String, ByVal sOtherBankName As String, ByVal sBankBranchName As String, ByVal dtChqDate As Date, ByVal lMobileNo As Long, ByVal lFormNo As Long, ByVal userState As Object)
            If (Me.ClientActiNewClientIDCheckOperationCompleted Is Nothing) Then
                Me.ClientActiNewClientIDCheckOperationCompleted = AddressOf Me.OnClientActiNewClientIDCheckOperationCompleted
            End If
            ' The asynchronous array must keep all eighteen values in the same order. Forwarding
            ' from the shorter overload adds only Nothing as userState.
            Me.InvokeAsync("ClientActiNewClientIDCheck", New Object() {sCustID, sCustNm, sEmail, sExeEmail, sclientType, Cmsno, Amount, sBrn, sUserId, sPANNO, sOnline, sEmpId, sBankName, sOtherBankName, sBankBranchName, dtChqDate, lMobileNo, lFormNo}, Me.ClientActiNewClientIDCheckOperationCompleted, userState)
        End Sub

        Private Sub OnClientActiNewClientIDCheckOperationCompleted(ByVal arg As Object)
            If (Not (Me.ClientActiNewClientIDCheckCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ClientActiNewClientIDCheckCompleted(Me, New ClientActiNewClientIDCheckCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends one client identifier and reads the reply as a Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/ClientActiCheckNewId", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClientActiCheckNewId(ByVal sClientId As String) As Boolean
            Dim results() As Object = Me.Invoke("ClientActiCheckNewId", New Object() {sClientId})
            Return CType(results(0),Boolean)
        End Function

        Public Overloads Sub ClientActiCheckNewIdAsync(ByVal sClientId As String)
            Me.ClientActiCheckNewIdAsync(sClientId, Nothing)
        End Sub

        Public Overloads Sub ClientActiCheckNewIdAsync(ByVal sClientId As String, ByVal userState As Object)
            If (Me.ClientActiCheckNewIdOperationCompleted Is Nothing) Then
                Me.ClientActiCheckNewIdOperationCompleted = AddressOf Me.OnClientActiCheckNewIdOperationCompleted
            End If
            ' Completions of this call are raised on ClientActiCheckNewIdCompleted only.
            Me.InvokeAsync("ClientActiCheckNewId", New Object() {sClientId}, Me.ClientActiCheckNewIdOperationCompleted, userState)
        End Sub

        Private Sub OnClientActiCheckNewIdOperationCompleted(ByVal arg As Object)
            If (Not (Me.ClientActiCheckNewIdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ClientActiCheckNewIdCompleted(Me, New ClientActiCheckNewIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends one opaque string, sData, and returns a string. Any structure inside sData is
        ''' built by the caller and not checked here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/ClientActiNewClientID", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClientActiNewClientID(ByVal sData As String) As String
            Dim results() As Object = Me.Invoke("ClientActiNewClientID", New Object() {sData})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub ClientActiNewClientIDAsync(ByVal sData As String)
            Me.ClientActiNewClientIDAsync(sData, Nothing)
        End Sub

        Public Overloads Sub ClientActiNewClientIDAsync(ByVal sData As String, ByVal userState As Object)
            If (Me.ClientActiNewClientIDOperationCompleted Is Nothing) Then
                Me.ClientActiNewClientIDOperationCompleted = AddressOf Me.OnClientActiNewClientIDOperationCompleted
            End If
            ' The asynchronous form passes sData through in the same way. The reply string is
            ' available only on ClientActiNewClientIDCompleted.
            Me.InvokeAsync("ClientActiNewClientID", New Object() {sData}, Me.ClientActiNewClientIDOperationCompleted, userState)
        End Sub

        Private Sub OnClientActiNewClientIDOperationCompleted(ByVal arg As Object)
            If (Not (Me.ClientActiNewClientIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ClientActiNewClientIDCompleted(Me, New ClientActiNewClientIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Employee-keyed byte query with no compression flag, so only index 0 of the response is
        ''' read.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/ClientActiData", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClientActiData(ByVal sEmpId As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("ClientActiData", New Object() {sEmpId})
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub ClientActiDataAsync(ByVal sEmpId As String)
            Me.ClientActiDataAsync(sEmpId, Nothing)
        End Sub

        Public Overloads Sub ClientActiDataAsync(ByVal sEmpId As String, ByVal userState As Object)
            If (Me.ClientActiDataOperationCompleted Is Nothing) Then
                Me.ClientActiDataOperationCompleted = AddressOf Me.OnClientActiDataOperationCompleted
            End If
            ' The cached callback and the event are specific to ClientActiData.
            Me.InvokeAsync("ClientActiData", New Object() {sEmpId}, Me.ClientActiDataOperationCompleted, userState)
        End Sub

        Private Sub OnClientActiDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.ClientActiDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ClientActiDataCompleted(Me, New ClientActiDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends sEmailId and reads the reply as a Boolean, so only True or False reaches the
        ''' caller.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/ClientActi_GetRmEmpId", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClientActi_GetRmEmpId(ByVal sEmailId As String) As Boolean
            Dim results() As Object = Me.Invoke("ClientActi_GetRmEmpId", New Object() {sEmailId})
            Return CType(results(0),Boolean)
        End Function

        Public Overloads Sub ClientActi_GetRmEmpIdAsync(ByVal sEmailId As String)
            Me.ClientActi_GetRmEmpIdAsync(sEmailId, Nothing)
        End Sub

        Public Overloads Sub ClientActi_GetRmEmpIdAsync(ByVal sEmailId As String, ByVal userState As Object)
            If (Me.ClientActi_GetRmEmpIdOperationCompleted Is Nothing) Then
                Me.ClientActi_GetRmEmpIdOperationCompleted = AddressOf Me.OnClientActi_GetRmEmpIdOperationCompleted
            End If
            ' Completions are raised on ClientActi_GetRmEmpIdCompleted with the raw results array.
            Me.InvokeAsync("ClientActi_GetRmEmpId", New Object() {sEmailId}, Me.ClientActi_GetRmEmpIdOperationCompleted, userState)
        End Sub

        Private Sub OnClientActi_GetRmEmpIdOperationCompleted(ByVal arg As Object)
            If (Not (Me.ClientActi_GetRmEmpIdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ClientActi_GetRmEmpIdCompleted(Me, New ClientActi_GetRmEmpIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends sEmpId and returns the text reply unparsed.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://backoffice.example/ClientActi_GetEmpEmailId", RequestNamespace:="http://backoffice.example/", ResponseNamespace:="http://backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClientActi_GetEmpEmailId(ByVal sEmpId As String) As String
            Dim results() As Object = Me.Invoke("ClientActi_GetEmpEmailId", New Object() {sEmpId})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub ClientActi_GetEmpEmailIdAsync(ByVal sEmpId As String)
            Me.ClientActi_GetEmpEmailIdAsync(sEmpId, Nothing)
        End Sub

        Public Overloads Sub ClientActi_GetEmpEmailIdAsync(ByVal sEmpId As String, ByVal userState As Object)
            If (Me.ClientActi_GetEmpEmailIdOperationCompleted Is Nothing) Then
                Me.ClientActi_GetEmpEmailIdOperationCompleted = AddressOf Me.OnClientActi_GetEmpEmailIdOperationCompleted
            End If
            ' Last operation. It uses the same lazy callback, name lookup and userState handling
            ' as every other one.
            Me.InvokeAsync("ClientActi_GetEmpEmailId", New Object() {sEmpId}, Me.ClientActi_GetEmpEmailIdOperationCompleted, userState)
        End Sub

        Private Sub OnClientActi_GetEmpEmailIdOperationCompleted(ByVal arg As Object)
            If (Not (Me.ClientActi_GetEmpEmailIdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ClientActi_GetEmpEmailIdCompleted(Me, New ClientActi_GetEmpEmailIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Makes the base class's protected CancelAsync public. It cancels the pending request
        ''' started with the same userState object, and that request's Completed event still fires
        ''' with Cancelled set. To cancel one specific request, start it through the overload that
        ''' takes userState and pass that object here.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub

        ''' <summary>
        ''' Returns True only for a URL whose host is localhost, in any letter case, and whose port
        ''' is 1024 or above. Nothing and String.Empty return False before any parsing.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' System.Uri throws UriFormatException on a relative or malformed string. The
            ' exception propagates out of the constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class

End Namespace
