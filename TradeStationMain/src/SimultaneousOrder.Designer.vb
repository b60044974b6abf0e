Partial Class SimultaneousOrder
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbBuySell1 = New System.Windows.Forms.ComboBox()
        Me.Exch = New System.Windows.Forms.Label()
        Me.cmbExch = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbExchType = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbOptType1 = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmbStrikePrice1 = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbExpiry1 = New System.Windows.Forms.ComboBox()
        Me.cmbSeries1 = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.quavotraTotalQty1 = New System.Windows.Forms.NumericUpDown()
        Me.lblTotalQty = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbOrderType1 = New System.Windows.Forms.ComboBox()
        Me.quavotraTotalQty2 = New System.Windows.Forms.NumericUpDown()
        Me.cmbOrderType2 = New System.Windows.Forms.ComboBox()
        Me.cmbOptType2 = New System.Windows.Forms.ComboBox()
        Me.cmbStrikePrice2 = New System.Windows.Forms.ComboBox()
        Me.cmbExpiry2 = New System.Windows.Forms.ComboBox()
        Me.cmbSeries2 = New System.Windows.Forms.ComboBox()
        Me.cmbExchType2 = New System.Windows.Forms.ComboBox()
        Me.cmbExch2 = New System.Windows.Forms.ComboBox()
        Me.cmbBuySell2 = New System.Windows.Forms.ComboBox()
        Me.quavotraValidUpTo1 = New System.Windows.Forms.DateTimePicker()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cmbValidity1 = New System.Windows.Forms.ComboBox()
        Me.quavotraValidUpTo2 = New System.Windows.Forms.DateTimePicker()
        Me.cmbValidity2 = New System.Windows.Forms.ComboBox()
        Me.txtTriggerPrice2 = New TradeStationMain.QUAVOTRA()
        Me.txtPrice2 = New TradeStationMain.QUAVOTRA()
        Me.txtSymbol2 = New TradeStationMain.QUAVOTRA()
        Me.txtTriggerPrice1 = New TradeStationMain.QUAVOTRA()
        Me.txtPrice1 = New TradeStationMain.QUAVOTRA()
        Me.txtSymbol1 = New TradeStationMain.QUAVOTRA()
        Me.quavotraClientCode = New TradeStationMain.QUAVOTRA()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtDiscQty = New TradeStationMain.QUAVOTRA()
        Me.lblDiscQty = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnPlace = New System.Windows.Forms.Button()
        Me.lblTotalQty2 = New System.Windows.Forms.Label()
        CType(Me.quavotraTotalQty1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.quavotraTotalQty2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(2, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(26, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "B/S"
        '
        'cmbBuySell1
        '
        Me.cmbBuySell1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBuySell1.FormattingEnabled = True
        Me.cmbBuySell1.Location = New System.Drawing.Point(5, 25)
        Me.cmbBuySell1.Name = "cmbBuySell1"
        Me.cmbBuySell1.Size = New System.Drawing.Size(43, 21)
        Me.cmbBuySell1.TabIndex = 1
        '
        'Exch
        '
        Me.Exch.AutoSize = True
        Me.Exch.Location = New System.Drawing.Point(52, 11)
        Me.Exch.Name = "Exch"
        Me.Exch.Size = New System.Drawing.Size(31, 13)
        Me.Exch.TabIndex = 2
        Me.Exch.Text = "Exch"
        '
        'cmbExch
        '
        Me.cmbExch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExch.FormattingEnabled = True
        Me.cmbExch.Location = New System.Drawing.Point(51, 25)
        Me.cmbExch.Name = "cmbExch"
        Me.cmbExch.Size = New System.Drawing.Size(52, 21)
        Me.cmbExch.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(103, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Exch Type"
        '
        'cmbExchType
        '
        Me.cmbExchType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExchType.FormattingEnabled = True
        Me.cmbExchType.Location = New System.Drawing.Point(106, 25)
        Me.cmbExchType.Name = "cmbExchType"
        Me.cmbExchType.Size = New System.Drawing.Size(55, 21)
        Me.cmbExchType.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(424, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 13)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Opt Type"
        '
        'cmbOptType1
        '
        Me.cmbOptType1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOptType1.FormattingEnabled = True
        Me.cmbOptType1.Location = New System.Drawing.Point(431, 24)
        Me.cmbOptType1.Name = "cmbOptType1"
        Me.cmbOptType1.Size = New System.Drawing.Size(41, 21)
        Me.cmbOptType1.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(482, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 13)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "Strike Price"
        '
        'cmbStrikePrice1
        '
        Me.cmbStrikePrice1.FormattingEnabled = True
        Me.cmbStrikePrice1.Location = New System.Drawing.Point(478, 24)
        Me.cmbStrikePrice1.Name = "cmbStrikePrice1"
        Me.cmbStrikePrice1.Size = New System.Drawing.Size(72, 21)
        Me.cmbStrikePrice1.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(341, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 13)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "Expiry"
        '
        'cmbExpiry1
        '
        Me.cmbExpiry1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExpiry1.FormattingEnabled = True
        Me.cmbExpiry1.Location = New System.Drawing.Point(342, 25)
        Me.cmbExpiry1.Name = "cmbExpiry1"
        Me.cmbExpiry1.Size = New System.Drawing.Size(85, 21)
        Me.cmbExpiry1.TabIndex = 6
        '
        'cmbSeries1
        '
        Me.cmbSeries1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSeries1.FormattingEnabled = True
        Me.cmbSeries1.Location = New System.Drawing.Point(299, 25)
        Me.cmbSeries1.Name = "cmbSeries1"
        Me.cmbSeries1.Size = New System.Drawing.Size(40, 21)
        Me.cmbSeries1.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(298, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(36, 13)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "Series"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(165, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Scrip Name"
        '
        'quavotraTotalQty1
        '
        Me.quavotraTotalQty1.Location = New System.Drawing.Point(749, 22)
        Me.quavotraTotalQty1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.quavotraTotalQty1.Name = "quavotraTotalQty1"
        Me.quavotraTotalQty1.Size = New System.Drawing.Size(66, 20)
        Me.quavotraTotalQty1.TabIndex = 12
        Me.quavotraTotalQty1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.quavotraTotalQty1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblTotalQty
        '
        Me.lblTotalQty.AutoSize = True
        Me.lblTotalQty.Location = New System.Drawing.Point(743, 9)
        Me.lblTotalQty.Name = "lblTotalQty"
        Me.lblTotalQty.Size = New System.Drawing.Size(53, 13)
        Me.lblTotalQty.TabIndex = 36
        Me.lblTotalQty.Text = "Total Qty."
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(675, 10)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(67, 13)
        Me.Label11.TabIndex = 35
        Me.Label11.Text = "Trigger Price"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(605, 10)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(31, 13)
        Me.Label10.TabIndex = 34
        Me.Label10.Text = "Price"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(553, 9)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(51, 13)
        Me.Label9.TabIndex = 33
        Me.Label9.Text = "Ord Type"
        '
        'cmbOrderType1
        '
        Me.cmbOrderType1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrderType1.FormattingEnabled = True
        Me.cmbOrderType1.Items.AddRange(New Object() {"RL", "SL"})
        Me.cmbOrderType1.Location = New System.Drawing.Point(555, 24)
        Me.cmbOrderType1.Name = "cmbOrderType1"
        Me.cmbOrderType1.Size = New System.Drawing.Size(39, 21)
        Me.cmbOrderType1.TabIndex = 9
        '
        'quavotraTotalQty2
        '
        Me.quavotraTotalQty2.Location = New System.Drawing.Point(748, 68)
        Me.quavotraTotalQty2.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.quavotraTotalQty2.Name = "quavotraTotalQty2"
        Me.quavotraTotalQty2.Size = New System.Drawing.Size(66, 20)
        Me.quavotraTotalQty2.TabIndex = 27
        Me.quavotraTotalQty2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.quavotraTotalQty2.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cmbOrderType2
        '
        Me.cmbOrderType2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrderType2.FormattingEnabled = True
        Me.cmbOrderType2.Items.AddRange(New Object() {"RL", "SL"})
        Me.cmbOrderType2.Location = New System.Drawing.Point(554, 70)
        Me.cmbOrderType2.Name = "cmbOrderType2"
        Me.cmbOrderType2.Size = New System.Drawing.Size(39, 21)
        Me.cmbOrderType2.TabIndex = 24
        '
        'cmbOptType2
        '
        Me.cmbOptType2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOptType2.FormattingEnabled = True
        Me.cmbOptType2.Location = New System.Drawing.Point(430, 70)
        Me.cmbOptType2.Name = "cmbOptType2"
        Me.cmbOptType2.Size = New System.Drawing.Size(41, 21)
        Me.cmbOptType2.TabIndex = 22
        '
        'cmbStrikePrice2
        '
        Me.cmbStrikePrice2.FormattingEnabled = True
        Me.cmbStrikePrice2.Location = New System.Drawing.Point(477, 70)
        Me.cmbStrikePrice2.Name = "cmbStrikePrice2"
        Me.cmbStrikePrice2.Size = New System.Drawing.Size(72, 21)
        Me.cmbStrikePrice2.TabIndex = 23
        '
        'cmbExpiry2
        '
        Me.cmbExpiry2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExpiry2.FormattingEnabled = True
        Me.cmbExpiry2.Location = New System.Drawing.Point(341, 71)
        Me.cmbExpiry2.Name = "cmbExpiry2"
        Me.cmbExpiry2.Size = New System.Drawing.Size(85, 21)
        Me.cmbExpiry2.TabIndex = 21
        '
        'cmbSeries2
        '
        Me.cmbSeries2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSeries2.FormattingEnabled = True
        Me.cmbSeries2.Location = New System.Drawing.Point(298, 71)
        Me.cmbSeries2.Name = "cmbSeries2"
        Me.cmbSeries2.Size = New System.Drawing.Size(40, 21)
        Me.cmbSeries2.TabIndex = 20
        '
        'cmbExchType2
        '
        Me.cmbExchType2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExchType2.FormattingEnabled = True
        Me.cmbExchType2.Location = New System.Drawing.Point(105, 71)
        Me.cmbExchType2.Name = "cmbExchType2"
        Me.cmbExchType2.Size = New System.Drawing.Size(56, 21)
        Me.cmbExchType2.TabIndex = 18
        '
        'cmbExch2
        '
        Me.cmbExch2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExch2.FormattingEnabled = True
        Me.cmbExch2.Location = New System.Drawing.Point(50, 71)
        Me.cmbExch2.Name = "cmbExch2"
        Me.cmbExch2.Size = New System.Drawing.Size(52, 21)
        Me.cmbExch2.TabIndex = 17
        '
        'cmbBuySell2
        '
        Me.cmbBuySell2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBuySell2.FormattingEnabled = True
        Me.cmbBuySell2.Location = New System.Drawing.Point(4, 71)
        Me.cmbBuySell2.Name = "cmbBuySell2"
        Me.cmbBuySell2.Size = New System.Drawing.Size(43, 21)
        Me.cmbBuySell2.TabIndex = 16
        '
        'quavotraValidUpTo1
        '
        Me.quavotraValidUpTo1.CustomFormat = "dd/MM/yyyy"
        Me.quavotraValidUpTo1.Enabled = False
        Me.quavotraValidUpTo1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.quavotraValidUpTo1.Location = New System.Drawing.Point(887, 21)
        Me.quavotraValidUpTo1.Name = "quavotraValidUpTo1"
        Me.quavotraValidUpTo1.Size = New System.Drawing.Size(79, 20)
        Me.quavotraValidUpTo1.TabIndex = 15
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(884, 6)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(56, 13)
        Me.Label19.TabIndex = 60
        Me.Label19.Text = "Valid Upto"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(820, 7)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(40, 13)
        Me.Label18.TabIndex = 59
        Me.Label18.Text = "Validity"
        '
        'cmbValidity1
        '
        Me.cmbValidity1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbValidity1.FormattingEnabled = True
        Me.cmbValidity1.Location = New System.Drawing.Point(819, 21)
        Me.cmbValidity1.Name = "cmbValidity1"
        Me.cmbValidity1.Size = New System.Drawing.Size(64, 21)
        Me.cmbValidity1.TabIndex = 14
        '
        'quavotraValidUpTo2
        '
        Me.quavotraValidUpTo2.CustomFormat = "dd/MM/yyyy"
        Me.quavotraValidUpTo2.Enabled = False
        Me.quavotraValidUpTo2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.quavotraValidUpTo2.Location = New System.Drawing.Point(887, 66)
        Me.quavotraValidUpTo2.Name = "quavotraValidUpTo2"
        Me.quavotraValidUpTo2.Size = New System.Drawing.Size(79, 20)
        Me.quavotraValidUpTo2.TabIndex = 30
        '
        'cmbValidity2
        '
        Me.cmbValidity2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbValidity2.FormattingEnabled = True
        Me.cmbValidity2.Location = New System.Drawing.Point(819, 66)
        Me.cmbValidity2.Name = "cmbValidity2"
        Me.cmbValidity2.Size = New System.Drawing.Size(64, 21)
        Me.cmbValidity2.TabIndex = 29
        '
        'txtTriggerPrice2
        '
        Me.txtTriggerPrice2.AllowNegative = False
        Me.txtTriggerPrice2.AllowSpaces = False
        Me.txtTriggerPrice2.AllowSplChars = False
        Me.txtTriggerPrice2.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.txtTriggerPrice2.DataType = TradeStationMain.QUAVOTRA.MyStringType.Numeric
        Me.txtTriggerPrice2.DecimalPlaces = 2
        Me.txtTriggerPrice2.Enabled = False
        Me.txtTriggerPrice2.Location = New System.Drawing.Point(671, 69)
        Me.txtTriggerPrice2.MaxLength = 10
        Me.txtTriggerPrice2.Name = "txtTriggerPrice2"
        Me.txtTriggerPrice2.Required = False
        Me.txtTriggerPrice2.Size = New System.Drawing.Size(72, 20)
        Me.txtTriggerPrice2.TabIndex = 26
        Me.txtTriggerPrice2.TabOnReturnKey = True
        Me.txtTriggerPrice2.Text = "0.00"
        Me.txtTriggerPrice2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrice2
        '
        Me.txtPrice2.AllowNegative = False
        Me.txtPrice2.AllowSpaces = False
        Me.txtPrice2.AllowSplChars = False
        Me.txtPrice2.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.txtPrice2.DataType = TradeStationMain.QUAVOTRA.MyStringType.Numeric
        Me.txtPrice2.DecimalPlaces = 2
        Me.txtPrice2.Location = New System.Drawing.Point(599, 69)
        Me.txtPrice2.MaxLength = 10
        Me.txtPrice2.Name = "txtPrice2"
        Me.txtPrice2.Required = False
        Me.txtPrice2.Size = New System.Drawing.Size(69, 20)
        Me.txtPrice2.TabIndex = 25
        Me.txtPrice2.TabOnReturnKey = True
        Me.txtPrice2.Text = "0.00"
        Me.txtPrice2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSymbol2
        '
        Me.txtSymbol2.AllowNegative = False
        Me.txtSymbol2.AllowSpaces = False
        Me.txtSymbol2.AllowSplChars = False
        Me.txtSymbol2.CaseType = TradeStationMain.QUAVOTRA.eCase.UPPER
        Me.txtSymbol2.DataType = TradeStationMain.QUAVOTRA.MyStringType.None
        Me.txtSymbol2.DecimalPlaces = 0
        Me.txtSymbol2.Location = New System.Drawing.Point(164, 72)
        Me.txtSymbol2.MaxLength = 50
        Me.txtSymbol2.Name = "txtSymbol2"
        Me.txtSymbol2.Required = False
        Me.txtSymbol2.Size = New System.Drawing.Size(130, 20)
        Me.txtSymbol2.TabIndex = 19
        Me.txtSymbol2.TabOnReturnKey = True
        '
        'txtTriggerPrice1
        '
        Me.txtTriggerPrice1.AllowNegative = False
        Me.txtTriggerPrice1.AllowSpaces = False
        Me.txtTriggerPrice1.AllowSplChars = False
        Me.txtTriggerPrice1.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.txtTriggerPrice1.DataType = TradeStationMain.QUAVOTRA.MyStringType.Numeric
        Me.txtTriggerPrice1.DecimalPlaces = 2
        Me.txtTriggerPrice1.Enabled = False
        Me.txtTriggerPrice1.Location = New System.Drawing.Point(672, 23)
        Me.txtTriggerPrice1.MaxLength = 10
        Me.txtTriggerPrice1.Name = "txtTriggerPrice1"
        Me.txtTriggerPrice1.Required = False
        Me.txtTriggerPrice1.Size = New System.Drawing.Size(72, 20)
        Me.txtTriggerPrice1.TabIndex = 11
        Me.txtTriggerPrice1.TabOnReturnKey = True
        Me.txtTriggerPrice1.Text = "0.00"
        Me.txtTriggerPrice1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrice1
        '
        Me.txtPrice1.AllowNegative = False
        Me.txtPrice1.AllowSpaces = False
        Me.txtPrice1.AllowSplChars = False
        Me.txtPrice1.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.txtPrice1.DataType = TradeStationMain.QUAVOTRA.MyStringType.Numeric
        Me.txtPrice1.DecimalPlaces = 2
        Me.txtPrice1.Location = New System.Drawing.Point(600, 23)
        Me.txtPrice1.MaxLength = 10
        Me.txtPrice1.Name = "txtPrice1"
        Me.txtPrice1.Required = False
        Me.txtPrice1.Size = New System.Drawing.Size(69, 20)
        Me.txtPrice1.TabIndex = 10
        Me.txtPrice1.TabOnReturnKey = True
        Me.txtPrice1.Text = "0.00"
        Me.txtPrice1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSymbol1
        '
        Me.txtSymbol1.AllowNegative = False
        Me.txtSymbol1.AllowSpaces = False
        Me.txtSymbol1.AllowSplChars = False
        Me.txtSymbol1.CaseType = TradeStationMain.QUAVOTRA.eCase.UPPER
        Me.txtSymbol1.DataType = TradeStationMain.QUAVOTRA.MyStringType.None
        Me.txtSymbol1.DecimalPlaces = 0
        Me.txtSymbol1.Location = New System.Drawing.Point(165, 26)
        Me.txtSymbol1.MaxLength = 50
        Me.txtSymbol1.Name = "txtSymbol1"
        Me.txtSymbol1.Required = False
        Me.txtSymbol1.Size = New System.Drawing.Size(130, 20)
        Me.txtSymbol1.TabIndex = 4
        Me.txtSymbol1.TabOnReturnKey = True
        '
        'quavotraClientCode
        '
        Me.quavotraClientCode.AllowNegative = False
        Me.quavotraClientCode.AllowSpaces = False
        Me.quavotraClientCode.AllowSplChars = False
        Me.quavotraClientCode.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.quavotraClientCode.DataType = TradeStationMain.QUAVOTRA.MyStringType.None
        Me.quavotraClientCode.DecimalPlaces = 0
        Me.quavotraClientCode.Location = New System.Drawing.Point(101, 122)
        Me.quavotraClientCode.Name = "quavotraClientCode"
        Me.quavotraClientCode.Required = False
        Me.quavotraClientCode.Size = New System.Drawing.Size(100, 20)
        Me.quavotraClientCode.TabIndex = 32
        Me.quavotraClientCode.TabOnReturnKey = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(100, 108)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(58, 13)
        Me.Label12.TabIndex = 65
        Me.Label12.Text = "ClientCode"
        '
        'txtDiscQty
        '
        Me.txtDiscQty.AllowNegative = False
        Me.txtDiscQty.AllowSpaces = False
        Me.txtDiscQty.AllowSplChars = False
        Me.txtDiscQty.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.txtDiscQty.DataType = TradeStationMain.QUAVOTRA.MyStringType.Numeric
        Me.txtDiscQty.DecimalPlaces = 0
        Me.txtDiscQty.Enabled = False
        Me.txtDiscQty.Location = New System.Drawing.Point(9, 122)
        Me.txtDiscQty.MaxLength = 10
        Me.txtDiscQty.Name = "txtDiscQty"
        Me.txtDiscQty.Required = False
        Me.txtDiscQty.Size = New System.Drawing.Size(88, 20)
        Me.txtDiscQty.TabIndex = 31
        Me.txtDiscQty.TabOnReturnKey = True
        Me.txtDiscQty.Text = "0"
        '
        'lblDiscQty
        '
        Me.lblDiscQty.AutoSize = True
        Me.lblDiscQty.Location = New System.Drawing.Point(10, 109)
        Me.lblDiscQty.Name = "lblDiscQty"
        Me.lblDiscQty.Size = New System.Drawing.Size(64, 13)
        Me.lblDiscQty.TabIndex = 67
        Me.lblDiscQty.Text = "Disc Qty.(%)"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnClose)
        Me.GroupBox1.Controls.Add(Me.btnPlace)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 98)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(961, 54)
        Me.GroupBox1.TabIndex = 69
        Me.GroupBox1.TabStop = False
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(293, 19)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 71
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnPlace
        '
        Me.btnPlace.Location = New System.Drawing.Point(212, 20)
        Me.btnPlace.Name = "btnPlace"
        Me.btnPlace.Size = New System.Drawing.Size(75, 23)
        Me.btnPlace.TabIndex = 19
        Me.btnPlace.Text = "&Place"
        Me.btnPlace.UseVisualStyleBackColor = True
        '
        'lblTotalQty2
        '
        Me.lblTotalQty2.AutoSize = True
        Me.lblTotalQty2.Location = New System.Drawing.Point(749, 51)
        Me.lblTotalQty2.Name = "lblTotalQty2"
        Me.lblTotalQty2.Size = New System.Drawing.Size(53, 13)
        Me.lblTotalQty2.TabIndex = 70
        Me.lblTotalQty2.Text = "Total Qty."
        '
        'SimultaneousOrder
        '
        Me.AcceptButton = Me.btnPlace
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(971, 163)
        Me.Controls.Add(Me.lblTotalQty2)
        Me.Controls.Add(Me.txtDiscQty)
        Me.Controls.Add(Me.lblDiscQty)
        Me.Controls.Add(Me.quavotraClientCode)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.quavotraValidUpTo2)
        Me.Controls.Add(Me.cmbValidity2)
        Me.Controls.Add(Me.quavotraValidUpTo1)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.cmbValidity1)
        Me.Controls.Add(Me.txtTriggerPrice2)
        Me.Controls.Add(Me.txtPrice2)
        Me.Controls.Add(Me.quavotraTotalQty2)
        Me.Controls.Add(Me.cmbOrderType2)
        Me.Controls.Add(Me.txtSymbol2)
        Me.Controls.Add(Me.cmbOptType2)
        Me.Controls.Add(Me.cmbStrikePrice2)
        Me.Controls.Add(Me.cmbExpiry2)
        Me.Controls.Add(Me.cmbSeries2)
        Me.Controls.Add(Me.cmbExchType2)
        Me.Controls.Add(Me.cmbExch2)
        Me.Controls.Add(Me.cmbBuySell2)
        Me.Controls.Add(Me.txtTriggerPrice1)
        Me.Controls.Add(Me.txtPrice1)
        Me.Controls.Add(Me.quavotraTotalQty1)
        Me.Controls.Add(Me.lblTotalQty)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.cmbOrderType1)
        Me.Controls.Add(Me.txtSymbol1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmbOptType1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cmbStrikePrice1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmbExpiry1)
        Me.Controls.Add(Me.cmbSeries1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbExchType)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbExch)
        Me.Controls.Add(Me.Exch)
        Me.Controls.Add(Me.cmbBuySell1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.Name = "SimultaneousOrder"
        Me.ShowIcon = False
        Me.Text = "Simultaneous Order"
        CType(Me.quavotraTotalQty1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.quavotraTotalQty2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbBuySell1 As System.Windows.Forms.ComboBox
    Friend WithEvents Exch As System.Windows.Forms.Label
    Friend WithEvents cmbExch As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
