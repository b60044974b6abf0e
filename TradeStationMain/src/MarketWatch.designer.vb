Partial Class MarketWatch
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MarketWatch))
        Me.CMS1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuBuy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSell = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuBuySM = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSellSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCorporateDetail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIntraDayChart = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHistoricalChart = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPreviousIntraDayChart = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuT1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuT2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuT3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTickList = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMarketDepth = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCombinedSnapWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLoadNewGroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAppendGroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveToGroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExportScripList = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImportScripList = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSendTo = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSendToCsv = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSendToHtml = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSendToTabbed = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMarketWatchSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHideUnhideCol = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGridSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChangeGridFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeGridColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowColumnLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowRowLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAddScrip = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddFOScrip = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddCommodityScrip = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddBankRow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptionChain = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRemoveScrip = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRemoveAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOptionPricing = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSnapQuoteEquity = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSnapQuoteDrivative = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuUpdateInExcel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnucover = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnucoverbuy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnucoversell = New System.Windows.Forms.ToolStripMenuItem()
        Me.ODialog = New System.Windows.Forms.OpenFileDialog()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.FDialog1 = New System.Windows.Forms.FontDialog()
        Me.SDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.TimerResizeForm = New System.Windows.Forms.Timer(Me.components)
        Me.tltScripDetail = New System.Windows.Forms.ToolTip(Me.components)
        Me.pctExpend = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PHMap = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PicLoadGroup = New System.Windows.Forms.PictureBox()
        Me.PicSave = New System.Windows.Forms.PictureBox()
        Me.PicOptionCalc = New System.Windows.Forms.PictureBox()
        Me.PicExcel = New System.Windows.Forms.PictureBox()
        Me.PicChart = New System.Windows.Forms.PictureBox()
        Me.PicMarketDepth = New System.Windows.Forms.PictureBox()
        Me.PicAddMktWatch = New System.Windows.Forms.PictureBox()
        Me.PicAddScrip = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.DJ = New System.Windows.Forms.ImageList(Me.components)
        Me.Container = New System.Windows.Forms.SplitContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbldetail = New System.Windows.Forms.Label()
        Me.btnSell = New System.Windows.Forms.Button()
        Me.btnBuy = New System.Windows.Forms.Button()
        Me.Grid = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblLotSize = New System.Windows.Forms.Label()
        Me.lblTotalOffQty = New System.Windows.Forms.Label()
        Me.lblTotalBidQty = New System.Windows.Forms.Label()
        Me.lblValue = New System.Windows.Forms.Label()
        Me.lblTotalQty = New System.Windows.Forms.Label()
        Me.lblWavgRate = New System.Windows.Forms.Label()
        Me.lblOpen = New System.Windows.Forms.Label()
        Me.lblLastQty = New System.Windows.Forms.Label()
        Me.lblChange = New System.Windows.Forms.Label()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.lblPremium = New System.Windows.Forms.Label()
        Me.lblOpenInt = New System.Windows.Forms.Label()
        Me.lblSeries = New System.Windows.Forms.Label()
        Me.lblExpiry = New System.Windows.Forms.Label()
        Me.GroupBox17 = New System.Windows.Forms.GroupBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.GroupBox16 = New System.Windows.Forms.GroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblToken = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblCategory = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblScripName = New System.Windows.Forms.Label()
        Me.lblPriceChange = New System.Windows.Forms.Label()
        Me.lblLastRate = New System.Windows.Forms.Label()
        Me.MyMarketDpth = New TradeStationMain.MarketDepthControl()
        Me.lblWaitSine = New System.Windows.Forms.Label()
        Me.lblLargeView = New System.Windows.Forms.Label()
        Me.FindImages = New System.Windows.Forms.ImageList(Me.components)
        Me.tltView = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageList5 = New System.Windows.Forms.ImageList(Me.components)
        Me.mnuFittosize = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnufittoheader = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuticklistnew = New System.Windows.Forms.ToolStripMenuItem()
        Me.CMS1.SuspendLayout()
        CType(Me.pctExpend, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PHMap, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicLoadGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicOptionCalc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicExcel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicChart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicMarketDepth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicAddMktWatch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicAddScrip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Container, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Container.Panel1.SuspendLayout()
        Me.Container.Panel2.SuspendLayout()
        Me.Container.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'CMS1
        '
        Me.CMS1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuBuy, Me.mnuSell, Me.ToolStripMenuItem3, Me.mnuBuySM, Me.mnuSellSM, Me.ToolStripSeparator3, Me.mnuCorporateDetail, Me.mnuIntraDayChart, Me.mnuHistoricalChart, Me.mnuPreviousIntraDayChart, Me.mnuTickList, Me.mnuticklistnew, Me.mnuMarketDepth, Me.ToolStripMenuItem1, Me.mnuCombinedSnapWindow, Me.mnuLoadNewGroup, Me.mnuAppendGroup, Me.mnuSaveToGroup, Me.ToolStripMenuItem5, Me.mnuExportScripList, Me.mnuImportScripList, Me.mnuSendTo, Me.ToolStripSeparator2, Me.mnuMarketWatchSetting, Me.mnuHideUnhideCol, Me.mnuGridSetting, Me.mnuChangeGridFont, Me.ChangeGridColor, Me.mnuShowColumnLine, Me.mnuShowRowLine, Me.mnufittoheader, Me.mnuFittosize, Me.ToolStripMenuItem2, Me.mnuAddScrip, Me.mnuAddFOScrip, Me.mnuAddCommodityScrip, Me.mnuAddBankRow, Me.mnuOptionChain, Me.mnuRemoveScrip, Me.mnuRemoveAll, Me.ToolStripMenuItem7, Me.mnuOptionPricing, Me.mnuSnapQuoteEquity, Me.mnuSnapQuoteDrivative, Me.ToolStripSeparator1, Me.mnuUpdateInExcel, Me.mnucover})
        Me.CMS1.Name = "CMS1"
        Me.CMS1.Size = New System.Drawing.Size(248, 910)
        '
        'mnuBuy
        '
        Me.mnuBuy.Name = "mnuBuy"
        Me.mnuBuy.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.mnuBuy.Size = New System.Drawing.Size(255, 22)
        Me.mnuBuy.Text = "Buy"
        '
        'mnuSell
        '
        Me.mnuSell.Name = "mnuSell"
        Me.mnuSell.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.mnuSell.Size = New System.Drawing.Size(255, 22)
        Me.mnuSell.Text = "Sell"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(252, 6)
        '
        'mnuBuySM
        '
        Me.mnuBuySM.Name = "mnuBuySM"
        Me.mnuBuySM.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.mnuBuySM.Size = New System.Drawing.Size(255, 22)
        Me.mnuBuySM.Text = "Bracket Order Buy"
        '
        'mnuSellSM
        '
        Me.mnuSellSM.Name = "mnuSellSM"
        Me.mnuSellSM.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys)
        Me.mnuSellSM.Size = New System.Drawing.Size(255, 22)
        Me.mnuSellSM.Text = "Bracket Order Sell"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(252, 6)
        '
        'mnuCorporateDetail
        '
        Me.mnuCorporateDetail.Name = "mnuCorporateDetail"
        Me.mnuCorporateDetail.Size = New System.Drawing.Size(255, 22)
        Me.mnuCorporateDetail.Text = "Corporate Detail"
        '
        'mnuIntraDayChart
        '
        Me.mnuIntraDayChart.Name = "mnuIntraDayChart"
        Me.mnuIntraDayChart.Size = New System.Drawing.Size(255, 22)
        Me.mnuIntraDayChart.Text = cChart
        '
        'mnuHistoricalChart
        '
        Me.mnuHistoricalChart.Name = "mnuHistoricalChart"
        Me.mnuHistoricalChart.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.mnuHistoricalChart.Size = New System.Drawing.Size(255, 22)
        Me.mnuHistoricalChart.Text = "Historical Chart"
        Me.mnuHistoricalChart.Visible = False
        '
        'mnuPreviousIntraDayChart
        '
        Me.mnuPreviousIntraDayChart.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuT1, Me.mnuT2, Me.mnuT3})
        Me.mnuPreviousIntraDayChart.Name = "mnuPreviousIntraDayChart"
        Me.mnuPreviousIntraDayChart.Size = New System.Drawing.Size(255, 22)
        Me.mnuPreviousIntraDayChart.Text = "Pre. IntraDay Chart"
        Me.mnuPreviousIntraDayChart.Visible = False
        '
        'mnuT1
        '
        Me.mnuT1.Name = "mnuT1"
        Me.mnuT1.Size = New System.Drawing.Size(92, 22)
        Me.mnuT1.Text = "T-1"
        '
        'mnuT2
        '
        Me.mnuT2.Name = "mnuT2"
        Me.mnuT2.Size = New System.Drawing.Size(92, 22)
        Me.mnuT2.Text = "T-2"
        '
        'mnuT3
        '
        Me.mnuT3.Name = "mnuT3"
        Me.mnuT3.Size = New System.Drawing.Size(92, 22)
        Me.mnuT3.Text = "T-3"
        '
        'mnuTickList
        '
        Me.mnuTickList.Name = "mnuTickList"
        Me.mnuTickList.Size = New System.Drawing.Size(255, 22)
        Me.mnuTickList.Text = "Tick List"
        '
        'mnuMarketDepth
        '
        Me.mnuMarketDepth.Name = "mnuMarketDepth"
        Me.mnuMarketDepth.Size = New System.Drawing.Size(255, 22)
        Me.mnuMarketDepth.Text = "Market Depth / Snap Quotes"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(252, 6)
        '
        'mnuCombinedSnapWindow
        '
        Me.mnuCombinedSnapWindow.Name = "mnuCombinedSnapWindow"
        Me.mnuCombinedSnapWindow.Size = New System.Drawing.Size(255, 22)
        Me.mnuCombinedSnapWindow.Text = "CombineSnapWindow"
        '
        'mnuLoadNewGroup
        '
        Me.mnuLoadNewGroup.Name = "mnuLoadNewGroup"
        Me.mnuLoadNewGroup.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.mnuLoadNewGroup.Size = New System.Drawing.Size(255, 22)
        Me.mnuLoadNewGroup.Text = "Load Group"
        '
        'mnuAppendGroup
        '
        Me.mnuAppendGroup.Name = "mnuAppendGroup"
        Me.mnuAppendGroup.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.mnuAppendGroup.Size = New System.Drawing.Size(255, 22)
        Me.mnuAppendGroup.Text = "Append from Group"
        '
        'mnuSaveToGroup
        '
        Me.mnuSaveToGroup.Name = "mnuSaveToGroup"
        Me.mnuSaveToGroup.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuSaveToGroup.Size = New System.Drawing.Size(255, 22)
        Me.mnuSaveToGroup.Text = "Save Market Watch"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(252, 6)
        '
        'mnuExportScripList
        '
        Me.mnuExportScripList.Name = "mnuExportScripList"
        Me.mnuExportScripList.Size = New System.Drawing.Size(255, 22)
        Me.mnuExportScripList.Text = "Export Scrip List"
        '
        'mnuImportScripList
        '
        Me.mnuImportScripList.Name = "mnuImportScripList"
        Me.mnuImportScripList.Size = New System.Drawing.Size(255, 22)
        Me.mnuImportScripList.Text = "Import Scrip List"
        '
        'mnuSendTo
        '
        Me.mnuSendTo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuSendToCsv, Me.MnuSendToHtml, Me.MnuSendToTabbed})
        Me.mnuSendTo.Name = "mnuSendTo"
        Me.mnuSendTo.Size = New System.Drawing.Size(255, 22)
        Me.mnuSendTo.Text = "Save To File"
        '
        'MnuSendToCsv
        '
        Me.MnuSendToCsv.Name = "MnuSendToCsv"
        Me.MnuSendToCsv.Size = New System.Drawing.Size(149, 22)
        Me.MnuSendToCsv.Text = "CSV ( .csv)"
        '
        'MnuSendToHtml
        '
        Me.MnuSendToHtml.Name = "MnuSendToHtml"
        Me.MnuSendToHtml.Size = New System.Drawing.Size(149, 22)
        Me.MnuSendToHtml.Text = "HTML ( .html)"
        '
        'MnuSendToTabbed
        '
        Me.MnuSendToTabbed.Name = "MnuSendToTabbed"
        Me.MnuSendToTabbed.Size = New System.Drawing.Size(149, 22)
        Me.MnuSendToTabbed.Text = "Tabbed ( .txt)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(252, 6)
        '
        'mnuMarketWatchSetting
        '
        Me.mnuMarketWatchSetting.Enabled = False
        Me.mnuMarketWatchSetting.Name = "mnuMarketWatchSetting"
        Me.mnuMarketWatchSetting.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys)
        Me.mnuMarketWatchSetting.Size = New System.Drawing.Size(255, 22)
        Me.mnuMarketWatchSetting.Text = "Market Watch Setting"
        '
        'mnuHideUnhideCol
        '
        Me.mnuHideUnhideCol.Name = "mnuHideUnhideCol"
        Me.mnuHideUnhideCol.Size = New System.Drawing.Size(255, 22)
        Me.mnuHideUnhideCol.Text = "Hide/Unhide Columns"
        '
        'mnuGridSetting
        '
        Me.mnuGridSetting.Name = "mnuGridSetting"
        Me.mnuGridSetting.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuGridSetting.Size = New System.Drawing.Size(255, 22)
        Me.mnuGridSetting.Text = "Font Setting"
        '
        'mnuChangeGridFont
        '
        Me.mnuChangeGridFont.Name = "mnuChangeGridFont"
        Me.mnuChangeGridFont.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.mnuChangeGridFont.Size = New System.Drawing.Size(255, 22)
        Me.mnuChangeGridFont.Text = "Change Font"
        Me.mnuChangeGridFont.Visible = False
        '
        'ChangeGridColor
        '
        Me.ChangeGridColor.Name = "ChangeGridColor"
        Me.ChangeGridColor.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.ChangeGridColor.Size = New System.Drawing.Size(255, 22)
        Me.ChangeGridColor.Text = "Change Color"
        Me.ChangeGridColor.Visible = False
        '
        'mnuShowColumnLine
        '
        Me.mnuShowColumnLine.Name = "mnuShowColumnLine"
        Me.mnuShowColumnLine.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.mnuShowColumnLine.Size = New System.Drawing.Size(255, 22)
        Me.mnuShowColumnLine.Text = "Show Column Line"
        Me.mnuShowColumnLine.Visible = False
        '
        'mnuShowRowLine
        '
        Me.mnuShowRowLine.Name = "mnuShowRowLine"
        Me.mnuShowRowLine.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.mnuShowRowLine.Size = New System.Drawing.Size(255, 22)
        Me.mnuShowRowLine.Text = "Show Row Line"
        Me.mnuShowRowLine.Visible = False
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(252, 6)
        '
        'mnuAddScrip
        '
        Me.mnuAddScrip.Name = "mnuAddScrip"
        Me.mnuAddScrip.ShortcutKeys = System.Windows.Forms.Keys.Insert
        Me.mnuAddScrip.Size = New System.Drawing.Size(255, 22)
        Me.mnuAddScrip.Text = "Add Scrip"
        '
        'mnuAddFOScrip
        '
        Me.mnuAddFOScrip.Name = "mnuAddFOScrip"
        Me.mnuAddFOScrip.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Insert), System.Windows.Forms.Keys)
        Me.mnuAddFOScrip.Size = New System.Drawing.Size(255, 22)
        Me.mnuAddFOScrip.Text = "Add F&&O Scrip"
        '
        'mnuAddCommodityScrip
        '
        Me.mnuAddCommodityScrip.Name = "mnuAddCommodityScrip"
        Me.mnuAddCommodityScrip.Size = New System.Drawing.Size(255, 22)
        Me.mnuAddCommodityScrip.Text = "Commodity Scrip"
        Me.mnuAddCommodityScrip.Visible = False
        '
        'mnuAddBankRow
        '
        Me.mnuAddBankRow.Name = "mnuAddBankRow"
        Me.mnuAddBankRow.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.mnuAddBankRow.Size = New System.Drawing.Size(255, 22)
        Me.mnuAddBankRow.Text = "Add Blank Row"
        '
        'mnuOptionChain
        '
        Me.mnuOptionChain.Name = "mnuOptionChain"
        Me.mnuOptionChain.Size = New System.Drawing.Size(255, 22)
        Me.mnuOptionChain.Text = "Option Chain"
        '
        'mnuRemoveScrip
        '
        Me.mnuRemoveScrip.Name = "mnuRemoveScrip"
        Me.mnuRemoveScrip.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.mnuRemoveScrip.Size = New System.Drawing.Size(255, 22)
        Me.mnuRemoveScrip.Text = "Remove"
        '
        'mnuRemoveAll
        '
        Me.mnuRemoveAll.Name = "mnuRemoveAll"
        Me.mnuRemoveAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Delete), System.Windows.Forms.Keys)
        Me.mnuRemoveAll.Size = New System.Drawing.Size(255, 22)
        Me.mnuRemoveAll.Text = "Remove All"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(252, 6)
        '
        'mnuOptionPricing
        '
        Me.mnuOptionPricing.Name = "mnuOptionPricing"
        Me.mnuOptionPricing.Size = New System.Drawing.Size(255, 22)
        Me.mnuOptionPricing.Text = "Option Pricing"
        '
        'mnuSnapQuoteEquity
        '
        Me.mnuSnapQuoteEquity.Name = "mnuSnapQuoteEquity"
        Me.mnuSnapQuoteEquity.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys)
        Me.mnuSnapQuoteEquity.Size = New System.Drawing.Size(255, 22)
        Me.mnuSnapQuoteEquity.Text = "SnapQuote (Equity)"
        Me.mnuSnapQuoteEquity.Visible = False
        '
        'mnuSnapQuoteDrivative
        '
        Me.mnuSnapQuoteDrivative.Name = "mnuSnapQuoteDrivative"
        Me.mnuSnapQuoteDrivative.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys)
        Me.mnuSnapQuoteDrivative.Size = New System.Drawing.Size(255, 22)
        Me.mnuSnapQuoteDrivative.Text = "Snap Quote (Drivatives)"
        Me.mnuSnapQuoteDrivative.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(252, 6)
        '
        'mnuUpdateInExcel
        '
        Me.mnuUpdateInExcel.Name = "mnuUpdateInExcel"
        Me.mnuUpdateInExcel.Size = New System.Drawing.Size(255, 22)
        Me.mnuUpdateInExcel.Text = "Update In Excel"
        Me.mnuUpdateInExcel.Visible = False
        '
        'mnucover
        '
        Me.mnucover.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnucoverbuy, Me.mnucoversell})
        Me.mnucover.Name = "mnucover"
        Me.mnucover.Size = New System.Drawing.Size(255, 22)
        Me.mnucover.Text = "Cover Order"
        '
        'mnucoverbuy
        '
        Me.mnucoverbuy.Name = "mnucoverbuy"
        Me.mnucoverbuy.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) _
            Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.mnucoverbuy.Size = New System.Drawing.Size(165, 22)
        Me.mnucoverbuy.Text = "BUY"
        '
        'mnucoversell
        '
        Me.mnucoversell.Name = "mnucoversell"
        Me.mnucoversell.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) _
            Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys)
        Me.mnucoversell.Size = New System.Drawing.Size(165, 22)
        Me.mnucoversell.Text = "Sell"
        '
        'ODialog
        '
        Me.ODialog.FileName = "OpenFileDialog1"
        '
        'FontDialog1
        '
        Me.FontDialog1.Color = System.Drawing.SystemColors.ControlText
        '
        'FDialog1
        '
        Me.FDialog1.Color = System.Drawing.SystemColors.ControlText
        '
        'TimerResizeForm
        '
        Me.TimerResizeForm.Interval = 10
        '
        'tltScripDetail
        '
        Me.tltScripDetail.AutoPopDelay = 5000
        Me.tltScripDetail.InitialDelay = 20
        Me.tltScripDetail.ReshowDelay = 10
        Me.tltScripDetail.ShowAlways = True
        '
        'pctExpend
        '
        Me.pctExpend.BackColor = System.Drawing.Color.Transparent
        Me.pctExpend.Location = New System.Drawing.Point(245, 4)
        Me.pctExpend.Name = "pctExpend"
        Me.pctExpend.Size = New System.Drawing.Size(24, 21)
        Me.pctExpend.TabIndex = 6
        Me.pctExpend.TabStop = False
        Me.tltScripDetail.SetToolTip(Me.pctExpend, "Show Scrip Details")
        '
        'PHMap
        '
        Me.PHMap.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PHMap.Location = New System.Drawing.Point(208, 3)
        Me.PHMap.Name = "PHMap"
        Me.PHMap.Size = New System.Drawing.Size(20, 16)
        Me.PHMap.TabIndex = 18
        Me.PHMap.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PHMap, "Price Heat Map")
        '
        'PictureBox3
        '
        Me.PictureBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox3.Enabled = False
        Me.PictureBox3.Location = New System.Drawing.Point(958, 0)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(2, 22)
        Me.PictureBox3.TabIndex = 17
        Me.PictureBox3.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox3, "Add Scrip")
        '
        'PictureBox2
        '
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox2.Enabled = False
        Me.PictureBox2.Location = New System.Drawing.Point(234, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(2, 22)
        Me.PictureBox2.TabIndex = 16
        Me.PictureBox2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox2, "Add Scrip")
        '
        'PicLoadGroup
        '
        Me.PicLoadGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PicLoadGroup.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PicLoadGroup.Location = New System.Drawing.Point(1041, 4)
        Me.PicLoadGroup.Name = "PicLoadGroup"
        Me.PicLoadGroup.Size = New System.Drawing.Size(20, 16)
        Me.PicLoadGroup.TabIndex = 15
        Me.PicLoadGroup.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicLoadGroup, "Load Group")
        '
        'PicSave
        '
        Me.PicSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PicSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PicSave.Location = New System.Drawing.Point(1066, 4)
        Me.PicSave.Name = "PicSave"
        Me.PicSave.Size = New System.Drawing.Size(20, 16)
        Me.PicSave.TabIndex = 14
        Me.PicSave.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicSave, "Save Market Watch")
        '
        'PicOptionCalc
        '
        Me.PicOptionCalc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PicOptionCalc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PicOptionCalc.Location = New System.Drawing.Point(991, 4)
        Me.PicOptionCalc.Name = "PicOptionCalc"
        Me.PicOptionCalc.Size = New System.Drawing.Size(20, 16)
        Me.PicOptionCalc.TabIndex = 13
        Me.PicOptionCalc.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicOptionCalc, "Option Calculator")
        '
        'PicExcel
        '
        Me.PicExcel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PicExcel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PicExcel.Location = New System.Drawing.Point(966, 4)
        Me.PicExcel.Name = "PicExcel"
        Me.PicExcel.Size = New System.Drawing.Size(20, 16)
        Me.PicExcel.TabIndex = 12
        Me.PicExcel.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicExcel, "Link to Excel")
        '
        'PicChart
        '
        Me.PicChart.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PicChart.Location = New System.Drawing.Point(156, 4)
        Me.PicChart.Name = "PicChart"
        Me.PicChart.Size = New System.Drawing.Size(20, 16)
        Me.PicChart.TabIndex = 11
        Me.PicChart.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicChart, cChart)
        '
        'PicMarketDepth
        '
        Me.PicMarketDepth.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PicMarketDepth.Location = New System.Drawing.Point(131, 4)
        Me.PicMarketDepth.Name = "PicMarketDepth"
        Me.PicMarketDepth.Size = New System.Drawing.Size(20, 16)
        Me.PicMarketDepth.TabIndex = 10
        Me.PicMarketDepth.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicMarketDepth, "Market Depth")
        '
        'PicAddMktWatch
        '
        Me.PicAddMktWatch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PicAddMktWatch.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PicAddMktWatch.Location = New System.Drawing.Point(1016, 4)
        Me.PicAddMktWatch.Name = "PicAddMktWatch"
        Me.PicAddMktWatch.Size = New System.Drawing.Size(20, 16)
        Me.PicAddMktWatch.TabIndex = 9
        Me.PicAddMktWatch.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicAddMktWatch, "New Market Watch")
        '
        'PicAddScrip
        '
        Me.PicAddScrip.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PicAddScrip.Location = New System.Drawing.Point(181, 4)
        Me.PicAddScrip.Name = "PicAddScrip"
        Me.PicAddScrip.Size = New System.Drawing.Size(20, 16)
        Me.PicAddScrip.TabIndex = 8
        Me.PicAddScrip.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicAddScrip, "Add Scrip")
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(110, 4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox1, "Remove Scrip")
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList2.Images.SetKeyName(0, "uparrow.png")
        Me.ImageList2.Images.SetKeyName(1, "red-arrow11.gif")
        Me.ImageList2.Images.SetKeyName(2, "equal-sign11.gif")
        Me.ImageList2.Images.SetKeyName(3, "Chart.jpg")
        Me.ImageList2.Images.SetKeyName(4, "chart-black.png")
        Me.ImageList2.Images.SetKeyName(5, "chart-white.png")
        '
        'DJ
        '
        Me.DJ.ImageStream = CType(resources.GetObject("DJ.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.DJ.TransparentColor = System.Drawing.Color.Transparent
        Me.DJ.Images.SetKeyName(0, "djicon.gif")
        Me.DJ.Images.SetKeyName(1, "djicon-read.gif")
        '
        'Container
        '
        Me.Container.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Container.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.Container.IsSplitterFixed = True
        Me.Container.Location = New System.Drawing.Point(0, 0)
        Me.Container.Name = "Container"
        Me.Container.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'Container.Panel1
        '
        Me.Container.Panel1.Controls.Add(Me.Panel1)
        Me.Container.Panel1.Controls.Add(Me.Grid)
        Me.Container.Panel1MinSize = 200
        '
        'Container.Panel2
        '
        Me.Container.Panel2.Controls.Add(Me.Panel4)
        Me.Container.Panel2.Controls.Add(Me.Panel3)
        Me.Container.Panel2.Controls.Add(Me.Panel2)
        Me.Container.Panel2MinSize = 0
        Me.Container.Size = New System.Drawing.Size(1097, 258)
        Me.Container.SplitterDistance = 230
        Me.Container.SplitterWidth = 3
        Me.Container.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Controls.Add(Me.PHMap)
        Me.Panel1.Controls.Add(Me.PictureBox3)
        Me.Panel1.Controls.Add(Me.PictureBox2)
        Me.Panel1.Controls.Add(Me.PicLoadGroup)
        Me.Panel1.Controls.Add(Me.PicSave)
        Me.Panel1.Controls.Add(Me.PicOptionCalc)
        Me.Panel1.Controls.Add(Me.PicExcel)
        Me.Panel1.Controls.Add(Me.PicChart)
        Me.Panel1.Controls.Add(Me.PicMarketDepth)
        Me.Panel1.Controls.Add(Me.PicAddMktWatch)
        Me.Panel1.Controls.Add(Me.PicAddScrip)
        Me.Panel1.Controls.Add(Me.lbldetail)
        Me.Panel1.Controls.Add(Me.pctExpend)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.btnSell)
        Me.Panel1.Controls.Add(Me.btnBuy)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 208)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1097, 22)
        Me.Panel1.TabIndex = 1
        Me.Panel1.Visible = False
        '
        'lbldetail
        '
        Me.lbldetail.AutoSize = True
        Me.lbldetail.BackColor = System.Drawing.Color.Transparent
        Me.lbldetail.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldetail.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbldetail.Location = New System.Drawing.Point(271, 6)
        Me.lbldetail.Name = "lbldetail"
        Me.lbldetail.Size = New System.Drawing.Size(46, 14)
        Me.lbldetail.TabIndex = 7
        Me.lbldetail.Text = "BELDAVEX Find"
        '
        'btnSell
        '
        Me.btnSell.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnSell.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSell.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.btnSell.Location = New System.Drawing.Point(58, 2)
        Me.btnSell.Name = "btnSell"
        Me.btnSell.Size = New System.Drawing.Size(46, 18)
        Me.btnSell.TabIndex = 2
        Me.btnSell.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSell.UseVisualStyleBackColor = False
        '
        'btnBuy
        '
        Me.btnBuy.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnBuy.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnBuy.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.btnBuy.Location = New System.Drawing.Point(11, 2)
        Me.btnBuy.Name = "btnBuy"
        Me.btnBuy.Size = New System.Drawing.Size(42, 18)
        Me.btnBuy.TabIndex = 1
        Me.btnBuy.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBuy.UseVisualStyleBackColor = False
        '
        'Grid
        '
        Me.Grid.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.Both
        Me.Grid.AllowEditing = False
        Me.Grid.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromCursor
        Me.Grid.AutoSearchDelay = 3.0R
        Me.Grid.ColumnInfo = "0,0,0,0,0,85,Columns:"
        Me.Grid.ContextMenuStrip = Me.CMS1
        Me.Grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Grid.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.Grid.Location = New System.Drawing.Point(0, 0)
        Me.Grid.MinimumSize = New System.Drawing.Size(4, 100)
        Me.Grid.Name = "Grid"
        Me.Grid.Rows.DefaultSize = 17
        Me.Grid.Size = New System.Drawing.Size(1097, 230)
        Me.Grid.Styles = New C1.Win.C1FlexGrid.CellStyleCollection(resources.GetString("Grid.Styles"))
        Me.Grid.TabIndex = 0
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackColor = System.Drawing.Color.Transparent
        Me.Panel4.Controls.Add(Me.GroupBox11)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Controls.Add(Me.lblLotSize)
        Me.Panel4.Controls.Add(Me.lblTotalOffQty)
        Me.Panel4.Controls.Add(Me.lblTotalBidQty)
        Me.Panel4.Controls.Add(Me.lblValue)
        Me.Panel4.Controls.Add(Me.lblTotalQty)
        Me.Panel4.Controls.Add(Me.lblWavgRate)
        Me.Panel4.Controls.Add(Me.lblOpen)
        Me.Panel4.Controls.Add(Me.lblLastQty)
        Me.Panel4.Controls.Add(Me.lblChange)
        Me.Panel4.Controls.Add(Me.lblTime)
        Me.Panel4.Controls.Add(Me.lblPremium)
        Me.Panel4.Controls.Add(Me.lblOpenInt)
        Me.Panel4.Controls.Add(Me.lblSeries)
        Me.Panel4.Controls.Add(Me.lblExpiry)
        Me.Panel4.Controls.Add(Me.GroupBox17)
        Me.Panel4.Controls.Add(Me.Label16)
        Me.Panel4.Controls.Add(Me.GroupBox16)
        Me.Panel4.Controls.Add(Me.Label15)
        Me.Panel4.Controls.Add(Me.GroupBox15)
        Me.Panel4.Controls.Add(Me.Label14)
        Me.Panel4.Controls.Add(Me.GroupBox14)
        Me.Panel4.Controls.Add(Me.Label13)
        Me.Panel4.Controls.Add(Me.GroupBox13)
        Me.Panel4.Controls.Add(Me.Label12)
        Me.Panel4.Controls.Add(Me.GroupBox12)
        Me.Panel4.Controls.Add(Me.Label11)
        Me.Panel4.Controls.Add(Me.Label10)
        Me.Panel4.Controls.Add(Me.GroupBox10)
        Me.Panel4.Controls.Add(Me.Label9)
        Me.Panel4.Controls.Add(Me.GroupBox9)
        Me.Panel4.Controls.Add(Me.Label8)
        Me.Panel4.Controls.Add(Me.GroupBox8)
        Me.Panel4.Controls.Add(Me.Label7)
        Me.Panel4.Controls.Add(Me.GroupBox7)
        Me.Panel4.Controls.Add(Me.Label6)
        Me.Panel4.Controls.Add(Me.GroupBox6)
        Me.Panel4.Controls.Add(Me.Label5)
        Me.Panel4.Controls.Add(Me.GroupBox5)
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Controls.Add(Me.GroupBox4)
        Me.Panel4.Controls.Add(Me.Label3)
        Me.Panel4.Controls.Add(Me.lblToken)
        Me.Panel4.Controls.Add(Me.GroupBox3)
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Controls.Add(Me.lblCategory)
        Me.Panel4.Controls.Add(Me.GroupBox2)
        Me.Panel4.Location = New System.Drawing.Point(895, 2)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(179, 290)
        Me.Panel4.TabIndex = 12
        '
        'GroupBox11
        '
        Me.GroupBox11.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox11.Location = New System.Drawing.Point(11, 178)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(163, 2)
        Me.GroupBox11.TabIndex = 20
        Me.GroupBox11.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(7, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = cCATEGORY
        '
        'lblLotSize
        '
        Me.lblLotSize.BackColor = System.Drawing.Color.Transparent
        Me.lblLotSize.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLotSize.ForeColor = System.Drawing.Color.White
        Me.lblLotSize.Location = New System.Drawing.Point(67, 272)
        Me.lblLotSize.Name = "lblLotSize"
        Me.lblLotSize.Size = New System.Drawing.Size(107, 12)
        Me.lblLotSize.TabIndex = 47
        Me.lblLotSize.Text = "0"
        Me.lblLotSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotalOffQty
        '
        Me.lblTotalOffQty.BackColor = System.Drawing.Color.Transparent
        Me.lblTotalOffQty.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalOffQty.ForeColor = System.Drawing.Color.White
        Me.lblTotalOffQty.Location = New System.Drawing.Point(94, 256)
        Me.lblTotalOffQty.Name = "lblTotalOffQty"
        Me.lblTotalOffQty.Size = New System.Drawing.Size(80, 12)
        Me.lblTotalOffQty.TabIndex = 46
        Me.lblTotalOffQty.Text = "0"
        Me.lblTotalOffQty.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotalBidQty
        '
        Me.lblTotalBidQty.BackColor = System.Drawing.Color.Transparent
        Me.lblTotalBidQty.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalBidQty.ForeColor = System.Drawing.Color.White
        Me.lblTotalBidQty.Location = New System.Drawing.Point(96, 239)
        Me.lblTotalBidQty.Name = "lblTotalBidQty"
        Me.lblTotalBidQty.Size = New System.Drawing.Size(78, 11)
        Me.lblTotalBidQty.TabIndex = 45
        Me.lblTotalBidQty.Text = "0"
        Me.lblTotalBidQty.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblValue
        '
        Me.lblValue.BackColor = System.Drawing.Color.Transparent
        Me.lblValue.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValue.ForeColor = System.Drawing.Color.White
        Me.lblValue.Location = New System.Drawing.Point(67, 221)
        Me.lblValue.Name = "lblValue"
        Me.lblValue.Size = New System.Drawing.Size(107, 12)
        Me.lblValue.TabIndex = 44
        Me.lblValue.Text = "0.00"
        Me.lblValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotalQty
        '
        Me.lblTotalQty.BackColor = System.Drawing.Color.Transparent
        Me.lblTotalQty.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalQty.ForeColor = System.Drawing.Color.White
        Me.lblTotalQty.Location = New System.Drawing.Point(81, 201)
        Me.lblTotalQty.Name = "lblTotalQty"
        Me.lblTotalQty.Size = New System.Drawing.Size(93, 12)
        Me.lblTotalQty.TabIndex = 43
        Me.lblTotalQty.Text = "0"
        Me.lblTotalQty.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblWavgRate
        '
        Me.lblWavgRate.BackColor = System.Drawing.Color.Transparent
        Me.lblWavgRate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWavgRate.ForeColor = System.Drawing.Color.White
        Me.lblWavgRate.Location = New System.Drawing.Point(82, 181)
        Me.lblWavgRate.Name = "lblWavgRate"
        Me.lblWavgRate.Size = New System.Drawing.Size(92, 12)
        Me.lblWavgRate.TabIndex = 42
        Me.lblWavgRate.Text = "0.00"
        Me.lblWavgRate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblOpen
        '
        Me.lblOpen.BackColor = System.Drawing.Color.Transparent
        Me.lblOpen.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOpen.ForeColor = System.Drawing.Color.White
        Me.lblOpen.Location = New System.Drawing.Point(67, 165)
        Me.lblOpen.Name = "lblOpen"
        Me.lblOpen.Size = New System.Drawing.Size(107, 12)
        Me.lblOpen.TabIndex = 41
        Me.lblOpen.Text = "0.00"
        Me.lblOpen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLastQty
        '
        Me.lblLastQty.BackColor = System.Drawing.Color.Transparent
        Me.lblLastQty.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastQty.ForeColor = System.Drawing.Color.White
        Me.lblLastQty.Location = New System.Drawing.Point(76, 147)
        Me.lblLastQty.Name = "lblLastQty"
        Me.lblLastQty.Size = New System.Drawing.Size(98, 12)
        Me.lblLastQty.TabIndex = 40
        Me.lblLastQty.Text = "0"
        Me.lblLastQty.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblChange
        '
        Me.lblChange.BackColor = System.Drawing.Color.Transparent
        Me.lblChange.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChange.ForeColor = System.Drawing.Color.White
        Me.lblChange.Location = New System.Drawing.Point(67, 129)
        Me.lblChange.Name = "lblChange"
        Me.lblChange.Size = New System.Drawing.Size(107, 12)
        Me.lblChange.TabIndex = 39
        Me.lblChange.Text = "0.00"
        Me.lblChange.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTime
        '
        Me.lblTime.BackColor = System.Drawing.Color.Transparent
        Me.lblTime.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTime.ForeColor = System.Drawing.Color.White
        Me.lblTime.Location = New System.Drawing.Point(67, 112)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(107, 12)
        Me.lblTime.TabIndex = 38
        Me.lblTime.Text = "  :   :"
        Me.lblTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPremium
        '
        Me.lblPremium.BackColor = System.Drawing.Color.Transparent
        Me.lblPremium.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPremium.ForeColor = System.Drawing.Color.White
        Me.lblPremium.Location = New System.Drawing.Point(101, 93)
        Me.lblPremium.Name = "lblPremium"
        Me.lblPremium.Size = New System.Drawing.Size(73, 14)
        Me.lblPremium.TabIndex = 37
        Me.lblPremium.Text = "0"
        Me.lblPremium.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblOpenInt
        '
        Me.lblOpenInt.BackColor = System.Drawing.Color.Transparent
        Me.lblOpenInt.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOpenInt.ForeColor = System.Drawing.Color.White
        Me.lblOpenInt.Location = New System.Drawing.Point(100, 77)
        Me.lblOpenInt.Name = "lblOpenInt"
        Me.lblOpenInt.Size = New System.Drawing.Size(74, 11)
        Me.lblOpenInt.TabIndex = 36
        Me.lblOpenInt.Text = "0"
        Me.lblOpenInt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSeries
        '
        Me.lblSeries.BackColor = System.Drawing.Color.Transparent
        Me.lblSeries.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSeries.ForeColor = System.Drawing.Color.White
        Me.lblSeries.Location = New System.Drawing.Point(74, 57)
        Me.lblSeries.Name = "lblSeries"
        Me.lblSeries.Size = New System.Drawing.Size(100, 16)
        Me.lblSeries.TabIndex = 35
        Me.lblSeries.Text = "-"
        Me.lblSeries.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblExpiry
        '
        Me.lblExpiry.BackColor = System.Drawing.Color.Transparent
        Me.lblExpiry.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExpiry.ForeColor = System.Drawing.Color.White
        Me.lblExpiry.Location = New System.Drawing.Point(103, 39)
        Me.lblExpiry.Name = "lblExpiry"
        Me.lblExpiry.Size = New System.Drawing.Size(71, 13)
        Me.lblExpiry.TabIndex = 34
        Me.lblExpiry.Text = " :  :"
        Me.lblExpiry.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox17
        '
        Me.GroupBox17.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox17.Location = New System.Drawing.Point(10, 286)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(163, 2)
        Me.GroupBox17.TabIndex = 33
        Me.GroupBox17.TabStop = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.White
        Me.Label16.Location = New System.Drawing.Point(7, 272)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(51, 14)
        Me.Label16.TabIndex = 32
        Me.Label16.Text = cLotSize
        '
        'GroupBox16
        '
        Me.GroupBox16.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox16.Location = New System.Drawing.Point(10, 270)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(163, 2)
        Me.GroupBox16.TabIndex = 31
        Me.GroupBox16.TabStop = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.White
        Me.Label15.Location = New System.Drawing.Point(7, 255)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(73, 14)
        Me.Label15.TabIndex = 30
        Me.Label15.Text = cTotalOffQty
        '
        'GroupBox15
        '
        Me.GroupBox15.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox15.Location = New System.Drawing.Point(10, 253)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(163, 2)
        Me.GroupBox15.TabIndex = 29
        Me.GroupBox15.TabStop = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.White
        Me.Label14.Location = New System.Drawing.Point(7, 238)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(74, 14)
        Me.Label14.TabIndex = 28
        Me.Label14.Text = cTotalBidQty
        '
        'GroupBox14
        '
        Me.GroupBox14.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox14.Location = New System.Drawing.Point(10, 235)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(163, 2)
        Me.GroupBox14.TabIndex = 27
        Me.GroupBox14.TabStop = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.White
        Me.Label13.Location = New System.Drawing.Point(7, 220)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(37, 14)
        Me.Label13.TabIndex = 26
        Me.Label13.Text = cVALUE
        '
        'GroupBox13
        '
        Me.GroupBox13.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox13.Location = New System.Drawing.Point(10, 216)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(163, 2)
        Me.GroupBox13.TabIndex = 25
        Me.GroupBox13.TabStop = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.White
        Me.Label12.Location = New System.Drawing.Point(7, 201)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(54, 14)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = cTOTQTY
        '
        'GroupBox12
        '
        Me.GroupBox12.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox12.Location = New System.Drawing.Point(10, 196)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(163, 2)
        Me.GroupBox12.TabIndex = 23
        Me.GroupBox12.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(7, 179)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(64, 14)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "WAvg Rate"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(7, 163)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(36, 14)
        Me.Label10.TabIndex = 20
        Me.Label10.Text = cOPEN
        '
        'GroupBox10
        '
        Me.GroupBox10.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox10.Location = New System.Drawing.Point(10, 161)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(163, 2)
        Me.GroupBox10.TabIndex = 19
        Me.GroupBox10.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(7, 147)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(52, 14)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = cLASTQTY
        '
        'GroupBox9
        '
        Me.GroupBox9.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox9.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox9.Location = New System.Drawing.Point(10, 144)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(163, 2)
        Me.GroupBox9.TabIndex = 17
        Me.GroupBox9.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(7, 129)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 14)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = cCHANGE
        '
        'GroupBox8
        '
        Me.GroupBox8.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox8.Location = New System.Drawing.Point(10, 125)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(163, 2)
        Me.GroupBox8.TabIndex = 15
        Me.GroupBox8.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(7, 112)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(35, 14)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = cTIME
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox7.Location = New System.Drawing.Point(10, 109)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(163, 2)
        Me.GroupBox7.TabIndex = 13
        Me.GroupBox7.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(7, 94)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 14)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "% Premium"
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox6.Location = New System.Drawing.Point(10, 90)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(163, 2)
        Me.GroupBox6.TabIndex = 11
        Me.GroupBox6.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(7, 75)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 14)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Open Int"
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox5.Location = New System.Drawing.Point(10, 73)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(163, 2)
        Me.GroupBox5.TabIndex = 9
        Me.GroupBox5.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(7, 59)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 14)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = cSERIES
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox4.Location = New System.Drawing.Point(10, 54)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(163, 2)
        Me.GroupBox4.TabIndex = 7
        Me.GroupBox4.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(7, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 14)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = cExpiry
        '
        'lblToken
        '
        Me.lblToken.BackColor = System.Drawing.Color.Transparent
        Me.lblToken.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblToken.ForeColor = System.Drawing.Color.White
        Me.lblToken.Location = New System.Drawing.Point(114, 21)
        Me.lblToken.Name = "lblToken"
        Me.lblToken.Size = New System.Drawing.Size(60, 12)
        Me.lblToken.TabIndex = 5
        Me.lblToken.Text = "0"
        Me.lblToken.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox3.Location = New System.Drawing.Point(10, 35)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(163, 2)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(7, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 14)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = cTOKEN
        '
        'lblCategory
        '
        Me.lblCategory.BackColor = System.Drawing.Color.Transparent
        Me.lblCategory.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCategory.ForeColor = System.Drawing.Color.White
        Me.lblCategory.Location = New System.Drawing.Point(132, 3)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.Size = New System.Drawing.Size(42, 13)
        Me.lblCategory.TabIndex = 2
        Me.lblCategory.Text = "-"
        Me.lblCategory.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox2.Location = New System.Drawing.Point(10, 16)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(163, 2)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = System.Drawing.Color.Gray
        Me.Panel3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.ForeColor = System.Drawing.SystemColors.AppWorkspace
        Me.Panel3.Location = New System.Drawing.Point(335, 4)
        Me.Panel3.MaximumSize = New System.Drawing.Size(800, 290)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(550, 287)
        Me.Panel3.TabIndex = 11
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.lblScripName)
        Me.Panel2.Controls.Add(Me.lblPriceChange)
        Me.Panel2.Controls.Add(Me.lblLastRate)
        Me.Panel2.Controls.Add(Me.MyMarketDpth)
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(329, 287)
        Me.Panel2.TabIndex = 10
        '
        'lblScripName
        '
        Me.lblScripName.AutoSize = True
        Me.lblScripName.BackColor = System.Drawing.Color.Transparent
        Me.lblScripName.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScripName.ForeColor = System.Drawing.Color.White
        Me.lblScripName.Location = New System.Drawing.Point(5, 68)
        Me.lblScripName.Name = "lblScripName"
        Me.lblScripName.Size = New System.Drawing.Size(20, 22)
        Me.lblScripName.TabIndex = 2
        Me.lblScripName.Text = ".."
        '
        'lblPriceChange
        '
        Me.lblPriceChange.AutoSize = True
        Me.lblPriceChange.BackColor = System.Drawing.Color.Transparent
        Me.lblPriceChange.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPriceChange.ForeColor = System.Drawing.Color.GreenYellow
        Me.lblPriceChange.Location = New System.Drawing.Point(4, 41)
        Me.lblPriceChange.Name = "lblPriceChange"
        Me.lblPriceChange.Size = New System.Drawing.Size(143, 24)
        Me.lblPriceChange.TabIndex = 1
        Me.lblPriceChange.Text = "+0.00 (0.00%)"
        '
        'lblLastRate
        '
        Me.lblLastRate.AutoSize = True
        Me.lblLastRate.BackColor = System.Drawing.Color.Transparent
        Me.lblLastRate.Font = New System.Drawing.Font("Arial", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastRate.ForeColor = System.Drawing.Color.White
        Me.lblLastRate.Location = New System.Drawing.Point(2, 4)
        Me.lblLastRate.Name = "lblLastRate"
        Me.lblLastRate.Size = New System.Drawing.Size(85, 41)
        Me.lblLastRate.TabIndex = 0
        Me.lblLastRate.Text = "0.00"
        '
        'MyMarketDpth
        '
        Me.MyMarketDpth.BackColor = System.Drawing.Color.White
        Me.MyMarketDpth.Exchange = Nothing
        Me.MyMarketDpth.ExchType = Nothing
        Me.MyMarketDpth.FontSize = 10
        Me.MyMarketDpth.Location = New System.Drawing.Point(3, 136)
        Me.MyMarketDpth.Name = "MyMarketDpth"
        Me.MyMarketDpth.Size = New System.Drawing.Size(325, 128)
        Me.MyMarketDpth.Symbol = Nothing
        Me.MyMarketDpth.TabIndex = 9
        Me.MyMarketDpth.TokenNo = Nothing
        '
        'lblWaitSine
        '
        Me.lblWaitSine.Location = New System.Drawing.Point(0, 0)
        Me.lblWaitSine.Name = "lblWaitSine"
        Me.lblWaitSine.Size = New System.Drawing.Size(100, 23)
        Me.lblWaitSine.TabIndex = 0
        '
        'lblLargeView
        '
        Me.lblLargeView.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLargeView.AutoSize = True
        Me.lblLargeView.BackColor = System.Drawing.Color.Black
        Me.lblLargeView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblLargeView.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLargeView.ForeColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.lblLargeView.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblLargeView.Location = New System.Drawing.Point(380, 265)
        Me.lblLargeView.Name = "lblLargeView"
        Me.lblLargeView.Size = New System.Drawing.Size(78, 14)
        Me.lblLargeView.TabIndex = 3
        Me.lblLargeView.Text = "Click For Market views"
        '
        'FindImages
        '
        Me.FindImages.ImageStream = CType(resources.GetObject("FindImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.FindImages.TransparentColor = System.Drawing.Color.Transparent
        Me.FindImages.Images.SetKeyName(0, "findico-unread.gif")
        Me.FindImages.Images.SetKeyName(1, "findico-read.gif")
        '
        'tltView
        '
        Me.tltView.BackColor = System.Drawing.SystemColors.HotTrack
        '
        'ImageList5
        '
        Me.ImageList5.ImageStream = CType(resources.GetObject("ImageList5.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList5.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList5.Images.SetKeyName(0, "arrow-up.png")
        Me.ImageList5.Images.SetKeyName(1, "arrow-down.png")
        '
        'mnuFittosize
        '
        Me.mnuFittosize.Name = "mnuFittosize"
        Me.mnuFittosize.Size = New System.Drawing.Size(247, 22)
        Me.mnuFittosize.Text = "Fit To Size"
        '
        'mnufittoheader
        '
        Me.mnufittoheader.Name = "mnufittoheader"
        Me.mnufittoheader.Size = New System.Drawing.Size(247, 22)
        Me.mnufittoheader.Text = "Fit To Header"
        '
        'mnuticklistnew
        '
        Me.mnuticklistnew.Name = "mnuticklistnew"
        Me.mnuticklistnew.Size = New System.Drawing.Size(247, 22)
        Me.mnuticklistnew.Text = "Ticklist View"
        '
        'MarketWatch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1097, 258)
        Me.Controls.Add(Me.Container)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(500, 235)
        Me.Name = "MarketWatch"
        Me.ShowIcon = False
        Me.Text = "MarketWatch"
        Me.CMS1.ResumeLayout(False)
        CType(Me.pctExpend, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PHMap, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicLoadGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicOptionCalc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicExcel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicChart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicMarketDepth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicAddMktWatch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicAddScrip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Container.Panel1.ResumeLayout(False)
        Me.Container.Panel2.ResumeLayout(False)
        CType(Me.Container, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Container.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
