<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFilter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFilter))
        Me.grbInstrumentType = New System.Windows.Forms.GroupBox()
        Me.chkBSEEQ = New System.Windows.Forms.CheckBox()
        Me.chkNSEDer = New System.Windows.Forms.CheckBox()
        Me.chkNSEEq = New System.Windows.Forms.CheckBox()
        Me.chkAll = New System.Windows.Forms.CheckBox()
        Me.grbSymbol = New System.Windows.Forms.GroupBox()
        Me.cmbOptType = New System.Windows.Forms.ComboBox()
        Me.cmbStrikePrice = New System.Windows.Forms.ComboBox()
        Me.cmbExpiry = New System.Windows.Forms.ComboBox()
        Me.quavotraSeries = New TradeStationMain.QUAVOTRA()
        Me.quavotraSymbol = New TradeStationMain.QUAVOTRA()
        Me.quavotraCode = New TradeStationMain.QUAVOTRA()
        Me.lblOptType = New System.Windows.Forms.Label()
        Me.lblStrikePrice = New System.Windows.Forms.Label()
        Me.lblExpirydate = New System.Windows.Forms.Label()
        Me.lblSeries = New System.Windows.Forms.Label()
        Me.lblCode = New System.Windows.Forms.Label()
        Me.lblSymbol = New System.Windows.Forms.Label()
        Me.quavotraInstName = New TradeStationMain.QUAVOTRA()
        Me.lblInstName = New System.Windows.Forms.Label()
        Me.optSymbol = New System.Windows.Forms.RadioButton()
        Me.optAll = New System.Windows.Forms.RadioButton()
        Me.grbClientStatus = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbClientCode = New System.Windows.Forms.ComboBox()
        Me.lblBuySell = New System.Windows.Forms.Label()
        Me.cmbBuySell = New System.Windows.Forms.ComboBox()
        Me.grbOther = New System.Windows.Forms.GroupBox()
        Me.quavotraTraderID = New TradeStationMain.QUAVOTRA()
        Me.lblTraderID = New System.Windows.Forms.Label()
        Me.Quavotra5 = New TradeStationMain.QUAVOTRA()
        Me.chkOrderNo = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dtpFromdt = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grbInstrumentType.SuspendLayout()
        Me.grbSymbol.SuspendLayout()
        Me.grbClientStatus.SuspendLayout()
        Me.grbOther.SuspendLayout()
        Me.SuspendLayout()
        '
        'grbInstrumentType
        '
        Me.grbInstrumentType.Controls.Add(Me.chkBSEEQ)
        Me.grbInstrumentType.Controls.Add(Me.chkNSEDer)
        Me.grbInstrumentType.Controls.Add(Me.chkNSEEq)
        Me.grbInstrumentType.Controls.Add(Me.chkAll)
        Me.grbInstrumentType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grbInstrumentType.Location = New System.Drawing.Point(1, 2)
        Me.grbInstrumentType.Name = "grbInstrumentType"
        Me.grbInstrumentType.Size = New System.Drawing.Size(271, 41)
        Me.grbInstrumentType.TabIndex = 0
        Me.grbInstrumentType.TabStop = False
        Me.grbInstrumentType.Text = "Instrument Type"
        '
        'chkBSEEQ
        '
        Me.chkBSEEQ.AutoSize = True
        Me.chkBSEEQ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBSEEQ.Location = New System.Drawing.Point(197, 17)
        Me.chkBSEEQ.Name = "chkBSEEQ"
        Me.chkBSEEQ.Size = New System.Drawing.Size(63, 17)
        Me.chkBSEEQ.TabIndex = 3
        Me.chkBSEEQ.Text = "BSE Eq"
        Me.chkBSEEQ.UseVisualStyleBackColor = True
        '
        'chkNSEDer
        '
        Me.chkNSEDer.AutoSize = True
        Me.chkNSEDer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNSEDer.Location = New System.Drawing.Point(126, 17)
        Me.chkNSEDer.Name = "chkNSEDer"
        Me.chkNSEDer.Size = New System.Drawing.Size(71, 17)
        Me.chkNSEDer.TabIndex = 2
        Me.chkNSEDer.Text = "NSE F&&O"
        Me.chkNSEDer.UseVisualStyleBackColor = True
        '
        'chkNSEEq
        '
        Me.chkNSEEq.AutoSize = True
        Me.chkNSEEq.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNSEEq.Location = New System.Drawing.Point(59, 16)
        Me.chkNSEEq.Name = "chkNSEEq"
        Me.chkNSEEq.Size = New System.Drawing.Size(64, 17)
        Me.chkNSEEq.TabIndex = 1
        Me.chkNSEEq.Text = "NSE Eq"
        Me.chkNSEEq.UseVisualStyleBackColor = True
        '
        'chkAll
        '
        Me.chkAll.AutoSize = True
        Me.chkAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAll.Location = New System.Drawing.Point(12, 16)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Size = New System.Drawing.Size(45, 17)
        Me.chkAll.TabIndex = 0
        Me.chkAll.Text = "ALL"
        Me.chkAll.UseVisualStyleBackColor = True
        '
        'grbSymbol
        '
        Me.grbSymbol.Controls.Add(Me.cmbOptType)
        Me.grbSymbol.Controls.Add(Me.cmbStrikePrice)
        Me.grbSymbol.Controls.Add(Me.cmbExpiry)
        Me.grbSymbol.Controls.Add(Me.quavotraSeries)
        Me.grbSymbol.Controls.Add(Me.quavotraSymbol)
        Me.grbSymbol.Controls.Add(Me.quavotraCode)
        Me.grbSymbol.Controls.Add(Me.lblOptType)
        Me.grbSymbol.Controls.Add(Me.lblStrikePrice)
        Me.grbSymbol.Controls.Add(Me.lblExpirydate)
        Me.grbSymbol.Controls.Add(Me.lblSeries)
        Me.grbSymbol.Controls.Add(Me.lblCode)
        Me.grbSymbol.Controls.Add(Me.lblSymbol)
        Me.grbSymbol.Controls.Add(Me.quavotraInstName)
        Me.grbSymbol.Controls.Add(Me.lblInstName)
        Me.grbSymbol.Controls.Add(Me.optSymbol)
        Me.grbSymbol.Controls.Add(Me.optAll)
        Me.grbSymbol.Location = New System.Drawing.Point(1, 45)
        Me.grbSymbol.Name = "grbSymbol"
        Me.grbSymbol.Size = New System.Drawing.Size(555, 57)
        Me.grbSymbol.TabIndex = 1
        Me.grbSymbol.TabStop = False
        Me.grbSymbol.Text = "Symbol"
        '
        'cmbOptType
        '
        Me.cmbOptType.FormattingEnabled = True
        Me.cmbOptType.Location = New System.Drawing.Point(499, 30)
        Me.cmbOptType.Name = "cmbOptType"
        Me.cmbOptType.Size = New System.Drawing.Size(53, 21)
        Me.cmbOptType.TabIndex = 15
        '
        'cmbStrikePrice
        '
        Me.cmbStrikePrice.FormattingEnabled = True
        Me.cmbStrikePrice.Location = New System.Drawing.Point(426, 30)
        Me.cmbStrikePrice.Name = "cmbStrikePrice"
        Me.cmbStrikePrice.Size = New System.Drawing.Size(70, 21)
        Me.cmbStrikePrice.TabIndex = 14
        '
        'cmbExpiry
        '
        Me.cmbExpiry.FormattingEnabled = True
        Me.cmbExpiry.Location = New System.Drawing.Point(343, 30)
        Me.cmbExpiry.Name = "cmbExpiry"
        Me.cmbExpiry.Size = New System.Drawing.Size(81, 21)
        Me.cmbExpiry.TabIndex = 13
        '
        'quavotraSeries
        '
        Me.quavotraSeries.AllowNegative = False
        Me.quavotraSeries.AllowSpaces = False
        Me.quavotraSeries.AllowSplChars = False
        Me.quavotraSeries.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.quavotraSeries.DataType = TradeStationMain.QUAVOTRA.MyStringType.None
        Me.quavotraSeries.DecimalPlaces = 0
        Me.quavotraSeries.Location = New System.Drawing.Point(315, 31)
        Me.quavotraSeries.Name = "quavotraSeries"
        Me.quavotraSeries.Required = False
        Me.quavotraSeries.Size = New System.Drawing.Size(27, 20)
        Me.quavotraSeries.TabIndex = 12
        Me.quavotraSeries.TabOnReturnKey = True
        '
        'quavotraSymbol
        '
        Me.quavotraSymbol.AllowNegative = False
        Me.quavotraSymbol.AllowSpaces = False
        Me.quavotraSymbol.AllowSplChars = False
        Me.quavotraSymbol.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.quavotraSymbol.DataType = TradeStationMain.QUAVOTRA.MyStringType.None
        Me.quavotraSymbol.DecimalPlaces = 0
        Me.quavotraSymbol.Location = New System.Drawing.Point(226, 31)
        Me.quavotraSymbol.Name = "quavotraSymbol"
        Me.quavotraSymbol.Required = False
        Me.quavotraSymbol.Size = New System.Drawing.Size(88, 20)
        Me.quavotraSymbol.TabIndex = 11
        Me.quavotraSymbol.TabOnReturnKey = True
        '
        'quavotraCode
        '
        Me.quavotraCode.AllowNegative = False
        Me.quavotraCode.AllowSpaces = False
        Me.quavotraCode.AllowSplChars = False
        Me.quavotraCode.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.quavotraCode.DataType = TradeStationMain.QUAVOTRA.MyStringType.None
        Me.quavotraCode.DecimalPlaces = 0
        Me.quavotraCode.Location = New System.Drawing.Point(175, 31)
        Me.quavotraCode.Name = "quavotraCode"
        Me.quavotraCode.Required = False
        Me.quavotraCode.Size = New System.Drawing.Size(50, 20)
        Me.quavotraCode.TabIndex = 10
        Me.quavotraCode.TabOnReturnKey = True
        '
        'lblOptType
        '
        Me.lblOptType.AutoSize = True
        Me.lblOptType.Location = New System.Drawing.Point(497, 13)
        Me.lblOptType.Name = "lblOptType"
        Me.lblOptType.Size = New System.Drawing.Size(51, 13)
        Me.lblOptType.TabIndex = 9
        Me.lblOptType.Text = "&Opt Type"
        '
        'lblStrikePrice
        '
        Me.lblStrikePrice.AutoSize = True
        Me.lblStrikePrice.Location = New System.Drawing.Point(424, 15)
        Me.lblStrikePrice.Name = "lblStrikePrice"
        Me.lblStrikePrice.Size = New System.Drawing.Size(61, 13)
        Me.lblStrikePrice.TabIndex = 8
        Me.lblStrikePrice.Text = "Strike Price"
        '
        'lblExpirydate
        '
        Me.lblExpirydate.AutoSize = True
        Me.lblExpirydate.Location = New System.Drawing.Point(342, 13)
        Me.lblExpirydate.Name = "lblExpirydate"
        Me.lblExpirydate.Size = New System.Drawing.Size(61, 13)
        Me.lblExpirydate.TabIndex = 7
        Me.lblExpirydate.Text = "Expiry Date"
        '
        'lblSeries
        '
        Me.lblSeries.AutoSize = True
        Me.lblSeries.Location = New System.Drawing.Point(314, 14)
        Me.lblSeries.Name = "lblSeries"
        Me.lblSeries.Size = New System.Drawing.Size(20, 13)
        Me.lblSeries.TabIndex = 6
        Me.lblSeries.Text = "S&e"
        '
        'lblCode
        '
        Me.lblCode.AutoSize = True
        Me.lblCode.Location = New System.Drawing.Point(182, 15)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(32, 13)
        Me.lblCode.TabIndex = 5
        Me.lblCode.Text = "Code"
        '
        'lblSymbol
        '
        Me.lblSymbol.AutoSize = True
        Me.lblSymbol.Location = New System.Drawing.Point(232, 14)
        Me.lblSymbol.Name = "lblSymbol"
        Me.lblSymbol.Size = New System.Drawing.Size(41, 13)
        Me.lblSymbol.TabIndex = 4
        Me.lblSymbol.Text = "Symbol"
        '
        'quavotraInstName
        '
        Me.quavotraInstName.AllowNegative = False
        Me.quavotraInstName.AllowSpaces = False
        Me.quavotraInstName.AllowSplChars = False
        Me.quavotraInstName.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.quavotraInstName.DataType = TradeStationMain.QUAVOTRA.MyStringType.None
        Me.quavotraInstName.DecimalPlaces = 0
        Me.quavotraInstName.Location = New System.Drawing.Point(115, 31)
        Me.quavotraInstName.Name = "quavotraInstName"
        Me.quavotraInstName.Required = False
        Me.quavotraInstName.Size = New System.Drawing.Size(59, 20)
        Me.quavotraInstName.TabIndex = 3
        Me.quavotraInstName.TabOnReturnKey = True
        '
        'lblInstName
        '
        Me.lblInstName.AutoSize = True
        Me.lblInstName.Location = New System.Drawing.Point(115, 15)
        Me.lblInstName.Name = "lblInstName"
        Me.lblInstName.Size = New System.Drawing.Size(55, 13)
        Me.lblInstName.TabIndex = 2
        Me.lblInstName.Text = "Inst &Name"
        '
        'optSymbol
        '
        Me.optSymbol.AutoSize = True
        Me.optSymbol.Location = New System.Drawing.Point(53, 21)
        Me.optSymbol.Name = "optSymbol"
        Me.optSymbol.Size = New System.Drawing.Size(59, 17)
        Me.optSymbol.TabIndex = 1
        Me.optSymbol.TabStop = True
        Me.optSymbol.Text = "Symbol"
        Me.optSymbol.UseVisualStyleBackColor = True
        '
        'optAll
        '
        Me.optAll.AutoSize = True
        Me.optAll.Location = New System.Drawing.Point(9, 21)
        Me.optAll.Name = "optAll"
        Me.optAll.Size = New System.Drawing.Size(44, 17)
        Me.optAll.TabIndex = 0
        Me.optAll.TabStop = True
        Me.optAll.Text = "ALL"
        Me.optAll.UseVisualStyleBackColor = True
        '
        'grbClientStatus
        '
        Me.grbClientStatus.Controls.Add(Me.Label1)
        Me.grbClientStatus.Controls.Add(Me.cmbClientCode)
        Me.grbClientStatus.Location = New System.Drawing.Point(1, 104)
        Me.grbClientStatus.Name = "grbClientStatus"
        Me.grbClientStatus.Size = New System.Drawing.Size(197, 47)
        Me.grbClientStatus.TabIndex = 2
        Me.grbClientStatus.TabStop = False
        Me.grbClientStatus.Text = "Client Status"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Client Code"
        '
        'cmbClientCode
        '
        Me.cmbClientCode.FormattingEnabled = True
        Me.cmbClientCode.Location = New System.Drawing.Point(85, 19)
        Me.cmbClientCode.Name = "cmbClientCode"
        Me.cmbClientCode.Size = New System.Drawing.Size(85, 21)
        Me.cmbClientCode.TabIndex = 0
        '
        'lblBuySell
        '
        Me.lblBuySell.AutoSize = True
        Me.lblBuySell.Location = New System.Drawing.Point(278, 18)
        Me.lblBuySell.Name = "lblBuySell"
        Me.lblBuySell.Size = New System.Drawing.Size(47, 13)
        Me.lblBuySell.TabIndex = 3
        Me.lblBuySell.Text = "Buy/Sell"
        '
        'cmbBuySell
        '
        Me.cmbBuySell.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBuySell.FormattingEnabled = True
        Me.cmbBuySell.Items.AddRange(New Object() {"ALL", "BUY", "SELL"})
        Me.cmbBuySell.Location = New System.Drawing.Point(329, 16)
        Me.cmbBuySell.Name = "cmbBuySell"
        Me.cmbBuySell.Size = New System.Drawing.Size(69, 21)
        Me.cmbBuySell.TabIndex = 4
        '
        'grbOther
        '
        Me.grbOther.Controls.Add(Me.quavotraTraderID)
        Me.grbOther.Controls.Add(Me.lblTraderID)
        Me.grbOther.Controls.Add(Me.Quavotra5)
        Me.grbOther.Controls.Add(Me.chkOrderNo)
        Me.grbOther.Location = New System.Drawing.Point(204, 104)
        Me.grbOther.Name = "grbOther"
        Me.grbOther.Size = New System.Drawing.Size(348, 46)
        Me.grbOther.TabIndex = 5
        Me.grbOther.TabStop = False
        Me.grbOther.Text = "Other"
        '
        'quavotraTraderID
        '
        Me.quavotraTraderID.AllowNegative = False
        Me.quavotraTraderID.AllowSpaces = False
        Me.quavotraTraderID.AllowSplChars = False
        Me.quavotraTraderID.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.quavotraTraderID.DataType = TradeStationMain.QUAVOTRA.MyStringType.None
        Me.quavotraTraderID.DecimalPlaces = 0
        Me.quavotraTraderID.Location = New System.Drawing.Point(263, 16)
        Me.quavotraTraderID.Name = "quavotraTraderID"
        Me.quavotraTraderID.Required = False
        Me.quavotraTraderID.Size = New System.Drawing.Size(76, 20)
        Me.quavotraTraderID.TabIndex = 3
        Me.quavotraTraderID.TabOnReturnKey = True
        '
        'lblTraderID
        '
        Me.lblTraderID.AutoSize = True
        Me.lblTraderID.Location = New System.Drawing.Point(208, 18)
        Me.lblTraderID.Name = "lblTraderID"
        Me.lblTraderID.Size = New System.Drawing.Size(56, 13)
        Me.lblTraderID.TabIndex = 2
        Me.lblTraderID.Text = "Trader Id :"
        '
        'Quavotra5
        '
        Me.Quavotra5.AllowNegative = False
        Me.Quavotra5.AllowSpaces = False
        Me.Quavotra5.AllowSplChars = False
        Me.Quavotra5.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.Quavotra5.DataType = TradeStationMain.QUAVOTRA.MyStringType.Numeric
        Me.Quavotra5.DecimalPlaces = 0
        Me.Quavotra5.Location = New System.Drawing.Point(81, 17)
        Me.Quavotra5.Name = "Quavotra5"
        Me.Quavotra5.Required = False
        Me.Quavotra5.Size = New System.Drawing.Size(120, 20)
        Me.Quavotra5.TabIndex = 1
        Me.Quavotra5.TabOnReturnKey = True
        '
        'chkOrderNo
        '
        Me.chkOrderNo.AutoSize = True
        Me.chkOrderNo.Location = New System.Drawing.Point(11, 19)
        Me.chkOrderNo.Name = "chkOrderNo"
        Me.chkOrderNo.Size = New System.Drawing.Size(72, 17)
        Me.chkOrderNo.TabIndex = 0
        Me.chkOrderNo.Text = "Order No."
        Me.chkOrderNo.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 160)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Date From :"
        '
        'dtpFromdt
        '
        Me.dtpFromdt.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFromdt.Location = New System.Drawing.Point(85, 157)
        Me.dtpFromdt.Name = "dtpFromdt"
        Me.dtpFromdt.Size = New System.Drawing.Size(93, 20)
        Me.dtpFromdt.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(181, 159)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(26, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "To :"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker1.Location = New System.Drawing.Point(208, 157)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(90, 20)
        Me.DateTimePicker1.TabIndex = 9
        '
        'btnApply
        '
        Me.btnApply.Location = New System.Drawing.Point(379, 160)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(75, 23)
        Me.btnApply.TabIndex = 10
        Me.btnApply.Text = "&Apply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(465, 160)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "Canc&el"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmFilter
        '
        Me.AcceptButton = Me.btnApply
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(557, 190)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.dtpFromdt)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.grbOther)
        Me.Controls.Add(Me.cmbBuySell)
        Me.Controls.Add(Me.lblBuySell)
        Me.Controls.Add(Me.grbClientStatus)
        Me.Controls.Add(Me.grbSymbol)
        Me.Controls.Add(Me.grbInstrumentType)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmFilter"
        Me.Text = "Filter"
        Me.grbInstrumentType.ResumeLayout(False)
        Me.grbInstrumentType.PerformLayout()
        Me.grbSymbol.ResumeLayout(False)
        Me.grbSymbol.PerformLayout()
        Me.grbClientStatus.ResumeLayout(False)
        Me.grbClientStatus.PerformLayout()
        Me.grbOther.ResumeLayout(False)
        Me.grbOther.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grbInstrumentType As System.Windows.Forms.GroupBox
    Friend WithEvents chkAll As System.Windows.Forms.CheckBox
    Friend WithEvents chkBSEEQ As System.Windows.Forms.CheckBox
    Friend WithEvents chkNSEDer As System.Windows.Forms.CheckBox
    Friend WithEvents chkNSEEq As System.Windows.Forms.CheckBox
    Friend WithEvents grbSymbol As System.Windows.Forms.GroupBox
    Friend WithEvents lblExpirydate As System.Windows.Forms.Label
    Friend WithEvents lblSeries As System.Windows.Forms.Label
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents lblSymbol As System.Windows.Forms.Label
    Friend WithEvents quavotraInstName As QUAVOTRA
    Friend WithEvents lblInstName As System.Windows.Forms.Label
    Friend WithEvents optSymbol As System.Windows.Forms.RadioButton
    Friend WithEvents optAll As System.Windows.Forms.RadioButton
    Friend WithEvents lblStrikePrice As System.Windows.Forms.Label
    Friend WithEvents cmbStrikePrice As System.Windows.Forms.ComboBox
    Friend WithEvents cmbExpiry As System.Windows.Forms.ComboBox
    Friend WithEvents quavotraSeries As QUAVOTRA
    Friend WithEvents quavotraSymbol As QUAVOTRA
    Friend WithEvents quavotraCode As QUAVOTRA
    Friend WithEvents lblOptType As System.Windows.Forms.Label
    Friend WithEvents cmbOptType As System.Windows.Forms.ComboBox
    Friend WithEvents grbClientStatus As System.Windows.Forms.GroupBox
    Friend WithEvents lblBuySell As System.Windows.Forms.Label
    Friend WithEvents cmbBuySell As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbClientCode As System.Windows.Forms.ComboBox
    Friend WithEvents grbOther As System.Windows.Forms.GroupBox
    Friend WithEvents chkOrderNo As System.Windows.Forms.CheckBox
    Friend WithEvents Quavotra5 As QUAVOTRA
    Friend WithEvents quavotraTraderID As QUAVOTRA
    Friend WithEvents lblTraderID As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtpFromdt As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

End Class
