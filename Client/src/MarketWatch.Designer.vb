Partial Class MarketWatch
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MarketWatch))
        Me.lblLotSize = New System.Windows.Forms.Label
        Me.lblTotalOffQty = New System.Windows.Forms.Label
        Me.lblTotalBidQty = New System.Windows.Forms.Label
        Me.lblValue = New System.Windows.Forms.Label
        Me.lblTotalQty = New System.Windows.Forms.Label
        Me.lblWavgRate = New System.Windows.Forms.Label
        Me.lblOpen = New System.Windows.Forms.Label
        Me.lblLastQty = New System.Windows.Forms.Label
        Me.lblChange = New System.Windows.Forms.Label
        Me.lblTime = New System.Windows.Forms.Label
        Me.lblPremium = New System.Windows.Forms.Label
        Me.lblOpenInt = New System.Windows.Forms.Label
        Me.lblSeries = New System.Windows.Forms.Label
        Me.lblExpiry = New System.Windows.Forms.Label
        Me.GroupBox17 = New System.Windows.Forms.GroupBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.GroupBox16 = New System.Windows.Forms.GroupBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Grid = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.CMS1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuBuy = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSell = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuCorporateDetail = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuIntraDayChart = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHistoricalChart = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPreviousIntraDayChart = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuT1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuT2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuT3 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTickList = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMarketDepth = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuLoadNewGroup = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAppendGroup = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSaveToGroup = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuExportScripList = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuImportScripList = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSendTo = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuSendToCsv = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuSendToHtml = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuSendToTabbed = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuMarketWatchSetting = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHideUnhideCol = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuGridSetting = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuChangeGridFont = New System.Windows.Forms.ToolStripMenuItem
        Me.ChangeGridColor = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuShowColumnLine = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuShowRowLine = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuAddScrip = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAddFOScrip = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAddCommodityScrip = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAddBankRow = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOptionChain = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRemoveScrip = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRemoveAll = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuOptionPricing = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSnapQuoteEquity = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSnapQuoteDrivative = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.lblLastTradeInfo = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.CtlChart1 = New TTChart.ctlChart
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblToken = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblCategory = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lblLastTrade = New System.Windows.Forms.Label
        Me.btnSell1 = New System.Windows.Forms.Button
        Me.btnBuy1 = New System.Windows.Forms.Button
        Me.lblScripDetail = New System.Windows.Forms.Label
        Me.lblScripName = New System.Windows.Forms.Label
        Me.lblPriceChange = New System.Windows.Forms.Label
        Me.lblLastRate = New System.Windows.Forms.Label
        Me.MyMarketDpth = New MarketDepthControl
        Me.btnBuy = New System.Windows.Forms.Button
        Me.GroupBox19 = New System.Windows.Forms.GroupBox
        Me.btnSell = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ODialog = New System.Windows.Forms.OpenFileDialog
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.pctExpend = New System.Windows.Forms.PictureBox
        Me.GroupBox18 = New System.Windows.Forms.GroupBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.FDialog1 = New System.Windows.Forms.FontDialog
        Me.SDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.TimerResizeForm = New System.Windows.Forms.Timer(Me.components)
        Me.tltScripDetail = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CMS1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctExpend, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblLotSize
        '
        Me.lblLotSize.Location = New System.Drawing.Point(67, 286)
        Me.lblLotSize.Name = "lblLotSize"
        Me.lblLotSize.Size = New System.Drawing.Size(107, 12)
        Me.lblLotSize.TabIndex = 47
        Me.lblLotSize.Text = "500"
        Me.lblLotSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotalOffQty
        '
        Me.lblTotalOffQty.Location = New System.Drawing.Point(94, 269)
        Me.lblTotalOffQty.Name = "lblTotalOffQty"
        Me.lblTotalOffQty.Size = New System.Drawing.Size(80, 12)
        Me.lblTotalOffQty.TabIndex = 46
        Me.lblTotalOffQty.Text = "530"
        Me.lblTotalOffQty.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotalBidQty
        '
        Me.lblTotalBidQty.Location = New System.Drawing.Point(96, 249)
        Me.lblTotalBidQty.Name = "lblTotalBidQty"
        Me.lblTotalBidQty.Size = New System.Drawing.Size(78, 11)
        Me.lblTotalBidQty.TabIndex = 45
        Me.lblTotalBidQty.Text = "500"
        Me.lblTotalBidQty.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblValue
        '
        Me.lblValue.Location = New System.Drawing.Point(67, 230)
        Me.lblValue.Name = "lblValue"
        Me.lblValue.Size = New System.Drawing.Size(107, 12)
        Me.lblValue.TabIndex = 44
        Me.lblValue.Text = "450.00"
        Me.lblValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotalQty
        '
        Me.lblTotalQty.Location = New System.Drawing.Point(81, 210)
        Me.lblTotalQty.Name = "lblTotalQty"
        Me.lblTotalQty.Size = New System.Drawing.Size(93, 12)
        Me.lblTotalQty.TabIndex = 43
        Me.lblTotalQty.Text = "600"
        Me.lblTotalQty.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblWavgRate
        '
        Me.lblWavgRate.Location = New System.Drawing.Point(82, 192)
        Me.lblWavgRate.Name = "lblWavgRate"
        Me.lblWavgRate.Size = New System.Drawing.Size(92, 12)
        Me.lblWavgRate.TabIndex = 42
        Me.lblWavgRate.Text = "450.00"
        Me.lblWavgRate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblOpen
        '
        Me.lblOpen.Location = New System.Drawing.Point(67, 173)
        Me.lblOpen.Name = "lblOpen"
        Me.lblOpen.Size = New System.Drawing.Size(107, 12)
        Me.lblOpen.TabIndex = 41
        Me.lblOpen.Text = "450.00"
        Me.lblOpen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLastQty
        '
        Me.lblLastQty.Location = New System.Drawing.Point(76, 155)
        Me.lblLastQty.Name = "lblLastQty"
        Me.lblLastQty.Size = New System.Drawing.Size(98, 12)
        Me.lblLastQty.TabIndex = 40
        Me.lblLastQty.Text = "1020"
        Me.lblLastQty.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblChange
        '
        Me.lblChange.Location = New System.Drawing.Point(67, 136)
        Me.lblChange.Name = "lblChange"
        Me.lblChange.Size = New System.Drawing.Size(107, 12)
        Me.lblChange.TabIndex = 39
        Me.lblChange.Text = "5.60"
        Me.lblChange.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTime
        '
        Me.lblTime.Location = New System.Drawing.Point(67, 120)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(107, 12)
        Me.lblTime.TabIndex = 38
        Me.lblTime.Text = "03:30:28"
        Me.lblTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPremium
        '
        Me.lblPremium.Location = New System.Drawing.Point(101, 99)
        Me.lblPremium.Name = "lblPremium"
        Me.lblPremium.Size = New System.Drawing.Size(73, 14)
        Me.lblPremium.TabIndex = 37
        Me.lblPremium.Text = "0"
        Me.lblPremium.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblOpenInt
        '
        Me.lblOpenInt.Location = New System.Drawing.Point(100, 81)
        Me.lblOpenInt.Name = "lblOpenInt"
        Me.lblOpenInt.Size = New System.Drawing.Size(74, 11)
        Me.lblOpenInt.TabIndex = 36
        Me.lblOpenInt.Text = "0"
        Me.lblOpenInt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSeries
        '
        Me.lblSeries.Location = New System.Drawing.Point(74, 60)
        Me.lblSeries.Name = "lblSeries"
        Me.lblSeries.Size = New System.Drawing.Size(100, 16)
        Me.lblSeries.TabIndex = 35
        Me.lblSeries.Text = "EQ"
        Me.lblSeries.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblExpiry
        '
        Me.lblExpiry.Location = New System.Drawing.Point(103, 43)
        Me.lblExpiry.Name = "lblExpiry"
        Me.lblExpiry.Size = New System.Drawing.Size(71, 13)
        Me.lblExpiry.TabIndex = 34
        Me.lblExpiry.Text = cExpiry
        Me.lblExpiry.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox17
        '
        Me.GroupBox17.Location = New System.Drawing.Point(10, 300)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(163, 2)
        Me.GroupBox17.TabIndex = 33
        Me.GroupBox17.TabStop = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.CornflowerBlue
        Me.Label16.Location = New System.Drawing.Point(7, 286)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(53, 13)
        Me.Label16.TabIndex = 32
        Me.Label16.Text = cLotSize
        '
        'GroupBox16
        '
        Me.GroupBox16.Location = New System.Drawing.Point(10, 283)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(163, 2)
        Me.GroupBox16.TabIndex = 31
        Me.GroupBox16.TabStop = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.CornflowerBlue
        Me.Label15.Location = New System.Drawing.Point(7, 268)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(80, 13)
        Me.Label15.TabIndex = 30
        Me.Label15.Text = cTotalOffQty
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.CornflowerBlue
        Me.Label14.Location = New System.Drawing.Point(7, 248)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(81, 13)
        Me.Label14.TabIndex = 28
        Me.Label14.Text = cTotalBidQty
        '
        'Grid
        '
        Me.Grid.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.Both
        Me.Grid.AllowEditing = False
        Me.Grid.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromCursor
        Me.Grid.AutoSearchDelay = 3
        Me.Grid.ColumnInfo = "0,0,0,0,0,85,Columns:"
        Me.Grid.ContextMenuStrip = Me.CMS1
        Me.Grid.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.Grid.Location = New System.Drawing.Point(1, 0)
        Me.Grid.MinimumSize = New System.Drawing.Size(4, 100)
        Me.Grid.Name = "Grid"
        Me.Grid.Rows.DefaultSize = 17
        Me.Grid.Size = New System.Drawing.Size(950, 249)
        Me.Grid.Styles = New C1.Win.C1FlexGrid.CellStyleCollection(resources.GetString("Grid.Styles"))
        Me.Grid.TabIndex = 7
        '
        'CMS1
        '
        Me.CMS1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuBuy, Me.mnuSell, Me.ToolStripMenuItem3, Me.mnuCorporateDetail, Me.mnuIntraDayChart, Me.mnuHistoricalChart, Me.mnuPreviousIntraDayChart, Me.mnuTickList, Me.mnuMarketDepth, Me.ToolStripMenuItem1, Me.mnuLoadNewGroup, Me.mnuAppendGroup, Me.mnuSaveToGroup, Me.ToolStripMenuItem5, Me.mnuExportScripList, Me.mnuImportScripList, Me.mnuSendTo, Me.ToolStripSeparator2, Me.mnuMarketWatchSetting, Me.mnuHideUnhideCol, Me.mnuGridSetting, Me.mnuChangeGridFont, Me.ChangeGridColor, Me.mnuShowColumnLine, Me.mnuShowRowLine, Me.ToolStripMenuItem2, Me.mnuAddScrip, Me.mnuAddFOScrip, Me.mnuAddCommodityScrip, Me.mnuAddBankRow, Me.mnuOptionChain, Me.mnuRemoveScrip, Me.mnuRemoveAll, Me.ToolStripMenuItem7, Me.mnuOptionPricing, Me.mnuSnapQuoteEquity, Me.mnuSnapQuoteDrivative, Me.ToolStripSeparator1})
        Me.CMS1.Name = "CMS1"
        Me.CMS1.Size = New System.Drawing.Size(246, 728)
        '
        'mnuBuy
        '
        Me.mnuBuy.Name = "mnuBuy"
        Me.mnuBuy.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.mnuBuy.Size = New System.Drawing.Size(245, 22)
        Me.mnuBuy.Text = "Buy"
        '
        'mnuSell
        '
        Me.mnuSell.Name = "mnuSell"
        Me.mnuSell.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.mnuSell.Size = New System.Drawing.Size(245, 22)
        Me.mnuSell.Text = "Sell"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(242, 6)
        '
        'mnuCorporateDetail
        '
        Me.mnuCorporateDetail.Name = "mnuCorporateDetail"
        Me.mnuCorporateDetail.Size = New System.Drawing.Size(245, 22)
        Me.mnuCorporateDetail.Text = "Corporate Detail"
        '
        'mnuIntraDayChart
        '
        Me.mnuIntraDayChart.Name = "mnuIntraDayChart"
        Me.mnuIntraDayChart.Size = New System.Drawing.Size(245, 22)
        Me.mnuIntraDayChart.Text = "Intraday Chart"
        '
        'mnuHistoricalChart
        '
        Me.mnuHistoricalChart.Name = "mnuHistoricalChart"
        Me.mnuHistoricalChart.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.mnuHistoricalChart.Size = New System.Drawing.Size(245, 22)
        Me.mnuHistoricalChart.Text = "Historical Chart"
        '
        'mnuPreviousIntraDayChart
        '
        Me.mnuPreviousIntraDayChart.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuT1, Me.mnuT2, Me.mnuT3})
        Me.mnuPreviousIntraDayChart.Name = "mnuPreviousIntraDayChart"
        Me.mnuPreviousIntraDayChart.Size = New System.Drawing.Size(245, 22)
        Me.mnuPreviousIntraDayChart.Text = "Pre. IntraDay Chart"
        '
        'mnuT1
        '
        Me.mnuT1.Name = "mnuT1"
        Me.mnuT1.Size = New System.Drawing.Size(101, 22)
        Me.mnuT1.Text = "T-1"
        '
        'mnuT2
        '
        Me.mnuT2.Name = "mnuT2"
        Me.mnuT2.Size = New System.Drawing.Size(101, 22)
        Me.mnuT2.Text = "T-2"
        '
        'mnuT3
        '
        Me.mnuT3.Name = "mnuT3"
        Me.mnuT3.Size = New System.Drawing.Size(101, 22)
        Me.mnuT3.Text = "T-3"
        '
        'mnuTickList
        '
        Me.mnuTickList.Name = "mnuTickList"
        Me.mnuTickList.Size = New System.Drawing.Size(245, 22)
        Me.mnuTickList.Text = "Tick List"
        '
        'mnuMarketDepth
        '
        Me.mnuMarketDepth.Name = "mnuMarketDepth"
        Me.mnuMarketDepth.Size = New System.Drawing.Size(245, 22)
        Me.mnuMarketDepth.Text = "Market Depth"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(242, 6)
        '
        'mnuLoadNewGroup
        '
        Me.mnuLoadNewGroup.Name = "mnuLoadNewGroup"
        Me.mnuLoadNewGroup.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.mnuLoadNewGroup.Size = New System.Drawing.Size(245, 22)
        Me.mnuLoadNewGroup.Text = "Load Group"
        '
        'mnuAppendGroup
        '
        Me.mnuAppendGroup.Name = "mnuAppendGroup"
        Me.mnuAppendGroup.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.mnuAppendGroup.Size = New System.Drawing.Size(245, 22)
        Me.mnuAppendGroup.Text = "Append from Group"
        '
        'mnuSaveToGroup
        '
        Me.mnuSaveToGroup.Name = "mnuSaveToGroup"
        Me.mnuSaveToGroup.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuSaveToGroup.Size = New System.Drawing.Size(245, 22)
        Me.mnuSaveToGroup.Text = "Save To Group"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(242, 6)
        '
        'mnuExportScripList
        '
        Me.mnuExportScripList.Name = "mnuExportScripList"
        Me.mnuExportScripList.Size = New System.Drawing.Size(245, 22)
        Me.mnuExportScripList.Text = "Export Scrip List"
        '
        'mnuImportScripList
        '
        Me.mnuImportScripList.Name = "mnuImportScripList"
        Me.mnuImportScripList.Size = New System.Drawing.Size(245, 22)
        Me.mnuImportScripList.Text = "Import Scrip List"
        '
        'mnuSendTo
        '
        Me.mnuSendTo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuSendToCsv, Me.MnuSendToHtml, Me.MnuSendToTabbed})
        Me.mnuSendTo.Name = "mnuSendTo"
        Me.mnuSendTo.Size = New System.Drawing.Size(245, 22)
        Me.mnuSendTo.Text = "Save To File"
        '
        'MnuSendToCsv
        '
        Me.MnuSendToCsv.Name = "MnuSendToCsv"
        Me.MnuSendToCsv.Size = New System.Drawing.Size(153, 22)
        Me.MnuSendToCsv.Text = "CSV ( .csv)"
        '
        'MnuSendToHtml
        '
        Me.MnuSendToHtml.Name = "MnuSendToHtml"
        Me.MnuSendToHtml.Size = New System.Drawing.Size(153, 22)
        Me.MnuSendToHtml.Text = "HTML ( .html)"
        '
        'MnuSendToTabbed
        '
        Me.MnuSendToTabbed.Name = "MnuSendToTabbed"
        Me.MnuSendToTabbed.Size = New System.Drawing.Size(153, 22)
        Me.MnuSendToTabbed.Text = "Tabbed ( .txt)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(242, 6)
        '
        'mnuMarketWatchSetting
        '
        Me.mnuMarketWatchSetting.Enabled = False
        Me.mnuMarketWatchSetting.Name = "mnuMarketWatchSetting"
        Me.mnuMarketWatchSetting.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys)
        Me.mnuMarketWatchSetting.Size = New System.Drawing.Size(245, 22)
        Me.mnuMarketWatchSetting.Text = "Market Watch Setting"
        '
        'mnuHideUnhideCol
        '
        Me.mnuHideUnhideCol.Name = "mnuHideUnhideCol"
        Me.mnuHideUnhideCol.Size = New System.Drawing.Size(245, 22)
        Me.mnuHideUnhideCol.Text = "Hide/Unhide Columns"
        '
        'mnuGridSetting
        '
        Me.mnuGridSetting.Name = "mnuGridSetting"
        Me.mnuGridSetting.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuGridSetting.Size = New System.Drawing.Size(245, 22)
        Me.mnuGridSetting.Text = "Grid Setting"
        '
        'mnuChangeGridFont
        '
        Me.mnuChangeGridFont.Name = "mnuChangeGridFont"
        Me.mnuChangeGridFont.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.mnuChangeGridFont.Size = New System.Drawing.Size(245, 22)
        Me.mnuChangeGridFont.Text = "Change Font"
        Me.mnuChangeGridFont.Visible = False
        '
        'ChangeGridColor
        '
        Me.ChangeGridColor.Name = "ChangeGridColor"
        Me.ChangeGridColor.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.ChangeGridColor.Size = New System.Drawing.Size(245, 22)
        Me.ChangeGridColor.Text = "Change Color"
        Me.ChangeGridColor.Visible = False
        '
        'mnuShowColumnLine
        '
        Me.mnuShowColumnLine.Name = "mnuShowColumnLine"
        Me.mnuShowColumnLine.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.mnuShowColumnLine.Size = New System.Drawing.Size(245, 22)
        Me.mnuShowColumnLine.Text = "Show Column Line"
        Me.mnuShowColumnLine.Visible = False
        '
        'mnuShowRowLine
        '
        Me.mnuShowRowLine.Name = "mnuShowRowLine"
        Me.mnuShowRowLine.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.mnuShowRowLine.Size = New System.Drawing.Size(245, 22)
        Me.mnuShowRowLine.Text = "Show Row Line"
        Me.mnuShowRowLine.Visible = False
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(242, 6)
        '
        'mnuAddScrip
        '
        Me.mnuAddScrip.Name = "mnuAddScrip"
        Me.mnuAddScrip.ShortcutKeys = System.Windows.Forms.Keys.Insert
        Me.mnuAddScrip.Size = New System.Drawing.Size(245, 22)
        Me.mnuAddScrip.Text = "Add Scrip"
        '
        'mnuAddFOScrip
        '
        Me.mnuAddFOScrip.Name = "mnuAddFOScrip"
        Me.mnuAddFOScrip.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Insert), System.Windows.Forms.Keys)
        Me.mnuAddFOScrip.Size = New System.Drawing.Size(245, 22)
        Me.mnuAddFOScrip.Text = "Add F&&O Scrip"
        '
        'mnuAddCommodityScrip
        '
        Me.mnuAddCommodityScrip.Name = "mnuAddCommodityScrip"
        Me.mnuAddCommodityScrip.Size = New System.Drawing.Size(245, 22)
        Me.mnuAddCommodityScrip.Text = "Commodity Scrip"
        '
        'mnuAddBankRow
        '
        Me.mnuAddBankRow.Name = "mnuAddBankRow"
        Me.mnuAddBankRow.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.mnuAddBankRow.Size = New System.Drawing.Size(245, 22)
        Me.mnuAddBankRow.Text = "Add Blank Row"
        '
        'mnuOptionChain
        '
        Me.mnuOptionChain.Name = "mnuOptionChain"
        Me.mnuOptionChain.Size = New System.Drawing.Size(245, 22)
        Me.mnuOptionChain.Text = "Option Chain"
        '
        'mnuRemoveScrip
        '
        Me.mnuRemoveScrip.Name = "mnuRemoveScrip"
        Me.mnuRemoveScrip.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.mnuRemoveScrip.Size = New System.Drawing.Size(245, 22)
        Me.mnuRemoveScrip.Text = "Remove"
        '
        'mnuRemoveAll
        '
        Me.mnuRemoveAll.Name = "mnuRemoveAll"
        Me.mnuRemoveAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Delete), System.Windows.Forms.Keys)
        Me.mnuRemoveAll.Size = New System.Drawing.Size(245, 22)
        Me.mnuRemoveAll.Text = "Remove All"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(242, 6)
        '
        'mnuOptionPricing
        '
        Me.mnuOptionPricing.Name = "mnuOptionPricing"
        Me.mnuOptionPricing.Size = New System.Drawing.Size(245, 22)
        Me.mnuOptionPricing.Text = "Option Pricing"
        '
        'mnuSnapQuoteEquity
        '
        Me.mnuSnapQuoteEquity.Name = "mnuSnapQuoteEquity"
        Me.mnuSnapQuoteEquity.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys)
        Me.mnuSnapQuoteEquity.Size = New System.Drawing.Size(245, 22)
        Me.mnuSnapQuoteEquity.Text = "SnapQuote (Equity)"
        Me.mnuSnapQuoteEquity.Visible = False
        '
        'mnuSnapQuoteDrivative
        '
        Me.mnuSnapQuoteDrivative.Name = "mnuSnapQuoteDrivative"
        Me.mnuSnapQuoteDrivative.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys)
        Me.mnuSnapQuoteDrivative.Size = New System.Drawing.Size(245, 22)
        Me.mnuSnapQuoteDrivative.Text = "Snap Quote (Drivatives)"
        Me.mnuSnapQuoteDrivative.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(242, 6)
        '
        'GroupBox15
        '
        Me.GroupBox15.Location = New System.Drawing.Point(10, 263)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(163, 2)
        Me.GroupBox15.TabIndex = 29
        Me.GroupBox15.TabStop = False
        '
        'GroupBox14
        '
        Me.GroupBox14.Location = New System.Drawing.Point(10, 243)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(163, 2)
        Me.GroupBox14.TabIndex = 27
        Me.GroupBox14.TabStop = False
        '
        'lblLastTradeInfo
        '
        Me.lblLastTradeInfo.AutoSize = True
        Me.lblLastTradeInfo.Location = New System.Drawing.Point(78, 139)
        Me.lblLastTradeInfo.Name = "lblLastTradeInfo"
        Me.lblLastTradeInfo.Size = New System.Drawing.Size(63, 13)
        Me.lblLastTradeInfo.TabIndex = 8
        Me.lblLastTradeInfo.Text = "50@350.00"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.CornflowerBlue
        Me.Label13.Location = New System.Drawing.Point(7, 228)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(39, 13)
        Me.Label13.TabIndex = 26
        Me.Label13.Text = cVALUE
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.CtlChart1)
        Me.Panel3.Location = New System.Drawing.Point(335, 283)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(452, 310)
        Me.Panel3.TabIndex = 10
        Me.Panel3.Visible = False
        '
        'CtlChart1
        '
        Me.CtlChart1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CtlChart1.BackColor = System.Drawing.Color.Maroon
        Me.CtlChart1.ChartData = Nothing
        Me.CtlChart1.ChartType = TTChart.ctlChart.enumChartType.Line
        Me.CtlChart1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlChart1.Location = New System.Drawing.Point(0, 0)
        Me.CtlChart1.Name = "CtlChart1"
        Me.CtlChart1.Open = 0
        Me.CtlChart1.PClose = 0
        Me.CtlChart1.ScripSymbol = Nothing
        Me.CtlChart1.ShowVolumePanel = False
        Me.CtlChart1.Size = New System.Drawing.Size(450, 308)
        Me.CtlChart1.TabIndex = 0
        '
        'Panel4
        '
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
        Me.Panel4.Controls.Add(Me.GroupBox11)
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
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Location = New System.Drawing.Point(789, 283)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(179, 305)
        Me.Panel4.TabIndex = 11
        Me.Panel4.Visible = False
        '
        'GroupBox13
        '
        Me.GroupBox13.Location = New System.Drawing.Point(10, 225)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(163, 2)
        Me.GroupBox13.TabIndex = 25
        Me.GroupBox13.TabStop = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.CornflowerBlue
        Me.Label12.Location = New System.Drawing.Point(7, 210)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(59, 13)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = cTOTQTY
        '
        'GroupBox12
        '
        Me.GroupBox12.Location = New System.Drawing.Point(10, 205)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(163, 2)
        Me.GroupBox12.TabIndex = 23
        Me.GroupBox12.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.CornflowerBlue
        Me.Label11.Location = New System.Drawing.Point(7, 190)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(72, 13)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "WAvg Rate"
        '
        'GroupBox11
        '
        Me.GroupBox11.Location = New System.Drawing.Point(10, 186)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(163, 2)
        Me.GroupBox11.TabIndex = 21
        Me.GroupBox11.TabStop = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.CornflowerBlue
        Me.Label10.Location = New System.Drawing.Point(7, 171)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(37, 13)
        Me.Label10.TabIndex = 20
        Me.Label10.Text = cOPEN
        '
        'GroupBox10
        '
        Me.GroupBox10.Location = New System.Drawing.Point(10, 169)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(163, 2)
        Me.GroupBox10.TabIndex = 19
        Me.GroupBox10.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.CornflowerBlue
        Me.Label9.Location = New System.Drawing.Point(7, 155)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(54, 13)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = cLASTQTY
        '
        'GroupBox9
        '
        Me.GroupBox9.Location = New System.Drawing.Point(10, 151)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(163, 2)
        Me.GroupBox9.TabIndex = 17
        Me.GroupBox9.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.CornflowerBlue
        Me.Label8.Location = New System.Drawing.Point(7, 136)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(50, 13)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = cCHANGE
        '
        'GroupBox8
        '
        Me.GroupBox8.Location = New System.Drawing.Point(10, 133)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(163, 2)
        Me.GroupBox8.TabIndex = 15
        Me.GroupBox8.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.CornflowerBlue
        Me.Label7.Location = New System.Drawing.Point(7, 120)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(34, 13)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = cTIME
        '
        'GroupBox7
        '
        Me.GroupBox7.Location = New System.Drawing.Point(10, 115)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(163, 2)
        Me.GroupBox7.TabIndex = 13
        Me.GroupBox7.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.CornflowerBlue
        Me.Label6.Location = New System.Drawing.Point(7, 100)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(67, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "% Premium"
        '
        'GroupBox6
        '
        Me.GroupBox6.Location = New System.Drawing.Point(10, 94)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(163, 2)
        Me.GroupBox6.TabIndex = 11
        Me.GroupBox6.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.CornflowerBlue
        Me.Label5.Location = New System.Drawing.Point(7, 79)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Open Int"
        '
        'GroupBox5
        '
        Me.GroupBox5.Location = New System.Drawing.Point(10, 76)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(163, 2)
        Me.GroupBox5.TabIndex = 9
        Me.GroupBox5.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.CornflowerBlue
        Me.Label4.Location = New System.Drawing.Point(7, 62)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(42, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = cSERIES
        '
        'GroupBox4
        '
        Me.GroupBox4.Location = New System.Drawing.Point(10, 58)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(163, 2)
        Me.GroupBox4.TabIndex = 7
        Me.GroupBox4.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.CornflowerBlue
        Me.Label3.Location = New System.Drawing.Point(7, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = cExpiry
        '
        'lblToken
        '
        Me.lblToken.Location = New System.Drawing.Point(114, 24)
        Me.lblToken.Name = "lblToken"
        Me.lblToken.Size = New System.Drawing.Size(60, 12)
        Me.lblToken.TabIndex = 5
        Me.lblToken.Text = "11536"
        Me.lblToken.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(10, 38)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(163, 2)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.CornflowerBlue
        Me.Label2.Location = New System.Drawing.Point(7, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = cTOKEN
        '
        'lblCategory
        '
        Me.lblCategory.Location = New System.Drawing.Point(132, 7)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.Size = New System.Drawing.Size(42, 13)
        Me.lblCategory.TabIndex = 2
        Me.lblCategory.Text = "E"
        Me.lblCategory.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(10, 20)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(163, 2)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.CornflowerBlue
        Me.Label1.Location = New System.Drawing.Point(7, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = cCATEGORY
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblLastTradeInfo)
        Me.Panel2.Controls.Add(Me.lblLastTrade)
        Me.Panel2.Controls.Add(Me.btnSell1)
        Me.Panel2.Controls.Add(Me.btnBuy1)
        Me.Panel2.Controls.Add(Me.lblScripDetail)
        Me.Panel2.Controls.Add(Me.lblScripName)
        Me.Panel2.Controls.Add(Me.lblPriceChange)
        Me.Panel2.Controls.Add(Me.lblLastRate)
        Me.Panel2.Controls.Add(Me.MyMarketDpth)
        Me.Panel2.Location = New System.Drawing.Point(5, 283)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(329, 305)
        Me.Panel2.TabIndex = 9
        Me.Panel2.Visible = False
        '
        'lblLastTrade
        '
        Me.lblLastTrade.AutoSize = True
        Me.lblLastTrade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastTrade.Location = New System.Drawing.Point(6, 137)
        Me.lblLastTrade.Name = "lblLastTrade"
        Me.lblLastTrade.Size = New System.Drawing.Size(76, 13)
        Me.lblLastTrade.TabIndex = 7
        Me.lblLastTrade.Text = "Last Trade :"
        '
        'btnSell1
        '
        Me.btnSell1.Location = New System.Drawing.Point(49, 109)
        Me.btnSell1.Name = "btnSell1"
        Me.btnSell1.Size = New System.Drawing.Size(42, 21)
        Me.btnSell1.TabIndex = 5
        Me.btnSell1.Text = "Sell"
        Me.btnSell1.UseVisualStyleBackColor = True
        '
        'btnBuy1
        '
        Me.btnBuy1.Location = New System.Drawing.Point(5, 109)
        Me.btnBuy1.Name = "btnBuy1"
        Me.btnBuy1.Size = New System.Drawing.Size(42, 21)
        Me.btnBuy1.TabIndex = 4
        Me.btnBuy1.Text = "Buy"
        Me.btnBuy1.UseVisualStyleBackColor = True
        '
        'lblScripDetail
        '
        Me.lblScripDetail.AutoSize = True
        Me.lblScripDetail.Location = New System.Drawing.Point(5, 89)
        Me.lblScripDetail.Name = "lblScripDetail"
        Me.lblScripDetail.Size = New System.Drawing.Size(67, 13)
        Me.lblScripDetail.TabIndex = 3
        Me.lblScripDetail.Text = "BSE 532343"
        '
        'lblScripName
        '
        Me.lblScripName.AutoSize = True
        Me.lblScripName.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScripName.Location = New System.Drawing.Point(5, 68)
        Me.lblScripName.Name = "lblScripName"
        Me.lblScripName.Size = New System.Drawing.Size(224, 18)
        Me.lblScripName.TabIndex = 2
        Me.lblScripName.Text = "TVS Motor Company Limited"
        '
        'lblPriceChange
        '
        Me.lblPriceChange.AutoSize = True
        Me.lblPriceChange.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPriceChange.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblPriceChange.Location = New System.Drawing.Point(4, 37)
        Me.lblPriceChange.Name = "lblPriceChange"
        Me.lblPriceChange.Size = New System.Drawing.Size(174, 29)
        Me.lblPriceChange.TabIndex = 1
        Me.lblPriceChange.Text = "+0.90 (0.92%)"
        '
        'lblLastRate
        '
        Me.lblLastRate.AutoSize = True
        Me.lblLastRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastRate.Location = New System.Drawing.Point(2, 4)
        Me.lblLastRate.Name = "lblLastRate"
        Me.lblLastRate.Size = New System.Drawing.Size(128, 39)
        Me.lblLastRate.TabIndex = 0
        Me.lblLastRate.Text = "476.10"
        '
        'MyMarketDpth
        '
        Me.MyMarketDpth.BackColor = System.Drawing.Color.White
        Me.MyMarketDpth.Exchange = Nothing
        Me.MyMarketDpth.ExchType = Nothing
        Me.MyMarketDpth.FontSize = 10
        Me.MyMarketDpth.Location = New System.Drawing.Point(3, 139)
        Me.MyMarketDpth.Name = "MyMarketDpth"
        Me.MyMarketDpth.Size = New System.Drawing.Size(325, 160)
        Me.MyMarketDpth.Symbol = Nothing
        Me.MyMarketDpth.TabIndex = 9
        Me.MyMarketDpth.TokenNo = Nothing
        '
        'btnBuy
        '
        Me.btnBuy.Location = New System.Drawing.Point(11, 2)
        Me.btnBuy.Name = "btnBuy"
        Me.btnBuy.Size = New System.Drawing.Size(42, 21)
        Me.btnBuy.TabIndex = 0
        Me.btnBuy.Text = "Buy"
        Me.btnBuy.UseVisualStyleBackColor = True
        '
        'GroupBox19
        '
        Me.GroupBox19.BackColor = System.Drawing.Color.Gray
        Me.GroupBox19.Cursor = System.Windows.Forms.Cursors.SizeNS
        Me.GroupBox19.Location = New System.Drawing.Point(5, 279)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(590, 4)
        Me.GroupBox19.TabIndex = 12
        Me.GroupBox19.TabStop = False
        Me.GroupBox19.Visible = False
        '
        'btnSell
        '
        Me.btnSell.Location = New System.Drawing.Point(58, 2)
        Me.btnSell.Name = "btnSell"
        Me.btnSell.Size = New System.Drawing.Size(42, 21)
        Me.btnSell.TabIndex = 1
        Me.btnSell.Text = "Sell"
        Me.btnSell.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(112, 4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(15, 18)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox1, "Remove Scrip")
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(136, -1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(2, 26)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        '
        'ODialog
        '
        Me.ODialog.FileName = "OpenFileDialog1"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "green-arrow.png")
        Me.ImageList1.Images.SetKeyName(1, "red-arrow.png")
        Me.ImageList1.Images.SetKeyName(2, "equal-sign.png")
        Me.ImageList1.Images.SetKeyName(3, "arrow-down.png")
        Me.ImageList1.Images.SetKeyName(4, "arrow-up.png")
        '
        'pctExpend
        '
        Me.pctExpend.Location = New System.Drawing.Point(146, 4)
        Me.pctExpend.Name = "pctExpend"
        Me.pctExpend.Size = New System.Drawing.Size(24, 19)
        Me.pctExpend.TabIndex = 5
        Me.pctExpend.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pctExpend, "Hello")
        Me.tltScripDetail.SetToolTip(Me.pctExpend, "View Scrip Details")
        '
        'GroupBox18
        '
        Me.GroupBox18.Location = New System.Drawing.Point(173, -1)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(2, 26)
        Me.GroupBox18.TabIndex = 4
        Me.GroupBox18.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel1.Controls.Add(Me.pctExpend)
        Me.Panel1.Controls.Add(Me.GroupBox18)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.btnSell)
        Me.Panel1.Controls.Add(Me.btnBuy)
        Me.Panel1.Location = New System.Drawing.Point(1, 252)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(967, 27)
        Me.Panel1.TabIndex = 8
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
        'MarketWatch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(972, 595)
        Me.Controls.Add(Me.Grid)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.GroupBox19)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.KeyPreview = True
        Me.Name = "MarketWatch"
        Me.ShowIcon = False
        Me.Text = "MarketWatch"
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CMS1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctExpend, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
