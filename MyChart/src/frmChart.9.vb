' Handles chart mouse tracking, context-menu commands and the conversion of raw intraday ticks
' into OHLC bars. Mouse movement maps pixel coordinates back to a price and a record index through
' DrawXWidth, DrawYWidth, dDisplayLow and DataStartRec, then reads EODList or IntradayList
' depending on ChartType and Interval. Menu handlers change shared form state (ChartStyle,
' Interval, grid and volume flags), persist it with SaveGlobalChartSetting, rebuild EODList
' through ProcessIntradayData where bars are needed, and then call frmChart_Resize again.
' ProcessIntradayData has to run after IntradayList is filled and before any bar interval is used,
' because the hover readout and the tick listing read EODList whenever Interval is above zero.
Imports TASDK

Partial Public Class frmChart
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the price under the cursor and the data record beneath it. The inner Catch swallows
    ''' lookup failures, so a move outside the data changes lValue but leaves the other labels as
    ''' they were.
    ''' </summary>
    Private Sub picChart_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picChart.MouseMove
        Dim RateStr As String = ""
        Try

            ' Inverts the vertical mapping: pixels up from the bottom, divided by 10 and by the
            ' pixels-per-unit scale, plus the lowest displayed value. Example: Height 400, Y 100,
            ' DrawYWidth 2 and dDisplayLow 100 give 300 / 10 / 2 + 100 = 115.00.
            lValue.Text = Format((picChart.Height - e.Y) / 10 / DrawYWidth + dDisplayLow, "0.00")
            RateStr = lValue.Text

            Dim RecNum As Long
            Dim DetailsStr As String = ""
            Dim DetailsStr2 As String
            Try

                If ChartType = 0 Then
                    ' The / operator divides in floating point, and assigning the result to a Long
                    ' rounds it to the nearest whole number. X 57 with DrawXWidth 10 gives 5.7 - 1
                    ' = 4.7, stored as 5, which is then offset by DataStartRec, the first record
                    ' on screen.
                    RecNum = (e.X / DrawXWidth) - 1
                    RecNum = RecNum + DataStartRec
                    ' Only the upper end is checked. A negative index throws, and the inner Catch
                    ' ignores it.
                    If EODList.GetUpperBound(0) < RecNum Then
                       GoTo Exit_Method
                    End If

                    DetailsStr = EODList(RecNum).mDate
                    DetailsStr &= "  O" & Format(EODList(RecNum).Open, "0.00")
                    DetailsStr &= "  H" & Format(EODList(RecNum).High, "0.00")
                    DetailsStr &= "  L" & Format(EODList(RecNum).Low, "0.00")
                    DetailsStr &= "  C" & Format(EODList(RecNum).Close, "0.00")
                    DetailsStr &= "  V" & EODList(RecNum).Volume


                    ' DetailsStr2 is the shorter two-line text used for the floating lblTickInfo
                    ' label.
                    DetailsStr2 = "  V:" + CStr(EODList(RecNum).Volume) + vbCrLf
                    DetailsStr2 &= "H:" + Format(EODList(RecNum).High, "0.00")
                    DetailsStr2 &= " L:" + Format(EODList(RecNum).Low, "0.00")
                Else


                    ' Interval 0 means raw ticks read straight from IntradayList. Any other value
                    ' means bars that ProcessIntradayData has already built into EODList.
                    If Interval = 0 Then

                        ' Guards the division below. Leaving here skips both label updates.
                        If DrawXWidth = 0 Then Exit Sub
                        RecNum = (e.X / DrawXWidth) - 1
                        RecNum = RecNum + DataStartRec

                        If IntradayList.GetUpperBound(0) < RecNum Then
                            GoTo Exit_Method
                        End If
                        DetailsStr = IntradayList(RecNum).mDateTime
                        ' For intraday charts the rate shown becomes the tick's last traded price
                        ' instead of the price under the cursor.
                        RateStr = Format(IntradayList(RecNum).LTP, "0.00")
                        ' Open and close come from m_OpenRate and mPClose, form-level values not
                        ' tied to the hovered record, so O and C stay the same as the cursor
                        ' moves.
                        DetailsStr &= "  O" & Format(m_OpenRate, "0.00")
                        DetailsStr &= "  H" & Format(IntradayList(RecNum).High, "0.00")
                        DetailsStr &= "  L" & Format(IntradayList(RecNum).Low, "0.00")
                        DetailsStr &= "  C" & Format(mPClose, "0.00")
                        DetailsStr &= "  V" & CStr(IntradayList(RecNum).LTV)


                        DetailsStr2 = "  V:" + CStr(IntradayList(RecNum).LTV) + vbCrLf
                        DetailsStr2 &= "H:" + Format(IntradayList(RecNum).High, "0.00")
                        DetailsStr2 &= "  L:" + Format(IntradayList(RecNum).Low, "0.00")


                    Else

                        If DrawXWidth = 0 Then GoTo Exit_Method
                        RecNum = (e.X / DrawXWidth) - 1
                        RecNum = RecNum + DataStartRec
                        If EODList.GetUpperBound(0) < RecNum Then GoTo Exit_Method

                        DetailsStr = EODList(RecNum).mDate
                        ' For bars, the rate shown is the bar's close.
                        RateStr = Format(EODList(RecNum).Close, "0.00")
                        DetailsStr &= "  O" & Format(m_OpenRate, "0.00")
                        DetailsStr &= "  H" & Format(EODList(RecNum).High, "0.00")
                        DetailsStr &= "  L" & Format(EODList(RecNum).Low, "0.00")
                        DetailsStr &= "  C" & Format(mPClose, "0.00")
                        DetailsStr &= "  V" & CStr(EODList(RecNum).Volume)

                        DetailsStr2 = "  V:" + CStr(EODList(RecNum).Volume) + vbCrLf
                        DetailsStr2 &= "H:" + Format(EODList(RecNum).High, "0.00")
                        DetailsStr2 &= "  L:" + Format(EODList(RecNum).Low, "0.00")

                    End If
                End If

                Label2.Text = DetailsStr & Space(7) & RateStr


                ' The floating label follows the cursor only while the left button is held and the
                ' label is already visible. And evaluates both sides here.
                If (e.Button = Windows.Forms.MouseButtons.Left) And lblTickInfo.Visible = True Then
                    lblTickInfo.Left = e.X
                    lblTickInfo.Top = e.Y
                    lblTickInfo.Text = "R:" & RateStr & DetailsStr2
                End If

            Catch ex1 As Exception

            End Try
' Lookups that run past the data jump here. Label2 keeps its old text, while lValue already holds
' the new price.
Exit_Method:

        Catch ex As Exception
            ErrorLog(Me.Name, "picChart_MouseMove", ex.ToString())
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds EODList from IntradayList for the given interval in minutes: 1 and above produce
    ''' OHLC bars, and 0 copies each tick one-to-one. The parameter shadows the form's Interval, so
    ''' callers may set Interval before or after the call. UpdateChart stays False during the
    ''' rebuild and becomes True only when the outer Try completes.
    ''' </summary>
    Private Function ProcessIntradayData(ByVal Interval As Integer)
        UpdateChart = False
        Dim EODListRec As Integer = 0
        Dim cnt As Integer = 0
        Dim tmpmin As Integer = -1
        Dim icnt As Integer = 1

        Try
            If Interval = 1 Then 'Intraday
                EODListRec = -1
                ReDim EODList(0)
                ' The loop stops one before UBound(IntradayList), so the element at the upper
                ' bound is not read. The tick listing uses the same range.
                For cnt = 0 To UBound(IntradayList) - 1
                    ' A bar starts whenever a tick's Minute differs from the previous tick's.
                    ' Because tmpmin starts at -1, the first tick always opens bar 0. Example:
                    ' ticks at 9:15:05, 9:15:40 and 9:16:02 give two bars, and the first bar takes
                    ' its open and close from the first two ticks. Only the minute field is
                    ' compared, not the hour.
                    If tmpmin <> CDate(IntradayList(cnt).mDateTime).Minute Then
                        tmpmin = CDate(IntradayList(cnt).mDateTime).Minute
                        EODListRec = EODListRec + 1
                        ' ReDim Preserve grows the array by one slot per bar and keeps the bars
                        ' already built.
                        ReDim Preserve EODList(EODListRec)
                        EODList(EODListRec).mDate = IntradayList(cnt).mDateTime
                        EODList(EODListRec).Open = IntradayList(cnt).LTP
                        EODList(EODListRec).High = IntradayList(cnt).LTP
                        EODList(EODListRec).Low = IntradayList(cnt).LTP
                        EODList(EODListRec).Close = IntradayList(cnt).LTP
                        EODList(EODListRec).Volume = IntradayList(cnt).LTV
                    Else
                        ' Later ticks in the same minute move the close, add to the volume and
                        ' widen the high and low.
                        EODList(EODListRec).Close = IntradayList(cnt).LTP
                        EODList(EODListRec).Volume = EODList(EODListRec).Volume + IntradayList(cnt).LTV

                        If IntradayList(cnt).LTP > EODList(EODListRec).High Then
                            EODList(EODListRec).High = IntradayList(cnt).LTP
                        End If

                        If IntradayList(cnt).LTP < EODList(EODListRec).Low Then
                            EODList(EODListRec).Low = IntradayList(cnt).LTP
                        End If
                    End If
                Next
            Else
                ' In this branch icnt counts the distinct minutes already folded into the current
                ' bar. EODListRec stays 0 until the first bar is complete, so bar 0 is filled in
                ' place.
                icnt = 0
                ReDim EODList(0)
                ' Errors inside this block are caught without logging. UpdateChart is still set
                ' True, with whatever EODList holds at that point.
                Try
                    ' For ticks the array is sized to UBound - 1, one slot for each tick the loop
                    ' reads.
                    If Interval = 0 Then ReDim EODList(UBound(IntradayList) - 1 - 1 + 1)

                    For cnt = 0 To UBound(IntradayList) - 1
                        If Interval > 0 Then
                            ' Bar 0 takes its open, low and date from the first tick. Its High is
                            ' set only by the comparisons below.
                            If cnt = 0 Then
                                EODList(EODListRec).Low = IntradayList(cnt).LTP
                                EODList(EODListRec).Open = IntradayList(cnt).LTP
                                EODList(EODListRec).mDate = IntradayList(cnt).mDateTime
                            End If
                            If tmpmin <> CDate(IntradayList(cnt).mDateTime).Minute Then
                                tmpmin = CDate(IntradayList(cnt).mDateTime).Minute
                                ' A bar opens on the first minute change after Interval minutes
                                ' have been counted. Example with Interval 3: minutes 15, 16 and
                                ' 17 raise icnt to 1, 2 and 3 inside bar 0. Minute 18 finds icnt 3
                                ' >= 3, starts bar 1 and resets icnt to 1.
                                If icnt >= Interval Then

                                    EODListRec = EODListRec + 1
                                    ReDim Preserve EODList(EODListRec)
                                    EODList(EODListRec).mDate = IntradayList(cnt).mDateTime
                                    EODList(EODListRec).Open = IntradayList(cnt).LTP
                                    EODList(EODListRec).High = IntradayList(cnt).LTP
                                    EODList(EODListRec).Low = IntradayList(cnt).LTP
                                    EODList(EODListRec).Close = IntradayList(cnt).LTP
                                    EODList(EODListRec).Volume = IntradayList(cnt).LTV
                                    icnt = 1
                                Else
                                    ' Fewer than Interval minutes so far, so the new minute is
                                    ' folded into the current bar.
                                    icnt = icnt + 1
                                    EODList(EODListRec).Close = IntradayList(cnt).LTP
                                    EODList(EODListRec).Volume = EODList(EODListRec).Volume + IntradayList(cnt).LTV

                                    If IntradayList(cnt).LTP > EODList(EODListRec).High Then
                                        EODList(EODListRec).High = IntradayList(cnt).LTP
                                    End If

                                    If IntradayList(cnt).LTP < EODList(EODListRec).Low Then
                                        EODList(EODListRec).Low = IntradayList(cnt).LTP
                                    End If
                                End If
                            Else
                                ' Same minute as the previous tick, so the current bar is
                                ' extended.
                                EODList(EODListRec).Close = IntradayList(cnt).LTP
                                EODList(EODListRec).Volume = EODList(EODListRec).Volume + IntradayList(cnt).LTV

                                If IntradayList(cnt).LTP > EODList(EODListRec).High Then
                                    EODList(EODListRec).High = IntradayList(cnt).LTP
                                End If

                                If IntradayList(cnt).LTP < EODList(EODListRec).Low Then
                                    EODList(EODListRec).Low = IntradayList(cnt).LTP
                                End If

                            End If


                        Else


                            ' Tick mode keeps each tick's own High and Low but uses LTP for both
                            ' the open and the close.
                            EODList(cnt).mDate = IntradayList(cnt).mDateTime
                            EODList(cnt).Open = IntradayList(cnt).LTP
                            EODList(cnt).High = IntradayList(cnt).High
                            EODList(cnt).Low = IntradayList(cnt).Low
                            EODList(cnt).Close = IntradayList(cnt).LTP
                            EODList(cnt).Volume = IntradayList(cnt).LTV

                        End If
                    Next
                Catch ex12 As Exception
                End Try
            End If
            UpdateChart = True

        Catch ex As Exception
            ErrorLog(Me.Name, "ProcessIntradayData", ex.ToString)
        End Try
    End Function


    Private Sub ShowVolumeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowVolumeToolStripMenuItem.Click
        Try
            ' Visibility is set from the Checked state before Checked is flipped, so the two stay
            ' in step.
            If ShowVolumeToolStripMenuItem.Checked = False Then
                picVolume.Visible = True
            Else
                picVolume.Visible = False
            End If
            ShowVolumeToolStripMenuItem.Checked = Not (ShowVolumeToolStripMenuItem.Checked)
            ' The setting is persisted first, then the resize handler runs again so the chart is
            ' laid out with the new setting. The other style and grid handlers follow the same
            ' pattern.
            SaveGlobalChartSetting()
            frmChart_Resize(sender, e)
        Catch ex As Exception
            ErrorLog(Me.Name, "ShowVolumeToolStripMenuItem_Click", ex.ToString())
        End Try
    End Sub


    Private Sub BarOHLCToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BarOHLCToolStripMenuItem.Click
        Try
            ChartStyle = 1
            ' Bar styles need OHLC bars, so an intraday chart in tick mode is first converted to
            ' 1-minute bars. ProcessIntradayData takes the interval as its argument, so it makes
            ' no difference that Interval is set after the call here and before it in the
            ' candlestick handler.
            If (ChartType = 1 Or ChartType = 2) And Interval = 0 Then
                ProcessIntradayData(1)
                Interval = 1
            End If

            SaveGlobalChartSetting()
            BarOHLCToolStripMenuItem.Checked = True
            CandlestickToolStripMenuItem.Checked = False
            LineToolStripMenuItem.Checked = False
            frmChart_Resize(sender, e)

        Catch ex As Exception
            ErrorLog(Me.Name, "BarOHLCToolStripMenuItem_Click", ex.ToString())
        End Try
    End Sub

    Private Sub LineToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LineToolStripMenuItem.Click
        Try
            ' Switching from a bar style while showing 1-minute intraday bars falls back to tick
            ' mode. EODList is not rebuilt, because with Interval 0 the hover readout and the
            ' listing read IntradayList.
            If ChartStyle <> 0 And Interval = 1 And (ChartType = 1 Or ChartType = 2) Then Interval = 0
            ChartStyle = 0
            SaveGlobalChartSetting()
            frmChart_Resize(sender, e)
            LineToolStripMenuItem.Checked = True
            CandlestickToolStripMenuItem.Checked = False
            BarOHLCToolStripMenuItem.Checked = False
        Catch ex As Exception
            ErrorLog(Me.Name, "LineToolStripMenuItem_Click", ex.ToString())
        End Try
    End Sub

    Private Sub CandlestickToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CandlestickToolStripMenuItem.Click
        Try
            ChartStyle = 2
            If (ChartType = 1 Or ChartType = 2) And Interval = 0 Then
                Interval = 1
                ProcessIntradayData(1)
            End If
            SaveGlobalChartSetting()
            CandlestickToolStripMenuItem.Checked = True
            LineToolStripMenuItem.Checked = False
            BarOHLCToolStripMenuItem.Checked = False
            frmChart_Resize(sender, e)

        Catch ex As Exception
            ErrorLog(Me.Name, "CandlestickToolStripMenuItem_Click", ex.ToString())
        End Try
    End Sub

    Private Sub ShowHGridToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowHGridToolStripMenuItem.Click
        Try
            ' As with volume, the flag is derived from the Checked state before Checked is
            ' flipped.
            If ShowHGridToolStripMenuItem.Checked = False Then ShowHGrid = True Else ShowHGrid = False
            SaveGlobalChartSetting()
            frmChart_Resize(sender, e)
            ShowHGridToolStripMenuItem.Checked = Not (ShowHGridToolStripMenuItem.Checked)
        Catch ex As Exception
            ErrorLog(Me.Name, "ShowHGridToolStripMenuItem_Click", ex.ToString())
        End Try

    End Sub

    Private Sub ShowVGridToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowVGridToolStripMenuItem.Click
        Try
            If ShowVGridToolStripMenuItem.Checked = False Then ShowVGrid = True Else ShowVGrid = False
            SaveGlobalChartSetting()
            frmChart_Resize(sender, e)
            ShowVGridToolStripMenuItem.Checked = Not (ShowVGridToolStripMenuItem.Checked)
        Catch ex As Exception
            ErrorLog(Me.Name, "ShowVGridToolStripMenuItem_Click", ex.ToString())
        End Try
    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

        Try
            ' ChartType 0 is end-of-day data. For it, the intraday interval items and the setting
            ' save and apply items are hidden, and the period items are shown.
            If ChartType = 0 Then
                TickToolStripMenuItem.Visible = False
                MinuteToolStripMenuItem.Visible = False
                MinuteToolStripMenuItem1.Visible = False
                MinuteToolStripMenuItem2.Visible = False
                MinuteToolStripMenuItem3.Visible = False
                MinuteToolStripMenuItem4.Visible = False
                MinuteToolStripMenuItem5.Visible = False
                MinuteToolStripMenuItem6.Visible = False
                MinuteToolStripMenuItem7.Visible = False
                MoreToolStripMenuItem.Visible = False
                mnuSaveSetting.Visible = False
                mnuApplySetting.Visible = False
                ToolStripMenuItem4.Visible = False
                mnuDateCriteria.Visible = True
                mnuDailyPeriods.Visible = True
                mnuWeeklyPeriods.Visible = True
                mnuMonthly.Visible = True
                mnuQuarterlyPerioda.Visible = True
                mnuHalfYearlyperiods.Visible = True

            Else
                ' The intraday branch sets only these items. The tick and minute items keep their
                ' current Visible state.
                mnuDateCriteria.Visible = False
                ToolStripMenuItem4.Visible = True
                mnuWeeklyPeriods.Visible = False
                mnuDailyPeriods.Visible = False
                mnuMonthly.Visible = False
                mnuQuarterlyPerioda.Visible = False
                mnuHalfYearlyperiods.Visible = False

            End If

            ' ToolStripMenuItem6 is enabled only when Trendlines exists and its upper bound is
            ' above 0, which means at least two entries. Any error leaves it disabled.
            ToolStripMenuItem6.Enabled = False
            Try
                If Not Trendlines Is Nothing Then
                    If UBound(Trendlines) > 0 Then ToolStripMenuItem6.Enabled = True
                End If
            Catch ex2 As Exception

            End Try

        Catch ex As Exception
            ErrorLog(Me.Name, "ContextMenuStrip1_Opening", ex.ToString())
        End Try

    End Sub


    ''' <summary>
    ''' Interval 1 selects 1-minute bars, and the sibling handlers below use 2, 3, 5, 10, 15, 30 and
    ''' 60. Each one saves the setting, rebuilds EODList for the new interval and then runs the
    ''' resize handler.
    ''' </summary>
    Private Sub MinuteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MinuteToolStripMenuItem.Click
        Try
            Interval = 1
            SaveGlobalChartSetting()
            ProcessIntradayData(Interval)

            frmChart_Resize(sender, e)
        Catch ex As Exception
            ErrorLog(Me.Name, "MinuteToolStripMenuItem_Click", ex.ToString())
        End Try
    End Sub

    Private Sub TickToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TickToolStripMenuItem.Click
        Try
            Interval = 0
            ' Interval is set to 0 before the line handler is called. That makes the line
            ' handler's Interval = 1 test fail, so it only switches to line style, which suits raw
            ' tick data.
            LineToolStripMenuItem_Click(sender, e)

        Catch ex As Exception
            ErrorLog(Me.Name, "TickToolStripMenuItem_Click", ex.ToString())
        End Try
    End Sub

    Private Sub ShowTicklistingToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowTicklistingToolStripMenuItem.Click
        Try
            ' The font is disposed after ShowDialog returns, once the modal list window has
            ' closed.
            Dim HeadingFont As Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            ' Clear removes both columns and items, so each opening rebuilds the columns and the
            ' header row.
            frmTick.ListView1.Clear()

            If ChartType = 1 Or ChartType = 2 Then
                ' Both intraday chart types are passed to frmTick as ChartType 1.
                frmTick.Token = CInt(ScripToken)
                frmTick.Symbol = Symbol
                frmTick.ChartType = 1

                frmTick.ListView1.Columns.Add("Date", 150, HorizontalAlignment.Left)
                frmTick.ListView1.Columns.Add("LastRate", 84, HorizontalAlignment.Right)
                frmTick.ListView1.Columns.Add("LastQty", 83, HorizontalAlignment.Right)
                ' Row 0 is a coloured, bold header row that repeats the column names.
                frmTick.ListView1.Items.Add("Date")
                frmTick.ListView1.Items(0).SubItems.Add("Rate")
                frmTick.ListView1.Items(0).SubItems.Add("Qty")
                frmTick.ListView1.Items(0).BackColor = clrDARKRED
                frmTick.ListView1.Items(0).Font = HeadingFont

                Dim cnt As Long
                ' With bars, the listing shows each bar's close and volume from EODList. In tick
                ' mode it shows the raw ticks.
                If Interval > 0 Then 'Intraday
                    For cnt = 0 To EODList.GetUpperBound(0)
                        ' Each record is inserted at index 1, just below the header, so the last
                        ' record ends up on top. Records 0, 1 and 2 appear as header, 2, 1, 0.
                        frmTick.ListView1.Items.Insert(1, EODList(cnt).mDate)
                        frmTick.ListView1.Items(1).SubItems.Add(Format(EODList(cnt).Close, "0.00"))
                        frmTick.ListView1.Items(1).SubItems.Add(EODList(cnt).Volume)
                    Next cnt
                Else
                    ' Uses the same range as ProcessIntradayData, stopping one before the upper
                    ' bound.
                    For cnt = 0 To IntradayList.GetUpperBound(0) - 1
                        frmTick.ListView1.Items.Insert(1, IntradayList(cnt).mDateTime)
                        frmTick.ListView1.Items(1).SubItems.Add(Format(IntradayList(cnt).LTP, "0.00"))
                        frmTick.ListView1.Items(1).SubItems.Add(CStr(IntradayList(cnt).LTV))
                    Next cnt
                End If
            ElseIf ChartType = 0 Then 'EOD
                Dim cnt As Integer
                frmTick.ChartType = 0
                frmTick.ListView1.Columns.Add("Date", 150, HorizontalAlignment.Left)
                frmTick.ListView1.Columns.Add("Open", 84, HorizontalAlignment.Right)
                frmTick.ListView1.Columns.Add("High", 83, HorizontalAlignment.Right)
                frmTick.ListView1.Columns.Add("Low", 80, HorizontalAlignment.Right)
                frmTick.ListView1.Columns.Add("Close", 80, HorizontalAlignment.Right)
                frmTick.ListView1.Columns.Add("Volume", 80, HorizontalAlignment.Right)
                frmTick.ListView1.Items.Add("Date")
                frmTick.ListView1.Items(0).SubItems.Add("Open")
                frmTick.ListView1.Items(0).SubItems.Add("High")
                frmTick.ListView1.Items(0).SubItems.Add("Low")
                frmTick.ListView1.Items(0).SubItems.Add("Close")
                frmTick.ListView1.Items(0).SubItems.Add("Volume")
                frmTick.ListView1.Items(0).BackColor = clrDARKRED
                frmTick.ListView1.Items(0).Font = HeadingFont

                ' End-of-day rows fill all six columns. Prices use two decimals and volume none.
                For cnt = 0 To EODList.GetUpperBound(0)
                    frmTick.ListView1.Items.Insert(1, EODList(cnt).mDate)
                    frmTick.ListView1.Items(1).SubItems.Add(Format(EODList(cnt).Open, "0.00"))
                    frmTick.ListView1.Items(1).SubItems.Add(Format(EODList(cnt).High, "0.00"))
                    frmTick.ListView1.Items(1).SubItems.Add(Format(EODList(cnt).Low, "0.00"))
                    frmTick.ListView1.Items(1).SubItems.Add(Format(EODList(cnt).Close, "0.00"))
                    frmTick.ListView1.Items(1).SubItems.Add(Format(EODList(cnt).Volume, "0"))
                Next

            End If

            ' The call blocks until frmTick is closed.
            frmTick.ShowDialog()
            HeadingFont.Dispose()

        Catch ex As Exception
            ErrorLog(Me.Name, "ShowTicklistingToolStripMenuItem_Click", ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Two-minute bars. With Interval 2, each bar spans two minute changes before the next bar
    ''' opens.
    ''' </summary>
    Private Sub MinuteToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MinuteToolStripMenuItem1.Click
        Try
            Interval = 2
            SaveGlobalChartSetting()
            ProcessIntradayData(Interval)
            frmChart_Resize(sender, e)
        Catch ex As Exception
            ErrorLog(Me.Name, "MinuteToolStripMenuItem1_Click", ex.ToString())
        End Try
    End Sub

    Private Sub MinuteToolStripMenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MinuteToolStripMenuItem2.Click
        Try
            Interval = 3
            SaveGlobalChartSetting()
            ProcessIntradayData(Interval)
            frmChart_Resize(sender, e)
        Catch ex As Exception
            ErrorLog(Me.Name, "MinuteToolStripMenuItem2_Click", ex.ToString())
        End Try
    End Sub

    Private Sub MinuteToolStripMenuItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MinuteToolStripMenuItem3.Click
        Try
            Interval = 5
            SaveGlobalChartSetting()
            ProcessIntradayData(Interval)
            frmChart_Resize(sender, e)
        Catch ex As Exception
            ErrorLog(Me.Name, "MinuteToolStripMenuItem3_Click", ex.ToString())
        End Try
    End Sub

    Private Sub MinuteToolStripMenuItem4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MinuteToolStripMenuItem4.Click
        Try
            Interval = 10
            SaveGlobalChartSetting()
            ProcessIntradayData(Interval)
            frmChart_Resize(sender, e)
        Catch ex As Exception
            ErrorLog(Me.Name, "MinuteToolStripMenuItem4_Click", ex.ToString())
        End Try
    End Sub

    Private Sub MinuteToolStripMenuItem5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MinuteToolStripMenuItem5.Click
        Try
            Interval = 15
            SaveGlobalChartSetting()
            ProcessIntradayData(Interval)
            frmChart_Resize(sender, e)
        Catch ex As Exception
            ErrorLog(Me.Name, "MinuteToolStripMenuItem5_Click", ex.ToString())
        End Try
    End Sub

    Private Sub MinuteToolStripMenuItem6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MinuteToolStripMenuItem6.Click
        Try
            Interval = 30
            SaveGlobalChartSetting()
            ProcessIntradayData(Interval)
            frmChart_Resize(sender, e)
        Catch ex As Exception
            ErrorLog(Me.Name, "MinuteToolStripMenuItem6_Click", ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Sixty-minute bars: each bar absorbs sixty changes of the Minute value, counted the same way
    ''' as for the shorter intervals.
    ''' </summary>
    Private Sub MinuteToolStripMenuItem7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MinuteToolStripMenuItem7.Click
        Try
            Interval = 60
            SaveGlobalChartSetting()
            ProcessIntradayData(Interval)
            frmChart_Resize(sender, e)
        Catch ex As Exception
            ErrorLog(Me.Name, "MinuteToolStripMenuItem7_Click", ex.ToString())
        End Try
    End Sub

End Class
