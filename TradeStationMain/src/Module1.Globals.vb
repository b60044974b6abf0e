' Holds the module-wide state that forms and handlers read and write. This covers receivers,
' autocomplete name lists, keyed tables and datasets, flags, user and session strings,
' order-status texts, file paths under the start-up folder and saved window positions. Fields
' declared with New exist as soon as the module's fields are initialised. Form references, the two
' holding lists and the settings fields are not created here. g_mySysInfo builds its object on
' first read. One Disposed handler resets each event-bound form global when its window goes, so
' code that tests such a global for Nothing opens a fresh instance.
Partial Public Module Module1
#Region "VARIABLES"

    Public g_AliasCode As Boolean = False
    Public PWDTryCount As Integer = 1
    Public Receiver As New TcpReceiver
    Public BcastRecv As New BCastHandler
    Public EmpCode As String = ""
    ''' <summary>
    ''' A DateTime field with no initialiser holds DateTime.MinValue until first assigned;
    ''' g_LastKPressTime below behaves the same way.
    ''' </summary>
    Public g_LastOrderTime As DateTime
    ''' <summary>
    ''' Upper bound 17 gives 18 MyIndex entries, each starting with zero values.
    ''' </summary>
    Public BIndex(17) As MyIndex

    ''' <summary>
    ''' Each list starts empty. An AutoCompleteStringCollection can be assigned directly to a text
    ''' box's AutoCompleteCustomSource, and the text box then suggests whatever strings have been
    ''' added.
    ''' </summary>
    Public g_MCX_ScripName As New AutoCompleteStringCollection
    Public g_NSECash_ScripName As New AutoCompleteStringCollection
    Public g_NSEDeri_ScripName As New AutoCompleteStringCollection
    Public g_BSECash_ScripName As New AutoCompleteStringCollection
    Public g_NCDEX_ScripName As New AutoCompleteStringCollection
    Public g_BSEFO_ScripName As New AutoCompleteStringCollection
    Public g_BSECurrency_ScripName As New AutoCompleteStringCollection
    Public g_FO_Spread_ScripName As New AutoCompleteStringCollection
    Public g_MF_NSE_ScripName As New AutoCompleteStringCollection
    Public g_MF_BSE_ScripName As New AutoCompleteStringCollection
    Public g_Currency_ScripName As New AutoCompleteStringCollection
    Public g_ClientCodeForAutoFill As New AutoCompleteStringCollection
    Public g_ALIASCodeForAutoFill As New AutoCompleteStringCollection

    ''' <summary>
    ''' A structure, so it needs no New; every flag string starts as Nothing.
    ''' </summary>
    Public VSAT_Block_Req_Flag As VSAT_Block_Request

    Public HttpDnld As New Functions.HttpFileTrf
    ''' <summary>
    ''' These untyped ArrayLists hold Object elements, so readers cast what they take out. Nothing
    ''' here keeps the _Index and _Data lists the same length.
    ''' </summary>
    Public CTCLClientList As New ArrayList
    Public g_arrConQueue As New ArrayList
    Public g_arrExchConfirmation_Index As New ArrayList
    Public g_arrExchConfirmation_Data As New ArrayList
    Public g_arrExchConfirmationSpread_Index As New ArrayList
    Public g_arrExchConfirmationSpread_Data As New ArrayList
    Public g_arrOrderConfDetailLog As New ArrayList
    Public g_ErrorLog25 As New ArrayList
    Public g_ActionScripEquity As New ArrayList
    Public g_actionDetailEquity As New ArrayList
    Public g_ActionScripCommodity As New ArrayList
    Public g_actionDetailCommodity As New ArrayList
    Public g_Uniqueid As New ArrayList

    ''' <summary>
    ''' Keyed tables of the broadcast and request paths (key = Exch &amp; ExchType &amp; token or the token alone).
    ''' </summary>
    Public g_ScripInHash As New Hashtable
    ''' <summary>
    ''' Hashtable keys and values are Object. Reading a missing key through the indexer returns
    ''' Nothing rather than throwing, so a lookup must test for Nothing.
    ''' </summary>
    Public alBCastdata1 As New Hashtable
    Public g_RequestedScrip1 As New Hashtable
    Public g_PriceAlertDetail As New Hashtable
    Public g_ChatScripDetail1 As New Hashtable
    Public g_arBcastBidOffScripData1 As New Hashtable
    Public g_preChartDetail1 As New Hashtable
    Public g_EODDetail1 As New Hashtable
    Public g_52WeekHigh1 As New Hashtable
    Public g_52WeekLow1 As New Hashtable
    Public g_OrderWarningMsg As New Hashtable
    Public g_HashIndexId As New Hashtable
    Public g_scripDetails As New Hashtable
    ''' <summary>
    ''' A Hashtable is not synchronised for writers by itself. Any table that the receiver side and
    ''' the forms both change depends on the callers for ordering.
    ''' </summary>
    Public g_TLClientCode As New Hashtable
    ''' <summary>
    ''' The mapped clients of a dealer or manager whose web session (clientReturnSite) is fetched.
    ''' </summary>
    Public client As New List(Of String)
    ''' <summary>
    ''' Unlike the Hashtables, reading a missing key through a Dictionary indexer throws
    ''' KeyNotFoundException. Use ContainsKey or TryGetValue first; Add with a duplicate key also
    ''' throws.
    ''' </summary>
    Public clientReturnSite As New Dictionary(Of String, String)
    Public dictScripMaster As New Dictionary(Of String, Boolean)
    ''' <summary>
    ''' Declared without New, so both lists are Nothing until a list is assigned. Code must check
    ''' before enumerating or adding.
    ''' </summary>
    Public g_NonPoaHoldingList As List(Of Custom.DPHoldingRecord)
    Public g_DSHoldingAPI As List(Of Custom.HoldingRecordV7)

    ''' <summary>
    ''' These form fields start as Nothing. The handler at the end of this file resets only the
    ''' WithEvents fields it lists. fReports, g_TLlogin and the plain fields such as frmSpdOrderbook
    ''' keep their reference after their window is disposed.
    ''' </summary>
    Public g_LastMWSetting As MarketWatchWindow
    Public frmMDI As MainMDI
    Public frmMarketWatch As MarketWatch
    Public frmMarketWatchTemp As MarketWatch
    Public WithEvents fReports As frmReport
    Public WithEvents objBlackScholes As frmBlackScholes
    Public WithEvents aObjChangePassword As frmChangePassword
    Public WithEvents objAboutUs As frmAboutUs
    Public WithEvents objOdinBuySell As frmOrderOdin
    Public WithEvents OrderFOOdinWin As frmOrderFOOdin
    Public WithEvents frmSuperMultiple As SuperMultiple
    Public WithEvents frmTradeMultiplefo As TraderMultipleFO
    Public WithEvents frmSpdOrder As frmSpreadOrder
    Public frmSpdOrderbook As frmSpreadOrderBook
    Public WithEvents frmSpreadOrdBook As frmSpreadOrderBook
    Public WithEvents objSecurityInfo As CommanForm
    Public WithEvents objHaggingWin As CommanForm
    Public WithEvents ObjAppDiagnosisT As frmAppAnalyser
    Public WithEvents FrmDownload As frmDownloadProgress
    Public g_frmSingleMrkAna As frmSingleMrkAnalysis
    Public fActionWatchEqu As FrmActionWatchEquity
    Public fActionWatchComm As FrmActionWatchCommodity
    Public WithEvents MFMarketWatch As Mutual_Fund.frmMarketWatch
    Public WithEvents MFReport As Mutual_Fund.frmMFReport
    Public WithEvents g_Wire As Surveillance.frmWire
    Public WithEvents g_ShortClient As Surveillance.frmShort
    Public WithEvents g_RealTimeClientPos As Surveillance.frmMain
    Public WithEvents g_ClientAtivation As Surveillance.frmClientActivation
    Public WithEvents m_frmOFS As Bidder.frmDashBoard
    Public WithEvents m_frmOFB As Bidder.frmOTB
    Public WithEvents g_TLlogin As ZalteRix.AspectUADConnector
    Public g_AuothDateial As AuothDetails

    Public GeneralSetting As GeneralPublicSetting
    Public GeneralMWSetting As GeneralMarketWatchSetting
    Public g_SaveAllOtherWindowPos As New SaveAllOtherWindow
    ''' <summary>
    ''' A new Stopwatch is not running; it reports zero elapsed time until Start is called.
    ''' </summary>
    Public g_StopWatch As New Stopwatch

    Public MyXMLHandler As New XMLHandler
    ''' <summary>
    ''' Each DataSet starts with no tables, so code must check Tables.Count or a table name before
    ''' indexing.
    ''' </summary>
    Public g_PriceAlertDS As New System.Data.DataSet
    Public g_DSScripMaster As New System.Data.DataSet
    Public g_DSSchemeMaster As New System.Data.DataSet
    Public g_DSGHMaster As New System.Data.DataSet
    Public g_DSGroupMaster As New System.Data.DataSet
    Public g_DSGroupDetails As New System.Data.DataSet
    Public g_DSUserDefineGroupMaster As New System.Data.DataSet
    Public g_DSUserDefineDetail As New System.Data.DataSet
    Public g_DSActivityLog As New System.Data.DataSet
    Public g_DSOrderHistory As New System.Data.DataSet
    Public g_DSTradesEquity As New System.Data.DataSet
    Public g_DSSpreadOrderHistory As New System.Data.DataSet
    Public g_DSSpreadOrderDetails As New System.Data.DataSet
    Public g_DSSpreadScripMaster As New System.Data.DataSet
    Public g_DSIndexMaster As New System.Data.DataSet
    Public g_DSHolding As New System.Data.DataSet
    Public g_DSMaxDate As New System.Data.DataSet

    ''' <summary>
    ''' These flags start False, except g_bMeger, isFirstLoad and AtLogin, which start True.
    ''' </summary>
    Public g_ApplicationClosing As Boolean = False
    Public g_LastKPressTime As DateTime
    Public g_bMeger As Boolean = True
    Public g_IsLock As Boolean = False
    Public g_TotalScripsInAllMW As Integer
    Public g_IsDemoOrTrial As Boolean = False
    Public g_MWMsgDisplayed As Boolean = False
    Public g_IsNONPOAClient As Boolean = False
    Public g_IsFromSquareoff As Boolean = False
    Public g_IsFromNetSquareoff As Boolean = False
    Public g_IsCampaignClose As Boolean = False
    Public g_IsTMOCashRegistor As Boolean = False
    Public g_IsTMODervRegistor As Boolean = False
    Public g_IsTMOCurrRegistor As Boolean = False
    Public g_IsIntraCommRegistor As Boolean = False
    Public g_IsVTDAllowed As Boolean = False
    Public isFirstLoad As Boolean = True
    Public AtLogin As Boolean = True
    Public HideMD As Boolean = False
    Public ShowLblAddScrip As Boolean = False

#End Region

#Region "User Type & Detail"

    Public g_stClientCategory As Custom.MyClientCategory
    ''' <summary>
    ''' This string has no initialiser, so it starts as Nothing, while the strings below start
    ''' empty.
    ''' </summary>
    Public g_LastSelectScripCode As String
    Public g_ClientCode As String = ""
    Public g_OrderRequestCode As String = ""
    Public g_PropriteryIDEQ As String = "10975"
    Public g_PropriteryIDMU As String = ""
    Public g_ClientPlan As String = ""
    Public g_VantPlan As String = ""
    Public g_VantSubType As String = ""
    Public g_SFAProduct As String = ""
    Public g_MachineID As String = ""
    Public g_IndexChanged As String = ""
    Public g_ExchTypeForHeck As String = ""
    Public g_AuthTokenValueloginWebAPI As String = ""
    Public g_AuthTokenValueloginJWT As String = ""
    Public g_AuthTokenValuelogin_Site As String = ""
    Public g_DailyAtivityLow As String = ""
    Public g_DailyMessage As String = ""

#End Region

#Region "Order Status"

    ''' <summary>
    ''' These are Public fields, not constants, so any code can overwrite a status text at run time.
    ''' Comparisons made against the fields follow such a change.
    ''' </summary>
    Public OrdStatusSent25p As String = "Sending To Fabrikam"
    Public OrdStatusRecvBy5p As String = "Received By Fabrikam"
    Public OrdStatusRejBy5p As String = "Rejected By Fabrikam"
    Public OrdStatusPrepforExch As String = "Waiting in Q on Exch Link"
    Public OrdStatusSentToExch As String = "Sent to Exch"
    Public OrdStatusRejByExch As String = "Rejected By Exch"
    ''' <summary>
    ''' An order confirmed by the exchange is shown with the text Pending.
    ''' </summary>
    Public OrdStatusConfByExch As String = "Pending"
    Public OrdStatusPartlyExec As String = "Partly Executed"
    Public OrdStatusExec As String = "Fully Executed"
    Public OrdStatusCanceled As String = "Cancelled"
    Public OrdStatusFrozen As String = "Frozen"
    Public OrdStatusAHPlaced As String = "AH Placed"
    Public OrdStatusAHModified As String = "AH Modified"
    Public OrdStatusAHCancelled As String = "AH Cancelled"
    Public OrdStatusSLTriggred As String = "SL Triggered"
    Public OrdStatusVTT As String = "VTT Pending"
    Public OrdStatusVTTSL As String = "VTT SL"
    Public OrdStatusVTTProfit As String = "VTT Profit"
    Public OrdStatusVTTModify As String = "VTT Modified"

