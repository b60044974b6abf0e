' Draws the Bollinger-band overlay for the chart and feeds live market data into it. Each tick is
' added to the tick window and to IntradayList, the running high, low and volume are updated,
' studies and intraday bars are rebuilt, and the chart is redrawn. The form also caches the five
' best bids and offers, removes itself from its active-chart list when disposed, and maps key
' presses to menu handlers. Resizing sizes the volume and study panels, and left clicks either
' show the tick readout or place trendlines with two clicks.
Imports TASDK

Partial Public Class frmChart
    Inherits System.Windows.Forms.Form

#Region "Variables Declaration"

#Region "Dynamic Arraylists Declaration"
#End Region

#Region "Shared Variables Declaration"
#End Region

#End Region

    ''' <summary>
    ''' Computes the bands over the Close field of the symbol's data file and draws the top and
    ''' bottom lines with the cStudies pen. It returns a legend such as "Boll(20,2)" built from the
    ''' two study values, or "" if anything fails. Prices map to screen Y as OriginY - (value -
    ''' iLow) * 10 * DrawYWidth: with OriginY 400, iLow 100, DrawYWidth 2 and a value of 102.5, Y is
    ''' 400 - 25 * 2 = 350.
    ''' </summary>
    Private Function BollingerBands(ByVal GR As Graphics, ByVal DrawXWidth As Single, ByVal DrawYWidth As Single, ByVal iLow As Single, ByVal OriginY As Single, ByVal iStudyIndex As Integer) As String
        Try
            BollingerBands = ""
            Dim MyData As New Database
            Dim myRecordset As New RecordSet
            ' Overwrites the shared MyStudy with the study at iStudyIndex, so later code reading
            ' MyStudy sees this study's settings.
            MyStudy = MyStudyVal.Item(iStudyIndex)

            System.Windows.Forms.Application.DoEvents()

            ' The file is per symbol, under the application's startup folder, and is read as
            ' comma-delimited.
            MyData.OpenDatabase(Application.StartupPath & "/TAData" & Symbol & ".dat", ",")
            myRecordset = MyData.getRecordset
            Dim OutPut As RecordSet = New RecordSet
            Dim myBand As Bands = New Bands
            OutPut = myBand.BollingerBands(MyData, myRecordset.getField("Close"), MyStudy.StudyValue1, MyStudy.StudyValue2, 1)
            ' The legend is set only after the band calculation returns, so an exception in it
            ' leaves the result empty.
            BollingerBands = "Boll" & "(" & MyStudy.StudyValue1 & "," & MyStudy.StudyValue2 & ")"
            Dim iRecCnt As Long
            ' The record count is read before the database is closed and bounds the drawing loop.
            iRecCnt = MyData.getRecordCount
            MyData.CloseDatabase()

            Dim iXPos As Single = 0
            Dim iXPos1 As Single
            Dim iYPos As Single
            Dim iYPos1 As Single = 0
            Dim iYPos3 As Single
            Dim iYPos31 As Single = 0
            Dim i As Long
            ' Records are read from 1. X advances one DrawXWidth per record, so each segment runs
            ' from the previous record's X to this one's.
            For i = 1 To iRecCnt
                System.Windows.Forms.Application.DoEvents()
                iXPos1 = iXPos
                iXPos = iXPos + DrawXWidth
                ' Values of zero or below are not drawn. Those records still move X forward, and
                ' the next drawn segment joins the last drawn Y to the current X.
                If OutPut.getValue("BollingerBandsTop", i) > 0 Then
                    iYPos = OriginY - (OutPut.getValue("BollingerBandsTop", i) - iLow) * 10 * DrawYWidth
                    ' A remembered Y of zero means no earlier point, so the first drawn segment
                    ' has zero height.
                    If iYPos1 = 0 Then iYPos1 = iYPos
                    GR.DrawLine(cStudies, iXPos1, iYPos1, iXPos, iYPos)
                    iYPos1 = iYPos
                End If
                If OutPut.getValue("BollingerBandsBottom", i) > 0 Then
                    iYPos3 = OriginY - (OutPut.getValue("BollingerBandsBottom", i) - iLow) * 10 * DrawYWidth
                    If iYPos31 = 0 Then iYPos31 = iYPos3
                    GR.DrawLine(cStudies, iXPos1, iYPos31, iXPos, iYPos3)
                    iYPos31 = iYPos3
                End If
            Next

        Catch ex As Exception
            ' On failure the error is logged and an empty legend is returned.
            ErrorLog(Me.Name, "BollingerBands", ex.Message)
            BollingerBands = ""
        End Try
    End Function


    ''' <summary>
    ''' Records one tick. It lists the tick in the tick window if that window is visible, appends
    ''' the tick to IntradayList, widens the running High, Low and HighVol, then rebuilds studies
    ''' and, when Interval is set, the intraday bars.
    ''' </summary>
    Private Sub UpdateTickA(ByVal tDateTime As DateTime, ByVal tValue As Double, ByVal tVol As Double, ByVal tATP As Double, ByVal tHigh As Double, ByVal tLow As Double)
        Try

            If frmTick.Visible Then
                If Interval = 0 Then
                    ' With Interval 0 every tick is listed. New rows go in at index 1, so the
                    ' newest tick sits just below row 0.
                    frmTick.ListView1.Items.Insert(1, Format(tDateTime, "hh:mm:ss tt"))
                    frmTick.ListView1.Items.Item(1).SubItems.Add(Format(tValue, "0.00"))
                    frmTick.ListView1.Items.Item(1).SubItems.Add(tVol)
                Else
                    Dim myMin As Integer = -1
                    Dim myDt As DateTime
                    If frmTick.ListView1.Items.Count > 1 Then
                        ' Only the minute of the newest listed row is used, parsed back from its
                        ' displayed time text.
                        myDt = frmTick.ListView1.Items.Item(1).Text
                        myMin = myDt.Minute
                    Else
                        ' With no earlier row the baseline is minute 0, so the first row appears
                        ' only on a tick whose minute is at least Interval.
                        myMin = 0
                    End If
                    ' A row is added only when the minute gap to the newest listed row is at least
                    ' Interval, wrapping at the hour. For example, the last row at 10:58,
                    ' a tick at 11:01 and Interval 3 give (1 - 58 + 60) Mod 60 = 3, so the tick is
                    ' listed.
                    If (tDateTime.Minute - myMin + 60) Mod 60 >= Interval Then
                        frmTick.ListView1.Items.Insert(1, Format(tDateTime, "hh:mm:ss tt"))
                        frmTick.ListView1.Items.Item(1).SubItems.Add(Format(tValue, "0.00"))
                        frmTick.ListView1.Items.Item(1).SubItems.Add(tVol)
                    End If
                End If
            End If

            ' The tick fills the last slot of IntradayList, and the array then grows by one. The
            ' top slot is therefore always empty and waiting for the next tick. tATP is not stored
            ' here.
            IntradayList(UBound(IntradayList)).mDateTime = tDateTime
            IntradayList(UBound(IntradayList)).LTP = tValue
            IntradayList(UBound(IntradayList)).LTV = tVol
            IntradayList(UBound(IntradayList)).High = tHigh
            IntradayList(UBound(IntradayList)).Low = tLow
            ReDim Preserve IntradayList(UBound(IntradayList) + 1)

            ' Zero means no value has been seen yet, so the first tick sets High, Low and HighVol.
            If tValue > High Or High = 0 Then High = tValue
            If tValue <= Low Or Low = 0 Then Low = tValue
            If tVol > HighVol Or HighVol = 0 Then HighVol = tVol
            ProcessSingleStudyData()
            ' Intraday bar aggregation runs only for a positive Interval. Tick mode (0) skips it.
            If Interval > 0 Then
                ProcessIntradayData(Interval)
            End If
        Catch ex As Exception
            ErrorLog(Me.Name, "UpdateTickA", ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Stores the previous close for other chart code to read.
    ''' </summary>
    Sub UpdatePClose(ByVal PClose As Double)
        Try
            mPClose = PClose
        Catch ex As Exception
            ErrorLog(Me.Name, "UpdatePClose", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Stores the opening rate for other chart code to read.
    ''' </summary>
    Sub UpdateOpenRate(ByVal OpenRate As Single)
        Try
            m_OpenRate = OpenRate
        Catch ex As Exception
            ErrorLog(Me.Name, "UpdateOpenRate", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Ignores ticks for other tokens. The tick is recorded before the redraw so the redraw
    ''' includes it, and False asks for a partial rather than full realtime redraw.
    ''' </summary>
    Public Sub UpdateTickNew(ByVal tScripToken As Long, ByVal tDateTime As DateTime, ByVal tValue As Double, ByVal tVol As Double, ByVal tATP As Double, ByVal tHigh As Double, ByVal tLow As Double)
        Try
            If ScripToken = tScripToken Then
                UpdateTickA(tDateTime, tValue, tVol, tATP, tHigh, tLow)
                mATP = tATP
                DrawChartRealtime(False)
            End If
        Catch ex As Exception
            ErrorLog(Me.Name, "UpdateTickNew", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the average traded price and redraws the realtime chart in the same partial mode as a
    ''' tick.
    ''' </summary>
    Public Sub UpdateATP(ByVal tATP As Double)
        Try
            mATP = tATP
            DrawChartRealtime(False)
        Catch ex As Exception
            ErrorLog(Me.Name, "UpdateATP", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Delegate with the same signature as UpdateBest5Offer, so a call from another thread can be
    ''' replayed on the form's UI thread.
    ''' </summary>
    Private Delegate Sub uUpdateBest5Offer(ByVal offer1Qty As Single, ByVal offer1Price As Single, ByVal offer2Qty As Single, ByVal offer2Price As Single, ByVal offer3Qty As Single, ByVal offer3Price As Single, ByVal offer4Qty As Single, ByVal offer4Price As Single, ByVal offer5Qty As Single, ByVal offer5Price As Single)
    Sub UpdateBest5Offer(ByVal offer1Qty As Single, ByVal offer1Price As Single, ByVal offer2Qty As Single, ByVal offer2Price As Single, ByVal offer3Qty As Single, ByVal offer3Price As Single, ByVal offer4Qty As Single, ByVal offer4Price As Single, ByVal offer5Qty As Single, ByVal offer5Price As Single)
        Try
            ' Called off the UI thread, the method re-invokes itself through Invoke and blocks
            ' until the UI thread has stored the values.
            If Me.InvokeRequired = True Then
                Dim d As New uUpdateBest5Offer(AddressOf UpdateBest5Offer)
                Me.Invoke(d, offer1Qty, offer1Price, offer2Qty, offer2Price, offer3Qty, offer3Price, offer4Qty, offer4Price, offer5Qty, offer5Price)
            Else
                With Best5Offers
                    .OfferPrice1 = offer1Price
                    .OfferPrice2 = offer2Price
                    .OfferPrice3 = offer3Price
                    .OfferPrice4 = offer4Price
                    .OfferPrice5 = offer5Price
                    .OfferQty1 = offer1Qty
                    .OfferQty2 = offer2Qty
                    .OfferQty3 = offer3Qty
                    .OfferQty4 = offer4Qty
                    .OfferQty5 = offer5Qty
                End With
            End If
        Catch ex As Exception
            ErrorLog(Me.Name, "UpdateBest5Offer", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the five bid price and quantity pairs into Best5Bids, level 1 first.
    ''' </summary>
    Public Sub UpdateBest5Bid(ByVal bid1Qty As Single, ByVal bid1Price As Single, ByVal bid2Qty As Single, ByVal bid2Price As Single, ByVal bid3Qty As Single, ByVal bid3Price As Single, ByVal bid4Qty As Single, ByVal bid4Price As Single, ByVal bid5Qty As Single, ByVal bid5Price As Single)
        Try
            With Best5Bids
                .bidPrice1 = bid1Price
                .bidPrice2 = bid2Price
                .bidPrice3 = bid3Price
                .bidPrice4 = bid4Price
                .bidPrice5 = bid5Price
                .bidQty1 = bid1Qty
                .bidQty2 = bid2Qty
                .bidQty3 = bid3Qty
                .bidQty4 = bid4Qty
                .bidQty5 = bid5Qty
            End With
        Catch ex As Exception
            ErrorLog(Me.Name, "UpdateBest5Bid", ex.ToString)
        End Try
    End Sub
#Region "Form Operation Events"
    ''' <summary>
    ''' Unregisters the form from the list for its chart type: historical, 30-second, or any other
    ''' type in ActivePreChartList. IndexOf returns -1 when the form is absent, and that case is
    ''' skipped.
    ''' </summary>
    Private Sub frmChart_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Try
            Dim myindex As Int16
            If ChartType = ChartTypeEnum.ChartHis Then
                myindex = ActiveHisChartList.IndexOf(Me)
                If myindex >= 0 Then ActiveHisChartList.RemoveAt(myindex)
            ElseIf ChartType = ChartTypeEnum.Chart30Sec Then
                myindex = ActiveChartList.IndexOf(Me)
                If myindex >= 0 Then ActiveChartList.RemoveAt(myindex)
            Else
                myindex = ActivePreChartList.IndexOf(Me)
                If myindex >= 0 Then ActivePreChartList.RemoveAt(myindex)
            End If
            ' Moves the tick label back onto picChart with a transparent background.
            lblTickInfo.Parent = picChart
            lblTickInfo.BackColor = Color.Transparent
        Catch ex As Exception
            ErrorLog(Me.Name, "frmChart_Disposed", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Single-key shortcuts that call the matching menu handlers. Letters match either case. The
    ''' digits 0, 1, 2, 3 and 5 pick the tick and minute interval items, and + and - zoom.
    ''' </summary>
    Private Sub frmChart_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            If CStr(e.KeyChar) = "S" Or CStr(e.KeyChar) = "s" Then
                ShowStudiesToolStripMenuItem_Click(sender, e)
            ElseIf CStr(e.KeyChar) = "L" Or CStr(e.KeyChar) = "l" Then
                LineToolStripMenuItem_Click(sender, e)
            ElseIf CStr(e.KeyChar) = "B" Or CStr(e.KeyChar) = "b" Then
                BarOHLCToolStripMenuItem_Click(sender, e)
            ElseIf CStr(e.KeyChar) = "C" Or CStr(e.KeyChar) = "c" Then
                CandlestickToolStripMenuItem_Click(sender, e)
            ElseIf CStr(e.KeyChar) = "Z" Or CStr(e.KeyChar) = "z" Then
                ZOOMUNZOOMToolStripMenuItem_Click(sender, e)
            ElseIf CStr(e.KeyChar) = "O" Or CStr(e.KeyChar) = "o" Then
                ToolStripMenuItem9_Click(sender, e)
            ElseIf CStr(e.KeyChar) = "V" Or CStr(e.KeyChar) = "v" Then
                ShowVolumeToolStripMenuItem_Click(sender, e)
            ElseIf CStr(e.KeyChar) = "H" Or CStr(e.KeyChar) = "h" Then
                ShowHGridToolStripMenuItem_Click(sender, e)
            ElseIf CStr(e.KeyChar) = "T" Or CStr(e.KeyChar) = "t" Then
                ShowVGridToolStripMenuItem_Click(sender, e)
            ElseIf CStr(e.KeyChar) = "I" Or CStr(e.KeyChar) = "i" Then
                mnuSave_Click(sender, e)
            ElseIf CStr(e.KeyChar) = "0" Then
                TickToolStripMenuItem_Click(sender, e)
            ElseIf CStr(e.KeyChar) = "1" Then
                MinuteToolStripMenuItem_Click(sender, e)
            ElseIf CStr(e.KeyChar) = "2" Then
                MinuteToolStripMenuItem1_Click(sender, e)
            ElseIf CStr(e.KeyChar) = "3" Then
                MinuteToolStripMenuItem2_Click(sender, e)
            ElseIf CStr(e.KeyChar) = "5" Then
                MinuteToolStripMenuItem3_Click(sender, e)
            ElseIf CStr(e.KeyChar) = "+" Then
                mnuZoomPlus_Click(sender, e)
            ElseIf CStr(e.KeyChar) = "-" Then
                mnuZoomMinus_Click(sender, e)
            ElseIf CStr(e.KeyChar) = "a" Or CStr(e.KeyChar) = "A" Then
                mnuZoomReset_Click(sender, e)
            End If
        Catch ex As Exception
            ErrorLog(Me.Name, "frmChart_KeyPress", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Counts the studies that are not MA or BAND, since those two are not shown in the bottom
    ''' panel, and caps the count at 3. The volume panel gets one seventh of the height, and the
    ''' study panel one seventh per counted study, at least one seventh. With a height of 700 and
    ''' two such studies, volume is 100 and studies 200.
    ''' </summary>
    Private Sub frmChart_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            m_BottumStCount = 0
            For ic As Integer = 0 To StudyName.Count - 1
                If StudyName(ic) <> "MA" And StudyName(ic) <> "BAND" Then m_BottumStCount = m_BottumStCount + 1
            Next
            If m_BottumStCount > 3 Then m_BottumStCount = 3

            picVolume.Height = Me.DisplayRectangle.Height / 7
            If m_BottumStCount > 0 Then
                picStudy.Height = Me.DisplayRectangle.Height / 7 * m_BottumStCount
            Else
                picStudy.Height = Me.DisplayRectangle.Height / 7
            End If
            ' Redraws for the new size: historical charts with the end-of-day routine, 30-second
            ' and intraday charts with a full realtime redraw unless m_DontReDraw is set.
            If ChartType = ChartTypeEnum.ChartHis Then
                DrawChartEOD()
            ElseIf ChartType = ChartTypeEnum.Chart30Sec Or ChartType = ChartTypeEnum.ChartIntraday Then
                If Not m_DontReDraw Then DrawChartRealtime(True)
            End If
        Catch ex As Exception
            ErrorLog(Me.Name, "frmChart_Resize", ex.ToString)
        End Try
    End Sub
#End Region

#Region "Mouse Events"
    ''' <summary>
    ''' In trendline mode the first left click stores the starting bar and the second adds a
    ''' trendline. Otherwise the click shows the tick label at the cursor.
    ''' </summary>
    Private Sub picChart_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picChart.MouseDown
        Try
            If e.Button = MouseButtons.Left Then
                If TrendLine Then
                    ' X1Tmp of 0 marks that no start point has been chosen yet.
                    If X1Tmp = 0 Then
                        Label1.Text = "Selecting End Point for Trendline"
                        Try
                            ' The start is stored as a bar slot in view, not as a record number.
                            ' The record offset is added when the second click completes the line.
                            X1Tmp = e.X / DrawXWidth
                        Catch ex As Exception
                        End Try
                    Else
                        ' When Trendlines is empty the array is created with one slot and then
                        ' grown, so the first trendline lands at index 1 and index 0 stays empty.
                        If Trendlines Is Nothing Then ReDim Preserve Trendlines(0)
                        ReDim Preserve Trendlines(UBound(Trendlines) + 1)
                        ' The record of the bar clicked, as the readout takes it: slot n holds
                        ' record n - 1 + DataStartRec.
                        Trendlines(UBound(Trendlines)).X1Price = X1Tmp + DataStartRec - 1
                        Try
                            ' The end slot is rounded with CLng. With DrawXWidth 5, a click at X
                            ' 52 gives 10.4, rounded to 10, and with DataStartRec 100 the record
                            ' is 109.
                            Trendlines(UBound(Trendlines)).X2Price = CLng(e.X / DrawXWidth) + DataStartRec - 1
                        Catch ex As Exception
                        End Try
                        Label1.Text = ""
                        mnuTrendLines.Text = "Draw Trendline"
                        TrendLine = False
                        X1Tmp = 0
                        ' Resets trendline mode and calls the resize handler to redraw, so the new
                        ' line appears.
                        frmChart_Resize(sender, e)
                    End If
                Else
                    lblTickInfo.Visible = True
                    lblTickInfo.Left = e.X
                    lblTickInfo.Top = e.Y
                End If

            End If
        Catch ex As Exception
            ErrorLog(Me.Name, "picChart_MouseDown", ex.ToString)
        End Try
    End Sub
#End Region

End Class
