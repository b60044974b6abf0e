<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTicker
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmTicker))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.txtTicker = New System.Windows.Forms.TextBox()
        Me.btnSlow = New System.Windows.Forms.Button()
        Me.btnFast = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'txtTicker
        '
        Me.txtTicker.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTicker.BackColor = System.Drawing.Color.Black
        Me.txtTicker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTicker.ForeColor = System.Drawing.Color.Lime
        Me.txtTicker.Location = New System.Drawing.Point(27, 3)
        Me.txtTicker.Name = "txtTicker"
        Me.txtTicker.ReadOnly = True
        Me.txtTicker.Size = New System.Drawing.Size(821, 20)
        Me.txtTicker.TabIndex = 0
        Me.txtTicker.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnSlow
        '
        Me.btnSlow.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSlow.Image = CType(resources.GetObject("btnSlow.Image"), System.Drawing.Image)
        Me.btnSlow.Location = New System.Drawing.Point(854, 0)
        Me.btnSlow.Name = "btnSlow"
        Me.btnSlow.Size = New System.Drawing.Size(23, 23)
        Me.btnSlow.TabIndex = 1
        Me.btnSlow.UseVisualStyleBackColor = True
        '
        'btnFast
        '
        Me.btnFast.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnFast.Image = CType(resources.GetObject("btnFast.Image"), System.Drawing.Image)
        Me.btnFast.Location = New System.Drawing.Point(0, 0)
        Me.btnFast.Name = "btnFast"
        Me.btnFast.Size = New System.Drawing.Size(24, 23)
        Me.btnFast.TabIndex = 2
        Me.btnFast.UseVisualStyleBackColor = True
        '
        'FrmTicker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(877, 23)
        Me.Controls.Add(Me.btnFast)
        Me.Controls.Add(Me.btnSlow)
        Me.Controls.Add(Me.txtTicker)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1200, 65)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(500, 45)
        Me.Name = "FrmTicker"
        Me.ShowIcon = False
        Me.Text = "Ticker"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents txtTicker As System.Windows.Forms.TextBox
    Friend WithEvents btnSlow As System.Windows.Forms.Button
    Friend WithEvents btnFast As System.Windows.Forms.Button
End Class
