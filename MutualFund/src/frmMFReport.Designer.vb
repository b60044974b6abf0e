<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMFReport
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
        Me.components = New System.ComponentModel.Container()
        Me.TabCtrl = New System.Windows.Forms.TabControl()
        Me.TabOrders = New System.Windows.Forms.TabPage()
        Me.TabHolding = New System.Windows.Forms.TabPage()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.TabCtrl.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabCtrl
        '
        Me.TabCtrl.Controls.Add(Me.TabOrders)
        Me.TabCtrl.Controls.Add(Me.TabHolding)
        Me.TabCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabCtrl.Location = New System.Drawing.Point(0, 0)
        Me.TabCtrl.Name = "TabCtrl"
        Me.TabCtrl.SelectedIndex = 0
        Me.TabCtrl.Size = New System.Drawing.Size(864, 281)
        Me.TabCtrl.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabCtrl.TabIndex = 0
        '
        'TabOrders
        '
        Me.TabOrders.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabOrders.Location = New System.Drawing.Point(4, 22)
        Me.TabOrders.Name = "TabOrders"
        Me.TabOrders.Padding = New System.Windows.Forms.Padding(3)
        Me.TabOrders.Size = New System.Drawing.Size(856, 308)
        Me.TabOrders.TabIndex = 0
        Me.TabOrders.Text = "Orders"
        Me.TabOrders.UseVisualStyleBackColor = True
        '
        'TabHolding
        '
        Me.TabHolding.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.TabHolding.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabHolding.Location = New System.Drawing.Point(4, 22)
        Me.TabHolding.Name = "TabHolding"
        Me.TabHolding.Padding = New System.Windows.Forms.Padding(3)
        Me.TabHolding.Size = New System.Drawing.Size(856, 255)
        Me.TabHolding.TabIndex = 1
        Me.TabHolding.Text = "Holding"
        Me.TabHolding.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1
        '
        'frmMFReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(864, 281)
        Me.Controls.Add(Me.TabCtrl)
        Me.KeyPreview = True
        Me.Name = "frmMFReport"
        Me.ShowIcon = False
        Me.Text = "Mutual Fund Reports"
        Me.TabCtrl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabCtrl As System.Windows.Forms.TabControl
    Friend WithEvents TabOrders As System.Windows.Forms.TabPage
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents SDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents TabHolding As System.Windows.Forms.TabPage

End Class
