<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMarketAnalCommodity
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
        Me.tabCont1 = New System.Windows.Forms.TabControl()
        Me.tabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.tabPage9 = New System.Windows.Forms.TabPage()
        Me.tabCont1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabCont1
        '
        Me.tabCont1.Controls.Add(Me.tabPage1)
        Me.tabCont1.Controls.Add(Me.TabPage2)
        Me.tabCont1.Controls.Add(Me.TabPage3)
        Me.tabCont1.Controls.Add(Me.TabPage4)
        Me.tabCont1.Controls.Add(Me.TabPage5)
        Me.tabCont1.Controls.Add(Me.TabPage6)
        Me.tabCont1.Controls.Add(Me.TabPage7)
        Me.tabCont1.Controls.Add(Me.TabPage8)
        Me.tabCont1.Controls.Add(Me.tabPage9)
        Me.tabCont1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabCont1.Location = New System.Drawing.Point(0, 0)
        Me.tabCont1.Name = "tabCont1"
        Me.tabCont1.SelectedIndex = 0
        Me.tabCont1.Size = New System.Drawing.Size(778, 283)
        Me.tabCont1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabCont1.TabIndex = 1
        '
        'tabPage1
        '
        Me.tabPage1.AutoScroll = True
        Me.tabPage1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tabPage1.Location = New System.Drawing.Point(4, 22)
        Me.tabPage1.Name = "tabPage1"
        Me.tabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPage1.Size = New System.Drawing.Size(770, 257)
        Me.tabPage1.TabIndex = 0
        Me.tabPage1.Text = "52Wk High"
        Me.tabPage1.ToolTipText = "Double click on tab to take it to a separate 52 week high"
        Me.tabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(770, 257)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "52Wk Low"
        Me.TabPage2.ToolTipText = "Double click on tab to take it to a separate 52 week low"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(770, 257)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Top Traded"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(770, 257)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Top Gainers"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(770, 257)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Top Losers"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'TabPage6
        '
        Me.TabPage6.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(770, 257)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "Traded Qty"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'TabPage7
        '
        Me.TabPage7.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(770, 257)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Text = "Traded Value"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'TabPage8
        '
        Me.TabPage8.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(770, 257)
        Me.TabPage8.TabIndex = 7
        Me.TabPage8.Text = "User Defined"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'tabPage9
        '
        Me.tabPage9.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tabPage9.Location = New System.Drawing.Point(4, 22)
        Me.tabPage9.Name = "tabPage9"
        Me.tabPage9.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPage9.Size = New System.Drawing.Size(770, 257)
        Me.tabPage9.TabIndex = 8
        Me.tabPage9.Text = "Action Watch"
        Me.tabPage9.ToolTipText = "Double click on tab to take it to a separate action watch"
        Me.tabPage9.UseVisualStyleBackColor = True
        '
        'FrmMarketAnalCommodity
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(778, 283)
        Me.Controls.Add(Me.tabCont1)
        Me.MinimumSize = New System.Drawing.Size(400, 150)
        Me.Name = "FrmMarketAnalCommodity"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Market Analysis Commodity (Action Watch is shown for scrips added in market watc" & _
    "h)"
        Me.tabCont1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabCont1 As System.Windows.Forms.TabControl
    Friend WithEvents tabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents tabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage

End Class
