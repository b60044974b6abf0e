' Declares one public completion event per remote operation on a SOAP HTTP client class that
' inherits SoapHttpClientProtocol, each event typed by its own CompletedEventHandler delegate.
' Nothing in this part raises the events, so callers must attach handlers, with AddHandler or a
' WithEvents field, to be notified.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TLService

    Partial Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Because the class is Partial, these events belong to the same type as its other parts,
        ''' so members there can raise them. A Visual Basic RaiseEvent with no handlers attached
        ''' does nothing.
        ''' </summary>
        Public Event GetCampaignsCompleted As GetCampaignsCompletedEventHandler

        Public Event GetFanCodeCompleted As GetFanCodeCompletedEventHandler

        Public Event SetCampaignInfoCompleted As SetCampaignInfoCompletedEventHandler

        Public Event GetDJUnreadNews_XMLCompleted As GetDJUnreadNews_XMLCompletedEventHandler

        Public Event GetHeckylUnreadNews_XMLCompleted As GetHeckylUnreadNews_XMLCompletedEventHandler

        Public Event DefultScripCompleted As DefultScripCompletedEventHandler

        Public Event DefultScripsCompleted As DefultScripsCompletedEventHandler

        Public Event RunningAccountAuthorizationCompleted As RunningAccountAuthorizationCompletedEventHandler

        Public Event CheckBlockSellCompleted As CheckBlockSellCompletedEventHandler

        Public Event GetBirthDayCompleted As GetBirthDayCompletedEventHandler

        Public Event GetClientDPDetailCompleted As GetClientDPDetailCompletedEventHandler

        ''' <summary>
        ''' This event is separate from RunningAccountAuthorizationCompleted and has its own
        ''' delegate type, so a handler attached to one is never called for the other.
        ''' </summary>
        Public Event RunningAccountAuthorization_NewCompleted As RunningAccountAuthorization_NewCompletedEventHandler

        Public Event SendMsgOnLoginCompleted As SendMsgOnLoginCompletedEventHandler

        Public Event VIPAuthCompleted As VIPAuthCompletedEventHandler

        Public Event UserProfileCompleted As UserProfileCompletedEventHandler

        Public Event GetUnreadDjNewsCompleted As GetUnreadDjNewsCompletedEventHandler

        Public Event AuthenticateSoftTokenCompleted As AuthenticateSoftTokenCompletedEventHandler

        Public Event AuthenticateMobileTextCompleted As AuthenticateMobileTextCompletedEventHandler

        Public Event CallOTPCompleted As CallOTPCompletedEventHandler

        Public Event Deactivate_SecureTrade_ManagerCompleted As Deactivate_SecureTrade_ManagerCompletedEventHandler

        Public Event Deactivate_SecureTrade_ClientCompleted As Deactivate_SecureTrade_ClientCompletedEventHandler

        Public Event IsNewSessionCompleted As IsNewSessionCompletedEventHandler

    End Class

End Namespace
