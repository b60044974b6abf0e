' Writes the chart's price series to a comma-separated data file named after the symbol in the
' startup folder, and loads intraday tick arrays into the form's shared state before processing
' and drawing them. ProcessStudyData rewrites the file from a given index, while
' ProcessSingleStudyData appends one tick for one-minute intraday or power charts and rewrites the
' file from DataStartRec otherwise. Each writer uses file number 1 and the same line layout: time,
' four price fields, volume, then a carriage return. Every index loop stops one short of the
' array's upper bound, because the open methods grow the tick array by one spare slot.
Imports TASDKDotNet

Partial Public Class frmChart
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Rewrites the study data file for this symbol from index lStartingValue onward, using the
    ''' bars (EODList), or the raw ticks where the intraday chart draws ticks.
    ''' </summary>
    Private Sub ProcessStudyData(ByVal lStartingValue As Long)
        Dim i As Long = 0

        Try
            Dim k As Long = 0

            ' The loop runs from k to UBound minus one. With an upper bound of 5 and
            ' lStartingValue 1, indices 1 to 4 are written. If k is past that end, the loop does
            ' not run and the file is left empty.
            k = lStartingValue

            If ChartType = ChartTypes.Historical Then
                ' OpenMode.Output replaces any existing file, so earlier rows are lost rather than
                ' kept.
                FileOpen(1, Application.StartupPath & "/TAData" & Symbol.Trim & ".dat", OpenMode.Output, OpenAccess.Write, OpenShare.Shared)

                For i = k To UBound(EODList) - 1
                    Print(1, EODList(i).mDate & "," & EODList(i).Open & ",", EODList(i).High & "," & EODList(i).Low & "," & EODList(i).Close & "," & EODList(i).Volume & vbCr)
                Next
                FileClose(1)

            ElseIf Interval = Intervals.OneMinute And (ChartType = ChartTypes.Intraday Or ChartType = ChartTypes.PowerChart) Then

                Try
                    FileOpen(1, Application.StartupPath & "/TAData" & Symbol.Trim & ".dat", OpenMode.Output, OpenAccess.Write, OpenShare.Shared)

                    For i = k To UBound(IntradayList) - 1
                        ' A tick has only one price, so LTP fills the open, high, low and close
                        ' fields, and LTV goes in the volume field.
                        Print(1, IntradayList(i).mDateTime & "," & IntradayList(i).LTP & ",", IntradayList(i).LTP & "," & IntradayList(i).LTP & "," & IntradayList(i).LTP & "," & IntradayList(i).LTV & vbCr)
                    Next
                    FileClose(1)
                Catch ex As Exception
                    ' Each branch logs under its own name, so the log shows which write failed.
                    ErrorLog("frmChart", "ProcessStudyData1", ex.ToString)
                End Try

            Else
                Try

                    FileOpen(1, Application.StartupPath & "/TAData" & Symbol.Trim & ".dat", OpenMode.Output, OpenAccess.Write, OpenShare.Shared)

                    ' Covers every case not matched above, such as intraday charts at other
                    ' intervals, using the same bar layout as the historical branch.
                    For i = k To UBound(EODList) - 1
                        Print(1, EODList(i).mDate & "," & EODList(i).Open & ",", EODList(i).High & "," & EODList(i).Low & "," & EODList(i).Close & "," & EODList(i).Volume & vbCr)
                    Next
                    FileClose(1)
                Catch ex As Exception
                    ErrorLog("frmChart", "ProcessStudyData2", ex.ToString)
                End Try
            End If
        Catch ex As Exception
            ErrorLog(Me.Name, "ProcessStudyData", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds only the newest tick for intraday tick charts, and rewrites the whole file from the
    ''' bars otherwise.
    ''' </summary>
    Private Sub ProcessSingleStudyData()
        Try
            Dim i As Integer
            Dim k As Integer = -1

            If (Interval = Intervals.OneMinute) And (ChartType = ChartTypes.Intraday Or ChartType = ChartTypes.PowerChart) Then
                ' This is the second-to-last element, the same last element the full write in
                ' ProcessStudyData reaches. With a one-element array k is -1 and nothing is
                ' written.
                k = IntradayList.GetUpperBound(0) - 1

                If k >= 0 Then
                    FileOpen(1, Application.StartupPath & "/TAData" & Symbol.Trim & ".dat", OpenMode.Append, OpenAccess.Write, OpenShare.Shared)
                    Print(1, IntradayList(k).mDateTime & "," & IntradayList(k).LTP & ",", IntradayList(k).LTP & "," & IntradayList(k).LTP & "," & IntradayList(k).LTP & "," & IntradayList(k).LTV & vbCr)
                    FileClose(1)
                End If
            Else
                ' Unlike the other writers, this one opens with LockWrite, so no other writer can
                ' open the file while it is rewritten.
                FileOpen(1, Application.StartupPath & "/TAData" & Symbol.Trim & ".dat", OpenMode.Output, OpenAccess.Write, OpenShare.LockWrite)

                ' Starts at DataStartRec, not at a passed index, so the rows written depend on
                ' what the open methods last set.
                For i = DataStartRec To UBound(EODList) - 1
                    Print(1, EODList(i).mDate & "," & EODList(i).Open & ",", EODList(i).High & "," & EODList(i).Low & "," & EODList(i).Close & "," & EODList(i).Volume & vbCr)
                Next
                FileClose(1)
            End If
        Catch ex As Exception
            ErrorLog(Me.Name, "ProcessSingleStudyData", ex.ToString)
        End Try
    End Sub

    Public Sub OpenChartIntraDayNew(ByVal mScripCode As Long, ByVal sSymbol As String, ByVal IntraDayTick() As Intraday, ByVal objfrmTick As frmTickList, ByVal dHigh As Double, ByVal dLow As Double, ByVal dHighVol As Double, ByVal dLowVol As Double, ByVal iCharType As Integer)
        'Note: For Intraday Chart Open from Market Watch

        Try
            frmTick.ListView1.Items.Clear()
            DataStartRec = 1
            ChartType = iCharType
            UpdateChart = True
            Symbol = sSymbol
            ScripToken = mScripCode

            ' A zero-length array has upper bound -1. The stop flag is set and nothing is drawn,
            ' but the fields set above keep their new values.
            If IntraDayTick.GetUpperBound(0) < 0 Then
                m_bStopProcess = True
                Exit Sub
            Else

                High = dHigh
                Low = dLow
                HighVol = dHighVol
                LowVol = dLowVol

                ' IntradayList first points to the caller's array. ReDim Preserve then copies it
                ' into a new array one element longer. For example, three ticks at indices 0 to 2
                ' become indices 0 to 3, and the writers stop at index 2.
                IntradayList = IntraDayTick
                ' The hosts send the ticks alone; the list keeps its empty last slot (see UpdateTickA).
                ReDim Preserve IntradayList(IntraDayTick.Length)

                ' frmTick is replaced before processing begins, so the tick form passed in is the
                ' one used from here on.
                frmTick = objfrmTick
                frmTick.ChartType = 1
                ProcessIntradayData(Interval)
                ApplyGlobalChartSetting()
                DrawChartRealtime(True)
            End If

        Catch ex As Exception
            ErrorLog(Me.Name, "IntraDayTick", ex.ToString)
        End Try

    End Sub


    Public Sub OpenChartIntraDayExist(ByVal mScripCode As Long, ByVal sSymbol As String, ByVal IntraDayTick() As Intraday, ByVal iChartType As Integer)
        Try
            Dim i As Long
            Dim ListFont As Font
            ListFont = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            frmTick.ListView1.Items.Clear()
            DataStartRec = 1
            ChartType = iChartType
            UpdateChart = True
            Symbol = sSymbol
            ScripToken = mScripCode
            ' These bounds are reset so the scan below can rebuild them from the ticks themselves,
            ' not from values passed in.
            High = 0
            Low = 0
            HighVol = 0
            LowVol = 0

            If IntraDayTick.GetUpperBound(0) < 0 Then
                m_bStopProcess = True
                Exit Sub
            Else

                IntradayList = IntraDayTick
                For i = 0 To IntradayList.GetUpperBound(0)
                    ' Zero means "not yet set" for Low and LowVol, so the first tick fills them. A
                    ' later tick with price 0 is taken as the new Low, and the tick after it
                    ' replaces it. For prices 101, 99 and 103 the scan gives Low 99 and High 103.
                    If IntraDayTick(i).LTP < Low Or Low = 0 Then Low = IntraDayTick(i).LTP
                    If IntraDayTick(i).LTP > High Then High = IntraDayTick(i).LTP
                    If IntraDayTick(i).LTV > HighVol Then HighVol = IntraDayTick(i).LTV
                    If IntraDayTick(i).LTV < LowVol Or LowVol = 0 Then LowVol = IntraDayTick(i).LTV

                Next
                ' The spare slot is added only after the scan, so the empty element does not
                ' affect the bounds.
                ReDim Preserve IntradayList(IntraDayTick.Length)

                ApplyGlobalChartSetting()
                ProcessIntradayData(Interval)
                DrawChartRealtime(True)
            End If

        Catch ex As Exception
            ErrorLog(Me.Name, "IntraDayTick", ex.ToString)
        End Try

    End Sub

    Public Sub OpenChartIntraday(ByVal mScripCode As Long, ByVal mSymbol As String, ByVal Data As String, ByVal iChartType As Integer)
        'Note: For Intraday Chart Open from Market Watch
        Try
            frmTick.ListView1.Items.Clear()
            DataStartRec = 1
            ChartType = iChartType
            UpdateChart = True
            Symbol = mSymbol
            ScripToken = mScripCode

            ' Leaves a single empty element, so ProcessSingleStudyData computes k as -1 and
            ' appends nothing.
            ReDim IntradayList(0)


            ' The Data text is only tested for being blank here: a non-blank value sets the stop
            ' flag and is not parsed.
            If Data.Trim <> "" Then
                m_bStopProcess = True
            End If


        Catch ex As Exception
            ErrorLog(Me.Name, "OpenChartIntraday", ex.ToString)
        End Try

    End Sub



End Class
