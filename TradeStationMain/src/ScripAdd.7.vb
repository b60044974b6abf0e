' Part of the ScripAdd user control that turns the exchange, segment and scrip selections into
' filter condition strings and passes them to the matching Fill routine, and that builds the
' expiry and strike-rate combo sources from rows filtered out of the first table of
' g_DSScripMaster. GetDistinctExpiry and FillStrikeRate each remember the last filter they ran in
' a member field (m_LastExpiryFillSQL, m_LastStrikeFillSQL), so repeating the same filter leaves
' the combo as it is. A change of segment re-lays the MCX-SX controls and raises OnExchTypeChange
' unless m_OnLoad is set. Exceptions in each routine are passed to ErrorLog and not rethrown.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports System.Linq
Imports System.Collections.Generic
Imports System.Collections
Imports System.Web

Partial Public Class ScripAdd
    Inherits System.Windows.Forms.UserControl

#Region "Generate Condition"

    ''' <summary>
    ''' Picks one branch from the exchange text and the segment text, both trimmed and upper-cased
    ''' on each side, so the match ignores case. The first branch that matches wins, so order
    ''' matters: NSE or BSE FUTURES with cmbContractType index 1 fails the index 0 branches and only
    ''' reaches the spread branch at the end. An empty condition from any builder means nothing is
    ''' filled.
    ''' </summary>
    Public Sub GetScripCode()
        Try
            Dim Condition As String = ""
            If CmbExch.Text.Trim.ToUpper = "NSE".ToUpper And cmbExchType.Text.ToUpper.Trim = "EQUITY".ToUpper Then
                ' The second argument is the first letter of the exchange text, "N" for NSE here
                ' and "B" in the BSE equity branch.
                Condition = CreateEquityCondition1(2, (CmbExch.Text.Substring(0, 1)), 0, TxtScripNameCash.Text, CmbSeries.Text)
                If Condition <> "" Then
                    FillEquityDataOnMDI(Condition)
                End If
            ElseIf CmbExch.Text.Trim.ToUpper = "NSE".ToUpper And cmbExchType.Text.ToUpper.Trim = "FUTURES".ToUpper And cmbContractType.SelectedIndex = 0 Then
                Condition = CreateDerivativeCondition("N", 2, "", TxtDerivScripName.Text.Trim, CmbExpiry.SelectedValue, 0, "")

                If Condition <> "" Then
                    FillDriData(Condition)
                End If
            ElseIf CmbExch.Text.Trim.ToUpper = "NSE".ToUpper And cmbExchType.Text.ToUpper.Trim = "OPTIONS".ToUpper Then
                ' IIf turns an empty strike box into 0; otherwise the strike text itself is
                ' passed, and the expiry goes in as the combo's SelectedValue, the Expiry column
                ' bound in GetDistinctExpiry.
                Condition = CreateDerivativeCondition("N", 4, "", Trim(TxtDerivScripName.Text.Trim), CmbExpiry.SelectedValue, IIf(CmbStrikeRate.Text.Trim = "", 0, CmbStrikeRate.Text), CmbOptionType.Text)
                If Condition <> "" Then
                    FillDriData(Condition)
                End If

            ElseIf CmbExch.Text.Trim.ToUpper = "NSE".ToUpper And cmbExchType.Text.ToUpper.Trim = "CurrFut".ToUpper Then
                Condition = CreateCurrencyCondition(2, "", TxtScriNameCurr.Text.Trim, CmbExpiry.SelectedValue, IIf(CmbStrikeRate.Text.Trim = "", 0, CmbStrikeRate.Text), CmbOptionType.Text)
                If Condition <> "" Then
                    FillCurrencyData(Condition)
                End If

            ElseIf CmbExch.Text.Trim.ToUpper = "NSE".ToUpper And cmbExchType.Text.ToUpper.Trim = "CurrOpt".ToUpper Then
                Condition = CreateCurrencyCondition(4, "", Trim(TxtScriNameCurr.Text.Trim), CmbExpiry.SelectedValue, IIf(CmbStrikeRate.Text.Trim = "", 0, CmbStrikeRate.Text), CmbOptionType.Text)
                If Condition <> "" Then
                    FillCurrencyData(Condition)
                End If

            ElseIf CmbExch.Text.Trim.ToUpper = "NSE".ToUpper And cmbExchType.Text.ToUpper.Trim = "MUTUALFUND".ToUpper Then
                Dim strArr() As String
                ' The mutual fund box text is split on "|" and the second piece, trimmed, is the
                ' name used; for "A| B" that is "B". Text with no "|" gives UBound 0, and the
                ' method returns without filling anything.
                strArr = Split(TxtMFScripNameNse.Text, "|")
                If UBound(strArr) < 1 Then
                    Exit Sub
                End If
                Condition = CreateMutualFundCondition(2, (CmbExch.Text.Substring(0, 1)), 0, strArr(1).ToString.Trim, CmbSeries.Text)
                If Condition <> "" Then
                    FillMutualFundData(Condition)
                End If
            ElseIf CmbExch.Text.Trim.ToUpper = "BSE".ToUpper And cmbExchType.Text.ToUpper.Trim = "EQUITY".ToUpper Then
                Condition = CreateEquityCondition1(2, (CmbExch.Text.Substring(0, 1)), 0, TxtScripNameBse.Text, CmbSeries.Text)
                If Condition <> "" Then
                    FillEquityDataOnMDI(Condition)
                End If
            ElseIf CmbExch.Text.Trim.ToUpper = "BSE".ToUpper And cmbExchType.Text.ToUpper.Trim = "FUTURES".ToUpper And cmbContractType.SelectedIndex = 0 Then
                Condition = CreateDerivativeCondition("B", 2, "", txtBSEDeriv.Text.Trim, CmbExpiry.SelectedValue, 0, "")

                If Condition <> "" Then
                    FillDriData(Condition)
                End If
            ElseIf CmbExch.Text.Trim.ToUpper = "BSE".ToUpper And cmbExchType.Text.ToUpper.Trim = "OPTIONS".ToUpper Then
                Condition = CreateDerivativeCondition("B", 4, "", Trim(txtBSEDeriv.Text.Trim), CmbExpiry.SelectedValue, IIf(CmbStrikeRate.Text.Trim = "", 0, CmbStrikeRate.Text), CmbOptionType.Text)
                If Condition <> "" Then
                    FillDriData(Condition)
                End If

            ElseIf CmbExch.Text.Trim.ToUpper = "BSE".ToUpper And cmbExchType.Text.ToUpper.Trim = "MUTUALFUND".ToUpper Then
                Dim strArr() As String
                strArr = Split(TxtMfScripnameBse.Text, "|")
                If UBound(strArr) < 1 Then
                    Exit Sub
                End If
                Condition = CreateMutualFundCondition(2, (CmbExch.Text.Substring(0, 1)), 0, strArr(1).ToString.Trim, CmbSeries.Text)
                If Condition <> "" Then
                    FillMutualFundData(Condition)
                End If

            ElseIf CmbExch.Text.Trim.ToUpper = "MCX".ToUpper And cmbExchType.Text.ToUpper.Trim <> "OPTIONS".ToUpper Then
                Condition = CreateCommodityCondition(3, "M", 0, TxtScripNameComm.Text.Trim, CmbExpiry.SelectedValue, 0, "", "", "")
                If Condition <> "" Then
                    FillCommodityDataOnMDI(Condition, False)
                End If
            ElseIf CmbExch.Text.Trim.ToUpper = "MCX".ToUpper And cmbExchType.Text.ToUpper.Trim = "OPTIONS".ToUpper Then
                Condition = CreateCommodityCondition(7, "M", 0, Trim(TxtScripNameComm.Text.Trim), CmbExpiry.SelectedValue, IIf(CmbStrikeRate.Text.Trim = "", 0, CmbStrikeRate.Text), CmbOptionType.Text, "", "")
                If Condition <> "" Then
                    FillCommodityDataOnMDI(Condition, False)
                End If
            ElseIf CmbExch.Text.Trim.ToUpper = "NCDEX".ToUpper And cmbExchType.Text.ToUpper.Trim <> "OPTIONS".ToUpper Then
                Condition = CreateNcdexCondition(3, "N", 0, TxtScripNameNcdex.Text.Trim, CmbExpiry.SelectedValue, 0, "", "", "")
                If Condition <> "" Then
                    FillNcdxDataOnMDI(Condition, False)
                End If
            ElseIf CmbExch.Text.Trim.ToUpper = "NCDEX".ToUpper And cmbExchType.Text.ToUpper.Trim = "OPTIONS".ToUpper Then
                ' NCDEX options pass True to FillNcdxDataOnMDI, while the NCDEX branch above and
                ' the MCX and MCX-SX branches pass False.
                Condition = CreateNcdexCondition(4, "N", 0, Trim(TxtScripNameNcdex.Text.Trim), CmbExpiry.SelectedValue, IIf(CmbStrikeRate.Text.Trim = "", 0, CmbStrikeRate.Text), CmbOptionType.Text, "", "")
                If Condition <> "" Then
                    FillNcdxDataOnMDI(Condition, True)
                End If
            ElseIf CmbExch.Text.Trim.ToUpper = "MCX-SX".ToUpper And cmbExchType.Text.ToUpper.Trim = "CurrFut".ToUpper Then
                Condition = CreateMcxSxCondition(3, "M", 0, TxtScripNameMcxSx.Text.Trim, CmbExpiry.SelectedValue, 0, "")
                If Condition <> "" Then
                    FillMcxSXDataOnMDI(Condition, False)
                End If
            ElseIf CmbExch.Text.Trim.ToUpper = "MCX-SX".ToUpper And cmbExchType.Text.ToUpper.Trim = "CurrOpt".ToUpper Then
                Condition = CreateMcxSxCondition(4, "M", 0, Trim(TxtScripNameMcxSx.Text.Trim), CmbExpiry.SelectedValue, IIf(CmbStrikeRate.Text.Trim = "", 0, CmbStrikeRate.Text), CmbOptionType.Text)
                If Condition <> "" Then
                    FillMcxSXDataOnMDI(Condition, False)
                End If
            ElseIf CmbExch.Text.Trim.ToUpper = "NSEL".ToUpper And CmbSeries.Text <> "" Then
                Condition = CreateCommodityCondition(4, (CmbExch.Text.Substring(0, 1)), 0, TxtScripNameNSEL.Text, CmbSeries.Text, 0, "", "", "")
                If Condition <> "" Then
                    FillNSELDataOnMDI(Condition)
                End If
            ElseIf CmbExch.Text.Trim.ToUpper = "BSE".ToUpper And cmbExchType.Text.ToUpper.Trim = "CurrFut".ToUpper Then
                ' BSE currency segments use the _BSE builder but fill through the same
                ' FillCurrencyData as the NSE currency branches.
                Condition = CreateCurrencyCondition_BSE(2, "", txtScripNameBseCurr.Text.Trim, CmbExpiry.SelectedValue, IIf(CmbStrikeRate.Text.Trim = "", 0, CmbStrikeRate.Text), CmbOptionType.Text)
                If Condition <> "" Then
                    FillCurrencyData(Condition)
                End If
            ElseIf CmbExch.Text.Trim.ToUpper = "BSE".ToUpper And cmbExchType.Text.ToUpper.Trim = "CurrOpt".ToUpper Then
                Condition = CreateCurrencyCondition_BSE(4, "", Trim(txtScripNameBseCurr.Text.Trim), CmbExpiry.SelectedValue, IIf(CmbStrikeRate.Text.Trim = "", 0, CmbStrikeRate.Text), CmbOptionType.Text)
                If Condition <> "" Then
                    FillCurrencyData(Condition)
                End If
            ElseIf CmbExch.Text.Trim.ToUpper = "BSE" OrElse CmbExch.Text.Trim.ToUpper = "NSE" Then
                If cmbExchType.Text.Trim.ToUpper = "FUTURES" Then
                    If cmbContractType.SelectedIndex = 1 Then
                        Condition = "Exch='" + CmbExch.Text.Substring(0, 1) + "'and Symbol='" + txtFOSpreadScripName.Text.Trim + "' and Expiry='" + CmbExpiry.Text.Trim + "'"
                        If Condition <> "" Then
                            FillSpreadData(Condition)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Errors are only logged, so a failing builder or Fill routine leaves the screen as it
            ' was.
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try
    End Sub

#End Region

#Region "Combo Functions"
    ''' <summary>
    ''' Builds a two-column Text/Value table of expiries in one of three modes. "ND" ignores Dr and
    ''' uses the three global near, next and far expiries. "BD" keeps the first row for each
    ''' distinct expiry and drops -1. Any other value keeps every row with expiry 0 or more,
    ''' duplicates included. On an exception it returns Nothing.
    ''' </summary>
    Private Function GetDataTable(Dr() As DataRow, Optional ExchType As String = "") As DataTable

        Try
            Dim dtOptions As New DataTable
            dtOptions.Columns.Add("Text", GetType(System.String))
            dtOptions.Columns.Add("Value", GetType(System.Int32))
            If ExchType = "ND" Then
                Dim rNew As DataRow
                rNew = dtOptions.NewRow
                ' Each global is listed only when above 100, so an unset or small value adds no
                ' row; with all three at 100 or less the table is empty.
                If g_lNearExpiry > 100 Then
                    ' "ddMMMyyy" asks for at least three year digits, so a four-digit year prints
                    ' as it would with the "ddMMMyyyy" used in the other modes.
                    rNew("Text") = Format(Functions.MyFunc.SecondsFrom1980ToDt(CUInt(g_lNearExpiry)), "ddMMMyyy")
                    rNew("Value") = g_lNearExpiry
                    dtOptions.Rows.Add(rNew)
                End If
                If g_lNextExpiry > 100 Then
                    rNew = dtOptions.NewRow
                    rNew("Text") = Format(Functions.MyFunc.SecondsFrom1980ToDt(CUInt(g_lNextExpiry)), "ddMMMyyy")
                    rNew("Value") = g_lNextExpiry
                    dtOptions.Rows.Add(rNew)
                End If
                If g_lFarExpiry > 100 Then
                    rNew = dtOptions.NewRow
                    rNew("Text") = Format(Functions.MyFunc.SecondsFrom1980ToDt(CUInt(g_lFarExpiry)), "ddMMMyyy")
                    rNew("Value") = g_lFarExpiry
                    dtOptions.Rows.Add(rNew)
                End If
            ElseIf ExchType = "BD" Then
                Dim htExpiry As New Hashtable
                ' The Hashtable records every expiry seen, -1 included, so a repeated value is
                ' skipped; -1 is recorded but never added as a row.
                For iRows As Int16 = 0 To Dr.GetUpperBound(0)
                    Dim rNew As DataRow
                    rNew = dtOptions.NewRow
                    If htExpiry.ContainsKey((Dr(iRows)("Expiry"))) = False Then
                        htExpiry.Add(Dr(iRows)("Expiry"), Dr(iRows)("Expiry"))
                        If Dr(iRows)("Expiry") <> -1 Then
                            rNew("Text") = Format(Functions.MyFunc.SecondsFrom1980ToDt(Dr(iRows)("Expiry")), "ddMMMyyyy")
                            rNew("Value") = Dr(iRows)("Expiry")
                            dtOptions.Rows.Add(rNew)
                        End If
                    End If
                Next
            Else
                For iRows As Int16 = 0 To Dr.GetUpperBound(0)
                    Dim rNew As DataRow
                    rNew = dtOptions.NewRow
                    ' Negative expiries are left out here because CUInt below cannot convert them.
                    If Dr(iRows)("Expiry") >= 0 Then
                        rNew("Text") = Format(Functions.MyFunc.SecondsFrom1980ToDt(CUInt(Dr(iRows)("Expiry"))), "ddMMMyyyy")
                        rNew("Value") = Dr(iRows)("Expiry")
                        dtOptions.Rows.Add(rNew)
                    End If
                Next
            End If
            ' Only the DefaultView is sorted by Value; the rows stay in insertion order, and a
            ' control bound to the table shows the sorted view.
            dtOptions.DefaultView.Sort = "Value"
            GetDataTable = dtOptions
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try
    End Function
#End Region

#Region "Fill Strike Rate"
    ''' <summary>
    ''' Sql is a filter passed to FilterTable over the scrip master table; the strikes of the rows
    ''' it returns become the combo list, ascending and without repeats. The filter is stored before
    ''' it runs, so the same filter is not run again even if this attempt threw.
    ''' </summary>
    Private Sub FillStrikeRate(Sql As String)
        Dim dtStrikes As New DataTable
        Dim StrikeSorter As New SortedList
        Try
            If m_LastStrikeFillSQL <> "" Then
                If m_LastStrikeFillSQL = Sql Then
                    Exit Sub
                End If
            End If

            m_LastStrikeFillSQL = Sql
            dtStrikes = FilterTable(g_DSScripMaster.Tables(0), Sql, "")
            CmbStrikeRate.AutoCompleteSource = AutoCompleteSource.CustomSource
            CmbStrikeRate.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            ' The old source is detached before the custom list is cleared; when no rows match,
            ' the combo is left with no source and an empty suggestion list.
            CmbStrikeRate.DataSource = Nothing
            CmbStrikeRate.AutoCompleteCustomSource.Clear()

            If dtStrikes IsNot Nothing AndAlso dtStrikes.Rows.Count > 0 Then
                For iRow = 0 To dtStrikes.Rows.Count - 1
                    ' SortedList orders the keys as numbers, so 1000 follows 950 rather than
                    ' coming before it as text would; a strike of both calls and puts is listed once.
                    StrikeSorter(CDbl(dtStrikes.Rows(iRow)("StrikeRate"))) = ""
                    ' Suggestions take each strike through CDbl and CStr, so "950.00" becomes
                    ' "950"; unlike the sorted keys, this list keeps repeats.
                    CmbStrikeRate.AutoCompleteCustomSource.Add(CStr(CDbl(dtStrikes.Rows(iRow)("StrikeRate"))))
                Next
                ' Binding to Keys gives the strikes as numbers in ascending order.
                CmbStrikeRate.DataSource = StrikeSorter.Keys
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Distinct Expiry"
    ''' <summary>
    ''' Fills CmbExpiry with the distinct expiries of the rows FilterTable returns for Sql, each
    ''' paired with a formatted date. As in FillStrikeRate, the filter is stored first and an
    ''' identical repeat exits at once.
    ''' </summary>
    Private Sub GetDistinctExpiry(Sql As String)
        Try

            Dim dtExpiry As New DataTable
            Dim dr As DataRow
            Dim dtExpiryDistinct As New DataTable
            If m_LastExpiryFillSQL <> "" Then
                If m_LastExpiryFillSQL = Sql Then
                    Exit Sub
                End If
            End If
            m_LastExpiryFillSQL = Sql
            dtExpiry = FilterTable(g_DSScripMaster.Tables(0), Sql, "")
            dtExpiryDistinct.Columns.Add(New DataColumn("Expiry"))
            dtExpiryDistinct.Columns.Add(New DataColumn("ExpiryDate"))

            ' The Expiry column is made Int32 so the view below sorts numerically, not as text.
            dtExpiryDistinct.Columns("Expiry").DataType = GetType(Int32)
            CmbExpiry.DataSource = Nothing
            If dtExpiry IsNot Nothing Then
                If dtExpiry.Rows.Count > 0 Then
                    For iRows = 0 To dtExpiry.Rows.Count - 1
                        ' A row is kept when Exch is "N", or ExchType is "U", or Expiry is not -1.
                        ' For example Exch "B", ExchType "D", Expiry -1 is skipped, while Exch "N"
                        ' with Expiry -1 is kept with a blank date.
                        If Not CBool(dtExpiry.Rows(iRows)("Exch") <> "N" And dtExpiry.Rows(iRows)("ExchType") <> "U") OrElse dtExpiry.Rows(iRows)("Expiry") <> -1 Then
                            dr = dtExpiryDistinct.NewRow
                            dr(0) = CDbl(dtExpiry.Rows(iRows)("Expiry"))

                            ' Negative expiries get an empty display string because CUInt cannot
                            ' convert them.
                            If dtExpiry.Rows(iRows)("Expiry") >= 0 Then
                                dr(1) = Format(Functions.MyFunc.SecondsFrom1980ToDt(CUInt(dtExpiry.Rows(iRows)("Expiry"))), "ddMMMyyyy")

                            Else
                                dr(1) = ""
                            End If
                            dtExpiryDistinct.Rows.Add(dr)
                        End If
                    Next
                    ' ToTable with True keeps one row per distinct Expiry and ExpiryDate pair,
                    ' removing repeats from rows that differ in other columns.
                    dtExpiryDistinct = dtExpiryDistinct.DefaultView.ToTable(True, "Expiry", "ExpiryDate")
                    ' Sorting the view ascending puts a kept -1 first, ahead of every dated
                    ' expiry.
                    dtExpiryDistinct.DefaultView.Sort = "Expiry"
                    CmbExpiry.DataSource = dtExpiryDistinct
                    ' ValueMember makes SelectedValue the numeric expiry that GetScripCode passes
                    ' to the condition builders, while the combo shows the formatted date.
                    CmbExpiry.ValueMember = "Expiry"
                    CmbExpiry.DisplayMember = "ExpiryDate"

                Else
                    CmbExpiry.DataSource = Nothing
                End If
            Else
                CmbExpiry.DataSource = Nothing
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

#End Region


#Region "Combo Change Event"
    ''' <summary>
    ''' Clears the message and calls HideUIhideControls, then for MCX-SX chains the visible controls
    ''' left to right with 5-pixel gaps, each placed just right of the one before it, so changing a
    ''' width moves everything after it.
    ''' </summary>
    Private Sub CmbExchType_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        Try
            LblMsg.Text = ""
            HideUIhideControls()

            '' MCX Scrip Search
            If CmbExch.Text = "MCX-SX" Then


                If cmbExchType.Text.ToUpper = "CurrFut".ToUpper Then
                    TxtScripNameMcxSx.Text = ""
                    ' For currency futures the expiry list is emptied, so an expiry from the
                    ' previous segment cannot be used.
                    CmbExpiry.DataSource = Nothing
                    TxtScripNameMcxSx.Left = cmbExchType.Left + cmbExchType.Width + 5
                    CmbExpiry.Left = TxtScripNameMcxSx.Left + TxtScripNameMcxSx.Width + 5
                    TxtScripCode.Left = CmbExpiry.Left + CmbExpiry.Width + 5
                    CmdAdd.Left = TxtScripCode.Left
                ElseIf cmbExchType.Text.ToUpper = "CurrOpt".ToUpper Then
                    TxtScripNameMcxSx.Text = ""
                    ' For currency options the typed name is reset along with the box text.
                    TypedName = ""
                    TxtScripNameMcxSx.Left = cmbExchType.Left + cmbExchType.Width + 5
                    CmbOptionType.Left = TxtScripNameMcxSx.Left + TxtScripNameMcxSx.Width + 5
                    CmbExpiry.Left = CmbOptionType.Left + CmbOptionType.Width + 5
                    CmbStrikeRate.Left = CmbExpiry.Left + CmbExpiry.Width + 5
                    TxtScripCode.Left = CmbStrikeRate.Left + CmbStrikeRate.Width + 5
                    CmdAdd.Left = TxtScripCode.Left
                End If
                ' The option type items are cleared for every MCX-SX segment, not only options.
                CmbOptionType.Items.Clear()
            End If

            ' While m_OnLoad is True the change is not raised, so listeners hear only changes made
            ' after loading.
            If m_OnLoad = False Then
                RaiseEvent OnExchTypeChange(cmbExchType.Text)
            End If
            ' The message label is placed after the layout above so it sits 3 pixels right of
            ' CmdAdd's final position.
            LblMsg.Left = CmdAdd.Left + CmdAdd.Width + 3
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
#End Region

#Region "Toolstrip Button Event"
    Private Sub FnoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles FnoToolStripMenuItem.Click
        Dim browser As New frmwebBrowser()
    End Sub

    Private Sub NewsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles NewsToolStripMenuItem.Click
        Dim browser As New frmwebBrowser()
    End Sub

    Private Sub LiveTVToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles LiveTVToolStripMenuItem.Click
        Try
            ' Any exception from OpenEtNowWindow is logged, not shown to the user.
            OpenEtNowWindow()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region
End Class
