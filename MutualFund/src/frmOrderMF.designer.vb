<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOrderMF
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
        Me.cmbPur_Type = New System.Windows.Forms.ComboBox
        Me.lblSeries = New System.Windows.Forms.Label
        Me.lblSymbol = New System.Windows.Forms.Label
        Me.lblNAVdate = New System.Windows.Forms.Label
        Me.cmbNAVDate = New System.Windows.Forms.ComboBox
        Me.btnSubmit = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.lblValueLimit = New System.Windows.Forms.Label
        Me.lblTotalQty = New System.Windows.Forms.Label
        Me.lblPrice = New System.Windows.Forms.Label
        Me.lblClientCode = New System.Windows.Forms.Label
        Me.lblAliasCode = New System.Windows.Forms.Label
        Me.QuavotraAliasCode = New Mutual_Fund.QUAVOTRA
        Me.quavotraClientCode = New Mutual_Fund.QUAVOTRA
        Me.quavotraLimitPrice = New Mutual_Fund.QUAVOTRA
        Me.quavotraSymbol = New Mutual_Fund.QUAVOTRA
        Me.atbseries = New Mutual_Fund.QUAVOTRA
        Me.nudQty = New Mutual_Fund.QUAVOTRA
        Me.nudValueLimit = New Mutual_Fund.QUAVOTRA
        Me.SuspendLayout()
        '
        'lblExchange
        '
        Me.lblExchange.AutoSize = True
        Me.lblExchange.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblExchange.Location = New System.Drawing.Point(3, 5)
        Me.lblExchange.Name = "lblExchange"
        Me.lblExchange.Size = New System.Drawing.Size(55, 13)
        Me.lblExchange.TabIndex = 0
        Me.lblExchange.Text = "&Exchange"
        '
        'cmbExchange
        '
        Me.cmbExchange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExchange.FormattingEnabled = True
        Me.cmbExchange.Items.AddRange(New Object() {"NSE", "BSE"})
        Me.cmbExchange.Location = New System.Drawing.Point(3, 21)
        Me.cmbExchange.Name = "cmbExchange"
        Me.cmbExchange.Size = New System.Drawing.Size(55, 21)
        Me.cmbExchange.TabIndex = 0
        '
        'lblOrderType
        '
        Me.lblOrderType.AutoSize = True
        Me.lblOrderType.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblOrderType.Location = New System.Drawing.Point(61, 5)
        Me.lblOrderType.Name = "lblOrderType"
        Me.lblOrderType.Size = New System.Drawing.Size(53, 13)
        Me.lblOrderType.TabIndex = 2
        Me.lblOrderType.Text = "&Pur. Type"
        '
        'cmbPur_Type
        '
        Me.cmbPur_Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPur_Type.FormattingEnabled = True
        Me.cmbPur_Type.Items.AddRange(New Object() {"Fresh", "Additional"})
        Me.cmbPur_Type.Location = New System.Drawing.Point(60, 21)
        Me.cmbPur_Type.Name = "cmbPur_Type"
        Me.cmbPur_Type.Size = New System.Drawing.Size(81, 21)
        Me.cmbPur_Type.TabIndex = 1
        '
        'lblSeries
        '
        Me.lblSeries.AutoSize = True
        Me.lblSeries.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblSeries.Location = New System.Drawing.Point(152, 6)
        Me.lblSeries.Name = "lblSeries"
        Me.lblSeries.Size = New System.Drawing.Size(36, 13)
        Me.lblSeries.TabIndex = 4
        Me.lblSeries.Text = "&Series"
        '
        'lblSymbol
        '
        Me.lblSymbol.AutoSize = True
        Me.lblSymbol.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblSymbol.Location = New System.Drawing.Point(225, 5)
        Me.lblSymbol.Name = "lblSymbol"
        Me.lblSymbol.Size = New System.Drawing.Size(41, 13)
        Me.lblSymbol.TabIndex = 6
        Me.lblSymbol.Text = "&Symbol"
        '
        'lblNAVdate
        '
        Me.lblNAVdate.AutoSize = True
        Me.lblNAVdate.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblNAVdate.Location = New System.Drawing.Point(324, 5)
        Me.lblNAVdate.Name = "lblNAVdate"
        Me.lblNAVdate.Size = New System.Drawing.Size(55, 13)
        Me.lblNAVdate.TabIndex = 8
        Me.lblNAVdate.Text = "NAV Date"
        '
        'cmbNAVDate
        '
        Me.cmbNAVDate.BackColor = System.Drawing.Color.White
        Me.cmbNAVDate.FormattingEnabled = True
        Me.cmbNAVDate.Location = New System.Drawing.Point(321, 21)
        Me.cmbNAVDate.Name = "cmbNAVDate"
        Me.cmbNAVDate.Size = New System.Drawing.Size(98, 21)
        Me.cmbNAVDate.TabIndex = 4
        '
        'btnSubmit
        '
        Me.btnSubmit.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnSubmit.Location = New System.Drawing.Point(483, 64)
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Size = New System.Drawing.Size(65, 21)
        Me.btnSubmit.TabIndex = 10
        Me.btnSubmit.Text = "&Place"
        Me.btnSubmit.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(558, 64)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(65, 21)
        Me.btnClose.TabIndex = 11
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'lblValueLimit
        '
        Me.lblValueLimit.AutoSize = True
        Me.lblValueLimit.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblValueLimit.Location = New System.Drawing.Point(513, 5)
        Me.lblValueLimit.Name = "lblValueLimit"
        Me.lblValueLimit.Size = New System.Drawing.Size(34, 13)
        Me.lblValueLimit.TabIndex = 12
        Me.lblValueLimit.Text = "&Value"
        '
        'lblTotalQty
        '
        Me.lblTotalQty.AutoSize = True
        Me.lblTotalQty.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblTotalQty.Location = New System.Drawing.Point(119, 49)
        Me.lblTotalQty.Name = "lblTotalQty"
        Me.lblTotalQty.Size = New System.Drawing.Size(58, 13)
        Me.lblTotalQty.TabIndex = 14
        Me.lblTotalQty.Text = "Total &Units"
        '
        'lblPrice
        '
        Me.lblPrice.AutoSize = True
        Me.lblPrice.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblPrice.Location = New System.Drawing.Point(430, 5)
        Me.lblPrice.Name = "lblPrice"
        Me.lblPrice.Size = New System.Drawing.Size(29, 13)
        Me.lblPrice.TabIndex = 16
        Me.lblPrice.Text = "NAV"
        '
        'lblClientCode
        '
        Me.lblClientCode.AutoSize = True
        Me.lblClientCode.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblClientCode.Location = New System.Drawing.Point(8, 50)
        Me.lblClientCode.Name = "lblClientCode"
        Me.lblClientCode.Size = New System.Drawing.Size(33, 13)
        Me.lblClientCode.TabIndex = 30
        Me.lblClientCode.Text = "&Client"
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
        'QuavotraAliasCode
        '
        Me.QuavotraAliasCode.AllowNegative = False
        Me.QuavotraAliasCode.AllowSpaces = False
        Me.QuavotraAliasCode.AllowSplChars = False
        Me.QuavotraAliasCode.CaseType = Mutual_Fund.QUAVOTRA.eCase.UPPER
        Me.QuavotraAliasCode.DataType = Mutual_Fund.QUAVOTRA.MyStringType.AlphaNumeric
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
        'quavotraClientCode
        '
        Me.quavotraClientCode.AllowNegative = False
        Me.quavotraClientCode.AllowSpaces = False
        Me.quavotraClientCode.AllowSplChars = False
        Me.quavotraClientCode.CaseType = Mutual_Fund.QUAVOTRA.eCase.UPPER
        Me.quavotraClientCode.DataType = Mutual_Fund.QUAVOTRA.MyStringType.AlphaNumeric
        Me.quavotraClientCode.DecimalPlaces = 0
        Me.quavotraClientCode.Location = New System.Drawing.Point(3, 65)
        Me.quavotraClientCode.MaxLength = 15
        Me.quavotraClientCode.Name = "quavotraClientCode"
        Me.quavotraClientCode.Required = False
        Me.quavotraClientCode.Size = New System.Drawing.Size(87, 20)
        Me.quavotraClientCode.TabIndex = 7
        Me.quavotraClientCode.TabOnReturnKey = True
        '
        'quavotraLimitPrice
        '
        Me.quavotraLimitPrice.AllowNegative = False
        Me.quavotraLimitPrice.AllowSpaces = False
        Me.quavotraLimitPrice.AllowSplChars = False
        Me.quavotraLimitPrice.CaseType = Mutual_Fund.QUAVOTRA.eCase.Mixed
        Me.quavotraLimitPrice.DataType = Mutual_Fund.QUAVOTRA.MyStringType.Numeric
        Me.quavotraLimitPrice.DecimalPlaces = 2
        Me.quavotraLimitPrice.Enabled = False
        Me.quavotraLimitPrice.Location = New System.Drawing.Point(424, 21)
        Me.quavotraLimitPrice.Name = "quavotraLimitPrice"
        Me.quavotraLimitPrice.Required = False
        Me.quavotraLimitPrice.Size = New System.Drawing.Size(73, 20)
        Me.quavotraLimitPrice.TabIndex = 5
        Me.quavotraLimitPrice.TabOnReturnKey = True
        Me.quavotraLimitPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'quavotraSymbol
        '
        Me.quavotraSymbol.AllowNegative = False
        Me.quavotraSymbol.AllowSpaces = False
        Me.quavotraSymbol.AllowSplChars = False
        Me.quavotraSymbol.BackColor = System.Drawing.Color.White
        Me.quavotraSymbol.CaseType = Mutual_Fund.QUAVOTRA.eCase.Mixed
        Me.quavotraSymbol.DataType = Mutual_Fund.QUAVOTRA.MyStringType.None
        Me.quavotraSymbol.DecimalPlaces = 0
        Me.quavotraSymbol.Location = New System.Drawing.Point(215, 21)
        Me.quavotraSymbol.Name = "quavotraSymbol"
        Me.quavotraSymbol.Required = False
        Me.quavotraSymbol.Size = New System.Drawing.Size(103, 20)
        Me.quavotraSymbol.TabIndex = 3
        Me.quavotraSymbol.TabOnReturnKey = True
        '
        'atbseries
        '
        Me.atbseries.AllowNegative = False
        Me.atbseries.AllowSpaces = False
        Me.atbseries.AllowSplChars = False
        Me.atbseries.BackColor = System.Drawing.Color.White
        Me.atbseries.CaseType = Mutual_Fund.QUAVOTRA.eCase.Mixed
        Me.atbseries.DataType = Mutual_Fund.QUAVOTRA.MyStringType.None
        Me.atbseries.DecimalPlaces = 0
        Me.atbseries.Location = New System.Drawing.Point(147, 21)
        Me.atbseries.Name = "atbseries"
        Me.atbseries.Required = False
        Me.atbseries.Size = New System.Drawing.Size(65, 20)
        Me.atbseries.TabIndex = 2
        Me.atbseries.TabOnReturnKey = True
        '
        'nudQty
        '
        Me.nudQty.AllowNegative = False
        Me.nudQty.AllowSpaces = False
        Me.nudQty.AllowSplChars = False
        Me.nudQty.CaseType = Mutual_Fund.QUAVOTRA.eCase.Mixed
        Me.nudQty.DataType = Mutual_Fund.QUAVOTRA.MyStringType.Numeric
        Me.nudQty.DecimalPlaces = 0
        Me.nudQty.Location = New System.Drawing.Point(102, 65)
        Me.nudQty.Name = "nudQty"
        Me.nudQty.Required = False
        Me.nudQty.Size = New System.Drawing.Size(120, 20)
        Me.nudQty.TabIndex = 9
        Me.nudQty.TabOnReturnKey = True
        Me.nudQty.Text = "0"
        '
        'nudValueLimit
        '
        Me.nudValueLimit.AllowNegative = False
        Me.nudValueLimit.AllowSpaces = False
        Me.nudValueLimit.AllowSplChars = False
        Me.nudValueLimit.CaseType = Mutual_Fund.QUAVOTRA.eCase.Mixed
        Me.nudValueLimit.DataType = Mutual_Fund.QUAVOTRA.MyStringType.Numeric
        Me.nudValueLimit.DecimalPlaces = 0
        Me.nudValueLimit.Location = New System.Drawing.Point(502, 21)
        Me.nudValueLimit.Name = "nudValueLimit"
        Me.nudValueLimit.Required = False
        Me.nudValueLimit.Size = New System.Drawing.Size(121, 20)
        Me.nudValueLimit.TabIndex = 6
        Me.nudValueLimit.TabOnReturnKey = True
        Me.nudValueLimit.Text = "0"
        '
        'frmOrderMF
        '
        Me.AcceptButton = Me.btnSubmit
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(627, 90)
        Me.Controls.Add(Me.nudValueLimit)
        Me.Controls.Add(Me.nudQty)
        Me.Controls.Add(Me.lblAliasCode)
        Me.Controls.Add(Me.QuavotraAliasCode)
        Me.Controls.Add(Me.lblClientCode)
        Me.Controls.Add(Me.lblPrice)
        Me.Controls.Add(Me.lblTotalQty)
        Me.Controls.Add(Me.lblValueLimit)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSubmit)
        Me.Controls.Add(Me.quavotraClientCode)
        Me.Controls.Add(Me.quavotraLimitPrice)
        Me.Controls.Add(Me.cmbNAVDate)
        Me.Controls.Add(Me.lblNAVdate)
        Me.Controls.Add(Me.lblSymbol)
        Me.Controls.Add(Me.quavotraSymbol)
        Me.Controls.Add(Me.atbseries)
        Me.Controls.Add(Me.lblSeries)
        Me.Controls.Add(Me.cmbPur_Type)
        Me.Controls.Add(Me.lblOrderType)
        Me.Controls.Add(Me.cmbExchange)
        Me.Controls.Add(Me.lblExchange)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOrderMF"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Price Alert"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblExchange As System.Windows.Forms.Label
    Friend WithEvents cmbExchange As System.Windows.Forms.ComboBox
    Friend WithEvents lblOrderType As System.Windows.Forms.Label
    Friend WithEvents cmbPur_Type As System.Windows.Forms.ComboBox
    Friend WithEvents lblSeries As System.Windows.Forms.Label
    Friend WithEvents atbseries As Mutual_Fund.QUAVOTRA
    Friend WithEvents quavotraSymbol As Mutual_Fund.QUAVOTRA
    Friend WithEvents lblSymbol As System.Windows.Forms.Label
    Friend WithEvents lblNAVdate As System.Windows.Forms.Label
    Friend WithEvents cmbNAVDate As System.Windows.Forms.ComboBox
    Friend WithEvents quavotraLimitPrice As Mutual_Fund.QUAVOTRA
    Friend WithEvents quavotraClientCode As Mutual_Fund.QUAVOTRA
    Friend WithEvents btnSubmit As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblValueLimit As System.Windows.Forms.Label
    Friend WithEvents lblTotalQty As System.Windows.Forms.Label
    Friend WithEvents lblPrice As System.Windows.Forms.Label
    Friend WithEvents lblClientCode As System.Windows.Forms.Label
    Friend WithEvents QuavotraAliasCode As Mutual_Fund.QUAVOTRA
    Friend WithEvents lblAliasCode As System.Windows.Forms.Label
    Friend WithEvents nudQty As Mutual_Fund.QUAVOTRA
    Friend WithEvents nudValueLimit As Mutual_Fund.QUAVOTRA
End Class
