Partial Class ScripAdd
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Label1 = New System.Windows.Forms.Label
        CmbExch = New System.Windows.Forms.ComboBox
        TxtScripNameCash = New System.Windows.Forms.TextBox
        CmbSeries = New System.Windows.Forms.ComboBox
        TxtScripCode = New System.Windows.Forms.TextBox
        CmbStrikeRate = New System.Windows.Forms.ComboBox
        CmbOptionType = New System.Windows.Forms.ComboBox
        TxtDerivScripName = New System.Windows.Forms.TextBox
        CmdAdd = New System.Windows.Forms.Button
        LblMsg = New System.Windows.Forms.Label
        TxtMFScripNameNse = New System.Windows.Forms.TextBox
        TxtScripNameComm = New System.Windows.Forms.TextBox
        TxtScripNameNSEL = New System.Windows.Forms.TextBox
        TxtScriNameCurr = New System.Windows.Forms.TextBox
        TxtMfScripnameBse = New System.Windows.Forms.TextBox
        TxtScripNameBse = New System.Windows.Forms.TextBox
        CmbExpiry = New System.Windows.Forms.ComboBox
        TxtScripNameNcdex = New System.Windows.Forms.TextBox
        TxtScripNameMcxSx = New System.Windows.Forms.TextBox
        txtBSEDeriv = New System.Windows.Forms.TextBox
        ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        MenuStripMktTool = New System.Windows.Forms.MenuStrip
        MarketToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        FnoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        NewsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        LiveTVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        MarketStatisticsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        cmbExchType = New System.Windows.Forms.ComboBox
        txtScripNameBseCurr = New System.Windows.Forms.TextBox
        cmbContractType = New System.Windows.Forms.ComboBox
        txtFOSpreadScripName = New System.Windows.Forms.TextBox
        MenuStripMktTool.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Label1.AutoSize = True
        Label1.BackColor = System.Drawing.Color.Transparent
        Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label1.Location = New System.Drawing.Point(3, 7)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(75, 14)
        Label1.TabIndex = 0
        Label1.Text = "A&dd Scrip >>"
        '
        'CmbExch
        '
        CmbExch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        CmbExch.FlatStyle = System.Windows.Forms.FlatStyle.System
        CmbExch.FormattingEnabled = True
        CmbExch.Location = New System.Drawing.Point(74, 3)
        CmbExch.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        CmbExch.Name = "CmbExch"
        CmbExch.Size = New System.Drawing.Size(67, 21)
        CmbExch.TabIndex = 1
        '
        'TxtScripNameCash
        '
        TxtScripNameCash.AcceptsReturn = True
        TxtScripNameCash.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        TxtScripNameCash.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtScripNameCash.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        TxtScripNameCash.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.75!)
        TxtScripNameCash.Location = New System.Drawing.Point(325, 3)
        TxtScripNameCash.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        TxtScripNameCash.Name = "TxtScripNameCash"
        TxtScripNameCash.Size = New System.Drawing.Size(204, 21)
        TxtScripNameCash.TabIndex = 6
        '
        'CmbSeries
        '
        CmbSeries.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        CmbSeries.FlatStyle = System.Windows.Forms.FlatStyle.System
        CmbSeries.FormattingEnabled = True
        CmbSeries.Location = New System.Drawing.Point(356, 3)
        CmbSeries.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        CmbSeries.Name = "CmbSeries"
        CmbSeries.Size = New System.Drawing.Size(42, 21)
        CmbSeries.TabIndex = 17
        '
        'TxtScripCode
        '
        TxtScripCode.AcceptsReturn = True
        TxtScripCode.Enabled = False
        TxtScripCode.Location = New System.Drawing.Point(404, 3)
        TxtScripCode.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        TxtScripCode.Name = "TxtScripCode"
        TxtScripCode.Size = New System.Drawing.Size(49, 20)
        TxtScripCode.TabIndex = 18
        TxtScripCode.Visible = False
        '
        'CmbStrikeRate
        '
        CmbStrikeRate.FlatStyle = System.Windows.Forms.FlatStyle.System
        CmbStrikeRate.FormattingEnabled = True
        CmbStrikeRate.Location = New System.Drawing.Point(651, 3)
        CmbStrikeRate.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        CmbStrikeRate.MaxLength = 12
        CmbStrikeRate.Name = "CmbStrikeRate"
        CmbStrikeRate.Size = New System.Drawing.Size(56, 21)
        CmbStrikeRate.TabIndex = 21
        '
        'CmbOptionType
        '
        CmbOptionType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        CmbOptionType.FlatStyle = System.Windows.Forms.FlatStyle.System
        CmbOptionType.FormattingEnabled = True
        CmbOptionType.Location = New System.Drawing.Point(714, 3)
        CmbOptionType.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        CmbOptionType.Name = "CmbOptionType"
        CmbOptionType.Size = New System.Drawing.Size(41, 21)
        CmbOptionType.TabIndex = 19
        '
        'TxtDerivScripName
        '
        TxtDerivScripName.AcceptsReturn = True
        TxtDerivScripName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtDerivScripName.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        TxtDerivScripName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.75!)
        TxtDerivScripName.Location = New System.Drawing.Point(333, 3)
        TxtDerivScripName.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        TxtDerivScripName.Name = "TxtDerivScripName"
        TxtDerivScripName.Size = New System.Drawing.Size(97, 21)
        TxtDerivScripName.TabIndex = 7
        '
        'CmdAdd
        '
        CmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        CmdAdd.Location = New System.Drawing.Point(761, 3)
        CmdAdd.Name = "CmdAdd"
        CmdAdd.Size = New System.Drawing.Size(36, 21)
        CmdAdd.TabIndex = 22
        CmdAdd.Text = "Add"
        CmdAdd.UseVisualStyleBackColor = True
        '
        'LblMsg
        '
        LblMsg.AutoSize = True
        LblMsg.BackColor = System.Drawing.Color.Transparent
        LblMsg.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        LblMsg.Location = New System.Drawing.Point(803, 6)
        LblMsg.Name = "LblMsg"
        LblMsg.Size = New System.Drawing.Size(0, 13)
        LblMsg.TabIndex = 23
        '
        'TxtMFScripNameNse
        '
        TxtMFScripNameNse.AcceptsReturn = True
        TxtMFScripNameNse.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtMFScripNameNse.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        TxtMFScripNameNse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.75!)
        TxtMFScripNameNse.Location = New System.Drawing.Point(289, 3)
        TxtMFScripNameNse.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        TxtMFScripNameNse.Name = "TxtMFScripNameNse"
        TxtMFScripNameNse.Size = New System.Drawing.Size(240, 21)
        TxtMFScripNameNse.TabIndex = 5
        '
        'TxtScripNameComm
        '
        TxtScripNameComm.AcceptsReturn = True
        TxtScripNameComm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtScripNameComm.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        TxtScripNameComm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.75!)
        TxtScripNameComm.Location = New System.Drawing.Point(325, 3)
        TxtScripNameComm.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        TxtScripNameComm.Name = "TxtScripNameComm"
        TxtScripNameComm.Size = New System.Drawing.Size(97, 21)
        TxtScripNameComm.TabIndex = 9
        '
        'TxtScripNameNSEL
        '
        TxtScripNameNSEL.AcceptsReturn = True
        TxtScripNameNSEL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtScripNameNSEL.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        TxtScripNameNSEL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.75!)
        TxtScripNameNSEL.Location = New System.Drawing.Point(325, 3)
        TxtScripNameNSEL.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        TxtScripNameNSEL.Name = "TxtScripNameNSEL"
        TxtScripNameNSEL.Size = New System.Drawing.Size(97, 21)
        TxtScripNameNSEL.TabIndex = 8
        '
        'TxtScriNameCurr
        '
        TxtScriNameCurr.AcceptsReturn = True
        TxtScriNameCurr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtScriNameCurr.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        TxtScriNameCurr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.75!)
        TxtScriNameCurr.Location = New System.Drawing.Point(333, 3)
        TxtScriNameCurr.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        TxtScriNameCurr.Name = "TxtScriNameCurr"
        TxtScriNameCurr.Size = New System.Drawing.Size(97, 21)
        TxtScriNameCurr.TabIndex = 10
        '
        'TxtMfScripnameBse
        '
        TxtMfScripnameBse.AcceptsReturn = True
        TxtMfScripnameBse.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtMfScripnameBse.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        TxtMfScripnameBse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.75!)
        TxtMfScripnameBse.Location = New System.Drawing.Point(289, 3)
        TxtMfScripnameBse.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        TxtMfScripnameBse.Name = "TxtMfScripnameBse"
        TxtMfScripnameBse.Size = New System.Drawing.Size(240, 21)
        TxtMfScripnameBse.TabIndex = 4
        '
        'TxtScripNameBse
        '
        TxtScripNameBse.AcceptsReturn = True
        TxtScripNameBse.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtScripNameBse.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        TxtScripNameBse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.75!)
        TxtScripNameBse.Location = New System.Drawing.Point(333, 3)
        TxtScripNameBse.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        TxtScripNameBse.Name = "TxtScripNameBse"
        TxtScripNameBse.Size = New System.Drawing.Size(204, 21)
        TxtScripNameBse.TabIndex = 11
        '
        'CmbExpiry
        '
        CmbExpiry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        CmbExpiry.FlatStyle = System.Windows.Forms.FlatStyle.System
        CmbExpiry.FormattingEnabled = True
        CmbExpiry.Location = New System.Drawing.Point(535, 3)
        CmbExpiry.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        CmbExpiry.Name = "CmbExpiry"
        CmbExpiry.Size = New System.Drawing.Size(87, 21)
        CmbExpiry.TabIndex = 20
        '
        'TxtScripNameNcdex
        '
        TxtScripNameNcdex.AcceptsReturn = True
        TxtScripNameNcdex.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtScripNameNcdex.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        TxtScripNameNcdex.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.75!)
        TxtScripNameNcdex.Location = New System.Drawing.Point(325, 3)
        TxtScripNameNcdex.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        TxtScripNameNcdex.Name = "TxtScripNameNcdex"
        TxtScripNameNcdex.Size = New System.Drawing.Size(97, 21)
        TxtScripNameNcdex.TabIndex = 12
        TxtScripNameNcdex.Visible = False
        '
        'TxtScripNameMcxSx
        '
        TxtScripNameMcxSx.AcceptsReturn = True
        TxtScripNameMcxSx.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtScripNameMcxSx.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        TxtScripNameMcxSx.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.75!)
        TxtScripNameMcxSx.Location = New System.Drawing.Point(342, 3)
        TxtScripNameMcxSx.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        TxtScripNameMcxSx.Name = "TxtScripNameMcxSx"
        TxtScripNameMcxSx.Size = New System.Drawing.Size(97, 21)
        TxtScripNameMcxSx.TabIndex = 13
        TxtScripNameMcxSx.Visible = False
        '
        'txtBSEDeriv
        '
        txtBSEDeriv.AcceptsTab = True
        txtBSEDeriv.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        txtBSEDeriv.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        txtBSEDeriv.Location = New System.Drawing.Point(356, 3)
        txtBSEDeriv.Name = "txtBSEDeriv"
        txtBSEDeriv.Size = New System.Drawing.Size(110, 20)
        txtBSEDeriv.TabIndex = 14
        txtBSEDeriv.Visible = False
        '
        'ToolTip1
        '
        ToolTip1.AutoPopDelay = 5000
        ToolTip1.InitialDelay = 500
        ToolTip1.ReshowDelay = 100
        '
        'MenuStripMktTool
        '
        MenuStripMktTool.BackColor = System.Drawing.Color.Transparent
        MenuStripMktTool.Dock = System.Windows.Forms.DockStyle.Right
        MenuStripMktTool.Items.AddRange(New System.Windows.Forms.ToolStripItem() {MarketToolsToolStripMenuItem})
        MenuStripMktTool.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        MenuStripMktTool.Location = New System.Drawing.Point(819, 0)
        MenuStripMktTool.Name = "MenuStripMktTool"
        MenuStripMktTool.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        MenuStripMktTool.Size = New System.Drawing.Size(202, 28)
        MenuStripMktTool.TabIndex = 24
        '
        'MarketToolsToolStripMenuItem
        '
        MarketToolsToolStripMenuItem.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        MarketToolsToolStripMenuItem.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        MarketToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {FnoToolStripMenuItem, ToolStripSeparator1, NewsToolStripMenuItem, ToolStripSeparator2, LiveTVToolStripMenuItem, ToolStripSeparator3, MarketStatisticsToolStripMenuItem})
        MarketToolsToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        MarketToolsToolStripMenuItem.Image = My.Resources.Resources.marketTool
        MarketToolsToolStripMenuItem.MergeAction = System.Windows.Forms.MergeAction.Insert
        MarketToolsToolStripMenuItem.Name = "MarketToolsToolStripMenuItem"
        MarketToolsToolStripMenuItem.ShowShortcutKeys = False
        MarketToolsToolStripMenuItem.Size = New System.Drawing.Size(109, 24)
        MarketToolsToolStripMenuItem.Text = "Market Tools"
        MarketToolsToolStripMenuItem.Visible = False
        '
        'FnoToolStripMenuItem
        '
        FnoToolStripMenuItem.AutoSize = False
        FnoToolStripMenuItem.BackColor = System.Drawing.Color.Transparent
        FnoToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        FnoToolStripMenuItem.Image = My.Resources.Resources.fno
        FnoToolStripMenuItem.Name = "FnoToolStripMenuItem"
        FnoToolStripMenuItem.Overflow = System.Windows.Forms.ToolStripItemOverflow.AsNeeded
        FnoToolStripMenuItem.ShowShortcutKeys = False
        FnoToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        FnoToolStripMenuItem.Text = "FNO Analytics"
        '
        'ToolStripSeparator1
        '
        ToolStripSeparator1.Name = "ToolStripSeparator1"
        ToolStripSeparator1.Size = New System.Drawing.Size(150, 6)
        '
        'NewsToolStripMenuItem
        '
        NewsToolStripMenuItem.AutoSize = False
        NewsToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        NewsToolStripMenuItem.Image = My.Resources.Resources.news
        NewsToolStripMenuItem.Name = "NewsToolStripMenuItem"
        NewsToolStripMenuItem.Overflow = System.Windows.Forms.ToolStripItemOverflow.AsNeeded
        NewsToolStripMenuItem.ShowShortcutKeys = False
        NewsToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        NewsToolStripMenuItem.Text = "News Analytics"
        '
        'ToolStripSeparator2
        '
        ToolStripSeparator2.Name = "ToolStripSeparator2"
        ToolStripSeparator2.Size = New System.Drawing.Size(150, 6)
        '
        'LiveTVToolStripMenuItem
        '
        LiveTVToolStripMenuItem.AutoSize = False
        LiveTVToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LiveTVToolStripMenuItem.Image = My.Resources.Resources.liveTv
        LiveTVToolStripMenuItem.Name = "LiveTVToolStripMenuItem"
        LiveTVToolStripMenuItem.Overflow = System.Windows.Forms.ToolStripItemOverflow.AsNeeded
        LiveTVToolStripMenuItem.ShowShortcutKeys = False
        LiveTVToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        LiveTVToolStripMenuItem.Text = "Live TV"
        '
        'ToolStripSeparator3
        '
        ToolStripSeparator3.Name = "ToolStripSeparator3"
        ToolStripSeparator3.Size = New System.Drawing.Size(150, 6)
        '
        'MarketStatisticsToolStripMenuItem
        '
        MarketStatisticsToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        MarketStatisticsToolStripMenuItem.Image = My.Resources.Resources.marketStatistics
        MarketStatisticsToolStripMenuItem.Name = "MarketStatisticsToolStripMenuItem"
        MarketStatisticsToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        MarketStatisticsToolStripMenuItem.Text = "Market Statistics"
        '
        'cmbExchType
        '
        cmbExchType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmbExchType.FormattingEnabled = True
        cmbExchType.Location = New System.Drawing.Point(147, 3)
        cmbExchType.Name = "cmbExchType"
        cmbExchType.Size = New System.Drawing.Size(75, 21)
        cmbExchType.TabIndex = 2
        '
        'txtScripNameBseCurr
        '
        txtScripNameBseCurr.AcceptsTab = True
        txtScripNameBseCurr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        txtScripNameBseCurr.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        txtScripNameBseCurr.Location = New System.Drawing.Point(356, 4)
        txtScripNameBseCurr.Name = "txtScripNameBseCurr"
        txtScripNameBseCurr.Size = New System.Drawing.Size(110, 20)
        txtScripNameBseCurr.TabIndex = 15
        txtScripNameBseCurr.Visible = False
        '
        'cmbContractType
        '
        cmbContractType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmbContractType.FormattingEnabled = True
        cmbContractType.Items.AddRange(New Object() {"Normal", "Spread"})
        cmbContractType.Location = New System.Drawing.Point(225, 3)
        cmbContractType.Name = "cmbContractType"
        cmbContractType.Size = New System.Drawing.Size(74, 21)
        cmbContractType.TabIndex = 3
        cmbContractType.Visible = False
        '
        'txtFOSpreadScripName
        '
        txtFOSpreadScripName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        txtFOSpreadScripName.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        txtFOSpreadScripName.Location = New System.Drawing.Point(366, 3)
        txtFOSpreadScripName.Name = "txtFOSpreadScripName"
        txtFOSpreadScripName.Size = New System.Drawing.Size(100, 20)
        txtFOSpreadScripName.TabIndex = 16
        '
        'ScripAdd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(txtFOSpreadScripName)
        Me.Controls.Add(cmbContractType)
        Me.Controls.Add(txtScripNameBseCurr)
        Me.Controls.Add(cmbExchType)
        Me.Controls.Add(txtBSEDeriv)
        Me.Controls.Add(TxtScripNameMcxSx)
        Me.Controls.Add(TxtScripNameNcdex)
        Me.Controls.Add(TxtScripNameBse)
        Me.Controls.Add(TxtScriNameCurr)
        Me.Controls.Add(TxtScripNameComm)
        Me.Controls.Add(TxtScripNameNSEL)
        Me.Controls.Add(LblMsg)
        Me.Controls.Add(CmdAdd)
        Me.Controls.Add(TxtDerivScripName)
        Me.Controls.Add(CmbOptionType)
        Me.Controls.Add(CmbStrikeRate)
        Me.Controls.Add(CmbExpiry)
        Me.Controls.Add(TxtScripCode)
        Me.Controls.Add(CmbSeries)
        Me.Controls.Add(TxtScripNameCash)
        Me.Controls.Add(CmbExch)
        Me.Controls.Add(Label1)
        Me.Controls.Add(TxtMFScripNameNse)
        Me.Controls.Add(TxtMfScripnameBse)
        Me.Controls.Add(MenuStripMktTool)
        Me.Name = "ScripAdd"
        Me.Size = New System.Drawing.Size(1021, 28)
        MenuStripMktTool.ResumeLayout(False)
        MenuStripMktTool.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CmbExch As System.Windows.Forms.ComboBox
    Friend WithEvents TxtScripNameCash As System.Windows.Forms.TextBox
    Friend WithEvents CmbSeries As System.Windows.Forms.ComboBox
    Friend WithEvents TxtScripCode As System.Windows.Forms.TextBox
    Friend WithEvents CmbStrikeRate As System.Windows.Forms.ComboBox
    Friend WithEvents CmbOptionType As System.Windows.Forms.ComboBox
End Class
