' Part of a SOAP client proxy built on SoapHttpClientProtocol. It declares completion events for a
' set of service operations and gives the HoCallsForMobile operation one blocking call and two
' asynchronous starters. The blocking path sends a wrapped, literal document request and casts the
' first returned value to String. The asynchronous path hands the same request to InvokeAsync with
' a callback delegate that is created once and then reused.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TLService
    
    Partial Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each event name is an operation name plus Completed, and its handler type is that name
        ''' plus EventHandler.
        ''' </summary>
        Public Event CheckServiceCompleted As CheckServiceCompletedEventHandler
        
        Public Event GetOrderWarningMessageCompleted As GetOrderWarningMessageCompletedEventHandler
        
        Public Event SaveUserSystemInfoCompleted As SaveUserSystemInfoCompletedEventHandler
        
        Public Event GetDownloadURLCompleted As GetDownloadURLCompletedEventHandler
        
        Public Event GetClientSubscriptiondetailsCompleted As GetClientSubscriptiondetailsCompletedEventHandler
        
        Public Event GetDownloadURL_NewCompleted As GetDownloadURL_NewCompletedEventHandler
        
        Public Event GetDateTimeCompleted As GetDateTimeCompletedEventHandler
        
        Public Event BulkOrderCountCompleted As BulkOrderCountCompletedEventHandler
        
        Public Event getClientCategoryCompleted As getClientCategoryCompletedEventHandler
        
        Public Event OrderEntryRquestForMobileCompleted As OrderEntryRquestForMobileCompletedEventHandler
        
        Public Event getNewlyAddScripCompleted As getNewlyAddScripCompletedEventHandler
        
        Public Event IWINLoginGlobalCompleted As IWINLoginGlobalCompletedEventHandler
        
        Public Event ForgotPassword_PWDResetCompleted As ForgotPassword_PWDResetCompletedEventHandler
        
        Public Event ForgotPassword_PWDResetNewCompleted As ForgotPassword_PWDResetNewCompletedEventHandler
        
        Public Event IsRegisteredForOTP_TradeLineCompleted As IsRegisteredForOTP_TradeLineCompletedEventHandler
        
        Public Event IsOTPValidCompleted As IsOTPValidCompletedEventHandler
        
        Public Event ForgotPassword_ManagerCompleted As ForgotPassword_ManagerCompletedEventHandler
        
        Public Event ForgotPassword_GetOwnerCodeCompleted As ForgotPassword_GetOwnerCodeCompletedEventHandler
        
        Public Event SaveErrorLogsCompleted As SaveErrorLogsCompletedEventHandler
        
        Public Event BAQT_LinkNewCompleted As BAQT_LinkNewCompletedEventHandler
        
        Public Event LoginForMobileCompleted As LoginForMobileCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/HoCallsForMobile", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HoCallsForMobile() As String
            ' The operation takes no parameters, so an empty Object array is sent; the SoapHeader
            ' attribute makes the SecuredHeaderValue member go out as a SOAP header.
            Dim results() As Object = Me.Invoke("HoCallsForMobile", New Object(-1) {})
            ' Index 0 of the array returned by Invoke holds the operation's single return value.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub HoCallsForMobileAsync()
            ' With Nothing as userState, the completion carries no caller token, so overlapping
            ' calls made this way cannot be told apart by state.
            Me.HoCallsForMobileAsync(Nothing)
        End Sub
        
        Public Overloads Sub HoCallsForMobileAsync(ByVal userState As Object)
            ' The delegate is built on first use and kept in the field, so later calls reuse the
            ' same instance.
            If (Me.HoCallsForMobileOperationCompleted Is Nothing) Then
                Me.HoCallsForMobileOperationCompleted = AddressOf Me.OnHoCallsForMobileOperationCompleted
            End If
            ' InvokeAsync returns at once, and userState travels with the call and is handed back
            ' when it completes.
            Me.InvokeAsync("HoCallsForMobile", New Object(-1) {}, Me.HoCallsForMobileOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
