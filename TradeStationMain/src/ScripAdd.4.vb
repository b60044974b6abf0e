' Handles the scrip-name textboxes of the scrip-adding control for the currency, mutual fund,
' commodity, NCDEX, MCX/SX and cash/F&O segments. Most boxes follow one pattern. TextChanged
' clears LblMsg and TxtScripCode. LostFocus builds a filter with that segment's condition builder,
' runs it against g_DSScripMaster, and fills TxtScripCode, CmbSeries, CmbOptionType and CmbExpiry.
' On Enter, KeyDown runs the LostFocus lookup, calls CmdAdd_Click, then selects the text.
' TypedName is one field shared by all boxes and holds the last name looked up, so leaving an
' unchanged box skips the lookup. m_bInCondition is raised while code writes to the boxes, which
' stops the TextChanged handlers from wiping the code just found.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports System.Web
Imports Newtonsoft.Json

Partial Public Class ScripAdd
    Inherits System.Windows.Forms.UserControl

#Region "Currency"
    ''' <summary>
    ''' Takes the first matching row's ScripCode and the first word of its Name. For CurrOpt it also
    ''' collects the distinct option types of all rows that share that first word. The expiry list
    ''' is loaded only if CmbExpiry is still empty, which is why the LostFocus callers clear it
    ''' before calling.
    ''' </summary>
    Public Sub FillCurrencyData(ByVal SQL As String)
        Dim iLst As Integer = 0
        Try
            ' The empty sort argument keeps the rows in the order GetDataRow returns them, so
            ' "first match" depends on that order.
            Dim dtr() As DataRow = GetDataRow(g_DSScripMaster, SQL, "")
            If dtr.GetUpperBound(0) >= 0 Then
                TxtScripCode.Text = CInt(dtr(0)("ScripCode"))
                ' An Exch value of N puts the name in TxtScriNameCurr; any other value puts it in
                ' txtScripNameBseCurr. Both branches otherwise do the same work.
                If dtr(0)("Exch").ToString.ToUpper = "N" Then
                    ' Only the first space-separated word is kept. For example, a Name of "ABC
                    ' 27MAR 80 CE" writes "ABC".
                    TxtScriNameCurr.Text = Split(dtr(0)("Name"), " ")(0)
                    If cmbExchType.Text = "CurrOpt" Then
                        ' Rows whose first word differs from the chosen name are skipped, so the
                        ' option types come from one underlying name only.
                        For iLst = 0 To dtr.GetUpperBound(0)
                            If TxtScriNameCurr.Text.Trim = Split(dtr(iLst)("Name"), " ")(0) Then
                                ' Each CPType is added once, and rows whose CPType is XX are never
                                ' added to the option list.
                                If CmbOptionType.Items.IndexOf(dtr(iLst)("CPType")) < 0 And Trim(dtr(iLst)("CPType")) <> "XX" Then
                                    CmbOptionType.Items.Add(Trim(dtr(iLst)("CPType")))
                                End If
                            End If
                        Next
                    End If
                Else
                    txtScripNameBseCurr.Text = Split(dtr(0)("Name"), " ")(0)
                    If cmbExchType.Text = "CurrOpt" Then
                        For iLst = 0 To dtr.GetUpperBound(0)
                            If txtScripNameBseCurr.Text.Trim = Split(dtr(iLst)("Name"), " ")(0) Then
                                If CmbOptionType.Items.IndexOf(dtr(iLst)("CPType")) < 0 And Trim(dtr(iLst)("CPType")) <> "XX" Then
                                    CmbOptionType.Items.Add(Trim(dtr(iLst)("CPType")))
                                End If
                            End If
                        Next
                    End If
                End If
                ' SQL is passed ByVal, so this XX filter narrows only the string handed to
                ' GetDistinctExpiry below, not the caller's copy. It is added only when at least
                ' one row was found.
                If cmbExchType.Text = "CurrFut" Then
                    SQL += " AND CPType = 'XX' "
                End If
            End If

            ' When CmbExpiry already has items, the expiries are left as they are and this lookup
            ' does not reload them.
            If CmbExpiry.Items.Count = 0 Then
                GetDistinctExpiry(SQL)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' On Enter, the lookup runs before CmdAdd_Click so that TxtScripCode is filled when the add
    ''' happens. SelectAll then lets the next keystrokes replace the name.
    ''' </summary>
    Private Sub txtScripNameBseCurr_KeyDown(sender As Object, e As KeyEventArgs) Handles txtScripNameBseCurr.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                txtScripNameBseCurr_LostFocus(sender, e)
                CmdAdd_Click(sender, e)
                txtScripNameBseCurr.SelectAll()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The LostFocus for the second currency textbox uses CreateCurrencyCondition_BSE instead of
    ''' the condition builder used for TxtScriNameCurr.
    ''' </summary>
    Private Sub txtScripNameBseCurr_LostFocus(sender As Object, e As EventArgs) Handles txtScripNameBseCurr.LostFocus
        Dim sSQL As String = ""
        Try
            ' When the name is the same as the last one looked up, the lookup is skipped and the
            ' existing expiry, option and code selections are kept.
            If txtScripNameBseCurr.Text.Trim = TypedName Then
                Return
            End If
            ' The old expiries and code are cleared before the empty-text check. A blanked box
            ' therefore leaves no stale code, while TypedName keeps the old name.
            CmbExpiry.DataSource = Nothing
            CmbExpiry.Items.Clear()
            TxtScripCode.Text = ""

            If txtScripNameBseCurr.Text.Trim = "" Then
                Return
            End If
            ' Raised before any filling, so the TextChanged handler does not clear TxtScripCode
            ' when FillCurrencyData rewrites the name.
            m_bInCondition = True
            sSQL = CreateCurrencyCondition_BSE(1, "", txtScripNameBseCurr.Text.Trim, "", 0, "")
            If sSQL <> "" Then
                ' The option types are cleared only for CurrOpt, so FillCurrencyData builds a
                ' fresh list for the new name.
                If cmbExchType.Text.ToUpper = "CurrOpt".ToUpper Then
                    CmbOptionType.Items.Clear()
                End If
                FillCurrencyData(sSQL)

                ' When the lookup comes from the market depth or chart path (CallingFromMDnChart
                ' set), selectIndex is not called.
                If CallingFromMDnChart = False Then
                    selectIndex()
                End If
            End If
            ' The first option type is selected before FillExpiryAndStrikeRate runs, so that call
            ' has a type to work with.
            If cmbExchType.Text.ToUpper = "CurrOpt".ToUpper And CmbOptionType.Items.Count > 0 Then
                CmbOptionType.SelectedIndex = 0
                FillExpiryAndStrikeRate()
            End If

            ' TypedName is stored only after a lookup finishes without an exception, so a failed
            ' lookup will be retried on the next LostFocus.
            TypedName = txtScripNameBseCurr.Text.Trim
            m_bInCondition = False
        Catch ex As Exception
            ' Only the exception path resets CallingFromMDnChart; a successful lookup leaves it as
            ' it was.
            CallingFromMDnChart = False
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub txtScripNameBseCurr_TextChanged(sender As Object, e As EventArgs) Handles txtScripNameBseCurr.TextChanged
        Try
            LblMsg.Text = ""
            ' While code is filling the controls, the typed code is kept. Any user edit clears it,
            ' so a stale code cannot be added.
            If m_bInCondition = True Then Exit Sub
            TxtScripCode.Text = ""
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region
#Region "MutualFund"
    ''' <summary>
    ''' The NSE mutual-fund box runs the same Enter sequence: look up, add, then select the text.
    ''' </summary>
    Private Sub TxtMFScripNameNse_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMFScripNameNse.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                TxtMFScripNameNse_LostFocus(sender, e)
                CmdAdd_Click(sender, e)
                TxtMFScripNameNse.SelectAll()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub TxtMFScripNameNse_LostFocus(sender As Object, e As EventArgs) Handles TxtMFScripNameNse.LostFocus
        Dim sSQL As String = ""
        Try
            ' The lookup runs only when one of the first two CmbExch entries is selected (or none,
            ' index -1) and the type is MutualFund.
            If CmbExch.SelectedIndex <= 1 Then
                If cmbExchType.Text.ToUpper = "MutualFund".ToUpper Then
                    If TxtMFScripNameNse.Text.Trim = "" Then
                        Exit Sub
                    End If
                    m_bInCondition = True
                    Dim sWord() As String
                    ' The text must hold at least one '|'. The part between the first and second
                    ' '|', trimmed, is what goes to the condition. For example, "XYZ FUND | 101"
                    ' passes "101".
                    sWord = Split(TxtMFScripNameNse.Text, "|")
                    ' When no '|' is present, the handler clears the flag and leaves without a
                    ' lookup.
                    If UBound(sWord) < 1 Then
                        m_bInCondition = False
                        Exit Sub
                    End If
                    ' The exchange is passed as the first character of CmbExch's text.
                    sSQL = CreateMutualFundCondition(1, CmbExch.Text.Substring(0, 1), 0, sWord(1).ToString.Trim, "")
                    If sSQL <> "" Then
                        ' The series list is emptied before FillMutualFundData, so only series of
                        ' the new fund remain.
                        CmbSeries.Items.Clear()
                        FillMutualFundData(sSQL)
                        ' After a match, the first series is chosen and the whole name is selected
                        ' for overtyping.
                        If CmbSeries.Items.Count > 0 Then
                            CmbSeries.SelectedIndex = 0
                            TxtMFScripNameNse.SelectionStart = 0
                            TxtMFScripNameNse.SelectionLength = TxtMFScripNameNse.Text.Length
                        End If
                    End If
                End If
            End If
            m_bInCondition = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other LostFocus handlers, the mutual-fund ones do not use TypedName, so each
    ''' LostFocus repeats the lookup.
    ''' </summary>
    Private Sub TxtMFScripNameNse_TextChanged(sender As Object, e As EventArgs) Handles TxtMFScripNameNse.TextChanged
        Try
            LblMsg.Text = ""
            If m_bInCondition = True Then Exit Sub
            TxtScripCode.Text = ""
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' In the BSE mutual-fund box, LblMsg is cleared on every key here, not in TextChanged.
    ''' </summary>
    Private Sub TxtMfScripnameBse_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMfScripnameBse.KeyDown
        Try
            LblMsg.Text = ""
            If e.KeyCode = Keys.Enter Then
                TxtMfScripnameBse_LostFocus(sender, e)
                CmdAdd_Click(sender, e)
                TxtMfScripnameBse.SelectAll()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' This handler matches TxtMFScripNameNse_LostFocus step for step, working on the BSE box.
    ''' </summary>
    Private Sub TxtMfScripnameBse_LostFocus(sender As Object, e As EventArgs) Handles TxtMfScripnameBse.LostFocus
        Dim sSQL As String = ""
        Try
            If CmbExch.SelectedIndex <= 1 Then
                If cmbExchType.Text.ToUpper = "MutualFund".ToUpper Then
                    If TxtMfScripnameBse.Text.Trim = "" Then
                        Exit Sub
                    End If
                    m_bInCondition = True
                    Dim sWord() As String
                    sWord = Split(TxtMfScripnameBse.Text, "|")
                    If UBound(sWord) < 1 Then
                        m_bInCondition = False
                        Exit Sub
                    End If
                    sSQL = CreateMutualFundCondition(1, CmbExch.Text.Substring(0, 1), 0, sWord(1).ToString.Trim, "")
                    If sSQL <> "" Then
                        CmbSeries.Items.Clear()
                        FillMutualFundData(sSQL)
                        If CmbSeries.Items.Count > 0 Then
                            CmbSeries.SelectedIndex = 0
                            TxtMfScripnameBse.SelectionStart = 0
                            TxtMfScripnameBse.SelectionLength = TxtMfScripnameBse.Text.Length
                        End If
                    End If
                End If
            End If
            m_bInCondition = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Any edit not made by code clears TxtScripCode, so an old code is never added for a changed
    ''' name.
    ''' </summary>
    Private Sub TxtMfScripnameBse_TextChanged(sender As Object, e As EventArgs) Handles TxtMfScripnameBse.TextChanged
        Try
            If m_bInCondition = True Then Exit Sub
            TxtScripCode.Text = ""
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region
#Region "Commodity"
    ''' <summary>
    ''' On Enter, the commodity box looks up, adds and selects its text; Escape does nothing.
    ''' </summary>
    Private Sub TxtScripNameComm_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtScripNameComm.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                TxtScripNameComm_LostFocus(sender, e)
                CmdAdd_Click(sender, e)
                TxtScripNameComm.SelectAll()
            ElseIf e.KeyCode = Keys.Escape Then
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' cmbExchType index 0 builds condition 6 with CPType XX. Index 1 builds condition 8 with a
    ''' blank CPType. Any other index leaves sSQL empty, so nothing is filled.
    ''' </summary>
    Private Sub TxtScripNameComm_LostFocus(sender As Object, e As System.EventArgs) Handles TxtScripNameComm.LostFocus
        Dim sSQL As String = ""
        Try
            If TxtScripNameComm.Text.Trim = TypedName Then
                Exit Sub
            End If
            CmbExpiry.DataSource = Nothing
            CmbExpiry.Items.Clear()
            ' This test is on the untrimmed text, unlike the TypedName check above, so
            ' whitespace-only text still goes on to a lookup.
            If TxtScripNameComm.Text = "" Then Exit Sub

            If cmbExchType.SelectedIndex = 0 Then
                sSQL = CreateCommodityCondition(6, CmbExch.Text.Substring(0, 1), 0, TxtScripNameComm.Text, "0", 0, "XX", "", "")
            ElseIf cmbExchType.SelectedIndex = 1 Then
                sSQL = CreateCommodityCondition(8, CmbExch.Text.Substring(0, 1), 0, TxtScripNameComm.Text, "0", 0, "", "", "")
            End If
            m_bInCondition = True
            ' For types other than Options, the data is filled here and again in the next block.
            ' On the second pass CmbExpiry already has items, so GetDistinctExpiry is not called
            ' again.
            If sSQL <> "" And cmbExchType.Text.ToUpper <> "OPTIONS".ToUpper Then
                FillCommodityDataOnMDI(sSQL, True)
                If CmbExpiry.Items.Count > 0 Then
                    CmbExpiry.SelectedIndex = 0
                    TxtScripNameComm.SelectionStart = 0
                    TxtScripNameComm.SelectionLength = TxtScripNameComm.Text.Length
                End If
            End If

            ' For Options this is the only fill. CmbOptionType is cleared first, unless the call
            ' comes from the chart path, so the new name's types replace the old ones.
            If sSQL <> "" Then
                If cmbExchType.Text.ToUpper = "OPTIONS".ToUpper And CallingFromMDnChart = False Then CmbOptionType.Items.Clear()
                FillCommodityDataOnMDI(sSQL, True)
                If CallingFromMDnChart = False Then
                    selectIndex()
                End If

            End If
            ' Selecting the first option type triggers the strike and expiry fill for it.
            If cmbExchType.Text.ToUpper = "OPTIONS".ToUpper And CmbOptionType.Items.Count > 0 Then
                CmbOptionType.SelectedIndex = 0
                FillExpiryAndStrikeRate()
            End If

            ' The flag is lowered and TypedName saved only on success. If an exception occurs, the
            ' catch leaves m_bInCondition as it was.
            m_bInCondition = False
            TypedName = TxtScripNameComm.Text.Trim
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Any edit not made by code clears the code of the commodity box.
    ''' </summary>
    Private Sub TxtScripNameComm_TextChanged(sender As Object, e As System.EventArgs) Handles TxtScripNameComm.TextChanged
        Try
            LblMsg.Text = ""
            If m_bInCondition = True Then Exit Sub
            TxtScripCode.Text = ""
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The rows are sorted by Expiry ascending, so row 0, whose code is taken, is the earliest
    ''' expiry. ShouldUpDateExpiry does not change the path; expiries load only when CmbExpiry is
    ''' empty.
    ''' </summary>
    Sub FillCommodityDataOnMDI(ByVal sSQL As String, ByVal ShouldUpDateExpiry As Boolean)
        Dim iLst As Integer = 0
        Try
            Dim dtr() As DataRow = GetDataRow(g_DSScripMaster, sSQL, "Expiry Asc")

            If dtr.GetUpperBound(0) >= 0 Then
                ' The flag guards the rewrite of the name to its first word. Setting it to False
                ' afterwards also lowers it for a caller that had raised it.
                m_bInCondition = True
                TxtScripCode.Text = CInt(dtr(0)("ScripCode"))
                TxtScripNameComm.Text = Trim(dtr(0)("name")).Split(CChar(" "))(0)
                m_bInCondition = False
            End If

            ' The comparison is case-sensitive against "Options", while the callers compare in
            ' upper case.
            If cmbExchType.Text = "Options" Then
                For iLst = 0 To dtr.GetUpperBound(0)
                    If TxtScripNameComm.Text.Trim = Split(dtr(iLst)("Name"), " ")(0) Then
                        ' Blank and XX CPType values are both skipped, so the option list holds
                        ' only real option types, each once.
                        If CmbOptionType.Items.IndexOf(dtr(iLst)("CPType")) < 0 And Trim(dtr(iLst)("CPType")) <> "XX" And Trim(dtr(iLst)("CPType")) <> "" Then
                            CmbOptionType.Items.Add(Trim(dtr(iLst)("CPType")))
                        End If
                    End If
                Next
            End If

            ' The sSQL used here is the caller's filter, unchanged; no XX narrowing is added.
            If CmbExpiry.Items.Count = 0 Then GetDistinctExpiry(sSQL)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region
