<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Login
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Login))
        Me.cmdClose = New System.Windows.Forms.Button
        Me.cmdLogin = New System.Windows.Forms.Button
        Me.lblForgetPassword = New System.Windows.Forms.LinkLabel
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.lblPasswordUnlock = New System.Windows.Forms.LinkLabel
        Me.lblResetPLM = New System.Windows.Forms.LinkLabel
        Me.chkProxy = New System.Windows.Forms.CheckBox
        Me.chkHO = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.quavotraProxyIP = New Client.QUAVOTRA
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.quavotraConfPassword = New Client.QUAVOTRA
        Me.lblConfirmPass = New System.Windows.Forms.Label
        Me.quavotraNewPassword = New Client.QUAVOTRA
        Me.lblNewPassword = New System.Windows.Forms.Label
        Me.optVset = New System.Windows.Forms.RadioButton
        Me.optTCP = New System.Windows.Forms.RadioButton
        Me.lblConnectionType = New System.Windows.Forms.Label
        Me.quavotraPassword = New Client.QUAVOTRA
        Me.quavotraLoginID = New Client.QUAVOTRA
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage2.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.Color.Silver
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(217, 198)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(56, 21)
        Me.cmdClose.TabIndex = 2
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'cmdLogin
        '
        Me.cmdLogin.BackColor = System.Drawing.Color.Silver
        Me.cmdLogin.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdLogin.Enabled = False
        Me.cmdLogin.Location = New System.Drawing.Point(152, 198)
        Me.cmdLogin.Name = "cmdLogin"
        Me.cmdLogin.Size = New System.Drawing.Size(62, 21)
        Me.cmdLogin.TabIndex = 1
        Me.cmdLogin.Text = "&Login"
        Me.cmdLogin.UseVisualStyleBackColor = False
        '
        'lblForgetPassword
        '
        Me.lblForgetPassword.AutoSize = True
        Me.lblForgetPassword.Location = New System.Drawing.Point(5, 202)
        Me.lblForgetPassword.Name = "lblForgetPassword"
        Me.lblForgetPassword.Size = New System.Drawing.Size(144, 13)
        Me.lblForgetPassword.TabIndex = 3
        Me.lblForgetPassword.TabStop = True
        Me.lblForgetPassword.Text = "Forgot Password/PLM Reset"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.TabPage2.Controls.Add(Me.lblPasswordUnlock)
        Me.TabPage2.Controls.Add(Me.lblResetPLM)
        Me.TabPage2.Controls.Add(Me.chkProxy)
        Me.TabPage2.Controls.Add(Me.chkHO)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.quavotraProxyIP)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(261, 139)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Setting"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'lblPasswordUnlock
        '
        Me.lblPasswordUnlock.AutoSize = True
        Me.lblPasswordUnlock.Location = New System.Drawing.Point(18, 113)
        Me.lblPasswordUnlock.Name = "lblPasswordUnlock"
        Me.lblPasswordUnlock.Size = New System.Drawing.Size(133, 13)
        Me.lblPasswordUnlock.TabIndex = 8
        Me.lblPasswordUnlock.TabStop = True
        Me.lblPasswordUnlock.Text = "Password Unlock Request"
        '
        'lblResetPLM
        '
        Me.lblResetPLM.AutoSize = True
        Me.lblResetPLM.Enabled = False
        Me.lblResetPLM.Location = New System.Drawing.Point(18, 93)
        Me.lblResetPLM.Name = "lblResetPLM"
        Me.lblResetPLM.Size = New System.Drawing.Size(105, 13)
        Me.lblResetPLM.TabIndex = 7
        Me.lblResetPLM.TabStop = True
        Me.lblResetPLM.Text = "ReSet PLM Request"
        Me.lblResetPLM.Visible = False
        '
        'chkProxy
        '
        Me.chkProxy.AutoSize = True
        Me.chkProxy.Location = New System.Drawing.Point(66, 41)
        Me.chkProxy.Name = "chkProxy"
        Me.chkProxy.Size = New System.Drawing.Size(74, 17)
        Me.chkProxy.TabIndex = 6
        Me.chkProxy.Text = "&Use Proxy"
        Me.chkProxy.UseVisualStyleBackColor = True
        '
        'chkHO
        '
        Me.chkHO.AutoSize = True
        Me.chkHO.Location = New System.Drawing.Point(66, 21)
        Me.chkHO.Name = "chkHO"
        Me.chkHO.Size = New System.Drawing.Size(97, 17)
        Me.chkHO.TabIndex = 5
        Me.chkHO.Text = "In &HO Network"
        Me.chkHO.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 66)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(46, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Proxy IP"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Your Status"
        '
        'quavotraProxyIP
        '
        Me.quavotraProxyIP.AllowNegative = False
        Me.quavotraProxyIP.AllowSpaces = False
        Me.quavotraProxyIP.AllowSplChars = False
        Me.quavotraProxyIP.CaseType = Client.QUAVOTRA.eCase.Mixed
        Me.quavotraProxyIP.DataType = Client.QUAVOTRA.MyStringType.IPadd
        Me.quavotraProxyIP.DecimalPlaces = 0
        Me.quavotraProxyIP.Location = New System.Drawing.Point(66, 67)
        Me.quavotraProxyIP.Name = "quavotraProxyIP"
        Me.quavotraProxyIP.Required = False
        Me.quavotraProxyIP.Size = New System.Drawing.Size(102, 20)
        Me.quavotraProxyIP.TabIndex = 4
        Me.quavotraProxyIP.TabOnReturnKey = True
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.optVset)
        Me.TabPage1.Controls.Add(Me.optTCP)
        Me.TabPage1.Controls.Add(Me.lblConnectionType)
        Me.TabPage1.Controls.Add(Me.quavotraPassword)
        Me.TabPage1.Controls.Add(Me.quavotraLoginID)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(261, 139)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Login"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.quavotraConfPassword)
        Me.GroupBox1.Controls.Add(Me.lblConfirmPass)
        Me.GroupBox1.Controls.Add(Me.quavotraNewPassword)
        Me.GroupBox1.Controls.Add(Me.lblNewPassword)
        Me.GroupBox1.Location = New System.Drawing.Point(1, 71)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(257, 65)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Change Password"
        '
        'quavotraConfPassword
        '
        Me.quavotraConfPassword.AllowNegative = False
        Me.quavotraConfPassword.AllowSpaces = False
        Me.quavotraConfPassword.AllowSplChars = False
        Me.quavotraConfPassword.CaseType = Client.QUAVOTRA.eCase.UPPER
        Me.quavotraConfPassword.DataType = Client.QUAVOTRA.MyStringType.None
        Me.quavotraConfPassword.DecimalPlaces = 0
        Me.quavotraConfPassword.Location = New System.Drawing.Point(117, 39)
        Me.quavotraConfPassword.MaxLength = 12
        Me.quavotraConfPassword.Name = "quavotraConfPassword"
        Me.quavotraConfPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.quavotraConfPassword.Required = False
        Me.quavotraConfPassword.Size = New System.Drawing.Size(133, 20)
        Me.quavotraConfPassword.TabIndex = 3
        Me.quavotraConfPassword.TabOnReturnKey = True
        '
        'lblConfirmPass
        '
        Me.lblConfirmPass.AutoSize = True
        Me.lblConfirmPass.Location = New System.Drawing.Point(5, 42)
        Me.lblConfirmPass.Name = "lblConfirmPass"
        Me.lblConfirmPass.Size = New System.Drawing.Size(87, 13)
        Me.lblConfirmPass.TabIndex = 2
        Me.lblConfirmPass.Text = "Conf. Password :"
        '
        'quavotraNewPassword
        '
        Me.quavotraNewPassword.AllowNegative = False
        Me.quavotraNewPassword.AllowSpaces = False
        Me.quavotraNewPassword.AllowSplChars = False
        Me.quavotraNewPassword.CaseType = Client.QUAVOTRA.eCase.UPPER
        Me.quavotraNewPassword.DataType = Client.QUAVOTRA.MyStringType.None
        Me.quavotraNewPassword.DecimalPlaces = 0
        Me.quavotraNewPassword.Location = New System.Drawing.Point(117, 13)
        Me.quavotraNewPassword.MaxLength = 12
        Me.quavotraNewPassword.Name = "quavotraNewPassword"
        Me.quavotraNewPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.quavotraNewPassword.Required = False
        Me.quavotraNewPassword.Size = New System.Drawing.Size(133, 20)
        Me.quavotraNewPassword.TabIndex = 1
        Me.quavotraNewPassword.TabOnReturnKey = True
        '
        'lblNewPassword
        '
        Me.lblNewPassword.AutoSize = True
        Me.lblNewPassword.Location = New System.Drawing.Point(4, 17)
        Me.lblNewPassword.Name = "lblNewPassword"
        Me.lblNewPassword.Size = New System.Drawing.Size(84, 13)
        Me.lblNewPassword.TabIndex = 0
        Me.lblNewPassword.Text = "New Password :"
        '
        'optVset
        '
        Me.optVset.AutoSize = True
        Me.optVset.Location = New System.Drawing.Point(206, 6)
        Me.optVset.Name = "optVset"
        Me.optVset.Size = New System.Drawing.Size(53, 17)
        Me.optVset.TabIndex = 3
        Me.optVset.Text = "&VSAT"
        Me.optVset.UseVisualStyleBackColor = True
        '
        'optTCP
        '
        Me.optTCP.AutoSize = True
        Me.optTCP.Checked = True
        Me.optTCP.Location = New System.Drawing.Point(124, 6)
        Me.optTCP.Name = "optTCP"
        Me.optTCP.Size = New System.Drawing.Size(83, 17)
        Me.optTCP.TabIndex = 2
        Me.optTCP.TabStop = True
        Me.optTCP.Text = "&HO(Internet)"
        Me.optTCP.UseVisualStyleBackColor = True
        '
        'lblConnectionType
        '
        Me.lblConnectionType.AutoSize = True
        Me.lblConnectionType.Location = New System.Drawing.Point(2, 4)
        Me.lblConnectionType.Name = "lblConnectionType"
        Me.lblConnectionType.Size = New System.Drawing.Size(62, 13)
        Me.lblConnectionType.TabIndex = 0
        Me.lblConnectionType.Text = "C&onn. Type"
        '
        'quavotraPassword
        '
        Me.quavotraPassword.AllowNegative = False
        Me.quavotraPassword.AllowSpaces = False
        Me.quavotraPassword.AllowSplChars = True
        Me.quavotraPassword.CaseType = Client.QUAVOTRA.eCase.UPPER
        Me.quavotraPassword.DataType = Client.QUAVOTRA.MyStringType.None
        Me.quavotraPassword.DecimalPlaces = 0
        Me.quavotraPassword.Location = New System.Drawing.Point(119, 53)
        Me.quavotraPassword.MaxLength = 12
        Me.quavotraPassword.Name = "quavotraPassword"
        Me.quavotraPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.quavotraPassword.Required = False
        Me.quavotraPassword.Size = New System.Drawing.Size(134, 20)
        Me.quavotraPassword.TabIndex = 7
        Me.quavotraPassword.TabOnReturnKey = True
        '
        'quavotraLoginID
        '
        Me.quavotraLoginID.AllowNegative = False
        Me.quavotraLoginID.AllowSpaces = False
        Me.quavotraLoginID.AllowSplChars = False
        Me.quavotraLoginID.CaseType = Client.QUAVOTRA.eCase.UPPER
        Me.quavotraLoginID.DataType = Client.QUAVOTRA.MyStringType.None
        Me.quavotraLoginID.DecimalPlaces = 0
        Me.quavotraLoginID.Location = New System.Drawing.Point(119, 27)
        Me.quavotraLoginID.MaxLength = 15
        Me.quavotraLoginID.Name = "quavotraLoginID"
        Me.quavotraLoginID.Required = False
        Me.quavotraLoginID.Size = New System.Drawing.Size(134, 20)
        Me.quavotraLoginID.TabIndex = 5
        Me.quavotraLoginID.TabOnReturnKey = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "&Password :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Lo&gin ID :"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.TabControl1.ItemSize = New System.Drawing.Size(70, 18)
        Me.TabControl1.Location = New System.Drawing.Point(7, 27)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(269, 165)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 0
        '
        'Login
        '
        Me.AcceptButton = Me.cmdLogin
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(281, 225)
        Me.Controls.Add(Me.lblForgetPassword)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.cmdLogin)
        Me.Controls.Add(Me.cmdClose)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Login"
        Me.Controls.SetChildIndex(Me.cmdClose, 0)
        Me.Controls.SetChildIndex(Me.cmdLogin, 0)
        Me.Controls.SetChildIndex(Me.TabControl1, 0)
        Me.Controls.SetChildIndex(Me.lblForgetPassword, 0)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdLogin As System.Windows.Forms.Button
    Friend WithEvents lblForgetPassword As System.Windows.Forms.LinkLabel
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents lblPasswordUnlock As System.Windows.Forms.LinkLabel
    Friend WithEvents lblResetPLM As System.Windows.Forms.LinkLabel
    Friend WithEvents chkProxy As System.Windows.Forms.CheckBox
    Friend WithEvents chkHO As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents quavotraProxyIP As Client.QUAVOTRA
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents quavotraConfPassword As Client.QUAVOTRA
    Friend WithEvents lblConfirmPass As System.Windows.Forms.Label
    Friend WithEvents quavotraNewPassword As Client.QUAVOTRA
    Friend WithEvents lblNewPassword As System.Windows.Forms.Label
    Friend WithEvents optVset As System.Windows.Forms.RadioButton
    Friend WithEvents optTCP As System.Windows.Forms.RadioButton
    Friend WithEvents lblConnectionType As System.Windows.Forms.Label
    Friend WithEvents quavotraPassword As Client.QUAVOTRA
    Friend WithEvents quavotraLoginID As Client.QUAVOTRA
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
End Class
