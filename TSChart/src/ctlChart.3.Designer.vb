Partial Class ctlChart
    Inherits System.Windows.Forms.UserControl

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
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
End Class
