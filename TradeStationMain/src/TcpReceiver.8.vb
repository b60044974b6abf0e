' Turns a broker confirmation for a three-leg bracket order (normal, stop-loss and profit legs)
' into order-grid updates and on-screen confirmation texts. For each leg in turn it looks up the
' matching row in g_DSOrderHistory and refreshes the reports grid from it. It then builds the
' texts from the row's side, scrip, quantity and the message's paise prices. The legs are handled
' in the fixed order normal, SL, profit, and a leg with no matching row ends the method there. The
' finished texts are deduplicated against the shared g_arrConQueue under a lock and posted to
' frmMDI's confirmation panel and message board.
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports Functions.clsHelper
Imports System.Net.Mail
Imports System.Collections.Generic
Imports Bidder.clsBidder
Imports Surveillance.SurvClass
Imports System.Timers
Imports AppUserRights
Imports Newtonsoft.Json
Imports System.Linq
Imports System.Web.Script.Serialization
Imports System.Net.Http

Partial Public Class TcpReceiver

#Region "Variables"

#End Region

#Region "Methods"

    ''' <summary>
    ''' Rows are matched only against g_DSOrderHistory. The iNewBrokerOrderID argument is not read
    ''' in this method.
    ''' </summary>
    Private Sub ShowMessageSMO1(ByVal oBRes As BrokerOrderConfirmationForSuperMultiple, ByVal p_MessageSource As ByteResSource, ByVal iNewBrokerOrderID As Integer)
        ''Received in Form=SM01 - SmponsorLottOrderRequest Message
        ''Sent from SMOM1_Protocol - SmponsorLottOrderRequest
        Dim strQuery As String = ""
        Dim strSide As String
        Dim strSecurity As String
        Dim strQty As String
        Dim strRate As String
        Dim strSL As String = ""

        Dim rowsNormal() As DataRow
        Dim rowsSL() As DataRow
        Dim rowsProfit() As DataRow
        Dim lsPlaceMessage As String
        Dim lsPlaceMessageSL As String
        Dim lsPlaceMessageProfit As String
        ' Starts True and is cleared if any of the three legs' rows belongs to another requester.
        ' That blocks all three texts, but the grid updates still run.
        Dim lbDisplayOtherConfirmation As Boolean = True

        Dim lsOrderCtrl As String
        ' Set only here, so the queue-locking block below is always entered.
        Dim bFromMessageGenerater As Boolean = False
        Dim lServerOrderID As Integer = 0
        Dim eMessageCode = oBRes.MsgHeader.MsgCd
        ' 1 for a row with BuySell "B", 2 for anything else. It decides which side word the texts
        ' use.
        Dim iLsSide As Integer
        Try
            Dim lsClientCode As String = oBRes.ClientCode.Trim
            Dim strError As String = ""
            ' An unknown or rejected client ends processing before any lookup, grid update or
            ' message.
            If CheckClient(lsClientCode, strError, False) = False Then Exit Sub
            If Chr(oBRes.Exch) <> "B" AndAlso Chr(oBRes.Exch) <> "N" AndAlso Chr(oBRes.Exch) <> "M" Then
            End If
            ' The local order IDs are held as Integers so values above 32767 are accepted.
            Dim liLocalOrderIDNormal As Integer = CInt(oBRes.LocalOrderIDNormal)
            Dim liLocalOrderIDSL As Integer = CInt(oBRes.LocalOrderIDSL)
            Dim liLocalOrderIDProfit As Integer = CInt(oBRes.LocalOrderIDProfit)
            ' And binds tighter than Or, so this reads BrokerOrderIDNormal = 0 Or (Status is
            ' neither 0 nor 1). For example, Status 2 with broker ID 555 searches by local ID,
            ' while Status 1 with broker ID 555 searches by BrokerOrderID = '555'.
            If oBRes.BrokerOrderIDNormal = 0 Or oBRes.Status <> 0 And oBRes.Status <> 1 Then             '' Then local orderid is used for processing & updating is 
                ' The filter uses ClientCode exactly as received, not the trimmed lsClientCode, so
                ' stored rows must match any padding.
                strQuery = " LocalOrderID = '" & oBRes.LocalOrderIDNormal & "' AND ClientCode='" & oBRes.ClientCode & "'"
                strQuery = strQuery & " AND Exch='" & Chr(oBRes.Exch) & "' AND ExchType='" & Chr(oBRes.ExchType) & "'"
            Else                                      ''Status = 1, Then Borserordered is used for processing & updating is 
                strQuery = " BrokerOrderID = '" & oBRes.BrokerOrderIDNormal & "'"
                lServerOrderID = CInt(oBRes.BrokerOrderIDNormal)
            End If
            ' GetDataRow is given the filter and an empty sort string. An empty result has upper
            ' bound -1.
            rowsNormal = GetDataRow(g_DSOrderHistory, strQuery, "")
            ' With no row for the normal leg nothing else happens: no grid update and no
            ' confirmation.
            If rowsNormal.GetUpperBound(0) < 0 Then Exit Sub
            '----------------------------------------------------------------
            If GeneralSetting.NotDisplayOtherConfirmation Then
                ' Only the first matching row is examined for every field read from this leg.
                If rowsNormal(0)("orderrequestercode") <> g_OrderRequestCode Then
                    lbDisplayOtherConfirmation = False
                End If
            End If
            '----------------------------------------------------------------
            If rowsNormal(0)("BuySell") = "B" Then
                strSide = "BUY"
                iLsSide = 1
            Else
                strSide = "SELL"
                iLsSide = 2
            End If
            strSecurity = Trim(rowsNormal(0)("ScripName"))
            strQty = rowsNormal(0)("PendingQty")
            ' Message prices are in hundredths of a rupee. Price 12345 gives "Rs. 123.45", and
            ' Price 500 gives "Rs. 05.00" because the format keeps two integer digits.
            strRate = "Rs. " & Format(CDbl(oBRes.Price / 100), "#00.00")
            strSL = " with SL Rs." & Format(CDbl(oBRes.TriggerPrice / 100), "#00.00")
            ' The main text states the side opposite to the row: a BUY row (iLsSide 1) yields
            ' "Bracket SELL order request to SELL".
            lsPlaceMessage = oBRes.ClientCode & " your " & "<<PMC>> Bracket " & IIf(iLsSide = 1, "SELL", "BUY") & " order request to " & IIf(iLsSide = 1, "SELL", "BUY") & " " & strSecurity & " " & strQty & " at "
            lsPlaceMessageSL = oBRes.ClientCode & " your " & "<<PMC>> Bracket " & " cover order request to " & strSide & " " & strSecurity & " " & strQty & " at "
            lsPlaceMessageProfit = oBRes.ClientCode & " your " & "<<PMC>> Bracket " & strSide & " order request to " & strSide & " " & strSecurity & " " & strQty & " at "
            ' The main leg's text always ends in "Market", whatever the row's rate.
            lsPlaceMessage = lsPlaceMessage & "Market"
            lsPlaceMessageSL = lsPlaceMessageSL & strRate & strSL
            lsPlaceMessageProfit = lsPlaceMessageProfit & ""
            ' The placeholder is replaced and a status is added only for OrderPlaceRMS. Status 0
            ' reads as accepted and prepared, Status 1 as after-hours with the message's Msg, and
            ' any other status appends Msg alone.
            If eMessageCode = Custom.MessageCodes.OrderPlaceRMS Then
                lsPlaceMessage = Replace(lsPlaceMessage, "<<PMC>>", "place")
                lsPlaceMessageSL = Replace(lsPlaceMessageSL, "<<PMC>>", "place")
                If oBRes.Status = 0 Then
                    Dim lsOrdStatusPrepforExch As String = OrdStatusPrepforExch
                    lsPlaceMessage = lsPlaceMessage & " is accepted and " & OrdStatusPrepforExch & ". evrera OrderID is " & oBRes.BrokerOrderIDNormal
                    lsPlaceMessageSL = lsPlaceMessageSL & " is accepted and " & OrdStatusPrepforExch & ". evrera OrderID is " & oBRes.BrokerOrderIDSL
                ElseIf oBRes.Status = 1 Then
                    Dim lsOrdStatusAHPlaced As String = OrdStatusAHPlaced
                    lsPlaceMessage = lsPlaceMessage & " is accepted as after hours placed " & oBRes.Msg & " evrera OrderID is " & oBRes.BrokerOrderIDNormal
                    lsPlaceMessageSL = lsPlaceMessageSL & " is accepted as after hours placed " & oBRes.Msg & " evrera OrderID is " & oBRes.BrokerOrderIDSL
                Else
                    lsPlaceMessage = lsPlaceMessage & " " & oBRes.Msg & " evrera OrderID is " & oBRes.BrokerOrderIDNormal
                    lsPlaceMessageSL = lsPlaceMessageSL & " " & oBRes.Msg & " evrera OrderID is " & oBRes.BrokerOrderIDSL
                End If
            End If

            ' The grid is refreshed per leg as soon as its row is found, so an early exit on a
            ' later leg leaves earlier legs already added.
            If fReports IsNot Nothing Then
                fReports.AddRecordInOrderGrid(rowsNormal(0), True, 0, 0, oBRes.LocalOrderIDNormal)
            End If

            ' The stop-loss leg uses the same lookup rule as the normal leg, keyed on its own
            ' broker and local IDs.
            If oBRes.BrokerOrderIDSL = 0 Or oBRes.Status <> 0 And oBRes.Status <> 1 Then            '' Then local orderid is used for processing & updating is 
                strQuery = " LocalOrderID = '" & oBRes.LocalOrderIDSL & "' AND ClientCode='" & oBRes.ClientCode & "'"
                strQuery = strQuery & " AND Exch='" & Chr(oBRes.Exch) & "' AND ExchType='" & Chr(oBRes.ExchType) & "'"
            Else                                                 ''Status = 1, Then Borserordered is used for processing & updating is 
                strQuery = " BrokerOrderID = '" & oBRes.BrokerOrderIDSL & "'"
                lServerOrderID = CInt(oBRes.BrokerOrderIDSL)
            End If
            rowsSL = GetDataRow(g_DSOrderHistory, strQuery, "")
            ' Reaching here means the normal leg is already in the grid, but no confirmation will
            ' be shown.
            If rowsSL.GetUpperBound(0) < 0 Then Exit Sub
            '----------------------------------------------------------------
            If GeneralSetting.NotDisplayOtherConfirmation Then
                If rowsSL(0)("orderrequestercode") <> g_OrderRequestCode Then
                    lbDisplayOtherConfirmation = False
                End If
            End If
            '----------------------------------------------------------------
            If rowsSL(0)("BuySell") = "B" Then
                strSide = "BUY"
                iLsSide = 1
            Else
                strSide = "SELL"
                iLsSide = 2
            End If
            strSecurity = Trim(rowsSL(0)("ScripName"))
            strQty = rowsSL(0)("PendingQty")
            ' An AtMarket row shows "Market". Otherwise, ExchType "U" takes the stored Rate at
            ' four decimals, and other types convert the message Price from paise.
            If rowsSL(0)("AtMarket") = "Y" Then
                strRate = "Market"
            Else
                If Chr(oBRes.ExchType) = "U" Then
                    strRate = "Rs. " & Format(CDbl(rowsSL(0)("Rate")), "#00.0000")
                Else
                    strRate = "Rs. " & Format(CDbl(oBRes.Price / 100), "#00.00")
                End If
            End If
            ' If withSL is not "Y", strSL keeps the value built earlier from TriggerPrice.
            If rowsSL(0)("withSL") = "Y" Then
                If Chr(oBRes.ExchType) = "U" Then
                    strSL = " with SL Rs." & Format(CDbl(rowsSL(0)("SLTriggerRate")), "#00.0000")
                Else
                    strSL = " with SL Rs." & Format(CDbl(oBRes.TriggerPrice / 100), "#00.00")
                End If
            End If

            lsPlaceMessage = oBRes.ClientCode & " your " & "<<PMC>> Bracket " & IIf(iLsSide = 1, "SELL", "BUY") & " order request to " & IIf(iLsSide = 1, "SELL", "BUY") & " " & strSecurity & " " & strQty & " at "
            lsPlaceMessageSL = oBRes.ClientCode & " your " & "<<PMC>> Bracket cover order request to " & strSide & " " & strSecurity & " " & strQty & " at "
            lsPlaceMessage = lsPlaceMessage & "Market"
            lsPlaceMessageSL = lsPlaceMessageSL & strRate & strSL
            ' Captured before the placeholder replacement and status suffix, so the final block
            ' can apply both exactly once to this SL-row text.
            Dim lsSLCoverText As String = lsPlaceMessageSL

            If eMessageCode = Custom.MessageCodes.OrderPlaceRMS Then
                lsPlaceMessage = Replace(lsPlaceMessage, "<<PMC>>", "place")
                lsPlaceMessageSL = Replace(lsPlaceMessageSL, "<<PMC>>", "place")
                If oBRes.Status = 0 Then
                    Dim lsOrdStatusPrepforExch As String = OrdStatusPrepforExch
                    lsPlaceMessage = lsPlaceMessage & " is accepted and " & OrdStatusPrepforExch & ". evrera OrderID is " & oBRes.BrokerOrderIDNormal
                    lsPlaceMessageSL = lsPlaceMessageSL & " is accepted and " & OrdStatusPrepforExch & ". evrera OrderID is " & oBRes.BrokerOrderIDSL
                ElseIf oBRes.Status = 1 Then
                    Dim lsOrdStatusAHPlaced As String = OrdStatusAHPlaced
                    lsPlaceMessage = lsPlaceMessage & " is accepted as after hours placed " & oBRes.Msg & " evrera OrderID is " & oBRes.BrokerOrderIDNormal
                    lsPlaceMessageSL = lsPlaceMessageSL & " is accepted as after hours placed " & oBRes.Msg & " evrera OrderID is " & oBRes.BrokerOrderIDSL
                Else
                    lsPlaceMessage = lsPlaceMessage & " " & oBRes.Msg & " evrera OrderID is " & oBRes.BrokerOrderIDNormal
                    lsPlaceMessageSL = lsPlaceMessageSL & " " & oBRes.Msg & " evrera OrderID is " & oBRes.BrokerOrderIDSL
                End If
            End If


            If fReports IsNot Nothing Then
                ' Refreshes the grid for the SL leg, passing the SL leg's local order ID.
                fReports.AddRecordInOrderGrid(rowsSL(0), True, 0, 0, oBRes.LocalOrderIDSL)
            End If


            ''''PROFIT

            If oBRes.BrokerOrderIDProfit = 0 Or oBRes.Status <> 0 And oBRes.Status <> 1 Then            '' Then local orderid is used for processing & updating is 
                ' The profit leg follows the same lookup rule, keyed on BrokerOrderIDProfit and
                ' LocalOrderIDProfit. Its rows supply the side, scrip and quantity used by the
                ' main and profit texts.
                strQuery = " LocalOrderID = '" & oBRes.LocalOrderIDProfit & "' AND ClientCode='" & oBRes.ClientCode & "'"
                strQuery = strQuery & " AND Exch='" & Chr(oBRes.Exch) & "' AND ExchType='" & Chr(oBRes.ExchType) & "'"
            Else                                                 ''Status = 1, Then Borserordered is used for processing & updating is 
                strQuery = " BrokerOrderID = '" & oBRes.BrokerOrderIDProfit & "'"
                lServerOrderID = CInt(oBRes.BrokerOrderIDProfit)
            End If
            rowsProfit = GetDataRow(g_DSOrderHistory, strQuery, "")
            ' A missing profit row exits after both the normal and SL legs have been put in the
            ' grid.
            If rowsProfit.GetUpperBound(0) < 0 Then Exit Sub
            '----------------------------------------------------------------
            If GeneralSetting.NotDisplayOtherConfirmation Then
                If rowsProfit(0)("orderrequestercode") <> g_OrderRequestCode Then
                    lbDisplayOtherConfirmation = False
                End If
            End If
            '----------------------------------------------------------------
            If rowsProfit(0)("BuySell") = "B" Then
                strSide = "BUY"
                iLsSide = 1
            Else
                strSide = "SELL"
                iLsSide = 2
            End If
            strSecurity = Trim(rowsProfit(0)("ScripName"))
            strQty = rowsProfit(0)("PendingQty")
            ' The profit text below is priced from ProfitPrice rather than this strRate.
            If rowsProfit(0)("AtMarket") = "Y" Then
                strRate = "Market"
            Else
                If Chr(oBRes.ExchType) = "U" Then
                    strRate = "Rs. " & Format(CDbl(rowsProfit(0)("Rate")), "#00.0000")
                Else
                    strRate = "Rs. " & Format(CDbl(oBRes.Price / 100), "#00.00")
                End If
            End If
            If rowsProfit(0)("withSL") = "Y" Then
                If Chr(oBRes.ExchType) = "U" Then
                    strSL = " with SL Rs." & Format(CDbl(rowsProfit(0)("SLTriggerRate")), "#00.0000")
                Else
                    strSL = " with SL Rs." & Format(CDbl(oBRes.TriggerPrice / 100), "#00.00")
                End If
            End If

            ' Only the texts set in this last block reach the screen. The cover text is the one
            ' built from the SL row. Side, security, quantity, rate and SL of the other texts come
            ' from the profit row.
            lsPlaceMessage = oBRes.ClientCode & " your " & "<<PMC>> Bracket " & IIf(iLsSide = 1, "SELL", "BUY") & " order request to " & IIf(iLsSide = 1, "SELL", "BUY") & " " & strSecurity & " " & strQty & " at "
            ' Restores the cover text built from the SL row, discarding the version built in the
            ' block above.
            lsPlaceMessageSL = lsSLCoverText
            lsPlaceMessageProfit = oBRes.ClientCode & " your " & "<<PMC>> Bracket " & strSide & " order request to " & strSide & " " & strSecurity & " " & strQty & " at "
            lsPlaceMessage = lsPlaceMessage & "Market"

            ' There is no "Rs." prefix and only one minimum integer digit here. ProfitPrice 25050
            ' gives "250.50", and 500 gives "5.00".
            lsPlaceMessageProfit = lsPlaceMessageProfit & Format(CDbl(oBRes.ProfitPrice / 100), "#0.00")


            ' This is the same status wording as the earlier blocks, now also applied to the
            ' profit text with BrokerOrderIDProfit.
            If eMessageCode = Custom.MessageCodes.OrderPlaceRMS Then
                lsPlaceMessage = Replace(lsPlaceMessage, "<<PMC>>", "place")
                lsPlaceMessageSL = Replace(lsPlaceMessageSL, "<<PMC>>", "place")
                lsPlaceMessageProfit = Replace(lsPlaceMessageProfit, "<<PMC>>", "place")
                If oBRes.Status = 0 Then
                    Dim lsOrdStatusPrepforExch As String = OrdStatusPrepforExch
                    lsPlaceMessage = lsPlaceMessage & " is accepted and " & OrdStatusPrepforExch & ". evrera OrderID is " & oBRes.BrokerOrderIDNormal
                    lsPlaceMessageSL = lsPlaceMessageSL & " is accepted and " & OrdStatusPrepforExch & ". evrera OrderID is " & oBRes.BrokerOrderIDSL
                    lsPlaceMessageProfit = lsPlaceMessageProfit & " is accepted and " & OrdStatusPrepforExch & ". evrera OrderID is " & oBRes.BrokerOrderIDProfit
                ElseIf oBRes.Status = 1 Then
                    Dim lsOrdStatusAHPlaced As String = OrdStatusAHPlaced
                    lsPlaceMessage = lsPlaceMessage & " is accepted as after hours placed " & oBRes.Msg & " evrera OrderID is " & oBRes.BrokerOrderIDNormal
                    lsPlaceMessageSL = lsPlaceMessageSL & " is accepted as after hours placed " & oBRes.Msg & " evrera OrderID is " & oBRes.BrokerOrderIDSL
                    lsPlaceMessageProfit = lsPlaceMessageProfit & " is accepted as after hours placed " & oBRes.Msg & " evrera OrderID is " & oBRes.BrokerOrderIDProfit
                Else
                    lsPlaceMessage = lsPlaceMessage & " " & oBRes.Msg & " evrera OrderID is " & oBRes.BrokerOrderIDNormal
                    lsPlaceMessageSL = lsPlaceMessageSL & " " & oBRes.Msg & " evrera OrderID is " & oBRes.BrokerOrderIDSL
                    lsPlaceMessageProfit = lsPlaceMessageProfit & " " & oBRes.Msg & " evrera OrderID is " & oBRes.BrokerOrderIDProfit
                End If
            End If


            If fReports IsNot Nothing Then
                ' Refreshes the grid for the profit leg, passing the profit leg's local order ID.
                fReports.AddRecordInOrderGrid(rowsProfit(0), True, 0, 0, oBRes.LocalOrderIDProfit)
            End If


            ' All three texts are checked against the queue before any source marker is appended,
            ' so the same confirmation arriving by different sources is treated as a duplicate.
            If lbDisplayOtherConfirmation = True Then
                If g_arrConQueue.IndexOf(Trim(lsPlaceMessage)) < 0 Then
                    If g_arrConQueue.IndexOf(Trim(lsPlaceMessageSL)) < 0 Then
                        If g_arrConQueue.IndexOf(Trim(lsPlaceMessageProfit)) < 0 Then
                            If bFromMessageGenerater = False Then
                                ' The unlocked checks above can race with another thread, so the
                                ' check is repeated under the lock before adding.
                                SyncLock g_arrConQueue
                                    If g_arrConQueue.IndexOf(Trim(lsPlaceMessage)) >= 0 OrElse g_arrConQueue.IndexOf(Trim(lsPlaceMessageSL)) >= 0 OrElse g_arrConQueue.IndexOf(Trim(lsPlaceMessageProfit)) >= 0 Then Exit Sub
                                    ' Only the main text is recorded, so the SL and profit texts
                                    ' are caught as duplicates only if they match an earlier main
                                    ' text.
                                    g_arrConQueue.Add(Trim(lsPlaceMessage))
                                    ' The oldest entry is dropped once the count reaches 50. With
                                    ' 49 entries, adding one gives 50 and removing index 0 returns
                                    ' it to 49.
                                    If g_arrConQueue.Count >= 50 Then g_arrConQueue.RemoveAt(0)   ' Trim the Confirmation message queue if more than 50
                                End SyncLock
                            End If
                            ' The trailing dots mark the source: Broadcast " .", InterActive "..",
                            ' UDP "...", Web "....". Any other source adds nothing.
                            If p_MessageSource = ByteResSource.Broadcast Then
                                lsPlaceMessage = lsPlaceMessage & " ."
                                lsPlaceMessageSL = lsPlaceMessageSL & " ."
                                lsPlaceMessageProfit = lsPlaceMessageProfit & " ."
                            ElseIf p_MessageSource = ByteResSource.InterActive Then
                                lsPlaceMessage = lsPlaceMessage & ".."
                                lsPlaceMessageSL = lsPlaceMessageSL & ".."
                                lsPlaceMessageProfit = lsPlaceMessageProfit & ".."
                            ElseIf p_MessageSource = ByteResSource.UDP Then
                                lsPlaceMessage = lsPlaceMessage & "..."
                                lsPlaceMessageSL = lsPlaceMessageSL & "..."
                                lsPlaceMessageProfit = lsPlaceMessageProfit & "..."
                            ElseIf p_MessageSource = ByteResSource.Web Then
                                lsPlaceMessage = lsPlaceMessage & "...."
                                lsPlaceMessageSL = lsPlaceMessageSL & "...."
                                lsPlaceMessageProfit = lsPlaceMessageProfit & "...."
                            End If
                            ' The three texts are posted in the order main, SL, profit, first to
                            ' the confirmation panel and then to the client's message board.
                            frmMDI.ConfirmationsMess(lsPlaceMessage, False)
                            frmMDI.ConfirmationsMess(lsPlaceMessageSL, False)
                            frmMDI.ConfirmationsMess(lsPlaceMessageProfit, False)
                            frmMDI.Write2MsgBoard(lsPlaceMessage, oBRes.ClientCode)
                            frmMDI.Write2MsgBoard(lsPlaceMessageSL, oBRes.ClientCode)
                            frmMDI.Write2MsgBoard(lsPlaceMessageProfit, oBRes.ClientCode)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any exception ends the method after logging, without rethrowing. Grid rows already
            ' added stay in place, and no confirmation is shown.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

End Class
