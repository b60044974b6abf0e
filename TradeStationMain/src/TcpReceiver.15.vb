' Turns order responses from the server into confirmation text and updates the shared order
' history table. ShowMessageSMO_new handles bracket and cover order responses: it finds the
' order's row in g_DSOrderHistory, builds a message from that row and the response, and sends it
' to frmMDI's confirmation display and message board. Handel_OrderModifyTMO handles modify and
' cancel responses: it finds the row still in the sent status, edits it between BeginEdit and
' EndEdit, and commits with AcceptChanges while holding a lock on g_DSOrderHistory. It then
' records the order detail, passes the response to ShowMessageSMO_new1 and may queue a
' confirmation request on the thread pool. FilterLiteral escapes the text values placed in the
' quoted row filters.
Imports System.Threading
Imports System.Data.SqlClient
Imports System.Collections.Concurrent
Imports Custom
Imports C1.Win.C1FlexGrid

Imports System.Net.Sockets

Partial Public Class TcpReceiver
#Region " Handle Messages from Server "
    ''' <summary>
    ''' Builds and shows the confirmation for a bracket or cover order response; Type ("SL", "RL",
    ''' anything else) picks the price wording. The method returns silently if the client check
    ''' fails or no history row matches, and any exception is logged rather than raised.
    ''' </summary>
    Private Sub ShowMessageSMO_new(ByVal smo As SMOOrderResponcev1, ByVal p_MessageSource As ByteResSource, iNewBrokerOrderID As Integer, Type As String)
        Dim sMainFilter As String = ""
        Dim dr() As DataRow

        Dim ScripName As String
        Dim Qty As String
        Dim isAllowNetConformationLocal As Boolean = True
        Dim ConformationMessage As String
        Dim iSMOBrokerOrderID As Integer
        Dim ClientCode As String
        Dim RMSResponseCode As Object = smo.body.RMSResponseCode
        Dim byNowChek As Boolean = False
        Dim iBuySellFlag As Integer = 0
        Try
            ClientCode = smo.body.ClientCode.Trim

            Dim RMSMessage As String = ""
            ' CheckClient decides whether this client's responses are handled here at all; a False
            ' result drops the response with no message.
            If (CheckClient(ClientCode, RMSMessage, False) = False) Then
                Exit Sub
            End If

            Dim iLocalOrderIDNormal As Int16 = smo.body.LocalOrderIDNormal
            Dim iLocalOrderIDSL As Int16 = smo.body.LocalOrderIDSL
            Dim iLocalOrderIDRL As Int16 = smo.body.LocalOrderIDProfit

            ' Without a broker order id, or when RMSStatus is outside 0 and 1, the only usable key
            ' is the local id plus client and exchange. Otherwise the row is found by broker order
            ' id for an RMS placement response, or by exchange order id for any other response
            ' code.
            If smo.body.BrokerOrderIDNormal = 0 Or (smo.body.RMSStatus <> 0 And smo.body.RMSStatus <> 1) Then

                sMainFilter = " LocalOrderID = '" & smo.body.LocalOrderIDNormal & "' AND ClientCode='" & FilterLiteral(smo.body.ClientCode) & "'"
                sMainFilter = sMainFilter & " AND Exch='" & FilterLiteral(smo.body.Exch) & "' AND ExchType='" & FilterLiteral(smo.body.ExchType) & "'"


            Else
                If (RMSResponseCode = MessageCodes.OrderPlaceRMS) Then
                    sMainFilter = " BrokerOrderID = '" & smo.body.BrokerOrderIDNormal & "'"
                    iSMOBrokerOrderID = smo.body.BrokerOrderIDNormal
                Else
                    ' The exchange order id is a string, so it is escaped; the numeric ids in the
                    ' other filters are concatenated as they are.
                    sMainFilter = "ExchOrderID = '" & FilterLiteral(smo.body.ExchOrderID) & "'"
                    iSMOBrokerOrderID = smo.body.BrokerOrderIDNormal
                End If
            End If

            ' Local ids start again at each login: the latest row with the id is this order's.
            dr = GetDataRow(g_DSOrderHistory, sMainFilter, "").Reverse.ToArray

            ' An empty match gives an upper bound of -1, so an unknown order produces no
            ' confirmation.
            If (dr.GetUpperBound(0) < 0) Then
                Exit Sub
            End If
            ' With NotDisplayOtherConfirmation set, orders placed under another requester code are
            ' still processed, but only their on-screen confirmation is suppressed at the end.
            If (GeneralSetting.NotDisplayOtherConfirmation AndAlso (dr(0).Item("orderrequestercode") <> g_OrderRequestCode)) Then
                isAllowNetConformationLocal = False
            End If

            ' Any BuySell value other than "B" is treated as a sell.
            If dr(0).Item("BuySell") = "B" Then
                iBuySellFlag = 1
            Else
                iBuySellFlag = 2
            End If

            ScripName = Trim(dr(0).Item("ScripName"))
            Qty = dr(0).Item("Qty")
            Dim FirstOrderPrice = Format(smo.body.SLOrderPrice / 100, "#00.00")
            Dim strOrderPrice As String = "Rs. " & FirstOrderPrice

            Dim FirstOrderTriggerPrice = Format(smo.body.SLOrderTriggerPrice / 100, "#00.00")
            Dim strOrderTriggerPrice As String = "with SL at Rs." & FirstOrderTriggerPrice

            ' RequestType P, M and C give place, modify and cancel wording. A row with any other
            ' request type leaves ConformationMessage unassigned, so only the GeneralError branch
            ' below can fill it.
            If (dr(0).Item("RequestType") = "P") Then

                ConformationMessage = smo.body.ClientCode & " your <<PMC>> <<ATMO>> Initial order request to " & IIf(iBuySellFlag = 1, "BUY", "SELL") & " " & ScripName & " " & Qty
                If Type = "SL" Then  'SL
                    ' Prices arrive as integers scaled by 100, e.g. 12345 becomes "123.45". A
                    ' first price of 0 means a market order, and a negative price adds no price
                    ' text.
                    If IsNumeric(smo.body.FirstOrderPrice) = True AndAlso smo.body.FirstOrderPrice > 0 Then
                        ConformationMessage = ConformationMessage + " at Rs. " & Format(smo.body.FirstOrderPrice / 100, "#0.00")
                    ElseIf IsNumeric(smo.body.FirstOrderPrice) = True AndAlso smo.body.FirstOrderPrice = 0 Then
                        ConformationMessage = ConformationMessage + " at Market"
                    End If
                    ' The stop-loss trigger is always shown for SL, even when the first leg is at
                    ' market.
                    ConformationMessage = ConformationMessage + " with SL Rs. " & Format(smo.body.FirstOrderTriggerPrice / 100, "#0.00")
                ElseIf Type = "RL" Then
                    ConformationMessage = ConformationMessage & "Rs. " & Format(smo.body.FirstOrderPrice / 100, "#0.00")
                Else   'NL
                    Dim ATMCnf As String = ""
                    ConformationMessage = ConformationMessage & "at Market " & ATMCnf

                End If

                ' <<PMC>> is replaced per branch, but <<ATMO>> is left in place until OrderFor is
                ' known further down.
                ConformationMessage = Replace(ConformationMessage, "<<PMC>>", "place")

                ' RMSStatus 0 means the risk check accepted the order, so the order status text is
                ' added. For any other status the server's own message explains the result.
                If smo.body.RMSStatus = 0 Then
                    Dim orderstsforexch As String = OrdStatusPrepforExch
                    ConformationMessage = ConformationMessage + " is accepted and " & OrdStatusPrepforExch & ". evrera OrderID is " & smo.body.BrokerOrderIDNormal
                Else
                    ConformationMessage = ConformationMessage + " " & smo.body.Message & " evrera OrderID is " & smo.body.BrokerOrderIDNormal
                End If
                If (fReports IsNot Nothing) Then
                    fReports.AddRecordInOrderGrid(dr(0), True, 0, 0, smo.body.LocalOrderIDNormal)
                End If

            ElseIf (dr(0).Item("RequestType") = "M") Then
                ' The modify wording repeats the place branch, including the same SL/RL/market
                ' price rules.
                ConformationMessage = smo.body.ClientCode & " your <<PMC>> <<ATMO>> Initial order request to " & IIf(iBuySellFlag = 1, "BUY", "SELL") & " " & ScripName & " " & Qty
                ConformationMessage = Replace(ConformationMessage, "<<PMC>>", "Modify")

                If Type = "SL" Then   'SL
                    If IsNumeric(smo.body.FirstOrderPrice) = True AndAlso smo.body.FirstOrderPrice > 0 Then
                        ConformationMessage = ConformationMessage + " at Rs. " & Format(smo.body.FirstOrderPrice / 100, "#0.00")
                    ElseIf IsNumeric(smo.body.FirstOrderPrice) = True AndAlso smo.body.FirstOrderPrice = 0 Then
                        ConformationMessage = ConformationMessage + " at Market"
                    End If

                    ConformationMessage = ConformationMessage + " with SL Rs. " & Format(smo.body.FirstOrderTriggerPrice / 100, "#0.00")
                ElseIf Type = "RL" Then
                    ConformationMessage = ConformationMessage + " at Rs. " & Format(smo.body.FirstOrderPrice / 100, "#0.00")
                Else   'NL
                    Dim ATMCnf As String = ""

                    ConformationMessage = ConformationMessage & "at Market " & ATMCnf
                End If
                If smo.body.RMSStatus = 0 Then
                    Dim orderstsforexch As String = OrdStatusPrepforExch
                    ConformationMessage = ConformationMessage + " is accepted and " & OrdStatusPrepforExch & ". evrera OrderID is " & smo.body.BrokerOrderIDNormal
                Else
                    ConformationMessage = ConformationMessage + " " & smo.body.Message & " evrera OrderID is " & smo.body.BrokerOrderIDNormal
                End If
                If (fReports IsNot Nothing) Then
                    fReports.AddRecordInOrderGrid(dr(0), True, 0, 0, smo.body.LocalOrderIDNormal)
                End If
            ElseIf (dr(0).Item("RequestType") = "C") Then
                ' The cancel wording follows the same pattern with "Cancel" in place of the verb.
                ConformationMessage = smo.body.ClientCode & " your <<PMC>> <<ATMO>> Initial order request to " & IIf(iBuySellFlag = 1, "BUY", "SELL") & " " & ScripName & " " & Qty
                ConformationMessage = Replace(ConformationMessage, "<<PMC>>", "Cancel")
                If Type = "SL" Then   'SL
                    If IsNumeric(smo.body.FirstOrderPrice) = True AndAlso smo.body.FirstOrderPrice > 0 Then
                        ConformationMessage = ConformationMessage + " at Rs. " & Format(smo.body.FirstOrderPrice / 100, "#0.00")
                    ElseIf IsNumeric(smo.body.FirstOrderPrice) = True AndAlso smo.body.FirstOrderPrice = 0 Then
                        ConformationMessage = ConformationMessage + " at Market"
                    End If
                    ConformationMessage = ConformationMessage + " with SL Rs. " & Format(smo.body.FirstOrderTriggerPrice / 100, "#0.00")
                ElseIf Type = "RL" Then
                    ConformationMessage = ConformationMessage + " at Rs. " & Format(smo.body.FirstOrderPrice / 100, "#0.00")
                Else   'NL
                    Dim ATMCnf As String = ""

                    ConformationMessage = ConformationMessage & "at Market " & ATMCnf
                End If

                If smo.body.RMSStatus = 0 Then
                    Dim orderstsforexch As String = OrdStatusPrepforExch
                    ConformationMessage = ConformationMessage + " is accepted and " & OrdStatusPrepforExch & ". evrera OrderID is " & smo.body.BrokerOrderIDNormal
                Else
                    ConformationMessage = ConformationMessage + " " & smo.body.Message & " evrera OrderID is " & smo.body.BrokerOrderIDNormal
                End If
                If (fReports IsNot Nothing) Then
                    fReports.AddRecordInOrderGrid(dr(0), True, 0, 0, smo.body.LocalOrderIDNormal)
                End If

            End If

            ' A general error replaces the whole built message with the server text, after first
            ' showing it in a modal box.
            If RMSResponseCode = MessageCodes.GeneralError Then
                MsgBox(smo.body.Message, MsgBoxStyle.OkOnly, Nothing)
                ConformationMessage = smo.body.Message
            End If

            If (fReports IsNot Nothing) Then
                fReports.AddRecordInOrderGrid(dr(0), True, 0, 0, smo.body.LocalOrderIDNormal)
            End If

            ' OrderFor "S" marks a bracket order; every other value is worded as a cover order.
            If dr(0).Item("OrderFor") = "S" Then
                ConformationMessage = Replace(ConformationMessage, "<<ATMO>>", "Bracket Order")
            Else
                ConformationMessage = Replace(ConformationMessage, "<<ATMO>>", "Cover")
            End If

            If isAllowNetConformationLocal = True Then
                ' IsNewConfirmation receives True here because byNowChek is False. It is given the
                ' message before the source dots are added, so the same text arriving by TCP and
                ' UDP compares equal.
                Dim bNewConf As Boolean = IsNewConfirmation(ConformationMessage, byNowChek = False)
                If bNewConf Then
                    ' The trailing dots show which channel delivered the response. Both identical
                    ' blocks run, so Broadcast ends in " . ." and Web in eight dots.
                    If (p_MessageSource = ByteResSource.Broadcast) Then
                        ConformationMessage = ConformationMessage & " ."
                    ElseIf (p_MessageSource = ByteResSource.InterActive) Then
                        ConformationMessage = ConformationMessage & ".."
                    ElseIf (p_MessageSource = ByteResSource.UDP) Then
                        ConformationMessage = ConformationMessage & "..."
                    ElseIf (p_MessageSource = ByteResSource.Web) Then
                        ConformationMessage = ConformationMessage & "...."
                    End If

                    If (p_MessageSource = ByteResSource.Broadcast) Then
                        ConformationMessage = ConformationMessage & " ."
                    ElseIf (p_MessageSource = ByteResSource.InterActive) Then
                        ConformationMessage = ConformationMessage & ".."
                    ElseIf (p_MessageSource = ByteResSource.UDP) Then
                        ConformationMessage = ConformationMessage & "..."
                    ElseIf (p_MessageSource = ByteResSource.Web) Then
                        ConformationMessage = ConformationMessage & "...."
                    End If

                    ' The same text goes to the confirmation display and to the client's message
                    ' board.
                    frmMDI.ConfirmationsMess(ConformationMessage, False)
                    frmMDI.Write2MsgBoard(ConformationMessage, smo.body.ClientCode)

                    ' RMSStatus -7 sends the order row to WebSerMethod.PreOrderBucket and starts
                    ' TransferRequestURL with the row's client, broker order id and rate. This
                    ' only happens when the confirmation was new and display was allowed.
                    If smo.body.RMSStatus = -7 Then
                        WebSerMethod.PreOrderBucket = dr(0)
                        TransferRequestURL(dr(0).Item("ClientCode").Trim, dr(0).Item("BrokerOrderID"), dr(0).Item("Rate"))
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Method to handle the OM (Order Modify Cancel) Message
    ''' </summary>
    ''' <param name="ModifyTMO">The Generic Modify Object</param>
    ''' <param name="p_Source">The source of the Modify SMO (TCP,UDP,Broadcast)</param>
    Public Function Handel_OrderModifyTMO(ByVal ModifyTMO As ModifySMOOrderRes, ByVal Type As String, ByVal p_Source As ByteResSource) As Integer
        Dim FilterString As String = ""
        Dim dr() As DataRow

        Dim Exch As String
        Dim modifying As String = ""

        Dim Qty As String

        Try

            ' Any Type other than "M" is treated as a cancel.
            If Type = "M" Then
                modifying = "Modify"
            Else
                modifying = "Cancel"
            End If

            ' Only the row still in the sent status (OrdStatusSent25p) is matched, so a response
            ' for an order already moved on leaves the history unchanged.
            FilterString = "LocalOrderID='" & FilterLiteral(ModifyTMO.body.LocalOrderID.ToString) & "' AND ClientCode='" & FilterLiteral(ModifyTMO.body.ClientCode) & "'"
            FilterString = FilterString & " AND Exch='" & FilterLiteral(ModifyTMO.body.Exch) & "'"
            FilterString = FilterString & " AND (Status='" & OrdStatusSent25p & "')"

            dr = GetDataRow(g_DSOrderHistory, FilterString, "")

            ' The broker id and time are stored whatever the outcome. BeginEdit keeps these edits
            ' pending until one of the EndEdit calls below.
            If dr.GetUpperBound(0) >= 0 Then
                dr(0).BeginEdit()
                dr(0).Item("BrokerOrderId") = ModifyTMO.body.BrokerOrderID
                dr(0).Item("brokerordertime") = ModifyTMO.body.Time
                ' Status 0 is an accepted modify or cancel: the row moves to OrdStatusPrepforExch
                ' and is committed at once.
                If ModifyTMO.body.Status = 0 Then

                    dr(0).Item("status") = OrdStatusPrepforExch
                    dr(0).EndEdit()

                    ' AcceptChanges runs under the same lock used elsewhere on g_DSOrderHistory,
                    ' so other threads do not see a half-committed table.
                    SyncLock g_DSOrderHistory
                        g_DSOrderHistory.Tables(0).AcceptChanges()
                    End SyncLock
                    ' For a client login, the first accepted order on some segments switches on
                    ' session flags. Examples are BSE "B"/"D", MCX "M"/"D" or NCDEX "N"/"X" with
                    ' OrderFor "i", and validity 1 on ExchType "c". Only one flag can be set per
                    ' response because of the ElseIf chain.
                    If GlobalParam.UserRole = UserRole.Client Then
                        ' And binds tighter than Or, so the segment test reads as (M and D) or (N
                        ' and X).
                        If ((ModifyTMO.body.Exch = "B" And ModifyTMO.body.ExchType = "D") And GlobalParam.AllowedBseFO = False) Then
                            GlobalParam.AllowedBseFO = True
                        ElseIf ((ModifyTMO.body.Exch = "M" And ModifyTMO.body.ExchType = "D" Or ModifyTMO.body.Exch = "N" And ModifyTMO.body.ExchType = "X") And (g_IsIntraCommRegistor = False) And dr(0)("orderfor") = "i") Then
                            g_IsIntraCommRegistor = True
                        ElseIf ((dr(0)("ordervalidity") = 1) AndAlso (ModifyTMO.body.ExchType = "c")) Then
                            g_IsVTDAllowed = True
                        End If
                    End If

                    ' CreateOrderDetail records the modify or cancel step against the row with the
                    ' RMS confirmation type.
                    CreateOrderDetail(modifying, dr(0), OrdStatusPrepforExch, GetDate, ConfirmationType.RMSConfirmation)

                Else
                    ' Status 2 is handled only for MCX and NCDEX rows. There the order is marked
                    ' executed and a full confirmation is shown directly.
                    If ModifyTMO.body.Status = 2 Then
                        If (ModifyTMO.body.Exch = "M" And ModifyTMO.body.ExchType = "D" Or ModifyTMO.body.Exch = "N" And ModifyTMO.body.ExchType = "X") Then

                            Dim j As Integer
                            Dim Bsstring As String = ""
                            Dim ScripName As String = ""
                            Dim rate As String = ""
                            Dim SLMessage As String = ""
                            Try
                                Bsstring = IIf(dr(0).Item("BuySell") = "B", "BUY", "SELL")
                                ScripName = dr(0).Item("ScripName").ToString.Trim
                                Qty = dr(0).Item("QTY")
                                ' An at-market row shows "Market" in place of a rate. ExchType "U"
                                ' uses four decimals (82.1234), every other segment two (82.12).
                                If dr(0).Item("AtMarket") = "Y" Then
                                    rate = "Market"
                                Else
                                    If ModifyTMO.body.ExchType = "U" Then
                                        rate = "Rs. " & Format(CDbl(dr(0).Item("Rate")), "#0.0000")
                                    Else
                                        rate = "Rs. " & Format(CDbl(dr(0).Item("Rate")), "#0.00")
                                    End If
                                End If
                                If dr(0).Item("withSL") = "Y" Then
                                    If ModifyTMO.body.ExchType = "U" Then
                                        SLMessage = " with SL Rs." & Format(CDbl(dr(0).Item("SLTriggerRate")), "#0.0000")
                                    Else
                                        SLMessage = " with SL Rs." & Format(CDbl(dr(0).Item("SLTriggerRate")), "#0.00")
                                    End If
                                End If

                                ' The detail is recorded with the prepared-for-exchange status
                                ' before the row itself is set to executed.
                                CreateOrderDetail(modifying, dr(0), OrdStatusPrepforExch, GetDate, ConfirmationType.RMSConfirmation)
                                dr(0).Item("Status") = OrdStatusExec
                                dr(0).EndEdit()

                                SyncLock g_DSOrderHistory
                                    g_DSOrderHistory.Tables(0).AcceptChanges()
                                End SyncLock

                                ' dr is reused for the trades lookup with the same filter string.
                                ReDim dr(-1)

                                dr = GetDataRow(g_DSTradesEquity, FilterString, "")

                                SyncLock g_DSTradesEquity
                                    For j = 0 To dr.GetUpperBound(0)
                                    Next
                                End SyncLock

                                Application.DoEvents()

                            Catch ex As Exception
                                ErrorLog(ex.StackTrace, ex.ToString)
                            End Try

                            ' Only these two segments reach this point, so Exch is always set
                            ' before it is used in the message.
                            If (ModifyTMO.body.Exch = "M" And ModifyTMO.body.ExchType = "D") Then
                                Exch = "MCX"
                            ElseIf (ModifyTMO.body.Exch = "N" And ModifyTMO.body.ExchType = "X") Then
                                Exch = "NCDEX"
                            End If
                            frmMDI.ConfirmationsMess(ModifyTMO.body.ClientCode & " Your modify order to " & Bsstring & " " & ScripName & " " & Qty & " at " & rate & SLMessage & " is accepted. " & ModifyTMO.body.Message.ToString & Exch & " Order ID:" & ModifyTMO.body.ExchOrderID, False)

                            frmMDI.Write2MsgBoard(ModifyTMO.body.ClientCode & " Your modify order to " & Bsstring & " " & ScripName & " " & Qty & " at " & rate & SLMessage & " is accepted. " & ModifyTMO.body.Message.ToString & Exch & " Order ID:" & ModifyTMO.body.ExchOrderID, ModifyTMO.body.ClientCode)

                            ' Leaving here skips ShowMessageSMO_new1 and the confirmation request
                            ' below, since this path already shows its own message.
                            Exit Function

                        End If

                    ElseIf ModifyTMO.body.Status = 0 Then
                        dr(0).Item("Status") = OrdStatusPrepforExch
                        dr(0).EndEdit()

                        SyncLock g_DSOrderHistory
                            g_DSOrderHistory.Tables(0).AcceptChanges()
                        End SyncLock

                        Application.DoEvents()
                        CreateOrderDetail(modifying, dr(0), OrdStatusPrepforExch, GetDate, ConfirmationType.RMSConfirmation)

                    Else
                        ' A rejected place request is marked rejected with the server's reason in
                        ' place. Modify and cancel rejections go through OrderRejectedby5P, which
                        ' receives the row and the message.
                        If dr(0).Item("RequestType") = "P" Then
                            dr(0).Item("Status") = OrdStatusRejBy5p
                            dr(0).Item("Reason") = ModifyTMO.body.Message.Trim
                        Else
                            OrderRejectedby5P(dr(0), ModifyTMO.body.Message)
                        End If
                        dr(0).EndEdit()

                        SyncLock g_DSOrderHistory
                            g_DSOrderHistory.Tables(0).AcceptChanges()
                        End SyncLock

                        Application.DoEvents()
                        ' The detail entry uses the rejected status for both kinds of rejection.
                        CreateOrderDetail(modifying, dr(0), OrdStatusRejBy5p, GetDate(), ConfirmationType.RMSConfirmation)

                    End If

                End If

            End If

            ' Runs even when no sent-status row was found, so the response is still passed on for
            ' display.
            ShowMessageSMO_new1(ModifyTMO, p_Source, 0, modifying)

            Application.DoEvents()

            ' For an accepted response, except when iClientType is 15, a background request is
            ' queued. Its state is one string "BrokerOrderID|Exch|ExchType", e.g. "1234|N|C",
            ' which RequestForConfirmation must split on "|".
            If ModifyTMO.body.Status = 0 And GlobalParam.iClientType <> 15 Then
                ThreadPool.QueueUserWorkItem(AddressOf RequestForConfirmation, ModifyTMO.body.BrokerOrderID & "|" & ModifyTMO.body.Exch & "|" & ModifyTMO.body.ExchType)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside the '...' literals of the row filters. For
    ''' example, O'Neil becomes O''Neil. Convert.ToString turns Nothing into an empty string, so a
    ''' missing value matches only empty fields.
    ''' </summary>
    Private Shared Function FilterLiteral(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

#End Region

End Class
