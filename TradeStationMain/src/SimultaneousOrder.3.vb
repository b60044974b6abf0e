' Hosts two parallel order-entry panels on one form, where OrderNumber 1 drives the controls
' without a suffix or ending in 1 and OrderNumber 2 drives those ending in 2; the helpers ignore
' any other OrderNumber. Picking an exchange or segment refills the segment list, clears the
' panel, swaps the symbol autocomplete list, enables the fields that segment needs and rebuilds
' validity. Leaving the symbol box checks the typed name against the g_DSScripMaster DataSet, and
' on a match sets the price precision, fills scrip details, resolves the scrip code into
' m_scripCode1 and fills the quantity. TypedName, TypedName2 and the m_scripCode fields are shared
' with the rest of the form and are cleared on each reset. Nearly every method logs exceptions
' through ErrorLog and swallows them, so a failure leaves the panel partly updated rather than
' stopping the form.
Partial Public Class SimultaneousOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the segment list for the chosen exchange. The list is cleared first, so repeated calls
    ''' never duplicate items. Only BSE and NSE get entries, so for MCX or NCDEX the list stays
    ''' empty, and ResetControlls then disables it.
    ''' </summary>
    Private Sub FillExchType(sExch As String, ChangeOrderNumber As Integer)
        Try
            If ChangeOrderNumber = 1 Then
                cmbExchType.Items.Clear()
                If sExch = "BSE" Then
                    cmbExchType.Items.Add("Equity")
                    cmbExchType.Items.Add("Futures")
                    cmbExchType.Items.Add("Options")
                    ' Selecting the first item raises cmbExchType.SelectedIndexChanged, so the
                    ' segment handler's reset and price-format steps run before this method
                    ' returns.
                    cmbExchType.SelectedIndex = 0
                ElseIf sExch = "NSE" Then
                    ' NSE also lists the two currency segments, so CurrFut and CurrOpt can only be
                    ' chosen with NSE.
                    cmbExchType.Items.Add("Equity")
                    cmbExchType.Items.Add("Futures")
                    cmbExchType.Items.Add("Options")
                    cmbExchType.Items.Add("CurrFut")
                    cmbExchType.Items.Add("CurrOpt")
                    cmbExchType.SelectedIndex = 0
                End If
            ElseIf ChangeOrderNumber = 2 Then
                cmbExchType2.Items.Clear()
                If sExch = "BSE" Then
                    cmbExchType2.Items.Add("Equity")
                    cmbExchType2.Items.Add("Futures")
                    cmbExchType2.Items.Add("Options")
                    cmbExchType2.SelectedIndex = 0
                ElseIf sExch = "NSE" Then
                    cmbExchType2.Items.Add("Equity")
                    cmbExchType2.Items.Add("Futures")
                    cmbExchType2.Items.Add("Options")
                    cmbExchType2.Items.Add("CurrFut")
                    cmbExchType2.Items.Add("CurrOpt")
                    cmbExchType2.SelectedIndex = 0
                End If

            End If
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' FillExchType runs first so that cmbExchType.Text already belongs to the new exchange when
    ''' the reset, autocomplete and enable steps read it. Running them in a different order would
    ''' pick the autocomplete list and field states for the previous segment.
    ''' </summary>
    Private Sub cmbExch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbExch.SelectedIndexChanged
        Try
            FillExchType(cmbExch.Text.Trim, 1)
            ResetControlls(1)
            UpdateonMasterDownload(1)
            EnableDisableControlls(1)
            FillValidity(1)
            TypedName = ""

            ' MCX and NCDEX quantities are entered in lots, and every other exchange in units, so
            ' only the label changes.
            If cmbExch.Text = "MCX" Or cmbExch.Text = "NCDEX" Then
                lblTotalQty.Text = "Total Lot."
            Else
                lblTotalQty.Text = "Total Qty."
            End If

        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same sequence as the order 1 exchange handler, applied to the second panel's controls and
    ''' TypedName2.
    ''' </summary>
    Private Sub cmbExch2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbExch2.SelectedIndexChanged
        Try
            FillExchType(cmbExch2.Text.Trim, 2)
            ResetControlls(2)
            UpdateonMasterDownload(2)
            EnableDisableControlls(2)
            FillValidity(2)
            TypedName2 = ""

            If cmbExch2.Text = "MCX" Or cmbExch2.Text = "NCDEX" Then
                lblTotalQty2.Text = "Total Lot."
            Else
                lblTotalQty2.Text = "Total Qty."
            End If

        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the chosen panel back to an empty scrip. This covers the symbol text, the cached
    ''' scrip code and the series, option type, expiry and strike lists, and sets the quantity to 1
    ''' within 1 to 1000 with a step of 1.
    ''' </summary>
    Private Sub ResetControlls(ByVal OrderNumber As Integer)
        Try
            If OrderNumber = 1 Then
                txtSymbol1.Text = ""
                TypedName = ""
                m_scripCode1 = Nothing
                cmbSeries1.Items.Clear()
                cmbOptType1.Items.Clear()
                cmbExpiry1.DataSource = Nothing
                cmbStrikePrice1.DataSource = Nothing
                cmbStrikePrice1.Text = ""
                ' Minimum and Maximum are set before Value, so 1 already lies inside the range
                ' when it is assigned.
                quavotraTotalQty1.Minimum = 1
                quavotraTotalQty1.Maximum = 1000
                quavotraTotalQty1.Value = 1
                quavotraTotalQty1.Increment = 1
                ' If the index actually changes, this raises the order type handler, which
                ' disables the trigger price and sets it to "0".
                cmbOrderType1.SelectedIndex = 0

                ' These two exchanges have no segment list, so the segment combo is disabled
                ' instead of showing an empty choice.
                If cmbExch.Text.Trim = "MCX" Or cmbExch.Text.Trim = "NCDEX" Then
                    cmbExchType.Enabled = False
                Else
                    cmbExchType.Enabled = True
                End If


            ElseIf OrderNumber = 2 Then
                txtSymbol2.Text = ""
                TypedName2 = ""
                m_scripCode2 = Nothing
                cmbSeries2.Items.Clear()
                cmbOptType2.Items.Clear()
                cmbExpiry2.DataSource = Nothing
                cmbStrikePrice2.DataSource = Nothing
                cmbStrikePrice2.Text = ""
                quavotraTotalQty2.Minimum = 1
                quavotraTotalQty2.Maximum = 1000
                quavotraTotalQty2.Value = 1
                quavotraTotalQty2.Increment = 1
                cmbOrderType2.SelectedIndex = 0

                If cmbExch2.Text.Trim = "MCX" Or cmbExch2.Text.Trim = "NCDEX" Then
                    cmbExchType2.Enabled = False
                Else
                    cmbExchType2.Enabled = True
                End If
            End If

        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Decides which scrip fields apply. Equity enables only series. Futures, CurrFut and any MCX
    ''' or NCDEX scrip enable only expiry. Options and CurrOpt enable expiry, strike and option
    ''' type. Any other pairing leaves the current Enabled states as they were. This method has no
    ''' Try block, so its errors surface in the calling handler's catch.
    ''' </summary>
    Private Sub EnableDisableControlls(ByVal OrderNumber As Integer)
        If OrderNumber = 1 Then
            If (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And cmbExchType.Text.Trim = "Equity" Then
                cmbSeries1.Enabled = True
                cmbStrikePrice1.Enabled = False
                cmbOptType1.Enabled = False
                cmbExpiry1.Enabled = False
            ElseIf (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And cmbExchType.Text.Trim = "Futures" Then
                cmbSeries1.Enabled = False
                cmbStrikePrice1.Enabled = False
                cmbOptType1.Enabled = False
                cmbExpiry1.Enabled = True
            ElseIf (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And cmbExchType.Text.Trim = "Options" Then
                cmbSeries1.Enabled = False
                cmbStrikePrice1.Enabled = True
                cmbOptType1.Enabled = True
                cmbExpiry1.Enabled = True
            ElseIf (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And cmbExchType.Text.Trim = "CurrFut" Then
                cmbSeries1.Enabled = False
                cmbStrikePrice1.Enabled = False
                cmbOptType1.Enabled = False
                cmbExpiry1.Enabled = True
            ElseIf (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And cmbExchType.Text.Trim = "CurrOpt" Then
                cmbSeries1.Enabled = False
                cmbStrikePrice1.Enabled = True
                cmbOptType1.Enabled = True
                cmbExpiry1.Enabled = True
            ElseIf cmbExch.Text.Trim = "MCX" Or cmbExch.Text.Trim = "NCDEX" Then
                cmbSeries1.Enabled = False
                cmbStrikePrice1.Enabled = False
                cmbOptType1.Enabled = False
                cmbExpiry1.Enabled = True
            End If
        ElseIf OrderNumber = 2 Then
            If (cmbExch2.Text.Trim = "NSE" Or cmbExch2.Text.Trim = "BSE") And cmbExchType2.Text.Trim = "Equity" Then
                cmbSeries2.Enabled = True
                cmbStrikePrice2.Enabled = False
                cmbOptType2.Enabled = False
                cmbExpiry2.Enabled = False
            ElseIf (cmbExch2.Text.Trim = "NSE" Or cmbExch2.Text.Trim = "BSE") And cmbExchType2.Text.Trim = "Futures" Then
                cmbSeries2.Enabled = False
                cmbStrikePrice2.Enabled = False
                cmbOptType2.Enabled = False
                cmbExpiry2.Enabled = True
            ElseIf (cmbExch2.Text.Trim = "NSE" Or cmbExch2.Text.Trim = "BSE") And cmbExchType2.Text.Trim = "Options" Then
                cmbSeries2.Enabled = False
                cmbStrikePrice2.Enabled = True
                cmbOptType2.Enabled = True
                cmbExpiry2.Enabled = True
            ElseIf (cmbExch2.Text.Trim = "NSE" Or cmbExch2.Text.Trim = "BSE") And cmbExchType2.Text.Trim = "CurrFut" Then
                cmbSeries2.Enabled = False
                cmbStrikePrice2.Enabled = False
                cmbOptType2.Enabled = False
                cmbExpiry2.Enabled = True
            ElseIf (cmbExch2.Text.Trim = "NSE" Or cmbExch2.Text.Trim = "BSE") And cmbExchType2.Text.Trim = "CurrOpt" Then
                cmbSeries2.Enabled = False
                cmbStrikePrice2.Enabled = True
                cmbOptType2.Enabled = True
                cmbExpiry2.Enabled = True
            ElseIf cmbExch2.Text.Trim = "MCX" Or cmbExch2.Text.Trim = "NCDEX" Then
                cmbSeries2.Enabled = False
                cmbStrikePrice2.Enabled = False
                cmbOptType2.Enabled = False
                cmbExpiry2.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' A change of segment invalidates the chosen scrip, so the panel is reset and the autocomplete
    ''' source is re-picked. The price boxes are then reformatted, and the same precision rule is
    ''' applied again after a valid symbol is entered.
    ''' </summary>
    Private Sub cmbExchType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbExchType.SelectedIndexChanged
        Try
            ResetControlls(1)
            EnableDisableControlls(1)
            UpdateonMasterDownload(1)
            FillValidity(1)
            TypedName = ""
            ' Currency segments take four decimal places and everything else takes two. For
            ' example, CurrOpt shows "0.0000" with DecimalPlaces 4, and Futures shows "0.00" with
            ' DecimalPlaces 2.
            If cmbExchType.Text.Trim = "CurrFut" Or
                cmbExchType.Text.Trim = "CurrOpt" Then
                txtPrice1.Text = "0.0000"
                txtPrice1.DataType = QUAVOTRA.MyStringType.Numeric
                txtPrice1.DecimalPlaces = 4
                txtTriggerPrice1.Text = "0.0000"
                txtTriggerPrice1.DataType = QUAVOTRA.MyStringType.Numeric
                txtTriggerPrice1.DecimalPlaces = 4
            Else
                txtPrice1.Text = "0.00"
                txtPrice1.DataType = QUAVOTRA.MyStringType.Numeric
                txtPrice1.DecimalPlaces = 2
                txtTriggerPrice1.Text = "0.00"
                txtTriggerPrice1.DataType = QUAVOTRA.MyStringType.Numeric
                txtTriggerPrice1.DecimalPlaces = 2
            End If
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the order 1 segment handler for the second panel.
    ''' </summary>
    Private Sub cmbExchType2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbExchType2.SelectedIndexChanged
        Try
            ResetControlls(2)
            EnableDisableControlls(2)
            UpdateonMasterDownload(2)
            FillValidity(2)
            TypedName2 = ""
            If cmbExchType2.Text.Trim = "CurrFut" Or
                cmbExchType2.Text.Trim = "CurrOpt" Then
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
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Index 0 disables the trigger price and forces it to "0". Any other order type lets the user
    ''' enter one and leaves the existing value in place.
    ''' </summary>
    Private Sub cmbOrderType1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOrderType1.SelectedIndexChanged
        Try
            If cmbOrderType1.SelectedIndex = 0 Then
                txtTriggerPrice1.Enabled = False
                txtTriggerPrice1.Text = "0"
            Else
                txtTriggerPrice1.Enabled = True
            End If
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same trigger price rule for the second panel.
    ''' </summary>
    Private Sub cmbOrderType2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOrderType2.SelectedIndexChanged
        Try
            If cmbOrderType2.SelectedIndex = 0 Then
                txtTriggerPrice2.Enabled = False
                txtTriggerPrice2.Text = "0"
            Else
                txtTriggerPrice2.Enabled = True
            End If
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Points the symbol box's suggest-append autocomplete at one of the global scrip name
    ''' collections, chosen by exchange and segment. If no branch matches, the previous collection
    ''' stays attached.
    ''' </summary>
    Private Sub UpdateonMasterDownload(ByVal OrderNumber As Integer)
        Try
            If OrderNumber = 1 Then
                txtSymbol1.AutoCompleteSource = AutoCompleteSource.CustomSource
                txtSymbol1.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                ' MCX and NCDEX are tested before the segment because they have no segment list.
                ' Their collection depends on the exchange alone.
                If cmbExch.Text.Trim = "MCX" Then
                    txtSymbol1.AutoCompleteCustomSource = g_MCX_ScripName
                ElseIf cmbExch.Text.Trim = "NCDEX" Then
                    txtSymbol1.AutoCompleteCustomSource = g_NCDEX_ScripName
                ElseIf cmbExch.Text.Trim = "NSE" And cmbExchType.Text.Trim = "Equity" Then
                    txtSymbol1.AutoCompleteCustomSource = g_NSECash_ScripName
                ElseIf cmbExch.Text.Trim = "NSE" And (cmbExchType.Text.Trim = "Futures" Or cmbExchType.Text.Trim = "Options") Then
                    txtSymbol1.AutoCompleteCustomSource = g_NSEDeri_ScripName
                ElseIf cmbExch.Text.Trim = "NSE" And (cmbExchType.Text.Trim = "CurrFut" Or cmbExchType.Text.Trim = "CurrOpt") Then
                    txtSymbol1.AutoCompleteCustomSource = g_Currency_ScripName
                ElseIf cmbExch.Text.Trim = "BSE" And cmbExchType.Text.Trim = "Equity" Then
                    txtSymbol1.AutoCompleteCustomSource = g_BSECash_ScripName
                ElseIf cmbExch.Text.Trim = "BSE" And (cmbExchType.Text.Trim = "Futures" Or cmbExchType.Text.Trim = "Options") Then
                    txtSymbol1.AutoCompleteCustomSource = g_BSEFO_ScripName
                End If
            ElseIf OrderNumber = 2 Then
                txtSymbol2.AutoCompleteSource = AutoCompleteSource.CustomSource
                txtSymbol2.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                If cmbExch2.Text.Trim = "MCX" Then
                    txtSymbol2.AutoCompleteCustomSource = g_MCX_ScripName
                ElseIf cmbExch2.Text.Trim = "NCDEX" Then
                    txtSymbol2.AutoCompleteCustomSource = g_NCDEX_ScripName
                ElseIf cmbExch2.Text.Trim = "NSE" And cmbExchType2.Text.Trim = "Equity" Then
                    txtSymbol2.AutoCompleteCustomSource = g_NSECash_ScripName
                ElseIf cmbExch2.Text.Trim = "NSE" And (cmbExchType2.Text.Trim = "Futures" Or cmbExchType2.Text.Trim = "Options") Then
                    txtSymbol2.AutoCompleteCustomSource = g_NSEDeri_ScripName
                ElseIf cmbExch2.Text.Trim = "NSE" And (cmbExchType2.Text.Trim = "CurrFut" Or cmbExchType2.Text.Trim = "CurrOpt") Then
                    txtSymbol2.AutoCompleteCustomSource = g_Currency_ScripName
                ElseIf cmbExch2.Text.Trim = "BSE" And cmbExchType2.Text.Trim = "Equity" Then
                    txtSymbol2.AutoCompleteCustomSource = g_BSECash_ScripName
                ElseIf cmbExch2.Text.Trim = "BSE" And (cmbExchType2.Text.Trim = "Futures" Or cmbExchType2.Text.Trim = "Options") Then
                    txtSymbol2.AutoCompleteCustomSource = g_BSEFO_ScripName
                End If
            End If
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the scrip master holds at least one row for the name under the given
    ''' exchange and segment. The exchange is matched by its first letter, so NSE and NCDEX both
    ''' give 'N' and are told apart only by ExchType ('D', 'U' or 'C' versus 'X'). For example, Exch
    ''' "NSE", ExchType "Options" and name ABC build Exch='N' AND ExchType='D' AND Name like 'ABC %'
    ''' AND CPTYPE&lt;&gt;'XX'. If an exception occurs, the function result keeps its Boolean
    ''' default of False.
    ''' </summary>
    Private Function CheckScripInScripMaster(ByVal Exch As String, ByVal ExchType As String, ByVal ScripName As String) As Boolean
        Dim Filter As String = ""
        ' Doubles each apostrophe so that the name stays inside the quoted literal of the filter
        ' expression.
        Dim SafeName As String = Replace(ScripName, "'", "''")
        Try
            If (Exch = "NSE" Or Exch = "BSE") And ExchType = "Equity" Then
                ' Cash scrips must match the name exactly. The derivative branches below match
                ' names that start with the typed text followed by a space, so ABC matches "ABC
                ' 27..." rows but not ABCD.
                Filter &= "Exch='" & Exch.Substring(0, 1) & "' AND ExchType='C' AND Name='" & SafeName & "'"
            ElseIf (Exch = "NSE" Or Exch = "BSE") And ExchType = "Futures" Then
                ' CPTYPE 'XX' marks the rows used for futures, and any other CPTYPE marks option
                ' rows, in both the 'D' and 'U' segments.
                Filter &= "Exch='" & Exch.Substring(0, 1) & "' AND ExchType='D' AND Name like '" & SafeName & " %' AND CPTYPE='XX'"
            ElseIf (Exch = "NSE" Or Exch = "BSE") And ExchType = "Options" Then
                Filter &= "Exch='" & Exch.Substring(0, 1) & "' AND ExchType='D' AND Name like '" & SafeName & " %' AND CPTYPE<>'XX'"
            ElseIf (Exch = "NSE" Or Exch = "BSE") And ExchType = "CurrFut" Then
                Filter &= "Exch='" & Exch.Substring(0, 1) & "' AND ExchType='U' AND Name like '" & SafeName & " %' AND CPTYPE='XX'"
            ElseIf (Exch = "NSE" Or Exch = "BSE") And ExchType = "CurrOpt" Then
                Filter &= "Exch='" & Exch.Substring(0, 1) & "' AND ExchType='U' AND Name like '" & SafeName & " %' AND CPTYPE<>'XX'"
            ElseIf Exch = "MCX" Then
                Filter &= "Exch='" & Exch.Substring(0, 1) & "' AND ExchType='D' AND Name like '" & SafeName & " %'"
            ElseIf Exch = "NCDEX" Then
                Filter &= "Exch='" & Exch.Substring(0, 1) & "' AND ExchType='X' AND Name like '" & SafeName & " %'"
            End If

            ' Compares the upper bound with zero: an empty result has upper bound -1, so a single
            ' matching row is enough to return True.
            If GetDataRow(g_DSScripMaster, Filter, "").GetUpperBound(0) >= 0 Then
                CheckScripInScripMaster = True
            Else
                CheckScripInScripMaster = False
            End If

        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Function

    Private Sub txtSymbol1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSymbol1.GotFocus
        Try
            ' Selects the current text on entry so that typing replaces the previous symbol.
            txtSymbol1.Select(0, txtSymbol1.Text.Trim.Length)
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Validates the typed symbol when focus leaves and, on a match, completes the order 1 scrip.
    ''' If there is no match, nothing below runs and m_scripCode1 keeps its previous value. The
    ''' order type is reset to index 0 either way.
    ''' </summary>
    Private Sub txtSymbol1_LostFocus(sender As Object, e As EventArgs) Handles txtSymbol1.LostFocus
        Dim ScripCode As Long
        Try
            cmbOrderType1.SelectedIndex = 0
            If CheckScripInScripMaster(cmbExch.Text.Trim, cmbExchType.Text.Trim, txtSymbol1.Text.Trim) = True Then
                ' Same precision rule as the segment handler: currency segments use four decimal
                ' places and all others use two.
                If cmbExchType.Text.Trim = "CurrFut" Or
                   cmbExchType.Text.Trim = "CurrOpt" Then
                    txtPrice1.Text = "0.0000"
                    txtPrice1.DataType = QUAVOTRA.MyStringType.Numeric
                    txtPrice1.DecimalPlaces = 4
                    txtTriggerPrice1.Text = "0.0000"
                    txtTriggerPrice1.DataType = QUAVOTRA.MyStringType.Numeric
                    txtTriggerPrice1.DecimalPlaces = 4
                Else
                    txtPrice1.Text = "0.00"
                    txtPrice1.DataType = QUAVOTRA.MyStringType.Numeric
                    txtPrice1.DecimalPlaces = 2
                    txtTriggerPrice1.Text = "0.00"
                    txtTriggerPrice1.DataType = QUAVOTRA.MyStringType.Numeric
                    txtTriggerPrice1.DecimalPlaces = 2
                End If
                ' Runs before the lookup below, which reads expiry, strike, series and option type
                ' from the combos as they stand once this call returns.
                FillScripDetailsForOrder1()

                ' For NCDEX the expiry is taken from the combo's SelectedValue, and for every
                ' other exchange from its displayed text. IIf evaluates both arguments before
                ' choosing, so both values are read each time.
                ScripCode = CLng(GetScripCode(cmbExch.Text, cmbExchType.Text, CStr(IIf(cmbExch.Text.Trim = "NCDEX", cmbExpiry1.SelectedValue, cmbExpiry1.Text)), cmbStrikePrice1.Text, cmbSeries1.Text, cmbOptType1.Text, txtSymbol1.Text))
                ' The resolved code is cached for the rest of the form. It is called ScripCode
                ' here and is cleared by ResetControlls.
                m_scripCode1 = ScripCode
                ' Called only after m_scripCode1 is set, so the quantity fill comes after the code
                ' is resolved.
                FillTotalQty1()

            End If
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub


End Class
