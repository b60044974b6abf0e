' Turns order responses from the broker into one-line confirmation messages for the user.
' ShowMessage1 handles the older BrokerOrderConfirmation structure and picks its wording from the
' message code. ShowMessageV2 handles the OrderV2Res body and picks its wording from the
' RequestType stored on the matching order-history row. Both look up the order in
' g_DSOrderHistory, build the sentence from that row's side, scrip, quantity and rates, refresh
' the order grid in fReports when that form exists, and pass the text through IsNewConfirmation
' before showing it. ShowMessageV2 can also prompt for an extra-margin payment or open an
' authorization form, depending on the RMS response code, and any exception in either method is
' logged and not rethrown.
Imports TradeStationMain.Config
Imports TradeStationMain.Custom
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Text
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Newtonsoft.Json
Imports TradeStationMain.Structures

Partial Public Class TcpReceiver
    ''' <summary>
    ''' Builds and shows the confirmation for one BrokerOrderConfirmation. iNewBrokerOrderID goes to
    ''' the order grid only for modify and cancel exchange rejections. p_MessageSource changes
    ''' nothing except the trailing dots added to the shown text.
    ''' </summary>
    Private Sub ShowMessage1(ByVal oBRes As Custom.BrokerOrderConfirmation, ByVal p_MessageSource As ByteResSource, ByVal iNewBrokerOrderID As Integer)
        Dim Exch, ExchType As Char
        Dim sEx As String = ""
        Dim iLocalID As Short = 0
        Dim iBrokerID As Integer = 0
        Dim strBuySell, strScripName, strQty, strRate As String
        Dim strSLRate As String = ""
        Dim drBucket() As DataRow
        Dim blnIsUserRoleClient As Boolean = True
        Dim strWTUser As New System.Text.StringBuilder
        ' The message code alone selects the status wording in the Select Case below.
        Dim enuMsgCode As Custom.MessageCodes = oBRes.MsgHeader.MsgCd
        Dim blnNoStrToAdd As Boolean = False
        Try
            Dim strClientCode As String = oBRes.ClientCode.Trim()
            Dim sClientMsg As String = ""
            ' Responses for clients that fail CheckClient are dropped before the order history is
            ' searched, so neither the grid nor the message board changes.
            If Module1.CheckClient(strClientCode, sClientMsg, False) = False Then
                Exit Sub
            End If

            ' Exch and ExchType arrive as character codes and are turned into characters, e.g. 66
            ' becomes "B", which are then compared as letters and used in the row filter.
            Exch = Chr(oBRes.Exch)
            ExchType = Chr(oBRes.ExchType)


            ' sEx names the exchange only in the reject and kill texts. Combinations not listed
            ' here, such as "M" with "C", leave it empty, so those texts read ". Order ID is ...".
            If Exch = "B" Then
                sEx = "BSE"
            ElseIf (Exch = "N" AndAlso (ExchType = "C" OrElse ExchType = "D" OrElse ExchType = "U")) Then
                sEx = "NSE"
            ElseIf (Exch = "N" AndAlso ExchType = "X") Then
                sEx = "NCDEX"
            ElseIf (Exch = "M" AndAlso ExchType = "D") Then
                sEx = "MCX"
            End If

            iLocalID = oBRes.LocalOrderID
            Dim strWhere As String
            ' Chooses the lookup key. With no broker order id yet, or a Status other than 0, 1 or
            ' 2, the row is found by local id plus client code; otherwise by broker order id. Both
            ' keys also match Exch and ExchType. Example: BrokerOrderID 0 with Status 0 takes the
            ' local-id path, and iBrokerID stays 0.
            If oBRes.BrokerOrderID = 0 Or (oBRes.Status <> 0 And oBRes.Status <> 1 And oBRes.Status <> 2) Then
                strWhere = " LocalOrderID = '" & oBRes.LocalOrderID & "' AND ClientCode='" & oBRes.ClientCode & "'"
                strWhere = strWhere & " AND Exch='" & Exch & "' AND ExchType='" & ExchType & "'"
            Else
                strWhere = " BrokerOrderID = '" & oBRes.BrokerOrderID & "'"
                strWhere = strWhere & " AND Exch='" & Exch & "' AND ExchType='" & ExchType & "'"
                ' iBrokerID is what the grid receives later. The RMS cases reset it to 0, and the
                ' modify and cancel rejections replace it.
                iBrokerID = oBRes.BrokerOrderID
            End If

            ' Local ids start again at each login: the latest row with the id is this order's.
            drBucket = GetDataRow(g_DSOrderHistory, strWhere, "").Reverse.ToArray

            ' No matching row means the order is not known locally, so nothing is shown and the
            ' grid is not touched.
            If drBucket.GetUpperBound(0) < 0 Then
                Exit Sub
            End If

            ' With this setting on, confirmations for orders raised under another requester code
            ' are hidden. The grid update further down still runs for them.
            If GeneralSetting.NotDisplayOtherConfirmation Then

                If drBucket(0)("orderrequestercode") <> g_OrderRequestCode Then
                    blnIsUserRoleClient = False
                End If
            End If

            If drBucket(0)("BuySell") = "B" Then
                strBuySell = "BUY"
            Else
                strBuySell = "SELL"
            End If
            strScripName = Trim(drBucket(0)("ScripName"))

            strQty = drBucket(0)("QTY")

            ' Rates for ExchType "U" use four decimals and all others use two, e.g. 72.5 gives
            ' "Rs. 72.5000" or "Rs. 72.50". An at-market order shows "Market" whatever its stored
            ' rate.
            If drBucket(0)("AtMarket") = "Y" Then
                strRate = "Market"
            Else
                If ExchType = "U" Then
                    strRate = "Rs. " & Format(CDbl(drBucket(0)("Rate")), "#0.0000")
                Else
                    strRate = "Rs. " & Format(CDbl(drBucket(0)("Rate")), "#0.00")
                End If
            End If
            ' The stop-loss trigger is appended after the rate only when withSL is "Y", with the
            ' same decimal rule as the rate.
            If drBucket(0)("withSL") = "Y" Then
                If ExchType = "U" Then
                    strSLRate = " with SL Rs." & Format(CDbl(drBucket(0)("SLTriggerRate")), "#0.0000")
                Else
                    strSLRate = " with SL Rs." & Format(CDbl(drBucket(0)("SLTriggerRate")), "#0.00")
                End If

            End If

            ' <<PMC>> is a placeholder that each Case below replaces with the action word (place,
            ' modify, cancel, or empty) before appending the status text.
            strWTUser.Append(oBRes.ClientCode & " your <<PMC>> order request to " & strBuySell & " " & strScripName & " " & strQty & " at ")
            strWTUser.Append(strRate & strSLRate)

            Select Case enuMsgCode

                Case Custom.MessageCodes.OrderPrepForExchCancelResponse

                    strWTUser.Replace("<<PMC>>", "cancel")
                    strWTUser.Append(" is cancelled by evrera")


                ' RMS cases split on Status: 0 means accepted and prepared for the exchange, 1
                ' means accepted after hours, and anything else shows the server's Msg text as it
                ' stands.
                Case Custom.MessageCodes.OrderPlaceRMS
                    strWTUser.Replace("<<PMC>>", "place")
                    ' Setting iBrokerID to 0 means the grid receives 0 rather than a broker id for
                    ' every RMS-stage response.
                    iBrokerID = 0
                    If oBRes.Status = 0 Then
                        Dim strMessage As String
                        strMessage = OrdStatusPrepforExch
                        strWTUser.Append(" is accepted and " & OrdStatusPrepforExch & ". evrera OrderID is " & oBRes.BrokerOrderID)
                    ElseIf oBRes.Status = 1 Then
                        Dim strMessage As String
                        strMessage = OrdStatusAHPlaced
                        strWTUser.Append(" is accepted as after hours placed " & oBRes.Msg & " evrera OrderID is " & oBRes.BrokerOrderID)
                    Else
                        strWTUser.Append(" " & oBRes.Msg & " evrera OrderID is " & oBRes.BrokerOrderID)

                    End If
                Case Custom.MessageCodes.OrderModifyRMS
                    iBrokerID = 0
                    strWTUser.Replace("<<PMC>>", "modify")
                    If oBRes.Status = 0 Then
                        Dim strMessage As String
                        strMessage = OrdStatusPrepforExch
                        strWTUser.Append(" is accepted and " & OrdStatusPrepforExch & ". evrera OrderID is " & oBRes.BrokerOrderID)
                    ElseIf oBRes.Status = 1 Then

                        Dim strMessage As String
                        strMessage = OrdStatusAHModified
                        strWTUser.Append(" is accepted as after hours placed " & oBRes.Msg & " evrera OrderID is " & oBRes.BrokerOrderID)
                    Else
                        strWTUser.Append(" " & oBRes.Msg & " evrera OrderID is " & oBRes.BrokerOrderID)

                    End If
                Case Custom.MessageCodes.OrderCancelRMS
                    iBrokerID = 0
                    strWTUser.Replace("<<PMC>>", "cancel")
                    If oBRes.Status = 0 Then
                        Dim strMessage As String
                        strMessage = OrdStatusPrepforExch
                        strWTUser.Append(" is accepted and " & OrdStatusPrepforExch & ". evrera OrderID is " & oBRes.BrokerOrderID)
                    ElseIf oBRes.Status = 1 Then
                        Dim strMessage As String
                        strMessage = OrdStatusAHCancelled
                        strWTUser.Append(" is accepted as after hours placed " & oBRes.Msg & " evrera OrderID is " & oBRes.BrokerOrderID)
                    Else
                        strWTUser.Append(" " & oBRes.Msg & " evrera OrderID is " & oBRes.BrokerOrderID)

                    End If
                Case Custom.MessageCodes.OrderPlaceSentToExch
                    strWTUser.Replace("<<PMC>>", "place")
                    strWTUser.Append(" is sent to exchange. evrera OrderID is " & oBRes.BrokerOrderID)
                Case Custom.MessageCodes.OrderModifySentToExch
                    strWTUser.Replace("<<PMC>>", "modify")
                    strWTUser.Append(" is sent to exchange. evrera OrderID is " & oBRes.BrokerOrderID)
                Case Custom.MessageCodes.OrderCancelSentToExch
                    strWTUser.Replace("<<PMC>>", "cancel")
                    strWTUser.Append(" is sent to exchange. evrera OrderID is " & oBRes.BrokerOrderID)
                Case Custom.MessageCodes.OrderPlaceRecvByExch
                    Dim strMessage As String
                    strMessage = OrdStatusConfByExch
                    strWTUser.Replace("<<PMC>>", "place")
                    strWTUser.Append(" is received by exchange. evrera OrderID is " & oBRes.BrokerOrderID)
                Case Custom.MessageCodes.OrderModifyRecvByExch
                    Dim strMessage As String
                    strMessage = OrdStatusConfByExch
                    strWTUser.Replace("<<PMC>>", "modify")
                    strWTUser.Append(" is received by exchange. evrera OrderID is " & oBRes.BrokerOrderID)
                Case Custom.MessageCodes.OrderCancelRecvByExch
                    Dim strMessage As String
                    strMessage = OrdStatusConfByExch
                    strWTUser.Replace("<<PMC>>", "cancel")
                    strWTUser.Append(" is received by exchange.  evrera OrderID is " & oBRes.BrokerOrderID)
                Case Custom.MessageCodes.OrderExPlPlaceRecvByExch
                    Dim strMessage As String
                    strMessage = OrdStatusConfByExch
                    strWTUser.Replace("<<PMC>>", "place Exercise")
                    strWTUser.Append(" is received by exchange.  evrera OrderID is " & oBRes.BrokerOrderID)
                Case Custom.MessageCodes.OrderExPlCancelRecvByExch
                    Dim strMessage As String
                    strMessage = OrdStatusConfByExch
                    strWTUser.Replace("<<PMC>>", "cancel Exercise")
                    strWTUser.Append(" is received by exchange.  evrera OrderID is " & oBRes.BrokerOrderID)
                ' Reject cases set blnNoStrToAdd, which passes False as IsNewConfirmation's second
                ' argument, and they also report the exchange's order id with the exchange name.
                Case Custom.MessageCodes.OrderPlaceExchReject
                    blnNoStrToAdd = True
                    Dim strMessage As String
                    strMessage = OrdStatusRejByExch
                    strWTUser.Replace("<<PMC>>", "place")
                    strWTUser.Append(" is rejected by exchange : " & oBRes.Msg & ". evrera OrderID is ")
                    strWTUser.Append(oBRes.BrokerOrderID & ". " & sEx & " Order ID is " & oBRes.ExchOrderID)
                Case Custom.MessageCodes.OrderModifyExchReject
                    blnNoStrToAdd = True
                    Dim strMessage As String
                    strMessage = OrdStatusRejByExch
                    strWTUser.Replace("<<PMC>>", "modify")
                    strWTUser.Append(" is rejected by exchange : " & oBRes.Msg & ". evrera OrderID is ")
                    strWTUser.Append(oBRes.BrokerOrderID & ". " & sEx & " Order ID is " & oBRes.ExchOrderID)
                    ' For modify and cancel rejections, the grid receives the caller's
                    ' iNewBrokerOrderID in place of the id that came in the confirmation.
                    iBrokerID = iNewBrokerOrderID

                Case Custom.MessageCodes.OrderCancelExchReject
                    blnNoStrToAdd = True
                    Dim strMessage As String
                    strMessage = OrdStatusRejByExch
                    strWTUser.Replace("<<PMC>>", "cancel")
                    strWTUser.Append(" is rejected by exchange : " & oBRes.Msg & ". evrera OrderID is ")
                    strWTUser.Append(oBRes.BrokerOrderID & ". " & sEx & " Order ID is " & oBRes.ExchOrderID)
                    iBrokerID = iNewBrokerOrderID

                ' Freeze and kill texts replace the placeholder with an empty string, so the
                ' sentence reads "your  order request" with two spaces.
                Case Custom.MessageCodes.OrderExchFreeze
                    strWTUser.Replace("<<PMC>>", "")
                    strWTUser.Append(" is Freezed by exchange. evrera OrderID is " & oBRes.BrokerOrderID)

                Case Custom.MessageCodes.KilledByExch
                    strWTUser.Replace("<<PMC>>", "")
                    strWTUser.Append(" is cancelled by exchange. evrera OrderID is ")
                    strWTUser.Append(oBRes.BrokerOrderID & ". " & sEx & " Order ID is " & oBRes.ExchOrderID)

            End Select

            ' The grid is refreshed before the duplicate and role checks, so it updates even when
            ' the message itself is suppressed.
            If Not fReports Is Nothing Then
                fReports.AddRecordInOrderGrid(drBucket(0), True, 0, iBrokerID, iLocalID)
            End If

            ' The text is checked before the source marker is appended, so the same confirmation
            ' arriving over two channels reaches IsNewConfirmation with identical text.
            Dim blnShowConfirmation As Boolean = blnIsUserRoleClient AndAlso IsNewConfirmation(strWTUser.ToString, Not blnNoStrToAdd, strWTUser.ToString())
            If blnShowConfirmation Then

                ' Trailing dots mark the channel: Broadcast " .", InterActive "..", UDP "..." and
                ' Web "....". Any other source adds nothing.
                If p_MessageSource = ByteResSource.Broadcast Then
                    strWTUser.Append(" .")
                ElseIf p_MessageSource = ByteResSource.InterActive Then
                    strWTUser.Append("..")
                ElseIf p_MessageSource = ByteResSource.UDP Then
                    strWTUser.Append("...")

                ElseIf p_MessageSource = ByteResSource.Web Then
                    strWTUser.Append("....")
                End If
                ' The same text goes both to the confirmation display and to the message board
                ' entry for the client.
                frmMDI.ConfirmationsMess(strWTUser.ToString, False)
                frmMDI.Write2MsgBoard(strWTUser.ToString, oBRes.ClientCode)


            End If


        Catch ex As Exception
            ' Errors are logged with the stack trace and swallowed, so a failure part-way leaves
            ' any later steps undone without telling the caller.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Builds and shows the confirmation for an OrderV2Res. Unlike ShowMessage1, the wording comes
    ''' from the history row's RequestType and the RMS response code, and after the message is
    ''' shown, codes -7 and -162 start payment or authorization follow-ups.
    ''' </summary>
    Private Sub ShowMessageV2(ByVal OrderResponse As OrderV2Res, ByVal p_MessageSource As ByteResSource, ByVal iNewBrokerOrderID As Integer)
        Dim sEx As String = ""
        Dim strBuySell, strScripName, strQty, strRate As String
        Dim strScripCode As Integer
        Dim strSLRate As String = ""
        Dim drBucket() As DataRow
        Dim blnIsUserRoleClient As Boolean = True
        Dim strWTUser As New System.Text.StringBuilder
        Dim blnNoStrToAdd As Boolean = False
        Dim strLogicType As String = ""
        Try

            Dim strClientCode As String = OrderResponse.body.ClientCode.Trim()
            Dim sClientMsg As String = ""
            If Module1.CheckClient(strClientCode, sClientMsg, False) = False Then
                Exit Sub
            End If

            ' The RMS response code drives the lookup key, the status wording and both follow-up
            ' actions below.
            Dim iRMSResCode As Integer = OrderResponse.body.RMSResponseCode
            Dim Exch As Char = OrderResponse.body.Exch
            Dim ExchType As Char = OrderResponse.body.ExchType

            Dim iLocalID As Short = OrderResponse.body.LocalOrderID
            Dim iBrokerID As Integer = OrderResponse.body.BrokerOrderID
            ' iBrokerIDForDayCorrection starts as the response's broker id. The P, M and C cases
            ' set it to 0 before it reaches the grid, while other request types keep the original
            ' id.
            Dim iBrokerIDForDayCorrection As Integer = iBrokerID
            Dim strMessage As String = OrderResponse.body.Message
            ' The required margin is raised by 1% before any prompt, e.g. 5000 becomes 5050, and
            ' 990 becomes 999.9, which falls below the 1000 prompt threshold.
            Dim decAddReqMgn As Decimal = System.Convert.ToDecimal(OrderResponse.body.AddReqMgn)
            decAddReqMgn = decAddReqMgn + (decAddReqMgn * 0.01)

            If Exch = "B" Then
                sEx = "BSE"
            ElseIf (Exch = "N" AndAlso (ExchType = "C" OrElse ExchType = "D" OrElse ExchType = "U")) Then
                sEx = "NSE"
            ElseIf (Exch = "N" AndAlso ExchType = "X") Then
                sEx = "NCDEX"
            ElseIf (Exch = "M" AndAlso ExchType = "D") Then
                sEx = "MCX"
            End If

            Dim strWhere As String
            ' The key rule differs from ShowMessage1: it uses the local id when there is no broker
            ' id, or when the RMS code is not 0 or 1 and body.Status is not 2. Example: broker id
            ' 1234 with RMS -7 and Status 0 takes the local-id path, while the same with Status 2
            ' uses the broker id.
            If iBrokerID = 0 Or (iRMSResCode <> 0 And iRMSResCode <> 1 And OrderResponse.body.Status <> 2) Then
                strWhere = " LocalOrderID = '" & iLocalID & "' AND ClientCode='" & strClientCode & "'"
                strWhere = strWhere & " AND Exch='" & Exch & "' AND ExchType='" & ExchType & "'"
            Else
                strWhere = " BrokerOrderID = '" & iBrokerID & "'"
                strWhere = strWhere & " AND Exch='" & Exch & "' AND ExchType='" & ExchType & "'"
            End If

            ' Local ids start again at each login: the latest row with the id is this order's.
            drBucket = GetDataRow(g_DSOrderHistory, strWhere, "").Reverse.ToArray

            If drBucket.GetUpperBound(0) < 0 Then
                Exit Sub
            End If

            ' RequestType from the stored order, not anything in the response, decides the
            ' wording. Values other than P, M or C add no status text.
            strLogicType = drBucket(0)("RequestType")

            If GeneralSetting.NotDisplayOtherConfirmation Then

                If drBucket(0)("orderrequestercode") <> g_OrderRequestCode Then
                    blnIsUserRoleClient = False
                End If
            End If

            If drBucket(0)("BuySell") = "B" Then
                strBuySell = "BUY"
            Else
                strBuySell = "SELL"
            End If
            strScripName = Trim(drBucket(0)("ScripName"))

            strQty = drBucket(0)("QTY")
            strScripCode = drBucket(0)("ScripCode")

            If drBucket(0)("AtMarket") = "Y" Then
                strRate = "Market"
            Else
                If ExchType = "U" Then
                    strRate = "Rs. " & Format(CDbl(drBucket(0)("Rate")), "#0.0000")
                Else
                    strRate = "Rs. " & Format(CDbl(drBucket(0)("Rate")), "#0.00")
                End If
            End If
            If drBucket(0)("withSL") = "Y" Then
                If ExchType = "U" Then
                    strSLRate = " with SL Rs." & Format(CDbl(drBucket(0)("SLTriggerRate")), "#0.0000")
                Else
                    strSLRate = " with SL Rs." & Format(CDbl(drBucket(0)("SLTriggerRate")), "#0.00")
                End If

            End If

            strWTUser.Append(strClientCode & " your <<PMC>> order request to " & strBuySell & " " & strScripName & " " & strQty & " at ")
            strWTUser.Append(strRate & strSLRate)

            Select Case strLogicType

                Case "P"

                    strWTUser.Replace("<<PMC>>", "place")
                    iBrokerIDForDayCorrection = 0

                    ' Same three-way split as the RMS cases in ShowMessage1, but on the RMS
                    ' response code: 0 means prepared for the exchange, 1 means accepted after
                    ' hours, and anything else shows the response Message.
                    If iRMSResCode = 0 Then
                        strWTUser.Append(" is accepted and " & OrdStatusPrepforExch & ". evrera OrderID is " & iBrokerID)
                    ElseIf iRMSResCode = 1 Then
                        strWTUser.Append(" is accepted as after hours placed " & strMessage & " evrera OrderID is " & iBrokerID)
                    Else
                        strWTUser.Append(" " & strMessage & " evrera OrderID is " & iBrokerID)

                    End If

                Case "M"

                    iBrokerIDForDayCorrection = 0
                    strWTUser.Replace("<<PMC>>", "modify")
                    If iRMSResCode = 0 Then
                        strWTUser.Append(" is accepted and " & OrdStatusPrepforExch & ". evrera OrderID is " & iBrokerID)
                    ElseIf iRMSResCode = 1 Then

                        strWTUser.Append(" is accepted as after hours placed " & strMessage & " evrera OrderID is " & iBrokerID)
                    Else
                        strWTUser.Append(" " & strMessage & " evrera OrderID is " & iBrokerID)

                    End If


                Case "C"

                    iBrokerIDForDayCorrection = 0
                    strWTUser.Replace("<<PMC>>", "cancel")
                    If iRMSResCode = 0 Then
                        strWTUser.Append(" is accepted and " & OrdStatusPrepforExch & ". evrera OrderID is " & iBrokerID)
                    ElseIf iRMSResCode = 1 Then
                        strWTUser.Append(" is accepted as after hours placed " & strMessage & " evrera OrderID is " & iBrokerID)
                    Else
                        strWTUser.Append(" " & strMessage & " evrera OrderID is " & iBrokerID)

                    End If

            End Select

            ' As in ShowMessage1, the grid is refreshed before the confirmation filter decides
            ' whether to show anything.
            If Not fReports Is Nothing Then
                fReports.AddRecordInOrderGrid(drBucket(0), True, 0, iBrokerIDForDayCorrection, iLocalID)
            End If

            ' blnNoStrToAdd is never set in this method, so IsNewConfirmation always receives True
            ' as its second argument here.
            Dim blnShowConfirmation As Boolean = blnIsUserRoleClient AndAlso IsNewConfirmation(strWTUser.ToString, Not blnNoStrToAdd, strWTUser.ToString())
            If blnShowConfirmation Then

                If p_MessageSource = ByteResSource.Broadcast Then
                    strWTUser.Append(" .")
                ElseIf p_MessageSource = ByteResSource.InterActive Then
                    strWTUser.Append("..")
                ElseIf p_MessageSource = ByteResSource.UDP Then
                    strWTUser.Append("...")

                ElseIf p_MessageSource = ByteResSource.Web Then
                    strWTUser.Append("....")
                End If
                frmMDI.ConfirmationsMess(strWTUser.ToString, False)
                frmMDI.Write2MsgBoard(strWTUser.ToString, strClientCode)

            End If


            ' Code -7 leads to a payment prompt only when WebSerMethod.OnlySingleOrder is set and
            ' the raised amount is from 1,000 to 1,000,000 inclusive, e.g. 1000 becomes 1010 and
            ' prompts. This runs even when the confirmation text was suppressed.
            If iRMSResCode = -7 Then

                If WebSerMethod.OnlySingleOrder AndAlso (decAddReqMgn >= 1000 AndAlso decAddReqMgn <= 1000000) Then

                    If MessageBox.Show("Rs. " & decAddReqMgn.ToString("N2") & " is required to execute the order. Click Ok to proceed the payment.", "TradeStation", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then

                        ' The order row and the amount are stored in WebSerMethod before
                        ' TransferRequestURL is called.
                        WebSerMethod.PreOrderBucket = drBucket(0)
                        WebSerMethod.AddReqAmount = decAddReqMgn
                        ' Passes the row's trimmed client code, its broker order id and the amount
                        ' formatted with thousands separators and two decimals under the current
                        ' culture.
                        TransferRequestURL(drBucket(0)("ClientCode").Trim, drBucket(0)("BrokerOrderID"), decAddReqMgn.ToString("N2"))
                    Else
                        ' Cancelling leaves the Try block, so the authorization check below is
                        ' skipped for this response.
                        Exit Try
                    End If


                End If

            End If
            ' Only client-role users who are non-POA clients get the authorization form, and only
            ' for RMS code -162. The form is filled from the history row's quantity and scrip code
            ' plus the response's exchange fields, and it opens as an MDI child.
            If GlobalParam.UserRole = UserRole.Client AndAlso g_IsNONPOAClient Then
                If iRMSResCode = -162 Then
                    Dim oAuthForm As frmAuthorization = New frmAuthorization
                    oAuthForm.Quantity = strQty
                    oAuthForm.EXCH = Exch
                    oAuthForm.EXCHTYPE = ExchType
                    oAuthForm.Scripcode = strScripCode
                    WebSerMethod.PreOrderBucket = drBucket(0)
                    oAuthForm.IsAuth = True
                    oAuthForm.MdiParent = frmMDI
                    oAuthForm.Show()
                End If
            End If

        Catch ex As Exception
            ' As in ShowMessage1, errors are logged and swallowed, so a failed lookup or form call
            ' ends processing of this response without informing the caller.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

End Class
