<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class DiaSingle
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
        Me.Label1 = New Label
        Me.txtPass = New TextBox
        Me.btnOK = New Button
        Me.btnCancel = New Button
        Me.SuspendLayout()
        Me.Label1.Text = "Enter your TT login password"
        Me.Label1.Location = New Point(12, 10)
        Me.Label1.AutoSize = True
        Me.Label1.Name = "Label1"
        Me.txtPass.UseSystemPasswordChar = True
        Me.txtPass.Location = New Point(12, 32)
        Me.txtPass.Width = 220
        Me.txtPass.Name = "txtPass"
        Me.btnOK.Text = "&OK"
        Me.btnOK.Location = New Point(76, 62)
        Me.btnOK.Name = "btnOK"
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.Location = New Point(157, 62)
        Me.btnCancel.Name = "btnCancel"
        Me.Name = "DiaSingle"
        Me.Text = "Password"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ClientSize = New Size(244, 97)
        Me.Controls.AddRange(New Control() {Me.Label1, Me.txtPass, Me.btnOK, Me.btnCancel})
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents txtPass As TextBox
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
End Class
