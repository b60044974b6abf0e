' For each row of the holdings grid, recomputes the bought and sold quantities and the quantity
' left to sell. The row's scrip codes pick matching rows from g_DSOrderHistory (exchange type "C")
' and from g_DSTradesEquity (exchange type "D"). Each set is grouped by buy/sell side into
' TradeBookSummary items, and the two lists are merged so that one item can carry both an
' order-history total and a traded total. The difference between those totals fills the display
' cells and the quantity-to-sell column, and the sell cell is then coloured by the sign of that
' quantity. An error on one row is logged, and the loop moves on to the next row.
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    Private Sub UpdateTradesInHolding()
        Dim intCounterROw As Integer = 0

        Dim m_TradedBoughtQtyCNC As Long = 0
        Dim m_TradedSoldQtyCNC As Long = 0
        Dim m_TotalBought As Long = 0
        Dim m_TotalSold As Long = 0
        Dim m_TotalBoughtCarry As Long = 0
        Dim m_TotalSoldCarry As Long = 0
        Dim lngTotalQty As Long = 0
        Dim lngQtyToSell As Long = 0

        Try
            ' Rows are handled one at a time, and nothing a row computes is kept for the next row.
            For intCounterROw = 0 To grHoldings.Rows.Count - 1 Step 1
                ' A code that a row does not supply stays 0, and the filters below still compare
                ' against that 0.
                Dim lngScripCodeBSE As Long = 0
                Dim lngScripCodeNSE As Long = 0

                Try
                    ' A value such as "500325/2885" gives both codes, with BSE first and NSE
                    ' second; otherwise the exchange column decides which single code is filled,
                    ' and MCX-SX is handled as BSE.
                    If grHoldings.Rows(intCounterROw).Cells(m_ScripCode).Value.ToString().Contains("/") Then
                        lngScripCodeBSE = CType(grHoldings.Rows(intCounterROw).Cells(m_ScripCode).Value.ToString().Split("/")(0), Long)
                        lngScripCodeNSE = CType(grHoldings.Rows(intCounterROw).Cells(m_ScripCode).Value.ToString().Split("/")(1), Long)
                    ElseIf grHoldings.Rows(intCounterROw).Cells(m_Exchange).Value = "BSE" Or grHoldings.Rows(intCounterROw).Cells(m_Exchange).Value = "MCX-SX" Then
                        lngScripCodeBSE = CType(grHoldings.Rows(intCounterROw).Cells(m_ScripCode).Value, Long)
                    ElseIf grHoldings.Rows(intCounterROw).Cells(m_Exchange).Value = "NSE" Then
                        lngScripCodeNSE = CType(grHoldings.Rows(intCounterROw).Cells(m_ScripCode).Value, Long)
                    End If

                    ' This list starts empty rather than Nothing, so the merge and the sums below
                    ' still work when no order-history rows match.
                    Dim listTradeBookSummary As List(Of TradeBookSummary) = New List(Of TradeBookSummary)
                    Dim listTradeBookSummaryCash As List(Of TradeBookSummary) = Nothing

                    Dim dtCarry As DataTable
                    Try
                        ' CopyToDataTable throws when no rows match, so an empty result reaches
                        ' the catch and becomes Nothing.
                        dtCarry = g_DSOrderHistory.Tables(0).AsEnumerable().
                                Where(Function(m) m.Field(Of String)(m_ExchType) = "C" AndAlso (m.Field(Of Long)(m_ScripCode) = lngScripCodeBSE OrElse m.Field(Of Long)(m_ScripCode) = lngScripCodeNSE)).CopyToDataTable
                    Catch ex As Exception
                        dtCarry = Nothing
                    End Try
                    If dtCarry IsNot Nothing Then
                        ' Order-history quantities count only when OrderFor is "D": TradedQty is
                        ' used when RequestType is "C", and Qty otherwise; every other row adds 0
                        ' to its side's total.
                        listTradeBookSummary = (From n In dtCarry.AsEnumerable
                                                Group n By Key = New With {Key .BuySell = n.Item(m_BuySell)} Into g = Group
                                                Select New TradeBookSummary With {
                                                    .BuySell = Key.BuySell,
                                                    .TotQty = g.Sum(Function(x) CInt(IIf(x("OrderFor") = "D", IIf(x("RequestType") = "C", x("TradedQty"), x(m_Qty)), 0))),
                                                    .TradedBuyQty = 0,
                                                    .TradedSellQty = 0}).ToList()
                    End If

                    Dim dtCash As DataTable
                    Try
                        ' The trades filter uses exchange type "D", unlike the "C" used for order
                        ' history above.
                        dtCash = g_DSTradesEquity.Tables(0).AsEnumerable().
                                Where(Function(m) m.Field(Of String)(m_ExchType) = "D" AndAlso (m.Field(Of Long)(m_ScripCode) = lngScripCodeBSE OrElse m.Field(Of Long)(m_ScripCode) = lngScripCodeNSE)).CopyToDataTable
                    Catch ex As Exception
                        dtCash = Nothing
                    End Try
                    If dtCash IsNot Nothing Then
                        ' Only rows whose DelvIntra is "Delivery" add their Qty; intraday rows add
                        ' 0.
                        listTradeBookSummaryCash = (From n In dtCash.AsEnumerable
                                                    Group n By Key = New With {Key .BuySell = n.Item(m_BuySell)} Into g = Group
                                                    Select New TradeBookSummary With {
                                                        .BuySell = Key.BuySell,
                                                        .TotQty = g.Sum(Function(x) CInt(IIf(x("DelvIntra") = "Delivery", x(m_Qty), 0)))}).ToList()

                        ' Groups are matched by side, so a "B" trade group fills TradedBuyQty and
                        ' any other side fills TradedSellQty; MergeFlag marks both items as
                        ' matched.
                        For Each itemC In listTradeBookSummary
                            For Each itemN In listTradeBookSummaryCash
                                If itemC.BuySell = itemN.BuySell Then
                                    If itemC.BuySell = "B" Then
                                        itemC.TradedBuyQty = itemN.TotQty
                                    Else
                                        itemC.TradedSellQty = itemN.TotQty
                                    End If
                                    itemN.MergeFlag = True
                                    itemC.MergeFlag = True
                                End If
                            Next
                        Next

                        Dim listT1 As List(Of TradeBookSummary) = Nothing
                        Try
                            ' Trade groups that had no order-history group of the same side are
                            ' picked out here.
                            listT1 = listTradeBookSummaryCash.Where(Function(x) x.MergeFlag = False).ToList
                        Catch ex As Exception
                            listT1 = Nothing
                        End Try

                        If listT1 IsNot Nothing Then
                            For i As Integer = 0 To listT1.Count - 1 Step 1
                                ' Each unmatched trade group becomes a new item whose TotQty stays
                                ' 0, so it adds to the traded sums but not to the order-history
                                ' sums.
                                Dim tradeSummary As New TradeBookSummary
                                tradeSummary.BuySell = listT1(i).BuySell
                                tradeSummary.UniqueKey = listT1(i).UniqueKey

                                If tradeSummary.BuySell = "B" Then
                                    tradeSummary.TradedBuyQty = listT1(i).TotQty
                                Else
                                    tradeSummary.TradedSellQty = listT1(i).TotQty
                                End If
                                listTradeBookSummary.Add(tradeSummary)
                            Next
                        End If

                    End If

                    ' Traded sums are taken per side from the merged list; the order-history sums
                    ' follow on the next lines.
                    m_TradedBoughtQtyCNC = listTradeBookSummary.Where(Function(x) x.BuySell = "B").Sum(Function(y) y.TradedBuyQty)
                    m_TradedSoldQtyCNC = listTradeBookSummary.Where(Function(x) x.BuySell = "S").Sum(Function(y) y.TradedSellQty)
                    m_TotalBoughtCarry = listTradeBookSummary.Where(Function(x) x.BuySell = "B").Sum(Function(y) y.TotQty)
                    m_TotalSoldCarry = listTradeBookSummary.Where(Function(x) x.BuySell = "S").Sum(Function(y) y.TotQty)

                    ' These give the order-history quantity not yet covered by trades; for
                    ' example, 100 from order history and 60 traded on the buy side leave 40.
                    m_TotalBought = m_TotalBoughtCarry - m_TradedBoughtQtyCNC
                    m_TotalSold = m_TotalSoldCarry - m_TradedSoldQtyCNC

                    ' Shown as "traded/total"; traded plus remainder equals the order-history sum,
                    ' so the example above displays "60/100".
                    grHoldings.Rows(intCounterROw).Cells(m_BoughtQty).Value = m_TradedBoughtQtyCNC.ToString() + "/" + (m_TradedBoughtQtyCNC + m_TotalBought).ToString()
                    grHoldings.Rows(intCounterROw).Cells(m_SoldQty).Value = m_TradedSoldQtyCNC.ToString() + "/" + (m_TradedSoldQtyCNC + m_TotalSold).ToString()

                    lngTotalQty = CType(grHoldings.Rows(intCounterROw).Cells(m_TotalQty).Value, Long)

                    ' For "C" rows, the unfilled sold quantity is subtracted only when it is
                    ' positive. For example, a total of 50 with 10 bought, 5 sold and 15 still
                    ' unfilled on the sell side gives 50+10-5-15 = 40.
                    If grHoldings.Rows(intCounterROw).Cells(m_ExchType).Value = "C" Then
                        'CNC
                        If m_TotalSold > 0 Then
                            lngQtyToSell = lngTotalQty + m_TradedBoughtQtyCNC - m_TradedSoldQtyCNC - m_TotalSold
                        Else
                            lngQtyToSell = lngTotalQty + m_TradedBoughtQtyCNC - m_TradedSoldQtyCNC
                        End If

                    Else
                        'MIS
                        If lngTotalQty > 0 Then

                            lngQtyToSell = lngTotalQty + m_TradedBoughtQtyCNC - m_TradedSoldQtyCNC - m_TotalSold
                        Else
                            lngQtyToSell = lngTotalQty + m_TradedBoughtQtyCNC - m_TradedSoldQtyCNC + m_TotalBought
                        End If
                    End If
                    ' If an exception occurs earlier in the row, this cell keeps its old value.
                    grHoldings.Rows(intCounterROw).Cells(m_QtyToSell).Value = lngQtyToSell

                    ' A positive quantity colours the sell cell dark red, and zero or a negative
                    ' quantity colours it green.
                    If lngQtyToSell > 0 Then
                        grHoldings.Rows(intCounterROw).Cells(m_SellIn).Style.BackColor = clrDARKRED

                    ElseIf lngQtyToSell <= 0 Then
                        grHoldings.Rows(intCounterROw).Cells(m_SellIn).Style.BackColor = Color.Green
                    End If

                Catch ex As Exception
                    ' The error is logged and the loop carries on with the next row.
                    ErrorLog(ex.StackTrace, ex.ToString)
                End Try

                ' These resets run even after an error; the order-history sums and the quantity to
                ' sell are overwritten by the next row before they are read.
                m_TradedBoughtQtyCNC = 0
                m_TradedSoldQtyCNC = 0
                m_TotalBought = 0
                m_TotalSold = 0
            Next
        Catch ex As Exception
            ' This outer catch handles errors from the loop itself, outside any single row.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try


    End Sub


End Class
