<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUnlock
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUnlock))
        Me.lblMessage = New System.Windows.Forms.Label
        Me.btnUnlock = New System.Windows.Forms.Button
        Me.lblPassword = New System.Windows.Forms.Label
        Me.btnExit = New System.Windows.Forms.Button
        Me.quavotraPassword = New QUAVOTRA
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.AutoSize = True
        Me.lblMessage.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Location = New System.Drawing.Point(6, 5)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(370, 15)
        Me.lblMessage.TabIndex = 0
        Me.lblMessage.Text = "Your terminal has been locked. Enter your password to unlock it."
        '
        'btnUnlock
        '
        Me.btnUnlock.Enabled = False
        Me.btnUnlock.Location = New System.Drawing.Point(193, 25)
        Me.btnUnlock.Name = "btnUnlock"
        Me.btnUnlock.Size = New System.Drawing.Size(75, 23)
        Me.btnUnlock.TabIndex = 3
        Me.btnUnlock.Text = "&Unlock"
        Me.btnUnlock.UseVisualStyleBackColor = True
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPassword.Location = New System.Drawing.Point(6, 30)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(69, 13)
        Me.lblPassword.TabIndex = 1
        Me.lblPassword.Text = "Password :"
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(268, 25)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(75, 23)
        Me.btnExit.TabIndex = 4
        Me.btnExit.Text = "&Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'quavotraPassword
        '
        Me.quavotraPassword.AllowNegative = False
        Me.quavotraPassword.AllowSpaces = False
        Me.quavotraPassword.AllowSplChars = True
        Me.quavotraPassword.CaseType = QUAVOTRA.eCase.UPPER
        Me.quavotraPassword.DataType = QUAVOTRA.MyStringType.None
        Me.quavotraPassword.DecimalPlaces = 0
        Me.quavotraPassword.Location = New System.Drawing.Point(72, 27)
        Me.quavotraPassword.MaxLength = 12
        Me.quavotraPassword.Name = "quavotraPassword"
        Me.quavotraPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.quavotraPassword.Required = False
        Me.quavotraPassword.Size = New System.Drawing.Size(118, 20)
        Me.quavotraPassword.TabIndex = 2
        Me.quavotraPassword.TabOnReturnKey = True
        '
        'frmUnlock
        '
        Me.AcceptButton = Me.btnUnlock
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(393, 55)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.quavotraPassword)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.btnUnlock)
        Me.Controls.Add(Me.lblMessage)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUnlock"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Unlock Terminal"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents btnUnlock As System.Windows.Forms.Button
    Friend WithEvents quavotraPassword As QUAVOTRA
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents btnExit As System.Windows.Forms.Button
End Class
