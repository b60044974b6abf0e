' Declares the completion events of a SOAP HTTP client for an equity reporting web service. There
' is one event per operation, and each is typed by its own handler delegate, so every subscriber
' receives the argument shape of that one operation. The class inherits SoapHttpClientProtocol,
' which supplies the SOAP transport.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace RealReports
    
    Partial Public Class Equity
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Handlers attach through AddHandler or a WithEvents field. RaiseEvent on an event with no
        ''' attached handler does nothing, so a handler must be attached before the event is raised
        ''' to see its result.
        ''' </summary>
        Public Event TradesBookNewCompleted As TradesBookNewCompletedEventHandler
        
        Public Event TradesBookDSCompleted As TradesBookDSCompletedEventHandler
        
        Public Event TickDataCompleted As TickDataCompletedEventHandler
        
        ''' <summary>
        ''' Paired names with and without "New" are separate events with separate delegate types, so
        ''' a handler on one never fires for the other.
        ''' </summary>
        Public Event TickDataNewCompleted As TickDataNewCompletedEventHandler
        
        Public Event GetHistoricalTickDataCompleted As GetHistoricalTickDataCompletedEventHandler
        
        Public Event GetScripDetailCompleted As GetScripDetailCompletedEventHandler
        
        Public Event OrderRejectedByRMSCompleted As OrderRejectedByRMSCompletedEventHandler
        
        Public Event GetLatestScripUpdateCompleted As GetLatestScripUpdateCompletedEventHandler
        
        Public Event GetLatestScripUpdateNewCompleted As GetLatestScripUpdateNewCompletedEventHandler
        
        Public Event EODChartCompleted As EODChartCompletedEventHandler
        
        Public Event GetLastIntraDayChartCompleted As GetLastIntraDayChartCompletedEventHandler
        
        Public Event GetLastThreeDayChartCompleted As GetLastThreeDayChartCompletedEventHandler
        
        Public Event GetLastThreeDayChartNewCompleted As GetLastThreeDayChartNewCompletedEventHandler
        
        Public Event OrderBookForAllClientCompleted As OrderBookForAllClientCompletedEventHandler
        
        ''' <summary>
        ''' The XML variant is likewise its own event, distinct from OrderBookForAllClientCompleted.
        ''' </summary>
        Public Event OrderBookForAllClientXMLCompleted As OrderBookForAllClientXMLCompletedEventHandler
        
        Public Event OrdersBookForManagerCompleted As OrdersBookForManagerCompletedEventHandler
        
        Public Event TradeBookForAllClientCompleted As TradeBookForAllClientCompletedEventHandler
        
        Public Event TradeBookForAllClientNewCompleted As TradeBookForAllClientNewCompletedEventHandler
        
        Public Event TradeBookOfAllClientCompleted As TradeBookOfAllClientCompletedEventHandler
        
        Public Event GetClearBalanceCompleted As GetClearBalanceCompletedEventHandler
        
        Public Event GetTradeConfirmationCompleted As GetTradeConfirmationCompletedEventHandler
        
        Public Event GetTradeConfirmationNewCompleted As GetTradeConfirmationNewCompletedEventHandler
        
    End Class
    
End Namespace
