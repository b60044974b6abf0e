<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class PayLaterMTF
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
        Me.lblMessage = New Label
        Me.btnOK = New Button
        Me.SuspendLayout()
        Me.lblMessage.Dock = DockStyle.Fill
        Me.lblMessage.Padding = New Padding(10)
        Me.lblMessage.Text = "Pay Later (MTF) is not activated for your account." & vbCrLf & vbCrLf & "Activate the margin trading facility to buy with Pay Later; until then, place the order as Delivery or Intraday."
        Me.lblMessage.Name = "lblMessage"
        Me.btnOK.Text = "OK"
        Me.btnOK.Dock = DockStyle.Bottom
        Me.btnOK.DialogResult = DialogResult.OK
        Me.btnOK.Name = "btnOK"
        Me.Name = "PayLaterMTF"
        Me.Text = "Pay Later (MTF)"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Size = New Size(420, 200)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.btnOK)
        Me.AcceptButton = Me.btnOK
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lblMessage As Label
    Friend WithEvents btnOK As Button
End Class
