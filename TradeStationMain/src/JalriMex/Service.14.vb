' Exposes remote SOAP operations as methods of a client proxy, each in a blocking form built on
' Invoke and an event-based asynchronous form built on InvokeAsync. A blocking call packs its
' arguments into an object array in declared order, the base class serializes them as wrapped
' literal XML, and the reply array is unpacked by position and cast to the declared return type.
' An asynchronous call lazily stores one completion delegate per operation in a field on the
' instance and starts the request with the caller's userState. On completion it turns the base
' class's InvokeCompletedEventArgs into the operation's own event arguments and raises its
' Completed event. Every operation declared with a SOAP method attribute in this file except
' CheckService carries the header held in the SecuredHeaderValue member, whose value is read at
' each call.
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
        ''' Starts HOCallRequestNew without blocking; the outcome arrives only through the
        ''' HOCallRequestNewCompleted event, never as a return value.
        ''' </summary>
        Public Overloads Sub HOCallRequestNewAsync(ByVal p_dFromDT As Date, ByVal bIsCompress As Boolean, ByVal userState As Object)
            ' The delegate is created on the first asynchronous call and then reused, so repeated
            ' calls allocate no new callback; every pending HOCallRequestNew request on this
            ' instance shares this field.
            If (Me.HOCallRequestNewOperationCompleted Is Nothing) Then
                ' AddressOf binds the private handler to this instance, so completions are routed
                ' back to the proxy object that started them.
                Me.HOCallRequestNewOperationCompleted = AddressOf Me.OnHOCallRequestNewOperationCompleted
            End If
            ' The operation name is what the base class uses to look up the SOAP metadata of a
            ' method on this class by reflection, so it must match that method's name and the
            ' array order must match its parameter order. userState is returned unchanged in the
            ' completion arguments and is also the key CancelAsync takes to cancel this particular
            ' call.
            Me.InvokeAsync("HOCallRequestNew", New Object() {p_dFromDT, bIsCompress}, Me.HOCallRequestNewOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the base class finishes the request; InvokeAsync posts it through the
        ''' synchronization context captured when the call started, so in a UI application the event
        ''' is raised on the thread that made the call.
        ''' </summary>
        Private Sub OnHOCallRequestNewOperationCompleted(ByVal arg As Object)
            ' HOCallRequestNewCompletedEvent is the backing delegate of the
            ' HOCallRequestNewCompleted event; when nobody has subscribed, the reply, including
            ' any error, is dropped without notice.
            If (Not (Me.HOCallRequestNewCompletedEvent) Is Nothing) Then
                ' InvokeAsync reports completion with an InvokeCompletedEventArgs, whose Results
                ' is the same positional array that the blocking Invoke returns.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are forwarded rather than thrown, so a failed or cancelled
                ' request still raises the event and the handler has to check them before using
                ' the results.
                RaiseEvent HOCallRequestNewCompleted(Me, New HOCallRequestNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Wrapped literal style sends one element named after the operation with one child per
        ''' parameter and expects the reply wrapped the same way. The SoapHeaderAttribute makes the
        ''' base class read the SecuredHeaderValue member at call time and send its value as a SOAP
        ''' header.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://zalbevan.evrera.com/HOCallRequestNew1", RequestNamespace:="http://zalbevan.evrera.com/", ResponseNamespace:="http://zalbevan.evrera.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HOCallRequestNew1(ByVal p_dFromDT As Date, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' bIsCompress is sent with its current value and, being ByRef, is also returned by the
            ' service as a second element of the reply array.
            Dim results() As Object = Me.Invoke("HOCallRequestNew1", New Object() {p_dFromDT, bIsCompress})
            ' Index 0 holds the return value and later indexes hold ByRef parameters in declared
            ' order, so index 1 is the returned flag. The caller's variable is overwritten before
            ' the bytes are returned: if True is sent and the reply says False, the caller holds
            ' False after the call.
            bIsCompress = CType(results(1),Boolean)
            ' The byte array is decoded from base64 text in the reply, as the XmlElementAttribute
            ' DataType on the return value specifies.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as userState, which leaves concurrent calls
        ''' indistinguishable in the completed handler.
        ''' </summary>
        Public Overloads Sub HOCallRequestNew1Async(ByVal p_dFromDT As Date, ByVal bIsCompress As Boolean)
            Me.HOCallRequestNew1Async(p_dFromDT, bIsCompress, Nothing)
        End Sub
        
        ''' <summary>
        ''' bIsCompress is taken by value here because the request finishes after this method
        ''' returns, when the caller's variable can no longer be written; the flag the service
        ''' returns travels in the Results array given to the completed event arguments.
        ''' </summary>
        Public Overloads Sub HOCallRequestNew1Async(ByVal p_dFromDT As Date, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.HOCallRequestNew1OperationCompleted Is Nothing) Then
                Me.HOCallRequestNew1OperationCompleted = AddressOf Me.OnHOCallRequestNew1OperationCompleted
            End If
            ' Uses the same operation name as the blocking method, so both forms share its SOAP
            ' action, header and serialization rules.
            Me.InvokeAsync("HOCallRequestNew1", New Object() {p_dFromDT, bIsCompress}, Me.HOCallRequestNew1OperationCompleted, userState)
        End Sub
        
        Private Sub OnHOCallRequestNew1OperationCompleted(ByVal arg As Object)
            If (Not (Me.HOCallRequestNew1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The full Results array is handed over, so both the byte payload at index 0 and
                ' the returned flag at index 1 reach the event arguments.
                RaiseEvent HOCallRequestNew1Completed(Me, New HOCallRequestNew1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The reply element is returned as a raw XmlElement rather than a typed object, so the
        ''' caller has to read its contents itself.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://zalbevan.evrera.com/HoCallForBcastServer", RequestNamespace:="http://zalbevan.evrera.com/", ResponseNamespace:="http://zalbevan.evrera.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HoCallForBcastServer(ByVal HoCallID As Integer) As System.Xml.XmlElement
            ' HoCallID is boxed into the array and serialized as an xs:int child of the request
            ' wrapper.
            Dim results() As Object = Me.Invoke("HoCallForBcastServer", New Object() {HoCallID})
            ' If the deserialized value is Nothing, CType passes Nothing through rather than
            ' throwing, so callers should check for Nothing before using the element.
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        Public Overloads Sub HoCallForBcastServerAsync(ByVal HoCallID As Integer)
            Me.HoCallForBcastServerAsync(HoCallID, Nothing)
        End Sub
        
        Public Overloads Sub HoCallForBcastServerAsync(ByVal HoCallID As Integer, ByVal userState As Object)
            If (Me.HoCallForBcastServerOperationCompleted Is Nothing) Then
                Me.HoCallForBcastServerOperationCompleted = AddressOf Me.OnHoCallForBcastServerOperationCompleted
            End If
            ' Apart from the operation name and argument list, this follows the same
            ' start-once-delegate pattern as every other asynchronous starter in the class.
            Me.InvokeAsync("HoCallForBcastServer", New Object() {HoCallID}, Me.HoCallForBcastServerOperationCompleted, userState)
        End Sub
        
        Private Sub OnHoCallForBcastServerOperationCompleted(ByVal arg As Object)
            If (Not (Me.HoCallForBcastServerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler does no casting of the result itself; the positional Results array
                ' goes straight into the typed event arguments.
                RaiseEvent HoCallForBcastServerCompleted(Me, New HoCallForBcastServerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Both Char parameters go through XmlSerializer, which writes a Char as its numeric code
        ''' rather than as a one-letter string, so a setting of 'Y' travels as 89.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://zalbevan.evrera.com/SMSSendStartStopService", RequestNamespace:="http://zalbevan.evrera.com/", ResponseNamespace:="http://zalbevan.evrera.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SMSSendStartStopService(ByVal p_sClientCode As String, ByVal p_SettingValue As Char, ByVal p_UpdateOrFetch As Char) As String
            ' p_sClientCode is handed to the serializer unchecked; an empty or Nothing code is not
            ' rejected before the request is sent.
            Dim results() As Object = Me.Invoke("SMSSendStartStopService", New Object() {p_sClientCode, p_SettingValue, p_UpdateOrFetch})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub SMSSendStartStopServiceAsync(ByVal p_sClientCode As String, ByVal p_SettingValue As Char, ByVal p_UpdateOrFetch As Char)
            Me.SMSSendStartStopServiceAsync(p_sClientCode, p_SettingValue, p_UpdateOrFetch, Nothing)
        End Sub
        
        ''' <summary>
        ''' The arguments are copied into a new array when the call starts, so reassigning the
        ''' caller's variables afterwards does not change the request.
        ''' </summary>
        Public Overloads Sub SMSSendStartStopServiceAsync(ByVal p_sClientCode As String, ByVal p_SettingValue As Char, ByVal p_UpdateOrFetch As Char, ByVal userState As Object)
            If (Me.SMSSendStartStopServiceOperationCompleted Is Nothing) Then
                Me.SMSSendStartStopServiceOperationCompleted = AddressOf Me.OnSMSSendStartStopServiceOperationCompleted
            End If
            Me.InvokeAsync("SMSSendStartStopService", New Object() {p_sClientCode, p_SettingValue, p_UpdateOrFetch}, Me.SMSSendStartStopServiceOperationCompleted, userState)
        End Sub
        
        Private Sub OnSMSSendStartStopServiceOperationCompleted(ByVal arg As Object)
            If (Not (Me.SMSSendStartStopServiceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The String reply sits at index 0 of Results, as in the blocking method.
                RaiseEvent SMSSendStartStopServiceCompleted(Me, New SMSSendStartStopServiceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no arguments, so the request carries only the empty wrapper element and the
        ''' SecuredHeaderValue header.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://zalbevan.evrera.com/GetIndices", RequestNamespace:="http://zalbevan.evrera.com/", ResponseNamespace:="http://zalbevan.evrera.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetIndices() As System.Xml.XmlElement
            ' New Object(-1) {} is an empty array, the argument list Invoke is given for an
            ' operation without parameters.
            Dim results() As Object = Me.Invoke("GetIndices", New Object(-1) {})
            ' The reply element comes back untyped, as with HoCallForBcastServer.
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        Public Overloads Sub GetIndicesAsync()
            Me.GetIndicesAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetIndicesAsync(ByVal userState As Object)
            If (Me.GetIndicesOperationCompleted Is Nothing) Then
                Me.GetIndicesOperationCompleted = AddressOf Me.OnGetIndicesOperationCompleted
            End If
            ' A fresh empty argument array is built for each call, so concurrent requests share
            ' nothing except the completion delegate.
            Me.InvokeAsync("GetIndices", New Object(-1) {}, Me.GetIndicesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetIndicesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetIndicesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetIndicesCompleted(Me, New GetIndicesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A SOAP fault from the service surfaces from Invoke as an exception rather than as a
        ''' False result.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://zalbevan.evrera.com/SetSelectedClientCode", RequestNamespace:="http://zalbevan.evrera.com/", ResponseNamespace:="http://zalbevan.evrera.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetSelectedClientCode(ByVal p_sClientCode As String) As Boolean
            Dim results() As Object = Me.Invoke("SetSelectedClientCode", New Object() {p_sClientCode})
            ' Boolean is a value type, so a Nothing result converts to False here instead of
            ' failing, which makes a missing reply look like a refusal.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub SetSelectedClientCodeAsync(ByVal p_sClientCode As String)
            Me.SetSelectedClientCodeAsync(p_sClientCode, Nothing)
        End Sub
        
        Public Overloads Sub SetSelectedClientCodeAsync(ByVal p_sClientCode As String, ByVal userState As Object)
            If (Me.SetSelectedClientCodeOperationCompleted Is Nothing) Then
                Me.SetSelectedClientCodeOperationCompleted = AddressOf Me.OnSetSelectedClientCodeOperationCompleted
            End If
            Me.InvokeAsync("SetSelectedClientCode", New Object() {p_sClientCode}, Me.SetSelectedClientCodeOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetSelectedClientCodeOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetSelectedClientCodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetSelectedClientCodeCompleted(Me, New SetSelectedClientCodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' sDLLNames is sent as one string; any list format inside it is left to the service, since
        ''' this method passes it through unchanged.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://zalbevan.evrera.com/CheckDLLsVersionForManager", RequestNamespace:="http://zalbevan.evrera.com/", ResponseNamespace:="http://zalbevan.evrera.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckDLLsVersionForManager(ByVal sDLLNames As String) As String
            Dim results() As Object = Me.Invoke("CheckDLLsVersionForManager", New Object() {sDLLNames})
            ' The reply is returned as a plain string without any parsing on this side.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub CheckDLLsVersionForManagerAsync(ByVal sDLLNames As String)
            Me.CheckDLLsVersionForManagerAsync(sDLLNames, Nothing)
        End Sub
        
        Public Overloads Sub CheckDLLsVersionForManagerAsync(ByVal sDLLNames As String, ByVal userState As Object)
            If (Me.CheckDLLsVersionForManagerOperationCompleted Is Nothing) Then
                Me.CheckDLLsVersionForManagerOperationCompleted = AddressOf Me.OnCheckDLLsVersionForManagerOperationCompleted
            End If
            Me.InvokeAsync("CheckDLLsVersionForManager", New Object() {sDLLNames}, Me.CheckDLLsVersionForManagerOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckDLLsVersionForManagerOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckDLLsVersionForManagerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckDLLsVersionForManagerCompleted(Me, New CheckDLLsVersionForManagerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same signature and reply type as CheckDLLsVersionForManager, but bound to its own
        ''' operation name and SOAP action, so the two are separate calls on the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://zalbevan.evrera.com/CheckDLLsVersion", RequestNamespace:="http://zalbevan.evrera.com/", ResponseNamespace:="http://zalbevan.evrera.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckDLLsVersion(ByVal sDLLNames As String) As String
            Dim results() As Object = Me.Invoke("CheckDLLsVersion", New Object() {sDLLNames})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub CheckDLLsVersionAsync(ByVal sDLLNames As String)
            Me.CheckDLLsVersionAsync(sDLLNames, Nothing)
        End Sub
        
        Public Overloads Sub CheckDLLsVersionAsync(ByVal sDLLNames As String, ByVal userState As Object)
            If (Me.CheckDLLsVersionOperationCompleted Is Nothing) Then
                Me.CheckDLLsVersionOperationCompleted = AddressOf Me.OnCheckDLLsVersionOperationCompleted
            End If
            Me.InvokeAsync("CheckDLLsVersion", New Object() {sDLLNames}, Me.CheckDLLsVersionOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckDLLsVersionOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckDLLsVersionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckDLLsVersionCompleted(Me, New CheckDLLsVersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns raw bytes whose layout this proxy does not interpret; decoding them is left to
        ''' the caller.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://zalbevan.evrera.com/GetIndiceValue", RequestNamespace:="http://zalbevan.evrera.com/", ResponseNamespace:="http://zalbevan.evrera.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetIndiceValue() As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Base64 text in the reply is decoded into the array by the serializer before this
            ' cast.
            Dim results() As Object = Me.Invoke("GetIndiceValue", New Object(-1) {})
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub GetIndiceValueAsync()
            Me.GetIndiceValueAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetIndiceValueAsync(ByVal userState As Object)
            If (Me.GetIndiceValueOperationCompleted Is Nothing) Then
                Me.GetIndiceValueOperationCompleted = AddressOf Me.OnGetIndiceValueOperationCompleted
            End If
            Me.InvokeAsync("GetIndiceValue", New Object(-1) {}, Me.GetIndiceValueOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetIndiceValueOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetIndiceValueCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetIndiceValueCompleted(Me, New GetIndiceValueCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The only operation in this file without a SoapHeaderAttribute, so its request is sent
        ''' without the SecuredHeaderValue header and does not depend on that member being set.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://zalbevan.evrera.com/CheckService", RequestNamespace:="http://zalbevan.evrera.com/", ResponseNamespace:="http://zalbevan.evrera.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub CheckService()
            ' The reply array is ignored because the operation returns nothing; only a fault,
            ' raised as an exception, signals failure.
            Me.Invoke("CheckService", New Object(-1) {})
        End Sub
        
        Public Overloads Sub CheckServiceAsync()
            Me.CheckServiceAsync(Nothing)
        End Sub
        
        Public Overloads Sub CheckServiceAsync(ByVal userState As Object)
            If (Me.CheckServiceOperationCompleted Is Nothing) Then
                Me.CheckServiceOperationCompleted = AddressOf Me.OnCheckServiceOperationCompleted
            End If
            Me.InvokeAsync("CheckService", New Object(-1) {}, Me.CheckServiceOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckServiceOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckServiceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Operations that return nothing use plain AsyncCompletedEventArgs with no
                ' Results, so handlers can only check Error, Cancelled and UserState.
                RaiseEvent CheckServiceCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' p_ScripCode is a Long and is serialized as xs:long; the exchange strings are passed as
        ''' given, with no validation here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://zalbevan.evrera.com/GetOrderWarningMessage", RequestNamespace:="http://zalbevan.evrera.com/", ResponseNamespace:="http://zalbevan.evrera.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetOrderWarningMessage(ByVal p_ClientCode As String, ByVal p_Exch As String, ByVal P_ExchType As String, ByVal p_ScripCode As Long) As System.Xml.XmlElement
            ' The four values must stay in this order, the order of the method's parameters, or
            ' the serializer pairs them with the wrong elements.
            Dim results() As Object = Me.Invoke("GetOrderWarningMessage", New Object() {p_ClientCode, p_Exch, P_ExchType, p_ScripCode})
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        Public Overloads Sub GetOrderWarningMessageAsync(ByVal p_ClientCode As String, ByVal p_Exch As String, ByVal P_ExchType As String, ByVal p_ScripCode As Long)
            Me.GetOrderWarningMessageAsync(p_ClientCode, p_Exch, P_ExchType, p_ScripCode, Nothing)
        End Sub
        
        Public Overloads Sub GetOrderWarningMessageAsync(ByVal p_ClientCode As String, ByVal p_Exch As String, ByVal P_ExchType As String, ByVal p_ScripCode As Long, ByVal userState As Object)
            If (Me.GetOrderWarningMessageOperationCompleted Is Nothing) Then
                Me.GetOrderWarningMessageOperationCompleted = AddressOf Me.OnGetOrderWarningMessageOperationCompleted
            End If
            Me.InvokeAsync("GetOrderWarningMessage", New Object() {p_ClientCode, p_Exch, P_ExchType, p_ScripCode}, Me.GetOrderWarningMessageOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetOrderWarningMessageOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetOrderWarningMessageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetOrderWarningMessageCompleted(Me, New GetOrderWarningMessageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Declared as a Sub, so the caller learns of success only from the absence of an
        ''' exception.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://zalbevan.evrera.com/SaveUserSystemInfo", RequestNamespace:="http://zalbevan.evrera.com/", ResponseNamespace:="http://zalbevan.evrera.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SaveUserSystemInfo(ByVal p_ClientCode As String, ByVal p_OSName As String, ByVal p_OSType As String, ByVal p_FrameworkVersio As String)
            Me.Invoke("SaveUserSystemInfo", New Object() {p_ClientCode, p_OSName, p_OSType, p_FrameworkVersio})
        End Sub
        
        Public Overloads Sub SaveUserSystemInfoAsync(ByVal p_ClientCode As String, ByVal p_OSName As String, ByVal p_OSType As String, ByVal p_FrameworkVersio As String)
            Me.SaveUserSystemInfoAsync(p_ClientCode, p_OSName, p_OSType, p_FrameworkVersio, Nothing)
        End Sub
        
        Public Overloads Sub SaveUserSystemInfoAsync(ByVal p_ClientCode As String, ByVal p_OSName As String, ByVal p_OSType As String, ByVal p_FrameworkVersio As String, ByVal userState As Object)
            If (Me.SaveUserSystemInfoOperationCompleted Is Nothing) Then
                Me.SaveUserSystemInfoOperationCompleted = AddressOf Me.OnSaveUserSystemInfoOperationCompleted
            End If
            Me.InvokeAsync("SaveUserSystemInfo", New Object() {p_ClientCode, p_OSName, p_OSType, p_FrameworkVersio}, Me.SaveUserSystemInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveUserSystemInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveUserSystemInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' As with CheckService, completion carries no result, only error, cancellation and
                ' userState.
                RaiseEvent SaveUserSystemInfoCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' p_iClientType is a Short serialized as xs:short; with Option Strict Off a larger Integer
        ''' argument compiles, but by default throws OverflowException at run time when it falls
        ''' outside -32768 to 32767.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://zalbevan.evrera.com/GetDownloadURL", RequestNamespace:="http://zalbevan.evrera.com/", ResponseNamespace:="http://zalbevan.evrera.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDownloadURL(ByVal p_sClientCode As String, ByVal p_iClientType As Short, ByVal p_sLocalIP As String) As String
            Dim results() As Object = Me.Invoke("GetDownloadURL", New Object() {p_sClientCode, p_iClientType, p_sLocalIP})
            ' The returned string is handed back as is, with no check that it forms a usable
            ' address.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetDownloadURLAsync(ByVal p_sClientCode As String, ByVal p_iClientType As Short, ByVal p_sLocalIP As String)
            Me.GetDownloadURLAsync(p_sClientCode, p_iClientType, p_sLocalIP, Nothing)
        End Sub
        
        Public Overloads Sub GetDownloadURLAsync(ByVal p_sClientCode As String, ByVal p_iClientType As Short, ByVal p_sLocalIP As String, ByVal userState As Object)
            If (Me.GetDownloadURLOperationCompleted Is Nothing) Then
                Me.GetDownloadURLOperationCompleted = AddressOf Me.OnGetDownloadURLOperationCompleted
            End If
            Me.InvokeAsync("GetDownloadURL", New Object() {p_sClientCode, p_iClientType, p_sLocalIP}, Me.GetDownloadURLOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDownloadURLOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDownloadURLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDownloadURLCompleted(Me, New GetDownloadURLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' VendorID travels as xs:int, and the reply is a plain string whose format this proxy does
        ''' not parse.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://zalbevan.evrera.com/GetClientSubscriptiondetails", RequestNamespace:="http://zalbevan.evrera.com/", ResponseNamespace:="http://zalbevan.evrera.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetClientSubscriptiondetails(ByVal ClientCode As String, ByVal VendorID As Integer) As String
            Dim results() As Object = Me.Invoke("GetClientSubscriptiondetails", New Object() {ClientCode, VendorID})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetClientSubscriptiondetailsAsync(ByVal ClientCode As String, ByVal VendorID As Integer)
            Me.GetClientSubscriptiondetailsAsync(ClientCode, VendorID, Nothing)
        End Sub
        
        Public Overloads Sub GetClientSubscriptiondetailsAsync(ByVal ClientCode As String, ByVal VendorID As Integer, ByVal userState As Object)
            If (Me.GetClientSubscriptiondetailsOperationCompleted Is Nothing) Then
                Me.GetClientSubscriptiondetailsOperationCompleted = AddressOf Me.OnGetClientSubscriptiondetailsOperationCompleted
            End If
            Me.InvokeAsync("GetClientSubscriptiondetails", New Object() {ClientCode, VendorID}, Me.GetClientSubscriptiondetailsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetClientSubscriptiondetailsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetClientSubscriptiondetailsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetClientSubscriptiondetailsCompleted(Me, New GetClientSubscriptiondetailsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the same arguments as GetDownloadURL but targets a separate operation name and
        ''' SOAP action, so choosing between them only changes which service call runs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://zalbevan.evrera.com/GetDownloadURL_New", RequestNamespace:="http://zalbevan.evrera.com/", ResponseNamespace:="http://zalbevan.evrera.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDownloadURL_New(ByVal p_sClientCode As String, ByVal p_iClientType As Short, ByVal p_sLocalIP As String) As String
            Dim results() As Object = Me.Invoke("GetDownloadURL_New", New Object() {p_sClientCode, p_iClientType, p_sLocalIP})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetDownloadURL_NewAsync(ByVal p_sClientCode As String, ByVal p_iClientType As Short, ByVal p_sLocalIP As String)
            Me.GetDownloadURL_NewAsync(p_sClientCode, p_iClientType, p_sLocalIP, Nothing)
        End Sub
        
        Public Overloads Sub GetDownloadURL_NewAsync(ByVal p_sClientCode As String, ByVal p_iClientType As Short, ByVal p_sLocalIP As String, ByVal userState As Object)
            If (Me.GetDownloadURL_NewOperationCompleted Is Nothing) Then
                Me.GetDownloadURL_NewOperationCompleted = AddressOf Me.OnGetDownloadURL_NewOperationCompleted
            End If
            Me.InvokeAsync("GetDownloadURL_New", New Object() {p_sClientCode, p_iClientType, p_sLocalIP}, Me.GetDownloadURL_NewOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDownloadURL_NewOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDownloadURL_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDownloadURL_NewCompleted(Me, New GetDownloadURL_NewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The service's date and time come back as a string rather than a Date, so parsing and
        ''' culture handling are left to the caller.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://zalbevan.evrera.com/GetDateTime", RequestNamespace:="http://zalbevan.evrera.com/", ResponseNamespace:="http://zalbevan.evrera.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDateTime() As String
            Dim results() As Object = Me.Invoke("GetDateTime", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetDateTimeAsync()
            Me.GetDateTimeAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' The completion delegate is created on first use and reused for later GetDateTime
        ''' requests on this instance.
        ''' </summary>
        Public Overloads Sub GetDateTimeAsync(ByVal userState As Object)
            If (Me.GetDateTimeOperationCompleted Is Nothing) Then
                Me.GetDateTimeOperationCompleted = AddressOf Me.OnGetDateTimeOperationCompleted
            End If
            ' userState is passed through unchanged so a handler can match the reply to the
            ' request that produced it.
            Me.InvokeAsync("GetDateTime", New Object(-1) {}, Me.GetDateTimeOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
