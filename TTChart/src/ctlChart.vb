' Hosts a StockChartX ActiveX chart for one scrip and feeds it a snapshot of packed tick records
' plus a live tick stream. The caller sets ChartData, ScripSymbol, Open, PClose and ChartType,
' calls LoadData to parse the bytes into DataRaw and Data, then calls LoadChart to build the price
' panel, the optional volume panel and the saved template settings. Live ticks enter through
' AddTick, which queues them under the lock on _SyncObj. A background thread started in Load
' drains that queue and hands each tick to AddTickProcessor on the UI thread, which updates the
' extremes, the grouped bars and the newest chart points. GroupData and GroupIncrementalData share
' MyChartInterval and DataGr to turn ticks into fixed-second bars, and the menu handlers switch
' chart type or interval by saving the template and reloading. Load must run before AddTick,
' because Load creates both the queue and the lock list.
Option Explicit On

Imports AxSTOCKCHARTXLib
Imports STOCKCHARTXLib
Imports System.Threading

Public Class ctlChart
    Inherits System.Windows.Forms.UserControl

#Region "Local Decleration"
    ''' <summary>
    ''' One bar built from ticks. GroupData stamps a bar with the Julian date of the tick that
    ''' closed it. GroupIncrementalData stamps a new bar with the date of the tick that opened it.
    ''' </summary>
    Private Structure stGroupedData

        ''' <summary>
        ''' Julian date as produced by StockChartX1.ToJulianDateEx, and the X value used for every
        ''' AppendValue of the bar.
        ''' </summary>
        Public jDate As Double

        Public Open As Double

        Public High As Double

        Public Low As Double

        Public Close As Double

        ''' <summary>
        ''' Sum of the LTV of the ticks folded into the bar by GroupData. GroupIncrementalData sets
        ''' it only when it opens a bar.
        ''' </summary>
        Public Volume As Double

    End Structure


    ''' <summary>
    ''' One tick. In Data and in the queue, jDate is a Julian date. In DataRaw, jDate holds the
    ''' seconds-from-1980 value exactly as received.
    ''' </summary>
    Private Structure stTickData

        Public jDate As Double

        Public LTP As Double

        Public LTV As Double

    End Structure
    ''' <summary>
    ''' Chart style picked by LoadChart. NONE is drawn the same way as Line.
    ''' </summary>
    Public Enum enumChartType

        NONE

        Line

        Candle

        Bar

    End Enum

    ''' <summary>
    ''' Shared by every instance of the control and replaced by a new list whenever any instance
    ''' loads. Only its SyncRoot is used, as the lock around alDataReceved and DataRaw.
    ''' </summary>
    Private Shared _SyncObj As ArrayList

    ''' <summary>
    ''' Running price extremes. LoadData seeds them from the first record's High and Low and widens
    ''' them with each later record and each live LTP. When ungrouped they are drawn as the flat
    ''' .high and .low lines.
    ''' </summary>
    Private TickHigh As Double

    Private TickLow As Double

    ''' <summary>
    ''' Grouping length in seconds. 0 means ungrouped, so series are drawn per tick from Data; any
    ''' other value means bars are drawn from DataGr. GroupData sets it and LoadData resets it to 0.
    ''' </summary>
    Private MyChartInterval As Integer

    ''' <summary>
    ''' Panel index returned by AddChartPanel for the price series, and -1 before the first load.
    ''' AddIndicator puts overlay indicators on this panel.
    ''' </summary>
    Private MainPanel As Short

    ''' <summary>
    ''' Panel index of the volume series, or -1 when no volume panel is shown.
    ''' </summary>
    Private VolumePanel As Short

    ''' <summary>
    ''' Indicator ID and name pairs collected from the EnumIndicator events. The list is created on
    ''' the first event.
    ''' </summary>
    Private lstIndicators As List(Of IndicatorDefination)

    ''' <summary>
    ''' Relative file name, so the template is read and written in the process's current directory.
    ''' </summary>
    Private FileGeneralTemplate As String

    ''' <summary>
    ''' Ends the DeQueueData loop when set to True. The worker clears it when it starts.
    ''' </summary>
    Private StopDeQueing As Boolean

    ''' <summary>
    ''' True while the user draws a study or zooms. The worker then leaves ticks in the queue. The
    ''' Scroll, LocationChanged and UserDrawingComplete handlers set it back to False.
    ''' </summary>
    Private PauseDeQueing As Boolean

    ''' <summary>
    ''' Time, rate and quantity of the first parsed record, captured by LoadData.
    ''' </summary>
    Private TestDT As Double

    Private TestLTP As Double

    Private TestLTV As Double

    ''' <summary>
    ''' Index into DataRaw of the next entry RepeatData replays. It is advanced with
    ''' Interlocked.Increment.
    ''' </summary>
    Private TstCounter As Integer

    ''' <summary>
    ''' Reassigned for every enumerated indicator, so it only ever refers to the last menu item
    ''' created. Clicks reach CmiHandler through AddHandler instead.
    ''' </summary>
    Private WithEvents cmiIndicator As ToolStripMenuItem

    ''' <summary>
    ''' Ticks as received: the raw seconds-from-1980 time and the price and quantity. LoadData and
    ''' AddTick fill it, and RepeatData reads it.
    ''' </summary>
    Private DataRaw As List(Of stTickData)

    ''' <summary>
    ''' Ticks with Julian dates. These are the source for ungrouped drawing and the input to
    ''' GroupData.
    ''' </summary>
    Private Data As List(Of stTickData)

    ''' <summary>
    ''' Bars for the current MyChartInterval. It is rebuilt by GroupData and extended by
    ''' GroupIncrementalData.
    ''' </summary>
    Private DataGr As List(Of stGroupedData)

    ''' <summary>
    ''' FIFO queue between AddTick and the worker thread. All access to it is done while holding the
    ''' _SyncObj lock.
    ''' </summary>
    Private alDataReceved As List(Of stTickData)

    ''' <summary>
    ''' Name and type of the last left-clicked chart object. A type of 0 means none is pending
    ''' removal.
    ''' </summary>
    Private m_name As String

    Private m_objectType As Integer

    ''' <summary>
    ''' Name of the last selected series, removed by the key handler. An empty string means none.
    ''' </summary>
    Private m_SelectedSeries As String

    ''' <summary>
    ''' Raw message bytes: one MSG_HEADER2 followed by the Tick_Data records. Setting this property
    ''' does not reparse them; LoadData does that.
    ''' </summary>
    Private m_ChartData As Byte()

    Private m_ScripSymbol As String

    Private m_Open As Double

    ''' <summary>
    ''' Previous close, drawn as the flat .close line while the chart is ungrouped.
    ''' </summary>
    Private m_PClose As Double

    Private m_ChartType As enumChartType

    Private m_ShowVolumePanel As Boolean

    ''' <summary>
    ''' Token of the last record LoadData parsed.
    ''' </summary>
    Private m_ScripCode As Long

#End Region

#Region "Properties"
    Public ReadOnly Property ScripCode() As Long
        Get
            Return m_ScripCode
        End Get
    End Property

    ''' <summary>
    ''' Setting this only stores the bytes. Call LoadData and then LoadChart to see them.
    ''' </summary>
    Public Property ChartData() As Byte()

        Get

            Return Me.m_ChartData

        End Get

        Set(ByVal value As Byte())

            Me.m_ChartData = value

        End Set

    End Property

    Public Property ScripSymbol() As String

        Get

            Return Me.m_ScripSymbol

        End Get

        Set(ByVal value As String)

            Me.m_ScripSymbol = value

        End Set

    End Property

    ''' <summary>
    ''' Drawn as the flat .open line at each ungrouped point. A change affects only points appended
    ''' or reloaded after it.
    ''' </summary>
    Public Property Open() As Double

        Get

            Return Me.m_Open

        End Get

        Set(ByVal value As Double)

            Me.m_Open = value

        End Set

    End Property

    Public Property PClose() As Double

        Get

            Return Me.m_PClose

        End Get

        Set(ByVal value As Double)

            Me.m_PClose = value

        End Set

    End Property

    ''' <summary>
    ''' Setting this does not redraw. LoadChart reads it, and the menu handlers set it and reload.
    ''' </summary>
    Public Property ChartType() As enumChartType

        Get

            Return Me.m_ChartType

        End Get

        Set(ByVal value As enumChartType)

            Me.m_ChartType = value

        End Set

    End Property

    ''' <summary>
    ''' Read by AddVolumePanel and AppendVolumePanel, which return at once when it is False.
    ''' </summary>
    Public Property ShowVolumePanel() As Boolean

        Get

            Return Me.m_ShowVolumePanel

        End Get

        Set(ByVal value As Boolean)

            Me.m_ShowVolumePanel = value

        End Set

    End Property
