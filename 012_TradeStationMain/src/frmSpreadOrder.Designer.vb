<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSpreadOrder
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.lblScrip = New Label
        Me.cmbSide = New ComboBox
        Me.txtClientCode = New TextBox
        Me.nudQty = New NumericUpDown
        Me.txtPriceDiff = New TextBox
        Me.chkIOC = New CheckBox
        Me.btnSubmit = New Button
        Me.btnClose = New Button
        Me.SuspendLayout()
        Me.lblScrip.AutoSize = True
        Me.lblScrip.Location = New Point(10, 12)
        Me.cmbSide.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cmbSide.Location = New Point(10, 40)
        Me.cmbSide.Width = 90
        Me.cmbSide.Items.AddRange(New Object() {"Buy-Sell", "Sell-Buy"})
        Me.txtClientCode.Location = New Point(110, 40)
        Me.txtClientCode.Width = 90
        Me.txtClientCode.CharacterCasing = CharacterCasing.Upper
        Me.nudQty.Location = New Point(210, 40)
        Me.nudQty.Width = 80
        Me.nudQty.Maximum = 100000000
        Me.txtPriceDiff.Location = New Point(300, 40)
        Me.txtPriceDiff.Width = 70
        Me.txtPriceDiff.Text = "0.00"
        Me.chkIOC.Text = "IOC"
        Me.chkIOC.Location = New Point(380, 40)
        Me.chkIOC.AutoSize = True
        Me.btnSubmit.Text = "Place"
        Me.btnSubmit.Location = New Point(210, 75)
        Me.btnClose.Text = "Close"
        Me.btnClose.Location = New Point(295, 75)
        Me.Name = "frmSpreadOrder"
        Me.Text = "Spread Order"
        Me.Size = New Size(460, 145)
        Me.Controls.AddRange(New Control() {Me.lblScrip, Me.cmbSide, Me.txtClientCode, Me.nudQty, Me.txtPriceDiff, Me.chkIOC, Me.btnSubmit, Me.btnClose})
        Me.AcceptButton = Me.btnSubmit
        Me.CancelButton = Me.btnClose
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
