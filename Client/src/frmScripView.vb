''' <summary>
''' Shows the scrip master table in Grid1 through one DataView and narrows it with a filter string
''' built from the exchange, series, category, trade-for-trade, option, expiry and strike controls.
''' Every checkbox and the text boxes (on CheckedChanged or LostFocus) call FillGrid, which rebuilds
''' the whole filter from the current state of all controls, sets it on m_DV and updates the row
''' count. Typing in txtCodeName sorts the same view by code or symbol, then selects the first row
''' whose text starts with what was typed. btnSave writes the grid's columns and rows to a CSV file,
''' quoting each cell through CsvField. m_DV is created in the Load handler, so it must exist before
''' any filter, sort or search runs.
''' </summary>
Public Class frmScripView
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Position 15 is past the eleven grid positions that get headers at load, so the cell toggled
    ''' by the Enter key in txtCodeName_KeyUp is in one of the columns hidden there.
    ''' </summary>
    Private Const cCheckBox As Integer = 15
    ''' <summary>
    ''' Grid column positions used to set headers and widths, and by ScripNameLike to pick the cell
    ''' it compares. Note that cFULLNAME is position 9 and cTickSize is 10, so they must match the
    ''' order in which the grid generates columns from the bound view.
    ''' </summary>
    Private Const cEXCHANGE As Integer = 0
    Private Const cExchType As Integer = 1
    Private Const cSCRIPCODE As Integer = 2
    Private Const cSYMBOL As Integer = 3
    Private Const cSERIES As Integer = 4
    Private Const cCPType As Integer = 5
    Private Const cStrikePrice As Integer = 6
    Private Const cWireCat As Integer = 7
    Private Const cMktLot As Integer = 8
    Private Const cTickSize As Integer = 10
    Private Const cFULLNAME As Integer = 9

    ''' <summary>
    ''' The single view bound to Grid1. FillGrid changes its RowFilter and ScripNameLike changes its
    ''' Sort, so both act directly on what the grid shows.
    ''' </summary>
    Dim m_DV As DataView

    ''' <summary>
    ''' The expiry boxes and the strike box start disabled. chkexp_CheckedChanged enables the expiry
    ''' boxes, and Enter_Strike_Rate enables the strike box.
    ''' </summary>
    Private Sub frmScripView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            chkNear.Enabled = False
            chkNext.Enabled = False
            chkFar.Enabled = False
            txt_Strike.Enabled = False

        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub
    Private Sub Grid1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellClick
        Try
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub

    Private Sub Grid1_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellValueChanged

    End Sub

    ''' <summary>
    ''' Also runs on Load: it binds the view to the grid, lays out the first eleven columns, and
    ''' makes sure one exchange is selected so the grid opens filtered.
    ''' </summary>
    Private Sub frmNewScrip_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim iDS As DataSet, lCnt As Int32
        Dim i As Int16

        Try

            Me.Width = 739
            Me.Height = 436

            ' iDS refers to the global dataset object itself, not a copy, so the column mapping
            ' changes below are made on that shared dataset.
            iDS = g_DSScripMaster

            ' Marks every column Hidden, then marks back only the eleven fields the form works
            ' with as Element.
            For lCnt = 0 To iDS.Tables(0).Columns.Count - 1
                iDS.Tables(0).Columns(lCnt).ColumnMapping = MappingType.Hidden
            Next

            iDS.Tables(0).Columns("Exch").ColumnMapping = MappingType.Element
            iDS.Tables(0).Columns("ScripCode").ColumnMapping = MappingType.Element
            iDS.Tables(0).Columns("Series").ColumnMapping = MappingType.Element
            iDS.Tables(0).Columns("StrikeRate").ColumnMapping = MappingType.Element
            iDS.Tables(0).Columns("Name").ColumnMapping = MappingType.Element
            iDS.Tables(0).Columns("ExchType").ColumnMapping = MappingType.Element
            iDS.Tables(0).Columns("FullName").ColumnMapping = MappingType.Element
            iDS.Tables(0).Columns("WireCat").ColumnMapping = MappingType.Element
            iDS.Tables(0).Columns("CPType").ColumnMapping = MappingType.Element
            iDS.Tables(0).Columns("mktLot").ColumnMapping = MappingType.Element
            iDS.Tables(0).Columns("TickSize").ColumnMapping = MappingType.Element

            ' Creates a new view over the first table, so the filter and sort set here stay
            ' separate from the table's default view.
            m_DV = iDS.DefaultViewManager.CreateDataView(iDS.Tables(0))

            ' This filter stays only until FillGrid runs. FillGrid falls back to the same filter
            ' when no criterion produces a clause.
            m_DV.RowFilter = "Exch='M'"

            With Grid1
                .DataSource = m_DV

                .RowTemplate.Resizable = DataGridViewTriState.False

                ' Each header and width is addressed by position. If the generated column order
                ' changes, the labels land on the wrong fields.
                .Columns(cEXCHANGE).HeaderText = "Exchange"
                .Columns(cEXCHANGE).Width = 35

                .Columns(cSCRIPCODE).HeaderText = "Token"
                .Columns(cSCRIPCODE).Width = 50

                .Columns(cSYMBOL).HeaderText = "Symbol"
                .Columns(cSYMBOL).Width = 100

                .Columns(cSERIES).HeaderText = "Series"
                .Columns(cSERIES).Width = 40

                .Columns(cStrikePrice).HeaderText = "Strike Price"
                .Columns(cStrikePrice).Width = 50

                .Columns(cExchType).HeaderText = "Exch. Type"
                .Columns(cExchType).Width = 35

                .Columns(cFULLNAME).HeaderText = "Full Name"
                .Columns(cFULLNAME).Width = 200

                .Columns(cWireCat).HeaderText = "Category"
                .Columns(cWireCat).Width = 35

                .Columns(cMktLot).HeaderText = "Mkt. Lot"
                .Columns(cMktLot).Width = 45

                .Columns(cTickSize).HeaderText = "Tick Size"
                .Columns(cTickSize).Width = 45

                ' With no exchange chosen, checking NSE cash raises its CheckedChanged event. Both
                ' chkNSECash_CheckedChanged and chkBSCCash_CheckedChanged handle it, so FillGrid
                ' runs before the form is shown.
                If chkNSECash.Checked = False And chkNSCDeriv.Checked = False And chkBSECash.Checked = False Then
                    chkNSECash.Checked = True
                End If

                ' Hides every generated column from position 11 onward. Positions 0 to 10 are the
                ' ones given headers above. If the grid has eleven or fewer columns, the loop does
                ' not run.
                For i = 11 To .ColumnCount - 1
                    .Columns(i).Visible = False
                Next
            End With

        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' Records the user action together with g_OrderRequestCode before the form closes.
            UserActionLog("frmScripView", "btnCancel_Click", g_OrderRequestCode)
            Me.Close()
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub

    Private Sub chkCodeName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox6.CheckedChanged

    End Sub

    ''' <summary>
    ''' Handles keys for the search box: Enter toggles a cell in the current row, and Up or Down
    ''' move the selection by one row, bounded by the first and last rows.
    ''' </summary>
    Private Sub txtCodeName_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim ll_row As Long

        Try
            If Grid1.Rows.Count <= 0 Then
                Exit Sub
            End If

            ' If the grid has rows but no current row, reading its index throws, and the exception
            ' is logged by the Catch.
            ll_row = CType(Grid1.CurrentRow.Index, Long)

            ' Ctrl+Enter is ignored so that only a plain Enter toggles the cell. Because = binds
            ' tighter than And, this reads as Control And (KeyCode = Return).
            If e.Control And e.KeyCode = Keys.Return Then
                Exit Sub
            ElseIf e.KeyCode = Keys.Return And Trim(txtCodeName.Text) <> "" Then
                ' A cell value of "1" becomes False; any other value becomes True. EndEdit commits
                ' the change, and the text is then reselected so the next typing replaces it.
                Grid1.Rows(Grid1.CurrentRow.Index).Cells(cCheckBox).Value = IIf(Grid1.Rows(Grid1.CurrentRow.Index).Cells(cCheckBox).Value = "1", False, True)
                Grid1.EndEdit()
                txtCodeName.Focus()
                txtCodeName.SelectionStart = 0
                txtCodeName.SelectionLength = txtCodeName.Text.Length
                Exit Sub
            ElseIf e.KeyCode = Keys.Up And ll_row > 0 Then
                ' Selects the first cell and the whole neighbouring row. ll_row was read from
                ' CurrentRow, which these Selected assignments do not move.
                Grid1(0, CInt(ll_row - 1)).Selected = True
                Grid1.Rows((ll_row - 1)).Selected = True

            ElseIf e.KeyCode = Keys.Down And ll_row < Grid1.RowCount - 1 Then
                Grid1(0, CInt(ll_row + 1)).Selected = True
                Grid1.Rows((ll_row + 1)).Selected = True
            End If

        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Selects the first grid row whose value in the chosen column starts with the typed text,
    ''' compared upper-cased and trimmed.
    ''' </summary>
    Private Sub ScripNameLike(ByVal sColumnName As String)
        Dim iCol As Int16
        Dim sTemp As String
        Dim lstrScripCodeName As String
        Dim iCount As Integer

        Try
            sTemp = ""
            ' Each branch picks the cell position to compare, and also sorts the view by that
            ' field so the scan below sees rows in ascending order.
            If sColumnName = "ScripCode" Then
                iCol = cSCRIPCODE
                m_DV.Sort = "ScripCode"
                lstrScripCodeName = Trim(txtCodeName.Text.ToUpper)
            ElseIf sColumnName = "FullName" Then
                iCol = cFULLNAME
                m_DV.Sort = "FullName"
                lstrScripCodeName = Trim(txtCodeName.Text).ToUpper
            ElseIf sColumnName = "Name" Then
                iCol = cSYMBOL
                m_DV.Sort = "Name"
                lstrScripCodeName = Trim(txtCodeName.Text.ToUpper)
            End If


            ' For a column name not listed above, lstrScripCodeName stays Nothing. VB compares
            ' Nothing equal to "", so that case exits here just like empty input.
            If lstrScripCodeName = "" Then Exit Sub

            Dim iLen As Int16 = lstrScripCodeName.Length

            ' Example: typed "RE" against sorted rows RAIL, REL, RES. "RA" does not match and is
            ' not greater, so the scan goes on; "RE" from REL matches, and REL is selected.
            For iCount = 0 To Grid1.Rows.Count - 1
                With Grid1.Rows(iCount)
                    sTemp = Trim(.Cells(iCol).Value).ToUpper
                    ' Rows whose value is shorter than the typed text are skipped without stopping
                    ' the scan.
                    If sTemp.Length >= iLen Then
                        If sTemp.Substring(0, iLen) = lstrScripCodeName Then
                            Grid1(0, iCount).Selected = True
                            .Selected = True
                            Exit For
                        ElseIf sTemp.Substring(0, iLen) > lstrScripCodeName Then
                            Exit For
                        End If
                    End If
                End With
            Next
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub

    Private Sub chkNSECash_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNSECash.CheckedChanged
        Try
            Call FillGrid()
            txtCodeName.Focus()
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The strike box is usable only while an option, derivative or expiry box is checked. The
    ''' handlers of those boxes call this before FillGrid.
    ''' </summary>
    Public Sub Enter_Strike_Rate()
        If chkexp.Checked = True Or chkPut.Checked = True Or chkCall.Checked = True Or chkNSCDeriv.Checked = True Or chkNear.Checked = True Or chkNext.Checked = True Or chkFar.Checked = True Then
            txt_Strike.Enabled = True
        Else
            txt_Strike.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Builds a DataView filter from all the controls. Every fragment starts with a four-character
    ''' connector ("AND " or "OR  "), and the leading one is cut off at the end. The expression's
    ''' AND binds tighter than OR.
    ''' </summary>
    Private Sub FillGrid()
        Dim lstrQuery As String = ""
        Dim lstrCommon As String = ""


        Me.Cursor = Cursors.WaitCursor

        Try

            'Exchtype: C(Cash),D(Derivantive)
            'CPType: PE, CE are Options. XX is futures

            ' For Cash
            If chkBSECash.Checked = True And (chkNSECash.Checked = True Or chkNSCDeriv.Checked = True) Then
                ' The derivative box alone also maps to Exch='N'. BSE combined with either NSE box
                ' keeps both exchanges.
                lstrQuery = lstrQuery & "AND (Exch='B' OR  Exch='N') "
            ElseIf chkBSECash.Checked = True Then
                lstrQuery = lstrQuery & "AND Exch='B' "
            ElseIf chkNSECash.Checked = True Or chkNSCDeriv.Checked = True Then
                lstrQuery = lstrQuery & "AND Exch='N' "
            End If


            If txt_Series.Text.Length > 0 Then
                ' Single quotes are doubled so typed text stays inside the string literal: O'X
                ' becomes 'O''X'. The series text is used untrimmed, while the category is
                ' trimmed.
                lstrQuery = lstrQuery & "AND Series='" & txt_Series.Text.Replace("'", "''") & "' "
                Me.Cursor = Cursors.WaitCursor
            End If


            If txt_Cat.Text.Length > 0 Then
                ' A category of Z, in any case and ignoring spaces, matches both 'Z' and an empty
                ' category.
                If txt_Cat.Text.Trim.ToUpper() = "Z" Then
                    lstrQuery = lstrQuery & "AND Wirecat in ('Z','') "
                Else
                    lstrQuery = lstrQuery & "AND Wirecat='" & txt_Cat.Text.Trim().Replace("'", "''") & "' "
                End If
            End If

            ' Exchange, series and category conditions, reused for the futures alternative below.
            lstrCommon = lstrQuery

            ' Cash
            If chkT2T.Checked = True And (chkNSECash.Checked = True Or chkBSECash.Checked = True) And (chkPut.Checked = True Or chkCall.Checked = True) Then
                ' Both branches add the same clause, so any checked T2T box restricts the rows.
                ' Since lstrCommon was captured just before, the futures alternative added later
                ' is not limited by it.
                lstrQuery = lstrQuery & "AND  TradeforTrade='Y' "
            ElseIf chkT2T.Checked = True Then
                lstrQuery = lstrQuery & "AND  TradeforTrade='Y' "
            End If

            ' For Options
            If (chkBSECash.Checked = True Or chkNSECash.Checked = True) And (chkCall.Checked = True Or chkPut.Checked = True) Then
                If (chkCall.Checked = True And chkPut.Checked = True) Then

                    ' With NSE cash, and with only BSE cash (the branch below), the option clause
                    ' keeps cash rows and adds matching options inside one AND group.
                    If chkNSECash.Checked = True Then
                        If txt_Strike.Text.Length > 0 And (chkNear.Checked = True Or chkNext.Checked = True Or chkFar.Checked = True) Then
                            lstrQuery = lstrQuery & "AND (ExchType='C' OR (ExchType='D' AND CPType IN('CE','CA','PE','PA') AND Strikerate ='" & txt_Strike.Text.Replace("'", "''") & "' "
                            If chkexp.Checked = True Then
                                ' The list always starts with the literal 1, so it is never empty
                                ' even if no expiry box is checked. Near and Far checked give
                                ' "expiry in (1,<near> ,<far> )".
                                lstrQuery = lstrQuery & "AND  expiry in (1"
                                If chkNear.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lNearExpiry & " "
                                End If
                                If chkNext.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lNextExpiry & " "
                                End If
                                If chkFar.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lFarExpiry & " "
                                End If
                                lstrQuery = lstrQuery & ")"
                            End If

                            ' Closes the derivative group and then the ExchType group that was
                            ' opened with "AND (".
                            lstrQuery = lstrQuery & " )) "
                        ElseIf txt_Strike.Text.Length > 0 And (chkNear.Checked = False Or chkNext.Checked = False Or chkFar.Checked = False) Then
                            lstrQuery = lstrQuery & "AND (ExchType='C' OR (ExchType='D' AND CPType IN('CE','CA','PE','PA') AND Strikerate ='" & txt_Strike.Text.Replace("'", "''") & "' )) "
                        ElseIf txt_Strike.Text.Length = 0 And (chkNear.Checked = True Or chkNext.Checked = True Or chkFar.Checked = True) Then
                            lstrQuery = lstrQuery & "AND (ExchType='C' OR (ExchType='D' AND CPType IN('CE','CA','PE','PA') "
                            If chkexp.Checked = True Then
                                lstrQuery = lstrQuery & "AND  expiry in (1"
                                If chkNear.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lNearExpiry & " "
                                End If
                                If chkNext.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lNextExpiry & " "
                                End If
                                If chkFar.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lFarExpiry & " "
                                End If
                                lstrQuery = lstrQuery & ")"
                            End If
                            lstrQuery = lstrQuery & " )) "
                        Else
                            ' Neither strike nor expiry: cash rows plus every option row.
                            lstrQuery = lstrQuery & "AND (ExchType='C' OR (ExchType='D' AND CPType IN('CE','CA','PA','PE'))) "
                        End If

                    ElseIf chkBSECash.Checked = True Then
                        If txt_Strike.Text.Length > 0 And (chkNear.Checked = True Or chkNext.Checked = True Or chkFar.Checked = True) Then
                            lstrQuery = lstrQuery & "AND (ExchType='C' OR (ExchType='D' AND CPType IN('CE','CA','PE','PA') AND Strikerate ='" & txt_Strike.Text.Replace("'", "''") & "' "
                            If chkexp.Checked = True Then
                                lstrQuery = lstrQuery & "AND  expiry in (1"
                                If chkNear.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lNearExpiry & " "
                                End If
                                If chkNext.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lNextExpiry & " "
                                End If
                                If chkFar.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lFarExpiry & " "
                                End If
                                lstrQuery = lstrQuery & ")"
                            End If

                            lstrQuery = lstrQuery & " )) "
                        ElseIf txt_Strike.Text.Length > 0 And (chkNear.Checked = False Or chkNext.Checked = False Or chkFar.Checked = False) Then
                            lstrQuery = lstrQuery & "AND (ExchType='C' OR (ExchType='D' AND CPType IN ('CE','CA','PE','PA') AND Strikerate ='" & txt_Strike.Text.Replace("'", "''") & "'))"
                        ElseIf txt_Strike.Text.Length = 0 And (chkNear.Checked = True Or chkNext.Checked = True Or chkFar.Checked = True) Then
                            lstrQuery = lstrQuery & "AND (ExchType='C' OR (ExchType='D' AND CPType IN('CE','CA','PE','PA') "
                            If chkexp.Checked = True Then
                                lstrQuery = lstrQuery & "AND  expiry in (1"
                                If chkNear.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lNearExpiry & " "
                                End If
                                If chkNext.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lNextExpiry & " "
                                End If
                                If chkFar.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lFarExpiry & " "
                                End If
                                lstrQuery = lstrQuery & ")"
                            End If

                            lstrQuery = lstrQuery & " )) "
                        Else
                            lstrQuery = lstrQuery & "AND (ExchType='C' OR (ExchType='D' AND CPType IN('CE','CA','PA','PE'))) "
                        End If


                    End If


                ElseIf chkCall.Checked = True And chkPut.Checked = False Then
                    ' Call options only
                    If chkNSECash.Checked = True Then
                        If txt_Strike.Text.Length > 0 And (chkNear.Checked = True Or chkNext.Checked = True Or chkFar.Checked = True) Then
                            lstrQuery = lstrQuery & "AND (ExchType='C' OR (ExchType='D' AND CPType IN('CE','CA') AND Strikerate ='" & txt_Strike.Text.Replace("'", "''") & "' "
                            If chkexp.Checked = True Then
                                lstrQuery = lstrQuery & "AND  expiry in (1"
                                If chkNear.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lNearExpiry & " "
                                End If
                                If chkNext.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lNextExpiry & " "
                                End If
                                If chkFar.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lFarExpiry & " "
                                End If
                                lstrQuery = lstrQuery & ")"
                            End If

                            lstrQuery = lstrQuery & " )) "
                        ElseIf txt_Strike.Text.Length > 0 And (chkNear.Checked = False Or chkNext.Checked = False Or chkFar.Checked = False) Then
                            lstrQuery = lstrQuery & "AND (ExchType='C' OR (ExchType='D' AND CPType IN('CE','CA') AND Strikerate ='" & txt_Strike.Text.Replace("'", "''") & "' )) "
                        ElseIf txt_Strike.Text.Length = 0 And (chkNear.Checked = True Or chkNext.Checked = True Or chkFar.Checked = True) Then
                            lstrQuery = lstrQuery & "AND (ExchType='C' OR (ExchType='D' AND CPType IN('CE','CA') "
                            If chkexp.Checked = True Then
                                lstrQuery = lstrQuery & "AND  expiry in (1"
                                If chkNear.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lNearExpiry & " "
                                End If
                                If chkNext.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lNextExpiry & " "
                                End If
                                If chkFar.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lFarExpiry & " "
                                End If
                                lstrQuery = lstrQuery & ")"
                            End If

                            lstrQuery = lstrQuery & " )) "
                        Else
                            lstrQuery = lstrQuery & "AND (ExchType='C' OR (ExchType='D' AND CPType IN('CE','CA'))) "
                        End If

                    ElseIf chkBSECash.Checked = True Then
                        If txt_Strike.Text.Length > 0 And (chkNear.Checked = True Or chkNext.Checked = True Or chkFar.Checked = True) Then
                            lstrQuery = lstrQuery & "AND (ExchType='C' OR (ExchType='D' AND CPType IN('CE','CA') AND Strikerate ='" & txt_Strike.Text.Replace("'", "''") & "'"
                            If chkexp.Checked = True Then
                                lstrQuery = lstrQuery & "AND  expiry in (1"
                                If chkNear.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lNearExpiry & " "
                                End If
                                If chkNext.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lNextExpiry & " "
                                End If
                                If chkFar.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lFarExpiry & " "
                                End If
                                lstrQuery = lstrQuery & ")"
                            End If

                            lstrQuery = lstrQuery & " )) "
                        ElseIf txt_Strike.Text.Length > 0 And (chkNear.Checked = False Or chkNext.Checked = False Or chkFar.Checked = False) Then
                            lstrQuery = lstrQuery & "AND (ExchType='C' OR (ExchType='D' AND CPType IN('CE','CA') AND Strikerate ='" & txt_Strike.Text.Replace("'", "''") & "'))"
                        ElseIf txt_Strike.Text.Length = 0 And (chkNear.Checked = True Or chkNext.Checked = True Or chkFar.Checked = True) Then
                            lstrQuery = lstrQuery & "AND (ExchType='C' OR (ExchType='D' AND CPType IN('CE','CA') "
                            If chkexp.Checked = True Then
                                lstrQuery = lstrQuery & "AND  expiry in (1"
                                If chkNear.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lNearExpiry & " "
                                End If
                                If chkNext.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lNextExpiry & " "
                                End If
                                If chkFar.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lFarExpiry & " "
                                End If
                                lstrQuery = lstrQuery & ")"
                            End If

                            lstrQuery = lstrQuery & " )) "
                        Else
                            lstrQuery = lstrQuery & "AND (ExchType='C' OR (ExchType='D' AND CPType IN('CE','CA'))) "
                        End If

                    End If
                ElseIf chkPut.Checked = True And chkCall.Checked = False Then
                    ' Put options only
                    If chkNSECash.Checked = True Then
                        If txt_Strike.Text.Length > 0 And (chkNear.Checked = True Or chkNext.Checked = True Or chkFar.Checked = True) Then
                            lstrQuery = lstrQuery & "AND (ExchType='C' OR (ExchType='D' AND CPType IN('PE','PA') AND Strikerate ='" & txt_Strike.Text.Replace("'", "''") & "'"
                            If chkexp.Checked = True Then
                                lstrQuery = lstrQuery & "AND  expiry in (1"
                                If chkNear.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lNearExpiry & " "
                                End If
                                If chkNext.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lNextExpiry & " "
                                End If
                                If chkFar.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lFarExpiry & " "
                                End If
                                lstrQuery = lstrQuery & ")"
                            End If

                            lstrQuery = lstrQuery & " )) "
                        ElseIf txt_Strike.Text.Length > 0 And (chkNear.Checked = False Or chkNext.Checked = False Or chkFar.Checked = False) Then
                            lstrQuery = lstrQuery & "AND (ExchType='C' OR (ExchType='D' AND CPType IN('PE','PA') AND Strikerate ='" & txt_Strike.Text.Replace("'", "''") & "')) "
                        ElseIf txt_Strike.Text.Length = 0 And (chkNear.Checked = True Or chkNext.Checked = True Or chkFar.Checked = True) Then
                            lstrQuery = lstrQuery & "AND (ExchType='C' OR (ExchType='D' AND CPType IN('PE','PA') "
                            If chkexp.Checked = True Then
                                lstrQuery = lstrQuery & "AND  expiry in (1"
                                If chkNear.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lNearExpiry & " "
                                End If
                                If chkNext.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lNextExpiry & " "
                                End If
                                If chkFar.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lFarExpiry & " "
                                End If
                                lstrQuery = lstrQuery & ")"
                            End If

                            lstrQuery = lstrQuery & " )) "
                        Else
                            lstrQuery = lstrQuery & "AND (ExchType='C' OR (ExchType='D' AND CPType IN('PE','PA'))) "
                        End If

                    ElseIf chkBSECash.Checked = True Then
                        If txt_Strike.Text.Length > 0 And (chkNear.Checked = True Or chkNext.Checked = True Or chkFar.Checked = True) Then
                            lstrQuery = lstrQuery & "AND (ExchType='C' OR (ExchType='D' AND CPType IN('PE','PA') AND Strikerate ='" & txt_Strike.Text.Replace("'", "''") & "'"
                            If chkexp.Checked = True Then
                                lstrQuery = lstrQuery & "AND  expiry in (1"
                                If chkNear.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lNearExpiry & " "
                                End If
                                If chkNext.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lNextExpiry & " "
                                End If
                                If chkFar.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lFarExpiry & " "
                                End If
                                lstrQuery = lstrQuery & ")"
                            End If

                            lstrQuery = lstrQuery & " )) "
                        ElseIf txt_Strike.Text.Length > 0 And (chkNear.Checked = False Or chkNext.Checked = False Or chkFar.Checked = False) Then
                            lstrQuery = lstrQuery & "AND (ExchType='C' OR (ExchType='D' AND CPType IN('PE','PA') AND Strikerate ='" & txt_Strike.Text.Replace("'", "''") & "')) "
                        ElseIf txt_Strike.Text.Length = 0 And (chkNear.Checked = True Or chkNext.Checked = True Or chkFar.Checked = True) Then
                            lstrQuery = lstrQuery & "AND (ExchType='C' OR (ExchType='D' AND CPType IN('PE','PA') "
                            If chkexp.Checked = True Then
                                lstrQuery = lstrQuery & "AND  expiry in (1"
                                If chkNear.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lNearExpiry & " "
                                End If
                                If chkNext.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lNextExpiry & " "
                                End If
                                If chkFar.Checked = True Then
                                    lstrQuery = lstrQuery & "," & g_lFarExpiry & " "
                                End If
                                lstrQuery = lstrQuery & ")"
                            End If

                            lstrQuery = lstrQuery & " )) "
                        Else
                            lstrQuery = lstrQuery & "AND (ExchType='C' OR (ExchType='D' AND CPType IN('PE','PA'))) "
                        End If
                    End If

                End If
            End If


            ' Cash with futures
            If chkCall.Checked = False And chkPut.Checked = False And (chkBSECash.Checked = True Or chkNSECash.Checked = True) And chkNSCDeriv.Checked = True Then
                ' Cash with futures: cash rows plus derivative rows that are neither options nor
                ' futures; futures are added below with their own conditions.
                lstrQuery = lstrQuery & "AND (ExchType='C' OR (ExchType='D' AND CPType NOT IN('CE','CA','PE','PA','XX'))) "
            ElseIf (chkBSECash.Checked = True Or chkNSECash.Checked = True) And (chkCall.Checked = False And chkPut.Checked = False) Then
                ' Cash without options and without derivatives keeps cash rows only.
                lstrQuery = lstrQuery & "AND ExchType='C' "
            End If

            ' Futures
            If (chkBSECash.Checked = True Or chkNSECash.Checked = True) And chkNSCDeriv.Checked = True Then
                ' Because AND binds tighter than OR, this alternative repeats the exchange, series
                ' and category conditions from lstrCommon. Substring(4) drops its leading "AND ".
                ' lstrCommon is never empty here, because a checked cash box always adds an
                ' exchange clause. NSE cash plus derivatives ends as "... OR  (Exch='N' AND
                ' ExchType='D' AND CPType = 'XX' ) ".
                lstrQuery = lstrQuery & "OR  (" & lstrCommon.Substring(4) & "AND ExchType='D' AND CPType = 'XX' "
                If chkexp.Checked = True Then
                    lstrQuery = lstrQuery & "AND  expiry in (1"
                    If chkNear.Checked = True Then
                        lstrQuery = lstrQuery & "," & g_lNearExpiry & " "
                    End If
                    If chkNext.Checked = True Then
                        lstrQuery = lstrQuery & "," & g_lNextExpiry & " "
                    End If
                    If chkFar.Checked = True Then
                        lstrQuery = lstrQuery & "," & g_lFarExpiry & " "
                    End If
                    lstrQuery = lstrQuery & ") "
                End If
                lstrQuery = lstrQuery & ") "
            ElseIf chkNSCDeriv.Checked = True Then
                ' Derivatives without cash give futures only. The exchange, series and category
                ' conditions are already in lstrQuery.
                lstrQuery = lstrQuery & "AND ExchType='D' AND CPType = 'XX' "
                If chkexp.Checked = True Then
                    lstrQuery = lstrQuery & "AND  expiry in (1"
                    If chkNear.Checked = True Then
                        lstrQuery = lstrQuery & "," & g_lNearExpiry & " "
                    End If
                    If chkNext.Checked = True Then
                        lstrQuery = lstrQuery & "," & g_lNextExpiry & " "
                    End If
                    If chkFar.Checked = True Then
                        lstrQuery = lstrQuery & "," & g_lFarExpiry & " "
                    End If
                    lstrQuery = lstrQuery & ") "
                End If
            End If


            ' Here Coze if Cash Active , for Options both Call & Put applicable 


            If Not (chkBSECash.Checked Or chkNSECash.Checked) Then

                ' Without a cash box, options are added as an OR alternative that has no exchange,
                ' series or category condition. Call alone with strike 100 ends as "(CPType
                ' IN('CE','CA')) AND StrikeRate ='100' ".
                If (chkCall.Checked = True And chkPut.Checked = True) Then
                    lstrQuery = lstrQuery & "OR  (CPType IN('CE','CA','PA','PE')) "
                ElseIf chkCall.Checked = True Then
                    lstrQuery = lstrQuery & "OR  (CPType IN('CE','CA')) "
                ElseIf chkPut.Checked = True Then
                    lstrQuery = lstrQuery & "OR  (CPType IN('PE','PA')) "
                End If


            End If

            If Not (chkNSECash.Checked Or chkBSECash.Checked) Then

                ' These AND conditions attach only to the alternative appended last, because of
                ' operator precedence in the filter.
                If chkNear.Checked = True Or chkNext.Checked = True Or chkFar.Checked = True Then

                    lstrQuery = lstrQuery & "AND  expiry in (1"
                    If chkNear.Checked = True Then
                        lstrQuery = lstrQuery & "," & g_lNearExpiry & " "
                    End If
                    If chkNext.Checked = True Then
                        lstrQuery = lstrQuery & "," & g_lNextExpiry & " "
                    End If
                    If chkFar.Checked = True Then
                        lstrQuery = lstrQuery & "," & g_lFarExpiry & " "
                    End If
                    lstrQuery = lstrQuery & ")"

                    If txt_Strike.Text.Length > 0 Then
                        lstrQuery = lstrQuery & "AND StrikeRate ='" & txt_Strike.Text.Replace("'", "''") & "' "
                    End If
                Else
                    ' Without expiry boxes, a strike is applied only when an option type is
                    ' checked.
                    If (chkPut.Checked = True Or chkCall.Checked = True) Then
                        If txt_Strike.Text.Length > 0 Then
                            lstrQuery = lstrQuery & "AND StrikeRate ='" & txt_Strike.Text.Replace("'", "''") & "' "
                        End If
                    End If
                End If
            End If


            ' No criterion at all restores the same filter the view was given at load.
            If lstrQuery = "" Then
                m_DV.RowFilter = "Exch='M'"
            Else
                ' Removes the first connector. "AND Exch='B' AND ExchType='C' " becomes "Exch='B'
                ' AND ExchType='C' ".
                lstrQuery = lstrQuery.Substring(4, lstrQuery.Length - 4)
                m_DV.RowFilter = lstrQuery
            End If

            ' Re-binds the same view and shows the row count. If the filter expression cannot be
            ' parsed, setting RowFilter throws, the error is logged, and the count label keeps its
            ' old text.
            Grid1.DataSource = m_DV
            Grid1.Refresh()
            lblcount.Text = "Count :" & Grid1.Rows.Count

        Catch Ex As Exception

            ErrorLog(Ex.StackTrace, Ex.ToString)
        Finally
            ' Runs on every path, so the wait cursor set at the start is always cleared.
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' Handles both cash boxes. An NSE toggle also raises chkNSECash_CheckedChanged, so FillGrid
    ''' runs twice for it with the same result.
    ''' </summary>
    Private Sub chkBSCCash_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBSECash.CheckedChanged, chkNSECash.CheckedChanged
        Try
            Call FillGrid()
            txtCodeName.Focus()
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub

    Private Sub chkNSCDeriv_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNSCDeriv.CheckedChanged

        Try
            ' The strike box's enabled state is updated before the filter is rebuilt.
            Enter_Strike_Rate()
            FillGrid()
            txtCodeName.Focus()
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub

    Private Sub txtCodeName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCodeName.TextChanged
        Try
            ' Numeric text searches by scrip code, anything else by symbol. Empty text is not
            ' numeric, so it goes to the symbol search, which then exits on the empty string.
            If IsNumeric(txtCodeName.Text.Trim) Then
                Call ScripNameLike("ScripCode")
            Else
                Call ScripNameLike("Name")
            End If

        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub

    Private Sub chkT2T_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkT2T.CheckedChanged
        Try
            FillGrid()
            txtCodeName.Focus()
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub

    Private Sub chkCall_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCall.CheckedChanged
        Try
            Enter_Strike_Rate()
            FillGrid()
            txtCodeName.Focus()

        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub

    Private Sub chkPut_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPut.CheckedChanged
        Try
            Enter_Strike_Rate()
            FillGrid()
            txtCodeName.Focus()
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub

    Private Sub txt_Series_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Series.LostFocus
        Try
            ' Rebuilds the filter when the user leaves the series box, then returns focus to the
            ' search box.
            FillGrid()
            txtCodeName.Focus()
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub

    Private Sub txt_Cat_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cat.LostFocus
        Try
            ' Rebuilds the filter when the user leaves the category box, then returns focus to the
            ' search box.
            FillGrid()
            txtCodeName.Focus()
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub

    Private Sub txt_Strike_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Strike.LostFocus
        Try
            ' Rebuilds the filter when the user leaves the strike box, then returns focus to the
            ' search box.
            FillGrid()
            txtCodeName.Focus()
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub

    Private Sub chkNear_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNear.CheckedChanged
        Try
            Enter_Strike_Rate()
            ' Rebuilds the filter when an expiry box changes, after updating whether the strike
            ' box is enabled.
            FillGrid()
            txtCodeName.Focus()
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub

    Private Sub chkNext_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNext.CheckedChanged
        Try
            Enter_Strike_Rate()
            FillGrid()
            txtCodeName.Focus()
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub

    Private Sub chkFar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFar.CheckedChanged
        Try
            Enter_Strike_Rate()
            FillGrid()
            txtCodeName.Focus()
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub

    Private Sub chkexp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkexp.CheckedChanged
        ' Unchecking chkexp clears the three expiry boxes. Each box that was checked fires its own
        ' handler and rebuilds the filter. Checking chkexp alone does not rebuild the filter; it
        ' only enables the boxes.
        If chkexp.Checked = False Then
            chkNear.Checked = False
            chkNext.Checked = False
            chkFar.Checked = False
        End If
        Enter_Strike_Rate()
        chkNear.Enabled = chkexp.Checked
        chkNext.Enabled = chkexp.Checked
        chkFar.Enabled = chkexp.Checked
    End Sub

    Private Sub txt_Strike_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Strike.TextChanged

    End Sub

    ''' <summary>
    ''' Disabling the form also disables every control on it. Calling with True restores them.
    ''' </summary>
    Private Sub EnableDisableControls(ByVal Status As Boolean)
        Try
            btnSave.Enabled = Status
            btnCancel.Enabled = Status

            Me.Enabled = Status
            GroupBox1.Enabled = Status
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Exports the grid to a CSV file chosen by the user. The form stays disabled while the file is
    ''' written.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim sFile As String
        Dim dsHistory As New DataSet
        Dim sData As String = ""
        Dim lCounter As Integer, lCount As Integer, lIndex As Integer
        Dim iCount As Integer
        Dim oFileDialog As New SaveFileDialog
        Dim sw As IO.StreamWriter = Nothing
        sFile = "ScripView"
        Try
            EnableDisableControls(False)

            oFileDialog.Filter = "CSV files (*.csv)|*.csv"
            oFileDialog.FileName = sFile
            ' Cancelling the dialog re-enables the form and writes nothing.
            If oFileDialog.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                EnableDisableControls(True)
                Exit Sub
            End If

            sFile = oFileDialog.FileName
            ' A StreamWriter opened on a path replaces any existing file there.
            sw = New IO.StreamWriter(sFile)

            ' With an empty grid, the file is created with no content and no message is shown.
            If Grid1 IsNot Nothing AndAlso Grid1.Rows.Count > 0 Then

                Application.DoEvents()

                lCount = Grid1.Rows.Count
                iCount = Grid1.ColumnCount

                ' The header covers every column, hidden ones included. Header text is written
                ' unquoted, and every line ends with a trailing comma.
                For lIndex = 0 To iCount - 1
                    sData = sData & Grid1.Columns(lIndex).HeaderText & ","
                Next
                sw.WriteLine(sData)
                For lCounter = 0 To lCount - 1
                    sData = ""
                    For lIndex = 0 To iCount - 1
                        ' Each cell goes through CsvField, so commas, quotes and line breaks
                        ' inside a value cannot split the row.
                        sData = sData & (CsvField(Grid1.Rows(lCounter).Cells(lIndex).Value) & ",")
                    Next
                    sw.WriteLine(sData)
                Next
                ' Closes the file before the success message. The Finally block then closes it
                ' again.
                sw.Close()
                EnableDisableControls(True)
                MsgBox("File saved Successfully!", MsgBoxStyle.Information, "Scrip Details")
            End If
        Catch Ex As Exception
            ' On failure, the form is re-enabled and Exit Sub runs; the Finally block still closes
            ' the writer.
            ErrorLog(Ex.StackTrace, Ex.ToString)
            EnableDisableControls(True)
            Exit Sub
        Finally
            If sw IsNot Nothing Then sw.Close()
        End Try
        EnableDisableControls(True)
    End Sub

    ''' <summary>
    ''' Quotes a value only when it contains a comma, a double quote, CR or LF, doubling any inner
    ''' quotes: A,"B" becomes "A,""B""". Nothing and DBNull convert to an empty string.
    ''' </summary>
    Private Function CsvField(ByVal oValue As Object) As String
        Dim sValue As String = Convert.ToString(oValue)
        If sValue.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
            Return """" & sValue.Replace("""", """""") & """"
        End If
        Return sValue
    End Function

End Class