#End Region

#Region "Files"

    ''' <summary>
    ''' Each path is built once, when the module's fields are initialised, by joining
    ''' Application.StartupPath and a name with a backslash. Nothing here creates the folders or
    ''' files.
    ''' </summary>
    Public SettingsFolder As String = System.Windows.Forms.Application.StartupPath & "\" & "Settings"
    Public LogsFolder As String = System.Windows.Forms.Application.StartupPath & "\" & "Logs"
    Public g_OtherWinPosition As String = System.Windows.Forms.Application.StartupPath & "\" & "OpenedOtherWindow"
    Public g_MWPosition As String = System.Windows.Forms.Application.StartupPath & "\" & "OpenMW"
    ''' <summary>
    ''' Holds the same folder as LogsFolder.
    ''' </summary>
    Public g_ErrLog As String = System.Windows.Forms.Application.StartupPath & "\" & "Logs"
    Public g_GeneralSetting As String = System.Windows.Forms.Application.StartupPath & "\" & "MainSetting"
    ''' <summary>
    ''' This file and the Settings files below sit in the Logs or Settings subfolder, so writing
    ''' them needs that folder to exist first.
    ''' </summary>
    Public g_sReportWinSetting As String = System.Windows.Forms.Application.StartupPath & "\" & "Logs\Rwsetting.gsc"
    Public g_HoEquityCalls As String = System.Windows.Forms.Application.StartupPath & "\" & "EquityCalls.txt"
    Public g_HoCommodityCalls As String = System.Windows.Forms.Application.StartupPath & "\" & "CommodityCalls.txt"
    Public g_HoCurrencyCalls As String = System.Windows.Forms.Application.StartupPath & "\" & "CurrencyCalls.txt"
    Public g_MarketNews As String = System.Windows.Forms.Application.StartupPath & "\" & "MarketNews.txt"
    Public g_pAlert As String = System.Windows.Forms.Application.StartupPath & "\" & "Settings\PriceAlert.gsc"
    Public g_NewsStatus As String = System.Windows.Forms.Application.StartupPath & "\" & "Settings\NewsStatus.gsc"
    Public g_NewsIds As String = System.Windows.Forms.Application.StartupPath & "\" & "Settings\NewsIds.gsc"
    Public g_gridcolPositions As String = System.Windows.Forms.Application.StartupPath & "\" & "Settings\GridColPositions.gsc"
    ''' <summary>
    ''' Bare file names with no folder, unlike the full paths around them.
    ''' </summary>
    Public g_BellFileName As String = "TTBell.wav"
    Public g_WaitSign As String = "wait.gif"
    Public FGroupHeaderMaster As String = System.Windows.Forms.Application.StartupPath & "\" & "GroupHeaderMaster.xml"
    Public FGroupMaster As String = System.Windows.Forms.Application.StartupPath & "\" & "GroupMaster.xml"
    Public FGroupDetails As String = System.Windows.Forms.Application.StartupPath & "\" & "GroupDetails.xml"
    Public FIndexMaster As String = System.Windows.Forms.Application.StartupPath & "\" & "IndexMaster.xml"

    ''' <summary>
    ''' FromArgb takes alpha, red, green, blue; alpha 255 makes both colours opaque. Dark red is
    ''' (128, 0, 0) and light red is the pale tint (255, 240, 240).
    ''' </summary>
    Public clrDARKRED As System.Drawing.Color = System.Drawing.Color.FromArgb(255, 128, 0, 0)
    Public clrLIGHTRED As System.Drawing.Color = System.Drawing.Color.FromArgb(255, 255, 240, 240)

#End Region

#Region "Window positions"

    ''' <summary>
    ''' Each window kind gets its own position object, created with the module, so none starts as
    ''' Nothing.
    ''' </summary>
    Public g_marketDepthPos As New OtherWindowPosition
    Public g_ChartPos As New OtherWindowPosition
    Public g_OrderWindowPos As New OtherWindowPosition
    Public g_marketAnalyser As New OtherWindowPosition
    Public g_MessageWin As New OtherWindowPosition
    Public g_ReportWin As New OtherWindowPosition
    Public g_PriceAlertWin As New OtherWindowPosition
    Public g_GroupExplorWin As New OtherWindowPosition
    Public g_IndicesWin As New OtherWindowPosition
    Public g_OrderBook2WinPos As New OtherWindowPosition
    Public g_TradeBook2WinPos As New OtherWindowPosition
    Public g_NetPostion2WinPos As New OtherWindowPosition
    Public g_MarketAnalyzerEQ As New OtherWindowPosition
    Public g_MarketAnalyzerComm As New OtherWindowPosition
    Public g_FrmActionWatchEQ As New OtherWindowPosition
    Public g_FrmActionWatchComm As New OtherWindowPosition
    Public g_FrmSinMrkAnalAWEQ As New OtherWindowPosition
    Public g_FrmSinMrkAnalAWComm As New OtherWindowPosition
    Public g_FrmSinMrkAnalW52HEQ As New OtherWindowPosition
    Public g_FrmSinMrkAnalW52HComm As New OtherWindowPosition
    Public g_FrmSinMrkAnalW52LEQ As New OtherWindowPosition
    Public g_FrmSinMrkAnalW52LComm As New OtherWindowPosition

#End Region

    Private m_mySysInfo As SysInfo

    ''' <summary>
    ''' The machine's system details (WMI), read on first use.
    ''' </summary>
    Public ReadOnly Property g_mySysInfo() As SysInfo
        Get
            ' The Nothing test means only the first read constructs a SysInfo; every later read
            ' returns that same instance.
            If m_mySysInfo Is Nothing Then m_mySysInfo = New SysInfo
            Return m_mySysInfo
        End Get
    End Property

    ''' <summary>
    ''' A closed window's global is cleared, so the next open creates a new one.
    ''' </summary>
    Private Sub GlobalWindow_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles objBlackScholes.Disposed, aObjChangePassword.Disposed, objAboutUs.Disposed, objOdinBuySell.Disposed, OrderFOOdinWin.Disposed, frmSuperMultiple.Disposed, frmTradeMultiplefo.Disposed, frmSpdOrder.Disposed, frmSpreadOrdBook.Disposed, objSecurityInfo.Disposed, objHaggingWin.Disposed, ObjAppDiagnosisT.Disposed, FrmDownload.Disposed, MFMarketWatch.Disposed, MFReport.Disposed, g_Wire.Disposed, g_ShortClient.Disposed, g_RealTimeClientPos.Disposed, g_ClientAtivation.Disposed, m_frmOFS.Disposed, m_frmOFB.Disposed
        ' Each test compares references with Is, so only the global that points to the disposed
        ' form is reset. A global already replaced by a newer instance of the same form is left as
        ' it is.
        Try
            If sender Is objBlackScholes Then objBlackScholes = Nothing
            If sender Is aObjChangePassword Then aObjChangePassword = Nothing
            If sender Is objAboutUs Then objAboutUs = Nothing
            If sender Is objOdinBuySell Then objOdinBuySell = Nothing
            If sender Is OrderFOOdinWin Then OrderFOOdinWin = Nothing
            If sender Is frmSuperMultiple Then frmSuperMultiple = Nothing
            If sender Is frmTradeMultiplefo Then frmTradeMultiplefo = Nothing
            If sender Is frmSpdOrder Then frmSpdOrder = Nothing
            If sender Is frmSpreadOrdBook Then frmSpreadOrdBook = Nothing
            If sender Is objSecurityInfo Then objSecurityInfo = Nothing
            If sender Is objHaggingWin Then objHaggingWin = Nothing
            If sender Is ObjAppDiagnosisT Then ObjAppDiagnosisT = Nothing
            If sender Is FrmDownload Then FrmDownload = Nothing
            If sender Is MFMarketWatch Then MFMarketWatch = Nothing
            If sender Is MFReport Then MFReport = Nothing
            If sender Is g_Wire Then g_Wire = Nothing
            If sender Is g_ShortClient Then g_ShortClient = Nothing
            If sender Is g_RealTimeClientPos Then g_RealTimeClientPos = Nothing
            If sender Is g_ClientAtivation Then g_ClientAtivation = Nothing
            If sender Is m_frmOFS Then m_frmOFS = Nothing
            If sender Is m_frmOFB Then m_frmOFB = Nothing
        Catch ex As Exception
            ' The error is logged and not rethrown, so the Disposed event returns normally.
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

End Module
