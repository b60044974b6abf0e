' Handles keyboard input, context-menu commands and chart plumbing for the market-watch grid form.
' Key presses on the grid drive an incremental symbol search held in SearchStr and m_bSearch,
' which is reset by Escape, Enter or a pause of more than a second. Enter opens market depth and
' the intraday chart for the selected row, but only when the settings name that trigger. Menu
' handlers stamp g_LastKPressTime, create child windows once under frmMDI, and change the shared
' MyCellStyle. OpenStockChart records m_ChartToken so that FillNewChart can find the row and feed
' CtlChart1, after which UpdateNewChart appends live ticks; errors are logged through ErrorLog
' rather than rethrown.
Imports System.Threading
Imports System.Management
Imports C1.Win.C1FlexGrid
Imports Surveillance

Partial Public Class MarketWatch
    Inherits System.Windows.Forms.Form

    Private Sub mnuSell_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSell.Click
        g_LastKPressTime = GetDate()
        Try
            ' A grid holding only its header row has no scrip to act on, so no sell window opens.
            If Grid.Rows.Count <= 1 Then Return
            Call OpenOrderWindow1(eActions.SELL)
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        sender = Nothing
    End Sub

    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown
        Try
            ' Escape (27) drops the search text, and Left, Up and Right (37 to 39) are ignored;
            ' Down (40) continues below so it can step to the next match.
            If e.KeyCode = 27 Then
                SearchStr = ""
                m_bSearch = False
                Exit Try
            End If
            If e.KeyCode >= 37 And e.KeyCode <= 39 Then Exit Try

            m_dtLastGridActionT1 = GetDate()
            ' A pause of more than one second between key presses starts a fresh search, so typing
            ' "R" and then "E" two seconds later searches for "E" alone.
            If DateDiff(DateInterval.Second, m_dtLastGridActionT2, m_dtLastGridActionT1) > 1 Then
                SearchStr = ""
                m_bSearch = False
            End If
            m_dtLastGridActionT2 = m_dtLastGridActionT1

            ' These modifier flags are shared state: OpenChart and the historical chart read
            ' bCtrlIsPress long after this event.
            bCtrlIsPress = e.Control
            bAltIsPress = e.Alt
            bShiftIsPress = e.Shift

            ' Enter ends the search and hands the selected row to both openers; each opens only if
            ' its configured trigger equals the option passed here.
            If e.KeyCode = 13 Then
                SearchStr = ""
                m_bSearch = False
                MarketDepth(GeneralMWSetting.OptionForMarketDepthOpen, GeneralSetting.MarketDepthOnTop)
                OpenChart(Grid.Selection.r1, GeneralMWSetting.OptionForChartOpen)
                Exit Try
            End If

            ' Typed keys search symbols only when the selected column is not column 5; otherwise
            ' the pending search text is discarded.
            If Grid.ColSel <> 5 Then
                Dim j As Integer = 0
                Dim iStartRow As Integer = 1
                ' Letters A to Z (65 to 90), numeric-keypad digits (96 to 105) and Space extend
                ' the search text and restart matching from the first data row.
                If (e.KeyCode >= 65 And e.KeyCode <= 90) Or _
                    (e.KeyCode >= 96 And e.KeyCode <= 105) Or _
                    e.KeyCode = Keys.Space Then

                    ' Keypad codes lose 48 to become digit characters, for example NumPad3 (99)
                    ' becomes 51, which is "3".
                    SearchStr &= Chr(IIf(e.KeyCode >= 96 And e.KeyCode <= 105, e.KeyCode - 48, e.KeyCode))
                    iStartRow = 1

                ElseIf e.KeyCode = Keys.Down And Not SearchStr = "" Then
                    ' Down with a search in progress resumes one row below the current row to find
                    ' the next symbol with the same prefix.
                    iStartRow = Grid.Row + 1
                Else
                    Exit Try
                End If

