<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SuperMultiple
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SuperMultiple))
        Me.btnSubmit = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.GBoxExch = New System.Windows.Forms.GroupBox()
        Me.lblsmolink = New System.Windows.Forms.LinkLabel()
        Me.quavotraClientCode = New TradeStationMain.QUAVOTRA()
        Me.lblClientCodeEQ = New System.Windows.Forms.Label()
        Me.cmbBuySell = New System.Windows.Forms.ComboBox()
        Me.PanelMarketDepth = New System.Windows.Forms.Panel()
        Me.lblLTR = New System.Windows.Forms.Label()
        Me.MarketDepthControl1 = New TradeStationMain.MarketDepthControl()
        Me.lblFullName = New System.Windows.Forms.Label()
        Me.lblPercentage = New System.Windows.Forms.Label()
        Me.lblLastRate = New System.Windows.Forms.Label()
        Me.GbxLineSplit = New System.Windows.Forms.GroupBox()
        Me.gbAtMarket = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.QuavotraPri_LimitPrice = New TradeStationMain.QUAVOTRA()
        Me.quavotraPri_TrigPrice = New TradeStationMain.QUAVOTRA()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.quavotraSeries = New System.Windows.Forms.ComboBox()
        Me.rdbBSE = New System.Windows.Forms.RadioButton()
        Me.rdbNSE = New System.Windows.Forms.RadioButton()
        Me.lblAliasCode = New System.Windows.Forms.Label()
        Me.quavotraAliasCode = New TradeStationMain.QUAVOTRA()
        Me.lblTotalQty = New System.Windows.Forms.Label()
        Me.lblSeries = New System.Windows.Forms.Label()
        Me.lblSymbol = New System.Windows.Forms.Label()
        Me.lblCode = New System.Windows.Forms.Label()
        Me.lblExchange = New System.Windows.Forms.Label()
        Me.quavotraTotalQty = New TradeStationMain.QUAVOTRA()
        Me.quavotraSymbol = New TradeStationMain.QUAVOTRA()
        Me.quavotraCode = New TradeStationMain.QUAVOTRA()
        Me.cmbExchange = New System.Windows.Forms.ComboBox()
        Me.gbSLOrder = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.quavotraTrigPrice = New TradeStationMain.QUAVOTRA()
        Me.quavotraPrice = New TradeStationMain.QUAVOTRA()
        Me.quavotraTrail = New TradeStationMain.QUAVOTRA()
        Me.lblTrigPrice = New System.Windows.Forms.Label()
        Me.lblPrice = New System.Windows.Forms.Label()
        Me.pbHideMD = New System.Windows.Forms.PictureBox()
        Me.IL_Hide_Unhide = New System.Windows.Forms.ImageList(Me.components)
        Me.lblNoScrip = New System.Windows.Forms.Label()
        Me.gbLimitOrder = New System.Windows.Forms.GroupBox()
        Me.QuavotraLimitPrice = New TradeStationMain.QUAVOTRA()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Quavotra1 = New TradeStationMain.QUAVOTRA()
        Me.GBoxExch.SuspendLayout()
        Me.PanelMarketDepth.SuspendLayout()
        Me.gbAtMarket.SuspendLayout()
        Me.gbSLOrder.SuspendLayout()
        CType(Me.pbHideMD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbLimitOrder.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSubmit
        '
        Me.btnSubmit.BackColor = System.Drawing.Color.Transparent
        Me.btnSubmit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSubmit.ForeColor = System.Drawing.Color.Black
        Me.btnSubmit.Location = New System.Drawing.Point(57, 205)
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Size = New System.Drawing.Size(75, 23)
        Me.btnSubmit.TabIndex = 13
        Me.btnSubmit.Text = "&Place"
        Me.btnSubmit.UseVisualStyleBackColor = False
        '
        'btnClear
        '
        Me.btnClear.BackColor = System.Drawing.Color.Transparent
        Me.btnClear.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClear.ForeColor = System.Drawing.Color.Black
        Me.btnClear.Location = New System.Drawing.Point(161, 204)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(75, 23)
        Me.btnClear.TabIndex = 14
        Me.btnClear.Text = "&Close"
        Me.btnClear.UseVisualStyleBackColor = False
        '
        'GBoxExch
        '
        Me.GBoxExch.BackColor = System.Drawing.Color.Transparent
        Me.GBoxExch.Controls.Add(Me.lblsmolink)
        Me.GBoxExch.Controls.Add(Me.quavotraClientCode)
        Me.GBoxExch.Controls.Add(Me.lblClientCodeEQ)
        Me.GBoxExch.Controls.Add(Me.cmbBuySell)
        Me.GBoxExch.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.GBoxExch.Location = New System.Drawing.Point(3, -4)
        Me.GBoxExch.Name = "GBoxExch"
        Me.GBoxExch.Size = New System.Drawing.Size(375, 45)
        Me.GBoxExch.TabIndex = 0
        Me.GBoxExch.TabStop = False
        '
        'lblsmolink
        '
        Me.lblsmolink.AutoSize = True
        Me.lblsmolink.BackColor = System.Drawing.Color.Transparent
        Me.lblsmolink.LinkColor = System.Drawing.Color.White
        Me.lblsmolink.Location = New System.Drawing.Point(280, 19)
        Me.lblsmolink.Name = "lblsmolink"
        Me.lblsmolink.Size = New System.Drawing.Size(69, 13)
        Me.lblsmolink.TabIndex = 99
        Me.lblsmolink.TabStop = True
        Me.lblsmolink.Text = "TM Scrip List"
        '
        'quavotraClientCode
        '
        Me.quavotraClientCode.AllowNegative = False
        Me.quavotraClientCode.AllowSpaces = False
        Me.quavotraClientCode.AllowSplChars = False
        Me.quavotraClientCode.CaseType = TradeStationMain.QUAVOTRA.eCase.UPPER
        Me.quavotraClientCode.DataType = TradeStationMain.QUAVOTRA.MyStringType.AlphaNumeric
        Me.quavotraClientCode.DecimalPlaces = 0
        Me.quavotraClientCode.Location = New System.Drawing.Point(168, 15)
        Me.quavotraClientCode.Name = "quavotraClientCode"
        Me.quavotraClientCode.Required = False
        Me.quavotraClientCode.Size = New System.Drawing.Size(111, 20)
        Me.quavotraClientCode.TabIndex = 1
        Me.quavotraClientCode.TabOnReturnKey = True
        '
        'lblClientCodeEQ
        '
        Me.lblClientCodeEQ.AutoSize = True
        Me.lblClientCodeEQ.BackColor = System.Drawing.Color.Transparent
        Me.lblClientCodeEQ.ForeColor = System.Drawing.Color.White
        Me.lblClientCodeEQ.Location = New System.Drawing.Point(105, 18)
        Me.lblClientCodeEQ.Name = "lblClientCodeEQ"
        Me.lblClientCodeEQ.Size = New System.Drawing.Size(61, 13)
        Me.lblClientCodeEQ.TabIndex = 98
        Me.lblClientCodeEQ.Text = "&Client Code"
        '
        'cmbBuySell
        '
        Me.cmbBuySell.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbBuySell.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBuySell.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbBuySell.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBuySell.ForeColor = System.Drawing.Color.Black
        Me.cmbBuySell.FormattingEnabled = True
        Me.cmbBuySell.Items.AddRange(New Object() {"Buy", "Sell"})
        Me.cmbBuySell.Location = New System.Drawing.Point(8, 12)
        Me.cmbBuySell.Name = "cmbBuySell"
        Me.cmbBuySell.Size = New System.Drawing.Size(71, 26)
        Me.cmbBuySell.TabIndex = 0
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
        Me.PanelMarketDepth.Location = New System.Drawing.Point(379, -2)
        Me.PanelMarketDepth.Name = "PanelMarketDepth"
        Me.PanelMarketDepth.Size = New System.Drawing.Size(340, 244)
        Me.PanelMarketDepth.TabIndex = 67
        Me.PanelMarketDepth.Visible = False
        '
        'lblLTR
        '
        Me.lblLTR.AutoSize = True
        Me.lblLTR.BackColor = System.Drawing.Color.Transparent
        Me.lblLTR.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLTR.Location = New System.Drawing.Point(24, 93)
        Me.lblLTR.Name = "lblLTR"
        Me.lblLTR.Size = New System.Drawing.Size(152, 15)
        Me.lblLTR.TabIndex = 3
        Me.lblLTR.Text = "Last Rate: 00@Rs. 000.00"
        '
        'MarketDepthControl1
        '
        Me.MarketDepthControl1.BackColor = System.Drawing.Color.White
        Me.MarketDepthControl1.Exchange = Nothing
        Me.MarketDepthControl1.ExchType = Nothing
        Me.MarketDepthControl1.FontSize = 10
        Me.MarketDepthControl1.Location = New System.Drawing.Point(5, 111)
        Me.MarketDepthControl1.Name = "MarketDepthControl1"
        Me.MarketDepthControl1.Size = New System.Drawing.Size(325, 128)
        Me.MarketDepthControl1.Symbol = Nothing
        Me.MarketDepthControl1.TabIndex = 4
        Me.MarketDepthControl1.TokenNo = Nothing
        '
        'lblFullName
        '
        Me.lblFullName.AutoSize = True
        Me.lblFullName.BackColor = System.Drawing.Color.Transparent
        Me.lblFullName.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblFullName.Location = New System.Drawing.Point(24, 71)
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
        Me.lblPercentage.Location = New System.Drawing.Point(17, 37)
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
        Me.lblLastRate.Location = New System.Drawing.Point(16, 2)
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
        Me.GbxLineSplit.Size = New System.Drawing.Size(2, 244)
        Me.GbxLineSplit.TabIndex = 1
        Me.GbxLineSplit.TabStop = False
        '
        'gbAtMarket
        '
        Me.gbAtMarket.Controls.Add(Me.Label4)
        Me.gbAtMarket.Controls.Add(Me.QuavotraPri_LimitPrice)
        Me.gbAtMarket.Controls.Add(Me.quavotraPri_TrigPrice)
        Me.gbAtMarket.Controls.Add(Me.Label2)
        Me.gbAtMarket.Controls.Add(Me.quavotraSeries)
        Me.gbAtMarket.Controls.Add(Me.rdbBSE)
        Me.gbAtMarket.Controls.Add(Me.rdbNSE)
        Me.gbAtMarket.Controls.Add(Me.lblAliasCode)
        Me.gbAtMarket.Controls.Add(Me.quavotraAliasCode)
        Me.gbAtMarket.Controls.Add(Me.lblTotalQty)
        Me.gbAtMarket.Controls.Add(Me.lblSeries)
        Me.gbAtMarket.Controls.Add(Me.lblSymbol)
        Me.gbAtMarket.Controls.Add(Me.lblCode)
        Me.gbAtMarket.Controls.Add(Me.lblExchange)
        Me.gbAtMarket.Controls.Add(Me.quavotraTotalQty)
        Me.gbAtMarket.Controls.Add(Me.quavotraSymbol)
        Me.gbAtMarket.Controls.Add(Me.quavotraCode)
        Me.gbAtMarket.Controls.Add(Me.cmbExchange)
        Me.gbAtMarket.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbAtMarket.ForeColor = System.Drawing.Color.White
        Me.gbAtMarket.Location = New System.Drawing.Point(3, 41)
        Me.gbAtMarket.Name = "gbAtMarket"
        Me.gbAtMarket.Size = New System.Drawing.Size(373, 105)
        Me.gbAtMarket.TabIndex = 1
        Me.gbAtMarket.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(209, 82)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 14)
        Me.Label4.TabIndex = 89
        Me.Label4.Text = "Trig. Price"
        '
        'QuavotraPri_LimitPrice
        '
        Me.QuavotraPri_LimitPrice.AllowNegative = False
        Me.QuavotraPri_LimitPrice.AllowSpaces = False
        Me.QuavotraPri_LimitPrice.AllowSplChars = False
        Me.QuavotraPri_LimitPrice.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.QuavotraPri_LimitPrice.DataType = TradeStationMain.QUAVOTRA.MyStringType.Numeric
        Me.QuavotraPri_LimitPrice.DecimalPlaces = 2
        Me.QuavotraPri_LimitPrice.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.QuavotraPri_LimitPrice.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.QuavotraPri_LimitPrice.Location = New System.Drawing.Point(55, 80)
        Me.QuavotraPri_LimitPrice.MaxLength = 10
        Me.QuavotraPri_LimitPrice.Name = "QuavotraPri_LimitPrice"
        Me.QuavotraPri_LimitPrice.Required = False
        Me.QuavotraPri_LimitPrice.Size = New System.Drawing.Size(65, 20)
        Me.QuavotraPri_LimitPrice.TabIndex = 7
        Me.QuavotraPri_LimitPrice.TabOnReturnKey = True
        Me.QuavotraPri_LimitPrice.Text = "0.00"
        Me.QuavotraPri_LimitPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'quavotraPri_TrigPrice
        '
        Me.quavotraPri_TrigPrice.AllowNegative = False
        Me.quavotraPri_TrigPrice.AllowSpaces = False
        Me.quavotraPri_TrigPrice.AllowSplChars = False
        Me.quavotraPri_TrigPrice.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.quavotraPri_TrigPrice.DataType = TradeStationMain.QUAVOTRA.MyStringType.Numeric
        Me.quavotraPri_TrigPrice.DecimalPlaces = 2
        Me.quavotraPri_TrigPrice.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.quavotraPri_TrigPrice.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.quavotraPri_TrigPrice.Location = New System.Drawing.Point(277, 79)
        Me.quavotraPri_TrigPrice.MaxLength = 10
        Me.quavotraPri_TrigPrice.Name = "quavotraPri_TrigPrice"
        Me.quavotraPri_TrigPrice.Required = False
        Me.quavotraPri_TrigPrice.Size = New System.Drawing.Size(65, 20)
        Me.quavotraPri_TrigPrice.TabIndex = 8
        Me.quavotraPri_TrigPrice.TabOnReturnKey = True
        Me.quavotraPri_TrigPrice.Text = "0.00"
        Me.quavotraPri_TrigPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(3, 83)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 14)
        Me.Label2.TabIndex = 87
        Me.Label2.Text = " Price"
        '
        'quavotraSeries
        '
        Me.quavotraSeries.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.quavotraSeries.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.quavotraSeries.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.quavotraSeries.FormattingEnabled = True
        Me.quavotraSeries.Location = New System.Drawing.Point(55, 53)
        Me.quavotraSeries.Name = "quavotraSeries"
        Me.quavotraSeries.Size = New System.Drawing.Size(65, 22)
        Me.quavotraSeries.TabIndex = 5
        '
        'rdbBSE
        '
        Me.rdbBSE.AutoSize = True
        Me.rdbBSE.BackColor = System.Drawing.Color.Transparent
        Me.rdbBSE.Checked = True
        Me.rdbBSE.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbBSE.ForeColor = System.Drawing.Color.White
        Me.rdbBSE.Location = New System.Drawing.Point(90, 11)
        Me.rdbBSE.Name = "rdbBSE"
        Me.rdbBSE.Size = New System.Drawing.Size(45, 18)
        Me.rdbBSE.TabIndex = 1
        Me.rdbBSE.TabStop = True
        Me.rdbBSE.Text = "&BSE"
        Me.rdbBSE.UseVisualStyleBackColor = False
        '
        'rdbNSE
        '
        Me.rdbNSE.AutoSize = True
        Me.rdbNSE.BackColor = System.Drawing.Color.Transparent
        Me.rdbNSE.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbNSE.ForeColor = System.Drawing.Color.White
        Me.rdbNSE.Location = New System.Drawing.Point(41, 11)
        Me.rdbNSE.Name = "rdbNSE"
        Me.rdbNSE.Size = New System.Drawing.Size(45, 18)
        Me.rdbNSE.TabIndex = 0
        Me.rdbNSE.Text = "&NSE"
        Me.rdbNSE.UseVisualStyleBackColor = False
        '
        'lblAliasCode
        '
        Me.lblAliasCode.AutoSize = True
        Me.lblAliasCode.BackColor = System.Drawing.Color.Transparent
        Me.lblAliasCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAliasCode.ForeColor = System.Drawing.Color.White
        Me.lblAliasCode.Location = New System.Drawing.Point(209, 12)
        Me.lblAliasCode.Name = "lblAliasCode"
        Me.lblAliasCode.Size = New System.Drawing.Size(65, 13)
        Me.lblAliasCode.TabIndex = 85
        Me.lblAliasCode.Text = "ALIAS Code"
        Me.lblAliasCode.Visible = False
        '
        'quavotraAliasCode
        '
        Me.quavotraAliasCode.AllowNegative = False
        Me.quavotraAliasCode.AllowSpaces = False
        Me.quavotraAliasCode.AllowSplChars = False
        Me.quavotraAliasCode.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.quavotraAliasCode.DataType = TradeStationMain.QUAVOTRA.MyStringType.None
        Me.quavotraAliasCode.DecimalPlaces = 0
        Me.quavotraAliasCode.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.quavotraAliasCode.Location = New System.Drawing.Point(277, 10)
        Me.quavotraAliasCode.MaxLength = 15
        Me.quavotraAliasCode.Name = "quavotraAliasCode"
        Me.quavotraAliasCode.Required = False
        Me.quavotraAliasCode.Size = New System.Drawing.Size(81, 20)
        Me.quavotraAliasCode.TabIndex = 2
        Me.quavotraAliasCode.TabOnReturnKey = True
        Me.quavotraAliasCode.Visible = False
        '
        'lblTotalQty
        '
        Me.lblTotalQty.AutoSize = True
        Me.lblTotalQty.BackColor = System.Drawing.Color.Transparent
        Me.lblTotalQty.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalQty.ForeColor = System.Drawing.Color.White
        Me.lblTotalQty.Location = New System.Drawing.Point(209, 57)
        Me.lblTotalQty.Name = "lblTotalQty"
        Me.lblTotalQty.Size = New System.Drawing.Size(51, 14)
        Me.lblTotalQty.TabIndex = 82
        Me.lblTotalQty.Text = "Total Qty."
        '
        'lblSeries
        '
        Me.lblSeries.AutoSize = True
        Me.lblSeries.BackColor = System.Drawing.Color.Transparent
        Me.lblSeries.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSeries.ForeColor = System.Drawing.Color.White
        Me.lblSeries.Location = New System.Drawing.Point(3, 58)
        Me.lblSeries.Name = "lblSeries"
        Me.lblSeries.Size = New System.Drawing.Size(38, 14)
        Me.lblSeries.TabIndex = 81
        Me.lblSeries.Text = "Series"
        '
        'lblSymbol
        '
        Me.lblSymbol.AutoSize = True
        Me.lblSymbol.BackColor = System.Drawing.Color.Transparent
        Me.lblSymbol.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSymbol.ForeColor = System.Drawing.Color.White
        Me.lblSymbol.Location = New System.Drawing.Point(3, 34)
        Me.lblSymbol.Name = "lblSymbol"
        Me.lblSymbol.Size = New System.Drawing.Size(32, 14)
        Me.lblSymbol.TabIndex = 80
        Me.lblSymbol.Text = "Scrip"
        '
        'lblCode
        '
        Me.lblCode.AutoSize = True
        Me.lblCode.BackColor = System.Drawing.Color.Transparent
        Me.lblCode.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCode.ForeColor = System.Drawing.Color.White
        Me.lblCode.Location = New System.Drawing.Point(209, 34)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(32, 14)
        Me.lblCode.TabIndex = 79
        Me.lblCode.Text = "Code"
        '
        'lblExchange
        '
        Me.lblExchange.AutoSize = True
        Me.lblExchange.BackColor = System.Drawing.Color.Transparent
        Me.lblExchange.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExchange.ForeColor = System.Drawing.Color.White
        Me.lblExchange.Location = New System.Drawing.Point(3, 13)
        Me.lblExchange.Name = "lblExchange"
        Me.lblExchange.Size = New System.Drawing.Size(31, 14)
        Me.lblExchange.TabIndex = 78
        Me.lblExchange.Text = "Exch"
        '
        'quavotraTotalQty
        '
        Me.quavotraTotalQty.AllowNegative = False
        Me.quavotraTotalQty.AllowSpaces = False
        Me.quavotraTotalQty.AllowSplChars = False
        Me.quavotraTotalQty.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.quavotraTotalQty.DataType = TradeStationMain.QUAVOTRA.MyStringType.Numeric
        Me.quavotraTotalQty.DecimalPlaces = 0
        Me.quavotraTotalQty.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.quavotraTotalQty.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.quavotraTotalQty.Location = New System.Drawing.Point(277, 55)
        Me.quavotraTotalQty.MaxLength = 6
        Me.quavotraTotalQty.Name = "quavotraTotalQty"
        Me.quavotraTotalQty.Required = False
        Me.quavotraTotalQty.Size = New System.Drawing.Size(65, 20)
        Me.quavotraTotalQty.TabIndex = 6
        Me.quavotraTotalQty.TabOnReturnKey = True
        Me.quavotraTotalQty.Text = "0"
        Me.quavotraTotalQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'quavotraSymbol
        '
        Me.quavotraSymbol.AllowNegative = False
        Me.quavotraSymbol.AllowSpaces = False
        Me.quavotraSymbol.AllowSplChars = True
        Me.quavotraSymbol.BackColor = System.Drawing.Color.White
        Me.quavotraSymbol.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.quavotraSymbol.DataType = TradeStationMain.QUAVOTRA.MyStringType.None
        Me.quavotraSymbol.DecimalPlaces = 0
        Me.quavotraSymbol.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.quavotraSymbol.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.quavotraSymbol.Location = New System.Drawing.Point(55, 31)
        Me.quavotraSymbol.Name = "quavotraSymbol"
        Me.quavotraSymbol.Required = False
        Me.quavotraSymbol.Size = New System.Drawing.Size(148, 20)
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
        Me.quavotraCode.DataType = TradeStationMain.QUAVOTRA.MyStringType.None
        Me.quavotraCode.DecimalPlaces = 0
        Me.quavotraCode.Enabled = False
        Me.quavotraCode.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.quavotraCode.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.quavotraCode.Location = New System.Drawing.Point(277, 32)
        Me.quavotraCode.Name = "quavotraCode"
        Me.quavotraCode.Required = False
        Me.quavotraCode.Size = New System.Drawing.Size(66, 20)
        Me.quavotraCode.TabIndex = 4
        Me.quavotraCode.TabOnReturnKey = True
        '
        'cmbExchange
        '
        Me.cmbExchange.Enabled = False
        Me.cmbExchange.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.cmbExchange.FormattingEnabled = True
        Me.cmbExchange.Items.AddRange(New Object() {"NSE", "BSE"})
        Me.cmbExchange.Location = New System.Drawing.Point(136, 8)
        Me.cmbExchange.Name = "cmbExchange"
        Me.cmbExchange.Size = New System.Drawing.Size(61, 21)
        Me.cmbExchange.TabIndex = 71
        Me.cmbExchange.Visible = False
        '
        'gbSLOrder
        '
        Me.gbSLOrder.Controls.Add(Me.Label3)
        Me.gbSLOrder.Controls.Add(Me.quavotraTrigPrice)
        Me.gbSLOrder.Controls.Add(Me.quavotraPrice)
        Me.gbSLOrder.Controls.Add(Me.quavotraTrail)
        Me.gbSLOrder.Controls.Add(Me.lblTrigPrice)
        Me.gbSLOrder.Controls.Add(Me.lblPrice)
        Me.gbSLOrder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbSLOrder.ForeColor = System.Drawing.Color.White
        Me.gbSLOrder.Location = New System.Drawing.Point(1, 146)
        Me.gbSLOrder.Name = "gbSLOrder"
        Me.gbSLOrder.Size = New System.Drawing.Size(257, 50)
        Me.gbSLOrder.TabIndex = 3
        Me.gbSLOrder.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(138, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(27, 14)
        Me.Label3.TabIndex = 47
        Me.Label3.Text = "Trail"
        '
        'quavotraTrigPrice
        '
        Me.quavotraTrigPrice.AllowNegative = False
        Me.quavotraTrigPrice.AllowSpaces = False
        Me.quavotraTrigPrice.AllowSplChars = False
        Me.quavotraTrigPrice.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.quavotraTrigPrice.DataType = TradeStationMain.QUAVOTRA.MyStringType.Numeric
        Me.quavotraTrigPrice.DecimalPlaces = 2
        Me.quavotraTrigPrice.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.quavotraTrigPrice.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.quavotraTrigPrice.Location = New System.Drawing.Point(57, 15)
        Me.quavotraTrigPrice.MaxLength = 8
        Me.quavotraTrigPrice.Name = "quavotraTrigPrice"
        Me.quavotraTrigPrice.Required = False
        Me.quavotraTrigPrice.Size = New System.Drawing.Size(67, 20)
        Me.quavotraTrigPrice.TabIndex = 9
        Me.quavotraTrigPrice.TabOnReturnKey = True
        Me.quavotraTrigPrice.Text = "0.00"
        Me.quavotraTrigPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'quavotraPrice
        '
        Me.quavotraPrice.AllowNegative = False
        Me.quavotraPrice.AllowSpaces = False
        Me.quavotraPrice.AllowSplChars = False
        Me.quavotraPrice.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.quavotraPrice.DataType = TradeStationMain.QUAVOTRA.MyStringType.Numeric
        Me.quavotraPrice.DecimalPlaces = 2
        Me.quavotraPrice.Enabled = False
        Me.quavotraPrice.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.quavotraPrice.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.quavotraPrice.Location = New System.Drawing.Point(37, 31)
        Me.quavotraPrice.MaxLength = 8
        Me.quavotraPrice.Name = "quavotraPrice"
        Me.quavotraPrice.Required = False
        Me.quavotraPrice.Size = New System.Drawing.Size(67, 20)
        Me.quavotraPrice.TabIndex = 12
        Me.quavotraPrice.TabOnReturnKey = True
        Me.quavotraPrice.Text = "0.00"
        Me.quavotraPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.quavotraPrice.Visible = False
        '
        'quavotraTrail
        '
        Me.quavotraTrail.AllowNegative = False
        Me.quavotraTrail.AllowSpaces = False
        Me.quavotraTrail.AllowSplChars = False
        Me.quavotraTrail.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.quavotraTrail.DataType = TradeStationMain.QUAVOTRA.MyStringType.Numeric
        Me.quavotraTrail.DecimalPlaces = 2
        Me.quavotraTrail.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.quavotraTrail.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.quavotraTrail.Location = New System.Drawing.Point(169, 15)
        Me.quavotraTrail.MaxLength = 8
        Me.quavotraTrail.Name = "quavotraTrail"
        Me.quavotraTrail.Required = False
        Me.quavotraTrail.Size = New System.Drawing.Size(67, 20)
        Me.quavotraTrail.TabIndex = 10
        Me.quavotraTrail.TabOnReturnKey = True
        Me.quavotraTrail.Text = "0.00"
        Me.quavotraTrail.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTrigPrice
        '
        Me.lblTrigPrice.AutoSize = True
        Me.lblTrigPrice.BackColor = System.Drawing.Color.Transparent
        Me.lblTrigPrice.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrigPrice.ForeColor = System.Drawing.Color.White
        Me.lblTrigPrice.Location = New System.Drawing.Point(5, 18)
        Me.lblTrigPrice.Name = "lblTrigPrice"
        Me.lblTrigPrice.Size = New System.Drawing.Size(55, 14)
        Me.lblTrigPrice.TabIndex = 45
        Me.lblTrigPrice.Text = "Trig. Price"
        '
        'lblPrice
        '
        Me.lblPrice.AutoSize = True
        Me.lblPrice.BackColor = System.Drawing.Color.Transparent
        Me.lblPrice.Enabled = False
        Me.lblPrice.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrice.ForeColor = System.Drawing.Color.White
        Me.lblPrice.Location = New System.Drawing.Point(6, 33)
        Me.lblPrice.Name = "lblPrice"
        Me.lblPrice.Size = New System.Drawing.Size(31, 14)
        Me.lblPrice.TabIndex = 44
        Me.lblPrice.Text = "Price"
        Me.lblPrice.Visible = False
        '
        'pbHideMD
        '
        Me.pbHideMD.BackColor = System.Drawing.Color.Transparent
        Me.pbHideMD.Location = New System.Drawing.Point(364, 88)
        Me.pbHideMD.Name = "pbHideMD"
        Me.pbHideMD.Size = New System.Drawing.Size(6, 39)
        Me.pbHideMD.TabIndex = 178
        Me.pbHideMD.TabStop = False
        Me.pbHideMD.Visible = False
        '
        'IL_Hide_Unhide
        '
        Me.IL_Hide_Unhide.ImageStream = CType(resources.GetObject("IL_Hide_Unhide.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IL_Hide_Unhide.TransparentColor = System.Drawing.Color.Transparent
        Me.IL_Hide_Unhide.Images.SetKeyName(0, "icon_hide")
        Me.IL_Hide_Unhide.Images.SetKeyName(1, "icon_unhide")
        '
        'lblNoScrip
        '
        Me.lblNoScrip.AutoSize = True
        Me.lblNoScrip.BackColor = System.Drawing.Color.Transparent
        Me.lblNoScrip.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoScrip.Location = New System.Drawing.Point(445, 108)
        Me.lblNoScrip.Name = "lblNoScrip"
        Me.lblNoScrip.Size = New System.Drawing.Size(188, 24)
        Me.lblNoScrip.TabIndex = 179
        Me.lblNoScrip.Text = "No Scrip Selected"
        Me.lblNoScrip.Visible = False
        '
        'gbLimitOrder
        '
        Me.gbLimitOrder.BackColor = System.Drawing.Color.Transparent
        Me.gbLimitOrder.Controls.Add(Me.QuavotraLimitPrice)
        Me.gbLimitOrder.Controls.Add(Me.Label1)
        Me.gbLimitOrder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbLimitOrder.ForeColor = System.Drawing.Color.White
        Me.gbLimitOrder.Location = New System.Drawing.Point(260, 146)
        Me.gbLimitOrder.Name = "gbLimitOrder"
        Me.gbLimitOrder.Size = New System.Drawing.Size(115, 50)
        Me.gbLimitOrder.TabIndex = 4
        Me.gbLimitOrder.TabStop = False
        '
        'QuavotraLimitPrice
        '
        Me.QuavotraLimitPrice.AllowNegative = False
        Me.QuavotraLimitPrice.AllowSpaces = False
        Me.QuavotraLimitPrice.AllowSplChars = False
        Me.QuavotraLimitPrice.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.QuavotraLimitPrice.DataType = TradeStationMain.QUAVOTRA.MyStringType.Numeric
        Me.QuavotraLimitPrice.DecimalPlaces = 2
        Me.QuavotraLimitPrice.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.QuavotraLimitPrice.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.QuavotraLimitPrice.Location = New System.Drawing.Point(41, 15)
        Me.QuavotraLimitPrice.MaxLength = 8
        Me.QuavotraLimitPrice.Name = "QuavotraLimitPrice"
        Me.QuavotraLimitPrice.Required = False
        Me.QuavotraLimitPrice.Size = New System.Drawing.Size(66, 20)
        Me.QuavotraLimitPrice.TabIndex = 11
        Me.QuavotraLimitPrice.TabOnReturnKey = True
        Me.QuavotraLimitPrice.Text = "0.00"
        Me.QuavotraLimitPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(4, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 14)
        Me.Label1.TabIndex = 89
        Me.Label1.Text = " Price"
        '
        'Quavotra1
        '
        Me.Quavotra1.AllowNegative = False
        Me.Quavotra1.AllowSpaces = False
        Me.Quavotra1.AllowSplChars = False
        Me.Quavotra1.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.Quavotra1.DataType = TradeStationMain.QUAVOTRA.MyStringType.None
        Me.Quavotra1.DecimalPlaces = 0
        Me.Quavotra1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Quavotra1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.Quavotra1.Location = New System.Drawing.Point(277, 77)
        Me.Quavotra1.MaxLength = 6
        Me.Quavotra1.Name = "Quavotra1"
        Me.Quavotra1.Required = False
        Me.Quavotra1.Size = New System.Drawing.Size(67, 20)
        Me.Quavotra1.TabIndex = 86
        Me.Quavotra1.TabOnReturnKey = True
        Me.Quavotra1.Text = "0"
        Me.Quavotra1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SuperMultiple
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ClientSize = New System.Drawing.Size(719, 243)
        Me.Controls.Add(Me.gbLimitOrder)
        Me.Controls.Add(Me.lblNoScrip)
        Me.Controls.Add(Me.pbHideMD)
        Me.Controls.Add(Me.gbSLOrder)
        Me.Controls.Add(Me.gbAtMarket)
        Me.Controls.Add(Me.PanelMarketDepth)
        Me.Controls.Add(Me.GBoxExch)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSubmit)
        Me.ForeColor = System.Drawing.Color.White
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Name = "SuperMultiple"
        Me.Text = "Order Window"
        Me.GBoxExch.ResumeLayout(False)
        Me.GBoxExch.PerformLayout()
        Me.PanelMarketDepth.ResumeLayout(False)
        Me.PanelMarketDepth.PerformLayout()
        Me.gbAtMarket.ResumeLayout(False)
        Me.gbAtMarket.PerformLayout()
        Me.gbSLOrder.ResumeLayout(False)
        Me.gbSLOrder.PerformLayout()
        CType(Me.pbHideMD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbLimitOrder.ResumeLayout(False)
        Me.gbLimitOrder.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSubmit As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents GBoxExch As System.Windows.Forms.GroupBox
    Friend WithEvents quavotraClientCode As TradeStationMain.QUAVOTRA
    Friend WithEvents lblClientCodeEQ As System.Windows.Forms.Label
    Friend WithEvents cmbBuySell As System.Windows.Forms.ComboBox
    Friend WithEvents PanelMarketDepth As System.Windows.Forms.Panel
    Friend WithEvents lblLTR As System.Windows.Forms.Label
    Friend WithEvents MarketDepthControl1 As TradeStationMain.MarketDepthControl
    Friend WithEvents lblFullName As System.Windows.Forms.Label
    Friend WithEvents lblPercentage As System.Windows.Forms.Label
    Friend WithEvents lblLastRate As System.Windows.Forms.Label
    Friend WithEvents GbxLineSplit As System.Windows.Forms.GroupBox
    Friend WithEvents gbAtMarket As System.Windows.Forms.GroupBox
    Friend WithEvents quavotraSeries As System.Windows.Forms.ComboBox
    Friend WithEvents rdbBSE As System.Windows.Forms.RadioButton
    Friend WithEvents rdbNSE As System.Windows.Forms.RadioButton
    Friend WithEvents lblAliasCode As System.Windows.Forms.Label
    Friend WithEvents quavotraAliasCode As TradeStationMain.QUAVOTRA
    Friend WithEvents lblTotalQty As System.Windows.Forms.Label
    Friend WithEvents lblSeries As System.Windows.Forms.Label
    Friend WithEvents lblSymbol As System.Windows.Forms.Label
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents lblExchange As System.Windows.Forms.Label
    Friend WithEvents quavotraTotalQty As TradeStationMain.QUAVOTRA
    Friend WithEvents quavotraSymbol As TradeStationMain.QUAVOTRA
    Friend WithEvents quavotraCode As TradeStationMain.QUAVOTRA
    Friend WithEvents cmbExchange As System.Windows.Forms.ComboBox
    Friend WithEvents gbSLOrder As System.Windows.Forms.GroupBox
    Friend WithEvents lblTrigPrice As System.Windows.Forms.Label
    Friend WithEvents quavotraTrigPrice As TradeStationMain.QUAVOTRA
    Friend WithEvents lblPrice As System.Windows.Forms.Label
    Friend WithEvents quavotraPrice As TradeStationMain.QUAVOTRA
    Friend WithEvents lblsmolink As System.Windows.Forms.LinkLabel
    Friend WithEvents pbHideMD As System.Windows.Forms.PictureBox
    Friend WithEvents IL_Hide_Unhide As System.Windows.Forms.ImageList
    Friend WithEvents lblNoScrip As System.Windows.Forms.Label
    Friend WithEvents Quavotra1 As TradeStationMain.QUAVOTRA
    Friend WithEvents QuavotraPri_LimitPrice As TradeStationMain.QUAVOTRA
    Friend WithEvents quavotraPri_TrigPrice As TradeStationMain.QUAVOTRA
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents quavotraTrail As TradeStationMain.QUAVOTRA
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents gbLimitOrder As System.Windows.Forms.GroupBox
    Friend WithEvents QuavotraLimitPrice As TradeStationMain.QUAVOTRA
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
