<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewScrip
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.grbChoice = New System.Windows.Forms.GroupBox
        Me.chkMCXScrip = New System.Windows.Forms.CheckBox
        Me.chkCurrency = New System.Windows.Forms.CheckBox
        Me.chkNSEDeriv = New System.Windows.Forms.CheckBox
        Me.chkBSECash = New System.Windows.Forms.CheckBox
        Me.chkNSECash = New System.Windows.Forms.CheckBox
        Me.Grid1 = New System.Windows.Forms.DataGridView
        Me.Checked = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnScripMaster = New System.Windows.Forms.Button
        Me.quavotraCompName = New Client.QUAVOTRA
        Me.lblCompName = New System.Windows.Forms.Label
        Me.txtCodeName = New Client.QUAVOTRA
        Me.btnCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.lblcodeName = New System.Windows.Forms.Label
        Me.chkAll = New System.Windows.Forms.CheckBox
        Me.lblcount = New System.Windows.Forms.Label
        Me.grbChoice.SuspendLayout()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grbChoice
        '
        Me.grbChoice.Controls.Add(Me.chkMCXScrip)
        Me.grbChoice.Controls.Add(Me.chkCurrency)
        Me.grbChoice.Controls.Add(Me.chkNSEDeriv)
        Me.grbChoice.Controls.Add(Me.chkBSECash)
        Me.grbChoice.Controls.Add(Me.chkNSECash)
        Me.grbChoice.Location = New System.Drawing.Point(2, -3)
        Me.grbChoice.Name = "grbChoice"
        Me.grbChoice.Size = New System.Drawing.Size(386, 34)
        Me.grbChoice.TabIndex = 1
        Me.grbChoice.TabStop = False
        '
        'chkMCXScrip
        '
        Me.chkMCXScrip.AutoSize = True
        Me.chkMCXScrip.Location = New System.Drawing.Point(323, 11)
        Me.chkMCXScrip.Name = "chkMCXScrip"
        Me.chkMCXScrip.Size = New System.Drawing.Size(49, 17)
        Me.chkMCXScrip.TabIndex = 4
        Me.chkMCXScrip.Text = "&MCX"
        Me.chkMCXScrip.UseVisualStyleBackColor = True
        '
        'chkCurrency
        '
        Me.chkCurrency.AutoSize = True
        Me.chkCurrency.Location = New System.Drawing.Point(249, 11)
        Me.chkCurrency.Name = "chkCurrency"
        Me.chkCurrency.Size = New System.Drawing.Size(68, 17)
        Me.chkCurrency.TabIndex = 3
        Me.chkCurrency.Text = "Currency"
        Me.chkCurrency.UseVisualStyleBackColor = True
        '
        'chkNSEDeriv
        '
        Me.chkNSEDeriv.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.chkNSEDeriv.AutoSize = True
        Me.chkNSEDeriv.Location = New System.Drawing.Point(175, 11)
        Me.chkNSEDeriv.Name = "chkNSEDeriv"
        Me.chkNSEDeriv.Size = New System.Drawing.Size(76, 17)
        Me.chkNSEDeriv.TabIndex = 2
        Me.chkNSEDeriv.Text = "NSE &Deriv"
        Me.chkNSEDeriv.UseVisualStyleBackColor = True
        '
        'chkBSECash
        '
        Me.chkBSECash.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.chkBSECash.AutoSize = True
        Me.chkBSECash.Location = New System.Drawing.Point(90, 11)
        Me.chkBSECash.Name = "chkBSECash"
        Me.chkBSECash.Size = New System.Drawing.Size(74, 17)
        Me.chkBSECash.TabIndex = 1
        Me.chkBSECash.Text = "&BSE Cash"
        Me.chkBSECash.UseVisualStyleBackColor = True
        '
        'chkNSECash
        '
        Me.chkNSECash.AutoSize = True
        Me.chkNSECash.Location = New System.Drawing.Point(5, 12)
        Me.chkNSECash.Name = "chkNSECash"
        Me.chkNSECash.Size = New System.Drawing.Size(75, 17)
        Me.chkNSECash.TabIndex = 0
        Me.chkNSECash.Text = "&NSE Cash"
        Me.chkNSECash.UseVisualStyleBackColor = True
        '
        'Grid1
        '
        Me.Grid1.AllowUserToAddRows = False
        Me.Grid1.AllowUserToDeleteRows = False
        Me.Grid1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Grid1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.Grid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Checked})
        Me.Grid1.Location = New System.Drawing.Point(2, 55)
        Me.Grid1.MultiSelect = False
        Me.Grid1.Name = "Grid1"
        Me.Grid1.ReadOnly = True
        Me.Grid1.RowHeadersVisible = False
        Me.Grid1.Size = New System.Drawing.Size(388, 264)
        Me.Grid1.StandardTab = True
        Me.Grid1.TabIndex = 2
        '
        'Checked
        '
        Me.Checked.HeaderText = ""
        Me.Checked.Name = "Checked"
        Me.Checked.ReadOnly = True
        Me.Checked.Width = 5
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.btnScripMaster)
        Me.GroupBox1.Controls.Add(Me.quavotraCompName)
        Me.GroupBox1.Controls.Add(Me.lblCompName)
        Me.GroupBox1.Controls.Add(Me.txtCodeName)
        Me.GroupBox1.Controls.Add(Me.btnCancel)
        Me.GroupBox1.Controls.Add(Me.cmdOk)
        Me.GroupBox1.Controls.Add(Me.lblcodeName)
        Me.GroupBox1.Location = New System.Drawing.Point(2, 325)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(388, 73)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'btnScripMaster
        '
        Me.btnScripMaster.Location = New System.Drawing.Point(297, 12)
        Me.btnScripMaster.Name = "btnScripMaster"
        Me.btnScripMaster.Size = New System.Drawing.Size(87, 52)
        Me.btnScripMaster.TabIndex = 6
        Me.btnScripMaster.Text = "Download Scrip Master"
        Me.btnScripMaster.UseVisualStyleBackColor = True
        '
        'quavotraCompName
        '
        Me.quavotraCompName.AllowNegative = False
        Me.quavotraCompName.AllowSpaces = True
        Me.quavotraCompName.AllowSplChars = True
        Me.quavotraCompName.CaseType = Client.QUAVOTRA.eCase.UPPER
        Me.quavotraCompName.DataType = Client.QUAVOTRA.MyStringType.None
        Me.quavotraCompName.DecimalPlaces = 0
        Me.quavotraCompName.Location = New System.Drawing.Point(79, 42)
        Me.quavotraCompName.MaxLength = 60
        Me.quavotraCompName.Name = "quavotraCompName"
        Me.quavotraCompName.Required = False
        Me.quavotraCompName.Size = New System.Drawing.Size(142, 20)
        Me.quavotraCompName.TabIndex = 2
        Me.quavotraCompName.TabOnReturnKey = False
        '
        'lblCompName
        '
        Me.lblCompName.AutoSize = True
        Me.lblCompName.Location = New System.Drawing.Point(3, 42)
        Me.lblCompName.Name = "lblCompName"
        Me.lblCompName.Size = New System.Drawing.Size(41, 13)
        Me.lblCompName.TabIndex = 5
        Me.lblCompName.Text = "Name :"
        '
        'txtCodeName
        '
        Me.txtCodeName.AllowNegative = False
        Me.txtCodeName.AllowSpaces = True
        Me.txtCodeName.AllowSplChars = False
        Me.txtCodeName.CaseType = Client.QUAVOTRA.eCase.UPPER
        Me.txtCodeName.DataType = Client.QUAVOTRA.MyStringType.AlphaNumeric
        Me.txtCodeName.DecimalPlaces = 0
        Me.txtCodeName.Location = New System.Drawing.Point(79, 15)
        Me.txtCodeName.MaxLength = 60
        Me.txtCodeName.Name = "txtCodeName"
        Me.txtCodeName.Required = False
        Me.txtCodeName.Size = New System.Drawing.Size(142, 20)
        Me.txtCodeName.TabIndex = 1
        Me.txtCodeName.TabOnReturnKey = False
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(225, 40)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(66, 24)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(225, 12)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(66, 24)
        Me.cmdOk.TabIndex = 3
        Me.cmdOk.Text = "&OK"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'lblcodeName
        '
        Me.lblcodeName.AutoSize = True
        Me.lblcodeName.Location = New System.Drawing.Point(3, 18)
        Me.lblcodeName.Name = "lblcodeName"
        Me.lblcodeName.Size = New System.Drawing.Size(77, 13)
        Me.lblcodeName.TabIndex = 0
        Me.lblcodeName.Text = "Code/Symbol :"
        '
        'chkAll
        '
        Me.chkAll.AutoSize = True
        Me.chkAll.Location = New System.Drawing.Point(6, 35)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Size = New System.Drawing.Size(15, 14)
        Me.chkAll.TabIndex = 3
        Me.chkAll.UseVisualStyleBackColor = True
        Me.chkAll.Visible = False
        '
        'lblcount
        '
        Me.lblcount.AutoSize = True
        Me.lblcount.Location = New System.Drawing.Point(25, 34)
        Me.lblcount.Name = "lblcount"
        Me.lblcount.Size = New System.Drawing.Size(50, 13)
        Me.lblcount.TabIndex = 4
        Me.lblcount.Text = "Count : 0"
        '
        'frmNewScrip
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(398, 406)
        Me.Controls.Add(Me.lblcount)
        Me.Controls.Add(Me.chkAll)
        Me.Controls.Add(Me.Grid1)
        Me.Controls.Add(Me.grbChoice)
        Me.Controls.Add(Me.GroupBox1)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(422, 650)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(292, 398)
        Me.Name = "frmNewScrip"
        Me.ShowIcon = False
        Me.Text = "Add Scrips"
        Me.grbChoice.ResumeLayout(False)
        Me.grbChoice.PerformLayout()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grbChoice As System.Windows.Forms.GroupBox
    Friend WithEvents chkNSEDeriv As System.Windows.Forms.CheckBox
    Friend WithEvents chkBSECash As System.Windows.Forms.CheckBox
    Friend WithEvents chkNSECash As System.Windows.Forms.CheckBox
    Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblcodeName As System.Windows.Forms.Label

    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents chkAll As System.Windows.Forms.CheckBox
    Friend WithEvents Checked As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents lblcount As System.Windows.Forms.Label
    Friend WithEvents txtCodeName As Client.QUAVOTRA
    Friend WithEvents quavotraCompName As Client.QUAVOTRA
    Friend WithEvents lblCompName As System.Windows.Forms.Label
    Friend WithEvents btnScripMaster As System.Windows.Forms.Button
    Friend WithEvents chkCurrency As System.Windows.Forms.CheckBox
    Friend WithEvents chkMCXScrip As System.Windows.Forms.CheckBox
End Class
