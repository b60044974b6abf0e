' Works out which scrip the user has picked on the basket-order form and fills the dropdowns that
' depend on that pick. It builds DataTable filter expressions from the exchange, segment, series,
' expiry, option type, strike and symbol fields and runs them against g_DSScripMaster.
' GetDistinctExpiry binds the expiry list and remembers the last filter in m_LastExpiryFillSQL so
' the same filter does not rebuild the list twice. The selection handlers for option type, strike,
' expiry and series each call GetScripCode before FillOrderDetail, so the scrip code is current
' when the order details are filled. The expiry handler also rebuilds the strike list first, with
' m_bInCondition set while it does so.
Imports C1.Win.C1Command
Imports Functions.MyFunc

Partial Public Class frmBasketOrder
    Inherits System.Windows.Forms.Form

#Region "Properties"

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Writes the ScripCode of the first matching scrip-master row to txtScripCode. If no row
    ''' matches, or building the filter throws (for example when CDate cannot parse the expiry
    ''' text), it writes "0" and shows "Scrip not found.".
    ''' </summary>
    Private Sub GetScripCode()
        Try
            Dim SelectedRows() As DataRow
            Dim st As String = ""
            ' The Exch code is the first letter of the exchange text, so "NSE" becomes 'N'. Equity
            ' matches the name column exactly. The derivative branches use LIKE 'symbol %', so
            ' they match names that start with the symbol followed by a space.
            If (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And cmbExchType.Text.Trim = "Equity" Then
                st = st & "Exch='" & cmbExch.Text.Substring(0, 1) & "' AND ExchType='C' AND Series='" & cmbSeries.Text.Trim & "' and " & m_Name & "='" & txtSymbol.Text.Trim & "'"
            ElseIf cmbExch.Text.Trim = "NSE" And cmbExchType.Text.Trim = "Futures" Then
                ' The expiry text gets " 2:30:00 PM" appended and is converted to seconds with
                ' SecondsFrom01011980. The resulting number is compared with Expiry, so only rows
                ' whose stored expiry carries exactly that time of day will match.
                st = st & "Exch='" & cmbExch.Text.Substring(0, 1) & "' AND ExchType='D' AND Expiry='" & SecondsFrom01011980(Format(CDate(cmbExpiry.Text.Trim & " 2:30:00 PM"), "dd/MMM/yyyy hh:mm:ss tt")) & "' AND CPtype='XX' and " & m_Name & " like '" & txtSymbol.Text.Trim & " %'"
            ElseIf cmbExch.Text.Trim = "NSE" And cmbExchType.Text.Trim = "Options" Then
                st = st & "Exch='" & cmbExch.Text.Substring(0, 1) & "' AND ExchType='D' AND Expiry='" & SecondsFrom01011980(Format(CDate(cmbExpiry.Text.Trim & " 2:30:00 PM"), "dd/MMM/yyyy hh:mm:ss tt")) & "' AND CPtype='" & cmbOptType.Text.Trim & "' and StrikeRate='" & cmbStrikePrice.Text.Trim & "' and " & m_Name & " Like '" & txtSymbol.Text.Trim & " %'"
            ElseIf cmbExch.Text.Trim = "BSE" And cmbExchType.Text.Trim = "Futures" Then
                ' BSE derivative expiries are converted without appending a time, unlike the NSE
                ' and currency branches.
                st = st & "Exch='" & cmbExch.Text.Substring(0, 1) & "' AND ExchType='D' AND Expiry='" & SecondsFrom01011980(Format(CDate(cmbExpiry.Text.Trim), "dd/MMM/yyyy hh:mm:ss tt")) & "' AND CPtype='XX' and " & m_Name & " like '" & txtSymbol.Text.Trim & " %'"
            ElseIf cmbExch.Text.Trim = "BSE" And cmbExchType.Text.Trim = "Options" Then
                st = st & "Exch='" & cmbExch.Text.Substring(0, 1) & "' AND ExchType='D' AND Expiry='" & SecondsFrom01011980(Format(CDate(cmbExpiry.Text.Trim), "dd/MMM/yyyy hh:mm:ss tt")) & "' AND CPtype='" & cmbOptType.Text.Trim & "' and StrikeRate='" & cmbStrikePrice.Text.Trim & "' and " & m_Name & " Like '" & txtSymbol.Text.Trim & " %'"
            ElseIf (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And cmbExchType.Text.Trim = "CurrFut" Then
                ' Both exchanges' currency segments use ExchType 'U' and the same 2:30 PM expiry
                ' time as NSE derivatives.
                st = st & "Exch='" & cmbExch.Text.Substring(0, 1) & "' AND ExchType='U' AND Expiry='" & SecondsFrom01011980(Format(CDate(cmbExpiry.Text.Trim & " 2:30:00 PM"), "dd/MMM/yyyy hh:mm:ss tt")) & "' AND CPtype='XX' and " & m_Name & " Like '" & txtSymbol.Text.Trim & " %'"
            ElseIf (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And cmbExchType.Text.Trim = "CurrOpt" Then
                st = st & "Exch='" & cmbExch.Text.Substring(0, 1) & "' AND ExchType='U' AND Expiry='" & SecondsFrom01011980(Format(CDate(cmbExpiry.Text.Trim & " 2:30:00 PM"), "dd/MMM/yyyy hh:mm:ss tt")) & "' AND CPtype='" & cmbOptType.Text.Trim & "' and StrikeRate='" & cmbStrikePrice.Text.Trim & "'and " & m_Name & " Like '" & txtSymbol.Text.Trim & " %'"
            ElseIf cmbExch.Text.Trim = "MCX" Then  'MCX
                ' The MCX filter starts with exchange, type and symbol. The expiry and CPtype
                ' terms are appended after it.
                st = st & "Exch='" & cmbExch.Text.Substring(0, 1) & "' AND ExchType='D'  AND [" & m_Name & "] like '" & txtSymbol.Text.Trim & " %' "

                ' An empty expiry, or the literal text -315532800, filters for rows whose Expiry
                ' is exactly -315532800.
                If cmbExpiry.Text = "-315532800" Or cmbExpiry.Text = "" Then
                    st = st & " AND [Expiry] =-315532800"
                Else
                    ' Otherwise the chosen date is accepted at any of four times of day: 23:59:59,
                    ' 17:34:59, 14:30:00 and 16:59:59. The four are OR-ed inside parentheses so
                    ' the later AND terms apply to the whole group.
                    st = st & "AND (Expiry=" & SecondsFrom01011980(Convert.ToDateTime(cmbExpiry.Text.Trim & " 23:59:59")) & " OR [Expiry] =" & SecondsFrom01011980(Convert.ToDateTime(cmbExpiry.Text.Trim & " 17:34:59")) & " OR [Expiry] =" & SecondsFrom01011980(Convert.ToDateTime(cmbExpiry.Text.Trim & " 14:30:00")) & " OR [Expiry] =" & SecondsFrom01011980(Convert.ToDateTime(cmbExpiry.Text.Trim & " 16:59:59")) & ")"
                End If
                ' Any MCX segment other than Futures or Options adds no CPtype term.
                If cmbExchType.Text.Trim = "Futures" Then
                    st = st & " AND CPtype='XX' "
                ElseIf cmbExchType.Text.Trim = "Options" Then
                    st = st & " AND CPtype='" & cmbOptType.Text.Trim & "' and StrikeRate='" & cmbStrikePrice.Text.Trim & "'"
                End If


            ElseIf cmbExch.Text.Trim = "NCDEX" Then


                st = st & "Exch='" & cmbExch.Text.Substring(0, 1) & "' AND ExchType='X'  AND [" & m_Name & "] like '" & txtSymbol.Text.Trim & " %'"
                If cmbExpiry.Text = "-315532800" Or cmbExpiry.Text = "" Then
                    st = st & " AND [Expiry] =-315532800"
                Else
                    ' NCDEX compares against the combo's SelectedValue, which is the Expiry
                    ' seconds value bound by GetDistinctExpiry, rather than parsing the displayed
                    ' date.
                    st = st & " AND [Expiry] =" & cmbExpiry.SelectedValue
                End If
            End If


            ' If several rows match, only the first one returned is used.
            SelectedRows = GetDataRow(g_DSScripMaster, st, "")
            If SelectedRows.GetUpperBound(0) >= 0 Then
                txtScripCode.Text = CInt(SelectedRows(0)("ScripCode"))
                lblMsg.Visible = False
                lblMsg.Text = ""
            Else
                txtScripCode.Text = "0"
                lblMsg.Visible = True
                lblMsg.Text = "Scrip not found."
            End If
        Catch ex As Exception
            txtScripCode.Text = "0"
            lblMsg.Visible = True
            lblMsg.Text = "Scrip not found."
            ErrorLog(ex.StackTrace, ex.ToString())

        End Try
    End Sub
    ''' <summary>
    ''' The first order type (index 0) disables the trigger price and resets it to "0.00". Any other
    ''' type re-enables it but keeps whatever text is already there.
    ''' </summary>
    Private Sub cmbOrderType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOrderType.SelectedIndexChanged
        Try
            If cmbOrderType.SelectedIndex = 0 Then
                txtTriggerPrice.Enabled = False
                txtTriggerPrice.Text = "0.00"
            Else
                txtTriggerPrice.Enabled = True
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the validity choices for the current exchange and segment and always selects the
    ''' first, "DAY". NSE/BSE equity adds VTD, MCX adds GTD, GTC and EOS, and NCDEX adds GTD and
    ''' GTC. Any other combination leaves the list as it was.
    ''' </summary>
    Private Sub FillValidity()
        If (cmbExch.Text.Trim() = "NSE" Or cmbExch.Text.Trim() = "BSE") And cmbExchType.Text.Trim() = "Equity" Then
            cmbValidity.Items.Clear()
            cmbValidity.Items.Add("DAY")
            cmbValidity.Items.Add("IOC")
            cmbValidity.Items.Add("VTD")
            cmbValidity.SelectedIndex = 0
        ElseIf (cmbExch.Text.Trim() = "NSE" Or cmbExch.Text.Trim() = "BSE") And cmbExchType.Text.Trim() = "Futures" Then
            cmbValidity.Items.Clear()
            cmbValidity.Items.Add("DAY")
            cmbValidity.Items.Add("IOC")
            cmbValidity.SelectedIndex = 0
        ElseIf (cmbExch.Text.Trim() = "NSE" Or cmbExch.Text.Trim() = "BSE") And cmbExchType.Text.Trim() = "Options" Then
            cmbValidity.Items.Clear()
            cmbValidity.Items.Add("DAY")
            cmbValidity.Items.Add("IOC")
            cmbValidity.SelectedIndex = 0
        ElseIf (cmbExch.Text.Trim() = "NSE" Or cmbExch.Text.Trim() = "BSE") And cmbExchType.Text.Trim() = "CurrFut" Then
            cmbValidity.Items.Clear()
            cmbValidity.Items.Add("DAY")
            cmbValidity.Items.Add("IOC")
            cmbValidity.SelectedIndex = 0

        ElseIf (cmbExch.Text.Trim() = "NSE" Or cmbExch.Text.Trim() = "BSE") And cmbExchType.Text.Trim() = "CurrOpt" Then
            cmbValidity.Items.Clear()
            cmbValidity.Items.Add("DAY")
            cmbValidity.Items.Add("IOC")
            cmbValidity.SelectedIndex = 0

        ElseIf cmbExch.Text.Trim() = "MCX" Then
            cmbValidity.Items.Clear()
            cmbValidity.Items.Add("DAY")
            cmbValidity.Items.Add("GTD")
            cmbValidity.Items.Add("GTC")
            cmbValidity.Items.Add("IOC")
            cmbValidity.Items.Add("EOS")
            cmbValidity.SelectedIndex = 0
        ElseIf cmbExch.Text.Trim() = "NCDEX" Then
            cmbValidity.Items.Clear()
            cmbValidity.Items.Add("DAY")
            cmbValidity.Items.Add("GTD")
            cmbValidity.Items.Add("GTC")
            cmbValidity.Items.Add("IOC")
            cmbValidity.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Runs the caller's filter and copies the first row's ScripCode and symbol into the form. The
    ''' symbol is the first space-separated word of the m_Name column, so a name such as "USDINR
    ''' 26..." yields "USDINR".
    ''' </summary>
    Public Sub GetCurrencyData(ByVal SQL As String)
        Dim SelectedRows() As DataRow
        Dim i As Integer = 0
        Try
            SelectedRows = GetDataRow(g_DSScripMaster, SQL, "")
            If SelectedRows.GetUpperBound(0) >= 0 Then
                txtScripCode.Text = CInt(SelectedRows(0)("ScripCode"))
                txtSymbol.Text = Split(SelectedRows(0)(m_Name))(0)
                ' For currency options, collects each distinct CPType from rows with the same
                ' symbol, skipping 'XX', which the filters elsewhere use for futures rows.
                If cmbExchType.Text = "CurrOpt" Then
                    For i = 0 To SelectedRows.GetUpperBound(0)
                        If txtSymbol.Text.Trim = Split(SelectedRows(i)(m_Name))(0) Then
                            If Not cmbOptType.Items.IndexOf(SelectedRows(i)("CPType")) >= 0 And Not Trim(SelectedRows(i)("CPType")) = "XX" Then
                                cmbOptType.Items.Add(Trim(SelectedRows(i)("CPType")))
                            End If
                        End If
                    Next
                End If
            End If
            ' Expiries are loaded only when the combo is empty. For currency options the 'XX' rows
            ' are excluded so only option expiries are listed.
            If cmbExpiry.Items.Count = 0 Then
                If cmbExchType.Text.Trim = "CurrOpt" Then
                    GetDistinctExpiry(SQL & " AND CPType<>'XX'")
                Else
                    GetDistinctExpiry(SQL)
                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a two-column table from the matching rows and binds it to cmbExpiry. Expiry holds the
    ''' seconds value used as ValueMember, and ExpiryDate holds the ddMMMyyyy text used for display.
    ''' </summary>
    Private Sub GetDistinctExpiry(ByVal Sql As String)
        Dim DTTemp2 As New DataTable
        Dim DTTemp As New DataTable
        Dim DTFinal As New DataTable
        Try
            'Exit If already filled in comboBox with Same SQL 

            If Not m_LastExpiryFillSQL = "" AndAlso m_LastExpiryFillSQL = Sql Then Exit Sub

            m_LastExpiryFillSQL = Sql

            DTTemp2 = FilterTable(g_DSScripMaster.Tables(0), Sql, "")

            DTFinal.Columns.Add(New DataColumn("Expiry"))
            DTFinal.Columns.Add(New DataColumn("ExpiryDate"))

            DTFinal.Columns("Expiry").DataType = Type.GetType("System.Int32")
            ' The combo is unbound before the rebuild. If nothing qualifies it stays unbound,
            ' because only the success path exits before the unbind further down.
            cmbExpiry.DataSource = Nothing

            'get distinct datatable 
            If Not DTTemp2 Is Nothing Then
                If DTTemp2.Rows.Count > 0 Then
                    Dim R As DataRow
                    For i As Integer = 0 To DTTemp2.Rows.Count - 1
                        ' Rows with Expiry -1 are skipped. Rows with Expiry of 0 or less get an
                        ' empty date and are dropped below, so only positive expiries reach the
                        ' list.
                        If DTTemp2.Rows(i)("Expiry") <> -1 Then
                            R = DTFinal.NewRow
                            R.Item(0) = CDbl(DTTemp2.Rows(i)("Expiry"))

                            If (DTTemp2.Rows(i)("Expiry") <= 0) Then
                                R.Item(1) = ""
                            Else
                                R.Item(1) = Format(SecondsFrom1980ToDt(DTTemp2.Rows(i)("Expiry")), "ddMMMyyyy")
                            End If

                            If R.Item(1) <> "" Then
                                DTFinal.Rows.Add(R)
                            End If

                        End If

                    Next
                    ' ToTable(True, ...) keeps one row per Expiry/ExpiryDate pair, since many
                    ' contracts share an expiry.
                    DTFinal = DTFinal.DefaultView.ToTable(True, New String() {"Expiry", "ExpiryDate"})
                    ' A bound DataTable shows its DefaultView. Because Expiry is Int32, this sort
                    ' lists the dates in ascending seconds order, which is chronological.
                    DTFinal.DefaultView.Sort = "Expiry"

                    cmbExpiry.DataSource = DTFinal
                    cmbExpiry.ValueMember = "Expiry"
                    cmbExpiry.DisplayMember = "ExpiryDate"

                    ' Leaving here keeps the new binding, because the unbind after this block runs
                    ' only when no rows were found.
                    Exit Sub
                End If
            End If
            cmbExpiry.DataSource = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when any scrip-master row matches the exchange, segment and symbol, regardless
    ''' of expiry or strike. Options filter on CPTYPE&lt;&gt;'XX' and futures on CPTYPE='XX'. On an
    ''' exception it logs the error and the function falls through, returning the Boolean default,
    ''' False.
    ''' </summary>
    Private Function CheckScripInScripMaster() As Boolean
        Dim SelectedRows() As DataRow
        Dim st As String = ""
        Try
            If (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And cmbExchType.Text = "Equity" Then

                st = "Exch='" & cmbExch.Text.Trim.Substring(0, 1) & "' AND ExchType='C'" & " AND " & m_Name & "='" & txtSymbol.Text.Trim & "'"

            ElseIf (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And cmbExchType.Text = "Futures" Then

                st = "Exch='" & cmbExch.Text.Trim.Substring(0, 1) & "' AND ExchType='D'" & " AND " & m_Name & " like '" & txtSymbol.Text.Trim & " %'" & " AND CPTYPE='XX'"

            ElseIf (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And cmbExchType.Text.Trim = "Options" Then

                st = "Exch='" & cmbExch.Text.Trim.Substring(0, 1) & "' AND ExchType='D'" & " AND " & m_Name & " like '" & txtSymbol.Text.Trim & " %'" & " AND CPTYPE<>'XX'"

            ElseIf (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And cmbExchType.Text.Trim = "CurrFut" Then

                st = "Exch='" & cmbExch.Text.Trim.Substring(0, 1) & "' AND ExchType='U'" & " AND " & m_Name & " like '" & txtSymbol.Text.Trim & " %'" & " AND CPTYPE='XX'"

            ElseIf (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And cmbExchType.Text.Trim = "CurrOpt" Then

                st = "Exch='" & cmbExch.Text.Trim.Substring(0, 1) & "' AND ExchType='U'" & " AND " & m_Name & " like '" & txtSymbol.Text.Trim & " %'" & " AND CPTYPE<>'XX'"

            ElseIf cmbExch.Text.Trim = "MCX" Then

                ' MCX and NCDEX use fixed Exch letters here instead of taking the first letter of
                ' the exchange text.
                st = "Exch='M' AND ExchType='D'" & " AND " & m_Name & " like '" & txtSymbol.Text.Trim & " %'"

            ElseIf cmbExch.Text.Trim = "NCDEX" Then

                st = "Exch='N' AND ExchType='X'" & " AND " & m_Name & " like '" & txtSymbol.Text.Trim & " %'"

            End If
            SelectedRows = GetDataRow(g_DSScripMaster, st, "")
            If SelectedRows.GetUpperBound(0) >= 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Function
    ''' <summary>
    ''' A new option type changes which contract matches, so the scrip code is resolved again before
    ''' FillOrderDetail runs.
    ''' </summary>
    Private Sub cmbOptType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOptType.SelectedIndexChanged
        Try
            GetScripCode()
            FillOrderDetail()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' A new strike is handled the same way: resolve the scrip code again, then fill the order
    ''' details.
    ''' </summary>
    Private Sub cmbStrikePrice_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbStrikePrice.SelectedIndexChanged
        Try
            GetScripCode()
            FillOrderDetail()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub


#End Region

    ''' <summary>
    ''' Rebuilds the strike list for the chosen expiry, then resolves the scrip code. It does
    ''' nothing while no expiry is selected.
    ''' </summary>
    Private Sub cmbExpiry_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbExpiry.SelectedIndexChanged
        Try
            If cmbExpiry.SelectedIndex = -1 Then Exit Sub
            Dim SQL As String = ""
            ' m_bInCondition stays True while the strike list is rebuilt and is cleared just
            ' before GetScripCode.
            m_bInCondition = True
            ' If no option type is chosen yet, the first one is selected so the condition builders
            ' receive a type.
            If cmbOptType.Text = "" AndAlso cmbOptType.Items.Count > 0 Then
                cmbOptType.SelectedIndex = 0
            End If

            ' For NSE, MCX and NCDEX, only Options and CurrOpt produce a condition. Futures leave
            ' SQL empty, so the strike refill is skipped.
            If Not cmbExch.Text = "BSE" Then

                If cmbExchType.Text.ToUpper.Trim = "OPTIONS".ToUpper And cmbExch.Text = "MCX" Then

                    SQL = CreateCommodityCondition(CommodityType.Option_Expiry, cmbExch.Text.Substring(0, 1), 0, Trim(txtSymbol.Text), 0, 0.0, cmbOptType.Text, "", "")

                ElseIf cmbExchType.Text.ToUpper.Trim = "OPTIONS".ToUpper And cmbExch.Text = "NCDEX" Then

                    SQL = CreateNcdexCondition(NcdexType.Option_Expiry, cmbExch.Text.Substring(0, 1), 0, Trim(txtSymbol.Text), 0, 0.0, cmbOptType.Text, "", "")

                ElseIf cmbExchType.Text.ToUpper.Trim = "OPTIONS".ToUpper Then

                    SQL = CreateDeriCondition(cmbExch.Text.Substring(0, 1), InsType.Option_Expiry, "", Trim(txtSymbol.Text), "", 0, cmbOptType.Text)

                ElseIf cmbExchType.Text.ToUpper.Trim = "CurrOpt".ToUpper Then
                    SQL = CreateCurrencyCondition(InsType.CurrencyOption_Expiry, "", Trim(txtSymbol.Text), "", 0, cmbOptType.Text)

                End If

            ElseIf cmbExch.Text = "BSE" Then

                ' BSE currency options use CreateCurrencyCondition_BSE instead of
                ' CreateCurrencyCondition.
                If cmbExchType.Text.ToUpper.Trim = "OPTIONS".ToUpper Then
                    SQL = CreateDeriCondition(cmbExch.Text.Substring(0, 1), InsType.Option_Expiry, "", Trim(txtSymbol.Text), "", 0, cmbOptType.Text)
                ElseIf cmbExchType.Text.ToUpper.Trim = "CurrOpt".ToUpper Then
                    SQL = CreateCurrencyCondition_BSE(InsType.CurrencyOption_Expiry, "", Trim(txtSymbol.Text), "", 0, cmbOptType.Text)
                End If

            End If

            If Not SQL = "" Then
                ' ValueMember is set again so that SelectedValue returns the Expiry seconds
                ' appended to the strike filter.
                cmbExpiry.ValueMember = "Expiry"
                cmbExpiry.DisplayMember = "ExpiryDate"
                FillStrikeRate(SQL & " and Expiry= " & cmbExpiry.SelectedValue)
            End If

            m_bInCondition = False
            GetScripCode()
            FillOrderDetail()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' A series change affects the equity filter, so the scrip code is resolved again before
    ''' FillOrderDetail.
    ''' </summary>
    Private Sub cmbSeries_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSeries.SelectedIndexChanged
        Try
            GetScripCode()
            FillOrderDetail()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub


End Class
