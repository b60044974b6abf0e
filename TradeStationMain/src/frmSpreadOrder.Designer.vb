<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSpreadOrder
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
        Me.lblScrip = New Label
        Me.cmbSide = New ComboBox
        Me.txtClientCode = New TextBox
        Me.nudQty = New NumericUpDown
        Me.txtPriceDiff = New TextBox
        Me.chkIOC = New CheckBox
        Me.btnSubmit = New Button
        Me.btnClose = New Button
        CType(Me.nudQty, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.lblScrip.AutoSize = True
        Me.lblScrip.Location = New Point(10, 12)
        Me.lblScrip.Name = "lblScrip"
        Me.cmbSide.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cmbSide.Location = New Point(10, 40)
        Me.cmbSide.Width = 90
        Me.cmbSide.Items.AddRange(New Object() {"Buy-Sell", "Sell-Buy"})
        Me.cmbSide.Name = "cmbSide"
        Me.txtClientCode.Location = New Point(110, 40)
        Me.txtClientCode.Width = 90
        Me.txtClientCode.CharacterCasing = CharacterCasing.Upper
        Me.txtClientCode.Name = "txtClientCode"
        Me.nudQty.Location = New Point(210, 40)
        Me.nudQty.Width = 80
        Me.nudQty.Maximum = 100000000
        Me.nudQty.Name = "nudQty"
        Me.txtPriceDiff.Location = New Point(300, 40)
        Me.txtPriceDiff.Width = 70
        Me.txtPriceDiff.Text = "0.00"
        Me.txtPriceDiff.Name = "txtPriceDiff"
        Me.chkIOC.Text = "IOC"
        Me.chkIOC.Location = New Point(380, 40)
        Me.chkIOC.AutoSize = True
        Me.chkIOC.Name = "chkIOC"
        Me.btnSubmit.Text = "Place"
        Me.btnSubmit.Location = New Point(210, 75)
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnClose.Text = "Close"
        Me.btnClose.Location = New Point(295, 75)
        Me.btnClose.Name = "btnClose"
        Me.Name = "frmSpreadOrder"
        Me.Text = "Spread Order"
        Me.Size = New Size(460, 145)
        Me.Controls.AddRange(New Control() {Me.lblScrip, Me.cmbSide, Me.txtClientCode, Me.nudQty, Me.txtPriceDiff, Me.chkIOC, Me.btnSubmit, Me.btnClose})
        Me.AcceptButton = Me.btnSubmit
        Me.CancelButton = Me.btnClose
        CType(Me.nudQty, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lblScrip As Label
    Friend WithEvents cmbSide As ComboBox
    Friend WithEvents txtClientCode As TextBox
    Friend WithEvents nudQty As NumericUpDown
    Friend WithEvents txtPriceDiff As TextBox
    Friend WithEvents chkIOC As CheckBox
    Friend WithEvents btnSubmit As Button
    Friend WithEvents btnClose As Button
End Class