#End Region

#Region "Constructor"

    Private Sub ctlChart_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The lock list must exist before the worker starts and before AddTick is called.
            _SyncObj = New ArrayList
            FileGeneralTemplate = "ChartGT.dat"
            PauseDeQueing = False
            MainPanel = -1
            VolumePanel = -1

            HScrollBar1.Dock = DockStyle.Bottom
            StockChartX1.Dock = DockStyle.Fill
            StockChartX1.HorizontalSeparators = True
            ' EnumIndicators raises EnumIndicator, whose handler fills cboIndicators. Setting
            ' SelectedIndex to 0 needs at least one item in the box and throws on an empty box.
            cboIndicators.Items.Clear()
            StockChartX1.EnumIndicators()
            cboIndicators.SelectedIndex = 0
            StockChartX1.EnumPriceStyles()
            StockChartX1.ThreeDStyle = False
            StockChartX1.DisplayTitles = True
            StockChartX1.RealTimeXLabels = True
            StockChartX1.ChartBackColor = Color.White
            StockChartX1.ChartForeColor = Color.Black
            ' RGB gives an OLE colour integer, which FromOle turns into a Color.
            StockChartX1.HorizontalSeparatorColor = ColorTranslator.FromOle(RGB(200, 200, 200))
            StockChartX1.Gridcolor = ColorTranslator.FromOle(RGB(0, 102, 221))
            StockChartX1.LineColor = Color.Red
            alDataReceved = New List(Of stTickData)
            System.Threading.Thread.Sleep(100)
            ' The worker is a background thread, so it does not keep the process alive. It starts
            ' after alDataReceved exists because its loop reads the queue straight away.
            Dim TdDataDeQueueing As New Thread(AddressOf Me.DeQueueData)
            TdDataDeQueueing.IsBackground = True
            TdDataDeQueueing.Name = "Chart DeQueueData"
            TdDataDeQueueing.Start()

        Catch ex As Exception
            ' Every handler in this class uses the same pattern: show the full exception, then
            ' rethrow it wrapped with the original as the inner exception.
            MsgBox(ex.ToString)
            Throw New Exception(ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Data Preperation and Chart Loading"

    ''' <summary>
    ''' Worker loop. It takes the oldest queued tick under the lock and draws it through
    ''' AddTickProcessor. Because that call uses Invoke, the worker waits for the UI thread, so
    ''' ticks are drawn one at a time in arrival order.
    ''' </summary>
    Private Sub DeQueueData()
        Dim TickDat As stTickData?
        Dim SleepCntr As Int16
        Try
            Me.StopDeQueing = False
            Do While StopDeQueing = False
                Try
                    If Me.alDataReceved.Count > 0 And Me.PauseDeQueing = False Then
                        SyncLock _SyncObj.SyncRoot
                            ' The head is read and removed inside one lock, so AddTick cannot
                            ' change the queue between the two steps.
                            TickDat = alDataReceved.Item(0)

                            If alDataReceved.Count > 0 Then
                                alDataReceved.RemoveAt(0)
                            End If

                        End SyncLock
                        ' TickDat is only assigned inside this branch, so it always holds the tick
                        ' just removed.
                        If TickDat IsNot Nothing Then
                            Me.AddTickProcessor(CType(TickDat, stTickData))
                        End If
                    End If
                Catch ex As Exception
                    MsgBox(ex.ToString)
                    ' Rethrowing here leaves the outer loop too, and the worker then stops.
                    Throw New Exception(ex.Message, ex)
                End Try
                ' Yields 1 ms once every 10 passes. An empty queue therefore spins ten times and
                ' then sleeps, instead of busy-waiting without a break.
                SleepCntr += 1
                If (SleepCntr Mod 10) = 0 Then
                    SleepCntr = 0
                    System.Threading.Thread.Sleep(1)
                End If
            Loop
        Catch ex As Exception
            MsgBox(ex.ToString)
            Throw New Exception(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Replays the DataRaw entry at TstCounter as a new tick one second after the newest raw tick,
    ''' because DataRaw times are in seconds. Example: if the newest raw time is 1000 and the entry
    ''' holds price 50, AddTick gets time 1001 and price 50. AddTick adds to DataRaw, so the next
    ''' call builds on 1001. TstCounter must be less than DataRaw.Count.
    ''' </summary>
    Public Sub RepeatData()
        Dim stTmp As stTickData
        stTmp = Me.DataRaw.Item(Me.TstCounter)
        Interlocked.Increment(Me.TstCounter)
        stTmp.jDate = Me.DataRaw.Item(Me.DataRaw.Count - 1).jDate + 1
        Me.AddTick(CType(stTmp.jDate, UInteger), stTmp.LTP, stTmp.LTV)
    End Sub

    ''' <summary>
    ''' Receives a live tick as seconds since 1980 plus price and quantity. It converts the time to
    ''' a Julian date for the queue, which feeds drawing, and keeps the raw values in DataRaw.
    ''' Prices are stored exactly as passed.
    ''' </summary>
    Public Sub AddTick(ByVal dtDateTime As UInteger, ByVal LTP As Double, ByVal LTV As Double)
        Dim stRaw As stTickData
        Dim stTick As stTickData
        Dim dtsec As DateTime

        Try
            stTick.LTP = LTP
            stTick.LTV = LTV
            dtsec = SecondsFrom1980ToDt(dtDateTime)
            stTick.jDate = StockChartX1.ToJulianDateEx(dtsec.Year, dtsec.Month, dtsec.Day, dtsec.Hour, dtsec.Minute, dtsec.Second, dtsec.Millisecond)
            ' Both lists change under one lock, so the queue and the history gain the tick
            ' together.
            SyncLock _SyncObj.SyncRoot
                Me.alDataReceved.Add(stTick)
                stRaw.jDate = dtDateTime
                stRaw.LTP = LTP
                stRaw.LTV = LTV
                Me.DataRaw.Add(stRaw)
            End SyncLock
        Catch ex As Exception
            MsgBox(ex.ToString)
            Throw New Exception(ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Called by the worker for each dequeued tick and run on the UI thread. Data is created by
    ''' LoadData, so LoadData has to run before ticks arrive.
    ''' </summary>
    Private Sub AddTickProcessor(ByVal TData As stTickData)
        ' The data list and the chart belong to the UI thread, so the tick is handled there.
        If Me.InvokeRequired Then
            ' Invoke is synchronous, so the calling worker blocks until this method has run on the
            ' UI thread.
            Me.Invoke(New Action(Of stTickData)(AddressOf AddTickProcessor), TData)
            Exit Sub
        End If
        If Me.TickHigh < TData.LTP Then
            Me.TickHigh = TData.LTP
        End If
        If Me.TickLow > TData.LTP Then
            Me.TickLow = TData.LTP
        End If

        ' Data must gain the tick before the appends below, because the ungrouped branches read
        ' the last item of Data.
        Me.Data.Add(TData)
        ' Returns at once when ungrouped. Otherwise the tick extends the last bar or opens a new
        ' one.
        GroupIncrementalData(TData, MyChartInterval)

        ' All four cases call AppendLineChart, which appends to the series named .ltp, .high,
        ' .low, .open and .close.
        Select Case Me.m_ChartType
            Case enumChartType.NONE
                Me.AppendLineChart()
            Case enumChartType.Line
                Me.AppendLineChart()
            Case enumChartType.Candle
                Me.AppendLineChart()
            Case enumChartType.Bar
                Me.AppendLineChart()
        End Select
        Me.AppendVolumePanel()
        ' Indicators are recomputed after each new point so they include it.
        StockChartX1.RecalculateIndicators()
        StockChartX1.Update()

    End Sub

    ''' <summary>
    ''' Parses ChartData as one MSG_HEADER2 followed by NoOfRecords Tick_Data records packed back to
    ''' back, and refills DataRaw and Data. DataGr is emptied and the grouping set back to none, so
    ''' the next LoadChart groups the new ticks as a first load does.
    ''' </summary>
    Public Sub LoadData()

        Dim stTmp As stTickData
        Dim chartdataByte As Byte()
        Dim bodyData As Byte()
        Dim recordData As Byte()
        Dim stTickData As stTickData
        Dim stHeader As Object
        Dim stMsgh As MSG_HEADER2
        Dim nMsgLength As Integer
        Dim i As Integer
        Dim Marketwatch As Tick_Data
        Dim stTmpPtr As Integer
        Dim dtsec As DateTime

        Try
            Me.DataRaw = New List(Of stTickData)
            Me.Data = New List(Of stTickData)
            Me.DataGr = New List(Of stGroupedData)
            ' Grouping is set back to 0 so LoadChart decides afresh. Candle and bar charts then
            ' regroup to 60 seconds.
            Me.MyChartInterval = 0

            chartdataByte = Me.m_ChartData

            ' The header is built from the start of the buffer. Its marshalled size is the byte
            ' offset of the first record.
            stHeader = BuildStru(chartdataByte, stMsgh.GetType)
            stMsgh = CType(stHeader, MSG_HEADER2)
            nMsgLength = Runtime.InteropServices.Marshal.SizeOf(stMsgh)

            ' The upper bound is Length minus the header size, which gives one more element than
            ' the bytes copied. Example: a 100-byte buffer with a 20-byte header gives 81
            ' elements, 80 of them copied and the last one 0.
            ReDim bodyData(chartdataByte.Length - nMsgLength)
            Array.Copy(chartdataByte, nMsgLength, bodyData, 0, chartdataByte.Length - nMsgLength)

            ReDim recordData(bodyData.Length)
            ' recordData now refers to the same array as bodyData. The array just allocated for it
            ' is not used.
            recordData = bodyData

            ' After each record, stTmpPtr advances by the record's marshalled size, and recordData
            ' becomes a copy of the body from that offset. The next BuildStru therefore reads from
            ' offset 0 again. Example: with 40-byte records, the third pass reads bodyData from
            ' byte 80. If NoOfRecords claims more records than the body holds, the resize or the
            ' copy throws, and the catch reports and rethrows.
            For i = 0 To stMsgh.NoOfRecords - 1

                stHeader = BuildStru(recordData, Marketwatch.GetType)
                Marketwatch = CType(stHeader, Tick_Data)
                stTmpPtr += Runtime.InteropServices.Marshal.SizeOf(Marketwatch)
                ReDim recordData(bodyData.Length - stTmpPtr)
                Array.Copy(bodyData, stTmpPtr, recordData, 0, bodyData.Length - stTmpPtr)
                ' Overwritten for every record, so the last record's token is kept.
                Me.m_ScripCode = Marketwatch.Token
                ' The first record seeds the extremes. Later records can only widen them.
                If i = 0 Then
                    Me.TickHigh = Marketwatch.High
                    Me.TickLow = Marketwatch.Low
                    Me.TestDT = Marketwatch.LastTime
                    Me.TestLTP = Marketwatch.LastRate
                    Me.TestLTV = Marketwatch.LastQty
                End If
                If Me.TickHigh < Marketwatch.High Then
                    Me.TickHigh = Marketwatch.High
                End If
                If Me.TickLow > Marketwatch.Low Then
                    Me.TickLow = Marketwatch.Low
                End If
                ' The displayed price is LastRate divided by 100. Example: 12345 becomes 123.45.
                ' DataRaw keeps the undivided rate.
                stTickData.LTP = Marketwatch.LastRate / 100
                stTickData.LTV = Marketwatch.LastQty
                ' LastTime counts seconds since 1980. It is turned into a DateTime and then into
                ' the chart's Julian date.
                dtsec = SecondsFrom1980ToDt(Marketwatch.LastTime)
                stTickData.jDate = StockChartX1.ToJulianDateEx(dtsec.Year, dtsec.Month, dtsec.Day, dtsec.Hour, dtsec.Minute, dtsec.Second, dtsec.Millisecond)
                stTmp.jDate = Marketwatch.LastTime
                stTmp.LTP = Marketwatch.LastRate
                stTmp.LTV = Marketwatch.LastQty
                Me.DataRaw.Add(stTmp)
                Me.Data.Add(stTickData)
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
            Throw New Exception(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the whole chart from Data or DataGr. Drawings and series are cleared first, so
    ''' nothing is duplicated. With FirstLoad False, the saved general template is applied after the
    ''' rebuild, so the user's settings survive a type or interval change.
    ''' </summary>
    Public Sub LoadChart(ByVal FirstLoad As Boolean)

        Try
            StockChartX1.ClearDrawings()
            StockChartX1.ClearAllSeries()
            StockChartX1.RemoveAllSeries()
            ' The symbol is the prefix of every series name used in this class.
            StockChartX1.Symbol = Me.m_ScripSymbol
            Select Case Me.m_ChartType
                Case enumChartType.NONE
                    Me.LoadLineChart()
                Case enumChartType.Line
                    Me.LoadLineChart()
                Case enumChartType.Candle
                    Me.LoadCandleChart()
                Case enumChartType.Bar
                    Me.LoadBarChartHLC()
            End Select

            ' Added after the main panel, so the price panel comes before the volume panel.
            Me.AddVolumePanel()
            StockChartX1.DownColor = ColorTranslator.FromOle(RGB(222, 69, 32))
            StockChartX1.UpColor = ColorTranslator.FromOle(RGB(15, 217, 16))
            StockChartX1.CandleDownOutlineColor = ColorTranslator.FromOle(RGB(15, 217, 16))
            ' The first load writes the current state to the file, so LoadGeneralTemplate always
            ' finds one.
            If IO.File.Exists(FileGeneralTemplate) = False Then
                StockChartX1.SaveGeneralTemplate(FileGeneralTemplate)
            End If
            If FirstLoad = False Then
                StockChartX1.LoadGeneralTemplate(FileGeneralTemplate)
            End If
            StockChartX1.RecalculateIndicators()
            StockChartX1.Update()

        Catch ex As Exception
            MsgBox(ex.ToString)
            Throw New Exception(ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Creates the price panel with five line series: .ltp coloured by direction, and .high, .low,
    ''' .open and .close in blue.
    ''' </summary>
    Private Sub LoadLineChart()
        Dim i As Integer

        Try
            MainPanel = CShort(StockChartX1.AddChartPanel)

            StockChartX1.AddSeries(Me.m_ScripSymbol & ".ltp", SeriesType.stLineChart, MainPanel)
            StockChartX1.AddSeries(Me.m_ScripSymbol & ".high", SeriesType.stLineChart, MainPanel)
            StockChartX1.AddSeries(Me.m_ScripSymbol & ".low", SeriesType.stLineChart, MainPanel)
            StockChartX1.AddSeries(Me.m_ScripSymbol & ".open", SeriesType.stLineChart, MainPanel)
            StockChartX1.AddSeries(Me.m_ScripSymbol & ".close", SeriesType.stLineChart, MainPanel)

            StockChartX1.SetSeriesUpDownColors(Me.m_ScripSymbol & ".ltp", CUInt(RGB(15, 217, 16)), CUInt(RGB(222, 69, 32)))
            StockChartX1.set_SeriesColor(Me.m_ScripSymbol & ".high", ColorTranslator.ToOle(Color.Blue))
            StockChartX1.set_SeriesColor(Me.m_ScripSymbol & ".low", ColorTranslator.ToOle(Color.Blue))
            StockChartX1.set_SeriesColor(Me.m_ScripSymbol & ".open", ColorTranslator.ToOle(Color.Blue))
            StockChartX1.set_SeriesColor(Me.m_ScripSymbol & ".close", ColorTranslator.ToOle(Color.Blue))
            ' Ungrouped: one point per tick. The four helper lines are flat at the current
            ' TickHigh, TickLow, Open and PClose values.
            If Me.MyChartInterval = 0 Then
                For i = 0 To Me.Data.Count - 1
                    StockChartX1.AppendValue(Me.m_ScripSymbol & ".ltp", Me.Data.Item(i).jDate, Me.Data.Item(i).LTP)
                    StockChartX1.AppendValue(Me.m_ScripSymbol & ".high", Me.Data.Item(i).jDate, Me.TickHigh)
                    StockChartX1.AppendValue(Me.m_ScripSymbol & ".low", Me.Data.Item(i).jDate, Me.TickLow)
                    StockChartX1.AppendValue(Me.m_ScripSymbol & ".open", Me.Data.Item(i).jDate, Me.m_Open)
                    StockChartX1.AppendValue(Me.m_ScripSymbol & ".close", Me.Data.Item(i).jDate, Me.m_PClose)
                Next
            Else
                ' Grouped: the helper series are hidden but still receive bar values, and .ltp is
                ' plotted at each bar's Close.
                StockChartX1.set_SeriesVisible(Me.m_ScripSymbol & ".high", False)
                StockChartX1.set_SeriesVisible(Me.m_ScripSymbol & ".low", False)
                StockChartX1.set_SeriesVisible(Me.m_ScripSymbol & ".open", False)
                StockChartX1.set_SeriesVisible(Me.m_ScripSymbol & ".close", False)
                Me.DrawOHLCLines()
                For i = 0 To Me.DataGr.Count - 1
                    StockChartX1.AppendValue(Me.m_ScripSymbol & ".ltp", Me.DataGr.Item(i).jDate, Me.DataGr.Item(i).Close)
                    StockChartX1.AppendValue(Me.m_ScripSymbol & ".high", Me.DataGr.Item(i).jDate, Me.DataGr.Item(i).High)
                    StockChartX1.AppendValue(Me.m_ScripSymbol & ".low", Me.DataGr.Item(i).jDate, Me.DataGr.Item(i).Low)
                    StockChartX1.AppendValue(Me.m_ScripSymbol & ".open", Me.DataGr.Item(i).jDate, Me.DataGr.Item(i).Open)
                    StockChartX1.AppendValue(Me.m_ScripSymbol & ".close", Me.DataGr.Item(i).jDate, Me.DataGr.Item(i).Close)
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Throw New Exception(ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Same four series names as the line chart's helper lines, here as candle series.
    ''' </summary>
    Private Sub LoadCandleChart()
        Dim i As Short

        Try
            MainPanel = CShort(StockChartX1.AddChartPanel)


            StockChartX1.AddSeries(Me.m_ScripSymbol & ".open", SeriesType.stCandleChart, MainPanel)
            StockChartX1.AddSeries(Me.m_ScripSymbol & ".high", SeriesType.stCandleChart, MainPanel)
            StockChartX1.AddSeries(Me.m_ScripSymbol & ".low", SeriesType.stCandleChart, MainPanel)
            StockChartX1.AddSeries(Me.m_ScripSymbol & ".close", SeriesType.stCandleChart, MainPanel)

            DrawOHLCLines()
            ' An ungrouped chart is regrouped to 60 seconds. That also sets MyChartInterval to 60,
            ' so live ticks and the volume panel switch to one-minute bars.
            If Me.MyChartInterval = 0 Then
                GroupData(Me.Data, 60)
            End If
            ' The counter is a Short, so more than 32767 bars overflows it.
            For i = 0 To Me.DataGr.Count - 1
                StockChartX1.AppendValue(Me.m_ScripSymbol & ".open", Me.DataGr.Item(i).jDate, Me.DataGr.Item(i).Open)
                StockChartX1.AppendValue(Me.m_ScripSymbol & ".high", Me.DataGr.Item(i).jDate, Me.DataGr.Item(i).High)
                StockChartX1.AppendValue(Me.m_ScripSymbol & ".low", Me.DataGr.Item(i).jDate, Me.DataGr.Item(i).Low)
                StockChartX1.AppendValue(Me.m_ScripSymbol & ".close", Me.DataGr.Item(i).jDate, Me.DataGr.Item(i).Close)
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
            Throw New Exception(ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as LoadCandleChart, with HLC bar series. An ungrouped chart also becomes 60-second
    ''' bars here.
    ''' </summary>
    Private Sub LoadBarChartHLC()
        Dim i As Short

        Try
            MainPanel = CShort(StockChartX1.AddChartPanel)


            StockChartX1.AddSeries(Me.m_ScripSymbol & ".open", SeriesType.stStockBarChartHLC, MainPanel)
            StockChartX1.AddSeries(Me.m_ScripSymbol & ".high", SeriesType.stStockBarChartHLC, MainPanel)
            StockChartX1.AddSeries(Me.m_ScripSymbol & ".low", SeriesType.stStockBarChartHLC, MainPanel)
            StockChartX1.AddSeries(Me.m_ScripSymbol & ".close", SeriesType.stStockBarChartHLC, MainPanel)

            Me.DrawOHLCLines()
            If Me.MyChartInterval = 0 Then
                Me.GroupData(Me.Data, 60)
            End If
            For i = 0 To Me.DataGr.Count - 1
                StockChartX1.AppendValue(Me.m_ScripSymbol & ".open", Me.DataGr.Item(i).jDate, Me.DataGr.Item(i).Open)
                StockChartX1.AppendValue(Me.m_ScripSymbol & ".high", Me.DataGr.Item(i).jDate, Me.DataGr.Item(i).High)
                StockChartX1.AppendValue(Me.m_ScripSymbol & ".low", Me.DataGr.Item(i).jDate, Me.DataGr.Item(i).Low)
                StockChartX1.AppendValue(Me.m_ScripSymbol & ".close", Me.DataGr.Item(i).jDate, Me.DataGr.Item(i).Close)
            Next

        Catch ex As Exception
            MsgBox(ex.ToString)
            Throw New Exception(ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Recreates the volume series on a fresh panel, with one value per tick or per bar to match
    ''' the price panel.
    ''' </summary>
    Private Sub AddVolumePanel()
        Dim i As Integer
        Try
            If Me.m_ShowVolumePanel = False Then Exit Sub
            ' GetPanelBySeriesName returns -1 when the series is absent. An existing volume series
            ' is removed, so re-adding the name does not clash.
            If StockChartX1.GetPanelBySeriesName(Me.m_ScripSymbol & ".volume") > -1 Then
                StockChartX1.RemoveSeries(Me.m_ScripSymbol & ".volume")
            End If
            VolumePanel = CShort(StockChartX1.AddChartPanel)
            StockChartX1.AddSeries(Me.m_ScripSymbol & ".volume", SeriesType.stVolumeChart, VolumePanel)
            StockChartX1.set_SeriesColor(Me.m_ScripSymbol & ".volume", RGB(0, 102, 221))
            StockChartX1.set_SeriesWeight(Me.m_ScripSymbol & ".volume", 3)
            If Me.MyChartInterval = 0 Then
                For i = 0 To Me.Data.Count - 1
                    StockChartX1.AppendValue(Me.m_ScripSymbol & ".volume", Me.Data.Item(i).jDate, Me.Data.Item(i).LTV)
                Next
            Else
                For i = 0 To Me.DataGr.Count - 1
                    StockChartX1.AppendValue(Me.m_ScripSymbol & ".volume", Me.DataGr.Item(i).jDate, Me.DataGr.Item(i).Volume)
                Next
            End If
            ' Sets PanelY1 of panel index 1, the second panel, to 80% of the control height.
            ' Example: a control 400 px tall gives 320.
            StockChartX1.set_PanelY1(1, CInt(StockChartX1.Height * 0.8))

        Catch ex As Exception
            MsgBox(ex.ToString)
            Throw New Exception(ex.Message, ex)
        End Try

    End Sub

    Private Sub DrawOHLCLines()
        Try

        Catch ex As Exception
            MsgBox(ex.ToString)
            Throw New Exception(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Appends only the newest point. Ungrouped, it uses the last Data tick and the current
    ''' extremes. Grouped, it uses the last DataGr bar, whose date stays the same while a tick
    ''' updates that bar, so the date is passed again with the new values.
    ''' </summary>
    Private Sub AppendLineChart()
        Dim lngIndex As Integer
        Try
            If MyChartInterval = 0 Then
                lngIndex = Me.Data.Count - 1
                StockChartX1.AppendValue(Me.m_ScripSymbol & ".ltp", Me.Data.Item(lngIndex).jDate, Me.Data.Item(lngIndex).LTP)
                StockChartX1.AppendValue(Me.m_ScripSymbol & ".high", Me.Data.Item(lngIndex).jDate, Me.TickHigh)
                StockChartX1.AppendValue(Me.m_ScripSymbol & ".low", Me.Data.Item(lngIndex).jDate, Me.TickLow)
                StockChartX1.AppendValue(Me.m_ScripSymbol & ".open", Me.Data.Item(lngIndex).jDate, Me.m_Open)
                StockChartX1.AppendValue(Me.m_ScripSymbol & ".close", Me.Data.Item(lngIndex).jDate, Me.m_PClose)
            Else
                lngIndex = Me.DataGr.Count - 1
                StockChartX1.AppendValue(Me.m_ScripSymbol & ".ltp", Me.DataGr.Item(lngIndex).jDate, Me.DataGr.Item(lngIndex).Close)
                StockChartX1.AppendValue(Me.m_ScripSymbol & ".high", Me.DataGr.Item(lngIndex).jDate, Me.DataGr.Item(lngIndex).High)
                StockChartX1.AppendValue(Me.m_ScripSymbol & ".low", Me.DataGr.Item(lngIndex).jDate, Me.DataGr.Item(lngIndex).Low)
                StockChartX1.AppendValue(Me.m_ScripSymbol & ".open", Me.DataGr.Item(lngIndex).jDate, Me.DataGr.Item(lngIndex).Open)
                StockChartX1.AppendValue(Me.m_ScripSymbol & ".close", Me.DataGr.Item(lngIndex).jDate, Me.DataGr.Item(lngIndex).Close)
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
            Throw New Exception(ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Appends the newest volume value: the tick's LTV when ungrouped, or the last bar's Volume
    ''' when grouped.
    ''' </summary>
    Private Sub AppendVolumePanel()
        Dim lngIndex As Integer
        Try
            If Me.m_ShowVolumePanel = False Then Exit Sub
            If Me.MyChartInterval = 0 Then
                lngIndex = Me.Data.Count - 1
                StockChartX1.AppendValue(Me.m_ScripSymbol & ".volume", Me.Data.Item(lngIndex).jDate, Me.Data.Item(lngIndex).LTV)
            Else
                lngIndex = Me.DataGr.Count - 1
                StockChartX1.AppendValue(Me.m_ScripSymbol & ".volume", Me.DataGr.Item(lngIndex).jDate, Me.DataGr.Item(lngIndex).Volume)
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
            Throw New Exception(ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "Control Events"

    ''' <summary>
    ''' Runs once for each indicator EnumIndicators reports. The indicator ID is stored as the menu
    ''' item's Name, so CmiHandler can turn it back into an Integer when the item is clicked.
    ''' </summary>
    Private Sub StockChartX1_EnumIndicator(ByVal sender As Object, ByVal e As AxSTOCKCHARTXLib._DStockChartXEvents_EnumIndicatorEvent) Handles StockChartX1.EnumIndicator
        Dim Indicator As IndicatorDefination
        Try
            cboIndicators.Items.Add(e.indicatorName)
            Me.cmiIndicator = New Windows.Forms.ToolStripMenuItem
            Me.cmiIndicator.Name = e.indicatorID
            Me.cmiIndicator.Size = New System.Drawing.Size(132, 22)
            Me.cmiIndicator.Text = e.indicatorName
            ' The WithEvents field is overwritten for each item, so each item gets its own handler
            ' here.
            AddHandler Me.cmiIndicator.Click, AddressOf CmiHandler
            Me.IndicatorsToolStripMenuItem.DropDownItems.Add(Me.cmiIndicator)
            Indicator = New IndicatorDefination
            Indicator.Id = CType(e.indicatorID, Indicator)
            Indicator.Name = e.indicatorName
            If lstIndicators Is Nothing Then
                lstIndicators = New List(Of IndicatorDefination)
            End If
            lstIndicators.Add(Indicator)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Throw New Exception(ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Keeps the clicked object's type and name for removal by the key handler.
    ''' </summary>
    Private Sub StockChartX1_ItemLeftClick(ByVal sender As Object, ByVal e As AxSTOCKCHARTXLib._DStockChartXEvents_ItemLeftClickEvent) Handles StockChartX1.ItemLeftClick
        Try
            m_objectType = e.objectType
            m_name = e.name
        Catch ex As Exception
            MsgBox(ex.ToString)
            Throw New Exception(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Resumes the worker after the pause set by the drawing and zoom menu items.
    ''' </summary>
    Private Sub StockChartX1_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles StockChartX1.LocationChanged
        PauseDeQueing = False
    End Sub

    Private Sub StockChartX1_OnChar(ByVal sender As Object, ByVal e As AxSTOCKCHARTXLib._DStockChartXEvents_OnCharEvent) Handles StockChartX1.OnChar
        Try
            ' Character codes 43 and 45 ('+' and '-') zoom in and out by 10.
            Select Case e.nChar
                Case 43
                    StockChartX1.ZoomIn(10)
                Case 45
                    StockChartX1.ZoomOut(10)
            End Select
        Catch ex As Exception
            MsgBox(ex.ToString)
            Throw New Exception(ex.Message, ex)
        End Try
    End Sub

    Private Sub StockChartX1_OnError(ByVal sender As Object, ByVal e As AxSTOCKCHARTXLib._DStockChartXEvents_OnErrorEvent) Handles StockChartX1.OnError
        MsgBox(e.description)
    End Sub

    Private Sub StockChartX1_OnKeyUp(ByVal sender As Object, ByVal e As AxSTOCKCHARTXLib._DStockChartXEvents_OnKeyUpEvent) Handles StockChartX1.OnKeyUp
        Try
            ' On key code 46, removes the pending clicked object and then the selected series.
            ' Each is cleared afterwards, so a second press does nothing.
            If e.nChar = 46 Then
                If Me.m_objectType <> 0 Then
                    StockChartX1.RemoveObject(CType(Me.m_objectType, ObjectType), Me.m_name)
                    Me.m_objectType = 0
                End If

                If Me.m_SelectedSeries <> "" Then
                    StockChartX1.RemoveSeries(Me.m_SelectedSeries)
                    Me.m_SelectedSeries = ""
                End If

            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Throw New Exception(ex.Message, ex)
        End Try

    End Sub

    Private Sub StockChartX1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles StockChartX1.Scroll
        PauseDeQueing = False
    End Sub

    Private Sub StockChartX1_SelectSeries(ByVal sender As Object, ByVal e As AxSTOCKCHARTXLib._DStockChartXEvents_SelectSeriesEvent) Handles StockChartX1.SelectSeries
        Me.m_SelectedSeries = e.name
    End Sub

    Private Sub StockChartX1_UserDrawingComplete(ByVal sender As Object, ByVal e As AxSTOCKCHARTXLib._DStockChartXEvents_UserDrawingCompleteEvent) Handles StockChartX1.UserDrawingComplete
        PauseDeQueing = False
    End Sub

#End Region

#Region "Control Interfaces"

    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        ' Opens TA.chm from the current directory and passes the selected indicator index as the
        ' second argument.
        StockChartX1.ShowHelp(Environment.CurrentDirectory & "\TA.chm", cboIndicators.SelectedIndex)
    End Sub

    Private Sub AddHorizontalLineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim dValue As Double
        Dim nPanel As Integer
        dValue = Val(InputBox("Value:", , ""))
        'get the PanelID where symbol.close series is
        nPanel = StockChartX1.GetPanelBySeriesName(StockChartX1.Symbol + ".close")
        If nPanel <> -1 Then
            StockChartX1.AddHorizontalLine(nPanel, dValue)
            StockChartX1.Update()
        End If
    End Sub

    ''' <summary>
    ''' Each drawing item pauses dequeuing, so live ticks wait in the queue while the user places
    ''' the study. The current date-time string becomes the object's name.
    ''' </summary>
    Private Sub TrendLineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrendLineToolStripMenuItem.Click
        PauseDeQueing = True
        StockChartX1.AddUserTrendLine(CStr(Date.Now()))
    End Sub

    Private Sub EllipseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EllipseToolStripMenuItem.Click
        PauseDeQueing = True
        StockChartX1.DrawLineStudy(StudyType.lsEllipse, CStr(Date.Now()))
    End Sub

    Private Sub RectangleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RectangleToolStripMenuItem.Click
        PauseDeQueing = True
        StockChartX1.DrawLineStudy(StudyType.lsRectangle, CStr(Date.Now()))
    End Sub
    Private Sub SpeedLinesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpeedLinesToolStripMenuItem.Click
        PauseDeQueing = True
        StockChartX1.DrawLineStudy(StudyType.lsSpeedLines, CStr(Date.Now()))
    End Sub
    Private Sub GannFanToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GannFanToolStripMenuItem.Click
        PauseDeQueing = True
        StockChartX1.DrawLineStudy(StudyType.lsGannFan, CStr(Date.Now()))
    End Sub
    Private Sub FibonacciArcsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FibonacciArcsToolStripMenuItem.Click
        PauseDeQueing = True
        StockChartX1.DrawLineStudy(StudyType.lsFibonacciArcs, CStr(Date.Now()))
    End Sub
    Private Sub FibonacciFanToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FibonacciFanToolStripMenuItem.Click
        PauseDeQueing = True
        StockChartX1.DrawLineStudy(StudyType.lsFibonacciFan, CStr(Date.Now()))
    End Sub
    Private Sub FibonacciRetracementsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FibonacciRetracementsToolStripMenuItem.Click
        PauseDeQueing = True
        StockChartX1.DrawLineStudy(StudyType.lsFibonacciRetracements, CStr(Date.Now()))
    End Sub
    Private Sub FibonacciTimeZonesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FibonacciTimeZonesToolStripMenuItem.Click
        PauseDeQueing = True
        StockChartX1.DrawLineStudy(StudyType.lsFibonacciTimeZones, CStr(Date.Now()))
    End Sub
    Private Sub TironeLevelsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TironeLevelsToolStripMenuItem.Click
        PauseDeQueing = True
        StockChartX1.DrawLineStudy(StudyType.lsTironeLevels, CStr(Date.Now()))
    End Sub
    Private Sub QuadrantLinesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuadrantLinesToolStripMenuItem.Click
        PauseDeQueing = True
        StockChartX1.DrawLineStudy(StudyType.lsQuadrantLines, CStr(Date.Now()))
    End Sub
    Private Sub RaffRegressionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RaffRegressionToolStripMenuItem.Click
        PauseDeQueing = True
        StockChartX1.DrawLineStudy(StudyType.lsRaffRegression, CStr(Date.Now()))
    End Sub
    Private Sub ErrorChannelsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ErrorChannelsToolStripMenuItem.Click
        PauseDeQueing = True
        StockChartX1.DrawLineStudy(StudyType.lsErrorChannel, CStr(Date.Now()))
    End Sub

    ''' <summary>
    ''' Uses a fixed name instead of the timestamp the other drawing items use.
    ''' </summary>
    Private Sub DrawSolidRectangleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DrawSolidRectangleToolStripMenuItem.Click
        Dim sName As String
        PauseDeQueing = True
        sName = "Test z-Order Back"
        StockChartX1.DrawLineStudy(StudyType.lsRectangle, sName)
    End Sub

    Private Sub ZoomInToolStripMenuItem1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomInToolStripMenuItem1.Click
        StockChartX1.ZoomIn(10)
    End Sub
    Private Sub ZoomOutToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomOutToolStripMenuItem.Click
        StockChartX1.ZoomOut(10)
    End Sub

    Private Sub ResetToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetToolStripMenuItem.Click
        StockChartX1.ResetZoom()
    End Sub

    ''' <summary>
    ''' Pauses dequeuing in the same way as the drawing tools.
    ''' </summary>
    Private Sub UserDefinedZoomToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserDefinedZoomToolStripMenuItem.Click
        PauseDeQueing = True
        StockChartX1.ZoomUserDefined()
    End Sub

    ''' <summary>
    ''' The template is saved before LoadChart clears the series, so the current indicators and
    ''' settings are captured and then reapplied by LoadChart(False).
    ''' </summary>
    Private Sub CandleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CandleToolStripMenuItem.Click
        Me.m_ChartType = enumChartType.Candle
        StockChartX1.SaveGeneralTemplate(FileGeneralTemplate)
        LoadChart(False)
    End Sub
    Private Sub LineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LineToolStripMenuItem.Click
        Me.m_ChartType = enumChartType.Line
        StockChartX1.SaveGeneralTemplate(FileGeneralTemplate)
        LoadChart(False)
    End Sub
    Private Sub BarHLCToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BarHLCToolStripMenuItem.Click
        Me.m_ChartType = enumChartType.Bar
        StockChartX1.SaveGeneralTemplate(FileGeneralTemplate)
        LoadChart(False)
    End Sub

    ''' <summary>
    ''' GroupData with 0 only sets the interval to ungrouped, and line charts then draw raw ticks.
    ''' Candle and bar charts are regrouped to 60 seconds by LoadChart.
    ''' </summary>
    Private Sub FullToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FullToolStripMenuItem.Click
        GroupData(Me.Data, 0)
        StockChartX1.SaveGeneralTemplate(FileGeneralTemplate)
        LoadChart(False)
    End Sub
    ''' <summary>
    ''' Rebuilds DataGr as 60-second bars, then saves the template and reloads.
    ''' </summary>
    Private Sub MinuteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinuteToolStripMenuItem.Click
        GroupData(Me.Data, 60)
        StockChartX1.SaveGeneralTemplate(FileGeneralTemplate)
        LoadChart(False)
    End Sub
    Private Sub MinuteToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinuteToolStripMenuItem1.Click
        ' Rebuilds DataGr as 120-second bars, then saves the template and reloads.
        GroupData(Me.Data, 120)
        StockChartX1.SaveGeneralTemplate(FileGeneralTemplate)
        LoadChart(False)
    End Sub

    Private Sub VolumePanelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VolumePanelToolStripMenuItem.Click
        ' The menu item's checked state decides whether the volume panel is rebuilt or its series
        ' removed.
        Me.m_ShowVolumePanel = Me.VolumePanelToolStripMenuItem.Checked

        If Me.m_ShowVolumePanel = True Then
            AddVolumePanel()
        Else
            VolumePanel = -1
            StockChartX1.RemoveSeries(Me.m_ScripSymbol & ".volume")
        End If

    End Sub

    Private Sub HorizontalGridToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HorizontalGridToolStripMenuItem.Click
        StockChartX1.XGrid = Me.HorizontalGridToolStripMenuItem.Checked
    End Sub

    Private Sub VerticalGridToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerticalGridToolStripMenuItem.Click
        StockChartX1.YGrid = Me.VerticalGridToolStripMenuItem.Checked
    End Sub

    Private Sub CrossHairToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrossHairToolStripMenuItem.Click
        StockChartX1.CrossHairs = Me.CrossHairToolStripMenuItem.Checked
    End Sub

    ''' <summary>
    ''' Turns the clicked menu item back into an indicator ID and display name for AddIndicator.
    ''' </summary>
    Private Sub CmiHandler(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim TSI As ToolStripMenuItem
        Try
            TSI = CType(sender, ToolStripMenuItem)
            AddIndicator(CType(TSI.Name, Integer), TSI.Text)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Throw New Exception(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds DataGr from the ticks. A bar collects ticks until one reaches the bar's start plus
    ''' Interval. That tick closes the bar and its time starts the next window. Example, Interval
    ''' 60, ticks 10:00:00@100, 10:00:30@102, 10:01:00@101, 10:01:20@103: one bar is made with O100
    ''' H102 L100 C101, dated 10:01:00. The 10:01:20 tick never reaches 10:02:00, so it is not
    ''' stored.
    ''' </summary>
    Private Sub GroupData(ByVal p_TData As List(Of stTickData), ByVal Interval As Integer)
        Dim stGrp As stGroupedData
        Dim dtNext As Date
        Dim bFirstAttempt As Boolean
        Dim dtTmp As Date
        Dim I As Integer

        Try
            ' The interval is stored first. With 0 the method returns at once and leaves DataGr as
            ' it was.
            Me.MyChartInterval = Interval
            If Me.MyChartInterval = 0 Then
                Exit Sub
            End If

            Me.DataGr.Clear()
            bFirstAttempt = True
            ' p_TData must contain at least one tick, or Item(0) throws. Times round-trip through
            ' the chart's date text and Date.Parse.
            dtTmp = Date.Parse(StockChartX1.FromJulianDate(p_TData.Item(0).jDate))
            dtNext = DateAdd(DateInterval.Second, Interval, dtTmp)
            For I = 0 To p_TData.Count - 1
                If bFirstAttempt = True Then
                    stGrp.Open = p_TData.Item(I).LTP
                    stGrp.High = p_TData.Item(I).LTP
                    stGrp.Low = p_TData.Item(I).LTP
                    bFirstAttempt = False
                End If
                If stGrp.High < p_TData.Item(I).LTP Then
                    stGrp.High = p_TData.Item(I).LTP
                End If
                If stGrp.Low > p_TData.Item(I).LTP Then
                    stGrp.Low = p_TData.Item(I).LTP
                End If
                ' Volume is accumulated before the close check, so the closing tick counts in the
                ' bar it ends.
                stGrp.Volume += p_TData.Item(I).LTV

                If Date.Compare(Date.Parse(StockChartX1.FromJulianDate(p_TData.Item(I).jDate)), dtNext) >= 0 Then
                    stGrp.Close = p_TData.Item(I).LTP
                    stGrp.jDate = p_TData.Item(I).jDate
                    Me.DataGr.Add(stGrp)
                    bFirstAttempt = True
                    dtTmp = Date.Parse(StockChartX1.FromJulianDate(p_TData.Item(I).jDate))
                    dtNext = DateAdd(DateInterval.Second, Interval, dtTmp)
                    ' Only Volume is reset here. Open, High and Low are reset by the next tick
                    ' through bFirstAttempt.
                    stGrp.Volume = 0
                End If
            Next I
        Catch ex As Exception
            MsgBox(ex.ToString)
            Throw New Exception(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Folds one live tick into DataGr. While DataGr holds no bar yet (every tick so far within the
    ''' first interval), the tick opens one.
    ''' </summary>
    Private Sub GroupIncrementalData(ByVal p_TData As stTickData, ByVal Interval As Integer)
        Dim stGrp As stGroupedData
        Dim dtNext As Date
        Dim dtCurr As Date
        Dim dblPrevBarClose As Double
        Dim dblNextBarClose As Double
        Dim I As Integer
        Dim dblNewTick As Date

        Try

            ' Nothing is grouped while the chart shows raw ticks.
            If MyChartInterval = 0 Then
                Exit Sub
            End If
            dblNewTick = Date.Parse(StockChartX1.FromJulianDate(p_TData.jDate))
            ' The window for the last bar runs from just after its date up to its date plus
            ' Interval, converted back to a Julian date for comparison.
            I = Me.DataGr.Count - 1
            If I >= 0 Then
                dtCurr = Date.Parse(StockChartX1.FromJulianDate(Me.DataGr.Item(I).jDate))
                dtNext = DateAdd(DateInterval.Second, Interval, dtCurr)
                dblPrevBarClose = Me.DataGr.Item(I).jDate
                dblNextBarClose = StockChartX1.ToJulianDateEx(dtNext.Year, dtNext.Month, dtNext.Day, dtNext.Hour, dtNext.Minute, dtNext.Second, dtNext.Millisecond)
            End If
            ' A tick inside the window updates High, Low and Close. Open and Volume stay
            ' unchanged. Example: last bar 10:01:00 with Interval 60 means 10:01:30 updates the
            ' bar, while 10:02:10 opens a new bar dated 10:02:10.
            If I >= 0 AndAlso p_TData.jDate > dblPrevBarClose And p_TData.jDate <= dblNextBarClose Then
                'update high, low and close of the current grouped bar
                stGrp = Me.DataGr.Item(I)
                If stGrp.High < p_TData.LTP Then
                    stGrp.High = p_TData.LTP
                End If
                If stGrp.Low > p_TData.LTP Then
                    stGrp.Low = p_TData.LTP
                End If
                stGrp.Close = p_TData.LTP
                ' The List item is a copy of the structure, so the changed copy has to be written
                ' back.
                Me.DataGr.Item(I) = stGrp
            ElseIf I < 0 OrElse p_TData.jDate > dblNextBarClose Then
                'insert new grouped data
                stGrp.Open = p_TData.LTP
                stGrp.Close = p_TData.LTP
                stGrp.High = p_TData.LTP
                stGrp.Low = p_TData.LTP
                stGrp.jDate = p_TData.jDate
                stGrp.Volume = p_TData.LTV
                Me.DataGr.Add(stGrp)
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
            Throw New Exception(ex.Message, ex)
        End Try

    End Sub

    Private Sub AddIndicator(ByVal Id As Integer, ByVal indicatorName As String)

        Dim nPanel As Integer
        Dim sndctrName As String
        Dim cnt As Integer

        Try

            ' Indicators with these exact display names are overlays and share the price panel.
            ' Any other name gets a new panel.
            Select Case indicatorName
                Case "Simple Moving Average", "Exponential Moving Average", "Time Series Moving Average", "Triangular Moving Average", "Variable Moving Average", "VIDYA Moving Average", "Welles Wilder Smoothing", "Weighted Moving Average", "Parabolic SAR", "Linear Regression Forecast", "Linear Regression Intercept", "Weighted Close", "Typical Price", "Bollinger Bands", "Fractal Chaos Bands", "High/Low Bands", "Moving Average Envelope", "Prime Number Bands"
                    nPanel = MainPanel
                Case Else
                    nPanel = StockChartX1.AddChartPanel
            End Select
            sndctrName = indicatorName
            ' Repeated indicators get a numbered name. Example: a second Simple Moving Average is
            ' named "Simple Moving Average^2".
            cnt = StockChartX1.GetIndicatorCountByType(CType(Id, Indicator)) + 1

            If cnt > 1 Then
                sndctrName = indicatorName & "^" & cnt
            End If
            StockChartX1.AddIndicatorSeries(CType(Id, Indicator), sndctrName, nPanel, True)
            StockChartX1.Update()

        Catch ex As Exception
            MsgBox(ex.ToString)
            Throw New Exception(ex.Message, ex)
        End Try

    End Sub

    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        ' Arrow clicks scroll one step. A thumb drag scrolls left by OldValue minus NewValue.
        ' Example: dragging from 10 to 14 passes -4.
        If e.Type = ScrollEventType.SmallIncrement Then
            StockChartX1.ScrollRight(1)
        End If
        If e.Type = ScrollEventType.SmallDecrement Then
            StockChartX1.ScrollLeft(1)
        End If
        If e.Type = ScrollEventType.ThumbTrack Then
            StockChartX1.ScrollLeft(e.OldValue - e.NewValue)
        End If

    End Sub

#End Region

End Class
