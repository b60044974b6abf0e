<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOrderOdin
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmbExchange = New System.Windows.Forms.ComboBox()
        Me.cmbOrderType = New System.Windows.Forms.ComboBox()
        Me.lblExchange = New System.Windows.Forms.Label()
        Me.lblOrdertype = New System.Windows.Forms.Label()
        Me.lblCode = New System.Windows.Forms.Label()
        Me.lblSymbol = New System.Windows.Forms.Label()
        Me.lblSeries = New System.Windows.Forms.Label()
        Me.lblTotalQty = New System.Windows.Forms.Label()
        Me.lblPrice = New System.Windows.Forms.Label()
        Me.lblClientCode = New System.Windows.Forms.Label()
        Me.lblDisQty = New System.Windows.Forms.Label()
        Me.lblTrigPrice = New System.Windows.Forms.Label()
        Me.cmbValidity = New System.Windows.Forms.ComboBox()
        Me.lblValidity = New System.Windows.Forms.Label()
        Me.btnSubmit = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.cmbProCli = New System.Windows.Forms.ComboBox()
        Me.lblProCli = New System.Windows.Forms.Label()
        Me.lblAliasCode = New System.Windows.Forms.Label()
        Me.lblValidityUpToEQ = New System.Windows.Forms.Label()
        Me.dtValidUpToEQ = New System.Windows.Forms.DateTimePicker()
        Me.lblNote = New System.Windows.Forms.Label()
        Me.quavotraAliasCode = New TradeStationMain.QUAVOTRA()
        Me.quavotraTrigPrice = New TradeStationMain.QUAVOTRA()
        Me.quavotraDisqty = New TradeStationMain.QUAVOTRA()
        Me.quavotraClientCode = New TradeStationMain.QUAVOTRA()
        Me.quavotraPrice = New TradeStationMain.QUAVOTRA()
        Me.quavotraTotalQty = New TradeStationMain.QUAVOTRA()
        Me.quavotraSeries = New TradeStationMain.QUAVOTRA()
        Me.quavotraSymbol = New TradeStationMain.QUAVOTRA()
        Me.quavotraCode = New TradeStationMain.QUAVOTRA()
        Me.lbltrail = New System.Windows.Forms.Label()
        Me.QuavotraTrail = New TradeStationMain.QUAVOTRA()
        Me.lblavailablemargin = New System.Windows.Forms.Label()
        Me.lblAvailM = New System.Windows.Forms.Label()
        Me.lblrequiredMargin = New System.Windows.Forms.Label()
        Me.lblRequiredM = New System.Windows.Forms.Label()
        Me.pcbVtdInfo = New System.Windows.Forms.PictureBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnrefreshMargin = New System.Windows.Forms.Button()
        Me.lblrefresh = New System.Windows.Forms.Label()
        Me.btnOC = New System.Windows.Forms.Button()
        Me.chkMTF = New System.Windows.Forms.CheckBox()
        CType(Me.pcbVtdInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbExchange
        '
        Me.cmbExchange.ForeColor = System.Drawing.Color.Black
        Me.cmbExchange.FormattingEnabled = True
        Me.cmbExchange.Items.AddRange(New Object() {"NSE", "BSE"})
        Me.cmbExchange.Location = New System.Drawing.Point(5, 19)
        Me.cmbExchange.Name = "cmbExchange"
        Me.cmbExchange.Size = New System.Drawing.Size(61, 21)
        Me.cmbExchange.TabIndex = 0
        '
        'cmbOrderType
        '
        Me.cmbOrderType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrderType.ForeColor = System.Drawing.Color.Black
        Me.cmbOrderType.FormattingEnabled = True
        Me.cmbOrderType.Items.AddRange(New Object() {"RL", "SL"})
        Me.cmbOrderType.Location = New System.Drawing.Point(69, 19)
        Me.cmbOrderType.Name = "cmbOrderType"
        Me.cmbOrderType.Size = New System.Drawing.Size(48, 21)
        Me.cmbOrderType.TabIndex = 1
        '
        'lblExchange
        '
        Me.lblExchange.AutoSize = True
        Me.lblExchange.BackColor = System.Drawing.Color.Transparent
        Me.lblExchange.ForeColor = System.Drawing.Color.White
        Me.lblExchange.Location = New System.Drawing.Point(8, 4)
        Me.lblExchange.Name = "lblExchange"
        Me.lblExchange.Size = New System.Drawing.Size(31, 13)
        Me.lblExchange.TabIndex = 24
        Me.lblExchange.Text = "Exch"
        '
        'lblOrdertype
        '
        Me.lblOrdertype.AutoSize = True
        Me.lblOrdertype.BackColor = System.Drawing.Color.Transparent
        Me.lblOrdertype.ForeColor = System.Drawing.Color.White
        Me.lblOrdertype.Location = New System.Drawing.Point(66, 4)
        Me.lblOrdertype.Name = "lblOrdertype"
        Me.lblOrdertype.Size = New System.Drawing.Size(60, 13)
        Me.lblOrdertype.TabIndex = 25
        Me.lblOrdertype.Text = "Order Type"
        '
        'lblCode
        '
        Me.lblCode.AutoSize = True
        Me.lblCode.BackColor = System.Drawing.Color.Transparent
        Me.lblCode.ForeColor = System.Drawing.Color.White
        Me.lblCode.Location = New System.Drawing.Point(129, 5)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(32, 13)
        Me.lblCode.TabIndex = 26
        Me.lblCode.Text = "Code"
        '
        'lblSymbol
        '
        Me.lblSymbol.AutoSize = True
        Me.lblSymbol.BackColor = System.Drawing.Color.Transparent
        Me.lblSymbol.ForeColor = System.Drawing.Color.White
        Me.lblSymbol.Location = New System.Drawing.Point(194, 4)
        Me.lblSymbol.Name = "lblSymbol"
        Me.lblSymbol.Size = New System.Drawing.Size(41, 13)
        Me.lblSymbol.TabIndex = 27
        Me.lblSymbol.Text = "Symbol"
        '
        'lblSeries
        '
        Me.lblSeries.AutoSize = True
        Me.lblSeries.BackColor = System.Drawing.Color.Transparent
        Me.lblSeries.ForeColor = System.Drawing.Color.White
        Me.lblSeries.Location = New System.Drawing.Point(305, 4)
        Me.lblSeries.Name = "lblSeries"
        Me.lblSeries.Size = New System.Drawing.Size(36, 13)
        Me.lblSeries.TabIndex = 28
        Me.lblSeries.Text = "Series"
        '
        'lblTotalQty
        '
        Me.lblTotalQty.AutoSize = True
        Me.lblTotalQty.BackColor = System.Drawing.Color.Transparent
        Me.lblTotalQty.ForeColor = System.Drawing.Color.White
        Me.lblTotalQty.Location = New System.Drawing.Point(343, 6)
        Me.lblTotalQty.Name = "lblTotalQty"
        Me.lblTotalQty.Size = New System.Drawing.Size(50, 13)
        Me.lblTotalQty.TabIndex = 29
        Me.lblTotalQty.Text = "Total Qty"
        '
        'lblPrice
        '
        Me.lblPrice.AutoSize = True
        Me.lblPrice.BackColor = System.Drawing.Color.Transparent
        Me.lblPrice.ForeColor = System.Drawing.Color.White
        Me.lblPrice.Location = New System.Drawing.Point(404, 6)
        Me.lblPrice.Name = "lblPrice"
        Me.lblPrice.Size = New System.Drawing.Size(31, 13)
        Me.lblPrice.TabIndex = 30
        Me.lblPrice.Text = "Price"
        '
        'lblClientCode
        '
        Me.lblClientCode.AutoSize = True
        Me.lblClientCode.BackColor = System.Drawing.Color.Transparent
        Me.lblClientCode.ForeColor = System.Drawing.Color.White
        Me.lblClientCode.Location = New System.Drawing.Point(530, 5)
        Me.lblClientCode.Name = "lblClientCode"
        Me.lblClientCode.Size = New System.Drawing.Size(61, 13)
        Me.lblClientCode.TabIndex = 35
        Me.lblClientCode.Text = "Client Code"
        '
        'lblDisQty
        '
        Me.lblDisQty.AutoSize = True
        Me.lblDisQty.BackColor = System.Drawing.Color.Transparent
        Me.lblDisQty.ForeColor = System.Drawing.Color.White
        Me.lblDisQty.Location = New System.Drawing.Point(6, 48)
        Me.lblDisQty.Name = "lblDisQty"
        Me.lblDisQty.Size = New System.Drawing.Size(44, 13)
        Me.lblDisQty.TabIndex = 37
        Me.lblDisQty.Text = "Dis. Qty"
        '
        'lblTrigPrice
        '
        Me.lblTrigPrice.AutoSize = True
        Me.lblTrigPrice.BackColor = System.Drawing.Color.Transparent
        Me.lblTrigPrice.ForeColor = System.Drawing.Color.White
        Me.lblTrigPrice.Location = New System.Drawing.Point(52, 48)
        Me.lblTrigPrice.Name = "lblTrigPrice"
        Me.lblTrigPrice.Size = New System.Drawing.Size(55, 13)
        Me.lblTrigPrice.TabIndex = 41
        Me.lblTrigPrice.Text = "Trig. Price"
        '
        'cmbValidity
        '
        Me.cmbValidity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbValidity.ForeColor = System.Drawing.Color.Black
        Me.cmbValidity.FormattingEnabled = True
        Me.cmbValidity.Items.AddRange(New Object() {"DAY", "IOC"})
        Me.cmbValidity.Location = New System.Drawing.Point(171, 62)
        Me.cmbValidity.Name = "cmbValidity"
        Me.cmbValidity.Size = New System.Drawing.Size(47, 21)
        Me.cmbValidity.TabIndex = 12
        '
        'lblValidity
        '
        Me.lblValidity.AutoSize = True
        Me.lblValidity.BackColor = System.Drawing.Color.Transparent
        Me.lblValidity.ForeColor = System.Drawing.Color.White
        Me.lblValidity.Location = New System.Drawing.Point(173, 47)
        Me.lblValidity.Name = "lblValidity"
        Me.lblValidity.Size = New System.Drawing.Size(40, 13)
        Me.lblValidity.TabIndex = 43
        Me.lblValidity.Text = "Validity"
        '
        'btnSubmit
        '
        Me.btnSubmit.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnSubmit.ForeColor = System.Drawing.Color.Black
        Me.btnSubmit.Location = New System.Drawing.Point(394, 60)
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Size = New System.Drawing.Size(55, 21)
        Me.btnSubmit.TabIndex = 15
        Me.btnSubmit.Text = "&Submit"
        Me.btnSubmit.UseVisualStyleBackColor = False
        '
        'btnClear
        '
        Me.btnClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnClear.ForeColor = System.Drawing.Color.Black
        Me.btnClear.Location = New System.Drawing.Point(449, 60)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(55, 21)
        Me.btnClear.TabIndex = 16
        Me.btnClear.Text = "&Close"
        Me.btnClear.UseVisualStyleBackColor = False
        '
        'cmbProCli
        '
        Me.cmbProCli.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProCli.ForeColor = System.Drawing.Color.Black
        Me.cmbProCli.FormattingEnabled = True
        Me.cmbProCli.Items.AddRange(New Object() {"CLI", "PRO"})
        Me.cmbProCli.Location = New System.Drawing.Point(463, 19)
        Me.cmbProCli.Name = "cmbProCli"
        Me.cmbProCli.Size = New System.Drawing.Size(60, 21)
        Me.cmbProCli.TabIndex = 7
        '
        'lblProCli
        '
        Me.lblProCli.AutoSize = True
        Me.lblProCli.BackColor = System.Drawing.Color.Transparent
        Me.lblProCli.ForeColor = System.Drawing.Color.White
        Me.lblProCli.Location = New System.Drawing.Point(467, 4)
        Me.lblProCli.Name = "lblProCli"
        Me.lblProCli.Size = New System.Drawing.Size(39, 13)
        Me.lblProCli.TabIndex = 32
        Me.lblProCli.Text = "Pro/Cli"
        '
        'lblAliasCode
        '
        Me.lblAliasCode.AutoSize = True
        Me.lblAliasCode.BackColor = System.Drawing.Color.Transparent
        Me.lblAliasCode.ForeColor = System.Drawing.Color.White
        Me.lblAliasCode.Location = New System.Drawing.Point(624, 3)
        Me.lblAliasCode.Name = "lblAliasCode"
        Me.lblAliasCode.Size = New System.Drawing.Size(65, 13)
        Me.lblAliasCode.TabIndex = 46
        Me.lblAliasCode.Text = "ALIAS Code"
        Me.lblAliasCode.Visible = False
        '
        'lblValidityUpToEQ
        '
        Me.lblValidityUpToEQ.AutoSize = True
        Me.lblValidityUpToEQ.BackColor = System.Drawing.Color.Transparent
        Me.lblValidityUpToEQ.ForeColor = System.Drawing.Color.White
        Me.lblValidityUpToEQ.Location = New System.Drawing.Point(248, 47)
        Me.lblValidityUpToEQ.Name = "lblValidityUpToEQ"
        Me.lblValidityUpToEQ.Size = New System.Drawing.Size(57, 13)
        Me.lblValidityUpToEQ.TabIndex = 102
        Me.lblValidityUpToEQ.Text = "Valid up to"
        '
        'dtValidUpToEQ
        '
        Me.dtValidUpToEQ.CustomFormat = "dd/MM/yyyy"
        Me.dtValidUpToEQ.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtValidUpToEQ.Location = New System.Drawing.Point(250, 62)
        Me.dtValidUpToEQ.Name = "dtValidUpToEQ"
        Me.dtValidUpToEQ.Size = New System.Drawing.Size(81, 20)
        Me.dtValidUpToEQ.TabIndex = 13
        '
        'lblNote
        '
        Me.lblNote.AutoSize = True
        Me.lblNote.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNote.ForeColor = System.Drawing.Color.Red
        Me.lblNote.Location = New System.Drawing.Point(8, 93)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(344, 13)
        Me.lblNote.TabIndex = 105
        Me.lblNote.Text = "Note:- Total Qty Displayed is Actual Pending Qty in Market."
        Me.lblNote.Visible = False
        '
        'quavotraAliasCode
        '
        Me.quavotraAliasCode.AllowNegative = False
        Me.quavotraAliasCode.AllowSpaces = False
        Me.quavotraAliasCode.AllowSplChars = False
        Me.quavotraAliasCode.CaseType = TradeStationMain.QUAVOTRA.eCase.UPPER
        Me.quavotraAliasCode.DataType = TradeStationMain.QUAVOTRA.MyStringType.AlphaNumeric
        Me.quavotraAliasCode.DecimalPlaces = 0
        Me.quavotraAliasCode.Location = New System.Drawing.Point(627, 19)
        Me.quavotraAliasCode.MaxLength = 15
        Me.quavotraAliasCode.Name = "quavotraAliasCode"
        Me.quavotraAliasCode.Required = False
        Me.quavotraAliasCode.Size = New System.Drawing.Size(97, 20)
        Me.quavotraAliasCode.TabIndex = 12
        Me.quavotraAliasCode.TabOnReturnKey = True
        Me.quavotraAliasCode.Visible = False
        '
        'quavotraTrigPrice
        '
        Me.quavotraTrigPrice.AllowNegative = False
        Me.quavotraTrigPrice.AllowSpaces = False
        Me.quavotraTrigPrice.AllowSplChars = False
        Me.quavotraTrigPrice.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.quavotraTrigPrice.DataType = TradeStationMain.QUAVOTRA.MyStringType.Numeric
        Me.quavotraTrigPrice.DecimalPlaces = 2
        Me.quavotraTrigPrice.ForeColor = System.Drawing.Color.Black
        Me.quavotraTrigPrice.Location = New System.Drawing.Point(49, 63)
        Me.quavotraTrigPrice.MaxLength = 8
        Me.quavotraTrigPrice.Name = "quavotraTrigPrice"
        Me.quavotraTrigPrice.Required = False
        Me.quavotraTrigPrice.Size = New System.Drawing.Size(59, 20)
        Me.quavotraTrigPrice.TabIndex = 10
        Me.quavotraTrigPrice.TabOnReturnKey = True
        Me.quavotraTrigPrice.Text = "0.00"
        Me.quavotraTrigPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'quavotraDisqty
        '
        Me.quavotraDisqty.AllowNegative = False
        Me.quavotraDisqty.AllowSpaces = False
        Me.quavotraDisqty.AllowSplChars = False
        Me.quavotraDisqty.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.quavotraDisqty.DataType = TradeStationMain.QUAVOTRA.MyStringType.Numeric
        Me.quavotraDisqty.DecimalPlaces = 0
        Me.quavotraDisqty.ForeColor = System.Drawing.Color.Black
        Me.quavotraDisqty.Location = New System.Drawing.Point(5, 63)
        Me.quavotraDisqty.MaxLength = 6
        Me.quavotraDisqty.Name = "quavotraDisqty"
        Me.quavotraDisqty.Required = False
        Me.quavotraDisqty.Size = New System.Drawing.Size(42, 20)
        Me.quavotraDisqty.TabIndex = 9
        Me.quavotraDisqty.TabOnReturnKey = True
        Me.quavotraDisqty.Text = "0"
        Me.quavotraDisqty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'quavotraClientCode
        '
        Me.quavotraClientCode.AllowNegative = False
        Me.quavotraClientCode.AllowSpaces = False
        Me.quavotraClientCode.AllowSplChars = False
        Me.quavotraClientCode.CaseType = TradeStationMain.QUAVOTRA.eCase.UPPER
        Me.quavotraClientCode.DataType = TradeStationMain.QUAVOTRA.MyStringType.AlphaNumeric
        Me.quavotraClientCode.DecimalPlaces = 0
        Me.quavotraClientCode.ForeColor = System.Drawing.Color.Black
        Me.quavotraClientCode.Location = New System.Drawing.Point(526, 19)
        Me.quavotraClientCode.MaxLength = 15
        Me.quavotraClientCode.Name = "quavotraClientCode"
        Me.quavotraClientCode.Required = False
        Me.quavotraClientCode.Size = New System.Drawing.Size(99, 20)
        Me.quavotraClientCode.TabIndex = 8
        Me.quavotraClientCode.TabOnReturnKey = True
        '
        'quavotraPrice
        '
        Me.quavotraPrice.AllowNegative = False
        Me.quavotraPrice.AllowSpaces = False
        Me.quavotraPrice.AllowSplChars = False
        Me.quavotraPrice.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.quavotraPrice.DataType = TradeStationMain.QUAVOTRA.MyStringType.Numeric
        Me.quavotraPrice.DecimalPlaces = 2
        Me.quavotraPrice.ForeColor = System.Drawing.Color.Black
        Me.quavotraPrice.Location = New System.Drawing.Point(400, 20)
        Me.quavotraPrice.MaxLength = 8
        Me.quavotraPrice.Name = "quavotraPrice"
        Me.quavotraPrice.Required = False
        Me.quavotraPrice.Size = New System.Drawing.Size(60, 20)
        Me.quavotraPrice.TabIndex = 6
        Me.quavotraPrice.TabOnReturnKey = True
        Me.quavotraPrice.Text = "0.00"
        Me.quavotraPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'quavotraTotalQty
        '
        Me.quavotraTotalQty.AllowNegative = False
        Me.quavotraTotalQty.AllowSpaces = False
        Me.quavotraTotalQty.AllowSplChars = False
        Me.quavotraTotalQty.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.quavotraTotalQty.DataType = TradeStationMain.QUAVOTRA.MyStringType.Numeric
        Me.quavotraTotalQty.DecimalPlaces = 0
        Me.quavotraTotalQty.ForeColor = System.Drawing.Color.Black
        Me.quavotraTotalQty.Location = New System.Drawing.Point(339, 20)
        Me.quavotraTotalQty.MaxLength = 10
        Me.quavotraTotalQty.Name = "quavotraTotalQty"
        Me.quavotraTotalQty.Required = False
        Me.quavotraTotalQty.Size = New System.Drawing.Size(57, 20)
        Me.quavotraTotalQty.TabIndex = 5
        Me.quavotraTotalQty.TabOnReturnKey = True
        Me.quavotraTotalQty.Text = "0"
        Me.quavotraTotalQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'quavotraSeries
        '
        Me.quavotraSeries.AllowNegative = False
        Me.quavotraSeries.AllowSpaces = False
        Me.quavotraSeries.AllowSplChars = False
        Me.quavotraSeries.BackColor = System.Drawing.Color.White
        Me.quavotraSeries.CaseType = TradeStationMain.QUAVOTRA.eCase.UPPER
        Me.quavotraSeries.DataType = TradeStationMain.QUAVOTRA.MyStringType.None
        Me.quavotraSeries.DecimalPlaces = 0
        Me.quavotraSeries.ForeColor = System.Drawing.Color.Black
        Me.quavotraSeries.Location = New System.Drawing.Point(308, 20)
        Me.quavotraSeries.Name = "quavotraSeries"
        Me.quavotraSeries.Required = False
        Me.quavotraSeries.Size = New System.Drawing.Size(27, 20)
        Me.quavotraSeries.TabIndex = 4
        Me.quavotraSeries.TabOnReturnKey = True
        '
        'quavotraSymbol
        '
        Me.quavotraSymbol.AllowNegative = False
        Me.quavotraSymbol.AllowSpaces = False
        Me.quavotraSymbol.AllowSplChars = True
        Me.quavotraSymbol.BackColor = System.Drawing.Color.White
        Me.quavotraSymbol.CaseType = TradeStationMain.QUAVOTRA.eCase.UPPER
        Me.quavotraSymbol.DataType = TradeStationMain.QUAVOTRA.MyStringType.AlphaNumeric
        Me.quavotraSymbol.DecimalPlaces = 0
        Me.quavotraSymbol.ForeColor = System.Drawing.Color.Black
        Me.quavotraSymbol.Location = New System.Drawing.Point(189, 20)
        Me.quavotraSymbol.Name = "quavotraSymbol"
        Me.quavotraSymbol.Required = False
        Me.quavotraSymbol.Size = New System.Drawing.Size(115, 20)
        Me.quavotraSymbol.TabIndex = 3
        Me.quavotraSymbol.TabOnReturnKey = True
        '
        'quavotraCode
        '
        Me.quavotraCode.AllowNegative = False
        Me.quavotraCode.AllowSpaces = False
        Me.quavotraCode.AllowSplChars = False
        Me.quavotraCode.BackColor = System.Drawing.Color.White
        Me.quavotraCode.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.quavotraCode.DataType = TradeStationMain.QUAVOTRA.MyStringType.Numeric
        Me.quavotraCode.DecimalPlaces = 0
        Me.quavotraCode.ForeColor = System.Drawing.Color.Black
        Me.quavotraCode.Location = New System.Drawing.Point(120, 20)
        Me.quavotraCode.Name = "quavotraCode"
        Me.quavotraCode.Required = False
        Me.quavotraCode.Size = New System.Drawing.Size(66, 20)
        Me.quavotraCode.TabIndex = 2
        Me.quavotraCode.TabOnReturnKey = True
        '
        'lbltrail
        '
        Me.lbltrail.AutoSize = True
        Me.lbltrail.ForeColor = System.Drawing.Color.White
        Me.lbltrail.Location = New System.Drawing.Point(334, 45)
        Me.lbltrail.Name = "lbltrail"
        Me.lbltrail.Size = New System.Drawing.Size(27, 13)
        Me.lbltrail.TabIndex = 107
        Me.lbltrail.Text = "Trail"
        Me.lbltrail.Visible = False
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
        Me.QuavotraTrail.Location = New System.Drawing.Point(332, 61)
        Me.QuavotraTrail.MaxLength = 8
        Me.QuavotraTrail.Name = "QuavotraTrail"
        Me.QuavotraTrail.Required = False
        Me.QuavotraTrail.Size = New System.Drawing.Size(59, 20)
        Me.QuavotraTrail.TabIndex = 108
        Me.QuavotraTrail.TabOnReturnKey = True
        Me.QuavotraTrail.Text = "0.00"
        Me.QuavotraTrail.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.QuavotraTrail.Visible = False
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
        'lblAvailM
        '
        Me.lblAvailM.AutoSize = True
        Me.lblAvailM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAvailM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAvailM.ForeColor = System.Drawing.Color.White
        Me.lblAvailM.Location = New System.Drawing.Point(4, 19)
        Me.lblAvailM.Name = "lblAvailM"
        Me.lblAvailM.Size = New System.Drawing.Size(104, 27)
        Me.lblAvailM.TabIndex = 110
        Me.lblAvailM.Text = "0"
        Me.lblAvailM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblrequiredMargin
        '
        Me.lblrequiredMargin.AutoSize = True
        Me.lblrequiredMargin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblrequiredMargin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblrequiredMargin.ForeColor = System.Drawing.Color.White
        Me.lblrequiredMargin.Location = New System.Drawing.Point(115, 1)
        Me.lblrequiredMargin.Name = "lblrequiredMargin"
        Me.lblrequiredMargin.Size = New System.Drawing.Size(104, 17)
        Me.lblrequiredMargin.TabIndex = 111
        Me.lblrequiredMargin.Text = "Required Margin"
        Me.lblrequiredMargin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        'pcbVtdInfo
        '
        Me.pcbVtdInfo.BackgroundImage = My.Resources.Resources.question
        Me.pcbVtdInfo.Location = New System.Drawing.Point(218, 56)
        Me.pcbVtdInfo.Name = "pcbVtdInfo"
        Me.pcbVtdInfo.Size = New System.Drawing.Size(31, 30)
        Me.pcbVtdInfo.TabIndex = 104
        Me.pcbVtdInfo.TabStop = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnrefreshMargin, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblRequiredM, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblAvailM, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblavailablemargin, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblrequiredMargin, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblrefresh, 2, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(5, 108)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(279, 47)
        Me.TableLayoutPanel1.TabIndex = 114
        '
        'btnrefreshMargin
        '
        Me.btnrefreshMargin.Image = My.Resources.Resources.icons8_refresh_24
        Me.btnrefreshMargin.Location = New System.Drawing.Point(226, 22)
        Me.btnrefreshMargin.Name = "btnrefreshMargin"
        Me.btnrefreshMargin.Size = New System.Drawing.Size(49, 21)
        Me.btnrefreshMargin.TabIndex = 115
        Me.btnrefreshMargin.UseVisualStyleBackColor = True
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
        'btnOC
        '
        Me.btnOC.Location = New System.Drawing.Point(292, 130)
        Me.btnOC.Name = "btnOC"
        Me.btnOC.Size = New System.Drawing.Size(60, 21)
        Me.btnOC.TabIndex = 116
        Me.btnOC.Text = "Charges"
        Me.btnOC.UseVisualStyleBackColor = True
        '
        'chkMTF
        '
        Me.chkMTF.AutoSize = True
        Me.chkMTF.BackColor = System.Drawing.Color.DarkGreen
        Me.chkMTF.ForeColor = System.Drawing.Color.White
        Me.chkMTF.Location = New System.Drawing.Point(387, 134)
        Me.chkMTF.Name = "chkMTF"
        Me.chkMTF.Size = New System.Drawing.Size(48, 17)
        Me.chkMTF.TabIndex = 117
        Me.chkMTF.Text = "MTF"
        Me.chkMTF.UseVisualStyleBackColor = False
        Me.chkMTF.Visible = False
        '
        'frmOrderOdin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DarkGreen
        Me.ClientSize = New System.Drawing.Size(726, 159)
        Me.Controls.Add(Me.chkMTF)
        Me.Controls.Add(Me.btnOC)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.QuavotraTrail)
        Me.Controls.Add(Me.lbltrail)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.pcbVtdInfo)
        Me.Controls.Add(Me.lblValidityUpToEQ)
        Me.Controls.Add(Me.dtValidUpToEQ)
        Me.Controls.Add(Me.lblAliasCode)
        Me.Controls.Add(Me.quavotraAliasCode)
        Me.Controls.Add(Me.lblProCli)
        Me.Controls.Add(Me.cmbProCli)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSubmit)
        Me.Controls.Add(Me.lblValidity)
        Me.Controls.Add(Me.cmbValidity)
        Me.Controls.Add(Me.lblTrigPrice)
        Me.Controls.Add(Me.quavotraTrigPrice)
        Me.Controls.Add(Me.lblDisQty)
        Me.Controls.Add(Me.quavotraDisqty)
        Me.Controls.Add(Me.lblClientCode)
        Me.Controls.Add(Me.quavotraClientCode)
        Me.Controls.Add(Me.lblPrice)
        Me.Controls.Add(Me.lblTotalQty)
        Me.Controls.Add(Me.lblSeries)
        Me.Controls.Add(Me.lblSymbol)
        Me.Controls.Add(Me.lblCode)
        Me.Controls.Add(Me.lblOrdertype)
        Me.Controls.Add(Me.lblExchange)
        Me.Controls.Add(Me.quavotraPrice)
        Me.Controls.Add(Me.quavotraTotalQty)
        Me.Controls.Add(Me.quavotraSeries)
        Me.Controls.Add(Me.quavotraSymbol)
        Me.Controls.Add(Me.quavotraCode)
        Me.Controls.Add(Me.cmbOrderType)
        Me.Controls.Add(Me.cmbExchange)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOrderOdin"
        Me.Text = "Order Window"
        CType(Me.pcbVtdInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbExchange As System.Windows.Forms.ComboBox
    Friend WithEvents cmbOrderType As System.Windows.Forms.ComboBox
    Friend WithEvents cmbOrderFor As System.Windows.Forms.ComboBox
    Friend WithEvents quavotraCode As QUAVOTRA
    Friend WithEvents quavotraSymbol As QUAVOTRA
    Friend WithEvents quavotraSeries As QUAVOTRA
    Friend WithEvents quavotraTotalQty As QUAVOTRA
    Friend WithEvents quavotraPrice As QUAVOTRA
    Friend WithEvents lblExchange As System.Windows.Forms.Label
    Friend WithEvents lblOrdertype As System.Windows.Forms.Label
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents lblSymbol As System.Windows.Forms.Label
    Friend WithEvents lblSeries As System.Windows.Forms.Label
    Friend WithEvents lblTotalQty As System.Windows.Forms.Label
    Friend WithEvents lblPrice As System.Windows.Forms.Label
    Friend WithEvents quavotraClientCode As QUAVOTRA
    Friend WithEvents lblClientCode As System.Windows.Forms.Label
    Friend WithEvents quavotraDisqty As QUAVOTRA
    Friend WithEvents lblDisQty As System.Windows.Forms.Label
    Friend WithEvents quavotraTrigPrice As QUAVOTRA
    Friend WithEvents lblTrigPrice As System.Windows.Forms.Label
    Friend WithEvents cmbValidity As System.Windows.Forms.ComboBox
    Friend WithEvents lblValidity As System.Windows.Forms.Label
    Friend WithEvents btnSubmit As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents cmbProCli As System.Windows.Forms.ComboBox
    Friend WithEvents lblProCli As System.Windows.Forms.Label
    Friend WithEvents quavotraAliasCode As QUAVOTRA
    Friend WithEvents lblAliasCode As System.Windows.Forms.Label
    Friend WithEvents lblValidityUpToEQ As System.Windows.Forms.Label
    Friend WithEvents dtValidUpToEQ As System.Windows.Forms.DateTimePicker
    Friend WithEvents pcbVtdInfo As System.Windows.Forms.PictureBox
    Friend WithEvents lblNote As System.Windows.Forms.Label
    Friend WithEvents lbltrail As System.Windows.Forms.Label
    Friend WithEvents QuavotraTrail As QUAVOTRA
    Friend WithEvents lblavailablemargin As Label
    Friend WithEvents lblAvailM As Label
    Friend WithEvents lblrequiredMargin As Label
    Friend WithEvents lblRequiredM As Label
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents lblrefresh As Label
    Friend WithEvents btnrefreshMargin As Button
    Friend WithEvents btnOC As Button
    Friend WithEvents chkMTF As CheckBox
End Class
