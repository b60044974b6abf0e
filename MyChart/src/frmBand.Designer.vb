<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBand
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
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.quavotraPeriods = New QUAVOTRA
        Me.quavotraDeviation = New QUAVOTRA
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(2, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "No. of Periods"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(2, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(111, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "No. of Std. Deviations"
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(56, 70)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(55, 19)
        Me.btnOk.TabIndex = 4
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(127, 69)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(56, 20)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'quavotraPeriods
        '
        Me.quavotraPeriods.AllowNegative = False
        Me.quavotraPeriods.AllowSpaces = False
        Me.quavotraPeriods.AllowSplChars = False
        Me.quavotraPeriods.CaseType = QUAVOTRA.eCase.Mixed
        Me.quavotraPeriods.DataType = QUAVOTRA.MyStringType.Numeric
        Me.quavotraPeriods.DecimalPlaces = 0
        Me.quavotraPeriods.Location = New System.Drawing.Point(119, 6)
        Me.quavotraPeriods.MaxLength = 2
        Me.quavotraPeriods.Name = "quavotraPeriods"
        Me.quavotraPeriods.Required = False
        Me.quavotraPeriods.Size = New System.Drawing.Size(64, 20)
        Me.quavotraPeriods.TabIndex = 6
        Me.quavotraPeriods.TabOnReturnKey = True
        '
        'quavotraDeviation
        '
        Me.quavotraDeviation.AllowNegative = False
        Me.quavotraDeviation.AllowSpaces = False
        Me.quavotraDeviation.AllowSplChars = False
        Me.quavotraDeviation.CaseType = QUAVOTRA.eCase.Mixed
        Me.quavotraDeviation.DataType = QUAVOTRA.MyStringType.Numeric
        Me.quavotraDeviation.DecimalPlaces = 0
        Me.quavotraDeviation.Location = New System.Drawing.Point(119, 36)
        Me.quavotraDeviation.MaxLength = 2
        Me.quavotraDeviation.Name = "quavotraDeviation"
        Me.quavotraDeviation.Required = False
        Me.quavotraDeviation.Size = New System.Drawing.Size(64, 20)
        Me.quavotraDeviation.TabIndex = 7
        Me.quavotraDeviation.TabOnReturnKey = True
        '
        'frmBand
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(202, 95)
        Me.ControlBox = False
        Me.Controls.Add(Me.quavotraDeviation)
        Me.Controls.Add(Me.quavotraPeriods)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Name = "frmBand"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Bolinger Band"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents quavotraPeriods As MyChart.QUAVOTRA
    Friend WithEvents quavotraDeviation As MyChart.QUAVOTRA
End Class
