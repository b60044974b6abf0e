' Adds rows to the holdings grids for scrips the current client traded today that have no row yet.
' IntradayScripNotInHolding collects distinct scrip and unique-key pairs from delivery, non-MTF
' equity trades and looks for each scrip in grHoldings. Each scrip it does not find gets a
' light-blue row with its code, exchange choice, name and type. The row also gets bought and sold
' quantities built by merging order history with executed trades, plus a quantity to sell.
' IntradayScripNotInHoldingPOA does a lighter version for grHoldingsNonPOA. Both read g_ClientCode
' and g_DSTradesEquity, register each added scrip through AddScripCodeInArr, and finish with
' LabelPosition.
Imports C1.Win.C1FlexGrid
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form
    ''' <summary>
    '''  This function will add the non holding grid with intraday purchase scrips
    ''' </summary>
    ''' <remarks></remarks>
    Sub IntradayScripNotInHolding()
        Try
            Dim m_ScripsNotInHolding, i, j As Integer
            Dim m_Filter As String
            Dim m_dttradesEquity() As DataRow
            Dim m_EquityDataRow() As DataRow
            Dim m_ColNames As New ArrayList
            Dim sKey As String
            m_ColNames = New ArrayList
            Dim m_rowIndex As Integer
            ' These per-scrip accumulators are zeroed again at the end of each outer pass.
            ' m_holdingQTy and m_qtytosell are not zeroed there, but they are reassigned before
            ' each use.
            Dim m_QtysSold As Long = 0
            Dim m_QtysBought As Long = 0
            Dim m_remainBuyQty As Long = 0
            Dim m_remainSellQty As Long = 0
            Dim m_qtytosell As Long = 0
            Dim m_holdingQTy As Long = 0
            Dim m_TotQtysBought As Long = 0
            ' Only delivery trades that are not MTF, on exchanges N or B with exchange types C, D
            ' or U, are considered. The client code is concatenated straight into the filter text.
            m_Filter = "ClientCode='" & g_ClientCode & "' and Exchtype in ('C','D','U') AND Exch in ('N','B') AND DelvIntra='Delivery' AND MTFFlag<>'Y'"
            m_dttradesEquity = GetDataRow(g_DSTradesEquity, m_Filter, "")
            ' Builds a distinct list of "ScripCode|UniqueKey" strings. The same scrip traded under
            ' two unique keys gives two entries, such as "500325|K1" and "500325|K2", and each
            ' entry is checked against the grid separately.
            For m_ScripsNotInHolding = 0 To m_dttradesEquity.GetUpperBound(0)
                If m_ColNames.IndexOf(CStr(m_dttradesEquity(m_ScripsNotInHolding)("ScripCode") & "|" & m_dttradesEquity(m_ScripsNotInHolding)("UniqueKey"))) < 0 Then m_ColNames.Add(CStr(m_dttradesEquity(m_ScripsNotInHolding)("ScripCode") & "|" & m_dttradesEquity(m_ScripsNotInHolding)("UniqueKey")))
            Next
            ' If no trades qualify, the method returns before LabelPosition is called.
            If m_ColNames.Count <= 0 Then Exit Sub
            For i = 0 To m_ColNames.Count - 1
                ' Linear search through the grid. If nothing matches, the loop runs to completion
                ' and j ends at Rows.Count, which is what the test after the loop checks.
                For j = 0 To grHoldings.Rows.Count - 1
                    Dim l_NSECode As Long = 0
                    Dim l_BSECode As Long = 0
                    Dim m_currentrecordcode As Long = 0
                    ' A combined cell such as "2885/500325" gives NSE 2885 and BSE 500325. A
                    ' single code is treated as the BSE code and leaves the NSE code at 0.
                    If grHoldings.Rows(j).Cells(m_ScripCode).Value.ToString.Contains("/") Then
                        l_NSECode = CLng(grHoldings.Rows(j).Cells(m_ScripCode).Value.ToString.Split("/")(0))
                        l_BSECode = CLng(grHoldings.Rows(j).Cells(m_ScripCode).Value.ToString.Split("/")(1))
                    Else
                        l_BSECode = CLng(grHoldings.Rows(j).Cells(m_ScripCode).Value)
                    End If
                    m_currentrecordcode = CLng(CStr(m_ColNames(i)).Split("|")(0))
                    If l_BSECode = m_currentrecordcode Or l_NSECode = m_currentrecordcode Then Exit For
                Next j
                ' The unique-key half of the pair drives the second lookup, so the new row
                ' describes the trades for that key.
                Dim m_UniqueKey As String = CStr(m_ColNames.Item(i)).Split("|")(1)
                If j > grHoldings.Rows.Count - 1 Then
                    ' A new row starts with total quantity 0. Its light-blue back colour sets it
                    ' apart from rows that came from actual holdings.
                    m_rowIndex = Me.grHoldings.Rows.Add
                    Me.grHoldings.Rows(m_rowIndex).Cells(m_TotalQty).Value = 0
                    Me.grHoldings.Rows(m_rowIndex).DefaultCellStyle.BackColor = Color.LightBlue
                    ' This filter matches on UniqueKey and the delivery and MTF conditions, with
                    ' no Exch or Exchtype restriction, so it can return rows from both exchanges.
                    m_Filter = "ClientCode='" & g_ClientCode & "'"
                    m_Filter = m_Filter & " AND UniqueKey = '" & m_UniqueKey & "'"
                    m_Filter = m_Filter & " AND DelvIntra='Delivery' AND MTFFlag<>'Y'"
                    m_EquityDataRow = GetDataRow(g_DSTradesEquity, m_Filter, "")
                    ' Distinct "Exch|ScripCode" strings, for example {"B|500325", "N|2885"}.
                    Dim l_ScripCode = (From names In m_EquityDataRow.AsEnumerable Select names.Field(Of String)(m_Exch) & "|" & names.Field(Of String)("ScripCode") Distinct).ToList
                    Dim m_CurrScripCode As String = ""
                    Dim m_CurrExch As String = ""
                    If l_ScripCode.Count <> 0 Then
                        ' With two entries the cell always reads NSE code then BSE code. For
                        ' {"B|500325", "N|2885"}, item 1 is N, so the cell becomes "2885/500325".
                        ' Only the first two entries are used.
                        If l_ScripCode.Count > 1 Then
                            If l_ScripCode.Item(1).Split("|")(0) = "N" Then
                                Me.grHoldings.Rows(m_rowIndex).Cells(m_ScripCode).Value = (l_ScripCode.Item(1).Split("|")(1) & "/" & l_ScripCode.Item(0).Split("|")(1))
                            Else
                                Me.grHoldings.Rows(m_rowIndex).Cells(m_ScripCode).Value = (l_ScripCode.Item(0).Split("|")(1) & "/" & l_ScripCode.Item(1).Split("|")(1))
                            End If
                            ' With both exchanges present, later lookups use the NSE code and
                            ' exchange N.
                            m_CurrScripCode = If(l_ScripCode.Item(1).Split("|")(0) = "N", l_ScripCode.Item(1), l_ScripCode.Item(0)).Split("|")(1)
                            m_CurrExch = "N"
                        Else
                            Me.grHoldings.Rows(m_rowIndex).Cells(m_ScripCode).Value = l_ScripCode.Item(0).Split("|")(1)
                            m_CurrScripCode = l_ScripCode.Item(0).Split("|")(1)
                            m_CurrExch = l_ScripCode.Item(0).Split("|")(0)
                        End If
                    End If
                    ' A combined code offers both exchanges in the combo and defaults to NSE. A
                    ' single code offers only the exchange of the first matching trade row. If the
                    ' filter returned no rows, indexing row 0 throws, and the outer handler logs
                    ' the error and stops processing the remaining scrips.
                    If Me.grHoldings.Rows(m_rowIndex).Cells(m_ScripCode).Value.ToString.Contains("/") Then
                        'Edited in order to set custom exchange index on daily square off
                        Dim g_Exchange As DataGridViewComboBoxCell = CType(grHoldings.Rows(m_rowIndex).Cells(m_Exchange), DataGridViewComboBoxCell)
                        g_Exchange.Items.Clear()
                        g_Exchange.Items.Add("NSE")
                        g_Exchange.Items.Add("BSE")
                        g_Exchange.Value = "NSE"
                    Else
                        If m_EquityDataRow(0)(m_Exch) = "N" Then
                            Dim g_Exchange As DataGridViewComboBoxCell = CType(grHoldings.Rows(m_rowIndex).Cells(m_Exchange), DataGridViewComboBoxCell)
                            g_Exchange.Items.Clear()
                            g_Exchange.Items.Add("NSE")
                            g_Exchange.Value = "NSE"
                        ElseIf m_EquityDataRow(0)(m_Exch) = "B" Then
                            Dim g_Exchange As DataGridViewComboBoxCell = CType(grHoldings.Rows(m_rowIndex).Cells(m_Exchange), DataGridViewComboBoxCell)
                            g_Exchange.Items.Clear()
                            g_Exchange.Items.Add("BSE")
                            g_Exchange.Value = "BSE"
                        End If
                    End If
                    ' The key is exchange, then exchange type, then code, for example "NC2885".
                    ' The name is filled only when that key exists in g_ScripInHash.
                    sKey = m_CurrExch & m_EquityDataRow(0)("ExchType") & m_CurrScripCode
                    If g_ScripInHash.ContainsKey(sKey) Then
                        objScripsInHash = CType(g_ScripInHash(sKey), ScripMasterForHashTbl)
                        Me.grHoldings.Rows(m_rowIndex).Cells(m_Name).Value = objScripsInHash.Name
                    End If
                    Me.grHoldings.Rows(m_rowIndex).Cells(m_ExchType).Value = m_EquityDataRow(0)("ExchType")
                    ' The code, exchange and exchange type are passed as Long and Char, so
                    ' m_CurrScripCode must be numeric and the exchange values non-empty.
                    Call AddScripCodeInArr(CLng(m_CurrScripCode), CChar(m_CurrExch), CChar(m_EquityDataRow(0)("ExchType")))
                    Dim dtTradeBook As List(Of TradeBookSummary) = Nothing
                    Dim dtTradeBook1 As List(Of TradeBookSummary) = Nothing
                    Dim dttradeBk As DataTable
                    ' Order history for the same scrip, exchange and type, excluding exchange type
                    ' D. CopyToDataTable throws when nothing matches, and that case is turned into
                    ' Nothing.
                    Try
                        dttradeBk = g_DSOrderHistory.Tables(0).AsEnumerable.Where(Function(n) n("ScripCode") = m_CurrScripCode _
                                                                              And n(m_Exch) = m_CurrExch _
                                                                              And n("ExchType") = m_EquityDataRow(0)("ExchType") _
                                                                              And n("ExchType") <> "D").CopyToDataTable
                    Catch ex As Exception
                        dttradeBk = Nothing
                    End Try
                    If Not dttradeBk Is Nothing Then
                        ' Groups the orders by buy/sell side, giving at most one summary per side.
                        Dim grp1 = From n In dttradeBk.AsEnumerable Group n By [Key] = New With {Key .BuySell = n(m_BuySell)} Into g = Group
                        dtTradeBook = (From s In grp1 Select New TradeBookSummary(s)).ToList
                    End If
                    Try
                        ' The executed trades for the same scrip. This query has no exclusion of
                        ' exchange type D.
                        dttradeBk = g_DSTradesEquity.Tables(0).AsEnumerable.Where(Function(n) n("ScripCode") = m_CurrScripCode _
                                                                              And n(m_Exch) = m_CurrExch _
                                                                              And n("ExchType") = m_EquityDataRow(0)("ExchType")).CopyToDataTable
                    Catch ex As Exception
                        dttradeBk = Nothing
                    End Try
                    If Not dttradeBk Is Nothing Then
                        Dim grp2 = From n In dttradeBk.AsEnumerable Group n By [Key] = New With {Key .BuySell = n(m_BuySell)} Into g = Group
                        dtTradeBook1 = (From s In grp2 Select New TradeBookSummary(s)).ToList
                        ' For each side found in both orders and trades, the trade total is copied
                        ' into the order summary as its traded buy or sell quantity, and both
                        ' summaries are flagged as merged.
                        If Not dtTradeBook Is Nothing Then
                            For Each r1 As TradeBookSummary In dtTradeBook
                                For Each r2 As TradeBookSummary In dtTradeBook1
                                    If r1.BuySell = r2.BuySell Then
                                        If r1.BuySell = "B" Then
                                            r1.TradedBuyQty = r2.TotQty
                                        Else
                                            r1.TradedSellQty = r2.TotQty
                                        End If
                                        r2.MergeFlag = True
                                        r1.MergeFlag = True
                                    End If
                                Next
                            Next
                        End If
                        Dim lstTradeBook As List(Of TradeBookSummary) = Nothing
                        Try
                            ' Trade sides with no matching order side are picked out so they can
                            ' be appended as new summaries that carry only a traded quantity.
                            lstTradeBook = (From s In dtTradeBook1 Where s.MergeFlag = False).ToList
                        Catch ex As Exception
                            lstTradeBook = Nothing
                        End Try
                        If Not lstTradeBook Is Nothing Then
                            For l = 0 To lstTradeBook.Count - 1
                                Dim tradeSummary As New TradeBookSummary
                                tradeSummary.BuySell = lstTradeBook.Item(l).BuySell
                                tradeSummary.UniqueKey = lstTradeBook.Item(l).UniqueKey
                                If tradeSummary.BuySell = "B" Then
                                    tradeSummary.TradedBuyQty = lstTradeBook.Item(l).TotQty
                                Else
                                    tradeSummary.TradedSellQty = lstTradeBook.Item(l).TotQty
                                End If
                                ' Unmatched trades are appended only when order history existed.
                                ' With no orders, the trades are dropped and every quantity below
                                ' comes out as zero.
                                If Not dtTradeBook Is Nothing Then
                                    dtTradeBook.Add(tradeSummary)
                                End If
                            Next
                        End If

                    End If
                    If dtTradeBook Is Nothing Then dtTradeBook = New List(Of TradeBookSummary)
                    ' Traded quantities come from the merged trade totals, and the totals come
                    ' from the order summaries. The remaining quantity is total minus traded:
                    ' orders for 100 with 60 traded leave 40 pending.
                    m_QtysBought = (From s In (dtTradeBook) Where s.BuySell = "B").Sum(Function(x) x.TradedBuyQty)
                    m_QtysSold = (From s In (dtTradeBook) Where s.BuySell = "S").Sum(Function(x) x.TradedSellQty)
                    m_TotQtysBought = (From s In (dtTradeBook) Where s.BuySell = "B").Sum(Function(x) x.TotQty)
                    Dim m_TotQtysSold As Long = (From s In (dtTradeBook) Where s.BuySell = "S").Sum(Function(x) x.TotQty)
                    m_remainBuyQty = m_TotQtysBought - m_QtysBought
                    m_remainSellQty = m_TotQtysSold - m_QtysSold
                    ' The cells show traded over total, for example "60/100", because traded plus
                    ' remaining equals the order total.
                    Me.grHoldings.Rows(m_rowIndex).Cells(m_BoughtQty).Value = m_QtysBought & "/" & m_QtysBought + m_remainBuyQty
                    Me.grHoldings.Rows(m_rowIndex).Cells(m_SoldQty).Value = m_QtysSold & "/" & m_QtysSold + m_remainSellQty
                    ' This reads the 0 set when the row was created.
                    m_holdingQTy = CLng(grHoldings.Rows(m_rowIndex).Cells(m_TotalQty).Value)

                    ' For type C with bought 60, sold 20 and 10 sells pending: 0 + 60 - 20 - 10 =
                    ' 30. For other types, holding is 0 here, so the last formula applies: bought
                    ' 60, sold 20 and 40 buys pending give 0 + 60 - 20 + 40 = 80.
                    If grHoldings.Rows(m_rowIndex).Cells(m_ExchType).Value = "C" Then
                        If m_remainSellQty > 0 Then
                            m_qtytosell = m_holdingQTy + m_QtysBought - m_QtysSold - m_remainSellQty
                        Else
                            m_qtytosell = m_holdingQTy + m_QtysBought - m_QtysSold
                        End If
                    Else
                        If m_holdingQTy > 0 Then
                            m_qtytosell = m_holdingQTy + m_QtysBought - m_QtysSold - m_remainSellQty
                        Else
                            m_qtytosell = m_holdingQTy + m_QtysBought - m_QtysSold + m_remainBuyQty
                        End If
                    End If

                    Me.grHoldings.Rows(m_rowIndex).Cells(frmReport.m_QtyToSell).Value = m_qtytosell
                    ' A positive quantity to sell marks the sell cell dark red, and a negative one
                    ' marks it green. At zero the colour is left unchanged.
                    If grHoldings.Rows(m_rowIndex).Cells(frmReport.m_QtyToSell).Value > 0 Then
                        Me.grHoldings.Rows(m_rowIndex).Cells(m_SellIn).Style.BackColor = clrDARKRED
                    ElseIf grHoldings.Rows(m_rowIndex).Cells(frmReport.m_QtyToSell).Value < 0 Then
                        Me.grHoldings.Rows(m_rowIndex).Cells(m_SellIn).Style.BackColor = Color.Green
                    End If
                    ' The value and rate cells start at 0.
                    Me.grHoldings.Rows(m_rowIndex).Cells(m_value).Value = 0
                    Me.grHoldings.Rows(m_rowIndex).Cells(m_BseRate).Value = 0
                    Me.grHoldings.Rows(m_rowIndex).Cells(m_NseRate).Value = 0
                End If
                m_QtysBought = 0
                m_QtysSold = 0
                m_remainSellQty = 0
                m_remainBuyQty = 0
                m_TotQtysBought = 0
            Next
            ' Called once after all rows are added, so the labels reflect the final grid.
            Call LabelPosition(GridType.HoldingGrid)
        Catch ex As Exception
            ' Any exception ends the whole pass, and rows already added stay in the grid.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Works like IntradayScripNotInHolding but for grHoldingsNonPOA. Scrips are keyed by ScripCode
    ''' alone, trades of every delivery type and MTF flag with exchange type C or D are included,
    ''' and no quantity columns are computed.
    ''' </summary>
    Sub IntradayScripNotInHoldingPOA()
        Try
            Dim m_ScripsNotInHolding, j As Integer
            Dim m_Filter As String
            Dim m_dttradesEquity() As DataRow
            Dim m_ColNames As New ArrayList
            Dim m_rowIndex As Integer
            m_Filter = "ClientCode='" & g_ClientCode & "' and Exchtype in ('C','D') AND Exch in ('N','B')"
            m_dttradesEquity = GetDataRow(g_DSTradesEquity, m_Filter, "")
            For m_ScripsNotInHolding = 0 To m_dttradesEquity.GetUpperBound(0)
                ' Distinct scrip codes kept as strings, so a scrip traded on both NSE and BSE
                ' under different codes appears twice.
                If m_ColNames.IndexOf(CStr(m_dttradesEquity(m_ScripsNotInHolding)("ScripCode"))) < 0 Then m_ColNames.Add(CStr(m_dttradesEquity(m_ScripsNotInHolding)("ScripCode")))
            Next
            If m_ColNames.Count <= 0 Then Exit Sub
            For i As Integer = 0 To m_ColNames.Count - 1
                Dim m_EquityDataRow() As DataRow
                For j = 0 To grHoldingsNonPOA.Rows.Count - 1
                    Dim l_NSECode As Long = 0
                    Dim l_BSECode As Long = 0

                    ' Same NSE/BSE split of the grid cell as in the first method. A single code is
                    ' compared as the BSE code.
                    If grHoldingsNonPOA.Rows(j).Cells(m_ScripCode).Value.ToString.Contains("/") Then
                        l_NSECode = CLng(grHoldingsNonPOA.Rows(j).Cells(m_ScripCode).Value.ToString.Split("/")(0))
                        l_BSECode = CLng(grHoldingsNonPOA.Rows(j).Cells(m_ScripCode).Value.ToString.Split("/")(1))
                    Else
                        l_BSECode = CLng(grHoldingsNonPOA.Rows(j).Cells(m_ScripCode).Value)
                    End If
                    If l_BSECode = m_ColNames(i) Or l_NSECode = m_ColNames(i) Then Exit For
                Next
                If j > grHoldingsNonPOA.Rows.Count - 1 Then
                    m_rowIndex = Me.grHoldingsNonPOA.Rows.Add
                    Me.grHoldingsNonPOA.Rows(m_rowIndex).Cells(m_TotalQty).Value = 0
                    Me.grHoldingsNonPOA.Rows(m_rowIndex).DefaultCellStyle.BackColor = Color.LightBlue
                    m_Filter = "ClientCode='" & g_ClientCode & "'"
                    ' Filters by client and scrip code only. The first matching row supplies the
                    ' exchange, name and exchange type.
                    m_Filter = m_Filter & " AND ScripCode='" & m_ColNames(i) & "'"
                    m_EquityDataRow = GetDataRow(g_DSTradesEquity, m_Filter, "")
                    ' The code is stored as a single Long, never in the combined "/" form.
                    Me.grHoldingsNonPOA.Rows(m_rowIndex).Cells(m_ScripCode).Value = CLng(m_ColNames.Item(i))
                    Dim g_Exchange As DataGridViewComboBoxCell = CType(grHoldingsNonPOA.Rows(m_rowIndex).Cells(m_Exchange), DataGridViewComboBoxCell)
                    ' Each exchange letter adds one combo item, with M mapped to "MCX-SX". Any
                    ' other letter leaves the combo with no value.
                    If m_EquityDataRow(0)(m_Exch) = "N" Then
                        g_Exchange.Items.Add("NSE")
                        g_Exchange.Value = "NSE"
                    ElseIf m_EquityDataRow(0)(m_Exch) = "B" Then
                        g_Exchange.Items.Add("BSE")
                        g_Exchange.Value = "BSE"
                    ElseIf m_EquityDataRow(0)(m_Exch) = "M" Then
                        g_Exchange.Items.Add("MCX-SX")
                        g_Exchange.Value = "MCX-SX"
                    End If
                    ' The name is taken from the trade row's ScripName rather than from
                    ' g_ScripInHash.
                    Me.grHoldingsNonPOA.Rows(m_rowIndex).Cells(m_Name).Value = m_EquityDataRow(0)("ScripName")
                    Me.grHoldingsNonPOA.Rows(m_rowIndex).Cells(m_ExchType).Value = m_EquityDataRow(0)("ExchType")
                    ' The exchange passed here is the first trade row's Exch, the same value that
                    ' chose the combo entry.
                    Call AddScripCodeInArr(CLng(m_ColNames(i)), CChar(m_EquityDataRow(0)(m_Exch)), CChar(m_EquityDataRow(0)("ExchType")))
                    Me.grHoldingsNonPOA.Rows(m_rowIndex).Cells(m_value).Value = 0
                    Me.grHoldingsNonPOA.Rows(m_rowIndex).Cells(m_BseRate).Value = 0
                    Me.grHoldingsNonPOA.Rows(m_rowIndex).Cells(m_NseRate).Value = 0
                End If
            Next
            ' Repositions the labels for the NonPOA grid once all rows are added.
            Call LabelPosition(GridType.HoldingsNonPOA)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
