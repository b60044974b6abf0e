''' <summary>
''' Dialog for picking scrip codes from a copy of the global scrip master and handing them to its
''' owner through the AddScrips event. Load builds a DataView over the copy, names the grid columns
''' and uses the Exch and ExchType properties to pre-tick and lock the exchange boxes. Each box
''' change rebuilds the view's RowFilter in FillGrid. Typing in either search box sorts the view and
''' moves the current row to the first prefix match. Ticking a row by click, Enter or double-click
''' passes through CellValueChanged into AddRemoveScripCode, which keeps m_sSelectdCodes in step
''' with the ticks, and OK raises the event with that list and hides the form.
''' </summary>
Public Class frmNewScrip
    ''' <summary>
    ''' Indexes into Grid1's columns, which follow the column order of the scrip master table bound
    ''' through m_DV; Load and the key handlers use the same positions as literals.
    ''' </summary>
    Private Const cCheckBox As Integer = 0
    Private Const cEXCHANGE As Integer = 1
    Private Const cExchType As Integer = 2
    Private Const cSCRIPCODE As Integer = 3
    Private Const cSYMBOL As Integer = 4
    Private Const cSERIES As Integer = 5
    Private Const cFULLNAME As Integer = 6

    ''' <summary>
    ''' Raised only by cmdOk_Click, and only when at least one code is held; the argument is the
    ''' form's own list, not a copy, so clearBuffer or a later window close empties what the handler
    ''' received unless it copies it.
    ''' </summary>
    Event AddScrips(ByVal sScripCodes As ArrayList)

    ''' <summary>
    ''' Exch and ExchType are read only in frmNewScrip_Load, so they must be set before the form
    ''' first loads; since closing only hides the form, Load does not run again and later changes
    ''' leave the boxes as they are.
    ''' </summary>
    Private m_Exch As enumExch

    Private m_ExchType As enumExchType

    Private m_ExchEQChecked As Boolean

    Private m_ExchFOChecked As Boolean

    Private m_ExchMCXChecked As Boolean

    Private m_ExchCurrChecked As Boolean

    Private m_AllowMultiSelect As Boolean = True

    Private m_DV As DataView

    ''' <summary>
    ''' Trimmed codes of ticked rows, in the order they were ticked; OK and Cancel do not empty it,
    ''' so codes from an earlier showing stay until clearBuffer or a window close.
    ''' </summary>
    Private m_sSelectdCodes As New ArrayList

    Public Enum enumExch
        NONE
        NSE
        BSE
        MCX
    End Enum

    Public Enum enumExchType
        NONE
        Cash
        Fno
        Commodity
        Currency
    End Enum

    ''' <summary>
    ''' Read on every tick by AddRemoveScripCode; when False, a second tick is refused while one
    ''' code is held.
    ''' </summary>
    Public Property MultiSelect() As Boolean
        Set(ByVal Value As Boolean)
            m_AllowMultiSelect = Value
        End Set
        Get
            MultiSelect = m_AllowMultiSelect
        End Get
    End Property


    Public Property Exch() As enumExch
        Get
            Exch = m_Exch
        End Get
        Set(ByVal Value As enumExch)
            m_Exch = Value
        End Set
    End Property

    Public Property ExchType() As enumExchType
        Get
            ExchType = m_ExchType
        End Get
        Set(ByVal Value As enumExchType)
            m_ExchType = Value
        End Set
    End Property

    Public Property ExchEquityCheck() As Boolean
        Get
            ExchEquityCheck = m_ExchEQChecked
        End Get
        Set(ByVal Value As Boolean)
            m_ExchEQChecked = Value
        End Set
    End Property

    Public Property ExchFOCheck() As Boolean
        Get
            ExchFOCheck = m_ExchFOChecked
        End Get
        Set(ByVal Value As Boolean)
            m_ExchFOChecked = Value
        End Set
    End Property

    Public Property ExchCommodityCheck() As Boolean
        Get
            ExchCommodityCheck = m_ExchMCXChecked
        End Get
        Set(ByVal Value As Boolean)
            m_ExchMCXChecked = Value
        End Set
    End Property

    Public Property ExchCurrencyCheck() As Boolean
        Get
            ExchCurrencyCheck = m_ExchCurrChecked
        End Get
        Set(ByVal Value As Boolean)
            m_ExchCurrChecked = Value
        End Set
    End Property

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            modWindows.UserActionLog("frmNewScrip", "btnCancel_Click", g_OrderRequestCode)
            ' Hides without raising AddScrips and keeps the held codes, so a later OK still sends
            ' them.
            Me.Hide()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Lets the owner empty the list between uses, since neither OK nor Cancel does.
    ''' </summary>
    Public Sub clearBuffer()
        Try
            m_sSelectdCodes.Clear()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' All five exchange boxes refilter the grid; this handler covers the three that leave the form
    ''' size alone.
    ''' </summary>
    Private Sub chkBSCCash_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBSECash.CheckedChanged, chkNSECash.CheckedChanged, chkCurrency.CheckedChanged
        Try
            FillGrid()
            txtCodeName.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub chkNSCDeriv_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNSEDeriv.CheckedChanged, chkMCXScrip.CheckedChanged
        Try
            FillGrid()
            ' The derivatives and MCX views fix the width at 400 and cap MaximumSize's width at
            ' 400 while keeping its height; nothing here lifts the cap when the boxes are
            ' unticked.
            Me.Width = 400
            Dim sz As New Size
            sz.Width = 400
            sz.Height = Me.MaximumSize.Height
            Me.MaximumSize = sz
            txtCodeName.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub chkAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAll.CheckedChanged
        Me.Cursor = Cursors.WaitCursor
        Try
            ' Each assignment raises CellValueChanged, so AddRemoveScripCode runs per row and adds
            ' or removes its code; with MultiSelect off, the first tick succeeds and each further
            ' row shows the message and is reset.
            For i As Integer = 0 To Grid1.Rows.Count - 1
                Grid1.Rows(i).Cells(0).Value = chkAll.Checked
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try
            ' An empty list raises nothing; the form hides either way.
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

    Private Sub frmNewScrip_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' A close by the user is cancelled and the form hidden, so the same instance is reused. Unlike
            ' Cancel, closing through the window also drops the selected codes.
            m_sSelectdCodes.Clear()
            If e.CloseReason = CloseReason.UserClosing Then
                e.Cancel = True
                Me.Hide()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub CreateUpdateScripMaster()
        Dim dsNew As DataSet, intLoopCounter As Short
        Try
            ' A copy of the master is mapped, so the scrip master file (written from g_DSScripMaster)
            ' keeps all its columns.
            dsNew = g_DSScripMaster.Copy
            ' ColumnMapping only controls how each column is written as XML; the grid still binds
            ' every column of the view, which is why Load hides columns from index 7 on.
            For intLoopCounter = 0 To dsNew.Tables(0).Columns.Count - 1
                dsNew.Tables(0).Columns(intLoopCounter).ColumnMapping = MappingType.Hidden
            Next
            dsNew.Tables(0).Columns("Exch").ColumnMapping = MappingType.Element
            dsNew.Tables(0).Columns("ScripCode").ColumnMapping = MappingType.Element
            dsNew.Tables(0).Columns("Series").ColumnMapping = MappingType.Element
            dsNew.Tables(0).Columns("Name").ColumnMapping = MappingType.Element
            dsNew.Tables(0).Columns("ExchType").ColumnMapping = MappingType.Element
            dsNew.Tables(0).Columns("FullName").ColumnMapping = MappingType.Element
            ' The new view has no filter or sort, so callers must set RowFilter and rebind the
            ' grid; if the copy fails, the error is logged and m_DV keeps its previous view.
            m_DV = dsNew.DefaultViewManager.CreateDataView(dsNew.Tables(0))
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return
    End Sub

    Private Sub frmNewScrip_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ColLoopCounter As Short
        Try
            CreateUpdateScripMaster()

            ' This is the filter FillGrid uses when no box is ticked. It is set before binding, so
            ' the grid does not show the full master while the boxes are being set.
            m_DV.RowFilter = "Exch='Z'"
            With Grid1
                .DataSource = m_DV
                .RowTemplate.Resizable = DataGridViewTriState.False
                ' Column 0 is the tick column; the literal indexes 2 to 6 match cExchType through
                ' cFULLNAME.
                .Columns(0).Width = 25
                .Columns(cEXCHANGE).HeaderText = "Exch"
                .Columns(cEXCHANGE).Width = 20
                .Columns(3).HeaderText = "Code"
                .Columns(3).Width = 44
                .Columns(4).HeaderText = "Symbol"
                .Columns(4).Width = 100
                .Columns(5).HeaderText = "Ser."
                .Columns(5).Width = 30
                .Columns(2).HeaderText = "ExchType"
                .Columns(2).Width = 20
                .Columns(6).HeaderText = "FullName"
                .Columns(6).Width = 200
                For ColLoopCounter = 7 To .ColumnCount - 1
                    .Columns(ColLoopCounter).Visible = False
                Next
            End With

            ' Setting Checked raises the CheckedChanged handlers, so each box ticked here runs
            ' FillGrid; for cash the grid is filtered twice, first NSE only, then NSE and BSE.
            ' Disabling the other boxes keeps the user to the segment the caller asked for.
            If (m_Exch = enumExch.NSE Or m_Exch = enumExch.BSE) And m_ExchType = enumExchType.Cash Then
                chkNSECash.Checked = True
                chkBSECash.Checked = True
                chkNSEDeriv.Enabled = False
                chkMCXScrip.Enabled = False
                chkCurrency.Enabled = False
            End If

            ' Only NSE with Fno, MCX with Commodity and NSE with Currency have a branch here; any
            ' other pair, such as BSE with Fno, leaves every box enabled and falls to the default
            ' below.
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
            ' With nothing ticked, as with NONE or an unmatched pair, NSE cash is ticked so the
            ' grid opens with a list.
            If Not chkNSECash.Checked And Not chkBSECash.Checked And Not chkCurrency.Checked And Not chkMCXScrip.Checked And Not chkNSEDeriv.Checked Then
                chkNSECash.Checked = True
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmNewScrip_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            ' The guard skips the width change while the grid has five or fewer columns, as before
            ' Load binds it.
            If Grid1.Columns.Count > 4 Then
                Grid1.Columns(4).Width = 100
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub Grid1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellClick
        Try
            ' SelectCheckbox ignores every column but the tick column, and also the header row,
            ' which has index -1.
            SelectCheckbox(e.RowIndex, e.ColumnIndex)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub Grid1_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellValueChanged
        ' Runs for every cell change, including those made in code by chkAll, SelectCheckbox and
        ' the key handlers; AddRemoveScripCode itself narrows this to the tick column.
        AddRemoveScripCode(e.RowIndex, e.ColumnIndex)
    End Sub

    Private Sub txtCodeName_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodeName.KeyUp
        Try
            If Grid1.Rows.Count <= 0 Then Exit Sub
            Dim iCurrentRowIndex As Integer
            ' This is -1 when there is no current cell, as after a search that found nothing;
            ' Enter and Up are then ignored, while Down moves to the first row.
            iCurrentRowIndex = Grid1.CurrentCellAddress.Y
            ' Ctrl+Enter acts as the OK button. Plain Enter toggles the current row's tick and
            ' selects all the search text, so the next typing replaces it. Up and Down move the
            ' current row while focus stays in the text box.
            If e.Control = True And e.KeyCode = Keys.Enter Then
                cmdOk_Click(sender, e)
            ElseIf e.KeyCode = Keys.Enter And Not Trim(txtCodeName.Text) = "" And iCurrentRowIndex >= 0 Then
                ' The cell is compared with "1": a match sets False, and anything else sets True.
                ' The change reaches AddRemoveScripCode through CellValueChanged.
                Grid1.Rows(Grid1.CurrentRow.Index).Cells(0).Value = IIf(Grid1.Rows(Grid1.CurrentRow.Index).Cells(0).Value = "1", False, True)
                Grid1.EndEdit()
                txtCodeName.Focus()
                txtCodeName.SelectionStart = 0
                txtCodeName.SelectionLength = txtCodeName.Text.Length
            ElseIf e.KeyCode = Keys.Up And iCurrentRowIndex > 0 Then
                Grid1.CurrentCell = Grid1.Item(0, iCurrentRowIndex - 1)
                Grid1.Rows(iCurrentRowIndex - 1).Selected = True
            ElseIf e.KeyCode = Keys.Down And iCurrentRowIndex < Grid1.RowCount - 1 Then
                Grid1.CurrentCell = Grid1.Item(0, iCurrentRowIndex + 1)
                Grid1.Rows(iCurrentRowIndex + 1).Selected = True
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub txtCodeName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodeName.TextChanged
        Try
            ' Numeric text searches codes and anything else searches symbols; for example, "500"
            ' is matched against ScripCode and "500A" against Name.
            If IsNumeric(txtCodeName.Text.Trim) Then
                ScripNameLike("ScripCode")
            Else
                ScripNameLike("Name")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub Grid1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
        Try
            ' Always targets the tick column, wherever the grid was double-clicked.
            SelectCheckbox(Grid1.CurrentRow.Index, cCheckBox)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub SelectCheckbox(ByVal RowNo As Integer, ByVal ColNo As Short)
        Try
            If ColNo = cCheckBox And RowNo >= 0 Then
                ' Uses the same "1" comparison as the Enter handling, and the header row is
                ' excluded above.
                Grid1.Rows(RowNo).Cells(cCheckBox).Value = IIf(Grid1.Rows(RowNo).Cells(cCheckBox).Value = "1", False, True)
                Grid1.EndEdit()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub AddRemoveScripCode(ByVal RowNo As Integer, ByVal ColNo As Short)
        Try
            If ColNo = cCheckBox And RowNo >= 0 Then
                ' The tick cell may hold a Boolean or a number, and both True and 1 count as
                ' ticked.
                If Grid1.Rows(RowNo).Cells(ColNo).Value = True Or Grid1.Rows(RowNo).Cells(ColNo).Value = 1 Then
                    ' The refused tick is reset below, and that reset re-enters this method
                    ' through CellValueChanged on the else branch, which removes the row's code
                    ' only if it is already held.
                    If m_AllowMultiSelect = False And m_sSelectdCodes.Count >= 1 Then
                        MsgBox("You cannot select more than one scrip", MsgBoxStyle.Exclamation, "Message")
                        Grid1.Rows(RowNo).Cells(cCheckBox).Value = False
                        Exit Sub
                    End If
                    ' Duplicates are not checked: a code is appended each time its row becomes
                    ' ticked.
                    m_sSelectdCodes.Add(Trim(Grid1.Rows(RowNo).Cells(cSCRIPCODE).Value))
                Else
                    Dim i As Integer
                    ' Only the first matching entry is removed; unticking a row whose code is not
                    ' held leaves the list unchanged.
                    i = m_sSelectdCodes.IndexOf(Grid1.Rows(RowNo).Cells(cSCRIPCODE).Value.ToString)
                    If i >= 0 Then
                        m_sSelectdCodes.RemoveAt(i)
                    End If
                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub FillGrid()
        Dim SSQL As String = ""
        Me.Cursor = Cursors.WaitCursor
        Try
            ' Each ticked box adds one bracketed clause, joined by Or in a fixed order of B, N D,
            ' N C, N U, M; for example, BSE cash plus currency gives "(Exch='B')Or (Exch='N' and
            ' ExchType='U')".
            If chkBSECash.Checked Then
                SSQL = "(Exch='B')"
            End If

            If chkNSEDeriv.Checked Then
                If SSQL.Length > 0 Then
                    SSQL &= "Or (Exch='N' and ExchType='D')"
                Else
                    SSQL &= "(Exch='N' and ExchType='D')"
                End If

            End If

            If chkNSECash.Checked Then
                If SSQL.Length > 0 Then
                    SSQL &= "Or (Exch='N' and ExchType='C')"
                Else
                    SSQL &= "(Exch='N' and ExchType='C')"
                End If
            End If

            If chkCurrency.Checked Then
                If SSQL.Length > 0 Then
                    SSQL &= "Or (Exch='N' and ExchType='U')"
                Else
                    SSQL &= "(Exch='N' and ExchType='U')"
                End If
            End If
            If chkMCXScrip.Checked Then
                If SSQL.Length > 0 Then
                    SSQL &= "Or (Exch='M')"
                Else
                    SSQL &= "(Exch='M')"
                End If
            End If
            ' With no box ticked, the Exch='Z' filter is restored so the view is never left
            ' unfiltered.
            If SSQL = "" Then
                m_DV.RowFilter = "Exch='Z'"
            Else
                m_DV.RowFilter = SSQL
            End If
            ' Rebinding is needed after CreateUpdateScripMaster replaces m_DV; the count then
            ' shows only rows that pass the filter.
            Grid1.DataSource = m_DV
            Grid1.Refresh()
            lblcount.Text = "Count :" & Grid1.Rows.Count
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            Me.Cursor = Cursors.Default
        End Try
        Return
    End Sub

    Private Sub ScripNameLike(ByVal sColumnName As String)
        Dim NameLength As Short
        Dim RowCode As String = ""
        Dim SearchString As String
        Dim Col As Short
        Dim rowNum As Integer

        Try
            ' Each column name picks the grid column to compare, the view's sort and the text box
            ' to read; an unknown name leaves SearchString Nothing, which equals "" and exits
            ' below.
            If sColumnName = "ScripCode" Then
                Col = cSCRIPCODE
                ' Sorting the bound view reorders the grid, so the scan below runs over rows in
                ' ascending order of the searched column.
                m_DV.Sort = "ScripCode"
                SearchString = Trim(txtCodeName.Text).ToUpper
            ElseIf sColumnName = "FullName" Then
                Col = cFULLNAME
                m_DV.Sort = "FullName"
                SearchString = Trim(quavotraCompName.Text).ToUpper
            ElseIf sColumnName = "Name" Then
                Col = cSYMBOL
                m_DV.Sort = "Name"
                SearchString = Trim(txtCodeName.Text).ToUpper
            End If

            If SearchString = "" Then Exit Sub
            NameLength = SearchString.Length
            ' The found row becomes the current row, which Enter ticks; with none found there is none.
            Grid1.CurrentCell = Nothing
            ' Walks from the top and stops at the first row whose value starts with the search
            ' text, or as soon as a prefix sorts after it, since no later row can match. For
            ' example, "IZ" over INFY, ITC, JSW compares "IN" and "IT" (smaller, so it goes on)
            ' and then "JS" (greater, so it stops) with no match. Rows shorter than the search
            ' text are skipped.
            For rowNum = 0 To Grid1.Rows.Count - 1
                With Grid1.Rows(rowNum)
                    RowCode = Trim(.Cells(Col).Value).ToUpper
                    If RowCode.Length >= NameLength Then
                        If RowCode.Substring(0, NameLength) = SearchString Then
                            Grid1.CurrentCell = Grid1.Item(0, rowNum)
                            .Selected = True
                            Exit For
                        ElseIf RowCode.Substring(0, NameLength) > SearchString Then
                            Exit For
                        End If
                    End If
                End With
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub quavotraCompName_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles quavotraCompName.KeyUp
        Try
            If Grid1.Rows.Count <= 0 Then Exit Sub
            Dim iCurrentRowIndex As Integer
            iCurrentRowIndex = Grid1.CurrentCellAddress.Y
            ' Same key handling as txtCodeName_KeyUp, applied to the full-name search box.
            If e.Control = True And e.KeyCode = Keys.Enter Then
                cmdOk_Click(sender, e)
            ElseIf e.KeyCode = Keys.Enter And Not Trim(quavotraCompName.Text) = "" And iCurrentRowIndex >= 0 Then
                Grid1.Rows(Grid1.CurrentRow.Index).Cells(0).Value = IIf(Grid1.Rows(Grid1.CurrentRow.Index).Cells(0).Value = "1", False, True)
                Grid1.EndEdit()
                quavotraCompName.Focus()
                quavotraCompName.SelectionStart = 0
                quavotraCompName.SelectionLength = quavotraCompName.Text.Length
            ElseIf e.KeyCode = Keys.Up And iCurrentRowIndex > 0 Then
                Grid1.CurrentCell = Grid1.Item(0, iCurrentRowIndex - 1)
                Grid1.Rows(iCurrentRowIndex - 1).Selected = True
            ElseIf e.KeyCode = Keys.Down And iCurrentRowIndex < Grid1.RowCount - 1 Then
                Grid1.CurrentCell = Grid1.Item(0, iCurrentRowIndex + 1)
                Grid1.Rows(iCurrentRowIndex + 1).Selected = True
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub quavotraCompName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraCompName.TextChanged
        Try
            ' Always searches FullName, whatever the text.
            ScripNameLike("FullName")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnScripMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScripMaster.Click
        Try
            ' Order matters: after DownloadWindow returns, the view is rebuilt from
            ' g_DSScripMaster and then refiltered and rebound by FillGrid, which restores the
            ' current box filter but not the earlier sort or search position.
            DownloadWindow()
            CreateUpdateScripMaster()
            FillGrid()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
