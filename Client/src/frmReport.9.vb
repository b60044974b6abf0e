Imports System.IO
Imports C1.Win.C1FlexGrid
Imports Functions

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    '
    '
    '

    ''' <summary>
    ''' Once-only flags for the two wait label paint handlers.
    ''' </summary>
    Private j As Integer
    Private k As Integer

    '
    '

    '

    '

    Private Sub grHoldings_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grHoldings.CellClick
        Try
            Dim lScripCode As Long = 0
            Dim dCurrRate As Double = 0
            Dim iQty As Long = 0


            ' Clicks on the header row give a negative row index.
            If e.RowIndex < 0 Then Exit Sub
            If grHoldings.Columns(m_SellInBse).Index = e.ColumnIndex Or grHoldings.Columns(m_SellInNse).Index = e.ColumnIndex Then 'sell
                If grHoldings.Rows(e.RowIndex).Cells(m_QtyToSell).Value = 0 And (grHoldings.Columns(m_SellInBse).Index = e.ColumnIndex Or grHoldings.Columns(m_SellInNse).Index = e.ColumnIndex) Then
                    MsgBox("Sorry, No more quantity to sell", MsgBoxStyle.Exclamation, "Trader Terminal")
                    Exit Sub
                End If
                Dim sExch As String
                Dim sSellExch As String
                If grHoldings.Columns(m_SellInBse).Index = e.ColumnIndex Then
                    lScripCode = CLng(grHoldings.Rows(e.RowIndex).Cells(m_BseCode).Value)
                    sExch = "B"
                    sSellExch = "C"
                ElseIf grHoldings.Columns(m_SellInNse).Index = e.ColumnIndex Then
                    lScripCode = CLng(grHoldings.Rows(e.RowIndex).Cells(m_NseCode).Value)
                    Dim strSplit As String = grHoldings.Rows(e.RowIndex).Cells(m_Name).Value.ToString
                    Dim strArray() As Char = {" "c}
                    ' The name is split on a single space. More than one part means a derivative
                    ' name and segment "D", otherwise cash and "C". BSE orders always use "C".
                    If strSplit.Split(strArray).GetUpperBound(0) > 0 Then
                        sSellExch = "D"
                    Else
                        sSellExch = "C"
                    End If

                    sExch = "N"
                End If
                'holding grid has - sign of net qty so abs is required
                iQty = CLng(grHoldings.Rows(e.RowIndex).Cells(m_QtyToSell).Value)
                '
                Dim sBuySell As Integer

                ' A negative quantity is a short, so the order buys (0), and a positive one sells
                ' (1). In both branches the rate is looked up with the opposite OrderBuySell side.
                ' A zero quantity never reaches here because of the check above.
                If iQty < 0 Then 'in holding position has short so to buy
                    sBuySell = 0
                    dCurrRate = getCurrentRate(lScripCode, OrderBuySell.SELL, CChar(sExch), CChar(sSellExch))
                    ' The order window takes a positive quantity.
                    iQty = Math.Abs(iQty)
                ElseIf iQty > 0 Then 'in holding position has long so to sell it
                    sBuySell = 1
                    dCurrRate = getCurrentRate(lScripCode, OrderBuySell.BUY, CChar(sExch), CChar(sSellExch))
                End If
                'for sell this script
                'for ordertype D-disclosed qty E-MSP
                OrderWindowForOdin(sBuySell, lScripCode, False, dCurrRate, iQty, "D", True)
            ElseIf grHoldings.Columns(m_EIcon).Index = e.ColumnIndex Then
                Dim strScripName As String = CStr(grHoldings.Rows(e.RowIndex).Cells(m_Name).Value)
                lScripCode = CLng(grHoldings.Rows(e.RowIndex).Cells(m_BseCode).Value)
                ' One browser window is reused. ObjWeb_Disposed clears the reference, so a closed
                ' window is created again here.
                If ObjWeb Is Nothing Then
                    ObjWeb = New frmwebBrowser
                End If
                ObjWeb.WebDisplay.Navigate("http://www.broker.example/Markets/Company/TT-Company-Search.aspx?bcode=" & lScripCode & "&nsymb=" & Uri.EscapeDataString(strScripName & "") & "&compnm=0")
                ObjWeb.MdiParent = frmMDI
                ObjWeb.Show()
            ElseIf grHoldings.Columns(m_HistoricalChart).Index = e.ColumnIndex Then

                ' The NSE code is preferred. When both codes are 0, no chart opens.
                If grHoldings.Rows(e.RowIndex).Cells(m_NseCode).Value <> 0 Then
                    OpenHistoricalChart(CLng(grHoldings.Rows(e.RowIndex).Cells(m_NseCode).Value), "N", CStr(grHoldings.Rows(e.RowIndex).Cells(m_Name).Value), True)
                ElseIf grHoldings.Rows(e.RowIndex).Cells(m_BseCode).Value <> 0 Then
                    OpenHistoricalChart(CLng(grHoldings.Rows(e.RowIndex).Cells(m_BseCode).Value), "B", CStr(grHoldings.Rows(e.RowIndex).Cells(m_Name).Value), True)
                End If

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    Private Sub btnGetRates_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGetRates.Click
        Try
            'both grid data of derivative and commodity will call from here so grtype passing individual grid and bExchGroup false no need to update in rate server connection list
            RequestForRate(GridType.HoldingGrid)
            RequestForRate(GridType.HoldingGridComm)

            ' The button stays disabled after one request, and the status counter starts again at
            ' 0.
            btnGetRates.Enabled = False
            m_getRatebtnStatus = 0
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub UpdateCurrentValueOfHolding()
        'function to update current holding
        Dim iNetBseSellQty As Integer

        Dim dHoldingLongtotal As Double = 0
        Dim dHoldingShortTotal As Double = 0
        Dim dDeriHoldingLongTotal As Double = 0
        Dim dDeriHoldingShortTotal As Double = 0
        Dim dBseRate As Double = 0
        Dim dNseRate As Double = 0

        '
        Try
            ''''''''''''''For Derivation
            '
            Dim strArray() As String
            '
            Dim iRowCnt As Short
            '
            'Loop for above Grid
            With grHoldings
                'Loop runs for rows of the grid
                For iRowCnt = 0 To .RowCount - 1

                    'Value in the rate columns are not equal to 0 then only
                    If .Rows(iRowCnt).Cells(m_QtyToSell).Value <> 0 Then
                        ' Rows with zero quantity are skipped and keep whatever Value they had.
                        dBseRate = .Rows(iRowCnt).Cells(m_BseRate).Value
                        dNseRate = .Rows(iRowCnt).Cells(m_NseRate).Value
                        iNetBseSellQty = .Rows(iRowCnt).Cells(m_QtyToSell).Value
                        '
                        'Split Scrip name
                        strArray = Split(.Rows(iRowCnt).Cells(m_Name).Value, " ")
                        ' A scrip name with no space counts as cash and a name with spaces counts
                        ' as derivative. The same rule picks segment "C" or "D" in
                        ' grHoldings_CellClick.
                        If strArray.GetUpperBound(0) = 0 Then
                            If iNetBseSellQty < 0 Then
                                dHoldingShortTotal = dHoldingShortTotal + (Math.Abs(iNetBseSellQty) * Math.Max(dBseRate, dNseRate))
                            Else
                                dHoldingLongtotal = dHoldingLongtotal + (iNetBseSellQty * Math.Max(dBseRate, dNseRate))
                            End If
                        Else
                            If iNetBseSellQty < 0 Then
                                dDeriHoldingShortTotal = dDeriHoldingShortTotal + (Math.Abs(iNetBseSellQty) * Math.Max(dBseRate, dNseRate))
                            Else
                                dDeriHoldingLongTotal = dDeriHoldingLongTotal + (iNetBseSellQty * Math.Max(dBseRate, dNseRate))
                            End If
                        End If
                        ' Value is the absolute quantity times the higher of the BSE and NSE
                        ' rates. For example, qty -50 with BSE 100.25 and NSE 100.50 gives 5025,
                        ' which is added to the short total. CLng rounds to the nearest whole
                        ' number, with halves going to even.
                        .Rows(iRowCnt).Cells(m_value).Value = CLng(Math.Abs(iNetBseSellQty) * Math.Max(dBseRate, dNseRate))
                    End If
                    'Init to zero
                    dBseRate = 0
                    dNseRate = 0
                    iNetBseSellQty = 0
                Next
            End With
            '
            If Me.cmbHoldingExch.SelectedIndex = 0 Then
                atbholding.Text = CLng(dHoldingShortTotal + dHoldingLongtotal + dDeriHoldingShortTotal + dDeriHoldingLongTotal)
            End If
            '
            mlblCashShortHolding.Text = CLng(dHoldingShortTotal)
            mlblCashLongHolding.Text = CLng(dHoldingLongtotal)
            mlblDeriShortHolding.Text = CLng(dDeriHoldingShortTotal)
            mlblDeriLongHolding.Text = CLng(dDeriHoldingLongTotal)
            '
            ''''''''''''''''''COMMODITY
            Dim dNumera As Double
            Dim dDenume As Double
            Dim dGenNum As Double
            Dim dGenDenum As Double
            Dim iMkt As Integer
            Dim DrArr1() As System.Data.DataRow
            Dim iQty As Integer
            Dim sFilterExpr1 As String
            Dim icnt As Short
            Dim dCommHoldingTotal As Double = 0

            ' The factors start at 1 and are reset to 1 for each row. When no master row matches,
            ' the row is valued with factors of 1.
            dNumera = 1
            dDenume = 1
            iMkt = 1
            dGenNum = 1
            dGenDenum = 1
            With grHoldingsComm
                'Loop runs for rows of the grid
                For icnt = 0 To .RowCount - 1
                    'Value in the rate columns are not equal to 0 then only
                    If .Rows(icnt).Cells(m_QtyToSell).Value <> 0 Then
                        iQty = .Rows(icnt).Cells(m_QtyToSell).Value
                        dNumera = 1
                        dDenume = 1
                        iMkt = 1
                        dGenNum = 1
                        dGenDenum = 1
                        ' The scrip code is quoted as a string in the filter expression.
                        sFilterExpr1 = "ScripCode='" & .Rows(icnt).Cells(m_ScripCode).Value & "'"
                        DrArr1 = GetDataRow(g_DSScripMaster, sFilterExpr1)
                        'If length of Array > 0 then value
                        If Not DrArr1 Is Nothing AndAlso DrArr1.GetUpperBound(0) >= 0 Then
                            dNumera = CDbl(DrArr1(0).Item("PriceNumerator"))
                            dDenume = CDbl(DrArr1(0).Item("PriceDenominator"))
                            dGenNum = CDbl(DrArr1(0).Item("GeneralNumerator"))
                            dGenDenum = CDbl(DrArr1(0).Item("GeneralDenumerator"))
                            iMkt = CInt(DrArr1(0).Item("mktLot"))
                        End If
                        ' Value is |qty| x current rate x market lot x price ratio x general
                        ' ratio. For example, qty -2 at 1500.5 with lot 10 and both ratios 1/1
                        ' gives 30010.
                        .Rows(icnt).Cells(m_value).Value = (Math.Abs(iQty) * MyFunc.TextToDouble(CStr(.Rows(icnt).Cells(m_CurrRate).Value)) * iMkt * (dNumera / dDenume) * (dGenNum / dGenDenum))
                        ' Commodity values are added to their own total, which is the figure
                        ' shown for index 1.
                        dCommHoldingTotal += .Rows(icnt).Cells(m_value).Value
                    End If
                Next
            End With

            If Me.cmbHoldingExch.SelectedIndex = 1 Then
                atbholding.Text = CLng(dCommHoldingTotal)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub lblHelp_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblHelp.MouseEnter
        Try
            ' The order detail group box doubles as the help panel: the message is shown and the
            ' order grid and close button are hidden.
            grbOrderDetail.Visible = True
            lblMessage.Visible = True
            grOrderDetail.Visible = False
            btnCloseOrderDetail.Visible = False
            grbOrderDetail.BringToFront()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub lblHelp_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblHelp.MouseLeave
        Try
            grbOrderDetail.Visible = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmReport_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Try
            ' CShort throws OverflowException when Left or Top is outside the Short range. It is
            ' caught and logged, and no position is saved.
            ReportWindowPosition(CShort(Me.Left), CShort(Me.Top), Me.Height, Me.Width)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmReport_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        Try
            ' A stored height above 10 counts as a saved position; otherwise the default placement
            ' is kept.
            If m_iHeight > 10 Then
                Me.Left = m_iLeft
                Me.Top = m_iTop
                Me.Height = m_iHeight
                Me.Width = m_iwidth
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub UpdateMappClientInfo(ByVal sClientCode As String)
        'used for autofill clientcode when clientcode is changed in setting
        Try
            quavotraClientCode.AutoCompleteSource = AutoCompleteSource.CustomSource
            quavotraClientCode.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            quavotraClientCode.AutoCompleteCustomSource = g_ClientCodeForAutoFill
            quavotraClientCode.Refresh()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub quavotraClientCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraClientCode.TextChanged
        'Update Orders/Trades/Net position when clientcode is changed to reflect new change
        Try
            ' All three update buttons are enabled so each report can be refreshed for the new
            ' client.
            m_TradeButtonStatus = 0
            btnUpdateOrders.Enabled = True
            btnUpdateTrades.Enabled = True
            btnUpdateNetPosition.Enabled = True
            'for call update for all tab so that time will not update time
            m_TradeButtonStatus = 70
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub ObjWeb_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ObjWeb.Disposed
        Try
            ' Clearing the reference makes the next Information click create a new window instead
            ' of using a disposed one.
            ObjWeb = Nothing
        Catch ex As Exception

        End Try
    End Sub

    Public Sub IntradayScripNotInHolding()
        'in case when trade done for one scrip and netqty in holding si zero
        'so that script will not available in holding
        'look at trade table for that scrip if that scrip's netqty is zero in holding
        'then add that sctip to holding
        Try
            Dim arlScriptAdded As New ArrayList
            Dim iRow As Integer
            Dim iGridRow As Integer
            Dim iNetQty As Long
            Dim iSellQty As Long
            Dim iBuyQty As Long
            Dim sColName As String
            'Trade
            Dim dTempRow() As System.Data.DataRow
            ' The client code is quoted as a string in the filter expression; only cash trades
            ' (exchange type C) belong to the equity holdings.
            sColName = "ClientCode='" & g_ClientCode & "' AND ExchType='C'"
            'get Row from TradeTable
            dTempRow = GetDataRow(g_DSTradesEquity, sColName)
            'loop runs for table lenght
            For iRow = 0 To dTempRow.GetUpperBound(0)
                'if ScripCode is not already added then add
                If arlScriptAdded.IndexOf(CStr(dTempRow(iRow).Item("ScripCode"))) < 0 Then
                    'Add scripcode if not added previously
                    arlScriptAdded.Add(CStr(dTempRow(iRow).Item("ScripCode")))
                End If
            Next
            ' With no trades for the client, the sub returns before LabelPosition runs.
            If arlScriptAdded.Count <= 0 Then
                'If Logined but no trade yet then Exit from function
                Exit Sub
            End If
            'Now we get scripcodes which are in trade table
            'Now check loop of scripcode in holding grid, if not found then add that scripcodeso that that script also appear in holding
            For iRow = 0 To arlScriptAdded.Count - 1
                'findout in grid if scripcode is available then
                For iGridRow = 0 To grHoldings.Rows.Count - 1
                    ' A trade scrip counts as present when either the BSE or the NSE code cell
                    ' matches. Exit For leaves iGridRow inside the grid; without a match it ends
                    ' at Rows.Count.
                    If (grHoldings.Rows(iGridRow).Cells(m_BseCode).Value = arlScriptAdded(iRow)) Or (grHoldings.Rows(iGridRow).Cells(m_NseCode).Value = arlScriptAdded(iRow)) Then
                        Exit For
                    End If
                Next
                'if Scrip not found in grid loop runs past the last row
                'so add script for this scrip code

                If iGridRow > grHoldings.Rows.Count - 1 Then
                    'scripcode not found in grid hence add
                    iGridRow = grHoldings.Rows.Add

                    grHoldings.Rows(iGridRow).Cells(m_TotalQty).Value = 0
                    grHoldings.Rows(iGridRow).DefaultCellStyle.BackColor = Color.LightBlue
                    sColName = "ClientCode='" & g_ClientCode & "' AND ExchType='C'"
                    sColName &= " AND ScripCode='" & arlScriptAdded(iRow) & "'"
                    ' Only the first matching trade row decides the exchange. The other exchange
                    ' code is set to 0.
                    dTempRow = GetDataRow(g_DSTradesEquity, sColName)
                    'get Row from TradeTable
                    If dTempRow(0).Item(m_Exch) = "N" Then
                        grHoldings.Rows(iGridRow).Cells(m_NseCode).Value = CLng(arlScriptAdded(iRow))
                        grHoldings.Rows(iGridRow).Cells(m_BseCode).Value = 0L
                    Else
                        grHoldings.Rows(iGridRow).Cells(m_BseCode).Value = CLng(arlScriptAdded(iRow))
                        grHoldings.Rows(iGridRow).Cells(m_NseCode).Value = 0L
                    End If

                    grHoldings.Rows(iGridRow).Cells(m_Name).Value = dTempRow(0).Item("ScripName")
                    'Add scripcode and symbol in Added Script list and on this entry only order will be placed from holding
                    AddScripCodeInArr(arlScriptAdded(iRow), CChar(dTempRow(0).Item(m_Exch)), CChar(dTempRow(0).Item("ExchType")))

                    'in trade table same scripcode buy qty and sell qty in add
                    For iBuyQty = 0 To dTempRow.GetUpperBound(0)
                        ' iBuyQty is only the row index here; buy quantities collect in iNetQty.
                        If dTempRow(iBuyQty).Item(m_BuySell) = "S" Then
                            iSellQty = iSellQty + dTempRow(iBuyQty).Item(m_Qty)
                        ElseIf dTempRow(iBuyQty).Item(m_BuySell) = "B" Then
                            iNetQty = iNetQty + dTempRow(iBuyQty).Item(m_Qty)
                        End If
                    Next
                    'value of sell and buy add in grid so that proper net qty change
                    grHoldings.Rows(iGridRow).Cells(m_BoughtQty).Value = iNetQty
                    grHoldings.Rows(iGridRow).Cells(m_SoldQty).Value = iSellQty
                    ' Net is bought minus sold. Bought 100 and sold 40 gives 60, a long shown with
                    ' dark red buttons. Bought 100 and sold 150 gives -50, a short shown in green.
                    ' A net of 0 keeps the default colours.
                    grHoldings.Rows(iGridRow).Cells(m_QtyToSell).Value = iNetQty - iSellQty
                    If grHoldings.Rows(iGridRow).Cells(m_QtyToSell).Value > 0 Then
                        grHoldings.Rows(iGridRow).Cells(m_SellInBse).Style.BackColor = clrDARKRED
                        grHoldings.Rows(iGridRow).Cells(m_SellInNse).Style.BackColor = clrDARKRED
                    ElseIf grHoldings.Rows(iGridRow).Cells(m_QtyToSell).Value < 0 Then
                        grHoldings.Rows(iGridRow).Cells(m_SellInBse).Style.BackColor = Color.Green
                        grHoldings.Rows(iGridRow).Cells(m_SellInNse).Style.BackColor = Color.Green
                    End If
                    ' Rates start at 0, so the value stays 0 until live rates arrive.
                    grHoldings.Rows(iGridRow).Cells(m_value).Value = 0
                    grHoldings.Rows(iGridRow).Cells(m_BseRate).Value = 0
                    grHoldings.Rows(iGridRow).Cells(m_NseRate).Value = 0
                End If
                'init to zero
                iNetQty = 0
                iSellQty = 0
            Next
            LabelPosition(GridType.HoldingGrid)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub ApplyNumericFormatOnOrderAndTrade()
        'This function just add comma(,) when more than 3digits are there in coulmn of both order and trade grid.
        'Instead of text with , by #,##0(apply in instant of #0) and for two digit by #,##0.00(apply in instant of #0.00)
        Try
            Dim sApplyResultOnCol As String

            ' Column names are passed as one comma-separated string.
            sApplyResultOnCol = m_Qty & ",Traded Qty,"
            sApplyResultOnCol &= m_PendingQty
            If GeneralSetting.FormatedColumnOfReport Then
                ' "#,##0" shows 1234567 as 1,234,567, while "#0.00" shows 1234.5 as 1234.50.
                gridColorSetting(grOrders, sApplyResultOnCol, "#,##0")
            Else
                gridColorSetting(grOrders, sApplyResultOnCol, "#0")
            End If
            sApplyResultOnCol = m_Rate & ",Trigger Rate,AvgTraded Rate"
            If GeneralSetting.FormatedColumnOfReport Then
                gridColorSetting(grOrders, sApplyResultOnCol, "#,##0.00")
            Else
                gridColorSetting(grOrders, sApplyResultOnCol, "#0.00")
            End If

            If Not GeneralSetting.FormatedColumnOfReport Then
                gridColorSetting(grTrades, m_Qty, "#0")
                gridColorSetting(grTrades, m_Rate, "#0.00")
            Else
                gridColorSetting(grTrades, m_Qty, "#,##0")
                gridColorSetting(grTrades, m_Rate, "#,##0.00")
            End If
            grOrders.Refresh()
            grTrades.Refresh()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub lblOrderWait_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles lblOrderWait.Paint
        'there is a wait image while loading data from the database
        Try
            If j = 1 Then Exit Sub
            ' The flag is set before the work, so this runs once per form instance. A failure such
            ' as a missing image file is logged and not retried.
            j = 1
            Dim bmp As New Bitmap(lblOrderWait.Width, lblOrderWait.Height)
            Dim g As Graphics = Graphics.FromImage(bmp)
            g.FillRectangle(New SolidBrush(Color.DeepPink), New Rectangle(0, 0, lblOrderWait.Width, lblOrderWait.Height))
            Using imgWait As Image = Image.FromFile(Application.StartupPath & "\" & g_WaitSign)
                g.DrawImage(imgWait, 0, 0)
            End Using

            Dim Path As New System.Drawing.Drawing2D.GraphicsPath()
            Dim i As Short
            Dim jRow As Short
            ' GetPixel is called once per pixel, which is Width times Height calls.
            For i = 0 To lblOrderWait.Width - 1
                For jRow = 0 To lblOrderWait.Height - 1
                    ' DeepPink is the key colour. Pixels still DeepPink after the image is drawn
                    ' are left out of the label's region, so the label takes the image's shape.
                    ' Image pixels that are exactly DeepPink are cut out too.
                    If bmp.GetPixel(i, jRow).ToArgb.ToString = (Color.DeepPink).ToArgb.ToString Then
                        Path.AddRectangle(New Rectangle(i, jRow, 1, 1))
                    End If
                Next
            Next

            ' The bitmap is then filled with ForeColor, so the remaining shape shows as a solid
            ' ForeColor silhouette.
            g.FillRectangle(New SolidBrush(lblOrderWait.ForeColor), New Rectangle(0, 0, lblOrderWait.Width, lblOrderWait.Height))
            e.Graphics.DrawImage(bmp, 0, 0)
            Dim _Region As New Region(New Rectangle(0, 0, lblOrderWait.Width, lblOrderWait.Height))
            _Region.Exclude(Path)
            lblOrderWait.Region = _Region

            bmp.Dispose()
            g.Dispose()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub lblTradeWait_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles lblTradeWait.Paint
        'there is a wait image while loading data from the database
        Try
            ' Same as lblOrderWait_Paint, with k as the once-only flag.
            If k = 1 Then Exit Sub
            k = 1
            Dim bmp As New Bitmap(lblTradeWait.Width, lblTradeWait.Height)
            Dim g As Graphics = Graphics.FromImage(bmp)
            g.FillRectangle(New SolidBrush(Color.DeepPink), New Rectangle(0, 0, lblTradeWait.Width, lblTradeWait.Height))
            Using imgWait As Image = Image.FromFile(Application.StartupPath & "\" & g_WaitSign)
                g.DrawImage(imgWait, 0, 0)
            End Using

            Dim Path As New System.Drawing.Drawing2D.GraphicsPath()
            Dim i As Short
            Dim jRow As Short
            For i = 0 To lblTradeWait.Width - 1
                For jRow = 0 To lblTradeWait.Height - 1
                    If bmp.GetPixel(i, jRow).ToArgb.ToString = (Color.DeepPink).ToArgb.ToString Then
                        Path.AddRectangle(New Rectangle(i, jRow, 1, 1))
                    End If
                Next
            Next

            g.FillRectangle(New SolidBrush(lblTradeWait.ForeColor), New Rectangle(0, 0, lblTradeWait.Width, lblTradeWait.Height))
            e.Graphics.DrawImage(bmp, 0, 0)
            Dim _Region As New Region(New Rectangle(0, 0, lblTradeWait.Width, lblTradeWait.Height))
            _Region.Exclude(Path)
            lblTradeWait.Region = _Region

            bmp.Dispose()
            g.Dispose()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