#Region "Ncdex"
    ''' <summary>
    ''' On Enter, the NCDEX box looks up, adds and selects its text; Escape does nothing.
    ''' </summary>
    Private Sub TxtScripNameNcdex_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtScripNameNcdex.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                TxtScripNameNcdex_LostFocus(sender, e)
                CmdAdd_Click(sender, e)
                TxtScripNameNcdex.SelectAll()
            ElseIf e.KeyCode = Keys.Escape Then
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub TxtScripNameNcdex_LostFocus(sender As Object, e As EventArgs) Handles TxtScripNameNcdex.LostFocus
        Dim sSQL As String = ""
        Try
            ' CmbExpiry is cleared first, so GetDistinctExpiry loads the dates for the new
            ' name.
            If TxtScripNameNcdex.Text.Trim = TypedName Then Exit Sub
            CmbExpiry.DataSource = Nothing
            CmbExpiry.Items.Clear()
            If TxtScripNameNcdex.Text = "" Then Exit Sub

            ' NCDEX uses conditions 5 (CPType XX) and 6 (blank CPType) for cmbExchType indexes 0
            ' and 1.
            If cmbExchType.SelectedIndex = 0 Then
                sSQL = CreateNcdexCondition(5, CmbExch.Text.Substring(0, 1), 0, TxtScripNameNcdex.Text, "0", 0, "XX", "", "")
            ElseIf cmbExchType.SelectedIndex = 1 Then
                sSQL = CreateNcdexCondition(6, CmbExch.Text.Substring(0, 1), 0, TxtScripNameNcdex.Text, "0", 0, "", "", "")
            End If
            m_bInCondition = True
            ' Unlike the commodity path, the first fill also runs for Options, so the
            ' earliest-expiry code is set before the option list is rebuilt.
            If sSQL <> "" Then
                FillNcdxDataOnMDI(sSQL, True)
                If CmbExpiry.Items.Count > 0 Then
                    CmbExpiry.SelectedIndex = 0
                    TxtScripNameNcdex.SelectionStart = 0
                    TxtScripNameNcdex.SelectionLength = TxtScripNameNcdex.Text.Length
                End If
            End If

            If sSQL <> "" Then
                If cmbExchType.Text.ToUpper = "OPTIONS".ToUpper And CallingFromMDnChart = False Then CmbOptionType.Items.Clear()
                ' The second fill passes False. It still collects option types, but expiries stay
                ' as loaded by the first pass.
                FillNcdxDataOnMDI(sSQL, False)
                If CallingFromMDnChart = False Then
                    selectIndex()
                End If
            End If

            If cmbExchType.Text.ToUpper = "OPTIONS".ToUpper And CmbOptionType.Items.Count > 0 Then
                CmbOptionType.SelectedIndex = 0
                FillExpiryAndStrikeRate()
            End If
            m_bInCondition = False
            TypedName = TxtScripNameNcdex.Text.Trim
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Any edit not made by code clears the code of the NCDEX box.
    ''' </summary>
    Private Sub TxtScripNameNcdex_TextChanged(sender As Object, e As EventArgs) Handles TxtScripNameNcdex.TextChanged
        Try
            LblMsg.Text = ""
            If m_bInCondition = True Then Exit Sub
            TxtScripCode.Text = ""
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' This follows FillCommodityDataOnMDI, except that blank CPType values are not excluded from
    ''' the option list.
    ''' </summary>
    Sub FillNcdxDataOnMDI(ByVal sSQL As String, ByVal ShouldUpDateExpiry As Boolean)
        Dim iLst As Integer = 0
        Try

            ' Ordering by Expiry ascending makes row 0 the nearest expiry, whose code goes to
            ' TxtScripCode.
            Dim dtr() As DataRow = GetDataRow(g_DSScripMaster, sSQL, "Expiry Asc")
            If dtr.GetUpperBound(0) >= 0 Then
                m_bInCondition = True
                TxtScripCode.Text = CInt(dtr(0)("ScripCode"))
                TxtScripNameNcdex.Text = Trim(dtr(0)("name")).Split(CChar(" "))(0)
                m_bInCondition = False
            End If


            If cmbExchType.Text = "Options" Then
                For iLst = 0 To dtr.GetUpperBound(0)
                    If TxtScripNameNcdex.Text.Trim = Split(dtr(iLst)("Name"), " ")(0) Then
                        If CmbOptionType.Items.IndexOf(dtr(iLst)("CPType")) < 0 And Trim(dtr(iLst)("CPType")) <> "XX" Then
                            CmbOptionType.Items.Add(Trim(dtr(iLst)("CPType")))
                        End If
                    End If
                Next
            End If

            ' Because the first call has already filled CmbExpiry, this is reached with an empty
            ' list only on that first call.
            If CmbExpiry.Items.Count = 0 Then GetDistinctExpiry(sSQL)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region
