<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMACD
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.chkHis = New System.Windows.Forms.CheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.quavotraMAPS = New MyChart.QUAVOTRA
        Me.quavotraMAPL = New MyChart.QUAVOTRA
        Me.quavotraSP = New MyChart.QUAVOTRA
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(157, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Moving Average Periods (Short)"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(79, 108)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(77, 20)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(162, 107)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(79, 21)
        Me.Button2.TabIndex = 7
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'chkHis
        '
        Me.chkHis.AutoSize = True
        Me.chkHis.Location = New System.Drawing.Point(134, 84)
        Me.chkHis.Name = "chkHis"
        Me.chkHis.Size = New System.Drawing.Size(107, 17)
        Me.chkHis.TabIndex = 8
        Me.chkHis.Text = "MACD Histogram"
        Me.chkHis.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(156, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Moving Average Periods (Long)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 65)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Signal Periods"
        '
        'quavotraMAPS
        '
        Me.quavotraMAPS.AllowNegative = False
        Me.quavotraMAPS.AllowSpaces = False
        Me.quavotraMAPS.AllowSplChars = False
        Me.quavotraMAPS.CaseType = MyChart.QUAVOTRA.eCase.Mixed
        Me.quavotraMAPS.DataType = MyChart.QUAVOTRA.MyStringType.Numeric
        Me.quavotraMAPS.DecimalPlaces = 0
        Me.quavotraMAPS.Location = New System.Drawing.Point(166, 4)
        Me.quavotraMAPS.MaxLength = 2
        Me.quavotraMAPS.Name = "quavotraMAPS"
        Me.quavotraMAPS.Required = False
        Me.quavotraMAPS.Size = New System.Drawing.Size(75, 20)
        Me.quavotraMAPS.TabIndex = 14
        Me.quavotraMAPS.TabOnReturnKey = True
        '
        'quavotraMAPL
        '
        Me.quavotraMAPL.AllowNegative = False
        Me.quavotraMAPL.AllowSpaces = False
        Me.quavotraMAPL.AllowSplChars = False
        Me.quavotraMAPL.CaseType = MyChart.QUAVOTRA.eCase.Mixed
        Me.quavotraMAPL.DataType = MyChart.QUAVOTRA.MyStringType.Numeric
        Me.quavotraMAPL.DecimalPlaces = 0
        Me.quavotraMAPL.Location = New System.Drawing.Point(166, 31)
        Me.quavotraMAPL.MaxLength = 2
        Me.quavotraMAPL.Name = "quavotraMAPL"
        Me.quavotraMAPL.Required = False
        Me.quavotraMAPL.Size = New System.Drawing.Size(75, 20)
        Me.quavotraMAPL.TabIndex = 15
        Me.quavotraMAPL.TabOnReturnKey = True
        '
        'quavotraSP
        '
        Me.quavotraSP.AllowNegative = False
        Me.quavotraSP.AllowSpaces = False
        Me.quavotraSP.AllowSplChars = False
        Me.quavotraSP.CaseType = MyChart.QUAVOTRA.eCase.Mixed
        Me.quavotraSP.DataType = MyChart.QUAVOTRA.MyStringType.Numeric
        Me.quavotraSP.DecimalPlaces = 0
        Me.quavotraSP.Location = New System.Drawing.Point(166, 58)
        Me.quavotraSP.MaxLength = 2
        Me.quavotraSP.Name = "quavotraSP"
        Me.quavotraSP.Required = False
        Me.quavotraSP.Size = New System.Drawing.Size(75, 20)
        Me.quavotraSP.TabIndex = 16
        Me.quavotraSP.TabOnReturnKey = True
        '
        'frmMACD
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(260, 133)
        Me.ControlBox = False
        Me.Controls.Add(Me.quavotraSP)
        Me.Controls.Add(Me.quavotraMAPL)
        Me.Controls.Add(Me.quavotraMAPS)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.chkHis)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmMACD"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MACD"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents chkHis As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents quavotraMAPS As MyChart.QUAVOTRA
    Friend WithEvents quavotraMAPL As MyChart.QUAVOTRA
    Friend WithEvents quavotraSP As MyChart.QUAVOTRA
End Class
