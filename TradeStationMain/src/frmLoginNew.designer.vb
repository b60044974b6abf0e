<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoginNew
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents lblPanDob As System.Windows.Forms.Label
    Friend WithEvents lblForgotPassword As System.Windows.Forms.Label
    Friend WithEvents btnSettings As System.Windows.Forms.Button
    Friend WithEvents btnLogin As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button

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
        Me.lblPassword = New System.Windows.Forms.Label
        Me.lblUserName = New System.Windows.Forms.Label
        Me.lblPanDob = New System.Windows.Forms.Label
        Me.lblForgotPassword = New System.Windows.Forms.Label
        Me.btnSettings = New System.Windows.Forms.Button
        Me.btnLogin = New System.Windows.Forms.Button
        Me.btnlgetotp = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.optInternet = New System.Windows.Forms.RadioButton
        Me.optVSAT = New System.Windows.Forms.RadioButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkHONetWork = New System.Windows.Forms.CheckBox
        Me.chkProxy = New System.Windows.Forms.CheckBox
        Me.btnBack = New System.Windows.Forms.Button
        Me.btnclose1 = New System.Windows.Forms.Button
        Me.lblUnlockPassword = New System.Windows.Forms.Label
        Me.pnlsettings = New System.Windows.Forms.Panel
        Me.btnlogintab = New System.Windows.Forms.Button
        Me.quavotraProxyIP = New TradeStationMain.QUAVOTRA
        Me.quavotraUsername = New TradeStationMain.QUAVOTRA
        Me.quavotraPassword = New TradeStationMain.QUAVOTRA
        Me.quavotraPanDob = New TradeStationMain.QUAVOTRA
        Me.pnlsettings.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.BackColor = System.Drawing.Color.Transparent
        Me.lblPassword.Location = New System.Drawing.Point(110, 95)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(53, 13)
        Me.lblPassword.TabIndex = 56
        Me.lblPassword.Text = "Password"
        '
        'lblUserName
        '
        Me.lblUserName.AutoSize = True
        Me.lblUserName.BackColor = System.Drawing.Color.Transparent
        Me.lblUserName.Location = New System.Drawing.Point(110, 70)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(111, 13)
        Me.lblUserName.TabIndex = 57
        Me.lblUserName.Text = "Email ID / Client Code"
        '
        'lblPanDob
        '
        Me.lblPanDob.AutoSize = True
        Me.lblPanDob.BackColor = System.Drawing.Color.Transparent
        Me.lblPanDob.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.lblPanDob.Location = New System.Drawing.Point(110, 120)
        Me.lblPanDob.Name = "lblPanDob"
        Me.lblPanDob.Size = New System.Drawing.Size(123, 13)
        Me.lblPanDob.TabIndex = 58
        Me.lblPanDob.Text = "Date of Birth (ddmmyyyy)"
        '
        'lblForgotPassword
        '
        Me.lblForgotPassword.AutoSize = True
        Me.lblForgotPassword.BackColor = System.Drawing.Color.Transparent
        Me.lblForgotPassword.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblForgotPassword.Enabled = False
        Me.lblForgotPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblForgotPassword.Location = New System.Drawing.Point(110, 160)
        Me.lblForgotPassword.Name = "lblForgotPassword"
        Me.lblForgotPassword.Size = New System.Drawing.Size(144, 13)
        Me.lblForgotPassword.TabIndex = 3
        Me.lblForgotPassword.Text = "Forgot Password/Reset PLM"
        Me.lblForgotPassword.Visible = False
        '
        'btnSettings
        '
        Me.btnSettings.BackColor = System.Drawing.Color.Transparent
        Me.btnSettings.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSettings.FlatAppearance.BorderSize = 0
        Me.btnSettings.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnSettings.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSettings.Location = New System.Drawing.Point(88, 16)
        Me.btnSettings.Name = "btnSettings"
        Me.btnSettings.Size = New System.Drawing.Size(75, 20)
        Me.btnSettings.TabIndex = 11
        Me.btnSettings.UseVisualStyleBackColor = False
        '
        'btnLogin
        '
        Me.btnLogin.BackgroundImage = My.Resources.Resources.btn_login
        Me.btnLogin.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnLogin.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnLogin.Location = New System.Drawing.Point(403, 158)
        Me.btnLogin.Name = "btnLogin"
        Me.btnLogin.Size = New System.Drawing.Size(48, 20)
        Me.btnLogin.TabIndex = 2
        Me.btnLogin.UseVisualStyleBackColor = True
        '
        'btnlgetotp
        '
        Me.btnlgetotp.BackColor = System.Drawing.Color.Black
        Me.btnlgetotp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnlgetotp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnlgetotp.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnlgetotp.Location = New System.Drawing.Point(275, 162)
        Me.btnlgetotp.Name = "btnlgetotp"
        Me.btnlgetotp.Size = New System.Drawing.Size(107, 20)
        Me.btnlgetotp.TabIndex = 2
        Me.btnlgetotp.Text = "Generate OTP"
        Me.btnlgetotp.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.BackgroundImage = My.Resources.Resources.close
        Me.btnClose.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnClose.Location = New System.Drawing.Point(467, -1)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(29, 19)
        Me.btnClose.TabIndex = 52
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(60, 95)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 13)
        Me.Label2.TabIndex = 69
        Me.Label2.Text = "Connection Type"
        '
        'optInternet
        '
        Me.optInternet.AutoSize = True
        Me.optInternet.BackColor = System.Drawing.Color.Transparent
        Me.optInternet.Location = New System.Drawing.Point(162, 93)
        Me.optInternet.Name = "optInternet"
        Me.optInternet.Size = New System.Drawing.Size(61, 17)
        Me.optInternet.TabIndex = 62
        Me.optInternet.TabStop = True
        Me.optInternet.Text = "Internet"
        Me.optInternet.UseVisualStyleBackColor = False
        '
        'optVSAT
        '
        Me.optVSAT.AutoSize = True
        Me.optVSAT.BackColor = System.Drawing.Color.Transparent
        Me.optVSAT.Location = New System.Drawing.Point(254, 94)
        Me.optVSAT.Name = "optVSAT"
        Me.optVSAT.Size = New System.Drawing.Size(93, 17)
        Me.optVSAT.TabIndex = 63
        Me.optVSAT.TabStop = True
        Me.optVSAT.Text = "MPLS / VSAT"
        Me.optVSAT.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(60, 130)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 13)
        Me.Label3.TabIndex = 70
        Me.Label3.Text = "Current Network"
        '
        'chkHONetWork
        '
        Me.chkHONetWork.AutoSize = True
        Me.chkHONetWork.BackColor = System.Drawing.Color.Transparent
        Me.chkHONetWork.Location = New System.Drawing.Point(164, 130)
        Me.chkHONetWork.Name = "chkHONetWork"
        Me.chkHONetWork.Size = New System.Drawing.Size(85, 17)
        Me.chkHONetWork.TabIndex = 64
        Me.chkHONetWork.Text = "HO Network"
        Me.chkHONetWork.UseVisualStyleBackColor = False
        '
        'chkProxy
        '
        Me.chkProxy.AutoSize = True
        Me.chkProxy.BackColor = System.Drawing.Color.Transparent
        Me.chkProxy.Location = New System.Drawing.Point(254, 129)
        Me.chkProxy.Name = "chkProxy"
        Me.chkProxy.Size = New System.Drawing.Size(52, 17)
        Me.chkProxy.TabIndex = 65
        Me.chkProxy.Text = "Proxy"
        Me.chkProxy.UseVisualStyleBackColor = False
        '
        'btnBack
        '
        Me.btnBack.BackgroundImage = My.Resources.Resources.btn_done
        Me.btnBack.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnBack.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnBack.Location = New System.Drawing.Point(395, 164)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(48, 20)
        Me.btnBack.TabIndex = 67
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'btnclose1
        '
        Me.btnclose1.BackgroundImage = My.Resources.Resources.close
        Me.btnclose1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnclose1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnclose1.Location = New System.Drawing.Point(467, -1)
        Me.btnclose1.Name = "btnclose1"
        Me.btnclose1.Size = New System.Drawing.Size(29, 19)
        Me.btnclose1.TabIndex = 71
        Me.btnclose1.UseVisualStyleBackColor = True
        '
        'lblUnlockPassword
        '
        Me.lblUnlockPassword.AutoSize = True
        Me.lblUnlockPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnlockPassword.Location = New System.Drawing.Point(62, 163)
        Me.lblUnlockPassword.Name = "lblUnlockPassword"
        Me.lblUnlockPassword.Size = New System.Drawing.Size(84, 13)
        Me.lblUnlockPassword.TabIndex = 72
        Me.lblUnlockPassword.Text = "Unlock Terminal"
        '
        'pnlsettings
        '
        Me.pnlsettings.BackColor = System.Drawing.Color.Transparent
        Me.pnlsettings.BackgroundImage = My.Resources.Resources.SettingsLogin_
        Me.pnlsettings.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlsettings.Controls.Add(Me.lblUnlockPassword)
        Me.pnlsettings.Controls.Add(Me.btnclose1)
        Me.pnlsettings.Controls.Add(Me.btnlogintab)
        Me.pnlsettings.Controls.Add(Me.btnBack)
        Me.pnlsettings.Controls.Add(Me.quavotraProxyIP)
        Me.pnlsettings.Controls.Add(Me.chkProxy)
        Me.pnlsettings.Controls.Add(Me.chkHONetWork)
        Me.pnlsettings.Controls.Add(Me.Label3)
        Me.pnlsettings.Controls.Add(Me.optVSAT)
        Me.pnlsettings.Controls.Add(Me.optInternet)
        Me.pnlsettings.Controls.Add(Me.Label2)
        Me.pnlsettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlsettings.Location = New System.Drawing.Point(0, 0)
        Me.pnlsettings.MaximumSize = New System.Drawing.Size(495, 335)
        Me.pnlsettings.MinimumSize = New System.Drawing.Size(495, 335)
        Me.pnlsettings.Name = "pnlsettings"
        Me.pnlsettings.Size = New System.Drawing.Size(495, 335)
        Me.pnlsettings.TabIndex = 62
        Me.pnlsettings.Visible = False
        '
        'btnlogintab
        '
        Me.btnlogintab.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnlogintab.FlatAppearance.BorderSize = 0
        Me.btnlogintab.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnlogintab.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnlogintab.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnlogintab.Location = New System.Drawing.Point(10, 15)
        Me.btnlogintab.Name = "btnlogintab"
        Me.btnlogintab.Size = New System.Drawing.Size(75, 22)
        Me.btnlogintab.TabIndex = 68
        Me.btnlogintab.UseVisualStyleBackColor = True
        '
        'quavotraProxyIP
        '
        Me.quavotraProxyIP.AllowNegative = False
        Me.quavotraProxyIP.AllowSpaces = False
        Me.quavotraProxyIP.AllowSplChars = False
        Me.quavotraProxyIP.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.quavotraProxyIP.DataType = TradeStationMain.QUAVOTRA.MyStringType.None
        Me.quavotraProxyIP.DecimalPlaces = 0
        Me.quavotraProxyIP.Location = New System.Drawing.Point(303, 128)
        Me.quavotraProxyIP.Name = "quavotraProxyIP"
        Me.quavotraProxyIP.Required = False
        Me.quavotraProxyIP.Size = New System.Drawing.Size(103, 20)
        Me.quavotraProxyIP.TabIndex = 66
        Me.quavotraProxyIP.TabOnReturnKey = True
        '
        'quavotraUsername
        '
        Me.quavotraUsername.AllowNegative = False
        Me.quavotraUsername.AllowSpaces = False
        Me.quavotraUsername.AllowSplChars = False
        Me.quavotraUsername.CaseType = TradeStationMain.QUAVOTRA.eCase.lower
        Me.quavotraUsername.DataType = TradeStationMain.QUAVOTRA.MyStringType.None
        Me.quavotraUsername.DecimalPlaces = 0
        Me.quavotraUsername.Location = New System.Drawing.Point(259, 70)
        Me.quavotraUsername.MaxLength = 50
        Me.quavotraUsername.Name = "quavotraUsername"
        Me.quavotraUsername.Required = False
        Me.quavotraUsername.Size = New System.Drawing.Size(193, 20)
        Me.quavotraUsername.TabIndex = 0
        Me.quavotraUsername.TabOnReturnKey = True
        '
        'quavotraPassword
        '
        Me.quavotraPassword.AllowNegative = False
        Me.quavotraPassword.AllowSpaces = False
        Me.quavotraPassword.AllowSplChars = False
        Me.quavotraPassword.CaseType = TradeStationMain.QUAVOTRA.eCase.UPPER
        Me.quavotraPassword.DataType = TradeStationMain.QUAVOTRA.MyStringType.None
        Me.quavotraPassword.DecimalPlaces = 0
        Me.quavotraPassword.Location = New System.Drawing.Point(259, 95)
        Me.quavotraPassword.MaxLength = 12
        Me.quavotraPassword.Name = "quavotraPassword"
        Me.quavotraPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.quavotraPassword.Required = False
        Me.quavotraPassword.Size = New System.Drawing.Size(193, 20)
        Me.quavotraPassword.TabIndex = 1
        Me.quavotraPassword.TabOnReturnKey = True
        '
        'quavotraPanDob
        '
        Me.quavotraPanDob.AllowNegative = False
        Me.quavotraPanDob.AllowSpaces = False
        Me.quavotraPanDob.AllowSplChars = False
        Me.quavotraPanDob.CaseType = TradeStationMain.QUAVOTRA.eCase.UPPER
        Me.quavotraPanDob.DataType = TradeStationMain.QUAVOTRA.MyStringType.None
        Me.quavotraPanDob.DecimalPlaces = 0
        Me.quavotraPanDob.Location = New System.Drawing.Point(259, 120)
        Me.quavotraPanDob.MaxLength = 10
        Me.quavotraPanDob.Name = "quavotraPanDob"
        Me.quavotraPanDob.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.quavotraPanDob.Required = False
        Me.quavotraPanDob.Size = New System.Drawing.Size(193, 20)
        Me.quavotraPanDob.TabIndex = 1
        Me.quavotraPanDob.TabOnReturnKey = True
        '
        'frmLoginNew
        '
        Me.AcceptButton = Me.btnlgetotp
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.BackgroundImage = My.Resources.Resources._evrera_Login
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(495, 335)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlsettings)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.lblUserName)
        Me.Controls.Add(Me.lblPanDob)
        Me.Controls.Add(Me.lblForgotPassword)
        Me.Controls.Add(Me.btnSettings)
        Me.Controls.Add(Me.btnLogin)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.quavotraUsername)
        Me.Controls.Add(Me.quavotraPassword)
        Me.Controls.Add(Me.quavotraPanDob)
        Me.Controls.Add(Me.btnlgetotp)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(495, 335)
        Me.MinimumSize = New System.Drawing.Size(495, 335)
        Me.Name = "frmLoginNew"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Login Securely"
        Me.pnlsettings.ResumeLayout(False)
        Me.pnlsettings.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents quavotraUsername As TradeStationMain.QUAVOTRA
    Friend WithEvents quavotraPassword As TradeStationMain.QUAVOTRA
    Friend WithEvents quavotraPanDob As TradeStationMain.QUAVOTRA
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents optInternet As System.Windows.Forms.RadioButton
    Friend WithEvents optVSAT As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkHONetWork As System.Windows.Forms.CheckBox
    Friend WithEvents chkProxy As System.Windows.Forms.CheckBox
    Friend WithEvents quavotraProxyIP As TradeStationMain.QUAVOTRA
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnclose1 As System.Windows.Forms.Button
    Friend WithEvents lblUnlockPassword As System.Windows.Forms.Label
    Friend WithEvents pnlsettings As System.Windows.Forms.Panel
    Friend WithEvents btnlogintab As System.Windows.Forms.Button
    Friend WithEvents btnlgetotp As System.Windows.Forms.Button
End Class