StartAgain:

                ' The compared length is capped at the symbol's own length so Substring cannot
                ' throw. With SearchStr "ABCD" and symbol "ABC", "ABC" is compared with "ABCD" and
                ' does not match.
                For j = iStartRow To Grid.Rows.Count - 1

                    If Grid.Rows(j).Item(cSYMBOL).ToString.Substring(0, Math.Min(SearchStr.Length, _
                            Grid.Rows(j).Item(cSYMBOL).ToString.Length)) = SearchStr Then

                        ' For an unhandled Down key, row j - 1 is selected, leaving the grid's own
                        ' Down movement to land on the match. Once e.Handled is set (the
                        ' wrap-around case), j itself is selected.
                        Grid.Row = IIf(e.KeyCode <> Keys.Down Or e.Handled, j, j - 1)
                        m_bSearch = True
                        Exit For

                    End If

                Next

                ' if search complete reach botton 
                If j = (Grid.Rows.Count) And e.KeyCode = Keys.Down And m_bSearch Then
                    ' The For loop ran past the last row with no match, so the search wraps to row
                    ' 1 once. Clearing m_bSearch means a second pass that finds nothing ends here
                    ' rather than looping forever.
                    e.Handled = True
                    m_bSearch = False
                    iStartRow = 1
                    GoTo StartAgain
                End If
            Else
                SearchStr = ""
            End If

        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        sender = Nothing
    End Sub

    Private Sub MarketDepth(ByVal OpenFrom As OpenWindowOption, ByVal bIsOnTop As Boolean)
        Try
            ' Row 0 is never treated as data, and empty token cells are skipped.
            If Grid.Selection.r1 <= 0 Then Exit Sub

            Dim InToken As Object = Grid.Rows(Grid.Selection.r1).Item(cTOKEN)
            If InToken Is Nothing Then Exit Sub

            Dim RowNo As Int16 = Grid.Selection.r1

            ' Callers pass the trigger that fired, and depth opens only when it equals the user's
            ' configured option.
            If Not (GeneralMWSetting.OptionForMarketDepthOpen = OpenFrom) Then Exit Sub

            With Grid.Rows(RowNo)
                ' The whole quote row is passed by column constant, so the depth window starts
                ' with the grid's current values rather than waiting for fresh data.
                OpenMDepth(.Item(cTOKEN), .Item(cSYMBOL), .Item(cBIDQTY), .Item(cBIDRATE), .Item(cOFFQTY), _
                .Item(cOFFRATE), .Item(cLASTRATE), .Item(cLASTQTY), .Item(cTIME), .Item(cOPEN), .Item(cHIGH), _
                .Item(cPRCLOSE), .Item(cLOW), .Item(cWAVGRATE), .Item(cTotalBidQty), .Item(cTotalOffQty), .Item(cTOTQTY), _
                .Item(cEXCHTYPE), .Item(cEXCH), bIsOnTop, .Item(cSCRIPNAME))
            End With

        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub Grid_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyUp
        Try
            ' Delete (46) rebuilds the bound array after the key is released. The modifier flags
            ' are refreshed here so that releasing Ctrl, Alt or Shift clears them.
            If e.KeyCode = 46 Then Call ReBindArray()

            bCtrlIsPress = e.Control
            bAltIsPress = e.Alt
            bShiftIsPress = e.Shift

            Call System.Windows.Forms.Application.DoEvents()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        sender = Nothing
    End Sub

    Private Sub mnuHistoricalChart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHistoricalChart.Click
        g_LastKPressTime = GetDate()
        Dim bIncludeVolume As Boolean = False
        Dim RowNo As Integer = Grid.Selection.r1
        Try
            If RowNo < 0 Then Exit Try

            With Grid.Rows(RowNo)

                Dim InToken As Object = .Item(cTOKEN)
                If InToken Is Nothing Then Exit Try

                ' Only the first character of the exchange text is passed, and a held Ctrl key
                ' from the last grid key event goes along as a flag.
                OpenHistoricalChart(.Item(cTOKEN), .Item(cEXCH).ToString.Substring(0, 1), .Item(cSYMBOL), bCtrlIsPress)

            End With

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        sender = Nothing
    End Sub

    Private Sub mnuMarketWatchSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMarketWatchSetting.Click
        Try
            ' This menu only records user activity; the empty Catch swallows any failure of
            ' GetDate.
            g_LastKPressTime = GetDate()
        Catch ex As Exception
        End Try
        sender = Nothing
    End Sub

    Private Sub mnuAddFOScrip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAddFOScrip.Click
        g_LastKPressTime = GetDate()
        Try
            ' One selector form is created and reused; MdiParent is set only when it is first
            ' built.
            If objSelectFNO Is Nothing Then
                objSelectFNO = New frmSelectFNO
                objSelectFNO.MdiParent = frmMDI
            End If
            objSelectFNO.Show()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        sender = Nothing
    End Sub

    Private Sub mnuOptionPricing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionPricing.Click
        Try
            g_LastKPressTime = GetDate()
            If objBlackScholes Is Nothing Then objBlackScholes = New frmBlackScholes()
            objBlackScholes.MdiParent = frmMDI
            objBlackScholes.Show()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        sender = Nothing
    End Sub
    Private Sub objSelectFNO_AddScrips(ByVal sScripCodes As System.Collections.ArrayList) Handles objSelectFNO.AddScrips
        Try
            ' Scrips chosen in the F&O selector go through the same add path as the ordinary
            ' add-scrip window.
            objAddScrip1_AddScrip(sScripCodes)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuShowColumnLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowColumnLine.Click
        Try
            ' This handler and mnuShowRowLine_Click edit the same MyCellStyle border. Here None
            ' becomes flat Vertical, Vertical becomes Horizontal, Horizontal becomes Both, and
            ' Both becomes None.
            If MyCellStyle.Border.Style = BorderStyleEnum.None Then
                MyCellStyle.Border.Style = BorderStyleEnum.Flat
                MyCellStyle.Border.Direction = BorderDirEnum.Vertical
            ElseIf MyCellStyle.Border.Direction = (BorderDirEnum.Both) Then
                MyCellStyle.Border.Style = BorderStyleEnum.None
            ElseIf MyCellStyle.Border.Direction = (BorderDirEnum.Horizontal) Then
                MyCellStyle.Border.Direction = (BorderDirEnum.Both)
            ElseIf MyCellStyle.Border.Direction = (BorderDirEnum.Vertical) Then
                MyCellStyle.Border.Direction = (BorderDirEnum.Horizontal)
            End If
            sender = Nothing

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        sender = Nothing
    End Sub

    Private Sub mnuShowRowLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowRowLine.Click
        Try
            With Grid
                ' None becomes flat Horizontal, Vertical becomes Both, Horizontal becomes None,
                ' and Both becomes Horizontal.
                If MyCellStyle.Border.Style = BorderStyleEnum.None Then
                    MyCellStyle.Border.Style = BorderStyleEnum.Flat
                    MyCellStyle.Border.Direction = BorderDirEnum.Horizontal
                ElseIf MyCellStyle.Border.Direction = (BorderDirEnum.Vertical) Then
                    MyCellStyle.Border.Direction = (BorderDirEnum.Both)
                ElseIf MyCellStyle.Border.Direction = (BorderDirEnum.Horizontal) Then
                    MyCellStyle.Border.Style = BorderStyleEnum.None
                ElseIf MyCellStyle.Border.Direction = (BorderDirEnum.Both) Then
                    MyCellStyle.Border.Direction = (BorderDirEnum.Horizontal)
                End If
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        sender = Nothing
    End Sub

    Private Sub ChangeGridColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChangeGridColor.Click
        Try
            ColorDialog1.FullOpen = True
            Dim dr As DialogResult = ColorDialog1.ShowDialog()
            ' Cancel leaves the colour unchanged; any other result applies the chosen colour as
            ' the cell style's foreground.
            If dr = DialogResult.Cancel Then
            Else
                MyCellStyle.ForeColor = ColorDialog1.Color
            End If
            sender = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        sender = Nothing
    End Sub

    Private Sub mnuChangeGridFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuChangeGridFont.Click
        Try
            Dim fnt As Font = MyCellStyle.Font
            ' The dialog opens on the current grid font, so cancelling or confirming without
            ' changes keeps it.
            FontDialog1.Font = fnt
            Dim dr As DialogResult = FontDialog1.ShowDialog()
            If dr = DialogResult.Cancel Then
            Else
                MyCellStyle.Font = FontDialog1.Font
            End If
            sender = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        sender = Nothing
    End Sub

    Private Sub mnuTickList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTickList.Click
        g_LastKPressTime = GetDate()
        Dim index As Int16 = -1

        Dim tmpI As Integer

        Dim ScripSymbol As String = ""

        Me.Cursor = Cursors.WaitCursor
        Dim mfont As Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Try
            tmpI = Grid.Selection.r1

            If tmpI <> -1 Then

                Dim InToken As Object = Grid.Rows(tmpI).Item(cTOKEN)
                If InToken Is Nothing Then Exit Try
                ' One tick-list window is created and reused; every call rebuilds its contents for
                ' the selected scrip.
                If objTickList Is Nothing Then
                    objTickList = New MyChart.frmTickList()
                Else
                    If objTickList.Token = CInt(Grid.Rows(tmpI).Item(cTOKEN)) Then
                    End If
                End If

                objTickList.Token = Grid.Rows(tmpI).Item(cTOKEN)
                objTickList.Symbol = Grid.Rows(tmpI).Item(cSYMBOL)
                ' Clear removes both columns and items, so reopening for another scrip does not
                ' stack duplicate columns. Item 0 is then added as a bold dark-red header row.
                objTickList.ListView1.Clear()
                objTickList.ListView1.Columns.Add("Date", 150, HorizontalAlignment.Left)
                objTickList.ListView1.Columns.Add("LastRate", 84, HorizontalAlignment.Right)
                objTickList.ListView1.Columns.Add("LastQty", 83, HorizontalAlignment.Right)
                objTickList.ListView1.Items.Add("Date")
                objTickList.ListView1.Items(0).SubItems.Add("Rate")
                objTickList.ListView1.Items(0).SubItems.Add("Qty")
                objTickList.ListView1.Items(0).BackColor = clrDARKRED
                objTickList.ListView1.Items(0).Font = mfont

                objTickList.Token = Grid.Rows(Grid.Selection.r1).Item(cTOKEN)
                ' g_ChatScripCode is searched by the token as a string, and its index selects the
                ' matching cached tick array in g_ChatScripDetail.
                index = g_ChatScripCode.IndexOf(CStr(Grid.Rows(tmpI).Item(cTOKEN)))
                objTickList.MdiParent = frmMDI
                objTickList.Text = Grid.Rows(Grid.Selection.r1).Item(cSYMBOL)

                If index < 0 Then
                    ' With no cached ticks for this token, intraday data is requested and the list
                    ' shows only its header row for now.
                    Call SendIntradayChartDataRequest(Grid.Rows(Grid.Selection.r1).Item(cTOKEN), Grid.Rows(Grid.Selection.r1).Item(cSYMBOL), Grid.Rows(Grid.Selection.r1).Item(cEXCH), Grid.Rows(Grid.Selection.r1).Item(cEXCHTYPE))
                Else
                    Dim ChatScripDetail() As MyChart.frmChart.Intraday = g_ChatScripDetail.Item(index)
                    For Count As Integer = 0 To ChatScripDetail.GetUpperBound(0)
                        ' Each tick is inserted at position 1, just under the header, so the array
                        ' appears in reverse. Ticks t0, t1 and t2 are listed as t2, t1, t0, newest
                        ' first if the array is in time order.
                        objTickList.ListView1.Items.Insert(1, ChatScripDetail(Count).mDateTime)
                        objTickList.ListView1.Items(1).SubItems.Add(Format(ChatScripDetail(Count).LTP, "0.00"))
                        objTickList.ListView1.Items(1).SubItems.Add(ChatScripDetail(Count).LTV)
                    Next
                End If
                objTickList.ChartType = 1
                objTickList.Show()
                objTickList.ListView1.Refresh()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' The wait cursor is reset outside the Try, so it returns to normal even after a logged
        ' error.
        Me.Cursor = Cursors.Default
        sender = Nothing

    End Sub


    Private Sub OpenChart(ByVal RowNo As Integer, ByVal OpenFrom As OpenWindowOption)
        Dim Token As Long = 0
        Dim ScripSymbol As String = ""
        Dim PrviousClose As Double = 0
        Dim ExchangeSeg As String
        Dim Exchtype As String
        Dim iOpen As Single

        Try

            ' The guards check the current selection, while the values below are read from RowNo.
            ' KeyDown passes the selected row, so both refer to the same row there.
            If Grid.Selection.r1 <= 0 Then Exit Sub

            Dim InToken As Object = Grid.Rows(Grid.Selection.r1).Item(cTOKEN)
            If InToken Is Nothing Then Exit Sub

            If Not (OpenFrom = GeneralMWSetting.OptionForChartOpen) Then Exit Sub


            If RowNo >= 0 Then
                With Me.Grid
                    ' Grid cells are converted implicitly to Long, Double, String and Single; a
                    ' cell that cannot convert throws and is only logged.
                    Token = .Rows(RowNo).Item(cTOKEN)
                    ScripSymbol = .Rows(RowNo).Item(cSYMBOL)
                    PrviousClose = .Rows(RowNo).Item(cPRCLOSE)
                    ExchangeSeg = .Rows(RowNo).Item(cEXCH)
                    Exchtype = .Rows(RowNo).Item(cEXCHTYPE)
                    iOpen = .Rows(RowNo).Item(cOPEN)

                    Call OpenIntradayChart(bCtrlIsPress, Token, ScripSymbol, PrviousClose, ExchangeSeg, Exchtype, iOpen)
                End With

            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub OpenStockChart(ByVal RowNo As Integer)
        Dim Token As Long = 0
        Dim ScripSymbol As String = ""
        Dim PrviousClose As Double = 0
        Dim ExchangeSeg As String
        Dim Exchtype As String
        Dim iOpen As Single
        Try

            ' The calling thread pauses for three seconds before the selection is read.
            Thread.Sleep(3000)

            If Grid.Selection.r1 <= 0 Then Exit Sub

            Dim InToken As Object = Grid.Rows(Grid.Selection.r1).Item(cTOKEN)
            If InToken Is Nothing Then Exit Sub


            If RowNo >= 0 Then

                With Me.Grid
                    ' m_ChartDataFill stays False until FillNewChart has loaded the response.
                    ' m_ChartToken identifies which scrip that response belongs to.
                    m_ChartDataFill = False
                    Token = .Rows(RowNo).Item(cTOKEN)
                    m_ChartToken = Token
                    ScripSymbol = .Rows(RowNo).Item(cSYMBOL)
                    PrviousClose = .Rows(RowNo).Item(cPRCLOSE)
                    ExchangeSeg = .Rows(RowNo).Item(cEXCH)
                    Exchtype = .Rows(RowNo).Item(cEXCHTYPE)
                    iOpen = .Rows(RowNo).Item(cOPEN)

                    Call OpenIntradayStockChart(Token, ScripSymbol, PrviousClose, ExchangeSeg, Exchtype, iOpen)

                End With
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub FillNewChart(ByVal ResByte() As Byte)
        Try
            Dim Index As Int16 = -1

            ' m_ScripCodes1 positions are one lower than grid rows because row 0 is skipped as the
            ' header, so a token at index 0 reads grid row 1. An unknown token leaves the chart
            ' untouched.
            Index = m_ScripCodes1.IndexOf(CStr(m_ChartToken))
            If Index < 0 Then Exit Sub

            CtlChart1.ChartData = ResByte
            CtlChart1.ScripSymbol = Grid.Rows(Index + 1).Item(cSYMBOL).ToString.Trim
            CtlChart1.Open = Grid.Rows(Index + 1).Item(cOPEN)
            CtlChart1.PClose = Grid.Rows(Index + 1).Item(cPRCLOSE)
            ' The chart is always set to candles with a volume panel; LoadData must run before
            ' LoadChart draws it.
            CtlChart1.ChartType = TTChart.ctlChart.enumChartType.Candle

            CtlChart1.ShowVolumePanel = True
            CtlChart1.LoadData()
            CtlChart1.LoadChart(True)

            m_ChartDataFill = True


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub UpdateNewChart(ByVal TickTime As Long, ByVal LastRate As Double, ByVal LastQty As Long)
        Try
            Dim dtTime As Long = 0

            ' TickTime is turned into a date with SecondsFrom6AMToDt and GlobalParam.LoginDt, then
            ' into seconds from 1 January 1980 with SecondsFrom01011980, the scale AddTick is
            ' given here.
            dtTime = Functions.MyFunc.SecondsFrom01011980(Functions.MyFunc.SecondsFrom6AMToDt(TickTime, GlobalParam.LoginDt))
            CtlChart1.AddTick(dtTime, LastRate, LastQty)


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
