' Builds and refreshes a StockChartX price chart for one symbol inside the ctlChart user control.
' LoadChart clears the chart, picks a series builder from the draw type and chart type, adds a
' volume panel, then reapplies the template, colors, indicator settings and grid. AppendLineChart
' and AppendVolumePanel push live updates: they read raw ticks from Data when
' MyChartIntervalForIntraDay is 0, and grouped bars from DataGr otherwise. The Change* methods
' reset the interval or period, regroup cached data and rebuild, or raise RequestForChartData when
' too little historical data is held. Every method reports failures through the OnError event
' instead of throwing.
Option Strict Off
Option Explicit On
Imports STOCKCHARTXLib
Partial Public Class ctlChart
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Reapplies colors, the general template, indicator settings and the grid to the chart as it
    ''' stands, without rebuilding any series. Unlike LoadChart, it also turns on RealTimeXLabels.
    ''' </summary>
    Private Sub AfterLoadChart(ByVal p_FirstLoad As Boolean)
        Try
            StockChartX1.DownColor = DownColor
            StockChartX1.UpColor = UpColor
            ' The current layout is written out only when no template file exists yet, so the load
            ' below always has a file to read.
            If System.IO.File.Exists(FileGeneralTemplate) = False Then
                StockChartX1.SaveGeneralTemplate(FileGeneralTemplate)
            End If
            ' Only a reload (p_FirstLoad False) reads the template back; on a first load the chart
            ' keeps the state it was just given.
            If p_FirstLoad = False Then
                StockChartX1.LoadGeneralTemplate(FileGeneralTemplate)
            End If
            ApplyTempIndicatorSetting()
            ' Indicators are recalculated after the template and indicator settings are applied,
            ' so they are computed against the final set of series.
            StockChartX1.RecalculateIndicators()
            ' The grid is only switched on here, never off; a False flag leaves the current YGrid
            ' state as it is.
            If m_Horizontalgrid = True Then
                StockChartX1.YGrid = True
                HorizontalGridToolStripMenuItem.Checked = True
            End If
            StockChartX1.RealTimeXLabels = True
            StockChartX1.Update()

        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds the whole chart from the held data. With draw type None or Line, IntraDay and
    ''' LastThreeDay get line series; every other combination goes to LoadBarChartHLC. For example,
    ''' Line with Historical builds stLineChart series in LoadBarChartHLC, where open, high and low
    ''' are hidden. A draw type outside the Select adds no price series at all.
    ''' </summary>
    Public Sub LoadChart(ByVal FirstLoad As Boolean, ByVal ChartType As eChartType)
        Try
            ' The chart type is stored before any series is built, because the builders below
            ' branch on the control's chart type.
            Me.ChartType = ChartType
            ' Drawings, series and the active indicator list are all emptied, so the builders
            ' start from a bare chart.
            StockChartX1.ClearDrawings()
            StockChartX1.ClearAllSeries()
            StockChartX1.RemoveAllSeries()
            ActiveIndicators.Clear()
            ' Maximum is set to 0 before Value, so the Value of 0 always lies inside the scroll
            ' range.
            HScrollBar1.Maximum = 0
            HScrollBar1.Value = 0
            StockChartX1.Symbol = m_ScripSymbol
            Select Case m_ChartDrawType
                Case enumChartDrawType.None
                    If ChartType = ctlChart.eChartType.IntraDay Or ChartType = ctlChart.eChartType.LastThreeDay Then
                        LoadLineChartForIntraDay()
                    Else
                        LoadBarChartHLC()
                    End If
                Case enumChartDrawType.Line
                    If ChartType = ctlChart.eChartType.IntraDay Or ChartType = ctlChart.eChartType.LastThreeDay Then

                        LoadLineChartForIntraDay()
                    Else

                        LoadBarChartHLC()
                    End If

                Case enumChartDrawType.OHLCBar, enumChartDrawType.HLCBar, enumChartDrawType.Candle
                    LoadBarChartHLC()
            End Select
            ' IntraDay and LastThreeDay share the raw-tick volume path, and Historical uses
            ' grouped bars. Any other chart type gets no volume panel.
            If ChartType = ctlChart.eChartType.IntraDay Or ChartType = ctlChart.eChartType.LastThreeDay Then
                AddVolumePanelForIntraDay()
            ElseIf ChartType = ctlChart.eChartType.Historical Then
                AddVolumePanelForHistorical()
            End If
            ' These steps match AfterLoadChart: the template file is created if missing and
            ' reloaded only when FirstLoad is False.
            StockChartX1.DownColor = DownColor
            StockChartX1.UpColor = UpColor
            If System.IO.File.Exists(FileGeneralTemplate) = False Then
                StockChartX1.SaveGeneralTemplate(FileGeneralTemplate)
            End If
            If FirstLoad = False Then
                StockChartX1.LoadGeneralTemplate(FileGeneralTemplate)
            End If
            ApplyTempIndicatorSetting()

            ' Colors are set again after the template load and the indicator step, so the
            ' control's own up/down colors are the ones left in effect.
            StockChartX1.DownColor = DownColor
            StockChartX1.UpColor = UpColor
            StockChartX1.RecalculateIndicators()
            If m_Horizontalgrid = True Then
                StockChartX1.YGrid = True
                HorizontalGridToolStripMenuItem.Checked = True
            End If
            StockChartX1.Update()
        Catch ex As Runtime.InteropServices.COMException
            Dim windowsIdentity = System.Security.Principal.WindowsIdentity.GetCurrent()
            Dim windowsPrincipal As System.Security.Principal.WindowsPrincipal = New System.Security.Principal.WindowsPrincipal(
            windowsIdentity)
            If windowsPrincipal.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator) Then
                Dim regserver As RegCOMServer = New RegCOMServer
                Dim path As String = Application.StartupPath & "\StockChartX.ocx"
                If regserver.RegisterServer(path, True) Then
                    MsgBox("StockChart Register Successfully.Please reopen the chart")
                Else
                    MsgBox("Please contact the Administrator to register the StockChart from following path:" & Application.StartupPath & "\StockChartX.ocx")
                End If
            Else
                MsgBox("You Dont have Sufficient rights to register stockchart component. Please contact the Administrator and register the StockChart from following path:" & Application.StartupPath & "\StockChartX.ocx")
            End If
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Creates a new main panel with close, high and low line series, with high and low hidden.
    ''' Open/previous-close series and their reference lines are added only when m_Open or m_PClose
    ''' is positive. It then fills the series either from raw ticks or from grouped bars.
    ''' </summary>
    Private Sub LoadLineChartForIntraDay()
        Try
            MainPanel = StockChartX1.AddChartPanel()
            StockChartX1.AddSeries(m_ScripSymbol & ".close", SeriesType.stLineChart, MainPanel)
            StockChartX1.AddSeries(m_ScripSymbol & ".high", SeriesType.stLineChart, MainPanel)
            StockChartX1.AddSeries(m_ScripSymbol & ".low", SeriesType.stLineChart, MainPanel)

            ' A zero or negative value creates no series, and every later append to these names is
            ' guarded by the same test.
            If m_Open > 0 Then
                StockChartX1.AddSeries(m_ScripSymbol & ".open", SeriesType.stLineChart, MainPanel)
            End If
            If m_PClose > 0 Then
                StockChartX1.AddSeries(m_ScripSymbol & ".Pclose", SeriesType.stLineChart, MainPanel)
            End If
            If m_Open > 0 Then
                StockChartX1.AddSeries(m_ScripSymbol & ".openLine", SeriesType.stLineChart, MainPanel)
                StockChartX1.set_SeriesColor(m_ScripSymbol & ".openLine", ColorTranslator.ToOle(Color.Blue))
            End If
            If m_PClose > 0 Then
                StockChartX1.AddSeries(m_ScripSymbol & ".closeLine", SeriesType.stLineChart, MainPanel)
                StockChartX1.set_SeriesColor(m_ScripSymbol & ".closeLine", ColorTranslator.ToOle(Color.Lime))
            End If
            StockChartX1.SetSeriesUpDownColors(m_ScripSymbol & ".close", RGB(UpColor.R, UpColor.G, UpColor.B), RGB(DownColor.R, DownColor.G, DownColor.B))
            StockChartX1.set_SeriesColor(m_ScripSymbol & ".high", ColorTranslator.ToOle(Color.Blue))
            StockChartX1.set_SeriesColor(m_ScripSymbol & ".low", ColorTranslator.ToOle(Color.Blue))

            If m_Open > 0 Then
                StockChartX1.set_SeriesColor(m_ScripSymbol & ".open", ColorTranslator.ToOle(Color.Blue))
            End If
            If m_PClose > 0 Then
                StockChartX1.set_SeriesColor(m_ScripSymbol & ".Pclose", ColorTranslator.ToOle(Color.Lime))
            End If
            StockChartX1.set_SeriesVisible(m_ScripSymbol & ".high", False)
            StockChartX1.set_SeriesVisible(m_ScripSymbol & ".low", False)


            Dim i As Long
            ' An interval of 0 means raw ticks. Close takes each tick's LTP, while open, Pclose
            ' and the two reference lines repeat the fixed m_Open or m_PClose at every tick's
            ' date.
            If MyChartIntervalForIntraDay = 0 Then

                For i = 0 To Data.Count - 1
                    StockChartX1.AppendValue(m_ScripSymbol & ".close", Data(i).jDate, Data(i).LTP)
                    StockChartX1.AppendValue(m_ScripSymbol & ".high", Data(i).jDate, Data(i).High)
                    StockChartX1.AppendValue(m_ScripSymbol & ".low", Data(i).jDate, Data(i).Low)

                    If m_Open > 0 Then
                        StockChartX1.AppendValue(m_ScripSymbol & ".open", Data(i).jDate, m_Open)
                    End If
                    If m_PClose > 0 Then
                        StockChartX1.AppendValue(m_ScripSymbol & ".Pclose", Data(i).jDate, m_PClose)
                    End If
                    If m_Open > 0 Then
                        StockChartX1.AppendValue(m_ScripSymbol & ".openLine", Data(i).jDate, m_Open)
                    End If
                    If m_PClose > 0 Then
                        StockChartX1.AppendValue(m_ScripSymbol & ".closeLine", Data(i).jDate, m_PClose)
                    End If

                    ' DoEvents runs at i = 0 and every 1000th tick; for example, 2500 ticks yield
                    ' at 0, 1000 and 2000, letting the UI process messages during long loads.
                    If i Mod 1000 = 0 Then
                        Application.DoEvents()
                    End If
                Next
            Else
                ' In grouped mode open and Pclose are hidden as well, leaving only close plus any
                ' reference lines visible.
                StockChartX1.set_SeriesVisible(m_ScripSymbol & ".high", False)
                StockChartX1.set_SeriesVisible(m_ScripSymbol & ".low", False)
                StockChartX1.set_SeriesVisible(m_ScripSymbol & ".open", False)
                StockChartX1.set_SeriesVisible(m_ScripSymbol & ".Pclose", False)
                For i = 0 To DataGr.Count - 1
                    StockChartX1.AppendValue(m_ScripSymbol & ".close", DataGr(i).jDate, DataGr(i).Close)
                    StockChartX1.AppendValue(m_ScripSymbol & ".high", DataGr(i).jDate, DataGr(i).High)
                    StockChartX1.AppendValue(m_ScripSymbol & ".low", DataGr(i).jDate, DataGr(i).Low)
                    StockChartX1.AppendValue(m_ScripSymbol & ".open", DataGr(i).jDate, DataGr(i).Open)
                    ' Pclose here receives each bar's own Close, not the fixed m_PClose.
                    StockChartX1.AppendValue(m_ScripSymbol & ".Pclose", DataGr(i).jDate, DataGr(i).Close)
                    If m_Open > 0 Then
                        StockChartX1.AppendValue(m_ScripSymbol & ".openLine", DataGr(i).jDate, m_Open)
                    End If
                    If m_PClose > 0 Then
                        StockChartX1.AppendValue(m_ScripSymbol & ".closeLine", DataGr(i).jDate, m_PClose)
                    End If
                    If m_ShowVolumePanel Then
                        StockChartX1.AppendValue(m_ScripSymbol & ".volume", DataGr(i).jDate, DataGr(i).Volume)
                    End If
                    ' Grouped loads yield every 700 bars instead of 1000.
                    If i Mod 700 = 0 Then
                        Application.DoEvents()
                    End If
                Next


            End If

        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Maps the draw type to one series type, used for all four OHLC series. None and Candle both
    ''' give candles, HLCBar gives stStockBarChartHLC, OHLCBar gives stStockBarChart and Line gives
    ''' stLineChart. The series are then filled from DataGr after it has been regrouped for the
    ''' chart type.
    ''' </summary>
    Private Sub LoadBarChartHLC()
        Dim sType As SeriesType
        Try

            MainPanel = StockChartX1.AddChartPanel()
            Select Case Me.m_ChartDrawType
                Case enumChartDrawType.None
                    sType = SeriesType.stCandleChart
                Case enumChartDrawType.Candle
                    sType = SeriesType.stCandleChart
                Case enumChartDrawType.HLCBar
                    sType = SeriesType.stStockBarChartHLC
                Case enumChartDrawType.OHLCBar
                    sType = SeriesType.stStockBarChart
                Case enumChartDrawType.Line
                    sType = SeriesType.stLineChart
            End Select
            StockChartX1.AddSeries(m_ScripSymbol & ".open", sType, MainPanel)
            StockChartX1.AddSeries(m_ScripSymbol & ".high", sType, MainPanel)
            StockChartX1.AddSeries(m_ScripSymbol & ".low", sType, MainPanel)
            StockChartX1.AddSeries(m_ScripSymbol & ".close", sType, MainPanel)
            ' Reference lines exist only on IntraDay and LastThreeDay charts, and only for
            ' positive m_Open or m_PClose.
            If Me.m_ChartType = ctlChart.eChartType.IntraDay Or Me.m_ChartType = ctlChart.eChartType.LastThreeDay Then
                If m_Open > 0 Then
                    StockChartX1.AddSeries(m_ScripSymbol & ".openLine", SeriesType.stLineChart, MainPanel)
                End If
                If m_PClose > 0 Then
                    StockChartX1.AddSeries(m_ScripSymbol & ".closeLine", SeriesType.stLineChart, MainPanel)

                End If
                If m_Open > 0 Then
                    StockChartX1.set_SeriesColor(m_ScripSymbol & ".openLine", ColorTranslator.ToOle(Color.Blue))
                End If
                If m_PClose > 0 Then
                    StockChartX1.set_SeriesColor(m_ScripSymbol & ".closeLine", ColorTranslator.ToOle(Color.Lime))

                End If
                ' Bar series need grouped data, so with no interval chosen the raw ticks are
                ' grouped with an argument of 60. MyChartIntervalForIntraDay stays 0.
                If MyChartIntervalForIntraDay = 0 Then
                    GroupDataForIntraDay(Data, 60)
                End If
            Else

                ' A historical Line chart shows only close, colored by up/down moves; open, high
                ' and low still receive data but are hidden.
                If m_ChartDrawType = enumChartDrawType.Line Then
                    StockChartX1.SetSeriesUpDownColors(m_ScripSymbol & ".close", RGB(UpColor.R, UpColor.G, UpColor.B), RGB(DownColor.R, DownColor.G, DownColor.B))
                    StockChartX1.set_SeriesVisible(m_ScripSymbol & ".open", False)
                    StockChartX1.set_SeriesVisible(m_ScripSymbol & ".high", False)
                    StockChartX1.set_SeriesVisible(m_ScripSymbol & ".low", False)

                End If

                ' The historical rows are regrouped by the current interval and period before
                ' DataGr is read below.
                GroupDataForHistorical(DataForHistorical, MyChartIntervalForHistorical, m_PeriodForHistoricalChart)

            End If
            Dim i As Long

            If DataGr.Count > 0 Then
                For i = 0 To DataGr.Count - 1
                    StockChartX1.AppendValue(m_ScripSymbol & ".open", DataGr(i).jDate, DataGr(i).Open)
                    StockChartX1.AppendValue(m_ScripSymbol & ".high", DataGr(i).jDate, DataGr(i).High)
                    StockChartX1.AppendValue(m_ScripSymbol & ".low", DataGr(i).jDate, DataGr(i).Low)
                    StockChartX1.AppendValue(m_ScripSymbol & ".close", DataGr(i).jDate, DataGr(i).Close)
                    ' Reference-line appends use the same chart-type and positivity tests as their
                    ' creation, so they only target series that exist.
                    If Me.m_ChartType = ctlChart.eChartType.IntraDay Or Me.m_ChartType = ctlChart.eChartType.LastThreeDay Then
                        If m_Open > 0 Then
                            StockChartX1.AppendValue(m_ScripSymbol & ".openLine", DataGr(i).jDate, m_Open)
                        End If
                        If m_PClose > 0 Then

                            StockChartX1.AppendValue(m_ScripSymbol & ".closeLine", DataGr(i).jDate, m_PClose)
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing when the volume panel is off. Otherwise it replaces any existing volume series
    ''' with a new one on a fresh panel, feeding it tick LTV in raw mode and bar Volume in grouped
    ''' mode.
    ''' </summary>
    Private Sub AddVolumePanelForIntraDay()
        Dim i As Long
        Try
            If Not m_ShowVolumePanel Then Exit Sub
            ' A result above -1 means the volume series is already on a panel, so it is removed
            ' before being added again under the same name.
            If StockChartX1.GetPanelBySeriesName(m_ScripSymbol & ".volume") > -1 Then
                StockChartX1.RemoveSeries(m_ScripSymbol & ".volume")
            End If
            VolumePanel = StockChartX1.AddChartPanel()
            StockChartX1.AddSeries(m_ScripSymbol & ".volume", SeriesType.stVolumeChart, CInt(VolumePanel))
            StockChartX1.set_SeriesColor(m_ScripSymbol & ".volume", RGB(0, 102, 221))
            StockChartX1.set_SeriesWeight(m_ScripSymbol & ".volume", 3)
            If MyChartIntervalForIntraDay = 0 Then

                For i = 0 To Data.Count - 1
                    StockChartX1.AppendValue(m_ScripSymbol & ".volume", Data(i).jDate, Data(i).LTV)
                Next
            Else
                For i = 0 To DataGr.Count - 1
                    StockChartX1.AppendValue(m_ScripSymbol & ".volume", DataGr(i).jDate, DataGr(i).Volume)
                Next
            End If
            ' Places panel 1's Y1 at 80% of the control height; for example, a height of 500 gives
            ' 400.
            StockChartX1.set_PanelY1(1, CInt(StockChartX1.Height * 0.8))
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the intraday version, but it always reads grouped bars from DataGr.
    ''' </summary>
    Private Sub AddVolumePanelForHistorical()
        Dim i As Long
        Try
            If Not m_ShowVolumePanel Then Exit Sub
            If StockChartX1.GetPanelBySeriesName(m_ScripSymbol & ".volume") > -1 Then
                StockChartX1.RemoveSeries(m_ScripSymbol & ".volume")
            End If

            VolumePanel = StockChartX1.AddChartPanel()
            StockChartX1.AddSeries(m_ScripSymbol & ".volume", SeriesType.stVolumeChart, CInt(VolumePanel))
            StockChartX1.set_SeriesColor(m_ScripSymbol & ".volume", RGB(0, 102, 221))
            StockChartX1.set_SeriesWeight(m_ScripSymbol & ".volume", 3)
            For i = 0 To DataGr.Count - 1
                StockChartX1.AppendValue(m_ScripSymbol & ".volume", DataGr(i).jDate, DataGr(i).Volume)
            Next
            StockChartX1.set_PanelY1(1, CInt(StockChartX1.Height * 0.8))
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Pushes the newest data point to the price series during live updates, then hands off to
    ''' AppendVolumePanel so volume gets the same point.
    ''' </summary>
    Private Sub AppendLineChart()
        Dim Index As Integer
        Try
            If MyChartIntervalForIntraDay = 0 Then
                ' At least two ticks are needed: with Count 1 nothing is appended, and with Count
                ' 2 the tick at index 1 is.
                If Data Is Nothing OrElse Data.Count <= 1 Then Exit Sub
                Index = Data.Count - 1
                StockChartX1.AppendValue(m_ScripSymbol & ".close", Data(Index).jDate, Data(Index).LTP)
                StockChartX1.AppendValue(m_ScripSymbol & ".high", Data(Index).jDate, Data(Index).High)
                StockChartX1.AppendValue(m_ScripSymbol & ".low", Data(Index).jDate, Data(Index).Low)
                If m_Open > 0 Then
                    StockChartX1.AppendValue(m_ScripSymbol & ".open", Data(Index).jDate, m_Open)
                End If
                If m_PClose > 0 Then
                    StockChartX1.AppendValue(m_ScripSymbol & ".Pclose", Data(Index).jDate, m_PClose)
                End If
                If m_Open > 0 Then
                    StockChartX1.AppendValue(m_ScripSymbol & ".openLine", Data(Index).jDate, m_Open)
                End If
                If m_PClose > 0 Then
                    StockChartX1.AppendValue(m_ScripSymbol & ".closeLine", Data(Index).jDate, m_PClose)
                End If
            Else
                If DataGr Is Nothing OrElse DataGr.Count <= 1 Then Exit Sub
                Index = DataGr.Count - 1
                ' When the latest tick started a new group, the whole bar is appended. Otherwise
                ' the last bar, matched by its jDate, is edited in place.
                If m_NewTickAddedInGroup Then
                    StockChartX1.AppendValue(m_ScripSymbol & ".high", DataGr(Index).jDate, DataGr(Index).High)
                    StockChartX1.AppendValue(m_ScripSymbol & ".low", DataGr(Index).jDate, DataGr(Index).Low)
                    StockChartX1.AppendValue(m_ScripSymbol & ".open", DataGr(Index).jDate, DataGr(Index).Open)
                    StockChartX1.AppendValue(m_ScripSymbol & ".close", DataGr(Index).jDate, DataGr(Index).Close)
                    StockChartX1.AppendValue(m_ScripSymbol & ".Pclose", DataGr(Index).jDate, DataGr(Index).Close)
                    If m_Open > 0 Then
                        StockChartX1.AppendValue(m_ScripSymbol & ".openLine", DataGr(Index).jDate, m_Open)
                    End If
                    If m_PClose > 0 Then
                        StockChartX1.AppendValue(m_ScripSymbol & ".closeLine", DataGr(Index).jDate, m_PClose)
                    End If
                Else
                    ' Only high, low and close change within a running bar; open and Pclose keep
                    ' the values they had when the bar was appended.
                    StockChartX1.EditValue(m_ScripSymbol & ".high", DataGr(Index).jDate, DataGr(Index).High)
                    StockChartX1.EditValue(m_ScripSymbol & ".low", DataGr(Index).jDate, DataGr(Index).Low)
                    StockChartX1.EditValue(m_ScripSymbol & ".close", DataGr(Index).jDate, DataGr(Index).Close)
                End If

            End If
            AppendVolumePanel()
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds or edits the newest volume point using the same raw/grouped and new-bar rules as
    ''' AppendLineChart. Editing a running bar also recalculates indicators; appending does not.
    ''' </summary>
    Private Sub AppendVolumePanel()
        Dim Index As Integer
        Try
            ' With the volume panel off, this returns before the Update call at the end, so no
            ' redraw happens here.
            If Not m_ShowVolumePanel Then Exit Sub

            If MyChartIntervalForIntraDay = 0 Then
                If Data Is Nothing OrElse Data.Count <= 1 Then Exit Sub
                Index = Data.Count - 1
                StockChartX1.AppendValue(m_ScripSymbol & ".volume", Data(Index).jDate, Data(Index).LTV)
            Else
                If DataGr Is Nothing OrElse DataGr.Count <= 1 Then Exit Sub
                Index = DataGr.Count - 1
                If Not m_NewTickAddedInGroup Then
                    StockChartX1.EditValue(m_ScripSymbol & ".volume", DataGr(Index).jDate, DataGr(Index).Volume)
                    StockChartX1.RecalculateIndicators()
                Else
                    StockChartX1.AppendValue(m_ScripSymbol & ".volume", DataGr(Index).jDate, DataGr(Index).Volume)
                End If
            End If
            StockChartX1.IgnoreSeriesLengthErrors = True
            StockChartX1.Update()
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Reloads intraday data, groups it by the given interval and rebuilds the chart. The ChartType
    ''' argument is replaced by IntraDay before use, so the rebuild is always intraday.
    ''' </summary>
    Private Sub ChangeChartDrawType(ByVal InterVal As Long, ByVal ChartType As eChartType)
        Try
            ChartType = eChartType.IntraDay
            LoadIntraDayData()
            StockChartX1.RealTimeXLabels = True
            GroupDataForIntraDay(Data, CInt(InterVal))
            ' The layout is saved before the rebuild, and LoadChart(False, ...) reads it back
            ' after clearing everything, so the current settings carry over.
            StockChartX1.SaveGeneralTemplate(FileGeneralTemplate)
            LoadChart(False, ChartType)

            Exit Sub

        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' With more than one cached historical row, it regroups by the new interval and rebuilds with
    ''' FirstLoad True, so the template is not reloaded. Otherwise it stores the interval and asks
    ''' for data through RequestForChartData.
    ''' </summary>
    Private Sub ChangeChartDrawTypeHistorical(ByVal InterVal As Long)
        Try
            ChartType = eChartType.Historical
            If DataForHistorical IsNot Nothing AndAlso DataForHistorical.Count > 1 Then
                LoadHistoricalData()
                GroupDataForHistorical(DataForHistorical, CInt(InterVal), m_PeriodForHistoricalChart)
                LoadChart(True, eChartType.Historical)
            Else
                MyChartIntervalForHistorical = CInt(InterVal)
                RaiseEvent RequestForChartData(eChartType.Historical, m_Exch, m_ScripCode, m_name, CStr(m_ExchType))
            End If

            Exit Sub

        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' The period is kept in months, but the zoom setting receives days at 30 per month; for
    ''' example, 3 gives 90. A value of -1 is passed through unscaled.
    ''' </summary>
    Public Sub ChangeDrawPeriodForHistorical(ByVal IntervalInMonth As Integer)
        Try
            If IntervalInMonth = -1 Then
                ChangeManuSettinforZoom(IntervalInMonth)
            Else
                ChangeManuSettinforZoom(IntervalInMonth * 30)
            End If
            ChartType = eChartType.Historical
            m_PeriodForHistoricalChart = IntervalInMonth
            MyChartIntervalForHistorical = 1
            ' The interval is reset to 1 first, so both the rebuild and a later data request use
            ' the daily grouping step.
            If DataForHistorical IsNot Nothing AndAlso DataForHistorical.Count > 1 Then
                LoadHistoricalData()
                LoadChart(True, eChartType.Historical)
            Else
                MyChartIntervalForHistorical = 1
                RaiseEvent RequestForChartData(eChartType.Historical, m_Exch, m_ScripCode, m_name, CStr(m_ExchType))
            End If
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Restores default intervals and period. Only a None or IntraDay chart type is switched to
    ''' IntraDay with a zoom setting of 1; other chart types keep their type and zoom.
    ''' </summary>
    Public Sub SetDefaultSetting()
        Try

            ' Comparing an enum with Nothing tests for its zero value, so a draw type still at
            ' zero becomes Line.
            If m_ChartDrawType = Nothing Then
                m_ChartDrawType = enumChartDrawType.Line
            End If
            ' Interval 0 selects raw ticks for intraday, and period -1 matches the value
            ' ChangeDrawPeriodForHistorical passes to the zoom setting unscaled.
            MyChartIntervalForIntraDay = 0
            MyChartIntervalForHistorical = 1
            m_PeriodForHistoricalChart = -1
            If ChartType = eChartType.None Or ChartType = eChartType.IntraDay Then
                ChartType = eChartType.IntraDay
                ChangeManuSettinforZoom(1)
            End If

        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
