' Declares, on a partial SOAP HTTP client class, one completion event for each remote operation,
' so callers can subscribe to the result of an asynchronous call instead of blocking on it. Each
' event has its own handler delegate type, so the arguments a subscriber receives differ per
' operation. Visual Basic lets only code inside the declaring class raise these events with
' RaiseEvent. Subscribers attach with AddHandler, or with WithEvents and Handles.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace JalriMex

    Partial Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Events are instance members, so a handler attached on one proxy object never fires for
        ''' calls made through another instance of this class.
        ''' </summary>
        Public Event AvailableMargin_NewCompleted As AvailableMargin_NewCompletedEventHandler

        Public Event FnooutStandingCompleted As FnooutStandingCompletedEventHandler

        ''' <summary>
        ''' The plain, New and New1 variants are separate events with separate delegate types, so
        ''' subscribing to one variant never delivers completions of the others.
        ''' </summary>
        Public Event FnooutStandingNewCompleted As FnooutStandingNewCompletedEventHandler

        Public Event ExerciseHistoryCompleted As ExerciseHistoryCompletedEventHandler

        Public Event GetLatestScripChangesCompleted As GetLatestScripChangesCompletedEventHandler

        ''' <summary>
        ''' If no handler is attached when this event is raised, Visual Basic's RaiseEvent does
        ''' nothing and the result goes unobserved.
        ''' </summary>
        Public Event WhatISMyIPCompleted As WhatISMyIPCompletedEventHandler

        Public Event GetCashPLSummaryCompleted As GetCashPLSummaryCompletedEventHandler

        Public Event GetCashPLSummaryNewCompleted As GetCashPLSummaryNewCompletedEventHandler

        Public Event GetCashPLSummaryNew1Completed As GetCashPLSummaryNew1CompletedEventHandler

        Public Event GetFOPLSummaryCompleted As GetFOPLSummaryCompletedEventHandler

        Public Event GetFOPLSummaryNewCompleted As GetFOPLSummaryNewCompletedEventHandler

        ''' <summary>
        ''' Several handlers can share one event. They run in the order they were added, and an
        ''' exception thrown by one stops the handlers after it.
        ''' </summary>
        Public Event OrderEntryRequestCompleted As OrderEntryRequestCompletedEventHandler

        Public Event OrderEntryRequestNewCompleted As OrderEntryRequestNewCompletedEventHandler

        Public Event OrderEntryRequestForXmittedCompleted As OrderEntryRequestForXmittedCompletedEventHandler

        Public Event HOCallRequestCompleted As HOCallRequestCompletedEventHandler

        Public Event HOCallRequestNewCompleted As HOCallRequestNewCompletedEventHandler

        Public Event HOCallRequestNew1Completed As HOCallRequestNew1CompletedEventHandler

        Public Event SetSelectedClientCodeCompleted As SetSelectedClientCodeCompletedEventHandler

        ''' <summary>
        ''' These version-check events sit side by side. Code that switches which call it makes must
        ''' also switch which event it subscribes to, or its handler will not run.
        ''' </summary>
        Public Event CheckDLLsVersionCompleted As CheckDLLsVersionCompletedEventHandler

        Public Event CheckDLLsVersion1Completed As CheckDLLsVersion1CompletedEventHandler

        Public Event CheckDLLsVersionForManagerCompleted As CheckDLLsVersionForManagerCompletedEventHandler

        Public Event CheckDLLsVersionNewCompleted As CheckDLLsVersionNewCompletedEventHandler

        Public Event CheckTradeLineMQVersionNewCompleted As CheckTradeLineMQVersionNewCompletedEventHandler

        Public Event CheckDLLsVersionForClientCompleted As CheckDLLsVersionForClientCompletedEventHandler

        Public Event CheckTradeLineMQVersionNew1Completed As CheckTradeLineMQVersionNew1CompletedEventHandler

        Public Event GetIndiceValueCompleted As GetIndiceValueCompletedEventHandler

        Public Event CheckBlockSellCompleted As CheckBlockSellCompletedEventHandler

        Public Event GetBirthDayCompleted As GetBirthDayCompletedEventHandler

        ''' <summary>
        ''' Adding an operation means adding an event here with its own delegate type, and that
        ''' delegate's signature fixes what subscribers receive.
        ''' </summary>
        Public Event CheckServiceCompleted As CheckServiceCompletedEventHandler

        Public Event GetDownloadURLCompleted As GetDownloadURLCompletedEventHandler

        Public Event GetDownloadURL_NewCompleted As GetDownloadURL_NewCompletedEventHandler

        Public Event GetDateTimeCompleted As GetDateTimeCompletedEventHandler

        Public Event BulkOrderCountCompleted As BulkOrderCountCompletedEventHandler

        Public Event getClientCategoryCompleted As getClientCategoryCompletedEventHandler

        ''' <summary>
        ''' Event names match their operations exactly, including the Rquest spelling here, so
        ''' subscribers must use each name as declared.
        ''' </summary>
        Public Event OrderEntryRquestForMobileCompleted As OrderEntryRquestForMobileCompletedEventHandler

        Public Event getNewlyAddScripCompleted As getNewlyAddScripCompletedEventHandler

        Public Event IWINLoginGlobalCompleted As IWINLoginGlobalCompletedEventHandler

        Public Event ForgotPassword_PWDResetCompleted As ForgotPassword_PWDResetCompletedEventHandler

        Public Event ForgotPassword_PWDResetNewCompleted As ForgotPassword_PWDResetNewCompletedEventHandler

        Public Event ForgotPassword_ManagerCompleted As ForgotPassword_ManagerCompletedEventHandler

        Public Event ForgotPassword_GetOwnerCodeCompleted As ForgotPassword_GetOwnerCodeCompletedEventHandler

        Public Event BAQT_LinkNewCompleted As BAQT_LinkNewCompletedEventHandler

        Public Event LoginForMobileCompleted As LoginForMobileCompletedEventHandler

        Public Event HoCallsForMobileCompleted As HoCallsForMobileCompletedEventHandler

        Public Event ValidateMobileClientCompleted As ValidateMobileClientCompletedEventHandler

        ''' <summary>
        ''' A handler attached for a one-off call stays subscribed until it is removed with
        ''' RemoveHandler. Attaching it again on every call makes later completions run it more than
        ''' once.
        ''' </summary>
        Public Event TransPasswordCompleted As TransPasswordCompletedEventHandler

        Public Event ChangeTransPasswordCompleted As ChangeTransPasswordCompletedEventHandler

        Public Event ToMakeConnectionActiveCompleted As ToMakeConnectionActiveCompletedEventHandler

        Public Event OrderEntryRequestWithReplyCompleted As OrderEntryRequestWithReplyCompletedEventHandler

        ''' <summary>
        ''' Like every event in this class, this one is Public, so any code holding the proxy can
        ''' subscribe to it.
        ''' </summary>
        Public Event OrderEntryRequestForCommWithReplyCompleted As OrderEntryRequestForCommWithReplyCompletedEventHandler
    End Class

End Namespace