#Region "MCX and SX"
    ''' <summary>
    ''' On Enter, the MCX/SX box looks up, adds and selects its text; Escape does nothing.
    ''' </summary>
    Private Sub TxtScripNameMcxSx_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtScripNameMcxSx.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                TxtScripNameMcxSx_LostFocus(sender, e)
                CmdAdd_Click(sender, e)
                TxtScripNameMcxSx.SelectAll()
            ElseIf e.KeyCode = Keys.Escape Then
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub TxtScripNameMcxSx_LostFocus(sender As Object, e As EventArgs) Handles TxtScripNameMcxSx.LostFocus
        Dim sSQL As String = ""
        Try
            If TxtScripNameMcxSx.Text.Trim = TypedName Then Exit Sub
            CmbExpiry.DataSource = Nothing
            CmbExpiry.Items.Clear()
            If TxtScripNameMcxSx.Text = "" Then Exit Sub
            m_bInCondition = True
            ' A single condition type (1) is used whatever cmbExchType holds.
            sSQL = CreateMcxSxCondition(1, CmbExch.Text.Substring(0, 1), 0, TxtScripNameMcxSx.Text, "0", 0, "")
            If sSQL <> "" Then
                ' The option list is rebuilt only when the type is CurrOpt.
                If cmbExchType.Text.ToUpper = "CurrOpt".ToUpper Then
                    CmbOptionType.Items.Clear()
                End If
                FillMcxSXDataOnMDI(sSQL, True)
                If CmbExpiry.Items.Count > 0 Then
                    CmbExpiry.SelectedIndex = 0
                    TxtScripNameMcxSx.SelectionStart = 0
                    TxtScripNameMcxSx.SelectionLength = TxtScripNameMcxSx.Text.Length
                End If
            End If
            ' As in the other segments, the first option type is chosen and the strike and expiry
            ' fill follows.
            If cmbExchType.Text.ToUpper = "CurrOpt".ToUpper And CmbOptionType.Items.Count > 0 Then
                CmbOptionType.SelectedIndex = 0
                FillExpiryAndStrikeRate()
            End If
            m_bInCondition = False
            TypedName = TxtScripNameMcxSx.Text.Trim

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Any edit not made by code clears the code of the MCX/SX box.
    ''' </summary>
    Private Sub TxtScripNameMcxSx_TextChanged(sender As Object, e As EventArgs) Handles TxtScripNameMcxSx.TextChanged
        Try
            LblMsg.Text = ""
            If m_bInCondition = True Then Exit Sub
            TxtScripCode.Text = ""
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region
#Region "Cash, F&O and NSE currency"
    ''' <summary>
    ''' One handler serves five textboxes. The sender decides which box is looked up and then
    ''' selected.
    ''' </summary>
    Private Sub TxtScripName_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtScripNameCash.KeyDown, TxtScripNameBse.KeyDown, TxtDerivScripName.KeyDown, txtBSEDeriv.KeyDown, TxtScriNameCurr.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                TxtScripName_LostFocus(sender, e)
                CmdAdd_Click(sender, e)
                CType(sender, TextBox).SelectAll()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the typed name in the scrip master of the selected exchange: a cash name fills the
    ''' series list, a futures or options name the expiries (and option types), a currency name its
    ''' expiries. The code of the first match goes to TxtScripCode.
    ''' </summary>
    Private Sub TxtScripName_LostFocus(sender As Object, e As EventArgs) Handles TxtScripNameCash.LostFocus, TxtScripNameBse.LostFocus, TxtDerivScripName.LostFocus, txtBSEDeriv.LostFocus, TxtScriNameCurr.LostFocus
        ' The textbox comes from the sender, so the same lookup and TypedName check work for
        ' whichever of the five boxes lost focus.
        Dim txtName As TextBox = CType(sender, TextBox)
        ' Both Options and CurrOpt count as options. This decides whether the option list is
        ' rebuilt and which derivative condition is used.
        Dim bOptions As Boolean = cmbExchType.Text.ToUpper = "OPTIONS" Or cmbExchType.Text.ToUpper = "CURROPT"
        Try
            ' TypedName is shared across the boxes. Leaving a different box that holds the same
            ' name also skips the lookup.
            If txtName.Text.Trim = TypedName Then Exit Sub
            CmbExpiry.DataSource = Nothing
            CmbExpiry.Items.Clear()
            CmbSeries.Items.Clear()
            TxtScripCode.Text = ""
            If txtName.Text.Trim = "" Then Exit Sub
            m_bInCondition = True
            If bOptions Then CmbOptionType.Items.Clear()
            ' Both cash boxes go through the equity filter, with the exchange taken as CmbExch's
            ' first character. The first series is then selected.
            If sender Is TxtScripNameCash Or sender Is TxtScripNameBse Then
                FillEquityDataOnMDI(CreateEquityCondition1(1, CmbExch.Text.Substring(0, 1), 0, txtName.Text.Trim, ""))
                If CmbSeries.Items.Count > 0 Then CmbSeries.SelectedIndex = 0
            ElseIf sender Is TxtScriNameCurr Then
                FillCurrencyData(CreateCurrencyCondition(1, "", txtName.Text.Trim, "", 0, ""))
            Else
                ' Derivative boxes use condition 8 for options and 7 for futures.
                FillDriData(CreateDerivativeCondition(CmbExch.Text.Substring(0, 1), IIf(bOptions, 8, 7), "", txtName.Text.Trim, "", 0, ""))
            End If
            ' selectIndex is skipped when the lookup comes from the chart or market depth path.
            If CallingFromMDnChart = False Then
                selectIndex()
            End If
            If bOptions And CmbOptionType.Items.Count > 0 Then
                CmbOptionType.SelectedIndex = 0
                FillExpiryAndStrikeRate()
            End If
            TypedName = txtName.Text.Trim
            m_bInCondition = False
        Catch ex As Exception
            ' The exception path resets the chart-call flag, so later user lookups do call
            ' selectIndex again.
            CallingFromMDnChart = False
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shared TextChanged handler for the five boxes. Any user edit clears the message and the code
    ''' so a stale code cannot be added.
    ''' </summary>
    Private Sub TxtScripName_TextChanged(sender As Object, e As EventArgs) Handles TxtScripNameCash.TextChanged, TxtScripNameBse.TextChanged, TxtDerivScripName.TextChanged, txtBSEDeriv.TextChanged, TxtScriNameCurr.TextChanged
        Try
            LblMsg.Text = ""
            If m_bInCondition = True Then Exit Sub
            TxtScripCode.Text = ""
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

End Class
