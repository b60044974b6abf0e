Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Windows.Forms.VisualStyles

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OTPVerification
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
        Me.lblconfirmPIN = New System.Windows.Forms.Label()
        Me.lblsetuserpin = New System.Windows.Forms.Label()
        Me.pnlSetuppin = New System.Windows.Forms.Panel()
        Me.btnforgotPIN = New System.Windows.Forms.Button()
        Me.btnsubmit = New System.Windows.Forms.Button()
        Me.atbconfirmPin = New QUAVOTRA()
        Me.atbsetPin = New QUAVOTRA()
        Me.lblmobilenumber = New System.Windows.Forms.Label()
        Me.txtMobileNumber = New System.Windows.Forms.TextBox()
        Me.lblOTP = New System.Windows.Forms.Label()
        Me.btnVerify = New System.Windows.Forms.Button()
        Me.lblotpmsg = New System.Windows.Forms.Label()
        Me.lbldob = New System.Windows.Forms.Label()
        Me.lblresentOTP = New System.Windows.Forms.Label()
        Me.pnlGenerateOTP = New System.Windows.Forms.Panel()
        Me.atbotp = New QUAVOTRA()
        Me.atbdob = New QUAVOTRA()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ppnltotp = New System.Windows.Forms.Panel()
        Me.lnkcantAccess = New System.Windows.Forms.LinkLabel()
        Me.btnvalidatetotp = New System.Windows.Forms.Button()
        Me.lbltotp = New System.Windows.Forms.Label()
        Me.atbtotp = New QUAVOTRA()
        Me.PanelENterPin2 = New System.Windows.Forms.Panel()
        Me.btnForgotmpin = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.atbpinflow2 = New QUAVOTRA()
        Me.pnlSetuppin.SuspendLayout()
        Me.pnlGenerateOTP.SuspendLayout()
        Me.ppnltotp.SuspendLayout()
        Me.PanelENterPin2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblconfirmPIN
        '
        Me.lblconfirmPIN.AutoSize = True
        Me.lblconfirmPIN.Location = New System.Drawing.Point(5, 57)
        Me.lblconfirmPIN.Name = "lblconfirmPIN"
        Me.lblconfirmPIN.Size = New System.Drawing.Size(118, 13)
        Me.lblconfirmPIN.TabIndex = 88
        Me.lblconfirmPIN.Text = "CONFIRM 6 DIGIT PIN"
        '
        'lblsetuserpin
        '
        Me.lblsetuserpin.AutoSize = True
        Me.lblsetuserpin.Location = New System.Drawing.Point(5, 8)
        Me.lblsetuserpin.Name = "lblsetuserpin"
        Me.lblsetuserpin.Size = New System.Drawing.Size(115, 13)
        Me.lblsetuserpin.TabIndex = 86
        Me.lblsetuserpin.Text = "SETUP A 6 DIGIT PIN"
        '
        'pnlSetuppin
        '
        Me.pnlSetuppin.Controls.Add(Me.btnforgotPIN)
        Me.pnlSetuppin.Controls.Add(Me.btnsubmit)
        Me.pnlSetuppin.Controls.Add(Me.atbconfirmPin)
        Me.pnlSetuppin.Controls.Add(Me.lblconfirmPIN)
        Me.pnlSetuppin.Controls.Add(Me.lblsetuserpin)
        Me.pnlSetuppin.Controls.Add(Me.atbsetPin)
        Me.pnlSetuppin.Location = New System.Drawing.Point(5, 193)
        Me.pnlSetuppin.Name = "pnlSetuppin"
        Me.pnlSetuppin.Size = New System.Drawing.Size(295, 130)
        Me.pnlSetuppin.TabIndex = 2
        '
        'btnforgotPIN
        '
        Me.btnforgotPIN.Location = New System.Drawing.Point(91, 107)
        Me.btnforgotPIN.Name = "btnforgotPIN"
        Me.btnforgotPIN.Size = New System.Drawing.Size(75, 23)
        Me.btnforgotPIN.TabIndex = 89
        Me.btnforgotPIN.Text = "Forgot MPIN"
        Me.btnforgotPIN.UseVisualStyleBackColor = True
        '
        'btnsubmit
        '
        Me.btnsubmit.Location = New System.Drawing.Point(8, 107)
        Me.btnsubmit.Name = "btnsubmit"
        Me.btnsubmit.Size = New System.Drawing.Size(75, 23)
        Me.btnsubmit.TabIndex = 8
        Me.btnsubmit.Text = "Submit"
        Me.btnsubmit.UseVisualStyleBackColor = True
        '
        'atbconfirmPin
        '
        Me.atbconfirmPin.AllowNegative = False
        Me.atbconfirmPin.AllowSpaces = False
        Me.atbconfirmPin.AllowSplChars = False
        Me.atbconfirmPin.CaseType = QUAVOTRA.eCase.Mixed
        Me.atbconfirmPin.DataType = QUAVOTRA.MyStringType.Numeric
        Me.atbconfirmPin.DecimalPlaces = 0
        Me.atbconfirmPin.Location = New System.Drawing.Point(8, 73)
        Me.atbconfirmPin.MaxLength = 6
        Me.atbconfirmPin.Name = "atbconfirmPin"
        Me.atbconfirmPin.Required = False
        Me.atbconfirmPin.Size = New System.Drawing.Size(100, 20)
        Me.atbconfirmPin.TabIndex = 7
        Me.atbconfirmPin.TabOnReturnKey = True
        '
        'atbsetPin
        '
        Me.atbsetPin.AllowNegative = False
        Me.atbsetPin.AllowSpaces = False
        Me.atbsetPin.AllowSplChars = False
        Me.atbsetPin.CaseType = QUAVOTRA.eCase.Mixed
        Me.atbsetPin.DataType = QUAVOTRA.MyStringType.Numeric
        Me.atbsetPin.DecimalPlaces = 0
        Me.atbsetPin.Location = New System.Drawing.Point(10, 24)
        Me.atbsetPin.MaxLength = 6
        Me.atbsetPin.Name = "atbsetPin"
        Me.atbsetPin.Required = False
        Me.atbsetPin.Size = New System.Drawing.Size(100, 20)
        Me.atbsetPin.TabIndex = 6
        Me.atbsetPin.TabOnReturnKey = True
        '
        'lblmobilenumber
        '
        Me.lblmobilenumber.AutoSize = True
        Me.lblmobilenumber.Location = New System.Drawing.Point(13, 37)
        Me.lblmobilenumber.Name = "lblmobilenumber"
        Me.lblmobilenumber.Size = New System.Drawing.Size(78, 13)
        Me.lblmobilenumber.TabIndex = 0
        Me.lblmobilenumber.Text = "Mobile Number"
        '
        'txtMobileNumber
        '
        Me.txtMobileNumber.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txtMobileNumber.Location = New System.Drawing.Point(10, 53)
        Me.txtMobileNumber.Name = "txtMobileNumber"
        Me.txtMobileNumber.Size = New System.Drawing.Size(156, 20)
        Me.txtMobileNumber.TabIndex = 1
        '
        'lblOTP
        '
        Me.lblOTP.AutoSize = True
        Me.lblOTP.Location = New System.Drawing.Point(13, 79)
        Me.lblOTP.Name = "lblOTP"
        Me.lblOTP.Size = New System.Drawing.Size(57, 13)
        Me.lblOTP.TabIndex = 3
        Me.lblOTP.Text = "Enter OTP"
        '
        'btnVerify
        '
        Me.btnVerify.Location = New System.Drawing.Point(140, 157)
        Me.btnVerify.Name = "btnVerify"
        Me.btnVerify.Size = New System.Drawing.Size(75, 23)
        Me.btnVerify.TabIndex = 4
        Me.btnVerify.Text = "Verify"
        Me.btnVerify.UseVisualStyleBackColor = True
        '
        'lblotpmsg
        '
        Me.lblotpmsg.AutoSize = True
        Me.lblotpmsg.Location = New System.Drawing.Point(7, 6)
        Me.lblotpmsg.Name = "lblotpmsg"
        Me.lblotpmsg.Size = New System.Drawing.Size(278, 26)
        Me.lblotpmsg.TabIndex = 5
        Me.lblotpmsg.Text = "We have sent OTP on your mobile number and registered" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " email address."
        '
        'lbldob
        '
        Me.lbldob.AutoSize = True
        Me.lbldob.Location = New System.Drawing.Point(7, 123)
        Me.lbldob.Name = "lbldob"
        Me.lbldob.Size = New System.Drawing.Size(123, 13)
        Me.lbldob.TabIndex = 81
        Me.lbldob.Text = "Date of Birth (ddmmyyyy)"
        '
        'lblresentOTP
        '
        Me.lblresentOTP.AutoSize = True
        Me.lblresentOTP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline)
        Me.lblresentOTP.Location = New System.Drawing.Point(144, 96)
        Me.lblresentOTP.Name = "lblresentOTP"
        Me.lblresentOTP.Size = New System.Drawing.Size(69, 13)
        Me.lblresentOTP.TabIndex = 5
        Me.lblresentOTP.Text = "Resent OTP "
        Me.lblresentOTP.Visible = False
        '
        'pnlGenerateOTP
        '
        Me.pnlGenerateOTP.Controls.Add(Me.lblresentOTP)
        Me.pnlGenerateOTP.Controls.Add(Me.atbotp)
        Me.pnlGenerateOTP.Controls.Add(Me.lbldob)
        Me.pnlGenerateOTP.Controls.Add(Me.atbdob)
        Me.pnlGenerateOTP.Controls.Add(Me.lblotpmsg)
        Me.pnlGenerateOTP.Controls.Add(Me.btnVerify)
        Me.pnlGenerateOTP.Controls.Add(Me.lblOTP)
        Me.pnlGenerateOTP.Controls.Add(Me.txtMobileNumber)
        Me.pnlGenerateOTP.Controls.Add(Me.lblmobilenumber)
        Me.pnlGenerateOTP.Location = New System.Drawing.Point(5, 3)
        Me.pnlGenerateOTP.Name = "pnlGenerateOTP"
        Me.pnlGenerateOTP.Size = New System.Drawing.Size(295, 183)
        Me.pnlGenerateOTP.TabIndex = 1
        '
        'atbotp
        '
        Me.atbotp.AllowNegative = False
        Me.atbotp.AllowSpaces = False
        Me.atbotp.AllowSplChars = False
        Me.atbotp.CaseType = QUAVOTRA.eCase.Mixed
        Me.atbotp.DataType = QUAVOTRA.MyStringType.Numeric
        Me.atbotp.DecimalPlaces = 0
        Me.atbotp.Location = New System.Drawing.Point(10, 96)
        Me.atbotp.MaxLength = 6
        Me.atbotp.Name = "atbotp"
        Me.atbotp.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.atbotp.Required = False
        Me.atbotp.Size = New System.Drawing.Size(131, 20)
        Me.atbotp.TabIndex = 2
        Me.atbotp.TabOnReturnKey = True
        '
        'atbdob
        '
        Me.atbdob.AllowNegative = False
        Me.atbdob.AllowSpaces = False
        Me.atbdob.AllowSplChars = False
        Me.atbdob.CaseType = QUAVOTRA.eCase.Mixed
        Me.atbdob.DataType = QUAVOTRA.MyStringType.None
        Me.atbdob.DecimalPlaces = 0
        Me.atbdob.Location = New System.Drawing.Point(10, 139)
        Me.atbdob.Name = "atbdob"
        Me.atbdob.Required = False
        Me.atbdob.Size = New System.Drawing.Size(124, 20)
        Me.atbdob.TabIndex = 3
        Me.atbdob.TabOnReturnKey = True
        '
        'Timer1
        '
        '
        'ppnltotp
        '
        Me.ppnltotp.Controls.Add(Me.lnkcantAccess)
        Me.ppnltotp.Controls.Add(Me.btnvalidatetotp)
        Me.ppnltotp.Controls.Add(Me.lbltotp)
        Me.ppnltotp.Controls.Add(Me.atbtotp)
        Me.ppnltotp.Location = New System.Drawing.Point(9, 333)
        Me.ppnltotp.Name = "ppnltotp"
        Me.ppnltotp.Size = New System.Drawing.Size(291, 123)
        Me.ppnltotp.TabIndex = 3
        '
        'lnkcantAccess
        '
        Me.lnkcantAccess.AutoSize = True
        Me.lnkcantAccess.Location = New System.Drawing.Point(3, 89)
        Me.lnkcantAccess.Name = "lnkcantAccess"
        Me.lnkcantAccess.Size = New System.Drawing.Size(204, 13)
        Me.lnkcantAccess.TabIndex = 87
        Me.lnkcantAccess.TabStop = True
        Me.lnkcantAccess.Text = "Can't access,Login via email/mobile OTP."
        '
        'btnvalidatetotp
        '
        Me.btnvalidatetotp.Location = New System.Drawing.Point(4, 63)
        Me.btnvalidatetotp.Name = "btnvalidatetotp"
        Me.btnvalidatetotp.Size = New System.Drawing.Size(75, 23)
        Me.btnvalidatetotp.TabIndex = 8
        Me.btnvalidatetotp.Text = "Submit"
        Me.btnvalidatetotp.UseVisualStyleBackColor = True
        '
        'lbltotp
        '
        Me.lbltotp.AutoSize = True
        Me.lbltotp.Location = New System.Drawing.Point(5, 8)
        Me.lbltotp.Name = "lbltotp"
        Me.lbltotp.Size = New System.Drawing.Size(133, 13)
        Me.lbltotp.TabIndex = 86
        Me.lbltotp.Text = "ENTER A 6 DIGIT  TOTP "
        '
        'atbtotp
        '
        Me.atbtotp.AllowNegative = False
        Me.atbtotp.AllowSpaces = False
        Me.atbtotp.AllowSplChars = False
        Me.atbtotp.CaseType = QUAVOTRA.eCase.Mixed
        Me.atbtotp.DataType = QUAVOTRA.MyStringType.Numeric
        Me.atbtotp.DecimalPlaces = 0
        Me.atbtotp.Location = New System.Drawing.Point(10, 24)
        Me.atbtotp.MaxLength = 6
        Me.atbtotp.Name = "atbtotp"
        Me.atbtotp.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.atbtotp.Required = False
        Me.atbtotp.Size = New System.Drawing.Size(100, 20)
        Me.atbtotp.TabIndex = 6
        Me.atbtotp.TabOnReturnKey = True
        '
        'PanelENterPin2
        '
        Me.PanelENterPin2.Controls.Add(Me.btnForgotmpin)
        Me.PanelENterPin2.Controls.Add(Me.Button1)
        Me.PanelENterPin2.Controls.Add(Me.Label1)
        Me.PanelENterPin2.Controls.Add(Me.atbpinflow2)
        Me.PanelENterPin2.Location = New System.Drawing.Point(12, 427)
        Me.PanelENterPin2.Name = "PanelENterPin2"
        Me.PanelENterPin2.Size = New System.Drawing.Size(291, 123)
        Me.PanelENterPin2.TabIndex = 4
        '
        'btnForgotmpin
        '
        Me.btnForgotmpin.Location = New System.Drawing.Point(105, 67)
        Me.btnForgotmpin.Name = "btnForgotmpin"
        Me.btnForgotmpin.Size = New System.Drawing.Size(75, 23)
        Me.btnForgotmpin.TabIndex = 87
        Me.btnForgotmpin.Text = "Forgot MPIN"
        Me.btnForgotmpin.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(8, 67)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 8
        Me.Button1.Text = "Submit"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(122, 13)
        Me.Label1.TabIndex = 86
        Me.Label1.Text = "ENTER A 6 DIGIT  PIN "
        '
        'atbpinflow2
        '
        Me.atbpinflow2.AllowNegative = False
        Me.atbpinflow2.AllowSpaces = False
        Me.atbpinflow2.AllowSplChars = False
        Me.atbpinflow2.CaseType = QUAVOTRA.eCase.Mixed
        Me.atbpinflow2.DataType = QUAVOTRA.MyStringType.Numeric
        Me.atbpinflow2.DecimalPlaces = 0
        Me.atbpinflow2.Location = New System.Drawing.Point(10, 24)
        Me.atbpinflow2.MaxLength = 6
        Me.atbpinflow2.Name = "atbpinflow2"
        Me.atbpinflow2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.atbpinflow2.Required = False
        Me.atbpinflow2.Size = New System.Drawing.Size(100, 20)
        Me.atbpinflow2.TabIndex = 6
        Me.atbpinflow2.TabOnReturnKey = True
        '
        'OTPVerification
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(316, 524)
        Me.Controls.Add(Me.PanelENterPin2)
        Me.Controls.Add(Me.ppnltotp)
        Me.Controls.Add(Me.pnlSetuppin)
        Me.Controls.Add(Me.pnlGenerateOTP)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "OTPVerification"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "OTP Verification"
        Me.pnlSetuppin.ResumeLayout(False)
        Me.pnlSetuppin.PerformLayout()
        Me.pnlGenerateOTP.ResumeLayout(False)
        Me.pnlGenerateOTP.PerformLayout()
        Me.ppnltotp.ResumeLayout(False)
        Me.ppnltotp.PerformLayout()
        Me.PanelENterPin2.ResumeLayout(False)
        Me.PanelENterPin2.PerformLayout()
        Me.ResumeLayout(False)


    End Sub
    Friend WithEvents lblconfirmPIN As System.Windows.Forms.Label
    Friend WithEvents atbconfirmPin As QUAVOTRA
    Friend WithEvents lblsetuserpin As System.Windows.Forms.Label
    Friend WithEvents atbsetPin As QUAVOTRA
    Friend WithEvents pnlSetuppin As System.Windows.Forms.Panel
    Friend WithEvents btnsubmit As System.Windows.Forms.Button
    Friend WithEvents lblmobilenumber As System.Windows.Forms.Label
    Friend WithEvents txtMobileNumber As System.Windows.Forms.TextBox
    Friend WithEvents lblOTP As System.Windows.Forms.Label
    Friend WithEvents btnVerify As System.Windows.Forms.Button
    Friend WithEvents lblotpmsg As System.Windows.Forms.Label
    Friend WithEvents atbdob As QUAVOTRA
    Friend WithEvents lbldob As System.Windows.Forms.Label
    Friend WithEvents atbotp As QUAVOTRA
    Friend WithEvents lblresentOTP As System.Windows.Forms.Label
    Friend WithEvents pnlGenerateOTP As System.Windows.Forms.Panel
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btnforgotPIN As System.Windows.Forms.Button
    Friend WithEvents ppnltotp As System.Windows.Forms.Panel
    Friend WithEvents btnvalidatetotp As System.Windows.Forms.Button
    Friend WithEvents lbltotp As System.Windows.Forms.Label
    Friend WithEvents atbtotp As QUAVOTRA
    Friend WithEvents PanelENterPin2 As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents atbpinflow2 As QUAVOTRA
    Friend WithEvents lnkcantAccess As System.Windows.Forms.LinkLabel
    Friend WithEvents btnForgotmpin As System.Windows.Forms.Button
End Class
