' Draws six technical studies (on-balance volume, money flow index, momentum, MACD, stochastics
' and average true range) into a study band of the chart form. Each function opens the symbol's
' comma-delimited data file through TASDK and gets the indicator series from a TASDK calculator.
' It then works out a vertical scale from that series (stochastics uses a fixed 0 to 110 scale),
' draws a value axis 60 pixels from the right edge, and plots one record every DrawXWidth pixels.
' The functions share form state: picStudy, m_BottumStCount, Symbol, the pens, colors and font,
' and, for all but on-balance volume, the MyStudy settings taken from MyStudyVal at iStudyIndex.
' Each returns a legend title, or logs any exception and returns an empty string.
Option Strict Off

Imports TASDK

Partial Public Class frmChart
    Inherits System.Windows.Forms.Form

    'Temporary Variables

    Private Function OnBalanceVolume(ByVal GRStudy As System.Drawing.Graphics, ByVal DrawXWidth As Single, ByVal iStudyIndex As Integer, ByVal lHeightStart As Long) As String
        'Purpose: Create On Balance Volume Indicator
        '         X(t)=X(t-1)+V      if today's Close above yesterdays
        '         X(t)=X(t-1)-V      if today's Close below yesterdays
        '         x(t)=X(t-1)        if todays Close equals yesterdays
        '======================================================================
        Try

            ' yPrev starts at 0, which the drawing loop reads as "no earlier point yet".
            Dim yCur As Single, yPrev As Single            'Y coordinates
            Dim xVal As Single             'X coordinate
            Dim i As Long                                'Counter
            Dim l_StudyTitle As String
            Dim addVal As String
            Dim tmpData As Double
            Dim l_Interval As Long
            Dim iInterval, xVal1 As Single
            Dim l_RecordCount As Long
            Dim MyDatabase As New TASDK.Database
            Dim MyRecordSet As New TASDK.RecordSet
            Dim MyIndex As TASDK.Index
            Dim Max, Min As Double
            Dim MyData As TASDK.RecordSet

            'Starting Chartpoint for new data

            picStudy.Visible = True
            ' Lets the form show picStudy and handle pending messages before the file is read.
            Application.DoEvents()

            ' The data file is TAData plus the symbol with a .dat extension in the application
            ' folder, read with a comma delimiter; the successful path closes it again before
            ' returning.
            MyDatabase.OpenDatabase(System.Windows.Forms.Application.StartupPath & "/TAData" & Symbol & ".dat", ",")
            MyRecordSet = MyDatabase.getRecordset

            MyData = New TASDK.RecordSet
            MyIndex = New TASDK.Index
            Max = 0 : Min = 0

            addVal = ""
            ' TASDK computes OBV from the Close and Volume fields and puts the series in field "A"
            ' of the returned record set, read below by record numbers 1 to the record count.
            MyData = MyIndex.OnBalanceVolume(MyDatabase, MyRecordSet.getField("Close"), MyRecordSet.getField("Volume"), "A")
            l_RecordCount = MyDatabase.getRecordCount
            For i = 1 To l_RecordCount
                Application.DoEvents()


                ' Max starts at 0, so it never ends below 0, even for an all-negative series.
                If MyData.getValue("A", i) > Max Then
                    Max = MyData.getValue("A", i)
                End If

                ' While Min is still 0, any value replaces it, so the first nonzero value seeds
                ' the minimum; for example, values 5, 3, 8 give Min 5 and then 3.
                If (MyData.getValue("A", i) < Min) Or (Min = 0) Then
                    Min = MyData.getValue("A", i)
                End If

            Next
            ' Max is always at least Min after the scan, so this padding makes the range at least
            ' 30 and keeps the scale division below from being by zero.
            Min = Min - 10 : Max = Max + 20

            xVal = 0 : yPrev = 0
            ' iInterval is pixels per indicator unit: the band height (picStudy height divided by
            ' m_BottumStCount) spread over the padded range.
            iInterval = picStudy.Height / m_BottumStCount / (Max - Min)

            ' The axis line sits 60 pixels from the right edge, and the labels go in the strip to
            ' its right.
            GRStudy.DrawLine(cLines, picStudy.Width - 60, 0, picStudy.Width - 60, picStudy.Height)

            ' The range is split into five label steps; because it is at least 30, the Long step
            ' is at least 6. For example, Min 990 and Max 51020 give a step of 10006.
            l_Interval = ((Max - Min) / 5)
            For i = Min To Max Step l_Interval
                Application.DoEvents()
                ' A value i is placed at the band height minus its distance above Min times the
                ' scale, and lHeightStart then moves the band down into its slot on picStudy.
                yCur = (picStudy.Height / m_BottumStCount) - ((i - Min) * iInterval)
                yCur = yCur + lHeightStart
                GRStudy.DrawLine(cLines, picStudy.Width - 60, yCur, picStudy.Width - 55, yCur)
                ' Labels are divided by 1000 and rounded to match the title; with the example
                ' above, the first two read 1 and 11.
                GRStudy.DrawString(Format(i / 1000, "0"), chartFont, cTextColor, picStudy.Width - 50, yCur)
            Next i
            addVal = "OBV(Value x 1000)"

            For i = 1 To l_RecordCount
                Application.DoEvents()
                ' x moves on by DrawXWidth for every record, plotted or not, so the curve stays in
                ' step with the bars drawn elsewhere at the same width.
                xVal1 = xVal
                xVal = xVal + DrawXWidth

                tmpData = MyData.getValue("A", i)
                ' The first record has no value and leaves no point; the line starts on the second.
                If i > 1 Then
                    yCur = (picStudy.Height / m_BottumStCount) - ((tmpData - Min) * iInterval)

                    yCur = yCur + lHeightStart
                    ' For the first plotted point there is no earlier y, so its segment runs from
                    ' the point to itself.
                    If yPrev = 0 Then
                        yPrev = yCur
                    End If
                    GRStudy.DrawLine(cStudies, xVal1, yPrev, xVal, yCur)
                    yPrev = yCur
                End If
            Next i
            MyDatabase.CloseDatabase()
            Return addVal
        Catch ex As Exception
            ' Only the exception message is logged here; the empty return means no title for this
            ' study.
            ErrorLog("frmChart", "OnBalanceVolume", ex.Message)
            Return ""
        End Try
    End Function

    Private Function MoneyFlowIndex(ByVal GRStudy As System.Drawing.Graphics, ByVal DrawXWidth As Single, ByVal iStudyIndex As Integer, ByVal lHeightStart As Long) As String
        'Purpose: Create MoneyFLow Indicator
        'MFI = 100-[100/(1+Money Ratio)]
        'PMF(Positive Money Flow) = Sum of PosMFI for UP days for specified number of periods
        'NMF(negative Money Flow) = Sum of NegMFI for DOWN days for specified number of periods
        'MoneyRatio = PMF/NMF
        'MFI=100 -[100/(1+MoneyRatio)]
        '=======================================================================================
        Try

            Dim yCur As Single, yPrev As Single            'Y coordinates
            Dim xVal As Single             'X coordinate
            Dim i As Integer                             'Counter
            Dim l_StudyTitle As String
            Dim addVal As String
            Dim tmpData As Double
            Dim l_Interval As Long
            Dim iInterval, xVal1 As Single
            Dim l_RecordCount As Long
            Dim MyDatabase As New TASDK.Database
            Dim MyRecordSet As New TASDK.RecordSet
            Dim MyIndex As TASDK.Index
            Dim Max, Min As Double
            Dim MyData As TASDK.RecordSet

            'Starting Chartpoint for new data

            MyStudy = MyStudyVal.Item(iStudyIndex)
            picStudy.Visible = True
            Application.DoEvents()

            MyDatabase.OpenDatabase(System.Windows.Forms.Application.StartupPath & "/TAData" & Symbol & ".dat", ",")
            MyRecordSet = MyDatabase.getRecordset

            MyData = New TASDK.RecordSet
            MyIndex = New TASDK.Index
            Max = 0 : Min = 0

            ' The money flow calculator takes the whole record set and the period in StudyValue1,
            ' and returns the series in field "A".
            MyData = MyIndex.MoneyFlowIndex(MyDatabase, MyRecordSet, MyStudy.StudyValue1, "A")
            l_RecordCount = MyDatabase.getRecordCount
            For i = 1 To l_RecordCount
                Application.DoEvents()


                If MyData.getValue("A", i) > Max Then
                    Max = MyData.getValue("A", i)
                End If

                If (MyData.getValue("A", i) < Min) Or (Min = 0) Then
                    Min = MyData.getValue("A", i)
                End If

            Next
            ' This uses the same padding as on-balance volume, so the scaled range is again at
            ' least 30.
            Min = Min - 10 : Max = Max + 20
            xVal = 0 : yPrev = 0
            iInterval = picStudy.Height / m_BottumStCount / (Max - Min)

            GRStudy.DrawLine(cLines, picStudy.Width - 60, 0, picStudy.Width - 60, picStudy.Height)

            ' Ticks are placed every 20 units from the padded Min; because i is an Integer, Min
            ' and Max are rounded to whole numbers for this loop.
            For i = Min To Max Step 20
                Application.DoEvents()
                yCur = (picStudy.Height / m_BottumStCount) - ((i - Min) * iInterval)

                yCur = yCur + lHeightStart

                GRStudy.DrawLine(cLines, picStudy.Width - 60, yCur, picStudy.Width - 55, yCur)
                GRStudy.DrawString(i, chartFont, cTextColor, picStudy.Width - 50, yCur)
            Next i
            ' The title shows the period and the last record's value to three decimals.
            addVal = "MFI(" & MyStudy.StudyValue1 & " Value :" & Format(MyData.getValue("A", l_RecordCount), "0.000") & ")"

            For i = 1 To l_RecordCount
                Application.DoEvents()
                xVal1 = xVal
                xVal = xVal + DrawXWidth
                tmpData = MyData.getValue("A", i)
                ' Only positive values are plotted. A skipped record still moves x, so the next
                ' segment starts at the previous record's x and the last plotted y.
                If tmpData > 0 Then
                    yCur = (picStudy.Height / m_BottumStCount) - ((MyData.getValue("A", i) - Min) * iInterval)

                    yCur = yCur + lHeightStart
                    If yPrev = 0 Then
                        yPrev = yCur
                    End If
                    GRStudy.DrawLine(cStudies, xVal1, yPrev, xVal, yCur)
                    yPrev = yCur
                End If
            Next i
            MyDatabase.CloseDatabase()
            Return addVal
        Catch ex As Exception
            ErrorLog("frmChart", "MoneyFlowIndex", ex.Message)
            Return ""
        End Try

    End Function

    Private Function Momentum(ByVal GRStudy As Graphics, ByVal DrawXWidth As Single, ByVal iStudyIndex As Integer, ByVal lHeightStart As Long) As String
        'Purpose : Momentum Indicator
        'Formula : Today's Close - Close period steps ago
        '===================================================================
        Try

            Dim yCur As Single, yPrev As Single            'Y coordinates
            Dim xVal As Single             'X coordinate
            ' i is a Double here, so the label loop can step from a fractional padded Min without
            ' rounding it.
            Dim i As Double                             'Counter
            Dim l_StudyTitle As String
            Dim addVal As String
            Dim tmpData As Double
            Dim l_Interval As Long
            Dim iInterval, xVal1 As Single
            Dim l_RecordCount As Long
            Dim MyDatabase As New TASDK.Database
            Dim MyRecordSet As New TASDK.RecordSet
            Dim MyIndex As TASDK.Oscillator
            Dim Max, Min As Double
            Dim MyData As TASDK.RecordSet

            'Starting Chartpoint for new data

            MyStudy = MyStudyVal.Item(iStudyIndex)
            picStudy.Visible = True
            Application.DoEvents()

            MyDatabase.OpenDatabase(System.Windows.Forms.Application.StartupPath & "/TAData" & Symbol & ".dat", ",")

            MyRecordSet = MyDatabase.getRecordset

            MyData = New TASDK.RecordSet
            MyIndex = New TASDK.Oscillator
            Max = 0 : Min = 0

            ' Momentum is taken over the Close field with a lookback of StudyValue1 records, and
            ' the result goes in field "A".
            MyData = MyIndex.Momentum(MyDatabase, MyRecordSet.getField("Close"), MyStudy.StudyValue1, "A")
            l_RecordCount = MyDatabase.getRecordCount
            For i = 1 To l_RecordCount
                Application.DoEvents()


                If MyData.getValue("A", i) > Max Then
                    Max = MyData.getValue("A", i)
                End If

                If (MyData.getValue("A", i) < Min) Or (Min = 0) Then
                    Min = MyData.getValue("A", i)
                End If

            Next
            ' Padding here is one unit on each side, so a flat series still gives a range of 2 for
            ' the division below.
            Min = Min - 1 : Max = Max + 1
            xVal = 0 : yPrev = 0
            iInterval = picStudy.Height / m_BottumStCount / (Max - Min)
            GRStudy.DrawLine(cLines, picStudy.Width - 60, 0, picStudy.Width - 60, picStudy.Height)

            ' Ticks are placed every 5 units, and a padded range under 5 gets only the Min tick.
            For i = Min To Max Step 5
                Application.DoEvents()
                ' CInt rounds the band height to whole pixels before the value offset is taken
                ' away, here and in the plot loop.
                yCur = CInt(picStudy.Height / m_BottumStCount) - ((i - Min) * iInterval)
                yCur = yCur + lHeightStart
                GRStudy.DrawLine(cLines, picStudy.Width - 60, yCur, picStudy.Width - 55, yCur)
                GRStudy.DrawString(i, chartFont, cTextColor, picStudy.Width - 50, yCur)
            Next i
            addVal = "Mom(" & MyStudy.StudyValue1 & " Value: " & Format(MyData.getValue("A", l_RecordCount), "0.000") & ")"

            For i = 1 To l_RecordCount
                Application.DoEvents()
                xVal1 = xVal
                xVal = xVal + DrawXWidth
                tmpData = MyData.getValue("A", i)
                ' Records up to the period are skipped; for example, a period of 10 starts the
                ' line at record 11.
                If i > MyStudy.StudyValue1 Then
                    yCur = CInt(picStudy.Height / m_BottumStCount) - ((tmpData - Min) * iInterval)

                    yCur = yCur + lHeightStart
                    If yPrev = 0 Then
                        yPrev = yCur
                    End If
                    GRStudy.DrawLine(cStudies, xVal1, yPrev, xVal, yCur)
                    yPrev = yCur
                End If
            Next i
            MyDatabase.CloseDatabase()
            Return addVal
        Catch ex As Exception
            ErrorLog("frmChart", "Momentum", ex.Message)
            Return ""
        End Try

    End Function

    Private Function MACD(ByVal GRStudy As System.Drawing.Graphics, ByVal DrawXWidth As Single, ByVal iStudyIndex As Integer, ByVal lHeightStart As Long) As String
        'Purpose: To draw The MACD Indicator
        'Formula : Exponential Moving Average period steps ago - Exponential Moving average two period steps ago
                                                                        'A two period MACD shows the difference between the Short term and long term MA
        'Average : Moving average of the MACD Line : period steps ago. This makes a smooth second reading of the change in the moving average. You see the Average below and above The zero line. When both the average and the MACd are above the 0 line its a consitant Buy. When both are below then Sell.
        'Trend:  The MACD moves toward zero or No Momemntum and ends on a 'Sell' state. When  it moves away from Zero to a hill its a 'Buy' state. These curves are easy to see because MACD is second dimensional and shows change in change of price.
        'Divergence : When The Price rises and the MACD renders out a cycle sub peak then a price bottom. Divergences change trend in neutral to short term momemntum. 
        '===================================================================================
        Try

            Dim yCur As Single, yPrev As Single            'Y coordinates
            Dim xVal As Single             'X coordinate
            Dim i As Integer                             'Counter
            Dim l_StudyTitle As String
            Dim addVal As String
            Dim tmpData As Double
            Dim l_Interval As Long
            Dim iInterval, xVal1 As Single
            Dim l_RecordCount As Long
            Dim MyDatabase As New TASDK.Database
            Dim MyRecordSet As New TASDK.RecordSet
            Dim MyMovingAverage, MyMovingAverage1, MyMovingAverage2 As TASDK.MovingAverage
            Dim MyData, MyData1, MyData2 As TASDK.RecordSet
            Dim Max As Double

            'Starting Chartpoint for new data
            MyStudy = MyStudyVal.Item(iStudyIndex)

            ' The title names the short period (StudyValue1) and the long period (StudyValue3).
            l_StudyTitle = "MACD(S " & MyStudy.StudyValue1 & ", L " & MyStudy.StudyValue3 & ")"
            Max = 0

            picStudy.Visible = True
            Application.DoEvents()
            MyDatabase.OpenDatabase(System.Windows.Forms.Application.StartupPath & "/TAData" & Symbol & ".dat", ",")
            MyRecordSet = MyDatabase.getRecordset
            MyData = New TASDK.RecordSet
            MyMovingAverage = New TASDK.MovingAverage
            ' Both averages are simple moving averages of Close: this one is over the short period
            ' and the next over the long period.
            MyData = MyMovingAverage.SimpleMovingAverage(MyDatabase, MyRecordSet.getField("Close"), MyStudy.StudyValue1, "A")
            MyData1 = New TASDK.RecordSet
            MyMovingAverage1 = New TASDK.MovingAverage
            MyData1 = MyMovingAverage1.SimpleMovingAverage(MyDatabase, MyRecordSet.getField("Close"), MyStudy.StudyValue3, "A")

            l_RecordCount = MyDatabase.getRecordCount
            ' tmpDataArray is a form-level array, sized to hold indices 1 to l_RecordCount; index
            ' 0 is not used.
            ReDim tmpDataArray(l_RecordCount)

            For i = 1 To l_RecordCount
                Application.DoEvents()

                ' Until both averages are positive, the difference is stored as 0, which draws the
                ' lead-in records on the zero line.
                If MyData.getValue("A", i) > 0 And MyData1.getValue("A", i) > 0 Then
                    tmpDataArray(i) = MyData.getValue("A", i) - MyData1.getValue("A", i)
                    If tmpDataArray(i) > Max Then
                        Max = tmpDataArray(i)
                    End If
                    ' Max tracks the largest absolute difference, so the scale is symmetric about
                    ' zero.
                    If (-1 * tmpDataArray(i)) > Max Then
                        Max = (-1 * tmpDataArray(i))
                    End If
                Else
                    tmpDataArray(i) = 0
                End If
            Next
            ' For example, with a 200 px band and a largest difference of 8, Max becomes 10 and
            ' iInterval is 200/20 = 10 px per unit. A value of 0 then maps to 200 − 10×10 = 100,
            ' the middle of the band, and +10 maps to the top.
            Max = Max + 2
            xVal = 0 : yPrev = 0
            iInterval = picStudy.Height / m_BottumStCount / (Max * 2)

            GRStudy.DrawLine(cLines, picStudy.Width - 60, 0, picStudy.Width - 60, picStudy.Height)

            ' The zero line runs across the middle of the band, from the left edge to the axis.
            GRStudy.DrawLine(cGrid, 0, CSng(((picStudy.Height / m_BottumStCount) / 2) + lHeightStart), picStudy.Width - 60, CInt(((picStudy.Height / m_BottumStCount) / 2) + lHeightStart))

            Try
                ' This opens the symbol's data file for output and replaces its rows with the MACD
                ' series, so that TASDK can average it as if it were prices. If file number 1 is
                ' already open, the IOException branch closes it and opens again.
                FileOpen(1, System.Windows.Forms.Application.StartupPath & "/TAData" & Symbol.Trim & ".dat", OpenMode.Output, OpenAccess.Write, OpenShare.Shared)
            Catch ex As System.IO.IOException
                FileClose(1)
                FileOpen(1, System.Windows.Forms.Application.StartupPath & "/TAData" & Symbol.Trim & ".dat", OpenMode.Output, OpenAccess.Write, OpenShare.Shared)
            End Try

            For i = 1 To l_RecordCount
                Application.DoEvents()

                xVal1 = xVal
                xVal = xVal + DrawXWidth

                ' Each row writes the MACD value as open, high, low and close, with today's date
                ' and a volume of 0, ending in a carriage return.
                Print(1, Now.Date & "," & tmpDataArray(i) & "," & tmpDataArray(i) & "," & tmpDataArray(i) & "," & tmpDataArray(i) & "," & 0 & vbCr)

                ' Adding Max moves the symmetric range up, so −Max sits at the bottom of the band
                ' and +Max at the top.
                yCur = (picStudy.Height / m_BottumStCount) - ((tmpDataArray(i) + Max) * iInterval)

                yCur = yCur + lHeightStart
                If yPrev = 0 Then
                    yPrev = yCur
                End If
                GRStudy.DrawLine(cStudies, xVal1, yPrev, xVal, yCur)
                yPrev = yCur
            Next i

            ' File number 1 must be closed before the database reads the rows back below.
            FileClose(1)

            Application.DoEvents()
            ' The reopened file now holds MACD values, so its "Close" field is the MACD series.
            MyDatabase.OpenDatabase(System.Windows.Forms.Application.StartupPath & "/TAData" & Symbol & ".dat", ",")
            MyRecordSet = MyDatabase.getRecordset
            MyData2 = New TASDK.RecordSet
            MyMovingAverage2 = New TASDK.MovingAverage
            ' The signal series is a simple moving average of the MACD over StudyValue5 records,
            ' drawn against the same Max and scale as the MACD line.
            MyData2 = MyMovingAverage2.SimpleMovingAverage(MyDatabase, MyRecordSet.getField("Close"), MyStudy.StudyValue5, "A")
            ' x and the y sentinel are reset so the signal pass starts again at the left edge.
            xVal = 0 : yPrev = 0

            For i = 1 To l_RecordCount
                Application.DoEvents()

                xVal1 = xVal
                xVal = xVal + DrawXWidth

                yCur = (picStudy.Height / m_BottumStCount) - ((MyData2.getValue("A", i) + Max) * iInterval)
                yCur = yCur + lHeightStart
                If yPrev = 0 Then
                    yPrev = yCur
                End If
                ' A StudyValue4 of 1 draws the signal as bars from the zero line, in the up color
                ' for values of 0 or more and the down color below; any other value draws a line
                ' in cStudies1.
                If MyStudy.StudyValue4 = 1 Then
                    If MyData2.getValue("A", i) >= 0 Then
                        ' Every bar starts at the zero line, so bars above and below zero share
                        ' one base.
                        GRStudy.DrawLine(cUpColor, xVal, CSng((picStudy.Height / m_BottumStCount / 2) + lHeightStart), xVal, yCur)
                    Else
                        GRStudy.DrawLine(cDownColor, xVal, yCur, xVal, CSng((picStudy.Height / m_BottumStCount / 2) + lHeightStart))
                    End If
                Else
                    GRStudy.DrawLine(cStudies1, xVal1, yPrev, xVal, yCur)
                    yPrev = yCur
                End If
            Next i
            MyDatabase.CloseDatabase()
            Return l_StudyTitle
        Catch ex As Exception
            ErrorLog("frmChart", "MACD", ex.ToString)
            Return ""
        End Try
    End Function

    Private Function Stochostics(ByVal GRStudy As System.Drawing.Graphics, ByVal DrawXWidth As Single, ByVal iStudyIndex As Integer, ByVal lHeightStart As Long) As String
        'Purpose: To draw StochasticIndex
        'Formula : Stochostics Type Moving Avg- fast "SMA100, or EMA20" ,
        '          %K = {(Close - lowest Low)/ (highest High - Lowest Low) }*100
        '          %D = StochaticIndex(Period,1) -- SMA10 
        '          SlowIndex = %D = Stochastic(Period,2) --SMA10
        '===============================================================================
        Try
            Dim yCur As Single, yPrev As Single            'Y coordinates
            Dim xVal As Single             'X coordinate
            Dim i As Integer             'Counter
            Dim l_StudyTitle As String
            Dim addVal As String
            Dim tmpData As Double
            Dim l_Interval As Long
            Dim iInterval, xVal1 As Single
            Dim l_RecordCount As Long
            Dim MyDatabase As New TASDK.Database
            Dim MyRecordSet As New TASDK.RecordSet
            Dim MyIndex As TASDK.Oscillator
            Dim MyData As TASDK.RecordSet

            'Starting Chartpoint for new data
            MyStudy = MyStudyVal.Item(iStudyIndex)
            picStudy.Visible = True
            Application.DoEvents()
            MyDatabase.OpenDatabase(System.Windows.Forms.Application.StartupPath & "/TAData" & Symbol & ".dat", ",")
            MyRecordSet = MyDatabase.getRecordset
            MyData = New TASDK.RecordSet
            MyIndex = New TASDK.Oscillator
            ' TASDK's stochastic oscillator takes the three study settings and returns the "%K"
            ' and "%D" fields read below.
            MyData = MyIndex.StochasticOscillator(MyDatabase, MyRecordSet, MyStudy.StudyValue1, MyStudy.StudyValue2, MyStudy.StudyValue3, 1)

            l_RecordCount = MyDatabase.getRecordCount
            ' StartY1 and EndY1 are form-level fields that hold the previous and current %D y;
            ' StartY1 is reset here so the %D line starts fresh.
            xVal = 0 : yPrev = 0 : StartY1 = 0
            ' The scale is fixed from 0 to 110, which leaves 10 units of headroom above 100.
            iInterval = picStudy.Height / m_BottumStCount / 110
            GRStudy.DrawLine(cLines, picStudy.Width - 60, 0, picStudy.Width - 60, picStudy.Height)

            For i = 0 To 110 Step 10
                Application.DoEvents()
                ' For example, a 220 px band gives 2 px per unit, so 50 sits at 120 px and 100 at
                ' 20 px, before lHeightStart is added.
                yCur = (picStudy.Height / m_BottumStCount) - (i * iInterval)
                yCur = yCur + lHeightStart
                GRStudy.DrawLine(cLines, picStudy.Width - 60, yCur, picStudy.Width - 55, yCur)
                GRStudy.DrawString(i, chartFont, cTextColor, picStudy.Width - 50, yCur)
            Next i

            ' The title shows the period, the last %K to three decimals and the last %D to two
            ' decimals.
            l_StudyTitle = "Stoch(" & MyStudy.StudyValue1 & ",%K:" & Format(MyData.getValue("%K", l_RecordCount), "0.000") & " %D: " & Format(MyData.getValue("%D", l_RecordCount), "0.00") & ")"

            For i = 1 To l_RecordCount
                Application.DoEvents()
                'StochasticK
                xVal1 = xVal
                xVal = xVal + DrawXWidth
                tmpData = MyData.getValue("%K", i)
                ' Only positive %K values are plotted, and skipped records still move x.
                If tmpData > 0 Then
                    yCur = (picStudy.Height / m_BottumStCount) - (MyData.getValue("%K", i) * iInterval)
                    yCur = yCur + lHeightStart

                    If yPrev = 0 Then
                        yPrev = yCur
                    End If
                    GRStudy.DrawLine(cStudies, xVal1, yPrev, xVal, yCur)
                    yPrev = yCur
                End If

                'StochasticD
                tmpData = MyData.getValue("%D", i)
                If tmpData > 0 Then
                    EndY1 = (picStudy.Height / m_BottumStCount) - (MyData.getValue("%D", i) * iInterval)
                    EndY1 = EndY1 + lHeightStart
                    ' The first %D segment starts at yCur, the most recent %K y, because there is
                    ' no earlier %D point yet.
                    If StartY1 = 0 Then
                        StartY1 = yCur
                    End If
                    GRStudy.DrawLine(cStudies1, xVal1, StartY1, xVal, EndY1)
                    StartY1 = EndY1
                End If
            Next
            MyDatabase.CloseDatabase()
            Return l_StudyTitle
        Catch ex As Exception
            ErrorLog("frmChart", "Stochostics", ex.ToString)
            Return ""
        End Try
    End Function

    Private Function AveRateTrueRange(ByVal GRStudy As System.Drawing.Graphics, ByVal DrawXWidth As Single, ByVal iStudyIndex As Integer, ByVal lHeightStart As Long) As String
        Try
            Dim yCur, yPrev As Single            'Y coordinates
            Dim xVal As Single             'X coordinate
            Dim i As Integer             'Counter
            Dim l_Interval As Long
            Dim iInterval, xVal1 As Single
            Dim l_StudyTitle As String
            Dim l_RecordCount As Long
            Dim Max, Min As Double
            Dim MyIndex As TASDK.Oscillator
            Dim MyDatabase As New TASDK.Database
            Dim MyRecordSet As New TASDK.RecordSet
            Dim MyData As TASDK.RecordSet

            l_StudyTitle = ""
            'Starting Chartpoint for new data
            MyStudy = MyStudyVal.Item(iStudyIndex)
            picStudy.Visible = True
            Application.DoEvents()

            MyDatabase.OpenDatabase(System.Windows.Forms.Application.StartupPath & "/TAData" & Symbol & ".dat", ",")
            MyRecordSet = MyDatabase.getRecordset
            MyData = New TASDK.RecordSet
            MyIndex = New TASDK.Oscillator
            Max = 0 : Min = 0
            ' Average true range is computed over StudyValue1 records from the whole record set,
            ' and the result goes in field "A".
            MyData = MyIndex.AverageTrueRange(MyDatabase, MyRecordSet, MyStudy.StudyValue1, "A")
            l_RecordCount = MyDatabase.getRecordCount
            ' This scan has no DoEvents, so the form handles no messages until it ends.
            For i = 1 To l_RecordCount

                If MyData.getValue("A", i) > Max Then
                    Max = MyData.getValue("A", i)
                End If

                If (MyData.getValue("A", i) < Min) Or (Min = 0) Then
                    Min = MyData.getValue("A", i)
                End If

            Next
            ' Padding of 4 units on each side makes the range at least 8.
            Min = Min - 4 : Max = Max + 4
            xVal = 0 : yPrev = 0
            iInterval = picStudy.Height / m_BottumStCount / (Max - Min)

            GRStudy.DrawLine(cLines, picStudy.Width - 60, 0, picStudy.Width - 60, picStudy.Height)

            ' Ticks are placed every 10 units, and a padded range under 10 gets only the Min tick.
            For i = Min To Max Step 10
                Application.DoEvents()
                ' Min maps to the bottom of the band and Max to the top.
                yCur = (picStudy.Height / m_BottumStCount) - ((i - Min) * iInterval)
                yCur = yCur + lHeightStart
                GRStudy.DrawLine(cLines, picStudy.Width - 60, yCur, picStudy.Width - 55, yCur)
                GRStudy.DrawString(i, chartFont, cTextColor, picStudy.Width - 50, yCur)
            Next i
            ' The title shows the period and the last record's value to three decimals.
            l_StudyTitle = "AvgTR(" & MyStudy.StudyValue1 & ",Value: " & Format(MyData.getValue("A", l_RecordCount), "0.000") & ")"
            For i = 1 To l_RecordCount
                xVal1 = xVal
                xVal = xVal + DrawXWidth
                ' Only positive values are plotted, and x still moves on for skipped records.
                If MyData.getValue("A", i) > 0 Then
                    yCur = (picStudy.Height / m_BottumStCount) - ((MyData.getValue("A", i) - Min) * iInterval)
                    yCur = yCur + lHeightStart
                    If yPrev = 0 Then
                        yPrev = yCur
                    End If
                    GRStudy.DrawLine(cStudies, xVal1, yPrev, xVal, yCur)
                    yPrev = yCur
                End If
            Next i
            MyDatabase.CloseDatabase()
            Return l_StudyTitle
        Catch ex As Exception
            ErrorLog("frmChart", "AverateTrueRange", ex.ToString)
            Return ""
        End Try
    End Function

End Class
