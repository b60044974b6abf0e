' Builds the net position grid for the selected client from the holding and equity trade DataSets.
' FillNetPositionData filters rows by client and segment and turns each distinct instrument into a
' pipe-joined key through AddToScriplist or AddToScriplistNSEBSE. It then adds one grid row per
' key and passes the key's parts to the getNetPosition family to fill that row. Keys have two
' shapes: four parts (ScripCode|Exch|ExchType|delvIntra) for MCX derivatives and three parts
' (ExchType|UniqueKey|delvIntra) otherwise, and the consumers tell them apart by the second and
' third parts. The last grid row is then overwritten with column totals.
Imports C1.Win.C1FlexGrid

Partial Public Class frmReport
    Inherits Form

#Region "Const Variables"

#End Region

#Region "Private Variables"


    ''' <summary>
    ''' In the "N" view (type index 0) it adds non-cash holdings, then trades, folding trades on a
    ''' held instrument into that holding's handling; in the "D" view it shows trades only. The key
    ''' order built by the two helpers must match the argument order the getNetPosition calls expect
    ''' after splitting on "|".
    ''' </summary>
    Private Sub FillNetPositionData()
        Dim strFilter As String = ""
        Dim scripList As New List(Of String)

        Dim delvIntra As String = "Delivery"

        Dim dtRows() As DataRow
        Dim drNetPos As DataRow

        Dim i As Integer = 0
        Dim n As Integer = 0
        Dim j As Short

        Dim dblBuyValue As Double
        Dim dblSellValue As Double
        Dim dblBookedPL As Double
        Dim dblMtmPL As Double

        ' Nothing runs until the form's load has finished, so combo change events fired during
        ' setup do not build the grid.
        If IsLoadComplete = False Then Exit Sub

        Try
            ' A blank client code leaves the grid as it was rather than clearing it.
            If g_ClientCode.Trim = "" Then
                Exit Sub
            End If

            ' strFilter is a DataTable filter expression, and segment conditions are ANDed onto
            ' it: client "AB1" with segment index 4 gives ClientCode='AB1' AND Exch='M' AND
            ' ExchType='D'. Segment index 0 adds nothing, so all segments show.
            strFilter = "ClientCode='" & g_ClientCode & "'"
            ' Any type index other than 0 or 1 leaves column visibility and m_NetPosDropdownText
            ' unchanged.
            If cmbNetPosType.SelectedIndex = 1 Then
                grNetPos.Columns(m_BodQty).Visible = False
                grNetPos.Columns(m_PrevRate).Visible = False
                m_NetPosDropdownText = "D"
            ElseIf cmbNetPosType.SelectedIndex = 0 Then
                grNetPos.Columns(m_BodQty).Visible = True
                grNetPos.Columns(m_PrevRate).Visible = True
                m_NetPosDropdownText = "N"
            End If

            If cmbNetPosSegment.SelectedIndex = 1 Then
                strFilter &= " AND ExchType='C'"
            ElseIf cmbNetPosSegment.SelectedIndex = 2 Then
                strFilter &= " AND (Exch='N' OR Exch='B') AND ExchType='D'"
            ElseIf cmbNetPosSegment.SelectedIndex = 3 Then
                strFilter &= " AND ExchType='U'"
            ElseIf cmbNetPosSegment.SelectedIndex = 4 Then
                strFilter &= " AND Exch='M' AND ExchType='D'"
            End If

            ' DoEvents lets pending UI messages run before the grid is cleared and rebuilt.
            If cmbNetPosType.SelectedIndex = 0 Then
                Application.DoEvents()

                grNetPos.Rows.Clear()
                Dim scripListHolding As New List(Of String)
                Dim scripListOnlyHolding As New List(Of String)

                Dim dtrowsholding() As DataRow
                Dim dr As DataRow
                Dim j1 As Short

                Dim i1 As Integer = 0
                Dim j2 As Integer = 0

                ' Holding rows are keyed with delvIntra fixed to "Delivery", and AddToScriplist
                ' drops duplicates, so each held instrument appears once.
                dtrowsholding = GetDataRow(g_DSHolding, strFilter, "")
                n = 0
                While n <= dtrowsholding.GetUpperBound(0)
                    If dtrowsholding.GetUpperBound(0) >= 0 Then
                        dr = dtrowsholding(n)
                        AddToScriplist(scripListHolding, dr("ScripCode"), dr("Exch"), dr("ExchType"), delvIntra)
                    End If
                    dr = Nothing
                    n += 1
                End While

                For i = 0 To scripListHolding.Count - 1
                    Dim scriparrlistholding() As String = CStr(scripListHolding(i)).Split("|")
                    ' Part 2 is ExchType; holdings whose ExchType contains "C" get no row here and
                    ' reach the grid only through matching trades below.
                    If scriparrlistholding(2).Contains("C") = False Then
                        j = grNetPos.Rows.Add
                        getNetPositionforHolding(scriparrlistholding(0), scriparrlistholding(1), scriparrlistholding(2), scriparrlistholding(3), j)
                    End If
                Next

                Dim l As Integer = 0
                Dim wherecond As String = ""
                ' Each filtered trade is looked up in the holdings by ExchType and UniqueKey for
                ' the same client.
                dtRows = GetDataRow(g_DSTradesEquity, strFilter, "")
                For n = 0 To dtRows.GetUpperBound(0)
                    wherecond = "ExchType ='" & dtRows(n)("ExchType") & "' And UniqueKey='" & dtRows(n)("UniqueKey") & "' And ClientCode='" & g_ClientCode & "'"
                    dtrowsholding = GetDataRow(g_DSHolding, wherecond, "")
                    If dtrowsholding.GetUpperBound(0) >= 0 Then
                        dr = dtrowsholding(0)
                        ' scripListOnlyHolding records held instruments already processed, so a
                        ' second trade on one is skipped with Continue For, because the first pass
                        ' already gathered all its trades. MCX derivatives are matched by
                        ' ScripCode, others by ExchType and UniqueKey.
                        If dr("Exch") = "M" AndAlso dr("ExchType") = "D" Then
                            If scripListOnlyHolding.IndexOf(dr("ScripCode") & "|" & dr("Exch") & "|" & dr("ExchType") & "|" & delvIntra) < 0 Then
                                ' strFilter is reused to select all trades on this instrument; the
                                ' segment filter is not read again after dtRows was fetched.
                                strFilter = "Exch='" & dr("Exch") & "' AND ExchType='" & dr("ExchType") & "' And ScripCode='" & dr("ScripCode") & "' and ClientCode='" & g_ClientCode & "'"
                            Else
                                dtrowsholding = Nothing
                                dr = Nothing
                                Continue For
                            End If
                        Else
                            If scripListOnlyHolding.IndexOf(dr("ExchType") & "|" & dr("UniqueKey") & "|" & delvIntra) < 0 Then
                                strFilter = "ExchType='" & dr("ExchType") & "' And UniqueKey='" & dr("UniqueKey") & "' and ClientCode='" & g_ClientCode & "'"
                            Else
                                dtrowsholding = Nothing
                                dr = Nothing
                                Continue For
                            End If
                        End If
                        Dim dtrowsDP() As DataRow
                        dtrowsDP = GetDataRow(g_DSTradesEquity, strFilter, "")
                        ' A held cash instrument is never recorded in scripListOnlyHolding, so
                        ' each of its trades repeats this pass, but key de-duplication keeps a
                        ' single entry per trade key.
                        If dr("ExchType").ToString = "C" Then
                            For l = 0 To dtrowsDP.GetUpperBound(0)
                                AddToScriplistNSEBSE(scripList, dtrowsDP(l)("ExchType"), dtrowsDP(l)("UniqueKey"), dtrowsDP(l)("delvIntra"))
                            Next
                        ElseIf dr("ExchType").ToString = "D" Or dr("ExchType").ToString = "U" Then
                            For l = 0 To dtrowsDP.GetUpperBound(0)
                                ' For held D or U instruments only trades marked Intraday, "S" or
                                ' "C" get trade entries; other trades on the instrument add no
                                ' entry of their own.
                                If dtrowsDP(l)("DelvIntra") = "Intraday" Then
                                    If dr("Exch").ToString = "M" Then
                                        AddToScriplist(scripList, dtrowsDP(l)("ScripCode"), dtrowsDP(l)("Exch"), dtrowsDP(l)("ExchType"), dtrowsDP(l)("delvIntra"))
                                    Else
                                        AddToScriplistNSEBSE(scripList, dtrowsDP(l)("ExchType"), dtrowsDP(l)("UniqueKey"), dtrowsDP(l)("delvIntra"))
                                    End If
                                ElseIf dtrowsDP(l)("DelvIntra") = "S" OrElse dtrowsDP(l)("DelvIntra") = "C" Then
                                    AddToScriplistNSEBSE(scripList, dtrowsDP(l)("ExchType"), dtrowsDP(l)("UniqueKey"), dtrowsDP(l)("delvIntra"))
                                End If
                            Next
                            ' The holding is recorded after its trades, so later trades on it take
                            ' the Continue For branch above.
                            If dr("Exch").ToString = "M" Then
                                AddToScriplist(scripListOnlyHolding, dr("ScripCode"), dr("Exch"), dr("ExchType"), delvIntra)
                            Else
                                AddToScriplistNSEBSE(scripListOnlyHolding, dr("ExchType"), dr("UniqueKey"), delvIntra)
                            End If
                        End If
                    Else
                        ' With no matching holding the trade gets its own entry, four-part for MCX
                        ' derivatives.
                        drNetPos = dtRows(n)
                        If drNetPos("Exch") = "M" AndAlso drNetPos("ExchType") = "D" Then
                            AddToScriplist(scripList, drNetPos("ScripCode"), drNetPos("Exch"), drNetPos("ExchType"), drNetPos("delvIntra"))
                        Else
                            AddToScriplistNSEBSE(scripList, drNetPos("ExchType"), drNetPos("UniqueKey"), drNetPos("delvIntra"))
                        End If
                    End If
                    dtrowsholding = Nothing
                    dr = Nothing
                Next


                ' Trade rows follow the holding rows. Parts 1 and 2 equal to "M" and "D" mark the
                ' four-part key shape, which selects the overload taking ScripCode.
                For i1 = 0 To scripList.Count - 1
                    Dim scriparrlist() As String = CStr(scripList(i1)).Split("|")
                    j1 = grNetPos.Rows.Add
                    If scriparrlist(1) = "M" AndAlso scriparrlist(2) = "D" Then
                        getNetPosition(scriparrlist(0), scriparrlist(1), scriparrlist(2), scriparrlist(3), j1)
                    Else
                        getNetPosition(scriparrlist(0), scriparrlist(1), scriparrlist(2), j1)
                    End If
                Next

                ' Held instruments are passed their position j2 in scripListOnlyHolding as the
                ' last argument rather than a newly added row index; no rows are added in this
                ' loop.
                For j2 = 0 To scripListOnlyHolding.Count - 1
                    Dim scriparrlistonlyholding() As String = CStr(scripListOnlyHolding(j2)).Split("|")
                    If scriparrlistonlyholding(1) = "M" AndAlso scriparrlistonlyholding(2) = "D" Then
                        getNetPositionforUpdateRow(scriparrlistonlyholding(0), scriparrlistonlyholding(1), scriparrlistonlyholding(2), scriparrlistonlyholding(3), j2)
                    Else
                        getNetPositionforUpdateRow(scriparrlistonlyholding(0), scriparrlistonlyholding(1), scriparrlistonlyholding(2), j2)
                    End If
                Next

            Else
                ' The "D" view builds keys from trades exactly like the no-holding case above, and
                ' only then clears the grid.
                dtRows = GetDataRow(g_DSTradesEquity, strFilter, "")
                n = 0
                While n <= dtRows.GetUpperBound(0)
                    drNetPos = dtRows(n)
                    If drNetPos("Exch") = "M" AndAlso drNetPos("ExchType") = "D" Then
                        AddToScriplist(scripList, drNetPos("ScripCode"), drNetPos("Exch"), drNetPos("ExchType"), drNetPos("delvIntra"))
                    Else
                        AddToScriplistNSEBSE(scripList, drNetPos("ExchType"), drNetPos("UniqueKey"), drNetPos("delvIntra"))
                    End If
                    drNetPos = Nothing
                    n += 1
                End While

                grNetPos.Rows.Clear()
                For i = 0 To scripList.Count - 1
                    j = grNetPos.Rows.Add
                    Dim scriparrlist() As String = CStr(scripList(i)).Split("|")
                    If scriparrlist(1) = "M" AndAlso scriparrlist(2) = "D" Then
                        getNetPosition(scriparrlist(0), scriparrlist(1), scriparrlist(2), scriparrlist(3), j)
                    Else
                        getNetPosition(scriparrlist(0), scriparrlist(1), scriparrlist(2), j)
                    End If
                Next
            End If

            Dim k As Integer
            ' Every row except the last is summed and the last receives the totals; with no rows
            ' at all, Rows.Count - 1 is -1 and the exception goes to the Catch.
            For k = 0 To grNetPos.Rows.Count - 2
                dblBuyValue += grNetPos.Rows(k).Cells(m_BuyValue).Value
                dblSellValue += grNetPos.Rows(k).Cells(m_SellValue).Value
                dblBookedPL += grNetPos.Rows(k).Cells(m_BookedPL).Value
                dblMtmPL += grNetPos.Rows(k).Cells(m_MtmPL).Value
            Next
            ' "#.0000" gives four decimals without a leading zero: 1234.5 becomes "1234.5000" and
            ' 0 becomes ".0000".
            grNetPos.Rows(grNetPos.Rows.Count - 1).Cells(m_BuyValue).Value = Format(dblBuyValue, "#.0000")
            grNetPos.Rows(grNetPos.Rows.Count - 1).Cells(m_SellValue).Value = Format(dblSellValue, "#.0000")
            grNetPos.Rows(grNetPos.Rows.Count - 1).Cells(m_BookedPL).Value = Format(dblBookedPL, "#.0000")
            grNetPos.Rows(grNetPos.Rows.Count - 1).Cells(m_MtmPL).Value = Format(dblMtmPL, "#.0000")

            ' The totals row is set apart with a dark red background and white text.
            grNetPos.Rows(grNetPos.Rows.Count - 1).DefaultCellStyle.BackColor = clrDARKRED
            grNetPos.Rows(grNetPos.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.White

            RequestForRate(GridType.NetPositionGrid)

            TabCtrl.SelectedTab.Tag = 0
            LabelPosition(GridType.NetPositionGrid)
        Catch ex As Exception
            ' Failures are only logged, so the grid can be left partly built.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the four-part key, e.g. "123|M|D|Intraday", only if that exact string is absent;
    ''' IndexOf scans linearly, so cost grows with list length. The list is changed in place.
    ''' </summary>
    Private Sub AddToScriplist(ByRef arrScripList As List(Of String), ScripCode As String, Exch As String, ExchType As String, delvIntra As String)
        If arrScripList.IndexOf(ScripCode & "|" & Exch & "|" & ExchType & "|" & delvIntra) < 0 Then
            arrScripList.Add(ScripCode & "|" & Exch & "|" & ExchType & "|" & delvIntra)
        End If
    End Sub

    ''' <summary>
    ''' Adds the three-part key with UniqueKey trimmed: ExchType "C", UniqueKey " XYZ ", delvIntra
    ''' "Delivery" gives "C|XYZ|Delivery", so keys differing only in surrounding spaces count as
    ''' duplicates.
    ''' </summary>
    Private Sub AddToScriplistNSEBSE(ByRef arrScripList As List(Of String), ExchType As String, UniqueKey As String, delvIntra As String)
        If arrScripList.IndexOf(ExchType & "|" & UniqueKey.Trim & "|" & delvIntra) < 0 Then
            arrScripList.Add(ExchType & "|" & UniqueKey.Trim & "|" & delvIntra)
        End If
    End Sub

#End Region

End Class
