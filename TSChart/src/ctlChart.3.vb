' Hosts a StockChartX chart: on load it resets date and panel state, settles the up and down
' colours, styles the chart and starts a background thread that drains a tick queue. AddTick
' converts incoming ticks to Julian dates and queues them under the _SyncObj lock. DeQueueData
' takes them one at a time, and AddTickProcessor moves each one to the UI thread, adds it to Data
' and, for intraday charts, groups and redraws it. LoadIntraDayChartNew decodes a header-prefixed
' byte buffer of Tick_Data records, calls BeforeLoadChart to rebuild panels and series, appends
' raw ticks or interval bars, then calls AfterLoadChart. LoadIntraDayData and LoadHistoricalData
' decode the same kind of buffers into Data or DataForHistorical without drawing anything.
Imports System.Threading
Imports System.Runtime.InteropServices
Imports STOCKCHARTXLib
Partial Public Class ctlChart
    Inherits UserControl

    ''' <summary>
    ''' Runs once when the control loads. The worker thread is started last, after alDataReceved and
    ''' _SyncObj exist, because DeQueueData reads both at once. Any exception goes to OnError
    ''' instead of being rethrown, so a failure part way through leaves the later steps, the thread
    ''' start included, undone.
    ''' </summary>
    Private Sub ctlChart_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            MinDate = Nothing
            CustomMinDate = Nothing
            FromDate = Nothing

            ToDate = Nothing
            objChart = Me

            ' The menu check mark mirrors ShowVolumePanel at load time.
            If ShowVolumePanel = True Then
                VolumePanelToolStripMenuItem.Checked = True
            Else
                VolumePanelToolStripMenuItem.Checked = False
            End If


            ' A Color whose ARGB is 0, as an unset Color is, counts as unset. If either colour is
            ' unset, both are replaced: first from GetChrtDefaultColor, read as up then down,
            ' otherwise from fixed fallbacks.
            If UpColor.ToArgb = 0 Or DownColor.ToArgb = 0 Then
                Dim cl(1) As Color
                cl = GetChrtDefaultColor()
                If cl IsNot Nothing Then
                    UpColor = cl(0)
                    DownColor = cl(1)
                Else
                    UpColor = ColorTranslator.FromOle(RGB(15, 217, 16))
                    DownColor = System.Drawing.Color.Red
                End If
            End If

            m_LocalIndicatorFilePath = m_LIndicatorFPath

            m_IsIndicatorSave = True
            ' CHART SECTION
            m_PeriodForHistoricalChart = -1
            ' -1 marks panels that are not created yet; BeforeLoadChart assigns real panel
            ' indexes.
            MainPanel = -1
            MyChartIntervalForHistorical = 1
            VolumePanel = -1
            ' An interval of 0 means raw ticks with no grouping. LoadIntraDayChartNew later copies
            ' m_InterVal here, and BeforeLoadChart raises 0 to 60 for non-line styles.
            MyChartIntervalForIntraDay = 0
            M_StudyList = New ArrayList
            ' In this file _SyncObj serves only as the lock object that AddTick and DeQueueData
            ' share for alDataReceved.
            _SyncObj = New ArrayList

            FileGeneralTemplate = "ChartGT.dat"
            PauseDeQueing = False
            frmIndList = New IndicatorsList
            If frmTickList Is Nothing Then frmTickList = New TickList
            ActiveIndicators = New List(Of IndicatorDefination)


            StockChartX1.HorizontalSeparators = True
            StockChartX1.RealTimeXLabels = True
            StockChartX1.RealTimeXLabels = True

            cboIndicators.Items.Clear()
            StockChartX1.EnumIndicators()

            Create_StudyMenu()
            ' Assumes the combo has at least one item after Create_StudyMenu; on an empty list
            ' this assignment throws, and the rest of Load is skipped into OnError.
            cboIndicators.SelectedIndex = 0

            StockChartX1.EnumPriceStyles()

            StockChartX1.ThreeDStyle = True
            StockChartX1.DisplayTitles = True
            StockChartX1.ChartBackColor = Color.Black
            StockChartX1.ChartForeColor = Color.White
            StockChartX1.HorizontalSeparatorColor = ColorTranslator.FromOle(RGB(200, 200, 200))
            StockChartX1.Gridcolor = ColorTranslator.FromOle(RGB(0, 102, 221))
            StockChartX1.LineColor = Color.Red
            StockChartX1.RightDrawingSpacePixels = 10
            StockChartX1.DisplayTitleBorder = True
            ' Must exist before the thread below starts, since DeQueueData reads its Count right
            ' away.
            alDataReceved = New List(Of stTickData)

            Thread.Sleep(100)

            ' A background thread does not keep the process alive on exit; it loops in DeQueueData
            ' until StopDeQueing becomes True.
            Dim otherThread As Threading.Thread = New Threading.Thread(AddressOf DeQueueData)
            otherThread.IsBackground = True
            otherThread.Name = "Chart DeQueueData"
            otherThread.Start()
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Consumer loop: takes the oldest tick under the lock, then processes it outside the lock, so
    ''' AddTick can keep queueing while the UI thread draws. An error on one item is reported and
    ''' the loop goes on.
    ''' </summary>
    Private Sub DeQueueData()
        Dim i As Int16
        Try
            ' Reset on entry, so a True value set before the thread starts does not stop it.
            StopDeQueing = False
            While StopDeQueing = False
                Try
                    ' While PauseDeQueing is True, ticks stay queued in arrival order and are not
                    ' dropped.
                    If alDataReceved.Count > 0 And PauseDeQueing = False Then
                        Dim TData As stTickData? = Nothing
                        SyncLock _SyncObj.SyncRoot
                            TData = alDataReceved.Item(0)
                            If alDataReceved.Count > 0 Then alDataReceved.RemoveAt(0)
                        End SyncLock
                        If TData Is Nothing Then Continue While
                        AddTickProcessor(TData.Value)
                    End If
                Catch ex As Exception

                    RaiseEvent OnError(ex.StackTrace, ex.ToString)
                End Try
                ' The counter goes back to 0 at 10, so Int16 never overflows. Every tenth pass
                ' sleeps 1 ms, which is the only pause while the queue is empty.
                i += 1
                If i Mod 10 = 0 Then
                    i = 0
                    Thread.Sleep(1)
                End If
            End While
        Catch ex As Exception

            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Producer side: the seconds-since-1980 timestamp goes through SecondsFrom1980ToDt and
    ''' ToJulianDateEx into the chart's date format. The tick is queued only while the chart is
    ''' IntraDay or LastThreeDay; for any other type it is dropped here.
    ''' </summary>
    Public Sub AddTick(ByVal dtDateTime As UInt32, ByVal LTP As Double, ByVal LTV As Double, ByVal High As Double, ByVal Low As Double)
        Try

            Dim TData As stTickData
            TData.LTP = LTP
            TData.LTV = LTV
            TData.High = High
            TData.Low = Low
            Dim MyDate As DateTime = SecondsFrom1980ToDt(dtDateTime)
            Try
                ' If this conversion fails, the error is reported but the tick is still queued,
                ' with jDate left at its default.
                TData.jDate = StockChartX1.ToJulianDateEx(MyDate.Year, MyDate.Month, MyDate.Day, MyDate.Hour, MyDate.Minute, MyDate.Second, MyDate.Millisecond)
            Catch ex As Exception
                RaiseEvent OnError(ex.StackTrace, ex.ToString)
            End Try

            ' Same lock as DeQueueData, so an Add here never interleaves with the RemoveAt(0)
            ' there.
            SyncLock _SyncObj.SyncRoot
                If ChartType = eChartType.IntraDay OrElse ChartType = eChartType.LastThreeDay Then
                    alDataReceved.Add(TData)
                End If

            End SyncLock
        Catch ex As Exception

            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try


    End Sub
    ''' <summary>
    ''' First called on the worker thread. It re-invokes itself through Invoke, which blocks, so the
    ''' worker waits until each tick is fully handled before taking the next one.
    ''' </summary>
    Private Sub AddTickProcessor(ByVal TData As stTickData)
        Try
            ' The data list and the chart belong to the UI thread, so the tick is handled there.
            If Me.InvokeRequired Then
                Me.Invoke(New Action(Of stTickData)(AddressOf AddTickProcessor), TData)
                Exit Sub
            End If
            ' Checked again at processing time because the chart type can change between queueing
            ' and handling.
            If ChartType <> eChartType.IntraDay AndAlso ChartType <> eChartType.LastThreeDay Then Exit Sub

            ' Each tick that passes the check lands in Data, LastThreeDay ones included; only
            ' IntraDay ticks are grouped and drawn, and LastThreeDay returns before the chart
            ' update.
            Data.Add(TData)

            If ChartType = eChartType.IntraDay Then
                GroupIncrementalData(TData, MyChartIntervalForIntraDay)
                AppendLineChart()
            Else
                Exit Sub
            End If

            StockChartX1.Update()

        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Full rebuild. It picks the buffer by ChartType, strips the header and decodes NoOfRecords
    ''' fixed-size Tick_Data records in order. With interval 0 on a line chart each tick becomes its
    ''' own point; otherwise ticks are folded into bars of MyChartIntervalForIntraDay seconds.
    ''' FirstLoad is only passed on to AfterLoadChart.
    ''' </summary>
    Public Sub LoadIntraDayChartNew(ByVal FirstLoad As Boolean)
        Try

            ' Applied before the interval is copied on the next line, so any interval it sets
            ' takes effect.
            If LocalChartSetting = True Then
                LoadChartSetting(FChartSetting)
            End If

            MyChartIntervalForIntraDay = m_InterVal

            Dim j As Int64 = 0
            Dim blnGroupFirstTime As Boolean = True
            ' Load Last Day
            Data = New List(Of stTickData)
            DataGr = New List(Of stGroupedData)
            Dim dt As Date

            Dim barr() As Byte
            Dim intRecordsCount As UInt32
            Dim Size As Integer

            ' A None type is promoted to IntraDay. For any other type barr stays Nothing, and
            ' reading its length below throws into OnError.
            If ChartType = eChartType.IntraDay Or ChartType = eChartType.None Then
                barr = m_IntraDayChartData
                ChartType = eChartType.IntraDay
                m_ChartData = m_IntraDayChartData
                Dim Hdr As New MSG_HEADER2
                ' BuildStru reads the header from the start of the buffer; its marshalled size is
                ' the byte offset where the records begin.
                Hdr = BuildStru(barr, Hdr.GetType)
                Size = Marshal.SizeOf(Hdr)
                intRecordsCount = Hdr.NoOfRecords
            ElseIf ChartType = eChartType.LastThreeDay Then
                barr = m_LastThreeDayChart
                Dim Hdr3 As New MSG_HEADER3
                Hdr3 = BuildStru(barr, Hdr3.GetType)
                Size = Marshal.SizeOf(Hdr3)
                intRecordsCount = Hdr3.NoOfRecords
            End If

            ' remove header

            Dim barrHistory() As Byte
            ' Record bytes start at offset Size; for example, a 100-byte buffer with a 20-byte
            ' header leaves 80 bytes of records.
            ReDim barrHistory(barr.Length - Size)
            Array.Copy(barr, Size, barrHistory, 0, barr.Length - Size)

            Dim TD As Tick_Data
            ' Must come before any AppendValue, because it creates the series written to below.
            ' For non-line styles it can also raise MyChartIntervalForIntraDay from 0 to 60, and
            ' the loop reads that value.
            BeforeLoadChart(m_ChartDrawType)
            Dim IntLen As Int32 = System.Runtime.InteropServices.Marshal.SizeOf(TD)
            Dim BA() As Byte
            ' BA is a one-record window and j is the byte offset of the next record, so record i
            ' starts at i*IntLen; with 24-byte records the third starts at 48.
            ReDim BA(IntLen)
            Array.Copy(barrHistory, 0, BA, 0, IntLen)
            Dim GroupedData As stGroupedData
            Dim NewDataTime As Date
            Dim GroupEndDateTime As Date
            Dim mystDataTick As stTickData
            For i As Integer = 0 To intRecordsCount - 1
                TD = BuildStru(BA, TD.GetType)
                j = j + IntLen
                ' The next record is copied only while one remains, so the last pass reads nothing
                ' past the data.
                If i < intRecordsCount - 1 Then Array.Copy(barrHistory, j, BA, 0, IntLen)

                ' A zero High or Low falls back to the last rate, so wicks never drop to zero.
                ' Prices are divided by m_NumDivider: a raw 12345 with divider 100 becomes 123.45.
                If CULng(TD.High) = 0 Then
                    mystDataTick.High = TD.LastRate / m_NumDivider
                Else
                    mystDataTick.High = TD.High / m_NumDivider
                End If

                If CULng(TD.Low) = 0 Then
                    mystDataTick.Low = TD.LastRate / m_NumDivider
                Else
                    mystDataTick.Low = TD.Low / m_NumDivider
                End If

                mystDataTick.LTP = TD.LastRate / m_NumDivider
                mystDataTick.LTV = TD.LastQty
                dt = SecondsFrom1980ToDt(TD.LastTime)

                mystDataTick.jDate = StockChartX1.ToJulianDateEx(dt.Year, dt.Month, dt.Day, dt.Hour, dt.Minute, dt.Second, dt.Millisecond)

                Data.Add(mystDataTick)
                ' Raw mode. .open is appended only when m_Open > 0, which matches BeforeLoadChart,
                ' where that series exists in this mode only under the same condition.
                If MyChartIntervalForIntraDay = 0 And m_ChartDrawType = enumChartDrawType.Line Then

                    StockChartX1.AppendValue(m_ScripSymbol & ".close", mystDataTick.jDate, mystDataTick.LTP)
                    StockChartX1.AppendValue(m_ScripSymbol & ".high", mystDataTick.jDate, mystDataTick.High)
                    StockChartX1.AppendValue(m_ScripSymbol & ".low", mystDataTick.jDate, mystDataTick.Low)

                    If m_Open > 0 Then
                        StockChartX1.AppendValue(m_ScripSymbol & ".open", mystDataTick.jDate, m_Open)
                        StockChartX1.AppendValue(m_ScripSymbol & ".openLine", mystDataTick.jDate, m_Open)
                    End If

                    If m_PClose > 0 Then
                        StockChartX1.AppendValue(m_ScripSymbol & ".closeLine", mystDataTick.jDate, m_PClose)
                    End If

                    If m_ShowVolumePanel Then
                        StockChartX1.AppendValue(m_ScripSymbol & ".volume", mystDataTick.jDate, mystDataTick.LTV)
                    End If
                Else

                    ' The first record opens the first window: with a 60 s interval, a tick at
                    ' 09:15:10 gives a window end of 09:16:10.
                    If i = 0 Then
                        StockChartX1.RealTimeXLabels = True
                        NewDataTime = dt
                        GroupEndDateTime = DateAdd(DateInterval.Second, MyChartIntervalForIntraDay, NewDataTime)
                    End If
                    ' check if new date is greater that end date time than get data from startdate to enddate and append to series
                    If blnGroupFirstTime Then
                        GroupedData.Open = mystDataTick.LTP
                        GroupedData.High = mystDataTick.LTP
                        GroupedData.Low = mystDataTick.LTP
                        blnGroupFirstTime = False
                    End If

                    If (GroupedData.High < mystDataTick.LTP) Then GroupedData.High = mystDataTick.LTP
                    If (GroupedData.Low > mystDataTick.LTP) Then GroupedData.Low = mystDataTick.LTP
                    GroupedData.Volume += mystDataTick.LTV

                    ' A bar closes on the first tick at or past the window end, and that tick's
                    ' price and time become the bar's close and time. The final record also closes
                    ' a partial bar once the time of day passes a cut-off that depends on m_Exch;
                    ' otherwise a trailing partial bar is not appended.
                    If dt >= GroupEndDateTime Or (i = intRecordsCount - 1 And TimeOfDay > CDate("03:30:00 PM") And (m_Exch = "B" Or m_Exch = "N")) _
                    Or (i = intRecordsCount - 1 And TimeOfDay > CDate("04:59:00 PM") And m_Exch = "M") Then
                        GroupedData.Close = mystDataTick.LTP
                        GroupedData.jDate = mystDataTick.jDate
                        DataGr.Add(GroupedData)
                        Try
                            StockChartX1.AppendValue(m_ScripSymbol & ".open", GroupedData.jDate, GroupedData.Open)
                            StockChartX1.AppendValue(m_ScripSymbol & ".high", GroupedData.jDate, GroupedData.High)
                            StockChartX1.AppendValue(m_ScripSymbol & ".low", GroupedData.jDate, GroupedData.Low)
                            StockChartX1.AppendValue(m_ScripSymbol & ".close", GroupedData.jDate, GroupedData.Close)

                            If m_ChartType = eChartType.IntraDay Or m_ChartType = eChartType.LastThreeDay Then
                                If m_Open > 0 Then
                                    StockChartX1.AppendValue(m_ScripSymbol & ".openLine", GroupedData.jDate, m_Open)
                                End If
                                If m_PClose > 0 Then
                                    StockChartX1.AppendValue(m_ScripSymbol & ".closeLine", GroupedData.jDate, m_PClose)
                                End If
                            End If

                            If m_ShowVolumePanel Then
                                StockChartX1.AppendValue(m_ScripSymbol & ".volume", GroupedData.jDate, GroupedData.Volume)
                            End If


                        Catch ex As Exception
                            RaiseEvent OnError(ex.StackTrace, ex.ToString)
                        End Try
                        blnGroupFirstTime = True
                        m_NewTickAddedInGroup = False
                        ' The next window is measured from the closing tick, not from the old
                        ' window end. With 60 s, a bar closed by a tick at 09:16:30 is followed by
                        ' a window ending at 09:17:30.
                        NewDataTime = dt
                        GroupEndDateTime = DateAdd(DateInterval.Second, MyChartIntervalForIntraDay, NewDataTime)
                        GroupedData.Volume = 0
                        ' Sets panel 1's Y1 to 80% of the control height, so 400 px gives 320, or
                        ' to 250 while the height is still 0.
                        If Me.StockChartX1.Height > 0 Then
                            StockChartX1.set_PanelY1(1, Me.StockChartX1.Height * 0.8)
                        Else
                            StockChartX1.set_PanelY1(1, 250)
                        End If
                    End If

                End If

                ' Pumps the message queue every 2100 records, starting with record 0, so the UI
                ' stays responsive during long loads. This also lets other UI events run while the
                ' load is still going on.
                If i Mod 2100 = 0 Then
                    System.Windows.Forms.Application.DoEvents()
                End If
            Next

            ' Takes the token of the last decoded record; with no records TD stays at its default.
            m_ScripCode = TD.Token
            AfterLoadChart(FirstLoad)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Decodes the same buffers as LoadIntraDayChartNew but only fills Data; nothing is drawn and
    ''' DataGr stays empty. After each record it copies the whole remaining tail, so every step
    ''' costs in proportion to the bytes still left.
    ''' </summary>
    Public Sub LoadIntraDayData()
        Try
            Data = New List(Of stTickData)
            DataGr = New List(Of stGroupedData)
            Dim dt As Date

            Dim barr() As Byte
            Dim intRecordsCount As UInt32
            Dim iOffset As Integer
            Dim Size As Integer
            If ChartType = eChartType.IntraDay Or ChartType = eChartType.None Then
                barr = m_IntraDayChartData
                ChartType = eChartType.IntraDay
                Dim Hdr As New MSG_HEADER2
                Hdr = BuildStru(barr, Hdr.GetType)
                intRecordsCount = Hdr.NoOfRecords
                Size = Marshal.SizeOf(Hdr)
            ElseIf ChartType = eChartType.LastThreeDay Then
                barr = m_LastThreeDayChart
                Dim Hdr3 As New MSG_HEADER3
                Hdr3 = BuildStru(barr, Hdr3.GetType)
                intRecordsCount = Hdr3.NoOfRecords
                Size = Marshal.SizeOf(Hdr3)
            End If
            ' remove header
            Dim barrHistory() As Byte
            ReDim barrHistory(barr.Length - Size)
            Array.Copy(barr, Size, barrHistory, 0, barr.Length - Size)

            Dim TD As Tick_Data
            Dim tmp1() As Byte
            ReDim tmp1(barrHistory.Length)
            ' tmp1 first refers to barrHistory itself, then each pass replaces it with a fresh
            ' tail copy, so barrHistory is never changed.
            tmp1 = barrHistory
            For i As Integer = 0 To intRecordsCount - 1
                TD = BuildStru(tmp1, TD.GetType)

                ' iOffset is the total number of bytes consumed; after three records of N bytes,
                ' the tail starts at 3N.
                iOffset += Marshal.SizeOf(TD)
                ReDim tmp1(barrHistory.Length - iOffset)
                Array.Copy(barrHistory, iOffset, tmp1, 0, barrHistory.Length - iOffset)
                Dim mystDataTick As stTickData
                If CULng(TD.High) = 0 Then
                    mystDataTick.High = TD.LastRate / m_NumDivider
                Else
                    mystDataTick.High = TD.High / m_NumDivider
                End If

                If CULng(TD.Low) = 0 Then
                    mystDataTick.Low = TD.LastRate / m_NumDivider
                Else
                    mystDataTick.Low = TD.Low / m_NumDivider
                End If

                mystDataTick.LTP = TD.LastRate / m_NumDivider
                mystDataTick.LTV = TD.LastQty
                dt = SecondsFrom1980ToDt(TD.LastTime)
                mystDataTick.jDate = StockChartX1.ToJulianDateEx(dt.Year, dt.Month, dt.Day, dt.Hour, dt.Minute, dt.Second, dt.Millisecond)

                Data.Add(mystDataTick)
                If i Mod 2100 = 0 Then
                    System.Windows.Forms.Application.DoEvents()
                End If
            Next
            m_ScripCode = TD.Token
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Decodes m_HistoricalChartData, always with a MSG_HEADER2 header, into one stGroupedData per
    ''' EODResponse record in DataForHistorical. Prices are divided by m_NumDivider, Qty becomes
    ''' volume and TradeDt becomes a Julian date. m_ScripCode ends up holding the last record's
    ''' token, and nothing is drawn.
    ''' </summary>
    Public Sub LoadHistoricalData()
        Try
            ' Set before parsing, so a failed parse still leaves ChartType as Historical.
            ChartType = eChartType.Historical
            DataForHistorical = New List(Of stGroupedData)
            DataGr = New List(Of stGroupedData)
            Dim barr() As Byte
            barr = m_HistoricalChartData
            Dim Size As Integer
            Dim Hdr As New MSG_HEADER2
            Hdr = BuildStru(barr, Hdr.GetType)
            Size = Marshal.SizeOf(Hdr)

            ' remove header
            Dim barrHistory() As Byte
            ReDim barrHistory(barr.Length - Size)
            Array.Copy(barr, Size, barrHistory, 0, barr.Length - Size)

            Dim TD As EODResponse
            Dim tmp() As Byte
            ReDim tmp(barrHistory.Length)
            tmp = barrHistory


            Dim mystDataHistorical As stGroupedData
            Dim TM As Integer = 0
            For i As Integer = 0 To Hdr.NoOfRecords - 1
                TD = BuildStru(tmp, TD.GetType)
                TM += Marshal.SizeOf(TD)

                ReDim tmp(barrHistory.Length - TM)
                Array.Copy(barrHistory, TM, tmp, 0, barrHistory.Length - TM)
                m_ScripCode = TD.Token
                mystDataHistorical.Close = TD.Close / m_NumDivider
                mystDataHistorical.High = TD.High / m_NumDivider
                mystDataHistorical.Low = TD.Low / m_NumDivider
                mystDataHistorical.Open = TD.Open / m_NumDivider
                mystDataHistorical.Volume = TD.Qty

                Dim dt As Date = TD.TradeDt
                mystDataHistorical.jDate = StockChartX1.ToJulianDateEx(dt.Year, dt.Month, dt.Day, dt.Hour, dt.Minute, dt.Second, dt.Millisecond)

                DataForHistorical.Add(mystDataHistorical)
            Next

        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try

        Return
    End Sub

    ''' <summary>
    ''' Clears all drawings, series and active indicators, then rebuilds the main panel with the
    ''' symbol.open, .high, .low and .close series the loaders append to, plus the optional
    ''' openLine, closeLine and volume series. p_ChartType picks the series type, while the other
    ''' choices read m_ChartDrawType.
    ''' </summary>
    Private Sub BeforeLoadChart(ByVal p_ChartType As enumChartDrawType)
        Try
            StockChartX1.ClearDrawings()
            StockChartX1.ClearAllSeries()
            StockChartX1.RemoveAllSeries()
            ActiveIndicators.Clear()

            HScrollBar1.Maximum = 0
            HScrollBar1.Value = 0

            StockChartX1.Symbol = m_ScripSymbol
            MainPanel = StockChartX1.AddChartPanel()

            Dim chartSeriesType As SeriesType
            ' NONE falls back to candles; a value matched by no case leaves the enum's default.
            Select Case p_ChartType
                Case enumChartDrawType.NONE
                    chartSeriesType = SeriesType.stCandleChart

                Case enumChartDrawType.Candle
                    chartSeriesType = SeriesType.stCandleChart

                Case enumChartDrawType.HLCBar
                    chartSeriesType = SeriesType.stStockBarChartHLC

                Case enumChartDrawType.OHLCBar
                    chartSeriesType = SeriesType.stStockBarChart

                Case enumChartDrawType.Line
                    chartSeriesType = SeriesType.stLineChart
            End Select

            ' The .open series is skipped only for a raw-tick line chart with no open price.
            If m_Open > 0 OrElse m_ChartDrawType <> enumChartDrawType.Line OrElse MyChartIntervalForIntraDay <> 0 Then StockChartX1.AddSeries(m_ScripSymbol & ".open", chartSeriesType, MainPanel)

            StockChartX1.AddSeries(m_ScripSymbol & ".high", chartSeriesType, MainPanel)
            StockChartX1.AddSeries(m_ScripSymbol & ".low", chartSeriesType, MainPanel)
            StockChartX1.AddSeries(m_ScripSymbol & ".close", chartSeriesType, MainPanel)


            ' Line mode colours the close series by direction and makes the helper series blue;
            ' candle and bar styles use the chart-wide up and down colours instead.
            If m_ChartDrawType = enumChartDrawType.Line Then
                StockChartX1.SetSeriesUpDownColors(m_ScripSymbol & ".close", RGB(UpColor.R, UpColor.G, UpColor.B), RGB(DownColor.R, DownColor.G, DownColor.B))
                StockChartX1.set_SeriesColor(m_ScripSymbol & ".high", ColorTranslator.ToOle(Color.Blue))
                StockChartX1.set_SeriesColor(m_ScripSymbol & ".low", ColorTranslator.ToOle(Color.Blue))
                StockChartX1.set_SeriesColor(m_ScripSymbol & ".open", ColorTranslator.ToOle(Color.Blue))
            Else
                StockChartX1.DownColor = DownColor
                StockChartX1.UpColor = UpColor
            End If


            If m_Open > 0 Then
                StockChartX1.AddSeries(m_ScripSymbol & ".openLine", SeriesType.stLineChart, MainPanel)
                StockChartX1.set_SeriesColor(m_ScripSymbol & ".openLine", ColorTranslator.ToOle(Color.Blue))
            End If

            If m_PClose > 0 Then
                StockChartX1.AddSeries(m_ScripSymbol & ".closeLine", SeriesType.stLineChart, MainPanel)
                StockChartX1.set_SeriesColor(m_ScripSymbol & ".closeLine", ColorTranslator.ToOle(Color.Lime))
            End If


            ' A line chart shows only close, plus open in raw mode. Bar styles need a nonzero
            ' interval, so 0 is raised here, and LoadIntraDayChartNew then groups ticks into bars
            ' of that length.
            If m_ChartDrawType = enumChartDrawType.Line Then
                If MyChartIntervalForIntraDay = 0 Then
                    StockChartX1.set_SeriesVisible(m_ScripSymbol & ".high", False)
                    StockChartX1.set_SeriesVisible(m_ScripSymbol & ".low", False)
                Else
                    StockChartX1.set_SeriesVisible(m_ScripSymbol & ".open", False)
                    StockChartX1.set_SeriesVisible(m_ScripSymbol & ".high", False)
                    StockChartX1.set_SeriesVisible(m_ScripSymbol & ".low", False)
                End If
            Else
                If MyChartIntervalForIntraDay = 0 Then
                    MyChartIntervalForIntraDay = 60 ' Interval 1 min
                End If
            End If


            If m_ShowVolumePanel Then
                If StockChartX1.GetPanelBySeriesName(m_ScripSymbol & ".volume") > -1 Then
                    StockChartX1.RemoveSeries(m_ScripSymbol & ".volume")
                End If
                VolumePanel = StockChartX1.AddChartPanel
                StockChartX1.AddSeries(m_ScripSymbol & ".volume", SeriesType.stVolumeChart, VolumePanel)
                StockChartX1.set_SeriesColor(m_ScripSymbol & ".volume", RGB(0, 102, 221))
                StockChartX1.set_SeriesWeight(m_ScripSymbol & ".volume", 3)


                ' Same split as in LoadIntraDayChartNew: a 500 px control puts panel 1's Y1 at
                ' 400.
                If Me.StockChartX1.Height > 0 Then
                    StockChartX1.set_PanelY1(1, Me.StockChartX1.Height * 0.8)
                Else
                    StockChartX1.set_PanelY1(1, 250)
                End If

            End If

            StockChartX1.RealTimeXLabels = True
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try


    End Sub
End Class
