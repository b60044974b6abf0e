Partial Class GlobalBuySell
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PanelEQ = New System.Windows.Forms.Panel
        Me.rdbBSE = New System.Windows.Forms.RadioButton
        Me.rdbNSE = New System.Windows.Forms.RadioButton
        Me.cmbExchange = New System.Windows.Forms.ComboBox
        Me.lblAliasCode = New System.Windows.Forms.Label
        Me.lblCodeEQ = New System.Windows.Forms.Label
        Me.lblProCliEQ = New System.Windows.Forms.Label
        Me.cmbProCliEQ = New System.Windows.Forms.ComboBox
        Me.quavotraSeriesEQ = New System.Windows.Forms.ComboBox
        Me.btnCloseEQ = New System.Windows.Forms.Button
        Me.btnPlaceEQ = New System.Windows.Forms.Button
        Me.lblValidityEQ = New System.Windows.Forms.Label
        Me.cmbValidityEQ = New System.Windows.Forms.ComboBox
        Me.lblDisQtyEQ = New System.Windows.Forms.Label
        Me.lblTrigPriceEQ = New System.Windows.Forms.Label
        Me.lblPriceEQ = New System.Windows.Forms.Label
        Me.lblTotQtyEQ = New System.Windows.Forms.Label
        Me.lblSeriesEQ = New System.Windows.Forms.Label
        Me.lblSymbolEQ = New System.Windows.Forms.Label
        Me.lblOrdertypeEQ = New System.Windows.Forms.Label
        Me.lblExchange = New System.Windows.Forms.Label
        Me.cmbOrderTypeEQ = New System.Windows.Forms.ComboBox
        Me.PanelFO = New System.Windows.Forms.Panel
        Me.rdbExchangeFO = New System.Windows.Forms.RadioButton
        Me.quavotraInstrumentFO = New System.Windows.Forms.ComboBox
        Me.lblInstr = New System.Windows.Forms.Label
        Me.lblProCliFO = New System.Windows.Forms.Label
        Me.cmbProCliFO = New System.Windows.Forms.ComboBox
        Me.nudQtyFO = New System.Windows.Forms.NumericUpDown
        Me.cmbStrikePriceFO = New System.Windows.Forms.ComboBox
        Me.lblStkPrice = New System.Windows.Forms.Label
        Me.cmbOptTypeFO = New System.Windows.Forms.ComboBox
        Me.lblOptType = New System.Windows.Forms.Label
        Me.cmbExpiryFO = New System.Windows.Forms.ComboBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.btnCloseFO = New System.Windows.Forms.Button
        Me.btnPlaceFO = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.cmbValidityFO = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblTrigPriceFO = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.cmbOrderTypeFO = New System.Windows.Forms.ComboBox
        Me.PanelCommodity = New System.Windows.Forms.Panel
        Me.rdbExchangeMCX = New System.Windows.Forms.RadioButton
        Me.lblvalidUpTo = New System.Windows.Forms.Label
        Me.dtValidUpTo = New System.Windows.Forms.DateTimePicker
        Me.txtTotalQty = New System.Windows.Forms.TextBox
        Me.lblDisLot = New System.Windows.Forms.Label
        Me.nudLotSize = New System.Windows.Forms.NumericUpDown
        Me.lblTotalLot = New System.Windows.Forms.Label
        Me.lblValidity = New System.Windows.Forms.Label
        Me.lblTrigPrice = New System.Windows.Forms.Label
        Me.lblPrice = New System.Windows.Forms.Label
        Me.btnCloseMCX = New System.Windows.Forms.Button
        Me.lblDisQty = New System.Windows.Forms.Label
        Me.btnSubmitMCX = New System.Windows.Forms.Button
        Me.lblTotalQty = New System.Windows.Forms.Label
        Me.cmbValidityMCX = New System.Windows.Forms.ComboBox
        Me.cmbExpiry = New System.Windows.Forms.ComboBox
        Me.lblExpirydate = New System.Windows.Forms.Label
        Me.lblSymbol = New System.Windows.Forms.Label
        Me.cmbOrderType = New System.Windows.Forms.ComboBox
        Me.lblOrderType = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.PanelMF = New System.Windows.Forms.Panel
        Me.rdbMF_BSE = New System.Windows.Forms.RadioButton
        Me.rdbMF_NSE = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblFolioNumber = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblUnitMF = New System.Windows.Forms.Label
        Me.lblValueLimit = New System.Windows.Forms.Label
        Me.cmbNAVDate = New System.Windows.Forms.ComboBox
        Me.lblNAVdate = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblSeries = New System.Windows.Forms.Label
        Me.cmbPur_Type = New System.Windows.Forms.ComboBox
        Me.lblPurchase = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.btnCloseMF = New System.Windows.Forms.Button
        Me.btnPlaceMF = New System.Windows.Forms.Button
        Me.GBoxExch = New System.Windows.Forms.GroupBox
        Me.lblClientCodeEQ = New System.Windows.Forms.Label
        Me.cmbBuySell = New System.Windows.Forms.ComboBox
        Me.lblGExch = New System.Windows.Forms.Label
        Me.ExchType = New System.Windows.Forms.ComboBox
        Me.PanelMarketDepth = New System.Windows.Forms.Panel
        Me.lblLTR = New System.Windows.Forms.Label
        Me.lblFullName = New System.Windows.Forms.Label
        Me.lblPercentage = New System.Windows.Forms.Label
        Me.lblLastRate = New System.Windows.Forms.Label
        Me.GbxLineSplit = New System.Windows.Forms.GroupBox
        Me.lblNoScrip = New System.Windows.Forms.Label
        Me.nudValueLimit = New Mutual_Fund.QUAVOTRA
        Me.nudUnit = New Mutual_Fund.QUAVOTRA
        Me.Quavotra1 = New Mutual_Fund.QUAVOTRA
        Me.quavotraFolioNumber = New Mutual_Fund.QUAVOTRA
        Me.NAV = New Mutual_Fund.QUAVOTRA
        Me.SymbolMF = New Mutual_Fund.QUAVOTRA
        Me.SeriesMF = New Mutual_Fund.QUAVOTRA
        Me.quavotraSymbolFO = New Client.QUAVOTRA
        Me.quavotraDisQtyFO = New Client.QUAVOTRA
        Me.quavotraTriggerPriceFO = New Client.QUAVOTRA
        Me.quavotraLimitPriceFO = New Client.QUAVOTRA
        Me.MarketDepthControl1 = New Client.MarketDepthControl
        Me.txtClientCode = New Client.QUAVOTRA
        Me.quavotraAliasCode = New Client.QUAVOTRA
        Me.txtDisQtyEQ = New Client.QUAVOTRA
        Me.txtTotQtyEQ = New Client.QUAVOTRA
        Me.quavotraCodeEQ = New Client.QUAVOTRA
        Me.quavotraSymbolEQ = New Client.QUAVOTRA
        Me.txtTrigPriceEQ = New Client.QUAVOTRA
        Me.txtPriceEQ = New Client.QUAVOTRA
        Me.quavotraDisQty = New Client.QUAVOTRA
        Me.quavotraTriggerPriceMCX = New Client.QUAVOTRA
        Me.quavotraLimitPriceMCX = New Client.QUAVOTRA
        Me.quavotraDisLotMCX = New Client.QUAVOTRA
        Me.quavotraSymbol = New Client.QUAVOTRA
        Me.PanelEQ.SuspendLayout()
        Me.PanelFO.SuspendLayout()
        CType(Me.nudQtyFO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCommodity.SuspendLayout()
        CType(Me.nudLotSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMF.SuspendLayout()
        Me.GBoxExch.SuspendLayout()
        Me.PanelMarketDepth.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEQ
        '
        Me.PanelEQ.BackColor = System.Drawing.Color.Transparent
        Me.PanelEQ.Controls.Add(Me.rdbBSE)
        Me.PanelEQ.Controls.Add(Me.rdbNSE)
        Me.PanelEQ.Controls.Add(Me.cmbExchange)
        Me.PanelEQ.Controls.Add(Me.quavotraAliasCode)
        Me.PanelEQ.Controls.Add(Me.lblAliasCode)
        Me.PanelEQ.Controls.Add(Me.txtDisQtyEQ)
        Me.PanelEQ.Controls.Add(Me.txtTotQtyEQ)
        Me.PanelEQ.Controls.Add(Me.quavotraCodeEQ)
        Me.PanelEQ.Controls.Add(Me.quavotraSymbolEQ)
        Me.PanelEQ.Controls.Add(Me.lblCodeEQ)
        Me.PanelEQ.Controls.Add(Me.lblProCliEQ)
        Me.PanelEQ.Controls.Add(Me.cmbProCliEQ)
        Me.PanelEQ.Controls.Add(Me.quavotraSeriesEQ)
        Me.PanelEQ.Controls.Add(Me.btnCloseEQ)
        Me.PanelEQ.Controls.Add(Me.btnPlaceEQ)
        Me.PanelEQ.Controls.Add(Me.lblValidityEQ)
        Me.PanelEQ.Controls.Add(Me.cmbValidityEQ)
        Me.PanelEQ.Controls.Add(Me.lblDisQtyEQ)
        Me.PanelEQ.Controls.Add(Me.lblTrigPriceEQ)
        Me.PanelEQ.Controls.Add(Me.txtTrigPriceEQ)
        Me.PanelEQ.Controls.Add(Me.lblPriceEQ)
        Me.PanelEQ.Controls.Add(Me.txtPriceEQ)
        Me.PanelEQ.Controls.Add(Me.lblTotQtyEQ)
        Me.PanelEQ.Controls.Add(Me.lblSeriesEQ)
        Me.PanelEQ.Controls.Add(Me.lblSymbolEQ)
        Me.PanelEQ.Controls.Add(Me.lblOrdertypeEQ)
        Me.PanelEQ.Controls.Add(Me.lblExchange)
        Me.PanelEQ.Controls.Add(Me.cmbOrderTypeEQ)
        Me.PanelEQ.Location = New System.Drawing.Point(5, 65)
        Me.PanelEQ.Name = "PanelEQ"
        Me.PanelEQ.Size = New System.Drawing.Size(440, 250)
        Me.PanelEQ.TabIndex = 0
        '
        'rdbBSE
        '
        Me.rdbBSE.AutoSize = True
        Me.rdbBSE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.rdbBSE.Location = New System.Drawing.Point(120, 12)
        Me.rdbBSE.Name = "rdbBSE"
        Me.rdbBSE.Size = New System.Drawing.Size(46, 17)
        Me.rdbBSE.TabIndex = 2
        Me.rdbBSE.TabStop = True
        Me.rdbBSE.Text = "&BSE"
        Me.rdbBSE.UseVisualStyleBackColor = True
        '
        'rdbNSE
        '
        Me.rdbNSE.AutoSize = True
        Me.rdbNSE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.rdbNSE.Location = New System.Drawing.Point(68, 12)
        Me.rdbNSE.Name = "rdbNSE"
        Me.rdbNSE.Size = New System.Drawing.Size(47, 17)
        Me.rdbNSE.TabIndex = 1
        Me.rdbNSE.TabStop = True
        Me.rdbNSE.Text = "&NSE"
        Me.rdbNSE.UseVisualStyleBackColor = True
        '
        'cmbExchange
        '
        Me.cmbExchange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExchange.Enabled = False
        Me.cmbExchange.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.cmbExchange.FormattingEnabled = True
        Me.cmbExchange.Items.AddRange(New Object() {"NSE", "BSE"})
        Me.cmbExchange.Location = New System.Drawing.Point(168, 10)
        Me.cmbExchange.Name = "cmbExchange"
        Me.cmbExchange.Size = New System.Drawing.Size(65, 21)
        Me.cmbExchange.TabIndex = 0
        Me.cmbExchange.Visible = False
        '
        'lblAliasCode
        '
        Me.lblAliasCode.AutoSize = True
        Me.lblAliasCode.BackColor = System.Drawing.Color.Transparent
        Me.lblAliasCode.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblAliasCode.Location = New System.Drawing.Point(240, 13)
        Me.lblAliasCode.Name = "lblAliasCode"
        Me.lblAliasCode.Size = New System.Drawing.Size(57, 13)
        Me.lblAliasCode.TabIndex = 94
        Me.lblAliasCode.Text = "Alias Code"
        Me.lblAliasCode.Visible = False
        '
        'lblCodeEQ
        '
        Me.lblCodeEQ.AutoSize = True
        Me.lblCodeEQ.BackColor = System.Drawing.Color.Transparent
        Me.lblCodeEQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblCodeEQ.Location = New System.Drawing.Point(262, 40)
        Me.lblCodeEQ.Name = "lblCodeEQ"
        Me.lblCodeEQ.Size = New System.Drawing.Size(32, 13)
        Me.lblCodeEQ.TabIndex = 85
        Me.lblCodeEQ.Text = "Code"
        '
        'lblProCliEQ
        '
        Me.lblProCliEQ.AutoSize = True
        Me.lblProCliEQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblProCliEQ.Location = New System.Drawing.Point(254, 66)
        Me.lblProCliEQ.Name = "lblProCliEQ"
        Me.lblProCliEQ.Size = New System.Drawing.Size(39, 13)
        Me.lblProCliEQ.TabIndex = 83
        Me.lblProCliEQ.Text = "Pro/Cli"
        '
        'cmbProCliEQ
        '
        Me.cmbProCliEQ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProCliEQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.cmbProCliEQ.FormattingEnabled = True
        Me.cmbProCliEQ.Items.AddRange(New Object() {"CLI", "PRO"})
        Me.cmbProCliEQ.Location = New System.Drawing.Point(296, 62)
        Me.cmbProCliEQ.Name = "cmbProCliEQ"
        Me.cmbProCliEQ.Size = New System.Drawing.Size(76, 21)
        Me.cmbProCliEQ.TabIndex = 7
        '
        'quavotraSeriesEQ
        '
        Me.quavotraSeriesEQ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.quavotraSeriesEQ.Enabled = False
        Me.quavotraSeriesEQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.quavotraSeriesEQ.FormattingEnabled = True
        Me.quavotraSeriesEQ.Location = New System.Drawing.Point(66, 63)
        Me.quavotraSeriesEQ.Name = "quavotraSeriesEQ"
        Me.quavotraSeriesEQ.Size = New System.Drawing.Size(65, 21)
        Me.quavotraSeriesEQ.TabIndex = 6
        '
        'btnCloseEQ
        '
        Me.btnCloseEQ.BackColor = System.Drawing.Color.White
        Me.btnCloseEQ.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCloseEQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.btnCloseEQ.Location = New System.Drawing.Point(211, 200)
        Me.btnCloseEQ.Name = "btnCloseEQ"
        Me.btnCloseEQ.Size = New System.Drawing.Size(75, 23)
        Me.btnCloseEQ.TabIndex = 15
        Me.btnCloseEQ.Text = "Close"
        Me.btnCloseEQ.UseVisualStyleBackColor = False
        '
        'btnPlaceEQ
        '
        Me.btnPlaceEQ.BackColor = System.Drawing.Color.White
        Me.btnPlaceEQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.btnPlaceEQ.Location = New System.Drawing.Point(66, 200)
        Me.btnPlaceEQ.Name = "btnPlaceEQ"
        Me.btnPlaceEQ.Size = New System.Drawing.Size(75, 23)
        Me.btnPlaceEQ.TabIndex = 14
        Me.btnPlaceEQ.Text = "Place"
        Me.btnPlaceEQ.UseVisualStyleBackColor = False
        '
        'lblValidityEQ
        '
        Me.lblValidityEQ.AutoSize = True
        Me.lblValidityEQ.BackColor = System.Drawing.Color.Transparent
        Me.lblValidityEQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblValidityEQ.Location = New System.Drawing.Point(24, 177)
        Me.lblValidityEQ.Name = "lblValidityEQ"
        Me.lblValidityEQ.Size = New System.Drawing.Size(40, 13)
        Me.lblValidityEQ.TabIndex = 78
        Me.lblValidityEQ.Text = "Validity"
        '
        'cmbValidityEQ
        '
        Me.cmbValidityEQ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbValidityEQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.cmbValidityEQ.FormattingEnabled = True
        Me.cmbValidityEQ.Items.AddRange(New Object() {"DAY", "IOC"})
        Me.cmbValidityEQ.Location = New System.Drawing.Point(66, 174)
        Me.cmbValidityEQ.Name = "cmbValidityEQ"
        Me.cmbValidityEQ.Size = New System.Drawing.Size(65, 21)
        Me.cmbValidityEQ.TabIndex = 13
        '
        'lblDisQtyEQ
        '
        Me.lblDisQtyEQ.AutoSize = True
        Me.lblDisQtyEQ.BackColor = System.Drawing.Color.Transparent
        Me.lblDisQtyEQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblDisQtyEQ.Location = New System.Drawing.Point(251, 94)
        Me.lblDisQtyEQ.Name = "lblDisQtyEQ"
        Me.lblDisQtyEQ.Size = New System.Drawing.Size(44, 13)
        Me.lblDisQtyEQ.TabIndex = 76
        Me.lblDisQtyEQ.Text = "Dis. Qty"
        '
        'lblTrigPriceEQ
        '
        Me.lblTrigPriceEQ.AutoSize = True
        Me.lblTrigPriceEQ.BackColor = System.Drawing.Color.Transparent
        Me.lblTrigPriceEQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblTrigPriceEQ.Location = New System.Drawing.Point(240, 150)
        Me.lblTrigPriceEQ.Name = "lblTrigPriceEQ"
        Me.lblTrigPriceEQ.Size = New System.Drawing.Size(55, 13)
        Me.lblTrigPriceEQ.TabIndex = 74
        Me.lblTrigPriceEQ.Text = "Trig. Price"
        '
        'lblPriceEQ
        '
        Me.lblPriceEQ.AutoSize = True
        Me.lblPriceEQ.BackColor = System.Drawing.Color.Transparent
        Me.lblPriceEQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblPriceEQ.Location = New System.Drawing.Point(33, 151)
        Me.lblPriceEQ.Name = "lblPriceEQ"
        Me.lblPriceEQ.Size = New System.Drawing.Size(31, 13)
        Me.lblPriceEQ.TabIndex = 70
        Me.lblPriceEQ.Text = "Price"
        '
        'lblTotQtyEQ
        '
        Me.lblTotQtyEQ.AutoSize = True
        Me.lblTotQtyEQ.BackColor = System.Drawing.Color.Transparent
        Me.lblTotQtyEQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblTotQtyEQ.Location = New System.Drawing.Point(14, 90)
        Me.lblTotQtyEQ.Name = "lblTotQtyEQ"
        Me.lblTotQtyEQ.Size = New System.Drawing.Size(50, 13)
        Me.lblTotQtyEQ.TabIndex = 68
        Me.lblTotQtyEQ.Text = "Total Qty"
        '
        'lblSeriesEQ
        '
        Me.lblSeriesEQ.AutoSize = True
        Me.lblSeriesEQ.BackColor = System.Drawing.Color.Transparent
        Me.lblSeriesEQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblSeriesEQ.Location = New System.Drawing.Point(28, 65)
        Me.lblSeriesEQ.Name = "lblSeriesEQ"
        Me.lblSeriesEQ.Size = New System.Drawing.Size(36, 13)
        Me.lblSeriesEQ.TabIndex = 66
        Me.lblSeriesEQ.Text = "Series"
        '
        'lblSymbolEQ
        '
        Me.lblSymbolEQ.AutoSize = True
        Me.lblSymbolEQ.BackColor = System.Drawing.Color.Transparent
        Me.lblSymbolEQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblSymbolEQ.Location = New System.Drawing.Point(23, 39)
        Me.lblSymbolEQ.Name = "lblSymbolEQ"
        Me.lblSymbolEQ.Size = New System.Drawing.Size(41, 13)
        Me.lblSymbolEQ.TabIndex = 64
        Me.lblSymbolEQ.Text = "Symbol"
        '
        'lblOrdertypeEQ
        '
        Me.lblOrdertypeEQ.AutoSize = True
        Me.lblOrdertypeEQ.BackColor = System.Drawing.Color.Transparent
        Me.lblOrdertypeEQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblOrdertypeEQ.Location = New System.Drawing.Point(4, 120)
        Me.lblOrdertypeEQ.Name = "lblOrdertypeEQ"
        Me.lblOrdertypeEQ.Size = New System.Drawing.Size(60, 13)
        Me.lblOrdertypeEQ.TabIndex = 62
        Me.lblOrdertypeEQ.Text = "Order Type"
        '
        'lblExchange
        '
        Me.lblExchange.AutoSize = True
        Me.lblExchange.BackColor = System.Drawing.Color.Transparent
        Me.lblExchange.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblExchange.Location = New System.Drawing.Point(9, 14)
        Me.lblExchange.Name = "lblExchange"
        Me.lblExchange.Size = New System.Drawing.Size(55, 13)
        Me.lblExchange.TabIndex = 61
        Me.lblExchange.Text = "&Exchange"
        '
        'cmbOrderTypeEQ
        '
        Me.cmbOrderTypeEQ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrderTypeEQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.cmbOrderTypeEQ.FormattingEnabled = True
        Me.cmbOrderTypeEQ.Items.AddRange(New Object() {"RL", "SL"})
        Me.cmbOrderTypeEQ.Location = New System.Drawing.Point(66, 117)
        Me.cmbOrderTypeEQ.Name = "cmbOrderTypeEQ"
        Me.cmbOrderTypeEQ.Size = New System.Drawing.Size(65, 21)
        Me.cmbOrderTypeEQ.TabIndex = 10
        '
        'PanelFO
        '
        Me.PanelFO.BackColor = System.Drawing.Color.Transparent
        Me.PanelFO.Controls.Add(Me.rdbExchangeFO)
        Me.PanelFO.Controls.Add(Me.quavotraSymbolFO)
        Me.PanelFO.Controls.Add(Me.quavotraInstrumentFO)
        Me.PanelFO.Controls.Add(Me.lblInstr)
        Me.PanelFO.Controls.Add(Me.lblProCliFO)
        Me.PanelFO.Controls.Add(Me.cmbProCliFO)
        Me.PanelFO.Controls.Add(Me.nudQtyFO)
        Me.PanelFO.Controls.Add(Me.cmbStrikePriceFO)
        Me.PanelFO.Controls.Add(Me.lblStkPrice)
        Me.PanelFO.Controls.Add(Me.cmbOptTypeFO)
        Me.PanelFO.Controls.Add(Me.lblOptType)
        Me.PanelFO.Controls.Add(Me.cmbExpiryFO)
        Me.PanelFO.Controls.Add(Me.Label28)
        Me.PanelFO.Controls.Add(Me.btnCloseFO)
        Me.PanelFO.Controls.Add(Me.btnPlaceFO)
        Me.PanelFO.Controls.Add(Me.Label8)
        Me.PanelFO.Controls.Add(Me.cmbValidityFO)
        Me.PanelFO.Controls.Add(Me.Label9)
        Me.PanelFO.Controls.Add(Me.quavotraDisQtyFO)
        Me.PanelFO.Controls.Add(Me.lblTrigPriceFO)
        Me.PanelFO.Controls.Add(Me.quavotraTriggerPriceFO)
        Me.PanelFO.Controls.Add(Me.Label12)
        Me.PanelFO.Controls.Add(Me.quavotraLimitPriceFO)
        Me.PanelFO.Controls.Add(Me.Label13)
        Me.PanelFO.Controls.Add(Me.Label15)
        Me.PanelFO.Controls.Add(Me.Label16)
        Me.PanelFO.Controls.Add(Me.Label17)
        Me.PanelFO.Controls.Add(Me.cmbOrderTypeFO)
        Me.PanelFO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.PanelFO.Location = New System.Drawing.Point(736, 65)
        Me.PanelFO.Name = "PanelFO"
        Me.PanelFO.Size = New System.Drawing.Size(440, 250)
        Me.PanelFO.TabIndex = 1
        '
        'rdbExchangeFO
        '
        Me.rdbExchangeFO.AutoSize = True
        Me.rdbExchangeFO.Checked = True
        Me.rdbExchangeFO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.rdbExchangeFO.Location = New System.Drawing.Point(65, 8)
        Me.rdbExchangeFO.Name = "rdbExchangeFO"
        Me.rdbExchangeFO.Size = New System.Drawing.Size(47, 17)
        Me.rdbExchangeFO.TabIndex = 96
        Me.rdbExchangeFO.TabStop = True
        Me.rdbExchangeFO.Text = "&NSE"
        Me.rdbExchangeFO.UseVisualStyleBackColor = True
        '
        'quavotraInstrumentFO
        '
        Me.quavotraInstrumentFO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.quavotraInstrumentFO.FormattingEnabled = True
        Me.quavotraInstrumentFO.Items.AddRange(New Object() {"FUTIDX", "FUTSTK", "OPTIDX", "OPTSTK"})
        Me.quavotraInstrumentFO.Location = New System.Drawing.Point(66, 59)
        Me.quavotraInstrumentFO.Name = "quavotraInstrumentFO"
        Me.quavotraInstrumentFO.Size = New System.Drawing.Size(65, 21)
        Me.quavotraInstrumentFO.TabIndex = 4
        '
        'lblInstr
        '
        Me.lblInstr.AutoSize = True
        Me.lblInstr.BackColor = System.Drawing.Color.Transparent
        Me.lblInstr.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblInstr.Location = New System.Drawing.Point(7, 63)
        Me.lblInstr.Name = "lblInstr"
        Me.lblInstr.Size = New System.Drawing.Size(56, 13)
        Me.lblInstr.TabIndex = 95
        Me.lblInstr.Text = "Instrument"
        '
        'lblProCliFO
        '
        Me.lblProCliFO.AutoSize = True
        Me.lblProCliFO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblProCliFO.Location = New System.Drawing.Point(306, 8)
        Me.lblProCliFO.Name = "lblProCliFO"
        Me.lblProCliFO.Size = New System.Drawing.Size(39, 13)
        Me.lblProCliFO.TabIndex = 93
        Me.lblProCliFO.Text = "Pro/Cli"
        '
        'cmbProCliFO
        '
        Me.cmbProCliFO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProCliFO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.cmbProCliFO.FormattingEnabled = True
        Me.cmbProCliFO.Items.AddRange(New Object() {"CLI", "PRO"})
        Me.cmbProCliFO.Location = New System.Drawing.Point(347, 4)
        Me.cmbProCliFO.Name = "cmbProCliFO"
        Me.cmbProCliFO.Size = New System.Drawing.Size(90, 21)
        Me.cmbProCliFO.TabIndex = 1
        '
        'nudQtyFO
        '
        Me.nudQtyFO.BackColor = System.Drawing.Color.White
        Me.nudQtyFO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.nudQtyFO.Location = New System.Drawing.Point(66, 107)
        Me.nudQtyFO.Name = "nudQtyFO"
        Me.nudQtyFO.Size = New System.Drawing.Size(64, 20)
        Me.nudQtyFO.TabIndex = 7
        '
        'cmbStrikePriceFO
        '
        Me.cmbStrikePriceFO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.cmbStrikePriceFO.FormattingEnabled = True
        Me.cmbStrikePriceFO.Items.AddRange(New Object() {"FUTIDX", "FUTSTK", "OPTIDX", "OPTSTK"})
        Me.cmbStrikePriceFO.Location = New System.Drawing.Point(66, 83)
        Me.cmbStrikePriceFO.Name = "cmbStrikePriceFO"
        Me.cmbStrikePriceFO.Size = New System.Drawing.Size(65, 21)
        Me.cmbStrikePriceFO.TabIndex = 6
        '
        'lblStkPrice
        '
        Me.lblStkPrice.AutoSize = True
        Me.lblStkPrice.BackColor = System.Drawing.Color.Transparent
        Me.lblStkPrice.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblStkPrice.Location = New System.Drawing.Point(3, 88)
        Me.lblStkPrice.Name = "lblStkPrice"
        Me.lblStkPrice.Size = New System.Drawing.Size(61, 13)
        Me.lblStkPrice.TabIndex = 86
        Me.lblStkPrice.Text = "Strike Price"
        '
        'cmbOptTypeFO
        '
        Me.cmbOptTypeFO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.cmbOptTypeFO.FormattingEnabled = True
        Me.cmbOptTypeFO.Items.AddRange(New Object() {"FUTIDX", "FUTSTK", "OPTIDX", "OPTSTK"})
        Me.cmbOptTypeFO.Location = New System.Drawing.Point(348, 59)
        Me.cmbOptTypeFO.Name = "cmbOptTypeFO"
        Me.cmbOptTypeFO.Size = New System.Drawing.Size(89, 21)
        Me.cmbOptTypeFO.TabIndex = 5
        '
        'lblOptType
        '
        Me.lblOptType.AutoSize = True
        Me.lblOptType.BackColor = System.Drawing.Color.Transparent
        Me.lblOptType.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblOptType.Location = New System.Drawing.Point(281, 63)
        Me.lblOptType.Name = "lblOptType"
        Me.lblOptType.Size = New System.Drawing.Size(65, 13)
        Me.lblOptType.TabIndex = 84
        Me.lblOptType.Text = "Option Type"
        '
        'cmbExpiryFO
        '
        Me.cmbExpiryFO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.cmbExpiryFO.FormattingEnabled = True
        Me.cmbExpiryFO.Items.AddRange(New Object() {"FUTIDX", "FUTSTK", "OPTIDX", "OPTSTK"})
        Me.cmbExpiryFO.Location = New System.Drawing.Point(347, 31)
        Me.cmbExpiryFO.Name = "cmbExpiryFO"
        Me.cmbExpiryFO.Size = New System.Drawing.Size(90, 21)
        Me.cmbExpiryFO.TabIndex = 3
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.Label28.Location = New System.Drawing.Point(310, 35)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(35, 13)
        Me.Label28.TabIndex = 82
        Me.Label28.Text = "Expiry"
        '
        'btnCloseFO
        '
        Me.btnCloseFO.BackColor = System.Drawing.Color.White
        Me.btnCloseFO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.btnCloseFO.Location = New System.Drawing.Point(180, 200)
        Me.btnCloseFO.Name = "btnCloseFO"
        Me.btnCloseFO.Size = New System.Drawing.Size(75, 23)
        Me.btnCloseFO.TabIndex = 14
        Me.btnCloseFO.Text = "Close"
        Me.btnCloseFO.UseVisualStyleBackColor = False
        '
        'btnPlaceFO
        '
        Me.btnPlaceFO.BackColor = System.Drawing.Color.White
        Me.btnPlaceFO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.btnPlaceFO.Location = New System.Drawing.Point(66, 200)
        Me.btnPlaceFO.Name = "btnPlaceFO"
        Me.btnPlaceFO.Size = New System.Drawing.Size(75, 23)
        Me.btnPlaceFO.TabIndex = 13
        Me.btnPlaceFO.Text = "Place"
        Me.btnPlaceFO.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(24, 181)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 13)
        Me.Label8.TabIndex = 78
        Me.Label8.Text = "Validity"
        '
        'cmbValidityFO
        '
        Me.cmbValidityFO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbValidityFO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.cmbValidityFO.FormattingEnabled = True
        Me.cmbValidityFO.Items.AddRange(New Object() {"DAY", "IOC"})
        Me.cmbValidityFO.Location = New System.Drawing.Point(66, 177)
        Me.cmbValidityFO.Name = "cmbValidityFO"
        Me.cmbValidityFO.Size = New System.Drawing.Size(65, 21)
        Me.cmbValidityFO.TabIndex = 12
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(302, 109)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(44, 13)
        Me.Label9.TabIndex = 76
        Me.Label9.Text = "Dis. Qty"
        '
        'lblTrigPriceFO
        '
        Me.lblTrigPriceFO.AutoSize = True
        Me.lblTrigPriceFO.BackColor = System.Drawing.Color.Transparent
        Me.lblTrigPriceFO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblTrigPriceFO.Location = New System.Drawing.Point(290, 156)
        Me.lblTrigPriceFO.Name = "lblTrigPriceFO"
        Me.lblTrigPriceFO.Size = New System.Drawing.Size(55, 13)
        Me.lblTrigPriceFO.TabIndex = 74
        Me.lblTrigPriceFO.Text = "Trig. Price"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(33, 158)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(31, 13)
        Me.Label12.TabIndex = 70
        Me.Label12.Text = "Price"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(14, 111)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(50, 13)
        Me.Label13.TabIndex = 68
        Me.Label13.Text = "Total Qty"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(23, 40)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(41, 13)
        Me.Label15.TabIndex = 64
        Me.Label15.Text = "Symbol"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(4, 135)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(60, 13)
        Me.Label16.TabIndex = 62
        Me.Label16.Text = "Order Type"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.Label17.Location = New System.Drawing.Point(8, 9)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(55, 13)
        Me.Label17.TabIndex = 61
        Me.Label17.Text = "&Exchange"
        '
        'cmbOrderTypeFO
        '
        Me.cmbOrderTypeFO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrderTypeFO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.cmbOrderTypeFO.FormattingEnabled = True
        Me.cmbOrderTypeFO.Items.AddRange(New Object() {"RL", "SL"})
        Me.cmbOrderTypeFO.Location = New System.Drawing.Point(66, 130)
        Me.cmbOrderTypeFO.Name = "cmbOrderTypeFO"
        Me.cmbOrderTypeFO.Size = New System.Drawing.Size(65, 21)
        Me.cmbOrderTypeFO.TabIndex = 9
        '
        'PanelCommodity
        '
        Me.PanelCommodity.Controls.Add(Me.rdbExchangeMCX)
        Me.PanelCommodity.Controls.Add(Me.lblvalidUpTo)
        Me.PanelCommodity.Controls.Add(Me.dtValidUpTo)
        Me.PanelCommodity.Controls.Add(Me.quavotraDisQty)
        Me.PanelCommodity.Controls.Add(Me.txtTotalQty)
        Me.PanelCommodity.Controls.Add(Me.lblDisLot)
        Me.PanelCommodity.Controls.Add(Me.nudLotSize)
        Me.PanelCommodity.Controls.Add(Me.lblTotalLot)
        Me.PanelCommodity.Controls.Add(Me.lblValidity)
        Me.PanelCommodity.Controls.Add(Me.lblTrigPrice)
        Me.PanelCommodity.Controls.Add(Me.lblPrice)
        Me.PanelCommodity.Controls.Add(Me.btnCloseMCX)
        Me.PanelCommodity.Controls.Add(Me.lblDisQty)
        Me.PanelCommodity.Controls.Add(Me.btnSubmitMCX)
        Me.PanelCommodity.Controls.Add(Me.lblTotalQty)
        Me.PanelCommodity.Controls.Add(Me.cmbValidityMCX)
        Me.PanelCommodity.Controls.Add(Me.quavotraTriggerPriceMCX)
        Me.PanelCommodity.Controls.Add(Me.cmbExpiry)
        Me.PanelCommodity.Controls.Add(Me.quavotraLimitPriceMCX)
        Me.PanelCommodity.Controls.Add(Me.lblExpirydate)
        Me.PanelCommodity.Controls.Add(Me.quavotraDisLotMCX)
        Me.PanelCommodity.Controls.Add(Me.lblSymbol)
        Me.PanelCommodity.Controls.Add(Me.quavotraSymbol)
        Me.PanelCommodity.Controls.Add(Me.cmbOrderType)
        Me.PanelCommodity.Controls.Add(Me.lblOrderType)
        Me.PanelCommodity.Controls.Add(Me.Label1)
        Me.PanelCommodity.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.PanelCommodity.Location = New System.Drawing.Point(5, 364)
        Me.PanelCommodity.Name = "PanelCommodity"
        Me.PanelCommodity.Size = New System.Drawing.Size(440, 250)
        Me.PanelCommodity.TabIndex = 2
        '
        'rdbExchangeMCX
        '
        Me.rdbExchangeMCX.AutoSize = True
        Me.rdbExchangeMCX.Checked = True
        Me.rdbExchangeMCX.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.rdbExchangeMCX.Location = New System.Drawing.Point(93, 11)
        Me.rdbExchangeMCX.Name = "rdbExchangeMCX"
        Me.rdbExchangeMCX.Size = New System.Drawing.Size(48, 17)
        Me.rdbExchangeMCX.TabIndex = 97
        Me.rdbExchangeMCX.TabStop = True
        Me.rdbExchangeMCX.Text = "&MCX"
        Me.rdbExchangeMCX.UseVisualStyleBackColor = True
        '
        'lblvalidUpTo
        '
        Me.lblvalidUpTo.AutoSize = True
        Me.lblvalidUpTo.BackColor = System.Drawing.Color.Transparent
        Me.lblvalidUpTo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblvalidUpTo.Location = New System.Drawing.Point(252, 177)
        Me.lblvalidUpTo.Name = "lblvalidUpTo"
        Me.lblvalidUpTo.Size = New System.Drawing.Size(63, 13)
        Me.lblvalidUpTo.TabIndex = 59
        Me.lblvalidUpTo.Text = "Valid Up To"
        '
        'dtValidUpTo
        '
        Me.dtValidUpTo.CustomFormat = "dd/MM/yyyy"
        Me.dtValidUpTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtValidUpTo.Location = New System.Drawing.Point(317, 173)
        Me.dtValidUpTo.Name = "dtValidUpTo"
        Me.dtValidUpTo.Size = New System.Drawing.Size(88, 20)
        Me.dtValidUpTo.TabIndex = 11
        '
        'txtTotalQty
        '
        Me.txtTotalQty.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.txtTotalQty.Location = New System.Drawing.Point(317, 76)
        Me.txtTotalQty.Name = "txtTotalQty"
        Me.txtTotalQty.Size = New System.Drawing.Size(51, 20)
        Me.txtTotalQty.TabIndex = 5
        Me.txtTotalQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblDisLot
        '
        Me.lblDisLot.AutoSize = True
        Me.lblDisLot.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblDisLot.Location = New System.Drawing.Point(272, 140)
        Me.lblDisLot.Name = "lblDisLot"
        Me.lblDisLot.Size = New System.Drawing.Size(43, 13)
        Me.lblDisLot.TabIndex = 52
        Me.lblDisLot.Text = "Dis. Lot"
        '
        'nudLotSize
        '
        Me.nudLotSize.BackColor = System.Drawing.Color.White
        Me.nudLotSize.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.nudLotSize.Location = New System.Drawing.Point(93, 72)
        Me.nudLotSize.Name = "nudLotSize"
        Me.nudLotSize.Size = New System.Drawing.Size(64, 20)
        Me.nudLotSize.TabIndex = 4
        Me.nudLotSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTotalLot
        '
        Me.lblTotalLot.AutoSize = True
        Me.lblTotalLot.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblTotalLot.Location = New System.Drawing.Point(42, 76)
        Me.lblTotalLot.Name = "lblTotalLot"
        Me.lblTotalLot.Size = New System.Drawing.Size(49, 13)
        Me.lblTotalLot.TabIndex = 49
        Me.lblTotalLot.Text = "Total &Lot"
        '
        'lblValidity
        '
        Me.lblValidity.AutoSize = True
        Me.lblValidity.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblValidity.Location = New System.Drawing.Point(51, 174)
        Me.lblValidity.Name = "lblValidity"
        Me.lblValidity.Size = New System.Drawing.Size(40, 13)
        Me.lblValidity.TabIndex = 56
        Me.lblValidity.Text = "&Validity"
        '
        'lblTrigPrice
        '
        Me.lblTrigPrice.AutoSize = True
        Me.lblTrigPrice.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblTrigPrice.Location = New System.Drawing.Point(260, 110)
        Me.lblTrigPrice.Name = "lblTrigPrice"
        Me.lblTrigPrice.Size = New System.Drawing.Size(55, 13)
        Me.lblTrigPrice.TabIndex = 55
        Me.lblTrigPrice.Text = "Trig. Price"
        '
        'lblPrice
        '
        Me.lblPrice.AutoSize = True
        Me.lblPrice.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblPrice.Location = New System.Drawing.Point(3, 110)
        Me.lblPrice.Name = "lblPrice"
        Me.lblPrice.Size = New System.Drawing.Size(31, 13)
        Me.lblPrice.TabIndex = 51
        Me.lblPrice.Text = "P&rice"
        '
        'btnCloseMCX
        '
        Me.btnCloseMCX.BackColor = System.Drawing.Color.White
        Me.btnCloseMCX.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCloseMCX.Location = New System.Drawing.Point(209, 202)
        Me.btnCloseMCX.Name = "btnCloseMCX"
        Me.btnCloseMCX.Size = New System.Drawing.Size(73, 21)
        Me.btnCloseMCX.TabIndex = 13
        Me.btnCloseMCX.Text = "&Close"
        Me.btnCloseMCX.UseVisualStyleBackColor = False
        '
        'lblDisQty
        '
        Me.lblDisQty.AutoSize = True
        Me.lblDisQty.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblDisQty.Location = New System.Drawing.Point(44, 141)
        Me.lblDisQty.Name = "lblDisQty"
        Me.lblDisQty.Size = New System.Drawing.Size(47, 13)
        Me.lblDisQty.TabIndex = 53
        Me.lblDisQty.Text = "&Dis. Qty."
        '
        'btnSubmitMCX
        '
        Me.btnSubmitMCX.BackColor = System.Drawing.Color.White
        Me.btnSubmitMCX.Location = New System.Drawing.Point(93, 202)
        Me.btnSubmitMCX.Name = "btnSubmitMCX"
        Me.btnSubmitMCX.Size = New System.Drawing.Size(75, 21)
        Me.btnSubmitMCX.TabIndex = 12
        Me.btnSubmitMCX.Text = "&Place"
        Me.btnSubmitMCX.UseVisualStyleBackColor = False
        '
        'lblTotalQty
        '
        Me.lblTotalQty.AutoSize = True
        Me.lblTotalQty.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblTotalQty.Location = New System.Drawing.Point(265, 79)
        Me.lblTotalQty.Name = "lblTotalQty"
        Me.lblTotalQty.Size = New System.Drawing.Size(50, 13)
        Me.lblTotalQty.TabIndex = 50
        Me.lblTotalQty.Text = "Total &Qty"
        '
        'cmbValidityMCX
        '
        Me.cmbValidityMCX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbValidityMCX.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.cmbValidityMCX.FormattingEnabled = True
        Me.cmbValidityMCX.Items.AddRange(New Object() {"DAY", "GTD", "GTC", "IOC", "EOS"})
        Me.cmbValidityMCX.Location = New System.Drawing.Point(93, 170)
        Me.cmbValidityMCX.Name = "cmbValidityMCX"
        Me.cmbValidityMCX.Size = New System.Drawing.Size(58, 21)
        Me.cmbValidityMCX.TabIndex = 10
        '
        'cmbExpiry
        '
        Me.cmbExpiry.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.cmbExpiry.FormattingEnabled = True
        Me.cmbExpiry.Location = New System.Drawing.Point(317, 46)
        Me.cmbExpiry.Name = "cmbExpiry"
        Me.cmbExpiry.Size = New System.Drawing.Size(98, 21)
        Me.cmbExpiry.TabIndex = 3
        '
        'lblExpirydate
        '
        Me.lblExpirydate.AutoSize = True
        Me.lblExpirydate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblExpirydate.Location = New System.Drawing.Point(254, 49)
        Me.lblExpirydate.Name = "lblExpirydate"
        Me.lblExpirydate.Size = New System.Drawing.Size(61, 13)
        Me.lblExpirydate.TabIndex = 48
        Me.lblExpirydate.Text = "E&xpiry Date"
        '
        'lblSymbol
        '
        Me.lblSymbol.AutoSize = True
        Me.lblSymbol.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblSymbol.Location = New System.Drawing.Point(50, 46)
        Me.lblSymbol.Name = "lblSymbol"
        Me.lblSymbol.Size = New System.Drawing.Size(41, 13)
        Me.lblSymbol.TabIndex = 47
        Me.lblSymbol.Text = "&Symbol"
        '
        'cmbOrderType
        '
        Me.cmbOrderType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrderType.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.cmbOrderType.FormattingEnabled = True
        Me.cmbOrderType.Items.AddRange(New Object() {"RL", "SL"})
        Me.cmbOrderType.Location = New System.Drawing.Point(317, 10)
        Me.cmbOrderType.Name = "cmbOrderType"
        Me.cmbOrderType.Size = New System.Drawing.Size(54, 21)
        Me.cmbOrderType.TabIndex = 1
        '
        'lblOrderType
        '
        Me.lblOrderType.AutoSize = True
        Me.lblOrderType.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblOrderType.Location = New System.Drawing.Point(284, 14)
        Me.lblOrderType.Name = "lblOrderType"
        Me.lblOrderType.Size = New System.Drawing.Size(31, 13)
        Me.lblOrderType.TabIndex = 46
        Me.lblOrderType.Text = "&Type"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(36, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 45
        Me.Label1.Text = "&Exchange"
        '
        'PanelMF
        '
        Me.PanelMF.BackColor = System.Drawing.Color.Transparent
        Me.PanelMF.Controls.Add(Me.rdbMF_BSE)
        Me.PanelMF.Controls.Add(Me.rdbMF_NSE)
        Me.PanelMF.Controls.Add(Me.nudValueLimit)
        Me.PanelMF.Controls.Add(Me.nudUnit)
        Me.PanelMF.Controls.Add(Me.Label2)
        Me.PanelMF.Controls.Add(Me.Quavotra1)
        Me.PanelMF.Controls.Add(Me.lblFolioNumber)
        Me.PanelMF.Controls.Add(Me.Label3)
        Me.PanelMF.Controls.Add(Me.lblUnitMF)
        Me.PanelMF.Controls.Add(Me.lblValueLimit)
        Me.PanelMF.Controls.Add(Me.quavotraFolioNumber)
        Me.PanelMF.Controls.Add(Me.NAV)
        Me.PanelMF.Controls.Add(Me.cmbNAVDate)
        Me.PanelMF.Controls.Add(Me.lblNAVdate)
        Me.PanelMF.Controls.Add(Me.Label5)
        Me.PanelMF.Controls.Add(Me.SymbolMF)
        Me.PanelMF.Controls.Add(Me.SeriesMF)
        Me.PanelMF.Controls.Add(Me.lblSeries)
        Me.PanelMF.Controls.Add(Me.cmbPur_Type)
        Me.PanelMF.Controls.Add(Me.lblPurchase)
        Me.PanelMF.Controls.Add(Me.Label7)
        Me.PanelMF.Controls.Add(Me.btnCloseMF)
        Me.PanelMF.Controls.Add(Me.btnPlaceMF)
        Me.PanelMF.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.PanelMF.Location = New System.Drawing.Point(736, 364)
        Me.PanelMF.Name = "PanelMF"
        Me.PanelMF.Size = New System.Drawing.Size(440, 250)
        Me.PanelMF.TabIndex = 3
        '
        'rdbMF_BSE
        '
        Me.rdbMF_BSE.AutoSize = True
        Me.rdbMF_BSE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.rdbMF_BSE.Location = New System.Drawing.Point(127, 18)
        Me.rdbMF_BSE.Name = "rdbMF_BSE"
        Me.rdbMF_BSE.Size = New System.Drawing.Size(46, 17)
        Me.rdbMF_BSE.TabIndex = 1
        Me.rdbMF_BSE.TabStop = True
        Me.rdbMF_BSE.Text = "&BSE"
        Me.rdbMF_BSE.UseVisualStyleBackColor = True
        '
        'rdbMF_NSE
        '
        Me.rdbMF_NSE.AutoSize = True
        Me.rdbMF_NSE.Checked = True
        Me.rdbMF_NSE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.rdbMF_NSE.Location = New System.Drawing.Point(75, 18)
        Me.rdbMF_NSE.Name = "rdbMF_NSE"
        Me.rdbMF_NSE.Size = New System.Drawing.Size(47, 17)
        Me.rdbMF_NSE.TabIndex = 0
        Me.rdbMF_NSE.TabStop = True
        Me.rdbMF_NSE.Text = "&NSE"
        Me.rdbMF_NSE.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(335, 210)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 13)
        Me.Label2.TabIndex = 66
        Me.Label2.Text = "ALIAS Code"
        Me.Label2.Visible = False
        '
        'lblFolioNumber
        '
        Me.lblFolioNumber.AutoSize = True
        Me.lblFolioNumber.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblFolioNumber.Location = New System.Drawing.Point(5, 165)
        Me.lblFolioNumber.Name = "lblFolioNumber"
        Me.lblFolioNumber.Size = New System.Drawing.Size(69, 13)
        Me.lblFolioNumber.TabIndex = 69
        Me.lblFolioNumber.Text = "&Folio Number"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(297, 86)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 13)
        Me.Label3.TabIndex = 65
        Me.Label3.Text = "NAV"
        '
        'lblUnitMF
        '
        Me.lblUnitMF.AutoSize = True
        Me.lblUnitMF.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblUnitMF.Location = New System.Drawing.Point(266, 165)
        Me.lblUnitMF.Name = "lblUnitMF"
        Me.lblUnitMF.Size = New System.Drawing.Size(58, 13)
        Me.lblUnitMF.TabIndex = 64
        Me.lblUnitMF.Text = "Total &Units"
        '
        'lblValueLimit
        '
        Me.lblValueLimit.AutoSize = True
        Me.lblValueLimit.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblValueLimit.Location = New System.Drawing.Point(39, 128)
        Me.lblValueLimit.Name = "lblValueLimit"
        Me.lblValueLimit.Size = New System.Drawing.Size(34, 13)
        Me.lblValueLimit.TabIndex = 63
        Me.lblValueLimit.Text = "&Value"
        '
        'cmbNAVDate
        '
        Me.cmbNAVDate.BackColor = System.Drawing.Color.White
        Me.cmbNAVDate.Enabled = False
        Me.cmbNAVDate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.cmbNAVDate.FormattingEnabled = True
        Me.cmbNAVDate.Location = New System.Drawing.Point(75, 86)
        Me.cmbNAVDate.Name = "cmbNAVDate"
        Me.cmbNAVDate.Size = New System.Drawing.Size(98, 21)
        Me.cmbNAVDate.TabIndex = 5
        '
        'lblNAVdate
        '
        Me.lblNAVdate.AutoSize = True
        Me.lblNAVdate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblNAVdate.Location = New System.Drawing.Point(17, 90)
        Me.lblNAVdate.Name = "lblNAVdate"
        Me.lblNAVdate.Size = New System.Drawing.Size(55, 13)
        Me.lblNAVdate.TabIndex = 58
        Me.lblNAVdate.Text = "NAV Date"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(31, 55)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 13)
        Me.Label5.TabIndex = 56
        Me.Label5.Text = "&Symbol"
        '
        'lblSeries
        '
        Me.lblSeries.AutoSize = True
        Me.lblSeries.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblSeries.Location = New System.Drawing.Point(289, 54)
        Me.lblSeries.Name = "lblSeries"
        Me.lblSeries.Size = New System.Drawing.Size(36, 13)
        Me.lblSeries.TabIndex = 53
        Me.lblSeries.Text = "&Series"
        '
        'cmbPur_Type
        '
        Me.cmbPur_Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPur_Type.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.cmbPur_Type.FormattingEnabled = True
        Me.cmbPur_Type.Items.AddRange(New Object() {"Fresh", "Additional"})
        Me.cmbPur_Type.Location = New System.Drawing.Point(327, 17)
        Me.cmbPur_Type.Name = "cmbPur_Type"
        Me.cmbPur_Type.Size = New System.Drawing.Size(81, 21)
        Me.cmbPur_Type.TabIndex = 2
        '
        'lblPurchase
        '
        Me.lblPurchase.AutoSize = True
        Me.lblPurchase.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblPurchase.Location = New System.Drawing.Point(245, 21)
        Me.lblPurchase.Name = "lblPurchase"
        Me.lblPurchase.Size = New System.Drawing.Size(79, 13)
        Me.lblPurchase.TabIndex = 50
        Me.lblPurchase.Text = "&Purchase Type"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(15, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(55, 13)
        Me.Label7.TabIndex = 47
        Me.Label7.Text = "&Exchange"
        '
        'btnCloseMF
        '
        Me.btnCloseMF.BackColor = System.Drawing.Color.White
        Me.btnCloseMF.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.btnCloseMF.Location = New System.Drawing.Point(180, 201)
        Me.btnCloseMF.Name = "btnCloseMF"
        Me.btnCloseMF.Size = New System.Drawing.Size(75, 23)
        Me.btnCloseMF.TabIndex = 11
        Me.btnCloseMF.Text = "Close"
        Me.btnCloseMF.UseVisualStyleBackColor = False
        '
        'btnPlaceMF
        '
        Me.btnPlaceMF.BackColor = System.Drawing.Color.White
        Me.btnPlaceMF.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.btnPlaceMF.Location = New System.Drawing.Point(76, 202)
        Me.btnPlaceMF.Name = "btnPlaceMF"
        Me.btnPlaceMF.Size = New System.Drawing.Size(75, 23)
        Me.btnPlaceMF.TabIndex = 10
        Me.btnPlaceMF.Text = "Place"
        Me.btnPlaceMF.UseVisualStyleBackColor = False
        '
        'GBoxExch
        '
        Me.GBoxExch.BackColor = System.Drawing.Color.Transparent
        Me.GBoxExch.Controls.Add(Me.txtClientCode)
        Me.GBoxExch.Controls.Add(Me.lblClientCodeEQ)
        Me.GBoxExch.Controls.Add(Me.cmbBuySell)
        Me.GBoxExch.Controls.Add(Me.lblGExch)
        Me.GBoxExch.Controls.Add(Me.ExchType)
        Me.GBoxExch.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.GBoxExch.Location = New System.Drawing.Point(5, 0)
        Me.GBoxExch.Name = "GBoxExch"
        Me.GBoxExch.Size = New System.Drawing.Size(431, 53)
        Me.GBoxExch.TabIndex = 63
        Me.GBoxExch.TabStop = False
        '
        'lblClientCodeEQ
        '
        Me.lblClientCodeEQ.AutoSize = True
        Me.lblClientCodeEQ.BackColor = System.Drawing.Color.Transparent
        Me.lblClientCodeEQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblClientCodeEQ.Location = New System.Drawing.Point(246, 22)
        Me.lblClientCodeEQ.Name = "lblClientCodeEQ"
        Me.lblClientCodeEQ.Size = New System.Drawing.Size(61, 13)
        Me.lblClientCodeEQ.TabIndex = 98
        Me.lblClientCodeEQ.Text = "&Client Code"
        '
        'cmbBuySell
        '
        Me.cmbBuySell.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBuySell.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbBuySell.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBuySell.ForeColor = System.Drawing.Color.Black
        Me.cmbBuySell.FormattingEnabled = True
        Me.cmbBuySell.Items.AddRange(New Object() {"Buy", "Sell"})
        Me.cmbBuySell.Location = New System.Drawing.Point(4, 13)
        Me.cmbBuySell.Name = "cmbBuySell"
        Me.cmbBuySell.Size = New System.Drawing.Size(71, 30)
        Me.cmbBuySell.TabIndex = 0
        '
        'lblGExch
        '
        Me.lblGExch.AutoSize = True
        Me.lblGExch.BackColor = System.Drawing.Color.Transparent
        Me.lblGExch.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblGExch.Location = New System.Drawing.Point(82, 23)
        Me.lblGExch.Name = "lblGExch"
        Me.lblGExch.Size = New System.Drawing.Size(31, 13)
        Me.lblGExch.TabIndex = 64
        Me.lblGExch.Text = "&Type"
        '
        'ExchType
        '
        Me.ExchType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ExchType.FormattingEnabled = True
        Me.ExchType.Items.AddRange(New Object() {"EQUITY", "Futures", "Options", "Commodity", "Currency", "Mutual Fund"})
        Me.ExchType.Location = New System.Drawing.Point(114, 19)
        Me.ExchType.Name = "ExchType"
        Me.ExchType.Size = New System.Drawing.Size(131, 21)
        Me.ExchType.TabIndex = 1
        '
        'PanelMarketDepth
        '
        Me.PanelMarketDepth.BackColor = System.Drawing.Color.Transparent
        Me.PanelMarketDepth.Controls.Add(Me.lblLTR)
        Me.PanelMarketDepth.Controls.Add(Me.MarketDepthControl1)
        Me.PanelMarketDepth.Controls.Add(Me.lblFullName)
        Me.PanelMarketDepth.Controls.Add(Me.lblPercentage)
        Me.PanelMarketDepth.Controls.Add(Me.lblLastRate)
        Me.PanelMarketDepth.Controls.Add(Me.GbxLineSplit)
        Me.PanelMarketDepth.Location = New System.Drawing.Point(446, 7)
        Me.PanelMarketDepth.Name = "PanelMarketDepth"
        Me.PanelMarketDepth.Size = New System.Drawing.Size(350, 308)
        Me.PanelMarketDepth.TabIndex = 66
        Me.PanelMarketDepth.Visible = False
        '
        'lblLTR
        '
        Me.lblLTR.AutoSize = True
        Me.lblLTR.BackColor = System.Drawing.Color.Transparent
        Me.lblLTR.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLTR.Location = New System.Drawing.Point(24, 99)
        Me.lblLTR.Name = "lblLTR"
        Me.lblLTR.Size = New System.Drawing.Size(152, 15)
        Me.lblLTR.TabIndex = 3
        Me.lblLTR.Text = "Last Rate: 00@Rs. 000.00"
        '
        'lblFullName
        '
        Me.lblFullName.AutoSize = True
        Me.lblFullName.BackColor = System.Drawing.Color.Transparent
        Me.lblFullName.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblFullName.Location = New System.Drawing.Point(24, 74)
        Me.lblFullName.Name = "lblFullName"
        Me.lblFullName.Size = New System.Drawing.Size(10, 15)
        Me.lblFullName.TabIndex = 2
        Me.lblFullName.Text = "."
        '
        'lblPercentage
        '
        Me.lblPercentage.AutoSize = True
        Me.lblPercentage.BackColor = System.Drawing.Color.Transparent
        Me.lblPercentage.Font = New System.Drawing.Font("Arial", 23.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPercentage.ForeColor = System.Drawing.Color.Green
        Me.lblPercentage.Location = New System.Drawing.Point(20, 40)
        Me.lblPercentage.Name = "lblPercentage"
        Me.lblPercentage.Size = New System.Drawing.Size(160, 29)
        Me.lblPercentage.TabIndex = 1
        Me.lblPercentage.Text = "+0.00 (0.00%)"
        '
        'lblLastRate
        '
        Me.lblLastRate.AutoSize = True
        Me.lblLastRate.BackColor = System.Drawing.Color.Transparent
        Me.lblLastRate.Font = New System.Drawing.Font("Arial", 33.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblLastRate.Location = New System.Drawing.Point(20, 4)
        Me.lblLastRate.Name = "lblLastRate"
        Me.lblLastRate.Size = New System.Drawing.Size(121, 40)
        Me.lblLastRate.TabIndex = 0
        Me.lblLastRate.Text = "000.00"
        '
        'GbxLineSplit
        '
        Me.GbxLineSplit.Dock = System.Windows.Forms.DockStyle.Left
        Me.GbxLineSplit.Location = New System.Drawing.Point(0, 0)
        Me.GbxLineSplit.Name = "GbxLineSplit"
        Me.GbxLineSplit.Size = New System.Drawing.Size(2, 308)
        Me.GbxLineSplit.TabIndex = 1
        Me.GbxLineSplit.TabStop = False
        '
        'lblNoScrip
        '
        Me.lblNoScrip.AutoSize = True
        Me.lblNoScrip.BackColor = System.Drawing.Color.Transparent
        Me.lblNoScrip.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoScrip.Location = New System.Drawing.Point(515, 134)
        Me.lblNoScrip.Name = "lblNoScrip"
        Me.lblNoScrip.Size = New System.Drawing.Size(188, 24)
        Me.lblNoScrip.TabIndex = 68
        Me.lblNoScrip.Text = "No Scrip Selected"
        Me.lblNoScrip.Visible = False
        '
        'nudValueLimit
        '
        Me.nudValueLimit.AllowNegative = False
        Me.nudValueLimit.AllowSpaces = False
        Me.nudValueLimit.AllowSplChars = False
        Me.nudValueLimit.CaseType = Mutual_Fund.QUAVOTRA.eCase.Mixed
        Me.nudValueLimit.DataType = Mutual_Fund.QUAVOTRA.MyStringType.Numeric
        Me.nudValueLimit.DecimalPlaces = CType(0, Short)
        Me.nudValueLimit.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.nudValueLimit.Location = New System.Drawing.Point(75, 124)
        Me.nudValueLimit.Name = "nudValueLimit"
        Me.nudValueLimit.Required = False
        Me.nudValueLimit.Size = New System.Drawing.Size(98, 20)
        Me.nudValueLimit.TabIndex = 7
        Me.nudValueLimit.TabOnReturnKey = True
        Me.nudValueLimit.Text = "0"
        '
        'nudUnit
        '
        Me.nudUnit.AllowNegative = False
        Me.nudUnit.AllowSpaces = False
        Me.nudUnit.AllowSplChars = False
        Me.nudUnit.CaseType = Mutual_Fund.QUAVOTRA.eCase.Mixed
        Me.nudUnit.DataType = Mutual_Fund.QUAVOTRA.MyStringType.Numeric
        Me.nudUnit.DecimalPlaces = CType(0, Short)
        Me.nudUnit.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.nudUnit.Location = New System.Drawing.Point(328, 161)
        Me.nudUnit.Name = "nudUnit"
        Me.nudUnit.Required = False
        Me.nudUnit.Size = New System.Drawing.Size(81, 20)
        Me.nudUnit.TabIndex = 9
        Me.nudUnit.TabOnReturnKey = True
        Me.nudUnit.Text = "0"
        '
        'Quavotra1
        '
        Me.Quavotra1.AllowNegative = False
        Me.Quavotra1.AllowSpaces = False
        Me.Quavotra1.AllowSplChars = False
        Me.Quavotra1.CaseType = Mutual_Fund.QUAVOTRA.eCase.UPPER
        Me.Quavotra1.DataType = Mutual_Fund.QUAVOTRA.MyStringType.Alphanumeric
        Me.Quavotra1.DecimalPlaces = CType(0, Short)
        Me.Quavotra1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.Quavotra1.Location = New System.Drawing.Point(338, 226)
        Me.Quavotra1.MaxLength = 15
        Me.Quavotra1.Name = "Quavotra1"
        Me.Quavotra1.Required = False
        Me.Quavotra1.Size = New System.Drawing.Size(91, 20)
        Me.Quavotra1.TabIndex = 67
        Me.Quavotra1.TabOnReturnKey = True
        Me.Quavotra1.Visible = False
        '
        'quavotraFolioNumber
        '
        Me.quavotraFolioNumber.AllowNegative = False
        Me.quavotraFolioNumber.AllowSpaces = False
        Me.quavotraFolioNumber.AllowSplChars = False
        Me.quavotraFolioNumber.CaseType = Mutual_Fund.QUAVOTRA.eCase.Mixed
        Me.quavotraFolioNumber.DataType = Mutual_Fund.QUAVOTRA.MyStringType.Alphanumeric
        Me.quavotraFolioNumber.DecimalPlaces = CType(0, Short)
        Me.quavotraFolioNumber.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.quavotraFolioNumber.Location = New System.Drawing.Point(76, 161)
        Me.quavotraFolioNumber.Name = "quavotraFolioNumber"
        Me.quavotraFolioNumber.Required = False
        Me.quavotraFolioNumber.Size = New System.Drawing.Size(147, 20)
        Me.quavotraFolioNumber.TabIndex = 8
        Me.quavotraFolioNumber.TabOnReturnKey = True
        Me.quavotraFolioNumber.Text = "0"
        '
        'NAV
        '
        Me.NAV.AllowNegative = False
        Me.NAV.AllowSpaces = False
        Me.NAV.AllowSplChars = False
        Me.NAV.CaseType = Mutual_Fund.QUAVOTRA.eCase.Mixed
        Me.NAV.DataType = Mutual_Fund.QUAVOTRA.MyStringType.Numeric
        Me.NAV.DecimalPlaces = CType(2, Short)
        Me.NAV.Enabled = False
        Me.NAV.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.NAV.Location = New System.Drawing.Point(328, 83)
        Me.NAV.Name = "NAV"
        Me.NAV.Required = False
        Me.NAV.Size = New System.Drawing.Size(81, 20)
        Me.NAV.TabIndex = 6
        Me.NAV.TabOnReturnKey = True
        Me.NAV.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SymbolMF
        '
        Me.SymbolMF.AllowNegative = False
        Me.SymbolMF.AllowSpaces = False
        Me.SymbolMF.AllowSplChars = False
        Me.SymbolMF.BackColor = System.Drawing.Color.White
        Me.SymbolMF.CaseType = Mutual_Fund.QUAVOTRA.eCase.Mixed
        Me.SymbolMF.DataType = Mutual_Fund.QUAVOTRA.MyStringType.None
        Me.SymbolMF.DecimalPlaces = CType(0, Short)
        Me.SymbolMF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SymbolMF.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.SymbolMF.Location = New System.Drawing.Point(74, 51)
        Me.SymbolMF.Name = "SymbolMF"
        Me.SymbolMF.Required = False
        Me.SymbolMF.Size = New System.Drawing.Size(209, 22)
        Me.SymbolMF.TabIndex = 3
        Me.SymbolMF.TabOnReturnKey = True
        '
        'SeriesMF
        '
        Me.SeriesMF.AllowNegative = False
        Me.SeriesMF.AllowSpaces = False
        Me.SeriesMF.AllowSplChars = False
        Me.SeriesMF.BackColor = System.Drawing.Color.White
        Me.SeriesMF.CaseType = Mutual_Fund.QUAVOTRA.eCase.Mixed
        Me.SeriesMF.DataType = Mutual_Fund.QUAVOTRA.MyStringType.None
        Me.SeriesMF.DecimalPlaces = CType(0, Short)
        Me.SeriesMF.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.SeriesMF.Location = New System.Drawing.Point(327, 51)
        Me.SeriesMF.Name = "SeriesMF"
        Me.SeriesMF.Required = False
        Me.SeriesMF.Size = New System.Drawing.Size(81, 20)
        Me.SeriesMF.TabIndex = 4
        Me.SeriesMF.TabOnReturnKey = True
        '
        'quavotraSymbolFO
        '
        Me.quavotraSymbolFO.AllowNegative = False
        Me.quavotraSymbolFO.AllowSpaces = False
        Me.quavotraSymbolFO.AllowSplChars = False
        Me.quavotraSymbolFO.BackColor = System.Drawing.Color.White
        Me.quavotraSymbolFO.CaseType = Client.QUAVOTRA.eCase.UPPER
        Me.quavotraSymbolFO.DataType = Client.QUAVOTRA.MyStringType.None
        Me.quavotraSymbolFO.DecimalPlaces = CType(0, Short)
        Me.quavotraSymbolFO.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.quavotraSymbolFO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.quavotraSymbolFO.Location = New System.Drawing.Point(66, 33)
        Me.quavotraSymbolFO.Name = "quavotraSymbolFO"
        Me.quavotraSymbolFO.Required = False
        Me.quavotraSymbolFO.Size = New System.Drawing.Size(242, 22)
        Me.quavotraSymbolFO.TabIndex = 2
        Me.quavotraSymbolFO.TabOnReturnKey = True
        '
        'quavotraDisQtyFO
        '
        Me.quavotraDisQtyFO.AllowNegative = False
        Me.quavotraDisQtyFO.AllowSpaces = False
        Me.quavotraDisQtyFO.AllowSplChars = False
        Me.quavotraDisQtyFO.CaseType = Client.QUAVOTRA.eCase.Mixed
        Me.quavotraDisQtyFO.DataType = Client.QUAVOTRA.MyStringType.Numeric
        Me.quavotraDisQtyFO.DecimalPlaces = CType(0, Short)
        Me.quavotraDisQtyFO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.quavotraDisQtyFO.Location = New System.Drawing.Point(348, 105)
        Me.quavotraDisQtyFO.MaxLength = 6
        Me.quavotraDisQtyFO.Name = "quavotraDisQtyFO"
        Me.quavotraDisQtyFO.Required = False
        Me.quavotraDisQtyFO.Size = New System.Drawing.Size(89, 20)
        Me.quavotraDisQtyFO.TabIndex = 8
        Me.quavotraDisQtyFO.TabOnReturnKey = True
        Me.quavotraDisQtyFO.Text = "0"
        Me.quavotraDisQtyFO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'quavotraTriggerPriceFO
        '
        Me.quavotraTriggerPriceFO.AllowNegative = False
        Me.quavotraTriggerPriceFO.AllowSpaces = False
        Me.quavotraTriggerPriceFO.AllowSplChars = False
        Me.quavotraTriggerPriceFO.CaseType = Client.QUAVOTRA.eCase.Mixed
        Me.quavotraTriggerPriceFO.DataType = Client.QUAVOTRA.MyStringType.Numeric
        Me.quavotraTriggerPriceFO.DecimalPlaces = CType(2, Short)
        Me.quavotraTriggerPriceFO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.quavotraTriggerPriceFO.Location = New System.Drawing.Point(347, 152)
        Me.quavotraTriggerPriceFO.MaxLength = 8
        Me.quavotraTriggerPriceFO.Name = "quavotraTriggerPriceFO"
        Me.quavotraTriggerPriceFO.Required = False
        Me.quavotraTriggerPriceFO.Size = New System.Drawing.Size(90, 20)
        Me.quavotraTriggerPriceFO.TabIndex = 11
        Me.quavotraTriggerPriceFO.TabOnReturnKey = True
        Me.quavotraTriggerPriceFO.Text = "0.00"
        Me.quavotraTriggerPriceFO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'quavotraLimitPriceFO
        '
        Me.quavotraLimitPriceFO.AllowNegative = False
        Me.quavotraLimitPriceFO.AllowSpaces = False
        Me.quavotraLimitPriceFO.AllowSplChars = False
        Me.quavotraLimitPriceFO.CaseType = Client.QUAVOTRA.eCase.Mixed
        Me.quavotraLimitPriceFO.DataType = Client.QUAVOTRA.MyStringType.Numeric
        Me.quavotraLimitPriceFO.DecimalPlaces = CType(2, Short)
        Me.quavotraLimitPriceFO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.quavotraLimitPriceFO.Location = New System.Drawing.Point(66, 154)
        Me.quavotraLimitPriceFO.MaxLength = 8
        Me.quavotraLimitPriceFO.Name = "quavotraLimitPriceFO"
        Me.quavotraLimitPriceFO.Required = False
        Me.quavotraLimitPriceFO.Size = New System.Drawing.Size(65, 20)
        Me.quavotraLimitPriceFO.TabIndex = 10
        Me.quavotraLimitPriceFO.TabOnReturnKey = True
        Me.quavotraLimitPriceFO.Text = "0.00"
        Me.quavotraLimitPriceFO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MarketDepthControl1
        '
        Me.MarketDepthControl1.BackColor = System.Drawing.Color.White
        Me.MarketDepthControl1.Exchange = Nothing
        Me.MarketDepthControl1.ExchType = Nothing
        Me.MarketDepthControl1.FontSize = 10
        Me.MarketDepthControl1.Location = New System.Drawing.Point(12, 121)
        Me.MarketDepthControl1.Name = "MarketDepthControl1"
        Me.MarketDepthControl1.Size = New System.Drawing.Size(325, 160)
        Me.MarketDepthControl1.Symbol = Nothing
        Me.MarketDepthControl1.TabIndex = 4
        Me.MarketDepthControl1.TokenNo = Nothing
        '
        'txtClientCode
        '
        Me.txtClientCode.AllowNegative = False
        Me.txtClientCode.AllowSpaces = False
        Me.txtClientCode.AllowSplChars = False
        Me.txtClientCode.CaseType = Client.QUAVOTRA.eCase.UPPER
        Me.txtClientCode.DataType = Client.QUAVOTRA.MyStringType.None
        Me.txtClientCode.DecimalPlaces = CType(0, Short)
        Me.txtClientCode.Location = New System.Drawing.Point(309, 19)
        Me.txtClientCode.Name = "txtClientCode"
        Me.txtClientCode.Required = False
        Me.txtClientCode.Size = New System.Drawing.Size(111, 20)
        Me.txtClientCode.TabIndex = 2
        Me.txtClientCode.TabOnReturnKey = True
        '
        'quavotraAliasCode
        '
        Me.quavotraAliasCode.AllowNegative = False
        Me.quavotraAliasCode.AllowSpaces = False
        Me.quavotraAliasCode.AllowSplChars = False
        Me.quavotraAliasCode.CaseType = Client.QUAVOTRA.eCase.Mixed
        Me.quavotraAliasCode.DataType = Client.QUAVOTRA.MyStringType.None
        Me.quavotraAliasCode.DecimalPlaces = CType(0, Short)
        Me.quavotraAliasCode.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.quavotraAliasCode.Location = New System.Drawing.Point(296, 10)
        Me.quavotraAliasCode.Name = "quavotraAliasCode"
        Me.quavotraAliasCode.Required = False
        Me.quavotraAliasCode.Size = New System.Drawing.Size(76, 20)
        Me.quavotraAliasCode.TabIndex = 3
        Me.quavotraAliasCode.TabOnReturnKey = True
        Me.quavotraAliasCode.Visible = False
        '
        'txtDisQtyEQ
        '
        Me.txtDisQtyEQ.AllowNegative = False
        Me.txtDisQtyEQ.AllowSpaces = False
        Me.txtDisQtyEQ.AllowSplChars = False
        Me.txtDisQtyEQ.CaseType = Client.QUAVOTRA.eCase.Mixed
        Me.txtDisQtyEQ.DataType = Client.QUAVOTRA.MyStringType.Numeric
        Me.txtDisQtyEQ.DecimalPlaces = CType(0, Short)
        Me.txtDisQtyEQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.txtDisQtyEQ.Location = New System.Drawing.Point(296, 91)
        Me.txtDisQtyEQ.MaxLength = 6
        Me.txtDisQtyEQ.Name = "txtDisQtyEQ"
        Me.txtDisQtyEQ.Required = False
        Me.txtDisQtyEQ.Size = New System.Drawing.Size(76, 20)
        Me.txtDisQtyEQ.TabIndex = 9
        Me.txtDisQtyEQ.TabOnReturnKey = True
        Me.txtDisQtyEQ.Text = "0"
        Me.txtDisQtyEQ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotQtyEQ
        '
        Me.txtTotQtyEQ.AllowNegative = False
        Me.txtTotQtyEQ.AllowSpaces = False
        Me.txtTotQtyEQ.AllowSplChars = False
        Me.txtTotQtyEQ.CaseType = Client.QUAVOTRA.eCase.Mixed
        Me.txtTotQtyEQ.DataType = Client.QUAVOTRA.MyStringType.Numeric
        Me.txtTotQtyEQ.DecimalPlaces = CType(0, Short)
        Me.txtTotQtyEQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.txtTotQtyEQ.Location = New System.Drawing.Point(66, 91)
        Me.txtTotQtyEQ.MaxLength = 6
        Me.txtTotQtyEQ.Name = "txtTotQtyEQ"
        Me.txtTotQtyEQ.Required = False
        Me.txtTotQtyEQ.Size = New System.Drawing.Size(65, 20)
        Me.txtTotQtyEQ.TabIndex = 8
        Me.txtTotQtyEQ.TabOnReturnKey = True
        Me.txtTotQtyEQ.Text = "0"
        Me.txtTotQtyEQ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'quavotraCodeEQ
        '
        Me.quavotraCodeEQ.AllowNegative = False
        Me.quavotraCodeEQ.AllowSpaces = False
        Me.quavotraCodeEQ.AllowSplChars = False
        Me.quavotraCodeEQ.CaseType = Client.QUAVOTRA.eCase.Mixed
        Me.quavotraCodeEQ.DataType = Client.QUAVOTRA.MyStringType.None
        Me.quavotraCodeEQ.DecimalPlaces = CType(0, Short)
        Me.quavotraCodeEQ.Enabled = False
        Me.quavotraCodeEQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.quavotraCodeEQ.Location = New System.Drawing.Point(296, 36)
        Me.quavotraCodeEQ.Name = "quavotraCodeEQ"
        Me.quavotraCodeEQ.Required = False
        Me.quavotraCodeEQ.Size = New System.Drawing.Size(76, 20)
        Me.quavotraCodeEQ.TabIndex = 5
        Me.quavotraCodeEQ.TabOnReturnKey = True
        '
        'quavotraSymbolEQ
        '
        Me.quavotraSymbolEQ.AllowNegative = False
        Me.quavotraSymbolEQ.AllowSpaces = False
        Me.quavotraSymbolEQ.AllowSplChars = False
        Me.quavotraSymbolEQ.CaseType = Client.QUAVOTRA.eCase.UPPER
        Me.quavotraSymbolEQ.DataType = Client.QUAVOTRA.MyStringType.None
        Me.quavotraSymbolEQ.DecimalPlaces = CType(0, Short)
        Me.quavotraSymbolEQ.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.quavotraSymbolEQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.quavotraSymbolEQ.Location = New System.Drawing.Point(66, 36)
        Me.quavotraSymbolEQ.Name = "quavotraSymbolEQ"
        Me.quavotraSymbolEQ.Required = False
        Me.quavotraSymbolEQ.Size = New System.Drawing.Size(148, 22)
        Me.quavotraSymbolEQ.TabIndex = 4
        Me.quavotraSymbolEQ.TabOnReturnKey = True
        '
        'txtTrigPriceEQ
        '
        Me.txtTrigPriceEQ.AllowNegative = False
        Me.txtTrigPriceEQ.AllowSpaces = False
        Me.txtTrigPriceEQ.AllowSplChars = False
        Me.txtTrigPriceEQ.CaseType = Client.QUAVOTRA.eCase.Mixed
        Me.txtTrigPriceEQ.DataType = Client.QUAVOTRA.MyStringType.Numeric
        Me.txtTrigPriceEQ.DecimalPlaces = CType(2, Short)
        Me.txtTrigPriceEQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.txtTrigPriceEQ.Location = New System.Drawing.Point(296, 147)
        Me.txtTrigPriceEQ.MaxLength = 8
        Me.txtTrigPriceEQ.Name = "txtTrigPriceEQ"
        Me.txtTrigPriceEQ.Required = False
        Me.txtTrigPriceEQ.Size = New System.Drawing.Size(76, 20)
        Me.txtTrigPriceEQ.TabIndex = 12
        Me.txtTrigPriceEQ.TabOnReturnKey = True
        Me.txtTrigPriceEQ.Text = "0.00"
        Me.txtTrigPriceEQ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPriceEQ
        '
        Me.txtPriceEQ.AllowNegative = False
        Me.txtPriceEQ.AllowSpaces = False
        Me.txtPriceEQ.AllowSplChars = False
        Me.txtPriceEQ.CaseType = Client.QUAVOTRA.eCase.Mixed
        Me.txtPriceEQ.DataType = Client.QUAVOTRA.MyStringType.Numeric
        Me.txtPriceEQ.DecimalPlaces = CType(2, Short)
        Me.txtPriceEQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.txtPriceEQ.Location = New System.Drawing.Point(66, 147)
        Me.txtPriceEQ.MaxLength = 8
        Me.txtPriceEQ.Name = "txtPriceEQ"
        Me.txtPriceEQ.Required = False
        Me.txtPriceEQ.Size = New System.Drawing.Size(65, 20)
        Me.txtPriceEQ.TabIndex = 11
        Me.txtPriceEQ.TabOnReturnKey = True
        Me.txtPriceEQ.Text = "0.00"
        Me.txtPriceEQ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'quavotraDisQty
        '
        Me.quavotraDisQty.AllowNegative = False
        Me.quavotraDisQty.AllowSpaces = False
        Me.quavotraDisQty.AllowSplChars = False
        Me.quavotraDisQty.CaseType = Client.QUAVOTRA.eCase.Mixed
        Me.quavotraDisQty.DataType = Client.QUAVOTRA.MyStringType.None
        Me.quavotraDisQty.DecimalPlaces = CType(0, Short)
        Me.quavotraDisQty.Enabled = False
        Me.quavotraDisQty.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.quavotraDisQty.Location = New System.Drawing.Point(93, 137)
        Me.quavotraDisQty.Name = "quavotraDisQty"
        Me.quavotraDisQty.Required = False
        Me.quavotraDisQty.Size = New System.Drawing.Size(60, 20)
        Me.quavotraDisQty.TabIndex = 8
        Me.quavotraDisQty.TabOnReturnKey = True
        Me.quavotraDisQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'quavotraTriggerPriceMCX
        '
        Me.quavotraTriggerPriceMCX.AllowNegative = False
        Me.quavotraTriggerPriceMCX.AllowSpaces = False
        Me.quavotraTriggerPriceMCX.AllowSplChars = False
        Me.quavotraTriggerPriceMCX.CaseType = Client.QUAVOTRA.eCase.Mixed
        Me.quavotraTriggerPriceMCX.DataType = Client.QUAVOTRA.MyStringType.Numeric
        Me.quavotraTriggerPriceMCX.DecimalPlaces = CType(2, Short)
        Me.quavotraTriggerPriceMCX.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.quavotraTriggerPriceMCX.Location = New System.Drawing.Point(317, 106)
        Me.quavotraTriggerPriceMCX.Name = "quavotraTriggerPriceMCX"
        Me.quavotraTriggerPriceMCX.Required = False
        Me.quavotraTriggerPriceMCX.Size = New System.Drawing.Size(68, 20)
        Me.quavotraTriggerPriceMCX.TabIndex = 7
        Me.quavotraTriggerPriceMCX.TabOnReturnKey = True
        Me.quavotraTriggerPriceMCX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'quavotraLimitPriceMCX
        '
        Me.quavotraLimitPriceMCX.AllowNegative = False
        Me.quavotraLimitPriceMCX.AllowSpaces = False
        Me.quavotraLimitPriceMCX.AllowSplChars = False
        Me.quavotraLimitPriceMCX.CaseType = Client.QUAVOTRA.eCase.Mixed
        Me.quavotraLimitPriceMCX.DataType = Client.QUAVOTRA.MyStringType.Numeric
        Me.quavotraLimitPriceMCX.DecimalPlaces = CType(2, Short)
        Me.quavotraLimitPriceMCX.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.quavotraLimitPriceMCX.Location = New System.Drawing.Point(93, 106)
        Me.quavotraLimitPriceMCX.Name = "quavotraLimitPriceMCX"
        Me.quavotraLimitPriceMCX.Required = False
        Me.quavotraLimitPriceMCX.Size = New System.Drawing.Size(73, 20)
        Me.quavotraLimitPriceMCX.TabIndex = 6
        Me.quavotraLimitPriceMCX.TabOnReturnKey = True
        Me.quavotraLimitPriceMCX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'quavotraDisLotMCX
        '
        Me.quavotraDisLotMCX.AllowNegative = False
        Me.quavotraDisLotMCX.AllowSpaces = False
        Me.quavotraDisLotMCX.AllowSplChars = False
        Me.quavotraDisLotMCX.CaseType = Client.QUAVOTRA.eCase.Mixed
        Me.quavotraDisLotMCX.DataType = Client.QUAVOTRA.MyStringType.Numeric
        Me.quavotraDisLotMCX.DecimalPlaces = CType(0, Short)
        Me.quavotraDisLotMCX.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.quavotraDisLotMCX.Location = New System.Drawing.Point(317, 137)
        Me.quavotraDisLotMCX.Name = "quavotraDisLotMCX"
        Me.quavotraDisLotMCX.Required = False
        Me.quavotraDisLotMCX.Size = New System.Drawing.Size(49, 20)
        Me.quavotraDisLotMCX.TabIndex = 9
        Me.quavotraDisLotMCX.TabOnReturnKey = True
        Me.quavotraDisLotMCX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'quavotraSymbol
        '
        Me.quavotraSymbol.AllowNegative = False
        Me.quavotraSymbol.AllowSpaces = False
        Me.quavotraSymbol.AllowSplChars = False
        Me.quavotraSymbol.BackColor = System.Drawing.Color.White
        Me.quavotraSymbol.CaseType = Client.QUAVOTRA.eCase.UPPER
        Me.quavotraSymbol.DataType = Client.QUAVOTRA.MyStringType.None
        Me.quavotraSymbol.DecimalPlaces = CType(0, Short)
        Me.quavotraSymbol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.quavotraSymbol.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.quavotraSymbol.Location = New System.Drawing.Point(93, 42)
        Me.quavotraSymbol.Name = "quavotraSymbol"
        Me.quavotraSymbol.Required = False
        Me.quavotraSymbol.Size = New System.Drawing.Size(156, 22)
        Me.quavotraSymbol.TabIndex = 2
        Me.quavotraSymbol.TabOnReturnKey = True
        '
        'GlobalBuySell
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.btnCloseEQ
        Me.ClientSize = New System.Drawing.Size(1194, 678)
        Me.Controls.Add(Me.PanelFO)
        Me.Controls.Add(Me.lblNoScrip)
        Me.Controls.Add(Me.PanelMarketDepth)
        Me.Controls.Add(Me.GBoxExch)
        Me.Controls.Add(Me.PanelEQ)
        Me.Controls.Add(Me.PanelMF)
        Me.Controls.Add(Me.PanelCommodity)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "GlobalBuySell"
        Me.Text = "GlobalBuySell"
        Me.PanelEQ.ResumeLayout(False)
        Me.PanelEQ.PerformLayout()
        Me.PanelFO.ResumeLayout(False)
        Me.PanelFO.PerformLayout()
        CType(Me.nudQtyFO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCommodity.ResumeLayout(False)
        Me.PanelCommodity.PerformLayout()
        CType(Me.nudLotSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMF.ResumeLayout(False)
        Me.PanelMF.PerformLayout()
        Me.GBoxExch.ResumeLayout(False)
        Me.GBoxExch.PerformLayout()
        Me.PanelMarketDepth.ResumeLayout(False)
        Me.PanelMarketDepth.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
