' Designer half of frmStoch, building a small fixed-size, centred dialog with no control box. It
' holds three QUAVOTRA input fields for the K, K slow and D periods, plus OK and Cancel buttons.
' Dispose releases the components container and then the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStoch
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only when called through Dispose, not from the finalizer, where
        ' other managed objects may already be gone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose runs even when components is Nothing or the call comes from the
        ' finalizer.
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
        Me.Label3 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.quavotraKPeriods = New MyChart.QUAVOTRA
        Me.quavotraKSPeriods = New MyChart.QUAVOTRA
        Me.quavotraDPeriods = New MyChart.QUAVOTRA
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "K Periods"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "K Slow Periods"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 66)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "D Periods"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(34, 95)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(48, 21)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(100, 95)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(49, 21)
        Me.Button2.TabIndex = 7
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'quavotraKPeriods
        '
        Me.quavotraKPeriods.AllowNegative = False
        Me.quavotraKPeriods.AllowSpaces = False
        Me.quavotraKPeriods.AllowSplChars = False
        Me.quavotraKPeriods.CaseType = MyChart.QUAVOTRA.eCase.Mixed
        Me.quavotraKPeriods.DataType = MyChart.QUAVOTRA.MyStringType.Numeric
        Me.quavotraKPeriods.DecimalPlaces = 0
        Me.quavotraKPeriods.Location = New System.Drawing.Point(97, 4)
        Me.quavotraKPeriods.MaxLength = 2
        Me.quavotraKPeriods.Name = "quavotraKPeriods"
        Me.quavotraKPeriods.Required = False
        Me.quavotraKPeriods.Size = New System.Drawing.Size(52, 20)
        Me.quavotraKPeriods.TabIndex = 8
        Me.quavotraKPeriods.TabOnReturnKey = True
        '
        'quavotraKSPeriods
        '
        Me.quavotraKSPeriods.AllowNegative = False
        Me.quavotraKSPeriods.AllowSpaces = False
        Me.quavotraKSPeriods.AllowSplChars = False
        Me.quavotraKSPeriods.CaseType = MyChart.QUAVOTRA.eCase.Mixed
        Me.quavotraKSPeriods.DataType = MyChart.QUAVOTRA.MyStringType.Numeric
        Me.quavotraKSPeriods.DecimalPlaces = 0
        Me.quavotraKSPeriods.Location = New System.Drawing.Point(97, 32)
        Me.quavotraKSPeriods.MaxLength = 2
        Me.quavotraKSPeriods.Name = "quavotraKSPeriods"
        Me.quavotraKSPeriods.Required = False
        Me.quavotraKSPeriods.Size = New System.Drawing.Size(52, 20)
        Me.quavotraKSPeriods.TabIndex = 9
        Me.quavotraKSPeriods.TabOnReturnKey = True
        '
        'quavotraDPeriods
        '
        Me.quavotraDPeriods.AllowNegative = False
        Me.quavotraDPeriods.AllowSpaces = False
        Me.quavotraDPeriods.AllowSplChars = False
        Me.quavotraDPeriods.CaseType = MyChart.QUAVOTRA.eCase.Mixed
        Me.quavotraDPeriods.DataType = MyChart.QUAVOTRA.MyStringType.Numeric
        Me.quavotraDPeriods.DecimalPlaces = 0
        Me.quavotraDPeriods.Location = New System.Drawing.Point(97, 60)
        Me.quavotraDPeriods.MaxLength = 2
        Me.quavotraDPeriods.Name = "quavotraDPeriods"
        Me.quavotraDPeriods.Required = False
        Me.quavotraDPeriods.Size = New System.Drawing.Size(51, 20)
        Me.quavotraDPeriods.TabIndex = 10
        Me.quavotraDPeriods.TabOnReturnKey = True
        '
        'frmStoch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(160, 126)
        Me.ControlBox = False
        Me.Controls.Add(Me.quavotraDPeriods)
        Me.Controls.Add(Me.quavotraKSPeriods)
        Me.Controls.Add(Me.quavotraKPeriods)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmStoch"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Stochastics"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses in frmStoch can bind to these controls.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    ''' <summary>
    ''' InitializeComponent sets all three period fields to Numeric, with MaxLength 2, zero decimal
    ''' places and negatives disallowed.
    ''' </summary>
    Friend WithEvents quavotraKPeriods As MyChart.QUAVOTRA
    Friend WithEvents quavotraKSPeriods As MyChart.QUAVOTRA
    Friend WithEvents quavotraDPeriods As MyChart.QUAVOTRA
End Class
