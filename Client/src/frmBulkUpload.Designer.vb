<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBulkUpload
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBulkUpload))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.ofdOpen1 = New System.Windows.Forms.OpenFileDialog
        Me.TabControl = New System.Windows.Forms.TabControl
        Me.TabUpload = New System.Windows.Forms.TabPage
        Me.btnSend = New System.Windows.Forms.Button
        Me.lblOrdCount = New System.Windows.Forms.Label
        Me.GBOrdPreview = New System.Windows.Forms.GroupBox
        Me.GridView = New System.Windows.Forms.DataGridView
        Me.ClientCode = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.BuySell = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ScripCode = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Qty = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Rate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DQty = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SLRate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.IOC = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.AliasCode = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GBInstr = New System.Windows.Forms.GroupBox
        Me.RTBInstr = New System.Windows.Forms.RichTextBox
        Me.lblErrorCount = New System.Windows.Forms.Label
        Me.lblCount = New System.Windows.Forms.Label
        Me.btnUpload = New System.Windows.Forms.Button
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.lblFileLocation = New System.Windows.Forms.Label
        Me.txtFileLocation = New System.Windows.Forms.TextBox
        Me.TabCreate = New System.Windows.Forms.TabPage
        Me.lblErrCount = New System.Windows.Forms.Label
        Me.lblOrderCount = New System.Windows.Forms.Label
        Me.btnCreateNSend = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnSave = New System.Windows.Forms.Button
        Me.DGView = New System.Windows.Forms.DataGridView
        Me.ClintID = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.B_S = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.ScripCD = New System.Windows.Forms.DataGridViewButtonColumn
        Me.Quantity = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.LRate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DisQty = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SL_Rate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.chkIOC = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.Alias_Code = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btnClose = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabControl.SuspendLayout()
        Me.TabUpload.SuspendLayout()
        Me.GBOrdPreview.SuspendLayout()
        CType(Me.GridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GBInstr.SuspendLayout()
        Me.TabCreate.SuspendLayout()
        CType(Me.DGView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ofdOpen1
        '
        Me.ofdOpen1.FileName = "OpenFileDialog1"
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.TabUpload)
        Me.TabControl.Controls.Add(Me.TabCreate)
        Me.TabControl.ItemSize = New System.Drawing.Size(120, 22)
        Me.TabControl.Location = New System.Drawing.Point(12, 12)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.ShowToolTips = True
        Me.TabControl.Size = New System.Drawing.Size(641, 644)
        Me.TabControl.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl.TabIndex = 10
        '
        'TabUpload
        '
        Me.TabUpload.Controls.Add(Me.btnSend)
        Me.TabUpload.Controls.Add(Me.lblOrdCount)
        Me.TabUpload.Controls.Add(Me.GBOrdPreview)
        Me.TabUpload.Controls.Add(Me.GBInstr)
        Me.TabUpload.Controls.Add(Me.lblErrorCount)
        Me.TabUpload.Controls.Add(Me.lblCount)
        Me.TabUpload.Controls.Add(Me.btnUpload)
        Me.TabUpload.Controls.Add(Me.btnBrowse)
        Me.TabUpload.Controls.Add(Me.lblFileLocation)
        Me.TabUpload.Controls.Add(Me.txtFileLocation)
        Me.TabUpload.Location = New System.Drawing.Point(4, 26)
        Me.TabUpload.Name = "TabUpload"
        Me.TabUpload.Padding = New System.Windows.Forms.Padding(3)
        Me.TabUpload.Size = New System.Drawing.Size(633, 614)
        Me.TabUpload.TabIndex = 0
        Me.TabUpload.Text = "Upload from File"
        Me.TabUpload.ToolTipText = "Upload Bulk Orders from File"
        Me.TabUpload.UseVisualStyleBackColor = True
        '
        'btnSend
        '
        Me.btnSend.Enabled = False
        Me.btnSend.Location = New System.Drawing.Point(550, 589)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(74, 22)
        Me.btnSend.TabIndex = 16
        Me.btnSend.Text = "&Send"
        Me.btnSend.UseVisualStyleBackColor = True
        '
        'lblOrdCount
        '
        Me.lblOrdCount.AutoSize = True
        Me.lblOrdCount.Location = New System.Drawing.Point(11, 594)
        Me.lblOrdCount.Name = "lblOrdCount"
        Me.lblOrdCount.Size = New System.Drawing.Size(13, 13)
        Me.lblOrdCount.TabIndex = 18
        Me.lblOrdCount.Text = "0"
        '
        'GBOrdPreview
        '
        Me.GBOrdPreview.Controls.Add(Me.GridView)
        Me.GBOrdPreview.Location = New System.Drawing.Point(6, 243)
        Me.GBOrdPreview.Name = "GBOrdPreview"
        Me.GBOrdPreview.Size = New System.Drawing.Size(617, 345)
        Me.GBOrdPreview.TabIndex = 17
        Me.GBOrdPreview.TabStop = False
        Me.GBOrdPreview.Text = "Preview Of Orders"
        '
        'GridView
        '
        Me.GridView.AllowUserToAddRows = False
        Me.GridView.AllowUserToDeleteRows = False
        Me.GridView.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridView.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.GridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ClientCode, Me.BuySell, Me.ScripCode, Me.Qty, Me.Rate, Me.DQty, Me.SLRate, Me.IOC, Me.AliasCode})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GridView.DefaultCellStyle = DataGridViewCellStyle2
        Me.GridView.Location = New System.Drawing.Point(5, 19)
        Me.GridView.Name = "GridView"
        Me.GridView.RowHeadersVisible = False
        Me.GridView.Size = New System.Drawing.Size(606, 321)
        Me.GridView.TabIndex = 0
        '
        'ClientCode
        '
        Me.ClientCode.Frozen = True
        Me.ClientCode.HeaderText = "Client Code"
        Me.ClientCode.Name = "ClientCode"
        Me.ClientCode.ReadOnly = True
        Me.ClientCode.ToolTipText = "Client Code"
        Me.ClientCode.Width = 90
        '
        'BuySell
        '
        Me.BuySell.Frozen = True
        Me.BuySell.HeaderText = "B / S"
        Me.BuySell.Name = "BuySell"
        Me.BuySell.ReadOnly = True
        Me.BuySell.ToolTipText = "Buy / Sell"
        Me.BuySell.Width = 40
        '
        'ScripCode
        '
        Me.ScripCode.Frozen = True
        Me.ScripCode.HeaderText = "Scrip Code"
        Me.ScripCode.Name = "ScripCode"
        Me.ScripCode.ReadOnly = True
        Me.ScripCode.ToolTipText = "Scrip Code"
        Me.ScripCode.Width = 85
        '
        'Qty
        '
        Me.Qty.Frozen = True
        Me.Qty.HeaderText = "Qty"
        Me.Qty.Name = "Qty"
        Me.Qty.ReadOnly = True
        Me.Qty.ToolTipText = "Quantity"
        Me.Qty.Width = 65
        '
        'Rate
        '
        Me.Rate.Frozen = True
        Me.Rate.HeaderText = "Rate"
        Me.Rate.Name = "Rate"
        Me.Rate.ReadOnly = True
        Me.Rate.ToolTipText = "Limit Rate"
        Me.Rate.Width = 65
        '
        'DQty
        '
        Me.DQty.Frozen = True
        Me.DQty.HeaderText = "Dis. Qty"
        Me.DQty.Name = "DQty"
        Me.DQty.ReadOnly = True
        Me.DQty.ToolTipText = "Disclosed Quantity"
        Me.DQty.Width = 65
        '
        'SLRate
        '
        Me.SLRate.Frozen = True
        Me.SLRate.HeaderText = "SL Rate"
        Me.SLRate.Name = "SLRate"
        Me.SLRate.ReadOnly = True
        Me.SLRate.ToolTipText = "Stop Loss Rate"
        Me.SLRate.Width = 72
        '
        'IOC
        '
        Me.IOC.Frozen = True
        Me.IOC.HeaderText = "IOC"
        Me.IOC.Name = "IOC"
        Me.IOC.ReadOnly = True
        Me.IOC.ToolTipText = "IOC"
        Me.IOC.Width = 30
        '
        'AliasCode
        '
        Me.AliasCode.Frozen = True
        Me.AliasCode.HeaderText = "Alias Code"
        Me.AliasCode.Name = "AliasCode"
        Me.AliasCode.ReadOnly = True
        Me.AliasCode.ToolTipText = "ALIAS Code"
        Me.AliasCode.Width = 90
        '
        'GBInstr
        '
        Me.GBInstr.Controls.Add(Me.RTBInstr)
        Me.GBInstr.Location = New System.Drawing.Point(5, 60)
        Me.GBInstr.Name = "GBInstr"
        Me.GBInstr.Size = New System.Drawing.Size(618, 177)
        Me.GBInstr.TabIndex = 15
        Me.GBInstr.TabStop = False
        Me.GBInstr.Text = "Instructions for Bulk Upload"
        '
        'RTBInstr
        '
        Me.RTBInstr.Location = New System.Drawing.Point(4, 16)
        Me.RTBInstr.Name = "RTBInstr"
        Me.RTBInstr.ReadOnly = True
        Me.RTBInstr.Size = New System.Drawing.Size(608, 153)
        Me.RTBInstr.TabIndex = 0
        Me.RTBInstr.Text = ""
        '
        'lblErrorCount
        '
        Me.lblErrorCount.AutoSize = True
        Me.lblErrorCount.Location = New System.Drawing.Point(6, 42)
        Me.lblErrorCount.Name = "lblErrorCount"
        Me.lblErrorCount.Size = New System.Drawing.Size(78, 13)
        Me.lblErrorCount.TabIndex = 14
        Me.lblErrorCount.Text = "Error Count  : 0"
        '
        'lblCount
        '
        Me.lblCount.AutoSize = True
        Me.lblCount.Location = New System.Drawing.Point(122, 42)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(13, 13)
        Me.lblCount.TabIndex = 13
        Me.lblCount.Text = "0"
        '
        'btnUpload
        '
        Me.btnUpload.Enabled = False
        Me.btnUpload.Location = New System.Drawing.Point(552, 39)
        Me.btnUpload.Name = "btnUpload"
        Me.btnUpload.Size = New System.Drawing.Size(74, 22)
        Me.btnUpload.TabIndex = 10
        Me.btnUpload.Text = "&Preview"
        Me.btnUpload.UseVisualStyleBackColor = True
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(552, 11)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(74, 22)
        Me.btnBrowse.TabIndex = 8
        Me.btnBrowse.Text = "&Browse"
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'lblFileLocation
        '
        Me.lblFileLocation.AutoSize = True
        Me.lblFileLocation.Location = New System.Drawing.Point(6, 12)
        Me.lblFileLocation.Name = "lblFileLocation"
        Me.lblFileLocation.Size = New System.Drawing.Size(67, 13)
        Me.lblFileLocation.TabIndex = 11
        Me.lblFileLocation.Text = "File Location"
        '
        'txtFileLocation
        '
        Me.txtFileLocation.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.txtFileLocation.Location = New System.Drawing.Point(79, 11)
        Me.txtFileLocation.Name = "txtFileLocation"
        Me.txtFileLocation.ReadOnly = True
        Me.txtFileLocation.Size = New System.Drawing.Size(467, 20)
        Me.txtFileLocation.TabIndex = 9
        '
        'TabCreate
        '
        Me.TabCreate.Controls.Add(Me.lblErrCount)
        Me.TabCreate.Controls.Add(Me.lblOrderCount)
        Me.TabCreate.Controls.Add(Me.btnCreateNSend)
        Me.TabCreate.Controls.Add(Me.Label2)
        Me.TabCreate.Controls.Add(Me.Label1)
        Me.TabCreate.Controls.Add(Me.btnSave)
        Me.TabCreate.Controls.Add(Me.DGView)
        Me.TabCreate.Location = New System.Drawing.Point(4, 26)
        Me.TabCreate.Name = "TabCreate"
        Me.TabCreate.Padding = New System.Windows.Forms.Padding(3)
        Me.TabCreate.Size = New System.Drawing.Size(633, 614)
        Me.TabCreate.TabIndex = 1
        Me.TabCreate.Text = " Create to Upload"
        Me.TabCreate.ToolTipText = "Create File for Bulk Upload"
        Me.TabCreate.UseVisualStyleBackColor = True
        '
        'lblErrCount
        '
        Me.lblErrCount.AutoSize = True
        Me.lblErrCount.Location = New System.Drawing.Point(219, 607)
        Me.lblErrCount.Name = "lblErrCount"
        Me.lblErrCount.Size = New System.Drawing.Size(78, 13)
        Me.lblErrCount.TabIndex = 16
        Me.lblErrCount.Text = "Error Count  : 0"
        '
        'lblOrderCount
        '
        Me.lblOrderCount.AutoSize = True
        Me.lblOrderCount.Location = New System.Drawing.Point(319, 607)
        Me.lblOrderCount.Name = "lblOrderCount"
        Me.lblOrderCount.Size = New System.Drawing.Size(13, 13)
        Me.lblOrderCount.TabIndex = 15
        Me.lblOrderCount.Text = "0"
        '
        'btnCreateNSend
        '
        Me.btnCreateNSend.Enabled = False
        Me.btnCreateNSend.Location = New System.Drawing.Point(455, 597)
        Me.btnCreateNSend.Name = "btnCreateNSend"
        Me.btnCreateNSend.Size = New System.Drawing.Size(75, 23)
        Me.btnCreateNSend.TabIndex = 8
        Me.btnCreateNSend.Text = "Se&nd"
        Me.btnCreateNSend.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 607)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(189, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "*Mandatory Fields for the proper orders"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 587)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Label1"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(551, 597)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 5
        Me.btnSave.Text = "Sa&ve"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'DGView
        '
        Me.DGView.AllowUserToAddRows = False
        Me.DGView.AllowUserToResizeRows = False
        Me.DGView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ClintID, Me.B_S, Me.ScripCD, Me.Quantity, Me.LRate, Me.DisQty, Me.SL_Rate, Me.chkIOC, Me.Alias_Code})
        Me.DGView.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DGView.Location = New System.Drawing.Point(9, 6)
        Me.DGView.Name = "DGView"
        Me.DGView.RowHeadersVisible = False
        Me.DGView.Size = New System.Drawing.Size(621, 575)
        Me.DGView.TabIndex = 4
        '
        'ClintID
        '
        Me.ClintID.HeaderText = "Client Code*"
        Me.ClintID.Name = "ClintID"
        Me.ClintID.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ClintID.Sorted = True
        Me.ClintID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.ClintID.ToolTipText = "Client Code"
        '
        'B_S
        '
        Me.B_S.HeaderText = "B/S*"
        Me.B_S.Items.AddRange(New Object() {"B", "S"})
        Me.B_S.MaxDropDownItems = 2
        Me.B_S.Name = "B_S"
        Me.B_S.ToolTipText = "Buy or Sell"
        Me.B_S.Width = 37
        '
        'ScripCD
        '
        Me.ScripCD.HeaderText = "Scrip Code*"
        Me.ScripCD.Name = "ScripCD"
        Me.ScripCD.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ScripCD.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.ScripCD.ToolTipText = "Scrip Code"
        Me.ScripCD.Width = 75
        '
        'Quantity
        '
        Me.Quantity.HeaderText = "Qty*"
        Me.Quantity.Name = "Quantity"
        Me.Quantity.ToolTipText = "Quantity"
        Me.Quantity.Width = 75
        '
        'LRate
        '
        Me.LRate.HeaderText = "Rate*"
        Me.LRate.Name = "LRate"
        Me.LRate.ToolTipText = "Rate"
        Me.LRate.Width = 70
        '
        'DisQty
        '
        Me.DisQty.HeaderText = "Disc. Qty"
        Me.DisQty.Name = "DisQty"
        Me.DisQty.ToolTipText = "Disclosed Quantity"
        Me.DisQty.Width = 71
        '
        'SL_Rate
        '
        Me.SL_Rate.HeaderText = "SL Rate"
        Me.SL_Rate.Name = "SL_Rate"
        Me.SL_Rate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.SL_Rate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.SL_Rate.ToolTipText = "Stop Loss Rate"
        Me.SL_Rate.Width = 70
        '
        'chkIOC
        '
        Me.chkIOC.FalseValue = "0"
        Me.chkIOC.HeaderText = "IOC"
        Me.chkIOC.IndeterminateValue = "0"
        Me.chkIOC.Name = "chkIOC"
        Me.chkIOC.ToolTipText = "Immediate Or Cancel"
        Me.chkIOC.TrueValue = "1"
        Me.chkIOC.Width = 25
        '
        'Alias_Code
        '
        Me.Alias_Code.HeaderText = "Alias Code"
        Me.Alias_Code.Name = "Alias_Code"
        Me.Alias_Code.ToolTipText = "AliasCode"
        Me.Alias_Code.Width = 85
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(566, 658)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 13
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmBulkUpload
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(657, 684)
        Me.Controls.Add(Me.TabControl)
        Me.Controls.Add(Me.btnClose)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBulkUpload"
        Me.ShowIcon = False
        Me.Text = "Bulk Upload"
        Me.TabControl.ResumeLayout(False)
        Me.TabUpload.ResumeLayout(False)
        Me.TabUpload.PerformLayout()
        Me.GBOrdPreview.ResumeLayout(False)
        CType(Me.GridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GBInstr.ResumeLayout(False)
        Me.TabCreate.ResumeLayout(False)
        Me.TabCreate.PerformLayout()
        CType(Me.DGView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ofdOpen1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents TabUpload As System.Windows.Forms.TabPage
    Friend WithEvents TabCreate As System.Windows.Forms.TabPage
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents lblOrdCount As System.Windows.Forms.Label
    Friend WithEvents GBOrdPreview As System.Windows.Forms.GroupBox
    Friend WithEvents GridView As System.Windows.Forms.DataGridView
    Friend WithEvents GBInstr As System.Windows.Forms.GroupBox
    Friend WithEvents RTBInstr As System.Windows.Forms.RichTextBox
    Friend WithEvents lblErrorCount As System.Windows.Forms.Label
    Friend WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents btnUpload As System.Windows.Forms.Button
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents lblFileLocation As System.Windows.Forms.Label
    Friend WithEvents txtFileLocation As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents DGView As System.Windows.Forms.DataGridView
    Friend WithEvents btnCreateNSend As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblErrCount As System.Windows.Forms.Label
    Friend WithEvents lblOrderCount As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ClientCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BuySell As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ScripCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Qty As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Rate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DQty As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SLRate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IOC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AliasCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ClintID As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents B_S As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents ScripCD As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Quantity As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LRate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DisQty As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SL_Rate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkIOC As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Alias_Code As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
