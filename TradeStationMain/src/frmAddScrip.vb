' Lets the user pick scrips from the master data set by name prefix, exchange and expiry, and
' passes the chosen codes to whoever handles AddScrips. Leaving the name box fills the expiry
' checklist from g_DSScripMaster. The radio buttons, the all-expiries box, clicks and key presses
' in the checklist, and the Select button then call FillGrid, which builds a row filter from those
' controls and merges the matching rows into Grid1. The Add button turns the grid rows into code
' strings, raises AddScrips and hides the form. The form is hidden rather than closed, so its
' controls and m_sSelectdCodes persist between showings until they are reset.
Imports Functions.MyFunc

Public Class frmAddScrip

    Private Const cCheckBox As Integer = 15
    ''' <summary>
    ''' Column indexes in Grid1 that FillGrid uses when writing a row. btnAdd_Click and the
    ''' duplicate check read columns 0 and 1 by number, so cEXCHANGE and cSCRIPCODE must stay 0 and
    ''' 1.
    ''' </summary>
    Private Const cEXCHANGE = 0
    Private Const cSCRIPCODE = 1
    Private Const cSYMBOL = 2
    Private Const cFULLNAME = 3
    ''' <summary>
    ''' When False, FillGrid refuses to add rows once the grid holds more than one row.
    ''' </summary>
    Private m_AllowMultiSelect As Boolean = True
    Private m_DV As DataView
    ''' <summary>
    ''' Codes collected by btnAdd_Click and passed out through AddScrips. The list is emptied only
    ''' by clearBuffer and FormClosing.
    ''' </summary>
    Dim m_sSelectdCodes As New ArrayList
    ''' <summary>
    ''' Each string has the form code|exchange|type, for example 1234|M|D.
    ''' </summary>
    Public Event AddScrips(sScripCodes As ArrayList)

    Private Sub frmNewScrip_Activated(sender As System.Object, e As System.EventArgs) Handles Me.Activated
        Try
            Me.Show()
            ' Refreshes the count whenever the form comes to the front, because the same hidden
            ' instance is reused.
            lblCount.Text = "Count: " & CStr(Grid1.Rows.Count)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A close by the user is cancelled and the form hidden so the same instance can be shown again. All
    ''' state is reset first so the next showing starts empty.
    ''' </summary>
    Private Sub frmAddScrip_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            m_sSelectdCodes.Clear()
            Grid1.Rows.Clear()
            ChkListBox.Items.Clear()
            btnClrGrid.Enabled = False
            ChkAllExp.Checked = False
            txtName.Text = ""
            lblCount.Text = "Count: " & CStr(Grid1.Rows.Count)
            ' Only a user close is turned into a hide. Closes for other reasons go ahead after the
            ' same reset.
            If e.CloseReason = CloseReason.UserClosing Then
                e.Cancel = True
                Me.Hide()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub txtName_GotFocus(sender As Object, e As System.EventArgs) Handles txtName.GotFocus
        Try
            txtName.Focus()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmAddScrip_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Grid1.Rows.Clear()
            Grid1.RowCount = 0
            RdBMCX.Checked = True
            txtName.Focus()
            If Grid1.Rows.Count = 0 Then
                btnClrGrid.Enabled = False
            End If

            txtName.AutoCompleteSource = AutoCompleteSource.CustomSource
            txtName.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            ' The autocomplete list follows the selected exchange. Since MCX was just checked, the
            ' MCX name list is used on first load.
            If RdBMCX.Checked = True Then
                txtName.AutoCompleteCustomSource = g_MCX_ScripName
                txtName.Focus()
            Else
                txtName.AutoCompleteCustomSource = g_NCDEX_ScripName
                txtName.Focus()
            End If
            Dim dsMaster = g_DSScripMaster
            lblCount.Text = "Count: " & CStr(Grid1.Rows.Count - 1)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        txtName.Focus()
    End Sub

    Public Property MultiSelect() As Boolean
        Get
            Return m_AllowMultiSelect
        End Get
        Set(val As Boolean)
            m_AllowMultiSelect = val
        End Set
    End Property

    ''' <summary>
    ''' Lets the owner empty the code list collected by btnAdd_Click, which otherwise keeps earlier
    ''' codes between adds.
    ''' </summary>
    Public Sub clearBuffer()
        Try
            m_sSelectdCodes.Clear()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnSelect_Click(sender As System.Object, e As System.EventArgs) Handles btnSelect.Click
        Try
            FillGrid()
            txtName.Focus()
            ' Clear becomes available after any search, even one that added nothing.
            btnClrGrid.Enabled = True
            lblCount.Text = "Count: " & CStr(Grid1.Rows.Count)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Try
            Grid1.Rows.Clear()
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub RdBMCX_CheckedChanged(sender As Object, e As EventArgs) Handles RdBMCX.CheckedChanged
        Try
            ' Changing exchange discards the grid, the typed name and the expiry list, because
            ' they were built from the other exchange's rows. It also swaps the autocomplete
            ' names.
            Grid1.Rows.Clear()
            txtName.AutoCompleteCustomSource = g_MCX_ScripName
            txtName.Text = ""
            txtName.Focus()
            ChkListBox.Items.Clear()
            ChkAllExp.Checked = False
            If txtName.Text.Length <> 0 Then
                FillGrid()
                txtName.Focus()
            Else
                lblCount.Text = "Count: " & CStr(Grid1.Rows.Count)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub RdBNCDEX_CheckedChanged(sender As Object, e As EventArgs) Handles RdBNCDEX.CheckedChanged
        Try
            ' Same reset as the MCX handler, using the NCDEX name list.
            Grid1.Rows.Clear()
            txtName.AutoCompleteCustomSource = g_NCDEX_ScripName
            txtName.Text = ""
            txtName.Focus()
            ChkListBox.Items.Clear()
            ChkAllExp.Checked = False
            If txtName.Text.Length <> 0 Then
                FillGrid()
                txtName.Focus()
            Else
                lblCount.Text = "Count: " & CStr(Grid1.Rows.Count)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub ChkAllExp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkAllExp.CheckedChanged
        Try
            Dim i As Integer = 0

            ' Without a name there is nothing to filter, so the box is forced back off. That
            ' change raises this handler again.
            If txtName.Text.Length = 0 Then
                ChkAllExp.Checked = False
            End If
            If ChkAllExp.Checked = False Then  'To enable checked listbox
                ChkListBox.Enabled = True
                For i = 0 To ChkListBox.Items.Count - 1
                    ChkListBox.SetItemChecked(i, False)
                Next

            Else
                ' Checking all ticks every expiry and locks the list. FillGrid then uses every
                ' item whether or not it is ticked.
                For i = 0 To ChkListBox.Items.Count - 1
                    ChkListBox.SetItemChecked(i, True)
                Next
                ChkListBox.Enabled = False
            End If
            FillGrid()
            txtName.Focus()
            btnClrGrid.Enabled = True
            lblCount.Text = "Count: " & CStr(Grid1.Rows.Count)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnClrGrid_Click(sender As System.Object, e As System.EventArgs) Handles btnClrGrid.Click
        Try
            ' The grid and selections are cleared only after the user answers Yes. Answering No
            ' leaves everything as it was.
            If Grid1.Rows.Count <> 0 Then
                If MsgBox("Do you want to clear all selected scrips in the grid?", MsgBoxStyle.YesNo, "Trade Station") = MsgBoxResult.No Then
                    Return
                End If
                Grid1.Rows.Clear()
                txtName.Text = ""
                ChkAllExp.Checked = False
                ChkListBox.Items.Clear()
                lblCount.Text = "Count: " & CStr(Grid1.Rows.Count)
                txtName.Focus()
            End If
            ' The button stays enabled while a name is still typed.
            If txtName.Text.Length = 0 Then
                btnClrGrid.Enabled = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a filter from the name box, the exchange and the expiry choices, fetches the matching
    ''' rows from g_DSScripMaster, merges them into Grid1 without duplicates, then sorts by symbol.
    ''' </summary>
    Private Sub FillGrid()
        Dim aryList() As DataRow
        Dim sOrderString As String = ""
        Dim i As Integer = 0
        Dim j As Integer = 0
        Me.Cursor = Cursors.WaitCursor
        Try
            If m_AllowMultiSelect = False And Grid1.RowCount > 1 Then
                MsgBox("You cannot add more than one scrip", MsgBoxStyle.Information, "Message")
                Return
            End If
            If txtName.Text.Length <> 0 And (RdBNCDEX.Checked = True Or RdBMCX.Checked = True) Then
                ' Single quotes are doubled so a name like O'X stays inside the literal. Because a
                ' space comes before %, typing GOLD matches names starting with "GOLD " but not
                ' "GOLDM".
                sOrderString &= "Name" & " LIKE '" & txtName.Text.Replace("'", "''") & " %'"
                ' Seeding the IN list with -1 lets each date add a leading comma, and keeps the
                ' list valid when nothing is ticked.
                If ChkAllExp.Checked = False Then
                    'Applies to most cases
                    sOrderString &= " AND expiry IN (-1 "
                    For i = 0 To ChkListBox.CheckedItems.Count - 1
                        If ChkListBox.CheckedItems(i) <> "" Then
                            ' Each ticked date adds four instants, at 23:59:59, 17:34:59, 14:30:00
                            ' and 16:59:59, so a row matches when its expiry equals any of those
                            ' times on that date. The item text must be in the ddMMMyyyy form
                            ' written by txtName_LostFocus for SecondsFrom01011980 to convert it.
                            sOrderString &= ", " & SecondsFrom01011980(ChkListBox.CheckedItems(i) & " 23:59:59") & ", " & SecondsFrom01011980(ChkListBox.CheckedItems(i) & " 17:34:59") & ", " & SecondsFrom01011980(ChkListBox.CheckedItems(i) & " 14:30:00") & ", " & SecondsFrom01011980(ChkListBox.CheckedItems(i) & " 16:59:59")
                        Else
                            ' A blank entry stands for rows whose Expiry is -315532800, which
                            ' txtName_LostFocus shows as blank, so the filter maps it back.
                            sOrderString &= ",-315532800 "
                        End If
                    Next
                    sOrderString &= ") "
                Else
                    ' Here -315532800 seeds the list, so rows shown as blank always match when all
                    ' expiries are chosen.
                    sOrderString &= " AND expiry IN (-315532800 "

                    ' Every item in the list is included, whether or not it is currently checked.
                    ' ChkAllExp_CheckedChanged checks them all before it calls this.
                    For i = 0 To ChkListBox.Items.Count - 1
                        If ChkListBox.Items(i) <> "" Then
                            sOrderString &= ", " & SecondsFrom01011980(ChkListBox.Items(i) & " 23:59:59") & ", " & SecondsFrom01011980(ChkListBox.Items(i) & " 17:34:59") & ", " & SecondsFrom01011980(ChkListBox.Items(i) & " 14:30:00") & ", " & SecondsFrom01011980(ChkListBox.Items(i) & " 16:59:59")
                        End If
                    Next
                    sOrderString &= ") "
                End If
            Else
                ' Without a name or an exchange choice, only the name prefix is filtered and
                ' expiry is ignored.
                sOrderString &= "Name" & " LIKE '" & txtName.Text.Replace("'", "''") & " %'"
            End If
            ' The exchange pair added here matches the type letter that btnAdd_Click appends: N
            ' goes with X, and M goes with D.
            If RdBNCDEX.Checked Then
                sOrderString &= " AND (Exch='N' AND ExchType ='X')"
            ElseIf RdBMCX.Checked Then
                sOrderString &= " AND (Exch='M' AND ExchType ='D')"
            End If

            ' The filter built above is passed to GetDataRow with an empty third argument.
            aryList = GetDataRow(g_DSScripMaster, sOrderString, "")
            'Remove rows already in the grid that are returned again
            For i = 0 To aryList.GetUpperBound(0)
                For j = 0 To Grid1.Rows.Count - 1
                    ' Exit For removes at most one grid row per returned row. That row is added
                    ' back below with fresh values, so repeating a search refreshes entries rather
                    ' than duplicating them.
                    If Grid1.Rows(j).Cells(1).Value = aryList(i).Item("ScripCode") Then
                        Grid1.Rows.Remove(Grid1.Rows(j))
                        Exit For
                    End If
                Next
            Next
            Grid1.Refresh()
            For i = 0 To aryList.GetUpperBound(0)
                ' Rows.Add returns the new row's index, which is then filled column by column.
                j = Grid1.Rows.Add
                ' In single-select mode, the row just added is removed again once the count passes
                ' one, and the remaining results are skipped.
                If m_AllowMultiSelect = False And Grid1.RowCount > 1 Then
                    Grid1.Rows.RemoveAt(j)
                    MsgBox("You cannot add more than one scrip", MsgBoxStyle.Information, "Message")
                    Exit For
                End If
                Grid1.Rows(j).Cells(cEXCHANGE).Value = aryList(i).Item("Exch")
                Grid1.Rows(j).Cells(cSCRIPCODE).Value = aryList(i).Item("ScripCode")
                Grid1.Rows(j).Cells(cSYMBOL).Value = aryList(i).Item("Name")
                Grid1.Rows(j).Cells(cFULLNAME).Value = aryList(i).Item("FullName")
            Next
            ' Sorted by the symbol column, cSYMBOL.
            Grid1.Sort(Grid1.Columns(2), System.ComponentModel.ListSortDirection.Ascending)
            Grid1.Refresh()
            lblCount.Text = "Count: " & CStr(Grid1.Rows.Count - 1)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            ' The Finally block restores the cursor even after the early Return in single-select
            ' mode.
            Me.Cursor = Cursors.Default
        End Try

    End Sub
    Private Sub txtName_LostFocus(sender As Object, e As System.EventArgs) Handles txtName.LostFocus
        Try
            Dim aryList() As DataRow
            Dim i As Integer
            Dim sOrderString As String
            ' Rebuilds the expiry checklist each time the name box loses focus, so any earlier
            ' ticks are lost.
            ChkListBox.Items.Clear()
            If RdBNCDEX.Checked Then
                sOrderString = "Exch='N' AND ExchType='X'"
            ElseIf RdBMCX.Checked Then
                sOrderString = "Exch='M' AND ExchType='D'"
            End If
            ' Uses the same name prefix rule as FillGrid: quotes are doubled, and a space must
            ' follow the typed text.
            sOrderString &= "AND Name Like '" & txtName.Text.Replace("'", "''") & " %'"
            aryList = (GetDataRow(g_DSScripMaster, sOrderString, ""))
            ' Adds one entry per matching row, in returned order. Two rows with the same expiry
            ' give two identical entries.
            For i = 0 To aryList.GetUpperBound(0)
                If aryList(i).Item("Expiry") = -315532800 Then
                    ChkListBox.Items.Add("")
                Else
                    ' ddMMMyyyy gives text such as 05Feb2021, which FillGrid later joins with a
                    ' time and converts back.
                    ChkListBox.Items.Add(Format(SecondsFrom1980ToDt(aryList(i).Item("Expiry")), "ddMMMyyyy"))
                End If
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        Try
            ' Keeps focus in the box while the text is not numeric.
            If Not (IsNumeric(txtName.Text.Trim())) Then
                txtName.Focus()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub Grid1_AllowUserToDeleteRowsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.AllowUserToDeleteRowsChanged
        Try
            Grid1.Refresh()
            lblCount.Text = "Count: " & CStr(Grid1.Rows.Count)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the count label current whenever rows leave the grid, including removals inside
    ''' FillGrid and Rows.Clear.
    ''' </summary>
    Private Sub Grid1_RowsRemoved(sender As Object, e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles Grid1.RowsRemoved
        Try
            Grid1.Refresh()
            lblCount.Text = "Count: " & CStr(Grid1.Rows.Count)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnAdd_Click(sender As System.Object, e As System.EventArgs) Handles btnAdd.Click
        Try
            Dim i As Integer
            For i = 0 To Grid1.Rows.Count - 1
                ' Column 0 holds the exchange letter. N rows get type X and all others get D,
                ' mirroring the filters in FillGrid.
                If Grid1.Rows(i).Cells(0).Value = "N" Then
                    m_sSelectdCodes.Add(Grid1.Rows(i).Cells(1).Value & "|" & Grid1.Rows(i).Cells(0).Value & "|X")
                Else
                    m_sSelectdCodes.Add(Grid1.Rows(i).Cells(1).Value & "|" & Grid1.Rows(i).Cells(0).Value & "|D")
                End If
            Next
            ' The event passes the form's own list, so a handler sees every code added since the
            ' last clearBuffer or close.
            If m_sSelectdCodes.Count > 0 Then
                RaiseEvent AddScrips(m_sSelectdCodes)
            End If
            Grid1.Rows.Clear()
            ChkListBox.Items.Clear()
            btnClrGrid.Enabled = False
            ChkAllExp.Checked = False
            txtName.Text = ""
            lblCount.Text = "Count: " & CStr(Grid1.Rows.Count - 1)
            ' The form is hidden rather than closed, so FormClosing's reset does not run here. The
            ' controls are reset above instead.
            Me.Hide()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub ChkListBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkListBox.KeyPress
        Try
            Dim i As Integer
            ' FillGrid runs once per ticked item, so three ticked expiries run the same query
            ' three times. The duplicate check keeps the grid from growing.
            For i = 0 To ChkListBox.Items.Count - 1
                If ChkListBox.GetItemCheckState(i) = CheckState.Checked Then
                    FillGrid()
                End If
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub ChkListBox_MouseUp(sender As Object, e As MouseEventArgs) Handles ChkListBox.MouseUp
        Try
            Dim i As Integer
            ' Same as the key handler, and it also enables Clear once at least one expiry is
            ' ticked.
            For i = 0 To ChkListBox.Items.Count - 1
                If ChkListBox.GetItemCheckState(i) = CheckState.Checked Then
                    FillGrid()
                    btnClrGrid.Enabled = True
                End If
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
