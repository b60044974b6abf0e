' Part of a scrip-entry user control. It resets and re-lays out the entry controls when the
' exchange segment changes, and it loads expiries for option segments by building a filter
' condition per exchange and segment and passing it to GetDistinctExpiry. It also looks up a
' scrip's series in the shared g_ScripInHash table. The segment handler clears
' m_LastExpiryFillSQL, m_LastStrikeFillSQL and TypedName, so no earlier exchange or segment's
' values remain when the new segment's controls are filled. FillExpiryAndStrikeRate brackets its
' work with the m_bInCondition flag.
Partial Public Class ScripAdd
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Runs on every segment change. It first clears shared state and the strike list, then
    ''' branches on exchange text and segment text. Each branch empties its own name box and chains
    ''' positions left to right: each control's Left is the previous control's Left plus its Width
    ''' plus 5, which leaves a 5-pixel gap. For example, if cmbExchType has Left 100 and Width 80,
    ''' the name box starts at 185.
    ''' </summary>
    Private Sub cmbExchType_SelectedIndexChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbExchType.SelectedIndexChanged
        Try
            LblMsg.Text = ""
            m_LastExpiryFillSQL = ""
            m_LastStrikeFillSQL = ""
            HideUIhideControls()
            TypedName = ""
            ' DataSource must be set to Nothing before Items.Clear, because WinForms throws when
            ' the Items of a data-bound ComboBox are modified.
            CmbStrikeRate.DataSource = Nothing
            CmbStrikeRate.Items.Clear()
            If CmbExch.Text = "NSE" Then
                If cmbExchType.Text = "Equity" Then
                    CmbExpiry.DataSource = Nothing
                    CmbExpiry.Items.Clear()
                    TxtScripNameCash.Text = ""
                    CmbSeries.Items.Clear()
                    ' Equity uses fixed widths of 204 and 47 so that the series combo fits beside
                    ' the name box. CmdAdd is given the same Left as TxtScripCode rather than
                    ' being placed after it.
                    TxtScripNameCash.Width = 204
                    CmbSeries.Width = 47
                    TxtScripNameCash.Left = cmbExchType.Left + cmbExchType.Width + 5
                    CmbSeries.Left = TxtScripNameCash.Left + TxtScripNameCash.Width + 5
                    TxtScripCode.Left = CmbSeries.Left + CmbSeries.Width + 5
                    CmdAdd.Left = TxtScripCode.Left
                ElseIf cmbExchType.Text.ToUpper = "CurrFut".ToUpper Then
                    TxtScriNameCurr.Text = ""
                    CmbExpiry.DataSource = Nothing
                    CmbExpiry.Items.Clear()
                    TxtScriNameCurr.Left = cmbExchType.Left + cmbExchType.Width + 5
                    CmbExpiry.Left = TxtScriNameCurr.Left + TxtScriNameCurr.Width + 5
                    TxtScripCode.Left = CmbExpiry.Left + CmbExpiry.Width + 5
                    CmdAdd.Left = TxtScripCode.Left
                ElseIf cmbExchType.Text.ToUpper = "CurrOpt".ToUpper Then
                    TxtScriNameCurr.Text = ""
                    TypedName = ""
                    CmbExpiry.DataSource = Nothing
                    CmbExpiry.Items.Clear()
                    ' Currency options also empty the option-type list. The NSE Options branch
                    ' below leaves that list as it is.
                    CmbOptionType.Items.Clear()
                    TxtScriNameCurr.Left = cmbExchType.Left + cmbExchType.Width + 5
                    CmbOptionType.Left = TxtScriNameCurr.Left + TxtScriNameCurr.Width + 5
                    CmbExpiry.Left = CmbOptionType.Left + CmbOptionType.Width + 5
                    CmbStrikeRate.Left = CmbExpiry.Left + CmbExpiry.Width + 5
                    TxtScripCode.Left = CmbStrikeRate.Left + CmbStrikeRate.Width + 5
                    CmdAdd.Left = TxtScripCode.Left
                ElseIf cmbExchType.Text = "MutualFund" Then
                    TxtMFScripNameNse.Text = ""
                    CmbSeries.Items.Clear()
                    ' Mutual funds widen the series combo to 120, against 47 for equity.
                    CmbSeries.Width = 120
                    TxtMFScripNameNse.Left = cmbExchType.Left + cmbExchType.Width + 5
                    CmbSeries.Left = TxtMFScripNameNse.Left + TxtMFScripNameNse.Width + 5
                    TxtScripCode.Left = CmbSeries.Left + CmbSeries.Width + 5
                    CmdAdd.Left = TxtScripCode.Left
                ElseIf cmbExchType.Text = "Options" Then
                    TxtDerivScripName.Text = ""
                    TypedName = ""
                    CmbExpiry.DataSource = Nothing
                    CmbExpiry.Items.Clear()
                    TxtDerivScripName.Left = cmbExchType.Left + cmbExchType.Width + 5
                    CmbOptionType.Left = TxtDerivScripName.Left + TxtDerivScripName.Width + 5
                    CmbExpiry.Left = CmbOptionType.Left + CmbOptionType.Width + 5
                    CmbStrikeRate.Left = CmbExpiry.Left + CmbExpiry.Width + 5
                    TxtScripCode.Left = CmbStrikeRate.Left + CmbStrikeRate.Width + 5
                    CmdAdd.Left = TxtScripCode.Left
                Else
                    ' Any other NSE segment puts the contract-type combo first and the name box
                    ' after it.
                    CmbExpiry.DataSource = Nothing
                    CmbExpiry.Items.Clear()
                    TypedName = ""
                    TxtDerivScripName.Text = ""
                    cmbContractType.Left = cmbExchType.Left + cmbExchType.Width + 5
                    ' With contract type 0, the plain name box follows the contract combo.
                    ' Otherwise the spread name box takes that place and the contract type is
                    ' reset to 0. Either way the expiry combo is placed after TxtDerivScripName.
                    If cmbContractType.SelectedIndex = 0 Then
                        TxtDerivScripName.Left = cmbContractType.Left + cmbContractType.Width + 5
                    Else
                        txtFOSpreadScripName.Left = cmbContractType.Left + cmbContractType.Width + 5
                        cmbContractType.SelectedIndex = 0
                    End If
                    CmbExpiry.Left = TxtDerivScripName.Left + TxtDerivScripName.Width + 5
                    TxtScripCode.Left = CmbExpiry.Left + CmbExpiry.Width + 5
                    CmdAdd.Left = TxtScripCode.Left
                End If
            ElseIf CmbExch.Text = "BSE" Then
                If cmbExchType.Text = "Equity" Then
                    TxtScripNameBse.Text = ""
                    CmbSeries.Items.Clear()
                    TxtScripNameBse.Width = 204
                    CmbSeries.Width = 47
                    TxtScripNameBse.Left = cmbExchType.Left + cmbExchType.Width + 5
                    CmbSeries.Left = TxtScripNameBse.Left + TxtScripNameBse.Width + 5
                    TxtScripCode.Left = CmbSeries.Left + CmbSeries.Width + 5
                    CmdAdd.Left = TxtScripCode.Left
                ElseIf cmbExchType.Text = "Options" Then
                    txtBSEDeriv.Text = ""
                    CmbExpiry.DataSource = Nothing
                    CmbExpiry.Items.Clear()
                    ' BSE options place CmdAdd directly after the strike combo and do not move
                    ' TxtScripCode.
                    txtBSEDeriv.Left = cmbExchType.Left + cmbExchType.Width + 5
                    CmbOptionType.Left = txtBSEDeriv.Left + txtBSEDeriv.Width + 5
                    CmbExpiry.Left = CmbOptionType.Left + CmbOptionType.Width + 5
                    CmbStrikeRate.Left = CmbExpiry.Left + CmbExpiry.Width + 5
                    CmdAdd.Left = CmbStrikeRate.Left + CmbStrikeRate.Width + 5
                ElseIf cmbExchType.Text = "Futures" Then
                    txtBSEDeriv.Text = ""
                    CmbExpiry.DataSource = Nothing
                    CmbExpiry.Items.Clear()
                    cmbContractType.Left = cmbExchType.Left + cmbExchType.Width + 5
                    If cmbContractType.SelectedIndex = 0 Then
                        txtBSEDeriv.Left = cmbContractType.Left + cmbContractType.Width + 5
                    Else
                        txtFOSpreadScripName.Left = cmbContractType.Left + cmbContractType.Width + 5
                        cmbContractType.SelectedIndex = 0
                    End If
                    ' The expiry combo follows txtBSEDeriv whichever contract type was selected,
                    ' and CmdAdd follows the expiry combo.
                    CmbExpiry.Left = txtBSEDeriv.Left + txtBSEDeriv.Width + 5
                    CmdAdd.Left = CmbExpiry.Left + CmbExpiry.Width + 5

                ElseIf cmbExchType.Text.ToUpper = "CurrFut".ToUpper Then
                    txtScripNameBseCurr.Text = ""
                    CmbExpiry.DataSource = Nothing
                    CmbExpiry.Items.Clear()
                    txtScripNameBseCurr.Left = cmbExchType.Left + cmbExchType.Width + 5
                    CmbExpiry.Left = txtScripNameBseCurr.Left + txtScripNameBseCurr.Width + 5
                    TxtScripCode.Left = CmbExpiry.Left + CmbExpiry.Width + 5
                    CmdAdd.Left = TxtScripCode.Left
                ElseIf cmbExchType.Text.ToUpper = "CurrOpt".ToUpper Then
                    txtScripNameBseCurr.Text = ""
                    TypedName = ""
                    CmbExpiry.DataSource = Nothing
                    CmbExpiry.Items.Clear()
                    CmbOptionType.Items.Clear()
                    txtScripNameBseCurr.Left = cmbExchType.Left + cmbExchType.Width + 5
                    CmbOptionType.Left = txtScripNameBseCurr.Left + txtScripNameBseCurr.Width + 5
                    CmbExpiry.Left = CmbOptionType.Left + CmbOptionType.Width + 5
                    CmbStrikeRate.Left = CmbExpiry.Left + CmbExpiry.Width + 5
                    TxtScripCode.Left = CmbStrikeRate.Left + CmbStrikeRate.Width + 5
                    CmdAdd.Left = TxtScripCode.Left
                Else
                    ' Every BSE segment not matched above gets the mutual-fund layout, with
                    ' TxtMfScripnameBse and a 120-wide series combo.
                    TxtMfScripnameBse.Text = ""
                    CmbSeries.Items.Clear()
                    CmbSeries.Width = 120
                    TxtMfScripnameBse.Left = cmbExchType.Left + cmbExchType.Width + 5
                    CmbSeries.Left = TxtMfScripnameBse.Left + TxtMfScripnameBse.Width + 5
                    TxtScripCode.Left = CmbSeries.Left + CmbSeries.Width + 5
                    CmdAdd.Left = TxtScripCode.Left
                End If
            ElseIf CmbExch.Text = "MCX-SX" Then
                If cmbExchType.Text.ToUpper = "CurrFut".ToUpper Then
                    TxtScripNameMcxSx.Text = ""
                    CmbExpiry.DataSource = Nothing
                    CmbExpiry.Items.Clear()
                    TxtScripNameMcxSx.Left = cmbExchType.Left + cmbExchType.Width + 5
                    CmbExpiry.Left = TxtScripNameMcxSx.Left + TxtScripNameMcxSx.Width + 5
                    TxtScripCode.Left = CmbExpiry.Left + CmbExpiry.Width + 5
                    CmdAdd.Left = TxtScripCode.Left
                ElseIf cmbExchType.Text.ToUpper = "CurrOpt".ToUpper Then
                    TxtScripNameMcxSx.Text = ""
                    TypedName = ""
                    CmbExpiry.DataSource = Nothing
                    CmbExpiry.Items.Clear()
                    TxtScripNameMcxSx.Left = cmbExchType.Left + cmbExchType.Width + 5
                    CmbOptionType.Left = TxtScripNameMcxSx.Left + TxtScripNameMcxSx.Width + 5
                    CmbExpiry.Left = CmbOptionType.Left + CmbOptionType.Width + 5
                    CmbStrikeRate.Left = CmbExpiry.Left + CmbExpiry.Width + 5
                    TxtScripCode.Left = CmbStrikeRate.Left + CmbStrikeRate.Width + 5
                    CmdAdd.Left = TxtScripCode.Left
                End If
                ' For MCX-SX the option-type list is cleared after either branch, including
                ' currency futures. Any other MCX-SX segment leaves the layout untouched.
                CmbOptionType.Items.Clear()
            ElseIf CmbExch.Text = "MCX" Then
                If cmbExchType.Text = "Options" Then
                    TxtScripNameComm.Text = ""
                    CmbExpiry.DataSource = Nothing
                    CmbExpiry.Items.Clear()
                    TxtScripNameComm.Left = cmbExchType.Left + cmbExchType.Width + 5
                    CmbOptionType.Left = TxtScripNameComm.Left + TxtScripNameComm.Width + 5
                    CmbExpiry.Left = CmbOptionType.Left + CmbOptionType.Width + 5
                    CmbStrikeRate.Left = CmbExpiry.Left + CmbExpiry.Width + 5
                    CmdAdd.Left = CmbStrikeRate.Left + CmbStrikeRate.Width + 5
                ElseIf cmbExchType.Text = "Futures" Then
                    ' Setting SelectedIndex raises SelectedIndexChanged again whenever the index
                    ' actually changes. This handler can therefore run again, and afterwards the
                    ' rest of this branch still executes.
                    cmbExchType.SelectedIndex = 0
                    TxtScripNameComm.Text = ""
                    CmbExpiry.DataSource = Nothing
                    CmbExpiry.Items.Clear()
                    cmbContractType.Left = cmbExchType.Left + cmbExchType.Width + 5
                    If cmbContractType.SelectedIndex = 0 Then
                        ' The name box starts 70 pixels left of the contract combo's right edge.
                        ' For example, a contract combo with Left 200 and Width 100 puts the name
                        ' box at 230.
                        TxtScripNameComm.Left = cmbContractType.Left + cmbContractType.Width - 70
                    Else
                        txtFOSpreadScripName.Left = cmbContractType.Left + cmbContractType.Width + 5
                        cmbContractType.SelectedIndex = 0
                    End If
                    CmbExpiry.Left = TxtScripNameComm.Left + TxtScripNameComm.Width + 5
                    CmdAdd.Left = CmbExpiry.Left + CmbExpiry.Width + 5
                End If
            ElseIf CmbExch.Text = "NCDEX" Then
                ' NCDEX follows the same layout rules as MCX, using TxtScripNameNcdex.
                If cmbExchType.Text = "Options" Then
                    TxtScripNameNcdex.Text = ""
                    CmbExpiry.DataSource = Nothing
                    CmbExpiry.Items.Clear()
                    TxtScripNameNcdex.Left = cmbExchType.Left + cmbExchType.Width + 5
                    CmbOptionType.Left = TxtScripNameNcdex.Left + TxtScripNameNcdex.Width + 5
                    CmbExpiry.Left = CmbOptionType.Left + CmbOptionType.Width + 5
                    CmbStrikeRate.Left = CmbExpiry.Left + CmbExpiry.Width + 5
                    CmdAdd.Left = CmbStrikeRate.Left + CmbStrikeRate.Width + 5
                ElseIf cmbExchType.Text = "Futures" Then
                    cmbExchType.SelectedIndex = 0
                    TxtScripNameNcdex.Text = ""
                    CmbExpiry.DataSource = Nothing
                    CmbExpiry.Items.Clear()
                    cmbContractType.Left = cmbExchType.Left + cmbExchType.Width + 5
                    If cmbContractType.SelectedIndex = 0 Then
                        TxtScripNameNcdex.Left = cmbContractType.Left + cmbContractType.Width - 70
                    Else
                        txtFOSpreadScripName.Left = cmbContractType.Left + cmbContractType.Width + 5
                        cmbContractType.SelectedIndex = 0
                    End If
                    CmbExpiry.Left = TxtScripNameNcdex.Left + TxtScripNameNcdex.Width + 5
                    CmdAdd.Left = CmbExpiry.Left + CmbExpiry.Width + 5
                End If
            End If
            If Not m_OnLoad Then   'Untill all object are initailaze firing this event should not be happen.
                RaiseEvent OnExchTypeChange(cmbExchType.Text)
            End If
            ' The message label is placed 3 pixels right of CmdAdd after all branches, so it
            ' follows whichever layout ran.
            LblMsg.Left = CmdAdd.Left + CmdAdd.Width + 3
        Catch ex As Exception
            ' Exceptions are logged rather than raised. A failure partway through leaves the
            ' controls in whatever positions were already assigned.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub MarketStatisticsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MarketStatisticsToolStripMenuItem.Click
    End Sub

    ''' <summary>
    ''' Builds an expiry filter condition for the current exchange and option segment, then hands it
    ''' to GetDistinctExpiry. It exits without doing anything when no option type is selected.
    ''' </summary>
    Private Sub FillExpiryAndStrikeRate()
        Dim SQL As String
        Try

            If CmbOptionType.SelectedIndex = -1 Then
                Exit Sub
            End If

            Try

                If CmbOptionType.SelectedIndex = -1 Then
                    Exit Sub
                End If
                SQL = ""
                ' m_bInCondition is True while the condition is built and the expiries are loaded,
                ' and is set back to False once GetDistinctExpiry returns.
                m_bInCondition = True
                ' Outside BSE, the first letter of CmbExch.Text is passed as the exchange code, so
                ' "MCX" gives "M" and "NCDEX" gives "N". Each builder receives the scrip name from
                ' that exchange's own name box.
                If CmbExch.Text <> "BSE" Then
                    If (cmbExchType.Text.ToUpper.Trim = "OPTIONS".ToUpper) And CmbExch.Text = "MCX" Then
                        SQL = CreateCommodityCondition(6, CmbExch.Text.Substring(0, 1), 0, Trim(TxtScripNameComm.Text), 0, 0, CmbOptionType.Text, "", "")
                    ElseIf (cmbExchType.Text.ToUpper.Trim = "OPTIONS".ToUpper) And CmbExch.Text = "NCDEX" Then
                        SQL = CreateNcdexCondition(5, CmbExch.Text.Substring(0, 1), 0, Trim(TxtScripNameNcdex.Text), 0, 0, CmbOptionType.Text, "", "")
                    ElseIf cmbExchType.Text.ToUpper.Trim = "OPTIONS".ToUpper Then
                        SQL = CreateDeriCondition(CmbExch.Text.Substring(0, 1), 6, "", Trim(TxtDerivScripName.Text), "", 0, CmbOptionType.Text)
                    ElseIf cmbExchType.Text.ToUpper.Trim = "CurrOpt".ToUpper Then
                        ' This branch also matches MCX-SX currency options, but the check that
                        ' follows replaces its result.
                        SQL = CreateCurrencyCondition(7, "", Trim(TxtScriNameCurr.Text), "", 0, CmbOptionType.Text)
                    End If

                    ' This check runs after the chain above, so for MCX-SX currency options the
                    ' MCX-SX condition, with a literal "M", is the one used.
                    If (CmbExch.Text = "MCX-SX") And (cmbExchType.Text.ToUpper.Trim = "CurrOpt".ToUpper) Then
                        SQL = CreateMcxSxCondition(5, "M", 0, Trim(TxtScripNameMcxSx.Text), "", 0, CmbOptionType.Text)
                    End If

                ElseIf CmbExch.Text = "BSE" Then
                    ' BSE reads its name from txtBSEDeriv, and uses the BSE-specific builder for
                    ' currency options.
                    If cmbExchType.Text.ToUpper.Trim = "OPTIONS".ToUpper Then
                        SQL = CreateDeriCondition(CmbExch.Text.Substring(0, 1), 6, "", Trim(txtBSEDeriv.Text), "", 0, CmbOptionType.Text)
                    ElseIf cmbExchType.Text.ToUpper.Trim = "CurrOpt".ToUpper Then
                        SQL = CreateCurrencyCondition_BSE(7, "", Trim(txtScripNameBseCurr.Text), "", 0, CmbOptionType.Text)
                    End If

                End If
                ' An empty condition means no case above matched, for example a futures or equity
                ' segment, so no expiry query is made.
                If SQL <> "" Then
                    GetDistinctExpiry(SQL)
                End If
                ' Reached only when no exception occurs in the block above.
                m_bInCondition = False
            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
            End Try
        Catch ex As Exception
            ' The outer handler logs errors the same way as the inner one, through ErrorLog.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the lookup key by joining Exch, ExchType and Token with no separator; for example
    ''' "A", "B" and "123" become "AB123". It returns the trimmed series of the matching entry, or
    ''' Nothing when the key is absent.
    ''' </summary>
    Private Function GetSeries(ByVal Exch As String, ByVal ExchType As String, ByVal Token As String) As String
        Dim Scrip As New ScripMasterForHashTbl
        Try
            ' The result is set to Nothing first, so a missing key or any exception leaves the
            ' caller with Nothing.
            GetSeries = Nothing
            If g_ScripInHash.ContainsKey(Exch & ExchType & Token) Then
                Scrip = g_ScripInHash.Item(Exch & ExchType & Token)
                GetSeries = Scrip.Series.ToString.Trim
            End If
        Catch
        End Try
    End Function

End Class
