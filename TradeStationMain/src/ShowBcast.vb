''' <summary>
''' Hands each broadcast record on to the windows that show it: every open market watch, the
''' market depth and combined snap windows of the scrip, the index window and the index toolbar.
''' Prices arrive as integers in paise (1/10000 rupee for MCX-SX and BSE currency, 1/10^7 for
''' NSE currency).
''' </summary>
Public Class ShowBcast

    ''' <summary>
    ''' Rates are divided by this to get rupees. Only currency records ('U') use a larger scale,
    ''' 10^7 when the exchange is 'N' and 10000 otherwise; every other segment uses 100. For
    ''' example, a BSE cash LastRate of 12345 becomes 123.45.
    ''' </summary>
    Private Shared Function Divider(ByVal Exch As Char, ByVal ExchType As Char) As Double
        If ExchType = "U"c Then Return IIf(Exch = "N"c, 10000000, 10000)
        Return 100
    End Function

    ''' <summary>
    ''' Gathers every market watch that should see a broadcast. The list is empty when there is no
    ''' MDI parent and no temporary watch.
    ''' </summary>
    Private Shared Function MarketWatches() As List(Of MarketWatch)
        Dim lst As New List(Of MarketWatch)
        If frmMDI IsNot Nothing Then
            For Each frm As Form In frmMDI.MdiChildren
                If TypeOf frm Is MarketWatch Then lst.Add(CType(frm, MarketWatch))
            Next
        End If
        ' The temporary watch may also be an MDI child, so Contains keeps it from being updated
        ' twice.
        If frmMarketWatchTemp IsNot Nothing AndAlso Not lst.Contains(frmMarketWatchTemp) Then lst.Add(frmMarketWatchTemp)
        ' Closed windows can still be referenced by the temporary field, so disposed ones are
        ' dropped before any caller touches their grid.
        lst.RemoveAll(Function(mw) mw.IsDisposed)
        Return lst
    End Function

    ''' <summary>
    ''' The grid row of the scrip in a market watch, or -1.
    ''' </summary>
    Private Shared Function RowOf(ByVal mw As MarketWatch, ByVal Token As Long, ByVal Exch As Char, ByVal ExchType As Char) As Integer
        With mw.Grid
            ' The scan starts at Rows.Fixed so header rows are never matched, and it returns the
            ' first row whose token, exchange and segment all agree.
            For iRow As Integer = .Rows.Fixed To .Rows.Count - 1
                ' Each cell is compared as text, so the token is turned into a string rather than
                ' the cell into a number.
                If CStr(.Rows(iRow)(MarketWatch.cTOKEN)) = CStr(Token) AndAlso CStr(.Rows(iRow)(MarketWatch.cEXCH)) = Exch AndAlso CStr(.Rows(iRow)(MarketWatch.cEXCHTYPE)) = ExchType Then Return iRow
            Next
        End With
        Return -1
    End Function

    ''' <summary>
    ''' The depth windows (market depth, combined snap) now showing the scrip.
    ''' </summary>
    Private Shared Function DepthWindows(ByVal Token As Long, ByVal Exch As Char, ByVal ExchType As Char) As List(Of FrmNewMarketDepth)
        Dim lst As New List(Of FrmNewMarketDepth)
        ' Both depth windows are checked. The exchange matches when the window's exchange text
        ' begins with the record's exchange letter.
        For Each frm As FrmNewMarketDepth In New FrmNewMarketDepth() {frmMarketDep, frmCombinedSnapWindow}
            If frm IsNot Nothing AndAlso Not frm.IsDisposed AndAlso frm.TokenNo = CStr(Token) AndAlso frm.Exchange.StartsWith(Exch) AndAlso frm.ExchType = ExchType Then lst.Add(frm)
        Next
        Return lst
    End Function

    Private Sub ShowTick(ByVal Token As Long, ByVal Exch As Char, ByVal ExchType As Char, ByVal LastRate As Double, ByVal LastQty As Long, ByVal TotalQty As Long, ByVal High As Double, ByVal Low As Double, ByVal Open As Double, ByVal PClose As Double, ByVal AvgRate As Double, ByVal dtTime As Date, ByVal BidQty As Long, ByVal BidRate As Double, ByVal OffQty As Long, ByVal OffRate As Double, ByVal TBidQ As Long, ByVal TOffQ As Long)
        ' Every watch gets the full tick with no row lookup here, unlike the bid/offer and
        ' open-interest paths, which send only to watches that hold the scrip.
        For Each mw As MarketWatch In MarketWatches()
            mw.UpdateBcastF1(CUInt(Token), Exch, ExchType, LastRate, LastQty, TotalQty, High, Low, Open, PClose, AvgRate, dtTime, BidQty, BidRate, OffQty, OffRate, TBidQ, TOffQ)
        Next
        For Each frm As FrmNewMarketDepth In DepthWindows(Token, Exch, ExchType)
            ' Depth windows receive the time already formatted as "HH:mm:ss" text and no bid/offer
            ' fields.
            frm.PopulateOtherLabels(CUInt(Token), Exch, ExchType, LastRate, LastQty, PClose, High, Open, TotalQty, Low, AvgRate, Format(dtTime, "HH:mm:ss"))
        Next
    End Sub

    Private Sub ShowBestBidOffer(ByVal Token As Long, ByVal Exch As Char, ByVal ExchType As Char, ByVal BidQty As Long, ByVal BidRate As Double, ByVal OffQty As Long, ByVal OffRate As Double, ByVal TBidQ As Long, ByVal TOffQ As Long)
        For Each mw As MarketWatch In MarketWatches()
            Dim iRow As Integer = RowOf(mw, Token, Exch, ExchType)
            ' The row found here is passed on, so UpdateBcastBidOffer is called only for watches
            ' that contain the scrip.
            If iRow >= 0 Then mw.UpdateBcastBidOffer(CUInt(Token), Exch, ExchType, BidQty, BidRate, OffQty, OffRate, TBidQ, TOffQ, iRow)
        Next
    End Sub

    ''' <summary>
    ''' A full tick (last trade, day's prices, best bid and offer).
    ''' </summary>
    Public Sub UseBcast_UDP(ByVal Rec As Custom.FullTickData)
        Try
            Dim Exch As Char = Chr(Rec.Exch), ExchType As Char = Chr(Rec.ExchType)
            ' Every rate below is scaled by the same divider. Quantities pass through unscaled.
            Dim p As Double = Divider(Exch, ExchType)
            ' The record's Time is turned into a date with LoginDt before it reaches the windows.
            ShowTick(Rec.Token, Exch, ExchType, Rec.LastRate / p, Rec.LastQty, Rec.TotalQty, Rec.High / p, Rec.Low / p, Rec.OpenRate / p, Rec.PClose / p, Rec.AvgRate / p,
                     Functions.MyFunc.SecondsFrom6AMToDt(Rec.Time, LoginDt), Rec.BidQty, Rec.BidRate / p, Rec.OffQty, Rec.OffRate / p, Rec.TBidQ, Rec.TOffQ)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A BSE touchline: last trade and best bid and offer; the day's other prices stay as shown.
    ''' </summary>
    Public Sub UseBcastBseTL(ByVal Rec As MCastTransmit.CashNSE_Trans.BseTouchline)
        Try
            Dim Exch As Char = Chr(Rec.Exch), ExchType As Char = Chr(Rec.ExchType)
            Dim p As Double = Divider(Exch, ExchType)
            For Each mw As MarketWatch In MarketWatches()
                ' Only market watches are updated from a touchline; depth windows are not.
                mw.UpdateTuchLine(CUInt(Rec.Token), Exch, ExchType, Rec.LastRate / p, Rec.LastQty, Rec.TotalQty, Functions.MyFunc.SecondsFrom6AMToDt(Rec.Time, LoginDt), Rec.BidQty, Rec.BidRate / p, Rec.OffQty, Rec.OffRate / p)
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub UseBidOffer1(ByVal Rec As MCastTransmit.CashNSE_Trans.Best1BO)
        Try
            ' Handled the same way as UseBidOffer1_VSAT; the two differ only in record type.
            Dim p As Double = Divider(Chr(Rec.Exch), Chr(Rec.ExchType))
            ShowBestBidOffer(Rec.Token, Chr(Rec.Exch), Chr(Rec.ExchType), Rec.BidQty, Rec.BidRate / p, Rec.OffQty, Rec.OffRate / p, Rec.TBidQ, Rec.TOffQ)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub UseBidOffer1_VSAT(ByVal Rec As MCastTransmit.CashNSE_Trans.Best1BO_VSAT)
        Try
            Dim p As Double = Divider(Chr(Rec.Exch), Chr(Rec.ExchType))
            ShowBestBidOffer(Rec.Token, Chr(Rec.Exch), Chr(Rec.ExchType), Rec.BidQty, Rec.BidRate / p, Rec.OffQty, Rec.OffRate / p, Rec.TBidQ, Rec.TOffQ)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Five best bids and offers: the depth windows of the scrip.
    ''' </summary>
    Public Sub ShowBidOff(ByVal Rec As MCastTransmit.CashNSE_Trans.CashNSE_BidOffer)
        Try
            For Each frm As FrmNewMarketDepth In DepthWindows(Rec.Token, Chr(Rec.Exch), Chr(Rec.ExchType))
                ' The raw record is passed on unscaled, so any price scaling is left to
                ' PopulateDataCash.
                frm.MarketDepth.PopulateDataCash(Rec)
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Open interest: the market watch column and the depth windows.
    ''' </summary>
    Public Sub ShowOI(ByVal Rec As MCastTransmit.CashNSE_Trans.FnoNSE_OI)
        Try
            For Each mw As MarketWatch In MarketWatches()
                Dim iRow As Integer = RowOf(mw, Rec.Token, Chr(Rec.Exch), Chr(Rec.ExchType))
                ' Open interest is written without scaling.
                If iRow >= 0 Then mw.UpdateOpenInt(iRow, Rec.OpenInterest)
            Next
            For Each frm As FrmNewMarketDepth In DepthWindows(Rec.Token, Chr(Rec.Exch), Chr(Rec.ExchType))
                frm.PopulateDataFNO(Rec)
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' An index value: BIndex, the index window, the index toolbar and market-watch rows of the
    ''' index scrip. Change is against the previous close, per cent change as a fraction.
    ''' </summary>
    Public Sub ShowIndices(ByVal Rec As MCastTransmit.Indices_Trans.NSEIndices, ByVal Exch As Char, ByVal ExchType As Char)
        Try
            Dim iIndexID As Integer = Rec.IndexID
            Dim objIndex As IndexMasterHash = g_HashIndexId(CStr(iIndexID))
            Dim dDivider As Double = 100
            ' The index's own divider is used only when it parses to a positive number; otherwise
            ' 100 applies. For example, IndexValue 1852340 with divider 100 gives 18523.40.
            If objIndex IsNot Nothing AndAlso Val(objIndex.Divider) > 0 Then dDivider = Val(objIndex.Divider)
            Dim dValue As Double = Rec.IndexValue / dDivider, dClose As Double = Rec.ClosingIndex / dDivider
            Dim dChange As Double = dValue - dClose
            ' With a close of 18400 and a value of 18523.40, the change is 123.40 and PChange is
            ' about 0.0067. A zero close gives 0.
            Dim dPChange As Double = IIf(dClose <> 0, dChange / dClose, 0)
            ' Index ID 99 is stored in BIndex slot 8; every other ID uses its own value as the
            ' slot.
            Dim mIndex As Integer = IIf(iIndexID = 99, 8, iIndexID)
            ' IDs outside BIndex's bounds skip the array but still reach the toolbar and windows
            ' below.
            If mIndex >= 0 And mIndex <= BIndex.GetUpperBound(0) Then
                ' The flag is compared with the stored value before it is overwritten: 0 when the
                ' new value is equal or higher, 1 when it is lower.
                BIndex(mIndex).UPDownFlag = IIf(BIndex(mIndex).IndexValue <= dValue, 0, 1)
                BIndex(mIndex).IndexValue = dValue
                BIndex(mIndex).Change = dChange
                BIndex(mIndex).PChange = dPChange
            End If
            ' Without the MDI parent no window can be reached, but BIndex has already been
            ' updated.
            If frmMDI Is Nothing Then Exit Sub
            frmMDI.UpdateIndicesToolbar(iIndexID, dValue, dChange, dPChange)
            Dim fIndices As frmIndices = frmMDI.objAddIndices
            ' BeginInvoke needs a window handle, so the form must be created and not disposed. The
            ' update is queued to the form's thread rather than run here.
            If fIndices IsNot Nothing AndAlso Not fIndices.IsDisposed AndAlso fIndices.IsHandleCreated Then
                fIndices.BeginInvoke(New Action(Sub() fIndices.UpdateIndices(dValue, mIndex, dChange, dPChange)))
            End If
            ' Only indices whose master entry has a nonzero ScripCode appear as market-watch rows,
            ' so the rest stop here.
            If objIndex Is Nothing OrElse Val(objIndex.ScripCode) = 0 Then Exit Sub
            For Each mw As MarketWatch In MarketWatches()
                ' The index's scrip code stands in for a token when its row is looked up, together
                ' with the exchange and segment passed in by the caller.
                Dim iRow As Integer = RowOf(mw, CLng(Val(objIndex.ScripCode)), Exch, ExchType)
                If iRow >= 0 Then mw.UpdateIndiceScrip(dValue, dClose, iRow, dChange, dPChange, Functions.MyFunc.SecondsFrom6AMToDt(Rec.Time, LoginDt))
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
