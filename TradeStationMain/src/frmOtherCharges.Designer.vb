<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmOtherCharges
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
        Me.grdCharges = New DataGridView
        Me.Charge = New DataGridViewTextBoxColumn
        Me.Amount = New DataGridViewTextBoxColumn
        CType(Me.grdCharges, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.grdCharges.Dock = DockStyle.Fill
        Me.grdCharges.ReadOnly = True
        Me.grdCharges.AllowUserToAddRows = False
        Me.grdCharges.RowHeadersVisible = False
        Me.grdCharges.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        Me.grdCharges.Columns.AddRange(New DataGridViewColumn() {Me.Charge, Me.Amount})
        Me.grdCharges.Name = "grdCharges"
        Me.Charge.Name = "Charge"
        Me.Charge.HeaderText = "Charge"
        Me.Amount.Name = "Amount"
        Me.Amount.HeaderText = "Amount (Rs.)"
        Me.Amount.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Me.Name = "frmOtherCharges"
        Me.Text = "Other Charges"
        Me.Size = New Size(320, 330)
        Me.Controls.Add(Me.grdCharges)
        CType(Me.grdCharges, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents grdCharges As DataGridView
    Friend WithEvents Charge As DataGridViewTextBoxColumn
    Friend WithEvents Amount As DataGridViewTextBoxColumn
End Class
