' Fills one row of the net-position grid for a single scrip, product and exchange segment from the
' client's equity trades. It first picks up any cached broadcast quote. It then collects the
' distinct exchange/scrip triples among the filtered trades and resolves them into an NSE, BSE or
' MCX code, which drives the row key, the exchange drop-down and every later lookup. Next it sums
' buy and sell quantities and values, scales them by the price and general ratios and the market
' lot from the scrip master, and writes quantities, averages, values, net quantity and booked
' profit. The mode comes from m_NetPosDropdownText, and "N" brings in a previous rate and an
' opening quantity.
Imports C1.Win.C1FlexGrid
Imports Newtonsoft.Json.Linq
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' iRowNo must already exist in grNetPos with a combo-box cell in the m_Exchange column,
    ''' because the cast on that cell fails otherwise and the method ends in the catch.
    ''' </summary>
    Private Sub getNetPosition(lScripCode As String, cExch As Char, cExchType As Char, DelIntra As String, iRowNo As Integer)
        Try
            Dim contractno As String = ""
            Dim strFilter As String = ""
            Dim alScripCode As New ArrayList
            Dim dr() As DataRow
            Dim drScripMaster() As DataRow
            Dim lBuyQty As Long = 0
            Dim dBuyRate As Double = 0
            Dim fAvgBuyRate As Single = 0
            Dim lSellQty As Long = 0
            Dim dSellRate As Double = 0
            Dim fAvgSellRate As Single = 0
            Dim dClosePrice As Double = 0
            Dim sScripCode As String = ""
            Dim i As Integer = 0
            Dim j As Integer = 0
            Dim nMktLot As Long = 0
            Dim BookedPL As Double = 0
            Dim nPriceNumerator As Double = 1
            Dim nPriceDenominator As Double = 1
            Dim nGeneralNumerator As Double = 1
            Dim nGeneralDenumerator As Double = 1
            Dim sScripInfo As String()
            Dim tBseScripCode = ""
            Dim tNseScripCode = ""
            Dim BcastReceived As New BcastData

            ' The quote is taken only when the scrip was requested and its data is cached under
            ' scrip code, exchange and exchange type joined in that order. Otherwise BcastReceived
            ' stays a new BcastData, and its Close supplies the previous rate later.
            If g_RequestedScrip1.ContainsKey(lScripCode) = True Then

                If alBCastdata1.ContainsKey(lScripCode & cExch & cExchType) Then
                    BcastReceived = CType(alBCastdata1.Item(lScripCode & cExch & cExchType), BcastData)
                End If
            End If

            ' All five values are quoted into a DataTable filter expression, so each returned
            ' trade row matches this client, segment, product and scrip.
            strFilter = "ClientCode='" & g_ClientCode & "' AND Exch='" & cExch & "'"
            strFilter = strFilter & " AND ExchType='" & cExchType & "' AND delvIntra='" & DelIntra & "'"
            strFilter = strFilter & " AND ScripCode='" & lScripCode & "'"

            dr = GetDataRow(g_DSTradesEquity, strFilter, "")
            If dr.GetUpperBound(0) >= 0 Then
                j = dr.GetUpperBound(0)
                For i = 0 To j
                    ' Each distinct Exch|ExchType|ScripCode triple is kept once, giving the
                    ' exchanges on which this scrip traded.
                    If (alScripCode.IndexOf(dr(i)(m_Exch) & "|" & dr(i)("ExchType") & "|" & dr(i)("ScripCode")) < 0) Then
                        alScripCode.Add(Trim(dr(i)(m_Exch) & "|" & dr(i)("ExchType") & "|" & dr(i)("ScripCode")))
                    End If

                Next
            End If

            If cExchType = "D" AndAlso cExch = "M" Then
                grNetPos.Rows(iRowNo).Cells(m_segment).Value = "Commodity"
            End If

            ' MCX codes share the NSE slot. If an exchange appears in more than one triple, the
            ' last triple's code wins.
            For j = 0 To alScripCode.Count - 1 Step 1
                sScripInfo = alScripCode(j).ToString().Split("|"c)
                If sScripInfo(0) = "N" Then
                    tNseScripCode = sScripInfo(2)
                ElseIf sScripInfo(0) = "B" Then
                    tBseScripCode = sScripInfo(2)
                ElseIf sScripInfo(0) = "M" Then
                    tNseScripCode = sScripInfo(2)
                End If
            Next
            ' The exchange drop-down is given only the exchanges found among the trades.
            Dim exid As DataGridViewComboBoxCell = CType(grNetPos.Rows(iRowNo).Cells(m_Exchange), DataGridViewComboBoxCell)
            If cExchType = "D" AndAlso cExch = "M" Then
                grNetPos.Rows(iRowNo).Cells(m_key).Value = "M" & cExchType & tNseScripCode.Trim()

                exid.Items.Add("MCX")
                exid.Value = "MCX"
                sScripCode = "M"
                lScripCode = tNseScripCode
            Else
                ' The key names both sides, e.g. exchange type C with NSE code 22 and BSE code 500
                ' gives NC22/BC500. An absent side leaves its code empty after the letters.
                grNetPos.Rows(iRowNo).Cells(m_key).Value = "N" & cExchType & tNseScripCode.Trim() & "/B" & cExchType & tBseScripCode.Trim()
                ' When both exchanges traded, NSE is preselected and its code becomes lScripCode.
                ' If neither code is set, lScripCode keeps the passed value and sScripCode stays
                ' empty.
                If tNseScripCode.Trim() <> "" AndAlso tBseScripCode.Trim() <> "" Then
                    exid.Items.Add("NSE")
                    exid.Items.Add("BSE")
                    exid.Value = "NSE"
                    sScripCode = "N"
                    lScripCode = tNseScripCode

                ElseIf tNseScripCode.Trim() <> "" AndAlso tBseScripCode.Trim() = "" Then
                    exid.Items.Add("NSE")
                    exid.Value = "NSE"
                    sScripCode = "N"
                    lScripCode = tNseScripCode
                ElseIf tNseScripCode.Trim() = "" AndAlso tBseScripCode.Trim() <> "" Then
                    exid.Items.Add("BSE")
                    exid.Value = "BSE"
                    sScripCode = "B"
                    lScripCode = tBseScripCode
                End If
            End If


            ' The hash key is exchange, type and code in that order, unlike the broadcast key
            ' above, which puts the code first.
            contractno = contractno + cExch + cExchType + lScripCode

            If g_ScripInHash.ContainsKey(contractno) Then
                objScripsInHash = CType(g_ScripInHash.Item(contractno), ScripMasterForHashTbl)
                grNetPos.Rows(iRowNo).Cells(m_TT).Value = objScripsInHash.TradeforTrade
                grNetPos.Rows(iRowNo).Cells(m_Name).Value = objScripsInHash.Name
                grNetPos.Rows(iRowNo).Cells(m_Series).Value = objScripsInHash.Series
            End If
            ' The product column shows the delivery/intraday value exactly as passed in.
            grNetPos.Rows(iRowNo).Cells("Product").Value = DelIntra

            If dr.GetUpperBound(0) >= 0 Then
                j = dr.GetUpperBound(0)
                For i = 0 To j
                    lBuyQty = 0
                    fAvgBuyRate = 0
                    dBuyRate = 0
                    lSellQty = 0
                    fAvgSellRate = 0
                    dSellRate = 0
                    ' Consumes the run of consecutive rows whose ScripCode equals the resolved
                    ' code, adding quantity and quantity*rate per side. For example, buys of 100
                    ' at 10 and 50 at 12 give lBuyQty 150 and dBuyRate 1600.
                    While dr(i)("ScripCode") = lScripCode
                        If dr(i)(m_BuySell).ToString().ToUpper() = "B" Then
                            lBuyQty = lBuyQty + dr(i)(m_Qty)
                            dBuyRate = dBuyRate + (CType(dr(i)(m_Qty), Long) * CType(dr(i)(m_Rate), Double))
                        ElseIf dr(i)(m_BuySell).ToString().ToUpper() = "S" Then
                            lSellQty = lSellQty + dr(i)(m_Qty)
                            dSellRate = dSellRate + (CType(dr(i)(m_Qty), Long) * CType(dr(i)(m_Rate), Double))
                        End If
                        i = i + 1
                        If i > dr.GetUpperBound(0) Then
                            Exit While
                        End If
                    End While
                    ' Steps back one so the For loop's Next lands on the first row this run did
                    ' not consume.
                    i = i - 1
                    ' A zero quantity yields an average of 0. Otherwise 1600/150 gives about
                    ' 10.67, stored as Single.
                    fAvgBuyRate = IIf(lBuyQty = 0, 0, dBuyRate / lBuyQty)
                    fAvgSellRate = IIf(lSellQty = 0, 0, dSellRate / lSellQty)
                    ' In N mode the opening quantity is written as 0 and read back into nBodQty.
                    ' dClosePrice comes from the holding's average rate for NSE delivery scrips
                    ' and from the broadcast close otherwise.
                    If m_NetPosDropdownText = "N" Then
                        grNetPos.Rows(iRowNo).Cells(m_BodQty).Value = 0
                        nBodQty = CType(grNetPos.Rows(iRowNo).Cells(m_BodQty).Value, Long)

                        If sScripCode = "N" And cExchType = "D" Then
                            ' Holdings are filtered by the resolved exchange letter rather than by
                            ' cExch.
                            strFilter = "ClientCode='" & g_ClientCode & "' AND Exch='" & sScripCode & "'"
                            strFilter = strFilter & " AND ExchType='" & cExchType & "'"
                            strFilter = strFilter & " AND ScripCode='" & lScripCode & "'"
                            dr = GetDataRow(g_DSHolding, strFilter, "")
                            If dr.GetUpperBound(0) >= 0 Then
                                grNetPos.Rows(iRowNo).Cells(m_PrevRate).Value = dr(0)("AvgRate")
                            Else
                                grNetPos.Rows(iRowNo).Cells(m_PrevRate).Value = BcastReceived.Close
                            End If


                        Else
                            grNetPos.Rows(iRowNo).Cells(m_PrevRate).Value = BcastReceived.Close
                        End If
                        dClosePrice = CType(grNetPos.Rows(iRowNo).Cells(m_PrevRate).Value, Double)


                    End If
                    strFilter = "Exch='" & cExch & "' AND ExchType='" & cExchType & "' AND Scripcode='" & lScripCode & "'"
                    ' Missing ratio columns default to 1. If no master row matches, nMktLot stays
                    ' 0, so every value and booked P/L below becomes 0.
                    drScripMaster = g_DSScripMaster.Tables(0).Select(strFilter)

                    If drScripMaster.GetUpperBound(0) >= 0 Then

                        If IsDBNull(drScripMaster(0)("PriceNumerator")) Then
                            nPriceNumerator = 1
                        Else
                            nPriceNumerator = drScripMaster(0)("PriceNumerator")
                        End If
                        If IsDBNull(drScripMaster(0)("PriceDenominator")) Then
                            nPriceDenominator = 1
                        Else
                            nPriceDenominator = drScripMaster(0)("PriceDenominator")
                        End If
                        If IsDBNull(drScripMaster(0)("GeneralNumerator")) Then
                            nGeneralNumerator = 1
                        Else
                            nGeneralNumerator = drScripMaster(0)("GeneralNumerator")
                        End If
                        If IsDBNull(drScripMaster(0)("GeneralDenumerator")) Then
                            nGeneralDenumerator = 1
                        Else
                            nGeneralDenumerator = drScripMaster(0)("GeneralDenumerator")
                        End If
                        nMktLot = drScripMaster(0)("MktLot")
                    End If
                    grNetPos.Rows(iRowNo).Cells(m_BuyQty).Value = lBuyQty
                    grNetPos.Rows(iRowNo).Cells(m_SellQty).Value = lSellQty
                    grNetPos.Rows(iRowNo).Cells(m_AvgBuyRate).Value = CDbl(fAvgBuyRate)
                    grNetPos.Rows(iRowNo).Cells(m_AvgSellRate).Value = CDbl(fAvgSellRate)
                    ' Both value cells show thousands separators and two decimals.
                    grNetPos.Rows(iRowNo).Cells(m_BuyValue).Style.Format = "#,#0.00"
                    grNetPos.Rows(iRowNo).Cells(m_SellValue).Style.Format = "#,#0.00"
                    If m_NetPosDropdownText = "D" Then
                        ' Value is the quantity*rate sum scaled by both ratios and the lot. Booked
                        ' P/L applies the average spread to the matched quantity, e.g.
                        ' min(150,120)*(11-10.67) is about 40 with unit factors.
                        grNetPos.Rows(iRowNo).Cells(m_BuyValue).Value = dBuyRate * (nPriceNumerator / nPriceDenominator) * (nGeneralNumerator / nGeneralDenumerator) * nMktLot
                        grNetPos.Rows(iRowNo).Cells(m_SellValue).Value = dSellRate * (nPriceNumerator / nPriceDenominator) * (nGeneralNumerator / nGeneralDenumerator) * nMktLot
                        BookedPL = Math.Min(lBuyQty, lSellQty) * (fAvgSellRate - fAvgBuyRate) * (nPriceNumerator / nPriceDenominator) * (nGeneralNumerator / nGeneralDenumerator) * nMktLot
                    End If

                    If m_NetPosDropdownText = "N" Then
                        Dim tBuyQty As Long = 0
                        Dim tBuyAvg As Single = 0
                        grNetPos.Rows(iRowNo).Cells(m_BuyValue).Value = dBuyRate * (nPriceNumerator / nPriceDenominator) * (nGeneralNumerator / nGeneralDenumerator) * nMktLot
                        grNetPos.Rows(iRowNo).Cells(m_SellValue).Value = dSellRate * (nPriceNumerator / nPriceDenominator) * (nGeneralNumerator / nGeneralDenumerator) * nMktLot
                        ' A positive opening quantity is blended into the buy side at dClosePrice.
                        ' For example, 100 at 50 plus buys worth 2600 for 50 gives 150 at about
                        ' 50.67, matched against the sells.
                        If nBodQty > 0 Then
                            tBuyQty = nBodQty + lBuyQty
                            tBuyAvg = ((dClosePrice * nBodQty) + dBuyRate) / tBuyQty
                            BookedPL = Math.Min(tBuyQty, lSellQty) * (fAvgSellRate - tBuyAvg) * (nPriceNumerator / nPriceDenominator) * (nGeneralNumerator / nGeneralDenumerator) * nMktLot
                        End If
                        ' A negative opening quantity is treated as extra sells at dClosePrice.
                        ' Profit is that blended sell average minus the buy average on the matched
                        ' quantity.
                        If nBodQty < 0 Then
                            tBuyQty = Math.Abs(nBodQty) + lSellQty
                            tBuyAvg = ((dClosePrice * Math.Abs(nBodQty)) + dSellRate) / tBuyQty
                            BookedPL = Math.Min(tBuyQty, lBuyQty) * (tBuyAvg - fAvgBuyRate) * (nPriceNumerator / nPriceDenominator) * (nGeneralNumerator / nGeneralDenumerator) * nMktLot
                        End If
                        If nBodQty = 0 Then
                            BookedPL = Math.Min(lBuyQty, lSellQty) * (fAvgSellRate - fAvgBuyRate) * (nPriceNumerator / nPriceDenominator) * (nGeneralNumerator / nGeneralDenumerator) * nMktLot
                        End If
                    End If
                    ' Net quantity includes the opening quantity only in N mode. Any mode text
                    ' other than N or D leaves the cell unchanged.
                    If m_NetPosDropdownText = "N" Then
                        grNetPos.Rows(iRowNo).Cells(m_NetQty).Value = nBodQty + lBuyQty - lSellQty
                    ElseIf m_NetPosDropdownText = "D" Then
                        grNetPos.Rows(iRowNo).Cells(m_NetQty).Value = lBuyQty - lSellQty
                    End If
                    grNetPos.Rows(iRowNo).Cells(m_BookedPL).Value = BookedPL
                    ' MtM and current rate start at zero. This scrip's detail is then requested
                    ' with the resolved code and the original exchange letters.
                    grNetPos.Rows(iRowNo).Cells(m_MtmPL).Value = 0.0
                    grNetPos.Rows(iRowNo).Cells(m_CurrRate).Value = 0.0

                    RequestForSingleScripDetail(lScripCode, cExch, cExchType)
                    ' Reset so the next run of rows does not inherit this run's profit.
                    BookedPL = 0

                Next
            End If
        Catch ex As Exception
            ' Any failure is logged and swallowed, leaving the row with whatever cells were
            ' written before it.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
