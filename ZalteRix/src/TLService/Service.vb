' Configures a SOAP-over-HTTP client proxy for a remote service by deriving from
' SoapHttpClientProtocol, which does the request sending and response parsing. The constructor
' reads the endpoint address from application settings and chooses the initial credential mode
' based on whether that address is on the local file system. The shadowed Url and
' UseDefaultCredentials properties share the private useDefaultCredentialsSetExplicitly flag, so
' that moving from a local address to a remote one drops default credentials unless a caller has
' chosen them deliberately. The class also holds a security header value and one
' completion-callback field per remote operation.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TLService
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://zalbevan.solroria.com/")>  _
    Partial Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Backing store for SecuredHeaderValue; it is read and written only through that property,
        ''' and nothing in this class sets it, so it stays at its default until a caller assigns it.
        ''' </summary>
        Private securedHeaderValueField As SecuredHeader
        
        ''' <summary>
        ''' Each SendOrPostCallback field from here down belongs to the remote operation whose name
        ''' it carries. SendOrPostCallback is the delegate type that a SynchronizationContext posts
        ''' to when it runs work on a captured context.
        ''' </summary>
        Private HoCallsForMobileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback slot for the mobile client validation operation, paired with the
        ''' ValidateMobileClientCompleted event declared further down.
        ''' </summary>
        Private ValidateMobileClientOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TransPasswordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ChangeTransPasswordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ToMakeConnectionActiveOperationCompleted As System.Threading.SendOrPostCallback
        
        Private OrderEntryRequestForCommWithReplyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private OrderEntryRequestForCommWithReplyNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetClientProfileDetailOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateClientProfileDetailsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private OrderEntryRequestWithReplyNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PlaceOrderOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PlaceOrderNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PlaceOrderNewSpreadOperationCompleted As System.Threading.SendOrPostCallback
        
        Private VerifyClientToPlaceOrderOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendOrderOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendCommOrderRISKOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendRISKOrdersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendRISKOrders_XMLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SMOOrderEntryRequestWithReplyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateConnectionCountOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetExchConfirmationNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetExchConfirmationSpreadOperationCompleted As System.Threading.SendOrPostCallback
        
        Private OrderTimeTraceOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCampaignsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetFanCodeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetCampaignInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDJUnreadNews_XMLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetHeckylUnreadNews_XMLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DefultScripOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DefultScripsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RunningAccountAuthorizationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckBlockSellOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetBirthDayOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetClientDPDetailOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RunningAccountAuthorization_NewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendMsgOnLoginOperationCompleted As System.Threading.SendOrPostCallback
        
        Private VIPAuthOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UserProfileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUnreadDjNewsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AuthenticateSoftTokenOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AuthenticateMobileTextOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CallOTPOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Deactivate_SecureTrade_ManagerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Deactivate_SecureTrade_ClientOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IsNewSessionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSessionIdOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EndSessionOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The login family of operations (LoginRequest, the XML variants and LoginRequestNew1)
        ''' each get their own callback slot, so asynchronous calls to one variant keep a separate
        ''' callback from the others.
        ''' </summary>
        Private LoginRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LoginRequestXMLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LoginRequestXMLAuthOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LoginRequestNew1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetClientCodeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LogOutOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PasswordChangeRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PasswordChangeRequestNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PasswordChangeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetPLMOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetUserActionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetPLMRequest_NewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetPLMRequest_New1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetBindingRequest_NewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetBindingRequest_New1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private PLMsAllowedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ChangeBCASTServerIPOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ChangeBCASTServerIPNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MarginInfoRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AllMarketStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TLSecurityQuestionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TLSecurityCheckOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MappedClientsRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MappedClientsRequestNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MappedClientsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ForgotPasswordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UploadFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private BodrahvttOperationCompleted As System.Threading.SendOrPostCallback
        
        Private BodrahvttNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AvailableMargin_NewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private FnooutStandingNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetLatestScripChangesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private WhatISMyIPOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' OrderEntryRequest and its New variant sit beside the other order-entry slots above, such
        ''' as the CommWithReply and SMO ones, with one slot for each operation name.
        ''' </summary>
        Private OrderEntryRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private OrderEntryRequestNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private HOCallRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private HOCallRequestNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private HOCallRequestNew1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private HoCallForBcastServerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetIndicesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetSelectedClientCodeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckDLLsVersionForManagerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckDLLsVersionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetIndiceValueOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckServiceOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetOrderWarningMessageOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveUserSystemInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDownloadURLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetClientSubscriptiondetailsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDownloadURL_NewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDateTimeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private BulkOrderCountOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getClientCategoryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private OrderEntryRquestForMobileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getNewlyAddScripOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IWINLoginGlobalOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ForgotPassword_PWDResetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ForgotPassword_PWDResetNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IsRegisteredForOTP_TradeLineOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IsOTPValidOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ForgotPassword_ManagerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ForgotPassword_GetOwnerCodeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveErrorLogsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private BAQT_LinkNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LoginForMobileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the credential mode counts as a deliberate choice. The Url setter uses it to
        ''' decide whether a change of address may switch default credentials off. It starts as
        ''' False by the language default until the constructor sets it.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            ' The base constructor must run before Url is assigned, because the Url setter below
            ' reads MyBase.Url and the base credential state.
            MyBase.New
            ' This assignment goes through the shadowed Url setter. The flag is still False here,
            ' so the setter's credential rule can already apply to this first assignment.
            Me.Url = My.MySettings.Default.ZalteRix_TLService_Service
            ' A local file-system address is treated as one where the current Windows identity is
            ' the natural credential, so default credentials are switched on only in that case.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This goes through the shadowed UseDefaultCredentials setter, which also sets the
                ' explicit flag to True as a side effect.
                Me.UseDefaultCredentials = true
                ' Resets the flag after the line above. This order is needed so that the automatic
                ' choice is not mistaken for a caller's choice. If these two lines were swapped, a
                ' later switch to a remote Url would keep default credentials on.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local starting address the credential mode counts as settled, so later
                ' Url changes never alter UseDefaultCredentials by themselves.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Exposes the stored security header unchanged, with no validation on get or set.
        ''' </summary>
        Public Property SecuredHeaderValue() As SecuredHeader
            Get
                Return Me.securedHeaderValueField
            End Get
            Set
                Me.securedHeaderValueField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Shadows Property Url() As String
            Get
                ' Reads straight from the base class, so the shadowing adds behavior only on
                ' assignment.
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold. Example: the current base Url is a local path,
                ' the flag is False because the constructor chose credentials, and the new value
                ' is an http address, so default credentials are turned off before the switch. If
                ' the caller had set UseDefaultCredentials at any point, the flag is True and the
                ' credentials are left as they are.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes through MyBase rather than Me.UseDefaultCredentials, so the explicit
                    ' flag stays False and the automatic mode is not recorded as a caller's
                    ' choice.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The address is stored only after the check above, because the check has to
                ' compare against the old MyBase.Url, not the new value.
                MyBase.Url = value
            End Set
        End Property
        
        '''<remarks/>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                ' Returns the base setting directly; reading the property leaves the explicit flag
                ' untouched.
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' Because the property is declared Shadows rather than Overrides, this setter runs
                ' only when the caller's reference is typed as Service. An assignment through a
                ' SoapHttpClientProtocol-typed reference skips it and leaves the flag unchanged.
                MyBase.UseDefaultCredentials = value
                ' From now on the Url setter treats the credential mode as fixed. This holds
                ' whether the value was True or False, and even when it equals the current
                ' setting.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event HoCallsForMobileCompleted As HoCallsForMobileCompletedEventHandler
        
        '''<remarks/>
        Public Event ValidateMobileClientCompleted As ValidateMobileClientCompletedEventHandler
        
    End Class
    
End Namespace
