' Holds the client's process-wide shared state: network and broadcast receivers, lists of scrip
' codes and their details, autocomplete name lists for each market segment, references to open
' forms, in-memory DataSets, order-status display text, colours, window positions and file paths
' built from the startup folder. The module has no methods. Every field is Public in a Module
' except the private chart and IP fields, so any code in the project can read or replace them
' without qualification. Fields created with New exist from the module's first use. The rest stay
' Nothing until other code assigns them.
Imports Functions
Imports TcpWraper
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports System.DateTime
Imports System.Security.Cryptography
Imports CustomCommisionClassTap_AVSL

Partial Public Module Module1
#Region "VARIABLES"

    Public g_AliasCode As Boolean = False
    Public PWDTryCount As Integer = 1
    ''' <summary>
    ''' Both receivers are built when the module initializes, so their constructors run before any
    ''' caller touches them. Being WithEvents, any Handles clauses in Module1 attach to these
    ''' instances at once.
    ''' </summary>
    Public WithEvents Receiver As New TcpReceiver
    Public WithEvents BcastRecv As New BcastReceiver
    Public EmpCode As String = ""
    Public g_LastOrderTime As DateTime

    'Multicast
    Public alBCastScripCodes As New ArrayList
    ''' <summary>
    ''' A separate ArrayList beside alBCastScripCodes with no link between the two. Any code that
    ''' reads them by matching position has to add to and remove from both together.
    ''' </summary>
    Public alBCastdata As New ArrayList
    Public BCVSATConnect As New McastConnect
    'Index Diff
    Public g_arBcastBidOffScripIndex As New ArrayList
    Public g_arBcastBidOffScripData As New ArrayList
    ''' <summary>
    ''' Private to Module1, so only the partial parts of this module can read or set it.
    ''' </summary>
    Private m_sPublicIP As String = ""
    ''' <summary>
    ''' Upper bound 17 gives 18 slots, 0 to 17.
    ''' </summary>
    Public BIndex(17) As MyIndex

    ''' <summary>
    ''' Each segment gets its own collection, and each starts empty, so scrip-name autocomplete
    ''' offers nothing for a segment until its collection is filled.
    ''' </summary>
    Public g_MCX_ScripName As New AutoCompleteStringCollection
    Public g_NSECash_ScripName As New AutoCompleteStringCollection
    Public g_NSEDeri_ScripName As New AutoCompleteStringCollection
    Public g_BSECash_ScripName As New AutoCompleteStringCollection
    Public g_NCDEX_ScripName As New AutoCompleteStringCollection

    Public VSAT_Block_Req_Flag As VSAT_Block_Request

    ''' <summary>
    ''' The X, L and F column counts (18, 22, 24) sit beside the broadcast codes 0, 1 and 2 with the
    ''' same prefixes. Both sets rise in the same order.
    ''' </summary>
    Public Const g_cXLITECOLS As Short = 18
    Public Const g_cLITECOLS As Short = 22
    Public Const g_cFULLCOLS As Short = 24
    Public Const g_cXLBCAST As Short = 0
    Public Const g_cLBCAST As Short = 1
    Public Const g_cFBCAST As Short = 2

    ''' <summary>
    ''' Created here, unlike the form fields below. Its events can be handled as soon as the module
    ''' is in use.
    ''' </summary>
    Public WithEvents HttpDnld As New HttpFileTrf
    Public CTCLClientList As New ArrayList
    Public g_EODScripCode As New ArrayList
    Public g_EODDetail As New ArrayList

    Public g_PreChartScripCode As New ArrayList
    Public g_preChartDetail As New ArrayList

    Public g_52WeekHighToken As New ArrayList
    Public g_52WeekHigh As New ArrayList
    Public g_52WeekLowToken As New ArrayList
    Public g_52WeekLow As New ArrayList

    Public g_ChatScripCode As New ArrayList
    Public g_ChatScripDetail As New ArrayList

    Public g_ChartTotScripCode As New ArrayList
    Public g_RequestedScrip As New ArrayList
    Public g_ActionScrip As New ArrayList
    Public g_actionDetail As New ArrayList
    Public g_arrConQueue As New ArrayList

    Public g_arrExchConfirmation_Index As New ArrayList
    Public g_arrExchConfirmation_Data As New ArrayList
    Public g_arrOrderConfUniqueCode As New ArrayList
    Public g_arrOrderConfDetailLog As New ArrayList

    Public g_LastMWSetting As MarketWatchWindow
    ''' <summary>
    ''' Declared WithEvents but not created here. Assigning an instance hooks its Handles clauses,
    ''' and assigning another one unhooks the old instance first.
    ''' </summary>
    Public WithEvents objTradeLineRead As ReadMSMQ.MQReceiver
    Public frmMDI As MainMDI
    Public frmMarketWatch As MarketWatch 'This Variable Hold That Marketwatch external Screen Instance
    Public fActionWatch As frmActionWatch
    Public WithEvents frmMastersDownload As MastersDownload
    Public WithEvents fReports As frmReport
    Public frmMsg As frmMessages
    Public WithEvents objBlackScholes As frmBlackScholes
    Public WithEvents objTickList As MyChart.frmTickList
    Public WithEvents aObjChangePassword As frmChangePassword
    Public WithEvents objAboutUs As frmAboutUs
    Public WithEvents objSnapQuoteEquity As frmSnapQuote
    ''' <summary>
    ''' Two variables of the same form type let an equity and a derivative snap quote be open
    ''' together. Each can have its own Handles clauses.
    ''' </summary>
    Public WithEvents objSnapQuoteDerivativ As frmSnapQuote
    Public WithEvents objOdinBuySell As frmOrderOdin
    Public WithEvents OrderFOOdinWin As frmOrderFOOdin 'Header Windows
    Public WithEvents frmGlobalBuySell As GlobalBuySell
    Public g_frmSingleMrkAna As frmSingleMrkAnalysis

    'Surveillance

    Public GeneralSetting As GeneralPublicSetting
    Public GeneralMWSetting As GeneralMarketWatchSetting
    Public g_SaveAllOtherWindowPos As New SaveAllOtherWindow
    Public g_TotalBytesRecv As Long
    ''' <summary>
    ''' A new Stopwatch is stopped at zero elapsed time and measures nothing until Start is called.
    ''' </summary>
    Public g_StopWatch As New Stopwatch

    Public MyXMLHandler As New XMLHandler
    ''' <summary>
    ''' Each DataSet starts with no tables. Code reading them has to load or build tables before
    ''' indexing into them.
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
    Public g_DSMaxDate As New System.Data.DataSet


    ''' <summary>
    ''' Private, like the other chart fields here. The byte array is Nothing until assigned, while
    ''' the historical text starts as an empty string.
    ''' </summary>
    Private m_sCurrentChartData As Byte()
    Private m_lCurrentChartScripCode As Long
    Private m_sHistoricalChartData As String = ""
    Private m_lhistoricalChartScripCode As Long
    Public g_Rem_AllScrip As Boolean = False
    Public g_ApplicationClosing As Boolean = False
    Public g_LastKPressTime As DateTime
    Public g_bMeger As Boolean = True
    Public g_IsLock As Boolean = False
    ''' <summary>
    ''' Starts at -1 rather than 0.
    ''' </summary>
    Public g_RemoveScripFMw As Long = -1

    Public g_AfterReqCurrentChartTick As String = ""

