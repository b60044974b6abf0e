' Processes RMS replies to order place, modify and cancel requests, moving the matching pending
' row in the shared order-history DataSets to its next status. The single-order and multi-leg
' handlers decode the reply bytes into a structure, while the spread handler receives fields its
' caller has already parsed. Each handler finds the row still in the sent status, rewrites its
' status by the reply's Status code, commits with AcceptChanges under a SyncLock on the owning
' DataSet, and records an order detail entry. It then shows the reply message and starts
' exchange-confirmation lookups. For Status 0 replies the single and spread handlers also queue a
' thread-pool request that RequestForConfirmation or its spread counterpart carries out.
Imports System.Threading
Imports System.Runtime.InteropServices
Imports Functions.MyFunc

Partial Public Class TcpReceiver

    ''' <summary>
    ''' This function convert the bytes to structur and check for item exist in histroy grid based on local.
    ''' </summary>
    ''' <param name="BytesRes"></param>
    ''' <param name="iOrderType">0-Place,1-Modify,2-Cancel</param>
    Public Function Handel_OrderPlaceRMS(ByVal BytesRes() As Byte, ByVal iOrderType As OrderType,
                                         ByVal p_Source As ByteResSource) As Integer
        ' The function returns the marshalled size of the confirmation structure, including after
        ' a logged exception. The Status 2 path leaves through Exit Function instead and returns
        ' 0.
        Dim iCnt As Integer
        Dim objBrokerOrderConf As Custom.BrokerOrderConfirmation
        Dim WhereStr As String = ""
        Dim strRaiseOrderHOType As String = ""
        Dim strOrderStatus As String = "AH Placed"

        Try
            ' BuildStru fills the structure from the start of the reply buffer, and the variable's
            ' own type selects the layout. Any bytes beyond the structure are handled further
            ' down.
            objBrokerOrderConf = CType(BuildStru(BytesRes, objBrokerOrderConf.GetType),
                                               Custom.BrokerOrderConfirmation)
            Dim drHistOrder() As DataRow
            ' iOrderType picks the action label passed to CreateOrderDetail and the after-hours
            ' status used when the reply Status is 1. Any value other than Place or Modify is
            ' handled as Cancel.
            If iOrderType = OrderType.Place Then
                strRaiseOrderHOType = "Place"
                strOrderStatus = OrdStatusAHPlaced
            ElseIf iOrderType = OrderType.Modify Then
                strRaiseOrderHOType = "Modify"
                strOrderStatus = OrdStatusAHModified
            Else
                strRaiseOrderHOType = "Cancel"
                strOrderStatus = OrdStatusAHCancelled
            End If
            ' Rows are matched on LocalOrderID, ClientCode and Exch, and only while still in the
            ' sent-to-welvirix status. A repeated or late reply for an order that has already
            ' moved on finds no row, so the history is left unchanged. Unlike the spread lookup,
            ' ExchType is not part of this filter.
            WhereStr = "LocalOrderID='" & CStr(objBrokerOrderConf.LocalOrderID) & "' AND ClientCode='" _
                        & objBrokerOrderConf.ClientCode & "'"
            ' Exch arrives as a byte, and Chr turns it into the single character stored in the
            ' table. For example, byte 78 gives "N".
            WhereStr = WhereStr & " AND Exch='" & Chr(objBrokerOrderConf.Exch) & "'"
            WhereStr = WhereStr & " AND (Status='" & OrdStatusSent25p & "')"
            ' If more than one row matches, only the first returned row is updated.
            drHistOrder = GetDataRow(g_DSOrderHistory, WhereStr, "")
            ' An empty result has an upper bound of -1, so no row is edited when nothing matched.
            ' Control still goes on to the message and lookup steps after this block.
            If drHistOrder.GetUpperBound(0) >= 0 Then
                drHistOrder(0).BeginEdit()
                drHistOrder(0)("BrokerOrderId") = objBrokerOrderConf.BrokerOrderID
                drHistOrder(0)("BrokerOrderTime") = SecondsFrom1980ToDt(objBrokerOrderConf.Time)

                ' Status 0 moves the row to OrdStatusPrepforExch. Status 1 sets the after-hours
                ' status, Status 2 is used only for the exchange pairs tested below, and any other
                ' value is a rejection.
                If objBrokerOrderConf.Status = 0 Then
                    drHistOrder(0)("Status") = OrdStatusPrepforExch
                    ' EndEdit must come before AcceptChanges so the pending edits are committed.
                    ' Taking the lock on the DataSet keeps the commit from overlapping other code
                    ' that locks the same DataSet.
                    drHistOrder(0).EndEdit()
                    SyncLock g_DSOrderHistory
                        g_DSOrderHistory.Tables(0).AcceptChanges()
                    End SyncLock
                    ' For client users, an accepted order can switch on one session flag. The
                    ' flags depend on the segment, and because this is an ElseIf chain at most one
                    ' flag changes per reply.
                    If GlobalParam.UserRole = UserRole.Client Then
                        If (Chr(objBrokerOrderConf.Exch) = "B" And Chr(objBrokerOrderConf.ExchType) = "D" And GlobalParam.AllowedBseFO = False) Then
                            GlobalParam.AllowedBseFO = True
                        ElseIf ((Chr(objBrokerOrderConf.Exch) = "M" And Chr(objBrokerOrderConf.ExchType) = "D" _
                            Or Chr(objBrokerOrderConf.Exch) = "N" And Chr(objBrokerOrderConf.ExchType) = "X") And g_IsIntraCommRegistor = False _
                            And drHistOrder(0)("OrderFor") = "I") Then
                            g_IsIntraCommRegistor = True
                        ElseIf drHistOrder(0)("OrderValidity") = 1 AndAlso Chr(objBrokerOrderConf.ExchType) = "C" Then
                            g_IsVTDAllowed = True
                        End If
                    End If
                    ' The detail entry is written after the commit, so it reflects the row with
                    ' its new status.
                    CreateOrderDetail(strRaiseOrderHOType, drHistOrder(0), OrdStatusPrepforExch,
                                      GetDate, ConfirmationType.RMSConfirmation)
                ElseIf objBrokerOrderConf.Status = 1 Then
                    ' For a placed order, the broker order id is also stored as ExchOrderID.
                    ' Modify and cancel replies leave the existing ExchOrderID unchanged.
                    If iOrderType = OrderType.Place Then
                        drHistOrder(0)("ExchOrderID") = objBrokerOrderConf.BrokerOrderID
                    End If
                    drHistOrder(0)("Status") = strOrderStatus
                    ' AfterHours "Y" marks rows that reached this status from a Status 1 reply.
                    drHistOrder(0)("AfterHours") = "Y"
                    drHistOrder(0).EndEdit()
                    SyncLock g_DSOrderHistory
                        g_DSOrderHistory.Tables(0).AcceptChanges()
                    End SyncLock
                    ' DoEvents lets pending window messages run before the detail entry is
                    ' written.
                    Application.DoEvents()
                    CreateOrderDetail(strRaiseOrderHOType, drHistOrder(0), strOrderStatus,
                                      GetDate(), ConfirmationType.RMSConfirmation)
                ElseIf objBrokerOrderConf.Status = 2 Then
                    ' Here too, And binds before Or, giving (M with D) or (N with X). For any
                    ' other exchange pair, a Status 2 reply changes nothing in this block and
                    ' falls through to the shared steps after it.
                    If Chr(objBrokerOrderConf.Exch) = "M" And Chr(objBrokerOrderConf.ExchType) = "D" Or _
                        Chr(objBrokerOrderConf.Exch) = "N" And Chr(objBrokerOrderConf.ExchType) = "X" Then
                        ' The text parts start empty, so the message below can still be built if
                        ' the inner Try fails partway through.
                        Dim strBuySell As String = "", strScrip As String = "", strQty As String = ""
                        Dim strRate As String = "", strExch As String = ""

                        Try
                            ' A BuySell value of "B" shows as BUY, and any other value shows as
                            ' SELL.
                            strBuySell = CStr(IIf(drHistOrder(0)("BuySell") = "B", "BUY", "SELL"))
                            strScrip = drHistOrder(0)("ScripName").ToString.Trim
                            strQty = CStr(drHistOrder(0)("QTY"))
                            If (drHistOrder(0)("AtMarket") = "Y") Then
                                strRate = "Market"
                            Else
                                ' ExchType "U" rates are shown with four decimals and all others
                                ' with two. For example, 72.5 becomes "Rs. 72.5000" or "Rs.
                                ' 72.50".
                                If Chr(objBrokerOrderConf.ExchType) = "U" Then
                                    strRate = "Rs. " & Format(CDbl(drHistOrder(0)("Rate")), "#0.0000")
                                Else
                                    strRate = "Rs. " & Format(CDbl(drHistOrder(0)("Rate")), "#0.00")
                                End If
                            End If
                            ' The SL trigger text is appended only when withSL is "Y", and it uses
                            ' the same decimal rule as the rate.
                            If (drHistOrder(0)("withSL") = "Y") Then
                                If Chr(objBrokerOrderConf.ExchType) = "U" Then
                                    strExch = " with SL Rs." & Format(CDbl(drHistOrder(0)("SLTriggerRate")), "#0.0000")
                                Else
                                    strExch = " with SL Rs." & Format(CDbl(drHistOrder(0)("SLTriggerRate")), "#0.00")
                                End If
                            End If
                            ' The detail entry is recorded as OrdStatusPrepforExch before the row
                            ' itself is set to OrdStatusExec.
                            CreateOrderDetail(strRaiseOrderHOType, drHistOrder(0), OrdStatusPrepforExch,
                                GetDate, ConfirmationType.RMSConfirmation)

                            drHistOrder(0)("Status") = OrdStatusExec
                            drHistOrder(0).EndEdit()
                            SyncLock g_DSOrderHistory
                                g_DSOrderHistory.Tables(0).AcceptChanges()
                            End SyncLock
                            ' The trades DataSet is queried with the same filter string built for
                            ' the history lookup.
                            Dim drOrderBook() As DataRow = {}
                            drOrderBook = GetDataRow(g_DSTradesEquity, WhereStr, "")
                            SyncLock g_DSTradesEquity
                                For iCnt = 0 To drOrderBook.GetUpperBound(0)
                                Next
                            End SyncLock
                            Application.DoEvents()
                        Catch ex As Exception
                            ' Errors here are logged, and the confirmation is still shown with
                            ' whatever parts were filled in before the failure.
                            ErrorLog(ex.StackTrace, ex.ToString)
                        End Try
                        Dim strExchange As String = ""
                        ' The exchange label is placed directly after the reply's Msg text in the
                        ' message.
                        If Chr(objBrokerOrderConf.Exch) = "M" And Chr(objBrokerOrderConf.ExchType) = "D" Then
                            strExchange = "MCX"
                        ElseIf Chr(objBrokerOrderConf.Exch) = "N" And Chr(objBrokerOrderConf.ExchType) = "X" Then
                            strExchange = "NCDEX"
                        End If
                        ' The same text goes to the confirmations list and to the message board,
                        ' where it is tagged with the client code.
                        frmMDI.ConfirmationsMess(objBrokerOrderConf.ClientCode & " Your modify order to " & strBuySell & " " &
                                    strScrip & " " & strQty & " at " & strRate &
                                    strExch & " is accepted. " & objBrokerOrderConf.Msg.ToString & strExchange &
                                    " Order ID:" & objBrokerOrderConf.ExchOrderID, False)
                        frmMDI.Write2MsgBoard(objBrokerOrderConf.ClientCode & " Your modify order to " & strBuySell & " " &
                            strScrip & " " & strQty & " at " & strRate &
                            strExch & " is accepted. " & objBrokerOrderConf.Msg & strExchange &
                            " Order ID:" & objBrokerOrderConf.ExchOrderID, objBrokerOrderConf.ClientCode)
                        ' Exit Function skips ShowMessage1, the exchange lookups and the queued
                        ' confirmation request. The function result stays at VB's default of 0.
                        Exit Function
                    End If
                Else
                    ' For a placed order the status and reason are set here. For modify and cancel
                    ' replies, OrderRejectedby5P receives the row and the reply message instead.
                    If iOrderType = OrderType.Place Then
                        drHistOrder(0)("Status") = OrdStatusRejBy5p
                        drHistOrder(0)("Reason") = objBrokerOrderConf.Msg.Trim
                    Else
                        OrderRejectedby5P(drHistOrder(0), objBrokerOrderConf.Msg)
                    End If

                    drHistOrder(0).EndEdit()
                    SyncLock g_DSOrderHistory
                        g_DSOrderHistory.Tables(0).AcceptChanges()
                    End SyncLock
                    Application.DoEvents()
                    CreateOrderDetail(strRaiseOrderHOType, drHistOrder(0), OrdStatusRejBy5p,
                                      GetDate, ConfirmationType.RMSConfirmation)
                End If
            End If

            ' ShowMessage1 runs for every reply that reaches this point, whether or not a history
            ' row matched.
            ShowMessage1(objBrokerOrderConf, p_Source, 0)
            ' A buffer longer than the structure carries extra data. For example, with a 100-byte
            ' structure and a 140-byte reply, the buffer is handed to
            ' GetExchConfirmationFormBytes, but only when Status is 0.
            If BytesRes.Length > Marshal.SizeOf(objBrokerOrderConf) Then
                If objBrokerOrderConf.Status = 0 Then
                    GetExchConfirmationFormBytes(BytesRes, objBrokerOrderConf)
                End If
            End If
            If objBrokerOrderConf.Status = 0 And iOrderType = OrderType.Place Then
                ' Only accepted placements look up an existing exchange confirmation by broker
                ' order id.
                Search_ExchConfirmation(objBrokerOrderConf.BrokerOrderID)
            End If
            Application.DoEvents()
            If objBrokerOrderConf.Status = 0 And GlobalParam.iClientType <> 15 Then
                ' QueueUserWorkItem takes one state object, so the id, exchange and exchange type
                ' are packed as "id|exch|type". RequestForConfirmation splits them again. This
                ' request is skipped when iClientType is 15.
                ThreadPool.QueueUserWorkItem(AddressOf RequestForConfirmation, objBrokerOrderConf.BrokerOrderID & "|" & Chr(objBrokerOrderConf.Exch) & "|" & Chr(objBrokerOrderConf.ExchType))
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Marshal.SizeOf(objBrokerOrderConf)
    End Function

    ''' <summary>
    ''' Spread replies come in as separate fields rather than bytes, and nothing is returned. Only
    ''' Status 0 and "anything else" are told apart, so there is no after-hours branch.
    ''' </summary>
    Public Sub Handel_OrderPlaceRMSSpread(ByVal p_ClientCode As String, ByVal p_OrderType As Char _
                , ByVal p_Exch As Char, ByVal p_ExchType As Char, ByVal p_Status As Integer, ByVal p_UniqueOrderId As String _
                , ByVal p_BrokerOrderId As Long, ByVal p_ExchOrderID As Long, ByVal p_RMSMessage As String, ByVal p_Message As String, ByVal p_Time As UInt32, ByVal p_Source As ByteResSource)

        Dim WhereStr As String = ""
        Dim strRaiseOrderHOType As String = ""

        Try
            Dim drHistOrder() As DataRow

            If p_OrderType = "P" Then
                strRaiseOrderHOType = "Place"
            ElseIf p_OrderType = "M" Then
                strRaiseOrderHOType = "Modify"
            Else
                strRaiseOrderHOType = "Cancel"
            End If
            ' Unlike the single-order lookup, this filter uses UniqueOrderID and also matches
            ' ExchType.
            WhereStr = "UniqueOrderID='" & p_UniqueOrderId & "' AND ClientCode='" _
                        & p_ClientCode & "'"
            WhereStr = WhereStr & " AND Exch='" & p_Exch & "' AND ExchType='" & p_ExchType & "'"
            WhereStr = WhereStr & " AND (Status='" & OrdStatusSent25p & "')"
            drHistOrder = GetDataRow(g_DSSpreadOrderHistory, WhereStr, "")
            Dim dRSpreadDetails() As DataRow
            ' Detail rows are fetched by UniqueOrderID alone, with no status filter. They are read
            ' before the history row is edited.
            dRSpreadDetails = GetDataRow(g_DSSpreadOrderDetails, "UniqueOrderID='" & p_UniqueOrderId & "'", "")

            If drHistOrder.GetUpperBound(0) >= 0 Then
                drHistOrder(0).BeginEdit()
                drHistOrder(0)("BrokerOrderId") = p_BrokerOrderId

                If p_Status = 0 Then
                    drHistOrder(0)("Status") = OrdStatusPrepforExch
                    drHistOrder(0).EndEdit()
                    SyncLock g_DSSpreadOrderHistory
                        g_DSSpreadOrderHistory.Tables(0).AcceptChanges()
                    End SyncLock
                    If GlobalParam.UserRole = UserRole.Client Then
                        If (p_Exch = "B" And p_ExchType = "D" And GlobalParam.AllowedBseFO = False) Then
                            GlobalParam.AllowedBseFO = True
                        End If
                    End If
                    ' The broker order id is copied to the first two detail rows, which are then
                    ' committed under the details DataSet lock.
                    If dRSpreadDetails.GetUpperBound(0) >= 0 Then

                        dRSpreadDetails(0).BeginEdit()
                        dRSpreadDetails(0)("BrokerOrderId") = p_BrokerOrderId
                        dRSpreadDetails(0).EndEdit()

                        dRSpreadDetails(1).BeginEdit()
                        dRSpreadDetails(1)("BrokerOrderId") = p_BrokerOrderId
                        dRSpreadDetails(1).EndEdit()
                        SyncLock g_DSSpreadOrderDetails
                            g_DSSpreadOrderDetails.Tables(0).AcceptChanges()
                        End SyncLock
                    End If

                    Dim IsAllow As Boolean = True

                    ' When NotDisplayOtherConfirmation is set, messages for orders whose requester
                    ' code differs from this session's are hidden. IsNewConfirmation must also
                    ' pass before the message is shown.
                    If GeneralSetting.NotDisplayOtherConfirmation AndAlso drHistOrder(0)("orderrequestercode") <> g_OrderRequestCode Then
                        IsAllow = False
                    End If

                    If IsAllow = True AndAlso IsNewConfirmation(p_Message) Then
                        frmMDI.ConfirmationsMess(p_Message, False)
                        frmMDI.Write2MsgBoard(p_Message, p_ClientCode)
                    End If

                    If dRSpreadDetails.GetUpperBound(0) >= 0 Then
                        ' The spread detail entry is built from the history row together with the
                        ' first detail row.
                        CreateSpreadOrderDetail(strRaiseOrderHOType, drHistOrder(0), dRSpreadDetails(0), OrdStatusPrepforExch,
                                     GetDate, ConfirmationType.RMSConfirmation)
                    End If
                Else
                    If p_OrderType = "P" Then
                        ' A rejected placement stores p_RMSMessage as its reason, while p_Message
                        ' is the text that gets displayed.
                        drHistOrder(0)("Status") = OrdStatusRejBy5p
                        drHistOrder(0)("Reason") = p_RMSMessage.Trim

                        If dRSpreadDetails.GetUpperBound(0) >= 0 Then

                            dRSpreadDetails(0).BeginEdit()
                            dRSpreadDetails(0)("BrokerOrderId") = p_BrokerOrderId
                            dRSpreadDetails(0).EndEdit()

                            dRSpreadDetails(1).BeginEdit()
                            dRSpreadDetails(1)("BrokerOrderId") = p_BrokerOrderId
                            dRSpreadDetails(1).EndEdit()
                            SyncLock g_DSSpreadOrderDetails
                                g_DSSpreadOrderDetails.Tables(0).AcceptChanges()
                            End SyncLock
                        End If
                    Else
                        ' For modify and cancel, OrderRejectedby5P_Spread receives the whole
                        ' detail array along with p_Message.
                        OrderRejectedby5P_Spread(drHistOrder(0), dRSpreadDetails, p_Message)
                    End If

                    drHistOrder(0).EndEdit()
                    SyncLock g_DSSpreadOrderHistory
                        g_DSSpreadOrderHistory.Tables(0).AcceptChanges()
                    End SyncLock


                    Dim IsAllow As Boolean = True

                    If GeneralSetting.NotDisplayOtherConfirmation AndAlso drHistOrder(0)("orderrequestercode") <> g_OrderRequestCode Then
                        IsAllow = False
                    End If

                    If IsAllow = True AndAlso IsNewConfirmation(p_Message) Then
                        frmMDI.ConfirmationsMess(p_Message, False)
                        frmMDI.Write2MsgBoard(p_Message, p_ClientCode)
                    End If

                    If dRSpreadDetails.GetUpperBound(0) >= 0 Then
                        CreateSpreadOrderDetail(strRaiseOrderHOType, drHistOrder(0), dRSpreadDetails(0), OrdStatusRejBy5p,
                                          GetDate, ConfirmationType.RMSConfirmation)
                    End If
                End If
            End If

            ' The spread order book grid is refreshed only when that form exists and a history row
            ' matched.
            If frmSpreadOrdBook IsNot Nothing AndAlso drHistOrder.GetUpperBound(0) >= 0 Then
                frmSpreadOrdBook.AddRecordInOrderGrid(drHistOrder(0), True, 0, 0, p_UniqueOrderId)
            End If

            ' As with single orders, only accepted placements search for an existing exchange
            ' confirmation.
            If p_Status = 0 And p_OrderType = "P" Then
                Search_ExchConfirmationSpread(p_BrokerOrderId)
            End If
            Application.DoEvents()
            If p_Status = 0 And GlobalParam.iClientType <> 15 Then
                ' The packed "id|exch|type" string is passed to RequestForSpreadConfirmation on a
                ' thread-pool thread.
                ThreadPool.QueueUserWorkItem(AddressOf RequestForSpreadConfirmation, p_BrokerOrderId & "|" & p_Exch & "|" & p_ExchType)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The reply is parsed first as a message header. If its code is not OrderPlaceRMS, the whole
    ''' buffer is passed to Receiver.ProcessBytesRes and only the structure size is returned.
    ''' Otherwise one reply covers three legs, each updated on its own row. This handler has no
    ''' Status 2 branch and queues no confirmation request.
    ''' </summary>
    Public Function Handel_OrderPlaceRMSSMO(ByVal BytesRes() As Byte, ByVal iOrderType As OrderType, ByVal p_Source As ByteResSource) As Integer
        Dim objBrokerOrderConf As Custom.BrokerOrderConfirmationForSuperMultiple
        Dim objMSG_HEADER As Custom.MSG_HEADER
        Dim WhereStr As String = ""
        Dim strRaiseOrderHOType As String = ""
        Dim strOrderStatus As String = "AH Placed"
        Dim iCnt As Short

        Try
            objMSG_HEADER = CType(BuildStru(BytesRes, objMSG_HEADER.GetType), Custom.MSG_HEADER)

            If objMSG_HEADER.MsgCd <> Custom.MessageCodes.OrderPlaceRMS Then
                Receiver.ProcessBytesRes(BytesRes, ByteResSource.Web)
                Return Marshal.SizeOf(objBrokerOrderConf)
            End If

            ' The full structure is built only after the header check, so other message types are
            ' never read with this layout.
            objBrokerOrderConf = CType(BuildStru(BytesRes, objBrokerOrderConf.GetType),
                                               Custom.BrokerOrderConfirmationForSuperMultiple)
            Application.DoEvents()
            Dim drHistOrder() As DataRow
            Dim intLocalOrderID As Integer
            Dim longBrokerOrderID As Long

            If iOrderType = OrderType.Place Then
                strRaiseOrderHOType = "Place"
                strOrderStatus = OrdStatusAHPlaced
            ElseIf iOrderType = OrderType.Modify Then
                strRaiseOrderHOType = "Modify"
                strOrderStatus = OrdStatusAHModified
            Else
                strRaiseOrderHOType = "Cancel"
                strOrderStatus = OrdStatusAHCancelled
            End If
            ' Pass 0 handles the normal leg, pass 1 the SL leg and pass 2 the profit leg. Each
            ' pass rebuilds the filter with that leg's local order id. A leg with no matching row
            ' is skipped without affecting the others.
            For iCnt = 0 To 2
                If iCnt = 0 Then
                    intLocalOrderID = objBrokerOrderConf.LocalOrderIDNormal
                    longBrokerOrderID = objBrokerOrderConf.BrokerOrderIDNormal
                ElseIf iCnt = 1 Then
                    intLocalOrderID = objBrokerOrderConf.LocalOrderIDSL
                    longBrokerOrderID = objBrokerOrderConf.BrokerOrderIDSL
                Else
                    intLocalOrderID = objBrokerOrderConf.LocalOrderIDProfit
                    longBrokerOrderID = objBrokerOrderConf.BrokerOrderIDProfit
                End If
                WhereStr = "LocalOrderID='" & CStr(intLocalOrderID) & "' AND ClientCode='" _
                            & objBrokerOrderConf.ClientCode & "'"
                WhereStr = WhereStr & " AND Exch='" & Chr(objBrokerOrderConf.Exch) & "'"
                WhereStr = WhereStr & " AND (Status='" & OrdStatusSent25p & "')"
                drHistOrder = GetDataRow(g_DSOrderHistory, WhereStr, "")
                If drHistOrder.GetUpperBound(0) >= 0 Then
                    drHistOrder(0).BeginEdit()
                    drHistOrder(0)("BrokerOrderId") = longBrokerOrderID
                    drHistOrder(0)("BrokerOrderTime") = SecondsFrom1980ToDt(objBrokerOrderConf.Time)

                    If objBrokerOrderConf.Status = 0 Then
                        drHistOrder(0)("Status") = OrdStatusPrepforExch
                        ' Only the SL leg takes its prices from the reply. They are divided by 100
                        ' with floating division, so 12345 is stored as 123.45.
                        If iCnt = 1 Then
                            drHistOrder(0)("SLTriggerRate") = CDbl(objBrokerOrderConf.TriggerPrice / 100)
                            drHistOrder(0)("Rate") = CDbl(objBrokerOrderConf.Price / 100)
                        End If
                        drHistOrder(0).EndEdit()
                        SyncLock g_DSOrderHistory
                            g_DSOrderHistory.Tables(0).AcceptChanges()
                        End SyncLock
                        Application.DoEvents()
                        CreateOrderDetail(strRaiseOrderHOType, drHistOrder(0), OrdStatusPrepforExch, GetDate, ConfirmationType.RMSConfirmation)
                        ' Each flag is set by the first accepted leg a client user gets in its
                        ' segment, chosen by the row's ExchType of C, U or D. Because these are
                        ' separate Ifs, a single reply can set more than one flag across its legs.
                        If (GlobalParam.UserRole = UserRole.Client And g_IsTMOCashRegistor = False _
                                And drHistOrder(0)("ExchType") = "C") Then
                            g_IsTMOCashRegistor = True
                        End If
                        If (GlobalParam.UserRole = UserRole.Client And g_IsTMOCurrRegistor = False _
                                And drHistOrder(0)("ExchType") = "U") Then
                            g_IsTMOCurrRegistor = True
                        End If
                        If (GlobalParam.UserRole = UserRole.Client And g_IsTMODervRegistor = False _
                                   And drHistOrder(0)("ExchType") = "D") Then
                            g_IsTMODervRegistor = True
                        End If
                    ElseIf objBrokerOrderConf.Status = 1 Then
                        If iOrderType = OrderType.Place Then
                            ' On a Status 1 reply for a placement, each leg's own broker order id
                            ' is also stored as its ExchOrderID.
                            drHistOrder(0)("ExchOrderID") = longBrokerOrderID
                        End If
                        drHistOrder(0)("Status") = strOrderStatus
                        drHistOrder(0)("AfterHours") = "Y"
                        drHistOrder(0).EndEdit()
                        SyncLock g_DSOrderHistory
                            g_DSOrderHistory.Tables(0).AcceptChanges()
                        End SyncLock
                        Application.DoEvents()
                        CreateOrderDetail(strRaiseOrderHOType, drHistOrder(0), strOrderStatus, GetDate, ConfirmationType.RMSConfirmation)
                    Else
                        If iOrderType = OrderType.Place Then
                            drHistOrder(0)("Status") = OrdStatusRejBy5p
                            drHistOrder(0)("Reason") = objBrokerOrderConf.Msg.Trim
                        Else
                            OrderRejectedby5P(drHistOrder(0), objBrokerOrderConf.Msg)
                        End If

                        drHistOrder(0).EndEdit()
                        SyncLock g_DSOrderHistory
                            g_DSOrderHistory.Tables(0).AcceptChanges()
                        End SyncLock
                        Application.DoEvents()
                        CreateOrderDetail(strRaiseOrderHOType, drHistOrder(0), OrdStatusRejBy5p, GetDate, ConfirmationType.RMSConfirmation)
                    End If
                End If
            Next
            ' The message is shown once per reply, after all three legs have been processed.
            ShowMessageSMO1(objBrokerOrderConf, p_Source, 0)
            If objBrokerOrderConf.Status = 0 And iOrderType = OrderType.Place Then
                ' Each of the three broker order ids is searched on its own, only for accepted
                ' placements.
                Search_ExchConfirmation(objBrokerOrderConf.BrokerOrderIDNormal)
                Search_ExchConfirmation(objBrokerOrderConf.BrokerOrderIDSL)
                Search_ExchConfirmation(objBrokerOrderConf.BrokerOrderIDProfit)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Marshal.SizeOf(objBrokerOrderConf)
    End Function

    ''' <summary>
    ''' The argument is the "id|exch|type" string packed by the caller. Orders on M with D or N with
    ''' X are not sent. Any other order is forwarded with its exchange fields as characters and a
    ''' final argument of 0. A string with fewer than three parts throws, and the exception is
    ''' caught and logged.
    ''' </summary>
    Private Sub RequestForConfirmation(ByVal BrokerOrderID As String)
        Try
            Dim strOrderDetail As String() = BrokerOrderID.Split("|"c)

            If Not ((strOrderDetail(1) = "M"c And strOrderDetail(2) = "D"c) Or (strOrderDetail(1) = "N"c And strOrderDetail(2) = "X"c)) Then
                WebSerMethod.SendRequestForConfirmation(strOrderDetail(0), CChar(strOrderDetail(1)), CChar(strOrderDetail(2)), 0)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
