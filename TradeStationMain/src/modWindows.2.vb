' Records window positions and sizes into global position records, releases form references when
' forms are disposed, keeps a shared price ticker, steps quantity and price fields from arrow
' keys, sends single-scrip detail requests and reads the latest broadcast rate. The position
' setters match exact, case-sensitive form names and ignore any name they don't know. The ticker
' keeps two parallel lists, g_arrTickerScripCode and g_arrTickerDetail, whose indexes must stay
' aligned and which are guarded by a lock on the code list. Every routine catches its own
' exceptions and passes them to ErrorLog rather than rethrowing.
Imports C1.Win.C1FlexGrid
Imports Functions
Imports AppUserRights

Imports System.Web
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Imports System.Runtime.InteropServices
Imports C1.Win.C1Command.Command
Imports TradeStationMain.Module1
Imports TradeStationMain.ModulRouter
Partial Module modWindows

    ''' <summary>
    ''' Copies a window's geometry into one of three global records. Left and Top are always stored,
    ''' but Height and Width only when Height exceeds 100. So a collapsed window reported at, say,
    ''' Height 40 moves the saved position but keeps the last saved size. Width is taken along with
    ''' Height whatever its own value.
    ''' </summary>
    Public Sub OrderOrTradeBookOrNetPositionWinPosition(ByVal WName As String, ByVal LeftPosition As Short, ByVal TopPosition As Short, ByVal Height As Integer, ByVal Width As Integer)
        Try
            If WName = "OrderBook" Then
                g_OrderBook2WinPos.FormName = WName
                g_OrderBook2WinPos.Left = LeftPosition
                g_OrderBook2WinPos.Top = TopPosition
                If Height > 100 Then
                    g_OrderBook2WinPos.Height = Height
                    g_OrderBook2WinPos.Width = Width
                End If

            ElseIf WName = "TradeBook" Then
                g_TradeBook2WinPos.FormName = WName
                g_TradeBook2WinPos.Left = LeftPosition
                g_TradeBook2WinPos.Top = TopPosition
                If Height > 100 Then
                    g_TradeBook2WinPos.Height = Height
                    g_TradeBook2WinPos.Width = Width
                End If

            ElseIf WName = "NetPosition" Then
                g_NetPostion2WinPos.FormName = WName
                g_NetPostion2WinPos.Left = LeftPosition
                g_NetPostion2WinPos.Top = TopPosition

                If Height > 100 Then
                    g_NetPostion2WinPos.Height = Height
                    g_NetPostion2WinPos.Width = Width
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same pattern as the order and trade book setter, but for ten analyzer and
    ''' action-watch forms, each with its own global record. Only Height is tested against 100
    ''' before both size values are saved.
    ''' </summary>
    Public Sub MarketAnalyserWinPos(ByVal FormName As String, ByVal LeftPosition As Short, ByVal TopPosition As Short, ByVal Height As Integer, ByVal Width As Integer)
        Try
            If FormName = "frmMktAnalEQ" Then
                g_MarketAnalyzerEQ.FormName = FormName
                g_MarketAnalyzerEQ.Left = LeftPosition
                g_MarketAnalyzerEQ.Top = TopPosition
                If Height > 100 Then
                    g_MarketAnalyzerEQ.Height = Height
                    g_MarketAnalyzerEQ.Width = Width
                End If

            ElseIf FormName = "frmMktAnalComm" Then
                g_MarketAnalyzerComm.FormName = FormName
                g_MarketAnalyzerComm.Left = LeftPosition
                g_MarketAnalyzerComm.Top = TopPosition
                If Height > 100 Then
                    g_MarketAnalyzerComm.Height = Height
                    g_MarketAnalyzerComm.Width = Width
                End If

            ElseIf FormName = "FrmActionWatchEQ" Then
                g_FrmActionWatchEQ.FormName = FormName
                g_FrmActionWatchEQ.Left = LeftPosition
                g_FrmActionWatchEQ.Top = TopPosition
                If Height > 100 Then
                    g_FrmActionWatchEQ.Height = Height
                    g_FrmActionWatchEQ.Width = Width
                End If

            ElseIf FormName = "FrmActionWatchComm" Then
                g_FrmActionWatchComm.FormName = FormName
                g_FrmActionWatchComm.Left = LeftPosition
                g_FrmActionWatchComm.Top = TopPosition
                If Height > 100 Then
                    g_FrmActionWatchComm.Height = Height
                    g_FrmActionWatchComm.Width = Width
                End If

            ElseIf FormName = "FrmSinMrkAnalAWEQ" Then
                g_FrmSinMrkAnalAWEQ.FormName = FormName
                g_FrmSinMrkAnalAWEQ.Left = LeftPosition
                g_FrmSinMrkAnalAWEQ.Top = TopPosition
                If Height > 100 Then
                    g_FrmSinMrkAnalAWEQ.Height = Height
                    g_FrmSinMrkAnalAWEQ.Width = Width
                End If

            ElseIf FormName = "FrmSinMrkAnalW52HEQ" Then
                g_FrmSinMrkAnalW52HEQ.FormName = FormName
                g_FrmSinMrkAnalW52HEQ.Left = LeftPosition
                g_FrmSinMrkAnalW52HEQ.Top = TopPosition
                If Height > 100 Then
                    g_FrmSinMrkAnalW52HEQ.Height = Height
                    g_FrmSinMrkAnalW52HEQ.Width = Width
                End If

            ElseIf FormName = "FrmSinMrkAnalW52LEQ" Then
                g_FrmSinMrkAnalW52LEQ.FormName = FormName
                g_FrmSinMrkAnalW52LEQ.Left = LeftPosition
                g_FrmSinMrkAnalW52LEQ.Top = TopPosition
                If Height > 100 Then
                    g_FrmSinMrkAnalW52LEQ.Height = Height
                    g_FrmSinMrkAnalW52LEQ.Width = Width
                End If

            ElseIf FormName = "FrmSinMrkAnalAWComm" Then
                g_FrmSinMrkAnalAWComm.FormName = FormName
                g_FrmSinMrkAnalAWComm.Left = LeftPosition
                g_FrmSinMrkAnalAWComm.Top = TopPosition
                If Height > 100 Then
                    g_FrmSinMrkAnalAWComm.Height = Height
                    g_FrmSinMrkAnalAWComm.Width = Width
                End If

            ElseIf FormName = "FrmSinMrkAnalW52HComm" Then
                g_FrmSinMrkAnalW52HComm.FormName = FormName
                g_FrmSinMrkAnalW52HComm.Left = LeftPosition
                g_FrmSinMrkAnalW52HComm.Top = TopPosition
                If Height > 100 Then
                    g_FrmSinMrkAnalW52HComm.Height = Height
                    g_FrmSinMrkAnalW52HComm.Width = Width
                End If

            ElseIf FormName = "FrmSinMrkAnalW52LComm" Then
                g_FrmSinMrkAnalW52LComm.FormName = FormName
                g_FrmSinMrkAnalW52LComm.Left = LeftPosition
                g_FrmSinMrkAnalW52LComm.Top = TopPosition
                If Height > 100 Then
                    g_FrmSinMrkAnalW52LComm.Height = Height
                    g_FrmSinMrkAnalW52LComm.Width = Width
                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the book and analyzer setters, all four values are stored with no Height threshold,
    ''' so a small height here overwrites the saved size.
    ''' </summary>
    Public Sub GroupExpWindowPosition(ByVal LeftPosition As Short, ByVal TopPosition As Short, ByVal Height As Integer, ByVal Width As Integer)
        Try
            g_GroupExplorWin.FormName = "GroupExplore"
            g_GroupExplorWin.Height = Height
            g_GroupExplorWin.Width = Width
            g_GroupExplorWin.Left = LeftPosition
            g_GroupExplorWin.Top = TopPosition
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Stores position and size unconditionally under the fixed form name "frmIndices", with the
    ''' same ordering as the group explorer setter.
    ''' </summary>
    Public Sub IndicesWindowPosition(ByVal LeftPosition As Short, ByVal TopPosition As Short, ByVal Height As Integer, ByVal Width As Integer)
        Try
            g_IndicesWin.FormName = "frmIndices"
            g_IndicesWin.Height = Height
            g_IndicesWin.Width = Width
            g_IndicesWin.Left = LeftPosition
            g_IndicesWin.Top = TopPosition
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Setting the WithEvents field to Nothing detaches its event handlers and drops the module's
    ''' reference to the disposed login form.
    ''' </summary>
    Private Sub frmLogin_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles frmLogin.Disposed
        Try
            frmLogin = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Clears the market depth reference once that form is disposed, which also unhooks the KeyDown
    ''' and ResizeEnd handlers below.
    ''' </summary>
    Private Sub frmMarketDep_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles frmMarketDep.Disposed
        Try
            frmMarketDep = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Releases the module's reference to the combined snap window after disposal.
    ''' </summary>
    Private Sub frmCombinedSnapWindow_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles frmCombinedSnapWindow.Disposed
        Try
            frmCombinedSnapWindow = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' F1 opens a buy order and F2 a sell order, both for the depth window's token, exchange,
    ''' exchange type and last rate; the remaining arguments are fixed. CLng on the token throws for
    ''' non-numeric text, and that is only logged.
    ''' </summary>
    Private Sub frmMarketDep_KeyDown(sender As Object, e As KeyEventArgs) Handles frmMarketDep.KeyDown
        Try
            If e.KeyCode = Keys.F1 Then
                OrderWindowForOdin(OrderBuySell.Buy, CLng(frmMarketDep.TokenNo), False, frmMarketDep.Exchange, frmMarketDep.ExchType, frmMarketDep.LastRate, 0, "D", False, False)
            ElseIf e.KeyCode = Keys.F2 Then
                OrderWindowForOdin(OrderBuySell.Sell, CLng(frmMarketDep.TokenNo), False, frmMarketDep.Exchange, frmMarketDep.ExchType, frmMarketDep.LastRate, 0, "D", False, False)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' ResizeEnd fires once when the user finishes dragging, so MarketDepthPosition runs once per
    ''' resize rather than on every intermediate size.
    ''' </summary>
    Private Sub frmMarketDep_ResizeEnd(sender As Object, e As EventArgs) Handles frmMarketDep.ResizeEnd
        Try
            MarketDepthPosition(False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The ticker key is code, then exchange, then type; scrip 500325 on "B"/"C" gives "500325BC".
    ''' A key that isn't found leaves both lists untouched.
    ''' </summary>
    Public Sub RemoveScripFrTicker(ByVal ScripCode As Integer, pExch As Char, pExchType As Char)
        Dim intpos As Integer = 0
        Try
            ' Search Scrip position in ticker
            SyncLock g_arrTickerScripCode
                intpos = g_arrTickerScripCode.IndexOf(ScripCode & pExch & pExchType)
                If intpos >= 0 Then
                    ' Both lists lose the same index so each code stays paired with its
                    ' "name,rate" entry.
                    g_arrTickerScripCode.RemoveAt(intpos)
                    g_arrTickerDetail.RemoveAt(intpos)
                End If
            End SyncLock
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Adds a scrip to the ticker in name order, or refreshes its rate if it is already there. Note
    ''' the two key orders: the ticker list uses code+exch+type ("500325BC"), while g_ScripInHash is
    ''' looked up by exch+type+code ("BC500325"). The inner SyncLock blocks take the same object
    ''' already held by the outer one; Monitor locks are re-entrant, so this does not deadlock.
    ''' </summary>
    Public Sub AddTickInTicker(ByVal ScripCode As Integer, ByVal Rate As Double, pExch As Char, pExchType As Char)
        Dim intPos As Integer = 0
        Dim sName As String = ""
        Dim skey As String = ""
        Dim sDecimalPoint As String = "#0.00"
        Try
            ' Exchange type "U" shows four decimals and every other type two, so 1234.5 becomes
            ' "1234.5000" or "1234.50".
            If pExchType = "U" Then sDecimalPoint = "#0.0000"

            ' Search Scrip position in ticker
            SyncLock g_arrTickerScripCode
            intPos = g_arrTickerScripCode.IndexOf(ScripCode & pExch & pExchType)
            If intPos < 0 Then
                skey = pExch & pExchType & ScripCode
                ' A scrip unknown to g_ScripInHash is never added. Exit Sub inside SyncLock still
                ' releases the lock on the way out.
                If Not g_ScripInHash.ContainsKey(skey) Then Exit Sub
                ' objScripsInHash is a shared field, so this call overwrites whatever scrip
                ' another routine last left in it.
                objScripsInHash = g_ScripInHash.Item(skey)

                ' If scrip is not present in Ticker then add scrip in ticker
                sName = Trim(UCase(objScripsInHash.Name))

                ' Search Position in ticker where scrip can be placed alphabetically
                For intPos = 0 To g_arrTickerDetail.Count - 1

                    ' Inserts before the first entry whose name (the text before the comma) sorts
                    ' at or after the new name. With "ACC" and "INFY" present, "HDFC" goes to
                    ' index 1. A name equal to an existing one lands ahead of it.
                    If Split(g_arrTickerDetail(intPos), ",")(0) >= sName Then
                        ' Add Scrip in Ticker object and ticker name list in sort order 
                        SyncLock g_arrTickerScripCode
                            ' Both inserts use the same index so the code and detail lists stay
                            ' aligned.
                            g_arrTickerScripCode.Insert(intPos, ScripCode & pExch & pExchType)
                            g_arrTickerDetail.Insert(intPos, sName & "," & Format(Rate, sDecimalPoint))
                        End SyncLock
                        Exit Sub
                    End If
                Next
                ' if scrip name is greater than any scrip name in ticker then insert at end
                If intPos = g_arrTickerDetail.Count Then
                    SyncLock g_arrTickerScripCode
                        g_arrTickerScripCode.Add(ScripCode & pExch & pExchType)
                        g_arrTickerDetail.Add(sName & "," & Format(Rate, sDecimalPoint))
                    End SyncLock
                End If
            Else
                ' Existing scrip: its stored name is kept and only the rate part is rewritten in
                ' the current decimal format.
                sName = Split(g_arrTickerDetail(intPos), ",")(0)
                g_arrTickerDetail(intPos) = sName & "," & Format(Rate, sDecimalPoint)
            End If
            End SyncLock
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Appends one line per user action to the file named by g_DailyAtivityLow, stamped with
    ''' GetDate().
    ''' </summary>
    Public Function UserActionLog(ByVal ClassName As String, ByVal FunctionName As String, ByVal sMessage As String) As Boolean
        Dim sData As String
        Try
            ' Each line reads "date time : Class,--> Function, --> message", on a 24-hour clock.
            sData = Format(GetDate(), "dd/MM/yyyy HH:mm:ss") & " : " & ClassName & ",--> " & FunctionName & ", --> "
            sData = sData & sMessage & vbCrLf
            MyFileIO.WriteToFile(g_DailyAtivityLow, sData, False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Up adds 1 and Down subtracts 1 only if the result stays above zero. From "1", Down leaves
    ''' the text unchanged, and other keys do nothing. The Double result is written back as text
    ''' with no format.
    ''' </summary>
    Public Sub ChangeQUAVOTRAValueForQty(ByVal KeyCode As Integer, ByRef QUAVOTRACntrol As QUAVOTRA)
        Try
            If KeyCode = Keys.Up Then
                QUAVOTRACntrol.Text = MyFunc.TextToDouble(QUAVOTRACntrol.Text) + 1
            ElseIf KeyCode = Keys.Down Then
                If MyFunc.TextToDouble(QUAVOTRACntrol.Text) - 1 > 0 Then
                    QUAVOTRACntrol.Text = MyFunc.TextToDouble(QUAVOTRACntrol.Text) - 1
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Converts the raw integer tick size to a price step, then moves the price one step on Up or
    ''' Down. For exchange "N" with type "U" the divisor is 10,000,000. "M" or "B" with "U" divide
    ''' by 10,000, and everything else by 100. A tick of 5 on an ordinary segment becomes 0.05, so
    ''' "100.00" steps up to "100.05".
    ''' </summary>
    Public Sub ChangeQUAVOTRAValueForPrice(ByVal KeyCode As Integer, ByRef QUAVOTRACntrol As QUAVOTRA, ByVal ExchType As String, ByVal Exch As String, ByVal Scripcode As Integer, ByVal TickSIze As Double)
        Try
            If Exch = "N" And ExchType = "U" Then
                TickSIze = MyFunc.TextToDouble(TickSIze) / 10000000
            ElseIf Exch = "M" And ExchType = "U" Then
                TickSIze = MyFunc.TextToDouble(TickSIze) / 10000
            ElseIf Exch = "B" And ExchType = "U" Then
                TickSIze = MyFunc.TextToDouble(TickSIze) / 10000
            Else
                TickSIze = MyFunc.TextToDouble(TickSIze) / 100
            End If
            ' InstantOrder and Regular windows produce identical results; any other window type
            ' leaves the field unchanged.
            If KeyCode = Keys.Up Then
                If GeneralSetting.WindowType = OrderWindowType.InstantOrder Then
                    ' Type "U" formats to four decimals so small steps such as 0.0025 stay
                    ' visible; two decimals would round them away.
                    If ExchType = "U" Then
                        QUAVOTRACntrol.Text = Format((MyFunc.TextToDouble(QUAVOTRACntrol.Text) + TickSIze), "#0.0000")
                    Else
                        QUAVOTRACntrol.Text = Format((MyFunc.TextToDouble(QUAVOTRACntrol.Text) + TickSIze), "#0.00")
                    End If
                ElseIf GeneralSetting.WindowType = OrderWindowType.Regular Then
                    If ExchType = "U" Then
                        QUAVOTRACntrol.Text = Format((MyFunc.TextToDouble(QUAVOTRACntrol.Text) + TickSIze), "#0.0000")
                    Else
                        QUAVOTRACntrol.Text = Format((MyFunc.TextToDouble(QUAVOTRACntrol.Text) + TickSIze), "#0.00")
                    End If

                End If
            ElseIf KeyCode = Keys.Down Then
                ' A down step is taken only while the price minus the scaled tick size stays
                ' above zero.
                If GeneralSetting.WindowType = OrderWindowType.InstantOrder Then
                    If ExchType = "U" Then
                        If MyFunc.TextToDouble(QUAVOTRACntrol.Text) - TickSIze > 0 Then
                            QUAVOTRACntrol.Text = Format((MyFunc.TextToDouble(QUAVOTRACntrol.Text) - TickSIze), "#0.0000")
                        End If
                    Else
                        If MyFunc.TextToDouble(QUAVOTRACntrol.Text) - TickSIze > 0 Then
                            QUAVOTRACntrol.Text = Format((MyFunc.TextToDouble(QUAVOTRACntrol.Text) - TickSIze), "#0.00")
                        End If
                    End If
                ElseIf GeneralSetting.WindowType = OrderWindowType.Regular Then
                    If ExchType = "U" Then
                        If MyFunc.TextToDouble(QUAVOTRACntrol.Text) - TickSIze > 0 Then
                            QUAVOTRACntrol.Text = Format((MyFunc.TextToDouble(QUAVOTRACntrol.Text) - TickSIze), "#0.0000")
                        End If
                    Else
                        If MyFunc.TextToDouble(QUAVOTRACntrol.Text) - TickSIze > 0 Then
                            QUAVOTRACntrol.Text = Format((MyFunc.TextToDouble(QUAVOTRACntrol.Text) - TickSIze), "#0.00")
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Commodity variant with a fixed divisor of 100 and two decimals. Tick 5 gives a 0.05 step.
    ''' Down from "0.05" is refused because the result would not stay above zero.
    ''' </summary>
    Public Sub ChangeQUAVOTRAValueForPriceForComm(ByVal KeyCode As Integer, ByRef QUAVOTRACntrol As QUAVOTRA, TickSize As Integer)
        Try
            If KeyCode = Keys.Up Then
                QUAVOTRACntrol.Text = Format((MyFunc.TextToDouble(QUAVOTRACntrol.Text) + (TickSize / 100)), "#0.00")
            ElseIf KeyCode = Keys.Down Then
                If MyFunc.TextToDouble(QUAVOTRACntrol.Text) - (TickSize / 100) > 0 Then
                    QUAVOTRACntrol.Text = Format((MyFunc.TextToDouble(QUAVOTRACntrol.Text) - (TickSize / 100)), "#0.00")
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Builds a detail request for one scrip and sends it. It returns without sending when
    ''' RightsForBCast denies the exchange and type.
    ''' </summary>
    Public Sub RequestForSingleScripDetail(ByVal lScripCode As Long, ByVal Exch As Char, ByVal ExchType As Char)
        Dim DArr() As Byte
        Dim sScriptDetailRequest As Custom.ScripDetailRequest
        Try
            If RightsForBCast(Exch, ExchType) = False Then Exit Sub
            sScriptDetailRequest.MsgHeader.MsgCd = Custom.MessageCodes.ScripDetailRequest
            ' MsgLen comes from the structure's marshalled layout, not from the array assigned on
            ' the next line.
            sScriptDetailRequest.MsgHeader.MsgLen = Marshal.SizeOf(sScriptDetailRequest)
            ' The array holds 100 slots (0 to 99), but only slot 0 is filled; NoOfScrips = 1 says
            ' how many are valid.
            ReDim sScriptDetailRequest.ScripMktDetails(99)
            sScriptDetailRequest.NoOfScrips = 1

            sScriptDetailRequest.ScripMktDetails(0).Token = CInt(lScripCode)
            ' Exchange and type characters are sent as their character codes, e.g. "N" becomes 78.
            sScriptDetailRequest.ScripMktDetails(0).Exch = Asc(Exch)
            sScriptDetailRequest.ScripMktDetails(0).ExchType = Asc(ExchType)
            ' The scrip is registered through AddRequestedScripCode before the request goes out.
            AddRequestedScripCode(sScriptDetailRequest)
            ' VSAT connections send by UDP broadcast; every other connection type sends over TCP
            ' with the routine name as a tag.
            If GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then
                UDP_BroadCast_Scrip(MyFunc.BuildByteArr(DArr, sScriptDetailRequest), 1)
            Else
                TCPWraper.SendDataToServer((MyFunc.BuildByteArr(DArr, sScriptDetailRequest)), "RequestForSingleScripDetail")
            End If
        Catch ex As Exception
            ' The scrip code is appended to the logged error so the failing request can be
            ' identified.
            ErrorLog(ex.StackTrace, ex.ToString & " ---- " & lScripCode)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the broadcast cache with the code+exch+type key. A buy is priced at the offer rate
    ''' and a sell at the bid rate. A missing key returns 0.
    ''' </summary>
    Public Function getCurrentRate(ByVal lScripCode As Long, ByVal BuyOrSell As OrderBuySell, ByVal Exch As Char, ByVal ExchType As Char) As Double
        Dim stBcast As New BcastData
        Dim RateForOrder As Double = 0
        Try
            If Not alBCastdata1.ContainsKey(lScripCode & Exch & ExchType) Then Return 0
            stBcast = alBCastdata1(lScripCode & Exch & ExchType)
            If BuyOrSell = OrderBuySell.Buy Then
                RateForOrder = stBcast.OffRate
            Else
                RateForOrder = stBcast.BidRate
            End If
            ' A zero or negative side rate falls back to the close. A buy with OffRate 0 and Close
            ' 250.5 returns 250.5.
            If RateForOrder <= 0 Then
                RateForOrder = stBcast.Close
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

        ' After a caught exception, whatever RateForOrder held at that point is returned, which is
        ' 0 unless it was assigned first.
        Return RateForOrder
    End Function
    ''' <summary>
    ''' Adds "All" first, then the status texts in a fixed order. Existing items are not cleared, so
    ''' filling the same combo twice repeats the entries.
    ''' </summary>
    Public Sub FillOrderStatus(ByRef cmbCombo As ComboBox)
        Try
            cmbCombo.Items.Add("All")
            cmbCombo.Items.Add(OrdStatusSent25p)
            cmbCombo.Items.Add(OrdStatusRejBy5p)
            cmbCombo.Items.Add(OrdStatusPrepforExch)
            cmbCombo.Items.Add(OrdStatusSentToExch)
            cmbCombo.Items.Add(OrdStatusRejByExch)
            cmbCombo.Items.Add(OrdStatusConfByExch)
            cmbCombo.Items.Add(OrdStatusPartlyExec)
            cmbCombo.Items.Add(OrdStatusExec)
            cmbCombo.Items.Add(OrdStatusCanceled)
            cmbCombo.Items.Add(OrdStatusFrozen)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Right-aligns each ListView column whose key appears in a comma-separated list. Names are not
    ''' trimmed, so "Qty, Rate" looks up " Rate" with a leading space.
    ''' </summary>
    Public Sub ListViewAlinment(ByRef oListView As ListView, ByVal sColumnName As String)
        Dim arrColName() As String
        Dim I As Int16 = 0
        Try
            arrColName = Split(sColumnName, ",")
            For I = 0 To arrColName.GetUpperBound(0)
                With oListView
                    ' Item(key) returns Nothing for an unknown key, so reading Index throws. The
                    ' exception is logged and the remaining names in the list are not processed.
                    If .Columns.Item(arrColName(I)).Index >= 0 Then
                        .Columns.Item(.Columns.Item(arrColName(I)).Index).TextAlign = HorizontalAlignment.Right
                    End If

                End With
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

End Module
