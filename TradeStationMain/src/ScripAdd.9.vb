' Lays out and drives the scrip-entry strip for adding instruments. When the contract type
' changes, the handler clears the name box and expiry lists used by the current exchange and
' segment, then re-lays the row of controls from left to right. When the spread symbol box loses
' focus, the symbol is looked up in g_DSSpreadScripMaster to fill the scrip code and the expiry
' list. When an expiry is picked, a filter built from exchange, segment, name and option type is
' passed to FillStrikeRate. TypedName holds the last symbol looked up, so an unchanged name is not
' looked up again. Every handler catches its own exceptions and sends them to ErrorLog rather than
' letting them reach the host form.
Imports TradeStationMain.Custom

Partial Public Class ScripAdd
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' These are the event signatures the control raises to its host; this part of the class raises
    ''' only OnExchTypeChange.
    ''' </summary>
    Public Delegate Sub OnExchChangeEventHandler(ByVal Exch As String)
    Public Delegate Sub OnExchTypeChangeEventHandler(ByVal ExchType As String)
    ''' <summary>
    ''' The scrip-add signature carries everything needed to name one instrument: exchange, segment,
    ''' scrip code, symbol, full name and category.
    ''' </summary>
    Public Delegate Sub OnScripAddEventHandler(ByVal Exch As String, ByVal ExchType As String, ByVal Scripcode As String, ByVal Symbol As String, ByVal ScripFullName As String, ByVal Category As String)

