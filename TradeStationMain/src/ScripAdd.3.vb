' Builds the scrip-selection strip of this control, where the chosen exchange decides which
' segment list, scrip-name box and expiry, strike and option combos appear and where they sit.
' Load fills the exchange list, resets a flag dictionary and fills the NSE segments itself, while
' m_OnLoad stops the exchange handler from refilling segments during setup. After load, each
' exchange change clears every input, lays the controls out again and calls FillExchType, whose
' index reset raises the segment change event. HideUIhideControls works out each control's
' visibility from the current exchange, segment and contract type. Each method catches its
' exceptions and passes them to ErrorLog instead of letting them propagate.
Imports System.Data.OleDb
Partial Public Class ScripAdd
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Fills the exchange combo with three exchanges. NSEL, NCDEX and MCX-SX are handled by the
    ''' change handler but cannot be chosen from this list.
    ''' </summary>
    Private Sub CreateScripSelectiontool()
        Try
            CmbExch.Items.Add("NSE")
            CmbExch.Items.Add("BSE")
            CmbExch.Items.Add("MCX")
            ' Moving from -1 to 0 raises CmbExch_SelectedIndexChanged. During load m_OnLoad is
            ' True, so that handler lays out controls but skips FillExchType.
            CmbExch.SelectedIndex = 0
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Resets every input, rearranges controls for the selected exchange, then refills the segment
    ''' list. The layout branches test exchange text, and the upper-case check here runs before the
    ''' case-sensitive NSEL and BSE checks.
    ''' </summary>
    Private Sub CmbExch_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CmbExch.SelectedIndexChanged
        Try
            LblMsg.Text = ""
            TypedName = ""
            ' The data source is detached before Items.Clear, because WinForms will not clear the
            ' items of a bound combo.
            CmbStrikeRate.DataSource = Nothing
            CmbStrikeRate.Items.Clear()
            If CmbExch.Text.ToUpper = "MCX" OrElse CmbExch.Text.ToUpper = "NCDEX" Then
                cmbExchType.Items.Clear()
                cmbExchType.Visible = True
                cmbExchType.Items.Add("Futures")
                cmbExchType.Items.Add("Options")
                ' This list matches what FillExchType adds for MCX and NCDEX, and FillExchType
                ' rebuilds it at the end of this handler when not loading.
                cmbExchType.SelectedIndex = 0
            ElseIf CmbExch.Text = "NSEL" Then
                cmbExchType.Visible = False
                CmbSeries.Visible = True
                CmbSeries.Width = 70

                CmbOptionType.Visible = False
                CmbStrikeRate.Visible = False
                CmbExpiry.Visible = False
                TxtScripNameComm.Visible = False
                TxtScripNameCash.Visible = False
                TxtScriNameCurr.Visible = False
                txtScripNameBseCurr.Visible = False
                TxtMFScripNameNse.Visible = False
                TxtMfScripnameBse.Visible = False
                TxtDerivScripName.Visible = False
                TxtScripNameBse.Visible = False
                TxtScripNameNcdex.Visible = False
                TxtScripNameMcxSx.Visible = False
                txtFOSpreadScripName.Visible = False
                txtBSEDeriv.Visible = False

                TxtScripNameNSEL.Visible = True
                ' Controls are chained left to right with 5 px gaps. For example, CmbExch at Left
                ' 10 with Width 60 puts the NSEL box at 75, and the series combo starts 5 px after
                ' that box's right edge.
                TxtScripNameNSEL.Left = CmbExch.Left + CmbExch.Width + 5
                CmbSeries.Left = TxtScripNameNSEL.Left + TxtScripNameNSEL.Width + 5
                CmdAdd.Left = CmbSeries.Left + CmbSeries.Width + 5
            Else
                If CmbExch.Text.ToUpper = "NCDEX" Then
                    TxtScripNameNSEL.Visible = False
                    cmbExchType.Visible = False
                    TypedName = ""
                    CmbExpiry.DataSource = Nothing
                    CmbExpiry.Items.Clear()

                    CmbSeries.Visible = False
                    CmbOptionType.Visible = False
                    CmbStrikeRate.Visible = False
                    CmbExpiry.Visible = True
                    TxtScripNameNcdex.Visible = True
                    TxtScripNameComm.Visible = False
                    TxtScripNameMcxSx.Visible = False
                    TxtScripNameCash.Visible = False
                    TxtScriNameCurr.Visible = False
                    txtScripNameBseCurr.Visible = False
                    TxtMFScripNameNse.Visible = False
                    TxtMfScripnameBse.Visible = False
                    TxtDerivScripName.Visible = False
                    TxtScripNameBse.Visible = False
                    txtFOSpreadScripName.Visible = False
                    txtBSEDeriv.Visible = False
                    cmbContractType.Visible = False
                    TxtScripNameNcdex.Left = CmbExch.Left + CmbExch.Width + 5
                    CmbExpiry.Left = TxtScripNameNcdex.Left + TxtScripNameNcdex.Width + 5
                    TxtScripCode.Left = CmbExpiry.Left + CmbExpiry.Width + 5
                    CmdAdd.Left = TxtScripCode.Left
                ElseIf CmbExch.Text.ToUpper = "MCX-SX" Then
                    TxtScripNameNSEL.Visible = False
                    cmbExchType.Visible = True
                    CmbSeries.Visible = False
                    CmbOptionType.Visible = False
                    CmbStrikeRate.Visible = False
                    CmbExpiry.Visible = True
                    TxtScripNameNcdex.Visible = False
                    TxtScripNameComm.Visible = False
                    TxtScripNameMcxSx.Visible = True
                    TxtScripNameCash.Visible = False
                    TxtScriNameCurr.Visible = False
                    txtScripNameBseCurr.Visible = False
                    TxtMFScripNameNse.Visible = False
                    TxtMfScripnameBse.Visible = False
                    TxtDerivScripName.Visible = False
                    TxtScripNameBse.Visible = False
                    txtBSEDeriv.Visible = False
                    txtFOSpreadScripName.Visible = False

                    ' Or evaluates both sides. An empty segment text gets the futures layout with
                    ' no option-type or strike combo.
                    If cmbExchType.Text.ToUpper = "CurrFut".ToUpper Or cmbExchType.Text = "" Then
                        TxtScripNameMcxSx.Left = cmbExchType.Left + cmbExchType.Width + 5
                        CmbExpiry.Left = TxtScripNameMcxSx.Left + TxtScripNameMcxSx.Width + 5
                        TxtScripCode.Left = CmbExpiry.Left + CmbExpiry.Width + 5
                        CmdAdd.Left = TxtScripCode.Left
                    Else
                        TxtScripNameMcxSx.Left = cmbExchType.Left + cmbExchType.Width + 5
                        CmbOptionType.Left = TxtScripNameMcxSx.Left + TxtScripNameMcxSx.Width + 5
                        CmbExpiry.Left = CmbOptionType.Left + CmbOptionType.Width + 5
                        CmbStrikeRate.Left = CmbExpiry.Left + CmbExpiry.Width + 5
                        TxtScripCode.Left = CmbStrikeRate.Left + CmbStrikeRate.Width + 5
                        CmdAdd.Left = TxtScripCode.Left
                        ' Forces the second segment entry, which raises the segment change event
                        ' if it was not already selected.
                        cmbExchType.SelectedIndex = 1
                    End If
                Else
                    If CmbExch.Text = "BSE" Then
                        TxtScripNameNSEL.Visible = False
                        cmbExchType.Visible = True
                        txtBSEDeriv.Visible = False
                        CmbExpiry.DataSource = Nothing
                        CmbExpiry.Items.Clear()
                        If cmbExchType.Items.Count > 0 Then
                            ' Assigning SelectedIndex the value it already has raises no
                            ' SelectedIndexChanged, so the segment handler is called directly in
                            ' that case. Otherwise the assignment on the next line raises it.
                            If cmbExchType.SelectedIndex = 0 Then CmbExchType_SelectedIndexChanged(sender, e)

                            cmbExchType.SelectedIndex = 0
                        Else
                            ' With an empty segment list there is nothing to trigger segment
                            ' handling, so only the BSE equity name box is shown.
                            TxtScripNameComm.Visible = False
                            TxtScripNameCash.Visible = False
                            TxtScriNameCurr.Visible = False
                            txtScripNameBseCurr.Visible = False
                            TxtMFScripNameNse.Visible = False
                            TxtMfScripnameBse.Visible = False
                            TxtDerivScripName.Visible = False
                            TxtScripNameBse.Visible = True
                            TxtScripNameNcdex.Visible = False
                            TxtScripNameMcxSx.Visible = False
                            txtFOSpreadScripName.Visible = False
                        End If
                    Else
                        TxtScripNameNSEL.Visible = False
                        cmbExchType.Visible = True
                        CmbExpiry.DataSource = Nothing
                        CmbExpiry.Items.Clear()
                        If cmbExchType.Items.Count > 0 Then
                            ' Same direct call as the BSE branch, so the segment layout refreshes
                            ' even when index 0 is already selected.
                            If cmbExchType.SelectedIndex = 0 Then CmbExchType_SelectedIndexChanged(sender, e)

                            cmbExchType.SelectedIndex = 0
                        Else

                            TxtScripNameComm.Visible = False
                            TxtScripNameCash.Visible = True
                            TxtScriNameCurr.Visible = False
                            txtScripNameBseCurr.Visible = False
                            TxtMFScripNameNse.Visible = False
                            TxtMfScripnameBse.Visible = False
                            TxtDerivScripName.Visible = False
                            TxtScripNameBse.Visible = False
                            TxtScripNameNcdex.Visible = False
                            TxtScripNameMcxSx.Visible = False
                            txtBSEDeriv.Visible = False
                            txtFOSpreadScripName.Visible = False
                        End If


                    End If
                End If
            End If
            ' All name boxes, expiry and series are cleared whichever branch ran, so text typed
            ' for the previous exchange never carries over.
            TxtScripNameCash.Text = ""
            TxtDerivScripName.Text = ""
            TxtScripNameComm.Text = ""
            TxtScripNameNSEL.Text = ""
            TxtScripNameNcdex.Text = ""
            TxtScripNameMcxSx.Text = ""
            TxtScriNameCurr.Text = ""
            txtScripNameBseCurr.Text = ""
            TxtMFScripNameNse.Text = ""
            TxtMfScripnameBse.Text = ""
            TxtScripNameBse.Text = ""
            txtFOSpreadScripName.Text = ""
            txtBSEDeriv.Text = ""
            CmbExpiry.Text = ""
            CmbSeries.Text = ""
            CmbSeries.Items.Clear()
            ' Skipped during load because ScripAdd_Load calls FillExchType("NSE") itself after the
            ' exchange list is built.
            If Not m_OnLoad Then
                FillExchType(CmbExch.Text)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the segment list for an exchange using exact, case-sensitive names. An unlisted
    ''' name such as "NSEL" leaves the list empty with SelectedIndex -1. Items.Clear resets the
    ''' index to -1, so setting 0 afterwards counts as a change and raises the segment change event.
    ''' </summary>
    Private Sub FillExchType(ByVal sExch As String)
        Try
            cmbExchType.Items.Clear()
            If sExch = "BSE" Then
                cmbExchType.Items.Add("Equity")
                cmbExchType.Items.Add("Futures")
                cmbExchType.Items.Add("Options")
                cmbExchType.SelectedIndex = 0
            ElseIf sExch = "NSE" Then
                cmbExchType.Items.Add("Equity")
                cmbExchType.Items.Add("Futures")
                cmbExchType.Items.Add("Options")
                cmbExchType.Items.Add("CurrFut")
                cmbExchType.Items.Add("CurrOpt")
                cmbExchType.SelectedIndex = 0
            ElseIf sExch = "MCX-SX" Then
                cmbExchType.Items.Add("CurrFut")
                cmbExchType.Items.Add("CurrOpt")
                cmbExchType.SelectedIndex = 0
            ElseIf sExch = "MCX" Then
                cmbExchType.Items.Add("Futures")
                cmbExchType.Items.Add("Options")
                cmbExchType.SelectedIndex = 0
            ElseIf sExch = "NCDEX" Then
                cmbExchType.Items.Add("Futures")
                cmbExchType.Items.Add("Options")
                cmbExchType.SelectedIndex = 0

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Recomputes every input's visibility from the exchange text, segment text and contract-type
    ''' index. For example, NSE plus Futures with contract type 0 shows TxtDerivScripName,
    ''' cmbContractType and CmbExpiry and hides strike and option type. Switching to contract type 1
    ''' shows txtFOSpreadScripName instead.
    ''' </summary>
    Private Sub HideUIhideControls()
        Try
            TxtScripNameCash.Visible = (CmbExch.Text.ToUpper = "NSE".ToUpper And cmbExchType.Text.ToUpper = "EQUITY".ToUpper)
            TxtScripNameBse.Visible = (CmbExch.Text.ToUpper = "BSE".ToUpper And cmbExchType.Text.ToUpper = "EQUITY".ToUpper)
            TxtMfScripnameBse.Visible = (CmbExch.Text.ToUpper = "BSE".ToUpper And cmbExchType.Text.ToUpper = "MutualFund".ToUpper)
            ' Contract type index 0 uses this BSE derivatives box for futures. Index 1 moves BSE
            ' futures to the spread name box instead, while options always use this box.
            txtBSEDeriv.Visible = ((CmbExch.Text.ToUpper = "BSE") And ((cmbExchType.Text.ToUpper = "FUTURES" And cmbContractType.SelectedIndex = 0) Or cmbExchType.Text.ToUpper = "OPTIONS"))
            TxtMFScripNameNse.Visible = (CmbExch.Text.ToUpper = "NSE".ToUpper And cmbExchType.Text.ToUpper = "MutualFund".ToUpper)
            ' Also needs the segment combo to be visible, so the NSEL layout, which hides that
            ' combo, never shows this box.
            TxtDerivScripName.Visible = CmbExch.Text.ToUpper = "NSE" And ((cmbExchType.Text.ToUpper = "Futures".ToUpper And cmbContractType.SelectedIndex = 0) Or cmbExchType.Text.ToUpper = "Options".ToUpper) And cmbExchType.Visible
            TxtScripNameComm.Visible = (CmbExch.Text.ToUpper = "MCX".ToUpper)
            TxtScripNameNSEL.Visible = (CmbExch.Text.ToUpper = "NSEL".ToUpper)
            TxtScripNameNcdex.Visible = (CmbExch.Text.ToUpper = "NCDEX".ToUpper)
            TxtScripNameMcxSx.Visible = (CmbExch.Text.ToUpper = "MCX-SX".ToUpper)
            TxtScriNameCurr.Visible = (CmbExch.Text.ToUpper = "NSE".ToUpper And (cmbExchType.Text.ToUpper = "CurrFut".ToUpper Or cmbExchType.Text.ToUpper = "CurrOpt".ToUpper))
            txtScripNameBseCurr.Visible = (CmbExch.Text.ToUpper = "BSE".ToUpper And (cmbExchType.Text.ToUpper = "CurrFut".ToUpper Or cmbExchType.Text.ToUpper = "CurrOpt".ToUpper))
            ' Spread entry applies only to NSE or BSE futures with the second contract type
            ' selected.
            txtFOSpreadScripName.Visible = ((CmbExch.Text = "NSE") Or CmbExch.Text = "BSE") And (cmbContractType.SelectedIndex = 1 And cmbExchType.Text.ToUpper = "FUTURES")
            ' Series applies to equity or MutualFund segments on NSE and BSE, and always to NSEL
            ' whatever the segment text says.
            CmbSeries.Visible = (CmbExch.Text.ToUpper = "NSE".ToUpper And (cmbExchType.Text = "Equity" Or cmbExchType.Text = "MutualFund")) Or (CmbExch.Text.ToUpper = "BSE".ToUpper And (cmbExchType.Text = "Equity" Or cmbExchType.Text = "MutualFund")) Or (CmbExch.Text.ToUpper = "NSEL".ToUpper)
            cmbContractType.Visible = cmbExchType.Text = "Futures" And (CmbExch.Text = "NSE" Or CmbExch.Text = "BSE")
            ' Expiry shows for any derivative or currency segment, but only while the segment
            ' combo is visible. These Futures and Options checks are case-sensitive.
            CmbExpiry.Visible = (((cmbExchType.Text = "Futures" Or cmbExchType.Text = "Options") Or cmbExchType.Text.ToUpper = "CurrFut".ToUpper Or cmbExchType.Text.ToUpper = "CurrOpt".ToUpper Or cmbExchType.Text.ToUpper = "NCDEX".ToUpper Or cmbExchType.Text.ToUpper = "MCX-SX".ToUpper) And cmbExchType.Visible) Or ((cmbExchType.Text.ToUpper = "CurrOpt".ToUpper Or cmbExchType.Text.ToUpper = "CurrFut".ToUpper) And cmbExchType.Visible)
            CmbStrikeRate.Visible = (((cmbExchType.Text = "Options") Or cmbExchType.Text.ToUpper = "CurrOpt".ToUpper) And cmbExchType.Visible) Or (cmbExchType.Text.ToUpper = "CurrOpt".ToUpper And cmbExchType.Visible)
            CmbOptionType.Visible = (((cmbExchType.Text = "Options") Or cmbExchType.Text.ToUpper = "CurrOpt".ToUpper) And cmbExchType.Visible) Or (cmbExchType.Text.ToUpper = "CurrOpt".ToUpper And cmbExchType.Visible)

            ' A second case-insensitive pass, so segment text such as "FUTURES" or "options" still
            ' shows expiry. Strike and option type get the same treatment below.
            If CmbExpiry.Visible = False Then
                CmbExpiry.Visible = (cmbExchType.Visible) And (cmbExchType.Text.ToUpper = "FUTURES" Or cmbExchType.Text.ToUpper = "OPTIONS")

            End If

            If CmbStrikeRate.Visible = False Then
                CmbStrikeRate.Visible = (cmbExchType.Visible) And (cmbExchType.Text.ToUpper = "OPTIONS")

            End If
            If CmbOptionType.Visible = False Then
                CmbOptionType.Visible = (cmbExchType.Visible) And (cmbExchType.Text.ToUpper = "OPTIONS")

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Sets up the control once. m_OnLoad is held True throughout so the exchange handler skips
    ''' FillExchType while the combos are first filled.
    ''' </summary>
    Private Sub ScripAdd_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            m_OnLoad = True

            ' When the add-scrip label is hidden, the exchange combo takes the label's left
            ' position and the segment combo follows 5 px after it.
            If Not ShowLblAddScrip Then
                Label1.Visible = False
                CmbExch.Left = Label1.Left
                cmbExchType.Left = CmbExch.Left + CmbExch.Width + 5

                cmbExchType.Left = CmbExch.Left + CmbExch.Width + 5
                cmbExchType.Left = CmbExch.Left + CmbExch.Width + 5
            End If
            ' Clearing first lets the ten Add calls run on every load without meeting keys already
            ' present. Each entry starts as False before UpdateonMasterDownload runs.
            dictScripMaster.Clear()
            dictScripMaster.Add("BC", False)
            dictScripMaster.Add("NC", False)
            dictScripMaster.Add("BD", False)
            dictScripMaster.Add("ND", False)
            dictScripMaster.Add("BU", False)
            dictScripMaster.Add("NU", False)
            dictScripMaster.Add("NM", False)
            dictScripMaster.Add("BM", False)
            dictScripMaster.Add("NX", False)
            dictScripMaster.Add("MD", False)
            UpdateonMasterDownload()
            CreateScripSelectiontool()
            ' Needed because the exchange handler raised by CreateScripSelectiontool skipped
            ' segment filling while m_OnLoad was True.
            FillExchType("NSE")

            ' The index is usually already 0 after CreateScripSelectiontool, so this normally
            ' raises no further change event.
            CmbExch.SelectedIndex = 0
            cmbContractType.SelectedIndex = 0
            If frmMDI IsNot Nothing Then frmMDI.btnIndicesChange.Visible = True

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            ' Runs even when a step above threw and was logged, so later exchange changes refill
            ' segments as normal.
            m_OnLoad = False
        End Try
    End Sub

End Class
