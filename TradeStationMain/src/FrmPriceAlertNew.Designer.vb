<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPriceAlertNew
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.gbRate = New System.Windows.Forms.GroupBox
        Me.optLess = New System.Windows.Forms.RadioButton
        Me.OptGreater = New System.Windows.Forms.RadioButton
        Me.gbVolume = New System.Windows.Forms.GroupBox
        Me.rdbVolLess = New System.Windows.Forms.RadioButton
        Me.rdbVolGrater = New System.Windows.Forms.RadioButton
        Me.gbChange = New System.Windows.Forms.GroupBox
        Me.cmbSign = New System.Windows.Forms.ComboBox
        Me.rdbChnLess = New System.Windows.Forms.RadioButton
        Me.rdbChnGrater = New System.Windows.Forms.RadioButton
        Me.Grid1 = New System.Windows.Forms.DataGridView
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Exch = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ExchType = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Code = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Indicator = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Rate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.VIndicator = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Volume = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CIndicator = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Change = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Time = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Message = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.gbMsg = New System.Windows.Forms.GroupBox
        Me.btnAdd = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.lblScripName = New System.Windows.Forms.Label
        Me.quavotraMessage = New TradeStationMain.QUAVOTRA()
        Me.ScripAdd1 = New TradeStationMain.ScripAdd()
        Me.QuavotraChange = New TradeStationMain.QUAVOTRA()
        Me.QuavotraVolume = New TradeStationMain.QUAVOTRA()
        Me.QuavotraRate = New TradeStationMain.QUAVOTRA()
        Me.gbRate.SuspendLayout()
        Me.gbVolume.SuspendLayout()
        Me.gbChange.SuspendLayout()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbMsg.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbRate
        '
        Me.gbRate.Controls.Add(Me.QuavotraRate)
        Me.gbRate.Controls.Add(Me.optLess)
        Me.gbRate.Controls.Add(Me.OptGreater)
        Me.gbRate.Location = New System.Drawing.Point(4, 69)
        Me.gbRate.Name = "gbRate"
        Me.gbRate.Size = New System.Drawing.Size(164, 35)
        Me.gbRate.TabIndex = 24
        Me.gbRate.TabStop = False
        Me.gbRate.Text = "Rate"
        '
        'optLess
        '
        Me.optLess.AutoSize = True
        Me.optLess.Location = New System.Drawing.Point(43, 14)
        Me.optLess.Name = "optLess"
        Me.optLess.Size = New System.Drawing.Size(37, 17)
        Me.optLess.TabIndex = 9
        Me.optLess.TabStop = True
        Me.optLess.Text = "<="
        Me.optLess.UseVisualStyleBackColor = True
        '
        'OptGreater
        '
        Me.OptGreater.AutoSize = True
        Me.OptGreater.Checked = True
        Me.OptGreater.Location = New System.Drawing.Point(4, 14)
        Me.OptGreater.Name = "OptGreater"
        Me.OptGreater.Size = New System.Drawing.Size(37, 17)
        Me.OptGreater.TabIndex = 8
        Me.OptGreater.TabStop = True
        Me.OptGreater.Text = ">="
        Me.OptGreater.UseVisualStyleBackColor = True
        '
        'gbVolume
        '
        Me.gbVolume.Controls.Add(Me.QuavotraVolume)
        Me.gbVolume.Controls.Add(Me.rdbVolLess)
        Me.gbVolume.Controls.Add(Me.rdbVolGrater)
        Me.gbVolume.Location = New System.Drawing.Point(170, 69)
        Me.gbVolume.Name = "gbVolume"
        Me.gbVolume.Size = New System.Drawing.Size(177, 35)
        Me.gbVolume.TabIndex = 25
        Me.gbVolume.TabStop = False
        Me.gbVolume.Text = "Volume"
        '
        'rdbVolLess
        '
        Me.rdbVolLess.AutoSize = True
        Me.rdbVolLess.Location = New System.Drawing.Point(43, 15)
        Me.rdbVolLess.Name = "rdbVolLess"
        Me.rdbVolLess.Size = New System.Drawing.Size(37, 17)
        Me.rdbVolLess.TabIndex = 12
        Me.rdbVolLess.TabStop = True
        Me.rdbVolLess.Text = "<="
        Me.rdbVolLess.UseVisualStyleBackColor = True
        '
        'rdbVolGrater
        '
        Me.rdbVolGrater.AutoSize = True
        Me.rdbVolGrater.Checked = True
        Me.rdbVolGrater.Location = New System.Drawing.Point(5, 15)
        Me.rdbVolGrater.Name = "rdbVolGrater"
        Me.rdbVolGrater.Size = New System.Drawing.Size(37, 17)
        Me.rdbVolGrater.TabIndex = 11
        Me.rdbVolGrater.TabStop = True
        Me.rdbVolGrater.Text = ">="
        Me.rdbVolGrater.UseVisualStyleBackColor = True
        '
        'gbChange
        '
        Me.gbChange.Controls.Add(Me.cmbSign)
        Me.gbChange.Controls.Add(Me.rdbChnLess)
        Me.gbChange.Controls.Add(Me.QuavotraChange)
        Me.gbChange.Controls.Add(Me.rdbChnGrater)
        Me.gbChange.Location = New System.Drawing.Point(349, 69)
        Me.gbChange.Name = "gbChange"
        Me.gbChange.Size = New System.Drawing.Size(190, 35)
        Me.gbChange.TabIndex = 26
        Me.gbChange.TabStop = False
        Me.gbChange.Text = "% Change"
        '
        'cmbSign
        '
        Me.cmbSign.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSign.FormattingEnabled = True
        Me.cmbSign.Items.AddRange(New Object() {"+", "-"})
        Me.cmbSign.Location = New System.Drawing.Point(85, 11)
        Me.cmbSign.Name = "cmbSign"
        Me.cmbSign.Size = New System.Drawing.Size(32, 21)
        Me.cmbSign.TabIndex = 16
        '
        'rdbChnLess
        '
        Me.rdbChnLess.AutoSize = True
        Me.rdbChnLess.Location = New System.Drawing.Point(45, 14)
        Me.rdbChnLess.Name = "rdbChnLess"
        Me.rdbChnLess.Size = New System.Drawing.Size(37, 17)
        Me.rdbChnLess.TabIndex = 15
        Me.rdbChnLess.TabStop = True
        Me.rdbChnLess.Text = "<="
        Me.rdbChnLess.UseVisualStyleBackColor = True
        '
        'rdbChnGrater
        '
        Me.rdbChnGrater.AutoSize = True
        Me.rdbChnGrater.Checked = True
        Me.rdbChnGrater.Location = New System.Drawing.Point(6, 14)
        Me.rdbChnGrater.Name = "rdbChnGrater"
        Me.rdbChnGrater.Size = New System.Drawing.Size(37, 17)
        Me.rdbChnGrater.TabIndex = 14
        Me.rdbChnGrater.TabStop = True
        Me.rdbChnGrater.Text = ">="
        Me.rdbChnGrater.UseVisualStyleBackColor = True
        '
        'Grid1
        '
        Me.Grid1.AllowUserToAddRows = False
        Me.Grid1.AllowUserToDeleteRows = False
        Me.Grid1.AllowUserToResizeRows = False
        Me.Grid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ID, Me.Exch, Me.ExchType, Me.Code, Me.SName, Me.Indicator, Me.Rate, Me.VIndicator, Me.Volume, Me.CIndicator, Me.Change, Me.Time, Me.Message})
        Me.Grid1.Location = New System.Drawing.Point(0, 153)
        Me.Grid1.Name = "Grid1"
        Me.Grid1.ReadOnly = True
        Me.Grid1.RowHeadersVisible = False
        Me.Grid1.RowTemplate.Height = 16
        Me.Grid1.Size = New System.Drawing.Size(619, 160)
        Me.Grid1.TabIndex = 28
        '
        'ID
        '
        Me.ID.HeaderText = "ID"
        Me.ID.Name = "ID"
        Me.ID.ReadOnly = True
        Me.ID.Visible = False
        Me.ID.Width = 10
        '
        'Exch
        '
        Me.Exch.HeaderText = "Exch"
        Me.Exch.Name = "Exch"
        Me.Exch.ReadOnly = True
        Me.Exch.Width = 30
        '
        'ExchType
        '
        Me.ExchType.HeaderText = "ExchType"
        Me.ExchType.Name = "ExchType"
        Me.ExchType.ReadOnly = True
        Me.ExchType.Width = 35
        '
        'Code
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Code.DefaultCellStyle = DataGridViewCellStyle1
        Me.Code.HeaderText = "Code"
        Me.Code.Name = "Code"
        Me.Code.ReadOnly = True
        Me.Code.Width = 50
        '
        'SName
        '
        Me.SName.HeaderText = "Name"
        Me.SName.Name = "SName"
        Me.SName.ReadOnly = True
        Me.SName.Width = 80
        '
        'Indicator
        '
        Me.Indicator.HeaderText = "Rate Indicator"
        Me.Indicator.Name = "Indicator"
        Me.Indicator.ReadOnly = True
        Me.Indicator.Width = 50
        '
        'Rate
        '
        Me.Rate.HeaderText = "Rate"
        Me.Rate.Name = "Rate"
        Me.Rate.ReadOnly = True
        Me.Rate.Width = 50
        '
        'VIndicator
        '
        Me.VIndicator.HeaderText = "Vol Indicator"
        Me.VIndicator.Name = "VIndicator"
        Me.VIndicator.ReadOnly = True
        Me.VIndicator.Width = 50
        '
        'Volume
        '
        Me.Volume.HeaderText = "Volume"
        Me.Volume.Name = "Volume"
        Me.Volume.ReadOnly = True
        Me.Volume.Width = 60
        '
        'CIndicator
        '
        Me.CIndicator.HeaderText = "% Chng Indicator"
        Me.CIndicator.Name = "CIndicator"
        Me.CIndicator.ReadOnly = True
        Me.CIndicator.Width = 50
        '
        'Change
        '
        Me.Change.HeaderText = "%Change"
        Me.Change.Name = "Change"
        Me.Change.ReadOnly = True
        Me.Change.Width = 50
        '
        'Time
        '
        Me.Time.HeaderText = "Time"
        Me.Time.Name = "Time"
        Me.Time.ReadOnly = True
        Me.Time.Width = 60
        '
        'Message
        '
        Me.Message.HeaderText = "Message"
        Me.Message.Name = "Message"
        Me.Message.ReadOnly = True
        Me.Message.Width = 160
        '
        'gbMsg
        '
        Me.gbMsg.Controls.Add(Me.quavotraMessage)
        Me.gbMsg.Location = New System.Drawing.Point(4, 101)
        Me.gbMsg.Name = "gbMsg"
        Me.gbMsg.Size = New System.Drawing.Size(298, 50)
        Me.gbMsg.TabIndex = 18
        Me.gbMsg.TabStop = False
        Me.gbMsg.Text = "Message"
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(317, 118)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(74, 21)
        Me.btnAdd.TabIndex = 21
        Me.btnAdd.Text = "Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Enabled = False
        Me.btnDelete.Location = New System.Drawing.Point(416, 118)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(74, 21)
        Me.btnDelete.TabIndex = 22
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'lblScripName
        '
        Me.lblScripName.AutoSize = True
        Me.lblScripName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScripName.Location = New System.Drawing.Point(12, 40)
        Me.lblScripName.Name = "lblScripName"
        Me.lblScripName.Size = New System.Drawing.Size(0, 16)
        Me.lblScripName.TabIndex = 31
        '
        'quavotraMessage
        '
        Me.quavotraMessage.AllowNegative = False
        Me.quavotraMessage.AllowSpaces = True
        Me.quavotraMessage.AllowSplChars = False
        Me.quavotraMessage.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.quavotraMessage.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.quavotraMessage.DataType = TradeStationMain.QUAVOTRA.MyStringType.None
        Me.quavotraMessage.DecimalPlaces = 0
        Me.quavotraMessage.Location = New System.Drawing.Point(5, 13)
        Me.quavotraMessage.MaxLength = 255
        Me.quavotraMessage.Multiline = True
        Me.quavotraMessage.Name = "quavotraMessage"
        Me.quavotraMessage.Required = False
        Me.quavotraMessage.Size = New System.Drawing.Size(293, 33)
        Me.quavotraMessage.TabIndex = 19
        Me.quavotraMessage.TabOnReturnKey = True
        '
        'ScripAdd1
        '
        Me.ScripAdd1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ScripAdd1.BackgroundImage = My.Resources.Resources.table_title_bg
        Me.ScripAdd1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ScripAdd1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ScripAdd1.Location = New System.Drawing.Point(0, 0)
        Me.ScripAdd1.MarketAnalyasisToolVisible = False
        Me.ScripAdd1.Name = "ScripAdd1"
        Me.ScripAdd1.Size = New System.Drawing.Size(619, 37)
        Me.ScripAdd1.TabIndex = 1
        '
        'QuavotraChange
        '
        Me.QuavotraChange.AllowNegative = False
        Me.QuavotraChange.AllowSpaces = False
        Me.QuavotraChange.AllowSplChars = False
        Me.QuavotraChange.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.QuavotraChange.DataType = TradeStationMain.QUAVOTRA.MyStringType.Numeric
        Me.QuavotraChange.DecimalPlaces = 2
        Me.QuavotraChange.Location = New System.Drawing.Point(119, 11)
        Me.QuavotraChange.MaxLength = 10
        Me.QuavotraChange.Name = "QuavotraChange"
        Me.QuavotraChange.Required = False
        Me.QuavotraChange.Size = New System.Drawing.Size(69, 20)
        Me.QuavotraChange.TabIndex = 17
        Me.QuavotraChange.TabOnReturnKey = True
        '
        'QuavotraVolume
        '
        Me.QuavotraVolume.AllowNegative = False
        Me.QuavotraVolume.AllowSpaces = False
        Me.QuavotraVolume.AllowSplChars = False
        Me.QuavotraVolume.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.QuavotraVolume.DataType = TradeStationMain.QUAVOTRA.MyStringType.Numeric
        Me.QuavotraVolume.DecimalPlaces = 2
        Me.QuavotraVolume.Location = New System.Drawing.Point(81, 13)
        Me.QuavotraVolume.MaxLength = 15
        Me.QuavotraVolume.Name = "QuavotraVolume"
        Me.QuavotraVolume.Required = False
        Me.QuavotraVolume.Size = New System.Drawing.Size(93, 20)
        Me.QuavotraVolume.TabIndex = 13
        Me.QuavotraVolume.TabOnReturnKey = True
        '
        'QuavotraRate
        '
        Me.QuavotraRate.AllowNegative = False
        Me.QuavotraRate.AllowSpaces = False
        Me.QuavotraRate.AllowSplChars = False
        Me.QuavotraRate.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.QuavotraRate.DataType = TradeStationMain.QUAVOTRA.MyStringType.Numeric
        Me.QuavotraRate.DecimalPlaces = 2
        Me.QuavotraRate.Location = New System.Drawing.Point(81, 12)
        Me.QuavotraRate.MaxLength = 15
        Me.QuavotraRate.Name = "QuavotraRate"
        Me.QuavotraRate.Required = False
        Me.QuavotraRate.Size = New System.Drawing.Size(76, 20)
        Me.QuavotraRate.TabIndex = 10
        Me.QuavotraRate.TabOnReturnKey = True
        '
        'FrmPriceAlertNew
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(619, 315)
        Me.Controls.Add(Me.lblScripName)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.gbMsg)
        Me.Controls.Add(Me.Grid1)
        Me.Controls.Add(Me.ScripAdd1)
        Me.Controls.Add(Me.gbChange)
        Me.Controls.Add(Me.gbVolume)
        Me.Controls.Add(Me.gbRate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "FrmPriceAlertNew"
        Me.Text = "FrmPriceAlert"
        Me.gbRate.ResumeLayout(False)
        Me.gbRate.PerformLayout()
        Me.gbVolume.ResumeLayout(False)
        Me.gbVolume.PerformLayout()
        Me.gbChange.ResumeLayout(False)
        Me.gbChange.PerformLayout()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbMsg.ResumeLayout(False)
        Me.gbMsg.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbRate As System.Windows.Forms.GroupBox
    Friend WithEvents QuavotraRate As TradeStationMain.QUAVOTRA
    Friend WithEvents optLess As System.Windows.Forms.RadioButton
    Friend WithEvents OptGreater As System.Windows.Forms.RadioButton
    Friend WithEvents gbVolume As System.Windows.Forms.GroupBox
    Friend WithEvents QuavotraVolume As TradeStationMain.QUAVOTRA
    Friend WithEvents rdbVolLess As System.Windows.Forms.RadioButton
    Friend WithEvents rdbVolGrater As System.Windows.Forms.RadioButton
    Friend WithEvents gbChange As System.Windows.Forms.GroupBox
    Friend WithEvents cmbSign As System.Windows.Forms.ComboBox
    Friend WithEvents rdbChnLess As System.Windows.Forms.RadioButton
    Friend WithEvents QuavotraChange As TradeStationMain.QUAVOTRA
    Friend WithEvents rdbChnGrater As System.Windows.Forms.RadioButton
    Friend WithEvents ScripAdd1 As TradeStationMain.ScripAdd
    Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
    Friend WithEvents gbMsg As System.Windows.Forms.GroupBox
    Friend WithEvents quavotraMessage As TradeStationMain.QUAVOTRA
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents lblScripName As System.Windows.Forms.Label
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Exch As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ExchType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Code As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Indicator As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Rate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VIndicator As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Volume As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CIndicator As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Change As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Time As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Message As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
