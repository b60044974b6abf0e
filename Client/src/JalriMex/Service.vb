' Acts as a client proxy for a SOAP web service bound as ServiceSoap, built on
' SoapHttpClientProtocol, which sends each request over HTTP. The constructor reads the endpoint
' address from application settings. When IsLocalFileSystemWebService accepts that address, the
' constructor switches default credentials on and records that this was not the caller's choice.
' The shadowed Url and UseDefaultCredentials properties share the
' useDefaultCredentialsSetExplicitly flag, so that moving away from a local address undoes only an
' automatic credential choice and keeps one the caller made. Private SendOrPostCallback fields and
' public Completed events are declared under the service's operation names.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace JalriMex
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://tradeservice.example/")>  _
    Partial Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each field of this kind has the SendOrPostCallback delegate type, which .NET uses to
        ''' post a call through a SynchronizationContext, and is named after the service operation
        ''' whose completion it belongs to.
        ''' </summary>
        Private RunningAccountAuthorization_NewOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The callback fields are private and per operation, so two different operations never
        ''' share a delegate slot.
        ''' </summary>
        Private SendMsgOnLoginOperationCompleted As System.Threading.SendOrPostCallback
        
        Private VIPAuthOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UserProfileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IsNewSessionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSessionIdOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EndSessionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LoginRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LoginRequestNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LoginRequestNew1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private PasswordChangeRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PasswordChangeRequestNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetPLMRequest_NewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetPLMRequest_New1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetBindingRequest_NewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetBindingRequest_New1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private PLMsAllowedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ChangeBCASTServerIPOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MarginInfoRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ZeroTerminalRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MappedClientsRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MappedClientsRequestNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ForgotPasswordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UploadFileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Operation names such as this one are used exactly as they appear, because the field name
        ''' must match the event and handler types named the same way.
        ''' </summary>
        Private BodrahvttOperationCompleted As System.Threading.SendOrPostCallback
        
        Private BodrahvttNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AvailableMargin_NewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private FnooutStandingOperationCompleted As System.Threading.SendOrPostCallback
        
        Private FnooutStandingNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExerciseHistoryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetLatestScripChangesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private WhatISMyIPOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCashPLSummaryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCashPLSummaryNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCashPLSummaryNew1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetFOPLSummaryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetFOPLSummaryNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private OrderEntryRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private OrderEntryRequestNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private OrderEntryRequestForXmittedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private HOCallRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private HOCallRequestNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private HOCallRequestNew1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetSelectedClientCodeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckDLLsVersionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckDLLsVersion1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckDLLsVersionForManagerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckDLLsVersionNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckTradeLineMQVersionNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckDLLsVersionForClientOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckTradeLineMQVersionNew1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetIndiceValueOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckBlockSellOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetBirthDayOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckServiceOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDownloadURLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDownloadURL_NewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDateTimeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private BulkOrderCountOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getClientCategoryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private OrderEntryRquestForMobileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getNewlyAddScripOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IWINLoginGlobalOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ForgotPassword_PWDResetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ForgotPassword_PWDResetNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ForgotPassword_ManagerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ForgotPassword_GetOwnerCodeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private BAQT_LinkNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LoginForMobileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private HoCallsForMobileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ValidateMobileClientOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TransPasswordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ChangeTransPasswordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ToMakeConnectionActiveOperationCompleted As System.Threading.SendOrPostCallback
        
        Private OrderEntryRequestWithReplyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private OrderEntryRequestForCommWithReplyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private OrderEntryRequestWithReplyNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetExchConfirmationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private OrderTimeTraceOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Some names appear twice, with and without a _New suffix, and each spelling gets its own
        ''' field because they are separate operations.
        ''' </summary>
        Private RunningAccountAuthorizationOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Boolean fields start as False, so until a constructor or setter changes it, credentials
        ''' count as not set explicitly. True means the current UseDefaultCredentials value must
        ''' survive later Url changes. False means the constructor chose it and a Url change may
        ''' undo it.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' Assigning through Me.Url runs the shadowed setter below. At this point the flag is
            ' still False and MyBase.Url has not yet received the settings value.
            Me.Url = My.Settings.Client_JalriMex_Service
            ' The local-address test runs on the value just stored, so the credential choice
            ' follows the configured endpoint.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Setting this through the shadowed property flips the flag to True, so the next
                ' line must run after it to put the flag back to False.
                Me.UseDefaultCredentials = true
                ' Resetting to False marks the True above as automatic, so a later move to a
                ' non-local Url may turn it off again.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local endpoint, UseDefaultCredentials keeps the base class's value,
                ' and the flag is marked so that later Url changes never alter it.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows hides the base property only for references typed as Service. Code that holds
        ''' this object as SoapHttpClientProtocol reaches MyBase.Url directly and skips the
        ''' credential bookkeeping in the setter.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold, and the first is tested on the old address
                ' before it is replaced. Example: constructed with a local address (credentials
                ' True, flag False), then Url is set to a non-local address, and all three tests
                ' pass, so credentials become False. If the caller had set UseDefaultCredentials
                ' in between, the flag is True and nothing changes.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writing through MyBase rather than Me keeps the flag False, because the
                    ' shadowed setter would mark the change as explicit. Going back to a local
                    ' address later does not switch credentials on again, since only the
                    ' constructor does that.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The address is stored last, after the check has read the old MyBase.Url value.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any assignment through this shadowed property counts as an explicit choice, even when it
        ''' writes the value already in place. From then on, the Url setter never changes
        ''' credentials.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' The value is passed straight to the base class. Only the bookkeeping on the next
                ' line is added.
                MyBase.UseDefaultCredentials = value
                ' Once set, nothing shown here sets the flag back to False except the
                ' constructor's automatic branch, so an explicit choice lasts for the object's
                ' lifetime.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event RunningAccountAuthorization_NewCompleted As RunningAccountAuthorization_NewCompletedEventHandler
        
        '''<remarks/>
        Public Event SendMsgOnLoginCompleted As SendMsgOnLoginCompletedEventHandler
        
        '''<remarks/>
        Public Event VIPAuthCompleted As VIPAuthCompletedEventHandler
        
        '''<remarks/>
        Public Event UserProfileCompleted As UserProfileCompletedEventHandler
        
        '''<remarks/>
        Public Event IsNewSessionCompleted As IsNewSessionCompletedEventHandler
        
        '''<remarks/>
        Public Event GetSessionIdCompleted As GetSessionIdCompletedEventHandler
        
        '''<remarks/>
        Public Event EndSessionCompleted As EndSessionCompletedEventHandler
        
        '''<remarks/>
        Public Event LoginRequestCompleted As LoginRequestCompletedEventHandler
        
        '''<remarks/>
        Public Event LoginRequestNewCompleted As LoginRequestNewCompletedEventHandler
        
        '''<remarks/>
        Public Event LoginRequestNew1Completed As LoginRequestNew1CompletedEventHandler
        
        '''<remarks/>
        Public Event PasswordChangeRequestCompleted As PasswordChangeRequestCompletedEventHandler
        
        '''<remarks/>
        Public Event PasswordChangeRequestNewCompleted As PasswordChangeRequestNewCompletedEventHandler
        
        '''<remarks/>
        Public Event SetPLMRequest_NewCompleted As SetPLMRequest_NewCompletedEventHandler
        
        '''<remarks/>
        Public Event SetPLMRequest_New1Completed As SetPLMRequest_New1CompletedEventHandler
        
        '''<remarks/>
        Public Event SetBindingRequest_NewCompleted As SetBindingRequest_NewCompletedEventHandler
        
        '''<remarks/>
        Public Event SetBindingRequest_New1Completed As SetBindingRequest_New1CompletedEventHandler
        
        '''<remarks/>
        Public Event PLMsAllowedCompleted As PLMsAllowedCompletedEventHandler
        
        '''<remarks/>
        Public Event ChangeBCASTServerIPCompleted As ChangeBCASTServerIPCompletedEventHandler
        
        '''<remarks/>
        Public Event MarginInfoRequestCompleted As MarginInfoRequestCompletedEventHandler
        
        '''<remarks/>
        Public Event ZeroTerminalRequestCompleted As ZeroTerminalRequestCompletedEventHandler
        
        '''<remarks/>
        Public Event MappedClientsRequestCompleted As MappedClientsRequestCompletedEventHandler
        
        '''<remarks/>
        Public Event MappedClientsRequestNewCompleted As MappedClientsRequestNewCompletedEventHandler
        
        '''<remarks/>
        Public Event ForgotPasswordCompleted As ForgotPasswordCompletedEventHandler
        
        '''<remarks/>
        Public Event UploadFileCompleted As UploadFileCompletedEventHandler
        
        '''<remarks/>
        Public Event BodrahvttCompleted As BodrahvttCompletedEventHandler
        
        '''<remarks/>
        Public Event BodrahvttNewCompleted As BodrahvttNewCompletedEventHandler
        
    End Class
    
End Namespace
