<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class login2FA
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.btnGetOtp = New System.Windows.Forms.Button()
        Me.lblResentOTP = New System.Windows.Forms.Label()
        Me.lbltimervalue = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblsetuserpin = New System.Windows.Forms.Label()
        Me.atbsetPin = New TradeStationMain.QUAVOTRA()
        Me.btnVerify = New System.Windows.Forms.Button()
        Me.lbldob = New System.Windows.Forms.Label()
        Me.atbdob = New TradeStationMain.QUAVOTRA()
        Me.lblEnterotp = New System.Windows.Forms.Label()
        Me.atbotp = New TradeStationMain.QUAVOTRA()
        Me.atbusername = New TradeStationMain.QUAVOTRA()
        Me.atbconfirmPin = New TradeStationMain.QUAVOTRA()
        Me.lblconfirmPIN = New System.Windows.Forms.Label()
        Me.btnsubmit = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblUserName
        '
        Me.lblUserName.AutoSize = True
        Me.lblUserName.Location = New System.Drawing.Point(3, 35)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(71, 13)
        Me.lblUserName.TabIndex = 1
        Me.lblUserName.Text = "Enter User ID"
        '
        'btnGetOtp
        '
        Me.btnGetOtp.Location = New System.Drawing.Point(3, 56)
        Me.btnGetOtp.Name = "btnGetOtp"
        Me.btnGetOtp.Size = New System.Drawing.Size(118, 23)
        Me.btnGetOtp.TabIndex = 2
        Me.btnGetOtp.Text = "Generate OTP"
        Me.btnGetOtp.UseVisualStyleBackColor = True
        '
        'lblResentOTP
        '
        Me.lblResentOTP.AutoSize = True
        Me.lblResentOTP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResentOTP.Location = New System.Drawing.Point(11, 82)
        Me.lblResentOTP.Name = "lblResentOTP"
        Me.lblResentOTP.Size = New System.Drawing.Size(77, 13)
        Me.lblResentOTP.TabIndex = 73
        Me.lblResentOTP.Text = "Resent OTP in"
        '
        'lbltimervalue
        '
        Me.lbltimervalue.AutoSize = True
        Me.lbltimervalue.Location = New System.Drawing.Point(107, 82)
        Me.lbltimervalue.Name = "lbltimervalue"
        Me.lbltimervalue.Size = New System.Drawing.Size(39, 13)
        Me.lbltimervalue.TabIndex = 74
        Me.lbltimervalue.Text = "Label1"
        '
        'Timer1
        '
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Panel1.Controls.Add(Me.btnsubmit)
        Me.Panel1.Controls.Add(Me.lblconfirmPIN)
        Me.Panel1.Controls.Add(Me.atbconfirmPin)
        Me.Panel1.Controls.Add(Me.lblsetuserpin)
        Me.Panel1.Controls.Add(Me.atbsetPin)
        Me.Panel1.Controls.Add(Me.btnVerify)
        Me.Panel1.Controls.Add(Me.lbldob)
        Me.Panel1.Controls.Add(Me.atbdob)
        Me.Panel1.Controls.Add(Me.lblEnterotp)
        Me.Panel1.Controls.Add(Me.atbotp)
        Me.Panel1.Controls.Add(Me.atbusername)
        Me.Panel1.Controls.Add(Me.lblUserName)
        Me.Panel1.Controls.Add(Me.lbltimervalue)
        Me.Panel1.Controls.Add(Me.btnGetOtp)
        Me.Panel1.Controls.Add(Me.lblResentOTP)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(275, 307)
        Me.Panel1.TabIndex = 75
        '
        'lblsetuserpin
        '
        Me.lblsetuserpin.AutoSize = True
        Me.lblsetuserpin.Location = New System.Drawing.Point(11, 236)
        Me.lblsetuserpin.Name = "lblsetuserpin"
        Me.lblsetuserpin.Size = New System.Drawing.Size(89, 13)
        Me.lblsetuserpin.TabIndex = 82
        Me.lblsetuserpin.Text = "SetUP 6 Digit Pin"
        '
        'atbsetPin
        '
        Me.atbsetPin.AllowNegative = False
        Me.atbsetPin.AllowSpaces = False
        Me.atbsetPin.AllowSplChars = False
        Me.atbsetPin.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.atbsetPin.DataType = TradeStationMain.QUAVOTRA.MyStringType.Numeric
        Me.atbsetPin.DecimalPlaces = 0
        Me.atbsetPin.Location = New System.Drawing.Point(106, 230)
        Me.atbsetPin.Name = "atbsetPin"
        Me.atbsetPin.Required = False
        Me.atbsetPin.Size = New System.Drawing.Size(100, 20)
        Me.atbsetPin.TabIndex = 81
        Me.atbsetPin.TabOnReturnKey = True
        '
        'btnVerify
        '
        Me.btnVerify.Location = New System.Drawing.Point(92, 201)
        Me.btnVerify.Name = "btnVerify"
        Me.btnVerify.Size = New System.Drawing.Size(75, 23)
        Me.btnVerify.TabIndex = 80
        Me.btnVerify.Text = "Verify"
        Me.btnVerify.UseVisualStyleBackColor = True
        '
        'lbldob
        '
        Me.lbldob.AutoSize = True
        Me.lbldob.Location = New System.Drawing.Point(18, 161)
        Me.lbldob.Name = "lbldob"
        Me.lbldob.Size = New System.Drawing.Size(58, 13)
        Me.lbldob.TabIndex = 79
        Me.lbldob.Text = "Enter DOB"
        '
        'atbdob
        '
        Me.atbdob.AllowNegative = False
        Me.atbdob.AllowSpaces = False
        Me.atbdob.AllowSplChars = False
        Me.atbdob.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.atbdob.DataType = TradeStationMain.QUAVOTRA.MyStringType.None
        Me.atbdob.DecimalPlaces = 0
        Me.atbdob.Location = New System.Drawing.Point(85, 157)
        Me.atbdob.Name = "atbdob"
        Me.atbdob.Required = False
        Me.atbdob.Size = New System.Drawing.Size(100, 20)
        Me.atbdob.TabIndex = 78
        Me.atbdob.TabOnReturnKey = True
        '
        'lblEnterotp
        '
        Me.lblEnterotp.AutoSize = True
        Me.lblEnterotp.Location = New System.Drawing.Point(16, 123)
        Me.lblEnterotp.Name = "lblEnterotp"
        Me.lblEnterotp.Size = New System.Drawing.Size(57, 13)
        Me.lblEnterotp.TabIndex = 77
        Me.lblEnterotp.Text = "Enter OTP"
        '
        'atbotp
        '
        Me.atbotp.AllowNegative = False
        Me.atbotp.AllowSpaces = False
        Me.atbotp.AllowSplChars = False
        Me.atbotp.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.atbotp.DataType = TradeStationMain.QUAVOTRA.MyStringType.Numeric
        Me.atbotp.DecimalPlaces = 0
        Me.atbotp.Location = New System.Drawing.Point(92, 120)
        Me.atbotp.Name = "atbotp"
        Me.atbotp.Required = False
        Me.atbotp.Size = New System.Drawing.Size(100, 20)
        Me.atbotp.TabIndex = 76
        Me.atbotp.TabOnReturnKey = True
        '
        'atbusername
        '
        Me.atbusername.AllowNegative = False
        Me.atbusername.AllowSpaces = False
        Me.atbusername.AllowSplChars = False
        Me.atbusername.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.atbusername.DataType = TradeStationMain.QUAVOTRA.MyStringType.None
        Me.atbusername.DecimalPlaces = 0
        Me.atbusername.Location = New System.Drawing.Point(85, 32)
        Me.atbusername.Name = "atbusername"
        Me.atbusername.Required = False
        Me.atbusername.Size = New System.Drawing.Size(100, 20)
        Me.atbusername.TabIndex = 75
        Me.atbusername.TabOnReturnKey = True
        '
        'atbconfirmPin
        '
        Me.atbconfirmPin.AllowNegative = False
        Me.atbconfirmPin.AllowSpaces = False
        Me.atbconfirmPin.AllowSplChars = False
        Me.atbconfirmPin.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.atbconfirmPin.DataType = TradeStationMain.QUAVOTRA.MyStringType.Numeric
        Me.atbconfirmPin.DecimalPlaces = 0
        Me.atbconfirmPin.Location = New System.Drawing.Point(106, 256)
        Me.atbconfirmPin.Name = "atbconfirmPin"
        Me.atbconfirmPin.Required = False
        Me.atbconfirmPin.Size = New System.Drawing.Size(100, 20)
        Me.atbconfirmPin.TabIndex = 83
        Me.atbconfirmPin.TabOnReturnKey = True
        '
        'lblconfirmPIN
        '
        Me.lblconfirmPIN.AutoSize = True
        Me.lblconfirmPIN.Location = New System.Drawing.Point(12, 259)
        Me.lblconfirmPIN.Name = "lblconfirmPIN"
        Me.lblconfirmPIN.Size = New System.Drawing.Size(89, 13)
        Me.lblconfirmPIN.TabIndex = 84
        Me.lblconfirmPIN.Text = "SetUP 6 Digit Pin"
        '
        'btnsubmit
        '
        Me.btnsubmit.Location = New System.Drawing.Point(85, 277)
        Me.btnsubmit.Name = "btnsubmit"
        Me.btnsubmit.Size = New System.Drawing.Size(75, 23)
        Me.btnsubmit.TabIndex = 85
        Me.btnsubmit.Text = "Submit"
        Me.btnsubmit.UseVisualStyleBackColor = True
        '
        'login2FA
        '
        Me.AcceptButton = Me.btnGetOtp
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(275, 307)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "login2FA"
        Me.Text = "login2FA"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblUserName As Label
    Friend WithEvents btnGetOtp As Button
    Friend WithEvents lblResentOTP As Label
    Friend WithEvents lbltimervalue As Label
    Friend WithEvents Timer1 As Timer
    Friend WithEvents Panel1 As Panel
    Friend WithEvents atbusername As QUAVOTRA
    Friend WithEvents lblEnterotp As Label
    Friend WithEvents atbotp As QUAVOTRA
    Friend WithEvents lbldob As Label
    Friend WithEvents atbdob As QUAVOTRA
    Friend WithEvents btnVerify As Button
    Friend WithEvents lblsetuserpin As Label
    Friend WithEvents atbsetPin As QUAVOTRA
    Friend WithEvents btnsubmit As Button
    Friend WithEvents lblconfirmPIN As Label
    Friend WithEvents atbconfirmPin As QUAVOTRA
End Class
