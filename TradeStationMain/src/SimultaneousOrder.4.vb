' Looks up instruments in the shared scrip master table `g_DSScripMaster` for the form's two order
' legs and fills each leg's symbol, series, expiry, option-type and strike controls. A leaving
' symbol box starts the chain: it checks that the scrip exists, sets the price precision, calls
' the exchange dispatcher, and then resolves the scrip code. The dispatcher picks one fill routine
' by exchange text and segment text. Each fill routine builds a filter condition, reads the
' matching rows, and rebinds the combo boxes. `TypedName` and `TypedName2` remember the last
' symbol handled for each leg, so an unchanged symbol is not looked up twice, while
' `m_bInCondition` is raised around the code's own rewrites of the symbol text.
Partial Public Class SimultaneousOrder
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

    ''' <summary>
    ''' Selects from position 0 for the trimmed text length, so typing on entry replaces the symbol
    ''' instead of appending to it.
    ''' </summary>
    Private Sub txtSymbol2_GotFocus(sender As Object, e As EventArgs) Handles txtSymbol2.GotFocus
        Try
            txtSymbol2.Select(0, txtSymbol2.Text.Trim.Length)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub txtSymbol2_LostFocus(sender As Object, e As EventArgs) Handles txtSymbol2.LostFocus
        Try
            ' The order type is reset on every exit from the box, even when the symbol is not
            ' found.
            cmbOrderType2.SelectedIndex = 0

            ' Nothing below runs unless the exchange, segment and symbol triple is found in the
            ' scrip master.
            If CheckScripInScripMaster(cmbExch2.Text.Trim, cmbExchType2.Text.Trim, txtSymbol2.Text.Trim) = True Then
                ' Currency segments get four-decimal price boxes and all others get two, so a
                ' currency price shows as "0.0000" and an equity price as "0.00".
                If cmbExchType2.Text.Trim = "CurrFut" Or cmbExchType2.Text.Trim = "CurrOpt" Then
                    txtPrice2.Text = "0.0000"
                    txtPrice2.DataType = QUAVOTRA.MyStringType.Numeric
                    txtPrice2.DecimalPlaces = 4

                    txtTriggerPrice2.Text = "0.0000"
                    txtTriggerPrice2.DataType = QUAVOTRA.MyStringType.Numeric
                    txtTriggerPrice2.DecimalPlaces = 4

                Else
                    txtPrice2.Text = "0.00"
                    txtPrice2.DataType = QUAVOTRA.MyStringType.Numeric
                    txtPrice2.DecimalPlaces = 2

                    txtTriggerPrice2.Text = "0.00"
                    txtTriggerPrice2.DataType = QUAVOTRA.MyStringType.Numeric
                    txtTriggerPrice2.DecimalPlaces = 2
                End If

                ' Must run before `GetScripCode`, because the fill routines set the series,
                ' expiry, strike and option-type combos that the scrip code is built from.
                FillScripDetailsForOrder2()
                ' For NCDEX the expiry argument is the combo's bound value, while every other
                ' exchange passes its displayed text. For example, NCDEX passes the stored expiry
                ' key, not a string like "25JAN2024".
                m_scripCode2 = GetScripCode(cmbExch2.Text, cmbExchType2.Text, CStr(IIf(cmbExch2.Text.Trim = "NCDEX", cmbExpiry2.SelectedValue, cmbExpiry2.Text)), cmbStrikePrice2.Text, cmbSeries2.Text, cmbOptType2.Text, txtSymbol2.Text)
                FillTotalQty2()
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the first leg's fill routine from the exchange and segment text. Any combination not
    ''' matched, such as MCX, NCDEX or BSE currency, falls through to the commodity routine, which
    ''' itself acts only for MCX and NCDEX.
    ''' </summary>
    Private Sub FillScripDetailsForOrder1()
        Try
            If (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And cmbExchType.Text.Trim = "Equity" Then
                FillSeriesForFirstOrder()
            ElseIf cmbExch.Text.Trim = "BSE" And (cmbExchType.Text.Trim = "Futures" Or cmbExchType.Text.Trim = "Options") Then
                FillDerivateDataForFirstOrder("B")
            ElseIf cmbExch.Text.Trim = "NSE" And (cmbExchType.Text.Trim = "Futures" Or cmbExchType.Text.Trim = "Options") Then
                FillDerivateDataForFirstOrder("N")
            ElseIf cmbExch.Text.Trim = "NSE" And (cmbExchType.Text.Trim = "CurrFut" Or cmbExchType.Text.Trim = "CurrOpt") Then
                FillCurrencyDataForFirstOrder()
            Else
                FillCommodityDataForFirstOrder()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub FillSeriesForFirstOrder()
        Try
            ' Skips the lookup when the symbol equals the one last processed. `TypedName` is
            ' shared by all first-leg fill routines.
            If txtSymbol1.Text.Trim = TypedName Then Exit Sub
            cmbExpiry1.DataSource = Nothing

            ' Only exchange list positions 0 and 1 are looked up here. A position of -1, with
            ' nothing selected, also passes this test.
            If cmbExch.SelectedIndex <= 1 Then
                If txtSymbol1.Text = "" Then Exit Sub

                ' The exchange is passed as its first letter, for example "N" for NSE.
                Dim sSQL As String = CreateEquityCondition1(1, cmbExch.Text.Substring(0, 1), 0, txtSymbol1.Text, "")
                If sSQL <> "" Then
                    ' The series list is cleared first, because `FillEquityDataForFirstOrder` adds
                    ' series only when the list is empty.
                    cmbSeries1.Items.Clear()
                    FillEquityDataForFirstOrder(sSQL)

                    If cmbSeries1.Items.Count > 0 Then
                        cmbSeries1.SelectedIndex = 0
                        txtSymbol1.SelectionStart = 0
                        txtSymbol1.SelectionLength = txtSymbol1.Text.Length
                    End If
                End If

            End If
            ' Reached when the lookup ran or the exchange index was above 1. An empty symbol exits
            ' earlier, so the empty text is never remembered.
            TypedName = txtSymbol1.Text.Trim()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub FillEquityDataForFirstOrder(ByVal sSQL As String)
        Try
            ' `GetUpperBound(0) >= 0` below means at least one row matched.
            Dim oDr() As DataRow = GetDataRow(g_DSScripMaster, sSQL, "")

            If oDr.GetUpperBound(0) >= 0 Then
                m_bInCondition = True
                ' Replaces the typed text with the matched row's `name`, trimmed. `m_bInCondition`
                ' brackets this rewrite so that code watching the symbol box can tell the change
                ' came from here.
                txtSymbol1.Text = Trim(oDr(0)("name"))

                If cmbSeries1.Items.Count = 0 Then
                    For i As Int16 = 0 To oDr.GetUpperBound(0)
                        cmbSeries1.Items.Add(Trim(oDr(i)("Series")))
                    Next
                End If
                m_bInCondition = False
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' `Exch` is "B" or "N". Any other value leaves `sWhere` empty, and the filling step is
    ''' skipped.
    ''' </summary>
    Private Sub FillDerivateDataForFirstOrder(ByVal Exch As String)
        Dim sWhere As String = ""
        Try
            If txtSymbol1.Text.Trim = TypedName Then Exit Sub
            If txtSymbol1.Text.Trim = "" Then Exit Sub
            m_bInCondition = True

            If Exch = "B" Then
                ' For BSE the condition depends on the segment's list position. Positions other
                ' than 1 and 2 give no condition.
                If cmbExchType.SelectedIndex = 1 Then
                    sWhere = CreateDerivativeCondition("B"c, 7, "", txtSymbol1.Text.Trim, "", 0, "")
                ElseIf cmbExchType.SelectedIndex = 2 Then
                    sWhere = CreateDerivativeCondition("B"c, 8, "", txtSymbol1.Text.Trim, "", 0, "")
                End If
            ElseIf Exch = "N" Then
                sWhere = CreateDerivativeCondition("N"c, 1, "", txtSymbol1.Text.Trim, "", 0, "")
            End If

            If sWhere <> "" Then
                ' For options, the option-type list is cleared so that `FillDriDataForFirstOrder`
                ' rebuilds it for this symbol.
                If cmbExchType.Text.ToUpper = "OPTIONS".ToUpper Then
                    cmbOptType1.Items.Clear()
                End If

                FillDriDataForFirstOrder(sWhere)
                ' After filling, the first strike and the first expiry are selected, if any exist.
                selectIndexForFirstOrder()
            End If

            If cmbExchType.Text.ToUpper = "OPTIONS".ToUpper And cmbOptType1.Items.Count > 0 Then
                cmbOptType1.SelectedIndex = 0

                ' Builds a second condition that also carries the first option type, then narrows
                ' it to the selected expiry value. That value is the integer key bound by
                ' `GetDistinctExpiryForFirstOrder`.
                sWhere = CreateDeriCondition(CChar(cmbExch.Text.Substring(0, 1)), 6, "", Trim(txtSymbol1.Text), "", 0, cmbOptType1.Text)

                If sWhere <> "" Then
                    FillStrikeRateForFirstOrder(sWhere & " and Expiry= " & cmbExpiry1.SelectedValue)
                End If
            End If
            ' The symbol is remembered and the flag dropped only on a normal finish. An exception
            ' skips both lines.
            TypedName = txtSymbol1.Text.Trim
            m_bInCondition = False

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub FillDriDataForFirstOrder(ByVal SQL As String)
        Dim oRow() As DataRow
        Dim i As Integer = 0
        Try
            oRow = GetDataRow(g_DSScripMaster, SQL, "")

            If oRow.GetUpperBound(0) >= 0 Then
                ' Keeps only the first space-separated word of the first row's name. For example,
                ' a name like "ABC 25JAN" leaves "ABC" in the box.
                txtSymbol1.Text = (Split(oRow(0)("Name"), " "))(0)

                If cmbExchType.Text = "Options" Then
                    For i = 0 To oRow.GetUpperBound(0)
                        ' Only rows whose name starts with that same word add option types. Each
                        ' distinct `CPType` is added once, and "XX" is excluded.
                        If txtSymbol1.Text.Trim = (Split(oRow(i)("Name"), " "))(0) Then
                            If cmbOptType1.Items.IndexOf(oRow(i)("CPType")) < 0 And Trim(oRow(i)("CPType")) <> "XX" Then
                                cmbOptType1.Items.Add(Trim(oRow(i)("CPType")))
                            End If
                        End If
                    Next
                End If

                ' Expiries are loaded only when the expiry combo is empty, so an existing list is
                ' left as it is.
                If cmbExpiry1.Items.Count = 0 Then
                    GetDistinctExpiryForFirstOrder(SQL)
                End If

            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub FillCommodityDataForFirstOrder()
        Try
            Dim sSQL As String = ""

            ' Same guards as the other first-leg routines: an unchanged or empty symbol does
            ' nothing.
            If txtSymbol1.Text.Trim = TypedName Then
                Exit Sub
            End If

            If txtSymbol1.Text.Trim = "" Then Exit Sub

            m_bInCondition = True
            ' Only MCX and NCDEX are handled. For any other exchange, only the symbol is
            ' remembered.
            If cmbExch.Text.Trim = "MCX" Then
                sSQL = CreateCommodityCondition(1, cmbExch.Text.Substring(0, 1), 0, txtSymbol1.Text, "0", 0, "", "", "")
                If sSQL <> "" Then
                    FillMCXDataForFirstOrder(sSQL, True)

                    ' Rows come back sorted by ascending expiry, so index 0 is the smallest expiry
                    ' value.
                    If cmbExpiry1.Items.Count > 0 Then
                        cmbExpiry1.SelectedIndex = 0
                        txtSymbol1.SelectionStart = 0
                        txtSymbol1.SelectionLength = txtSymbol1.Text.Length
                    End If
                End If
            ElseIf cmbExch.Text.Trim = "NCDEX" Then
                sSQL = CreateNcdexCondition(1, cmbExch.Text.Substring(0, 1), 0, txtSymbol1.Text, "0", 0, "", "", "")
                If sSQL <> "" Then
                    FillNCDEXDataForFirstOrder(sSQL, True)

                    If cmbExpiry1.Items.Count > 0 Then
                        cmbExpiry1.SelectedIndex = 0
                        txtSymbol1.SelectionStart = 0
                        txtSymbol1.SelectionLength = txtSymbol1.Text.Length
                    End If
                End If
            End If
            TypedName = txtSymbol1.Text.Trim
            m_bInCondition = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub FillCurrencyDataForFirstOrder()
        Try
            Dim sSQL As String = ""
            If txtSymbol1.Text.Trim = TypedName Then Exit Sub
            If txtSymbol1.Text.Trim = "" Then Exit Sub
            m_bInCondition = True
            ' The currency condition does not take an exchange letter, unlike the equity and
            ' derivative conditions.
            sSQL = CreateCurrencyCondition(1, "", txtSymbol1.Text.Trim, "", 0, "")

            If sSQL <> "" Then
                ' For currency options, the option-type list is cleared so that
                ' `GetCurrencyDataForFirstOrder` refills it for this symbol.
                If cmbExchType.Text.ToUpper = "CurrOpt".ToUpper Then
                    cmbOptType1.Items.Clear()
                End If
                GetCurrencyDataForFirstOrder(sSQL)
                selectIndexForFirstOrder()
            End If

            If cmbExchType.Text.ToUpper = "CurrOpt".ToUpper And cmbOptType1.Items.Count > 0 Then
                cmbOptType1.SelectedIndex = 0
                ' A different condition code is used when the first option type is added. The
                ' result is narrowed to the selected expiry, as for derivatives.
                sSQL = CreateCurrencyCondition(7, "", txtSymbol1.Text.Trim, "", 0, cmbOptType1.Text)
                FillStrikeRateForFirstOrder(sSQL & " and Expiry= " & cmbExpiry1.SelectedValue)
            End If

            TypedName = txtSymbol1.Text.Trim
            m_bInCondition = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' With `ShouldUpDateExpiry` True, the expiry combo is rebound from the matched rows. With
    ''' False, the first row's scrip code is stored instead.
    ''' </summary>
    Private Sub FillMCXDataForFirstOrder(ByVal sSQL As String, ByVal ShouldUpDateExpiry As Boolean)
        Try
            ' Sorted by `Expiry Asc`, so row 0, and therefore the first expiry entry, has the
            ' smallest expiry value.
            Dim oDr() As DataRow = GetDataRow(g_DSScripMaster, sSQL, "Expiry Asc")

            If oDr.GetUpperBound(0) >= 0 Then
                m_bInCondition = True
                txtSymbol1.Text = Trim(oDr(0)("name")).Split(New Char() {" "c})(0)
                If ShouldUpDateExpiry Then
                    ' `DataSource` is set to Nothing before the new table is assigned, which
                    ' clears the old binding.
                    cmbExpiry1.DataSource = Nothing
                    ' `ValueMember` and `DisplayMember` assume that `GetDataTable` returns columns
                    ' named "Value" and "Text".
                    cmbExpiry1.DataSource = GetDataTable(oDr, "")
                    cmbExpiry1.ValueMember = "Value"
                    cmbExpiry1.DisplayMember = "Text"
                Else
                    m_scripCode1 = Trim(oDr(0)("scripcode"))
                End If
                m_bInCondition = False
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as the MCX routine, applied to NCDEX rows.
    ''' </summary>
    Private Sub FillNCDEXDataForFirstOrder(ByVal sSQL As String, ByVal ShouldUpDateExpiry As Boolean)
        Try
            Dim oDr() As DataRow = GetDataRow(g_DSScripMaster, sSQL, "Expiry Asc")

            If oDr.GetUpperBound(0) >= 0 Then
                m_bInCondition = True
                txtSymbol1.Text = Trim(oDr(0)("name")).Split(New Char() {" "c})(0)
                If ShouldUpDateExpiry Then
                    cmbExpiry1.DataSource = Nothing
                    cmbExpiry1.DataSource = GetDataTable(oDr, "")
                    cmbExpiry1.ValueMember = "Value"
                    cmbExpiry1.DisplayMember = "Text"
                Else
                    m_scripCode1 = Trim(oDr(0)("scripcode"))
                End If
                m_bInCondition = False
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Any exception here is swallowed without logging.
    ''' </summary>
    Private Sub selectIndexForFirstOrder()
        Try
            If cmbStrikePrice1.Items.Count > 0 Then
                cmbStrikePrice1.SelectedIndex = 0
            End If
            If cmbExpiry1.Items.Count > 0 Then
                cmbExpiry1.SelectedIndex = 0
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fills the strike combo from rows matching `Sql`. Strikes go into a `SortedList` keyed by
    ''' Double, so they appear in ascending numeric order; for example, 105.5 and 100 are listed as
    ''' 100, 105.5.
    ''' </summary>
    Private Sub FillStrikeRateForFirstOrder(ByVal Sql As String)
        Dim dt As New DataTable
        Dim sl As New SortedList

        Try
            dt = FilterTable(g_DSScripMaster.Tables(0), Sql, "")

            ' Autocomplete draws on a custom list holding each strike as text, so typed strikes
            ' are suggested and completed.
            cmbStrikePrice1.AutoCompleteSource = AutoCompleteSource.CustomSource
            cmbStrikePrice1.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            cmbStrikePrice1.DataSource = Nothing
            cmbStrikePrice1.AutoCompleteCustomSource.Clear()

            If Not dt Is Nothing Then
                If dt.Rows.Count > 0 Then
                    For i As Integer = 0 To (dt.Rows.Count - 1)
                        ' A repeated strike makes `SortedList.Add` throw. The loop then stops
                        ' there, and the error is logged by the catch.
                        sl.Add(CDbl(dt.Rows(i)("StrikeRate")), "")
                        cmbStrikePrice1.AutoCompleteCustomSource.Add(CStr(CDbl(dt.Rows(i)("StrikeRate"))))
                    Next
                    cmbStrikePrice1.DataSource = sl.Keys
                    ' Focus goes to the strike combo only when strikes exist. It then always moves
                    ' on to the option-type combo.
                    cmbStrikePrice1.Focus()
                End If
            End If
            cmbOptType1.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a two-column expiry table: an Int32 key and a "ddMMMyyyy" label. The table is bound
    ''' to `cmbExpiry1` with the key as the value and the label as the display text.
    ''' </summary>
    Private Sub GetDistinctExpiryForFirstOrder(ByVal Sql As String)
        Dim dt As New DataTable, dtTemp As New DataTable
        Dim oRow As DataRow
        Dim dtExpiry As New DataTable

        Try
            dt = FilterTable(g_DSScripMaster.Tables(0), Sql, "")

            dtExpiry.Columns.Add(New DataColumn("Expiry"))
            dtExpiry.Columns.Add(New DataColumn("ExpiryDate"))
            dtExpiry.Columns("Expiry").DataType = GetType(System.Int32)
            cmbExpiry1.DataSource = Nothing

            If Not dt Is Nothing Then
                If dt.Rows.Count > 0 Then
                    For i As Integer = 0 To (dt.Rows.Count - 1)
                        ' Rows with an expiry of -1 are skipped. A positive expiry is formatted
                        ' through `SecondsFrom1980ToDt`, and zero or another negative value gets
                        ' an empty label.
                        If Not dt.Rows(i)("Expiry") = -1 Then
                            oRow = dtExpiry.NewRow
                            oRow(0) = CDbl(dt.Rows(i)("Expiry"))
                            If dt.Rows(i)("Expiry") > 0 Then
                                oRow(1) = Format(Functions.MyFunc.SecondsFrom1980ToDt(CUInt(dt.Rows(i)("Expiry"))), "ddMMMyyyy")
                            Else
                                oRow(1) = ""
                            End If
                            dtExpiry.Rows.Add(oRow)
                        End If
                    Next
                    ' `ToTable(True, ...)` keeps one row per distinct key and label pair. Sorting
                    ' the new table's default view makes the combo list ascending; for example,
                    ' keys 1000, 1000 and 900 become 900, 1000.
                    dtExpiry = dtExpiry.DefaultView.ToTable(True, "Expiry", "ExpiryDate")
                    dtExpiry.DefaultView.Sort = "Expiry"
                    cmbExpiry1.DataSource = dtExpiry
                    cmbExpiry1.ValueMember = "Expiry"
                    cmbExpiry1.DisplayMember = "ExpiryDate"
                Else
                    cmbExpiry1.DataSource = Nothing
                End If
            Else
                cmbExpiry1.DataSource = Nothing
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Public, unlike the other first-leg fill routines. It stores the first matched row's
    ''' `ScripCode` as an integer in `m_scripCode1`.
    ''' </summary>
    Public Sub GetCurrencyDataForFirstOrder(ByVal SQL As String)
        Dim oRow() As DataRow
        Dim i As Integer = 0
        Try
            oRow = GetDataRow(g_DSScripMaster, SQL, "")

            If oRow.GetUpperBound(0) >= 0 Then
                m_scripCode1 = CInt(oRow(0)("ScripCode"))
                txtSymbol1.Text = (Split(oRow(0)("Name"), " "))(0)

                ' For currency options, the distinct option types of rows sharing the symbol's
                ' first word are collected, excluding "XX".
                If cmbExchType.Text = "CurrOpt" Then
                    For i = 0 To oRow.GetUpperBound(0)
                        If txtSymbol1.Text.Trim = (Split(oRow(i)("Name"), " "))(0) Then
                            If cmbOptType1.Items.IndexOf(oRow(i)("CPType")) < 0 And Trim(oRow(i)("CPType")) <> "XX" Then
                                cmbOptType1.Items.Add(Trim(oRow(i)("CPType")))
                            End If
                        End If
                    Next
                End If

            End If

            ' Runs whether or not any row matched. Expiries load only into an empty combo, and
            ' currency options exclude "XX" rows, so their expiries are not listed.
            If cmbExpiry1.Items.Count = 0 Then
                If cmbExchType.Text.Trim = "CurrOpt" Then
                    GetDistinctExpiryForFirstOrder(SQL & " AND CPType<>'XX'")
                Else
                    GetDistinctExpiryForFirstOrder(SQL)
                End If

            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Dispatcher for the second leg. It has the same branches and fall-through as the first-leg
    ''' dispatcher but reads the second leg's controls.
    ''' </summary>
    Private Sub FillScripDetailsForOrder2()
        Try
            If (cmbExch2.Text.Trim = "NSE" Or cmbExch2.Text.Trim = "BSE") And cmbExchType2.Text.Trim = "Equity" Then
                FillSeriesForSecondOrder()
            ElseIf cmbExch2.Text.Trim = "BSE" And (cmbExchType2.Text.Trim = "Futures" Or cmbExchType2.Text.Trim = "Options") Then
                FillDerivateDataForSecondOrder("B")
            ElseIf cmbExch2.Text.Trim = "NSE" And (cmbExchType2.Text.Trim = "Futures" Or cmbExchType2.Text.Trim = "Options") Then
                FillDerivateDataForSecondOrder("N")
            ElseIf cmbExch2.Text.Trim = "NSE" And (cmbExchType2.Text.Trim = "CurrFut" Or cmbExchType2.Text.Trim = "CurrOpt") Then
                FillCurrencyDataForSecondOrder()
            Else
                FillCommodityDataForSecondOrder()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub FillSeriesForSecondOrder()
        Try
            ' `TypedName2` plays the same role for the second leg that `TypedName` plays for the
            ' first, so each leg skips its own unchanged symbol.
            If txtSymbol2.Text.Trim = TypedName2 Then Exit Sub

            cmbExpiry2.DataSource = Nothing
            If cmbExch2.SelectedIndex <= 1 Then
                If txtSymbol2.Text = "" Then Exit Sub

                Dim sSQL As String = CreateEquityCondition1(1, cmbExch2.Text.Substring(0, 1), 0, txtSymbol2.Text, "")

                If sSQL <> "" Then
                    ' Cleared first for the same reason as in the first leg: the equity fill adds
                    ' series only to an empty list.
                    cmbSeries2.Items.Clear()
                    FillEquityDataForSecondOrder(sSQL)

                    If cmbSeries2.Items.Count > 0 Then
                        cmbSeries2.SelectedIndex = 0
                        ' After a match, the symbol text is fully selected, so the next keystroke
                        ' replaces it.
                        txtSymbol2.SelectionStart = 0
                        txtSymbol2.SelectionLength = txtSymbol2.Text.Length
                    End If
                End If
            End If
            ' As in the first leg, an empty symbol exits before this line, so only a looked-up or
            ' unhandled symbol is remembered.
            TypedName2 = txtSymbol2.Text.Trim
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
