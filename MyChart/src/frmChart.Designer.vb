Partial Class frmChart
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChart))
        Me.picData = New System.Windows.Forms.PictureBox
        Me.lDate = New System.Windows.Forms.Label
        Me.lOpen = New System.Windows.Forms.Label
        Me.lHigh = New System.Windows.Forms.Label
        Me.lLow = New System.Windows.Forms.Label
        Me.lClose = New System.Windows.Forms.Label
        Me.lVolume = New System.Windows.Forms.Label
        Me.picTime = New System.Windows.Forms.PictureBox
        Me.picStudy = New System.Windows.Forms.PictureBox
        Me.picVolume = New System.Windows.Forms.PictureBox
        Me.picChart = New System.Windows.Forms.PictureBox
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSaveSetting = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuApplySetting = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuTrendLines = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuClearDrawings = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
        Me.ChartTypeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BarOHLCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CandlestickToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDateCriteria = New System.Windows.Forms.ToolStripMenuItem
        Me.PeriodsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TickToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MinuteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MinuteToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.MinuteToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.MinuteToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.MinuteToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.MinuteToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.MinuteToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem
        Me.MinuteToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem
        Me.MoreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDailyPeriods = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWeeklyPeriods = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMonthly = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuQuarterlyPerioda = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHalfYearlyperiods = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.ShowStudiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DrawToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MovingAverageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MACDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AverageTrueRangeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StochasticsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MACDToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.MomentumToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MoneyFlowIndexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OnBalanceVolumeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RateOfChangeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RelativeStrengthToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StandardDeviationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WilliamsRToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmModifyStudy = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmRemoveStudy = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowVolumeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowHGridToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowVGridToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.ShowTicklistingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripSeparator
        Me.ZOOMUNZOOMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuZoomPlus = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuZoomMinus = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuZoomReset = New System.Windows.Forms.ToolStripMenuItem
        Me.Label1 = New System.Windows.Forms.Label
        Me.lValue = New System.Windows.Forms.Label
        Me.Save = New System.Windows.Forms.SaveFileDialog
        Me.picTMP = New System.Windows.Forms.PictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Open = New System.Windows.Forms.OpenFileDialog
        Me.lblTickInfo = New System.Windows.Forms.Label
        CType(Me.picData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picStudy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picVolume, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.picTMP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picData
        '
        Me.picData.BackColor = System.Drawing.Color.Black
        Me.picData.Dock = System.Windows.Forms.DockStyle.Top
        Me.picData.Location = New System.Drawing.Point(0, 0)
        Me.picData.Name = "picData"
        Me.picData.Size = New System.Drawing.Size(389, 17)
        Me.picData.TabIndex = 4
        Me.picData.TabStop = False
        '
        'lDate
        '
        Me.lDate.BackColor = System.Drawing.Color.Black
        Me.lDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lDate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lDate.Location = New System.Drawing.Point(0, 2)
        Me.lDate.Name = "lDate"
        Me.lDate.Size = New System.Drawing.Size(70, 13)
        Me.lDate.TabIndex = 5
        Me.lDate.Visible = False
        '
        'lOpen
        '
        Me.lOpen.BackColor = System.Drawing.Color.Black
        Me.lOpen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lOpen.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lOpen.Location = New System.Drawing.Point(74, 2)
        Me.lOpen.Name = "lOpen"
        Me.lOpen.Size = New System.Drawing.Size(65, 13)
        Me.lOpen.TabIndex = 6
        Me.lOpen.Visible = False
        '
        'lHigh
        '
        Me.lHigh.BackColor = System.Drawing.Color.Black
        Me.lHigh.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lHigh.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lHigh.Location = New System.Drawing.Point(141, 2)
        Me.lHigh.Name = "lHigh"
        Me.lHigh.Size = New System.Drawing.Size(60, 13)
        Me.lHigh.TabIndex = 7
        Me.lHigh.Visible = False
        '
        'lLow
        '
        Me.lLow.BackColor = System.Drawing.Color.Black
        Me.lLow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lLow.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lLow.Location = New System.Drawing.Point(202, 2)
        Me.lLow.Name = "lLow"
        Me.lLow.Size = New System.Drawing.Size(62, 13)
        Me.lLow.TabIndex = 8
        Me.lLow.Visible = False
        '
        'lClose
        '
        Me.lClose.BackColor = System.Drawing.Color.Black
        Me.lClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lClose.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lClose.Location = New System.Drawing.Point(287, 6)
        Me.lClose.Name = "lClose"
        Me.lClose.Size = New System.Drawing.Size(44, 10)
        Me.lClose.TabIndex = 9
        Me.lClose.Visible = False
        '
        'lVolume
        '
        Me.lVolume.BackColor = System.Drawing.Color.Black
        Me.lVolume.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lVolume.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lVolume.Location = New System.Drawing.Point(332, 2)
        Me.lVolume.Name = "lVolume"
        Me.lVolume.Size = New System.Drawing.Size(59, 13)
        Me.lVolume.TabIndex = 10
        Me.lVolume.Visible = False
        '
        'picTime
        '
        Me.picTime.BackColor = System.Drawing.Color.Black
        Me.picTime.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.picTime.Location = New System.Drawing.Point(0, 199)
        Me.picTime.Name = "picTime"
        Me.picTime.Size = New System.Drawing.Size(389, 21)
        Me.picTime.TabIndex = 11
        Me.picTime.TabStop = False
        '
        'picStudy
        '
        Me.picStudy.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.picStudy.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.picStudy.Location = New System.Drawing.Point(0, 63)
        Me.picStudy.Name = "picStudy"
        Me.picStudy.Size = New System.Drawing.Size(389, 136)
        Me.picStudy.TabIndex = 13
        Me.picStudy.TabStop = False
        Me.picStudy.Visible = False
        '
        'picVolume
        '
        Me.picVolume.BackColor = System.Drawing.Color.Black
        Me.picVolume.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.picVolume.Location = New System.Drawing.Point(0, -57)
        Me.picVolume.Name = "picVolume"
        Me.picVolume.Size = New System.Drawing.Size(389, 120)
        Me.picVolume.TabIndex = 14
        Me.picVolume.TabStop = False
        Me.picVolume.Visible = False
        '
        'picChart
        '
        Me.picChart.BackColor = System.Drawing.Color.White
        Me.picChart.ContextMenuStrip = Me.ContextMenuStrip1
        Me.picChart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picChart.Location = New System.Drawing.Point(0, 17)
        Me.picChart.Name = "picChart"
        Me.picChart.Size = New System.Drawing.Size(389, 0)
        Me.picChart.TabIndex = 15
        Me.picChart.TabStop = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem7, Me.mnuSave, Me.mnuSaveSetting, Me.mnuApplySetting, Me.ToolStripMenuItem8, Me.mnuTrendLines, Me.ToolStripMenuItem6, Me.mnuClearDrawings, Me.ToolStripMenuItem5, Me.ChartTypeToolStripMenuItem, Me.mnuDateCriteria, Me.PeriodsToolStripMenuItem, Me.ToolStripMenuItem2, Me.ShowStudiesToolStripMenuItem, Me.DrawToolStripMenuItem, Me.tsmModifyStudy, Me.tsmRemoveStudy, Me.ToolStripMenuItem3, Me.ToolStripMenuItem9, Me.ShowVolumeToolStripMenuItem, Me.ShowHGridToolStripMenuItem, Me.ShowVGridToolStripMenuItem, Me.ToolStripMenuItem4, Me.ToolStripMenuItem1, Me.ShowTicklistingToolStripMenuItem, Me.ToolStripMenuItem11, Me.ZOOMUNZOOMToolStripMenuItem, Me.mnuZoomPlus, Me.mnuZoomMinus, Me.mnuZoomReset})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(281, 568)
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(280, 22)
        Me.ToolStripMenuItem7.Text = "Display Properties"
        '
        'mnuSave
        '
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.Size = New System.Drawing.Size(280, 22)
        Me.mnuSave.Text = "Save Chart As JPG Image          I"
        '
        'mnuSaveSetting
        '
        Me.mnuSaveSetting.Name = "mnuSaveSetting"
        Me.mnuSaveSetting.Size = New System.Drawing.Size(280, 22)
        Me.mnuSaveSetting.Text = "Save Setting In File"
        '
        'mnuApplySetting
        '
        Me.mnuApplySetting.Name = "mnuApplySetting"
        Me.mnuApplySetting.Size = New System.Drawing.Size(280, 22)
        Me.mnuApplySetting.Text = "Apply Setting From File"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(277, 6)
        '
        'mnuTrendLines
        '
        Me.mnuTrendLines.Name = "mnuTrendLines"
        Me.mnuTrendLines.Size = New System.Drawing.Size(280, 22)
        Me.mnuTrendLines.Text = "Draw Trend Line"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(280, 22)
        Me.ToolStripMenuItem6.Text = "Delete Trendline"
        '
        'mnuClearDrawings
        '
        Me.mnuClearDrawings.Name = "mnuClearDrawings"
        Me.mnuClearDrawings.Size = New System.Drawing.Size(280, 22)
        Me.mnuClearDrawings.Text = "Clear All Trendlines"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(277, 6)
        '
        'ChartTypeToolStripMenuItem
        '
        Me.ChartTypeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LineToolStripMenuItem, Me.BarOHLCToolStripMenuItem, Me.CandlestickToolStripMenuItem})
        Me.ChartTypeToolStripMenuItem.Name = "ChartTypeToolStripMenuItem"
        Me.ChartTypeToolStripMenuItem.Size = New System.Drawing.Size(280, 22)
        Me.ChartTypeToolStripMenuItem.Text = "Chart Type"
        '
        'LineToolStripMenuItem
        '
        Me.LineToolStripMenuItem.Checked = True
        Me.LineToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.LineToolStripMenuItem.Name = "LineToolStripMenuItem"
        Me.LineToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.LineToolStripMenuItem.Text = "Line                L"
        '
        'BarOHLCToolStripMenuItem
        '
        Me.BarOHLCToolStripMenuItem.Name = "BarOHLCToolStripMenuItem"
        Me.BarOHLCToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.BarOHLCToolStripMenuItem.Text = "Bar (OHLC)    B"
        '
        'CandlestickToolStripMenuItem
        '
        Me.CandlestickToolStripMenuItem.Name = "CandlestickToolStripMenuItem"
        Me.CandlestickToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.CandlestickToolStripMenuItem.Text = "Candlestick   C"
        '
        'mnuDateCriteria
        '
        Me.mnuDateCriteria.Name = "mnuDateCriteria"
        Me.mnuDateCriteria.Size = New System.Drawing.Size(280, 22)
        Me.mnuDateCriteria.Text = "Date Criteria"
        '
        'PeriodsToolStripMenuItem
        '
        Me.PeriodsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TickToolStripMenuItem, Me.MinuteToolStripMenuItem, Me.MinuteToolStripMenuItem1, Me.MinuteToolStripMenuItem2, Me.MinuteToolStripMenuItem3, Me.MinuteToolStripMenuItem4, Me.MinuteToolStripMenuItem5, Me.MinuteToolStripMenuItem6, Me.MinuteToolStripMenuItem7, Me.MoreToolStripMenuItem, Me.mnuDailyPeriods, Me.mnuWeeklyPeriods, Me.mnuMonthly, Me.mnuQuarterlyPerioda, Me.mnuHalfYearlyperiods})
        Me.PeriodsToolStripMenuItem.Name = "PeriodsToolStripMenuItem"
        Me.PeriodsToolStripMenuItem.Size = New System.Drawing.Size(280, 22)
        Me.PeriodsToolStripMenuItem.Text = "Periods"
        '
        'TickToolStripMenuItem
        '
        Me.TickToolStripMenuItem.Name = "TickToolStripMenuItem"
        Me.TickToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.TickToolStripMenuItem.Text = "Tick                0"
        '
        'MinuteToolStripMenuItem
        '
        Me.MinuteToolStripMenuItem.Name = "MinuteToolStripMenuItem"
        Me.MinuteToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.MinuteToolStripMenuItem.Text = "1 Minute        1"
        '
        'MinuteToolStripMenuItem1
        '
        Me.MinuteToolStripMenuItem1.Name = "MinuteToolStripMenuItem1"
        Me.MinuteToolStripMenuItem1.Size = New System.Drawing.Size(157, 22)
        Me.MinuteToolStripMenuItem1.Text = "2 Minute        2"
        '
        'MinuteToolStripMenuItem2
        '
        Me.MinuteToolStripMenuItem2.Name = "MinuteToolStripMenuItem2"
        Me.MinuteToolStripMenuItem2.Size = New System.Drawing.Size(157, 22)
        Me.MinuteToolStripMenuItem2.Text = "3 Minute        3"
        '
        'MinuteToolStripMenuItem3
        '
        Me.MinuteToolStripMenuItem3.Name = "MinuteToolStripMenuItem3"
        Me.MinuteToolStripMenuItem3.Size = New System.Drawing.Size(157, 22)
        Me.MinuteToolStripMenuItem3.Text = "5 Minute        5"
        '
        'MinuteToolStripMenuItem4
        '
        Me.MinuteToolStripMenuItem4.Name = "MinuteToolStripMenuItem4"
        Me.MinuteToolStripMenuItem4.Size = New System.Drawing.Size(157, 22)
        Me.MinuteToolStripMenuItem4.Text = "10 Minute      "
        '
        'MinuteToolStripMenuItem5
        '
        Me.MinuteToolStripMenuItem5.Name = "MinuteToolStripMenuItem5"
        Me.MinuteToolStripMenuItem5.Size = New System.Drawing.Size(157, 22)
        Me.MinuteToolStripMenuItem5.Text = "15 Minute      "
        '
        'MinuteToolStripMenuItem6
        '
        Me.MinuteToolStripMenuItem6.Name = "MinuteToolStripMenuItem6"
        Me.MinuteToolStripMenuItem6.Size = New System.Drawing.Size(157, 22)
        Me.MinuteToolStripMenuItem6.Text = "30 Minute  "
        '
        'MinuteToolStripMenuItem7
        '
        Me.MinuteToolStripMenuItem7.Name = "MinuteToolStripMenuItem7"
        Me.MinuteToolStripMenuItem7.Size = New System.Drawing.Size(157, 22)
        Me.MinuteToolStripMenuItem7.Text = "60 Minute"
        '
        'MoreToolStripMenuItem
        '
        Me.MoreToolStripMenuItem.Name = "MoreToolStripMenuItem"
        Me.MoreToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.MoreToolStripMenuItem.Text = "more.."
        '
        'mnuDailyPeriods
        '
        Me.mnuDailyPeriods.Name = "mnuDailyPeriods"
        Me.mnuDailyPeriods.Size = New System.Drawing.Size(157, 22)
        Me.mnuDailyPeriods.Text = "Daily"
        '
        'mnuWeeklyPeriods
        '
        Me.mnuWeeklyPeriods.Name = "mnuWeeklyPeriods"
        Me.mnuWeeklyPeriods.Size = New System.Drawing.Size(157, 22)
        Me.mnuWeeklyPeriods.Text = "Weekly"
        '
        'mnuMonthly
        '
        Me.mnuMonthly.Name = "mnuMonthly"
        Me.mnuMonthly.Size = New System.Drawing.Size(157, 22)
        Me.mnuMonthly.Text = "Monthly"
        '
        'mnuQuarterlyPerioda
        '
        Me.mnuQuarterlyPerioda.Name = "mnuQuarterlyPerioda"
        Me.mnuQuarterlyPerioda.Size = New System.Drawing.Size(157, 22)
        Me.mnuQuarterlyPerioda.Text = "Quarterly"
        '
        'mnuHalfYearlyperiods
        '
        Me.mnuHalfYearlyperiods.Name = "mnuHalfYearlyperiods"
        Me.mnuHalfYearlyperiods.Size = New System.Drawing.Size(157, 22)
        Me.mnuHalfYearlyperiods.Text = "Half Yearly"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(277, 6)
        '
        'ShowStudiesToolStripMenuItem
        '
        Me.ShowStudiesToolStripMenuItem.Enabled = False
        Me.ShowStudiesToolStripMenuItem.Name = "ShowStudiesToolStripMenuItem"
        Me.ShowStudiesToolStripMenuItem.Size = New System.Drawing.Size(280, 22)
        Me.ShowStudiesToolStripMenuItem.Text = "Show/Hide Studies                    S"
        '
        'DrawToolStripMenuItem
        '
        Me.DrawToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MovingAverageToolStripMenuItem, Me.MACDToolStripMenuItem, Me.AverageTrueRangeToolStripMenuItem, Me.StochasticsToolStripMenuItem, Me.MACDToolStripMenuItem1, Me.MomentumToolStripMenuItem, Me.MoneyFlowIndexToolStripMenuItem, Me.OnBalanceVolumeToolStripMenuItem, Me.RateOfChangeToolStripMenuItem, Me.RelativeStrengthToolStripMenuItem, Me.StandardDeviationToolStripMenuItem, Me.WilliamsRToolStripMenuItem})
        Me.DrawToolStripMenuItem.Name = "DrawToolStripMenuItem"
        Me.DrawToolStripMenuItem.Size = New System.Drawing.Size(280, 22)
        Me.DrawToolStripMenuItem.Text = "Studies"
        '
        'MovingAverageToolStripMenuItem
        '
        Me.MovingAverageToolStripMenuItem.Name = "MovingAverageToolStripMenuItem"
        Me.MovingAverageToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.MovingAverageToolStripMenuItem.Text = "Moving Average"
        '
        'MACDToolStripMenuItem
        '
        Me.MACDToolStripMenuItem.Name = "MACDToolStripMenuItem"
        Me.MACDToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.MACDToolStripMenuItem.Text = "Bollinger Bands"
        '
        'AverageTrueRangeToolStripMenuItem
        '
        Me.AverageTrueRangeToolStripMenuItem.Name = "AverageTrueRangeToolStripMenuItem"
        Me.AverageTrueRangeToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.AverageTrueRangeToolStripMenuItem.Text = "Average True Range"
        '
        'StochasticsToolStripMenuItem
        '
        Me.StochasticsToolStripMenuItem.Name = "StochasticsToolStripMenuItem"
        Me.StochasticsToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.StochasticsToolStripMenuItem.Text = "Stochastics"
        '
        'MACDToolStripMenuItem1
        '
        Me.MACDToolStripMenuItem1.Name = "MACDToolStripMenuItem1"
        Me.MACDToolStripMenuItem1.Size = New System.Drawing.Size(200, 22)
        Me.MACDToolStripMenuItem1.Text = "MACD"
        '
        'MomentumToolStripMenuItem
        '
        Me.MomentumToolStripMenuItem.Name = "MomentumToolStripMenuItem"
        Me.MomentumToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.MomentumToolStripMenuItem.Text = "Momentum"
        '
        'MoneyFlowIndexToolStripMenuItem
        '
        Me.MoneyFlowIndexToolStripMenuItem.Name = "MoneyFlowIndexToolStripMenuItem"
        Me.MoneyFlowIndexToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.MoneyFlowIndexToolStripMenuItem.Text = "Money Flow Index"
        '
        'OnBalanceVolumeToolStripMenuItem
        '
        Me.OnBalanceVolumeToolStripMenuItem.Name = "OnBalanceVolumeToolStripMenuItem"
        Me.OnBalanceVolumeToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.OnBalanceVolumeToolStripMenuItem.Text = "On Balance Volume"
        '
        'RateOfChangeToolStripMenuItem
        '
        Me.RateOfChangeToolStripMenuItem.Name = "RateOfChangeToolStripMenuItem"
        Me.RateOfChangeToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.RateOfChangeToolStripMenuItem.Text = "Price Rate of Change"
        '
        'RelativeStrengthToolStripMenuItem
        '
        Me.RelativeStrengthToolStripMenuItem.Name = "RelativeStrengthToolStripMenuItem"
        Me.RelativeStrengthToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.RelativeStrengthToolStripMenuItem.Text = "Relative Strength Index"
        '
        'StandardDeviationToolStripMenuItem
        '
        Me.StandardDeviationToolStripMenuItem.Name = "StandardDeviationToolStripMenuItem"
        Me.StandardDeviationToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.StandardDeviationToolStripMenuItem.Text = "Standard Deviation"
        '
        'WilliamsRToolStripMenuItem
        '
        Me.WilliamsRToolStripMenuItem.Name = "WilliamsRToolStripMenuItem"
        Me.WilliamsRToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.WilliamsRToolStripMenuItem.Text = "Williams %R"
        '
        'tsmModifyStudy
        '
        Me.tsmModifyStudy.Name = "tsmModifyStudy"
        Me.tsmModifyStudy.Size = New System.Drawing.Size(280, 22)
        Me.tsmModifyStudy.Text = "Modify Study"
        '
        'tsmRemoveStudy
        '
        Me.tsmRemoveStudy.Name = "tsmRemoveStudy"
        Me.tsmRemoveStudy.Size = New System.Drawing.Size(280, 22)
        Me.tsmRemoveStudy.Text = "Remove Study"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(277, 6)
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Checked = True
        Me.ToolStripMenuItem9.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(280, 22)
        Me.ToolStripMenuItem9.Text = "Show/Hide Lines (Open/P.Close/ATP)   O"
        '
        'ShowVolumeToolStripMenuItem
        '
        Me.ShowVolumeToolStripMenuItem.Name = "ShowVolumeToolStripMenuItem"
        Me.ShowVolumeToolStripMenuItem.Size = New System.Drawing.Size(280, 22)
        Me.ShowVolumeToolStripMenuItem.Text = "Volume Panel                    V"
        '
        'ShowHGridToolStripMenuItem
        '
        Me.ShowHGridToolStripMenuItem.Name = "ShowHGridToolStripMenuItem"
        Me.ShowHGridToolStripMenuItem.Size = New System.Drawing.Size(280, 22)
        Me.ShowHGridToolStripMenuItem.Text = "Horizontal Grid                  H"
        '
        'ShowVGridToolStripMenuItem
        '
        Me.ShowVGridToolStripMenuItem.Name = "ShowVGridToolStripMenuItem"
        Me.ShowVGridToolStripMenuItem.Size = New System.Drawing.Size(280, 22)
        Me.ShowVGridToolStripMenuItem.Text = "Vertical Grid                      T"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(280, 22)
        Me.ToolStripMenuItem4.Text = "Best 5 Bid/Offer Lines"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(277, 6)
        '
        'ShowTicklistingToolStripMenuItem
        '
        Me.ShowTicklistingToolStripMenuItem.Name = "ShowTicklistingToolStripMenuItem"
        Me.ShowTicklistingToolStripMenuItem.Size = New System.Drawing.Size(280, 22)
        Me.ShowTicklistingToolStripMenuItem.Text = "Show Ticklisting"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(277, 6)
        '
        'ZOOMUNZOOMToolStripMenuItem
        '
        Me.ZOOMUNZOOMToolStripMenuItem.Name = "ZOOMUNZOOMToolStripMenuItem"
        Me.ZOOMUNZOOMToolStripMenuItem.Size = New System.Drawing.Size(280, 22)
        Me.ZOOMUNZOOMToolStripMenuItem.Text = "Maximize/Minimize               Z"
        '
        'mnuZoomPlus
        '
        Me.mnuZoomPlus.Name = "mnuZoomPlus"
        Me.mnuZoomPlus.Size = New System.Drawing.Size(280, 22)
        Me.mnuZoomPlus.Text = "ZOOM +                             +"
        '
        'mnuZoomMinus
        '
        Me.mnuZoomMinus.Name = "mnuZoomMinus"
        Me.mnuZoomMinus.Size = New System.Drawing.Size(280, 22)
        Me.mnuZoomMinus.Text = "ZOOM -                               -"
        '
        'mnuZoomReset
        '
        Me.mnuZoomReset.Name = "mnuZoomReset"
        Me.mnuZoomReset.Size = New System.Drawing.Size(280, 22)
        Me.mnuZoomReset.Text = "Reset Zoom                        A"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Black
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(22, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 13)
        Me.Label1.TabIndex = 16
        '
        'lValue
        '
        Me.lValue.BackColor = System.Drawing.Color.Black
        Me.lValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lValue.ForeColor = System.Drawing.Color.Cyan
        Me.lValue.Location = New System.Drawing.Point(393, 2)
        Me.lValue.Name = "lValue"
        Me.lValue.Size = New System.Drawing.Size(57, 13)
        Me.lValue.TabIndex = 17
        Me.lValue.UseMnemonic = False
        Me.lValue.Visible = False
        '
        'picTMP
        '
        Me.picTMP.Location = New System.Drawing.Point(0, 0)
        Me.picTMP.Name = "picTMP"
        Me.picTMP.Size = New System.Drawing.Size(100, 100)
        Me.picTMP.TabIndex = 18
        Me.picTMP.TabStop = False
        Me.picTMP.Visible = False
        Me.picTMP.WaitOnLoad = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Black
        Me.Label2.ForeColor = System.Drawing.Color.Lime
        Me.Label2.Location = New System.Drawing.Point(0, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(0, 13)
        Me.Label2.TabIndex = 19
        '
        'Open
        '
        Me.Open.FileName = "OpenFileDialog1"
        '
        'lblTickInfo
        '
        Me.lblTickInfo.AutoSize = True
        Me.lblTickInfo.BackColor = System.Drawing.Color.Black
        Me.lblTickInfo.ForeColor = System.Drawing.Color.Lime
        Me.lblTickInfo.Location = New System.Drawing.Point(332, 183)
        Me.lblTickInfo.Name = "lblTickInfo"
        Me.lblTickInfo.Size = New System.Drawing.Size(39, 13)
        Me.lblTickInfo.TabIndex = 20
        Me.lblTickInfo.Text = "Label3"
        Me.lblTickInfo.Visible = False
        '
        'frmChart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(389, 220)
        Me.Controls.Add(Me.lblTickInfo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.picTMP)
        Me.Controls.Add(Me.lValue)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.picChart)
        Me.Controls.Add(Me.picVolume)
        Me.Controls.Add(Me.picStudy)
        Me.Controls.Add(Me.picTime)
        Me.Controls.Add(Me.lVolume)
        Me.Controls.Add(Me.lClose)
        Me.Controls.Add(Me.lLow)
        Me.Controls.Add(Me.lHigh)
        Me.Controls.Add(Me.lOpen)
        Me.Controls.Add(Me.lDate)
        Me.Controls.Add(Me.picData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(200, 150)
        Me.Name = "frmChart"
        Me.ShowInTaskbar = False
        Me.Text = "Chart"
        CType(Me.picData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picStudy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picVolume, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.picTMP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
