Partial Class MainMDI
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainMDI))
        Me.NewWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CascadeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TileVerticalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TileHorizontalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ArrangeIconsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.lblLoginMessages = New System.Windows.Forms.Label()
        Me.grbMessageBox = New System.Windows.Forms.GroupBox()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.OFDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.LblUserName = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.C1CommandDock1 = New C1.Win.C1Command.C1CommandDock()
        Me.C1DockingTab1 = New C1.Win.C1Command.C1DockingTab()
        Me.TbConfirmation = New C1.Win.C1Command.C1DockingTabPage()
        Me.rtxtConfirmation = New System.Windows.Forms.RichTextBox()
        Me.Tbiiflequitycalls = New C1.Win.C1Command.C1DockingTabPage()
        Me.txt5pcalls = New System.Windows.Forms.TextBox()
        Me.tbsysmessage = New C1.Win.C1Command.C1DockingTabPage()
        Me.txtSys = New System.Windows.Forms.RichTextBox()
        Me.Tbmarketnews = New C1.Win.C1Command.C1DockingTabPage()
        Me.txtMarketNews = New System.Windows.Forms.TextBox()
        Me.tbcallscurrency = New C1.Win.C1Command.C1DockingTabPage()
        Me.TxtCurrencyCalls = New System.Windows.Forms.TextBox()
        Me.TbExchMessage = New C1.Win.C1Command.C1DockingTabPage()
        Me.txtMessage = New System.Windows.Forms.RichTextBox()
        Me.tbCurrencyExchMessage = New C1.Win.C1Command.C1DockingTabPage()
        Me.rtxtCurrencyMessage = New System.Windows.Forms.RichTextBox()
        Me.TbCommodityexchmessages = New C1.Win.C1Command.C1DockingTabPage()
        Me.TxtMessageComm = New System.Windows.Forms.RichTextBox()
        Me.TxtCommodityCalls = New System.Windows.Forms.TextBox()
        Me.SDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.DJ = New System.Windows.Forms.ImageList(Me.components)
        Me.lblMinVersion = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageFind = New System.Windows.Forms.ImageList(Me.components)
        Me.CategoryImgList = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlMenuPanel = New System.Windows.Forms.Panel()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.lblIndiceID2 = New System.Windows.Forms.Label()
        Me.lblIndiceID1 = New System.Windows.Forms.Label()
        Me.imgSensexIndicator = New System.Windows.Forms.PictureBox()
        Me.imgNiftyIndicator = New System.Windows.Forms.PictureBox()
        Me.lblSensexChange = New System.Windows.Forms.Label()
        Me.lblSensexText = New System.Windows.Forms.Label()
        Me.lblNIFTYText = New System.Windows.Forms.Label()
        Me.lblNiftyChange = New System.Windows.Forms.Label()
        Me.lblNiftyLTP = New System.Windows.Forms.Label()
        Me.lblSensexLtp = New System.Windows.Forms.Label()
        Me.pnlPermaSetings = New System.Windows.Forms.Panel()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.tsdMyProfile = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuMyProfileAcc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMydetailsAcc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPasswordchangeAcc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyofKYCAcc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLedgerAcc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBillsAcc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMyAccountSummaryAcc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChargesAcc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelayedPayinAcc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTradeDetailsAcc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuListingAcc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPortfolioAcc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDPAcc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProfileAcc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuISINListingAcc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSellauthorize = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMargint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSTTCertificateAcc = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip5 = New System.Windows.Forms.ToolStrip()
        Me.tsdSettings = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuGeneralSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDownloadLtVer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDownloadMasterLevel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBroadcastSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReconnectMNU = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChangeBroadcast = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLinksLevel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNSE = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBSE = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu5paisa = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRBILink = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSEBI = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRiskDisclosureLink = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIndicativeMargin = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLockTerminal = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnMyAccount = New System.Windows.Forms.Button()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.btnOthersSettings = New System.Windows.Forms.Button()
        Me.btnPHelp = New System.Windows.Forms.Button()
        Me.pnlHome = New System.Windows.Forms.Panel()
        Me.btnMutualFund1 = New System.Windows.Forms.Button()
        Me.ToolStrip6 = New System.Windows.Forms.ToolStrip()
        Me.tsdMutualFund = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel24 = New System.Windows.Forms.Panel()
        Me.Panel25 = New System.Windows.Forms.Panel()
        Me.seperatorPayinout = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.seperatorWatchlist = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.btnWatchList = New System.Windows.Forms.Button()
        Me.seperatorBook = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.seperatorSell = New System.Windows.Forms.Panel()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.Panel23 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.sepratorBuy = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnBuy = New System.Windows.Forms.Button()
        Me.tsMarketWatch = New System.Windows.Forms.ToolStrip()
        Me.tsdMarketWatch = New System.Windows.Forms.ToolStripDropDownButton()
        Me.NewMarketWatchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenMarketWatchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnBook = New System.Windows.Forms.Button()
        Me.btnSell = New System.Windows.Forms.Button()
        Me.btnFundTransfer = New System.Windows.Forms.Button()
        Me.btnLedger = New System.Windows.Forms.Button()
        Me.pnlMarket = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.btnAnalysis = New System.Windows.Forms.Button()
        Me.ToolStrip4 = New System.Windows.Forms.ToolStrip()
        Me.TSMAnalysis = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuMarketAnalyzer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSecurityInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip()
        Me.TSMSpecialOrders = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.BuyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SellToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnucoverorder = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnucoverBuy = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnucoverSell = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOfferforSell = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOTB = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.BuyToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SellToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.BasketOrderToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TSmSnapQuote = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsmMarketDepth = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.BtnSIP = New System.Windows.Forms.Button()
        Me.BtnMutualFund = New System.Windows.Forms.Button()
        Me.btnIPO = New System.Windows.Forms.Button()
        Me.btnSpecialOrders = New System.Windows.Forms.Button()
        Me.btnMarketStatus = New System.Windows.Forms.Button()
        Me.btnSnapQuotes = New System.Windows.Forms.Button()
        Me.MenuStripMain = New System.Windows.Forms.MenuStrip()
        Me.lblMenuHome = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblMenuMarket = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTxtTime = New System.Windows.Forms.ToolStripTextBox()
        Me.MenuNewHome = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuNewMarket = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLogin = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuLogout = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuReconnect = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuChangeBastServer = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuLock = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuUnlock = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDownloadNewVersion = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuChangePwd = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.TLClientVerification = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAgentLogin = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAgentLogout = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMarket = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMarketWatch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMarketWatchNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMarketWatchOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMarketWatchSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMFMarketWatch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMarketAnalyser = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuMarketAnalEquity = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuMarketanalCommodity = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMarketDepth = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCombinedSnapWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChart = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPriceAlerts = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIndices = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuIPO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOFS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuBuy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSell = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAMO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAMOBuy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAMOSell = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSMOOrder = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSmoBuy = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSmoSell = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpreadOrderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SimultaneousOrderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuTicker = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSecurityInformation = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOptionCalculator = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDownloadMasters = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.AddScripToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOrderBook = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTradeBook = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNetPosition = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMargin = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHoldings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMFReportBook = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSpreadOrdBook = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuConfirmation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExchMessages = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSpanMarginDetail = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSpanMarginEquity = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSpanMarginCommodity = New System.Windows.Forms.ToolStripMenuItem()
        Me.SentimentHeatMapToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSip = New System.Windows.Forms.ToolStripMenuItem()
        Me.OrderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSipOrdEQ = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSipOrdMF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSipRptEQ = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSipEqOrdRpt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSipEqTransRpt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSipRptComm = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMyAccount = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProfile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuContactdetails = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPasswordChangeReset = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuActivationStatus = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLedger = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuContractNote = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSTTCertificate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuConfirmationNote = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBills = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDailyBills = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFundTransfer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMyAccountSummary = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCharges = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelayedPayin = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuISB2P = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSTT = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTradeDetails = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuListing = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVolume = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPortfolioTracker = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDP = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDPProfile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDPHolding = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDPTransaction = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDPISINListing = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFormFormats = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBrkrgPlan = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLinks = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNationalStockExchangeofIndia = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStockExchangeOfMumbai = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSecuritiesandExchngeBoardofIndia = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIndiaEllevexWebsite = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrivacyPolicy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDisclaimer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRBI = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRiskDisclosure = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRiskDisNSECash = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRiskDisNSEDerivatives = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRiskDisBSECash = New System.Windows.Forms.ToolStripMenuItem()
        Me.CurrencyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuComplaintsArbitrationForms = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInvestmentinIndianCompanies = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddNewScrip = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuScripDetail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuApplicationDiagonosisTool = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSetControlKeys = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCustomizeTT = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuResetPLM = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUploadOrder = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mnushortcuts = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMarketStatus = New System.Windows.Forms.ToolStripMenuItem()
        Me.BasketOrderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuResearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMarketMantra = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuResearchReports = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWeeklyWrap = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEnglishWW = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHindiWW = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGujaratiWW = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBELDAVEXCalls = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCommodityMantra = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPreMarketCM = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMorningsession = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAfternoonsession = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEveningSession = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuForexMantra = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDowJonesNewsWire = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuETNowTVVideo = New System.Windows.Forms.ToolStripMenuItem()
        Me.TradeWizToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FINDNewsAnalyticsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewsAnalatyicsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuManager = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeptOrders = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWire = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuManagerMargin = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCommManagerMargin = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEQManagerMargin = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRealTimeClientPosition = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShortClient = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClientActivation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCommActivation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCommWebWire = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClientMapView = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuGurukul = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBAQTTest = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindows = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWinAboutUS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCascade = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTileVertical = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTileHorizontal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCloseAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuArrangeIcons = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuContactUs = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Support5paisacomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogoutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnIndicesChange = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.LblSebi = New System.Windows.Forms.ToolStripStatusLabel()
        Me.VolumeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PLSummaryRealizedToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TrackerUnrealizedToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miniToolStrip = New System.Windows.Forms.ToolStrip()
        Me.mnucommoditylink = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScripAdd1 = New ScripAdd()
        Me.ServerAnalyserToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.grbMessageBox.SuspendLayout()
        CType(Me.C1CommandDock1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1CommandDock1.SuspendLayout()
        CType(Me.C1DockingTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1DockingTab1.SuspendLayout()
        Me.TbConfirmation.SuspendLayout()
        Me.Tbiiflequitycalls.SuspendLayout()
        Me.tbsysmessage.SuspendLayout()
        Me.Tbmarketnews.SuspendLayout()
        Me.tbcallscurrency.SuspendLayout()
        Me.TbExchMessage.SuspendLayout()
        Me.tbCurrencyExchMessage.SuspendLayout()
        Me.TbCommodityexchmessages.SuspendLayout()
        Me.pnlMenuPanel.SuspendLayout()
        Me.Panel12.SuspendLayout()
        CType(Me.imgSensexIndicator, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgNiftyIndicator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPermaSetings.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.ToolStrip5.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.pnlHome.SuspendLayout()
        Me.ToolStrip6.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.seperatorPayinout.SuspendLayout()
        Me.seperatorWatchlist.SuspendLayout()
        Me.seperatorBook.SuspendLayout()
        Me.seperatorSell.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.sepratorBuy.SuspendLayout()
        Me.tsMarketWatch.SuspendLayout()
        Me.pnlMarket.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.ToolStrip4.SuspendLayout()
        Me.ToolStrip3.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.MenuStripMain.SuspendLayout()
        Me.MenuStrip.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'NewWindowToolStripMenuItem
        '
        Me.NewWindowToolStripMenuItem.Name = "NewWindowToolStripMenuItem"
        Me.NewWindowToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.NewWindowToolStripMenuItem.Text = "&New Window"
        '
        'CascadeToolStripMenuItem
        '
        Me.CascadeToolStripMenuItem.Name = "CascadeToolStripMenuItem"
        Me.CascadeToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.CascadeToolStripMenuItem.Text = "&Cascade"
        '
        'TileVerticalToolStripMenuItem
        '
        Me.TileVerticalToolStripMenuItem.Name = "TileVerticalToolStripMenuItem"
        Me.TileVerticalToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.TileVerticalToolStripMenuItem.Text = "Tile &Vertical"
        '
        'TileHorizontalToolStripMenuItem
        '
        Me.TileHorizontalToolStripMenuItem.Name = "TileHorizontalToolStripMenuItem"
        Me.TileHorizontalToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.TileHorizontalToolStripMenuItem.Text = "Tile &Horizontal"
        '
        'CloseAllToolStripMenuItem
        '
        Me.CloseAllToolStripMenuItem.Name = "CloseAllToolStripMenuItem"
        Me.CloseAllToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.CloseAllToolStripMenuItem.Text = "C&lose All"
        '
        'ArrangeIconsToolStripMenuItem
        '
        Me.ArrangeIconsToolStripMenuItem.Name = "ArrangeIconsToolStripMenuItem"
        Me.ArrangeIconsToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.ArrangeIconsToolStripMenuItem.Text = "&Arrange Icons"
        '
        'Timer1
        '
        Me.Timer1.Interval = 15000
        '
        'Timer2
        '
        Me.Timer2.Interval = 7000
        '
        'lblLoginMessages
        '
        Me.lblLoginMessages.BackColor = System.Drawing.Color.Transparent
        Me.lblLoginMessages.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoginMessages.ForeColor = System.Drawing.Color.Black
        Me.lblLoginMessages.Location = New System.Drawing.Point(6, 10)
        Me.lblLoginMessages.Name = "lblLoginMessages"
        Me.lblLoginMessages.Size = New System.Drawing.Size(684, 23)
        Me.lblLoginMessages.TabIndex = 26
        Me.lblLoginMessages.Text = "Label1"
        '
        'grbMessageBox
        '
        Me.grbMessageBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.grbMessageBox.Controls.Add(Me.LinkLabel1)
        Me.grbMessageBox.Controls.Add(Me.Label1)
        Me.grbMessageBox.Controls.Add(Me.ProgressBar1)
        Me.grbMessageBox.Controls.Add(Me.lblLoginMessages)
        Me.grbMessageBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grbMessageBox.Location = New System.Drawing.Point(104, 318)
        Me.grbMessageBox.Name = "grbMessageBox"
        Me.grbMessageBox.Size = New System.Drawing.Size(693, 86)
        Me.grbMessageBox.TabIndex = 27
        Me.grbMessageBox.TabStop = False
        Me.grbMessageBox.Visible = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(389, 67)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(288, 13)
        Me.LinkLabel1.TabIndex = 29
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "http://trade.broker.example/Download/TradeStationSetup.msi"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 66)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(374, 13)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "In case of problem in downloading new EXE than please use the following link"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(5, 34)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(685, 21)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 27
        Me.ProgressBar1.Visible = False
        '
        'OFDialog1
        '
        Me.OFDialog1.FileName = "OpenFileDialog1"
        '
        'LblUserName
        '
        Me.LblUserName.AutoSize = True
        Me.LblUserName.BackColor = System.Drawing.Color.Transparent
        Me.LblUserName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUserName.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.LblUserName.Location = New System.Drawing.Point(673, 7)
        Me.LblUserName.Name = "LblUserName"
        Me.LblUserName.Size = New System.Drawing.Size(0, 15)
        Me.LblUserName.TabIndex = 118
        Me.LblUserName.Visible = False
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 1000
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "Add Scrip"
        '
        'C1CommandDock1
        '
        Me.C1CommandDock1.BackColor = System.Drawing.Color.Gray
        Me.C1CommandDock1.Controls.Add(Me.C1DockingTab1)
        Me.C1CommandDock1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.C1CommandDock1.Id = 1
        Me.C1CommandDock1.Location = New System.Drawing.Point(0, 573)
        Me.C1CommandDock1.Name = "C1CommandDock1"
        Me.C1CommandDock1.Size = New System.Drawing.Size(1354, 91)
        '
        'C1DockingTab1
        '
        Me.C1DockingTab1.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.C1DockingTab1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.C1DockingTab1.CanAutoHide = True
        Me.C1DockingTab1.CanCloseTabs = True
        Me.C1DockingTab1.CanMoveTabs = True
        Me.C1DockingTab1.Controls.Add(Me.TbConfirmation)
        Me.C1DockingTab1.Controls.Add(Me.Tbiiflequitycalls)
        Me.C1DockingTab1.Controls.Add(Me.tbsysmessage)
        Me.C1DockingTab1.Controls.Add(Me.Tbmarketnews)
        Me.C1DockingTab1.Controls.Add(Me.tbcallscurrency)
        Me.C1DockingTab1.Controls.Add(Me.TbExchMessage)
        Me.C1DockingTab1.Controls.Add(Me.tbCurrencyExchMessage)
        Me.C1DockingTab1.Controls.Add(Me.TbCommodityexchmessages)
        Me.C1DockingTab1.HotTrack = True
        Me.C1DockingTab1.Location = New System.Drawing.Point(0, 0)
        Me.C1DockingTab1.Name = "C1DockingTab1"
        Me.C1DockingTab1.SelectedIndex = 11
        Me.C1DockingTab1.ShowCaption = True
        Me.C1DockingTab1.Size = New System.Drawing.Size(1354, 91)
        Me.C1DockingTab1.SplitterWidth = 1
        Me.C1DockingTab1.TabAreaBackColor = System.Drawing.Color.Gray
        Me.C1DockingTab1.TabAreaBorder = True
        Me.C1DockingTab1.TabIndex = 0
        Me.C1DockingTab1.TabSizeMode = C1.Win.C1Command.TabSizeModeEnum.Fit
        Me.C1DockingTab1.TabsSpacing = 5
        Me.C1DockingTab1.TabStyle = C1.Win.C1Command.TabStyleEnum.VS2005
        Me.C1DockingTab1.VisualStyle = C1.Win.C1Command.VisualStyle.Custom
        Me.C1DockingTab1.VisualStyleBase = C1.Win.C1Command.VisualStyle.Office2007Black
        '
        'TbConfirmation
        '
        Me.TbConfirmation.Controls.Add(Me.rtxtConfirmation)
        Me.TbConfirmation.Location = New System.Drawing.Point(0, 1)
        Me.TbConfirmation.Name = "TbConfirmation"
        Me.TbConfirmation.Size = New System.Drawing.Size(1354, 66)
        Me.TbConfirmation.TabIndex = 1
        Me.TbConfirmation.Text = "Confirmations"
        '
        'rtxtConfirmation
        '
        Me.rtxtConfirmation.BackColor = System.Drawing.Color.White
        Me.rtxtConfirmation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtxtConfirmation.Location = New System.Drawing.Point(0, 20)
        Me.rtxtConfirmation.Name = "rtxtConfirmation"
        Me.rtxtConfirmation.ReadOnly = True
        Me.rtxtConfirmation.Size = New System.Drawing.Size(1354, 46)
        Me.rtxtConfirmation.TabIndex = 1
        Me.rtxtConfirmation.Text = ""
        '
        'Tbiiflequitycalls
        '
        Me.Tbiiflequitycalls.Controls.Add(Me.txt5pcalls)
        Me.Tbiiflequitycalls.Location = New System.Drawing.Point(0, 1)
        Me.Tbiiflequitycalls.Name = "Tbiiflequitycalls"
        Me.Tbiiflequitycalls.Size = New System.Drawing.Size(1354, 66)
        Me.Tbiiflequitycalls.TabIndex = 2
        Me.Tbiiflequitycalls.Text = "Equity Calls"
        '
        'txt5pcalls
        '
        Me.txt5pcalls.BackColor = System.Drawing.Color.White
        Me.txt5pcalls.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt5pcalls.Location = New System.Drawing.Point(0, 20)
        Me.txt5pcalls.Multiline = True
        Me.txt5pcalls.Name = "txt5pcalls"
        Me.txt5pcalls.ReadOnly = True
        Me.txt5pcalls.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt5pcalls.Size = New System.Drawing.Size(1354, 46)
        Me.txt5pcalls.TabIndex = 1
        '
        'tbsysmessage
        '
        Me.tbsysmessage.Controls.Add(Me.txtSys)
        Me.tbsysmessage.Location = New System.Drawing.Point(0, 1)
        Me.tbsysmessage.Name = "tbsysmessage"
        Me.tbsysmessage.Size = New System.Drawing.Size(1354, 66)
        Me.tbsysmessage.TabIndex = 0
        Me.tbsysmessage.Text = "Messages"
        '
        'txtSys
        '
        Me.txtSys.BackColor = System.Drawing.Color.White
        Me.txtSys.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtSys.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSys.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSys.Location = New System.Drawing.Point(0, 20)
        Me.txtSys.Name = "txtSys"
        Me.txtSys.ReadOnly = True
        Me.txtSys.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtSys.Size = New System.Drawing.Size(1354, 46)
        Me.txtSys.TabIndex = 1
        Me.txtSys.Text = ""
        '
        'Tbmarketnews
        '
        Me.Tbmarketnews.Controls.Add(Me.txtMarketNews)
        Me.Tbmarketnews.Location = New System.Drawing.Point(0, 1)
        Me.Tbmarketnews.Name = "Tbmarketnews"
        Me.Tbmarketnews.Size = New System.Drawing.Size(1354, 66)
        Me.Tbmarketnews.TabIndex = 4
        Me.Tbmarketnews.Text = "Market News"
        '
        'txtMarketNews
        '
        Me.txtMarketNews.BackColor = System.Drawing.Color.White
        Me.txtMarketNews.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMarketNews.Location = New System.Drawing.Point(0, 20)
        Me.txtMarketNews.Multiline = True
        Me.txtMarketNews.Name = "txtMarketNews"
        Me.txtMarketNews.ReadOnly = True
        Me.txtMarketNews.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMarketNews.Size = New System.Drawing.Size(1354, 46)
        Me.txtMarketNews.TabIndex = 1
        '
        'tbcallscurrency
        '
        Me.tbcallscurrency.CaptionText = "Currency calls"
        Me.tbcallscurrency.Controls.Add(Me.TxtCurrencyCalls)
        Me.tbcallscurrency.Location = New System.Drawing.Point(0, 1)
        Me.tbcallscurrency.Name = "tbcallscurrency"
        Me.tbcallscurrency.Size = New System.Drawing.Size(1354, 66)
        Me.tbcallscurrency.TabIndex = 10
        Me.tbcallscurrency.Text = "Currency calls"
        '
        'TxtCurrencyCalls
        '
        Me.TxtCurrencyCalls.BackColor = System.Drawing.Color.White
        Me.TxtCurrencyCalls.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtCurrencyCalls.Location = New System.Drawing.Point(0, 20)
        Me.TxtCurrencyCalls.Multiline = True
        Me.TxtCurrencyCalls.Name = "TxtCurrencyCalls"
        Me.TxtCurrencyCalls.ReadOnly = True
        Me.TxtCurrencyCalls.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtCurrencyCalls.Size = New System.Drawing.Size(1354, 46)
        Me.TxtCurrencyCalls.TabIndex = 0
        '
        'TbExchMessage
        '
        Me.TbExchMessage.Controls.Add(Me.txtMessage)
        Me.TbExchMessage.Location = New System.Drawing.Point(0, 1)
        Me.TbExchMessage.Name = "TbExchMessage"
        Me.TbExchMessage.Size = New System.Drawing.Size(1354, 66)
        Me.TbExchMessage.TabIndex = 5
        Me.TbExchMessage.Text = "Exch Messages"
        '
        'txtMessage
        '
        Me.txtMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMessage.Location = New System.Drawing.Point(0, 20)
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.ReadOnly = True
        Me.txtMessage.Size = New System.Drawing.Size(1354, 46)
        Me.txtMessage.TabIndex = 0
        Me.txtMessage.Text = ""
        '
        'tbCurrencyExchMessage
        '
        Me.tbCurrencyExchMessage.Controls.Add(Me.rtxtCurrencyMessage)
        Me.tbCurrencyExchMessage.Location = New System.Drawing.Point(0, 1)
        Me.tbCurrencyExchMessage.Name = "tbCurrencyExchMessage"
        Me.tbCurrencyExchMessage.Size = New System.Drawing.Size(1354, 66)
        Me.tbCurrencyExchMessage.TabIndex = 9
        Me.tbCurrencyExchMessage.Text = "Exch. Message (Currency)"
        '
        'rtxtCurrencyMessage
        '
        Me.rtxtCurrencyMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtxtCurrencyMessage.Location = New System.Drawing.Point(0, 20)
        Me.rtxtCurrencyMessage.Name = "rtxtCurrencyMessage"
        Me.rtxtCurrencyMessage.Size = New System.Drawing.Size(1354, 46)
        Me.rtxtCurrencyMessage.TabIndex = 0
        Me.rtxtCurrencyMessage.Text = ""
        '
        'TbCommodityexchmessages
        '
        Me.TbCommodityexchmessages.Controls.Add(Me.TxtMessageComm)
        Me.TbCommodityexchmessages.Location = New System.Drawing.Point(0, 1)
        Me.TbCommodityexchmessages.Name = "TbCommodityexchmessages"
        Me.TbCommodityexchmessages.Size = New System.Drawing.Size(1354, 66)
        Me.TbCommodityexchmessages.TabIndex = 0
        Me.TbCommodityexchmessages.Text = "Exch Messages (Commodity)"
        '
        'TxtMessageComm
        '
        Me.TxtMessageComm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtMessageComm.Location = New System.Drawing.Point(0, 20)
        Me.TxtMessageComm.Name = "TxtMessageComm"
        Me.TxtMessageComm.ReadOnly = True
        Me.TxtMessageComm.Size = New System.Drawing.Size(1354, 46)
        Me.TxtMessageComm.TabIndex = 0
        Me.TxtMessageComm.Text = ""
        '
        'TxtCommodityCalls
        '
        Me.TxtCommodityCalls.BackColor = System.Drawing.Color.White
        Me.TxtCommodityCalls.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtCommodityCalls.Location = New System.Drawing.Point(0, 20)
        Me.TxtCommodityCalls.Multiline = True
        Me.TxtCommodityCalls.Name = "TxtCommodityCalls"
        Me.TxtCommodityCalls.ReadOnly = True
        Me.TxtCommodityCalls.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtCommodityCalls.Size = New System.Drawing.Size(1362, 46)
        Me.TxtCommodityCalls.TabIndex = 2
        Me.TxtCommodityCalls.Visible = False
        '
        'Timer3
        '
        Me.Timer3.Interval = 300000
        '
        'DJ
        '
        Me.DJ.ImageStream = CType(resources.GetObject("DJ.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.DJ.TransparentColor = System.Drawing.Color.Transparent
        Me.DJ.Images.SetKeyName(0, "djicon-bott.gif")
        Me.DJ.Images.SetKeyName(1, "djicon-read-bott.gif")
        '
        'lblMinVersion
        '
        Me.lblMinVersion.AutoSize = True
        Me.lblMinVersion.Location = New System.Drawing.Point(982, 729)
        Me.lblMinVersion.Name = "lblMinVersion"
        Me.lblMinVersion.Size = New System.Drawing.Size(0, 13)
        Me.lblMinVersion.TabIndex = 139
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "on.jpg")
        Me.ImageList1.Images.SetKeyName(1, "off.jpg")
        '
        'ImageFind
        '
        Me.ImageFind.ImageStream = CType(resources.GetObject("ImageFind.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageFind.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageFind.Images.SetKeyName(0, "findico-unread.gif")
        Me.ImageFind.Images.SetKeyName(1, "findico-read.gif")
        '
        'CategoryImgList
        '
        Me.CategoryImgList.ImageStream = CType(resources.GetObject("CategoryImgList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.CategoryImgList.TransparentColor = System.Drawing.Color.Transparent
        Me.CategoryImgList.Images.SetKeyName(0, "blue.gif")
        Me.CategoryImgList.Images.SetKeyName(1, "diamond.gif")
        Me.CategoryImgList.Images.SetKeyName(2, "gold.gif")
        Me.CategoryImgList.Images.SetKeyName(3, "platinum.gif")
        Me.CategoryImgList.Images.SetKeyName(4, "silver.gif")
        '
        'pnlMenuPanel
        '
        Me.pnlMenuPanel.Controls.Add(Me.Panel12)
        Me.pnlMenuPanel.Controls.Add(Me.pnlPermaSetings)
        Me.pnlMenuPanel.Controls.Add(Me.pnlHome)
        Me.pnlMenuPanel.Controls.Add(Me.pnlMarket)
        Me.pnlMenuPanel.Controls.Add(Me.MenuStripMain)
        Me.pnlMenuPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMenuPanel.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlMenuPanel.Location = New System.Drawing.Point(0, 24)
        Me.pnlMenuPanel.Name = "pnlMenuPanel"
        Me.pnlMenuPanel.Size = New System.Drawing.Size(1354, 54)
        Me.pnlMenuPanel.TabIndex = 142
        '
        'Panel12
        '
        Me.Panel12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel12.BackColor = System.Drawing.Color.Transparent
        Me.Panel12.Controls.Add(Me.lblIndiceID2)
        Me.Panel12.Controls.Add(Me.lblIndiceID1)
        Me.Panel12.Controls.Add(Me.imgSensexIndicator)
        Me.Panel12.Controls.Add(Me.imgNiftyIndicator)
        Me.Panel12.Controls.Add(Me.lblSensexChange)
        Me.Panel12.Controls.Add(Me.lblSensexText)
        Me.Panel12.Controls.Add(Me.lblNIFTYText)
        Me.Panel12.Controls.Add(Me.lblNiftyChange)
        Me.Panel12.Controls.Add(Me.lblNiftyLTP)
        Me.Panel12.Controls.Add(Me.lblSensexLtp)
        Me.Panel12.Location = New System.Drawing.Point(1100, -9)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(260, 62)
        Me.Panel12.TabIndex = 18
        '
        'lblIndiceID2
        '
        Me.lblIndiceID2.AutoSize = True
        Me.lblIndiceID2.Location = New System.Drawing.Point(141, 0)
        Me.lblIndiceID2.Name = "lblIndiceID2"
        Me.lblIndiceID2.Size = New System.Drawing.Size(0, 13)
        Me.lblIndiceID2.TabIndex = 11
        Me.lblIndiceID2.Visible = False
        '
        'lblIndiceID1
        '
        Me.lblIndiceID1.AutoSize = True
        Me.lblIndiceID1.Location = New System.Drawing.Point(42, 3)
        Me.lblIndiceID1.Name = "lblIndiceID1"
        Me.lblIndiceID1.Size = New System.Drawing.Size(0, 13)
        Me.lblIndiceID1.TabIndex = 10
        Me.lblIndiceID1.Visible = False
        '
        'imgSensexIndicator
        '
        Me.imgSensexIndicator.BackColor = System.Drawing.Color.Transparent
        Me.imgSensexIndicator.Location = New System.Drawing.Point(139, 14)
        Me.imgSensexIndicator.Name = "imgSensexIndicator"
        Me.imgSensexIndicator.Size = New System.Drawing.Size(14, 10)
        Me.imgSensexIndicator.TabIndex = 9
        Me.imgSensexIndicator.TabStop = False
        '
        'imgNiftyIndicator
        '
        Me.imgNiftyIndicator.BackColor = System.Drawing.Color.Transparent
        Me.imgNiftyIndicator.Location = New System.Drawing.Point(7, 14)
        Me.imgNiftyIndicator.Name = "imgNiftyIndicator"
        Me.imgNiftyIndicator.Size = New System.Drawing.Size(14, 10)
        Me.imgNiftyIndicator.TabIndex = 8
        Me.imgNiftyIndicator.TabStop = False
        '
        'lblSensexChange
        '
        Me.lblSensexChange.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSensexChange.ForeColor = System.Drawing.Color.Red
        Me.lblSensexChange.Location = New System.Drawing.Point(134, 43)
        Me.lblSensexChange.Name = "lblSensexChange"
        Me.lblSensexChange.Size = New System.Drawing.Size(104, 16)
        Me.lblSensexChange.TabIndex = 7
        Me.lblSensexChange.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSensexText
        '
        Me.lblSensexText.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblSensexText.AutoSize = True
        Me.lblSensexText.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSensexText.Location = New System.Drawing.Point(151, 11)
        Me.lblSensexText.Name = "lblSensexText"
        Me.lblSensexText.Size = New System.Drawing.Size(107, 13)
        Me.lblSensexText.TabIndex = 1
        Me.lblSensexText.Text = "CNX NIFTY JUNIOR"
        '
        'lblNIFTYText
        '
        Me.lblNIFTYText.BackColor = System.Drawing.Color.Transparent
        Me.lblNIFTYText.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNIFTYText.Location = New System.Drawing.Point(20, 12)
        Me.lblNIFTYText.Name = "lblNIFTYText"
        Me.lblNIFTYText.Size = New System.Drawing.Size(137, 17)
        Me.lblNIFTYText.TabIndex = 0
        Me.lblNIFTYText.Text = "CNX NIFTY JUNIOR"
        '
        'lblNiftyChange
        '
        Me.lblNiftyChange.BackColor = System.Drawing.Color.Transparent
        Me.lblNiftyChange.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNiftyChange.ForeColor = System.Drawing.Color.Red
        Me.lblNiftyChange.Location = New System.Drawing.Point(2, 44)
        Me.lblNiftyChange.Name = "lblNiftyChange"
        Me.lblNiftyChange.Size = New System.Drawing.Size(118, 16)
        Me.lblNiftyChange.TabIndex = 6
        Me.lblNiftyChange.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNiftyLTP
        '
        Me.lblNiftyLTP.BackColor = System.Drawing.Color.Transparent
        Me.lblNiftyLTP.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNiftyLTP.Location = New System.Drawing.Point(1, 26)
        Me.lblNiftyLTP.Name = "lblNiftyLTP"
        Me.lblNiftyLTP.Size = New System.Drawing.Size(94, 19)
        Me.lblNiftyLTP.TabIndex = 2
        Me.lblNiftyLTP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSensexLtp
        '
        Me.lblSensexLtp.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSensexLtp.Location = New System.Drawing.Point(134, 25)
        Me.lblSensexLtp.Name = "lblSensexLtp"
        Me.lblSensexLtp.Size = New System.Drawing.Size(94, 21)
        Me.lblSensexLtp.TabIndex = 3
        Me.lblSensexLtp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlPermaSetings
        '
        Me.pnlPermaSetings.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlPermaSetings.Controls.Add(Me.Panel20)
        Me.pnlPermaSetings.Controls.Add(Me.Panel2)
        Me.pnlPermaSetings.Controls.Add(Me.ToolStrip2)
        Me.pnlPermaSetings.Controls.Add(Me.ToolStrip5)
        Me.pnlPermaSetings.Controls.Add(Me.btnMyAccount)
        Me.pnlPermaSetings.Controls.Add(Me.Panel9)
        Me.pnlPermaSetings.Controls.Add(Me.btnOthersSettings)
        Me.pnlPermaSetings.Controls.Add(Me.btnPHelp)
        Me.pnlPermaSetings.Location = New System.Drawing.Point(775, 2)
        Me.pnlPermaSetings.Name = "pnlPermaSetings"
        Me.pnlPermaSetings.Size = New System.Drawing.Size(322, 49)
        Me.pnlPermaSetings.TabIndex = 17
        '
        'Panel20
        '
        Me.Panel20.BackColor = System.Drawing.Color.LightGray
        Me.Panel20.Controls.Add(Me.Panel21)
        Me.Panel20.Location = New System.Drawing.Point(305, 1)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(1, 48)
        Me.Panel20.TabIndex = 23
        '
        'Panel21
        '
        Me.Panel21.BackColor = System.Drawing.Color.LightGray
        Me.Panel21.Location = New System.Drawing.Point(74, 0)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(1, 48)
        Me.Panel21.TabIndex = 20
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.LightGray
        Me.Panel2.Controls.Add(Me.Panel11)
        Me.Panel2.Location = New System.Drawing.Point(228, 2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1, 48)
        Me.Panel2.TabIndex = 22
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.LightGray
        Me.Panel11.Location = New System.Drawing.Point(74, 0)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(1, 48)
        Me.Panel11.TabIndex = 20
        '
        'ToolStrip2
        '
        Me.ToolStrip2.BackColor = System.Drawing.Color.Transparent
        Me.ToolStrip2.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip2.Font = New System.Drawing.Font("Segoe UI", 7.0!)
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsdMyProfile, Me.ToolStripButton1})
        Me.ToolStrip2.Location = New System.Drawing.Point(228, 27)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(101, 25)
        Me.ToolStrip2.TabIndex = 8
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'tsdMyProfile
        '
        Me.tsdMyProfile.AutoSize = False
        Me.tsdMyProfile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMyProfileAcc, Me.mnuLedgerAcc, Me.mnuBillsAcc, Me.mnuMyAccountSummaryAcc, Me.mnuChargesAcc, Me.mnuTradeDetailsAcc, Me.mnuPortfolioAcc, Me.mnuDPAcc, Me.mnuSTTCertificateAcc})
        Me.tsdMyProfile.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.tsdMyProfile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsdMyProfile.Name = "tsdMyProfile"
        Me.tsdMyProfile.Size = New System.Drawing.Size(75, 22)
        Me.tsdMyProfile.Text = "My Account"
        Me.tsdMyProfile.ToolTipText = "My Account"
        '
        'mnuMyProfileAcc
        '
        Me.mnuMyProfileAcc.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMydetailsAcc, Me.mnuPasswordchangeAcc, Me.mnuCopyofKYCAcc})
        Me.mnuMyProfileAcc.Name = "mnuMyProfileAcc"
        Me.mnuMyProfileAcc.Size = New System.Drawing.Size(137, 22)
        Me.mnuMyProfileAcc.Text = "Profile"
        Me.mnuMyProfileAcc.Visible = False
        '
        'mnuMydetailsAcc
        '
        Me.mnuMydetailsAcc.Name = "mnuMydetailsAcc"
        Me.mnuMydetailsAcc.Size = New System.Drawing.Size(174, 22)
        Me.mnuMydetailsAcc.Text = "My Details"
        '
        'mnuPasswordchangeAcc
        '
        Me.mnuPasswordchangeAcc.Name = "mnuPasswordchangeAcc"
        Me.mnuPasswordchangeAcc.Size = New System.Drawing.Size(174, 22)
        Me.mnuPasswordchangeAcc.Text = "Password change/Reset"
        '
        'mnuCopyofKYCAcc
        '
        Me.mnuCopyofKYCAcc.Name = "mnuCopyofKYCAcc"
        Me.mnuCopyofKYCAcc.Size = New System.Drawing.Size(174, 22)
        Me.mnuCopyofKYCAcc.Text = "Copy of KYC"
        '
        'mnuLedgerAcc
        '
        Me.mnuLedgerAcc.Name = "mnuLedgerAcc"
        Me.mnuLedgerAcc.Size = New System.Drawing.Size(137, 22)
        Me.mnuLedgerAcc.Text = "Ledger"
        '
        'mnuBillsAcc
        '
        Me.mnuBillsAcc.Name = "mnuBillsAcc"
        Me.mnuBillsAcc.Size = New System.Drawing.Size(137, 22)
        Me.mnuBillsAcc.Text = "Bills && Contract"
        '
        'mnuMyAccountSummaryAcc
        '
        Me.mnuMyAccountSummaryAcc.Name = "mnuMyAccountSummaryAcc"
        Me.mnuMyAccountSummaryAcc.Size = New System.Drawing.Size(137, 22)
        Me.mnuMyAccountSummaryAcc.Text = "All Reports"
        '
        'mnuChargesAcc
        '
        Me.mnuChargesAcc.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDelayedPayinAcc})
        Me.mnuChargesAcc.Name = "mnuChargesAcc"
        Me.mnuChargesAcc.Size = New System.Drawing.Size(137, 22)
        Me.mnuChargesAcc.Text = "Charges"
        '
        'mnuDelayedPayinAcc
        '
        Me.mnuDelayedPayinAcc.Name = "mnuDelayedPayinAcc"
        Me.mnuDelayedPayinAcc.Size = New System.Drawing.Size(132, 22)
        Me.mnuDelayedPayinAcc.Text = "Delayed Payin"
        '
        'mnuTradeDetailsAcc
        '
        Me.mnuTradeDetailsAcc.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuListingAcc})
        Me.mnuTradeDetailsAcc.Name = "mnuTradeDetailsAcc"
        Me.mnuTradeDetailsAcc.Size = New System.Drawing.Size(137, 22)
        Me.mnuTradeDetailsAcc.Text = "Trade Details"
        '
        'mnuListingAcc
        '
        Me.mnuListingAcc.Name = "mnuListingAcc"
        Me.mnuListingAcc.Size = New System.Drawing.Size(98, 22)
        Me.mnuListingAcc.Text = "Listing"
        '
        'mnuPortfolioAcc
        '
        Me.mnuPortfolioAcc.Name = "mnuPortfolioAcc"
        Me.mnuPortfolioAcc.Size = New System.Drawing.Size(137, 22)
        Me.mnuPortfolioAcc.Text = "Portfolio"
        '
        'mnuDPAcc
        '
        Me.mnuDPAcc.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuProfileAcc, Me.mnuISINListingAcc, Me.mnuSellauthorize, Me.mnuMargint})
        Me.mnuDPAcc.Name = "mnuDPAcc"
        Me.mnuDPAcc.Size = New System.Drawing.Size(137, 22)
        Me.mnuDPAcc.Text = "DP"
        '
        'mnuProfileAcc
        '
        Me.mnuProfileAcc.Name = "mnuProfileAcc"
        Me.mnuProfileAcc.Size = New System.Drawing.Size(129, 22)
        Me.mnuProfileAcc.Text = "Profile"
        '
        'mnuISINListingAcc
        '
        Me.mnuISINListingAcc.Name = "mnuISINListingAcc"
        Me.mnuISINListingAcc.Size = New System.Drawing.Size(129, 22)
        Me.mnuISINListingAcc.Text = "ISIN Listing"
        '
        'mnuSellauthorize
        '
        Me.mnuSellauthorize.Name = "mnuSellauthorize"
        Me.mnuSellauthorize.Size = New System.Drawing.Size(129, 22)
        Me.mnuSellauthorize.Text = "Sell Authorize"
        '
        'mnuMargint
        '
        Me.mnuMargint.Name = "mnuMargint"
        Me.mnuMargint.Size = New System.Drawing.Size(129, 22)
        Me.mnuMargint.Text = "Pledge"
        '
        'mnuSTTCertificateAcc
        '
        Me.mnuSTTCertificateAcc.Name = "mnuSTTCertificateAcc"
        Me.mnuSTTCertificateAcc.Size = New System.Drawing.Size(137, 22)
        Me.mnuSTTCertificateAcc.Text = "STT Certificate"
        Me.mnuSTTCertificateAcc.Visible = False
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        '
        'ToolStrip5
        '
        Me.ToolStrip5.BackColor = System.Drawing.Color.Transparent
        Me.ToolStrip5.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip5.Font = New System.Drawing.Font("Segoe UI", 7.0!)
        Me.ToolStrip5.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip5.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsdSettings})
        Me.ToolStrip5.Location = New System.Drawing.Point(156, 27)
        Me.ToolStrip5.Name = "ToolStrip5"
        Me.ToolStrip5.Size = New System.Drawing.Size(104, 25)
        Me.ToolStrip5.TabIndex = 160
        Me.ToolStrip5.Text = "ToolStrip5"
        '
        'tsdSettings
        '
        Me.tsdSettings.AutoSize = False
        Me.tsdSettings.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGeneralSettings, Me.mnuDownloadLtVer, Me.mnuDownloadMasterLevel, Me.mnuBroadcastSettings, Me.mnuLinksLevel, Me.mnuLockTerminal})
        Me.tsdSettings.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.tsdSettings.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsdSettings.Name = "tsdSettings"
        Me.tsdSettings.Size = New System.Drawing.Size(70, 22)
        Me.tsdSettings.Text = "Settings"
        Me.tsdSettings.ToolTipText = "My Account"
        '
        'mnuGeneralSettings
        '
        Me.mnuGeneralSettings.Name = "mnuGeneralSettings"
        Me.mnuGeneralSettings.Size = New System.Drawing.Size(180, 22)
        Me.mnuGeneralSettings.Text = "General Settings"
        '
        'mnuDownloadLtVer
        '
        Me.mnuDownloadLtVer.Name = "mnuDownloadLtVer"
        Me.mnuDownloadLtVer.Size = New System.Drawing.Size(180, 22)
        Me.mnuDownloadLtVer.Text = "Download Latest Version"
        '
        'mnuDownloadMasterLevel
        '
        Me.mnuDownloadMasterLevel.Name = "mnuDownloadMasterLevel"
        Me.mnuDownloadMasterLevel.Size = New System.Drawing.Size(180, 22)
        Me.mnuDownloadMasterLevel.Text = "Download Master"
        '
        'mnuBroadcastSettings
        '
        Me.mnuBroadcastSettings.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuReconnectMNU, Me.mnuChangeBroadcast, Me.ServerAnalyserToolStripMenuItem})
        Me.mnuBroadcastSettings.Name = "mnuBroadcastSettings"
        Me.mnuBroadcastSettings.Size = New System.Drawing.Size(180, 22)
        Me.mnuBroadcastSettings.Text = "Broadcast Settings"
        '
        'mnuReconnectMNU
        '
        Me.mnuReconnectMNU.Enabled = False
        Me.mnuReconnectMNU.Name = "mnuReconnectMNU"
        Me.mnuReconnectMNU.Size = New System.Drawing.Size(180, 22)
        Me.mnuReconnectMNU.Text = "Reconnect"
        '
        'mnuChangeBroadcast
        '
        Me.mnuChangeBroadcast.Name = "mnuChangeBroadcast"
        Me.mnuChangeBroadcast.Size = New System.Drawing.Size(180, 22)
        Me.mnuChangeBroadcast.Text = "Change Broadcast "
        '
        'mnuLinksLevel
        '
        Me.mnuLinksLevel.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNSE, Me.mnuBSE, Me.mnu5paisa, Me.mnuRBILink, Me.mnuSEBI, Me.mnuRiskDisclosureLink, Me.mnuIndicativeMargin})
        Me.mnuLinksLevel.Name = "mnuLinksLevel"
        Me.mnuLinksLevel.Size = New System.Drawing.Size(180, 22)
        Me.mnuLinksLevel.Text = "Links"
        '
        'mnuNSE
        '
        Me.mnuNSE.Name = "mnuNSE"
        Me.mnuNSE.Size = New System.Drawing.Size(171, 22)
        Me.mnuNSE.Text = "NSE"
        '
        'mnuBSE
        '
        Me.mnuBSE.Name = "mnuBSE"
        Me.mnuBSE.Size = New System.Drawing.Size(171, 22)
        Me.mnuBSE.Text = "BSE"
        '
        'mnu5paisa
        '
        Me.mnu5paisa.Name = "mnu5paisa"
        Me.mnu5paisa.Size = New System.Drawing.Size(171, 22)
        Me.mnu5paisa.Text = "evrera"
        '
        'mnuRBILink
        '
        Me.mnuRBILink.Name = "mnuRBILink"
        Me.mnuRBILink.Size = New System.Drawing.Size(171, 22)
        Me.mnuRBILink.Text = "RBI"
        '
        'mnuSEBI
        '
        Me.mnuSEBI.Name = "mnuSEBI"
        Me.mnuSEBI.Size = New System.Drawing.Size(171, 22)
        Me.mnuSEBI.Text = "SEBI"
        '
        'mnuRiskDisclosureLink
        '
        Me.mnuRiskDisclosureLink.Name = "mnuRiskDisclosureLink"
        Me.mnuRiskDisclosureLink.Size = New System.Drawing.Size(171, 22)
        Me.mnuRiskDisclosureLink.Text = "Risk Disclosure"
        '
        'mnuIndicativeMargin
        '
        Me.mnuIndicativeMargin.Name = "mnuIndicativeMargin"
        Me.mnuIndicativeMargin.Size = New System.Drawing.Size(171, 22)
        Me.mnuIndicativeMargin.Text = "Indicative Span Margin"
        '
        'mnuLockTerminal
        '
        Me.mnuLockTerminal.Name = "mnuLockTerminal"
        Me.mnuLockTerminal.Size = New System.Drawing.Size(180, 22)
        Me.mnuLockTerminal.Text = "Lock"
        '
        'btnMyAccount
        '
        Me.btnMyAccount.BackColor = System.Drawing.Color.Transparent
        Me.btnMyAccount.FlatAppearance.BorderColor = System.Drawing.Color.WhiteSmoke
        Me.btnMyAccount.FlatAppearance.BorderSize = 0
        Me.btnMyAccount.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnMyAccount.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnMyAccount.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMyAccount.Image = My.Resources.Resources.my_profile
        Me.btnMyAccount.Location = New System.Drawing.Point(230, -2)
        Me.btnMyAccount.Name = "btnMyAccount"
        Me.btnMyAccount.Size = New System.Drawing.Size(75, 30)
        Me.btnMyAccount.TabIndex = 159
        Me.btnMyAccount.UseVisualStyleBackColor = False
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.LightGray
        Me.Panel9.Controls.Add(Me.Panel18)
        Me.Panel9.Location = New System.Drawing.Point(153, 0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(1, 48)
        Me.Panel9.TabIndex = 149
        '
        'Panel18
        '
        Me.Panel18.BackColor = System.Drawing.Color.LightGray
        Me.Panel18.Controls.Add(Me.Panel19)
        Me.Panel18.Location = New System.Drawing.Point(0, 1)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(1, 48)
        Me.Panel18.TabIndex = 157
        Me.Panel18.Visible = False
        '
        'Panel19
        '
        Me.Panel19.BackColor = System.Drawing.Color.LightGray
        Me.Panel19.Location = New System.Drawing.Point(74, 0)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(1, 48)
        Me.Panel19.TabIndex = 20
        '
        'btnOthersSettings
        '
        Me.btnOthersSettings.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnOthersSettings.FlatAppearance.BorderSize = 0
        Me.btnOthersSettings.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnOthersSettings.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnOthersSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOthersSettings.Font = New System.Drawing.Font("Segoe UI", 7.0!)
        Me.btnOthersSettings.Image = My.Resources.Resources.settings1
        Me.btnOthersSettings.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnOthersSettings.Location = New System.Drawing.Point(152, -3)
        Me.btnOthersSettings.Name = "btnOthersSettings"
        Me.btnOthersSettings.Size = New System.Drawing.Size(75, 31)
        Me.btnOthersSettings.TabIndex = 12
        Me.btnOthersSettings.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOthersSettings.UseVisualStyleBackColor = True
        '
        'btnPHelp
        '
        Me.btnPHelp.FlatAppearance.BorderSize = 0
        Me.btnPHelp.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnPHelp.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnPHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPHelp.Font = New System.Drawing.Font("Segoe UI", 7.0!)
        Me.btnPHelp.Image = My.Resources.Resources.help
        Me.btnPHelp.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnPHelp.Location = New System.Drawing.Point(81, -3)
        Me.btnPHelp.Name = "btnPHelp"
        Me.btnPHelp.Size = New System.Drawing.Size(70, 50)
        Me.btnPHelp.TabIndex = 11
        Me.btnPHelp.Text = "Help"
        Me.btnPHelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPHelp.UseVisualStyleBackColor = True
        Me.btnPHelp.Visible = False
        '
        'pnlHome
        '
        Me.pnlHome.Controls.Add(Me.btnMutualFund1)
        Me.pnlHome.Controls.Add(Me.ToolStrip6)
        Me.pnlHome.Controls.Add(Me.Panel24)
        Me.pnlHome.Controls.Add(Me.seperatorPayinout)
        Me.pnlHome.Controls.Add(Me.seperatorWatchlist)
        Me.pnlHome.Controls.Add(Me.btnWatchList)
        Me.pnlHome.Controls.Add(Me.seperatorBook)
        Me.pnlHome.Controls.Add(Me.seperatorSell)
        Me.pnlHome.Controls.Add(Me.sepratorBuy)
        Me.pnlHome.Controls.Add(Me.btnBuy)
        Me.pnlHome.Controls.Add(Me.tsMarketWatch)
        Me.pnlHome.Controls.Add(Me.btnBook)
        Me.pnlHome.Controls.Add(Me.btnSell)
        Me.pnlHome.Controls.Add(Me.btnFundTransfer)
        Me.pnlHome.Controls.Add(Me.btnLedger)
        Me.pnlHome.Location = New System.Drawing.Point(0, 3)
        Me.pnlHome.Name = "pnlHome"
        Me.pnlHome.Size = New System.Drawing.Size(534, 49)
        Me.pnlHome.TabIndex = 8
        '
        'btnMutualFund1
        '
        Me.btnMutualFund1.BackColor = System.Drawing.Color.Transparent
        Me.btnMutualFund1.FlatAppearance.BorderSize = 0
        Me.btnMutualFund1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnMutualFund1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnMutualFund1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMutualFund1.ForeColor = System.Drawing.Color.Transparent
        Me.btnMutualFund1.Image = My.Resources.Resources.Marketwatch
        Me.btnMutualFund1.Location = New System.Drawing.Point(440, 0)
        Me.btnMutualFund1.Name = "btnMutualFund1"
        Me.btnMutualFund1.Size = New System.Drawing.Size(70, 24)
        Me.btnMutualFund1.TabIndex = 153
        Me.btnMutualFund1.UseMnemonic = False
        Me.btnMutualFund1.UseVisualStyleBackColor = True
        Me.btnMutualFund1.Visible = False
        '
        'ToolStrip6
        '
        Me.ToolStrip6.BackColor = System.Drawing.Color.Transparent
        Me.ToolStrip6.CanOverflow = False
        Me.ToolStrip6.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip6.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip6.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsdMutualFund})
        Me.ToolStrip6.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolStrip6.Location = New System.Drawing.Point(442, 25)
        Me.ToolStrip6.Name = "ToolStrip6"
        Me.ToolStrip6.Padding = New System.Windows.Forms.Padding(0)
        Me.ToolStrip6.Size = New System.Drawing.Size(102, 25)
        Me.ToolStrip6.TabIndex = 152
        Me.ToolStrip6.Text = "Market Watch"
        Me.ToolStrip6.Visible = False
        '
        'tsdMutualFund
        '
        Me.tsdMutualFund.AutoSize = False
        Me.tsdMutualFund.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.tsdMutualFund.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsdMutualFund.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem4, Me.ToolStripMenuItem8})
        Me.tsdMutualFund.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsdMutualFund.Image = My.Resources.Resources.Marketwatch
        Me.tsdMutualFund.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.tsdMutualFund.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.tsdMutualFund.Name = "tsdMutualFund"
        Me.tsdMutualFund.Size = New System.Drawing.Size(70, 22)
        Me.tsdMutualFund.Text = "Mutual Fund"
        Me.tsdMutualFund.Visible = False
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(127, 22)
        Me.ToolStripMenuItem4.Text = "New Watchlist"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(127, 22)
        Me.ToolStripMenuItem8.Text = "Order Book"
        '
        'Panel24
        '
        Me.Panel24.BackColor = System.Drawing.Color.LightGray
        Me.Panel24.Controls.Add(Me.Panel25)
        Me.Panel24.Location = New System.Drawing.Point(438, 0)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(1, 48)
        Me.Panel24.TabIndex = 25
        '
        'Panel25
        '
        Me.Panel25.BackColor = System.Drawing.Color.LightGray
        Me.Panel25.Location = New System.Drawing.Point(74, 0)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(1, 48)
        Me.Panel25.TabIndex = 20
        '
        'seperatorPayinout
        '
        Me.seperatorPayinout.BackColor = System.Drawing.Color.LightGray
        Me.seperatorPayinout.Controls.Add(Me.Panel6)
        Me.seperatorPayinout.Location = New System.Drawing.Point(363, 0)
        Me.seperatorPayinout.Name = "seperatorPayinout"
        Me.seperatorPayinout.Size = New System.Drawing.Size(1, 48)
        Me.seperatorPayinout.TabIndex = 23
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.LightGray
        Me.Panel6.Location = New System.Drawing.Point(74, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1, 48)
        Me.Panel6.TabIndex = 20
        '
        'seperatorWatchlist
        '
        Me.seperatorWatchlist.BackColor = System.Drawing.Color.LightGray
        Me.seperatorWatchlist.Controls.Add(Me.Panel5)
        Me.seperatorWatchlist.Location = New System.Drawing.Point(80, 3)
        Me.seperatorWatchlist.Name = "seperatorWatchlist"
        Me.seperatorWatchlist.Size = New System.Drawing.Size(1, 48)
        Me.seperatorWatchlist.TabIndex = 21
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.LightGray
        Me.Panel5.Location = New System.Drawing.Point(74, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1, 48)
        Me.Panel5.TabIndex = 20
        '
        'btnWatchList
        '
        Me.btnWatchList.BackColor = System.Drawing.Color.Transparent
        Me.btnWatchList.FlatAppearance.BorderSize = 0
        Me.btnWatchList.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnWatchList.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnWatchList.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnWatchList.ForeColor = System.Drawing.Color.Transparent
        Me.btnWatchList.Image = My.Resources.Resources.Marketwatch
        Me.btnWatchList.Location = New System.Drawing.Point(4, 2)
        Me.btnWatchList.Name = "btnWatchList"
        Me.btnWatchList.Size = New System.Drawing.Size(70, 24)
        Me.btnWatchList.TabIndex = 23
        Me.btnWatchList.UseMnemonic = False
        Me.btnWatchList.UseVisualStyleBackColor = True
        '
        'seperatorBook
        '
        Me.seperatorBook.BackColor = System.Drawing.Color.LightGray
        Me.seperatorBook.Controls.Add(Me.Panel4)
        Me.seperatorBook.Location = New System.Drawing.Point(289, 0)
        Me.seperatorBook.Name = "seperatorBook"
        Me.seperatorBook.Size = New System.Drawing.Size(1, 48)
        Me.seperatorBook.TabIndex = 22
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.LightGray
        Me.Panel4.Location = New System.Drawing.Point(74, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1, 48)
        Me.Panel4.TabIndex = 20
        '
        'seperatorSell
        '
        Me.seperatorSell.BackColor = System.Drawing.Color.LightGray
        Me.seperatorSell.Controls.Add(Me.Panel22)
        Me.seperatorSell.Controls.Add(Me.Panel3)
        Me.seperatorSell.Location = New System.Drawing.Point(219, 0)
        Me.seperatorSell.Name = "seperatorSell"
        Me.seperatorSell.Size = New System.Drawing.Size(1, 48)
        Me.seperatorSell.TabIndex = 21
        '
        'Panel22
        '
        Me.Panel22.BackColor = System.Drawing.Color.LightGray
        Me.Panel22.Controls.Add(Me.Panel23)
        Me.Panel22.Location = New System.Drawing.Point(219, 0)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(1, 48)
        Me.Panel22.TabIndex = 22
        '
        'Panel23
        '
        Me.Panel23.BackColor = System.Drawing.Color.LightGray
        Me.Panel23.Location = New System.Drawing.Point(74, 0)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(1, 48)
        Me.Panel23.TabIndex = 20
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.LightGray
        Me.Panel3.Location = New System.Drawing.Point(74, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1, 48)
        Me.Panel3.TabIndex = 20
        '
        'sepratorBuy
        '
        Me.sepratorBuy.BackColor = System.Drawing.Color.LightGray
        Me.sepratorBuy.Controls.Add(Me.Panel1)
        Me.sepratorBuy.Location = New System.Drawing.Point(148, 0)
        Me.sepratorBuy.Name = "sepratorBuy"
        Me.sepratorBuy.Size = New System.Drawing.Size(1, 48)
        Me.sepratorBuy.TabIndex = 19
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.LightGray
        Me.Panel1.Location = New System.Drawing.Point(74, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1, 48)
        Me.Panel1.TabIndex = 20
        '
        'btnBuy
        '
        Me.btnBuy.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnBuy.FlatAppearance.BorderSize = 0
        Me.btnBuy.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnBuy.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnBuy.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBuy.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBuy.Image = My.Resources.Resources.buy
        Me.btnBuy.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBuy.Location = New System.Drawing.Point(77, 1)
        Me.btnBuy.Name = "btnBuy"
        Me.btnBuy.Size = New System.Drawing.Size(70, 48)
        Me.btnBuy.TabIndex = 1
        Me.btnBuy.Text = "Buy"
        Me.btnBuy.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBuy.UseVisualStyleBackColor = True
        '
        'tsMarketWatch
        '
        Me.tsMarketWatch.BackColor = System.Drawing.Color.Transparent
        Me.tsMarketWatch.CanOverflow = False
        Me.tsMarketWatch.Dock = System.Windows.Forms.DockStyle.None
        Me.tsMarketWatch.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsMarketWatch.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsdMarketWatch})
        Me.tsMarketWatch.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.tsMarketWatch.Location = New System.Drawing.Point(6, 27)
        Me.tsMarketWatch.Name = "tsMarketWatch"
        Me.tsMarketWatch.Padding = New System.Windows.Forms.Padding(0)
        Me.tsMarketWatch.Size = New System.Drawing.Size(72, 25)
        Me.tsMarketWatch.TabIndex = 15
        Me.tsMarketWatch.Text = "Market Watch"
        '
        'tsdMarketWatch
        '
        Me.tsdMarketWatch.AutoSize = False
        Me.tsdMarketWatch.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.tsdMarketWatch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsdMarketWatch.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewMarketWatchToolStripMenuItem, Me.OpenMarketWatchToolStripMenuItem})
        Me.tsdMarketWatch.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsdMarketWatch.Image = My.Resources.Resources.Marketwatch
        Me.tsdMarketWatch.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.tsdMarketWatch.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.tsdMarketWatch.Name = "tsdMarketWatch"
        Me.tsdMarketWatch.Size = New System.Drawing.Size(70, 22)
        Me.tsdMarketWatch.Text = "Watchlist"
        '
        'NewMarketWatchToolStripMenuItem
        '
        Me.NewMarketWatchToolStripMenuItem.Name = "NewMarketWatchToolStripMenuItem"
        Me.NewMarketWatchToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.NewMarketWatchToolStripMenuItem.Text = "New Watchlist"
        '
        'OpenMarketWatchToolStripMenuItem
        '
        Me.OpenMarketWatchToolStripMenuItem.Name = "OpenMarketWatchToolStripMenuItem"
        Me.OpenMarketWatchToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.OpenMarketWatchToolStripMenuItem.Text = "Open Watchlist"
        '
        'btnBook
        '
        Me.btnBook.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnBook.FlatAppearance.BorderSize = 0
        Me.btnBook.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnBook.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnBook.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBook.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBook.Image = My.Resources.Resources.book
        Me.btnBook.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBook.Location = New System.Drawing.Point(219, 0)
        Me.btnBook.Name = "btnBook"
        Me.btnBook.Size = New System.Drawing.Size(70, 49)
        Me.btnBook.TabIndex = 3
        Me.btnBook.Text = "Book"
        Me.btnBook.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBook.UseVisualStyleBackColor = True
        '
        'btnSell
        '
        Me.btnSell.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnSell.FlatAppearance.BorderSize = 0
        Me.btnSell.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnSell.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnSell.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSell.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSell.Image = My.Resources.Resources.sell
        Me.btnSell.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSell.Location = New System.Drawing.Point(149, 1)
        Me.btnSell.Name = "btnSell"
        Me.btnSell.Size = New System.Drawing.Size(70, 48)
        Me.btnSell.TabIndex = 2
        Me.btnSell.Text = "Sell"
        Me.btnSell.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSell.UseVisualStyleBackColor = True
        '
        'btnFundTransfer
        '
        Me.btnFundTransfer.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnFundTransfer.FlatAppearance.BorderSize = 0
        Me.btnFundTransfer.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnFundTransfer.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnFundTransfer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFundTransfer.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFundTransfer.Image = My.Resources.Resources.fundtransfer
        Me.btnFundTransfer.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnFundTransfer.Location = New System.Drawing.Point(291, 1)
        Me.btnFundTransfer.Name = "btnFundTransfer"
        Me.btnFundTransfer.Size = New System.Drawing.Size(70, 48)
        Me.btnFundTransfer.TabIndex = 6
        Me.btnFundTransfer.Text = "Fund Transfer"
        Me.btnFundTransfer.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFundTransfer.UseVisualStyleBackColor = True
        '
        'btnLedger
        '
        Me.btnLedger.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnLedger.FlatAppearance.BorderSize = 0
        Me.btnLedger.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnLedger.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnLedger.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLedger.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLedger.Image = My.Resources.Resources.ledger
        Me.btnLedger.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnLedger.Location = New System.Drawing.Point(366, 0)
        Me.btnLedger.Name = "btnLedger"
        Me.btnLedger.Size = New System.Drawing.Size(70, 51)
        Me.btnLedger.TabIndex = 9
        Me.btnLedger.Text = "Ledger"
        Me.btnLedger.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnLedger.UseVisualStyleBackColor = True
        '
        'pnlMarket
        '
        Me.pnlMarket.Controls.Add(Me.Panel7)
        Me.pnlMarket.Controls.Add(Me.Panel16)
        Me.pnlMarket.Controls.Add(Me.Panel14)
        Me.pnlMarket.Controls.Add(Me.btnAnalysis)
        Me.pnlMarket.Controls.Add(Me.ToolStrip4)
        Me.pnlMarket.Controls.Add(Me.ToolStrip3)
        Me.pnlMarket.Controls.Add(Me.ToolStrip1)
        Me.pnlMarket.Controls.Add(Me.Panel8)
        Me.pnlMarket.Controls.Add(Me.BtnSIP)
        Me.pnlMarket.Controls.Add(Me.BtnMutualFund)
        Me.pnlMarket.Controls.Add(Me.btnIPO)
        Me.pnlMarket.Controls.Add(Me.btnSpecialOrders)
        Me.pnlMarket.Controls.Add(Me.btnMarketStatus)
        Me.pnlMarket.Controls.Add(Me.btnSnapQuotes)
        Me.pnlMarket.Location = New System.Drawing.Point(0, 3)
        Me.pnlMarket.Name = "pnlMarket"
        Me.pnlMarket.Size = New System.Drawing.Size(539, 49)
        Me.pnlMarket.TabIndex = 15
        Me.pnlMarket.Visible = False
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.LightGray
        Me.Panel7.Controls.Add(Me.Panel10)
        Me.Panel7.Location = New System.Drawing.Point(76, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(1, 48)
        Me.Panel7.TabIndex = 31
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.LightGray
        Me.Panel10.Location = New System.Drawing.Point(74, 0)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(1, 48)
        Me.Panel10.TabIndex = 20
        '
        'Panel16
        '
        Me.Panel16.BackColor = System.Drawing.Color.LightGray
        Me.Panel16.Controls.Add(Me.Panel17)
        Me.Panel16.Location = New System.Drawing.Point(314, 2)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(1, 48)
        Me.Panel16.TabIndex = 157
        '
        'Panel17
        '
        Me.Panel17.BackColor = System.Drawing.Color.LightGray
        Me.Panel17.Location = New System.Drawing.Point(74, 0)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(1, 48)
        Me.Panel17.TabIndex = 20
        '
        'Panel14
        '
        Me.Panel14.BackColor = System.Drawing.Color.LightGray
        Me.Panel14.Controls.Add(Me.Panel15)
        Me.Panel14.Location = New System.Drawing.Point(156, 1)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(1, 48)
        Me.Panel14.TabIndex = 156
        '
        'Panel15
        '
        Me.Panel15.BackColor = System.Drawing.Color.LightGray
        Me.Panel15.Location = New System.Drawing.Point(74, 0)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(1, 48)
        Me.Panel15.TabIndex = 20
        '
        'btnAnalysis
        '
        Me.btnAnalysis.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnAnalysis.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnAnalysis.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAnalysis.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnAnalysis.Image = My.Resources.Resources.analiyis
        Me.btnAnalysis.Location = New System.Drawing.Point(382, 3)
        Me.btnAnalysis.Name = "btnAnalysis"
        Me.btnAnalysis.Size = New System.Drawing.Size(73, 25)
        Me.btnAnalysis.TabIndex = 155
        Me.btnAnalysis.UseVisualStyleBackColor = True
        '
        'ToolStrip4
        '
        Me.ToolStrip4.BackColor = System.Drawing.Color.Transparent
        Me.ToolStrip4.CanOverflow = False
        Me.ToolStrip4.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip4.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMAnalysis})
        Me.ToolStrip4.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolStrip4.Location = New System.Drawing.Point(383, 27)
        Me.ToolStrip4.Name = "ToolStrip4"
        Me.ToolStrip4.Padding = New System.Windows.Forms.Padding(0)
        Me.ToolStrip4.Size = New System.Drawing.Size(77, 25)
        Me.ToolStrip4.TabIndex = 154
        Me.ToolStrip4.Text = "Market Watch"
        '
        'TSMAnalysis
        '
        Me.TSMAnalysis.AutoSize = False
        Me.TSMAnalysis.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TSMAnalysis.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSMAnalysis.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMarketAnalyzer, Me.mnuSecurityInfo})
        Me.TSMAnalysis.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TSMAnalysis.Image = My.Resources.Resources.login
        Me.TSMAnalysis.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.TSMAnalysis.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TSMAnalysis.Name = "TSMAnalysis"
        Me.TSMAnalysis.Size = New System.Drawing.Size(75, 22)
        Me.TSMAnalysis.Text = "Analysis"
        '
        'mnuMarketAnalyzer
        '
        Me.mnuMarketAnalyzer.Name = "mnuMarketAnalyzer"
        Me.mnuMarketAnalyzer.Size = New System.Drawing.Size(149, 22)
        Me.mnuMarketAnalyzer.Text = "Market Analyzer"
        '
        'mnuSecurityInfo
        '
        Me.mnuSecurityInfo.Name = "mnuSecurityInfo"
        Me.mnuSecurityInfo.Size = New System.Drawing.Size(149, 22)
        Me.mnuSecurityInfo.Text = "Security Information"
        '
        'ToolStrip3
        '
        Me.ToolStrip3.BackColor = System.Drawing.Color.Transparent
        Me.ToolStrip3.CanOverflow = False
        Me.ToolStrip3.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip3.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMSpecialOrders})
        Me.ToolStrip3.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolStrip3.Location = New System.Drawing.Point(80, 26)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.Padding = New System.Windows.Forms.Padding(0)
        Me.ToolStrip3.Size = New System.Drawing.Size(77, 25)
        Me.ToolStrip3.TabIndex = 153
        Me.ToolStrip3.Text = "Market Watch"
        '
        'TSMSpecialOrders
        '
        Me.TSMSpecialOrders.AutoSize = False
        Me.TSMSpecialOrders.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TSMSpecialOrders.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSMSpecialOrders.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem6, Me.mnucoverorder, Me.mnuOfferforSell, Me.mnuOTB, Me.ToolStripMenuItem7, Me.BasketOrderToolStripMenuItem1})
        Me.TSMSpecialOrders.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TSMSpecialOrders.Image = My.Resources.Resources.login
        Me.TSMSpecialOrders.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.TSMSpecialOrders.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TSMSpecialOrders.Name = "TSMSpecialOrders"
        Me.TSMSpecialOrders.Size = New System.Drawing.Size(75, 22)
        Me.TSMSpecialOrders.Text = "Special Orders"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BuyToolStripMenuItem, Me.SellToolStripMenuItem})
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(145, 22)
        Me.ToolStripMenuItem6.Text = "Bracket Order"
        '
        'BuyToolStripMenuItem
        '
        Me.BuyToolStripMenuItem.Name = "BuyToolStripMenuItem"
        Me.BuyToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.BuyToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.BuyToolStripMenuItem.Text = "Buy"
        '
        'SellToolStripMenuItem
        '
        Me.SellToolStripMenuItem.Name = "SellToolStripMenuItem"
        Me.SellToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys)
        Me.SellToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.SellToolStripMenuItem.Text = "Sell"
        '
        'mnucoverorder
        '
        Me.mnucoverorder.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnucoverBuy, Me.MnucoverSell})
        Me.mnucoverorder.Name = "mnucoverorder"
        Me.mnucoverorder.Size = New System.Drawing.Size(145, 22)
        Me.mnucoverorder.Text = "Cover Order"
        '
        'MnucoverBuy
        '
        Me.MnucoverBuy.Name = "MnucoverBuy"
        Me.MnucoverBuy.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) _
            Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.MnucoverBuy.Size = New System.Drawing.Size(135, 22)
        Me.MnucoverBuy.Text = "Buy"
        '
        'MnucoverSell
        '
        Me.MnucoverSell.Name = "MnucoverSell"
        Me.MnucoverSell.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) _
            Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys)
        Me.MnucoverSell.Size = New System.Drawing.Size(135, 22)
        Me.MnucoverSell.Text = "Sell"
        '
        'mnuOfferforSell
        '
        Me.mnuOfferforSell.Name = "mnuOfferforSell"
        Me.mnuOfferforSell.Size = New System.Drawing.Size(145, 22)
        Me.mnuOfferforSell.Text = "Offer For Sell (OFS)"
        '
        'mnuOTB
        '
        Me.mnuOTB.Name = "mnuOTB"
        Me.mnuOTB.Size = New System.Drawing.Size(145, 22)
        Me.mnuOTB.Text = "Offer To Buy (OTB)"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BuyToolStripMenuItem1, Me.SellToolStripMenuItem1})
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(145, 22)
        Me.ToolStripMenuItem7.Text = "After Market Order"
        '
        'BuyToolStripMenuItem1
        '
        Me.BuyToolStripMenuItem1.Name = "BuyToolStripMenuItem1"
        Me.BuyToolStripMenuItem1.Size = New System.Drawing.Size(84, 22)
        Me.BuyToolStripMenuItem1.Text = "Buy"
        '
        'SellToolStripMenuItem1
        '
        Me.SellToolStripMenuItem1.Name = "SellToolStripMenuItem1"
        Me.SellToolStripMenuItem1.Size = New System.Drawing.Size(84, 22)
        Me.SellToolStripMenuItem1.Text = "Sell"
        '
        'BasketOrderToolStripMenuItem1
        '
        Me.BasketOrderToolStripMenuItem1.Name = "BasketOrderToolStripMenuItem1"
        Me.BasketOrderToolStripMenuItem1.Size = New System.Drawing.Size(145, 22)
        Me.BasketOrderToolStripMenuItem1.Text = "Basket Order"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.Color.Transparent
        Me.ToolStrip1.CanOverflow = False
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSmSnapQuote})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 26)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Padding = New System.Windows.Forms.Padding(0)
        Me.ToolStrip1.Size = New System.Drawing.Size(77, 25)
        Me.ToolStrip1.TabIndex = 32
        Me.ToolStrip1.Text = "Market Watch"
        '
        'TSmSnapQuote
        '
        Me.TSmSnapQuote.AutoSize = False
        Me.TSmSnapQuote.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TSmSnapQuote.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSmSnapQuote.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmMarketDepth, Me.ToolStripMenuItem5})
        Me.TSmSnapQuote.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TSmSnapQuote.Image = My.Resources.Resources.login
        Me.TSmSnapQuote.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.TSmSnapQuote.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TSmSnapQuote.Name = "TSmSnapQuote"
        Me.TSmSnapQuote.Size = New System.Drawing.Size(75, 22)
        Me.TSmSnapQuote.Text = "Snap Quotes"
        '
        'tsmMarketDepth
        '
        Me.tsmMarketDepth.Name = "tsmMarketDepth"
        Me.tsmMarketDepth.Size = New System.Drawing.Size(166, 22)
        Me.tsmMarketDepth.Text = "Market Depth"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItem5.Text = "Combined Snap window"
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.LightGray
        Me.Panel8.Controls.Add(Me.Panel13)
        Me.Panel8.Location = New System.Drawing.Point(235, 3)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(1, 48)
        Me.Panel8.TabIndex = 30
        '
        'Panel13
        '
        Me.Panel13.BackColor = System.Drawing.Color.LightGray
        Me.Panel13.Location = New System.Drawing.Point(74, 0)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(1, 48)
        Me.Panel13.TabIndex = 20
        '
        'BtnSIP
        '
        Me.BtnSIP.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnSIP.FlatAppearance.BorderSize = 0
        Me.BtnSIP.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.BtnSIP.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.BtnSIP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnSIP.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnSIP.Image = My.Resources.Resources.sip
        Me.BtnSIP.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnSIP.Location = New System.Drawing.Point(310, 0)
        Me.BtnSIP.Name = "BtnSIP"
        Me.BtnSIP.Size = New System.Drawing.Size(71, 49)
        Me.BtnSIP.TabIndex = 28
        Me.BtnSIP.Text = "SIP"
        Me.BtnSIP.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnSIP.UseVisualStyleBackColor = True
        '
        'BtnMutualFund
        '
        Me.BtnMutualFund.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnMutualFund.FlatAppearance.BorderSize = 0
        Me.BtnMutualFund.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.BtnMutualFund.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.BtnMutualFund.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnMutualFund.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnMutualFund.Image = My.Resources.Resources.mf
        Me.BtnMutualFund.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnMutualFund.Location = New System.Drawing.Point(233, 0)
        Me.BtnMutualFund.Name = "BtnMutualFund"
        Me.BtnMutualFund.Size = New System.Drawing.Size(75, 49)
        Me.BtnMutualFund.TabIndex = 28
        Me.BtnMutualFund.Text = "Mutual Fund"
        Me.BtnMutualFund.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnMutualFund.UseVisualStyleBackColor = True
        '
        'btnIPO
        '
        Me.btnIPO.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnIPO.FlatAppearance.BorderSize = 0
        Me.btnIPO.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnIPO.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnIPO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnIPO.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnIPO.Image = My.Resources.Resources.ipo
        Me.btnIPO.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnIPO.Location = New System.Drawing.Point(158, 0)
        Me.btnIPO.Name = "btnIPO"
        Me.btnIPO.Size = New System.Drawing.Size(75, 49)
        Me.btnIPO.TabIndex = 28
        Me.btnIPO.Text = "IPO"
        Me.btnIPO.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnIPO.UseVisualStyleBackColor = True
        '
        'btnSpecialOrders
        '
        Me.btnSpecialOrders.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnSpecialOrders.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnSpecialOrders.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSpecialOrders.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnSpecialOrders.Image = My.Resources.Resources.special_order
        Me.btnSpecialOrders.Location = New System.Drawing.Point(80, 2)
        Me.btnSpecialOrders.Name = "btnSpecialOrders"
        Me.btnSpecialOrders.Size = New System.Drawing.Size(75, 25)
        Me.btnSpecialOrders.TabIndex = 27
        Me.btnSpecialOrders.UseVisualStyleBackColor = True
        '
        'btnMarketStatus
        '
        Me.btnMarketStatus.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnMarketStatus.FlatAppearance.BorderSize = 0
        Me.btnMarketStatus.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnMarketStatus.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnMarketStatus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMarketStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!)
        Me.btnMarketStatus.Image = My.Resources.Resources.user_right
        Me.btnMarketStatus.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnMarketStatus.Location = New System.Drawing.Point(461, 1)
        Me.btnMarketStatus.Name = "btnMarketStatus"
        Me.btnMarketStatus.Size = New System.Drawing.Size(75, 48)
        Me.btnMarketStatus.TabIndex = 17
        Me.btnMarketStatus.Text = "User rights"
        Me.btnMarketStatus.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnMarketStatus.UseVisualStyleBackColor = True
        '
        'btnSnapQuotes
        '
        Me.btnSnapQuotes.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnSnapQuotes.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnSnapQuotes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSnapQuotes.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnSnapQuotes.Image = My.Resources.Resources.snapquote
        Me.btnSnapQuotes.Location = New System.Drawing.Point(2, 3)
        Me.btnSnapQuotes.Name = "btnSnapQuotes"
        Me.btnSnapQuotes.Size = New System.Drawing.Size(75, 25)
        Me.btnSnapQuotes.TabIndex = 24
        Me.btnSnapQuotes.UseVisualStyleBackColor = True
        '
        'MenuStripMain
        '
        Me.MenuStripMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblMenuHome, Me.lblMenuMarket})
        Me.MenuStripMain.Location = New System.Drawing.Point(0, 0)
        Me.MenuStripMain.Name = "MenuStripMain"
        Me.MenuStripMain.Size = New System.Drawing.Size(1354, 24)
        Me.MenuStripMain.TabIndex = 152
        Me.MenuStripMain.Text = "MenuStrip1"
        Me.MenuStripMain.Visible = False
        '
        'lblMenuHome
        '
        Me.lblMenuHome.Name = "lblMenuHome"
        Me.lblMenuHome.Size = New System.Drawing.Size(52, 20)
        Me.lblMenuHome.Text = "Home"
        '
        'lblMenuMarket
        '
        Me.lblMenuMarket.Name = "lblMenuMarket"
        Me.lblMenuMarket.Size = New System.Drawing.Size(56, 20)
        Me.lblMenuMarket.Text = "Market"
        '
        'mnuTxtTime
        '
        Me.mnuTxtTime.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.mnuTxtTime.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.mnuTxtTime.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.mnuTxtTime.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.mnuTxtTime.Name = "mnuTxtTime"
        Me.mnuTxtTime.ReadOnly = True
        Me.mnuTxtTime.Size = New System.Drawing.Size(130, 20)
        Me.mnuTxtTime.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.mnuTxtTime.Visible = False
        '
        'MenuNewHome
        '
        Me.MenuNewHome.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MenuNewHome.Name = "MenuNewHome"
        Me.MenuNewHome.Size = New System.Drawing.Size(53, 20)
        Me.MenuNewHome.Text = "Home"
        '
        'menuNewMarket
        '
        Me.menuNewMarket.Name = "menuNewMarket"
        Me.menuNewMarket.Size = New System.Drawing.Size(56, 20)
        Me.menuNewMarket.Text = "Market"
        '
        'MenuStrip
        '
        Me.MenuStrip.AutoSize = False
        Me.MenuStrip.BackColor = System.Drawing.Color.WhiteSmoke
        Me.MenuStrip.GripMargin = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuMarket, Me.mnuView, Me.mnuSip, Me.mnuMyAccount, Me.mnuLinks, Me.mnuTools, Me.mnuResearch, Me.mnuManager, Me.mnuWindows, Me.mnuContactUs, Me.mnuTxtTime, Me.HelpToolStripMenuItem, Me.MenuNewHome, Me.menuNewMarket, Me.ToolStripMenuItem15, Me.Support5paisacomToolStripMenuItem, Me.LogoutToolStripMenuItem})
        Me.MenuStrip.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.MdiWindowListItem = Me.mnuWindows
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(1354, 24)
        Me.MenuStrip.TabIndex = 112
        Me.MenuStrip.Text = "MenuStrip"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLogin, Me.MnuLogout, Me.MnuReconnect, Me.MnuChangeBastServer, Me.MnuLock, Me.MnuUnlock, Me.mnuDownloadNewVersion, Me.MnuChangePwd, Me.ToolStripSeparator12, Me.TLClientVerification, Me.mnuAgentLogin, Me.mnuAgentLogout, Me.ToolStripMenuItem1, Me.MnuExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        Me.mnuFile.Visible = False
        '
        'mnuLogin
        '
        Me.mnuLogin.Name = "mnuLogin"
        Me.mnuLogin.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.mnuLogin.Size = New System.Drawing.Size(205, 22)
        Me.mnuLogin.Text = "&Login"
        '
        'MnuLogout
        '
        Me.MnuLogout.Name = "MnuLogout"
        Me.MnuLogout.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.MnuLogout.Size = New System.Drawing.Size(205, 22)
        Me.MnuLogout.Text = "&Logout"
        '
        'MnuReconnect
        '
        Me.MnuReconnect.Enabled = False
        Me.MnuReconnect.Name = "MnuReconnect"
        Me.MnuReconnect.Size = New System.Drawing.Size(205, 22)
        Me.MnuReconnect.Text = "&Reconnect"
        '
        'MnuChangeBastServer
        '
        Me.MnuChangeBastServer.Enabled = False
        Me.MnuChangeBastServer.Name = "MnuChangeBastServer"
        Me.MnuChangeBastServer.Size = New System.Drawing.Size(205, 22)
        Me.MnuChangeBastServer.Text = "&Change Broadcast Server"
        '
        'MnuLock
        '
        Me.MnuLock.Enabled = False
        Me.MnuLock.Name = "MnuLock"
        Me.MnuLock.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.MnuLock.Size = New System.Drawing.Size(205, 22)
        Me.MnuLock.Text = "Lock"
        '
        'MnuUnlock
        '
        Me.MnuUnlock.Name = "MnuUnlock"
        Me.MnuUnlock.Size = New System.Drawing.Size(205, 22)
        Me.MnuUnlock.Text = "&Unlock"
        '
        'mnuDownloadNewVersion
        '
        Me.mnuDownloadNewVersion.Enabled = False
        Me.mnuDownloadNewVersion.Name = "mnuDownloadNewVersion"
        Me.mnuDownloadNewVersion.Size = New System.Drawing.Size(205, 22)
        Me.mnuDownloadNewVersion.Text = "Download Latest Version"
        Me.mnuDownloadNewVersion.Visible = False
        '
        'MnuChangePwd
        '
        Me.MnuChangePwd.Enabled = False
        Me.MnuChangePwd.Name = "MnuChangePwd"
        Me.MnuChangePwd.Size = New System.Drawing.Size(205, 22)
        Me.MnuChangePwd.Text = "Change Password"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(202, 6)
        '
        'TLClientVerification
        '
        Me.TLClientVerification.Enabled = False
        Me.TLClientVerification.Name = "TLClientVerification"
        Me.TLClientVerification.Size = New System.Drawing.Size(205, 22)
        Me.TLClientVerification.Text = "Client Verification"
        '
        'mnuAgentLogin
        '
        Me.mnuAgentLogin.Enabled = False
        Me.mnuAgentLogin.Name = "mnuAgentLogin"
        Me.mnuAgentLogin.Size = New System.Drawing.Size(205, 22)
        Me.mnuAgentLogin.Text = "Agent Login"
        Me.mnuAgentLogin.Visible = False
        '
        'mnuAgentLogout
        '
        Me.mnuAgentLogout.Enabled = False
        Me.mnuAgentLogout.Name = "mnuAgentLogout"
        Me.mnuAgentLogout.Size = New System.Drawing.Size(205, 22)
        Me.mnuAgentLogout.Text = "AgentLogout"
        Me.mnuAgentLogout.Visible = False
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(202, 6)
        '
        'MnuExit
        '
        Me.MnuExit.Name = "MnuExit"
        Me.MnuExit.Size = New System.Drawing.Size(205, 22)
        Me.MnuExit.Text = "E&xit"
        '
        'mnuMarket
        '
        Me.mnuMarket.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMarketWatch, Me.mnuMarketAnalyser, Me.mnuMarketDepth, Me.mnuCombinedSnapWindow, Me.mnuChart, Me.mnuPriceAlerts, Me.mnuIndices, Me.ToolStripSeparator1, Me.mnuIPO, Me.mnuOFS, Me.ToolStripSeparator6, Me.mnuBuy, Me.mnuSell, Me.mnuAMO, Me.MnuSMOOrder, Me.SpreadOrderToolStripMenuItem, Me.SimultaneousOrderToolStripMenuItem, Me.ToolStripSeparator11, Me.mnuTicker, Me.mnuSecurityInformation, Me.ToolStripSeparator2, Me.mnuOptionCalculator, Me.ToolStripSeparator3, Me.mnuDownloadMasters, Me.ToolStripSeparator4, Me.AddScripToolStripMenuItem})
        Me.mnuMarket.Name = "mnuMarket"
        Me.mnuMarket.Size = New System.Drawing.Size(56, 20)
        Me.mnuMarket.Text = "&Market"
        Me.mnuMarket.Visible = False
        '
        'mnuMarketWatch
        '
        Me.mnuMarketWatch.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMarketWatchNew, Me.mnuMarketWatchOpen, Me.mnuMarketWatchSave, Me.mnuMFMarketWatch})
        Me.mnuMarketWatch.Name = "mnuMarketWatch"
        Me.mnuMarketWatch.Size = New System.Drawing.Size(243, 22)
        Me.mnuMarketWatch.Text = "Market Watch"
        '
        'mnuMarketWatchNew
        '
        Me.mnuMarketWatchNew.Name = "mnuMarketWatchNew"
        Me.mnuMarketWatchNew.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.mnuMarketWatchNew.Size = New System.Drawing.Size(168, 22)
        Me.mnuMarketWatchNew.Text = "New"
        '
        'mnuMarketWatchOpen
        '
        Me.mnuMarketWatchOpen.Name = "mnuMarketWatchOpen"
        Me.mnuMarketWatchOpen.Size = New System.Drawing.Size(168, 22)
        Me.mnuMarketWatchOpen.Text = "Open"
        '
        'mnuMarketWatchSave
        '
        Me.mnuMarketWatchSave.Name = "mnuMarketWatchSave"
        Me.mnuMarketWatchSave.Size = New System.Drawing.Size(168, 22)
        Me.mnuMarketWatchSave.Text = "Save"
        '
        'mnuMFMarketWatch
        '
        Me.mnuMFMarketWatch.Name = "mnuMFMarketWatch"
        Me.mnuMFMarketWatch.Size = New System.Drawing.Size(168, 22)
        Me.mnuMFMarketWatch.Text = "MF Market Watch"
        '
        'mnuMarketAnalyser
        '
        Me.mnuMarketAnalyser.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuMarketAnalEquity, Me.MnuMarketanalCommodity})
        Me.mnuMarketAnalyser.Name = "mnuMarketAnalyser"
        Me.mnuMarketAnalyser.Size = New System.Drawing.Size(243, 22)
        Me.mnuMarketAnalyser.Text = "Market Analyser"
        '
        'MnuMarketAnalEquity
        '
        Me.MnuMarketAnalEquity.Name = "MnuMarketAnalEquity"
        Me.MnuMarketAnalEquity.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.MnuMarketAnalEquity.Size = New System.Drawing.Size(138, 22)
        Me.MnuMarketAnalEquity.Text = "Equity"
        '
        'MnuMarketanalCommodity
        '
        Me.MnuMarketanalCommodity.Name = "MnuMarketanalCommodity"
        Me.MnuMarketanalCommodity.Size = New System.Drawing.Size(138, 22)
        Me.MnuMarketanalCommodity.Text = "Commodity"
        '
        'mnuMarketDepth
        '
        Me.mnuMarketDepth.Name = "mnuMarketDepth"
        Me.mnuMarketDepth.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.mnuMarketDepth.Size = New System.Drawing.Size(243, 22)
        Me.mnuMarketDepth.Text = "Market Depth / Snap Quotes"
        '
        'mnuCombinedSnapWindow
        '
        Me.mnuCombinedSnapWindow.Name = "mnuCombinedSnapWindow"
        Me.mnuCombinedSnapWindow.Size = New System.Drawing.Size(243, 22)
        Me.mnuCombinedSnapWindow.Text = "CombinedSnapWindow"
        '
        'mnuChart
        '
        Me.mnuChart.Name = "mnuChart"
        Me.mnuChart.Size = New System.Drawing.Size(243, 22)
        Me.mnuChart.Text = "Chart"
        '
        'mnuPriceAlerts
        '
        Me.mnuPriceAlerts.Name = "mnuPriceAlerts"
        Me.mnuPriceAlerts.Size = New System.Drawing.Size(243, 22)
        Me.mnuPriceAlerts.Text = "Price Alerts"
        '
        'mnuIndices
        '
        Me.mnuIndices.Name = "mnuIndices"
        Me.mnuIndices.Size = New System.Drawing.Size(243, 22)
        Me.mnuIndices.Text = "Indices"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(240, 6)
        '
        'mnuIPO
        '
        Me.mnuIPO.Name = "mnuIPO"
        Me.mnuIPO.RightToLeftAutoMirrorImage = True
        Me.mnuIPO.Size = New System.Drawing.Size(243, 22)
        Me.mnuIPO.Text = "IPO/FPO/Bonds"
        '
        'mnuOFS
        '
        Me.mnuOFS.Name = "mnuOFS"
        Me.mnuOFS.Size = New System.Drawing.Size(243, 22)
        Me.mnuOFS.Text = "Offer For Sale (OFS)"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(240, 6)
        '
        'mnuBuy
        '
        Me.mnuBuy.Name = "mnuBuy"
        Me.mnuBuy.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.mnuBuy.Size = New System.Drawing.Size(243, 22)
        Me.mnuBuy.Text = "&Buy"
        '
        'mnuSell
        '
        Me.mnuSell.Name = "mnuSell"
        Me.mnuSell.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.mnuSell.Size = New System.Drawing.Size(243, 22)
        Me.mnuSell.Text = "&Sell "
        '
        'mnuAMO
        '
        Me.mnuAMO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAMOBuy, Me.mnuAMOSell})
        Me.mnuAMO.Name = "mnuAMO"
        Me.mnuAMO.Size = New System.Drawing.Size(243, 22)
        Me.mnuAMO.Text = "After Market Order"
        '
        'mnuAMOBuy
        '
        Me.mnuAMOBuy.Name = "mnuAMOBuy"
        Me.mnuAMOBuy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.mnuAMOBuy.Size = New System.Drawing.Size(140, 22)
        Me.mnuAMOBuy.Text = "Buy"
        '
        'mnuAMOSell
        '
        Me.mnuAMOSell.Name = "mnuAMOSell"
        Me.mnuAMOSell.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys)
        Me.mnuAMOSell.Size = New System.Drawing.Size(140, 22)
        Me.mnuAMOSell.Text = "Sell"
        '
        'MnuSMOOrder
        '
        Me.MnuSMOOrder.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuSmoBuy, Me.MnuSmoSell})
        Me.MnuSMOOrder.Name = "MnuSMOOrder"
        Me.MnuSMOOrder.Size = New System.Drawing.Size(243, 22)
        Me.MnuSMOOrder.Text = "Bracket Order"
        '
        'MnuSmoBuy
        '
        Me.MnuSmoBuy.Name = "MnuSmoBuy"
        Me.MnuSmoBuy.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.MnuSmoBuy.Size = New System.Drawing.Size(172, 22)
        Me.MnuSmoBuy.Text = "Buy"
        '
        'MnuSmoSell
        '
        Me.MnuSmoSell.Name = "MnuSmoSell"
        Me.MnuSmoSell.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys)
        Me.MnuSmoSell.Size = New System.Drawing.Size(172, 22)
        Me.MnuSmoSell.Text = "Sell"
        '
        'SpreadOrderToolStripMenuItem
        '
        Me.SpreadOrderToolStripMenuItem.Name = "SpreadOrderToolStripMenuItem"
        Me.SpreadOrderToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.SpreadOrderToolStripMenuItem.Text = "Spread Order"
        '
        'SimultaneousOrderToolStripMenuItem
        '
        Me.SimultaneousOrderToolStripMenuItem.Name = "SimultaneousOrderToolStripMenuItem"
        Me.SimultaneousOrderToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.SimultaneousOrderToolStripMenuItem.Text = "Simultaneous Order"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(240, 6)
        '
        'mnuTicker
        '
        Me.mnuTicker.Name = "mnuTicker"
        Me.mnuTicker.Size = New System.Drawing.Size(243, 22)
        Me.mnuTicker.Text = "Ticker"
        '
        'mnuSecurityInformation
        '
        Me.mnuSecurityInformation.Name = "mnuSecurityInformation"
        Me.mnuSecurityInformation.ShortcutKeys = CType((System.Windows.Forms.Keys.F7 Or System.Windows.Forms.Keys.Shift), System.Windows.Forms.Keys)
        Me.mnuSecurityInformation.Size = New System.Drawing.Size(243, 22)
        Me.mnuSecurityInformation.Text = "Security Information"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(240, 6)
        '
        'mnuOptionCalculator
        '
        Me.mnuOptionCalculator.Name = "mnuOptionCalculator"
        Me.mnuOptionCalculator.Size = New System.Drawing.Size(243, 22)
        Me.mnuOptionCalculator.Text = "Option Calculator"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(240, 6)
        '
        'mnuDownloadMasters
        '
        Me.mnuDownloadMasters.Name = "mnuDownloadMasters"
        Me.mnuDownloadMasters.Size = New System.Drawing.Size(243, 22)
        Me.mnuDownloadMasters.Text = "Download Masters"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(240, 6)
        '
        'AddScripToolStripMenuItem
        '
        Me.AddScripToolStripMenuItem.Name = "AddScripToolStripMenuItem"
        Me.AddScripToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.AddScripToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.AddScripToolStripMenuItem.Text = "Add Scrip"
        Me.AddScripToolStripMenuItem.Visible = False
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOrderBook, Me.mnuTradeBook, Me.mnuNetPosition, Me.mnuMargin, Me.mnuHoldings, Me.mnuMFReportBook, Me.mnuSpreadOrdBook, Me.mnuConfirmation, Me.mnuExchMessages, Me.mnuSpanMarginDetail, Me.SentimentHeatMapToolStripMenuItem, Me.ToolStripSeparator5})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(59, 20)
        Me.mnuView.Text = "&Reports"
        Me.mnuView.Visible = False
        '
        'mnuOrderBook
        '
        Me.mnuOrderBook.Name = "mnuOrderBook"
        Me.mnuOrderBook.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.mnuOrderBook.Size = New System.Drawing.Size(224, 22)
        Me.mnuOrderBook.Text = "Order Book "
        '
        'mnuTradeBook
        '
        Me.mnuTradeBook.Name = "mnuTradeBook"
        Me.mnuTradeBook.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.mnuTradeBook.Size = New System.Drawing.Size(224, 22)
        Me.mnuTradeBook.Text = "Trade Book"
        '
        'mnuNetPosition
        '
        Me.mnuNetPosition.Name = "mnuNetPosition"
        Me.mnuNetPosition.ShortcutKeys = System.Windows.Forms.Keys.F7
        Me.mnuNetPosition.Size = New System.Drawing.Size(224, 22)
        Me.mnuNetPosition.Text = "Net Position"
        '
        'mnuMargin
        '
        Me.mnuMargin.Name = "mnuMargin"
        Me.mnuMargin.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.mnuMargin.Size = New System.Drawing.Size(224, 22)
        Me.mnuMargin.Text = "Margin"
        '
        'mnuHoldings
        '
        Me.mnuHoldings.Name = "mnuHoldings"
        Me.mnuHoldings.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.mnuHoldings.Size = New System.Drawing.Size(224, 22)
        Me.mnuHoldings.Text = "Holdings"
        '
        'mnuMFReportBook
        '
        Me.mnuMFReportBook.Name = "mnuMFReportBook"
        Me.mnuMFReportBook.Size = New System.Drawing.Size(224, 22)
        Me.mnuMFReportBook.Text = "MF Report Book"
        '
        'mnuSpreadOrdBook
        '
        Me.mnuSpreadOrdBook.Name = "mnuSpreadOrdBook"
        Me.mnuSpreadOrdBook.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F3), System.Windows.Forms.Keys)
        Me.mnuSpreadOrdBook.Size = New System.Drawing.Size(224, 22)
        Me.mnuSpreadOrdBook.Text = "Spread Order Book"
        '
        'mnuConfirmation
        '
        Me.mnuConfirmation.Name = "mnuConfirmation"
        Me.mnuConfirmation.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.mnuConfirmation.Size = New System.Drawing.Size(224, 22)
        Me.mnuConfirmation.Text = "Confirmation"
        '
        'mnuExchMessages
        '
        Me.mnuExchMessages.Name = "mnuExchMessages"
        Me.mnuExchMessages.Size = New System.Drawing.Size(224, 22)
        Me.mnuExchMessages.Text = "Exch Messages"
        '
        'mnuSpanMarginDetail
        '
        Me.mnuSpanMarginDetail.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuSpanMarginEquity, Me.MnuSpanMarginCommodity})
        Me.mnuSpanMarginDetail.Name = "mnuSpanMarginDetail"
        Me.mnuSpanMarginDetail.Size = New System.Drawing.Size(224, 22)
        Me.mnuSpanMarginDetail.Text = "Indicative Span Margin"
        '
        'MnuSpanMarginEquity
        '
        Me.MnuSpanMarginEquity.Name = "MnuSpanMarginEquity"
        Me.MnuSpanMarginEquity.Size = New System.Drawing.Size(138, 22)
        Me.MnuSpanMarginEquity.Text = "Equity"
        '
        'MnuSpanMarginCommodity
        '
        Me.MnuSpanMarginCommodity.Name = "MnuSpanMarginCommodity"
        Me.MnuSpanMarginCommodity.Size = New System.Drawing.Size(138, 22)
        Me.MnuSpanMarginCommodity.Text = "Commodity"
        '
        'SentimentHeatMapToolStripMenuItem
        '
        Me.SentimentHeatMapToolStripMenuItem.Name = "SentimentHeatMapToolStripMenuItem"
        Me.SentimentHeatMapToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.SentimentHeatMapToolStripMenuItem.Text = "Sentiment Heat Map"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(221, 6)
        '
        'mnuSip
        '
        Me.mnuSip.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OrderToolStripMenuItem, Me.ReportsToolStripMenuItem})
        Me.mnuSip.Name = "mnuSip"
        Me.mnuSip.Size = New System.Drawing.Size(35, 20)
        Me.mnuSip.Text = "SIP"
        Me.mnuSip.Visible = False
        '
        'OrderToolStripMenuItem
        '
        Me.OrderToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSipOrdEQ, Me.mnuSipOrdMF})
        Me.OrderToolStripMenuItem.Name = "OrderToolStripMenuItem"
        Me.OrderToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.OrderToolStripMenuItem.Text = "Orders"
        '
        'mnuSipOrdEQ
        '
        Me.mnuSipOrdEQ.Name = "mnuSipOrdEQ"
        Me.mnuSipOrdEQ.Size = New System.Drawing.Size(161, 22)
        Me.mnuSipOrdEQ.Text = "Sip Equity "
        '
        'mnuSipOrdMF
        '
        Me.mnuSipOrdMF.Name = "mnuSipOrdMF"
        Me.mnuSipOrdMF.Size = New System.Drawing.Size(161, 22)
        Me.mnuSipOrdMF.Text = "Sip Mutual Fund"
        '
        'ReportsToolStripMenuItem
        '
        Me.ReportsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSipRptEQ, Me.mnuSipRptComm})
        Me.ReportsToolStripMenuItem.Name = "ReportsToolStripMenuItem"
        Me.ReportsToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.ReportsToolStripMenuItem.Text = "Reports"
        '
        'mnuSipRptEQ
        '
        Me.mnuSipRptEQ.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSipEqOrdRpt, Me.mnuSipEqTransRpt})
        Me.mnuSipRptEQ.Name = "mnuSipRptEQ"
        Me.mnuSipRptEQ.Size = New System.Drawing.Size(111, 22)
        Me.mnuSipRptEQ.Text = "Equity"
        '
        'mnuSipEqOrdRpt
        '
        Me.mnuSipEqOrdRpt.Name = "mnuSipEqOrdRpt"
        Me.mnuSipEqOrdRpt.Size = New System.Drawing.Size(172, 22)
        Me.mnuSipEqOrdRpt.Text = "Order Report"
        '
        'mnuSipEqTransRpt
        '
        Me.mnuSipEqTransRpt.Name = "mnuSipEqTransRpt"
        Me.mnuSipEqTransRpt.Size = New System.Drawing.Size(172, 22)
        Me.mnuSipEqTransRpt.Text = "Transaction Report"
        '
        'mnuSipRptComm
        '
        Me.mnuSipRptComm.Name = "mnuSipRptComm"
        Me.mnuSipRptComm.Size = New System.Drawing.Size(111, 22)
        Me.mnuSipRptComm.Text = "Comm"
        '
        'mnuMyAccount
        '
        Me.mnuMyAccount.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuProfile, Me.mnuLedger, Me.mnuContractNote, Me.mnuSTTCertificate, Me.mnuConfirmationNote, Me.mnuBills, Me.mnuFundTransfer, Me.mnuMyAccountSummary, Me.mnuCharges, Me.mnuTradeDetails, Me.mnuPortfolioTracker, Me.mnuDP, Me.mnuFormFormats, Me.mnuBrkrgPlan})
        Me.mnuMyAccount.Name = "mnuMyAccount"
        Me.mnuMyAccount.Size = New System.Drawing.Size(84, 20)
        Me.mnuMyAccount.Text = "My &Account"
        Me.mnuMyAccount.Visible = False
        '
        'mnuProfile
        '
        Me.mnuProfile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuContactdetails, Me.mnuPasswordChangeReset, Me.mnuActivationStatus})
        Me.mnuProfile.Name = "mnuProfile"
        Me.mnuProfile.Size = New System.Drawing.Size(193, 22)
        Me.mnuProfile.Text = "Profile"
        '
        'mnuContactdetails
        '
        Me.mnuContactdetails.Name = "mnuContactdetails"
        Me.mnuContactdetails.Size = New System.Drawing.Size(201, 22)
        Me.mnuContactdetails.Text = "My Details"
        '
        'mnuPasswordChangeReset
        '
        Me.mnuPasswordChangeReset.Name = "mnuPasswordChangeReset"
        Me.mnuPasswordChangeReset.Size = New System.Drawing.Size(201, 22)
        Me.mnuPasswordChangeReset.Text = "Password Change/Reset"
        '
        'mnuActivationStatus
        '
        Me.mnuActivationStatus.Name = "mnuActivationStatus"
        Me.mnuActivationStatus.Size = New System.Drawing.Size(201, 22)
        Me.mnuActivationStatus.Text = "Copy Of KYC"
        '
        'mnuLedger
        '
        Me.mnuLedger.Name = "mnuLedger"
        Me.mnuLedger.Size = New System.Drawing.Size(193, 22)
        Me.mnuLedger.Text = "Ledger"
        '
        'mnuContractNote
        '
        Me.mnuContractNote.Name = "mnuContractNote"
        Me.mnuContractNote.Size = New System.Drawing.Size(193, 22)
        Me.mnuContractNote.Text = "Digital Contract Notes"
        '
        'mnuSTTCertificate
        '
        Me.mnuSTTCertificate.Name = "mnuSTTCertificate"
        Me.mnuSTTCertificate.Size = New System.Drawing.Size(193, 22)
        Me.mnuSTTCertificate.Text = "STT Certificate"
        '
        'mnuConfirmationNote
        '
        Me.mnuConfirmationNote.Name = "mnuConfirmationNote"
        Me.mnuConfirmationNote.Size = New System.Drawing.Size(193, 22)
        Me.mnuConfirmationNote.Text = "Confirmation Notes"
        '
        'mnuBills
        '
        Me.mnuBills.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDailyBills})
        Me.mnuBills.Name = "mnuBills"
        Me.mnuBills.Size = New System.Drawing.Size(193, 22)
        Me.mnuBills.Text = "Bills"
        '
        'mnuDailyBills
        '
        Me.mnuDailyBills.Name = "mnuDailyBills"
        Me.mnuDailyBills.Size = New System.Drawing.Size(124, 22)
        Me.mnuDailyBills.Text = "Daily Bills"
        '
        'mnuFundTransfer
        '
        Me.mnuFundTransfer.Name = "mnuFundTransfer"
        Me.mnuFundTransfer.Size = New System.Drawing.Size(193, 22)
        Me.mnuFundTransfer.Text = "Fund Transfer"
        '
        'mnuMyAccountSummary
        '
        Me.mnuMyAccountSummary.Name = "mnuMyAccountSummary"
        Me.mnuMyAccountSummary.Size = New System.Drawing.Size(193, 22)
        Me.mnuMyAccountSummary.Text = "My Account Summary"
        '
        'mnuCharges
        '
        Me.mnuCharges.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDelayedPayin, Me.mnuISB2P, Me.mnuSTT})
        Me.mnuCharges.Name = "mnuCharges"
        Me.mnuCharges.Size = New System.Drawing.Size(193, 22)
        Me.mnuCharges.Text = "Charges"
        '
        'mnuDelayedPayin
        '
        Me.mnuDelayedPayin.Name = "mnuDelayedPayin"
        Me.mnuDelayedPayin.Size = New System.Drawing.Size(148, 22)
        Me.mnuDelayedPayin.Text = "Delayed Payin"
        '
        'mnuISB2P
        '
        Me.mnuISB2P.Name = "mnuISB2P"
        Me.mnuISB2P.Size = New System.Drawing.Size(148, 22)
        Me.mnuISB2P.Text = "IS/B2P"
        '
        'mnuSTT
        '
        Me.mnuSTT.Name = "mnuSTT"
        Me.mnuSTT.Size = New System.Drawing.Size(148, 22)
        Me.mnuSTT.Text = "STT"
        '
        'mnuTradeDetails
        '
        Me.mnuTradeDetails.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuListing, Me.mnuVolume})
        Me.mnuTradeDetails.Name = "mnuTradeDetails"
        Me.mnuTradeDetails.Size = New System.Drawing.Size(193, 22)
        Me.mnuTradeDetails.Text = "Trade Details"
        '
        'mnuListing
        '
        Me.mnuListing.Name = "mnuListing"
        Me.mnuListing.Size = New System.Drawing.Size(114, 22)
        Me.mnuListing.Text = "Listing"
        '
        'mnuVolume
        '
        Me.mnuVolume.Name = "mnuVolume"
        Me.mnuVolume.Size = New System.Drawing.Size(114, 22)
        Me.mnuVolume.Text = "Volume"
        '
        'mnuPortfolioTracker
        '
        Me.mnuPortfolioTracker.Name = "mnuPortfolioTracker"
        Me.mnuPortfolioTracker.Size = New System.Drawing.Size(193, 22)
        Me.mnuPortfolioTracker.Text = "Portfolio"
        '
        'mnuDP
        '
        Me.mnuDP.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDPProfile, Me.mnuDPHolding, Me.mnuDPTransaction, Me.mnuDPISINListing})
        Me.mnuDP.Name = "mnuDP"
        Me.mnuDP.Size = New System.Drawing.Size(193, 22)
        Me.mnuDP.Text = "DP"
        '
        'mnuDPProfile
        '
        Me.mnuDPProfile.Name = "mnuDPProfile"
        Me.mnuDPProfile.Size = New System.Drawing.Size(134, 22)
        Me.mnuDPProfile.Text = "Profile"
        '
        'mnuDPHolding
        '
        Me.mnuDPHolding.Name = "mnuDPHolding"
        Me.mnuDPHolding.Size = New System.Drawing.Size(134, 22)
        Me.mnuDPHolding.Text = "Holding"
        '
        'mnuDPTransaction
        '
        Me.mnuDPTransaction.Name = "mnuDPTransaction"
        Me.mnuDPTransaction.Size = New System.Drawing.Size(134, 22)
        Me.mnuDPTransaction.Text = "Transaction"
        '
        'mnuDPISINListing
        '
        Me.mnuDPISINListing.Name = "mnuDPISINListing"
        Me.mnuDPISINListing.Size = New System.Drawing.Size(134, 22)
        Me.mnuDPISINListing.Text = "ISIN Listing"
        '
        'mnuFormFormats
        '
        Me.mnuFormFormats.Name = "mnuFormFormats"
        Me.mnuFormFormats.Size = New System.Drawing.Size(193, 22)
        Me.mnuFormFormats.Text = "Form Formats"
        '
        'mnuBrkrgPlan
        '
        Me.mnuBrkrgPlan.Name = "mnuBrkrgPlan"
        Me.mnuBrkrgPlan.Size = New System.Drawing.Size(193, 22)
        Me.mnuBrkrgPlan.Text = "Select Brokerage Plan"
        '
        'mnuLinks
        '
        Me.mnuLinks.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNationalStockExchangeofIndia, Me.mnuStockExchangeOfMumbai, Me.mnuSecuritiesandExchngeBoardofIndia, Me.mnuIndiaEllevexWebsite, Me.mnuPrivacyPolicy, Me.mnuDisclaimer, Me.mnuRBI, Me.mnuRiskDisclosure, Me.mnuComplaintsArbitrationForms, Me.mnuInvestmentinIndianCompanies})
        Me.mnuLinks.Name = "mnuLinks"
        Me.mnuLinks.Size = New System.Drawing.Size(46, 20)
        Me.mnuLinks.Text = "&Links"
        Me.mnuLinks.Visible = False
        '
        'mnuNationalStockExchangeofIndia
        '
        Me.mnuNationalStockExchangeofIndia.Name = "mnuNationalStockExchangeofIndia"
        Me.mnuNationalStockExchangeofIndia.Size = New System.Drawing.Size(339, 22)
        Me.mnuNationalStockExchangeofIndia.Text = "National Stock Exchange of India"
        '
        'mnuStockExchangeOfMumbai
        '
        Me.mnuStockExchangeOfMumbai.Name = "mnuStockExchangeOfMumbai"
        Me.mnuStockExchangeOfMumbai.Size = New System.Drawing.Size(339, 22)
        Me.mnuStockExchangeOfMumbai.Text = "Stock Exchange Of Mumbai"
        '
        'mnuSecuritiesandExchngeBoardofIndia
        '
        Me.mnuSecuritiesandExchngeBoardofIndia.Name = "mnuSecuritiesandExchngeBoardofIndia"
        Me.mnuSecuritiesandExchngeBoardofIndia.Size = New System.Drawing.Size(339, 22)
        Me.mnuSecuritiesandExchngeBoardofIndia.Text = "Securities and Exchange Board of India"
        '
        'mnuIndiaEllevexWebsite
        '
        Me.mnuIndiaEllevexWebsite.Name = "mnuIndiaEllevexWebsite"
        Me.mnuIndiaEllevexWebsite.Size = New System.Drawing.Size(339, 22)
        Me.mnuIndiaEllevexWebsite.Text = "India Ellevex Website"
        '
        'mnuPrivacyPolicy
        '
        Me.mnuPrivacyPolicy.Name = "mnuPrivacyPolicy"
        Me.mnuPrivacyPolicy.Size = New System.Drawing.Size(339, 22)
        Me.mnuPrivacyPolicy.Text = "Privacy Policy"
        '
        'mnuDisclaimer
        '
        Me.mnuDisclaimer.Name = "mnuDisclaimer"
        Me.mnuDisclaimer.Size = New System.Drawing.Size(339, 22)
        Me.mnuDisclaimer.Text = "Disclaimer"
        '
        'mnuRBI
        '
        Me.mnuRBI.Name = "mnuRBI"
        Me.mnuRBI.Size = New System.Drawing.Size(339, 22)
        Me.mnuRBI.Text = "RBI"
        '
        'mnuRiskDisclosure
        '
        Me.mnuRiskDisclosure.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRiskDisNSECash, Me.mnuRiskDisNSEDerivatives, Me.mnuRiskDisBSECash, Me.CurrencyToolStripMenuItem})
        Me.mnuRiskDisclosure.Name = "mnuRiskDisclosure"
        Me.mnuRiskDisclosure.Size = New System.Drawing.Size(339, 22)
        Me.mnuRiskDisclosure.Text = "Risk Disclosure"
        '
        'mnuRiskDisNSECash
        '
        Me.mnuRiskDisNSECash.Name = "mnuRiskDisNSECash"
        Me.mnuRiskDisNSECash.Size = New System.Drawing.Size(155, 22)
        Me.mnuRiskDisNSECash.Text = "NSE Cash"
        '
        'mnuRiskDisNSEDerivatives
        '
        Me.mnuRiskDisNSEDerivatives.Name = "mnuRiskDisNSEDerivatives"
        Me.mnuRiskDisNSEDerivatives.Size = New System.Drawing.Size(155, 22)
        Me.mnuRiskDisNSEDerivatives.Text = "NSE Derivatives"
        '
        'mnuRiskDisBSECash
        '
        Me.mnuRiskDisBSECash.Name = "mnuRiskDisBSECash"
        Me.mnuRiskDisBSECash.Size = New System.Drawing.Size(155, 22)
        Me.mnuRiskDisBSECash.Text = "BSE Cash"
        '
        'CurrencyToolStripMenuItem
        '
        Me.CurrencyToolStripMenuItem.Name = "CurrencyToolStripMenuItem"
        Me.CurrencyToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.CurrencyToolStripMenuItem.Text = "MCX-SX "
        '
        'mnuComplaintsArbitrationForms
        '
        Me.mnuComplaintsArbitrationForms.Name = "mnuComplaintsArbitrationForms"
        Me.mnuComplaintsArbitrationForms.Size = New System.Drawing.Size(339, 22)
        Me.mnuComplaintsArbitrationForms.Text = "Complaints && Arbitration Forms"
        '
        'mnuInvestmentinIndianCompanies
        '
        Me.mnuInvestmentinIndianCompanies.Name = "mnuInvestmentinIndianCompanies"
        Me.mnuInvestmentinIndianCompanies.Size = New System.Drawing.Size(339, 22)
        Me.mnuInvestmentinIndianCompanies.Text = "Investment in Indian Companies by FIIs/NRIs/PIOs"
        '
        'mnuTools
        '
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolSettings, Me.mnuAddNewScrip, Me.mnuScripDetail, Me.mnuApplicationDiagonosisTool, Me.mnuSetControlKeys, Me.mnuCustomizeTT, Me.mnuResetPLM, Me.mnuUploadOrder, Me.Mnushortcuts, Me.mnuMarketStatus, Me.BasketOrderToolStripMenuItem})
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Size = New System.Drawing.Size(46, 20)
        Me.mnuTools.Text = "&Tools"
        Me.mnuTools.Visible = False
        '
        'mnuToolSettings
        '
        Me.mnuToolSettings.Name = "mnuToolSettings"
        Me.mnuToolSettings.Size = New System.Drawing.Size(226, 22)
        Me.mnuToolSettings.Text = "Settings"
        '
        'mnuAddNewScrip
        '
        Me.mnuAddNewScrip.CheckOnClick = True
        Me.mnuAddNewScrip.Name = "mnuAddNewScrip"
        Me.mnuAddNewScrip.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.mnuAddNewScrip.Size = New System.Drawing.Size(226, 22)
        Me.mnuAddNewScrip.Text = "Add New Scrip"
        '
        'mnuScripDetail
        '
        Me.mnuScripDetail.Name = "mnuScripDetail"
        Me.mnuScripDetail.Size = New System.Drawing.Size(226, 22)
        Me.mnuScripDetail.Text = "Scrip Detail"
        '
        'mnuApplicationDiagonosisTool
        '
        Me.mnuApplicationDiagonosisTool.Name = "mnuApplicationDiagonosisTool"
        Me.mnuApplicationDiagonosisTool.Size = New System.Drawing.Size(226, 22)
        Me.mnuApplicationDiagonosisTool.Text = "Application Diagonosis Tool"
        '
        'mnuSetControlKeys
        '
        Me.mnuSetControlKeys.Name = "mnuSetControlKeys"
        Me.mnuSetControlKeys.Size = New System.Drawing.Size(226, 22)
        Me.mnuSetControlKeys.Text = "Set Control Keys"
        Me.mnuSetControlKeys.Visible = False
        '
        'mnuCustomizeTT
        '
        Me.mnuCustomizeTT.Name = "mnuCustomizeTT"
        Me.mnuCustomizeTT.Size = New System.Drawing.Size(226, 22)
        Me.mnuCustomizeTT.Text = "Customize TT"
        Me.mnuCustomizeTT.Visible = False
        '
        'mnuResetPLM
        '
        Me.mnuResetPLM.Name = "mnuResetPLM"
        Me.mnuResetPLM.Size = New System.Drawing.Size(226, 22)
        Me.mnuResetPLM.Text = "Reset PLM / Binding"
        '
        'mnuUploadOrder
        '
        Me.mnuUploadOrder.Enabled = False
        Me.mnuUploadOrder.Name = "mnuUploadOrder"
        Me.mnuUploadOrder.Size = New System.Drawing.Size(226, 22)
        Me.mnuUploadOrder.Text = "Bulk Orders"
        Me.mnuUploadOrder.Visible = False
        '
        'Mnushortcuts
        '
        Me.Mnushortcuts.Name = "Mnushortcuts"
        Me.Mnushortcuts.Size = New System.Drawing.Size(226, 22)
        Me.Mnushortcuts.Text = "Shortcut Keys"
        '
        'mnuMarketStatus
        '
        Me.mnuMarketStatus.Name = "mnuMarketStatus"
        Me.mnuMarketStatus.Size = New System.Drawing.Size(226, 22)
        Me.mnuMarketStatus.Text = "Market Status / User Rights"
        '
        'BasketOrderToolStripMenuItem
        '
        Me.BasketOrderToolStripMenuItem.Enabled = False
        Me.BasketOrderToolStripMenuItem.Name = "BasketOrderToolStripMenuItem"
        Me.BasketOrderToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.BasketOrderToolStripMenuItem.Text = "Basket Order"
        '
        'mnuResearch
        '
        Me.mnuResearch.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMarketMantra, Me.mnuResearchReports, Me.mnuWeeklyWrap, Me.mnuBELDAVEXCalls, Me.mnuCommodityMantra, Me.mnuForexMantra, Me.mnuDowJonesNewsWire, Me.mnuETNowTVVideo, Me.TradeWizToolStripMenuItem, Me.FINDNewsAnalyticsToolStripMenuItem})
        Me.mnuResearch.Name = "mnuResearch"
        Me.mnuResearch.Size = New System.Drawing.Size(66, 20)
        Me.mnuResearch.Text = "R&esearch"
        Me.mnuResearch.Visible = False
        '
        'mnuMarketMantra
        '
        Me.mnuMarketMantra.Name = "mnuMarketMantra"
        Me.mnuMarketMantra.Size = New System.Drawing.Size(189, 22)
        Me.mnuMarketMantra.Text = "Market Mantra"
        '
        'mnuResearchReports
        '
        Me.mnuResearchReports.Name = "mnuResearchReports"
        Me.mnuResearchReports.Size = New System.Drawing.Size(189, 22)
        Me.mnuResearchReports.Text = "Research Reports"
        '
        'mnuWeeklyWrap
        '
        Me.mnuWeeklyWrap.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEnglishWW, Me.mnuHindiWW, Me.mnuGujaratiWW})
        Me.mnuWeeklyWrap.Name = "mnuWeeklyWrap"
        Me.mnuWeeklyWrap.Size = New System.Drawing.Size(189, 22)
        Me.mnuWeeklyWrap.Text = "Weekly Wrap"
        '
        'mnuEnglishWW
        '
        Me.mnuEnglishWW.Name = "mnuEnglishWW"
        Me.mnuEnglishWW.Size = New System.Drawing.Size(115, 22)
        Me.mnuEnglishWW.Text = "English "
        '
        'mnuHindiWW
        '
        Me.mnuHindiWW.Name = "mnuHindiWW"
        Me.mnuHindiWW.Size = New System.Drawing.Size(115, 22)
        Me.mnuHindiWW.Text = "Hindi"
        '
        'mnuGujaratiWW
        '
        Me.mnuGujaratiWW.Name = "mnuGujaratiWW"
        Me.mnuGujaratiWW.Size = New System.Drawing.Size(115, 22)
        Me.mnuGujaratiWW.Text = "Gujarati"
        '
        'mnuBELDAVEXCalls
        '
        Me.mnuBELDAVEXCalls.Name = "mnuBELDAVEXCalls"
        Me.mnuBELDAVEXCalls.Size = New System.Drawing.Size(189, 22)
        Me.mnuBELDAVEXCalls.Text = "evrera Calls"
        '
        'mnuCommodityMantra
        '
        Me.mnuCommodityMantra.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPreMarketCM, Me.mnuMorningsession, Me.mnuAfternoonsession, Me.mnuEveningSession})
        Me.mnuCommodityMantra.Name = "mnuCommodityMantra"
        Me.mnuCommodityMantra.Size = New System.Drawing.Size(189, 22)
        Me.mnuCommodityMantra.Text = "Commodity Mantra"
        '
        'mnuPreMarketCM
        '
        Me.mnuPreMarketCM.Name = "mnuPreMarketCM"
        Me.mnuPreMarketCM.Size = New System.Drawing.Size(170, 22)
        Me.mnuPreMarketCM.Text = "Pre-Market"
        '
        'mnuMorningsession
        '
        Me.mnuMorningsession.Name = "mnuMorningsession"
        Me.mnuMorningsession.Size = New System.Drawing.Size(170, 22)
        Me.mnuMorningsession.Text = "Morning Session"
        '
        'mnuAfternoonsession
        '
        Me.mnuAfternoonsession.Name = "mnuAfternoonsession"
        Me.mnuAfternoonsession.Size = New System.Drawing.Size(170, 22)
        Me.mnuAfternoonsession.Text = "Afternoon Session"
        '
        'mnuEveningSession
        '
        Me.mnuEveningSession.Name = "mnuEveningSession"
        Me.mnuEveningSession.Size = New System.Drawing.Size(170, 22)
        Me.mnuEveningSession.Text = "Evening Session"
        '
        'mnuForexMantra
        '
        Me.mnuForexMantra.Name = "mnuForexMantra"
        Me.mnuForexMantra.Size = New System.Drawing.Size(189, 22)
        Me.mnuForexMantra.Text = "Forex Mantra"
        '
        'mnuDowJonesNewsWire
        '
        Me.mnuDowJonesNewsWire.Name = "mnuDowJonesNewsWire"
        Me.mnuDowJonesNewsWire.Size = New System.Drawing.Size(189, 22)
        Me.mnuDowJonesNewsWire.Text = "Dow Jones News Wire"
        '
        'mnuETNowTVVideo
        '
        Me.mnuETNowTVVideo.Name = "mnuETNowTVVideo"
        Me.mnuETNowTVVideo.Size = New System.Drawing.Size(189, 22)
        Me.mnuETNowTVVideo.Text = "ET Now TV Video"
        '
        'TradeWizToolStripMenuItem
        '
        Me.TradeWizToolStripMenuItem.Name = "TradeWizToolStripMenuItem"
        Me.TradeWizToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.TradeWizToolStripMenuItem.Text = "TradeWiz"
        Me.TradeWizToolStripMenuItem.Visible = False
        '
        'FINDNewsAnalyticsToolStripMenuItem
        '
        Me.FINDNewsAnalyticsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewsAnalatyicsToolStripMenuItem, Me.FOToolStripMenuItem})
        Me.FINDNewsAnalyticsToolStripMenuItem.Name = "FINDNewsAnalyticsToolStripMenuItem"
        Me.FINDNewsAnalyticsToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.FINDNewsAnalyticsToolStripMenuItem.Text = "evrera Find"
        '
        'NewsAnalatyicsToolStripMenuItem
        '
        Me.NewsAnalatyicsToolStripMenuItem.Name = "NewsAnalatyicsToolStripMenuItem"
        Me.NewsAnalatyicsToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.NewsAnalatyicsToolStripMenuItem.Text = "News Analytics"
        '
        'FOToolStripMenuItem
        '
        Me.FOToolStripMenuItem.Name = "FOToolStripMenuItem"
        Me.FOToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.FOToolStripMenuItem.Text = "F&&O Analytics"
        '
        'mnuManager
        '
        Me.mnuManager.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDeptOrders, Me.mnuWire, Me.mnuManagerMargin, Me.ToolStripSeparator7, Me.mnuRealTimeClientPosition, Me.mnuShortClient, Me.mnuClientActivation, Me.mnuCommActivation, Me.mnuCommWebWire, Me.mnuClientMapView, Me.ToolStripSeparator8, Me.mnuGurukul, Me.mnuBAQTTest})
        Me.mnuManager.Name = "mnuManager"
        Me.mnuManager.Size = New System.Drawing.Size(66, 20)
        Me.mnuManager.Text = "Ma&nager"
        Me.mnuManager.Visible = False
        '
        'mnuDeptOrders
        '
        Me.mnuDeptOrders.Name = "mnuDeptOrders"
        Me.mnuDeptOrders.Size = New System.Drawing.Size(205, 22)
        Me.mnuDeptOrders.Text = "Dept Orders"
        '
        'mnuWire
        '
        Me.mnuWire.Name = "mnuWire"
        Me.mnuWire.Size = New System.Drawing.Size(205, 22)
        Me.mnuWire.Text = "Wire"
        '
        'mnuManagerMargin
        '
        Me.mnuManagerMargin.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCommManagerMargin, Me.mnuEQManagerMargin})
        Me.mnuManagerMargin.Name = "mnuManagerMargin"
        Me.mnuManagerMargin.Size = New System.Drawing.Size(205, 22)
        Me.mnuManagerMargin.Text = "Manager Margin"
        '
        'mnuCommManagerMargin
        '
        Me.mnuCommManagerMargin.Name = "mnuCommManagerMargin"
        Me.mnuCommManagerMargin.Size = New System.Drawing.Size(138, 22)
        Me.mnuCommManagerMargin.Text = "Commodity"
        '
        'mnuEQManagerMargin
        '
        Me.mnuEQManagerMargin.Name = "mnuEQManagerMargin"
        Me.mnuEQManagerMargin.Size = New System.Drawing.Size(138, 22)
        Me.mnuEQManagerMargin.Text = "Equity"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(202, 6)
        '
        'mnuRealTimeClientPosition
        '
        Me.mnuRealTimeClientPosition.Name = "mnuRealTimeClientPosition"
        Me.mnuRealTimeClientPosition.Size = New System.Drawing.Size(205, 22)
        Me.mnuRealTimeClientPosition.Text = "Real Time Client Position"
        '
        'mnuShortClient
        '
        Me.mnuShortClient.Name = "mnuShortClient"
        Me.mnuShortClient.Size = New System.Drawing.Size(205, 22)
        Me.mnuShortClient.Text = "Short Client"
        '
        'mnuClientActivation
        '
        Me.mnuClientActivation.Name = "mnuClientActivation"
        Me.mnuClientActivation.Size = New System.Drawing.Size(205, 22)
        Me.mnuClientActivation.Text = "Client Activation"
        '
        'mnuCommActivation
        '
        Me.mnuCommActivation.Name = "mnuCommActivation"
        Me.mnuCommActivation.Size = New System.Drawing.Size(205, 22)
        Me.mnuCommActivation.Text = "Commodity Activation"
        '
        'mnuCommWebWire
        '
        Me.mnuCommWebWire.Name = "mnuCommWebWire"
        Me.mnuCommWebWire.Size = New System.Drawing.Size(205, 22)
        Me.mnuCommWebWire.Text = "Commodity Web Wire"
        '
        'mnuClientMapView
        '
        Me.mnuClientMapView.Name = "mnuClientMapView"
        Me.mnuClientMapView.Size = New System.Drawing.Size(205, 22)
        Me.mnuClientMapView.Text = "Client Map View"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(202, 6)
        '
        'mnuGurukul
        '
        Me.mnuGurukul.Name = "mnuGurukul"
        Me.mnuGurukul.Size = New System.Drawing.Size(205, 22)
        Me.mnuGurukul.Text = "Gurukul"
        '
        'mnuBAQTTest
        '
        Me.mnuBAQTTest.Name = "mnuBAQTTest"
        Me.mnuBAQTTest.Size = New System.Drawing.Size(205, 22)
        Me.mnuBAQTTest.Text = "BAQT Test"
        '
        'mnuWindows
        '
        Me.mnuWindows.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.mnuWindows.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuWinAboutUS, Me.ToolStripSeparator9, Me.mnuCascade, Me.mnuTileVertical, Me.mnuTileHorizontal, Me.mnuCloseAll, Me.mnuArrangeIcons, Me.ToolStripSeparator10})
        Me.mnuWindows.Name = "mnuWindows"
        Me.mnuWindows.Size = New System.Drawing.Size(68, 20)
        Me.mnuWindows.Text = "&Windows"
        Me.mnuWindows.Visible = False
        '
        'mnuWinAboutUS
        '
        Me.mnuWinAboutUS.Name = "mnuWinAboutUS"
        Me.mnuWinAboutUS.Size = New System.Drawing.Size(150, 22)
        Me.mnuWinAboutUS.Text = "About Us"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(147, 6)
        '
        'mnuCascade
        '
        Me.mnuCascade.Name = "mnuCascade"
        Me.mnuCascade.Size = New System.Drawing.Size(150, 22)
        Me.mnuCascade.Text = "Cascade"
        '
        'mnuTileVertical
        '
        Me.mnuTileVertical.Name = "mnuTileVertical"
        Me.mnuTileVertical.Size = New System.Drawing.Size(150, 22)
        Me.mnuTileVertical.Text = "Tile Vertical"
        '
        'mnuTileHorizontal
        '
        Me.mnuTileHorizontal.Name = "mnuTileHorizontal"
        Me.mnuTileHorizontal.Size = New System.Drawing.Size(150, 22)
        Me.mnuTileHorizontal.Text = "Tile Horizontal"
        '
        'mnuCloseAll
        '
        Me.mnuCloseAll.Name = "mnuCloseAll"
        Me.mnuCloseAll.Size = New System.Drawing.Size(150, 22)
        Me.mnuCloseAll.Text = "Close All"
        '
        'mnuArrangeIcons
        '
        Me.mnuArrangeIcons.Name = "mnuArrangeIcons"
        Me.mnuArrangeIcons.Size = New System.Drawing.Size(150, 22)
        Me.mnuArrangeIcons.Text = "Arrange Icons"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(147, 6)
        '
        'mnuContactUs
        '
        Me.mnuContactUs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuContactUs.Name = "mnuContactUs"
        Me.mnuContactUs.Size = New System.Drawing.Size(106, 20)
        Me.mnuContactUs.Text = "&Customer Service "
        Me.mnuContactUs.Visible = False
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        Me.HelpToolStripMenuItem.Visible = False
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripMenuItem15.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripMenuItem15.ForeColor = System.Drawing.Color.DarkRed
        Me.ToolStripMenuItem15.Image = My.Resources.Resources._call
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.ShowShortcutKeys = False
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(119, 20)
        Me.ToolStripMenuItem15.Text = "+91 55555 01234"
        '
        'Support5paisacomToolStripMenuItem
        '
        Me.Support5paisacomToolStripMenuItem.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Support5paisacomToolStripMenuItem.BackColor = System.Drawing.Color.Transparent
        Me.Support5paisacomToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Support5paisacomToolStripMenuItem.ForeColor = System.Drawing.Color.DarkRed
        Me.Support5paisacomToolStripMenuItem.Name = "Support5paisacomToolStripMenuItem"
        Me.Support5paisacomToolStripMenuItem.Size = New System.Drawing.Size(142, 20)
        Me.Support5paisacomToolStripMenuItem.Text = "@ support@broker.example"
        '
        'LogoutToolStripMenuItem
        '
        Me.LogoutToolStripMenuItem.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.LogoutToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.LogoutToolStripMenuItem.ForeColor = System.Drawing.Color.DarkRed
        Me.LogoutToolStripMenuItem.Image = My.Resources.Resources.log_out
        Me.LogoutToolStripMenuItem.Name = "LogoutToolStripMenuItem"
        Me.LogoutToolStripMenuItem.Size = New System.Drawing.Size(72, 20)
        Me.LogoutToolStripMenuItem.Text = "Logout"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(172, 22)
        Me.ToolStripMenuItem2.Text = "Market Depth"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(172, 22)
        Me.ToolStripMenuItem3.Text = "Combined Snap Quote"
        '
        'btnIndicesChange
        '
        Me.btnIndicesChange.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnIndicesChange.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnIndicesChange.FlatAppearance.BorderSize = 0
        Me.btnIndicesChange.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnIndicesChange.Image = CType(resources.GetObject("btnIndicesChange.Image"), System.Drawing.Image)
        Me.btnIndicesChange.Location = New System.Drawing.Point(1321, 78)
        Me.btnIndicesChange.Name = "btnIndicesChange"
        Me.btnIndicesChange.Size = New System.Drawing.Size(37, 16)
        Me.btnIndicesChange.TabIndex = 149
        Me.btnIndicesChange.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnIndicesChange.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PictureBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.PictureBox1.Location = New System.Drawing.Point(1298, 145)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(26, 23)
        Me.PictureBox1.TabIndex = 31
        Me.PictureBox1.TabStop = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackgroundImage = CType(resources.GetObject("StatusStrip1.BackgroundImage"), System.Drawing.Image)
        Me.StatusStrip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.StatusStrip1.GripMargin = New System.Windows.Forms.Padding(0)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LblSebi})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 664)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1354, 22)
        Me.StatusStrip1.TabIndex = 136
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'LblSebi
        '
        Me.LblSebi.BackColor = System.Drawing.Color.Transparent
        Me.LblSebi.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSebi.Name = "LblSebi"
        Me.LblSebi.Size = New System.Drawing.Size(838, 17)
        Me.LblSebi.Text = "SEBI REGN NO.:  BSE (Cash) INZ 000000000, BSE (F&O) INZ 000000000, NSE (Cash) INZ " & _
            "000000000, NSE (F&O) INZ 000000000 | BSE Code No: 0000 | NSE Code No: 00000 | MC" & _
            "X CODE: 00000"
        '
        'VolumeToolStripMenuItem
        '
        Me.VolumeToolStripMenuItem.Name = "VolumeToolStripMenuItem"
        Me.VolumeToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.VolumeToolStripMenuItem.Text = "Volume"
        '
        'ListingToolStripMenuItem
        '
        Me.ListingToolStripMenuItem.Name = "ListingToolStripMenuItem"
        Me.ListingToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ListingToolStripMenuItem.Text = "Listing"
        '
        'PLSummaryRealizedToolStripMenuItem1
        '
        Me.PLSummaryRealizedToolStripMenuItem1.Name = "PLSummaryRealizedToolStripMenuItem1"
        Me.PLSummaryRealizedToolStripMenuItem1.Size = New System.Drawing.Size(187, 22)
        Me.PLSummaryRealizedToolStripMenuItem1.Text = "PL Summary Realized"
        '
        'TrackerUnrealizedToolStripMenuItem1
        '
        Me.TrackerUnrealizedToolStripMenuItem1.Name = "TrackerUnrealizedToolStripMenuItem1"
        Me.TrackerUnrealizedToolStripMenuItem1.Size = New System.Drawing.Size(187, 22)
        Me.TrackerUnrealizedToolStripMenuItem1.Text = "Tracker Unrealized"
        '
        'miniToolStrip
        '
        Me.miniToolStrip.AutoSize = False
        Me.miniToolStrip.BackColor = System.Drawing.Color.Transparent
        Me.miniToolStrip.CanOverflow = False
        Me.miniToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.miniToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.miniToolStrip.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.miniToolStrip.Location = New System.Drawing.Point(70, 3)
        Me.miniToolStrip.Name = "miniToolStrip"
        Me.miniToolStrip.Padding = New System.Windows.Forms.Padding(0)
        Me.miniToolStrip.Size = New System.Drawing.Size(72, 25)
        Me.miniToolStrip.TabIndex = 15
        '
        'mnucommoditylink
        '
        Me.mnucommoditylink.Name = "mnucommoditylink"
        Me.mnucommoditylink.Size = New System.Drawing.Size(171, 22)
        Me.mnucommoditylink.Text = "MCX"
        '
        'ScripAdd1
        '
        Me.ScripAdd1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ScripAdd1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ScripAdd1.Location = New System.Drawing.Point(0, 78)
        Me.ScripAdd1.MarketAnalyasisToolVisible = False
        Me.ScripAdd1.Name = "ScripAdd1"
        Me.ScripAdd1.Size = New System.Drawing.Size(1354, 26)
        Me.ScripAdd1.TabIndex = 146
        Me.ScripAdd1.Visible = False
        '
        'ServerAnalyserToolStripMenuItem
        '
        Me.ServerAnalyserToolStripMenuItem.Name = "ServerAnalyserToolStripMenuItem"
        Me.ServerAnalyserToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ServerAnalyserToolStripMenuItem.Text = "Server Analyser"
        '
        'MainMDI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(1354, 686)
        Me.Controls.Add(Me.btnIndicesChange)
        Me.Controls.Add(Me.ScripAdd1)
        Me.Controls.Add(Me.pnlMenuPanel)
        Me.Controls.Add(Me.lblMinVersion)
        Me.Controls.Add(Me.C1CommandDock1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.LblUserName)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.grbMessageBox)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "MainMDI"
        Me.Text = "Trader Station"
        Me.TransparencyKey = System.Drawing.Color.Empty
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.grbMessageBox.ResumeLayout(False)
        Me.grbMessageBox.PerformLayout()
        CType(Me.C1CommandDock1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1CommandDock1.ResumeLayout(False)
        CType(Me.C1DockingTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1DockingTab1.ResumeLayout(False)
        Me.TbConfirmation.ResumeLayout(False)
        Me.Tbiiflequitycalls.ResumeLayout(False)
        Me.Tbiiflequitycalls.PerformLayout()
        Me.tbsysmessage.ResumeLayout(False)
        Me.Tbmarketnews.ResumeLayout(False)
        Me.Tbmarketnews.PerformLayout()
        Me.tbcallscurrency.ResumeLayout(False)
        Me.tbcallscurrency.PerformLayout()
        Me.TbExchMessage.ResumeLayout(False)
        Me.tbCurrencyExchMessage.ResumeLayout(False)
        Me.TbCommodityexchmessages.ResumeLayout(False)
        Me.pnlMenuPanel.ResumeLayout(False)
        Me.pnlMenuPanel.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        CType(Me.imgSensexIndicator, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgNiftyIndicator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPermaSetings.ResumeLayout(False)
        Me.pnlPermaSetings.PerformLayout()
        Me.Panel20.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ToolStrip5.ResumeLayout(False)
        Me.ToolStrip5.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel18.ResumeLayout(False)
        Me.pnlHome.ResumeLayout(False)
        Me.pnlHome.PerformLayout()
        Me.ToolStrip6.ResumeLayout(False)
        Me.ToolStrip6.PerformLayout()
        Me.Panel24.ResumeLayout(False)
        Me.seperatorPayinout.ResumeLayout(False)
        Me.seperatorWatchlist.ResumeLayout(False)
        Me.seperatorBook.ResumeLayout(False)
        Me.seperatorSell.ResumeLayout(False)
        Me.Panel22.ResumeLayout(False)
        Me.sepratorBuy.ResumeLayout(False)
        Me.tsMarketWatch.ResumeLayout(False)
        Me.tsMarketWatch.PerformLayout()
        Me.pnlMarket.ResumeLayout(False)
        Me.pnlMarket.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel16.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.ToolStrip4.ResumeLayout(False)
        Me.ToolStrip4.PerformLayout()
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.MenuStripMain.ResumeLayout(False)
        Me.MenuStripMain.PerformLayout()
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
