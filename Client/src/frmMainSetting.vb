' Edits the terminal's general and market-watch display settings through preview controls. Load
' copies the global GeneralSetting and GeneralMWSetting values into labels, text boxes, combos and
' check lists, and the dialog and list handlers change only those previews. Nothing reaches the
' globals until OK: SetGenSetting and SetMWSetting copy the previews back, SaveMyGeneralSetting
' persists them, and open report, order book and message windows are told to refresh. The column
' list and the form-level m_ColWidth array are kept index-aligned, so reordering must move both
' together. Cancel or Escape closes without writing any preview value back.
Option Strict Off
Option Explicit On
Imports Functions

Public Class frmMainSetting
    ''' <summary>
    ''' Column widths as strings, one per entry of lstColumnName and at the same index. getMWSetting
    ''' fills it, the up/down handlers swap entries alongside the list items, and SetMWSetting joins
    ''' it back into GeneralMWSetting.ColWidth.
    ''' </summary>
    Dim m_ColWidth() As String
    ''' <summary>
    ''' Default status-to-colour table; it supplies the status names listed in cmbRepWinStatus and
    ''' the fallback colour when the stored table has no entry for a status.
    ''' </summary>
    Dim m_OrderColors As New OrdReportColorSetting
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The colour pickers all share CD1. A chosen colour only changes the preview control, Cancel
    ''' leaves it as it was, and SetGenSetting later reads this label's BackColor as UpPriceColor.
    ''' </summary>
    Private Sub lblUpColor1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblUpColor1.Click
        Try
            CD1.FullOpen = True
            Dim DialogInfo As DialogResult = CD1.ShowDialog

            If DialogInfo <> Windows.Forms.DialogResult.Cancel Then
                lblUpColor1.BackColor = CD1.Color
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the up-price picker; this label's BackColor becomes DownPriceColor on OK.
    ''' </summary>
    Private Sub lblDownColor1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDownColor1.Click
        Try
            CD1.FullOpen = True
            Dim DialogInfo As DialogResult = CD1.ShowDialog

            If DialogInfo <> Windows.Forms.DialogResult.Cancel Then
                lblDownColor1.BackColor = CD1.Color
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Escape closes the same way as Cancel, so no pending preview change is written.
    ''' </summary>
    Private Sub frmMainSetting_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Order matters here: the combo items must exist before getGenSetting and FillOpenMethod set
    ''' SelectedIndex on them, and m_OrderColors must be filled before the status combo raises its
    ''' selection event.
    ''' </summary>
    Private Sub frmMainSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Short
        Try
            i = 0
            txtReportwinSetting.Text = g_OrderRequestCode
            txtMessageFont.Text = g_OrderRequestCode
            Me.Left = 200
            Me.Top = 100
            cmbReportWinlook.Items.Add("Type1")
            cmbReportWinlook.Items.Add("Type2")
            ' Replaces the field's initial instance with the default status/colour table.
            m_OrderColors = DefultSettingForOrdRepColor()

            For i = 0 To m_OrderColors.RowStatus.GetUpperBound(0)
                cmbRepWinStatus.Items.Add(m_OrderColors.RowStatus(i))
            Next
            ' Setting the index raises cmbRepWinStatus_SelectedIndexChanged; the lookup below then
            ' sets the preview from the stored colour when the first status is listed in the
            ' stored table.
            cmbRepWinStatus.SelectedIndex = 0
            txtReportwinSetting.Font = CType(GeneralSetting.OrdReportFont, Font)
            If System.Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, cmbRepWinStatus.Text) >= 0 Then
                txtReportwinSetting.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(System.Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, cmbRepWinStatus.Text))
            End If
            ' Type1 is only a starting value; getGenSetting overrides it from the stored
            ' ReportType.
            cmbReportWinlook.SelectedIndex = 0
            getGenSetting()
            getMWSetting()
            FillOpenMethod()
            ' For any client type other than 15 the other-settings tab is removed; SetGenSetting
            ' likewise writes BulkUploadTime only for type 15.
            If iClientType <> 15 Then
                TabControl1.Controls.Remove(tabpOtherSetting)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Both combos get the same six choices in the same order, so a list position maps directly to
    ''' a stored open option.
    ''' </summary>
    Private Sub FillOpenMethod()
        Dim strOpenMethod() As String
        Dim i As Short
        Try
            strOpenMethod = New String() {"Click", "Double Click", "Alt Click", "Alt + Shift Click", "Alt + Ctrl Click", "Alt + Shift + Ctrl Click"}
            For i = 0 To strOpenMethod.GetUpperBound(0)
                cmbOpenChartOn.Items.Add(strOpenMethod(i))
                cmbOpenMarketDepthOn.Items.Add(strOpenMethod(i))
            Next
            ' Stored options start at 1 while list positions start at 0, e.g. a stored 2 selects
            ' "Double Click" at index 1; SetMWSetting adds the 1 back.
            cmbOpenChartOn.SelectedIndex = GeneralMWSetting.OptionForChartOpen - 1
            cmbOpenMarketDepthOn.SelectedIndex = GeneralMWSetting.OptionForMarketDepthOpen - 1
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the market-watch previews and the column check list from GeneralMWSetting; the checked
    ''' state of each column comes from ColVisible.
    ''' </summary>
    Private Sub getMWSetting()
        Dim ColName() As String
        Dim ColAlignStatus() As String
        Dim ColWidth() As String
        Dim i As Short
        Dim iIndex As Integer = -1
        Try
            txtHeaderSetting.BackColor = GeneralMWSetting.HeaderBColor
            txtHeaderSetting.ForeColor = GeneralMWSetting.HeaderFColor
            txtHeaderSetting.Font = GeneralMWSetting.HeaderFont
            txtGridSetting.BackColor = GeneralMWSetting.GridBColor
            ' With no alternate colour stored (an empty Color), the even-row preview shows the
            ' normal grid back colour, and SetMWSetting will then save that colour as
            ' GridAlterColor.
            If GeneralMWSetting.GridAlterColor = Nothing Then
                lblBackColorForEvenRow.BackColor = GeneralMWSetting.GridBColor
            Else
                lblBackColorForEvenRow.BackColor = GeneralMWSetting.GridAlterColor
            End If

            txtGridSetting.ForeColor = GeneralMWSetting.GridFcolor
            txtGridSetting.Font = GeneralMWSetting.GridFont
            lblBackColorForEvenRow.ForeColor = GeneralMWSetting.GridFcolor
            lblBackColorForEvenRow.Font = GeneralMWSetting.GridFont
            ' The three comma lists are parallel by position. E.g. names "Symbol,Hair Cut,LTP",
            ' visibility "1,0,1", widths "80,40,60" give list rows Symbol and LTP, both checked,
            ' and m_ColWidth {"80","60",Nothing}.
            ColName = Split(GeneralMWSetting.ColumnName, ",")
            ColAlignStatus = Split(GeneralMWSetting.ColVisible, ",")
            ColWidth = Split(GeneralMWSetting.ColWidth, ",")
            ' Sized for every stored column, but iIndex only advances for listed ones, so when
            ' "Hair Cut" is skipped the trailing slot stays Nothing and is never read, because
            ' SetMWSetting stops at the list count.
            ReDim m_ColWidth(ColName.GetUpperBound(0))
            For i = 0 To ColName.GetUpperBound(0)
                ' A "Hair Cut" column is left out of the list, so it is also absent from the
                ' strings SetMWSetting rebuilds.
                If ColName(i) <> "Hair Cut" Then
                    iIndex = iIndex + 1
                    lstColumnName.Items.Add(ColName(i))
                    m_ColWidth(iIndex) = ColWidth(i)
                    If ColAlignStatus(i) = "1" Then
                        lstColumnName.SetItemChecked(iIndex, True)
                    Else
                        lstColumnName.SetItemChecked(iIndex, False)
                    End If
                End If
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the general-setting previews; SetGenSetting reads the same controls back in the
    ''' opposite direction.
    ''' </summary>
    Private Sub getGenSetting()
        Try
            lblUpColor1.BackColor = GeneralSetting.UpPriceColor
            chkBeepOnTradeCon.Checked = GeneralSetting.SoundOnTradeConfirmation
            chkSoundOnMarketStatus.Checked = GeneralSetting.BellOnMarketStatusChange
            lblDownColor1.BackColor = GeneralSetting.DownPriceColor
            quavotraLockTime.Text = CStr(GeneralSetting.TerminalLockTime)
            ' Only Odin maps to "Type2"; every other stored type shows as "Type1" and is saved
            ' back as TT5.
            If GeneralSetting.ReportType = ReportWindowType.Odin Then
                cmbReportWinlook.SelectedIndex = 1
            Else
                cmbReportWinlook.SelectedIndex = 0
            End If

            quavotraBulkUploadTime.Text = CStr(GeneralSetting.BulkUploadTime)
            txtIndicesFont.Font = CType(GeneralSetting.IndiceFont, Font)
            txtMessageFont.Font = CType(GeneralSetting.MessageWinFont, Font)
            ' The checkbox is the inverse of OrdReqColorSetting: ticked means status colours are
            ' off.
            chkRemoveColorSetting.Checked = Not GeneralSetting.OrdReqColorSetting
            chkNotDisOtherUserConfirmation.Checked = GeneralSetting.NotDisplayOtherConfirmation
            chkNotDisPreClientCode.Checked = GeneralSetting.DisPreviousClient
            chkNumericalOnReport.Checked = GeneralSetting.FormatedColumnOfReport
            ' SetGenSetting reads these checks by position 0 to 3, so this insertion order must
            ' match its order.
            lstBringOnTop.Items.Add("MarketDepth", GeneralSetting.MarketDepthOnTop)
            lstBringOnTop.Items.Add("Intra Day Chart", GeneralSetting.IntraDayChartOnTop)
            lstBringOnTop.Items.Add("Previous Day Chart", GeneralSetting.PreIntraChartOnTop)
            lstBringOnTop.Items.Add("History Chart", GeneralSetting.HistoryChartOnTop)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Only the keypad decimal key is touched here, and SuppressKeyPress is set to False for it;
    ''' every other key passes through unchanged.
    ''' </summary>
    Private Sub quavotraLockTime_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles quavotraLockTime.KeyDown
        Try
            If e.KeyCode = Keys.Decimal Then
                e.SuppressKeyPress = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Writes both setting groups into the globals, persists them, and then refreshes open windows,
    ''' which read the updated globals.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim intIndex As Integer
        Dim forderbook As frmOrderBook
        Try
            UserActionLog("frmMainSetting", "btnOK_Click", g_OrderRequestCode)
            SetGenSetting()
            SetMWSetting()
            SaveMyGeneralSetting()
            If Not fReports Is Nothing Then
                fReports.ChangeGridSetting()
            End If

            ' Every open order book except trade-book windows reapplies its grid settings.
            For intIndex = 0 To frmOrderBook.ActiveOrderBook.Count - 1
                forderbook = CType(frmOrderBook.ActiveOrderBook.Item(intIndex), frmOrderBook)
                If forderbook.WindowType <> OdinOrderOrTradeWin.TradeBook Then
                    forderbook.ChangeGridSetting()
                End If
            Next
            If Not frmMsg Is Nothing Then
                frmMsg.MessageFontSetting()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' Outside the Try, so the form closes even when an error was logged above.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the general-setting previews into GeneralSetting. It also triggers numeric formatting
    ''' on the reports window and the indices font update, both before SaveMyGeneralSetting runs.
    ''' </summary>
    Private Sub SetGenSetting()
        Dim iIndex As Integer = 0
        Try
            GeneralSetting.DownPriceColor = lblDownColor1.BackColor
            GeneralSetting.SoundOnTradeConfirmation = chkBeepOnTradeCon.Checked
            GeneralSetting.BellOnMarketStatusChange = chkSoundOnMarketStatus.Checked
            GeneralSetting.UpPriceColor = lblUpColor1.BackColor
            ' quavotraLockTime_Validated keeps this between 10 and 60 minutes.
            GeneralSetting.TerminalLockTime = CShort(quavotraLockTime.Text)
            GeneralSetting.IndiceFont = txtIndicesFont.Font
            GeneralSetting.OrdReportFont = txtReportwinSetting.Font
            GeneralSetting.MessageWinFont = txtMessageFont.Font
            ' Only the colour of the status currently selected in cmbRepWinStatus is written;
            ' other statuses keep their stored colours. A status missing from the stored table
            ' (index -1) is not added.
            If Not chkRemoveColorSetting.Checked Then
                GeneralSetting.OrdReqColorSetting = True
                iIndex = System.Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, cmbRepWinStatus.Text)
                If iIndex >= 0 Then
                    GeneralSetting.OrdRepColorSetting.RowColor(iIndex) = txtReportwinSetting.BackColor
                End If

            Else
                GeneralSetting.OrdReqColorSetting = False
            End If

            If iClientType = 15 Then
                ' quavotraBulkUploadTime_Validated keeps this between 50 and 800 milliseconds.
                GeneralSetting.BulkUploadTime = CInt(TextToDouble(quavotraBulkUploadTime.Text))
            End If
            GeneralSetting.NotDisplayOtherConfirmation = chkNotDisOtherUserConfirmation.Checked
            GeneralSetting.DisPreviousClient = chkNotDisPreClientCode.Checked
            ' Mapped by the visible text: "Type1" gives TT5 and anything else gives Odin, the
            ' reverse of the mapping in getGenSetting.
            GeneralSetting.ReportType = CType(IIf(cmbReportWinlook.Text = "Type1", ReportWindowType.TT5, ReportWindowType.Odin), ReportWindowType)
            GeneralSetting.FormatedColumnOfReport = chkNumericalOnReport.Checked
            If Not fReports Is Nothing Then
                fReports.ApplyNumericFormatOnOrderAndTrade()
            End If
            frmMDI.UpdateIndicesFont()
            ' Positions 0 to 3 match the order in which getGenSetting added the items.
            GeneralSetting.MarketDepthOnTop = lstBringOnTop.GetItemChecked(0)
            GeneralSetting.IntraDayChartOnTop = lstBringOnTop.GetItemChecked(1)
            GeneralSetting.PreIntraChartOnTop = lstBringOnTop.GetItemChecked(2)
            GeneralSetting.HistoryChartOnTop = lstBringOnTop.GetItemChecked(3)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the three comma lists from the check list in its current order, so moved columns
    ''' are saved in their new positions with their widths and visibility.
    ''' </summary>
    Private Sub SetMWSetting()
        Dim i As Short
        Try

            GeneralMWSetting.ColumnName = ""
            GeneralMWSetting.ColVisible = ""
            GeneralMWSetting.ColWidth = ""
            ' E.g. rows LTP (checked) and Symbol (unchecked) with widths "60","80" build
            ' "LTP,Symbol,", "1,0," and "60,80," before the trailing comma is trimmed.
            For i = 0 To lstColumnName.Items.Count - 1
                GeneralMWSetting.ColumnName = GeneralMWSetting.ColumnName & lstColumnName.Items.Item(i) & ","
                If lstColumnName.GetItemChecked(i) = True Then
                    GeneralMWSetting.ColVisible = GeneralMWSetting.ColVisible & "1" & ","
                Else
                    GeneralMWSetting.ColVisible = GeneralMWSetting.ColVisible & "0" & ","
                End If
                GeneralMWSetting.ColWidth = GeneralMWSetting.ColWidth & m_ColWidth(i) & ","
            Next
            ' Each pass appended a trailing comma, which these three calls remove; they need at
            ' least one list item.
            GeneralMWSetting.ColumnName = GeneralMWSetting.ColumnName.Substring(0, GeneralMWSetting.ColumnName.Length - 1)
            GeneralMWSetting.ColVisible = GeneralMWSetting.ColVisible.Substring(0, GeneralMWSetting.ColVisible.Length - 1)
            GeneralMWSetting.ColWidth = GeneralMWSetting.ColWidth.Substring(0, GeneralMWSetting.ColWidth.Length - 1)
            GeneralMWSetting.GridBColor = txtGridSetting.BackColor
            GeneralMWSetting.GridAlterColor = lblBackColorForEvenRow.BackColor
            GeneralMWSetting.GridFcolor = txtGridSetting.ForeColor
            GeneralMWSetting.GridFont = txtGridSetting.Font
            GeneralMWSetting.HeaderBColor = txtHeaderSetting.BackColor
            GeneralMWSetting.HeaderFColor = txtHeaderSetting.ForeColor
            GeneralMWSetting.HeaderFont = txtHeaderSetting.Font
            ' Adds back the 1 that FillOpenMethod subtracted, turning the list position into the
            ' option value.
            GeneralMWSetting.OptionForChartOpen = CType(cmbOpenChartOn.SelectedIndex + 1, OpenWindowOption)
            GeneralMWSetting.OptionForMarketDepthOpen = CType(cmbOpenMarketDepthOn.SelectedIndex + 1, OpenWindowOption)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnHeaderBackColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHeaderBackColor.Click
        Try
            CD1.FullOpen = True
            Dim DialogInfo As DialogResult = CD1.ShowDialog

            If DialogInfo <> Windows.Forms.DialogResult.Cancel Then
                txtHeaderSetting.BackColor = CD1.Color
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnHeaderTextColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHeaderTextColor.Click
        Try
            CD1.FullOpen = True
            Dim DialogInfo As DialogResult = CD1.ShowDialog

            If DialogInfo <> Windows.Forms.DialogResult.Cancel Then
                txtHeaderSetting.ForeColor = CD1.Color
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnGridTextColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGridTextColor.Click
        Try
            CD1.FullOpen = True
            Dim DialogInfo As DialogResult = CD1.ShowDialog

            If DialogInfo <> Windows.Forms.DialogResult.Cancel Then
                txtGridSetting.ForeColor = CD1.Color
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The dialog starts from the stored header font, not the preview's current font, so a second
    ''' pick before OK starts again from the saved font.
    ''' </summary>
    Private Sub btnHeaderFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHeaderFont.Click
        Try
            FontD1.Font = CType(GeneralMWSetting.HeaderFont, Font)
            Dim DialogInfo As DialogResult = FontD1.ShowDialog

            If DialogInfo <> Windows.Forms.DialogResult.Cancel Then
                txtHeaderSetting.Font = FontD1.Font
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Also seeded from the stored grid font rather than from the preview.
    ''' </summary>
    Private Sub btnGridFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGridFont.Click
        Try
            FontD1.Font = CType(GeneralMWSetting.GridFont, Font)
            Dim DialogInfo As DialogResult = FontD1.ShowDialog

            If DialogInfo <> Windows.Forms.DialogResult.Cancel Then
                txtGridSetting.Font = FontD1.Font
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected column one row up, swapping its width with the row above so m_ColWidth
    ''' stays aligned with the list. E.g. selecting row 2 swaps m_ColWidth(2) and m_ColWidth(1),
    ''' then reinserts the name at 1.
    ''' </summary>
    Private Sub btnUpcolumns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpcolumns.Click
        Dim i As Short
        Dim strWidth As String = ""

        Try
            If lstColumnName.SelectedIndex < 0 Then Return
            i = CType(lstColumnName.SelectedIndex, Int16)
            Dim Str As String = CStr(lstColumnName.SelectedItem)
            strWidth = m_ColWidth(i)
            m_ColWidth(i) = m_ColWidth(i - 1)
            m_ColWidth(i - 1) = strWidth
            ' Re-inserting adds the item unchecked, so the moved column's visibility tick is
            ' restored after the insert.
            Dim bChecked As Boolean = lstColumnName.GetItemChecked(i)
            lstColumnName.Items.RemoveAt(i)
            lstColumnName.Items.Insert(i - 1, Str)
            lstColumnName.SetItemChecked(i - 1, bChecked)
            lstColumnName.SelectedIndex = i - 1
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The top row disables Up and the bottom row disables Down; the move handlers index i - 1 and
    ''' i + 1 without their own bounds checks.
    ''' </summary>
    Private Sub lstColumnName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstColumnName.SelectedIndexChanged

        Try
            If lstColumnName.SelectedIndex = 0 Then
                btnUpcolumns.Enabled = False
                btndownColumns.Enabled = True
            ElseIf lstColumnName.SelectedIndex = lstColumnName.Items.Count - 1 Then
                btnUpcolumns.Enabled = True
                btndownColumns.Enabled = False
            Else
                btnUpcolumns.Enabled = True
                btndownColumns.Enabled = True
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of the up handler, swapping with the row below.
    ''' </summary>
    Private Sub btndownColumns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndownColumns.Click
        Dim i As Short
        Dim strWidth As String = ""
        Try

            If lstColumnName.SelectedIndex < 0 Then Return
            i = CType(lstColumnName.SelectedIndex, Short)
            Dim Str As String = CStr(lstColumnName.SelectedItem)
            strWidth = m_ColWidth(i)
            m_ColWidth(i) = m_ColWidth(i + 1)
            m_ColWidth(i + 1) = strWidth
            ' Re-inserting adds the item unchecked, so its checked state is saved here and
            ' restored after the insert.
            Dim bChecked As Boolean = lstColumnName.GetItemChecked(i)
            lstColumnName.Items.RemoveAt(i)
            lstColumnName.Items.Insert(i + 1, Str)
            lstColumnName.SetItemChecked(i + 1, bChecked)
            lstColumnName.SelectedIndex = i + 1
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs when focus leaves the box. Any value outside 10 to 60 minutes, e.g. 5 or 75, is
    ''' replaced with 10 and focus returns to the box.
    ''' </summary>
    Private Sub quavotraLockTime_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraLockTime.Validated
        Try
            If TextToDouble(quavotraLockTime.Text) < 10 Or TextToDouble(quavotraLockTime.Text) > 60 Then
                MsgBox("Terminal lock time cannot be less than 10 or greater than 60 minutes")
                quavotraLockTime.Text = CStr(10)
                quavotraLockTime.Focus()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Outside 50 to 800 the text reverts to the stored BulkUploadTime rather than to a fixed
    ''' value, e.g. entering 900 restores whatever was saved.
    ''' </summary>
    Private Sub quavotraBulkUploadTime_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraBulkUploadTime.Validated
        Try
            If TextToDouble(quavotraBulkUploadTime.Text) < 50 Or TextToDouble(quavotraBulkUploadTime.Text) > 800 Then
                MsgBox("Terminal lock time can not be less then 50 and greater then 800 millisecond")
                quavotraBulkUploadTime.Text = CStr(GeneralSetting.BulkUploadTime)
                quavotraBulkUploadTime.Focus()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Seeded from the preview's current font, so repeated picks build on the last choice.
    ''' </summary>
    Private Sub txtIndicesFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIndicesFont.Click
        Try
            FontD1.Font = CType(txtIndicesFont.Font, Font)
            Dim DialogInfo As DialogResult = FontD1.ShowDialog

            If DialogInfo <> Windows.Forms.DialogResult.Cancel Then
                txtIndicesFont.Font = FontD1.Font
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnReportFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReportFont.Click
        Try
            FontD1.Font = CType(txtReportwinSetting.Font, Font)
            Dim DialogInfo As DialogResult = FontD1.ShowDialog

            If DialogInfo <> Windows.Forms.DialogResult.Cancel Then
                txtReportwinSetting.Font = FontD1.Font
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The colour picked here applies to the status selected in cmbRepWinStatus; on OK
    ''' SetGenSetting stores it under that status.
    ''' </summary>
    Private Sub txtReportwinSetting_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtReportwinSetting.DoubleClick
        Try
            CD1.FullOpen = True
            Dim DialogInfo As DialogResult = CD1.ShowDialog

            If DialogInfo <> Windows.Forms.DialogResult.Cancel Then
                txtReportwinSetting.BackColor = CD1.Color
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Switching status shows the stored colour for that status when the stored table lists it,
    ''' otherwise the default colour from m_OrderColors. A colour picked for the previous status but
    ''' not yet saved is not kept.
    ''' </summary>
    Private Sub cmbRepWinStatus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRepWinStatus.SelectedIndexChanged
        Try
            If Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, cmbRepWinStatus.Text) >= 0 Then
                txtReportwinSetting.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(System.Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, cmbRepWinStatus.Text))
            Else
                txtReportwinSetting.BackColor = m_OrderColors.RowColor(System.Array.IndexOf(m_OrderColors.RowStatus, cmbRepWinStatus.Text))
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnMessageFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMessageFont.Click
        Try
            FontD1.Font = CType(txtMessageFont.Font, Font)
            Dim DialogInfo As DialogResult = FontD1.ShowDialog

            If DialogInfo <> Windows.Forms.DialogResult.Cancel Then
                txtMessageFont.Font = FontD1.Font
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Picks the alternate even-row colour; SetMWSetting saves it as GridAlterColor.
    ''' </summary>
    Private Sub lblBackColorForEvenRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblBackColorForEvenRow.Click
        Try
            CD1.FullOpen = True
            Dim DialogInfo As DialogResult = CD1.ShowDialog

            If DialogInfo <> Windows.Forms.DialogResult.Cancel Then
                lblBackColorForEvenRow.BackColor = CD1.Color
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Picks the grid back colour; SetMWSetting saves it as GridBColor.
    ''' </summary>
    Private Sub txtGridSetting_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGridSetting.Click
        Try
            CD1.FullOpen = True
            Dim DialogInfo As DialogResult = CD1.ShowDialog

            If DialogInfo <> Windows.Forms.DialogResult.Cancel Then
                txtGridSetting.BackColor = CD1.Color
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
