<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPriceAlert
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPriceAlert))
        Me.lblScrip = New System.Windows.Forms.Label
        Me.btnShowScrip = New System.Windows.Forms.Button
        Me.lblRate = New System.Windows.Forms.Label
        Me.OptGreater = New System.Windows.Forms.RadioButton
        Me.optLess = New System.Windows.Forms.RadioButton
        Me.lblMessage = New System.Windows.Forms.Label
        Me.btnAdd = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.Grid1 = New System.Windows.Forms.DataGridView
        Me.Exch = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Code = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Indicator = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Rate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Time = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Message = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.quavotraScrip = New Client.QUAVOTRA
        Me.QuavotraRate = New Client.QUAVOTRA
        Me.quavotraMessage = New Client.QUAVOTRA
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblScrip
        '
        Me.lblScrip.AutoSize = True
        Me.lblScrip.Location = New System.Drawing.Point(12, 7)
        Me.lblScrip.Name = "lblScrip"
        Me.lblScrip.Size = New System.Drawing.Size(37, 13)
        Me.lblScrip.TabIndex = 0
        Me.lblScrip.Text = "Scrip :"
        '
        'btnShowScrip
        '
        Me.btnShowScrip.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShowScrip.Location = New System.Drawing.Point(223, 6)
        Me.btnShowScrip.Name = "btnShowScrip"
        Me.btnShowScrip.Size = New System.Drawing.Size(35, 22)
        Me.btnShowScrip.TabIndex = 2
        Me.btnShowScrip.Text = "......"
        Me.btnShowScrip.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnShowScrip.UseVisualStyleBackColor = True
        '
        'lblRate
        '
        Me.lblRate.AutoSize = True
        Me.lblRate.Location = New System.Drawing.Point(12, 33)
        Me.lblRate.Name = "lblRate"
        Me.lblRate.Size = New System.Drawing.Size(36, 13)
        Me.lblRate.TabIndex = 3
        Me.lblRate.Text = "Rate :"
        '
        'OptGreater
        '
        Me.OptGreater.AutoSize = True
        Me.OptGreater.Checked = True
        Me.OptGreater.Location = New System.Drawing.Point(71, 30)
        Me.OptGreater.Name = "OptGreater"
        Me.OptGreater.Size = New System.Drawing.Size(37, 17)
        Me.OptGreater.TabIndex = 4
        Me.OptGreater.TabStop = True
        Me.OptGreater.Text = ">="
        Me.OptGreater.UseVisualStyleBackColor = True
        '
        'optLess
        '
        Me.optLess.AutoSize = True
        Me.optLess.Location = New System.Drawing.Point(106, 30)
        Me.optLess.Name = "optLess"
        Me.optLess.Size = New System.Drawing.Size(37, 17)
        Me.optLess.TabIndex = 5
        Me.optLess.TabStop = True
        Me.optLess.Text = "<="
        Me.optLess.UseVisualStyleBackColor = True
        '
        'lblMessage
        '
        Me.lblMessage.AutoSize = True
        Me.lblMessage.Location = New System.Drawing.Point(12, 54)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(56, 13)
        Me.lblMessage.TabIndex = 7
        Me.lblMessage.Text = "Message :"
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(424, 29)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(74, 21)
        Me.btnAdd.TabIndex = 9
        Me.btnAdd.Text = "Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Enabled = False
        Me.btnDelete.Location = New System.Drawing.Point(500, 29)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(74, 21)
        Me.btnDelete.TabIndex = 10
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'Grid1
        '
        Me.Grid1.AllowUserToAddRows = False
        Me.Grid1.AllowUserToDeleteRows = False
        Me.Grid1.AllowUserToResizeRows = False
        Me.Grid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Exch, Me.Code, Me.SName, Me.Indicator, Me.Rate, Me.Time, Me.Message})
        Me.Grid1.Location = New System.Drawing.Point(12, 79)
        Me.Grid1.Name = "Grid1"
        Me.Grid1.ReadOnly = True
        Me.Grid1.RowHeadersVisible = False
        Me.Grid1.RowTemplate.Height = 18
        Me.Grid1.Size = New System.Drawing.Size(560, 177)
        Me.Grid1.TabIndex = 11
        '
        'Exch
        '
        Me.Exch.HeaderText = "Exch"
        Me.Exch.Name = "Exch"
        Me.Exch.ReadOnly = True
        Me.Exch.Width = 35
        '
        'Code
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Code.DefaultCellStyle = DataGridViewCellStyle1
        Me.Code.HeaderText = "Code"
        Me.Code.Name = "Code"
        Me.Code.ReadOnly = True
        Me.Code.Width = 70
        '
        'SName
        '
        Me.SName.HeaderText = "Name"
        Me.SName.Name = "SName"
        Me.SName.ReadOnly = True
        '
        'Indicator
        '
        Me.Indicator.HeaderText = "Indicator"
        Me.Indicator.Name = "Indicator"
        Me.Indicator.ReadOnly = True
        Me.Indicator.Width = 50
        '
        'Rate
        '
        Me.Rate.HeaderText = "Rate"
        Me.Rate.Name = "Rate"
        Me.Rate.ReadOnly = True
        Me.Rate.Width = 60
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
        Me.Message.Width = 175
        '
        'quavotraScrip
        '
        Me.quavotraScrip.AllowNegative = False
        Me.quavotraScrip.AllowSpaces = False
        Me.quavotraScrip.AllowSplChars = False
        Me.quavotraScrip.CaseType = Client.QUAVOTRA.eCase.Mixed
        Me.quavotraScrip.DataType = Client.QUAVOTRA.MyStringType.None
        Me.quavotraScrip.DecimalPlaces = 0
        Me.quavotraScrip.Enabled = False
        Me.quavotraScrip.Location = New System.Drawing.Point(71, 7)
        Me.quavotraScrip.Name = "quavotraScrip"
        Me.quavotraScrip.Required = False
        Me.quavotraScrip.Size = New System.Drawing.Size(152, 20)
        Me.quavotraScrip.TabIndex = 1
        Me.quavotraScrip.TabOnReturnKey = True
        '
        'QuavotraRate
        '
        Me.QuavotraRate.AllowNegative = False
        Me.QuavotraRate.AllowSpaces = False
        Me.QuavotraRate.AllowSplChars = False
        Me.QuavotraRate.CaseType = Client.QUAVOTRA.eCase.Mixed
        Me.QuavotraRate.DataType = Client.QUAVOTRA.MyStringType.Numeric
        Me.QuavotraRate.DecimalPlaces = 2
        Me.QuavotraRate.Location = New System.Drawing.Point(147, 30)
        Me.QuavotraRate.MaxLength = 8
        Me.QuavotraRate.Name = "QuavotraRate"
        Me.QuavotraRate.Required = False
        Me.QuavotraRate.Size = New System.Drawing.Size(76, 20)
        Me.QuavotraRate.TabIndex = 6
        Me.QuavotraRate.TabOnReturnKey = True
        '
        'quavotraMessage
        '
        Me.quavotraMessage.AllowNegative = False
        Me.quavotraMessage.AllowSpaces = True
        Me.quavotraMessage.AllowSplChars = False
        Me.quavotraMessage.CaseType = Client.QUAVOTRA.eCase.Mixed
        Me.quavotraMessage.DataType = Client.QUAVOTRA.MyStringType.AlphaNumeric
        Me.quavotraMessage.DecimalPlaces = 0
        Me.quavotraMessage.Location = New System.Drawing.Point(71, 53)
        Me.quavotraMessage.MaxLength = 255
        Me.quavotraMessage.Name = "quavotraMessage"
        Me.quavotraMessage.Required = False
        Me.quavotraMessage.Size = New System.Drawing.Size(503, 20)
        Me.quavotraMessage.TabIndex = 8
        Me.quavotraMessage.TabOnReturnKey = True
        '
        'frmPriceAlert
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(578, 247)
        Me.Controls.Add(Me.Grid1)
        Me.Controls.Add(Me.lblScrip)
        Me.Controls.Add(Me.quavotraScrip)
        Me.Controls.Add(Me.btnShowScrip)
        Me.Controls.Add(Me.lblRate)
        Me.Controls.Add(Me.OptGreater)
        Me.Controls.Add(Me.optLess)
        Me.Controls.Add(Me.QuavotraRate)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.quavotraMessage)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnAdd)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(640, 285)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(461, 250)
        Me.Name = "frmPriceAlert"
        Me.ShowIcon = False
        Me.Text = "Price Alert"
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblScrip As System.Windows.Forms.Label
    Friend WithEvents quavotraScrip As Client.QUAVOTRA
    Friend WithEvents btnShowScrip As System.Windows.Forms.Button
    Friend WithEvents lblRate As System.Windows.Forms.Label
    Friend WithEvents OptGreater As System.Windows.Forms.RadioButton
    Friend WithEvents optLess As System.Windows.Forms.RadioButton
    Friend WithEvents QuavotraRate As Client.QUAVOTRA
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents quavotraMessage As Client.QUAVOTRA
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
    Friend WithEvents Exch As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Code As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Indicator As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Rate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Time As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Message As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
