<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewChart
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
        Me.CtlChart1 = New TSChart.ctlChart
        Me.lblWaitSine = New System.Windows.Forms.Label
        Me.ScripAdd1 = New ScripAdd
        Me.lblMessage = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'CtlChart1
        '
        Me.CtlChart1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.CtlChart1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CtlChart1.BackColor = System.Drawing.Color.Black
        Me.CtlChart1.ChartData = Nothing
        Me.CtlChart1.ChartDrawType = TSChart.ctlChart.enumChartDrawType.None
        Me.CtlChart1.ChartType = TSChart.ctlChart.eChartType.None
        Me.CtlChart1.Exchange = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CtlChart1.ExchType = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CtlChart1.HistoricalChart = Nothing
        Me.CtlChart1.LastThreeDayChartData = Nothing
        Me.CtlChart1.LocalIndicatorFilePath = "C:\Program Files\Microsoft Visual Studio 9.0\Common7\IDE\ChartStudy.txt"
        Me.CtlChart1.Location = New System.Drawing.Point(0, 27)
        Me.CtlChart1.Margin = New System.Windows.Forms.Padding(0)
        Me.CtlChart1.Name = "CtlChart1"
        Me.CtlChart1.NumberDivider = CType(100, UInteger)
        Me.CtlChart1.Open = 0
        Me.CtlChart1.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.CtlChart1.PClose = 0
        Me.CtlChart1.ScripCode = 0
        Me.CtlChart1.ScripSymbol = Nothing
        Me.CtlChart1.ShowVolumePanel = False
        Me.CtlChart1.Size = New System.Drawing.Size(584, 323)
        Me.CtlChart1.TabIndex = 1
        Me.CtlChart1.TabStop = False
        Me.CtlChart1.VolumePanelRemoved = False
        '
        'lblWaitSine
        '
        Me.lblWaitSine.AutoSize = True
        Me.lblWaitSine.BackColor = System.Drawing.Color.Black
        Me.lblWaitSine.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWaitSine.ForeColor = System.Drawing.Color.White
        Me.lblWaitSine.Location = New System.Drawing.Point(288, 182)
        Me.lblWaitSine.Name = "lblWaitSine"
        Me.lblWaitSine.Size = New System.Drawing.Size(128, 18)
        Me.lblWaitSine.TabIndex = 2
        Me.lblWaitSine.Text = "Loading Chart..."
        Me.lblWaitSine.Visible = False
        '
        'ScripAdd1
        '
        Me.ScripAdd1.BackColor = System.Drawing.Color.Transparent
        Me.ScripAdd1.BackgroundImage = My.Resources.Resources.table_title_bg
        Me.ScripAdd1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ScripAdd1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ScripAdd1.Location = New System.Drawing.Point(0, 0)
        Me.ScripAdd1.MarketAnalyasisToolVisible = False
        Me.ScripAdd1.Name = "ScripAdd1"
        Me.ScripAdd1.Size = New System.Drawing.Size(584, 27)
        Me.ScripAdd1.TabIndex = 0
        '
        'lblMessage
        '
        Me.lblMessage.AutoSize = True
        Me.lblMessage.BackColor = System.Drawing.Color.Black
        Me.lblMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.ForeColor = System.Drawing.Color.White
        Me.lblMessage.Location = New System.Drawing.Point(288, 182)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(128, 18)
        Me.lblMessage.Text = "Data not available"
        Me.lblMessage.Visible = False
        '
        'frmNewChart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(584, 350)
        Me.Controls.Add(Me.lblWaitSine)
        Me.Controls.Add(Me.CtlChart1)
        Me.Controls.Add(Me.ScripAdd1)
        Me.Controls.Add(Me.lblMessage)
        Me.MinimumSize = New System.Drawing.Size(200, 150)
        Me.Name = "frmNewChart"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Chart"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ScripAdd1 As TradeStationMain.ScripAdd
    Friend WithEvents CtlChart1 As TSChart.ctlChart
    Friend WithEvents lblWaitSine As System.Windows.Forms.Label
    Friend WithEvents lblMessage As System.Windows.Forms.Label

End Class
