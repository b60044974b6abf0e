<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAboutUs
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.lblInfo = New Label
        Me.lblIISServer = New Label
        Me.btnOK = New Button
        Me.SuspendLayout()
        Me.lblInfo.Dock = DockStyle.Fill
        Me.lblInfo.Padding = New Padding(10)
        Me.lblIISServer.Dock = DockStyle.Bottom
        Me.lblIISServer.Height = 24
        Me.lblIISServer.Padding = New Padding(10, 0, 0, 0)
        Me.lblIISServer.Text = "IIS IP           : "
        Me.btnOK.Text = "OK"
        Me.btnOK.Dock = DockStyle.Bottom
        Me.Name = "frmAboutUs"
        Me.Text = "About Trade Station"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Size = New Size(420, 260)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.lblIISServer)
        Me.Controls.Add(Me.btnOK)
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lblInfo As Label
    Friend WithEvents lblIISServer As Label
    Friend WithEvents btnOK As Button
End Class
