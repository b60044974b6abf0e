' Turns an order response into a user-facing confirmation. The response's IDs pick a row from the
' order history. That row's fields build a message, and the order grid is updated from the same
' row. The message is shown only if the requester check passes and it counts as new. Certain
' response codes then lead to a payment prompt or an authorization form, which get the row through
' WebSerMethod.PreOrderBucket.
Imports System.Math
Imports System.Text
Imports ServerConnect

Partial Public Class TcpReceiver

    Public Enum ReportRqFor
        Equity = 0
        Currency = 1
        MCX = 2
        Spread = 3
    End Enum
    ''' <summary>
    ''' Identifies where a response arrived from; ShowMessageV3 maps each value to its own trailing
    ''' marker (" .", "..", "..." or "....").
    ''' </summary>
    Public Enum ByteResSource
        InterActive = 0
        Broadcast = 1
        UDP = 2
        Web = 3
    End Enum

    ''' <summary>
    ''' Exits silently when the client check fails, when no history row matches, or after logging
    ''' any exception.
    ''' </summary>
    Private Sub ShowMessageV3(ByVal OrderResponse As Custom.OrderResV2Body, ByVal p_MessageSource As ByteResSource, iNewBrokerOrderID As Integer)
        Dim strJustAddedCode As String = ""
        Dim strBuySell As String, strScrip As String, strQty As String, lScpCode As Integer
        Dim strAtMarOrLim As String, strSLTxt As String = ""
        Dim drows() As DataRow, shWatchID As Boolean = True, strMessage As New StringBuilder, blnSquareOff As Boolean = False
        Dim strOrderType As String = ""
        Try
            Dim strClient As String
            Dim lLocalOrderStatus As Integer
            Dim orderType As Char
            Dim strExch As Char
            Dim strExchType As Char
            Dim iOrderstatus As Short = 0
            Dim iBrokerOrderID As Integer = 0
            Dim Ordered_Broker_ORDERID As Integer = 0
            Dim strReason As String
            Dim dAddReqMgn As Decimal
            Dim strCheckMsg As String = ""

            strClient = OrderResponse.ClientCode.Trim
            If CheckClient(strClient, strCheckMsg, False) = False Then Exit Sub
            lLocalOrderStatus = OrderResponse.RMSResponseCode
            strExch = OrderResponse.Exch
            strExchType = OrderResponse.ExchType
            iOrderstatus = OrderResponse.LocalOrderID
            iBrokerOrderID = OrderResponse.BrokerOrderID
            ' Keeps the original broker ID for the message text, because iBrokerOrderID is reset
            ' to 0 for P, M and C requests before the grid update.
            Ordered_Broker_ORDERID = iBrokerOrderID
            strReason = OrderResponse.Message
            dAddReqMgn = Convert.ToDecimal(OrderResponse.AddReqMgn)

            ' Adds a 1% uplift, so 2000 becomes 2020; the payment range check and prompt use this
            ' raised amount.
            dAddReqMgn += (dAddReqMgn * 0.01)

            If strExch = "B" Then
            ElseIf strExch = "N" AndAlso (strExchType = "C" OrElse strExchType = "D" OrElse strExchType = "U" OrElse strExchType = "Y") Then
            ElseIf strExch = "N" AndAlso strExchType = "X" Then
            ElseIf strExch = "M" AndAlso strExchType = "D" Then
            End If

            ' Orders without a broker ID, or responses whose code is neither 0 nor 1 while Status
            ' is not 2, are matched by local order ID and client. For example, code -7 with Status
            ' 0 uses the local ID. All other responses match by broker ID.
            If iBrokerOrderID = 0 Or (lLocalOrderStatus <> 0 And lLocalOrderStatus <> 1 And OrderResponse.Status <> 2) Then
                ' Values are quoted into a row-filter expression that GetDataRow evaluates against
                ' g_DSOrderHistory.
                strJustAddedCode = " LocalOrderID = '" & iOrderstatus & "' AND ClientCode='" & strClient & "'"
                strJustAddedCode += " AND Exch='" & strExch & "' AND ExchType='" & strExchType & "'"
            Else
                strJustAddedCode = " BrokerOrderID = '" & iBrokerOrderID & "'"
                strJustAddedCode += " AND Exch='" & strExch & "' AND ExchType='" & strExchType & "'"
            End If
            drows = GetDataRow(g_DSOrderHistory, strJustAddedCode, "")
            ' An empty result has upper bound -1, so an unknown order produces no message and no
            ' grid update.
            If drows.GetUpperBound(0) < 0 Then Exit Sub
            strOrderType = drows(0).Item("RequestType")
            ' With this setting on, orders from another requester code still update the grid but
            ' raise no popup.
            If GeneralSetting.NotDisplayOtherConfirmation Then
                If drows(0).Item("orderrequestercode") <> g_OrderRequestCode Then shWatchID = False
            End If
            If drows(0).Item("BuySell") = "B" Then
                strBuySell = "BUY"
            Else
                strBuySell = "SELL"
            End If
            strScrip = Trim(drows(0).Item("ScripName"))
            strQty = drows(0).Item("QTY")
            lScpCode = drows(0).Item("ScripCode")

            If drows(0).Item("AtMarket") = "Y" Then
                strAtMarOrLim = "Market"
            Else
                ' Exchange type U shows rates to four decimals; every other type shows two.
                If strExchType = "U" Then _
                        strAtMarOrLim = "Rs. " & Format(CDbl(drows(0).Item("Rate")), "#0.0000") _
                    Else strAtMarOrLim = "Rs. " & Format(CDbl(drows(0).Item("Rate")), "#0.00")
            End If

            If drows(0).Item("withSL") = "Y" Then
                If strExchType = "U" Then _
                    strSLTxt = " with SL Rs." & Format(CDbl(drows(0).Item("SLTriggerRate")), "#0.0000") _
                Else strSLTxt = " with SL Rs." & Format(CDbl(drows(0).Item("SLTriggerRate")), "#0.00")
            End If

            ' The <<PMC>> placeholder is replaced only for request types P, M and C; only those
            ' types get a status phrase appended.
            strMessage.Append(strClient & " your <<PMC>> order request to " & strBuySell & " " & strScrip & " " & strQty & " at ")
            strMessage.Append(strAtMarOrLim & strSLTxt)
            Select Case strOrderType
                Case "P"
                    strMessage.Replace("<<PMC>>", "place")
                    ' Zeroing here means the grid receives 0 as the broker ID for these request
                    ' types; any other type passes the response's broker ID.
                    iBrokerOrderID = 0
                    ' Code 0 means accepted, and 1 means accepted after hours; any other code
                    ' shows the server's reason text.
                    If lLocalOrderStatus = 0 Then 'Accepted
                        strMessage.Append(" is accepted and " & OrdStatusPrepforExch & ". evrera OrderID is " & Ordered_Broker_ORDERID)
                    ElseIf lLocalOrderStatus = 1 Then
                        strMessage.Append(" is accepted as after hours placed " & strReason & " evrera OrderID is " & Ordered_Broker_ORDERID)
                    Else
                        strMessage.Append(" " & strReason & " evrera OrderID is " & Ordered_Broker_ORDERID)
                    End If
                Case "M"
                    iBrokerOrderID = 0
                    strMessage.Replace("<<PMC>>", "modify")
                    If lLocalOrderStatus = 0 Then 'Accepted
                        strMessage.Append(" is accepted and " & OrdStatusPrepforExch & ". evrera OrderID is " & Ordered_Broker_ORDERID)
                    ElseIf lLocalOrderStatus = 1 Then
                        strMessage.Append(" is accepted as after hours placed " & strReason & " evrera OrderID is " & Ordered_Broker_ORDERID)
                    Else
                        strMessage.Append(" " & strReason & " evrera OrderID is " & Ordered_Broker_ORDERID)
                    End If
                Case "C"
                    iBrokerOrderID = 0
                    strMessage.Replace("<<PMC>>", "cancel")
                    If lLocalOrderStatus = 0 Then
                        strMessage.Append(" is accepted and " & OrdStatusPrepforExch & ". evrera OrderID is " & Ordered_Broker_ORDERID)
                    ElseIf lLocalOrderStatus = 1 Then
                        strMessage.Append(" is accepted as after hours placed " & strReason & " evrera OrderID is " & Ordered_Broker_ORDERID)
                    Else
                        strMessage.Append(" " & strReason & " evrera OrderID is " & Ordered_Broker_ORDERID)
                    End If
            End Select
            ' The grid is refreshed whether or not the confirmation is displayed.
            If fReports IsNot Nothing Then fReports.AddRecordInOrderGrid(drows(0), True, 0, iBrokerOrderID, iOrderstatus)

            If shWatchID = True Then
                ' The marker suffix is added only after this check, so the same text from
                ' different sources is tested before it gets a source marker.
                Dim bNewConf As Boolean = IsNewConfirmation(strMessage.ToString, blnSquareOff = False, strMessage.ToString)
                If bNewConf Then
                    If p_MessageSource = ByteResSource.Broadcast Then
                        strMessage.Append(" .")
                    ElseIf p_MessageSource = ByteResSource.InterActive Then
                        strMessage.Append("..")
                    ElseIf p_MessageSource = ByteResSource.UDP Then
                        strMessage.Append("...")
                    ElseIf p_MessageSource = ByteResSource.Web Then
                        strMessage.Append("....")
                    End If
                    frmMDI.ConfirmationsMess(strMessage.ToString, False)
                    frmMDI.Write2MsgBoard(strMessage.ToString, strClient)
                End If
            End If

            ' The prompt appears only for code -7 in single-order mode with an uplifted amount
            ' from 1000 to 1,000,000 inclusive. For example, 990 becomes 999.90 and is skipped,
            ' while 1000 becomes 1010 and prompts.
            If lLocalOrderStatus = -7 AndAlso WebSerMethod.OnlySingleOrder _
                AndAlso dAddReqMgn >= 1000 AndAlso dAddReqMgn <= 1000000 Then
                If MessageBox.Show("Rs. " & dAddReqMgn.ToString("N2") & " is required to execute the order. Click Ok to proceed the payment.", "TradeStation", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then
                    ' The row and amount are stored before TransferRequestURL so the payment step
                    ' can refer back to the pending order.
                    WebSerMethod.PreOrderBucket = drows(0)
                    WebSerMethod.AddReqAmount = dAddReqMgn
                    TransferRequestURL(drows(0).Item("ClientCode").Trim, drows(0).Item("BrokerOrderID"), dAddReqMgn.ToString("N2"))
                Else
                    ' Cancelling leaves the method and also skips the authorization check below.
                    Exit Sub
                End If
            End If

            ' For a client-role, non-POA user, code -162 opens the authorization form as an MDI
            ' child, preloaded with the order's quantity, exchange and scrip.
            If GlobalParam.UserRole = UserRole.Client AndAlso g_IsNONPOAClient AndAlso lLocalOrderStatus = -162 Then
                Dim objfrmAuth As New frmAuthorization With {.Quantity = strQty, .EXCH = strExch, .EXCHTYPE = strExchType, .Scripcode = lScpCode}
                WebSerMethod.PreOrderBucket = drows(0)
                objfrmAuth.IsAuth = True
                objfrmAuth.MdiParent = frmMDI
                objfrmAuth.Show()
            End If

        Catch ex As Exception
            ' The exception is logged and swallowed, so a bad response never reaches the caller.
            ErrorLog(ex.StackTrace, ex.ToString)
            Exit Sub
        End Try
    End Sub

End Class
