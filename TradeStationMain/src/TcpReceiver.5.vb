' Handles three kinds of binary broker messages: an exchange rejecting a cancel request, an
' exchange freezing an order, and a trade fill. Each handler first turns the raw bytes into a
' struct with MyFunc.BuildStru, then drops the message if its client code fails CheckClient. The
' two order handlers edit the first matching row of the shared g_DSOrderHistory, commit it under a
' lock on that data set, record a detail entry with CreateOrderDetail and then call ShowMessage1.
' Both return the struct's marshalled size as the count of bytes read. The trade handler picks a
' struct layout from the exchange and segment bytes, resolves the scrip, and passes the fill to
' UpdateTradeData or UpdateTradeData_NEW.
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.Timer
Imports TradeStationMain.Functions
Imports Newtonsoft.Json
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Media
Imports System.Web.HttpUtility
Imports C1.Win.C1FlexGrid
Imports Functions.MyFunc

Partial Public Class TcpReceiver
    ''' <summary>
    ''' Only an order still in prep-for-exchange, sent-to-exchange or frozen status is changed, so a
    ''' rejection for an order already past those states edits nothing but is still shown. When
    ''' CheckClient fails, Exit Function returns the default 0 rather than the struct size.
    ''' </summary>
    Public Function Handel_OrderCancelExchReject(BytesRes() As Byte, p_Source As ByteResSource) As Integer
        Dim l_BytesRead As Integer = 0
        Dim OrderConfStruct As Custom.BrokerOrderConfirmation
        Dim BrokerOrderId As Int32 = 0
        Dim StrSql As String = ""
        Try
            ' GetType on the unassigned structure variable still gives the layout type, so
            ' BuildStru knows which struct to build before any value exists.
            Dim objStr = MyFunc.BuildStru(BytesRes, OrderConfStruct.GetType)
            Dim OrderRespPRow() As DataRow
            OrderConfStruct = CType(objStr, Custom.BrokerOrderConfirmation)
            Dim sClCode As String = OrderConfStruct.ClientCode.Trim
            Dim sFirmId As String = ""
            If CheckClient(sClCode, sFirmId, False) = False Then
                Exit Function
            End If
            ' The filter matches the order by client and broker order id and by the three statuses
            ' in which a cancel can still be pending at the exchange.
            StrSql = "ClientCode='" & OrderConfStruct.ClientCode & "' AND "
            StrSql &= "BrokerOrderId='" & OrderConfStruct.BrokerOrderID & "'"
            StrSql &= " AND (" & "Status='" & OrdStatusPrepforExch & "' OR " & "Status='" & OrdStatusSentToExch & "'"
            StrSql &= " OR " & "Status='" & OrdStatusFrozen & "'" & ")"

            OrderRespPRow = GetDataRow(g_DSOrderHistory, StrSql, "")
            ' GetUpperBound(0) is -1 for an empty result, so this test means at least one row
            ' matched; only the first row is edited.
            If OrderRespPRow.GetUpperBound(0) >= 0 Then
                OrderRespPRow(0).BeginEdit()
                OrderRejectedby5P(OrderRespPRow(0), OrderConfStruct.Msg)
                ' Keep the broker order id that arrived before the struct is switched to
                ' OldBrokerOrderId; a row without one keeps the incoming id, as the struct does.
                ' ShowMessage1 then gets the incoming id separately from the struct.
                BrokerOrderId = OrderConfStruct.BrokerOrderID
                ' On this path the row's own BrokerOrderId column is left unchanged, and only the
                ' struct is switched to the older id.
                If Not IsDBNull(OrderRespPRow(0).Item("OldBrokerOrderId")) Then
                    OrderConfStruct.BrokerOrderID = OrderRespPRow(0).Item("OldBrokerOrderId")
                Else
                    OrderRespPRow(0).Item("BrokerOrderId") = BrokerOrderId
                End If
                ' EndEdit closes the edit begun above, and AcceptChanges then commits every
                ' pending change in table 0, not just this row, so it is done under the same lock
                ' other users of g_DSOrderHistory take.
                OrderRespPRow(0).EndEdit()
                SyncLock g_DSOrderHistory
                    g_DSOrderHistory.Tables(0).AcceptChanges()
                End SyncLock
                ' DoEvents handles pending window messages before the detail record is created, so
                ' other UI handlers can run at this point.
                Application.DoEvents()
                CreateOrderDetail("Cancel", OrderRespPRow(0), "CancelOrderRejectedByExch", GetDate, ConfirmationType.ExchConfirmation)
            End If
            ' ShowMessage1 is called whether or not a row matched; with no match BrokerOrderId is
            ' still 0.
            ShowMessage1(OrderConfStruct, p_Source, BrokerOrderId)
        Catch ex As Exception
            ' Exceptions are logged and not rethrown, so the function still returns the struct
            ' size below.
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' Marshal.SizeOf of the struct gives the fixed unmanaged size of its layout, the same
        ' whether or not parsing or the row update succeeded.
        l_BytesRead = Marshal.SizeOf(OrderConfStruct)
        Return l_BytesRead
    End Function
    ''' <summary>
    ''' Unlike the cancel-reject handler, the order is matched on client and broker order id alone
    ''' with no status filter, so any matching order is set to frozen along with the exchange order
    ''' id, exchange time and trimmed reason.
    ''' </summary>
    Public Function Handel_OrderExchFreeze(BytesRes() As Byte, p_Source As ByteResSource) As Integer
        Dim l_BytesRead As Integer = 0
        Dim OrderConfStruct As Custom.BrokerOrderConfirmation
        Dim StrSql As String = ""
        Try
            Dim objStr = MyFunc.BuildStru(BytesRes, OrderConfStruct.GetType)
            Dim OrderRespPRow() As DataRow
            OrderConfStruct = CType(objStr, Custom.BrokerOrderConfirmation)

            Dim sClCode As String = OrderConfStruct.ClientCode.Trim
            Dim sFirmId As String = ""
            If CheckClient(sClCode, sFirmId, False) = False Then
                Exit Function
            End If
            StrSql = "ClientCode='" & OrderConfStruct.ClientCode & "' AND "
            StrSql &= "BrokerOrderId='" & OrderConfStruct.BrokerOrderID & "'"
            OrderRespPRow = GetDataRow(g_DSOrderHistory, StrSql, "")
            If OrderRespPRow.GetUpperBound(0) >= 0 Then
                OrderRespPRow(0).BeginEdit()
                OrderRespPRow(0).Item("Status") = OrdStatusFrozen
                OrderRespPRow(0).Item("ExchOrderId") = OrderConfStruct.ExchOrderID
                OrderRespPRow(0).Item("ExchOrderTime") = OrderConfStruct.Time
                OrderRespPRow(0).Item("Reason") = OrderConfStruct.Msg.Trim
                OrderRespPRow(0).EndEdit()
                SyncLock g_DSOrderHistory
                    g_DSOrderHistory.Tables(0).AcceptChanges()
                End SyncLock
                Application.DoEvents()
                ' The frozen status value itself is passed as the detail tag, and ShowMessage1
                ' below gets 0 as the broker order id.
                CreateOrderDetail("Cancel", OrderRespPRow(0), OrdStatusFrozen, GetDate, ConfirmationType.ExchConfirmation)
            End If
            ShowMessage1(OrderConfStruct, p_Source, 0)
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        l_BytesRead = Marshal.SizeOf(OrderConfStruct)
        Return l_BytesRead
    End Function
    ''' <summary>
    ''' The bytes are parsed first with the cash layout only to read the Exch and ExchType bytes,
    ''' then parsed again with the layout that branch needs, so the dispatch relies on those two
    ''' fields being readable through the cash layout for every message.
    ''' </summary>
    Public Sub Handel_TradeConfirmation(BytesRes() As Byte, p_Source As ByteResSource)
        Dim TradeConf As Custom.CashExchTradeMsg
        Dim BCTradeConf As Custom.BCTradeMsg
        Dim FOTradeConf As Custom.FnoExchTradeMsg
        Dim FOTradeConfComm As Custom.FnoExchTradeMsgComm
        Dim CurrTradeConf As Custom.CurrExchTradeMsg
        Try
            Dim objStr = MyFunc.BuildStru(BytesRes, TradeConf.GetType)
            Dim TradeDataMsgRow() As DataRow
            TradeConf = CType(objStr, Custom.CashExchTradeMsg)
            ' Exchange "N" is split further by segment byte: C, U, X, S, and D or P; any other
            ' segment byte is ignored.
            If Chr(TradeConf.Exch) = "N" Then

                If Chr(TradeConf.ExchType) = "C" Then
                    With TradeConf.TradeData
                        Dim sClCode As String = .AccountNum.Trim
                        Dim sFirmId As String = ""
                        If CheckClient(sClCode, sFirmId, False) = False Then
                            Exit Sub
                        End If

                        ' For C the scrip code comes from g_DSScripMaster by symbol, series,
                        ' exchange and type C; with no matching row the fill is dropped.
                        TradeDataMsgRow = g_DSScripMaster.Tables(0).Select("Name='" & .SecInfo.Symbol & "' AND series='" & .SecInfo.Series & "' AND exch='" & Chr(TradeConf.Exch) & "' AND exchtype='C'")

                        If TradeDataMsgRow.GetUpperBound(0) < 0 Then Exit Sub
                        UpdateTradeData(.AccountNum, Chr(TradeConf.Exch), Chr(TradeConf.ExchType), CInt(TradeDataMsgRow(0).Item("ScripCode")), .SecInfo.Symbol, .BuySell, .FillQty, .FillPrice, .OriginalVol, .RemainingVol, .ResponseOrderNumber, .FillNumber, .ActivityTime, p_Source, Chr(TradeConf.OrderFor))
                    End With
                ElseIf Chr(TradeConf.ExchType) = "U" Then
                    CurrTradeConf = MyFunc.BuildStru(BytesRes, CurrTradeConf.GetType)
                    With CurrTradeConf.TradeData
                        Dim sClCode As String = .AccountNum.Trim
                        Dim sFirmId As String = ""
                        If CheckClient(sClCode, sFirmId, False) = False Then
                            Exit Sub
                        End If
                        ' The scrip key is the exchange character, "U" and the token, so exchange
                        ' N with token 1234 looks up "NU1234"; an unknown token drops the fill.
                        If g_ScripInHash.ContainsKey(Chr(TradeConf.Exch) & "U" & .TokenNo) = False Then
                            Exit Sub
                        End If
                        ' objScripsInHash is assigned here rather than declared in the method, so
                        ' it keeps the last scrip looked up by any branch.
                        objScripsInHash = g_ScripInHash.Item(Chr(TradeConf.Exch) & "U" & .TokenNo)
                        UpdateTradeData(.AccountNum, Chr(TradeConf.Exch), Chr(TradeConf.ExchType), CInt(.TokenNo), objScripsInHash.Name, .BuySell, .FillQty, .FillPrice, .OriginalVol, .RemainingVol, .ResponseOrderNumber, .FillNumber, .ActivityTime, p_Source, ChrW(0))
                    End With

                ElseIf Chr(TradeConf.ExchType) = "X" Then
                    ' X and S share the same layout and code; their key uses the re-parsed
                    ' struct's own exchange and segment bytes, so segment S with token 77 on N
                    ' gives "NS77".
                    FOTradeConfComm = MyFunc.BuildStru(BytesRes, FOTradeConfComm.GetType)
                    With FOTradeConfComm.TradeData
                        Dim sClCode As String = .AccountNum.Trim
                        Dim sFirmId As String = ""
                        If CheckClient(sClCode, sFirmId, False) = False Then
                            Exit Sub
                        End If
                        If g_ScripInHash.ContainsKey(Chr(FOTradeConfComm.Exch) & Chr(FOTradeConfComm.ExchType) & .Token) = False Then
                            Exit Sub
                        End If
                        objScripsInHash = g_ScripInHash.Item(Chr(FOTradeConfComm.Exch) & Chr(FOTradeConfComm.ExchType) & .Token)
                        UpdateTradeData(.AccountNum, Chr(FOTradeConfComm.Exch), Chr(FOTradeConfComm.ExchType), CInt(.Token), objScripsInHash.Name _
                            , .BuySell, .FillQty, .FillPrice, .OriginalVol, .RemainingVol, .ResponseOrderNumber, .FillNumber, .ActivityTime, p_Source, ChrW(0))
                    End With

                ElseIf Chr(TradeConf.ExchType) = "S" Then
                    FOTradeConfComm = MyFunc.BuildStru(BytesRes, FOTradeConfComm.GetType)
                    With FOTradeConfComm.TradeData
                        Dim sClCode As String = .AccountNum.Trim
                        Dim sFirmId As String = ""
                        If CheckClient(sClCode, sFirmId, False) = False Then
                            Exit Sub
                        End If
                        If g_ScripInHash.ContainsKey(Chr(FOTradeConfComm.Exch) & Chr(FOTradeConfComm.ExchType) & .Token) = False Then
                            Exit Sub
                        End If
                        objScripsInHash = g_ScripInHash.Item(Chr(FOTradeConfComm.Exch) & Chr(FOTradeConfComm.ExchType) & .Token)
                        UpdateTradeData(.AccountNum, Chr(FOTradeConfComm.Exch), Chr(FOTradeConfComm.ExchType), CInt(.Token), objScripsInHash.Name _
                            , .BuySell, .FillQty, .FillPrice, .OriginalVol, .RemainingVol, .ResponseOrderNumber, .FillNumber, .ActivityTime, p_Source, ChrW(0))
                    End With
                ElseIf Chr(TradeConf.ExchType) = "D" Or Chr(TradeConf.ExchType) = "P" Then
                    ' D and P both look up the scrip under "D", so a P fill for token 555 uses key
                    ' "ND555", while the real segment byte still goes to UpdateTradeData_NEW.
                    FOTradeConf = MyFunc.BuildStru(BytesRes, FOTradeConf.GetType)
                    With FOTradeConf.TradeData
                        Dim sClCode As String = .AccountNum.Trim
                        Dim sFirmId As String = ""
                        If CheckClient(sClCode, sFirmId, False) = False Then
                            Exit Sub
                        End If
                        If g_ScripInHash.ContainsKey(Chr(FOTradeConf.Exch) & "D" & .Token) = False Then
                            Exit Sub
                        End If
                        objScripsInHash = g_ScripInHash.Item(Chr(FOTradeConf.Exch) & "D" & .Token)
                        UpdateTradeData_NEW(.AccountNum, Chr(FOTradeConf.Exch), Chr(FOTradeConf.ExchType), CInt(.Token), objScripsInHash.Name _
                        , .BuySell, .FillQty, .FillPrice, .OriginalVol, .RemainingVol, .ResponseOrderNumber, .FillNumber, .ActivityTime, p_Source, ChrW(0))
                    End With
                End If
            ElseIf Chr(TradeConf.Exch) = "B" Then
                ' Exchange "B" uses its own layout, with ClientId as the client code and BuyOrSell
                ' "B" mapped to 1 and any other value to 2.
                If Chr(TradeConf.ExchType) = "U" Then
                    BCTradeConf = MyFunc.BuildStru(BytesRes, BCTradeConf.GetType)
                    With BCTradeConf.TradeData
                        Dim sClCode As String = .ClientId.Trim
                        Dim sFirmId As String = ""
                        If CheckClient(sClCode, sFirmId, False) = False Then
                            Exit Sub
                        End If
                        If g_ScripInHash.ContainsKey(Chr(BCTradeConf.Exch) & "U" & .ScripCode) = False Then
                            Exit Sub
                        End If
                        ' Year is stored as an offset from 1900, so Year 124, Month 3, Day 5,
                        ' 9:15:00 builds "2024-3-5 9:15:0", which Date.Parse reads under the
                        ' current culture before it is turned into seconds since 1980.
                        Dim ActTime As Integer = MyFunc.SecondsFrom01011980(Date.Parse((.Year + 1900) & "-" & .Month & "-" & .Day & " " & .Hour & ":" & .Minute & ":" & .Second))
                        objScripsInHash = g_ScripInHash.Item(Chr(BCTradeConf.Exch) & "U" & .ScripCode)
                        UpdateTradeData(.ClientId, Chr(BCTradeConf.Exch), Chr(BCTradeConf.ExchType), _
                        .ScripCode, objScripsInHash.Name, IIf(Chr(.BuyOrSell) = "B", 1, 2), .Qty, .Rate, _
                        BCTradeConf.OriginalQty, BCTradeConf.RemainingQty, .TransactionId, .TradeId, ActTime, p_Source, Chr(BCTradeConf.OrderFor))
                    End With
                Else
                    ' Any other segment byte on B builds its key from that byte and looks it up
                    ' with no ContainsKey test first, unlike the U branch.
                    BCTradeConf = MyFunc.BuildStru(BytesRes, BCTradeConf.GetType)
                    With BCTradeConf.TradeData
                        Dim sClCode As String = .ClientId.Trim
                        Dim sFirmId As String = ""
                        If CheckClient(sClCode, sFirmId, False) = False Then
                            Exit Sub
                        End If
                        Dim ActTime As Integer = MyFunc.SecondsFrom01011980(Date.Parse((.Year + 1900) & "-" & .Month & "-" & .Day & " " & .Hour & ":" & .Minute & ":" & .Second))
                        objScripsInHash = g_ScripInHash.Item(Chr(BCTradeConf.Exch) & Chr(BCTradeConf.ExchType) & .ScripCode)
                        UpdateTradeData(.ClientId, Chr(BCTradeConf.Exch), Chr(BCTradeConf.ExchType), _
                        .ScripCode, objScripsInHash.Name, IIf(Chr(.BuyOrSell) = "B", 1, 2), .Qty, .Rate, _
                        BCTradeConf.OriginalQty, BCTradeConf.RemainingQty, .TransactionId, .TradeId, ActTime, p_Source, Chr(BCTradeConf.OrderFor))
                    End With
                End If
            ElseIf Chr(TradeConf.Exch) = "M" Then
                ' Exchange "M" always uses the commodity layout whatever its segment byte, and
                ' builds its key from the struct's own exchange and segment bytes.
                FOTradeConfComm = MyFunc.BuildStru(BytesRes, FOTradeConfComm.GetType)
                With FOTradeConfComm.TradeData
                    Dim sClCode As String = .AccountNum.Trim
                    Dim sFirmId As String = ""
                    If CheckClient(sClCode, sFirmId, False) = False Then
                        Exit Sub
                    End If
                    If g_ScripInHash.ContainsKey(Chr(FOTradeConfComm.Exch) & Chr(FOTradeConfComm.ExchType) & .Token) = False Then
                        Exit Sub
                    End If
                    objScripsInHash = g_ScripInHash.Item(Chr(FOTradeConfComm.Exch) & Chr(FOTradeConfComm.ExchType) & .Token)

                    Dim Rows As DataRow()
                    Rows = GetDataRow(g_DSOrderHistory, "ExchOrderID=" & .ResponseOrderNumber & " AND clientcode='" & .AccountNum & "'", "")
                    Dim orderfor As Char

                    If Rows.GetUpperBound(0) >= 0 Then
                        orderfor = CChar(Rows(0).Item("OrderFor"))
                    End If

                    UpdateTradeData(.AccountNum, Chr(FOTradeConfComm.Exch), Chr(FOTradeConfComm.ExchType), CInt(.Token), objScripsInHash.Name _
                        , .BuySell, .FillQty, .FillPrice, .OriginalVol, .RemainingVol, .ResponseOrderNumber, .FillNumber, .ActivityTime, p_Source, ChrW(0))
                End With
            End If

        Catch ex As Exception
            ' Any exception from parsing, date conversion or lookups is logged and that fill is
            ' dropped with no retry.
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
