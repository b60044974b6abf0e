' Turns broker order confirmations into readable messages and order-history updates, all working
' against the shared g_DSOrderHistory table. ShowMessage1_comm finds the order row that a
' confirmation refers to and builds a sentence from that row and the message code. It then
' refreshes the order grid and posts the text unless it repeats an earlier confirmation.
' GetCommExchConfirmationFormBytes treats any bytes past one confirmation structure as a further
' message and passes them back into ProcessBytesRes. Handle_RMSConfirmation_ATMO applies one
' risk-check response to the normal, stop-loss and profit legs of an order, then shows the message
' and, for accepted placements, looks for exchange confirmations.
#Region "Imports"
Imports System.Text
Imports System.Net.Sockets
Imports TradeStationMain.frmMDI
Imports Functions
Imports TcpSocketLibWrapper
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization.Formatters.Binary
Imports Newtonsoft.Json
Imports System.Web.Script.Serialization
#End Region
Partial Public Class TcpReceiver

#Region "Variable Declaration"

#End Region
    ''' <summary>
    ''' Builds the confirmation text in two parts. The opening, taken from the matched order row,
    ''' holds a &lt;&lt;PMC&gt;&gt; placeholder; the ending is chosen by message code.
    ''' iNewBrokerOrderID is only used for modify and cancel exchange rejects, where it replaces the
    ''' broker id sent to the order grid.
    ''' </summary>
    Private Sub ShowMessage1_comm(oBRes As Custom.BrokerOrderConfirmationLatest, p_MessageSource As TcpReceiver.ByteResSource, iNewBrokerOrderID As Integer)
        Dim sExchNew As String
        Dim filter As String = ""

        Dim iLocalOrder As Short = 0
        Dim iBrokerOrderID As Integer = 0
        Dim iMsgCd As Custom.MessageCodes
        Dim sBuySell As String
        Dim sScripName As String
        Dim sQty As String
        Dim dRate As String
        Dim OrdString As String = ""
        Dim drOrder() As DataRow
        Dim sScriptMsg, sZeroScriptMsg As Boolean

        sScriptMsg = True
        sZeroScriptMsg = True
        Dim Msg As System.Text.StringBuilder = New System.Text.StringBuilder
        Dim iMsgCode As Custom.MessageCodes = oBRes.MsgHeader.MsgCd
        Dim IsExchRej As Boolean = False
        Try

            Dim strClientCode As String = oBRes.ClientCode.Trim
            Dim sOrderRequestorCode As String = ""
            ' If the client check fails, the method returns at once, so neither the order grid nor
            ' the message board is touched.
            If CheckClient(strClientCode, sOrderRequestorCode, False) = False Then Exit Sub
            'FIND STRING FOR EXCHANGE SEGMENT
            Dim exch As Char = Chr(oBRes.Exch)
            Dim exchType As Char = Chr(oBRes.ExchType)
            ' Any exchange/segment pair not listed leaves sExchNew as Nothing. It then
            ' concatenates as an empty string in the exchange-reject and kill messages, for
            ' example "...  Order ID is 123".
            If exch = "B" Then
                sExchNew = "BSE"
            ElseIf exch = "N" AndAlso (exchType = "C" OrElse exchType = "D" OrElse exchType = "U") Then
                sExchNew = "NSE"
            ElseIf exch = "N" And exchType = "X" Then
                sExchNew = "NCDEX"
            ElseIf exch = "M" And exchType = "D" Then 'add for mcx
                sExchNew = "MCX"
            End If

            iLocalOrder = oBRes.LocalOrderID

            ' VB's And binds tighter than Or, so this reads as BrokerOrderID = 0 Or (Status not 0,
            ' 1 or 2). For example, broker id 500 with status 3 matches by local id, client and
            ' segment. Broker id 500 with status 1 matches by broker id and keeps 500 for the grid
            ' call.
            If oBRes.BrokerOrderID = 0 Or oBRes.Status <> 0 And oBRes.Status <> 1 And oBRes.Status <> 2 Then
                filter = " LocalOrderID = '" & oBRes.LocalOrderID & "' AND ClientCode='" & oBRes.ClientCode & "'"
                filter = filter & " AND Exch='" & exch & "' AND ExchType='" & exchType & "'"

            Else
                filter = " BrokerOrderID = '" & oBRes.BrokerOrderID & "'"
                filter = filter & " AND Exch='" & exch & "' AND ExchType='" & exchType & "'"

                iBrokerOrderID = oBRes.BrokerOrderID

            End If
            ' Only the first matching row is used below; further matches are ignored.
            drOrder = GetDataRow(g_DSOrderHistory, filter, "")

            ' A confirmation with no matching order row is dropped without logging or display.
            If drOrder.GetUpperBound(0) < 0 Then
                Exit Sub
            End If
            ' When this setting is on, orders placed by another requester still update the grid
            ' but produce no popup or board message.
            If GeneralSetting.NotDisplayOtherConfirmation Then
                If drOrder(0)("orderrequestercode") <> g_OrderRequestCode Then
                    sZeroScriptMsg = False
                End If
            End If

            If drOrder(0)("BuySell") = "B" Then
                sBuySell = "BUY"
            Else
                sBuySell = "SELL"
            End If
            sScripName = Trim(drOrder(0)("ScripName"))
            sQty = drOrder(0)("QTY")
            ' Market orders show "Market". Otherwise the currency segment "U" keeps four decimals
            ' and others keep two, so a rate of 82.5 becomes "Rs. 82.5000" or "Rs. 82.50".
            If drOrder(0)("AtMarket") = "Y" Then
                dRate = "Market"
            ElseIf exchType = "U" Then
                dRate = "Rs. " & Format(CDbl(drOrder(0)("Rate")), "#0.0000")
            Else
                dRate = "Rs. " & Format(CDbl(drOrder(0)("Rate")), "#0.00")
            End If

            If drOrder(0)("withSL") = "Y" Then
                If exchType = "U" Then
                    OrdString = " with SL Rs." & Format(CDbl(drOrder(0)("SLTriggerRate")), "#0.0000")
                Else
                    OrdString = " with SL Rs." & Format(CDbl(drOrder(0)("SLTriggerRate")), "#0.00")

                End If


            End If
            ' The <<PMC>> placeholder is filled in by the Select below. A message code not handled
            ' there keeps the placeholder literally in the displayed text.
            Msg.Append(oBRes.ClientCode & " your <<PMC>> order request to " & sBuySell & " " & sScripName & " " & sQty & " at ")

            Msg.Append(dRate & OrdString)

            ' Each case swaps in the action word and appends the outcome. Status 0 means prepared
            ' for exchange and status 1 means after-hours acceptance; any other status appends the
            ' server's message as is.
            Select Case iMsgCode
                Case Custom.MessageCodes.OrderPrepForExchCancelResponse
                    Msg.Replace("<<PMC>>", "cancel")
                    Msg.Append(" is cancelled by evrera")
                Case Custom.MessageCodes.OrderPlaceRMSLatest
                    Msg.Replace("<<PMC>>", "place")
                    ' For the RMS response codes the grid call below receives 0 as the broker
                    ' order id, whatever matched above.
                    iBrokerOrderID = 0
                    If oBRes.Status = 0 Then
                        Msg.Append(" is accepted and " & OrdStatusPrepforExch & ". evrera OrderID is " & oBRes.BrokerOrderID)
                    ElseIf oBRes.Status = 1 Then
                        Msg.Append(" is accepted as after hours placed " & oBRes.Msg & " evrera OrderID is " & oBRes.BrokerOrderID)
                    Else
                        Msg.Append(" " & oBRes.Msg & " evrera OrderID is " & oBRes.BrokerOrderID)
                    End If

                Case Custom.MessageCodes.OrderModifyRMSLatest
                    iBrokerOrderID = 0
                    Msg.Replace("<<PMC>>", "modify")
                    If oBRes.Status = 0 Then
                        Msg.Append(" is accepted and " & OrdStatusPrepforExch & ". evrera OrderID is " & oBRes.BrokerOrderID)
                    ElseIf oBRes.Status = 1 Then
                        Msg.Append(" is accepted as after hours placed " & oBRes.Msg & " evrera OrderID is " & oBRes.BrokerOrderID)
                    Else
                        ' Only modify and cancel rejects from the risk check update the order row
                        ' here; a rejected placement just gets the message text.
                        OrderRejectedby5P(drOrder(0), oBRes.Msg)
                        Msg.Append(" " & oBRes.Msg & " evrera OrderID is " & oBRes.BrokerOrderID)
                    End If
                Case Custom.MessageCodes.OrderCancelRMSLatest
                    iBrokerOrderID = 0
                    Msg.Replace("<<PMC>>", "cancel")
                    If oBRes.Status = 0 Then
                        Msg.Append(" is accepted and " & OrdStatusPrepforExch & ". evrera OrderID is " & oBRes.BrokerOrderID)
                    ElseIf oBRes.Status = 1 Then
                        Msg.Append(" is accepted as after hours placed " & oBRes.Msg & " evrera OrderID is " & oBRes.BrokerOrderID)
                    Else
                        OrderRejectedby5P(drOrder(0), oBRes.Msg)
                        Msg.Append(" " & oBRes.Msg & " evrera OrderID is " & oBRes.BrokerOrderID)
                    End If


                Case Custom.MessageCodes.OrderPlaceSentToExch
                    Msg.Replace("<<PMC>>", "place")
                    Msg.Append(" is sent to exchange. evrera OrderID is " & oBRes.BrokerOrderID)

                Case Custom.MessageCodes.OrderModifySentToExch
                    Msg.Replace("<<PMC>>", "modify")
                    Msg.Append(" is sent to exchange. evrera OrderID is " & oBRes.BrokerOrderID)

                Case Custom.MessageCodes.OrderCancelSentToExch
                    Msg.Replace("<<PMC>>", "cancel")
                    Msg.Append(" is sent to exchange. evrera OrderID is " & oBRes.BrokerOrderID)

                Case Custom.MessageCodes.OrderPlaceRecvByExch
                    Msg.Replace("<<PMC>>", "place")

                    Msg.Append(" is received by exchange. evrera OrderID is " & oBRes.BrokerOrderID)

                Case Custom.MessageCodes.OrderModifyRecvByExch
                    Msg.Replace("<<PMC>>", "modify")

                    Msg.Append(" is received by exchange. evrera OrderID is " & oBRes.BrokerOrderID)

                Case Custom.MessageCodes.OrderCancelRecvByExch
                    Msg.Replace("<<PMC>>", "cancel")

                    Msg.Append(" is received by exchange.  evrera OrderID is " & oBRes.BrokerOrderID)
                Case Custom.MessageCodes.OrderExPlPlaceRecvByExch
                    Msg.Replace("<<PMC>>", "place Exercise")

                    Msg.Append(" is received by exchange.  evrera OrderID is " & oBRes.BrokerOrderID)
                Case Custom.MessageCodes.OrderExPlCancelRecvByExch
                    Msg.Replace("<<PMC>>", "cancel Exercise")

                    Msg.Append(" is received by exchange.  evrera OrderID is " & oBRes.BrokerOrderID)
                Case Custom.MessageCodes.OrderPlaceExchRejectLatest

                    ' Marking exchange rejects changes the second argument of IsNewConfirmation
                    ' below to False.
                    IsExchRej = True
                    Msg.Replace("<<PMC>>", "place")
                    Msg.Append(" is rejected by exchange : " & oBRes.Msg & ". evrera OrderID is ")
                    Msg.Append(oBRes.BrokerOrderID & ". " & sExchNew & " Order ID is " & oBRes.ExchOrderID)
                Case Custom.MessageCodes.OrderModifyExchRejectLatest

                    IsExchRej = True
                    Msg.Replace("<<PMC>>", "modify")
                    Msg.Append(" is rejected by exchange : " & oBRes.Msg & ". evrera OrderID is ")
                    Msg.Append(oBRes.BrokerOrderID & ". " & sExchNew & " Order ID is " & oBRes.ExchOrderID)
                    ' For modify rejects the grid is updated with the broker id passed in by the
                    ' caller, not the one carried in the confirmation.
                    iBrokerOrderID = iNewBrokerOrderID
                Case Custom.MessageCodes.OrderCancelExchRejectLatest

                    IsExchRej = True
                    Msg.Replace("<<PMC>>", "cancel")
                    Msg.Append(" is rejected by exchange : " & oBRes.Msg & ". evrera OrderID is ")
                    Msg.Append(oBRes.BrokerOrderID & ". " & sExchNew & " Order ID is " & oBRes.ExchOrderID)
                    iBrokerOrderID = iNewBrokerOrderID

                Case Custom.MessageCodes.OrderExchFreeze
                    ' The placeholder is removed rather than replaced, so the text reads "your
                    ' order request" with a double space.
                    Msg.Replace("<<PMC>>", "")

                    Msg.Append(" is Freezed by exchange. evrera OrderID is " & oBRes.BrokerOrderID)

                Case Custom.MessageCodes.KilledByExch
                    Msg.Replace("<<PMC>>", "")
                    Msg.Append(" is cancelled by exchange. evrera OrderID is ")
                    Msg.Append(oBRes.BrokerOrderID & ". " & sExchNew & " Order ID is " & oBRes.ExchOrderID)


            End Select


            ' The grid is updated before the display filter and the repeat check, so suppressed or
            ' repeated confirmations still refresh the row.
            If Not fReports Is Nothing Then fReports.AddRecordInOrderGrid(drOrder(0), True, 0, iBrokerOrderID, iLocalOrder)

            If sZeroScriptMsg Then
                ' The repeat check compares the text before the source dots are added below, so
                ' one confirmation arriving over several channels is shown only once; the order
                ' grid has already been updated above even when this exits.
                ' Exchange rejects are never queued, so a repeated reject passes the repeat check
                ' and is shown again.
                If Not IsNewConfirmation(Msg.ToString, IsExchRej = False, Msg.ToString) Then Exit Sub

                ' The number of trailing dots marks which channel delivered the confirmation
                ' (broadcast 1, interactive 2, UDP 3, web 4). Other sources add nothing.
                If p_MessageSource = ByteResSource.Broadcast Then
                    Msg.Append(" .")
                ElseIf p_MessageSource = ByteResSource.InterActive Then
                    Msg.Append("..")
                ElseIf p_MessageSource = ByteResSource.UDP Then
                    Msg.Append("...")
                ElseIf p_MessageSource = ByteResSource.Web Then
                    Msg.Append("....")
                End If
                ' The same final text goes to the confirmation popup and to the message board for
                ' this client.
                frmMDI.ConfirmationsMess(Msg.ToString, False)
                frmMDI.Write2MsgBoard(Msg.ToString, oBRes.ClientCode)
            End If
        Catch ex As Exception
            ' Any failure, such as a missing column or an unconvertible rate, is logged and
            ' swallowed, so the caller carries on.
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try
    End Sub
    ''' <summary>
    ''' ORes is used only for its marshalled size. Whatever follows that many bytes is treated as a
    ''' further message and reprocessed as web-sourced data. If the buffer is no longer than the
    ''' structure, nothing happens.
    ''' </summary>
    Private Sub GetCommExchConfirmationFormBytes(Bytes() As Byte, ORes As Custom.BrokerOrderConfirmationLatest)

        Try
            Dim iSize As Long = Marshal.SizeOf(ORes)
            If Bytes.Length > iSize Then
                ' VB array bounds are inclusive, so the upper bound is length minus one. For
                ' example, a 300-byte buffer with a 120-byte structure gives a 180-byte tmp copied
                ' from offset 120.
                Dim tmp(Bytes.Length - iSize - 1) As Byte
                Array.Copy(Bytes, iSize, tmp, 0, Bytes.Length - iSize)

                ProcessBytesRes(tmp, ByteResSource.Web)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Handles the risk-check reply for an order with three linked legs, updating each leg's
    ''' history row and detail record before one combined message is shown. Errors are logged and
    ''' not rethrown.
    ''' </summary>
    Public Function Handle_RMSConfirmation_ATMO(smo As Custom.SMOOrderResponcev1, iOrderType As Char, Type As String, p_Source As TcpReceiver.ByteResSource)
        Dim filter As String = ""
        Dim OrderType As String = ""
        Dim ord(2) As Object
        Dim orderstring As String = ""
        Dim iResCode As Custom.RMSResponceCodes = smo.body.RMSResponseCode
        Try
            ' Any order-type character other than "P" or "M" is treated as a cancel when labelling
            ' the detail record.
            If iOrderType = "P" Then
                orderstring = "Place"
            ElseIf iOrderType = "M" Then
                orderstring = "Modify"
            Else
                orderstring = "Cancel"
            End If
            ' Pass 0 handles the normal leg, pass 1 the stop-loss leg and pass 2 the profit leg,
            ' each with its own local and broker order id.
            For k As Short = 0 To 2
                Dim iLocalId As Integer, iBrokerOrder As Long
                If k = 0 Then
                    iLocalId = smo.body.LocalOrderIDNormal
                    iBrokerOrder = smo.body.BrokerOrderIDNormal
                ElseIf k = 1 Then
                    iLocalId = smo.body.LocalOrderIDSL
                    iBrokerOrder = smo.body.BrokerOrderIDSL
                Else
                    iLocalId = smo.body.LocalOrderIDProfit
                    iBrokerOrder = smo.body.BrokerOrderIDProfit
                End If

                'modified filter for Exposure
                filter = "LocalOrderID='" & iLocalId & "' AND ClientCode='" & smo.body.ClientCode & "'"
                filter = filter & " AND Exch='" & smo.body.Exch & "'"
                ' Only rows still in the sent status match. A leg already moved on by an earlier
                ' copy of this response finds no row and is skipped.
                filter = filter & " AND (Status='" & OrdStatusSent25p & "')"

                Dim DR() As DataRow = GetDataRow(g_DSOrderHistory, filter, "")

                If DR.GetUpperBound(0) >= 0 Then

                    ' The broker id and the time converted from the response are written first, so
                    ' they are set whether the leg is accepted or rejected.
                    DR(0).BeginEdit()
                    DR(0)("BrokerOrderId") = iBrokerOrder
                    DR(0)("BrokerOrderTime") = MyFunc.SecondsFrom1980ToDt(smo.body.Time)

                    ' RMSStatus 0 means accepted; any other value is handled as a rejection in the
                    ' Else branch.
                    If smo.body.RMSStatus = 0 Then
                        DR(0)("Status") = OrdStatusPrepforExch
                        DR(0).EndEdit()
                        ' Committing the edit is locked on the shared data set, because other
                        ' receive paths read and change it.
                        SyncLock g_DSOrderHistory
                            g_DSOrderHistory.Tables(0).AcceptChanges()
                        End SyncLock
                        ' DoEvents pumps pending UI messages between committing the row and
                        ' writing the order detail.
                        Application.DoEvents()
                        CreateOrderDetail(orderstring, DR(0), OrdStatusPrepforExch, GetDate(), ConfirmationType.RMSConfirmation)

                        ' For client users, these flags are raised once per segment (cash "C",
                        ' currency "U", derivatives "D") on the first accepted leg and never
                        ' cleared here.
                        If GlobalParam.UserRole = Module1.UserRole.Client And g_IsTMOCashRegistor = False And DR(0)("ExchType") = "C" Then
                            g_IsTMOCashRegistor = True
                        End If
                        If GlobalParam.UserRole = Module1.UserRole.Client And g_IsTMOCurrRegistor = False And DR(0)("ExchType") = "U" Then
                            g_IsTMOCurrRegistor = True
                        End If
                        If GlobalParam.UserRole = Module1.UserRole.Client And g_IsTMODervRegistor = False And DR(0)("ExchType") = "D" Then
                            g_IsTMODervRegistor = True
                        End If
                    Else
                        ' A rejected placement gets its status and reason set directly; modify and
                        ' cancel rejections are passed to OrderRejectedby5P to update the row.
                        If iOrderType = "P" Then
                            DR(0)("Status") = OrdStatusRejBy5p
                            DR(0)("Reason") = smo.body.Message.Trim()
                        Else
                            OrderRejectedby5P(DR(0), smo.body.Message)
                        End If
                        DR(0).EndEdit()
                        SyncLock g_DSOrderHistory
                            g_DSOrderHistory.Tables(0).AcceptChanges()
                        End SyncLock
                        Application.DoEvents()
                        ' The detail record is written with the rejected-by-risk status in both
                        ' rejection paths.
                        CreateOrderDetail(orderstring, DR(0), OrdStatusRejBy5p, GetDate(), ConfirmationType.RMSConfirmation)
                    End If

                End If
            Next
            ' The message is shown once after all three legs, even when none of them matched a
            ' row.
            ShowMessageSMO_new(smo, p_Source, 0, Type)

            ' Only an accepted placement triggers a search for exchange confirmations, once for
            ' each of the three broker order ids.
            If smo.body.RMSStatus = 0 And iOrderType = "P" Then
                Search_ExchConfirmation(smo.body.BrokerOrderIDNormal)
                Search_ExchConfirmation(smo.body.BrokerOrderIDSL)
                Search_ExchConfirmation(smo.body.BrokerOrderIDProfit)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function


End Class
