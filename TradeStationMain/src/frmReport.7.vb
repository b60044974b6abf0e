' Filters the order-history data for the current client using the order tab's exchange,
' instrument, status and requester selections plus the extra conditions in arrFilter, then fills
' grOrders one row per matched order. For each order it sums the matching rows in g_DSTradesEquity
' to get an average traded rate, formats rates by exchange type, maps validity codes to text and,
' when the setting is on, colours the row by status using GeneralSetting. FillOrderData does
' nothing until IsLoadComplete is True, and it finishes by updating the row-count label through
' LabelPosition, which marshals onto the form's thread with Invoke. ChangeGridSetting reruns the
' fill and then applies the configured font.
Imports System.Data
Imports System.Data.SqlClient
Imports CommonFeatures
Imports Functions
Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1FlexGrid
Partial Public Class frmReport
    Inherits Form

    ''' <summary>
    ''' Rebuilds the whole orders grid from scratch on every call; any exception is logged and stops
    ''' the fill, leaving the rows written so far in place.
    ''' </summary>
    Private Sub FillOrderData()
        Dim sFilter As String = ""
        Dim rowCashExe() As DataRow
        Dim sValue As String
        Dim lngTotalQty As Long
        Dim dblTotalPrice As Double
        Dim intCntr As Short
        Dim sFormat As String = "#0.00"

        ' Guards against combo-box events that fire while the form is still loading, before the
        ' data and controls are ready.
        If IsLoadComplete = False Then Return
        Try
            ' Index 0 of the requester combo means all requesters, so only the client condition is
            ' applied; every filter that follows is appended with " AND ", which depends on this
            ' first clause always being present.
            If cmbOrdReqCode.SelectedIndex > 0 Then
                sFilter = sFilter & "OrderRequesterCode='" & cmbOrdReqCode.Text & "' AND clientcode='" & g_ClientCode & "'"
            Else
                sFilter = sFilter & "clientcode='" & g_ClientCode & "'"
            End If

            ' Index 0 adds no exchange clause and shows the instrument selector. Indexes 1 and 2
            ' narrow by exchange only. Indexes 3 to 6 fix both exchange and exchange type, so they
            ' reset the instrument combo to 0 and hide it.
            If cmbOrderExchange.SelectedIndex = 2 Then
                sFilter = sFilter & " AND Exch='B'"
                TabOrders.Controls("lblInstrument").Visible = True
                cmbOrderInstrument.Visible = True
            ElseIf cmbOrderExchange.SelectedIndex = 1 Then
                sFilter = sFilter & " AND Exch='N'"
                TabOrders.Controls("lblInstrument").Visible = True
                cmbOrderInstrument.Visible = True
                ' With NSE-style exchange 'N' and no instrument chosen, only types D, C and U are
                ' kept, which excludes the X and S types offered by indexes 4 and 6.
                If cmbOrderInstrument.SelectedIndex = 0 Then
                    sFilter = sFilter & " AND (ExchType='D' or ExchType='C' or ExchType='U')"
                End If
            ElseIf cmbOrderExchange.SelectedIndex = 3 Then
                sFilter = sFilter & " AND Exch='M' and ExchType='D'"
                cmbOrderInstrument.SelectedIndex = 0
                TabOrders.Controls("lblInstrument").Visible = False
                cmbOrderInstrument.Visible = False
            ElseIf cmbOrderExchange.SelectedIndex = 4 Then
                sFilter = sFilter & " AND Exch='N' and ExchType='X'"
                cmbOrderInstrument.SelectedIndex = 0
                TabOrders.Controls("lblInstrument").Visible = False
                cmbOrderInstrument.Visible = False
            ElseIf cmbOrderExchange.SelectedIndex = 5 Then
                sFilter = sFilter & " AND Exch='M' and ExchType='U'"
                cmbOrderInstrument.SelectedIndex = 0
                TabOrders.Controls("lblInstrument").Visible = False
                cmbOrderInstrument.Visible = False
            ElseIf cmbOrderExchange.SelectedIndex = 6 Then
                sFilter = sFilter & " AND Exch='N' and ExchType='S'"
                cmbOrderInstrument.SelectedIndex = 0
                TabOrders.Controls("lblInstrument").Visible = False
                cmbOrderInstrument.Visible = False
            Else
                TabOrders.Controls("lblInstrument").Visible = True
                cmbOrderInstrument.Visible = True
            End If

            ' The instrument clause is added after the exchange clause. For derivatives with no
            ' exchange chosen (index 0), it also limits the exchange to N or B.
            If cmbOrderInstrument.SelectedIndex = m_InstrumentCash Then
                sFilter = sFilter & " AND ExchType='C'"
            ElseIf cmbOrderInstrument.SelectedIndex = m_InstrumentDrvi Then
                If cmbOrderExchange.SelectedIndex = 0 Then
                    sFilter = sFilter & " AND (Exch='N' OR Exch='B') AND ExchType='D'"
                Else
                    sFilter = sFilter & " AND ExchType='D'"
                End If
            ElseIf cmbOrderInstrument.SelectedIndex = m_InstrumentCurrency Then
                sFilter = sFilter & " AND ExchType='U'"
            End If

            If cmbOrderStatus.SelectedIndex > 0 Then
                If cmbOrderStatus.Text = OrdStatusConfByExch Then
                    sFilter = sFilter & " AND (Status='" & OrdStatusConfByExch & "' OR Status='" & "Modified" & "' OR Status='" & "Placed" & "') "
                ElseIf cmbOrderStatus.Text = OrdStatusPartlyExec Then
                    sFilter = sFilter & " AND Status='" & cmbOrderStatus.Text & "'"
                ElseIf cmbOrderStatus.Text = OrdStatusExec Then
                    sFilter = sFilter & " AND Status='" & OrdStatusExec & "'"
                Else
                    sFilter = sFilter & " AND Status='" & cmbOrderStatus.Text & "'"
                End If
            End If

            ' Each extra condition is ANDed onto the filter. Only the first column name found in
            ' the condition text gets "(Filtered)" in its header, checked in the order Name, Qty,
            ' Rate, Status, BuySell, Product, Validity. Headers set here are not reset by this
            ' method.
            If arrFilter.Count > 0 Then
                For index As Integer = 0 To arrFilter.Count - 1
                    sFilter = sFilter & " AND " & arrFilter(index)
                    If arrFilter(index).ToString.Contains(m_Name) Then
                        grOrders.Columns(m_Name).HeaderText = "Name (Filtered)"
                    ElseIf (arrFilter(index).ToString.Contains(m_Qty)).ToString Then
                        grOrders.Columns(m_Qty).HeaderText = "Qty (Filtered)"
                    ElseIf (arrFilter(index).ToString.Contains(m_Rate)).ToString Then
                        grOrders.Columns(m_Rate).HeaderText = "Rate (Filtered)"
                    ElseIf (arrFilter(index).ToString.Contains(m_Status)).ToString Then
                        grOrders.Columns(m_Status).HeaderText = "Status (Filtered)"
                    ElseIf (arrFilter(index).ToString.Contains(m_BuySell)).ToString Then
                        grOrders.Columns(m_BuySell).HeaderText = "BuySell (Filtered)"
                    ElseIf (arrFilter(index).ToString.Contains("Product")).ToString Then
                        grOrders.Columns("Product").HeaderText = "Product (Filtered)"
                    ElseIf (arrFilter(index).ToString.Contains(m_OrderValidity)).ToString Then
                        grOrders.Columns(m_OrderValidity).HeaderText = "Validity (Filtered)"
                    End If
                Next
            End If
            Dim arrRow() As DataRow = GetDataRow(g_DSOrderHistory, sFilter, "")

            ' Clearing the grid first and then presetting RowCount lets the loop below address
            ' every grid row by index.
            grOrders.Rows.Clear()
            grOrders.RowCount = 0
            fReports.quavotraClientCode.Text = g_ClientCode
            ' GetUpperBound(0) is -1 for an empty result, so the grid stays empty and only the
            ' label is refreshed.
            If arrRow.GetUpperBound(0) >= 0 Then
                grOrders.RowCount = arrRow.GetUpperBound(0) + 1

                ' Data rows are walked backwards and written to grid row (upper - intRow), so the
                ' grid shows the result in reverse order. With three rows (upper 2), data row 2
                ' goes to grid row 0 and data row 0 goes to grid row 2.
                For intRow As Integer = arrRow.GetUpperBound(0) To 0 Step -1
                    ' A row with scrip code 0 is skipped, and because RowCount was already set,
                    ' its grid row is left blank.
                    If arrRow(intRow)("scripCode") = 0 Then Continue For
                    If arrRow(intRow)("ExchType") = "U" Then
                        sFormat = "#0.0000"
                    Else
                        sFormat = "#0.00"
                    End If
                    grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_Exch).Value = arrRow(intRow)(m_Exch)
                    grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_ExchType).Value = arrRow(intRow)("ExchType")
                    grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_ScripCode).Value = CLng(arrRow(intRow)("ScripCode"))
                    grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_Name).Value = Trim(CStr(arrRow(intRow)("ScripName")))
                    grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_BuySell).Value = arrRow(intRow)(m_BuySell)
                    grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_Qty).Value = CLng(arrRow(intRow)("qty"))
                    grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_AtMarket).Value = arrRow(intRow)(m_AtMarket)
                    ' The product column shows "Paylater" when MTFFlag is "Y" and otherwise shows
                    ' OrderFor. The DBNull check stops a null flag from being compared as text.
                    grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells("Product").Value = If(Not IsDBNull(arrRow(intRow)("MTFFlag")) AndAlso arrRow(intRow)("MTFFlag").ToString = "Y", "Paylater", arrRow(intRow)("OrderFor").ToString)
                    grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_WithSL).Value = arrRow(intRow)("WithSL")
                    grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_SLTriggered).Value = arrRow(intRow)("SLTriggered")
                    grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_TradedQty).Value = CLng(arrRow(intRow)("TradedQty"))

                    ' Trades are matched to the order by exchange order id, trimmed client code,
                    ' exchange and exchange type, so trades from a different segment that share an
                    ' order id are not counted.
                    sValue = "Exchangeorderid='" & arrRow(intRow)("ExchOrderID") _
                    & "' AND " & "ClientCode='" & Trim(arrRow(intRow)("ClientCode")) _
                    & "' AND " & "Exch='" & arrRow(intRow)(m_Exch) _
                    & "' AND " & "ExchType='" & arrRow(intRow)("ExchType") _
                    & "'"
                    rowCashExe = GetDataRow(g_DSTradesEquity, sValue, "")
                    ' The average rate starts at zero, so an order with no matching trades shows
                    ' 0.
                    grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_AvgTradedRate).Value = CDbl(Format(0, sFormat))

                    If (rowCashExe Is Nothing) = False Then
                        ' After this loop, intCntr equals the number of trade rows summed, and an
                        ' empty array leaves it at 0. Example: trades of 100 at 10 and 50 at 13
                        ' give total qty 150 and total price 1650, so the average is 11.
                        For intCntr = 0 To rowCashExe.GetUpperBound(0)
                            lngTotalQty = lngTotalQty + rowCashExe(intCntr)(m_Qty)
                            dblTotalPrice = dblTotalPrice + (rowCashExe(intCntr)("qty") * rowCashExe(intCntr)(m_Rate))
                        Next
                    End If
                    If arrRow(intRow)("ExchType") = "U" Then
                        grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_Rate).Value = Format(CDbl(arrRow(intRow)(m_Rate)), "#0.0000")
                        grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_TriggerRate).Value = Format(CDbl(arrRow(intRow)("SLTriggerRate")), "#0.0000")
                        ' The average is only computed when at least one trade matched, which
                        ' avoids dividing by a zero total quantity. Currency averages are stored
                        ' as four-decimal text.
                        If intCntr > 0 Then
                            grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_AvgTradedRate).Value = Format(CDbl(TextToDouble(dblTotalPrice / lngTotalQty)), "#0.0000")
                        End If
                    Else
                        grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_Rate).Value = Format(CDbl(arrRow(intRow)(m_Rate)), "#0.00")
                        grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_TriggerRate).Value = Format(CDbl(arrRow(intRow)("SLTriggerRate")), "#0.00")
                        If intCntr > 0 Then
                            ' For non-currency rows the average is stored as the value returned by
                            ' TextToDouble, not as formatted text.
                            grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_AvgTradedRate).Value = TextToDouble(dblTotalPrice / lngTotalQty)
                        End If
                    End If

                    grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_BrokerOrderID).Value = CLng(arrRow(intRow)("BrokerOrderID"))
                    grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_ExchangeOrderID).Value = arrRow(intRow)("ExchOrderID")
                    ' An exchange time of zero or less leaves the time cell empty; otherwise
                    ' SecondsFrom1980ToDt converts it to a date.
                    If arrRow(intRow)("ExchOrderTime") > 0 Then
                        grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_LastExchangeTime).Value = CDate(SecondsFrom1980ToDt(arrRow(intRow)("ExchOrderTime")))
                    End If

                    If Trim(arrRow(intRow)(m_Status)) = "Placed" Then
                        grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_Status).Value = OrdStatusConfByExch
                    Else
                        grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_Status).Value = Trim(arrRow(intRow)(m_Status))
                    End If

                    ' Colour rules come from two parallel arrays: a status key is looked up in
                    ' RowStatus, and the colour at the same index in RowColor is used. Foreground
                    ' text is always white.
                    If GeneralSetting.OrdReqColorSetting Then
                        If grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_Status).Value = OrdStatusConfByExch _
                        Or grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_Status).Value = OrdStatusPartlyExec _
                        Or grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_Status).Value = "Modified" _
                        Or grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_Status).Value = OrdStatusAHPlaced _
                        Or grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_Status).Value = OrdStatusAHModified _
                        Or grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_Status).Value = OrdStatusSLTriggred Then
                            ' Open statuses share one colour chosen by side: key PENDINGB for buy
                            ' orders and PENDINGS for everything else. This style is applied even
                            ' when no colour is found for the key.
                            Dim cs As New DataGridViewCellStyle
                            cs.ForeColor = Color.White

                            Dim int As Integer
                            If grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_BuySell).Value.ToString.Trim = "B" Then
                                int = Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, "PENDINGB")
                                If int >= 0 Then
                                    cs.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(int)
                                End If
                            Else
                                int = Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, "PENDINGS")
                                If int >= 0 Then
                                    cs.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(int)
                                End If
                            End If
                            grOrders.Rows(arrRow.GetUpperBound(0) - intRow).DefaultCellStyle = cs
                        Else
                            ' All other statuses are looked up by their upper-cased text, and the
                            ' style is applied only when a match exists.
                            Dim cs As New DataGridViewCellStyle
                            cs.ForeColor = Color.White
                            Dim int As Integer = Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_Status).Value.ToString.ToUpper())
                            If int >= 0 Then
                                cs.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(int)
                                grOrders.Rows(arrRow.GetUpperBound(0) - intRow).DefaultCellStyle = cs
                            End If

                        End If
                    End If
                    grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_RejectReason).Value = arrRow(intRow)("Reason").ToString.Trim
                    grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_PendingQty).Value = CLng(arrRow(intRow)("PendingQty"))
                    grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_OrderRequesterCode).Value = arrRow(intRow)("OrderRequesterCode")
                    grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_LocalOrderID).Value = arrRow(intRow)("LocalOrderId")
                    grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells("MTFFlag").Value = arrRow(intRow)("MTFFlag")
                    ' A null validity leaves the cell empty, and so does a code that matches none
                    ' of the listed values.
                    If IsDBNull(arrRow(intRow)("OrderValidity")) = False Then
                        If arrRow(intRow)("OrderValidity") = Custom.OrderValidity.Day Then
                            grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_OrderValidity).Value = "DAY"
                        ElseIf arrRow(intRow)("OrderValidity") = Custom.OrderValidity.EOS Then
                            grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_OrderValidity).Value = "EOS"
                        ElseIf arrRow(intRow)("OrderValidity") = Custom.OrderValidity.GTC Then
                            grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_OrderValidity).Value = "GTC"
                        ElseIf arrRow(intRow)("OrderValidity") = Custom.OrderValidity.VTD Then
                            ' The VTD code is displayed as "FOK", while the GTD code is displayed
                            ' as "VTD" for cash (C) and "GTD" otherwise. Only GTD fills the
                            ' validity-date column, formatted as dd/MMM/yyyy.
                            grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_OrderValidity).Value = "FOK"
                        ElseIf arrRow(intRow)("OrderValidity") = Custom.OrderValidity.GTD Then
                            If arrRow(intRow)("Exchtype") = "C" Then
                                grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_OrderValidity).Value = "VTD"
                            Else
                                grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_OrderValidity).Value = "GTD"
                            End If
                            grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_OrderValidityDate).Value = Format(CDate(arrRow(intRow)("OrderValidityUpTo")), "dd/MMM/yyyy")
                        ElseIf arrRow(intRow)("OrderValidity") = Custom.OrderValidity.IOC Then
                            grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_OrderValidity).Value = "IOC"
                        End If
                    End If
                    If IsDBNull(arrRow(intRow)(m_UniqueOrderID)) = False Then
                        grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_UniqueOrderID).Value = arrRow(intRow)(m_UniqueOrderID)
                    End If
                    ' The trade totals are declared outside the loop, so they must be zeroed
                    ' before the next order or its average would include this order's trades.
                    lngTotalQty = 0
                    dblTotalPrice = 0

                    Dim sSeriesType As String = "XX"

                    Dim chrExch As Char = CChar(arrRow(intRow)(m_Exch))
                    Dim chrExchType As Char = CChar(arrRow(intRow)("ExchType"))
                    Dim intScripCode As Integer = CLng(arrRow(intRow)("ScripCode"))
                    ' The series lookup key joins the exchange character, the exchange-type
                    ' character and the scrip code, for example "N", "C" and 500 give "NC500".
                    sSeriesType = GetSeriesType(chrExch & chrExchType & intScripCode)

                    grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_Series).Value = sSeriesType
                    SetExpandCell(grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells("Expand"), arrRow(intRow))

                    ' Rows with exchange M or exchange type X always show 0.00 in the four SMO
                    ' columns instead of reading them from the data row.
                    If (chrExch) = "M" Or (chrExchType) = "X" Then
                        grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_SMOSLLimitRate).Value = Format(0, "#0.00")
                        grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_SMOProfitRate).Value = Format(0, "#0.00")
                        grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_SMOSLTriggerRate).Value = Format(0, "#0.00")
                        grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_SMOTrailingSL).Value = Format(0, "#0.00")
                    Else
                        grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_SMOSLLimitRate).Value = Format(CDbl(arrRow(intRow)(m_SMOSLLimitRate)), "#0.00")
                        grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_SMOProfitRate).Value = Format(CDbl(arrRow(intRow)(m_SMOProfitRate)), "#0.00")
                        grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_SMOSLTriggerRate).Value = Format(CDbl(arrRow(intRow)(m_SMOSLTriggerRate)), "#0.00")
                        grOrders.Rows(arrRow.GetUpperBound(0) - intRow).Cells(m_SMOTrailingSL).Value = Format(CDbl(arrRow(intRow)(m_SMOTrailingSL)), "#0.00")
                    End If
                Next
            End If

            ' The row-count label runs after the fill so it reflects the final RowCount, including
            ' any blank rows left for skipped scrip codes.
            LabelPosition(GridType.OrderGrid)

            TabCtrl.SelectedTab.Tag = 0
        Catch ex As Exception
            ' Errors are only logged, so the caller sees the grid as far as the fill got.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The grid is refilled before the font is applied. AutoResizeRows then recomputes row heights
    ''' for the new font, so tall or clipped rows do not remain.
    ''' </summary>
    Public Sub ChangeGridSetting()
        Try
            FillOrderData()
            grOrders.Font = CType((GeneralSetting.OrdReportFont), Font)
            grOrders.AutoResizeRows()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wraps LabelPosition_NonInvoke in the cLabelPosition delegate and runs it with the form's
    ''' Invoke, which executes on the form's UI thread and blocks the caller until it finishes.
    ''' </summary>
    Sub LabelPosition(ByVal MyGrid As GridType)
        Try
            Dim obj As cLabelPosition
            obj = AddressOf LabelPosition_NonInvoke
            Invoke(obj, MyGrid)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Writes "Tot Rows :" plus a count into the label for the selected grid. A GridType value that
    ''' matches none of the branches changes nothing.
    ''' </summary>
    Public Sub LabelPosition_NonInvoke(ByVal MyGrid As GridType)
        Try
            If MyGrid = GridType.OrderGrid Then
                lblOrderTotRow.Text = "Tot Rows :" & grOrders.RowCount
            ElseIf MyGrid = GridType.TradeGrid Then
                lblTradeTotRow.Text = "Tot Rows :" & grTrades.RowCount
            ElseIf MyGrid = GridType.NetPositionGrid Then
                ' The net-position count is one less than the grid's RowCount.
                lblNetTotRow.Text = "Tot Rows :" & grNetPos.RowCount - 1
            ElseIf MyGrid = GridType.HoldingGrid Then
                Dim RowCount As Short
                ' Holdings count only visible rows, so rows hidden in the grid are not included in
                ' the total.
                RowCount = grHoldings.Rows.GetRowCount(DataGridViewElementStates.Visible)
                lblHoldTotRow.Text = "Tot Rows :" & RowCount
            ElseIf MyGrid = GridType.OrderGridVTT Then
                lblOrderTotRowVTT.Text = "Tot Rows :" & grOrdersGTTSIP.RowCount
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
