' Menu, keyboard and mouse handlers for the chart form. They edit the trend line list, toggle line
' display, export the chart as a JPEG, change or remove studies, and save or load chart settings.
' They also rebuild EODList from FinalEODList for a date range or for daily, weekly, monthly,
' quarterly or half-yearly periods. The rebuild handlers reset and recompute the shared Low, High
' and HighVol bounds, then call DrawChartEOD. Every loop over FinalEODList stops one short of its
' upper bound, and each rebuilt EODList ends with one extra default slot, so the last slot of both
' arrays is never a data row.
Imports System.Drawing.Drawing2D

Partial Public Class frmChart
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Trendlines is read from index 1, so slot 0 is never listed. Each line becomes one
    ''' pre-checked ListView row such as "(2)101.50-104.25". The two numbers are prices looked up by
    ''' using X1Price and X2Price as indexes into the active price list. If the dialog reports
    ''' Selected = 1, only the rows still checked are kept.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Try
            Dim trdl As New TrendLines
            Dim ctr, cnt As Integer
            Dim tmpTrendLine() As sTrendLines

            trdl.MyType = MyChart.TrendLines.CWindowType.TradeLine

            For ctr = 1 To UBound(Trendlines)
                ' Intraday last-traded prices label the rows only for an OHLC interval drawn as
                ' candles or bars; every other case uses end-of-day closes.
                If Interval = DailyInterval.OHLC And (ChartType = ChartTypes.Candle Or ChartType = ChartTypes.Bar) Then
                    trdl.ListView1.Items.Add("(" & ctr & ")" & Format(IntradayList(Trendlines(ctr).X1Price).LTP, "0.00") & "-" & Format(IntradayList(Trendlines(ctr).X2Price).LTP, "0.00")).Checked = True
                Else
                    trdl.ListView1.Items.Add("(" & ctr & ")" & Format(EODList(Trendlines(ctr).X1Price).Close, "0.00") & "-" & Format(EODList(Trendlines(ctr).X2Price).Close, "0.00")).Checked = True
                End If
            Next

            trdl.ShowDialog()
            cnt = 0
            If trdl.Selected = 1 Then
                For ctr = 1 To UBound(Trendlines)
                    ' ListView rows were added in the same order as Trendlines, so row ctr - 1
                    ' belongs to trend line ctr.
                    If trdl.ListView1.Items(ctr - 1).Checked = True Then
                        cnt = cnt + 1
                        ' The array grows by one slot per kept line, starting at index 1, which
                        ' keeps slot 0 unused as in Trendlines. If no row is checked, tmpTrendLine
                        ' is never dimensioned and Trendlines becomes Nothing.
                        ReDim Preserve tmpTrendLine(cnt)
                        tmpTrendLine(cnt).X1Price = Trendlines(ctr).X1Price
                        tmpTrendLine(cnt).X2Price = Trendlines(ctr).X2Price
                    End If
                Next
                Trendlines = tmpTrendLine
                frmChart_Resize(sender, e)
            End If
            trdl.Dispose()
        Catch ex As Exception
            ErrorLog(Me.Name, "ToolStripMenuItem6_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' ShowLines is set to the opposite of the current check state before the check is flipped, so
    ''' both end up agreeing. The setting is then persisted and the chart redrawn.
    ''' </summary>
    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        Try
            If ToolStripMenuItem9.Checked = False Then
                ShowLines = True
            Else
                ShowLines = False
            End If
            ToolStripMenuItem9.Checked = Not ToolStripMenuItem9.Checked
            SaveGlobalChartSetting()
            frmChart_Resize(sender, e)
        Catch ex As Exception
            ErrorLog(Me.Name, "ToolStripMenuItem9_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one bitmap as wide as the price chart by stacking the pictures top to bottom: price
    ''' chart, then the study panel when ShowStudy is set, then the time axis. For example, a
    ''' 400-pixel chart, a 120-pixel study and a 30-pixel time axis give a 550-pixel image, with the
    ''' study at y = 400 and the time axis at y = 520.
    ''' </summary>
    Private Sub mnuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSave.Click
        Try
            Save.Filter = "JPEG Files|*.jpg"
            ' Clearing the name first means a cancelled dialog leaves it empty, which skips the
            ' export below.
            Save.FileName = ""
            Save.ShowDialog()
            If Save.FileName <> "" Then
                Dim gr As Graphics
                Dim grImg As Bitmap


                picTMP.Width = picChart.Image.Width

                If ShowStudy = True Then
                    picTMP.Height = picChart.Image.Height + picTime.Image.Height + picStudy.Image.Height
                Else
                    picTMP.Height = picChart.Image.Height + picTime.Image.Height
                End If

                grImg = New Bitmap(picTMP.Width, picTMP.Height)

                gr = Graphics.FromImage(grImg)
                gr.CompositingQuality = CompositingQuality.HighQuality
                gr.PixelOffsetMode = PixelOffsetMode.HighQuality

                picTMP.BackColor = picChart.BackColor

                gr.DrawImage(picChart.Image, 0, 0)

                If ShowStudy = True Then
                    gr.DrawImage(picStudy.Image, 0, picChart.Image.Height)
                    gr.DrawImage(picTime.Image, 0, picChart.Image.Height + picStudy.Image.Height)
                Else
                    gr.DrawImage(picTime.Image, 0, picChart.Image.Height)
                End If

                gr.Dispose()
                ' The previous composite held by picTMP is disposed before the new bitmap replaces
                ' it.
                If picTMP.Image IsNot Nothing Then picTMP.Image.Dispose()
                picTMP.Image = grImg

                picTMP.Image.Save(Save.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)
                MsgBox("Image " + Save.FileName + " saved.", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            ' Unlike the other handlers, failures here are shown to the user instead of being
            ' written to ErrorLog.
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub frmChart_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.Escape Then
                Me.Close()
            End If
        Catch ex As Exception
            ErrorLog(Me.Name, "frmChart_KeyDown", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' CurrentChart holds "Modify" while the study dialog is open and is set back to empty
    ''' afterwards. The chart is redrawn only when the dialog returns OK.
    ''' </summary>
    Private Sub tsmModifyStudy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmModifyStudy.Click
        Try
            CurrentChart = "Modify"
            Dim objStu As New frmMA
            objStu.StudyName = StudyName
            objStu.StudyValue = MyStudyVal
            objStu.DisplayStudy = m_DisplayStudy
            If objStu.ShowDialog() = Windows.Forms.DialogResult.OK Then
                frmChart_Resize(sender, e)
            End If
            CurrentChart = ""
        Catch ex As Exception
            ErrorLog(Me.Name, "tsmModifyStudy_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the same study dialog with CurrentChart set to "Delete". After OK, the study panel is
    ''' shown only if some remaining study name is neither "MA" nor "BAND". For example,
    ''' {"MA","RSI"} shows it, while {"MA","BAND"} or an empty list hides it.
    ''' </summary>
    Private Sub tsmRemoveStudy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmRemoveStudy.Click
        Try
            CurrentChart = "Delete"
            Dim objStu As New frmMA
            Dim ctr As Integer
            Dim flg As Boolean = False
            objStu.StudyName = StudyName
            objStu.StudyValue = MyStudyVal
            objStu.DisplayStudy = m_DisplayStudy

            If objStu.ShowDialog() = Windows.Forms.DialogResult.OK Then
                For ctr = 0 To StudyName.Count - 1
                    If StudyName.Item(ctr) <> "MA" And StudyName.Item(ctr) <> "BAND" Then
                        flg = True
                        picStudy.Visible = True
                        Exit For
                    End If
                Next


                If flg = False Then
                    picStudy.Visible = False
                End If

                frmChart_Resize(sender, e)
                ' Once no study values remain, the modify, remove and show-studies menu items are
                ' disabled and unchecked.
                If MyStudyVal.Count <= 0 Then
                    tsmModifyStudy.Enabled = False
                    tsmRemoveStudy.Enabled = False
                    ShowStudiesToolStripMenuItem.Enabled = False
                    ShowStudiesToolStripMenuItem.Checked = False
                End If
            End If
            CurrentChart = ""
        Catch ex As Exception
            ErrorLog(Me.Name, "tsmRemoveStudy_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The dialog is created as a new objDateCri each time, so DateCriteriaChange events raised
    ''' while it is open reach the handler below. Its default range runs from the first row of
    ''' FinalEODList to the last row the loops use, at UBound - 1.
    ''' </summary>
    Private Sub mnuDateCriteria_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDateCriteria.Click
        Try
            objDateCri = New TrendLines
            objDateCri.MyType = MyChart.TrendLines.CWindowType.DateCriteria
            objDateCri.FromDate = FinalEODList(0).mDate
            objDateCri.ToDate = FinalEODList(UBound(FinalEODList) - 1).mDate
            objDateCri.StartPosition = FormStartPosition.CenterScreen
            objDateCri.ShowDialog()
            objDateCri.Dispose()
        Catch ex As Exception
            ErrorLog(Me.Name, "mnuDateCriteria_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the rows of FinalEODList whose dates fall within the range, both ends included, into
    ''' a fresh EODList, tracking the lowest low, highest high and largest volume.
    ''' </summary>
    Private Sub objDateCri_DateCriteriaChange(ByVal dtFromDate As Date, ByVal dtTodate As Date) Handles objDateCri.DateCriteriaChange
        Dim i As Integer = 0
        Try
            ' Starting from a one-slot array means an empty range still leaves EODList with a
            ' single default row.
            ReDim EODList(0)
            Low = 0
            High = 0
            HighVol = 0
            For l As Long = 0 To FinalEODList.GetUpperBound(0) - 1
                If CDate(FinalEODList(l).mDate) >= dtFromDate And CDate(FinalEODList(l).mDate) <= dtTodate Then
                    ReDim Preserve EODList(i)
                    EODList(i).mDate = FinalEODList(l).mDate
                    EODList(i).Open = FinalEODList(l).Open
                    EODList(i).High = FinalEODList(l).High
                    EODList(i).Low = FinalEODList(l).Low
                    EODList(i).Close = FinalEODList(l).Close
                    EODList(i).Volume = FinalEODList(l).Volume
                    ' A Low of 0 doubles as "not yet set", so the first copied row always sets it.
                    If EODList(i).Low < Low Or Low = 0 Then
                        Low = EODList(i).Low
                    End If
                    If EODList(i).High > High Then High = EODList(i).High
                    If EODList(i).Volume > HighVol Then HighVol = EODList(i).Volume
                    i = i + 1
                End If
            Next
            ' The final ReDim adds one empty slot after the last copied row, matching the unused
            ' last slot of FinalEODList.
            ReDim Preserve EODList(i)
            ' Low is cut to a whole unit and High raised above it. For example, a Low of 101.75
            ' becomes 101 and a High of 205.4 becomes 206.
            Low = Int(Low)
            High = Int(High) + 1
            DrawChartEOD()
        Catch ex As Exception
            ErrorLog(Me.Name, "objDateCri_DateCriteriaChange", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Arrays are reference types, so EODList and FinalEODList point to the same array here. This
    ''' lasts until another handler ReDims EODList, which allocates a new array.
    ''' </summary>
    Private Sub mnuDailyPeriods_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDailyPeriods.Click
        Dim ctr As Integer
        Try
            Low = 0
            High = 0
            HighVol = 0
            EODList = FinalEODList
            For ctr = 0 To UBound(FinalEODList) - 1
                If EODList(ctr).Low < Low Or Low = 0 Then
                    Low = EODList(ctr).Low
                End If
                If EODList(ctr).High > High Then High = EODList(ctr).High
                If EODList(ctr).Volume > HighVol Then HighVol = EODList(ctr).Volume
            Next
            Low = Int(Low)
            High = Int(High) + 1
            DrawChartEOD()
        Catch ex As Exception
            ErrorLog(Me.Name, "mnuDailyPeriods_Click", ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Keeps one whole daily row per week, the Friday row, rather than aggregating the week's
    ''' prices. currDate starts at the last used date, so until the first Friday is found the
    ''' fallback branch cannot fire.
    ''' </summary>
    Private Sub mnuWeeklyPeriods_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWeeklyPeriods.Click
        Try
            Dim currDate As Date
            Dim _isFriday As Boolean
            Dim i As Integer
            i = 0
            _isFriday = True
            ReDim EODList(0)
            Low = 0
            High = 0
            HighVol = 0
            currDate = CType(FinalEODList(FinalEODList.GetUpperBound(0) - 1).mDate, Date)
            For IndexList As Integer = 0 To FinalEODList.GetUpperBound(0) - 1
                If CType(FinalEODList(IndexList).mDate, Date).DayOfWeek = DayOfWeek.Friday Then
                    ReDim Preserve EODList(i)
                    EODList(i) = FinalEODList(IndexList)

                    ' After a Friday, currDate points to the following Friday. It is the deadline
                    ' for the next weekly row.
                    currDate = DateAdd(DateInterval.Day, 7, CType(FinalEODList(IndexList).mDate, Date))

                    If EODList(i).Low < Low Or Low = 0 Then Low = EODList(i).Low
                    If EODList(i).High > High Then High = EODList(i).High
                    If EODList(i).Volume > HighVol Then HighVol = EODList(i).Volume
                    i = i + 1
                ElseIf currDate < CType(FinalEODList(IndexList).mDate, Date) Then
                    ReDim Preserve EODList(i)
                    EODList(i) = FinalEODList(IndexList - 1)
                    currDate = DateAdd(DateInterval.Day, 7, currDate)

                    If EODList(i).Low < Low Or Low = 0 Then Low = EODList(i).Low
                    If EODList(i).High > High Then High = EODList(i).High
                    If EODList(i).Volume > HighVol Then HighVol = EODList(i).Volume
                    i = i + 1
                End If
            Next

            ReDim Preserve EODList(i)
            Low = Int(Low)
            High = Int(High) + 1
            DrawChartEOD()
        Catch ex As Exception
            ErrorLog(Me.Name, "mnuWeeklyPeriods_Click", ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Keeps the last row of each month. That row is detected when a row's month number differs
    ''' from the tracked month, and the row before it (IndexList - 1) is taken. The final month
    ''' never sees a later change, so it adds no row.
    ''' </summary>
    Private Sub mnuMonthly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMonthly.Click
        Try
            Dim i As Integer = 0
            Low = 0
            High = 0
            HighVol = 0
            Dim _Month As Integer
            _Month = CType(FinalEODList(0).mDate, Date).Month
            For IndexList As Integer = 0 To FinalEODList.GetUpperBound(0) - 1
                ' Only the month number is compared, not the year.
                If _Month <> CType(FinalEODList(IndexList).mDate, Date).Month Then
                    ReDim Preserve EODList(i)
                    EODList(i) = FinalEODList(IndexList - 1)
                    _Month = CType(FinalEODList(IndexList).mDate, Date).Month
                    If EODList(i).Low < Low Or Low = 0 Then Low = EODList(i).Low
                    If EODList(i).High > High Then High = EODList(i).High
                    If EODList(i).Volume > HighVol Then HighVol = EODList(i).Volume
                    i = i + 1
                End If
            Next

            ReDim Preserve EODList(i)
            Low = Int(Low)
            High = Int(High) + 1
            DrawChartEOD()
        Catch ex As Exception
            ErrorLog(Me.Name, "mnuWeeklyPeriods_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A quarter closes when the month moves into April, July or October, or when the year changes
    ''' and the month is January. The row before that first new-quarter row is kept, for example the
    ''' last March row.
    ''' </summary>
    Private Sub mnuQuarterlyPerioda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQuarterlyPerioda.Click
        Try
            Dim _isChanged As Boolean = False
            Dim i As Integer
            Low = 0
            High = 0
            HighVol = 0
            Dim _Month As Integer
            Dim _Year As Integer
            _Month = CType(FinalEODList(0).mDate, Date).Month
            _Year = CType(FinalEODList(0).mDate, Date).Year
            For IndexList As Integer = 0 To FinalEODList.GetUpperBound(0) - 1
                _isChanged = False
                If _Month <> CType(FinalEODList(IndexList).mDate, Date).Month And CType(FinalEODList(IndexList).mDate, Date).Month = 4 Then
                    _isChanged = True
                ElseIf _Month <> CType(FinalEODList(IndexList).mDate, Date).Month And CType(FinalEODList(IndexList).mDate, Date).Month = 7 Then
                    _isChanged = True
                ElseIf _Month <> CType(FinalEODList(IndexList).mDate, Date).Month And CType(FinalEODList(IndexList).mDate, Date).Month = 10 Then
                    _isChanged = True
                ElseIf _Year <> CType(FinalEODList(IndexList).mDate, Date).Year And CType(FinalEODList(IndexList).mDate, Date).Month = 1 Then
                    _isChanged = True
                End If

                If _isChanged = True Then
                    ReDim Preserve EODList(i)
                    EODList(i) = FinalEODList(IndexList - 1)
                    ' _Month and _Year are updated only at a quarter boundary. A move such as
                    ' April to May therefore matches none of the tests, because the new month is
                    ' not a quarter start.
                    _Month = CType(FinalEODList(IndexList).mDate, Date).Month
                    _Year = CType(FinalEODList(IndexList).mDate, Date).Year
                    If EODList(i).Low < Low Or Low = 0 Then Low = EODList(i).Low
                    If EODList(i).High > High Then High = EODList(i).High
                    If EODList(i).Volume > HighVol Then HighVol = EODList(i).Volume
                    i = i + 1
                End If
            Next

            ReDim Preserve EODList(i)
            Low = Int(Low)
            High = Int(High) + 1
            DrawChartEOD()
        Catch ex As Exception
            ErrorLog(Me.Name, "mnuQuarterlyPerioda_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the quarterly handler but breaks only on a move into July or into January of a
    ''' new year, keeping the last June and December rows. The last incomplete half-year adds no
    ''' row.
    ''' </summary>
    Private Sub mnuHalfYearlyperiods_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHalfYearlyperiods.Click
        Try
            Dim _isChanged As Boolean = False
            Dim i As Integer
            Low = 0
            High = 0
            HighVol = 0
            Dim _Month As Integer
            Dim _Year As Integer
            _Month = CType(FinalEODList(0).mDate, Date).Month
            _Year = CType(FinalEODList(0).mDate, Date).Year
            For IndexList As Integer = 0 To FinalEODList.GetUpperBound(0) - 1
                _isChanged = False
                If _Month <> CType(FinalEODList(IndexList).mDate, Date).Month And CType(FinalEODList(IndexList).mDate, Date).Month = 7 Then
                    _isChanged = True
                ElseIf _Year <> CType(FinalEODList(IndexList).mDate, Date).Year And CType(FinalEODList(IndexList).mDate, Date).Month = 1 Then
                    _isChanged = True
                End If

                If _isChanged = True Then
                    ReDim Preserve EODList(i)
                    EODList(i) = FinalEODList(IndexList - 1)
                    _Month = CType(FinalEODList(IndexList).mDate, Date).Month
                    _Year = CType(FinalEODList(IndexList).mDate, Date).Year
                    If EODList(i).Low < Low Or Low = 0 Then Low = EODList(i).Low
                    If EODList(i).High > High Then High = EODList(i).High
                    If EODList(i).Volume > HighVol Then HighVol = EODList(i).Volume
                    i = i + 1
                End If

            Next
            ReDim Preserve EODList(i)
            Low = Int(Low)
            High = Int(High) + 1
            DrawChartEOD()
        Catch ex As Exception
            ErrorLog(Me.Name, "mnuHalfYearlyperiods_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The current study settings object is wrapped as item 0 of an ArrayList, because that is the
    ''' shape mnuApplySetting_Click reads back.
    ''' </summary>
    Private Sub mnuSaveSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveSetting.Click
        Try
            Save.Filter = "Chart Files|*.cht"
            Save.FileName = ""
            Save.ShowDialog()
            If Save.FileName <> "" Then
                Dim arrChart As New ArrayList
                arrChart.Add(CommChartStudyIntra)
                Serialize2File(arrChart, Save.FileName)
            End If
        Catch ex As Exception
            ErrorLog(Me.Name, "mnuSaveSetting_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the file back, takes item 0 as the new settings and applies them before redrawing, so
    ''' the redraw uses the loaded values. A cancelled dialog or an empty list leaves the settings
    ''' unchanged.
    ''' </summary>
    Private Sub mnuApplySetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuApplySetting.Click
        Try
            Open.Filter = "Chart Files|*.cht"

            If Open.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
            Dim tmplist As New ArrayList

            If ReadFromFile(Open.FileName, tmplist) Then
                If tmplist.Count > 0 Then
                    CommChartStudyIntra = tmplist.Item(0)
                    ApplyGlobalChartSetting()
                    frmChart_Resize(sender, e)
                End If
            Else
                MsgBox("Unable to open give file", MsgBoxStyle.Information, "Trader Terminal")
            End If

        Catch ex As Exception
            ErrorLog(Me.Name, "mnuSaveSetting_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Releasing the mouse over the chart hides the tick information label.
    ''' </summary>
    Private Sub picChart_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picChart.MouseUp
        Me.lblTickInfo.Visible = False
    End Sub

End Class
