' Handles events from the StockChartX1 chart control and clicks on its context menu. It also sets
' the period labels and the interval menu to match the selected time span. Click handlers record
' the selection in m_objectType, m_name and m_SelectedSeries, and the Delete key handler reads
' those fields to decide what to remove. Drawing and user-zoom commands set PauseDeQueing to True,
' and the HideDialog, LocationChanged, Scroll and UserDrawingComplete events set it back to False.
' EnumIndicator must run for every indicator before Create_StudyMenu builds the indicator menu
' from M_StudyList. Handlers report failures through the OnError event instead of letting
' exceptions escape.
Imports System.Drawing.Printing

Partial Public Class ctlChart
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Resets all nine period labels to the default colour and hides every interval item. For a
    ''' recognised day count it then shows one range of items and turns that period's label white.
    ''' For example, 180 shows items 9 to 12 and whitens lbl6Month. Any other value leaves every
    ''' item hidden and every label at the default colour. The fixed indexes assume the menu holds
    ''' at least 13 items; with fewer, the indexing throws and the catch reports it through OnError.
    ''' </summary>
    Private Sub ChangeManuSettinforZoom(ByVal InterValIndays As Integer)
        Try
            ' set menu Settings
            lbl1Day.ForeColor = Color.FromArgb(255, 247, 248, 155)
            ' The other labels copy lbl1Day's colour, so the default colour is set in one place.
            lbl3Days.ForeColor = lbl1Day.ForeColor
            lbl1Month.ForeColor = lbl1Day.ForeColor
            lbl3Months.ForeColor = lbl1Day.ForeColor
            lbl6Month.ForeColor = lbl1Day.ForeColor
            lbl1Year.ForeColor = lbl1Day.ForeColor
            lbl2year.ForeColor = lbl1Day.ForeColor
            lbl5Year.ForeColor = lbl1Day.ForeColor
            lblMax.ForeColor = lbl1Day.ForeColor
            Dim i As Int16
            ' Hiding everything first means only the range chosen below stays visible, whatever
            ' the previous zoom showed.
            For i = 0 To IntervalToolStripMenuItem.DropDownItems.Count - 1
                IntervalToolStripMenuItem.DropDownItems(i).Visible = False
            Next i

            ' 1 Day / 3 Days :1-m,2-m,3-m,4-m,5-m,10-m,15-m,30-m,60-m
            If InterValIndays = 1 Then
                ' Items 0 to 8 are the minute intervals listed in the comment above, shown for the
                ' 1-day and 3-day spans.
                For i = 0 To 8
                    IntervalToolStripMenuItem.DropDownItems(i).Visible = True
                Next
                lbl1Day.ForeColor = System.Drawing.Color.White
            ElseIf InterValIndays = 3 Then
                For i = 0 To 8
                    IntervalToolStripMenuItem.DropDownItems(i).Visible = True
                Next
                lbl3Days.ForeColor = System.Drawing.Color.White
                ' 1 Month /   3 Month / 6 Month/ 1 Year/ 2 year / 5 Year/ Max : 1-d,1-w 
            ElseIf InterValIndays = 30 Then
                ' FullToolStripMenuItem is set visible only for spans of 30 days or more and for
                ' MAX; the 1-day and 3-day branches do not set it.
                FullToolStripMenuItem.Visible = True
                For i = 9 To 11
                    IntervalToolStripMenuItem.DropDownItems(i).Visible = True
                Next
                lbl1Month.ForeColor = System.Drawing.Color.White
            ElseIf InterValIndays = 90 Then
                FullToolStripMenuItem.Visible = True
                For i = 9 To 11
                    IntervalToolStripMenuItem.DropDownItems(i).Visible = True
                Next
                lbl3Months.ForeColor = System.Drawing.Color.White
            ElseIf InterValIndays = 180 Then
                FullToolStripMenuItem.Visible = True
                For i = 9 To 12
                    IntervalToolStripMenuItem.DropDownItems(i).Visible = True
                Next
                lbl6Month.ForeColor = System.Drawing.Color.White
            ElseIf InterValIndays = 360 Then
                FullToolStripMenuItem.Visible = True
                ' The upper bound follows the real item count, so for a year or longer every item
                ' from index 9 onward is shown, including any past index 12.
                For i = 9 To IntervalToolStripMenuItem.DropDownItems.Count - 1
                    IntervalToolStripMenuItem.DropDownItems(i).Visible = True
                Next
                lbl1Year.ForeColor = System.Drawing.Color.White
            ElseIf InterValIndays = 720 Then
                FullToolStripMenuItem.Visible = True
                For i = 9 To IntervalToolStripMenuItem.DropDownItems.Count - 1
                    IntervalToolStripMenuItem.DropDownItems(i).Visible = True
                Next
                lbl2year.ForeColor = System.Drawing.Color.White
            ElseIf InterValIndays = 1800 Then
                FullToolStripMenuItem.Visible = True
                For i = 9 To IntervalToolStripMenuItem.DropDownItems.Count - 1
                    IntervalToolStripMenuItem.DropDownItems(i).Visible = True
                Next
                lbl5Year.ForeColor = System.Drawing.Color.White
            ElseIf InterValIndays = -1 Then ' MAX
                FullToolStripMenuItem.Visible = True
                For i = 9 To IntervalToolStripMenuItem.DropDownItems.Count - 1
                    IntervalToolStripMenuItem.DropDownItems(i).Visible = True
                Next
                lblMax.ForeColor = System.Drawing.Color.White
            End If
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Saves the indicator template to m_LocalIndicatorFilePath at most once. After the save,
    ''' m_IsIndicatorSave stays True, so later clicks skip the write until other code resets the
    ''' flag. LostFocus runs the same check.
    ''' </summary>
    Private Sub StockChartX1_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles StockChartX1.ClickEvent
        Try
            If m_LocalIndicatorFilePath <> "" And Me.m_IsIndicatorSave = False Then
                StockChartX1.SaveGeneralTemplate(m_LocalIndicatorFilePath)
                Me.m_IsIndicatorSave = True
            End If
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' When the user cancels the chart's dialog after adding an indicator, removes that indicator's
    ''' entry from ActiveIndicators so the list matches the chart again.
    ''' </summary>
    Private Sub StockChartX1_DialogCancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles StockChartX1.DialogCancel
        Try
            Dim i As Integer
            Dim objIndicatorDefination As New IndicatorDefination
            ' An empty name means no indicator add is pending, so there is nothing to undo.
            If m_LastAddIndicator = "" Then Exit Sub

            For i = 0 To Me.ActiveIndicators.Count - 1
                If ActiveIndicators(i).IndicatorName = m_LastAddIndicator Then
                    ActiveIndicators.RemoveAt(i)
                    ' Leaving right after RemoveAt removes only the first match and stops the
                    ' index loop from running over the now-shifted list.
                    Exit For
                End If
            Next
            m_LastAddIndicator = ""
        Catch ex As Exception
            ' The name is cleared on failure too, so a later cancel does not try to undo the same
            ' indicator again.
            m_LastAddIndicator = ""
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Raised once for each indicator the chart enumerates. It adds the name to the combo box, a
    ''' "name|id" string to M_StudyList and a definition to lstIndicators, creating that list on
    ''' first use.
    ''' </summary>
    Private Sub StockChartX1_EnumIndicator(ByVal sender As System.Object, ByVal e As AxSTOCKCHARTXLib._DStockChartXEvents_EnumIndicatorEvent) Handles StockChartX1.EnumIndicator
        Try
            cboIndicators.Items.Add(e.indicatorName)
            ' Joining name and ID with a pipe lets Create_StudyMenu sort by name and split the
            ' pair back apart.
            M_StudyList.Add(e.indicatorName & "|" & e.indicatorID)
            Dim objInd As New IndicatorDefination
            objInd.IndicatorId = e.indicatorID
            objInd.IndicatorName = e.indicatorName
            If lstIndicators Is Nothing Then lstIndicators = New List(Of IndicatorDefination)
            lstIndicators.Add(objInd)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Sorts M_StudyList as whole strings, so the menu is alphabetical by name, then ID. It adds
    ''' one item per entry, all wired to CmiHandler. For example, "RSI|12" becomes an item named
    ''' "12" with the text "RSI". Each call appends items without removing any already in the menu.
    ''' </summary>
    Private Sub Create_StudyMenu()
        Try
            Dim i As Short
            M_StudyList.Sort()
            For i = 0 To M_StudyList.Count - 1
                cmiIndicator = New ToolStripMenuItem
                ' A name containing "|" would shift the split, so part 1 would no longer hold the
                ' ID.
                cmiIndicator.Name = M_StudyList(i).ToString.Split("|"c)(1)
                cmiIndicator.Size = New System.Drawing.Size(132, 22)
                cmiIndicator.Text = M_StudyList(i).ToString.Split("|"c)(0)
                ' Every item shares CmiHandler, which tells them apart by the item's Name, the
                ' indicator ID.
                AddHandler cmiIndicator.Click, AddressOf CmiHandler
                IndicatorsToolStripMenuItem.DropDownItems.Add(cmiIndicator)
            Next i
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Closing a chart dialog lets queued data be processed again.
    ''' </summary>
    Private Sub StockChartX1_HideDialog(ByVal sender As Object, ByVal e As System.EventArgs) Handles StockChartX1.HideDialog
        Try
            PauseDeQueing = False
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing m_SelectedSeries makes a following Delete key remove this clicked object, not a
    ''' series selected earlier.
    ''' </summary>
    Private Sub StockChartX1_ItemLeftClick(ByVal sender As System.Object, ByVal e As AxSTOCKCHARTXLib._DStockChartXEvents_ItemLeftClickEvent) Handles StockChartX1.ItemLeftClick
        Try
            m_objectType = e.objectType
            m_name = e.name
            m_SelectedSeries = ""
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' LocationChanged, Scroll and UserDrawingComplete each clear PauseDeQueing, so dequeuing can
    ''' resume once the user has finished moving, scrolling or drawing.
    ''' </summary>
    Private Sub StockChartX1_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles StockChartX1.LocationChanged
        PauseDeQueing = False
    End Sub

    Private Sub StockChartX1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles StockChartX1.LostFocus
        Try
            If m_LocalIndicatorFilePath <> "" And Me.m_IsIndicatorSave = False Then
                StockChartX1.SaveGeneralTemplate(m_LocalIndicatorFilePath)
                Me.m_IsIndicatorSave = True
            End If
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Character codes 73/105 and 90/122 are 'I'/'i' and 'Z'/'z' and zoom in by 10; 79/111 are
    ''' 'O'/'o' and zoom out. Unlike the zoom menu items below, this path also calls
    ''' SetScrollBarValues after zooming.
    ''' </summary>
    Private Sub StockChartX1_OnChar(ByVal sender As System.Object, ByVal e As AxSTOCKCHARTXLib._DStockChartXEvents_OnCharEvent) Handles StockChartX1.OnChar
        Try
            Select Case e.nChar
                ' Zoom in
                Case 73, 105, 90, 122
                    StockChartX1.ZoomIn(10)
                    SetScrollBarValues()
                Case 79, 111
                    StockChartX1.ZoomOut(10)
                    SetScrollBarValues()
            End Select

        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Passes on the chart's own error text under a fixed tag. Any exception raised while doing so
    ''' is ignored.
    ''' </summary>
    Private Sub StockChartX1_OnError(ByVal sender As System.Object, ByVal e As AxSTOCKCHARTXLib._DStockChartXEvents_OnErrorEvent) Handles StockChartX1.OnError
        Try
            RaiseEvent OnError("StockChartX1_OnError", e.description)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub StockChartX1_OnKeyUp(ByVal sender As System.Object, ByVal e As AxSTOCKCHARTXLib._DStockChartXEvents_OnKeyUpEvent) Handles StockChartX1.OnKeyUp
        Try
            ' Key code 46 is Delete. It first removes the drawn object recorded by ItemLeftClick,
            ' then the series recorded by SelectSeries.
            If e.nChar = 46 Then ' Delete key press
                If m_objectType <> 0 Then
                    StockChartX1.RemoveObject(m_objectType, m_name)
                    m_objectType = 0
                End If
                If m_SelectedSeries <> "" Then
                    ' A series whose name starts with the main symbol is never removed. For
                    ' example, with symbol "ABC", "ABC.close" gives IndexOf 0, so the handler
                    ' exits and the series stays. The selection is also kept, so pressing Delete
                    ' again hits the same check.
                    If m_SelectedSeries.IndexOf(m_ScripSymbol) = 0 Then Exit Sub
                    StockChartX1.RemoveSeries(m_SelectedSeries)
                    ' The indicator is matched by InstanceName, the series name. Leaving at once
                    ' after Remove avoids changing the list while For Each is still going through
                    ' it.
                    For Each m_Ind As IndicatorDefination In ActiveIndicators
                        If m_SelectedSeries = m_Ind.InstanceName Then
                            ActiveIndicators.Remove(m_Ind)
                            Exit For
                        End If
                    Next
                    m_SelectedSeries = ""
                    StockChartX1.Update()
                End If
            ElseIf e.nChar = 90 Then
                ' Zoom in is done by the OnChar handler for this key
            ElseIf e.nChar = 79 Then
                ' Zoom out is done by the OnChar handler for this key
            End If
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' While real-time X labels are on, marks the last tick at the LTP of the newest Data record.
    ''' </summary>
    Private Sub StockChartX1_PaintEvent(ByVal sender As System.Object, ByVal e As AxSTOCKCHARTXLib._DStockChartXEvents_PaintEvent) Handles StockChartX1.PaintEvent
        Try
            If Data Is Nothing OrElse Data.Count < 1 Then Exit Sub
            Dim lastIndex As Long = Data.Count - 1
            If lastIndex < 0 Then Exit Sub
            If StockChartX1.RealTimeXLabels Then
                ' Intervals 0 to 4 draw on the ".close" series and also get up/down colours. Any
                ' other interval uses ".pclose" and gets no colour call.
                If MyChartIntervalForIntraDay = 0 Or MyChartIntervalForIntraDay = 2 Or MyChartIntervalForIntraDay = 3 Or MyChartIntervalForIntraDay = 4 Or MyChartIntervalForIntraDay = 1 Then
                    StockChartX1.ShowLastTick(m_ScripSymbol & ".close", Data(CInt(lastIndex)).LTP)
                    ' RGB packs each Color's components into the integer colour value the control
                    ' takes.
                    StockChartX1.SetSeriesUpDownColors(m_ScripSymbol & ".close", RGB(UpColor.R, UpColor.G, UpColor.B), RGB(DownColor.R, DownColor.G, DownColor.B))
                Else
                    StockChartX1.ShowLastTick(m_ScripSymbol & ".pclose", Data(CInt(lastIndex)).LTP)
                End If
            End If

        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub StockChartX1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles StockChartX1.Scroll
        PauseDeQueing = False
    End Sub

    Private Sub StockChartX1_SelectSeries(ByVal sender As System.Object, ByVal e As AxSTOCKCHARTXLib._DStockChartXEvents_SelectSeriesEvent) Handles StockChartX1.SelectSeries
        Try
            m_SelectedSeries = e.name
            m_objectType = 0
            m_name = ""
        Catch ex As Exception

        End Try
    End Sub

    Private Sub StockChartX1_UserDrawingComplete(ByVal sender As System.Object, ByVal e As AxSTOCKCHARTXLib._DStockChartXEvents_UserDrawingCompleteEvent) Handles StockChartX1.UserDrawingComplete
        PauseDeQueing = False
    End Sub

    ''' <summary>
    ''' Matches the horizontal scroll bar to the visible window after a zoom. For example, with 500
    ''' records and records 100 to 300 visible, Maximum = 100 + (500 - 300) = 300 and Value = 100.
    ''' When LastVisibleRecord equals VisibleRecordCount, the bar is set to 0..0.
    ''' </summary>
    Private Sub StockChartX1_Zoom(ByVal sender As Object, ByVal e As System.EventArgs) Handles StockChartX1.Zoom
        Try
            HScrollBar1.Minimum = 0
            If StockChartX1.LastVisibleRecord = StockChartX1.VisibleRecordCount Then
                HScrollBar1.Maximum = 0
                HScrollBar1.Value = 0
            Else
                HScrollBar1.Maximum = StockChartX1.FirstVisibleRecord + (StockChartX1.RecordCount - StockChartX1.LastVisibleRecord)
                HScrollBar1.Value = StockChartX1.FirstVisibleRecord
            End If
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        Try
            ' Opens TA.chm from the current working directory, not necessarily the program folder.
            ' The topic comes from the combo box's selected index, which is -1 when nothing is
            ' selected. Any error is ignored.
            StockChartX1.ShowHelp(Environment.CurrentDirectory & "\TA.chm", cboIndicators.SelectedIndex)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub AddHorizontalLineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Dim iPanel As Integer
            Dim strValue As String
            Dim dblValue As Double

            ' InputBox returns "" on Cancel, and Val turns empty or non-numeric text into 0. So
            ' cancelling still adds a line at 0.
            strValue = InputBox("Value:")
            dblValue = Val(strValue)

            iPanel = StockChartX1.GetPanelBySeriesName(StockChartX1.Symbol & ".close")
            ' The line is added only when a panel holding the symbol's close series is found.
            If iPanel <> -1 Then
                StockChartX1.AddHorizontalLine(iPanel, dblValue)
                StockChartX1.Update()
            End If
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub TrendLineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrendLineToolStripMenuItem.Click
        Try
            ' Dequeuing is paused while the user draws; the UserDrawingComplete handler sets the
            ' flag back to False. The current time, as a string, is used as the object's name.
            PauseDeQueing = True
            StockChartX1.AddUserTrendLine(CStr(Date.Now))
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub EllipseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EllipseToolStripMenuItem.Click
        Try
            PauseDeQueing = True
            ' Each drawing-tool item follows the same pattern: pause dequeuing, then start an
            ' interactive line study named by the current time.
            StockChartX1.DrawLineStudy(STOCKCHARTXLib.StudyType.lsEllipse, CStr(Date.Now))
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Private Sub RectangleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RectangleToolStripMenuItem.Click
        Try
            PauseDeQueing = True
            StockChartX1.DrawLineStudy(STOCKCHARTXLib.StudyType.lsRectangle, CStr(Date.Now))
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub SpeedLinesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpeedLinesToolStripMenuItem.Click
        Try
            PauseDeQueing = True
            StockChartX1.DrawLineStudy(STOCKCHARTXLib.StudyType.lsSpeedLines, CStr(Date.Now))
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Private Sub GannFanToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GannFanToolStripMenuItem.Click
        Try
            PauseDeQueing = True
            StockChartX1.DrawLineStudy(STOCKCHARTXLib.StudyType.lsGannFan, CStr(Date.Now))
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub FibonacciArcsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FibonacciArcsToolStripMenuItem.Click
        Try
            PauseDeQueing = True
            StockChartX1.DrawLineStudy(STOCKCHARTXLib.StudyType.lsFibonacciArcs, CStr(Date.Now))
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub FibonacciFanToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FibonacciFanToolStripMenuItem.Click
        Try
            PauseDeQueing = True
            StockChartX1.DrawLineStudy(STOCKCHARTXLib.StudyType.lsFibonacciFan, CStr(Date.Now))
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub FibonacciRetracementsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FibonacciRetracementsToolStripMenuItem.Click
        Try
            PauseDeQueing = True
            StockChartX1.DrawLineStudy(STOCKCHARTXLib.StudyType.lsFibonacciRetracements, CStr(Date.Now))
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub FibonacciTimeZonesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FibonacciTimeZonesToolStripMenuItem.Click
        Try
            PauseDeQueing = True
            StockChartX1.DrawLineStudy(STOCKCHARTXLib.StudyType.lsFibonacciTimeZones, CStr(Date.Now))
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub TironeLevelsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TironeLevelsToolStripMenuItem.Click
        Try
            PauseDeQueing = True
            StockChartX1.DrawLineStudy(STOCKCHARTXLib.StudyType.lsTironeLevels, CStr(Date.Now))
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub QuadrantLinesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuadrantLinesToolStripMenuItem.Click
        Try
            PauseDeQueing = True
            StockChartX1.DrawLineStudy(STOCKCHARTXLib.StudyType.lsQuadrantLines, CStr(Date.Now))
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub RaffRegressionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RaffRegressionToolStripMenuItem.Click
        Try
            PauseDeQueing = True
            StockChartX1.DrawLineStudy(STOCKCHARTXLib.StudyType.lsRaffRegression, CStr(Date.Now))
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub ErrorChannelsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ErrorChannelsToolStripMenuItem.Click
        Try
            PauseDeQueing = True
            StockChartX1.DrawLineStudy(STOCKCHARTXLib.StudyType.lsErrorChannel, CStr(Date.Now))
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub DrawSolidRectangleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DrawSolidRectangleToolStripMenuItem.Click
        Try

            PauseDeQueing = True
            Dim strName As String
            ' Every solid rectangle gets this one fixed name, unlike the time-based names used by
            ' the other tools.
            strName = "Test z-Order Back"
            StockChartX1.DrawLineStudy(STOCKCHARTXLib.StudyType.lsRectangle, strName)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub ZoomInToolStripMenuItem1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomInToolStripMenuItem1.Click
        Try
            ' The menu zoom items zoom by 10 like the keyboard, but they do not call
            ' SetScrollBarValues or touch PauseDeQueing.
            StockChartX1.ZoomIn(10)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub ZoomOutToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomOutToolStripMenuItem.Click
        Try
            StockChartX1.ZoomOut(10)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub ResetToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetToolStripMenuItem.Click
        Try
            ' Returns the chart to its default zoom.
            StockChartX1.ResetZoom()
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub UserDefinedZoomToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserDefinedZoomToolStripMenuItem.Click
        Try
            ' User-defined zoom is interactive, so dequeuing is paused just as for the drawing
            ' tools.
            PauseDeQueing = True
            StockChartX1.ZoomUserDefined()
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
