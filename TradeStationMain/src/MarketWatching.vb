' Keeps the market watch grid's quote cells current and handles the user's work with the grid:
' type-ahead symbol search, context-menu commands that open order, depth, chart, tick-list and
' pricing windows, and grid style changes. Incoming quotes go through UpdateBidOffer, which colors
' each rate cell by comparing it with the new rate before overwriting it. Key presses build a
' search prefix in shared form fields (SearchStr, m_bSearch and two timestamps) that resets after
' a pause or on Escape. The window openers read their data from the cells of the selected row, and
' most handlers stamp g_LastKPressTime and send exceptions to ErrorLog instead of raising them.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid

Partial Public Class MarketWatch
    Inherits System.Windows.Forms.Form


    Public Sub UpdateBidOffer(iRowNO As Int32, iBidQty As Long, dBidRate As Double, iOffQty As Long, dOffRate As Double, iTotalBidQty As Long, iTotalOffQty As Long, ExchType As Char)

        Try
            ' The style is chosen while the rate cells still hold the previous rates, because
            ' getBColorMW is given the old cell value alongside the new one; moving these calls
            ' below the assignments would compare each new rate with itself.
            Grid.SetCellStyle(iRowNO, Grid.Cols(cBIDRATE).Index, getBColorMW(Grid.Rows(iRowNO).Item(cBIDRATE), dBidRate, iRowNO))
            Grid.SetCellStyle(iRowNO, Grid.Cols(cOFFRATE).Index, getBColorMW(Grid.Rows(iRowNO).Item(cOFFRATE), dOffRate, iRowNO))

            Grid.Rows(iRowNO).Item(cBIDQTY) = iBidQty
            Grid.Rows(iRowNO).Item(cOFFQTY) = iOffQty

            Grid.Rows(iRowNO).Item(cTotalBidQty) = iTotalBidQty
            Grid.Rows(iRowNO).Item(cTotalOffQty) = iTotalOffQty

            ' Type "U" rates get four decimals and all others two, so 74.5 shows as "74.5000" or
            ' "74.50".
            If ExchType = "U" Then
                Grid.Rows(iRowNO).Item(cBIDRATE) = Format$(dBidRate, "#0.0000")
                Grid.Rows(iRowNO).Item(cOFFRATE) = Format$(dOffRate, "#0.0000")
            Else
                Grid.Rows(iRowNO).Item(cBIDRATE) = Format$(dBidRate, "#0.00")
                Grid.Rows(iRowNO).Item(cOFFRATE) = Format$(dOffRate, "#0.00")
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    Private Sub mnuBuy_Click(sender As System.Object, e As System.EventArgs) Handles mnuBuy.Click
        g_LastKPressTime = GetDate()
        Try
            ' A count of one or less leaves no row past row 0, which the search loop and the
            ' window openers never treat as a data row.
            If Grid.Rows.Count <= 1 Then Exit Sub
            ' The sell handler differs only in passing 1 instead of 0.
            OpenOrderWindow1(0)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    Private Sub mnuSell_Click(sender As System.Object, e As System.EventArgs) Handles mnuSell.Click
        g_LastKPressTime = GetDate()
        Try
            If Grid.Rows.Count <= 1 Then Exit Sub
            OpenOrderWindow1(1)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub Grid_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown
        Try
            If e.KeyCode = Keys.Escape Then
                SearchStr = ""
                ' Keys.Left to Keys.Right covers Left, Up and Right but not Down, so Down still
                ' reaches the search branch below and moves to the next match.
                m_bSearch = False
            ElseIf e.KeyCode >= Keys.Left And e.KeyCode <= Keys.Right Then

            Else
                m_dtLastGridActionT1 = GetDate()
                ' When the gap since the previous key, as DateDiff counts seconds, exceeds one,
                ' the old prefix is dropped, so letters only build a prefix while typed in quick
                ' succession.
                If DateDiff(DateInterval.Second, m_dtLastGridActionT2, m_dtLastGridActionT1) > 1 Then
                    SearchStr = ""
                    m_bSearch = False
                End If
                m_dtLastGridActionT2 = m_dtLastGridActionT1

                ' The modifier states are kept in form fields; the historical chart handler passes
                ' bCtrlIsPress on.
                bCtrlIsPress = e.Control
                bAltIsPress = e.Alt
                bShiftIsPress = e.Shift

                If (e.KeyCode = Keys.Enter) And (GeneralSetting.OpenMDAndChartOnEnter = True) Then
                    SearchStr = ""
                    m_bSearch = False
                    ' The configured option is passed as the trigger, so MarketDepth's check that
                    ' the two match always succeeds on this path.
                    MarketDepth(GeneralMWSetting.OptionForMarketDepthOpen, GeneralSetting.MarketDepthOnTop)

                ElseIf Grid.ColSel <> 5 Then

                    Dim i As Integer = 0
                    Dim StartPos As Integer = 1
                    ' The range A to LWin holds the letters plus the left Windows key; top-row
                    ' digits fall in no range, so they end the handler without searching.
                    If (e.KeyCode >= Keys.A And e.KeyCode <= Keys.LWin) Or (e.KeyCode >= Keys.NumPad0 And e.KeyCode <= Keys.NumPad9) Or (e.KeyCode = Keys.Space) Then
                        ' Chr of the key code gives the key's character; letters arrive as
                        ' uppercase. Keypad digits are mapped to the characters "0" to "9".
                        SearchStr = SearchStr & IIf(e.KeyCode >= Keys.NumPad0 And e.KeyCode <= Keys.NumPad9, Chr(CInt(e.KeyCode) - CInt(Keys.NumPad0) + Asc("0"c)), Chr(e.KeyCode))
                        ' A new character restarts the scan at row 1, so typing "R" then "E" jumps
                        ' to the first symbol starting with "RE", not the next one after the
                        ' cursor.
                        StartPos = 1
                    ElseIf (e.KeyCode = Keys.Down) And (SearchStr <> "") Then
                        ' Down with a prefix already typed continues from the row after the
                        ' current one, finding the next match.
                        StartPos = Grid.Row + 1
                    Else
                        Exit Sub
                    End If

