<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class RiskDisclosure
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
        Me.lnkDocument = New LinkLabel
        Me.btnOK = New Button
        Me.SuspendLayout()
        Me.lnkDocument.Dock = DockStyle.Fill
        Me.lnkDocument.Padding = New Padding(10)
        Me.lnkDocument.Text = "Trading in derivatives carries a high degree of risk. Please read the Risk Disclosure Document before you trade in futures and options." & vbCrLf & vbCrLf & "Open the Risk Disclosure Document"
        Me.lnkDocument.LinkArea = New LinkArea(140, 32)
        Me.lnkDocument.Name = "lnkDocument"
        Me.btnOK.Text = "I have read and understood"
        Me.btnOK.Dock = DockStyle.Bottom
        Me.btnOK.DialogResult = DialogResult.OK
        Me.btnOK.Name = "btnOK"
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
