' Fills the net position grid grNetPos from a dataset of positions, optionally narrowed to one
' market segment picked in cmbNetPosSegment. Each source row becomes one grid row. The row gets
' trade-for-trade and series values from the shared g_ScripInHash table, a one-item exchange combo
' cell, and its quantities, rates, values and P&L copied as text. RequestForSingleScripDetail is
' then called for that scrip. Grid row i matches source row i because the grid is cleared first
' and one row is appended per source row, in order. Any exception is logged and swallowed, so the
' rows filled so far stay in the grid.
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Command
Imports System.Drawing.Printing

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form


    Private Sub NetDayFill(ByVal ds As DataSet)
        Try
            Dim strKey As String = ""
            grNetPos.Rows.Clear()
            Dim dr() As DataRow
            Dim strSegmentFilter As String = ""
            ' Index 1 to 4 selects one segment. Index 0, or any other index, leaves the filter
            ' empty, and the whole of table 0 is shown by the else branch.
            If Me.cmbNetPosSegment.SelectedIndex = 1 Then    'CASH
                strSegmentFilter = strSegmentFilter & "ExchType='C'"
            ElseIf Me.cmbNetPosSegment.SelectedIndex = 2 Then    'FUTURE
                ' Futures take both N and B exchanges with ExchType D. M with D is kept apart as
                ' commodity at index 4.
                strSegmentFilter = strSegmentFilter & "(Exch='N' OR Exch='B') AND ExchType='D'"
            ElseIf Me.cmbNetPosSegment.SelectedIndex = 3 Then    'OPTION
                strSegmentFilter = strSegmentFilter & "ExchType='U'"
            ElseIf Me.cmbNetPosSegment.SelectedIndex = 4 Then    'COMMODITY
                strSegmentFilter = strSegmentFilter & "Exch='M' AND ExchType='D'"
            End If
            ' The grid was already cleared above, so a null dataset leaves an empty grid rather
            ' than stale rows.
            If ds Is Nothing Then
                Exit Sub
            End If

            If strSegmentFilter <> "" Then
                Dim i As Integer = 0
                ' The segment expression uses DataTable filter syntax, with column names and
                ' quoted single-letter codes.
                dr = Module1.GetDataRow(ds, strSegmentFilter, "")
                grNetPos.Rows.Clear()
                If dr.GetUpperBound(0) >= 0 Then
                    For i = 0 To (dr.Count - 1)
                        ' The cleared grid makes the row just added land at index i, which the
                        ' Rows(i) lookups below depend on.
                        grNetPos.Rows.Add()
                        ' The key is exchange, exchange type and scrip code joined without
                        ' separators. For example N, C and 2885 give "NC2885", the form looked up
                        ' in g_ScripInHash.
                        strKey = dr(i)(m_Exch) & dr(i)("ExchType") & dr(i)("ScripCode")
                        If g_ScripInHash.ContainsKey(strKey) Then
                            objScripsInHash = CType(g_ScripInHash.Item(strKey), ScripMasterForHashTbl)
                            grNetPos.Rows(i).Cells(m_TT).Value = objScripsInHash.TradeforTrade
                            grNetPos.Rows(i).Cells(m_Series).Value = objScripsInHash.Series
                            strKey = ""
                        End If

                        ' The cast throws InvalidCastException if the m_Exchange column is not a
                        ' combo column. The outer Catch then ends the whole fill.
                        Dim cellExchange As DataGridViewComboBoxCell = CType(Me.grNetPos.Rows(i).Cells(m_Exchange), DataGridViewComboBoxCell)
                        ' Only six exchange and type pairs get a display name. Any other pair,
                        ' such as M with C or B with U, leaves the combo cell empty.
                        If dr(i)("ExchType").ToString() = "D" AndAlso dr(i)(m_Exch).ToString() = "M" Then
                            cellExchange.Items.Add("MCX")
                            cellExchange.Value = "MCX"
                        ElseIf dr(i)("ExchType").ToString() = "C" AndAlso dr(i)(m_Exch).ToString() = "N" Then
                            cellExchange.Items.Add("NSE")
                            cellExchange.Value = "NSE"
                        ElseIf dr(i)("ExchType").ToString() = "D" AndAlso dr(i)(m_Exch).ToString() = "N" Then
                            cellExchange.Items.Add("NSE")
                            cellExchange.Value = "NSE"
                        ElseIf dr(i)("ExchType").ToString() = "U" AndAlso dr(i)(m_Exch).ToString() = "N" Then
                            cellExchange.Items.Add("NSE")
                            cellExchange.Value = "NSE"
                        ElseIf dr(i)("ExchType").ToString() = "C" AndAlso dr(i)(m_Exch).ToString() = "B" Then
                            cellExchange.Items.Add("BSE")
                            cellExchange.Value = "BSE"
                        ElseIf dr(i)("ExchType").ToString() = "D" AndAlso dr(i)(m_Exch).ToString() = "B" Then
                            cellExchange.Items.Add("BSE")
                            cellExchange.Value = "BSE"
                        End If

                        ' This stores the same concatenated key as strKey, so later code can match
                        ' grid rows to scrips by exchange, type and code.
                        grNetPos.Rows(i).Cells(m_key).Value = dr(i)(m_Exch) & dr(i)("ExchType") & dr(i)("ScripCode")
                        grNetPos.Rows(i).Cells(m_Name).Value = dr(i)("ScripName").ToString()
                        grNetPos.Rows(i).Cells(m_Exch).Value = dr(i)(m_Exch).ToString()
                        ' OrderFor D combined with MTFFlag Y is shown as "Paylater", and any other
                        ' OrderFor value is shown unchanged. IIf evaluates both branches before
                        ' choosing, so both ToString calls always run.
                        grNetPos.Rows(i).Cells("Product").Value = IIf(dr(i)("OrderFor").ToString() = "D" AndAlso dr(i)("MTFFlag").ToString() = "Y", "Paylater", dr(i)("OrderFor").ToString())
                        grNetPos.Rows(i).Cells(m_PrevRate).Value = dr(i)("PreviousClose").ToString()
                        ' Beginning-of-day quantity is not read from the dataset and is set to "0"
                        ' for every row.
                        grNetPos.Rows(i).Cells(m_BodQty).Value = "0"
                        grNetPos.Rows(i).Cells(m_BuyQty).Value = dr(i)("BuyQty").ToString()
                        grNetPos.Rows(i).Cells(m_SellQty).Value = dr(i)("SellQty").ToString()
                        grNetPos.Rows(i).Cells(m_AvgBuyRate).Value = dr(i)("BuyAvgRate").ToString()
                        grNetPos.Rows(i).Cells(m_AvgSellRate).Value = dr(i)("SellAvgRate").ToString()
                        grNetPos.Rows(i).Cells(m_BuyValue).Value = dr(i)("BuyValue").ToString()
                        grNetPos.Rows(i).Cells(m_SellValue).Value = dr(i)("SellValue").ToString()
                        grNetPos.Rows(i).Cells(m_NetQty).Value = dr(i)("NetQty").ToString()
                        grNetPos.Rows(i).Cells(m_BookedPL).Value = (dr(i)("BookedPL").ToString())
                        grNetPos.Rows(i).Cells(m_MtmPL).Value = (dr(i)("MTOM").ToString())
                        grNetPos.Rows(i).Cells(m_CurrRate).Value = dr(i)("LTP").ToString()

                        If g_RequestedScrip1.ContainsKey(dr(i)("ScripCode")) Then
                            If alBCastdata1.ContainsKey(dr(i)("ScripCode") & dr(i)(m_Exch) & dr(i)("ExchType")) Then
                                Dim dt As BcastData = alBCastdata1.Item(dr(i)("ScripCode") & dr(i)(m_Exch) & dr(i)("ExchType"))
                            End If
                        End If
                        ' An empty ScripCode is sent as 0. A non-numeric code makes
                        ' Convert.ToInt64 throw, which stops the loop and leaves later rows
                        ' unfilled.
                        RequestForSingleScripDetail(Convert.ToInt64(If(String.IsNullOrEmpty(dr(i)("ScripCode").ToString), 0, dr(i)("ScripCode"))), dr(i)(m_Exch), dr(i)("ExchType"))

                    Next i
                End If
                ' Returning here keeps the unfiltered branch from also appending every row of
                ' table 0 after the filtered rows.
                Exit Sub
            Else

                Dim i As Integer = 0

                ' With no segment filter, every row of the first table is shown in its stored
                ' order.
                For i = 0 To (ds.Tables(0).Rows.Count - 1)
                    grNetPos.Rows.Add()

                    Dim drow As DataRow = ds.Tables(0).Rows(i)
                    ' The key is built the same way as in the filtered branch, so both branches
                    ' find the same g_ScripInHash entries.
                    strKey = drow(m_Exch) & drow("ExchType") & drow("ScripCode")
                    If g_ScripInHash.ContainsKey(strKey) Then
                        objScripsInHash = CType(g_ScripInHash.Item(strKey), ScripMasterForHashTbl)
                        grNetPos.Rows(i).Cells(m_TT).Value = objScripsInHash.TradeforTrade
                        grNetPos.Rows(i).Cells(m_Series).Value = objScripsInHash.Series
                        ' Clearing strKey after a hit matches the filtered branch. The key is
                        ' rebuilt for each row anyway.
                        strKey = ""
                    End If

                    Dim cellExchange As DataGridViewComboBoxCell = CType(Me.grNetPos.Rows(i).Cells(m_Exchange), DataGridViewComboBoxCell)
                    ' This is the same six-pair exchange naming as the filtered branch, so the two
                    ' branches must be changed together to stay consistent.
                    If drow("ExchType").ToString() = "D" AndAlso drow(m_Exch).ToString() = "M" Then
                        cellExchange.Items.Add("MCX")
                        cellExchange.Value = "MCX"
                    ElseIf drow("ExchType").ToString() = "C" AndAlso drow(m_Exch).ToString() = "N" Then
                        cellExchange.Items.Add("NSE")
                        cellExchange.Value = "NSE"
                    ElseIf drow("ExchType").ToString() = "D" AndAlso drow(m_Exch).ToString() = "N" Then
                        cellExchange.Items.Add("NSE")
                        cellExchange.Value = "NSE"
                    ElseIf drow("ExchType").ToString() = "U" AndAlso drow(m_Exch).ToString() = "N" Then
                        cellExchange.Items.Add("NSE")
                        cellExchange.Value = "NSE"
                    ElseIf drow("ExchType").ToString() = "C" AndAlso drow(m_Exch).ToString() = "B" Then
                        cellExchange.Items.Add("BSE")
                        cellExchange.Value = "BSE"
                    ElseIf drow("ExchType").ToString() = "D" AndAlso drow(m_Exch).ToString() = "B" Then
                        cellExchange.Items.Add("BSE")
                        cellExchange.Value = "BSE"
                    End If


                    grNetPos.Rows(i).Cells(m_key).Value = drow(m_Exch) & drow("ExchType") & drow("ScripCode")
                    grNetPos.Rows(i).Cells(m_Name).Value = drow("ScripName").ToString()
                    grNetPos.Rows(i).Cells(m_Exch).Value = drow(m_Exch).ToString()

                    ' The same Paylater rule as the filtered branch applies to the unfiltered
                    ' rows.
                    grNetPos.Rows(i).Cells("Product").Value = IIf(drow("OrderFor").ToString() = "D" AndAlso drow("MTFFlag").ToString() = "Y", "Paylater", drow("OrderFor").ToString())
                    grNetPos.Rows(i).Cells(m_PrevRate).Value = drow("PreviousClose").ToString()
                    grNetPos.Rows(i).Cells(m_BodQty).Value = "0"
                    grNetPos.Rows(i).Cells(m_BuyQty).Value = drow("BuyQty").ToString()
                    grNetPos.Rows(i).Cells(m_SellQty).Value = drow("SellQty").ToString()
                    grNetPos.Rows(i).Cells(m_AvgBuyRate).Value = drow("BuyAvgRate").ToString()
                    grNetPos.Rows(i).Cells(m_AvgSellRate).Value = drow("SellAvgRate").ToString()
                    grNetPos.Rows(i).Cells(m_BuyValue).Value = drow("BuyValue").ToString()
                    grNetPos.Rows(i).Cells(m_SellValue).Value = drow("SellValue").ToString()
                    grNetPos.Rows(i).Cells(m_NetQty).Value = drow("NetQty").ToString()
                    grNetPos.Rows(i).Cells(m_BookedPL).Value = drow("BookedPL").ToString()
                    grNetPos.Rows(i).Cells(m_MtmPL).Value = drow("MTOM").ToString()
                    grNetPos.Rows(i).Cells(m_CurrRate).Value = drow("LTP").ToString()
                    If g_RequestedScrip1.ContainsKey(drow("ScripCode")) Then
                        If alBCastdata1.ContainsKey(drow("ScripCode") & drow(m_Exch) & drow("ExchType")) Then
                            Dim dt As BcastData = alBCastdata1.Item(drow("ScripCode") & drow(m_Exch) & drow("ExchType"))
                        End If
                    End If
                    ' As in the filtered branch, a detail request goes out for each displayed
                    ' scrip, with empty codes sent as 0.
                    RequestForSingleScripDetail(Convert.ToInt64(If(String.IsNullOrEmpty(drow("ScripCode").ToString), 0, drow("ScripCode"))), drow(m_Exch), drow("ExchType"))
                Next i
            End If


        Catch ex As Exception
            ' The stack trace and the full exception text are both logged. Nothing is rethrown, so
            ' callers cannot tell that the fill stopped early.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

End Class
