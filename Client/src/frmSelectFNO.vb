' Lets the user pick derivative scrips from g_DSScripMaster, limited to rows with Exch 'N' and
' exchtype 'D', and hands the chosen scrip codes to whoever handles AddScrips. On load,
' FillSymbols fills cmbSymbol with distinct symbols. The check boxes drive GenSQL, which builds a
' row filter that btnShow_Click applies before filling dgvSymbols. btnOK_Click then collects the
' scripcode cell of every ticked row. Grid rows and filter settings stay in place between
' showings, so reopening the form shows the last result.
Imports Functions

Public Class frmSelectFNO

    ''' <summary>
    ''' Cell positions of dgvSymbols, in the same order btnShow_Click fills them: tick box,
    ''' scripcode, symbol, expiry, strike, cptype, lot and full Name.
    ''' </summary>
    Private Const cADD As Integer = 0
    Private Const cTOKEN As Integer = 1
    Private Const cSYMBOL As Integer = 2
    Private Const cEXPIRY As Integer = 3
    Private Const cSTRIKEPR As Integer = 4
    Private Const cCPTYPE As Integer = 5
    Private Const cMKTLOT As Integer = 6
    Private Const cNAME As Integer = 7
    Private m_DV As DataView

    ''' <summary>
    ''' Carries the scripcode values of the ticked grid rows, and is raised only when at least one
    ''' row is ticked.
    ''' </summary>
    Public Event AddScrips(ByVal sScripCodes As System.Collections.ArrayList)

    Private Sub frmSelectFNO_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' When the user closes the form, closing is cancelled and the form only hidden, so the
        ' same instance is reused and Load runs only once per instance.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

    Private Sub frmSelectFNO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Runs once per instance, so the symbol list is rebuilt later only through
            ' btnScripMaster_Click.
            FillSymbols()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Fills cmbSymbol with the first space-separated word of each derivative Name, with no
    ''' repeats. For example, a Name of "NIFTY 27X" adds "NIFTY". alSymbols does the duplicate check
    ''' in first-seen order.
    ''' </summary>
    Private Sub FillSymbols()
        Dim alSymbols As New ArrayList
        Dim drSyms As DataRow()
        Dim sFilter As String = ""
        Dim iCount As Integer
        Try
            sFilter = "Exch='N' AND exchtype='D'"
            drSyms = GetDataRow(g_DSScripMaster, sFilter)
            ' Cleared first so a second call after a scrip master download does not add every
            ' symbol again.
            cmbSymbol.Items.Clear()
            For iCount = 0 To drSyms.GetUpperBound(0)
                If alSymbols.IndexOf(Split(CStr(drSyms(iCount)("Name")), " ")(0)) < 0 Then
                    alSymbols.Add(Split(CStr(drSyms(iCount)("Name")), " ")(0))
                    cmbSymbol.Items.Add(Split(CStr(drSyms(iCount)("Name")), " ")(0))
                End If
            Next
            ' Selects the first symbol so the symbol filter has a value as soon as it is switched
            ' on. If there are no rows the combo stays empty.
            If cmbSymbol.Items.Count > 0 Then cmbSymbol.SelectedIndex = 0
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub chkSymbolFilter_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSymbolFilter.CheckedChanged
        Try
            UserActionLog("frmSelectFNO", "chkSymbolFilter_CheckedChanged", CStr(chkSymbolFilter.Checked))
            ' GenSQL reads cmbSymbol.Text only while this box is checked, so the combo is editable
            ' only then.
            cmbSymbol.Enabled = chkSymbolFilter.Checked
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub chkTypeFilter_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTypeFilter.CheckedChanged
        Try
            UserActionLog("frmSelectFNO", "chkTypeFilter_CheckedChanged", CStr(chkTypeFilter.Checked))
            Dim bChecked As Boolean = chkTypeFilter.Checked
            chkFutures.Enabled = bChecked
            chkCall.Enabled = bChecked
            chkPut.Enabled = bChecked
            ' Turning the group off also unticks its options, so turning it back on starts with
            ' nothing chosen. GenSQL ignores these boxes anyway while chkTypeFilter is off.
            If bChecked = False Then
                chkFutures.Checked = bChecked
                chkCall.Checked = bChecked
                chkPut.Checked = bChecked
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub chkExpiryFilter_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkExpiryFilter.CheckedChanged
        Try
            UserActionLog("frmSelectFNO", "chkExpiryFilter_CheckedChanged", CStr(chkExpiryFilter.Checked))
            Dim bChecked As Boolean = chkExpiryFilter.Checked
            chkNear.Enabled = bChecked
            chkNext.Enabled = bChecked
            chkFar.Enabled = bChecked
            ' Same pattern as the type group: unticking the group resets the near, next and far
            ' choices.
            If bChecked = False Then
                chkNear.Checked = bChecked
                chkNext.Checked = bChecked
                chkFar.Checked = bChecked
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShow.Click
        Dim sSQL As String
        Dim drSyms As DataRow()
        Dim bCheck As Boolean
        ' The filter is built and the lookup is run before the Try, so only the grid filling below
        ' is guarded by it.
        sSQL = GenSQL()
        Me.Cursor = Cursors.WaitCursor
        drSyms = GetDataRow(g_DSScripMaster, sSQL)
        bCheck = chkSelectAll.Checked

        Try
            Dim iCount As Integer
            ' Setting RowCount first creates the rows before their cells are written. An empty
            ' result has an upper bound of -1, which gives a count of 0 and skips the loop.
            dgvSymbols.RowCount = drSyms.GetUpperBound(0) + 1
            lblCount.Text = "Count : " & drSyms.GetUpperBound(0) + 1
            ' Lets the count label and the new rows repaint before the possibly long fill loop.
            Application.DoEvents()
            For iCount = 0 To drSyms.GetUpperBound(0)
                ' New rows start ticked or unticked to match chkSelectAll.
                dgvSymbols.Rows(iCount).Cells(0).Value = bCheck
                dgvSymbols.Rows(iCount).Cells(1).Value = drSyms(iCount)("scripcode")
                dgvSymbols.Rows(iCount).Cells(2).Value = Split(CStr(drSyms(iCount)("Name")), " ")(0)
                ' expiry holds seconds from 1980. It is shown as a two-digit day, a three-letter
                ' month and a four-digit year, while the raw number stays in the scrip master for
                ' the expiry filter.
                dgvSymbols.Rows(iCount).Cells(3).Value = Format(MyFunc.SecondsFrom1980ToDt(CUInt(drSyms(iCount)("expiry"))), "ddMMMyyyy")
                dgvSymbols.Rows(iCount).Cells(4).Value = drSyms(iCount)("strikerate")
                dgvSymbols.Rows(iCount).Cells(5).Value = drSyms(iCount)("cptype")
                dgvSymbols.Rows(iCount).Cells(6).Value = drSyms(iCount)("mktlot")
                dgvSymbols.Rows(iCount).Cells(7).Value = drSyms(iCount)("Name")
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Builds a DataRow filter expression from the check boxes. With symbol NIFTY and only Futures
    ''' and Call ticked, it returns "exch='N' AND exchtype='D' AND  (name like 'NIFTY %' OR name =
    ''' 'NIFTY') AND  cptype IN ('XX','CA','CE') ". On any exception it returns "".
    ''' </summary>
    Private Function GenSQL() As String
        Dim sReturn As String
        Dim sCond As String = ""
        Dim sAllCond As String = ""
        Dim sSymbolFltr As String = ""
        Dim sTypeFltr As String = ""
        Dim sExpiryFltr As String = ""
        Dim sActiveFltr As String = ""
        Try
            If chkSymbolFilter.Checked Then
                ' Match on the first space-separated word of Name, so only Names whose symbol is
                ' the selected text are listed.
                ' Quotes are doubled to keep the filter expression valid.
                sSymbolFltr = " (name like '" & cmbSymbol.Text.Replace("'", "''") & " %' OR name = '" & cmbSymbol.Text.Replace("'", "''") & "') "
            End If
            If chkTypeFilter.Checked Then
                sTypeFltr = " cptype IN ("
                If chkFutures.Checked Then
                    sTypeFltr = sTypeFltr & "'XX',"
                End If
                If chkCall.Checked Then
                    sTypeFltr = sTypeFltr & "'CA','CE',"
                End If
                If chkPut.Checked Then
                    sTypeFltr = sTypeFltr & "'PA','PE',"
                End If
                ' A trailing comma means at least one option was ticked. Otherwise the string
                ' still ends in "(", so the type filter is dropped and every cptype matches.
                If sTypeFltr.Substring(sTypeFltr.Length - 1, 1) = "," Then
                    sTypeFltr = sTypeFltr.Substring(0, sTypeFltr.Length - 1)
                    sTypeFltr = sTypeFltr & ") "
                Else
                    sTypeFltr = ""
                End If
            End If
            If chkExpiryFilter.Checked Then
                ' Expiry values are numbers in the same seconds-from-1980 form as the expiry
                ' column, so they are written without quotes.
                sExpiryFltr = " expiry in ("
                If chkNear.Checked Then
                    sExpiryFltr = sExpiryFltr & CStr(g_lNearExpiry) & ","
                End If
                If chkNext.Checked Then
                    sExpiryFltr = sExpiryFltr & CStr(g_lNextExpiry) & ","
                End If
                If chkFar.Checked Then
                    sExpiryFltr = sExpiryFltr & CStr(g_lFarExpiry) & ","
                End If
                ' Same rule as the type filter: if the expiry group is on but no expiry is ticked,
                ' no expiry limit is applied.
                If sExpiryFltr.Substring(sExpiryFltr.Length - 1, 1) = "," Then
                    sExpiryFltr = sExpiryFltr.Substring(0, sExpiryFltr.Length - 1)
                    sExpiryFltr = sExpiryFltr & ") "
                Else
                    sExpiryFltr = ""
                End If
            End If
            If chkActiveOpt.Checked Then
                sActiveFltr = " lastrate > 0 "
            End If
            ' The base always ends in "AND ", and so does each added part. Trimming 4 characters
            ' afterwards therefore removes exactly one trailing "AND ". With no filters the result
            ' is "exch='N' AND exchtype='D' ".
            sCond = "exch='N' AND exchtype='D' AND "
            If sSymbolFltr.Length + sTypeFltr.Length + sExpiryFltr.Length + sActiveFltr.Length > 0 Then
                If sSymbolFltr.Length > 0 Then
                    sCond = sCond & sSymbolFltr & "AND "
                End If
                If sTypeFltr.Length > 0 Then
                    sCond = sCond & sTypeFltr & "AND "
                End If
                If sExpiryFltr.Length > 0 Then
                    sCond = sCond & sExpiryFltr & "AND "
                End If
                If sActiveFltr.Length > 0 Then
                    sCond = sCond & sActiveFltr & "AND "
                End If
            End If
            sCond = sCond.Substring(0, sCond.Length - 4)
            sAllCond = sAllCond & sCond
            sReturn = sAllCond

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            sReturn = ""
        End Try
        Return sReturn
    End Function

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Try
            UserActionLog("frmSelectFNO", "btnClear_Click", "")
            ' Empties the grid only. The filters and chkSelectAll keep their current state.
            dgvSymbols.RowCount = 0
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub chkSelectAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSelectAll.CheckedChanged
        Dim bSelection As Boolean
        Dim lRowNo As Long
        Try
            UserActionLog("frmSelectFNO", "chkSelectAll_CheckedChanged", CStr(chkSelectAll.Checked))
            bSelection = chkSelectAll.Checked
            ' Applies to rows already shown, while btnShow_Click uses the same box for rows it
            ' adds later.
            For lRowNo = 0 To dgvSymbols.RowCount - 1
                dgvSymbols.Rows(CInt(lRowNo)).Cells(0).Value = bSelection
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim aScrips As New ArrayList
        Dim lRowNo As Long
        Try
            UserActionLog("frmSelectFNO", "btnOK_Click", g_OrderRequestCode)
            aScrips.Clear()
            For lRowNo = 0 To dgvSymbols.RowCount - 1
                ' Column 1 holds the scripcode written by btnShow_Click. Rows whose tick cell is
                ' False are skipped.
                If CBool(dgvSymbols.Rows(CInt(lRowNo)).Cells(0).Value) = True Then aScrips.Add(dgvSymbols.Rows(CInt(lRowNo)).Cells(1).Value)
            Next
            If aScrips.Count > 0 Then
                RaiseEvent AddScrips(aScrips)
            End If
            ' Closes whether or not anything was ticked. Closing goes through
            ' frmSelectFNO_FormClosing.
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
            ' RowIndex -1 is the header row. Clicks on other columns are ignored.
            If e.ColumnIndex = 0 And e.RowIndex >= 0 Then
                dgvSymbols.Rows(e.RowIndex).Cells(0).Value = Not dgvSymbols.Rows(e.RowIndex).Cells(0).Value
                ' Commits the toggled value at once, so chkSelectAll and btnOK_Click read the new
                ' state rather than a pending edit.
                dgvSymbols.EndEdit()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnScripMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScripMaster.Click
        Try
            DownloadWindow()
            ' Runs after DownloadWindow returns, so cmbSymbol is rebuilt from whatever
            ' g_DSScripMaster holds then. The grid is not refreshed until Show is pressed again.
            FillSymbols()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
