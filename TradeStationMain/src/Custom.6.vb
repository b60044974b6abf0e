' Declares the data shapes that the trading client exchanges with its services and with native
' message code. These cover PIN, OTP, QR and device-binding login, margin, holdings, net
' positions, market feed, charts, indices and bulk orders, along with order-detail holders and
' marshalled message structures. Most envelopes pair a head of ReqHeader or ResHeader with a body
' class, so a caller builds a request by filling body fields and reads the outcome from
' body.Status and body.Message. Several types describe the same exchange in two forms, such as a
' V1/V2 body or an _old variant with fewer fields, so sender and reader must pick the class that
' matches the payload. None of these types has behaviour: every value sits in public fields that
' calling code sets and reads.
Option Strict Off
Option Explicit On
Imports Newtonsoft.Json
Imports System.Web.Script.Serialization
Imports System.Net.Http
Imports System.Web
Imports UDPWraper.UDPFunctions
Imports UDPWraper.UC_UDP_ONOFF


Partial Public Module Custom

    ''' <summary>
    ''' Outcome of a PIN check. Status and Message report the result, and the other fields carry
    ''' charges, a token, a key and five base URLs for later calls. AttemptMPINCountLeft, DemoTrial,
    ''' PasswordChangeFlag and IsOnlyMF are declared as String, so callers compare them as text
    ''' rather than as numbers or booleans.
    ''' </summary>
    Public Class UserPinVerificationV1Resbody
        Public Status As Integer
        Public Message As String
        ''' <summary>
        ''' Date is a value type, so this field is never a null reference. If nothing sets it, it
        ''' reads as the default Date (Date.MinValue).
        ''' </summary>
        Public LastloginDate As Date
        Public PGCharges As Double
        Public CustomerType As String
        Public DirectMFCharges As Double
        Public ReferralBenefits As Double
        Public SASToken As String
        Public BaseURLZalbevanMob As String
        Public BaseURLZalbevanTrade As String
        Public BaseURLWebsocket As String
        Public BaseURLZalbevanBhau As String
        Public BaseURLZalbevanJan As String
        Public AttemptMPINCountLeft As String
        Public DemoTrial As String
        Public PasswordChangeFlag As String
        Public IsOnlyMF As String
        Public SecKey As String
    End Class
    ''' <summary>
    ''' Holds the same first nine fields as UserPinVerificationV1Resbody but none of the base URLs,
    ''' SecKey, DemoTrial, PasswordChangeFlag or IsOnlyMF. Values for those keys have no field to
    ''' land in here.
    ''' </summary>
    Public Class UserPinVerificationV1Resbody_old
        Public Status As Integer
        Public Message As String
        Public LastloginDate As Date
        Public PGCharges As Double
        Public CustomerType As String
        Public DirectMFCharges As Double
        Public ReferralBenefits As Double
        Public SASToken As String
        Public AttemptMPINCountLeft As String
    End Class

    ''' <summary>
    ''' Both members are created with New, so a freshly constructed request already has a head and
    ''' body. Callers can set req.body.Pin directly without building the body first.
    ''' </summary>
    Public Class UserPinVerificationV2Req
        Public head As New ReqHeader
        Public body As New UserPinVerificationV2Reqbody
    End Class
    ''' <summary>
    ''' Every field is String, including DOB and MobileNo. Any date or number formatting is done by
    ''' the caller before assignment.
    ''' </summary>
    Public Class UserPinVerificationV2Reqbody
        Public ClientCode As String
        Public Pin As String
        Public DeviceID As String
        Public DOB As String
        Public DeviceWithSMS As String
        Public RequestType As String
        Public PublicIP As String
        Public MobileNo As String
    End Class

    ''' <summary>
    ''' Envelope for asking about device binding. As with the other request envelopes here, head and
    ''' body are created with the instance.
    ''' </summary>
    Public Class GetDeviceBindingStatusReq
        Public head As New ReqHeader
        Public body As New GetDeviceBindingStatusReqbody
    End Class
    Public Class GetDeviceBindingStatusReqbody
        Public LoginId As String
        Public DeviceID As String
        Public APIKey As String
    End Class
    Public Class GetDeviceBindingStatusRes
        Public head As New ResHeader
        Public body As New GetDeviceBindingStatusResbody
    End Class
    ''' <summary>
    ''' IsDeviceBinded and NoOfDeviceBinded are strings. twoFA and IsTOTPEnabled are single Char
    ''' flags, and an unset Char holds ChrW(0), which differs from any printable flag character.
    ''' </summary>
    Public Class GetDeviceBindingStatusResbody
        Public Status As Integer
        Public Message As String
        Public AuthenticationType As String
        Public IsDeviceBinded As String
        Public NoOfDeviceBinded As String
        Public twoFA As Char
        Public IsTOTPEnabled As Char
    End Class

    ''' <summary>
    ''' Flat request with no head/body envelope. Code that wraps the other requests in ReqHeader
    ''' does not apply to this one.
    ''' </summary>
    Public Class GetOTPForLogin_RQ
        Public LoginId As String
        Public APIKey As String
    End Class

    ''' <summary>
    ''' Status is a String here, while the enveloped bodies in this module use Integer. A check such
    ''' as Status = "1" is a text comparison. ResendOTPCountsLeft and ResendOTPAfter are also text,
    ''' and only OTPExpiryDateTime is typed as Date.
    ''' </summary>
    Public Class GetOTPForLogin_Res
        Public Status As String
        Public Message As String
        Public AlertMessage As String
        Public ClientCode As String
        Public MobileNumber As String
        Public EmailID As String
        Public ResendOTPCountsLeft As String
        Public ResendOTPAfter As String
        Public OTPExpiryDateTime As Date
    End Class

    ''' <summary>
    ''' The body is a LoginViaOTPBodyV2 even though the envelope is named V1. The body type decides
    ''' which fields are available to fill.
    ''' </summary>
    Public Class LoginViaOTPV1_RQ
        Public head As New ReqHeader
        Public body As New LoginViaOTPBodyV2
    End Class
    ''' <summary>
    ''' Has every field of LoginViaOTPBodyV1, declared in a different order, plus SourceAppID,
    ''' DeviceName, LoginSourceName, Location and APIKey.
    ''' </summary>
    Public Class LoginViaOTPBodyV2
        Public LoginId As String
        Public OTP As String
        Public LocalIP As String
        Public HDSerialNumber As String
        Public MACAddress As String
        Public SourceAppID As String
        Public DeviceID As String
        Public DeviceName As String
        Public DOB As String
        Public MPIN As String
        Public VersionNo As String
        ''' <summary>
        ''' Byte holds 0 to 255. Under Option Strict Off, assigning an Integer compiles, but a value
        ''' such as 256 throws OverflowException at run time.
        ''' </summary>
        Public RequestNo As Byte
        Public ConnectionType As String
        Public LoginSourceName As String
        Public Location As String
        Public PublicIP As String
        Public APIKey As String
    End Class

    ''' <summary>
    ''' Field subset of LoginViaOTPBodyV2. Values copied from a V2 body drop the five fields that
    ''' exist only there.
    ''' </summary>
    Public Class LoginViaOTPBodyV1
        Public LoginId As String
        Public OTP As String
        Public LocalIP As String
        Public PublicIP As String
        Public HDSerialNumber As String
        Public MACAddress As String
        Public DeviceID As String
        Public DOB As String
        Public MPIN As String
        Public VersionNo As String
        Public RequestNo As Byte
        Public ConnectionType As String
    End Class
    ''' <summary>
    ''' Response envelope whose body is the V2 login result. head and body exist as soon as the
    ''' instance is created.
    ''' </summary>
    Public Class LoginViaOTP_Res
        Public head As New ResHeader
        Public body As New LoginViaOTPResBodyV2
    End Class
    ''' <summary>
    ''' Full login result. It carries server and last-access dates, three endpoint pairs (TCP
    ''' broadcast, UDP broadcast, interactive) with their ports, single-character account flags,
    ''' per-segment Allow* strings, charges, a key, a token and base URLs. Besides the field list of
    ''' LoginViaOTPResBody, it adds CheckSum and MobileNumber.
    ''' </summary>
    Public Class LoginViaOTPResBodyV2
        Public CheckSum As String
        Public Status As Integer
        Public ServerDt As Date       'Date
        Public ClientType As UShort
        Public LastLogin As String
        Public TCPBcastLocalIP As String
        Public TCPBcastPublicIP As String
        ''' <summary>
        ''' UShort spans 0 to 65535, the full range of a port number. A negative value cannot be
        ''' stored in it.
        ''' </summary>
        Public TCPBCastPort As UShort
        Public UDPBcastIP As String
        Public UDPBCastPort As UShort
        Public InteractiveLocalIP As String
        Public InteractivePublicIP As String
        Public InteractivePort As UShort
        Public Message As String
        Public LastPasswordModify As Date 'Date
        Public LastAccessedTime As Date 'Date
        Public CleareDt As Date
        Public VersionChanged As Byte
        Public IsPLMDefined As Char
        Public IsPLM As Char
        Public IsIDBound As Char
        Public IsIDBound2 As Char
        Public PLMsAllowed As Integer
        ''' <summary>
        ''' Byte, so only 0 to 255 fits. PLMsAllowed just above is an Integer.
        ''' </summary>
        Public BulkOrderAllowed As Byte
        Public RunningAuthorization As Char
        Public OTPCredentialID As String
        Public ClientName As String
        Public EmailId As String
        Public MobileNumber As String
        Public PasswordChangeFlag As Integer
        Public PasswordChangeMessage As String
        Public ClientCode As String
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
        Public CommodityEnabled As String
        Public DPInfoAvailable As String
        Public PGCharges As Double
        Public CustomerType As String
        Public DirectMFCharges As Double
        Public ReferralBenefits As Double
        Public SecKey As String
        Public SASToken As String
        Public BaseURLZalbevanMob As String
        Public BaseURLZalbevanTrade As String
        Public BaseURLWebsocket As String
        Public BaseURLZalbevanBhau As String
        Public BaseURLZalbevanJan As String
    End Class
    ''' <summary>
    ''' Same fields as LoginViaOTPResBodyV2 except CheckSum and MobileNumber. Code copying between
    ''' the two must skip those two fields.
    ''' </summary>
    Public Class LoginViaOTPResBody
        Public Status As Integer
        Public ServerDt As Date       'Date
        Public ClientType As UShort
        Public LastLogin As String
        Public TCPBcastLocalIP As String
        Public TCPBcastPublicIP As String
        Public TCPBCastPort As UShort
        Public UDPBcastIP As String
        Public UDPBCastPort As UShort
        Public InteractiveLocalIP As String
        Public InteractivePublicIP As String
        Public InteractivePort As UShort
        Public Message As String
        Public LastPasswordModify As Date 'Date
        Public LastAccessedTime As Date 'Date
        Public CleareDt As Date
        Public VersionChanged As Byte
        Public IsPLMDefined As Char
        Public IsPLM As Char
        Public IsIDBound As Char
        Public IsIDBound2 As Char
        Public PLMsAllowed As Integer
        Public BulkOrderAllowed As Byte
        Public RunningAuthorization As Char
        Public OTPCredentialID As String
        Public ClientName As String
        Public EmailId As String
        Public PasswordChangeFlag As Integer
        Public PasswordChangeMessage As String
        Public ClientCode As String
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
        Public CommodityEnabled As String
        Public DPInfoAvailable As String
        Public PGCharges As Double
        Public CustomerType As String
        Public DirectMFCharges As Double
        Public ReferralBenefits As Double
        Public SecKey As String
        Public SASToken As String
        Public BaseURLZalbevanMob As String
        Public BaseURLZalbevanTrade As String
        Public BaseURLWebsocket As String
        Public BaseURLZalbevanBhau As String
        Public BaseURLZalbevanJan As String
    End Class

    ''' <summary>
    ''' The body is a SetUserPinV4ReqBody, not the SetUserPinV2Reqbody declared below. Fields set on
    ''' the V2 body type are not part of this request.
    ''' </summary>
    Public Class SetUserPinV2Req
        Public head As New ReqHeader
        Public body As New SetUserPinV4ReqBody
    End Class
    ''' <summary>
    ''' Adds DeviceName, MACAddress and SourceAppID to the five fields of SetUserPinV2Reqbody.
    ''' </summary>
    Public Class SetUserPinV4ReqBody
        Public ClientCode As String
        Public Pin As String
        Public DeviceID As String
        Public DeviceName As String
        ''' <summary>
        ''' ClientType is an Integer here, while the login responses carry ClientType as UShort.
        ''' Copying a value from them widens safely.
        ''' </summary>
        Public ClientType As Integer
        Public RequestType As String
        Public MACAddress As String
        Public SourceAppID As String
    End Class
    Public Class SetUserPinV2Reqbody
        Public ClientCode As String
        Public Pin As String
        Public DeviceID As String
        Public ClientType As Integer
        Public RequestType As String 'NewRegistration or ChangePin
    End Class
    ''' <summary>
    ''' The response envelope is created with head and body already set, like the other envelopes
    ''' that use New.
    ''' </summary>
    Public Class SetUserPinRes
        Public head As New ResHeader
        Public body As New SetUserPinResbody
    End Class
    ''' <summary>
    ''' Besides the outcome and SetTime, this body returns the same five base URLs as the PIN
    ''' verification and login results.
    ''' </summary>
    Public Class SetUserPinResbody
        Public Status As Integer
        Public Message As String
        Public SetTime As Date
        Public BaseURLZalbevanMob As String
        Public BaseURLZalbevanTrade As String
        Public BaseURLWebsocket As String
        Public BaseURLZalbevanBhau As String
        Public BaseURLZalbevanJan As String
    End Class
    ''' <summary>
    ''' Only Status, Message and SetTime; none of the base URLs are present.
    ''' </summary>
    Public Class SetUserPinResbody_old
        Public Status As Integer
        Public Message As String
        Public SetTime As Date
    End Class

    ''' <summary>
    ''' Carries nothing but ClientCode, and has no head/body envelope.
    ''' </summary>
    Public Class TTExeLoginReq
        Public ClientCode As String

    End Class

    ''' <summary>
    ''' Every field is String, including Status and each rights or registration flag, so all checks
    ''' on this result are text comparisons. It groups per-segment view rights with password-change
    ''' fields.
    ''' </summary>
    Public Class TTExeLoginRes
        Public UserDescription As String
        Public Status As String
        Public Msg As String
        Public AllowNCDEX As String
        Public AllowBSEFO As String
        Public IsRegiteredForTM As String
        Public IsCommIntraAllowed As String
        Public IsRegiteredForTMDR As String
        Public IsRegiteredForTMCurr As String
        Public PassChangeFlag As String
        Public PassChangeMessage As String
        Public BSECashViewRights As String
        Public NSECashViewRights As String
        Public NSEFOViewRights As String
        Public BSEFOViewRights As String
        Public IsChangeInIndice As String
        Public IsOIClient As String
        Public Category As String
        Public MCXCommViewRights As String
        Public BSECurrViewRights As String
        Public NSECurrViewRights As String

    End Class
    ''' <summary>
    ''' Custom.ReqHeader and Custom.ResHeader name the same types that the other envelopes in this
    ''' module reference unqualified.
    ''' </summary>
    Public Class ValidateQRCodeForLoginRequestV1
        Public head As New Custom.ReqHeader
        Public body As New ValidateQRCodeForLoginRequestBody
    End Class

    ''' <summary>
    ''' The single request body serves both QR modes listed on RequestIdentity. RequestNo and
    ''' ConnectionType are the only fields not marked for static QR.
    ''' </summary>
    Public Class ValidateQRCodeForLoginRequestBody
        Public RequestIdentity As String 'StaticQR or DynamicQR
        Public ManualEntryKey As String 'For static QR
        Public LoginId As String 'For static QR
        Public OTP As String 'For static QR
        Public LocalIP As String 'For static QR
        Public PublicIP As String 'For static QR
        Public HDSerialNumber As String 'For static QR
        Public MACAddress As String 'For static QR
        Public DeviceID As String 'For static QR
        Public VersionNo As String 'For static QR
        ''' <summary>
        ''' Byte range 0 to 255 applies, as with RequestNo in the login bodies.
        ''' </summary>
        Public RequestNo As Byte
        Public ConnectionType As String
    End Class
    Public Class ValidateQRCodeForLoginResponseV1
        Public head As New Custom.ResHeader
        Public body As New ValidateQRBody
    End Class
    ''' <summary>
    ''' Mostly the same login result fields as LoginViaOTPResBodyV2, but it adds IsValidOTP and has
    ''' no CheckSum or MobileNumber. ClientType and the three ports are Integer rather than UShort,
    ''' and PLMsAllowed is a String. Copying into a UShort port under Option Strict Off throws
    ''' OverflowException for values outside 0 to 65535, for example 70000.
    ''' </summary>
    Public Class ValidateQRBody
        Public Status As Integer
        Public Message As String
        Public IsValidOTP As Boolean
        Public ServerDt As Date
        Public ClientType As Integer
        Public LastLogin As String
        Public TCPBcastLocalIP As String
        Public TCPBcastPublicIP As String
        Public TCPBCastPort As Integer
        Public UDPBcastIP As String
        Public UDPBCastPort As Integer
        Public InteractiveLocalIP As String
        Public InteractivePublicIP As String
        Public InteractivePort As Integer
        Public LastPasswordModify As Date
        Public LastAccessedTime As Date
        Public CleareDt As Date
        Public VersionChanged As Byte
        Public IsPLMDefined As Char
        Public IsPLM As Char
        Public IsIDBound As Char
        Public IsIDBound2 As Char
        Public PLMsAllowed As String
        Public BulkOrderAllowed As Byte
        Public RunningAuthorization As Char
        Public OTPCredentialID As String
        Public ClientName As String
        Public EmailId As String
        Public PasswordChangeFlag As Integer
        Public PasswordChangeMessage As String
        Public ClientCode As String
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
        Public CommodityEnabled As String
        Public DPInfoAvailable As String
        Public PGCharges As Double
        Public CustomerType As String
        Public DirectMFCharges As Double
        Public ReferralBenefits As Double
        Public SecKey As String
        Public SASToken As String
        Public BaseURLZalbevanMob As String
        Public BaseURLZalbevanTrade As String
        Public BaseURLWebsocket As String
        Public BaseURLZalbevanBhau As String
        Public BaseURLZalbevanJan As String
    End Class

    ''' <summary>
    ''' Envelope around the login result variant defined just below. head and body are constructed
    ''' with it.
    ''' </summary>
    Public Class LoginViaOTPV1_Res_withoutcookie
        Public head As New ResHeader
        Public body As New LoginViaOTPResBodyV1_withoutcookie
    End Class
    ''' <summary>
    ''' Same fields, in the same order, as LoginViaOTPResBodyV2 except that MobileNumber is absent.
    ''' </summary>
    Public Class LoginViaOTPResBodyV1_withoutcookie
        Public CheckSum As String
        Public Status As Integer
        Public ServerDt As Date       'Date
        Public ClientType As UShort
        Public LastLogin As String
        Public TCPBcastLocalIP As String
        Public TCPBcastPublicIP As String
        Public TCPBCastPort As UShort
        Public UDPBcastIP As String
        Public UDPBCastPort As UShort
        Public InteractiveLocalIP As String
        Public InteractivePublicIP As String
        Public InteractivePort As UShort
        Public Message As String
        Public LastPasswordModify As Date 'Date
        Public LastAccessedTime As Date 'Date
        Public CleareDt As Date
        Public VersionChanged As Byte
        Public IsPLMDefined As Char
        Public IsPLM As Char
        Public IsIDBound As Char
        Public IsIDBound2 As Char
        Public PLMsAllowed As Integer
        Public BulkOrderAllowed As Byte
        Public RunningAuthorization As Char
        Public OTPCredentialID As String
        Public ClientName As String
        Public EmailId As String
        Public PasswordChangeFlag As Integer
        Public PasswordChangeMessage As String
        Public ClientCode As String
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
        Public CommodityEnabled As String
        Public DPInfoAvailable As String
        Public PGCharges As Double
        Public CustomerType As String
        Public DirectMFCharges As Double
        Public ReferralBenefits As Double
        Public SecKey As String
        Public SASToken As String
        Public BaseURLZalbevanMob As String
        Public BaseURLZalbevanTrade As String
        Public BaseURLWebsocket As String
        Public BaseURLZalbevanBhau As String
        Public BaseURLZalbevanJan As String
    End Class
    ''' <summary>
    ''' Holds Status and Message at the top level and another Status and Message inside body. They
    ''' are separate fields, so readers must check whichever pair the payload actually fills.
    ''' </summary>
    Public Class MarginMF
        Public head As New ResHeader
        Public body As New mfmargindetails
        Public Status As Integer
        Public Message As String
    End Class
    ''' <summary>
    ''' Every amount is a Double, so sums and differences of these figures can carry binary
    ''' rounding. An unset amount reads as 0.
    ''' </summary>
    Public Class mfmargindetails
        Public Status As Integer
        Public Message As String
        Public BODLB As Double
        Public AdHoc As Double
        Public Receipts As Double
        Public Payments As Double
        Public MBPO As Double
        Public AvlbMargin As Double
        Public MFCollateralValue As Double
        Public MFFreeStockValue As Double
        Public MFHaircutValue As Double
        Public LiqColVal As Double
        Public LiqHaircut As Double
        Public NonLiqColVal As Double
        Public NonLiqHaircut As Double

    End Class

    ''' <summary>
    ''' In-memory description of a cash order, covering side, quantity, prices, flags and the
    ''' old-order values used when changing an order. The prefixes on the names do not always match
    ''' the declared types, so go by the type.
    ''' </summary>
    Public Class CashorderDetails
        Public sClientCode As String
        Public iRequestType As Short
        Public sBuySell As String
        Public sScripName As String
        Public lQty As Long
        ''' <summary>
        ''' Declared Long despite the d prefix, as are dExchOrderTime and lQty. Values here are
        ''' whole numbers.
        ''' </summary>
        Public dOldOrderNumber As Long
        Public lOldOrderVolume As Integer
        Public lOldTradedQty As Integer
        Public dExchOrderTime As Long
        Public sExch As String
        Public sSeries As String
        Public lDisQty As Long
        Public bAtMarket As Boolean
        Public dCurrentRate As Double
        Public dTriggerRate As Double
        Public bIOC As Boolean
        Public bGTC As Boolean
        Public bStopLoss As Boolean
        Public iScripCode As Integer
        Public AfterHours As String
        ''' <summary>
        ''' LocalOrderID is Long here but Integer in FOorderDetails. Moving an ID above
        ''' 2,147,483,647 from here into the F&amp;O type overflows.
        ''' </summary>
        Public LocalOrderID As Long
        Public IsBulkUpload As Boolean
        Public IsDuplicateOrder As Boolean
        Public bProCli As Boolean
        Public lTerminalID As Long
        Public sOrderFor As String
        Public bHasOrderTypeChange As Boolean
        Public p_sALIASCode As String
        Public SLTriggered As Boolean
        Public sUniqueOrderID As String
        Public p_dtOrderValidUpTo As Date
        Public qtylimit As Long
        Public sliceEnable As Boolean
        Public orderinprogress As Boolean
        Public duplicate As Boolean
        Public realrate As Double
        Public oldbrokerorderid As Long
        Public Trail As Double
        ''' <summary>
        ''' Typed as OrderValidity rather than a string. OrderReqBulkData, by contrast, carries
        ''' validity as the String iOrderValidity.
        ''' </summary>
        Public sOrdValidity As OrderValidity
        Public Mtfflag As Boolean

    End Class

    ''' <summary>
    ''' Derivative counterpart of CashorderDetails. It adds instrument, expiry, strike and option
    ''' type, plus the lot-based slicing fields Maxlot, Slot, SlotEntered, MarketLot and
    ''' checkslicingbylot, and names some shared fields differently (iOldOrderVolume, dLimitRate).
    ''' </summary>
    Public Class FOorderDetails
        Public sClientCode As String
        Public iRequestType As Short
        Public sBuySell As String
        Public sSymbol As String
        Public lQty As Long
        Public dOldOrderNumber As Long
        Public iOldOrderVolume As Integer
        Public iOldTradedQty As Integer
        Public lExchOrderTime As Long
        Public sExch As String
        Public sExchType As String
        Public sInstrument As String
        ''' <summary>
        ''' Held as a Long rather than a Date, so any conversion to a calendar date happens in the
        ''' code that uses it.
        ''' </summary>
        Public lExpiryDt As Long
        Public dStrikePrice As Double
        Public sOptionType As String
        Public bAtMarket As Boolean
        Public dLimitRate As Double
        Public dTriggerRate As Double
        Public bIOC As Boolean
        Public bStopLoss As Boolean
        ''' <summary>
        ''' iScripCode is Long here but Integer in CashorderDetails.
        ''' </summary>
        Public iScripCode As Long
        Public sAfterHours As String
        Public LocalOrderID As Integer
        Public IsBulkUpLoad As Boolean
        Public IsDuplicateOrder As Boolean
        Public bProCli As Boolean
        Public lTerminalID As Long
        Public p_sALIASCode As String
        Public SLTriggered As Boolean
        Public sUniqueOrderID As String
        Public sOrdProduct As String
        Public lDisQty As Long
        Public SliceEnable As Boolean
        Public Qtylimit As Long
        Public Maxlot As Integer
        Public Slot As String
        Public SlotEntered As String
        Public orderinprogress As Boolean
        Public duplicate As Boolean
        Public realrate As Double
        Public oldbrokerorderid As Long
        Public Trail As Double
        Public checkslicingbylot As Boolean
        Public MarketLot As Integer
        Public OrdValidity As OrderValidity

    End Class

    ''' <summary>
    ''' Market-feed request. Body and Head are built inline, and Head is a ReqHead, a separate type
    ''' from the ReqHeader used by the other envelopes. Outside this class the nested body type is
    ''' written ReqMarketFeedV1.ReqMarketFeedV1Body.
    ''' </summary>
    Public Class ReqMarketFeedV1
        Public Body As ReqMarketFeedV1Body = New ReqMarketFeedV1Body
        Public Head As ReqHead = New ReqHead

        Public Class ReqMarketFeedV1Body
            Public Exch As String
            Public ExchType As String
            ''' <summary>
            ''' ScripCode and LastRequestTime are strings here, while reqIntradayTicks types them as
            ''' Integer and Date.
            ''' </summary>
            Public ScripCode As String
            Public ClientLoginType As Integer
            Public LastRequestTime As String
        End Class
    End Class
    ''' <summary>
    ''' Header with its own field set (RequestCode, Key, app and OS names, LoginId). It cannot stand
    ''' in for ReqHeader.
    ''' </summary>
    Public Class ReqHead
        Public RequestCode As String
        Public Key As String
        Public AppVer As String
        Public AppName As String
        Public OsName As String
        Public LoginId As String
    End Class


    ''' <summary>
    ''' A class despite the Struct suffix, so instances are passed by reference. Body and Head are
    ''' created with it, but the list inside Body is not.
    ''' </summary>
    Public Class ResIntradayChartV2Struct
        Public Body As ResIntradayChartBody = New ResIntradayChartBody
        Public Head As RespHead = New RespHead

    End Class

    Public Class RespHead
        Public ResponseCode As String
        Public Status As Integer
        Public StatusDescription As String
    End Class

    Public Class ResIntradayChartBody
        Public CacheTime As Integer
        ''' <summary>
        ''' Not initialized, so Data is Nothing until a list is assigned. Enumerating it on a fresh
        ''' body throws NullReferenceException.
        ''' </summary>
        Public Data As List(Of ChartDataDetailsV3)
        Public Msg As String
        Public Status As Integer

    End Class

    ''' <summary>
    ''' One candle. The brackets around Date let the keyword serve as a field name, and the value is
    ''' a String, so parsing it into a Date is left to the consumer.
    ''' </summary>
    Public Class ChartDataDetailsV3
        Public Open As Double
        Public Close As Double
        Public High As Double
        Public Low As Double
        Public Volume As Long
        Public [Date] As String
    End Class
    ''' <summary>
    ''' Lowercase names with underscores, unlike the rest of this module, so a by-name mapping
    ''' matches keys spelled exactly that way. expires_on and expires_in are Integer.
    ''' </summary>
    Public Class Tokenresponse
        Public token_type As String
        Public expires_on As Integer
        Public expires_in As Integer
        Public access_token As String

    End Class
    ''' <summary>
    ''' Bulk order envelope. head and body are created with it, but the order list inside body is
    ''' not.
    ''' </summary>
    Public Class OrderRequestBulk
        Public head As New ReqHeader
        Public body As New OrderRequestBulkesBody
    End Class

    Public Class OrderRequestBulkesBody
        Public Status As Integer
        Public Message As String
        Public AppSource As String
        Public ClientCode As String
        ''' <summary>
        ''' Not initialized: calling OrderRequestData.Add on a new body throws
        ''' NullReferenceException until a List is assigned.
        ''' </summary>
        Public OrderRequestData As List(Of OrderReqBulkData)
    End Class

    ''' <summary>
    ''' One order in a bulk request. Exchange, ExchangeType and AHPlaced are single Char codes, and
    ''' AppSource is an Integer here, while the enclosing body's AppSource is a String.
    ''' </summary>
    Public Class OrderReqBulkData
        Public ClientCode As String
        Public OrderFor As String
        Public Exchange As Char
        Public ExchangeType As Char
        Public Price As Double
        Public OrderID As Long
        Public OrderType As String
        Public Qty As Long
        Public OrderDateTime As String
        Public ScripCode As Long
        Public AtMarket As Boolean
        Public RemoteOrderID As String
        Public ExchOrderID As Long
        Public DisQty As Long
        Public StopLossPrice As Double
        Public IsStopLossOrder As Boolean
        Public IOCOrder As Boolean
        Public IsIntraday As Boolean
        Public ValidTillDate As String
        Public AHPlaced As Char
        Public PublicIP As String
        Public iOrderValidity As String
        Public TradedQty As Long
        Public OrderRequesterCode As String
        Public AppSource As Integer

    End Class


    ''' <summary>
    ''' Response envelope for bulk orders. The body and its list both exist on construction.
    ''' </summary>
    Public Class OrderResponsetBulk
        Public head As New ResHeader
        Public body As New OrderResponseBulkesBody
    End Class

    Public Class OrderResponseBulkesBody
        Public Message As String
        ''' <summary>
        ''' Created empty with New, so a response with no orders can be iterated without a null
        ''' check until something sets it to Nothing.
        ''' </summary>
        Public OrderResponseData As New List(Of OrderResV2Body)
    End Class

    ''' <summary>
    ''' Download-link request. head and body are constructed with it.
    ''' </summary>
    Public Class DownloadURLReq
        Public head As New ReqHeader
        Public body As New DownloadURLReqBody
    End Class

    Public Class DownloadURLReqBody
        Public ClientCode As String
        Public ClientType As Integer
    End Class

    Public Class DownloadURLRes
        Public head As New ResHeader
        Public body As New DownloadURLResBody
    End Class
    ''' <summary>
    ''' Status is Integer, so checks are numeric; URL holds the returned link as text.
    ''' </summary>
    Public Class DownloadURLResBody
        Public URL As String
        Public Status As Integer
        Public Message As String
    End Class

    ''' <summary>
    ''' Holdings response envelope. Its body and that body's Data list are both created on
    ''' construction.
    ''' </summary>
    Public Class HoldingV7Res
        Public head As New ResHeader
        Public body As New HoldingV7ResBody
    End Class
    Public Class HoldingV7ResBody
        Public Status As Integer
        Public Message As String
        Public CacheTime As Integer
        Public Data As New List(Of HoldingRecordV7)
    End Class
    ''' <summary>
    ''' One holding row. It mixes quantity types: Quantity and MTFQty are Long, PoolQty and DPQty
    ''' are Integer, and PledgeQty, TotalQty and UnsettledQty are Double.
    ''' </summary>
    Public Class HoldingRecordV7
        ''' <summary>
        ''' Initializing a Char from a string literal compiles only because Option Strict Off allows
        ''' the implicit String-to-Char conversion, and the same applies to ExchType below.
        ''' </summary>
        Public Exch As Char = ""
        Public ExchType As Char = ""
        Public NseCode As Integer
        Public BseCode As Integer
        Public Symbol As String
        Public FullName As String
        Public Quantity As Long
        Public CurrentPrice As Double
        Public PoolQty As Integer
        Public DPQty As Integer
        Public POASigned As Char
        Public ScripMultiplier As Integer
        Public UniqueKey As String
        Public AvgRate As Double
        Public PledgeQty As Double
        Public TotalQty As Double
        Public UnsettledQty As Double
        Public Category As String
        Public MarginPledge As Double
        Public MTFPledge As Double
        Public MTFQty As Long

    End Class
    ''' <summary>
    ''' The body is a ClientCodeReqBody; HoldingReqBody below is a separate type and is not what
    ''' this request carries.
    ''' </summary>
    Public Class HoldingReq
        Public head As New ReqHeader
        Public body As New ClientCodeReqBody
    End Class

    Public Class HoldingReqBody
        Public ClientCode As String
    End Class

    ''' <summary>
    ''' Net-position envelope. head, body and both position lists inside body are created with New.
    ''' </summary>
    Public Class NetPositionDetailNetWiseV7Res
        Public head As New ResHeader
        Public body As New NetPositionNetWiseV7ResBody
    End Class

    Public Class NetPositionNetWiseV7ResBody
        Public Status As Integer
        Public Message As String
        ''' <summary>
        ''' Both lists start empty on construction, so an empty section can be iterated without a
        ''' null check. MTF positions are kept apart from NetPositionDetail.
        ''' </summary>
        Public MTFNetPositionDetail As New List(Of NetPositionDetailNetWiseV7)
        Public NetPositionDetail As New List(Of NetPositionDetailNetWiseV7)
    End Class
    ''' <summary>
    ''' One net position row. Quantities such as BuyQty, SellQty and NetQty are Integer, while
    ''' CFQty, AvgCFQty and LotSize are Double.
    ''' </summary>
    Public Class NetPositionDetailNetWiseV7
        Public MTFFLag As String
        Public Exch As Char
        Public ExchType As Char
        Public ScripCode As Integer
        Public ScripName As String
        Public BuyQty As Integer
        Public BuyAvgRate As Double
        Public BuyValue As Double
        Public SellQty As Integer
        Public SellAvgRate As Double
        Public SellValue As Double
        Public NetQty As Integer
        Public BookedPL As Double
        Public LTP As Double
        Public OrderFor As Char
        Public BodQty As Integer
        Public PreviousClose As Double
        Public MTOM As Double
        Public Multiplier As Double
        Public AvgRate As Double
        Public CFQty As Double
        Public AvgCFQty As Double
        Public LotSize As Double
        Public isPhysicalDelivery As Boolean
        Public ConvertedQty As Integer '12157 - Ref 12200
        Public PositionId As String '13361-Position Conversion
    End Class

    ''' <summary>
    ''' Envelope for the V10 layout. head and body, and both lists in body, are constructed with it.
    ''' </summary>
    Public Class NetPositionNetWiseV10Res
        Public head As New ResHeader
        Public body As New NetPositionNetWiseV10ResBody
    End Class

    ''' <summary>
    ''' Same two lists as the V7 body, declared in the opposite order.
    ''' </summary>
    Public Class NetPositionNetWiseV10ResBody
        Public Status As Integer
        Public Message As String
        Public NetPositionDetail As New List(Of NetPositionDetailNetWiseV10)
        Public MTFNetPositionDetail As New List(Of NetPositionDetailNetWiseV10)
    End Class
    ''' <summary>
    ''' Field-for-field identical to NetPositionDetailNetWiseV7, but as a distinct class, so moving
    ''' rows between the two means copying each field.
    ''' </summary>
    Public Class NetPositionDetailNetWiseV10
        Public MTFFLag As String
        Public Exch As Char
        Public ExchType As Char
        Public ScripCode As Integer
        Public ScripName As String
        Public BuyQty As Integer
        Public BuyAvgRate As Double
        Public BuyValue As Double
        Public SellQty As Integer
        Public SellAvgRate As Double
        Public SellValue As Double
        Public NetQty As Integer
        Public BookedPL As Double
        Public LTP As Double
        Public OrderFor As Char
        Public BodQty As Integer
        Public PreviousClose As Double
        Public MTOM As Double
        Public Multiplier As Double
        Public AvgRate As Double
        Public CFQty As Double
        Public AvgCFQty As Double
        Public LotSize As Double
        Public isPhysicalDelivery As Boolean
        Public ConvertedQty As Integer '12157 - Ref 12200
        Public PositionId As String '13361-Position Conversion
    End Class

    ''' <summary>
    ''' Request envelope with head and body created up front; only ClientCode needs filling.
    ''' </summary>
    Public Class NetpositionReq
        Public head As New ReqHeader
        Public body As New NetpositionReqbody
    End Class

    Public Class NetpositionReqbody
        Public ClientCode As String
    End Class


    'Marg Plus
    Public Class GetMarginPlusStatusRes
        ''' <summary>
        ''' Unlike most envelopes here, head and body have no New. Both are Nothing until assigned,
        ''' so reading res.body.Status on a fresh instance throws NullReferenceException.
        ''' </summary>
        Public head As ResHeader
        Public body As GetMarginPlusStatusResBody
    End Class

    ''' <summary>
    ''' Status and MTFOpted are separate fields, and MTFOpted is text. DeactivationInProgress is a
    ''' Boolean that defaults to False when unset.
    ''' </summary>
    Public Class GetMarginPlusStatusResBody
        Public MTFOpted As String 'YES/NO
        Public Status As Integer
        Public Message As String
        Public UpdatedDate As Date
        Public DeactivationInProgress As Boolean

    End Class


    ''' <summary>
    ''' Request to change the MTF opt-in; head and body are created with New.
    ''' </summary>
    Public Class UpdateMarginStatusReq
        Public head As New ReqHeader
        Public body As New UpdateMarginStatusReqBody
    End Class

    Public Class UpdateMarginStatusReqBody
        Public ClientCode As String
        Public MTFOpted As String 'YES/NO
    End Class


    ''' <summary>
    ''' As with GetMarginPlusStatusRes, head and body start as Nothing and must be checked before
    ''' use.
    ''' </summary>
    Public Class UpdateMarginPlusStatusRes
        Public head As ResHeader
        Public body As UpdateMarginPlusStatusBody
    End Class

    Public Class UpdateMarginPlusStatusBody
        Public Status As Integer
        Public Message As String
    End Class


    ''' <summary>
    ''' Flat request without header. ScripCode is Integer and LastRequestTime is Date, unlike the
    ''' String fields of ReqMarketFeedV1Body.
    ''' </summary>
    Public Class reqIntradayTicks
        Public Exch As String
        Public ExchType As String
        Public ScripCode As Integer
        Public LastRequestTime As Date


    End Class

    ''' <summary>
    ''' Data is a single HistoricalTickResponse object rather than a list, and it is Nothing until
    ''' assigned.
    ''' </summary>
    Public Class HistoricalIntradayResponse
        Public Message As String
        Public Status As Integer
        Public Data As HistoricalTickResponse
        Public ScripCode As Integer

    End Class

    ''' <summary>
    ''' Carries only the group name; there is no header.
    ''' </summary>
    Public Class IndicesRerquest
        Public GroupName As String
    End Class
    ''' <summary>
    ''' Data is created empty with New, so an absent list can be enumerated as zero items unless
    ''' something sets it to Nothing.
    ''' </summary>
    Public Class IndicesDetailsMain
        Public Status As Integer
        Public Message As String
        Public Data As New List(Of IndicesScripsDetails)
    End Class
    ''' <summary>
    ''' ScripCode and NseBseCode are strings here, while the net-position rows use an Integer
    ''' ScripCode. Volume is a Double.
    ''' </summary>
    Public Class IndicesScripsDetails
        Public Exch As Char
        Public ExchType As Char
        Public ScripCode As String
        Public Symbol As String
        Public ShortName As String
        Public LTP As Double
        Public PreviousClose As Double
        Public NseBseCode As String
        Public Volume As Double
    End Class


    ''' <summary>
    ''' A VB Structure uses sequential layout by default, so marshalling follows the declaration
    ''' order: header, exchange byte, exchange-type byte, trade data, order-for byte. The MarshalAs
    ''' Struct attributes embed the two nested structures inline. Reordering or retyping a field
    ''' changes the binary layout.
    ''' </summary>
    Public Structure CashExchTradeMsg
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public Exch As Byte
        Public ExchType As Byte
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.Struct)> Public TradeData As Interactive.MS_TRADE_CONFIRM
        Public OrderFor As Byte
    End Structure

    ''' <summary>
    ''' Marshalled as the header followed by a single byte, because ClientConnectionTypes is based
    ''' on Byte.
    ''' </summary>
    Public Structure ClientConnectionTypeReply
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public ConnectionType As ClientConnectionTypes
    End Structure

    ''' <summary>
    ''' The Byte base keeps the enum one byte wide inside marshalled structures. Casting a byte
    ''' other than 0 to 3 gives an unnamed enum value rather than an error.
    ''' </summary>
    Public Enum ClientConnectionTypes As Byte
        NONE = 0
        InternetLocal = 1
        InternetPublic = 2
        VSAT = 3
    End Enum

End Module
