' Refreshes live-rate columns in the report grids when a price update arrives for one scrip. The
' method walks the net-position grid and matches rows on scrip code, exchange and exchange type,
' which it splits out of each row's key cell. For each match it picks a reference rate (the
' client's holding average rate or the previous close), computes mark-to-market with getMtM or
' getMtMForComm_Currency, writes the current rate, reference rate and MTM, and then re-totals MTM
' into the grid's last row. Next it updates the matching row in the commodity or equity holdings
' grid and recalculates holding values, then scans the orders grid. Any match sets the shared
' m_bReturnValue flag, and exceptions are logged through ErrorLog rather than rethrown.
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    Public Function UpdatecurrentRate_NonInvoke_backup(ByVal iScripCode As UInteger, ByVal Exch As Char, ByVal ExchType As Char, ByVal LastRate As Double, ByVal PrevClose As Double) As Boolean
        Try
            Dim i As Integer = 0
            Dim dblMtm As Double
            Dim dblAvgRate As Double
            Dim dblTotalMtm As Double = 0
            If grNetPos IsNot Nothing Then
                ' The loop stops one row short because the last row holds the MTM total, which is
                ' written after the loop.
                For i = 0 To grNetPos.Rows.Count - 2
                    Dim sExch As String = ""
                    Dim sExchType As String = ""
                    Dim sScripCode As String = ""
                    With grNetPos.Rows(i)
                        ' ScripKeySplit fills sExch, sExchType and sScripCode from the row's key
                        ' and exchange cells; the row matches only when all three agree with the
                        ' incoming tick.
                        ScripKeySplit(CStr(.Cells(m_key).Value), CStr(.Cells(m_Exchange).Value), sExch, sExchType, sScripCode)
                        If CLng(sScripCode) = iScripCode And sExch = Exch And sExchType = ExchType Then
                            ' A long or flat position (net quantity zero or more) takes the
                            ' average buy rate, and a short position takes the average sell rate.
                            If CInt(.Cells(m_NetQty).Value) >= 0 Then
                                dblAvgRate = CDbl(.Cells(m_AvgBuyRate).Value)
                            Else
                                dblAvgRate = CDbl(.Cells(m_AvgSellRate).Value)
                            End If
                            Dim drHolding() As DataRow
                            Dim sFilter As String = ""
                            ' Looks up this client's holding row for the same exchange, type and
                            ' code; a non-zero AvgRate from it replaces PrevClose as the reference
                            ' rate outside "D" mode.
                            sFilter = "ClientCode='" & g_ClientCode & "' AND Exch='" & sExch & "'"
                            sFilter = sFilter & " AND ExchType='" & sExchType & "'"
                            sFilter = sFilter & " AND ScripCode='" & CStr(iScripCode) & "'"
                            drHolding = GetDataRow(g_DSHolding, sFilter, "")
                            ' Segments M/D and N/U use the commodity/currency MTM variant, which
                            ' also receives the exchange, type and scrip code.
                            If (sExch = "M" AndAlso sExchType = "D") OrElse (sExch = "N" AndAlso sExchType = "U") Then
                                ' In "D" mode the reference is always PrevClose; otherwise a found
                                ' holding whose AvgRate is 0 also falls back to PrevClose, so
                                ' AvgRate 0 and PrevClose 250 gives 250.
                                If m_NetPosDropdownText = "D" Then
                                    dblMtm = getMtMForComm_Currency(CInt(.Cells(m_BuyQty).Value), CInt(.Cells(m_SellQty).Value), CDbl(.Cells(m_AvgBuyRate).Value), CDbl(.Cells(m_AvgSellRate).Value), LastRate, Exch, ExchType, iScripCode, CInt(.Cells(m_BodQty).Value), "D", PrevClose)
                                ElseIf drHolding.GetUpperBound(0) >= 0 Then
                                    dblMtm = getMtMForComm_Currency(CInt(.Cells(m_BuyQty).Value), CInt(.Cells(m_SellQty).Value), CDbl(.Cells(m_AvgBuyRate).Value), CDbl(.Cells(m_AvgSellRate).Value), LastRate, Exch, ExchType, iScripCode, CInt(.Cells(m_BodQty).Value), "N", CDbl(IIf(drHolding(0)("AvgRate") = 0, PrevClose, drHolding(0)("AvgRate"))))
                                Else
                                    dblMtm = getMtMForComm_Currency(CInt(.Cells(m_BuyQty).Value), CInt(.Cells(m_SellQty).Value), CDbl(.Cells(m_AvgBuyRate).Value), CDbl(.Cells(m_AvgSellRate).Value), LastRate, Exch, ExchType, iScripCode, CInt(.Cells(m_BodQty).Value), "N", PrevClose)
                                End If
                            ElseIf m_NetPosDropdownText = "D" Then
                                dblMtm = getMtM(CInt(.Cells(m_BuyQty).Value), CInt(.Cells(m_SellQty).Value), CDbl(.Cells(m_AvgBuyRate).Value), CDbl(.Cells(m_AvgSellRate).Value), LastRate, CInt(.Cells(m_BodQty).Value), "D", PrevClose)
                            ElseIf sExch = "N" And sExchType = "D" Then
                                If drHolding.GetUpperBound(0) >= 0 Then
                                    dblMtm = getMtM(CInt(.Cells(m_BuyQty).Value), CInt(.Cells(m_SellQty).Value), CDbl(.Cells(m_AvgBuyRate).Value), CDbl(.Cells(m_AvgSellRate).Value), LastRate, CInt(.Cells(m_BodQty).Value), "N", CDbl(IIf(drHolding(0)("AvgRate") = 0, PrevClose, drHolding(0)("AvgRate"))))
                                Else
                                    dblMtm = getMtM(CInt(.Cells(m_BuyQty).Value), CInt(.Cells(m_SellQty).Value), CDbl(.Cells(m_AvgBuyRate).Value), CDbl(.Cells(m_AvgSellRate).Value), LastRate, CInt(.Cells(m_BodQty).Value), "N", PrevClose)
                                End If
                            Else
                                dblMtm = getMtM(CInt(.Cells(m_BuyQty).Value), CInt(.Cells(m_SellQty).Value), CDbl(.Cells(m_AvgBuyRate).Value), CDbl(.Cells(m_AvgSellRate).Value), LastRate, CInt(.Cells(m_BodQty).Value), "N", PrevClose)
                            End If
                            ' N or B with type U shows rates and MTM to four decimals. Its
                            ' PrevRate shows the holding average only for exchange N outside "D"
                            ' mode.
                            If (sExch = "N" Or sExch = "B") And sExchType = "U" Then
                                .Cells(m_CurrRate).Style.Format = "#0.0000"
                                .Cells(m_PrevRate).Style.Format = "#0.0000"
                                .Cells(m_MtmPL).Style.Format = "#0.0000"
                                .Cells(m_CurrRate).Value = LastRate
                                If drHolding.GetUpperBound(0) >= 0 AndAlso sExch = "N" AndAlso m_NetPosDropdownText <> "D" Then
                                    .Cells(m_PrevRate).Value = IIf(drHolding(0)("AvgRate") = 0, PrevClose, drHolding(0)("AvgRate"))
                                Else
                                    .Cells(m_PrevRate).Value = PrevClose
                                End If
                                .Cells(m_MtmPL).Value = dblMtm
                            ElseIf Exch = "M" AndAlso ExchType = "D" Then
                                .Cells(m_CurrRate).Value = LastRate
                                If drHolding.GetUpperBound(0) >= 0 Then
                                    .Cells(m_PrevRate).Value = IIf(drHolding(0)("AvgRate") = 0, PrevClose, drHolding(0)("AvgRate"))
                                Else
                                    .Cells(m_PrevRate).Value = PrevClose
                                End If
                                .Cells(m_MtmPL).Value = dblMtm
                            ElseIf sExch = "N" And sExchType = "D" Then
                                If drHolding.GetUpperBound(0) >= 0 Then
                                    .Cells(m_PrevRate).Value = IIf(drHolding(0)("AvgRate") = 0, PrevClose, drHolding(0)("AvgRate"))
                                Else
                                    .Cells(m_PrevRate).Value = PrevClose
                                End If
                                .Cells(m_CurrRate).Value = LastRate
                                .Cells(m_MtmPL).Value = dblMtm
                            Else
                                .Cells(m_CurrRate).Value = LastRate
                                .Cells(m_PrevRate).Value = PrevClose
                                .Cells(m_MtmPL).Value = dblMtm
                            End If
                            m_bReturnValue = True
                        End If
                        ' Every row's MTM is summed, matched or not, so the total reflects the
                        ' whole grid; for example, rows of 120.5 and -20.5 give 100 in the last
                        ' row.
                        dblTotalMtm += CDbl(.Cells(m_MtmPL).Value)
                    End With
                Next
                If grNetPos.RowCount > 0 Then
                    grNetPos.Rows(grNetPos.RowCount - 1).Cells(m_MtmPL).Value = dblTotalMtm
                End If
            End If
            If grHoldings IsNot Nothing Then
                Dim bHoldingFound As Boolean = False
                Dim dblBodMtm As Double = 0
                ' Commodity ticks (M/D or N/X) update grHoldingsComm, pricing the holding's total
                ' quantity from PrevClose to LastRate through getBODMtoMForComm.
                If (Exch = "M" And ExchType = "D") OrElse (Exch = "N" And ExchType = "X") Then
                    For i = 0 To grHoldingsComm.RowCount - 1
                        If Convert.ToInt64(grHoldingsComm.Rows(i).Cells(m_ScripCode).Value) = iScripCode And grHoldingsComm.Rows(i).Cells(m_Exch).Value = Exch And grHoldingsComm.Rows(i).Cells(m_ExchType).Value = ExchType Then
                            dblBodMtm = getBODMtoMForComm(CInt(grHoldingsComm.Rows(i).Cells(m_TotalQty).Value), PrevClose, LastRate, Exch, ExchType, iScripCode)
                            grHoldingsComm.Rows(i).Cells(m_CurrRate).Value = LastRate
                            grHoldingsComm.Rows(i).Cells(m_PrevRate).Value = PrevClose
                            grHoldingsComm.Rows(i).Cells(m_MtmPL4Hold).Value = dblBodMtm
                            bHoldingFound = True
                            ' Only the first matching holding row is updated.
                            Exit For
                        End If
                    Next
                Else
                    For i = 0 To grHoldings.RowCount - 1
                        Dim lBseCode As Long = 0
                        Dim lNseCode As Long = 0
                        ' A code cell such as "100/200" carries both listings, and splitting it
                        ' gives NSE code 100 and BSE code 200. A single code is assigned by the
                        ' row's exchange name, and any other exchange leaves both codes at 0.
                        If grHoldings.Rows(i).Cells(m_ScripCode).Value.ToString().Contains("/") Then
                            lNseCode = CLng(grHoldings.Rows(i).Cells(m_ScripCode).Value.ToString().Split("/"c)(0))
                            lBseCode = CLng(grHoldings.Rows(i).Cells(m_ScripCode).Value.ToString().Split("/"c)(1))
                        ElseIf grHoldings.Rows(i).Cells(m_Exchange).Value = "BSE" Or grHoldings.Rows(i).Cells(m_Exchange).Value = "MCX-SX" Then
                            lBseCode = CLng(grHoldings.Rows(i).Cells(m_ScripCode).Value)
                        ElseIf grHoldings.Rows(i).Cells(m_Exchange).Value = "NSE" Then
                            lNseCode = CLng(grHoldings.Rows(i).Cells(m_ScripCode).Value)
                        End If
                        If lBseCode = iScripCode Or lNseCode = iScripCode Then
                            ' For type C rows, the BSE or NSE rate column is written only when the
                            ' tick comes from that exchange and the row has a code for it.
                            If grHoldings.Rows(i).Cells(m_ExchType).Value = "C" Then
                                If lBseCode > 0 And Exch = "B" Then
                                    grHoldings.Rows(i).Cells(m_BseRate).Value = Format(LastRate, "#0.00")
                                End If
                                If lNseCode > 0 And Exch = "N" Then
                                    grHoldings.Rows(i).Cells(m_NseRate).Value = Format(LastRate, "#0.00")
                                End If
                            ElseIf grHoldings.Rows(i).Cells(m_ExchType).Value = "D" Then
                                ' Type D writes the raw rate without formatting.
                                grHoldings.Rows(i).Cells(m_NseRate).Value = LastRate
                            ElseIf grHoldings.Rows(i).Cells(m_ExchType).Value = "U" Then
                                ' Type U prefers the NSE column, and the MCX-SX column is used
                                ' only when the row has no NSE code.
                                If lNseCode > 0 Then
                                    grHoldings.Rows(i).Cells(m_NseRate).Value = Format(LastRate, "#0.0000")
                                ElseIf lBseCode > 0 Then
                                    grHoldings.Rows(i).Cells(m_McxSxRate).Value = Format(LastRate, "#0.0000")
                                End If
                            End If
                            bHoldingFound = True
                            Exit For
                        End If
                    Next
                End If
                ' Holding values are recalculated once, after the single matching row has been
                ' updated.
                If bHoldingFound Then
                    UpdateCurrentValueOfHolding()
                    m_bReturnValue = True
                End If
            End If
            ' The orders grid is only searched and no cell is changed; a code match just raises
            ' the flag.
            If grOrders IsNot Nothing Then
                Dim bOrderFound As Boolean = False
                For i = 0 To grOrders.RowCount - 1
                    If CLng(grOrders.Rows(i).Cells(m_ScripCode).Value) = iScripCode Then
                        bOrderFound = True
                        Exit For
                    End If
                Next
                If bOrderFound Then
                    m_bReturnValue = True
                End If
            End If
        Catch ex As Exception
            ' Failures are logged with their stack trace and swallowed, so the caller gets no
            ' exception.
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Function

End Class
