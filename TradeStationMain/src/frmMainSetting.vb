' Lets the user view and edit display and behaviour preferences held in the shared GeneralSetting
' and GeneralMWSetting objects. On load, the saved values are copied into preview controls:
' coloured labels, sample text boxes, check boxes, combo boxes and two list boxes. The colour,
' font and column-order handlers change only those previews and the m_ColWidth array, so nothing
' shared is touched until OK. OK copies every preview back into the two settings objects, persists
' them with SaveMyGeneralSetting, then asks the open report and MDI windows to refresh. Cancel or
' Escape closes the form without writing anything.
Imports Functions.MyFunc

Public Class frmMainSetting

    ''' <summary>
    ''' Column widths for the market watch grid, kept at the same indexes as the items in
    ''' lstColumnName. It is filled by getMWSetting and swapped in step with the list by the up/down
    ''' buttons, so a width always follows its column.
    ''' </summary>
    Dim m_ColWidth As String()
    ''' <summary>
    ''' Replaced in Load by the defaults from DefultSettingForOrdRepColor. It supplies the statuses
    ''' listed in cmbRepWinStatus and the fallback colour when GeneralSetting has no entry for a
    ''' status.
    ''' </summary>
    Private m_OrderColors As New OrdReportColorSetting

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Color pickers share the dialog CD1; FullOpen shows the custom-colour area. Cancel leaves the
    ''' preview as it was, and the chosen colour reaches GeneralSetting only through SetGenSetting
    ''' on OK.
    ''' </summary>
    Private Sub lblUpColor1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblUpColor1.Click
        Try
            CD1.FullOpen = True
            If CD1.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            Else
                lblUpColor1.BackColor = CD1.Color
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub lblDownColor1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDownColor1.Click
        Try
            CD1.FullOpen = True
            If CD1.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            Else
                lblDownColor1.BackColor = CD1.Color
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Escape closes the form the same way Cancel does, so edited previews are discarded.
    ''' </summary>
    Private Sub frmMainSetting_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.Escape Then
                Me.Close()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmMainSetting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim intCount As Int16 = 0

            ' Clients cannot see these two check boxes, but SetGenSetting still writes their
            ' Checked values back, so their loaded values are saved unchanged.
            If GlobalParam.UserRole = UserRole.Client Then
                chkNotDisPreClientCode.Visible = False
                chkNotDisOtherUserConfirmation.Visible = False
            End If

            txtReportwinSetting.Text = g_OrderRequestCode
            txtMessageFont.Text = g_OrderRequestCode

            Me.Left = 200
            Me.Top = 100
            cmbReportWinlook.Items.Add("Type1")

            ' The defaults must be loaded before the status combo is filled, because the loop
            ' below reads their RowStatus array.
            m_OrderColors = DefultSettingForOrdRepColor()

            ' Index 2 of RowStatus is never offered in the combo. For example, with five statuses
            ' the combo gets entries 0, 1, 3 and 4.
            For intCount = 0 To m_OrderColors.RowStatus.GetUpperBound(0)
                If intCount = 2 Then Continue For
                cmbRepWinStatus.Items.Add(m_OrderColors.RowStatus(intCount))
            Next

            ' Setting SelectedIndex raises cmbRepWinStatus_SelectedIndexChanged, which already
            ' sets the preview colour. The check below repeats that step for the first status.
            cmbRepWinStatus.SelectedIndex = 0
            txtReportwinSetting.Font = GeneralSetting.OrdReportFont
            ' A status missing from GeneralSetting.OrdRepColorSetting.RowStatus keeps the default colour.
            If Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, cmbRepWinStatus.Text) >= 0 Then
                txtReportwinSetting.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, cmbRepWinStatus.Text))
            End If
            cmbReportWinlook.SelectedIndex = 0

            ' getGenSetting runs after the report-look combo is filled, because it sets
            ' SelectedIndex = 0 on that combo, which needs at least one item.
            getGenSetting()
            getMWSetting()
            FillOpenMethod()
            ' Any role other than SupperUser loses the other-settings tab. SetGenSetting likewise
            ' saves BulkUploadTime only for SupperUser.
            If GlobalParam.UserRole <> UserRole.SupperUser Then
                TabControl1.Controls.Remove(tabpOtherSetting)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Fills both open-method combos with the same six choices in a fixed order. The saved options
    ''' are 1-based, so a stored value of 2 selects index 1, "Double Click". SetMWSetting adds 1
    ''' back, so the order of this array must match what the stored numbers mean.
    ''' </summary>
    Private Sub FillOpenMethod()
        Try
            Dim strMethod As String() = New String() {"Click", "Double Click", "Alt Click", "Alt + Shift Click", "Alt + Ctrl Click", "Alt + Shift + Ctrl Click"}
            Dim sh As Int16
            For sh = 0 To CInt(strMethod.GetUpperBound(0))
                cmbOpenChartOn.Items.Add(strMethod(sh))
                cmbOpenMarketDepthOn.Items.Add(strMethod(sh))
            Next
            cmbOpenChartOn.SelectedIndex = GeneralMWSetting.OptionForChartOpen - 1
            cmbOpenMarketDepthOn.SelectedIndex = GeneralMWSetting.OptionForMarketDepthOpen - 1
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the market watch header and grid previews and the column list from GeneralMWSetting.
    ''' ColumnName, ColVisible and ColWidth are parallel comma-separated strings, read here by
    ''' position.
    ''' </summary>
    Private Sub getMWSetting()
        Dim strColName As String(), strColVisible As String(), i As Int16, intAvail As Integer = -1
        Try

            txtHeaderSetting.BackColor = GeneralMWSetting.HeaderBColor
            txtHeaderSetting.ForeColor = GeneralMWSetting.HeaderFColor
            txtHeaderSetting.Font = GeneralMWSetting.HeaderFont

            txtGridSetting.BackColor = GeneralMWSetting.GridBColor
            ' An alternate colour equal to Nothing (Color.Empty) shows the even-row preview in the
            ' normal grid colour. On OK, SetMWSetting stores the label colour, so the saved
            ' alternate colour is no longer empty.
            If GeneralMWSetting.GridAlterColor = Nothing Then
                lblBackColorForEvenRow.BackColor = GeneralMWSetting.GridBColor
            Else
                lblBackColorForEvenRow.BackColor = GeneralMWSetting.GridAlterColor
            End If
            txtGridSetting.ForeColor = GeneralMWSetting.GridFcolor
            txtGridSetting.Font = GeneralMWSetting.GridFont
            lblBackColorForEvenRow.ForeColor = GeneralMWSetting.GridFcolor
            lblBackColorForEvenRow.Font = GeneralMWSetting.GridFont

            strColName = Split(GeneralMWSetting.ColumnName, ",")
            strColVisible = Split(GeneralMWSetting.ColVisible, ",")
            Dim strColWidth() As String = Split(GeneralMWSetting.ColWidth, ",")
            ' The array is sized for every stored column. Skipping "Hair Cut" leaves the last slot
            ' Nothing, and SetMWSetting only reads as many slots as the list has items.
            ReDim m_ColWidth(strColName.GetUpperBound(0))
            For i = 0 To CInt(strColName.GetUpperBound(0))
                ' intAvail counts only the columns actually added, so list indexes and m_ColWidth
                ' indexes stay aligned. For "A,Hair Cut,B" with widths "10,20,30", the list holds
                ' A and B, and m_ColWidth holds 10 and 30 at indexes 0 and 1. Because the list is
                ' what gets saved, "Hair Cut" is left out of the stored column strings after OK.
                If strColName(i) = "Hair Cut" Then Continue For
                intAvail = intAvail + 1
                lstColumnName.Items.Add(strColName(i))
                m_ColWidth(intAvail) = strColWidth(i)
                ' Only the exact text "1" counts as visible; any other value leaves the column
                ' unchecked.
                If strColVisible(i) = "1" Then
                    lstColumnName.SetItemChecked(intAvail, True)
                Else
                    lstColumnName.SetItemChecked(intAvail, False)
                End If
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Copies GeneralSetting into the general-tab controls. chkRemoveColorSetting is the inverse of
    ''' OrdReqColorSetting, and SetGenSetting applies the same inversion when saving.
    ''' </summary>
    Private Sub getGenSetting()
        Try

            lblUpColor1.BackColor = GeneralSetting.UpPriceColor
            chkBeepOnTradeCon.Checked = GeneralSetting.SoundOnTradeConfirmation
            chkSoundOnMarketStatus.Checked = GeneralSetting.BellOnMarketStatusChange
            lblDownColor1.BackColor = GeneralSetting.DownPriceColor

            cmbReportWinlook.SelectedIndex = 0
            cmbOrderLook.SelectedIndex = 0
            quavotraBulkUploadTime.Text = GeneralSetting.BulkUploadTime
            txtIndicesFont.Font = GeneralSetting.IndiceFont
            txtMessageFont.Font = GeneralSetting.MessageWinFont

            chkRemoveColorSetting.Checked = GeneralSetting.OrdReqColorSetting = False
            chkNotDisOtherUserConfirmation.Checked = GeneralSetting.NotDisplayOtherConfirmation
            chkNotDisPreClientCode.Checked = GeneralSetting.DisPreviousClient
            chkNumericalOnReport.Checked = GeneralSetting.FormatedColumnOfReport

            ' The order of these Add calls fixes the indexes 0 to 4 that SetGenSetting reads with
            ' GetItemChecked. Adding, removing or reordering an item here means changing those
            ' indexes too.
            lstBringOnTop.Items.Add("CombineSnapWindow", GeneralSetting.CombineSnapWindowOnTop)
            chkMDnGrfOnEnter.Checked = GeneralSetting.OpenMDAndChartOnEnter
            lstBringOnTop.Items.Add("MarketDepth", GeneralSetting.MarketDepthOnTop)
            lstBringOnTop.Items.Add("Intra Day Chart", GeneralSetting.IntraDayChartOnTop)
            lstBringOnTop.Items.Add("Previous Day Chart", GeneralSetting.PreIntraChartOnTop)
            lstBringOnTop.Items.Add("History Chart", GeneralSetting.HistoryChartOnTop)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub quavotraLockTime_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try
            If e.KeyCode = Keys.Decimal Then
                e.SuppressKeyPress = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters: the controls are copied into both settings objects before
    ''' SaveMyGeneralSetting persists them, and only then are the open windows told to reapply them.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Call UserActionLog("frmMainSetting", "btnOK_Click", g_OrderRequestCode)
            Call SetGenSetting()
            Call SetMWSetting()
            Call SaveMyGeneralSetting()
            If fReports IsNot Nothing Then
                fReports.ChangeGridSetting()
            End If
            If frmMDI IsNot Nothing Then
                frmMDI.MessageFontSetting()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' Close sits outside the Try, so the form closes even when saving throws and the error is
        ' only logged.
        Me.Close()
    End Sub

    Private Sub SetGenSetting()
        Try

            Dim intIndex As Int32 = 0
            GeneralSetting.DownPriceColor = lblDownColor1.BackColor
            GeneralSetting.SoundOnTradeConfirmation = chkBeepOnTradeCon.Checked
            GeneralSetting.BellOnMarketStatusChange = chkSoundOnMarketStatus.Checked
            GeneralSetting.UpPriceColor = lblUpColor1.BackColor
            GeneralSetting.IndiceFont = txtIndicesFont.Font
            GeneralSetting.OrdReportFont = txtReportwinSetting.Font
            GeneralSetting.MessageWinFont = txtMessageFont.Font
            ' Only the colour for the status shown at OK time is stored. Picking another status
            ' reloads the preview from GeneralSetting, so a colour edited for an earlier status is
            ' dropped unless it is saved first. A status not found in GeneralSetting stores
            ' nothing.
            If chkRemoveColorSetting.Checked = False Then
                GeneralSetting.OrdReqColorSetting = True
                intIndex = Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, cmbRepWinStatus.Text)
                If intIndex >= 0 Then
                    GeneralSetting.OrdRepColorSetting.RowColor(intIndex) = txtReportwinSetting.BackColor
                End If
            Else
                GeneralSetting.OrdReqColorSetting = False
            End If
            If GlobalParam.UserRole = UserRole.SupperUser Then
                ' The text is converted with TextToDouble and then CInt.
                ' quavotraBulkUploadTime_Validated keeps the value between 50 and 800 before this
                ' point.
                GeneralSetting.BulkUploadTime = CInt(TextToDouble(quavotraBulkUploadTime.Text))
            End If
            GeneralSetting.NotDisplayOtherConfirmation = chkNotDisOtherUserConfirmation.Checked
            GeneralSetting.DisPreviousClient = chkNotDisPreClientCode.Checked
            ' "Type1" maps to TT5; any other text in the combo maps to Odin.
            GeneralSetting.ReportType = IIf(cmbReportWinlook.Text = "Type1", ReportWindowType.TT5, ReportWindowType.Odin)
            GeneralSetting.FormatedColumnOfReport = chkNumericalOnReport.Checked
            ' The open report window is told to reapply numeric formatting right away, using the
            ' FormatedColumnOfReport value set just above.
            If fReports IsNot Nothing Then
                fReports.ApplyNumericFormatOnOrderAndTrade()
            End If
            GeneralSetting.CombineSnapWindowOnTop = lstBringOnTop.GetItemChecked(0)
            GeneralSetting.MarketDepthOnTop = lstBringOnTop.GetItemChecked(1)
            GeneralSetting.IntraDayChartOnTop = lstBringOnTop.GetItemChecked(2)
            GeneralSetting.PreIntraChartOnTop = lstBringOnTop.GetItemChecked(3)
            GeneralSetting.HistoryChartOnTop = lstBringOnTop.GetItemChecked(4)
            GeneralSetting.WindowType = IIf(cmbOrderLook.SelectedIndex = 0, OrderWindowType.InstantOrder, OrderWindowType.InstantOrder)
            GeneralSetting.OpenMDAndChartOnEnter = chkMDnGrfOnEnter.Checked
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the three parallel comma-separated column strings from the current list order and
    ''' check states, with widths taken from m_ColWidth at the same index. For a list A (checked), B
    ''' (unchecked) with widths 10 and 30, the result is "A,B", "1,0" and "10,30".
    ''' </summary>
    Private Sub SetMWSetting()
        Try
            Dim i As Int16

            GeneralMWSetting.ColumnName = ""
            GeneralMWSetting.ColVisible = ""
            GeneralMWSetting.ColWidth = ""
            For i = 0 To CInt(lstColumnName.Items.Count - 1)
                GeneralMWSetting.ColumnName &= lstColumnName.Items(i) & ","
                If lstColumnName.GetItemChecked(i) Then
                    GeneralMWSetting.ColVisible &= "1" & ","
                Else
                    GeneralMWSetting.ColVisible &= "0" & ","
                End If
                GeneralMWSetting.ColWidth &= m_ColWidth(i) & ","
            Next

            'Remove last comma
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
            ' Converts the 0-based combo index back to the 1-based option numbers read by
            ' FillOpenMethod.
            GeneralMWSetting.OptionForChartOpen = cmbOpenChartOn.SelectedIndex + 1
            GeneralMWSetting.OptionForMarketDepthOpen = cmbOpenMarketDepthOn.SelectedIndex + 1
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnHeaderBackColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHeaderBackColor.Click
        Try
            CD1.FullOpen = True
            If CD1.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            Else
                txtHeaderSetting.BackColor = CD1.Color
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnHeaderTextColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHeaderTextColor.Click
        Try
            CD1.FullOpen = True
            If CD1.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            Else
                txtHeaderSetting.ForeColor = CD1.Color
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnGridTextColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGridTextColor.Click
        Try
            CD1.FullOpen = True
            If CD1.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            Else
                txtGridSetting.ForeColor = CD1.Color
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The font dialog starts from the saved header font, not from the preview. A second pick in
    ''' the same visit therefore starts from the stored font.
    ''' </summary>
    Private Sub btnHeaderFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHeaderFont.Click
        Try
            FontD1.Font = GeneralMWSetting.HeaderFont
            If FontD1.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            Else
                txtHeaderSetting.Font = FontD1.Font
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnGridFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGridFont.Click
        Try
            FontD1.Font = GeneralMWSetting.GridFont
            If FontD1.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            Else
                txtGridSetting.Font = FontD1.Font
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected column up one place, swapping its width with the column above so widths
    ''' stay matched to their columns. The check state is read before RemoveAt because removing the
    ''' item drops it. lstColumnName_SelectedIndexChanged disables this button at index 0, which
    ''' keeps i - 1 in range.
    ''' </summary>
    Private Sub btnUpcolumns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpcolumns.Click
        Dim strColName As String, i As Int16, strWidth As String = ""
        Try
            If lstColumnName.SelectedIndex < 0 Then Exit Sub
            i = lstColumnName.SelectedIndex
            strColName = lstColumnName.SelectedItem
            strWidth = m_ColWidth(i)
            m_ColWidth(i) = m_ColWidth(i - 1)
            m_ColWidth(i - 1) = strWidth
            Dim bChecked As Boolean = lstColumnName.GetItemChecked(i)
            lstColumnName.Items.RemoveAt(i)
            lstColumnName.Items.Insert(i - 1, strColName)
            lstColumnName.SetItemChecked(i - 1, bChecked)
            lstColumnName.SelectedIndex = i - 1
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Turns the move buttons on or off by position, so Up is disabled on the first item and Down
    ''' on the last.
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
    ''' Mirror of btnUpcolumns_Click: swaps the width with the next column, keeps the check state
    ''' and reselects the moved item.
    ''' </summary>
    Private Sub btndownColumns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndownColumns.Click
        Dim strColName As String, i As Int16, strWidth As String = ""
        Try
            If lstColumnName.SelectedIndex < 0 Then Exit Sub
            i = lstColumnName.SelectedIndex
            strColName = lstColumnName.SelectedItem
            strWidth = m_ColWidth(i)
            m_ColWidth(i) = m_ColWidth(i + 1)
            m_ColWidth(i + 1) = strWidth
            Dim bChecked As Boolean = lstColumnName.GetItemChecked(i)
            lstColumnName.Items.RemoveAt(i)
            lstColumnName.Items.Insert(i + 1, strColName)
            lstColumnName.SetItemChecked(i + 1, bChecked)
            lstColumnName.SelectedIndex = i + 1
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A value outside 50 to 800 is reverted to the saved BulkUploadTime, and the focus goes back
    ''' to the box. For example, entering 30 shows the message and restores the stored value.
    ''' </summary>
    Private Sub quavotraBulkUploadTime_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraBulkUploadTime.Validated
        Try
            If TextToDouble(quavotraBulkUploadTime.Text) < 50 Or TextToDouble(quavotraBulkUploadTime.Text) > 800 Then
                MsgBox("Terminal lock time can not be less then 50 and greater then 800 millisecond", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Trade Station")
                quavotraBulkUploadTime.Text = GeneralSetting.BulkUploadTime
                quavotraBulkUploadTime.Focus()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub txtIndicesFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtIndicesFont.Click
        Try
            FontD1.Font = txtIndicesFont.Font
            If FontD1.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            Else
                txtIndicesFont.Font = FontD1.Font
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnReportFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReportFont.Click
        Try
            FontD1.Font = txtReportwinSetting.Font
            If FontD1.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            Else
                txtReportwinSetting.Font = FontD1.Font
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub txtReportwinSetting_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtReportwinSetting.DoubleClick
        Try
            CD1.FullOpen = True
            If CD1.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            Else
                txtReportwinSetting.BackColor = CD1.Color
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the saved colour for the status when GeneralSetting lists it; otherwise it falls back
    ''' to the default colour from m_OrderColors.
    ''' </summary>
    Private Sub cmbRepWinStatus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRepWinStatus.SelectedIndexChanged
        Try
            If Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, cmbRepWinStatus.Text) >= 0 Then
                txtReportwinSetting.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, cmbRepWinStatus.Text))
            Else
                txtReportwinSetting.BackColor = m_OrderColors.RowColor(Array.IndexOf(m_OrderColors.RowStatus, cmbRepWinStatus.Text))
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnMessageFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMessageFont.Click
        Try
            FontD1.Font = txtMessageFont.Font
            If FontD1.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            Else
                txtMessageFont.Font = FontD1.Font
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub lblBackColorForEvenRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblBackColorForEvenRow.Click
        Try
            CD1.FullOpen = True
            If CD1.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            Else
                lblBackColorForEvenRow.BackColor = CD1.Color
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub txtGridSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGridSetting.Click
        Try
            CD1.FullOpen = True
            If CD1.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            Else
                txtGridSetting.BackColor = CD1.Color
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' From the first click onward, a single click toggles an item's check box instead of only
    ''' selecting it.
    ''' </summary>
    Private Sub lstBringOnTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstBringOnTop.Click
        Try
            lstBringOnTop.CheckOnClick = True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The button is hidden only when WebSerMethod.ResetPLM returns True. A False result leaves it
    ''' visible so the reset can be tried again.
    ''' </summary>
    Private Sub btnPLM_Click(sender As Object, e As EventArgs) Handles btnPLM.Click
        Try
            If WebSerMethod.ResetPLM Then
                MsgBox("You have reset your PLM", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Trade Station")
                btnPLM.Visible = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
