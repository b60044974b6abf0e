Imports System.IO
Partial Class ctlChart
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

        Dim licpath As String = Application.StartupPath & "\StockChartX.lic"
        Dim sw As StreamWriter = Nothing
        If (Not File.Exists(licpath)) Then
            Try
                Dim LicConst As String = "XXXX-XXXX-XXXX-XXXX-XXXX-XXXXX"
                sw = File.CreateText(licpath)
                sw.Write(LicConst)
                sw.Close()

            Catch ex As IOException
                MsgBox("You do not have file creation rights in following folder :" & Application.StartupPath)
                If Not (sw Is Nothing) Then sw.Close()
            Catch ex As Exception
                If Not (sw Is Nothing) Then sw.Close()
            End Try
        End If


        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlChart))
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ZoomInToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VolumePanelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HorizontalGridToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VerticalGridToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CrossHairToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TickListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LineStudiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TrendLineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EllipseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RectangleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SpeedLinesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GannFanToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FibonacciArcsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FibonacciFanToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FibonacciRetracementsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FibonacciTimeZonesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TironeLevelsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.QuadrantLinesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RaffRegressionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ErrorChannelsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.DrawSolidRectangleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ChartTypeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CandleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BarHLCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOHLC = New System.Windows.Forms.ToolStripMenuItem
        Me.IndicatorsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.IntervalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FullToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MinuteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MinuteToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu3Minute = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu5Minute = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu10Minute = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu20Minute = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu30Minute = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCustomeMin = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu3Days = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu5Days = New System.Windows.Forms.ToolStripMenuItem
        Me.Mnu10Days = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu1Month = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu3Months = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu6Months = New System.Windows.Forms.ToolStripMenuItem
        Me.ZoomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ZoomInToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ZoomOutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.UserDefinedZoomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.DeleteIndicatorsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuLoadIndicator = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSaveIndicator = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSaveSetting = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuLoadSetting = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuChartColor = New System.Windows.Forms.ToolStripMenuItem
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.dtToPeriod = New System.Windows.Forms.DateTimePicker
        Me.lblTo = New System.Windows.Forms.Label
        Me.lblFrom = New System.Windows.Forms.Label
        Me.dtFromPeriod = New System.Windows.Forms.DateTimePicker
        Me.lbl5Year = New System.Windows.Forms.Label
        Me.lbl6Month = New System.Windows.Forms.Label
        Me.lblMax = New System.Windows.Forms.Label
        Me.lbl2year = New System.Windows.Forms.Label
        Me.lbl1Year = New System.Windows.Forms.Label
        Me.lbl3Months = New System.Windows.Forms.Label
        Me.lbl1Month = New System.Windows.Forms.Label
        Me.lbl3Days = New System.Windows.Forms.Label
        Me.lbl1Day = New System.Windows.Forms.Label
        Me.lblZoom = New System.Windows.Forms.Label
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.cboIndicators = New System.Windows.Forms.ComboBox
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar
        Me.StockChartX1 = New AxSTOCKCHARTXLib.AxStockChartX
        Me.ContextMenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.CD1 = New System.Windows.Forms.ColorDialog
        CType(Me.StockChartX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZoomInToolStripMenuItem, Me.LineStudiesToolStripMenuItem, Me.ChartTypeToolStripMenuItem, Me.IndicatorsToolStripMenuItem, Me.IntervalToolStripMenuItem, Me.ZoomToolStripMenuItem, Me.ToolStripSeparator3, Me.DeleteIndicatorsToolStripMenuItem, Me.mnuLoadIndicator, Me.mnuSaveIndicator, Me.mnuSaveSetting, Me.mnuLoadSetting, Me.mnuChartColor})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(168, 208)
        '
        'ZoomInToolStripMenuItem
        '
        Me.ZoomInToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VolumePanelToolStripMenuItem, Me.HorizontalGridToolStripMenuItem, Me.VerticalGridToolStripMenuItem, Me.CrossHairToolStripMenuItem, Me.TickListToolStripMenuItem})
        Me.ZoomInToolStripMenuItem.Name = "ZoomInToolStripMenuItem"
        Me.ZoomInToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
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
        'TickListToolStripMenuItem
        '
        Me.TickListToolStripMenuItem.Name = "TickListToolStripMenuItem"
        Me.TickListToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.TickListToolStripMenuItem.Text = "Tick List"
        '
        'LineStudiesToolStripMenuItem
        '
        Me.LineStudiesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TrendLineToolStripMenuItem, Me.EllipseToolStripMenuItem, Me.RectangleToolStripMenuItem, Me.SpeedLinesToolStripMenuItem, Me.GannFanToolStripMenuItem, Me.FibonacciArcsToolStripMenuItem, Me.FibonacciFanToolStripMenuItem, Me.FibonacciRetracementsToolStripMenuItem, Me.FibonacciTimeZonesToolStripMenuItem, Me.TironeLevelsToolStripMenuItem, Me.QuadrantLinesToolStripMenuItem, Me.RaffRegressionToolStripMenuItem, Me.ErrorChannelsToolStripMenuItem, Me.ToolStripSeparator1, Me.DrawSolidRectangleToolStripMenuItem})
        Me.LineStudiesToolStripMenuItem.Name = "LineStudiesToolStripMenuItem"
        Me.LineStudiesToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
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
        Me.ChartTypeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LineToolStripMenuItem, Me.CandleToolStripMenuItem, Me.BarHLCToolStripMenuItem, Me.mnuOHLC})
        Me.ChartTypeToolStripMenuItem.Name = "ChartTypeToolStripMenuItem"
        Me.ChartTypeToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.ChartTypeToolStripMenuItem.Text = "Chart Types"
        '
        'LineToolStripMenuItem
        '
        Me.LineToolStripMenuItem.Name = "LineToolStripMenuItem"
        Me.LineToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.LineToolStripMenuItem.Text = "Line"
        '
        'CandleToolStripMenuItem
        '
        Me.CandleToolStripMenuItem.Name = "CandleToolStripMenuItem"
        Me.CandleToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.CandleToolStripMenuItem.Text = "Candle"
        '
        'BarHLCToolStripMenuItem
        '
        Me.BarHLCToolStripMenuItem.Name = "BarHLCToolStripMenuItem"
        Me.BarHLCToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.BarHLCToolStripMenuItem.Text = "Bar HLC"
        '
        'mnuOHLC
        '
        Me.mnuOHLC.Name = "mnuOHLC"
        Me.mnuOHLC.Size = New System.Drawing.Size(131, 22)
        Me.mnuOHLC.Text = "Bar OHLC"
        '
        'IndicatorsToolStripMenuItem
        '
        Me.IndicatorsToolStripMenuItem.Name = "IndicatorsToolStripMenuItem"
        Me.IndicatorsToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.IndicatorsToolStripMenuItem.Text = "Indicators"
        '
        'IntervalToolStripMenuItem
        '
        Me.IntervalToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FullToolStripMenuItem, Me.MinuteToolStripMenuItem, Me.MinuteToolStripMenuItem1, Me.mnu3Minute, Me.mnu5Minute, Me.mnu10Minute, Me.mnu20Minute, Me.mnu30Minute, Me.mnuCustomeMin, Me.mnu3Days, Me.mnu5Days, Me.Mnu10Days, Me.mnu1Month, Me.mnu3Months, Me.mnu6Months})
        Me.IntervalToolStripMenuItem.Name = "IntervalToolStripMenuItem"
        Me.IntervalToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.IntervalToolStripMenuItem.Text = "Interval"
        '
        'FullToolStripMenuItem
        '
        Me.FullToolStripMenuItem.Name = "FullToolStripMenuItem"
        Me.FullToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.FullToolStripMenuItem.Text = "Full"
        '
        'MinuteToolStripMenuItem
        '
        Me.MinuteToolStripMenuItem.Name = "MinuteToolStripMenuItem"
        Me.MinuteToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.MinuteToolStripMenuItem.Text = "1 minute"
        '
        'MinuteToolStripMenuItem1
        '
        Me.MinuteToolStripMenuItem1.Name = "MinuteToolStripMenuItem1"
        Me.MinuteToolStripMenuItem1.Size = New System.Drawing.Size(156, 22)
        Me.MinuteToolStripMenuItem1.Text = "2 minute"
        '
        'mnu3Minute
        '
        Me.mnu3Minute.Name = "mnu3Minute"
        Me.mnu3Minute.Size = New System.Drawing.Size(156, 22)
        Me.mnu3Minute.Text = "3 Minute"
        '
        'mnu5Minute
        '
        Me.mnu5Minute.Name = "mnu5Minute"
        Me.mnu5Minute.Size = New System.Drawing.Size(156, 22)
        Me.mnu5Minute.Text = "5 minute"
        '
        'mnu10Minute
        '
        Me.mnu10Minute.Name = "mnu10Minute"
        Me.mnu10Minute.Size = New System.Drawing.Size(156, 22)
        Me.mnu10Minute.Text = "10 Minute"
        '
        'mnu20Minute
        '
        Me.mnu20Minute.Name = "mnu20Minute"
        Me.mnu20Minute.Size = New System.Drawing.Size(156, 22)
        Me.mnu20Minute.Text = "20 Minute"
        '
        'mnu30Minute
        '
        Me.mnu30Minute.Name = "mnu30Minute"
        Me.mnu30Minute.Size = New System.Drawing.Size(156, 22)
        Me.mnu30Minute.Text = "30 Minute"
        '
        'mnuCustomeMin
        '
        Me.mnuCustomeMin.Name = "mnuCustomeMin"
        Me.mnuCustomeMin.Size = New System.Drawing.Size(156, 22)
        Me.mnuCustomeMin.Text = "Custom Minute"
        '
        'mnu3Days
        '
        Me.mnu3Days.Name = "mnu3Days"
        Me.mnu3Days.Size = New System.Drawing.Size(156, 22)
        Me.mnu3Days.Text = "3 Days"
        '
        'mnu5Days
        '
        Me.mnu5Days.Name = "mnu5Days"
        Me.mnu5Days.Size = New System.Drawing.Size(156, 22)
        Me.mnu5Days.Text = "5 Days"
        '
        'Mnu10Days
        '
        Me.Mnu10Days.Name = "Mnu10Days"
        Me.Mnu10Days.Size = New System.Drawing.Size(156, 22)
        Me.Mnu10Days.Text = "10 Days"
        '
        'mnu1Month
        '
        Me.mnu1Month.Name = "mnu1Month"
        Me.mnu1Month.Size = New System.Drawing.Size(156, 22)
        Me.mnu1Month.Text = "1 Month"
        '
        'mnu3Months
        '
        Me.mnu3Months.Name = "mnu3Months"
        Me.mnu3Months.Size = New System.Drawing.Size(156, 22)
        Me.mnu3Months.Text = "3 Months"
        '
        'mnu6Months
        '
        Me.mnu6Months.Name = "mnu6Months"
        Me.mnu6Months.Size = New System.Drawing.Size(156, 22)
        Me.mnu6Months.Text = "6 Months"
        '
        'ZoomToolStripMenuItem
        '
        Me.ZoomToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZoomInToolStripMenuItem1, Me.ZoomOutToolStripMenuItem, Me.ResetToolStripMenuItem, Me.ToolStripSeparator2, Me.UserDefinedZoomToolStripMenuItem})
        Me.ZoomToolStripMenuItem.Name = "ZoomToolStripMenuItem"
        Me.ZoomToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.ZoomToolStripMenuItem.Text = "Zoom"
        '
        'ZoomInToolStripMenuItem1
        '
        Me.ZoomInToolStripMenuItem1.Name = "ZoomInToolStripMenuItem1"
        Me.ZoomInToolStripMenuItem1.Size = New System.Drawing.Size(191, 22)
        Me.ZoomInToolStripMenuItem1.Text = "Zoom In                   Z"
        '
        'ZoomOutToolStripMenuItem
        '
        Me.ZoomOutToolStripMenuItem.Name = "ZoomOutToolStripMenuItem"
        Me.ZoomOutToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.ZoomOutToolStripMenuItem.Text = "Zoom Out                 O"
        '
        'ResetToolStripMenuItem
        '
        Me.ResetToolStripMenuItem.Name = "ResetToolStripMenuItem"
        Me.ResetToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.ResetToolStripMenuItem.Text = "Reset"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(188, 6)
        '
        'UserDefinedZoomToolStripMenuItem
        '
        Me.UserDefinedZoomToolStripMenuItem.Name = "UserDefinedZoomToolStripMenuItem"
        Me.UserDefinedZoomToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.UserDefinedZoomToolStripMenuItem.Text = "User Defined Zoom"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(164, 6)
        '
        'DeleteIndicatorsToolStripMenuItem
        '
        Me.DeleteIndicatorsToolStripMenuItem.Name = "DeleteIndicatorsToolStripMenuItem"
        Me.DeleteIndicatorsToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.DeleteIndicatorsToolStripMenuItem.Text = "Delete Indicators"
        '
        'mnuLoadIndicator
        '
        Me.mnuLoadIndicator.Name = "mnuLoadIndicator"
        Me.mnuLoadIndicator.Size = New System.Drawing.Size(167, 22)
        Me.mnuLoadIndicator.Text = "Load Indicator"
        '
        'mnuSaveSetting
        '
        Me.mnuSaveSetting.Name = "mnuSaveSetting"
        Me.mnuSaveSetting.Size = New System.Drawing.Size(167, 22)
        Me.mnuSaveSetting.Text = "Save Setting"
        '
        'mnuLoadSetting
        '
        Me.mnuLoadSetting.Name = "mnuLoadSetting"
        Me.mnuLoadSetting.Size = New System.Drawing.Size(167, 22)
        Me.mnuLoadSetting.Text = "Load Setting"
        '
        'mnuChartColor
        '
        Me.mnuChartColor.Name = "mnuChartColor"
        Me.mnuChartColor.Size = New System.Drawing.Size(167, 22)
        Me.mnuChartColor.Text = "Chart Color"
        '
        'mnuSaveIndicator
        '
        Me.mnuSaveIndicator.Name = "mnuSaveIndicator"
        Me.mnuSaveIndicator.Size = New System.Drawing.Size(167, 22)
        Me.mnuSaveIndicator.Text = "Save Indicator"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.dtToPeriod)
        Me.Panel1.Controls.Add(Me.lblTo)
        Me.Panel1.Controls.Add(Me.lblFrom)
        Me.Panel1.Controls.Add(Me.dtFromPeriod)
        Me.Panel1.Controls.Add(Me.lbl5Year)
        Me.Panel1.Controls.Add(Me.lbl6Month)
        Me.Panel1.Controls.Add(Me.lblMax)
        Me.Panel1.Controls.Add(Me.lbl2year)
        Me.Panel1.Controls.Add(Me.lbl1Year)
        Me.Panel1.Controls.Add(Me.lbl3Months)
        Me.Panel1.Controls.Add(Me.lbl1Month)
        Me.Panel1.Controls.Add(Me.lbl3Days)
        Me.Panel1.Controls.Add(Me.lbl1Day)
        Me.Panel1.Controls.Add(Me.lblZoom)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(2, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(615, 23)
        Me.Panel1.TabIndex = 8
        '
        'dtToPeriod
        '
        Me.dtToPeriod.CustomFormat = "dd/MM/yyyy"
        Me.dtToPeriod.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtToPeriod.Location = New System.Drawing.Point(429, 1)
        Me.dtToPeriod.Name = "dtToPeriod"
        Me.dtToPeriod.Size = New System.Drawing.Size(83, 20)
        Me.dtToPeriod.TabIndex = 17
        Me.dtToPeriod.Visible = False
        '
        'lblTo
        '
        Me.lblTo.AutoSize = True
        Me.lblTo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.lblTo.Location = New System.Drawing.Point(403, 4)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(20, 14)
        Me.lblTo.TabIndex = 16
        Me.lblTo.Text = "To"
        Me.lblTo.Visible = False
        '
        'lblFrom
        '
        Me.lblFrom.AutoSize = True
        Me.lblFrom.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFrom.ForeColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.lblFrom.Location = New System.Drawing.Point(275, 5)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(39, 14)
        Me.lblFrom.TabIndex = 15
        Me.lblFrom.Text = "From "
        Me.lblFrom.Visible = False
        '
        'dtFromPeriod
        '
        Me.dtFromPeriod.CustomFormat = "dd/MM/yyyy"
        Me.dtFromPeriod.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtFromPeriod.Location = New System.Drawing.Point(314, 1)
        Me.dtFromPeriod.Name = "dtFromPeriod"
        Me.dtFromPeriod.Size = New System.Drawing.Size(83, 20)
        Me.dtFromPeriod.TabIndex = 14
        Me.dtFromPeriod.Visible = False
        '
        'lbl5Year
        '
        Me.lbl5Year.AutoSize = True
        Me.lbl5Year.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbl5Year.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl5Year.ForeColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.lbl5Year.Location = New System.Drawing.Point(197, 4)
        Me.lbl5Year.Name = "lbl5Year"
        Me.lbl5Year.Size = New System.Drawing.Size(19, 14)
        Me.lbl5Year.TabIndex = 13
        Me.lbl5Year.Text = "5y"
        '
        'lbl6Month
        '
        Me.lbl6Month.AutoSize = True
        Me.lbl6Month.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbl6Month.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl6Month.ForeColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.lbl6Month.Location = New System.Drawing.Point(135, 4)
        Me.lbl6Month.Name = "lbl6Month"
        Me.lbl6Month.Size = New System.Drawing.Size(24, 14)
        Me.lbl6Month.TabIndex = 12
        Me.lbl6Month.Text = "6m"
        '
        'lblMax
        '
        Me.lblMax.AutoSize = True
        Me.lblMax.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblMax.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMax.ForeColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.lblMax.Location = New System.Drawing.Point(216, 4)
        Me.lblMax.Name = "lblMax"
        Me.lblMax.Size = New System.Drawing.Size(29, 14)
        Me.lblMax.TabIndex = 11
        Me.lblMax.Text = "Max"
        '
        'lbl2year
        '
        Me.lbl2year.AutoSize = True
        Me.lbl2year.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbl2year.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl2year.ForeColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.lbl2year.Location = New System.Drawing.Point(178, 4)
        Me.lbl2year.Name = "lbl2year"
        Me.lbl2year.Size = New System.Drawing.Size(19, 14)
        Me.lbl2year.TabIndex = 10
        Me.lbl2year.Text = "2y"
        '
        'lbl1Year
        '
        Me.lbl1Year.AutoSize = True
        Me.lbl1Year.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbl1Year.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl1Year.ForeColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.lbl1Year.Location = New System.Drawing.Point(159, 4)
        Me.lbl1Year.Name = "lbl1Year"
        Me.lbl1Year.Size = New System.Drawing.Size(19, 14)
        Me.lbl1Year.TabIndex = 9
        Me.lbl1Year.Text = "1y"
        '
        'lbl3Months
        '
        Me.lbl3Months.AutoSize = True
        Me.lbl3Months.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbl3Months.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl3Months.ForeColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.lbl3Months.Location = New System.Drawing.Point(111, 4)
        Me.lbl3Months.Name = "lbl3Months"
        Me.lbl3Months.Size = New System.Drawing.Size(24, 14)
        Me.lbl3Months.TabIndex = 8
        Me.lbl3Months.Text = "3m"
        '
        'lbl1Month
        '
        Me.lbl1Month.AutoSize = True
        Me.lbl1Month.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbl1Month.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl1Month.ForeColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.lbl1Month.Location = New System.Drawing.Point(87, 4)
        Me.lbl1Month.Name = "lbl1Month"
        Me.lbl1Month.Size = New System.Drawing.Size(24, 14)
        Me.lbl1Month.TabIndex = 7
        Me.lbl1Month.Text = "1m"
        '
        'lbl3Days
        '
        Me.lbl3Days.AutoSize = True
        Me.lbl3Days.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbl3Days.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl3Days.ForeColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.lbl3Days.Location = New System.Drawing.Point(67, 4)
        Me.lbl3Days.Name = "lbl3Days"
        Me.lbl3Days.Size = New System.Drawing.Size(20, 14)
        Me.lbl3Days.TabIndex = 6
        Me.lbl3Days.Text = "3d"
        '
        'lbl1Day
        '
        Me.lbl1Day.AutoSize = True
        Me.lbl1Day.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbl1Day.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl1Day.ForeColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.lbl1Day.Location = New System.Drawing.Point(47, 4)
        Me.lbl1Day.Name = "lbl1Day"
        Me.lbl1Day.Size = New System.Drawing.Size(20, 14)
        Me.lbl1Day.TabIndex = 5
        Me.lbl1Day.Text = "1d"
        '
        'lblZoom
        '
        Me.lblZoom.AutoSize = True
        Me.lblZoom.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZoom.ForeColor = System.Drawing.Color.White
        Me.lblZoom.Location = New System.Drawing.Point(0, 4)
        Me.lblZoom.Name = "lblZoom"
        Me.lblZoom.Size = New System.Drawing.Size(45, 15)
        Me.lblZoom.TabIndex = 0
        Me.lblZoom.Text = "Zoom :"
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
        Me.cmdHelp.Location = New System.Drawing.Point(399, 271)
        Me.cmdHelp.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(19, 25)
        Me.cmdHelp.TabIndex = 12
        Me.cmdHelp.UseVisualStyleBackColor = False
        Me.cmdHelp.Visible = False
        '
        'cboIndicators
        '
        Me.cboIndicators.BackColor = System.Drawing.SystemColors.Window
        Me.cboIndicators.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboIndicators.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIndicators.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboIndicators.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboIndicators.Location = New System.Drawing.Point(420, 274)
        Me.cboIndicators.Margin = New System.Windows.Forms.Padding(2)
        Me.cboIndicators.Name = "cboIndicators"
        Me.cboIndicators.Size = New System.Drawing.Size(182, 22)
        Me.cboIndicators.TabIndex = 10
        Me.cboIndicators.Visible = False
        '
        'HScrollBar1
        '
        Me.HScrollBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.HScrollBar1.Location = New System.Drawing.Point(2, 274)
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(615, 16)
        Me.HScrollBar1.TabIndex = 10
        '
        'StockChartX1
        '
        Me.StockChartX1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StockChartX1.Enabled = True
        Me.StockChartX1.Location = New System.Drawing.Point(2, 21)
        Me.StockChartX1.Margin = New System.Windows.Forms.Padding(0)
        Me.StockChartX1.Name = "StockChartX1"
        Me.StockChartX1.OcxState = CType(resources.GetObject("StockChartX1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.StockChartX1.Padding = New System.Windows.Forms.Padding(0)
        Me.StockChartX1.Size = New System.Drawing.Size(601, 252)
        Me.StockChartX1.TabIndex = 11
        '
        'ctlChart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(16, Byte), Integer), CType(CType(16, Byte), Integer))
        Me.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.cboIndicators)
        Me.Controls.Add(Me.HScrollBar1)
        Me.Controls.Add(Me.StockChartX1)
        Me.Name = "ctlChart"
        Me.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Size = New System.Drawing.Size(619, 290)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.StockChartX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