#End Region

#Region "User Type & Detail"

    Public g_stClientCategory As Custom.MyClientCategory

#End Region

#Region "Order Status"

    ''' <summary>
    ''' These are mutable fields, not constants. Reassigning one changes the status text for every
    ''' reader, including any code that compares a status against it.
    ''' </summary>
    Public OrdStatusSent25p As String = "Sending To Fabrikam"
    Public OrdStatusRecvBy5p As String = "Received By Fabrikam"
    Public OrdStatusRejBy5p As String = "Rejected By Fabrikam"
    Public OrdStatusPrepforExch As String = "Waiting in Q on Exch Link"
    Public OrdStatusSentToExch As String = "Sent to Exch"
    Public OrdStatusRejByExch As String = "Rejected By Exch"
    Public OrdStatusConfByExch As String = "Pending"
    Public OrdStatusPartlyExec As String = "Partly Executed"
    Public OrdStatusExec As String = "Fully Executed"
    Public OrdStatusCanceled As String = "Cancelled"
    Public OrdStatusFrozen As String = "Frozen"
    Public OrdStatusAHPlaced As String = "AH Placed"
    Public OrdStatusAHModified As String = "AH Modified"
    Public OrdStatusAHCancelled As String = "AH Cancelled"
    Public OrdStatusSLTriggred As String = "SL Triggered"
    Public OrdStatusFailedToSend As String = "Failed To Send"

