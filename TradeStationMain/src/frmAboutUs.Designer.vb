<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAboutUs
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
        Me.lblInfo = New Label
        Me.lblIISServer = New Label
        Me.btnOK = New Button
        Me.SuspendLayout()
        Me.lblInfo.Dock = DockStyle.Fill
        Me.lblInfo.Padding = New Padding(10)
        Me.lblInfo.Name = "lblInfo"
        Me.lblIISServer.Dock = DockStyle.Bottom
        Me.lblIISServer.Height = 24
        Me.lblIISServer.Padding = New Padding(10, 0, 0, 0)
        Me.lblIISServer.Text = "IIS IP           : "
        Me.lblIISServer.Name = "lblIISServer"
        Me.btnOK.Text = "OK"
        Me.btnOK.Dock = DockStyle.Bottom
        Me.btnOK.Name = "btnOK"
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
