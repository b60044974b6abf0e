' Fills the second order's symbol, series, option-type, expiry and strike-price controls on the
' SimultaneousOrder form by filtering the scrip master data set g_DSScripMaster with condition
' strings built per segment. The derivative, commodity and currency fillers return early when
' txtSymbol2 is empty or still equals TypedName2. Otherwise they build a filter and pass it to row
' readers that reduce txtSymbol2 to its first word and collect option types, then to the expiry
' and strike builders. Expiry lists come from GetDistinctExpiryForSecondOrder or GetDataTable and
' are bound to cmbExpiry2 through a value/display column pair. m_bInCondition is held True around
' most of these programmatic updates, and errors go to ErrorLog instead of being raised.
Imports System.Windows.Forms
Imports System.Data
Imports Functions


Partial Public Class SimultaneousOrder
    Inherits System.Windows.Forms.Form

#Region "Second Script Region"

    ''' <summary>
    ''' Puts the first matching row's name into txtSymbol2 and lists every matching row's series.
    ''' GetUpperBound(0) &gt;= 0 means at least one row matched; with no rows nothing changes.
    ''' </summary>
    Private Sub FillEquityDataForSecondOrder(ByVal sSQL As String)
        Try
            Dim drEquitySpot() As DataRow
            drEquitySpot = GetDataRow(g_DSScripMaster, sSQL, "")
            If drEquitySpot.GetUpperBound(0) >= 0 Then
                m_bInCondition = True
                txtSymbol2.Text = Trim(drEquitySpot(0).Item("name"))
                ' Series are added only into an empty combo, so a second call for the same or
                ' another symbol does not append duplicates or replace the earlier list.
                If cmbSeries2.Items.Count = 0 Then
                    For i As Int16 = 0 To drEquitySpot.GetUpperBound(0)
                        cmbSeries2.Items.Add(Trim(drEquitySpot(i).Item("Series")))
                    Next
                End If
                m_bInCondition = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The exchange code and the selected index of cmbExchType2 pick the condition type: "B" with
    ''' index 1 gives 7, "B" with index 2 gives 8, and "N" gives 1. Any other combination leaves SQL
    ''' empty, so no rows are read, though the option-type step below may still run.
    ''' </summary>
    Private Sub FillDerivateDataForSecondOrder(ByVal Exch As String)
        Dim SQL As String = ""
        Try
            ' TypedName2 remembers the last symbol processed, so repeated calls for unchanged text
            ' skip every lookup.
            If txtSymbol2.Text.Trim = TypedName2 Then Return
            If txtSymbol2.Text.Trim = "" Then Return

            m_bInCondition = True

            If Exch = "B" Then
                ''XX as index and Stock Option
                If cmbExchType2.SelectedIndex = 1 Then
                    SQL = CreateDerivativeCondition("B"c, 7, "", txtSymbol2.Text.Trim, "", 0.0, "")
                ElseIf cmbExchType2.SelectedIndex = 2 Then
                    ''XX as index and Stock Option (Currency)
                    SQL = CreateDerivativeCondition("B"c, 8, "", txtSymbol2.Text.Trim, "", 0.0, "")
                End If
            ElseIf Exch = "N" Then
                SQL = CreateDerivativeCondition("N"c, 1, "", txtSymbol2.Text.Trim, "", 0.0, "")
            End If

            If SQL <> "" Then
                ' Option types are cleared before the reload so the list is rebuilt only from the
                ' new symbol's rows.
                If cmbExchType2.Text.ToUpper = "OPTIONS".ToUpper Then
                    cmbOptType2.Items.Clear()
                End If
                FillDriDataForSecondOrder(SQL)
                selectIndexForSecondOrder()
            End If

            ' For options, the first option type is selected and a type-6 condition for that type
            ' is narrowed to the selected expiry, e.g. " and Expiry= " followed by
            ' cmbExpiry2.SelectedValue, before strike prices are loaded.
            If cmbExchType2.Text.ToUpper = "OPTIONS".ToUpper And cmbOptType2.Items.Count > 0 Then
                ''XX as index and Stock Option
                cmbOptType2.SelectedIndex = 0
                SQL = CreateDeriCondition(CChar(cmbExch2.Text.Substring(0, 1)), 6, "", Trim(txtSymbol2.Text), "", 0.0, cmbOptType2.Text)
                If SQL <> "" Then
                    FillStrikeRateForSecondOrder(SQL & " and Expiry= " & cmbExpiry2.SelectedValue)
                End If
            End If
            ' Recording the symbol only after the lookups means a failed pass, which jumps to
            ' Catch, leaves TypedName2 unchanged and lets the next call try again.
            TypedName2 = txtSymbol2.Text.Trim
            m_bInCondition = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the derivative rows for a condition and normalizes the symbol to the first
    ''' space-separated word of the first row's Name.
    ''' </summary>
    Private Sub FillDriDataForSecondOrder(ByVal SQL As String)
        Dim dr() As DataRow
        Dim i As Int32 = 0
        Try
            dr = GetDataRow(g_DSScripMaster, SQL, "")
            If dr.GetUpperBound(0) >= 0 Then
                txtSymbol2.Text = Split(dr(0).Item("Name"), " ")(0)

                If cmbExchType2.Text = "Options" Then
                    For i = 0 To dr.GetUpperBound(0)
                        ' A CPType is added only when the row's name begins with the current
                        ' symbol, the type is not already listed, and its trimmed value is not
                        ' "XX", so the combo ends up holding distinct option types.
                        If txtSymbol2.Text.Trim = Split(dr(i).Item("Name"), " ")(0) AndAlso (cmbOptType2.Items.IndexOf(dr(i).Item("CPType")) < 0 And Trim(dr(i).Item("CPType")) <> "XX") Then
                            cmbOptType2.Items.Add(Trim(dr(i).Item("CPType")))
                        End If
                    Next
                End If
                ' Expiries are loaded only when the combo is empty, so an expiry list already
                ' bound is kept.
                If cmbExpiry2.Items.Count = 0 Then
                    GetDistinctExpiryForSecondOrder(SQL)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a commodity condition of type 1 for MCX or NCDEX, passing the first letter of the
    ''' exchange text. It rebinds the expiry list, then selects the first expiry and all of the
    ''' symbol text.
    ''' </summary>
    Private Sub FillCommodityDataForSecondOrder()
        Try

            Dim SQL As String = ""

            If txtSymbol2.Text.Trim = TypedName2 Then
                Return
            End If
            If txtSymbol2.Text.Trim = "" Then
                Return
            End If

            m_bInCondition = True

            ' Exchanges other than MCX and NCDEX build no condition, but TypedName2 is still
            ' updated below.
            If cmbExch2.Text.Trim = "MCX" Then
                SQL = CreateCommodityCondition(1, cmbExch2.Text.Substring(0, 1), 0L, txtSymbol2.Text, "0", 0.0, "", "", "")

                If SQL <> "" Then
                    FillMCXDataForSecondOrder(SQL, True)
                    If cmbExpiry2.Items.Count > 0 Then
                        cmbExpiry2.SelectedIndex = 0
                        ' Selecting the whole symbol text means the next typed character replaces
                        ' it.
                        txtSymbol2.SelectionStart = 0
                        txtSymbol2.SelectionLength = txtSymbol2.Text.Length
                    End If
                End If

            ElseIf cmbExch2.Text.Trim = "NCDEX" Then
                SQL = CreateNcdexCondition(1, cmbExch2.Text.Substring(0, 1), 0L, txtSymbol2.Text, "0", 0.0, "", "", "")

                If SQL <> "" Then
                    FillNCDEXDataForSecondOrder(SQL, True)
                    If cmbExpiry2.Items.Count > 0 Then
                        cmbExpiry2.SelectedIndex = 0
                        txtSymbol2.SelectionStart = 0
                        txtSymbol2.SelectionLength = txtSymbol2.Text.Length
                    End If
                End If
            End If
            TypedName2 = txtSymbol2.Text.Trim
            m_bInCondition = False

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Currency counterpart of the derivative path: a type-1 condition loads rows, and for
    ''' "CurrOpt" a type-7 condition for the first option type feeds the strike list. The comparison
    ''' ignores case.
    ''' </summary>
    Private Sub FillCurrencyDataForSecondOrder()
        Try
            Dim SQL As String = ""

            If txtSymbol2.Text.Trim = TypedName2 Then
                Return
            End If
            If txtSymbol2.Text.Trim = "" Then
                Return
            End If

            m_bInCondition = True

            SQL = CreateCurrencyCondition(1, "", txtSymbol2.Text.Trim, "", 0.0, "")

            If SQL <> "" Then
                If cmbExchType2.Text.ToUpper = "CurrOpt".ToUpper Then
                    cmbOptType2.Items.Clear()
                End If
                GetCurrencyDataForSecondOrder(SQL)
                selectIndexForSecondOrder()
            End If
            If cmbExchType2.Text.ToUpper = "CurrOpt".ToUpper And cmbOptType2.Items.Count > 0 Then
                cmbOptType2.SelectedIndex = 0
                SQL = CreateCurrencyCondition(7, "", txtSymbol2.Text.Trim, "", 0.0, cmbOptType2.Text)
                ' SQL is not checked for emptiness here, unlike the derivative path.
                FillStrikeRateForSecondOrder(SQL & " and Expiry= " & cmbExpiry2.SelectedValue)
            End If
            TypedName2 = txtSymbol2.Text.Trim
            m_bInCondition = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Rows are sorted by ascending Expiry, so row 0 is the earliest expiry. When
    ''' ShouldUpDateExpiry is True the expiry combo is rebound from all rows; otherwise only that
    ''' earliest row's scripcode is stored in m_scripCode2.
    ''' </summary>
    Private Sub FillMCXDataForSecondOrder(ByVal sSQL As String, ByVal ShouldUpDateExpiry As Boolean)
        Try
            Dim drComm() As DataRow
            drComm = GetDataRow(g_DSScripMaster, sSQL, "Expiry Asc")
            If drComm.GetUpperBound(0) >= 0 Then
                m_bInCondition = True

                txtSymbol2.Text = Trim(drComm(0).Item("name")).Split(New Char() {CChar(" ")})(0)
                If ShouldUpDateExpiry Then
                    ' The old binding is cleared before the new table from GetDataTable is
                    ' attached, and the member names match its "Text" and "Value" columns.
                    cmbExpiry2.DataSource = Nothing
                    cmbExpiry2.DataSource = GetDataTable(drComm, "")
                    cmbExpiry2.ValueMember = "Value"
                    cmbExpiry2.DisplayMember = "Text"
                Else
                    m_scripCode2 = Trim(drComm(0).Item("scripcode"))
                End If

                m_bInCondition = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as the MCX filler, applied to NCDEX rows.
    ''' </summary>
    Private Sub FillNCDEXDataForSecondOrder(ByVal sSQL As String, ByVal ShouldUpDateExpiry As Boolean)
        Try
            Dim drComm() As DataRow
            drComm = GetDataRow(g_DSScripMaster, sSQL, "Expiry Asc")
            If drComm.GetUpperBound(0) >= 0 Then
                m_bInCondition = True

                txtSymbol2.Text = Trim(drComm(0).Item("name")).Split(New Char() {CChar(" ")})(0)
                If ShouldUpDateExpiry Then
                    cmbExpiry2.DataSource = Nothing
                    cmbExpiry2.DataSource = GetDataTable(drComm, "")
                    cmbExpiry2.ValueMember = "Value"
                    cmbExpiry2.DisplayMember = "Text"
                Else
                    m_scripCode2 = Trim(drComm(0).Item("scripcode"))
                End If

                m_bInCondition = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Selects the first strike and first expiry when present; any exception here is swallowed
    ''' without logging.
    ''' </summary>
    Private Sub selectIndexForSecondOrder()
        Try
            If cmbStrikePrice2.Items.Count > 0 Then
                cmbStrikePrice2.SelectedIndex = 0
            End If
            If cmbExpiry2.Items.Count > 0 Then
                cmbExpiry2.SelectedIndex = 0
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads strike rates for the filter into a SortedList keyed by Double, so the bound keys
    ''' appear in ascending numeric order, and adds each rate as an autocomplete suggestion. For
    ''' example, a StrikeRate of 150.00 becomes the key 150 and the suggestion "150".
    ''' </summary>
    Private Sub FillStrikeRateForSecondOrder(ByVal Sql As String)
        Dim dtStrie As New DataTable
        Dim dic As New SortedList
        Try
            dtStrie = FilterTable(g_DSScripMaster.Tables(0), Sql, "")
            cmbStrikePrice2.AutoCompleteSource = AutoCompleteSource.CustomSource
            cmbStrikePrice2.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            cmbStrikePrice2.AutoCompleteCustomSource.Clear()

            ' The binding is cleared first, so with no matching rows the strike combo stays
            ' unbound and empty.
            cmbStrikePrice2.DataSource = Nothing
            If Not dtStrie Is Nothing Then
                If dtStrie.Rows.Count > 0 Then
                    For i As Integer = 0 To dtStrie.Rows.Count - 1
                        dic.Add(CDbl(dtStrie.Rows(i).Item("StrikeRate")), "")
                        cmbStrikePrice2.AutoCompleteCustomSource.Add(CStr(CDbl(dtStrie.Rows(i).Item("StrikeRate"))))
                    Next
                    cmbStrikePrice2.DataSource = dic.Keys
                    cmbStrikePrice2.Focus()
                End If
            End If
            ' This runs whether or not strikes were found, so focus always ends on cmbOptType2 on
            ' success.
            cmbOptType2.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a distinct, ascending expiry list for cmbExpiry2 with Expiry as the value and a
    ''' ddMMMyyyy date as the display text.
    ''' </summary>
    Private Sub GetDistinctExpiryForSecondOrder(ByVal Sql As String)

        Dim dt As New DataTable
        Dim dtNew As New DataTable
        Dim Row As DataRow
        Dim dtExpiry As New DataTable

        Try

            dt = FilterTable(g_DSScripMaster.Tables(0), Sql, "")
            dtExpiry.Columns.Add(New DataColumn("Expiry"))
            dtExpiry.Columns.Add(New DataColumn("ExpiryDate"))
            ' Expiry is made Int32 so the later sort is numeric rather than textual; this must
            ' happen before any row is added.
            dtExpiry.Columns("Expiry").DataType = Type.GetType("System.Int32")

            cmbExpiry2.DataSource = Nothing
            If Not dt Is Nothing Then
                Dim i As Int32
                If dt.Rows.Count > 0 Then
                    For i = 0 To dt.Rows.Count - 1
                        ' Rows whose Expiry is -1 are left out. A zero or negative Expiry other
                        ' than -1 is kept with empty display text, since only positive values are
                        ' converted to dates.
                        If dt.Rows(i).Item("Expiry") <> -1 Then
                            Row = dtExpiry.NewRow()
                            Row(0) = CDbl(dt.Rows(i).Item("Expiry"))
                            If dt.Rows(i).Item("Expiry") > 0 Then
                                Row(1) = Format(MyFunc.SecondsFrom1980ToDt(CUInt(dt.Rows(i).Item("Expiry"))), "ddMMMyyyy")
                            Else
                                Row(1) = ""
                            End If
                            dtExpiry.Rows.Add(Row)
                        End If
                    Next
                    ' ToTable with distinct set to True removes repeated Expiry/ExpiryDate pairs,
                    ' because many contracts share an expiry.
                    dtNew = dtExpiry.DefaultView.ToTable(True, "Expiry", "ExpiryDate")
                    ' The combo binds through the table's DefaultView, so this sort decides the
                    ' display order.
                    dtNew.DefaultView.Sort = "Expiry"

                    cmbExpiry2.DataSource = dtNew
                    cmbExpiry2.ValueMember = "Expiry"
                    cmbExpiry2.DisplayMember = "ExpiryDate"
                Else
                    cmbExpiry2.DataSource = Nothing
                End If
            Else
                cmbExpiry2.DataSource = Nothing
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the first row's ScripCode as the second order's scrip code, normalizes the symbol,
    ''' and for "CurrOpt" collects distinct option types other than "XX", using the same rule as the
    ''' derivative reader.
    ''' </summary>
    Public Sub GetCurrencyDataForSecondOrder(ByVal SQL As String)
        Dim dr() As DataRow
        Dim i As Int32 = 0
        Try
            dr = GetDataRow(g_DSScripMaster, SQL, "")
            If dr.GetUpperBound(0) >= 0 Then
                m_scripCode2 = CInt(dr(0).Item("ScripCode"))
                txtSymbol2.Text = Split(dr(0).Item("Name"), " ")(0)

                If cmbExchType2.Text = "CurrOpt" Then
                    For i = 0 To dr.GetUpperBound(0)
                        If txtSymbol2.Text.Trim = Split(dr(i).Item("Name"), " ")(0) AndAlso (cmbOptType2.Items.IndexOf(dr(i).Item("CPType")) < 0 And Trim(dr(i).Item("CPType")) <> "XX") Then
                            cmbOptType2.Items.Add(Trim(dr(i).Item("CPType")))
                        End If
                    Next
                End If
            End If

            ' Unlike the derivative reader, this check runs even when no rows matched. For
            ' currency options the expiry query excludes "XX" rows, so only expiries of actual
            ' option contracts are listed.
            If cmbExpiry2.Items.Count = 0 Then
                If cmbExchType2.Text.Trim = "CurrOpt" Then
                    GetDistinctExpiryForSecondOrder(SQL & " AND CPType<>'XX'") '' Selecting the Derivative  with only CE and PE and without XX
                Else
                    GetDistinctExpiryForSecondOrder(SQL)
                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Turns expiries into a two-column Text/Value table sorted by Value; if an exception occurs,
    ''' it is logged and Nothing is returned.
    ''' </summary>
    Private Function GetDataTable(ByVal Dr() As DataRow, Optional ByVal ExchType As String = "") As DataTable
        Try
            Dim row As DataRow
            Dim dt As New DataTable
            dt.Columns.Add("Text", Type.GetType("System.String"))
            dt.Columns.Add("Value", Type.GetType("System.Int32"))

            ' "ND" ignores the rows and uses the global near, next and far expiries, adding only
            ' those greater than 100, so zero to three rows result.
            If ExchType = "ND" Then
                row = dt.NewRow
                If g_lNearExpiry > 100 Then
                    row("Text") = Format(MyFunc.SecondsFrom1980ToDt(CUInt(g_lNearExpiry)), "ddMMMyyy")
                    row("Value") = g_lNearExpiry
                    dt.Rows.Add(row)
                End If
                If g_lNextExpiry > 100 Then
                    row = dt.NewRow
                    row("Text") = Format(MyFunc.SecondsFrom1980ToDt(CUInt(g_lNextExpiry)), "ddMMMyyy")
                    row("Value") = g_lNextExpiry
                    dt.Rows.Add(row)
                End If
                If g_lFarExpiry > 100 Then
                    row = dt.NewRow
                    row("Text") = Format(MyFunc.SecondsFrom1980ToDt(CUInt(g_lFarExpiry)), "ddMMMyyy")
                    row("Value") = g_lFarExpiry
                    dt.Rows.Add(row)
                End If
            ElseIf ExchType = "BD" Then
                ' "BD" keeps the first occurrence of each Expiry through the hashtable and skips
                ' -1.
                Dim Hash_uniqueExpiry As New Hashtable
                For i As Int16 = 0 To Dr.GetUpperBound(0)
                    row = dt.NewRow
                    If Not Hash_uniqueExpiry.ContainsKey(Dr(i).Item("Expiry")) Then
                        Hash_uniqueExpiry.Add(Dr(i).Item("Expiry"), Dr(i).Item("Expiry"))
                        If Dr(i).Item("Expiry") <> -1 Then
                            row("Text") = Format(MyFunc.SecondsFrom1980ToDt(CUInt(Dr(i).Item("Expiry"))), "ddMMMyyyy")
                            row("Value") = Dr(i).Item("Expiry")
                            dt.Rows.Add(row)
                        End If
                    End If
                Next
            Else
                ' The default branch, used by the MCX and NCDEX fillers, keeps every row without
                ' removing duplicates.
                For i As Int16 = 0 To Dr.GetUpperBound(0)
                    row = dt.NewRow
                    ' A row with exactly this Expiry keeps its value but gets empty display text,
                    ' while -1 rows are skipped.
                    If Dr(i).Item("Expiry") = -315532800 Then
                        row("Text") = ""
                        row("Value") = Dr(i).Item("Expiry")
                    ElseIf Dr(i).Item("Expiry") = -1 Then
                        Continue For
                    Else
                        row("Text") = Format(MyFunc.SecondsFrom1980ToDt(CUInt(Dr(i).Item("Expiry"))), "ddMMMyyyy")
                        row("Value") = Dr(i).Item("Expiry")
                    End If
                    dt.Rows.Add(row)
                Next
            End If
            dt.DefaultView.Sort = "Value"
            Return dt
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Nothing
    End Function

End Class
