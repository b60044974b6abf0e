<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TraderMultipleFO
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TraderMultipleFO))
        Me.btnSubmit = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.GBoxExch = New System.Windows.Forms.GroupBox()
        Me.lblsmolink = New System.Windows.Forms.LinkLabel()
        Me.lblClientCodeEQ = New System.Windows.Forms.Label()
        Me.cmbBuySell = New System.Windows.Forms.ComboBox()
        Me.PanelMarketDepth = New System.Windows.Forms.Panel()
        Me.lblLTR = New System.Windows.Forms.Label()
        Me.lblFullName = New System.Windows.Forms.Label()
        Me.lblPercentage = New System.Windows.Forms.Label()
        Me.lblLastRate = New System.Windows.Forms.Label()
        Me.GbxLineSplit = New System.Windows.Forms.GroupBox()
        Me.IL_Hide_Unhide = New System.Windows.Forms.ImageList(Me.components)
        Me.lblNoScrip = New System.Windows.Forms.Label()
        Me.pbHideMD = New System.Windows.Forms.PictureBox()
        Me.lblPrice = New System.Windows.Forms.Label()
        Me.lblTrigPrice = New System.Windows.Forms.Label()
        Me.gbSLOrder = New System.Windows.Forms.GroupBox()
        Me.lbltrail = New System.Windows.Forms.Label()
        Me.gbAtMarket = New System.Windows.Forms.GroupBox()
        Me.lblpri_limitprice = New System.Windows.Forms.Label()
        Me.lblpri_trigprice = New System.Windows.Forms.Label()
        Me.lblLotMCXSX = New System.Windows.Forms.Label()
        Me.lblGExch = New System.Windows.Forms.Label()
        Me.cmbTypeFo = New System.Windows.Forms.ComboBox()
        Me.rdbBSE = New System.Windows.Forms.RadioButton()
        Me.rdbNSE = New System.Windows.Forms.RadioButton()
        Me.quavotraInstrumentFO = New System.Windows.Forms.ComboBox()
        Me.lblInstr = New System.Windows.Forms.Label()
        Me.cmbTotalQty = New System.Windows.Forms.NumericUpDown()
        Me.cmbStrikePriceFO = New System.Windows.Forms.ComboBox()
        Me.lblStkPrice = New System.Windows.Forms.Label()
        Me.cmbOptTypeFO = New System.Windows.Forms.ComboBox()
        Me.lblOptType = New System.Windows.Forms.Label()
        Me.cmbExpiryFO = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.lblTotQtyFO = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.gbLimitOrder = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblsllimitprice = New System.Windows.Forms.Label()
        Me.QuavotraLimitPrice = New TradeStationMain.QUAVOTRA()
        Me.atbpri_limitprice = New TradeStationMain.QUAVOTRA()
        Me.atbpri_trigprice = New TradeStationMain.QUAVOTRA()
        Me.quavotraSymbolFO = New TradeStationMain.QUAVOTRA()
        Me.atbtrail = New TradeStationMain.QUAVOTRA()
        Me.quavotraTrigPrice = New TradeStationMain.QUAVOTRA()
        Me.quavotraPrice = New TradeStationMain.QUAVOTRA()
        Me.MarketDepthControl1 = New TradeStationMain.MarketDepthControl()
        Me.quavotraClientCode = New TradeStationMain.QUAVOTRA()
        Me.Quavotra1 = New TradeStationMain.QUAVOTRA()
        Me.GBoxExch.SuspendLayout()
        Me.PanelMarketDepth.SuspendLayout()
        CType(Me.pbHideMD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbSLOrder.SuspendLayout()
        Me.gbAtMarket.SuspendLayout()
        CType(Me.cmbTotalQty, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbLimitOrder.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSubmit
        '
        Me.btnSubmit.BackColor = System.Drawing.Color.Transparent
        Me.btnSubmit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSubmit.Location = New System.Drawing.Point(76, 279)
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Size = New System.Drawing.Size(75, 24)
        Me.btnSubmit.TabIndex = 18
        Me.btnSubmit.Text = "&Place"
        Me.btnSubmit.UseVisualStyleBackColor = False
        '
        'btnClear
        '
        Me.btnClear.BackColor = System.Drawing.Color.Transparent
        Me.btnClear.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClear.Location = New System.Drawing.Point(157, 278)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(75, 25)
        Me.btnClear.TabIndex = 19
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
        Me.GBoxExch.Size = New System.Drawing.Size(375, 43)
        Me.GBoxExch.TabIndex = 30
        Me.GBoxExch.TabStop = False
        '
        'lblsmolink
        '
        Me.lblsmolink.AutoSize = True
        Me.lblsmolink.BackColor = System.Drawing.Color.Transparent
        Me.lblsmolink.ForeColor = System.Drawing.Color.White
        Me.lblsmolink.LinkColor = System.Drawing.Color.White
        Me.lblsmolink.Location = New System.Drawing.Point(280, 19)
        Me.lblsmolink.Name = "lblsmolink"
        Me.lblsmolink.Size = New System.Drawing.Size(69, 13)
        Me.lblsmolink.TabIndex = 2
        Me.lblsmolink.TabStop = True
        Me.lblsmolink.Text = "TM Scrip List"
        '
        'lblClientCodeEQ
        '
        Me.lblClientCodeEQ.AutoSize = True
        Me.lblClientCodeEQ.BackColor = System.Drawing.Color.Transparent
        Me.lblClientCodeEQ.ForeColor = System.Drawing.Color.White
        Me.lblClientCodeEQ.Location = New System.Drawing.Point(105, 18)
        Me.lblClientCodeEQ.Name = "lblClientCodeEQ"
        Me.lblClientCodeEQ.Size = New System.Drawing.Size(61, 13)
        Me.lblClientCodeEQ.TabIndex = 18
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
        Me.PanelMarketDepth.Size = New System.Drawing.Size(340, 243)
        Me.PanelMarketDepth.TabIndex = 39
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
        Me.lblLTR.TabIndex = 36
        Me.lblLTR.Text = "Last Rate: 00@Rs. 000.00"
        '
        'lblFullName
        '
        Me.lblFullName.AutoSize = True
        Me.lblFullName.BackColor = System.Drawing.Color.Transparent
        Me.lblFullName.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblFullName.Location = New System.Drawing.Point(24, 71)
        Me.lblFullName.Name = "lblFullName"
        Me.lblFullName.Size = New System.Drawing.Size(10, 15)
        Me.lblFullName.TabIndex = 33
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
        Me.lblPercentage.TabIndex = 35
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
        Me.lblLastRate.TabIndex = 34
        Me.lblLastRate.Text = "000.00"
        '
        'GbxLineSplit
        '
        Me.GbxLineSplit.Dock = System.Windows.Forms.DockStyle.Left
        Me.GbxLineSplit.Location = New System.Drawing.Point(0, 0)
        Me.GbxLineSplit.Name = "GbxLineSplit"
        Me.GbxLineSplit.Size = New System.Drawing.Size(2, 243)
        Me.GbxLineSplit.TabIndex = 1
        Me.GbxLineSplit.TabStop = False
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
        Me.lblNoScrip.TabIndex = 38
        Me.lblNoScrip.Text = "No Scrip Selected"
        Me.lblNoScrip.Visible = False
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
        'lblPrice
        '
        Me.lblPrice.AutoSize = True
        Me.lblPrice.BackColor = System.Drawing.Color.Transparent
        Me.lblPrice.Enabled = False
        Me.lblPrice.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrice.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblPrice.Location = New System.Drawing.Point(137, 40)
        Me.lblPrice.Name = "lblPrice"
        Me.lblPrice.Size = New System.Drawing.Size(31, 14)
        Me.lblPrice.TabIndex = 28
        Me.lblPrice.Text = "Price"
        Me.lblPrice.Visible = False
        '
        'lblTrigPrice
        '
        Me.lblTrigPrice.AutoSize = True
        Me.lblTrigPrice.BackColor = System.Drawing.Color.Transparent
        Me.lblTrigPrice.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrigPrice.ForeColor = System.Drawing.Color.White
        Me.lblTrigPrice.Location = New System.Drawing.Point(2, 18)
        Me.lblTrigPrice.Name = "lblTrigPrice"
        Me.lblTrigPrice.Size = New System.Drawing.Size(55, 14)
        Me.lblTrigPrice.TabIndex = 29
        Me.lblTrigPrice.Text = "Trig. Price"
        '
        'gbSLOrder
        '
        Me.gbSLOrder.Controls.Add(Me.lblsllimitprice)
        Me.gbSLOrder.Controls.Add(Me.atbtrail)
        Me.gbSLOrder.Controls.Add(Me.lbltrail)
        Me.gbSLOrder.Controls.Add(Me.quavotraTrigPrice)
        Me.gbSLOrder.Controls.Add(Me.quavotraPrice)
        Me.gbSLOrder.Controls.Add(Me.lblTrigPrice)
        Me.gbSLOrder.Controls.Add(Me.lblPrice)
        Me.gbSLOrder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbSLOrder.ForeColor = System.Drawing.Color.White
        Me.gbSLOrder.Location = New System.Drawing.Point(1, 191)
        Me.gbSLOrder.Name = "gbSLOrder"
        Me.gbSLOrder.Size = New System.Drawing.Size(370, 43)
        Me.gbSLOrder.TabIndex = 2
        Me.gbSLOrder.TabStop = False
        '
        'lbltrail
        '
        Me.lbltrail.AutoSize = True
        Me.lbltrail.BackColor = System.Drawing.Color.Transparent
        Me.lbltrail.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltrail.ForeColor = System.Drawing.Color.White
        Me.lbltrail.Location = New System.Drawing.Point(265, 17)
        Me.lbltrail.Name = "lbltrail"
        Me.lbltrail.Size = New System.Drawing.Size(27, 14)
        Me.lbltrail.TabIndex = 30
        Me.lbltrail.Text = "Trail"
        '
        'gbAtMarket
        '
        Me.gbAtMarket.Controls.Add(Me.lblpri_limitprice)
        Me.gbAtMarket.Controls.Add(Me.atbpri_limitprice)
        Me.gbAtMarket.Controls.Add(Me.atbpri_trigprice)
        Me.gbAtMarket.Controls.Add(Me.lblpri_trigprice)
        Me.gbAtMarket.Controls.Add(Me.lblLotMCXSX)
        Me.gbAtMarket.Controls.Add(Me.lblGExch)
        Me.gbAtMarket.Controls.Add(Me.cmbTypeFo)
        Me.gbAtMarket.Controls.Add(Me.rdbBSE)
        Me.gbAtMarket.Controls.Add(Me.rdbNSE)
        Me.gbAtMarket.Controls.Add(Me.quavotraSymbolFO)
        Me.gbAtMarket.Controls.Add(Me.quavotraInstrumentFO)
        Me.gbAtMarket.Controls.Add(Me.lblInstr)
        Me.gbAtMarket.Controls.Add(Me.cmbTotalQty)
        Me.gbAtMarket.Controls.Add(Me.cmbStrikePriceFO)
        Me.gbAtMarket.Controls.Add(Me.lblStkPrice)
        Me.gbAtMarket.Controls.Add(Me.cmbOptTypeFO)
        Me.gbAtMarket.Controls.Add(Me.lblOptType)
        Me.gbAtMarket.Controls.Add(Me.cmbExpiryFO)
        Me.gbAtMarket.Controls.Add(Me.Label28)
        Me.gbAtMarket.Controls.Add(Me.lblTotQtyFO)
        Me.gbAtMarket.Controls.Add(Me.Label15)
        Me.gbAtMarket.Controls.Add(Me.Label17)
        Me.gbAtMarket.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbAtMarket.ForeColor = System.Drawing.Color.White
        Me.gbAtMarket.Location = New System.Drawing.Point(3, 41)
        Me.gbAtMarket.Name = "gbAtMarket"
        Me.gbAtMarket.Size = New System.Drawing.Size(373, 150)
        Me.gbAtMarket.TabIndex = 1
        Me.gbAtMarket.TabStop = False
        '
        'lblpri_limitprice
        '
        Me.lblpri_limitprice.AutoSize = True
        Me.lblpri_limitprice.BackColor = System.Drawing.Color.Transparent
        Me.lblpri_limitprice.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpri_limitprice.ForeColor = System.Drawing.Color.White
        Me.lblpri_limitprice.Location = New System.Drawing.Point(2, 130)
        Me.lblpri_limitprice.Name = "lblpri_limitprice"
        Me.lblpri_limitprice.Size = New System.Drawing.Size(34, 14)
        Me.lblpri_limitprice.TabIndex = 102
        Me.lblpri_limitprice.Text = " Price"
        '
        'lblpri_trigprice
        '
        Me.lblpri_trigprice.AutoSize = True
        Me.lblpri_trigprice.BackColor = System.Drawing.Color.Transparent
        Me.lblpri_trigprice.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpri_trigprice.ForeColor = System.Drawing.Color.White
        Me.lblpri_trigprice.Location = New System.Drawing.Point(213, 127)
        Me.lblpri_trigprice.Name = "lblpri_trigprice"
        Me.lblpri_trigprice.Size = New System.Drawing.Size(55, 14)
        Me.lblpri_trigprice.TabIndex = 100
        Me.lblpri_trigprice.Text = "Trig. Price"
        '
        'lblLotMCXSX
        '
        Me.lblLotMCXSX.AutoSize = True
        Me.lblLotMCXSX.Location = New System.Drawing.Point(163, 104)
        Me.lblLotMCXSX.Name = "lblLotMCXSX"
        Me.lblLotMCXSX.Size = New System.Drawing.Size(11, 13)
        Me.lblLotMCXSX.TabIndex = 99
        Me.lblLotMCXSX.Text = "."
        Me.lblLotMCXSX.Visible = False
        '
        'lblGExch
        '
        Me.lblGExch.AutoSize = True
        Me.lblGExch.BackColor = System.Drawing.Color.Transparent
        Me.lblGExch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGExch.ForeColor = System.Drawing.Color.White
        Me.lblGExch.Location = New System.Drawing.Point(242, 11)
        Me.lblGExch.Name = "lblGExch"
        Me.lblGExch.Size = New System.Drawing.Size(31, 13)
        Me.lblGExch.TabIndex = 20
        Me.lblGExch.Text = "&Type"
        '
        'cmbTypeFo
        '
        Me.cmbTypeFo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTypeFo.ForeColor = System.Drawing.Color.Black
        Me.cmbTypeFo.FormattingEnabled = True
        Me.cmbTypeFo.Items.AddRange(New Object() {"Futures", "Options", "Curr Fut", "Curr Opt"})
        Me.cmbTypeFo.Location = New System.Drawing.Point(275, 9)
        Me.cmbTypeFo.Name = "cmbTypeFo"
        Me.cmbTypeFo.Size = New System.Drawing.Size(91, 21)
        Me.cmbTypeFo.TabIndex = 5
        '
        'rdbBSE
        '
        Me.rdbBSE.AutoSize = True
        Me.rdbBSE.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbBSE.ForeColor = System.Drawing.Color.White
        Me.rdbBSE.Location = New System.Drawing.Point(128, 11)
        Me.rdbBSE.Name = "rdbBSE"
        Me.rdbBSE.Size = New System.Drawing.Size(45, 18)
        Me.rdbBSE.TabIndex = 4
        Me.rdbBSE.TabStop = True
        Me.rdbBSE.Text = "BSE"
        Me.rdbBSE.UseVisualStyleBackColor = True
        '
        'rdbNSE
        '
        Me.rdbNSE.AutoSize = True
        Me.rdbNSE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbNSE.ForeColor = System.Drawing.Color.White
        Me.rdbNSE.Location = New System.Drawing.Point(73, 13)
        Me.rdbNSE.Name = "rdbNSE"
        Me.rdbNSE.Size = New System.Drawing.Size(47, 17)
        Me.rdbNSE.TabIndex = 3
        Me.rdbNSE.TabStop = True
        Me.rdbNSE.Text = "&NSE"
        Me.rdbNSE.UseVisualStyleBackColor = True
        '
        'quavotraInstrumentFO
        '
        Me.quavotraInstrumentFO.ForeColor = System.Drawing.Color.Black
        Me.quavotraInstrumentFO.FormattingEnabled = True
        Me.quavotraInstrumentFO.Items.AddRange(New Object() {"FUTIDX", "FUTSTK", "OPTIDX", "OPTSTK"})
        Me.quavotraInstrumentFO.Location = New System.Drawing.Point(280, 80)
        Me.quavotraInstrumentFO.Name = "quavotraInstrumentFO"
        Me.quavotraInstrumentFO.Size = New System.Drawing.Size(89, 21)
        Me.quavotraInstrumentFO.TabIndex = 10
        '
        'lblInstr
        '
        Me.lblInstr.AutoSize = True
        Me.lblInstr.BackColor = System.Drawing.Color.Transparent
        Me.lblInstr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstr.ForeColor = System.Drawing.Color.White
        Me.lblInstr.Location = New System.Drawing.Point(213, 83)
        Me.lblInstr.Name = "lblInstr"
        Me.lblInstr.Size = New System.Drawing.Size(56, 13)
        Me.lblInstr.TabIndex = 25
        Me.lblInstr.Text = "Instrument"
        '
        'cmbTotalQty
        '
        Me.cmbTotalQty.BackColor = System.Drawing.Color.White
        Me.cmbTotalQty.ForeColor = System.Drawing.Color.Black
        Me.cmbTotalQty.Location = New System.Drawing.Point(67, 104)
        Me.cmbTotalQty.Name = "cmbTotalQty"
        Me.cmbTotalQty.Size = New System.Drawing.Size(91, 20)
        Me.cmbTotalQty.TabIndex = 12
        '
        'cmbStrikePriceFO
        '
        Me.cmbStrikePriceFO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStrikePriceFO.ForeColor = System.Drawing.Color.Black
        Me.cmbStrikePriceFO.FormattingEnabled = True
        Me.cmbStrikePriceFO.Items.AddRange(New Object() {"FUTIDX", "FUTSTK", "OPTIDX", "OPTSTK"})
        Me.cmbStrikePriceFO.Location = New System.Drawing.Point(280, 57)
        Me.cmbStrikePriceFO.Name = "cmbStrikePriceFO"
        Me.cmbStrikePriceFO.Size = New System.Drawing.Size(89, 21)
        Me.cmbStrikePriceFO.TabIndex = 8
        '
        'lblStkPrice
        '
        Me.lblStkPrice.AutoSize = True
        Me.lblStkPrice.BackColor = System.Drawing.Color.Transparent
        Me.lblStkPrice.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStkPrice.ForeColor = System.Drawing.Color.White
        Me.lblStkPrice.Location = New System.Drawing.Point(211, 62)
        Me.lblStkPrice.Name = "lblStkPrice"
        Me.lblStkPrice.Size = New System.Drawing.Size(61, 13)
        Me.lblStkPrice.TabIndex = 23
        Me.lblStkPrice.Text = "Strike Price"
        '
        'cmbOptTypeFO
        '
        Me.cmbOptTypeFO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOptTypeFO.ForeColor = System.Drawing.Color.Black
        Me.cmbOptTypeFO.FormattingEnabled = True
        Me.cmbOptTypeFO.Location = New System.Drawing.Point(68, 82)
        Me.cmbOptTypeFO.Name = "cmbOptTypeFO"
        Me.cmbOptTypeFO.Size = New System.Drawing.Size(91, 21)
        Me.cmbOptTypeFO.TabIndex = 11
        '
        'lblOptType
        '
        Me.lblOptType.AutoSize = True
        Me.lblOptType.BackColor = System.Drawing.Color.Transparent
        Me.lblOptType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOptType.ForeColor = System.Drawing.Color.White
        Me.lblOptType.Location = New System.Drawing.Point(2, 85)
        Me.lblOptType.Name = "lblOptType"
        Me.lblOptType.Size = New System.Drawing.Size(65, 13)
        Me.lblOptType.TabIndex = 24
        Me.lblOptType.Text = "Option Type"
        '
        'cmbExpiryFO
        '
        Me.cmbExpiryFO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExpiryFO.ForeColor = System.Drawing.Color.Black
        Me.cmbExpiryFO.FormattingEnabled = True
        Me.cmbExpiryFO.Location = New System.Drawing.Point(68, 58)
        Me.cmbExpiryFO.Name = "cmbExpiryFO"
        Me.cmbExpiryFO.Size = New System.Drawing.Size(91, 21)
        Me.cmbExpiryFO.TabIndex = 7
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.White
        Me.Label28.Location = New System.Drawing.Point(6, 63)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(35, 13)
        Me.Label28.TabIndex = 22
        Me.Label28.Text = "Expiry"
        '
        'lblTotQtyFO
        '
        Me.lblTotQtyFO.AutoSize = True
        Me.lblTotQtyFO.BackColor = System.Drawing.Color.Transparent
        Me.lblTotQtyFO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotQtyFO.ForeColor = System.Drawing.Color.White
        Me.lblTotQtyFO.Location = New System.Drawing.Point(3, 109)
        Me.lblTotQtyFO.Name = "lblTotQtyFO"
        Me.lblTotQtyFO.Size = New System.Drawing.Size(53, 13)
        Me.lblTotQtyFO.TabIndex = 26
        Me.lblTotQtyFO.Text = "Total Qty."
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.White
        Me.Label15.Location = New System.Drawing.Point(7, 38)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(31, 13)
        Me.Label15.TabIndex = 21
        Me.Label15.Text = "Scrip"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.Location = New System.Drawing.Point(6, 17)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(55, 13)
        Me.Label17.TabIndex = 19
        Me.Label17.Text = "&Exchange"
        '
        'gbLimitOrder
        '
        Me.gbLimitOrder.BackColor = System.Drawing.Color.Transparent
        Me.gbLimitOrder.Controls.Add(Me.QuavotraLimitPrice)
        Me.gbLimitOrder.Controls.Add(Me.Label1)
        Me.gbLimitOrder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbLimitOrder.ForeColor = System.Drawing.Color.White
        Me.gbLimitOrder.Location = New System.Drawing.Point(2, 238)
        Me.gbLimitOrder.Name = "gbLimitOrder"
        Me.gbLimitOrder.Size = New System.Drawing.Size(130, 43)
        Me.gbLimitOrder.TabIndex = 3
        Me.gbLimitOrder.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(15, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 14)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "Price"
        '
        'lblsllimitprice
        '
        Me.lblsllimitprice.AutoSize = True
        Me.lblsllimitprice.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblsllimitprice.Location = New System.Drawing.Point(128, 18)
        Me.lblsllimitprice.Name = "lblsllimitprice"
        Me.lblsllimitprice.Size = New System.Drawing.Size(54, 14)
        Me.lblsllimitprice.TabIndex = 31
        Me.lblsllimitprice.Text = "Lmt. price"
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
        Me.QuavotraLimitPrice.Location = New System.Drawing.Point(53, 16)
        Me.QuavotraLimitPrice.MaxLength = 8
        Me.QuavotraLimitPrice.Name = "QuavotraLimitPrice"
        Me.QuavotraLimitPrice.Required = False
        Me.QuavotraLimitPrice.Size = New System.Drawing.Size(66, 20)
        Me.QuavotraLimitPrice.TabIndex = 18
        Me.QuavotraLimitPrice.TabOnReturnKey = True
        Me.QuavotraLimitPrice.Text = "0.00"
        Me.QuavotraLimitPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'atbpri_limitprice
        '
        Me.atbpri_limitprice.AllowNegative = False
        Me.atbpri_limitprice.AllowSpaces = False
        Me.atbpri_limitprice.AllowSplChars = False
        Me.atbpri_limitprice.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.atbpri_limitprice.DataType = TradeStationMain.QUAVOTRA.MyStringType.Numeric
        Me.atbpri_limitprice.DecimalPlaces = 2
        Me.atbpri_limitprice.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.atbpri_limitprice.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.atbpri_limitprice.Location = New System.Drawing.Point(68, 126)
        Me.atbpri_limitprice.MaxLength = 10
        Me.atbpri_limitprice.Name = "atbpri_limitprice"
        Me.atbpri_limitprice.Required = False
        Me.atbpri_limitprice.Size = New System.Drawing.Size(90, 20)
        Me.atbpri_limitprice.TabIndex = 13
        Me.atbpri_limitprice.TabOnReturnKey = True
        Me.atbpri_limitprice.Text = "0.00"
        Me.atbpri_limitprice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'atbpri_trigprice
        '
        Me.atbpri_trigprice.AllowNegative = False
        Me.atbpri_trigprice.AllowSpaces = False
        Me.atbpri_trigprice.AllowSplChars = False
        Me.atbpri_trigprice.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.atbpri_trigprice.DataType = TradeStationMain.QUAVOTRA.MyStringType.Numeric
        Me.atbpri_trigprice.DecimalPlaces = 2
        Me.atbpri_trigprice.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.atbpri_trigprice.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.atbpri_trigprice.Location = New System.Drawing.Point(281, 125)
        Me.atbpri_trigprice.MaxLength = 10
        Me.atbpri_trigprice.Name = "atbpri_trigprice"
        Me.atbpri_trigprice.Required = False
        Me.atbpri_trigprice.Size = New System.Drawing.Size(86, 20)
        Me.atbpri_trigprice.TabIndex = 14
        Me.atbpri_trigprice.TabOnReturnKey = True
        Me.atbpri_trigprice.Text = "0.00"
        Me.atbpri_trigprice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'quavotraSymbolFO
        '
        Me.quavotraSymbolFO.AllowNegative = False
        Me.quavotraSymbolFO.AllowSpaces = False
        Me.quavotraSymbolFO.AllowSplChars = False
        Me.quavotraSymbolFO.BackColor = System.Drawing.Color.White
        Me.quavotraSymbolFO.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.quavotraSymbolFO.DataType = TradeStationMain.QUAVOTRA.MyStringType.None
        Me.quavotraSymbolFO.DecimalPlaces = 0
        Me.quavotraSymbolFO.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.quavotraSymbolFO.ForeColor = System.Drawing.Color.Black
        Me.quavotraSymbolFO.Location = New System.Drawing.Point(68, 34)
        Me.quavotraSymbolFO.MaxLength = 50
        Me.quavotraSymbolFO.Name = "quavotraSymbolFO"
        Me.quavotraSymbolFO.Required = False
        Me.quavotraSymbolFO.Size = New System.Drawing.Size(301, 22)
        Me.quavotraSymbolFO.TabIndex = 6
        Me.quavotraSymbolFO.TabOnReturnKey = True
        '
        'atbtrail
        '
        Me.atbtrail.AllowNegative = False
        Me.atbtrail.AllowSpaces = False
        Me.atbtrail.AllowSplChars = False
        Me.atbtrail.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.atbtrail.DataType = TradeStationMain.QUAVOTRA.MyStringType.Numeric
        Me.atbtrail.DecimalPlaces = 2
        Me.atbtrail.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.atbtrail.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.atbtrail.Location = New System.Drawing.Point(298, 14)
        Me.atbtrail.MaxLength = 8
        Me.atbtrail.Name = "atbtrail"
        Me.atbtrail.Required = False
        Me.atbtrail.Size = New System.Drawing.Size(66, 20)
        Me.atbtrail.TabIndex = 17
        Me.atbtrail.TabOnReturnKey = True
        Me.atbtrail.Text = "0.00"
        Me.atbtrail.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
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
        Me.quavotraTrigPrice.Location = New System.Drawing.Point(58, 14)
        Me.quavotraTrigPrice.MaxLength = 8
        Me.quavotraTrigPrice.Name = "quavotraTrigPrice"
        Me.quavotraTrigPrice.Required = False
        Me.quavotraTrigPrice.Size = New System.Drawing.Size(67, 20)
        Me.quavotraTrigPrice.TabIndex = 15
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
        Me.quavotraPrice.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.quavotraPrice.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.quavotraPrice.Location = New System.Drawing.Point(193, 15)
        Me.quavotraPrice.MaxLength = 8
        Me.quavotraPrice.Name = "quavotraPrice"
        Me.quavotraPrice.Required = False
        Me.quavotraPrice.Size = New System.Drawing.Size(66, 20)
        Me.quavotraPrice.TabIndex = 16
        Me.quavotraPrice.TabOnReturnKey = True
        Me.quavotraPrice.Text = "0.00"
        Me.quavotraPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MarketDepthControl1
        '
        Me.MarketDepthControl1.BackColor = System.Drawing.Color.White
        Me.MarketDepthControl1.Exchange = Nothing
        Me.MarketDepthControl1.ExchType = Nothing
        Me.MarketDepthControl1.FontSize = 10
        Me.MarketDepthControl1.Location = New System.Drawing.Point(5, 125)
        Me.MarketDepthControl1.Name = "MarketDepthControl1"
        Me.MarketDepthControl1.Size = New System.Drawing.Size(325, 128)
        Me.MarketDepthControl1.Symbol = Nothing
        Me.MarketDepthControl1.TabIndex = 4
        Me.MarketDepthControl1.TokenNo = Nothing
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
        'TraderMultipleFO
        '
        Me.AcceptButton = Me.btnSubmit
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ClientSize = New System.Drawing.Size(714, 306)
        Me.Controls.Add(Me.gbLimitOrder)
        Me.Controls.Add(Me.gbAtMarket)
        Me.Controls.Add(Me.lblNoScrip)
        Me.Controls.Add(Me.pbHideMD)
        Me.Controls.Add(Me.gbSLOrder)
        Me.Controls.Add(Me.PanelMarketDepth)
        Me.Controls.Add(Me.GBoxExch)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSubmit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Name = "TraderMultipleFO"
        Me.Text = "Order Window"
        Me.GBoxExch.ResumeLayout(False)
        Me.GBoxExch.PerformLayout()
        Me.PanelMarketDepth.ResumeLayout(False)
        Me.PanelMarketDepth.PerformLayout()
        CType(Me.pbHideMD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbSLOrder.ResumeLayout(False)
        Me.gbSLOrder.PerformLayout()
        Me.gbAtMarket.ResumeLayout(False)
        Me.gbAtMarket.PerformLayout()
        CType(Me.cmbTotalQty, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents lblsmolink As System.Windows.Forms.LinkLabel
    Friend WithEvents pbHideMD As System.Windows.Forms.PictureBox
    Friend WithEvents IL_Hide_Unhide As System.Windows.Forms.ImageList
    Friend WithEvents lblNoScrip As System.Windows.Forms.Label
    Friend WithEvents Quavotra1 As TradeStationMain.QUAVOTRA
    Friend WithEvents lblPrice As System.Windows.Forms.Label
    Friend WithEvents lblTrigPrice As System.Windows.Forms.Label
    Friend WithEvents gbSLOrder As System.Windows.Forms.GroupBox
    Friend WithEvents quavotraTrigPrice As TradeStationMain.QUAVOTRA
    Friend WithEvents quavotraPrice As TradeStationMain.QUAVOTRA
    Friend WithEvents gbAtMarket As System.Windows.Forms.GroupBox
    Friend WithEvents lblGExch As System.Windows.Forms.Label
    Friend WithEvents cmbTypeFo As System.Windows.Forms.ComboBox
    Friend WithEvents rdbBSE As System.Windows.Forms.RadioButton
    Friend WithEvents rdbNSE As System.Windows.Forms.RadioButton
    Friend WithEvents quavotraSymbolFO As TradeStationMain.QUAVOTRA
    Friend WithEvents quavotraInstrumentFO As System.Windows.Forms.ComboBox
    Friend WithEvents lblInstr As System.Windows.Forms.Label
    Friend WithEvents cmbTotalQty As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmbStrikePriceFO As System.Windows.Forms.ComboBox
    Friend WithEvents lblStkPrice As System.Windows.Forms.Label
    Friend WithEvents cmbOptTypeFO As System.Windows.Forms.ComboBox
    Friend WithEvents lblOptType As System.Windows.Forms.Label
    Friend WithEvents cmbExpiryFO As System.Windows.Forms.ComboBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents lblTotQtyFO As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lblLotMCXSX As System.Windows.Forms.Label
    Friend WithEvents atbpri_limitprice As TradeStationMain.QUAVOTRA
    Friend WithEvents atbpri_trigprice As TradeStationMain.QUAVOTRA
    Friend WithEvents lblpri_trigprice As System.Windows.Forms.Label
    Friend WithEvents lbltrail As System.Windows.Forms.Label
    Friend WithEvents atbtrail As TradeStationMain.QUAVOTRA
    Friend WithEvents lblpri_limitprice As System.Windows.Forms.Label
    Friend WithEvents gbLimitOrder As System.Windows.Forms.GroupBox
    Friend WithEvents QuavotraLimitPrice As TradeStationMain.QUAVOTRA
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblsllimitprice As System.Windows.Forms.Label
    Public WithEvents lblatmooptions As New System.Windows.Forms.Label
End Class
