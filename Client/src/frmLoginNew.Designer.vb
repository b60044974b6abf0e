<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmLoginNew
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLoginNew))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lblT = New System.Windows.Forms.Label
        Me.lblForgotPassword = New System.Windows.Forms.Label
        Me.lblSetting = New System.Windows.Forms.Label
        Me.btnLogin = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblMessage1 = New System.Windows.Forms.Label
        Me.lblPassword = New System.Windows.Forms.Label
        Me.lblUserName = New System.Windows.Forms.Label
        Me.quavotraUsername = New Client.QUAVOTRA
        Me.quavotraPassword = New Client.QUAVOTRA
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnBack = New System.Windows.Forms.Button
        Me.lblUnlockPassword = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.quavotraProxyIP = New Client.QUAVOTRA
        Me.chkProxy = New System.Windows.Forms.CheckBox
        Me.chkHONetWork = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.optVSAT = New System.Windows.Forms.RadioButton
        Me.optInternet = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.GroupBox2)
        Me.Panel1.Controls.Add(Me.lblT)
        Me.Panel1.Controls.Add(Me.lblForgotPassword)
        Me.Panel1.Controls.Add(Me.lblSetting)
        Me.Panel1.Controls.Add(Me.btnLogin)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.lblMessage1)
        Me.Panel1.Controls.Add(Me.lblPassword)
        Me.Panel1.Controls.Add(Me.lblUserName)
        Me.Panel1.Controls.Add(Me.quavotraUsername)
        Me.Panel1.Controls.Add(Me.quavotraPassword)
        Me.Panel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Panel1.Location = New System.Drawing.Point(7, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(390, 199)
        Me.Panel1.TabIndex = 24
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Location = New System.Drawing.Point(247, 60)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(74, 35)
        Me.PictureBox1.TabIndex = 36
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Location = New System.Drawing.Point(23, 143)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(334, 5)
        Me.GroupBox2.TabIndex = 35
        Me.GroupBox2.TabStop = False
        '
        'lblT
        '
        Me.lblT.AutoSize = True
        Me.lblT.BackColor = System.Drawing.Color.Transparent
        Me.lblT.Location = New System.Drawing.Point(116, 161)
        Me.lblT.Name = "lblT"
        Me.lblT.Size = New System.Drawing.Size(9, 13)
        Me.lblT.TabIndex = 34
        Me.lblT.Text = "|"
        '
        'lblForgotPassword
        '
        Me.lblForgotPassword.AutoSize = True
        Me.lblForgotPassword.BackColor = System.Drawing.Color.Transparent
        Me.lblForgotPassword.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblForgotPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblForgotPassword.Location = New System.Drawing.Point(29, 161)
        Me.lblForgotPassword.Name = "lblForgotPassword"
        Me.lblForgotPassword.Size = New System.Drawing.Size(86, 13)
        Me.lblForgotPassword.TabIndex = 33
        Me.lblForgotPassword.Text = "Forgot Password"
        '
        'lblSetting
        '
        Me.lblSetting.AutoSize = True
        Me.lblSetting.BackColor = System.Drawing.Color.Transparent
        Me.lblSetting.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSetting.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSetting.Location = New System.Drawing.Point(125, 161)
        Me.lblSetting.Name = "lblSetting"
        Me.lblSetting.Size = New System.Drawing.Size(74, 13)
        Me.lblSetting.TabIndex = 32
        Me.lblSetting.Text = "Login Settings"
        '
        'btnLogin
        '
        Me.btnLogin.Location = New System.Drawing.Point(289, 157)
        Me.btnLogin.Name = "btnLogin"
        Me.btnLogin.Size = New System.Drawing.Size(68, 24)
        Me.btnLogin.TabIndex = 31
        Me.btnLogin.Text = "&Login"
        Me.btnLogin.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Location = New System.Drawing.Point(23, 43)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(334, 5)
        Me.GroupBox1.TabIndex = 23
        Me.GroupBox1.TabStop = False
        '
        'lblMessage1
        '
        Me.lblMessage1.AutoSize = True
        Me.lblMessage1.BackColor = System.Drawing.Color.Transparent
        Me.lblMessage1.Location = New System.Drawing.Point(29, 22)
        Me.lblMessage1.Name = "lblMessage1"
        Me.lblMessage1.Size = New System.Drawing.Size(157, 13)
        Me.lblMessage1.TabIndex = 24
        Me.lblMessage1.Text = "Welcome to BELDAVEX trader terminal."
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.BackColor = System.Drawing.Color.Transparent
        Me.lblPassword.Location = New System.Drawing.Point(37, 102)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(53, 13)
        Me.lblPassword.TabIndex = 25
        Me.lblPassword.Text = "Password"
        '
        'lblUserName
        '
        Me.lblUserName.AutoSize = True
        Me.lblUserName.BackColor = System.Drawing.Color.Transparent
        Me.lblUserName.Location = New System.Drawing.Point(37, 64)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(47, 13)
        Me.lblUserName.TabIndex = 26
        Me.lblUserName.Text = "Client ID"
        '
        'quavotraUsername
        '
        Me.quavotraUsername.AllowNegative = False
        Me.quavotraUsername.AllowSpaces = False
        Me.quavotraUsername.AllowSplChars = False
        Me.quavotraUsername.CaseType = Client.QUAVOTRA.eCase.UPPER
        Me.quavotraUsername.DataType = Client.QUAVOTRA.MyStringType.None
        Me.quavotraUsername.DecimalPlaces = 0
        Me.quavotraUsername.Location = New System.Drawing.Point(125, 63)
        Me.quavotraUsername.MaxLength = 15
        Me.quavotraUsername.Name = "quavotraUsername"
        Me.quavotraUsername.Required = False
        Me.quavotraUsername.Size = New System.Drawing.Size(107, 20)
        Me.quavotraUsername.TabIndex = 28
        Me.quavotraUsername.TabOnReturnKey = True
        '
        'quavotraPassword
        '
        Me.quavotraPassword.AllowNegative = False
        Me.quavotraPassword.AllowSpaces = False
        Me.quavotraPassword.AllowSplChars = False
        Me.quavotraPassword.CaseType = Client.QUAVOTRA.eCase.UPPER
        Me.quavotraPassword.DataType = Client.QUAVOTRA.MyStringType.None
        Me.quavotraPassword.DecimalPlaces = 0
        Me.quavotraPassword.Location = New System.Drawing.Point(125, 102)
        Me.quavotraPassword.MaxLength = 20
        Me.quavotraPassword.Name = "quavotraPassword"
        Me.quavotraPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.quavotraPassword.Required = False
        Me.quavotraPassword.Size = New System.Drawing.Size(107, 20)
        Me.quavotraPassword.TabIndex = 29
        Me.quavotraPassword.TabOnReturnKey = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.btnBack)
        Me.Panel2.Controls.Add(Me.lblUnlockPassword)
        Me.Panel2.Controls.Add(Me.GroupBox4)
        Me.Panel2.Controls.Add(Me.GroupBox3)
        Me.Panel2.Controls.Add(Me.quavotraProxyIP)
        Me.Panel2.Controls.Add(Me.chkProxy)
        Me.Panel2.Controls.Add(Me.chkHONetWork)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.optVSAT)
        Me.Panel2.Controls.Add(Me.optInternet)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Location = New System.Drawing.Point(186, 250)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(390, 199)
        Me.Panel2.TabIndex = 25
        '
        'btnBack
        '
        Me.btnBack.Location = New System.Drawing.Point(293, 148)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(66, 23)
        Me.btnBack.TabIndex = 46
        Me.btnBack.Text = "&Back"
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'lblUnlockPassword
        '
        Me.lblUnlockPassword.AutoSize = True
        Me.lblUnlockPassword.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblUnlockPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnlockPassword.Location = New System.Drawing.Point(26, 150)
        Me.lblUnlockPassword.Name = "lblUnlockPassword"
        Me.lblUnlockPassword.Size = New System.Drawing.Size(90, 13)
        Me.lblUnlockPassword.TabIndex = 45
        Me.lblUnlockPassword.Text = "Unlock Password"
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Location = New System.Drawing.Point(25, 134)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(334, 5)
        Me.GroupBox4.TabIndex = 42
        Me.GroupBox4.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Location = New System.Drawing.Point(24, 45)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(334, 5)
        Me.GroupBox3.TabIndex = 41
        Me.GroupBox3.TabStop = False
        '
        'quavotraProxyIP
        '
        Me.quavotraProxyIP.AllowNegative = False
        Me.quavotraProxyIP.AllowSpaces = False
        Me.quavotraProxyIP.AllowSplChars = False
        Me.quavotraProxyIP.CaseType = Client.QUAVOTRA.eCase.Mixed
        Me.quavotraProxyIP.DataType = Client.QUAVOTRA.MyStringType.None
        Me.quavotraProxyIP.DecimalPlaces = 0
        Me.quavotraProxyIP.Location = New System.Drawing.Point(277, 101)
        Me.quavotraProxyIP.Name = "quavotraProxyIP"
        Me.quavotraProxyIP.Required = False
        Me.quavotraProxyIP.Size = New System.Drawing.Size(89, 20)
        Me.quavotraProxyIP.TabIndex = 40
        Me.quavotraProxyIP.TabOnReturnKey = True
        '
        'chkProxy
        '
        Me.chkProxy.AutoSize = True
        Me.chkProxy.Location = New System.Drawing.Point(228, 103)
        Me.chkProxy.Name = "chkProxy"
        Me.chkProxy.Size = New System.Drawing.Size(52, 17)
        Me.chkProxy.TabIndex = 39
        Me.chkProxy.Text = "Proxy"
        Me.chkProxy.UseVisualStyleBackColor = True
        '
        'chkHONetWork
        '
        Me.chkHONetWork.AutoSize = True
        Me.chkHONetWork.Location = New System.Drawing.Point(137, 103)
        Me.chkHONetWork.Name = "chkHONetWork"
        Me.chkHONetWork.Size = New System.Drawing.Size(85, 17)
        Me.chkHONetWork.TabIndex = 38
        Me.chkHONetWork.Text = "HO Network"
        Me.chkHONetWork.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(37, 103)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 13)
        Me.Label3.TabIndex = 37
        Me.Label3.Text = "Current Network"
        '
        'optVSAT
        '
        Me.optVSAT.AutoSize = True
        Me.optVSAT.Location = New System.Drawing.Point(229, 67)
        Me.optVSAT.Name = "optVSAT"
        Me.optVSAT.Size = New System.Drawing.Size(53, 17)
        Me.optVSAT.TabIndex = 36
        Me.optVSAT.TabStop = True
        Me.optVSAT.Text = "VSAT"
        Me.optVSAT.UseVisualStyleBackColor = True
        '
        'optInternet
        '
        Me.optInternet.AutoSize = True
        Me.optInternet.Location = New System.Drawing.Point(137, 65)
        Me.optInternet.Name = "optInternet"
        Me.optInternet.Size = New System.Drawing.Size(61, 17)
        Me.optInternet.TabIndex = 35
        Me.optInternet.TabStop = True
        Me.optInternet.Text = "Internet"
        Me.optInternet.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(37, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 13)
        Me.Label2.TabIndex = 34
        Me.Label2.Text = "Connection Type"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(22, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 13)
        Me.Label1.TabIndex = 33
        Me.Label1.Text = "Login Setting"
        '
        'frmLoginNew
        '
        Me.AcceptButton = Me.btnLogin
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(413, 225)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(421, 251)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(421, 251)
        Me.Name = "frmLoginNew"
        Me.ShowIcon = False
        Me.Text = "Login Securely"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblT As System.Windows.Forms.Label
    Friend WithEvents lblForgotPassword As System.Windows.Forms.Label
    Friend WithEvents lblSetting As System.Windows.Forms.Label
    Friend WithEvents btnLogin As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblMessage1 As System.Windows.Forms.Label
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents quavotraUsername As Client.QUAVOTRA
    Friend WithEvents quavotraPassword As Client.QUAVOTRA
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkProxy As System.Windows.Forms.CheckBox
    Friend WithEvents chkHONetWork As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents optVSAT As System.Windows.Forms.RadioButton
    Friend WithEvents optInternet As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents lblUnlockPassword As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents quavotraProxyIP As Client.QUAVOTRA
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
End Class
