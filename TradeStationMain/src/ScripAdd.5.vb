' These ScripAdd members fill the control's inputs from the scrip and scheme master DataSets
' through row-filter strings passed to GetDataRow. Each fill method writes the first matching
' row's code into TxtScripCode and fills a combo list only when it is empty. They set
' m_bInCondition while they change controls, and the strike and option-type key handlers check
' that flag and ignore keys while it is set. Enter in the series, expiry, strike, option-type and
' NSEL name fields goes to CmdAdd_Click, which resolves the code, looks up names through
' GetScripFullName and raises OnScripAdd. Errors are passed to ErrorLog and not rethrown.
Option Explicit On

Partial Public Class ScripAdd
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Only GetScripFullName sets Symbol and Category, and CmdAdd_Click passes them on with the
    ''' event; when no row matches, both keep their earlier values.
    ''' </summary>
    Private Symbol As String
    Private Category As String

    ''' <summary>
    ''' Rows are sorted by Expiry ascending, so Result(0) is the earliest expiry and supplies the
    ''' code and the name's first word: a name "ABC X" gives "ABC". For CurrOpt, option types come
    ''' only from rows whose first name word matches, and duplicates, "XX" and blank types are
    ''' skipped. The expiry list is filled from the same filter only when it is empty.
    ''' </summary>
    Public Sub FillMcxSXDataOnMDI(ByVal sSQL As String, ByVal ShouldUpDateExpiry As Boolean)
        Dim Result() As DataRow
        Dim FirstIdx As Integer = 0
        Dim UpperBound As Integer
        Try
            Result = GetDataRow(g_DSScripMaster, sSQL, "Expiry Asc")
            If Result.GetUpperBound(0) >= 0 Then
                ' The flag stays set while the text boxes and combos change, so handlers that test
                ' m_bInCondition return early instead of acting on half-filled controls.
                m_bInCondition = True
                TxtScripCode.Text = CInt(Result(0).Item("ScripCode"))
                TxtScripNameMcxSx.Text = Trim(CStr(Result(0).Item("name"))).Split(" "c)(0)
                If cmbExchType.Text = "CurrOpt" Then
                    UpperBound = Result.GetUpperBound(0)
                    For FirstIdx = 0 To UpperBound
                        If TxtScripNameMcxSx.Text.Trim = Split(Result(FirstIdx)("Name"), " ")(0) Then
                            If CmbOptionType.Items.IndexOf(Result(FirstIdx)("CPType")) < 0 And Trim(CStr(Result(FirstIdx)("CPType"))) <> "XX" And Trim(CStr(Result(FirstIdx)("CPType"))) <> "" Then
                                CmbOptionType.Items.Add(Trim(CStr(Result(FirstIdx)("CPType"))))
                            End If
                        End If
                    Next
                End If
                If CmbExpiry.Items.Count = 0 Then
                    GetDistinctExpiry(sSQL)
                End If
                m_bInCondition = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Equity scrips: the code comes from the first matching row, and an empty series list gets one
    ''' entry per matching row, in row order.
    ''' </summary>
    Public Sub FillEquityDataOnMDI(ByVal sSQL As String)
        Dim Result() As DataRow
        Dim FirstIdx As Int16
        Try
            Result = GetDataRow(g_DSScripMaster, sSQL, "")
            If Result.GetUpperBound(0) >= 0 Then
                m_bInCondition = True
                TxtScripCode.Text = Trim(CStr(Result(0).Item("scripcode")))
                If CmbSeries.Items.Count = 0 Then
                    For FirstIdx = 0 To Result.GetUpperBound(0)
                        CmbSeries.Items.Add(Trim(CStr(Result(FirstIdx).Item("Series"))))
                    Next FirstIdx
                End If
                m_bInCondition = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Only Enter adds the scrip; any other key just clears the message.
    ''' </summary>
    Private Sub cmbSeries_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbSeries.KeyDown
        Try
            LblMsg.Text = ""
            If e.KeyCode = Windows.Forms.Keys.Enter Then
                Me.CmdAdd_Click(sender, e)
            Else
                Select Case e.KeyCode
                End Select
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Mutual fund schemes are read from the scheme master, and both the BSE and NSE name boxes
    ''' show "Name| Symbol". Series codes are mapped case-insensitively: "dr" becomes DR and then
    ''' "Dividend Reinvestment", DP becomes "Dividend Payout", and any other value, blank included,
    ''' becomes "Growth".
    ''' </summary>
    Public Sub FillMutualFundData(ByVal sSQL As String)
        Dim Result() As DataRow
        Dim FirstIdx As Int16
        Try
            Result = GetDataRow(g_DSSchemeMaster, sSQL, "")
            If Result.GetUpperBound(0) >= 0 Then
                m_bInCondition = True
                TxtScripCode.Text = Trim(CStr(Result(0).Item("SchemeCode")))
                TxtMfScripnameBse.Text = Trim(CStr(Result(0).Item("Name"))) & "| " & Trim(CStr(Result(0).Item("Symbol")))
                TxtMFScripNameNse.Text = Trim(CStr(Result(0).Item("Name"))) & "| " & Trim(CStr(Result(0).Item("Symbol")))
                If CmbSeries.Items.Count = 0 Then
                    For FirstIdx = 0 To Result.GetUpperBound(0)

                        CmbSeries.Items.Add(Trim(CStr(IIf(Result(FirstIdx).Item("Series").ToString.ToUpper = "DP", "Dividend Payout", IIf(Result(FirstIdx).Item("Series").ToString.ToUpper = "DR", "Dividend Reinvestment", "Growth")))))

                    Next FirstIdx
                End If
                m_bInCondition = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub TxtScripNameNSEL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtScripNameNSEL.KeyDown
        Try
            LblMsg.Text = ""
            ' The lost-focus lookup runs first, so the code and series are resolved before
            ' CmdAdd_Click reads them.
            If e.KeyCode = Windows.Forms.Keys.Enter Then
                TxtScripNameNSEL_LostFocus(sender, e)
                Me.CmdAdd_Click(sender, e)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try
    End Sub

    Private Sub TxtScripNameNSEL_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtScripNameNSEL.LostFocus
        Dim sSQL As String = ""
        Try
            ' An empty name leaves the code and the series list unchanged.
            If TxtScripNameNSEL.Text = "" Then Exit Sub
            ' Single quotes are doubled to escape them in the row filter. A row must match the
            ' typed name, and also the current code when that code belongs to the name, as
            ' fillScripAddControl sets it.
            sSQL = "Exch='N' AND [Name] ='" & Trim(TxtScripNameNSEL.Text).Replace("'", "''") & "'"
            Dim sCodeSQL As String = " AND [ScripCode] = '" & TxtScripCode.Text.Replace("'", "''") & "'"
            If TxtScripCode.Text <> "" AndAlso GetDataRow(g_DSScripMaster, sSQL & sCodeSQL, "").GetUpperBound(0) >= 0 Then sSQL &= sCodeSQL
            If sSQL <> "" Then
                ' The list is cleared because FillNSELDataOnMDI fills series only into an empty
                ' list; without this the old series would stay.
                CmbSeries.Items.Clear()
                Me.FillNSELDataOnMDI(sSQL)
                If CmbSeries.Items.Count > 0 Then
                    ' Choosing the first series and selecting all of the name text means the next
                    ' keystroke replaces the whole name.
                    CmbSeries.SelectedIndex = 0
                    TxtScripNameNSEL.SelectionStart = 0
                    TxtScripNameNSEL.SelectionLength = TxtScripNameNSEL.Text.Length
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try
    End Sub
    ''' <summary>
    ''' The name box is overwritten with the stored name of the first row, and the series list holds
    ''' each distinct Instrument value once.
    ''' </summary>
    Public Sub FillNSELDataOnMDI(ByVal sSQL As String)
        Dim Result() As DataRow
        Dim FirstIdx As Int16
        Try
            Result = GetDataRow(g_DSScripMaster, sSQL, "")
            If Result.GetUpperBound(0) >= 0 Then
                m_bInCondition = True
                TxtScripCode.Text = Trim(CStr(Result(0).Item("scripcode")))
                TxtScripNameNSEL.Text = Trim(CStr(Result(0).Item("name")))
                If CmbSeries.Items.Count = 0 Then
                    For FirstIdx = 0 To Result.GetUpperBound(0)
                        If Not CmbSeries.Items.Contains(Trim(CStr(Result(FirstIdx).Item("Instrument")))) Then
                            CmbSeries.Items.Add(Trim(CStr(Result(FirstIdx).Item("Instrument"))))
                        End If
                    Next FirstIdx
                End If
                m_bInCondition = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The spread master is searched when the filter text contains an uppercase "P" anywhere. In
    ''' the filter CmdAdd_Click builds, the field names contain only lowercase p, so the P comes
    ''' from ExchType='P' or from the code itself. A spread row gives "symbol expiry" as both full
    ''' name and symbol, with an empty category.
    ''' </summary>
    Public Function GetScripFullName(ByVal SQL As String) As String
        Try
            Dim Result() As DataRow

            If SQL.Contains("P") Then
                Result = GetDataRow(g_DSSpreadScripMaster, SQL, "")

                If Result.GetUpperBound(0) >= 0 Then
                    ScripFullName = CStr(Result(0).Item("symbol").ToString) & " " & CStr(Result(0).Item("Expiry").ToString)
                    Symbol = CStr(Result(0).Item("symbol").ToString) & " " & CStr(Result(0).Item("Expiry").ToString)
                    Category = ""
                End If
            Else
                Result = GetDataRow(g_DSScripMaster, SQL, "")

                If Result.GetUpperBound(0) >= 0 Then
                    ScripFullName = CStr(Result(0).Item("FullName").ToString)
                    Symbol = CStr(Result(0).Item("Name").ToString)
                    Category = CStr(Result(0).Item("WireCat").ToString)
                End If
            End If


            ' Callers split the result on "|", first part full name and second part symbol. When
            ' no row matches, ScripFullName keeps whatever value it had before.
            GetScripFullName = ScripFullName & "|" & Symbol
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    Private Sub CmbExpiry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbExpiry.KeyDown
        Try
            LblMsg.Text = ""

            ' Enter adds the scrip; other keys only clear the message.
            If e.KeyCode = Windows.Forms.Keys.Enter Then
                Me.CmdAdd_Click(sender, e)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Selects the first strike and the first expiry when those lists have items; exceptions are
    ''' swallowed without logging.
    ''' </summary>
    Private Sub selectIndex()
        Try
            If CmbStrikeRate.Items.Count > 0 Then
                CmbStrikeRate.SelectedIndex = 0
            End If

            If CmbExpiry.Items.Count > 0 Then
                CmbExpiry.SelectedIndex = 0
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmbStrikeRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbStrikeRate.KeyDown
        Try
            ' Both a strike and an expiry must be selected before anything happens.
            If CmbStrikeRate.SelectedIndex = -1 Then Exit Sub
            If CmbExpiry.SelectedIndex = -1 Then Exit Sub
            ' Any key clears the code, even while m_bInCondition is set, so GetScripCode in
            ' CmdAdd_Click has to resolve it again from the chosen strike and expiry.
            TxtScripCode.Text = ""
            If m_bInCondition Then Exit Sub
            If CmbStrikeRate.Text.Trim = "" Then Exit Sub
            If e.KeyCode = Windows.Forms.Keys.Enter Then
                Me.CmdAdd_Click(sender, e)
            Else
                Select Case e.KeyCode
                End Select
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try
    End Sub

    Private Sub CmbOptionType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbOptionType.KeyDown
        Try
            LblMsg.Text = ""
            If CmbOptionType.SelectedIndex = -1 Then Exit Sub
            If CmbStrikeRate.SelectedIndex = -1 Then Exit Sub
            If CmbExpiry.SelectedIndex = -1 Then Exit Sub
            If CmbOptionType.SelectedIndex = -1 Then Exit Sub
            ' A set flag means another fill or add is already running, so the key is ignored.
            If m_bInCondition Then Exit Sub

            ' The flag blocks re-entry during the add. The inner Try logs failures so that the
            ' next line still runs and clears the flag.
            m_bInCondition = True

            Try
                If e.KeyCode = Windows.Forms.Keys.Enter Then
                    Me.CmdAdd_Click(sender, e)
                End If
            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
            End Try

            m_bInCondition = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Raises OnScripAdd for the scrip resolved in TxtScripCode, which GetScripCode first takes
    ''' again from the chosen expiry, option type and strike: the exchange is the first letter
    ''' of CmbExch (N, B, M), the type C for equity, U for currency, P for spread contracts and D
    ''' for other futures and options. Nothing is raised while no scrip is resolved.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Dim Exch, ExchType As String
        Try
            GetScripCode()
            ' CmbExch must be non-empty before Substring takes its first character; a blank code
            ' means GetScripCode found no scrip.
            If TxtScripCode.Text.Trim = "" Or CmbExch.Text = "" Then Exit Sub
            Exch = CmbExch.Text.Substring(0, 1).ToUpper
            Select Case cmbExchType.Text.ToUpper
                Case "EQUITY"
                    ExchType = "C"
                Case "CURRFUT", "CURROPT"
                    ExchType = "U"
                Case Else
                    ' Contract type index 1 means a spread, which also sends GetScripFullName to
                    ' the spread master.
                    ExchType = IIf(cmbContractType.SelectedIndex = 1, "P", "D")
            End Select
            ' GetScripFullName also sets Symbol and Category from the matched row.
            Dim FullName As String = GetScripFullName("Exch='" & Exch & "' AND ExchType='" & ExchType & "' AND ScripCode='" & TxtScripCode.Text.Trim & "'").Split("|"c)(0)
            RaiseEvent OnScripAdd(Exch, ExchType, TxtScripCode.Text.Trim, Symbol, FullName, Category)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' NSE and BSE futures and options: the code comes from the first matching row (earliest
    ''' expiry); for options the option types are listed and an empty strike list is filled. An
    ''' empty expiry list is filled from the same condition.
    ''' </summary>
    Private Sub FillDriData(ByVal SQL As String)
        Try
            Dim Result() As DataRow = GetDataRow(g_DSScripMaster, SQL, "Expiry Asc")
            If Result.GetUpperBound(0) >= 0 Then
                m_bInCondition = True
                ' CInt throws for a non-numeric code; the exception is caught and logged, and the
                ' fill stops.
                TxtScripCode.Text = CInt(Result(0).Item("ScripCode"))
                If cmbExchType.Text = "Options" Then
                    For Each dr As DataRow In Result
                        ' Option types are trimmed and added once each, and "XX" is skipped.
                        If CmbOptionType.Items.IndexOf(Trim(CStr(dr("CPType")))) < 0 And Trim(CStr(dr("CPType"))) <> "XX" Then
                            CmbOptionType.Items.Add(Trim(CStr(dr("CPType"))))
                        End If
                    Next
                    ' Strikes are loaded from the same filter only when the list is empty, so an
                    ' existing strike list is kept.
                    If CmbStrikeRate.Items.Count = 0 Then FillStrikeRate(SQL)
                End If
                m_bInCondition = False
            End If
            ' Unlike FillMcxSXDataOnMDI, this check runs even when no row matched, so an empty
            ' expiry list is still filled from the filter.
            If CmbExpiry.Items.Count = 0 Then
                GetDistinctExpiry(SQL)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
