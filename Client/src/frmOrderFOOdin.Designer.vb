<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOrderFOOdin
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
        Me.lblExchange = New System.Windows.Forms.Label
        Me.cmbExchange = New System.Windows.Forms.ComboBox
        Me.lblOrderType = New System.Windows.Forms.Label
        Me.cmbOrderType = New System.Windows.Forms.ComboBox
        Me.lblInstrumentName = New System.Windows.Forms.Label
        Me.quavotraInstrument = New QUAVOTRA
        Me.quavotraSymbol = New QUAVOTRA
        Me.lblSymbol = New System.Windows.Forms.Label
        Me.lblExpirydate = New System.Windows.Forms.Label
        Me.cmbExpiry = New System.Windows.Forms.ComboBox
        Me.cmbStrikePrice = New System.Windows.Forms.ComboBox
        Me.cmbOptType = New System.Windows.Forms.ComboBox
        Me.quavotraLimitPrice = New QUAVOTRA
        Me.quavotraDisQty = New QUAVOTRA
        Me.cmbProCli = New System.Windows.Forms.ComboBox
        Me.quavotraClientCode = New QUAVOTRA
        Me.quavotraTriggerPrice = New QUAVOTRA
        Me.cmbValidity = New System.Windows.Forms.ComboBox
        Me.quavotraUserRemarks = New QUAVOTRA
        Me.btnSubmit = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.lblStrikePrice = New System.Windows.Forms.Label
        Me.lblOptType = New System.Windows.Forms.Label
        Me.lblTotalQty = New System.Windows.Forms.Label
        Me.lblPrice = New System.Windows.Forms.Label
        Me.lblDisQty = New System.Windows.Forms.Label
        Me.lblProCli = New System.Windows.Forms.Label
        Me.lblClientCode = New System.Windows.Forms.Label
        Me.lblTrigPrice = New System.Windows.Forms.Label
        Me.lblValidity = New System.Windows.Forms.Label
        Me.lblUserRemarks = New System.Windows.Forms.Label
        Me.nudQty = New System.Windows.Forms.NumericUpDown
        Me.QuavotraAliasCode = New QUAVOTRA
        Me.lblAliasCode = New System.Windows.Forms.Label
        CType(Me.nudQty, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblExchange
        '
        Me.lblExchange.AutoSize = True
        Me.lblExchange.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblExchange.Location = New System.Drawing.Point(5, 5)
        Me.lblExchange.Name = "lblExchange"
        Me.lblExchange.Size = New System.Drawing.Size(55, 13)
        Me.lblExchange.TabIndex = 0
        Me.lblExchange.Text = "&Exchange"
        '
        'cmbExchange
        '
        Me.cmbExchange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExchange.FormattingEnabled = True
        Me.cmbExchange.Items.AddRange(New Object() {"NSE"})
        Me.cmbExchange.Location = New System.Drawing.Point(3, 21)
        Me.cmbExchange.Name = "cmbExchange"
        Me.cmbExchange.Size = New System.Drawing.Size(55, 21)
        Me.cmbExchange.TabIndex = 1
        '
        'lblOrderType
        '
        Me.lblOrderType.AutoSize = True
        Me.lblOrderType.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblOrderType.Location = New System.Drawing.Point(64, 5)
        Me.lblOrderType.Name = "lblOrderType"
        Me.lblOrderType.Size = New System.Drawing.Size(31, 13)
        Me.lblOrderType.TabIndex = 2
        Me.lblOrderType.Text = "&Type"
        '
        'cmbOrderType
        '
        Me.cmbOrderType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrderType.FormattingEnabled = True
        Me.cmbOrderType.Items.AddRange(New Object() {"RL", "SL"})
        Me.cmbOrderType.Location = New System.Drawing.Point(60, 21)
        Me.cmbOrderType.Name = "cmbOrderType"
        Me.cmbOrderType.Size = New System.Drawing.Size(54, 21)
        Me.cmbOrderType.TabIndex = 3
        '
        'lblInstrumentName
        '
        Me.lblInstrumentName.AutoSize = True
        Me.lblInstrumentName.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblInstrumentName.Location = New System.Drawing.Point(115, 6)
        Me.lblInstrumentName.Name = "lblInstrumentName"
        Me.lblInstrumentName.Size = New System.Drawing.Size(61, 13)
        Me.lblInstrumentName.TabIndex = 4
        Me.lblInstrumentName.Text = "&Instr. Name"
        '
        'quavotraInstrument
        '
        Me.quavotraInstrument.AllowNegative = False
        Me.quavotraInstrument.AllowSpaces = False
        Me.quavotraInstrument.AllowSplChars = False
        Me.quavotraInstrument.BackColor = System.Drawing.Color.White
        Me.quavotraInstrument.CaseType = QUAVOTRA.eCase.Mixed
        Me.quavotraInstrument.DataType = QUAVOTRA.MyStringType.None
        Me.quavotraInstrument.DecimalPlaces = 0
        Me.quavotraInstrument.Location = New System.Drawing.Point(116, 21)
        Me.quavotraInstrument.Name = "quavotraInstrument"
        Me.quavotraInstrument.Required = False
        Me.quavotraInstrument.Size = New System.Drawing.Size(65, 20)
        Me.quavotraInstrument.TabIndex = 5
        Me.quavotraInstrument.TabOnReturnKey = True
        '
        'quavotraSymbol
        '
        Me.quavotraSymbol.AllowNegative = False
        Me.quavotraSymbol.AllowSpaces = False
        Me.quavotraSymbol.AllowSplChars = False
        Me.quavotraSymbol.BackColor = System.Drawing.Color.White
        Me.quavotraSymbol.CaseType = QUAVOTRA.eCase.Mixed
        Me.quavotraSymbol.DataType = QUAVOTRA.MyStringType.None
        Me.quavotraSymbol.DecimalPlaces = 0
        Me.quavotraSymbol.Location = New System.Drawing.Point(184, 21)
        Me.quavotraSymbol.Name = "quavotraSymbol"
        Me.quavotraSymbol.Required = False
        Me.quavotraSymbol.Size = New System.Drawing.Size(103, 20)
        Me.quavotraSymbol.TabIndex = 7
        Me.quavotraSymbol.TabOnReturnKey = True
        '
        'lblSymbol
        '
        Me.lblSymbol.AutoSize = True
        Me.lblSymbol.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblSymbol.Location = New System.Drawing.Point(194, 5)
        Me.lblSymbol.Name = "lblSymbol"
        Me.lblSymbol.Size = New System.Drawing.Size(41, 13)
        Me.lblSymbol.TabIndex = 6
        Me.lblSymbol.Text = "&Symbol"
        '
        'lblExpirydate
        '
        Me.lblExpirydate.AutoSize = True
        Me.lblExpirydate.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblExpirydate.Location = New System.Drawing.Point(293, 5)
        Me.lblExpirydate.Name = "lblExpirydate"
        Me.lblExpirydate.Size = New System.Drawing.Size(61, 13)
        Me.lblExpirydate.TabIndex = 8
        Me.lblExpirydate.Text = "E&xpiry Date"
        '
        'cmbExpiry
        '
        Me.cmbExpiry.BackColor = System.Drawing.Color.White
        Me.cmbExpiry.FormattingEnabled = True
        Me.cmbExpiry.Location = New System.Drawing.Point(290, 21)
        Me.cmbExpiry.Name = "cmbExpiry"
        Me.cmbExpiry.Size = New System.Drawing.Size(98, 21)
        Me.cmbExpiry.TabIndex = 9
        '
        'cmbStrikePrice
        '
        Me.cmbStrikePrice.FormattingEnabled = True
        Me.cmbStrikePrice.Location = New System.Drawing.Point(392, 20)
        Me.cmbStrikePrice.Name = "cmbStrikePrice"
        Me.cmbStrikePrice.Size = New System.Drawing.Size(74, 21)
        Me.cmbStrikePrice.TabIndex = 11
        '
        'cmbOptType
        '
        Me.cmbOptType.FormattingEnabled = True
        Me.cmbOptType.Location = New System.Drawing.Point(471, 20)
        Me.cmbOptType.Name = "cmbOptType"
        Me.cmbOptType.Size = New System.Drawing.Size(53, 21)
        Me.cmbOptType.TabIndex = 13
        '
        'quavotraLimitPrice
        '
        Me.quavotraLimitPrice.AllowNegative = False
        Me.quavotraLimitPrice.AllowSpaces = False
        Me.quavotraLimitPrice.AllowSplChars = False
        Me.quavotraLimitPrice.CaseType = QUAVOTRA.eCase.Mixed
        Me.quavotraLimitPrice.DataType = QUAVOTRA.MyStringType.Numeric
        Me.quavotraLimitPrice.DecimalPlaces = 2
        Me.quavotraLimitPrice.Location = New System.Drawing.Point(593, 20)
        Me.quavotraLimitPrice.Name = "quavotraLimitPrice"
        Me.quavotraLimitPrice.Required = False
        Me.quavotraLimitPrice.Size = New System.Drawing.Size(73, 20)
        Me.quavotraLimitPrice.TabIndex = 17
        Me.quavotraLimitPrice.TabOnReturnKey = True
        Me.quavotraLimitPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'quavotraDisQty
        '
        Me.quavotraDisQty.AllowNegative = False
        Me.quavotraDisQty.AllowSpaces = False
        Me.quavotraDisQty.AllowSplChars = False
        Me.quavotraDisQty.CaseType = QUAVOTRA.eCase.Mixed
        Me.quavotraDisQty.DataType = QUAVOTRA.MyStringType.Numeric
        Me.quavotraDisQty.DecimalPlaces = 0
        Me.quavotraDisQty.Location = New System.Drawing.Point(3, 65)
        Me.quavotraDisQty.Name = "quavotraDisQty"
        Me.quavotraDisQty.Required = False
        Me.quavotraDisQty.Size = New System.Drawing.Size(65, 20)
        Me.quavotraDisQty.TabIndex = 25
        Me.quavotraDisQty.TabOnReturnKey = True
        Me.quavotraDisQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbProCli
        '
        Me.cmbProCli.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProCli.FormattingEnabled = True
        Me.cmbProCli.Items.AddRange(New Object() {"CLI", "PRO"})
        Me.cmbProCli.Location = New System.Drawing.Point(73, 65)
        Me.cmbProCli.Name = "cmbProCli"
        Me.cmbProCli.Size = New System.Drawing.Size(53, 21)
        Me.cmbProCli.TabIndex = 27
        '
        'quavotraClientCode
        '
        Me.quavotraClientCode.AllowNegative = False
        Me.quavotraClientCode.AllowSpaces = False
        Me.quavotraClientCode.AllowSplChars = False
        Me.quavotraClientCode.CaseType = QUAVOTRA.eCase.Mixed
        Me.quavotraClientCode.DataType = QUAVOTRA.MyStringType.None
        Me.quavotraClientCode.DecimalPlaces = 0
        Me.quavotraClientCode.Location = New System.Drawing.Point(129, 65)
        Me.quavotraClientCode.Name = "quavotraClientCode"
        Me.quavotraClientCode.Required = False
        Me.quavotraClientCode.Size = New System.Drawing.Size(87, 20)
        Me.quavotraClientCode.TabIndex = 31
        Me.quavotraClientCode.TabOnReturnKey = True
        '
        'quavotraTriggerPrice
        '
        Me.quavotraTriggerPrice.AllowNegative = False
        Me.quavotraTriggerPrice.AllowSpaces = False
        Me.quavotraTriggerPrice.AllowSplChars = False
        Me.quavotraTriggerPrice.CaseType = QUAVOTRA.eCase.Mixed
        Me.quavotraTriggerPrice.DataType = QUAVOTRA.MyStringType.Numeric
        Me.quavotraTriggerPrice.DecimalPlaces = 2
        Me.quavotraTriggerPrice.Location = New System.Drawing.Point(221, 65)
        Me.quavotraTriggerPrice.Name = "quavotraTriggerPrice"
        Me.quavotraTriggerPrice.Required = False
        Me.quavotraTriggerPrice.Size = New System.Drawing.Size(68, 20)
        Me.quavotraTriggerPrice.TabIndex = 37
        Me.quavotraTriggerPrice.TabOnReturnKey = True
        Me.quavotraTriggerPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbValidity
        '
        Me.cmbValidity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbValidity.FormattingEnabled = True
        Me.cmbValidity.Items.AddRange(New Object() {"DAY", "IOC"})
        Me.cmbValidity.Location = New System.Drawing.Point(293, 65)
        Me.cmbValidity.Name = "cmbValidity"
        Me.cmbValidity.Size = New System.Drawing.Size(58, 21)
        Me.cmbValidity.TabIndex = 43
        '
        'quavotraUserRemarks
        '
        Me.quavotraUserRemarks.AllowNegative = False
        Me.quavotraUserRemarks.AllowSpaces = False
        Me.quavotraUserRemarks.AllowSplChars = False
        Me.quavotraUserRemarks.CaseType = QUAVOTRA.eCase.Mixed
        Me.quavotraUserRemarks.DataType = QUAVOTRA.MyStringType.None
        Me.quavotraUserRemarks.DecimalPlaces = 0
        Me.quavotraUserRemarks.Location = New System.Drawing.Point(356, 65)
        Me.quavotraUserRemarks.Name = "quavotraUserRemarks"
        Me.quavotraUserRemarks.Required = False
        Me.quavotraUserRemarks.Size = New System.Drawing.Size(121, 20)
        Me.quavotraUserRemarks.TabIndex = 46
        Me.quavotraUserRemarks.TabOnReturnKey = True
        '
        'btnSubmit
        '
        Me.btnSubmit.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnSubmit.Location = New System.Drawing.Point(522, 64)
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Size = New System.Drawing.Size(65, 21)
        Me.btnSubmit.TabIndex = 47
        Me.btnSubmit.Text = "&Place"
        Me.btnSubmit.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(597, 64)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(65, 21)
        Me.btnClose.TabIndex = 48
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'lblStrikePrice
        '
        Me.lblStrikePrice.AutoSize = True
        Me.lblStrikePrice.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblStrikePrice.Location = New System.Drawing.Point(394, 5)
        Me.lblStrikePrice.Name = "lblStrikePrice"
        Me.lblStrikePrice.Size = New System.Drawing.Size(61, 13)
        Me.lblStrikePrice.TabIndex = 10
        Me.lblStrikePrice.Text = "S&trike Price"
        '
        'lblOptType
        '
        Me.lblOptType.AutoSize = True
        Me.lblOptType.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblOptType.Location = New System.Drawing.Point(471, 5)
        Me.lblOptType.Name = "lblOptType"
        Me.lblOptType.Size = New System.Drawing.Size(51, 13)
        Me.lblOptType.TabIndex = 12
        Me.lblOptType.Text = "&Opt Type"
        '
        'lblTotalQty
        '
        Me.lblTotalQty.AutoSize = True
        Me.lblTotalQty.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblTotalQty.Location = New System.Drawing.Point(532, 5)
        Me.lblTotalQty.Name = "lblTotalQty"
        Me.lblTotalQty.Size = New System.Drawing.Size(50, 13)
        Me.lblTotalQty.TabIndex = 14
        Me.lblTotalQty.Text = "Total &Qty"
        '
        'lblPrice
        '
        Me.lblPrice.AutoSize = True
        Me.lblPrice.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblPrice.Location = New System.Drawing.Point(594, 5)
        Me.lblPrice.Name = "lblPrice"
        Me.lblPrice.Size = New System.Drawing.Size(31, 13)
        Me.lblPrice.TabIndex = 16
        Me.lblPrice.Text = "P&rice"
        '
        'lblDisQty
        '
        Me.lblDisQty.AutoSize = True
        Me.lblDisQty.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblDisQty.Location = New System.Drawing.Point(6, 50)
        Me.lblDisQty.Name = "lblDisQty"
        Me.lblDisQty.Size = New System.Drawing.Size(47, 13)
        Me.lblDisQty.TabIndex = 24
        Me.lblDisQty.Text = "&Dis. Qty."
        '
        'lblProCli
        '
        Me.lblProCli.AutoSize = True
        Me.lblProCli.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblProCli.Location = New System.Drawing.Point(74, 50)
        Me.lblProCli.Name = "lblProCli"
        Me.lblProCli.Size = New System.Drawing.Size(39, 13)
        Me.lblProCli.TabIndex = 26
        Me.lblProCli.Text = "Pro/Cli"
        '
        'lblClientCode
        '
        Me.lblClientCode.AutoSize = True
        Me.lblClientCode.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblClientCode.Location = New System.Drawing.Point(132, 50)
        Me.lblClientCode.Name = "lblClientCode"
        Me.lblClientCode.Size = New System.Drawing.Size(33, 13)
        Me.lblClientCode.TabIndex = 30
        Me.lblClientCode.Text = "C&lient"
        '
        'lblTrigPrice
        '
        Me.lblTrigPrice.AutoSize = True
        Me.lblTrigPrice.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblTrigPrice.Location = New System.Drawing.Point(222, 50)
        Me.lblTrigPrice.Name = "lblTrigPrice"
        Me.lblTrigPrice.Size = New System.Drawing.Size(55, 13)
        Me.lblTrigPrice.TabIndex = 36
        Me.lblTrigPrice.Text = "Trig. Price"
        '
        'lblValidity
        '
        Me.lblValidity.AutoSize = True
        Me.lblValidity.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblValidity.Location = New System.Drawing.Point(294, 50)
        Me.lblValidity.Name = "lblValidity"
        Me.lblValidity.Size = New System.Drawing.Size(40, 13)
        Me.lblValidity.TabIndex = 42
        Me.lblValidity.Text = "&Validity"
        '
        'lblUserRemarks
        '
        Me.lblUserRemarks.AutoSize = True
        Me.lblUserRemarks.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblUserRemarks.Location = New System.Drawing.Point(359, 50)
        Me.lblUserRemarks.Name = "lblUserRemarks"
        Me.lblUserRemarks.Size = New System.Drawing.Size(74, 13)
        Me.lblUserRemarks.TabIndex = 45
        Me.lblUserRemarks.Text = "User Remarks"
        '
        'nudQty
        '
        Me.nudQty.BackColor = System.Drawing.Color.White
        Me.nudQty.Location = New System.Drawing.Point(527, 20)
        Me.nudQty.Name = "nudQty"
        Me.nudQty.Size = New System.Drawing.Size(64, 20)
        Me.nudQty.TabIndex = 15
        '
        'QuavotraAliasCode
        '
        Me.QuavotraAliasCode.AllowNegative = False
        Me.QuavotraAliasCode.AllowSpaces = False
        Me.QuavotraAliasCode.AllowSplChars = False
        Me.QuavotraAliasCode.CaseType = QUAVOTRA.eCase.UPPER
        Me.QuavotraAliasCode.DataType = QUAVOTRA.MyStringType.AlphaNumeric
        Me.QuavotraAliasCode.DecimalPlaces = 0
        Me.QuavotraAliasCode.Location = New System.Drawing.Point(670, 20)
        Me.QuavotraAliasCode.MaxLength = 15
        Me.QuavotraAliasCode.Name = "QuavotraAliasCode"
        Me.QuavotraAliasCode.Required = False
        Me.QuavotraAliasCode.Size = New System.Drawing.Size(91, 20)
        Me.QuavotraAliasCode.TabIndex = 20
        Me.QuavotraAliasCode.TabOnReturnKey = True
        Me.QuavotraAliasCode.Visible = False
        '
        'lblAliasCode
        '
        Me.lblAliasCode.AutoSize = True
        Me.lblAliasCode.BackColor = System.Drawing.Color.Transparent
        Me.lblAliasCode.ForeColor = System.Drawing.Color.White
        Me.lblAliasCode.Location = New System.Drawing.Point(670, 4)
        Me.lblAliasCode.Name = "lblAliasCode"
        Me.lblAliasCode.Size = New System.Drawing.Size(65, 13)
        Me.lblAliasCode.TabIndex = 18
        Me.lblAliasCode.Text = "ALIAS Code"
        Me.lblAliasCode.Visible = False
        '
        'frmOrderFOOdin
        '
        Me.AcceptButton = Me.btnSubmit
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(668, 97)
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
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOrderFOOdin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Price Alert"
        CType(Me.nudQty, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblExchange As System.Windows.Forms.Label
    Friend WithEvents cmbExchange As System.Windows.Forms.ComboBox
    Friend WithEvents lblOrderType As System.Windows.Forms.Label
    Friend WithEvents cmbOrderType As System.Windows.Forms.ComboBox
    Friend WithEvents lblInstrumentName As System.Windows.Forms.Label
    Friend WithEvents quavotraInstrument As QUAVOTRA
    Friend WithEvents quavotraSymbol As QUAVOTRA
    Friend WithEvents lblSymbol As System.Windows.Forms.Label
    Friend WithEvents lblExpirydate As System.Windows.Forms.Label
    Friend WithEvents cmbExpiry As System.Windows.Forms.ComboBox
    Friend WithEvents cmbStrikePrice As System.Windows.Forms.ComboBox
    Friend WithEvents cmbOptType As System.Windows.Forms.ComboBox
    Friend WithEvents quavotraLimitPrice As QUAVOTRA
    Friend WithEvents quavotraDisQty As QUAVOTRA
    Friend WithEvents cmbProCli As System.Windows.Forms.ComboBox
    Friend WithEvents quavotraClientCode As QUAVOTRA
    Friend WithEvents quavotraTriggerPrice As QUAVOTRA
    Friend WithEvents cmbValidity As System.Windows.Forms.ComboBox
    Friend WithEvents quavotraUserRemarks As QUAVOTRA
    Friend WithEvents btnSubmit As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblStrikePrice As System.Windows.Forms.Label
    Friend WithEvents lblOptType As System.Windows.Forms.Label
    Friend WithEvents lblTotalQty As System.Windows.Forms.Label
    Friend WithEvents lblPrice As System.Windows.Forms.Label
    Friend WithEvents lblDisQty As System.Windows.Forms.Label
    Friend WithEvents lblProCli As System.Windows.Forms.Label
    Friend WithEvents lblClientCode As System.Windows.Forms.Label
    Friend WithEvents lblTrigPrice As System.Windows.Forms.Label
    Friend WithEvents lblValidity As System.Windows.Forms.Label
    Friend WithEvents lblUserRemarks As System.Windows.Forms.Label
    Friend WithEvents nudQty As System.Windows.Forms.NumericUpDown
    Friend WithEvents QuavotraAliasCode As QUAVOTRA
    Friend WithEvents lblAliasCode As System.Windows.Forms.Label
End Class
