' Declares public events on a partial SOAP HTTP client proxy class, one per named operation, each
' typed with its own completed-event handler delegate. The declarations combine with the rest of
' Service at compile time. Option Strict Off permits implicit narrowing conversions and late
' binding in this file.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TLService
    
    Partial Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Because the event is declared As an existing delegate type, a handler must match that
        ''' delegate's signature exactly.
        ''' </summary>
        Public Event TransPasswordCompleted As TransPasswordCompletedEventHandler
        
        Public Event ChangeTransPasswordCompleted As ChangeTransPasswordCompletedEventHandler
        
        Public Event ToMakeConnectionActiveCompleted As ToMakeConnectionActiveCompletedEventHandler
        
        ''' <summary>
        ''' The plain and New-suffixed variants are separate events with separate delegate types, so
        ''' a handler on one receives nothing from the other.
        ''' </summary>
        Public Event OrderEntryRequestForCommWithReplyCompleted As OrderEntryRequestForCommWithReplyCompletedEventHandler
        
        Public Event OrderEntryRequestForCommWithReplyNewCompleted As OrderEntryRequestForCommWithReplyNewCompletedEventHandler
        
        Public Event GetClientProfileDetailCompleted As GetClientProfileDetailCompletedEventHandler
        
        Public Event UpdateClientProfileDetailsCompleted As UpdateClientProfileDetailsCompletedEventHandler
        
        Public Event OrderEntryRequestWithReplyNewCompleted As OrderEntryRequestWithReplyNewCompletedEventHandler
        
        Public Event PlaceOrderCompleted As PlaceOrderCompletedEventHandler
        
        Public Event PlaceOrderNewCompleted As PlaceOrderNewCompletedEventHandler
        
        Public Event PlaceOrderNewSpreadCompleted As PlaceOrderNewSpreadCompletedEventHandler
        
        Public Event VerifyClientToPlaceOrderCompleted As VerifyClientToPlaceOrderCompletedEventHandler
        
        Public Event SendOrderCompleted As SendOrderCompletedEventHandler
        
        Public Event SendCommOrderRISKCompleted As SendCommOrderRISKCompletedEventHandler
        
        Public Event SendRISKOrdersCompleted As SendRISKOrdersCompletedEventHandler
        
        ''' <summary>
        ''' This is a separate event from SendRISKOrdersCompleted above and needs its own
        ''' subscription.
        ''' </summary>
        Public Event SendRISKOrders_XMLCompleted As SendRISKOrders_XMLCompletedEventHandler
        
        Public Event SMOOrderEntryRequestWithReplyCompleted As SMOOrderEntryRequestWithReplyCompletedEventHandler
        
        ''' <summary>
        ''' Events belong to each Service instance, so handlers attach per instance and are not
        ''' shared across proxies.
        ''' </summary>
        Public Event UpdateConnectionCountCompleted As UpdateConnectionCountCompletedEventHandler
        
        Public Event GetExchConfirmationNewCompleted As GetExchConfirmationNewCompletedEventHandler
        
        Public Event GetExchConfirmationSpreadCompleted As GetExchConfirmationSpreadCompletedEventHandler
        
        Public Event OrderTimeTraceCompleted As OrderTimeTraceCompletedEventHandler
        
    End Class
    
End Namespace