#Region "-------- Control Event Procedure --------"


    ''' <summary>
    ''' Re-lays the entry row for the current exchange and segment each time the contract type
    ''' changes. Each branch clears the inputs that segment uses, then chains Left positions so each
    ''' control starts at the previous one's Left plus Width plus 5. Equity, MutualFund, Options and
    ''' Futures are matched case-sensitively, while CurrFut and CurrOpt are matched
    ''' case-insensitively. An exchange not listed here changes no layout but still raises the event
    ''' and moves LblMsg.
    ''' </summary>
    Private Sub cmbContractType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbContractType.SelectedIndexChanged

        Try
            LblMsg.Text = ""
            HideUIhideControls()
            ' Clearing TypedName lets the next LostFocus run a fresh lookup even if the same
            ' symbol is typed again.
            TypedName = ""

            If CmbExch.Text = "NSE" Then
                ' The NSE name box defaults to 97 pixels wide; only the Equity branch widens it to
                ' 204, so every other NSE segment keeps the narrow width.
                TxtScripNameCash.Width = 97
                '*******************************************************************************
                If cmbExchType.Text = "Equity" Then
                    TxtScripNameCash.Text = ""
                    CmbSeries.Items.Clear()
                    '*********************************************************
                    TxtScripNameCash.Width = 204
                    CmbSeries.Width = 47
                    ' Worked example: with cmbExchType at Left 10 and Width 80, the name box
                    ' starts at 95, CmbSeries at 95+204+5=304 and TxtScripCode at 304+47+5=356.
                    TxtScripNameCash.Left = cmbExchType.Left + cmbExchType.Width + 5
                    CmbSeries.Left = TxtScripNameCash.Left + TxtScripNameCash.Width + 5
                    TxtScripCode.Left = CmbSeries.Left + CmbSeries.Width + 5

                    ' Branches that position TxtScripCode give CmdAdd the same Left. Branches that
                    ' skip TxtScripCode place CmdAdd after the last combo instead.
                    CmdAdd.Left = TxtScripCode.Left
                    '*******************************************************************
                ElseIf cmbExchType.Text.ToUpper = "CurrFut".ToUpper Then
                    TxtScriNameCurr.Text = ""
                    ' DataSource is cleared before Items.Clear because a ComboBox bound to a data
                    ' source does not allow its Items collection to be changed directly.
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
                    CmbOptionType.Items.Clear()

                    TxtScriNameCurr.Left = cmbExchType.Left + cmbExchType.Width + 5
                    ' Option layouts run name, option type, expiry, strike rate, then scrip code.
                    CmbOptionType.Left = TxtScriNameCurr.Left + TxtScriNameCurr.Width + 5
                    CmbExpiry.Left = CmbOptionType.Left + CmbOptionType.Width + 5
                    CmbStrikeRate.Left = CmbExpiry.Left + CmbExpiry.Width + 5
                    TxtScripCode.Left = CmbStrikeRate.Left + CmbStrikeRate.Width + 5
                    CmdAdd.Left = TxtScripCode.Left

                ElseIf cmbExchType.Text = "MutualFund" Then
                    TxtMFScripNameNse.Text = ""
                    CmbSeries.Items.Clear()
                    '*****************************
                    CmbSeries.Width = 120
                    TxtMFScripNameNse.Left = cmbExchType.Left + cmbExchType.Width + 5
                    CmbSeries.Left = TxtMFScripNameNse.Left + TxtMFScripNameNse.Width + 5
                    TxtScripCode.Left = CmbSeries.Left + CmbSeries.Width + 5

                    CmdAdd.Left = TxtScripCode.Left
                    '********************************************************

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
                    '*************************
                Else
                    CmbExpiry.DataSource = Nothing
                    CmbExpiry.Items.Clear()
                    TypedName = ""
                    CmbExpiry.Items.Clear()
                    cmbContractType.Left = cmbExchType.Left + cmbExchType.Width + 5
                    If cmbContractType.SelectedIndex = 0 Then
                        TxtDerivScripName.Text = ""
                        TxtDerivScripName.Left = cmbContractType.Left + cmbContractType.Width + 5
                    Else

                        txtFOSpreadScripName.Text = ""
                        txtFOSpreadScripName.Left = cmbContractType.Left + cmbContractType.Width + 5
                    End If
                    ' Worked example: cmbContractType at Left 100 and Width 60 puts the name box
                    ' at 165; if that box is 120 wide, CmbExpiry lands at 165+120+5=290.
                    CmbExpiry.Left = If(cmbContractType.SelectedIndex = 0, TxtDerivScripName.Left + TxtDerivScripName.Width, txtFOSpreadScripName.Left + txtFOSpreadScripName.Width) + 5
                    TxtScripCode.Left = CmbExpiry.Left + CmbExpiry.Width + 5

                    CmdAdd.Left = TxtScripCode.Left
                End If
            ElseIf CmbExch.Text = "BSE" Then
                ' BSE follows the NSE pattern with its own name boxes: 97 pixels by default and
                ' 204 for Equity.
                TxtScripNameBse.Width = 97
                '***********************************************
                If cmbExchType.Text = "Equity" Then
                    TxtScripNameBse.Text = ""
                    CmbSeries.Items.Clear()
                    '*****************************************************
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

                    txtBSEDeriv.Left = cmbExchType.Left + cmbExchType.Width + 5
                    CmbOptionType.Left = txtBSEDeriv.Left + txtBSEDeriv.Width + 5
                    CmbExpiry.Left = CmbOptionType.Left + CmbOptionType.Width + 5
                    CmbStrikeRate.Left = CmbExpiry.Left + CmbExpiry.Width + 5
                    ' BSE options put CmdAdd right after CmbStrikeRate and leave TxtScripCode
                    ' where it was.
                    CmdAdd.Left = CmbStrikeRate.Left + CmbStrikeRate.Width + 5
                ElseIf cmbExchType.Text = "Futures" Then

                    CmbExpiry.DataSource = Nothing
                    CmbExpiry.Items.Clear()

                    cmbContractType.Left = cmbExchType.Left + cmbExchType.Width + 5
                    If cmbContractType.SelectedIndex = 0 Then

                        txtBSEDeriv.Text = ""
                        txtBSEDeriv.Left = cmbContractType.Left + cmbContractType.Width + 5

                    Else


                        txtFOSpreadScripName.Text = ""
                        txtFOSpreadScripName.Left = cmbContractType.Left + cmbContractType.Width + 5
                    End If
                    CmbExpiry.Left = If(cmbContractType.SelectedIndex = 0, txtBSEDeriv.Left + txtBSEDeriv.Width, txtFOSpreadScripName.Left + txtFOSpreadScripName.Width) + 5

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
                    ' Any BSE segment not matched above falls through to the mutual-fund layout
                    ' using TxtMfScripnameBse.
                    TxtMfScripnameBse.Text = ""
                    CmbSeries.Items.Clear()
                    '*****************************
                    CmbSeries.Width = 120
                    TxtMfScripnameBse.Left = cmbExchType.Left + cmbExchType.Width + 5
                    CmbSeries.Left = TxtMfScripnameBse.Left + TxtMfScripnameBse.Width + 5
                    TxtScripCode.Left = CmbSeries.Left + CmbSeries.Width + 5

                    CmdAdd.Left = TxtScripCode.Left
                End If
                '********************************************************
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
                ' This line runs for every MCX-SX segment after the layout, so the option types
                ' are cleared for CurrOpt as well.
                CmbOptionType.Items.Clear()
            ElseIf CmbExch.Text = "MCX" Then

                ' MCX reuses the BSE derivative name box txtBSEDeriv for both its options and
                ' futures layouts.
                If cmbExchType.Text = "Options" Then
                    txtBSEDeriv.Text = ""

                    CmbExpiry.DataSource = Nothing
                    CmbExpiry.Items.Clear()

                    txtBSEDeriv.Left = cmbExchType.Left + cmbExchType.Width + 5
                    CmbOptionType.Left = txtBSEDeriv.Left + txtBSEDeriv.Width + 5
                    CmbExpiry.Left = CmbOptionType.Left + CmbOptionType.Width + 5
                    CmbStrikeRate.Left = CmbExpiry.Left + CmbExpiry.Width + 5
                    CmdAdd.Left = CmbStrikeRate.Left + CmbStrikeRate.Width + 5
                ElseIf cmbExchType.Text = "Futures" Then

                    CmbExpiry.DataSource = Nothing
                    CmbExpiry.Items.Clear()

                    cmbContractType.Left = cmbExchType.Left + cmbExchType.Width + 5
                    If cmbContractType.SelectedIndex = 0 Then

                        txtBSEDeriv.Text = ""
                        txtBSEDeriv.Left = cmbContractType.Left + cmbContractType.Width + 5

                    Else


                        txtFOSpreadScripName.Text = ""
                        txtFOSpreadScripName.Left = cmbContractType.Left + cmbContractType.Width + 5
                    End If
                    CmbExpiry.Left = If(cmbContractType.SelectedIndex = 0, txtBSEDeriv.Left + txtBSEDeriv.Width, txtFOSpreadScripName.Left + txtFOSpreadScripName.Width) + 5

                    CmdAdd.Left = CmbExpiry.Left + CmbExpiry.Width + 5
                End If
            End If

            ' The event is not raised while m_OnLoad is True.
            If m_OnLoad = False Then
                RaiseEvent OnExchTypeChange(cmbExchType.Text)
            End If

            ' LblMsg always sits 3 pixels right of CmdAdd, whichever branch ran.
            LblMsg.Left = CmdAdd.Left + CmdAdd.Width + 3
        Catch ex As Exception
            ' Errors are logged and swallowed, so a throw part-way leaves the controls where the
            ' failing step left them and the event unraised.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the typed spread symbol only when it differs from TypedName; otherwise the expiries
    ''' and scrip code stay as they are.
    ''' </summary>
    Private Sub txtFOSpreadScripName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFOSpreadScripName.LostFocus
        Dim sCriteria As String = ""

        Try

            If txtFOSpreadScripName.Text.Trim = TypedName Then Exit Sub '***

            CmbExpiry.DataSource = Nothing
            CmbExpiry.Items.Clear()
            TxtScripCode.Text = ""

            ' An emptied box still has its expiries and scrip code cleared above, but it runs no
            ' lookup and leaves TypedName unchanged.
            If txtFOSpreadScripName.Text.Trim = "" Then Exit Sub

            m_bInCondition = True
            ' The filter uses the exchange's first letter: for NSE and a typed " ABC " it becomes
            ' Exch='N' and symbol='ABC'.
            sCriteria = "Exch='" & CmbExch.Text.Substring(0, 1) & "' and symbol='" & txtFOSpreadScripName.Text.Trim & "'"
            FillSpreadData(sCriteria)
            ' Read after FillSpreadData, which may have replaced the text with the master's
            ' Symbol, so TypedName holds the symbol as stored and a repeat LostFocus exits early.
            TypedName = txtFOSpreadScripName.Text.Trim
            m_bInCondition = False

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Enter runs the lookup and the add in one step, then selects the text so the next symbol
    ''' overwrites it.
    ''' </summary>
    Private Sub txtFOSpreadScripName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFOSpreadScripName.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                txtFOSpreadScripName_LostFocus(sender, e)
                CmdAdd_Click(sender, e)
                txtFOSpreadScripName.SelectAll()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the scrip code, symbol and expiries from the rows of g_DSSpreadScripMaster that match
    ''' sSQL. Code and symbol come from the first row only.
    ''' </summary>
    Private Sub FillSpreadData(ByVal sSQL As String)
        Dim dRows() As DataRow
        Dim Cntr As Integer = 0

        Try
            dRows = GetDataRow(g_DSSpreadScripMaster, sSQL, "")

            ' GetUpperBound(0) is -1 for an empty array, so no match leaves every control
            ' untouched.
            If dRows.GetUpperBound(0) >= 0 Then
                TxtScripCode.Text = CInt(dRows(0)("ScripCode"))
                txtFOSpreadScripName.Text = CStr(dRows(0)("Symbol"))
                ' Expiries are added only to an empty list. LostFocus clears it first, so each
                ' lookup rebuilds it with one entry per matching row, duplicates kept. Selecting
                ' the first entry then raises CmbExpiry_SelectedIndexChanged, which builds no
                ' filter for futures segments.
                If CmbExpiry.Items.Count = 0 Then
                    For Cntr = 0 To dRows.GetUpperBound(0)
                        CmbExpiry.Items.Add(dRows(Cntr)("Expiry"))
                    Next
                    'select first Expiry
                    CmbExpiry.SelectedIndex = 0
                    '*******************************************
                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a filter for the chosen expiry and fills strike rates through FillStrikeRate. An
    ''' index of -1 is skipped because clearing or unbinding the list raises this event with nothing
    ''' selected.
    ''' </summary>
    Private Sub CmbExpiry_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbExpiry.SelectedIndexChanged
        Try
            If CmbExpiry.SelectedIndex = -1 Then Exit Sub

            Dim Criteria As String = ""

            m_bInCondition = True

            ' Order matters here: the MCX and NCDEX checks come before the general OPTIONS check,
            ' which would otherwise catch them with CreateDeriCondition.
            If CmbExch.Text <> "BSE" Then
                If cmbExchType.Text.ToUpper.Trim = "OPTIONS".ToUpper And CmbExch.Text = "MCX" Then
                    '*******************************
                    Criteria = CreateCommodityCondition(6, CmbExch.Text.Substring(0, 1), 0, Trim(TxtScripNameComm.Text), 0, 0, CmbOptionType.Text, "", "")
                ElseIf cmbExchType.Text.ToUpper.Trim = "OPTIONS".ToUpper And CmbExch.Text = "NCDEX" Then
                    '*******************************
                    Criteria = CreateNcdexCondition(5, CmbExch.Text.Substring(0, 1), 0, Trim(TxtScripNameNcdex.Text), 0, 0, CmbOptionType.Text, "", "")
                ElseIf cmbExchType.Text.ToUpper.Trim = "OPTIONS".ToUpper Then
                    Criteria = CreateDeriCondition(CmbExch.Text.Substring(0, 1), 6, "", Trim(TxtDerivScripName.Text), "", 0, CmbOptionType.Text)
                ElseIf cmbExchType.Text.ToUpper.Trim = "CurrOpt".ToUpper Then
                    Criteria = CreateCurrencyCondition(7, "", Trim(TxtScriNameCurr.Text), "", 0, CmbOptionType.Text)
                End If

                ' This runs after the chain above, so for MCX-SX currency options it replaces the
                ' filter built from TxtScriNameCurr with one built from TxtScripNameMcxSx.
                If CmbExch.Text = "MCX-SX" And cmbExchType.Text.ToUpper.Trim = "CurrOpt".ToUpper Then
                    Criteria = CreateMcxSxCondition(5, "M", 0, Trim(TxtScripNameMcxSx.Text), "", 0, CmbOptionType.Text)
                End If
            ElseIf CmbExch.Text = "BSE" Then
                If cmbExchType.Text.ToUpper.Trim = "OPTIONS".ToUpper Then
                    Criteria = CreateDeriCondition(CmbExch.Text.Substring(0, 1), 6, "", Trim(txtBSEDeriv.Text), "", 0, CmbOptionType.Text)
                ElseIf cmbExchType.Text.ToUpper.Trim = "CurrOpt".ToUpper Then
                    Criteria = CreateCurrencyCondition_BSE(7, "", Trim(txtScripNameBseCurr.Text), "", 0, CmbOptionType.Text)
                End If

            End If

            ' Segments that build no filter, such as equity and futures, skip the strike lookup
            ' entirely.
            If Criteria <> "" Then
                '************************************************************************************
                CmbExpiry.ValueMember = "Expiry"
                CmbExpiry.DisplayMember = "ExpiryDate"

                ' The selected expiry value is appended unquoted, so a filter F becomes "F and
                ' Expiry= " followed by that value.
                FillStrikeRate(Criteria & " and Expiry= " & CmbExpiry.SelectedValue) '************
            End If

            '*******************
            m_bInCondition = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region


End Class
