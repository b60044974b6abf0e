<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlChart
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlChart))
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ZoomInToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VolumePanelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HorizontalGridToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerticalGridToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CrossHairToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LineStudiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TrendLineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EllipseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RectangleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpeedLinesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GannFanToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FibonacciArcsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FibonacciFanToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FibonacciRetracementsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FibonacciTimeZonesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TironeLevelsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuadrantLinesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RaffRegressionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ErrorChannelsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.DrawSolidRectangleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChartTypeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CandleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BarHLCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IndicatorsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IntervalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FullToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MinuteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MinuteToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZoomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZoomInToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZoomOutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.cboIndicators = New System.Windows.Forms.ComboBox()
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar()
        Me.StockChartX1 = New AxSTOCKCHARTXLib.AxStockChartX()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.UserDefinedZoomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.StockChartX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZoomInToolStripMenuItem, Me.LineStudiesToolStripMenuItem, Me.ChartTypeToolStripMenuItem, Me.IndicatorsToolStripMenuItem, Me.IntervalToolStripMenuItem, Me.ZoomToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(153, 158)
        '
        'ZoomInToolStripMenuItem
        '
        Me.ZoomInToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VolumePanelToolStripMenuItem, Me.HorizontalGridToolStripMenuItem, Me.VerticalGridToolStripMenuItem, Me.CrossHairToolStripMenuItem})
        Me.ZoomInToolStripMenuItem.Name = "ZoomInToolStripMenuItem"
        Me.ZoomInToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ZoomInToolStripMenuItem.Text = "View"
        '
        'VolumePanelToolStripMenuItem
        '
        Me.VolumePanelToolStripMenuItem.Checked = True
        Me.VolumePanelToolStripMenuItem.CheckOnClick = True
        Me.VolumePanelToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.VolumePanelToolStripMenuItem.Name = "VolumePanelToolStripMenuItem"
        Me.VolumePanelToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.VolumePanelToolStripMenuItem.Text = "Volume Panel"
        '
        'HorizontalGridToolStripMenuItem
        '
        Me.HorizontalGridToolStripMenuItem.CheckOnClick = True
        Me.HorizontalGridToolStripMenuItem.Name = "HorizontalGridToolStripMenuItem"
        Me.HorizontalGridToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.HorizontalGridToolStripMenuItem.Text = "Horizontal Grid"
        '
        'VerticalGridToolStripMenuItem
        '
        Me.VerticalGridToolStripMenuItem.CheckOnClick = True
        Me.VerticalGridToolStripMenuItem.Name = "VerticalGridToolStripMenuItem"
        Me.VerticalGridToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.VerticalGridToolStripMenuItem.Text = "Vertical Grid"
        '
        'CrossHairToolStripMenuItem
        '
        Me.CrossHairToolStripMenuItem.CheckOnClick = True
        Me.CrossHairToolStripMenuItem.Name = "CrossHairToolStripMenuItem"
        Me.CrossHairToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.CrossHairToolStripMenuItem.Text = "Cross Hair"
        '
        'LineStudiesToolStripMenuItem
        '
        Me.LineStudiesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TrendLineToolStripMenuItem, Me.EllipseToolStripMenuItem, Me.RectangleToolStripMenuItem, Me.SpeedLinesToolStripMenuItem, Me.GannFanToolStripMenuItem, Me.FibonacciArcsToolStripMenuItem, Me.FibonacciFanToolStripMenuItem, Me.FibonacciRetracementsToolStripMenuItem, Me.FibonacciTimeZonesToolStripMenuItem, Me.TironeLevelsToolStripMenuItem, Me.QuadrantLinesToolStripMenuItem, Me.RaffRegressionToolStripMenuItem, Me.ErrorChannelsToolStripMenuItem, Me.ToolStripSeparator1, Me.DrawSolidRectangleToolStripMenuItem})
        Me.LineStudiesToolStripMenuItem.Name = "LineStudiesToolStripMenuItem"
        Me.LineStudiesToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.LineStudiesToolStripMenuItem.Text = "Line Studies"
        '
        'TrendLineToolStripMenuItem
        '
        Me.TrendLineToolStripMenuItem.Name = "TrendLineToolStripMenuItem"
        Me.TrendLineToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.TrendLineToolStripMenuItem.Text = "Trend Line"
        '
        'EllipseToolStripMenuItem
        '
        Me.EllipseToolStripMenuItem.Name = "EllipseToolStripMenuItem"
        Me.EllipseToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.EllipseToolStripMenuItem.Text = "Ellipse"
        '
        'RectangleToolStripMenuItem
        '
        Me.RectangleToolStripMenuItem.Name = "RectangleToolStripMenuItem"
        Me.RectangleToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.RectangleToolStripMenuItem.Text = "Rectangle"
        '
        'SpeedLinesToolStripMenuItem
        '
        Me.SpeedLinesToolStripMenuItem.Name = "SpeedLinesToolStripMenuItem"
        Me.SpeedLinesToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.SpeedLinesToolStripMenuItem.Text = "Speed Lines"
        '
        'GannFanToolStripMenuItem
        '
        Me.GannFanToolStripMenuItem.Name = "GannFanToolStripMenuItem"
        Me.GannFanToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.GannFanToolStripMenuItem.Text = "Gann Fan"
        '
        'FibonacciArcsToolStripMenuItem
        '
        Me.FibonacciArcsToolStripMenuItem.Name = "FibonacciArcsToolStripMenuItem"
        Me.FibonacciArcsToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.FibonacciArcsToolStripMenuItem.Text = "Fibonacci Arcs"
        '
        'FibonacciFanToolStripMenuItem
        '
        Me.FibonacciFanToolStripMenuItem.Name = "FibonacciFanToolStripMenuItem"
        Me.FibonacciFanToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.FibonacciFanToolStripMenuItem.Text = "Fibonacci Fan"
        '
        'FibonacciRetracementsToolStripMenuItem
        '
        Me.FibonacciRetracementsToolStripMenuItem.Name = "FibonacciRetracementsToolStripMenuItem"
        Me.FibonacciRetracementsToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.FibonacciRetracementsToolStripMenuItem.Text = "Fibonacci Retracements"
        '
        'FibonacciTimeZonesToolStripMenuItem
        '
        Me.FibonacciTimeZonesToolStripMenuItem.Name = "FibonacciTimeZonesToolStripMenuItem"
        Me.FibonacciTimeZonesToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.FibonacciTimeZonesToolStripMenuItem.Text = "Fibonacci Time Zones"
        '
        'TironeLevelsToolStripMenuItem
        '
        Me.TironeLevelsToolStripMenuItem.Name = "TironeLevelsToolStripMenuItem"
        Me.TironeLevelsToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.TironeLevelsToolStripMenuItem.Text = "Tirone Levels"
        '
        'QuadrantLinesToolStripMenuItem
        '
        Me.QuadrantLinesToolStripMenuItem.Name = "QuadrantLinesToolStripMenuItem"
        Me.QuadrantLinesToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.QuadrantLinesToolStripMenuItem.Text = "Quadrant Lines"
        '
        'RaffRegressionToolStripMenuItem
        '
        Me.RaffRegressionToolStripMenuItem.Name = "RaffRegressionToolStripMenuItem"
        Me.RaffRegressionToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.RaffRegressionToolStripMenuItem.Text = "Raff Regression"
        '
        'ErrorChannelsToolStripMenuItem
        '
        Me.ErrorChannelsToolStripMenuItem.Name = "ErrorChannelsToolStripMenuItem"
        Me.ErrorChannelsToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.ErrorChannelsToolStripMenuItem.Text = "Error Channels"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(196, 6)
        '
        'DrawSolidRectangleToolStripMenuItem
        '
        Me.DrawSolidRectangleToolStripMenuItem.Name = "DrawSolidRectangleToolStripMenuItem"
        Me.DrawSolidRectangleToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.DrawSolidRectangleToolStripMenuItem.Text = "Draw Solid Rectangle"
        '
        'ChartTypeToolStripMenuItem
        '
        Me.ChartTypeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LineToolStripMenuItem, Me.CandleToolStripMenuItem, Me.BarHLCToolStripMenuItem})
        Me.ChartTypeToolStripMenuItem.Name = "ChartTypeToolStripMenuItem"
        Me.ChartTypeToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ChartTypeToolStripMenuItem.Text = "Chart Types"
        '
        'LineToolStripMenuItem
        '
        Me.LineToolStripMenuItem.Name = "LineToolStripMenuItem"
        Me.LineToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.LineToolStripMenuItem.Text = "Line"
        '
        'CandleToolStripMenuItem
        '
        Me.CandleToolStripMenuItem.Name = "CandleToolStripMenuItem"
        Me.CandleToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.CandleToolStripMenuItem.Text = "Candle"
        '
        'BarHLCToolStripMenuItem
        '
        Me.BarHLCToolStripMenuItem.Name = "BarHLCToolStripMenuItem"
        Me.BarHLCToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.BarHLCToolStripMenuItem.Text = "Bar HLC"
        '
        'IndicatorsToolStripMenuItem
        '
        Me.IndicatorsToolStripMenuItem.Name = "IndicatorsToolStripMenuItem"
        Me.IndicatorsToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.IndicatorsToolStripMenuItem.Text = "Indicators"
        '
        'IntervalToolStripMenuItem
        '
        Me.IntervalToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FullToolStripMenuItem, Me.MinuteToolStripMenuItem, Me.MinuteToolStripMenuItem1})
        Me.IntervalToolStripMenuItem.Name = "IntervalToolStripMenuItem"
        Me.IntervalToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.IntervalToolStripMenuItem.Text = "Interval"
        '
        'FullToolStripMenuItem
        '
        Me.FullToolStripMenuItem.Name = "FullToolStripMenuItem"
        Me.FullToolStripMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.FullToolStripMenuItem.Text = "Full"
        '
        'MinuteToolStripMenuItem
        '
        Me.MinuteToolStripMenuItem.Name = "MinuteToolStripMenuItem"
        Me.MinuteToolStripMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.MinuteToolStripMenuItem.Text = "1 minute"
        '
        'MinuteToolStripMenuItem1
        '
        Me.MinuteToolStripMenuItem1.Name = "MinuteToolStripMenuItem1"
        Me.MinuteToolStripMenuItem1.Size = New System.Drawing.Size(126, 22)
        Me.MinuteToolStripMenuItem1.Text = "2 minute"
        '
        'ZoomToolStripMenuItem
        '
        Me.ZoomToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZoomInToolStripMenuItem1, Me.ZoomOutToolStripMenuItem, Me.ResetToolStripMenuItem, Me.ToolStripSeparator2, Me.UserDefinedZoomToolStripMenuItem})
        Me.ZoomToolStripMenuItem.Name = "ZoomToolStripMenuItem"
        Me.ZoomToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ZoomToolStripMenuItem.Text = "Zoom"
        '
        'ZoomInToolStripMenuItem1
        '
        Me.ZoomInToolStripMenuItem1.Name = "ZoomInToolStripMenuItem1"
        Me.ZoomInToolStripMenuItem1.Size = New System.Drawing.Size(132, 22)
        Me.ZoomInToolStripMenuItem1.Text = "Zoom In"
        '
        'ZoomOutToolStripMenuItem
        '
        Me.ZoomOutToolStripMenuItem.Name = "ZoomOutToolStripMenuItem"
        Me.ZoomOutToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.ZoomOutToolStripMenuItem.Text = "Zoom Out"
        '
        'ResetToolStripMenuItem
        '
        Me.ResetToolStripMenuItem.Name = "ResetToolStripMenuItem"
        Me.ResetToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.ResetToolStripMenuItem.Text = "Reset"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmdHelp)
        Me.Panel1.Controls.Add(Me.cboIndicators)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(634, 23)
        Me.Panel1.TabIndex = 8
        Me.Panel1.Visible = False
        '
        'cmdHelp
        '
        Me.cmdHelp.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdHelp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHelp.Image = CType(resources.GetObject("cmdHelp.Image"), System.Drawing.Image)
        Me.cmdHelp.Location = New System.Drawing.Point(186, 0)
        Me.cmdHelp.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(19, 25)
        Me.cmdHelp.TabIndex = 12
        Me.cmdHelp.UseVisualStyleBackColor = False
        '
        'cboIndicators
        '
        Me.cboIndicators.BackColor = System.Drawing.SystemColors.Window
        Me.cboIndicators.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboIndicators.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIndicators.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboIndicators.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboIndicators.Location = New System.Drawing.Point(0, 0)
        Me.cboIndicators.Margin = New System.Windows.Forms.Padding(2)
        Me.cboIndicators.Name = "cboIndicators"
        Me.cboIndicators.Size = New System.Drawing.Size(182, 22)
        Me.cboIndicators.TabIndex = 10
        '
        'HScrollBar1
        '
        Me.HScrollBar1.Location = New System.Drawing.Point(26, 305)
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(80, 17)
        Me.HScrollBar1.TabIndex = 10
        '
        'StockChartX1
        '
        Me.StockChartX1.Enabled = True
        Me.StockChartX1.Location = New System.Drawing.Point(24, 39)
        Me.StockChartX1.Margin = New System.Windows.Forms.Padding(2)
        Me.StockChartX1.Name = "StockChartX1"
        Me.StockChartX1.OcxState = CType(resources.GetObject("StockChartX1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.StockChartX1.Size = New System.Drawing.Size(587, 252)
        Me.StockChartX1.TabIndex = 11
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(173, 6)
        '
        'UserDefinedZoomToolStripMenuItem
        '
        Me.UserDefinedZoomToolStripMenuItem.Name = "UserDefinedZoomToolStripMenuItem"
        Me.UserDefinedZoomToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.UserDefinedZoomToolStripMenuItem.Text = "User Defined Zoom"
        '
        'ctlChart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.Maroon
        Me.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Controls.Add(Me.StockChartX1)
        Me.Controls.Add(Me.HScrollBar1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ctlChart"
        Me.Size = New System.Drawing.Size(634, 331)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.StockChartX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ZoomInToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents cboIndicators As System.Windows.Forms.ComboBox
    Public WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents LineStudiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TrendLineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChartTypeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CandleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IndicatorsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IntervalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FullToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MinuteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MinuteToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomInToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomOutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VolumePanelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HorizontalGridToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerticalGridToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CrossHairToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BarHLCToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar
    Friend WithEvents StockChartX1 As AxSTOCKCHARTXLib.AxStockChartX
    Friend WithEvents EllipseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RectangleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpeedLinesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GannFanToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FibonacciArcsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FibonacciFanToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FibonacciRetracementsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FibonacciTimeZonesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TironeLevelsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QuadrantLinesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RaffRegressionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ErrorChannelsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DrawSolidRectangleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents UserDefinedZoomToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
