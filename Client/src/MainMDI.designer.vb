Partial Class MainMDI
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainMDI))
        Me.NewWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CascadeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TileVerticalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TileHorizontalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CloseAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ArrangeIconsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.lblLoginMessages = New System.Windows.Forms.Label
        Me.grbMessageBox = New System.Windows.Forms.GroupBox
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.Label1 = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.OFDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.rtxtOrderMess = New System.Windows.Forms.RichTextBox
        Me.PicHeader = New System.Windows.Forms.PictureBox
        Me.MyIndiceStrip = New System.Windows.Forms.ToolStrip
        Me.MenuStrip = New System.Windows.Forms.MenuStrip
        Me.mnuMarket = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMarketWatch = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMarketWatchNew = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMarketWatchOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMarketWatchSave = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMFMarketWatch = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSectorwiseWatch = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMarketAnalyser = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSnapQuote = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSnapQuoteEquity = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSnapQuoteFO = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPriceAlerts = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuIndices = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuBuy = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSell = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAMO = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAMOBuy = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAMOSell = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTicker = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSecurityInformation = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuOptionCalculator = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuDownloadMasters = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuNSESymbolList = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSpanMarginDetails = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCharts = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuIntraday = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHistorical = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOrderBook = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTradeBook = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNetPosition = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMargin = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHoldings = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMFReportBook = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuConfirmation = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExchMessages = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuMyAccount = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuProfile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuContactdetails = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPasswordChangeReset = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuLedger = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuContractNote = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuConfirmationNote = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuBills = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuProvisionalBill = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDailyBills = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFundTransfer = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMyAccountSummary = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCharges = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDelayedPayin = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuISB2P = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSTT = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTradeDetails = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuListing = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuVolume = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPortfolioTracker = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPLSummary = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuGainLossSummary = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHoldingPL = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDP = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDPProfile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDPHolding = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDPTransaction = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDPISINListing = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFormFormats = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuLinks = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuIPO = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNationalStockExchangeofIndia = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStockExchangeOfMumbai = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSecuritiesandExchngeBoardofIndia = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCircularsAnnouncements = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuIndiaEllevexWebsite = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPrivacyPolicy = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDisclaimer = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRBI = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAddNewScrip = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuScripDetail = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuApplicationDiagonosisTool = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSetControlKeys = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCustomizeTT = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuResearch = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMarketMantra = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuResearchReports = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWeeklyWrap = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuBELDAVEXCalls = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuManager = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWire = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuRealTimeClientPosition = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuShortClient = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuClientActivation = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuClientMapView = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuGurukul = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuBAQTTest = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWindows = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWinAboutUS = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWinTTHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuCascade = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTileVertical = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTileHorizontal = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCloseAll = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuArrangeIcons = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuContactUs = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTxtTime = New System.Windows.Forms.ToolStripTextBox
        Me.mnuSbiNo = New System.Windows.Forms.ToolStripTextBox
        Me.PicLogo = New System.Windows.Forms.PictureBox
        Me.LblWelcome = New System.Windows.Forms.Label
        Me.LblUserName = New System.Windows.Forms.Label
        Me.LblLogout = New System.Windows.Forms.Label
        Me.LblLock = New System.Windows.Forms.Label
        Me.LblChangepassword = New System.Windows.Forms.Label
        Me.lblhelp = New System.Windows.Forms.Label
        Me.ScripAdd1 = New Client.ScripAdd()
        Me.grbMessageBox.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.grbMessageBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(151, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.grbMessageBox.Controls.Add(Me.LinkLabel1)
        Me.grbMessageBox.Controls.Add(Me.Label1)
        Me.grbMessageBox.Controls.Add(Me.ProgressBar1)
        Me.grbMessageBox.Controls.Add(Me.lblLoginMessages)
        Me.grbMessageBox.Location = New System.Drawing.Point(105, 318)
        Me.grbMessageBox.Name = "grbMessageBox"
        Me.grbMessageBox.Size = New System.Drawing.Size(696, 36)
        Me.grbMessageBox.TabIndex = 27
        Me.grbMessageBox.TabStop = False
        Me.grbMessageBox.Visible = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(389, 67)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(192, 13)
        Me.LinkLabel1.TabIndex = 29
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "www.tradeportal.example/downloads/TTAdvance.exe"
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
        Me.ProgressBar1.Location = New System.Drawing.Point(5, 42)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(685, 15)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 27
        Me.ProgressBar1.Visible = False
        '
        'OFDialog1
        '
        Me.OFDialog1.FileName = "OpenFileDialog1"
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PictureBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.PictureBox1.Location = New System.Drawing.Point(1110, 200)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(22, 18)
        Me.PictureBox1.TabIndex = 31
        Me.PictureBox1.TabStop = False
        '
        'rtxtOrderMess
        '
        Me.rtxtOrderMess.BackColor = System.Drawing.Color.White
        Me.rtxtOrderMess.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.rtxtOrderMess.Location = New System.Drawing.Point(0, 696)
        Me.rtxtOrderMess.Name = "rtxtOrderMess"
        Me.rtxtOrderMess.ReadOnly = True
        Me.rtxtOrderMess.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtxtOrderMess.Size = New System.Drawing.Size(980, 45)
        Me.rtxtOrderMess.TabIndex = 103
        Me.rtxtOrderMess.Text = ""
        '
        'PicHeader
        '
        Me.PicHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.PicHeader.Image = CType(resources.GetObject("PicHeader.Image"), System.Drawing.Image)
        Me.PicHeader.Location = New System.Drawing.Point(0, 0)
        Me.PicHeader.Name = "PicHeader"
        Me.PicHeader.Size = New System.Drawing.Size(980, 31)
        Me.PicHeader.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicHeader.TabIndex = 111
        Me.PicHeader.TabStop = False
        '
        'MyIndiceStrip
        '
        Me.MyIndiceStrip.Location = New System.Drawing.Point(0, 54)
        Me.MyIndiceStrip.Name = "MyIndiceStrip"
        Me.MyIndiceStrip.Size = New System.Drawing.Size(980, 25)
        Me.MyIndiceStrip.TabIndex = 113
        Me.MyIndiceStrip.Text = "ToolStrip2"
        '
        'MenuStrip
        '
        Me.MenuStrip.AutoSize = False
        Me.MenuStrip.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.MenuStrip.GripMargin = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMarket, Me.mnuCharts, Me.mnuView, Me.mnuMyAccount, Me.mnuLinks, Me.mnuTools, Me.mnuResearch, Me.mnuManager, Me.mnuWindows, Me.mnuContactUs, Me.mnuTxtTime, Me.mnuSbiNo})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 31)
        Me.MenuStrip.MdiWindowListItem = Me.mnuWindows
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(980, 23)
        Me.MenuStrip.TabIndex = 112
        Me.MenuStrip.Text = "MenuStrip"
        '
        'mnuMarket
        '
        Me.mnuMarket.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMarketWatch, Me.mnuSectorwiseWatch, Me.mnuMarketAnalyser, Me.mnuSnapQuote, Me.mnuPriceAlerts, Me.mnuIndices, Me.ToolStripSeparator1, Me.mnuBuy, Me.mnuSell, Me.mnuAMO, Me.mnuTicker, Me.mnuSecurityInformation, Me.ToolStripSeparator2, Me.mnuOptionCalculator, Me.ToolStripSeparator3, Me.mnuDownloadMasters, Me.ToolStripSeparator4, Me.mnuNSESymbolList, Me.mnuSpanMarginDetails})
        Me.mnuMarket.Name = "mnuMarket"
        Me.mnuMarket.Size = New System.Drawing.Size(52, 19)
        Me.mnuMarket.Text = "&Market"
        '
        'mnuMarketWatch
        '
        Me.mnuMarketWatch.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMarketWatchNew, Me.mnuMarketWatchOpen, Me.mnuMarketWatchSave, Me.mnuMFMarketWatch})
        Me.mnuMarketWatch.Name = "mnuMarketWatch"
        Me.mnuMarketWatch.Size = New System.Drawing.Size(183, 22)
        Me.mnuMarketWatch.Text = "Watch Market "
        '
        'mnuMarketWatchNew
        '
        Me.mnuMarketWatchNew.Name = "mnuMarketWatchNew"
        Me.mnuMarketWatchNew.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.mnuMarketWatchNew.Size = New System.Drawing.Size(169, 22)
        Me.mnuMarketWatchNew.Text = "New"
        '
        'mnuMarketWatchOpen
        '
        Me.mnuMarketWatchOpen.Name = "mnuMarketWatchOpen"
        Me.mnuMarketWatchOpen.Size = New System.Drawing.Size(169, 22)
        Me.mnuMarketWatchOpen.Text = "Open"
        '
        'mnuMarketWatchSave
        '
        Me.mnuMarketWatchSave.Name = "mnuMarketWatchSave"
        Me.mnuMarketWatchSave.Size = New System.Drawing.Size(169, 22)
        Me.mnuMarketWatchSave.Text = "Save"
        '
        'mnuMFMarketWatch
        '
        Me.mnuMFMarketWatch.Name = "mnuMFMarketWatch"
        Me.mnuMFMarketWatch.Size = New System.Drawing.Size(169, 22)
        Me.mnuMFMarketWatch.Text = "MF Market Watch"
        '
        'mnuSectorwiseWatch
        '
        Me.mnuSectorwiseWatch.Name = "mnuSectorwiseWatch"
        Me.mnuSectorwiseWatch.Size = New System.Drawing.Size(183, 22)
        Me.mnuSectorwiseWatch.Text = "Sectorwise Watch"
        '
        'mnuMarketAnalyser
        '
        Me.mnuMarketAnalyser.Name = "mnuMarketAnalyser"
        Me.mnuMarketAnalyser.Size = New System.Drawing.Size(183, 22)
        Me.mnuMarketAnalyser.Text = "Market Analyser"
        '
        'mnuSnapQuote
        '
        Me.mnuSnapQuote.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSnapQuoteEquity, Me.mnuSnapQuoteFO})
        Me.mnuSnapQuote.Name = "mnuSnapQuote"
        Me.mnuSnapQuote.Size = New System.Drawing.Size(183, 22)
        Me.mnuSnapQuote.Text = "Snap Quote"
        '
        'mnuSnapQuoteEquity
        '
        Me.mnuSnapQuoteEquity.Name = "mnuSnapQuoteEquity"
        Me.mnuSnapQuoteEquity.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys)
        Me.mnuSnapQuoteEquity.Size = New System.Drawing.Size(251, 22)
        Me.mnuSnapQuoteEquity.Text = "Snap Quote (Equity)"
        '
        'mnuSnapQuoteFO
        '
        Me.mnuSnapQuoteFO.Name = "mnuSnapQuoteFO"
        Me.mnuSnapQuoteFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys)
        Me.mnuSnapQuoteFO.Size = New System.Drawing.Size(251, 22)
        Me.mnuSnapQuoteFO.Text = "Snap Quote (Derivatives)"
        '
        'mnuPriceAlerts
        '
        Me.mnuPriceAlerts.Name = "mnuPriceAlerts"
        Me.mnuPriceAlerts.Size = New System.Drawing.Size(183, 22)
        Me.mnuPriceAlerts.Text = "Price Alerts"
        '
        'mnuIndices
        '
        Me.mnuIndices.Name = "mnuIndices"
        Me.mnuIndices.Size = New System.Drawing.Size(183, 22)
        Me.mnuIndices.Text = "Indices"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(180, 6)
        '
        'mnuBuy
        '
        Me.mnuBuy.Name = "mnuBuy"
        Me.mnuBuy.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.mnuBuy.Size = New System.Drawing.Size(183, 22)
        Me.mnuBuy.Text = "Buy"
        '
        'mnuSell
        '
        Me.mnuSell.Name = "mnuSell"
        Me.mnuSell.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.mnuSell.Size = New System.Drawing.Size(183, 22)
        Me.mnuSell.Text = "Sell "
        '
        'mnuAMO
        '
        Me.mnuAMO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAMOBuy, Me.mnuAMOSell})
        Me.mnuAMO.Name = "mnuAMO"
        Me.mnuAMO.Size = New System.Drawing.Size(183, 22)
        Me.mnuAMO.Text = "AMO"
        '
        'mnuAMOBuy
        '
        Me.mnuAMOBuy.Name = "mnuAMOBuy"
        Me.mnuAMOBuy.Size = New System.Drawing.Size(103, 22)
        Me.mnuAMOBuy.Text = "Buy"
        '
        'mnuAMOSell
        '
        Me.mnuAMOSell.Name = "mnuAMOSell"
        Me.mnuAMOSell.Size = New System.Drawing.Size(103, 22)
        Me.mnuAMOSell.Text = "Sell"
        '
        'mnuTicker
        '
        Me.mnuTicker.Name = "mnuTicker"
        Me.mnuTicker.Size = New System.Drawing.Size(183, 22)
        Me.mnuTicker.Text = "Ticker"
        '
        'mnuSecurityInformation
        '
        Me.mnuSecurityInformation.Name = "mnuSecurityInformation"
        Me.mnuSecurityInformation.Size = New System.Drawing.Size(183, 22)
        Me.mnuSecurityInformation.Text = "Security Information"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(180, 6)
        '
        'mnuOptionCalculator
        '
        Me.mnuOptionCalculator.Name = "mnuOptionCalculator"
        Me.mnuOptionCalculator.Size = New System.Drawing.Size(183, 22)
        Me.mnuOptionCalculator.Text = "Option Calculator"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(180, 6)
        '
        'mnuDownloadMasters
        '
        Me.mnuDownloadMasters.Name = "mnuDownloadMasters"
        Me.mnuDownloadMasters.Size = New System.Drawing.Size(183, 22)
        Me.mnuDownloadMasters.Text = "Download Masters"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(180, 6)
        '
        'mnuNSESymbolList
        '
        Me.mnuNSESymbolList.Name = "mnuNSESymbolList"
        Me.mnuNSESymbolList.Size = New System.Drawing.Size(183, 22)
        Me.mnuNSESymbolList.Text = "NSE Symbol List"
        '
        'mnuSpanMarginDetails
        '
        Me.mnuSpanMarginDetails.Name = "mnuSpanMarginDetails"
        Me.mnuSpanMarginDetails.Size = New System.Drawing.Size(183, 22)
        Me.mnuSpanMarginDetails.Text = "Span Margin Details"
        '
        'mnuCharts
        '
        Me.mnuCharts.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuIntraday, Me.mnuHistorical, Me.mnuSettings})
        Me.mnuCharts.Name = "mnuCharts"
        Me.mnuCharts.Size = New System.Drawing.Size(51, 19)
        Me.mnuCharts.Text = "Charts"
        '
        'mnuIntraday
        '
        Me.mnuIntraday.Name = "mnuIntraday"
        Me.mnuIntraday.Size = New System.Drawing.Size(128, 22)
        Me.mnuIntraday.Text = "Intraday"
        '
        'mnuHistorical
        '
        Me.mnuHistorical.Name = "mnuHistorical"
        Me.mnuHistorical.Size = New System.Drawing.Size(128, 22)
        Me.mnuHistorical.Text = "Historical"
        '
        'mnuSettings
        '
        Me.mnuSettings.Name = "mnuSettings"
        Me.mnuSettings.Size = New System.Drawing.Size(128, 22)
        Me.mnuSettings.Text = "Settings"
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOrderBook, Me.mnuTradeBook, Me.mnuNetPosition, Me.mnuMargin, Me.mnuHoldings, Me.mnuMFReportBook, Me.mnuConfirmation, Me.mnuExchMessages, Me.ToolStripSeparator5})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(41, 19)
        Me.mnuView.Text = "View"
        '
        'mnuOrderBook
        '
        Me.mnuOrderBook.Name = "mnuOrderBook"
        Me.mnuOrderBook.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.mnuOrderBook.Size = New System.Drawing.Size(165, 22)
        Me.mnuOrderBook.Text = "Order Book "
        '
        'mnuTradeBook
        '
        Me.mnuTradeBook.Name = "mnuTradeBook"
        Me.mnuTradeBook.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.mnuTradeBook.Size = New System.Drawing.Size(165, 22)
        Me.mnuTradeBook.Text = "Trade Book"
        '
        'mnuNetPosition
        '
        Me.mnuNetPosition.Name = "mnuNetPosition"
        Me.mnuNetPosition.ShortcutKeys = System.Windows.Forms.Keys.F7
        Me.mnuNetPosition.Size = New System.Drawing.Size(165, 22)
        Me.mnuNetPosition.Text = "Net Position"
        '
        'mnuMargin
        '
        Me.mnuMargin.Name = "mnuMargin"
        Me.mnuMargin.Size = New System.Drawing.Size(165, 22)
        Me.mnuMargin.Text = "Margin"
        '
        'mnuHoldings
        '
        Me.mnuHoldings.Name = "mnuHoldings"
        Me.mnuHoldings.Size = New System.Drawing.Size(165, 22)
        Me.mnuHoldings.Text = "Holdings"
        '
        'mnuMFReportBook
        '
        Me.mnuMFReportBook.Name = "mnuMFReportBook"
        Me.mnuMFReportBook.Size = New System.Drawing.Size(165, 22)
        Me.mnuMFReportBook.Text = "MF Report Book"
        '
        'mnuConfirmation
        '
        Me.mnuConfirmation.Name = "mnuConfirmation"
        Me.mnuConfirmation.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.mnuConfirmation.Size = New System.Drawing.Size(165, 22)
        Me.mnuConfirmation.Text = "Confirmation"
        '
        'mnuExchMessages
        '
        Me.mnuExchMessages.Name = "mnuExchMessages"
        Me.mnuExchMessages.Size = New System.Drawing.Size(165, 22)
        Me.mnuExchMessages.Text = "Exch Messages"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(162, 6)
        '
        'mnuMyAccount
        '
        Me.mnuMyAccount.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuProfile, Me.mnuLedger, Me.mnuContractNote, Me.mnuConfirmationNote, Me.mnuBills, Me.mnuFundTransfer, Me.mnuMyAccountSummary, Me.mnuCharges, Me.mnuTradeDetails, Me.mnuPortfolioTracker, Me.mnuDP, Me.mnuFormFormats})
        Me.mnuMyAccount.Name = "mnuMyAccount"
        Me.mnuMyAccount.Size = New System.Drawing.Size(75, 19)
        Me.mnuMyAccount.Text = "My Account"
        '
        'mnuProfile
        '
        Me.mnuProfile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuContactdetails, Me.mnuPasswordChangeReset})
        Me.mnuProfile.Name = "mnuProfile"
        Me.mnuProfile.Size = New System.Drawing.Size(190, 22)
        Me.mnuProfile.Text = "Profile"
        '
        'mnuContactdetails
        '
        Me.mnuContactdetails.Name = "mnuContactdetails"
        Me.mnuContactdetails.Size = New System.Drawing.Size(203, 22)
        Me.mnuContactdetails.Text = "My Details"
        '
        'mnuPasswordChangeReset
        '
        Me.mnuPasswordChangeReset.Name = "mnuPasswordChangeReset"
        Me.mnuPasswordChangeReset.Size = New System.Drawing.Size(203, 22)
        Me.mnuPasswordChangeReset.Text = "Password Change/Reset"
        '
        'mnuLedger
        '
        Me.mnuLedger.Name = "mnuLedger"
        Me.mnuLedger.Size = New System.Drawing.Size(190, 22)
        Me.mnuLedger.Text = "Ledger"
        '
        'mnuContractNote
        '
        Me.mnuContractNote.Name = "mnuContractNote"
        Me.mnuContractNote.Size = New System.Drawing.Size(190, 22)
        Me.mnuContractNote.Text = "Digital Contract Notes"
        '
        'mnuConfirmationNote
        '
        Me.mnuConfirmationNote.Name = "mnuConfirmationNote"
        Me.mnuConfirmationNote.Size = New System.Drawing.Size(190, 22)
        Me.mnuConfirmationNote.Text = "Confirmation Notes"
        '
        'mnuBills
        '
        Me.mnuBills.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuProvisionalBill, Me.mnuDailyBills})
        Me.mnuBills.Name = "mnuBills"
        Me.mnuBills.Size = New System.Drawing.Size(190, 22)
        Me.mnuBills.Text = "Bills"
        '
        'mnuProvisionalBill
        '
        Me.mnuProvisionalBill.Name = "mnuProvisionalBill"
        Me.mnuProvisionalBill.Size = New System.Drawing.Size(151, 22)
        Me.mnuProvisionalBill.Text = "Provisional Bill"
        '
        'mnuDailyBills
        '
        Me.mnuDailyBills.Name = "mnuDailyBills"
        Me.mnuDailyBills.Size = New System.Drawing.Size(151, 22)
        Me.mnuDailyBills.Text = "Daily Bills"
        '
        'mnuFundTransfer
        '
        Me.mnuFundTransfer.Name = "mnuFundTransfer"
        Me.mnuFundTransfer.Size = New System.Drawing.Size(190, 22)
        Me.mnuFundTransfer.Text = "Fund Transfer"
        '
        'mnuMyAccountSummary
        '
        Me.mnuMyAccountSummary.Name = "mnuMyAccountSummary"
        Me.mnuMyAccountSummary.Size = New System.Drawing.Size(190, 22)
        Me.mnuMyAccountSummary.Text = "My Account Summary"
        '
        'mnuCharges
        '
        Me.mnuCharges.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDelayedPayin, Me.mnuISB2P, Me.mnuSTT})
        Me.mnuCharges.Name = "mnuCharges"
        Me.mnuCharges.Size = New System.Drawing.Size(190, 22)
        Me.mnuCharges.Text = "Charges"
        '
        'mnuDelayedPayin
        '
        Me.mnuDelayedPayin.Name = "mnuDelayedPayin"
        Me.mnuDelayedPayin.Size = New System.Drawing.Size(153, 22)
        Me.mnuDelayedPayin.Text = "Delayed Payin"
        '
        'mnuISB2P
        '
        Me.mnuISB2P.Name = "mnuISB2P"
        Me.mnuISB2P.Size = New System.Drawing.Size(153, 22)
        Me.mnuISB2P.Text = "IS/B2P"
        '
        'mnuSTT
        '
        Me.mnuSTT.Name = "mnuSTT"
        Me.mnuSTT.Size = New System.Drawing.Size(153, 22)
        Me.mnuSTT.Text = "STT"
        '
        'mnuTradeDetails
        '
        Me.mnuTradeDetails.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuListing, Me.mnuVolume})
        Me.mnuTradeDetails.Name = "mnuTradeDetails"
        Me.mnuTradeDetails.Size = New System.Drawing.Size(190, 22)
        Me.mnuTradeDetails.Text = "Trade Details"
        '
        'mnuListing
        '
        Me.mnuListing.Name = "mnuListing"
        Me.mnuListing.Size = New System.Drawing.Size(119, 22)
        Me.mnuListing.Text = "Listing"
        '
        'mnuVolume
        '
        Me.mnuVolume.Name = "mnuVolume"
        Me.mnuVolume.Size = New System.Drawing.Size(119, 22)
        Me.mnuVolume.Text = "Volume"
        '
        'mnuPortfolioTracker
        '
        Me.mnuPortfolioTracker.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPLSummary, Me.mnuGainLossSummary, Me.mnuHoldingPL})
        Me.mnuPortfolioTracker.Name = "mnuPortfolioTracker"
        Me.mnuPortfolioTracker.Size = New System.Drawing.Size(190, 22)
        Me.mnuPortfolioTracker.Text = "Portfolio Tracker"
        '
        'mnuPLSummary
        '
        Me.mnuPLSummary.Name = "mnuPLSummary"
        Me.mnuPLSummary.Size = New System.Drawing.Size(178, 22)
        Me.mnuPLSummary.Text = "P/L Summary"
        '
        'mnuGainLossSummary
        '
        Me.mnuGainLossSummary.Name = "mnuGainLossSummary"
        Me.mnuGainLossSummary.Size = New System.Drawing.Size(178, 22)
        Me.mnuGainLossSummary.Text = "Gain/Loss Summary"
        '
        'mnuHoldingPL
        '
        Me.mnuHoldingPL.Name = "mnuHoldingPL"
        Me.mnuHoldingPL.Size = New System.Drawing.Size(178, 22)
        Me.mnuHoldingPL.Text = "Holding P/L"
        '
        'mnuDP
        '
        Me.mnuDP.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDPProfile, Me.mnuDPHolding, Me.mnuDPTransaction, Me.mnuDPISINListing})
        Me.mnuDP.Name = "mnuDP"
        Me.mnuDP.Size = New System.Drawing.Size(190, 22)
        Me.mnuDP.Text = "DP"
        '
        'mnuDPProfile
        '
        Me.mnuDPProfile.Name = "mnuDPProfile"
        Me.mnuDPProfile.Size = New System.Drawing.Size(141, 22)
        Me.mnuDPProfile.Text = "Profile"
        '
        'mnuDPHolding
        '
        Me.mnuDPHolding.Name = "mnuDPHolding"
        Me.mnuDPHolding.Size = New System.Drawing.Size(141, 22)
        Me.mnuDPHolding.Text = "Holding"
        '
        'mnuDPTransaction
        '
        Me.mnuDPTransaction.Name = "mnuDPTransaction"
        Me.mnuDPTransaction.Size = New System.Drawing.Size(141, 22)
        Me.mnuDPTransaction.Text = "Transaction"
        '
        'mnuDPISINListing
        '
        Me.mnuDPISINListing.Name = "mnuDPISINListing"
        Me.mnuDPISINListing.Size = New System.Drawing.Size(141, 22)
        Me.mnuDPISINListing.Text = "ISIN Listing"
        '
        'mnuFormFormats
        '
        Me.mnuFormFormats.Name = "mnuFormFormats"
        Me.mnuFormFormats.Size = New System.Drawing.Size(190, 22)
        Me.mnuFormFormats.Text = "Form Formats"
        '
        'mnuLinks
        '
        Me.mnuLinks.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuIPO, Me.mnuNationalStockExchangeofIndia, Me.mnuStockExchangeOfMumbai, Me.mnuSecuritiesandExchngeBoardofIndia, Me.mnuCircularsAnnouncements, Me.mnuIndiaEllevexWebsite, Me.mnuPrivacyPolicy, Me.mnuDisclaimer, Me.mnuRBI})
        Me.mnuLinks.Name = "mnuLinks"
        Me.mnuLinks.Size = New System.Drawing.Size(42, 19)
        Me.mnuLinks.Text = "Links"
        '
        'mnuIPO
        '
        Me.mnuIPO.Name = "mnuIPO"
        Me.mnuIPO.Size = New System.Drawing.Size(267, 22)
        Me.mnuIPO.Text = "IPO"
        '
        'mnuNationalStockExchangeofIndia
        '
        Me.mnuNationalStockExchangeofIndia.Name = "mnuNationalStockExchangeofIndia"
        Me.mnuNationalStockExchangeofIndia.Size = New System.Drawing.Size(267, 22)
        Me.mnuNationalStockExchangeofIndia.Text = "National Stock Exchange of India"
        '
        'mnuStockExchangeOfMumbai
        '
        Me.mnuStockExchangeOfMumbai.Name = "mnuStockExchangeOfMumbai"
        Me.mnuStockExchangeOfMumbai.Size = New System.Drawing.Size(267, 22)
        Me.mnuStockExchangeOfMumbai.Text = "Stock Exchange Of Mumbai"
        '
        'mnuSecuritiesandExchngeBoardofIndia
        '
        Me.mnuSecuritiesandExchngeBoardofIndia.Name = "mnuSecuritiesandExchngeBoardofIndia"
        Me.mnuSecuritiesandExchngeBoardofIndia.Size = New System.Drawing.Size(267, 22)
        Me.mnuSecuritiesandExchngeBoardofIndia.Text = "Securities and Exchnge Board of India"
        '
        'mnuCircularsAnnouncements
        '
        Me.mnuCircularsAnnouncements.Name = "mnuCircularsAnnouncements"
        Me.mnuCircularsAnnouncements.Size = New System.Drawing.Size(267, 22)
        Me.mnuCircularsAnnouncements.Text = "Circulars/Announcements"
        '
        'mnuIndiaEllevexWebsite
        '
        Me.mnuIndiaEllevexWebsite.Name = "mnuIndiaEllevexWebsite"
        Me.mnuIndiaEllevexWebsite.Size = New System.Drawing.Size(267, 22)
        Me.mnuIndiaEllevexWebsite.Text = "India Ellevex Website"
        '
        'mnuPrivacyPolicy
        '
        Me.mnuPrivacyPolicy.Name = "mnuPrivacyPolicy"
        Me.mnuPrivacyPolicy.Size = New System.Drawing.Size(267, 22)
        Me.mnuPrivacyPolicy.Text = "Privacy Policy"
        '
        'mnuDisclaimer
        '
        Me.mnuDisclaimer.Name = "mnuDisclaimer"
        Me.mnuDisclaimer.Size = New System.Drawing.Size(267, 22)
        Me.mnuDisclaimer.Text = "Disclaimer"
        '
        'mnuRBI
        '
        Me.mnuRBI.Name = "mnuRBI"
        Me.mnuRBI.Size = New System.Drawing.Size(267, 22)
        Me.mnuRBI.Text = "RBI"
        '
        'mnuTools
        '
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolSettings, Me.mnuAddNewScrip, Me.mnuScripDetail, Me.mnuApplicationDiagonosisTool, Me.mnuSetControlKeys, Me.mnuCustomizeTT})
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Size = New System.Drawing.Size(44, 19)
        Me.mnuTools.Text = "Tools"
        '
        'mnuToolSettings
        '
        Me.mnuToolSettings.Name = "mnuToolSettings"
        Me.mnuToolSettings.Size = New System.Drawing.Size(223, 22)
        Me.mnuToolSettings.Text = "Settings"
        '
        'mnuAddNewScrip
        '
        Me.mnuAddNewScrip.CheckOnClick = True
        Me.mnuAddNewScrip.Name = "mnuAddNewScrip"
        Me.mnuAddNewScrip.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.mnuAddNewScrip.Size = New System.Drawing.Size(223, 22)
        Me.mnuAddNewScrip.Text = "Add New Scrip"
        '
        'mnuScripDetail
        '
        Me.mnuScripDetail.Name = "mnuScripDetail"
        Me.mnuScripDetail.Size = New System.Drawing.Size(223, 22)
        Me.mnuScripDetail.Text = "Scrip Detail"
        '
        'mnuApplicationDiagonosisTool
        '
        Me.mnuApplicationDiagonosisTool.Name = "mnuApplicationDiagonosisTool"
        Me.mnuApplicationDiagonosisTool.Size = New System.Drawing.Size(223, 22)
        Me.mnuApplicationDiagonosisTool.Text = "Application Diagonosis Tool"
        '
        'mnuSetControlKeys
        '
        Me.mnuSetControlKeys.Name = "mnuSetControlKeys"
        Me.mnuSetControlKeys.Size = New System.Drawing.Size(223, 22)
        Me.mnuSetControlKeys.Text = "Set Control Keys"
        '
        'mnuCustomizeTT
        '
        Me.mnuCustomizeTT.Name = "mnuCustomizeTT"
        Me.mnuCustomizeTT.Size = New System.Drawing.Size(223, 22)
        Me.mnuCustomizeTT.Text = "Customize TT"
        '
        'mnuResearch
        '
        Me.mnuResearch.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMarketMantra, Me.mnuResearchReports, Me.mnuWeeklyWrap, Me.mnuBELDAVEXCalls})
        Me.mnuResearch.Name = "mnuResearch"
        Me.mnuResearch.Size = New System.Drawing.Size(64, 19)
        Me.mnuResearch.Text = "Research"
        '
        'mnuMarketMantra
        '
        Me.mnuMarketMantra.Name = "mnuMarketMantra"
        Me.mnuMarketMantra.Size = New System.Drawing.Size(171, 22)
        Me.mnuMarketMantra.Text = "Market Mantra"
        '
        'mnuResearchReports
        '
        Me.mnuResearchReports.Name = "mnuResearchReports"
        Me.mnuResearchReports.Size = New System.Drawing.Size(171, 22)
        Me.mnuResearchReports.Text = "Research Reports"
        '
        'mnuWeeklyWrap
        '
        Me.mnuWeeklyWrap.Name = "mnuWeeklyWrap"
        Me.mnuWeeklyWrap.Size = New System.Drawing.Size(171, 22)
        Me.mnuWeeklyWrap.Text = "Weekly Wrap"
        '
        'mnuBELDAVEXCalls
        '
        Me.mnuBELDAVEXCalls.Name = "mnuBELDAVEXCalls"
        Me.mnuBELDAVEXCalls.Size = New System.Drawing.Size(171, 22)
        Me.mnuBELDAVEXCalls.Text = "BELDAVEX Calls"
        '
        'mnuManager
        '
        Me.mnuManager.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuWire, Me.ToolStripSeparator7, Me.mnuRealTimeClientPosition, Me.mnuShortClient, Me.mnuClientActivation, Me.mnuClientMapView, Me.ToolStripSeparator8, Me.mnuGurukul, Me.mnuBAQTTest})
        Me.mnuManager.Name = "mnuManager"
        Me.mnuManager.Size = New System.Drawing.Size(61, 19)
        Me.mnuManager.Text = "Manager"
        '
        'mnuWire
        '
        Me.mnuWire.Name = "mnuWire"
        Me.mnuWire.Size = New System.Drawing.Size(201, 22)
        Me.mnuWire.Text = "Wire"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(198, 6)
        '
        'mnuRealTimeClientPosition
        '
        Me.mnuRealTimeClientPosition.Name = "mnuRealTimeClientPosition"
        Me.mnuRealTimeClientPosition.Size = New System.Drawing.Size(201, 22)
        Me.mnuRealTimeClientPosition.Text = "Real Time Client Position"
        '
        'mnuShortClient
        '
        Me.mnuShortClient.Name = "mnuShortClient"
        Me.mnuShortClient.Size = New System.Drawing.Size(201, 22)
        Me.mnuShortClient.Text = "Short Client"
        '
        'mnuClientActivation
        '
        Me.mnuClientActivation.Name = "mnuClientActivation"
        Me.mnuClientActivation.Size = New System.Drawing.Size(201, 22)
        Me.mnuClientActivation.Text = "Client Activation"
        '
        'mnuClientMapView
        '
        Me.mnuClientMapView.Name = "mnuClientMapView"
        Me.mnuClientMapView.Size = New System.Drawing.Size(201, 22)
        Me.mnuClientMapView.Text = "Client Map View"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(198, 6)
        '
        'mnuGurukul
        '
        Me.mnuGurukul.Name = "mnuGurukul"
        Me.mnuGurukul.Size = New System.Drawing.Size(201, 22)
        Me.mnuGurukul.Text = "Gurukul"
        '
        'mnuBAQTTest
        '
        Me.mnuBAQTTest.Name = "mnuBAQTTest"
        Me.mnuBAQTTest.Size = New System.Drawing.Size(201, 22)
        Me.mnuBAQTTest.Text = "BAQT Test"
        '
        'mnuWindows
        '
        Me.mnuWindows.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.mnuWindows.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuWinAboutUS, Me.mnuWinTTHelp, Me.ToolStripSeparator9, Me.mnuCascade, Me.mnuTileVertical, Me.mnuTileHorizontal, Me.mnuCloseAll, Me.mnuArrangeIcons, Me.ToolStripSeparator10})
        Me.mnuWindows.Name = "mnuWindows"
        Me.mnuWindows.Size = New System.Drawing.Size(62, 19)
        Me.mnuWindows.Text = "Windows"
        '
        'mnuWinAboutUS
        '
        Me.mnuWinAboutUS.Name = "mnuWinAboutUS"
        Me.mnuWinAboutUS.Size = New System.Drawing.Size(153, 22)
        Me.mnuWinAboutUS.Text = "About Us"
        '
        'mnuWinTTHelp
        '
        Me.mnuWinTTHelp.Name = "mnuWinTTHelp"
        Me.mnuWinTTHelp.Size = New System.Drawing.Size(153, 22)
        Me.mnuWinTTHelp.Text = "TT Help"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(150, 6)
        '
        'mnuCascade
        '
        Me.mnuCascade.Name = "mnuCascade"
        Me.mnuCascade.Size = New System.Drawing.Size(153, 22)
        Me.mnuCascade.Text = "Cascade"
        '
        'mnuTileVertical
        '
        Me.mnuTileVertical.Name = "mnuTileVertical"
        Me.mnuTileVertical.Size = New System.Drawing.Size(153, 22)
        Me.mnuTileVertical.Text = "Tile Vertical"
        '
        'mnuTileHorizontal
        '
        Me.mnuTileHorizontal.Name = "mnuTileHorizontal"
        Me.mnuTileHorizontal.Size = New System.Drawing.Size(153, 22)
        Me.mnuTileHorizontal.Text = "Tile Horizontal"
        '
        'mnuCloseAll
        '
        Me.mnuCloseAll.Name = "mnuCloseAll"
        Me.mnuCloseAll.Size = New System.Drawing.Size(153, 22)
        Me.mnuCloseAll.Text = "Close All"
        '
        'mnuArrangeIcons
        '
        Me.mnuArrangeIcons.Name = "mnuArrangeIcons"
        Me.mnuArrangeIcons.Size = New System.Drawing.Size(153, 22)
        Me.mnuArrangeIcons.Text = "Arrange Icons"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(150, 6)
        '
        'mnuContactUs
        '
        Me.mnuContactUs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuContactUs.Name = "mnuContactUs"
        Me.mnuContactUs.Size = New System.Drawing.Size(75, 19)
        Me.mnuContactUs.Text = "Help Desk"
        '
        'mnuTxtTime
        '
        Me.mnuTxtTime.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.mnuTxtTime.BackColor = System.Drawing.Color.WhiteSmoke
        Me.mnuTxtTime.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.mnuTxtTime.Name = "mnuTxtTime"
        Me.mnuTxtTime.ReadOnly = True
        Me.mnuTxtTime.Size = New System.Drawing.Size(130, 19)
        Me.mnuTxtTime.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'mnuSbiNo
        '
        Me.mnuSbiNo.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.mnuSbiNo.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.mnuSbiNo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.mnuSbiNo.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuSbiNo.ForeColor = System.Drawing.Color.White
        Me.mnuSbiNo.Name = "mnuSbiNo"
        Me.mnuSbiNo.ReadOnly = True
        Me.mnuSbiNo.Size = New System.Drawing.Size(450, 19)
        Me.mnuSbiNo.Text = "SEBI Regn No: INB000000000 & INF000000000 & NSE Code No: 00000 & INB 00000000" & _
            "0  BSE CODE : 000"
        Me.mnuSbiNo.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(0, 0)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(289, 31)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PicLogo.TabIndex = 116
        Me.PicLogo.TabStop = False
        '
        'LblWelcome
        '
        Me.LblWelcome.AutoSize = True
        Me.LblWelcome.BackColor = System.Drawing.Color.Transparent
        Me.LblWelcome.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblWelcome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblWelcome.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.LblWelcome.Location = New System.Drawing.Point(606, 5)
        Me.LblWelcome.Name = "LblWelcome"
        Me.LblWelcome.Size = New System.Drawing.Size(61, 17)
        Me.LblWelcome.TabIndex = 117
        Me.LblWelcome.Text = "Welcome"
        '
        'LblUserName
        '
        Me.LblUserName.AutoSize = True
        Me.LblUserName.BackColor = System.Drawing.Color.Transparent
        Me.LblUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUserName.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.LblUserName.Location = New System.Drawing.Point(673, 7)
        Me.LblUserName.Name = "LblUserName"
        Me.LblUserName.Size = New System.Drawing.Size(53, 15)
        Me.LblUserName.TabIndex = 118
        Me.LblUserName.Text = "user01"
        '
        'LblLogout
        '
        Me.LblLogout.AutoSize = True
        Me.LblLogout.BackColor = System.Drawing.Color.Transparent
        Me.LblLogout.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblLogout.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.LblLogout.Location = New System.Drawing.Point(732, 7)
        Me.LblLogout.Name = "LblLogout"
        Me.LblLogout.Size = New System.Drawing.Size(45, 15)
        Me.LblLogout.TabIndex = 119
        Me.LblLogout.Text = "Logout"
        '
        'LblLock
        '
        Me.LblLock.AutoSize = True
        Me.LblLock.BackColor = System.Drawing.Color.Transparent
        Me.LblLock.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblLock.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.LblLock.Location = New System.Drawing.Point(783, 7)
        Me.LblLock.Name = "LblLock"
        Me.LblLock.Size = New System.Drawing.Size(33, 15)
        Me.LblLock.TabIndex = 120
        Me.LblLock.Text = "Lock"
        '
        'LblChangepassword
        '
        Me.LblChangepassword.AutoSize = True
        Me.LblChangepassword.BackColor = System.Drawing.Color.Transparent
        Me.LblChangepassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblChangepassword.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.LblChangepassword.Location = New System.Drawing.Point(822, 7)
        Me.LblChangepassword.Name = "LblChangepassword"
        Me.LblChangepassword.Size = New System.Drawing.Size(107, 15)
        Me.LblChangepassword.TabIndex = 121
        Me.LblChangepassword.Text = "Change Password"
        '
        'lblhelp
        '
        Me.lblhelp.AutoSize = True
        Me.lblhelp.BackColor = System.Drawing.Color.Transparent
        Me.lblhelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblhelp.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblhelp.Location = New System.Drawing.Point(935, 7)
        Me.lblhelp.Name = "lblhelp"
        Me.lblhelp.Size = New System.Drawing.Size(33, 15)
        Me.lblhelp.TabIndex = 122
        Me.lblhelp.Text = "Help"
        '
        'ScripAdd1
        '
        Me.ScripAdd1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ScripAdd1.Location = New System.Drawing.Point(0, 79)
        Me.ScripAdd1.Name = "ScripAdd1"
        Me.ScripAdd1.Size = New System.Drawing.Size(980, 26)
        Me.ScripAdd1.TabIndex = 114
        Me.ScripAdd1.Visible = False
        '
        'MainMDI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(980, 741)
        Me.Controls.Add(Me.lblhelp)
        Me.Controls.Add(Me.LblChangepassword)
        Me.Controls.Add(Me.LblLock)
        Me.Controls.Add(Me.LblLogout)
        Me.Controls.Add(Me.LblUserName)
        Me.Controls.Add(Me.LblWelcome)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.ScripAdd1)
        Me.Controls.Add(Me.MyIndiceStrip)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.rtxtOrderMess)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.grbMessageBox)
        Me.Controls.Add(Me.PicHeader)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.Name = "MainMDI"
        Me.Text = "Trader Terminal"
        Me.TransparencyKey = System.Drawing.Color.Empty
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.grbMessageBox.ResumeLayout(False)
        Me.grbMessageBox.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicHeader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
 
End Class
