<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOrderComm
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
        Me.components = New System.ComponentModel.Container
        Me.lblExchange = New System.Windows.Forms.Label
        Me.cmbExchange = New System.Windows.Forms.ComboBox
        Me.lblOrderType = New System.Windows.Forms.Label
        Me.cmbOrderType = New System.Windows.Forms.ComboBox
        Me.lblSymbol = New System.Windows.Forms.Label
        Me.lblExpirydate = New System.Windows.Forms.Label
        Me.cmbExpiry = New System.Windows.Forms.ComboBox
        Me.cmbValidity = New System.Windows.Forms.ComboBox
        Me.btnSubmit = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.lblTotalQty = New System.Windows.Forms.Label
        Me.lblPrice = New System.Windows.Forms.Label
        Me.lblDisQty = New System.Windows.Forms.Label
        Me.lblClientCode = New System.Windows.Forms.Label
        Me.lblTrigPrice = New System.Windows.Forms.Label
        Me.lblValidity = New System.Windows.Forms.Label
        Me.lblUserRemarks = New System.Windows.Forms.Label
        Me.nudLotSize = New System.Windows.Forms.NumericUpDown
        Me.cmnuTT5OrderWindow = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuTT5OrderWindow = New System.Windows.Forms.ToolStripMenuItem
        Me.lblTotalLot = New System.Windows.Forms.Label
        Me.txtTotalQty = New System.Windows.Forms.TextBox
        Me.lblDisLot = New System.Windows.Forms.Label
        Me.quavotraDisQty = New Client.QUAVOTRA
        Me.quavotraUserRemarks = New Client.QUAVOTRA
        Me.quavotraTriggerPrice = New Client.QUAVOTRA
        Me.quavotraClientCode = New Client.QUAVOTRA
        Me.quavotraLimitPrice = New Client.QUAVOTRA
        Me.quavotraDisLot = New Client.QUAVOTRA
        Me.quavotraSymbol = New Client.QUAVOTRA
        Me.dtValidUpTo = New System.Windows.Forms.DateTimePicker
        Me.lblvalidUpTo = New System.Windows.Forms.Label
        CType(Me.nudLotSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuTT5OrderWindow.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblExchange
        '
        Me.lblExchange.AutoSize = True
        Me.lblExchange.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblExchange.Location = New System.Drawing.Point(5, 5)
        Me.lblExchange.Name = "lblExchange"
        Me.lblExchange.Size = New System.Drawing.Size(55, 13)
        Me.lblExchange.TabIndex = 15
        Me.lblExchange.Text = "&Exchange"
        '
        'cmbExchange
        '
        Me.cmbExchange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExchange.FormattingEnabled = True
        Me.cmbExchange.Items.AddRange(New Object() {"MCX"})
        Me.cmbExchange.Location = New System.Drawing.Point(3, 21)
        Me.cmbExchange.Name = "cmbExchange"
        Me.cmbExchange.Size = New System.Drawing.Size(55, 21)
        Me.cmbExchange.TabIndex = 0
        '
        'lblOrderType
        '
        Me.lblOrderType.AutoSize = True
        Me.lblOrderType.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblOrderType.Location = New System.Drawing.Point(64, 5)
        Me.lblOrderType.Name = "lblOrderType"
        Me.lblOrderType.Size = New System.Drawing.Size(31, 13)
        Me.lblOrderType.TabIndex = 16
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
        Me.cmbOrderType.TabIndex = 1
        '
        'lblSymbol
        '
        Me.lblSymbol.AutoSize = True
        Me.lblSymbol.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblSymbol.Location = New System.Drawing.Point(128, 5)
        Me.lblSymbol.Name = "lblSymbol"
        Me.lblSymbol.Size = New System.Drawing.Size(41, 13)
        Me.lblSymbol.TabIndex = 17
        Me.lblSymbol.Text = "&Symbol"
        '
        'lblExpirydate
        '
        Me.lblExpirydate.AutoSize = True
        Me.lblExpirydate.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblExpirydate.Location = New System.Drawing.Point(281, 4)
        Me.lblExpirydate.Name = "lblExpirydate"
        Me.lblExpirydate.Size = New System.Drawing.Size(61, 13)
        Me.lblExpirydate.TabIndex = 18
        Me.lblExpirydate.Text = "E&xpiry Date"
        '
        'cmbExpiry
        '
        Me.cmbExpiry.FormattingEnabled = True
        Me.cmbExpiry.Location = New System.Drawing.Point(278, 20)
        Me.cmbExpiry.Name = "cmbExpiry"
        Me.cmbExpiry.Size = New System.Drawing.Size(98, 21)
        Me.cmbExpiry.TabIndex = 3
        '
        'cmbValidity
        '
        Me.cmbValidity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbValidity.FormattingEnabled = True
        Me.cmbValidity.Items.AddRange(New Object() {"DAY", "GTD", "GTC", "IOC", "EOS"})
        Me.cmbValidity.Location = New System.Drawing.Point(169, 65)
        Me.cmbValidity.Name = "cmbValidity"
        Me.cmbValidity.Size = New System.Drawing.Size(58, 21)
        Me.cmbValidity.TabIndex = 11
        '
        'btnSubmit
        '
        Me.btnSubmit.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnSubmit.Location = New System.Drawing.Point(448, 66)
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Size = New System.Drawing.Size(65, 21)
        Me.btnSubmit.TabIndex = 13
        Me.btnSubmit.Text = "&Place"
        Me.btnSubmit.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(519, 66)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(65, 21)
        Me.btnClose.TabIndex = 14
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'lblTotalQty
        '
        Me.lblTotalQty.AutoSize = True
        Me.lblTotalQty.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblTotalQty.Location = New System.Drawing.Point(441, 3)
        Me.lblTotalQty.Name = "lblTotalQty"
        Me.lblTotalQty.Size = New System.Drawing.Size(50, 13)
        Me.lblTotalQty.TabIndex = 20
        Me.lblTotalQty.Text = "Total &Qty"
        '
        'lblPrice
        '
        Me.lblPrice.AutoSize = True
        Me.lblPrice.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblPrice.Location = New System.Drawing.Point(501, 3)
        Me.lblPrice.Name = "lblPrice"
        Me.lblPrice.Size = New System.Drawing.Size(31, 13)
        Me.lblPrice.TabIndex = 21
        Me.lblPrice.Text = "P&rice"
        '
        'lblDisQty
        '
        Me.lblDisQty.AutoSize = True
        Me.lblDisQty.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblDisQty.Location = New System.Drawing.Point(631, 2)
        Me.lblDisQty.Name = "lblDisQty"
        Me.lblDisQty.Size = New System.Drawing.Size(47, 13)
        Me.lblDisQty.TabIndex = 23
        Me.lblDisQty.Text = "&Dis. Qty."
        '
        'lblClientCode
        '
        Me.lblClientCode.AutoSize = True
        Me.lblClientCode.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblClientCode.Location = New System.Drawing.Point(5, 50)
        Me.lblClientCode.Name = "lblClientCode"
        Me.lblClientCode.Size = New System.Drawing.Size(33, 13)
        Me.lblClientCode.TabIndex = 24
        Me.lblClientCode.Text = "C&lient"
        '
        'lblTrigPrice
        '
        Me.lblTrigPrice.AutoSize = True
        Me.lblTrigPrice.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblTrigPrice.Location = New System.Drawing.Point(96, 50)
        Me.lblTrigPrice.Name = "lblTrigPrice"
        Me.lblTrigPrice.Size = New System.Drawing.Size(55, 13)
        Me.lblTrigPrice.TabIndex = 25
        Me.lblTrigPrice.Text = "Trig. Price"
        '
        'lblValidity
        '
        Me.lblValidity.AutoSize = True
        Me.lblValidity.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblValidity.Location = New System.Drawing.Point(170, 50)
        Me.lblValidity.Name = "lblValidity"
        Me.lblValidity.Size = New System.Drawing.Size(40, 13)
        Me.lblValidity.TabIndex = 26
        Me.lblValidity.Text = "&Validity"
        '
        'lblUserRemarks
        '
        Me.lblUserRemarks.AutoSize = True
        Me.lblUserRemarks.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblUserRemarks.Location = New System.Drawing.Point(330, 50)
        Me.lblUserRemarks.Name = "lblUserRemarks"
        Me.lblUserRemarks.Size = New System.Drawing.Size(74, 13)
        Me.lblUserRemarks.TabIndex = 27
        Me.lblUserRemarks.Text = "User Remarks"
        '
        'nudLotSize
        '
        Me.nudLotSize.BackColor = System.Drawing.Color.White
        Me.nudLotSize.Location = New System.Drawing.Point(380, 20)
        Me.nudLotSize.Name = "nudLotSize"
        Me.nudLotSize.Size = New System.Drawing.Size(64, 20)
        Me.nudLotSize.TabIndex = 4
        Me.nudLotSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmnuTT5OrderWindow
        '
        Me.cmnuTT5OrderWindow.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTT5OrderWindow})
        Me.cmnuTT5OrderWindow.Name = "cmnuTT5OrderWindow"
        Me.cmnuTT5OrderWindow.Size = New System.Drawing.Size(176, 26)
        '
        'mnuTT5OrderWindow
        '
        Me.mnuTT5OrderWindow.Name = "mnuTT5OrderWindow"
        Me.mnuTT5OrderWindow.Size = New System.Drawing.Size(175, 22)
        Me.mnuTT5OrderWindow.Text = "TT5 Order Window"
        '
        'lblTotalLot
        '
        Me.lblTotalLot.AutoSize = True
        Me.lblTotalLot.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblTotalLot.Location = New System.Drawing.Point(377, 3)
        Me.lblTotalLot.Name = "lblTotalLot"
        Me.lblTotalLot.Size = New System.Drawing.Size(49, 13)
        Me.lblTotalLot.TabIndex = 19
        Me.lblTotalLot.Text = "Total &Lot"
        '
        'txtTotalQty
        '
        Me.txtTotalQty.Location = New System.Drawing.Point(447, 19)
        Me.txtTotalQty.Name = "txtTotalQty"
        Me.txtTotalQty.Size = New System.Drawing.Size(51, 20)
        Me.txtTotalQty.TabIndex = 5
        Me.txtTotalQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblDisLot
        '
        Me.lblDisLot.AutoSize = True
        Me.lblDisLot.ForeColor = System.Drawing.Color.White
        Me.lblDisLot.Location = New System.Drawing.Point(575, 2)
        Me.lblDisLot.Name = "lblDisLot"
        Me.lblDisLot.Size = New System.Drawing.Size(43, 13)
        Me.lblDisLot.TabIndex = 22
        Me.lblDisLot.Text = "Dis. Lot"
        '
        'quavotraDisQty
        '
        Me.quavotraDisQty.AllowNegative = False
        Me.quavotraDisQty.AllowSpaces = False
        Me.quavotraDisQty.AllowSplChars = False
        Me.quavotraDisQty.CaseType = Client.QUAVOTRA.eCase.Mixed
        Me.quavotraDisQty.DataType = Client.QUAVOTRA.MyStringType.None
        Me.quavotraDisQty.DecimalPlaces = 0
        Me.quavotraDisQty.Enabled = False
        Me.quavotraDisQty.Location = New System.Drawing.Point(628, 18)
        Me.quavotraDisQty.Name = "quavotraDisQty"
        Me.quavotraDisQty.Required = False
        Me.quavotraDisQty.Size = New System.Drawing.Size(60, 20)
        Me.quavotraDisQty.TabIndex = 8
        Me.quavotraDisQty.TabOnReturnKey = True
        Me.quavotraDisQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'quavotraUserRemarks
        '
        Me.quavotraUserRemarks.AllowNegative = False
        Me.quavotraUserRemarks.AllowSpaces = False
        Me.quavotraUserRemarks.AllowSplChars = False
        Me.quavotraUserRemarks.CaseType = Client.QUAVOTRA.eCase.Mixed
        Me.quavotraUserRemarks.DataType = Client.QUAVOTRA.MyStringType.None
        Me.quavotraUserRemarks.DecimalPlaces = 0
        Me.quavotraUserRemarks.Location = New System.Drawing.Point(320, 65)
        Me.quavotraUserRemarks.Name = "quavotraUserRemarks"
        Me.quavotraUserRemarks.Required = False
        Me.quavotraUserRemarks.Size = New System.Drawing.Size(121, 20)
        Me.quavotraUserRemarks.TabIndex = 12
        Me.quavotraUserRemarks.TabOnReturnKey = True
        '
        'quavotraTriggerPrice
        '
        Me.quavotraTriggerPrice.AllowNegative = False
        Me.quavotraTriggerPrice.AllowSpaces = False
        Me.quavotraTriggerPrice.AllowSplChars = False
        Me.quavotraTriggerPrice.CaseType = Client.QUAVOTRA.eCase.Mixed
        Me.quavotraTriggerPrice.DataType = Client.QUAVOTRA.MyStringType.Numeric
        Me.quavotraTriggerPrice.DecimalPlaces = 2
        Me.quavotraTriggerPrice.Location = New System.Drawing.Point(95, 65)
        Me.quavotraTriggerPrice.Name = "quavotraTriggerPrice"
        Me.quavotraTriggerPrice.Required = False
        Me.quavotraTriggerPrice.Size = New System.Drawing.Size(68, 20)
        Me.quavotraTriggerPrice.TabIndex = 10
        Me.quavotraTriggerPrice.TabOnReturnKey = True
        Me.quavotraTriggerPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'quavotraClientCode
        '
        Me.quavotraClientCode.AllowNegative = False
        Me.quavotraClientCode.AllowSpaces = False
        Me.quavotraClientCode.AllowSplChars = False
        Me.quavotraClientCode.CaseType = Client.QUAVOTRA.eCase.Mixed
        Me.quavotraClientCode.DataType = Client.QUAVOTRA.MyStringType.None
        Me.quavotraClientCode.DecimalPlaces = 0
        Me.quavotraClientCode.Location = New System.Drawing.Point(3, 65)
        Me.quavotraClientCode.Name = "quavotraClientCode"
        Me.quavotraClientCode.Required = False
        Me.quavotraClientCode.Size = New System.Drawing.Size(87, 20)
        Me.quavotraClientCode.TabIndex = 9
        Me.quavotraClientCode.TabOnReturnKey = True
        '
        'quavotraLimitPrice
        '
        Me.quavotraLimitPrice.AllowNegative = False
        Me.quavotraLimitPrice.AllowSpaces = False
        Me.quavotraLimitPrice.AllowSplChars = False
        Me.quavotraLimitPrice.CaseType = Client.QUAVOTRA.eCase.Mixed
        Me.quavotraLimitPrice.DataType = Client.QUAVOTRA.MyStringType.Numeric
        Me.quavotraLimitPrice.DecimalPlaces = 2
        Me.quavotraLimitPrice.Location = New System.Drawing.Point(500, 18)
        Me.quavotraLimitPrice.Name = "quavotraLimitPrice"
        Me.quavotraLimitPrice.Required = False
        Me.quavotraLimitPrice.Size = New System.Drawing.Size(73, 20)
        Me.quavotraLimitPrice.TabIndex = 6
        Me.quavotraLimitPrice.TabOnReturnKey = True
        Me.quavotraLimitPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'quavotraDisLot
        '
        Me.quavotraDisLot.AllowNegative = False
        Me.quavotraDisLot.AllowSpaces = False
        Me.quavotraDisLot.AllowSplChars = False
        Me.quavotraDisLot.CaseType = Client.QUAVOTRA.eCase.Mixed
        Me.quavotraDisLot.DataType = Client.QUAVOTRA.MyStringType.Numeric
        Me.quavotraDisLot.DecimalPlaces = 0
        Me.quavotraDisLot.Location = New System.Drawing.Point(576, 18)
        Me.quavotraDisLot.Name = "quavotraDisLot"
        Me.quavotraDisLot.Required = False
        Me.quavotraDisLot.Size = New System.Drawing.Size(49, 20)
        Me.quavotraDisLot.TabIndex = 7
        Me.quavotraDisLot.TabOnReturnKey = True
        Me.quavotraDisLot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'quavotraSymbol
        '
        Me.quavotraSymbol.AllowNegative = False
        Me.quavotraSymbol.AllowSpaces = False
        Me.quavotraSymbol.AllowSplChars = False
        Me.quavotraSymbol.BackColor = System.Drawing.Color.White
        Me.quavotraSymbol.CaseType = Client.QUAVOTRA.eCase.Mixed
        Me.quavotraSymbol.DataType = Client.QUAVOTRA.MyStringType.None
        Me.quavotraSymbol.DecimalPlaces = 0
        Me.quavotraSymbol.Location = New System.Drawing.Point(118, 20)
        Me.quavotraSymbol.Name = "quavotraSymbol"
        Me.quavotraSymbol.Required = False
        Me.quavotraSymbol.Size = New System.Drawing.Size(156, 20)
        Me.quavotraSymbol.TabIndex = 2
        Me.quavotraSymbol.TabOnReturnKey = True
        '
        'dtValidUpTo
        '
        Me.dtValidUpTo.CustomFormat = "dd/MM/yyyy"
        Me.dtValidUpTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtValidUpTo.Location = New System.Drawing.Point(229, 65)
        Me.dtValidUpTo.Name = "dtValidUpTo"
        Me.dtValidUpTo.Size = New System.Drawing.Size(88, 20)
        Me.dtValidUpTo.TabIndex = 28
        '
        'lblvalidUpTo
        '
        Me.lblvalidUpTo.AutoSize = True
        Me.lblvalidUpTo.BackColor = System.Drawing.Color.Transparent
        Me.lblvalidUpTo.ForeColor = System.Drawing.Color.White
        Me.lblvalidUpTo.Location = New System.Drawing.Point(232, 49)
        Me.lblvalidUpTo.Name = "lblvalidUpTo"
        Me.lblvalidUpTo.Size = New System.Drawing.Size(63, 13)
        Me.lblvalidUpTo.TabIndex = 29
        Me.lblvalidUpTo.Text = "Valid Up To"
        '
        'frmOrderFOOdin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ClientSize = New System.Drawing.Size(691, 94)
        Me.ContextMenuStrip = Me.cmnuTT5OrderWindow
        Me.Controls.Add(Me.lblvalidUpTo)
        Me.Controls.Add(Me.dtValidUpTo)
        Me.Controls.Add(Me.quavotraDisQty)
        Me.Controls.Add(Me.txtTotalQty)
        Me.Controls.Add(Me.lblDisLot)
        Me.Controls.Add(Me.nudLotSize)
        Me.Controls.Add(Me.lblTotalLot)
        Me.Controls.Add(Me.lblUserRemarks)
        Me.Controls.Add(Me.lblValidity)
        Me.Controls.Add(Me.lblTrigPrice)
        Me.Controls.Add(Me.lblClientCode)
        Me.Controls.Add(Me.lblPrice)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lblDisQty)
        Me.Controls.Add(Me.btnSubmit)
        Me.Controls.Add(Me.lblTotalQty)
        Me.Controls.Add(Me.cmbValidity)
        Me.Controls.Add(Me.quavotraUserRemarks)
        Me.Controls.Add(Me.quavotraTriggerPrice)
        Me.Controls.Add(Me.quavotraClientCode)
        Me.Controls.Add(Me.cmbExpiry)
        Me.Controls.Add(Me.quavotraLimitPrice)
        Me.Controls.Add(Me.lblExpirydate)
        Me.Controls.Add(Me.quavotraDisLot)
        Me.Controls.Add(Me.lblSymbol)
        Me.Controls.Add(Me.quavotraSymbol)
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
        CType(Me.nudLotSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuTT5OrderWindow.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblExchange As System.Windows.Forms.Label
    Friend WithEvents cmbExchange As System.Windows.Forms.ComboBox
    Friend WithEvents lblOrderType As System.Windows.Forms.Label
    Friend WithEvents cmbOrderType As System.Windows.Forms.ComboBox
    Friend WithEvents quavotraSymbol As Client.QUAVOTRA
    Friend WithEvents lblSymbol As System.Windows.Forms.Label
    Friend WithEvents lblExpirydate As System.Windows.Forms.Label
    Friend WithEvents cmbExpiry As System.Windows.Forms.ComboBox
    Friend WithEvents quavotraLimitPrice As Client.QUAVOTRA
    Friend WithEvents quavotraDisLot As Client.QUAVOTRA
    Friend WithEvents quavotraClientCode As Client.QUAVOTRA
    Friend WithEvents quavotraTriggerPrice As Client.QUAVOTRA
    Friend WithEvents cmbValidity As System.Windows.Forms.ComboBox
    Friend WithEvents quavotraUserRemarks As Client.QUAVOTRA
    Friend WithEvents btnSubmit As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblTotalQty As System.Windows.Forms.Label
    Friend WithEvents lblPrice As System.Windows.Forms.Label
    Friend WithEvents lblDisQty As System.Windows.Forms.Label
    Friend WithEvents lblClientCode As System.Windows.Forms.Label
    Friend WithEvents lblTrigPrice As System.Windows.Forms.Label
    Friend WithEvents lblValidity As System.Windows.Forms.Label
    Friend WithEvents lblUserRemarks As System.Windows.Forms.Label
    Friend WithEvents nudLotSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmnuTT5OrderWindow As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuTT5OrderWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblTotalLot As System.Windows.Forms.Label
    Friend WithEvents txtTotalQty As System.Windows.Forms.TextBox
    Friend WithEvents lblDisLot As System.Windows.Forms.Label
    Friend WithEvents quavotraDisQty As Client.QUAVOTRA
    Friend WithEvents dtValidUpTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblvalidUpTo As System.Windows.Forms.Label
End Class
