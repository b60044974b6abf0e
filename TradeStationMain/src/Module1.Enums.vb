' Declares the shared enumerations and value structures of the module. The enums give choice codes
' for windows, orders, requests and roles, plus the caller codes that the scrip-master condition
' builders test. The structures are plain records: per-feature block flags, one broadcast tick and
' one index figure. Most enums number from 0 by default; where a member sets its value, later
' members count on from it.
Partial Public Module Module1

    Enum ReceiverType
        Normal
        Bcast
    End Enum

    Enum ConfirmationType
        SendTo5P
        RMSConfirmation
        ExchConfirmation
    End Enum

    Enum DataSender
        Web
        TCP
    End Enum

    Public Enum NewGroupWindowType
        ForNewGroup
        ForMappedClient
    End Enum

    Enum ReportWindowType
        TT5
        Odin
    End Enum

    Enum OrderBuySell
        BUY
        SELL
    End Enum

    ''' <summary>
    ''' Same values as OrderBuySell: order-type checks compare with BuySell.Buy and 0 alike.
    ''' </summary>
    Enum BuySell
        Buy
        Sell
    End Enum

    Enum OrderWindowType
        Regular
        InstantOrder
        GlobalOrder
    End Enum

    Enum OrderType
        Place
        Modify
        Cancel
    End Enum

    Enum RequestType
        Place
        Modify
        Cancel
    End Enum

    Enum OrderReqFor
        Place
        Modify
        Cancel
    End Enum

    Enum ENUM_REQUEST_TYPE
        PLACE
        MODIFY
        CANCEL
    End Enum

    ''' <summary>
    ''' Numbered from 1 and in a different order from OrderType, RequestType, OrderReqFor and
    ''' ENUM_REQUEST_TYPE, which are Place 0, Modify 1, Cancel 2. Converting between them by number
    ''' therefore does not keep meaning: OrderType.Modify (1) becomes OrderChangeStatus.Modify, but
    ''' OrderType.Place (0) matches no member here.
    ''' </summary>
    Enum OrderChangeStatus
        Modify = 1
        Cancel = 2
        Place = 3
    End Enum

    Enum MarketAnalysis
        ActionWatch
        Week52High
        Week52Low
    End Enum

    Enum MarketAnalysisFormName
        FrmActtionWatchEQ
        FrmActtionWatchComm
        MarketAnalActWatchEQ
        MarketAnalActWatchComm
        MarketAnalWeek52HighEQ
        MarketAnalWeek52HighComm
        Week52HighWeek52LowEQ
        Week52HighWeek52LowComm
    End Enum

    ''' <summary>
    ''' Starts at 1, so a default value of 0 matches no member.
    ''' </summary>
    Enum OpenWindowOption
        Click = 1
        DoubleClick = 2
        AltClick = 3
        AltShiftClick = 4
        AltCtrlClick = 5
        AltShiftCtrlClick = 6
    End Enum

    Enum OpenFormType
        ForgetPasswordForManager
        ChangePassword
        SecurityInfoWind
        HaggingWindow
        ForgetPasswordForClient
    End Enum

    Enum ReportWinType
        TT5OrderWin
        TT5TradeWin
        ''' <summary>
        ''' Setting 3 here leaves 2 without a name. TT5OrderWin is 0 and TT5TradeWin is 1, then
        ''' OdinOrderWin is 4, counting on to OdinNetPosition at 7.
        ''' </summary>
        TT3NetPosition = 3
        OdinOrderWin
        OdinTradeWin
        OdinIntegNetPosition
        OdinNetPosition
    End Enum

    Enum DownLoadFrmType
        DownLoadScripMaster
        DownloadOtherFiles
        DownLadAND_INSTALL
        MessageWindowScrip
        MessageWindowExe
    End Enum

    Public Enum UserRole
        ''' <summary>
        ''' Setting None to 0 makes a variable left at its default read as None.
        ''' </summary>
        None = 0
        Client = 1
        Dealer = 2
        SupperUser = 3
    End Enum

    Enum emOrderType
        Order
        SuperMultiple
        SmartOrder
    End Enum

    ''' <summary>
    ''' Order validity as the order book stores it (same numbering as Custom.OrderValidity).
    ''' </summary>
    Enum ENMOrderValidity
        Day = 0
        GoodTillDate = 1
        GoodTillCancelled = 2
        ImmediateOrCancel = 3
        EndOfSession = 4
        ''' <summary>
        ''' No member has 5, so a stored 5 converts to no name.
        ''' </summary>
        FillOrKill = 6
    End Enum

    ''' <summary>
    ''' Caller codes of the scrip-master condition builders that list a name's options.
    ''' </summary>
    Enum InsType
        ''' <summary>
        ''' Both names share 6, and 6 is in the options-only caller lists of CreateDeriCondition {4,
        ''' 6, 8} and CreateCurrencyCondition {4, 6}. With no call/put type given, DerivCondition
        ''' then adds CpType&lt;&gt;'XX'. Being equal, the two names cannot be told apart once
        ''' converted to a number.
        ''' </summary>
        Option_Expiry = 6
        CurrencyOption_Expiry = 6
    End Enum

    Enum CommodityType
        ''' <summary>
        ''' 6 is in CreateCommodityCondition's options list {5, 6, 7}, so it asks for options only.
        ''' </summary>
        Option_Expiry = 6
    End Enum

    Enum NcdexType
        ''' <summary>
        ''' NCDEX numbering differs: 5 is in CreateNcdexCondition's options list {4, 5}, while 6
        ''' there is in the futures list {1, 2, 3, 6}.
        ''' </summary>
        Option_Expiry = 5
    End Enum

    Enum SegmentFlag
        segEquity
        segMFInstrument
    End Enum

    Enum OrderInputBy
        Terminal
        Web
    End Enum

    ''' <summary>
    ''' The source code of this terminal in order requests (the AppSource every request sends, 4).
    ''' </summary>
    Enum AppSource
        ODIN_WEB = 4
    End Enum

    Enum eWindowType
        Classic
        Odin
    End Enum

    ''' <summary>
    ''' Values 0 to 16 follow the field order of VSAT_Block_Request, one member per field with the
    ''' same name.
    ''' </summary>
    Public Enum VSAT_Block_Req
        sRealTimeClientPos = 0
        ShortClient = 1
        BSE = 2
        ClientActivation = 3
        DP = 4
        HistoricalChart = 5
        IntraDayChart = 6
        IPOOnline = 7
        MutualFunds = 8
        MyAccount = 9
        NSE = 10
        NSESymbolList = 11
        PLSummary = 12
        SEBI = 13
        SpanMarginDetails = 14
        Wire = 15
        ZeroTerminal = 16
    End Enum

    ''' <summary>
    ''' Holds one String per VSAT_Block_Req member; a new value has every field Nothing.
    ''' </summary>
    Structure VSAT_Block_Request
        Dim sRealTimeClientPos As String
        Dim ShortClient As String
        Dim BSE As String
        Dim ClientActivation As String
        Dim DP As String
        Dim HistoricalChart As String
        Dim IntraDayChart As String
        Dim IPOOnline As String
        Dim MutualFunds As String
        Dim MyAccount As String
        Dim NSE As String
        Dim NSESymbolList As String
        Dim PLSummary As String
        Dim SEBI As String
        Dim SpanMarginDetails As String
        Dim Wire As String
        Dim ZeroTerminal As String
    End Structure

    ''' <summary>
    ''' Exch and ExchType are single characters, like the one-letter codes the scrip-master filters
    ''' compare with. The two totals are 64-bit while the other quantities are 32-bit.
    ''' </summary>
    Structure BcastData
        Public Exch As Char
        Public ExchType As Char
        Public Token As UInteger
        Public LastRate As Double
        Public LastQty As Integer
        Public Time As DateTime
        Public High As Double
        Public Low As Double
        Public Open As Double
        Public Close As Double
        Public AvgRate As Double
        Public BidQty As Integer
        Public BidRate As Double
        Public OffQty As Integer
        Public OffRate As Double
        Public TotalBidQty As Int64
        Public TotalOffQty As Int64
        Public TotalQty As Integer
        Public GetBcast As Boolean
        Public UseInTickList As Boolean
    End Structure

    ''' <summary>
    ''' BIndex holds 18 of these, indexed 0 to 17.
    ''' </summary>
    Public Structure MyIndex
        Public IndexValue As Double
        Public Change As Double
        Public PChange As Double
        Public UPDownFlag As Byte
    End Structure

End Module
