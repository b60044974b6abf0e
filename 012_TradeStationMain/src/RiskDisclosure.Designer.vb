<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class RiskDisclosure
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.lnkDocument = New LinkLabel
        Me.btnOK = New Button
        Me.SuspendLayout()
        Me.lnkDocument.Dock = DockStyle.Fill
        Me.lnkDocument.Padding = New Padding(10)
        Me.lnkDocument.Text = "Trading in derivatives carries a high degree of risk. Please read the Risk Disclosure Document before you trade in futures and options." & vbCrLf & vbCrLf & "Open the Risk Disclosure Document"
        Me.lnkDocument.LinkArea = New LinkArea(140, 32)
        Me.btnOK.Text = "I have read and understood"
        Me.btnOK.Dock = DockStyle.Bottom
        Me.btnOK.DialogResult = DialogResult.OK
        Me.Name = "RiskDisclosure"
        Me.Text = "Risk Disclosure"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Size = New Size(460, 220)
        Me.Controls.Add(Me.lnkDocument)
        Me.Controls.Add(Me.btnOK)
        Me.AcceptButton = Me.btnOK
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lnkDocument As LinkLabel
    Friend WithEvents btnOK As Button
End Class
