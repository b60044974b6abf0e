' Keeps the in-memory order history (the first table of g_DSOrderHistory) in step with each
' order's life: it adds a row when an order is placed, rewrites it for a modify or cancel,
' restores it on rejection, and marks it rejected or failed to send. SaveModifyOrCancelOrder
' copies each live column into an Old* column before overwriting it, and OrderRejectedby5P and
' OrderRejectedby5P_Spread copy those values back, so a rejection only makes sense after a modify
' has saved them. Most row changes are also pushed to the order grid of fReports when that form
' exists. Each order event is written as a CSV line by OrderLog, which for client types 5 and 6
' also records confirmation times in two lists that share indexes. The file also builds the
' plain-text order confirmations and registers requested scrip tokens.
Partial Public Module Module1

    ''' <summary>
    ''' Status text that FailedToSendOrder writes both into the history table and into the matching
    ''' order grid cell.
    ''' </summary>
    Public OrdStatusFailedToSend As String = "Failed To Send"
    ''' <summary>
    ''' Unique order IDs already seen by OrderLog; the ID at index i belongs to the timing entry at
    ''' index i of g_arrOrderConfDetailLog, and OrderLog appends to the two lists together so their
    ''' indexes stay aligned.
    ''' </summary>
    Private g_arrOrderConfUniqueCode As New ArrayList

#Region "Order book rows"

    ''' <summary>
    ''' Adds a new order (status "Sending") to the order history and the order report. The last
    ''' five values are the image flag and the smart-order legs (stop-loss limit, profit, stop-loss
    ''' trigger, trailing) of the order-history table.
    ''' </summary>
    Public Function SavePlaceOrder1(ByVal LocalOrderID As Integer, ByVal AtMarket As Boolean, ByVal StopLoss As Boolean, ByVal ScripCode As Long, ByVal ReqType As String, ByVal Symbol As String, ByVal OrderFor As String, ByVal Qty As Long, ByVal Price As Double, ByVal TriggerPrice As Double, ByVal ExchType As String, ByVal DisQty As Long, ByVal Exch As String, ByVal bPropriteryOrd As Boolean, ByVal sOrderFor As String, ByVal UniqueOrderID As String, ByVal p_iOrderValidity As Custom.OrderValidity, ByVal p_dtOrderValidUpTo As Date, Optional ByVal sImgFlag As String = "", Optional ByVal dSMOSLLimitRate As Double = 0, Optional ByVal dSMOProfitRate As Double = 0, Optional ByVal dSMOSLTriggerRate As Double = 0, Optional ByVal dSMOTrailingSL As Double = 0, Optional ByVal bMTFFlag As Boolean = False) As Boolean
        Dim drAddNewRow As DataRow
        Try
            ' The history dataset is loaded on first use, so that Tables(0) below exists;
            ' FailedToSendOrder checks the table count for the same reason.
            If g_DSOrderHistory.Tables.Count = 0 Then g_DSOrderHistory = MyXMLHandler.getOrderHistoryDs()
            drAddNewRow = g_DSOrderHistory.Tables(0).NewRow
            drAddNewRow.BeginEdit()
            ' Proprietary orders are filed under g_PropriteryIDEQ instead of the logged-in client;
            ' the modify, reject and duplicate lookups later filter on this ClientCode column.
            drAddNewRow.Item("ClientCode") = IIf(bPropriteryOrd, g_PropriteryIDEQ, g_ClientCode)
            drAddNewRow.Item("OrderRequesterCode") = g_OrderRequestCode
            drAddNewRow.Item("LocalOrderId") = LocalOrderID
            drAddNewRow.Item("LocalOrderTime") = GetDate()
            drAddNewRow.Item("BrokerOrderId") = 0
            drAddNewRow.Item("BrokerOrderTime") = GetDate()
            drAddNewRow.Item("RequestType") = ReqType
            ' Only the first character of the exchange and of the side is stored, e.g. "BSE" gives
            ' "B" and "Sell" gives "S"; an empty string throws here, and the Catch below then
            ' returns False with no row added.
            drAddNewRow.Item("Exch") = Exch.Substring(0, 1)
            drAddNewRow.Item("ExchType") = ExchType
            drAddNewRow.Item("ScripCode") = ScripCode
            drAddNewRow.Item("ScripName") = Trim$(Symbol.ToUpper)
            drAddNewRow.Item("BuySell") = OrderFor.Substring(0, 1)
            drAddNewRow.Item("Qty") = Qty
            drAddNewRow.Item("DisclosedQty") = DisQty
            drAddNewRow.Item("Rate") = Price
            drAddNewRow.Item("AtMarket") = IIf(AtMarket, "Y", "N")
            drAddNewRow.Item("WithSL") = IIf(StopLoss, "Y", "N")
            drAddNewRow.Item("SLTriggerRate") = TriggerPrice
            drAddNewRow.Item("SLTriggered") = "N"
            drAddNewRow.Item("TradedQty") = 0
            ' Nothing has traded yet, so the whole quantity is pending; SaveModifyOrCancelOrder
            ' later moves PendingQty by the change in Qty.
            drAddNewRow.Item("PendingQty") = Qty
            drAddNewRow.Item("OldOrderQty") = 0
            drAddNewRow.Item("ExchOrderId") = 0
            drAddNewRow.Item("ExchOrderTime") = 0
            drAddNewRow.Item("Status") = OrdStatusSent25p
            drAddNewRow.Item("Reason") = ""
            drAddNewRow.Item("AfterHours") = "N"
            drAddNewRow.Item("AHProcess") = "N"
            drAddNewRow.Item("PropriteryOrd") = IIf(bPropriteryOrd, "Y", "N")
            drAddNewRow.Item("TerminalID") = 0
            drAddNewRow.Item("OrderFor") = sOrderFor
            drAddNewRow.Item("UniqueOrderID") = UniqueOrderID
            ' The validity enum is stored as its integer value; SaveModifyOrCancelOrder stores it
            ' the same way.
            drAddNewRow.Item("OrderValidity") = CInt(p_iOrderValidity)
            drAddNewRow.Item("OrderValidityUpTo") = p_dtOrderValidUpTo
            drAddNewRow.Item("ImgFlag") = sImgFlag
            drAddNewRow.Item("SMOSLLimitRate") = dSMOSLLimitRate
            drAddNewRow.Item("SMOProfitRate") = dSMOProfitRate
            drAddNewRow.Item("SMOSLTriggerRate") = dSMOSLTriggerRate
            drAddNewRow.Item("SMOTrailingSL") = dSMOTrailingSL
            drAddNewRow.Item("MTFFlag") = IIf(bMTFFlag, "Y", "N")
            drAddNewRow.EndEdit()
            g_DSOrderHistory.Tables(0).Rows.Add(drAddNewRow)
            ' The new row is committed at once, so the table keeps no pending changes; the other
            ' writers in this file commit the same way.
            g_DSOrderHistory.Tables(0).AcceptChanges()
            ' False tells the grid to add a record, whereas the modify and reject paths pass True
            ' for an existing one.
            If Not fReports Is Nothing Then fReports.AddRecordInOrderGrid(drAddNewRow, False, 0, 0, 0)
            Return True
        Catch ex As Exception
            ' An exception raised before Rows.Add leaves the table unchanged; the caller only sees
            ' False.
            ErrorLog(ex.StackTrace, ex.ToString())
            Return False
        End Try
    End Function

    ''' <summary>
    ''' SavePlaceOrder1 for the order windows that carry the pay-later (MTF) flag.
    ''' </summary>
    Public Function SavePlaceOrdernew(ByVal LocalOrderID As Integer, ByVal AtMarket As Boolean, ByVal StopLoss As Boolean, ByVal ScripCode As Long, ByVal ReqType As String, ByVal Symbol As String, ByVal OrderFor As String, ByVal Qty As Long, ByVal Price As Double, ByVal TriggerPrice As Double, ByVal ExchType As String, ByVal DisQty As Long, ByVal Exch As String, ByVal bPropriteryOrd As Boolean, ByVal sOrderFor As String, ByVal UniqueOrderID As String, ByVal p_iOrderValidity As Custom.OrderValidity, ByVal p_dtOrderValidUpTo As Date, ByVal sImgFlag As String, ByVal dSMOSLLimitRate As Double, ByVal dSMOProfitRate As Double, ByVal dSMOSLTriggerRate As Double, ByVal dSMOTrailingSL As Double, ByVal bMTFFlag As Boolean) As Boolean
        ' Forwards every value, including the MTF flag, so none of the optional defaults of
        ' SavePlaceOrder1 apply.
        Return SavePlaceOrder1(LocalOrderID, AtMarket, StopLoss, ScripCode, ReqType, Symbol, OrderFor, Qty, Price, TriggerPrice, ExchType, DisQty, Exch, bPropriteryOrd, sOrderFor, UniqueOrderID, p_iOrderValidity, p_dtOrderValidUpTo, sImgFlag, dSMOSLLimitRate, dSMOProfitRate, dSMOSLTriggerRate, dSMOTrailingSL, bMTFFlag)
    End Function

    ''' <summary>
    ''' Marks the client's order (by exchange and broker order number) as being modified or
    ''' cancelled, keeping the old values for a rejection to restore.
    ''' </summary>
    Public Function SaveModifyOrCancelOrder(ByVal LocalOrderID As Integer, ByVal ReqType As String, ByVal Qty As Long, ByVal DisQty As Long, ByVal Rate As Double, ByVal atMarket As String, ByVal withSL As String, ByVal triggerPrice As Double, ByVal Status As String, ByVal OldOrderNumber As String, ByVal OldBrokerOrderID As Long, ByVal sOrderFor As String, ByVal UniqueOrderID As String, ByVal p_iOrderValidity As Custom.OrderValidity, ByVal p_dtOrderValidUpTo As DateTime, ByVal sClientCode As String, Optional ByVal sImgFlag As String = "", Optional ByVal dSMOSLLimitRate As Double = 0, Optional ByVal dSMOProfitRate As Double = 0, Optional ByVal dSMOSLTriggerRate As Double = 0, Optional ByVal dSMOTrailingSL As Double = 0) As Boolean
        Dim dataRow() As DataRow
        Try
            ' The order is found by exchange order number, client code and broker order id
            ' together; quotes in the client code are doubled so the filter string stays valid,
            ' and only the first match is changed.
            dataRow = GetDataRow(g_DSOrderHistory, "ExchOrderId='" & OldOrderNumber & "' AND ClientCode='" & Replace(sClientCode, "'", "''") & "' AND BrokerOrderID='" & OldBrokerOrderID & "'")
            ' With no matching row nothing is changed and the caller gets False.
            If dataRow.GetUpperBound(0) < 0 Then Return False
            With dataRow(0)
                .BeginEdit()
                ' The quantity change is taken before Qty is overwritten; e.g. Qty 100 with
                ' PendingQty 60 (40 traded) modified to 150 gives +50, so PendingQty becomes 110,
                ' and a change to 80 gives -20 and PendingQty 40.
                Dim addPendingQty As Double = Qty - .Item("Qty")
                .Item("LocalOrderId") = LocalOrderID
                .Item("UniqueOrderID") = UniqueOrderID
                .Item("LocalOrderTime") = GetDate()
                .Item("RequestType") = ReqType
                ' Each Old* column is saved before its live column is overwritten, because
                ' OrderRejectedby5P restores from exactly these columns; swapping a pair would
                ' lose the old value.
                .Item("OldOrderQty") = .Item("Qty")
                .Item("Qty") = Qty
                .Item("OldDisclosedQty") = .Item("DisclosedQty")
                .Item("DisclosedQty") = DisQty
                .Item("OldRate") = .Item("Rate")
                .Item("Rate") = Rate
                .Item("OldPendingQty") = .Item("PendingQty")
                .Item("PendingQty") += addPendingQty
                .Item("AtMarket") = atMarket
                .Item("OldWithSL") = .Item("WithSL")
                .Item("WithSL") = withSL
                .Item("OldSLTriggerRate") = .Item("SLTriggerRate")
                .Item("SLTriggerRate") = triggerPrice
                .Item("OldOrderStatus") = .Item("Status")
                ' The current broker id is saved, but BrokerOrderId itself is not changed here.
                .Item("OldBrokerOrderId") = .Item("BrokerOrderId")
                .Item("Status") = Status
                .Item("OldOrderFor") = .Item("OrderFor")
                .Item("OrderFor") = sOrderFor
                .Item("OldOrderValidity") = .Item("OrderValidity")
                .Item("OrderValidity") = CInt(p_iOrderValidity)
                ' AtMarket, OrderValidityUpTo and ImgFlag get no Old* copy, so a rejection does
                ' not put them back.
                .Item("OrderValidityUpTo") = p_dtOrderValidUpTo
                .Item("ImgFlag") = sImgFlag
                .Item("OldSMOSLLimitRate") = .Item("SMOSLLimitRate")
                .Item("OldSMOProfitRate") = .Item("SMOProfitRate")
                .Item("OldSMOSLTriggerRate") = .Item("SMOSLTriggerRate")
                .Item("OldSMOTrailingSL") = .Item("SMOTrailingSL")
                .Item("SMOSLLimitRate") = dSMOSLLimitRate
                .Item("SMOProfitRate") = dSMOProfitRate
                .Item("SMOSLTriggerRate") = dSMOSLTriggerRate
                .Item("SMOTrailingSL") = dSMOTrailingSL
                .EndEdit()
                .AcceptChanges()
            End With
            g_DSOrderHistory.Tables(0).AcceptChanges()
            ' The row is refreshed in the grid as an existing record, together with its broker
            ' order id.
            If Not fReports Is Nothing Then fReports.AddRecordInOrderGrid(dataRow(0), True, 0, dataRow(0)("BrokerOrderId"), 0)
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A modify or cancel refused by the broker: the row gets its old values back.
    ''' </summary>
    Public Sub OrderRejectedby5P(ByRef DR As DataRow, ByVal sMessage As String)
        Try
            With DR
                ' Copies back the values SaveModifyOrCancelOrder saved. AtMarket, validity and the
                ' smart-order legs stay as the modify left them. Unlike the other writers here,
                ' this neither calls AcceptChanges nor refreshes the order grid.
                .Item("Status") = .Item("OldOrderStatus")
                .Item("OrderFor") = .Item("OldOrderFor")
                .Item("Qty") = .Item("OldOrderQty")
                .Item("DisclosedQty") = .Item("OldDisclosedQty")
                .Item("Rate") = .Item("OldRate")
                .Item("PendingQty") = .Item("OldPendingQty")
                .Item("WithSL") = .Item("OldWithSL")
                .Item("SLTriggerRate") = .Item("OldSLTriggerRate")
                .Item("BrokerOrderId") = .Item("OldBrokerOrderId")
                ' The broker's message is kept in Reason so it can be shown with the restored
                ' order.
                .Item("Reason") = sMessage
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The same for a spread order: its header row and both leg rows.
    ''' </summary>
    Public Sub OrderRejectedby5P_Spread(ByRef DR As DataRow, ByVal drLegs() As DataRow, ByVal sMessage As String)
        Try
            With DR
                ' The header restores Qty from OldQty, and each leg is restored from its own Old*
                ' columns in the loop below.
                .Item("Status") = .Item("OldOrderStatus")
                .Item("OrderFor") = .Item("OldOrderFor")
                .Item("Qty") = .Item("OldQty")
                .Item("Rate") = .Item("OldRate")
                .Item("PendingQty") = .Item("OldPendingQty")
                .Item("BrokerOrderId") = .Item("OldBrokerOrderId")
                .Item("Reason") = sMessage
            End With
            For Each drLeg As DataRow In drLegs
                drLeg("Qty") = drLeg("OldQty")
                drLeg("Rate") = drLeg("OldRate")
                drLeg("PendingQty") = drLeg("OldPendingQty")
                drLeg("BrokerOrderId") = drLeg("OldBrokerOrderId")
            Next
            ' Only the spread-details table is committed, and only while holding a lock on that
            ' dataset; if the dataset has no tables, nothing is committed.
            SyncLock g_DSSpreadOrderDetails
                If g_DSSpreadOrderDetails.Tables.Count > 0 Then g_DSSpreadOrderDetails.Tables(0).AcceptChanges()
            End SyncLock
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Finds the order by client code and local id, sets its status to OrdStatusRejBy5p, commits it
    ''' and refreshes the grid. The local id is passed to the grid as a Short, so an id above 32767
    ''' overflows there after the status is already committed, and the Catch only logs it.
    ''' </summary>
    Public Sub Update_ServiceRejectedOrder(ByVal p_sClientCode As String, ByVal p_iLocalOrderID As Integer)
        Try
            Dim drOrdHistory() As DataRow = GetDataRow(g_DSOrderHistory, "ClientCode='" & Replace(p_sClientCode, "'", "''") & "' AND " & "LocalOrderId='" & CStr(p_iLocalOrderID) & "'")
            If drOrdHistory.GetUpperBound(0) >= 0 Then
                drOrdHistory(0).Item("Status") = OrdStatusRejBy5p
                g_DSOrderHistory.Tables(0).AcceptChanges()
                If Not (fReports Is Nothing) Then fReports.AddRecordInOrderGrid(drOrdHistory(0), True, 0, 0, CShort(p_iLocalOrderID))
            End If
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' An order that could not be sent: its row in the history and in the order report show it.
    ''' </summary>
    Public Sub FailedToSendOrder(ByVal iLocalOrderID As String)
        Try
            ' Val turns the text id into a number for the filter, e.g. "0042" becomes 42, and
            ' every matching row is marked, not just the first.
            For Each dr As DataRow In GetDataRow(g_DSOrderHistory, "LocalOrderId='" & Val(iLocalOrderID) & "'")
                dr("Status") = OrdStatusFailedToSend
            Next
            If g_DSOrderHistory.Tables.Count > 0 Then g_DSOrderHistory.Tables(0).AcceptChanges()
            If Not fReports Is Nothing Then
                For Each row As DataGridViewRow In fReports.grOrders.Rows
                    ' The grid match compares the raw text, so "0042" finds no cell showing 42
                    ' even though the table filter above matched it; the loop stops at the first
                    ' matching row.
                    If CStr(row.Cells("LocalOrderID").Value) = iLocalOrderID Then
                        row.Cells("Status").Value = OrdStatusFailedToSend
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' True when the order with this local id is the same as the one now being placed (same scrip,
    ''' side, quantity, client and price or market), so the window can ask before sending it again.
    ''' </summary>
    Public Function CheckForDuplicateOrder(ByVal iLocalOrderId As Integer, ByVal lScripCode As Long, ByVal sBuySell As String, ByVal lQty As Long, ByVal bAtMarket As Boolean, ByVal dRate As Double, ByVal sClientCode As String, ByVal IsNewOrder As Integer) As Boolean
        Try
            ' A new order, or a local id of zero or less, has nothing to compare against, so it is
            ' never reported as a duplicate.
            If IsNewOrder > 0 Or iLocalOrderId <= 0 Then Return False
            Dim MyOrder As DataRow() = GetDataRow(g_DSOrderHistory, "LocalOrderId ='" & iLocalOrderId & "'")
            If MyOrder.GetUpperBound(0) < 0 Then Return False
            With MyOrder(0)
                ' Any difference in scrip, side, quantity or client means it is not a duplicate;
                ' the side is compared by its first letter, so "Buy" matches a stored "B".
                If .Item("ScripCode") <> lScripCode Or .Item("BuySell") <> Left(sBuySell, 1) Or .Item("Qty") <> lQty Or .Item("ClientCode") <> sClientCode Then Return False
                ' A market order repeats only a market order, and a limit order only a limit order
                ' at exactly the same rate; e.g. a stored limit at 101.5 matches a new limit at
                ' 101.5 but not a market order.
                If bAtMarket Then Return .Item("AtMarket") = "Y"
                Return .Item("AtMarket") <> "Y" And .Item("Rate") = dRate
            End With
        Catch ex As Exception
            ' An error counts as "not a duplicate", so the order goes ahead without asking.
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

#End Region

#Region "Order log"

    Public Sub CreateOrderDetail(ByVal OrderType As String, ByVal DR As DataRow, ByVal sStatus As String, ByVal ReceiveDT As Date, ByVal oConfirmationType As ConfirmationType)
        Try
            ' Passes the row's columns to OrderLog in its parameter order; the average trade rate
            ' is always 0, and ExchOrderId goes through Val to become a number.
            OrderLog(OrderType, DR("ClientCode"), ReceiveDT, DR("Exch"), DR("ExchType"), DR("ScripCode"), DR("BuySell"),
                     DR("Qty"), DR("AtMarket"), DR("Rate"), DR("WithSL"), DR("SLTriggerRate"), DR("TradedQty"), 0, sStatus, DR("PendingQty"),
                     DR("BrokerOrderId"), Val(DR("ExchOrderId")), DR("ExchOrderTime"), DR("UniqueOrderID"), oConfirmationType)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Logs a spread order: one line per leg.
    ''' </summary>
    Public Sub CreateSpreadOrderDetail(ByVal OrderType As String, ByVal DR As DataRow, ByVal DRFirstLeg As DataRow, ByVal sStatus As String, ByVal ReceiveDT As Date, ByVal oConfirmationType As ConfirmationType)
        Try
            ' Legs are found by the header's broker order id. Each leg logs its own scrip, side,
            ' quantity and rates, with traded quantity worked out as Qty - PendingQty (e.g. 50 -
            ' 20 = 30). Client, exchange and ids are taken from the header.
            For Each drLeg As DataRow In GetDataRow(g_DSSpreadOrderDetails, "BrokerOrderId='" & DR("BrokerOrderId") & "'")
                OrderLog(OrderType, DR("Clientcode"), ReceiveDT, DR("Exch"), DR("ExchType"), drLeg("ScripCode"), drLeg("BuySell"),
                         drLeg("Qty"), drLeg("AtMarket"), drLeg("Rate"), drLeg("WithSL"), drLeg("SLTriggerRate"), drLeg("Qty") - drLeg("PendingQty"), 0, sStatus, drLeg("PendingQty"),
                         DR("BrokerOrderId"), DR("ExchOrderId"), DR("ExchOrderTime"), DR("UniqueOrderId"), oConfirmationType)
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' One CSV line per order event in the day's LogsFolder\OrderLogyyyyMMdd.csv; CTCL terminals
    ''' (client types 5, 6) also time each order's confirmations for the order-time trace.
    ''' </summary>
    Public Sub OrderLog(ByVal sOrderFor As String, ByVal sClientCode As String, ByVal dReceiveTime As Date, ByVal Exch As String, ByVal ExchType As String, ByVal lScripCode As Long, ByVal sBS As String, ByVal lQty As Long, ByVal sAtMarket As String, ByVal dRate As Double, ByVal sWithSL As String, ByVal dSLTriggerRate As Double, ByVal lTradedQty As Long, ByVal dAvgTradeRate As Double, ByVal sStatus As String, ByVal lPendingQty As Long, ByVal lBrokerOrderID As Long, ByVal lExchOrderID As Double, ByVal lExchOrderTime As Long, ByVal sUniqueOrderID As String, ByVal oConfirmationType As ConfirmationType)
        Try
            ' The CSV columns follow the parameter order, ending with the exchange order time; the
            ' unique order id and the confirmation type are not written to the file.
            Dim strToLog As String = sOrderFor.ToUpper & ","
            strToLog = strToLog & sClientCode & "," & dReceiveTime & "," & Exch & "," & ExchType & "," & lScripCode & "," & sBS.Substring(0, 1) & ","
            strToLog = strToLog & lQty & "," & sAtMarket & "," & dRate & "," & sWithSL & "," & dSLTriggerRate & "," & lTradedQty & ","
            strToLog = strToLog & dAvgTradeRate & "," & sStatus & "," & lPendingQty & "," & lBrokerOrderID & "," & lExchOrderID & ","
            strToLog = strToLog & lExchOrderTime & vbCrLf
            ' The file name comes from GlobalParam.ClearDt formatted as yyyyMMdd, not from the
            ' receive time, so every event of one clearing day goes to one file.
            Functions.MyFileIO.WriteToFile(LogsFolder & "\OrderLog" & Format(GlobalParam.ClearDt, "yyyyMMdd") & ".csv", strToLog, False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' A second Try keeps the timing record independent of whether the file write above
        ' succeeded.
        Try
            If GlobalParam.iClientType = 5 Or GlobalParam.iClientType = 6 Then
                Dim OrderTime As New OrderTimeLog
                Dim ivalue As Integer = g_arrOrderConfUniqueCode.IndexOf(sUniqueOrderID)
                ' For a known ID, an exchange confirmation sets ExchConfirmationTime and any other
                ' type except SendTo5P sets RMSConfirmationTime; a known ID with SendTo5P changes
                ' nothing.
                If ivalue >= 0 And oConfirmationType <> ConfirmationType.SendTo5P Then
                    OrderTime = g_arrOrderConfDetailLog.Item(ivalue)
                    If oConfirmationType = ConfirmationType.ExchConfirmation Then
                        OrderTime.ExchConfirmationTime = dReceiveTime
                    Else
                        OrderTime.RMSConfirmationTime = dReceiveTime
                    End If
                ElseIf ivalue < 0 Then
                    ' An unseen ID of any confirmation type starts a new entry whose send time is
                    ' dReceiveTime. The ID and the entry are appended together to keep indexes
                    ' aligned, and both other times start at a fixed placeholder until a later
                    ' call sets them.
                    g_arrOrderConfUniqueCode.Add(sUniqueOrderID)
                    OrderTime.UniqueOrderOD = sUniqueOrderID
                    OrderTime.SendTo5PConfirmationTime = dReceiveTime
                    OrderTime.RMSConfirmationTime = "01/01/1980 12:00:00"
                    OrderTime.ExchConfirmationTime = "01/01/1980 12:00:00"
                    g_arrOrderConfDetailLog.Add(OrderTime)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

#Region "Confirmation texts"

    Private Function ExchangeName(ByVal Exch As String, ByVal ExchType As String) As String
        ' "M" gives "MCX-SX" for type "U" and "MCX" otherwise; "N" gives "NCDEX" for type "X" and
        ' "NSE" otherwise; every other code, "B" included, gives "BSE".
        If Exch = "M" Then Return IIf(ExchType = "U", "MCX-SX", "MCX")
        If Exch = "N" And ExchType = "X" Then Return "NCDEX"
        Return IIf(Exch = "N", "NSE", "BSE")
    End Function

    Function OrderConfirmationMessage(ByVal Exch As String, ByVal ExchType As String, ByVal BuySell As String, ByVal ScripCode As Long, ByVal Symbol As String, ByVal Qty As Long, ByVal LimitPrice As Double, ByVal TrigerPirce As Double, ByVal AtMarket As Boolean, ByVal OldTradedQty As Long, ByVal CurrentRate As Double, ByVal OrderFor As String, Optional ByVal dValueMultiplier As Double = 1) As String
        Try
            ' The client line always shows g_ClientCode, even for an order filed under the
            ' proprietary id.
            Dim strConfirmation As String = "Client Code    : " & g_ClientCode & vbNewLine
            strConfirmation = strConfirmation & "Exch           : " & ExchangeName(Exch, ExchType) & vbNewLine
            strConfirmation = strConfirmation & "Order Type     : " & BuySell & IIf(Trim(OrderFor) <> "", " (" & OrderFor & ")", "") & vbNewLine
            strConfirmation = strConfirmation & "Scrip Code     : " & ScripCode & vbNewLine
            strConfirmation = strConfirmation & "Scrip Name     : " & Symbol.ToUpper & vbNewLine
            strConfirmation = strConfirmation & "Quantity       : " & Qty & vbNewLine
            ' The format shows two to four decimals, e.g. 1234.5 as "1,234.50" and 12.3456 as
            ' "12.3456"; a market order shows "At Market" instead.
            strConfirmation = strConfirmation & "Price (Rs.)    : " & IIf(AtMarket, "At Market", Format(LimitPrice, "#,##0.00##")) & vbNewLine
            ' The value line appears only for a positive rate: Qty × CurrentRate × multiplier,
            ' e.g. 10 × 250.5 × 1 shows "2,505.00".
            If CurrentRate > 0.0 Then strConfirmation = strConfirmation & "Value          : " & Format(Qty * CurrentRate * dValueMultiplier, "#,##0.00") & vbNewLine
            If TrigerPirce > 0.0 Then strConfirmation = strConfirmation & "Trigger Pr(Rs) : " & Format(TrigerPirce, "#,##0.00##") & vbNewLine
            ' The traded-quantity line has no trailing newline, unlike the lines above it.
            If OldTradedQty > 0 Then strConfirmation = strConfirmation & "Traded Qty     : " & OldTradedQty
            Return strConfirmation
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            ' On failure the caller gets an empty text instead of a partial one.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Commodity orders: the value counts the lot size and the price numerator/denominator.
    ''' </summary>
    Function OrderConfirmationMessageComm(ByVal Exch As String, ByVal ExchType As String, ByVal BuySell As String, ByVal ScripCode As Long, ByVal Symbol As String, ByVal Qty As Long, ByVal LimitPrice As Double, ByVal TrigerPirce As Double, ByVal AtMarket As Boolean, ByVal OldTradedQty As Long, ByVal CurrentRate As Double, ByVal LotSize As Double, ByVal PriceNumDnum As Double, ByVal GenNumDNum As Double) As String
        ' Each factor falls back to 1 when it is zero or negative; e.g. lot size 100 with both
        ' numerators 0 gives 100, so 2 at 55.25 shows a value of 11,050.00.
        Dim dMul As Double = IIf(LotSize > 0, LotSize, 1) * IIf(PriceNumDnum > 0, PriceNumDnum, 1) * IIf(GenNumDNum > 0, GenNumDNum, 1)
        Return OrderConfirmationMessage(Exch, ExchType, BuySell, ScripCode, Symbol, Qty, LimitPrice, TrigerPirce, AtMarket, OldTradedQty, CurrentRate, "", dMul)
    End Function

    ''' <summary>
    ''' A smart (bracket) order as three texts joined by "~": the main order (at LimitPrice with
    ''' trigger TriggerPrice, at market when LimitPrice is 0), its stop-loss leg (SLPrice, trigger
    ''' SLTriggerPrice) and its profit leg (ProfitPrice), both legs on the other side.
    ''' </summary>
    Function SMOrderConfirmationMessage(ByVal Exch As String, ByVal ExchType As String, ByVal BuySell As String, ByVal ScripCode As Long, ByVal Symbol As String, ByVal Qty As Long, ByVal SLPrice As Double, ByVal SLTriggerPrice As Double, ByVal ProfitPrice As Double, ByVal SLAtMarket As Boolean, ByVal OldTradedQty As Long, ByVal CurrentRate As Double, ByVal OrderType As String, ByVal TriggerPrice As Double, ByVal TrailingSL As Double, ByVal LimitPrice As Double) As String
        ' Only "BUY", in any case, gives "SELL"; every other side text gives "BUY".
        Dim sOther As String = IIf(UCase(BuySell) = "BUY", "SELL", "BUY")
        ' The main order is at market when LimitPrice is 0, and its value then uses CurrentRate;
        ' otherwise the value uses LimitPrice.
        Dim sMain As String = OrderConfirmationMessage(Exch, ExchType, BuySell, ScripCode, Symbol, Qty, LimitPrice, TriggerPrice, LimitPrice = 0, OldTradedQty, IIf(LimitPrice = 0, CurrentRate, LimitPrice), OrderType)
        ' The legs pass rate 0 and traded quantity 0, so they show neither a value line nor a
        ' traded line.
        Dim sSL As String = OrderConfirmationMessage(Exch, ExchType, sOther, ScripCode, Symbol, Qty, SLPrice, SLTriggerPrice, SLAtMarket, 0, 0, "")
        If TrailingSL > 0 Then sSL = sSL & vbNewLine & "Trailing SL    : " & Format(TrailingSL, "#,##0.00##")
        ' The profit leg has no trigger and is shown at market when ProfitPrice is 0.
        Dim sProfit As String = OrderConfirmationMessage(Exch, ExchType, sOther, ScripCode, Symbol, Qty, ProfitPrice, 0, ProfitPrice = 0, 0, 0, "")
        Return sMain & "~" & sSL & "~" & sProfit
    End Function

#End Region

    ''' <summary>
    ''' Keeps the tokens of a scrip-detail request so that their broadcast is taken in.
    ''' </summary>
    Public Sub AddRequestedScripCode(ByVal stReq As Custom.ScripDetailRequest)
        Try
            ' Each of the first NoOfScrips entries is kept under its token text as both key and
            ' value; tokens of zero or less and tokens already present are skipped.
            For sCode As Integer = 0 To stReq.NoOfScrips - 1
                Dim sToken As String = CStr(stReq.ScripMktDetails(sCode).Token)
                If CLng(sToken) > 0 AndAlso Not g_RequestedScrip1.ContainsKey(sToken) Then g_RequestedScrip1.Add(sToken, sToken)
            Next sCode
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Module
