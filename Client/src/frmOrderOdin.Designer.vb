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
        Me.cmbExchange = New System.Windows.Forms.ComboBox
        Me.cmbOrderType = New System.Windows.Forms.ComboBox
        Me.lblExchange = New System.Windows.Forms.Label
        Me.lblOrdertype = New System.Windows.Forms.Label
        Me.lblCode = New System.Windows.Forms.Label
        Me.lblSymbol = New System.Windows.Forms.Label
        Me.lblSeries = New System.Windows.Forms.Label
        Me.lblTotalQty = New System.Windows.Forms.Label
        Me.lblPrice = New System.Windows.Forms.Label
        Me.lblClientCode = New System.Windows.Forms.Label
        Me.lblDisQty = New System.Windows.Forms.Label
        Me.lblTrigPrice = New System.Windows.Forms.Label
        Me.cmbValidity = New System.Windows.Forms.ComboBox
        Me.lblValidity = New System.Windows.Forms.Label
        Me.lblUserRemark = New System.Windows.Forms.Label
        Me.btnSubmit = New System.Windows.Forms.Button
        Me.btnClear = New System.Windows.Forms.Button
        Me.cmbProCli = New System.Windows.Forms.ComboBox
        Me.lblProCli = New System.Windows.Forms.Label
        Me.quavotraUserRemarks = New Client.QUAVOTRA
        Me.quavotraTrigPrice = New Client.QUAVOTRA
        Me.quavotraDisqty = New Client.QUAVOTRA
        Me.quavotraClientCode = New Client.QUAVOTRA
        Me.quavotraPrice = New Client.QUAVOTRA
        Me.quavotraTotalQty = New Client.QUAVOTRA
        Me.quavotraSeries = New Client.QUAVOTRA
        Me.quavotraSymbol = New Client.QUAVOTRA
        Me.quavotraCode = New Client.QUAVOTRA
        Me.quavotraAliasCode = New Client.QUAVOTRA
        Me.lblAliasCode = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'cmbExchange
        '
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
        Me.lblTotalQty.ForeColor = System.Drawing.Color.White
        Me.lblTotalQty.Location = New System.Drawing.Point(345, 6)
        Me.lblTotalQty.Name = "lblTotalQty"
        Me.lblTotalQty.Size = New System.Drawing.Size(50, 13)
        Me.lblTotalQty.TabIndex = 29
        Me.lblTotalQty.Text = "Total Qty"
        '
        'lblPrice
        '
        Me.lblPrice.AutoSize = True
        Me.lblPrice.ForeColor = System.Drawing.Color.White
        Me.lblPrice.Location = New System.Drawing.Point(405, 6)
        Me.lblPrice.Name = "lblPrice"
        Me.lblPrice.Size = New System.Drawing.Size(31, 13)
        Me.lblPrice.TabIndex = 30
        Me.lblPrice.Text = "Price"
        '
        'lblClientCode
        '
        Me.lblClientCode.AutoSize = True
        Me.lblClientCode.ForeColor = System.Drawing.Color.White
        Me.lblClientCode.Location = New System.Drawing.Point(532, 5)
        Me.lblClientCode.Name = "lblClientCode"
        Me.lblClientCode.Size = New System.Drawing.Size(61, 13)
        Me.lblClientCode.TabIndex = 35
        Me.lblClientCode.Text = "Client Code"
        '
        'lblDisQty
        '
        Me.lblDisQty.AutoSize = True
        Me.lblDisQty.ForeColor = System.Drawing.Color.White
        Me.lblDisQty.Location = New System.Drawing.Point(8, 45)
        Me.lblDisQty.Name = "lblDisQty"
        Me.lblDisQty.Size = New System.Drawing.Size(44, 13)
        Me.lblDisQty.TabIndex = 37
        Me.lblDisQty.Text = "Dis. Qty"
        '
        'lblTrigPrice
        '
        Me.lblTrigPrice.AutoSize = True
        Me.lblTrigPrice.ForeColor = System.Drawing.Color.White
        Me.lblTrigPrice.Location = New System.Drawing.Point(73, 45)
        Me.lblTrigPrice.Name = "lblTrigPrice"
        Me.lblTrigPrice.Size = New System.Drawing.Size(55, 13)
        Me.lblTrigPrice.TabIndex = 41
        Me.lblTrigPrice.Text = "Trig. Price"
        '
        'cmbValidity
        '
        Me.cmbValidity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbValidity.FormattingEnabled = True
        Me.cmbValidity.Items.AddRange(New Object() {"DAY", "IOC"})
        Me.cmbValidity.Location = New System.Drawing.Point(142, 62)
        Me.cmbValidity.Name = "cmbValidity"
        Me.cmbValidity.Size = New System.Drawing.Size(72, 21)
        Me.cmbValidity.TabIndex = 19
        '
        'lblValidity
        '
        Me.lblValidity.AutoSize = True
        Me.lblValidity.ForeColor = System.Drawing.Color.White
        Me.lblValidity.Location = New System.Drawing.Point(145, 45)
        Me.lblValidity.Name = "lblValidity"
        Me.lblValidity.Size = New System.Drawing.Size(40, 13)
        Me.lblValidity.TabIndex = 43
        Me.lblValidity.Text = "Validity"
        '
        'lblUserRemark
        '
        Me.lblUserRemark.AutoSize = True
        Me.lblUserRemark.ForeColor = System.Drawing.Color.White
        Me.lblUserRemark.Location = New System.Drawing.Point(238, 45)
        Me.lblUserRemark.Name = "lblUserRemark"
        Me.lblUserRemark.Size = New System.Drawing.Size(74, 13)
        Me.lblUserRemark.TabIndex = 44
        Me.lblUserRemark.Text = "User Remarks"
        '
        'btnSubmit
        '
        Me.btnSubmit.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnSubmit.Location = New System.Drawing.Point(498, 63)
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Size = New System.Drawing.Size(57, 21)
        Me.btnSubmit.TabIndex = 22
        Me.btnSubmit.Text = "&Submit"
        Me.btnSubmit.UseVisualStyleBackColor = False
        '
        'btnClear
        '
        Me.btnClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnClear.Location = New System.Drawing.Point(568, 62)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(57, 21)
        Me.btnClear.TabIndex = 23
        Me.btnClear.Text = "&Clear"
        Me.btnClear.UseVisualStyleBackColor = False
        '
        'cmbProCli
        '
        Me.cmbProCli.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProCli.FormattingEnabled = True
        Me.cmbProCli.Items.AddRange(New Object() {"CLI", "PRO"})
        Me.cmbProCli.Location = New System.Drawing.Point(463, 19)
        Me.cmbProCli.Name = "cmbProCli"
        Me.cmbProCli.Size = New System.Drawing.Size(60, 21)
        Me.cmbProCli.TabIndex = 8
        '
        'lblProCli
        '
        Me.lblProCli.AutoSize = True
        Me.lblProCli.ForeColor = System.Drawing.Color.White
        Me.lblProCli.Location = New System.Drawing.Point(467, 4)
        Me.lblProCli.Name = "lblProCli"
        Me.lblProCli.Size = New System.Drawing.Size(39, 13)
        Me.lblProCli.TabIndex = 32
        Me.lblProCli.Text = "Pro/Cli"
        '
        'quavotraUserRemarks
        '
        Me.quavotraUserRemarks.AllowNegative = False
        Me.quavotraUserRemarks.AllowSpaces = False
        Me.quavotraUserRemarks.AllowSplChars = False
        Me.quavotraUserRemarks.CaseType = Client.QUAVOTRA.eCase.UPPER
        Me.quavotraUserRemarks.DataType = Client.QUAVOTRA.MyStringType.AlphaNumeric
        Me.quavotraUserRemarks.DecimalPlaces = 0
        Me.quavotraUserRemarks.Location = New System.Drawing.Point(220, 63)
        Me.quavotraUserRemarks.MaxLength = 255
        Me.quavotraUserRemarks.Name = "quavotraUserRemarks"
        Me.quavotraUserRemarks.Required = False
        Me.quavotraUserRemarks.Size = New System.Drawing.Size(185, 20)
        Me.quavotraUserRemarks.TabIndex = 21
        Me.quavotraUserRemarks.TabOnReturnKey = True
        '
        'quavotraTrigPrice
        '
        Me.quavotraTrigPrice.AllowNegative = False
        Me.quavotraTrigPrice.AllowSpaces = False
        Me.quavotraTrigPrice.AllowSplChars = False
        Me.quavotraTrigPrice.CaseType = Client.QUAVOTRA.eCase.Mixed
        Me.quavotraTrigPrice.DataType = Client.QUAVOTRA.MyStringType.Numeric
        Me.quavotraTrigPrice.DecimalPlaces = 2
        Me.quavotraTrigPrice.Location = New System.Drawing.Point(72, 63)
        Me.quavotraTrigPrice.MaxLength = 8
        Me.quavotraTrigPrice.Name = "quavotraTrigPrice"
        Me.quavotraTrigPrice.Required = False
        Me.quavotraTrigPrice.Size = New System.Drawing.Size(65, 20)
        Me.quavotraTrigPrice.TabIndex = 17
        Me.quavotraTrigPrice.TabOnReturnKey = True
        Me.quavotraTrigPrice.Text = "0.00"
        Me.quavotraTrigPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'quavotraDisqty
        '
        Me.quavotraDisqty.AllowNegative = False
        Me.quavotraDisqty.AllowSpaces = False
        Me.quavotraDisqty.AllowSplChars = False
        Me.quavotraDisqty.CaseType = Client.QUAVOTRA.eCase.Mixed
        Me.quavotraDisqty.DataType = Client.QUAVOTRA.MyStringType.Numeric
        Me.quavotraDisqty.DecimalPlaces = 0
        Me.quavotraDisqty.Location = New System.Drawing.Point(5, 63)
        Me.quavotraDisqty.MaxLength = 6
        Me.quavotraDisqty.Name = "quavotraDisqty"
        Me.quavotraDisqty.Required = False
        Me.quavotraDisqty.Size = New System.Drawing.Size(61, 20)
        Me.quavotraDisqty.TabIndex = 13
        Me.quavotraDisqty.TabOnReturnKey = True
        Me.quavotraDisqty.Text = "0"
        Me.quavotraDisqty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'quavotraClientCode
        '
        Me.quavotraClientCode.AllowNegative = False
        Me.quavotraClientCode.AllowSpaces = False
        Me.quavotraClientCode.AllowSplChars = False
        Me.quavotraClientCode.CaseType = Client.QUAVOTRA.eCase.UPPER
        Me.quavotraClientCode.DataType = Client.QUAVOTRA.MyStringType.AlphaNumeric
        Me.quavotraClientCode.DecimalPlaces = 0
        Me.quavotraClientCode.Location = New System.Drawing.Point(526, 19)
        Me.quavotraClientCode.MaxLength = 15
        Me.quavotraClientCode.Name = "quavotraClientCode"
        Me.quavotraClientCode.Required = False
        Me.quavotraClientCode.Size = New System.Drawing.Size(99, 20)
        Me.quavotraClientCode.TabIndex = 11
        Me.quavotraClientCode.TabOnReturnKey = True
        '
        'quavotraPrice
        '
        Me.quavotraPrice.AllowNegative = False
        Me.quavotraPrice.AllowSpaces = False
        Me.quavotraPrice.AllowSplChars = False
        Me.quavotraPrice.CaseType = Client.QUAVOTRA.eCase.Mixed
        Me.quavotraPrice.DataType = Client.QUAVOTRA.MyStringType.Numeric
        Me.quavotraPrice.DecimalPlaces = 2
        Me.quavotraPrice.Location = New System.Drawing.Point(398, 20)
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
        Me.quavotraTotalQty.CaseType = Client.QUAVOTRA.eCase.Mixed
        Me.quavotraTotalQty.DataType = Client.QUAVOTRA.MyStringType.Numeric
        Me.quavotraTotalQty.DecimalPlaces = 0
        Me.quavotraTotalQty.Location = New System.Drawing.Point(339, 20)
        Me.quavotraTotalQty.MaxLength = 6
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
        Me.quavotraSeries.CaseType = Client.QUAVOTRA.eCase.UPPER
        Me.quavotraSeries.DataType = Client.QUAVOTRA.MyStringType.None
        Me.quavotraSeries.DecimalPlaces = 0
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
        Me.quavotraSymbol.CaseType = Client.QUAVOTRA.eCase.UPPER
        Me.quavotraSymbol.DataType = Client.QUAVOTRA.MyStringType.AlphaNumeric
        Me.quavotraSymbol.DecimalPlaces = 0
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
        Me.quavotraCode.CaseType = Client.QUAVOTRA.eCase.Mixed
        Me.quavotraCode.DataType = Client.QUAVOTRA.MyStringType.Numeric
        Me.quavotraCode.DecimalPlaces = 0
        Me.quavotraCode.ForeColor = System.Drawing.Color.Black
        Me.quavotraCode.Location = New System.Drawing.Point(120, 20)
        Me.quavotraCode.Name = "quavotraCode"
        Me.quavotraCode.Required = False
        Me.quavotraCode.Size = New System.Drawing.Size(66, 20)
        Me.quavotraCode.TabIndex = 2
        Me.quavotraCode.TabOnReturnKey = True
        '
        'quavotraAliasCode
        '
        Me.quavotraAliasCode.AllowNegative = False
        Me.quavotraAliasCode.AllowSpaces = False
        Me.quavotraAliasCode.AllowSplChars = False
        Me.quavotraAliasCode.CaseType = Client.QUAVOTRA.eCase.UPPER
        Me.quavotraAliasCode.DataType = Client.QUAVOTRA.MyStringType.AlphaNumeric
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
        'frmOrderOdin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(627, 94)
        Me.Controls.Add(Me.lblAliasCode)
        Me.Controls.Add(Me.quavotraAliasCode)
        Me.Controls.Add(Me.lblProCli)
        Me.Controls.Add(Me.cmbProCli)
        Me.Controls.Add(Me.lblUserRemark)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.quavotraUserRemarks)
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
        Me.Name = "frmOrderOdin"
        Me.Text = "Order Windo"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbExchange As System.Windows.Forms.ComboBox
    Friend WithEvents cmbOrderType As System.Windows.Forms.ComboBox
    Friend WithEvents quavotraCode As Client.QUAVOTRA
    Friend WithEvents quavotraSymbol As Client.QUAVOTRA
    Friend WithEvents quavotraSeries As Client.QUAVOTRA
    Friend WithEvents quavotraTotalQty As Client.QUAVOTRA
    Friend WithEvents quavotraPrice As Client.QUAVOTRA
    Friend WithEvents lblExchange As System.Windows.Forms.Label
    Friend WithEvents lblOrdertype As System.Windows.Forms.Label
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents lblSymbol As System.Windows.Forms.Label
    Friend WithEvents lblSeries As System.Windows.Forms.Label
    Friend WithEvents lblTotalQty As System.Windows.Forms.Label
    Friend WithEvents lblPrice As System.Windows.Forms.Label
    Friend WithEvents quavotraClientCode As Client.QUAVOTRA
    Friend WithEvents lblClientCode As System.Windows.Forms.Label
    Friend WithEvents quavotraDisqty As Client.QUAVOTRA
    Friend WithEvents lblDisQty As System.Windows.Forms.Label
    Friend WithEvents quavotraTrigPrice As Client.QUAVOTRA
    Friend WithEvents lblTrigPrice As System.Windows.Forms.Label
    Friend WithEvents cmbValidity As System.Windows.Forms.ComboBox
    Friend WithEvents lblValidity As System.Windows.Forms.Label
    Friend WithEvents quavotraUserRemarks As Client.QUAVOTRA
    Friend WithEvents lblUserRemark As System.Windows.Forms.Label
    Friend WithEvents btnSubmit As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents cmbProCli As System.Windows.Forms.ComboBox
    Friend WithEvents lblProCli As System.Windows.Forms.Label
    Friend WithEvents quavotraAliasCode As Client.QUAVOTRA
    Friend WithEvents lblAliasCode As System.Windows.Forms.Label
End Class
