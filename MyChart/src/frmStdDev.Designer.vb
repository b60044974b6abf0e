<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStd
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStd))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.quavotraMAP = New MyChart.QUAVOTRA
        Me.quavotraNOSD = New MyChart.QUAVOTRA
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(123, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Moving Average Periods"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(111, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "No. of Std. Deviations"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 81)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(112, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Moving Average Type"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(138, 77)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(87, 21)
        Me.ComboBox1.TabIndex = 5
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(69, 114)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(81, 22)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(156, 114)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(69, 22)
        Me.Button2.TabIndex = 7
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'quavotraMAP
        '
        Me.quavotraMAP.AllowNegative = False
        Me.quavotraMAP.AllowSpaces = False
        Me.quavotraMAP.AllowSplChars = False
        Me.quavotraMAP.CaseType = MyChart.QUAVOTRA.eCase.Mixed
        Me.quavotraMAP.DataType = MyChart.QUAVOTRA.MyStringType.Numeric
        Me.quavotraMAP.DecimalPlaces = 0
        Me.quavotraMAP.Location = New System.Drawing.Point(138, 9)
        Me.quavotraMAP.MaxLength = 2
        Me.quavotraMAP.Name = "quavotraMAP"
        Me.quavotraMAP.Required = False
        Me.quavotraMAP.Size = New System.Drawing.Size(87, 20)
        Me.quavotraMAP.TabIndex = 8
        Me.quavotraMAP.TabOnReturnKey = True
        '
        'quavotraNOSD
        '
        Me.quavotraNOSD.AllowNegative = False
        Me.quavotraNOSD.AllowSpaces = False
        Me.quavotraNOSD.AllowSplChars = False
        Me.quavotraNOSD.CaseType = MyChart.QUAVOTRA.eCase.Mixed
        Me.quavotraNOSD.DataType = MyChart.QUAVOTRA.MyStringType.Numeric
        Me.quavotraNOSD.DecimalPlaces = 0
        Me.quavotraNOSD.Location = New System.Drawing.Point(138, 44)
        Me.quavotraNOSD.Name = "quavotraNOSD"
        Me.quavotraNOSD.Required = False
        Me.quavotraNOSD.Size = New System.Drawing.Size(87, 20)
        Me.quavotraNOSD.TabIndex = 9
        Me.quavotraNOSD.TabOnReturnKey = True
        '
        'frmStd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(235, 142)
        Me.Controls.Add(Me.quavotraNOSD)
        Me.Controls.Add(Me.quavotraMAP)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmStd"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Standard Deviations"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents quavotraMAP As MyChart.QUAVOTRA
    Friend WithEvents quavotraNOSD As MyChart.QUAVOTRA
End Class
