' Loads net-position rows from a DataSet into the grNetPos grid, optionally narrowed by the
' segment chosen in cmbNetPosSegment. A non-empty segment filter is passed to GetDataRow, and with
' no filter every row of the first table is used; both branches fill each grid row the same way.
' For each row the code reads scrip details from the g_ScripInHash cache, sets a single-item
' exchange combo, copies the position figures as text and then calls RequestForSingleScripDetail
' for that scrip. The method also relies on shared form state: m_NetPosDropdownText, nBodQty and
' objScripsInHash. Any exception is logged through ErrorLog and is not rethrown.
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Util
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports System.Web.UI.Page
Imports System.Reflection.Emit
Imports TradeStationMain.CMWallSegment
Imports AppUserRights

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

#Region "Variable Declaration"


#End Region

    ''' <summary>
    ''' Rebuilds grNetPos from scratch on every call, so grid row i always matches source row i. It
    ''' touches shared fields: nBodQty and objScripsInHash are overwritten per row, and one detail
    ''' request is issued per grid row.
    ''' </summary>
    Private Sub NetwiseFill(ByVal ds As DataSet)

        Try
            Dim i As Int16 = 0
            ' A Nothing dataset returns before Rows.Clear, so the grid keeps whatever it showed
            ' before.
            If ds Is Nothing Then
                Exit Sub
            End If
            Dim Seg As String = ""
            ' Segment index to filter: 1 gives cash (ExchType C), 2 gives N or B derivatives, 3
            ' gives ExchType U, and 4 gives M derivatives. Index 0 or any other index leaves Seg
            ' empty, which selects the unfiltered branch below. For example, index 2 builds
            ' "(Exch='N' OR Exch='B') AND ExchType='D'".
            If cmbNetPosSegment.SelectedIndex = 1 Then
                Seg = Seg + "ExchType='C'"
            ElseIf cmbNetPosSegment.SelectedIndex = 2 Then
                Seg = Seg + "(Exch='N' OR Exch='B') AND ExchType='D'"
            ElseIf cmbNetPosSegment.SelectedIndex = 3 Then
                Seg = Seg + "ExchType='U'"
            ElseIf cmbNetPosSegment.SelectedIndex = 4 Then
                Seg = Seg + "Exch='M' AND ExchType='D'"
            End If
            Dim dRow As DataRow()
            If Seg <> "" Then
                Dim strKey As String = ""
                ' The filter text goes to GetDataRow with an empty third argument, and the
                ' returned array is indexed in step with the grid rows.
                dRow = GetDataRow(ds, Seg, "")
                grNetPos.Rows.Clear()
                ' GetUpperBound(0) is -1 for an empty result, so no rows are added and the grid
                ' stays cleared.
                If dRow.GetUpperBound(0) >= 0 Then
                    Dim nUpperBound As Int16
                    nUpperBound = dRow.Count() - 1
                    For i = 0 To nUpperBound
                        grNetPos.Rows.Add()
                        ' When the dropdown text is "N", the BodQty cell is zeroed first and
                        ' nBodQty takes that zero. The cell itself is later filled from the BodQty
                        ' column.
                        If m_NetPosDropdownText = "N" Then
                            grNetPos.Rows(i).Cells(m_BodQty).Value = 0
                            nBodQty = grNetPos.Rows(i).Cells(m_BodQty).Value
                        End If

                        ' The cache key joins exchange, type and code in that order, so N, C and
                        ' 123 give "NC123". The broadcast lookup further down joins code, exchange
                        ' and type in a different order.
                        strKey = (dRow(i)(m_Exch) & dRow(i)("ExchType") & dRow(i)("ScripCode"))
                        ' Scrips missing from the cache leave the TT and Series cells empty.
                        If g_ScripInHash.ContainsKey(strKey) Then
                            objScripsInHash = g_ScripInHash.Item(strKey)
                            grNetPos.Rows(i).Cells(m_TT).Value = objScripsInHash.TradeforTrade
                            grNetPos.Rows(i).Cells(m_Series).Value = objScripsInHash.Series
                            strKey = ""
                        End If

                        ' The combo item is added on this row's own cell, so each cell lists only
                        ' its row's exchange. Pairs not matched below, such as ExchType U with
                        ' exchange B, leave the combo empty.
                        Dim cmb As DataGridViewComboBoxCell = grNetPos.Rows(i).Cells(m_Exchange)
                        If dRow(i)("ExchType").ToString = "D" AndAlso dRow(i)(m_Exch).ToString = "M" Then
                            grNetPos.Rows(i).Cells(m_key).Value = "M" + dRow(i)("ExchType").ToString
                            cmb.Items.Add("MCX")
                            cmb.Value = "MCX"
                        ElseIf dRow(i)("ExchType").ToString = "C" AndAlso dRow(i)(m_Exch).ToString = "N" Then
                            cmb.Items.Add("NSE")
                            cmb.Value = "NSE"
                        ElseIf dRow(i)("ExchType").ToString = "D" AndAlso dRow(i)(m_Exch).ToString = "N" Then
                            cmb.Items.Add("NSE")
                            cmb.Value = "NSE"
                        ElseIf dRow(i)("ExchType").ToString = "U" AndAlso dRow(i)(m_Exch).ToString = "N" Then
                            cmb.Items.Add("NSE")
                            cmb.Value = "NSE"
                        ElseIf dRow(i)("ExchType").ToString = "C" AndAlso dRow(i)(m_Exch).ToString = "B" Then
                            cmb.Items.Add("BSE")
                            cmb.Value = "BSE"
                        ElseIf dRow(i)("ExchType").ToString = "D" AndAlso dRow(i)(m_Exch).ToString = "B" Then
                            cmb.Items.Add("BSE")
                            cmb.Value = "BSE"
                        End If

                        ' The key cell is written here for every row, holding the same exchange +
                        ' type + code string used for the cache lookup.
                        grNetPos.Rows(i).Cells(m_key).Value = dRow(i)(m_Exch) & dRow(i)("ExchType") & dRow(i)("ScripCode")
                        grNetPos.Rows(i).Cells(m_Name).Value = dRow(i)("ScripName").ToString
                        grNetPos.Rows(i).Cells(m_Exch).Value = dRow(i)(m_Exch).ToString
                        ' Product shows "Paylater" only when OrderFor is D and MTFFlag is Y.
                        ' Otherwise it shows OrderFor as is, so D with MTFFlag N stays "D".
                        grNetPos.Rows(i).Cells("Product").Value = IIf(dRow(i)("OrderFor").ToString = "D" AndAlso dRow(i)("MTFFlag").ToString = "Y", "Paylater", dRow(i)("OrderFor").ToString)
                        ' The rate column shows AvgRate when it is positive and falls back to
                        ' PreviousClose when it is zero or negative.
                        If dRow(i)("AvgRate") > 0 Then
                            grNetPos.Rows(i).Cells(m_PrevRate).Value = (dRow(i)("AvgRate").ToString)
                        Else
                            grNetPos.Rows(i).Cells(m_PrevRate).Value = (dRow(i)("PreviousClose").ToString)
                        End If
                        ' All position figures are stored as their text form, not as numbers.
                        grNetPos.Rows(i).Cells(m_BodQty).Value = (dRow(i)("BodQty").ToString)
                        grNetPos.Rows(i).Cells(m_BuyQty).Value = (dRow(i)("BuyQty").ToString)
                        grNetPos.Rows(i).Cells(m_SellQty).Value = (dRow(i)("SellQty").ToString)
                        grNetPos.Rows(i).Cells(m_AvgBuyRate).Value = (dRow(i)("BuyAvgRate").ToString)
                        grNetPos.Rows(i).Cells(m_AvgSellRate).Value = (dRow(i)("SellAvgRate").ToString)
                        grNetPos.Rows(i).Cells(m_BuyValue).Value = (dRow(i)("BuyValue").ToString)
                        grNetPos.Rows(i).Cells(m_SellValue).Value = (dRow(i)("SellValue").ToString)
                        grNetPos.Rows(i).Cells(m_NetQty).Value = (dRow(i)("NetQty").ToString)
                        grNetPos.Rows(i).Cells(m_BookedPL).Value = (dRow(i)("BookedPL").ToString)
                        grNetPos.Rows(i).Cells(m_MtmPL).Value = (dRow(i)("MTOM").ToString)
                        grNetPos.Rows(i).Cells(m_CurrRate).Value = (dRow(i)("LTP").ToString)

                        Dim bcdata1 As BcastData
                        ' The broadcast cache is consulted only for scrip codes already present in
                        ' g_RequestedScrip1.
                        If g_RequestedScrip1.ContainsKey(dRow(i)("ScripCode")) Then
                            If alBCastdata1.ContainsKey(dRow(i)("ScripCode") & dRow(i)(m_Exch) & dRow(i)("ExchType")) Then
                                bcdata1 = alBCastdata1.Item(dRow(i)("ScripCode") & dRow(i)(m_Exch) & dRow(i)("ExchType"))
                            End If
                        End If
                        ' An empty ScripCode is sent as 0. CChar passes only the first character
                        ' of the exchange value, and the request is made for every row whether or
                        ' not the scrip was found in the caches above.
                        RequestForSingleScripDetail(Convert.ToInt64(If(String.IsNullOrEmpty(dRow(i)("ScripCode").ToString), 0, dRow(i)("ScripCode"))), CChar(dRow(i)(m_Exch)), dRow(i)("ExchType"))
                    Next
                End If
            Else
                ' Unfiltered path: walks every row of the first table and applies the same per-row
                ' steps as the filtered path.
                Dim strKey As String = ""
                Dim iRowNdx As Integer = 0
                grNetPos.Rows.Clear()
                ' An empty table leaves the grid cleared with no rows.
                For iRowNdx = 0 To ds.Tables(0).Rows.Count - 1
                    grNetPos.Rows.Add()
                    Dim dRows As DataRow = ds.Tables(0).Rows(iRowNdx)
                    ' As in the filtered path, nBodQty is set to zero for each row when the
                    ' dropdown text is "N".
                    If m_NetPosDropdownText = "N" Then
                        grNetPos.Rows(iRowNdx).Cells(m_BodQty).Value = 0
                        nBodQty = grNetPos.Rows(iRowNdx).Cells(m_BodQty).Value
                    End If

                    ' Same exchange + type + code key as the filtered path. strKey is cleared only
                    ' after a cache hit and is rebuilt on each row anyway.
                    strKey = (dRows(m_Exch) & dRows("ExchType") & dRows("ScripCode"))
                    If g_ScripInHash.ContainsKey(strKey) Then
                        objScripsInHash = g_ScripInHash.Item(strKey)
                        grNetPos.Rows(iRowNdx).Cells(m_TT).Value = objScripsInHash.TradeforTrade
                        grNetPos.Rows(iRowNdx).Cells(m_Series).Value = objScripsInHash.Series
                        strKey = ""
                    End If

                    ' Same single-item combo rule: M derivatives show MCX, N rows show NSE, and B
                    ' cash or derivative rows show BSE.
                    Dim cmb As DataGridViewComboBoxCell = grNetPos.Rows(iRowNdx).Cells(m_Exchange)
                    If dRows("ExchType").ToString = "D" AndAlso dRows(m_Exch).ToString = "M" Then
                        grNetPos.Rows(iRowNdx).Cells(m_key).Value = "M" + dRows("ExchType").ToString
                        cmb.Items.Add("MCX")
                        cmb.Value = "MCX"
                    ElseIf dRows("ExchType").ToString = "C" AndAlso dRows(m_Exch).ToString = "N" Then
                        cmb.Items.Add("NSE")
                        cmb.Value = "NSE"
                    ElseIf dRows("ExchType").ToString = "D" AndAlso dRows(m_Exch).ToString = "N" Then
                        cmb.Items.Add("NSE")
                        cmb.Value = "NSE"
                    ElseIf dRows("ExchType").ToString = "U" AndAlso dRows(m_Exch).ToString = "N" Then
                        cmb.Items.Add("NSE")
                        cmb.Value = "NSE"
                    ElseIf dRows("ExchType").ToString = "C" AndAlso dRows(m_Exch).ToString = "B" Then
                        cmb.Items.Add("BSE")
                        cmb.Value = "BSE"
                    ElseIf dRows("ExchType").ToString = "D" AndAlso dRows(m_Exch).ToString = "B" Then
                        cmb.Items.Add("BSE")
                        cmb.Value = "BSE"
                    End If

                    grNetPos.Rows(iRowNdx).Cells(m_key).Value = dRows(m_Exch) & dRows("ExchType") & dRows("ScripCode")
                    grNetPos.Rows(iRowNdx).Cells(m_Name).Value = dRows("ScripName").ToString
                    grNetPos.Rows(iRowNdx).Cells(m_Exch).Value = dRows(m_Exch).ToString
                    ' Same rule as the filtered branch.
                    grNetPos.Rows(iRowNdx).Cells("Product").Value = IIf(dRows("OrderFor").ToString = "D" AndAlso dRows("MTFFlag").ToString = "Y", "Paylater", dRows("OrderFor").ToString)
                    ' Same AvgRate-or-PreviousClose fallback as the filtered path.
                    If dRows("AvgRate") > 0 Then
                        grNetPos.Rows(iRowNdx).Cells(m_PrevRate).Value = (dRows("AvgRate").ToString)
                    Else
                        grNetPos.Rows(iRowNdx).Cells(m_PrevRate).Value = (dRows("PreviousClose").ToString)
                    End If
                    grNetPos.Rows(iRowNdx).Cells(m_BodQty).Value = (dRows("BodQty").ToString)
                    grNetPos.Rows(iRowNdx).Cells(m_BuyQty).Value = (dRows("BuyQty").ToString)
                    grNetPos.Rows(iRowNdx).Cells(m_SellQty).Value = (dRows("SellQty").ToString)
                    grNetPos.Rows(iRowNdx).Cells(m_AvgBuyRate).Value = (dRows("BuyAvgRate").ToString)
                    grNetPos.Rows(iRowNdx).Cells(m_AvgSellRate).Value = (dRows("SellAvgRate").ToString)
                    grNetPos.Rows(iRowNdx).Cells(m_BuyValue).Value = (dRows("BuyValue").ToString)
                    grNetPos.Rows(iRowNdx).Cells(m_SellValue).Value = (dRows("SellValue").ToString)
                    grNetPos.Rows(iRowNdx).Cells(m_NetQty).Value = (dRows("NetQty").ToString)
                    grNetPos.Rows(iRowNdx).Cells(m_BookedPL).Value = (dRows("BookedPL").ToString)
                    grNetPos.Rows(iRowNdx).Cells(m_MtmPL).Value = (dRows("MTOM").ToString)
                    grNetPos.Rows(iRowNdx).Cells(m_CurrRate).Value = (dRows("LTP").ToString)

                    Dim bcdata1 As BcastData
                    ' The broadcast cache is checked here only when the scrip is already in
                    ' g_RequestedScrip1, keyed code + exchange + type.
                    If g_RequestedScrip1.ContainsKey(dRows("ScripCode")) Then
                        If alBCastdata1.ContainsKey(dRows("ScripCode") & dRows(m_Exch) & dRows("ExchType")) Then
                            bcdata1 = alBCastdata1.Item(dRows("ScripCode") & dRows(m_Exch) & dRows("ExchType"))
                        End If
                    End If
                    ' One detail request per row, with an empty code sent as 0.
                    RequestForSingleScripDetail(Convert.ToInt64(If(String.IsNullOrEmpty(dRows("ScripCode").ToString), 0, dRows("ScripCode"))), CChar(dRows(m_Exch)), dRows("ExchType"))
                Next
            End If
        Catch ex As Exception
            ' Rows added before a failing row stay in the grid, so an exception can leave the grid
            ' partly filled. Only the log records the failure.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
