' Draws the technical-analysis studies for the chart form from data read through the TASDK
' library. MyAllStudy walks the StudyName list in order. MA and BAND are drawn straight onto the
' main chart's Graphics. Every other study is drawn into one of the stacked panes of an offscreen
' bitmap, which then replaces the picStudy image. Each pane function reopens the symbol's TAData
' file and computes its study into field "A". It scans the values to fix a vertical scale, draws
' the tick labels and the line, and returns a short label that MyAllStudy gathers. The functions
' share the form-level MyStudy, m_BottumStCount, picStudy and the pens, brushes and fonts.
Imports TASDK


Partial Public Class frmChart
    Inherits System.Windows.Forms.Form


    '*************************************************************************
    ' Buld All Study Int Picture Box.
    '*************************************************************************
    Private Sub MyAllStudy(ByRef GR As Graphics, ByVal DrawXWidth As Single, ByVal DrawYWidth As Single, ByVal OriginY1 As Single, ByVal iLow As Single, ByVal bUpdateStudyData As Boolean, ByVal lFirstRec As Long)

        ' Any exception is logged and picStudy keeps its previous image, because the swap happens
        ' only at the end of the Try.
        Try
            ' All pane drawing goes to this bitmap, which is shown only once complete, so picStudy
            ' never displays a half-drawn set of studies.
            Dim MyBitMap As New Bitmap(picStudy.DisplayRectangle.Width, picStudy.DisplayRectangle.Height)
            Dim GRStudy As Graphics = Graphics.FromImage(MyBitMap)

            ' j counts pane studies placed so far and decides the vertical offset of the next one;
            ' bFlag records whether any pane study exists at all.
            Dim i As Integer = 0, j As Integer = 0, StudyHeight As Integer = 0, bFlag As Boolean = False
            Dim StudyLabel As String = "", StudyNameAll As String = ""
            ' This local list of label strings shadows the form-level MyStudy that the pane
            ' functions fill from MyStudyVal.
            Dim MyStudy As New ArrayList

            ' With no studies, the pane is hidden and the offscreen objects are released.
            ' m_DisplayStudy and the main-chart label are left untouched on this path.
            If StudyName.Count = 0 Then
                picStudy.Visible = False
                GRStudy.Dispose()
                MyBitMap.Dispose()
                Exit Sub
            Else
            End If
            If bUpdateStudyData Then ProcessStudyData(DataStartRec)
            Application.DoEvents()

            MyStudy.Clear()
            For i = 0 To StudyName.Count - 1
                ' MA and BAND overlay the price chart through GR, and their labels collect in
                ' StudyNameAll rather than in a pane label.
                If StudyName.Item(i) = "MA" Or StudyName.Item(i) = "BAND" Then
                    If StudyName.Item(i) = "MA" Then
                        'Segment MA Study
                        ProcessStudyData(0)
                        MyStudy.Add(Study_MovingAVG(GR, DrawXWidth, DrawYWidth, OriginY1, iLow, i, lFirstRec))
                        StudyNameAll = StudyNameAll & (MyStudy.Item(MyStudy.Count - 1) & " ")
                        ProcessStudyData(DataStartRec)
                    End If
                    If StudyName.Item(i) = "BAND" Then
                        'Segment Bond Study
                        MyStudy.Add(BollingerBands(GR, DrawXWidth, DrawYWidth, iLow, OriginY1, i))
                        StudyNameAll = StudyNameAll & (MyStudy.Item(MyStudy.Count - 1) & " ")
                    End If
                Else
                    '****************************************************************
                    'This segment process other study.
                    bFlag = True

                    ' Pane layout, with pane height = picStudy.Height / m_BottumStCount: j=0
                    ' starts at 0, j=1 at one pane height, and j>=2 at two pane heights. For
                    ' example, a height of 300 with 3 panes gives offsets 0, 100 and 200.
                    picStudy.Visible = True
                    If j = 0 Then
                        StudyHeight = 0
                    ElseIf j = 1 Then
                        ' At this point StudyLabel still holds the label of the study drawn in the
                        ' first pane, so it is written at the top of pane 0 and then cleared.
                        StudyHeight = picStudy.Height / m_BottumStCount
                        GRStudy.DrawLine(cLines, 0, StudyHeight, picStudy.Width - 60, StudyHeight)
                        GRStudy.DrawString((StudyLabel), chartFont1, bGreen, 2, 6)
                        StudyLabel = ""
                    Else
                        StudyHeight = picStudy.Height / m_BottumStCount
                        StudyHeight = StudyHeight * 2
                        GRStudy.DrawLine(cLines, 0, StudyHeight, picStudy.Width - 60, StudyHeight)
                    End If
                    ' StudyHeight is now two pane heights, so half of it is the top of pane 1.
                    ' With 100-pixel panes the label goes at y = 106.
                    If j = 2 Then
                        GRStudy.DrawString((StudyLabel), chartFont1, bGreen, 2, CInt(StudyHeight / 2) + 6)
                        StudyLabel = ""
                    End If
                    ' Studies from the fourth onward also take the else branch, so they share the
                    ' third pane's offset and their labels keep accumulating in StudyLabel.
                    j = j + 1


                    'read Arraylist for current Study and Process Its
                    'In these add new condition for other study
                    If StudyName.Item(i) = "ATR" Then

                        MyStudy.Add(AveRateTrueRange(GRStudy, DrawXWidth, i, StudyHeight))
                        StudyLabel = StudyLabel & (MyStudy.Item(MyStudy.Count - 1) & " ")
                    ElseIf StudyName.Item(i) = "STOC" Then
                        MyStudy.Add(Stochostics(GRStudy, DrawXWidth, i, StudyHeight))
                        StudyLabel = StudyLabel & (MyStudy.Item(MyStudy.Count - 1) & " ")
                    ElseIf StudyName.Item(i) = "MACD" Then
                        MyStudy.Add(MACD(GRStudy, DrawXWidth, i, StudyHeight))
                        StudyLabel = StudyLabel & (MyStudy.Item(MyStudy.Count - 1) & " ")
                        ' MACD is the only pane study followed by a reload of the study data from
                        ' DataStartRec.
                        ProcessStudyData(DataStartRec)
                    ElseIf StudyName.Item(i) = "Momentum" Then
                        MyStudy.Add(Momentum(GRStudy, DrawXWidth, i, StudyHeight))
                        StudyLabel = StudyLabel & (MyStudy.Item(MyStudy.Count - 1) & " ")
                    ElseIf StudyName.Item(i) = "MFI" Then

                        MyStudy.Add(MoneyFlowIndex(GRStudy, DrawXWidth, i, StudyHeight))
                        StudyLabel = StudyLabel & (MyStudy.Item(MyStudy.Count - 1) & " ")
                    ElseIf StudyName.Item(i) = "OBV" Then

                        MyStudy.Add(OnBalanceVolume(GRStudy, DrawXWidth, i, StudyHeight))
                        StudyLabel = StudyLabel & (MyStudy.Item(MyStudy.Count - 1) & " ")
                    ElseIf StudyName.Item(i) = "PRC" Then

                        MyStudy.Add(PriceRateOfchange(GRStudy, DrawXWidth, i, StudyHeight))
                        StudyLabel = StudyLabel & (MyStudy.Item(MyStudy.Count - 1) & " ")
                    ElseIf StudyName.Item(i) = "RSI" Then

                        MyStudy.Add(RelativeStrengthIndex(GRStudy, DrawXWidth, i, StudyHeight))
                        StudyLabel = StudyLabel & (MyStudy.Item(MyStudy.Count - 1) & " ")
                    ElseIf StudyName.Item(i) = "STD" Then

                        MyStudy.Add(StandardDeviation(GRStudy, DrawXWidth, i, StudyHeight))
                        StudyLabel = StudyLabel & (MyStudy.Item(MyStudy.Count - 1) & " ")
                    ElseIf StudyName.Item(i) = "WR" Then

                        MyStudy.Add(Willams(GRStudy, DrawXWidth, i, StudyHeight))
                        StudyLabel = StudyLabel & (MyStudy.Item(MyStudy.Count - 1) & " ")

                    End If
                    '****************************************************************
                End If


            Next
            ' Clear empties the old list object before the reference is replaced by this call's
            ' labels, one per study in StudyName order.
            m_DisplayStudy.Clear()
            m_DisplayStudy = MyStudy
            ' Only overlays were drawn, so the pane stays hidden.
            If bFlag = False Then picStudy.Visible = False

            GR.DrawString(StudyNameAll, chartFont1, bGreen, 5, 10)

            GRStudy.DrawLine(cLines, 0, 0, picStudy.Width - 60, 0)
            ' The top border is drawn, then the label of the last pane used, placed at its offset
            ' plus 6.
            GRStudy.DrawString(StudyLabel, chartFont1, bGreen, 2, StudyHeight + 6)
            GRStudy.Dispose()
            ' The old image is disposed only after the new bitmap is assigned, so picStudy never
            ' holds a disposed image.
            Dim OldImage As Image = picStudy.Image
            picStudy.Image = MyBitMap
            If OldImage IsNot Nothing Then OldImage.Dispose()
        Catch exp As Exception
            ErrorLog(Me.Name, "MyAllStudy", exp.ToString)
        End Try

    End Sub

    '*************************************************************************
    'Buld Willams Pct R Study.
    'Param1=Time period
    '*************************************************************************
    Private Function Willams(ByVal GRStudy As Graphics, ByVal DrawXWidth As Single, ByVal iStudyIndex As Integer, ByVal lHeightStart As Long) As String
        ' Draws Williams %R on a scale symmetric about zero, with a centre line.
        Try
            Willams = ""
            Dim X As Single, lastX As Single
            Dim thisY As Single, lastY As Single, iRange As Single
            Dim c As Integer, StudyCount As Long

            Dim FromDB As New Database
            Dim DataRecSet As New RecordSet

            ' The form-level MyStudy now holds this study's settings; StudyValue1 is the period.
            MyStudy = MyStudyVal(iStudyIndex)
            picStudy.Visible = True

            ' Each pane function opens the comma-delimited file "TAData" + Symbol + ".dat" under
            ' the startup folder.
            FromDB.OpenDatabase(Application.StartupPath & "/TAData" & Symbol & ".dat", ",")
            DataRecSet = FromDB.getRecordset()
            Dim osc As New Oscillator
            Dim StudyRecSet As New RecordSet
            Dim MinVal As Double = 0
            Dim MaxVal As Double = 0
            StudyRecSet = osc.WilliamsPctR(FromDB, DataRecSet, MyStudy.StudyValue1, "A")

            ' This section calculates the min/max values
            StudyCount = FromDB.getRecordCount
            ' The database is closed once the count is read; only StudyRecSet is used afterwards.
            FromDB.CloseDatabase()
            ' MaxVal ends as the largest absolute value of the series, so the scale runs from
            ' -MaxVal to +MaxVal.
            For x = 1 To StudyCount
                Application.DoEvents()
                If StudyRecSet.getValue("A", x) > MaxVal Then MaxVal = StudyRecSet.getValue("A", x)
                If (-1 * StudyRecSet.getValue("A", x)) > MaxVal Then MaxVal = (-1 * StudyRecSet.getValue("A", x))
            Next

            ' Padding keeps the extremes off the pane edges. For example, values from -100 to 0
            ' give MaxVal = 110.
            MaxVal += 10

            X = 0
            thisY = 0 : lastY = 0

            ' iRange is pixels per unit. A 100-pixel pane with MaxVal 110 gives 100/220, about
            ' 0.45.
            iRange = (picStudy.Height / m_BottumStCount) / (2 * MaxVal)
            'Draw X Line On Center 
            GRStudy.DrawLine(cGrid, 0, CSng((picStudy.Height / m_BottumStCount / 2) + lHeightStart), picStudy.Width - 60, CSng((picStudy.Height / m_BottumStCount / 2) + lHeightStart))

            'Draw Y Line On End.
            GRStudy.DrawLine(cLines, picStudy.Width - 60, 0, picStudy.Width - 60, picStudy.Height)
            ' Ticks go every 20 from -MaxVal upward. With MaxVal 110, c = -110 maps to the pane
            ' bottom (100 + offset) and c = 110 maps to its top (offset).
            For c = CInt(-1 * MaxVal) To CInt(MaxVal) Step 20
                Application.DoEvents()
                thisY = ((picStudy.Height / m_BottumStCount) - (c + MaxVal) * iRange) + lHeightStart

                ' Draw Labels
                GRStudy.DrawLine(cLines, picStudy.Width - 60, thisY, picStudy.Width - 55, thisY)
                GRStudy.DrawString(c, chartFont, cTextColor, CInt(picStudy.Width - 50), thisY)
            Next

            Willams = "Will(" & MyStudy.StudyValue1 & ")"


            ' StudyCount is reused as the loop variable. The bound is read once at loop start, so
            ' the loop covers records 1 to count, and record k ends at x = k * DrawXWidth.
            For StudyCount = 1 To StudyCount
                Application.DoEvents()
                lastX = X
                X = X + DrawXWidth

                thisY = (((picStudy.Height / m_BottumStCount) - (StudyRecSet.getValue("A", StudyCount) + MaxVal) * iRange)) + lHeightStart
                ' Drawing stops at the first value that produces a NaN coordinate.
                If CStr(thisY) = "NaN" Then Exit For
                ' A lastY of 0 means no previous point, so the first segment collapses to a point
                ' rather than starting at the pane top.
                If lastY = 0 Then lastY = thisY

                GRStudy.DrawLine(cStudies, lastX, lastY, X, thisY)
                lastY = thisY
            Next

        Catch ex As Exception
            ' On failure an empty label is returned, which MyAllStudy still appends.
            ErrorLog("frmChart", "Willams", ex.Message)
            Return ""
        End Try
    End Function

    '*************************************************************************
    'Buld Standard Deviation Study.
    'Param1=Time period
    'Param2=Standard deviation period
    'Param3=Output sample type
    '            1 = SMA
    '            2 = EMA
    '            3 = WMA
    '*************************************************************************
    Private Function StandardDeviation(ByVal GRStudy As Graphics, ByVal DrawXWidth As Single, ByVal iStudyIndex As Integer, ByVal lHeightStart As Long) As String

        ' Draws the standard deviation on a min-to-max scale rather than a symmetric one.
        Try
            StandardDeviation = ""
            Dim Acal As String = ""
            Dim X As Single, lastX As Single
            Dim thisY As Single, lastY As Single, iRange As Single
            Dim c As Integer, StudyCount As Long

            Dim FromDB As New Database
            Dim DataRecSet As New RecordSet

            MyStudy = MyStudyVal(iStudyIndex)
            picStudy.Visible = True

            FromDB.OpenDatabase(Application.StartupPath & "/TAData" & Symbol & ".dat", ",")
            DataRecSet = FromDB.getRecordset()
            Dim osc As New General
            Dim StudyRecSet As New RecordSet
            Dim MinVal As Double = 0
            Dim MaxVal As Double = 0

            ' The second and third settings are passed as StudyValue3 then StudyValue2.
            ' StudyValue2 is the one the label below reads as the sample type.
            StudyRecSet = osc.StandardDeviation(FromDB, DataRecSet.getField("Close"), MyStudy.StudyValue1, MyStudy.StudyValue3, MyStudy.StudyValue2, "A")

            ' This section calculates the min/max values
            StudyCount = FromDB.getRecordCount
            For x = 1 To StudyCount
                Application.DoEvents()
                If StudyRecSet.getValue("A", x) > MaxVal Then MaxVal = StudyRecSet.getValue("A", x)
                ' A MinVal of 0 counts as unset, so the first value seeds it.
                If StudyRecSet.getValue("A", x) < MinVal Or MinVal = 0 Then MinVal = StudyRecSet.getValue("A", x)
            Next

            ' For example, values from 0.8 to 3.2 give MinVal -4.2 and MaxVal 13.2, a span of
            ' 17.4.
            MinVal -= 5
            MaxVal += 10


            X = 0
            thisY = 0 : lastY = 0
            iRange = (picStudy.Height / m_BottumStCount) / (MaxVal - MinVal)

            'Draw Y Line On End.
            GRStudy.DrawLine(cLines, picStudy.Width - 60, 0, picStudy.Width - 60, picStudy.Height)

            Dim c1 As Long
            ' c1 is a Long, so span/5 is rounded. A span of 17.4 gives 3, and the Integer loop
            ' then labels -4, -1, 2, 5, 8 and 11.
            c1 = (MaxVal - MinVal) / 5
            For c = MinVal To MaxVal Step c1
                Application.DoEvents()
                ' The offset from MinVal is scaled upward from the pane bottom.
                thisY = ((picStudy.Height / m_BottumStCount) - (c - MinVal) * iRange) + lHeightStart

                ' Draw Labels
                GRStudy.DrawLine(cLines, picStudy.Width - 60, thisY, picStudy.Width - 55, thisY)
                GRStudy.DrawString(c, chartFont, cTextColor, CInt(picStudy.Width - 50), thisY)
            Next

            Acal = "SD("
            Acal = Acal & MyStudy.StudyValue1 & ","
            Acal = Acal & MyStudy.StudyValue3 & ","

            ' StudyValue2 maps 1 to S, 2 to E and anything else to W, giving labels such as
            ' "SD(20,2,S)".
            Acal = Acal + IIf(MyStudy.StudyValue2 = 1, "S", IIf(MyStudy.StudyValue2 = 2, "E", "W"))
            Acal = Acal + ")"

            StandardDeviation = Acal

            For StudyCount = 1 To StudyCount
                Application.DoEvents()
                lastX = X
                X = X + DrawXWidth
                ' Only positive values are plotted. X still advances on skipped records, so the
                ' next segment bridges the gap from the last plotted point.
                If StudyRecSet.getValue("A", StudyCount) > 0 Then
                    thisY = ((picStudy.Height / m_BottumStCount) - (StudyRecSet.getValue("A", StudyCount) - MinVal) * iRange) + lHeightStart
                    If lastY = 0 Then lastY = thisY

                    GRStudy.DrawLine(cStudies, lastX, lastY, X, thisY)
                    lastY = thisY
                End If
            Next
            ' Unlike the other pane functions, this one keeps the database open until drawing
            ' ends.
            FromDB.CloseDatabase()

        Catch ex As Exception
            ErrorLog("frmChart", "StandardDeviation", ex.Message)
            Return ""
        End Try
    End Function

    '*************************************************************************
    'Buld RelativeStrengthIndex Study.
    'Param1=Time period
    '*************************************************************************
    Private Function RelativeStrengthIndex(ByVal GRStudy As Graphics, ByVal DrawXWidth As Single, ByVal iStudyIndex As Integer, ByVal lHeightStart As Long) As String
        ' Acal is declared outside the Try so the label can be returned at the end; the Catch
        ' returns an empty string instead.
        Dim Acal As String = ""
        Try

            Dim X As Single, lastX As Single
            Dim thisY As Single, lastY As Single, iRange As Single
            Dim c As Integer, StudyCount As Long

            Dim FromDB As New Database
            Dim DataRecSet As New RecordSet

            MyStudy = MyStudyVal(iStudyIndex)
            picStudy.Visible = True
            Application.DoEvents()

            FromDB.OpenDatabase(Application.StartupPath & "/TAData" & Symbol & ".dat", ",")
            DataRecSet = FromDB.getRecordset()
            Dim osc As New Index
            Dim StudyRecSet As New RecordSet
            Dim MinVal As Double = 0
            Dim MaxVal As Double = 0

            ' RSI is computed on the Close field with StudyValue1 as the period.
            StudyRecSet = osc.RelativeStrengthIndex(FromDB, DataRecSet.getField("Close"), MyStudy.StudyValue1, "A")
            StudyCount = FromDB.getRecordCount
            FromDB.CloseDatabase()

            ' This section calculates the min/max values


            For x = 1 To StudyCount
                Application.DoEvents()
                If StudyRecSet.getValue("A", x) > MaxVal Then MaxVal = StudyRecSet.getValue("A", x)
                ' MinVal treats 0 as unset, the same way StandardDeviation does.
                If StudyRecSet.getValue("A", x) < MinVal Or MinVal = 0 Then MinVal = StudyRecSet.getValue("A", x)
            Next

            ' For example, RSI values from 20 to 80 give MinVal 15 and MaxVal 90, so c1 = 15 and
            ' the ticks are 15, 30, … 90.
            MinVal -= 5
            MaxVal += 10

            X = 0
            thisY = 0 : lastY = 0
            iRange = (picStudy.Height / m_BottumStCount) / (MaxVal - MinVal)

            'Draw Y Line On End.
            GRStudy.DrawLine(cLines, picStudy.Width - 60, 0, picStudy.Width - 60, picStudy.Height)

            Dim c1 As Long
            c1 = (MaxVal - MinVal) / 5
            ' Unlike StandardDeviation, the loop bounds are converted explicitly with CInt.
            For c = CInt(MinVal) To CInt(MaxVal) Step c1
                Application.DoEvents()
                thisY = ((picStudy.Height / m_BottumStCount) - (c - MinVal) * iRange) + lHeightStart

                ' Draw Labels
                GRStudy.DrawLine(cLines, picStudy.Width - 60, thisY, picStudy.Width - 55, thisY)
                GRStudy.DrawString(c, chartFont, cTextColor, CInt(picStudy.Width - 50), thisY)
            Next

            Acal = "RSI(" & MyStudy.StudyValue1 & ")"

            For StudyCount = 1 To StudyCount
                Application.DoEvents()
                lastX = X
                X = X + DrawXWidth
                ' As in StandardDeviation, non-positive values are skipped while X keeps moving.
                If StudyRecSet.getValue("A", StudyCount) > 0 Then
                    thisY = ((picStudy.Height / m_BottumStCount) - (StudyRecSet.getValue("A", StudyCount) - MinVal) * iRange) + lHeightStart
                    If lastY = 0 Then lastY = thisY

                    GRStudy.DrawLine(cStudies, lastX, lastY, X, thisY)
                    lastY = thisY
                End If
            Next

            ' The label reads as "RSI(n)" with n the period.
            Return Acal
        Catch ex As Exception
            ErrorLog("frmChart", "RelativeStrengthIndex", ex.Message)
            Return ""
        End Try
    End Function

    '*************************************************************************
    'Buld PriceRateOfchange Study.
    'Param1=Time period
    '*************************************************************************
    Private Function PriceRateOfchange(ByVal GRStudy As Graphics, ByVal DrawXWidth As Single, ByVal iStudyIndex As Integer, ByVal lHeightStart As Long) As String
        Dim Acal As String = ""
        Try
            Dim X As Single, lastX As Single
            Dim thisY As Single, lastY As Single, iRange As Single
            Dim c As Integer, StudyCount As Long

            Dim FromDB As New Database
            Dim DataRecSet As New RecordSet

            MyStudy = MyStudyVal(iStudyIndex)
            picStudy.Visible = True
            Application.DoEvents()

            FromDB.OpenDatabase(Application.StartupPath & "/TAData" & Symbol & ".dat", ",")
            DataRecSet = FromDB.getRecordset()
            Dim osc As New General
            Dim StudyRecSet As New RecordSet
            Dim MinVal As Double = 0
            Dim MaxVal As Double = 0
            ' The price rate of change is computed on the Close field.
            StudyRecSet = osc.PriceROC(FromDB, DataRecSet.getField("Close"), MyStudy.StudyValue1, "A")

            ' This section calculates the min/max values
            StudyCount = FromDB.getRecordCount
            For x = 1 To StudyCount
                Application.DoEvents()
                If StudyRecSet.getValue("A", x) > MaxVal Then MaxVal = StudyRecSet.getValue("A", x)
                ' The scale is symmetric like Williams %R, but padded by only 2. For example, a
                ' largest magnitude of 8 gives MaxVal 10.
                If (-1 * StudyRecSet.getValue("A", x)) > MaxVal Then MaxVal = (-1 * StudyRecSet.getValue("A", x))
            Next

            MaxVal += 2

            X = 0
            thisY = 0 : lastY = 0

            ' With a 100-pixel pane and MaxVal 10, iRange is 5 pixels per unit, and a zero value
            ' lands on the centre line at 50 + offset.
            iRange = (picStudy.Height / m_BottumStCount) / (MaxVal * 2)
            'Draw X Line On Center 
            GRStudy.DrawLine(cGrid, 0, CSng((picStudy.Height / m_BottumStCount / 2) + lHeightStart), picStudy.Width - 60, CSng((picStudy.Height / m_BottumStCount / 2) + lHeightStart))

            'Draw Y Line On End.
            GRStudy.DrawLine(cLines, picStudy.Width - 60, 0, picStudy.Width - 60, picStudy.Height)
            ' Ticks go every 10. MaxVal 10 labels -10, 0 and 10.
            For c = CInt(-1 * MaxVal) To CInt(MaxVal) Step 10
                Application.DoEvents()
                thisY = ((picStudy.Height / m_BottumStCount) - (c + MaxVal) * iRange) + lHeightStart

                ' Draw Labels
                GRStudy.DrawLine(cLines, picStudy.Width - 60, thisY, picStudy.Width - 55, thisY)
                GRStudy.DrawString(c, chartFont, cTextColor, CInt(picStudy.Width - 50), thisY)
            Next

            Acal = "Pri.PofC(" & MyStudy.StudyValue1 & ")"

            For StudyCount = 1 To StudyCount
                Application.DoEvents()
                lastX = X
                X = X + DrawXWidth

                ' Every record is plotted here, with no NaN or positive-value filter.
                thisY = ((picStudy.Height / m_BottumStCount) - (StudyRecSet.getValue("A", StudyCount) + MaxVal) * iRange) + lHeightStart
                If lastY = 0 Then lastY = thisY

                GRStudy.DrawLine(cStudies, lastX, lastY, X, thisY)
                lastY = thisY
            Next
            ' The database is closed only after drawing, as in StandardDeviation.
            FromDB.CloseDatabase()

            Return Acal
        Catch ex As Exception
            ErrorLog("frmChart", "PriceRateOfchange", ex.Message)
            Return ""
        End Try

    End Function

End Class
