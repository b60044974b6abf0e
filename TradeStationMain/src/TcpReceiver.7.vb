' Processes a stop-loss-triggered trade message that arrives as raw bytes. The exchange and
' segment codes in the common header decide which structure the bytes are re-read into. Each
' branch checks the client, then pulls out account, order ID, time, side, quantity and scaled
' price. The matching row in the shared order-history table is then marked as triggered under a
' lock, the report grid is refreshed, and a confirmation line is posted. The function returns the
' marshalled size of the cash structure, or 0 when the client check fails.
Imports System.Runtime.InteropServices
Imports System.Net.Sockets
Imports System.IO.Ports
Imports System.Math
Partial Public Class TcpReceiver
    Public Function Handel_TradeStopLossTriggred_New(ByVal BytesRes() As Byte) As Integer


        Dim Msg$ = ""
        Dim i% = 0
        Dim loc_Account$
        Dim ExchOrdID As String
        Dim loc_Exchange$ = ""
        Dim loc_Scrip$ = ""
        Dim loc_Transtype As Integer
        Dim loc_DtTM As Long
        Dim loc_Price As Double
        Dim loc_Qty As Long
        Dim loc_Token As Long = 0
        Dim loc_LotQty As Integer

        Dim Res As New Custom.CashExchTradeMsg
        Dim TradMsgNCDEX As New Custom.FnoExchTradeMsgComm
        ' The bytes are first read as the cash layout only to get Exch and ExchType; if BuildStru
        ' yields Nothing, an empty structure is used so the header reads below still work.
        Dim StructData = Functions.MyFunc.BuildStru(BytesRes, Res.GetType)
        Res = If(StructData Is Nothing, New Custom.CashExchTradeMsg, CType(StructData, Custom.CashExchTradeMsg))

        Try
            ' AndAlso binds tighter than OrElse, so this branch is taken for M with D, or for N
            ' with X.
            If Chr(Res.Exch) = "M" AndAlso Chr(Res.ExchType) = "D" OrElse Chr(Res.Exch) = "N" AndAlso Chr(Res.ExchType) = "X" Then
                StructData = Functions.MyFunc.BuildStru(BytesRes, TradMsgNCDEX.GetType)
                TradMsgNCDEX = If(StructData Is Nothing, New Custom.FnoExchTradeMsgComm, CType(StructData, Custom.FnoExchTradeMsgComm))
                Dim ID As String = TradMsgNCDEX.TradeData.AccountNum.Trim
                Dim ClientName As String = ""
                ' When CheckClient fails, the jump to L3 skips the return assignment, so the
                ' function returns the Integer default of 0.
                If Not CheckClient(ID, ClientName, False) Then
                    GoTo L3
                End If
                loc_LotQty = GetLotSize(TradMsgNCDEX.TradeData.Token, Chr(TradMsgNCDEX.Exch), Chr(TradMsgNCDEX.ExchType))
                loc_Account = TradMsgNCDEX.TradeData.AccountNum
                ExchOrdID = TradMsgNCDEX.TradeData.ResponseOrderNumber
                loc_DtTM = TradMsgNCDEX.TradeData.ActivityTime
                loc_Transtype = TradMsgNCDEX.TradeData.BuySell
                If Chr(Res.ExchType) = "X" Then
                    ' For type X the fill quantity is kept as sent; otherwise it is turned into
                    ' lots, e.g. FillQty 200 with lot size 100 gives 2.
                    loc_Qty = TradMsgNCDEX.TradeData.FillQty
                Else
                    loc_Qty = Math.Round(TradMsgNCDEX.TradeData.FillQty / loc_LotQty)
                End If
                If Chr(Res.ExchType) = "U" Then
                    loc_Price = TradMsgNCDEX.TradeData.Price / 10000
                Else
                    loc_Price = TradMsgNCDEX.TradeData.Price / 100
                End If
            ElseIf Chr(Res.Exch) = "N" AndAlso Chr(Res.ExchType) = "U" Then
                Dim TradMsgNSECD As New Custom.CurrExchTradeMsg
                StructData = Functions.MyFunc.BuildStru(BytesRes, TradMsgNSECD.GetType)
                TradMsgNSECD = If(StructData Is Nothing, New Custom.CurrExchTradeMsg, CType(StructData, Custom.CurrExchTradeMsg))
                Dim ID As String = TradMsgNSECD.TradeData.AccountNum.Trim
                Dim ClientName As String = ""
                If Not CheckClient(ID, ClientName, False) Then
                    GoTo L3
                End If
                loc_Account = TradMsgNSECD.TradeData.AccountNum
                ExchOrdID = TradMsgNSECD.TradeData.ResponseOrderNumber
                loc_DtTM = TradMsgNSECD.TradeData.ActivityTime
                loc_Transtype = TradMsgNSECD.TradeData.BuySell
                loc_Qty = TradMsgNSECD.TradeData.FillQty
                ' Currency prices carry seven implied decimals, e.g. 745000000 / 10000000 = 74.5.
                loc_Price = TradMsgNSECD.TradeData.Price / 10000000

            ElseIf Chr(Res.Exch) = "B" AndAlso (Chr(Res.ExchType) = "D" OrElse Chr(Res.ExchType) = "C" OrElse Chr(Res.ExchType) = "U") Then
                Dim TradMsgBCDE As New Custom.BCTradeMsg
                StructData = Functions.MyFunc.BuildStru(BytesRes, TradMsgBCDE.GetType)
                TradMsgBCDE = If(StructData Is Nothing, New Custom.BCTradeMsg, CType(StructData, Custom.BCTradeMsg))

                ' The BSE layout identifies the client by ClientId rather than AccountNum, and it
                ' supplies no ResponseOrderNumber, so TransactionId serves as the order ID.
                Dim ID As String = TradMsgBCDE.TradeData.ClientId.Trim
                Dim ClientName As String = ""
                If Not CheckClient(ID, ClientName, False) Then
                    GoTo L3
                End If

                loc_Account = TradMsgBCDE.TradeData.ClientId.Trim
                ExchOrdID = TradMsgBCDE.TradeData.TransactionId
                ' The BSE time comes as separate fields with the year counted from 1900; they are
                ' joined into a string, parsed, and then converted to seconds so they match the
                ' ActivityTime units used by the other branches.
                loc_DtTM = Functions.MyFunc.SecondsFrom01011980(DateTime.Parse(CStr(TradMsgBCDE.TradeData.Year + 1900) & "/" & TradMsgBCDE.TradeData.Month & "/" & TradMsgBCDE.TradeData.Day & " " & TradMsgBCDE.TradeData.Hour & ":" & TradMsgBCDE.TradeData.Minute & ":" & TradMsgBCDE.TradeData.Second))
                ' The buy or sell character is mapped to 1 for buy and 0 otherwise, which matches
                ' the 1 = BUY test used when building the message.
                loc_Transtype = IIf(Chr(TradMsgBCDE.TradeData.BuyOrSell) = "B", 1, 0)
                loc_Qty = TradMsgBCDE.TradeData.Qty
                If Chr(Res.ExchType) = "U" Then
                    loc_Price = TradMsgBCDE.TradeData.Rate / 10000

                Else
                    loc_Price = TradMsgBCDE.TradeData.Rate / 100
                End If
            Else
                ' Any other exchange and type combination uses the cash structure that was already
                ' parsed, with FillPrice scaled by 100.
                Dim ID As String = Res.TradeData.AccountNum.Trim
                Dim ClientName As String = ""
                If Not CheckClient(ID, ClientName, False) Then
                    GoTo L3
                End If
                loc_Account = Res.TradeData.AccountNum
                ExchOrdID = Res.TradeData.ResponseOrderNumber
                loc_DtTM = Res.TradeData.ActivityTime
                loc_Transtype = Res.TradeData.BuySell
                loc_Qty = Res.TradeData.FillQty
                loc_Price = Res.TradeData.FillPrice / 100
            End If
            ' The order-history dataset is shared, so the search and edit run under its lock;
            ' AcceptChanges commits the edit so that the row is left unchanged rather than
            ' modified.
            SyncLock g_DSOrderHistory
                ' When no row matches, the For loop leaves i equal to Rows.Count, e.g. 5 with five
                ' rows; the check after the lock relies on this.
                For i = 0 To g_DSOrderHistory.Tables(0).Rows.Count - 1
                    If g_DSOrderHistory.Tables(0).Rows(i)("ExchOrderID") = ExchOrdID Then
                        g_DSOrderHistory.Tables(0).Rows(i).BeginEdit()
                        g_DSOrderHistory.Tables(0).Rows(i)("SLTriggered") = "Y"
                        g_DSOrderHistory.Tables(0).Rows(i)("ExchOrderTime") = loc_DtTM
                        g_DSOrderHistory.Tables(0).Rows(i)("Status") = OrdStatusSLTriggred

                        loc_Token = g_DSOrderHistory.Tables(0).Rows(i)("ExchOrderID")
                        ' The exchange label comes from the stored order row, not from the
                        ' incoming message; if no branch matches, it stays empty.
                        If g_DSOrderHistory.Tables(0).Rows(i)("Exch") = "N" Then
                            If g_DSOrderHistory.Tables(0).Rows(i)("Exchtype") = "X" Then
                                loc_Exchange = "NCDEX"
                            Else
                                loc_Exchange = "NSE"
                            End If

                        ElseIf g_DSOrderHistory.Tables(0).Rows(i)("Exch") = "B" Then
                            loc_Exchange = "BSE"
                        ElseIf g_DSOrderHistory.Tables(0).Rows(i)("Exch") = "M" And g_DSOrderHistory.Tables(0).Rows(i)("Exchtype") = "U" Then
                            loc_Exchange = "MCX-SX"
                        ElseIf g_DSOrderHistory.Tables(0).Rows(i)("Exch") = "M" And g_DSOrderHistory.Tables(0).Rows(i)("Exchtype") = "D" Then
                            loc_Exchange = "MCX"
                        End If
                        loc_Scrip = g_DSOrderHistory.Tables(0).Rows(i)("ScripName")

                        g_DSOrderHistory.Tables(0).Rows(i).EndEdit()
                        Exit For
                    End If
                Next
                g_DSOrderHistory.Tables(0).AcceptChanges()
            End SyncLock
            ' This check runs after the lock is released and then reads row i to push the updated
            ' order into the report grid when that form exists.
            If i < g_DSOrderHistory.Tables(0).Rows.Count Then
                Dim DR As DataRow = g_DSOrderHistory.Tables(0).Rows(i)
                If fReports IsNot Nothing Then
                    fReports.AddRecordInOrderGrid(DR, True, loc_Token, 0, 0)
                End If

            End If

            Msg = IIf(loc_Transtype = 1, "BUY", "SELL")
            Dim Conf$ = loc_Account & " your stop loss triggered for " & Msg & " "
            ' Type U prices show four decimals, e.g. 74.5 becomes 74.5000; all other types show
            ' two.
            Conf = Conf & (loc_Scrip & " " & loc_Qty & " at Rs. " & IIf(Chr(Res.ExchType) = "U", Format(loc_Price, "#.0000"), Format(loc_Price, "#.00")))

            Conf = Conf & " " & loc_Exchange & " Order ID: " & ExchOrdID
            ' If IsNewConfirmation returns False, the display steps are skipped, but the jump to
            ' L2 still sets the size return value.
            If Not IsNewConfirmation(Conf) Then GoTo L2
            frmMDI.ConfirmationsMess(Conf, False)
            frmMDI.Write2MsgBoard(Conf, loc_Account)

        Catch ex As Exception
            ' An exception is logged and then control falls through to L2, so the caller still
            ' receives the structure size.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
L2:
        ' Assigning to the function name sets the return value to the byte size of the cash
        ' structure, whichever layout was parsed.
        Handel_TradeStopLossTriggred_New = Marshal.SizeOf(Res)
L3:
    End Function


End Class
