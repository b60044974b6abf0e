''' <summary>
''' Hands each broadcast update, already stored in alBCastdata by BCastHandler, to the open windows
''' that show it: market watches, depth windows and the order window's depth, the tick list and the
''' ticker, the report window's net positions, the price alerts, the indices strip and the messages.
''' </summary>
Public Class ShowBcast

    Private Function OpenForms() As Form()
        If frmMDI Is Nothing Then Return New Form() {}
        Return frmMDI.MdiChildren
    End Function

    ''' <summary>
    ''' A trade of the scrip goes on as a tick to its open intraday chart and to the chart strip of a
    ''' watch that shows it, once the strip has its data (its chart takes ticks only after LoadData).
    ''' </summary>
    Private Sub ShowTickInChart(ByVal F As Form, ByVal Token As UInteger, ByVal Exch As Char, ByVal ExchType As Char)
        Dim i As Integer = alBCastScripCodes.IndexOf(Token & Exch & ExchType)
        If i < 0 Then Exit Sub
        Dim objBcast As BcastData = alBCastdata(i)
        If TypeOf F Is MyChart.frmChart AndAlso CType(F, MyChart.frmChart).ChartType = 1 AndAlso CType(F, MyChart.frmChart).ScripToken = Token Then
            frmMDI.UpdateChart(F, Token, CType(F, MyChart.frmChart).Symbol, objBcast.Time, objBcast.LastRate, objBcast.LastQty, objBcast.AvgRate, "", objBcast.High, objBcast.Low)
        ElseIf TypeOf F Is MarketWatch AndAlso CType(F, MarketWatch).m_ChartToken = Token AndAlso CType(F, MarketWatch).m_ChartDataFill Then
            CType(F, MarketWatch).UpdateNewChart(MyFunc.SecondsFrom6AM(MyFunc.SecondsFromMidNight(objBcast.Time)), objBcast.LastRate, objBcast.LastQty)
        End If
    End Sub

    Private Sub ShowRate(ByVal Token As UInteger, ByVal Exch As Char, ByVal ExchType As Char, ByVal bUseInTickList As Boolean)
        For Each F As Form In OpenForms()
            If TypeOf F Is MarketWatch Then CType(F, MarketWatch).UpdateBcastF1(Token, Exch, ExchType)
            If bUseInTickList Then ShowTickInChart(F, Token, Exch, ExchType)
        Next
        ' the last trade and day's prices beside the depth of a depth window or the order window
        For Each objDepth As MarketDepthControl In DepthFor(Token, Asc(Exch), Asc(ExchType))
            If TypeOf objDepth.FindForm Is GlobalBuySell Then CType(objDepth.FindForm, GlobalBuySell).PopulateOtherLabels(Token, Exch, ExchType) Else If TypeOf objDepth.FindForm Is FrmNewMarketDepth Then CType(objDepth.FindForm, FrmNewMarketDepth).PopulateOtherLabels(Token, Exch, ExchType)
        Next
        If bUseInTickList Then frmMDI.UpdateTickList(Token, Exch, ExchType)
        ' the current rate and MtmPL of the report window's net positions
        If fReports IsNot Nothing Then fReports.UpdatecurrentRate(Token, Exch, ExchType)
        Dim i As Integer = alBCastScripCodes.IndexOf(Token & Exch & ExchType)
        If i >= 0 Then AddTickInTicker(CInt(Token), CType(alBCastdata(i), BcastData).LastRate)
        If i >= 0 Then CheckPriceAlert(Token, Exch, CType(alBCastdata(i), BcastData).LastRate)
    End Sub

    ''' <summary>
    ''' The price alerts of the scrip (Market > Price Alerts) that its last rate reaches, as TradeStationMain's tick
    ''' path checks its alerts: each shows its message once, is marked executed and leaves the list.
    ''' </summary>
    Private Sub CheckPriceAlert(ByVal Token As UInteger, ByVal Exch As Char, ByVal LastRate As Double)
        If g_PriceAlertDS.Tables.Count = 0 OrElse LastRate <= 0 Then Exit Sub
        For Each dr As DataRow In g_PriceAlertDS.Tables(0).Select("Executed='0' AND Exch='" & Exch & "' AND ScripCode='" & Token & "'")
            If IIf(dr("Indicator") = 1, LastRate >= Val(dr("Rate")), LastRate <= Val(dr("Rate"))) Then
                Dim sMsg As String = "Message Detail -: Scrip Name - " & dr("ScripName") & " " & IIf(dr("Indicator") = 1, ">=", "<=") & " " & dr("Rate") & vbNewLine & "Your message detail -: " & dr("Message")
                dr("Executed") = 1
                frmMDI.UpdatePriceAlert()
                If frmMDI.objPriceAlert IsNot Nothing Then frmMDI.objPriceAlert.UpdateGridInformation()
                MsgBox(sMsg, MsgBoxStyle.Information, "Message")
            End If
        Next
    End Sub

    Private Sub ShowBidOffer(ByVal Token As UInteger, ByVal Exch As Char, ByVal ExchType As Char)
        For Each F As Form In OpenForms()
            If TypeOf F Is MarketWatch Then CType(F, MarketWatch).UpdateBcastBidOffer(Token, Exch, ExchType)
        Next
    End Sub

    Private Function DepthFor(ByVal Token As UInteger, ByVal Exch As Byte, ByVal ExchType As Byte) As ArrayList
        Dim alDepth As New ArrayList
        For Each F As Form In OpenForms()
            If TypeOf F Is FrmNewMarketDepth Then
                With CType(F, FrmNewMarketDepth).MarketDepth
                    If .TokenNo = CStr(Token) And .Exchange = Chr(Exch) And .ExchType = Chr(ExchType) Then alDepth.Add(CType(F, FrmNewMarketDepth).MarketDepth)
                End With
            ElseIf TypeOf F Is GlobalBuySell Then
                With CType(F, GlobalBuySell).MarketDepthControl1
                    If .TokenNo = CStr(Token) And .Exchange = Chr(Exch) And .ExchType = Chr(ExchType) Then alDepth.Add(CType(F, GlobalBuySell).MarketDepthControl1)
                End With
            ElseIf TypeOf F Is MarketWatch Then
                ' the Best-5 pane of the watch's scrip detail, on its selected scrip
                With CType(F, MarketWatch).MyMarketDpth
                    If .TokenNo = CStr(Token) And .Exchange = Chr(Exch) And .ExchType = Chr(ExchType) Then alDepth.Add(CType(F, MarketWatch).MyMarketDpth)
                End With
            End If
        Next
        Return alDepth
    End Function

    Public Sub UseBcast_UDP(ByVal objStr As Custom.FullTickData, ByVal objBcastData As BcastData, ByVal objPrevBcastData As BcastData)
        ShowRate(objStr.Token, Chr(objStr.Exch), Chr(objStr.ExchType), objBcastData.UseInTickList)
    End Sub

    Public Sub UseBcastBseTL(ByVal objBseTouchLine As MCastTransmit.CashNSE_Trans.BseTouchline, ByVal objBcastData As BcastData)
        ShowRate(CUInt(objBseTouchLine.Token), Chr(objBseTouchLine.Exch), Chr(objBseTouchLine.ExchType), objBcastData.UseInTickList)
    End Sub

    Public Sub UseBidOffer1(ByVal objBestBidOff1 As MCastTransmit.CashNSE_Trans.Best1BO)
        ShowBidOffer(objBestBidOff1.Token, Chr(objBestBidOff1.Exch), Chr(objBestBidOff1.ExchType))
    End Sub

    Public Sub UseBidOffer1_VSAT(ByVal objBestBidOff1 As MCastTransmit.CashNSE_Trans.Best1BO_VSAT)
        ShowBidOffer(objBestBidOff1.Token, Chr(objBestBidOff1.Exch), Chr(objBestBidOff1.ExchType))
    End Sub

    Public Sub ShowBidOff(ByVal objBidOff As MCastTransmit.CashNSE_Trans.CashNSE_BidOffer)
        For Each objDepth As MarketDepthControl In DepthFor(objBidOff.Token, objBidOff.Exch, objBidOff.ExchType)
            objDepth.PopulateDataCash(objBidOff)
        Next
    End Sub

    Public Sub ShowBidOff_VSAT(ByVal objBidOff As MCastTransmit.CashNSE_Trans.CashNSE_BidOffer_New)
        For Each objDepth As MarketDepthControl In DepthFor(objBidOff.Token, objBidOff.Exch, objBidOff.ExchType)
            objDepth.PopulateDataCash_VSAT(objBidOff)
        Next
    End Sub

    Public Sub ShowOI(ByVal objOIData As MCastTransmit.CashNSE_Trans.FnoNSE_OI)
        For Each F As Form In OpenForms()
            If TypeOf F Is MarketWatch Then
                Dim iRow As Integer = CType(F, MarketWatch).m_ScripCodes1.IndexOf(CStr(objOIData.Token))
                If iRow >= 0 Then CType(F, MarketWatch).UpdateOpenInt(iRow + 1, CUInt(objOIData.OpenInterest))
            End If
        Next
        For Each objDepth As MarketDepthControl In DepthFor(objOIData.Token, objOIData.Exch, objOIData.ExchType)
            objDepth.PopulateDataFNO(objOIData)
        Next
    End Sub

    Public Sub ShowIndices(ByVal objIndex As MCastTransmit.Indices_Trans.NSEIndices, ByVal sExch As Char, ByVal sExchType As Char)
        Dim objData As New IndicesData
        objData.IndicesID = objIndex.IndexID
        objData.IndexValue = objIndex.IndexValue / 100
        objData.ClosingIndex = objIndex.ClosingIndex / 100
        objData.NoOfUpMove = objIndex.NoOfUpMoves
        objData.NoOfDownMove = objIndex.NoOfDownMoves
        objData.tTime = MyFunc.SecondsFrom6AMToDt(objIndex.Time, LoginDt)
        objData.Change = objData.IndexValue - objData.ClosingIndex
        If objData.ClosingIndex <> 0 Then objData.PChange = objData.Change / objData.ClosingIndex
        If Not frmMDI Is Nothing Then frmMDI.UpdateIndices(objData)
        If Not frmMDI Is Nothing AndAlso Not frmMDI.objAddIndices Is Nothing AndAlso Not frmMDI.objAddIndices.IsDisposed Then frmMDI.objAddIndices.UpdateIndices(objData)
    End Sub

    Public Sub ShowNSECashGenMsg(ByVal objMsg As MCastTransmit.CashNSE_Trans.CashNSE_GenMsg)
        If Not frmMsg Is Nothing Then frmMsg.nsecashgenmsg(objMsg.BroadcastMessage)
    End Sub

End Class
