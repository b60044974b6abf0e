<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScripView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmScripView))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.txt_Cat = New Client.QUAVOTRA
        Me.Label6 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.chkexp = New System.Windows.Forms.CheckBox
        Me.chkFar = New System.Windows.Forms.CheckBox
        Me.chkNext = New System.Windows.Forms.CheckBox
        Me.chkNear = New System.Windows.Forms.CheckBox
        Me.txt_Strike = New Client.QUAVOTRA
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkPut = New System.Windows.Forms.CheckBox
        Me.chkCall = New System.Windows.Forms.CheckBox
        Me.chkNSCDeriv = New System.Windows.Forms.CheckBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.txt_Series = New Client.QUAVOTRA
        Me.chkBSECash = New System.Windows.Forms.CheckBox
        Me.chkNSECash = New System.Windows.Forms.CheckBox
        Me.chkT2T = New System.Windows.Forms.CheckBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.CheckBox6 = New System.Windows.Forms.CheckBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.txtCodeName = New Client.QUAVOTRA
        Me.lblcount = New System.Windows.Forms.Label
        Me.Grid1 = New System.Windows.Forms.DataGridView
        Me.GroupBox1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.GroupBox1.Controls.Add(Me.btnSave)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txt_Cat)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Panel3)
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Controls.Add(Me.CheckBox6)
        Me.GroupBox1.Controls.Add(Me.btnCancel)
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Controls.Add(Me.lblcount)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(5, 1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(149, 397)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Search Criteria"
        '
        'btnSave
        '
        Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnSave.Location = New System.Drawing.Point(36, 336)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 24)
        Me.btnSave.TabIndex = 9
        Me.btnSave.Text = "Sa&ve"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(25, 269)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Scrip Code / &Symbol"
        '
        'txt_Cat
        '
        Me.txt_Cat.AllowNegative = False
        Me.txt_Cat.AllowSpaces = False
        Me.txt_Cat.AllowSplChars = False
        Me.txt_Cat.CaseType = Client.QUAVOTRA.eCase.UPPER
        Me.txt_Cat.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_Cat.DataType = Client.QUAVOTRA.MyStringType.Alpha
        Me.txt_Cat.DecimalPlaces = 0
        Me.txt_Cat.HideSelection = False
        Me.txt_Cat.Location = New System.Drawing.Point(72, 123)
        Me.txt_Cat.MaxLength = 1
        Me.txt_Cat.Name = "txt_Cat"
        Me.txt_Cat.Required = False
        Me.txt_Cat.Size = New System.Drawing.Size(49, 20)
        Me.txt_Cat.TabIndex = 1
        Me.txt_Cat.TabOnReturnKey = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(14, 130)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(49, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Category"
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.chkexp)
        Me.Panel3.Controls.Add(Me.chkFar)
        Me.Panel3.Controls.Add(Me.chkNext)
        Me.Panel3.Controls.Add(Me.chkNear)
        Me.Panel3.Controls.Add(Me.txt_Strike)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.chkPut)
        Me.Panel3.Controls.Add(Me.chkCall)
        Me.Panel3.Controls.Add(Me.chkNSCDeriv)
        Me.Panel3.Location = New System.Drawing.Point(6, 150)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(137, 114)
        Me.Panel3.TabIndex = 2
        '
        'chkexp
        '
        Me.chkexp.AutoSize = True
        Me.chkexp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkexp.Location = New System.Drawing.Point(2, 32)
        Me.chkexp.Name = "chkexp"
        Me.chkexp.Size = New System.Drawing.Size(60, 17)
        Me.chkexp.TabIndex = 3
        Me.chkexp.Text = "&Expiry"
        Me.chkexp.UseVisualStyleBackColor = True
        '
        'chkFar
        '
        Me.chkFar.AutoSize = True
        Me.chkFar.Location = New System.Drawing.Point(94, 58)
        Me.chkFar.Name = "chkFar"
        Me.chkFar.Size = New System.Drawing.Size(41, 17)
        Me.chkFar.TabIndex = 6
        Me.chkFar.Text = "Fa&r"
        Me.chkFar.UseVisualStyleBackColor = True
        '
        'chkNext
        '
        Me.chkNext.AutoSize = True
        Me.chkNext.Location = New System.Drawing.Point(49, 57)
        Me.chkNext.Name = "chkNext"
        Me.chkNext.Size = New System.Drawing.Size(48, 17)
        Me.chkNext.TabIndex = 5
        Me.chkNext.Text = "Ne&xt"
        Me.chkNext.UseVisualStyleBackColor = True
        '
        'chkNear
        '
        Me.chkNear.AutoSize = True
        Me.chkNear.Location = New System.Drawing.Point(2, 57)
        Me.chkNear.Name = "chkNear"
        Me.chkNear.Size = New System.Drawing.Size(49, 17)
        Me.chkNear.TabIndex = 4
        Me.chkNear.Text = "Ne&ar"
        Me.chkNear.UseVisualStyleBackColor = True
        '
        'txt_Strike
        '
        Me.txt_Strike.AllowNegative = False
        Me.txt_Strike.AllowSpaces = False
        Me.txt_Strike.AllowSplChars = False
        Me.txt_Strike.CaseType = Client.QUAVOTRA.eCase.Mixed
        Me.txt_Strike.DataType = Client.QUAVOTRA.MyStringType.Numeric
        Me.txt_Strike.DecimalPlaces = 0
        Me.txt_Strike.HideSelection = False
        Me.txt_Strike.Location = New System.Drawing.Point(65, 81)
        Me.txt_Strike.MaxLength = 8
        Me.txt_Strike.Name = "txt_Strike"
        Me.txt_Strike.Required = False
        Me.txt_Strike.Size = New System.Drawing.Size(65, 20)
        Me.txt_Strike.TabIndex = 7
        Me.txt_Strike.TabOnReturnKey = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(-1, 87)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Strike Rate"
        '
        'chkPut
        '
        Me.chkPut.AutoSize = True
        Me.chkPut.Location = New System.Drawing.Point(94, 9)
        Me.chkPut.Name = "chkPut"
        Me.chkPut.Size = New System.Drawing.Size(42, 17)
        Me.chkPut.TabIndex = 2
        Me.chkPut.Text = "&Put"
        Me.chkPut.UseVisualStyleBackColor = True
        '
        'chkCall
        '
        Me.chkCall.AutoSize = True
        Me.chkCall.Location = New System.Drawing.Point(54, 8)
        Me.chkCall.Name = "chkCall"
        Me.chkCall.Size = New System.Drawing.Size(43, 17)
        Me.chkCall.TabIndex = 1
        Me.chkCall.Text = "&Call"
        Me.chkCall.UseVisualStyleBackColor = True
        '
        'chkNSCDeriv
        '
        Me.chkNSCDeriv.AutoSize = True
        Me.chkNSCDeriv.Location = New System.Drawing.Point(2, 7)
        Me.chkNSCDeriv.Name = "chkNSCDeriv"
        Me.chkNSCDeriv.Size = New System.Drawing.Size(56, 17)
        Me.chkNSCDeriv.TabIndex = 0
        Me.chkNSCDeriv.Text = "&Future"
        Me.chkNSCDeriv.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.txt_Series)
        Me.Panel2.Controls.Add(Me.chkBSECash)
        Me.Panel2.Controls.Add(Me.chkNSECash)
        Me.Panel2.Controls.Add(Me.chkT2T)
        Me.Panel2.Controls.Add(Me.Label15)
        Me.Panel2.Location = New System.Drawing.Point(5, 15)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(138, 100)
        Me.Panel2.TabIndex = 0
        '
        'txt_Series
        '
        Me.txt_Series.AllowNegative = False
        Me.txt_Series.AllowSpaces = False
        Me.txt_Series.AllowSplChars = False
        Me.txt_Series.CaseType = Client.QUAVOTRA.eCase.UPPER
        Me.txt_Series.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_Series.DataType = Client.QUAVOTRA.MyStringType.Alpha
        Me.txt_Series.DecimalPlaces = 0
        Me.txt_Series.HideSelection = False
        Me.txt_Series.Location = New System.Drawing.Point(66, 57)
        Me.txt_Series.MaxLength = 2
        Me.txt_Series.Name = "txt_Series"
        Me.txt_Series.Required = False
        Me.txt_Series.Size = New System.Drawing.Size(49, 20)
        Me.txt_Series.TabIndex = 2
        Me.txt_Series.TabOnReturnKey = True
        '
        'chkBSECash
        '
        Me.chkBSECash.AutoSize = True
        Me.chkBSECash.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.chkBSECash.Location = New System.Drawing.Point(26, 34)
        Me.chkBSECash.Name = "chkBSECash"
        Me.chkBSECash.Size = New System.Drawing.Size(74, 17)
        Me.chkBSECash.TabIndex = 1
        Me.chkBSECash.Text = "&BSE Cash"
        Me.chkBSECash.UseVisualStyleBackColor = True
        '
        'chkNSECash
        '
        Me.chkNSECash.AutoSize = True
        Me.chkNSECash.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.chkNSECash.Location = New System.Drawing.Point(25, 7)
        Me.chkNSECash.Name = "chkNSECash"
        Me.chkNSECash.Size = New System.Drawing.Size(75, 17)
        Me.chkNSECash.TabIndex = 0
        Me.chkNSECash.Text = "&NSE Cash"
        Me.chkNSECash.UseVisualStyleBackColor = True
        '
        'chkT2T
        '
        Me.chkT2T.AutoSize = True
        Me.chkT2T.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.chkT2T.Location = New System.Drawing.Point(2, 76)
        Me.chkT2T.Name = "chkT2T"
        Me.chkT2T.Size = New System.Drawing.Size(97, 17)
        Me.chkT2T.TabIndex = 3
        Me.chkT2T.Text = "&Trade to Trade"
        Me.chkT2T.UseVisualStyleBackColor = True
        Me.chkT2T.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(23, 60)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(36, 13)
        Me.Label15.TabIndex = 4
        Me.Label15.Text = "Series"
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Location = New System.Drawing.Point(10, 267)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox6.TabIndex = 3
        Me.CheckBox6.UseVisualStyleBackColor = True
        Me.CheckBox6.Visible = False
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(36, 366)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 24)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cl&ose"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.txtCodeName)
        Me.Panel1.Location = New System.Drawing.Point(5, 287)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(138, 30)
        Me.Panel1.TabIndex = 4
        '
        'txtCodeName
        '
        Me.txtCodeName.AllowNegative = False
        Me.txtCodeName.AllowSpaces = True
        Me.txtCodeName.AllowSplChars = False
        Me.txtCodeName.CaseType = Client.QUAVOTRA.eCase.UPPER
        Me.txtCodeName.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCodeName.DataType = Client.QUAVOTRA.MyStringType.AlphaNumeric
        Me.txtCodeName.DecimalPlaces = 0
        Me.txtCodeName.Location = New System.Drawing.Point(3, 3)
        Me.txtCodeName.MaxLength = 60
        Me.txtCodeName.Name = "txtCodeName"
        Me.txtCodeName.Required = False
        Me.txtCodeName.Size = New System.Drawing.Size(128, 20)
        Me.txtCodeName.TabIndex = 0
        Me.txtCodeName.TabOnReturnKey = True
        '
        'lblcount
        '
        Me.lblcount.AutoSize = True
        Me.lblcount.Location = New System.Drawing.Point(49, 321)
        Me.lblcount.Name = "lblcount"
        Me.lblcount.Size = New System.Drawing.Size(33, 13)
        Me.lblcount.TabIndex = 6
        Me.lblcount.Text = "lblCnt"
        '
        'Grid1
        '
        Me.Grid1.AllowUserToAddRows = False
        Me.Grid1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Grid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid1.Location = New System.Drawing.Point(155, 4)
        Me.Grid1.MultiSelect = False
        Me.Grid1.Name = "Grid1"
        Me.Grid1.ReadOnly = True
        Me.Grid1.RowHeadersVisible = False
        Me.Grid1.Size = New System.Drawing.Size(612, 394)
        Me.Grid1.StandardTab = True
        Me.Grid1.TabIndex = 0
        '
        'frmScripView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(770, 409)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Grid1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(769, 436)
        Me.Name = "frmScripView"
        Me.ShowIcon = False
        Me.Text = "Scrip View"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblcount As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkPut As System.Windows.Forms.CheckBox
    Friend WithEvents chkCall As System.Windows.Forms.CheckBox
    Friend WithEvents chkNSCDeriv As System.Windows.Forms.CheckBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents chkBSECash As System.Windows.Forms.CheckBox
    Friend WithEvents chkNSECash As System.Windows.Forms.CheckBox
    Friend WithEvents chkT2T As System.Windows.Forms.CheckBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
    Friend WithEvents txtCodeName As Client.QUAVOTRA
    Friend WithEvents txt_Series As Client.QUAVOTRA
    Friend WithEvents txt_Cat As Client.QUAVOTRA
    Friend WithEvents txt_Strike As Client.QUAVOTRA
    Friend WithEvents chkFar As System.Windows.Forms.CheckBox
    Friend WithEvents chkNext As System.Windows.Forms.CheckBox
    Friend WithEvents chkNear As System.Windows.Forms.CheckBox
    Friend WithEvents chkexp As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
End Class
