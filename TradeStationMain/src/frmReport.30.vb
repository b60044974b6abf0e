' Builds and manages the holdings tab of the report form, plus its shared layout and help-hover
' events. A click on a holdings row splits its scrip code into exchange codes, then opens one of
' three things: a square-off order window, an info browser window or a chart.
' UpdateCurrentValueOfHolding prices every nonzero row of the equity and commodity grids from
' their rate cells, scaling by lot and price ratios from g_ScripInHash, and writes each row's
' value and the short/long totals. Resize lays the buttons out right to left from the tab
' control's width, ResizeEnd reports the final bounds, and VisibleChanged reapplies the stored m_i
' bounds. The browser window ObjWeb is created on first use and set to Nothing when disposed, so a
' later click builds a new one.
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Printing
Imports Newtonsoft.Json
Imports Functions

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Hides the group box that lblHelp_MouseEnter shows, so the same box serves both order details
    ''' and the help message.
    ''' </summary>
    Private Sub btnCloseOrderDetail_Click(sender As System.Object, e As System.EventArgs) Handles btnCloseOrderDetail.Click
        Try
            grbOrderDetail.Visible = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Decodes the clicked row's scrip code into a cash code (glExchCodeForCash) and an NSE/MCX-SX
    ''' code (lnExCodeForMCXSX), then acts on the clicked column: square-off order, info page or
    ''' chart. Clicks on any other column only run the decoding.
    ''' </summary>
    Private Sub grHoldings_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grHoldings.CellClick
        Try
            Dim glExchCodeForCash As Int64 = 0
            Dim glExchCodeForDeri As Int64 = 0
            Dim lsBuySell As String
            Dim lsExchType As String
            Dim limit As Double = 0
            Dim qty As Int64 = 0
            Dim lnExCodeForMCXSX As Int64 = 0

            ' Header-row clicks arrive with RowIndex -1 and have no cells to read.
            If e.RowIndex < 0 Then Exit Sub

            'First time set exchange code onwards
            If grHoldings.Rows(e.RowIndex).Cells(m_ScripCode).Value.ToString.Contains("/") Then
                ' A code such as "500/600" gives lnExCodeForMCXSX = 500 and glExchCodeForCash =
                ' 600; the parts are converted implicitly to Int64, so a non-numeric part throws
                ' and is only logged. Without "/", a BSE row fills only the cash code and an NSE
                ' row only lnExCodeForMCXSX.
                lnExCodeForMCXSX = grHoldings.Rows(e.RowIndex).Cells(m_ScripCode).Value.ToString.Split("/")(0)
                glExchCodeForCash = grHoldings.Rows(e.RowIndex).Cells(m_ScripCode).Value.ToString.Split("/")(1)
            ElseIf grHoldings.Rows(e.RowIndex).Cells(m_Exchange).Value = "BSE" Then
                glExchCodeForCash = grHoldings.Rows(e.RowIndex).Cells(m_ScripCode).Value
            ElseIf grHoldings.Rows(e.RowIndex).Cells(m_Exchange).Value = "NSE" Then
                lnExCodeForMCXSX = grHoldings.Rows(e.RowIndex).Cells(m_ScripCode).Value
            End If
            ' Sell in CLICK
            If grHoldings.Columns(m_SellIn).Index = e.ColumnIndex Then
                ' A zero net quantity leaves nothing to square off, so no order window opens; this
                ' also keeps qty nonzero below, so intBuyOrSell is always set.
                If grHoldings.Rows(e.RowIndex).Cells(m_QtyToSell).Value = 0 And grHoldings.Columns(m_SellIn).Index = e.ColumnIndex Then
                    MsgBox("There is nothing to Square Off " & Environment.NewLine & "because the Net Qty is 0 ", MsgBoxStyle.Exclamation, "Trade Station")
                    Exit Sub
                ElseIf (grHoldings.Columns(m_SellIn).Index = e.ColumnIndex And grHoldings.Rows(e.RowIndex).Cells(m_Exchange).Value.ToString.ToUpper = "BSE") Then
                    ' BSE orders use the cash code, and the segment letter is taken from the row's
                    ' ExchType cell.
                    glExchCodeForDeri = glExchCodeForCash
                    lsExchType = "B"
                    lsBuySell = grHoldings.Rows(e.RowIndex).Cells(m_ExchType).Value
                ElseIf (grHoldings.Columns(m_SellIn).Index = e.ColumnIndex And grHoldings.Rows(e.RowIndex).Cells(m_Exchange).Value.ToString.ToUpper = "MCX-SX") Then
                    ' MCX-SX orders use the second part of the split code and always the "U"
                    ' segment.
                    glExchCodeForDeri = glExchCodeForCash
                    lsExchType = "M"
                    lsBuySell = "U"
                ElseIf (grHoldings.Columns(m_SellIn).Index = e.ColumnIndex And grHoldings.Rows(e.RowIndex).Cells(m_Exchange).Value.ToString.ToUpper = "NSE") Then
                    ' NSE orders use the first part of the split code, or the whole code when
                    ' there is no "/".
                    glExchCodeForDeri = lnExCodeForMCXSX
                    lsBuySell = grHoldings.Rows(e.RowIndex).Cells(m_ExchType).Value
                    lsExchType = "N"
                End If

                qty = grHoldings.Rows(e.RowIndex).Cells(m_QtyToSell).Value
                Dim intBuyOrSell As Integer
                ' A negative quantity is a net short, so the square-off is a buy of the absolute
                ' quantity; e.g. -25 becomes a BUY of 25 priced at the buy-side rate. A positive
                ' quantity sells as is.
                If qty < 0 Then    'Means Holding Qty is Negative So it is Net Short Holding
                    intBuyOrSell = OrderBuySell.BUY
                    limit = getCurrentRate(glExchCodeForDeri, OrderBuySell.BUY, lsExchType, lsBuySell)
                    qty = Math.Abs(qty)
                ElseIf qty > 0 Then
                    intBuyOrSell = OrderBuySell.SELL
                    limit = getCurrentRate(glExchCodeForDeri, OrderBuySell.SELL, lsExchType, lsBuySell)
                End If

                ' The flag is True only for the duration of this call, so the order window can
                ' tell it was opened from a square-off.
                g_IsFromSquareoff = True
                OrderWindowForOdin(intBuyOrSell, glExchCodeForDeri, False, lsExchType, lsBuySell, limit, qty, "D", True, False)
                g_IsFromSquareoff = False


            ElseIf grHoldings.Columns(m_EIcon).Index = e.ColumnIndex Then      'Information Click "i"
                ' Info pages are opened only for "C" rows and are addressed by the row's name and
                ' the cash code.
                If grHoldings.Rows(e.RowIndex).Cells(m_ExchType).Value.ToString.ToUpper = "C" Then
                    Dim sScripName As String = grHoldings.Rows(e.RowIndex).Cells(m_Name).Value
                    glExchCodeForDeri = glExchCodeForCash

                    ' The window is built and configured once, with the client-code controls and
                    ' Show button hidden and the browser filling it; later clicks reuse it.
                    If ObjWeb Is Nothing Then
                        ObjWeb = New frmwebBrowser
                        ObjWeb.lblClientCode.Visible = False
                        ObjWeb.quavotraClientCode.Visible = False
                        ObjWeb.btnShow.Visible = False
                        ObjWeb.WebDisplay.Dock = DockStyle.Fill

                    End If
                    ' Each click navigates the shared window to the page for this scrip, replacing
                    ' the previous page.
                    ObjWeb.WebDisplay.Navigate("http://www.indiainfoline.com/markets/company/tt-company-search/" & sScripName & "/" & glExchCodeForDeri)

                    ObjWeb.MdiParent = frmMDI
                    ObjWeb.Show()
                End If
            ElseIf grHoldings.Columns(m_HistoricalChart).Index = e.ColumnIndex Then
                ' NSE charts use lnExCodeForMCXSX and BSE charts use glExchCodeForCash. A code of
                ' 0 means nothing was decoded for that exchange, so no chart opens, and MCX-SX
                ' rows never open one.
                If lnExCodeForMCXSX <> 0 And grHoldings.Rows(e.RowIndex).Cells(m_Exchange).Value.ToString.ToUpper = "NSE" Then
                    OpenWebChart(lnExCodeForMCXSX, "N", grHoldings.Rows(e.RowIndex).Cells(m_ExchType).Value.ToString, grHoldings.Rows(e.RowIndex).Cells(m_Name).Value, GeneralMWSetting.OptionForChartOpen)
                ElseIf glExchCodeForCash <> 0 And grHoldings.Rows(e.RowIndex).Cells(m_Exchange).Value.ToString.ToUpper = "BSE" Then
                    OpenWebChart(glExchCodeForCash, "B", grHoldings.Rows(e.RowIndex).Cells(m_ExchType).Value.ToString, grHoldings.Rows(e.RowIndex).Cells(m_Name).Value, GeneralMWSetting.OptionForChartOpen)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Requests rates for both the equity and the commodity holdings grids, then disables the
    ''' button and sets m_getRatebtnStatus to 0.
    ''' </summary>
    Private Sub btnGetRates_Click(sender As System.Object, e As System.EventArgs) Handles btnGetRates.Click
        Try
            RequestForRate(GridType.HoldingGrid)
            RequestForRate(GridType.HoldingGridComm)
            btnGetRates.Enabled = False
            m_getRatebtnStatus = 0
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Walks both holdings grids and computes each row's current value as |qty| × rate, scaled by
    ''' lot size and, for commodities, by price ratios. It sums short and long values per segment
    ''' into cash, derivative and currency buckets, then writes the buckets to the labels and the
    ''' total to atbholding.
    ''' </summary>
    Private Sub UpdateCurrentValueOfHolding()
        Dim cashValueShort As Double = 0
        Dim cashValueLong As Double = 0
        Dim currentLong As Double = 0
        Dim currentShort As Double = 0
        Dim futureShort As Double = 0
        Dim futureLong As Double = 0
        Dim sBSERate As Double = 0
        Dim sNSERate As Double = 0
        Dim sMCXSXRate As Double = 0
        Dim exchType As String = ""
        Dim qty As Integer = 0

        Dim lot As Integer = 1

        Dim exchSubString As String = ""
        Dim sExchCode As Object = 0
        Try
            ' Rows with zero quantity are skipped entirely and their value cell is left unchanged.
            For I As Short = 0 To grHoldings.RowCount - 1
                If grHoldings.Rows(I).Cells(m_QtyToSell).Value <> 0 Then
                    sBSERate = grHoldings.Rows(I).Cells(m_BseRate).Value
                    sNSERate = grHoldings.Rows(I).Cells(m_NseRate).Value
                    sMCXSXRate = grHoldings.Rows(I).Cells(m_McxSxRate).Value
                    exchType = grHoldings.Rows(I).Cells(m_ExchType).Value
                    qty = grHoldings.Rows(I).Cells(m_QtyToSell).Value

                    Dim arrScripName() As String = Split(grHoldings.Rows(I).Cells(m_Name).Value, " ")
                    ' The first letter of the exchange name prefixes the lookup key; e.g. "NSE"
                    ' with code "500/600" gives sExchCode "500" and key "NU500", while "BSE" with
                    ' the same code gives "BU600".
                    exchSubString = grHoldings.Rows(I).Cells(m_Exchange).Value.ToString.Substring(0, 1)
                    ' Only "U" rows look up a lot multiplier; every other row keeps lot = 1.
                    If exchType = "U" Then
                        If grHoldings.Rows(I).Cells(m_ScripCode).Value.ToString.Contains("/") Then
                            Dim arrExch As String()
                            arrExch = grHoldings.Rows(I).Cells(m_ScripCode).Value.ToString.Split("/")
                            If arrExch.Length > 0 Then

                                If grHoldings.Rows(I).Cells(m_Exchange).Value = "NSE" Then
                                    sExchCode = arrExch(0)
                                Else
                                    sExchCode = arrExch(1)
                                End If
                            Else
                                sExchCode = arrExch(0)
                            End If
                        Else
                            sExchCode = grHoldings.Rows(I).Cells(m_ScripCode).Value
                        End If
                        Dim Key As String = exchSubString & "U" & sExchCode
                        If g_ScripInHash.ContainsKey(Key) = True Then
                            objScripsInHash = g_ScripInHash(Key)
                            lot = objScripsInHash.Multiplier
                        End If
                    End If

                    ' For "U" rows the MCX-SX rate is preferred and used without the lot, while a
                    ' BSE or NSE rate is multiplied by the lot. Other rows use the larger of the
                    ' BSE and NSE rates, so qty -10 with BSE 100 and NSE 101 adds 1010 to
                    ' cashValueShort.
                    If qty < 0 Then
                        If exchType = "U" Then
                            If sMCXSXRate > 0 Then
                                currentShort += Math.Abs(qty) * sMCXSXRate
                            ElseIf sBSERate > 0 Then
                                currentShort += Math.Abs(qty) * sBSERate * lot
                            ElseIf sNSERate > 0 Then
                                currentShort += Math.Abs(qty) * sNSERate * lot
                            End If
                        ElseIf exchType = "D" Then
                            ' Rows of type "D" go into the derivative buckets; every type other
                            ' than "U" and "D" is treated as cash.
                            futureShort += Math.Abs(qty) * Math.Max(sBSERate, sNSERate)


                        Else
                            cashValueShort += Math.Abs(qty) * Math.Max(sBSERate, sNSERate)
                        End If
                    Else
                        If exchType = "U" Then
                            If sMCXSXRate > 0 Then
                                currentLong += qty * sMCXSXRate
                            ElseIf sBSERate > 0 Then
                                currentLong += qty * sBSERate * lot
                            ElseIf sNSERate > 0 Then
                                currentLong += qty * sNSERate * lot
                            End If
                        ElseIf exchType = "D" Then
                            futureLong += qty * Math.Max(sBSERate, sNSERate)
                        Else
                            cashValueLong += qty * Math.Max(sBSERate, sNSERate)
                        End If
                    End If

                    'updating current value for each scrip
                    If sMCXSXRate > 0 Then
                        ' Value column is always positive. CLng rounds half to even, and for "U"
                        ' rows it rounds after the lot is applied: qty 3, rate 75.25, lot 1000
                        ' gives CLng(225750) = 225750.
                        grHoldings.Rows(I).Cells(m_value).Value = CLng(Math.Abs(qty) * sMCXSXRate)
                    Else
                        ' Without an MCX-SX rate, a "U" row is valued like its short/long
                        ' contribution, with the better of BSE/NSE times the lot.
                        If exchType = "U" Then
                            grHoldings.Rows(I).Cells(m_value).Value = CLng(Math.Abs(qty) * Math.Max(sBSERate, sNSERate) * lot)
                        Else
                            grHoldings.Rows(I).Cells(m_value).Value = CLng(Math.Abs(qty) * Math.Max(sBSERate, sNSERate))
                        End If
                    End If
                End If
                ' Per-row values are cleared after each row so a later row with a missing rate
                ' does not reuse an earlier row's rate, quantity or lot.
                sBSERate = 0
                sNSERate = 0
                sMCXSXRate = 0
                qty = 0
                lot = 1
            Next

            ' Defaults of 1 keep the ratios neutral when a scrip is missing from g_ScripInHash.
            ' They are reset per row, so a missing scrip does not reuse the previous found row's
            ' lot and ratios.
            Dim numer As Double = 1
            Dim denom As Double = 1
            Dim multiplier As Integer = 1
            Dim generalNumer As Double = 1
            Dim generalDenum As Double = 1

            ' Commodity rows build their lookup key from the Exch letter: "M" becomes "MD" + code
            ' and "N" becomes "NX" + code; any other letter is used alone. The row value is |qty|
            ' × rate × MktLot × PriceNumerator/PriceDenominator, and "M" rows are also multiplied
            ' by GeneralNumerator/GeneralDenumerator; e.g. qty -2, rate 50, lot 10 and all ratios
            ' 1 give 1000.
            For I As Short = 0 To grHoldingsComm.RowCount - 1
                If grHoldingsComm.Rows(I).Cells(m_QtyToSell).Value <> 0 Then
                    qty = grHoldingsComm.Rows(I).Cells(m_QtyToSell).Value

                    Dim squareKey As String = grHoldingsComm.Rows(I).Cells(m_Exch).Value
                    If grHoldingsComm.Rows(I).Cells(m_Exch).Value = "M" Then
                        squareKey = squareKey & "D"
                    ElseIf grHoldingsComm.Rows(I).Cells(m_Exch).Value = "N" Then
                        squareKey = squareKey & "X"
                    End If
                    squareKey = squareKey & grHoldingsComm.Rows(I).Cells(m_ScripCode).Value

                    If g_ScripInHash.ContainsKey(squareKey) = True Then
                        objScripsInHash = g_ScripInHash(squareKey)
                        numer = objScripsInHash.PriceNumerator
                        denom = objScripsInHash.PriceDenominator
                        generalNumer = objScripsInHash.GeneralNumerator
                        generalDenum = objScripsInHash.GeneralDenumerator
                        multiplier = objScripsInHash.MktLot
                    End If

                    If grHoldingsComm.Rows(I).Cells(m_Exch).Value = "M" Then
                        grHoldingsComm.Rows(I).Cells(m_value).Value = Math.Abs(qty) * MyFunc.TextToDouble(grHoldingsComm.Rows(I).Cells(m_CurrRate).Value) * multiplier * (numer / denom) * (generalNumer / generalDenum)
                    ElseIf grHoldingsComm.Rows(I).Cells(m_Exch).Value = "N" Then
                        grHoldingsComm.Rows(I).Cells(m_value).Value = Math.Abs(qty) * MyFunc.TextToDouble(grHoldingsComm.Rows(I).Cells(m_CurrRate).Value) * multiplier * (numer / denom)
                    End If
                    ' Commodity values are added to futureLong whatever the sign of qty. For Exch
                    ' letters other than "M" and "N", whatever the value cell already holds is
                    ' added.
                    futureLong += grHoldingsComm.Rows(I).Cells(m_value).Value
                End If
                numer = 1
                denom = 1
                multiplier = 1
                generalNumer = 1
                generalDenum = 1

            Next

            'updating total current value for holding
            If cmbHoldingExch.SelectedIndex = 0 Then
                Me.atbholding.Text = CLng(cashValueShort + cashValueLong + futureShort + futureLong + currentLong + currentShort)
            End If

            ' The labels and the total are set after the commodity loop, so the commodity
            ' values added to futureLong appear in them.
            mlblCashShortHolding.Text = CLng(cashValueShort)
            mlblCashLongHolding.Text = CLng(cashValueLong)

            mlblDeriShortHolding.Text = CLng(futureShort)
            mlblDeriLongHolding.Text = CLng(futureLong)

            mlblCurrShortHolding.Text = CLng(currentShort)
            mlblCurrLongHolding.Text = CLng(currentLong)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub lblHelp_MouseEnter(sender As Object, e As EventArgs) Handles lblHelp.MouseEnter
        Try
            grbOrderDetail.Visible = True
            lblMessage.Visible = True
            grOrderDetail.Visible = False
            btnCloseOrderDetail.Visible = False
            grbOrderDetail.BringToFront()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub lblHelp_MouseLeave(sender As Object, e As EventArgs) Handles lblHelp.MouseLeave
        Try
            grbOrderDetail.Visible = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Each button row is chained right to left: the rightmost control sits 10 px inside the tab
    ''' control's right edge and each next control sits 5 px left of its neighbour, so moving one
    ''' control shifts all that follow it.
    ''' </summary>
    Private Sub frmReport_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            btnSaveOReport.Left = TabCtrl.Width - btnSaveOReport.Width - 10
            btnCancelAll.Left = btnSaveOReport.Left - btnCancelAll.Width - 5
            btnCancelOrder.Left = btnCancelAll.Left - btnCancelOrder.Width - 5
            btnModifyOrder.Left = btnCancelOrder.Left - btnModifyOrder.Width - 5
            btnUpdateOrders.Left = btnModifyOrder.Left - btnUpdateOrders.Width - 5
            lblOrderTotRow.Left = btnSaveOReport.Left


            btnSaveTReport.Left = TabCtrl.Width - btnSaveTReport.Width - 10
            btnUpdateTrades.Left = btnSaveTReport.Left - btnUpdateTrades.Width - 5
            lblTradeTotRow.Left = btnSaveTReport.Left
            btnTradesConvert.Left = btnUpdateTrades.Left - btnTradesConvert.Width - 5

            btnUpdateNetPosition.Left = TabCtrl.Width - btnUpdateNetPosition.Width - 10
            btnSaveNetPReport.Left = btnUpdateNetPosition.Left - btnSaveNetPReport.Width - 5
            btnSquareOffAll.Left = btnSaveNetPReport.Left - btnSquareOffAll.Width - 5
            lblNetTotRow.Left = btnUpdateNetPosition.Left
            btnPositionConvert.Left = btnSquareOffAll.Left - btnPositionConvert.Width - 5


            lblHoldTotRow.Left = TabCtrl.Width - lblHoldTotRow.Width - 10
            btnGetRates.Left = lblHoldTotRow.Left - btnGetRates.Width - 5
            btnSaveHReport.Left = TabCtrl.Width - (btnTransfer.Width) - 20
            btnUpdateHoldings.Left = btnGetRates.Left - btnUpdateHoldings.Width + 10
            btnExternalHolding.Left = btnUpdateHoldings.Left
            atbholding.Left = btnExternalHolding.Left - atbholding.Width - 5
            ' The client-code box and its label are repositioned only while tab 5 is selected, and
            ' the VTT order buttons only while tab 6 is selected.
            If TabCtrl.SelectedIndex = 5 Then
                quavotraClientCode.Left = btnUpdateHoldings.Left - quavotraClientCode.Width - 5
                lblclient.Left = quavotraClientCode.Left - lblclient.Width - 1
            End If


            If TabCtrl.SelectedIndex = 6 Then

                btnSaveOReportVTT.Left = TabCtrl.Width - btnSaveOReportVTT.Width - 10
                btnCancelAllVTT.Left = btnSaveOReportVTT.Left - btnCancelAllVTT.Width - 5
                btnCancelOrderVTT.Left = btnCancelAllVTT.Left - btnCancelOrderVTT.Width - 5
                btnModifyOrderVTT.Left = btnCancelOrderVTT.Left - btnModifyOrderVTT.Width - 5
                btnUpdateOrdersVTT.Left = TabCtrl.Width - btnUpdateOrdersVTT.Width - 10
                ' Aligns the VTT update button vertically with the VTT exchange combo.
                btnUpdateOrdersVTT.Top = cmbOrderVTTExch.Top
                lblOrderTotRowVTT.Left = btnSaveOReportVTT.Left
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmReport_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        Try
            ' Runs once per drag or resize rather than on every Resize event, passing the final
            ' bounds to ReportWindowPosition.
            ReportWindowPosition(Me.Left, Me.Top, Me.Height, Me.Width)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmReport_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        Try
            ' A stored height of 10 or less is treated as no saved position, and the form keeps
            ' its current bounds.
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
    ''' <summary>
    ''' Points the client-code box's autocomplete at the shared g_ClientCodeForAutoFill list,
    ''' suggesting and appending matches as the user types.
    ''' </summary>
    Public Sub UpdateMappClientInfo(ByVal sClientCode As String)
        Try
            quavotraClientCode.AutoCompleteSource = AutoCompleteSource.CustomSource
            quavotraClientCode.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            quavotraClientCode.AutoCompleteCustomSource = g_ClientCodeForAutoFill
            quavotraClientCode.Refresh()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A new client code makes the loaded reports stale, so every update button is re-enabled and
    ''' m_TradeButtonStatus is set to 15.
    ''' </summary>
    Private Sub quavotraClientCode_TextChanged(sender As Object, e As EventArgs) Handles quavotraClientCode.TextChanged
        Try
            btnUpdateOrders.Enabled = True
            btnUpdateTrades.Enabled = True
            btnUpdateNetPosition.Enabled = True
            btnUpdateOrdersVTT.Enabled = True
            m_TradeButtonStatus = 15
            ' On tab 3 the margin grid is cleared at once, so it never shows the previous client's
            ' data.
            If TabCtrl.SelectedIndex = 3 Then
                MarginGridClear()
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Clearing the reference makes the next info click build a fresh window instead of using a
    ''' disposed one.
    ''' </summary>
    Private Sub ObjWeb_Disposed(sender As Object, e As EventArgs) Handles ObjWeb.Disposed
        Try
            ObjWeb = Nothing
        Catch ex As Exception


        End Try
    End Sub
End Class
