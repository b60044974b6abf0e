<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmBlackScholes
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lblSharePrice = New System.Windows.Forms.Label()
        Me.lblStrikePrice = New System.Windows.Forms.Label()
        Me.lblTTE = New System.Windows.Forms.Label()
        Me.lblIntRate = New System.Windows.Forms.Label()
        Me.lblVolatility = New System.Windows.Forms.Label()
        Me.lblCallValue = New System.Windows.Forms.Label()
        Me.lblPutValue = New System.Windows.Forms.Label()
        Me.btnCompute = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.quavotraPutValue = New QUAVOTRA()
        Me.quavotraCallValue = New QUAVOTRA()
        Me.quavotraVolatility = New QUAVOTRA()
        Me.quavotraIntRate = New QUAVOTRA()
        Me.quavotraTTE = New QUAVOTRA()
        Me.quavotraStrikePrice = New QUAVOTRA()
        Me.quavotraSharePrice = New QUAVOTRA()
        Me.SuspendLayout()
        '
        'lblSharePrice
        '
        Me.lblSharePrice.AutoSize = True
        Me.lblSharePrice.BackColor = System.Drawing.Color.Transparent
        Me.lblSharePrice.Location = New System.Drawing.Point(11, 7)
        Me.lblSharePrice.Name = "lblSharePrice"
        Me.lblSharePrice.Size = New System.Drawing.Size(84, 13)
        Me.lblSharePrice.TabIndex = 0
        Me.lblSharePrice.Text = "Share Price (Rs)"
        '
        'lblStrikePrice
        '
        Me.lblStrikePrice.AutoSize = True
        Me.lblStrikePrice.BackColor = System.Drawing.Color.Transparent
        Me.lblStrikePrice.Location = New System.Drawing.Point(12, 33)
        Me.lblStrikePrice.Name = "lblStrikePrice"
        Me.lblStrikePrice.Size = New System.Drawing.Size(83, 13)
        Me.lblStrikePrice.TabIndex = 2
        Me.lblStrikePrice.Text = "Strike Price (Rs)"
        '
        'lblTTE
        '
        Me.lblTTE.AutoSize = True
        Me.lblTTE.BackColor = System.Drawing.Color.Transparent
        Me.lblTTE.Location = New System.Drawing.Point(12, 59)
        Me.lblTTE.Name = "lblTTE"
        Me.lblTTE.Size = New System.Drawing.Size(122, 13)
        Me.lblTTE.TabIndex = 4
        Me.lblTTE.Text = "Time to Expiration (days)"
        '
        'lblIntRate
        '
        Me.lblIntRate.AutoSize = True
        Me.lblIntRate.BackColor = System.Drawing.Color.Transparent
        Me.lblIntRate.Location = New System.Drawing.Point(12, 85)
        Me.lblIntRate.Name = "lblIntRate"
        Me.lblIntRate.Size = New System.Drawing.Size(121, 13)
        Me.lblIntRate.TabIndex = 6
        Me.lblIntRate.Text = "Annual Interest Rate (%)"
        '
        'lblVolatility
        '
        Me.lblVolatility.AutoSize = True
        Me.lblVolatility.BackColor = System.Drawing.Color.Transparent
        Me.lblVolatility.Location = New System.Drawing.Point(12, 111)
        Me.lblVolatility.Name = "lblVolatility"
        Me.lblVolatility.Size = New System.Drawing.Size(62, 13)
        Me.lblVolatility.TabIndex = 8
        Me.lblVolatility.Text = "Volatility (%)"
        '
        'lblCallValue
        '
        Me.lblCallValue.AutoSize = True
        Me.lblCallValue.BackColor = System.Drawing.Color.Transparent
        Me.lblCallValue.Location = New System.Drawing.Point(257, 40)
        Me.lblCallValue.Name = "lblCallValue"
        Me.lblCallValue.Size = New System.Drawing.Size(76, 13)
        Me.lblCallValue.TabIndex = 10
        Me.lblCallValue.Text = "Call Value (Rs)"
        '
        'lblPutValue
        '
        Me.lblPutValue.AutoSize = True
        Me.lblPutValue.BackColor = System.Drawing.Color.Transparent
        Me.lblPutValue.Location = New System.Drawing.Point(257, 91)
        Me.lblPutValue.Name = "lblPutValue"
        Me.lblPutValue.Size = New System.Drawing.Size(75, 13)
        Me.lblPutValue.TabIndex = 12
        Me.lblPutValue.Text = "Put Value (Rs)"
        '
        'btnCompute
        '
        Me.btnCompute.Location = New System.Drawing.Point(214, 138)
        Me.btnCompute.Name = "btnCompute"
        Me.btnCompute.Size = New System.Drawing.Size(75, 23)
        Me.btnCompute.TabIndex = 14
        Me.btnCompute.Text = "Compute"
        Me.btnCompute.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(289, 138)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 15
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'quavotraPutValue
        '
        Me.quavotraPutValue.AllowNegative = False
        Me.quavotraPutValue.AllowSpaces = False
        Me.quavotraPutValue.AllowSplChars = False
        Me.quavotraPutValue.CaseType = QUAVOTRA.eCase.Mixed
        Me.quavotraPutValue.DataType = QUAVOTRA.MyStringType.None
        Me.quavotraPutValue.DecimalPlaces = 0
        Me.quavotraPutValue.Location = New System.Drawing.Point(260, 107)
        Me.quavotraPutValue.Name = "quavotraPutValue"
        Me.quavotraPutValue.Required = False
        Me.quavotraPutValue.Size = New System.Drawing.Size(104, 20)
        Me.quavotraPutValue.TabIndex = 13
        Me.quavotraPutValue.TabOnReturnKey = True
        '
        'quavotraCallValue
        '
        Me.quavotraCallValue.AllowNegative = False
        Me.quavotraCallValue.AllowSpaces = False
        Me.quavotraCallValue.AllowSplChars = False
        Me.quavotraCallValue.CaseType = QUAVOTRA.eCase.Mixed
        Me.quavotraCallValue.DataType = QUAVOTRA.MyStringType.None
        Me.quavotraCallValue.DecimalPlaces = 0
        Me.quavotraCallValue.Location = New System.Drawing.Point(260, 56)
        Me.quavotraCallValue.Name = "quavotraCallValue"
        Me.quavotraCallValue.Required = False
        Me.quavotraCallValue.Size = New System.Drawing.Size(104, 20)
        Me.quavotraCallValue.TabIndex = 11
        Me.quavotraCallValue.TabOnReturnKey = True
        '
        'quavotraVolatility
        '
        Me.quavotraVolatility.AllowNegative = False
        Me.quavotraVolatility.AllowSpaces = False
        Me.quavotraVolatility.AllowSplChars = False
        Me.quavotraVolatility.CaseType = QUAVOTRA.eCase.Mixed
        Me.quavotraVolatility.DataType = QUAVOTRA.MyStringType.None
        Me.quavotraVolatility.DecimalPlaces = 0
        Me.quavotraVolatility.Location = New System.Drawing.Point(140, 108)
        Me.quavotraVolatility.Name = "quavotraVolatility"
        Me.quavotraVolatility.Required = False
        Me.quavotraVolatility.Size = New System.Drawing.Size(104, 20)
        Me.quavotraVolatility.TabIndex = 9
        Me.quavotraVolatility.TabOnReturnKey = True
        '
        'quavotraIntRate
        '
        Me.quavotraIntRate.AllowNegative = False
        Me.quavotraIntRate.AllowSpaces = False
        Me.quavotraIntRate.AllowSplChars = False
        Me.quavotraIntRate.CaseType = QUAVOTRA.eCase.Mixed
        Me.quavotraIntRate.DataType = QUAVOTRA.MyStringType.Numeric
        Me.quavotraIntRate.DecimalPlaces = 2
        Me.quavotraIntRate.Location = New System.Drawing.Point(140, 82)
        Me.quavotraIntRate.Name = "quavotraIntRate"
        Me.quavotraIntRate.Required = False
        Me.quavotraIntRate.Size = New System.Drawing.Size(104, 20)
        Me.quavotraIntRate.TabIndex = 7
        Me.quavotraIntRate.TabOnReturnKey = True
        '
        'quavotraTTE
        '
        Me.quavotraTTE.AllowNegative = False
        Me.quavotraTTE.AllowSpaces = False
        Me.quavotraTTE.AllowSplChars = False
        Me.quavotraTTE.CaseType = QUAVOTRA.eCase.Mixed
        Me.quavotraTTE.DataType = QUAVOTRA.MyStringType.Numeric
        Me.quavotraTTE.DecimalPlaces = 0
        Me.quavotraTTE.Location = New System.Drawing.Point(140, 56)
        Me.quavotraTTE.Name = "quavotraTTE"
        Me.quavotraTTE.Required = False
        Me.quavotraTTE.Size = New System.Drawing.Size(104, 20)
        Me.quavotraTTE.TabIndex = 5
        Me.quavotraTTE.TabOnReturnKey = True
        '
        'quavotraStrikePrice
        '
        Me.quavotraStrikePrice.AllowNegative = False
        Me.quavotraStrikePrice.AllowSpaces = False
        Me.quavotraStrikePrice.AllowSplChars = False
        Me.quavotraStrikePrice.CaseType = QUAVOTRA.eCase.Mixed
        Me.quavotraStrikePrice.DataType = QUAVOTRA.MyStringType.Numeric
        Me.quavotraStrikePrice.DecimalPlaces = 2
        Me.quavotraStrikePrice.Location = New System.Drawing.Point(140, 30)
        Me.quavotraStrikePrice.Name = "quavotraStrikePrice"
        Me.quavotraStrikePrice.Required = False
        Me.quavotraStrikePrice.Size = New System.Drawing.Size(104, 20)
        Me.quavotraStrikePrice.TabIndex = 3
        Me.quavotraStrikePrice.TabOnReturnKey = True
        '
        'quavotraSharePrice
        '
        Me.quavotraSharePrice.AllowNegative = False
        Me.quavotraSharePrice.AllowSpaces = False
        Me.quavotraSharePrice.AllowSplChars = False
        Me.quavotraSharePrice.CaseType = QUAVOTRA.eCase.Mixed
        Me.quavotraSharePrice.DataType = QUAVOTRA.MyStringType.Numeric
        Me.quavotraSharePrice.DecimalPlaces = 2
        Me.quavotraSharePrice.Location = New System.Drawing.Point(139, 4)
        Me.quavotraSharePrice.Name = "quavotraSharePrice"
        Me.quavotraSharePrice.Required = False
        Me.quavotraSharePrice.Size = New System.Drawing.Size(104, 20)
        Me.quavotraSharePrice.TabIndex = 1
        Me.quavotraSharePrice.TabOnReturnKey = True
        '
        'frmBlackScholes
        '
        Me.AcceptButton = Me.btnCompute
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(372, 168)
        Me.Controls.Add(Me.btnCompute)
        Me.Controls.Add(Me.lblPutValue)
        Me.Controls.Add(Me.quavotraPutValue)
        Me.Controls.Add(Me.lblCallValue)
        Me.Controls.Add(Me.quavotraCallValue)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lblVolatility)
        Me.Controls.Add(Me.quavotraVolatility)
        Me.Controls.Add(Me.lblIntRate)
        Me.Controls.Add(Me.quavotraIntRate)
        Me.Controls.Add(Me.lblTTE)
        Me.Controls.Add(Me.quavotraTTE)
        Me.Controls.Add(Me.lblStrikePrice)
        Me.Controls.Add(Me.quavotraStrikePrice)
        Me.Controls.Add(Me.lblSharePrice)
        Me.Controls.Add(Me.quavotraSharePrice)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBlackScholes"
        Me.ShowIcon = False
        Me.Text = "Black-Scholes Option Price Calculater"
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub
    Friend WithEvents quavotraSharePrice As QUAVOTRA
    Friend WithEvents lblSharePrice As System.Windows.Forms.Label
    Friend WithEvents lblStrikePrice As System.Windows.Forms.Label
    Friend WithEvents quavotraStrikePrice As QUAVOTRA
    Friend WithEvents lblTTE As System.Windows.Forms.Label
    Friend WithEvents quavotraTTE As QUAVOTRA
    Friend WithEvents lblIntRate As System.Windows.Forms.Label
    Friend WithEvents quavotraIntRate As QUAVOTRA
    Friend WithEvents lblVolatility As System.Windows.Forms.Label
    Friend WithEvents quavotraVolatility As QUAVOTRA
    Friend WithEvents lblCallValue As System.Windows.Forms.Label
    Friend WithEvents quavotraCallValue As QUAVOTRA
    Friend WithEvents lblPutValue As System.Windows.Forms.Label
    Friend WithEvents quavotraPutValue As QUAVOTRA
    Friend WithEvents btnCompute As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button

End Class
