' Market-side entry points of the main module: opening the depth, snap and chart windows for a
' scrip, sending depth, tick, previous-day and EOD requests, and keeping the stores fed by the
' broadcast (tick log, action watch lists, 52-week tables, index entries in the scrip cache). The
' depth and snap windows are single reused MDI children that both go through ShowDepth, which
' fills them from the market watch row and then asks the servers for the live data. The tick view
' needs GetChartTokenTick to have put the login token on the report service before TickListRequest
' runs. The user group helpers create the XML files on first use and otherwise add to the
' in-memory DataSets.
Partial Public Module Module1

#Region "Depth and snap windows"

    ''' <summary>
    ''' Shows a scrip in the market depth window (one window, reused; shown first, since its depth
    ''' labels are made when it loads), with the market watch row's values until the depth
    ''' broadcast comes in.
    ''' </summary>
    Public Sub OpenMDepth(ByVal Token As Long, ByVal Symbol As String, ByVal BidQty As Long, ByVal BidRate As Double, ByVal OffQty As Long, ByVal OffRate As Double, ByVal LastRate As Double, ByVal LastQty As Long, ByVal Time As String, ByVal Open As Double, ByVal High As Double, ByVal PreClose As Double, ByVal Low As Double, ByVal AvgRate As Double, ByVal TotalBidQty As Long, ByVal TotalOffQty As Long, ByVal TotalQty As Long, ByVal ExchType As String, ByVal sExch As String, ByVal bIsOnTop As Boolean, ByVal FullName As String, ByVal Category As String)
        Try
            ' A closed window is disposed, so a new one is made in that case as well as on first
            ' use.
            If frmMarketDep Is Nothing OrElse frmMarketDep.IsDisposed Then
                frmMarketDep = New FrmNewMarketDepth
                frmMarketDep.MdiParent = frmMDI
                ' A new window is given the segment before ShowDepth, so its first scrip is not
                ' treated as a segment change there.
                frmMarketDep.Exchange = sExch
                frmMarketDep.ExchType = ExchType
            End If
            frmMarketDep.Show()
            ShowDepth(frmMarketDep, Token, Symbol, BidQty, BidRate, OffQty, OffRate, LastRate, LastQty, Time, Open, High, PreClose, Low, AvgRate, TotalBidQty, TotalOffQty, TotalQty, ExchType, sExch, FullName, Category)
            ' Without the on-top request or setting, the window is shown but the form that called
            ' keeps the focus.
            If bIsOnTop Or GeneralSetting.MarketDepthOnTop Then frmMarketDep.Activate()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The same for the combined snap window (depth with the scrip's snap quote).
    ''' </summary>
    Public Sub OpenCombineSnapWindow(ByVal Token As Long, ByVal Series As String, ByVal Symbol As String, ByVal BidQty As Long, ByVal BidRate As Double, ByVal OffQty As Long, ByVal OffRate As Double, ByVal LastRate As Double, ByVal LastQty As Long, ByVal Time As String, ByVal Open As Double, ByVal High As Double, ByVal PreClose As Double, ByVal Low As Double, ByVal AvgRate As Double, ByVal TotalBidQty As Long, ByVal TotalOffQty As Long, ByVal TotalQty As Long, ByVal ExchType As String, ByVal sExch As String, ByVal bIsOnTop As Boolean, ByVal FullName As String, ByVal Category As String)
        Try
            If frmCombinedSnapWindow Is Nothing OrElse frmCombinedSnapWindow.IsDisposed Then
                ' ShowDepth takes this window as a FrmNewMarketDepth, so it shares the depth
                ' window's fields and its filling path.
                frmCombinedSnapWindow = New CombinedSnapwindow
                frmCombinedSnapWindow.MdiParent = frmMDI
                frmCombinedSnapWindow.Exchange = sExch
                frmCombinedSnapWindow.ExchType = ExchType
            End If
            frmCombinedSnapWindow.Show()
            ShowDepth(frmCombinedSnapWindow, Token, Symbol, BidQty, BidRate, OffQty, OffRate, LastRate, LastQty, Time, Open, High, PreClose, Low, AvgRate, TotalBidQty, TotalOffQty, TotalQty, ExchType, sExch, FullName, Category)
            If bIsOnTop Or GeneralSetting.CombineSnapWindowOnTop Then frmCombinedSnapWindow.Activate()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub ShowDepth(ByVal frm As FrmNewMarketDepth, ByVal Token As Long, ByVal Symbol As String, ByVal BidQty As Long, ByVal BidRate As Double, ByVal OffQty As Long, ByVal OffRate As Double, ByVal LastRate As Double, ByVal LastQty As Long, ByVal Time As String, ByVal Open As Double, ByVal High As Double, ByVal PreClose As Double, ByVal Low As Double, ByVal AvgRate As Double, ByVal TotalBidQty As Long, ByVal TotalOffQty As Long, ByVal TotalQty As Long, ByVal ExchType As String, ByVal sExch As String, ByVal FullName As String, ByVal Category As String)
        ' Asking again for the scrip already shown does nothing, so repeated clicks send no new
        ' requests.
        If frm.TokenNo = CStr(Token) And frm.Exchange = sExch And frm.ExchType = ExchType Then Exit Sub
        ' Computed before the fields below are overwritten, since it compares the old segment with
        ' the new one.
        Dim bNewSegment As Boolean = frm.Exchange <> sExch Or frm.ExchType <> ExchType
        g_LastSelectScripCode = Token
        frm.TokenNo = Token
        frm.Exchange = sExch
        frm.Symbol = Symbol
        frm.ExchType = ExchType
        frm.FullName = FullName
        frm.Category = Category
        frm.LastRate = LastRate
        frm.MarketDepth.TokenNo = Token
        frm.MarketDepth.Exchange = sExch
        frm.MarketDepth.Symbol = Symbol
        frm.MarketDepth.ExchType = ExchType
        frm.MarketDepth.BestBid_OI_Req()
        ' The window starts from the market watch row's best bid and offer until the depth
        ' broadcast overwrites it.
        frm.MarketDepth.PopulateData(New String() {"0", CStr(BidQty), CStr(BidRate), CStr(OffRate), CStr(OffQty), "0"}, TotalBidQty, TotalOffQty)
        frm.MarketDepth.PopulateOtherLabels(CUInt(Token), Symbol, LastRate, LastQty, Time, Open, High, PreClose, Low, AvgRate, TotalBidQty, TotalOffQty, TotalQty)
        ' Scrip details and pivot levels are asked for on every scrip change; their replies arrive
        ' asynchronously.
        WebSerMethod.ReqForScripDetail(Token, sExch, ExchType)
        WebSerMethod.GetResistance(CInt(Token), sExch, ExchType) ' pivot levels, as the depth's scrip bar asks them
        If bNewSegment Then frm.SegmentLayout() ' the scrip bar's layout for the segment
        ' The scrip bar is filled last, after any change of segment layout.
        frm.ScripAdd1.fillScripAddControl(sExch, ExchType, Symbol, Token)
    End Sub

    ''' <summary>
    ''' Registers a scrip for the five-best broadcast (once) and asks for its depth: over UDP for a
    ''' VSAT login, else to the broadcast server.
    ''' </summary>
    Public Sub SendMarketDepthReq(ByVal Exch As Char, ByVal ExchType As Char, ByVal ScripCode As String, ByVal SendBytes() As Byte)
        Try
            ' The key is Exch & ExchType & ScripCode, such as "NC1234", the same shape as the
            ' scrip cache key.
            Dim sKey As String = CStr(Exch) & CStr(ExchType) & ScripCode
            ' A scrip is added to the five-best table only once; later calls only resend the
            ' request bytes.
            If Not g_arBcastBidOffScripData1.ContainsKey(sKey) Then
                Dim CashNSEBidOfferData As New MCastTransmit.CashNSE_Trans.CashNSE_BidOffer
                CashNSEBidOfferData.Exch = Asc(Exch)
                CashNSEBidOfferData.ExchType = Asc(ExchType)
                ' A non-numeric ScripCode throws here, and then no request is sent.
                CashNSEBidOfferData.Token = CUInt(ScripCode)
                g_arBcastBidOffScripData1.Add(sKey, CashNSEBidOfferData)
            End If
            If GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then
                WebSerMethod.Market_Depth_UDPScrips(SendBytes)
            Else
                TCPWraper.SendDataToServer(SendBytes, "SendMarketDepthReq")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

#End Region

#Region "Charts"

    ''' <summary>
    ''' Opens the web chart of a scrip (one window per scrip) when the market watch's chart-open
    ''' option is the way it was asked for.
    ''' </summary>
    Public Sub OpenWebChart(ByVal Token As Long, ByVal Exch As Char, ByVal ExchType As Char, ByVal Symbol As String, ByVal OpenFrom As OpenWindowOption)
        Try
            For Each frm As Form In frmMDI.MdiChildren
                ' Windows are matched on the scrip code alone, so an open chart with the same code
                ' is activated whatever its exchange.
                If TypeOf frm Is FrmWebChart AndAlso CType(frm, FrmWebChart).ScripCode = Token Then
                    frm.Activate()
                    Exit Sub
                End If
            Next
            Dim objChart As New FrmWebChart
            objChart.MdiParent = frmMDI
            objChart.Exchange = Exch
            objChart.ExchType = ExchType
            objChart.ScripCode = Token
            objChart.Symbol = Symbol
            ' New chart windows open at the position saved in g_ChartPos.
            objChart.MyLeft = g_ChartPos.Left
            objChart.MyTop = g_ChartPos.Top
            objChart.Show()
            ' Chart details are loaded after Show, once the form's controls exist.
            objChart.UpdateChartDetail()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub SendIntradayChartDataRequest(ByVal TokenNo As Long, ByVal ScripName As String, ByVal sExch As String, ByVal sExchType As String)
        Try
            Dim objTickDataReq As Custom.RequestTickData
            objTickDataReq.MsgHeader.MsgCd = Custom.MessageCodes.TickDataRequest
            ' The message length is the marshalled size of the whole request structure, header
            ' included.
            objTickDataReq.MsgHeader.MsgLen = Runtime.InteropServices.Marshal.SizeOf(objTickDataReq)
            objTickDataReq.ScripCode = TokenNo
            objTickDataReq.Exch = Asc(sExch)
            ' For exchange "M" the type is always sent as "D", whatever sExchType holds.
            objTickDataReq.ExchType = IIf(sExch = "M", Asc("D"), Asc(sExchType))
            Dim arrDtTckReq() As Byte = Nothing
            ' BuildByteArr turns the structure into the bytes sent to the server.
            WebSerMethod.TickDataReq(Functions.MyFunc.BuildByteArr(arrDtTckReq, objTickDataReq))
            frmMDI.WriteSys("Chart data request for :" & ScripName, False, False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for the intraday chart of iDay trading days back; the reply opens the chart.
    ''' </summary>
    Public Sub SendPreDayChartReq(ByVal lScripCode As Long, ByVal sExch As String, ByVal sExchType As String, ByVal iDay As Integer, ByVal IsCtrlPress As Boolean, ByVal sScripName As String)
        Try
            frmMDI.WriteSys("Previous Chart data request for :" & sScripName & " and day :-" & CStr(iDay), False, False)
            WebSerMethod.GetPreviousChartReq(lScripCode, sExch, sExchType, iDay)
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for a year of daily (EOD) data of the scrip; the reply opens the historical chart.
    ''' </summary>
    Public Sub OpenHistoricalChart(ByVal ScripCode As Long, ByVal Exchange As String, ByVal Symbol As String, ByVal bCtrlKey As Boolean, ByVal ExchType As String)
        Try
            frmMDI.WriteSys("EOD Chart data request for :" & Symbol, False, False)
            Dim EODRequest As Custom.RequestEOD
            EODRequest.MsgHeader.MsgCd = Custom.MessageCodes.EODRequest
            EODRequest.MsgHeader.MsgLen = Runtime.InteropServices.Marshal.SizeOf(EODRequest)
            EODRequest.ScripCode = CUInt(ScripCode)
            ' The range is one year back from the session clock (GetDate), not the PC clock.
            EODRequest.DayFrom = GetDate.AddYears(-1)
            EODRequest.DayTo = GetDate()
            EODRequest.Exch = Asc(Exchange)
            EODRequest.ExchType = Asc(ExchType)
            Dim bytMessage() As Byte = Nothing
            WebSerMethod.EODRequest(Functions.MyFunc.BuildByteArr(bytMessage, EODRequest), Exchange, ExchType)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Public Sub OpenEtNowWindow()
        frmMDI.OpenWebLinks("https://www.etnownews.com/live-tv", "mnuETNowTVVideo", "ET Now TV Video", False, False)
    End Sub

#End Region

#Region "Broadcast stores"

    ''' <summary>
    ''' One line per tick in the day's Logs\TickData file.
    ''' </summary>
    Public Sub WriteBroadCastData(ByVal lScripCode As Long, ByVal dLastRate As Double, ByVal dBidRate As Double, ByVal lBidQty As Long, ByVal dOffRate As Double, ByVal lOffQty As Long, ByVal dLow As Double, ByVal dHigh As Double, ByVal dOpen As Double, ByVal dClose As Double, ByVal lTotalQty As Long, ByVal dtTickTime As Date, ByVal dPreBidRate As Double, ByVal lPreBidQty As Long, ByVal dPreOffRate As Double, ByVal lPreOffQty As Long, ByVal lTotalBidQty As Long, ByVal lTotalOffQty As Long)
        Try
            ' The column order is not the parameter order: each quantity comes before its rate,
            ' and the totals come before low, high, open and close.
            Dim sMessage As String = lScripCode & "," & dLastRate & "," & lBidQty & "," & dBidRate & "," & lOffQty & "," & dOffRate & ","
            sMessage = sMessage & lPreBidQty & "," & dPreBidRate & "," & lPreOffQty & "," & dPreOffRate & ","
            sMessage = sMessage & lTotalBidQty & "," & lTotalOffQty & "," & dLow & "," & dHigh & ","
            ' The time uses hh, a 12-hour clock without AM or PM, and every line ends with a comma
            ' before CRLF.
            sMessage = sMessage & dOpen & "," & dClose & "," & lTotalQty & "," & Format(dtTickTime, "hh:mm:ss") & "," & vbCrLf
            ' The file is dated by the session clock, while the error log file is dated by the
            ' system clock.
            Functions.MyFileIO.WriteToFile(LogsFolder & "\TickData" & Format(GetDate(), "yyyyMMdd") & ".txt", sMessage, False)
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A new day high or low of a scrip goes to the action watch (equity or commodity, latest 300
    ''' scrips) and the market analyser.
    ''' </summary>
    Public Function UpdateActionArray(ByVal Exch As Char, ByVal ExchType As Char, ByVal Token As Long, ByVal dtTime As Date, ByVal dHigh As Double, ByVal dLow As Double, ByVal dPrevHigh As Double, ByVal dPrevLow As Double) As String
        Try
            Dim StrAction As String, dNewRate As Double
            ' A previous value of 0 means there is no baseline yet, so nothing is reported. With
            ' previous high 100 and high 101 the result is "New High" at 101; when both the high
            ' and the low break, only the new high is reported.
            If dPrevHigh > 0 And dPrevHigh < dHigh Then
                StrAction = "New High" : dNewRate = dHigh
            ElseIf dPrevLow > 0 And dPrevLow > dLow Then
                StrAction = "New Low" : dNewRate = dLow
            Else
                Return ""
            End If
            ' Exchange M with type D, or N with type X, goes to the commodity lists; everything
            ' else goes to the equity lists.
            Dim bComm As Boolean = (Exch = "M"c And ExchType = "D"c) Or (Exch = "N"c And ExchType = "X"c)
            Dim arScrips As ArrayList = IIf(bComm, g_ActionScripCommodity, g_ActionScripEquity)
            Dim arDetails As ArrayList = IIf(bComm, g_actionDetailCommodity, g_actionDetailEquity)
            ' Equity entries are "token exch type" with "rate,status,time,exch,type" (what the equity
            ' analyser and action watch read back); commodity ones the token with "rate,status,time".
            Dim sKey As Object = IIf(bComm, Token, Token & Exch & ExchType)
            Dim StaticInfo As String = CStr(dNewRate) & "," & StrAction & "," & Format(dtTime, "HH:mm:ss") & IIf(bComm, "", "," & Exch & "," & ExchType)
            ' The scrip list and its details list are parallel, index for index, so both are
            ' changed under one lock.
            SyncLock arScrips
                ' IndexOf compares with Equals, so a commodity key (a Long) and an equity key (a
                ' string such as "1234NC") never match each other.
                Dim Pos As Integer = arScrips.IndexOf(sKey)
                If Pos >= 0 Then
                    arDetails(Pos) = StaticInfo
                Else
                    ' At 300 scrips the oldest entry is removed from both lists together, which
                    ' keeps their indexes aligned.
                    If arScrips.Count >= 300 Then arScrips.RemoveAt(0) : arDetails.RemoveAt(0)
                    arScrips.Add(sKey)
                    arDetails.Add(StaticInfo)
                End If
            End SyncLock
            If bComm Then
                If frmMDI.objMarketAnalComm IsNot Nothing Then frmMDI.objMarketAnalComm.UpdateActionWatch(Token, dNewRate, StrAction, dtTime)
                If fActionWatchComm IsNot Nothing AndAlso Not fActionWatchComm.IsDisposed Then fActionWatchComm.UpdateActionWatch(Token, dNewRate, StrAction, dtTime)
            Else
                If frmMDI.objMarketAnalEqu IsNot Nothing Then frmMDI.objMarketAnalEqu.UpdateActionWatch(Token, dNewRate, StrAction, dtTime, Exch, ExchType)
                If fActionWatchEqu IsNot Nothing AndAlso Not fActionWatchEqu.IsDisposed Then fActionWatchEqu.UpdateActionWatch(sKey, dNewRate, StrAction, dtTime)
            End If
            ' The returned line is token, rate, action and time, for example "1234,101,New High,"
            ' followed by the time.
            Return Token & "," & dNewRate & "," & StrAction & "," & dtTime
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' The 52-week highs and lows the market analysers list, keyed "Exch|ExchType|Token".
    ''' </summary>
    Public Sub Update52WeekHigh(ByVal stRes As Custom.Week52_Bcast)
        SyncLock g_52WeekHigh1
            ' The broadcast rate is divided by 100 and rounded to 2 places, so 123456 becomes
            ' 1234.56; each new broadcast replaces the previous value.
            g_52WeekHigh1(Chr(stRes.Exch) & "|" & Chr(stRes.ExchType) & "|" & stRes.Token) = Math.Round(stRes.Rate / 100, 2)
        End SyncLock
    End Sub

    Public Sub Update52WeekLow(ByVal stRes As Custom.Week52_Bcast)
        SyncLock g_52WeekLow1
            g_52WeekLow1(Chr(stRes.Exch) & "|" & Chr(stRes.ExchType) & "|" & stRes.Token) = Math.Round(stRes.Rate / 100, 2)
        End SyncLock
    End Sub

    ''' <summary>
    ''' The two indices the terminal broadcasts as scrips (NSE Nifty 999920000, BSE Sensex 999901)
    ''' are put in the scrip cache, so market watches, charts and analysers can show them.
    ''' </summary>
    Public Sub ScripIndices()
        Try
            For Each arIndex As String() In New String()() {New String() {"N", "999920000", "NIFTY"}, New String() {"B", "999901", "SENSEX"}}
                Dim sKey As String = arIndex(0) & "C" & arIndex(1)
                ' An entry already in the cache is kept as it is and not overwritten.
                If g_ScripInHash.ContainsKey(sKey) Then Continue For
                Dim objIndex As New ScripMasterForHashTbl
                objIndex.Exch = arIndex(0) : objIndex.Exchtype = "C" : objIndex.ScripCode = arIndex(1)
                objIndex.Name = arIndex(2) : objIndex.FullName = arIndex(2) : objIndex.Series = ""
                ' Lot, tick and multiplier of 1 keep lot sizes and MtM sums neutral for these
                ' entries.
                objIndex.MktLot = "1" : objIndex.TickSize = "1" : objIndex.Multiplier = "1"
                g_ScripInHash.Add(sKey, objIndex)
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

#Region "Tick view"

    ''' <summary>
    ''' The session cookie the report service (historical ticks) needs.
    ''' </summary>
    Public Sub GetChartTokenTick()
        Try
            With WebSerMethod.webRefReports
                ' A container is made on first use; later calls add to the same one.
                If .CookieContainer Is Nothing Then .CookieContainer = New Net.CookieContainer
                ' The login token is added as a cookie for the report service's URL, which the
                ' service needs before TickListRequest can fetch ticks.
                .CookieContainer.Add(New Uri(.Url), New Net.Cookie("5paisacookie", g_AuthTokenValueloginWebAPI))
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The day's ticks of a scrip from the report service, latest first, as rows of time, last
    ''' rate, the rest of the record and quantity (the tick view's columns 0, 1 and 3).
    ''' </summary>
    Public Function TickListRequest(ByVal sExch As String, ByVal sExchType As String, ByVal iScripCode As Integer) As Object()()
        Dim lstRows As New List(Of Object())
        Try
            ' The range runs from midnight of the session date to the session's current time.
            Dim xmlTicks As Xml.XmlElement = WebSerMethod.webRefReports.GetHistoricalTickData(sExch, sExchType, iScripCode, GetDate.Date, GetDate())
            If xmlTicks Is Nothing Then Return lstRows.ToArray
            Dim ds As New DataSet
            ds.ReadXml(New IO.StringReader(xmlTicks.OuterXml))
            If ds.Tables.Count = 0 Then Return lstRows.ToArray
            For Each dr As DataRow In ds.Tables(0).Rows
                ' Each row has at least four slots (indexes 0 to 3), so a record with three fields
                ' still gives a row of four with the last slot empty.
                Dim oRow(Math.Max(3, dr.ItemArray.Length - 1)) As Object
                Array.Copy(dr.ItemArray, oRow, dr.ItemArray.Length)
                ' Inserting at the front reverses the service's order, so the latest tick comes
                ' first.
                lstRows.Insert(0, oRow)
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' Errors, a null reply and a reply with no table all give an empty array.
        Return lstRows.ToArray
    End Function

#End Region

#Region "User groups"

    Public Function AddNewUserDefineGroup(ByVal GroupName As String, ByVal Scope As String) As Boolean
        Try
            ' With no groups yet, the XML file is created with this group and then read back, so
            ' the global DataSet reflects the file.
            If g_DSUserDefineGroupMaster.Tables.Count = 0 OrElse g_DSUserDefineGroupMaster.Tables(0).Rows.Count = 0 Then
                MyXMLHandler.CreateGroupMaster(0 & "," & GroupName, Scope, True)
                g_DSUserDefineGroupMaster = MyXMLHandler.ReadFromUserDefineGroupMaster
            Else
                ' Otherwise the group is added to the DataSet already in memory.
                GroupHandler.AddGroupInDS(g_DSUserDefineGroupMaster, 0, GroupName, Scope, True)
            End If
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
        Return False
    End Function

    Public Function AddScripInUserDefineGroup(ByVal GroupName As String, ByVal ScripCode As Long, ByVal Exch As String, ByVal ExchType As String) As Boolean
        Try
            ' The details file is created in the same way, with its first line made of group,
            ' scrip code, exchange and type.
            If g_DSUserDefineDetail.Tables.Count = 0 OrElse g_DSUserDefineDetail.Tables(0).Rows.Count = 0 Then
                MyXMLHandler.CreateGroupDetail(GroupName & "," & ScripCode & "," & Exch & "," & ExchType, True)
                g_DSUserDefineDetail = MyXMLHandler.ReadFromUserDefineGroupDetails
            Else
                GroupHandler.AddScripInDS(g_DSUserDefineDetail, GroupName, ScripCode, Exch, ExchType)
            End If
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
        Return False
    End Function

#End Region

End Module
