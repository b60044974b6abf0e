' Event handlers and helpers for a market watch form built on a C1 FlexGrid, where each data row
' is one scrip. Loading or switching a group runs the same sequence: fetch a CMWGridSetting for
' the group, or build a default one, then CheckNewColumns, InitGrid, LoadSetting and PopulateGrid
' in that order. m_ScripCodes1 holds the scrip codes as strings, addressed as grid row minus one
' because row 0 is the header, so removals and reorders must keep both in step. Layout changes
' from dragging, the hide/show window or the settings dialog are read back by GetMyGridSetting and
' stored through GroupHandler under the current group. The hide/show and grid-setting windows are
' kept in fields, created only while the field is Nothing and cleared again in their Disposed
' handlers.
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports System.Data
Imports Functions ' MyFileIO
Imports System.Windows.Forms

Partial Public Class MarketWatch
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The named styles are added before any setting is applied, so LoadSetting and the fill code
    ''' can refer to them. The group setting is looked up only when mGrpNmDataBeingAdded is
    ''' non-empty; a missing or Nothing result falls back to a default built from
    ''' getDefaultColumns().
    ''' </summary>
    Private Sub MarketWatch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objSetting As CMWGridSetting = Nothing
        Try
            Grid.AllowDrop = True
            pctExpend.Image = ImageList1.Images(3)

            MyCellStyle = Grid.Styles("Normal")
            MyHeaderStyle = Grid.Styles("Fixed")
            MyGreenStyle = Grid.Styles.Add("MyGreen")
            MyBlackStyle = Grid.Styles.Add("MyBlack")
            MyBlackStyle1 = Grid.Styles.Add("MyBlack1")
            MyRedStyle = Grid.Styles.Add("MyRed")
            Grid.Styles("Focus").Border.Color = Color.Yellow
            Grid.Styles("Focus").Border.Style = BorderStyleEnum.Double
            Grid.Styles("Focus").Border.Direction = BorderDirEnum.Both

            MyGreenStyle.BackColor = GeneralSetting.UpPriceColor
            MyGreenStyle.ForeColor = Color.FromArgb(255, 3, 171, 14)
            MyRedStyle.BackColor = GeneralSetting.DownPriceColor
            MyRedStyle.ForeColor = Color.FromArgb(255, 255, 223, 205)
            MyBlackStyle.BackColor = Grid.BackColor
            MyBlackStyle1.BackColor = Grid.Styles.Alternate.BackColor
            MyCellStyle.Border.Color = Color.White

            If mGrpNmDataBeingAdded <> "" Then objSetting = GroupHandler.GetMWGridSetting(mGrpNmDataBeingAdded)

            If objSetting Is Nothing Then objSetting = GroupHandler.getMWDefaultGridSetting(getDefaultColumns())

            CheckNewColumns(objSetting)

            InitGrid(objSetting)

            LoadSetting(objSetting)
            PopulateGrid(False, "")
            ' Rnd returns a Single in [0, 1), so hWnd receives a value below 100000000.
            hWnd = Rnd() * 100000000
            System.Windows.Forms.Application.DoEvents()
            objSetting = Nothing

            ' Guest logins lose the option chain and remove menu items; the grid itself stays
            ' visible.
            If (g_OrderRequestCode.ToUpper = "GUEST") Then
                CMS1.Items("mnuOptionChain").Enabled = False
                CMS1.Items("mnuRemoveScrip").Enabled = False
                CMS1.Items("mnuRemoveAll").Enabled = False
                Grid.AllowDelete = False
            End If
            ' Row deletion from the grid is turned off for every login, so rows are removed only
            ' by the menu handlers that also update m_ScripCodes1.
            Grid.AllowDelete = False
            ' Places GroupBox19 directly below Panel1, spanning the full form width.
            GroupBox19.Left = 0
            GroupBox19.Width = Me.Width
            GroupBox19.Top = Panel1.Top + Panel1.Height
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub Grid_AfterDragColumn(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.DragRowColEventArgs) Handles Grid.AfterDragColumn
        Try
            ' Or evaluates both sides and VB compares a Nothing string as equal to "", so the
            ' layout is saved whenever mGroupName is not Nothing, even when it is empty.
            If Not mGroupName Is Nothing Or mGroupName <> "" Then GroupHandler.SetMWGridSetting(GetMyGridSetting(mGroupName))
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A dragged row changes row positions, and other handlers read m_ScripCodes1 by grid row minus
    ''' one, so the order-dependent data is rebuilt through ReBindArray.
    ''' </summary>
    Private Sub Grid_AfterDragRow(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.DragRowColEventArgs) Handles Grid.AfterDragRow

        Try
            ReBindArray()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub Grid_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles Grid.AfterRowColChange
        Try
            If Grid.Rows.Count >= 1 Then
                ' Row 0 is the fixed header, so the check on r1 ensures the token is read from a
                ' data row before it is stored globally.
                If Grid.Selection.r1 >= 1 Then g_LastSelectScripCode = Grid.Rows(Grid.Selection.r1).Item(cTOKEN)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sorting reorders rows just as a row drag does, so the same rebuild is needed.
    ''' </summary>
    Private Sub Grid_AfterSort(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.SortColEventArgs) Handles Grid.AfterSort
        Try
            ReBindArray()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Shared by the load and append menu items. m_GroupSelect is reset before the modal explorer
    ''' opens; when loading and it is still False afterwards, the grid is left untouched. Loading
    ''' clears the grid and reruns the full setup sequence, while appending only repopulates with
    ''' True and keeps the existing rows.
    ''' </summary>
    Private Sub mnuLoadNewGroup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuLoadNewGroup.Click, mnuAppendGroup.Click
        Dim objSetting As CMWGridSetting = Nothing
        g_LastKPressTime = GetDate()
        Try
            ' When an explorer instance already exists, no dialog is shown, but the load or append
            ' below still runs.
            If objGroupExplore Is Nothing Then
                objGroupExplore = New GroupExplore
                objGroupExplore.pHeight() = g_GroupExplorWin.Height
                objGroupExplore.pWidth() = g_GroupExplorWin.Width
                objGroupExplore.pLeft() = g_GroupExplorWin.Left
                objGroupExplore.pTop() = g_GroupExplorWin.Top
                m_GroupSelect = False
                objGroupExplore.MWhWnd = mhWnd
                objGroupExplore.ShowDialog()
                objGroupExplore = Nothing
            End If
            If sender.Equals(mnuLoadNewGroup) Then
                If m_GroupSelect = False Then Exit Sub
                ClearGrid()
                If GrpNmDataBeingAdded <> "" Then objSetting = GroupHandler.GetMWGridSetting(mGrpNmDataBeingAdded)
                If objSetting Is Nothing Then objSetting = GroupHandler.getMWDefaultGridSetting(getDefaultColumns())
                CheckNewColumns(objSetting)
                InitGrid(objSetting)
                LoadSetting(objSetting)
                PopulateGrid(False, "")
            Else
                PopulateGrid(True, "")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        sender = Nothing
    End Sub

    ''' <summary>
    ''' The entered name is upper-cased before use. GroupExists returning 0 creates a new group of
    ''' type "V"; 1 asks before overwriting; 2 abandons the save; any other value goes straight to
    ''' saving. The title count excludes the header row, so a grid of 11 rows shows "[10 Scrips]".
    ''' </summary>
    Private Sub mnuSaveToGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveToGroup.Click
        Dim objGroup As frmNewGroup = New frmNewGroup
        Dim Retval As Short
        Dim Expressn As Object

        Try
            g_LastKPressTime = GetDate()

            objGroup.quavotraGroupName.Text = mGroupName
            If objGroup.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Expressn = objGroup.quavotraGroupName.Text.ToUpper
                If Expressn <> "" Then
                    Retval = GroupHandler.GroupExists(Expressn)
                    If Retval = 0 Then
                        GroupHandler.AddGroup(Expressn, "", "V")
                        mGroupName = Expressn
                    ElseIf Retval = 1 Then
                        If MsgBox("This Group already exists. Do you want to overwrite the scrip mapping  and market watch setting for this Group?", MsgBoxStyle.YesNo, "Message") = MsgBoxResult.No Then Exit Sub
                    ElseIf Retval = 2 Then
                        Exit Sub
                    End If
                    Me.Cursor = Windows.Forms.Cursors.WaitCursor
                    GroupHandler.SetMWGridSetting(GetMyGridSetting(Expressn))
                    Me.Text = "Market Watch :: " & Expressn & " :: [" & Grid.Rows.Count - 1 & " Scrips]"
                    If Not GroupHandler.SaveMWScrips(Expressn, m_ScripCodes1) Then
                        MsgBox("Unable to save the setting into Group", MsgBoxStyle.Information, "Message")
                    End If
                    ' Refreshes the group list on the MDI form's ObjScript when it is open, so the
                    ' new or overwritten group appears there.
                    If frmMDI.ObjScript IsNot Nothing Then
                        frmMDI.ObjScript.PopulateGroup()
                    End If
                    Me.Cursor = Windows.Forms.Cursors.Default
                End If
            End If
            objGroup = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' Reset again outside the Try, so an exception after the wait cursor was set does not
        ' leave it showing.
        Me.Cursor = Windows.Forms.Cursors.Default
        sender = Nothing
    End Sub

    ''' <summary>
    ''' The window receives the current captions and visibility flags; its changes come back through
    ''' UpdateMWHeader. If setup fails, the field is cleared so the next click can try again.
    ''' </summary>
    Private Sub mnuHideUnhideCol_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHideUnhideCol.Click
        g_LastKPressTime = GetDate()
        Try
            If objHideshow Is Nothing Then
                objHideshow = New MarketWatchColumns
                AddOwnedForm(objHideshow)
                objHideshow.ColumnHeaders = GetMyHeaderSetting()

                objHideshow.Show()
                objHideshow.ShowInTaskbar = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            objHideshow = Nothing
        End Try
        sender = Nothing
    End Sub


    ''' <summary>
    ''' Export failures here are ignored without logging, unlike the other handlers.
    ''' </summary>
    Private Sub mnuSendToTabbed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSendToTabbed.Click
        Try
            g_LastKPressTime = GetDate()
            Grid2File("txt (Text File)|*.txt", vbTab, vbCrLf)
        Catch ex As Exception
        End Try
        sender = Nothing
    End Sub

    Private Sub mnuSendToCsv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSendToCsv.Click
        Try
            g_LastKPressTime = GetDate()
            Grid2File("CSV (Comma Delimited)|*.csv", ",", vbCrLf)
        Catch ex As Exception
        End Try
        sender = Nothing
    End Sub

    ''' <summary>
    ''' The suggested file name is the group name, or "Default" when no group is set, followed by
    ''' "_HTML"; for group "NIFTY" that gives "NIFTY_HTML".
    ''' </summary>
    Private Sub mnuSendToHtml_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSendToHtml.Click
        g_LastKPressTime = GetDate()
        Dim strbuffer As String = ""
        Dim filname As String = ""
        Try
            If mGroupName IsNot Nothing Then
                filname = mGroupName
            Else
                filname = "Default"
            End If
            filname += "_HTML"
            SDialog1.FileName = filname
            SDialog1.Filter = "HTML File|*.Html"
            If SDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub

            If Trim(SDialog1.FileName <> "") Then ' Check the file name is blank or not
                ' Cells are wrapped as <TD>…</TD> and rows as <TR style=gridstyle>…</TR>; the
                ' table opening tag is prepended afterwards.
                strbuffer = Grid2String("", "</TD>", "</TR>", "<TD>", "<TR style=gridstyle>")
                strbuffer = "<HTML><BODY><TABLE ALIGN=Center BORDER=1 CELLPADDING=1 CELLSPACING=0 dir=LTR BGCOLOR=#000000>" & strbuffer
                If Not MyFileIO.WriteToFile(SDialog1.FileName, strbuffer, True) Then MsgBox("Unable to write data into file", MsgBoxStyle.Information, "Message")
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        sender = Nothing
    End Sub

    ''' <summary>
    ''' A single frmNewScrip instance is reused, and clearBuffer empties its previous selection
    ''' before each show. It opens as an MDI child with NSE preselected and multi-select on, and
    ''' chosen codes return through the AddScrips event.
    ''' </summary>
    Private Sub mnuAddScrip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAddScrip.Click
        g_LastKPressTime = GetDate()

        Try
            If objAddScrip1 Is Nothing Then
                objAddScrip1 = New frmNewScrip
            End If

            objAddScrip1.MdiParent = frmMDI
            objAddScrip1.Exch = frmNewScrip.enumExch.NSE
            objAddScrip1.MultiSelect = True
            objAddScrip1.ShowInTaskbar = False
            objAddScrip1.clearBuffer()
            objAddScrip1.Show()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        sender = Nothing
    End Sub

    ''' <summary>
    ''' The list entry is removed before the grid row so that Selection.r1 still points to the same
    ''' row; selecting row 3 removes list index 2. g_RemoveScripFMw holds the removed token only
    ''' while the removal runs and is then reset to -1.
    ''' </summary>
    Private Sub mnuRemoveScrip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRemoveScrip.Click
        g_LastKPressTime = GetDate()
        Try
            If Grid.Rows.Count >= 1 Then
                g_RemoveScripFMw = Grid.Rows(Grid.Selection.r1).Item(cTOKEN)
                m_ScripCodes1.RemoveAt(Grid.Selection.r1 - 1)
                Grid.Rows.Remove(Grid.Selection.r1)
                g_RemoveScripFMw = -1
                Me.Text = "Market Watch :: " & mGroupName & " :: [" & CStr(Grid.Rows.Count - 1) & " Scrips]"
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        sender = Nothing
    End Sub

    ''' <summary>
    ''' ClearGrid runs only after the user confirms with Yes; errors are swallowed.
    ''' </summary>
    Private Sub mnuRemoveAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRemoveAll.Click
        Try
            g_LastKPressTime = GetDate()
            If MsgBox("Are you sure you want to remove all rows?", vbQuestion + vbYesNo, "Message") = vbYes Then
                ClearGrid()
            End If
        Catch ex As Exception
        End Try
        sender = Nothing
    End Sub

    ''' <summary>
    ''' The dialog starts from the current fonts and a snapshot of the grid layout. Its result
    ''' returns through ReturnGridSetting, and the field is cleared again in
    ''' ObjMwGridSetting_Disposed.
    ''' </summary>
    Private Sub mnuGridSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGridSetting.Click
        g_LastKPressTime = GetDate()
        Try
            If objMwGridSetting Is Nothing Then
                objMwGridSetting = New MWGridSetting
                objMwGridSetting.m_MWHeadFont = MyHeaderStyle.Font
                objMwGridSetting.m_MWCellFont = MyCellStyle.Font
                objMwGridSetting.gGridSetting = GetMyGridSetting()
                AddOwnedForm(objMwGridSetting)
                objMwGridSetting.Show()

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        sender = Nothing
    End Sub


    ''' <summary>
    ''' Codes already in m_ScripCodes1 are skipped, and the list index of the last skipped code is
    ''' remembered. Example: incoming {101, 205} with 101 at index 3 gives ScripList "205" and the
    ''' filter "ScripCode in (205)". If every code is already present, row 4, which is index 3 plus
    ''' the header row, is selected and nothing is added.
    ''' </summary>
    Public Sub objAddScrip1_AddScrip(ByVal sScripCodes As System.Collections.ArrayList) Handles objAddScrip1.AddScrips
        Dim i As Integer
        Dim ScripCode As UInteger
        Dim ind As Integer = -1
        Dim Count As Integer = 0
        Dim ScripList As String = ""
        Dim dr() As DataRow
        Dim lngPrevRowScripCode As Long = -1
        Dim Pos As Integer

        Try
            If g_OrderRequestCode.ToUpper = "GUEST" Then
                ' A guest is blocked once the list holds 5 or more codes.
                If m_ScripCodes1.Count >= 5 Then
                    MsgBox("With guest login id you cannot add or delete the scrip from the market watch", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If
            End If
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            For i = 0 To sScripCodes.Count - 1
                ScripCode = sScripCodes.Item(i)
                ind = m_ScripCodes1.IndexOf(CStr(ScripCode))
                If ind < 0 Then
                    ScripList &= ScripCode & ","
                    Count += 1
                Else
                    lngPrevRowScripCode = ind
                End If
                ind = -1
            Next

            If ScripList.Length <= 0 Then
                If lngPrevRowScripCode >= 0 Then Grid.Row = lngPrevRowScripCode + 1
                Exit Sub
            End If

            ' Drops the trailing comma left by the loop so the list is valid inside the IN (...)
            ' filter.
            ScripList = ScripList.Substring(0, ScripList.Length - 1)
            dr = GetDataRow(g_DSScripMaster, "ScripCode in (" & ScripList & ")")

            ' New rows go relative to the selected data row, converted to a list index; a
            ' selection on the header or no selection (r1 of 0 or less) inserts at 0.
            Pos = Grid.Selection.r1
            If Pos > 0 Then
                Pos = Pos - 1
            Else
                Pos = 0
            End If

            FillGridFromDS(dr, Pos, False, lngPrevRowScripCode)

            ' Requests rates only for the newly matched rows in dr, not for codes that were
            ' already listed.
            RequestForRate(dr, True)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            Me.Cursor = Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Row i of ColHeaders maps to grid column i + 1 because column 0 is fixed; "1" shows the
    ''' column and anything else hides it. The new layout is then saved under the same condition as
    ''' after a column drag.
    ''' </summary>
    Private Sub objHideshow_UpdateMWHeader(ByVal ColHeaders(,) As String) Handles objHideshow.UpdateMWHeader
        Dim i As Int16
        Try
            For i = 0 To ColHeaders.GetUpperBound(0)
                Grid.Cols(i + 1).Visible = IIf(ColHeaders(i, 1) = "1", True, False)
            Next i

            If Not mGroupName Is Nothing Or mGroupName <> "" Then GroupHandler.SetMWGridSetting(GetMyGridSetting(mGroupName))
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Clearing the field lets the next hide/show click create a fresh window.
    ''' </summary>
    Private Sub objHideshow_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles objHideshow.Disposed
        Try
            objHideshow = Nothing
        Catch ex As Exception
        End Try
        sender = Nothing
    End Sub


    ''' <summary>
    ''' The returned setting is applied first; what is saved afterwards is a fresh snapshot of the
    ''' grid, not the object passed in.
    ''' </summary>
    Private Sub ObjMwGridSetting_ReturnGridSetting(ByVal objSetting As CMWGridSetting) Handles objMwGridSetting.ReturnGridSetting
        Try
            LoadSetting(objSetting)

            If Not mGroupName Is Nothing Or mGroupName <> "" Then GroupHandler.SetMWGridSetting(GetMyGridSetting(mGroupName))
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing the field lets the grid-setting menu open a new dialog.
    ''' </summary>
    Private Sub ObjMwGridSetting_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles objMwGridSetting.Disposed
        Try
            objMwGridSetting = Nothing
        Catch ex As Exception
        End Try
        sender = Nothing
    End Sub

    ''' <summary>
    ''' An empty argument falls back to mGroupName. RowSelect is True for any selection mode other
    ''' than Cell. Line flags come from the normal style's border: None clears both, Both sets both,
    ''' and otherwise only the matching direction is set. Column data starts at column 1 and is
    ''' comma-joined with the last comma trimmed. Example: Symbol (visible, 80) and LTP (hidden, 60)
    ''' give ColumnName "Symbol,LTP", Col "1,0" and ColWidth "80,60". On an exception, the object is
    ''' returned as far as it was filled.
    ''' </summary>
    Public Function GetMyGridSetting(Optional ByVal MyGroupName As String = "") As CMWGridSetting
        Dim ObjGridSetting As CMWGridSetting = New CMWGridSetting
        Dim i As Int16

        Try
            If MyGroupName = "" Then MyGroupName = mGroupName
            With ObjGridSetting
                .ClientCode = g_OrderRequestCode
                .GroupName = MyGroupName
                .GridBColor = Grid.BackColor
                .GridAlterColor = Grid.Styles.Alternate.BackColor
                .GridFcolor = MyCellStyle.ForeColor
                .HeaderBColor = MyHeaderStyle.BackColor
                .HeaderFColor = MyHeaderStyle.ForeColor
                .HeaderFont = MyHeaderStyle.Font
                .GridFont = MyCellStyle.Font

                .RowSelect = IIf(Grid.SelectionMode = SelectionModeEnum.Cell, False, True)
                If MyCellStyle.Border.Style = BorderStyleEnum.None Then
                    .ColLine = False
                    .RowLine = False
                Else
                    If MyCellStyle.Border.Direction = BorderDirEnum.Both Then
                        .ColLine = True
                        .RowLine = True
                    Else
                        .ColLine = (MyCellStyle.Border.Direction = BorderDirEnum.Vertical)
                        .RowLine = (MyCellStyle.Border.Direction = BorderDirEnum.Horizontal)
                    End If
                End If

                .RowResize = Grid.AllowResizing = AllowResizingEnum.Both Or Grid.AllowResizing = AllowResizingEnum.Rows
                .ColumnResize = Grid.AllowResizing = AllowResizingEnum.Both Or Grid.AllowResizing = AllowResizingEnum.Columns

                .Col = ""
                .ColWidth = ""
                For i = 1 To Grid.Cols.Count - 1
                    .ColumnName &= Grid.Cols(i).Name & ","
                    .Col &= IIf(Grid.Cols(i).Visible, "1", "0") & ","
                    .ColWidth &= Grid.Cols(i).Width & ","
                Next
                .ColumnName = .ColumnName.Substring(0, .ColumnName.Length - 1)
                .ColWidth = .ColWidth.Substring(0, .ColWidth.Length - 1)
                .Col = .Col.Substring(0, .Col.Length - 1)

            End With
            Return ObjGridSetting
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return ObjGridSetting
        End Try

    End Function

    ''' <summary>
    ''' Returns one row per non-fixed column, so 5 grid columns give a 4×2 array, where [i,0] is the
    ''' caption and [i,1] is "1" for visible or "0" for hidden. This is the layout UpdateMWHeader
    ''' reads back.
    ''' </summary>
    Public Function GetMyHeaderSetting() As String(,)
        Dim Col_header(Grid.Cols.Count - 2, 1) As String
        Dim i As Int16

        Try
            For i = 1 To Grid.Cols.Count - 1
                Col_header(i - 1, 0) = Grid.Cols(i).Caption
                Col_header(i - 1, 1) = IIf(Grid.Cols(i).Visible, "1", "0")
            Next
            Return Col_header
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return Col_header
        End Try
    End Function

End Class
