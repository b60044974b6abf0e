<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOrderBook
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOrderBook))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.dtpToTime = New System.Windows.Forms.DateTimePicker()
        Me.dtpFromTime = New System.Windows.Forms.DateTimePicker()
        Me.cmbOrderStatus = New System.Windows.Forms.ComboBox()
        Me.cmbClientCode = New System.Windows.Forms.ComboBox()
        Me.cmbBS = New System.Windows.Forms.ComboBox()
        Me.cmbOrdType = New System.Windows.Forms.ComboBox()
        Me.lblToTime = New System.Windows.Forms.Label()
        Me.lblFromTime = New System.Windows.Forms.Label()
        Me.lblOrderStatus = New System.Windows.Forms.Label()
        Me.lblClientCode = New System.Windows.Forms.Label()
        Me.lblBS = New System.Windows.Forms.Label()
        Me.lblOrdType = New System.Windows.Forms.Label()
        Me.cmbInstrType = New System.Windows.Forms.ComboBox()
        Me.lblInstrType = New System.Windows.Forms.Label()
        Me.cmbExch = New System.Windows.Forms.ComboBox()
        Me.lblExch = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tslblCriteriaMess = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslblBuyQty = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslblSellQty = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslblbuyVal = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslblSellVal = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslblBuyAvgPric = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslblSellAvgPric = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslblRowNo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lstvGrid = New System.Windows.Forms.ListView()
        Me.mnuPopUp1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuModify = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCancel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSizeToFit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGrid = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveToFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHideUnhide = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.mnuPopUp1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnRefresh)
        Me.GroupBox1.Controls.Add(Me.dtpToTime)
        Me.GroupBox1.Controls.Add(Me.dtpFromTime)
        Me.GroupBox1.Controls.Add(Me.cmbOrderStatus)
        Me.GroupBox1.Controls.Add(Me.cmbClientCode)
        Me.GroupBox1.Controls.Add(Me.cmbBS)
        Me.GroupBox1.Controls.Add(Me.cmbOrdType)
        Me.GroupBox1.Controls.Add(Me.lblToTime)
        Me.GroupBox1.Controls.Add(Me.lblFromTime)
        Me.GroupBox1.Controls.Add(Me.lblOrderStatus)
        Me.GroupBox1.Controls.Add(Me.lblClientCode)
        Me.GroupBox1.Controls.Add(Me.lblBS)
        Me.GroupBox1.Controls.Add(Me.lblOrdType)
        Me.GroupBox1.Controls.Add(Me.cmbInstrType)
        Me.GroupBox1.Controls.Add(Me.lblInstrType)
        Me.GroupBox1.Controls.Add(Me.cmbExch)
        Me.GroupBox1.Controls.Add(Me.lblExch)
        Me.GroupBox1.Location = New System.Drawing.Point(14, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(859, 61)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(653, 27)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(80, 25)
        Me.btnRefresh.TabIndex = 16
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'dtpToTime
        '
        Me.dtpToTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpToTime.Location = New System.Drawing.Point(562, 31)
        Me.dtpToTime.Name = "dtpToTime"
        Me.dtpToTime.ShowUpDown = True
        Me.dtpToTime.Size = New System.Drawing.Size(85, 20)
        Me.dtpToTime.TabIndex = 15
        '
        'dtpFromTime
        '
        Me.dtpFromTime.CustomFormat = "hh:mm:ss"
        Me.dtpFromTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpFromTime.Location = New System.Drawing.Point(471, 31)
        Me.dtpFromTime.Name = "dtpFromTime"
        Me.dtpFromTime.ShowUpDown = True
        Me.dtpFromTime.Size = New System.Drawing.Size(86, 20)
        Me.dtpFromTime.TabIndex = 14
        Me.dtpFromTime.Value = New Date(2008, 2, 21, 10, 55, 0, 0)
        '
        'cmbOrderStatus
        '
        Me.cmbOrderStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrderStatus.FormattingEnabled = True
        Me.cmbOrderStatus.Location = New System.Drawing.Point(368, 31)
        Me.cmbOrderStatus.Name = "cmbOrderStatus"
        Me.cmbOrderStatus.Size = New System.Drawing.Size(100, 21)
        Me.cmbOrderStatus.TabIndex = 13
        '
        'cmbClientCode
        '
        Me.cmbClientCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbClientCode.FormattingEnabled = True
        Me.cmbClientCode.Location = New System.Drawing.Point(264, 31)
        Me.cmbClientCode.MaxDropDownItems = 10
        Me.cmbClientCode.MaxLength = 12
        Me.cmbClientCode.Name = "cmbClientCode"
        Me.cmbClientCode.Size = New System.Drawing.Size(101, 21)
        Me.cmbClientCode.TabIndex = 12
        '
        'cmbBS
        '
        Me.cmbBS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBS.FormattingEnabled = True
        Me.cmbBS.Items.AddRange(New Object() {"ALL", "B", "S"})
        Me.cmbBS.Location = New System.Drawing.Point(215, 31)
        Me.cmbBS.Name = "cmbBS"
        Me.cmbBS.Size = New System.Drawing.Size(47, 21)
        Me.cmbBS.TabIndex = 11
        '
        'cmbOrdType
        '
        Me.cmbOrdType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrdType.FormattingEnabled = True
        Me.cmbOrdType.Items.AddRange(New Object() {"ALL", "RL", "SL"})
        Me.cmbOrdType.Location = New System.Drawing.Point(164, 31)
        Me.cmbOrdType.Name = "cmbOrdType"
        Me.cmbOrdType.Size = New System.Drawing.Size(50, 21)
        Me.cmbOrdType.TabIndex = 10
        '
        'lblToTime
        '
        Me.lblToTime.AutoSize = True
        Me.lblToTime.Location = New System.Drawing.Point(561, 13)
        Me.lblToTime.Name = "lblToTime"
        Me.lblToTime.Size = New System.Drawing.Size(46, 13)
        Me.lblToTime.TabIndex = 9
        Me.lblToTime.Text = "T&o Time"
        '
        'lblFromTime
        '
        Me.lblFromTime.AutoSize = True
        Me.lblFromTime.Location = New System.Drawing.Point(473, 13)
        Me.lblFromTime.Name = "lblFromTime"
        Me.lblFromTime.Size = New System.Drawing.Size(56, 13)
        Me.lblFromTime.TabIndex = 8
        Me.lblFromTime.Text = "&From Time"
        '
        'lblOrderStatus
        '
        Me.lblOrderStatus.AutoSize = True
        Me.lblOrderStatus.Location = New System.Drawing.Point(370, 13)
        Me.lblOrderStatus.Name = "lblOrderStatus"
        Me.lblOrderStatus.Size = New System.Drawing.Size(66, 13)
        Me.lblOrderStatus.TabIndex = 7
        Me.lblOrderStatus.Text = "Order &Status"
        '
        'lblClientCode
        '
        Me.lblClientCode.AutoSize = True
        Me.lblClientCode.Location = New System.Drawing.Point(262, 13)
        Me.lblClientCode.Name = "lblClientCode"
        Me.lblClientCode.Size = New System.Drawing.Size(61, 13)
        Me.lblClientCode.TabIndex = 6
        Me.lblClientCode.Text = "&Client Code"
        '
        'lblBS
        '
        Me.lblBS.AutoSize = True
        Me.lblBS.Location = New System.Drawing.Point(218, 13)
        Me.lblBS.Name = "lblBS"
        Me.lblBS.Size = New System.Drawing.Size(26, 13)
        Me.lblBS.TabIndex = 5
        Me.lblBS.Text = "&B/S"
        '
        'lblOrdType
        '
        Me.lblOrdType.AutoSize = True
        Me.lblOrdType.Location = New System.Drawing.Point(163, 12)
        Me.lblOrdType.Name = "lblOrdType"
        Me.lblOrdType.Size = New System.Drawing.Size(51, 13)
        Me.lblOrdType.TabIndex = 4
        Me.lblOrdType.Text = "Ord &Type"
        '
        'cmbInstrType
        '
        Me.cmbInstrType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInstrType.FormattingEnabled = True
        Me.cmbInstrType.Location = New System.Drawing.Point(82, 31)
        Me.cmbInstrType.Name = "cmbInstrType"
        Me.cmbInstrType.Size = New System.Drawing.Size(78, 21)
        Me.cmbInstrType.TabIndex = 3
        '
        'lblInstrType
        '
        Me.lblInstrType.AutoSize = True
        Me.lblInstrType.Location = New System.Drawing.Point(79, 11)
        Me.lblInstrType.Name = "lblInstrType"
        Me.lblInstrType.Size = New System.Drawing.Size(54, 13)
        Me.lblInstrType.TabIndex = 2
        Me.lblInstrType.Text = "&Instr Type"
        '
        'cmbExch
        '
        Me.cmbExch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExch.FormattingEnabled = True
        Me.cmbExch.Items.AddRange(New Object() {"ALL", "NSE", "BSE", "MCX"})
        Me.cmbExch.Location = New System.Drawing.Point(11, 31)
        Me.cmbExch.Name = "cmbExch"
        Me.cmbExch.Size = New System.Drawing.Size(66, 21)
        Me.cmbExch.TabIndex = 1
        '
        'lblExch
        '
        Me.lblExch.AutoSize = True
        Me.lblExch.Location = New System.Drawing.Point(9, 10)
        Me.lblExch.Name = "lblExch"
        Me.lblExch.Size = New System.Drawing.Size(55, 13)
        Me.lblExch.TabIndex = 0
        Me.lblExch.Text = "&Exchange"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblCriteriaMess, Me.tslblBuyQty, Me.tslblSellQty, Me.tslblbuyVal, Me.tslblSellVal, Me.tslblBuyAvgPric, Me.tslblSellAvgPric, Me.tslblRowNo})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 397)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(883, 24)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tslblCriteriaMess
        '
        Me.tslblCriteriaMess.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tslblCriteriaMess.BorderStyle = System.Windows.Forms.Border3DStyle.Bump
        Me.tslblCriteriaMess.Name = "tslblCriteriaMess"
        Me.tslblCriteriaMess.Size = New System.Drawing.Size(4, 19)
        Me.tslblCriteriaMess.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tslblBuyQty
        '
        Me.tslblBuyQty.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tslblBuyQty.BorderStyle = System.Windows.Forms.Border3DStyle.Bump
        Me.tslblBuyQty.Name = "tslblBuyQty"
        Me.tslblBuyQty.Size = New System.Drawing.Size(68, 19)
        Me.tslblBuyQty.Text = "Buy Qty : 0"
        '
        'tslblSellQty
        '
        Me.tslblSellQty.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tslblSellQty.BorderStyle = System.Windows.Forms.Border3DStyle.Bump
        Me.tslblSellQty.Name = "tslblSellQty"
        Me.tslblSellQty.Size = New System.Drawing.Size(66, 19)
        Me.tslblSellQty.Text = "Sell Qty : 0"
        '
        'tslblbuyVal
        '
        Me.tslblbuyVal.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tslblbuyVal.BorderStyle = System.Windows.Forms.Border3DStyle.Bump
        Me.tslblbuyVal.Name = "tslblbuyVal"
        Me.tslblbuyVal.Size = New System.Drawing.Size(78, 19)
        Me.tslblbuyVal.Text = "Buy Value : 0"
        Me.tslblbuyVal.Visible = False
        '
        'tslblSellVal
        '
        Me.tslblSellVal.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tslblSellVal.BorderStyle = System.Windows.Forms.Border3DStyle.Bump
        Me.tslblSellVal.Name = "tslblSellVal"
        Me.tslblSellVal.Size = New System.Drawing.Size(76, 19)
        Me.tslblSellVal.Text = "Sell Value : 0"
        Me.tslblSellVal.Visible = False
        '
        'tslblBuyAvgPric
        '
        Me.tslblBuyAvgPric.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tslblBuyAvgPric.BorderStyle = System.Windows.Forms.Border3DStyle.Bump
        Me.tslblBuyAvgPric.Name = "tslblBuyAvgPric"
        Me.tslblBuyAvgPric.Size = New System.Drawing.Size(102, 19)
        Me.tslblBuyAvgPric.Text = "Avg. Buy Price : 0"
        '
        'tslblSellAvgPric
        '
        Me.tslblSellAvgPric.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tslblSellAvgPric.BorderStyle = System.Windows.Forms.Border3DStyle.Bump
        Me.tslblSellAvgPric.Name = "tslblSellAvgPric"
        Me.tslblSellAvgPric.Size = New System.Drawing.Size(100, 19)
        Me.tslblSellAvgPric.Text = "Avg. Sell Price : 0"
        '
        'tslblRowNo
        '
        Me.tslblRowNo.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tslblRowNo.BorderStyle = System.Windows.Forms.Border3DStyle.Bump
        Me.tslblRowNo.Name = "tslblRowNo"
        Me.tslblRowNo.Size = New System.Drawing.Size(117, 19)
        Me.tslblRowNo.Text = "Total No of Rows : 0"
        '
        'lstvGrid
        '
        Me.lstvGrid.AllowColumnReorder = True
        Me.lstvGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstvGrid.ContextMenuStrip = Me.mnuPopUp1
        Me.lstvGrid.FullRowSelect = True
        Me.lstvGrid.Location = New System.Drawing.Point(12, 70)
        Me.lstvGrid.Name = "lstvGrid"
        Me.lstvGrid.Size = New System.Drawing.Size(857, 316)
        Me.lstvGrid.SmallImageList = Me.ImageList1
        Me.lstvGrid.TabIndex = 2
        Me.lstvGrid.UseCompatibleStateImageBehavior = False
        Me.lstvGrid.View = System.Windows.Forms.View.Details
        '
        'mnuPopUp1
        '
        Me.mnuPopUp1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuModify, Me.mnuCancel, Me.ToolStripSeparator1, Me.mnuSizeToFit, Me.mnuCopy, Me.mnuGrid, Me.mnuSaveToFile, Me.mnuHideUnhide})
        Me.mnuPopUp1.Name = "mnuPopUp1"
        Me.mnuPopUp1.Size = New System.Drawing.Size(194, 164)
        '
        'mnuModify
        '
        Me.mnuModify.Name = "mnuModify"
        Me.mnuModify.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys)
        Me.mnuModify.Size = New System.Drawing.Size(193, 22)
        Me.mnuModify.Text = "Modify"
        '
        'mnuCancel
        '
        Me.mnuCancel.Name = "mnuCancel"
        Me.mnuCancel.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.mnuCancel.Size = New System.Drawing.Size(193, 22)
        Me.mnuCancel.Text = "Cancel"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(190, 6)
        '
        'mnuSizeToFit
        '
        Me.mnuSizeToFit.Name = "mnuSizeToFit"
        Me.mnuSizeToFit.Size = New System.Drawing.Size(193, 22)
        Me.mnuSizeToFit.Text = "Size To Fit"
        '
        'mnuCopy
        '
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.Size = New System.Drawing.Size(193, 22)
        Me.mnuCopy.Text = "Copy"
        '
        'mnuGrid
        '
        Me.mnuGrid.Name = "mnuGrid"
        Me.mnuGrid.Size = New System.Drawing.Size(193, 22)
        Me.mnuGrid.Text = "Grid"
        '
        'mnuSaveToFile
        '
        Me.mnuSaveToFile.Name = "mnuSaveToFile"
        Me.mnuSaveToFile.Size = New System.Drawing.Size(193, 22)
        Me.mnuSaveToFile.Text = "Save To File"
        '
        'mnuHideUnhide
        '
        Me.mnuHideUnhide.Name = "mnuHideUnhide"
        Me.mnuHideUnhide.Size = New System.Drawing.Size(193, 22)
        Me.mnuHideUnhide.Text = "Hide/Unhide Columns"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "ZennetoUp.ico")
        Me.ImageList1.Images.SetKeyName(1, "ZennetoDown.ico")
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'frmOrderBook
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(883, 421)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lstvGrid)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmOrderBook"
        Me.ShowIcon = False
        Me.Text = "Book"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.mnuPopUp1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblOrdType As System.Windows.Forms.Label
    Friend WithEvents cmbInstrType As System.Windows.Forms.ComboBox
    Friend WithEvents lblInstrType As System.Windows.Forms.Label
    Friend WithEvents cmbExch As System.Windows.Forms.ComboBox
    Friend WithEvents lblExch As System.Windows.Forms.Label
    Friend WithEvents cmbBS As System.Windows.Forms.ComboBox
    Friend WithEvents cmbOrdType As System.Windows.Forms.ComboBox
    Friend WithEvents lblToTime As System.Windows.Forms.Label
    Friend WithEvents lblFromTime As System.Windows.Forms.Label
    Friend WithEvents lblOrderStatus As System.Windows.Forms.Label
    Friend WithEvents lblClientCode As System.Windows.Forms.Label
    Friend WithEvents lblBS As System.Windows.Forms.Label
    Friend WithEvents cmbOrderStatus As System.Windows.Forms.ComboBox
    Friend WithEvents cmbClientCode As System.Windows.Forms.ComboBox
    Friend WithEvents dtpFromTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tslblCriteriaMess As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslblBuyQty As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslblSellQty As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lstvGrid As System.Windows.Forms.ListView
    Friend WithEvents tslblRowNo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslblbuyVal As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslblSellVal As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents mnuPopUp1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuSizeToFit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGrid As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveToFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents mnuModify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents dtpToTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents tslblBuyAvgPric As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslblSellAvgPric As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnuHideUnhide As System.Windows.Forms.ToolStripMenuItem
End Class
