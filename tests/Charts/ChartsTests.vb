Imports System.Runtime.InteropServices
Imports Xunit

Public Class ChartsTests

    ' The reply layout the hosts parse: MSG_HEADER2, then 40-byte Tick_Data or EODResponse records.
    Public Structure MSG_HEADER2
        Public MsgLen As Integer
        Public MsgCd As UShort
        Public NoOfRecords As Short
    End Structure

    <StructLayout(LayoutKind.Sequential, Pack:=2)> Public Structure Tick_Data
        Public Token As UInteger
        Public TickDt As Date
        Public LastRate As UInteger
        Public LastQty As UInteger
        Public LastTime As UInteger
        Public TotalQty As UInteger
        Public ATP As UInteger
        Public High As UInteger
        Public Low As UInteger
    End Structure

    Public Structure EODResponse
        Public Token As UInteger
        Public TradeDt As Date
        Public Open As UInteger
        Public Close As UInteger
        Public High As UInteger
        Public Low As UInteger
        Public Qty As UInteger
    End Structure

    ' A tick: token, OLE date, rate, qty, seconds since 1980; the rest 0.
    Friend Shared Function TickBytes(token As UInteger, dt As Date, rate As UInteger, qty As UInteger) As Byte()
        Dim b(39) As Byte
        BitConverter.GetBytes(token).CopyTo(b, 0)
        BitConverter.GetBytes(dt.ToOADate).CopyTo(b, 4)
        BitConverter.GetBytes(rate).CopyTo(b, 12)
        BitConverter.GetBytes(qty).CopyTo(b, 16)
        BitConverter.GetBytes(CUInt((dt - #1/1/1980#).TotalSeconds)).CopyTo(b, 20)
        Return b
    End Function

    Friend Shared Function Reply(ParamArray ticks()() As Byte) As Byte()
        Dim b As New List(Of Byte)(BitConverter.GetBytes(8 + 40 * ticks.Length))
        b.AddRange(BitConverter.GetBytes(0US))
        b.AddRange(BitConverter.GetBytes(CShort(ticks.Length)))
        For Each t In ticks : b.AddRange(t) : Next
        Return b.ToArray
    End Function

    <Fact>
    Public Sub TickAndEodRecordsKeepTheirDates()
        Dim tick As Tick_Data = MyChart.MyFunc.BuildStru(TickBytes(7, #3/2/2026 9:15:30 AM#, 12345, 10), GetType(Tick_Data))
        Assert.Equal(#3/2/2026 9:15:30 AM#, tick.TickDt)
        Assert.Equal(12345UI, tick.LastRate)
        Dim eod(39) As Byte
        BitConverter.GetBytes(9UI).CopyTo(eod, 0)
        BitConverter.GetBytes(#3/2/2026#.ToOADate).CopyTo(eod, 8)
        BitConverter.GetBytes(500UI).CopyTo(eod, 32)
        Dim rec As EODResponse = MyChart.MyFunc.BuildStru(eod, GetType(EODResponse))
        Assert.Equal(#3/2/2026#, rec.TradeDt)
        Assert.Equal(500UI, rec.Qty)
    End Sub

    <Fact>
    Public Sub SimpleMovingAverageOfTheStudyFile()
        ' Written as frmChart.ProcessStudyData prints it: print-zone padding, records ended by vbCr.
        Dim file As String = IO.Path.GetTempFileName()
        Dim closes() As Double = {10, 12, 11, 16, 18}
        FileOpen(1, file, OpenMode.Output)
        For Each c In closes
            Print(1, "03/02/2026," & c & ",", c & "," & c & "," & c & ",100" & vbCr)
        Next
        FileClose(1)
        Dim db As New TASDK.Database
        db.OpenDatabase(file, ",")
        Dim ma As TASDK.RecordSet = New TASDK.MovingAverage().SimpleMovingAverage(db, db.getRecordset.getField("Close"), 3, "A")
        Assert.Equal(5, db.getRecordCount)
        Assert.Equal({0.0, 0, 11, 13, 15}, Enumerable.Range(1, 5).Select(Function(i) ma.getValue("A", i)))
    End Sub

    ' A straight line of closes is forecast on the line itself: the intercept is taken at the
    ' window's mean x, (n + 1) / 2, here 2.5 for 4 periods.
    <Fact>
    Public Sub TimeSeriesForecastOfAStraightLineIsTheLine()
        Dim file As String = IO.Path.GetTempFileName()
        FileOpen(1, file, OpenMode.Output)
        For Each c In {10, 12, 14, 16, 18}
            Print(1, "03/02/2026," & c & ",", c & "," & c & "," & c & ",100" & vbCr)
        Next
        FileClose(1)
        Dim db As New TASDK.Database
        db.OpenDatabase(file, ",")
        Dim tsf As TASDK.RecordSet = New TASDK.LinearRegression().TimeSeriesForecast(db, db.getRecordset.getField("Close"), 4, "F")
        Assert.Equal({0.0, 0, 0, 16, 18}, Enumerable.Range(1, 5).Select(Function(i) tsf.getValue("F", i)))
    End Sub

    <Fact>
    Public Sub MyChartOpensAnIntradayChartFromTickBytes()
        ' Parsed as the host's CreateChart1 does: header, then one Tick_Data after another.
        Dim bytes = Reply(TickBytes(7, #3/2/2026 9:15:10 AM#, 10000, 5), TickBytes(7, #3/2/2026 9:15:40 AM#, 10250, 3),
                          TickBytes(7, #3/2/2026 9:16:05 AM#, 9900, 8), TickBytes(7, #3/2/2026 9:17:00 AM#, 10100, 2))
        Dim hdr As MSG_HEADER2 = MyChart.MyFunc.BuildStru(bytes, GetType(MSG_HEADER2))
        Dim ticks(hdr.NoOfRecords - 1) As MyChart.frmChart.Intraday
        For i = 0 To hdr.NoOfRecords - 1
            Dim t As Tick_Data = MyChart.MyFunc.BuildStru(bytes.Skip(8 + 40 * i).ToArray, GetType(Tick_Data))
            ticks(i).LTP = t.LastRate / 100
            ticks(i).LTV = t.LastQty
            ticks(i).mDateTime = Format(MyChart.MyFunc.SecondsFrom1980ToDt(t.LastTime), "hh:mm:ss tt")
        Next
        Using chart As New MyChart.frmChart
            ShowIntraday(chart, "ABC", ticks)
            Dim field = Function(n As String) GetType(MyChart.frmChart).GetField(n, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(chart)
            Assert.Equal(102.5, field("High"))
            Assert.Equal(99.0, field("Low"))
            Assert.StartsWith("[7]ABC 101.00 / 2 - 09:17:00 AM", chart.Text)
        End Using
    End Sub

    ' Shows the chart with the ticks of scrip 7 (OpenChartIntraDayExist) and gives its context menu.
    Private Shared Function ShowIntraday(ByVal chart As MyChart.frmChart, ByVal sName As String, ByVal ticks() As MyChart.frmChart.Intraday) As ToolStripItemCollection
        chart.Show()
        chart.OpenChartIntraDayExist(7, sName, ticks, 1)
        Return chart.Controls.Find("picChart", True)(0).ContextMenuStrip.Items
    End Function

    Private Shared Function MenuItem(ByVal items As ToolStripItemCollection, ByVal sName As String) As ToolStripItem
        For Each m As ToolStripItem In items
            Dim found As ToolStripItem = If(m.Name = sName, m, If(TypeOf m Is ToolStripMenuItem, MenuItem(CType(m, ToolStripMenuItem).DropDownItems, sName), Nothing))
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ' Ticks 20 seconds apart from 9:15, at 100, 101, 102 ..., one unit each.
    Private Shared Function TicksFromTheOpen(ByVal iCount As Integer) As MyChart.frmChart.Intraday()
        Dim t(iCount - 1) As MyChart.frmChart.Intraday
        For i = 0 To iCount - 1
            t(i).LTP = 100 + i
            t(i).LTV = 1
            t(i).mDateTime = Format(#3/2/2026 9:15:00 AM#.AddSeconds(20 * i), "hh:mm:ss tt")
        Next
        Return t
    End Function

    ' Three ticks a minute for eight minutes, shown at "1 Minute"; a moving average from the menu
    ' reads the minute bars the chart draws (the study file holds their closes), not the ticks.
    ' A second study (Stochastics) after it leaves the chart taking input.
    <Fact>
    Public Sub IntradayStudyReadsTheBarsTheChartDraws()
        Dim ticks() As MyChart.frmChart.Intraday = TicksFromTheOpen(24)
        Using chart As New MyChart.frmChart, answer As New Timer With {.Interval = 100, .Enabled = True}
            AddHandler answer.Tick, Sub()
                                        For Each dlg As Form In Application.OpenForms.OfType(Of MyChart.frmMA).ToList
                                            dlg.Controls.Find("quavotraPeriod", True)(0).Text = "5"
                                            CType(dlg.Controls.Find("btnOk", True)(0), Button).PerformClick()
                                        Next
                                        For Each dlg As Form In Application.OpenForms.OfType(Of MyChart.frmStoch).ToList
                                            CType(dlg.Controls.Find("Button1", True)(0), Button).PerformClick()
                                        Next
                                    End Sub
            Dim menu As ToolStripItemCollection = ShowIntraday(chart, "MINBARS", ticks)
            MenuItem(menu, "MinuteToolStripMenuItem").PerformClick()
            MenuItem(menu, "MovingAverageToolStripMenuItem").PerformClick()
            MenuItem(menu, "StochasticsToolStripMenuItem").PerformClick()
            Assert.True(chart.Enabled)
        End Using
        ' the closes of minutes 9:16 to 9:21, from the bar the chart draws at one slot (the last minute's bar,
        ' still open, is left out)
        Dim records() As String = IO.File.ReadAllText(Application.StartupPath & "/TAData" & "MINBARS" & ".dat").Split({vbCr}, StringSplitOptions.RemoveEmptyEntries)
        Assert.Equal({105.0, 108, 111, 114, 117, 120}, records.Select(Function(r) CDbl(r.Split(","c)(4))))
    End Sub

    ' A study's price box of two decimals holding 1.25 takes no third decimal typed right after the
    ' dot, but a digit typed over the two selected decimals replaces them.
    <Fact>
    Public Sub StudyBoxTakesNoDecimalBeyondItsPlaces()
        Using box As New MyChart.QUAVOTRA With {.DataType = MyChart.QUAVOTRA.MyStringType.Numeric, .DecimalPlaces = 2, .Text = "1.25"}
            Dim typed = Function(iStart As Integer, iLength As Integer) As Boolean
                            box.Select(iStart, iLength)
                            Dim e As New KeyPressEventArgs("3"c)
                            GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(box, {e})
                            Return Not e.Handled
                        End Function
            Assert.False(typed(2, 0))
            Assert.True(typed(2, 2))
        End Using
    End Sub

    ' Ten minutes at 100 then ten at 200 (each minute opening 1 under, closing 1 over), as 1 Minute candles: a
    ' simple moving average of 2 (drawn magenta) first reaches 201 on the twelfth minute, whose average it is,
    ' where that minute's volume line is (the first minute's candle has none).
    <Fact>
    Public Sub MovingAverageIsDrawnOnItsBar()
        Dim ticks() As MyChart.frmChart.Intraday = TicksFromTheOpen(60)
        For i = 0 To 59
            ticks(i).LTP = If(i < 30, 100, 200) + {-1, 5, 1}(i Mod 3)
        Next
        Using chart As New MyChart.frmChart, answer As New Timer With {.Interval = 100, .Enabled = True}
            AddHandler answer.Tick, Sub()
                                        For Each dlg As Form In Application.OpenForms.OfType(Of MyChart.frmMA).ToList
                                            dlg.Controls.Find("quavotraPeriod", True)(0).Text = "2"
                                            dlg.Controls.Find("lblLineColor", True)(0).BackColor = Color.Magenta
                                            CType(dlg.Controls.Find("btnOk", True)(0), Button).PerformClick()
                                        Next
                                    End Sub
            Dim menu As ToolStripItemCollection = ShowIntraday(chart, "MABARS", ticks)
            MenuItem(menu, "MinuteToolStripMenuItem").PerformClick()
            MenuItem(menu, "CandlestickToolStripMenuItem").PerformClick()
            MenuItem(menu, "MovingAverageToolStripMenuItem").PerformClick()
            Dim img As Func(Of String, Bitmap) = Function(n) New Bitmap(CType(chart.Controls.Find(n, True)(0), PictureBox).Image)
            Dim bmp As Bitmap = img("picChart"), vol As Bitmap = img("picVolume")
            Dim ma = (From x In Enumerable.Range(0, bmp.Width) From y In Enumerable.Range(0, bmp.Height) Where bmp.GetPixel(x, y).ToArgb = Color.Magenta.ToArgb Select New Point(x, y)).ToList
            Dim iAt As Integer = ma.Where(Function(p) p.Y <= ma.Min(Function(q) q.Y) + 1).Min(Function(p) p.X)
            Dim bars() As Integer = Enumerable.Range(0, vol.Width).Where(Function(x) vol.GetPixel(x, vol.Height - 1).A > 0).ToArray
            Assert.InRange(iAt, bars(10) - 1, bars(10) + 1)
        End Using
    End Sub

    ' Answers the chart's dialogs as a user would: studies drawn cyan (Display Properties), the studies
    ' an earlier chart left all removed, Bollinger Bands of iPeriods and 2 deviations, RSI of 5.
    Private Shared Function Answering(ByVal iPeriods As Integer) As Timer
        Dim answer As New Timer With {.Interval = 100, .Enabled = True}
        AddHandler answer.Tick, Sub()
                                    For Each dlg As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.Visible).ToList
                                        Dim sOk As String = If(TypeOf dlg Is MyChart.frmSettings, "Button1", "btnOk")
                                        If TypeOf dlg Is MyChart.frmSettings Then
                                            dlg.Controls.Find("picStudies", True)(0).BackColor = Color.Cyan
                                        ElseIf dlg.Text = "Remove Study" Then
                                            Dim lst As ListBox = dlg.Controls.OfType(Of ListBox).Single
                                            For i = 0 To lst.Items.Count - 1 : lst.SetSelected(i, True) : Next
                                        ElseIf TypeOf dlg Is MyChart.frmBand Then
                                            dlg.Controls.Find("quavotraPeriods", True)(0).Text = CStr(iPeriods)
                                            dlg.Controls.Find("quavotraDeviation", True)(0).Text = "2"
                                        Else
                                            dlg.Controls.Find("quavotraPeriod", True)(0).Text = "5"
                                        End If
                                        CType(dlg.Controls.Find(sOk, True)(0), Button).PerformClick()
                                    Next
                                End Sub
        Return answer
    End Function

    Private Shared Function Pane(ByVal chart As MyChart.frmChart, ByVal sName As String) As Bitmap
        Return New Bitmap(CType(chart.Controls.Find(sName, True)(0), PictureBox).Image)
    End Function

    ' The x of each record's volume line, from the first the chart draws after its start.
    Private Shared Function VolumeLines(ByVal chart As MyChart.frmChart) As Integer()
        Dim vol As Bitmap = Pane(chart, "picVolume")
        Return Enumerable.Range(0, vol.Width).Where(Function(x) vol.GetPixel(x, vol.Height - 1).A > 0).ToArray
    End Function

    Private Shared Function Points(ByVal bmp As Bitmap, ByVal c As Color) As List(Of Point)
        Return (From x In Enumerable.Range(0, bmp.Width) From y In Enumerable.Range(0, bmp.Height) Where bmp.GetPixel(x, y).ToArgb = c.ToArgb Select New Point(x, y)).ToList
    End Function

    ' The columns where Bollinger's two lines (cyan) come closest together, short of the lines' ends.
    Private Shared Function Pinch(ByVal bmp As Bitmap) As Integer()
        Dim spread = Points(bmp, Color.Cyan).GroupBy(Function(p) p.X).ToDictionary(Function(g) g.Key, Function(g) g.Max(Function(p) p.Y) - g.Min(Function(p) p.Y))
        Dim cols = spread.Keys.Where(Function(x) x > spread.Keys.Min + 1 AndAlso x < spread.Keys.Max - 1).OrderBy(Function(x) x).ToList
        Return cols.Where(Function(x) spread(x) = cols.Min(Function(c) spread(c))).ToArray
    End Function

    ' Minute closes 79, 80 ... 99, ten of 100 (minutes 21 to 30), then 101, 102 ... but 90 on minute 36, each
    ' minute opening 20 over and going 20 under: Bollinger(10,2) closes to nothing on minute 30 and RSI(5)
    ' dips on minute 36, each on that minute's volume line, in line style and zoomed in (from minute 11) on
    ' candles.
    <Fact>
    Public Sub StudiesAreDrawnOnTheirBars()
        Dim ticks() As MyChart.frmChart.Intraday = TicksFromTheOpen(135)
        For i = 0 To 134
            Dim m As Integer = i \ 3
            ticks(i).LTP = If(m <= 20, 79 + m, If(m <= 30, 100, If(m = 36, 90, 70 + m))) + {20, -20, 0}(i Mod 3)
        Next
        Using chart As New MyChart.frmChart, answer As Timer = Answering(10)
            Dim menu As ToolStripItemCollection = ShowIntraday(chart, "ONBARS", ticks)
            For Each item In {"tsmRemoveStudy", "ToolStripMenuItem7", "LineToolStripMenuItem", "MinuteToolStripMenuItem", "MACDToolStripMenuItem"}
                MenuItem(menu, item).PerformClick()
            Next
            Assert.InRange(Pinch(Pane(chart, "picChart")).Average, VolumeLines(chart)(29) - 1, VolumeLines(chart)(29) + 1)
            For Each item In {"CandlestickToolStripMenuItem", "mnuZoomPlus", "RelativeStrengthToolStripMenuItem"}
                MenuItem(menu, item).PerformClick()
            Next
            Dim bars() As Integer = VolumeLines(chart), rsi As List(Of Point) = Points(Pane(chart, "picStudy"), Color.Cyan)
            Assert.InRange(Pinch(Pane(chart, "picChart")).Average, bars(19) - 1, bars(19) + 1)
            Assert.InRange(rsi.Where(Function(p) p.Y = rsi.Max(Function(q) q.Y)).Average(Function(p) p.X), bars(25) - 1, bars(25) + 1)
        End Using
    End Sub

    ' Client's history chart as candles, day d closing at 100 + d but at 110 on days 10 to 19: Bollinger(5,2)
    ' is flat from the fifth of those ten equal closes to the tenth, on their volume lines (day 1's first).
    <Fact>
    Public Sub HistoryStudiesAreDrawnOnTheirCandles()
        Dim bars = String.Join(",", Enumerable.Range(0, 30).Select(Function(d) Format(#3/1/2026#.AddDays(d), "dd/MM/yyyy") & ",100,140,90," & If(d < 10, 100 + d, If(d < 20, 110, 100 + d)) & ",1000"))
        Using chart As New MyChart.frmChart, answer As Timer = Answering(5)
            chart.Show()
            chart.OpenChartEOD(1594, "INFY", bars)
            Dim menu As ToolStripItemCollection = chart.Controls.Find("picChart", True)(0).ContextMenuStrip.Items
            For Each item In {"ToolStripMenuItem7", "CandlestickToolStripMenuItem", "MACDToolStripMenuItem"}
                MenuItem(menu, item).PerformClick()
            Next
            Dim flat() As Integer = Pinch(Pane(chart, "picChart")), days() As Integer = VolumeLines(chart)
            Assert.InRange(flat.First, days(13) - 1, days(13) + 1)
            Assert.InRange(flat.Last, days(18) - 1, days(18) + 1)
        End Using
    End Sub

    ' On the history chart as candles (day d: low 99 + 2d, high 103 + 2d), a trend line clicked on the
    ' volume lines of days 5 and 15 runs from day 5's low to day 15's high, and the readout on day 9's
    ' line gives day 9.
    <Fact>
    Public Sub TrendLineAndReadoutFallOnTheBarsPointedAt()
        Dim bars = String.Join(",", Enumerable.Range(0, 30).Select(Function(d) Format(#3/1/2026#.AddDays(d), "dd/MM/yyyy") & "," & (100 + 2 * d) & "," & (103 + 2 * d) & "," & (99 + 2 * d) & "," & (102 + 2 * d) & ",1000"))
        Using chart As New MyChart.frmChart
            chart.Show()
            chart.OpenChartEOD(1594, "INFY", bars)
            Dim menu As ToolStripItemCollection = chart.Controls.Find("picChart", True)(0).ContextMenuStrip.Items
            MenuItem(menu, "CandlestickToolStripMenuItem").PerformClick()
            Dim pic As PictureBox = chart.Controls.Find("picChart", True)(0), days() As Integer = VolumeLines(chart)
            Dim mouse = Sub(sEvent As String, x As Integer) GetType(Control).GetMethod(sEvent, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(pic, {New MouseEventArgs(MouseButtons.Left, 1, x, 50, 0)})
            MenuItem(menu, "mnuTrendLines").PerformClick()
            mouse("OnMouseDown", days(4))
            mouse("OnMouseDown", days(14))
            Dim bmp As Bitmap = Pane(chart, "picChart"), line As List(Of Point) = Points(bmp, Color.GreenYellow).Where(Function(p) p.X < pic.Width - 60).ToList, candles As List(Of Point) = Points(bmp, Color.Lime)
            Dim iStart As Integer = line.First(Function(p) p.X = line.Min(Function(q) q.X)).Y, iEnd As Integer = line.Last(Function(p) p.X = line.Max(Function(q) q.X)).Y
            Dim iLow As Integer = candles.Where(Function(p) p.X = days(4)).Max(Function(p) p.Y), iHigh As Integer = candles.Where(Function(p) p.X = days(14)).Min(Function(p) p.Y)
            Assert.InRange(iStart, iLow - 1, iLow + 1)
            Assert.InRange(iEnd, iHigh - 1, iHigh + 1)
            mouse("OnMouseMove", days(8))
            Assert.Contains("C120.00", chart.Controls.Find("Label2", True)(0).Text)
        End Using
    End Sub

    ' Client's history chart as candles: days all within one unit (100.10 to 100.90) are drawn, for a month or
    ' for 6000 days (some 24 years), and days whose highs have a fraction (day d: low 99 + 2d, high 103.5 + 2d)
    ' keep the top of the highest candle in the panel.
    <Fact>
    Public Sub HistoryCandlesStayInsideThePanel()
        Dim tops As New List(Of Integer)
        Dim flat = Function(iDays As Integer) String.Join(",", Enumerable.Range(0, iDays).Select(Function(d) Format(#3/1/2026#.AddDays(d), "dd/MM/yyyy") & ",100.3,100.9,100.1,100.7,1000"))
        For Each bars In {flat(30), flat(6000),
                          String.Join(",", Enumerable.Range(0, 30).Select(Function(d) Format(#3/1/2026#.AddDays(d), "dd/MM/yyyy") & "," & (100 + 2 * d) & "," & (103.5 + 2 * d) & "," & (99 + 2 * d) & "," & (102 + 2 * d) & ",1000"))}
            Using chart As New MyChart.frmChart
                chart.Show()
                chart.OpenChartEOD(1594, "INFY", bars)
                MenuItem(chart.Controls.Find("picChart", True)(0).ContextMenuStrip.Items, "CandlestickToolStripMenuItem").PerformClick()
                Dim candles As List(Of Point) = Points(Pane(chart, "picChart"), Color.Lime)
                tops.Add(If(candles.Count = 0, -1, candles.Min(Function(p) p.Y)))
            End Using
        Next
        Assert.All(tops, Sub(y) Assert.True(y > 0))
    End Sub

    ' Client's history chart of days trading 5 million, or 50 million: the volume axis (in hundreds, Vol*100)
    ' of a 120 px panel has some six marks on it, apart (runs of rows with label pixels right of the axis).
    <Fact>
    Public Sub HistoryVolumeAxisHasSomeSixMarks()
        For Each iVolume In {5000000, 50000000}
            Using chart As New MyChart.frmChart With {.Height = 874}
                chart.Show()
                chart.OpenChartEOD(1594, "INFY", String.Join(",", Enumerable.Range(0, 30).Select(Function(d) Format(#3/1/2026#.AddDays(d), "dd/MM/yyyy") & ",100,140,90,120," & iVolume)))
                Dim vol As Bitmap = Pane(chart, "picVolume")
                Dim lit() As Boolean = Enumerable.Range(0, vol.Height).Select(Function(y) Enumerable.Range(vol.Width - 50, 50).Any(Function(x) vol.GetPixel(x, y).A > 0)).ToArray
                Assert.InRange(Enumerable.Range(0, vol.Height).Count(Function(y) lit(y) AndAlso (y = 0 OrElse Not lit(y - 1))), 5, 7)
            End Using
        Next
    End Sub

    ' Client's history chart of closes falling a unit a day: Momentum(5), -5, and Average True Range(5), some 20
    ' to 35 (placed from its low, as the others), from the sixth record of the study file on, and On Balance
    ' Volume, falling 1000 a day (or 200 million a day, to some -5.8 billion) from the second record, are drawn
    ' (cyan) from there on.
    <Fact>
    Public Sub FallingStudiesAreDrawn()
        Dim bars = Function(iVolume As Integer) String.Join(",", Enumerable.Range(0, 30).Select(Function(d) Format(#3/1/2026#.AddDays(d), "dd/MM/yyyy") & ",200,210,190," & (200 - d) & "," & iVolume))
        For Each run In {("MomentumToolStripMenuItem", 1000), ("OnBalanceVolumeToolStripMenuItem", 1000), ("OnBalanceVolumeToolStripMenuItem", 200000000), ("AverageTrueRangeToolStripMenuItem", 1000)}
            Dim study As String = run.Item1
            Using chart As New MyChart.frmChart, answer As Timer = Answering(5)
                chart.Show()
                chart.OpenChartEOD(1594, "INFY", bars(run.Item2))
                Dim menu As ToolStripItemCollection = chart.Controls.Find("picChart", True)(0).ContextMenuStrip.Items
                For Each item In {"ToolStripMenuItem7", "tsmRemoveStudy", study}
                    MenuItem(menu, item).PerformClick()
                Next
                Dim days() As Integer = VolumeLines(chart), drawn As List(Of Point) = Points(Pane(chart, "picStudy"), Color.Cyan)
                If study <> "OnBalanceVolumeToolStripMenuItem" Then
                    Assert.All(days.Skip(5).Take(24), Sub(x) Assert.Contains(drawn, Function(p) p.X = x))
                Else
                    Assert.NotEmpty(drawn)
                    Assert.InRange(drawn.Min(Function(p) p.X), 0, days(1))
                    Assert.InRange(drawn.Max(Function(p) p.X), days(27), days(28))
                End If
            End Using
        Next
    End Sub

    ' An intraday chart of ticks at 100, 200 and 300 (20000 each) takes a tick at 2000: the price axis, too wide
    ' for its own step, keeps the step of its last scale (a mark every 200 or so), not one mark for the range.
    <Fact>
    Public Sub WidePriceAxisKeepsItsMarks()
        Dim ticks() As MyChart.frmChart.Intraday = TicksFromTheOpen(3)
        For i = 0 To 2
            ticks(i).LTP = 100 * (i + 1)
            ticks(i).LTV = 20000
        Next
        Using chart As New MyChart.frmChart
            ShowIntraday(chart, "WIDE", ticks)
            chart.UpdateTickNew(7, #3/2/2026 9:16:00 AM#, 2000, 20000, 0, 2000, 100)
            Dim bmp As Bitmap = Pane(chart, "picChart")
            Dim marks As Integer = Enumerable.Range(0, bmp.Height).Count(Function(y) bmp.GetPixel(bmp.Width - 57, y).A > 0)
            Assert.InRange(marks, 5, 40)
        End Using
    End Sub

    ' Best 5 Bid/Offer with all ten quantities equal (500, or 0 before any depth has come) has no spread to scale
    ' its bars by: the chart is drawn, with no bar running out over the chart (as many pixels of the up and down
    ' colours left of the price axis as with Best 5 Bid/Offer off).
    <Fact>
    Public Sub BidOfferOfEqualQuantitiesIsDrawn()
        Using chart As New MyChart.frmChart
            Dim menu As ToolStripItemCollection = ShowIntraday(chart, "DEPTH", TicksFromTheOpen(3))
            Dim pens = {"cUpColor", "cDownColor"}.Select(Function(n) CType(GetType(MyChart.frmChart).Assembly.GetType("MyChart.modSettings").GetField(n).GetValue(Nothing), Pen).Color.ToArgb).ToList
            Dim lit = Function() As Integer
                          Dim bmp As Bitmap = Pane(chart, "picChart")
                          Return (From x In Enumerable.Range(0, bmp.Width - 60) From y In Enumerable.Range(0, bmp.Height) Where pens.Contains(bmp.GetPixel(x, y).ToArgb)).Count
                      End Function
            MenuItem(menu, "ToolStripMenuItem4").PerformClick()
            chart.UpdateBest5Offer(500, 101.2, 500, 101.3, 500, 101.4, 500, 101.5, 500, 101.6)
            chart.UpdateBest5Bid(500, 100.6, 500, 100.5, 500, 100.4, 500, 100.3, 500, 100.2)
            chart.UpdateTickNew(7, #3/2/2026 9:16:00 AM#, 102, 1, 0, 102, 100)
            Dim sTitle As String = chart.Text, iShown As Integer = lit()
            MenuItem(menu, "ToolStripMenuItem4").PerformClick()
            Assert.StartsWith("[7]DEPTH 102.00", sTitle)
            Assert.Equal(lit(), iShown)
        End Using
    End Sub

    ' Show Ticklisting and Display Properties open as dialogs of the chart: closed (Escape, Close),
    ' each leaves the chart taking input.
    <Fact>
    Public Sub ChartTakesInputAfterItsTickListAndDisplayProperties()
        Dim ticks() As MyChart.frmChart.Intraday = TicksFromTheOpen(3)
        Using chart As New MyChart.frmChart, answer As New Timer With {.Interval = 100, .Enabled = True}
            AddHandler answer.Tick, Sub()
                                        For Each dlg As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.Visible).ToList
                                            If TypeOf dlg Is MyChart.frmTickList Then dlg.Close() Else CType(dlg.Controls.Find("Button2", True)(0), Button).PerformClick()
                                        Next
                                    End Sub
            Dim menu As ToolStripItemCollection = ShowIntraday(chart, "TICKLIST", ticks)
            MenuItem(menu, "ShowTicklistingToolStripMenuItem").PerformClick()
            Assert.True(chart.Enabled)
            MenuItem(menu, "ToolStripMenuItem7").PerformClick()
            Assert.True(chart.Enabled)
        End Using
    End Sub

    ' Client reuses its history chart for the next scrip (ClearChart, OpenChartEOD): the scale spans
    ' RELIANCE's own range, not down to INFY's low.
    <Fact>
    Public Sub ReusedHistoryChartTakesTheNewScripsLow()
        Dim bars = Function(o As Integer) String.Join(",", Enumerable.Range(1, 5).Select(Function(d) "0" & d & "/03/2026," & o & "," & (o + 20) & "," & (o - 10 - d) & "," & (o + 5) & ",1000"))
        Using chart As New MyChart.frmChart
            chart.Show()
            chart.OpenChartEOD(1594, "INFY", bars(1400))
            chart.ClearChart()
            chart.OpenChartEOD(2885, "RELIANCE", bars(2900))
            Assert.Equal(2885.0, GetType(MyChart.frmChart).GetField("Low", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(chart))
        End Using
    End Sub

    ' Client's watch strip loads each selected scrip's day as candles (FillNewChart): the second scrip's
    ' ticks are grouped into minute bars as the first one's were. Its day grown past 32767 ticks is then
    ' shown tick by tick (Line, then Full): every tick is a record.
    <Fact>
    Public Sub TTChartStripDrawsTheCandlesOfEachScripSelected()
        Dim candles As New List(Of Integer)
        Using form As New Form, chart As New TTChart.ctlChart, answer As New Timer With {.Interval = 100, .Enabled = True}
            ' a message box of an error is closed, so the error comes out here
            AddHandler answer.Tick, Sub()
                                        For Each dlg As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.Visible).ToList
                                            dlg.Close()
                                        Next
                                    End Sub
            form.Controls.Add(chart)
            form.Show()
            Dim sx = chart.Controls.Find("StockChartX1", True).OfType(Of AxSTOCKCHARTXLib.AxStockChartX).Single
            For Each token As UInteger In {1594, 2885}
                ' ticks 20 s apart from 9:15 to 9:19:40: bars close at 9:16, 9:17, 9:18 and 9:19
                chart.ChartData = Reply(Enumerable.Range(0, 15).Select(Function(i) TickBytes(token, #3/2/2026 9:15:00 AM#.AddSeconds(20 * i), CUInt(10000 + 10 * i), 5)).ToArray)
                chart.ChartType = TTChart.ctlChart.enumChartType.Candle
                chart.ShowVolumePanel = True
                chart.LoadData()
                chart.LoadChart(True)
                candles.Add(sx.RecordCount)
            Next
            ' its tick worker stopped: Mono aborts it at exit into a message box that holds the host
            GetType(TTChart.ctlChart).GetField("StopDeQueing", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(chart, True)
            ' the day grown past 32767 ticks, one a second after its last
            Dim data As IList = GetType(TTChart.ctlChart).GetField("Data", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(chart)
            Dim jDate As Reflection.FieldInfo = data(0).GetType.GetField("jDate")
            While data.Count < 32768
                Dim tick As ValueType = data(data.Count - 1)
                jDate.SetValue(tick, CDbl(jDate.GetValue(tick)) + 1 / 86400)
                data.Add(tick)
            End While
            For Each item In {"LineToolStripMenuItem", "FullToolStripMenuItem"}
                MenuItem(chart.ContextMenuStrip.Items, item).PerformClick()
            Next
            candles.Add(sx.RecordCount)
        End Using
        Assert.Equal({4, 4, 32768}, candles)
    End Sub

    <Fact>
    Public Sub TSChartLoadsChartDataAndAddsATick()
        Using form As New Form, chart As New TSChart.ctlChart
            form.Controls.Add(chart)
            form.Show()
            Dim sx = chart.Controls.Find("StockChartX1", True).OfType(Of AxSTOCKCHARTXLib.AxStockChartX).Single
            chart.ChartType = TSChart.ctlChart.eChartType.IntraDay
            chart.ScripSymbol = "ABC"
            chart.SetDefaultSetting()
            ' One-minute bars close on the first tick a minute after the bar opened.
            chart.ChartData = Reply(TickBytes(7, #3/2/2026 9:15:00 AM#, 10000, 5), TickBytes(7, #3/2/2026 9:15:30 AM#, 10250, 3),
                                    TickBytes(7, #3/2/2026 9:16:10 AM#, 9900, 8), TickBytes(7, #3/2/2026 9:16:40 AM#, 9950, 8),
                                    TickBytes(7, #3/2/2026 9:17:20 AM#, 10010, 2), TickBytes(7, #3/2/2026 9:17:50 AM#, 10020, 2))
            chart.LoadIntraDayChartNew(True)
            Assert.Equal(2, sx.RecordCount)
            chart.AddTick(CUInt((#3/2/2026 9:18:30 AM# - #1/1/1980#).TotalSeconds), 101.5, 4, 102.5, 99)
            Dim sw = Stopwatch.StartNew
            While sx.RecordCount = 2 AndAlso sw.ElapsedMilliseconds < 3000 : Application.DoEvents() : End While
            Assert.Equal(3, sx.RecordCount)
        End Using
    End Sub

    ' The newest record of the buffer is drawn too: the tick at 9:16:10 closes the bar opened at 9:15.
    <Fact>
    Public Sub TSChartDrawsTheBarItsLastTickCloses()
        Using form As New Form, chart As New TSChart.ctlChart
            form.Controls.Add(chart)
            form.Show()
            Dim sx = chart.Controls.Find("StockChartX1", True).OfType(Of AxSTOCKCHARTXLib.AxStockChartX).Single
            chart.ChartType = TSChart.ctlChart.eChartType.IntraDay
            chart.ScripSymbol = "ABC"
            chart.SetDefaultSetting()
            chart.ChartData = Reply(TickBytes(7, #3/2/2026 9:15:00 AM#, 10000, 5), TickBytes(7, #3/2/2026 9:15:30 AM#, 10250, 3),
                                    TickBytes(7, #3/2/2026 9:16:10 AM#, 9900, 8))
            chart.LoadIntraDayChartNew(True)
            Assert.Equal(1, sx.RecordCount)
        End Using
    End Sub

    <Fact>
    Public Sub TSChartKeepsTakingTicksAfterAnIndicatorFromItsMenu()
        Using form As New Form, chart As New TSChart.ctlChart
            form.Controls.Add(chart)
            form.Show()
            Dim sx = chart.Controls.Find("StockChartX1", True).OfType(Of AxSTOCKCHARTXLib.AxStockChartX).Single
            chart.ChartType = TSChart.ctlChart.eChartType.IntraDay
            chart.ScripSymbol = "ABC"
            chart.SetDefaultSetting()
            ' forty ticks half a minute apart: twenty one-minute bars
            chart.ChartData = Reply(Enumerable.Range(0, 40).Select(Function(i) TickBytes(7, #3/2/2026 9:15:00 AM#.AddSeconds(30 * i), CUInt(10000 + 40 * (i Mod 9)), 5)).ToArray)
            chart.LoadIntraDayChartNew(True)
            Dim indicators = CType(chart.ContextMenuStrip.Items.Cast(Of ToolStripItem).Single(Function(m) m.Text = "Indicators"), ToolStripMenuItem)
            indicators.DropDownItems.Cast(Of ToolStripItem).Single(Function(m) m.Text = "Simple Moving Average").PerformClick()
            Application.DoEvents()
            ' live ticks go on once the indicator's dialog is done
            Dim records As Integer = sx.RecordCount
            chart.AddTick(CUInt((#3/2/2026 9:36:30 AM# - #1/1/1980#).TotalSeconds), 101.5, 4, 101.5, 101.5)
            Dim sw = Stopwatch.StartNew
            While sx.RecordCount = records AndAlso sw.ElapsedMilliseconds < 5000 : Application.DoEvents() : End While
            Assert.Equal(records + 1, sx.RecordCount)
        End Using
    End Sub

    ' A live bar on TSChart's grouped tick list keeps its prices' decimals.
    <Fact>
    Public Sub TSChartTickListShowsTheBarsDecimals()
        Using list As New TSChart.TickList
            list.SetData(New List(Of TSChart.Module1.stGroupedData), Nothing, True)
            list.UpdateTick1(100.25, 7, #3/2/2026 9:16:00 AM#, 100.75, 101.5, 99.25)
            Dim row = CType(list.Controls.Find("ListView1", True)(0), ListView).Items(0)
            Assert.Equal({"100.25", "100.75", "101.50", "99.25"}, Enumerable.Range(1, 4).Select(Function(i) row.SubItems(i).Text))
        End Using
    End Sub

    ' TSChart's history of one row a day (close 100 + the row's number), the days given as days before today,
    ' drawn as the host loads it and then over the custom period fromDay to toDay days ago: the records the chart holds.
    Private Shared Function TSChartHistoryRecords(ByVal days As IEnumerable(Of Integer), ByVal fromDay As Integer, ByVal toDay As Integer) As Integer
        Using form As New Form, chart As New TSChart.ctlChart
            form.Controls.Add(chart)
            form.Show()
            chart.NumberDivider = 100
            chart.ScripSymbol = "ABC"
            chart.HistoricalChart = Reply(days.Select(Function(d, i)
                                                          Dim b(39) As Byte
                                                          BitConverter.GetBytes(7UI).CopyTo(b, 0)
                                                          BitConverter.GetBytes(Date.Today.AddDays(-d).ToOADate).CopyTo(b, 8)
                                                          For Each at In {16, 20, 24, 28} : BitConverter.GetBytes(CUInt(10000 + 100 * i)).CopyTo(b, at) : Next
                                                          BitConverter.GetBytes(1000UI).CopyTo(b, 32)
                                                          Return b
                                                      End Function).ToArray)
            chart.LoadHistoricalData()
            chart.LoadChart(True, TSChart.ctlChart.eChartType.Historical)
            TSChart.Module1.FromDate = Date.Today.AddDays(-fromDay)
            TSChart.Module1.ToDate = Date.Today.AddDays(-toDay)
            chart.ChangeDrawPeriodForHistorical(0)
            Return chart.Controls.Find("StockChartX1", True).OfType(Of AxSTOCKCHARTXLib.AxStockChartX).Single.RecordCount
        End Using
    End Function

    ' Thirty days of history to 11 days ago, shown from 35 to 26 days ago: the ten days of the period, none after.
    <Fact>
    Public Sub TSChartCustomPeriodEndsOnItsEndDate()
        Assert.Equal(10, TSChartHistoryRecords(Enumerable.Range(11, 30).Reverse, 35, 26))
    End Sub

    ' The same history without the day 35 days ago (a holiday), shown from that day: from the day after it.
    <Fact>
    Public Sub TSChartPeriodStartingOnADayWithoutTradesStartsOnTheNext()
        Assert.Equal(9, TSChartHistoryRecords(Enumerable.Range(11, 30).Reverse.Where(Function(d) d <> 35), 35, 26))
    End Sub

    ' An intraday candle chart with the day's open (its reference line) shown at 5 Minutes: forty ticks half a
    ' minute apart close bars at 9:20, 9:25 and 9:30, and the open line runs on those bars, adding no records.
    <Fact>
    Public Sub TSChartOpenLineRunsOnTheGroupedBars()
        Using form As New Form, chart As New TSChart.ctlChart
            form.Controls.Add(chart)
            form.Show()
            Dim sx = chart.Controls.Find("StockChartX1", True).OfType(Of AxSTOCKCHARTXLib.AxStockChartX).Single
            chart.ChartType = TSChart.ctlChart.eChartType.IntraDay
            chart.ScripSymbol = "ABC"
            chart.NumberDivider = 100
            chart.SetDefaultSetting()
            chart.ChartDrawType = TSChart.ctlChart.enumChartDrawType.Candle
            chart.Open = 100
            chart.ChartData = Reply(Enumerable.Range(0, 40).Select(Function(i) TickBytes(7, #3/2/2026 9:15:00 AM#.AddSeconds(30 * i), CUInt(10000 + 40 * (i Mod 9)), 5)).ToArray)
            chart.LoadIntraDayChartNew(True)
            ' as the 5 Minute menu item does, without saving the interval as the next charts' setting
            GetType(TSChart.ctlChart).GetMethod("ChangeChartDrawType", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(chart, {300L, TSChart.ctlChart.eChartType.IntraDay})
            Assert.Equal(3, sx.RecordCount)
        End Using
    End Sub

End Class
