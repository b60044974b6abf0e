' Rebuilds one net-position grid row for a single scrip and product from the client's equity
' trades, then writes buy and sell totals, average rates, net quantity and booked profit into
' grNetPos. Matching trades are read from g_DSTradesEquity and reduced to distinct exchange keys,
' which decide whose exchange code is matched. Those trades are then summed into buy and sell
' figures and applied to each grid row whose key and Product match. The carried-forward quantity
' comes from the row's BOD cell, the previous rate from g_DSHolding or the broadcast close, and
' lot and price scaling from g_DSScripMaster, while any exception goes to ErrorLog.
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' iRowNo only picks the row whose segment label is set; the figures go to every grid row
    ''' matching the built key, and lScripCode is overwritten with the chosen exchange's code before
    ''' summing.
    ''' </summary>
    Private Sub getNetPositionforUpdateRow(ByVal lScripCode As String, ByVal cExch As Char, ByVal cExchType As Char, ByVal DelIntra As String, ByVal iRowNo As Integer)

        Dim sFilter As String = ""
        Dim sFilter3 As String = ""
        Dim drScripMaster() As DataRow
        ' Holds distinct "Exch|ExchType|ScripCode" strings from the filtered trades; only the
        ' first and third parts are read later.
        Dim alReprocessedKey As New ArrayList
        Dim nBuyQty As Long = 0
        Dim nAvgBuyRate As Double = 0

        Dim nAvgBuyRate1 As Double = 0
        Dim nSellQty As Long = 0
        Dim nAvgSellRate As Double = 0
        Dim nAvgSellRate1 As Double = 0
        Dim nBuyRate As Double = 0

        Dim sSearchKey As String = ""
        Dim drHolding() As DataRow
        Dim i As Integer
        Dim j As Integer
        Dim nMktLot As Long = 0
        Dim nBookedPL As Double = 0
        ' Scaling factors default to 1 so a missing scrip-master row or a DBNull column leaves
        ' values unscaled, but nMktLot defaults to 0, which zeroes every value and P&L product.
        Dim nPriceNumerator As Double = 1
        Dim nPriceDenominator As Double = 1
        Dim nGeneralNumerator As Double = 1
        Dim nGeneralDenominator As Double = 1
        Dim sExch As String = ""
        ' BCast stays a new BcastData unless the scrip is in g_RequestedScrip1 and its key exists
        ' in alBCastdata1; its Close is the fallback previous rate.
        Dim BCast As New BcastData
        Dim drupdateRow As DataGridViewRow
        Dim NetPosKey As String = ""
        Dim NetPosexch As String = ""
        Dim cScripCode() As String

        Try
            ' The key joins code, exchange char and type char with no separator, e.g. "500325" &
            ' "N" & "C" gives "500325NC".
            If g_RequestedScrip1.ContainsKey(lScripCode) Then
                If alBCastdata1.ContainsKey(lScripCode + cExch + cExchType) Then
                    BCast = alBCastdata1(lScripCode + cExch + cExchType)
                End If
            End If
            ' The filter covers the logged-in client plus every argument except the row number, so
            ' only this scrip's trades for this exchange, type and product are summed.
            sFilter = "ClientCode='" & g_ClientCode & "' AND Exch='" & cExch & "'"
            sFilter = sFilter & " AND ExchType='" & cExchType & "' AND delvIntra='" & DelIntra & "'"
            sFilter = sFilter & " AND ScripCode='" & lScripCode & "'"

            drScripMaster = GetDataRow(g_DSTradesEquity, sFilter, "")
            For i = 0 To drScripMaster.GetUpperBound(0)
                If drScripMaster.GetUpperBound(0) >= 0 Then
                    If alReprocessedKey.IndexOf(drScripMaster(i).Item(m_Exch) & "|" & drScripMaster(i).Item("ExchType") & "|" & drScripMaster(i).Item("ScripCode")) < 0 Then
                        alReprocessedKey.Add(Trim(drScripMaster(i).Item(m_Exch) & "|" & drScripMaster(i).Item("ExchType") & "|" & drScripMaster(i).Item("ScripCode")))
                    End If
                End If
            Next

            ' Commodity is tested first because exchange M with type D would otherwise land in the
            ' F&O branch; any other type code leaves the segment cell unchanged.
            If cExchType = "D" And cExch = "M" Then
                grNetPos.Rows(iRowNo).Cells(m_segment).Value = "Commodity"
            ElseIf cExchType = "C" Then
                grNetPos.Rows(iRowNo).Cells(m_segment).Value = "Equity"
            ElseIf cExchType = "D" Then
                grNetPos.Rows(iRowNo).Cells(m_segment).Value = "F&O"
            ElseIf cExchType = "U" Then
                grNetPos.Rows(iRowNo).Cells(m_segment).Value = "Currency"
            End If

            ' Exchanges N and M both feed NetPosKey and B feeds NetPosexch, the last key of each
            ' kind winning; other exchange codes are ignored.
            For j = 0 To alReprocessedKey.Count - 1
                cScripCode = alReprocessedKey(j).ToString.Split("|")
                Select Case cScripCode(0)

                    Case "N"
                        NetPosKey = cScripCode(2)
                    Case "B"
                        NetPosexch = cScripCode(2)
                    Case "M"
                        NetPosKey = cScripCode(2)
                End Select
            Next

            ' Commodity always uses M; otherwise N wins whenever NetPosKey is set and B is used
            ' only when it is empty. If both are empty, sExch stays "" and lScripCode keeps the
            ' argument.
            If cExchType = "D" And cExch = "M" Then
                sExch = "M"
                lScripCode = NetPosKey

            Else
                If NetPosKey.Trim <> "" And NetPosexch.Trim <> "" Then
                    sExch = "N"
                    lScripCode = NetPosKey
                ElseIf NetPosKey.Trim <> "" And NetPosexch.Trim = "" Then
                    sExch = "N"
                    lScripCode = NetPosKey
                ElseIf NetPosKey.Trim = "" And NetPosexch.Trim <> "" Then
                    sExch = "B"
                    lScripCode = NetPosexch
                End If
            End If

            If drScripMaster.GetUpperBound(0) >= 0 Then


                For i = 0 To drScripMaster.GetUpperBound(0)

                    ' Totals restart for each run of rows; since the filter leaves a single
                    ' ScripCode, the inner While normally consumes every row in one pass.
                    nBuyQty = 0
                    nAvgBuyRate1 = 0
                    nAvgBuyRate = 0
                    nSellQty = 0
                    nAvgSellRate1 = 0
                    nAvgSellRate = 0

                    ' The While advances i itself, adding quantity and quantity times rate per
                    ' side, and skips rows that are neither B nor S. Example: buys of 10 at 100
                    ' and 5 at 130 give nBuyQty 15 and nAvgBuyRate 1650.
                    While drScripMaster(i).Item("ScripCode") = lScripCode


                        If drScripMaster(i).Item(m_BuySell).ToString.ToUpper = "B" Then

                            nBuyQty = nBuyQty + drScripMaster(i).Item(m_Qty)
                            nAvgBuyRate = nAvgBuyRate + CLng(drScripMaster(i).Item(m_Qty)) * CDbl(drScripMaster(i).Item(m_Rate))

                        ElseIf drScripMaster(i).Item(m_BuySell).ToString.ToUpper = "S" Then
                            nSellQty = nSellQty + drScripMaster(i).Item(m_Qty)
                            nAvgSellRate = nAvgSellRate + CLng(drScripMaster(i).Item(m_Qty)) * CDbl(drScripMaster(i).Item(m_Rate))

                        End If
                        ' Exiting at the last row stops the next comparison from indexing past the
                        ' array.
                        i = i + 1
                        If i > drScripMaster.GetUpperBound(0) Then
                            Exit While
                        End If
                    End While
                    ' Steps back one so the For's Next lands on the first row not yet consumed.
                    i = i - 1

                    ' Both branches of IIf are evaluated, so 0/0 still runs when there are no
                    ' buys, but 0 is kept. The result is stored as a Double. Example: 1650 / 15 =
                    ' 110.
                    nAvgBuyRate1 = IIf(nBuyQty = 0, 0, nAvgBuyRate / nBuyQty)
                    nAvgSellRate1 = IIf(nSellQty = 0, 0, nAvgSellRate / nSellQty)
                    ' Cleared so the grid scan can reuse them for each row's key parts.
                    NetPosKey = ""
                    NetPosexch = ""

                    If grNetPos.Rows.Count > 0 Then
                        For Each drupdateRow In CType(grNetPos.Rows, IEnumerable)

                            If grNetPos.Rows(drupdateRow.Index).Cells(m_key).Value IsNot Nothing Then
                                ' A key containing "/" holds two keys, before and after the slash,
                                ' and the row matches if either equals the built key.
                                If grNetPos.Rows(drupdateRow.Index).Cells(m_key).Value.ToString.Contains("/") Then
                                    Dim ScripExch1() As String = grNetPos.Rows(drupdateRow.Index).Cells(m_key).Value.ToString.Split("/")

                                    NetPosKey = ScripExch1(0)
                                    NetPosexch = ScripExch1(1)
                                Else
                                    NetPosKey = grNetPos.Rows(drupdateRow.Index).Cells(m_key).Value
                                    NetPosexch = ""
                                End If
                                ' The built key is sExch, cExchType and lScripCode with no
                                ' separators, and Product must equal DelIntra, so intraday and
                                ' delivery rows of one scrip update separately.
                                If (NetPosKey = sExch & cExchType & lScripCode Or NetPosexch = sExch & cExchType & lScripCode) And grNetPos.Rows(drupdateRow.Index).Cells("Product").Value = DelIntra Then
                                    ' nBodQty is not local; it holds the matched row's
                                    ' carried-forward quantity, positive for long and negative for
                                    ' short, and selects the booked P&L branch.
                                    nBodQty = CLng(grNetPos.Rows(drupdateRow.Index).Cells(m_BodQty).Value)

                                    sFilter3 = "ClientCode='" & g_ClientCode & "' AND Exch='" & sExch & "'"
                                    sFilter3 = sFilter3 & " AND ExchType='" & cExchType & "'"
                                    sFilter3 = sFilter3 & " AND ScripCode='" & lScripCode & "'"
                                    drScripMaster = GetDataRow(g_DSHolding, sFilter3, "")
                                    If drScripMaster.GetUpperBound(0) >= 0 Then

                                        ' A zero holding AvgRate falls back to the broadcast
                                        ' close, as does a missing holding row; the resulting
                                        ' previous rate becomes nBuyRate for blending.
                                        grNetPos.Rows(drupdateRow.Index).Cells(m_PrevRate).Value = IIf((drScripMaster(0).Item("AvgRate")) = 0, BCast.Close, drScripMaster(0).Item("AvgRate"))
                                    Else
                                        grNetPos.Rows(drupdateRow.Index).Cells(m_PrevRate).Value = BCast.Close
                                    End If
                                    nBuyRate = grNetPos.Rows(drupdateRow.Index).Cells(m_PrevRate).Value
                                    ' The scrip master is searched with the original cExch
                                    ' together with the chosen code.
                                    sSearchKey = "Exch='" & cExch & "' AND ExchType='" & cExchType & "' AND Scripcode='" & lScripCode & "'"
                                    drHolding = g_DSScripMaster.Tables(0).Select(sSearchKey)
                                    If drHolding.GetUpperBound(0) >= 0 Then
                                        If drHolding(0).Item("PriceNumerator") IsNot DBNull.Value Then
                                            nPriceNumerator = drHolding(0).Item("PriceNumerator")
                                        End If
                                        If drHolding(0).Item("PriceDenominator") IsNot DBNull.Value Then
                                            nPriceDenominator = drHolding(0).Item("PriceDenominator")
                                        End If
                                        If drHolding(0).Item("GeneralNumerator") IsNot DBNull.Value Then
                                            nGeneralNumerator = drHolding(0).Item("GeneralNumerator")
                                        End If
                                        If drHolding(0).Item("GeneralDenumerator") IsNot DBNull.Value Then
                                            nGeneralDenominator = drHolding(0).Item("GeneralDenumerator")
                                        End If
                                        ' MktLot is read without the DBNull check applied to the
                                        ' four factors.
                                        nMktLot = drHolding(0).Item("MktLot")
                                    End If

                                    grNetPos.Rows(drupdateRow.Index).Cells(m_BuyValue).Style.Format = "#,0.00"
                                    grNetPos.Rows(drupdateRow.Index).Cells(m_SellValue).Style.Format = "#,0.00"

                                    grNetPos.Rows(drupdateRow.Index).Cells(m_BuyQty).Value = nBuyQty
                                    grNetPos.Rows(drupdateRow.Index).Cells(m_SellQty).Value = nSellQty
                                    grNetPos.Rows(drupdateRow.Index).Cells(m_AvgBuyRate).Value = nAvgBuyRate1
                                    grNetPos.Rows(drupdateRow.Index).Cells(m_AvgSellRate).Value = nAvgSellRate1

                                    ' Values and booked P&L are computed only when the dropdown
                                    ' text is "N"; otherwise the value cells keep their old
                                    ' contents and nBookedPL stays 0.
                                    If m_NetPosDropdownText = "N" Then


                                        Dim nBlendedQty As Long = 0
                                        Dim nBlendedAvgRate As Double = 0

                                        ' The summed quantity times rate is scaled by price ratio,
                                        ' lot size and general ratio; 1650 with ratios of 1 and a
                                        ' lot of 50 gives 82,500.
                                        grNetPos.Rows(drupdateRow.Index).Cells(m_BuyValue).Value = nAvgBuyRate * (nPriceNumerator / nPriceDenominator) * nMktLot * (nGeneralNumerator / nGeneralDenominator)
                                        grNetPos.Rows(drupdateRow.Index).Cells(m_SellValue).Value = nAvgSellRate * (nPriceNumerator / nPriceDenominator) * nMktLot * (nGeneralNumerator / nGeneralDenominator)
                                        If nBodQty > 0 Then
                                            nBlendedQty = nBodQty + nBuyQty
                                            ' Carried long stock at the previous rate is blended
                                            ' with today's buys; the lot terms cancel, leaving
                                            ' (nBuyRate × BOD + summed buy value) / blended qty.
                                            ' Example: BOD 10 at 100 plus buys worth 550 give 15
                                            ' at 103.33.
                                            nBlendedAvgRate = ((nBuyRate * nBodQty * nMktLot + nAvgBuyRate * nMktLot) / nBlendedQty) / nMktLot
                                            ' Only the quantity both held and sold is booked;
                                            ' continuing with 8 sold at 120 and all factors 1
                                            ' gives 8 × (120 − 103.33) ≈ 133.33.
                                            nBookedPL = Math.Min(nBlendedQty, nSellQty) * (nAvgSellRate1 - nBlendedAvgRate) * (nPriceNumerator / nPriceDenominator) * nMktLot * (nGeneralNumerator / nGeneralDenominator)


                                        End If
                                        ' For a carried short, the sell side is blended with the
                                        ' previous rate and booked against today's buys, so profit
                                        ' is the blended sell rate minus the average buy rate.
                                        If nBodQty < 0 Then
                                            nBlendedQty = Math.Abs(nBodQty) + nSellQty
                                            nBlendedAvgRate = ((nBuyRate * Math.Abs(nBodQty) * nMktLot + nAvgSellRate * nMktLot) / nBlendedQty) / nMktLot
                                            nBookedPL = Math.Min(nBlendedQty, nBuyQty) * (nBlendedAvgRate - nAvgBuyRate1) * (nPriceNumerator / nPriceDenominator) * nMktLot * (nGeneralNumerator / nGeneralDenominator)

                                        End If

                                        ' With nothing carried, the smaller of buy and sell
                                        ' quantity is booked at the two averages; 10 bought at 110
                                        ' and 4 sold at 115 book 4 × 5 = 20 before scaling.
                                        If nBodQty = 0 Then
                                            nBookedPL = Math.Min(nBuyQty, nSellQty) * (nAvgSellRate1 - nAvgBuyRate1) * (nPriceNumerator / nPriceDenominator) * nMktLot * (nGeneralNumerator / nGeneralDenominator)
                                        End If

                                    End If
                                    ' Net quantity includes the carried part: BOD 10, buys 5 and
                                    ' sells 8 give 7.
                                    grNetPos.Rows(drupdateRow.Index).Cells(m_NetQty).Value = nBodQty + nBuyQty - nSellQty
                                    grNetPos.Rows(drupdateRow.Index).Cells(m_BookedPL).Value = nBookedPL
                                    ' MTM and current rate are zeroed, then
                                    ' RequestForSingleScripDetail is called with the chosen code
                                    ' and the original cExch.
                                    grNetPos.Rows(drupdateRow.Index).Cells(m_MtmPL).Value = 0.0
                                    grNetPos.Rows(drupdateRow.Index).Cells(m_CurrRate).Value = 0.0

                                    RequestForSingleScripDetail(lScripCode, cExch, cExchType)
                                    ' Reset so a later matching row does not inherit this row's
                                    ' booked P&L when the dropdown is not "N".
                                    nBookedPL = 0

                                End If
                            End If
                        Next
                    End If
                Next

            End If


        Catch ex As Exception
            ' Errors are only logged, and cells written before the exception keep their new
            ' values.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
End Class
