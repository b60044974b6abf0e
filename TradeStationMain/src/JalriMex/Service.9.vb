' Client-side proxy methods that send SOAP requests to a remote trade web service, each operation
' offered in a blocking form and an event-based asynchronous form. Blocking methods pack their
' arguments into an object array in declared parameter order, call the base Invoke with the
' operation name, and cast slot 0 of the reply to the return type; ByRef parameters are refreshed
' from the later slots. Asynchronous overloads without userState forward Nothing to the full
' overload, which builds a completion callback once, caches it in a per-operation field and hands
' it to InvokeAsync. That callback wraps the base InvokeCompletedEventArgs in an
' operation-specific args object and raises the matching Completed event only when a handler is
' attached. Operations marked with SoapHeaderAttribute send the member named SecuredHeaderValue as
' a SOAP header, and the unmarked ones send no such header.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace JalriMex

    Partial Public Class [Service]
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        '''<remarks/>
        Public Overloads Sub GetBirthDayAsync(ByVal p_sClientCode As String, ByVal userState As Object)
            ' The callback delegate is created lazily and then reused, so every GetBirthDay
            ' request on this proxy instance shares one cached delegate instead of allocating a
            ' new one per call.
            If (Me.GetBirthDayOperationCompleted Is Nothing) Then
                Me.GetBirthDayOperationCompleted = AddressOf Me.OnGetBirthDayOperationCompleted
            End If
            ' InvokeAsync returns at once and the reply arrives later through the cached callback;
            ' userState is carried unchanged into the event args, which lets a caller with several
            ' GetBirthDay requests in flight match each reply to its request.
            Me.InvokeAsync("GetBirthDay", New Object() {p_sClientCode}, Me.GetBirthDayOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Runs when the asynchronous call ends, whether it succeeded, failed or was cancelled; arg
        ''' is the InvokeCompletedEventArgs the base class supplies, typed as Object.
        ''' </summary>
        Private Sub OnGetBirthDayOperationCompleted(ByVal arg As Object)
            ' GetBirthDayCompletedEvent is the hidden backing delegate VB generates for the
            ' GetBirthDayCompleted event; it is Nothing while no handler is attached, and in that
            ' case the reply is dropped without notice.
            If (Not (Me.GetBirthDayCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState pass through untouched, so a failed call
                ' does not throw here; the exception travels in Error for the handler to inspect
                ' before it reads any result.
                RaiseEvent GetBirthDayCompleted(Me, New GetBirthDayCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/GetClientDPDetail", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function GetClientDPDetail(ByVal p_sClientCode As String) As String
            ' Invoke blocks until the reply arrives and raises an exception on a SOAP fault or
            ' transport error; the operation name must match the one mapped by the attribute
            ' above, and the array order must match the parameter order the service expects.
            Dim results() As Object = Me.Invoke("GetClientDPDetail", New Object() {p_sClientCode})
            ' Slot 0 holds the return value; if the reply carries no value, CType of Nothing to
            ' String yields Nothing, so callers should allow for a null result.
            Return CType(results(0), String)
        End Function

        '''<remarks/>
        Public Overloads Sub GetClientDPDetailAsync(ByVal p_sClientCode As String)
            ' Forwards Nothing as userState, so handlers of GetClientDPDetailCompleted cannot tell
            ' apart concurrent requests started through this shorter overload.
            Me.GetClientDPDetailAsync(p_sClientCode, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub GetClientDPDetailAsync(ByVal p_sClientCode As String, ByVal userState As Object)
            ' Same lazy caching as the other operations; the field is specific to
            ' GetClientDPDetail, so its callback never fires another operation's event.
            If (Me.GetClientDPDetailOperationCompleted Is Nothing) Then
                Me.GetClientDPDetailOperationCompleted = AddressOf Me.OnGetClientDPDetailOperationCompleted
            End If
            ' The single client code is wrapped in a one-element array, matching the one-slot
            ' array the blocking GetClientDPDetail sends.
            Me.InvokeAsync("GetClientDPDetail", New Object() {p_sClientCode}, Me.GetClientDPDetailOperationCompleted, userState)
        End Sub

        Private Sub OnGetClientDPDetailOperationCompleted(ByVal arg As Object)
            ' When no handler is attached, the completed request has no observable effect on the
            ' caller.
            If (Not (Me.GetClientDPDetailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The result string is not extracted here; GetClientDPDetailCompletedEventArgs
                ' receives the whole Results array and the handler reads the value from it.
                RaiseEvent GetClientDPDetailCompleted(Me, New GetClientDPDetailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/RunningAccountAuthorization_New", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function RunningAccountAuthorization_New(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_Data() As Byte) As Boolean
            ' The byte array is serialized as base64 text inside the request element, as directed
            ' by the XmlElementAttribute on p_Data.
            Dim results() As Object = Me.Invoke("RunningAccountAuthorization_New", New Object() {p_Data})
            ' CType of Nothing to Boolean produces False in VB, so a reply with no value in slot 0
            ' reads as False rather than failing.
            Return CType(results(0), Boolean)
        End Function

        '''<remarks/>
        Public Overloads Sub RunningAccountAuthorization_NewAsync(ByVal p_Data() As Byte)
            ' Shorter overload for callers that do not need to correlate replies; it only supplies
            ' Nothing for userState.
            Me.RunningAccountAuthorization_NewAsync(p_Data, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub RunningAccountAuthorization_NewAsync(ByVal p_Data() As Byte, ByVal userState As Object)
            ' The cached delegate is assigned once per proxy instance, which keeps the callback
            ' field stable across repeated authorization requests.
            If (Me.RunningAccountAuthorization_NewOperationCompleted Is Nothing) Then
                Me.RunningAccountAuthorization_NewOperationCompleted = AddressOf Me.OnRunningAccountAuthorization_NewOperationCompleted
            End If
            ' The same byte array reference goes into the argument array; serialization happens
            ' inside InvokeAsync, not here.
            Me.InvokeAsync("RunningAccountAuthorization_New", New Object() {p_Data}, Me.RunningAccountAuthorization_NewOperationCompleted, userState)
        End Sub

        Private Sub OnRunningAccountAuthorization_NewOperationCompleted(ByVal arg As Object)
            ' A Nothing backing delegate means nobody subscribed to
            ' RunningAccountAuthorization_NewCompleted, so the result is discarded.
            If (Not (Me.RunningAccountAuthorization_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Boolean outcome, any error and the cancellation flag all reach the handler
                ' through the new args object built from invokeArgs.
                RaiseEvent RunningAccountAuthorization_NewCompleted(Me, New RunningAccountAuthorization_NewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/SendMsgOnLogin", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function SendMsgOnLogin(ByVal ClientCode As String, ByVal ClientType As Short, ByVal iConnType As Short) As String
            ' ClientType and iConnType are Short values boxed into the array; for example
            ' SendMsgOnLogin("A1", 1, 2) sends the elements in the order ClientCode, ClientType,
            ' iConnType and returns slot 0 as a String.
            Dim results() As Object = Me.Invoke("SendMsgOnLogin", New Object() {ClientCode, ClientType, iConnType})
            Return CType(results(0), String)
        End Function

        '''<remarks/>
        Public Overloads Sub SendMsgOnLoginAsync(ByVal ClientCode As String, ByVal ClientType As Short, ByVal iConnType As Short)
            ' Passes the three values through unchanged and adds Nothing as userState.
            Me.SendMsgOnLoginAsync(ClientCode, ClientType, iConnType, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub SendMsgOnLoginAsync(ByVal ClientCode As String, ByVal ClientType As Short, ByVal iConnType As Short, ByVal userState As Object)
            ' Lazy creation of the SendMsgOnLogin callback; later calls find the field already set
            ' and skip the assignment.
            If (Me.SendMsgOnLoginOperationCompleted Is Nothing) Then
                Me.SendMsgOnLoginOperationCompleted = AddressOf Me.OnSendMsgOnLoginOperationCompleted
            End If
            ' The argument array must mirror the blocking SendMsgOnLogin array element for
            ' element, because both target the same SOAP operation.
            Me.InvokeAsync("SendMsgOnLogin", New Object() {ClientCode, ClientType, iConnType}, Me.SendMsgOnLoginOperationCompleted, userState)
        End Sub

        Private Sub OnSendMsgOnLoginOperationCompleted(ByVal arg As Object)
            ' Checks the compiler-generated backing delegate of SendMsgOnLoginCompleted before
            ' building any event args.
            If (Not (Me.SendMsgOnLoginCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The returned string is reachable only through the Results array held by
                ' SendMsgOnLoginCompletedEventArgs.
                RaiseEvent SendMsgOnLoginCompleted(Me, New SendMsgOnLoginCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/UserProfile", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function UserProfile(ByVal ClientCode As String, ByVal ProfileType As Object, ByVal ProfileSetting As Object) As Object
            ' UserProfile carries no SoapHeaderAttribute, so this request goes out without the
            ' SecuredHeaderValue header; ProfileType and ProfileSetting are typed Object and are
            ' serialized according to their runtime types.
            Dim results() As Object = Me.Invoke("UserProfile", New Object() {ClientCode, ProfileType, ProfileSetting})
            ' Slot 0 is returned uncast as Object; with Option Strict Off the caller may convert
            ' or late-bind it, and a wrong assumption about its type fails only at run time.
            Return results(0)
        End Function

        '''<remarks/>
        Public Overloads Sub UserProfileAsync(ByVal ClientCode As String, ByVal ProfileType As Object, ByVal ProfileSetting As Object)
            ' Adds Nothing for userState and otherwise forwards all three profile arguments.
            Me.UserProfileAsync(ClientCode, ProfileType, ProfileSetting, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub UserProfileAsync(ByVal ClientCode As String, ByVal ProfileType As Object, ByVal ProfileSetting As Object, ByVal userState As Object)
            ' The UserProfile callback is created on first use and cached in its own field.
            If (Me.UserProfileOperationCompleted Is Nothing) Then
                Me.UserProfileOperationCompleted = AddressOf Me.OnUserProfileOperationCompleted
            End If
            ' The three arguments are sent in the same order as the blocking UserProfile, so both
            ' forms reach the service identically.
            Me.InvokeAsync("UserProfile", New Object() {ClientCode, ProfileType, ProfileSetting}, Me.UserProfileOperationCompleted, userState)
        End Sub

        Private Sub OnUserProfileOperationCompleted(ByVal arg As Object)
            ' No handler means the profile result is discarded once the call finishes.
            If (Not (Me.UserProfileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' UserProfileCompletedEventArgs receives the raw Results array; its slot 0 is the
                ' same untyped value the blocking form returns.
                RaiseEvent UserProfileCompleted(Me, New UserProfileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/GetUnreadDjNews", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function GetUnreadDjNews(ByVal p_dFromDT As Date, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The current bIsCompress value is sent with the request and a new value comes back,
            ' so the flag works both as input and output; p_dFromDT is serialized as an XML
            ' date-time.
            Dim results() As Object = Me.Invoke("GetUnreadDjNews", New Object() {p_dFromDT, bIsCompress})
            ' Slot 1 holds the new value of the ByRef parameter; this assignment is what updates
            ' the caller's variable, so a caller that passed False may find True after the call.
            bIsCompress = CType(results(1), Boolean)
            ' Slot 0 is the byte array decoded from the base64 response element; the flag read
            ' just above tells the caller how the service reports these bytes.
            Return CType(results(0), Byte())
        End Function

        '''<remarks/>
        Public Overloads Sub GetUnreadDjNewsAsync(ByVal p_dFromDT As Date, ByVal bIsCompress As Boolean)
            ' Unlike the blocking form, bIsCompress is taken ByVal here, so the updated flag is
            ' never written back to the caller's variable and reaches the handler only through the
            ' event args.
            Me.GetUnreadDjNewsAsync(p_dFromDT, bIsCompress, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub GetUnreadDjNewsAsync(ByVal p_dFromDT As Date, ByVal bIsCompress As Boolean, ByVal userState As Object)
            ' GetUnreadDjNews gets its own cached callback, separate from every other operation's
            ' field.
            If (Me.GetUnreadDjNewsOperationCompleted Is Nothing) Then
                Me.GetUnreadDjNewsOperationCompleted = AddressOf Me.OnGetUnreadDjNewsOperationCompleted
            End If
            ' Both the start date and the flag travel in the request; the updated flag arrives in
            ' the Results array of the completion.
            Me.InvokeAsync("GetUnreadDjNews", New Object() {p_dFromDT, bIsCompress}, Me.GetUnreadDjNewsOperationCompleted, userState)
        End Sub

        Private Sub OnGetUnreadDjNewsOperationCompleted(ByVal arg As Object)
            ' Returns quietly when no handler is subscribed to GetUnreadDjNewsCompleted.
            If (Not (Me.GetUnreadDjNewsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Both reply slots, the bytes and the updated flag, stay together in the Results
                ' array passed to the new args object.
                RaiseEvent GetUnreadDjNewsCompleted(Me, New GetUnreadDjNewsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/GetScripOpenCloseNew", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function GetScripOpenCloseNew(ByVal sScripcode As Integer, ByVal Exch As Char, ByVal ExchType As Char) As String
            ' The scrip code is an Integer and the two exchange fields are Char values here,
            ' unlike TickDataRequestforMobile, which sends them as strings.
            Dim results() As Object = Me.Invoke("GetScripOpenCloseNew", New Object() {sScripcode, Exch, ExchType})
            ' A missing value in slot 0 becomes Nothing after CType to String.
            Return CType(results(0), String)
        End Function

        '''<remarks/>
        Public Overloads Sub GetScripOpenCloseNewAsync(ByVal sScripcode As Integer, ByVal Exch As Char, ByVal ExchType As Char)
            ' Forwards the three values with Nothing as userState.
            Me.GetScripOpenCloseNewAsync(sScripcode, Exch, ExchType, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub GetScripOpenCloseNewAsync(ByVal sScripcode As Integer, ByVal Exch As Char, ByVal ExchType As Char, ByVal userState As Object)
            ' Caches the GetScripOpenCloseNew callback so repeated requests reuse one delegate.
            If (Me.GetScripOpenCloseNewOperationCompleted Is Nothing) Then
                Me.GetScripOpenCloseNewOperationCompleted = AddressOf Me.OnGetScripOpenCloseNewOperationCompleted
            End If
            ' Argument order here must stay identical to the blocking form's array.
            Me.InvokeAsync("GetScripOpenCloseNew", New Object() {sScripcode, Exch, ExchType}, Me.GetScripOpenCloseNewOperationCompleted, userState)
        End Sub

        Private Sub OnGetScripOpenCloseNewOperationCompleted(ByVal arg As Object)
            ' Only raises the event when a handler for GetScripOpenCloseNewCompleted exists.
            If (Not (Me.GetScripOpenCloseNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The string result stays inside Results; any failure is reported through Error
                ' instead of an exception.
                RaiseEvent GetScripOpenCloseNewCompleted(Me, New GetScripOpenCloseNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/EODRequestforTT", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function EODRequestforTT(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean, ByVal rt_type As Boolean) As Object
            ' BytesRes is sent as base64 text, the ClientConnectionTypes enum as its member name,
            ' and bIsCompress and rt_type as Booleans, in that order.
            Dim results() As Object = Me.Invoke("EODRequestforTT", New Object() {BytesRes, p_ConnectionType, bIsCompress, rt_type})
            ' bIsCompress is the third parameter but its new value sits in slot 1, because the
            ' reply lists only the return value followed by the ByRef parameters.
            bIsCompress = CType(results(1), Boolean)
            ' The result is returned uncast as Object, so the caller decides how to interpret it.
            Return results(0)
        End Function

        '''<remarks/>
        Public Overloads Sub EODRequestforTTAsync(ByVal BytesRes() As Byte, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal rt_type As Boolean)
            ' Supplies Nothing for userState and forwards the four request values unchanged.
            Me.EODRequestforTTAsync(BytesRes, p_ConnectionType, bIsCompress, rt_type, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub EODRequestforTTAsync(ByVal BytesRes() As Byte, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal rt_type As Boolean, ByVal userState As Object)
            ' The EODRequestforTT callback is created once per proxy and then reused.
            If (Me.EODRequestforTTOperationCompleted Is Nothing) Then
                Me.EODRequestforTTOperationCompleted = AddressOf Me.OnEODRequestforTTOperationCompleted
            End If
            ' bIsCompress goes out as a plain value here; the updated flag is available only from
            ' the completion's Results array.
            Me.InvokeAsync("EODRequestforTT", New Object() {BytesRes, p_ConnectionType, bIsCompress, rt_type}, Me.EODRequestforTTOperationCompleted, userState)
        End Sub

        Private Sub OnEODRequestforTTOperationCompleted(ByVal arg As Object)
            ' No subscriber to EODRequestforTTCompleted means the reply is dropped.
            If (Not (Me.EODRequestforTTCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The uncast result and the updated flag both travel in invokeArgs.Results to the
                ' new event args.
                RaiseEvent EODRequestforTTCompleted(Me, New EODRequestforTTCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/TickDataRequest", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function TickDataRequest(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BytesRes() As Byte, ByVal p_ConnectionType As ClientConnectionTypes, ByRef bIsCompress As Boolean, ByVal rt_type As Boolean) As Object
            ' Same parameter shape and reply layout as EODRequestforTT; only the operation name
            ' differs, so both must be edited together if the request layout changes.
            Dim results() As Object = Me.Invoke("TickDataRequest", New Object() {BytesRes, p_ConnectionType, bIsCompress, rt_type})
            ' Slot 1 carries the service's value for bIsCompress, copied back into the caller's
            ' ByRef variable.
            bIsCompress = CType(results(1), Boolean)
            ' Slot 0 is handed back uncast; callers cast it according to what the TickDataRequest
            ' operation returns.
            Return results(0)
        End Function

        '''<remarks/>
        Public Overloads Sub TickDataRequestAsync(ByVal BytesRes() As Byte, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal rt_type As Boolean)
            ' Adds Nothing as userState for callers that run one request at a time.
            Me.TickDataRequestAsync(BytesRes, p_ConnectionType, bIsCompress, rt_type, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub TickDataRequestAsync(ByVal BytesRes() As Byte, ByVal p_ConnectionType As ClientConnectionTypes, ByVal bIsCompress As Boolean, ByVal rt_type As Boolean, ByVal userState As Object)
            ' Lazily stores the TickDataRequest callback in its own field.
            If (Me.TickDataRequestOperationCompleted Is Nothing) Then
                Me.TickDataRequestOperationCompleted = AddressOf Me.OnTickDataRequestOperationCompleted
            End If
            ' The four values go into the array in the same order as the blocking TickDataRequest.
            Me.InvokeAsync("TickDataRequest", New Object() {BytesRes, p_ConnectionType, bIsCompress, rt_type}, Me.TickDataRequestOperationCompleted, userState)
        End Sub

        Private Sub OnTickDataRequestOperationCompleted(ByVal arg As Object)
            ' The event is raised only when TickDataRequestCompleted has at least one handler.
            If (Not (Me.TickDataRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed along so the handler sees
                ' every outcome.
                RaiseEvent TickDataRequestCompleted(Me, New TickDataRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/TickDataRequestforMobile", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function TickDataRequestforMobile(ByVal ScripCode As Integer, ByVal Exch As String, ByVal ExchType As String, ByVal p_ConnectionType As ClientConnectionTypes) As System.Xml.XmlElement
            ' Exch and ExchType are strings here, while p_ConnectionType is the same enum the
            ' byte-array tick request uses.
            Dim results() As Object = Me.Invoke("TickDataRequestforMobile", New Object() {ScripCode, Exch, ExchType, p_ConnectionType})
            ' The reply element is returned as an XmlElement, so the caller navigates the raw XML
            ' itself rather than receiving a typed object.
            Return CType(results(0), System.Xml.XmlElement)
        End Function

        '''<remarks/>
        Public Overloads Sub TickDataRequestforMobileAsync(ByVal ScripCode As Integer, ByVal Exch As String, ByVal ExchType As String, ByVal p_ConnectionType As ClientConnectionTypes)
            ' Forwards the four values and Nothing as userState.
            Me.TickDataRequestforMobileAsync(ScripCode, Exch, ExchType, p_ConnectionType, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub TickDataRequestforMobileAsync(ByVal ScripCode As Integer, ByVal Exch As String, ByVal ExchType As String, ByVal p_ConnectionType As ClientConnectionTypes, ByVal userState As Object)
            ' The callback for TickDataRequestforMobile is built on first use and kept for reuse.
            If (Me.TickDataRequestforMobileOperationCompleted Is Nothing) Then
                Me.TickDataRequestforMobileOperationCompleted = AddressOf Me.OnTickDataRequestforMobileOperationCompleted
            End If
            ' The argument order matches the blocking form so both produce the same request.
            Me.InvokeAsync("TickDataRequestforMobile", New Object() {ScripCode, Exch, ExchType, p_ConnectionType}, Me.TickDataRequestforMobileOperationCompleted, userState)
        End Sub

        Private Sub OnTickDataRequestforMobileOperationCompleted(ByVal arg As Object)
            ' Skips event construction when no handler is attached.
            If (Not (Me.TickDataRequestforMobileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The XmlElement result is reachable from Results in the new args object.
                RaiseEvent TickDataRequestforMobileCompleted(Me, New TickDataRequestforMobileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/AuthenticateSoftToken", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function AuthenticateSoftToken(ByVal ClientCode As String, ByVal STPassword As String, ByRef sMsg As String) As Boolean
            ' This operation carries no SoapHeaderAttribute, so no SecuredHeaderValue header is
            ' sent; sMsg is sent with the request and replaced by the service's message on return.
            Dim results() As Object = Me.Invoke("AuthenticateSoftToken", New Object() {ClientCode, STPassword, sMsg})
            ' Slot 1 holds the message text returned by the service, written back into the
            ' caller's ByRef sMsg.
            sMsg = CType(results(1), String)
            ' Slot 0 is the Boolean outcome; a missing value converts to False.
            Return CType(results(0), Boolean)
        End Function

        '''<remarks/>
        Public Overloads Sub AuthenticateSoftTokenAsync(ByVal ClientCode As String, ByVal STPassword As String, ByVal sMsg As String)
            ' Adds Nothing as userState; sMsg is ByVal in the asynchronous forms, so the reply
            ' message reaches the handler only through the event args.
            Me.AuthenticateSoftTokenAsync(ClientCode, STPassword, sMsg, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub AuthenticateSoftTokenAsync(ByVal ClientCode As String, ByVal STPassword As String, ByVal sMsg As String, ByVal userState As Object)
            ' The soft-token callback is cached in its own field on first use.
            If (Me.AuthenticateSoftTokenOperationCompleted Is Nothing) Then
                Me.AuthenticateSoftTokenOperationCompleted = AddressOf Me.OnAuthenticateSoftTokenOperationCompleted
            End If
            ' ClientCode, STPassword and sMsg are sent in the same order as the blocking
            ' AuthenticateSoftToken.
            Me.InvokeAsync("AuthenticateSoftToken", New Object() {ClientCode, STPassword, sMsg}, Me.AuthenticateSoftTokenOperationCompleted, userState)
        End Sub

        Private Sub OnAuthenticateSoftTokenOperationCompleted(ByVal arg As Object)
            ' The result is dropped when nobody handles AuthenticateSoftTokenCompleted.
            If (Not (Me.AuthenticateSoftTokenCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Both the Boolean outcome and the returned message remain in Results for the
                ' handler.
                RaiseEvent AuthenticateSoftTokenCompleted(Me, New AuthenticateSoftTokenCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/AuthenticateMobileText", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function AuthenticateMobileText(ByVal MobileUserID As String, ByRef sMsg As String) As Subject
            ' Returns a Subject, the same type CallOTP takes as AuthSub, so the object obtained
            ' here can be passed on to that call; no SOAP header is attached to this operation.
            Dim results() As Object = Me.Invoke("AuthenticateMobileText", New Object() {MobileUserID, sMsg})
            ' The service's message replaces the caller's sMsg from slot 1.
            sMsg = CType(results(1), String)
            ' Slot 0 is cast to Subject; a reply with no value yields Nothing.
            Return CType(results(0), Subject)
        End Function

        '''<remarks/>
        Public Overloads Sub AuthenticateMobileTextAsync(ByVal MobileUserID As String, ByVal sMsg As String)
            ' Forwards both values with Nothing as userState.
            Me.AuthenticateMobileTextAsync(MobileUserID, sMsg, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub AuthenticateMobileTextAsync(ByVal MobileUserID As String, ByVal sMsg As String, ByVal userState As Object)
            ' Caches the AuthenticateMobileText callback on first use.
            If (Me.AuthenticateMobileTextOperationCompleted Is Nothing) Then
                Me.AuthenticateMobileTextOperationCompleted = AddressOf Me.OnAuthenticateMobileTextOperationCompleted
            End If
            ' sMsg is sent with the request even though the reply supplies the message that
            ' matters to the handler.
            Me.InvokeAsync("AuthenticateMobileText", New Object() {MobileUserID, sMsg}, Me.AuthenticateMobileTextOperationCompleted, userState)
        End Sub

        Private Sub OnAuthenticateMobileTextOperationCompleted(ByVal arg As Object)
            ' Returns without raising anything when AuthenticateMobileTextCompleted has no
            ' handler.
            If (Not (Me.AuthenticateMobileTextCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Subject result and the message travel together in Results.
                RaiseEvent AuthenticateMobileTextCompleted(Me, New AuthenticateMobileTextCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/CallOTP", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function CallOTP(ByVal OTP As String, ByVal AuthSub As Subject, ByRef sMsg As String) As Boolean
            ' AuthSub is serialized as an XML element built from the Subject object's serializable
            ' members; OTP and sMsg are plain strings.
            Dim results() As Object = Me.Invoke("CallOTP", New Object() {OTP, AuthSub, sMsg})
            ' The returned message overwrites the caller's sMsg.
            sMsg = CType(results(1), String)
            ' Slot 0 gives the Boolean outcome; a missing value converts to False.
            Return CType(results(0), Boolean)
        End Function

        '''<remarks/>
        Public Overloads Sub CallOTPAsync(ByVal OTP As String, ByVal AuthSub As Subject, ByVal sMsg As String)
            ' Adds Nothing as userState and forwards OTP, AuthSub and sMsg.
            Me.CallOTPAsync(OTP, AuthSub, sMsg, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub CallOTPAsync(ByVal OTP As String, ByVal AuthSub As Subject, ByVal sMsg As String, ByVal userState As Object)
            ' The CallOTP callback is created once and cached.
            If (Me.CallOTPOperationCompleted Is Nothing) Then
                Me.CallOTPOperationCompleted = AddressOf Me.OnCallOTPOperationCompleted
            End If
            ' The Subject instance is placed in the array by reference and serialized when the
            ' request is sent.
            Me.InvokeAsync("CallOTP", New Object() {OTP, AuthSub, sMsg}, Me.CallOTPOperationCompleted, userState)
        End Sub

        Private Sub OnCallOTPOperationCompleted(ByVal arg As Object)
            ' When CallOTPCompleted has no handler the outcome is discarded.
            If (Not (Me.CallOTPCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Boolean result and the message both stay in Results for the handler.
                RaiseEvent CallOTPCompleted(Me, New CallOTPCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/Deactivate_SecureTrade_Manager", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function Deactivate_SecureTrade_Manager(ByVal userid As String, ByVal Password As String, ByVal ClientType As Short, ByVal AuthType As String) As String
            ' The four values are sent in the order userid, Password, ClientType, AuthType,
            ' together with the SecuredHeaderValue header.
            Dim results() As Object = Me.Invoke("Deactivate_SecureTrade_Manager", New Object() {userid, Password, ClientType, AuthType})
            ' The service's string reply comes from slot 0; a missing value becomes Nothing.
            Return CType(results(0), String)
        End Function

        '''<remarks/>
        Public Overloads Sub Deactivate_SecureTrade_ManagerAsync(ByVal userid As String, ByVal Password As String, ByVal ClientType As Short, ByVal AuthType As String)
            ' Forwards the four values with Nothing as userState.
            Me.Deactivate_SecureTrade_ManagerAsync(userid, Password, ClientType, AuthType, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub Deactivate_SecureTrade_ManagerAsync(ByVal userid As String, ByVal Password As String, ByVal ClientType As Short, ByVal AuthType As String, ByVal userState As Object)
            ' Caches the Deactivate_SecureTrade_Manager callback on first use.
            If (Me.Deactivate_SecureTrade_ManagerOperationCompleted Is Nothing) Then
                Me.Deactivate_SecureTrade_ManagerOperationCompleted = AddressOf Me.OnDeactivate_SecureTrade_ManagerOperationCompleted
            End If
            ' The array order matches the blocking Deactivate_SecureTrade_Manager.
            Me.InvokeAsync("Deactivate_SecureTrade_Manager", New Object() {userid, Password, ClientType, AuthType}, Me.Deactivate_SecureTrade_ManagerOperationCompleted, userState)
        End Sub

        Private Sub OnDeactivate_SecureTrade_ManagerOperationCompleted(ByVal arg As Object)
            ' The reply is discarded when no handler is attached to
            ' Deactivate_SecureTrade_ManagerCompleted.
            If (Not (Me.Deactivate_SecureTrade_ManagerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The string result, any error and the cancellation flag reach the handler through
                ' the new args object.
                RaiseEvent Deactivate_SecureTrade_ManagerCompleted(Me, New Deactivate_SecureTrade_ManagerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/Deactivate_SecureTrade_Client", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function Deactivate_SecureTrade_Client(ByVal ClientCode As String, ByVal PanNo As String, ByVal DateOfBirth As String, ByVal MobileNo As String, ByVal AuthType As String) As String
            ' Five strings are sent in the order ClientCode, PanNo, DateOfBirth, MobileNo,
            ' AuthType; DateOfBirth goes out as text, so its format is whatever the caller
            ' supplies.
            Dim results() As Object = Me.Invoke("Deactivate_SecureTrade_Client", New Object() {ClientCode, PanNo, DateOfBirth, MobileNo, AuthType})
            ' Slot 0 is cast to String; a missing value becomes Nothing.
            Return CType(results(0), String)
        End Function

        '''<remarks/>
        Public Overloads Sub Deactivate_SecureTrade_ClientAsync(ByVal ClientCode As String, ByVal PanNo As String, ByVal DateOfBirth As String, ByVal MobileNo As String, ByVal AuthType As String)
            ' Forwards the five values and adds Nothing as userState for the overload that starts
            ' the request.
            Me.Deactivate_SecureTrade_ClientAsync(ClientCode, PanNo, DateOfBirth, MobileNo, AuthType, Nothing)
        End Sub

    End Class

End Namespace
