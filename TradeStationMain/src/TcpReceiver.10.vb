' Turns parsed order and market responses into user-facing confirmation text and updates the order
' grid and market status display. ShowMessageV1 handles request-level responses: it finds the
' order in g_DSOrderHistory, builds a place/modify/cancel sentence, and may offer a fund transfer
' through TransferRequestURL. ShowMessage2 does the same for exchange confirmations, building the
' text from the passed-in fields and using the history row only to decide whether to show it and
' to refresh the grid. Both methods gate display on GeneralSetting.NotDisplayOtherConfirmation and
' IsNewConfirmation, then tag the text with dots marking its source. Handel_MarketStatus stores
' each exchange's status in GlobalParam and redraws a combined status line.
Imports System.Runtime.InteropServices
Imports Functions
Imports TradeStationMain.Custom
Imports TradeStationMain.Module1
Imports Newtonsoft.Json
Imports TradeStationMain.TcpReceiver

Partial Public Class TcpReceiver

    ''' <summary>
    ''' Builds the confirmation for an order request response, using the first row of the "body"
    ''' table for the response fields and the order history row for the display details.
    ''' </summary>
    Private Sub ShowMessageV1(dsResponse As DataSet, p_MessageSource As ByteResSource, iNewBrokerOrderID As Integer)
        Dim msg As String = ""
        Dim sBuySell As String, Scripname As String, Qty As String, price As String
        Dim AddRefMsg As String = ""
        Dim dr() As DataRow
        Dim SendConf As Boolean = True
        Dim WMsg As New Text.StringBuilder
        Dim IsOrderSquareOff = False
        Dim RequestAction = ""

        Try
            ' Only row 0 of "body" is read, and a client that fails CheckClient ends processing
            ' before anything is looked up or shown.
            Dim sClientCode As String = dsResponse.Tables("body").Rows(0)("ClientCode").Trim
            If (Not CheckClient(sClientCode, "", False)) Then Exit Sub
            Dim iStatusCode As Integer = dsResponse.Tables("body").Rows(0)("RMSResponseCode")
            Dim Exch As Char = dsResponse.Tables("body").Rows(0)("Exch")
            Dim ExchType As Char = dsResponse.Tables("body").Rows(0)("ExchType")
            Dim iLocalOrderID As Short = dsResponse.Tables("body").Rows(0)("LocalOrderID")
            Dim sBrokerOrderID As Integer = dsResponse.Tables("body").Rows(0)("BrokerOrderID")
            Dim sMessage As String = dsResponse.Tables("body").Rows(0)("Message")
            Dim addReqMgn As Decimal = Convert.ToDecimal(dsResponse.Tables("body").Rows(0)("AddReqMgn"))

            ' The required margin is raised by 1% before it is shown or sent, so 5000 becomes
            ' 5050.
            addReqMgn = addReqMgn + (addReqMgn * 0.01)

            If Exch = "B" Then 'BSE Cash
                'No action needed for Segment 4 status message.
                'Response in all cases are same as segment 1
            ElseIf Exch = "N" AndAlso (ExchType = "C" Or ExchType = "D" Or ExchType = "U") Then 'NSE Cash
                'No action needed for Segment 4 status message.
                'Response in all cases are same as segment 1
            ElseIf Exch = "N" AndAlso ExchType = "X" Then 'NSE Commodity
                'No action needed for Segment 4 status message.
                'Response in all cases are same as segment 1
            ElseIf Exch = "M" AndAlso ExchType = "D" Then 'Mcx Commodity
                'No action needed for Segment 4 status message.
                'Response in all cases are same as segment 1
            End If

            ' Rejected responses, and responses with no broker ID yet, are matched by local ID
            ' plus client and segment. For example, BrokerOrderID 0 or status code -7 with Status
            ' not 2 uses LocalOrderID; status 0 with BrokerOrderID 1234 uses BrokerOrderID.
            If sBrokerOrderID = 0 Or (iStatusCode <> 0 And iStatusCode <> 1 And dsResponse.Tables("body").Rows(0)("Status") <> 2) Then
                msg = " LocalOrderID = '" & iLocalOrderID & "' AND ClientCode='" & sClientCode & "'"
                msg += " AND Exch='" & Exch & "' AND ExchType='" & ExchType & "'"
            Else
                msg = " BrokerOrderID = '" & sBrokerOrderID & "'"
                msg += " AND Exch='" & Exch & "' AND ExchType='" & ExchType & "'"
            End If

            ' The filter strings embed the values in quotes, so they must be valid DataTable
            ' select expressions.
            dr = GetDataRow(g_DSOrderHistory, msg, "")

            ' No history row means nothing is displayed, the grid is left unchanged and no payment
            ' prompt appears.
            If dr.GetUpperBound(0) < 0 Then Exit Sub
            RequestAction = dr(0)("RequestType")

            ' With this setting on, confirmations for orders placed by another requester are still
            ' added to the grid but not shown as messages.
            If GeneralSetting.NotDisplayOtherConfirmation AndAlso dr(0)("orderrequestercode") <> g_OrderRequestCode Then
                SendConf = False
            End If

            If dr(0)("BuySell") = "B" Then sBuySell = "BUY" Else sBuySell = "SELL"
            Scripname = Trim(dr(0)("ScripName"))
            Qty = dr(0)("QTY")
            ' Market orders show "Market". Segment type "U" uses four decimals (rate 82.5 gives
            ' "Rs. 82.5000"), and other segments use two ("Rs. 82.50").
            If dr(0)("AtMarket") = "Y" Then
                price = "Market"
            ElseIf ExchType = "U" Then
                price = "Rs. " & Format(CDbl(dr(0)("Rate")), "#0.0000")
            Else
                price = "Rs. " & Format(CDbl(dr(0)("Rate")), "#0.00")
            End If
            If dr(0)("withSL") = "Y" Then
                If ExchType = "U" Then
                    AddRefMsg = " with SL Rs." & Format(CDbl(dr(0)("SLTriggerRate")), "#0.0000")
                Else
                    AddRefMsg = " with SL Rs." & Format(CDbl(dr(0)("SLTriggerRate")), "#0.00")
                End If
            End If

            ' The <<PMC>> placeholder is replaced by the verb chosen from the history row's
            ' RequestType in the Select below.
            WMsg.Append(sClientCode & " your <<PMC>> order request to " & sBuySell & " " & Scripname & " " & Qty & " at ")
            WMsg.Append(price & AddRefMsg)

            Select Case RequestAction
                Case "P"
                    WMsg.Replace("<<PMC>>", "place")
                    ' Code 0 means accepted and being prepared for the exchange, and code 1 means
                    ' accepted after hours. Any other code shows the server's Message text
                    ' instead.
                    Select Case iStatusCode
                        Case 0
                            Dim Msg4UI As String = OrdStatusPrepforExch
                            WMsg.Append(" is accepted and " & OrdStatusPrepforExch & ". evrera OrderID is " & sBrokerOrderID)

                        Case 1
                            Dim Msg4UI As String = OrdStatusAHPlaced
                            WMsg.Append(" is accepted as after hours placed " & sMessage & " evrera OrderID is " & sBrokerOrderID)

                        Case Else
                            WMsg.Append(" " & sMessage & " evrera OrderID is " & sBrokerOrderID)

                    End Select

                Case "M"
                    WMsg.Replace("<<PMC>>", "modify")
                    Select Case iStatusCode
                        Case 0
                            Dim Msg4UI As String = OrdStatusPrepforExch
                            WMsg.Append(" is accepted and " & OrdStatusPrepforExch & ". evrera OrderID is " & sBrokerOrderID)
                        Case 1
                            Dim Msg4UI As String = OrdStatusAHModified
                            WMsg.Append(" is accepted as after hours placed " & sMessage & " evrera OrderID is " & sBrokerOrderID)
                        Case Else
                            WMsg.Append(" " & sMessage & " evrera OrderID is " & sBrokerOrderID)

                    End Select

                Case "C"
                    WMsg.Replace("<<PMC>>", "cancel")
                    Select Case iStatusCode
                        Case 0
                            Dim Msg4UI As String = OrdStatusPrepforExch
                            WMsg.Append(" is accepted and " & OrdStatusPrepforExch & ". evrera OrderID is " & sBrokerOrderID)
                        Case 1
                            Dim Msg4UI As String = OrdStatusAHCancelled
                            WMsg.Append(" is accepted as after hours placed " & sMessage & " evrera OrderID is " & sBrokerOrderID)
                        Case Else
                            WMsg.Append(" " & sMessage & " evrera OrderID is " & sBrokerOrderID)

                    End Select
            End Select


            ' The grid is refreshed with the broker ID and local ID so the row can be matched
            ' whichever one is known.
            If (Not fReports Is Nothing) Then
                fReports.AddRecordInOrderGrid(dr(0), True, 0, sBrokerOrderID, iLocalOrderID)
            End If
            If SendConf Then
                ' Only a True result from IsNewConfirmation lets the text be shown. The source
                ' marker is appended afterwards, so the check sees the text without it.
                SendConf = IsNewConfirmation(WMsg.ToString, Not IsOrderSquareOff, WMsg.ToString)
                If SendConf Then
                    ' The trailing dots identify the source: Broadcast " .", InterActive "..", UDP
                    ' "...", Web "....".
                    If p_MessageSource = ByteResSource.Broadcast Then
                        WMsg.Append(" .")
                    ElseIf p_MessageSource = ByteResSource.InterActive Then
                        WMsg.Append("..")
                    ElseIf p_MessageSource = ByteResSource.UDP Then
                        WMsg.Append("...")
                    ElseIf p_MessageSource = ByteResSource.Web Then
                        WMsg.Append("....")
                    End If
                    frmMDI.ConfirmationsMess(WMsg.ToString, False)
                    frmMDI.Write2MsgBoard(WMsg.ToString, sClientCode)
                End If
            End If


            ' Code -7 prompts for payment only in single-order mode and only for a margin between
            ' 1000 and 1000000 inclusive. Cancel stops there, and amounts outside the range skip
            ' the prompt entirely.
            If iStatusCode = -7 Then
                If WebSerMethod.OnlySingleOrder Then
                    If addReqMgn >= 1000 AndAlso addReqMgn <= 1000000 Then
                        If MessageBox.Show(Nothing, "Rs. " + addReqMgn.ToString("N2") + " is required to execute the order. Click Ok to proceed the payment.", "TradeStation", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then
                            ' The order row and amount are stored in WebSerMethod before the
                            ' transfer page opens, so they are available once payment completes.
                            WebSerMethod.PreOrderBucket = dr(0)
                            WebSerMethod.AddReqAmount = addReqMgn
                            TransferRequestURL(dr(0)("ClientCode").Trim, dr(0)("BrokerOrderID"), addReqMgn.ToString("N2"))
                        Else
                            Exit Sub
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Passes client code, broker order ID and amount to AddClientIdtoURL in that order, then opens
    ''' the fund transfer page. Any exception is logged rather than raised to ShowMessageV1.
    ''' </summary>
    Sub TransferRequestURL(ByVal sClientCode As String, ByVal sBrokerOrderID As String, ByVal sAmount As String)
        Try
            AddClientIdtoURL(sClientCode)
            AddClientIdtoURL(sBrokerOrderID)
            AddClientIdtoURL(sAmount)
            frmMDI.OpenWebLinks("https://newweb.evrera.com/ssofund?redirect=/ssofund", " Fund Transfer", "Fund Transfer", True, False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the exchange-confirmation message for a placed, modified or cancelled order directly
    ''' from the given fields. DRCONF, when supplied, only selects the bracket or cover wording.
    ''' </summary>
    Private Sub ShowMessage2(ClientCode As String, Exch As Char, MsgCd As MessageCodes,
                             ScripCode As Long, Symbol As String,
                             BuySell As Short, Volume As Long, AtMarket As Boolean,
                             Price As Double, SL As Boolean, TriggerPrice As Double,
                             BrokerOrderID As Long, ExchangeOrderNumber As Long,
                             OrderType As Short, p_MessageSource As ByteResSource,
                             ExchType As Char, Optional DRCONF() As DataRow = Nothing)

        Dim ExchName As String, sBuySell As String, Scripname As String, Qty As String, sPrice As String
        Dim sSL As String = ""
        Dim SendConf As Boolean = True
        Dim dr() As DataRow
        Dim sbWhere As New Text.StringBuilder
        Dim WMsg As New Text.StringBuilder
        Dim MsgCode As MessageCodes = MsgCd

        Try
            Dim sClientCode As String = ClientCode
            If (Not CheckClient(sClientCode, "", False)) Then Exit Sub

            If Exch = "B" Then 'BSE Cash
                ExchName = "BSE"
            ElseIf Exch = "N" And (ExchType = "C" Or ExchType = "D" Or ExchType = "U") Then 'NSE Cash
                ExchName = "NSE"
            ElseIf Exch = "N" And ExchType = "X" Then 'NSE Commodity
                ExchName = "NCDEX"
            ElseIf Exch = "M" And (ExchType = "D" Or ExchType = "U") Then 'Mcx Commodity
                ExchName = "MCX"
            End If

            ' The scrip cache key joins exchange, segment type and scrip code, so "N", "C" and
            ' 2885 give "NC2885".
            Dim sKey As String = Exch & ExchType & ScripCode

            If g_ScripInHash.ContainsKey(sKey) Then
                objScripsInHash = g_ScripInHash(sKey)
                Scripname = Trim(objScripsInHash.Name)
                ' MCX volume arrives in units and is shown in lots. With 500 units and MktLot 100,
                ' the result is 5; uneven results are rounded when assigned back to the Long.
                If Exch = "M" And (ExchType = "D" Or ExchType = "U") Then
                    Volume = Volume / objScripsInHash.MktLot
                End If
            Else
                ' When the scrip is not cached, the passed symbol is used and the volume stays in
                ' raw units.
                Scripname = Symbol.Trim
            End If
            If BuySell = 1 Then sBuySell = "BUY" Else sBuySell = "SELL"
            Qty = Volume
            Dim AfterHrs As String = "N"

            If AtMarket = True Then
                sPrice = "Market"
            ElseIf (Exch = "N" Or Exch = "B") And ExchType = "U" Then
                sPrice = "Rs. " & Format(Price, "#0.0000")
            ElseIf Exch = "M" And ExchType = "U" Then
                sPrice = "Rs. " & Format(Price, "#0.0000")
            Else
                sPrice = "Rs. " & Format(Price, "#0.00")
            End If

            If SL Then
                If (Exch = "N" Or Exch = "B") And ExchType = "U" Then
                    sSL = " with SL Rs." & Format(TriggerPrice, "#0.0000")
                ElseIf Exch = "M" And ExchType = "U" Then
                    sSL = " with SL Rs." & Format(TriggerPrice, "#0.0000")
                Else
                    sSL = " with SL Rs." & Format(TriggerPrice, "#0.00")
                End If

            End If

            WMsg.Append(ClientCode)
            If AfterHrs = "Y" Then
                WMsg.Append(" your after hours")
            Else
                WMsg.Append(" your")
            End If

            ' OrderFor "S" is worded as a bracket order and "C" as a cover order. A missing or
            ' empty DRCONF gives the plain wording.
            If Not DRCONF Is Nothing AndAlso DRCONF.Length > 0 Then
                If DRCONF(0)("OrderFor") = "S" Then
                    WMsg.Append(" <<PMC>> Bracket Order request to " & sBuySell & " " & Scripname & " " & Qty & " at ")
                ElseIf DRCONF(0)("OrderFor") = "C" Then
                    WMsg.Append(" <<PMC>> Cover order request to " & sBuySell & " " & Scripname & " " & Qty & " at ")
                Else
                    WMsg.Append(" <<PMC>> order request to " & sBuySell & " " & Scripname & " " & Qty & " at ")
                End If
            Else
                WMsg.Append(" <<PMC>> order request to " & sBuySell & " " & Scripname & " " & Qty & " at ")
            End If


            WMsg.Append(sPrice & sSL)

            ' The message code only chooses the verb for <<PMC>>. The "confirmed by exchange"
            ' ending is appended for every code.
            Select Case MsgCode
                Case MessageCodes.OrderPlaceExchConf, MessageCodes.OrderPlaceExchConfCommodity
                    Dim Msg4UI As String = OrdStatusConfByExch
                    WMsg.Replace("<<PMC>>", "place")

                Case MessageCodes.OrderModifyExchConf, MessageCodes.OrderModifyExchConfCommodity
                    Dim Msg4UI As String = OrdStatusConfByExch
                    WMsg.Replace("<<PMC>>", "modify")

                Case MessageCodes.OrderCancelExchConf, MessageCodes.OrderCancelExchConfCommodity
                    Dim Msg4UI As String = OrdStatusConfByExch
                    WMsg.Replace("<<PMC>>", "cancel")
            End Select
            WMsg.Append(" is confirmed by exchange. evrera OrderID is " & BrokerOrderID)
            WMsg.Append(" " & ExchName & " Order ID is " & ExchangeOrderNumber)

            sbWhere.Length = 0
            ' The lookup matches on exchange order number and Exch only, not ExchType.
            sbWhere.Append("ExchOrderId='" & ExchangeOrderNumber & "' AND Exch='" & Exch & "'")
            dr = GetDataRow(g_DSOrderHistory, sbWhere.ToString, "")

            ' A matching row lets the grid refresh even when the message is suppressed. With no
            ' row, the message is shown only when the "not display other confirmation" setting is
            ' off.
            If dr.GetUpperBound(0) >= 0 Then
                SendConf = True

                If dr(0)("OrderRequesterCode") <> g_OrderRequestCode And GeneralSetting.NotDisplayOtherConfirmation Then
                    SendConf = False
                End If

                If Not fReports Is Nothing Then
                    ' OrderType 0 refreshes the grid by broker order ID, and other types refresh
                    ' it by exchange order number.
                    If OrderType = 0 Then
                        fReports.AddRecordInOrderGrid(dr(0), True, 0, BrokerOrderID, 0)
                    Else
                        fReports.AddRecordInOrderGrid(dr(0), True, ExchangeOrderNumber, 0, 0)
                    End If
                End If
            ElseIf GeneralSetting.NotDisplayOtherConfirmation Then
                SendConf = False
            End If

            If SendConf Then
                ' As in ShowMessageV1, IsNewConfirmation gates display and the source dots are
                ' added only after it passes.
                SendConf = IsNewConfirmation(WMsg.ToString)
                If SendConf Then
                    If p_MessageSource = ByteResSource.Broadcast Then
                        WMsg.Append(" .")
                    ElseIf p_MessageSource = ByteResSource.InterActive Then
                        WMsg.Append("..")
                    ElseIf p_MessageSource = ByteResSource.UDP Then
                        WMsg.Append("...")
                    ElseIf p_MessageSource = ByteResSource.Web Then
                        WMsg.Append("....")
                    End If
                    frmMDI.ConfirmationsMess(WMsg.ToString, False)
                    frmMDI.Write2MsgBoard(WMsg.ToString, ClientCode)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Converts a market status packet into a MarketStatusResponse, records it per exchange and
    ''' returns the structure's marshalled size. It returns 0 when an exception is logged.
    ''' </summary>
    Private Function Handel_MarketStatus(ByVal BytesRes() As Byte) As Integer
        Dim ByteSize As Integer
        Dim objToStu As New MarketStatusResponse
        Try

            Dim objFromByte As Object = MyFunc.BuildStru(BytesRes, objToStu.GetType)
            ' If BuildStru returns Nothing, a default structure is used, so the branches below
            ' still run on zeroed fields.
            objToStu = If(objFromByte Is Nothing, New Custom.MarketStatusResponse(), CType(objFromByte, Custom.MarketStatusResponse))
            Dim sMktStatusMsg As String
            ' Exch and ExchType are byte codes converted with Chr. "N"+"C" is NSE Cash, "N"+"D" is
            ' NSE FNO, and any "B" packet is BSE Cash. Other combinations update no global but
            ' still redraw the combined line.
            If Chr(objToStu.Exch) = "N" And Chr(objToStu.ExchType) = "C" Then
                GlobalParam.NSECashMktStatus = objToStu
                frmMDI.WriteSys("NSE Cash " & IIf(GlobalParam.NSECashMktStatus.ExchOpen, "Open", "Closed"), False, False)
            ElseIf Chr(objToStu.Exch) = "N" And Chr(objToStu.ExchType) = "D" Then
                GlobalParam.NSEFnoMktStatus = objToStu
                GlobalParam.NSEFnoMktStatus.UserID = objToStu.UserID
                frmMDI.WriteSys("NSE FNO " & IIf(GlobalParam.NSEFnoMktStatus.ExchOpen, "Open", "Closed"), False, False)
            ElseIf Chr(objToStu.Exch) = "B" Then
                GlobalParam.BSECashMktStatus = objToStu
                frmMDI.WriteSys("BSE Cash " & IIf(GlobalParam.BSECashMktStatus.ExchOpen, "Open", "Closed"), False, False)
            End If

            If Not frmMDI Is Nothing Then
                ' The combined line reads all three stored statuses, so each exchange keeps its
                ' last known state until a new packet for it arrives.
                sMktStatusMsg = "Messages - NSE Cash " & IIf(GlobalParam.NSECashMktStatus.ExchOpen, "Open", "Closed")
                sMktStatusMsg += " :: NSE FNO " & IIf(GlobalParam.NSEFnoMktStatus.ExchOpen, "Open", "Closed")
                sMktStatusMsg += " :: BSE Cash " & IIf(GlobalParam.BSECashMktStatus.ExchOpen, "Open", "Closed")
                frmMDI.UpdateMarketInformation(sMktStatusMsg)
            End If

            ' The size comes from the structure type, not from the length of BytesRes.
            ByteSize = Marshal.SizeOf(objToStu)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            ByteSize = 0
        End Try
        Return ByteSize
    End Function


End Class
