' Builds the settlement holdings grid one holding at a time: each call works out which exchange
' code a holding uses, reads its haircut category from g_dsScripMaster and its name from
' g_ScripInHash, and adds a row to grHoldings. It then totals the scrip's delivery orders from
' g_DsOrderHistory and its delivery trades from g_DsTradesEquity for each buy/sell side. These
' totals are merged into TradeBookSummary records, from which the bought and sold figures and the
' quantity still to sell are derived. Grid cells are addressed through the form's m_ column
' fields, and the exchange letter and code chosen at the start drive every later lookup.
Partial Public Class frmReport
    Inherits Form

#Region "Settlement"
    ''' <summary>
    ''' Adds one row to grHoldings for a holding DataRow and fills it from the scrip master, the
    ''' scrip hash, the order history and the equity trade book. iTotalRowCount is only compared
    ''' with the new row index to decide when to reposition labels. Any exception is logged and
    ''' swallowed, so a failure can leave a partly filled row in the grid.
    ''' </summary>
    Public Sub UpdateHodingDetail(ByVal pDataR As DataRow, ByVal iTotalRowCount As Integer)
        Try
            Dim lngScripCode As Long, chrExch As Char, iRowAdd As Short, strFilter As String
            Dim strWirecat As String = "", lngBuyQty As Long = 0, lngSellQty As Long = 0
            Dim lngBuyQtySP As Long = 0, lngSellQtySP As Long = 0
            Dim lngTotalBuyQty As Long = 0, lngTotalSellQty As Long = 0
            Dim lngCurrentHolding As Long = 0, lngTotalHolding As Long = 0
            Dim drScrip As DataRow()

            ' Both tests reduce to the plain code checks. NSE is used whenever NSECode is
            ' positive, whatever ExchType is, and BSE only when NSECode is not positive but
            ' BSECode is. If neither is positive, lngScripCode stays 0 and chrExch keeps its
            ' default, so every lookup below that uses them finds nothing.
            If ((pDataR.Item("NSECode") > 0) And (pDataR.Item("ExchType") = "U")) Or (pDataR.Item("NSECode") > 0) Then
                lngScripCode = pDataR.Item("NSECode")
                chrExch = "N"
            ElseIf ((pDataR.Item("ExchType") = "U") And (pDataR.Item("BSECode") > 0)) Or (pDataR.Item("BSECode") > 0) Then
                lngScripCode = pDataR.Item("BSECode")
                chrExch = "B"
            End If

            ' ScripCode is matched as quoted text; for example, NSE code 2885 in cash gives
            ' ScripCode='2885' AND Exch='N' AND (ExchType='C'). Only the first match's Wirecat is
            ' used, trimmed, and a DBNull becomes an empty string.
            strFilter = "ScripCode='" & lngScripCode & "' AND Exch='" & Trim(chrExch) & "' AND (ExchType='" & pDataR.Item("ExchType") & "')"
            drScrip = g_dsScripMaster.Tables(0).Select(strFilter)

            If drScrip.GetUpperBound(0) >= 0 Then
                If drScrip(0).Item("Wirecat") Is DBNull.Value Then
                    strWirecat = ""
                Else
                    strWirecat = Trim(drScrip(0).Item("wirecat"))
                End If
            Else
                'Is Variable is initialized to handle cash segment
                If (pDataR.Item("ExchType") = "C") AndAlso (pDataR.Item("BSECode") > 0) Then
                    ' When the cash lookup misses, the BSE code is tried instead. This also
                    ' switches lngScripCode and chrExch to BSE, which changes the name key and the
                    ' order and trade filters further down.
                    lngScripCode = pDataR.Item("BSECode")
                    chrExch = "B"
                    strFilter = "ScripCode='" & lngScripCode & "' AND Exch='B' AND ExchType='C'"
                    drScrip = g_dsScripMaster.Tables(0).Select(strFilter)
                    If drScrip.GetUpperBound(0) >= 0 Then
                        If drScrip(0).Item("Wirecat") Is DBNull.Value Then
                            strWirecat = ""
                        Else
                            strWirecat = Trim(drScrip(0).Item("wirecat"))
                        End If
                    End If
                End If
            End If

            ' Rows.Add returns the new row's index, which is kept in iRowAdd for every cell write
            ' and for the refresh test at the end.
            iRowAdd = grHoldings.Rows.Add
            ' The C, D and U branches are identical. With both codes, the cell shows them as
            ' NSE/BSE, for example 2885/500325, and the exchange combo offers both with NSE
            ' selected; with one code, only that exchange is offered. Each code shown is also
            ' passed to AddScripCodeInArr with its exchange letter. Any other ExchType leaves the
            ' code and exchange cells empty.
            If pDataR.Item("ExchType") = "C" Then
                If (pDataR.Item("NSECode") > 0) And (pDataR.Item("BSECode") > 0) Then
                    grHoldings.Rows(iRowAdd).Cells.Item(m_ScripCode).Value = pDataR.Item("NSECode") & "/" & pDataR.Item("BSECode")
                    Dim c1 As DataGridViewComboBoxCell = grHoldings.Rows(iRowAdd).Cells(m_Exchange)
                    c1.Items.Add("NSE")
                    c1.Items.Add("BSE")
                    c1.Value = "NSE"

                    AddScripCodeInArr(pDataR.Item("BSECode"), "B", pDataR.Item("ExchType").ToString)
                    AddScripCodeInArr(pDataR.Item("NSECode"), "N", pDataR.Item("ExchType").ToString)
                ElseIf pDataR.Item("NSECode") > 0 Then
                    grHoldings.Rows(iRowAdd).Cells.Item(m_ScripCode).Value = pDataR.Item("NSECode")
                    Dim c1 As DataGridViewComboBoxCell = grHoldings.Rows(iRowAdd).Cells(m_Exchange)
                    c1.Items.Add("NSE")
                    c1.Value = "NSE"

                    AddScripCodeInArr(pDataR.Item("NSECode"), "N", pDataR.Item("ExchType").ToString)
                ElseIf pDataR.Item("BSECode") > 0 Then
                    grHoldings.Rows(iRowAdd).Cells.Item(m_ScripCode).Value = pDataR.Item("BSECode")
                    Dim c1 As DataGridViewComboBoxCell = grHoldings.Rows(iRowAdd).Cells(m_Exchange)
                    c1.Items.Add("BSE")
                    c1.Value = "BSE"

                    AddScripCodeInArr(pDataR.Item("BSECode"), "B", pDataR.Item("ExchType").ToString)
                End If
            ElseIf pDataR.Item("ExchType") = "D" Then
                If (pDataR.Item("NSECode") > 0) And (pDataR.Item("BSECode") > 0) Then
                    grHoldings.Rows(iRowAdd).Cells.Item(m_ScripCode).Value = pDataR.Item("NSECode") & "/" & pDataR.Item("BSECode")
                    Dim c1 As DataGridViewComboBoxCell = grHoldings.Rows(iRowAdd).Cells(m_Exchange)
                    c1.Items.Add("NSE")
                    c1.Items.Add("BSE")
                    c1.Value = "NSE"

                    AddScripCodeInArr(pDataR.Item("BSECode"), "B", pDataR.Item("ExchType").ToString)
                    AddScripCodeInArr(pDataR.Item("NSECode"), "N", pDataR.Item("ExchType").ToString)
                ElseIf pDataR.Item("NSECode") > 0 Then
                    grHoldings.Rows(iRowAdd).Cells.Item(m_ScripCode).Value = pDataR.Item("NSECode")
                    Dim c1 As DataGridViewComboBoxCell = grHoldings.Rows(iRowAdd).Cells(m_Exchange)
                    c1.Items.Add("NSE")
                    c1.Value = "NSE"

                    AddScripCodeInArr(pDataR.Item("NSECode"), "N", pDataR.Item("ExchType").ToString)
                ElseIf pDataR.Item("BSECode") > 0 Then
                    grHoldings.Rows(iRowAdd).Cells.Item(m_ScripCode).Value = pDataR.Item("BSECode")
                    Dim c1 As DataGridViewComboBoxCell = grHoldings.Rows(iRowAdd).Cells(m_Exchange)
                    c1.Items.Add("BSE")
                    c1.Value = "BSE"

                    AddScripCodeInArr(pDataR.Item("BSECode"), "B", pDataR.Item("ExchType").ToString)
                End If
            ElseIf pDataR.Item("ExchType") = "U" Then
                If (pDataR.Item("NSECode") > 0) And (pDataR.Item("BSECode") > 0) Then
                    grHoldings.Rows(iRowAdd).Cells.Item(m_ScripCode).Value = pDataR.Item("NSECode") & "/" & pDataR.Item("BSECode")
                    Dim c1 As DataGridViewComboBoxCell = grHoldings.Rows(iRowAdd).Cells(m_Exchange)
                    c1.Items.Add("NSE")
                    c1.Items.Add("BSE")
                    c1.Value = "NSE"

                    AddScripCodeInArr(pDataR.Item("BSECode"), "B", pDataR.Item("ExchType").ToString)
                    AddScripCodeInArr(pDataR.Item("NSECode"), "N", pDataR.Item("ExchType").ToString)
                ElseIf pDataR.Item("NSECode") > 0 Then
                    grHoldings.Rows(iRowAdd).Cells.Item(m_ScripCode).Value = pDataR.Item("NSECode")
                    Dim c1 As DataGridViewComboBoxCell = grHoldings.Rows(iRowAdd).Cells(m_Exchange)
                    c1.Items.Add("NSE")
                    c1.Value = "NSE"

                    AddScripCodeInArr(pDataR.Item("NSECode"), "N", pDataR.Item("ExchType").ToString)
                ElseIf pDataR.Item("BSECode") > 0 Then
                    grHoldings.Rows(iRowAdd).Cells.Item(m_ScripCode).Value = pDataR.Item("BSECode")
                    Dim c1 As DataGridViewComboBoxCell = grHoldings.Rows(iRowAdd).Cells(m_Exchange)
                    c1.Items.Add("BSE")
                    c1.Value = "BSE"

                    AddScripCodeInArr(pDataR.Item("BSECode"), "B", pDataR.Item("ExchType").ToString)
                End If
            End If

            ' The name key is the exchange letter, exchange type and code run together; for
            ' example, "N" & "C" & 2885 gives "NC2885". A match is stored in objScripsInHash,
            ' which is not local to this method, and a miss leaves the Name cell empty.
            strFilter = chrExch & pDataR.Item("ExchType") & lngScripCode
            If g_ScripInHash.ContainsKey(strFilter) Then
                objScripsInHash = g_ScripInHash(strFilter)
                grHoldings.Rows(iRowAdd).Cells.Item(m_Name).Value = objScripsInHash.Name
            End If
            grHoldings.Rows(iRowAdd).Cells.Item(m_ExchType).Value = pDataR.Item("ExchType").ToString
            grHoldings.Rows(iRowAdd).Cells.Item(m_Haircut).Value = strWirecat
            ' QtyToSell starts as the held quantity and SoldQty as 0; both are overwritten below
            ' once orders and trades are totalled.
            grHoldings.Rows(iRowAdd).Cells.Item(m_TotalQty).Value = pDataR.Item(m_Qty)
            grHoldings.Rows(iRowAdd).Cells.Item(m_SoldQty).Value = 0
            grHoldings.Rows(iRowAdd).Cells.Item(m_QtyToSell).Value = pDataR.Item(m_Qty)
            grHoldings.Rows(iRowAdd).Cells.Item(m_NseRate).Value = 0
            grHoldings.Rows(iRowAdd).Cells.Item(m_BseRate).Value = 0

            ' Only the MCX-SX rate is written as formatted text ("0.0000"); the other two rates
            ' are numeric zeros.
            grHoldings.Rows(iRowAdd).Cells.Item(m_McxSxRate).Value = Format(0, "#0.0000")

            ' Shows the pledged and depository quantities together as one "PledgeQty/DPqty"
            ' string.
            grHoldings.Rows(iRowAdd).Cells.Item(m_pledge).Value = pDataR.Item("PledgeQty").ToString + "/" + pDataR.Item("DPqty").ToString

            Dim LstBuy As New List(Of TradeBookSummary)
            Dim LstSell As New List(Of TradeBookSummary)

            Dim Buy As DataTable
            Try
                ' Order rows are matched on the holding's ScripCode column, not on the NSE or BSE
                ' code chosen above, together with the chosen exchange letter and ExchType.
                ' CopyToDataTable throws when nothing matches, so an empty match is caught and
                ' becomes Nothing, which leaves LstBuy empty.
                Buy = g_DsOrderHistory.Tables(0).AsEnumerable _
                        .Where(Function(t) _
                                   t.Item("ScripCode") = pDataR.Item("ScripCode") _
                                   AndAlso t.Item("Exch") = chrExch _
                                   AndAlso t.Item("ExchType") = pDataR.Item("ExchType")).CopyToDataTable
            Catch ex As Exception
                Buy = Nothing
            End Try

            If Buy IsNot Nothing Then
                ' Groups orders by side and counts only OrderFor "D" rows, taking TradedQty for
                ' RequestType "C" and the order quantity otherwise. For example, one buy for 100
                ' with another RequestType plus one with RequestType C and TradedQty 20 gives a B
                ' TotQty of 120. IIf evaluates every argument, so all three columns must convert
                ' on each row.
                LstBuy = (From n In Buy _
                          Group n By Key = New With {.BuySell = n.Item(m_BuySell)} _
                          Into g = Group _
                          Select New TradeBookSummary With {.BuySell = Key.BuySell, .TotQty = g.Sum(Function(x) CInt(IIf(x("OrderFor") = "D", IIf(x("RequestType") = "C", x("TradedQty"), x(m_Qty)), 0)))}).ToList

            End If

            Dim dttsh As DataTable
            Try
                ' Uses the same match against the equity trade book, but trims ExchType on both
                ' sides. If no trades match, the result is Nothing and all merging below is
                ' skipped.
                dttsh = g_DsTradesEquity.Tables(0).AsEnumerable _
                      .Where(Function(t) _
                                 t.Item("ScripCode") = pDataR.Item("ScripCode") _
                                 AndAlso t.Item("Exch") = chrExch _
                                 AndAlso Trim(t.Item("ExchType")) = Trim(pDataR.Item("ExchType"))).CopyToDataTable
            Catch ex As Exception
                dttsh = Nothing
            End Try

            If dttsh IsNot Nothing Then

                ' For each side, sums the quantity of rows whose DelvIntra is "Delivery"; other
                ' trades count as 0.
                LstSell = (From n In dttsh _
                           Group n By Key = New With {.BuySell = n.Item(m_BuySell)} _
                           Into g = Group _
                           Select New TradeBookSummary With {.BuySell = Key.BuySell, .TotQty = g.Sum(Function(x) CInt(IIf(x("DelvIntra") = "Delivery", x(m_Qty), 0)))}).ToList

                ' LstBuy is never Nothing here, because it starts as an empty list. Each order
                ' group takes the same side's trade total into TradedBuyQty or TradedSellQty, and
                ' both groups are flagged so the trade group is not added a second time.
                If LstBuy IsNot Nothing Then
                    For Each x In LstBuy
                        For Each tb In LstSell
                            If x.BuySell = tb.BuySell Then
                                If x.BuySell = "B" Then
                                    x.TradedBuyQty = tb.TotQty
                                Else
                                    x.TradedSellQty = tb.TotQty
                                End If
                                tb.MergeFlag = True
                                x.MergeFlag = True
                            End If
                        Next
                    Next
                End If

                Dim tbs As List(Of TradeBookSummary) = Nothing
                Try
                    ' Trade groups with no order group on their side are appended to LstBuy with
                    ' only the traded quantity set, so traded delivery still counts when there is
                    ' no matching order history.
                    tbs = (From x In LstSell Where x.MergeFlag = False).ToList
                Catch ex As Exception
                    tbs = Nothing
                End Try
                If tbs IsNot Nothing Then
                    For i As Integer = 0 To tbs.Count - 1
                        Dim tradeSummary As New TradeBookSummary
                        tradeSummary.BuySell = tbs(i).BuySell
                        tradeSummary.UniqueKey = tbs(i).UniqueKey
                        If tradeSummary.BuySell = "B" Then
                            tradeSummary.TradedBuyQty = tbs(i).TotQty
                        Else
                            tradeSummary.TradedSellQty = tbs(i).TotQty
                        End If
                        LstBuy.Add(tradeSummary)
                    Next
                End If
            End If
            ' Only "B" and "S" groups are summed. Traded figures come from the trade book and
            ' TotQty from orders, so each SP value below is the quantity ordered but not yet
            ' traded.
            lngBuyQty = (From x In LstBuy Where x.BuySell = "B").Sum(Function(x) x.TradedBuyQty)
            lngSellQty = (From x In LstBuy Where x.BuySell = "S").Sum(Function(x) x.TradedSellQty)

            lngTotalBuyQty = (From x In LstBuy Where x.BuySell = "B").Sum(Function(x) x.TotQty)
            lngTotalSellQty = (From x In LstBuy Where x.BuySell = "S").Sum(Function(x) x.TotQty)

            lngBuyQtySP = lngTotalBuyQty - lngBuyQty
            lngSellQtySP = lngTotalSellQty - lngSellQty

            ' Each cell is shown as traded/ordered, because traded plus SP equals the order total;
            ' for example, orders for 100 with 60 traded give "60/100". SP goes negative when
            ' trades exceed orders.
            grHoldings.Rows(iRowAdd).Cells.Item(m_BoughtQty).Value = lngBuyQty & "/" & (lngBuyQty + lngBuyQtySP)
            grHoldings.Rows(iRowAdd).Cells.Item(m_SoldQty).Value = lngSellQty & "/" & (lngSellQty + lngSellQtySP)

            lngCurrentHolding = pDataR.Item(m_Qty)
            ' Cash rows subtract pending sells only when that figure is positive. For example,
            ' holding 200, bought 60, sold 50 and sells ordered 80 give SP 30 and 200+60-50-30 =
            ' 180. Other types subtract pending sells from a positive holding and otherwise add
            ' pending buys; for example, holding 0 with 40 bought on order but untraded gives 40.
            If pDataR.Item("ExchType") = "C" Then
                If lngSellQtySP > 0 Then
                    lngTotalHolding = lngCurrentHolding + lngBuyQty - lngSellQty - lngSellQtySP
                Else
                    lngTotalHolding = lngCurrentHolding + lngBuyQty - lngSellQty
                End If
            Else
                If lngCurrentHolding > 0 Then
                    lngTotalHolding = lngCurrentHolding + lngBuyQty - lngSellQty - lngSellQtySP
                Else
                    lngTotalHolding = lngCurrentHolding + lngBuyQty - lngSellQty + lngBuyQtySP
                End If
            End If
            ' Replaces the provisional QtyToSell with the computed remaining quantity.
            grHoldings.Rows(iRowAdd).Cells.Item(m_QtyToSell).Value = lngTotalHolding

            ' SellIn turns dark red while quantity remains to sell and green at zero or below; the
            ' second test always holds when the first fails.
            If lngTotalHolding > 0 Then
                grHoldings.Rows(iRowAdd).Cells.Item(m_SellIn).Style.BackColor = clrDARKRED
            ElseIf lngTotalHolding <= 0 Then
                grHoldings.Rows(iRowAdd).Cells.Item(m_SellIn).Style.BackColor = Color.Green
            End If

            ' Row indices 0, 12, 24 and so on reposition the holding-grid labels and pump the
            ' message queue so the form repaints during a long load. The row whose index equals
            ' iTotalRowCount is also repositioned, but without DoEvents.
            If iRowAdd Mod 12 = 0 Then
                LabelPosition(GridType.HoldingGrid)
                Application.DoEvents()
            ElseIf iRowAdd = iTotalRowCount Then
                LabelPosition(GridType.HoldingGrid)
            End If

        Catch ex As Exception
            ' Logs the stack trace and message without rethrowing, so no exception from this row
            ' reaches the caller.
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
#End Region
End Class
