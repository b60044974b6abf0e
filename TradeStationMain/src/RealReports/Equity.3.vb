' A SOAP client proxy for the margin web methods: each synchronous method hands the operation name
' and its arguments to Invoke, which sends a document/literal wrapped request with the
' SecuredHeaderValue header and returns the decoded reply as an object array. Each asynchronous
' pair works together: a short overload forwards with a Nothing userState, the full overload
' lazily builds a callback delegate and calls InvokeAsync, and the private On...OperationCompleted
' handler turns the callback into a typed Completed event. The delegate fields are shared by every
' call made on the same proxy instance.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace RealReports
    
    Partial Public Class Equity
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        
        Public Event GetOrderConfirmationForMobileCompleted As GetOrderConfirmationForMobileCompletedEventHandler
        
        ''' <summary>
        ''' Each event is named for the completion of one web operation's asynchronous call,
        ''' following the MarginInfoCompleted pattern below, where subscribers get the result or
        ''' error through a typed event-args object.
        ''' </summary>
        Public Event SLTriggeredStatusCompleted As SLTriggeredStatusCompletedEventHandler
        
        Public Event getClientOrderCountCompleted As getClientOrderCountCompletedEventHandler
        
        Public Event GetVSAT_BlockRequestCompleted As GetVSAT_BlockRequestCompletedEventHandler
        
        Public Event Add_Remove_UDPScrips_ReturnCompleted As Add_Remove_UDPScrips_ReturnCompletedEventHandler
        
        Public Event MarketDepth_UDPScrips_ReturnCompleted As MarketDepth_UDPScrips_ReturnCompletedEventHandler
        
        Public Event RemoveAll_UDP_ScripCompleted As RemoveAll_UDP_ScripCompletedEventHandler
        
        Public Event OFSScripMasterCompleted As OFSScripMasterCompletedEventHandler
        
        Public Event OFSCategoriesCompleted As OFSCategoriesCompletedEventHandler
        
        Public Event OFSOrdersBookCompleted As OFSOrdersBookCompletedEventHandler
        
        Public Event HoldingV1Completed As HoldingV1CompletedEventHandler
        
        Public Event OrdersBookCombinedEqCommCompleted As OrdersBookCombinedEqCommCompletedEventHandler
        
        Public Event TradesBookCombinedEqCommCompleted As TradesBookCombinedEqCommCompletedEventHandler
        
        Public Event Holdingcomm_xmlCompleted As Holdingcomm_xmlCompletedEventHandler
        
        Public Event GetClientDPDetailsCompleted As GetClientDPDetailsCompletedEventHandler
        
        Public Event OTBOrdersBookCompleted As OTBOrdersBookCompletedEventHandler
        
        Public Event OTBScripMasterCompleted As OTBScripMasterCompletedEventHandler
        
        Public Event TradesBookCombinedEqCommV1Completed As TradesBookCombinedEqCommV1CompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MarginInfo", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MarginInfo(ByVal p_sClientCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The array order must match the service's parameter order, because Invoke serializes
            ' the values positionally into the wrapped request element. A SOAP fault surfaces as
            ' an exception from Invoke instead of a result.
            Dim results() As Object = Me.Invoke("MarginInfo", New Object() {p_sClientCode})
            ' results(0) is the method's return value; the base64Binary element is decoded into
            ' this byte array, and a missing element casts to Nothing rather than failing.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub MarginInfoAsync(ByVal p_sClientCode As String)
            ' With no userState the completion event carries Nothing, so callers cannot tell
            ' overlapping calls apart by state.
            Me.MarginInfoAsync(p_sClientCode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub MarginInfoAsync(ByVal p_sClientCode As String, ByVal userState As Object)
            ' The delegate is created on first use and reused, so repeated calls do not allocate a
            ' new callback each time.
            If (Me.MarginInfoOperationCompleted Is Nothing) Then
                Me.MarginInfoOperationCompleted = AddressOf Me.OnMarginInfoOperationCompleted
            End If
            ' InvokeAsync returns at once; the callback runs later on the context captured when
            ' the call was started.
            Me.InvokeAsync("MarginInfo", New Object() {p_sClientCode}, Me.MarginInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnMarginInfoOperationCompleted(ByVal arg As Object)
            ' MarginInfoCompletedEvent is the event's backing delegate, so this check skips
            ' building event args when nobody subscribed.
            If (Not (Me.MarginInfoCompletedEvent) Is Nothing) Then
                ' The cast holds because InvokeAsync always hands its callback an
                ' InvokeCompletedEventArgs.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied over unchanged, so a failed
                ' call still raises the event with Error set.
                RaiseEvent MarginInfoCompleted(Me, New MarginInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/FetchMangerMargin", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FetchMangerMargin(ByVal ManagerID As String) As System.Xml.XmlElement
            ' Same positional pattern as MarginInfo, with a single ManagerID argument.
            Dim results() As Object = Me.Invoke("FetchMangerMargin", New Object() {ManagerID})
            ' The reply stays a raw XmlElement; callers must read its child nodes themselves.
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        '''<remarks/>
        Public Overloads Sub FetchMangerMarginAsync(ByVal ManagerID As String)
            Me.FetchMangerMarginAsync(ManagerID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub FetchMangerMarginAsync(ByVal ManagerID As String, ByVal userState As Object)
            ' Lazily creates the callback, as in MarginInfoAsync.
            If (Me.FetchMangerMarginOperationCompleted Is Nothing) Then
                Me.FetchMangerMarginOperationCompleted = AddressOf Me.OnFetchMangerMarginOperationCompleted
            End If
            Me.InvokeAsync("FetchMangerMargin", New Object() {ManagerID}, Me.FetchMangerMarginOperationCompleted, userState)
        End Sub
        
        Private Sub OnFetchMangerMarginOperationCompleted(ByVal arg As Object)
            ' Raises FetchMangerMarginCompleted only when a handler is attached.
            If (Not (Me.FetchMangerMarginCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FetchMangerMarginCompleted(Me, New FetchMangerMarginCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateClientAllotedMargin", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateClientAllotedMargin(ByVal ManagerID As String, ByVal ClientCode As String, ByVal Amount As Double, ByVal AllotMargin As Boolean) As System.Xml.XmlElement
            ' Amount and AllotMargin are serialized as xs:double and xs:boolean, in this exact
            ' order after ManagerID and ClientCode.
            Dim results() As Object = Me.Invoke("UpdateClientAllotedMargin", New Object() {ManagerID, ClientCode, Amount, AllotMargin})
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateClientAllotedMarginAsync(ByVal ManagerID As String, ByVal ClientCode As String, ByVal Amount As Double, ByVal AllotMargin As Boolean)
            ' Forwards with a Nothing userState, like the other short async overloads.
            Me.UpdateClientAllotedMarginAsync(ManagerID, ClientCode, Amount, AllotMargin, Nothing)
        End Sub
        
    End Class
    
End Namespace
