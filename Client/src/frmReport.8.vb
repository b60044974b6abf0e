' Handles the order-status grid on the report form: double-clicking an order fills a detail panel
' with its matching trade rows, and key shortcuts open a cancel or modify window for the selected
' order or cancel every open order in one pass. The selected grid row supplies the filter values
' and most order fields. The scrip master and order history data sets, queried through GetDataRow
' filter strings, fill in expiry, strike, series, terminal and owner details. Cancel-all asks for
' confirmation, sends one cancel request per eligible row and records each request the sender
' reports as sent. Exceptions in each method are passed to ErrorLog rather than raised.
Imports Common
Imports C1.Win.C1FlexGrid

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    'order status

    Private Sub grOrders_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grOrders.DoubleClick
        ' Builds a DataTable filter from the selected order's scrip, side and exchange order ID,
        ' so that the detail panel lists only the trades belonging to that one order.
        Try
            Dim iCounter As Int16 = 0
            Dim drDataRows() As DataRow
            Dim strSQLQuery As String
            Dim objRow As System.Windows.Forms.DataGridViewRow = grOrders.CurrentRow()
            If objRow Is Nothing Then Exit Sub
            With objRow
                strSQLQuery = "ScripCode='" & .Cells(m_ScripCode).Value & "' AND Buysell='" & .Cells(m_BuySell).Value & "'"
                strSQLQuery = strSQLQuery & " AND ExchangeOrderID='" & .Cells(m_ExchangeOrderID).Value & "'"
            End With
            ' Clearing the row count first lets the loop add rows from index 0, so grid row
            ' iCounter always lines up with drDataRows(iCounter).
            grOrderDetail.RowCount = 0
            drDataRows = GetDataRow(g_DSTradesEquity, strSQLQuery)
            ' GetUpperBound(0) is -1 for an empty result array, so when no trades match, the loop
            ' does not run and the panel is shown with an empty grid.
            For iCounter = 0 To drDataRows.GetUpperBound(0)
                grOrderDetail.Rows.Add()
                grOrderDetail.Rows(iCounter).Cells(m_ScripCode).Value = drDataRows(iCounter).Item("ScripCode")
                grOrderDetail.Rows(iCounter).Cells(m_Name).Value = drDataRows(iCounter).Item("ScripName")
                ' Side, quantity and rate are read from the data row using the same column names
                ' as the grid, while the other cells map to fixed trade column names.
                grOrderDetail.Rows(iCounter).Cells(m_BuySell).Value = drDataRows(iCounter).Item(m_BuySell)
                grOrderDetail.Rows(iCounter).Cells(m_Qty).Value = drDataRows(iCounter).Item(m_Qty)
                grOrderDetail.Rows(iCounter).Cells(m_Rate).Value = drDataRows(iCounter).Item(m_Rate)
                grOrderDetail.Rows(iCounter).Cells(m_ExchangeOrderID).Value = drDataRows(iCounter).Item("ExchangeOrderID")
            Next
            ' BringToFront keeps the panel drawn over the order grid until btnCloseOrderDetail
            ' hides it again.
            grbOrderDetail.Visible = True
            lblMessage.Visible = False
            grOrderDetail.Visible = True
            btnCloseOrderDetail.Visible = True
            grbOrderDetail.BringToFront()
        Catch ex As Exception
            ErrorLog(ex.StackTrace(), ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Delete and Shift+F1 both open the cancel window, Shift+F2 opens the modify window and
    ''' Shift+F3 cancels all open orders; any other key does nothing.
    ''' </summary>
    Private Sub grOrders_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grOrders.KeyDown
        Try
            Dim OrderStatus As OrderChangeStatus
            If e.KeyCode = Keys.Delete Then
                OrderStatus = OrderChangeStatus.Cancel
                OpenOrderWindowTT5(OrderStatus)
            ElseIf (e.Shift And e.KeyCode = Keys.F1) Then
                OrderStatus = OrderChangeStatus.Cancel
                OpenOrderWindowTT5(OrderStatus)
            ElseIf (e.Shift And e.KeyCode = Keys.F2) Then
                OrderStatus = OrderChangeStatus.Modify
                OpenOrderWindowTT5(OrderStatus)
            ElseIf (e.Shift And e.KeyCode = Keys.F3) Then
                CancelAll()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace(), ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Collects everything the order window needs for the current row and hands it to an
    ''' exchange-specific opener. Exch "N" or "B" goes to OpenOrderWindowODIN_EQ_Deriv_Curr and "M"
    ''' goes to OpenOrderWindowForCommodity, while any other exchange code opens nothing.
    ''' </summary>
    Private Sub OpenOrderWindowTT5(ByVal OrderStatus As OrderChangeStatus)
        Dim tmpDataRow() As DataRow
        Dim iCounter As Integer = 0
        Dim ExpressModification As Boolean = False
        Try
            ' Nothing opens while the application is logged out or when the grid has no current
            ' row.
            If AppLoginStatus = False Then Exit Sub
            If grOrders.RowCount <= 0 Then Exit Sub
            If grOrders.CurrentRow.Index < 0 Then Exit Sub
            If grOrders.CurrentRow.Index >= 0 Then
                Dim strFilter As String
                Dim isAfterModified As Boolean
                Dim blnAtMkt As Boolean
                Dim blnExecOrderModify As Boolean
                Dim blnSLTriggered As Boolean
                Dim blnStopLoss As Boolean
                Dim curRate As Double = 0.0
                Dim StrikeRate As Double
                Dim iBuySell As Int16
                Dim lDisclosedQty As Long
                Dim dtdateTime As Long
                Dim lTerminalID As Long
                Dim strWireCat As String = ""
                With grOrders.CurrentRow
                    blnExecOrderModify = False
                    iBuySell = 0
                    Dim ExpiryDate As String
                    Dim strBuySell As String
                    Dim strInsType As String
                    Dim strProOrd As String
                    Dim strCPType As String = ""
                    Dim OrderOwner As String
                    ' Grid flags are stored as "Y" text; any other value, including an empty cell,
                    ' becomes False.
                    blnStopLoss = (.Cells(m_WithSL).Value = "Y")
                    blnSLTriggered = (.Cells(m_SLTriggered).Value = "Y")
                    blnAtMkt = (.Cells(m_AtMarket).Value = "Y")
                    'Populating ExpiryDate and StrikeRate
                    ExpiryDate = ""
                    ' These defaults are what a non-derivative row, or a scrip missing from the
                    ' master, passes on: empty expiry, zero strike and empty option text.
                    StrikeRate = 0.0
                    lDisclosedQty = 0
                    dtdateTime = 0
                    isAfterModified = False
                    strBuySell = ""
                    strInsType = "D"
                    strProOrd = ""
                    lTerminalID = 0
                    ' Express handling is only set for a cancel on an order whose status equals
                    ' OrdStatusPrepforExch; a modify never sets it.
                    If OrderStatus = OrderChangeStatus.Cancel Then
                        If .Cells(m_Status).Value = OrdStatusPrepforExch Then
                            ExpressModification = True
                        End If
                    End If
                    ' "B" maps to 0 and every other value maps to 1. Later, 0 is turned into
                    ' OrderBuySell.BUY for the current-rate lookup.
                    iBuySell = IIf(.Cells(m_BuySell).Value = "B", 0, 1)

                    strFilter = "ScripCode='" & .Cells(m_ScripCode).Value & "'"
                    tmpDataRow = GetDataRow(g_DSScripMaster, strFilter)
                    ' A scrip missing from the master leaves strWireCat empty, and a blank wire
                    ' category defaults to "Z" below before the validity check uses it.
                    If tmpDataRow.GetUpperBound(0) >= 0 Then
                        strWireCat = tmpDataRow(0)("WireCat")
                    End If
                    If strWireCat.Trim = "" Then
                        strWireCat = "Z"
                    End If
                    ' strFilter is reused here to hold the status text.
                    ' CheckValidModifyOrCancelOrder judges the request from the action, status and
                    ' wire category, and a False result stops before any window opens.
                    strFilter = CStr(grOrders.Rows(grOrders.CurrentRow.Index).Cells(m_Status).Value)
                    If strFilter = OrdStatusExec Then
                        blnExecOrderModify = True
                    End If
                    If Not CheckValidModifyOrCancelOrder(OrderStatus, strFilter, strWireCat) Then Exit Sub

                    If .Cells(m_ExchType).Value = "D" Then
                        If tmpDataRow.GetUpperBound(0) >= 0 Then
                            ' Expiry is stored as seconds counted from 1980 and is shown as a
                            ' two-digit day, three-letter month and four-digit year.
                            ExpiryDate = Format(Functions.MyFunc.SecondsFrom1980ToDt(CUInt(tmpDataRow(0).Item("Expiry"))), "ddMMMyyyy")
                            StrikeRate = CDbl(tmpDataRow(0).Item("StrikeRate"))
                            ' Only the first character of CPType decides the label, so "CE" gives
                            ' "CALL" and "PE" gives "PUT"; anything else is passed as it stands.
                            ' An empty CPType throws in Substring, the exception is logged and no
                            ' window opens.
                            If tmpDataRow(0).Item("CPType").ToString.Substring(0, 1) = "C" Then
                                strBuySell = "CALL"
                            ElseIf tmpDataRow(0).Item("CPType").ToString.Substring(0, 1) = "P" Then
                                strBuySell = "PUT"
                            Else
                                strBuySell = tmpDataRow(0).Item("CPType")
                            End If
                            strCPType = tmpDataRow(0).Item("Series")
                        End If
                    Else
                        If tmpDataRow.GetUpperBound(0) >= 0 Then
                            strCPType = tmpDataRow(0).Item("Series")
                        End If
                    End If

                    ' The order counts as after-hours when its status is either the after-hours
                    ' placed or the after-hours modified value.
                    If .Cells(m_Status).Value = OrdStatusAHPlaced Or .Cells(m_Status).Value = OrdStatusAHModified Then
                        isAfterModified = True
                    Else
                        isAfterModified = False
                    End If

                    ' The history row is indexed at 0 without a count check, so the order must
                    ' have a history entry for its broker order ID. Otherwise the exception is
                    ' logged and no window opens.
                    strFilter = "BrokerOrderId ='" & .Cells(m_BrokerOrderID).Value & "'"
                    tmpDataRow = GetDataRow(g_DSOrderHistory, strFilter)
                    ' The current rate is fetched for the order's own side, exchange and exchange
                    ' type, so the window can show it next to the order rate.
                    curRate = getCurrentRate(.Cells(m_ScripCode).Value, IIf(iBuySell = 0, OrderBuySell.BUY, OrderBuySell.SELL), .Cells(m_Exch).Value, .Cells(m_ExchType).Value)
                    dtdateTime = tmpDataRow(0).Item("exchordertime")
                    lDisclosedQty = tmpDataRow(0).Item("DisclosedQty")
                    strProOrd = tmpDataRow(0).Item("PropriteryOrd")
                    lTerminalID = tmpDataRow(0).Item("TerminalID")
                    OrderOwner = tmpDataRow(0).Item(m_OrderFor)
                    If .Cells(m_Exch).Value = "N" Or .Cells(m_Exch).Value = "B" Then
                        ' The trigger rate is passed only when the order carries a stop loss,
                        ' otherwise 0. Pending quantity goes in as the working quantity, alongside
                        ' the original and traded quantities.
                        OpenOrderWindowODIN_EQ_Deriv_Curr(OrderStatus, iBuySell, Trim(.Cells(m_Exch).Value), CStr(.Cells(m_ExchType).Value), .Cells(m_ScripCode).Value, .Cells(m_Name).Value, strCPType, _
                        .Cells(m_Rate).Value, curRate, .Cells(m_PendingQty).Value, lDisclosedQty, _
                        blnStopLoss, g_ClientCode, IIf(blnStopLoss, .Cells(m_TriggerRate).Value, 0), False, blnAtMkt, getInstrumentType(.Cells(m_ScripCode).Value), ExpiryDate, StrikeRate, strBuySell, _
                        .Cells(m_ExchangeOrderID).Value, .Cells(m_Qty).Value, .Cells(m_TradedQty).Value, _
                        dtdateTime, isAfterModified, .Cells(m_BrokerOrderID).Value, False, strProOrd, lTerminalID, strWireCat, OrderOwner, blnExecOrderModify, ExpressModification, False, blnSLTriggered)

                    ElseIf .Cells(m_Exch).Value = "M" Then
                        ' For commodities, the trigger rate is passed unconditionally. The
                        ' quantity is also sent multiplied by GetLotSize, so 2 with a lot size of
                        ' 100 gives 200. Validity and validity-up-to values come from the history
                        ' row.
                        OpenOrderWindowForCommodity(OrderStatus, iBuySell, Trim(.Cells(m_Exch).Value), CStr(.Cells(m_ExchType).Value), .Cells(m_ScripCode).Value, .Cells(m_Name).Value, .Cells(m_Rate).Value, curRate, .Cells(m_Qty).Value, lDisclosedQty, .Cells(m_WithSL).Value = "Y", g_ClientCode, .Cells(m_TriggerRate).Value, _
                                                blnAtMkt, ExpiryDate, .Cells(m_ExchangeOrderID).Value, .Cells(m_Qty).Value * GetLotSize((.Cells(m_ScripCode).Value)), .Cells(m_TradedQty).Value, _
                        dtdateTime, isAfterModified, .Cells(m_BrokerOrderID).Value, False, strProOrd, lTerminalID, OrderOwner, blnExecOrderModify, ExpressModification, tmpDataRow(0).Item(m_OrderValidity), tmpDataRow(0).Item("OrderValidityUpTo"), .Cells(m_SLTriggered).Value = "Y")
                    End If


                End With
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace(), ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Cancels every grid order whose status is confirmed, partly executed, "Modified", after-hours
    ''' placed or modified, or SL triggered, after the user accepts the summary built by
    ''' CreateConfirmationMess.
    ''' </summary>
    Private Sub CancelAll()
        Dim tmpDataRow() As DataRow
        Dim frm As New frmConfirmation
        Dim rowCount As Int16
        Dim ExchangeOrderID As Long
        Dim lExpiry As Integer
        Dim lsValue As Integer = 0
        Dim lStrikeRate As Integer
        Dim funds As String = ""
        Dim buySell As String = ""
        Dim strMsg As String
        Dim strFilter As String = ""
        Dim strProprietoryOrd As Boolean = False
        Dim instType As String
        Dim AfterHours As String = "N"
        Dim strExchSeg As String = ""
        Dim strSeries As String = ""
        Dim SenderID As Long = 0
        Dim orderFor As String
        Dim strLocalReqCode As String = ""
        Dim oEQOrdSender As OrderSender
        Dim oFOOrdSender As OrderSender
        Dim bStatus As Boolean = False
        Try
            ' A fixed "D" instrument type is sent with every non-cash cancel request.
            instType = "D"

            ' The wait cursor is set before the early exits below; because they sit inside Try,
            ' the Finally block still restores the cursor.
            Me.Cursor = Cursors.WaitCursor
            If AppLoginStatus = False Then Exit Sub
            strMsg = CreateConfirmationMess()
            ' A blank confirmation message means there is nothing to cancel, so no dialog is
            ' shown.
            If Trim(strMsg) = "" Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            frm.txtMessage.Text = strMsg
            ClrElm(frm)
            ' The wide dialog with a vertical scrollbar lets a long list of orders stay readable.
            frm.MyWidth = 700
            frm.txtMessage.ScrollBars = RichTextBoxScrollBars.Vertical
            If frm.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            For rowCount = 0 To grOrders.RowCount - 1
                With grOrders.Rows(rowCount)
                    If (.Cells(m_Status).Value = OrdStatusConfByExch Or .Cells(m_Status).Value = OrdStatusPartlyExec Or _
                        grOrders.Rows(rowCount).Cells(m_Status).Value = "Modified" Or _
                    grOrders.Rows(rowCount).Cells(m_Status).Value = OrdStatusAHPlaced Or grOrders.Rows(rowCount).Cells(m_Status).Value = OrdStatusAHModified Or _
                        grOrders.Rows(rowCount).Cells(m_Status).Value = OrdStatusSLTriggred) Then
                        strFilter = "scripcode='" & .Cells(m_ScripCode).Value & "'"
                        tmpDataRow = GetDataRow(g_DSScripMaster, strFilter)
                        ' A row whose scrip is missing from the master is skipped entirely, so no
                        ' cancel request is sent for it.
                        If tmpDataRow.GetUpperBound(0) >= 0 Then
                            strSeries = CStr(tmpDataRow(0)("Series"))
                            strExchSeg = getInstrumentType(.Cells(m_ScripCode).Value)
                            buySell = tmpDataRow(0)("CPType")
                            lExpiry = tmpDataRow(0)("Expiry")
                            lStrikeRate = tmpDataRow(0)("StrikeRate")


                            strFilter = "BrokerOrderId ='" & .Cells(m_BrokerOrderID).Value & "'"
                            tmpDataRow = GetDataRow(g_DSOrderHistory, strFilter)
                            If tmpDataRow.GetUpperBound(0) >= 0 Then
                                ExchangeOrderID = tmpDataRow(0)("exchordertime")
                                SenderID = tmpDataRow(0)("TerminalID")
                                orderFor = tmpDataRow(0)(m_OrderFor)
                                AfterHours = tmpDataRow(0)("AfterHours")
                                ' "N" marks a non-proprietary order; any other stored value is
                                ' treated as proprietary.
                                strProprietoryOrd = IIf(tmpDataRow(0)("PropriteryOrd") = "N", False, True)
                            End If

                            ' The shared local order counter is advanced for each request, and
                            ' lsValue keeps the number used by both the sender and
                            ' SaveModifyOrCancelOrder. The request code is the trimmed prefix plus
                            ' a ten-digit ddHHmmssff stamp plus the counter, so prefix "X" with
                            ' counter 12 gives "X", then the stamp, then "12".
                            MxLocalOrderID += 1
                            lsValue = MxLocalOrderID
                            strLocalReqCode = g_OrderRequestCode.Trim & Format(GetDate(), "ddHHmmssff") & MxLocalOrderID
                            ' funds carries the original order side as "BUY" or "SELL" text, not
                            ' an amount.
                            If .Cells(m_BuySell).Value = "B" Then
                                funds = "BUY"
                            Else
                                funds = "SELL"

                            End If
                            ' Exchange type "C" uses the cash sender. Every other type uses the
                            ' F&O sender, which also takes expiry, strike and option type, and
                            ' flags a stop loss only while WithSL is "Y" and the trigger has not
                            ' fired.
                            If .Cells(m_ExchType).Value = "C" Then
                                oEQOrdSender = New OrderSender
                                bStatus = oEQOrdSender.CreateAndSendCashOrder(2, funds, .Cells(m_Name).Value, .Cells(m_Qty).Value, .Cells(m_ExchangeOrderID).Value, .Cells(m_Qty).Value, _
                                                                  .Cells(m_TradedQty).Value, ExchangeOrderID, .Cells(m_Exch).Value, strSeries, _
                                                                  0, _
                                                                  IIf(.Cells(m_AtMarket).Value = "Y", True, False), _
                                                                  Functions.MyFunc.TextToDouble(.Cells(m_Rate).Value), Functions.MyFunc.TextToDouble(.Cells(m_TriggerRate).Value), False, Trim(.Cells(m_WithSL).Value) = "Y", .Cells(m_ScripCode).Value, _
                                                                  AfterHours,
                                                                   lsValue, False, False, strProprietoryOrd, SenderID, orderFor, False, "", Trim(.Cells(m_SLTriggered).Value) = "Y", strLocalReqCode)
                            Else
                                oFOOrdSender = New OrderSender
                                bStatus = oFOOrdSender.CreateAndSendFOOrder(2, funds, .Cells(m_Name).Value, .Cells(m_Qty).Value, .Cells(m_ExchangeOrderID).Value, .Cells(m_Qty).Value, .Cells(m_TradedQty).Value, ExchangeOrderID, .Cells(m_Exch).Value, instType, strExchSeg, lExpiry, lStrikeRate, buySell,
                                         IIf(.Cells(m_AtMarket).Value = "Y", True, False), Functions.MyFunc.TextToDouble(.Cells(m_Rate).Value), Functions.MyFunc.TextToDouble(.Cells(m_TriggerRate).Value), False, Trim(.Cells(m_WithSL).Value) = "Y" And Trim(.Cells(m_SLTriggered).Value) = "N", .Cells(m_ScripCode).Value, AfterHours, lsValue, False, False, strProprietoryOrd, SenderID, "", Trim(.Cells(m_SLTriggered).Value) = "Y", strLocalReqCode)
                            End If
                            ' Only requests the sender accepted are saved as cancels with the
                            ' OrdStatusSent25p status and day validity. Resetting bStatus stops
                            ' the next row from inheriting a success.
                            If bStatus = True Then
                                SaveModifyOrCancelOrder(lsValue, "C", .Cells(m_Qty).Value, 0, .Cells(m_Rate).Value, .Cells(m_AtMarket).Value, _
                                                        .Cells(m_WithSL).Value, .Cells(m_TriggerRate).Value, OrdStatusSent25p, .Cells(m_ExchangeOrderID).Value, .Cells(m_BrokerOrderID).Value, orderFor, strLocalReqCode, Custom.OrderValidity.Day, GetDate)
                                bStatus = False

                            End If
                            ' DoEvents keeps the form responsive during a long loop, and the 70 ms
                            ' pause spaces out consecutive cancel requests.
                            Application.DoEvents()
                            System.Threading.Thread.Sleep(70)
                        End If
                    End If
                End With
            Next

        Catch ex As Exception
            ErrorLog(ex.StackTrace(), ex.ToString)
        Finally
            ' Runs on every exit path, including the early Exit Sub calls, so the cursor is always
            ' restored and the confirmation dialog disposed.
            Me.Cursor = Cursors.Default
            frm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Only hides the panel; its rows stay until the next double-click clears and refills the grid.
    ''' </summary>
    Private Sub btnCloseOrderDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseOrderDetail.Click
        Try
            grbOrderDetail.Visible = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace(), ex.ToString)
        End Try
    End Sub

End Class
