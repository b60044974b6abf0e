' Applies one trade confirmation for the logged-in client to the report form's grids. It first
' updates the matching order row's average rate, pending and traded quantities, status and colour,
' and appends a trade row read from g_DSTradesEquity. It then finds or inserts a net-position row
' for the product, refreshes that row, rebuilds the whole grid from the netwise or daywise source
' picked in cmbNetPosType, and writes a totals row at the bottom. Commodity trades are then passed
' to UpdateTradeConfirmationInCommodity. Other trades have their bought, sold and sellable
' quantities recomputed on the matching holdings row from order history and trades. Calls from
' other threads are marshalled onto the UI thread first, and any exception is logged and
' swallowed.
Imports Functions

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    Sub UpdateTradeConfirmation(ByVal sClientCode As String, ByVal lScripCode As Long, ByVal lExchTradeID As Long, ByVal lExchOrderID As Long, ByVal lTradedQty As Long, ByVal lRemainingVol As Long, ByVal dTradedRate As Double, ByVal sOrderType As String, ByVal Exch As Char, ByVal ExchType As Char, ByVal OrderFor As Char)

        Try
            ' Grid controls may only be touched on the UI thread, so a call from another thread
            ' re-enters through Invoke with the same eleven arguments, which blocks the caller
            ' until the update finishes; only the Else branch does real work.
            If Me.InvokeRequired Then
                Dim d As New cUpdateTradeConfirmation(AddressOf UpdateTradeConfirmation)
                Me.Invoke(d, New Object() {sClientCode, lScripCode, lExchTradeID, lExchOrderID, lTradedQty, lRemainingVol, dTradedRate, sOrderType, Exch, ExchType, OrderFor})
            Else

                Dim sCriteria As String = ""
                Dim i As Integer, j As Integer = 0
                Dim TotTradedQty As Long
                Dim dTotPrice As Double, dBuyValue As Double = 0.0, dSellValue As Double = 0.0
                Dim dNetMTM = 0.0, dBookedPL = 0.0

                Dim sScripName As String = "", sExch As String = "", sExchType As String = ""
                Dim sUniqueKey As String = ""

                ' Confirmations for any client other than the one on screen are dropped. Both
                ' sides are trimmed, so padding in either code does not matter.
                If g_ClientCode.Trim <> sClientCode.Trim Then
                    Exit Sub
                End If

                Dim dExchangeTime As Long = 0

                ' Confirmations with ExchType "P" skip the order grid completely, including the
                ' OrderGrid label refresh, and go straight to the trade grid.
                If ExchType <> "P" Then
                    ' The search compares order IDs as text. If nothing matches, the loop ends
                    ' with i equal to Rows.Count, and the next check treats that as not found.
                    For i = 0 To grOrders.Rows.Count - 1
                        If Not grOrders.Rows(i).Cells(m_ExchangeOrderID).Value Is Nothing Then
                            If grOrders.Rows(i).Cells(m_ExchangeOrderID).Value.ToString = lExchOrderID.ToString Then
                                Exit For
                            End If
                        End If
                    Next

                    If i < grOrders.Rows.Count Then
                        Dim TotalQty As Long = CLng(grOrders.Rows(i).Cells(m_TradedQty).Value)

                        Dim LstRate As Double = CDbl(grOrders.Rows(i).Cells(m_AvgTradedRate).Value)

                        ' Every stored fill of this order on this exchange and type is summed, so
                        ' the average covers all fills so far, not just this one. For example,
                        ' fills of 100 at 10.00 and 50 at 10.30 give 1515 / 150 = 10.10.
                        sCriteria = "ExchangeOrderID='" & lExchOrderID & "' AND Exch='" & Exch & "' AND ExchType='" & ExchType & "'"
                        Dim rowOrders As DataRow() = GetDataRow(g_DSTradesEquity, sCriteria, "")

                        If rowOrders.GetUpperBound(0) >= 0 Then
                            For j = 0 To rowOrders.GetUpperBound(0)
                                dTotPrice += (CDbl(rowOrders(j)(m_Rate)) * CDbl(rowOrders(j)(m_Qty)))
                                TotTradedQty += rowOrders(j)(m_Qty)
                            Next
                        End If

                        ' N or B with type U keeps four decimals as formatted text. Every other
                        ' case rounds to two decimals through Format and stores the converted
                        ' number.
                        If (((Exch = "N" Or Exch = "B")) And ExchType = "U") Then
                            grOrders.Rows(i).Cells(m_AvgTradedRate).Value = Format(MyFunc.TextToDouble(dTotPrice / TotTradedQty), "#,#0.0000")
                        Else
                            grOrders.Rows(i).Cells(m_AvgTradedRate).Value = MyFunc.TextToDouble(Format(dTotPrice / TotTradedQty, "#,#0.00"))
                        End If

                        ' The pending quantity is taken straight from the exchange's remaining
                        ' volume, not computed from the grid.
                        grOrders.Rows(i).Cells(m_PendingQty).Value = lRemainingVol

                        ' The fill is added only while it keeps traded quantity within the order
                        ' quantity. With order 100, traded 80 and a fill of 30, the total of 110
                        ' exceeds 100, so the cell is left unchanged.
                        If CDbl(grOrders.Rows(i).Cells(m_Qty).Value) >= (MyFunc.TextToDouble(grOrders.Rows(i).Cells(m_TradedQty).Value) + lTradedQty) Then
                            grOrders.Rows(i).Cells(m_TradedQty).Value += lTradedQty
                        End If

                        ' The status depends only on remaining volume: zero means executed,
                        ' anything else means partly executed.
                        If lRemainingVol = 0 Then
                            grOrders.Rows(i).Cells(m_Status).Value = OrdStatusExec
                        Else
                            grOrders.Rows(i).Cells(m_Status).Value = OrdStatusPartlyExec
                        End If

                        If GeneralSetting.OrdReqColorSetting = True Then

                            ' Pending-type statuses take the PENDINGB or PENDINGS colour by side.
                            ' Other statuses look up their own upper-cased name in RowStatus.
                            If ((grOrders.Rows(i).Cells(m_Status).Value = OrdStatusConfByExch Or grOrders.Rows(i).Cells(m_Status).Value = OrdStatusPartlyExec) Or grOrders.Rows(i).Cells(m_Status).Value = "Modified" Or grOrders.Rows(i).Cells(m_Status).Value = OrdStatusAHPlaced Or grOrders.Rows(i).Cells(m_Status).Value = OrdStatusAHModified Or grOrders.Rows(i).Cells(m_Status).Value = OrdStatusSLTriggred) Then
                                Dim oCellStyle As New DataGridViewCellStyle
                                oCellStyle.ForeColor = Color.White
                                If grOrders.Rows(i).Cells(m_BuySell).Value.ToString.Trim = "B" Then
                                    ' If the PENDING key is absent, the new style is still
                                    ' applied, with white text and no back colour.
                                    Dim index As Integer = Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, "PENDINGB")
                                    If index >= 0 Then
                                        oCellStyle.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(index)
                                    End If
                                Else
                                    Dim index As Integer = Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, "PENDINGS")
                                    If index >= 0 Then
                                        oCellStyle.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(index)
                                    End If
                                End If
                                grOrders.Rows(i).DefaultCellStyle = oCellStyle
                            Else
                                Dim oCellStyle As New DataGridViewCellStyle
                                oCellStyle.ForeColor = Color.White
                                ' Unlike the pending branch, this style is applied only when the
                                ' status name is found in RowStatus.
                                Dim index As Integer = Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, grOrders.Rows(i).Cells(m_Status).Value.ToString.ToUpper)
                                If index >= 0 Then
                                    oCellStyle.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(index)
                                    grOrders.Rows(i).DefaultCellStyle = oCellStyle
                                End If
                            End If
                        End If
                    End If
                    LabelPosition(GridType.OrderGrid)
                End If
                ' The trade is located by both order ID and trade ID, and only the first matching
                ' row is used. With no match, the trade grid gets no new row.
                sCriteria = "ExchangeOrderID='" & lExchOrderID & "' And ExchangeTradeID='" & lExchTradeID & "'"
                Dim rowTrades As DataRow() = GetDataRow(g_DSTradesEquity, sCriteria, "")

                If rowTrades.GetUpperBound(0) >= 0 Then
                    ' Rows.Add returns the index of the appended row, so i now points at the new
                    ' trade row.
                    i = grTrades.Rows.Add()
                    grTrades.Rows(i).Cells(m_Exch).Value = rowTrades(0)(m_Exch)
                    grTrades.Rows(i).Cells(m_ExchType).Value = rowTrades(0)("ExchType")
                    grTrades.Rows(i).Cells(m_ScripCode).Value = CLng(rowTrades(0)("ScripCode"))
                    grTrades.Rows(i).Cells(m_Name).Value = rowTrades(0)("ScripName")
                    grTrades.Rows(i).Cells(m_BuySell).Value = rowTrades(0)(m_BuySell)
                    grTrades.Rows(i).Cells(m_Qty).Value = CLng(rowTrades(0)(m_Qty))
                    ' Rate precision here is keyed on N or M with type U, a different exchange
                    ' pair from the order-grid rate above.
                    If (((Exch = "N" Or Exch = "M")) And ExchType = "U") Then
                        grTrades.Rows(i).Cells(m_Rate).Value = Format(CDbl(rowTrades(0)(m_Rate)), "#0.0000")
                    Else
                        grTrades.Rows(i).Cells(m_Rate).Value = Format(CDbl(rowTrades(0)(m_Rate)), "#0.00")
                    End If
                    grTrades.Rows(i).Cells(m_ExchangeOrderID).Value = rowTrades(0)("ExchangeOrderID")
                    grTrades.Rows(i).Cells(m_ExchTradeID).Value = CLng(rowTrades(0)("ExchangeTradeID"))
                    ' CUInt throws on a negative trade time, and the outer handler then stops all
                    ' later updates, including net position and holdings.
                    grTrades.Rows(i).Cells(m_TradeTime).Value = MyFunc.SecondsFrom1980ToDt(CUInt(rowTrades(0)("ExchangeTradeTime")))
                    ' Only "ON" is mapped to a label. Any other trade type leaves the cell empty.
                    If (rowTrades(0)("TradeType") = "ON") Then
                        grTrades.Rows(i).Cells(m_TradeType).Value = "Online"
                    End If
                    If (rowTrades(0)("MTFFlag") IsNot Nothing AndAlso Not IsDBNull(rowTrades(0)("MTFFlag"))) Then
                        ' IIf evaluates both branches. A "Y" flag shows Paylater; otherwise the
                        ' delvIntra text is shown.
                        grTrades.Rows(i).Cells("Product").Value = IIf(rowTrades(0)("MTFFlag") = "Y", "Paylater", rowTrades(0)("delvIntra"))
                    Else
                        grTrades.Rows(i).Cells("Product").Value = rowTrades(0)("delvIntra")
                    End If
                    ' The series key is exchange, type and scrip code joined: exchange "N", type
                    ' "C" and scrip 1234 give "NC1234".
                    grTrades.Rows(i).Cells(m_Series).Value = GetSeriesType(rowTrades(0)(m_Exch) & rowTrades(0)("ExchType") & rowTrades(0)("ScripCode"))


                End If

                LabelPosition(GridType.TradeGrid)

                Dim netOrderFor As String = ""
                If OrderFor = "D" Then
                    netOrderFor = "Delivery"
                ElseIf OrderFor = "I" Then
                    netOrderFor = "Intraday"
                ElseIf OrderFor = "S" Then
                    netOrderFor = "S"

                ElseIf ExchType = "P" Then 'filter for cash allocation because hardcoded charector "P" inside feed
                    netOrderFor = "Delivery"
                Else
                    netOrderFor = ""
                End If

                ' The last grid row holds totals and is skipped. Rows are matched on exchange type
                ' and product only, so the first row with both is taken whatever its scrip.
                For i = 0 To grNetPos.Rows.Count - 2
                    ScripKeySplit(grNetPos.Rows(i).Cells(m_key).Value, grNetPos.Rows(i).Cells(m_Exchange).Value, sScripName, sExchType, sExch)
                    If sExchType = ExchType Then
                        If grNetPos.Rows(i).Cells("Product").Value = netOrderFor Then
                            Exit For
                        End If
                    End If
                Next

                ' When no row matched, the loop leaves i at Count - 1. A blank row is inserted
                ' there, above the totals row, so i indexes the new row. For example, with 4 data
                ' rows and a total, i = 4 and the total moves to index 5.
                If i = grNetPos.Rows.Count - 1 Then
                    i = grNetPos.Rows.Count - 1
                    grNetPos.Rows.Insert(grNetPos.Rows.Count - 1, 1)
                End If
                If rowTrades.Length > 0 Then
                    ' A DBNull UniqueKey becomes an empty string. With no trade row, sUniqueKey
                    ' stays empty.
                    sUniqueKey = IIf(IsDBNull(rowTrades(0)("UniqueKey")), "", rowTrades(0)("UniqueKey"))
                End If
                ' MCX derivatives are looked up by scrip code and exchange; everything else by the
                ' trade's unique key. The IIf passes type "P" on as "D".
                If Exch = "M" And ExchType = "D" Then
                    getNetPosition(lScripCode, Exch, IIf(ExchType = "P", "D", ExchType), netOrderFor, i)

                Else
                    getNetPosition(IIf(ExchType = "P", "D", ExchType), sUniqueKey, netOrderFor, i)
                End If


                Dim lstScripCode As New List(Of String)
                Dim lstExch As New List(Of String)
                Dim lstExchType As New List(Of String)
                Dim strFilterNSDL As String
                strFilterNSDL = "ClientCode='" & g_ClientCode & "'"

                ' After row i is filled, the grid is cleared and rebuilt from a fresh data set:
                ' netwise for index 0, daywise otherwise. If the source returns Nothing, the
                ' method ends here, so no totals or holdings are updated.
                If cmbNetPosType.SelectedIndex = 0 Then
                    Dim g_DSNetPos As DataSet = NetpositionDataAPInewNetwise()
                    If g_DSNetPos Is Nothing Then Exit Sub
                    grNetPos.Rows.Clear()
                    NetwiseFill(g_DSNetPos)
                Else
                    Dim dspos As DataSet = NetpositionDataDaywise()
                    If dspos Is Nothing Then Exit Sub
                    grNetPos.Rows.Clear()
                    NetDayFill(dspos)


                End If

                ' The traded scrip is asked for under its own exchange and type, not those of the
                ' row the search loop last split.
                RequestForSingleScripDetail(lScripCode, Exch, ExchType)
                AddScripCodeInArr(lScripCode, Exch, ExchType)

                Dim dBuyValueSUm As Double = 0.0, dSellValueSUm As Double = 0.0, dBookedPLSUm As Double = 0.0, dNetMTMSUm As Double = 0.0
                Dim bshldFill As Boolean

                ' Totals cover every row except the last. Cell values are added as they stand, so
                ' a non-numeric cell throws and is logged by the outer handler.
                For i = 0 To grNetPos.Rows.Count - 2
                    dBuyValueSUm += grNetPos.Rows(i).Cells(m_BuyValue).Value
                    dSellValueSUm += grNetPos.Rows(i).Cells(m_SellValue).Value
                    dBookedPLSUm += grNetPos.Rows(i).Cells(m_BookedPL).Value
                    dNetMTMSUm += grNetPos.Rows(i).Cells(m_MtmPL).Value
                Next

                ' With the "#.0000" pattern a zero total shows as ".0000" and 1234.5 as
                ' "1234.5000".
                grNetPos.Rows(grNetPos.Rows.Count - 1).Cells(m_BuyValue).Value = Format(dBuyValueSUm, "#.0000")
                grNetPos.Rows(grNetPos.Rows.Count - 1).Cells(m_SellValue).Value = Format(dSellValueSUm, "#.0000")
                grNetPos.Rows(grNetPos.Rows.Count - 1).Cells(m_BookedPL).Value = Format(dBookedPLSUm, "#.0000")
                grNetPos.Rows(grNetPos.Rows.Count - 1).Cells(m_MtmPL).Value = Format(dNetMTMSUm, "#.0000")
                grNetPos.Rows(grNetPos.Rows.Count - 1).DefaultCellStyle.BackColor = clrDARKRED
                grNetPos.Rows(grNetPos.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.White

                LabelPosition(GridType.NetPositionGrid)

                Dim rowIndex As Integer = 0
                Dim lNSENetQty As Long = 0, lBSENetQty As Long = 0
                Dim lOldBseNetPos As Long = 0, lOldNseNetPos As Long = 0
                Dim lTodayBoughtSold As Long = 0, lOldBoughtSold As Long = 0
                Dim lBoughtPos As Long = 0, lSoldPos As Long = 0, lHoldQty As Long = 0
                Dim lCurBoughQty As Long = 0, lCurSoldQty As Long = 0, lTotalQty As Long = 0

                If g_ClientCode.Trim = sClientCode.Trim Then
                    ' MCX derivative and NSE type X trades are handed to the commodity routine,
                    ' and the holdings logic below never runs for them.
                    If (Exch = "M" And ExchType = "D") OrElse (Exch = "N" And ExchType = "X") Then
                        UpdateTradeConfirmationInCommodity(sClientCode, lScripCode, Exch, ExchType)
                        Exit Sub
                    End If

                    For i = 0 To grHoldings.Rows.Count - 1

                        ' A ScripCode cell holding "a/b" carries the NSE code before the slash and
                        ' the BSE code after it. Single codes are assigned by the Exchange column,
                        ' with MCX-SX counted as BSE.
                        If grHoldings.Rows(i).Cells(m_ScripCode).Value.ToString.Contains("/") Then
                            lNSENetQty = grHoldings.Rows(i).Cells(m_ScripCode).Value.ToString.Split("/")(0)
                            lBSENetQty = grHoldings.Rows(i).Cells(m_ScripCode).Value.ToString.Split("/")(1)
                        ElseIf grHoldings.Rows(i).Cells(m_Exchange).Value = "BSE" Or grHoldings.Rows(i).Cells(m_Exchange).Value = "MCX-SX" Then
                            lBSENetQty = grHoldings.Rows(i).Cells(m_ScripCode).Value
                        ElseIf grHoldings.Rows(i).Cells(m_Exchange).Value = "NSE" Then
                            lNSENetQty = grHoldings.Rows(i).Cells(m_ScripCode).Value
                        End If

                        If lBSENetQty = lScripCode Or lNSENetQty = lScripCode Then
                            Exit For
                        End If
                    Next
                    ' If no holding matched, i equals Rows.Count, the bounds check fails and the
                    ' method ends without touching holdings.
                    rowIndex = i
                    If rowIndex < 0 Or rowIndex >= grHoldings.Rows.Count Then Exit Sub
                    If grHoldings.Rows.Count <= 0 Then Exit Sub
                    Dim lstBookSummary As List(Of TradeBookSummary) = Nothing
                    Dim lstModifySummary As List(Of TradeBookSummary) = Nothing
                    Dim dtFiltered As DataTable = Nothing
                    Dim dtFilteredTrade As DataTable = Nothing
                    Try
                        ' CopyToDataTable throws on an empty sequence, so the Catch turns "no
                        ' confirmed orders for this scrip" into Nothing rather than an error.
                        dtFiltered = g_DSOrderHistory.Tables(0).AsEnumerable().Where(Function(n) (n("Exch") = Exch AndAlso n("ExchType") = ExchType AndAlso n("ScripCode") = lScripCode AndAlso n("Status") = OrdStatusConfByExch)).CopyToDataTable
                    Catch ex As Exception
                        dtFiltered = Nothing

                    End Try


                    If dtFiltered IsNot Nothing Then
                        ' Confirmed orders are grouped by buy or sell side. TotQty counts only
                        ' delivery orders, using TradedQty when RequestType is "C" and order Qty
                        ' otherwise. A delivery buy of Qty 100 plus a type C buy traded 40 gives
                        ' 140.
                        lstBookSummary = (From e In dtFiltered.AsEnumerable
                                          Group By Key = New With {.BuySell = e.Item(m_BuySell)}
                                          Into g = Group
                                          Select New TradeBookSummary() With {
                                              .BuySell = Key.BuySell,
                                              .TotQty = g.Sum(Function(x) CInt(IIf(x("OrderFor") = "D", IIf(x("RequestType") = "C", x("TradedQty"), x(m_Qty)), 0))),
                                              .TradedBuyQty = 0,
                                              .TradedSellQty = 0
                                          }).ToList

                    End If

                    If lstBookSummary Is Nothing Then
                        lstBookSummary = New List(Of TradeBookSummary)
                    End If

                    Try
                        ' Only trades with IsCancel = 0 for this scrip count. As with orders, an
                        ' empty result becomes Nothing through the Catch.
                        dtFilteredTrade = g_DSTradesEquity.Tables(0).AsEnumerable().Where(Function(n) (n("Exch") = Exch AndAlso n("ExchType") = ExchType AndAlso n("ScripCode") = lScripCode AndAlso n("IsCancel") = 0)).CopyToDataTable
                    Catch ex As Exception
                        dtFilteredTrade = Nothing

                    End Try


                    If dtFilteredTrade IsNot Nothing Then
                        ' Trades are summed per side, counting only rows whose DelvIntra is
                        ' "Delivery".
                        lstModifySummary = (From e In dtFilteredTrade.AsEnumerable
                                            Group By Key = New With {.BuySell = e.Item(m_BuySell)}
                                            Into g = Group
                                            Select New TradeBookSummary() With {
                                                .BuySell = Key.BuySell,
                                                .TotQty = g.Sum(Function(x) CInt(IIf(x("DelvIntra") = "Delivery", x(m_Qty), 0)))
                                            }).ToList

                        ' Each order side receives the traded total of the same trade side, and
                        ' both entries are flagged as merged.
                        For Each iAddedItem As TradeBookSummary In lstBookSummary
                            For Each oMod As TradeBookSummary In lstModifySummary
                                If iAddedItem.BuySell = oMod.BuySell Then
                                    If iAddedItem.BuySell = "B" Then
                                        iAddedItem.TradedBuyQty = oMod.TotQty
                                    Else
                                        iAddedItem.TradedSellQty = oMod.TotQty
                                    End If
                                    oMod.MergeFlag = True
                                    iAddedItem.MergeFlag = True
                                End If
                            Next
                        Next

                        Dim lstModifyRemainTrade As List(Of TradeBookSummary) = Nothing
                        Try
                            ' Trade sides without a matching confirmed order are added as new
                            ' entries carrying only the traded quantity, with TotQty left at its
                            ' default.
                            lstModifyRemainTrade = lstModifySummary.Where(Function(x) x.MergeFlag = False).ToList
                        Catch ex As Exception
                            lstModifyRemainTrade = Nothing
                        End Try

                        If lstModifyRemainTrade IsNot Nothing Then
                            For i = 0 To lstModifyRemainTrade.Count - 1
                                Dim oNewTrade As New TradeBookSummary
                                oNewTrade.BuySell = lstModifyRemainTrade(i).BuySell
                                oNewTrade.UniqueKey = lstModifyRemainTrade(i).UniqueKey
                                If oNewTrade.BuySell = "B" Then
                                    oNewTrade.TradedBuyQty = lstModifyRemainTrade(i).TotQty
                                Else
                                    oNewTrade.TradedSellQty = lstModifyRemainTrade(i).TotQty

                                End If
                                lstBookSummary.Add(oNewTrade)
                            Next

                        End If

                    End If

                    ' lBoughtPos and lSoldPos are traded delivery quantities. lCurBoughQty and
                    ' lCurSoldQty are the confirmed delivery order totals for each side.
                    lBoughtPos = Aggregate x In lstBookSummary
                                 Where x.BuySell = "B"
                                 Into Sum(x.TradedBuyQty)
                    lSoldPos = Aggregate x In lstBookSummary
                               Where x.BuySell = "S"
                               Into Sum(x.TradedSellQty)


                    lCurBoughQty = Aggregate x In lstBookSummary
                                   Where x.BuySell = "B"
                                   Into Sum(x.TotQty)
                    lCurSoldQty = Aggregate x In lstBookSummary
                                  Where x.BuySell = "S"
                                  Into Sum(x.TotQty)


                    ' The remainders are order quantity not yet traded. For example, confirmed
                    ' buys of 140 with 100 traded leave lOldBoughtSold at 40.
                    lOldBoughtSold = lCurBoughQty - lBoughtPos
                    lTodayBoughtSold = lCurSoldQty - lSoldPos

                    ' Shown as traded over ordered, for example "100/140".
                    grHoldings.Rows(rowIndex).Cells(m_BoughtQty).Value = lBoughtPos & "/" & lBoughtPos + lOldBoughtSold
                    grHoldings.Rows(rowIndex).Cells(m_SoldQty).Value = lSoldPos & "/" & lSoldPos + lTodayBoughtSold
                    lTotalQty = grHoldings.Rows(rowIndex).Cells(m_TotalQty).Value

                    ' Cash type "C" subtracts the untraded sell remainder only when it is
                    ' positive. Other types choose the formula by whether the holding total is
                    ' positive.
                    If grHoldings.Rows(rowIndex).Cells(m_ExchType).Value = "C" Then
                        If lTodayBoughtSold > 0 Then
                            lHoldQty = lTotalQty + lBoughtPos - lSoldPos - lTodayBoughtSold
                        Else
                            lHoldQty = lTotalQty + lBoughtPos - lSoldPos
                        End If
                    Else
                        If lTotalQty > 0 Then
                            lHoldQty = lTotalQty + lBoughtPos - lSoldPos - lTodayBoughtSold
                        Else
                            lHoldQty = lTotalQty + lBoughtPos - lSoldPos + lOldBoughtSold
                        End If
                    End If

                    grHoldings.Rows(rowIndex).Cells(m_QtyToSell).Value = lHoldQty

                    ' The cell ends as holding total plus traded buys minus traded sells: 200 +
                    ' 100 - 50 = 250. Re-reading it into lHoldQty makes this the value that drives
                    ' the colouring below.
                    grHoldings.Rows(rowIndex).Cells(m_QtyToSell).Value = grHoldings.Rows(rowIndex).Cells(m_TotalQty).Value + lBoughtPos - lSoldPos
                    lHoldQty = grHoldings.Rows(rowIndex).Cells(m_QtyToSell).Value


                    ' A positive balance shades SellIn dark red and a negative one green. Zero
                    ' leaves the previous colour in place.
                    If lHoldQty > 0 Then
                        grHoldings.Rows(rowIndex).Cells(m_SellIn).Style.BackColor = clrDARKRED
                    ElseIf lHoldQty < 0 Then
                        grHoldings.Rows(rowIndex).Cells(m_SellIn).Style.BackColor = Color.Green
                    End If
                    UpdateCurrentValueOfHolding()

                End If
            End If

        Catch ex As Exception
            ' Only the log entry is written and nothing is rethrown, so grid changes made before
            ' the failure stay on screen.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

End Class