L:
                    For i = StartPos To Grid.Rows.Count - 1
                        If Not Grid.Rows(i).Item(cSYMBOL) Is Nothing Then
                            ' Only as many leading characters as the prefix has are compared; a
                            ' symbol shorter than the prefix is compared whole and so cannot
                            ' match.
                            If Grid.Rows(i).Item(cSYMBOL).ToString.Substring(0, Math.Min(SearchStr.Length, Grid.Rows(i).Item(cSYMBOL).ToString.Length)) = SearchStr Then
                                ' On an unhandled Down the cursor is put one row above the match,
                                ' because the grid's own Down move still follows and lands on it;
                                ' once Handled is set, the match row is used directly.
                                Grid.Row = IIf((e.KeyCode <> Keys.Down) Or e.Handled, i, i - 1)
                                m_bSearch = True
                                Exit For
                            End If
                        End If
                    Next
                    ' i equals Rows.Count only when the loop ran off the end without a match. With
                    ' 10 rows, a match on row 7 and none after it, Down sets Handled, clears
                    ' m_bSearch so a second miss cannot loop again, and rescans from row 1.
                    If ((i = Grid.Rows.Count) And (e.KeyCode = Keys.Down) And (m_bSearch = True)) Then
                        e.Handled = True
                        m_bSearch = False
                        StartPos = 1
                        GoTo L
                    End If
                Else
                    SearchStr = ""
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub MarketDepth(OpenFrom As OpenWindowOption, bIsOnTop As Boolean)
        Try
            ' Row 0 or a row with no token has nothing to show, so no window opens.
            If Grid.Selection.r1 <= 0 Then Exit Sub
            If Grid.Rows(Grid.Selection.r1).Item(cTOKEN) Is Nothing Then Exit Sub
            Dim iRow As Int16 = Grid.Selection.r1
            With GeneralMWSetting
                ' The window opens only when the trigger the caller represents matches the
                ' configured way of opening it.
                If .OptionForMarketDepthOpen <> OpenFrom Then Exit Sub
                With Grid.Rows(iRow)
                    OpenMDepth(.Item(cTOKEN), .Item(cSYMBOL), .Item(cBIDQTY), .Item(cBIDRATE), .Item(cOFFQTY), .Item(cOFFRATE), _
                        .Item(cLASTRATE), .Item(cLASTQTY), .Item(cTIME), .Item(cOPEN), .Item(cHIGH), .Item(cPRCLOSE), .Item(cLOW), _
                        .Item(cWAVGRATE), .Item(cTotalBidQty), .Item(cTotalOffQty), .Item(cTOTQTY), .Item(cEXCHTYPE), _
                        .Item(cEXCH), bIsOnTop, .Item(cSCRIPNAME), .Item(cCATEGORY))
                End With
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub CombinedSnapWindow(OpenFrom As OpenWindowOption, bIsOnTop As Boolean)
        Try
            If Grid.Selection.r1 <= 0 Then Exit Sub
            If Grid.Rows(Grid.Selection.r1).Item(cTOKEN) Is Nothing Then Exit Sub
            Dim iRow As Int16 = Grid.Selection.r1
            With GeneralMWSetting
                ' Like MarketDepth, but gated on the CombinedSnapWindow setting; appending ""
                ' turns an empty series cell into an empty string.
                If .CombinedSnapWindow <> OpenFrom Then Exit Sub
                With Grid.Rows(iRow)
                    OpenCombineSnapWindow(.Item(cTOKEN), .Item(cSERIES) & "", .Item(cSYMBOL), .Item(cBIDQTY), .Item(cBIDRATE), .Item(cOFFQTY), .Item(cOFFRATE), _
                        .Item(cLASTRATE), .Item(cLASTQTY), .Item(cTIME), .Item(cOPEN), .Item(cHIGH), .Item(cPRCLOSE), .Item(cLOW), _
                        .Item(cWAVGRATE), .Item(cTotalBidQty), .Item(cTotalOffQty), .Item(cTOTQTY), .Item(cEXCHTYPE), _
                        .Item(cEXCH), bIsOnTop, .Item(cSCRIPNAME), .Item(cCATEGORY))
                End With
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub Grid_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyUp
        Try

            If e.KeyCode = Keys.Delete Then
                ' Releasing Delete rebinds the array; the modifier flags are then refreshed so
                ' they show the state after the key is released.
                Call ReBindArray()
            End If
            bCtrlIsPress = e.Control
            bAltIsPress = e.Alt
            bShiftIsPress = e.Shift
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuHistoricalChart_Click(sender As System.Object, e As System.EventArgs) Handles mnuHistoricalChart.Click
        g_LastKPressTime = GetDate()
        Dim nRow As Integer = Grid.Selection.r1
        Try
            ' Unlike the depth and snap openers, row 0 is accepted here provided its token cell is
            ' set.
            If nRow >= 0 Then
                With Grid.Rows(nRow)
                    If .Item(cTOKEN) Is Nothing Then Exit Sub
                    ' Only the first character of the exchange and exchange type cells is passed;
                    ' an empty cell makes Substring throw, and the exception is logged.
                    OpenHistoricalChart(.Item(cTOKEN), .Item(cEXCH).ToString.Substring(0, 1), .Item(cSYMBOL), bCtrlIsPress, .Item(cEXCHTYPE).ToString.Substring(0, 1))
                End With
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuMarketWatchSetting_Click(sender As Object, e As System.EventArgs) Handles mnuMarketWatchSetting.Click
        Try
            g_LastKPressTime = GetDate()
        Catch ex As Exception

        End Try
    End Sub


    Private Sub mnuAddFOScrip_Click(sender As System.Object, e As System.EventArgs) Handles mnuAddFOScrip.Click
        g_LastKPressTime = GetDate()
        Try
            ' The F&O selection window is created and parented to frmMDI once, then reused on each
            ' click.
            If objSelectFNO Is Nothing Then
                objSelectFNO = New frmSelectFNO
                objSelectFNO.MdiParent = frmMDI
            End If
            objSelectFNO.Show()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuOptionPricing_Click(sender As System.Object, e As System.EventArgs) Handles mnuOptionPricing.Click
        Try
            g_LastKPressTime = GetDate()
            If objBlackScholes Is Nothing Then
                objBlackScholes = New frmBlackScholes
            End If
            ' The MdiParent is assigned on every click, not only when the form is created.
            objBlackScholes.MdiParent = frmMDI
            objBlackScholes.Show()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub objSelectFNO_AddScrips(sScripCodes As System.Collections.ArrayList) Handles objSelectFNO.AddScrips
        Try
            ' Scrips chosen in the F&O window take the same path as those added through
            ' objAddScrip1_AddScrip.
            objAddScrip1_AddScrip(sScripCodes)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuShowColumnLine_Click(sender As System.Object, e As System.EventArgs) Handles mnuShowColumnLine.Click
        Try
            ' Vertical lines toggle independently of horizontal ones: none gives vertical only,
            ' vertical only gives none, both gives horizontal only, and horizontal only gives
            ' both. With row lines showing, clicking twice returns to row lines alone.
            If MyCellStyle.Border.Style = BorderStyleEnum.None Then
                MyCellStyle.Border.Style = BorderStyleEnum.Flat
                MyCellStyle.Border.Direction = BorderDirEnum.Vertical
            ElseIf MyCellStyle.Border.Direction = BorderDirEnum.Vertical Then
                MyCellStyle.Border.Style = BorderStyleEnum.None
            ElseIf MyCellStyle.Border.Direction = BorderDirEnum.Both Then
                MyCellStyle.Border.Direction = BorderDirEnum.Horizontal
            ElseIf MyCellStyle.Border.Direction = BorderDirEnum.Horizontal Then
                MyCellStyle.Border.Direction = BorderDirEnum.Both
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Private Sub mnuShowRowLine_Click(sender As System.Object, e As System.EventArgs) Handles mnuShowRowLine.Click
        Try

            ' Mirror of the column-line toggle: none gives horizontal, horizontal gives none, both
            ' gives vertical, and vertical gives both.
            If MyCellStyle.Border.Style = BorderStyleEnum.None Then
                MyCellStyle.Border.Style = BorderStyleEnum.Flat
                MyCellStyle.Border.Direction = BorderDirEnum.Horizontal
            ElseIf MyCellStyle.Border.Direction = BorderDirEnum.Horizontal Then
                MyCellStyle.Border.Style = BorderStyleEnum.None
            ElseIf MyCellStyle.Border.Direction = BorderDirEnum.Both Then
                MyCellStyle.Border.Direction = BorderDirEnum.Vertical
            ElseIf MyCellStyle.Border.Direction = BorderDirEnum.Vertical Then
                MyCellStyle.Border.Direction = BorderDirEnum.Both
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Private Sub ChangeGridColor_Click(sender As System.Object, e As System.EventArgs) Handles ChangeGridColor.Click
        Try
            ColorDialog1.FullOpen = True

            ' Any dialog result other than Cancel applies the chosen color to the grid text.
            If ColorDialog1.ShowDialog <> System.Windows.Forms.DialogResult.Cancel Then
                MyCellStyle.ForeColor = ColorDialog1.Color
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuChangeGridFont_Click(sender As System.Object, e As System.EventArgs) Handles mnuChangeGridFont.Click
        Try
            Dim Font As System.Drawing.Font = MyCellStyle.Font
            ' The dialog opens on the current grid font, so cancelling or accepting unchanged
            ' keeps it as it was.
            FontDialog1.Font = Font
            If FontDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.Cancel Then
                MyCellStyle.Font = FontDialog1.Font
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    Private Sub mnuTickList_Click(sender As System.Object, e As System.EventArgs) Handles mnuTickList.Click
        Dim nRow As Integer
        ' Prices are divided by 100; "M" or "B" with type "U" selects 10000 and NSE currency 10000000.
        Dim iNumDivider As UInt32 = 100
        Dim l_font As New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
        g_LastKPressTime = GetDate()
        Me.Cursor = Cursors.WaitCursor
        Try
            nRow = Grid.Selection.r1

            ' With no selected row nothing happens, but the cursor is still restored below.
            If Not nRow <> -1 Then

            ElseIf Grid.Rows(nRow).Item(cTOKEN) IsNot Nothing Then
                ' One tick list window is created lazily and reused; each click overwrites its
                ' scrip, name, divider and parent.
                If m_ObjTickList Is Nothing Then
                    m_ObjTickList = New TSChart.TickListWindow
                End If

                If (Grid.Rows(Grid.Selection.r1).Item(cEXCH) = "M" Or Grid.Rows(Grid.Selection.r1).Item(cEXCH) = "B") And Grid.Rows(Grid.Selection.r1).Item(cEXCHTYPE) = "U" Then
                    iNumDivider = 10000
                ElseIf Grid.Rows(Grid.Selection.r1).Item(cEXCH) = "N" And Grid.Rows(Grid.Selection.r1).Item(cEXCHTYPE) = "U" Then
                    iNumDivider = 10000000
                End If

                m_ObjTickList.m_ScripCode = Grid.Rows(nRow).Item(cTOKEN)
                m_ObjTickList.m_ScripName = Grid.Rows(nRow).Item(cSYMBOL)
                m_ObjTickList.m_NumDivider = iNumDivider
                m_ObjTickList.m_MdiParent = frmMDI


                ' Data already cached under the token string is given to the tick list at once;
                ' without it, an intraday chart data request is sent and the window gets no data
                ' on this call.
                If Not g_ChatScripDetail1.ContainsKey(CStr(Grid.Rows(nRow).Item(cTOKEN))) Then
                    SendIntradayChartDataRequest(Grid.Rows(Grid.Selection.r1).Item(cTOKEN), _
                    Grid.Rows(Grid.Selection.r1).Item(cSYMBOL), Grid.Rows(Grid.Selection.r1).Item(cEXCH), Grid.Rows(Grid.Selection.r1).Item(cEXCHTYPE))
                Else
                    m_ObjTickList.TickListData(g_ChatScripDetail1.Item(CStr(Grid.Rows(nRow).Item(cTOKEN))))
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' The cursor is reset after the Try block, so it returns to normal whether the handler
        ' succeeded or logged an exception.
        Me.Cursor = Cursors.Default
        l_font.Dispose()
    End Sub


End Class
