' Handles the market watch form's menu, button, drag-drop and resize events, which mostly act on
' the selected row of Grid. Grid row n shows the scrip held at index n-1 of m_ScripCodes1, so row
' 0 is left alone. Scrips arriving by drag-drop or from the add-scrip dialog are looked up in
' g_DSScripMaster with a filter and inserted through FillGridFromDS just above the selected row.
' The resize handler and ShowScripDetail share m_IsExtended and m_GridUnmaximized to split the
' form's height between the grid, Panel1 and the detail pane, and ShowScripDetail depends on when
' it changes that flag relative to its own height changes. Each event handler logs exceptions
' through ErrorLog instead of letting them escape.
#Region "Namespace Import"
Imports C1.Win.C1FlexGrid
Imports System.Text
#End Region
Partial Public Class MarketWatch
    Inherits System.Windows.Forms.Form



#Region "Context Menu - Export Scrip List"
    ''' <summary>
    ''' Joins the listed scrip codes with commas, so codes 10, 20 and 30 become "10,20,30" once the
    ''' trailing comma is cut; an empty list leaves an empty string and skips the cut. The ASCII
    ''' bytes are passed to MySecurity.Encrypt, and ChgPass after that call is what gets written in
    ''' binary to the chosen .gsc file. The encryption runs before the save dialog, so cancelling
    ''' discards its result and nothing is written.
    ''' </summary>
    Private Sub mnuExportScripList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExportScripList.Click
        Try

            Dim sFile As String = "Document1.gsc"
            Dim sData As String = String.Empty
            Dim sList As New System.Text.ASCIIEncoding
            Dim iCnt As Long
            Dim ChgPass As Byte()
            Dim plainbytes As Byte()
            For iCnt = 0 To m_ScripCodes1.Count - 1
                sData = sData & m_ScripCodes1.Item(iCnt) & ","
            Next
            If sData.Length > 0 Then
                sData = sData.Substring(0, sData.Length - 1)
            End If
            plainbytes = sList.GetBytes(sData)
            MySecurity.Encrypt(plainbytes, ChgPass)
            SDialog1.Reset()
            SDialog1.FileName = sFile
            SDialog1.Filter = "gsc (Encrypt File)|*.gsc"
            If SDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub

            If Trim(SDialog1.FileName) <> "" Then
                ' A false return from Write2Bin is the only failure shown to the user; exceptions
                ' from any step go to the log instead.
                If Functions.MyFileIO.Write2Bin(SDialog1.FileName, ChgPass, True) = False Then
                    MsgBox("Unable to write scrip list into file", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Trader Terminal")
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Context Menu - Toolbar Option"
    ''' <summary>
    ''' Sends a previous-day chart request for the selected row's token, exchange, exchange type and
    ''' symbol, with the first toolbar bar type and the current Ctrl state; mnuT2 and mnuT3 differ
    ''' only in passing the second and third bar type. Row 0 and rows with an empty token cell are
    ''' ignored.
    ''' </summary>
    Private Sub mnuT1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuT1.Click
        Try
            Dim iRow As Integer = Grid.Selection.r1
            If iRow <= 0 Then
                Exit Sub
            End If
            Dim iToken As Object = Grid.Rows(iRow).Item(cTOKEN)

            If iToken Is Nothing Then
                Exit Sub
            End If
            With Grid
                SendPreDayChartReq(CLng(.Rows(iRow).Item(cTOKEN)), CStr(.Rows(iRow).Item(cEXCH)), CStr(.Rows(iRow).Item(cEXCHTYPE)), E_Toolbar_BarType.E_1st, bCtrlIsPress, CStr(.Rows(iRow).Item(cSYMBOL)))
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub mnuT2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuT2.Click
        Try
            Dim iRow As Integer = Grid.Selection.r1
            If iRow <= 0 Then
                Exit Sub
            End If
            Dim iToken As Object = Grid.Rows(iRow).Item(cTOKEN)

            If iToken Is Nothing Then
                Exit Sub
            End If
            With Grid
                SendPreDayChartReq(CLng(.Rows(iRow).Item(cTOKEN)), CStr(.Rows(iRow).Item(cEXCH)), CStr(.Rows(iRow).Item(cEXCHTYPE)), E_Toolbar_BarType.E_2nd, bCtrlIsPress, CStr(.Rows(iRow).Item(cSYMBOL)))
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub mnuT3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuT3.Click
        Try
            Dim iRow As Integer = Grid.Selection.r1
            If iRow <= 0 Then
                Exit Sub
            End If
            Dim iToken As Object = Grid.Rows(iRow).Item(cTOKEN)

            If iToken Is Nothing Then
                Exit Sub
            End If
            With Grid
                SendPreDayChartReq(CLng(.Rows(iRow).Item(cTOKEN)), CStr(.Rows(iRow).Item(cEXCH)), CStr(.Rows(iRow).Item(cEXCHTYPE)), E_Toolbar_BarType.E_3rd, bCtrlIsPress, CStr(.Rows(iRow).Item(cSYMBOL)))
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try


    End Sub
#End Region

#Region "Context Menu - Add Blank Row"
    ''' <summary>
    ''' Inserts an empty grid row at the selected position and a "-1" entry at the matching list
    ''' index, keeping grid row n paired with m_ScripCodes1 index n-1; selecting row 3 inserts grid
    ''' row 3 and list entry 2, pushing the old scrip to row 4 and index 3.
    ''' </summary>
    Private Sub mnuAddBankRow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAddBankRow.Click
        Try
            If Grid.Selection.r1 <= 0 Then
                Exit Sub
            End If

            ' A row number above 32767 overflows CShort and throws, which the handler logs without
            ' inserting anything.
            Dim iPreviousRow As Short = CShort(Grid.Selection.r1)
            Grid.Rows.Insert(CInt(iPreviousRow))
            m_ScripCodes1.Insert(iPreviousRow - 1, "-1")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Context Menu - Corporate Detail"
    ''' <summary>
    ''' For exchange "N" the page gets the row's symbol with bcode 0; for any other exchange it gets
    ''' the token, with nsymb left as "0". One browser window is reused across clicks, and
    ''' ObjWeb_Disposed clears the reference so the next click builds a fresh window.
    ''' </summary>
    Private Sub mnuCorporateDetail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCorporateDetail.Click
        Try
            Dim lToken As Long = 0
            Dim sScripCode As String = CStr(0)

            Dim obj As Object = Grid.Rows(Grid.Selection.r1).Item(cSYMBOL)
            If obj Is Nothing Then
                Exit Sub
            End If

            If Grid.Rows(Grid.Selection.r1).Item(cEXCH).ToString.ToUpper = "N" Then
                sScripCode = Grid.Rows(Grid.Selection.r1).Item(cSYMBOL)
            Else
                lToken = Grid.Rows(Grid.Selection.r1).Item(cTOKEN)
            End If

            If ObjWeb Is Nothing Then
                ObjWeb = New frmwebBrowser
                ObjWeb.MdiParent = frmMDI
            End If
            ' The symbol is percent-escaped because it goes into the query string, while the token
            ' is a number.
            ObjWeb.WebDisplay.Navigate("http://www.equityportal.example/Markets/Company/TT-Company-Search.aspx?bcode=" & lToken & "&nsymb=" & Uri.EscapeDataString(sScripCode) & "&compnm=0")
            ObjWeb.Show()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub ObjWeb_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ObjWeb.Disposed
        Try
            ObjWeb = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try
    End Sub
#End Region

#Region "Context Menu - Intra Day Chart"
    Private Sub mnuIntraDayChart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuIntraDayChart.Click
        Try
            Call OpenChart(Grid.Selection.r1, GeneralMWSetting.OptionForChartOpen)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Drag-Drop Event"
    ''' <summary>
    ''' Only text drags are accepted, as a copy, and Grid_DragDrop treats that text as a scrip code.
    ''' </summary>
    Private Sub Grid_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Grid.DragEnter
        Try
            If (e.Data.GetDataPresent(DataFormats.Text)) Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.None
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub Grid_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Grid.DragDrop
        Try
            Dim oRows() As DataRow
            Dim iRowIndex As Integer

            If (e.Data.GetDataPresent(DataFormats.Text)) Then
                ' A scrip already in the watch is not added twice; the selection just moves to its
                ' row, so a code at list index 4 selects grid row 5.
                iRowIndex = m_ScripCodes1.IndexOf(e.Data.GetData(DataFormats.Text).ToString)
                If iRowIndex >= 0 Then
                    Grid.Row = iRowIndex + 1
                    Exit Sub
                End If
                ' Single quotes are doubled so the dropped text stays one string literal inside
                ' the DataTable filter expression.
                Dim sScrip As String = "ScripCode='" & e.Data.GetData(DataFormats.Text).ToString.Replace("'", "''") & "'"
                oRows = GetDataRow(g_DSScripMaster, sScrip)
                If Not oRows Is Nothing AndAlso oRows.GetUpperBound(0) >= 0 Then
                    ' New rows go in at the list index of the selected row, or at the top when no
                    ' data row is selected: selecting grid row 6 gives index 5, while row 0 or -1
                    ' gives 0.
                    iRowIndex = Grid.Selection.r1

                    If iRowIndex > 0 Then
                        iRowIndex = iRowIndex - 1
                    Else
                        iRowIndex = 0
                    End If
                    FillGridFromDS(oRows, iRowIndex, False, -1)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Add Commodity Scrip"

    ''' <summary>
    ''' The dialog is created once and kept, and each click stamps g_LastKPressTime, sets
    ''' multi-select and calls clearBuffer before showing it again.
    ''' </summary>
    Private Sub mnuAddCommodityScrip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAddCommodityScrip.Click
        Try
            g_LastKPressTime = GetDate()
            If objAddCommScrip1 Is Nothing Then
                objAddCommScrip1 = New frmAddScrip
            End If
            objAddCommScrip1.MdiParent = frmMDI
            objAddCommScrip1.MultiSelect = True
            objAddCommScrip1.ShowInTaskbar = False
            objAddCommScrip1.clearBuffer()
            objAddCommScrip1.Show()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Receives the codes picked in the add-scrip dialog. Codes already listed are skipped, and
    ''' iLPRowIndex keeps the list index of the last such code. The rest are joined into an in
    ''' filter, so new codes 101 and 205 give "ScripCode in (101,205)". The matching master rows are
    ''' inserted above the selected row, and rates are requested for them. A code that is not a
    ''' whole number within UInt32 range throws from CLng or CUInt and abandons the whole batch; the
    ''' cursor is restored in Finally either way.
    ''' </summary>
    Private Sub objAddCommScrip1_AddScrips(ByVal sScripCodes As System.Collections.ArrayList) Handles objAddCommScrip1.AddScrips
        Dim iLPIndex As Integer = -1
        Dim sScripCode As String = String.Empty
        Dim iRowIndex As Integer = 0
        Dim iLPRowIndex As Long = -1
        Dim aryData() As DataRow

        Try
            ' A guest is blocked once five or more scrips are listed.
            If g_OrderRequestCode.ToUpper() = "GUEST" AndAlso m_ScripCodes1.Count >= 5 Then
                MsgBox("With guest login id you cannot add or delete the scrip from the market watch", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            For iLoop As Integer = 0 To sScripCodes.Count - 1
                Dim lScripCode As UInt32 = CUInt(CLng(sScripCodes.Item(iLoop)))

                iLPIndex = m_ScripCodes1.IndexOf(CStr(CLng(lScripCode)))
                If iLPIndex < 0 Then
                    sScripCode &= lScripCode & ","
                    iRowIndex += 1
                Else
                    iLPRowIndex = iLPIndex
                End If
                iLPIndex = -1
            Next 'For

            ' When every picked code was already listed, nothing is queried and the grid jumps to
            ' the last of them, so list index 7 selects row 8.
            If sScripCode.Length <= 0 Then
                If iLPRowIndex >= 0 Then
                    Grid.Row = iLPRowIndex + 1
                End If
                Exit Sub
            End If
            sScripCode = sScripCode.Substring(0, sScripCode.Length - 1)
            ' A code picked twice in one batch appears twice in the filter, yet the in filter
            ' still returns each master row once.
            aryData = GetDataRow(g_DSScripMaster, "ScripCode in (" & sScripCode & ")")

            iRowIndex = Grid.Selection.r1

            If iRowIndex > 0 Then
                iRowIndex = iRowIndex - 1
            Else
                iRowIndex = 0
            End If
            ' iLPRowIndex is passed on as -1 when every picked code was new.
            FillGridFromDS(aryData, iRowIndex, False, iLPRowIndex)
            RequestForRate(aryData, True)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Dropping the reference on close makes the next menu click build a new dialog.
    ''' </summary>
    Private Sub objAddCommScrip1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles objAddCommScrip1.FormClosing
        Try

            objAddCommScrip1 = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

#Region "BUY SELL Button"
    ''' <summary>
    ''' A row count of 1 or less means only row 0 exists and nothing can be traded; otherwise a
    ''' selected data row opens the order window with 0 here and 1 in btnSell_Click. Each handler
    ''' also serves a second button.
    ''' </summary>
    Private Sub btnBuy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuy1.Click, btnBuy.Click
        Try
            If Grid.Rows.Count <= 1 Then Exit Sub

            If Grid.Selection.r1 > 0 Then
                frmMDI.OpenBuyWindow(0, "D", False) 'Buy
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try
    End Sub
    Private Sub btnSell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSell1.Click, btnSell.Click
        Try
            If Grid.Rows.Count <= 1 Then Exit Sub

            If Grid.Selection.r1 > 0 Then
                frmMDI.OpenBuyWindow(1, "D", False) 'Sell
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try

    End Sub
#End Region

#Region "Remove Radio button"
    ''' <summary>
    ''' Acts as a remove button by running mnuRemoveScrip_Click with the same arguments.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Try
            mnuRemoveScrip_Click(sender, e)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Form Resize"
    ' The grid's height before the form was maximized; 0 while the form is not maximized.
    Private m_GridUnmaximized As Integer

    ''' <summary>
    ''' In the collapsed branch the grid takes the form's height less Panel1 and 35 pixels, so a
    ''' 600-pixel form with an 80-pixel Panel1 gives a 485-pixel grid with Panel1 directly under it.
    ''' Maximized and extended, the same form gives 600 - 80 - 35 - 314 = 171.
    ''' </summary>
    Private Sub MarketWatch_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            ' The height is recorded only on the first maximized resize, while the field is still
            ' 0, so later maximized resizes cannot overwrite it with an already shrunken grid.
            If Me.WindowState = FormWindowState.Maximized AndAlso m_GridUnmaximized = 0 Then m_GridUnmaximized = Grid.Height
            If m_IsExtended = True Then
                ' While extended, a maximized form gives Panel1 and the pane below it 314 pixels more
                ' than the collapsed margin, as ShowScripDetail(True) lays them out, and the grid the
                ' rest (none on a form too small). Any other form keeps its grid and Panel1, the pane
                ' taking the change (a form that leaves the maximized state gives the grid its earlier
                ' height again, Panel1 and the pane below it), and ResizeEnd's rule collapses the pane
                ' within 150 pixels of Panel1's bottom (Mono raises no ResizeEnd for an MDI child: it
                ' sizes the form once, when the mouse is released).
                If Me.WindowState = FormWindowState.Maximized OrElse m_GridUnmaximized > 0 Then
                    Grid.Height = If(Me.WindowState = FormWindowState.Maximized, Math.Max(0, Me.Height - Panel1.Height - 35 - 314), m_GridUnmaximized)
                    Panel1.Top = Grid.Height + Grid.Top
                    PlacePane()
                End If
                If Me.WindowState <> FormWindowState.Maximized Then MarketWatch_ResizeEnd(sender, e)

                ' Panel4 is kept 10 pixels from the form's right edge and Panel3 is stretched to
                ' meet it, only on forms at least 1035 pixels wide.
                If Me.Width >= 1035 Then
                    Panel4.Left = Me.Width - Panel4.Width - 10
                    Panel3.Width = Panel4.Left - Panel3.Left
                End If
            Else
                Grid.Height = Me.Height - Panel1.Height - 35
                Panel1.Top = Grid.Height + Grid.Top
            End If
            ' Clearing the field on every resize outside the maximized state means only the first
            ' resize after leaving it restores the recorded height.
            If Me.WindowState <> FormWindowState.Maximized Then m_GridUnmaximized = 0
            Panel1.Width = Me.Width

            ' The grid stays 15 pixels narrower than the form, and GroupBox19 is placed directly
            ' under Panel1 in both branches.
            Grid.Width = Me.Width - 15
            GroupBox19.Width = Me.Width
            GroupBox19.Top = Panel1.Top + Panel1.Height
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Show Right Container(Scrip Detail)"
    ' Whether the pane is out (its 314 pixels added to the form unless maximized).
    Friend ReadOnly Property IsExtended() As Boolean
        Get
            Return m_IsExtended
        End Get
    End Property

    ' The pane's panels below Panel1, to the form's bottom.
    Private Sub PlacePane()
        ' Leaves a 4-pixel gap under Panel1 and ends Panel3 40 pixels above the form's bottom;
        ' Panel2 and Panel4 keep their own heights.
        Panel2.Top = Panel1.Top + Panel1.Height + 4
        Panel3.Top = Panel2.Top
        Panel4.Top = Panel2.Top
        Panel3.Height = Me.Height - Panel3.Top - 40
    End Sub

    ''' <summary>
    ''' With True it opens the pane, or refreshes it for the selected row; with False it hides the
    ''' pane and returns the space. A call with True on an already open pane skips the size change
    ''' and only reloads the row's details.
    ''' </summary>
    Public Sub ShowScripDetail(ByVal p_bExtend As Boolean)
        Dim lGridHeight As Long
        Try
            If Grid.Rows.Count <= 0 Then Exit Sub
            If Grid.Selection.r1 < 0 Then Exit Sub

            If p_bExtend = True Then
                If Me.m_IsExtended = False Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        Grid.Height = Grid.Height - 314
                        Panel1.Top = Grid.Height + Grid.Top
                    Else
                        ' The grid's height is saved and put back because growing the form by 314
                        ' runs Resize's collapsed branch, which would hand all 314 pixels to the
                        ' grid; restoring it leaves them for the pane.
                        lGridHeight = Grid.Height
                        Me.Height = Me.Height + 314
                        Grid.Height = CInt(lGridHeight)
                        Panel1.Top = Grid.Height + Grid.Top
                    End If
                End If
                ' This is set only after the height change above, so Resize runs its collapsed
                ' branch during that change. From here on, Resize gives the grid what the pane leaves
                ' on a maximized form.
                m_IsExtended = True

                pctExpend.Image = ImageList1.Images(4)
                Panel2.Visible = True
                Panel3.Visible = True
                Panel4.Visible = True
                GroupBox19.Visible = True

                PlacePane()

                GroupBox19.Width = Me.Width
                GroupBox19.Top = Panel1.Top + Panel1.Height

                ' m_ExtendScrip joins exchange, exchange type and token into one string, so "N",
                ' "C" and 2885 give "NC2885".
                m_ExtendScrip = Grid.Rows(Grid.Selection.r1).Item(cEXCH) & Grid.Rows(Grid.Selection.r1).Item(cEXCHTYPE) & Grid.Rows(Grid.Selection.r1).Item(cTOKEN)
                FillDateInScripDetail(Grid.Selection.r1)
                ' The market-depth control gets token, exchange, exchange type and symbol before
                ' BestBid_OI_Req is called, so the request is for this row.
                MyMarketDpth.TokenNo = CStr(Grid.Rows(Grid.Selection.r1).Item(cTOKEN))
                MyMarketDpth.Exchange = CStr(Grid.Rows(Grid.Selection.r1).Item(cEXCH))
                MyMarketDpth.ExchType = CStr(Grid.Rows(Grid.Selection.r1).Item(cEXCHTYPE))
                MyMarketDpth.Symbol = CStr(Grid.Rows(Grid.Selection.r1).Item(cSYMBOL))
                MyMarketDpth.BestBid_OI_Req()
                OpenStockChart(Grid.Selection.r1)

                ' Here the right margin is 2 pixels, against 10 in the resize handler.
                If Me.Width >= 1035 Then
                    Panel4.Left = Me.Width - Panel4.Width - 2
                    Panel3.Width = Panel4.Left - Panel3.Left
                End If
            Else

                If p_bExtend = False Then
                    pctExpend.Image = ImageList1.Images(3)
                    Panel2.Visible = False
                    Panel3.Visible = False
                    Panel4.Visible = False
                    GroupBox19.Visible = False

                    ' On a maximized form Panel1 returns to 35 pixels above the bottom and the
                    ' grid ends 2 pixels above Panel1.
                    If Me.WindowState = FormWindowState.Maximized Then
                        Panel1.Top = Me.Height - Panel1.Height - 35
                        Grid.Height = Panel1.Top - 2
                    Else
                        ' The form shrinks only if ShowScripDetail(True) grew it earlier. The flag is
                        ' cleared first, so Resize runs its collapsed branch, which keeps the grid.
                        If Me.m_IsExtended = True Then
                            m_IsExtended = False
                            Me.Height = Panel1.Height + Panel1.Top + 35
                        End If
                    End If
                    ' On a maximized form the flag is cleared only here, after the layout, and the
                    ' form's height is left unchanged.
                    m_IsExtended = False
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try
    End Sub
#End Region

End Class
