' Fills the basket-order entry controls for whichever exchange and segment is chosen. The exchange
' choice sets the segment list, and the segment chooses the symbol autocomplete list. When the
' symbol box loses focus, the symbol is checked against the scrip master and one of the equity,
' derivative, currency or commodity fill routines queries g_DSScripMaster to load series, expiry,
' option-type and strike choices. TypedName holds the last symbol these routines loaded, so an
' unchanged symbol is not queried again. m_bInCondition is set while the code rewrites
' txtSymbol.Text itself and is cleared once those writes are done.
Partial Public Class frmBasketOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the segment list for the given exchange and selects its first entry. For BSE that
    ''' is Equity, Futures, Options; NSE adds CurrFut and CurrOpt; MCX has only Futures and Options.
    ''' Any other exchange, such as NCDEX, leaves the list empty.
    ''' </summary>
    Private Sub FillExchType(ByVal sExch As String)
        Try
            cmbExchType.Items.Clear()
            If sExch = "BSE" Then
                cmbExchType.Items.Add("Equity")
                'Add on 18Nov2015 for BSE F&O Start
                cmbExchType.Items.Add("Futures")
                cmbExchType.Items.Add("Options")
                cmbExchType.SelectedIndex = 0
            ElseIf sExch = "NSE" Then
                cmbExchType.Items.Add("Equity")
                cmbExchType.Items.Add("Futures")
                cmbExchType.Items.Add("Options")
                cmbExchType.Items.Add("CurrFut")
                cmbExchType.Items.Add("CurrOpt")
                'Add on 18Nov2015 for BSE F&O End
                cmbExchType.SelectedIndex = 0
            ElseIf sExch = "MCX" Then
                cmbExchType.Items.Add("Futures")
                cmbExchType.Items.Add("Options")
                cmbExchType.SelectedIndex = 0
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Picks the symbol autocomplete list from the exchange and segment pair. NCDEX and MCX use one
    ''' list whatever the segment. A pair with no match, such as BSE with no segment chosen, keeps
    ''' the emptied custom source.
    ''' </summary>
    Private Sub UpdateonMasterDownload()
        Try
            txtSymbol.AutoCompleteCustomSource.Clear()
            txtSymbol.AutoCompleteSource = AutoCompleteSource.CustomSource
            txtSymbol.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            If cmbExch.Text.Trim = "MCX" Then
                txtSymbol.AutoCompleteCustomSource = g_MCX_ScripName
            ElseIf cmbExch.Text.Trim = "NCDEX" Then
                txtSymbol.AutoCompleteCustomSource = g_NCDEX_ScripName
            ElseIf cmbExch.Text.Trim = "NSE" And cmbExchType.Text.Trim = "Equity" Then
                txtSymbol.AutoCompleteCustomSource = g_NSECash_ScripName
            ElseIf cmbExch.Text.Trim = "NSE" And (cmbExchType.Text.Trim = "Futures" Or cmbExchType.Text.Trim = "Options") Then
                txtSymbol.AutoCompleteCustomSource = g_NSEDeri_ScripName
            ElseIf cmbExch.Text.Trim = "NSE" And (cmbExchType.Text.Trim = "CurrFut" Or cmbExchType.Text.Trim = "CurrOpt") Then
                txtSymbol.AutoCompleteCustomSource = g_Currency_ScripName
            ElseIf cmbExch.Text.Trim = "BSE" And cmbExchType.Text.Trim = "Equity" Then
                txtSymbol.AutoCompleteCustomSource = g_BSECash_ScripName
            ElseIf cmbExch.Text.Trim = "BSE" And (cmbExchType.Text.Trim = "Futures" Or cmbExchType.Text.Trim = "Options") Then
                txtSymbol.AutoCompleteCustomSource = g_BSEFO_ScripName
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Selects the current symbol so that new typing replaces it.
    ''' </summary>
    Private Sub txtSymbol_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            txtSymbol.Select(0, txtSymbol.Text.Trim.Length)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' If the symbol is not in the master, this disables Add and empties the dependent dropdowns so
    ''' no stale series, expiry or strike stays selected.
    ''' </summary>
    Private Sub txtSymbol_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If CheckScripInScripMaster() Then
                lblMsg.Visible = False
                lblMsg.Text = ""
                btnAdd.Enabled = True

                ' Price and disclosed quantity and lot start from zero for each newly checked
                ' scrip.
                txtPrice.Text = "0"
                FillScripDetails()
                txtDiscQty.Text = "0"
                txtDiscLot.Text = "0"
                ' Runs after FillScripDetails, so the scrip code and order detail are built from
                ' the series, expiry and option selections it just made.
                GetScripCode()
                FillOrderDetail()
            Else
                lblMsg.Visible = True
                lblMsg.Text = "Scrip Not Found."
                btnAdd.Enabled = False
                cmbSeries.Items.Clear()
                cmbOptType.Items.Clear()
                cmbStrikePrice.DataSource = Nothing
                cmbExpiry.DataSource = Nothing
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the symbol to the matching loader: equity series for NSE or BSE Equity, derivatives
    ''' for NSE or BSE Futures/Options ("B" or "N"), currency for NSE CurrFut/CurrOpt. Every other
    ''' pair, including MCX and NCDEX, falls to the commodity loader.
    ''' </summary>
    Private Sub FillScripDetails()
        Try
            If (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And (cmbExchType.Text.Trim = "Equity") Then
                FillSeries()
            ElseIf cmbExch.Text.Trim = "BSE" And (cmbExchType.Text.Trim = "Futures" Or cmbExchType.Text.Trim = "Options") Then
                FillDerivateData("B")
            ElseIf cmbExch.Text.Trim = "NSE" And (cmbExchType.Text.Trim = "Futures" Or cmbExchType.Text.Trim = "Options") Then
                FillDerivateData("N")
            ElseIf cmbExch.Text.Trim = "NSE" And (cmbExchType.Text.Trim = "CurrFut" Or cmbExchType.Text.Trim = "CurrOpt") Then
                FillCurrencyData()
            Else
                FillCommodityData()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Enables only the fields that apply to the pair: equity uses series alone, futures-type
    ''' segments and NCDEX use expiry alone, and options-type segments use strike, option type and
    ''' expiry. A pair that matches no branch leaves the enabled states as they were.
    ''' </summary>
    Private Sub EnableDisableControlls()
        If (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And (cmbExchType.Text.Trim = "Equity") Then
            cmbSeries.Enabled = True
            cmbStrikePrice.Enabled = False
            cmbOptType.Enabled = False
            cmbExpiry.Enabled = False
        ElseIf (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And (cmbExchType.Text.Trim = "Futures") Then
            cmbSeries.Enabled = False
            cmbStrikePrice.Enabled = False
            cmbOptType.Enabled = False
            cmbExpiry.Enabled = True
        ElseIf (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And (cmbExchType.Text.Trim = "Options") Then
            cmbSeries.Enabled = False
            cmbStrikePrice.Enabled = True
            cmbOptType.Enabled = True
            cmbExpiry.Enabled = True
        ElseIf (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And (cmbExchType.Text.Trim = "CurrFut") Then
            cmbSeries.Enabled = False
            cmbStrikePrice.Enabled = False
            cmbOptType.Enabled = False
            cmbExpiry.Enabled = True
        ElseIf (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And (cmbExchType.Text.Trim = "CurrOpt") Then
            cmbSeries.Enabled = False
            cmbStrikePrice.Enabled = True
            cmbOptType.Enabled = True
            cmbExpiry.Enabled = True
        ElseIf (cmbExch.Text.Trim = "MCX") And (cmbExchType.Text.Trim = "Futures") Then
            cmbSeries.Enabled = False
            cmbStrikePrice.Enabled = False
            cmbOptType.Enabled = False
            cmbExpiry.Enabled = True
        ElseIf (cmbExch.Text.Trim = "MCX") And (cmbExchType.Text.Trim = "Options") Then
            cmbSeries.Enabled = False
            cmbStrikePrice.Enabled = True
            cmbOptType.Enabled = True
            cmbExpiry.Enabled = True
        ElseIf (cmbExch.Text.Trim = "NCDEX") Then
            cmbSeries.Enabled = False
            cmbStrikePrice.Enabled = False
            cmbOptType.Enabled = False
            cmbExpiry.Enabled = True
        End If
    End Sub

    Private Sub FillSeries()
        Try
            ' Skips the query when the symbol equals the last one loaded, so refocusing the box
            ' does not reload the series list.
            If txtSymbol.Text.Trim = TypedName Then Return
            cmbExpiry.DataSource = Nothing
            ' Runs the equity query only when the exchange index is 0, 1 or -1; other exchanges
            ' just record the symbol. The condition gets the exchange's first letter, e.g. "NSE"
            ' gives "N".
            If cmbExch.SelectedIndex <= 1 Then
                If txtSymbol.Text = "" Then Return
                Dim sSQL As String = CreateEquityCondition1(1, cmbExch.Text.Substring(0, 1), 0, txtSymbol.Text, "")
                If sSQL <> "" Then
                    cmbSeries.Items.Clear()
                    FillEquityData(sSQL)
                    If cmbSeries.Items.Count > 0 Then
                        cmbSeries.SelectedIndex = 0
                        txtSymbol.SelectionStart = 0
                        txtSymbol.SelectionLength = txtSymbol.Text.Length
                    End If
                End If
            End If
            TypedName = txtSymbol.Text.Trim
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Loads equity rows that match the condition. The first row's name replaces the typed text,
    ''' and one series is added per row, but only when the series list is still empty.
    ''' </summary>
    Private Sub FillEquityData(ByVal sSQL As String)
        Try
            Dim dr As DataRow() = GetDataRow(g_DSScripMaster, sSQL, "")
            If dr.GetUpperBound(0) >= 0 Then
                m_bInCondition = True
                txtSymbol.Text = Trim(dr(0)("name"))
                If cmbSeries.Items.Count = 0 Then
                    ' Series values are added in row order without removing duplicates.
                    For i As Int16 = 0 To dr.GetUpperBound(0)
                        cmbSeries.Items.Add(Trim(dr(i)(m_Series)))
                    Next
                End If
                m_bInCondition = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Loads derivative choices for BSE ("B") or NSE ("N"). Blank text or an unchanged symbol ends
    ''' the call before any query is built.
    ''' </summary>
    Private Sub FillDerivateData(ByVal Exch As String)
        Dim sSQL As String = ""
        Try
            If txtSymbol.Text.Trim = TypedName Then Return
            If txtSymbol.Text.Trim = "" Then Return
            m_bInCondition = True
            'Add on 18Nov2015 for BSE F&O Start
            If Exch = "B" Then
                ' For BSE the segment index picks the condition code: 1 (Futures) gives 7 and 2
                ' (Options) gives 8. Index 0 (Equity) leaves sSQL empty, so nothing is loaded.
                If cmbExchType.SelectedIndex = 1 Then
                    sSQL = CreateDerivativeCondition("B"c, 7, "", txtSymbol.Text.Trim(), "", 0, "")
                ElseIf cmbExchType.SelectedIndex = 2 Then
                    sSQL = CreateDerivativeCondition("B"c, 8, "", txtSymbol.Text.Trim(), "", 0, "")
                End If
            ElseIf Exch = "N" Then
                sSQL = CreateDerivativeCondition("N"c, 1, "", txtSymbol.Text.Trim(), "", 0, "")
            End If
            'Add on 18Nov2015 for BSE F&O End
            If sSQL <> "" Then
                ' Clears option types before the fill, so the list holds only the new symbol's
                ' call/put types.
                If cmbExchType.Text.ToUpper = "OPTIONS".ToUpper Then cmbOptType.Items.Clear()
                FillDriData(sSQL)
                selectIndex() 'Accordin to First Item Change in Expiry and filled the StrikePrice
            End If
            ' With option types loaded, the first one is selected and strike prices are loaded for
            ' that type and the selected expiry. The expiry value is appended to the condition as
            ' it stands, without quotes.
            If cmbExchType.Text.ToUpper = "OPTIONS".ToUpper And cmbOptType.Items.Count > 0 Then
                cmbOptType.SelectedIndex = 0
                sSQL = CreateDeriCondition(cmbExch.Text.Substring(0, 1), 6, "", Trim(txtSymbol.Text), "", 0, cmbOptType.Text)
                If sSQL <> "" Then
                    FillStrikeRate(sSQL & " and Expiry= " & cmbExpiry.SelectedValue)
                End If
            End If
            TypedName = txtSymbol.Text.Trim
            m_bInCondition = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the first matching row's name, cut at its first space, as the symbol; e.g. a name "ABC
    ''' XYZ" gives "ABC". Only rows whose name starts with that symbol supply option types.
    ''' </summary>
    Private Sub FillDriData(ByVal SQL As String)
        Dim dr() As DataRow
        Dim i As Int32 = 0
        Try
            dr = GetDataRow(g_DSScripMaster, SQL, "")
            If dr.GetUpperBound(0) >= 0 Then
                txtSymbol.Text = Split(dr(0)(m_Name), " ")(0)
                If cmbExchType.Text = "Options" Then
                    For i = 0 To dr.GetUpperBound(0)
                        If txtSymbol.Text.Trim = Split(dr(i)(m_Name), " ")(0) Then
                            ' Each option type is added once, and "XX" rows, which the Futures
                            ' filter below treats as futures, are skipped.
                            If cmbOptType.Items.IndexOf(dr(i)("CPType")) < 0 And Trim(dr(i)("CPType")) <> "XX" Then
                                cmbOptType.Items.Add(Trim(dr(i)("CPType")))
                            End If
                        End If
                    Next
                End If

                If cmbExchType.Text = "Futures" Then
                    ' For futures, distinct expiries come only from rows whose CPType is 'XX'.
                    SQL = SQL + " AND CPType = 'XX'"
                End If
                ' Expiries are loaded only when the expiry list is empty, so a filled list keeps
                ' its entries and selection.
                If cmbExpiry.Items.Count = 0 Then GetDistinctExpiry(SQL)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the expiry and strike bindings before an empty-symbol check, so a cleared symbol also
    ''' leaves those dropdowns empty.
    ''' </summary>
    Private Sub FillCommodityData()
        Try
            Dim sSQL As String = ""
            If txtSymbol.Text.Trim = TypedName Then Return
            cmbExpiry.DataSource = Nothing
            cmbStrikePrice.DataSource = Nothing

            If txtSymbol.Text.Trim = "" Then Return
            m_bInCondition = True
            If cmbExch.Text.Trim = "MCX" Then
                ' The MCX segment list is Futures then Options, so index 0 asks for futures rows
                ' with option type "XX" and index 1 asks for options rows with any option type.
                If cmbExchType.SelectedIndex = 0 Then
                    sSQL = CreateCommodityCondition(6, cmbExch.Text.Substring(0, 1), 0, txtSymbol.Text, "0", 0, "XX", "", "")
                ElseIf cmbExchType.SelectedIndex = 1 Then
                    sSQL = CreateCommodityCondition(8, cmbExch.Text.Substring(0, 1), 0, txtSymbol.Text, "0", 0, "", "", "")
                End If
                If sSQL <> "" Then
                    If cmbExchType.Text.ToUpper = "OPTIONS".ToUpper Then cmbOptType.Items.Clear()
                    FillMCXData(sSQL, True)
                    ' After loading, the earliest expiry is selected (rows come sorted by expiry)
                    ' and the symbol is highlighted for retyping.
                    If cmbExpiry.Items.Count > 0 Then
                        cmbExpiry.SelectedIndex = 0
                        txtSymbol.SelectionStart = 0
                        txtSymbol.SelectionLength = txtSymbol.Text.Length
                    End If
                    If cmbOptType.Items.Count > 0 Then
                        cmbOptType.SelectedIndex = 0
                    End If
                End If
            ElseIf cmbExch.Text.Trim = "NCDEX" Then
                ' NCDEX has no segment split; one condition is built and the expiry list is
                ' rebound from its rows.
                sSQL = CreateNcdexCondition(1, cmbExch.Text.Substring(0, 1), 0, txtSymbol.Text, "0", 0, "", "", "")
                If sSQL <> "" Then
                    FillNCDEXData(sSQL, True)
                    If cmbExpiry.Items.Count > 0 Then
                        cmbExpiry.SelectedIndex = 0
                        txtSymbol.SelectionStart = 0
                        txtSymbol.SelectionLength = txtSymbol.Text.Length
                    End If
                End If
            End If
            TypedName = txtSymbol.Text.Trim
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    'Add on 18Nov2015 For BSE Currency Start
    Private Sub FillCurrencyData()
        ' Mirrors the derivative loader for NSE currency segments, using currency condition code 1
        ' for the symbol and code 7 with the option type for strikes.
        Try
            Dim sSQL As String = ""
            If txtSymbol.Text.Trim = TypedName Then Return
            If txtSymbol.Text.Trim = "" Then Return
            m_bInCondition = True
            sSQL = CreateCurrencyCondition(1, "", txtSymbol.Text.Trim(), "", 0, "")
            If sSQL <> "" Then
                If cmbExchType.Text.ToUpper = "OPTIONS".ToUpper Then cmbOptType.Items.Clear()
                GetCurrencyData(sSQL)
                selectIndex() 'Accordin to First Item Change in Expiry and filled the StrikePrice
            End If
            ' For CurrOpt, the first option type is selected and strikes are filtered by it and by
            ' the selected expiry.
            If cmbExchType.Text.ToUpper = "CurrOpt".ToUpper And cmbOptType.Items.Count > 0 Then 'Add on 18Nov2015
                cmbOptType.SelectedIndex = 0
                sSQL = CreateCurrencyCondition(7, "", txtSymbol.Text.Trim(), "", 0, cmbOptType.Text)
                FillStrikeRate(sSQL & " and Expiry= " & cmbExpiry.SelectedValue)
            End If
            TypedName = txtSymbol.Text.Trim
            m_bInCondition = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    'Add on 18Nov2015 For BSE Currency End

    Private Sub FillMCXData(ByVal sSQL As String, ByVal ShouldUpDateExpiry As Boolean)
        Try
            ' Rows are sorted by ascending expiry, so row 0, which sets the symbol and scrip code,
            ' is the nearest expiry.
            Dim dr As DataRow() = GetDataRow(g_DSScripMaster, sSQL, "Expiry Asc")
            If dr.GetUpperBound(0) >= 0 Then
                m_bInCondition = True
                txtSymbol.Text = Trim(dr(0)("name")).Split(" "c)(0)
                txtScripCode.Text = Trim(dr(0)("scripcode"))
                If cmbExchType.Text = "Options" Then
                    For i As Int32 = 0 To dr.GetUpperBound(0)
                        If txtSymbol.Text.Trim = Split(dr(i)(m_Name), " ")(0) Then
                            ' Option types must be new, not "XX" and not blank to be added.
                            If (cmbOptType.Items.IndexOf(dr(i)("CPType")) < 0 And Trim(dr(i)("CPType")) <> "XX") AndAlso Trim(dr(i)("CPType")) <> "" Then
                                cmbOptType.Items.Add(Trim(dr(i)("CPType")))
                            End If
                        End If
                    Next
                End If
                If cmbExpiry.Items.Count = 0 Then GetDistinctExpiry(sSQL)
                m_bInCondition = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Rows are sorted by expiry, and the first row's name, cut at its first space, becomes the
    ''' symbol.
    ''' </summary>
    Private Sub FillNCDEXData(ByVal sSQL As String, ByVal ShouldUpDateExpiry As Boolean)
        Try
            Dim dr As DataRow() = GetDataRow(g_DSScripMaster, sSQL, "Expiry Asc")
            If dr.GetUpperBound(0) >= 0 Then
                m_bInCondition = True
                txtSymbol.Text = Trim(dr(0)("name")).Split(" "c)(0)
                ' When asked, the expiry dropdown is rebound to a table built from the rows, with
                ' "Value" as the stored value and "Text" as the display. Otherwise only the scrip
                ' code is taken from the first row.
                If ShouldUpDateExpiry Then
                    cmbExpiry.DataSource = Nothing
                    cmbExpiry.DataSource = GetDataTable(dr, "")
                    cmbExpiry.ValueMember = "Value"
                    cmbExpiry.DisplayMember = "Text"
                Else
                    txtScripCode.Text = Trim(dr(0)("scripcode"))
                End If
                m_bInCondition = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
