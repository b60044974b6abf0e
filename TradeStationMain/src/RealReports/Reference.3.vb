' Declares the delegate types that report the end of asynchronous web-service calls in the
' RealReports and JalriMex namespaces, plus two enums that JalriMex exchanges as XML. The
' delegates follow the event-based asynchronous pattern of System.Web.Services proxies: a caller
' starts a call's Async method, which returns at once, and the call's Completed event later fires
' through the matching delegate with a sender and an event-args object. Where e is a call-specific
' CompletedEventArgs type, it carries the call's return value. Where e is plain
' AsyncCompletedEventArgs, it reports only Error, Cancelled and UserState. No state is shared
' here, and a handler should check e.Error and e.Cancelled before it uses any result.
Option Strict On
Option Explicit On


Namespace RealReports
    
    ''' <summary>
    ''' Option Strict On forbids late binding, so a handler of this or any delegate here cannot call
    ''' proxy members on sender As Object directly. It must CType or DirectCast sender to the proxy
    ''' type first, for example to start another call from inside the handler.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub OrderRejectedByRMSCompletedEventHandler(ByVal sender As Object, ByVal e As OrderRejectedByRMSCompletedEventArgs)
    
    ''' <summary>
    ''' The combined order book, the plain one, the manager one and the two XML ones are five
    ''' separate delegate types, each bound to its own args class. Moving a caller from one of these
    ''' calls to another means retyping the handler's e parameter to match.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub OrdersBookCombinedEqCommCompletedEventHandler(ByVal sender As Object, ByVal e As OrdersBookCombinedEqCommCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub OrdersBookCompletedEventHandler(ByVal sender As Object, ByVal e As OrdersBookCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub OrdersBookForManagerCompletedEventHandler(ByVal sender As Object, ByVal e As OrdersBookForManagerCompletedEventArgs)
    
    ''' <summary>
    ''' OrdersBookXML and OrdersBookXMLNew differ only by the New suffix, but each names its own
    ''' args type. A handler declared for one of them has to be retyped before it can be attached to
    ''' the other's event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub OrdersBookXMLCompletedEventHandler(ByVal sender As Object, ByVal e As OrdersBookXMLCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub OrdersBookXMLNewCompletedEventHandler(ByVal sender As Object, ByVal e As OrdersBookXMLNewCompletedEventArgs)
    
    ''' <summary>
    ''' PivotValue's value arrives in PivotValueCompletedEventArgs only when the call has finished.
    ''' Code placed right after starting the call cannot read it yet, so anything that depends on
    ''' the value belongs in the handler or after it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub PivotValueCompletedEventHandler(ByVal sender As Object, ByVal e As PivotValueCompletedEventArgs)
    
    ''' <summary>
    ''' RemoveAll_UDP_Scrip completes with plain AsyncCompletedEventArgs, so its handler gets no
    ''' returned value. The only outcome it can read is e.Error, which is Nothing on success,
    ''' together with e.Cancelled and the UserState passed when the call was started.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub RemoveAll_UDP_ScripCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    ''' <summary>
    ''' This delegate is bound to the RealReports type SLTriggeredStatusCompletedEventArgs. If a
    ''' file imports both RealReports and JalriMex and both namespaces declare a type with the same
    ''' short name, that name becomes ambiguous and has to be written with its namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub SLTriggeredStatusCompletedEventHandler(ByVal sender As Object, ByVal e As SLTriggeredStatusCompletedEventArgs)
    
    ''' <summary>
    ''' SpreadOrderBook and SpreadOrderBookForManager repeat the plain-and-ForManager split of
    ''' OrdersBook and OrdersBookForManager above. Each takes its own args class, so a spread screen
    ''' that serves both kinds of user needs two handlers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub SpreadOrderBookCompletedEventHandler(ByVal sender As Object, ByVal e As SpreadOrderBookCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub SpreadOrderBookForManagerCompletedEventHandler(ByVal sender As Object, ByVal e As SpreadOrderBookForManagerCompletedEventArgs)
    
    ''' <summary>
    ''' TickData and TickDataNew are separate types. Code that keeps one caller on TickData while
    ''' another moves to TickDataNew needs two handlers, each with a different e type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub TickDataCompletedEventHandler(ByVal sender As Object, ByVal e As TickDataCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub TickDataNewCompletedEventHandler(ByVal sender As Object, ByVal e As TickDataNewCompletedEventArgs)
    
    ''' <summary>
    ''' TradeBookForAllClient, TradeBookForAllClientNew and TradeBookOfAllClient differ by a suffix
    ''' or by For versus Of. When wiring a handler, match its e type to the exact call being
    ''' started.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub TradeBookForAllClientCompletedEventHandler(ByVal sender As Object, ByVal e As TradeBookForAllClientCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub TradeBookForAllClientNewCompletedEventHandler(ByVal sender As Object, ByVal e As TradeBookForAllClientNewCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub TradeBookOfAllClientCompletedEventHandler(ByVal sender As Object, ByVal e As TradeBookOfAllClientCompletedEventArgs)
    
    ''' <summary>
    ''' TradesBook, with an s, is a separate family from TradeBook above. Its four variants are
    ''' CombinedEqComm, the plain one, DS and New, and each completes with its own args class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub TradesBookCombinedEqCommCompletedEventHandler(ByVal sender As Object, ByVal e As TradesBookCombinedEqCommCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub TradesBookCompletedEventHandler(ByVal sender As Object, ByVal e As TradesBookCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub TradesBookDSCompletedEventHandler(ByVal sender As Object, ByVal e As TradesBookDSCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub TradesBookNewCompletedEventHandler(ByVal sender As Object, ByVal e As TradesBookNewCompletedEventArgs)
    
    ''' <summary>
    ''' UpdateClientAllotedMargin reports its outcome through its own args type. Code that relies on
    ''' the change should treat it as made only after the handler sees e.Error as Nothing and
    ''' e.Cancelled as False.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub UpdateClientAllotedMarginCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateClientAllotedMarginCompletedEventArgs)
    
    ''' <summary>
    ''' Visual Basic identifiers are case-insensitive, so getClientOrderCount is the same name as
    ''' GetClientOrderCount, and a second delegate here that differed only by case would not
    ''' compile. The declarations in both namespaces sit in ordinal name order, which places this
    ''' lower-case name after UpdateClientAllotedMargin.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub getClientOrderCountCompletedEventHandler(ByVal sender As Object, ByVal e As getClientOrderCountCompletedEventArgs)
    
End Namespace

Namespace JalriMex
    
    ''' <summary>
    ''' This namespace holds the types of a second web reference. Its delegates and enums are
    ''' separate types from those in RealReports, even where names look alike, so values
    ''' cannot be passed between the two proxies.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub AdvanceSMOOrderEntryRequestWithReplyCompletedEventHandler(ByVal sender As Object, ByVal e As AdvanceSMOOrderEntryRequestWithReplyCompletedEventArgs)
    
    ''' <summary>
    ''' AllMarketStatus returns its data through AllMarketStatusCompletedEventArgs. When several
    ''' calls may be in flight at once, the UserState object given when each one starts is what lets
    ''' a single handler tell the completions apart.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub AllMarketStatusCompletedEventHandler(ByVal sender As Object, ByVal e As AllMarketStatusCompletedEventArgs)
    
    ''' <summary>
    ''' AuthenticateMobileText and AuthenticateSoftToken complete with different args types, so a
    ''' flow that offers both needs a handler for each. Under Option Strict On, one shared handler
    ''' cannot take e As Object and read its result late-bound.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub AuthenticateMobileTextCompletedEventHandler(ByVal sender As Object, ByVal e As AuthenticateMobileTextCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub AuthenticateSoftTokenCompletedEventHandler(ByVal sender As Object, ByVal e As AuthenticateSoftTokenCompletedEventArgs)
    
    ''' <summary>
    ''' The underscore is part of the name AvailableMargin_New, and of its args type and its event,
    ''' so AvailableMarginNew would be a different identifier.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub AvailableMargin_NewCompletedEventHandler(ByVal sender As Object, ByVal e As AvailableMargin_NewCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub BAQT_LinkNewCompletedEventHandler(ByVal sender As Object, ByVal e As BAQT_LinkNewCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub BulkOrderCountCompletedEventHandler(ByVal sender As Object, ByVal e As BulkOrderCountCompletedEventArgs)
    
    ''' <summary>
    ''' CallOTP, IsOTPValid and IsRegisteredForOTP_TradeLine are independent delegate types. Nothing
    ''' here orders them, so any sequence among these calls is kept by the code that starts each
    ''' call and waits for its handler.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub CallOTPCompletedEventHandler(ByVal sender As Object, ByVal e As CallOTPCompletedEventArgs)
    
    ''' <summary>
    ''' ChangeBCASTServerIP and ChangeBCASTServerIPNew each have their own args class. Switching a
    ''' caller to the New call means switching its handler's e parameter as well.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub ChangeBCASTServerIPCompletedEventHandler(ByVal sender As Object, ByVal e As ChangeBCASTServerIPCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub ChangeBCASTServerIPNewCompletedEventHandler(ByVal sender As Object, ByVal e As ChangeBCASTServerIPNewCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub ChangeTransPasswordCompletedEventHandler(ByVal sender As Object, ByVal e As ChangeTransPasswordCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub CheckBlockSellCompletedEventHandler(ByVal sender As Object, ByVal e As CheckBlockSellCompletedEventArgs)
    
    ''' <summary>
    ''' CheckDLLsVersion and CheckDLLsVersionForManager follow the same plain-and-ForManager split
    ''' seen in RealReports, and each carries its own args type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub CheckDLLsVersionCompletedEventHandler(ByVal sender As Object, ByVal e As CheckDLLsVersionCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub CheckDLLsVersionForManagerCompletedEventHandler(ByVal sender As Object, ByVal e As CheckDLLsVersionForManagerCompletedEventArgs)
    
    ''' <summary>
    ''' CheckService completes with plain AsyncCompletedEventArgs, so there is no returned value to
    ''' inspect. Its handler learns the outcome only from e.Error and e.Cancelled.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub CheckServiceCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    ''' <summary>
    ''' The members are numbered from zero in declaration order: NONE is 0, InternetLocal 1,
    ''' InternetPublic 2 and VSAT 3, so an unassigned field of this type holds NONE. XmlSerializer
    ''' writes the member name, for example InternetPublic, under the XML namespace given in
    ''' XmlTypeAttribute. Renaming a member therefore changes the XML text, while reordering members
    ''' changes only their numeric values. The brackets around NONE mark an escaped identifier and
    ''' are not part of the name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://zalbevan.evrera.com/")>  _
    Public Enum ClientConnectionTypes
        
        '''<remarks/>
        [NONE]
        
        '''<remarks/>
        InternetLocal
        
        '''<remarks/>
        InternetPublic
        
        '''<remarks/>
        VSAT
    End Enum
    
    ''' <summary>
    ''' Deactivate_SecureTrade_Client and Deactivate_SecureTrade_Manager each complete with their
    ''' own args class. A handler written for the client call does not take the manager call's
    ''' arguments without retyping e.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub Deactivate_SecureTrade_ClientCompletedEventHandler(ByVal sender As Object, ByVal e As Deactivate_SecureTrade_ClientCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub Deactivate_SecureTrade_ManagerCompletedEventHandler(ByVal sender As Object, ByVal e As Deactivate_SecureTrade_ManagerCompletedEventArgs)
    
    ''' <summary>
    ''' DefultScrip and DefultScrips differ only by a trailing s, yet each is a separate type with a
    ''' separate args class. Check which of the two a handler is attached to.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub DefultScripCompletedEventHandler(ByVal sender As Object, ByVal e As DefultScripCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub DefultScripsCompletedEventHandler(ByVal sender As Object, ByVal e As DefultScripsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub EODRequestforTTCompletedEventHandler(ByVal sender As Object, ByVal e As EODRequestforTTCompletedEventArgs)
    
    ''' <summary>
    ''' EndSession completes with plain AsyncCompletedEventArgs, so its handler can confirm only
    ''' that the call did not fail. LogOut below, by contrast, reports through
    ''' LogOutCompletedEventArgs, which carries a result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub EndSessionCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    ''' <summary>
    ''' The five ForgotPassword delegates are the base one, _GetOwnerCode, _Manager, _PWDReset and
    ''' _PWDResetNew. As far as these declarations show they are unrelated types, and each needs a
    ''' handler whose e matches its own args class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub ForgotPasswordCompletedEventHandler(ByVal sender As Object, ByVal e As ForgotPasswordCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub ForgotPassword_GetOwnerCodeCompletedEventHandler(ByVal sender As Object, ByVal e As ForgotPassword_GetOwnerCodeCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub ForgotPassword_ManagerCompletedEventHandler(ByVal sender As Object, ByVal e As ForgotPassword_ManagerCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub ForgotPassword_PWDResetCompletedEventHandler(ByVal sender As Object, ByVal e As ForgotPassword_PWDResetCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub ForgotPassword_PWDResetNewCompletedEventHandler(ByVal sender As Object, ByVal e As ForgotPassword_PWDResetNewCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub GetBirthDayCompletedEventHandler(ByVal sender As Object, ByVal e As GetBirthDayCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub GetCampaignsCompletedEventHandler(ByVal sender As Object, ByVal e As GetCampaignsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub GetClientCodeCompletedEventHandler(ByVal sender As Object, ByVal e As GetClientCodeCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub GetClientDPDetailCompletedEventHandler(ByVal sender As Object, ByVal e As GetClientDPDetailCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub GetClientProfileDetailCompletedEventHandler(ByVal sender As Object, ByVal e As GetClientProfileDetailCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub GetClientSubscriptiondetailsCompletedEventHandler(ByVal sender As Object, ByVal e As GetClientSubscriptiondetailsCompletedEventArgs)
    
    ''' <summary>
    ''' GetDJUnreadNews_XML and GetUnreadDjNews, further down, use similar words in a different
    ''' order. Case-insensitivity therefore does not make them the same name, and each keeps its own
    ''' args type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub GetDJUnreadNews_XMLCompletedEventHandler(ByVal sender As Object, ByVal e As GetDJUnreadNews_XMLCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub GetDateTimeCompletedEventHandler(ByVal sender As Object, ByVal e As GetDateTimeCompletedEventArgs)
    
    ''' <summary>
    ''' GetDownloadURL and GetDownloadURL_New are distinct delegates, and the _New suffix carries
    ''' over to the args type name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub GetDownloadURLCompletedEventHandler(ByVal sender As Object, ByVal e As GetDownloadURLCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub GetDownloadURL_NewCompletedEventHandler(ByVal sender As Object, ByVal e As GetDownloadURL_NewCompletedEventArgs)
    
    ''' <summary>
    ''' GetExchConfirmationNew and GetExchConfirmationSpread are separate completion types. A screen
    ''' that shows both ordinary and spread confirmations needs a handler for each.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub GetExchConfirmationNewCompletedEventHandler(ByVal sender As Object, ByVal e As GetExchConfirmationNewCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub GetExchConfirmationSpreadCompletedEventHandler(ByVal sender As Object, ByVal e As GetExchConfirmationSpreadCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub GetFanCodeCompletedEventHandler(ByVal sender As Object, ByVal e As GetFanCodeCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub GetHeckylUnreadNews_XMLCompletedEventHandler(ByVal sender As Object, ByVal e As GetHeckylUnreadNews_XMLCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub GetIndiceValueCompletedEventHandler(ByVal sender As Object, ByVal e As GetIndiceValueCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub GetIndicesCompletedEventHandler(ByVal sender As Object, ByVal e As GetIndicesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub GetLatestScripChangesCompletedEventHandler(ByVal sender As Object, ByVal e As GetLatestScripChangesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub GetOrderWarningMessageCompletedEventHandler(ByVal sender As Object, ByVal e As GetOrderWarningMessageCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub GetScripOpenCloseNewCompletedEventHandler(ByVal sender As Object, ByVal e As GetScripOpenCloseNewCompletedEventArgs)
    
    ''' <summary>
    ''' GetSessionId and IsNewSession, further down, are separate calls with separate args types. No
    ''' ordering between them is expressed here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub GetSessionIdCompletedEventHandler(ByVal sender As Object, ByVal e As GetSessionIdCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub GetUnreadDjNewsCompletedEventHandler(ByVal sender As Object, ByVal e As GetUnreadDjNewsCompletedEventArgs)
    
    ''' <summary>
    ''' HOCallRequestNew1 is declared before HOCallRequestNew because, in ordinal order, the digit 1
    ''' sorts before the C that begins Completed. Declaration order has no effect on behaviour in
    ''' Visual Basic, so this order only keeps the list searchable.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub HOCallRequestCompletedEventHandler(ByVal sender As Object, ByVal e As HOCallRequestCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub HOCallRequestNew1CompletedEventHandler(ByVal sender As Object, ByVal e As HOCallRequestNew1CompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub HOCallRequestNewCompletedEventHandler(ByVal sender As Object, ByVal e As HOCallRequestNewCompletedEventArgs)
    
    ''' <summary>
    ''' HoCallForBcastServer and HoCallsForMobile use a lower-case o and so sort after the
    ''' HOCallRequest group. The compiler ignores that case difference, so only the rest of each
    ''' name keeps these identifiers distinct.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub HoCallForBcastServerCompletedEventHandler(ByVal sender As Object, ByVal e As HoCallForBcastServerCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub HoCallsForMobileCompletedEventHandler(ByVal sender As Object, ByVal e As HoCallsForMobileCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub IWINLoginGlobalCompletedEventHandler(ByVal sender As Object, ByVal e As IWINLoginGlobalCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub IsNewSessionCompletedEventHandler(ByVal sender As Object, ByVal e As IsNewSessionCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub IsOTPValidCompletedEventHandler(ByVal sender As Object, ByVal e As IsOTPValidCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub IsRegisteredForOTP_TradeLineCompletedEventHandler(ByVal sender As Object, ByVal e As IsRegisteredForOTP_TradeLineCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub LogOutCompletedEventHandler(ByVal sender As Object, ByVal e As LogOutCompletedEventArgs)
    
    ''' <summary>
    ''' Six login delegates follow: LoginForMobile, LoginRequest, LoginRequestNew1,
    ''' LoginRequestXMLAuthClient, LoginRequestXMLAuth and LoginRequestXML. Each has its own args
    ''' class, so a handler must be typed for whichever login call it follows.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub LoginForMobileCompletedEventHandler(ByVal sender As Object, ByVal e As LoginForMobileCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub LoginRequestCompletedEventHandler(ByVal sender As Object, ByVal e As LoginRequestCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub LoginRequestNew1CompletedEventHandler(ByVal sender As Object, ByVal e As LoginRequestNew1CompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub LoginRequestXMLAuthClientCompletedEventHandler(ByVal sender As Object, ByVal e As LoginRequestXMLAuthClientCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub LoginRequestXMLAuthCompletedEventHandler(ByVal sender As Object, ByVal e As LoginRequestXMLAuthCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub LoginRequestXMLCompletedEventHandler(ByVal sender As Object, ByVal e As LoginRequestXMLCompletedEventArgs)
    
    ''' <summary>
    ''' MappedClients, MappedClientsRequest and MappedClientsRequestNew are three separate
    ''' completion types, so they cannot share a single handler signature.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub MappedClientsCompletedEventHandler(ByVal sender As Object, ByVal e As MappedClientsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub MappedClientsRequestCompletedEventHandler(ByVal sender As Object, ByVal e As MappedClientsRequestCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub MappedClientsRequestNewCompletedEventHandler(ByVal sender As Object, ByVal e As MappedClientsRequestNewCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub MarginInfoRequestCompletedEventHandler(ByVal sender As Object, ByVal e As MarginInfoRequestCompletedEventArgs)
    
    ''' <summary>
    ''' ModifyATMO_TrailSLOrder is separate from PlaceOrderWithTrailingSL below. Modifying and
    ''' placing a trailing order report through different args classes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub ModifyATMO_TrailSLOrderCompletedEventHandler(ByVal sender As Object, ByVal e As ModifyATMO_TrailSLOrderCompletedEventArgs)
    
    ''' <summary>
    ''' The order-entry group covers OrderEntryRequest, two ForCommWithReply variants, New,
    ''' WithReplyNew and OrderEntryRquestForMobile. The last of these is spelled Rquest, so a text
    ''' search for OrderEntryRequest will not find it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub OrderEntryRequestCompletedEventHandler(ByVal sender As Object, ByVal e As OrderEntryRequestCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub OrderEntryRequestForCommWithReplyCompletedEventHandler(ByVal sender As Object, ByVal e As OrderEntryRequestForCommWithReplyCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub OrderEntryRequestForCommWithReplyNewCompletedEventHandler(ByVal sender As Object, ByVal e As OrderEntryRequestForCommWithReplyNewCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub OrderEntryRequestNewCompletedEventHandler(ByVal sender As Object, ByVal e As OrderEntryRequestNewCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub OrderEntryRequestWithReplyNewCompletedEventHandler(ByVal sender As Object, ByVal e As OrderEntryRequestWithReplyNewCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub OrderEntryRquestForMobileCompletedEventHandler(ByVal sender As Object, ByVal e As OrderEntryRquestForMobileCompletedEventArgs)
    
    ''' <summary>
    ''' OrderTimeTrace completes with plain AsyncCompletedEventArgs, so its handler receives no
    ''' returned value, only e.Error, e.Cancelled and UserState.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub OrderTimeTraceCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    ''' <summary>
    ''' The members take 0 to 5 in declaration order: Day 0, GTD 1, GTC 2, IOC 3, EOS 4 and FOK 5,
    ''' so a default-initialised OrderValidity is Day. XmlSerializer sends the member name, such as
    ''' IOC, rather than the number. An integer cast of a value is therefore meaningful only inside
    ''' this process, and it changes if the members are reordered.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://zalbevan.evrera.com/")>  _
    Public Enum OrderValidity
        
        '''<remarks/>
        Day
        
        '''<remarks/>
        GTD
        
        '''<remarks/>
        GTC
        
        '''<remarks/>
        IOC
        
        '''<remarks/>
        EOS
        
        '''<remarks/>
        FOK
    End Enum
    
    ''' <summary>
    ''' PLMsAllowed completes with plain AsyncCompletedEventArgs, so its handler receives no
    ''' returned value. This differs from SetPLM below, whose args type carries one.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub PLMsAllowedCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    ''' <summary>
    ''' PasswordChange, PasswordChangeRequest and PasswordChangeRequestNew, together with
    ''' ChangeTransPassword above, are four unrelated completion types, and each password screen's
    ''' handler must match the call it starts.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub PasswordChangeCompletedEventHandler(ByVal sender As Object, ByVal e As PasswordChangeCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub PasswordChangeRequestCompletedEventHandler(ByVal sender As Object, ByVal e As PasswordChangeRequestCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub PasswordChangeRequestNewCompletedEventHandler(ByVal sender As Object, ByVal e As PasswordChangeRequestNewCompletedEventArgs)
    
    ''' <summary>
    ''' There are nine Place delegates here, from PlaceOFSOrder to PlacePositionConvertion, and each
    ''' has its own args class. Nothing in these declarations links PlaceOTBOrderRisk to
    ''' RejectOTBOrderRisk further on, so any order between those calls is kept by their callers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub PlaceOFSOrderCompletedEventHandler(ByVal sender As Object, ByVal e As PlaceOFSOrderCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub PlaceOTBOrderCompletedEventHandler(ByVal sender As Object, ByVal e As PlaceOTBOrderCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub PlaceOTBOrderRiskCompletedEventHandler(ByVal sender As Object, ByVal e As PlaceOTBOrderRiskCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub PlaceOrderCompletedEventHandler(ByVal sender As Object, ByVal e As PlaceOrderCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub PlaceOrderNewCompletedEventHandler(ByVal sender As Object, ByVal e As PlaceOrderNewCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub PlaceOrderNewSpreadCompletedEventHandler(ByVal sender As Object, ByVal e As PlaceOrderNewSpreadCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub PlaceOrderWithTrailingSLCompletedEventHandler(ByVal sender As Object, ByVal e As PlaceOrderWithTrailingSLCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub PlaceOrdersV1CompletedEventHandler(ByVal sender As Object, ByVal e As PlaceOrdersV1CompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub PlacePositionConvertionCompletedEventHandler(ByVal sender As Object, ByVal e As PlacePositionConvertionCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub RejectOTBOrderRiskCompletedEventHandler(ByVal sender As Object, ByVal e As RejectOTBOrderRiskCompletedEventArgs)
    
    ''' <summary>
    ''' RunningAccountAuthorization and RunningAccountAuthorization_New complete with different args
    ''' types, so retype the handler when moving between them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub RunningAccountAuthorizationCompletedEventHandler(ByVal sender As Object, ByVal e As RunningAccountAuthorizationCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub RunningAccountAuthorization_NewCompletedEventHandler(ByVal sender As Object, ByVal e As RunningAccountAuthorization_NewCompletedEventArgs)
    
    ''' <summary>
    ''' SMOOrderEntryRequestWithReply and AdvanceSMOOrderEntryRequestWithReply, at the top of this
    ''' namespace, are separate types that sit apart only because of ordinal name order.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub SMOOrderEntryRequestWithReplyCompletedEventHandler(ByVal sender As Object, ByVal e As SMOOrderEntryRequestWithReplyCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub SMSSendStartStopServiceCompletedEventHandler(ByVal sender As Object, ByVal e As SMSSendStartStopServiceCompletedEventArgs)
    
    ''' <summary>
    ''' SaveErrorLogs and SaveUserSystemInfo complete with plain AsyncCompletedEventArgs. A failure
    ''' shows up only as a non-Nothing e.Error, and the handler has to inspect that property itself
    ''' to notice it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub SaveErrorLogsCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub SaveUserSystemInfoCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    ''' <summary>
    ''' The Send group covers SendCommOrderRISK, SendMsgOnLogin, SendOrder and the three
    ''' SendRISKOrders variants: plain, _ATMO and _XML. Each of the six completes with its own args
    ''' class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub SendCommOrderRISKCompletedEventHandler(ByVal sender As Object, ByVal e As SendCommOrderRISKCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub SendMsgOnLoginCompletedEventHandler(ByVal sender As Object, ByVal e As SendMsgOnLoginCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub SendOrderCompletedEventHandler(ByVal sender As Object, ByVal e As SendOrderCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub SendRISKOrdersCompletedEventHandler(ByVal sender As Object, ByVal e As SendRISKOrdersCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub SendRISKOrders_ATMOCompletedEventHandler(ByVal sender As Object, ByVal e As SendRISKOrders_ATMOCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub SendRISKOrders_XMLCompletedEventHandler(ByVal sender As Object, ByVal e As SendRISKOrders_XMLCompletedEventArgs)
    
    ''' <summary>
    ''' SetBindingRequest_New1, SetBindingRequest_New and the two SetPLMRequest delegates below
    ''' complete with plain AsyncCompletedEventArgs, while SetPLM returns a result through
    ''' SetPLMCompletedEventArgs. A caller that moves from SetPLM to a SetPLMRequest call loses that
    ''' result and can rely only on e.Error.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub SetBindingRequest_New1CompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub SetBindingRequest_NewCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub SetCampaignInfoCompletedEventHandler(ByVal sender As Object, ByVal e As SetCampaignInfoCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub SetPLMCompletedEventHandler(ByVal sender As Object, ByVal e As SetPLMCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub SetPLMRequest_New1CompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub SetPLMRequest_NewCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    ''' <summary>
    ''' SetSelectedClientCode and SetUserAction each report a result through their own args type,
    ''' unlike the plain-args Set delegates just above.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub SetSelectedClientCodeCompletedEventHandler(ByVal sender As Object, ByVal e As SetSelectedClientCodeCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub SetUserActionCompletedEventHandler(ByVal sender As Object, ByVal e As SetUserActionCompletedEventArgs)
    
    ''' <summary>
    ''' TLSecurityCheck and TLSecurityQuestion are independent completion types. Any
    ''' question-then-check sequence is kept by the code that starts the calls and waits for their
    ''' handlers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub TLSecurityCheckCompletedEventHandler(ByVal sender As Object, ByVal e As TLSecurityCheckCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub TLSecurityQuestionCompletedEventHandler(ByVal sender As Object, ByVal e As TLSecurityQuestionCompletedEventArgs)
    
    ''' <summary>
    ''' TickDataRequest and TickDataRequestforMobile here are different types from TickData and
    ''' TickDataNew in RealReports. Tick data from the two namespaces arrives with different args
    ''' classes, so each needs its own handler method.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub TickDataRequestCompletedEventHandler(ByVal sender As Object, ByVal e As TickDataRequestCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub TickDataRequestforMobileCompletedEventHandler(ByVal sender As Object, ByVal e As TickDataRequestforMobileCompletedEventArgs)
    
End Namespace
