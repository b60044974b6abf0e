' Declares, within a SOAP-over-HTTP client class built on SoapHttpClientProtocol, one public event
' per service operation name, each typed by its own delegate. Option Strict Off permits late
' binding and implicit narrowing conversions throughout this part of the class. Callers attach
' handlers with AddHandler or with a WithEvents field and Handles. Raising an event that has no
' handlers attached does nothing.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TLService
    
    Partial Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each event takes its signature from its own delegate type, so a handler must match that
        ''' specific delegate rather than a shared one.
        ''' </summary>
        Public Event GetSessionIdCompleted As GetSessionIdCompletedEventHandler
        
        Public Event EndSessionCompleted As EndSessionCompletedEventHandler
        
        Public Event LoginRequestCompleted As LoginRequestCompletedEventHandler
        
        Public Event LoginRequestXMLCompleted As LoginRequestXMLCompletedEventHandler
        
        Public Event LoginRequestXMLAuthCompleted As LoginRequestXMLAuthCompletedEventHandler
        
        ''' <summary>
        ''' LoginRequestNew1Completed and LoginRequestCompleted are separate events, so a handler
        ''' attached to one is never called for the other.
        ''' </summary>
        Public Event LoginRequestNew1Completed As LoginRequestNew1CompletedEventHandler
        
        Public Event GetClientCodeCompleted As GetClientCodeCompletedEventHandler
        
        Public Event LogOutCompleted As LogOutCompletedEventHandler
        
        Public Event PasswordChangeRequestCompleted As PasswordChangeRequestCompletedEventHandler
        
        Public Event PasswordChangeRequestNewCompleted As PasswordChangeRequestNewCompletedEventHandler
        
        Public Event PasswordChangeCompleted As PasswordChangeCompletedEventHandler
        
        Public Event SetPLMCompleted As SetPLMCompletedEventHandler
        
        Public Event SetUserActionCompleted As SetUserActionCompletedEventHandler
        
        Public Event SetPLMRequest_NewCompleted As SetPLMRequest_NewCompletedEventHandler
        
        ''' <summary>
        ''' The _New and _New1 events are likewise distinct members with distinct delegate types.
        ''' </summary>
        Public Event SetPLMRequest_New1Completed As SetPLMRequest_New1CompletedEventHandler
        
        Public Event SetBindingRequest_NewCompleted As SetBindingRequest_NewCompletedEventHandler
        
        Public Event SetBindingRequest_New1Completed As SetBindingRequest_New1CompletedEventHandler
        
        Public Event PLMsAllowedCompleted As PLMsAllowedCompletedEventHandler
        
        Public Event ChangeBCASTServerIPCompleted As ChangeBCASTServerIPCompletedEventHandler
        
        Public Event ChangeBCASTServerIPNewCompleted As ChangeBCASTServerIPNewCompletedEventHandler
        
        Public Event MarginInfoRequestCompleted As MarginInfoRequestCompletedEventHandler
        
        Public Event AllMarketStatusCompleted As AllMarketStatusCompletedEventHandler
        
        ''' <summary>
        ''' Because the class is declared Partial, these events belong to the same single Service
        ''' type as members declared in other Partial declarations of it.
        ''' </summary>
        Public Event TLSecurityQuestionCompleted As TLSecurityQuestionCompletedEventHandler
        
    End Class
    
End Namespace
