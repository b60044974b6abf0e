<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmChangePassword
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lblOldPassword = New Label
        Me.txtOldPassword = New QUAVOTRA
        Me.lblNewPassword = New Label
        Me.txtNewPassword = New QUAVOTRA
        Me.lblConfirmPassword = New Label
        Me.txtConfirmPassword = New QUAVOTRA
        Me.cmdOk = New Button
        Me.cmdCancel = New Button
        Me.SuspendLayout()
        Me.lblOldPassword.Text = "Old Password"
        Me.lblOldPassword.Location = New Point(12, 15)
        Me.lblOldPassword.AutoSize = True
        Me.lblOldPassword.Name = "lblOldPassword"
        ' the boxes in capitals, as the login box types the password it is compared with
        Me.txtOldPassword.Location = New Point(130, 12)
        Me.txtOldPassword.Width = 150
        Me.txtOldPassword.PasswordChar = "*"c
        Me.txtOldPassword.MaxLength = 12
        Me.txtOldPassword.CaseType = QUAVOTRA.eCase.UPPER
        Me.txtOldPassword.Name = "txtOldPassword"
        Me.lblNewPassword.Text = "New Password"
        Me.lblNewPassword.Location = New Point(12, 45)
        Me.lblNewPassword.AutoSize = True
        Me.lblNewPassword.Name = "lblNewPassword"
        Me.txtNewPassword.Location = New Point(130, 42)
        Me.txtNewPassword.Width = 150
        Me.txtNewPassword.PasswordChar = "*"c
        Me.txtNewPassword.MaxLength = 12
        Me.txtNewPassword.CaseType = QUAVOTRA.eCase.UPPER
        Me.txtNewPassword.Name = "txtNewPassword"
        Me.lblConfirmPassword.Text = "Confirm Password"
        Me.lblConfirmPassword.Location = New Point(12, 75)
        Me.lblConfirmPassword.AutoSize = True
        Me.lblConfirmPassword.Name = "lblConfirmPassword"
        Me.txtConfirmPassword.Location = New Point(130, 72)
        Me.txtConfirmPassword.Width = 150
        Me.txtConfirmPassword.PasswordChar = "*"c
        Me.txtConfirmPassword.MaxLength = 12
        Me.txtConfirmPassword.CaseType = QUAVOTRA.eCase.UPPER
        Me.txtConfirmPassword.Name = "txtConfirmPassword"
        Me.cmdOk.Text = "OK"
        Me.cmdOk.Location = New Point(124, 105)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.Location = New Point(205, 105)
        Me.cmdCancel.Name = "cmdCancel"
        Me.Name = "frmChangePassword"
        Me.Text = "Change Password"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowIcon = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(300, 140)
        Me.Controls.AddRange(New Control() {Me.lblOldPassword, Me.txtOldPassword, Me.lblNewPassword, Me.txtNewPassword, Me.lblConfirmPassword, Me.txtConfirmPassword, Me.cmdOk, Me.cmdCancel})
        Me.AcceptButton = Me.cmdOk
        Me.CancelButton = Me.cmdCancel
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lblOldPassword As Label
    Friend WithEvents txtOldPassword As QUAVOTRA
    Friend WithEvents lblNewPassword As Label
    Friend WithEvents txtNewPassword As QUAVOTRA
    Friend WithEvents lblConfirmPassword As Label
    Friend WithEvents txtConfirmPassword As QUAVOTRA
    Friend WithEvents cmdOk As Button
    Friend WithEvents cmdCancel As Button
End Class
