<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCriteriaBuilder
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
        Me.btnTest = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnLoad = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.btnUndo = New System.Windows.Forms.Button()
        Me.btnOperands1 = New System.Windows.Forms.Button()
        Me.btnOperands2 = New System.Windows.Forms.Button()
        Me.btnOperands3 = New System.Windows.Forms.Button()
        Me.btnOperands4 = New System.Windows.Forms.Button()
        Me.btnOperands5 = New System.Windows.Forms.Button()
        Me.btnOperands6 = New System.Windows.Forms.Button()
        Me.btnOperands7 = New System.Windows.Forms.Button()
        Me.btnOperands8 = New System.Windows.Forms.Button()
        Me.btnOperands9 = New System.Windows.Forms.Button()
        Me.btnOperands10 = New System.Windows.Forms.Button()
        Me.btnOperands11 = New System.Windows.Forms.Button()
        Me.btnOperands12 = New System.Windows.Forms.Button()
        Me.btnOperands13 = New System.Windows.Forms.Button()
        Me.btnOperands14 = New System.Windows.Forms.Button()
        Me.txtQuery = New System.Windows.Forms.TextBox()
        Me.lstVariables = New System.Windows.Forms.ListBox()
        Me.lstValues = New System.Windows.Forms.ListBox()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.lblTrueFalse = New System.Windows.Forms.Label()
        Me.OFD1 = New System.Windows.Forms.OpenFileDialog()
        Me.SFD1 = New System.Windows.Forms.SaveFileDialog()
        Me.SuspendLayout()
        '
        'btnTest
        '
        Me.btnTest.Location = New System.Drawing.Point(249, 114)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(59, 22)
        Me.btnTest.TabIndex = 17
        Me.btnTest.Text = "Test"
        Me.btnTest.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(183, 316)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(59, 22)
        Me.btnOK.TabIndex = 20
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(247, 316)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(59, 22)
        Me.btnClose.TabIndex = 21
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnLoad
        '
        Me.btnLoad.Location = New System.Drawing.Point(183, 342)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.Size = New System.Drawing.Size(59, 22)
        Me.btnLoad.TabIndex = 22
        Me.btnLoad.Text = "Load"
        Me.btnLoad.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(247, 342)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(59, 22)
        Me.btnSave.TabIndex = 23
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnHelp
        '
        Me.btnHelp.Enabled = False
        Me.btnHelp.Location = New System.Drawing.Point(183, 369)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(59, 22)
        Me.btnHelp.TabIndex = 24
        Me.btnHelp.Text = "Help"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'btnUndo
        '
        Me.btnUndo.Enabled = False
        Me.btnUndo.Location = New System.Drawing.Point(247, 369)
        Me.btnUndo.Name = "btnUndo"
        Me.btnUndo.Size = New System.Drawing.Size(59, 22)
        Me.btnUndo.TabIndex = 25
        Me.btnUndo.Text = "Undo"
        Me.btnUndo.UseVisualStyleBackColor = True
        '
        'btnOperands1
        '
        Me.btnOperands1.Location = New System.Drawing.Point(8, 87)
        Me.btnOperands1.Name = "btnOperands1"
        Me.btnOperands1.Size = New System.Drawing.Size(15, 22)
        Me.btnOperands1.TabIndex = 1
        Me.btnOperands1.Text = "+"
        Me.btnOperands1.UseVisualStyleBackColor = True
        '
        'btnOperands2
        '
        Me.btnOperands2.Location = New System.Drawing.Point(22, 87)
        Me.btnOperands2.Name = "btnOperands2"
        Me.btnOperands2.Size = New System.Drawing.Size(15, 22)
        Me.btnOperands2.TabIndex = 2
        Me.btnOperands2.Text = "-"
        Me.btnOperands2.UseVisualStyleBackColor = True
        '
        'btnOperands3
        '
        Me.btnOperands3.Location = New System.Drawing.Point(36, 87)
        Me.btnOperands3.Name = "btnOperands3"
        Me.btnOperands3.Size = New System.Drawing.Size(15, 22)
        Me.btnOperands3.TabIndex = 3
        Me.btnOperands3.Text = "*"
        Me.btnOperands3.UseVisualStyleBackColor = True
        '
        'btnOperands4
        '
        Me.btnOperands4.Location = New System.Drawing.Point(50, 87)
        Me.btnOperands4.Name = "btnOperands4"
        Me.btnOperands4.Size = New System.Drawing.Size(15, 22)
        Me.btnOperands4.TabIndex = 4
        Me.btnOperands4.Text = "/"
        Me.btnOperands4.UseVisualStyleBackColor = True
        '
        'btnOperands5
        '
        Me.btnOperands5.Location = New System.Drawing.Point(67, 87)
        Me.btnOperands5.Name = "btnOperands5"
        Me.btnOperands5.Size = New System.Drawing.Size(15, 22)
        Me.btnOperands5.TabIndex = 5
        Me.btnOperands5.Text = "="
        Me.btnOperands5.UseVisualStyleBackColor = True
        '
        'btnOperands6
        '
        Me.btnOperands6.Location = New System.Drawing.Point(81, 87)
        Me.btnOperands6.Name = "btnOperands6"
        Me.btnOperands6.Size = New System.Drawing.Size(15, 22)
        Me.btnOperands6.TabIndex = 6
        Me.btnOperands6.Text = ">"
        Me.btnOperands6.UseVisualStyleBackColor = True
        '
        'btnOperands7
        '
        Me.btnOperands7.Location = New System.Drawing.Point(95, 87)
        Me.btnOperands7.Name = "btnOperands7"
        Me.btnOperands7.Size = New System.Drawing.Size(15, 22)
        Me.btnOperands7.TabIndex = 7
        Me.btnOperands7.Text = "<"
        Me.btnOperands7.UseVisualStyleBackColor = True
        '
        'btnOperands8
        '
        Me.btnOperands8.Location = New System.Drawing.Point(109, 87)
        Me.btnOperands8.Name = "btnOperands8"
        Me.btnOperands8.Size = New System.Drawing.Size(15, 22)
        Me.btnOperands8.TabIndex = 8
        Me.btnOperands8.Text = "<>"
        Me.btnOperands8.UseVisualStyleBackColor = True
        '
        'btnOperands9
        '
        Me.btnOperands9.Location = New System.Drawing.Point(126, 87)
        Me.btnOperands9.Name = "btnOperands9"
        Me.btnOperands9.Size = New System.Drawing.Size(40, 22)
        Me.btnOperands9.TabIndex = 9
        Me.btnOperands9.Text = "AND"
        Me.btnOperands9.UseVisualStyleBackColor = True
        '
        'btnOperands10
        '
        Me.btnOperands10.Location = New System.Drawing.Point(165, 87)
        Me.btnOperands10.Name = "btnOperands10"
        Me.btnOperands10.Size = New System.Drawing.Size(33, 22)
        Me.btnOperands10.TabIndex = 10
        Me.btnOperands10.Text = "OR"
        Me.btnOperands10.UseVisualStyleBackColor = True
        '
        'btnOperands11
        '
        Me.btnOperands11.Location = New System.Drawing.Point(198, 87)
        Me.btnOperands11.Name = "btnOperands11"
        Me.btnOperands11.Size = New System.Drawing.Size(40, 22)
        Me.btnOperands11.TabIndex = 11
        Me.btnOperands11.Text = "NOT"
        Me.btnOperands11.UseVisualStyleBackColor = True
        '
        'btnOperands12
        '
        Me.btnOperands12.Location = New System.Drawing.Point(237, 87)
        Me.btnOperands12.Name = "btnOperands12"
        Me.btnOperands12.Size = New System.Drawing.Size(40, 22)
        Me.btnOperands12.TabIndex = 12
        Me.btnOperands12.Text = "LIKE"
        Me.btnOperands12.UseVisualStyleBackColor = True
        '
        'btnOperands13
        '
        Me.btnOperands13.Location = New System.Drawing.Point(279, 87)
        Me.btnOperands13.Name = "btnOperands13"
        Me.btnOperands13.Size = New System.Drawing.Size(15, 22)
        Me.btnOperands13.TabIndex = 13
        Me.btnOperands13.Text = "("
        Me.btnOperands13.UseVisualStyleBackColor = True
        '
        'btnOperands14
        '
        Me.btnOperands14.Location = New System.Drawing.Point(293, 87)
        Me.btnOperands14.Name = "btnOperands14"
        Me.btnOperands14.Size = New System.Drawing.Size(15, 22)
        Me.btnOperands14.TabIndex = 14
        Me.btnOperands14.Text = ")"
        Me.btnOperands14.UseVisualStyleBackColor = True
        '
        'txtQuery
        '
        Me.txtQuery.Location = New System.Drawing.Point(8, 7)
        Me.txtQuery.Multiline = True
        Me.txtQuery.Name = "txtQuery"
        Me.txtQuery.Size = New System.Drawing.Size(300, 75)
        Me.txtQuery.TabIndex = 0
        '
        'lstVariables
        '
        Me.lstVariables.FormattingEnabled = True
        Me.lstVariables.Location = New System.Drawing.Point(10, 114)
        Me.lstVariables.Name = "lstVariables"
        Me.lstVariables.Size = New System.Drawing.Size(167, 277)
        Me.lstVariables.TabIndex = 15
        '
        'lstValues
        '
        Me.lstValues.FormattingEnabled = True
        Me.lstValues.Location = New System.Drawing.Point(185, 160)
        Me.lstValues.Name = "lstValues"
        Me.lstValues.Size = New System.Drawing.Size(123, 95)
        Me.lstValues.TabIndex = 19
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(185, 114)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(59, 22)
        Me.btnClear.TabIndex = 16
        Me.btnClear.Text = "Clear"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'lblTrueFalse
        '
        Me.lblTrueFalse.AutoSize = True
        Me.lblTrueFalse.Location = New System.Drawing.Point(249, 139)
        Me.lblTrueFalse.Name = "lblTrueFalse"
        Me.lblTrueFalse.Size = New System.Drawing.Size(59, 13)
        Me.lblTrueFalse.TabIndex = 18
        Me.lblTrueFalse.Text = "True/False"
        '
        'OFD1
        '
        Me.OFD1.FileName = "OpenFileDialog1"
        '
        'frmCriteriaBuilder
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(315, 399)
        Me.Controls.Add(Me.lblTrueFalse)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.lstValues)
        Me.Controls.Add(Me.lstVariables)
        Me.Controls.Add(Me.txtQuery)
        Me.Controls.Add(Me.btnTest)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnLoad)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnUndo)
        Me.Controls.Add(Me.btnOperands1)
        Me.Controls.Add(Me.btnOperands2)
        Me.Controls.Add(Me.btnOperands3)
        Me.Controls.Add(Me.btnOperands4)
        Me.Controls.Add(Me.btnOperands5)
        Me.Controls.Add(Me.btnOperands6)
        Me.Controls.Add(Me.btnOperands7)
        Me.Controls.Add(Me.btnOperands8)
        Me.Controls.Add(Me.btnOperands9)
        Me.Controls.Add(Me.btnOperands10)
        Me.Controls.Add(Me.btnOperands11)
        Me.Controls.Add(Me.btnOperands12)
        Me.Controls.Add(Me.btnOperands13)
        Me.Controls.Add(Me.btnOperands14)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCriteriaBuilder"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Criteria Builder"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtQuery As System.Windows.Forms.TextBox
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnLoad As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents btnUndo As System.Windows.Forms.Button
    Friend WithEvents btnOperands1 As System.Windows.Forms.Button
    Friend WithEvents btnOperands2 As System.Windows.Forms.Button
    Friend WithEvents btnOperands3 As System.Windows.Forms.Button
    Friend WithEvents btnOperands4 As System.Windows.Forms.Button
    Friend WithEvents btnOperands5 As System.Windows.Forms.Button
    Friend WithEvents btnOperands6 As System.Windows.Forms.Button
    Friend WithEvents btnOperands7 As System.Windows.Forms.Button
    Friend WithEvents btnOperands8 As System.Windows.Forms.Button
    Friend WithEvents btnOperands9 As System.Windows.Forms.Button
    Friend WithEvents btnOperands10 As System.Windows.Forms.Button
    Friend WithEvents btnOperands11 As System.Windows.Forms.Button
    Friend WithEvents btnOperands12 As System.Windows.Forms.Button
    Friend WithEvents btnOperands13 As System.Windows.Forms.Button
    Friend WithEvents btnOperands14 As System.Windows.Forms.Button
    Friend WithEvents lstVariables As System.Windows.Forms.ListBox
    Friend WithEvents lstValues As System.Windows.Forms.ListBox
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents lblTrueFalse As System.Windows.Forms.Label
    Friend WithEvents OFD1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SFD1 As System.Windows.Forms.SaveFileDialog

End Class
