''' <summary>
''' Splits one derivatives order (exchange type "D") into slices, by quantity or by lots, and sends
''' them in turn. getorderDetailsslicing sends a modify's first slice through ModifyOrCancelOrder
''' and SendOrder, then loops over the rest as new orders. GetQtySliceFO sizes each slice and
''' SavePlaceOrder1 records it. For a client login, SendOrder counts queued slices in
''' m_ordercountFNO. bulkorderdetailsFNO submits the shared WebSerMethod.OrdBulkFNO queue through
''' BulkorderAPI once that count matches and no quantity remains, then routes the responses to the
''' confirmation handler.
''' </summary>
Public Class SlicingFNO
#Region "FieldsFNO"
    ''' <summary>
    ''' Client slices queued since the last bulk submit; reset to 0 when the bulk call is made.
    ''' </summary>
    Private m_ordercountFNO As Long = 0
#End Region
#Region "PublicPropertyFNO"
    Public Property ordercountFNO As Long
        Get
            Return m_ordercountFNO
        End Get
        Set(ByVal Value As Long)
            m_ordercountFNO = Value
        End Set
    End Property
#End Region
#Region "methods"
    ''' <summary>
    ''' Only non-cancel derivatives requests with slicing enabled are sliced. Nothing is returned,
    ''' and failures are logged.
    ''' </summary>
    Public Function getorderDetailsslicing(ByVal ordersDetails As Custom.FOorderDetails)
        Try
            Dim LocalOrderId As Integer
            Dim sUniqueOrderId As String = ""
            ' Set True even when the order is not sliced. It is cleared only inside the loop, once
            ' more quantity is known to follow a slice.
            WebSerMethod.OnlySingleOrder = True
            Dim Qty As Long = 0 : Dim QtySlice As Long = 0
            Qty = ordersDetails.lQty
            If ordersDetails.SliceEnable Then
                If ordersDetails.iRequestType <> 2 AndAlso ordersDetails.sExchType = "D" Then
                    If ordersDetails.iRequestType = 1 Then 'In case of modify request, modifies same order
                        ' The first slice goes to the existing order. Example: Qty 1800, limit
                        ' 900, 200 traded gives 700 for the modify, a saved total of 900, and 1100
                        ' left.
                        QtySlice = GetQtySliceFO(Qty, ordersDetails)
                        If ordersDetails.Qtylimit = QtySlice Then 'For iOldTradedQty in modify
                            QtySlice = QtySlice - ordersDetails.iOldTradedQty
                        End If
                        ' Each slice takes the next global local id. The unique id joins the
                        ' request code, a ddHHmmssff timestamp and that id.
                        GlobalParam.MxLocalOrderID += 1
                        LocalOrderId = GlobalParam.MxLocalOrderID
                        sUniqueOrderId = g_OrderRequestCode.Trim & Format(GetDate(), "ddHHmmssff") & GlobalParam.MxLocalOrderID
                        If (ordersDetails.sExch = "N" AndAlso ordersDetails.sExchType = "D") And ordersDetails.bStopLoss Then
                            ordersDetails.SLTriggered = False 'resetting to false so that used as CurrRateFlag (used in XML)
                        End If
                        ModifyOrCancelOrder(LocalOrderId, IIf(ordersDetails.iRequestType = 1, "M", "C"), sUniqueOrderId, g_ClientCode, ordersDetails.OrdValidity, QtySlice, ordersDetails)
                        SendOrder(LocalOrderId, ordersDetails.IsDuplicateOrder, sUniqueOrderId, QtySlice, ordersDetails.sBuySell, ordersDetails)
                        ' From here the rest goes out as new orders, and the loop below takes
                        ' over.
                        ordersDetails.iRequestType = 0
                        Qty = Qty - QtySlice
                        If GlobalParam.UserRole = Module1.UserRole.Client Then
                            bulkorderdetailsFNO(Qty, 0, ordersDetails.sOrdProduct)
                        End If
                    End If
                    ' A new order enters this loop directly, with its full quantity.
                    While (Qty > 0)
                        ' New slices have no traded part, so SendOrder's tQty equals the slice.
                        ordersDetails.iOldTradedQty = 0
                        QtySlice = 0
                        QtySlice = GetQtySliceFO(Qty, ordersDetails)
                        ' A zero slice, from a lot count of 0 or a failure in GetQtySliceFO, would
                        ' otherwise never reduce Qty and the loop would not end.
                        If QtySlice <= 0 Then Exit While
                        GlobalParam.MxLocalOrderID += 1
                        LocalOrderId = GlobalParam.MxLocalOrderID
                        sUniqueOrderId = g_OrderRequestCode.Trim & Format(GetDate(), "ddHHmmssff") & GlobalParam.MxLocalOrderID
                        If ordersDetails.iRequestType = 0 Then 'send placeorder xml only for new order
                            ' A zero limit rate is recorded as an at-market order, and the current
                            ' date is stored as the validity date.
                            SavePlaceOrder1(LocalOrderId, ordersDetails.dLimitRate = 0, ordersDetails.bStopLoss, ordersDetails.iScripCode, "P", ordersDetails.sSymbol, ordersDetails.sBuySell, QtySlice, ordersDetails.dLimitRate, ordersDetails.dTriggerRate, ordersDetails.sExchType, 0, ordersDetails.sExch, ordersDetails.bProCli, ordersDetails.sOrdProduct, sUniqueOrderId, ordersDetails.OrdValidity, GetDate, "", 0, 0, 0, 0)
                        End If
                        SendOrder(LocalOrderId, ordersDetails.IsDuplicateOrder, sUniqueOrderId, QtySlice, ordersDetails.sBuySell, ordersDetails)
                        ' Cleared only while quantity remains after this slice.
                        If Qty <> QtySlice Then
                            WebSerMethod.OnlySingleOrder = False
                        End If
                        Qty = Qty - QtySlice
                        ' For a client, this attempts the bulk submit, which only fires once Qty
                        ' reaches 0.
                        If GlobalParam.UserRole = Module1.UserRole.Client Then
                            bulkorderdetailsFNO(Qty, 0, ordersDetails.sOrdProduct)
                        End If
                    End While
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Returns the next slice size. By quantity it is Qty when it fits within Qtylimit or Qtylimit
    ''' is 0, otherwise Qtylimit. By lots it is at most MarketLot times the entered slot count, or
    ''' Maxlot when no slot count is entered. Example: MarketLot 50, slots "3", Qty 400 gives 150,
    ''' 150, then 100. On any exception the result is 0, which ends the caller's loop.
    ''' </summary>
    Private Function GetQtySliceFO(ByVal Qty As Long, ByVal objFOorderDetails As Custom.FOorderDetails) As Long
        Try

            If Not objFOorderDetails.checkslicingbylot Then 'By Quantity
                Return IIf(Qty > objFOorderDetails.Qtylimit, IIf(objFOorderDetails.Qtylimit = 0, Qty, objFOorderDetails.Qtylimit), Qty)
            Else 'By slots
                Dim lot As Short
                If objFOorderDetails.SlotEntered = "" Then
                    lot = CShort(objFOorderDetails.Maxlot)
                Else
                    ' A slot count that does not parse, or that exceeds the Short range, throws
                    ' and so yields 0.
                    lot = CShort(CInt(objFOorderDetails.SlotEntered))
                End If
                Dim lotqty As Long = objFOorderDetails.MarketLot * lot
                Return IIf(Qty > lotqty, lotqty, Qty)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Saves the modify or cancel with the slice plus the traded quantity as the total, no
    ''' disclosed quantity, and the current date as validity date. Returns False when saving fails.
    ''' </summary>
    Function ModifyOrCancelOrder(ByVal LocalOrderID As Integer, ByVal ReqType As String, ByVal sUniqueOrderID As String, ByVal p_sClientCode As String, ByVal OrdValidity As Custom.OrderValidity, ByVal Qty As Long, ByVal order As Custom.FOorderDetails) As Boolean
        Try

            SaveModifyOrCancelOrder(LocalOrderID, ReqType, Qty + order.iOldTradedQty, 0, order.dLimitRate, IIf(order.bAtMarket = True, "Y", "N"), IIf(order.bStopLoss = True, "Y", "N"), order.dTriggerRate, OrdStatusSent25p, order.dOldOrderNumber, order.oldbrokerorderid, order.sOrdProduct, sUniqueOrderID, OrdValidity, GetDate, p_sClientCode, "", 0, 0, 0, order.Trail)
            ModifyOrCancelOrder = True
        Catch ex As Exception
            ModifyOrCancelOrder = False
        End Try
    End Function
    ''' <summary>
    ''' Orders for "S", and "C" orders that are not new, go through ModifySLProfitOrders. Other
    ''' orders of a client are queued and counted for the bulk submit; a dealer's go out one by one.
    ''' </summary>
    Private Function SendOrder(ByVal LocalOrderID As Long, ByVal bIsDuplicateOrder As Boolean, ByVal sUniqueOrderID As String, ByVal Qty As Long, ByVal buysell As String, ByVal order As Custom.FOorderDetails) As Boolean
        Dim afterhrs As Boolean = False
        Try
            Dim c As String = ""
            If GlobalParam.UserRole <> Module1.UserRole.Client Then
                c = order.sClientCode
            Else
                c = g_ClientCode
            End If
            ' Full order quantity including what has already traded, used on every send path
            ' below.
            Dim tQty As Long = Qty + order.iOldTradedQty
            Dim order1 As New OrderSender
            ' Only this path passes the order's disclosed quantity.
            If order.sOrdProduct = "S" Or (order.sOrdProduct = "C" AndAlso order.iRequestType <> 0) Then ' For SL modify/cancel 
                order1.ModifySLProfitOrders(c, order.iRequestType, buysell, order.sSymbol, tQty, order.dOldOrderNumber, order.iOldOrderVolume, order.iOldTradedQty, order.lExchOrderTime, order.sExch, "D", order.sInstrument, order.lDisQty, False, order.dLimitRate, order.dTriggerRate, order.bIOC, order.bStopLoss, order.iScripCode, order.sAfterHours, LocalOrderID, sUniqueOrderID, False, bIsDuplicateOrder, afterhrs, order.lTerminalID, order.sOrdProduct, False, order.p_sALIASCode, order.SLTriggered, order.dLimitRate, 0, order.dTriggerRate, 0, 0, order.Trail)
            ElseIf GlobalParam.UserRole = Module1.UserRole.Client Then
                ' Counted so bulkorderdetailsFNO knows when every slice of the order has been
                ' queued.
                m_ordercountFNO += 1
                order1.CreateAndSend_FOOrderV2Slicing(order.sClientCode, order.iRequestType, buysell, order.sSymbol, tQty, order.dOldOrderNumber, order.iOldOrderVolume, order.iOldTradedQty, order.lExchOrderTime, order.sExch, "D", order.sInstrument, order.lExpiryDt, order.dStrikePrice, order.sOptionType, order.bAtMarket, order.dLimitRate, order.dTriggerRate, order.bIOC, order.bStopLoss, order.iScripCode, order.sAfterHours, LocalOrderID, False, bIsDuplicateOrder, order.bProCli, order.lTerminalID, order.p_sALIASCode, order.SLTriggered, sUniqueOrderID, order.sOrdProduct, 0)
            Else
                order1.CreateAndSend_FOOrder(c, order.iRequestType, buysell, order.sSymbol, tQty, order.dOldOrderNumber, order.iOldOrderVolume, order.iOldTradedQty, order.lExchOrderTime, order.sExch, "D", order.sInstrument, order.lExpiryDt, order.dStrikePrice, order.sOptionType, order.bAtMarket, order.dLimitRate, order.dTriggerRate, order.bIOC, order.bStopLoss, order.iScripCode, order.sAfterHours, LocalOrderID, False, bIsDuplicateOrder, order.bProCli, order.lTerminalID, order.p_sALIASCode, order.SLTriggered, sUniqueOrderID, order.sOrdProduct, 0)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Submits the queued client slices once the queue length equals ordercountFNO and remainingqty
    ''' is 0; otherwise it returns at once.
    ''' </summary>
    Private Function bulkorderdetailsFNO(ByVal remainingqty As Long, ByVal disremainingqty As Long, ByVal product As String)
        Try
            Dim ii As Long = 0
            Dim iObj As Object = 0
            Dim ds As New DataSet
            Dim orderresp As New Custom.OrderResponsetBulk
            If WebSerMethod.OrdBulkFNO.Count = ordercountFNO And remainingqty = 0 Then
                orderresp = BulkorderAPI(WebSerMethod.OrdBulkFNO)
                ordercountFNO = 0
                ' A missing response or body fails every queued order, and a non-zero head status
                ' turns the reason into a session expiry. Messages go under the logged-in client
                ' code, and the queue is cleared.
                If orderresp Is Nothing OrElse orderresp.body Is Nothing Then
                    Dim sReason As String = "Failed to send. Reason: Due to connection fail, Application not able to place this order"
                    If orderresp IsNot Nothing AndAlso orderresp.head IsNot Nothing AndAlso orderresp.head.status <> 0 Then
                        sReason = "Session Expired, Application not able to place this order"
                    End If
                    For Each ord As Custom.OrderReqBulkData In WebSerMethod.OrdBulkFNO
                        FailedToSendOrder(ord.OrderID)
                        frmMDI.Write2MsgBoard(sReason, g_ClientCode)
                    Next
                    frmMDI.ConfirmationsMess(sReason, False)
                    WebSerMethod.OrdBulkFNO.Clear()
                    Exit Function
                End If
            Else
                Exit Function
            End If

            Dim objOrderRespList As New List(Of Custom.OrderResV2Body)
            Dim dt As DataTable = ConvertToDataTable(Of Custom.OrderResV2Body)(orderresp.body.OrderResponseData)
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
                        ' Responses are matched to requests by index, so each item is handled with
                        ' the OrderFor of the request at the same position. Exit For keeps this to
                        ' a single pass.
                        Dim i As Long = orderresp.body.OrderResponseData.Count - 1
                        ii = 0
                        Do While ii <= i
                            Receiver.Handle_RMSConfirmationV3(orderresp.body.OrderResponseData.Item(CInt(ii)), WebSerMethod.OrdBulkFNO.Item(CInt(ii)).OrderFor, "", TcpReceiver.ByteResSource.Web)
                            ii = ii + 1
                        Loop
                        Exit For
                    End If
                Next
            Next
            ' The queue is cleared after handling, so the next order's slices start from an empty
            ' queue.
            WebSerMethod.OrdBulkFNO.Clear()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Function
#End Region
End Class
