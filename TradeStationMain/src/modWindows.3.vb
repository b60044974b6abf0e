' Sends batched scrip detail requests, checks whether an order's status allows modify or cancel,
' validates and routes bulk-uploaded orders, clears and re-requests order and trade books, and
' applies a standard DataGridView layout. The book methods share four global DataSets (order
' history, spread order history, spread order details, equity trades); rows are removed or tables
' cleared inside SyncLock on each DataSet. In those methods, local rows are cleared and the report
' tab refreshed before the server requests go out. WebSerMethod response flags are reset just
' before each matching request. BulkUploadOrder advances the shared GlobalParam.MxLocalOrderID and
' overwrites g_ClientCode.
Imports TcpWraper
Imports TradeStationMain.Custom
Imports C1.Win.C1FlexGrid
Imports System.Threading
Imports System.Net.Mail
Imports System.Math
Partial Module modWindows

    ''' <summary>
    ''' Each arrScripList entry is a "token|exch|exchtype" string. Qualifying entries are packed
    ''' into a fixed 100-slot request and sent in batches. A full batch goes out only when a 101st
    ''' qualifying entry arrives, with DownloadComplete = 0. The remainder is sent last with
    ''' DownloadComplete = 1. Example: 250 qualifying entries give batches of 100, 100 and 50
    ''' flagged 0, 0, 1. Exactly 100 entries give one batch flagged 1.
    ''' </summary>
    Public Sub SendScripDetail(ByVal arrScripList As ArrayList)
        Try
            Dim BytToSend() As Byte
            Dim ScripDetailRequest As Custom.ScripDetailRequest
            ' Upper bound 99 gives 100 slots, which is why the batch limit below is j < 100.
            ScripDetailRequest.ScripMktDetails = New Custom.IndividualScripDetailsReq(99) {}
            Dim i As Short = 0, j As Short = 0
            ScripDetailRequest.MsgHeader.MsgCd = Custom.MessageCodes.ScripDetailRequest
            ' MsgLen is the marshalled size of the whole structure with all 100 slots, so it is
            ' the same for every batch whatever NoOfScrips holds.
            ScripDetailRequest.MsgHeader.MsgLen = Runtime.InteropServices.Marshal.SizeOf(ScripDetailRequest)

            For i = 0 To arrScripList.Count - 1
                ' Split index 0 is the token, 1 the exchange and 2 the exchange type. An entry is
                ' used only when FetchRateFromHashTable returns False and RightsForBCast returns
                ' True.
                If Not FetchRateFromHashTable(arrScripList(i).ToString().Split("|")(1), arrScripList(i).ToString().Split("|")(2), arrScripList(i).ToString().Split("|")(0)) _
                        AndAlso RightsForBCast(arrScripList(i).ToString().Split("|")(1), arrScripList(i).ToString().Split("|")(2)) Then
                    If j < 100 Then
                        ScripDetailRequest.ScripMktDetails(j).Token = arrScripList(i).ToString.Split("|")(0)
                        ' Asc stores the character code of the first character of the exchange and
                        ' exchange-type fields.
                        ScripDetailRequest.ScripMktDetails(j).Exch = Asc(arrScripList(i).ToString().Split("|")(1))
                        ScripDetailRequest.ScripMktDetails(j).ExchType = Asc(arrScripList(i).ToString().Split("|")(2))
                        j = j + 1
                    Else
                        ' Pauses 300 ms before each send to space out consecutive batches.
                        System.Threading.Thread.Sleep(300)
                        ScripDetailRequest.NoOfScrips = j
                        ScripDetailRequest.DownloadComplete = 0
                        ' The slot array is reused across batches without being cleared, so
                        ' NoOfScrips is the only marker of how many leading slots belong to this
                        ' batch.
                        BytToSend = Functions.MyFunc.BuildByteArr(BytToSend, ScripDetailRequest)
                        ' Each batch is passed to AddRequestedScripCode before it is sent.
                        AddRequestedScripCode(ScripDetailRequest)
                        ' VSAT connections send the bytes through WebSerMethod's UDP broadcast;
                        ' all other connection types go over the TCP wrapper.
                        If GlobalParam.stLogin.ConnectionType = ClientConnectionTypes.VSAT Then
                            Call WebSerMethod.UDP_BroadCast_Scrip(BytToSend, 1)
                        Else
                            TCPWraper.SendDataToServer(BytToSend, "SendScripDetail")
                        End If
                        j = 0
                        ' The entry that found the batch full becomes slot 0 of the next batch, so
                        ' no qualifying entry is dropped.
                        ScripDetailRequest.ScripMktDetails(j).Token = arrScripList(i).ToString.Split("|")(0)
                        ScripDetailRequest.ScripMktDetails(j).Exch = Asc(arrScripList(i).ToString().Split("|")(1))
                        ScripDetailRequest.ScripMktDetails(j).ExchType = Asc(arrScripList(i).ToString().Split("|")(2))
                        j = j + 1
                    End If
                End If
            Next
            ' Flushes the last partial or full batch with DownloadComplete = 1. If no entry
            ' qualified, nothing is sent.
            If j > 0 Then
                System.Threading.Thread.Sleep(300)
                ScripDetailRequest.NoOfScrips = j
                ScripDetailRequest.DownloadComplete = 1
                BytToSend = Functions.MyFunc.BuildByteArr(BytToSend, ScripDetailRequest)
                AddRequestedScripCode(ScripDetailRequest)
                If GlobalParam.stLogin.ConnectionType = ClientConnectionTypes.VSAT Then
                    Call WebSerMethod.UDP_BroadCast_Scrip(BytToSend, 1)
                Else
                    TCPWraper.SendDataToServer(BytToSend, "SendScripDetail count > 0 ")
                End If
                j = 0
            End If
        Catch ex As Exception
            ' Batches already sent before an exception stay sent; the rest are lost and only the
            ' error is logged.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the current status is one of seven accepted values: five status constants
    ''' plus the literals "Modified" and "Placed". Otherwise it shows a critical message box and
    ''' returns False. Status only chooses the wording of the message. The message names two
    ''' statuses even though seven are accepted.
    ''' </summary>
    Public Function CheckValidModifyOrCancelOrder(ByVal Status As OrderChangeStatus, ByVal CurrentOrderStatus As String, ByVal sScripCategory As String) As Boolean
        Dim ToChangeOrderStatus As String = ""
        Try

            If CurrentOrderStatus = OrdStatusConfByExch Or CurrentOrderStatus = OrdStatusPartlyExec Or CurrentOrderStatus = "Modified" Or CurrentOrderStatus = "Placed" _
                Or CurrentOrderStatus = OrdStatusSLTriggred Or CurrentOrderStatus = OrdStatusAHPlaced Or CurrentOrderStatus = OrdStatusAHModified Then

                Return True
            Else
                ToChangeOrderStatus = "modified"
                ' Example: a Cancel request on a rejected order shows "...order can be Cancelled";
                ' any other Status shows "...order can be modified".
                If Status = OrderChangeStatus.Cancel Then ToChangeOrderStatus = "Cancelled"
                MsgBox("Only " & OrdStatusConfByExch & " or " & OrdStatusPartlyExec & " order can be " & ToChangeOrderStatus, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Trade Station")
                Return False
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns "" on success. On failure it returns the validation messages joined with " |"
    ''' markers, or the exception text. Field errors accumulate so one call reports every problem.
    ''' Only a missing scrip returns at once, because the later checks need the scrip master record.
    ''' </summary>
    Public Function BulkUploadOrder(ByVal sClientCode As String, ByVal sBuySell As String, ByVal lScripCode As Long, ByVal iQty As Integer, ByVal sExch As String, _
                                  ByVal sExchType As String, ByVal dPrice As Double, ByVal lDisQty As Integer, ByVal dSLPrice As Double, ByVal bIOC As Boolean, ByVal sALIASCode As String)

        Dim sScripName As String = "", sSeries As String = "", sCptype As String = "", lExpiry As Long
        Dim sInstType As String = "", lStrikerate As Long, sScripKey As String = "", sRequestCode As String = "", sErrString As String = ""
        Try
            'if order via dealer or client then only his code allowed otherwise blank code can also be allowed in 16134
            If GlobalParam.UserRole = UserRole.Client And g_ClientCode <> sClientCode Then sErrString = sErrString & " Invalid Client code. Client code in file did not match |"

            ' When iClientType is 6, an order for the code held in g_PropriteryIDEQ is rejected.
            If GlobalParam.iClientType = 6 And sClientCode = g_PropriteryIDEQ Then sErrString = sErrString & " Cannot place for proprietary Client. |"

            ' A dealer may only upload for codes present in CTCLClientList, compared after
            ' trimming and upper-casing.
            If GlobalParam.UserRole = UserRole.Dealer AndAlso CTCLClientList.IndexOf(Trim(sClientCode.ToUpper)) < 0 Then sErrString = sErrString & " Invalid Client code. |"

            ' The side is normalised in place, so every later comparison sees only "B" or "S".
            sBuySell = Trim(sBuySell.ToUpper)
            If (Trim(sBuySell.ToUpper) <> "B" And Trim(sBuySell.ToUpper) <> "S") Then sErrString = sErrString & " Invalid Buy/Sell Parameter. |"
            If iQty <= 0 Then sErrString = sErrString & " Invalid Quantity. |"

            If dPrice < 0 Then sErrString = sErrString & " Invalid Rate. |"

            ' The ten-percent floor is computed as a Double and rounded to Integer on assignment.
            ' Example: iQty 1000 gives 100, so a disclosed quantity of 50 fails and 100 to 1000
            ' pass. Zero disclosed quantity skips the check. Any negative value fails, because the
            ' floor is then greater than it.
            Dim iTenPercent As Integer = iQty / 100 * 10
            If (lDisQty > 0 Or lDisQty < 0) AndAlso (lDisQty > iQty Or iTenPercent > lDisQty) Then sErrString = sErrString & " Invalid Dis Quantity. |"

            ' For a buy the trigger must not exceed the limit price; for a sell it must not be
            ' below it. Example: buy at 100 with trigger 101 fails, and with trigger 99 it passes.
            ' A zero trigger means no stop loss and is not checked.
            If dSLPrice > 0 Then
                If sBuySell = "B" Then
                    If dSLPrice > dPrice Then sErrString = sErrString & " Invalid StopLoss Price for Buy. |"
                ElseIf sBuySell = "S" Then
                    If dSLPrice < dPrice Then sErrString = sErrString & " Invalid StopLoss Price for Sell. |"
                End If
            ElseIf dSLPrice < 0 Then
                sErrString = sErrString & " Invalid StopLoss Price. |"
            End If

            ' IOC cannot be combined with a stop loss or a disclosed quantity. When both are
            ' present only the stop-loss message is added.
            If dSLPrice > 0 And bIOC = True Then
                sErrString = sErrString & "IOC not allowed with SL. |"
            ElseIf lDisQty > 0 And bIOC = True Then
                sErrString = sErrString & "IOC not allowed with Dis Qty. |"
            End If

            ' The key is trimmed exchange, trimmed exchange type and scrip code run together, e.g.
            ' "N", "C", 22 gives "NC22".
            sScripKey = sExch.Trim & sExchType.Trim & lScripCode
            If g_ScripInHash.ContainsKey(sScripKey) = False Then
                sErrString = sErrString & " Scrip not found. |"
                Return sErrString
            Else
                ' The record is kept in objScripsInHash, which the rest of the method reads for
                ' tick size, lot, series, expiry, strike and option type.
                objScripsInHash = CType(g_ScripInHash.Item(sScripKey), ScripMasterForHashTbl)
            End If

            Dim dPriceWithPaisa As Double, dSLPriceWithPaisa As Double
            ' Only N/U prices are scaled by 100000 before the tick check, e.g. 74.2525 becomes
            ' 7425250. Other segments are checked as given, and the unscaled prices are still the
            ' ones sent.
            If sExch.Trim = "N" And sExchType.Trim = "U" Then
                dPriceWithPaisa = dPrice * 100000
                dSLPriceWithPaisa = dSLPrice * 100000
            Else
                dPriceWithPaisa = dPrice
                dSLPriceWithPaisa = dSLPrice
            End If

            If IsMultipleOfTick(dPriceWithPaisa, objScripsInHash.TickSize, sExch.Trim, sExchType.Trim) = False Then sErrString = sErrString & " Limit price not in multiple of tick size. |"
            If IsMultipleOfTick(dSLPriceWithPaisa, objScripsInHash.TickSize, sExch.Trim, sExchType.Trim) = False Then sErrString = sErrString & " Trigger price not in multiple of tick size. |"

            sScripName = objScripsInHash.Name
            ' The lot check is skipped for M/D, N/X, N/U, M/U, B/U and N/S. Every other segment
            ' needs the quantity to be a whole multiple of MktLot. Example: lot 50 with quantity
            ' 120 leaves 20 and fails.
            If Not ((objScripsInHash.Exch = "M" And objScripsInHash.Exchtype = "D") Or (objScripsInHash.Exch = "N" And objScripsInHash.Exchtype = "X") Or (objScripsInHash.Exch = "N" And objScripsInHash.Exchtype = "U") Or (objScripsInHash.Exch = "M" And objScripsInHash.Exchtype = "U") Or (objScripsInHash.Exch = "B" And objScripsInHash.Exchtype = "U") Or (objScripsInHash.Exch = "N" And objScripsInHash.Exchtype = "S")) _
                    AndAlso iQty Mod CDbl(Trim(objScripsInHash.MktLot)) <> 0 Then sErrString = sErrString & " Invalid Lot size. |"

            ' Validation ends here, before any order id is consumed or global state is changed.
            If sErrString <> "" Then Return sErrString
            sSeries = Trim(objScripsInHash.Series)
            ' The incremented id goes into the request code, the sender call and SavePlaceOrder1,
            ' tying the three together. The request code is the prefix, then the time stamp
            ' "ddHHmmssff", then the id. Example: prefix "AB", day 05 at 14:30:15.27 and id 12
            ' give "AB051430152712".
            GlobalParam.MxLocalOrderID = GlobalParam.MxLocalOrderID + 1
            sRequestCode = g_OrderRequestCode.Trim & Format(GetDate(), "ddHHmmssff") & GlobalParam.MxLocalOrderID
            ' Overwrites the global client code with this row's code, which the Client-role check
            ' at the top compares against on the next call.
            g_ClientCode = sClientCode.ToUpper
            sBuySell = IIf(sBuySell = "B", "BUY", "SELL")
            sExch = sExch.Trim
            sExchType = sExchType.Trim

            ' Routing: N/C and B/C go to the cash sender, N/U and B/U to currency, N/D and B/D to
            ' F&O, and M/D, M/U and N/X to commodity. Any other pair returns an error after
            ' MxLocalOrderID has already been advanced.
            If (sExch = "N" And sExchType = "C") Or (sExch = "B" And sExchType = "C") Then
                Dim obj As New OrderSender
                ' The expressions dPrice = 0 and (dSLPrice <> 0) are passed as Boolean flags
                ' derived from the prices rather than taken as separate inputs.
                obj.CreateAndSend_CashOrder(sClientCode, 0, sBuySell, sScripName, iQty, 0, 0, 0, 0, sExch, sSeries, lDisQty, dPrice = 0, dPrice, dSLPrice, bIOC, False, (dSLPrice <> 0), lScripCode, "N", GlobalParam.MxLocalOrderID, True, False, False, 0, "D", False, sALIASCode, False, sRequestCode, GetDate)
            ElseIf (sExch = "N" And sExchType = "U") Or (sExch = "B" And sExchType = "U") Then
                sInstType = getInstrumentType(lScripCode)
                lExpiry = objScripsInHash.Expiry
                lStrikerate = objScripsInHash.StrikeRate
                sCptype = objScripsInHash.CpType
                Dim obj As New OrderSender
                obj.CreateAndSend_CurrOrder(sClientCode, 0, sBuySell, sScripName, iQty, 0, 0, 0, 0, sExch, sExchType, sInstType, lExpiry, lStrikerate, sCptype, dPrice = 0, dPrice, dSLPrice, bIOC, (dSLPrice <> 0), lScripCode, "N", GlobalParam.MxLocalOrderID, True, False, False, 0, sALIASCode, False, sRequestCode, "D", lDisQty)
            ElseIf (sExch = "N" And sExchType = "D") Or (sExch = "B" And sExchType = "D") Then
                sInstType = getInstrumentType(lScripCode)
                lExpiry = objScripsInHash.Expiry
                lStrikerate = objScripsInHash.StrikeRate
                sCptype = objScripsInHash.CpType
                Dim obj As New OrderSender
                obj.CreateAndSend_FOOrder(sClientCode, 0, sBuySell, sScripName, iQty, 0, 0, 0, 0, sExch, sExchType, sInstType, lExpiry, lStrikerate, sCptype, dPrice = 0, dPrice, dSLPrice, bIOC, (dSLPrice <> 0), lScripCode, "N", GlobalParam.MxLocalOrderID, True, False, False, 0, sALIASCode, False, sRequestCode, "D", lDisQty)
            ElseIf (sExch = "M" And sExchType = "D") OrElse (sExch = "M" And sExchType = "U") OrElse (sExch = "N" And sExchType = "X") Then
                lExpiry = objScripsInHash.Expiry
                Dim obj As New OrderSender
                ' Only the commodity sender receives an explicit validity, IOC or Day, chosen from
                ' bIOC.
                obj.CreateAndSend_CommOrder(sClientCode, 0, sBuySell, sScripName, iQty, lDisQty, 0, 0, 0, 0, sExch, sExchType, lExpiry, dPrice = 0, dPrice, dSLPrice, bIOC, (dSLPrice <> 0), lScripCode, "N", GlobalParam.MxLocalOrderID, True, False, False, 0, 0, IIf(bIOC, OrderValidity.IOC, OrderValidity.Day), GetDate, False, sRequestCode, "D")
            Else
                Return " Invalid Exchange/Segment. |"
            End If
            ' The order is recorded locally with status "P" only after one of the four sender
            ' branches has run.
            SavePlaceOrder1(GlobalParam.MxLocalOrderID, dPrice = 0, (dSLPrice <> 0), lScripCode, "P", sScripName, sBuySell, iQty, dPrice, dSLPrice, sExchType, lDisQty, sExch, False, "D", sRequestCode, CType(IIf(bIOC, OrderValidity.IOC, OrderValidity.Day), OrderValidity), GetDate, "", 0, 0, 0, 0)
            Return ""
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Removes the client's orders, spread orders with their detail rows, and equity trades from
    ''' the local books. It then refreshes the report tab and requests orders, spread orders and
    ''' trades again. An empty client code exits before anything is cleared or sent. bIsBulkRequest
    ''' only suppresses the status messages.
    ''' </summary>
    Public Sub RequestForOrderAndTrade(ByVal sClientCode As String, Optional ByVal bIsBulkRequest As Boolean = False)
        Try
            Try
                If sClientCode = "" Then Exit Sub
                Dim i As Integer, sCriteria As String, dr() As DataRow
                ' Single quotes are doubled for DataTable filter syntax, e.g. O'Neil becomes
                ' ClientCode='O''Neil'.
                sCriteria = "ClientCode='" & Replace(sClientCode, "'", "''") & "'"
                '-----Clear equity order and trade grid.
                Dim drRow() As DataRow = GetDataRow(g_DSOrderHistory, sCriteria, "")
                ' Matching rows are selected first and then removed one by one while the DataSet
                ' is locked.
                SyncLock g_DSOrderHistory
                    For i = 0 To drRow.GetUpperBound(0)
                        g_DSOrderHistory.Tables(0).Rows.Remove(drRow(i))
                    Next
                End SyncLock
                'Remove Spread Orders
                dr = GetDataRow(g_DSSpreadOrderHistory, sCriteria, "")
                Dim sOrderIDCriteria As String = ""
                ' Builds an IN filter from the spread orders' BrokerOrderID values, e.g. ids 11
                ' and 12 give BrokerOrderId in ('11','12'). The trailing comma is cut off
                ' afterwards. With no spread orders the filter stays empty and the detail step is
                ' skipped.
                If dr.GetUpperBound(0) >= 0 Then sOrderIDCriteria = sOrderIDCriteria + "BrokerOrderId in ("
                For i = 0 To dr.GetUpperBound(0)
                    sOrderIDCriteria &= "'" & dr(i)("BrokerOrderID") & "',"
                Next
                If dr.GetUpperBound(0) >= 0 Then sOrderIDCriteria = sOrderIDCriteria.Substring(0, sOrderIDCriteria.Length - 1) + ")"
                If sOrderIDCriteria <> "" Then
                    Dim drDetailstoDelete() As DataRow = GetDataRow(g_DSSpreadOrderDetails, sOrderIDCriteria, "")
                    SyncLock g_DSSpreadOrderDetails
                        For i = 0 To drDetailstoDelete.GetUpperBound(0)
                            g_DSSpreadOrderDetails.Tables(0).Rows.Remove(drDetailstoDelete(i))
                        Next
                    End SyncLock
                End If
                SyncLock g_DSSpreadOrderHistory
                    For i = 0 To dr.GetUpperBound(0)
                        g_DSSpreadOrderHistory.Tables(0).Rows.Remove(dr(i))
                    Next
                End SyncLock

                drRow = New DataRow() {}
                drRow = GetDataRow(g_DSTradesEquity, sCriteria, "")
                SyncLock g_DSTradesEquity
                    For i = 0 To drRow.GetUpperBound(0)
                        g_DSTradesEquity.Tables(0).Rows.Remove(drRow(i))
                    Next
                End SyncLock
            Catch ex As Exception
                ' A failure while clearing is only logged; the refresh and the server requests
                ' below still run.
                ErrorLog(ex.StackTrace, ex.ToString)
            End Try

            ' Refreshing after the removals makes the grids reflect the cleared books before fresh
            ' data arrives.
            If Not fReports Is Nothing Then
                fReports.RefreshSelTab(-1)
            End If

            '-----if equity allowed, will send equity request. 

            CloseWaitSignForOdinBooks(True, True)
            ' Requests go out when equity or MCX is allowed, or for any non-client role. Each
            ' request resets its response flag first, and short sleeps of 200, 200 and 100 ms
            ' separate the three sends.
            If GlobalParam.AllowedEquity Or GlobalParam.AllowedMCX Or GlobalParam.UserRole <> UserRole.Client Then
                WebSerMethod.g_EQReportResponce = False
                WebSerMethod.SendOrderRequest(sClientCode, 0, 0)
                ' DoEvents lets the UI process pending messages between sends on this thread.
                Application.DoEvents()
                If bIsBulkRequest = False Then frmMDI.WriteSys("Order request sent for equity", False, False)

                System.Threading.Thread.Sleep(200)
                WebSerMethod.g_EQReportResponce = False
                WebSerMethod.SendSpreadOrderBookRequest(sClientCode, 0, 0)
                If bIsBulkRequest = False Then frmMDI.WriteSys("Order request sent for spread equity", False, False)

                System.Threading.Thread.Sleep(200)
                WebSerMethod.g_EQTradeResponce = False
                WebSerMethod.SendTradeRequest(sClientCode, 0, 0)
                If bIsBulkRequest = False Then frmMDI.WriteSys("Trade request sent for equity", False, False)
                System.Threading.Thread.Sleep(100)
                CloseWaitSignForOdinBooks(False, True)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Performs the same clearing as RequestForOrderAndTrade, removing spread data first. Unlike
    ''' that method, it does not exit on an empty code and does not call CloseWaitSignForOdinBooks.
    ''' It also skips the MCX permission and the pauses between requests, and always writes status
    ''' messages.
    ''' </summary>
    Public Sub RequestForSpreadOrderBook(ByVal sClientCode As String)
        Try
            Try
                '-----Clear equity order and trade grid.

                Dim i As Integer, drRow() As DataRow
                ' Quotes are doubled for the DataTable filter, as in RequestForOrderAndTrade.
                Dim sCriteria As String = "Clientcode='" & Replace(sClientCode, "'", "''") & "'"
                'Remove Spread Orders
                Dim dr() As DataRow = GetDataRow(g_DSSpreadOrderHistory, sCriteria, "")
                Dim sOrderIDCriteria As String = ""
                If dr.GetUpperBound(0) >= 0 Then sOrderIDCriteria = sOrderIDCriteria + "BrokerOrderId in ("
                For i = 0 To dr.GetUpperBound(0)
                    sOrderIDCriteria &= "'" & dr(i)("BrokerOrderID") & "',"
                Next
                If dr.GetUpperBound(0) >= 0 Then sOrderIDCriteria = sOrderIDCriteria.Substring(0, sOrderIDCriteria.Length - 1) + ")"
                If sOrderIDCriteria <> "" Then
                    Dim drDetailstoDelete() As DataRow = GetDataRow(g_DSSpreadOrderDetails, sOrderIDCriteria, "")
                    SyncLock g_DSSpreadOrderDetails
                        For i = 0 To drDetailstoDelete.GetUpperBound(0)
                            g_DSSpreadOrderDetails.Tables(0).Rows.Remove(drDetailstoDelete(i))
                        Next
                    End SyncLock
                End If
                SyncLock g_DSSpreadOrderHistory
                    For i = 0 To dr.GetUpperBound(0)
                        g_DSSpreadOrderHistory.Tables(0).Rows.Remove(dr(i))
                    Next
                End SyncLock

                drRow = GetDataRow(g_DSOrderHistory, sCriteria, "")
                SyncLock g_DSOrderHistory
                    For i = 0 To drRow.GetUpperBound(0)
                        g_DSOrderHistory.Tables(0).Rows.Remove(drRow(i))
                    Next
                End SyncLock

                drRow = New DataRow() {}
                drRow = GetDataRow(g_DSTradesEquity, sCriteria, "")
                SyncLock g_DSTradesEquity
                    For i = 0 To drRow.GetUpperBound(0)
                        g_DSTradesEquity.Tables(0).Rows.Remove(drRow(i))
                    Next
                End SyncLock
            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
            End Try

            ' Book clearing and the refresh here run even for an empty client code. Exceptions in
            ' the outer block are logged.
            If Not fReports Is Nothing Then
                fReports.RefreshSelTab(-1)
            End If

            '-----if equity allowed, will send equity request.
            If GlobalParam.AllowedEquity Or GlobalParam.UserRole <> UserRole.Client Then
                ' The three requests are sent back to back, each after resetting its response
                ' flag.
                WebSerMethod.g_EQReportResponce = False
                WebSerMethod.SendOrderRequest(sClientCode, 0, 0)
                frmMDI.WriteSys("Order request sent for equity", False, False)

                WebSerMethod.g_EQReportResponce = False
                WebSerMethod.SendSpreadOrderBookRequest(sClientCode, 0, 0)
                frmMDI.WriteSys("Spread Order request sent", False, False)

                WebSerMethod.g_EQTradeResponce = False
                WebSerMethod.SendTradeRequest(sClientCode, 0, 0)
                frmMDI.WriteSys("Trade request sent for equity", False, False)

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Runs only after the user confirms. It empties whole tables rather than one client's rows and
    ''' requests data for every client under g_OrderRequestCode. Equity and commodity orders come
    ''' first, then spread orders, then equity and commodity trades, with 250 ms pauses after each
    ''' trade request. Answering No leaves every book untouched.
    ''' </summary>
    Public Sub RequestOrderForAllClient()
        Try

            If MsgBox("Are you sure, you want to download the detail of your all client." & vbCrLf & "This will take some time", MsgBoxStyle.Information Or MsgBoxStyle.YesNo, "Trade Station") = MsgBoxResult.Yes Then
                frmMDI.WriteSys("Sending request for all clients. Please wait...", False, False)
                ' Order history is cleared before the all-client order requests, so the returned
                ' rows fill an empty table.
                SyncLock g_DSOrderHistory
                    g_DSOrderHistory.Tables(0).Clear()
                End SyncLock
                CloseWaitSignForOdinBooks(True, True)
                WebSerMethod.g_EQReportResponce = False

                WebSerMethod.GetAllClientOrderRequest(g_OrderRequestCode)
                CloseWaitSignForOdinBooks(True, True)
                ' The commodity request resets its own flag, g_CommReportRequest, instead of the
                ' equity report flag.
                WebSerMethod.g_CommReportRequest = False

                WebSerMethod.GetAllClientOrderRequestComm(g_OrderRequestCode)

                ' Spread details and headers are both emptied before the manager-level spread book
                ' request.
                SyncLock g_DSSpreadOrderDetails
                    g_DSSpreadOrderDetails.Tables(0).Clear()
                End SyncLock
                SyncLock g_DSSpreadOrderHistory
                    g_DSSpreadOrderHistory.Tables(0).Clear()
                End SyncLock
                CloseWaitSignForOdinBooks(True, True)
                WebSerMethod.g_EQReportResponce = False
                WebSerMethod.SendSpreadOrderBookRequestForManager(g_OrderRequestCode)
                ' Trades are cleared just before the equity and commodity trade requests.
                SyncLock g_DSTradesEquity
                    g_DSTradesEquity.Tables(0).Clear()
                End SyncLock
                CloseWaitSignForOdinBooks(False, True)
                WebSerMethod.GetAllClinetTradeRequest(g_OrderRequestCode)
                Thread.Sleep(250)
                CloseWaitSignForOdinBooks(False, True)
                WebSerMethod.GetAllClinetTradeRequestComm(g_OrderRequestCode)
                Thread.Sleep(250)
                frmMDI.WriteSys("Order & trade detail request for all clients is successfully sent", False, False)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Resets the grid to one row and no columns, so callers must add their columns afterwards.
    ''' Users cannot edit, add, delete or resize rows; edits happen only in code. The grid is placed
    ''' at left 1, top 27 with 18-pixel rows and is anchored on all four sides, so it resizes with
    ''' its parent.
    ''' </summary>
    Public Sub GridSetting(ByRef Grid As DataGridView)
        Try
            Grid.RowCount = 1
            Grid.ColumnCount = 0
            Grid.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.False
            Grid.DefaultCellStyle.WrapMode = DataGridViewTriState.False
            Grid.ColumnHeadersDefaultCellStyle.BackColor = Color.DarkRed
            Grid.ColumnHeadersDefaultCellStyle.ForeColor = Color.White
            Grid.EditMode = DataGridViewEditMode.EditProgrammatically
            Grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            Grid.AllowUserToAddRows = False
            Grid.AllowUserToDeleteRows = False
            Grid.AllowUserToResizeRows = False
            Grid.RowHeadersVisible = False
            Grid.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
            Grid.RowTemplate.Height = 18
            Grid.Left = 1
            Grid.Top = 27
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Module
