' Runs the market watch window: loading builds cell styles and the grid layout from the group
' being added (or from default columns), and closing saves the window as the last market watch
' setting. Grid drags, sorts, selection changes, removals and additions set m_IsSaveGroup or
' m_IsSavePreDefineGroup; closing outside MDI shutdown and the save menu then pass control to
' SaveToGroupMW. g_TotalScripsInAllMW is a count shared by all market watch windows: each added
' row raises it, and removing, clearing, replacing the group or closing lowers it. Export menus
' write the grid to tab, CSV or HTML files. Added scrips are filtered for duplicates, checked
' against limits and broadcast rights, then filled into the grid and sent for rates.
Imports C1.Win.C1FlexGrid
Partial Public Class MarketWatch
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Records this window as the last market watch setting and gives its scrips back to the shared
    ''' count. The close itself is never cancelled here.
    ''' </summary>
    Private Sub MarketWatch_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If g_LastMWSetting Is Nothing Then g_LastMWSetting = New MarketWatchWindow
            ' CloseReason is compared by its enum name, so a window closed because the whole MDI
            ' parent is shutting down is not saved to its group.
            If e.CloseReason.ToString <> "MdiFormClosing" Then
                If m_IsSavePreDefineGroup Or m_IsSaveGroup Then
                    SaveToGroupMW(3)
                End If
            End If
            'Here we have created current market wathc setting as a last one (MarketWatchWindow) which can be call bu jump menu or somewhere
            g_LastMWSetting.CraeteMyObject(Me)
            ' ScripCodes returns a comma-separated list, so the count is upper bound plus one. For
            ' example "A,B,C" splits into indices 0 to 2 and subtracts 3. An empty list subtracts
            ' nothing.
            If g_LastMWSetting.ScripCodes(Me) <> "" Then
                g_TotalScripsInAllMW -= g_LastMWSetting.ScripCodes(Me).Split(",").GetUpperBound(0) + 1
                ' The shared count is clamped so it cannot go below zero after several windows
                ' close.
                If g_TotalScripsInAllMW < 0 Then g_TotalScripsInAllMW = 0
                Me.Hide()
            End If
            If g_OrderRequestCode.ToUpper = "GUEST" Then
                ' For guest logins the global form reference is dropped, so the next open creates
                ' a fresh window.
                frmMarketWatch = Nothing
            End If
            g_MWMsgDisplayed = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub MarketWatch_GiveFeedback(sender As Object, e As System.Windows.Forms.GiveFeedbackEventArgs) Handles Me.GiveFeedback

    End Sub

    Private Sub MarketWatch_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' F5 opens Snap Quote/Market Depth for the selected scrip, as the scrip-limit messages
            ' in the add handler suggest.
            If e.KeyCode = Keys.F5 Then
                MarketDepth(GeneralMWSetting.OptionForMarketDepthOpen, GeneralSetting.MarketDepthOnTop)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub MarketWatch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Stays Nothing unless a group name is pending, so the default-column setting below
        ' becomes the fallback.
        Dim objMWSetting As CMWGridSetting
        Try
            frmMarketWatchTemp = Me
            m_RowHeight = 20
            mnuPreviousIntraDayChart.Visible = False
            mnuPreviousIntraDayChart.Enabled = False
            mnuHistoricalChart.Enabled = False
            mnuHistoricalChart.Visible = False
            mnuCorporateDetail.Visible = False
            m_bSearch = False
            Container.Panel2Collapsed = True
            ' m_ExtendScrip is held as a string, so it receives the text form of False.
            m_ExtendScrip = CStr(False)
            m_ChartDataFill = False
            m_dtLastScripUpdate = GlobalParam.ClearDt
            Grid.AllowDrop = True
            pctExpend.Image = ImageList5.Images(1)
            lbldetail.Text = "evrera Find"
            ' Normal and Fixed are existing grid styles, while the four Add calls create named
            ' styles. MyGreen and MyRed take the up and down price colours; MyBlack and MyBlack1
            ' copy the plain and alternate row backgrounds.
            MyCellStyle = Grid.Styles("Normal")
            MyHeaderStyle = Grid.Styles("Fixed")
            MyGreenStyle = Grid.Styles.Add("MyGreen")
            MyBlackStyle = Grid.Styles.Add("MyBlack")
            MyBlackStyle1 = Grid.Styles.Add("MyBlack1")
            MyRedStyle = Grid.Styles.Add("MyRed")
            Grid.Styles("Focus").Border.Color = System.Drawing.Color.Yellow
            Grid.Styles("Focus").Border.Style = BorderStyleEnum.Double
            Grid.Styles("Focus").Border.Direction = BorderDirEnum.Both
            MyGreenStyle.BackColor = GeneralSetting.UpPriceColor
            MyRedStyle.BackColor = GeneralSetting.DownPriceColor
            MyBlackStyle.BackColor = Grid.BackColor
            MyBlackStyle1.BackColor = Grid.Styles.Alternate.BackColor
            MyCellStyle.Border.Color = Color.White
            If mGrpNmDataBeingAdded <> "" Then
                objMWSetting = GroupHandler.GetMWGridSetting(mGrpNmDataBeingAdded)
            End If

            If objMWSetting Is Nothing Then
                objMWSetting = GroupHandler.GetMWDefaultGridSetting(getDefaultColumns)
            End If
            ' The same setting object goes through column checking, grid initialisation and
            ' setting load in this order before rows are populated.
            CheckNewColumns(objMWSetting)
            InitGrid(objMWSetting)
            LoadSetting(objMWSetting)
            PopulateGrid(False, "")
            ' Rnd returns a value in [0, 1), so hWnd is a random integer below 100000000.
            hWnd = CInt(Rnd() * 100000000)
            objMWSetting = Nothing

            ' Guests lose option chain and scrip removal from the context menu.
            If g_OrderRequestCode.ToUpper = "GUEST" Then
                CMS1.Items("mnuOptionChain").Enabled = False
                CMS1.Items("mnuRemoveScrip").Enabled = False
                CMS1.Items("mnuRemoveAll").Enabled = False
                Grid.AllowDelete = False
            End If
            ' Keyboard deletion is turned off for every login, so rows are removed only through
            ' the menu handlers.
            Grid.AllowDelete = False

            ' Panels and market depth labels share one dark background (48,48,48) with light grey
            ' (212) label text.
            Container.Panel1.BackColor = Color.FromArgb(255, 48, 48, 48)
            Container.Panel2.BackColor = Color.FromArgb(255, 48, 48, 48)
            lbldetail.ForeColor = Color.FromArgb(255, 86, 86, 86)
            Panel2.BackColor = Color.FromArgb(255, 48, 48, 48)
            Panel3.BackColor = Color.FromArgb(255, 48, 48, 48)
            Panel4.BackColor = Color.FromArgb(255, 48, 48, 48)
            MyMarketDpth.ApplyLblcolor(Color.FromArgb(255, 48, 48, 48), Color.FromArgb(255, 48, 48, 48), Color.FromArgb(255, 212, 212, 212), Color.FromArgb(255, 212, 212, 212), 10)
            ' Docking to Fill and then undocking keeps the size the form took while filled, then
            ' pins it to the top-left corner.
            If AtLogin = False Then
                Me.Dock = DockStyle.Fill
                Dim h As Int32 = Me.Height
                Dim w As Int32 = Me.Width
                Me.Dock = DockStyle.None
                Me.Height = h
                Me.Width = w
                Me.Top = 0
                Me.Left = 0
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub Grid_AfterDragColumn(ByVal sender As Object, ByVal e As DragRowColEventArgs) Handles Grid.AfterDragColumn
        Try
            ' A column reorder is stored immediately in the group handler only when the window has
            ' a group name; otherwise only the save flag is set.
            If mGroupName IsNot Nothing AndAlso mGroupName <> "" Then GroupHandler.SetMWGridSetting(GetMyGridSetting(mGroupName))
            m_IsSaveGroup = True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub Grid_AfterDragRow(ByVal sender As Object, ByVal e As DragRowColEventArgs) Handles Grid.AfterDragRow
        Try
            ' Rows have moved, so ReBindArray is called before the window is marked for saving;
            ' sorting does the same.
            ReBindArray()
            m_IsSaveGroup = True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub Grid_AfterRowColChange(ByVal sender As Object, ByVal e As RangeEventArgs) Handles Grid.AfterRowColChange
        Try
            If Grid.Rows.Count >= 1 Then
                ' Row 0 is the header, so only data rows record their token as the last selected
                ' scrip. Merely moving the selection also marks the group for saving.
                If Grid.Selection.r1 >= 1 Then
                    g_LastSelectScripCode = Grid.Rows(Grid.Selection.r1)(cTOKEN)
                    m_IsSaveGroup = True
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub Grid_AfterSort(sender As Object, e As SortColEventArgs) Handles Grid.AfterSort
        Try
            ReBindArray()
            ' After rebinding, the handler pauses 10 ms, refreshes, assigns each background colour
            ' back to itself and refreshes again to repaint the sorted rows.
            System.Threading.Thread.Sleep(10)
            Grid.Refresh()
            Grid.BackColor = Grid.BackColor
            Grid.Styles.Alternate.BackColor = Grid.Styles.Alternate.BackColor
            Grid.Refresh()
            m_IsSaveGroup = True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Serves both Load New Group and Append Group; sender decides which path runs.
    ''' </summary>
    Private Sub mnuLoadNewGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLoadNewGroup.Click, mnuAppendGroup.Click
        g_LastKPressTime = GetDate()

        Try
            ' The parent group name is captured before the explorer dialog runs and is restored on
            ' the append path.
            Dim DefaultGroup As String = sParentGroupName
            ' The explorer opens modally at the saved explorer window geometry, only if none is
            ' open. m_GroupSelect is reset first, so the load path below proceeds only if it has
            ' become True by the time the dialog returns.
            If objGroupExplore Is Nothing Then
                objGroupExplore = New GroupExplore
                objGroupExplore.pHeight = g_GroupExplorWin.Height
                objGroupExplore.pWidth = g_GroupExplorWin.Width
                objGroupExplore.pLeft = g_GroupExplorWin.Left
                objGroupExplore.pTop = g_GroupExplorWin.Top
                m_GroupSelect = False
                objGroupExplore.MWhWnd = mhWnd
                objGroupExplore.ShowDialog()
                objGroupExplore = Nothing
            End If

            Dim objMWSetting As CMWGridSetting
            If sender Is mnuLoadNewGroup Then
                If m_GroupSelect Then
                    ' Rows.Count includes the header, so one is taken off before the window's rows
                    ' are given back to the shared count.
                    g_TotalScripsInAllMW -= Grid.Rows.Count - 1
                    If g_TotalScripsInAllMW < 0 Then g_TotalScripsInAllMW = 0
                    ClearGrid()
                    ' Replacing the group repeats the load sequence from MarketWatch_Load: stored
                    ' group setting or defaults, column check, init, load, populate.
                    If GrpNmDataBeingAdded <> "" Then
                        objMWSetting = GroupHandler.GetMWGridSetting(mGrpNmDataBeingAdded)
                    End If
                    If objMWSetting Is Nothing Then
                        objMWSetting = GroupHandler.GetMWDefaultGridSetting(getDefaultColumns)
                    End If
                    CheckNewColumns(objMWSetting)
                    InitGrid(objMWSetting)
                    LoadSetting(objMWSetting)
                    PopulateGrid(False, "")
                End If
            Else
                ' Appending populates without clearing and marks "User Defined" groups for a
                ' normal save, and any other parent group for a predefined save.
                PopulateGrid(True, "")
                sParentGroupName = DefaultGroup
                If sParentGroupName = "User Defined" Then
                    m_IsSaveGroup = True
                Else
                    m_IsSavePreDefineGroup = True
                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        sender = Nothing
    End Sub

    Private Sub mnuSaveToGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveToGroup.Click
        Try
            ' Both save flags are set so that SaveToGroupMW handles the group whether it is
            ' user-defined or predefined.
            m_IsSaveGroup = True
            m_IsSavePreDefineGroup = True
            SaveToGroupMW(1)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Me.Cursor = System.Windows.Forms.Cursors.Default
        sender = Nothing
    End Sub


    Private Sub mnuHideUnhideCol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHideUnhideCol.Click
        g_LastKPressTime = GetDate()
        Try
            ' The column chooser opens modally as an owned form, seeded with the current header
            ' settings. The reference is cleared afterwards, and also on error, so the menu can
            ' open it again.
            If objHideshow Is Nothing Then
                objHideshow = New MarketWatchColumns
                Me.AddOwnedForm(objHideshow)
                objHideshow.ColumnHeaders = GetMyHeaderSetting()
                objHideshow.ShowInTaskbar = False
                objHideshow.ShowDialog()
                objHideshow = Nothing
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            objHideshow = Nothing
        End Try
        sender = Nothing
    End Sub

    Private Sub mnuSendToTabbed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSendToTabbed.Click
        Try
            g_LastKPressTime = GetDate()
            ' Grid2File takes the save-dialog filter, the field separator and the row separator.
            ' Any failure here is discarded without logging.
            Grid2File("txt (Text File)|*.txt", vbTab, vbNewLine)
        Catch ex As Exception
        End Try
        sender = Nothing
    End Sub

    Private Sub mnuSendToCsv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSendToCsv.Click
        Try
            g_LastKPressTime = GetDate()
            Grid2File("CSV (Comma Delimited)|*.csv", ",", vbNewLine)
        Catch ex As Exception
        End Try
        sender = Nothing
    End Sub


    Private Sub mnuSendToHtml_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSendToHtml.Click
        g_LastKPressTime = GetDate()
        Dim strHTML As String = ""
        Dim sFName As String = ""
        Try
            ' The suggested file name is the group name, or "Default", plus "_HTML"; a group
            ' "Banks" suggests "Banks_HTML".
            If mGroupName <> "" Then
                sFName = mGroupName
            Else
                sFName = "Default"
            End If
            sFName = sFName & "_HTML"
            SDialog1.FileName = sFName
            SDialog1.Filter = "HTML File|*.Html"
            If SDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub

            If Trim(SDialog1.FileName <> "") Then
                ' Grid2String wraps each cell in TD tags and each row in TR tags; the table and
                ' body opening tags are then put in front.
                strHTML = Grid2String("", "</TD>", "</TR>", "<TD>", "<TR style=gridstyle>")
                strHTML = "<HTML><BODY><TABLE ALIGN=Center BORDER=1 CELLPADDING=1 CELLSPACING=0 dir=LTR BGCOLOR=#000000>" & strHTML
                If Not Functions.MyFileIO.WriteToFile(SDialog1.FileName, strHTML, True) Then MsgBox("Unable to write data into file", MsgBoxStyle.Information, "Trade Station")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        sender = Nothing
    End Sub


    Private Sub mnuAddScrip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddScrip.Click
        g_LastKPressTime = GetDate()
        Try
            ' One scrip picker instance is reused as a non-modal MDI child with multi-select and
            ' NSE preselected. Its buffer is cleared before each show, and chosen scrips return
            ' through the AddScrips event handled below.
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

    Private Sub mnuRemoveScrip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRemoveScrip.Click
        g_LastKPressTime = GetDate()
        Try
            If Grid.Rows.Count > 1 Then
                ' m_ScripCodes1 is indexed from zero while grid data starts at row 1, so the list
                ' entry at r1 - 1 is removed before the row. Selected row 3 removes list index 2.
                m_ScripCodes1.RemoveAt(Grid.Selection.r1 - 1)
                Grid.Rows.Remove(Grid.Selection.r1)
                MyHeaderText(mGroupName)
                g_TotalScripsInAllMW -= 1
                m_IsSaveGroup = True
                m_IsSavePreDefineGroup = True
            End If
            ' Once only the header row is left, the detail panel collapses and its expander and
            ' label are reset.
            If Grid.Rows.Count <= 1 Then
                pctExpend.Image = ImageList5.Images(1)
                lbldetail.Text = "evrera Find"
                Container.Panel2Collapsed = True
            End If
            ResetMarketGrid()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        sender = Nothing
    End Sub

    Private Sub mnuRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRemoveAll.Click

        Try
            g_LastKPressTime = GetDate()
            If MsgBox("Are you sure you want to remove all rows?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Trade Station") = MsgBoxResult.Yes Then
                m_IsSaveGroup = True
                m_IsSavePreDefineGroup = True
                If g_LastMWSetting Is Nothing Then g_LastMWSetting = New MarketWatchWindow
                ' The scrip list is read from a fresh snapshot of this window before clearing, so
                ' the shared count drops by exactly the rows being removed.
                g_LastMWSetting.CraeteMyObject(Me)
                If g_LastMWSetting.ScripCodes(Me) <> "" Then
                    g_TotalScripsInAllMW -= g_LastMWSetting.ScripCodes(Me).Split(",").GetUpperBound(0) + 1
                End If
                ClearGrid()
            End If
        Catch ex As Exception
        End Try
        sender = Nothing
    End Sub


    Private Sub mnuGridSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGridSetting.Click
        g_LastKPressTime = GetDate()
        Try
            If objMwGridSetting Is Nothing Then
                objMwGridSetting = New MWGridSetting
                objMwGridSetting.m_MWHeadFont = MyHeaderStyle.Font
                objMwGridSetting.m_MWCellFont = MyCellStyle.Font
                objMwGridSetting.gGridSetting = GetMyGridSetting("")
                Me.AddOwnedForm(objMwGridSetting)
                objMwGridSetting.ShowDialog()
                objMwGridSetting = Nothing
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        sender = Nothing
    End Sub
    ''' <summary>
    ''' Takes the picked scrip codes, applies the limits, drops codes already in this window, looks
    ''' up rows in the scrip master and inserts them above the current selection.
    ''' </summary>
    Public Sub objAddScrip1_AddScrip(ByVal sScripCodes As System.Collections.ArrayList) Handles objAddScrip1.AddScrips
        Dim TempIndex As Integer = -1
        Dim r() As DataRow
        Dim FillIndex As Integer = 0
        Dim sScripCode As String = ""
        Dim ntval As Long = -1

        Try
            ' Every limit is checked against counts from before this batch. A demo login passes
            ' with a shared total of 50 but not with 51, and one batch can push totals past any
            ' limit.
            If g_TotalScripsInAllMW > 50 And g_IsDemoOrTrial Then
                MsgBox("With Demo/Trial ID you can not have more than 50 scrips in market watch", vbInformation, "Trade Station")
                Exit Sub
            End If
            If g_IsDemoOrTrial And m_ScripCodes1.Count >= 50 Then
                MsgBox("With Demo/Trial id you cannot add more than 50 scrips in a market watch", vbInformation, "Trade Station")
                Exit Sub
            End If
            If g_TotalScripsInAllMW >= 750 Then
                MsgBox("You can add only 750 scrips in total market watch." & vbNewLine & "To quickly view scrip details for many scrips please use the F5 key to open Snap Quote/Market Depth window.", vbInformation, "Trade Station")
                Exit Sub
            End If
            If m_ScripCodes1.Count >= 750 Then
                MsgBox("You have already cross the limit of adding 750 scrip in one market watch." & vbNewLine & "To quickly view scrip details for many scrips please use the F5 key to open Snap Quote/Market Depth window.", vbInformation, "Trade Station")
                Exit Sub
            End If
            If g_OrderRequestCode.ToUpper = "GUEST" AndAlso m_ScripCodes1.Count >= 5 Then
                MsgBox("With guest login id you cannot add or delete a scrip from the market watch", vbInformation, "Trade Station")
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            'first remove the scrip which alreay exist in current market watch
            For i As Integer = 0 To sScripCodes.Count - 1
                TempIndex = m_ScripCodes1.IndexOf(sScripCodes(i))
                If TempIndex < 0 Then
                    sScripCode &= sScripCodes(i) & ","
                    FillIndex += 1
                Else
                    ntval = TempIndex
                End If
                TempIndex = -1
            Next
            ' If every code was already present, the last duplicate's row (index + 1 for the
            ' header) is selected instead. The Finally block still resets the cursor.
            If sScripCode.Length <= 0 Then
                If ntval >= 0 Then Grid.Row = ntval + 1
                Exit Sub
            End If

            sScripCode = sScripCode.Substring(0, sScripCode.Length - 1)
            sScripCode = GetScripFromString(sScripCode)
            ' Codes containing "P" are looked up in the spread scrip master, all others in the
            ' normal scrip master.
            If sScripCode.Contains("P") Then
                r = GetDataRow(g_DSSpreadScripMaster, sScripCode, "")
            Else
                r = GetDataRow(g_DSScripMaster, sScripCode, "")
            End If
            ' The insert position is the selected data index: row 3 gives 2, and the header or no
            ' selection gives 0.
            FillIndex = Grid.Selection.r1
            If FillIndex > 0 Then
                FillIndex -= 1
            Else
                FillIndex = 0
            End If

            ' Each row is counted into the shared total as it is checked. The first exchange
            ' segment without broadcast rights shows a message naming the segment and rejects the
            ' whole batch.
            If r.GetUpperBound(0) >= 0 Then
                Dim strMsg As String
                For intTmp As Integer = 0 To r.GetUpperBound(0)
                    g_TotalScripsInAllMW += 1
                    If Not modWindows.RightsForBCast(CChar(r(intTmp)(cEXCH)), CChar(r(intTmp)("ExchType"))) Then
                        strMsg = "You do not have rights for "
                        If r(intTmp)(cEXCH) = "B" And r(intTmp)("ExchType") = "C" Then
                            strMsg &= "BSE Cash"
                        ElseIf r(intTmp)(cEXCH) = "B" And r(intTmp)("ExchType") = "D" Then
                            strMsg &= "BSE Derivative"
                        ElseIf r(intTmp)(cEXCH) = "N" And r(intTmp)("ExchType") = "C" Then
                            strMsg &= "NSE Cash"
                        ElseIf r(intTmp)(cEXCH) = "N" And r(intTmp)("ExchType") = "D" Then
                            strMsg &= "NSE Derivative"
                        ElseIf r(intTmp)(cEXCH) = "M" And r(intTmp)("ExchType") = "D" Then
                            strMsg &= "MCX"
                        ElseIf r(intTmp)(cEXCH) = "N" And r(intTmp)("ExchType") = "X" Then
                            strMsg &= "NCDX"
                        ElseIf r(intTmp)(cEXCH) = "B" And r(intTmp)("ExchType") = "U" Then
                            strMsg &= "BSE Currency"
                        ElseIf r(intTmp)(cEXCH) = "N" And r(intTmp)("ExchType") = "U" Then
                            strMsg &= "NSE Currency"
                        End If
                        strMsg &= ". Please try to add the scrip excluding this."
                        MsgBox(Trim(strMsg))
                        ' Takes back the intTmp + 1 rows counted so far, including the failing
                        ' one. Failing on the third row subtracts 3.
                        g_TotalScripsInAllMW -= intTmp + 1
                        Exit Sub
                    End If
                Next
            End If
            ' Rows are filled at FillIndex, rates are requested for them, and both save flags are
            ' set so the group keeps the new scrips.
            FillGridFromDS(r, FillIndex, False, ntval)
            RequestForRate(r, True)
            m_IsSaveGroup = True
            m_IsSavePreDefineGroup = True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class
