' Builds the holdings rows that the report form shows, one row per incoming DataRow, in two grids.
' For the non-POA holdings grid, a row chooses the NSE or BSE code, looks up the scrip master,
' fills exchange choices and the POA checkbox, and repositions labels in batches. For the
' commodity grid, a row merges order-history totals with delivery trades per buy/sell side to get
' bought, sold and quantity-to-sell figures in lots, and then asks for the beginning-of-day MTM.
' Both methods register each scrip code through AddScripCodeInArr and send any exception to
' ErrorLog instead of raising it.
Imports C1.Win.C1FlexGrid
Imports System.Windows
Imports System.Windows.Forms
Imports ExcelFeed
Imports CefSharp.WinForms
Imports CefSharp
Imports CefSharp.DevTools.CSS
Imports System.Data.SqlClient
Imports System.Math
Imports System.ComponentModel
Imports C1.Win.C1Command
Imports System.Web
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Serialization
Imports System.Text.RegularExpressions
Imports System.Management
Imports Mutual_Fund
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

#Region "Variable Declaration"

#End Region

#Region "Holding POA To Sell"

    ''' <summary>
    ''' Adds one row to grHoldingsNonPOA for a holding record. iTotalRowCount is compared with the
    ''' new row index to decide when labels are repositioned.
    ''' </summary>
    Public Sub UpdateHodingPOADetail(ByVal pDataR As DataRow, ByVal iTotalRowCount As Integer)

        Dim ScripCode As Long
        Dim pExch As Char

        Dim pFilter As String
        Dim sFIlter As String
        Dim iNewRow As Short
        Dim lQty As Long

        Dim lngWireCat As String = ""
        Dim lngLotSize As Long = 0
        Dim lngQtytToSell As Long = 0


        Try
            ' The OrElse makes the ExchType test redundant, so any positive NSECode selects NSE
            ' first. BSE is used only when NSECode is not positive. If neither code is positive,
            ' ScripCode stays 0 and pExch keeps its default Char value.
            If (pDataR("NSECode") > 0 AndAlso pDataR("ExchType") = "U") OrElse pDataR("NSECode") > 0 Then
                ScripCode = pDataR("NSECode")
                pExch = "N"
            ElseIf (pDataR("ExchType") = "U" AndAlso pDataR("BSECode") > 0) OrElse pDataR("BSECode") > 0 Then
                ScripCode = pDataR("BSECode")
                pExch = "B"
            End If


            ' The filter uses the DataTable.Select expression syntax, with values built straight
            ' from the row.
            sFIlter = "ScripCode='" & ScripCode & "' AND Exch='" & Trim(pExch) & "' AND (ExchType='" & pDataR("ExchType") & "')"

            Dim drrWirecat() As DataRow = g_DSScripMaster.Tables(0).Select(sFIlter)
            If drrWirecat.GetUpperBound(0) >= 0 Then
                If drrWirecat(0)("Wirecat") IsNot DBNull.Value Then
                    lngWireCat = Trim(drrWirecat(0)("wirecat"))
                End If
            Else
                If pDataR("ExchType") = "C" AndAlso pDataR("BSECode") > 0 Then
                    ScripCode = pDataR("BSECode")
                    pExch = "B"
                    sFIlter = "ScripCode='" & ScripCode & "' AND Exch='B' AND ExchType='C'"
                    drrWirecat = g_DSScripMaster.Tables(0).Select(sFIlter)
                    If drrWirecat.GetUpperBound(0) >= 0 AndAlso drrWirecat(0)("Wirecat") IsNot DBNull.Value Then
                        lngWireCat = Trim(drrWirecat(0)("wirecat"))
                    End If
                End If
            End If


            iNewRow = grHoldingsNonPOA.Rows.Add()

            If pDataR("ExchType") = "C" Then
                If pDataR("NSECode") > 0 And pDataR("BSECode") > 0 Then
                    ' A cash scrip listed on both exchanges shows its codes as "NSE/BSE", for
                    ' example "2885/500325". The exchange combo then offers both exchanges and
                    ' defaults to NSE.
                    grHoldingsNonPOA.Rows(iNewRow).Cells(m_ScripCode).Value = pDataR("NSECode") & "/" & pDataR("BSECode")
                    With CType(grHoldingsNonPOA.Rows(iNewRow).Cells(m_Exchange), DataGridViewComboBoxCell)
                        .Items.Add("NSE")
                        .Items.Add("BSE")
                        .Value = "NSE"
                    End With
                    ' Both codes are registered, each under its own exchange letter, so either
                    ' exchange's code can be found for this row.
                    AddScripCodeInArr(pDataR("BSECode"), "B", pDataR("ExchType").ToString)
                    AddScripCodeInArr(pDataR("NSECode"), "N", pDataR("ExchType").ToString)

                ElseIf pDataR("NSECode") > 0 Then
                    grHoldingsNonPOA.Rows(iNewRow).Cells(m_ScripCode).Value = pDataR("NSECode")
                    With CType(grHoldingsNonPOA.Rows(iNewRow).Cells(m_Exchange), DataGridViewComboBoxCell)
                        .Items.Add("NSE")
                        .Value = "NSE"
                    End With
                    ' Here pExch is "N", because a positive NSECode always selects NSE above.
                    AddScripCodeInArr(pDataR("NSECode"), pExch, pDataR("ExchType").ToString)

                ElseIf pDataR("BSECode") > 0 Then
                    grHoldingsNonPOA.Rows(iNewRow).Cells(m_ScripCode).Value = pDataR("BSECode")
                    With CType(grHoldingsNonPOA.Rows(iNewRow).Cells(m_Exchange), DataGridViewComboBoxCell)
                        .Items.Add("BSE")
                        .Value = "BSE"
                    End With
                    ' pExch is "B" on this path, because NSECode was not positive.
                    AddScripCodeInArr(pDataR("BSECode"), pExch, pDataR("ExchType").ToString)

                End If
            End If
            grHoldingsNonPOA.Rows(iNewRow).Cells(m_ExchType).Value = pDataR("ExchType").ToString
            grHoldingsNonPOA.Rows(iNewRow).Cells(m_Name).Value = pDataR("ScripName")

            grHoldingsNonPOA.Rows(iNewRow).Cells(m_POAStatus).Value = pDataR("POAflag")
            ' A holding that already has POA is ticked and locked, so the user cannot change its
            ' POA choice.
            If pDataR("POAflag").ToString.ToUpper = "Y" Then
                grHoldingsNonPOA.Rows(iNewRow).Cells(m_POA).Value = True
                grHoldingsNonPOA.Rows(iNewRow).Cells(m_POA).ReadOnly = True
            End If

            If lngQtytToSell > 0 Then
                grHoldingsNonPOA.Rows(iNewRow).Cells(m_SellIn).Style.BackColor = clrDARKRED
            ElseIf lngQtytToSell <= 0 Then
                grHoldingsNonPOA.Rows(iNewRow).Cells(m_SellIn).Style.BackColor = Color.Green
            End If

            ' Labels are repositioned every 12 rows and again when the new row index equals
            ' iTotalRowCount. For example, rows 0, 12 and 24 trigger it, and so does the last row.
            If iNewRow Mod 12 = 0 Then
                LabelPosition(GridType.HoldingsNonPOA)
            ElseIf iNewRow = iTotalRowCount Then
                LabelPosition(GridType.HoldingsNonPOA)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

