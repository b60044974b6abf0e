' Redraws the live chart as offscreen bitmaps and then swaps them into the price, volume and time
' picture boxes. The price pane can be a line, an OHLC bar chart or a filled-body bar chart, and
' each slot also gets a volume bar and, where the hour changes, a time label. Overlays follow in
' order: the price axis, reference lines, best-five bid and offer bars, trendlines, studies and
' the last-price tag. The scale used for this draw is then copied into form fields, and the window
' title is rebuilt. Every stage reads shared form state such as IntradayList, EODList,
' DataStartRec, High, Low and HighVol.
Option Strict Off
Option Explicit On

Partial Public Class frmChart
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws one frame from the form's current data. bUpdateStudyData is only passed on to
    ''' MyAllStudy. Most failures are logged and end the draw, unless m_bStopProcess is True, in
    ''' which case drawing carries on with whatever values were set so far.
    ''' </summary>
    Private Sub DrawChartRealtime(ByVal bUpdateStudyData As Boolean)


        Dim StartX As Single
        Dim StartY As Single
        Dim StartY1 As Single
        Dim EndX As Single
        Dim EndY As Single
        Dim EndY1 As Single
        Dim EndYV As Single

        Dim DrawYWidth As Single
        Dim DrawYWidthStudy As Single
        Dim DrawXWidth As Single
        Dim DrawYWidthV As Single
        Dim OriginY As Single


        Dim i As Single = 0
        Dim j As Single = 0
        Dim ii As Long

        Dim k As Single

        ' With updates switched off, or no intraday records past index 0, nothing is drawn and the
        ' picture boxes keep their last images.
        If UpdateChart = False Then Exit Sub
        If UBound(IntradayList) = 0 Then Exit Sub

        Dim j1 As Single
        Dim totVol As Long


        Dim DrawYWidth1 As Single
        Dim DrawYWidthV1 As Single


        Dim l, m, n As Single
        Dim e, f, g As Single
        Dim h As Single


        Try
            picChart.BackColor = cBackColor
            picStudy.BackColor = cBackColor
            picVolume.BackColor = cBackColor
            picTime.BackColor = cBackColor

            ' Widens the price range by 0.05% on each side so that the extremes do not sit on the
            ' pane edges. j, the padded low, becomes the price at the bottom edge for every y
            ' mapping below.
            i = CSng(High * (1 + 0.05 / 100))
            j = CSng(Low * (1 - 0.05 / 100))
            DrawYWidth1 = i - j
            ' A price p is drawn at y = OriginY - (p - j) * 10 * DrawYWidth, so j maps to the
            ' bottom and i maps to the top. For example, with High 100, Low 90 and a height of
            ' 500, i is 100.05, j is 89.955 and DrawYWidth is about 4.953. A price of 95 then
            ' lands at about y 250.
            DrawYWidth = picChart.Height / (DrawYWidth1 * 10)
            DrawYWidth1 = DrawYWidth

            ' A slot width is the usable width divided by the number of records drawn. Intraday
            ' keeps 70 pixels and EOD keeps 80 pixels for the axis. For example, a width of 1070,
            ' an upper bound of 200 and a DataStartRec of 101 give 1000 / 101, about 9.9 pixels
            ' per record.
            If DataStartRec > 5 Then
                If Interval = 0 Then
                    DrawXWidth = CSng((picChart.Width - 70) / (UBound(IntradayList) + 2 - DataStartRec))
                ElseIf Interval = 1 Then
                    DrawXWidth = CSng((picChart.Width - 80) / (UBound(EODList) + 2 - DataStartRec))
                ElseIf Interval > 1 Then
                    DrawXWidth = CSng((picChart.Width - 80) / (UBound(EODList) + 1 - DataStartRec))
                End If
            Else
                ' With DataStartRec of 5 or less, the width is split over the whole list rather
                ' than only the records from DataStartRec on.
                If Interval = 0 Then
                    DrawXWidth = CSng((picChart.Width - 70) / UBound(IntradayList))
                Else
                    DrawXWidth = CSng((picChart.Width - 80) / (UBound(EODList) + 1))
                End If
            End If
        Catch ex As Exception
            modSettings.ErrorLog("frmChart", "DrawChartRealtime1", ex.Message)
            If m_bStopProcess = False Then
                Exit Sub
            End If
        End Try

        Try
            j1 = CSng(HighVol)
            ' The tallest volume, HighVol, fills the volume pane. With HighVol 50000 and a height
            ' of 100, DrawYWidthV is 0.0002, so a volume of 25000 rises 50 pixels.
            DrawYWidthV = picVolume.Height / (j1 * 10)
            DrawYWidthV1 = DrawYWidthV

            OriginY = picChart.Height

            ' Every pane is drawn into a new bitmap and only shown once finished, so the screen
            ' never shows a half-drawn frame.
            Dim MyBitmap As Bitmap = New Bitmap(picChart.DisplayRectangle.Width, picChart.DisplayRectangle.Height)

            Dim gr As Graphics = Graphics.FromImage(MyBitmap)

            Dim TimeBitmap As Bitmap = New Bitmap(picTime.DisplayRectangle.Width, picTime.DisplayRectangle.Height)
            Dim grTime As Graphics = Graphics.FromImage(TimeBitmap)
            grTime.DrawLine(cLines, 0, 1, picTime.Width, 1)
            If Interval = 0 Then
                ' The time strip starts with the timestamp of record DataStartRec - 1, which is
                ' the point drawn at x 0.
                grTime.DrawString(IntradayList(DataStartRec - 1).mDateTime, chartFont, cTextColor, 0, 5)
            Else
                grTime.DrawString(EODList(DataStartRec - 1).mDate, chartFont, cTextColor, 0, 5)
            End If

            Dim VMyBitmap As Bitmap = New Bitmap(picVolume.DisplayRectangle.Width, picVolume.DisplayRectangle.Height)

            Dim grV As Graphics = Graphics.FromImage(VMyBitmap)

            If (ChartStyle = 0) Then

                'Line Chart

                If Interval = 0 Then
                    e = 0
                    ' The line starts at x 0 at the price of record DataStartRec - 1. This record
                    ' is only a starting point and gets no volume bar.
                    f = OriginY - (IntradayList(DataStartRec - 1).LTP - j) * 10 * DrawYWidth

                    ' Clamping DataStartRec to at least 1 keeps the ii - 1 lookups in the loop at
                    ' index 0 or above.
                    If DataStartRec < 1 Then DataStartRec = 1

                    gr.DrawLine(cLines, e, f, e, f)

                    ' Each record moves x right by one slot and draws a segment from the previous
                    ' point. The segment uses the up pen when the price is equal or higher, and
                    ' the down pen otherwise.
                    For ii = DataStartRec To UBound(IntradayList)
                        ' DoEvents lets the form handle messages mid-draw, so other handlers can
                        ' change the shared lists while this loop runs.
                        Application.DoEvents()
                        l = e
                        m = f
                        e = e + DrawXWidth
                        ' The loop's end bound is read only once, so this check stops the loop if
                        ' the list has become shorter during DoEvents.
                        If UBound(IntradayList) < ii Then Exit For
                        ' A record without a timestamp still uses up its slot, because x has
                        ' already moved. The next segment then starts from that empty slot at the
                        ' last drawn height.
                        If IntradayList(ii).mDateTime Is Nothing Then GoTo nextii
                        f = OriginY - (IntradayList(ii).LTP - j) * 10 * DrawYWidth

                        If IntradayList(ii).LTP >= IntradayList(ii - 1).LTP Then
                            gr.DrawLine(cUpColor, l, m, e, f)
                        Else
                            gr.DrawLine(cDownColor, l, m, e, f)
                        End If

                        ' A volume bar rises from the bottom of the volume pane at the same x as
                        ' the price point.
                        h = picVolume.Height - IntradayList(ii).LTV * 10 * DrawYWidthV
                        grV.DrawLine(cVolume, e, picVolume.Height, e, h)
                        ' An hour label, plus an optional vertical grid line, is drawn only at the
                        ' first record whose hour differs from the one before. This gives one
                        ' label per hour.
                        If Hour(IntradayList(ii - 1).mDateTime) <> Hour(IntradayList(ii).mDateTime) Then
                            grTime.DrawString(Hour(IntradayList(ii).mDateTime), chartFont, cTextColor, e, 5)
                            If ShowVGrid = True Then
                                gr.DrawLine(cGrid, e, picChart.Height, e, 0)
                            End If
                        End If
nextii:
                    Next ii

                Else
                    e = 0
                    Try
                        If DataStartRec < 1 Then DataStartRec = 1
                        ' EOD mode draws the line through closing prices. Its errors are logged
                        ' here and do not end the draw, so the overlays are still drawn.
                        f = OriginY - (EODList(DataStartRec - 1).Close - j) * 10 * DrawYWidth
                        gr.DrawLine(cLines, e, f, e, f)

                        For ii = DataStartRec To UBound(EODList)
                            Application.DoEvents()
                            l = e
                            m = f
                            e = e + DrawXWidth
                            f = OriginY - (EODList(ii).Close - j) * 10 * DrawYWidth

                            ' An equal close counts as up, the same as in the intraday line.
                            If EODList(ii).Close >= EODList(ii - 1).Close Then
                                gr.DrawLine(cUpColor, l, m, e, f)
                            Else
                                gr.DrawLine(cDownColor, l, m, e, f)
                            End If

                            h = picVolume.Height - EODList(ii).Volume * 10 * DrawYWidthV
                            grV.DrawLine(cVolume, e, picVolume.Height, e, h)
                            ' The hour test is applied to the EOD dates as well, so a label
                            ' appears only where the hour part of mDate changes.
                            If Hour(EODList(ii - 1).mDate) <> Hour(EODList(ii).mDate) Then
                                grTime.DrawString(Hour(EODList(ii).mDate), chartFont, cTextColor, e, 5)
                                If ShowVGrid = True Then
                                    gr.DrawLine(cGrid, e, picChart.Height, e, 0)
                                End If
                            End If

                        Next ii
                    Catch ex As Exception
                        modSettings.ErrorLog("frmChart", "DrawChartRealtime-1", ex.Message)
                    End Try

                End If


            End If

            ' Both bar styles always read EODList, whatever the interval.
            If (ChartStyle = 1) Then

                'Bar Chart

                e = 0
                ' An OHLC bar is a low-high stroke at x, an open tick half a slot to the left and
                ' a close tick half a slot to the right. Record DataStartRec - 1 always uses the up
                ' pen and sits at x 0, as on the line, so record DataStartRec is at one slot.
                m = OriginY - (EODList(DataStartRec - 1).Low - j) * 10 * DrawYWidth
                f = OriginY - (EODList(DataStartRec - 1).High - j) * 10 * DrawYWidth
                gr.DrawLine(cUpColor, e, m, e, f)

                f = OriginY - (EODList(DataStartRec - 1).Open - j) * 10 * DrawYWidth
                gr.DrawLine(cUpColor, e - DrawXWidth / 2, f, e, f)

                f = OriginY - (EODList(DataStartRec - 1).Close - j) * 10 * DrawYWidth
                gr.DrawLine(cUpColor, e, f, e + DrawXWidth / 2, f)

                ' The clamp comes after the DataStartRec - 1 reads above, and only makes sure the
                ' loop's ii - 1 lookups stay at index 0 or above.
                If DataStartRec < 1 Then DataStartRec = 1

                For ii = DataStartRec To UBound(EODList)
                    Application.DoEvents()
                    e = e + DrawXWidth
                    ' The colour depends on the close against the previous close, not on open
                    ' against close. A bar that closes below its own open can still use the up
                    ' pen.
                    If EODList(ii).Close >= EODList(ii - 1).Close Then

                        m = OriginY - (EODList(ii).Low - j) * 10 * DrawYWidth
                        f = OriginY - (EODList(ii).High - j) * 10 * DrawYWidth
                        gr.DrawLine(cUpColor, e, m, e, f)

                        f = OriginY - (EODList(ii).Open - j) * 10 * DrawYWidth
                        gr.DrawLine(cUpColor, e - DrawXWidth / 2, f, e, f)

                        f = OriginY - (EODList(ii).Close - j) * 10 * DrawYWidth
                        gr.DrawLine(cUpColor, e, f, e + DrawXWidth / 2, f)

                    Else

                        m = OriginY - (EODList(ii).Low - j) * 10 * DrawYWidth
                        f = OriginY - (EODList(ii).High - j) * 10 * DrawYWidth
                        gr.DrawLine(cDownColor, e, m, e, f)

                        f = OriginY - (EODList(ii).Open - j) * 10 * DrawYWidth
                        gr.DrawLine(cDownColor, e - DrawXWidth / 2, f, e, f)

                        f = OriginY - (EODList(ii).Close - j) * 10 * DrawYWidth
                        gr.DrawLine(cDownColor, e, f, e + DrawXWidth / 2, f)

                    End If

                    ' The volume bars and hour labels are the same as for the line chart, one per
                    ' bar slot.
                    h = picVolume.Height - EODList(ii).Volume * 10 * DrawYWidthV
                    grV.DrawLine(cVolume, e, picVolume.Height, e, h)
                    If Hour(EODList(ii - 1).mDate) <> Hour(EODList(ii).mDate) Then
                        grTime.DrawString(Hour(EODList(ii).mDate), chartFont, cTextColor, e, 5)
                        If ShowVGrid = True Then
                            gr.DrawLine(cGrid, e, picChart.Height, e, 0)
                        End If
                    End If


                Next ii


            End If

            ' The filled-bar style draws a high-low wick, plus a body filled between open and
            ' close. The body is half a slot wide and centred on the wick.
            If (ChartStyle = 2) Then

                'Bar colored Chart

                e = 0
                m = OriginY - (EODList(DataStartRec - 1).Low - j) * 10 * DrawYWidth
                f = OriginY - (EODList(DataStartRec - 1).High - j) * 10 * DrawYWidth
                gr.DrawLine(cUpColor, e, m, e, f)

                m = OriginY - (EODList(DataStartRec - 1).Open - j) * 10 * DrawYWidth
                f = OriginY - (EODList(DataStartRec - 1).Close - j) * 10 * DrawYWidth
                ' A higher price has a smaller y, so the body's top edge is at the larger of open
                ' and close. For example, open 102 and close 100 put the top at open's y, with a
                ' height of 2 * 10 * DrawYWidth. When open equals close, the height is 0.
                If EODList(DataStartRec - 1).Open > EODList(DataStartRec - 1).Close Then
                    Dim BarHeight As Single
                    BarHeight = (EODList(DataStartRec - 1).Open - EODList(DataStartRec - 1).Close) * 10 * DrawYWidth
                    gr.FillRectangle(cUpColorC, e - (DrawXWidth / 4), m, DrawXWidth / 2, BarHeight)
                Else
                    Dim BarHeight As Single
                    BarHeight = (EODList(DataStartRec - 1).Close - EODList(DataStartRec - 1).Open) * 10 * DrawYWidth
                    gr.FillRectangle(cUpColorC, e - (DrawXWidth / 4), f, DrawXWidth / 2, BarHeight)

                End If

                If DataStartRec < 1 Then DataStartRec = 1

                For ii = DataStartRec To UBound(EODList)
                    Application.DoEvents()
                    e = e + DrawXWidth
                    ' The wick pen and the body brush follow the close against the previous close.
                    ' cUpColorC and cDownColorC fill the bodies.
                    If EODList(ii).Close >= EODList(ii - 1).Close Then

                        m = OriginY - (EODList(ii).Low - j) * 10 * DrawYWidth
                        f = OriginY - (EODList(ii).High - j) * 10 * DrawYWidth
                        gr.DrawLine(cUpColor, e, m, e, f)

                        m = OriginY - (EODList(ii).Open - j) * 10 * DrawYWidth
                        f = OriginY - (EODList(ii).Close - j) * 10 * DrawYWidth
                        If EODList(ii).Open > EODList(ii).Close Then
                            Dim BarHeight As Single
                            BarHeight = (EODList(ii).Open - EODList(ii).Close) * 10 * DrawYWidth
                            gr.FillRectangle(cUpColorC, e - (DrawXWidth / 4), m, DrawXWidth / 2, BarHeight)
                        Else
                            Dim BarHeight As Single
                            BarHeight = (EODList(ii).Close - EODList(ii).Open) * 10 * DrawYWidth
                            gr.FillRectangle(cUpColorC, e - (DrawXWidth / 4), f, DrawXWidth / 2, BarHeight)

                        End If

                    Else

                        m = OriginY - (EODList(ii).Low - j) * 10 * DrawYWidth
                        f = OriginY - (EODList(ii).High - j) * 10 * DrawYWidth
                        gr.DrawLine(cDownColor, e, m, e, f)

                        m = OriginY - (EODList(ii).Open - j) * 10 * DrawYWidth
                        f = OriginY - (EODList(ii).Close - j) * 10 * DrawYWidth

                        If EODList(ii).Open > EODList(ii).Close Then
                            Dim BarHeight As Single
                            BarHeight = (EODList(ii).Open - EODList(ii).Close) * 10 * DrawYWidth
                            gr.FillRectangle(cDownColorC, e - (DrawXWidth / 4), m, DrawXWidth / 2, BarHeight)
                        Else
                            Dim BarHeight As Single
                            BarHeight = (EODList(ii).Close - EODList(ii).Open) * 10 * DrawYWidth
                            gr.FillRectangle(cDownColorC, e - (DrawXWidth / 4), f, DrawXWidth / 2, BarHeight)

                        End If

                    End If

                    h = picVolume.Height - EODList(ii).Volume * 10 * DrawYWidthV
                    grV.DrawLine(cVolume, e, picVolume.Height, e, h)
                    If Hour(EODList(ii - 1).mDate) <> Hour(EODList(ii).mDate) Then
                        grTime.DrawString(Hour(EODList(ii).mDate), chartFont, cTextColor, e, 5)
                        If ShowVGrid = True Then
                            gr.DrawLine(cGrid, e, picChart.Height, e, 0)
                        End If
                    End If


                Next ii

            End If

            Dim l1 As Single
            Dim StepVal1 As Long

            ' The vertical line at 60 pixels from the right edge separates the plot from the price
            ' axis labels.
            gr.DrawLine(cLines, picChart.Width - 60, 0, picChart.Width - 60, picChart.Height)

            ' StepVal is a form field, so it keeps its last value whenever CInt(DrawYWidth * 13)
            ' is 0. In the 100/90 example, 4.953 * 13 rounds to 64, so StepVal is CInt(10.095 /
            ' 64), which is 0, and it is then raised to 1.
            If (CInt(DrawYWidth * 13)) = 0 Then
            Else
                StepVal = CInt((i - j) / CInt(DrawYWidth * 13))
            End If

            If StepVal <= 1 Then
                StepVal = 1
            End If

            ' ii is a Long, so j and i are rounded to whole prices, and labels fall on whole
            ' numbers from the rounded low. Each label gets a 5-pixel tick and an optional
            ' horizontal grid line that stops 70 pixels from the right.
            For ii = j To i Step StepVal
                gr.DrawString(Format(ii, "00"), chartFont, cTextColor, picChart.Width - 50, OriginY - (ii - j) * 10 * DrawYWidth)
                gr.DrawLine(cLines, picChart.Width - 60, CInt(OriginY - (ii - j) * 10 * DrawYWidth), picChart.Width - 55, CInt(OriginY - (ii - j) * 10 * DrawYWidth))
                If ShowHGrid = True Then
                    gr.DrawLine(cGrid, 0, CInt(OriginY - (ii - j) * 10 * DrawYWidth), picChart.Width - 70, CInt(OriginY - (ii - j) * 10 * DrawYWidth))
                End If

            Next ii


            ' When ShowLines is on, the reference lines are drawn in cPriceLine, with a text label
            ' 12 pixels above each. ATP and the previous close are skipped when they are 0. The
            ' open line, taken from intraday record 0, is always drawn.
            If (ShowLines = True) Then

                If mATP <> 0 Then

                    gr.DrawLine(cPriceLine, 0, CInt(OriginY - (mATP - j) * 10 * DrawYWidth), picChart.Width - 60, CInt(OriginY - (mATP - j) * 10 * DrawYWidth))
                    gr.DrawString(Format(mATP, "0.00") & "(ATP)", chartFont, cTextColor, 0, CInt(OriginY - (mATP - j) * 10 * DrawYWidth - 12))
                End If

                If mPClose <> 0 Then

                    gr.DrawLine(cPriceLine, 0, CInt(OriginY - (mPClose - j) * 10 * DrawYWidth), picChart.Width - 60, CInt(OriginY - (mPClose - j) * 10 * DrawYWidth))
                    gr.DrawString(Format(mPClose, "0.00") & "(P.Close)", chartFont, cTextColor, 0, CInt(OriginY - (mPClose - j) * 10 * DrawYWidth - 12))
                End If

                gr.DrawLine(cPriceLine, 0, CInt(OriginY - (IntradayList(0).LTP - j) * 10 * DrawYWidth), picChart.Width - 60, CInt(OriginY - (IntradayList(0).LTP - j) * 10 * DrawYWidth))
                gr.DrawString(Format(IntradayList(0).LTP, "0.00") & "(Open)", chartFont, cTextColor, 0, CInt(OriginY - (IntradayList(0).LTP - j) * 10 * DrawYWidth - 12))

            End If

            ' The right end of the time strip shows the local clock at the moment of drawing.
            grTime.DrawString(Format(Now.Hour, "00") + ":" + Format(Now.Minute, "00") + ":" + Format(Now.Second, "00"), chartFont, cTextColor, picTime.Width - 60, 3)

            Dim B5Mult As Double
            Dim B5MaxQty As Double
            Dim B5MinQty As Double


            Try
                ' Each of the ten best bid and offer levels becomes a horizontal bar at its price.
                ' The bar extends left from the axis line, and its length is proportional to the
                ' quantity. Offers use the up pen and bids use the down pen.
                If ShowBidOffer = True Then
                    B5Mult = 0
                    B5MaxQty = 0
                    B5MinQty = 0
                    If B5MaxQty < Best5Bids.bidQty1 Then B5MaxQty = Best5Bids.bidQty1
                    If B5MaxQty < Best5Bids.bidQty2 Then B5MaxQty = Best5Bids.bidQty2
                    If B5MaxQty < Best5Bids.bidQty3 Then B5MaxQty = Best5Bids.bidQty3
                    If B5MaxQty < Best5Bids.bidQty4 Then B5MaxQty = Best5Bids.bidQty4
                    If B5MaxQty < Best5Bids.bidQty5 Then B5MaxQty = Best5Bids.bidQty5

                    If B5MaxQty < Best5Offers.OfferQty1 Then B5MaxQty = Best5Offers.OfferQty1
                    If B5MaxQty < Best5Offers.OfferQty2 Then B5MaxQty = Best5Offers.OfferQty2
                    If B5MaxQty < Best5Offers.OfferQty3 Then B5MaxQty = Best5Offers.OfferQty3
                    If B5MaxQty < Best5Offers.OfferQty4 Then B5MaxQty = Best5Offers.OfferQty4
                    If B5MaxQty < Best5Offers.OfferQty5 Then B5MaxQty = Best5Offers.OfferQty5

                    ' The minimum search starts from the first bid quantity rather than 0, so it
                    ' finds the smallest real quantity among the ten.
                    B5MinQty = Best5Bids.bidQty1
                    If B5MinQty > Best5Bids.bidQty2 Then B5MinQty = Best5Bids.bidQty2
                    If B5MinQty > Best5Bids.bidQty3 Then B5MinQty = Best5Bids.bidQty3
                    If B5MinQty > Best5Bids.bidQty4 Then B5MinQty = Best5Bids.bidQty4
                    If B5MinQty > Best5Bids.bidQty5 Then B5MinQty = Best5Bids.bidQty5

                    If B5MinQty > Best5Offers.OfferQty1 Then B5MinQty = Best5Offers.OfferQty1
                    If B5MinQty > Best5Offers.OfferQty2 Then B5MinQty = Best5Offers.OfferQty2
                    If B5MinQty > Best5Offers.OfferQty3 Then B5MinQty = Best5Offers.OfferQty3
                    If B5MinQty > Best5Offers.OfferQty4 Then B5MinQty = Best5Offers.OfferQty4
                    If B5MinQty > Best5Offers.OfferQty5 Then B5MinQty = Best5Offers.OfferQty5

                    B5MaxQty = B5MaxQty - B5MinQty
                    ' The spread between the largest and smallest of the ten quantities maps to 6%
                    ' of the plot width. With max 5000, min 1000 and a plot width of 1000, B5Mult
                    ' is 0.015, so a quantity of 5000 draws a 75 pixel bar. Ten equal quantities have
                    ' no spread, and B5Mult stays 0.
                    If B5MaxQty > 0 Then B5Mult = ((picChart.Width - 60) * 0.06 / B5MaxQty)

                    ' With B5Mult at 0, every bar has zero length and ends on the axis line.
                    f = OriginY - (Best5Offers.OfferPrice1 - j) * 10 * DrawYWidth
                    l = (picChart.Width - 60) - (B5Mult * Best5Offers.OfferQty1)
                    gr.DrawLine(cUpColor, l, f, picChart.Width - 60, f)

                    f = OriginY - (Best5Offers.OfferPrice2 - j) * 10 * DrawYWidth
                    l = (picChart.Width - 60) - (B5Mult * Best5Offers.OfferQty2)
                    gr.DrawLine(cUpColor, l, f, picChart.Width - 60, f)

                    f = OriginY - (Best5Offers.OfferPrice3 - j) * 10 * DrawYWidth
                    l = (picChart.Width - 60) - (B5Mult * Best5Offers.OfferQty3)
                    gr.DrawLine(cUpColor, l, f, picChart.Width - 60, f)

                    f = OriginY - (Best5Offers.OfferPrice4 - j) * 10 * DrawYWidth
                    l = (picChart.Width - 60) - (B5Mult * Best5Offers.OfferQty4)
                    gr.DrawLine(cUpColor, l, f, picChart.Width - 60, f)

                    f = OriginY - (Best5Offers.OfferPrice5 - j) * 10 * DrawYWidth
                    l = (picChart.Width - 60) - (B5Mult * Best5Offers.OfferQty5)
                    gr.DrawLine(cUpColor, l, f, picChart.Width - 60, f)

                    f = OriginY - (Best5Bids.bidPrice1 - j) * 10 * DrawYWidth
                    l = (picChart.Width - 60) - (B5Mult * Best5Bids.bidQty1)
                    gr.DrawLine(cDownColor, l, f, picChart.Width - 60, f)

                    f = OriginY - (Best5Bids.bidPrice2 - j) * 10 * DrawYWidth
                    l = (picChart.Width - 60) - (B5Mult * Best5Bids.bidQty2)
                    gr.DrawLine(cDownColor, l, f, picChart.Width - 60, f)

                    f = OriginY - (Best5Bids.bidPrice3 - j) * 10 * DrawYWidth
                    l = (picChart.Width - 60) - (B5Mult * Best5Bids.bidQty3)
                    gr.DrawLine(cDownColor, l, f, picChart.Width - 60, f)

                    f = OriginY - (Best5Bids.bidPrice4 - j) * 10 * DrawYWidth
                    l = (picChart.Width - 60) - (B5Mult * Best5Bids.bidQty4)
                    gr.DrawLine(cDownColor, l, f, picChart.Width - 60, f)

                    f = OriginY - (Best5Bids.bidPrice5 - j) * 10 * DrawYWidth
                    l = (picChart.Width - 60) - (B5Mult * Best5Bids.bidQty5)
                    gr.DrawLine(cDownColor, l, f, picChart.Width - 60, f)

                End If
            Catch ex As Exception
                modSettings.ErrorLog("frmChart", "DrawChartRealtime2", ex.ToString)
                If m_bStopProcess = False Then
                    Exit Sub
                End If
            End Try

            Try
                If Not Trendlines Is Nothing Then
                    ' Index 0 of Trendlines is skipped. Only entries 1 to the upper bound are
                    ' drawn, in cLineStudy.
                    For ii = 1 To UBound(Trendlines)
                        Application.DoEvents()
                        ' X1Price and X2Price are record indexes into the data lists, not prices,
                        ' drawn where their bars are: record DataStartRec at one slot.
                        l = DrawXWidth * (Trendlines(ii).X1Price - DataStartRec + 1)
                        e = DrawXWidth * (Trendlines(ii).X2Price - DataStartRec + 1)
                        ' The line's ends use the same price field as the chart style. Intraday
                        ' uses LTP and the EOD line uses Close.
                        If Interval = 0 Then
                            m = OriginY - (IntradayList(Trendlines(ii).X1Price).LTP - j) * 10 * DrawYWidth
                            f = OriginY - (IntradayList(Trendlines(ii).X2Price).LTP - j) * 10 * DrawYWidth
                        Else
                            If ChartStyle = 0 Then
                                m = OriginY - (EODList(Trendlines(ii).X1Price).Close - j) * 10 * DrawYWidth
                                f = OriginY - (EODList(Trendlines(ii).X2Price).Close - j) * 10 * DrawYWidth
                            Else
                                ' In the bar styles, a rising trendline runs from the first bar's
                                ' low to the second bar's high, and a falling or flat one runs
                                ' from high to low.
                                If EODList(Trendlines(ii).X1Price).Close < EODList(Trendlines(ii).X2Price).Close Then
                                    m = OriginY - (EODList(Trendlines(ii).X1Price).Low - j) * 10 * DrawYWidth
                                    f = OriginY - (EODList(Trendlines(ii).X2Price).High - j) * 10 * DrawYWidth
                                Else
                                    m = OriginY - (EODList(Trendlines(ii).X1Price).High - j) * 10 * DrawYWidth
                                    f = OriginY - (EODList(Trendlines(ii).X2Price).Low - j) * 10 * DrawYWidth
                                End If
                            End If
                        End If
                        gr.DrawLine(cLineStudy, l, m, e, f)
                    Next ii
                End If
            Catch ex As Exception
                ' Any error clears the trendlines to a single empty entry, so the same failure
                ' does not recur on every redraw.
                ReDim Trendlines(0)
                modSettings.ErrorLog("frmChart", "DrawChartRealtime3", ex.ToString)
                If m_bStopProcess = False Then
                    Exit Sub
                End If
            End Try

            ' The studies read their data from DataStartRec, the record drawn at one slot, as the
            ' history chart's do, so each value is drawn on its own bar.
            ' The study pane stays in use if it is already visible or at least one study is named.
            ' Otherwise it is hidden.
            If ShowStudy = True And (picStudy.Visible = True Or StudyName.Count >= 1) Then
                MyAllStudy(gr, DrawXWidth, DrawYWidth, OriginY, j, bUpdateStudyData, DataStartRec)
            Else
                picStudy.Visible = False
            End If

            ' The last-price tag uses record UBound - 1 and compares it with UBound - 2 to choose
            ' its colour. It needs at least three intraday records, and it sits on a black box
            ' over the axis at the price's height.
            If (IntradayList(UBound(IntradayList) - 1).LTP >= IntradayList(UBound(IntradayList) - 2).LTP) Then
                gr.FillRectangle(Brushes.Black, picChart.Width - 52, CInt(OriginY - (IntradayList(UBound(IntradayList) - 1).LTP - j) * 10 * DrawYWidth) - 10, 45, 15)
                gr.DrawString(Format(IntradayList(UBound(IntradayList) - 1).LTP, "0.00"), chartFont1, cUpColorC, picChart.Width - 50, CInt(OriginY - (IntradayList(UBound(IntradayList) - 1).LTP - j) * 10 * DrawYWidth) - 10)
            Else
                gr.FillRectangle(Brushes.Black, picChart.Width - 52, CInt(OriginY - (IntradayList(UBound(IntradayList) - 1).LTP - j) * 10 * DrawYWidth) - 10, 45, 15)
                gr.DrawString(Format(IntradayList(UBound(IntradayList) - 1).LTP, "0.00"), chartFont1, cDownColorC, picChart.Width - 50, CInt(OriginY - (IntradayList(UBound(IntradayList) - 1).LTP - j) * 10 * DrawYWidth) - 10)
            End If

            Dim tmpString As String = ""
            Dim l2 As Long = 0

            ' StepVal1 works out to HighVol * 20 divided by the volume pane's height. With HighVol
            ' 50000 and a height of 100, it is 10000.
            If DrawYWidthV = 0 Or (HighVol = 0) Then
                StepVal1 = 1
            Else
                StepVal1 = CLng(HighVol / (HighVol * 10 * DrawYWidthV) * 20)
            End If

            ' Taking away every digit after the first rounds the step down to its leading digit.
            ' For example, 12345 becomes 12345 - 2345, which is 10000, and 7 stays 7 because it
            ' has one digit.
            tmpString = CStr(StepVal1)
            If tmpString.Length > 1 Then
                tmpString = tmpString.Substring(1)
                l2 = StepVal1 - CLng(tmpString)
            Else
                l2 = StepVal1
            End If

            'Code to make HighVol in round factor
            If HighVol < 1000 Then
                StepVal1 = 100
            ElseIf HighVol < 10000 Then
                StepVal1 = 1000
            ElseIf HighVol < 50000 Then
                StepVal1 = 5000
            ElseIf HighVol < 100000 Then
                StepVal1 = 10000
            ElseIf HighVol < 500000 Then
                StepVal1 = 50000
            ElseIf HighVol < 1000000 Then
                StepVal1 = 100000
            ElseIf HighVol < 5000000 Then
                StepVal1 = 500000
            Else
                StepVal1 = 1000000
            End If

            grV.DrawLine(cLines, 0, 0, picVolume.Width - 60, 0)
            grV.DrawLine(cLines, picVolume.Width - 60, 0, picVolume.Width - 60, picVolume.Height)

            ' A step of 0 or less is raised to 1, because a For loop with Step 0 would never end.
            If l2 <= 0 Then l2 = 1

            ' The volume labels run from 0 to HighVol in steps of l2. They are placed on the same
            ' scale as the volume bars, so a label of HighVol sits at the top of the pane.
            For ii = 0 To HighVol Step l2
                grV.DrawString(ii, chartFont, cTextColor, picVolume.Width - 50, picVolume.Height - ii * 10 * DrawYWidthV)
            Next

            ' The graphics objects are released before the bitmaps are shown. The old images are
            ' disposed only after the new ones are assigned, so no picture box ever holds a
            ' disposed image.
            gr.Dispose() : grTime.Dispose() : grV.Dispose()
            Dim oldImages() As Image = {picTime.Image, picVolume.Image, picChart.Image}
            picTime.Image = TimeBitmap
            picVolume.Image = VMyBitmap
            picChart.Image = MyBitmap
            For Each oldImage As Image In oldImages
                If oldImage IsNot Nothing Then oldImage.Dispose()
            Next

        Catch ex As Exception
            modSettings.ErrorLog("frmChart", "DrawChartRealtime Main", ex.ToString)
            If m_bStopProcess = False Then
                Exit Sub
            End If
        End Try

        ' The locals shadow form fields with the same names, so Me. is needed to store the last
        ' drawn point and this draw's scales in the fields.
        Me.StartX = l
        Me.StartY = m
        ' n, g and DrawYWidthStudy are never assigned in this method, so these fields are set to
        ' 0.
        Me.StartY1 = n
        Me.EndX = e
        Me.EndY = f
        Me.EndY1 = g
        Me.EndYV = h
        Me.DrawYWidth = DrawYWidth
        Me.DrawYWidthStudy = DrawYWidthStudy
        Me.DrawXWidth = DrawXWidth
        Me.DrawYWidthV = DrawYWidthV
        Me.OriginY = OriginY
        ' dDisplayLow keeps the padded low at the bottom edge. Together with DrawYWidth and
        ' OriginY, it gives this frame's mapping between price and pixel.
        Me.dDisplayLow = j

        ' Layout is resumed only on the first draw that gets this far. After that, RedrawAlready
        ' stops it being resumed again.
        If RedrawAlready = False Then

            Me.ResumeLayout()
            Me.RedrawAlready = True

        End If

        Try

            ' When ChartType is 1, the title shows the last LTP, LTV and time of record UBound -
            ' 1. Otherwise it shows T- followed by m_PreviousDay. Both forms add RT-Tick for
            ' interval 0, or RT- plus the interval in minutes, and then ZoomInfo.
            If (ChartType = 1) Then

                If Interval = 0 Then
                    Me.Text = Trim("[" & ScripToken & "]" & Symbol & " " & Format(IntradayList(UBound(IntradayList) - 1).LTP, "0.00") & " / " & _
                                    IntradayList(UBound(IntradayList) - 1).LTV & " - " & IntradayList(UBound(IntradayList) - 1).mDateTime & _
                                     " [RT-Tick] " & ZoomInfo)
                Else
                    Me.Text = Trim("[" & ScripToken & "]" & Symbol & " " & Format(IntradayList(UBound(IntradayList) - 1).LTP, "0.00") & " / " & _
                                    IntradayList(UBound(IntradayList) - 1).LTV & " - " & IntradayList(UBound(IntradayList) - 1).mDateTime & _
                                     " [RT-" & "" & Interval & " Minute" & "] " & ZoomInfo)
                End If
            Else
                If Interval = 0 Then
                    Me.Text = Trim("[" & ScripToken & "]" & Symbol & " " & "T-" & m_PreviousDay & _
                                     " [RT-Tick] " & ZoomInfo)
                Else
                    Me.Text = Trim("[" & ScripToken & "]" & Symbol & " " & "T-" & m_PreviousDay & _
                                     " [RT-" & "" & Interval & " Minute" & "] " & ZoomInfo)
                End If

            End If

        Catch ex As Exception
            modSettings.ErrorLog("frmChart", "DrawChartRealtime17", ex.ToString)
            If m_bStopProcess = False Then
                Exit Sub
            End If
        End Try

    End Sub


End Class
