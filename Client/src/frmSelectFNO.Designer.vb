<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectFNO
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.grbSymbolFilter = New System.Windows.Forms.GroupBox
        Me.cmbSymbol = New System.Windows.Forms.ComboBox
        Me.chkSymbolFilter = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkPut = New System.Windows.Forms.CheckBox
        Me.chkCall = New System.Windows.Forms.CheckBox
        Me.chkFutures = New System.Windows.Forms.CheckBox
        Me.chkTypeFilter = New System.Windows.Forms.CheckBox
        Me.grbExpiry = New System.Windows.Forms.GroupBox
        Me.chkFar = New System.Windows.Forms.CheckBox
        Me.chkNext = New System.Windows.Forms.CheckBox
        Me.chkNear = New System.Windows.Forms.CheckBox
        Me.chkExpiryFilter = New System.Windows.Forms.CheckBox
        Me.chkActiveOpt = New System.Windows.Forms.CheckBox
        Me.btnShow = New System.Windows.Forms.Button
        Me.dgvSymbols = New System.Windows.Forms.DataGridView
        Me.colAdd = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.colToken = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSymbol = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colExpiry = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colStrikePrice = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colType = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colMktLot = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.chkSelectAll = New System.Windows.Forms.CheckBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblCount = New System.Windows.Forms.Label
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnScripMaster = New System.Windows.Forms.Button
        Me.grbSymbolFilter.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grbExpiry.SuspendLayout()
        CType(Me.dgvSymbols, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grbSymbolFilter
        '
        Me.grbSymbolFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grbSymbolFilter.Controls.Add(Me.cmbSymbol)
        Me.grbSymbolFilter.Controls.Add(Me.chkSymbolFilter)
        Me.grbSymbolFilter.Location = New System.Drawing.Point(8, 4)
        Me.grbSymbolFilter.Name = "grbSymbolFilter"
        Me.grbSymbolFilter.Size = New System.Drawing.Size(346, 51)
        Me.grbSymbolFilter.TabIndex = 0
        Me.grbSymbolFilter.TabStop = False
        '
        'cmbSymbol
        '
        Me.cmbSymbol.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbSymbol.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbSymbol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSymbol.Enabled = False
        Me.cmbSymbol.FormattingEnabled = True
        Me.cmbSymbol.Location = New System.Drawing.Point(25, 19)
        Me.cmbSymbol.Name = "cmbSymbol"
        Me.cmbSymbol.Size = New System.Drawing.Size(316, 21)
        Me.cmbSymbol.Sorted = True
        Me.cmbSymbol.TabIndex = 1
        '
        'chkSymbolFilter
        '
        Me.chkSymbolFilter.AutoSize = True
        Me.chkSymbolFilter.Location = New System.Drawing.Point(10, 0)
        Me.chkSymbolFilter.Name = "chkSymbolFilter"
        Me.chkSymbolFilter.Size = New System.Drawing.Size(85, 17)
        Me.chkSymbolFilter.TabIndex = 0
        Me.chkSymbolFilter.Text = "Symbol &Filter"
        Me.chkSymbolFilter.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkPut)
        Me.GroupBox1.Controls.Add(Me.chkCall)
        Me.GroupBox1.Controls.Add(Me.chkFutures)
        Me.GroupBox1.Controls.Add(Me.chkTypeFilter)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 59)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(105, 73)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'chkPut
        '
        Me.chkPut.AutoSize = True
        Me.chkPut.Enabled = False
        Me.chkPut.Location = New System.Drawing.Point(25, 53)
        Me.chkPut.Name = "chkPut"
        Me.chkPut.Size = New System.Drawing.Size(42, 17)
        Me.chkPut.TabIndex = 3
        Me.chkPut.Text = "&Put"
        Me.chkPut.UseVisualStyleBackColor = True
        '
        'chkCall
        '
        Me.chkCall.AutoSize = True
        Me.chkCall.Enabled = False
        Me.chkCall.Location = New System.Drawing.Point(25, 36)
        Me.chkCall.Name = "chkCall"
        Me.chkCall.Size = New System.Drawing.Size(43, 17)
        Me.chkCall.TabIndex = 2
        Me.chkCall.Text = "C&all"
        Me.chkCall.UseVisualStyleBackColor = True
        '
        'chkFutures
        '
        Me.chkFutures.AutoSize = True
        Me.chkFutures.Enabled = False
        Me.chkFutures.Location = New System.Drawing.Point(25, 18)
        Me.chkFutures.Name = "chkFutures"
        Me.chkFutures.Size = New System.Drawing.Size(61, 17)
        Me.chkFutures.TabIndex = 1
        Me.chkFutures.Text = "F&utures"
        Me.chkFutures.UseVisualStyleBackColor = True
        '
        'chkTypeFilter
        '
        Me.chkTypeFilter.AutoSize = True
        Me.chkTypeFilter.Location = New System.Drawing.Point(10, 0)
        Me.chkTypeFilter.Name = "chkTypeFilter"
        Me.chkTypeFilter.Size = New System.Drawing.Size(75, 17)
        Me.chkTypeFilter.TabIndex = 0
        Me.chkTypeFilter.Text = "&Type Filter"
        Me.chkTypeFilter.UseVisualStyleBackColor = True
        '
        'grbExpiry
        '
        Me.grbExpiry.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.grbExpiry.Controls.Add(Me.chkFar)
        Me.grbExpiry.Controls.Add(Me.chkNext)
        Me.grbExpiry.Controls.Add(Me.chkNear)
        Me.grbExpiry.Controls.Add(Me.chkExpiryFilter)
        Me.grbExpiry.Location = New System.Drawing.Point(129, 59)
        Me.grbExpiry.Name = "grbExpiry"
        Me.grbExpiry.Size = New System.Drawing.Size(104, 73)
        Me.grbExpiry.TabIndex = 2
        Me.grbExpiry.TabStop = False
        '
        'chkFar
        '
        Me.chkFar.AutoSize = True
        Me.chkFar.Enabled = False
        Me.chkFar.Location = New System.Drawing.Point(24, 53)
        Me.chkFar.Name = "chkFar"
        Me.chkFar.Size = New System.Drawing.Size(41, 17)
        Me.chkFar.TabIndex = 3
        Me.chkFar.Text = "Fa&r"
        Me.chkFar.UseVisualStyleBackColor = True
        '
        'chkNext
        '
        Me.chkNext.AutoSize = True
        Me.chkNext.Enabled = False
        Me.chkNext.Location = New System.Drawing.Point(24, 36)
        Me.chkNext.Name = "chkNext"
        Me.chkNext.Size = New System.Drawing.Size(48, 17)
        Me.chkNext.TabIndex = 2
        Me.chkNext.Text = "Ne&xt"
        Me.chkNext.UseVisualStyleBackColor = True
        '
        'chkNear
        '
        Me.chkNear.AutoSize = True
        Me.chkNear.Enabled = False
        Me.chkNear.Location = New System.Drawing.Point(24, 18)
        Me.chkNear.Name = "chkNear"
        Me.chkNear.Size = New System.Drawing.Size(49, 17)
        Me.chkNear.TabIndex = 1
        Me.chkNear.Text = "N&ear"
        Me.chkNear.UseVisualStyleBackColor = True
        '
        'chkExpiryFilter
        '
        Me.chkExpiryFilter.AutoSize = True
        Me.chkExpiryFilter.Location = New System.Drawing.Point(10, 0)
        Me.chkExpiryFilter.Name = "chkExpiryFilter"
        Me.chkExpiryFilter.Size = New System.Drawing.Size(79, 17)
        Me.chkExpiryFilter.TabIndex = 0
        Me.chkExpiryFilter.Text = "&Expiry Filter"
        Me.chkExpiryFilter.UseVisualStyleBackColor = True
        '
        'chkActiveOpt
        '
        Me.chkActiveOpt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkActiveOpt.AutoSize = True
        Me.chkActiveOpt.Location = New System.Drawing.Point(256, 66)
        Me.chkActiveOpt.Name = "chkActiveOpt"
        Me.chkActiveOpt.Size = New System.Drawing.Size(95, 17)
        Me.chkActiveOpt.TabIndex = 3
        Me.chkActiveOpt.Text = "Active Options"
        Me.chkActiveOpt.UseVisualStyleBackColor = True
        '
        'btnShow
        '
        Me.btnShow.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnShow.Location = New System.Drawing.Point(260, 89)
        Me.btnShow.Name = "btnShow"
        Me.btnShow.Size = New System.Drawing.Size(88, 21)
        Me.btnShow.TabIndex = 4
        Me.btnShow.Text = "&Show"
        Me.btnShow.UseVisualStyleBackColor = True
        '
        'dgvSymbols
        '
        Me.dgvSymbols.AllowUserToAddRows = False
        Me.dgvSymbols.AllowUserToDeleteRows = False
        Me.dgvSymbols.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvSymbols.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSymbols.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colAdd, Me.colToken, Me.colSymbol, Me.colExpiry, Me.colStrikePrice, Me.colType, Me.colMktLot, Me.colName})
        Me.dgvSymbols.Location = New System.Drawing.Point(12, 139)
        Me.dgvSymbols.Name = "dgvSymbols"
        Me.dgvSymbols.ReadOnly = True
        Me.dgvSymbols.RowHeadersVisible = False
        Me.dgvSymbols.Size = New System.Drawing.Size(336, 260)
        Me.dgvSymbols.TabIndex = 6
        '
        'colAdd
        '
        Me.colAdd.Frozen = True
        Me.colAdd.HeaderText = "Add"
        Me.colAdd.Name = "colAdd"
        Me.colAdd.ReadOnly = True
        Me.colAdd.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colAdd.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colAdd.Width = 30
        '
        'colToken
        '
        Me.colToken.HeaderText = "Token"
        Me.colToken.Name = "colToken"
        Me.colToken.ReadOnly = True
        Me.colToken.Width = 45
        '
        'colSymbol
        '
        Me.colSymbol.HeaderText = "Symbol"
        Me.colSymbol.Name = "colSymbol"
        Me.colSymbol.ReadOnly = True
        Me.colSymbol.Width = 75
        '
        'colExpiry
        '
        Me.colExpiry.HeaderText = "Expiry"
        Me.colExpiry.Name = "colExpiry"
        Me.colExpiry.ReadOnly = True
        Me.colExpiry.Width = 60
        '
        'colStrikePrice
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colStrikePrice.DefaultCellStyle = DataGridViewCellStyle1
        Me.colStrikePrice.HeaderText = "StrikePrice"
        Me.colStrikePrice.Name = "colStrikePrice"
        Me.colStrikePrice.ReadOnly = True
        Me.colStrikePrice.Width = 45
        '
        'colType
        '
        Me.colType.HeaderText = "Type"
        Me.colType.Name = "colType"
        Me.colType.ReadOnly = True
        Me.colType.Width = 25
        '
        'colMktLot
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colMktLot.DefaultCellStyle = DataGridViewCellStyle2
        Me.colMktLot.HeaderText = "MktLot"
        Me.colMktLot.Name = "colMktLot"
        Me.colMktLot.ReadOnly = True
        Me.colMktLot.Width = 46
        '
        'colName
        '
        Me.colName.HeaderText = "Name"
        Me.colName.Name = "colName"
        Me.colName.ReadOnly = True
        Me.colName.Visible = False
        '
        'chkSelectAll
        '
        Me.chkSelectAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkSelectAll.AutoSize = True
        Me.chkSelectAll.Checked = True
        Me.chkSelectAll.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSelectAll.Location = New System.Drawing.Point(10, 405)
        Me.chkSelectAll.Name = "chkSelectAll"
        Me.chkSelectAll.Size = New System.Drawing.Size(70, 17)
        Me.chkSelectAll.TabIndex = 7
        Me.chkSelectAll.Text = "Select All"
        Me.chkSelectAll.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(195, 420)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(74, 22)
        Me.btnOK.TabIndex = 9
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(275, 420)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 22)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblCount
        '
        Me.lblCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblCount.AutoSize = True
        Me.lblCount.Location = New System.Drawing.Point(91, 409)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(50, 13)
        Me.lblCount.TabIndex = 8
        Me.lblCount.Text = "Count : 0"
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClear.Location = New System.Drawing.Point(260, 112)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(88, 21)
        Me.btnClear.TabIndex = 5
        Me.btnClear.Text = "C&lear"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnScripMaster
        '
        Me.btnScripMaster.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnScripMaster.Location = New System.Drawing.Point(195, 448)
        Me.btnScripMaster.Name = "btnScripMaster"
        Me.btnScripMaster.Size = New System.Drawing.Size(154, 23)
        Me.btnScripMaster.TabIndex = 11
        Me.btnScripMaster.Text = "Download Scrip Master"
        Me.btnScripMaster.UseVisualStyleBackColor = True
        '
        'frmSelectFNO
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(354, 462)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.lblCount)
        Me.Controls.Add(Me.btnShow)
        Me.Controls.Add(Me.grbExpiry)
        Me.Controls.Add(Me.grbSymbolFilter)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.chkActiveOpt)
        Me.Controls.Add(Me.dgvSymbols)
        Me.Controls.Add(Me.chkSelectAll)
        Me.Controls.Add(Me.btnScripMaster)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(370, 500)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(361, 387)
        Me.Name = "frmSelectFNO"
        Me.ShowIcon = False
        Me.Text = "Select F&O Scrips"
        Me.grbSymbolFilter.ResumeLayout(False)
        Me.grbSymbolFilter.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grbExpiry.ResumeLayout(False)
        Me.grbExpiry.PerformLayout()
        CType(Me.dgvSymbols, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grbSymbolFilter As System.Windows.Forms.GroupBox
    Friend WithEvents chkSymbolFilter As System.Windows.Forms.CheckBox
    Friend WithEvents cmbSymbol As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkTypeFilter As System.Windows.Forms.CheckBox
    Friend WithEvents chkFutures As System.Windows.Forms.CheckBox
    Friend WithEvents chkPut As System.Windows.Forms.CheckBox
    Friend WithEvents chkCall As System.Windows.Forms.CheckBox
    Friend WithEvents grbExpiry As System.Windows.Forms.GroupBox
    Friend WithEvents chkFar As System.Windows.Forms.CheckBox
    Friend WithEvents chkNext As System.Windows.Forms.CheckBox
    Friend WithEvents chkNear As System.Windows.Forms.CheckBox
    Friend WithEvents chkExpiryFilter As System.Windows.Forms.CheckBox
    Friend WithEvents chkActiveOpt As System.Windows.Forms.CheckBox
    Friend WithEvents btnShow As System.Windows.Forms.Button
    Friend WithEvents dgvSymbols As System.Windows.Forms.DataGridView
    Friend WithEvents chkSelectAll As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents colAdd As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colToken As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSymbol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colExpiry As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colStrikePrice As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMktLot As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnScripMaster As System.Windows.Forms.Button
End Class
