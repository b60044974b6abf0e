<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddScrip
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
        Me.Grid1 = New System.Windows.Forms.DataGridView()
        Me.Exch = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ScripCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Scrip_Name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FullName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnSelect = New System.Windows.Forms.Button()
        Me.btnClrGrid = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.RdBNCDEX = New System.Windows.Forms.RadioButton()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.RdBMCX = New System.Windows.Forms.RadioButton()
        Me.ChkListBox = New System.Windows.Forms.CheckedListBox()
        Me.ChkAllExp = New System.Windows.Forms.CheckBox()
        Me.lblCount = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Grid1
        '
        Me.Grid1.AllowUserToAddRows = False
        Me.Grid1.AllowUserToResizeRows = False
        Me.Grid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Exch, Me.ScripCode, Me.Scrip_Name, Me.FullName})
        Me.Grid1.Location = New System.Drawing.Point(6, 101)
        Me.Grid1.Name = "Grid1"
        Me.Grid1.ReadOnly = True
        Me.Grid1.RowHeadersVisible = False
        Me.Grid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid1.Size = New System.Drawing.Size(399, 263)
        Me.Grid1.StandardTab = True
        Me.Grid1.TabIndex = 0
        '
        'Exch
        '
        Me.Exch.HeaderText = "Exchange"
        Me.Exch.Name = "Exch"
        Me.Exch.ReadOnly = True
        Me.Exch.Width = 30
        '
        'ScripCode
        '
        Me.ScripCode.HeaderText = "ScripCode"
        Me.ScripCode.Name = "ScripCode"
        Me.ScripCode.ReadOnly = True
        Me.ScripCode.Width = 80
        '
        'Scrip_Name
        '
        Me.Scrip_Name.HeaderText = "ScripName"
        Me.Scrip_Name.Name = "Scrip_Name"
        Me.Scrip_Name.ReadOnly = True
        '
        'FullName
        '
        Me.FullName.HeaderText = "Full Name"
        Me.FullName.Name = "FullName"
        Me.FullName.ReadOnly = True
        Me.FullName.Width = 150
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnSelect)
        Me.GroupBox1.Controls.Add(Me.btnClrGrid)
        Me.GroupBox1.Controls.Add(Me.btnAdd)
        Me.GroupBox1.Controls.Add(Me.RdBNCDEX)
        Me.GroupBox1.Controls.Add(Me.btnClose)
        Me.GroupBox1.Controls.Add(Me.RdBMCX)
        Me.GroupBox1.Controls.Add(Me.ChkListBox)
        Me.GroupBox1.Controls.Add(Me.ChkAllExp)
        Me.GroupBox1.Controls.Add(Me.lblCount)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtName)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(399, 93)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'btnSelect
        '
        Me.btnSelect.Location = New System.Drawing.Point(270, 61)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(23, 23)
        Me.btnSelect.TabIndex = 12
        Me.btnSelect.Text = "Select All"
        Me.btnSelect.UseVisualStyleBackColor = True
        Me.btnSelect.Visible = False
        '
        'btnClrGrid
        '
        Me.btnClrGrid.Location = New System.Drawing.Point(318, 38)
        Me.btnClrGrid.Name = "btnClrGrid"
        Me.btnClrGrid.Size = New System.Drawing.Size(75, 23)
        Me.btnClrGrid.TabIndex = 11
        Me.btnClrGrid.Text = "Clear &Grid"
        Me.btnClrGrid.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(317, 10)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(77, 23)
        Me.btnAdd.TabIndex = 6
        Me.btnAdd.Text = "&Add Scrips"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'RdBNCDEX
        '
        Me.RdBNCDEX.AutoSize = True
        Me.RdBNCDEX.Location = New System.Drawing.Point(67, 7)
        Me.RdBNCDEX.Name = "RdBNCDEX"
        Me.RdBNCDEX.Size = New System.Drawing.Size(62, 17)
        Me.RdBNCDEX.TabIndex = 1
        Me.RdBNCDEX.TabStop = True
        Me.RdBNCDEX.Text = "&NCDEX"
        Me.RdBNCDEX.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(317, 65)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(77, 23)
        Me.btnClose.TabIndex = 8
        Me.btnClose.Text = "Cl&ose"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'RdBMCX
        '
        Me.RdBMCX.AutoSize = True
        Me.RdBMCX.Location = New System.Drawing.Point(6, 7)
        Me.RdBMCX.Name = "RdBMCX"
        Me.RdBMCX.Size = New System.Drawing.Size(48, 17)
        Me.RdBMCX.TabIndex = 0
        Me.RdBMCX.TabStop = True
        Me.RdBMCX.Text = "&MCX"
        Me.RdBMCX.UseVisualStyleBackColor = True
        '
        'ChkListBox
        '
        Me.ChkListBox.AllowDrop = True
        Me.ChkListBox.CheckOnClick = True
        Me.ChkListBox.FormattingEnabled = True
        Me.ChkListBox.Location = New System.Drawing.Point(135, 24)
        Me.ChkListBox.Name = "ChkListBox"
        Me.ChkListBox.Size = New System.Drawing.Size(101, 64)
        Me.ChkListBox.Sorted = True
        Me.ChkListBox.TabIndex = 3
        '
        'ChkAllExp
        '
        Me.ChkAllExp.AutoSize = True
        Me.ChkAllExp.Location = New System.Drawing.Point(138, 8)
        Me.ChkAllExp.Name = "ChkAllExp"
        Me.ChkAllExp.Size = New System.Drawing.Size(76, 17)
        Me.ChkAllExp.TabIndex = 4
        Me.ChkAllExp.Text = "All E&xpiries"
        Me.ChkAllExp.UseVisualStyleBackColor = True
        '
        'lblCount
        '
        Me.lblCount.AutoSize = True
        Me.lblCount.Location = New System.Drawing.Point(236, 24)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(38, 13)
        Me.lblCount.TabIndex = 10
        Me.lblCount.Text = "Count:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 44)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Scrip Name"
        '
        'txtName
        '
        Me.txtName.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtName.Location = New System.Drawing.Point(6, 63)
        Me.txtName.MaxLength = 50
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(123, 20)
        Me.txtName.TabIndex = 2
        '
        'frmAddScrip
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(410, 365)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Grid1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddScrip"
        Me.ShowIcon = False
        Me.Text = "Add Commodity Scrip"
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents ChkAllExp As System.Windows.Forms.CheckBox
    Friend WithEvents ChkListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents RdBMCX As System.Windows.Forms.RadioButton
    Friend WithEvents RdBNCDEX As System.Windows.Forms.RadioButton
    Friend WithEvents ScripName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnClrGrid As System.Windows.Forms.Button
    Friend WithEvents Exch As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ScripCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Scrip_Name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FullName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnSelect As System.Windows.Forms.Button
End Class
