' Plain data classes for order, login, margin, holding, charge and scrip requests and responses,
' with public fields and no methods. Most request types pair a head (ReqHeader, ReqHeader2,
' ReqHeaderOC or ReqHeaderMF) with a body class. Most response types pair a ResHeader head with a
' body carrying Status, Message and a payload. Nothing here validates or converts values, so the
' only limits on a value are its field type. Some wrappers create head and body with New and
' others leave them Nothing until assigned, so callers must check the latter before use. Types
' nested in a module can be named without the Custom prefix from the same namespace.
Partial Public Module Custom
    Partial Public Class SMOOrderResponceBodyv1
        ''' <summary>
        ''' Local order IDs are UInt16 and run from 0 to 65535. Under VB's default overflow
        ''' checking, converting 65536 into one raises OverflowException instead of wrapping to 0.
        ''' </summary>
        Public LocalOrderIDNormal As UInt16 = 0
        Public LocalOrderIDSL As UInt16 = 0
        ''' <summary>
        ''' Broker IDs are UInt32, up to 4294967295. That is wider than the local IDs, so a broker
        ''' ID cannot be copied into a local ID field without risking overflow. Each leg (Normal, SL
        ''' and, further down, Profit) keeps its own local and broker ID pair.
        ''' </summary>
        Public BrokerOrderIDNormal As UInt32 = 0
        Public BrokerOrderIDSL As UInt32 = 0
        ''' <summary>
        ''' Short is signed, so the status can hold values from -32768 to 32767, including negative
        ''' codes.
        ''' </summary>
        Public RMSStatus As Short = 0
        ''' <summary>
        ''' Time is a plain UInt32 count rather than a DateTime, unlike OrderResponce.Time. Nothing
        ''' here converts between the two.
        ''' </summary>
        Public Time As UInt32 = 0
        ''' <summary>
        ''' Prices in this class are Integer, so they cannot hold a fractional part. Code that fills
        ''' them from Double values elsewhere in the file must round or scale them, and nothing in
        ''' this class does that.
        ''' </summary>
        Public FirstOrderPrice As Integer = 0
        Public FirstOrderTriggerPrice As Integer = 0
        Public SLOrderPrice As Integer = 0
        Public SLOrderTriggerPrice As Integer = 0
        Public LocalOrderIDProfit As UInt16 = 0
        Public BrokerOrderIDProfit As UInt32 = 0
        Public ProfitPrice As Integer = 0
        Public TrailingSL As Integer = 0
        ''' <summary>
        ''' The string fields start as an empty string instead of Nothing, so calling members such
        ''' as Length on a fresh instance does not throw.
        ''' </summary>
        Public ClientCode As String = ""
        ''' <summary>
        ''' ExchOrderID is UInt64 here and in OrderResponce, but String in ModifySMOOrderReqbody,
        ''' OrderResV2Body and OrderBookV1. Moving a value between them needs an explicit conversion
        ''' such as UInt64.Parse, which throws on non-numeric or negative text.
        ''' </summary>
        Public ExchOrderID As UInt64 = 0
        Public RMSResponseCode As Integer = 0
        Public Message As String = ""
    End Class
    Public Class ModifySMOOrderReq
        ''' <summary>
        ''' This request uses ReqHeader2 rather than the ReqHeader used by the other requests. Head
        ''' and body are both created up front, so callers can set their fields straight away.
        ''' </summary>
        Public head As ReqHeader2 = New ReqHeader2, body As ModifySMOOrderReqbody = New ModifySMOOrderReqbody
    End Class

    ''' <summary>
    ''' No field has an initializer. Strings start as Nothing, numbers as 0, Booleans as False, Char
    ''' fields as Chr(0) and DateTime fields as DateTime.MinValue.
    ''' </summary>
    Public Class ModifySMOOrderReqbody
        Public ClientCode As String
        Public OrderRequesterCode As String
        Public OrderFor As String

        'Stock Information
        Public Exchange As Char
        Public ExchangeType As Char

        'Command Information
        Public Price As Double
        Public OrderID As Long
        Public OrderType As String
        Public Qty As Long
        Public OrderDateTime As DateTime
        Public ScripCode As Long
        Public AtMarket As Boolean
        Public RemoteOrderID As String
        Public ExchOrderID As String 'CHANGE IN SMOORDER BROKER DID NOT SENDING EXCHORDERID
        Public DisQty As Long
        Public StopLossPrice As Double
        Public IsStopLossOrder As Boolean
        Public IOCOrder As Boolean
        Public IsIntraday As Boolean
        ''' <summary>
        ''' If the caller never sets ValidTillDate, it stays DateTime.MinValue.
        ''' </summary>
        Public ValidTillDate As DateTime
        Public AHPlaced As Char
        Public PublicIP As String
        Public iOrderValidity As OrderValidity
        ''' <summary>
        ''' TrailingSL is Double here but Integer in SMOOrderResponceBodyv1. A fractional value set
        ''' here is lost if it is copied to that class with rounding.
        ''' </summary>
        Public TrailingSL As Double
        Public LegType As Integer
        Public TMOPartnerOrderID As Integer
        Public AppSource As Integer
        Public TradedQty As Long
        Public DeviceId As String
    End Class

    Public Class ModifySMOOrderRes
        ''' <summary>
        ''' "As New X" is shorthand for "As X = New X", so both parts exist as soon as the wrapper
        ''' is constructed.
        ''' </summary>
        Public head As New ResHeader
        Public body As New OrderResponce
    End Class
    ''' <summary>
    ''' OrderResponce is the response body of ModifySMOOrderRes. Unlike SMOOrderResponceBodyv1, it
    ''' carries a single order ID set and a DateTime Time.
    ''' </summary>
    Public Class OrderResponce
        Public ClientCode As String
        Public LocalOrderID As UInt16
        Public BrokerOrderID As UInt32
        Public ExchOrderID As UInt64
        Public ExchType As Char
        Public Exch As Char
        Public RMSResponseCode As Integer
        Public Status As Integer
        Public Message As String
        Public Time As DateTime
        Public ScripCode As Integer
    End Class
    Public Class AuthTokenReq
        ''' <summary>
        ''' The field names in this body are lowercase, unlike most classes here. Code that maps
        ''' fields by exact name sees them as they are spelled.
        ''' </summary>
        Public head As ReqHeader = New ReqHeader, body As AuthTokenReqBody = New AuthTokenReqBody
    End Class
    Public Class AuthTokenReqBody
        Public clientcode As String
        Public product As String
        Public returnurl As String
    End Class
    ''' <summary>
    ''' Neither head nor body is created, so both are Nothing until something assigns them.
    ''' </summary>
    Public Class AuthTokenResp
        Public head As AuthTokenRespHead
        Public body As AuthTokenRespBody
    End Class
    Public Class AuthTokenRespHead
        ''' <summary>
        ''' Here the header's status is a Short and responseCode is a String, unlike the shared
        ''' ResHeader used by the other responses.
        ''' </summary>
        Public responseCode As String
        Public status As Short
        Public statusdescription As String
    End Class
    Public Class AuthTokenRespBody
        Public Status As Short
        Public Message As String
        Public Token As String
    End Class
    Public Class MarketStatusRes
        Public head As ResHeader = New ResHeader, body As MarketStatusResBody = New MarketStatusResBody
    End Class

    Public Class MarketStatusResBody
        Public Status As Integer
        Public Message As String
        ''' <summary>
        ''' The list is created with the instance, so a new body reports Count 0 instead of being
        ''' Nothing. This holds until something replaces the list.
        ''' </summary>
        Public Data As New List(Of AllMarketStatusDtl)
    End Class
    ''' <summary>
    ''' Each entry holds one exchange and exchange-type pair and its open indicator, all as single
    ''' Chars.
    ''' </summary>
    Public Class AllMarketStatusDtl
        Public Exch As Char
        Public ExchType As Char
        Public ExchOpen As Char
    End Class
    Public Class LoginV2Res
        Public head As New ResHeader, body As New LoginV2ResBody
    End Class
    ''' <summary>
    ''' This body overlaps heavily with ClientLoginResponseV1 but differs in places: Status versus
    ''' Success, Message versus Msg, and BulkOrderAllowed as a Byte here versus a String there. Code
    ''' that copies between them must handle each field by hand.
    ''' </summary>
    Public Class LoginV2ResBody
        Public Status As Integer
        Public ServerDt As DateTime
        Public ClientType As UInt16 '1 - Normal , 2- Algo, 3- EQTrader
        Public LastLogin As String
        Public TCPBcastLocalIP As String
        Public TCPBcastPublicIP As String
        ''' <summary>
        ''' Ports are UInt16, which matches the 0 to 65535 range of TCP and UDP ports.
        ''' </summary>
        Public TCPBCastPort As UInt16
        Public UDPBcastIP As String
        Public UDPBCastPort As UInt16
        Public InteractiveLocalIP As String
        Public InteractivePublicIP As String
        Public InteractivePort As UInt16
        Public Message As String
        Public LastPasswordModify As DateTime
        Public LastAccessedTime As DateTime
        Public CleareDt As DateTime
        ''' <summary>
        ''' These flags are single Bytes (0 to 255) rather than Booleans, so they have to be tested
        ''' by numeric comparison.
        ''' </summary>
        Public VersionChanged As Byte
        Public IsPLMDefined As Byte
        Public IsPLM As Byte
        Public IsIDBound As Byte
        Public IsIDBound2 As Byte
        Public PLMsAllowed As Byte
        Public BulkOrderAllowed As Byte
        Public RunningAuthorization As Byte
        Public OTPCredentialID As String
        Public ClientName As String
        Public EmailId As String
        Public PasswordChangeFlag As Integer
        Public PasswordChangeMessage As String
        Public ClientCode As String
        ''' <summary>
        ''' The Allow flags are Strings, not Booleans, so callers test them by text comparison. A
        ''' flag left unset is Nothing.
        ''' </summary>
        Public AllowNseCash As String
        Public AllowNseDeriv As String
        Public AllowBseCash As String
        Public AllowMCXComm As String
        Public AllowNSEL As String
        Public AllowNSECurrency As String
        Public AllowNseMF As String
        Public AllowBseMF As String
        Public AllowMcxSx As String
        Public AllowNseComm As String
        Public AllowBseDeriv As String
        Public IsOnlyMF As String
        Public DemoTrial As String
        Public POAStatus As Char
    End Class
    Public Class OrderV2Res
        Public head As New ResHeader, body As New OrderResV2Body
    End Class
    ''' <summary>
    ''' CommonRawResp pairs an HTTP status with the raw JSON text. On a new instance StatusCode is
    ''' 0, which matches no named HttpStatusCode member (the lowest is Continue, 100), so an unset
    ''' status can be told apart from a real one.
    ''' </summary>
    Public Class CommonRawResp
        Public StatusCode As System.Net.HttpStatusCode
        Public JsonResponse As String = ""
    End Class
    Public Class OrderResV2Body
        Public ClientCode As String
        Public LocalOrderID As UInt16
        Public BrokerOrderID As UInt32
        ''' <summary>
        ''' ExchOrderID is a String in this V2 body, while OrderResponce holds it as UInt64.
        ''' </summary>
        Public ExchOrderID As String
        Public ExchType As Char
        Public Exch As Char
        Public RMSResponseCode As Integer
        Public Status As Integer
        Public Message As String
        Public Time As DateTime
        Public ScripCode As Integer
        ''' <summary>
        ''' AvlbMgn and AddReqMgn are carried only by this V2 body, not by OrderResponce.
        ''' </summary>
        Public AvlbMgn As Double
        Public AddReqMgn As Double
    End Class
    Public Class AllowTMOOptionScripreq
        Public head As ReqHeader = New ReqHeader, body As AllowTMOOptionScripreqBody = New AllowTMOOptionScripreqBody
    End Class
    ''' <summary>
    ''' Every field here is a String, including ScripCode, which is Integer in most other classes. A
    ''' numeric code must be turned into text before it is assigned.
    ''' </summary>
    Public Class AllowTMOOptionScripreqBody
        Public Exch As String
        Public ExchType As String
        Public ScripCode As String
    End Class
    Public Class AllowTMOOptionScripRes
        Public head As ResHeader = New ResHeader, body As AllowTMOOptionScripResBody = New AllowTMOOptionScripResBody
    End Class
    ''' <summary>
    ''' status and message are lowercase here, unlike the Status and Message of the other bodies.
    ''' </summary>
    Public Class AllowTMOOptionScripResBody
        Public MaxStrike As Double
        Public MinStrike As Double
        Public LtpPercent As Double
        Public status As Integer
        Public message As String
    End Class
    Public Class GetSMOScripsHTMLReq
        Public head As ReqHeader = New ReqHeader, body As GetSMOScripsHTMLReqBody = New GetSMOScripsHTMLReqBody
    End Class
    Public Class GetSMOScripsHTMLReqBody
        Public Exch As String
        Public ExchType As String
    End Class
    Public Class GetSMOScripsHTMLRes
        ''' <summary>
        ''' The head is created with New but the body is not, so body stays Nothing until it is
        ''' assigned.
        ''' </summary>
        Public head As New ResHeader, body As GetSMOScripsHTMLResBody
    End Class
    Public Class GetSMOScripsHTMLResBody
        Public HTMLLink As String
        Public Message As String
        Public Status As Integer
    End Class
    Public Class GetScripWiseDPHoldingReq
        Public head As ReqHeader = New ReqHeader, body As GetScripWiseDPHoldingBody = New GetScripWiseDPHoldingBody
    End Class
    Public Class GetScripWiseDPHoldingBody
        Public ClientCode As String
        ''' <summary>
        ''' Quantity is a Double in this body, while the PostDataToCDSL detail entries use Long
        ''' quantities.
        ''' </summary>
        Public Quantity As Double
        Public Exch As String
        Public ExchType As String
        Public ScripCode As Integer
        Public IPaddress As String
        Public SourceApp As String
    End Class
    ''' <summary>
    ''' Pledgedetails has no head and body wrapper; it is a flat holder of three strings.
    ''' </summary>
    Public Class Pledgedetails
        Public ClientCode As String
        Public SessionID As String
        Public AppSource As String
    End Class
    Public Class GetScripWiseDPHoldingRes
        Public head As New ResHeader, body As New GetScripWiseDPHoldingResBody
    End Class
    ''' <summary>
    ''' This body has exactly the same fields as PostDataToCDSLResBody, but the two are separate
    ''' types. Neither can be assigned to the other, so copying needs field-by-field code.
    ''' </summary>
    Public Class GetScripWiseDPHoldingResBody
        Public Status As Integer
        Public Message As String
        Public DPId As Integer
        Public ReqId As String
        Public ReqType As Char
        Public ReqIdentifier As Char
        Public ReturnURL As String
        Public PostURL As String
        Public Version As String
        Public TransDtls As String
    End Class
    Public Class GenerateBOPinReq
        Public head As ReqHeader = New ReqHeader, body As GenerateBOPinReqBody = New GenerateBOPinReqBody
    End Class
    Public Class GenerateBOPinReqBody
        Public ClientCode As String
        Public ReqFlag As String
    End Class
    Public Class GenerateBOPinRes
        Public head As New ResHeader, body As New GenerateBOPinResBody
    End Class
    ''' <summary>
    ''' Status is a String here, unlike the Integer Status of the other response bodies, and ReqId
    ''' is an Integer while ResId is a String.
    ''' </summary>
    Public Class GenerateBOPinResBody
        Public ReqId As Integer
        Public ResId As String
        Public Status As String
        Public ErrorCode As String
        Public ResTime As String
        Public Message As String
    End Class
    Public Class DPHoldingReq
        ''' <summary>
        ''' DPHoldingReq and MarginRequest both reuse ClientCodeReqBody for their body, so one
        ''' change to that class affects both requests.
        ''' </summary>
        Public head As ReqHeader = New ReqHeader, body As ClientCodeReqBody = New ClientCodeReqBody
    End Class
    ''' <summary>
    ''' ClientCodeReqBody, ClientCodeReqBody1 and ClientCodeReq_Body each hold ClientCode, but they
    ''' are distinct types and not interchangeable. Only ClientCodeReq_Body adds SlotNumber.
    ''' </summary>
    Public Class ClientCodeReqBody
        Public ClientCode As String
    End Class
    Public Class DPHoldingRes
        Public head As New ResHeader, body As New DPHoldingResBody
    End Class
    Public Class DPHoldingResBody
        Public Status As Integer
        Public Message As String
        ''' <summary>
        ''' Data starts as an empty list. NoOfTimeTrans is held as text, so a count read from it
        ''' needs parsing.
        ''' </summary>
        Public Data As New List(Of DPHoldingRecord)
        Public NoOfTimeTrans As String
    End Class
    Public Class DPHoldingRecord
        Public ScripName As String
        Public ISIN As String
        ''' <summary>
        ''' The holding quantities are Integer, capped at 2147483647, while Rate is a Double.
        ''' </summary>
        Public PayinQty As Integer
        Public MarginQty As Integer
        Public Rate As Double
        Public Category As String
    End Class
    Public Class PostDataToCDSLReq
        Public head As ReqHeader = New ReqHeader, body As PostDataToCDSLReqBody = New PostDataToCDSLReqBody
    End Class
    Public Class PostDataToCDSLReqBody
        Public ClientCode As String
        Public ReqType As Char
        Public IPaddress As String
        Public SourceApp As String
        ''' <summary>
        ''' The detail list is created empty. Each entry pairs an ISIN with a Long quantity, so one
        ''' request can carry several holdings.
        ''' </summary>
        Public ReturnURLDataReqdtls As New List(Of GetReturnURLDataReqBodydtls)
    End Class
    Public Class GetReturnURLDataReqBodydtls
        Public ISIN As String
        Public Quantity As Long
    End Class
    Public Class PostDataToCDSLRes
        Public head As New ResHeader, body As New PostDataToCDSLResBody
    End Class
    Public Class PostDataToCDSLResBody
        Public Status As Integer
        Public Message As String
        Public DPId As Integer
        Public ReqId As String
        Public ReqType As Char
        Public ReqIdentifier As Char
        Public ReturnURL As String
        Public PostURL As String
        Public Version As String
        Public TransDtls As String
    End Class
    Public Class MarginRequest
        Public head As ReqHeader = New ReqHeader, body As ClientCodeReqBody = New ClientCodeReqBody
    End Class
    Public Class MarginV4Res
        Public head As New ResHeader, body As New MarginV4ResBody
    End Class
    Public Class MarginV4ResBody
        Public Status As Integer
        Public Message As String
        Public ClientCode As String
        ''' <summary>
        ''' Both margin lists are created empty with the instance, so a body with no entries reports
        ''' Count 0 for each.
        ''' </summary>
        Public EquityMargin As New List(Of MarginInfoDetailsV4)
        Public MFMargin As New List(Of MFMarginDetailsV4)
        Public TimeStamp As DateTime
    End Class
    Public Class MarginInfoDetailsV4
        ''' <summary>
        ''' The explicit "= 0" initializers match the default a Double field already gets, so
        ''' removing them changes nothing.
        ''' </summary>
        Public BODLB As Double = 0
        Public Receipts As Double = 0
        Public Payments As Double = 0
        Public sellOpenPos As Double = 0
        Public OpenPosition As Double = 0
        Public MBPO As Double = 0
        Public PDHV As Double = 0
        Public GHV As Double = 0
        Public THV As Double = 0
        Public AdHoc As Double = 0
        Public UndeliveredTradeVal As Double = 0
        Public OptionsM2MLoss As Double = 0
        Public GHVPer As Double = 0
        Public EquityAvailableMargin As Double = 0
    End Class

    Public Class MFMarginDetailsV4
        Public BODLB As Double = 0
        Public Receipts As Double = 0
        Public Payments As Double = 0
        Public MBPO As Double = 0
        Public AdHoc As Double = 0
        Public MFAvailableMargin As Double = 0
    End Class
    Public Class OrdPreMarReq
        Public head As ReqHeader = New ReqHeader, body As OrdPreMarReqbody = New OrdPreMarReqbody
    End Class
    Public Class OrdPreMarReqbody
        Public OrderRequestorCode As String
        Public Exch As String
        Public ExchType As String
        Public ClientCode As String
        Public ScripCode As Integer
        ''' <summary>
        ''' PlaceModifyCancel, TransactionType and AtMarket are Strings, while ProductType and
        ''' MTFFlag are single Chars. Each must be assigned in the matching form.
        ''' </summary>
        Public PlaceModifyCancel As String
        Public TransactionType As String
        Public AtMarket As String
        Public LimitRate As Double
        Public Volume As Long
        Public OldTradedQty As Long
        Public ProductType As Char
        Public ExchOrderId As String
        Public MTFFlag As Char
    End Class
    Public Class OrdPreMarginCalculationV2Res
        Public head As New ResHeader, body As New OrdPreMarginCalculationV2ResBody
    End Class
    Public Class OrdPreMarginCalculationV2ResBody
        Public Status As Integer
        Public Message As String
        Public ReqMargin As Double
        Public AvlbMargin As Double
        Public AvlbMarginCash As Double
    End Class
    Public Class GetClientTokenReq
        Public head As ReqHeader = New ReqHeader, body As GetClientTokenReqBody = New GetClientTokenReqBody
    End Class
    Public Class GetClientTokenReqBody
        Public ClientCode As String
    End Class
    Public Class GetClientTokenRes
        Public head As New ResHeader, body As New GetClientTokenResBody
    End Class
    Public Class GetClientTokenResBody
        Public Status As Integer
        Public Message As String
        Public Token As String
    End Class
    ''' <summary>
    ''' SquareOffALL has no head and body wrapper. It keeps the same facts in mixed forms: scripcode
    ''' as a String beside iScripCode as Int32, and exchtype beside sExch. Both copies must be set
    ''' consistently.
    ''' </summary>
    Public Class SquareOffALL
        Public exchtype As String
        Public scripcode As String
        Public clientcode As String
        Public iRequestType As Int16
        Public sBuySell As String
        Public sScripName As String
        ''' <summary>
        ''' lQty and lDisQty are Int64, but lOldOrderVolume and lOldTradedQty are Int32. A value
        ''' above 2147483647 copied from lQty into either would overflow.
        ''' </summary>
        Public lQty As Int64
        Public dOldOrderNumber As Int64
        Public lOldOrderVolume As Int32
        Public lOldTradedQty As Int32
        ''' <summary>
        ''' dExchOrderTime and dOldOrderNumber are Int64 numbers, not DateTime or String.
        ''' </summary>
        Public dExchOrderTime As Int64
        Public sExch As String
        Public sSeries As String
        Public lDisQty As Int64
        Public bAtMarket As Boolean
        Public dCurrentRate As Double
        Public dTriggerRate As Double
        Public bIOC As Boolean
        Public bGTC As Boolean
        Public bStopLoss As Boolean
        Public iScripCode As Int32
        Public AfterHours As String
        Public LocalOrderID As Int64
        Public IsBulkUpload As Boolean
        Public IsDuplicateOrder As Boolean
        Public bProCli As Boolean
        Public lTerminalID As Int64
        Public sOrderFor As String
        Public bHasOrderTypeChange As Boolean
        Public p_sALIASCode As String
        Public SLTriggered As Boolean
        Public sUniqueOrderID As String
        ''' <summary>
        ''' VB's Date type is the same as DateTime, so this field defaults to DateTime.MinValue.
        ''' </summary>
        Public p_dtOrderValidUpTo As Date
    End Class
    Public Class GetClientSiteReq
        Public head As ReqHeader = New ReqHeader, body As GetClientSiteReqBody = New GetClientSiteReqBody
    End Class
    Public Class GetClientSiteReqBody
        ''' <summary>
        ''' ClientCode is a list that starts empty, so one request can name several client codes.
        ''' </summary>
        Public ClientCode As New List(Of String)
    End Class
    Public Class GetClientSiteRes
        ''' <summary>
        ''' Neither head nor body is created here, so both are Nothing until assigned. The body's
        ''' lstClientSite list, however, is created together with the body.
        ''' </summary>
        Public head As ResHeader, body As GetClientSiteBody
    End Class
    Public Class GetClientSiteBody
        Public lstClientSite As New List(Of ClientSite)
        Public Status As Integer
        Public Message As String
    End Class
    Public Class ClientSite
        Public ClientCode As String
        Public Site As String
    End Class
    Public Class ClientLoginResponseV1
        'LoginPWD Response
        Public Success As Integer
        Public ServerDt As DateTime
        Public LastLogin As String
        Public TCPBcastLocalIP As String
        Public TCPBcastPublicIP As String
        Public TCPBCastPort As UInt16
        Public UDPBcastIP As String
        Public UDPBCastPort As UInt16
        Public InteractiveLocalIP As String
        Public InteractivePublicIP As String
        Public InteractivePort As UInt16
        Public ClientType As UInt16 '1 - Normal , 2- Algo, 3- EQTrader
        Public Msg As String
        Public LastPasswordModify As DateTime
        Public LastAccessedTime As DateTime
        Public CleareDt As DateTime
        Public VersionChanged As Byte
        Public IsPLMDefined As Byte
        Public IsPLM As Byte
        Public IsIDBound As Byte
        Public IsIDBound2 As Byte
        Public PLMsAllowed As Byte
        'Bracket Order if allowed or not allowed
        Public BulkOrderAllowed As String
        Public RunningAuthorization As Byte
        Public OTPCredentialID As String
        Public ClientName As String
        Public EmailId As String
        Public PasswordChangeFlag As Integer
        Public PasswordChangeMessage As String
        Public ClientCode As String
        Public AllowNseCash As String
        Public AllowNseDeriv As String
        Public AllowBseCash As String
        ''' <summary>
        ''' DaysSinceLastAccess and BranchID are Integers and start at 0 when unset.
        ''' </summary>
        Public DaysSinceLastAccess As Integer
        Public BranchID As Integer
        Public UserInfo As String
        Public UserInfoND As String
        Public BcastLocalIP As String
        Public BcastPublicIP As String
        Public BcastUDPIP As String
        Public UserInfoBC As String
        Public O2IdUserId As Integer
        Public O2IdStaticPin As String
        Public BankName As String
        Public BankDPId As Integer
        Public AllowBulkOrder As String
        Public CredentialId As String 'New credential
        Public AllowMCXComm As String
        Public AllowNSEL As String
        Public AllowNSECurrency As String
        Public UserInfoMCXComm As String
        Public UserInfoNSECurrency As String
        Public AllowNseMF As String
        Public AllowBseMF As String
        Public ConsentForMobile As String
        Public IsRegistered As String
        Public Product As String
        Public RoleId As Integer
        Public Description As String 'Use for notificaion message
        Public AllowMcxSx As String
        Public AllowNseComm As String
        Public IsOTPMandatory As String
        Public IsTMAllowed As String
        Public IsTMAllowedForDR As String
        Public IsTMAllowedForCurr As String
        Public IsCommIntraAllowed As String
        Public IsVTDAllowed As String
        Public AllowBseDeriv As String
        Public DemoTrial As String
        Public IsOnlyMF As String
        Public IsClientActive As String
        Public POAStatus As Char
        Public PGCharges As Double
        Public CustomerType As String
        Public DirectMFCharges As Double
        Public ReferralBenefits As Double
    End Class
    ''' <summary>
    ''' ReqHeaderOC is a separate header made of four lowercase string fields. In this file only
    ''' OtherChargesReq uses it.
    ''' </summary>
    Public Class ReqHeaderOC
        Public clientIP As String
        Public appVersion As String
        Public appName As String
        Public osName As String
    End Class
    Public Class OtherChargesReq
        Public head As ReqHeaderOC = New ReqHeaderOC, body As OtherChargesReqBody = New OtherChargesReqBody
    End Class
    Public Class OtherChargesReqBody
        Public ClientCode As String
        Public segment As String
        Public product As String
        Public mode As String
        Public quantity As Long
        Public buyPrice As Double
        Public sellPrice As Double
        Public location As String
        Public Plan As String
        Public ScripCode As Integer
        Public Exchange As String
    End Class
    ''' <summary>
    ''' OtherChargesRes has no ResHeader. Its data list is not created, so it stays Nothing until
    ''' assigned, and callers must check it before iterating.
    ''' </summary>
    Public Class OtherChargesRes
        Public StatusCode As Integer
        Public StatusMessage As String
        Public data As List(Of OtherChargesResdata)
    End Class
    Public Class OtherChargesResdata
        ''' <summary>
        ''' Each charge component and TotalCharges is a separate Double. No class here computes one
        ''' from the others.
        ''' </summary>
        Public Turnover As Double
        Public Brokerage As Double
        Public STT As Double
        Public ExhangeTrnxCharge As Double
        Public ClearingCharges As Double
        Public StampDuty As Double
        Public GST As Double
        Public SEBICharges As Double
        Public TotalCharges As Double
    End Class
    ''' <summary>
    ''' ScipDetailReqV2 is a flat request without a head and body wrapper.
    ''' </summary>
    Public Class ScipDetailReqV2
        Public Exch As String
        Public ExchType As String
        Public ScripCode As Integer
    End Class
    Public Class FoScripDetailV4
        Public Status As Integer
        Public Message As String
        Public ExpiryDate As DateTime
        ''' <summary>
        ''' CPType and Series start as an empty string. TtoT starts as Chr(0), because Nothing
        ''' assigned to a Char is the zero character, the same as its default.
        ''' </summary>
        Public CPType As String = ""
        Public StrikeRate As Double
        Public StrikeRatediff As Double
        Public Series As String = ""
        Public TtoT As Char = Nothing
        Public MktLot As Integer
        Public TickSize As Double
        Public Multiplier As Double
        Public DisplayUnitMessage As String
        Public Description As String
        Public ShortCode As String
        Public SurveillanceIndicator As Integer
    End Class
    Public Class GetVTTOrderReq
        Public head As ReqHeader = New ReqHeader, body As GetVTTOrderReqBody = New GetVTTOrderReqBody
    End Class
    Public Class GetVTTOrderReqBody
        Public ClientCode As String 'ReqHeader.ClientCode
    End Class
    Public Class GetVTTOrderRes
        Public head As ResHeader = New ResHeader, body As GetVTTOrderResBody = New GetVTTOrderResBody
    End Class
    Public Class GetVTTOrderResBody
        Public Status As Integer
        Public Message As String
        Public ClientCode As String
        ''' <summary>
        ''' VTTOrderData starts as an empty list.
        ''' </summary>
        Public VTTOrderData As New List(Of VTTOrderDataList)
    End Class
    Public Class VTTOrderDataList
        Public VTTOrderId As String
        Public Exch As Char
        Public ExchType As Char
        Public ScripCode As Integer
        Public Symbol As String
        Public InitialLimitPrice As Double
        Public StopLossLimitPrice As Double
        Public InitialTriggerPrice As Double
        Public StopLossTriggerPrice As Double
        Public ProfitLimitPrice As Double
        ''' <summary>
        ''' ProfitTriggerPrice is a String while the other trigger and limit prices are Double, so
        ''' it needs parsing before any arithmetic.
        ''' </summary>
        Public ProfitTriggerPrice As String
        ''' <summary>
        ''' These Char flags start as Chr(0), so an unset flag differs from any printable status
        ''' character.
        ''' </summary>
        Public IsInitialTriggered As Char = Nothing
        Public IsSLTrigrered As Char = Nothing
        Public IsProfitTrigrered As Char = Nothing
        Public BuySell As String
        Public MatchingCondition As String
        Public Quantity As Integer
        Public InitialStatus As Char = Nothing
        Public SLStatus As Char = Nothing
        Public ProfitStatus As Char = Nothing
        Public CreatedOn As DateTime
        Public InitialTriggerTime As DateTime
        Public SLTriggerTime As DateTime
        Public ProfitTriggerTime As DateTime
        ''' <summary>
        ''' The status strings start as an empty string, while the other String fields in this class
        ''' start as Nothing.
        ''' </summary>
        Public InitialOrderStatus As String = ""
        Public SLOrderStatus As String = ""
        Public ProfitOrderStatus As String = ""
    End Class
    Public Class ClientCodeReq
        Public head As ReqHeader = New ReqHeader, body As ClientCodeReqBody1 = New ClientCodeReqBody1
    End Class
    ''' <summary>
    ''' ClientCodeReqMF uses ReqHeaderMF instead of ReqHeader but the same ClientCodeReqBody1 body
    ''' as ClientCodeReq.
    ''' </summary>
    Public Class ClientCodeReqMF
        Public head As ReqHeaderMF = New ReqHeaderMF, body As ClientCodeReqBody1 = New ClientCodeReqBody1
    End Class
    ''' <summary>
    ''' Every field in ReqHeaderMF is a String, including AppSource, which is an Integer in
    ''' ModifySMOOrderReqbody.
    ''' </summary>
    Public Class ReqHeaderMF
        Public requestCode As String
        Public key As String
        Public appVer As String
        Public appName As String
        Public osName As String
        Public AppSource As String
    End Class
    Public Class ClientCodeReqBody1
        Public ClientCode As String
    End Class
    Public Class OrderBookV1Res
        Public head As New ResHeader, body As New OrderBookMainNewV1
    End Class
    Public Class OrderBookMainNewV1
        Public Status As Integer
        Public Message As String
        ''' <summary>
        ''' OrderBookDetail starts as an empty list.
        ''' </summary>
        Public OrderBookDetail As New List(Of OrderBookV1)
    End Class
    Public Class OrderBookV1
        Public RequestType As Char '2
        ''' <summary>
        ''' BrokerOrderId is a signed Integer here but UInt32 elsewhere. A broker ID above
        ''' 2147483647 would overflow when converted into this field.
        ''' </summary>
        Public BrokerOrderId As Integer
        Public BrokerOrderTime As DateTime '22 7
        Public Exch As Char '29 10
        Public ExchType As Char '30 11
        Public ScripCode As Integer
        Public ScripName As String '81 12
        Public BuySell As Char
        Public Qty As Integer
        Public Rate As Double '20
        Public AtMarket As Char '13
        Public WithSL As Char '14
        Public SLTriggerRate As Double '24
        Public SLTriggered As Char '26
        Public ExchOrderID As String '31 16
        Public ExchOrderTime As DateTime '32 17
        Public OrderStatus As String '38 18
        Public AfterHours As Char '15
        Public AHProcess As Char '66 20
        Public OldorderQty As Integer '21
        Public TradedQty As Integer
        Public PendingQty As Integer
        Public OrderRequesterCode As String
        Public DisClosedQty As Integer
        Public TerminalId As Integer '68
        Public DelvIntra As Char '46
        Public OrderValidity As Integer
        ''' <summary>
        ''' OrderValidUpto is text here, while the other classes hold validity dates as DateTime.
        ''' </summary>
        Public OrderValidUpto As String '98
        Public Reason As String
        ''' <summary>
        ''' The SMO rates are Double here but Integer in SMOOrderResponceBodyv1.
        ''' </summary>
        Public SMOSLLimitRate As Double
        Public SMOSLTriggerRate As Double
        Public SMOProfitRate As Double
        Public SMOTrailingSL As Double
    End Class
    Public Class ClientCode_Req
        Public head As ReqHeader = New ReqHeader, body As ClientCodeReq_Body = New ClientCodeReq_Body
    End Class
    Public Class ClientCodeReq_Body
        Public ClientCode As String
        Public SlotNumber As Integer
    End Class
    ''' <summary>
    ''' Head and body are not created, so both are Nothing until assigned. SlotNumber sits beside
    ''' them at the top level rather than inside the body.
    ''' </summary>
    Public Class GetAllSegmentsTradeHoldingResponse
        Public head As ResHeader
        Public SlotNumber As Integer
        Public body As GetAllSegmentsTradeHoldingReponseBody
    End Class
    Public Class GetAllSegmentsTradeHoldingReponseBody
        Public Status As Integer
        Public Message As String
        ''' <summary>
        ''' Data is not created with the body and stays Nothing until assigned.
        ''' </summary>
        Public Data As List(Of TradeHoldingData)
    End Class
    Public Class TradeHoldingData
        Public clientCode As String 'clientCode
        Public Exch As Char
        Public ExchType As Char
        ''' <summary>
        ''' ScripCode, Qty, OrgQty and PendingQty are Strings, while PoolQty, DPQty and similar
        ''' quantities are Integer. Any sum across them needs parsing first.
        ''' </summary>
        Public ScripCode As String
        Public BuySell As Char
        Public Qty As String
        Public Rate As Double
        Public OrgQty As String
        Public PendingQty As String
        Public ExchangeOrderID As String
        Public ExchangeTradeID As String
        Public ExchangeTradeTime As String
        Public TradeType As String
        Public delvIntra As String '"CNC"
        Public UniqueKey As String
        Public FullName As String
        Public PoolQty As Integer
        Public DPQty As Integer
        Public Status As Integer
        Public POAflag As String
        ''' <summary>
        ''' These fields are Decimal while Rate is Double, so arithmetic that mixes them needs an
        ''' explicit conversion.
        ''' </summary>
        Public ScripMultiplier As Decimal
        Public BODAvgRate As Decimal
        Public PledgeQty As Integer
        Public UnsettledQty As Integer
        Public Category As Char
        Public MarginPledge As Integer
        Public MTFPledge As Integer
        Public IntraQty As Integer
        Public AvgRate As Decimal
        Public MTFQty As Decimal
        Public HaveHolding As String
    End Class
    Public Class UserPinVerificationV1Req
        ''' <summary>
        ''' The body is the longer device-aware class, not UserPinVerificationV1Reqbody, so fields
        ''' such as DeviceName and SourceAppID can be sent.
        ''' </summary>
        Public head As ReqHeader = New ReqHeader, body As UserPinVerificationWithClientCodeGetTokenReqReqbodyV1 = New UserPinVerificationWithClientCodeGetTokenReqReqbodyV1
    End Class
    Public Class UserPinVerificationWithClientCodeGetTokenReqReqbodyV1
        Public ClientCode As String
        Public Pin As String
        Public DeviceID As String
        Public DeviceName As String
        Public DeviceWithSMS As String
        Public RequestType As String
        Public PublicIP As String
        Public MobileNo As String
        Public LoginSourceName As String
        Public Location As String
        Public MACAddress As String
        Public APIKey As String
        Public SourceAppID As String
    End Class
    ''' <summary>
    ''' This class holds a subset of the fields above, and no wrapper in this file uses it.
    ''' </summary>
    Public Class UserPinVerificationV1Reqbody
        Public ClientCode As String
        Public Pin As String
        Public DeviceID As String
        Public DeviceWithSMS As String
        Public RequestType As String
        Public PublicIP As String
        Public MobileNo As String
        Public APIKey As String
    End Class
    Public Class UserPinVerificationV1Res
        ''' <summary>
        ''' Head and body are both created with New, so a fresh response never has either set to
        ''' Nothing.
        ''' </summary>
        Public head As New ResHeader, body As New UserPinVerificationV1Resbody
    End Class
End Module
