' Applies live market-broadcast ticks to the rows of the market-watch grid, with one handler each
' for full ticks, touchline ticks, premium recalculation and bid/offer updates. A row is found by
' the position of the key "ScripCode|Exch|ExchType" in m_ScripCodes1, plus one to give the grid
' row. The public UpdateTuchLine, UpdatePremium and UpdateBcastBidOffer marshal onto the form's
' thread with Invoke; the NotInvoke and NonInvoke variants write to the grid directly, so they
' must already run on that thread. Premiums pair a derivative token with a cash token stored at
' the same position in g_DeriPremiumScrip and g_CashPremiumScrip, and read the latest rate of the
' other leg from alBCastdata1. After an update, the scrip detail is refilled with
' FillDateInScripDetail when the row matches m_ExtendScrip.
Partial Public Class MarketWatch
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Column keys used to index grid rows and columns by name, so cell access does not depend on
    ''' column order.
    ''' </summary>
    Public Const cEXCH As String = "Exch"
    Public Const cTOKEN As String = "Token"
    Public Const cSYMBOL As String = "Symbol"
    Public Const cLASTRATE As String = "Last Rate"
    Public Const cTIME As String = "Time"
    Public Const cPCHG As String = "%Chg"
    Public Const cCHANGE As String = "Change"
    Public Const cLASTQTY As String = "Last Qty"
    Public Const cOPEN As String = "Open"
    Public Const cHIGH As String = "High"
    Public Const cLOW As String = "Low"
    Public Const cPRCLOSE As String = "PClose"
    Public Const cWAVGRATE As String = "WAvgRt"
    Public Const cTOTQTY As String = "Total Qty"
    Public Const cVALUE As String = "Value"
    Public Const cTotalBidQty As String = "Total Bid Qty"
    Public Const cTotalOffQty As String = "Total Off Qty"
    Public Const cPremium As String = "%Premium"
    Public Const cExpiry As String = "Expiry"
    Public Const cLotSize As String = "Lot Size"


    ''' <summary>
    ''' Handles a full broadcast tick for one scrip and writes its rates, quantities, turnover
    ''' value, % change and premium into the matching grid row; this method does not marshal
    ''' threads.
    ''' </summary>
    Public Sub UpdateBcastF1_NotInvoke(ByVal ScripCode As UInteger, ByVal Exch As Char, ByVal ExchType As Char, ByVal LastRate As Double, _
                                ByVal LastQty As Long, ByVal TotalQty As Long, ByVal HeighRate As Double, ByVal LowRate As Double, _
                                ByVal OpenRate As Double, ByVal CloseRate As Double, ByVal AvgRate As Double, ByVal Time As Date, _
                                ByVal BidQty As Long, ByVal BidRate As Double, ByVal OffQty As Long, ByVal OffRate As Double, _
                                ByVal TotalBidQty As Long, ByVal TotalOffQty As Long)
        Try
            Dim iIndex As Integer, sPriceFormat As String = "#0.00", iDeriPremiumIndex As Integer = 0, iCashIndex As Integer
            Dim dLastValue As Double, dPrevClose As Double = 0, iCashRow As Integer
            Dim sValueFilter As String, drScripDetail() As DataRow, sFilter() As String, dStockChg As Double = 0, iCashToken As Integer
            Dim BCast_Data As BcastData

            ' Grid row = list position + 1, so index 0 in m_ScripCodes1 maps to grid row 1.
            iIndex = m_ScripCodes1.IndexOf(ScripCode & "|" & Exch & "|" & ExchType)
            If iIndex < 0 Then Exit Sub

            iIndex += 1

            Dim dr As C1.Win.C1FlexGrid.Row

            ' Guards against m_ScripCodes1 and the grid falling out of step: a tick is never
            ' written onto a row whose Token differs, and the mismatch is logged instead.
            If (Grid.Rows(iIndex)(cTOKEN) <> ScripCode) Then
                dr = Grid.Rows(iIndex)
                ErrorLog("Wrong Tick in market watch : Current row Detail : " & dr.Item(cEXCH) & "," & dr.Item(cTOKEN) & "," & dr.Item(cLASTRATE) & "," & dr.Item(cPRCLOSE), "BroadCast Detail : " & Exch & "," & ScripCode & "," & LastRate & "," & CloseRate)
                Exit Sub
            End If


            ' Scrips with ExchType "U" are shown to four decimals; every other scrip uses two.
            If ExchType = "U" Then
                sPriceFormat = "##0.0000"
            End If
            m_dtLastScripUpdate = Time

            ' Exch "M", and Exch "N" with ExchType "X", scale the turnover value by lot size and
            ' by the scrip master's price fractions, and their Time only updates when the Expiry
            ' cell is set; all other scrips always update Time and use AvgRate*TotalQty/1000.
            If (Exch = "M") Or (Exch = "N" And ExchType = "X") Then

                sValueFilter = "ScripCode='" & ScripCode & "' AND Exch='" & Exch & "'"

                sValueFilter = sValueFilter & " AND ExchType='" & ExchType & "'"

                drScripDetail = GetDataRow(g_DSScripMaster, sValueFilter, "")

                If (drScripDetail.GetUpperBound(0) >= 0) Then

                    If Exch = "M" Then
                        ' Example: AvgRate 100, price and general fractions 1/1, TotalQty 50, Lot
                        ' Size 10 gives 100*50*10/1000 = 50.00.
                        Grid.Rows(iIndex)(cVALUE) = Format(AvgRate * (drScripDetail(0)("PriceNumerator") / drScripDetail(0)("PriceDenominator")) * TotalQty * Grid.Rows(iIndex)(cLotSize) _
                                    * (drScripDetail(0)("GeneralNumerator") / drScripDetail(0)("GeneralDenumerator")) / 1000, sPriceFormat)
                    ElseIf (Exch = "N" And ExchType = "X") Then
                        Grid.Rows(iIndex)(cVALUE) = Format(AvgRate * (drScripDetail(0)("PriceNumerator") / drScripDetail(0)("PriceDenominator")) * TotalQty * Grid.Rows(iIndex)(cLotSize) / 1000, sPriceFormat)
                    End If
                Else
                    ' Used when no scrip master row matched the filter, so lot size is the only
                    ' multiplier.
                    Grid.Rows(iIndex)(cVALUE) = Format(AvgRate * TotalQty * CDbl(Grid.Rows(iIndex)(cLotSize)) / 1000, sPriceFormat)
                End If

                If Grid.Rows(iIndex)(cExpiry) IsNot Nothing Then
                    Grid.Rows(iIndex)(cTIME) = Format(Time, "HH:mm:ss")
                End If
            Else
                Grid.Rows(iIndex)(cTIME) = Format(Time, "HH:mm:ss")
                Grid.Rows(iIndex)(cVALUE) = Format(AvgRate * TotalQty / 1000, sPriceFormat)
            End If

            Grid.Rows(iIndex)(cLASTQTY) = LastQty
            ' Cell colours are set before the new values are written, because getBColorMW compares
            ' the cell's current value with the incoming rate.
            Grid.SetCellStyle(iIndex, Grid.Cols(cHIGH).Index, getBColorMW(Grid.Rows(iIndex)(cHIGH), HeighRate, iIndex))
            Grid.SetCellStyle(iIndex, Grid.Cols(cLOW).Index, getBColorMW(Grid.Rows(iIndex)(cLOW), LowRate, iIndex))
            Grid.SetCellStyle(iIndex, Grid.Cols(cLASTRATE).Index, getBColorMW(Grid.Rows(iIndex)(cLASTRATE), LastRate, iIndex))

            Grid.Rows(iIndex)(cHIGH) = Format(HeighRate, sPriceFormat)
            Grid.Rows(iIndex)(cLOW) = Format(LowRate, sPriceFormat)
            Grid.Rows(iIndex)(cOPEN) = Format(OpenRate, sPriceFormat)
            Grid.Rows(iIndex)(cPRCLOSE) = Format(CloseRate, sPriceFormat)
            Grid.Rows(iIndex)(cWAVGRATE) = Format(AvgRate, sPriceFormat)
            Grid.Rows(iIndex)(cLASTRATE) = Format(LastRate, sPriceFormat)

            ' Change is written only when both rates are positive, so a missing last or close rate
            ' leaves the previous Change in place.
            If LastRate > 0 And CloseRate > 0 Then
                Grid.Rows(iIndex)(cCHANGE) = Format((LastRate - CloseRate), sPriceFormat)
            End If

            Grid.Rows(iIndex)(cTOTQTY) = TotalQty

            ' Update Bid Offer data
            UpdateBidOffer(iIndex, BidQty, BidRate, OffQty, OffRate, TotalBidQty, TotalOffQty, ExchType)

            ' Reads the close back from the grid cell just written, so % change uses the
            ' displayed, rounded value.
            dPrevClose = Grid.Rows(iIndex)(cPRCLOSE)

            If Grid.Cols(cIndicator).Visible = True Then
                Grid.Rows(iIndex)(cIndicator) = getIconMW(dPrevClose, LastRate)
            End If

            'update % change in Grid according to PrevClose
            If dPrevClose = 0 Then
                Grid.Rows(iIndex)(cPCHG) = 0.0
            ElseIf LastRate > 0 Then
                ' Example: PClose 200, Last Rate 210 gives (210-200)/200*100 = 5.00.
                dLastValue = Grid.Rows(iIndex)(cLASTRATE) - dPrevClose
                Grid.Rows(iIndex)(cPCHG) = Format((dLastValue / dPrevClose * 100), sPriceFormat)
            End If

            ' Derivative leg: the cash token sits at the same position in g_CashPremiumScrip, and
            ' its latest tick is keyed as token & Exch & "C".
            If g_DeriPremiumScrip.IndexOf(CInt(ScripCode)) > -1 Then

                iDeriPremiumIndex = g_DeriPremiumScrip.IndexOf(CInt(ScripCode))

                iCashToken = CInt(g_CashPremiumScrip.Item(iDeriPremiumIndex))

                ' Without a cash tick or a positive own rate the premium is left unchanged, but
                ' the detail panel is still refreshed before exiting.
                If alBCastdata1.ContainsKey(iCashToken & Exch & "C") = False Then
                    If (m_ExtendScrip = Exch & ExchType & ScripCode) Then
                        FillDateInScripDetail(iIndex)
                    End If
                    Exit Sub
                End If

                BCast_Data = CType(alBCastdata1.Item(iCashToken & Exch & "C"), BcastData)
                sFilter = Split(Grid.Rows(iIndex)(cSYMBOL), " ")

                If CDbl(Grid.Rows(iIndex)(cLASTRATE)) <= 0 Then
                    If (m_ExtendScrip = Exch & ExchType & ScripCode) Then
                        FillDateInScripDetail(iIndex)
                    End If
                    Exit Sub
                End If

                ' A symbol that splits into more than five space-separated parts has its last part
                ' parsed as a number and added to the derivative rate before comparing with the
                ' cash rate.
                If sFilter.GetUpperBound(0) > 4 Then
                    dStockChg = CDbl(Grid.Rows(iIndex)(cLASTRATE)) + CDbl(sFilter(sFilter.GetUpperBound(0))) - BCast_Data.LastRate
                    ' Example: derivative 105, no extra part, cash 100 gives (105-100)/100*100 =
                    ' 5.0000.
                    Grid.Rows(iIndex)(cPremium) = Format((dStockChg / BCast_Data.LastRate) * 100, "##0.0000")
                Else
                    dStockChg = (CDbl(Grid.Rows(iIndex)(cLASTRATE)) - BCast_Data.LastRate)
                    Grid.Rows(iIndex)(cPremium) = Format((dStockChg / BCast_Data.LastRate) * 100, "##0.0000")
                End If

            ElseIf g_CashPremiumScrip.IndexOf(CInt(ScripCode)) > -1 Then

                iCashIndex = g_CashPremiumScrip.IndexOf(CInt(ScripCode))

                ' Each branch advances with IndexOf starting at iCashIndex + 1; when no further
                ' occurrence exists, IndexOf returns -1 and the loop ends.
                While (iCashIndex >= 0)

                    ' Despite its name, this variable holds the derivative token, which is then
                    ' looked up with ExchType "D".
                    iDeriPremiumIndex = CInt(g_DeriPremiumScrip.Item(iCashIndex))

                    iCashRow = m_ScripCodes1.IndexOf(iDeriPremiumIndex & "|" & Exch & "|" & "D")

                    If iCashRow < 0 Then

                        iCashIndex = g_CashPremiumScrip.IndexOf(CInt(ScripCode), iCashIndex + 1)

                        Continue While

                    Else

                        iCashRow += 1

                        ' A derivative is skipped when it has no stored "D" tick or its grid rate
                        ' is not positive.
                        If iCashRow < 0 Or Not alBCastdata1.ContainsKey(iDeriPremiumIndex & Exch & "D") Or CDbl(Grid.Rows(iCashRow)(cLASTRATE)) <= 0 Then

                            iCashIndex = g_CashPremiumScrip.IndexOf(CInt(ScripCode), iCashIndex + 1)

                            Continue While

                        End If

                        BCast_Data = CType(alBCastdata1.Item(iDeriPremiumIndex & Exch & "D"), BcastData)

                        sFilter = Split(Grid.Rows(iCashRow)(cSYMBOL), " ")
                        If sFilter.GetUpperBound(0) > 4 Then
                            ' Mirrors the derivative-leg formula but uses the derivative's stored
                            ' tick and this cash row's rate as the base.
                            dStockChg = BCast_Data.LastRate + CDbl(sFilter(sFilter.GetUpperBound(0))) - CDbl(Grid.Rows(iIndex)(cLASTRATE))
                            Grid.Rows(iCashRow)(cPremium) = Format((dStockChg / CDbl(Grid.Rows(iIndex)(cLASTRATE))) * 100, "##0.0000")
                        Else
                            dStockChg = BCast_Data.LastRate - CDbl(Grid.Rows(iIndex)(cLASTRATE))
                            Grid.Rows(iCashRow)(cPremium) = Format((dStockChg / CDbl(Grid.Rows(iIndex)(cLASTRATE))) * 100, "##0.0000")
                        End If

                        iCashIndex = g_CashPremiumScrip.IndexOf(CInt(ScripCode), iCashIndex + 1)

                    End If

                End While

            End If

            ' Keeps the detail panel in step when this scrip is the one currently shown there.
            If (m_ExtendScrip = Exch & ExchType & ScripCode) Then
                FillDateInScripDetail(iIndex)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Handles a lighter touchline tick that carries no open, high, low, close or total bid/offer
    ''' quantities, so those cells keep their previous values.
    ''' </summary>
    Public Sub UpdateTuchLine(ByVal ScripCode As UInteger, ByVal Exch As Char, ByVal ExchType As Char, ByVal LastRate As Double, _
                                ByVal LastQty As Long, ByVal TotalQty As Long, ByVal Time As Date, _
                                ByVal BidQty As Long, ByVal BidRate As Double, _
                                ByVal OffQty As Long, ByVal OffRate As Double)

        ' 28/09/2009 :  function which is invoke when second tuch line broadcast is receive
        Try

            ' Called from a non-UI thread, it re-enters itself on the form's thread through Invoke
            ' and returns.
            If Me.InvokeRequired = True Then
                Dim d As New cbUpdateTuchLine(AddressOf UpdateTuchLine)
                Me.Invoke(d, New Object() {ScripCode, Exch, ExchType, LastRate, LastQty, TotalQty, Time, BidQty, BidRate, OffQty, OffRate})
                Exit Sub
            End If


            Dim iIndex As Integer
            Dim sfilter As String

            Dim Difference As Double = 0
            Dim PrevClose As Double = 0

            iIndex = m_ScripCodes1.IndexOf(ScripCode & "|" & Exch & "|" & ExchType)

            If iIndex < 0 Then Exit Sub


            If Grid Is Nothing Then Exit Sub
            iIndex += 1

            sfilter = ""

            ' Refreshes the header with an empty filter on every tick.
            MyHeaderText(sfilter)


            Grid.Rows(iIndex)(cLASTQTY) = LastQty

            Grid.SetCellStyle(iIndex, Grid.Cols(cLASTRATE).Index, getBColorMW(Grid.Rows(iIndex)(cLASTRATE), LastRate, iIndex))

            ' The indicator icon is chosen before the last rate is overwritten, because getIconMW
            ' receives the old grid value as its first argument.
            Grid.Rows(iIndex)(cIndicator) = getIconMW(Grid.Rows(iIndex)(cLASTRATE), LastRate)
            Grid.Rows(iIndex)(cLASTRATE) = Format(LastRate, IIf(ExchType = "U", "##0.0000", "##0.00"))

            If LastRate > 0 And Grid.Rows(iIndex)(cPRCLOSE) > 0 Then
                Grid.Rows(iIndex)(cCHANGE) = Format(LastRate - Grid.Rows(iIndex)(cPRCLOSE), IIf(ExchType = "U", "##0.0000", "##0.00"))
            End If

            Grid.Rows(iIndex)(cTOTQTY) = TotalQty

            ' The touchline has no total bid/offer quantities, so the values already in the grid
            ' are passed back unchanged.
            UpdateBidOffer(iIndex, BidQty, BidRate, OffQty, OffRate, CLng(Grid.Rows(iIndex)(cTotalBidQty)), CLng(Grid.Rows(iIndex)(cTotalOffQty)), ExchType)

            PrevClose = Grid.Rows(iIndex)(cPRCLOSE)

            If PrevClose = 0 Then
                Grid.Rows(iIndex)(cPCHG) = 0.0
            ElseIf LastRate > 0 Then
                Difference = Grid.Rows(iIndex)(cLASTRATE) - PrevClose
                ' Always two decimals here, even for ExchType "U", unlike the full-tick handler.
                Grid.Rows(iIndex)(cPCHG) = Format((Difference / PrevClose * 100), "##0.00")
            End If


            If (m_ExtendScrip = Exch & ExchType & ScripCode) Then
                FillDateInScripDetail(iIndex)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Marshals a premium recalculation onto the form's thread; when the handle is not yet created
    ''' or the form is disposed, the request is dropped.
    ''' </summary>
    Public Sub UpdatePremium(ByVal ScripCode As UInteger, ByVal Exch As Char, ByVal ExchType As Char)
        Try
            Dim d As New cbUpdatePremium(AddressOf UpdatePremium_NonInvoke)
            If Me.IsHandleCreated AndAlso Not Me.IsDisposed Then
                Me.Invoke(d, New Object() {ScripCode, Exch, ExchType})
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the premium of a derivative row from its own last rate and the latest stored cash
    ''' tick, using the same formula as the derivative branch of UpdateBcastF1_NotInvoke.
    ''' </summary>
    Private Sub UpdatePremium_NonInvoke(ByVal ScripCode As UInteger, ByVal Exch As Char, ByVal ExchType As Char)

        Try
            Dim iIndex As Integer, iPremiumIndex As Integer = 0
            Dim BCast_Data As BcastData, sFilter() As String

            Dim iToken As Integer
            Dim dStockChg As Double

            iIndex = m_ScripCodes1.IndexOf(ScripCode & "|" & Exch & "|" & ExchType)
            If iIndex < 0 Then Exit Sub

            iIndex += 1

            ' Expects the scrip to be listed in g_DeriPremiumScrip, since the matching cash token
            ' is read at that same position.
            iPremiumIndex = g_DeriPremiumScrip.IndexOf(CInt(ScripCode))

            iToken = CInt(g_CashPremiumScrip.Item(iPremiumIndex))

            If alBCastdata1.ContainsKey(iToken & Exch & "C") = False Then Exit Sub

            BCast_Data = CType(alBCastdata1.Item(iToken & Exch & "C"), BcastData)
            sFilter = Split(Grid.Rows(iIndex)(cSYMBOL), " ")

            ' A non-positive last rate would give a meaningless premium, so the cell is left
            ' untouched.
            If CDbl(Grid.Rows(iIndex)(cLASTRATE)) <= 0 Then Exit Sub

            If sFilter.GetUpperBound(0) > 4 Then
                dStockChg = CDbl(Grid.Rows(iIndex)(cLASTRATE)) + CDbl(sFilter(sFilter.GetUpperBound(0))) - BCast_Data.LastRate
                Grid.Rows(iIndex)(cPremium) = Format((dStockChg / BCast_Data.LastRate) * 100, "##0.0000")
            Else
                dStockChg = (CDbl(Grid.Rows(iIndex)(cLASTRATE)) - BCast_Data.LastRate)
                Grid.Rows(iIndex)(cPremium) = Format((dStockChg / BCast_Data.LastRate) * 100, "##0.0000")
            End If


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Marshals a bid/offer update onto the form's thread through the m_UpdateBCastBidOffer
    ''' delegate, and only while the form has a live handle.
    ''' </summary>
    Public Sub UpdateBcastBidOffer(ByVal ScripCode As UInteger, ByVal Exch As Char, ByVal ExchType As Char, ByVal BidQty As Long, ByVal dBidRate As Double, _
                                            ByVal OffQty As Long, ByVal OffRate As Double, ByVal TotalBidQty As Long, _
                                            ByVal TotalOffQty As Long, ByVal RowPosition As Long)
        ' 27/09/2009 :  function which is invoke when single tuch line broadcast is receive

        Try
            If Me.IsHandleCreated AndAlso Not Me.IsDisposed Then
                Me.Invoke(m_UpdateBCastBidOffer, New Object() {ScripCode, Exch, ExchType, BidQty, dBidRate, OffQty, OffRate, TotalBidQty, TotalOffQty, RowPosition})
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Takes RowPosition as the grid row directly, with no key lookup or token check, so the caller
    ''' must supply a correct, already offset row.
    ''' </summary>
    Public Sub UpdateBcastBidOffer_NonInvoke(ByVal ScripCode As UInteger, ByVal Exch As Char, ByVal ExchType As Char, ByVal BidQty As Long, ByVal dBidRate As Double, _
                                            ByVal OffQty As Long, ByVal OffRate As Double, ByVal TotalBidQty As Long, _
                                            ByVal TotalOffQty As Long, ByVal RowPosition As Long)
        Try


            UpdateBidOffer(CInt(RowPosition), BidQty, dBidRate, OffQty, OffRate, TotalBidQty, TotalOffQty, ExchType)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

End Class
