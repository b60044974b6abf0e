<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChartSetting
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblDownColor1 = New System.Windows.Forms.Label()
        Me.lblDownColor = New System.Windows.Forms.Label()
        Me.lblUpColor1 = New System.Windows.Forms.Label()
        Me.lblUpColor = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.CD1 = New System.Windows.Forms.ColorDialog()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblDownColor1)
        Me.GroupBox1.Controls.Add(Me.lblDownColor)
        Me.GroupBox1.Controls.Add(Me.lblUpColor1)
        Me.GroupBox1.Controls.Add(Me.lblUpColor)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 30)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(257, 85)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Chart color"
        '
        'lblDownColor1
        '
        Me.lblDownColor1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblDownColor1.ForeColor = System.Drawing.Color.Maroon
        Me.lblDownColor1.Location = New System.Drawing.Point(123, 54)
        Me.lblDownColor1.Name = "lblDownColor1"
        Me.lblDownColor1.Size = New System.Drawing.Size(81, 11)
        Me.lblDownColor1.TabIndex = 3
        '
        'lblDownColor
        '
        Me.lblDownColor.AutoSize = True
        Me.lblDownColor.Location = New System.Drawing.Point(3, 51)
        Me.lblDownColor.Name = "lblDownColor"
        Me.lblDownColor.Size = New System.Drawing.Size(61, 13)
        Me.lblDownColor.TabIndex = 2
        Me.lblDownColor.Text = "Down color"
        '
        'lblUpColor1
        '
        Me.lblUpColor1.BackColor = System.Drawing.Color.Lime
        Me.lblUpColor1.Location = New System.Drawing.Point(123, 22)
        Me.lblUpColor1.Name = "lblUpColor1"
        Me.lblUpColor1.Size = New System.Drawing.Size(81, 11)
        Me.lblUpColor1.TabIndex = 1
        '
        'lblUpColor
        '
        Me.lblUpColor.AutoSize = True
        Me.lblUpColor.Location = New System.Drawing.Point(3, 22)
        Me.lblUpColor.Name = "lblUpColor"
        Me.lblUpColor.Size = New System.Drawing.Size(47, 13)
        Me.lblUpColor.TabIndex = 0
        Me.lblUpColor.Text = "Up color"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(110, 121)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(76, 22)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(198, 122)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(71, 22)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'ChartSetting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 165)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "ChartSetting"
        Me.Text = "Chart color"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lblDownColor1 As Label
    Friend WithEvents lblDownColor As Label
    Friend WithEvents lblUpColor1 As Label
    Friend WithEvents lblUpColor As Label
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents CD1 As ColorDialog
End Class
