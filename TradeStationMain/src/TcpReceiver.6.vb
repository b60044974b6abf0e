' Books an incoming fill into the shared trade book g_DSTradesEquity, then folds it into the
' matching order in g_DSOrderHistory, and finally raises a one-line trade confirmation to the main
' window and the reports form. Each call first looks for the same exchange order ID and trade ID
' in the trade book under a lock. Only a fill not seen before is added as a row and allowed to
' change the order's traded and pending quantities. The confirmation text passes IsNewConfirmation
' before a source marker is appended, and only then does the code beep, display and report. The
' two public methods follow the same steps and differ in the delivery label written for an
' unrecognised order type.
Imports C1.Win.C1FlexGrid
Imports System.Linq
Imports Functions

Partial Public Class TcpReceiver

    ''' <summary>
    ''' Receives the fill as raw integers: prices and quantities are scaled here, and OrderFor is
    ''' only a first guess that the order-history row later overrides. Any exception goes to
    ''' ErrorLog and is swallowed, so callers never see a failure.
    ''' </summary>
    Public Sub UpdateTradeData(ByVal sClientCode As String, ByVal sExch As String, ByVal sExchType As String, ByVal lScripCode As Int32,
                           ByVal sScripName As String, ByVal cBuySell As Byte, ByVal lFillQty As Integer, ByVal lFillPrice As Integer,
                           ByVal lOrgQty As Integer, ByVal lRemainingVol As Integer,
                           ByVal lExchangeOrderID As Int64, ByVal lExchangeTradeID As Int32, ByVal lExchangeTradeTime As Int32,
                           ByVal p_MessageSource As ByteResSource, ByVal OrderFor As Char)
        '================================================================================================================================
        'Purpose:   Updates the trade in g_DSTradesEquity & g_DSOrderHistory, there by the display is automatically affected
        '           as both are binded to datagrid.
        '================================================================================================================================
        Dim drnew As System.Data.DataRow
        Dim strconfTrade As String
        Dim lTotaltradedqty As Long = 0

        Dim drFind() As DataRow, FindStr As String = ""
        Dim drFindNew() As DataRow '   find in trade table
        ' Stays 0 when no order-history row matches, and that 0 is the pending quantity handed to
        ' the reports form.
        Dim lPendingQty As Long = 0
        Dim strActivity = ""
        ' Decides whether the confirmation is shown; 0 converts to False, and only a matching
        ' order row or the display setting turns it on.
        Dim LComstat As Boolean = 0

        Dim strTradePlace As String = ""
        Dim LotSize As Long = 1

        Dim isFind As Boolean = False

        Try
            FindStr = "ExchangeOrderID='" & lExchangeOrderID & "' AND ExchangeTradeID='" & lExchangeTradeID & "'"
            ' The check and the add are under the trade book's lock, so a fill arriving by two
            ' links at once is added once.
            SyncLock g_DSTradesEquity
            drFindNew = GetDataRow(g_DSTradesEquity, FindStr, "")   'find if the trade already exists or not 

            ' A cBuySell of 1 means buy; every other byte value is treated as sell, both here and
            ' in the BuySell column.
            strActivity = IIf(cBuySell = 1, "BUY", "SELL")
            ' Combinations not listed, such as "M" with "U", leave the label empty, so the
            ' confirmation then carries no exchange name.
            If sExch = "B" Then
                strTradePlace = "BSE"
            ElseIf sExch = "N" And (sExchType = "C" Or sExchType = "D" Or sExchType = "U") Then
                strTradePlace = "NSE"
            ElseIf sExch = "M" And sExchType = "D" Then
                strTradePlace = "MCX"
            ElseIf sExch = "N" And sExchType = "X" Then
                strTradePlace = "NCDEX"
            End If

            ' GetUpperBound(0) of an empty array is -1, so a match means the fill was already
            ' booked; the first match is kept and the trade book is not written again.
            If drFindNew.GetUpperBound(0) >= 0 Then
                isFind = True : drnew = drFindNew(0)
            End If

            If Not isFind Then
                drnew = g_DSTradesEquity.Tables(0).NewRow 'insert new record in datatable of trade

                drnew("ClientCode") = sClientCode
                drnew("Exch") = sExch
                drnew("ExchType") = sExchType
                drnew("ScripCode") = lScripCode
                drnew("ScripName") = sScripName.Trim()
                drnew("BuySell") = IIf(cBuySell = 1, "B", "S")

                ' Rate is the raw price divided by a scale picked by exchange and type: "N"/"U"
                ' uses 10000000, "B" or "M" with "U" uses 10000, and all others use 100, so 152550
                ' becomes 1525.5.
                If sExch = "N" And sExchType = "U" Then
                    drnew("Rate") = lFillPrice / 10000000
                ElseIf sExch = "B" And sExchType = "U" Then
                    drnew("Rate") = lFillPrice / 10000
                ElseIf sExch = "M" And sExchType = "U" Then
                    drnew("Rate") = lFillPrice / 10000
                Else
                    drnew("Rate") = lFillPrice / 100
                End If

                ' For "M" with "U" or "D", quantities become lots, and the converted values are
                ' also used in the order arithmetic and the message below. CInt rounds half to
                ' even, so 250 with a lot size of 100 gives 2.5, stored as 2.
                If sExch = "M" And (sExchType = "U" Or sExchType = "D") Then
                    LotSize = GetLotSize(lScripCode, sExch, sExchType)

                    lFillQty = CInt(lFillQty / LotSize)
                    lOrgQty = CInt(lOrgQty / LotSize)
                    lRemainingVol = CInt(lRemainingVol / LotSize)
                End If

                drnew("Qty") = lFillQty
                drnew("OrgQty") = lOrgQty
                drnew("PendingQty") = lRemainingVol 'pending
                drnew("ExchangeOrderID") = lExchangeOrderID
                drnew("ExchangeTradeID") = lExchangeTradeID
                drnew("ExchangeTradeTime") = lExchangeTradeTime
                drnew("TradeType") = "ON"

                If OrderFor.ToString().ToUpper() = "D" Then
                    drnew("delvIntra") = "Delivery"
                ElseIf OrderFor.ToString().ToUpper() = "I" Then
                    drnew("delvIntra") = "Intraday"
                ElseIf OrderFor.ToString().ToUpper() = "S" Then
                    drnew("delvIntra") = "S"

                Else
                    drnew("delvIntra") = "Paylater"

                End If

                ' Matches the scrip master on the same exchange, type and code to build UniqueKey;
                ' with no match the column is left unset.
                FindStr = "Exch='" & sExch & "' AND ExchType='" & sExchType & "' AND Scripcode='" & lScripCode & "'"
                drFind = g_DSScripMaster.Tables(0).Select(FindStr)
                If drFind.GetUpperBound(0) >= 0 Then   'populate unique key value
                    ' The key joins the expiry, converted by MyFunc.SecondsFrom1980ToDt and
                    ' formatted as yyyyMMdd, with CPType, StrikeRate and ISIN, with no separator
                    ' between them.
                    drnew("UniqueKey") = MyFunc.SecondsFrom1980ToDt(drFind(0)("Expiry")).ToString("yyyyMMdd") & drFind(0)("CPType") & drFind(0)("StrikeRate") & drFind(0)("ISIN")
                End If
                g_DSTradesEquity.Tables(0).Rows.Add(drnew) 'write it into grid by adding in data table
                ' Accepting changes right after the add marks the new row Unchanged, so the trade
                ' table keeps no pending edits for it.
                g_DSTradesEquity.Tables(0).AcceptChanges()
            End If
            End SyncLock

            ' Runs after the lock is released, so queued UI messages are processed without other
            ' threads waiting on the trade book.
            Application.DoEvents()

            FindStr = "ExchOrderID='" & lExchangeOrderID & "'"
            ' The order is matched on exchange order ID alone, and only the first matching row is
            ' updated.
            drFind = GetDataRow(g_DSOrderHistory, FindStr, "") ' for Order History Display

            ' Runs only for a newly booked fill, so a fill repeated over another channel does not
            ' add its quantity to the order a second time.
            If drFind.GetUpperBound(0) >= 0 And Not isFind Then 'new logic 15-09-08 To Execute only new trade confirmation entry came 4Exch_
                drFind(0).BeginEdit()
                LComstat = True

                ' If the order already shows its whole original quantity as traded, the total is
                ' held there; otherwise the fill is added, so 300 traded plus a 200 fill gives
                ' 500.
                If drFind(0)("TradedQty") = lOrgQty Then ' condition checks for trade book display properly
                    lTotaltradedqty = lOrgQty
                ElseIf isFind Then
                    lTotaltradedqty = drFind(0)("TradedQty")
                Else
                    lTotaltradedqty = drFind(0)("TradedQty") + lFillQty
                End If

                ' Once the order shows nothing pending it stays at 0; otherwise the fill is
                ' subtracted, so 500 pending less a 200 fill leaves 300.
                If drFind(0)("PendingQty") = 0 Then
                    lPendingQty = 0
                ElseIf isFind Then
                    lPendingQty = drFind(0)("PendingQty")     'convert received trade information into int64 variable 
                Else
                    lPendingQty = drFind(0)("PendingQty") - lFillQty
                End If

                ' Replaces the lRemainingVol written into the new trade row with the pending
                ' quantity worked out from the order.
                If Not isFind Then drnew("PendingQty") = lPendingQty

                ' The order time only moves forward, so a fill that arrives late cannot move it
                ' back.
                If drFind(0)("exchordertime") < lExchangeTradeTime Then
                    drFind(0)("exchordertime") = lExchangeTradeTime
                End If

                drFind(0)("TradedQty") = lTotaltradedqty  ' fresh total traded qty of particular scrip  code
                drFind(0)("PendingQty") = lPendingQty     'fresh laveditems quantity of particular scriptcode

                ' Status follows the remaining volume in the message, not the pending quantity
                ' worked out above.
                If lRemainingVol = 0 Then
                    drFind(0)("Status") = OrdStatusExec
                    lPendingQty = lRemainingVol
                Else
                    drFind(0)("Status") = OrdStatusPartlyExec
                End If

                ' A confirmation for an order placed under another requester code is hidden,
                ' unless the display setting below overrides it.
                If drFind(0)("OrderRequesterCode") <> g_OrderRequestCode Then
                    LComstat = False
                End If

                ' The order's own OrderFor overrides the argument, both for the trade row's label
                ' and for the value passed to fReports; an unknown value gives an empty label and
                ' an empty character.
                If drFind(0)("OrderFor") = "D" Then
                    drnew("delvIntra") = "Delivery"
                    OrderFor = "D"
                ElseIf drFind(0)("OrderFor") = "I" Then
                    drnew("delvIntra") = "Intraday"
                    OrderFor = "I"
                ElseIf drFind(0)("OrderFor") = "S" Then
                    drnew("delvIntra") = "S"
                    OrderFor = "S"
                Else
                    drnew("delvIntra") = ""
                    OrderFor = Nothing
                End If

                'update trade confirmation
                drFind(0).EndEdit() 'post the data into the dataset
                ' The order-history table is accepted under its own lock after the row edit is
                ' closed.
                SyncLock g_DSOrderHistory
                    g_DSOrderHistory.Tables(0).AcceptChanges()
                End SyncLock

            End If

            ' NEW CODE ADDED FOR TRADE CONFIRMATION
            strconfTrade = "Trade confirmation for " & sClientCode.Trim() & " to " & strActivity & " " &
                Trim(sScripName) & " " & lFillQty & " (" & lRemainingVol & "/" & lOrgQty & ")"

            strconfTrade = strconfTrade & " at Rs "

            ' The display uses the same scales as Rate, with four decimals for the "U" cases and
            ' two otherwise, so 12345678 for "N"/"U" shows as 1.2346.
            If sExch = "N" And sExchType = "U" Then
                strconfTrade = strconfTrade & Format(lFillPrice / 10000000, "#,##0.0000") & " " & strTradePlace
            ElseIf sExch = "B" And sExchType = "U" Then
                strconfTrade = strconfTrade & Format(lFillPrice / 10000, "#,##0.0000") & " " & strTradePlace
            ElseIf sExch = "M" And sExchType = "U" Then
                strconfTrade = strconfTrade & Format(lFillPrice / 10000, "#,##0.0000") & " " & strTradePlace
            Else
                strconfTrade = strconfTrade & Format(lFillPrice / 100, "#,##0.00") & " " & strTradePlace
            End If

            strconfTrade = strconfTrade & " Order ID: " & lExchangeOrderID
            strconfTrade = strconfTrade & " " & strTradePlace & " Trade ID: " & lExchangeTradeID

            ' The check is made before the source marker is added, so the same fill from two
            ' channels yields identical text; when the check fails, the sound, display and report
            ' steps are all skipped.
            If Not IsNewConfirmation(strconfTrade) Then Exit Sub

            ' The marker tells the channels apart by the number of dots: Broadcast one (after a
            ' space), InterActive two, UDP three, Web four; any other source adds none.
            If p_MessageSource = TcpReceiver.ByteResSource.Broadcast Then
                strconfTrade = strconfTrade & " ."
            ElseIf p_MessageSource = TcpReceiver.ByteResSource.InterActive Then
                strconfTrade = strconfTrade & ".."

            ElseIf p_MessageSource = TcpReceiver.ByteResSource.UDP Then
                strconfTrade = strconfTrade & "..."
            ElseIf p_MessageSource = TcpReceiver.ByteResSource.Web Then
                strconfTrade = strconfTrade & "...."
            End If
            If GeneralSetting.SoundOnTradeConfirmation Then
                ' Console.Beep takes a frequency in hertz and a duration in milliseconds, here
                ' 2400 Hz for 200 ms.
                Console.Beep(2400, 200)
            End If
            ' With this setting False, every confirmation is shown whoever placed the order.
            If GeneralSetting.NotDisplayOtherConfirmation = False Then LComstat = True
            If LComstat = True Then
                frmMDI.ConfirmationsMess(strconfTrade, False)
                frmMDI.Write2MsgBoard(strconfTrade, sClientCode)

            End If
            ' Only a fill that was newly booked reaches the reports form.
            If isFind = False Then
                If fReports IsNot Nothing Then
                    ' The price is rescaled with the same divisors as Rate, and strActivity's
                    ' first letter sends B or S.
                    fReports.UpdateTradeConfirmation(sClientCode, lScripCode, lExchangeTradeID, lExchangeOrderID, lFillQty, lPendingQty, IIf(sExch = "N" And sExchType = "U", lFillPrice / 10000000, IIf((sExch = "B" Or sExch = "M") And sExchType = "U", lFillPrice / 10000, lFillPrice / 100)), strActivity.Substring(0, 1), sExch, sExchType, OrderFor)
                End If
            End If

        Catch ex As Exception
            ' The stack trace and the full exception text are logged, and the method then returns
            ' normally.
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub


    Public Sub UpdateTradeData_NEW(ByVal sClientCode As String, ByVal sExch As String, ByVal sExchType As String, ByVal lScripCode As Int32, ByVal sScripName As String, ByVal cBuySell As Byte, ByVal lFillQty As Integer, ByVal lFillPrice As Integer, ByVal lOrgQty As Integer, ByVal lRemainingVol As Integer, ByVal lExchangeOrderID As Int64, ByVal lExchangeTradeID As Int32, ByVal lExchangeTradeTime As Int32, ByVal p_MessageSource As ByteResSource, ByVal OrderFor As Char)
        '================================================================================================================================
        'Purpose:   Updates the trade in g_DSTradesEquity & g_DSOrderHistory, there by the display is automatically affected
        '           as both are binded to datagrid.
        '================================================================================================================================
        Dim drnew As System.Data.DataRow
        Dim strconfTrade As String
        Dim lTotaltradedqty As Long = 0

        Dim drFind() As DataRow, FindStr As String = ""
        Dim drFindNew() As DataRow '   find in trade table
        Dim lPendingQty As Long = 0
        Dim strActivity = ""
        Dim LComstat As Boolean = 0

        Dim strTradePlace As String = ""
        Dim LotSize As Long = 1

        Dim isFind As Boolean = False

        Try
            FindStr = "ExchangeOrderID='" & lExchangeOrderID & "' AND ExchangeTradeID='" & lExchangeTradeID & "'"
            ' Holding the trade book's lock across the lookup and the add means two deliveries of
            ' the same fill cannot both insert a row.
            SyncLock g_DSTradesEquity
            drFindNew = GetDataRow(g_DSTradesEquity, FindStr, "")   'find if the trade already exists or not 

            strActivity = IIf(cBuySell = 1, "BUY", "SELL")
            If sExch = "B" Then
                strTradePlace = "BSE"
            ElseIf sExch = "N" And (sExchType = "C" Or sExchType = "D" Or sExchType = "U") Then
                strTradePlace = "NSE"
            ElseIf sExch = "M" And sExchType = "D" Then
                strTradePlace = "MCX"
            ElseIf sExch = "N" And sExchType = "X" Then
                strTradePlace = "NCDEX"
            End If

            ' A non-empty match means this exchange order and trade ID pair is already booked, and
            ' the rest of the method treats it as a repeat.
            If drFindNew.GetUpperBound(0) >= 0 Then
                isFind = True : drnew = drFindNew(0)
            End If

            If Not isFind Then
                drnew = g_DSTradesEquity.Tables(0).NewRow 'insert new record in datatable of trade

                drnew("ClientCode") = sClientCode
                drnew("Exch") = sExch
                drnew("ExchType") = sExchType
                drnew("ScripCode") = lScripCode
                drnew("ScripName") = sScripName.Trim()
                drnew("BuySell") = IIf(cBuySell = 1, "B", "S")

                ' A raw price of 12345678 for "N"/"U" gives a Rate of 1.2345678, while the same
                ' raw value under the default scale of 100 gives 123456.78.
                If sExch = "N" And sExchType = "U" Then
                    drnew("Rate") = lFillPrice / 10000000
                ElseIf sExch = "B" And sExchType = "U" Then
                    drnew("Rate") = lFillPrice / 10000
                ElseIf sExch = "M" And sExchType = "U" Then
                    drnew("Rate") = lFillPrice / 10000
                Else
                    drnew("Rate") = lFillPrice / 100
                End If

                ' Lot conversion happens only on the new-row path, so a repeated fill keeps its
                ' quantities unconverted in the confirmation text.
                If sExch = "M" And (sExchType = "U" Or sExchType = "D") Then
                    LotSize = GetLotSize(lScripCode, sExch, sExchType)

                    lFillQty = CInt(lFillQty / LotSize)
                    lOrgQty = CInt(lOrgQty / LotSize)
                    lRemainingVol = CInt(lRemainingVol / LotSize)
                End If

                drnew("Qty") = lFillQty
                drnew("OrgQty") = lOrgQty
                drnew("PendingQty") = lRemainingVol 'pending
                drnew("ExchangeOrderID") = lExchangeOrderID
                drnew("ExchangeTradeID") = lExchangeTradeID
                drnew("ExchangeTradeTime") = lExchangeTradeTime
                drnew("TradeType") = "ON"

                If OrderFor.ToString().ToUpper() = "D" Then
                    drnew("delvIntra") = "Delivery"
                ElseIf OrderFor.ToString().ToUpper() = "I" Then
                    drnew("delvIntra") = "Intraday"
                ElseIf OrderFor.ToString().ToUpper() = "S" Then
                    drnew("delvIntra") = "S"
                Else
                    ' The empty label here is the behaviour that sets this method apart from
                    ' UpdateTradeData.
                    drnew("delvIntra") = ""
                End If

                FindStr = "Exch='" & sExch & "' AND ExchType='" & sExchType & "' AND Scripcode='" & lScripCode & "'"
                drFind = g_DSScripMaster.Tables(0).Select(FindStr)
                ' UniqueKey is written only when the scrip master has a matching row.
                If drFind.GetUpperBound(0) >= 0 Then   'populate unique key value
                    drnew("UniqueKey") = MyFunc.SecondsFrom1980ToDt(drFind(0)("Expiry")).ToString("yyyyMMdd") & drFind(0)("CPType") & drFind(0)("StrikeRate") & drFind(0)("ISIN")
                End If

                g_DSTradesEquity.Tables(0).Rows.Add(drnew) 'write it into grid by adding in data table
                ' Marking the row Unchanged right after the add leaves no pending edits in the
                ' trade table.
                g_DSTradesEquity.Tables(0).AcceptChanges()
            End If
            End SyncLock

            ' Lets queued window messages run once the trade book lock is free.
            Application.DoEvents()

            FindStr = "ExchOrderID='" & lExchangeOrderID & "'"
            drFind = GetDataRow(g_DSOrderHistory, FindStr, "") ' for Order History Display

            ' The order update is skipped for repeats, so each trade ID adds to the order's
            ' quantities only once.
            If drFind.GetUpperBound(0) >= 0 And Not isFind Then 'new logic 15-09-08 To Execute only new trade confirmation entry came 4Exch_
                drFind(0).BeginEdit()
                LComstat = True

                ' The total is held at the original quantity once the order is full; otherwise the
                ' fill is added to what the order already shows.
                If drFind(0)("TradedQty") = lOrgQty Then ' condition checks for trade book display properly
                    lTotaltradedqty = lOrgQty
                ElseIf isFind Then
                    lTotaltradedqty = drFind(0)("TradedQty")
                Else
                    lTotaltradedqty = drFind(0)("TradedQty") + lFillQty
                End If

                ' Pending quantity never moves from 0; otherwise the fill is subtracted, for
                ' example 1000 less 400 leaves 600.
                If drFind(0)("PendingQty") = 0 Then
                    lPendingQty = 0
                ElseIf isFind Then
                    lPendingQty = drFind(0)("PendingQty")     'convert received trade information into int64 variable 
                Else
                    lPendingQty = drFind(0)("PendingQty") - lFillQty
                End If

                If Not isFind Then drnew("PendingQty") = lPendingQty

                ' Only a later trade time replaces the stored order time.
                If drFind(0)("exchordertime") < lExchangeTradeTime Then
                    drFind(0)("exchordertime") = lExchangeTradeTime
                End If

                drFind(0)("TradedQty") = lTotaltradedqty  ' fresh total traded qty of particular scrip  code
                drFind(0)("PendingQty") = lPendingQty     'fresh laveditems quantity of particular scriptcode

                ' A remaining volume of 0 in the message marks the order executed, and anything
                ' else marks it partly executed.
                If lRemainingVol = 0 Then
                    drFind(0)("Status") = OrdStatusExec
                    lPendingQty = lRemainingVol
                Else
                    drFind(0)("Status") = OrdStatusPartlyExec
                End If

                ' Orders from another requester code do not switch on the confirmation.
                If drFind(0)("OrderRequesterCode") <> g_OrderRequestCode Then
                    LComstat = False
                End If

                ' The order row's OrderFor decides both the trade label and the value sent to the
                ' reports form.
                If drFind(0)("OrderFor") = "D" Then
                    drnew("delvIntra") = "Delivery"
                    OrderFor = "D"
                ElseIf drFind(0)("OrderFor") = "I" Then
                    drnew("delvIntra") = "Intraday"
                    OrderFor = "I"
                ElseIf drFind(0)("OrderFor") = "S" Then
                    drnew("delvIntra") = "S"
                    OrderFor = "S"
                Else
                    drnew("delvIntra") = ""
                    OrderFor = Nothing
                End If

                'update trade confirmation
                drFind(0).EndEdit() 'post the data into the dataset
                ' The order-history changes are accepted while its table is locked.
                SyncLock g_DSOrderHistory
                    g_DSOrderHistory.Tables(0).AcceptChanges()
                End SyncLock

            End If

            ' NEW CODE ADDED FOR TRADE CONFIRMATION
            strconfTrade = "Trade confirmation for " & sClientCode.Trim() & " to " & strActivity & " " &
                Trim(sScripName) & " " & lFillQty & " (" & lRemainingVol & "/" & lOrgQty & ")"

            strconfTrade = strconfTrade & " at Rs "

            ' The "U" cases show four decimals and the rest two, with the exchange label appended.
            If sExch = "N" And sExchType = "U" Then
                strconfTrade = strconfTrade & Format(lFillPrice / 10000000, "#,##0.0000") & " " & strTradePlace
            ElseIf sExch = "B" And sExchType = "U" Then
                strconfTrade = strconfTrade & Format(lFillPrice / 10000, "#,##0.0000") & " " & strTradePlace
            ElseIf sExch = "M" And sExchType = "U" Then
                strconfTrade = strconfTrade & Format(lFillPrice / 10000, "#,##0.0000") & " " & strTradePlace
            Else
                strconfTrade = strconfTrade & Format(lFillPrice / 100, "#,##0.00") & " " & strTradePlace
            End If

            strconfTrade = strconfTrade & " Order ID: " & lExchangeOrderID
            strconfTrade = strconfTrade & " " & strTradePlace & " Trade ID: " & lExchangeTradeID

            ' Deduplication runs on the text before the channel marker is added.
            If Not IsNewConfirmation(strconfTrade) Then Exit Sub

            ' The dots appended here name the delivering channel without changing the text that
            ' was checked.
            If p_MessageSource = TcpReceiver.ByteResSource.Broadcast Then
                strconfTrade = strconfTrade & " ."
            ElseIf p_MessageSource = TcpReceiver.ByteResSource.InterActive Then
                strconfTrade = strconfTrade & ".."

            ElseIf p_MessageSource = TcpReceiver.ByteResSource.UDP Then
                strconfTrade = strconfTrade & "..."
            ElseIf p_MessageSource = TcpReceiver.ByteResSource.Web Then
                strconfTrade = strconfTrade & "...."
            End If
            If GeneralSetting.SoundOnTradeConfirmation Then
                Console.Beep(2400, 200)
            End If
            ' Setting NotDisplayOtherConfirmation False shows confirmations for every order.
            If GeneralSetting.NotDisplayOtherConfirmation = False Then LComstat = True
            If LComstat = True Then
                frmMDI.ConfirmationsMess(strconfTrade, False)
                frmMDI.Write2MsgBoard(strconfTrade, sClientCode)

            End If
            If isFind = False Then
                If fReports IsNot Nothing Then
                    ' Reports receive the rescaled price, B or S, and the OrderFor taken from the
                    ' order row.
                    fReports.UpdateTradeConfirmation(sClientCode, lScripCode, lExchangeTradeID, lExchangeOrderID, lFillQty, lPendingQty, IIf(sExch = "N" And sExchType = "U", lFillPrice / 10000000, IIf((sExch = "B" Or sExch = "M") And sExchType = "U", lFillPrice / 10000, lFillPrice / 100)), strActivity.Substring(0, 1), sExch, sExchType, OrderFor)
                End If
            End If

        Catch ex As Exception
            ' Failures are logged and not rethrown.
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
End Class
