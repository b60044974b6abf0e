' Client-side SOAP proxy for a remote web service: each operation is reached through a blocking
' method and a pair of event-based asynchronous overloads. Blocking methods hand their arguments
' to the inherited Invoke, which serializes them into a document-literal wrapped request, sends it
' over HTTP and returns the response parts as an object array. Asynchronous overloads share a
' lazily created callback field per operation, start the call with InvokeAsync and later route the
' outcome through a private completion handler. The completion handler raises the matching
' Completed event only when a handler is attached. Most operations also carry the
' SecuredHeaderValue member as a SOAP header.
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
        ''' The SoapHeader attribute makes the proxy write the current value of the
        ''' SecuredHeaderValue member into the request's SOAP header, so that member must be set
        ''' before this call. The action and namespace strings must match what the server expects,
        ''' or the server will not route the request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingdesk.example/UpdateConnectionCount", RequestNamespace:="http://tradingdesk.example/", ResponseNamespace:="http://tradingdesk.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateConnectionCount(ByVal MachineIP As String, ByVal NumCount As Integer) As String
            ' Invoke looks up this method's serialization metadata by the name passed as a string.
            ' Renaming the method without changing the string breaks the call. The argument array
            ' must list the parameters in declaration order, because wrapped style writes them as
            ' child elements in that order.
            Dim results() As Object = Me.Invoke("UpdateConnectionCount", New Object() {MachineIP, NumCount})
            ' Index 0 of the results array always holds the return value. Under Option Strict Off,
            ' CType on a missing Nothing string simply yields Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as userState, so a handler cannot tell this
        ''' call apart from other pending calls by state.
        ''' </summary>
        Public Overloads Sub UpdateConnectionCountAsync(ByVal MachineIP As String, ByVal NumCount As Integer)
            Me.UpdateConnectionCountAsync(MachineIP, NumCount, Nothing)
        End Sub
        
        ''' <summary>
        ''' The caller's own value is carried unchanged into the completion event args, so a handler
        ''' can match a reply to its request. The call returns at once and any failure arrives later
        ''' through the event rather than as a thrown exception.
        ''' </summary>
        Public Overloads Sub UpdateConnectionCountAsync(ByVal MachineIP As String, ByVal NumCount As Integer, ByVal userState As Object)
            ' The delegate is created on the first async call and reused afterwards, so repeated
            ' calls do not allocate a new callback each time.
            If (Me.UpdateConnectionCountOperationCompleted Is Nothing) Then
                Me.UpdateConnectionCountOperationCompleted = AddressOf Me.OnUpdateConnectionCountOperationCompleted
            End If
            ' InvokeAsync captures the current synchronization context and later posts the
            ' callback through it. In a Windows Forms caller, the completion handler therefore
            ' runs on the UI thread.
            Me.InvokeAsync("UpdateConnectionCount", New Object() {MachineIP, NumCount}, Me.UpdateConnectionCountOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the InvokeCompletedEventArgs built by the base class once the request finishes,
        ''' fails or is cancelled.
        ''' </summary>
        Private Sub OnUpdateConnectionCountOperationCompleted(ByVal arg As Object)
            ' UpdateConnectionCountCompletedEvent is the hidden backing field Visual Basic creates
            ' for the event. If it is Nothing, no handler is attached and the result, including
            ' any error, is silently dropped.
            If (Not (Me.UpdateConnectionCountCompletedEvent) Is Nothing) Then
                ' The argument arrives typed as Object because SendOrPostCallback takes Object.
                ' Only InvokeAsync supplies it, so the cast relies on that.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are forwarded unchanged. If Error is
                ' set, the Results array may hold nothing usable, so handlers should check Error
                ' first.
                RaiseEvent UpdateConnectionCountCompleted(Me, New UpdateConnectionCountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The return value is marked base64Binary, so the response element holds the bytes as
        ''' base64 text, which XmlSerializer decodes into a Byte array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingdesk.example/GetExchConfirmationNew", RequestNamespace:="http://tradingdesk.example/", ResponseNamespace:="http://tradingdesk.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetExchConfirmationNew(ByVal p_lBrokerOrderID As Long, ByVal p_Exch As Char, ByVal p_ExchType As Char, ByVal p_iRequestCount As Short) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The two Char parameters are written by XmlSerializer as their numeric character
            ' codes, not as one-letter strings, so the server must read them the same way.
            Dim results() As Object = Me.Invoke("GetExchConfirmationNew", New Object() {p_lBrokerOrderID, p_Exch, p_ExchType, p_iRequestCount})
            ' The cast yields the decoded byte array. An empty or absent element gives an empty
            ' array or Nothing, so callers should test for both.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Same pattern as the other parameterless-state overloads: it forwards with userState set
        ''' to Nothing.
        ''' </summary>
        Public Overloads Sub GetExchConfirmationNewAsync(ByVal p_lBrokerOrderID As Long, ByVal p_Exch As Char, ByVal p_ExchType As Char, ByVal p_iRequestCount As Short)
            Me.GetExchConfirmationNewAsync(p_lBrokerOrderID, p_Exch, p_ExchType, p_iRequestCount, Nothing)
        End Sub
        
        ''' <summary>
        ''' The Long and Short values are serialized as xs:long and xs:short. A request count above
        ''' 32767 cannot be passed, because the parameter type does not allow it.
        ''' </summary>
        Public Overloads Sub GetExchConfirmationNewAsync(ByVal p_lBrokerOrderID As Long, ByVal p_Exch As Char, ByVal p_ExchType As Char, ByVal p_iRequestCount As Short, ByVal userState As Object)
            If (Me.GetExchConfirmationNewOperationCompleted Is Nothing) Then
                Me.GetExchConfirmationNewOperationCompleted = AddressOf Me.OnGetExchConfirmationNewOperationCompleted
            End If
            ' The operation name string is shared with the blocking method, which must therefore
            ' keep its name for the asynchronous path to work.
            Me.InvokeAsync("GetExchConfirmationNew", New Object() {p_lBrokerOrderID, p_Exch, p_ExchType, p_iRequestCount}, Me.GetExchConfirmationNewOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The structure mirrors the other completion handlers. The typed args class exposes
        ''' Results so that the byte array can be read after checking Error.
        ''' </summary>
        Private Sub OnGetExchConfirmationNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetExchConfirmationNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetExchConfirmationNewCompleted(Me, New GetExchConfirmationNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This operation is declared with the same shape as GetExchConfirmationNew, four scalar
        ''' inputs and a base64 byte array back, but it targets its own SOAP action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingdesk.example/GetExchConfirmationSpread", RequestNamespace:="http://tradingdesk.example/", ResponseNamespace:="http://tradingdesk.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetExchConfirmationSpread(ByVal p_lBrokerOrderID As Long, ByVal p_Exch As Char, ByVal p_ExchType As Char, ByVal p_iRequestCount As Short) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The parameter order here must match the server's wrapped request element, exactly as
            ' in GetExchConfirmationNew.
            Dim results() As Object = Me.Invoke("GetExchConfirmationSpread", New Object() {p_lBrokerOrderID, p_Exch, p_ExchType, p_iRequestCount})
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards to the five-argument overload with no user state.
        ''' </summary>
        Public Overloads Sub GetExchConfirmationSpreadAsync(ByVal p_lBrokerOrderID As Long, ByVal p_Exch As Char, ByVal p_ExchType As Char, ByVal p_iRequestCount As Short)
            Me.GetExchConfirmationSpreadAsync(p_lBrokerOrderID, p_Exch, p_ExchType, p_iRequestCount, Nothing)
        End Sub
        
        ''' <summary>
        ''' A separate callback field per operation keeps completions of different operations from
        ''' crossing events.
        ''' </summary>
        Public Overloads Sub GetExchConfirmationSpreadAsync(ByVal p_lBrokerOrderID As Long, ByVal p_Exch As Char, ByVal p_ExchType As Char, ByVal p_iRequestCount As Short, ByVal userState As Object)
            If (Me.GetExchConfirmationSpreadOperationCompleted Is Nothing) Then
                Me.GetExchConfirmationSpreadOperationCompleted = AddressOf Me.OnGetExchConfirmationSpreadOperationCompleted
            End If
            ' Several of these calls may be pending at once, and each raises
            ' GetExchConfirmationSpreadCompleted with its own user state.
            Me.InvokeAsync("GetExchConfirmationSpread", New Object() {p_lBrokerOrderID, p_Exch, p_ExchType, p_iRequestCount}, Me.GetExchConfirmationSpreadOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' If no handler is subscribed when the reply arrives, the result is lost. A handler
        ''' attached after the call starts still receives it, because the check happens at
        ''' completion time.
        ''' </summary>
        Private Sub OnGetExchConfirmationSpreadOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetExchConfirmationSpreadCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetExchConfirmationSpreadCompleted(Me, New GetExchConfirmationSpreadCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The operation returns no value, so the wrapped response carries no result element. Only
        ''' transport or SOAP faults reach the caller.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingdesk.example/OrderTimeTrace", RequestNamespace:="http://tradingdesk.example/", ResponseNamespace:="http://tradingdesk.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub OrderTimeTrace(ByVal p_sUnqueOrderID As String, ByVal p_sSendIIFLDT As Date, ByVal p_sRMSDT As Date, ByVal p_sExchDT As Date)
            ' The returned array is ignored because there is no return value. A SOAP fault still
            ' surfaces as an exception thrown by Invoke.
            Me.Invoke("OrderTimeTrace", New Object() {p_sUnqueOrderID, p_sSendIIFLDT, p_sRMSDT, p_sExchDT})
        End Sub
        
        ''' <summary>
        ''' Fire-and-forget variant. Without a handler on OrderTimeTraceCompleted, any failure goes
        ''' unnoticed.
        ''' </summary>
        Public Overloads Sub OrderTimeTraceAsync(ByVal p_sUnqueOrderID As String, ByVal p_sSendIIFLDT As Date, ByVal p_sRMSDT As Date, ByVal p_sExchDT As Date)
            Me.OrderTimeTraceAsync(p_sUnqueOrderID, p_sSendIIFLDT, p_sRMSDT, p_sExchDT, Nothing)
        End Sub
        
        ''' <summary>
        ''' The three Date values are serialized as xs:dateTime. Their Kind decides whether a
        ''' time-zone offset is written, so local and UTC values can reach the server differently.
        ''' </summary>
        Public Overloads Sub OrderTimeTraceAsync(ByVal p_sUnqueOrderID As String, ByVal p_sSendIIFLDT As Date, ByVal p_sRMSDT As Date, ByVal p_sExchDT As Date, ByVal userState As Object)
            If (Me.OrderTimeTraceOperationCompleted Is Nothing) Then
                Me.OrderTimeTraceOperationCompleted = AddressOf Me.OnOrderTimeTraceOperationCompleted
            End If
            Me.InvokeAsync("OrderTimeTrace", New Object() {p_sUnqueOrderID, p_sSendIIFLDT, p_sRMSDT, p_sExchDT}, Me.OrderTimeTraceOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Unlike the other handlers, this one has no Results to forward.
        ''' </summary>
        Private Sub OnOrderTimeTraceOperationCompleted(ByVal arg As Object)
            If (Not (Me.OrderTimeTraceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Plain AsyncCompletedEventArgs is enough here because the operation returns
                ' nothing, so only Error, Cancelled and UserState are meaningful.
                RaiseEvent OrderTimeTraceCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The reply is returned as a raw XmlElement rather than a typed object, so the caller must
        ''' parse its structure itself.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingdesk.example/GetCampaigns", RequestNamespace:="http://tradingdesk.example/", ResponseNamespace:="http://tradingdesk.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCampaigns(ByVal p_sClientCode As String, ByVal p_sLoginType As Char) As System.Xml.XmlElement
            ' The Char login type goes out as its numeric code, as with the other Char parameters.
            Dim results() As Object = Me.Invoke("GetCampaigns", New Object() {p_sClientCode, p_sLoginType})
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as user state.
        ''' </summary>
        Public Overloads Sub GetCampaignsAsync(ByVal p_sClientCode As String, ByVal p_sLoginType As Char)
            Me.GetCampaignsAsync(p_sClientCode, p_sLoginType, Nothing)
        End Sub
        
        ''' <summary>
        ''' The reply element reaches the handler through GetCampaignsCompletedEventArgs once the
        ''' call completes.
        ''' </summary>
        Public Overloads Sub GetCampaignsAsync(ByVal p_sClientCode As String, ByVal p_sLoginType As Char, ByVal userState As Object)
            If (Me.GetCampaignsOperationCompleted Is Nothing) Then
                Me.GetCampaignsOperationCompleted = AddressOf Me.OnGetCampaignsOperationCompleted
            End If
            Me.InvokeAsync("GetCampaigns", New Object() {p_sClientCode, p_sLoginType}, Me.GetCampaignsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raised on the captured context. Handlers should read Error before touching the element.
        ''' </summary>
        Private Sub OnGetCampaignsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCampaignsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCampaignsCompleted(Me, New GetCampaignsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A DataSet return is read back from the response together with its embedded schema, so
        ''' the caller receives tables and columns as the server described them.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingdesk.example/GetFanCode", RequestNamespace:="http://tradingdesk.example/", ResponseNamespace:="http://tradingdesk.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFanCode(ByVal ClientCode As String) As System.Data.DataSet
            ' A single string argument is wrapped in a one-element array. Nothing is sent as an
            ' empty or nil element according to the serializer's defaults.
            Dim results() As Object = Me.Invoke("GetFanCode", New Object() {ClientCode})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with no user state.
        ''' </summary>
        Public Overloads Sub GetFanCodeAsync(ByVal ClientCode As String)
            Me.GetFanCodeAsync(ClientCode, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the request and returns immediately. The DataSet arrives later in
        ''' GetFanCodeCompletedEventArgs.
        ''' </summary>
        Public Overloads Sub GetFanCodeAsync(ByVal ClientCode As String, ByVal userState As Object)
            If (Me.GetFanCodeOperationCompleted Is Nothing) Then
                Me.GetFanCodeOperationCompleted = AddressOf Me.OnGetFanCodeOperationCompleted
            End If
            Me.InvokeAsync("GetFanCode", New Object() {ClientCode}, Me.GetFanCodeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the base-class arguments into the operation's typed event args before raising
        ''' GetFanCodeCompleted.
        ''' </summary>
        Private Sub OnGetFanCodeOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetFanCodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetFanCodeCompleted(Me, New GetFanCodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The campaign identifier is a UInteger, serialized as xs:unsignedInt, so values from 0 to
        ''' 4294967295 are accepted and negatives cannot be expressed.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingdesk.example/SetCampaignInfo", RequestNamespace:="http://tradingdesk.example/", ResponseNamespace:="http://tradingdesk.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetCampaignInfo(ByVal p_sClientCode As String, ByVal p_CampainID As UInteger) As Boolean
            ' With Option Strict Off, if the response carries no value the cast turns Nothing into
            ' False, so a missing result reads the same as a refusal.
            Dim results() As Object = Me.Invoke("SetCampaignInfo", New Object() {p_sClientCode, p_CampainID})
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as user state.
        ''' </summary>
        Public Overloads Sub SetCampaignInfoAsync(ByVal p_sClientCode As String, ByVal p_CampainID As UInteger)
            Me.SetCampaignInfoAsync(p_sClientCode, p_CampainID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The Boolean result is not returned here. It arrives through
        ''' SetCampaignInfoCompletedEventArgs.
        ''' </summary>
        Public Overloads Sub SetCampaignInfoAsync(ByVal p_sClientCode As String, ByVal p_CampainID As UInteger, ByVal userState As Object)
            If (Me.SetCampaignInfoOperationCompleted Is Nothing) Then
                Me.SetCampaignInfoOperationCompleted = AddressOf Me.OnSetCampaignInfoOperationCompleted
            End If
            Me.InvokeAsync("SetCampaignInfo", New Object() {p_sClientCode, p_CampainID}, Me.SetCampaignInfoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Only raises the event when a handler is attached, as in every handler of this class.
        ''' </summary>
        Private Sub OnSetCampaignInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetCampaignInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetCampaignInfoCompleted(Me, New SetCampaignInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' bIsCompress is ByRef: the caller passes a flag in and the server's reply overwrites it,
        ''' so the same variable both asks and answers.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingdesk.example/GetDJUnreadNews_XML", RequestNamespace:="http://tradingdesk.example/", ResponseNamespace:="http://tradingdesk.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDJUnreadNews_XML(ByVal p_dFromDT As Date, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The input value of bIsCompress travels in the request like any other argument.
            Dim results() As Object = Me.Invoke("GetDJUnreadNews_XML", New Object() {p_dFromDT, bIsCompress})
            ' Out and ByRef values follow the return value in the results array. For example, a
            ' call sent with False whose response holds bytes and True leaves the caller's
            ' variable set to True, and that flag should be read before the bytes are used.
            bIsCompress = CType(results(1),Boolean)
            ' The bytes come from base64 text. Whether they need decompressing is indicated by the
            ' updated flag, not by anything checked here.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' This overload takes bIsCompress by value, so the caller's variable is never updated. The
        ''' reply's flag can only be read from the completion event args.
        ''' </summary>
        Public Overloads Sub GetDJUnreadNews_XMLAsync(ByVal p_dFromDT As Date, ByVal bIsCompress As Boolean)
            Me.GetDJUnreadNews_XMLAsync(p_dFromDT, bIsCompress, Nothing)
        End Sub
        
        ''' <summary>
        ''' Forwards to the full overload carrying the flag as an input only.
        ''' </summary>
        Public Overloads Sub GetDJUnreadNews_XMLAsync(ByVal p_dFromDT As Date, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.GetDJUnreadNews_XMLOperationCompleted Is Nothing) Then
                Me.GetDJUnreadNews_XMLOperationCompleted = AddressOf Me.OnGetDJUnreadNews_XMLOperationCompleted
            End If
            ' The flag is copied into the argument array at this moment. Later changes to the
            ' caller's variable do not affect the request.
            Me.InvokeAsync("GetDJUnreadNews_XML", New Object() {p_dFromDT, bIsCompress}, Me.GetDJUnreadNews_XMLOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The Results array forwarded here holds both the byte array and the returned flag, in
        ''' that order.
        ''' </summary>
        Private Sub OnGetDJUnreadNews_XMLOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDJUnreadNews_XMLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDJUnreadNews_XMLCompleted(Me, New GetDJUnreadNews_XMLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same contract as GetDJUnreadNews_XML: a start time in, base64 bytes out, and a ByRef
        ''' flag rewritten from results(1).
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingdesk.example/GetHeckylUnreadNews_XML", RequestNamespace:="http://tradingdesk.example/", ResponseNamespace:="http://tradingdesk.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetHeckylUnreadNews_XML(ByVal p_dFromDT As Date, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The start time is serialized as xs:dateTime, with the same time-zone caveat as the
            ' other Date parameters.
            Dim results() As Object = Me.Invoke("GetHeckylUnreadNews_XML", New Object() {p_dFromDT, bIsCompress})
            bIsCompress = CType(results(1),Boolean)
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub GetHeckylUnreadNews_XMLAsync(ByVal p_dFromDT As Date, ByVal bIsCompress As Boolean)
            Me.GetHeckylUnreadNews_XMLAsync(p_dFromDT, bIsCompress, Nothing)
        End Sub
        
        ''' <summary>
        ''' As with the other news call, the asynchronous path cannot write the flag back to the
        ''' caller. It must be read from the event args.
        ''' </summary>
        Public Overloads Sub GetHeckylUnreadNews_XMLAsync(ByVal p_dFromDT As Date, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.GetHeckylUnreadNews_XMLOperationCompleted Is Nothing) Then
                Me.GetHeckylUnreadNews_XMLOperationCompleted = AddressOf Me.OnGetHeckylUnreadNews_XMLOperationCompleted
            End If
            Me.InvokeAsync("GetHeckylUnreadNews_XML", New Object() {p_dFromDT, bIsCompress}, Me.GetHeckylUnreadNews_XMLOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards both response parts through GetHeckylUnreadNews_XMLCompletedEventArgs.
        ''' </summary>
        Private Sub OnGetHeckylUnreadNews_XMLOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetHeckylUnreadNews_XMLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetHeckylUnreadNews_XMLCompleted(Me, New GetHeckylUnreadNews_XMLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes a single string and returns a single string, the simplest shape of request in this
        ''' class.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingdesk.example/DefultScrip", RequestNamespace:="http://tradingdesk.example/", ResponseNamespace:="http://tradingdesk.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DefultScrip(ByVal sFileVersion As String) As String
            ' The version string is sent exactly as given. Nothing in the proxy validates or
            ' normalizes it.
            Dim results() As Object = Me.Invoke("DefultScrip", New Object() {sFileVersion})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with no user state.
        ''' </summary>
        Public Overloads Sub DefultScripAsync(ByVal sFileVersion As String)
            Me.DefultScripAsync(sFileVersion, Nothing)
        End Sub
        
        ''' <summary>
        ''' The string result is delivered through DefultScripCompletedEventArgs once the call
        ''' finishes.
        ''' </summary>
        Public Overloads Sub DefultScripAsync(ByVal sFileVersion As String, ByVal userState As Object)
            If (Me.DefultScripOperationCompleted Is Nothing) Then
                Me.DefultScripOperationCompleted = AddressOf Me.OnDefultScripOperationCompleted
            End If
            Me.InvokeAsync("DefultScrip", New Object() {sFileVersion}, Me.DefultScripOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Drops the outcome when no handler is subscribed.
        ''' </summary>
        Private Sub OnDefultScripOperationCompleted(ByVal arg As Object)
            If (Not (Me.DefultScripCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DefultScripCompleted(Me, New DefultScripCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns a raw XmlElement, so any change in the server's reply layout reaches callers
        ''' without a compile-time error.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingdesk.example/DefultScrips", RequestNamespace:="http://tradingdesk.example/", ResponseNamespace:="http://tradingdesk.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DefultScrips(ByVal ClientCode As String) As System.Xml.XmlElement
            ' The cast only reinterprets the already deserialized element. No schema check is
            ' applied.
            Dim results() As Object = Me.Invoke("DefultScrips", New Object() {ClientCode})
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        Public Overloads Sub DefultScripsAsync(ByVal ClientCode As String)
            Me.DefultScripsAsync(ClientCode, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the request and returns. The element arrives in DefultScripsCompletedEventArgs.
        ''' </summary>
        Public Overloads Sub DefultScripsAsync(ByVal ClientCode As String, ByVal userState As Object)
            If (Me.DefultScripsOperationCompleted Is Nothing) Then
                Me.DefultScripsOperationCompleted = AddressOf Me.OnDefultScripsOperationCompleted
            End If
            Me.InvokeAsync("DefultScrips", New Object() {ClientCode}, Me.DefultScripsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Results are passed through unchanged, so the typed args expose the same element the
        ''' blocking call would return.
        ''' </summary>
        Private Sub OnDefultScripsOperationCompleted(ByVal arg As Object)
            If (Not (Me.DefultScripsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DefultScripsCompleted(Me, New DefultScripsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The input byte array is sent as base64 text in the request element. An empty array and
        ''' Nothing may serialize differently.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingdesk.example/RunningAccountAuthorization", RequestNamespace:="http://tradingdesk.example/", ResponseNamespace:="http://tradingdesk.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RunningAccountAuthorization(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_Data() As Byte) As Boolean
            ' A missing result converts to False under Option Strict Off, which callers cannot
            ' tell apart from an explicit denial.
            Dim results() As Object = Me.Invoke("RunningAccountAuthorization", New Object() {p_Data})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub RunningAccountAuthorizationAsync(ByVal p_Data() As Byte)
            Me.RunningAccountAuthorizationAsync(p_Data, Nothing)
        End Sub
        
        ''' <summary>
        ''' The array reference is placed in the argument list now but serialized later. Changing
        ''' its contents before the request is written could alter what is sent.
        ''' </summary>
        Public Overloads Sub RunningAccountAuthorizationAsync(ByVal p_Data() As Byte, ByVal userState As Object)
            If (Me.RunningAccountAuthorizationOperationCompleted Is Nothing) Then
                Me.RunningAccountAuthorizationOperationCompleted = AddressOf Me.OnRunningAccountAuthorizationOperationCompleted
            End If
            Me.InvokeAsync("RunningAccountAuthorization", New Object() {p_Data}, Me.RunningAccountAuthorizationOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The Boolean reaches handlers through RunningAccountAuthorizationCompletedEventArgs.
        ''' </summary>
        Private Sub OnRunningAccountAuthorizationOperationCompleted(ByVal arg As Object)
            If (Not (Me.RunningAccountAuthorizationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RunningAccountAuthorizationCompleted(Me, New RunningAccountAuthorizationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This operation has no SoapHeader attribute, so SecuredHeaderValue is not sent with it,
        ''' even when it is set.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingdesk.example/CheckBlockSell", RequestNamespace:="http://tradingdesk.example/", ResponseNamespace:="http://tradingdesk.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckBlockSell(ByVal p_sClientCode As String) As String
            ' Same single-string request and response shape as DefultScrip, but without the
            ' header.
            Dim results() As Object = Me.Invoke("CheckBlockSell", New Object() {p_sClientCode})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub CheckBlockSellAsync(ByVal p_sClientCode As String)
            Me.CheckBlockSellAsync(p_sClientCode, Nothing)
        End Sub
        
        ''' <summary>
        ''' The callback is created once and reused, as for every other operation.
        ''' </summary>
        Public Overloads Sub CheckBlockSellAsync(ByVal p_sClientCode As String, ByVal userState As Object)
            If (Me.CheckBlockSellOperationCompleted Is Nothing) Then
                Me.CheckBlockSellOperationCompleted = AddressOf Me.OnCheckBlockSellOperationCompleted
            End If
            Me.InvokeAsync("CheckBlockSell", New Object() {p_sClientCode}, Me.CheckBlockSellOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises CheckBlockSellCompleted with the string result, or with an error if the call
        ''' failed.
        ''' </summary>
        Private Sub OnCheckBlockSellOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckBlockSellCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckBlockSellCompleted(Me, New CheckBlockSellCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Like CheckBlockSell, this operation carries no SoapHeader attribute, so the request goes
        ''' out without the header.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingdesk.example/GetBirthDay", RequestNamespace:="http://tradingdesk.example/", ResponseNamespace:="http://tradingdesk.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetBirthDay(ByVal p_sClientCode As String) As String
            ' The reply is returned as the server's string, with no date parsing done here.
            Dim results() As Object = Me.Invoke("GetBirthDay", New Object() {p_sClientCode})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetBirthDayAsync(ByVal p_sClientCode As String)
            Me.GetBirthDayAsync(p_sClientCode, Nothing)
        End Sub
        
        ''' <summary>
        ''' The string result is delivered through GetBirthDayCompletedEventArgs on the captured
        ''' context.
        ''' </summary>
        Public Overloads Sub GetBirthDayAsync(ByVal p_sClientCode As String, ByVal userState As Object)
            If (Me.GetBirthDayOperationCompleted Is Nothing) Then
                Me.GetBirthDayOperationCompleted = AddressOf Me.OnGetBirthDayOperationCompleted
            End If
            Me.InvokeAsync("GetBirthDay", New Object() {p_sClientCode}, Me.GetBirthDayOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The event is not raised when nothing is subscribed.
        ''' </summary>
        Private Sub OnGetBirthDayOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetBirthDayCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetBirthDayCompleted(Me, New GetBirthDayCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This operation does carry the header again, so SecuredHeaderValue must be set before
        ''' calling it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingdesk.example/GetClientDPDetail", RequestNamespace:="http://tradingdesk.example/", ResponseNamespace:="http://tradingdesk.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetClientDPDetail(ByVal p_sClientCode As String) As String
            ' The client code is passed in a one-element array, and index 0 of the results holds
            ' the returned string.
            Dim results() As Object = Me.Invoke("GetClientDPDetail", New Object() {p_sClientCode})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as user state.
        ''' </summary>
        Public Overloads Sub GetClientDPDetailAsync(ByVal p_sClientCode As String)
            Me.GetClientDPDetailAsync(p_sClientCode, Nothing)
        End Sub
        
        ''' <summary>
        ''' The callback field is filled on first use and then reused for later calls.
        ''' </summary>
        Public Overloads Sub GetClientDPDetailAsync(ByVal p_sClientCode As String, ByVal userState As Object)
            If (Me.GetClientDPDetailOperationCompleted Is Nothing) Then
                Me.GetClientDPDetailOperationCompleted = AddressOf Me.OnGetClientDPDetailOperationCompleted
            End If
            ' The result reaches callers only through the completion handler assigned just above.
            Me.InvokeAsync("GetClientDPDetail", New Object() {p_sClientCode}, Me.GetClientDPDetailOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
