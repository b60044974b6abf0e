' Wraps a SOAP web service as a client proxy whose five operations each come as a blocking call,
' two asynchronous overloads and a completion callback. Every blocking call hands its arguments to
' the inherited Invoke and casts the first reply element to a byte array, except
' RemoveAll_UDP_Scrip, which returns nothing. Each asynchronous call lazily caches one callback
' delegate, starts InvokeAsync, and on completion raises a matching event carrying the error,
' cancel flag, user state and, for the four byte-returning operations, a typed event-args object.
' The Url and UseDefaultCredentials shadows share one flag so that a default-credentials choice
' made for a localhost endpoint is dropped only when the URL moves elsewhere and no caller has set
' it directly.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Telvevo

    ''' <summary>
    ''' The binding attribute names the SOAP binding the operations below belong to; the namespaces
    ''' in it and in each method attribute must match what the service expects, or requests are
    ''' rejected.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Completion delegates are created on first asynchronous use of each operation and then
        ''' reused for every later call of that operation, so one instance serves all overlapping
        ''' calls.
        ''' </summary>
        Private RemoveAll_UDP_ScripOperationCompleted As System.Threading.SendOrPostCallback

        Private Add_Remove_UDPScripsOperationCompleted As System.Threading.SendOrPostCallback

        Private MarketDepth_UDPScripsOperationCompleted As System.Threading.SendOrPostCallback

        Private Add_Remove_UDPScrips_ReturnOperationCompleted As System.Threading.SendOrPostCallback

        Private MarketDepth_UDPScrips_ReturnOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' True once the caller has set UseDefaultCredentials, or when the constructor found a
        ''' non-local URL; while false, the Url setter may switch default credentials off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean

        ''' <summary>
        ''' Construction order matters: the URL is taken from application settings first, and only
        ''' then is the credential rule applied based on that URL.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.Client_Telvevo_Service
            ' For a localhost endpoint on port 1024 or above, the current user's Windows
            ' credentials are sent, but the flag stays false so that a later move to a remote URL
            ' turns them off again.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local starting URL counts as an explicit choice, so later Url changes
                ' never touch UseDefaultCredentials for this instance.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub

        ''' <summary>
        ''' Shadows the inherited Url so that changing the endpoint can undo the automatic
        ''' credential setting made for a local URL.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three tests must hold: the old URL was local, nobody set credentials
                ' directly, and the new URL is not local; for example, moving from localhost:8080
                ' to a remote host clears default credentials, but moving between two local ports
                ' keeps them.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' The base property is written here rather than the shadow, so the explicit
                    ' flag stays false.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property

        ''' <summary>
        ''' Shadowed only so that any assignment, even re-setting the same value, marks the choice
        ''' as explicit and shields it from the Url setter.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property

        ''' <summary>
        ''' Each event fires once per finished asynchronous call of its operation, whether it
        ''' succeeded, failed or was cancelled; handlers must check Error and Cancelled before using
        ''' results.
        ''' </summary>
        Public Event RemoveAll_UDP_ScripCompleted As RemoveAll_UDP_ScripCompletedEventHandler

        Public Event Add_Remove_UDPScripsCompleted As Add_Remove_UDPScripsCompletedEventHandler

        Public Event MarketDepth_UDPScripsCompleted As MarketDepth_UDPScripsCompletedEventHandler

        Public Event Add_Remove_UDPScrips_ReturnCompleted As Add_Remove_UDPScrips_ReturnCompletedEventHandler

        Public Event MarketDepth_UDPScrips_ReturnCompleted As MarketDepth_UDPScrips_ReturnCompletedEventHandler

        ''' <summary>
        ''' Document/literal with wrapped parameters means the parameter names below become XML
        ''' element names inside the request, so renaming a parameter changes the message sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RemoveAll_UDP_Scrip", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub RemoveAll_UDP_Scrip(ByVal p_sLoginID As String)
            ' Invoke serializes the arguments in this array order, blocks until the reply arrives,
            ' and throws on a SOAP fault or transport failure.
            Me.Invoke("RemoveAll_UDP_Scrip", New Object() {p_sLoginID})
        End Sub

        Public Overloads Sub RemoveAll_UDP_ScripAsync(ByVal p_sLoginID As String)
            Me.RemoveAll_UDP_ScripAsync(p_sLoginID, Nothing)
        End Sub

        ''' <summary>
        ''' The shorter overload passes Nothing as userState; a caller who wants to cancel or tell
        ''' apart one particular call should pass its own distinct object here.
        ''' </summary>
        Public Overloads Sub RemoveAll_UDP_ScripAsync(ByVal p_sLoginID As String, ByVal userState As Object)
            If (Me.RemoveAll_UDP_ScripOperationCompleted Is Nothing) Then
                Me.RemoveAll_UDP_ScripOperationCompleted = AddressOf Me.OnRemoveAll_UDP_ScripOperationCompleted
            End If
            ' The completion is posted through the synchronization context current when this call
            ' starts, so handlers attached from a UI thread run back on that thread.
            Me.InvokeAsync("RemoveAll_UDP_Scrip", New Object() {p_sLoginID}, Me.RemoveAll_UDP_ScripOperationCompleted, userState)
        End Sub

        Private Sub OnRemoveAll_UDP_ScripOperationCompleted(ByVal arg As Object)
            ' Tests the hidden backing field of the event, which is Nothing when no handler is
            ' attached; in that case the result is dropped without building event arguments.
            If (Not (Me.RemoveAll_UDP_ScripCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Plain AsyncCompletedEventArgs is enough here because this operation returns no
                ' data.
                RaiseEvent RemoveAll_UDP_ScripCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The base64Binary data type makes the byte arrays travel as base64 text in both the
        ''' request and the response.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Add_Remove_UDPScrips", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Add_Remove_UDPScrips(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_ScripBytes() As Byte, ByVal p_ActionFlag As Integer, ByVal p_sLoginID As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The reply array holds one entry per returned value; this operation has a single
            ' byte-array result, read from index 0.
            Dim results() As Object = Me.Invoke("Add_Remove_UDPScrips", New Object() {p_ScripBytes, p_ActionFlag, p_sLoginID})
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub Add_Remove_UDPScripsAsync(ByVal p_ScripBytes() As Byte, ByVal p_ActionFlag As Integer, ByVal p_sLoginID As String)
            Me.Add_Remove_UDPScripsAsync(p_ScripBytes, p_ActionFlag, p_sLoginID, Nothing)
        End Sub

        ''' <summary>
        ''' Argument order here must match the blocking method, since the array below is serialized
        ''' by position into the same request.
        ''' </summary>
        Public Overloads Sub Add_Remove_UDPScripsAsync(ByVal p_ScripBytes() As Byte, ByVal p_ActionFlag As Integer, ByVal p_sLoginID As String, ByVal userState As Object)
            If (Me.Add_Remove_UDPScripsOperationCompleted Is Nothing) Then
                Me.Add_Remove_UDPScripsOperationCompleted = AddressOf Me.OnAdd_Remove_UDPScripsOperationCompleted
            End If
            Me.InvokeAsync("Add_Remove_UDPScrips", New Object() {p_ScripBytes, p_ActionFlag, p_sLoginID}, Me.Add_Remove_UDPScripsOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Unlike RemoveAll, the full Results array is passed on so that the handler can read the
        ''' returned bytes through the typed Result property.
        ''' </summary>
        Private Sub OnAdd_Remove_UDPScripsOperationCompleted(ByVal arg As Object)
            If (Not (Me.Add_Remove_UDPScripsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Add_Remove_UDPScripsCompleted(Me, New Add_Remove_UDPScripsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes the same byte payload as Add_Remove_UDPScrips but no action flag, and returns its
        ''' own byte array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MarketDepth_UDPScrips", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MarketDepth_UDPScrips(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_ScripBytes() As Byte, ByVal p_sLoginID As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("MarketDepth_UDPScrips", New Object() {p_ScripBytes, p_sLoginID})
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub MarketDepth_UDPScripsAsync(ByVal p_ScripBytes() As Byte, ByVal p_sLoginID As String)
            Me.MarketDepth_UDPScripsAsync(p_ScripBytes, p_sLoginID, Nothing)
        End Sub

        ''' <summary>
        ''' Follows the same lazy-delegate and InvokeAsync pattern as the other operations, keyed by
        ''' the operation name string, which must match the service.
        ''' </summary>
        Public Overloads Sub MarketDepth_UDPScripsAsync(ByVal p_ScripBytes() As Byte, ByVal p_sLoginID As String, ByVal userState As Object)
            If (Me.MarketDepth_UDPScripsOperationCompleted Is Nothing) Then
                Me.MarketDepth_UDPScripsOperationCompleted = AddressOf Me.OnMarketDepth_UDPScripsOperationCompleted
            End If
            Me.InvokeAsync("MarketDepth_UDPScrips", New Object() {p_ScripBytes, p_sLoginID}, Me.MarketDepth_UDPScripsOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises the event only when a handler is attached, wrapping results, error, cancel state
        ''' and user state in the operation-specific args type.
        ''' </summary>
        Private Sub OnMarketDepth_UDPScripsOperationCompleted(ByVal arg As Object)
            If (Not (Me.MarketDepth_UDPScripsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MarketDepth_UDPScripsCompleted(Me, New MarketDepth_UDPScripsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same parameters and byte-array reply as Add_Remove_UDPScrips, but sent as a separate
        ''' SOAP action with its own name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Add_Remove_UDPScrips_Return", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Add_Remove_UDPScrips_Return(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_ScripBytes() As Byte, ByVal p_ActionFlag As Integer, ByVal p_sLoginID As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("Add_Remove_UDPScrips_Return", New Object() {p_ScripBytes, p_ActionFlag, p_sLoginID})
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub Add_Remove_UDPScrips_ReturnAsync(ByVal p_ScripBytes() As Byte, ByVal p_ActionFlag As Integer, ByVal p_sLoginID As String)
            Me.Add_Remove_UDPScrips_ReturnAsync(p_ScripBytes, p_ActionFlag, p_sLoginID, Nothing)
        End Sub

        ''' <summary>
        ''' Each operation keeps its own cached delegate, so completions of this call never reach
        ''' another operation's event.
        ''' </summary>
        Public Overloads Sub Add_Remove_UDPScrips_ReturnAsync(ByVal p_ScripBytes() As Byte, ByVal p_ActionFlag As Integer, ByVal p_sLoginID As String, ByVal userState As Object)
            If (Me.Add_Remove_UDPScrips_ReturnOperationCompleted Is Nothing) Then
                Me.Add_Remove_UDPScrips_ReturnOperationCompleted = AddressOf Me.OnAdd_Remove_UDPScrips_ReturnOperationCompleted
            End If
            Me.InvokeAsync("Add_Remove_UDPScrips_Return", New Object() {p_ScripBytes, p_ActionFlag, p_sLoginID}, Me.Add_Remove_UDPScrips_ReturnOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Results are passed through untouched; reading them is deferred to the Result property,
        ''' where errors are checked first.
        ''' </summary>
        Private Sub OnAdd_Remove_UDPScrips_ReturnOperationCompleted(ByVal arg As Object)
            If (Not (Me.Add_Remove_UDPScrips_ReturnCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Add_Remove_UDPScrips_ReturnCompleted(Me, New Add_Remove_UDPScrips_ReturnCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same parameter list as MarketDepth_UDPScrips but a separate SOAP action and reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MarketDepth_UDPScrips_Return", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MarketDepth_UDPScrips_Return(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_ScripBytes() As Byte, ByVal p_sLoginID As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("MarketDepth_UDPScrips_Return", New Object() {p_ScripBytes, p_sLoginID})
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub MarketDepth_UDPScrips_ReturnAsync(ByVal p_ScripBytes() As Byte, ByVal p_sLoginID As String)
            Me.MarketDepth_UDPScrips_ReturnAsync(p_ScripBytes, p_sLoginID, Nothing)
        End Sub

        ''' <summary>
        ''' As with the other asynchronous overloads, several calls may be pending at once; only
        ''' userState distinguishes their completions.
        ''' </summary>
        Public Overloads Sub MarketDepth_UDPScrips_ReturnAsync(ByVal p_ScripBytes() As Byte, ByVal p_sLoginID As String, ByVal userState As Object)
            If (Me.MarketDepth_UDPScrips_ReturnOperationCompleted Is Nothing) Then
                Me.MarketDepth_UDPScrips_ReturnOperationCompleted = AddressOf Me.OnMarketDepth_UDPScrips_ReturnOperationCompleted
            End If
            Me.InvokeAsync("MarketDepth_UDPScrips_Return", New Object() {p_ScripBytes, p_sLoginID}, Me.MarketDepth_UDPScrips_ReturnOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler for the last operation, built the same way as the other four.
        ''' </summary>
        Private Sub OnMarketDepth_UDPScrips_ReturnOperationCompleted(ByVal arg As Object)
            If (Not (Me.MarketDepth_UDPScrips_ReturnCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MarketDepth_UDPScrips_ReturnCompleted(Me, New MarketDepth_UDPScrips_ReturnCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Forwards to the inherited cancel, which matches a pending asynchronous call by its
        ''' userState object; a cancelled call still raises its completed event with Cancelled set
        ''' to true.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub

        ''' <summary>
        ''' Decides whether the endpoint counts as local: host equal to localhost in any letter
        ''' case, on a port of 1024 or higher.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing or an empty string counts as not local, so the constructor and the Url
            ' setter can call this before any URL is set.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed URL makes the Uri constructor throw, so such a value fails
            ' both here and in the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class

    ''' <summary>
    ''' Carries the byte-array reply of an asynchronous Add_Remove_UDPScrips call; the other three
    ''' args classes below follow the same design.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class Add_Remove_UDPScripsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' Friend constructor, so only code in this assembly, such as the completion callbacks
        ''' above, creates these arguments.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                ' Throws before any result is read: a wrapped TargetInvocationException if the
                ' call failed, or InvalidOperationException if it was cancelled.
                Me.RaiseExceptionIfNecessary
                ' On success the reply array has the returned bytes at index 0, the same slot the
                ' blocking method reads.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Holds the reply of MarketDepth_UDPScrips for the completed event, with the same error check
    ''' before the result is read.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class MarketDepth_UDPScripsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Reading Result on a failed or cancelled call throws instead of returning data.
        ''' </summary>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Holds the reply of Add_Remove_UDPScrips_Return for its completed event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class Add_Remove_UDPScrips_ReturnCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Holds the reply of MarketDepth_UDPScrips_Return for its completed event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class MarketDepth_UDPScrips_ReturnCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                ' The same guard as in the other args classes: a failure or cancel throws here
                ' rather than returning a stale or missing value.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class

End Namespace
