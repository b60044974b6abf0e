' Opens and fills the commodity order-entry window, opens intraday charts and requests their tick
' data, writes order log lines and keeps per-order confirmation times, computes mark-to-market
' values, fetches an IP string on a worker thread, and clears module-level form references when
' those forms close or are disposed. The order window reads the shared scrip master data set
' g_DSScripMaster through GetDataRow, and GetLotSize scales its quantities. Chart opening either
' reuses cached tick detail from g_ChatScripDetail, matched by position with g_ChatScripCode, or
' calls SendIntradayChartDataRequest. Each routine catches its own exceptions and passes them to
' ErrorLog, so callers never see a failure.
Option Strict Off
Option Explicit On
Imports System.Threading
Imports System.IO
Imports System.Security.Cryptography
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Net
Imports System.Net.Sockets
Imports System.Net.Mail
Imports Microsoft.Win32

Partial Module Module1

    ''' <summary>
    ''' Fills the single shared order window for a commodity scrip. The values depend on
    ''' RequestType, square-off and stop-loss state, and after the With block it starts the market
    ''' depth and scrip detail requests.
    ''' </summary>
    Public Sub OpenOrderWindowForCommodity(ByVal RequestType As Short, ByVal OrderType As Short, _
                                ByVal Exch As String, ByVal ExchType As String, _
                                ByVal ScripCode As Long, ByVal ScripName As String, _
                                ByVal LimitPrice As Double, ByVal CurrentPrice As Double, _
                                ByVal Qty As Long, ByVal DisQty As Long, ByVal StopLoss As Boolean, _
                                ByVal ClientCode As String, ByVal TriggerPrice As Double, ByVal AtMarket As Boolean, _
                                ByVal Expiry As String, ByVal OldOrderNumber As Long, ByVal OldOrderVolume As Integer, _
                                ByVal OldTradedQty As Integer, ByVal ExchOrderTime As Long, _
                                ByVal AfterHours As Boolean, ByVal OldBrokerOrderID As Long, ByVal bForSquarOff As Boolean, ByVal sPropritery As String, ByVal lTermianlID As Long, ByVal sOrderFor As String, ByVal bIsFullyExecuted As Boolean, ByVal IsPrepForExch As Boolean, ByVal iOrderValidity As Custom.OrderValidity, ByVal dtOrderValidUpTo As Date, ByVal bSLTriggered As Boolean)
        'this function open Buy Sell window for Commodity market with appropriate values 

        Dim arrStockRows() As DataRow
        Dim strFiler As String = ""
        Dim lotsize As Integer = 0

        ' While the terminal is locked the call returns before any window is created or changed.
        If CheckTerminalLock() Then
            Exit Sub
        End If
        Try

            ' The window is created once and kept in frmGlobalBuySell. The saved position is
            ' applied only when it is created, so a reused window keeps its current place.
            If frmGlobalBuySell Is Nothing Then
                frmGlobalBuySell = New GlobalBuySell
                frmGlobalBuySell.pLeft = g_OrderWindowPos.Left
                frmGlobalBuySell.pTop = g_OrderWindowPos.Top
            End If
            With frmGlobalBuySell
                .MdiParent = frmMDI
                ' For client types 4 and below the client code is fixed to the logged-in
                ' g_ClientCode and hidden from the user.
                If GlobalParam.iClientType <= 4 Then
                    .txtClientCode.Text = g_ClientCode
                    .txtClientCode.Visible = False
                    .lblClientCodeEQ.Visible = False
                End If
                .Height = 315
                .Width = 800

                .ExchType.SelectedIndex = 3
                .cmbBuySell.SelectedIndex = OrderType
                .SLTriggered = bSLTriggered
                .BrokerOrderID = OldBrokerOrderID
                .PreForExch = IsPrepForExch

                .RequestType = RequestType

                .AfterHours = IIf(AfterHours, "Y", "N")
                .ExchangeType = GlobalBuySell.enumExchType.Commodity

                ' Only the first character of Exch is tested. An empty Exch makes Substring throw,
                ' which the Catch logs. Other letters leave ExchangeMCX at whatever value it
                ' already had.
                If Exch.Substring(0, 1) = "M" Then
                    .ExchangeMCX = GlobalBuySell.enumExch.MCX
                End If

                ' Show runs before OrderType, expiry, scrip code and prices are assigned, so those
                ' setters act on a form that is already visible.
                .Show()
                .OrderType = OrderType
                ' Expiry is appended to the list rather than replacing it. Setting Text afterwards
                ' makes the shown value this call's expiry even when a reused window already held
                ' earlier items.
                .cmbExpiry.Items.Add(Expiry)
                .cmbExpiry.SelectedIndex = 0
                .ScripCode = ScripCode
                .cmbExpiry.Text = Expiry
                ' The validity is matched by the enum member's name. FindStringExact returns -1
                ' when no item matches, which leaves nothing selected.
                .cmbValidityMCX.SelectedIndex = .cmbValidityMCX.FindStringExact(iOrderValidity.ToString)
                .dtValidUpTo.Value = dtOrderValidUpTo
                strFiler = "ScripCode=" & "'" & ScripCode & "'"
                arrStockRows = GetDataRow(g_DSScripMaster, strFiler)

                ' The lot size comes from the MktLot column, or 1 when the scrip is not found.
                lotsize = GetLotSize(ScripCode)
                .MarketLot = lotsize
                ' The Units column feeds the price caption, so units "1 KG" give "Price(1 KG)".
                ' Ticksize comes from the same row.
                If arrStockRows IsNot Nothing AndAlso arrStockRows.GetUpperBound(0) >= 0 Then
                    Dim sarray As String() = Split(arrStockRows(0)("Units"), " ")

                    .lblPrice.Text = "Price(" & arrStockRows(0)("Units") & ")"
                    .TickSize = arrStockRows(0)("Ticksize")
                Else
                    .TickSize = 5 ' default value.
                End If
                ' For client types 5 and above, a new order (RequestType 0) that is not a
                ' square-off uses the logged-in code. Any other case keeps the order's own
                ' ClientCode.
                If GlobalParam.iClientType >= 5 Then
                    If RequestType = 0 And bForSquarOff = False Then
                        .txtClientCode.Text = g_ClientCode
                    Else
                        .txtClientCode.Text = ClientCode
                    End If
                End If
                .quavotraSymbol.Text = ScripName
                .OldOrderNumber = OldOrderNumber
                .OldOrderVolume = OldOrderVolume
                .OldTradedQty = OldTradedQty
                .TerminalID = lTermianlID
                .ExchOrderTime = ExchOrderTime
                ' The upper bound is 200 times the lot size, so lot size 10 gives 2000. Assigning
                ' a Value outside Minimum..Maximum throws ArgumentOutOfRangeException, which the
                ' Catch logs, and the fields after it stay unset.
                .nudLotSize.Minimum = 1
                .nudLotSize.Maximum = lotsize * 200
                .nudLotSize.Increment = 1

                ' Disclosed quantity stays editable unless RequestType is 2 or the order is
                ' already fully executed.
                .quavotraDisQty.Enabled = Not (RequestType = 2 Or bIsFullyExecuted)
                .quavotraDisQty.Text = DisQty


                ' When RequestType is above zero, or for a square-off, the passed Qty is the lot
                ' count, so Qty 3 with lot size 100 shows a total of 300. New orders start at one
                ' lot.
                If RequestType > 0 Or bForSquarOff Then
                    .nudLotSize.Value = Qty
                    .txtTotalQty.Text = Qty * lotsize
                Else
                    .nudLotSize.Value = 1
                    .txtTotalQty.Text = 1 * lotsize
                End If
                .quavotraLimitPriceMCX.Text = Format(LimitPrice, "#0.00")


                ' The stop-loss type (index 1) is shown only for a stop-loss order that has not
                ' yet triggered. A triggered one is shown as index 0.
                If StopLoss And Not bSLTriggered Then
                    .cmbOrderType.SelectedIndex = 1
                Else
                    .cmbOrderType.SelectedIndex = 0
                End If
                .quavotraTriggerPriceMCX.Text = TriggerPrice

                ' When RequestType is 1 and the type is index 0, the type is locked and the
                ' trigger price is reset to 0, overwriting the TriggerPrice assigned just above.
                If .cmbOrderType.SelectedIndex = 0 AndAlso RequestType = 1 Then
                    .cmbOrderType.Enabled = False
                    .quavotraTriggerPriceMCX.Text = 0
                End If

                ' RequestType 2 locks order type, trigger price, disclosed lots and the validity
                ' date.
                If RequestType = 2 Then
                    .cmbOrderType.Enabled = False
                    .quavotraTriggerPriceMCX.Enabled = False
                    .quavotraDisLotMCX.Enabled = False
                    .dtValidUpTo.Enabled = False
                End If

                ' Client type 16 always gets the logged-in client code, replacing any value
                ' assigned above.
                If GlobalParam.iClientType = 16 Then
                    .txtClientCode.Text = g_ClientCode
                End If
                ' Only the last Focus call keeps focus, so the client code box ends up focused.
                ' Select then activates the form.
                .nudLotSize.Focus()
                .txtClientCode.Focus()
                .Select()

                ' A square-off locks order type, trigger price and client code but keeps the lot
                ' count editable.
                If bForSquarOff Then
                    .cmbOrderType.Enabled = False
                    .quavotraTriggerPriceMCX.Enabled = False
                    .txtClientCode.Enabled = False
                    .nudLotSize.Enabled = True
                End If

                .HeaderText()
                .PanelMarketDepth.Visible = True
                .lblNoScrip.Visible = False
            End With

            ' PanelMarketDepth was set visible inside the With block, so this branch runs whenever
            ' execution gets this far.
            If frmGlobalBuySell.PanelMarketDepth.Visible = True Then

                frmGlobalBuySell.PanelMarketDepth.Visible = True
                frmGlobalBuySell.lblNoScrip.Visible = False

                ' Exchange, type, symbol and token are assigned before BestBid_OI_Req so the depth
                ' request uses this scrip.
                frmGlobalBuySell.MarketDepthControl1.Exchange = Exch
                frmGlobalBuySell.MarketDepthControl1.ExchType = ExchType
                frmGlobalBuySell.MarketDepthControl1.Symbol = ScripName
                frmGlobalBuySell.MarketDepthControl1.TokenNo = ScripCode
                frmGlobalBuySell.MarketDepthControl1.BestBid_OI_Req()

                frmGlobalBuySell.ExchangeMD = Exch
                frmGlobalBuySell.ExchTypeMD = ExchType
                frmGlobalBuySell.SymbolMd = ScripName

                ' Looks up the scrip row again, here only to show its FullName.
                strFiler = "ScripCode=" & "'" & ScripCode & "'"
                arrStockRows = GetDataRow(g_DSScripMaster, strFiler)

                If arrStockRows IsNot Nothing AndAlso arrStockRows.GetUpperBound(0) >= 0 Then
                    frmGlobalBuySell.lblFullName.Text = arrStockRows(0)("FullName")
                End If
                frmGlobalBuySell.TokenNoMd = ScripCode

                WebSerMethod.ReqForScripDetail(ScripCode, Exch, ExchType)

            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Converts the scrip's MktLot text with TextToDouble and then CLng, which rounds half to even,
    ''' so 2.5 becomes 2. Returns 1 when the scrip is missing or any step throws.
    ''' </summary>
    Public Function GetLotSize(ByVal p_lScripCode As Long) As Long
        Try
            Dim strFilter As String
            Dim rowScrip() As DataRow
            strFilter = "ScripCode='" & p_lScripCode & "'"
            rowScrip = GetDataRow(g_DSScripMaster, strFilter)
            If Not rowScrip Is Nothing AndAlso rowScrip.GetUpperBound(0) >= 0 Then
                Return CLng(Functions.MyFunc.TextToDouble(rowScrip(0)("MktLot")))
            Else
                Return 1
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return 1
    End Function
    ''' <summary>
    ''' With Ctrl pressed a new chart is always created and added to ActiveChartList. Otherwise,
    ''' when a chart already shows TokenNo the call returns; if none does, MyfrmChart is left at the
    ''' last chart in the list, which is reloaded. A chart is created only when the list is empty,
    ''' and only that case sets NewChart, so DisplayChart runs for it alone.
    ''' </summary>
    Public Sub OpenIntradayChart(ByVal IsCtrlPress As Boolean, ByVal TokenNo As Long, ByVal ScripName As String, ByVal PreviousClose As Double, ByVal sExch As String, ByVal sExchType As String, ByVal OpenRate As Single)
        Dim iPos As Short = 0
        Dim iScripPos As Short
        Dim strFilter As String = ""
        Dim NewChart As Boolean = False
        Dim ChartDetail() As MyChart.frmChart.Intraday
        Try
            If IsCtrlPress Then
                MyfrmChart = New MyChart.frmChart
                MyChart.frmChart.ActiveChartList.Add(MyfrmChart)
            Else
                If MyChart.frmChart.ActiveChartList.Count > 0 Then
                    For iPos = 0 To MyChart.frmChart.ActiveChartList.Count - 1
                        MyfrmChart = MyChart.frmChart.ActiveChartList(iPos)
                        ' With Option Strict Off, the trimmed token string is converted to a
                        ' number for the comparison with TokenNo.
                        If Trim(MyfrmChart.ScripToken) = TokenNo Then
                            Exit Sub
                        End If
                    Next
                Else
                    MyfrmChart = New MyChart.frmChart
                    MyChart.frmChart.ActiveChartList.Add(MyfrmChart)
                    NewChart = True
                End If
            End If

            MyfrmChart.MdiParent = frmMDI


            MyfrmChart.ClearChart()
            ' DoEvents lets the cleared chart process pending messages before the previous close
            ' and open rate are applied.
            Application.DoEvents()
            MyfrmChart.UpdatePClose(PreviousClose)
            MyfrmChart.UpdateOpenRate(OpenRate)

            MyfrmChart.OpenChartIntraday(TokenNo, ScripName, "", 1)
            If NewChart Then
                DisplayChart(MyfrmChart)
            End If
            ' g_ChatScripCode and g_ChatScripDetail are parallel lists, so the token's index in
            ' the first selects its cached detail in the second. Without a cached entry, tick data
            ' is requested from the server instead.
            iScripPos = g_ChatScripCode.IndexOf(CStr(TokenNo))

            If iScripPos < 0 Then
                SendIntradayChartDataRequest(TokenNo, ScripName, sExch, sExchType)
            Else
                ChartDetail = g_ChatScripDetail(iScripPos)
                MyfrmChart.OpenChartIntraDayExist(TokenNo, ScripName, ChartDetail, 1)
            End If

            MyfrmChart.Show()

            ' The chart is activated only when the IntraDayChartOnTop setting is on.
            If GeneralSetting.IntraDayChartOnTop Then
                MyfrmChart.Activate()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Public Sub OpenIntradayStockChart(ByVal TokenNo As Long, ByVal ScripName As String, ByVal PreviousClose As Double, ByVal sExch As String, ByVal sExchType As String, ByVal OpenRate As Single)
        Dim iPos As Short = 0
        Dim iScripPos As Short
        Dim strFilter As String = ""
        Dim NewChart As Boolean = False
        Dim ChartDetail() As Byte
        Try
            ' With iScripPos set to -1, the call takes the request path.
            iScripPos = -1

            If iScripPos < 0 Then
                SendIntradayChartDataRequest(TokenNo, ScripName, sExch, sExchType)
            Else
                ChartDetail = g_ChatScripDetail(iScripPos)
                MarketWatch.ctlChart1.ChartData = ChartDetail
                MarketWatch.ctlChart1.ScripSymbol = ScripName
                MarketWatch.ctlChart1.Open = OpenRate
                MarketWatch.ctlChart1.PClose = PreviousClose
                MarketWatch.ctlChart1.ChartType = CType(1, TTChart.ctlChart.enumChartType)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a TickDataRequest for one scrip, serialises it with BuildByteArr and sends it through
    ''' WebSerMethod.TickDataReq, then writes a status line. CInt throws OverflowException for
    ''' tokens outside the Integer range, and the Catch then logs without sending anything.
    ''' </summary>
    Public Sub SendIntradayChartDataRequest(ByVal TokenNo As Long, ByVal ScripName As String, ByVal sExch As String, ByVal sExchType As String)
        Dim arrDtTckReq() As Byte
        Dim objTickDataReq As Custom.RequestTickData
        Try
            Dim lScripCode As Integer = CInt(TokenNo)

            objTickDataReq.MsgHeader.MsgCd = Custom.MessageCodes.TickDataRequest
            objTickDataReq.ScripCode = TokenNo
            ' Asc takes the character code of the first character of sExch. For exchange "M" the
            ' type code is the fixed value 68 instead of the code of sExchType.
            objTickDataReq.Exch = Asc(sExch)
            If sExch = "M" Then
                objTickDataReq.ExchType = 68
            Else
                objTickDataReq.ExchType = Asc(sExchType)
            End If
            ' g_ChartTotScripCode is reduced to this one scrip, and g_AfterReqCurrentChartTick is
            ' reset before each request.
            g_ChartTotScripCode.Clear()
            g_ChartTotScripCode.Add(lScripCode)
            g_AfterReqCurrentChartTick = ""
            arrDtTckReq = Functions.MyFunc.BuildByteArr(arrDtTckReq, objTickDataReq)
            WebSerMethod.TickDataReq(arrDtTckReq)
            frmMsg.WriteSys("Chart data request for :" & ScripName, False, False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Clears the module reference once the form closes, so the module no longer holds a closed
    ''' form.
    ''' </summary>
    Private Sub fLocked_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles fLocked.FormClosing
        Try
            fLocked = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Rolls the row back in place from its Old* columns and stores sMessage as the Reason. If one
    ''' of the columns is missing, the exception is logged and only the columns before it have been
    ''' restored.
    ''' </summary>
    Public Sub OrderRejectedby5P(ByRef DR As DataRow, ByVal sMessage As String)
        Try
            With DR
                .Item("Status") = .Item("OldOrderStatus")
                .Item("OrderFor") = .Item("OldOrderFor")
                .Item("Qty") = .Item("OldOrderQty")
                .Item("DisclosedQty") = .Item("OldDisclosedQty")
                .Item("Rate") = .Item("OldRate")
                .Item("PendingQty") = .Item("OldPendingQty")
                .Item("WithSL") = .Item("OldWithSL")
                .Item("SLTriggerRate") = .Item("OldSLTriggerRate")
                .Item("BrokerOrderId") = .Item("OldBrokerOrderId")
                .Item("Reason") = sMessage
            End With

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Appends one comma-separated line to g_OrderLog. sOrderFor is upper-cased and only the first
    ''' character of sBS is kept, so "Buy" becomes "B". sUniqueOrderID is not written to the line.
    ''' </summary>
    Public Sub OrderLog(ByVal sOrderFor As String, ByVal sClientCode As String, ByVal dReceiveTime As Date, ByVal Exch As String, ByVal ExchType As String, ByVal lScripCode As Long, ByVal sBS As String, ByVal lQty As Long, ByVal sAtMarket As String, ByVal dRate As Double, ByVal sWithSL As String, ByVal dSLTriggerRate As Double, ByVal lTradedQty As Long, ByVal dAvgTradeRate As Double, ByVal sStatus As String, ByVal lPendingQty As Long, ByVal lBrokerOrderID As Long, ByVal lExchOrderID As Double, ByVal lExchOrderTime As Long, ByVal sUniqueOrderID As String, ByVal oConfirmationType As ConfirmationType)
        Dim strToLog As String = ""

        Try
            strToLog = sOrderFor.ToUpper & ","
            strToLog = strToLog & sClientCode & "," & dReceiveTime & "," & Exch & "," & ExchType & "," & lScripCode & "," & sBS.Substring(0, 1) & ","
            strToLog = strToLog & lQty & "," & sAtMarket & "," & dRate & "," & sWithSL & "," & dSLTriggerRate & "," & lTradedQty & ","
            strToLog = strToLog & dAvgTradeRate & "," & sStatus & "," & lPendingQty & "," & lBrokerOrderID & "," & lExchOrderID & ","

            strToLog = strToLog & lExchOrderTime & vbCrLf
            Functions.MyFileIO.WriteToFile(g_OrderLog, strToLog, False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

        Try
            If GlobalParam.iClientType = 5 Or GlobalParam.iClientType = 6 Then

                Dim OrderTime As New OrderTimeLog
                Dim ivalue As Integer

                ' For client types 5 and 6, g_arrOrderConfUniqueCode and g_arrOrderConfDetailLog
                ' are parallel lists. A known id whose confirmation is not SendTo5P updates the
                ' exchange or RMS time, and the entry is written back at the same index.
                If g_arrOrderConfUniqueCode.IndexOf(sUniqueOrderID) >= 0 And oConfirmationType <> ConfirmationType.SendTo5P Then
                    ivalue = g_arrOrderConfUniqueCode.IndexOf(sUniqueOrderID)
                    OrderTime = g_arrOrderConfDetailLog.Item(ivalue)
                    If oConfirmationType = ConfirmationType.ExchConfirmation Then
                        OrderTime.ExchConfirmationTime = dReceiveTime
                    Else
                        OrderTime.RMSConfirmationTime = dReceiveTime
                    End If
                    g_arrOrderConfDetailLog.Item(ivalue) = OrderTime
                Else
                    ' An unknown id, or any SendTo5P confirmation, adds a new entry with fixed
                    ' placeholder RMS and exchange times. A repeated id adds another entry, and
                    ' IndexOf then always finds the first one.
                    g_arrOrderConfUniqueCode.Add(sUniqueOrderID)
                    OrderTime.UniqueOrderOD = sUniqueOrderID
                    OrderTime.SendTo5PConfirmationTime = dReceiveTime
                    OrderTime.RMSConfirmationTime = "01/01/1980 12:00:00"
                    OrderTime.ExchConfirmationTime = "01/01/1980 12:00:00"
                    g_arrOrderConfDetailLog.Add(OrderTime)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' A net long position is valued against the average buy rate and anything else against the
    ''' average sell rate. Buy 10, sell 4, average buy 100 and current 105 give (105-100)*6 = 30.
    ''' Equal quantities give 0.
    ''' </summary>
    Public Function getMtM(ByVal iBuyQty As Integer, ByVal iSellQty As Integer, ByVal dAvgBuyRate As Double, ByVal dAvgSellRate As Double, ByVal CurrRt As Double) As Double

        Try
            If iBuyQty > iSellQty Then
                getMtM = (CurrRt - dAvgBuyRate) * Math.Abs(iBuyQty - iSellQty)
            Else
                getMtM = (dAvgSellRate - CurrRt) * Math.Abs(iBuyQty - iSellQty)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            getMtM = 0
        End Try
    End Function
    ''' <summary>
    ''' Same as getMtM, scaled by LotSize. Buy 2, sell 5, average sell 200, current 190 and lot 10
    ''' give (200-190)*3*10 = 300.
    ''' </summary>
    Public Function getMtMForComm(ByVal iBuyQty As Integer, ByVal iSellQty As Integer, ByVal dAvgBuyRate As Double, ByVal dAvgSellRate As Double, ByVal CurrRt As Double, ByVal LotSize As Short) As Double

        Try
            If iBuyQty > iSellQty Then
                getMtMForComm = ((CurrRt - dAvgBuyRate) * Math.Abs(iBuyQty - iSellQty)) * LotSize
            Else
                getMtMForComm = ((dAvgSellRate - CurrRt) * Math.Abs(iBuyQty - iSellQty)) * LotSize
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            getMtMForComm = 0
        End Try
    End Function
    ''' <summary>
    ''' Runs getIPstring on a new above-normal-priority thread so the download does not block the
    ''' caller.
    ''' </summary>
    Public Sub getIPstring1()
        Try
            Dim t As New Thread(AddressOf getIPstring)
            t.Priority = ThreadPriority.AboveNormal
            t.Start()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try


    End Sub
    ''' <summary>
    ''' Downloads the page for the current connection type into IP.txt under the startup folder. It
    ''' then takes the 15 characters that start 4 past the first "IP"; for example, "IP" at index 20
    ''' yields characters 24 to 38.
    ''' </summary>
    Public Sub getIPstring()
        Dim wcWebClient As New WebClient()
        Dim strDTFile As String = ""
        Try
            strDTFile = Application.StartupPath & "\IP.txt"
            If GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.InternetPublic Then
                wcWebClient.DownloadFile(My.Settings.PublicIPPage, strDTFile)
            Else
                wcWebClient.DownloadFile(My.Settings.LocalIPPage, strDTFile)
            End If
            Dim strIP As String = ""
            Try
                Using fs As New IO.FileStream(strDTFile, IO.FileMode.Open)
                    Using sr As New IO.StreamReader(fs)
                        Dim strAllLines As String = sr.ReadToEnd
                        Dim iIndex As Integer = strAllLines.IndexOf("IP")
                        strIP = strAllLines.Substring(iIndex + 4, 15)
                        sr.Close()
                        fs.Close()
                    End Using
                End Using
            Finally
                ' The downloaded file is deleted even when reading or parsing throws.
                If File.Exists(strDTFile) Then Kill(strDTFile)
            End Try
            m_sPublicIP = strIP
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            ' Any failure, including text shorter than the 15 characters taken, sets m_sPublicIP
            ' to "No IP".
            m_sPublicIP = "No IP"
        End Try
    End Sub
    ''' <summary>
    ''' Reactivates the current MDI child and refocuses its active control, looked up by name in the
    ''' child's Controls. That lookup covers only direct children, so a control nested in a
    ''' container is not refocused.
    ''' </summary>
    Public Sub LastActiveForm()
        Try
            Dim SelControl As String
            If frmMDI.ActiveMdiChild Is Nothing Then Exit Sub
            With frmMDI.ActiveMdiChild
                .Activate()
                .Focus()
                If Not .ActiveControl Is Nothing Then
                    SelControl = .ActiveControl.Name
                    If Not .Controls(SelControl) Is Nothing Then
                        .Controls(SelControl).Focus()
                    End If
                End If
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Drops the module reference once the form is disposed.
    ''' </summary>
    Private Sub objSecurityInfo_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles objSecurityInfo.Disposed
        Try
            objSecurityInfo = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Drops the module reference once the window is disposed.
    ''' </summary>
    Private Sub objHaggingWin_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles objHaggingWin.Disposed
        Try
            objHaggingWin = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Module
