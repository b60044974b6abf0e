<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDashBoard
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.gbMarketWatch = New System.Windows.Forms.GroupBox
        Me.dgMarketWatch = New System.Windows.Forms.DataGridView
        Me.Exch = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ExchType = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ScripCode = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Symbol = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FullName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.IssueOpenDT = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.IssueCloseDT = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FloorPrice = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TickSize = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MinBidQty = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MaxBidQty = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TradingLot = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MinValue = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MaxValue = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ISIN = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FaceValue = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.OfferSize = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.gbOrderWindow = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.cmbCategory = New System.Windows.Forms.ComboBox
        Me.btnClose = New System.Windows.Forms.Button
        Me.label7 = New System.Windows.Forms.Label
        Me.label6 = New System.Windows.Forms.Label
        Me.cmbExchange = New System.Windows.Forms.ComboBox
        Me.lblMargin = New System.Windows.Forms.Label
        Me.label4 = New System.Windows.Forms.Label
        Me.label3 = New System.Windows.Forms.Label
        Me.label2 = New System.Windows.Forms.Label
        Me.btnSubmitOrder = New System.Windows.Forms.Button
        Me.lblClientCode = New System.Windows.Forms.Label
        Me.gbOrderBook = New System.Windows.Forms.GroupBox
        Me.dgOrderBook = New System.Windows.Forms.DataGridView
        Me.ClientCode = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.OrderRequesterCode = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.BrokerOrderID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.RequestType = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Exchg = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ExchgType = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Scrip_Code = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Scrip_Name = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Margin = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Category = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CutOff = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Qty = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Rate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ExchOrderID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ExchOrderTime = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Status = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.UniqueID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.lblOrderCount = New System.Windows.Forms.Label
        Me.btnRefresh = New System.Windows.Forms.Button
        Me.lblClientBook = New System.Windows.Forms.Label
        Me.CMS = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnu_Buy = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.btnModify = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.quavotraClientBook = New Bidder.QUAVOTRA
        Me.quavotraClientCode = New Bidder.QUAVOTRA
        Me.quavotraValue = New Bidder.QUAVOTRA
        Me.quavotraPrice = New Bidder.QUAVOTRA
        Me.quavotraQty = New Bidder.QUAVOTRA
        Me.quavotraScripSymbol = New Bidder.QUAVOTRA
        Me.gbMarketWatch.SuspendLayout()
        CType(Me.dgMarketWatch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbOrderWindow.SuspendLayout()
        Me.gbOrderBook.SuspendLayout()
        CType(Me.dgOrderBook, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CMS.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbMarketWatch
        '
        Me.gbMarketWatch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbMarketWatch.Controls.Add(Me.dgMarketWatch)
        Me.gbMarketWatch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbMarketWatch.Location = New System.Drawing.Point(2, 2)
        Me.gbMarketWatch.Name = "gbMarketWatch"
        Me.gbMarketWatch.Size = New System.Drawing.Size(971, 165)
        Me.gbMarketWatch.TabIndex = 1
        Me.gbMarketWatch.TabStop = False
        Me.gbMarketWatch.Text = "Market Watch"
        '
        'dgMarketWatch
        '
        Me.dgMarketWatch.AllowUserToAddRows = False
        Me.dgMarketWatch.AllowUserToDeleteRows = False
        Me.dgMarketWatch.AllowUserToOrderColumns = True
        Me.dgMarketWatch.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgMarketWatch.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgMarketWatch.BackgroundColor = System.Drawing.SystemColors.ControlDark
        Me.dgMarketWatch.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMarketWatch.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Exch, Me.ExchType, Me.ScripCode, Me.Symbol, Me.FullName, Me.IssueOpenDT, Me.IssueCloseDT, Me.FloorPrice, Me.TickSize, Me.MinBidQty, Me.MaxBidQty, Me.TradingLot, Me.MinValue, Me.MaxValue, Me.ISIN, Me.FaceValue, Me.OfferSize})
        Me.dgMarketWatch.Cursor = System.Windows.Forms.Cursors.Default
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMarketWatch.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgMarketWatch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMarketWatch.Location = New System.Drawing.Point(3, 16)
        Me.dgMarketWatch.MultiSelect = False
        Me.dgMarketWatch.Name = "dgMarketWatch"
        Me.dgMarketWatch.ContextMenuStrip = Me.CMS
        Me.dgMarketWatch.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgMarketWatch.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgMarketWatch.RowHeadersVisible = False
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.Black
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.White
        Me.dgMarketWatch.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgMarketWatch.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgMarketWatch.Size = New System.Drawing.Size(965, 146)
        Me.dgMarketWatch.TabIndex = 1
        '
        'Exch
        '
        Me.Exch.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Exch.HeaderText = "Exch"
        Me.Exch.Name = "Exch"
        Me.Exch.ReadOnly = True
        Me.Exch.Width = 40
        '
        'ExchType
        '
        Me.ExchType.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ExchType.HeaderText = "ExchType"
        Me.ExchType.Name = "ExchType"
        Me.ExchType.ReadOnly = True
        Me.ExchType.Width = 50
        '
        'ScripCode
        '
        Me.ScripCode.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ScripCode.HeaderText = "ScripCode"
        Me.ScripCode.Name = "ScripCode"
        Me.ScripCode.ReadOnly = True
        Me.ScripCode.Width = 60
        '
        'Symbol
        '
        Me.Symbol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Symbol.HeaderText = "Symbol"
        Me.Symbol.Name = "Symbol"
        Me.Symbol.ReadOnly = True
        Me.Symbol.Width = 80
        '
        'FullName
        '
        Me.FullName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.FullName.HeaderText = "FullName"
        Me.FullName.Name = "FullName"
        Me.FullName.ReadOnly = True
        Me.FullName.Width = 84
        '
        'IssueOpenDT
        '
        Me.IssueOpenDT.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.IssueOpenDT.HeaderText = "IssueOpenDT"
        Me.IssueOpenDT.Name = "IssueOpenDT"
        Me.IssueOpenDT.ReadOnly = True
        Me.IssueOpenDT.Width = 110
        '
        'IssueCloseDT
        '
        Me.IssueCloseDT.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.IssueCloseDT.HeaderText = "IssueCloseDT"
        Me.IssueCloseDT.Name = "IssueCloseDT"
        Me.IssueCloseDT.ReadOnly = True
        Me.IssueCloseDT.Width = 110
        '
        'FloorPrice
        '
        Me.FloorPrice.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.FloorPrice.HeaderText = "FloorPrice"
        Me.FloorPrice.Name = "FloorPrice"
        Me.FloorPrice.ReadOnly = True
        Me.FloorPrice.Width = 60
        '
        'TickSize
        '
        Me.TickSize.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.TickSize.HeaderText = "TickSize"
        Me.TickSize.Name = "TickSize"
        Me.TickSize.ReadOnly = True
        Me.TickSize.Width = 50
        '
        'MinBidQty
        '
        Me.MinBidQty.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.MinBidQty.HeaderText = "MinBidQty"
        Me.MinBidQty.Name = "MinBidQty"
        Me.MinBidQty.ReadOnly = True
        Me.MinBidQty.Width = 60
        '
        'MaxBidQty
        '
        Me.MaxBidQty.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.MaxBidQty.HeaderText = "MaxBidQty"
        Me.MaxBidQty.Name = "MaxBidQty"
        Me.MaxBidQty.ReadOnly = True
        Me.MaxBidQty.Width = 70
        '
        'TradingLot
        '
        Me.TradingLot.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.TradingLot.HeaderText = "TradingLot"
        Me.TradingLot.Name = "TradingLot"
        Me.TradingLot.ReadOnly = True
        Me.TradingLot.Width = 60
        '
        'MinValue
        '
        Me.MinValue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.MinValue.HeaderText = "MinValue"
        Me.MinValue.Name = "MinValue"
        Me.MinValue.ReadOnly = True
        Me.MinValue.Width = 50
        '
        'MaxValue
        '
        Me.MaxValue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.MaxValue.HeaderText = "MaxValue"
        Me.MaxValue.Name = "MaxValue"
        Me.MaxValue.ReadOnly = True
        '
        'ISIN
        '
        Me.ISIN.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ISIN.HeaderText = "ISIN"
        Me.ISIN.Name = "ISIN"
        Me.ISIN.ReadOnly = True
        Me.ISIN.Width = 80
        '
        'FaceValue
        '
        Me.FaceValue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.FaceValue.HeaderText = "FaceValue"
        Me.FaceValue.Name = "FaceValue"
        Me.FaceValue.ReadOnly = True
        Me.FaceValue.Width = 50
        '
        'OfferSize
        '
        Me.OfferSize.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.OfferSize.HeaderText = "OfferSize"
        Me.OfferSize.Name = "OfferSize"
        Me.OfferSize.ReadOnly = True
        Me.OfferSize.Width = 70
        '
        'gbOrderWindow
        '
        Me.gbOrderWindow.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbOrderWindow.BackColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(253, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.gbOrderWindow.Controls.Add(Me.Label8)
        Me.gbOrderWindow.Controls.Add(Me.cmbCategory)
        Me.gbOrderWindow.Controls.Add(Me.quavotraClientCode)
        Me.gbOrderWindow.Controls.Add(Me.quavotraValue)
        Me.gbOrderWindow.Controls.Add(Me.quavotraPrice)
        Me.gbOrderWindow.Controls.Add(Me.quavotraQty)
        Me.gbOrderWindow.Controls.Add(Me.quavotraScripSymbol)
        Me.gbOrderWindow.Controls.Add(Me.btnClose)
        Me.gbOrderWindow.Controls.Add(Me.label7)
        Me.gbOrderWindow.Controls.Add(Me.label6)
        Me.gbOrderWindow.Controls.Add(Me.cmbExchange)
        Me.gbOrderWindow.Controls.Add(Me.lblMargin)
        Me.gbOrderWindow.Controls.Add(Me.label4)
        Me.gbOrderWindow.Controls.Add(Me.label3)
        Me.gbOrderWindow.Controls.Add(Me.label2)
        Me.gbOrderWindow.Controls.Add(Me.btnSubmitOrder)
        Me.gbOrderWindow.Controls.Add(Me.lblClientCode)
        Me.gbOrderWindow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbOrderWindow.Location = New System.Drawing.Point(2, 168)
        Me.gbOrderWindow.Name = "gbOrderWindow"
        Me.gbOrderWindow.Size = New System.Drawing.Size(971, 82)
        Me.gbOrderWindow.TabIndex = 2
        Me.gbOrderWindow.TabStop = False
        Me.gbOrderWindow.Text = "Bid Entry"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(252, 38)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "Category"
        '
        'cmbCategory
        '
        Me.cmbCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCategory.FormattingEnabled = True
        Me.cmbCategory.Location = New System.Drawing.Point(253, 54)
        Me.cmbCategory.Name = "cmbCategory"
        Me.cmbCategory.Size = New System.Drawing.Size(60, 21)
        Me.cmbCategory.TabIndex = 7
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.White
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Location = New System.Drawing.Point(872, 45)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 15
        Me.btnClose.Text = "Cl&ose"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'label7
        '
        Me.label7.AutoSize = True
        Me.label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label7.Location = New System.Drawing.Point(526, 39)
        Me.label7.Name = "label7"
        Me.label7.Size = New System.Drawing.Size(34, 13)
        Me.label7.TabIndex = 12
        Me.label7.Text = "Value"
        '
        'label6
        '
        Me.label6.AutoSize = True
        Me.label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label6.Location = New System.Drawing.Point(9, 39)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(55, 13)
        Me.label6.TabIndex = 2
        Me.label6.Text = "Exchange"
        '
        'cmbExchange
        '
        Me.cmbExchange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExchange.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbExchange.FormattingEnabled = True
        Me.cmbExchange.Items.AddRange(New Object() {"BSE", "NSE"})
        Me.cmbExchange.Location = New System.Drawing.Point(12, 55)
        Me.cmbExchange.Name = "cmbExchange"
        Me.cmbExchange.Size = New System.Drawing.Size(60, 21)
        Me.cmbExchange.TabIndex = 3
        '
        'lblMargin
        '
        Me.lblMargin.AutoSize = True
        Me.lblMargin.Location = New System.Drawing.Point(631, 57)
        Me.lblMargin.Name = "lblMargin"
        Me.lblMargin.Size = New System.Drawing.Size(153, 13)
        Me.lblMargin.TabIndex = 9
        Me.lblMargin.Text = "100% UPFRONT MARGIN"
        '
        'label4
        '
        Me.label4.AutoSize = True
        Me.label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label4.Location = New System.Drawing.Point(430, 39)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(31, 13)
        Me.label4.TabIndex = 10
        Me.label4.Text = "Price"
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label3.Location = New System.Drawing.Point(326, 39)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(46, 13)
        Me.label3.TabIndex = 8
        Me.label3.Text = "Quantity"
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label2.Location = New System.Drawing.Point(78, 39)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(65, 13)
        Me.label2.TabIndex = 4
        Me.label2.Text = "OFS Symbol"
        '
        'btnSubmitOrder
        '
        Me.btnSubmitOrder.BackColor = System.Drawing.Color.White
        Me.btnSubmitOrder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSubmitOrder.Location = New System.Drawing.Point(872, 16)
        Me.btnSubmitOrder.Name = "btnSubmitOrder"
        Me.btnSubmitOrder.Size = New System.Drawing.Size(75, 23)
        Me.btnSubmitOrder.TabIndex = 14
        Me.btnSubmitOrder.Text = "&Place"
        Me.btnSubmitOrder.UseVisualStyleBackColor = False
        '
        'lblClientCode
        '
        Me.lblClientCode.AutoSize = True
        Me.lblClientCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClientCode.Location = New System.Drawing.Point(11, 19)
        Me.lblClientCode.Name = "lblClientCode"
        Me.lblClientCode.Size = New System.Drawing.Size(61, 13)
        Me.lblClientCode.TabIndex = 0
        Me.lblClientCode.Text = "Client Code"
        '
        'gbOrderBook
        '
        Me.gbOrderBook.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbOrderBook.Controls.Add(Me.dgOrderBook)
        Me.gbOrderBook.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbOrderBook.Location = New System.Drawing.Point(2, 248)
        Me.gbOrderBook.Name = "gbOrderBook"
        Me.gbOrderBook.Size = New System.Drawing.Size(971, 148)
        Me.gbOrderBook.TabIndex = 3
        Me.gbOrderBook.TabStop = False
        Me.gbOrderBook.Text = "Order Book"
        '
        'dgOrderBook
        '
        Me.dgOrderBook.AllowUserToAddRows = False
        Me.dgOrderBook.AllowUserToDeleteRows = False
        Me.dgOrderBook.AllowUserToOrderColumns = True
        Me.dgOrderBook.AllowUserToResizeRows = False
        Me.dgOrderBook.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgOrderBook.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ClientCode, Me.OrderRequesterCode, Me.BrokerOrderID, Me.RequestType, Me.Exchg, Me.ExchgType, Me.Scrip_Code, Me.Scrip_Name, Me.Margin, Me.Category, Me.CutOff, Me.Qty, Me.Rate, Me.ExchOrderID, Me.ExchOrderTime, Me.Status, Me.UniqueID})
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgOrderBook.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgOrderBook.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgOrderBook.Location = New System.Drawing.Point(3, 16)
        Me.dgOrderBook.MultiSelect = False
        Me.dgOrderBook.Name = "dgOrderBook"
        Me.dgOrderBook.ReadOnly = True
        Me.dgOrderBook.RowHeadersVisible = False
        Me.dgOrderBook.Size = New System.Drawing.Size(965, 129)
        Me.dgOrderBook.TabIndex = 0
        '
        'ClientCode
        '
        Me.ClientCode.HeaderText = "ClientCode"
        Me.ClientCode.MaxInputLength = 20
        Me.ClientCode.Name = "ClientCode"
        Me.ClientCode.ReadOnly = True
        Me.ClientCode.Width = 80
        '
        'OrderRequesterCode
        '
        Me.OrderRequesterCode.HeaderText = "OrderRequesterCode"
        Me.OrderRequesterCode.MaxInputLength = 50
        Me.OrderRequesterCode.Name = "OrderRequesterCode"
        Me.OrderRequesterCode.ReadOnly = True
        '
        'BrokerOrderID
        '
        Me.BrokerOrderID.HeaderText = "BrokerOrderID"
        Me.BrokerOrderID.Name = "BrokerOrderID"
        Me.BrokerOrderID.ReadOnly = True
        Me.BrokerOrderID.Width = 80
        '
        'RequestType
        '
        Me.RequestType.HeaderText = "RequestType"
        Me.RequestType.Name = "RequestType"
        Me.RequestType.ReadOnly = True
        Me.RequestType.Visible = False
        Me.RequestType.Width = 20
        '
        'Exchg
        '
        Me.Exchg.HeaderText = "Exch"
        Me.Exchg.Name = "Exchg"
        Me.Exchg.ReadOnly = True
        Me.Exchg.Width = 20
        '
        'ExchgType
        '
        Me.ExchgType.HeaderText = "ExchType"
        Me.ExchgType.Name = "ExchgType"
        Me.ExchgType.ReadOnly = True
        Me.ExchgType.Width = 20
        '
        'Scrip_Code
        '
        Me.Scrip_Code.HeaderText = "ScripCode"
        Me.Scrip_Code.Name = "Scrip_Code"
        Me.Scrip_Code.ReadOnly = True
        Me.Scrip_Code.Width = 60
        '
        'Scrip_Name
        '
        Me.Scrip_Name.HeaderText = "ScripName"
        Me.Scrip_Name.Name = "Scrip_Name"
        Me.Scrip_Name.ReadOnly = True
        '
        'Margin
        '
        Me.Margin.HeaderText = "Margin"
        Me.Margin.Name = "Margin"
        Me.Margin.ReadOnly = True
        Me.Margin.Width = 30
        '
        'Category
        '
        Me.Category.HeaderText = "Category"
        Me.Category.Name = "Category"
        Me.Category.ReadOnly = True
        Me.Category.Width = 30
        '
        'CutOff
        '
        Me.CutOff.HeaderText = "CutOff"
        Me.CutOff.Name = "CutOff"
        Me.CutOff.ReadOnly = True
        Me.CutOff.Width = 20
        '
        'Qty
        '
        Me.Qty.HeaderText = "Qty"
        Me.Qty.Name = "Qty"
        Me.Qty.ReadOnly = True
        Me.Qty.Width = 60
        '
        'Rate
        '
        Me.Rate.HeaderText = "Rate"
        Me.Rate.Name = "Rate"
        Me.Rate.ReadOnly = True
        Me.Rate.Width = 50
        '
        'ExchOrderID
        '
        Me.ExchOrderID.HeaderText = "ExchOrderID"
        Me.ExchOrderID.Name = "ExchOrderID"
        Me.ExchOrderID.ReadOnly = True
        '
        'ExchOrderTime
        '
        Me.ExchOrderTime.HeaderText = "ExchOrderTime"
        Me.ExchOrderTime.Name = "ExchOrderTime"
        Me.ExchOrderTime.ReadOnly = True
        '
        'Status
        '
        Me.Status.HeaderText = "Status"
        Me.Status.Name = "Status"
        Me.Status.ReadOnly = True
        Me.Status.Width = 60
        '
        'UniqueID
        '
        Me.UniqueID.HeaderText = "UniqueID"
        Me.UniqueID.Name = "UniqueID"
        Me.UniqueID.ReadOnly = True
        Me.UniqueID.Visible = False
        '
        'lblOrderCount
        '
        Me.lblOrderCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblOrderCount.AutoSize = True
        Me.lblOrderCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrderCount.Location = New System.Drawing.Point(2, 404)
        Me.lblOrderCount.Name = "lblOrderCount"
        Me.lblOrderCount.Size = New System.Drawing.Size(81, 13)
        Me.lblOrderCount.TabIndex = 9
        Me.lblOrderCount.Text = "Total Orders:"
        '
        'btnRefresh
        '
        Me.btnRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRefresh.BackColor = System.Drawing.Color.White
        Me.btnRefresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRefresh.Location = New System.Drawing.Point(711, 404)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(75, 23)
        Me.btnRefresh.TabIndex = 10
        Me.btnRefresh.Text = "&Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = False
        '
        'lblClientBook
        '
        Me.lblClientBook.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblClientBook.AutoSize = True
        Me.lblClientBook.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClientBook.Location = New System.Drawing.Point(536, 407)
        Me.lblClientBook.Name = "lblClientBook"
        Me.lblClientBook.Size = New System.Drawing.Size(61, 13)
        Me.lblClientBook.TabIndex = 11
        Me.lblClientBook.Text = "Client Code"
        '
        'CMS
        '
        Me.CMS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Buy, Me.ToolStripSeparator2})
        Me.CMS.Name = "CMS"
        Me.CMS.Size = New System.Drawing.Size(114, 32)
        '
        'mnu_Buy
        '
        Me.mnu_Buy.Name = "mnu_Buy"
        Me.mnu_Buy.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.mnu_Buy.Size = New System.Drawing.Size(113, 22)
        Me.mnu_Buy.Text = "Buy"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(110, 6)
        '
        'btnModify
        '
        Me.btnModify.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnModify.BackColor = System.Drawing.Color.White
        Me.btnModify.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnModify.Location = New System.Drawing.Point(793, 404)
        Me.btnModify.Name = "btnModify"
        Me.btnModify.Size = New System.Drawing.Size(75, 23)
        Me.btnModify.TabIndex = 13
        Me.btnModify.Text = "&Modify"
        Me.btnModify.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.White
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(874, 403)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 14
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'quavotraClientBook
        '
        Me.quavotraClientBook.AllowNegative = False
        Me.quavotraClientBook.AllowSpaces = False
        Me.quavotraClientBook.AllowSplChars = False
        Me.quavotraClientBook.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.quavotraClientBook.CaseType = Bidder.QUAVOTRA.eCase.Mixed
        Me.quavotraClientBook.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.quavotraClientBook.DataType = Bidder.QUAVOTRA.MyStringType.AlphaNumeric
        Me.quavotraClientBook.DecimalPlaces = 0
        Me.quavotraClientBook.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.quavotraClientBook.Location = New System.Drawing.Point(603, 406)
        Me.quavotraClientBook.MaxLength = 15
        Me.quavotraClientBook.Name = "quavotraClientBook"
        Me.quavotraClientBook.Required = False
        Me.quavotraClientBook.Size = New System.Drawing.Size(100, 20)
        Me.quavotraClientBook.TabIndex = 12
        Me.quavotraClientBook.TabOnReturnKey = True
        '
        'quavotraClientCode
        '
        Me.quavotraClientCode.AllowNegative = False
        Me.quavotraClientCode.AllowSpaces = False
        Me.quavotraClientCode.AllowSplChars = False
        Me.quavotraClientCode.CaseType = Bidder.QUAVOTRA.eCase.Mixed
        Me.quavotraClientCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.quavotraClientCode.DataType = Bidder.QUAVOTRA.MyStringType.AlphaNumeric
        Me.quavotraClientCode.DecimalPlaces = 0
        Me.quavotraClientCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.quavotraClientCode.Location = New System.Drawing.Point(78, 16)
        Me.quavotraClientCode.MaxLength = 15
        Me.quavotraClientCode.Name = "quavotraClientCode"
        Me.quavotraClientCode.Required = False
        Me.quavotraClientCode.Size = New System.Drawing.Size(100, 20)
        Me.quavotraClientCode.TabIndex = 1
        Me.quavotraClientCode.TabOnReturnKey = True
        '
        'quavotraValue
        '
        Me.quavotraValue.AllowNegative = False
        Me.quavotraValue.AllowSpaces = False
        Me.quavotraValue.AllowSplChars = False
        Me.quavotraValue.CaseType = Bidder.QUAVOTRA.eCase.Mixed
        Me.quavotraValue.DataType = Bidder.QUAVOTRA.MyStringType.Numeric
        Me.quavotraValue.DecimalPlaces = 2
        Me.quavotraValue.Enabled = False
        Me.quavotraValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.quavotraValue.Location = New System.Drawing.Point(526, 55)
        Me.quavotraValue.Name = "quavotraValue"
        Me.quavotraValue.Required = False
        Me.quavotraValue.Size = New System.Drawing.Size(91, 20)
        Me.quavotraValue.TabIndex = 13
        Me.quavotraValue.TabOnReturnKey = True
        Me.quavotraValue.Text = "0.00"
        Me.quavotraValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'quavotraPrice
        '
        Me.quavotraPrice.AllowNegative = False
        Me.quavotraPrice.AllowSpaces = False
        Me.quavotraPrice.AllowSplChars = False
        Me.quavotraPrice.CaseType = Bidder.QUAVOTRA.eCase.Mixed
        Me.quavotraPrice.DataType = Bidder.QUAVOTRA.MyStringType.Numeric
        Me.quavotraPrice.DecimalPlaces = 2
        Me.quavotraPrice.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.quavotraPrice.Location = New System.Drawing.Point(430, 55)
        Me.quavotraPrice.MaxLength = 10
        Me.quavotraPrice.Name = "quavotraPrice"
        Me.quavotraPrice.Required = False
        Me.quavotraPrice.Size = New System.Drawing.Size(91, 20)
        Me.quavotraPrice.TabIndex = 11
        Me.quavotraPrice.TabOnReturnKey = True
        Me.quavotraPrice.Text = "0.00"
        Me.quavotraPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'quavotraQty
        '
        Me.quavotraQty.AllowNegative = False
        Me.quavotraQty.AllowSpaces = False
        Me.quavotraQty.AllowSplChars = False
        Me.quavotraQty.CaseType = Bidder.QUAVOTRA.eCase.Mixed
        Me.quavotraQty.DataType = Bidder.QUAVOTRA.MyStringType.Numeric
        Me.quavotraQty.DecimalPlaces = 0
        Me.quavotraQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.quavotraQty.Location = New System.Drawing.Point(326, 55)
        Me.quavotraQty.MaxLength = 10
        Me.quavotraQty.Name = "quavotraQty"
        Me.quavotraQty.Required = False
        Me.quavotraQty.Size = New System.Drawing.Size(98, 20)
        Me.quavotraQty.TabIndex = 9
        Me.quavotraQty.TabOnReturnKey = True
        Me.quavotraQty.Text = "0"
        Me.quavotraQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'quavotraScripSymbol
        '
        Me.quavotraScripSymbol.AllowNegative = False
        Me.quavotraScripSymbol.AllowSpaces = False
        Me.quavotraScripSymbol.AllowSplChars = False
        Me.quavotraScripSymbol.CaseType = Bidder.QUAVOTRA.eCase.Mixed
        Me.quavotraScripSymbol.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.quavotraScripSymbol.DataType = Bidder.QUAVOTRA.MyStringType.AlphaNumeric
        Me.quavotraScripSymbol.DecimalPlaces = 0
        Me.quavotraScripSymbol.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.quavotraScripSymbol.Location = New System.Drawing.Point(78, 55)
        Me.quavotraScripSymbol.MaxLength = 25
        Me.quavotraScripSymbol.Name = "quavotraScripSymbol"
        Me.quavotraScripSymbol.Required = False
        Me.quavotraScripSymbol.Size = New System.Drawing.Size(169, 20)
        Me.quavotraScripSymbol.TabIndex = 5
        Me.quavotraScripSymbol.TabOnReturnKey = True
        '
        'frmDashBoard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(976, 434)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnModify)
        Me.Controls.Add(Me.quavotraClientBook)
        Me.Controls.Add(Me.lblOrderCount)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.lblClientBook)
        Me.Controls.Add(Me.gbOrderBook)
        Me.Controls.Add(Me.gbOrderWindow)
        Me.Controls.Add(Me.gbMarketWatch)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmDashBoard"
        Me.Text = "Offer For Sale"
        Me.gbMarketWatch.ResumeLayout(False)
        CType(Me.dgMarketWatch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbOrderWindow.ResumeLayout(False)
        Me.gbOrderWindow.PerformLayout()
        Me.gbOrderBook.ResumeLayout(False)
        CType(Me.dgOrderBook, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CMS.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents gbMarketWatch As System.Windows.Forms.GroupBox
    Private WithEvents gbOrderWindow As System.Windows.Forms.GroupBox
    Private WithEvents btnClose As System.Windows.Forms.Button
    Private WithEvents label7 As System.Windows.Forms.Label
    Private WithEvents label6 As System.Windows.Forms.Label
    Private WithEvents cmbExchange As System.Windows.Forms.ComboBox
    Private WithEvents lblMargin As System.Windows.Forms.Label
    Private WithEvents label4 As System.Windows.Forms.Label
    Private WithEvents label3 As System.Windows.Forms.Label
    Private WithEvents label2 As System.Windows.Forms.Label
    Private WithEvents btnSubmitOrder As System.Windows.Forms.Button
    Private WithEvents lblClientCode As System.Windows.Forms.Label
    Private WithEvents gbOrderBook As System.Windows.Forms.GroupBox
    Private WithEvents dgOrderBook As System.Windows.Forms.DataGridView
    Private WithEvents lblOrderCount As System.Windows.Forms.Label
    Private WithEvents quavotraValue As Bidder.QUAVOTRA
    Private WithEvents quavotraQty As Bidder.QUAVOTRA
    Private WithEvents quavotraScripSymbol As Bidder.QUAVOTRA
    Private WithEvents quavotraClientCode As Bidder.QUAVOTRA
    Private WithEvents Label8 As System.Windows.Forms.Label
    Private WithEvents cmbCategory As System.Windows.Forms.ComboBox
    Private WithEvents dgMarketWatch As System.Windows.Forms.DataGridView
    Friend WithEvents Exch As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ExchType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ScripCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Symbol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FullName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IssueOpenDT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IssueCloseDT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FloorPrice As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TickSize As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MinBidQty As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MaxBidQty As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TradingLot As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MinValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MaxValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ISIN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FaceValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OfferSize As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents quavotraPrice As Bidder.QUAVOTRA
    Private WithEvents quavotraClientBook As Bidder.QUAVOTRA
    Private WithEvents lblClientBook As System.Windows.Forms.Label
    Friend WithEvents CMS As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnu_Buy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents btnModify As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents ClientCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OrderRequesterCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BrokerOrderID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RequestType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Exchg As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ExchgType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Scrip_Code As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Scrip_Name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Margin As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Category As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CutOff As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Qty As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Rate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ExchOrderID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ExchOrderTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Status As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UniqueID As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
