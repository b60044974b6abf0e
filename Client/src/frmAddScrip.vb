' Lets the user pick scrips from the shared scrip master and hands their codes to the caller
' through the AddScrips event. Typing a name fills the expiry checklist when the text box loses
' focus, and FillGrid then queries g_DSScripMaster with a filter built from the name, the checked
' expiries and the chosen exchange radio button. Matching rows are merged into Grid1 without
' duplicates and sorted by name. btnAdd gathers the grid's codes into m_sSelectdCodes, raises the
' event and hides the form. Closing hides the form instead of disposing it, so one instance is
' shown again and again.
Imports System.Windows.Forms
Imports System
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Functions

Public Class frmAddScrip
    ''' <summary>
    ''' Column indexes of Grid1. The last four match the cells FillGrid writes: exchange, scrip
    ''' code, symbol and full name.
    ''' </summary>
    Private Const cCheckBox As Integer = 15
    Private Const cEXCHANGE As Integer = 0
    Private Const cSCRIPCODE As Integer = 1
    Private Const cSYMBOL As Integer = 2
    Private Const cFULLNAME As Integer = 3

    ''' <summary>
    ''' When False, FillGrid lets Grid1 hold only a single row.
    ''' </summary>
    Private m_AllowMultiSelect As Boolean = True

    Private m_DV As DataView
    ''' <summary>
    ''' Collects the codes sent by btnAdd. It is not cleared there, so codes build up across Add
    ''' clicks until clearBuffer is called or the form is closed.
    ''' </summary>
    Private m_sSelectdCodes As New ArrayList

    ''' <summary>
    ''' Handlers get the form's own ArrayList by reference, so a later clearBuffer or close empties
    ''' the list they were given.
    ''' </summary>
    Public Event AddScrips(ByVal sScripCodes As ArrayList)

    Private Sub frmNewScrip_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            Me.Show()

            ' Refreshes the count each time the form comes to the front.
            lblCount.Text = "Count: " & Grid1.Rows.Count

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A close by the user is cancelled and the form is hidden, so the caller can show the same instance
    ''' again. Load does not run again, so all state is reset here before hiding.
    ''' </summary>
    Private Sub frmAddScrip_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            m_sSelectdCodes.Clear()
            Grid1.Rows.Clear()
            ChkListBox.Items.Clear()
            btnClrGrid.Enabled = False
            ChkAllExp.Checked = False
            txtName.Text = ""
            lblCount.Text = "Count: " & Grid1.Rows.Count
            ' Only a user close is cancelled. Other close reasons let the form really close after
            ' the reset above.
            If e.CloseReason = CloseReason.UserClosing Then
                e.Cancel = True
                Me.Hide()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub txtName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.GotFocus
        txtName.Focus()
    End Sub

    Private Sub frmAddScrip_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Grid1.Rows.Clear()
            Grid1.RowCount = 0
            ' Makes MCX the starting exchange. If this changes the check state,
            ' RdBMCX_CheckedChanged runs and clears the grid and the checklist.
            RdBMCX.Checked = True
            txtName.Focus()

            If Grid1.Rows.Count = 0 Then btnClrGrid.Enabled = False

            ' Suggestions come from the name list of whichever exchange is selected. Both radio
            ' handlers swap this list.
            txtName.AutoCompleteSource = AutoCompleteSource.CustomSource
            txtName.AutoCompleteMode = AutoCompleteMode.SuggestAppend

            If RdBMCX.Checked Then
                txtName.AutoCompleteCustomSource = g_MCX_ScripName
                txtName.Focus()
            Else
                txtName.AutoCompleteCustomSource = g_NCDEX_ScripName
                txtName.Focus()
            End If
            Dim dsScripMaster As DataSet
            dsScripMaster = g_DSScripMaster

            lblCount.Text = "Count: " & Grid1.Rows.Count - 1
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        txtName.Focus()
    End Sub

    Public Property MultiSelect() As Boolean
        Get
            Return m_AllowMultiSelect
        End Get
        Set(ByVal value As Boolean)
            m_AllowMultiSelect = value
        End Set
    End Property

    ''' <summary>
    ''' Lets the caller empty the accumulated codes after handling AddScrips.
    ''' </summary>
    Public Sub clearBuffer()
        Try
            m_sSelectdCodes.Clear()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        Try

            FillGrid()
            txtName.Focus()
            ' Enabled after any search, even one that added nothing. txtName_TextChanged disables
            ' it again on the next edit.
            btnClrGrid.Enabled = True
            lblCount.Text = "Count: " & Grid1.Rows.Count
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            Grid1.Rows.Clear()
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub RdBMCX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdBMCX.CheckedChanged
        Try
            ' Changing exchange drops the grid, the name and the expiries, because they belong to
            ' the other exchange. The text is blanked just above the length test, so the FillGrid
            ' branch does not run here.
            Grid1.Rows.Clear()
            txtName.AutoCompleteCustomSource = g_MCX_ScripName
            txtName.Text = ""
            txtName.Focus()
            ChkListBox.Items.Clear()
            ChkAllExp.Checked = False
            If txtName.Text.Length = 0 Then
                lblCount.Text = "Count: " & Grid1.Rows.Count
            Else
                FillGrid()
                txtName.Focus()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub RdBNCDEX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdBNCDEX.CheckedChanged
        Try
            Grid1.Rows.Clear()
            txtName.AutoCompleteCustomSource = g_NCDEX_ScripName
            txtName.Text = ""
            txtName.Focus()
            ChkListBox.Items.Clear()
            ChkAllExp.Checked = False
            If txtName.Text.Length = 0 Then
                lblCount.Text = "Count: " & Grid1.Rows.Count
            Else
                FillGrid()
                txtName.Focus()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub ChkAllExp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkAllExp.CheckedChanged
        Try
            Dim i As Integer = 0
            Dim dr() As DataRow

            ' The expiry list comes from the typed name, so "all expiries" is not allowed while
            ' the name is empty.
            If txtName.Text.Length = 0 Then
                ChkAllExp.Checked = False
            End If
            ' Ticking "all" checks every expiry and locks the list. Unticking unchecks every
            ' expiry and unlocks it.
            If ChkAllExp.Checked = False Then
                ChkListBox.Enabled = True
                For i = 0 To ChkListBox.Items.Count - 1
                    ChkListBox.SetItemChecked(i, False)
                Next
            Else
                For i = 0 To ChkListBox.Items.Count - 1
                    ChkListBox.SetItemChecked(i, True)
                Next
                ChkListBox.Enabled = False
            End If


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnClrGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClrGrid.Click
        Try
            ' Resets the search inputs only when there is something in the grid to clear.
            If Grid1.Rows.Count <> 0 Then
                Grid1.Rows.Clear()
                txtName.Text = ""
                ChkAllExp.Checked = False
                ChkListBox.Items.Clear()
                lblCount.Text = "Count: " & Grid1.Rows.Count
                txtName.Focus()
            End If

            If txtName.Text.Length = 0 Then
                btnClrGrid.Enabled = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub FillGrid()
        Dim RowAdded As Integer
        Dim sScripFilter As String = ""
        Dim i As Integer = 0
        Dim dr() As DataRow

        Me.Cursor = Cursors.WaitCursor

        Try
            ' In single-select mode, refuses to search once the grid already holds more than one
            ' row.
            If m_AllowMultiSelect = False And Grid1.RowCount > 1 Then
                MsgBox("You can not add more than one scrip", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If

            If Not (txtName.Text.Length = 0) And (RdBNCDEX.Checked = True Or RdBMCX.Checked = True) Then
                ' The LIKE pattern needs a space after the typed text, so only names that begin
                ' with that text and then a space match.
                sScripFilter = sScripFilter & "Name LIKE '" & txtName.Text & " %'"
                If Not ChkAllExp.Checked Then
                    ' The list starts with -1 so the IN clause is never empty. For example, "GOLD"
                    ' on MCX with nothing checked gives "Name LIKE 'GOLD %' AND expiry IN (-1 )
                    ' AND (Exch='M')".
                    sScripFilter = sScripFilter & " AND expiry IN (-1 "
                    For i = 0 To ChkListBox.CheckedItems.Count - 1
                        If ChkListBox.CheckedItems(i) <> "" Then
                            ' A checked date is turned back into seconds at 23:59:59 of that day.
                            ' It matches only a stored expiry at that exact time of day.
                            sScripFilter = sScripFilter & ", " & MyFunc.SecondsFrom01011980(CDate(ChkListBox.CheckedItems(i) & " 23:59:59")) & ""
                        Else
                            ' A blank checklist entry stands for rows whose Expiry is -315532800,
                            ' the value that txtName_LostFocus shows as an empty item.
                            sScripFilter = sScripFilter & ",-315532800 "
                        End If
                    Next
                    sScripFilter = sScripFilter & ") "
                Else
                    ' With all expiries wanted, the blank-expiry value is always included, and
                    ' blank items are skipped because that value is already in the list.
                    sScripFilter = sScripFilter & " AND expiry IN (-315532800 "
                    For i = 0 To ChkListBox.Items.Count - 1
                        If ChkListBox.Items(i) <> "" Then
                            sScripFilter = sScripFilter & ", " & MyFunc.SecondsFrom01011980(CDate(ChkListBox.Items(i) & " 23:59:59")) & ""
                        End If
                    Next
                    sScripFilter = sScripFilter & ") "
                End If
            Else
                ' With an empty name, only the name pattern and the exchange clause apply, and no
                ' expiry clause is added.
                sScripFilter = sScripFilter & "Name LIKE '" & txtName.Text & " %'"
            End If

            If RdBNCDEX.Checked Then
                sScripFilter = sScripFilter & " AND (Exch='N')"
            ElseIf RdBMCX.Checked Then
                sScripFilter = sScripFilter & " AND (Exch='M')"
            End If

            dr = GetDataRow(g_DSScripMaster, sScripFilter)
            Dim RowCount As Integer
            ' For each matched row, removes the first grid row with the same scrip code, so a
            ' repeat search replaces rows rather than duplicating them.
            For i = 0 To dr.GetUpperBound(0)
                For RowCount = 0 To Grid1.Rows.Count - 1
                    If Grid1.Rows(RowCount).Cells(1).Value = dr(i).Item("ScripCode") Then
                        Grid1.Rows.Remove(Grid1.Rows(RowCount))
                        Exit For
                    End If
                Next
            Next

            Grid1.Refresh()

            For i = 0 To dr.GetUpperBound(0)
                ' In single-select mode, a second row is removed as soon as it is added, the loop
                ' stops, and the first row is kept.
                RowAdded = Grid1.Rows.Add
                If m_AllowMultiSelect = False And Grid1.RowCount > 1 Then
                    Grid1.Rows.RemoveAt(RowAdded)
                    MsgBox("You can not add more than one scrip", MsgBoxStyle.Information, "Message")
                    Exit For
                End If

                Grid1.Rows(RowAdded).Cells(0).Value = dr(i).Item("Exch")
                Grid1.Rows(RowAdded).Cells(1).Value = dr(i).Item("ScripCode")
                Grid1.Rows(RowAdded).Cells(2).Value = dr(i).Item("Name")
                Grid1.Rows(RowAdded).Cells(3).Value = dr(i).Item("FullName")
            Next

            ' Sorts by the name column after every merge, so newly found rows are not left at the
            ' end.
            Grid1.Sort(Grid1.Columns(2), System.ComponentModel.ListSortDirection.Ascending)
            Grid1.Refresh()

            lblCount.Text = "Count: " & Grid1.Rows.Count
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub txtName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.LostFocus
        Try
            ' Rebuilds the expiry choices from every master row whose name matches, in any
            ' exchange. Rows that share an expiry each add their own entry.
            ChkListBox.Items.Clear()
            Dim dr() As DataRow
            Dim iCnt As Integer
            Dim sFilter As String
            sFilter = "Name Like '" & txtName.Text & " %'"
            dr = GetDataRow(g_DSScripMaster, sFilter)
            For iCnt = 0 To dr.GetUpperBound(0)
                If dr(iCnt).Item("Expiry") = -315532800 Then
                    ChkListBox.Items.Add("")
                Else
                    ' Each other expiry is shown as ddMMMyyyy. FillGrid parses this text back with
                    ' CDate to rebuild the filter.
                    ChkListBox.Items.Add(Format(MyFunc.SecondsFrom1980ToDt(dr(iCnt).Item("Expiry")), "ddMMMyyyy"))
                End If
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        Dim msg As String = ""
        ' Any edit to the name disables Clear until the next search.
        btnClrGrid.Enabled = False

        Try
            If Not IsNumeric(txtName.Text.Trim) Then
                txtName.Focus()
            Else
                Exit Sub
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub Grid1_AllowUserToDeleteRowsChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid1.AllowUserToDeleteRowsChanged
        Try
            Grid1.Refresh()
            lblCount.Text = "Count: " & Grid1.Rows.Count
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the count label in step whenever rows leave the grid, whether removed by the user or
    ''' by code.
    ''' </summary>
    Private Sub Grid1_RowsRemoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles Grid1.RowsRemoved
        Try
            Grid1.Refresh()
            lblCount.Text = "Count: " & Grid1.Rows.Count
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try

            For i As Integer = 0 To Grid1.Rows.Count - 1

                ' Column 1 holds the scrip code. Each code is trimmed before it is added to the
                ' buffer.
                m_sSelectdCodes.Add(Trim(Grid1.Rows(i).Cells(1).Value))

            Next
            ' No event is raised when the grid was empty, so handlers never get an empty list from
            ' the first Add.
            If m_sSelectdCodes.Count > 0 Then
                RaiseEvent AddScrips(m_sSelectdCodes)
            End If

            Grid1.Rows.Clear()
            ChkListBox.Items.Clear()
            btnClrGrid.Enabled = False
            ChkAllExp.Checked = False
            txtName.Text = ""
            lblCount.Text = "Count: " & Grid1.Rows.Count - 1

            ' Hides the form without closing it, so FormClosing does not run and m_sSelectdCodes
            ' keeps its contents.
            Me.Hide()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub ChkListBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkListBox.KeyPress
        Try

            ' FillGrid runs once for each checked item, and every call rebuilds the same filter
            ' from all checked items. The duplicate removal in FillGrid keeps the repeated passes
            ' from doubling rows.
            For i As Integer = 0 To ChkListBox.Items.Count - 1
                If ChkListBox.GetItemCheckState(i) = CheckState.Checked Then
                    Call FillGrid()
                End If
            Next

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub ChkListBox_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ChkListBox.MouseUp
        Try
            ' Does the same as the key handler, so a click that leaves items checked refreshes the
            ' grid too. If nothing is checked, the grid is left as it is.
            For i As Integer = 0 To ChkListBox.Items.Count - 1
                If ChkListBox.GetItemCheckState(i) = CheckState.Checked Then
                    Call FillGrid()
                End If
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