#Region "Holding For Commodity"
    ''' <summary>
    ''' Adds one commodity holding row to grHoldingsComm. Its quantities are counted in lots, and
    ''' the traded figures come from g_DSOrderHistory and g_DSTradesEquity for the same Exch, code,
    ''' ExchType and scrip name.
    ''' </summary>
    Public Sub UpdateHodingDetailForCommodity(ByVal P_DataRow As DataRow)
        Dim lngLotSize As Long = 0
        Dim lngQtyToSell As Long = 0
        Dim IntRownum As Short
        Dim lngBuyQty, lngSaleQty, lngTotalQty, lngTradedSellQty, lngTradedBuyQty, lngTradedQty As Long
        Dim lngPrevQty As Long = 0
        Dim dblBODMTOM As Double = 0
        Try

            IntRownum = grHoldingsComm.Rows.Add()

            grHoldingsComm.Rows(IntRownum).Cells(m_ScripCode).Value = P_DataRow("bsecode")
            grHoldingsComm.Rows(IntRownum).Cells(m_Exch).Value = P_DataRow(m_Exch)
            grHoldingsComm.Rows(IntRownum).Cells(m_ExchType).Value = P_DataRow("EXCHTYPE")
            AddScripCodeInArr(P_DataRow("bsecode"), P_DataRow(m_Exch), P_DataRow("EXCHTYPE"))
            grHoldingsComm.Rows(IntRownum).Cells(m_Name).Value = P_DataRow("scripname")
            ' Rates and MTM start at zero. The later MTM call reads these cells.
            grHoldingsComm.Rows(IntRownum).Cells(m_CurrRate).Value = 0
            grHoldingsComm.Rows(IntRownum).Cells(m_PrevRate).Value = 0
            grHoldingsComm.Rows(IntRownum).Cells(m_MtmPL4Hold).Value = 0

            ''''''''' Traded Qty '''''''''''''''''
            Dim dTradeQty As DataTable
            Dim lOrderHistory, lOrderHistoryComm As List(Of TradeBookSummary)


            lOrderHistoryComm = Nothing
            lOrderHistory = Nothing

            Try
                ' CopyToDataTable throws when no rows match, so the Catch turns "no orders" into
                ' Nothing.
                dTradeQty = g_DSOrderHistory.Tables(0) _
                    .AsEnumerable() _
                    .Where(Function(n) n("Exch") = P_DataRow("Exch") _
                      And n("BSECode") = P_DataRow("bsecode") _
                              And n("ExchType") = P_DataRow("EXCHTYPE") _
                              And n("ScripName") = P_DataRow("scripname")).CopyToDataTable
            Catch ex As Exception
                dTradeQty = Nothing
            End Try


            If Not dTradeQty Is Nothing Then
                ' Groups orders by buy/sell. Only rows with OrderFor "D" count: RequestType "C"
                ' rows add their TradedQty and other rows add their order quantity.
                lOrderHistory = dTradeQty _
                                   .AsEnumerable() _
                                   .GroupBy(Function(n) New With {Key .BuySell = n(m_BuySell)}, _
                                            Function(n) n, _
                                            Function(Key, e) New With {.Key = Key, .g = e}) _
                                    .Select(Function(e) New TradeBookSummary With {.BuySell = e.Key.BuySell, _
                                                                                   .TotQty = e.g.Sum(Function(x) CInt(IIf(x("OrderFor") = "D", IIf(x("RequestType") = "C", x("TradedQty"), x(m_Qty)), 0))), _
                                                                                   .TradedBuyQty = 0, .TradedSellQty = 0}).ToList ' Based On Group
            End If
            If lOrderHistory Is Nothing Then
                lOrderHistory = New List(Of TradeBookSummary)
            End If

            Dim dTradeQtyComm As DataTable
            Try
                ' The same match against the trades table. No matching trades gives Nothing and
                ' skips the merge.
                dTradeQtyComm = g_DSTradesEquity.Tables(0) _
                    .AsEnumerable() _
                    .Where(Function(n) n("Exch") = P_DataRow("Exch") _
                      And n("BSECode") = P_DataRow("bsecode") _
                              And n("ExchType") = P_DataRow("EXCHTYPE") _
                              And n("ScripName") = P_DataRow("scripname")).CopyToDataTable
            Catch ex As Exception
                dTradeQtyComm = Nothing
            End Try
            If Not dTradeQtyComm Is Nothing Then
                ' Trade totals count only rows whose DelvIntra is "Delivery".
                lOrderHistoryComm = dTradeQtyComm _
                                   .AsEnumerable() _
                                   .GroupBy(Function(n) New With {Key .BuySell = n(m_BuySell)}, _
                                            Function(n) n, _
                                            Function(Key, e) New With {.Key = Key, .g = e}) _
                                    .Select(Function(e) New TradeBookSummary With {.BuySell = e.Key.BuySell, _
                                                                                   .TotQty = e.g.Sum(Function(x) CInt(IIf(x("DelvIntra") = "Delivery", x(m_Qty), 0)))}).ToList ' Based On Group
                ' For each order side with a matching trade side, the trade total becomes
                ' TradedBuyQty or TradedSellQty. MergeFlag marks both entries as paired.
                For Each dr In lOrderHistory
                    For Each Dr1 In lOrderHistoryComm
                        If dr.BuySell = Dr1.BuySell Then
                            If dr.BuySell = "B" Then
                                dr.TradedBuyQty = Dr1.TotQty
                            Else
                                dr.TradedSellQty = Dr1.TotQty
                            End If
                            Dr1.MergeFlag = True
                            dr.MergeFlag = True
                        End If
                    Next
                Next

                Dim lstTmp As List(Of TradeBookSummary) = Nothing
                Try
                    ' Trade sides with no order side on record are kept as separate entries. Their
                    ' TotQty stays 0 and only the traded field is set.
                    lstTmp = lOrderHistoryComm.Where(Function(x) x.MergeFlag = False).ToList
                Catch ex As Exception
                    lstTmp = Nothing
                End Try

                If Not lstTmp Is Nothing Then
                    For intOH As Integer = 0 To lstTmp.Count - 1
                        Dim trdData As New TradeBookSummary
                        trdData.BuySell = lstTmp(intOH).BuySell
                        trdData.UniqueKey = lstTmp(intOH).UniqueKey
                        If trdData.BuySell = "B" Then
                            trdData.TradedBuyQty = lstTmp(intOH).TotQty
                        Else
                            trdData.TradedSellQty = lstTmp(intOH).TotQty
                        End If
                        lOrderHistory.Add(trdData)
                    Next
                End If

            End If

            ' lngBuyQty and lngSaleQty are delivery trades done. lngTradedQty and lngTotalQty are
            ' the buy and sell order totals.
            lngBuyQty = lOrderHistory.Where(Function(x) x.BuySell = "B").Sum(Function(x) x.TradedBuyQty)
            lngSaleQty = lOrderHistory.Where(Function(x) x.BuySell = "S").Sum(Function(x) x.TradedSellQty)

            lngTradedQty = lOrderHistory.Where(Function(x) x.BuySell = "B").Sum(Function(x) x.TotQty)
            lngTotalQty = lOrderHistory.Where(Function(x) x.BuySell = "S").Sum(Function(x) x.TotQty)

            ' Despite the names, lngTradedSellQty is buy orders minus buy trades, and
            ' lngTradedBuyQty is sell orders minus sell trades: the quantity still pending on each
            ' side.
            lngTradedSellQty = lngTradedQty - lngBuyQty
            lngTradedBuyQty = lngTotalQty - lngSaleQty

            ' Shows traded/ordered. For example, 3 bought of 5 ordered gives 3 + (5 - 3), so the
            ' cell reads "3/5".
            grHoldingsComm.Rows(IntRownum).Cells(m_BoughtQty).Value = lngBuyQty & "/" & (lngBuyQty + lngTradedSellQty)
            grHoldingsComm.Rows(IntRownum).Cells(m_SoldQty).Value = lngSaleQty & "/" & (lngSaleQty + lngTradedBuyQty)

            lngLotSize = GetLotSize(CLng(P_DataRow("bsecode")), CStr(P_DataRow(m_Exch)), CStr(P_DataRow("ExchType")))
            If lngLotSize <> 0 Then
                ' The held quantity is turned into lots. Assigning the Double quotient to a Long
                ' rounds it, so 300 / 100 gives 3. A lot size of 0 leaves the value at 0.
                lngPrevQty = P_DataRow(m_Qty) / lngLotSize
            End If

            ' A long position subtracts the pending sell quantity, while a flat or short position
            ' adds the pending buy quantity. For example, 4 lots held, 1 bought, 2 sold and 1 sell
            ' pending gives 4 + 1 - 2 - 1 = 2.
            If lngPrevQty > 0 Then
                lngQtyToSell = lngPrevQty + lngBuyQty - lngSaleQty - lngTradedBuyQty
            Else
                lngQtyToSell = lngPrevQty + lngBuyQty - lngSaleQty + lngTradedSellQty
            End If
            grHoldingsComm.Rows(IntRownum).Cells(m_TotalQty).Value = lngPrevQty
            grHoldingsComm.Rows(IntRownum).Cells(m_QtyToSell).Value = lngQtyToSell
            grHoldingsComm.Rows(IntRownum).Cells(m_value).Value = 0

            ' A positive quantity-to-sell marks the square-off cell dark red and a negative one
            ' marks it green. Zero leaves the colour unchanged.
            If lngQtyToSell > 0 Then

                grHoldingsComm.Rows(IntRownum).Cells(m_SquareOff).Style.BackColor = clrDARKRED
            ElseIf lngQtyToSell < 0 Then
                grHoldingsComm.Rows(IntRownum).Cells(m_SquareOff).Style.BackColor = Color.Green

            End If

            ' The inputs are read back from the row's cells, so the rate arguments are the zeros
            ' set above.
            dblBODMTOM = getBODMtoMForComm(grHoldingsComm.Rows(IntRownum).Cells(m_TotalQty).Value, grHoldingsComm.Rows(IntRownum).Cells(m_PrevRate).Value, grHoldingsComm.Rows(IntRownum).Cells(m_CurrRate).Value, grHoldingsComm.Rows(IntRownum).Cells(m_Exch).Value, grHoldingsComm.Rows(IntRownum).Cells(m_ExchType).Value, grHoldingsComm.Rows(IntRownum).Cells(m_ScripCode).Value)
            grHoldingsComm.Rows(IntRownum).Cells(m_MtmPL4Hold).Value = dblBODMTOM

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

End Class
