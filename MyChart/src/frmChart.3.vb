' Parses a comma-separated end-of-day price series into EODList and renders it as a line, bar or
' candle chart, with matching volume and date panels. LoadDataEOD fills EODList and the form-level
' High, Low and HighVol, then calls DrawChartEOD, which builds its price and volume scales from
' those values, so the load must come first. DrawChartEOD draws records from DataStartRec - 1 to
' the last filled record into off-screen bitmaps, adds axis labels, trendlines and studies, then
' swaps the bitmaps into the picture boxes. Study_MovingAVG draws a moving average read from the
' symbol's data file; given the chart's slot width, scale, origin and low, its points land on the
' same slots as the bars.
Imports TASDK

Partial Public Class frmChart
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Data holds six fields per record in the order date, open, high, low, close, volume. A string
    ''' shorter than 100 characters returns before anything is parsed or drawn, but the title has
    ''' already been reset to the symbol.
    ''' </summary>
    Private Sub LoadDataEOD(ByVal Data As String)
        Dim I As Integer
        Dim rc As Integer = 0
        Dim chartFont As New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Try
            frmTick.ChartType = 0
            Me.Text = Trim(Symbol)

            If Len(Data) < 100 Then
                Exit Sub
            End If


            Dim arData() As String = Split(Data, ",")

            ' Here / is floating division, so 60 fields give a bound of 10: eleven slots for ten
            ' records, with the last slot left unfilled. That spare slot is why the title and the
            ' drawing loops treat UBound(EODList) - 1 as the last record.
            ReDim Preserve EODList((UBound(arData) + 1) / 6)

            High = 0
            Low = 0
            HighVol = 0

            ' The field count must be a multiple of six. A trailing partial record reads past the
            ' end of arData, and the Catch logs the error, so nothing is drawn.
            For I = 0 To UBound(arData) Step 6
                EODList(rc).mDate = arData(I)
                EODList(rc).Open = arData(I + 1)
                EODList(rc).High = arData(I + 2)
                EODList(rc).Low = arData(I + 3)
                EODList(rc).Close = arData(I + 4)
                EODList(rc).Volume = arData(I + 5)

                ' Low starts at 0 as a not-yet-set marker, so the first record always sets it.
                ' High and HighVol simply start at 0, which works when prices and volumes are
                ' positive.
                If EODList(rc).Low < Low Or Low = 0 Then
                    Low = EODList(rc).Low
                End If
                If EODList(rc).High > High Then
                    High = EODList(rc).High
                End If

                If EODList(rc).Volume > HighVol Then
                    HighVol = EODList(rc).Volume
                End If

                rc = rc + 1
            Next
            FinalEODList = EODList
            ' Both bounds are whole units, Low cut and High above it, so the axis loop starts on an integer price.
            Low = Int(Low)
            High = Int(High) + 1

            ' Uses UBound - 1, the last filled record, because the ReDim left one spare slot.
            Me.Text = Trim(Symbol & " - " & EODList(UBound(EODList) - 1).mDate & " - " & EODList(UBound(EODList) - 1).Close & " (" & EODList(UBound(EODList) - 1).Volume & ") [EOD] " & ZoomInfo)

            Call DrawChartEOD()

        Catch ex As Exception
            ' Errors, including malformed data, are logged under this form's name. DrawChartEOD is
            ' not reached, so the panels keep their previous images.
            ErrorLog(Me.Name, "LoadDataEOD", ex.ToString)
        End Try
    End Sub
    Private Sub DrawChartEOD()
        Dim I As Long

        picChart.BackColor = cBackColor
        picStudy.BackColor = cBackColor
        picVolume.BackColor = cBackColor
        picTime.BackColor = cBackColor

        ' Every price is mapped as OriginY - (price - Low) * 10 * DrawYWidth, so DrawYWidth is
        ' pixels per tenth of a price unit. A 400 px panel with Low 10 and High 30 gives 400 / 200
        ' = 2, and price 20 lands at 400 - 200 = 200: Low sits at the bottom and High at the top.
        Dim hs As Single = High - Low
        hs = picChart.Height / (hs * 10)
        DrawYWidth = hs
        dDisplayLow = Low

        Try
            If EODList Is Nothing Then
                Exit Sub
            End If
            ' One slot per record from DataStartRec to the last bound, with 70 px kept free for
            ' the price axis drawn at Width - 60. A 570 px panel with UBound 101 and DataStartRec
            ' 1 gives 500 / 100 = 5 px per record.
            DrawXWidth = ((picChart.Width - 70) / (UBound(EODList) - DataStartRec))
        Catch ex As Exception
        End Try


        ' Volume uses the same tenth scale against HighVol, so the largest volume's bar reaches
        ' exactly the top of the volume panel.
        hs = HighVol
        hs = picVolume.Height / (hs * 10)
        DrawYWidthV = hs

        ' The bottom edge of the price panel is where the Low price is drawn.
        OriginY = picChart.Height

        Try
            ' Everything is drawn into off-screen bitmaps first and swapped in at the end, so the
            ' panels never show a half-drawn chart.
            Dim myBitmap As New Bitmap(picChart.DisplayRectangle.Width, picChart.DisplayRectangle.Height)
            Dim objGraphics As Graphics = Graphics.FromImage(myBitmap)

            Dim myBitmapT As New Bitmap(picTime.DisplayRectangle.Width, picTime.DisplayRectangle.Height)
            Dim objGraphicsT As Graphics = Graphics.FromImage(myBitmapT)
            objGraphicsT.DrawLine(cLines, 0, 1, picTime.Width, 1)
            ' Record DataStartRec - 1 is the anchor drawn at x 0, here and in all three styles, so
            ' DataStartRec must be at least 1.
            objGraphicsT.DrawString(EODList(DataStartRec - 1).mDate, chartFont, cTextColor, 0, 5)


            Dim myBitmapV As New Bitmap(picVolume.DisplayRectangle.Width, picVolume.DisplayRectangle.Height)
            Dim objGraphicsV As Graphics = Graphics.FromImage(myBitmapV)
            Dim myBitmapS As New Bitmap(picStudy.DisplayRectangle.Width, picStudy.DisplayRectangle.Height)
            Dim objGraphicsS As Graphics = Graphics.FromImage(myBitmapS)

            If ChartStyle = 0 Then
                'LINE
                EndX = 0
                ' The anchor record gives the starting point. The loop then begins at DataStartRec
                ' so each step can compare its close with the previous one, and it ends at UBound
                ' - 1, the last filled record.
                EndY = OriginY - ((EODList(DataStartRec - 1).Close - Low) * 10 * DrawYWidth)

                objGraphics.DrawLine(cLines, EndX, EndY, EndX, EndY)
                For I = DataStartRec To UBound(EODList) - 1
                    StartX = EndX
                    StartY = EndY
                    EndX = EndX + DrawXWidth
                    EndY = OriginY - ((EODList(I).Close - Low) * 10 * DrawYWidth)
                    ' Colour follows the change from the previous close; an unchanged close counts
                    ' as up.
                    If EODList(I).Close >= EODList(I - 1).Close Then
                        objGraphics.DrawLine(cUpColor, StartX, StartY, EndX, EndY)
                    Else
                        objGraphics.DrawLine(cDownColor, StartX, StartY, EndX, EndY)
                    End If
                    'Volume
                    EndYV = picVolume.Height - (EODList(I).Volume * 10 * DrawYWidthV)
                    objGraphicsV.DrawLine(cVolume, EndX, picVolume.Height, EndX, EndYV)

                    ' Compares the last four characters of consecutive date strings. When they
                    ' change, the new four characters are written at this x in the time panel and,
                    ' if enabled, a full-height vertical grid line marks the spot.
                    If Not Mid(EODList(I - 1).mDate, Len(EODList(I - 1).mDate) - 3, 4) = Mid(EODList(I).mDate, Len(EODList(I).mDate) - 3, 4) Then
                        objGraphicsT.DrawString(Mid(EODList(I).mDate, Len(EODList(I).mDate) - 3, 4), chartFont, cTextColor, EndX, 5)
                        If ShowVGrid = True Then
                            objGraphics.DrawLine(cGrid, EndX, picChart.Height, EndX, 0)
                        End If
                    End If
                Next
            End If

            If ChartStyle = 1 Then
                'BAR
                EndX = 0

                ' Bar style: a high-low stick, with the open as a half-slot tick to the left and
                ' the close as one to the right. The anchor has no previous close, so it is always
                ' drawn in the up colour.
                StartY = OriginY - ((EODList(DataStartRec - 1).Low - Low) * 10 * DrawYWidth)
                EndY = OriginY - ((EODList(DataStartRec - 1).High - Low) * 10 * DrawYWidth)

                objGraphics.DrawLine(cUpColor, EndX, StartY, EndX, EndY)

                EndY = OriginY - ((EODList(DataStartRec - 1).Open - Low) * 10 * DrawYWidth)
                objGraphics.DrawLine(cUpColor, EndX - (DrawXWidth / 2), EndY, EndX, EndY)

                EndY = OriginY - ((EODList(DataStartRec - 1).Close - Low) * 10 * DrawYWidth)
                objGraphics.DrawLine(cUpColor, EndX, EndY, EndX + (DrawXWidth / 2), EndY)


                For I = DataStartRec To UBound(EODList) - 1
                    EndX = EndX + DrawXWidth

                    ' Same colour rule as the line style: close at or above the previous close is
                    ' up.
                    If EODList(I).Close >= EODList(I - 1).Close Then
                        StartY = OriginY - ((EODList(I).Low - Low) * 10 * DrawYWidth)
                        EndY = OriginY - ((EODList(I).High - Low) * 10 * DrawYWidth)
                        objGraphics.DrawLine(cUpColor, EndX, StartY, EndX, EndY)

                        EndY = OriginY - ((EODList(I).Open - Low) * 10 * DrawYWidth)
                        objGraphics.DrawLine(cUpColor, EndX - (DrawXWidth / 2), EndY, EndX, EndY)

                        EndY = OriginY - ((EODList(I).Close - Low) * 10 * DrawYWidth)
                        objGraphics.DrawLine(cUpColor, EndX, EndY, EndX + (DrawXWidth / 2), EndY)

                    Else
                        StartY = OriginY - ((EODList(I).Low - Low) * 10 * DrawYWidth)
                        EndY = OriginY - ((EODList(I).High - Low) * 10 * DrawYWidth)
                        objGraphics.DrawLine(cDownColor, EndX, StartY, EndX, EndY)

                        EndY = OriginY - ((EODList(I).Open - Low) * 10 * DrawYWidth)

                        objGraphics.DrawLine(cDownColor, EndX - (DrawXWidth / 2), EndY, EndX, EndY)

                        EndY = OriginY - ((EODList(I).Close - Low) * 10 * DrawYWidth)
                        objGraphics.DrawLine(cDownColor, EndX, EndY, EndX + (DrawXWidth / 2), EndY)
                    End If
                    'Volume
                    EndYV = picVolume.Height - (EODList(I).Volume * 10 * DrawYWidthV)
                    objGraphicsV.DrawLine(cVolume, EndX, picVolume.Height, EndX, EndYV)
                    If Not Mid(EODList(I - 1).mDate, Len(EODList(I - 1).mDate) - 3, 4) = Mid(EODList(I).mDate, Len(EODList(I).mDate) - 3, 4) Then
                        objGraphicsT.DrawString(Mid(EODList(I).mDate, Len(EODList(I).mDate) - 3, 4), chartFont, cTextColor, EndX, 5)
                        If ShowVGrid = True Then
                            objGraphics.DrawLine(cGrid, EndX, picChart.Height, EndX, 0)
                        End If
                    End If
                Next
            End If

            If ChartStyle = 2 Then
                'CANDLE
                EndX = 0

                ' Candle style: a high-low wick plus a body half a slot wide, centred on x (from x
                ' - DrawXWidth / 4). Body colour follows the close against the previous close, not
                ' open against close.
                StartY = OriginY - ((EODList(DataStartRec - 1).Low - Low) * 10 * DrawYWidth)
                EndY = OriginY - ((EODList(DataStartRec - 1).High - Low) * 10 * DrawYWidth)
                objGraphics.DrawLine(cUpColor, EndX, StartY, EndX, EndY)

                StartY = OriginY - ((EODList(DataStartRec - 1).Open - Low) * 10 * DrawYWidth)
                EndY = OriginY - ((EODList(DataStartRec - 1).Close - Low) * 10 * DrawYWidth)

                ' FillRectangle needs a top edge and a positive height. The higher of open and
                ' close has the smaller y, so a falling day starts the body at the open's y
                ' (StartY) and a rising day at the close's y (EndY). For example, open 12, close
                ' 10 and DrawYWidth 2 give a 40 px body running down from the open.
                If EODList(DataStartRec - 1).Open > EODList(DataStartRec - 1).Close Then
                    Dim diff As Single = (EODList(DataStartRec - 1).Open - EODList(DataStartRec - 1).Close) * 10 * DrawYWidth
                    objGraphics.FillRectangle(cUpColorC, EndX - (DrawXWidth / 4), StartY, DrawXWidth / 2, diff)
                Else
                    Dim diff As Single = (EODList(DataStartRec - 1).Close - EODList(DataStartRec - 1).Open) * 10 * DrawYWidth
                    objGraphics.FillRectangle(cUpColorC, EndX - (DrawXWidth / 4), EndY, DrawXWidth / 2, diff)
                End If

                For I = DataStartRec To UBound(EODList) - 1
                    EndX = EndX + DrawXWidth

                    If EODList(I).Close >= EODList(I - 1).Close Then
                        StartY = OriginY - ((EODList(I).Low - Low) * 10 * DrawYWidth)
                        EndY = OriginY - ((EODList(I).High - Low) * 10 * DrawYWidth)
                        objGraphics.DrawLine(cUpColor, EndX, StartY, EndX, EndY)

                        StartY = OriginY - ((EODList(I).Open - Low) * 10 * DrawYWidth)
                        EndY = OriginY - ((EODList(I).Close - Low) * 10 * DrawYWidth)

                        If EODList(I).Open > EODList(I).Close Then
                            Dim diff As Single = (EODList(I).Open - EODList(I).Close) * 10 * DrawYWidth
                            objGraphics.FillRectangle(cUpColorC, EndX - (DrawXWidth / 4), StartY, DrawXWidth / 2, diff)
                        Else
                            Dim diff As Single = (EODList(I).Close - EODList(I).Open) * 10 * DrawYWidth
                            objGraphics.FillRectangle(cUpColorC, EndX - (DrawXWidth / 4), EndY, DrawXWidth / 2, diff)
                        End If
                    Else
                        StartY = OriginY - ((EODList(I).Low - Low) * 10 * DrawYWidth)
                        EndY = OriginY - ((EODList(I).High - Low) * 10 * DrawYWidth)
                        objGraphics.DrawLine(cDownColor, EndX, StartY, EndX, EndY)

                        StartY = OriginY - ((EODList(I).Open - Low) * 10 * DrawYWidth)
                        EndY = OriginY - ((EODList(I).Close - Low) * 10 * DrawYWidth)

                        If EODList(I).Open > EODList(I).Close Then
                            Dim diff As Single = (EODList(I).Open - EODList(I).Close) * 10 * DrawYWidth
                            objGraphics.FillRectangle(cDownColorC, EndX - (DrawXWidth / 4), StartY, DrawXWidth / 2, diff)
                        Else
                            Dim diff As Single = (EODList(I).Close - EODList(I).Open) * 10 * DrawYWidth
                            objGraphics.FillRectangle(cDownColorC, EndX - (DrawXWidth / 4), EndY, DrawXWidth / 2, diff)
                        End If
                    End If
                    'Volume
                    EndYV = picVolume.Height - (EODList(I).Volume * 10 * DrawYWidthV)
                    objGraphicsV.DrawLine(cVolume, EndX, picVolume.Height, EndX, EndYV)
                    If Not Mid(EODList(I - 1).mDate, Len(EODList(I - 1).mDate) - 3, 4) = Mid(EODList(I).mDate, Len(EODList(I).mDate) - 3, 4) Then
                        objGraphicsT.DrawString(Mid(EODList(I).mDate, Len(EODList(I).mDate) - 3, 4), chartFont, cTextColor, EndX, 5)
                        If ShowVGrid = True Then
                            objGraphics.DrawLine(cGrid, EndX, picChart.Height, EndX, 0)
                        End If
                    End If
                Next
            End If

            ' This vertical line separates the plot from the price labels to its right.
            objGraphics.DrawLine(cLines, picChart.Width - 60, 0, picChart.Width - 60, picChart.Height)

            ' StepVal is the label step in whole price units, and any result up to 2 becomes 1.
            ' With Low 10, High 30 and DrawYWidth 2, 20 / 200 rounds to 0, so every unit from 10
            ' to 30 gets a label, each one 20 px apart.
            StepVal = CInt((High - Low) / CInt((DrawYWidth * 100)))
            If StepVal <= 2 Then
                StepVal = 1
            End If

            ' Low and High were cut to whole units in LoadDataEOD, so each label falls on an
            ' integer price. Its text starts at the tick's y and hangs below it; the tick runs
            ' from Width - 60 to Width - 55, and the optional grid crosses the plot to Width - 70.
            For I = Low To High Step StepVal
                objGraphics.DrawString(I, chartFont, cTextColor, picChart.Width - 50, OriginY - ((I - Low) * 10 * DrawYWidth))
                objGraphics.DrawLine(cLines, picChart.Width - 60, CSng(OriginY - ((I - Low) * 10 * DrawYWidth)), picChart.Width - 55, CSng(OriginY - ((I - Low) * 10 * DrawYWidth)))
                If ShowHGrid = True Then
                    objGraphics.DrawLine(cGrid, 0, CSng(OriginY - ((I - Low) * 10 * DrawYWidth)), picChart.Width - 70, CSng(OriginY - ((I - Low) * 10 * DrawYWidth)))
                End If
            Next

            objGraphicsV.DrawString("Vol*100", chartFont, System.Drawing.Brushes.Blue, 5, 5)
            objGraphicsV.DrawLine(cLines, picVolume.Width - 60, 0, picVolume.Width - 60, picVolume.Height)

            ' Labels are placed at I * 1000 * DrawYWidthV while bars use Volume * 10, so each
            ' label sits where a bar of 100 times its value ends (the caption's Vol*100). They run
            ' to HighVol / 100, a step of about 20 px apart: with HighVol 5,000,000 and a 100 px
            ' panel, DrawYWidthV is 0.000002, the step 10000, and label 10000 lands 20 px up, level
            ' with a 1,000,000 bar.
            For I = 0 To HighVol / 100 Step Math.Max(1, CLng(HighVol / 5 / picVolume.Height))
                objGraphicsV.DrawString(I, chartFont, cTextColor, picVolume.Width - 50, picVolume.Height - ((I * 1000) * DrawYWidthV))
            Next

            ' Trendlines have their own Try, so a bad record index skips the remaining trendlines
            ' but still lets the studies and the bitmap swap finish.
            Try
                If Not Trendlines Is Nothing Then
                    For I = 1 To UBound(Trendlines)
                        ' Trendline ends are record indexes into EODList, drawn where their bars
                        ' are: record DataStartRec at one slot. Slot 0 of Trendlines is not drawn.
                        StartX = DrawXWidth * (Trendlines(I).X1Price - DataStartRec + 1)
                        EndX = DrawXWidth * (Trendlines(I).X2Price - DataStartRec + 1)

                        ' In line style the ends sit on the closes. Otherwise a rising line (first
                        ' close below second) runs from the first bar's low to the second bar's
                        ' high, and any other from the first bar's high to the second bar's low,
                        ' so it spans the bars' extremes.
                        If ChartStyle = 0 Then
                            StartY = OriginY - ((EODList(Trendlines(I).X1Price).Close - Low) * 10 * DrawYWidth)
                            EndY = OriginY - ((EODList(Trendlines(I).X2Price).Close - Low) * 10 * DrawYWidth)
                        Else
                            If EODList(Trendlines(I).X1Price).Close < EODList(Trendlines(I).X2Price).Close Then
                                StartY = OriginY - ((EODList(Trendlines(I).X1Price).Low - Low) * 10 * DrawYWidth)
                                EndY = OriginY - ((EODList(Trendlines(I).X2Price).High - Low) * 10 * DrawYWidth)
                            Else
                                StartY = OriginY - ((EODList(Trendlines(I).X1Price).High - Low) * 10 * DrawYWidth)
                                EndY = OriginY - ((EODList(Trendlines(I).X2Price).Low - Low) * 10 * DrawYWidth)
                            End If
                        End If
                        objGraphics.DrawLine(cLineStudy, StartX, StartY, EndX, EndY)
                    Next
                End If
            Catch ex As Exception
            End Try

            ' MyAllStudy is handed the same slot width, scale, origin, low and first record that
            ' the bars were drawn with. When studies are off, the study panel is hidden instead.
            If ShowStudy = True Then
                MyAllStudy(objGraphics, DrawXWidth, DrawYWidth, OriginY, Low, True, DataStartRec)
            Else
                picStudy.Visible = False
            End If

            'Fix top of volume and study
            objGraphicsV.DrawLine(cLines, 0, 0, picVolume.Width - 60, 0)
            objGraphicsS.DrawLine(cLines, 0, 0, picStudy.Width - 60, 0)


            ' Graphics objects are released before their bitmaps are handed to the boxes. The old
            ' images are captured first and disposed only after the new ones are assigned, so no
            ' box ever holds a disposed image.
            objGraphics.Dispose() : objGraphicsT.Dispose() : objGraphicsV.Dispose() : objGraphicsS.Dispose() : myBitmapS.Dispose()
            Dim oldImages() As Image = {picTime.Image, picVolume.Image, picChart.Image}
            picTime.Image = myBitmapT
            picVolume.Image = myBitmapV
            picChart.Image = myBitmap
            For Each oldImage As Image In oldImages
                If oldImage IsNot Nothing Then oldImage.Dispose()
            Next
        Catch ex As Exception
        End Try

        ' The flag makes ResumeLayout run only on the first draw. It is reached even when drawing
        ' failed, because both Try blocks swallow their errors.
        If RedrawAlready = False Then
            Me.ResumeLayout()
            RedrawAlready = True
        End If
    End Sub
    ''' <summary>
    ''' Draws one moving-average study from MyStudyVal(iStudyIndex) over the chart, from record
    ''' lFirstRec, the first the chart draws. It returns the study's label, or "" on any error.
    ''' </summary>
    Private Function Study_MovingAVG(ByVal GR As System.Drawing.Graphics, ByVal DrawXWidth As Single, ByVal DrawYWidth As Single, ByVal OriginY1 As Single, ByVal iLow As Single, ByVal iStudyIndex As Integer, ByVal lFirstRec As Long) As String

        Dim EndY As Single
        Dim LastY As Single
        Dim StartX As Single
        Dim Data As TASDK.RecordSet
        Dim qry As TASDK.Database = New TASDK.Database
        Dim qrys As TASDK.RecordSet = New TASDK.RecordSet
        Data = New TASDK.RecordSet
        Dim mva As TASDK.MovingAverage = New TASDK.MovingAverage
        Dim D As Long
        Dim RC As Long
        Dim sLength$
        Dim LastED As Single
        Dim sFinalLength As String
        sLength = ""

        Try
            Dim StudyVals As New StudyValues

            ' The settings give the period in StudyValue1 and the average type in StudyValue2, as
            ' a code from 0 to 5.
            StudyVals = CType(MyStudyVal(iStudyIndex), StudyValues)
            ' Lets the form process pending messages before the data file is read.
            Application.DoEvents()
            ' Opens the symbol's comma-delimited data file from the startup folder. Each average
            ' reads its Close field and writes its results to a field named A.
            qry.OpenDatabase(Application.StartupPath & "/TAData" & Symbol & ".dat", ",")
            qrys = qry.getRecordset


            ' Only type codes 0 to 5 compute anything. The label records the type and period: type
            ' 1 with period 20 gives Mvg(E,20).
            If StudyVals.StudyValue2 = 0 Then
                sLength = "Mvg(S," & StudyVals.StudyValue1 & ")"
                Data = mva.SimpleMovingAverage(qry, qrys.getField("Close"), StudyVals.StudyValue1, "A")
            ElseIf StudyVals.StudyValue2 = 1 Then
                sLength = "Mvg(E," & StudyVals.StudyValue1 & ")"
                Data = mva.ExponentialMovingAverage(qry, qrys.getField("Close"), StudyVals.StudyValue1, "A")
            ElseIf StudyVals.StudyValue2 = 2 Then
                sLength = "Mvg(W," & StudyVals.StudyValue1 & ")"
                Data = mva.WeightedMovingAverage(qry, qrys.getField("Close"), StudyVals.StudyValue1, "A")
            ElseIf StudyVals.StudyValue2 = 3 Then
                sLength = "Mvg(T," & StudyVals.StudyValue1 & ")"
                Data = mva.TriangularMovingAverage(qry, qrys.getField("Close"), StudyVals.StudyValue1, "A")
            ElseIf StudyVals.StudyValue2 = 4 Then
                sLength = "Mvg(TS," & StudyVals.StudyValue1 & ")"
                Data = mva.TimeSeriesMovingAverage(qry, qrys.getField("Close"), StudyVals.StudyValue1, "A")
            ElseIf StudyVals.StudyValue2 = 5 Then
                sLength = "Mvg(TS," & StudyVals.StudyValue1 & ")"
                Data = mva.VariableMovingAverage(qry, qrys.getField("Close"), StudyVals.StudyValue1, "A")
            End If

            ' RC is the record count of the data file, so the loop runs to the last record in the
            ' file, not to the chart's last bound.
            RC = qry.getRecordCount
            LastED = 0
            LastY = 0
            ' The line is drawn with a pen in the study's configured colour.
            Dim MyPen As Pen = New Pen(StudyVals.LineColor)
            ' X advances on every record even when nothing is drawn, so later points stay aligned.
            ' Values of 0 or less are skipped. LastY = 0 means no point yet, so the first drawn
            ' point starts with a zero-length segment. The data file starts at record 0, so its
            ' 1-based record D holds record D - 1.
            For D = lFirstRec + 1 To RC
                ' When lFirstRec is the chart's DataStartRec, the first pass (record DataStartRec)
                ' draws from x 0 to DrawXWidth, the same x its bar has. A value of 12 with iLow 10
                ' and DrawYWidth 2 lands 40 px above OriginY1.
                StartX = LastED
                LastED = LastED + DrawXWidth

                If Data.getValue("A", D) > 0 Then
                    EndY = OriginY1 - ((Data.getValue("A", D) - iLow) * 10 * DrawYWidth)
                    If LastY = 0 Then LastY = EndY
                    GR.DrawLine(MyPen, StartX, LastY, LastED, EndY)
                    LastY = EndY
                End If
            Next

            qry.CloseDatabase()
            sFinalLength = sLength
        Catch ex As Exception
            ErrorLog("frmChart", "Study_MovingAVG", ex.ToString)
            Return ("")
        End Try
        Return (sFinalLength)

    End Function
End Class
