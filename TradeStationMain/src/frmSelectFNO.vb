' A dialog for picking derivative contracts, for NSE or BSE, from the shared scrip master
' g_DSScripMaster and handing them to whoever listens to AddScrips. Picking an exchange fills the
' symbol list and clears the grid. Show turns the checked filters into a filter expression through
' GenSQL, queries the master and fills the grid, with each row's tick taken from Select All. OK
' gathers the ticked tokens, tags each with the exchange option current at that moment, and raises
' AddScrips. The grid, the exchange options and the global expiry values are shared by these
' handlers.
Imports Functions.MyFunc

Public Class frmSelectFNO

    Dim m_DV As DataView

    ''' <summary>
    ''' Grid column indexes. chkSelectAll, btnOK and the cell-click handler use the literals 0 and 1
    ''' instead, so those places must move too if cADD or cTOKEN change.
    ''' </summary>
    Private Const cADD As Integer = 0
    Private Const cTOKEN As Integer = 1
    Private Const cSYMBOL As Integer = 2
    Private Const cEXPIRY As Integer = 3
    Private Const cSTRIKEPR As Integer = 4
    Private Const cCPTYPE As Integer = 5
    Private Const cMKTLOT As Integer = 6
    Private Const cNAME As Integer = 7

    ''' <summary>
    ''' Each item is a string "scripcode|N|D" or "scripcode|B|D", built in btnOK_Click. The event is
    ''' raised only when at least one row is ticked.
    ''' </summary>
    Public Event AddScrips(ByVal sScripCodes As ArrayList)

    Private Sub frmSelectFNO_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' A close by the user only hides the form, so the same instance keeps its grid, filters and
            ' AddScrips handlers for the next time it is shown.
            If e.CloseReason = CloseReason.UserClosing Then
                e.Cancel = True
                Me.Hide()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmSelectFNO_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' If this changes the option, optNse_CheckedChanged also runs FillSymbols, so the list
            ' may be built twice on load.
            optNse.Checked = True
            FillSymbols()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the symbol combo from the derivative rows of the selected exchange, keeping the
    ''' first space-separated word of Name. Repeats are kept out by a linear IndexOf, so "ABC FUT"
    ''' and "ABC CE" give one entry "ABC".
    ''' </summary>
    Private Sub FillSymbols()

        Dim _ArLst As New ArrayList
        Dim sCond As String = ""
        Try

            If optNse.Checked Then
                sCond = "Exch='N' AND exchtype='D'"
            ElseIf optBSE.Checked Then
                sCond = "Exch='B' AND exchtype='D'"
            End If

            cmbSymbol.Items.Clear()

            Dim drFNO() As DataRow = GetDataRow(g_DSScripMaster, sCond, "")
            For k As Integer = 0 To drFNO.GetUpperBound(0)

                If _ArLst.IndexOf(Split(CStr(drFNO(k).Item("Name")))(0)) < 0 Then
                    _ArLst.Add(Split(CStr(drFNO(k).Item("Name")))(0))
                    cmbSymbol.Items.Add(Split(CStr(drFNO(k).Item("Name")))(0))
                End If
            Next
            ' The first symbol is preselected so that GenSQL has text to build the symbol clause
            ' from when the symbol filter is turned on.
            If cmbSymbol.Items.Count > 0 Then
                cmbSymbol.SelectedIndex = 0
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub chkSymbolFilter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSymbolFilter.CheckedChanged
        Try
            UserActionLog("frmSelectFNO", "chkSymbolFilter_CheckedChanged", CStr(chkSymbolFilter.Checked))
            cmbSymbol.Enabled = chkSymbolFilter.Checked
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub chkTypeFilter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTypeFilter.CheckedChanged
        Try
            UserActionLog("frmSelectFNO", "chkTypeFilter_CheckedChanged", CStr(chkTypeFilter.Checked))
            chkFutures.Enabled = chkTypeFilter.Checked
            chkCall.Enabled = chkTypeFilter.Checked
            chkPut.Enabled = chkTypeFilter.Checked

            ' Unticking the group also clears its boxes, so turning the group back on starts with
            ' none ticked. GenSQL then drops the type clause until one is ticked.
            If chkTypeFilter.Checked = False Then
                chkFutures.Checked = chkTypeFilter.Checked
                chkCall.Checked = chkTypeFilter.Checked
                chkPut.Checked = chkTypeFilter.Checked
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub chkExpiryFilter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkExpiryFilter.CheckedChanged
        Try
            UserActionLog("frmSelectFNO", "chkExpiryFilter_CheckedChanged", CStr(chkExpiryFilter.Checked))
            chkNear.Enabled = chkExpiryFilter.Checked
            chkNext.Enabled = chkExpiryFilter.Checked
            chkFar.Enabled = chkExpiryFilter.Checked

            ' Clears the expiry boxes on disable, matching the type group.
            If chkExpiryFilter.Checked = False Then
                chkNear.Checked = chkExpiryFilter.Checked
                chkNext.Checked = chkExpiryFilter.Checked
                chkFar.Checked = chkExpiryFilter.Checked
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShow.Click

        Dim sSql As String = GenSQL()
        Me.Cursor = Cursors.WaitCursor

        Dim dR() As DataRow = GetDataRow(g_DSScripMaster, sSql, "")

        ' An empty BSE result is retried once, with the three global expiry values lowered by
        ' 52200. They are raised again right after, so other users of those globals see them
        ' unchanged.
        If dR.Length <= 0 And optBSE.Checked = True Then
            g_lNearExpiry -= 52200
            g_lNextExpiry -= 52200
            g_lFarExpiry -= 52200

            sSql = GenSQL()
            dR = GetDataRow(g_DSScripMaster, sSql, "")

            g_lNearExpiry += 52200
            g_lNextExpiry += 52200
            g_lFarExpiry += 52200
        End If

        Dim bAdd As Boolean
        bAdd = chkSelectAll.Checked
        Try
            ' Sizing the grid first and then writing each cell gives exactly one row per match,
            ' and zero rows when nothing matched. DoEvents lets the count label paint before a
            ' long fill.
            dgvSymbols.RowCount = dR.GetUpperBound(0) + 1
            lblCount.Text = "Count : " & dR.GetUpperBound(0) + 1
            Application.DoEvents()
            For k As Integer = 0 To dR.GetUpperBound(0)
                dgvSymbols.Rows(k).Cells(cADD).Value = bAdd
                dgvSymbols.Rows(k).Cells(cTOKEN).Value = dR(k).Item("scripcode")
                dgvSymbols.Rows(k).Cells(cSYMBOL).Value = Split(CStr(dR(k).Item("Name")))(0)
                ' Expiry is held as an unsigned count and converted through SecondsFrom1980ToDt,
                ' then shown as ddMMMyyyy.
                dgvSymbols.Rows(k).Cells(cEXPIRY).Value = Format(SecondsFrom1980ToDt(CUInt((dR(k).Item("expiry")))), "ddMMMyyyy")
                dgvSymbols.Rows(k).Cells(cSTRIKEPR).Value = dR(k).Item("strikerate")
                dgvSymbols.Rows(k).Cells(cCPTYPE).Value = dR(k).Item("cptype")
                dgvSymbols.Rows(k).Cells(cMKTLOT).Value = dR(k).Item("mktlot")
                dgvSymbols.Rows(k).Cells(cNAME).Value = dR(k).Item("Name")
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Builds a DataTable-style filter expression. Every piece is appended with a trailing "AND ",
    ''' and the last four characters are then cut off. If anything throws, it logs and returns an
    ''' empty string.
    ''' </summary>
    Private Function GenSQL() As String

        Dim sFSQL As String = ""
        Dim sESQL As String = ""

        Dim sTypeFilter As String = ""
        Dim sCond As String = ""
        Dim sSymbol As String = ""
        Dim sExpiry As String = ""
        Dim sFiltAcvStatus As String = ""
        Dim sRetSql As String = ""

        Try
            If (chkSymbolFilter.Checked = True) Then
                ' A prefix match with single quotes doubled. "ABC" matches any Name starting with
                ' ABC, including longer symbols.
                sSymbol = " name like '" & Replace(cmbSymbol.Text, "'", "''") & "%' "
            End If

            If chkTypeFilter.Checked = True Then
                sTypeFilter = " cptype IN ("
                If (chkFutures.Checked = True) Then
                    sTypeFilter = sTypeFilter & "'XX',"
                End If
                If (chkCall.Checked = True) Then
                    sTypeFilter = sTypeFilter & "'CA','CE',"
                End If
                If (chkPut.Checked = True) Then
                    sTypeFilter = sTypeFilter & "'PA','PE',"
                End If
                ' If no sub-box was ticked, the text still ends in "(" and the clause is dropped.
                ' Futures and Put give " cptype IN ('XX','PA','PE') ".
                If sTypeFilter.Substring(sTypeFilter.Length - 1, 1) = "," Then
                    sTypeFilter = sTypeFilter.Substring(0, sTypeFilter.Length - 1)
                    sTypeFilter = sTypeFilter & ") "
                Else
                    sTypeFilter = ""
                End If
            End If
            If chkExpiryFilter.Checked = True Then
                sExpiry = " expiry in ("
                If (chkNear.Checked = True) Then
                    ' The expiry values are whatever the globals hold when the filter is built,
                    ' which lets btnShow_Click shift them before calling again.
                    sExpiry = sExpiry & g_lNearExpiry & ","
                End If
                If (chkNext.Checked = True) Then
                    sExpiry = sExpiry & g_lNextExpiry & ","
                End If
                If (chkFar.Checked = True) Then
                    sExpiry = sExpiry & g_lFarExpiry & ","
                End If
                ' Same trimming rule as the type clause: with no expiry ticked, no expiry
                ' condition is added.
                If sExpiry.Substring(sExpiry.Length - 1, 1) = "," Then
                    sExpiry = sExpiry.Substring(0, sExpiry.Length - 1)
                    sExpiry = sExpiry & ") "
                Else
                    sExpiry = ""
                End If
            End If
            If chkActiveOpt.Checked Then
                sFiltAcvStatus = " lastrate > 0 "
            End If

            'sCommonCond
            If optBSE.Checked = True Then
                sCond = "exch='B' AND exchtype='D' AND "
            ElseIf optNse.Checked = True Then
                sCond = "exch='N' AND exchtype='D' AND "
            End If

            Dim iLen As Integer = sSymbol.Length + sTypeFilter.Length + sExpiry.Length + sFiltAcvStatus.Length
            If (iLen > 0) Then
                If (sSymbol.Length > 0) Then
                    sCond = sCond + sSymbol + "AND "
                End If

                If sTypeFilter.Length > 0 Then
                    sCond = sCond + sTypeFilter + "AND "
                End If

                If sExpiry.Length > 0 Then
                    sCond = sCond + sExpiry + "AND "
                End If

                If sFiltAcvStatus.Length > 0 Then
                    sCond = sCond + sFiltAcvStatus + "AND "
                End If
            End If
            ' This removes the final "AND ". For NSE with symbol ABC and active only, "exch='N'
            ' AND exchtype='D' AND  name like 'ABC%' AND  lastrate > 0 AND " becomes "...lastrate
            ' > 0 ". With no exchange option and no filter, the string is empty, Substring throws,
            ' and the catch returns "".
            sCond = sCond.Substring(0, sCond.Length - 4)
            sRetSql = sRetSql & sCond

            GenSQL = sRetSql
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            GenSQL = ""
        End Try
    End Function

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Try
            UserActionLog("frmSelectFNO", "btnClear_Click", "")
            ' Clears the grid only; the filters and the symbol list stay as they are.
            dgvSymbols.RowCount = 0
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub chkSelectAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSelectAll.CheckedChanged
        Try
            UserActionLog("frmSelectFNO", "chkSelectAll_CheckedChanged", CStr(chkSelectAll.Checked))

            Dim bVal As Boolean = chkSelectAll.Checked

            ' Writes the tick column on every row currently in the grid, overriding ticks made one
            ' by one.
            For k As Long = 0 To dgvSymbols.RowCount - 1
                dgvSymbols.Rows(CInt(k)).Cells(0).Value = bVal
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim _ArLst As New ArrayList

        Try
            UserActionLog("frmSelectFNO", "btnOK_Click", g_OrderRequestCode)

            _ArLst.Clear()
            ' The exchange tag comes from the option selected now. Switching exchange empties the
            ' grid, so any remaining rows always belong to the current exchange.
            For k As Long = 0 To dgvSymbols.RowCount - 1
                ' The cell value is used directly as a Boolean in the condition.
                If dgvSymbols.Rows(CInt(k)).Cells(0).Value And optNse.Checked = True Then
                    _ArLst.Add(dgvSymbols.Rows(CInt(k)).Cells(1).Value & "|N|D")
                ElseIf dgvSymbols.Rows(CInt(k)).Cells(0).Value And optBSE.Checked = True Then
                    _ArLst.Add(dgvSymbols.Rows(CInt(k)).Cells(1).Value & "|B|D")
                End If
            Next
            ' Nothing is raised when no row is ticked, but the form still closes.
            If _ArLst.Count > 0 Then
                RaiseEvent AddScrips(_ArLst)
            End If
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            UserActionLog("frmSelectFNO", "btnCancel_Click", g_OrderRequestCode)
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub dgvSymbols_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvSymbols.CellClick
        Try
            ' Any click on the tick column flips the value itself, and RowIndex >= 0 skips the
            ' header. EndEdit commits the flip so the grid does not keep an open edit on that
            ' cell.
            If e.ColumnIndex = 0 And e.RowIndex >= 0 Then
                dgvSymbols.Rows(e.RowIndex).Cells(0).Value = Not dgvSymbols.Rows(e.RowIndex).Cells(0).Value
                dgvSymbols.EndEdit()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnScripMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScripMaster.Click
        Try
            Call DownloadWindow()
            ' After DownloadWindow returns, the symbol list is rebuilt from g_DSScripMaster so it
            ' shows whatever that dataset now holds.
            Call FillSymbols()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' This handles both options. A switch fires it for the option being unchecked and for the one
    ''' being checked, so the grid is cleared and the symbols refilled twice, ending with the new
    ''' exchange.
    ''' </summary>
    Private Sub optNse_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNse.CheckedChanged, optBSE.CheckedChanged
        Try
            dgvSymbols.RowCount = 0
            FillSymbols()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
