' A scrip picker: exchange and segment checkboxes build a row filter over one of two DataViews,
' typing in either search box jumps to the first matching row, and ticking rows collects scrip
' keys that OK sends out through AddScrips. The shared state is m_sSelectdCodes, which fills as
' cells change. It is emptied only by clearBuffer or a close, so it outlives hides. Views must
' exist (CreateUpdateScripMaster) before FillGrid filters them, and Exch/ExchType must be set
' before the first show, because Load reads them to preset the checkboxes.
Imports System.Data
Imports System.Windows.Forms
Imports System.Collections


Public Class frmNewScrip
    ''' <summary>
    ''' Grid column positions. Load sets headers and widths by these indexes and hides every column
    ''' after cFULLNAME, and the key-building code reads cells by them, so the view's column order
    ''' must match.
    ''' </summary>
    Private Const cCheckBox = 0
    Private Const cEXCHANGE = 1
    Private Const cExchType = 2
    Private Const cSCRIPCODE = 3
    Private Const cSYMBOL = 4
    Private Const cSERIES = 5
    Private Const cFULLNAME = 6

    ''' <summary>
    ''' Handlers receive the form's own ArrayList, not a copy, so a later clearBuffer or close also
    ''' empties what a handler kept.
    ''' </summary>
    Public Event AddScrips(ByVal sScripCodes As ArrayList)
    ''' <summary>
    ''' Read only in Load to preset which exchange checkboxes are ticked or disabled.
    ''' </summary>
    Private m_Exch As enumExch
    Private m_ExchType As enumExchType
    ''' <summary>
    ''' Plain storage behind the Exch...Check properties.
    ''' </summary>
    Private m_ExchEQChecked As Boolean
    Private m_ExchFOChecked As Boolean
    Private m_ExchMCXChecked As Boolean
    Private m_ExchCurrChecked As Boolean
    ''' <summary>
    ''' When False, AddRemoveScripCode refuses a tick while one key is already held.
    ''' </summary>
    Private m_AllowMultiSelect As Boolean = True

    ''' <summary>
    ''' m_DV views the scrip master and m_DV1 the spread master; FillGrid binds the grid to one of
    ''' them depending on whether a spread box is ticked.
    ''' </summary>
    Private m_DV As DataView
    Private m_DV1 As DataView
    ''' <summary>
    ''' Keys of ticked rows, either "code|exch|type" or, when the code cell is "P",
    ''' "exch|type|code". Survives hides, so a reopened form still holds earlier picks.
    ''' </summary>
    Private m_sSelectdCodes As New ArrayList

    ''' <summary>
    ''' Hides without touching the pending keys or the grid ticks.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            UserActionLog("frmNewScrip", "btnCancel_Click", g_OrderRequestCode)
            Me.Hide()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Empties only the key list; the tick values in the grid cells are left as they are.
    ''' </summary>
    Public Sub clearBuffer()
        Try
            m_sSelectdCodes.Clear()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by five non-spread boxes. Ticking any of them unticks both spread boxes, which raises
    ''' the spread handler and its own FillGrid first. The FillGrid here then runs with no spread
    ''' box ticked, so the grid ends up on m_DV.
    ''' </summary>
    Private Sub chkBSCCash_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBSEDeriv.CheckedChanged, chkBSECash.CheckedChanged, chkCurrency.CheckedChanged, chkNSECash.CheckedChanged, ChkBseCurr.CheckedChanged
        Try
            If chkBSECash.Checked = True Or chkNSECash.Checked = True Or chkCurrency.Checked = True Or chkBSEDeriv.Checked = True Or ChkBseCurr.Checked = True Then
                chkBSESpread.Checked = False
                chkNSESpread.Checked = False
            End If
            FillGrid()
            txtCodeName.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same untick-spread rule for the other three boxes. The form is also reset to 500 wide and
    ''' its maximum width capped at 500, keeping the old maximum height.
    ''' </summary>
    Private Sub chkNSCDeriv_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNSEDeriv.CheckedChanged, chkMCXScrip.CheckedChanged, chkNCDEX.CheckedChanged
        Dim objsize As Size
        Try
            If chkNSEDeriv.Checked = True Or chkMCXScrip.Checked = True Or chkNCDEX.Checked = True Then
                chkBSESpread.Checked = False
                chkNSESpread.Checked = False
            End If
            FillGrid()
            Me.Width = 500
            objsize.Width = 500
            objsize.Height = Me.MaximumSize.Height
            Me.MaximumSize = objsize
            txtCodeName.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Raises only when something is ticked. The list is not cleared here, so a later OK re-sends
    ''' earlier keys unless clearBuffer or a close runs in between.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try
            If m_sSelectdCodes.Count > 0 Then
                RaiseEvent AddScrips(m_sSelectdCodes)
            End If
            Me.Hide()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmNewScrip_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            Me.Show()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A close by the user is cancelled and the form hidden, so the same instance is reused. The
    ''' window's close button drops the pending selection, while btnCancel (also Esc) only hides and
    ''' keeps it.
    ''' </summary>
    Private Sub frmNewScrip_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Clearing comes before the reason test, so every close reason, not just the user's, drops
        ' the pending keys.
        Try
            m_sSelectdCodes.Clear()
            If e.CloseReason = CloseReason.UserClosing Then
                e.Cancel = True
                Me.Hide()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Hides every column of each table's mapping and then marks six named columns as Element. It
    ''' builds a fresh view from DefaultViewManager each time, so the views point at the current
    ''' tables after a download. A missing column name throws before the view is assigned; the error
    ''' is logged and the previous view, or Nothing on the first call, stays.
    ''' </summary>
    Private Sub CreateUpdateScripMaster()
        Try
            Dim nItem As Short
            With g_DSScripMaster
                For nItem = 0 To .Tables(0).Columns.Count - 1
                    .Tables(0).Columns(nItem).ColumnMapping = MappingType.Hidden
                Next
                .Tables(0).Columns("Exch").ColumnMapping = MappingType.Element
                .Tables(0).Columns("ScripCode").ColumnMapping = MappingType.Element
                .Tables(0).Columns("Series").ColumnMapping = MappingType.Element
                .Tables(0).Columns("Name").ColumnMapping = MappingType.Element
                .Tables(0).Columns("ExchType").ColumnMapping = MappingType.Element
                .Tables(0).Columns("FullName").ColumnMapping = MappingType.Element
                'created dataview to Hold the data
                m_DV = .DefaultViewManager.CreateDataView(.Tables(0))

            End With

            With g_DSSpreadScripMaster
                For nItem = 0 To .Tables(0).Columns.Count - 1
                    .Tables(0).Columns(nItem).ColumnMapping = MappingType.Hidden
                Next
                .Tables(0).Columns("Exch").ColumnMapping = MappingType.Element
                .Tables(0).Columns("ScripCode").ColumnMapping = MappingType.Element
                .Tables(0).Columns("Series1").ColumnMapping = MappingType.Element
                .Tables(0).Columns("Symbol").ColumnMapping = MappingType.Element
                .Tables(0).Columns("ExchType").ColumnMapping = MappingType.Element
                .Tables(0).Columns("Expiry").ColumnMapping = MappingType.Element
                'created dataview to Hold the data
                m_DV1 = .DefaultViewManager.CreateDataView(.Tables(0))
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: the views are built, the grid is bound to m_DV and its columns are sized by
    ''' constant index, then the checkboxes are preset. Each Checked change raises its handler,
    ''' which runs FillGrid, so the filter is applied by those handlers rather than here.
    ''' </summary>
    Private Sub frmNewScrip_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim nColCount As Short
        Dim i As Short
        Try

            CreateUpdateScripMaster()
            'keeps info of Exch = 0 else previous data will display
            m_DV.RowFilter = "Exch='Z'"

            With Grid1
                .DataSource = m_DV
                .RowTemplate.Resizable = DataGridViewTriState.False
                .Columns(cCheckBox).Width = 25

                .Columns(cEXCHANGE).HeaderText = "Exch"
                .Columns(cEXCHANGE).Width = 20

                .Columns(cSCRIPCODE).HeaderText = "Code"
                .Columns(cSCRIPCODE).Width = 44

                .Columns(cSYMBOL).HeaderText = "Symbol"
                .Columns(cSYMBOL).Width = 100
                .Columns(cSERIES).HeaderText = "Ser."
                .Columns(cSERIES).Width = 30

                .Columns(cExchType).HeaderText = "ExchType"
                .Columns(cExchType).Width = 20

                .Columns(cFULLNAME).HeaderText = "FullName"
                .Columns(cFULLNAME).Width = 200

                nColCount = .ColumnCount
                For i = cFULLNAME + 1 To nColCount - 1
                    .Columns(i).Visible = False
                Next i
            End With

            ' Example: Exch=NSE, ExchType=Cash ticks both cash boxes and disables three others;
            ' none of the ElseIf branches below match, and the final test finds ticks. Exch=BSE
            ' with Fno matches no branch and falls through to the NSE cash default.
            If (m_Exch = enumExch.NSE Or m_Exch = enumExch.BSE) And m_ExchType = enumExchType.Cash Then
                chkNSECash.Checked = True
                chkBSECash.Checked = True
                chkNSEDeriv.Enabled = False
                chkMCXScrip.Enabled = False
                chkCurrency.Enabled = False
            End If

            If m_Exch = enumExch.NSE And m_ExchType = enumExchType.Fno Then
                chkNSECash.Enabled = False
                chkBSECash.Enabled = False
                chkNSEDeriv.Checked = True
                chkMCXScrip.Enabled = False
                chkCurrency.Enabled = False

            ElseIf m_Exch = enumExch.MCX And m_ExchType = enumExchType.Commodity Then
                chkNSECash.Enabled = False
                chkBSECash.Enabled = False
                chkNSEDeriv.Enabled = False
                chkMCXScrip.Checked = True
                chkCurrency.Enabled = False

            ElseIf m_Exch = enumExch.NSE And m_ExchType = enumExchType.Currency Then
                chkNSECash.Enabled = False
                chkBSECash.Enabled = False
                chkNSEDeriv.Enabled = False
                chkMCXScrip.Checked = False
                chkCurrency.Checked = True
            End If

            ' Fallback for unmatched combinations such as NONE/NONE. It tests only five boxes, so
            ' a grid never opens with all of them unticked.
            If chkNSECash.Checked = False And chkBSECash.Checked = False And chkCurrency.Checked = False And chkMCXScrip.Checked = False And chkNSEDeriv.Checked = False Then
                chkNSECash.Checked = True
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The guard covers resizes that arrive before the grid has its bound columns.
    ''' </summary>
    Private Sub frmNewScrip_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            If Grid1.Columns.Count > cSYMBOL Then
                Grid1.Columns(cSYMBOL).Width = 100
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Clicks on header cells (row -1) or outside column 0 are ignored by SelectCheckbox.
    ''' </summary>
    Private Sub Grid1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellClick
        Try
            SelectCheckbox(e.RowIndex, e.ColumnIndex)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Every tick change, from a click, double-click, Enter or the multi-select reset, lands here
    ''' to keep m_sSelectdCodes in step with the grid.
    ''' </summary>
    Private Sub Grid1_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellValueChanged
        Try
            AddRemoveScripCode(e.RowIndex, e.ColumnIndex)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Ctrl+Enter acts as OK. Enter with non-blank text toggles the tick of the current row, the one
    ''' the search found (none when it found none). Up and Down move the current row without leaving
    ''' the grid's bounds. Nothing happens while the grid is empty.
    ''' </summary>
    Private Sub txtCodeName_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodeName.KeyUp
        Dim nIndex As Long
        Try
            If Grid1.Rows.Count > 0 Then
                ' Y is -1 when there is no current cell, which ScripNameLike leaves when its
                ' search finds nothing.
                nIndex = Grid1.CurrentCellAddress.Y
                If e.Control = True And e.KeyCode = Keys.Enter Then
                    cmdOk_Click(sender, e)
                ElseIf e.KeyCode = Keys.Enter And Trim(txtCodeName.Text) <> "" And nIndex >= 0 Then
                    ' IIf picks False when the cell compares equal to "1" and True otherwise.
                    ' EndEdit commits the value so CellValueChanged fires and updates the key
                    ' list.
                    Grid1.Rows(Grid1.CurrentRow.Index).Cells(cCheckBox).Value = IIf(Grid1.Rows(Grid1.CurrentRow.Index).Cells(cCheckBox).Value = "1", False, True)
                    Grid1.EndEdit()
                    txtCodeName.Focus()
                    ' Reselects the whole search text so the next keystroke replaces it.
                    txtCodeName.SelectionStart = 0
                    txtCodeName.SelectionLength = txtCodeName.Text.Length
                ElseIf e.KeyCode = Keys.Up And nIndex > 0 Then
                    ' Moves to column 0 of the neighbouring row; the guards in the conditions stop
                    ' at the first and last rows.
                    Grid1.CurrentCell = Grid1(0, CInt(nIndex - 1))
                    Grid1.Rows(CInt(nIndex - 1)).Selected = True
                ElseIf e.KeyCode = Keys.Down And nIndex < Grid1.RowCount - 1 Then
                    Grid1.CurrentCell = Grid1(0, CInt(nIndex + 1))
                    Grid1.Rows(CInt(nIndex + 1)).Selected = True
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Example: "500" is numeric and searches the code column, "ABC" searches Name. Blank text goes
    ''' to Name, where ScripNameLike exits on the empty search.
    ''' </summary>
    Private Sub txtCodeName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodeName.TextChanged
        Try
            If IsNumeric(txtCodeName.Text.Trim) Then
                ScripNameLike("ScripCode")
            Else
                ScripNameLike("Name")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the current row whatever column was double-clicked. With no current row the
    ''' exception is caught and logged.
    ''' </summary>
    Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
        Try
            SelectCheckbox(Grid1.CurrentRow.Index, cCheckBox)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shared toggle for click and double-click. Only column 0 and real rows are acted on, and
    ''' EndEdit pushes the change through to CellValueChanged.
    ''' </summary>
    Private Sub SelectCheckbox(ByVal RowNo As Integer, ByVal ColNo As Short)
        Try
            If ColNo = cCheckBox And RowNo >= 0 Then
                Grid1.Rows(RowNo).Cells(cCheckBox).Value = IIf(Grid1.Rows(RowNo).Cells(cCheckBox).Value = "1", False, True)
                Grid1.EndEdit()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds or removes the key of one row as its tick changes. Removal rebuilds the key the same
    ''' way and drops its first match; nothing happens if the key is absent.
    ''' </summary>
    Private Sub AddRemoveScripCode(ByVal RowNo As Integer, ByVal ColNo As Short)
        Dim nRetVal As Integer
        Try
            If ColNo = cCheckBox And RowNo >= 0 Then
                ' A tick counts as on whether the cell holds True or 1.
                If Grid1.Rows(RowNo).Cells(ColNo).Value = True Or Grid1.Rows(RowNo).Cells(ColNo).Value = 1 Then
                    If m_AllowMultiSelect = False And m_sSelectdCodes.Count >= 1 Then
                        ' Resetting the cell to False raises CellValueChanged again and takes the
                        ' removal branch. The refused row's key, for example "22|N|C", is not in
                        ' the list, so the key already held stays.
                        MsgBox("You cannot select more than one scrip", MsgBoxStyle.Exclamation, "Message")
                        Grid1.Rows(RowNo).Cells(0).Value = False
                    Else
                        If Trim(Grid1.Rows(RowNo).Cells(cSCRIPCODE).Value) = "P" Then
                            m_sSelectdCodes.Add(Trim(Grid1.Rows(RowNo).Cells(cEXCHANGE).Value) & "|" & Trim(Grid1.Rows(RowNo).Cells(cExchType).Value) & "|" & Trim(Grid1.Rows(RowNo).Cells(cSCRIPCODE).Value))
                        Else
                            m_sSelectdCodes.Add(Trim(Grid1.Rows(RowNo).Cells(cSCRIPCODE).Value) & "|" & Trim(Grid1.Rows(RowNo).Cells(cEXCHANGE).Value) & "|" & Trim(Grid1.Rows(RowNo).Cells(cExchType).Value))
                        End If
                    End If
                Else
                    If Trim(Grid1.Rows(RowNo).Cells(cSCRIPCODE).Value) = "P" Then
                        nRetVal = m_sSelectdCodes.IndexOf(Trim(Grid1.Rows(RowNo).Cells(cEXCHANGE).Value) & "|" & Trim(Grid1.Rows(RowNo).Cells(cExchType).Value) & "|" & Trim(Grid1.Rows(RowNo).Cells(cSCRIPCODE).Value))
                    Else
                        nRetVal = m_sSelectdCodes.IndexOf(Trim(Grid1.Rows(RowNo).Cells(cSCRIPCODE).Value) & "|" & Trim(Grid1.Rows(RowNo).Cells(cEXCHANGE).Value) & "|" & Trim(Grid1.Rows(RowNo).Cells(cExchType).Value))
                    End If
                    If nRetVal >= 0 Then
                        m_sSelectdCodes.RemoveAt(nRetVal)
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' ORs one (Exch, ExchType) pair for each ticked box, in a fixed order. Example: BSE cash plus
    ''' NSE deriv gives "(Exch='B' AND ExchType='C')Or (Exch='N' and ExchType='D')" on m_DV. Because
    ''' the spread boxes are tested last and set chkcontrls True, any spread tick sends the whole
    ''' filter to m_DV1. The cursor is restored in Finally even when filtering throws.
    ''' </summary>
    Private Sub FillGrid()
        Dim sFilterString As String = ""
        Dim chkcontrls As Boolean = False
        Me.Cursor = Cursors.WaitCursor
        Try
            If chkBSECash.Checked = True Then
                sFilterString = "(Exch='B' AND ExchType='C')"
                chkcontrls = False
            End If
            If chkBSEDeriv.Checked = True Then
                If sFilterString.Length > 0 Then
                    sFilterString = sFilterString & "Or (Exch='B' AND ExchType='D')"
                Else
                    sFilterString = sFilterString & "(Exch='B' AND ExchType='D')"
                End If
                chkcontrls = False
            End If

            If chkNSEDeriv.Checked = True Then
                If sFilterString.Length > 0 Then
                    sFilterString = sFilterString & "Or (Exch='N' and ExchType='D')"
                Else
                    sFilterString = sFilterString & "(Exch='N' and ExchType='D')"
                End If
            End If

            If chkNSECash.Checked = True Then

                If sFilterString.Length > 0 Then
                    sFilterString = sFilterString & "Or (Exch='N' and ExchType='C')"
                Else
                    sFilterString = sFilterString & "(Exch='N' and ExchType='C')"
                End If
                chkcontrls = False
            End If

            If chkCurrency.Checked = True Then
                If sFilterString.Length > 0 Then
                    sFilterString = sFilterString & "Or (Exch='N' and ExchType='U')"
                Else
                    sFilterString = sFilterString & "(Exch='N' and ExchType='U')"
                End If
            End If

            If chkMCXScrip.Checked = True Then
                If sFilterString.Length > 0 Then
                    sFilterString = sFilterString & "Or (Exch='M' AND ExchType='D')"
                Else
                    sFilterString = sFilterString & "(Exch='M' AND ExchType='D')"
                End If
                chkcontrls = False
            End If

            If chkNCDEX.Checked = True Then
                If sFilterString.Length > 0 Then
                    sFilterString = sFilterString & "Or (Exch='N' and ExchType='X')"
                Else
                    sFilterString = sFilterString & "(Exch='N' and ExchType='X')"
                End If
                chkcontrls = False
            End If

            If ChkBseCurr.Checked = True Then
                If sFilterString.Length > 0 Then
                    sFilterString = sFilterString & "Or (Exch='B' and ExchType='U')"
                Else
                    sFilterString = sFilterString & "(Exch='B' and ExchType='U')"
                End If
            End If
            If chkNSESpread.Checked = True Then
                If sFilterString.Length > 0 Then
                    sFilterString = sFilterString & "Or (Exch='N' and ExchType='P')"
                Else
                    sFilterString = sFilterString & "(Exch='N' and ExchType='P')"
                End If
                chkcontrls = True
            End If

            If chkBSESpread.Checked = True Then
                If sFilterString.Length > 0 Then
                    sFilterString = sFilterString & "Or (Exch='B' and ExchType='P')"
                Else
                    sFilterString = sFilterString & "(Exch='B' and ExchType='P')"
                End If
                chkcontrls = True
            End If
            If chkcontrls = False Then
                If sFilterString = "" Then
                    'Shows row Count zero when no checkbox is selected
                    m_DV.RowFilter = "Exch='Z'"
                Else
                    m_DV.RowFilter = sFilterString
                End If
                Grid1.DataSource = m_DV
                Grid1.Refresh()
                ' The count is taken from the grid after rebinding, so it reflects the filtered
                ' rows.
                lblcount.Text = "Count :" & CStr(Grid1.Rows.Count)
            Else
                If sFilterString = "" Then
                    'Shows row Count zero when no checkbox is selected
                    m_DV1.RowFilter = "Exch='Z'"
                Else
                    m_DV1.RowFilter = sFilterString
                End If
                Grid1.DataSource = m_DV1
                Grid1.Refresh()
                lblcount.Text = "Count :" & CStr(Grid1.Rows.Count)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Sorts the bound view ascending on the searched column, then scans rows for the first whose
    ''' value starts with the typed text, uppercased on both sides. The sort lets the scan stop
    ''' early at the first value above the text. Example: on sorted "AAX", "BBA", "BCC", typing "BB"
    ''' selects row 1; typing "BA" passes "AA", stops at "BB" and leaves no current row.
    ''' </summary>
    Private Sub ScripNameLike(ByVal sColumnName As String)
        Dim nCollNo As Short
        Dim sScripCodeName As String
        Dim sDataGridCodeName As String = ""
        Dim sCodeNameLength As Short
        Dim nItem As Integer

        Try
            If sColumnName = "ScripCode" Then
                nCollNo = cSCRIPCODE
                If Grid1.DataSource Is m_DV1 Then m_DV1.Sort = "ScripCode" Else m_DV.Sort = "ScripCode"
                sScripCodeName = Trim(txtCodeName.Text).ToUpper
            ElseIf sColumnName = "FullName" Then
                nCollNo = cFULLNAME
                ' The FullName branch always sorts m_DV, whichever view is bound.
                m_DV.Sort = "FullName"
                sScripCodeName = Trim(quavotraCompName.Text).ToUpper
            ElseIf sColumnName = "Name" Then
                ' Grid column cSYMBOL holds the Name column (Symbol in the spread view), so the
                ' sort key and the scanned column match.
                nCollNo = cSYMBOL
                If Grid1.DataSource Is m_DV1 Then m_DV1.Sort = "Symbol" Else m_DV.Sort = "Name"
                sScripCodeName = Trim(txtCodeName.Text).ToUpper
            End If

            ' An empty search exits before the current cell is cleared, so the previous selection
            ' stays.
            If sScripCodeName = "" Then Exit Sub

            sCodeNameLength = CShort(sScripCodeName.Length)
            ' The found row becomes the current row, which Enter ticks; with none found there is none.
            Grid1.CurrentCell = Nothing
            For nItem = 0 To Grid1.Rows.Count - 1
                With Grid1.Rows(nItem)
                    sDataGridCodeName = Trim(.Cells(nCollNo).Value).ToUpper

                    ' Values shorter than the typed text cannot match its prefix and are skipped,
                    ' so Substring never runs past their end.
                    If sDataGridCodeName.Length < sCodeNameLength Then Continue For
                    If sDataGridCodeName.Substring(0, sCodeNameLength) = sScripCodeName Then
                        Grid1.CurrentCell = Grid1(0, nItem)
                        .Selected = True
                        Exit For
                    ElseIf sDataGridCodeName.Substring(0, sCodeNameLength) > sScripCodeName Then
                        Exit For
                    End If
                End With
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same key handling as txtCodeName_KeyUp, working on the full-name search box.
    ''' </summary>
    Private Sub quavotraCompName_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles quavotraCompName.KeyUp
        Dim nIndex As Long
        Try
            If Grid1.Rows.Count > 0 Then
                nIndex = Grid1.CurrentCellAddress.Y
                If e.Control = True And e.KeyCode = Keys.Enter Then
                    cmdOk_Click(sender, e)
                ElseIf e.KeyCode = Keys.Enter And Trim(quavotraCompName.Text) <> "" And nIndex >= 0 Then
                    Grid1.Rows(Grid1.CurrentRow.Index).Cells(cCheckBox).Value = IIf(Grid1.Rows(Grid1.CurrentRow.Index).Cells(cCheckBox).Value = "1", False, True)
                    Grid1.EndEdit()
                    quavotraCompName.Focus()
                    quavotraCompName.SelectionStart = 0
                    quavotraCompName.SelectionLength = quavotraCompName.Text.Length
                ElseIf e.KeyCode = Keys.Up And nIndex > 0 Then
                    Grid1.CurrentCell = Grid1(0, CInt(nIndex - 1))
                    Grid1.Rows(CInt(nIndex - 1)).Selected = True
                ElseIf e.KeyCode = Keys.Down And nIndex < Grid1.RowCount - 1 Then
                    Grid1.CurrentCell = Grid1(0, CInt(nIndex + 1))
                    Grid1.Rows(CInt(nIndex + 1)).Selected = True
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Every edit re-runs the full-name search, re-sorting m_DV each time.
    ''' </summary>
    Private Sub quavotraCompName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraCompName.TextChanged
        Try
            ScripNameLike("FullName")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' After DownloadWindow, the views must be rebuilt before FillGrid so the filter lands on the
    ''' refreshed tables. The new views carry no sort until the next search.
    ''' </summary>
    Private Sub btnScripMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScripMaster.Click
        Try
            DownloadWindow()
            CreateUpdateScripMaster()
            FillGrid()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Ticking a spread box unticks all eight others. Each untick raises its handler and a
    ''' FillGrid, but those handlers leave the spread boxes alone because their own boxes are now
    ''' off. The final FillGrid binds m_DV1.
    ''' </summary>
    Private Sub chkBSESpread_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBSESpread.CheckedChanged, chkNSESpread.CheckedChanged
        Try
            If chkBSESpread.Checked = True Or chkNSESpread.Checked = True Then
                chkBSECash.Checked = False
                chkBSEDeriv.Checked = False
                ChkBseCurr.Checked = False
                chkNSECash.Checked = False
                chkNSEDeriv.Checked = False
                chkCurrency.Checked = False
                chkMCXScrip.Checked = False
                chkNCDEX.Checked = False
            End If
            FillGrid()
            txtCodeName.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Load acts only on NSE, BSE and MCX, combined with the types it tests.
    ''' </summary>
    Public Enum enumExch
        NONE = 0
        NSE = 1
        BSE = 2
        MCX = 3
    End Enum

    Public Enum enumExchType
        NONE = 0
        Cash = 1
        Fno = 2
        Commodity = 3
        Currency = 4
    End Enum

    ''' <summary>
    ''' Checked only when a new tick arrives; turning it off does not remove keys already held.
    ''' </summary>
    Public Property MultiSelect() As Boolean
        Get
            Return m_AllowMultiSelect
        End Get
        Set(ByVal Value As Boolean)
            m_AllowMultiSelect = Value
        End Set
    End Property

    ''' <summary>
    ''' Read only in Load, which runs once per instance. Since closing only hides the form, setting
    ''' this after the first show does not change the checkboxes.
    ''' </summary>
    Public Property Exch() As enumExch
        Get
            Return m_Exch
        End Get
        Set(ByVal Value As enumExch)
            m_Exch = Value
        End Set
    End Property

    ''' <summary>
    ''' Paired with Exch in Load's preset tests; for example Commodity only matters together with
    ''' MCX.
    ''' </summary>
    Public Property ExchType() As enumExchType
        Get
            Return m_ExchType
        End Get
        Set(ByVal Value As enumExchType)
            m_ExchType = Value
        End Set
    End Property

    ''' <summary>
    ''' Each of these four properties only stores and returns its flag.
    ''' </summary>
    Public Property ExchEquityCheck() As Boolean
        Get
            Return m_ExchEQChecked
        End Get
        Set(ByVal Value As Boolean)
            m_ExchEQChecked = Value
        End Set
    End Property

    Public Property ExchFOCheck() As Boolean
        Get
            Return m_ExchFOChecked
        End Get
        Set(ByVal Value As Boolean)
            m_ExchFOChecked = Value
        End Set
    End Property

    Public Property ExchCommodityCheck() As Boolean
        Get
            Return m_ExchMCXChecked
        End Get
        Set(ByVal Value As Boolean)
            m_ExchMCXChecked = Value
        End Set
    End Property

    Public Property ExchCurrencyCheck() As Boolean
        Get
            Return m_ExchCurrChecked
        End Get
        Set(ByVal Value As Boolean)
            m_ExchCurrChecked = Value
        End Set
    End Property
End Class
