' Fills the report form's grids and log box from server responses and user actions. Holding rows
' are built from one response plus lookups in the shared datasets: g_DSScripMaster for names and
' haircuts, and g_DSTradesEquity for the day's traded quantities. Each response is filtered
' against g_ClientCode, so only the current client's data is shown. Each scrip shown in a holdings
' grid is registered through AddScripCodeInArr. Both FillActivityLog and AddActivityLog write
' through UpdateActivitylog, which always inserts at the top, so the newest text ends up first.
Imports C1.Win.C1FlexGrid

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' May be called from a non-UI thread; it then re-enters itself on the form's thread through
    ''' Invoke with the same response. Column 1 of rows 0 to 13 receives the response fields in a
    ''' fixed order, so the grid's row layout must match it. Zero in any of the first five fields is
    ''' shown as the text "00", so Lb = 0 shows "00" and Lb = 1500 shows 1500; later rows show zero
    ''' as-is.
    ''' </summary>
    Public Sub UpdateMarginInfo(ByVal stRes As Custom.MarginInfoResponse)
        Dim m_Del As cbUpdateMarginInfo
        Try
            If Me.InvokeRequired Then
                m_Del = AddressOf UpdateMarginInfo
                Me.Invoke(m_Del, New Object() {stRes})
            Else
                With grMargin
                    .Rows(0).Cells(1).Value = IIf(stRes.Lb = 0, "00", stRes.Lb)
                    .Rows(1).Cells(1).Value = IIf(stRes.UnclChq = 0, "00", stRes.UnclChq)
                    .Rows(2).Cells(1).Value = IIf(stRes.Undlv = 0, "00", stRes.Undlv)
                    .Rows(3).Cells(1).Value = IIf(stRes.NDDebit = 0, "00", stRes.NDDebit)
                    .Rows(4).Cells(1).Value = IIf(stRes.OptionsMtoMLoss = 0, "00", stRes.OptionsMtoMLoss)
                    .Rows(5).Cells(1).Value = stRes.ALB
                    .Rows(6).Cells(1).Value = stRes.Receipts
                    .Rows(7).Cells(1).Value = stRes.Payments
                    .Rows(8).Cells(1).Value = stRes.Adhoc
                    .Rows(9).Cells(1).Value = stRes.PDHV
                    .Rows(10).Cells(1).Value = stRes.GrossMargin
                    .Rows(11).Cells(1).Value = stRes.Mgn4Position
                    .Rows(12).Cells(1).Value = stRes.Mgn4PendOrd
                    .Rows(13).Cells(1).Value = stRes.AvailableMargin
                    ' Row 5's previous font is captured before its style is replaced and is
                    ' disposed afterwards, so repeated calls do not keep the prior bold font. Rows
                    ' 10 and 13 share the same new style object but their old fonts are not
                    ' captured.
                    Dim OldBoldFont As Font = grMargin.Rows(5).DefaultCellStyle.Font
                    Dim DcsBlod As New DataGridViewCellStyle
                    DcsBlod.Font = New Font(grMargin.Font, FontStyle.Bold)
                    grMargin.Rows(5).DefaultCellStyle = DcsBlod
                    grMargin.Rows(10).DefaultCellStyle = DcsBlod
                    grMargin.Rows(13).DefaultCellStyle = DcsBlod
                    If OldBoldFont IsNot Nothing Then OldBoldFont.Dispose()
                End With
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Responses for any client other than g_ClientCode are dropped. The NSE code is preferred for
    ''' the scrip-master lookup, and the BSE code is used only when the NSE code is zero or
    ''' negative.
    ''' </summary>
    Public Sub UpdateHodingDetail(ByVal stRes As Custom.HoldingResponse)
        Try
            Dim RowSelected As DataRow()
            Dim Exch As String
            Dim ScripCode As Long
            Dim Cmd As String
            Dim i As Integer = 0
            Dim str As String = ""
            Dim Haircut As String = ""
            Dim QtyBought As Long = 0
            Dim QtySold As Long = 0
            Dim QtyToSell As Long = 0
            If stRes.ClientCode = g_ClientCode Then

                If stRes.NseCode > 0 Then
                    ScripCode = stRes.NseCode
                    Exch = "N"
                Else
                    ScripCode = stRes.BseCode
                    Exch = "B"
                End If
                ' ScripCode is compared as quoted text, so a code of 500 becomes ScripCode='500'.
                Cmd = "ScripCode='" & ScripCode & "'"
                RowSelected = g_DSScripMaster.Tables(0).Select(Cmd)
                If RowSelected.GetUpperBound(0) >= 0 Then
                    str = Trim(RowSelected(0)(m_Name))
                    If RowSelected(0)("Wirecat") Is DBNull.Value Then
                        Haircut = ""
                    Else
                        Haircut = Trim(RowSelected(0)("wirecat"))
                    End If
                Else
                    ' Retries with the BSE code when the first lookup found nothing. For NseCode
                    ' 22 (absent) and BseCode 500, the second lookup uses 500. If NseCode was
                    ' already zero, this repeats the same lookup. With no match at all, the name
                    ' and haircut stay empty.
                    If stRes.BseCode > 0 Then
                        ScripCode = stRes.BseCode
                        Cmd = "ScripCode='" & ScripCode & "'"
                        RowSelected = g_DSScripMaster.Tables(0).Select(Cmd)
                        If RowSelected.GetUpperBound(0) >= 0 Then
                            str = Trim(RowSelected(0)(m_Name))
                            If RowSelected(0)("Wirecat") Is DBNull.Value Then
                                Haircut = ""
                            Else
                                Haircut = Trim(RowSelected(0)("wirecat"))
                            End If
                        End If
                    End If
                End If

                ' A new row is added on every call, even for a scrip that is already listed.
                Dim ind As Short = grHoldings.Rows.Add
                With grHoldings.Rows(ind)
                    .Cells(m_BseCode).Value = 0
                    .Cells(m_NseCode).Value = 0
                    .Cells(m_BseCode).Value = stRes.BseCode
                    If stRes.BseCode > 0 Then
                        AddScripCodeInArr(stRes.BseCode, "B"c, "C"c)
                    End If
                    .Cells(m_NseCode).Value = stRes.NseCode
                    If stRes.NseCode > 0 Then
                        ' A name with two or more space-separated words registers the NSE code
                        ' with 'D', and a single-word name registers it with 'C'. For example,
                        ' "NIFTY 25JAN" has two parts and gets 'D'.
                        If str.Split(" "c).GetUpperBound(0) >= 1 Then
                            AddScripCodeInArr(stRes.NseCode, "N"c, "D"c)
                        Else
                            AddScripCodeInArr(stRes.NseCode, "N"c, "C"c)
                        End If
                    End If
                    .Cells(m_Name).Value = str
                    .Cells(m_Haircut).Value = Haircut
                    ' The sold quantity and quantity to sell set here are provisional; both are
                    ' overwritten below from the trades dataset.
                    .Cells(m_TotalQty).Value = stRes.BodQty
                    .Cells(m_SoldQty).Value = stRes.QtySold
                    .Cells(m_QtyToSell).Value = stRes.BodQty - stRes.QtySold
                    .Cells(m_NseRate).Value = 0
                    .Cells(m_BseRate).Value = 0
                    ' Sums the quantity of every sell trade for this client whose scrip code
                    ' equals either the BSE or the NSE code, so trades on both exchanges count. A
                    ' zero code also matches trades stored with ScripCode 0.
                    Cmd = "ClientCode='" & g_ClientCode & "' AND BuySell='S' AND (" & "ScripCode=" & stRes.BseCode & " OR ScripCode=" & stRes.NseCode & ")"
                    RowSelected = GetDataRow(g_DSTradesEquity, Cmd)
                    For i = 0 To RowSelected.GetUpperBound(0)
                        QtySold += RowSelected(i)(m_Qty)
                    Next
                    .Cells(m_SoldQty).Value = QtySold
                    Cmd = "ClientCode='" & g_ClientCode & "' AND BuySell='B' AND (" & "ScripCode=" & stRes.BseCode & " OR ScripCode=" & stRes.NseCode & ")"
                    RowSelected = GetDataRow(g_DSTradesEquity, Cmd)
                    For i = 0 To RowSelected.GetUpperBound(0)
                        QtyBought += RowSelected(i)(m_Qty)
                    Next
                    .Cells(m_BoughtQty).Value = QtyBought
                    ' Quantity to sell = opening quantity + bought − sold. For example, 100 + 20 −
                    ' 50 = 70, which is positive and turns both sell cells dark red. A negative
                    ' result turns them green, and zero leaves their colour unchanged.
                    .Cells(m_QtyToSell).Value = .Cells(m_TotalQty).Value + QtyBought - QtySold
                    QtyToSell = .Cells(m_QtyToSell).Value
                    If QtyToSell > 0 Then
                        .Cells(m_SellInBse).Style.BackColor = clrDARKRED
                        .Cells(m_SellInNse).Style.BackColor = clrDARKRED

                    ElseIf QtyToSell < 0 Then
                        .Cells(m_SellInBse).Style.BackColor = Color.Green
                        .Cells(m_SellInNse).Style.BackColor = Color.Green
                    End If
                    ' Label positions are recalculated after every added row.
                    Call LabelPosition(GridType.HoldingGrid)
                End With
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the equity version, no scrip-master or trade lookup is made. The quantity to sell is
    ''' just the response quantity, and the traded and value columns start at 0. The numeric
    ''' exchange byte is turned into its character with Chr. The colour rule matches the equity
    ''' grid, applied to the single SquareOff cell.
    ''' </summary>
    Public Sub UpdateHodingDetailForCommodity(ByVal stRes As Custom.HoldingResponseComm)
        Dim i As Integer = 0
        Dim Qty As Long
        Dim QtySold As Long = 0
        Dim QtyBought As Long = 0
        Dim QtyToSell As Long = 0
        Try
            If stRes.ClientCode = g_ClientCode Then

                Dim ind As Short = grHoldingsComm.Rows.Add
                With grHoldingsComm.Rows(ind)
                    .Cells(m_ScripCode).Value = stRes.ScripCode
                    .Cells(m_Exch).Value = Chr(stRes.Exch)
                    AddScripCodeInArr(stRes.ScripCode, "M"c, "D"c)
                    .Cells(m_Name).Value = stRes.ScripName
                    .Cells(m_TotalQty).Value = stRes.Qty
                    .Cells(m_CurrRate).Value = 0
                    .Cells(m_SoldQty).Value = 0
                    .Cells(m_BoughtQty).Value = 0
                    .Cells(m_value).Value = 0
                    .Cells(m_QtyToSell).Value = stRes.Qty
                    QtyToSell = .Cells(m_QtyToSell).Value
                    If QtyToSell > 0 Then
                        .Cells("SquareOff").Style.BackColor = clrDARKRED
                    ElseIf QtyToSell < 0 Then
                        .Cells("SquareOff").Style.BackColor = Color.Green
                    End If
                End With
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Returns true only when a single row matches both the NSE and the BSE code. A row matching
    ''' just one of them does not count.
    ''' </summary>
    Private Function IsHoldingPresent(ByVal NseScripCode As Long, ByVal BseScripCode As Long) As Boolean
        Dim reqScripCode As String = m_NseCode
        Dim reqBseCode As String = m_BseCode
        For i As Short = 0 To grHoldings.Rows.Count - 1
            If grHoldings.Rows(i).Cells(reqScripCode).Value = NseScripCode And grHoldings.Rows(i).Cells(reqBseCode).Value = BseScripCode Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' One handler serves all seven filter combos and refreshes whichever tab is selected. Errors
    ''' are logged, and the cursor is always restored.
    ''' </summary>
    Private Sub cmbOrderStatus_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOrderStatus.SelectedIndexChanged, _
        cmbOrderExchange.SelectedIndexChanged, cmbOrderInstrument.SelectedIndexChanged, _
        cmbTradesExchange.SelectedIndexChanged, cmbTradesInstrument.SelectedIndexChanged, _
        cmbNetPosExchange.SelectedIndexChanged, cmbNetPosInstrument.SelectedIndexChanged
        Me.Cursor = Cursors.WaitCursor
        Try
            ' The refresh follows the selected tab index, not the combo that raised the event.
            RefreshSelTab(TabCtrl.SelectedIndex)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' True only for rows whose exchange type is "D" and whose name contains " CA ", " CE ", " PA "
    ''' or " PE " with a leading space. A marker at position 0 is not accepted. For example, "NIFTY
    ''' 25JAN 18000 CE" matches. And/Or do not short-circuit, so all of these tests always run, and
    ''' an empty Name cell makes ToString throw, which reaches the caller.
    ''' </summary>
    Private Function IsOptionScrip(ByVal dgvRow As DataGridViewRow) As Boolean
        Dim i As DataGridViewRow = dgvRow
        Dim str As String = i.Cells(m_Name).Value.ToString
        Return (i.Cells(m_ExchType).Value = "D") And (str.IndexOf(" CA ") > 0 Or str.IndexOf(" CE ") > 0 Or str.IndexOf(" PA ") > 0 Or str.IndexOf(" PE ") > 0)
    End Function

    Private Sub btnModifyOrder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnModifyOrder.Click
        Try
            ' Opens the order window in modify mode; any selection handling happens inside
            ' OpenOrderWindowTT5.
            OpenOrderWindowTT5(OrderChangeStatus.Modify)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnCancelAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelAll.Click
        Try
            ' The click is recorded in the action log before cancelling, so the entry exists even
            ' if CancelAll throws.
            UserActionLog("frmReport", "btnCancelAll_Click", sender.ToString)
            CancelAll()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Builds one CRLF-terminated line per grid order whose status is still live on the exchange.
    ''' Those are confirmed, partly executed, "Modified", AH placed or modified, and SL triggered.
    ''' Each line concatenates exchange, Buy/Sell, code, name, quantity, rate, and broker and
    ''' exchange IDs and time. The result is an empty string when no order qualifies or when an
    ''' error is logged.
    ''' </summary>
    Private Function CreateConfirmationMess() As String
        Dim sConfString As String = ""
        Dim i As Integer
        Try
            For i = 0 To grOrders.Rows.Count - 1
                If grOrders.Rows(i).Cells(m_Status).Value = OrdStatusConfByExch Or grOrders.Rows(i).Cells(m_Status).Value = OrdStatusPartlyExec _
                    Or grOrders.Rows(i).Cells(m_Status).Value = "Modified" _
                    Or grOrders.Rows(i).Cells(m_Status).Value = OrdStatusAHPlaced _
                    Or grOrders.Rows(i).Cells(m_Status).Value = OrdStatusAHModified _
                    Or grOrders.Rows(i).Cells(m_Status).Value = OrdStatusSLTriggred _
                    Then
                    sConfString = sConfString & "Exch : " & grOrders.Rows(i).Cells(m_Exch).Value
                    ' Any BuySell value other than "B" is reported as Sell.
                    sConfString = sConfString & " Order Type : " & IIf(grOrders.Rows(i).Cells(m_BuySell).Value = "B", "Buy", "Sell")
                    sConfString = sConfString & " Scrip Code : " & grOrders.Rows(i).Cells(m_ScripCode).Value
                    sConfString = sConfString & " Scrip Name : " & grOrders.Rows(i).Cells(m_Name).Value
                    sConfString = sConfString & " Quantity : " & grOrders.Rows(i).Cells(m_Qty).Value
                    sConfString = sConfString & " Rate : " & grOrders.Rows(i).Cells(m_Rate).Value
                    sConfString = sConfString & " BrokerOrderID : " & grOrders.Rows(i).Cells(m_BrokerOrderID).Value
                    sConfString = sConfString & " ExchangeOrderID : " & grOrders.Rows(i).Cells(m_ExchangeOrderID).Value
                    sConfString = sConfString & " ExchangeOrderTime " & grOrders.Rows(i).Cells(m_LastExchangeTime).Value
                    sConfString = sConfString & vbCrLf
                End If
            Next
            Return sConfString
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return ""
        End Try
    End Function

    Private Sub btnShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShow.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            ' Cursor changes bracket the rebuild and are restored even on error.
            FillActivityLog()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the log for the current client, from "Start" at the bottom to its newest line at the
    ''' top.
    ''' </summary>
    Private Sub FillActivityLog()
        Try
            Dim qStr As String
            Dim row As DataRow()
            Dim i As Long
            ' Records which client the box was filled for, so later code can compare it against
            ' g_ClientCode.
            m_ClientCode = g_ClientCode
            qStr = "ClientCode='" & m_ClientCode & "'"
            row = GetDataRow(g_DSActivityLog, qStr)
            TxtHistoricalMessage.Clear()
            ' "Start" is written first and every later line is inserted above it, so it stays at
            ' the bottom. Rows appear in reverse dataset order: rows at 09:15 and 09:20 show the
            ' 09:20 line on top.
            UpdateActivitylog("Start")

            If row.GetUpperBound(0) >= 0 Then
                For i = 0 To row.GetUpperBound(0)
                    ' Times use a 12-hour clock with AM/PM, giving lines such as "09:20:05 AM  :
                    ' message".
                    UpdateActivitylog(Format(CDate(row(i)("ActivityTime")), "hh:mm:ss tt") & "  :  " & row(i)("ActivityMessage"))
                Next
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub AddActivityLog(ByVal sMessage As String, ByVal sClientCode As String)
        Try
            ' "Start" is written when the box is empty, even if the message belongs to another
            ' client.
            If TxtHistoricalMessage.Text = "" Then
                UpdateActivitylog("Start")
            End If
            ' Live messages for other clients are ignored, apart from the "Start" line above.
            If g_ClientCode = sClientCode Then
                UpdateActivitylog(sMessage)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Writes each new line at the top of the log through the box's selection (the raw RTF differs
    ''' between RichTextBox builds): BUY lines in green, SELL lines in red (a line holding both words
    ''' counts as BUY), others in the box's own colour.
    ''' </summary>
    Private Sub UpdateActivitylog(ByVal sMessage As String)
        Try
            ' An empty selection at position 0 makes the SelectedText assignment below insert at
            ' the very start instead of replacing text.
            TxtHistoricalMessage.Select(0, 0)
            ' The word must have a space on each side, so a message beginning with "BUY" or ending
            ' with "SELL" keeps the default colour.
            If sMessage.IndexOf(" BUY ") >= 0 Then
                TxtHistoricalMessage.SelectionColor = Color.Green
            ElseIf sMessage.IndexOf(" SELL ") >= 0 Then
                TxtHistoricalMessage.SelectionColor = Color.Red
            Else
                TxtHistoricalMessage.SelectionColor = TxtHistoricalMessage.ForeColor
            End If
            TxtHistoricalMessage.SelectedText = sMessage & vbLf
            ' Mono repaints only the new line; the lines it pushed down are drawn again here.
            TxtHistoricalMessage.Invalidate()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
