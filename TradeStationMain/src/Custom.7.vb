' Declares the binary message vocabulary used by this program. MessageCodes numbers every message
' kind, the MSG_HEADER variants carry a length and that code, and each request, response or
' broadcast structure starts with a header field ahead of its payload; MarshalAs Struct inlines
' that header. Layout is fixed for marshalling: structures default to sequential layout, some
' narrow alignment with Pack 1 or 2, and ByValArray fields give download-style replies a constant
' size whatever their record count. Header layout, field order and enum values must therefore stay
' in step with whatever reads or writes these bytes.
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports System.Web.Services.Protocols
Imports System.Web.Script.Serialization
Imports System.Math
Imports Newtonsoft.Json

Partial Public Module Custom


    ''' <summary>
    ''' Pack 2 caps alignment at two bytes, so the fields sit back to back on even offsets. This is
    ''' the element type of PrevDayTickDataResponse.Data, so any change here changes the size of all
    ''' 100 slots there.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2)>
    Public Structure Tick_Data
        Public Token As UInteger
        Public TickDt As Date
        Public LastRate As UInteger
        Public LastQty As UInteger
        Public LastTime As UInteger
        Public TotalQty As UInteger
        Public ATP As UInteger
        Public High As UInteger
        Public Low As UInteger
    End Structure


    ''' <summary>
    ''' Stored as a two-byte Short. The values are sparse (1, 2, 5, 8 to 11), so a raw value such as
    ''' 3 still converts to this type but matches no named member.
    ''' </summary>
    Public Enum MarketStatusType As Short
        NormalMarket = 1
        SpecialMarket = 2
        PostCloseMarket = 5
        AuctionBuyInMarket = 8
        AuctionSellInMarket = 9
        TradingBuyInMarket = 10
        TradingSellInMarket = 11
    End Enum


    ''' <summary>
    ''' With no Pack setting the header takes bytes 0 to 3 and Exch and ExchType take 4 and 5. Token
    ''' is then aligned to offset 8, leaving two padding bytes, and Rate sits at 12, for 16 bytes in
    ''' all.
    ''' </summary>
    Public Structure Week52_Bcast
        <MarshalAsAttribute(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public Exch As Byte
        Public ExchType As Byte
        Public Token As UInteger
        Public Rate As UInteger
    End Structure


    Public Structure Previous_Tick_Data
        Public ScripCode As UInteger
        Public ChartDate As Date
        Public OpenRate As UInteger
        Public PreviousClose As UInteger
        Public ForDay As UShort
        Public NoOfRecords As Short
    End Structure

    ''' <summary>
    ''' Has the same shape as RequestMBPInfo and the first four fields of Week52_Bcast, so only the
    ''' header's MsgCd tells these messages apart.
    ''' </summary>
    Public Structure OI_ScripChangeRequest
        <MarshalAsAttribute(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public Exch As Byte
        Public ExchType As Byte
        Public ScripCode As UInteger
    End Structure

    ''' <summary>
    ''' Offsets under Pack 2: header 0, Exch 4, ExchType 5, RecordCount 6, LstUpdateTime 8, for 12
    ''' bytes in all.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2)>
    Public Structure FullMarketAnalyser
        <MarshalAsAttribute(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public Exch As Byte
        Public ExchType As Byte
        Public RecordCount As Short
        Public LstUpdateTime As Integer
    End Structure

    ''' <summary>
    ''' Six bytes: the four-byte header followed by a two-byte count, with no padding under Pack 2.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2)>
    Public Structure FullTick
        <MarshalAsAttribute(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public RecordCount As Short
    End Structure

    Public Structure EODResponse
        Public Token As UInteger
        Public TradeDt As Date
        Public Open As UInteger
        Public Close As UInteger
        Public High As UInteger
        Public Low As UInteger
        Public Qty As UInteger
    End Structure


    'New Msg format for Packed Data with new header
    Public Structure MSG_HEADER3
        ''' <summary>
        ''' With no Pack setting, NoOfRecords is aligned to four bytes, so two padding bytes follow
        ''' the two-byte MsgCd and the header marshals as 12 bytes (4 + 2 + 2 + 4), not 10.
        ''' </summary>
        Dim MsgLen As UInteger 'Entire Message Length
        Dim MsgCd As MessageCodes   'Message Code
        Dim NoOfRecords As UInteger   'No of Records in Packet Data
    End Structure


    'Tick by tick QUOTE data
    <StructLayout(LayoutKind.Sequential, Pack:=2)>
    Public Structure FullTickData
        ''' <summary>
        ''' Pack 2 gives these offsets: Exch 0, ExchType 1, Token 2, LastRate 6, LastQty 10,
        ''' TotalQty 18, High 26, Low 30, OpenRate 34, PClose 38, AvgRate 42, Time 46, BidQty 48,
        ''' BidRate 56, OffQty 60, OffRate 68, TBidQ 72, TOffQ 80, for 88 bytes in all. Without
        ''' Pack, Token would move to 4 and the eight-byte Long fields to multiples of 8, shifting
        ''' every field after ExchType.
        ''' </summary>
        Dim Exch As Byte
        Dim ExchType As Byte
        Dim Token As UInteger
        Dim LastRate As Integer
        Dim LastQty As Long
        Dim TotalQty As Long
        Dim High As Integer
        Dim Low As Integer
        Dim OpenRate As Integer
        Dim PClose As Integer
        Dim AvgRate As Integer
        ''' <summary>
        ''' The only two-byte field here; it ends at 47, so BidQty starts at 48 with no gap.
        ''' </summary>
        Dim Time As UShort
        Dim BidQty As Long
        Dim BidRate As Integer
        Dim OffQty As Long
        Dim OffRate As Integer
        Dim TBidQ As Long
        Dim TOffQ As Long
    End Structure

    Public Structure DateWiseDataResponse
        <MarshalAsAttribute(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public DataLen As UInteger
    End Structure


    ''' <summary>
    ''' A member without an explicit value takes the previous member's value plus one, in
    ''' declaration order. Inserting a member inside such a run therefore renumbers every member
    ''' after it up to the next explicit value. Visual Basic also accepts two members with the same
    ''' value without complaint.
    ''' </summary>
    Public Enum MessageCodes As UShort
        'TradeStationClient
        LoginRequest = 1
        ''' <summary>
        ''' Counting on from LoginRequest = 1 gives LoginResponse 2, ScripDetailRequest 3, and so on
        ''' down to MW_F 24 and Indices 25.
        ''' </summary>
        LoginResponse
        ScripDetailRequest
        ScripDetailResponse
        ScripMasterRequest
        ScripMasterResponse
        OC_Mcast
        LargeDataRequest
        LargeDataResponse
        MUDTRequest                  'MKTUpd
        MUDTResponse
        OPDTRequest                  'OPNUpd
        OPDTResponse
        HLDTRequest                  'HighLowUpd
        HLDTResponse
        ECDTRequest
        ECDTResponse
        EMDTRequest
        EMDTResponse
        HCDTRequest
        HCDTResponse
        AMDTRequest
        AMDTResponse
        MW_F              ' Complete Touchline from Multifeed Transaction to clientr with Quote
        Indices
        ''' <summary>
        ''' These two jump to 125 and 225. Request_MBP_Information then restarts the count at 26, so
        ''' BidOffer is 27, TickDataRequest 28 and TickDataResponse 29.
        ''' </summary>
        Indices_AddRequest = 125
        Indices_RemoveRequest = 225
        Request_MBP_Information = 26
        BidOffer
        TickDataRequest
        TickDataResponse
        ''' <summary>
        ''' Set explicitly to 31, so no member here takes 30. The run continues with
        ''' Low52WeekResponse 32, DtWise52WeekRequest 33 and DtWise52WeekResponse 34, and ExchGenMsg
        ''' restates 35, the value it would have taken anyway.
        ''' </summary>
        High52WeekResponse = 31
        Low52WeekResponse
        DtWise52WeekRequest
        DtWise52WeekResponse
        ExchGenMsg = 35
        OI_ScripChangeRequest
        OI_ScripChangeResponse
        PasswordChangeRequest
        PasswordChangeResponse
        MarginInfoRequest
        MarginInfoResponse
        HoldingRequest
        HoldingResponse
        NSECashStatusRequest
        NSECashStatusResponse
        OrdersReportRequest
        OrdersReportResponse
        TradesReportRequest
        TradesReportResponse
        BSECashStatusRequest
        BSECashStatusResponse
        NSEFnoStatusRequest
        NSEFnoStatusResponse
        MappedClientsRequest
        MappedClientsResponse
        BSETouchLine
        DefaultGroupRequest
        GroupHeaderMasterResponse
        GroupMasterResponse
        GroupDetailsResponse
        LogOffRequest
        LogOffResponse
        ExeDownload
        LogRequest
        LogResponse
        WebLinksRequest
        WebLinkResponse
        ''' <summary>
        ''' Counting on from ExchGenMsg 35 gives EODRequest 68 and EODResponse 69, and the run ends
        ''' at HOCallResponse 85.
        ''' </summary>
        EODRequest
        EODResponse
        Week52High_Bcast
        Week52Low_Bcast
        StartAnalyzerBcast
        StopAnalyzerBcast
        TopTradedRequest
        TopTraded_Bcast
        TopGainerRequest
        TopGainer_Bcast
        TopLoserRequest
        TopLoser_Bcast
        SingleTradedQtyRequest
        SingleTradedQty_Bcast
        SingleTradedValRequest
        SingleTradedVal_Bcast
        HOCallRequest
        HOCallResponse
        ''' <summary>
        ''' DowNewsRequest is 1084 and DowNewsResponse 1085. LoginRequest2 then restarts at 86,
        ''' picking up right after HOCallResponse, so declaration order here does not follow numeric
        ''' order.
        ''' </summary>
        DowNewsRequest = 1084
        DowNewsResponse
        LoginRequest2 = 86
        LoginResponse2
        TickDataNext
        ExeDownloadReq
        ExeDownloadTCPRes
        ExeDownloadNext
        RemoveScripFromBcast
        ZeroTerminalRequest
        ZeroTerminalResponse
        OrderPrepForExchCancelRequest
        OrderPrepForExchCancelResponse
        ''' <summary>
        ''' GeneralError is 97, TradelineClientConnect 98 and OrderError 99. DPR then jumps to 104,
        ''' which falls right after OrderPlaceSentToExch 103 in the order code range below.
        ''' </summary>
        GeneralError
        TradelineClientConnect
        OrderError
        DPR = 104
        MarketStatus = 177


        '------------------------------------------------------------------------
        ' TradeLine Client Feed ID
        '------------------------------------------------------------------------
        MW_BO1 = 300
        ''' <summary>
        ''' Counts on from MW_BO1 = 300, giving 301, 302 and 303.
        ''' </summary>
        ClientConnectionType
        InvalidSession
        BO1_COM

        ''' <summary>
        ''' The run here goes from 200 up to ActivityLog2Response at 209, and BunchBcastData is set
        ''' to 210. A new member added after ActivityLog2Response would take 210 as well and share
        ''' it with BunchBcastData.
        ''' </summary>
        ActivityLogResponse = 200
        SetPLMOnRequest     ' KeyCode User,Term1,Trader1 To AT
        SetBindingOnRequest
        SetPLMOffRequest
        SetBindingOffRequest
        KilledByExch
        StartStopAutoOrders
        OrderDataNext
        TradeDataNext
        ActivityLog2Response


        '------------------------------------------------------------------------
        ' Bunch Bcast msgs
        '------------------------------------------------------------------------
        BunchBcastData = 210

        '------------------------------------------------------------------------
        ' Commands to Dealer Server
        '------------------------------------------------------------------------
        OrderPlaceRequest = 100
        ''' <summary>
        ''' Each action's request code steps by ten from 100, and each later stage adds one. For a
        ''' modify, the request is 110, received 111, RMS 112 and sent to the exchange 113; the same
        ''' holds for place from 100, cancel from 120 and the ExPl codes from 130, 140 and 150.
        ''' </summary>
        OrderModifyRequest = 110
        OrderCancelRequest = 120
        OrderExPlPlaceRequest = 130
        OrderExPlModifyRequest = 140
        OrderExPlCancelRequest = 150
        '------------------------------------------------------------------------
        ' Commands Received
        '------------------------------------------------------------------------
        OrderPlaceRecvBy5p = 101
        OrderModifyRecvBy5p = 111
        OrderCancelRecvBy5p = 121
        OrderExPlPlaceRecvBy5p = 131
        OrderExPlModifyRecvBy5p = 141
        OrderExPlCancelRecvBy5p = 151
        '------------------------------------------------------------------------
        ' Commands Received by Rms
        '------------------------------------------------------------------------
        OrderPlaceRMSLatest = 10201
        OrderPlaceRMS = 102
        OrderCancelRMSLatest = 12201
        OrderModifyRMSLatest = 11201
        OrderModifyRMS = 112
        OrderCancelRMS = 122
        OrderExPlPlaceRMS = 132
        OrderExPlModifyRMS = 142
        OrderExPlCancelRMS = 152
        '------------------------------------------------------------------------
        ' Commands Sent to Exchange
        '------------------------------------------------------------------------
        OrderPlaceSentToExch = 103
        OrderModifySentToExch = 113
        OrderCancelSentToExch = 123
        OrderExPlPlaceSentToExch = 133
        OrderExPlModifySentToExch = 143
        OrderExPlCancelSentToExch = 153
        RemoveMarketDepth = 500

        'Response from Exchange
        OrderPlaceRecvByExch = 2001
        OrderModifyRecvByExch = 2041
        OrderCancelRecvByExch = 2071
        OrderExPlPlaceRecvByExch = 4001
        OrderExPlCancelRecvByExch = 4009

        OrderPlaceExchRejectLatest = 22311
        OrderPlaceExchConfCommodity = 2171 'For MCX Order Confirmation
        OrderModifyExchConfCommodity = 2172 'For MCX Mod Confirm
        OrderCancelExchConfCommodity = 2173 'For MCX Order Cancel
        OrderModifyExchRejectLatest = 20421
        OrderCancelExchRejectLatest = 20721

        OrderPlaceExchConf = 2073
        OrderModifyExchConf = 2074
        OrderCancelExchConf = 2075
        OrderExPlPlaceExchConf = 4002
        OrderExPlModifyExchConf = 4007
        OrderExPlCancelExchConf = 4010

        OrderPlaceExchReject = 2231
        OrderModifyExchReject = 2042
        OrderCancelExchReject = 2072
        OrderExchFreeze = 2170

        TradeStopLossTriggred = 2212
        TradeConf = 2222
        Ctrl_SENT2EXCH = 31000
        Ctrl_IMLConnected = 31001
        Ctrl_IMLDisConnected = 31002
        Ctrl_NSEOrderCH2EC = 31003
        Ctrl_BSEOrderCH2EC = 31004
        ''' <summary>
        ''' The underlying UShort holds values up to 65535. HeartBeat at 31008 is the largest
        ''' member, so every code fits in two bytes.
        ''' </summary>
        HeartBeat = 31008
        ExchangestatusReponseMCX = 18182 'MCX otificationfor orderconfirmatio in the month of feb 2012
        NewsRequest = 1086
        NewsResponse = 1087

        '-------------------------
        '4.52-nov2016
        '-------------------------
        SP_ORDER_CONFIRMATION = 2124
        SP_ORDER_ERROR = 2154
        SP_ORDER_CXL_REJ_OUT = 2127
        SP_ORDER_CXL_CONFIRMATION = 2130
        SP_ORDER_MOD_REJ_OUT = 2133
        SP_ORDER_MOD_CON_OUT = 2136
        '------------------------------------
        ' OFS Messages
        ' -----------------------------------
        OFS_PlaceOrderResponse = 7015
        OFS_ModifyOrderResponse = 7016
        OFS_CancelOrderResponse = 7017

        OrderAdd_Response_OTB = 7115
        OrderMod_Response_OTB = 7116
        OrderCancel_Response_OTB = 7117
    End Enum


    ''' <summary>
    ''' Four bytes with no padding: a two-byte length and then the two-byte code. Every structure
    ''' here that embeds it with MarshalAs Struct begins with these four bytes.
    ''' </summary>
    Public Structure MSG_HEADER
        ''' <summary>
        ''' A signed Short, so it cannot hold a length above 32767.
        ''' </summary>
        Dim MsgLen As Short 'Entire Message Length
        Dim MsgCd As MessageCodes   'Message Code
    End Structure


    ''' <summary>
    ''' Eight bytes with no padding: a four-byte length, the two-byte code and a two-byte record
    ''' count.
    ''' </summary>
    Public Structure MSG_HEADER2
        Dim MsgLen As Integer 'Entire Message Length
        Dim MsgCd As MessageCodes   'Message Code
        Dim NoOfRecords As Short
    End Structure


    Public Enum ExchangeEnum As Byte
        ''' <summary>
        ''' Zero is also the default of an unset Byte field, so a structure whose exchange is never
        ''' set carries All.
        ''' </summary>
        All = 0
        NSE = 1
        BSE = 2
    End Enum

    Public Enum ExchangeTypeEnum As Byte
        All = 0
        Cash = 1
        FO = 2
    End Enum

    Public Enum ErrorCodes As UShort
        Login = 1
        Database
        InvalidSegment
    End Enum


    Public Structure LatestScripChange
        Dim ScripCode As Integer
        Dim TradeForTrade As Byte
        Dim WireCat As Byte
        Dim AllowedInMaster As Byte
    End Structure

    ''' <summary>
    ''' The U1 markers keep each enum to exactly one byte, so the request marshals as 6 bytes: a
    ''' 4-byte header plus two single bytes.
    ''' </summary>
    Public Structure ScripMasterRequest
        <MarshalAsAttribute(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        <MarshalAsAttribute(UnmanagedType.U1)> Public Exchange As ExchangeEnum
        <MarshalAsAttribute(UnmanagedType.U1)> Public ExchangeType As ExchangeTypeEnum
    End Structure


    Public Structure RequestMBPInfo
        <MarshalAsAttribute(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public Exch As Byte
        Public ExchType As Byte
        Public ScripCode As UInteger
    End Structure

    Public Structure RequestEOD
        <MarshalAsAttribute(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public ScripCode As UInteger
        Public DayFrom As Date
        Public DayTo As Date
        Public Exch As Byte
        Public ExchType As Byte
    End Structure

    Public Structure ScripDetailRequest
        <MarshalAsAttribute(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER 'ScripDetailRequest
        Public NoOfScrips As Short 'No Of Scrips
        ''' <summary>
        ''' The marshalled form always holds 100 elements, whatever NoOfScrips says, so the array
        ''' must be allocated with 100 elements before the structure is marshalled. Each element is
        ''' 8 bytes: two single bytes, two padding bytes, then the UInteger aligned to offset 4.
        ''' </summary>
        <MarshalAsAttribute(UnmanagedType.ByValArray, SizeConst:=100)> Public ScripMktDetails() As IndividualScripDetailsReq 'Individual Scrip Detail
        Public DownloadComplete As Byte
    End Structure


    Public Structure ScripDetailResponse
        <MarshalAsAttribute(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        <MarshalAsAttribute(UnmanagedType.Struct)> Public ScripData As ScripDetails
    End Structure

    Public Structure CurrExchTradeMsg
        <MarshalAsAttribute(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public Exch As Byte
        Public ExchType As Byte
        ''' <summary>
        ''' The trade payload follows the header and the two exchange bytes, so its starting offset
        ''' depends on the payload structure's own alignment.
        ''' </summary>
        <MarshalAsAttribute(UnmanagedType.Struct)> Public TradeData As TRADE_CONFIRM_CURR
    End Structure

    Public Structure FnoExchTradeMsg
        <MarshalAsAttribute(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public Exch As Byte
        Public ExchType As Byte
        <MarshalAsAttribute(UnmanagedType.Struct)> Public TradeData As InteractiveFNO.MS_TRADE_CONFIRM_FNO
    End Structure


    Public Structure FnoExchTradeMsgComm
        <MarshalAsAttribute(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public Exch As Byte
        Public ExchType As Byte
        <MarshalAsAttribute(UnmanagedType.Struct)> Public TradeData As InteractiveFNO.MS_TRADE_CONFIRM_FNO_Comm
    End Structure

    Public Structure ExeDownload
        <MarshalAsAttribute(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
    End Structure

    ''' <summary>
    ''' Eight bytes with no padding: a 4-byte ID, a 2-byte count and two single bytes.
    ''' </summary>
    Public Structure GetExchConfirmation
        Public BrokerOrderID As UInteger
        Public iRequestCount As UShort
        Public Exch As Byte
        Public ExchType As Byte
    End Structure

    ''' <summary>
    ''' Because a single byte is followed by a UInteger, default alignment puts three padding bytes
    ''' after ExchType and places BrokerOrderID at offset 4.
    ''' </summary>
    Public Structure OERemark
        Public ExchType As Byte          'To String in Decode
        Public BrokerOrderID As UInteger
        Public ScripCode As UInteger
        Public TerminalID As UShort
        Public OrderRequestorNo As UShort
    End Structure


    Public Enum OrderValidity As Short
        ''' <summary>
        ''' Day = 0 is the value of any OrderValidity field left unset.
        ''' </summary>
        Day = 0
        GTD = 1
        GTC = 2
        IOC = 3
        EOS = 4
        VTD = 5
        FOK = 6
    End Enum


    Public Structure DPR_Bcast
        <MarshalAsAttribute(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public Exch As Byte
        Public ExchType As Byte
        Public Token As UInteger
        ''' <summary>
        ''' Under default alignment Token sits at 8, after two padding bytes that follow ExchType;
        ''' UpperLimit then sits at 12 and LowerLimit at 16.
        ''' </summary>
        Public UpperLimit As UInteger
        Public LowerLimit As UInteger
    End Structure


    'Indices MW_Request
    Public Structure IndividualIndicesReq
        Public Token As UInteger
    End Structure

    Public Structure IndicesRequest
        <MarshalAsAttribute(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public NoOfScrips As Short 'No Of Scrips
        ''' <summary>
        ''' Always 50 four-byte tokens (200 bytes) when marshalled, whatever NoOfScrips holds.
        ''' </summary>
        <MarshalAsAttribute(UnmanagedType.ByValArray, SizeConst:=50)> Public IndiceDetail() As IndividualIndicesReq
        Public DownloadComplete As Byte
    End Structure

    Public Structure Indices_Heap
        <MarshalAsAttribute(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public Exch As Byte
        Public ExchType As Byte
        <MarshalAsAttribute(UnmanagedType.Struct)> Public Indices As MCastTransmit.Indices_Trans.NSEIndices
    End Structure

    Public Structure OPDT_Data
        Dim Token As UInteger
        Dim OpenRate As UInteger
        Dim PrevCloseRate As UInteger
    End Structure

    <StructLayout(LayoutKind.Sequential, Pack:=2)>
    Public Structure HLDT_Data
        Dim Token As UInteger
        Dim HighRate As UInteger
        Dim LowRate As UInteger
    End Structure

    Public Structure OPDT_Download
        <MarshalAsAttribute(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public NoOfRecords As Short
        ''' <summary>
        ''' Always 100 twelve-byte records (1200 bytes) when marshalled, whatever NoOfRecords holds.
        ''' </summary>
        <MarshalAsAttribute(UnmanagedType.ByValArray, SizeConst:=100)> Public Data() As OPDT_Data
        Public DownloadComplete As Byte
    End Structure

    Public Structure HLDT_Download
        <MarshalAsAttribute(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public NoOfRecords As Short
        ''' <summary>
        ''' Always 50 twelve-byte records (600 bytes) when marshalled.
        ''' </summary>
        <MarshalAsAttribute(UnmanagedType.ByValArray, SizeConst:=50)> Public Data() As HLDT_Data
        Public DownloadComplete As Byte
    End Structure


    Public Structure EMDT_Download
        <MarshalAsAttribute(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public NoOfRecords As Short
        ''' <summary>
        ''' Always five EMDT_Data elements when marshalled, whatever NoOfRecords holds.
        ''' </summary>
        <MarshalAsAttribute(UnmanagedType.ByValArray, SizeConst:=5)> Public Data() As EMDT_Data
        Public DownloadComplete As Byte
    End Structure


    Public Structure MarketAnalyzerRequest
        <MarshalAsAttribute(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        ''' <summary>
        ''' The UInteger starts at offset 4, right after the header, so the request is 8 bytes.
        ''' </summary>
        Public NoOfRequest As UInteger
    End Structure

    Public Structure MarketAnalyzerResponce1
        <MarshalAsAttribute(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public Exch As Byte
        Public ExchType As Byte
        Public NoOfRecords As Short
        ''' <summary>
        ''' Always 20 twelve-byte records when marshalled. This structure has no DownloadComplete
        ''' byte, unlike MarketAnalyzerResponce2.
        ''' </summary>
        <MarshalAsAttribute(UnmanagedType.ByValArray, SizeConst:=20)> Public Data() As MarketAnalyzerResponce1_Data
    End Structure

    Public Structure MarketAnalyzerResponce1_Data
        Dim Token As UInteger
        Dim LastTradedPrice As UInteger
        Dim QtyOrValue As UInteger
    End Structure


    Public Structure MarketAnalyzerResponce2
        <MarshalAsAttribute(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public Exch As Byte
        Public ExchType As Byte
        Public NoOfRecords As Short
        <MarshalAsAttribute(UnmanagedType.ByValArray, SizeConst:=20)> Public Data() As MarketAnalyzerResponce2_Data
        Public DownloadComplete As Byte
    End Structure

    Public Structure MarketAnalyzerResponce2_Data
        Dim Token As UInteger
        ''' <summary>
        ''' A signed Integer, so it can carry a negative value.
        ''' </summary>
        Dim Change As Integer
        Dim PreviousClose As UInteger
        Dim CurrentRate As UInteger
    End Structure


    Public Structure MarketAnalyzerResponce3
        <MarshalAsAttribute(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public NoOfScrips As Short 'No Of Scrips
        <MarshalAsAttribute(UnmanagedType.ByValArray, SizeConst:=100)> Public Data() As MarketAnalyzerResponce3_Data
        Public DownloadComplete As Byte
    End Structure

    Public Structure MarketAnalyzerResponce3_Data
        Dim Token As UInteger
        Dim Change As UInteger
        Dim PercentageChange As UInteger
        Dim TradedQty As UInteger
    End Structure


    ''' <summary>
    ''' Four Integers with Pack 1 give 16 bytes with no padding.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)>
    Public Structure TopGainLoseInstrInfo
        Public InstrId As Integer
        Public PClosePrice As Integer
        Public LstTradePrice As Integer
        Public PercChng As Integer
    End Structure

    ''' <summary>
    ''' Pack 1 packs the fields tightly: InstrId 0, TotalQtyTraded 4, TotalValueTraded 12,
    ''' LstTradePrice 20, for 24 bytes. Default alignment would move the first Double to 8 and grow
    ''' the record to 32.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayoutAttribute(System.Runtime.InteropServices.LayoutKind.Sequential, Pack:=1)>
    Public Structure MostActiveInstrument
        Public InstrId As Integer
        Public TotalQtyTraded As Double
        Public TotalValueTraded As Double
        Public LstTradePrice As Integer
    End Structure

    Public Structure RequestTickData
        <MarshalAsAttribute(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        ''' <summary>
        ''' ScripCode comes before the exchange bytes here, unlike RequestMBPInfo, so the layout is
        ''' header 0, ScripCode 4, Exch 8, ExchType 9.
        ''' </summary>
        Public ScripCode As UInteger
        Public Exch As Byte
        Public ExchType As Byte
    End Structure

    <StructLayout(LayoutKind.Sequential, Pack:=2)>
    Public Structure PrevDayTickDataResponse
        ''' <summary>
        ''' Under Pack 2: header 0, Token 4, Open 8, Close 12, TotalTicks 16, NoOfRecords 20, then
        ''' the 100-element Tick_Data array from 22.
        ''' </summary>
        <MarshalAsAttribute(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public Token As UInteger
        Public Open As UInteger
        Public Close As UInteger
        Public TotalTicks As Integer
        Public NoOfRecords As Short
        <MarshalAsAttribute(UnmanagedType.ByValArray, SizeConst:=100)> Public Data() As Tick_Data
        Public DownloadComplete As Byte
    End Structure

#Region "Android"

    Public Structure HLS52WeekRequest
        <MarshalAsAttribute(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public ScripCode As UInteger
    End Structure

    Public Structure HLS52WeekResponse
        <MarshalAsAttribute(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public ScripCode As UInteger
        Public HighPrice As UInteger
        Public LowPrice As UInteger
    End Structure

    ''' <summary>
    ''' Pack 2 keeps the Date fields on two-byte boundaries rather than eight-byte ones.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2)>
    Public Structure Week52_Data
        Dim Token As UInteger
        Dim High52Week As UInteger
        Dim High52WeekOn As Date
        Dim Low52Week As UInteger
        Dim Low52WeekOn As Date
        Dim Update52WeekDt As Date
    End Structure

    Public Structure Week52_Download
        <MarshalAsAttribute(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public NoOfRecords As Short
        ''' <summary>
        ''' Always 50 Week52_Data records when marshalled, whatever NoOfRecords holds.
        ''' </summary>
        <MarshalAsAttribute(UnmanagedType.ByValArray, SizeConst:=50)> Public Data() As Week52_Data
        Public DownloadComplete As Byte
    End Structure

    Public Structure IndividualScripDetailsReq
        Public Exch As Byte
        Public ExchType As Byte
        Public Token As UInteger 'Scrip Code
    End Structure

#End Region

    Public Structure ClientLoginRequestWraper
        <MarshalAsAttribute(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        ''' <summary>
        ''' The login payload travels as a fixed 192-byte block after the header. Its inner fields
        ''' are whatever fills Data, and the array must have 192 elements before marshalling.
        ''' </summary>
        <MarshalAsAttribute(UnmanagedType.ByValArray, SizeConst:=192)> Public Data() As Byte
    End Structure


    Public Structure ClientPasswordChangeRequestWraper
        <MarshalAsAttribute(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        ''' <summary>
        ''' A fixed 112-byte payload block; like the login wrapper, the array must be allocated at
        ''' full length.
        ''' </summary>
        <MarshalAsAttribute(UnmanagedType.ByValArray, SizeConst:=112)> Public Data() As Byte
    End Structure

    Public Structure HistoricalTickResponse
        ''' <summary>
        ''' Unlike the other structures it has no header or marshalling attributes. It holds a
        ''' jagged array of loosely typed values rather than a fixed binary layout.
        ''' </summary>
        Public Candles()() As Object
    End Structure

    Public Structure MarketStatusResponse
        <MarshalAsAttribute(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public Exch As Byte
        Public ExchType As Byte
        ''' <summary>
        ''' Without a MarshalAs setting, a Boolean in a structure marshals as a four-byte BOOL, not
        ''' one byte. ExchOpen therefore sits at offset 8 after two padding bytes, and UserID sits
        ''' at 12.
        ''' </summary>
        Public ExchOpen As Boolean
        Public UserID As Short

    End Structure
    Public Structure LogRequest
        <MarshalAsAttribute(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public NoOfdays As Short
    End Structure

    Public Structure LogResponse
        <MarshalAsAttribute(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public NoOfRecords As Short
        ''' <summary>
        ''' Always 50 LogResponse_Data records when marshalled, whatever NoOfRecords holds.
        ''' </summary>
        <MarshalAsAttribute(UnmanagedType.ByValArray, SizeConst:=50)> Public Data() As LogResponse_Data
        Public DownloadComplete As Byte
    End Structure


End Module
