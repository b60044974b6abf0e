<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MWGridSetting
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
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblRowColor = New System.Windows.Forms.Label()
        Me.chkRowResize = New System.Windows.Forms.CheckBox()
        Me.chkColumnResize = New System.Windows.Forms.CheckBox()
        Me.chkRowSelect = New System.Windows.Forms.CheckBox()
        Me.ChkRowLine = New System.Windows.Forms.CheckBox()
        Me.ChkColumnLine = New System.Windows.Forms.CheckBox()
        Me.GrBHeaderSetting = New System.Windows.Forms.GroupBox()
        Me.CmdHeaderForeColor = New System.Windows.Forms.Button()
        Me.CmdHeaderBColor = New System.Windows.Forms.Button()
        Me.CmdHeaderFont = New System.Windows.Forms.Button()
        Me.TxtHeaderSetting = New System.Windows.Forms.TextBox()
        Me.GrbGridSetting = New System.Windows.Forms.GroupBox()
        Me.lblBackColorForEvenRow = New System.Windows.Forms.Label()
        Me.CmdGridForeColor = New System.Windows.Forms.Button()
        Me.CmdGridFont = New System.Windows.Forms.Button()
        Me.TxtGridSetting = New System.Windows.Forms.TextBox()
        Me.CmdAccept = New System.Windows.Forms.Button()
        Me.CmdClose = New System.Windows.Forms.Button()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.cmdok = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GrBHeaderSetting.SuspendLayout()
        Me.GrbGridSetting.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblRowColor)
        Me.GroupBox1.Controls.Add(Me.chkRowResize)
        Me.GroupBox1.Controls.Add(Me.chkColumnResize)
        Me.GroupBox1.Controls.Add(Me.chkRowSelect)
        Me.GroupBox1.Controls.Add(Me.ChkRowLine)
        Me.GroupBox1.Controls.Add(Me.ChkColumnLine)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(161, 172)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Option Setting"
        '
        'lblRowColor
        '
        Me.lblRowColor.AutoSize = True
        Me.lblRowColor.BackColor = System.Drawing.Color.Blue
        Me.lblRowColor.Location = New System.Drawing.Point(125, 84)
        Me.lblRowColor.Name = "lblRowColor"
        Me.lblRowColor.Size = New System.Drawing.Size(28, 13)
        Me.lblRowColor.TabIndex = 6
        Me.lblRowColor.Text = "       "
        '
        'chkRowResize
        '
        Me.chkRowResize.AutoSize = True
        Me.chkRowResize.Location = New System.Drawing.Point(17, 141)
        Me.chkRowResize.Name = "chkRowResize"
        Me.chkRowResize.Size = New System.Drawing.Size(111, 17)
        Me.chkRowResize.TabIndex = 5
        Me.chkRowResize.Text = "Allow Row Resize"
        Me.chkRowResize.UseVisualStyleBackColor = True
        '
        'chkColumnResize
        '
        Me.chkColumnResize.AutoSize = True
        Me.chkColumnResize.Location = New System.Drawing.Point(17, 112)
        Me.chkColumnResize.Name = "chkColumnResize"
        Me.chkColumnResize.Size = New System.Drawing.Size(124, 17)
        Me.chkColumnResize.TabIndex = 4
        Me.chkColumnResize.Text = "Allow Column Resize"
        Me.chkColumnResize.UseVisualStyleBackColor = True
        '
        'chkRowSelect
        '
        Me.chkRowSelect.AutoSize = True
        Me.chkRowSelect.Location = New System.Drawing.Point(17, 81)
        Me.chkRowSelect.Name = "chkRowSelect"
        Me.chkRowSelect.Size = New System.Drawing.Size(109, 17)
        Me.chkRowSelect.TabIndex = 3
        Me.chkRowSelect.Text = "Allow Row Select"
        Me.chkRowSelect.UseVisualStyleBackColor = True
        '
        'ChkRowLine
        '
        Me.ChkRowLine.AutoSize = True
        Me.ChkRowLine.Location = New System.Drawing.Point(17, 48)
        Me.ChkRowLine.Name = "ChkRowLine"
        Me.ChkRowLine.Size = New System.Drawing.Size(113, 17)
        Me.ChkRowLine.TabIndex = 2
        Me.ChkRowLine.Text = "Display Row Lines"
        Me.ChkRowLine.UseVisualStyleBackColor = True
        '
        'ChkColumnLine
        '
        Me.ChkColumnLine.AutoSize = True
        Me.ChkColumnLine.Location = New System.Drawing.Point(17, 18)
        Me.ChkColumnLine.Name = "ChkColumnLine"
        Me.ChkColumnLine.Size = New System.Drawing.Size(126, 17)
        Me.ChkColumnLine.TabIndex = 1
        Me.ChkColumnLine.Text = "Display Column Lines"
        Me.ChkColumnLine.UseVisualStyleBackColor = True
        '
        'GrBHeaderSetting
        '
        Me.GrBHeaderSetting.Controls.Add(Me.CmdHeaderForeColor)
        Me.GrBHeaderSetting.Controls.Add(Me.CmdHeaderBColor)
        Me.GrBHeaderSetting.Controls.Add(Me.CmdHeaderFont)
        Me.GrBHeaderSetting.Controls.Add(Me.TxtHeaderSetting)
        Me.GrBHeaderSetting.Location = New System.Drawing.Point(169, 6)
        Me.GrBHeaderSetting.Name = "GrBHeaderSetting"
        Me.GrBHeaderSetting.Size = New System.Drawing.Size(216, 74)
        Me.GrBHeaderSetting.TabIndex = 1
        Me.GrBHeaderSetting.TabStop = False
        Me.GrBHeaderSetting.Text = "Header Setting"
        '
        'CmdHeaderForeColor
        '
        Me.CmdHeaderForeColor.Location = New System.Drawing.Point(114, 43)
        Me.CmdHeaderForeColor.Name = "CmdHeaderForeColor"
        Me.CmdHeaderForeColor.Size = New System.Drawing.Size(98, 19)
        Me.CmdHeaderForeColor.TabIndex = 3
        Me.CmdHeaderForeColor.Text = "Text Color"
        Me.CmdHeaderForeColor.UseVisualStyleBackColor = True
        '
        'CmdHeaderBColor
        '
        Me.CmdHeaderBColor.Location = New System.Drawing.Point(114, 17)
        Me.CmdHeaderBColor.Name = "CmdHeaderBColor"
        Me.CmdHeaderBColor.Size = New System.Drawing.Size(98, 19)
        Me.CmdHeaderBColor.TabIndex = 2
        Me.CmdHeaderBColor.Text = "Back Color"
        Me.CmdHeaderBColor.UseVisualStyleBackColor = True
        '
        'CmdHeaderFont
        '
        Me.CmdHeaderFont.Location = New System.Drawing.Point(6, 43)
        Me.CmdHeaderFont.Name = "CmdHeaderFont"
        Me.CmdHeaderFont.Size = New System.Drawing.Size(91, 19)
        Me.CmdHeaderFont.TabIndex = 1
        Me.CmdHeaderFont.Text = "Font"
        Me.CmdHeaderFont.UseVisualStyleBackColor = True
        '
        'TxtHeaderSetting
        '
        Me.TxtHeaderSetting.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtHeaderSetting.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtHeaderSetting.ForeColor = System.Drawing.Color.White
        Me.TxtHeaderSetting.Location = New System.Drawing.Point(6, 17)
        Me.TxtHeaderSetting.Name = "TxtHeaderSetting"
        Me.TxtHeaderSetting.ReadOnly = True
        Me.TxtHeaderSetting.Size = New System.Drawing.Size(91, 20)
        Me.TxtHeaderSetting.TabIndex = 0
        Me.TxtHeaderSetting.Text = "#######"
        '
        'GrbGridSetting
        '
        Me.GrbGridSetting.Controls.Add(Me.lblBackColorForEvenRow)
        Me.GrbGridSetting.Controls.Add(Me.CmdGridForeColor)
        Me.GrbGridSetting.Controls.Add(Me.CmdGridFont)
        Me.GrbGridSetting.Controls.Add(Me.TxtGridSetting)
        Me.GrbGridSetting.Location = New System.Drawing.Point(169, 84)
        Me.GrbGridSetting.Name = "GrbGridSetting"
        Me.GrbGridSetting.Size = New System.Drawing.Size(216, 94)
        Me.GrbGridSetting.TabIndex = 2
        Me.GrbGridSetting.TabStop = False
        Me.GrbGridSetting.Text = "Font Setting"
        '
        'lblBackColorForEvenRow
        '
        Me.lblBackColorForEvenRow.BackColor = System.Drawing.Color.Black
        Me.lblBackColorForEvenRow.ForeColor = System.Drawing.Color.White
        Me.lblBackColorForEvenRow.Location = New System.Drawing.Point(6, 44)
        Me.lblBackColorForEvenRow.Name = "lblBackColorForEvenRow"
        Me.lblBackColorForEvenRow.Size = New System.Drawing.Size(203, 16)
        Me.lblBackColorForEvenRow.TabIndex = 4
        Me.lblBackColorForEvenRow.Text = "Back Color For Even Rows"
        '
        'CmdGridForeColor
        '
        Me.CmdGridForeColor.Location = New System.Drawing.Point(114, 69)
        Me.CmdGridForeColor.Name = "CmdGridForeColor"
        Me.CmdGridForeColor.Size = New System.Drawing.Size(96, 19)
        Me.CmdGridForeColor.TabIndex = 3
        Me.CmdGridForeColor.Text = "Text Color"
        Me.CmdGridForeColor.UseVisualStyleBackColor = True
        '
        'CmdGridFont
        '
        Me.CmdGridFont.Location = New System.Drawing.Point(8, 69)
        Me.CmdGridFont.Name = "CmdGridFont"
        Me.CmdGridFont.Size = New System.Drawing.Size(91, 21)
        Me.CmdGridFont.TabIndex = 1
        Me.CmdGridFont.Text = "Font"
        Me.CmdGridFont.UseVisualStyleBackColor = True
        '
        'TxtGridSetting
        '
        Me.TxtGridSetting.BackColor = System.Drawing.Color.Black
        Me.TxtGridSetting.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtGridSetting.ForeColor = System.Drawing.Color.White
        Me.TxtGridSetting.Location = New System.Drawing.Point(6, 19)
        Me.TxtGridSetting.Name = "TxtGridSetting"
        Me.TxtGridSetting.ReadOnly = True
        Me.TxtGridSetting.Size = New System.Drawing.Size(206, 20)
        Me.TxtGridSetting.TabIndex = 0
        Me.TxtGridSetting.Text = "Back Color For Odd Rows"
        '
        'CmdAccept
        '
        Me.CmdAccept.Location = New System.Drawing.Point(311, 184)
        Me.CmdAccept.Name = "CmdAccept"
        Me.CmdAccept.Size = New System.Drawing.Size(74, 21)
        Me.CmdAccept.TabIndex = 5
        Me.CmdAccept.Text = "&Apply"
        Me.CmdAccept.UseVisualStyleBackColor = True
        '
        'CmdClose
        '
        Me.CmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdClose.Location = New System.Drawing.Point(237, 184)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(74, 21)
        Me.CmdClose.TabIndex = 4
        Me.CmdClose.Text = "&Cancel"
        Me.CmdClose.UseVisualStyleBackColor = True
        '
        'cmdok
        '
        Me.cmdok.Location = New System.Drawing.Point(163, 184)
        Me.cmdok.Name = "cmdok"
        Me.cmdok.Size = New System.Drawing.Size(74, 21)
        Me.cmdok.TabIndex = 3
        Me.cmdok.Text = "&OK"
        Me.cmdok.UseVisualStyleBackColor = True
        '
        'MWGridSetting
        '
        Me.AcceptButton = Me.cmdok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CmdClose
        Me.ClientSize = New System.Drawing.Size(389, 209)
        Me.Controls.Add(Me.cmdok)
        Me.Controls.Add(Me.CmdClose)
        Me.Controls.Add(Me.CmdAccept)
        Me.Controls.Add(Me.GrbGridSetting)
        Me.Controls.Add(Me.GrBHeaderSetting)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MWGridSetting"
        Me.ShowIcon = False
        Me.Text = "Font Settings"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GrBHeaderSetting.ResumeLayout(False)
        Me.GrBHeaderSetting.PerformLayout()
        Me.GrbGridSetting.ResumeLayout(False)
        Me.GrbGridSetting.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ChkRowLine As System.Windows.Forms.CheckBox
    Friend WithEvents ChkColumnLine As System.Windows.Forms.CheckBox
    Friend WithEvents GrBHeaderSetting As System.Windows.Forms.GroupBox
    Friend WithEvents GrbGridSetting As System.Windows.Forms.GroupBox
    Friend WithEvents CmdAccept As System.Windows.Forms.Button
    Friend WithEvents CmdClose As System.Windows.Forms.Button
    Friend WithEvents TxtHeaderSetting As System.Windows.Forms.TextBox
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents CmdHeaderFont As System.Windows.Forms.Button
    Friend WithEvents CmdHeaderForeColor As System.Windows.Forms.Button
    Friend WithEvents CmdHeaderBColor As System.Windows.Forms.Button
    Friend WithEvents CmdGridFont As System.Windows.Forms.Button
    Friend WithEvents TxtGridSetting As System.Windows.Forms.TextBox
    Friend WithEvents CmdGridForeColor As System.Windows.Forms.Button
    Friend WithEvents chkRowSelect As System.Windows.Forms.CheckBox
    Friend WithEvents chkRowResize As System.Windows.Forms.CheckBox
    Friend WithEvents chkColumnResize As System.Windows.Forms.CheckBox
    Friend WithEvents cmdok As System.Windows.Forms.Button
    Friend WithEvents lblRowColor As System.Windows.Forms.Label
    Friend WithEvents lblBackColorForEvenRow As System.Windows.Forms.Label
End Class
