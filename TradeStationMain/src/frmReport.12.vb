' Rebuilds one row of the net-position grid for the current client from the in-memory equity trade
' rows that share one UniqueKey, exchange type and product. Trade rows are filtered from
' g_DSTradesEquity, summed into buy and sell quantities and values, and matched to a grid row by
' its key cell and Product cell. Previous rate and BOD quantity come from the grid, g_DSHolding or
' the cached broadcast record. Booked P&L is computed only when m_NetPosDropdownText is "N". The
' class-level nBodQty is overwritten here, and only the first matching grid row is updated before
' RequestForSingleScripDetail is called.
Imports System.Configuration.ConfigurationSettings
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid.Util.Unicode
Imports system.Threading
Imports LoadListData
Imports System.Threading.Thread
Imports Excel = Microsoft.Office.Interop.Excel
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' DelIntra is compared both with the delvIntra trade column and with the grid's Product cell,
    ''' so both must use the same codes. Any exception is logged and swallowed, so the caller sees
    ''' no failure.
    ''' </summary>
    Private Sub getNetPositionforUpdateRow(cExchType As Char, UniqueKey As String, DelIntra As String, iRowNo As Integer)
        Try
            Dim sSqlString As String
            Dim drNetPos() As System.Data.DataRow
            Dim drResult() As System.Data.DataRow
            Dim sFilter As String = ""
            Dim arrScripInDb As New ArrayList
            Dim iArrUpper As Integer
            Dim iRet As Integer
            Dim i As Integer
            Dim k As Integer
            sSqlString = ""
            sFilter = ""
            ' The trade filter narrows rows to the logged-in client, this exchange type, this
            ' product and this UniqueKey, so every row in drNetPos belongs to the same position.
            sFilter = "ClientCode='" & g_ClientCode & "'"

            sFilter = sFilter & " AND ExchType='" & cExchType & "' AND delvIntra='" & DelIntra & "'"
            sFilter = sFilter & " AND UniqueKey='" & UniqueKey & "'"

            drNetPos = GetDataRow(g_DSTradesEquity, sFilter, "")

            iRet = drNetPos.GetUpperBound(0)
            Dim cBuySell As String
            Dim cScripCode As String
            Dim iBuyQty As Long
            Dim iSellQTY As Long
            Dim fAvgBuyRate As Single
            Dim fAvgSellRate As Single
            Dim fSellValue As Double
            Dim fBuyValue As Double
            Dim fBookedPL As Double
            Dim cKey As String


            Dim lPrevCloseRate As Double
            Dim iMult As Short = 1
            Dim sToken1 As String = ""
            Dim sToken2 As String = ""
            Dim b As BcastData
            cBuySell = ""
            cScripCode = ""
            ' Builds a distinct list of Exch|ExchType|ScripCode strings from the matched trades. A
            ' position traded on both exchanges gives two entries.
            For i = 0 To iRet
                If drNetPos.GetUpperBound(0) >= 0 Then
                    If arrScripInDb.IndexOf(drNetPos(i).Item(m_Exch) & "|" & drNetPos(i).Item("ExchType") & "|" & drNetPos(i).Item("ScripCode")) < 0 Then
                        arrScripInDb.Add(Trim(drNetPos(i).Item(m_Exch) & "|" & drNetPos(i).Item("ExchType") & "|" & drNetPos(i).Item("ScripCode")))
                    End If
                End If
            Next

            iArrUpper = arrScripInDb.Count - 1
            Dim token() As String
            For k = 0 To iArrUpper
                token = (arrScripInDb(k).ToString).Split("|")
                ' The first token is the exchange code. The last N entry fills sToken1 and the
                ' last B entry fills sToken2, so any other exchange code is ignored.
                If token(0) = "N" Then
                    sToken1 = token(2)
                ElseIf token(0) = "B" Then
                    sToken2 = token(2)
                End If

            Next
            ' When trades exist on both exchanges, N wins. From here on, cBuySell holds the
            ' exchange code (N or B), not a buy/sell flag. If neither token is set, both stay
            ' empty and no grid row can match.
            If sToken1.Trim <> "" AndAlso sToken2.Trim <> "" Then
                cBuySell = "N"
                cScripCode = sToken1

            ElseIf sToken1.Trim <> "" AndAlso sToken2.Trim = "" Then
                cBuySell = "N"
                cScripCode = sToken1

            ElseIf sToken1.Trim = "" AndAlso sToken2.Trim <> "" Then
                cBuySell = "B"
                cScripCode = sToken2

            End If


            ' The cached broadcast record is looked up only for a scrip already in
            ' g_RequestedScrip1, keyed as scrip + exchange + exchange type, e.g. "500325NC". When
            ' it is not found, b keeps its default value.
            If sToken1.Length > 0 Then
                If g_RequestedScrip1.ContainsKey(sToken1.Trim) Then
                    If alBCastdata1.ContainsKey(sToken1.Trim & "N" & cExchType) Then
                        b = CType(alBCastdata1.Item(sToken1.Trim + "N" & cExchType), BcastData)
                    End If
                End If
            Else
                If g_RequestedScrip1.ContainsKey(sToken2.Trim) Then
                    If alBCastdata1.ContainsKey(sToken2.Trim & "B" & cExchType) Then
                        b = CType(alBCastdata1.Item(sToken2.Trim + "B" & cExchType), BcastData)
                    End If
                End If
            End If
            If drNetPos.GetUpperBound(0) >= 0 Then
                For i = 0 To drNetPos.GetUpperBound(0)
                    iBuyQty = 0
                    fAvgBuyRate = 0
                    fBuyValue = 0


                    iSellQTY = 0
                    fAvgSellRate = 0
                    fSellValue = 0
                    ' Every row already has this UniqueKey because of the filter, so this loop
                    ' consumes the whole array in one pass. B rows add to the buy totals, S rows
                    ' to the sell totals, and quantity times rate is accumulated as value.
                    Do While drNetPos(i).Item("UniqueKey").Trim = UniqueKey.Trim
                        If drNetPos(i).Item(m_BuySell).ToString.ToUpper = "B" Then
                            iBuyQty = iBuyQty + drNetPos(i).Item(m_Qty)



                            fBuyValue = fBuyValue + (CLng(drNetPos(i).Item(m_Qty)) * CDbl(drNetPos(i).Item(m_Rate)))
                        ElseIf drNetPos(i).Item(m_BuySell).ToString.ToUpper = "S" Then
                            iSellQTY = iSellQTY + drNetPos(i).Item(m_Qty)

                            fSellValue = fSellValue + (CLng(drNetPos(i).Item(m_Qty)) * CDbl(drNetPos(i).Item(m_Rate)))
                        End If
                        i = i + 1
                        If i > drNetPos.GetUpperBound(0) Then Exit Do
                    Loop
                    ' Steps back one row so the For loop's own increment does not skip a row. With
                    ' the whole array consumed, the outer loop ends after this pass.
                    i = i - 1

                    ' Average rate is value divided by quantity, with 0 used when no quantity was
                    ' traded on that side. For example, buys of 30 @ 100 and 20 @ 110 give 5200 /
                    ' 50 = 104.
                    fAvgBuyRate = IIf(iBuyQty = 0, 0, fBuyValue / iBuyQty)
                    fAvgSellRate = IIf(iSellQTY = 0, 0, fSellValue / iSellQTY)

                    cKey = ""
                    Dim cScrip As String = ""

                    If grNetPos.Rows.Count > 0 Then
                        For Each row As DataGridViewRow In grNetPos.Rows

                            If grNetPos.Rows(row.Index).Cells(m_key).Value IsNot Nothing Then


                                ' A key cell may be "key/scrip" or a plain key. A row matches on
                                ' either part, as long as its Product cell equals DelIntra.
                                If grNetPos.Rows(row.Index).Cells(m_key).Value.ToString.Contains("/") Then
                                    Dim p() As String = grNetPos.Rows(row.Index).Cells(m_key).Value.ToString.Split("/")
                                    cKey = p(0)
                                    cScrip = p(1)
                                Else
                                    cKey = grNetPos.Rows(row.Index).Cells(m_key).Value
                                    cScrip = ""
                                End If

                                ' The match key is exchange + exchange type + scrip code, the same
                                ' shape as the g_ScripInHash key used just below for the display
                                ' name.
                                If ((cKey = cBuySell & cExchType & cScripCode) Or (cScrip = cBuySell & cExchType & cScripCode)) _
                                    And (grNetPos.Rows(row.Index).Cells("Product").Value = DelIntra) Then
                                    If g_ScripInHash.ContainsKey(cKey) Then
                                        objScripsInHash = g_ScripInHash.Item(cKey)
                                        grNetPos.Rows(row.Index).Cells(m_Name).Value = objScripsInHash.Name
                                    End If

                                    ' For cash segment ("C") rows, the previous rate and BOD
                                    ' quantity are zeroed. Net quantity and P&L then depend only
                                    ' on today's trades.
                                    If ((cBuySell = "N") And (cExchType = "C")) Or ((cBuySell = "B") And (cExchType = "C")) Then
                                        grNetPos.Rows(row.Index).Cells(m_PrevRate).Value = 0.0
                                        grNetPos.Rows(row.Index).Cells(m_BodQty).Value = 0
                                        nBodQty = 0
                                    Else
                                        nBodQty = grNetPos.Rows(row.Index).Cells(m_BodQty).Value
                                        ' For NSE derivatives and any "U" segment, a holding's
                                        ' AvgRate is used as the previous rate. The broadcast
                                        ' Close is used when no holding exists or its AvgRate is
                                        ' 0. All other non-cash cases use Close directly.
                                        If ((cBuySell = "N") And (cExchType = "D")) Or ((cExchType = "U")) Then
                                            sFilter = "ClientCode='" & g_ClientCode & "' AND Exch='" & cBuySell & "'"
                                            sFilter = sFilter & " AND ExchType='" & cExchType & "'"
                                            sFilter = sFilter & " AND ScripCode='" & cScripCode & "'"

                                            ' drNetPos is reused for holding rows. The method
                                            ' exits after this grid row, so the trade rows are not
                                            ' read again.
                                            drNetPos = GetDataRow(g_DSHolding, sFilter, "")
                                            If drNetPos.GetUpperBound(0) >= 0 Then
                                                grNetPos.Rows(row.Index).Cells(m_PrevRate).Value = IIf(drNetPos(0).Item("AvgRate") = 0, b.Close, drNetPos(0).Item("AvgRate"))
                                            Else
                                                grNetPos.Rows(row.Index).Cells(m_PrevRate).Value = b.Close
                                            End If
                                        Else
                                            grNetPos.Rows(row.Index).Cells(m_PrevRate).Value = b.Close
                                        End If
                                        ' lPrevCloseRate is set only in this branch. For cash rows
                                        ' it stays 0, but nBodQty is also 0 there, so the
                                        ' blended-rate formulas are not reached.
                                        lPrevCloseRate = CDbl(grNetPos.Rows(row.Index).Cells(m_PrevRate).Value)


                                    End If


                                    sSqlString = "Exch='" & cBuySell & "' AND ExchType='" & cExchType & "' AND Scripcode='" & cScripCode & "'"
                                    drResult = g_DSScripMaster.Tables(0).Select(sSqlString)
                                    If drResult.GetUpperBound(0) >= 0 Then
                                        If drResult(0).Item("PriceNumerator") Is DBNull.Value = False Then
                                            Dim amount = CDbl(drResult(0).Item("PriceNumerator"))
                                        End If
                                        If drResult(0).Item("PriceDenominator") Is DBNull.Value = False Then
                                            Dim price = CDbl(drResult(0).Item("PriceDenominator"))
                                        End If

                                        If drResult(0).Item("GeneralNumerator") Is DBNull.Value = False Then
                                            Dim catno = CDbl(drResult(0).Item("GeneralNumerator"))
                                        End If
                                        If drResult(0).Item("GeneralDenumerator") Is DBNull.Value = False Then
                                            Dim difference = CDbl(drResult(0).Item("GeneralDenumerator"))
                                        End If
                                        Dim iMktLot As Long = drResult(0).Item("MktLot")

                                        ' For the "U" segment, the scrip master's Multiplier
                                        ' scales values and P&L. Other segments keep iMult = 1.
                                        If cExchType = "U" Then

                                            iMult = drResult(0).Item("Multiplier")

                                        End If


                                    End If

                                    ' Quantities and average rates are written whatever the
                                    ' dropdown mode. "U" rows show four decimals for rates.
                                    grNetPos.Rows(row.Index).Cells(m_BuyValue).Style.Format = "#,0.00"
                                    grNetPos.Rows(row.Index).Cells(m_SellValue).Style.Format = "#,0.00"


                                    grNetPos.Rows(row.Index).Cells(m_BuyQty).Value = iBuyQty
                                    grNetPos.Rows(row.Index).Cells(m_SellQty).Value = iSellQTY

                                    If cExchType = "U" Then

                                        grNetPos.Rows(row.Index).Cells(m_AvgBuyRate).Style.Format = "#0.0000"
                                        grNetPos.Rows(row.Index).Cells(m_AvgSellRate).Style.Format = "#0.0000"

                                        grNetPos.Rows(row.Index).Cells(m_AvgBuyRate).Value = CDbl(fAvgBuyRate)
                                        grNetPos.Rows(row.Index).Cells(m_AvgSellRate).Value = CDbl(fAvgSellRate)
                                    Else

                                        grNetPos.Rows(row.Index).Cells(m_AvgBuyRate).Value = CDbl(fAvgBuyRate)
                                        grNetPos.Rows(row.Index).Cells(m_AvgSellRate).Value = CDbl(fAvgSellRate)
                                    End If

                                    ' Buy/sell values and booked P&L are filled in only in "N"
                                    ' mode. In any other mode, fBookedPL stays 0 and 0 is shown.
                                    If m_NetPosDropdownText = "N" Then
                                        Dim NewNetQty As Long = 0
                                        Dim fBlendedAvgRate As Single = 0

                                        If cExchType = "U" Then

                                            grNetPos.Rows(row.Index).Cells(m_BuyValue).Value = fBuyValue * iMult
                                            grNetPos.Rows(row.Index).Cells(m_SellValue).Value = fSellValue * iMult

                                            ' For a long BOD, the opening quantity at the previous
                                            ' rate is blended with today's buys. With BOD 100 @ 50
                                            ' and buys of 50 worth 2750: NewNetQty = 150, blended
                                            ' = 7750 / 150 = 51.667. Selling 120 @ 60 then books
                                            ' 120 × (60 − 51.667) = 1000, times iMult.
                                            If nBodQty > 0 Then
                                                NewNetQty = nBodQty + iBuyQty
                                                fBlendedAvgRate = ((lPrevCloseRate * nBodQty) + fBuyValue) / NewNetQty
                                                fBookedPL = Math.Min(NewNetQty, iSellQTY) * (fAvgSellRate - fBlendedAvgRate) * iMult
                                            End If
                                            ' For a short BOD, the opening quantity is blended
                                            ' with today's sells instead. With BOD −100 @ 50 and
                                            ' sells of 50 worth 2600: blended = 7600 / 150 =
                                            ' 50.667. Buying 80 @ 45 then books 80 × (50.667 − 45)
                                            ' ≈ 453.33.
                                            If nBodQty < 0 Then
                                                NewNetQty = Math.Abs(nBodQty) + iSellQTY
                                                fBlendedAvgRate = ((lPrevCloseRate * Math.Abs(nBodQty)) + fSellValue) / NewNetQty
                                                fBookedPL = Math.Min(NewNetQty, iBuyQty) * (fBlendedAvgRate - fAvgBuyRate) * iMult
                                            End If
                                            ' With no BOD, only the matched quantity books P&L.
                                            ' Buys of 100 @ 10 and sells of 60 @ 12 give 60 × 2 =
                                            ' 120, times iMult.
                                            If nBodQty = 0 Then
                                                fBookedPL = Math.Min(iBuyQty, iSellQTY) * (fAvgSellRate - fAvgBuyRate) * iMult
                                            End If
                                        Else
                                            grNetPos.Rows(row.Index).Cells(m_BuyValue).Value = fBuyValue
                                            grNetPos.Rows(row.Index).Cells(m_SellValue).Value = fSellValue
                                            If nBodQty > 0 Then
                                                NewNetQty = nBodQty + iBuyQty
                                                fBlendedAvgRate = ((lPrevCloseRate * nBodQty) + fBuyValue) / NewNetQty
                                                fBookedPL = Math.Min(NewNetQty, iSellQTY) * (fAvgSellRate - fBlendedAvgRate)
                                            End If
                                            If nBodQty < 0 Then
                                                NewNetQty = Math.Abs(nBodQty) + iSellQTY
                                                fBlendedAvgRate = ((lPrevCloseRate * Math.Abs(nBodQty)) + fSellValue) / NewNetQty
                                                fBookedPL = Math.Min(NewNetQty, iBuyQty) * (fBlendedAvgRate - fAvgBuyRate)
                                            End If
                                            If nBodQty = 0 Then
                                                grNetPos.Rows(iRowNo).Cells(m_BuyValue).Value = fBuyValue
                                                grNetPos.Rows(iRowNo).Cells(m_SellValue).Value = fSellValue
                                                fBookedPL = Math.Min(iBuyQty, iSellQTY) * (fAvgSellRate - fAvgBuyRate)
                                            End If

                                        End If


                                    End If

                                    ' Net quantity is BOD + buys − sells. For example, BOD 100,
                                    ' buys 50 and sells 120 give 30.
                                    grNetPos.Rows(row.Index).Cells(m_NetQty).Value = nBodQty + iBuyQty - iSellQTY

                                    If cExchType = "U" Then
                                        grNetPos.Rows(row.Index).Cells(m_BookedPL).Style.Format = "#0.0000"
                                        grNetPos.Rows(row.Index).Cells(m_MtmPL).Style.Format = "#0.0000"
                                        grNetPos.Rows(row.Index).Cells(m_CurrRate).Style.Format = "#0.0000"
                                    End If


                                    ' MTM P&L and current rate are cleared here. They are expected
                                    ' to be refreshed after the single-scrip request below.
                                    grNetPos.Rows(row.Index).Cells(m_BookedPL).Value = fBookedPL
                                    grNetPos.Rows(row.Index).Cells(m_MtmPL).Value = 0.0
                                    grNetPos.Rows(row.Index).Cells(m_CurrRate).Value = 0.0

                                    ' The request for this scrip's details is sent with the
                                    ' numeric scrip code, the exchange code and the exchange type.
                                    ' CLng requires cScripCode to be numeric, otherwise the Catch
                                    ' block handles the failure.
                                    RequestForSingleScripDetail(CLng(cScripCode), CChar(cBuySell), cExchType)
                                    fBookedPL = 0
                                    ' Only the first matching grid row is updated. Any later rows
                                    ' with the same key and product keep their old values.
                                    Exit Sub
                                End If
                            End If
                        Next
                    End If

                Next
            End If

        Catch ex As Exception
            ' The stack trace and full exception text go to ErrorLog, and the grid may be left
            ' partly updated.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
