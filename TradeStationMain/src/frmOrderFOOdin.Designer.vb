Partial Class frmOrderFOOdin
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lblExchange = New System.Windows.Forms.Label()
        Me.cmbExchange = New System.Windows.Forms.ComboBox()
        Me.lblOrderType = New System.Windows.Forms.Label()
        Me.cmbOrderType = New System.Windows.Forms.ComboBox()
        Me.lblInstrumentName = New System.Windows.Forms.Label()
        Me.lblSymbol = New System.Windows.Forms.Label()
        Me.lblExpirydate = New System.Windows.Forms.Label()
        Me.cmbExpiry = New System.Windows.Forms.ComboBox()
        Me.cmbStrikePrice = New System.Windows.Forms.ComboBox()
        Me.cmbOptType = New System.Windows.Forms.ComboBox()
        Me.cmbProCli = New System.Windows.Forms.ComboBox()
        Me.cmbValidity = New System.Windows.Forms.ComboBox()
        Me.btnSubmit = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.lblStrikePrice = New System.Windows.Forms.Label()
        Me.lblOptType = New System.Windows.Forms.Label()
        Me.lblTotalQty = New System.Windows.Forms.Label()
        Me.lblPrice = New System.Windows.Forms.Label()
        Me.lblDisQty = New System.Windows.Forms.Label()
        Me.lblProCli = New System.Windows.Forms.Label()
        Me.lblClientCode = New System.Windows.Forms.Label()
        Me.lblTrigPrice = New System.Windows.Forms.Label()
        Me.lblValidity = New System.Windows.Forms.Label()
        Me.lblUserRemarks = New System.Windows.Forms.Label()
        Me.nudQty = New System.Windows.Forms.NumericUpDown()
        Me.lblAliasCode = New System.Windows.Forms.Label()
        Me.cmbCommIntraDel = New System.Windows.Forms.ComboBox()
        Me.lblCommIntDel = New System.Windows.Forms.Label()
        Me.lblvalidUpTo = New System.Windows.Forms.Label()
        Me.dtValidUpTo = New System.Windows.Forms.DateTimePicker()
        Me.lblTotLot = New System.Windows.Forms.Label()
        Me.lblDisLot = New System.Windows.Forms.Label()
        Me.quavotraTotLot = New System.Windows.Forms.NumericUpDown()
        Me.lblNoteFO = New System.Windows.Forms.Label()
        Me.lbltrail = New System.Windows.Forms.Label()
        Me.ChkSlicingByLot = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnrefresh = New System.Windows.Forms.Button()
        Me.lblRequiredM = New System.Windows.Forms.Label()
        Me.lbllblAvailableM = New System.Windows.Forms.Label()
        Me.lblavailablemargin = New System.Windows.Forms.Label()
        Me.lblRequiredMargin = New System.Windows.Forms.Label()
        Me.lblrefresh = New System.Windows.Forms.Label()
        Me.QuavotraTrail = New TradeStationMain.QUAVOTRA()
        Me.quavotraDisLot = New TradeStationMain.QUAVOTRA()
        Me.QuavotraAliasCode = New TradeStationMain.QUAVOTRA()
        Me.quavotraUserRemarks = New TradeStationMain.QUAVOTRA()
        Me.quavotraTriggerPrice = New TradeStationMain.QUAVOTRA()
        Me.quavotraClientCode = New TradeStationMain.QUAVOTRA()
        Me.quavotraDisQty = New TradeStationMain.QUAVOTRA()
        Me.quavotraLimitPrice = New TradeStationMain.QUAVOTRA()
        Me.quavotraSymbol = New TradeStationMain.QUAVOTRA()
        Me.quavotraInstrument = New TradeStationMain.QUAVOTRA()
        Me.txtslicelotsize = New TradeStationMain.QUAVOTRA()
        Me.lbllot = New System.Windows.Forms.Label()
        Me.btnOC = New System.Windows.Forms.Button()
        CType(Me.nudQty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.quavotraTotLot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblExchange
        '
        Me.lblExchange.AutoSize = True
        Me.lblExchange.BackColor = System.Drawing.Color.Transparent
        Me.lblExchange.ForeColor = System.Drawing.Color.White
        Me.lblExchange.Location = New System.Drawing.Point(6, 5)
        Me.lblExchange.Name = "lblExchange"
        Me.lblExchange.Size = New System.Drawing.Size(55, 13)
        Me.lblExchange.TabIndex = 0
        Me.lblExchange.Text = "&Exchange"
        '
        'cmbExchange
        '
        Me.cmbExchange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExchange.ForeColor = System.Drawing.Color.Black
        Me.cmbExchange.FormattingEnabled = True
        Me.cmbExchange.Items.AddRange(New Object() {"NSE", "BSE", "MCX", "NSEL", "NCDEX"})
        Me.cmbExchange.Location = New System.Drawing.Point(4, 21)
        Me.cmbExchange.Name = "cmbExchange"
        Me.cmbExchange.Size = New System.Drawing.Size(64, 21)
        Me.cmbExchange.TabIndex = 0
        '
        'lblOrderType
        '
        Me.lblOrderType.AutoSize = True
        Me.lblOrderType.BackColor = System.Drawing.Color.Transparent
        Me.lblOrderType.ForeColor = System.Drawing.Color.White
        Me.lblOrderType.Location = New System.Drawing.Point(79, 5)
        Me.lblOrderType.Name = "lblOrderType"
        Me.lblOrderType.Size = New System.Drawing.Size(31, 13)
        Me.lblOrderType.TabIndex = 2
        Me.lblOrderType.Text = "&Type"
        '
        'cmbOrderType
        '
        Me.cmbOrderType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrderType.ForeColor = System.Drawing.Color.Black
        Me.cmbOrderType.FormattingEnabled = True
        Me.cmbOrderType.Items.AddRange(New Object() {"RL", "SL"})
        Me.cmbOrderType.Location = New System.Drawing.Point(74, 21)
        Me.cmbOrderType.Name = "cmbOrderType"
        Me.cmbOrderType.Size = New System.Drawing.Size(53, 21)
        Me.cmbOrderType.TabIndex = 1
        '
        'lblInstrumentName
        '
        Me.lblInstrumentName.AutoSize = True
        Me.lblInstrumentName.BackColor = System.Drawing.Color.Transparent
        Me.lblInstrumentName.ForeColor = System.Drawing.Color.White
        Me.lblInstrumentName.Location = New System.Drawing.Point(132, 6)
        Me.lblInstrumentName.Name = "lblInstrumentName"
        Me.lblInstrumentName.Size = New System.Drawing.Size(61, 13)
        Me.lblInstrumentName.TabIndex = 4
        Me.lblInstrumentName.Text = "&Instr. Name"
        '
        'lblSymbol
        '
        Me.lblSymbol.AutoSize = True
        Me.lblSymbol.BackColor = System.Drawing.Color.Transparent
        Me.lblSymbol.ForeColor = System.Drawing.Color.White
        Me.lblSymbol.Location = New System.Drawing.Point(230, 6)
        Me.lblSymbol.Name = "lblSymbol"
        Me.lblSymbol.Size = New System.Drawing.Size(41, 13)
        Me.lblSymbol.TabIndex = 6
        Me.lblSymbol.Text = "&Symbol"
        '
        'lblExpirydate
        '
        Me.lblExpirydate.AutoSize = True
        Me.lblExpirydate.BackColor = System.Drawing.Color.Transparent
        Me.lblExpirydate.ForeColor = System.Drawing.Color.White
        Me.lblExpirydate.Location = New System.Drawing.Point(320, 6)
        Me.lblExpirydate.Name = "lblExpirydate"
        Me.lblExpirydate.Size = New System.Drawing.Size(61, 13)
        Me.lblExpirydate.TabIndex = 8
        Me.lblExpirydate.Text = "E&xpiry Date"
        '
        'cmbExpiry
        '
        Me.cmbExpiry.BackColor = System.Drawing.Color.White
        Me.cmbExpiry.ForeColor = System.Drawing.Color.Black
        Me.cmbExpiry.FormattingEnabled = True
        Me.cmbExpiry.Location = New System.Drawing.Point(303, 21)
        Me.cmbExpiry.Name = "cmbExpiry"
        Me.cmbExpiry.Size = New System.Drawing.Size(98, 21)
        Me.cmbExpiry.TabIndex = 4
        '
        'cmbStrikePrice
        '
        Me.cmbStrikePrice.ForeColor = System.Drawing.Color.Black
        Me.cmbStrikePrice.FormattingEnabled = True
        Me.cmbStrikePrice.Location = New System.Drawing.Point(404, 21)
        Me.cmbStrikePrice.Name = "cmbStrikePrice"
        Me.cmbStrikePrice.Size = New System.Drawing.Size(74, 21)
        Me.cmbStrikePrice.TabIndex = 5
        '
        'cmbOptType
        '
        Me.cmbOptType.ForeColor = System.Drawing.Color.Black
        Me.cmbOptType.FormattingEnabled = True
        Me.cmbOptType.Location = New System.Drawing.Point(480, 21)
        Me.cmbOptType.Name = "cmbOptType"
        Me.cmbOptType.Size = New System.Drawing.Size(70, 21)
        Me.cmbOptType.TabIndex = 6
        '
        'cmbProCli
        '
        Me.cmbProCli.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProCli.ForeColor = System.Drawing.Color.Black
        Me.cmbProCli.FormattingEnabled = True
        Me.cmbProCli.Items.AddRange(New Object() {"CLI", "PRO"})
        Me.cmbProCli.Location = New System.Drawing.Point(4, 65)
        Me.cmbProCli.Name = "cmbProCli"
        Me.cmbProCli.Size = New System.Drawing.Size(53, 21)
        Me.cmbProCli.TabIndex = 12
        '
        'cmbValidity
        '
        Me.cmbValidity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbValidity.ForeColor = System.Drawing.Color.Black
        Me.cmbValidity.FormattingEnabled = True
        Me.cmbValidity.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmbValidity.Items.AddRange(New Object() {"DAY", "IOC"})
        Me.cmbValidity.Location = New System.Drawing.Point(215, 65)
        Me.cmbValidity.Name = "cmbValidity"
        Me.cmbValidity.Size = New System.Drawing.Size(58, 21)
        Me.cmbValidity.TabIndex = 15
        '
        'btnSubmit
        '
        Me.btnSubmit.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnSubmit.ForeColor = System.Drawing.Color.Black
        Me.btnSubmit.Location = New System.Drawing.Point(456, 97)
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Size = New System.Drawing.Size(65, 21)
        Me.btnSubmit.TabIndex = 21
        Me.btnSubmit.Text = "&Place"
        Me.btnSubmit.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.ForeColor = System.Drawing.Color.Black
        Me.btnClose.Location = New System.Drawing.Point(524, 97)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(65, 21)
        Me.btnClose.TabIndex = 22
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'lblStrikePrice
        '
        Me.lblStrikePrice.AutoSize = True
        Me.lblStrikePrice.BackColor = System.Drawing.Color.Transparent
        Me.lblStrikePrice.ForeColor = System.Drawing.Color.White
        Me.lblStrikePrice.Location = New System.Drawing.Point(410, 5)
        Me.lblStrikePrice.Name = "lblStrikePrice"
        Me.lblStrikePrice.Size = New System.Drawing.Size(61, 13)
        Me.lblStrikePrice.TabIndex = 10
        Me.lblStrikePrice.Text = "S&trike Price"
        '
        'lblOptType
        '
        Me.lblOptType.AutoSize = True
        Me.lblOptType.BackColor = System.Drawing.Color.Transparent
        Me.lblOptType.ForeColor = System.Drawing.Color.White
        Me.lblOptType.Location = New System.Drawing.Point(483, 5)
        Me.lblOptType.Name = "lblOptType"
        Me.lblOptType.Size = New System.Drawing.Size(51, 13)
        Me.lblOptType.TabIndex = 12
        Me.lblOptType.Text = "&Opt Type"
        '
        'lblTotalQty
        '
        Me.lblTotalQty.AutoSize = True
        Me.lblTotalQty.BackColor = System.Drawing.Color.Transparent
        Me.lblTotalQty.ForeColor = System.Drawing.Color.White
        Me.lblTotalQty.Location = New System.Drawing.Point(637, 5)
        Me.lblTotalQty.Name = "lblTotalQty"
        Me.lblTotalQty.Size = New System.Drawing.Size(50, 13)
        Me.lblTotalQty.TabIndex = 14
        Me.lblTotalQty.Text = "Total &Qty"
        '
        'lblPrice
        '
        Me.lblPrice.AutoSize = True
        Me.lblPrice.BackColor = System.Drawing.Color.Transparent
        Me.lblPrice.ForeColor = System.Drawing.Color.White
        Me.lblPrice.Location = New System.Drawing.Point(754, 5)
        Me.lblPrice.Name = "lblPrice"
        Me.lblPrice.Size = New System.Drawing.Size(31, 13)
        Me.lblPrice.TabIndex = 16
        Me.lblPrice.Text = "P&rice"
        '
        'lblDisQty
        '
        Me.lblDisQty.AutoSize = True
        Me.lblDisQty.BackColor = System.Drawing.Color.Transparent
        Me.lblDisQty.ForeColor = System.Drawing.Color.White
        Me.lblDisQty.Location = New System.Drawing.Point(813, 4)
        Me.lblDisQty.Name = "lblDisQty"
        Me.lblDisQty.Size = New System.Drawing.Size(47, 13)
        Me.lblDisQty.TabIndex = 24
        Me.lblDisQty.Text = "&Dis. Qty."
        '
        'lblProCli
        '
        Me.lblProCli.AutoSize = True
        Me.lblProCli.BackColor = System.Drawing.Color.Transparent
        Me.lblProCli.ForeColor = System.Drawing.Color.White
        Me.lblProCli.Location = New System.Drawing.Point(9, 50)
        Me.lblProCli.Name = "lblProCli"
        Me.lblProCli.Size = New System.Drawing.Size(39, 13)
        Me.lblProCli.TabIndex = 26
        Me.lblProCli.Text = "Pro/Cli"
        '
        'lblClientCode
        '
        Me.lblClientCode.AutoSize = True
        Me.lblClientCode.BackColor = System.Drawing.Color.Transparent
        Me.lblClientCode.ForeColor = System.Drawing.Color.White
        Me.lblClientCode.Location = New System.Drawing.Point(67, 50)
        Me.lblClientCode.Name = "lblClientCode"
        Me.lblClientCode.Size = New System.Drawing.Size(33, 13)
        Me.lblClientCode.TabIndex = 30
        Me.lblClientCode.Text = "C&lient"
        '
        'lblTrigPrice
        '
        Me.lblTrigPrice.AutoSize = True
        Me.lblTrigPrice.BackColor = System.Drawing.Color.Transparent
        Me.lblTrigPrice.ForeColor = System.Drawing.Color.White
        Me.lblTrigPrice.Location = New System.Drawing.Point(157, 50)
        Me.lblTrigPrice.Name = "lblTrigPrice"
        Me.lblTrigPrice.Size = New System.Drawing.Size(55, 13)
        Me.lblTrigPrice.TabIndex = 36
        Me.lblTrigPrice.Text = "Trig. Price"
        '
        'lblValidity
        '
        Me.lblValidity.AutoSize = True
        Me.lblValidity.BackColor = System.Drawing.Color.Transparent
        Me.lblValidity.ForeColor = System.Drawing.Color.White
        Me.lblValidity.Location = New System.Drawing.Point(229, 50)
        Me.lblValidity.Name = "lblValidity"
        Me.lblValidity.Size = New System.Drawing.Size(40, 13)
        Me.lblValidity.TabIndex = 42
        Me.lblValidity.Text = "&Validity"
        '
        'lblUserRemarks
        '
        Me.lblUserRemarks.AutoSize = True
        Me.lblUserRemarks.BackColor = System.Drawing.Color.Transparent
        Me.lblUserRemarks.ForeColor = System.Drawing.Color.White
        Me.lblUserRemarks.Location = New System.Drawing.Point(659, 127)
        Me.lblUserRemarks.Name = "lblUserRemarks"
        Me.lblUserRemarks.Size = New System.Drawing.Size(74, 13)
        Me.lblUserRemarks.TabIndex = 45
        Me.lblUserRemarks.Text = "User Remarks"
        Me.lblUserRemarks.Visible = False
        '
        'nudQty
        '
        Me.nudQty.BackColor = System.Drawing.Color.White
        Me.nudQty.ForeColor = System.Drawing.Color.Black
        Me.nudQty.Location = New System.Drawing.Point(630, 21)
        Me.nudQty.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudQty.Name = "nudQty"
        Me.nudQty.Size = New System.Drawing.Size(83, 20)
        Me.nudQty.TabIndex = 8
        '
        'lblAliasCode
        '
        Me.lblAliasCode.AutoSize = True
        Me.lblAliasCode.BackColor = System.Drawing.Color.Transparent
        Me.lblAliasCode.ForeColor = System.Drawing.Color.White
        Me.lblAliasCode.Location = New System.Drawing.Point(988, 5)
        Me.lblAliasCode.Name = "lblAliasCode"
        Me.lblAliasCode.Size = New System.Drawing.Size(65, 13)
        Me.lblAliasCode.TabIndex = 18
        Me.lblAliasCode.Text = "ALIAS Code"
        Me.lblAliasCode.Visible = False
        '
        'cmbCommIntraDel
        '
        Me.cmbCommIntraDel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCommIntraDel.ForeColor = System.Drawing.Color.Black
        Me.cmbCommIntraDel.FormattingEnabled = True
        Me.cmbCommIntraDel.Items.AddRange(New Object() {"Intraday", "Delivery"})
        Me.cmbCommIntraDel.Location = New System.Drawing.Point(368, 65)
        Me.cmbCommIntraDel.Name = "cmbCommIntraDel"
        Me.cmbCommIntraDel.Size = New System.Drawing.Size(69, 21)
        Me.cmbCommIntraDel.TabIndex = 17
        '
        'lblCommIntDel
        '
        Me.lblCommIntDel.AutoSize = True
        Me.lblCommIntDel.BackColor = System.Drawing.Color.Transparent
        Me.lblCommIntDel.ForeColor = System.Drawing.Color.White
        Me.lblCommIntDel.Location = New System.Drawing.Point(372, 50)
        Me.lblCommIntDel.Name = "lblCommIntDel"
        Me.lblCommIntDel.Size = New System.Drawing.Size(51, 13)
        Me.lblCommIntDel.TabIndex = 101
        Me.lblCommIntDel.Text = "Order For"
        '
        'lblvalidUpTo
        '
        Me.lblvalidUpTo.AutoSize = True
        Me.lblvalidUpTo.BackColor = System.Drawing.Color.Transparent
        Me.lblvalidUpTo.ForeColor = System.Drawing.Color.White
        Me.lblvalidUpTo.Location = New System.Drawing.Point(287, 50)
        Me.lblvalidUpTo.Name = "lblvalidUpTo"
        Me.lblvalidUpTo.Size = New System.Drawing.Size(57, 13)
        Me.lblvalidUpTo.TabIndex = 103
        Me.lblvalidUpTo.Text = "Valid up to"
        '
        'dtValidUpTo
        '
        Me.dtValidUpTo.CustomFormat = "dd/MM/yyyy"
        Me.dtValidUpTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtValidUpTo.Location = New System.Drawing.Point(274, 65)
        Me.dtValidUpTo.Name = "dtValidUpTo"
        Me.dtValidUpTo.Size = New System.Drawing.Size(93, 20)
        Me.dtValidUpTo.TabIndex = 16
        '
        'lblTotLot
        '
        Me.lblTotLot.AutoSize = True
        Me.lblTotLot.BackColor = System.Drawing.Color.Transparent
        Me.lblTotLot.ForeColor = System.Drawing.Color.White
        Me.lblTotLot.Location = New System.Drawing.Point(564, 5)
        Me.lblTotLot.Name = "lblTotLot"
        Me.lblTotLot.Size = New System.Drawing.Size(49, 13)
        Me.lblTotLot.TabIndex = 145
        Me.lblTotLot.Text = "Total Lot"
        '
        'lblDisLot
        '
        Me.lblDisLot.AutoSize = True
        Me.lblDisLot.BackColor = System.Drawing.Color.Transparent
        Me.lblDisLot.ForeColor = System.Drawing.Color.White
        Me.lblDisLot.Location = New System.Drawing.Point(874, 5)
        Me.lblDisLot.Name = "lblDisLot"
        Me.lblDisLot.Size = New System.Drawing.Size(46, 13)
        Me.lblDisLot.TabIndex = 152
        Me.lblDisLot.Text = "&Dis. Lot."
        '
        'quavotraTotLot
        '
        Me.quavotraTotLot.BackColor = System.Drawing.Color.White
        Me.quavotraTotLot.ForeColor = System.Drawing.Color.Black
        Me.quavotraTotLot.Location = New System.Drawing.Point(553, 21)
        Me.quavotraTotLot.Maximum = New Decimal(New Integer() {1661992960, 1808227885, 5, 0})
        Me.quavotraTotLot.Name = "quavotraTotLot"
        Me.quavotraTotLot.Size = New System.Drawing.Size(74, 20)
        Me.quavotraTotLot.TabIndex = 7
        '
        'lblNoteFO
        '
        Me.lblNoteFO.AutoSize = True
        Me.lblNoteFO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoteFO.ForeColor = System.Drawing.Color.Red
        Me.lblNoteFO.Location = New System.Drawing.Point(9, 97)
        Me.lblNoteFO.Name = "lblNoteFO"
        Me.lblNoteFO.Size = New System.Drawing.Size(344, 13)
        Me.lblNoteFO.TabIndex = 153
        Me.lblNoteFO.Text = "Note:- Total Qty Displayed is Actual Pending Qty in Market."
        Me.lblNoteFO.Visible = False
        '
        'lbltrail
        '
        Me.lbltrail.AutoSize = True
        Me.lbltrail.ForeColor = System.Drawing.Color.White
        Me.lbltrail.Location = New System.Drawing.Point(453, 48)
        Me.lbltrail.Name = "lbltrail"
        Me.lbltrail.Size = New System.Drawing.Size(27, 13)
        Me.lbltrail.TabIndex = 154
        Me.lbltrail.Text = "Trail"
        Me.lbltrail.Visible = False
        '
        'ChkSlicingByLot
        '
        Me.ChkSlicingByLot.AutoSize = True
        Me.ChkSlicingByLot.Location = New System.Drawing.Point(553, 67)
        Me.ChkSlicingByLot.Name = "ChkSlicingByLot"
        Me.ChkSlicingByLot.Size = New System.Drawing.Size(127, 17)
        Me.ChkSlicingByLot.TabIndex = 19
        Me.ChkSlicingByLot.Text = "Slice Order by lot size"
        Me.ChkSlicingByLot.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnrefresh, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblRequiredM, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lbllblAvailableM, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblavailablemargin, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblRequiredMargin, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblrefresh, 2, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 127)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(279, 47)
        Me.TableLayoutPanel1.TabIndex = 160
        '
        'btnrefresh
        '
        Me.btnrefresh.Image = Global.TradeStationMain.My.Resources.Resources.icons8_refresh_24
        Me.btnrefresh.Location = New System.Drawing.Point(226, 22)
        Me.btnrefresh.Name = "btnrefresh"
        Me.btnrefresh.Size = New System.Drawing.Size(49, 21)
        Me.btnrefresh.TabIndex = 115
        Me.btnrefresh.UseVisualStyleBackColor = True
        '
        'lblRequiredM
        '
        Me.lblRequiredM.AutoSize = True
        Me.lblRequiredM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblRequiredM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRequiredM.ForeColor = System.Drawing.Color.White
        Me.lblRequiredM.Location = New System.Drawing.Point(115, 19)
        Me.lblRequiredM.Name = "lblRequiredM"
        Me.lblRequiredM.Size = New System.Drawing.Size(104, 27)
        Me.lblRequiredM.TabIndex = 112
        Me.lblRequiredM.Text = "0"
        Me.lblRequiredM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbllblAvailableM
        '
        Me.lbllblAvailableM.AutoSize = True
        Me.lbllblAvailableM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbllblAvailableM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbllblAvailableM.ForeColor = System.Drawing.Color.White
        Me.lbllblAvailableM.Location = New System.Drawing.Point(4, 19)
        Me.lbllblAvailableM.Name = "lbllblAvailableM"
        Me.lbllblAvailableM.Size = New System.Drawing.Size(104, 27)
        Me.lbllblAvailableM.TabIndex = 110
        Me.lbllblAvailableM.Text = "0"
        Me.lbllblAvailableM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblavailablemargin
        '
        Me.lblavailablemargin.AutoSize = True
        Me.lblavailablemargin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblavailablemargin.ForeColor = System.Drawing.Color.White
        Me.lblavailablemargin.Location = New System.Drawing.Point(4, 1)
        Me.lblavailablemargin.Name = "lblavailablemargin"
        Me.lblavailablemargin.Size = New System.Drawing.Size(104, 17)
        Me.lblavailablemargin.TabIndex = 109
        Me.lblavailablemargin.Text = "Available Margin"
        Me.lblavailablemargin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRequiredMargin
        '
        Me.lblRequiredMargin.AutoSize = True
        Me.lblRequiredMargin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblRequiredMargin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblRequiredMargin.ForeColor = System.Drawing.Color.White
        Me.lblRequiredMargin.Location = New System.Drawing.Point(115, 1)
        Me.lblRequiredMargin.Name = "lblRequiredMargin"
        Me.lblRequiredMargin.Size = New System.Drawing.Size(104, 17)
        Me.lblRequiredMargin.TabIndex = 111
        Me.lblRequiredMargin.Text = "Required Margin"
        Me.lblRequiredMargin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblrefresh
        '
        Me.lblrefresh.AutoSize = True
        Me.lblrefresh.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblrefresh.ForeColor = System.Drawing.Color.White
        Me.lblrefresh.Location = New System.Drawing.Point(226, 1)
        Me.lblrefresh.Name = "lblrefresh"
        Me.lblrefresh.Size = New System.Drawing.Size(49, 17)
        Me.lblrefresh.TabIndex = 114
        Me.lblrefresh.Text = "Refresh"
        Me.lblrefresh.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'QuavotraTrail
        '
        Me.QuavotraTrail.AllowNegative = False
        Me.QuavotraTrail.AllowSpaces = False
        Me.QuavotraTrail.AllowSplChars = False
        Me.QuavotraTrail.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.QuavotraTrail.DataType = TradeStationMain.QUAVOTRA.MyStringType.Numeric
        Me.QuavotraTrail.DecimalPlaces = 2
        Me.QuavotraTrail.ForeColor = System.Drawing.Color.Black
        Me.QuavotraTrail.Location = New System.Drawing.Point(443, 65)
        Me.QuavotraTrail.MaxLength = 8
        Me.QuavotraTrail.Name = "QuavotraTrail"
        Me.QuavotraTrail.Required = False
        Me.QuavotraTrail.Size = New System.Drawing.Size(77, 20)
        Me.QuavotraTrail.TabIndex = 18
        Me.QuavotraTrail.TabOnReturnKey = True
        Me.QuavotraTrail.Text = "0.00"
        Me.QuavotraTrail.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.QuavotraTrail.Visible = False
        '
        'quavotraDisLot
        '
        Me.quavotraDisLot.AllowNegative = False
        Me.quavotraDisLot.AllowSpaces = False
        Me.quavotraDisLot.AllowSplChars = False
        Me.quavotraDisLot.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.quavotraDisLot.DataType = TradeStationMain.QUAVOTRA.MyStringType.Numeric
        Me.quavotraDisLot.DecimalPlaces = 0
        Me.quavotraDisLot.ForeColor = System.Drawing.Color.Black
        Me.quavotraDisLot.Location = New System.Drawing.Point(863, 21)
        Me.quavotraDisLot.MaxLength = 10
        Me.quavotraDisLot.Name = "quavotraDisLot"
        Me.quavotraDisLot.Required = False
        Me.quavotraDisLot.Size = New System.Drawing.Size(69, 20)
        Me.quavotraDisLot.TabIndex = 11
        Me.quavotraDisLot.TabOnReturnKey = True
        Me.quavotraDisLot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'QuavotraAliasCode
        '
        Me.QuavotraAliasCode.AllowNegative = False
        Me.QuavotraAliasCode.AllowSpaces = False
        Me.QuavotraAliasCode.AllowSplChars = False
        Me.QuavotraAliasCode.CaseType = TradeStationMain.QUAVOTRA.eCase.UPPER
        Me.QuavotraAliasCode.DataType = TradeStationMain.QUAVOTRA.MyStringType.AlphaNumeric
        Me.QuavotraAliasCode.DecimalPlaces = 0
        Me.QuavotraAliasCode.Location = New System.Drawing.Point(988, 21)
        Me.QuavotraAliasCode.MaxLength = 15
        Me.QuavotraAliasCode.Name = "QuavotraAliasCode"
        Me.QuavotraAliasCode.Required = False
        Me.QuavotraAliasCode.Size = New System.Drawing.Size(91, 20)
        Me.QuavotraAliasCode.TabIndex = 20
        Me.QuavotraAliasCode.TabOnReturnKey = True
        Me.QuavotraAliasCode.Visible = False
        '
        'quavotraUserRemarks
        '
        Me.quavotraUserRemarks.AllowNegative = False
        Me.quavotraUserRemarks.AllowSpaces = False
        Me.quavotraUserRemarks.AllowSplChars = False
        Me.quavotraUserRemarks.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.quavotraUserRemarks.DataType = TradeStationMain.QUAVOTRA.MyStringType.None
        Me.quavotraUserRemarks.DecimalPlaces = 0
        Me.quavotraUserRemarks.ForeColor = System.Drawing.Color.Black
        Me.quavotraUserRemarks.Location = New System.Drawing.Point(739, 124)
        Me.quavotraUserRemarks.Name = "quavotraUserRemarks"
        Me.quavotraUserRemarks.Required = False
        Me.quavotraUserRemarks.Size = New System.Drawing.Size(121, 20)
        Me.quavotraUserRemarks.TabIndex = 21
        Me.quavotraUserRemarks.TabOnReturnKey = True
        Me.quavotraUserRemarks.Visible = False
        '
        'quavotraTriggerPrice
        '
        Me.quavotraTriggerPrice.AllowNegative = False
        Me.quavotraTriggerPrice.AllowSpaces = False
        Me.quavotraTriggerPrice.AllowSplChars = False
        Me.quavotraTriggerPrice.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.quavotraTriggerPrice.DataType = TradeStationMain.QUAVOTRA.MyStringType.Numeric
        Me.quavotraTriggerPrice.DecimalPlaces = 2
        Me.quavotraTriggerPrice.ForeColor = System.Drawing.Color.Black
        Me.quavotraTriggerPrice.Location = New System.Drawing.Point(146, 65)
        Me.quavotraTriggerPrice.MaxLength = 10
        Me.quavotraTriggerPrice.Name = "quavotraTriggerPrice"
        Me.quavotraTriggerPrice.Required = False
        Me.quavotraTriggerPrice.Size = New System.Drawing.Size(68, 20)
        Me.quavotraTriggerPrice.TabIndex = 14
        Me.quavotraTriggerPrice.TabOnReturnKey = True
        Me.quavotraTriggerPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'quavotraClientCode
        '
        Me.quavotraClientCode.AllowNegative = False
        Me.quavotraClientCode.AllowSpaces = False
        Me.quavotraClientCode.AllowSplChars = False
        Me.quavotraClientCode.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.quavotraClientCode.DataType = TradeStationMain.QUAVOTRA.MyStringType.None
        Me.quavotraClientCode.DecimalPlaces = 0
        Me.quavotraClientCode.ForeColor = System.Drawing.Color.Black
        Me.quavotraClientCode.Location = New System.Drawing.Point(58, 65)
        Me.quavotraClientCode.MaxLength = 15
        Me.quavotraClientCode.Name = "quavotraClientCode"
        Me.quavotraClientCode.Required = False
        Me.quavotraClientCode.Size = New System.Drawing.Size(87, 20)
        Me.quavotraClientCode.TabIndex = 13
        Me.quavotraClientCode.TabOnReturnKey = True
        '
        'quavotraDisQty
        '
        Me.quavotraDisQty.AllowNegative = False
        Me.quavotraDisQty.AllowSpaces = False
        Me.quavotraDisQty.AllowSplChars = False
        Me.quavotraDisQty.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.quavotraDisQty.DataType = TradeStationMain.QUAVOTRA.MyStringType.Numeric
        Me.quavotraDisQty.DecimalPlaces = 0
        Me.quavotraDisQty.ForeColor = System.Drawing.Color.Black
        Me.quavotraDisQty.Location = New System.Drawing.Point(809, 21)
        Me.quavotraDisQty.MaxLength = 10
        Me.quavotraDisQty.Name = "quavotraDisQty"
        Me.quavotraDisQty.Required = False
        Me.quavotraDisQty.Size = New System.Drawing.Size(50, 20)
        Me.quavotraDisQty.TabIndex = 10
        Me.quavotraDisQty.TabOnReturnKey = True
        Me.quavotraDisQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'quavotraLimitPrice
        '
        Me.quavotraLimitPrice.AllowNegative = False
        Me.quavotraLimitPrice.AllowSpaces = False
        Me.quavotraLimitPrice.AllowSplChars = False
        Me.quavotraLimitPrice.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.quavotraLimitPrice.DataType = TradeStationMain.QUAVOTRA.MyStringType.Numeric
        Me.quavotraLimitPrice.DecimalPlaces = 2
        Me.quavotraLimitPrice.ForeColor = System.Drawing.Color.Black
        Me.quavotraLimitPrice.Location = New System.Drawing.Point(717, 21)
        Me.quavotraLimitPrice.MaxLength = 10
        Me.quavotraLimitPrice.Name = "quavotraLimitPrice"
        Me.quavotraLimitPrice.Required = False
        Me.quavotraLimitPrice.Size = New System.Drawing.Size(88, 20)
        Me.quavotraLimitPrice.TabIndex = 9
        Me.quavotraLimitPrice.TabOnReturnKey = True
        Me.quavotraLimitPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'quavotraSymbol
        '
        Me.quavotraSymbol.AllowNegative = False
        Me.quavotraSymbol.AllowSpaces = False
        Me.quavotraSymbol.AllowSplChars = False
        Me.quavotraSymbol.BackColor = System.Drawing.Color.White
        Me.quavotraSymbol.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.quavotraSymbol.DataType = TradeStationMain.QUAVOTRA.MyStringType.None
        Me.quavotraSymbol.DecimalPlaces = 0
        Me.quavotraSymbol.ForeColor = System.Drawing.Color.Black
        Me.quavotraSymbol.Location = New System.Drawing.Point(198, 21)
        Me.quavotraSymbol.Name = "quavotraSymbol"
        Me.quavotraSymbol.Required = False
        Me.quavotraSymbol.Size = New System.Drawing.Size(103, 20)
        Me.quavotraSymbol.TabIndex = 3
        Me.quavotraSymbol.TabOnReturnKey = True
        '
        'quavotraInstrument
        '
        Me.quavotraInstrument.AllowNegative = False
        Me.quavotraInstrument.AllowSpaces = False
        Me.quavotraInstrument.AllowSplChars = False
        Me.quavotraInstrument.BackColor = System.Drawing.Color.White
        Me.quavotraInstrument.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.quavotraInstrument.DataType = TradeStationMain.QUAVOTRA.MyStringType.None
        Me.quavotraInstrument.DecimalPlaces = 0
        Me.quavotraInstrument.ForeColor = System.Drawing.Color.Black
        Me.quavotraInstrument.Location = New System.Drawing.Point(131, 21)
        Me.quavotraInstrument.Name = "quavotraInstrument"
        Me.quavotraInstrument.Required = False
        Me.quavotraInstrument.Size = New System.Drawing.Size(65, 20)
        Me.quavotraInstrument.TabIndex = 2
        Me.quavotraInstrument.TabOnReturnKey = True
        '
        'txtslicelotsize
        '
        Me.txtslicelotsize.AllowNegative = False
        Me.txtslicelotsize.AllowSpaces = False
        Me.txtslicelotsize.AllowSplChars = False
        Me.txtslicelotsize.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.txtslicelotsize.DataType = TradeStationMain.QUAVOTRA.MyStringType.Numeric
        Me.txtslicelotsize.DecimalPlaces = 2
        Me.txtslicelotsize.ForeColor = System.Drawing.Color.Black
        Me.txtslicelotsize.Location = New System.Drawing.Point(696, 65)
        Me.txtslicelotsize.MaxLength = 10
        Me.txtslicelotsize.Name = "txtslicelotsize"
        Me.txtslicelotsize.Required = False
        Me.txtslicelotsize.Size = New System.Drawing.Size(88, 20)
        Me.txtslicelotsize.TabIndex = 161
        Me.txtslicelotsize.TabOnReturnKey = True
        Me.txtslicelotsize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbllot
        '
        Me.lbllot.AutoSize = True
        Me.lbllot.BackColor = System.Drawing.Color.Transparent
        Me.lbllot.ForeColor = System.Drawing.Color.White
        Me.lbllot.Location = New System.Drawing.Point(720, 48)
        Me.lbllot.Name = "lbllot"
        Me.lbllot.Size = New System.Drawing.Size(22, 13)
        Me.lbllot.TabIndex = 162
        Me.lbllot.Text = "L&ot"
        '
        'btnOC
        '
        Me.btnOC.ForeColor = System.Drawing.Color.Black
        Me.btnOC.Location = New System.Drawing.Point(303, 152)
        Me.btnOC.Name = "btnOC"
        Me.btnOC.Size = New System.Drawing.Size(64, 21)
        Me.btnOC.TabIndex = 163
        Me.btnOC.Text = "Charges"
        Me.btnOC.UseVisualStyleBackColor = True
        '
        'frmOrderFOOdin
        '
        Me.AcceptButton = Me.btnSubmit
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(961, 190)
        Me.Controls.Add(Me.btnOC)
        Me.Controls.Add(Me.lbllot)
        Me.Controls.Add(Me.txtslicelotsize)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.ChkSlicingByLot)
        Me.Controls.Add(Me.QuavotraTrail)
        Me.Controls.Add(Me.lbltrail)
        Me.Controls.Add(Me.lblNoteFO)
        Me.Controls.Add(Me.quavotraTotLot)
        Me.Controls.Add(Me.lblDisLot)
        Me.Controls.Add(Me.quavotraDisLot)
        Me.Controls.Add(Me.lblTotLot)
        Me.Controls.Add(Me.lblvalidUpTo)
        Me.Controls.Add(Me.dtValidUpTo)
        Me.Controls.Add(Me.lblCommIntDel)
        Me.Controls.Add(Me.cmbCommIntraDel)
        Me.Controls.Add(Me.lblAliasCode)
        Me.Controls.Add(Me.QuavotraAliasCode)
        Me.Controls.Add(Me.nudQty)
        Me.Controls.Add(Me.lblUserRemarks)
        Me.Controls.Add(Me.lblValidity)
        Me.Controls.Add(Me.lblTrigPrice)
        Me.Controls.Add(Me.lblClientCode)
        Me.Controls.Add(Me.lblProCli)
        Me.Controls.Add(Me.lblDisQty)
        Me.Controls.Add(Me.lblPrice)
        Me.Controls.Add(Me.lblTotalQty)
        Me.Controls.Add(Me.lblOptType)
        Me.Controls.Add(Me.lblStrikePrice)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSubmit)
        Me.Controls.Add(Me.quavotraUserRemarks)
        Me.Controls.Add(Me.cmbValidity)
        Me.Controls.Add(Me.quavotraTriggerPrice)
        Me.Controls.Add(Me.quavotraClientCode)
        Me.Controls.Add(Me.cmbProCli)
        Me.Controls.Add(Me.quavotraDisQty)
        Me.Controls.Add(Me.quavotraLimitPrice)
        Me.Controls.Add(Me.cmbOptType)
        Me.Controls.Add(Me.cmbStrikePrice)
        Me.Controls.Add(Me.cmbExpiry)
        Me.Controls.Add(Me.lblExpirydate)
        Me.Controls.Add(Me.lblSymbol)
        Me.Controls.Add(Me.quavotraSymbol)
        Me.Controls.Add(Me.quavotraInstrument)
        Me.Controls.Add(Me.lblInstrumentName)
        Me.Controls.Add(Me.cmbOrderType)
        Me.Controls.Add(Me.lblOrderType)
        Me.Controls.Add(Me.cmbExchange)
        Me.Controls.Add(Me.lblExchange)
        Me.ForeColor = System.Drawing.Color.White
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOrderFOOdin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Price Alert"
        CType(Me.nudQty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.quavotraTotLot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
