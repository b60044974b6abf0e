''' <summary>
''' Shows the shared scrip master table in a grid through a private DataView, and lets the user
''' narrow it with exchange, derivative, call/put, expiry, strike, series, category and
''' trade-for-trade controls. The checkbox handlers other than chkexp's, and the lost-focus handlers
''' of the series, category and strike boxes, all call FillGrid. FillGrid rebuilds the whole
''' RowFilter string from the current state of every control instead of adjusting the previous
''' filter. Typing in txtCodeName re-sorts the same view by scrip code or name and selects the first
''' row that starts with the typed text. The save button writes the grid rows, in display order, to
''' a CSV file.
''' </summary>
Public Class frmScripView


    ''' <summary>
    ''' Starts the three expiry boxes and the strike box disabled, and chkexp_CheckedChanged and
    ''' Enter_Strike_Rate enable them later. frmNewScrip_Load also handles the Load event, so both
    ''' handlers run when the form opens.
    ''' </summary>
    Private Sub frmScripView_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Try
            chkNear.Enabled = False
            chkNext.Enabled = False
            chkFar.Enabled = False
            txt_Strike.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub Grid1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellClick
    End Sub

    Private Sub Grid1_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellValueChanged

    End Sub

    ''' <summary>
    ''' Positions of columns in Grid1. The grid builds its columns from m_DV, so these indices hold
    ''' only while the first table of the scrip master keeps the same column order. cCheckBox (15)
    ''' falls in the range that frmNewScrip_Load hides.
    ''' </summary>
    Private Const cCheckBox As Integer = 15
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
    ''' Filtered and sortable view over the scrip master table. FillGrid sets its RowFilter,
    ''' ScripNameLike sets its Sort, and Grid1 is bound to it, so filtering and prefix search act on
    ''' the same rows.
    ''' </summary>
    Private m_DV As DataView

    Private Sub frmNewScrip_Load(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim iTempCnt As Short
        Dim g_DScripMaster As DataSet
        Dim iColCnt As Integer
        Try
            Me.Width = 739
            Me.Height = 436
            ' DataSet is a reference type, so this local points at the shared g_DSScripMaster. The
            ' ColumnMapping changes below are therefore made on the shared table itself.
            g_DScripMaster = g_DSScripMaster
            ' Marks every column Hidden for XML mapping, and the eleven columns listed below are
            ' then set back to Element.
            For iColCnt = 0 To g_DScripMaster.Tables(0).Columns.Count - 1
                g_DScripMaster.Tables(0).Columns(iColCnt).ColumnMapping = MappingType.Hidden
            Next

            g_DScripMaster.Tables(0).Columns("Exch").ColumnMapping = MappingType.Element
            g_DScripMaster.Tables(0).Columns("ScripCode").ColumnMapping = MappingType.Element
            g_DScripMaster.Tables(0).Columns("Series").ColumnMapping = MappingType.Element
            g_DScripMaster.Tables(0).Columns("StrikeRate").ColumnMapping = MappingType.Element
            g_DScripMaster.Tables(0).Columns("Name").ColumnMapping = MappingType.Element
            g_DScripMaster.Tables(0).Columns("ExchType").ColumnMapping = MappingType.Element
            g_DScripMaster.Tables(0).Columns("FullName").ColumnMapping = MappingType.Element
            g_DScripMaster.Tables(0).Columns("WireCat").ColumnMapping = MappingType.Element
            g_DScripMaster.Tables(0).Columns("CPType").ColumnMapping = MappingType.Element
            g_DScripMaster.Tables(0).Columns("mktLot").ColumnMapping = MappingType.Element
            g_DScripMaster.Tables(0).Columns("TickSize").ColumnMapping = MappingType.Element
            ' This view is separate from the table's DefaultView, so the filter and sort set by
            ' this form do not touch that default view.
            m_DV = g_DScripMaster.DefaultViewManager.CreateDataView(g_DScripMaster.Tables(0))
            ' This is only the starting filter. If no exchange box is checked, the test at the end
            ' of this method checks chkBSECash, and its handler runs FillGrid, which replaces this
            ' filter.
            m_DV.RowFilter = "Exch='M' AND ExchType='D'"

            With Grid1
                .DataSource = m_DV
                .RowTemplate.Resizable = DataGridViewTriState.[False]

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
            End With
            ' Setting chkBSECash from unchecked to checked raises its CheckedChanged event, so
            ' FillGrid runs before the form is shown. With the other boxes unchecked and the text
            ' boxes empty, this yields the BSE cash-only filter traced in FillGrid.
            If chkNSECash.Checked = False And chkNSCDeriv.Checked = False And chkBSECash.Checked = False Then
                chkBSECash.Checked = True
            End If
            With Grid1
                ' Hides every grid column from index 11 onward, cCheckBox included, and leaves the
                ' eleven columns sized above.
                For iTempCnt = 11 To .ColumnCount - 1
                    .Columns(iTempCnt).Visible = False
                Next
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' The close is logged before the form shuts.
            UserActionLog("frmScripView", "btnCancel_Click", g_OrderRequestCode)
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub chkCodeName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox6.CheckedChanged

    End Sub


    ''' <summary>
    ''' Keyboard helper for the search box. Enter toggles the current row's cCheckBox cell, and Up
    ''' and Down move the selected row by one. Ctrl+Enter does nothing.
    ''' </summary>
    Private Sub txtCodeName_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim index As Integer
        Try

            ' Returns before CurrentRow is read when the grid shows no rows.
            If Grid1.Rows.Count <= 0 Then Exit Sub
            index = Grid1.CurrentRow.Index

            If e.Control = True And e.KeyCode = Keys.Enter Then Exit Sub
            If e.KeyCode = Keys.Enter And Trim(txtCodeName.Text) <> "" Then
                ' A cell value of "1" becomes False and any other value becomes True. EndEdit
                ' commits the value, and the search text is then selected again so the next key
                ' press replaces it.
                Grid1.Rows.Item(Grid1.CurrentRow.Index).Cells(cCheckBox).Value = IIf(Grid1.Rows.Item(Grid1.CurrentRow.Index).Cells(cCheckBox).Value = "1", False, True)
                Grid1.EndEdit()
                txtCodeName.Focus()
                txtCodeName.SelectionStart = 0
                txtCodeName.SelectionLength = txtCodeName.Text.Length
            ElseIf e.KeyCode = Keys.Up And index > 0 Then
                With Grid1
                    ' Selects the first cell and the whole row of the target.
                    .Item(0, index - 1).Selected = True
                    .Rows(index - 1).Selected = True
                End With
            ElseIf e.KeyCode = Keys.Down And index < Grid1.RowCount - 1 Then
                With Grid1
                    .Item(0, index + 1).Selected = True
                    .Rows(index + 1).Selected = True
                End With
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs a prefix search. It sorts m_DV on the chosen column, then walks the grid rows from the
    ''' top and selects the first row whose value starts with the trimmed, upper-cased search text.
    ''' CntrlKeyCode is the grid column read for each column name, and it matches cSCRIPCODE,
    ''' cFULLNAME and cSYMBOL.
    ''' </summary>
    Private Sub ScripNameLike(ByVal sColumnName As String)

        Dim sScripName As String
        Dim iTxtLen As Short
        Dim CntrlKeyCode As Short
        Dim Cnt As Integer
        Dim KeyStr As String = ""
        '03/11/2006

        Try

            If sColumnName = "ScripCode" Then
                CntrlKeyCode = 2
                m_DV.Sort = "ScripCode"
                sScripName = Trim(txtCodeName.Text.ToUpper)
            ElseIf sColumnName = "FullName" Then
                CntrlKeyCode = 9
                m_DV.Sort = "FullName"
                sScripName = Trim(txtCodeName.Text).ToUpper
            ElseIf sColumnName = "Name" Then
                CntrlKeyCode = 3
                m_DV.Sort = "Name"
                sScripName = Trim(txtCodeName.Text.ToUpper)
            End If
            ' An empty search leaves the selection as it is, but the sort set above has already
            ' reordered the grid.
            If sScripName = "" Then Return
            iTxtLen = sScripName.Length
            ' The grid rows follow m_DV's new sort order. Once a row's prefix compares greater
            ' than the search text, no later row can match, so the loop stops. Searching "BR" over
            ' ALPHA, BETA, BRAVO: "AL" and "BE" are smaller, and BRAVO matches and is selected.
            ' Searching "BO": "BR" is greater than "BO", so the loop stops with nothing selected.
            For Cnt = 0 To Grid1.Rows.Count - 1
                With Grid1.Rows(Cnt)

                    KeyStr = Trim(CType(.Cells(CntrlKeyCode).Value, String)).ToUpper

                    ' Values shorter than the search text are skipped rather than compared, so
                    ' Substring never runs past their end.
                    If KeyStr.Length >= iTxtLen Then
                        If KeyStr.Substring(0, iTxtLen) = sScripName Then
                            Grid1.Item(0, Cnt).Selected = True
                            .Selected = True
                            Exit For
                        ElseIf KeyStr.Substring(0, iTxtLen) > sScripName Then
                            Exit For

                        End If
                    End If
                End With
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' chkBSCCash_CheckedChanged also handles chkNSECash.CheckedChanged, so a change on this box
    ''' runs FillGrid twice with the same control state.
    ''' </summary>
    Private Sub chkNSECash_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNSECash.CheckedChanged
        Try
            FillGrid()
            txtCodeName.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Enables the strike box when any option, derivative or expiry box is checked. FillGrid reads
    ''' txt_Strike.Text whether or not the box is enabled, so a strike typed earlier still filters
    ''' after the box is disabled.
    ''' </summary>
    Public Sub Enter_Strike_Rate()
        Try
            If chkexp.Checked = True Or chkPut.Checked = True Or chkCall.Checked = True Or chkNSCDeriv.Checked = True Or chkNear.Checked = True Or chkNext.Checked = True Or chkFar.Checked = True Then
                txt_Strike.Enabled = True
            Else
                txt_Strike.Enabled = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the RowFilter as a chain of clauses, each starting with "AND " or "OR  " (both four
    ''' characters long). The order is: exchange, series, category, trade-for-trade, options under a
    ''' cash exchange, cash or non-option rows, the 'XX' derivative clause, options with no cash
    ''' exchange, then trailing expiry and strike terms. The first four characters are cut off at
    ''' the end. In a DataView expression AND binds tighter than OR, so each "OR  " clause opens a
    ''' new alternative.
    ''' </summary>
    Private Sub FillGrid()
        Dim strExp As String = ""


        ' The cursor is reset in Finally, whether the filter succeeds or fails.
        Me.Cursor = Cursors.WaitCursor
        Try
            ' Exchange letters come from the boxes: BSE Cash gives 'B', and NSE Cash or NSE
            ' Derivatives gives 'N'. A mix of BSE with either NSE box accepts both letters.
            If (chkBSECash.Checked = True And (chkNSECash.Checked = True Or chkNSCDeriv.Checked = True)) Then
                strExp += "AND (Exch='B' OR  Exch='N') "
            ElseIf chkBSECash.Checked = True Then
                strExp += "AND Exch='B' "
            ElseIf chkNSECash.Checked = True Or chkNSCDeriv.Checked = True Then
                strExp += "AND Exch='N' "
            End If


            If txt_Series.Text.Length > 0 Then
                ' Single quotes are doubled so the text stays one string literal in the
                ' expression. For example, EQ gives AND Series='EQ', and O'X gives 'O''X'.
                strExp += "AND Series='" & txt_Series.Text.Replace("'", "''") & "' "
                Me.Cursor = Cursors.WaitCursor
            End If

            If txt_Cat.Text.Length > 0 Then

                ' Category Z also matches rows whose Wirecat is empty.
                If txt_Cat.Text.Trim.ToUpper = "Z" Then
                    strExp += "AND Wirecat in ('Z','') "
                Else
                    strExp += "AND Wirecat='" & txt_Cat.Text.Trim.Replace("'", "''") & "' "


                End If
            End If

            ' Both branches add the same clause, so the result depends on chkT2T alone.
            If (chkT2T.Checked = True And (chkNSECash.Checked = True Or chkBSECash.Checked = True) And (chkPut.Checked = True Or chkCall.Checked = True)) Then
                strExp += "AND  TradeforTrade='Y' "
            ElseIf chkT2T.Checked = True Then
                strExp += "AND  TradeforTrade='Y' "
            End If
            ' Copies the exchange, series, category and trade-for-trade clauses before any type or
            ' option clause is added. The 'XX' derivative clause below reuses this copy.
            Dim strFilter As String = strExp

            ' Options combined with a cash exchange. Each case keeps every ExchType 'C' row and
            ' adds ExchType 'D' rows with the chosen CPType codes. If both cash boxes are checked,
            ' only the NSE branch runs. The two branches build the same text apart from spacing,
            ' and the exchange limit comes from the clause added earlier.
            If (chkBSECash.Checked = True Or chkNSECash.Checked = True) And (chkCall.Checked = True Or chkPut.Checked = True) Then
                If chkCall.Checked = True And chkPut.Checked = True Then

                    If chkNSECash.Checked = True Then

                        ' A strike plus at least one expiry box means options must match the
                        ' strike, and the expiry list too when chkexp is checked. For example,
                        ' strike 100 with only Near checked gives ...CPType
                        ' IN('CE','CA','PE','PA') AND Strikerate ='100' AND  expiry in (1,<near
                        ' value> ) )).
                        If txt_Strike.Text.Length > 0 And (chkNear.Checked = True Or chkNext.Checked = True Or chkFar.Checked = True) Then
                            strExp += "AND (ExchType='C' OR (ExchType='D' AND CPType IN('CE','CA','PE','PA') AND Strikerate ='" & txt_Strike.Text.Replace("'", "''") & "' "
                            If chkexp.Checked = True Then
                                ' The list starts with 1, so it is well-formed before any expiry
                                ' value is added, even when none of the three boxes is checked.
                                strExp += "AND  expiry in (1"
                                If chkNear.Checked = True Then
                                    strExp += "," & g_lNearExpiry & " "
                                End If
                                If chkNext.Checked = True Then
                                    strExp += "," & g_lNextExpiry & " "
                                End If
                                If chkFar.Checked = True Then
                                    strExp += "," & g_lFarExpiry & " "
                                End If
                                strExp += ")"
                            End If
                            ' Closes the inner derivative group and the outer group that the
                            ' clause opened.
                            strExp += " )) "
                        ElseIf txt_Strike.Text.Length > 0 And (chkNear.Checked = False Or chkNext.Checked = False Or chkFar.Checked = False) Then
                            strExp += "AND (ExchType='C' OR (ExchType='D' AND CPType IN('CE','CA','PE','PA') AND Strikerate ='" & txt_Strike.Text.Replace("'", "''") & "' )) "
                        ElseIf txt_Strike.Text.Length = 0 And (chkNear.Checked = True Or chkNext.Checked = True Or chkFar.Checked = True) Then
                            strExp += "AND (ExchType='C' OR (ExchType='D' AND CPType IN('CE','CA','PE','PA') "
                            If chkexp.Checked = True Then
                                strExp += "AND  expiry in (1"
                                If chkNear.Checked = True Then
                                    strExp += "," & g_lNearExpiry & " "
                                End If
                                If chkNext.Checked = True Then
                                    strExp += "," & g_lNextExpiry & " "
                                End If
                                If chkFar.Checked = True Then
                                    strExp += "," & g_lFarExpiry & " "
                                End If
                                strExp += ")"
                            End If
                            strExp += " )) "
                        Else
                            ' No strike and no expiry box: all call and put options plus every
                            ' cash row.
                            strExp += "AND (ExchType='C' OR (ExchType='D' AND CPType IN('CE','CA','PA','PE'))) "
                        End If
                    ElseIf chkBSECash.Checked = True Then
                        If txt_Strike.Text.Length > 0 And (chkNear.Checked = True Or chkNext.Checked = True Or chkFar.Checked = True) Then
                            ' With BSE Cash only, the option clause is nested the same way, so
                            ' cash rows of that exchange stay and option rows stay limited to
                            ' that exchange and must match the strike and expiry terms.
                            strExp += "AND (ExchType='C' OR (ExchType='D' AND CPType IN('CE','CA','PE','PA') AND Strikerate ='" & txt_Strike.Text.Replace("'", "''") & "' "
                            If chkexp.Checked = True Then
                                strExp += "AND  expiry in (1"
                                If chkNear.Checked = True Then
                                    strExp += "," & g_lNearExpiry & " "
                                End If
                                If chkNext.Checked = True Then
                                    strExp += "," & g_lNextExpiry & " "
                                End If
                                If chkFar.Checked = True Then
                                    strExp += "," & g_lFarExpiry & " "
                                End If
                                strExp += ")"
                            End If
                            strExp += " )) "
                        ElseIf txt_Strike.Text.Length > 0 And (chkNear.Checked = False Or chkNext.Checked = False Or chkFar.Checked = False) Then
                            strExp += "AND (ExchType='C' OR (ExchType='D' AND CPType IN ('CE','CA','PE','PA') AND Strikerate ='" & txt_Strike.Text.Replace("'", "''") & "'))"
                        ElseIf txt_Strike.Text.Length = 0 And (chkNear.Checked = True Or chkNext.Checked = True Or chkFar.Checked = True) Then
                            strExp += "AND (ExchType='C' OR (ExchType='D' AND CPType IN('CE','CA','PE','PA') "
                            If chkexp.Checked = True Then
                                strExp += "AND  expiry in (1"
                                If chkNear.Checked = True Then
                                    strExp += "," & g_lNearExpiry & " "
                                End If
                                If chkNext.Checked = True Then
                                    strExp += "," & g_lNextExpiry & " "
                                End If
                                If chkFar.Checked = True Then
                                    strExp += "," & g_lFarExpiry & " "
                                End If
                                strExp += ")"
                            End If
                            strExp += " )) "
                        Else
                            strExp += "AND (ExchType='C' OR (ExchType='D' AND CPType IN('CE','CA','PA','PE'))) "
                        End If
                    End If
                ElseIf chkCall.Checked = True And chkPut.Checked = False Then
                    ' Calls only: the same four cases as above, with CPType codes CE and CA.
                    If chkNSECash.Checked = True Then
                        If txt_Strike.Text.Length > 0 And (chkNear.Checked = True Or chkNext.Checked = True Or chkFar.Checked = True) Then
                            strExp += "AND (ExchType='C' OR (ExchType='D' AND CPType IN('CE','CA') AND Strikerate ='" & txt_Strike.Text.Replace("'", "''") & "' "
                            If chkexp.Checked = True Then
                                strExp += "AND  expiry in (1"
                                If chkNear.Checked = True Then
                                    strExp += "," & g_lNearExpiry & " "
                                End If
                                If chkNext.Checked = True Then
                                    strExp += "," & g_lNextExpiry & " "
                                End If
                                If chkFar.Checked = True Then
                                    strExp += "," & g_lFarExpiry & " "
                                End If
                                strExp += ")"
                            End If
                            strExp += " )) "
                        ElseIf txt_Strike.Text.Length > 0 And (chkNear.Checked = False Or chkNext.Checked = False Or chkFar.Checked = False) Then
                            strExp += "AND (ExchType='C' OR (ExchType='D' AND CPType IN('CE','CA') AND Strikerate ='" & txt_Strike.Text.Replace("'", "''") & "' )) "
                        ElseIf txt_Strike.Text.Length = 0 And (chkNear.Checked = True Or chkNext.Checked = True Or chkFar.Checked = True) Then
                            strExp += "AND (ExchType='C' OR (ExchType='D' AND CPType IN('CE','CA') "
                            If chkexp.Checked = True Then
                                strExp += "AND  expiry in (1"
                                If chkNear.Checked = True Then
                                    strExp += "," & g_lNearExpiry & " "
                                End If
                                If chkNext.Checked = True Then
                                    strExp += "," & g_lNextExpiry & " "
                                End If
                                If chkFar.Checked = True Then
                                    strExp += "," & g_lFarExpiry & " "
                                End If
                                strExp += ")"
                            End If
                            strExp += " )) "
                        Else
                            strExp += "AND (ExchType='C' OR (ExchType='D' AND CPType IN('CE','CA'))) "
                        End If
                    ElseIf chkBSECash.Checked = True Then
                        If txt_Strike.Text.Length > 0 And (chkNear.Checked = True Or chkNext.Checked = True Or chkFar.Checked = True) Then
                            strExp += "AND (ExchType='C' OR (ExchType='D' AND CPType IN('CE','CA') AND Strikerate ='" & txt_Strike.Text.Replace("'", "''") & "'"
                            If chkexp.Checked = True Then
                                strExp += "AND  expiry in (1"
                                If chkNear.Checked = True Then
                                    strExp += "," & g_lNearExpiry & " "
                                End If
                                If chkNext.Checked = True Then
                                    strExp += "," & g_lNextExpiry & " "
                                End If
                                If chkFar.Checked = True Then
                                    strExp += "," & g_lFarExpiry & " "
                                End If
                                strExp += ")"
                            End If
                            strExp += " )) "
                        ElseIf txt_Strike.Text.Length > 0 And (chkNear.Checked = False Or chkNext.Checked = False Or chkFar.Checked = False) Then
                            strExp += "AND (ExchType='C' OR (ExchType='D' AND CPType IN('CE','CA') AND Strikerate ='" & txt_Strike.Text.Replace("'", "''") & "'))"
                        ElseIf txt_Strike.Text.Length = 0 And (chkNear.Checked = True Or chkNext.Checked = True Or chkFar.Checked = True) Then
                            strExp += "AND (ExchType='C' OR (ExchType='D' AND CPType IN('CE','CA') "
                            If chkexp.Checked = True Then
                                strExp += "AND  expiry in (1"
                                If chkNear.Checked = True Then
                                    strExp += "," & g_lNearExpiry & " "
                                End If
                                If chkNext.Checked = True Then
                                    strExp += "," & g_lNextExpiry & " "
                                End If
                                If chkFar.Checked = True Then
                                    strExp += "," & g_lFarExpiry & " "
                                End If
                                strExp += ")"
                            End If
                            strExp += " )) "
                        Else
                            strExp += "AND (ExchType='C' OR (ExchType='D' AND CPType IN('CE','CA'))) "
                        End If
                    End If
                ElseIf chkPut.Checked = True And chkCall.Checked = False Then
                    ' Puts only: the same four cases, with CPType codes PE and PA.
                    If chkNSECash.Checked = True Then
                        If txt_Strike.Text.Length > 0 And (chkNear.Checked = True Or chkNext.Checked = True Or chkFar.Checked = True) Then
                            strExp += "AND (ExchType='C' OR (ExchType='D' AND CPType IN('PE','PA') AND Strikerate ='" & txt_Strike.Text.Replace("'", "''") & "'"
                            If chkexp.Checked = True Then
                                strExp += "AND  expiry in (1"
                                If chkNear.Checked = True Then
                                    strExp += "," & g_lNearExpiry & " "
                                End If
                                If chkNext.Checked = True Then
                                    strExp += "," & g_lNextExpiry & " "
                                End If
                                If chkFar.Checked = True Then
                                    strExp += "," & g_lFarExpiry & " "
                                End If
                                strExp += ")"
                            End If
                            strExp += " )) "
                        ElseIf txt_Strike.Text.Length > 0 And (chkNear.Checked = False Or chkNext.Checked = False Or chkFar.Checked = False) Then
                            strExp += "AND (ExchType='C' OR (ExchType='D' AND CPType IN('PE','PA') AND Strikerate ='" & txt_Strike.Text.Replace("'", "''") & "')) "
                        ElseIf txt_Strike.Text.Length = 0 And (chkNear.Checked = True Or chkNext.Checked = True Or chkFar.Checked = True) Then
                            strExp += "AND (ExchType='C' OR (ExchType='D' AND CPType IN('PE','PA') "
                            If chkexp.Checked = True Then
                                strExp += "AND  expiry in (1"
                                If chkNear.Checked = True Then
                                    strExp += "," & g_lNearExpiry & " "
                                End If
                                If chkNext.Checked = True Then
                                    strExp += "," & g_lNextExpiry & " "
                                End If
                                If chkFar.Checked = True Then
                                    strExp += "," & g_lFarExpiry & " "
                                End If
                                strExp += ")"
                            End If
                            strExp += " )) "
                        Else
                            strExp += "AND (ExchType='C' OR (ExchType='D' AND CPType IN('PE','PA'))) "
                        End If

                    ElseIf chkBSECash.Checked = True Then
                        If txt_Strike.Text.Length > 0 And (chkNear.Checked = True Or chkNext.Checked = True Or chkFar.Checked = True) Then
                            strExp += "AND (ExchType='C' OR (ExchType='D' AND CPType IN('PE','PA') AND Strikerate ='" & txt_Strike.Text.Replace("'", "''") & "'"
                            If chkexp.Checked = True Then
                                strExp += "AND  expiry in (1"
                                If chkNear.Checked = True Then
                                    strExp += "," & g_lNearExpiry & " "
                                End If
                                If chkNext.Checked = True Then
                                    strExp += "," & g_lNextExpiry & " "
                                End If
                                If chkFar.Checked = True Then
                                    strExp += "," & g_lFarExpiry & " "
                                End If
                                strExp += ")"
                            End If
                            strExp += " )) "
                        ElseIf txt_Strike.Text.Length > 0 And (chkNear.Checked = False Or chkNext.Checked = False Or chkFar.Checked = False) Then
                            strExp += "AND (ExchType='C' OR (ExchType='D' AND CPType IN('PE','PA') AND Strikerate ='" & txt_Strike.Text.Replace("'", "''") & "')) "
                        ElseIf txt_Strike.Text.Length = 0 And (chkNear.Checked = True Or chkNext.Checked = True Or chkFar.Checked = True) Then
                            strExp += "AND (ExchType='C' OR (ExchType='D' AND CPType IN('PE','PA') "
                            If chkexp.Checked = True Then
                                strExp += "AND  expiry in (1"
                                If chkNear.Checked = True Then
                                    strExp += "," & g_lNearExpiry & " "
                                End If
                                If chkNext.Checked = True Then
                                    strExp += "," & g_lNextExpiry & " "
                                End If
                                If chkFar.Checked = True Then
                                    strExp += "," & g_lFarExpiry & " "
                                End If
                                strExp += ")"
                            End If
                            strExp += " )) "

                        Else
                            strExp += "AND (ExchType='C' OR (ExchType='D' AND CPType IN('PE','PA'))) "
                        End If
                    End If
                End If
            End If
            ' A cash exchange without call or put gives cash rows, plus non-option derivatives
            ' when NSE Derivatives is also checked. For example, NSE Cash with NSE Derivatives
            ' adds (ExchType='C' OR (ExchType='D' AND CPType NOT IN('CE','CA','PE','PA'))) after
            ' Exch='N'.
            If chkCall.Checked = False And chkPut.Checked = False And (chkBSECash.Checked = True Or chkNSECash.Checked = True) And chkNSCDeriv.Checked = True Then
                strExp += "AND (ExchType='C' OR (ExchType='D' AND CPType NOT IN('CE','CA','PE','PA'))) "
            ElseIf ((chkBSECash.Checked = True Or chkNSECash.Checked = True) And (chkCall.Checked = False And chkPut.Checked = False)) Then
                strExp += "AND ExchType='C' "
            End If

            If chkNSCDeriv.Checked = True And (chkBSECash.Checked = True Or chkNSECash.Checked = True) Then
                ' In a DataView expression AND binds tighter than OR. So this clause becomes a
                ' separate alternative to everything built so far, and it repeats the exchange,
                ' series, category and trade-for-trade clauses so that they restrict these rows.
                strExp += "OR  (ExchType='D' AND CPType = 'XX' " & strFilter & ") "
                ' Because AND binds tighter than OR, this expiry term attaches only to the 'XX'
                ' group just added, not to the cash alternative before it.
                If chkexp.Checked = True Then
                    strExp += "AND  expiry in (1"
                    If chkNear.Checked = True Then
                        strExp += "," & g_lNearExpiry & " "
                    End If
                    If chkNext.Checked = True Then
                        strExp += "," & g_lNextExpiry & " "
                    End If
                    If chkFar.Checked = True Then
                        strExp += "," & g_lFarExpiry & " "
                    End If
                    strExp += ") "
                End If
            ElseIf chkNSCDeriv.Checked = True Then
                ' Derivatives without a cash exchange add to the same AND chain, so every row must
                ' be ExchType 'D' with CPType 'XX', within the exchange, series and category
                ' limits.
                strExp += "AND ExchType='D' AND CPType = 'XX' "
                If chkexp.Checked = True Then
                    strExp += "AND  expiry in (1"
                    If chkNear.Checked = True Then
                        strExp += "," & g_lNearExpiry & " "
                    End If
                    If chkNext.Checked = True Then
                        strExp += "," & g_lNextExpiry & " "
                    End If
                    If chkFar.Checked = True Then
                        strExp += "," & g_lFarExpiry & " "
                    End If
                    strExp += ") "
                End If
            End If
            ' With no cash exchange, call and put options enter as an OR alternative. For example,
            ' with only chkCall checked, strExp is "OR  (CPType IN('CE','CA')) ", and Substring(4)
            ' at the end removes its "OR  ".
            If chkBSECash.Checked = False And chkNSECash.Checked = False Then
                If chkCall.Checked = True And chkPut.Checked = True Then
                    strExp += "OR  (CPType IN('CE','CA','PA','PE')) "

                ElseIf chkCall.Checked = True Then
                    strExp += "OR  (CPType IN('CE','CA')) "
                ElseIf chkPut.Checked = True Then
                    strExp += "OR  (CPType IN('PE','PA')) "
                End If
            End If
            ' Without a cash exchange, the expiry and strike terms go at the very end. By
            ' AND-over-OR precedence they bind to the last alternative, such as the call/put
            ' clause above when one was added. Here the expiry list does not depend on chkexp.
            If chkNSECash.Checked = False And chkBSECash.Checked = False Then
                If chkNear.Checked = True Or chkNext.Checked = True Or chkFar.Checked = True Then
                    strExp += "AND  expiry in (1"
                    If chkNear.Checked = True Then
                        strExp += "," & g_lNearExpiry & " "
                    End If
                    If chkNext.Checked = True Then
                        strExp += "," & g_lNextExpiry & " "
                    End If
                    If chkFar.Checked = True Then
                        strExp += "," & g_lFarExpiry & " "
                    End If
                    strExp += ")"
                    If txt_Strike.Text.Length > 0 Then
                        strExp += "AND StrikeRate ='" & txt_Strike.Text.Replace("'", "''") & "' "
                    End If
                ElseIf chkPut.Checked = True Or chkCall.Checked = True Then
                    If txt_Strike.Text.Length > 0 Then
                        strExp += "AND StrikeRate ='" & txt_Strike.Text.Replace("'", "''") & "' "
                    End If
                End If
            End If
            ' With no box checked and no text entered, strExp stays empty. Exch='X' is used
            ' instead, because an empty RowFilter would show every row.
            If strExp = "" Then
                m_DV.RowFilter = "Exch='X'"
            Else
                ' Drops the leading "AND " or "OR  " of the first clause. For example, BSE Cash
                ' alone gives "AND Exch='B' AND ExchType='C' ", which becomes "Exch='B' AND
                ' ExchType='C' ".
                strExp = strExp.Substring(4, strExp.Length - 4)
                m_DV.RowFilter = strExp
            End If
            Grid1.DataSource = m_DV
            Grid1.Refresh()
            ' The count is taken from the grid after the new filter is applied.
            lblcount.Text = "Count :" & Grid1.Rows.Count

        Catch ex As Exception
            ' An expression the DataView cannot parse throws when RowFilter is set and is logged
            ' here.
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Handles both cash boxes, and each change refills the grid from the full control state.
    ''' </summary>
    Private Sub chkBSCCash_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBSECash.CheckedChanged, chkNSECash.CheckedChanged
        Try
            FillGrid()
            txtCodeName.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub chkNSCDeriv_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNSCDeriv.CheckedChanged
        Try
            ' The strike box's enabled state is updated before the refill, in each handler that
            ' calls Enter_Strike_Rate.
            Enter_Strike_Rate()
            FillGrid()
            txtCodeName.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub txtCodeName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCodeName.TextChanged
        Try
            ' Numeric text searches the ScripCode column and other text searches Name. For
            ' example, "500" searches codes and "AB" searches names. Every keystroke re-sorts
            ' m_DV.
            If IsNumeric(txtCodeName.Text.Trim()) Then
                ScripNameLike("ScripCode")
            Else
                ScripNameLike("Name")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub chkT2T_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkT2T.CheckedChanged
        Try
            FillGrid()
            txtCodeName.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub chkCall_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCall.CheckedChanged
        Try
            Enter_Strike_Rate()
            FillGrid()
            txtCodeName.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub chkPut_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPut.CheckedChanged
        Try
            Enter_Strike_Rate()
            FillGrid()
            txtCodeName.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub txt_Series_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Series.LostFocus
        Try
            ' Series text filters only when its box loses focus, not on each keystroke. Focus then
            ' goes back to the search box.
            FillGrid()
            txtCodeName.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub txt_Cat_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cat.LostFocus
        Try
            ' The category box also refills only on losing focus.
            FillGrid()
            txtCodeName.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub txt_Strike_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Strike.LostFocus
        Try
            ' The strike box also refills only on losing focus.
            FillGrid()
            txtCodeName.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub chkNear_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNear.CheckedChanged
        Try

            ' Each expiry box refreshes the strike box state and then refills.
            Enter_Strike_Rate()
            FillGrid()
            txtCodeName.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub chkNext_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNext.CheckedChanged
        Try
            Enter_Strike_Rate()
            FillGrid()
            txtCodeName.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub chkFar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFar.CheckedChanged
        Try
            Enter_Strike_Rate()
            FillGrid()
            txtCodeName.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub chkexp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkexp.CheckedChanged
        Try

            ' Turning chkexp off clears the three expiry boxes, and each one that was checked
            ' raises its own CheckedChanged and refills the grid. Turning chkexp on only enables
            ' the boxes and does not call FillGrid, so the grid keeps its filter until another
            ' control changes.
            If chkexp.Checked = False Then
                chkNear.Checked = False
                chkNext.Checked = False
                chkFar.Checked = False
            End If
            Enter_Strike_Rate()
            ' The boxes are enabled or disabled after they are cleared, so clearing them still
            ' raises their handlers.
            chkNear.Enabled = CType(chkexp.Checked, Boolean)
            chkNext.Enabled = CType(chkexp.Checked, Boolean)
            chkFar.Enabled = CType(chkexp.Checked, Boolean)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub txt_Strike_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Strike.TextChanged

    End Sub

    ''' <summary>
    ''' Disables or re-enables the buttons, the group box and the form itself, so no input reaches
    ''' the form while saving is in progress.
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
    ''' Writes Grid1 as CSV: a line of column header texts, then one line per grid row in display
    ''' order. Every grid column is written, the hidden ones included.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim sfdSaveFileDialog As New SaveFileDialog()
        Dim dsRecords As New DataSet
        Dim sText As String = ""
        Dim iCnt As Integer
        Dim iTotCol As Integer ' Total count of columns
        Dim iTotRow As Integer
        Dim jCnt As Integer
        Dim DefaultFileName As String = "ScripView"

        Try
            EnableDisableControls(False)
            sfdSaveFileDialog.Filter = "CSV files (*.csv)|*.csv"
            sfdSaveFileDialog.FileName = DefaultFileName
            ' Cancelling re-enables the controls and returns without creating a file.
            If sfdSaveFileDialog.ShowDialog() = DialogResult.Cancel Then
                EnableDisableControls(True)
                Exit Sub
            Else
                DefaultFileName = sfdSaveFileDialog.FileName
            End If

            ' The file is created or overwritten before the row check, so an empty grid leaves an
            ' empty file and shows no message.
            Dim tw As New IO.StreamWriter(DefaultFileName)
            If Not Grid1 Is Nothing AndAlso Grid1.Rows.Count > 0 Then
                ' Lets the window process pending messages, such as repainting after the dialog
                ' closes, while input stays blocked.
                Application.DoEvents()
                iTotRow = Grid1.Rows.Count
                iTotCol = Grid1.ColumnCount
                For iCnt = 0 To iTotCol - 1
                    ' Header texts are written as they are, each followed by a comma.
                    sText += Grid1.Columns(iCnt).HeaderText & ","
                Next
                tw.WriteLine(sText)
                For iCnt = 0 To iTotRow - 1
                    sText = ""
                    For jCnt = 0 To iTotCol - 1
                        ' Each line ends with a comma. A value holding a comma, a double quote or a
                        ' line break is written in double quotes, with any double quote doubled.
                        sText += CsvField(Grid1.Rows(iCnt).Cells(jCnt).Value) & ","
                    Next
                    tw.WriteLine(sText)
                Next
                tw.Close()
                EnableDisableControls(True)
                MsgBox("File saved Successfully!", MsgBoxStyle.Information, "Scrip Details")
            Else
                tw.Close()
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            EnableDisableControls(True)
            Exit Sub

        End Try
        ' Re-enables the controls on the empty-grid path as well.
        EnableDisableControls(True)
    End Sub

    ''' <summary>
    ''' Turns a cell value into a CSV field, and Nothing gives an empty field. For example, 1,250
    ''' becomes "1,250" and 5"x becomes "5""x", while ABC stays ABC.
    ''' </summary>
    Private Function CsvField(ByVal oValue As Object) As String
        Dim sValue As String = CStr(oValue & "")
        If sValue.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
            Return """" & sValue.Replace("""", """""") & """"
        End If
        Return sValue
    End Function
End Class