#End Region

    Public g_MF_NSE_ScripName As New AutoCompleteStringCollection
    Public g_MF_BSE_ScripName As New AutoCompleteStringCollection
    ''' <summary>
    ''' Declared with no As clause, so its type is Object and calls made through it are late bound.
    ''' </summary>
    Public g_ClientCodeForAutoFill = New AutoCompleteStringCollection

    '' ''======AliasCode AutoFill==========
    Public g_ALIASCodeForAutoFill As New AutoCompleteStringCollection

    Public g_Currency_ScripName As New AutoCompleteStringCollection

    ''' <summary>
    ''' Holds the same path as g_ErrLog, with no trailing separator. Callers have to add one before
    ''' appending a file name.
    ''' </summary>
    Public Subdirectory As String = System.Windows.Forms.Application.StartupPath & "\" & "Logs"
    Public g_LastSelectScripCode As String
    Public g_ClientCode As String
    Public g_OrderRequestCode As String
    ''' <summary>
    ''' The master file names carry no folder, unlike the StartupPath-based entries below. Passed
    ''' straight to a file API, they resolve against the current working directory.
    ''' </summary>
    Public MasterFile_NSECash As String = "ScripMasterNseCash.bin"
    Public MasterFile_NSEFO As String = "ScripMasterNseFO.bin"
    Public MasterFile_BSECash As String = "ScripMasterBseCash.bin"
    Public MasterFile_Currency As String = "ScripMasterCurrency.bin"
    Public MasterFile_MCX As String = "ScripMasterMDComm.bin"
    Public MasterFile_NCDEX As String = "ScripMasterNDComm.bin"
    Public MasterFile_MF As String = "SchemeMasterMF.bin"
    Public MasterFile_Login As String = System.Windows.Forms.Application.StartupPath & "\" & "Login.cfg"
    Public g_OtherWinPosition As String = System.Windows.Forms.Application.StartupPath & "\" & "OpenedOtherWindow"
    Public g_MWPosition As String = System.Windows.Forms.Application.StartupPath & "\" & "OpenMW"
    Public g_ErrLog As String = System.Windows.Forms.Application.StartupPath & "\" & "Logs"
    Public g_ActivityLog As String = System.Windows.Forms.Application.StartupPath & "\" & "LRep.txt"
    Public g_GeneralSetting As String = System.Windows.Forms.Application.StartupPath & "\" & "MainSetting"
    ''' <summary>
    ''' This file and the Bind file sit inside the Logs folder. Writing either one fails if that
    ''' folder does not exist yet.
    ''' </summary>
    Public g_sReportWinSetting As String = System.Windows.Forms.Application.StartupPath & "\" & "Logs\Rwsetting.gsc"
    Public g_BindingSetting As String = System.Windows.Forms.Application.StartupPath & "\" & "Logs\Bind"
    Public g_HoEquityCalls As String = System.Windows.Forms.Application.StartupPath & "\" & "EquityCalls.txt"
    Public g_HoFOCalls As String = System.Windows.Forms.Application.StartupPath & "\" & "FOCalls.txt"
    Public g_MarketNews As String = System.Windows.Forms.Application.StartupPath & "\" & "MarketNews.txt"
    Public g_MachineFile As String = System.Windows.Forms.Application.StartupPath & "\" & "mneu.gsc"
    Public g_MSMQDllName As String = System.Windows.Forms.Application.StartupPath & "\" & "ReadMSMQ.dll"
    Public g_ChartDllName As String = System.Windows.Forms.Application.StartupPath & "\" & "MyChart.dll"
    Public g_SurveillanceDllName As String = System.Windows.Forms.Application.StartupPath & "\" & "Surveillance.dll"
    Public g_BellFileName As String = "TTBell.wav"
    Public g_WaitSign As String = "wait.gif"
    Public g_Functions As String = "Functions.dll"
    Public g_TCPConnection As String = "TcpClientConnector.dll"

    Public g_IPWorkDLL1 As String = "nsoftware.IPWorks.dll"
    Public g_IPWorkDLL2 As String = "nsoftware.System.dll"
    Public g_MutualFund As String = "Mutual_Fund.dll"
    Public g_MFLibrary As String = "ControlLibrary1.dll"
    Public g_TCPWraper As String = "TcpWraper.dll"
    Public g_DailyAtivityLow As String = ""
    Public FGroupHeaderMaster As String = System.Windows.Forms.Application.StartupPath & "\" & "GroupHeaderMaster.xml"
    Public FGroupMaster As String = System.Windows.Forms.Application.StartupPath & "\" & "GroupMaster.xml"
    Public FGroupDetails As String = System.Windows.Forms.Application.StartupPath & "\" & "GroupDetails.xml"

    ''' <summary>
    ''' The order and trade log paths end with a backslash, unlike the other folder paths here, so a
    ''' file name can be appended directly.
    ''' </summary>
    Public g_OrderLog As String = System.Windows.Forms.Application.StartupPath + "\Logs\"
    Public g_TradeLog As String = System.Windows.Forms.Application.StartupPath + "\Logs\"

    ''' <summary>
    ''' No As clause, so the field is typed Object and holds a String.
    ''' </summary>
    Public g_PropriteryID = "10975"
    ''' <summary>
    ''' Every colour uses alpha 255, so each one is fully opaque.
    ''' </summary>
    Public clr5PRED As System.Drawing.Color = System.Drawing.Color.FromArgb(255, 178, 39, 62)
    Public clrDARKRED As System.Drawing.Color = System.Drawing.Color.FromArgb(255, 128, 0, 0)
    Public clrLIGHTRED As System.Drawing.Color = System.Drawing.Color.FromArgb(255, 255, 240, 240)
    Public clrFORMBCOLOR As System.Drawing.Color = System.Drawing.Color.FromArgb(255, 230, 232, 247)
    Public clrBUTTONBCOLOR As System.Drawing.Color = Color.Silver

    ''' <summary>
    ''' Each window kind gets its own OtherWindowPosition instance, so saving one position never
    ''' overwrites another.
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

End Module
