''' <summary>
''' Splits one cash order into slices no larger than a quantity limit and sends them one after
''' another. getorderDetailsslicing drives the flow. For a modify, the first slice reshapes the
''' existing order through ModifyOrCancelOrder and SendOrder, and the rest goes out as new orders in
''' a loop sized by GetQtySlice. For a client login, SendOrder counts each queued slice in
''' m_ordercountcash. bulkorderdetailsCash then submits the shared WebSerMethod.OrdBulkCash queue in
''' one BulkorderAPI call once that count matches the queue and no quantity remains. Every slice
''' bumps the global MxLocalOrderID, so each gets its own local and unique id.
''' </summary>
Public Class SlicingCash
#Region "fields"
    ''' <summary>
    ''' Number of client slices handed to the bulk path since the last bulk submit. It is compared
    ''' with the queue length to decide when to submit, and is reset to 0 right after the submit.
    ''' </summary>
    Private m_ordercountcash As Long = 0
#End Region
#Region "public property"
    Public Property ordercount As Long
        Get
            Return m_ordercountcash
        End Get
        Set(ByVal Value As Long)
            m_ordercountcash = Value
        End Set
    End Property
#End Region
#Region "methods"
    ''' <summary>
    ''' Does nothing unless slicing is enabled and the request is not a cancel (type 2). Returns no
    ''' value, and failures are only logged. Qty and DisQty hold what is still left to send after
    ''' each slice.
    ''' </summary>
    Public Function getorderDetailsslicing(ByVal ordersDetails As Custom.CashorderDetails)
        Try
            Dim LocalOrderId As Long
            Dim sUniqueOrderId As String = ""
            Dim Qty As Long = ordersDetails.lQty
            If ordersDetails.sliceEnable Then
                If ordersDetails.iRequestType <> 2 Then 'If Not Cancel Request then goes for Slicing
                    ' Set before any slice goes out. It is cleared once a modify slice has been
                    ' sent, or in the loop once more quantity is known to follow a slice.
                    WebSerMethod.OnlySingleOrder = True
                    Dim DisQty As Long = ordersDetails.lDisQty
                    Dim QtySlice As Long = 0 : Dim DQSlice As Long = 0
                    ' A modify reuses the existing order for the first slice only; the remaining
                    ' quantity then goes out as new orders in the loop below.
                    If ordersDetails.iRequestType = 1 Then 'In case of modify request, modifies same order
                        GetQtySlice(Qty, DisQty, QtySlice, DQSlice, ordersDetails)
                        ' When the slice hit the limit, the traded part is taken off. The modified
                        ' order's total (slice plus lOldTradedQty, added back in
                        ' ModifyOrCancelOrder and SendOrder) then stays at the limit. Example: Qty
                        ' 2500, limit 1000, 300 traded gives a slice of 700, a modified total of
                        ' 1000, and 1800 left for new slices.
                        If ordersDetails.qtylimit = QtySlice Then
                            QtySlice = QtySlice - ordersDetails.lOldTradedQty
                        End If
                        ' Each slice takes the next global local id. The unique id joins the
                        ' request code, a ddHHmmssff timestamp and that id.
                        GlobalParam.MxLocalOrderID += 1
                        LocalOrderId = GlobalParam.MxLocalOrderID
                        sUniqueOrderId = g_OrderRequestCode.Trim & Format(GetDate(), "ddHHmmssff") & GlobalParam.MxLocalOrderID
                        If ordersDetails.iRequestType = 1 AndAlso (ordersDetails.sExch = "N" And ordersDetails.bStopLoss) Then
                            ordersDetails.SLTriggered = False 'resetting to false so that used as CurrRateFlag (used in XML)
                        End If
                        ModifyOrCancelOrder(LocalOrderId, IIf(ordersDetails.iRequestType = 1, "M", "C"), ordersDetails.sOrderFor, sUniqueOrderId, g_ClientCode, ordersDetails.sOrdValidity, ordersDetails.p_dtOrderValidUpTo, QtySlice, DQSlice, ordersDetails)
                        SendOrder(LocalOrderId, False, sUniqueOrderId, QtySlice, DQSlice, ordersDetails.sBuySell, ordersDetails)
                        WebSerMethod.OnlySingleOrder = False
                        ' From here the order counts as new, so the loop below picks up whatever
                        ' quantity remains.
                        ordersDetails.iRequestType = 0
                        Qty = Qty - QtySlice
                        If DisQty > 0 Then DisQty = DisQty - DQSlice
                        ' For a client, this attempts the bulk submit, which only fires once no
                        ' quantity remains.
                        If GlobalParam.UserRole = Module1.UserRole.Client Then
                            bulkorderdetailsCash(Qty, DisQty)
                        End If
                    End If
                    If ordersDetails.iRequestType = 0 Then
                        While (Qty > 0)
                            ' A new slice has no traded part, so SendOrder's Qty + lOldTradedQty
                            ' equals the slice itself.
                            ordersDetails.lOldTradedQty = 0
                            QtySlice = 0 : DQSlice = 0
                            ' Example: Qty 2500, limit 1000, disclosed 500 gives slices of
                            ' 1000/200, 1000/200 and 500/100.
                            GetQtySlice(Qty, DisQty, QtySlice, DQSlice, ordersDetails)
                            GlobalParam.MxLocalOrderID += 1
                            LocalOrderId = GlobalParam.MxLocalOrderID
                            sUniqueOrderId = g_OrderRequestCode.Trim & Format(GetDate(), "ddHHmmssff") & GlobalParam.MxLocalOrderID
                            ' Place Order request
                            SavePlaceOrder1(LocalOrderId, ordersDetails.bAtMarket, ordersDetails.bStopLoss, ordersDetails.iScripCode, "P", ordersDetails.sScripName, ordersDetails.sBuySell, QtySlice, ordersDetails.dCurrentRate, ordersDetails.dTriggerRate, "C", DQSlice, ordersDetails.sExch, ordersDetails.bProCli, ordersDetails.sOrderFor, sUniqueOrderId, ordersDetails.sOrdValidity, ordersDetails.p_dtOrderValidUpTo, "", 0, 0, 0, 0)
                            SendOrder(LocalOrderId, False, sUniqueOrderId, QtySlice, DQSlice, ordersDetails.sBuySell, ordersDetails)
                            ' Cleared only while quantity remains after this slice, so an order
                            ' that fits in one slice leaves OnlySingleOrder set.
                            If Qty <> QtySlice Then
                                WebSerMethod.OnlySingleOrder = False
                            End If
                            Qty = Qty - QtySlice
                            ' Disclosed quantity is reduced only while some is left; in the
                            ' example above DisQty goes 500, 300, 100, 0.
                            If DisQty > 0 Then DisQty = DisQty - DQSlice
                            If GlobalParam.UserRole = Module1.UserRole.Client Then
                                bulkorderdetailsCash(Qty, DisQty)
                            End If
                        End While
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Records the modify or cancel with the total quantity (the slice plus what has already
    ''' traded), together with the old exchange and broker order numbers. Returns False instead of
    ''' raising when saving fails.
    ''' </summary>
    Function ModifyOrCancelOrder(ByVal LocalOrderID As Integer, ByVal ReqType As String, ByVal sOrderFor As String, ByVal UniqueOrderID As String, ByVal p_sClientCode As String, ByVal OrdValidity As Custom.OrderValidity, ByVal dtValidUpto As Date,
ByVal Qty As Long, ByVal DisQty As Long, ByVal order As Custom.CashorderDetails) As Boolean
        Try
            SaveModifyOrCancelOrder(LocalOrderID, ReqType, Qty + order.lOldTradedQty, DisQty, order.dCurrentRate, IIf(order.bAtMarket = True, "Y", "N"), IIf(order.bStopLoss = True, "Y", "N"), order.dTriggerRate, OrdStatusSent25p, order.dOldOrderNumber, order.oldbrokerorderid, order.sOrderFor,
                                 UniqueOrderID, OrdValidity, dtValidUpto, p_sClientCode, "", 0, 0, 0, order.Trail)
            ModifyOrCancelOrder = True
        Catch ex As Exception
            ModifyOrCancelOrder = False
        End Try
    End Function
    ''' <summary>
    ''' Orders for "S", and "C" orders that are not new, go through ModifySLProfitOrders. Other
    ''' orders of a client are queued for the bulk call (bumping the slice counter); a dealer's go out one by one.
    ''' </summary>
    Private Function SendOrder(ByVal LocalOrderID As Long, ByVal bIsDuplicateOrder As Boolean, ByVal sUniqueOrderID As String, ByVal Qty As Long,
                               ByVal DisQty As Long, ByVal buysell As String, ByVal order As Custom.CashorderDetails) As Boolean
        'buysell = "B" Buy and "S" sell
        Dim pl As String = "D" 'C in case of Cover, D in Case of Delivery
        Dim CheckPrice As Boolean = IIf(order.dCurrentRate = 0, True, False)
        Dim bIsSLOrder As Boolean = IIf(order.bStopLoss, True, False)
        Dim bIOCOrder As Boolean = IIf(order.bIOC, True, False)
        Dim bGTCOrder As Boolean = IIf(order.bGTC, True, False)
        ' The dealer path falls back to realrate when no current rate is set; the client and
        ' stop-loss paths pass dCurrentRate as it is.
        Dim Rate As Double = IIf(order.dCurrentRate = 0, order.realrate, order.dCurrentRate)
        Dim afterhrs As Boolean = False
        Try
            Dim c As String = ""
            ' A dealer acts for the client named on the order, while a client sends under the
            ' logged-in code.
            If GlobalParam.UserRole <> Module1.UserRole.Client Then
                c = order.sClientCode
            Else
                c = g_ClientCode
            End If
            Dim nonmtf As Boolean = False
            ' nonmtf is True for anything other than delivery ("D") and is passed only to
            ' ModifySLProfitOrders.
            If pl <> order.sOrderFor Then
                nonmtf = True
            End If
            ' Total quantity sent for the order; for a modify this includes the part already
            ' traded.
            Dim tQty As Long = Qty + order.lOldTradedQty
            Dim order1 As New OrderSender
            If order.sOrderFor = "S" Or (order.sOrderFor = "C" AndAlso order.iRequestType <> 0) Then ' For SL modify/cancel 
                order1.ModifySLProfitOrders(c, order.iRequestType, buysell, order.sScripName, tQty, order.dOldOrderNumber, order.lOldOrderVolume, order.lOldTradedQty, order.dExchOrderTime, order.sExch, "C", order.sSeries, DisQty, order.bAtMarket, order.dCurrentRate, order.dTriggerRate, order.bIOC, order.bStopLoss, order.iScripCode, order.AfterHours, LocalOrderID, sUniqueOrderID, False, bIsDuplicateOrder, afterhrs, order.lTerminalID, IIf(order.sOrderFor = "S" Or order.sOrderFor = "C", order.sOrderFor, pl), nonmtf, order.p_sALIASCode, order.SLTriggered, order.dCurrentRate, 0, order.dTriggerRate, 0, 0, order.Trail)
            ElseIf GlobalParam.UserRole = Module1.UserRole.Client Then                      ' This case for client so that order send on socket and socket end for client
                ' Counted before the send so bulkorderdetailsCash can match the count against the
                ' OrdBulkCash queue.
                m_ordercountcash += 1
                order1.CreateAndSend_CashOrderV2Slicing(order.sClientCode, order.iRequestType, buysell, order.sScripName, Qty + order.lOldTradedQty, order.dOldOrderNumber, order.lOldOrderVolume, order.lOldTradedQty, order.dExchOrderTime, order.sExch, order.sSeries, DisQty, order.bAtMarket, order.dCurrentRate, order.dTriggerRate, order.bIOC, order.bGTC, order.bStopLoss, order.iScripCode, order.AfterHours, LocalOrderID, False, bIsDuplicateOrder, order.bProCli, order.lTerminalID, IIf(order.sOrderFor = "S", "S", order.sOrderFor), order.bHasOrderTypeChange, order.p_sALIASCode, order.SLTriggered, sUniqueOrderID, order.p_dtOrderValidUpTo)
            Else
                order1.CreateAndSend_CashOrder(c, order.iRequestType, buysell, order.sScripName, tQty, order.dOldOrderNumber, order.lOldOrderVolume, order.lOldTradedQty, order.dExchOrderTime, order.sExch, order.sSeries, DisQty, order.bAtMarket, Rate, order.dTriggerRate, order.bIOC, order.bGTC, order.bStopLoss, order.iScripCode, order.AfterHours, LocalOrderID, False, bIsDuplicateOrder, order.bProCli, order.lTerminalID, order.sOrderFor, order.bHasOrderTypeChange, order.p_sALIASCode, order.SLTriggered, sUniqueOrderID, order.p_dtOrderValidUpTo)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns the next slice through the ByRef outputs. The slice is the whole Qty when it fits
    ''' within qtylimit or when qtylimit is 0, otherwise it is qtylimit. The disclosed slice keeps
    ''' the disclosed-to-total ratio and is rounded with Math.Round's default half-to-even, so a
    ''' slice of 5 at 50% discloses 2. With Qty 0 the ratio cannot convert to Decimal, so the
    ''' exception is logged and the outputs keep their incoming values.
    ''' </summary>
    Private Function GetQtySlice(ByVal Qty As Long, ByVal DisClosedQty As Long, ByRef QtySlice As Long, ByRef DQSlice As Long, ByVal orders As Custom.CashorderDetails)
        Try

            Dim DQRat As Decimal = (DisClosedQty / Qty) * 100
            QtySlice = IIf(Qty > orders.qtylimit, IIf(orders.qtylimit = 0, Qty, orders.qtylimit), Qty)
            DQSlice = Math.Round(QtySlice * (DQRat / 100))
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Function
    ''' <summary>
    ''' Submits all queued client slices in one bulk call after the last slice of the order. Returns
    ''' at once unless the queue length equals ordercount and remainingqty is 0.
    ''' </summary>
    Private Function bulkorderdetailsCash(ByVal remainingqty As Long, ByVal disremainingqty As Long)
        Try
            Dim ii As Long = 0
            Dim iObj As Object = 0
            Dim orderresp As New Custom.OrderResponsetBulk
            If WebSerMethod.OrdBulkCash.Count = ordercount And remainingqty = 0 Then
                ' The counter is reset right after the call, whatever the outcome.
                orderresp = BulkorderAPI(WebSerMethod.OrdBulkCash)
                ordercount = 0
            Else
                Exit Function
            End If
            Dim orderresplist As New List(Of Custom.OrderResV2Body)
            ' With no response at all, every queued order is marked failed and a message is
            ' written for each client. One confirmation is then shown and the queue is emptied.
            If orderresp Is Nothing Then
                For Each ord As Custom.OrderReqBulkData In WebSerMethod.OrdBulkCash
                    FailedToSendOrder(ord.OrderID)
                    frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", ord.ClientCode)
                Next
                frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False)
                WebSerMethod.OrdBulkCash.Clear()
                Exit Function
            End If
            ' Response items are loaded into a table so that each row carries its LocalOrderID and
            ' ClientCode for the failure messages.
            Dim dt As DataTable = ConvertToDataTable(Of Custom.OrderResV2Body)(orderresp.body.OrderResponseData)
            Dim ds As New DataSet
            ds.Tables.Add(dt)
            For Each datatb As DataTable In ds.Tables
                For Each row As DataRow In datatb.Rows
                    If orderresp Is Nothing Then ' wrote on 2 nov 2015
                        FailedToSendOrder(row("LocalOrderID"))
                        frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", row("ClientCode"))
                        frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False)
                    ElseIf orderresp.head.status <> 0 Then
                        FailedToSendOrder(row("LocalOrderID"))
                        frmMDI.Write2MsgBoard("Session Expired, Application not able to place this order", row("ClientCode"))
                        frmMDI.ConfirmationsMess("Session Expired, Application not able to place this order", False)
                    Else
                        ' On success, each response item is passed on with the OrderFor of the
                        ' request at the same index, so responses are taken to come back in
                        ' request order. Exit For stops after one pass, so the items are not
                        ' handled again for every row.
                        Dim i As Long = orderresp.body.OrderResponseData.Count - 1
                        ii = 0
                        Do While ii <= i
                            Receiver.Handle_RMSConfirmationV3(orderresp.body.OrderResponseData.Item(CInt(ii)), WebSerMethod.OrdBulkCash.Item(CInt(ii)).OrderFor, "", TcpReceiver.ByteResSource.Web)
                            ii = ii + 1
                        Loop
                        Exit For
                    End If
                Next
            Next
            ' The queue is emptied after handling, so the next order starts from an empty queue.
            WebSerMethod.OrdBulkCash.Clear()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Function
#End Region

End Class
