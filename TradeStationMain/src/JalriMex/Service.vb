' Holds the per-instance state of the Service SOAP client proxy: a SecuredHeader value, a private
' SendOrPostCallback field for each web operation, a flag about default credentials, and a public
' Completed event for each operation. The events are declared in the same order as the fields.
' Each field named XOperationCompleted lines up with an event named XCompleted, and that shared
' stem X is the only visible link between an operation's callback and the event its callers hear.
' Nothing here is Shared, so two Service objects keep separate callbacks, handlers and flags. Any
' Partial part of Service reads these private members directly, while outside code reaches only
' the events, through AddHandler, RemoveHandler or Handles.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace JalriMex
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://tradeservice.example/")>  _
    Partial Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Client proxy for the ServiceSoap binding, built on SoapHttpClientProtocol. The class
        ''' carries GeneratedCodeAttribute and lives under Web_References, so updating the web
        ''' reference rewrites this file and drops any edit made here. Add members in another
        ''' Partial Class file in the same namespace instead. DebuggerStepThrough makes the debugger
        ''' step over every member of this class, so breakpoints belong in the callers and in the
        ''' event handlers.
        ''' </summary>
        Private securedHeaderValueField As SecuredHeader
        
        ''' <summary>
        ''' The SendOrPostCallback fields, one per operation, are private per-instance state and
        ''' start as Nothing. SendOrPostCallback is the delegate type that
        ''' SynchronizationContext.Post runs, and the base class's InvokeAsync takes one to report
        ''' completion. That report runs on the synchronization context captured when the call
        ''' started. In a Windows Forms app this is the UI thread only if the call started there, so
        ''' handlers may touch controls directly only in that case.
        ''' </summary>
        Private PlaceOrdersV4OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for DefultScrip. The next field, DefultScrips, differs only by a final s, and
        ''' the two are separate fields, so code that wires one must spell the name exactly or it
        ''' reaches the other operation's callback.
        ''' </summary>
        Private DefultScripOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Its name stem matches DefultScripsCompleted, not DefultScripCompleted, so it pairs with
        ''' the plural event.
        ''' </summary>
        Private DefultScripsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Declared Private and without Shared, so only code inside Service, including any Partial
        ''' part, can reach it, and each proxy object holds its own copy. Subclasses of Service can
        ''' neither read it nor replace it.
        ''' </summary>
        Private RunningAccountAuthorizationOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' A SendOrPostCallback wraps a Sub that takes one Object argument, so any method stored
        ''' here must have that single-parameter shape. The Object is the state value passed in when
        ''' the callback runs.
        ''' </summary>
        Private CheckBlockSellOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Like the other callback fields, it starts as Nothing. Invoking a delegate field that is
        ''' still Nothing throws a NullReferenceException, so any code that calls through it must
        ''' assign it first.
        ''' </summary>
        Private GetBirthDayOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Not ReadOnly, so code in the class may assign it more than once. Delegates are
        ''' immutable, so a new assignment replaces the reference and never changes a delegate
        ''' another thread has already read.
        ''' </summary>
        Private GetClientDPDetailOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' RunningAccountAuthorization and RunningAccountAuthorization_New each keep their own
        ''' callback field and event. Moving a caller from one operation to the other means moving
        ''' its handler to the matching event as well, or the result goes unheard.
        ''' </summary>
        Private RunningAccountAuthorization_NewOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Separate from the LoginRequest callbacks further down; its name stem pairs it with
        ''' SendMsgOnLoginCompleted alone.
        ''' </summary>
        Private SendMsgOnLoginOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Shares no stem with GetClientProfileDetail or UpdateClientProfileDetails below, so each
        ''' profile-related name has a field of its own.
        ''' </summary>
        Private UserProfileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Distinct from GetDJUnreadNews_XML further down. The words come in a different order, so
        ''' the two names are different identifiers with different events.
        ''' </summary>
        Private GetUnreadDjNewsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Only the New form of this operation has a field here; its event is
        ''' GetScripOpenCloseNewCompleted.
        ''' </summary>
        Private GetScripOpenCloseNewOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The lowercase "for" is part of the declared name, but Visual Basic ignores case, so
        ''' EODRequestForTTOperationCompleted names this same field.
        ''' </summary>
        Private EODRequestforTTOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' TickDataRequest and TickDataRequestforMobile, on the next field, are separate members; a
        ''' name ending in forMobile does not share this field.
        ''' </summary>
        Private TickDataRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Pairs with TickDataRequestforMobileCompleted. As with EODRequestforTT, any casing of
        ''' "for" refers to this same member.
        ''' </summary>
        Private TickDataRequestforMobileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' AuthenticateSoftToken, AuthenticateMobileText, CallOTP and the OTP checks further down
        ''' each have a field of their own, so none of them shares a callback with another.
        ''' </summary>
        Private AuthenticateSoftTokenOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AuthenticateMobileTextOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Separate from IsOTPValid and IsRegisteredForOTP_TradeLine below, even though all three
        ''' names contain OTP.
        ''' </summary>
        Private CallOTPOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The Manager and Client variants, this field and the next, differ only in their last
        ''' word. A handler meant for one must use that variant's own Completed event.
        ''' </summary>
        Private Deactivate_SecureTrade_ManagerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Deactivate_SecureTrade_ClientOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' There are three PlaceOTBOrder fields in total: this plain form, the Risk form two lines
        ''' down and PlaceOTBOrderV1 later on. Each one pairs with a different event.
        ''' </summary>
        Private PlaceOTBOrderOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' PlaceOTBOrderRisk and RejectOTBOrderRisk are distinct operations with distinct
        ''' completion events. Code that starts both must listen on both to learn each outcome.
        ''' </summary>
        Private PlaceOTBOrderRiskOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RejectOTBOrderRiskOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Separate from MarginInfoRequest and AvailableMargin_New below; each margin-related name
        ''' keeps its own callback.
        ''' </summary>
        Private RecalculateAndUpdateMarginOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The spelling Convertion is part of the identifier. PlacePositionConvertionHolding, on
        ''' the next field, is a separate member with its own event.
        ''' </summary>
        Private PlacePositionConvertionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PlacePositionConvertionHoldingOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' PlaceOrdersV1 to V5, PlaceOrders_DeviceV2 and PlaceOrdersV3_Mob each have a field and an
        ''' event of their own. Changing which variant a screen calls means changing which Completed
        ''' event it listens to.
        ''' </summary>
        Private PlaceOrdersV2OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' PlaceOrdersV3 and PlaceOrdersV3_Mob are different identifiers, because the underscore
        ''' suffix is part of the name; case-insensitive matching does not merge them.
        ''' </summary>
        Private PlaceOrdersV3OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' This is the v2 form. The plain and v1 forms sit near the end of the fields, each with
        ''' its own callback. To the compiler, a lowercase v here is the same as an uppercase V.
        ''' </summary>
        Private AdvanceSMOOrderEntryRequestWithReplyv2OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Only a DeviceV2 form appears among these fields, with no plain PlaceOrders_Device. Its
        ''' event is PlaceOrders_DeviceV2Completed.
        ''' </summary>
        Private PlaceOrders_DeviceV2OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' There are three PlaceOrderWithTrailingSL fields: this v2 form, plus the plain and v1
        ''' forms near the end.
        ''' </summary>
        Private PlaceOrderWithTrailingSLv2OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The third PlaceOTBOrder field; the V1 suffix keeps it apart from PlaceOTBOrder and
        ''' PlaceOTBOrderRisk above.
        ''' </summary>
        Private PlaceOTBOrderV1OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' PlaceOrderNewV1 is separate from PlaceOrderNew and PlaceOrderNewSpread below. It uses
        ''' the singular PlaceOrder, whereas the numbered series uses the plural PlaceOrders.
        ''' </summary>
        Private PlaceOrderNewV1OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The numbered PlaceOrders fields are not declared in numeric order: V4 comes first, V2,
        ''' V3 and V5 are here, and V1 is near the end.
        ''' </summary>
        Private PlaceOrdersV5OperationCompleted As System.Threading.SendOrPostCallback
        
        Private PlaceOrdersV3_MobOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' IsNewSession, GetSessionId and EndSession each have their own callback and event. Code
        ''' that starts them in sequence gets one completion per event, and it must wait for the
        ''' right event before starting the next step.
        ''' </summary>
        Private IsNewSessionOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Held per Service object like every other field, so a second proxy object has its own
        ''' GetSessionId callback and event.
        ''' </summary>
        Private GetSessionIdOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EndSessionOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The login operations, LoginRequest, LoginRequestXML, LoginRequestXMLAuth,
        ''' LoginRequestXMLAuthClient and LoginRequestNew1, report through five separate events. A
        ''' handler on LoginRequestCompleted receives nothing from the other four.
        ''' </summary>
        Private LoginRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LoginRequestXMLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LoginRequestXMLAuthOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LoginRequestXMLAuthClientOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LoginRequestNew1OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Distinct from SetSelectedClientCode, GetClientProfileDetail and getClientCategory; each
        ''' client lookup has its own field.
        ''' </summary>
        Private GetClientCodeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Separate from EndSession above. The names share no stem, so each has its own event.
        ''' </summary>
        Private LogOutOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' PasswordChangeRequest, PasswordChangeRequestNew and PasswordChange each complete through
        ''' their own event. A screen offering more than one of them needs a handler per operation
        ''' it starts.
        ''' </summary>
        Private PasswordChangeRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PasswordChangeRequestNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PasswordChangeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetPLM, SetPLMRequest_New and SetPLMRequest_New1 are three separate fields. New and New1
        ''' differ only by the trailing digit, so any wiring must match that digit exactly.
        ''' </summary>
        Private SetPLMOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetUserActionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetPLMRequest_NewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetPLMRequest_New1OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Follows the same New and New1 pattern as the SetPLMRequest fields, and there is no plain
        ''' SetBindingRequest field.
        ''' </summary>
        Private SetBindingRequest_NewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetBindingRequest_New1OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Begins with PLMs rather than Set and is separate from the SetPLM fields above.
        ''' </summary>
        Private PLMsAllowedOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ChangeBCASTServerIP and its New form each have a field. HoCallForBcastServer further
        ''' down is a different identifier whatever its casing.
        ''' </summary>
        Private ChangeBCASTServerIPOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ChangeBCASTServerIPNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MarginInfoRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AllMarketStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TLSecurityQuestionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TLSecurityCheckOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' There are three mapped-client fields: MappedClientsRequest, its New form and the plain
        ''' MappedClients. Each pairs with a different event.
        ''' </summary>
        Private MappedClientsRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MappedClientsRequestNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MappedClientsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The first ForgotPassword field. The four suffixed forms come later, after
        ''' IWINLoginGlobal.
        ''' </summary>
        Private ForgotPasswordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UploadFileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Only the _New form of AvailableMargin has a field here.
        ''' </summary>
        Private AvailableMargin_NewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetLatestScripChangesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' WhatISMyIP is the declared capitalisation, but any casing, such as WhatIsMyIP, refers to
        ''' this same field.
        ''' </summary>
        Private WhatISMyIPOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' OrderEntryRequest, OrderEntryRequestNew, OrderEntryRquestForMobile,
        ''' OrderEntryRequestWithReplyNew and the ForCommWithReply pair are all separate fields. The
        ''' mobile one is spelled Rquest, so a text search for OrderEntryRequest does not find it.
        ''' </summary>
        Private OrderEntryRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private OrderEntryRequestNewOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' HOCallRequest, New and New1 are three fields. HoCallForBcastServer and HoCallsForMobile
        ''' are different identifiers, not case variants of these names.
        ''' </summary>
        Private HOCallRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private HOCallRequestNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private HOCallRequestNew1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private HoCallForBcastServerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SMSSendStartStopServiceOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetIndices and GetIndiceValue, a few fields apart, are different identifiers with
        ''' different events.
        ''' </summary>
        Private GetIndicesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetSelectedClientCodeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The Manager form of CheckDLLsVersion; the plain form is the next field.
        ''' Deactivate_SecureTrade and ForgotPassword have the same Manager split.
        ''' </summary>
        Private CheckDLLsVersionForManagerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckDLLsVersionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetIndiceValueOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckServiceOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetOrderWarningMessageOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveUserSystemInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetDownloadURL and GetDownloadURL_New are separated by GetClientSubscriptiondetails.
        ''' None of these fields has an initializer, so their declaration order has no effect.
        ''' </summary>
        Private GetDownloadURLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetClientSubscriptiondetailsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDownloadURL_NewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDateTimeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private BulkOrderCountOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Starts with a lowercase g, unlike most of its neighbours. Case is ignored, so
        ''' GetClientCategoryOperationCompleted would name this same field and cannot be declared
        ''' beside it.
        ''' </summary>
        Private getClientCategoryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private OrderEntryRquestForMobileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getNewlyAddScripOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Not one of the LoginRequest callbacks; its event is IWINLoginGlobalCompleted.
        ''' </summary>
        Private IWINLoginGlobalOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ForgotPassword, ForgotPassword_PWDReset, ForgotPassword_PWDResetNew,
        ''' ForgotPassword_Manager and ForgotPassword_GetOwnerCode are five separate operations. A
        ''' handler attached to one of their Completed events gets no notice from the others.
        ''' </summary>
        Private ForgotPassword_PWDResetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ForgotPassword_PWDResetNewOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' IsRegisteredForOTP_TradeLine and IsOTPValid report separately. A caller chaining a
        ''' registration check and a code check waits on two different events.
        ''' </summary>
        Private IsRegisteredForOTP_TradeLineOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IsOTPValidOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ForgotPassword_ManagerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ForgotPassword_GetOwnerCodeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveErrorLogsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private BAQT_LinkNewOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' LoginForMobile, HoCallsForMobile and ValidateMobileClient, this field and the next two,
        ''' each keep a callback apart from similarly named fields such as LoginRequest and
        ''' HOCallRequest.
        ''' </summary>
        Private LoginForMobileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private HoCallsForMobileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ValidateMobileClientOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' TransPassword and ChangeTransPassword are separate fields, and neither shares a callback
        ''' with PasswordChange or PasswordChangeRequest.
        ''' </summary>
        Private TransPasswordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ChangeTransPasswordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ToMakeConnectionActiveOperationCompleted As System.Threading.SendOrPostCallback
        
        Private OrderEntryRequestForCommWithReplyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private OrderEntryRequestForCommWithReplyNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetClientProfileDetailOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateContractTypeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateClientProfileDetailsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Separate from VerifyClientToPlaceOrder below. Both names begin with VerifyClient, but
        ''' they are different members.
        ''' </summary>
        Private VerifyClientDuplicateInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private OrderEntryRequestWithReplyNewOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The singular PlaceOrder. The plural PlaceOrders names form a different series, and
        ''' PlaceOrderNew, PlaceOrderNewSpread and the PlaceOrderWithTrailingSL forms each have
        ''' their own field.
        ''' </summary>
        Private PlaceOrderOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PlaceOrderNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PlaceOFSOrderOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PlaceOrderNewSpreadOperationCompleted As System.Threading.SendOrPostCallback
        
        Private VerifyClientToPlaceOrderOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendOrderOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' RISK is in upper case in several names here. Case is ignored, so SendCommOrderRisk would
        ''' still name this field, while PlaceOTBOrderRisk remains a different identifier.
        ''' </summary>
        Private SendCommOrderRISKOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ModifyATMO_TrailSLOrder and its _Limit form are two fields; the suffix after the last
        ''' underscore is part of the name.
        ''' </summary>
        Private ModifyATMO_TrailSLOrderOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ModifyATMO_TrailSLOrder_LimitOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' There are three SendRISKOrders fields: this _ATMO form, the plain form and the _XML
        ''' form. Each has its own Completed event.
        ''' </summary>
        Private SendRISKOrders_ATMOOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendRISKOrdersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendRISKOrders_XMLOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Differs from AdvanceSMOOrderEntryRequestWithReply only by the Advance prefix. Together
        ''' with the v1 and v2 forms, these are four separate callbacks.
        ''' </summary>
        Private SMOOrderEntryRequestWithReplyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PlaceOrdersV1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private AdvanceSMOOrderEntryRequestWithReplyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AdvanceSMOOrderEntryRequestWithReplyv1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private PlaceOrderWithTrailingSLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PlaceOrderWithTrailingSLv1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateConnectionCountOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetExchConfirmationNew and GetExchConfirmationSpread each have a field; there is no
        ''' plain GetExchConfirmation field.
        ''' </summary>
        Private GetExchConfirmationNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetExchConfirmationSpreadOperationCompleted As System.Threading.SendOrPostCallback
        
        Private OrderTimeTraceOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetCampaigns and SetCampaignInfo are a Get and Set pair by name only. GetFanCode,
        ''' between them, has a callback of its own.
        ''' </summary>
        Private GetCampaignsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetFanCodeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetCampaignInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The DJ and Heckyl news operations, and GetUnreadDjNews above them, each complete through
        ''' their own event. A news screen that polls more than one source needs a handler on each
        ''' event it uses.
        ''' </summary>
        Private GetDJUnreadNews_XMLOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The last callback field. The events that follow start again with PlaceOrdersV4, matching
        ''' the first field.
        ''' </summary>
        Private GetHeckylUnreadNews_XMLOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Private per-instance flag that starts False for every new Service object. It is not
        ''' shared between proxies, so a value reached in one instance says nothing about another.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Each Completed event is a separate event with its own handler list and its own delegate
        ''' type. A handler attached to one operation's event never hears about another operation,
        ''' even for look-alike names such as PlaceOrdersV3Completed and PlaceOrdersV3_MobCompleted.
        ''' Raising an event with no handler attached does nothing. A caller that uses the
        ''' asynchronous form of an operation sees its result only after attaching a handler with
        ''' AddHandler, or by declaring the proxy WithEvents and using a Handles clause.
        ''' </summary>
        Public Event PlaceOrdersV4Completed As PlaceOrdersV4CompletedEventHandler
        
        ''' <summary>
        ''' Outside code can only attach or detach handlers. RaiseEvent for this event compiles only
        ''' inside Service, so neither a subclass nor a caller can raise it.
        ''' </summary>
        Public Event DefultScripCompleted As DefultScripCompletedEventHandler
        
        Public Event DefultScripsCompleted As DefultScripsCompletedEventHandler
        
        ''' <summary>
        ''' Visual Basic creates a hidden private field named
        ''' RunningAccountAuthorizationCompletedEvent to hold this event's handlers. Declaring any
        ''' other member with that name in Service therefore fails to compile.
        ''' </summary>
        Public Event RunningAccountAuthorizationCompleted As RunningAccountAuthorizationCompletedEventHandler
        
        ''' <summary>
        ''' Handlers added to this event run one after another in the order they were attached. If
        ''' one throws, later handlers do not run, and the exception goes to the code executing
        ''' RaiseEvent.
        ''' </summary>
        Public Event CheckBlockSellCompleted As CheckBlockSellCompletedEventHandler
        
        ''' <summary>
        ''' Attaching the same handler twice with AddHandler makes it run twice per raise. One
        ''' RemoveHandler removes only one of those attachments.
        ''' </summary>
        Public Event GetBirthDayCompleted As GetBirthDayCompletedEventHandler
        
        ''' <summary>
        ''' The event's delegate list holds a reference to each subscribing object. A form that
        ''' attaches a handler therefore stays reachable as long as this proxy does, unless
        ''' RemoveHandler detaches it when the form closes.
        ''' </summary>
        Public Event GetClientDPDetailCompleted As GetClientDPDetailCompletedEventHandler
        
        Public Event RunningAccountAuthorization_NewCompleted As RunningAccountAuthorization_NewCompletedEventHandler
        
        Public Event SendMsgOnLoginCompleted As SendMsgOnLoginCompletedEventHandler
        
        ''' <summary>
        ''' When a WithEvents variable holding this proxy is reassigned, its Handles-clause handlers
        ''' are detached from the old object and attached to the new one; assigning Nothing detaches
        ''' them.
        ''' </summary>
        Public Event UserProfileCompleted As UserProfileCompletedEventHandler
        
        Public Event GetUnreadDjNewsCompleted As GetUnreadDjNewsCompletedEventHandler
        
        ''' <summary>
        ''' Not Shared, so its handlers belong to one Service object. Code that creates a fresh
        ''' proxy for each request must attach handlers to each new object.
        ''' </summary>
        Public Event GetScripOpenCloseNewCompleted As GetScripOpenCloseNewCompletedEventHandler
        
        Public Event EODRequestforTTCompleted As EODRequestforTTCompletedEventHandler
        
        ''' <summary>
        ''' Removing a handler that was never attached does nothing and raises no error, so cleanup
        ''' code can call RemoveHandler even when no handler was added.
        ''' </summary>
        Public Event TickDataRequestCompleted As TickDataRequestCompletedEventHandler
        
        Public Event TickDataRequestforMobileCompleted As TickDataRequestforMobileCompletedEventHandler
        
        Public Event AuthenticateSoftTokenCompleted As AuthenticateSoftTokenCompletedEventHandler
        
        Public Event AuthenticateMobileTextCompleted As AuthenticateMobileTextCompletedEventHandler
        
        Public Event CallOTPCompleted As CallOTPCompletedEventHandler
        
        Public Event Deactivate_SecureTrade_ManagerCompleted As Deactivate_SecureTrade_ManagerCompletedEventHandler
        
        Public Event Deactivate_SecureTrade_ClientCompleted As Deactivate_SecureTrade_ClientCompletedEventHandler
        
        ''' <summary>
        ''' Each Completed event here is declared with As and a named delegate type rather than a
        ''' parameter list. The handler's shape is therefore set by that delegate type and must be
        ''' changed there.
        ''' </summary>
        Public Event PlaceOTBOrderCompleted As PlaceOTBOrderCompletedEventHandler
        
        Public Event PlaceOTBOrderRiskCompleted As PlaceOTBOrderRiskCompletedEventHandler
        
        Public Event RejectOTBOrderRiskCompleted As RejectOTBOrderRiskCompletedEventHandler
        
        Public Event RecalculateAndUpdateMarginCompleted As RecalculateAndUpdateMarginCompletedEventHandler
        
        ''' <summary>
        ''' Handles clauses must spell the event name as declared, apart from case, including
        ''' Convertion; a spelling with Conversion does not compile.
        ''' </summary>
        Public Event PlacePositionConvertionCompleted As PlacePositionConvertionCompletedEventHandler
        
        Public Event PlacePositionConvertionHoldingCompleted As PlacePositionConvertionHoldingCompletedEventHandler
        
        Public Event PlaceOrdersV2Completed As PlaceOrdersV2CompletedEventHandler
        
        Public Event PlaceOrdersV3Completed As PlaceOrdersV3CompletedEventHandler
        
        Public Event AdvanceSMOOrderEntryRequestWithReplyv2Completed As AdvanceSMOOrderEntryRequestWithReplyv2CompletedEventHandler
        
        Public Event PlaceOrders_DeviceV2Completed As PlaceOrders_DeviceV2CompletedEventHandler
        
        Public Event PlaceOrderWithTrailingSLv2Completed As PlaceOrderWithTrailingSLv2CompletedEventHandler
        
        Public Event PlaceOTBOrderV1Completed As PlaceOTBOrderV1CompletedEventHandler
        
        Public Event PlaceOrderNewV1Completed As PlaceOrderNewV1CompletedEventHandler
        
        Public Event PlaceOrdersV5Completed As PlaceOrdersV5CompletedEventHandler
        
        Public Event PlaceOrdersV3_MobCompleted As PlaceOrdersV3_MobCompletedEventHandler
        
        Public Event IsNewSessionCompleted As IsNewSessionCompletedEventHandler
        
        Public Event GetSessionIdCompleted As GetSessionIdCompletedEventHandler
        
        Public Event EndSessionCompleted As EndSessionCompletedEventHandler
        
        ''' <summary>
        ''' A handler that removes itself during a raise does not stop the other handlers of that
        ''' raise. The raise works on the delegate list as it was when it began.
        ''' </summary>
        Public Event LoginRequestCompleted As LoginRequestCompletedEventHandler
        
        Public Event LoginRequestXMLCompleted As LoginRequestXMLCompletedEventHandler
        
        Public Event LoginRequestXMLAuthCompleted As LoginRequestXMLAuthCompletedEventHandler
        
        Public Event LoginRequestXMLAuthClientCompleted As LoginRequestXMLAuthClientCompletedEventHandler
        
        Public Event LoginRequestNew1Completed As LoginRequestNew1CompletedEventHandler
        
        Public Event GetClientCodeCompleted As GetClientCodeCompletedEventHandler
        
        Public Event LogOutCompleted As LogOutCompletedEventHandler
        
        Public Event PasswordChangeRequestCompleted As PasswordChangeRequestCompletedEventHandler
        
        Public Event PasswordChangeRequestNewCompleted As PasswordChangeRequestNewCompletedEventHandler
        
        Public Event PasswordChangeCompleted As PasswordChangeCompletedEventHandler
        
        Public Event SetPLMCompleted As SetPLMCompletedEventHandler
        
        Public Event SetUserActionCompleted As SetUserActionCompletedEventHandler
        
        Public Event SetPLMRequest_NewCompleted As SetPLMRequest_NewCompletedEventHandler
        
        Public Event SetPLMRequest_New1Completed As SetPLMRequest_New1CompletedEventHandler
        
        Public Event SetBindingRequest_NewCompleted As SetBindingRequest_NewCompletedEventHandler
        
        Public Event SetBindingRequest_New1Completed As SetBindingRequest_New1CompletedEventHandler
        
        Public Event PLMsAllowedCompleted As PLMsAllowedCompletedEventHandler
        
        Public Event ChangeBCASTServerIPCompleted As ChangeBCASTServerIPCompletedEventHandler
        
        Public Event ChangeBCASTServerIPNewCompleted As ChangeBCASTServerIPNewCompletedEventHandler
        
        Public Event MarginInfoRequestCompleted As MarginInfoRequestCompletedEventHandler
        
        ''' <summary>
        ''' Turning this into a Custom Event with AddHandler, RemoveHandler and RaiseEvent blocks
        ''' would change where handlers are stored. The hidden AllMarketStatusCompletedEvent field
        ''' would then no longer exist.
        ''' </summary>
        Public Event AllMarketStatusCompleted As AllMarketStatusCompletedEventHandler
        
        Public Event TLSecurityQuestionCompleted As TLSecurityQuestionCompletedEventHandler
        
        Public Event TLSecurityCheckCompleted As TLSecurityCheckCompletedEventHandler
        
        Public Event MappedClientsRequestCompleted As MappedClientsRequestCompletedEventHandler
        
        Public Event MappedClientsRequestNewCompleted As MappedClientsRequestNewCompletedEventHandler
        
        ''' <summary>
        ''' Shares the MappedClients stem with the two Request events above, but Handles
        ''' MappedClientsCompleted binds only to this plain form.
        ''' </summary>
        Public Event MappedClientsCompleted As MappedClientsCompletedEventHandler
        
        Public Event ForgotPasswordCompleted As ForgotPasswordCompletedEventHandler
        
        Public Event UploadFileCompleted As UploadFileCompletedEventHandler
        
        Public Event AvailableMargin_NewCompleted As AvailableMargin_NewCompletedEventHandler
        
        Public Event GetLatestScripChangesCompleted As GetLatestScripChangesCompletedEventHandler
        
        ''' <summary>
        ''' Any casing, such as WhatIsMyIPCompleted, reaches this event from an AddHandler statement
        ''' or a Handles clause.
        ''' </summary>
        Public Event WhatISMyIPCompleted As WhatISMyIPCompletedEventHandler
        
        Public Event OrderEntryRequestCompleted As OrderEntryRequestCompletedEventHandler
        
        Public Event OrderEntryRequestNewCompleted As OrderEntryRequestNewCompletedEventHandler
        
        Public Event HOCallRequestCompleted As HOCallRequestCompletedEventHandler
        
        Public Event HOCallRequestNewCompleted As HOCallRequestNewCompletedEventHandler
        
        Public Event HOCallRequestNew1Completed As HOCallRequestNew1CompletedEventHandler
        
        ''' <summary>
        ''' HoCallForBcastServerCompleted and HOCallRequestCompleted differ in more than case, so
        ''' case-insensitive lookup does not merge them.
        ''' </summary>
        Public Event HoCallForBcastServerCompleted As HoCallForBcastServerCompletedEventHandler
        
        Public Event SMSSendStartStopServiceCompleted As SMSSendStartStopServiceCompletedEventHandler
        
        Public Event GetIndicesCompleted As GetIndicesCompletedEventHandler
        
        Public Event SetSelectedClientCodeCompleted As SetSelectedClientCodeCompletedEventHandler
        
        Public Event CheckDLLsVersionForManagerCompleted As CheckDLLsVersionForManagerCompletedEventHandler
        
        Public Event CheckDLLsVersionCompleted As CheckDLLsVersionCompletedEventHandler
        
        Public Event GetIndiceValueCompleted As GetIndiceValueCompletedEventHandler
        
        Public Event CheckServiceCompleted As CheckServiceCompletedEventHandler
        
        Public Event GetOrderWarningMessageCompleted As GetOrderWarningMessageCompletedEventHandler
        
        Public Event SaveUserSystemInfoCompleted As SaveUserSystemInfoCompletedEventHandler
        
        Public Event GetDownloadURLCompleted As GetDownloadURLCompletedEventHandler
        
        Public Event GetClientSubscriptiondetailsCompleted As GetClientSubscriptiondetailsCompletedEventHandler
        
        ''' <summary>
        ''' The _New suffix makes this a separate event from GetDownloadURLCompleted, which is
        ''' declared two events earlier.
        ''' </summary>
        Public Event GetDownloadURL_NewCompleted As GetDownloadURL_NewCompletedEventHandler
        
        Public Event GetDateTimeCompleted As GetDateTimeCompletedEventHandler
        
        Public Event BulkOrderCountCompleted As BulkOrderCountCompletedEventHandler
        
        ''' <summary>
        ''' Visual Basic names are case-insensitive, so getClientCategoryCompleted can also be
        ''' written as GetClientCategoryCompleted. A new member whose name differs from an existing
        ''' one only in case would clash with it.
        ''' </summary>
        Public Event getClientCategoryCompleted As getClientCategoryCompletedEventHandler
        
        ''' <summary>
        ''' Spelled Rquest. A Handles clause written as OrderEntryRequestForMobileCompleted names no
        ''' member here and does not compile.
        ''' </summary>
        Public Event OrderEntryRquestForMobileCompleted As OrderEntryRquestForMobileCompletedEventHandler
        
        ''' <summary>
        ''' getNewlyAddScripCompleted follows the same rule: any spelling that differs only in case
        ''' refers to this one event.
        ''' </summary>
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
        
        Public Event HoCallsForMobileCompleted As HoCallsForMobileCompletedEventHandler
        
        Public Event ValidateMobileClientCompleted As ValidateMobileClientCompletedEventHandler
        
        Public Event TransPasswordCompleted As TransPasswordCompletedEventHandler
        
        Public Event ChangeTransPasswordCompleted As ChangeTransPasswordCompletedEventHandler
        
        Public Event ToMakeConnectionActiveCompleted As ToMakeConnectionActiveCompletedEventHandler
        
        Public Event OrderEntryRequestForCommWithReplyCompleted As OrderEntryRequestForCommWithReplyCompletedEventHandler
        
        Public Event OrderEntryRequestForCommWithReplyNewCompleted As OrderEntryRequestForCommWithReplyNewCompletedEventHandler
        
        Public Event GetClientProfileDetailCompleted As GetClientProfileDetailCompletedEventHandler
        
        Public Event UpdateContractTypeCompleted As UpdateContractTypeCompletedEventHandler
        
        Public Event UpdateClientProfileDetailsCompleted As UpdateClientProfileDetailsCompletedEventHandler
        
        Public Event VerifyClientDuplicateInfoCompleted As VerifyClientDuplicateInfoCompletedEventHandler
        
        Public Event OrderEntryRequestWithReplyNewCompleted As OrderEntryRequestWithReplyNewCompletedEventHandler
        
        ''' <summary>
        ''' The hidden backing field for this event is PlaceOrderCompletedEvent, and for
        ''' PlaceOrderNewCompleted it is PlaceOrderNewCompletedEvent. New members must avoid both
        ''' names.
        ''' </summary>
        Public Event PlaceOrderCompleted As PlaceOrderCompletedEventHandler
        
        Public Event PlaceOrderNewCompleted As PlaceOrderNewCompletedEventHandler
        
        Public Event PlaceOFSOrderCompleted As PlaceOFSOrderCompletedEventHandler
        
        Public Event PlaceOrderNewSpreadCompleted As PlaceOrderNewSpreadCompletedEventHandler
        
        Public Event VerifyClientToPlaceOrderCompleted As VerifyClientToPlaceOrderCompletedEventHandler
        
        Public Event SendOrderCompleted As SendOrderCompletedEventHandler
        
        Public Event SendCommOrderRISKCompleted As SendCommOrderRISKCompletedEventHandler
        
        Public Event ModifyATMO_TrailSLOrderCompleted As ModifyATMO_TrailSLOrderCompletedEventHandler
        
        Public Event ModifyATMO_TrailSLOrder_LimitCompleted As ModifyATMO_TrailSLOrder_LimitCompletedEventHandler
        
        Public Event SendRISKOrders_ATMOCompleted As SendRISKOrders_ATMOCompletedEventHandler
        
        ''' <summary>
        ''' Handlers here receive nothing raised on SendRISKOrders_ATMOCompleted or
        ''' SendRISKOrders_XMLCompleted, the events just before and after it.
        ''' </summary>
        Public Event SendRISKOrdersCompleted As SendRISKOrdersCompletedEventHandler
        
        Public Event SendRISKOrders_XMLCompleted As SendRISKOrders_XMLCompletedEventHandler
        
        Public Event SMOOrderEntryRequestWithReplyCompleted As SMOOrderEntryRequestWithReplyCompletedEventHandler
        
        Public Event PlaceOrdersV1Completed As PlaceOrdersV1CompletedEventHandler
        
        Public Event AdvanceSMOOrderEntryRequestWithReplyCompleted As AdvanceSMOOrderEntryRequestWithReplyCompletedEventHandler
        
        Public Event AdvanceSMOOrderEntryRequestWithReplyv1Completed As AdvanceSMOOrderEntryRequestWithReplyv1CompletedEventHandler
        
        Public Event PlaceOrderWithTrailingSLCompleted As PlaceOrderWithTrailingSLCompletedEventHandler
        
        Public Event PlaceOrderWithTrailingSLv1Completed As PlaceOrderWithTrailingSLv1CompletedEventHandler
        
        Public Event UpdateConnectionCountCompleted As UpdateConnectionCountCompletedEventHandler
        
        Public Event GetExchConfirmationNewCompleted As GetExchConfirmationNewCompletedEventHandler
        
        Public Event GetExchConfirmationSpreadCompleted As GetExchConfirmationSpreadCompletedEventHandler
        
        Public Event OrderTimeTraceCompleted As OrderTimeTraceCompletedEventHandler
        
        Public Event GetCampaignsCompleted As GetCampaignsCompletedEventHandler
        
        Public Event GetFanCodeCompleted As GetFanCodeCompletedEventHandler
        
        Public Event SetCampaignInfoCompleted As SetCampaignInfoCompletedEventHandler
        
        Public Event GetDJUnreadNews_XMLCompleted As GetDJUnreadNews_XMLCompletedEventHandler
        
        ''' <summary>
        ''' The last event. Its stem, GetHeckylUnreadNews_XML, matches the last callback field and
        ''' closes the two parallel lists.
        ''' </summary>
        Public Event GetHeckylUnreadNews_XMLCompleted As GetHeckylUnreadNews_XMLCompletedEventHandler
        
    End Class
    
End Namespace
