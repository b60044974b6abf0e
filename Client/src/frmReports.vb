' Shows the selected client's orders, trades, net positions, margin, activity log and holdings in
' grids, and keeps those grids current as trade confirmations arrive. Load builds every grid,
' fills orders, trades and net positions, applies layout, shows the form and, for client type 1
' only, requests the client's orders and trades. RefreshSelTab and UpdateTradeConfirmation can be
' called from any thread; they re-enter themselves on the UI thread through Invoke before touching
' a grid. A confirmation flows through four stages in order: the order row, a new trade row, the
' net position row with its totals row, then the matching holding row. All stages read the shared
' trade table g_DSTradesEquity and act only for g_ClientCode.
#Region "Import"
Imports System.IO.File
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Drawing2D
Imports Functions

#End Region
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Anchors the buttons and holding labels to the bottom-left so they stay along the bottom edge
    ''' when the form is resized. TxtHistoricalMessage is anchored on all four sides, so it
    ''' stretches with the form. Any error is logged and not rethrown.
    ''' </summary>
    Private Sub OtherSetting()
        Try
            atbholding.TextAlign = HorizontalAlignment.Right

            btnModifyOrder.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            btnCancelOrder.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            btnSaveOReport.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            btnUpdateOrders.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            btnUpdateTrades.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            btnSaveTReport.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            btnUpdateNetPosition.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            btnCancelAll.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            btnSquareOff.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            btnGetRates.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            btnSaveHReport.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left


            btnSaveNetPReport.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            atbholding.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            mlblCashShortHolding.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            mlblCashLongHolding.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            mlblDeriLongHolding.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            mlblDeriShortHolding.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            TxtHistoricalMessage.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right

            btnShow.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left

            btnModifyOrder.BackColor = Color.Gainsboro
            btnSaveOReport.BackColor = Color.Gainsboro
            btnUpdateOrders.BackColor = Color.Gainsboro
            btnUpdateTrades.BackColor = Color.Gainsboro
            btnSaveTReport.BackColor = Color.Gainsboro
            btnUpdateNetPosition.BackColor = Color.Gainsboro
            btnCancelOrder.BackColor = Color.Gainsboro
            btnCancelAll.BackColor = Color.Gainsboro
            btnSquareOff.BackColor = Color.Gainsboro
            btnGetRates.BackColor = Color.Gainsboro
            btnShow.BackColor = Color.Gainsboro
            btnSaveHReport.BackColor = Color.Gainsboro

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    
    Private Sub frmReport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' When the user closes the form, closing is cancelled and the form is hidden instead, so
        ' the same instance and its grids survive to be shown again.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Escape works in two steps: the first press closes the order detail panel if it is open, and
    ''' the next press hides the form.
    ''' </summary>
    Private Sub frmReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            If grbOrderDetail.Visible = True Then
                grbOrderDetail.Visible = False
            Else
                Me.Hide()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Form Load.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Client types 5 and above get a client code box that forces upper case, accepts only
            ' alphanumeric text, and suggests codes from g_ClientCodeForAutoFill.
            If GlobalParam.iClientType >= 5 Then
                quavotraClientCode.CaseType = QUAVOTRA.eCase.UPPER
                quavotraClientCode.AcceptsReturn = False
                quavotraClientCode.AcceptsTab = False
                quavotraClientCode.DataType = QUAVOTRA.MyStringType.AlphaNumeric
                quavotraClientCode.AutoCompleteSource = AutoCompleteSource.CustomSource
                quavotraClientCode.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                quavotraClientCode.AutoCompleteCustomSource = g_ClientCodeForAutoFill
            End If

            ' IsLoadComplete is false while the grids are created and again while the client code
            ' text is assigned. It ends true only after the form has been shown and pending
            ' messages processed, so anything reading it can tell setup-time changes apart.
            IsLoadComplete = False
            CreateOrderGrid()
            CreateTradesGrid()
            CreateNetPositionGrid()
            CreateMarginGrid()
            CreateActivityLogGrid()
            CreateHoldingGrid()
            IsLoadComplete = True

            FillOrderData()
            FillTradeData()
            FillNetPositionData()
            OtherSetting()
            IsLoadComplete = False
            quavotraClientCode.Text = g_ClientCode

            ' DoEvents lets the form paint before the network request below, and the flag is set
            ' true only afterwards.
            Me.Show()
            Application.DoEvents()
            IsLoadComplete = True
            ' Only client type 1 requests orders and trades here; other types rely on data already
            ' held.
            If GlobalParam.iClientType = 1 Then
                RequestForOrderAndTrade(g_ClientCode, False)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnCancelOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelOrder.Click
        Try
            ' Opens the order window in Cancel mode. Which order is cancelled is decided inside
            ' OpenOrderWindowTT5.
            OpenOrderWindowTT5(OrderChangeStatus.Cancel)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Matches RefreshSelTab's signature so the call can be re-posted to the UI thread with the
    ''' same tab number.
    ''' </summary>
    Private Delegate Sub cbRefreshSelTab(ByVal nTab As Int16)
    ''' <summary>
    ''' To Refresh selected tab
    ''' </summary>
    ''' <param name="nTab"> Refreshed Tab</param>
    ''' <remarks>
    ''' nTab value
    ''' -1=All
    ''' 0=Order, 1=Trade, 2=NetPosition, 4=Margin, 5=Activity Log</remarks>
    Public Sub RefreshSelTab(Optional ByVal nTab As Int16 = -1)
        Try
            ' From a worker thread the same call is re-run synchronously on the UI thread, and the
            ' caller blocks until it finishes.
            If Me.InvokeRequired Then
                Dim tmpDelegate As New cbRefreshSelTab(AddressOf RefreshSelTab)
                Me.Invoke(tmpDelegate, New Object() {nTab})
            Else
                ' -1 refills orders, trades and net position only, not the activity log or
                ' holdings. 4 does nothing, 6 refills trades and net position, and 7 recalculates
                ' holdings from trades. Unlisted values such as 3 do nothing.
                Select Case nTab
                    Case -1
                        FillOrderData()
                        FillTradeData()
                        FillNetPositionData()
                    Case 0
                        FillOrderData()
                    Case 1
                        FillTradeData()
                    Case 2
                        FillNetPositionData()
                    Case 4
                    Case 5
                        FillActivityLog()
                    Case 6
                        FillTradeData()
                        FillNetPositionData()
                    Case 7
                        UpdateTradesInHolding()
                End Select

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' For every holdings row, sums the client's sell and buy trade quantities in g_DSTradesEquity
    ''' for the row's BSE or NSE scrip code. It writes the sold and bought quantities, derives the
    ''' quantity to sell, and colours the two sell cells by its sign.
    ''' </summary>
    Private Sub UpdateTradesInHolding()

        Dim DRTradeEquity() As DataRow
        Dim sTradeFilter As String = ""
        Dim i As Integer = 0, j As Integer = 0
        Dim lTotalQtyTradeBuy As Long = 0
        Dim lTotalQtyTradeSell As Long = 0
        Dim lBseCode As Long = 0
        Dim lNseCode As Long = 0
        Dim lSumQtyToSquareOff As Long = 0
        Try
            For i = 0 To grHoldings.Rows.Count - 1
                ' The per-row Try means a bad row is logged and the loop moves on to the next row.
                Try
                    lBseCode = grHoldings.Rows(i).Cells(m_BseCode).Value()
                    lNseCode = grHoldings.Rows(i).Cells(m_NseCode).Value()
                    sTradeFilter = "ClientCode='" & g_ClientCode & "'" & " AND BuySell='S'"
                    ' The parentheses keep the OR inside the client and side condition; with codes
                    ' 500 and 22 the filter ends "AND (ScripCode=500 OR ScripCode=22)". If neither
                    ' code is above zero, no scrip clause is added, so every trade of the client
                    ' on that side is counted.
                    If lBseCode > 0 Then
                        sTradeFilter = sTradeFilter & " AND (ScripCode=" & lBseCode
                        If lNseCode > 0 Then
                            sTradeFilter = sTradeFilter & " OR ScripCode=" & lNseCode & ")"
                        Else
                            sTradeFilter = sTradeFilter & ")"
                        End If
                    ElseIf lNseCode > 0 Then
                        sTradeFilter = sTradeFilter & "AND ScripCode=" & lNseCode
                    End If

                    DRTradeEquity = GetDataRow(g_DSTradesEquity, sTradeFilter)
                    For j = 0 To DRTradeEquity.GetUpperBound(0)
                        lTotalQtyTradeSell += DRTradeEquity(j).Item(m_Qty)
                    Next
                    grHoldings.Rows(i).Cells(m_SoldQty).Value = lTotalQtyTradeSell


                    sTradeFilter = "ClientCode='" & g_ClientCode & "'" & " AND BuySell='B'"
                    If lBseCode > 0 Then
                        sTradeFilter = sTradeFilter & " AND (ScripCode=" & lBseCode
                        If lNseCode > 0 Then
                            sTradeFilter = sTradeFilter & " OR ScripCode=" & lNseCode & ")"
                        Else
                            sTradeFilter = sTradeFilter & ")"
                        End If
                    ElseIf lNseCode > 0 Then
                        sTradeFilter = sTradeFilter & "AND ScripCode=" & lNseCode
                    End If
                    DRTradeEquity = GetDataRow(g_DSTradesEquity, sTradeFilter)
                    For j = 0 To DRTradeEquity.GetUpperBound(0)
                        lTotalQtyTradeBuy += DRTradeEquity(j).Item(m_Qty)
                    Next
                    grHoldings.Rows(i).Cells(m_BoughtQty).Value = lTotalQtyTradeBuy
                    ' Quantity to sell = holding + bought - sold. For example, holding 100, bought
                    ' 20 and sold 50 give 70.
                    grHoldings.Rows(i).Cells(m_QtyToSell).Value = (grHoldings.Rows(i).Cells(m_TotalQty).Value + lTotalQtyTradeBuy) - lTotalQtyTradeSell
                    lSumQtyToSquareOff = grHoldings.Rows(i).Cells(m_QtyToSell).Value
                    ' Positive marks the sell cells dark red and negative marks them green. Zero
                    ' leaves whatever colour the cells already had.
                    If lSumQtyToSquareOff > 0 Then
                        grHoldings.Rows(i).Cells(m_SellInBse).Style.BackColor = clrDARKRED
                        grHoldings.Rows(i).Cells(m_SellInNse).Style.BackColor = clrDARKRED
                    ElseIf lSumQtyToSquareOff < 0 Then
                        grHoldings.Rows(i).Cells(m_SellInBse).Style.BackColor = Color.Green
                        grHoldings.Rows(i).Cells(m_SellInNse).Style.BackColor = Color.Green
                    End If

                Catch ex As Exception
                    ErrorLog(ex.StackTrace, ex.ToString)
                End Try
                ' The accumulators live outside the loop, so they must be reset here even after a
                ' failed row; otherwise one row's quantities would carry into the next.
                lTotalQtyTradeBuy = 0
                lTotalQtyTradeSell = 0
                sTradeFilter = ""
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Matches UpdateTradeConfirmation's signature so the whole confirmation can be re-posted to
    ''' the UI thread.
    ''' </summary>
    Public Delegate Sub cUpdateTradeConfirmation(ByVal sClientCode As String, ByVal lScripCode As Long, ByVal lExchTradeID As Long, ByVal lExchOrderID As Long, ByVal lTradedQty As Long, ByVal lRemainingVol As Long, ByVal dTradedRate As Double, ByVal sOrderType As String)
    ''' <summary>
    ''' Applies one exchange trade confirmation to the order, trade, net position and holding grids,
    ''' in that order. Confirmations for any client other than g_ClientCode are dropped before the
    ''' thread switch.
    ''' </summary>
    Public Sub UpdateTradeConfirmation(ByVal sClientCode As String, ByVal lScripCode As Long, ByVal lExchTradeID As Long, ByVal lExchOrderID As Long, ByVal lTradedQty As Long, ByVal lRemainingVol As Long, ByVal dTradedRate As Double, ByVal sOrderType As String)
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim sFilter As String = ""

        Dim lTradeQtyInt As Long = 0
        Dim dTradeRateInt As Double = 0
        Dim dTradeValInt As Double = 0

        Dim fBuyQty As Single = 0
        Dim fSellQty As Single = 0
        Dim fNetQty As Single = 0
        Dim fSellValue As Double = 0
        Dim fBuyValue As Double = 0
        Dim fBookedPL As Double = 0

        Dim fMTMPL As Double = 0
        Dim nRetValue As Integer
        Try

            'Order Update-------------------------------------
            If g_ClientCode <> sClientCode Then Exit Sub
            Dim lAvgTradedQty As Long = 0

            ' The client check above runs on the calling thread, so messages for other clients are
            ' never marshalled.
            If Me.InvokeRequired Then
                Dim tmpDelegate As New cUpdateTradeConfirmation(AddressOf UpdateTradeConfirmation)
                Me.Invoke(tmpDelegate, New Object() {sClientCode, lScripCode, lExchTradeID, lExchOrderID, lTradedQty, lRemainingVol, dTradedRate, sOrderType})
            Else
                ' Linear search by exchange order ID. If no row matches, the For loop leaves i
                ' equal to Rows.Count, and the check below skips the order update.
                For i = 0 To grOrders.Rows.Count - 1
                    If grOrders.Rows(i).Cells(m_ExchangeOrderID).Value IsNot Nothing Then
                        If grOrders.Rows(i).Cells(m_ExchangeOrderID).Value.ToString = lExchOrderID.ToString Then
                            Exit For
                        End If
                    End If
                Next

                If i < grOrders.Rows.Count Then
                    lTradeQtyInt = grOrders.Rows(i).Cells(m_TradedQty).Value()
                    dTradeRateInt = grOrders.Rows(i).Cells(m_AvgTradedRate).Value()
                    sFilter = "ExchangeOrderID='" & lExchOrderID & "'"
                    ' The average rate is recomputed from all of this order's trades in the table
                    ' rather than updated incrementally. For example, 100 @ 10.00 and 50 @ 10.30
                    ' give (1000 + 515) / 150 = 10.10, rounded to two decimals through Format.
                    Dim dr() As DataRow = GetDataRow(g_DSTradesEquity, sFilter)
                    If dr.GetUpperBound(0) >= 0 Then
                        For j = 0 To dr.GetUpperBound(0)
                            dTradeValInt += CDbl(dr(j).Item(m_Rate)) * CDbl(dr(j).Item(m_Qty))
                            lAvgTradedQty += dr(j).Item(m_Qty)
                        Next
                    End If
                    ' With no matching trades the quantity is zero, so the division is skipped and
                    ' the old average is kept.
                    If lAvgTradedQty <> 0 Then
                        grOrders.Rows(i).Cells(m_AvgTradedRate).Value = MyFunc.TextToDouble(Format((dTradeValInt / lAvgTradedQty), "#,#0.00"))
                    End If
                    grOrders.Rows(i).Cells(m_PendingQty).Value = lRemainingVol
                    ' The traded quantity grows only if the sum stays within the order quantity.
                    ' For example, order 100 with 80 traded and a fill of 30 gives 110, so the
                    ' cell is left at 80.
                    If CDbl(grOrders.Rows(i).Cells(m_Qty).Value) >= MyFunc.TextToDouble(grOrders.Rows(i).Cells(m_TradedQty).Value) + lTradedQty Then
                        grOrders.Rows(i).Cells(m_TradedQty).Value += lTradedQty
                    End If
                    ' Status becomes executed when the exchange reports no remaining volume, and
                    ' partly executed otherwise.
                    If lRemainingVol = 0 Then
                        grOrders.Rows(i).Cells(m_Status).Value = OrdStatusExec
                    Else
                        grOrders.Rows(i).Cells(m_Status).Value = OrdStatusPartlyExec
                    End If

                    ' Since status is now either executed or partly executed, partly executed rows
                    ' take the side-based pending colour. Executed rows fall to the else branch
                    ' and look up their own status text.
                    If GeneralSetting.OrdReqColorSetting Then
                        If (grOrders.Rows(i).Cells(m_Status).Value = OrdStatusConfByExch Or grOrders.Rows(i).Cells(m_Status).Value = OrdStatusPartlyExec Or grOrders.Rows(i).Cells(m_Status).Value = "Modified" Or grOrders.Rows(i).Cells(m_Status).Value = OrdStatusAHPlaced Or grOrders.Rows(i).Cells(m_Status).Value = OrdStatusAHModified Or grOrders.Rows(i).Cells(m_Status).Value = OrdStatusSLTriggred) Then
                            Dim CellStyle As DataGridViewCellStyle

                            CellStyle = New DataGridViewCellStyle
                            CellStyle.ForeColor = Color.White
                            If grOrders.Rows(i).Cells(m_BuySell).Value.ToString.Trim = "B" Then
                                ' RowStatus and RowColor are parallel arrays, so the index found
                                ' in one picks the colour in the other. Here the white-text style
                                ' is applied even when the key is missing and the back colour
                                ' stays default.
                                nRetValue = Array.IndexOf(Of String)(GeneralSetting.OrdRepColorSetting.RowStatus, "PENDINGB")
                                If nRetValue >= 0 Then
                                    CellStyle.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(nRetValue)
                                End If
                            Else
                                nRetValue = Array.IndexOf(Of String)(GeneralSetting.OrdRepColorSetting.RowStatus, "PENDINGS")
                                If nRetValue >= 0 Then
                                    CellStyle.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(nRetValue)
                                End If
                            End If
                            grOrders.Rows(i).DefaultCellStyle = CellStyle
                        Else
                            Dim CellStyle As DataGridViewCellStyle

                            CellStyle = New DataGridViewCellStyle
                            CellStyle.ForeColor = Color.White
                            ' In this branch the style is applied only when the upper-cased status
                            ' is found in RowStatus.
                            nRetValue = Array.IndexOf(Of String)(GeneralSetting.OrdRepColorSetting.RowStatus, grOrders.Rows(i).Cells(m_Status).Value.ToString.ToUpper)
                            If nRetValue >= 0 Then
                                CellStyle.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(nRetValue)
                                grOrders.Rows(i).DefaultCellStyle = CellStyle
                            End If
                        End If
                    End If
                End If
                LabelPosition(GridType.OrderGrid)

                'Order update end--------------------------------

                'Trade update--------------------------------

                sFilter = "ExchangeOrderID='" & lExchOrderID & "' And ExchangeTradeID='" & lExchTradeID & "'"

                ' Only the first row matching both the order and trade IDs is used, and it is
                ' appended to the trades grid. If the trade is not yet in the table, no row is
                ' added.
                Dim dr1() As DataRow = GetDataRow(g_DSTradesEquity, sFilter)
                If dr1.GetUpperBound(0) >= 0 Then
                    i = grTrades.Rows.Add
                    grTrades.Rows(i).Cells(m_Exch).Value = dr1(0).Item(m_Exch)
                    grTrades.Rows(i).Cells(m_ExchType).Value = dr1(0).Item("ExchType")
                    grTrades.Rows(i).Cells(m_ScripCode).Value = CLng(dr1(0).Item("ScripCode"))
                    grTrades.Rows(i).Cells(m_Name).Value = dr1(0).Item("ScripName")
                    grTrades.Rows(i).Cells(m_BuySell).Value = dr1(0).Item(m_BuySell)
                    grTrades.Rows(i).Cells(m_Qty).Value = CLng(dr1(0).Item(m_Qty))
                    grTrades.Rows(i).Cells(m_Rate).Value = CDbl(dr1(0).Item(m_Rate))
                    grTrades.Rows(i).Cells(m_ExchangeOrderID).Value = CDbl(dr1(0).Item("ExchangeOrderID"))
                    grTrades.Rows(i).Cells(m_ExchTradeID).Value = CLng(dr1(0).Item("ExchangeTradeID"))
                    ' The exchange time is held as seconds counted from 1980 and converted for
                    ' display.
                    grTrades.Rows(i).Cells(m_TradeTime).Value = MyFunc.SecondsFrom1980ToDt(CUInt(dr1(0).Item("ExchangeTradeTime")))
                    ' Only trade type "ON" is shown, as "Online"; any other type leaves the cell
                    ' empty.
                    If dr1(0).Item("TradeType") = "ON" Then
                        grTrades.Rows(i).Cells(m_TradeType).Value = "Online"
                    End If
                End If
                LabelPosition(GridType.TradeGrid)
                'Trade update end----------------------------------

                'Net Position update---------------------------------
                For i = 0 To grNetPos.Rows.Count - 2
                    ' The last net position row holds totals, so the search stops before it. If
                    ' there is no match, i ends at Count - 1, the totals row index. A blank row is
                    ' inserted there, pushing totals down; for example, with 4 scrips plus totals,
                    ' i = 4 and totals moves to index 5.
                    If grNetPos.Rows(i).Cells(m_ScripCode).Value = lScripCode Then Exit For
                Next
                If i = grNetPos.Rows.Count - 1 Then
                    i = grNetPos.Rows.Count - 1
                    grNetPos.Rows.Insert(grNetPos.Rows.Count - 1, 1)
                End If
                ' getNetPosition must fill the row first, because the next two calls read the
                ' exchange and exchange type from it.
                getNetPosition(lScripCode, i)

                RequestForSingleScripDetail(lScripCode, grNetPos.Rows(i).Cells(m_Exch).Value, grNetPos.Rows(i).Cells(m_ExchType).Value)

                AddScripCodeInArr(lScripCode, grNetPos.Rows(i).Cells(m_Exch).Value, grNetPos.Rows(i).Cells(m_ExchType).Value)

                ' Totals are rebuilt from every scrip row, excluding the totals row itself. Buy
                ' and sell values are rounded to whole numbers by CLng, while booked and MTM P&L
                ' keep their fractions.
                For i = 0 To grNetPos.Rows.Count - 2
                    fBuyValue += grNetPos.Rows(i).Cells(m_BuyValue).Value
                    fSellValue += grNetPos.Rows(i).Cells(m_SellValue).Value
                    fBookedPL += grNetPos.Rows(i).Cells(m_BookedPL).Value
                    fMTMPL += grNetPos.Rows(i).Cells(m_MtmPL).Value
                Next

                grNetPos.Rows(grNetPos.Rows.Count - 1).Cells(m_BuyValue).Value = CLng(fBuyValue)
                grNetPos.Rows(grNetPos.Rows.Count - 1).Cells(m_SellValue).Value = CLng(fSellValue)
                grNetPos.Rows(grNetPos.Rows.Count - 1).Cells(m_BookedPL).Value = fBookedPL
                grNetPos.Rows(grNetPos.Rows.Count - 1).Cells(m_MtmPL).Value = fMTMPL

                LabelPosition(GridType.NetPositionGrid)

                'Net Position update end----------------------------

                'Holding update---------------------------

                Dim lIndex As Integer = 0
                Dim lBseCode As Long = 0
                Dim lNseCode As Long = 0
                Dim lSumQtyToSquareOff As Long = 0
                Dim lTotalQtyTradeBuy As Long = 0
                Dim lTotalQtyTradeSell As Long = 0

                If g_ClientCode = sClientCode Then
                    ' Finds the holding whose BSE or NSE code equals the traded scrip. With no
                    ' match, or no rows at all, i reaches Rows.Count and the exit below skips the
                    ' holding update and the revaluation.
                    For i = 0 To grHoldings.Rows.Count - 1
                        lBseCode = grHoldings.Rows(i).Cells(m_BseCode).Value()
                        lNseCode = grHoldings.Rows(i).Cells(m_NseCode).Value()
                        If lBseCode = lScripCode Or lNseCode = lScripCode Then Exit For
                    Next

                    ' The row index is saved because i is reused as the counter of the sell-trade
                    ' loop below.
                    lIndex = i

                    If lIndex < 0 Or lIndex >= grHoldings.Rows.Count Then Exit Sub
                    If grHoldings.Rows.Count <= 0 Then Exit Sub

                    ' Unlike UpdateTradesInHolding, both codes are always included, even a zero
                    ' one; codes 500 and 0 give "(ScripCode=500 Or ScripCode=0)".
                    sFilter = "ClientCode='" & g_ClientCode & "'" & " AND BuySell='S' AND (ScripCode=" & lBseCode
                    sFilter = sFilter & " Or ScripCode=" & lNseCode & ")"

                    Dim dr2() As DataRow = GetDataRow(g_DSTradesEquity, sFilter)
                    For i = 0 To dr2.GetUpperBound(0)
                        lTotalQtyTradeSell += dr2(i).Item(m_Qty)
                    Next
                    grHoldings.Rows(lIndex).Cells(m_SoldQty).Value = lTotalQtyTradeSell

                    sFilter = "ClientCode='" & g_ClientCode & "'" & " AND BuySell='B' AND (ScripCode=" & lBseCode
                    sFilter = sFilter & " Or ScripCode=" & lNseCode & ")"

                    Dim dr3() As DataRow = GetDataRow(g_DSTradesEquity, sFilter)
                    For j = 0 To dr3.GetUpperBound(0)
                        lTotalQtyTradeBuy += dr3(j).Item(m_Qty)
                    Next
                    grHoldings.Rows(lIndex).Cells(m_BoughtQty).Value = lTotalQtyTradeBuy
                    ' Same rule as UpdateTradesInHolding: holding + bought - sold. For example,
                    ' 100 + 0 - 30 gives 70 and dark red sell cells.
                    grHoldings.Rows(lIndex).Cells(m_QtyToSell).Value = (grHoldings.Rows(lIndex).Cells(m_TotalQty).Value + lTotalQtyTradeBuy) - lTotalQtyTradeSell
                    lSumQtyToSquareOff = grHoldings.Rows(lIndex).Cells(m_QtyToSell).Value
                    If lSumQtyToSquareOff > 0 Then
                        grHoldings.Rows(lIndex).Cells(m_SellInBse).Style.BackColor = clrDARKRED
                        grHoldings.Rows(lIndex).Cells(m_SellInNse).Style.BackColor = clrDARKRED
                    ElseIf lSumQtyToSquareOff < 0 Then
                        grHoldings.Rows(lIndex).Cells(m_SellInBse).Style.BackColor = Color.Green
                        grHoldings.Rows(lIndex).Cells(m_SellInNse).Style.BackColor = Color.Green
                    End If

                    ' Current value is recalculated only after the row's quantities have been
                    ' refreshed.
                    UpdateCurrentValueOfHolding()
                End If
            End If

        Catch ex As Exception
            ' An error is logged. Grids already changed by earlier stages of this confirmation
            ' keep those changes.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
