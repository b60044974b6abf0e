' Menu handlers for a chart user control that change the draw style, bar interval, volume panel,
' grids and crosshairs, open the tick-list and indicator-list windows, and add indicators, and
' every one of them catches exceptions and raises OnError with the stack trace and message. Three
' grouping routines turn raw data into OHLC bars in the shared DataGr list. GroupDataForIntraDay
' buckets ticks into windows of Interval seconds, GroupDataForHistorical buckets daily rows into
' windows of Interval days inside a chosen date range, and GroupIncrementalData extends or appends
' the last bar for one new tick. Shared state such as m_ChartDrawType, m_InterVal,
' MyChartIntervalForIntraDay and m_NewTickAddedInGroup links the handlers to the grouping routines
' and the tick list.
Imports STOCKCHARTXLib

Partial Public Class ctlChart
    Inherits System.Windows.Forms.UserControl

#Region "Member variables"
#End Region

#Region "Private Sub For Chart"
    Private Sub CandleToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CandleToolStripMenuItem.Click
        Try
            ' The four draw-style handlers differ only in the enum value set here. Each then saves
            ' the general template, reloads the chart with LoadChart(False, ChartType) and
            ' persists the settings, in that order.
            m_ChartDrawType = enumChartDrawType.Candle
            StockChartX1.SaveGeneralTemplate(FileGeneralTemplate)
            LoadChart(False, ChartType)
            SaveChartSetting(FChartSetting)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub LineToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles LineToolStripMenuItem.Click
        Try
            m_ChartDrawType = enumChartDrawType.Line
            StockChartX1.SaveGeneralTemplate(FileGeneralTemplate)
            LoadChart(False, ChartType)
            SaveChartSetting(FChartSetting)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub BarHLCToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BarHLCToolStripMenuItem.Click
        Try
            m_ChartDrawType = enumChartDrawType.HLCBar
            StockChartX1.SaveGeneralTemplate(FileGeneralTemplate)
            LoadChart(False, ChartType)
            SaveChartSetting(FChartSetting)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuOHLC_Click(sender As System.Object, e As System.EventArgs) Handles mnuOHLC.Click
        Try
            m_ChartDrawType = enumChartDrawType.OHLCBar
            StockChartX1.SaveGeneralTemplate(FileGeneralTemplate)
            LoadChart(False, ChartType)
            SaveChartSetting(FChartSetting)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub FullToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles FullToolStripMenuItem.Click
        Try
            ' Intraday and last-three-day charts use an interval of 0, which makes
            ' GroupDataForIntraDay exit early and the tick list show raw ticks. Historical charts
            ' pass -1, the value GroupDataForHistorical reads as "start from the first row".
            If ChartType = eChartType.IntraDay Or ChartType = eChartType.LastThreeDay Then
                m_InterVal = 0
                ChangeChartDrawType(0, eChartType.IntraDay)
            Else
                ChangeDrawPeriodForHistorical(-1)
            End If
            SaveChartSetting(FChartSetting)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub MinuteToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles MinuteToolStripMenuItem.Click
        Try
            ' Intervals are in seconds because GroupDataForIntraDay adds them with
            ' DateInterval.Second, so 60 gives one-minute bars. The tick list gets the new
            ' interval before the chart is regrouped.
            m_InterVal = 60
            frmTickList.pInterVal = m_InterVal
            ChangeChartDrawType(m_InterVal, eChartType.IntraDay)
            SaveChartSetting(FChartSetting)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub MinuteToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles MinuteToolStripMenuItem1.Click
        Try
            ' 120 seconds gives two-minute bars, using the same sequence as the one-minute
            ' handler.
            m_InterVal = 120
            frmTickList.pInterVal = m_InterVal
            ChangeChartDrawType(m_InterVal, eChartType.IntraDay)
            SaveChartSetting(FChartSetting)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub VolumePanelToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles VolumePanelToolStripMenuItem.Click
        Try
            ' Both flags take the menu's checked state, and the branch then reads
            ' m_ShowVolumePanel after the ShowVolumePanel assignment. The volume panel is built by
            ' a different routine for intraday and historical charts.
            VolumePanelRemoved = VolumePanelToolStripMenuItem.Checked
            ShowVolumePanel = VolumePanelToolStripMenuItem.Checked
            If m_ShowVolumePanel = True Then
                If ChartType = eChartType.IntraDay Or ChartType = eChartType.LastThreeDay Then
                    AddVolumePanelForIntraDay()
                ElseIf ChartType = eChartType.Historical Then
                    AddVolumePanelForHistorical()
                End If
            Else
                ' -1 marks that there is no volume panel. The series is removed by the name formed
                ' from the symbol plus ".volume", for example "ABC.volume".
                VolumePanel = -1
                StockChartX1.RemoveSeries(m_ScripSymbol + ".volume")
            End If
            SaveChartSetting(FChartSetting)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub HorizontalGridToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles HorizontalGridToolStripMenuItem.Click
        Try
            ' m_Horizontalgrid mirrors YGrid. Unlike the vertical-grid handler, this handler also
            ' writes the general template, so the horizontal setting is saved with it.
            StockChartX1.YGrid = HorizontalGridToolStripMenuItem.Checked
            If StockChartX1.YGrid = True Then
                m_Horizontalgrid = True
            Else
                m_Horizontalgrid = False
            End If
            StockChartX1.SaveGeneralTemplate(FileGeneralTemplate)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub VerticalGridToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles VerticalGridToolStripMenuItem.Click
        Try
            StockChartX1.XGrid = VerticalGridToolStripMenuItem.Checked
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub CrossHairToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CrossHairToolStripMenuItem.Click
        Try
            ' The crosshairs and the info text are always switched on or off together by this one
            ' menu item.
            StockChartX1.CrossHairs = CrossHairToolStripMenuItem.Checked
            StockChartX1.DisplayInfoText = CrossHairToolStripMenuItem.Checked
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub DeleteIndicatorsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DeleteIndicatorsToolStripMenuItem.Click
        Try
            ' The dialog is filled from ActiveIndicators, the list that AddIndicator appends to,
            ' and is shown modally.
            frmIndList.LoadList(ActiveIndicators)
            frmIndList.ShowDialog()
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub TickListToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles TickListToolStripMenuItem.Click
        Try
            ' One tick-list window is reused across clicks. A new one is created only when none
            ' has been kept yet or the kept one has been closed and disposed.
            If m_ObjTList Is Nothing Then
                frmTickList = New TickList
            Else
                frmTickList = m_ObjTList
                If frmTickList.IsDisposed = True Then
                    frmTickList = New TickList
                End If
            End If
            frmTickList.pInterVal = MyChartIntervalForIntraDay


            If ChartType = eChartType.IntraDay Or ChartType = eChartType.LastThreeDay Then
                ' An interval of 0 means no grouping, so raw ticks (Data) are shown. Otherwise the
                ' grouped bars (DataGr) are shown, with the boolean False only for line charts. A
                ' divider of 100 gives two decimal places and any other value gives four.
                If MyChartIntervalForIntraDay = 0 Then
                    frmTickList.SetData(Me.Data, Me.StockChartX1, IIf(m_NumDivider = 100, "#0.00", "#0.0000"))
                Else
                    If m_ChartDrawType = enumChartDrawType.Line Then
                        frmTickList.SetData(Me.DataGr, Me.StockChartX1, False, IIf(m_NumDivider = 100, "#0.00", "#0.0000"))
                    Else
                        frmTickList.SetData(Me.DataGr, Me.StockChartX1, True, IIf(m_NumDivider = 100, "#0.00", "#0.0000"))
                    End If

                End If
            ElseIf ChartType = eChartType.Historical Then
                frmTickList.SetData(Me.DataGr, Me.StockChartX1, True, IIf(m_NumDivider = 100, "#0.00", "#0.0000"))
            End If

            frmTickList.SchemeCode = ScripCode
            m_ObjTList = frmTickList
            frmTickList.Text = "Tick List " + ScripSymbol
            frmTickList.Focus()
            ' The MDI parent is assigned before Show so that the window opens inside the parent
            ' form.
            frmTickList.MdiParent = m_SetMdiParent
            frmTickList.Show()
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The menu item's Name is passed where an Integer indicator type is expected, so it relies on
    ''' implicit conversion: a name of "5" adds indicator type 5. A non-numeric name throws, and the
    ''' error ends up in OnError. DoEvents lets pending UI messages run after the indicator is
    ''' added.
    ''' </summary>
    Private Sub CmiHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim cmi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            AddIndicator(cmi.Name, cmi.Text)
            Application.DoEvents()
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Buckets ticks into bars of Interval seconds, each opened by the first tick after the
    ''' previous bar closed. A bar closes on the first tick at or after its end time, and that
    ''' tick's price, time and volume belong to the closing bar. Example: Interval 60 with ticks at
    ''' 09:15:00 (100), 09:15:40 (102) and 09:16:05 (101) gives one bar O100 H102 L100 C101 stamped
    ''' 09:16:05, and the next window runs to 09:17:05. An empty list throws on p_TData(0) and is
    ''' reported through OnError.
    ''' </summary>
    Private Sub GroupDataForIntraDay(ByVal p_TData As List(Of stTickData), ByVal Interval As Integer)
        Try
            MyChartIntervalForIntraDay = Interval
            If MyChartIntervalForIntraDay = 0 Then Exit Sub
            Dim objGroupData As Module1.stGroupedData
            Dim StartTime, EndTime As Date
            Dim IsStartOfPeriod As Boolean
            DataGr.Clear()
            IsStartOfPeriod = True
            StockChartX1.RealTimeXLabels = True
            StartTime = Date.Parse(StockChartX1.FromJulianDate(p_TData(0).jDate))
            EndTime = DateAdd(DateInterval.Second, Interval, StartTime)
            For i As Integer = 0 To p_TData.Count - 1
                If IsStartOfPeriod Then
                    objGroupData.Open = p_TData(i).LTP
                    objGroupData.High = p_TData(i).LTP
                    objGroupData.Low = p_TData(i).LTP
                    IsStartOfPeriod = False
                End If
                If objGroupData.High < p_TData(i).LTP Then objGroupData.High = p_TData(i).LTP
                If objGroupData.Low > p_TData(i).LTP Then objGroupData.Low = p_TData(i).LTP
                objGroupData.Volume += p_TData(i).LTV

                ' And binds tighter than Or, so a bar closes when its time is reached, or when the
                ' last tick is seen after 3:30 PM for exchange B or N, or after 4:59 PM for
                ' exchange M. Otherwise ticks after the last closed bar are left out of DataGr.
                If Date.Parse(StockChartX1.FromJulianDate(p_TData(i).jDate)) >= EndTime Or i = p_TData.Count - 1 And TimeOfDay > "03:30:00 PM" And (m_Exch = "B" Or m_Exch = "N") Or (i = p_TData.Count - 1 And TimeOfDay > "04:59:00 PM" And m_Exch = "M") Then
                    objGroupData.Close = p_TData(i).LTP
                    objGroupData.jDate = p_TData(i).jDate
                    DataGr.Add(objGroupData)
                    ' A full rebuild leaves no partly added bar, so the new-bar flag is cleared.
                    ' Only Volume needs an explicit reset, because Open, High and Low are set
                    ' again at the next period start.
                    m_NewTickAddedInGroup = False
                    IsStartOfPeriod = True
                    StartTime = Date.Parse(StockChartX1.FromJulianDate(p_TData(i).jDate))
                    EndTime = DateAdd(DateInterval.Second, Interval, StartTime)
                    objGroupData.Volume = 0
                End If

            Next
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Groups daily rows into bars of Interval days. Although the parameter is named PeriodInDay,
    ''' the values 1 to 60 are subtracted as months from today, -1 keeps the whole series, and any
    ''' other value uses the FromDate and ToDate range. The date pickers are also set to the chosen
    ''' range.
    ''' </summary>
    Private Sub GroupDataForHistorical(ByVal p_TData As List(Of stGroupedData), ByVal Interval As Integer, ByVal PeriodInDay As Long)
        Try
            Dim objGroupData As Module1.stGroupedData
            Dim StartTime, EndTime As Date
            Dim IsStartOfPeriod As Boolean
            Dim FromStartDateindex As Long
            Dim FromEndDateindex As Long = 0
            MyChartIntervalForHistorical = Interval
            If MyChartIntervalForHistorical = 0 Then Exit Sub
            Dim LStartDate As Date
            Dim LEndDate As Date
            DataGr.Clear()
            IsStartOfPeriod = True
            StockChartX1.RealTimeXLabels = False
            StartTime = Date.Parse(StockChartX1.FromJulianDate(p_TData(0).jDate))
            EndTime = DateAdd(DateInterval.Day, Interval, StartTime)
            LEndDate = Date.Today
            Select Case PeriodInDay
                Case -1
                    LStartDate = StartTime
                Case 1
                    LStartDate = DateAdd(DateInterval.Month, -PeriodInDay, Date.Today)
                Case 3
                    LStartDate = DateAdd(DateInterval.Month, -PeriodInDay, Date.Today)
                Case 6
                    LStartDate = DateAdd(DateInterval.Month, -PeriodInDay, Date.Today)
                Case 12
                    LStartDate = DateAdd(DateInterval.Month, -PeriodInDay, Date.Today)
                Case 24
                    LStartDate = DateAdd(DateInterval.Month, -PeriodInDay, Date.Today)
                Case 60
                    LStartDate = DateAdd(DateInterval.Month, -PeriodInDay, Date.Today)
                Case Else
                    LStartDate = FromDate
                    LEndDate = ToDate
            End Select


            ' The range is skipped when PeriodInDay is -1 or there are no more rows than
            ' PeriodInDay. For example, 12 months over 10 rows gives 10 - 13 = -3, so grouping
            ' starts at row 0.
            If PeriodInDay = -1 Or p_TData.Count - (PeriodInDay + 1) <= 0 Then
                FromStartDateindex = 0
            Else
                ' Rows are matched on the calendar date only, so the time of day is ignored. The
                ' range runs from the first row on or after the start date to the last row on or
                ' before the end date.
                FromStartDateindex = p_TData.FindIndex(Function(ByVal p As stGroupedData) DateTime.Parse(StockChartX1.FromJulianDate(p.jDate)).Date >= LStartDate.Date)
                FromEndDateindex = p_TData.FindLastIndex(Function(ByVal p As stGroupedData) DateTime.Parse(StockChartX1.FromJulianDate(p.jDate)).Date <= LEndDate.Date)
            End If
            ' An end index of 0 is treated as "not set" and replaced by the last row.
            If FromEndDateindex = 0 Then FromEndDateindex = p_TData.Count - 1

            ' MinDate only ever moves earlier.
            If MinDate > LStartDate Then
                MinDate = LStartDate
            End If

            ' #12:00:00 AM# is the default Date value, which means MinDate has never been set. The
            ' comparison above cannot lower it from that default, so on this first pass it takes
            ' the first row's date, and the previous start and end dates are recorded.
            If MinDate = #12:00:00 AM# Then
                MinDate = Date.Parse(StockChartX1.FromJulianDate(p_TData(0).jDate))
                PrevStartDate = LStartDate
                PrevEndDate = LEndDate
            End If
            ' The limits are set before Value because a DateTimePicker throws when Value falls
            ' outside MinDate and MaxDate. For example, a custom ToDate later than today ends in
            ' OnError.
            dtFromPeriod.MinDate = MinDate
            dtToPeriod.MinDate = MinDate

            dtFromPeriod.MaxDate = Date.Today
            dtToPeriod.MaxDate = Date.Today

            dtFromPeriod.Value = LStartDate
            dtToPeriod.Value = LEndDate

            ' Bucketing follows the intraday pattern but in days. The first window is measured
            ' from p_TData(0) rather than from the first row in range, and rows after the last
            ' closed bar are not emitted.
            For i As Long = FromStartDateindex To FromEndDateindex
                If IsStartOfPeriod Then
                    objGroupData.Open = p_TData(i).Open
                    objGroupData.High = p_TData(i).High
                    objGroupData.Low = p_TData(i).Low
                    IsStartOfPeriod = False
                End If
                If objGroupData.High < p_TData(i).High Then objGroupData.High = p_TData(i).High
                If objGroupData.Low > p_TData(i).Low Then objGroupData.Low = p_TData(i).Low
                objGroupData.Volume += p_TData(i).Volume

                If Date.Parse(StockChartX1.FromJulianDate(p_TData(i).jDate)) >= EndTime Then
                    objGroupData.Close = p_TData(i).Close
                    objGroupData.jDate = p_TData(i).jDate
                    DataGr.Add(objGroupData)
                    m_NewTickAddedInGroup = False
                    IsStartOfPeriod = True
                    StartTime = Date.Parse(StockChartX1.FromJulianDate(p_TData(i).jDate))
                    EndTime = DateAdd(DateInterval.Day, Interval, StartTime)
                    objGroupData.Volume = 0
                End If
            Next
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Applies one new tick to the last bar. The last bar covers the time after its jDate up to and
    ''' including jDate plus Interval seconds. Example: with a last bar at 10:00:00 and Interval 60,
    ''' ticks at 10:00:30 or 10:01:00 update that bar, a tick at 10:01:01 starts a new bar, and a
    ''' tick at or before 10:00:00 is ignored.
    ''' </summary>
    Private Sub GroupIncrementalData(ByVal p_TData As stTickData, ByVal Interval As Integer)
        Try
            Dim StartTime, EndTime As Date
            Dim jStartTime, jEndTime As Double
            Dim CurrentTime As Date
            Dim objGroupData As stGroupedData
            If MyChartIntervalForIntraDay = 0 Then Exit Sub
            CurrentTime = DateTime.Parse(StockChartX1.FromJulianDate(p_TData.jDate))
            ' With no bars yet there is nothing to extend, so the tick is dropped.
            If DataGr Is Nothing Or DataGr.Count < 1 Then
                Exit Sub
            End If
            Dim Row As Integer
            Row = DataGr.Count - 1
            StartTime = Date.Parse(StockChartX1.FromJulianDate(DataGr(Row).jDate))
            EndTime = DateAdd(DateInterval.Second, Interval, StartTime)
            jStartTime = DataGr(Row).jDate
            jEndTime = StockChartX1.ToJulianDateEx(EndTime.Year, EndTime.Month, EndTime.Day, EndTime.Hour, EndTime.Minute, EndTime.Second, EndTime.Millisecond)
            If p_TData.jDate > jStartTime And p_TData.jDate <= jEndTime Then
                objGroupData = DataGr(Row)
                If objGroupData.High < p_TData.LTP Then objGroupData.High = p_TData.LTP
                If objGroupData.Low > p_TData.LTP Then objGroupData.Low = p_TData.LTP
                objGroupData.Close = p_TData.LTP
                objGroupData.Volume += p_TData.LTV
                ' The updated copy is stored back into the list. m_NewTickAddedInGroup then tells
                ' callers whether the tick changed the last bar or added a new one.
                DataGr.Item(Row) = objGroupData
                m_NewTickAddedInGroup = False
            ElseIf p_TData.jDate > jEndTime Then
                objGroupData.Open = p_TData.LTP
                objGroupData.Close = p_TData.LTP
                objGroupData.High = p_TData.LTP
                objGroupData.Low = p_TData.LTP
                objGroupData.jDate = p_TData.jDate
                objGroupData.Volume = p_TData.LTV
                DataGr.Add(objGroupData)
                m_NewTickAddedInGroup = True
            End If
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The overlay types in the first Case share the main price panel, and every other indicator
    ''' gets a new panel of its own. The definition is recorded in ActiveIndicators, which is
    ''' created on first use, so the delete-indicators dialog can list it.
    ''' </summary>
    Private Sub AddIndicator(ByVal Id As Integer, ByVal indicatorName As String)
        Try
            Dim PaneId As Integer
            Dim iCount As Integer
            Dim sName As String
            Dim oIndDef As IndicatorDefination
            Select Case indicatorName
                Case "Simple Moving Average", "Exponential Moving Average", "Time Series Moving Average", _
                    "Triangular Moving Average", "Variable Moving Average", "VIDYA Moving Average", _
                    "Welles Wilder Smoothing", "Weighted Moving Average", "Parabolic SAR", "Linear Regression Forecast", _
                    "Linear Regression Intercept", "Weighted Close", "Typical Price", "Bollinger Bands", _
                    "Fractal Chaos Bands", "High/Low Bands", "Moving Average Envelope", "Prime Number Bands"
                    PaneId = MainPanel
                Case Else
                    PaneId = StockChartX1.AddChartPanel()
            End Select
            sName = indicatorName
            ' The count is taken before the series is added. When one SMA already exists, the
            ' count returns 1, iCount becomes 2 and the series is named "Simple Moving Average 2".
            ' IndicatorName keeps the base name while InstanceName keeps the numbered one.
            iCount = StockChartX1.GetIndicatorCountByType(Id) + 1
            If iCount > 1 Then
                sName = indicatorName + " " + CStr(iCount)
            End If
            StockChartX1.AddIndicatorSeries(Id, sName, PaneId, True)
            m_LastAddIndicator = sName
            StockChartX1.Update()
            m_IsIndicatorSave = False
            ' PauseDeQueing stays True when the indicator is added successfully. Only the catch
            ' block sets it back to False.
            PauseDeQueing = True
            oIndDef = New IndicatorDefination
            oIndDef.IndicatorId = Id
            oIndDef.IndicatorName = indicatorName
            oIndDef.InstanceName = sName
            If ActiveIndicators Is Nothing Then
                ActiveIndicators = New List(Of IndicatorDefination)
            End If
            ActiveIndicators.Add(oIndDef)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
            PauseDeQueing = False
        End Try
    End Sub

#End Region
End Class
