' Fills one row of the net-position grid for the current client, one segment (cExchType) and one
' product (DelIntra), using the trades held in g_DSTradesEquity. It gathers the matching trades
' and finds which NSE and BSE scrip codes they cover. It then picks one exchange, NSE first, whose
' code drives the scrip-name, broadcast, holding and scrip-master lookups, and totals buy and sell
' quantity and value. m_NetPosDropdownText decides whether a beginning-of-day quantity and
' previous rate feed into net quantity and booked profit. Results go straight into grNetPos row
' iRowNo, the form fields nBodQty and objScripsInHash are written along the way, and the routine
' ends by calling RequestForSingleScripDetail for the chosen scrip.
Imports TradeStationMain.Report

Imports System.Data.OleDb
Imports TradeStationMain.clsWindowsFunction


Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

#Region " Declarations "


    'Net Position 

#End Region

    'Calculate Quantity and Avg Buy & Sell Rate
    Private Sub getNetPosition(ByVal cExchType As Char, ByVal UniqueKey As String, ByVal DelIntra As String, ByVal iRowNo As Integer)
        Try
            Dim strScripKey As String = ""
            Dim strFilter As String = "", i As Integer
            Dim arrScripCode As New List(Of String), myrows() As DataRow, myrowsb() As DataRow, dblTotalValue As Double = 0
            Dim lngBuyQty As Long = 0, fltBuyAvgRate As Single = 0
            Dim lngSellQty As Long = 0, dblSellValue As Double = 0, fltSellAvgRate As Single = 0, dblBodRate As Double = 0
            Dim strEx As String = "", strBseCode As String = "", dblBookedPL As Double = 0
            ' nMultiplier stays 1 unless the scrip master supplies one for a currency scrip, so
            ' equity and F&O values are never scaled.
            Dim nMultiplier As Short = 1, bcData As New BcastData
            Dim arrDeptString() As String
            Dim dblPriceNumerator As Double, dblPriceDenominator As Double, dblGeneralNumerator As Double, dblGeneralDenominator As Double, lngMktLot As Long
            ' Rows are limited to the current client, segment and product. A non-empty UniqueKey
            ' narrows them further to one key.
            strFilter = "ClientCode='" & g_ClientCode & "'"
            strFilter &= " AND ExchType='" & cExchType & "' AND delvIntra='" & DelIntra & "'"
            If UniqueKey <> "" Then
                strFilter &= " AND UniqueKey='" & UniqueKey & "'"
            End If
            myrows = GetDataRow(g_DSTradesEquity, strFilter, "")
            'Placing data in  multiple columns
            For i = 0 To myrows.GetUpperBound(0)
                If myrows.GetUpperBound(0) >= 0 Then
                    ' Collects each distinct Exch|ExchType|ScripCode triple once, so a scrip
                    ' traded many times yields a single entry.
                    If arrScripCode.IndexOf(myrows(i).Item(m_Exch) & "|" & myrows(i).Item("ExchType") & "|" & myrows(i).Item("ScripCode")) < 0 Then
                        arrScripCode.Add(Trim(myrows(i).Item(m_Exch) & "|" & myrows(i).Item("ExchType") & "|" & myrows(i).Item("ScripCode")))
                    End If
                End If
            Next
            ' Only the three known segment letters get a label; any other value leaves the segment
            ' cell untouched.
            If cExchType = "C" Then
                grNetPos.Rows(iRowNo).Cells(m_segment).Value = "Equity"
            ElseIf cExchType = "D" Then
                grNetPos.Rows(iRowNo).Cells(m_segment).Value = "F&O"
            ElseIf cExchType = "U" Then
                grNetPos.Rows(iRowNo).Cells(m_segment).Value = "Currency"
            End If
            '' Support of Multiple nse & bse scrips in the netposition 
            Dim cExch As String
            Dim cScripCodeNSE As String = "", cScripCodeBSE As String = ""
            ' If several codes exist for one exchange, the last one in the list wins. For example,
            ' entries "N|C|1234" and "B|C|500123" give the key "NC1234/BC500123".
            For i = 0 To arrScripCode.Count - 1
                arrDeptString = arrScripCode.Item(i).ToString.Split("|".ToArray)
                cExch = arrDeptString(0)
                If cExch = "N" Then
                    cScripCodeNSE = arrDeptString(2)
                ElseIf cExch = "B" Then
                    cScripCodeBSE = arrDeptString(2)
                End If
            Next
            grNetPos.Rows(iRowNo).Cells(m_key).Value = "N" & cExchType & cScripCodeNSE.Trim & "/" & "B" & cExchType & cScripCodeBSE.Trim

            ' The cell is treated as a combo box, so the Exchange column must be a combo box
            ' column or this cast throws and the catch below logs it.
            Dim grCMbobal As DataGridViewComboBoxCell = grNetPos.Rows(iRowNo).Cells(m_Exchange)
            ' When both exchanges are present NSE is chosen. strEx and strBseCode then hold the
            ' exchange letter and scrip code used by every later lookup, even when that code is
            ' the NSE one. If neither code is found, both stay empty.
            If cScripCodeNSE.Trim <> "" AndAlso cScripCodeBSE.Trim <> "" Then
                grCMbobal.Items.Add("NSE")
                grCMbobal.Items.Add("BSE")
                grCMbobal.Value = "NSE"
                strEx = "N"
                strBseCode = cScripCodeNSE
            ElseIf cScripCodeNSE.Trim <> "" AndAlso cScripCodeBSE.Trim = "" Then

                grCMbobal.Items.Add("NSE")
                grCMbobal.Value = "NSE"

                'Value Of BSE  and NSE TO ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' 
                'Nse =  N1901/BE2901
                'Bse = B1902/BE1902
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

                strEx = "N"
                strBseCode = cScripCodeNSE

            ElseIf cScripCodeNSE.Trim = "" AndAlso cScripCodeBSE.Trim <> "" Then

                grCMbobal.Items.Add("BSE")
                grCMbobal.Value = "BSE"

                'Value Of BSE  and NSE TO ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' 
                'Nse =  N1901/BE2901
                'Bse = B1902/BE1902
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''


                strEx = "B"
                strBseCode = cScripCodeBSE

            End If


            'New Code For Broadcast Data 
            If cScripCodeNSE.Length > 0 Then
                If g_RequestedScrip1.ContainsKey(cScripCodeNSE.Trim) AndAlso alBCastdata1.ContainsKey(cScripCodeNSE.Trim & "N" & cExchType) Then
                    Dim obj = alBCastdata1.Item(cScripCodeNSE.Trim & "N" & cExchType)
                    bcData = If(obj Is Nothing, New BcastData, DirectCast(obj, BcastData))
                End If
            ElseIf g_RequestedScrip1.ContainsKey(cScripCodeBSE.Trim) AndAlso alBCastdata1.ContainsKey(cScripCodeBSE.Trim & "B" & cExchType) Then
                Dim obj = alBCastdata1.Item(cScripCodeBSE.Trim & "B" & cExchType)
                bcData = If(obj Is Nothing, New BcastData, DirectCast(obj, BcastData))
            End If

            '---------------------------------------------


            strScripKey = strScripKey & strEx & cExchType & strBseCode
            If g_ScripInHash.ContainsKey(strScripKey) Then
                objScripsInHash = g_ScripInHash.Item(strScripKey)

                grNetPos.Rows(iRowNo).Cells(m_TT).Value = objScripsInHash.TradeforTrade
                grNetPos.Rows(iRowNo).Cells(m_Name).Value = objScripsInHash.Name
                grNetPos.Rows(iRowNo).Cells(m_Series).Value = objScripsInHash.Series
            End If
            grNetPos.Rows(iRowNo).Cells("Product").Value = DelIntra

            ' Because the filter above already keeps only rows of the given UniqueKey, or all rows
            ' when it is empty, the inner Do loop runs to the end of the array. The outer loop
            ' body therefore completes once with totals over every fetched row.
            If myrows.GetUpperBound(0) >= 0 Then
                For i = 0 To myrows.GetUpperBound(0)
                    lngBuyQty = 0
                    fltBuyAvgRate = 0
                    dblTotalValue = 0
                    lngSellQty = 0
                    fltSellAvgRate = 0
                    dblSellValue = 0
                    ' Adds up consecutive rows while their UniqueKey matches the argument, or every
                    ' row when the argument is empty. The
                    ' outer loop's i advances here, so each run of matching rows forms one group
                    ' with its own totals.
                    Do While UniqueKey.Trim = "" OrElse myrows(i).Item("UniqueKey").Trim = UniqueKey.Trim
                        ' Rows whose BuySell is neither B nor S add nothing. Value is accumulated
                        ' as quantity times rate per trade.
                        If myrows(i).Item(m_BuySell).ToString.ToUpper = "B" Then
                            lngBuyQty += myrows(i).Item(m_Qty)
                            dblTotalValue += CLng(myrows(i).Item(m_Qty)) * CDbl(myrows(i).Item(m_Rate))
                        ElseIf myrows(i).Item(m_BuySell).ToString.ToUpper = "S" Then
                            lngSellQty += myrows(i).Item(m_Qty)
                            dblSellValue += CLng(myrows(i).Item(m_Qty)) * CDbl(myrows(i).Item(m_Rate))
                        End If
                        i += 1
                        If i > myrows.GetUpperBound(0) Then
                            Exit Do
                        End If
                    Loop
                    ' Steps back from the row where the inner loop stopped, so the For's own
                    ' increment resumes at the first row not yet summed.
                    i -= 1
                    ' A side with zero quantity gets an average of 0 rather than a division by
                    ' zero. For example, buys of 10 at 100 and 5 at 106 give 1530 / 15 = 102. The
                    ' result is held as a Single.
                    fltBuyAvgRate = IIf(lngBuyQty = 0, 0, dblTotalValue / lngBuyQty)
                    fltSellAvgRate = IIf(lngSellQty = 0, 0, dblSellValue / lngSellQty)


                    ' In "N" mode the beginning-of-day quantity is set to 0 in both the grid and
                    ' nBodQty. For non-equity segments a previous rate is still placed in PrevRate
                    ' and dblBodRate.
                    If m_NetPosDropdownText = "N" Then
                        If cExchType = "C" Then
                            grNetPos.Rows(iRowNo).Cells(m_PrevRate).Value = 0.0
                            grNetPos.Rows(iRowNo).Cells(m_BodQty).Value = 0
                            nBodQty = 0
                        Else
                            grNetPos.Rows(iRowNo).Cells(m_BodQty).Value = 0
                            nBodQty = grNetPos.Rows(iRowNo).Cells(m_BodQty).Value
                            ' For NSE F&O and for currency, the holding's AvgRate is preferred. It
                            ' falls back to the broadcast Close when AvgRate is 0 or no holding
                            ' row exists; every other case uses Close directly.
                            If (strEx = "N" And cExchType = "D") Or cExchType = "U" Then       'Getting previous rate from holding
                                strFilter = "ClientCode='" & g_ClientCode & "' AND Exch='" & strEx & "'"
                                strFilter &= " AND ExchType='" & cExchType & "'"
                                strFilter &= " AND ScripCode='" & strBseCode & "'"
                                myrowsb = GetDataRow(g_DSHolding, strFilter, "")
                                If myrowsb.GetUpperBound(0) >= 0 Then
                                    grNetPos.Rows(iRowNo).Cells(m_PrevRate).Value = IIf(myrowsb(0).Item("AvgRate") = 0, bcData.Close, myrowsb(0).Item("AvgRate"))
                                Else
                                    grNetPos.Rows(iRowNo).Cells(m_PrevRate).Value = bcData.Close
                                End If
                            Else
                                grNetPos.Rows(iRowNo).Cells(m_PrevRate).Value = bcData.Close
                            End If
                            dblBodRate = grNetPos.Rows(iRowNo).Cells(m_PrevRate).Value
                        End If
                    End If
                    ' strScripKey is reused here as a Select filter on the first scrip-master
                    ' table. The first matching row supplies the fields read below.
                    strScripKey = "Exch='" & strEx & "' AND ExchType='" & cExchType & "' AND Scripcode='" & strBseCode & "'"
                    myrowsb = g_DSScripMaster.Tables(0).Select(strScripKey)

                    If myrowsb.GetUpperBound(0) >= 0 Then
                        If Not IsDBNull(myrowsb(0)("PriceNumerator")) Then
                            dblPriceNumerator = CDbl(myrowsb(0)("PriceNumerator"))
                        End If
                        If Not IsDBNull(myrowsb(0)("PriceDenominator")) Then
                            dblPriceDenominator = CDbl(myrowsb(0)("PriceDenominator"))
                        End If
                        If Not IsDBNull(myrowsb(0)("GeneralNumerator")) Then
                            dblGeneralNumerator = CDbl(myrowsb(0)("GeneralNumerator"))
                        End If
                        If Not IsDBNull(myrowsb(0)("GeneralDenumerator")) Then
                            dblGeneralDenominator = CDbl(myrowsb(0)("GeneralDenumerator"))
                        End If
                        ' MktLot is converted without a DBNull check, so a null value throws and
                        ' the catch at the end logs it, leaving the row partly filled.
                        lngMktLot = CLng(myrowsb(0)("MktLot"))
                        ' Only currency scrips read a Multiplier; it scales values and booked
                        ' profit further down.
                        If cExchType = "U" Then
                            nMultiplier = CShort(myrowsb(0)("Multiplier"))
                        End If
                    End If
                    grNetPos.Rows(iRowNo).Cells(m_BuyQty).Value = lngBuyQty
                    grNetPos.Rows(iRowNo).Cells(m_SellQty).Value = lngSellQty
                    ' Currency rates are shown to four decimals; other segments keep the column's
                    ' default format.
                    If cExchType = "U" Then
                        grNetPos.Rows(iRowNo).Cells(m_AvgBuyRate).Style.Format = "#0.0000"
                        grNetPos.Rows(iRowNo).Cells(m_AvgSellRate).Style.Format = "#0.0000"
                        grNetPos.Rows(iRowNo).Cells(m_AvgBuyRate).Value = CDbl(fltBuyAvgRate)
                        grNetPos.Rows(iRowNo).Cells(m_AvgSellRate).Value = CDbl(fltSellAvgRate)
                    Else
                        grNetPos.Rows(iRowNo).Cells(m_AvgBuyRate).Value = CDbl(fltBuyAvgRate)
                        grNetPos.Rows(iRowNo).Cells(m_AvgSellRate).Value = CDbl(fltSellAvgRate)
                    End If
                    grNetPos.Rows(iRowNo).Cells(m_BuyValue).Style.Format = "#,#0.00"
                    grNetPos.Rows(iRowNo).Cells(m_SellValue).Style.Format = "#,#0.00"
                    ' In "D" mode booked profit covers only the matched quantity. For example,
                    ' buying 15 at an average of 102 and selling 10 at 105 gives min(15,10) × (105
                    ' − 102) = 30, times nMultiplier for currency.
                    If m_NetPosDropdownText = "D" Then
                        If cExchType = "U" Then
                            grNetPos.Rows(iRowNo).Cells(m_BuyValue).Style.Format = "#,#0.0000"
                            grNetPos.Rows(iRowNo).Cells(m_SellValue).Style.Format = "#,#0.0000"
                            grNetPos.Rows(iRowNo).Cells(m_BuyValue).Value = dblTotalValue * nMultiplier
                            grNetPos.Rows(iRowNo).Cells(m_SellValue).Value = dblSellValue * nMultiplier
                            dblBookedPL = Math.Min(lngBuyQty, lngSellQty) * (fltSellAvgRate - fltBuyAvgRate) * nMultiplier
                        Else
                            grNetPos.Rows(iRowNo).Cells(m_BuyValue).Value = dblTotalValue
                            grNetPos.Rows(iRowNo).Cells(m_SellValue).Value = dblSellValue
                            dblBookedPL = Math.Min(lngBuyQty, lngSellQty) * (fltSellAvgRate - fltBuyAvgRate)
                        End If
                    End If
                    ' In "N" mode a positive BOD quantity is merged into the buy side as a
                    ' weighted average. For example, BOD 20 at 100 plus buys worth 1050 for 10
                    ' give 30 at (2000 + 1050) / 30 ≈ 101.67. A negative BOD is merged into the
                    ' sell side the same way before the matched-quantity profit is taken.
                    If m_NetPosDropdownText = "N" Then
                        Dim lngNewBuyQty As Long = 0
                        Dim dblNewBuyRate As Single = 0
                        If cExchType = "U" Then
                            grNetPos.Rows(iRowNo).Cells(m_BuyValue).Value = dblTotalValue * nMultiplier
                            grNetPos.Rows(iRowNo).Cells(m_SellValue).Value = dblSellValue * nMultiplier
                            If nBodQty > 0 Then
                                lngNewBuyQty = (nBodQty + lngBuyQty)
                                dblNewBuyRate = (dblBodRate * nBodQty + dblTotalValue) / lngNewBuyQty
                                dblBookedPL = (Math.Min(lngNewBuyQty, lngSellQty) * (fltSellAvgRate - dblNewBuyRate)) * nMultiplier
                            End If
                            ' A short BOD position is merged with today's sells. Here
                            ' dblNewBuyRate is the combined sell rate, and profit is that rate
                            ' minus the average buy rate over the matched quantity.
                            If nBodQty < 0 Then
                                lngNewBuyQty = (Math.Abs(nBodQty) + lngSellQty)
                                dblNewBuyRate = (dblBodRate * Math.Abs(nBodQty) + dblSellValue) / lngNewBuyQty
                                dblBookedPL = (Math.Min(lngNewBuyQty, lngBuyQty) * (dblNewBuyRate - fltBuyAvgRate) * nMultiplier)
                            End If
                            If nBodQty = 0 Then
                                grNetPos.Rows(iRowNo).Cells(m_BuyValue).Value = dblTotalValue * nMultiplier
                                grNetPos.Rows(iRowNo).Cells(m_SellValue).Value = dblSellValue * nMultiplier
                                dblBookedPL = Math.Min(lngBuyQty, lngSellQty) * (fltSellAvgRate - fltBuyAvgRate) * nMultiplier
                            End If
                        Else
                            grNetPos.Rows(iRowNo).Cells(m_BuyValue).Value = dblTotalValue
                            grNetPos.Rows(iRowNo).Cells(m_SellValue).Value = dblSellValue
                            If nBodQty > 0 Then
                                lngNewBuyQty = (nBodQty + lngBuyQty)
                                dblNewBuyRate = (dblBodRate * nBodQty + dblTotalValue) / lngNewBuyQty
                                dblBookedPL = Math.Min(lngNewBuyQty, lngSellQty) * (fltSellAvgRate - dblNewBuyRate)
                            End If
                            ' Mirrors the currency branch without the multiplier: a short BOD
                            ' quantity joins the sell side, and profit is measured against the
                            ' average buy rate.
                            If nBodQty < 0 Then
                                lngNewBuyQty = (Math.Abs(nBodQty) + lngSellQty)
                                dblNewBuyRate = (dblBodRate * Math.Abs(nBodQty) + dblSellValue) / lngNewBuyQty
                                dblBookedPL = Math.Min(lngNewBuyQty, lngBuyQty) * (dblNewBuyRate - fltBuyAvgRate)
                            End If
                            If nBodQty = 0 Then
                                grNetPos.Rows(iRowNo).Cells(m_BuyValue).Value = dblTotalValue
                                grNetPos.Rows(iRowNo).Cells(m_SellValue).Value = dblSellValue
                                dblBookedPL = Math.Min(lngBuyQty, lngSellQty) * (fltSellAvgRate - fltBuyAvgRate)
                            End If
                        End If
                    End If


                    ' Net quantity includes the BOD quantity only in "N" mode, e.g. 0 + 15 − 10 =
                    ' 5. Any other mode leaves the NetQty cell unchanged.
                    If m_NetPosDropdownText = "N" Then
                        grNetPos.Rows(iRowNo).Cells(m_NetQty).Value = nBodQty + lngBuyQty - lngSellQty
                    ElseIf m_NetPosDropdownText = "D" Then
                        grNetPos.Rows(iRowNo).Cells(m_NetQty).Value = lngBuyQty - lngSellQty
                    End If
                    If cExchType = "U" Then
                        grNetPos.Rows(iRowNo).Cells(m_BookedPL).Style.Format = "#0.0000"
                        grNetPos.Rows(iRowNo).Cells(m_MtmPL).Style.Format = "#0.0000"
                        grNetPos.Rows(iRowNo).Cells(m_CurrRate).Style.Format = "#0.0000"
                    End If
                    grNetPos.Rows(iRowNo).Cells(m_BookedPL).Value = dblBookedPL
                    ' MTM profit and current rate start at zero here; nothing further down this
                    ' routine changes them.
                    grNetPos.Rows(iRowNo).Cells(m_MtmPL).Value = 0.0
                    grNetPos.Rows(iRowNo).Cells(m_CurrRate).Value = 0.0
                    ' An empty scrip code is passed as 0, which happens when no NSE or BSE code
                    ' was found in the trades.
                    RequestForSingleScripDetail(IIf(strBseCode = "", 0, strBseCode), strEx, cExchType)
                    ' Cleared so that a further pass of the outer loop does not carry this group's
                    ' booked profit forward.
                    dblBookedPL = 0
                Next
            End If

        Catch ex As Exception
            ' Any failure is logged and swallowed. The grid row keeps whatever cells were already
            ' written, and the caller gets no signal of the error.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

End Class
