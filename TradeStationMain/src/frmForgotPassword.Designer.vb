<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmForgotPassword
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
        Me.pnlGenerateOTP = New System.Windows.Forms.Panel()
        Me.btnResentOTP = New System.Windows.Forms.Button()
        Me.txtOTP = New System.Windows.Forms.TextBox()
        Me.lblOTP = New System.Windows.Forms.Label()
        Me.btnSubmit = New System.Windows.Forms.Button()
        Me.txtEmailID = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlPassChange = New System.Windows.Forms.Panel()
        Me.txtConfirmPassword = New System.Windows.Forms.TextBox()
        Me.lblConfirmPassword = New System.Windows.Forms.Label()
        Me.btnSubmitPass = New System.Windows.Forms.Button()
        Me.txtNewPassword = New System.Windows.Forms.TextBox()
        Me.lblnewPassword = New System.Windows.Forms.Label()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.pnlGenerateOTP.SuspendLayout()
        Me.pnlPassChange.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlGenerateOTP
        '
        Me.pnlGenerateOTP.Controls.Add(Me.btnResentOTP)
        Me.pnlGenerateOTP.Controls.Add(Me.txtOTP)
        Me.pnlGenerateOTP.Controls.Add(Me.lblOTP)
        Me.pnlGenerateOTP.Controls.Add(Me.btnSubmit)
        Me.pnlGenerateOTP.Controls.Add(Me.txtEmailID)
        Me.pnlGenerateOTP.Controls.Add(Me.Label1)
        Me.pnlGenerateOTP.Location = New System.Drawing.Point(12, 2)
        Me.pnlGenerateOTP.Name = "pnlGenerateOTP"
        Me.pnlGenerateOTP.Size = New System.Drawing.Size(333, 131)
        Me.pnlGenerateOTP.TabIndex = 0
        '
        'btnResentOTP
        '
        Me.btnResentOTP.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnResentOTP.Location = New System.Drawing.Point(208, 83)
        Me.btnResentOTP.Name = "btnResentOTP"
        Me.btnResentOTP.Size = New System.Drawing.Size(92, 23)
        Me.btnResentOTP.TabIndex = 4
        Me.btnResentOTP.Text = "Resend OTP"
        Me.btnResentOTP.UseVisualStyleBackColor = True
        '
        'txtOTP
        '
        Me.txtOTP.Location = New System.Drawing.Point(109, 51)
        Me.txtOTP.Name = "txtOTP"
        Me.txtOTP.Size = New System.Drawing.Size(191, 20)
        Me.txtOTP.TabIndex = 2
        Me.txtOTP.Visible = False
        '
        'lblOTP
        '
        Me.lblOTP.AutoSize = True
        Me.lblOTP.Location = New System.Drawing.Point(58, 54)
        Me.lblOTP.Name = "lblOTP"
        Me.lblOTP.Size = New System.Drawing.Size(29, 13)
        Me.lblOTP.TabIndex = 3
        Me.lblOTP.Text = "OTP"
        Me.lblOTP.Visible = False
        '
        'btnSubmit
        '
        Me.btnSubmit.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnSubmit.Location = New System.Drawing.Point(109, 83)
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Size = New System.Drawing.Size(75, 23)
        Me.btnSubmit.TabIndex = 3
        Me.btnSubmit.Text = "Send OTP"
        Me.btnSubmit.UseVisualStyleBackColor = True
        '
        'txtEmailID
        '
        Me.txtEmailID.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txtEmailID.Location = New System.Drawing.Point(109, 11)
        Me.txtEmailID.Name = "txtEmailID"
        Me.txtEmailID.Size = New System.Drawing.Size(191, 20)
        Me.txtEmailID.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Email Address"
        '
        'pnlPassChange
        '
        Me.pnlPassChange.Controls.Add(Me.txtConfirmPassword)
        Me.pnlPassChange.Controls.Add(Me.lblConfirmPassword)
        Me.pnlPassChange.Controls.Add(Me.btnSubmitPass)
        Me.pnlPassChange.Controls.Add(Me.txtNewPassword)
        Me.pnlPassChange.Controls.Add(Me.lblnewPassword)
        Me.pnlPassChange.Location = New System.Drawing.Point(12, 2)
        Me.pnlPassChange.Name = "pnlPassChange"
        Me.pnlPassChange.Size = New System.Drawing.Size(336, 138)
        Me.pnlPassChange.TabIndex = 1
        Me.pnlPassChange.Visible = False
        '
        'txtConfirmPassword
        '
        Me.txtConfirmPassword.Location = New System.Drawing.Point(109, 48)
        Me.txtConfirmPassword.MaxLength = 12
        Me.txtConfirmPassword.Name = "txtConfirmPassword"
        Me.txtConfirmPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtConfirmPassword.Size = New System.Drawing.Size(191, 20)
        Me.txtConfirmPassword.TabIndex = 2
        '
        'lblConfirmPassword
        '
        Me.lblConfirmPassword.AutoSize = True
        Me.lblConfirmPassword.Location = New System.Drawing.Point(7, 54)
        Me.lblConfirmPassword.Name = "lblConfirmPassword"
        Me.lblConfirmPassword.Size = New System.Drawing.Size(91, 13)
        Me.lblConfirmPassword.TabIndex = 3
        Me.lblConfirmPassword.Text = "Confirm Password"
        '
        'btnSubmitPass
        '
        Me.btnSubmitPass.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnSubmitPass.Location = New System.Drawing.Point(112, 83)
        Me.btnSubmitPass.Name = "btnSubmitPass"
        Me.btnSubmitPass.Size = New System.Drawing.Size(75, 24)
        Me.btnSubmitPass.TabIndex = 3
        Me.btnSubmitPass.Text = "Submit"
        Me.btnSubmitPass.UseVisualStyleBackColor = True
        '
        'txtNewPassword
        '
        Me.txtNewPassword.Location = New System.Drawing.Point(109, 11)
        Me.txtNewPassword.MaxLength = 12
        Me.txtNewPassword.Name = "txtNewPassword"
        Me.txtNewPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtNewPassword.Size = New System.Drawing.Size(191, 20)
        Me.txtNewPassword.TabIndex = 1
        '
        'lblnewPassword
        '
        Me.lblnewPassword.AutoSize = True
        Me.lblnewPassword.Location = New System.Drawing.Point(20, 14)
        Me.lblnewPassword.Name = "lblnewPassword"
        Me.lblnewPassword.Size = New System.Drawing.Size(78, 13)
        Me.lblnewPassword.TabIndex = 0
        Me.lblnewPassword.Text = "New Password"
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblMessage.AutoSize = True
        Me.lblMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Location = New System.Drawing.Point(24, 128)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(0, 13)
        Me.lblMessage.TabIndex = 2
        '
        'frmForgotPassword
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(356, 146)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.pnlGenerateOTP)
        Me.Controls.Add(Me.pnlPassChange)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmForgotPassword"
        Me.ShowInTaskbar = False
        Me.Text = "Forgot Password"
        Me.pnlGenerateOTP.ResumeLayout(False)
        Me.pnlGenerateOTP.PerformLayout()
        Me.pnlPassChange.ResumeLayout(False)
        Me.pnlPassChange.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents pnlGenerateOTP As System.Windows.Forms.Panel
    Friend WithEvents txtOTP As System.Windows.Forms.TextBox
    Friend WithEvents lblOTP As System.Windows.Forms.Label
    Friend WithEvents btnSubmit As System.Windows.Forms.Button
    Friend WithEvents txtEmailID As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlPassChange As System.Windows.Forms.Panel
    Friend WithEvents txtConfirmPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblConfirmPassword As System.Windows.Forms.Label
    Friend WithEvents btnSubmitPass As System.Windows.Forms.Button
    Friend WithEvents txtNewPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblnewPassword As System.Windows.Forms.Label
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents btnResentOTP As System.Windows.Forms.Button
End Class
