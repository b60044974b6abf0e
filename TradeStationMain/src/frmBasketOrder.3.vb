' Part of the basket order form. It builds expiry lists, fills the strike combo from the scrip
' master, resets the entry controls when the exchange or segment changes, checks an entered order
' and appends it as a row to the basket grid. A change of exchange or segment always runs
' ResetControlls first, which clears m_LastStrikeFillSQL and m_LastExpiryFillSQL so the next fill
' runs again. btnAdd_Click runs its checks in a fixed order and calls FillOrderInGrid only when
' all of them pass. m_LotSize is set by FillOrderDetail and read by the quantity check in
' btnAdd_Click.
Imports Functions

Partial Public Class frmBasketOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a two-column Text/Value table of expiries for a combo, where Value is the raw expiry
    ''' number and Text is that number passed through MyFunc.SecondsFrom1980ToDt and formatted. If
    ''' an exception occurs, it is logged and the caller receives Nothing.
    ''' </summary>
    Private Function GetDataTable(ByVal Dr() As DataRow, Optional ByVal ExchType As String = "") As DataTable
        Try
            Dim dt As New DataTable
            dt.Columns.Add("Text", GetType(String))
            dt.Columns.Add("Value", GetType(Integer))

            ' For "ND", Dr is not read at all. Each of the three global expiries is added only
            ' when it is above 100, so g_lNextExpiry = 0 gives a table with only the near and far
            ' rows.
            If ExchType = "ND" Then
                Dim dr1 As DataRow = dt.NewRow()
                If g_lNearExpiry > 100 Then
                    dr1("Text") = Format(MyFunc.SecondsFrom1980ToDt(g_lNearExpiry), "ddMMMyyy")
                    dr1("Value") = g_lNearExpiry
                    dt.Rows.Add(dr1)
                End If
                If g_lNextExpiry > 100 Then
                    dr1 = dt.NewRow()
                    dr1("Text") = Format(MyFunc.SecondsFrom1980ToDt(g_lNextExpiry), "ddMMMyyy")
                    dr1("Value") = g_lNextExpiry
                    dt.Rows.Add(dr1)
                End If
                If g_lFarExpiry > 100 Then
                    dr1 = dt.NewRow()
                    dr1("Text") = Format(MyFunc.SecondsFrom1980ToDt(g_lFarExpiry), "ddMMMyyy")
                    dr1("Value") = g_lFarExpiry
                    dt.Rows.Add(dr1)
                End If
            ElseIf ExchType = "BD" Then
                ' For "BD", the Hashtable keeps only the first row for each expiry value. A -1
                ' value is recorded as a key but never added as a row, so the expiries {X, X, -1,
                ' Y, -1} give the rows X and Y.
                Dim List As New Hashtable
                For i As Short = 0 To Dr.GetUpperBound(0)
                    Dim dr1 As DataRow = dt.NewRow()
                    If List.ContainsKey(Dr(i)("Expiry")) = False Then
                        List.Add(Dr(i)("Expiry"), Dr(i)("Expiry"))
                        If Not Dr(i)("Expiry") = -1 Then
                            dr1("Text") = Format(MyFunc.SecondsFrom1980ToDt(Dr(i)("Expiry")), "ddMMMyyyy")
                            dr1("Value") = Dr(i)("Expiry")
                            dt.Rows.Add(dr1)
                        End If
                    End If
                Next
            Else
                ' For other types there is no deduplication, so an expiry repeated in Dr appears
                ' once per row. Rows with -1 are skipped, and the value -315532800 is kept with
                ' empty text.
                For i As Short = 0 To Dr.GetUpperBound(0)
                    Dim dr1 As DataRow = dt.NewRow()
                    If Dr(i)("Expiry") = -315532800 Then
                        dr1("Text") = ""
                        dr1("Value") = Dr(i)("Expiry")
                    Else
                        If Dr(i)("Expiry") = -1 Then Continue For
                        dr1("Text") = Format(MyFunc.SecondsFrom1980ToDt(Dr(i)("Expiry")), "ddMMMyyyy")
                        dr1("Value") = Dr(i)("Expiry")
                    End If
                    dt.Rows.Add(dr1)
                Next
            End If
            ' Only the DefaultView is sorted, by ascending Value, and dt.Rows keeps insertion
            ' order. Binding the table goes through its DefaultView, so a combo bound to it lists
            ' the expiries in ascending order.
            dt.DefaultView.Sort = "Value"
            Return dt
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Function


    ''' <summary>
    ''' Selects the first entry of the strike and expiry combos when they have items. Any error here
    ''' is ignored without logging.
    ''' </summary>
    Private Sub selectIndex()
        Try

            If cmbStrikePrice.Items.Count > 0 Then cmbStrikePrice.SelectedIndex = 0

            If cmbExpiry.Items.Count > 0 Then cmbExpiry.SelectedIndex = 0
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Sql is a filter expression applied to scrip master table 0 through FilterTable. A call with
    ''' the same filter as the previous successful fill returns at once without touching the combo.
    ''' </summary>
    Private Sub FillStrikeRate(ByVal Sql As String)

        Dim dt As New DataTable
        Dim sList As New SortedList
        Try
            If m_LastStrikeFillSQL <> "" Then
                If m_LastStrikeFillSQL = Sql Then
                    Exit Sub
                End If
            End If
            ' The SQL is stored before the fill. If the fill then fails, it is cleared so a retry
            ' with the same SQL runs again.
            m_LastStrikeFillSQL = Sql

            dt = FilterTable(g_DSScripMaster.Tables(0), Sql, "")
            cmbStrikePrice.AutoCompleteCustomSource.Clear()
            cmbStrikePrice.AutoCompleteSource = AutoCompleteSource.CustomSource
            cmbStrikePrice.AutoCompleteMode = AutoCompleteMode.SuggestAppend

            cmbStrikePrice.DataSource = Nothing

            If Not dt Is Nothing Then
                If dt.Rows.Count > 0 Then

                    For iRow As Integer = 0 To dt.Rows.Count - 1
                        ' Keying the SortedList by strike sorts the strikes in ascending order.
                        ' SortedList.Add throws on a repeated key, so a second row with the same
                        ' strike sends control to the Catch, which clears the cache and logs.
                        sList.Add(CDbl(dt.Rows(iRow)("StrikeRate")), "")
                        ' CStr(CDbl(...)) drops trailing zeros, so a stored 100.50 is offered for
                        ' autocomplete as "100.5".
                        cmbStrikePrice.AutoCompleteCustomSource.Add(CStr(CDbl(dt.Rows(iRow)("StrikeRate"))))
                    Next
                    cmbStrikePrice.DataSource = sList.Keys
                    cmbStrikePrice.Focus()
                End If

            End If
            ' This runs after the strike focus in the filled branch, so focus ends on cmbOptType
            ' whether or not any strikes were found.
            cmbOptType.Focus()
        Catch ex As Exception
            m_LastStrikeFillSQL = ""
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The reset comes first so the scrip, caches and quantity limits left from the previous
    ''' exchange are cleared before FillExchType repopulates the segment list.
    ''' </summary>
    Private Sub cmbExch_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbExch.SelectedIndexChanged
        Try

            ResetControlls()
            FillExchType(cmbExch.Text.Trim)
            EnableDisableControlls()
            FillValidity()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub cmbExchType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbExchType.SelectedIndexChanged
        Try
            ResetControlls()
            UpdateonMasterDownload()
            EnableDisableControlls()
            FillValidity()

            ' The currency segments use four decimals in both price boxes and disable cmbOrderFor,
            ' while every other segment uses two decimals. Both prices go back to zero on each
            ' segment change.
            If cmbExchType.Text.Trim = "CurrFut" Or cmbExchType.Text.Trim = "CurrOpt" Then
                Me.txtPrice.Text = "0.0000"
                Me.txtPrice.DataType = QUAVOTRA.MyStringType.Numeric
                Me.txtPrice.DecimalPlaces = 4
                Me.txtTriggerPrice.Text = "0.0000"
                Me.txtTriggerPrice.DataType = QUAVOTRA.MyStringType.Numeric
                Me.txtTriggerPrice.DecimalPlaces = 4
                Me.cmbOrderFor.Enabled = False
            Else
                Me.txtPrice.Text = "0.00"
                Me.txtPrice.DataType = QUAVOTRA.MyStringType.Numeric
                Me.txtPrice.DecimalPlaces = 2
                Me.txtTriggerPrice.Text = "0.00"
                Me.txtTriggerPrice.DataType = QUAVOTRA.MyStringType.Numeric
                Me.txtTriggerPrice.DecimalPlaces = 2
                Me.cmbOrderFor.Enabled = True
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Returns the scrip entry to an empty state and puts the quantity box back to a range of 1 to
    ''' 1000 with a step of 1. This undoes any raised limits left by FillOrderDetail.
    ''' </summary>
    Private Sub ResetControlls()
        Try

            txtSymbol.Text = ""
            TypedName = ""
            txtScripCode.Text = ""
            cmbSeries.Items.Clear()
            cmbOptType.Items.Clear()
            cmbExpiry.DataSource = Nothing
            cmbStrikePrice.DataSource = Nothing
            m_LastExpiryFillSQL = ""
            cmbStrikePrice.Text = ""
            m_LastStrikeFillSQL = ""
            ' Windows Forms does not allow Items to be changed while a DataSource is set, so the
            ' DataSource is cleared above before this line runs.
            cmbStrikePrice.Items.Clear()
            quavotraTotalQty.Minimum = 1
            quavotraTotalQty.Maximum = 1000
            quavotraTotalQty.Value = 1
            quavotraTotalQty.Increment = 1
            txtTotalLot.Text = "0"
            ' On MCX and NCDEX the quantity box counts lots, which matches FillOrderDetail, so the
            ' labels swap and lblLot captions the quantity shown in txtTotalLot.
            If cmbExch.Text.Trim = "MCX" Or cmbExch.Text.Trim = "NCDEX" Then
                cmbExchType.Enabled = True
                lblQty.Text = "Total Lot"
                lblDiscQty.Text = "Disc Lot"
                lblLot.Text = "Total Qty"
                lblDiscLot.Text = "Disc Qty"
            Else
                cmbExchType.Enabled = True
                lblQty.Text = "Total Qty"
                lblDiscQty.Text = "Disc Qty"
                lblLot.Text = ""
                lblDiscLot.Text = ""
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Each check below shows a message and returns at its first failure. The order reaches the
    ''' grid only after the client, scrip, quantity, validity, exchange-specific, price and quantity
    ''' checks have all passed.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click

        Dim ExchangeCode As String = ""
        Dim SegmentCode As String
        Dim IsValid As Boolean = False
        Dim objOrder As New OrderSender
        Dim bChecksPassed As Boolean = False
        Try
            If quavotraClientCode.Text = "" Then
                MsgBox("Please select client code.")
                Exit Sub
            End If

            'For check client is valid
            Dim sMsg As String = ""
            If Not CheckClient(quavotraClientCode.Text.Trim, sMsg, True) Then
                quavotraClientCode.Focus()
                MsgBox(sMsg)
                Exit Sub
            End If
            ' For roles other than Client, the code is remembered in client once, with no
            ' duplicates.
            If GlobalParam.UserRole <> Module1.UserRole.Client Then
                If Not client.Contains(quavotraClientCode.Text.Trim) Then
                    client.Add(quavotraClientCode.Text.Trim)
                End If
            End If

            GetScripCode()
            Dim DiscQty As Double = MyFunc.TextToDouble(txtDiscQty.Text.Trim)

            Dim TotalQty As Double = MyFunc.TextToDouble(quavotraTotalQty.Value)
            If txtSymbol.Text <> "" Then
                ' Comparing the text with 0 converts it to a number, so "0" counts as no scrip.
                ' This check runs only when a symbol was typed and gives a different message from
                ' the general check below it.
                If txtScripCode.Text = "" OrElse txtScripCode.Text = 0 Then
                    MsgBox("Scrip is not valid.")
                    lblMsg.Visible = False
                    Exit Sub
                End If
            End If

            If txtScripCode.Text = "" OrElse txtScripCode.Text = 0 Then
                MsgBox("Please select scrip to Add.")
                lblMsg.Visible = False
                Exit Sub
            End If

            If Convert.ToDouble(quavotraTotalQty.Value) = "0" Then
                MsgBox("Total Qty. could not be blank.")
                Exit Sub
            End If

            ' Index 1 of cmbOrderFor is rejected with the VTD, GTD and GTC validities.
            If cmbOrderFor.SelectedIndex = 1 And (cmbValidity.Text.ToUpper = "VTD" Or cmbValidity.Text.ToUpper = "GTD" Or cmbValidity.Text.ToUpper = "GTC") Then
                MsgBox("Intraday order is not valid in " + cmbValidity.Text.ToUpper + ".")
                Exit Sub
            End If

            ' NSE and NCDEX both map to "N", and only the segment tells them apart: NCDEX sets "X"
            ' here. The segment block below can then overwrite SegmentCode, so MCX with "Futures"
            ' selected keeps "D".
            If cmbExch.Text = "NSE" Then
                ExchangeCode = "N"
            End If
            If cmbExch.Text = "BSE" Then
                ExchangeCode = "B"
            End If
            If cmbExch.Text = "MCX" Then
                ExchangeCode = "M"
                SegmentCode = "D"
                Dim symbol As String = txtSymbol.Text.Trim + " " + cmbExpiry.Text.Trim
            End If
            If cmbExch.Text = "NCDEX" Then
                ExchangeCode = "N"
                SegmentCode = "X"
                Dim symbol As String = txtSymbol.Text.Trim + " " + cmbExpiry.Text.Trim
            End If


            If cmbExchType.Text = "Equity" Then
                SegmentCode = "C"
                Dim symbol As String = txtSymbol.Text
            ElseIf cmbExchType.Text = "Futures" Then
                SegmentCode = "D"
                Dim symbol As String = txtSymbol.Text.Trim + " " + cmbExpiry.Text.Trim
            ElseIf cmbExchType.Text = "Options" Then
                SegmentCode = "D"
                Dim symbol As String = txtSymbol.Text.Trim + " " + cmbExpiry.Text.Trim + " " + cmbOptType.Text.Trim + " " + cmbStrikePrice.Text.Trim
            ElseIf cmbExchType.Text = "CurrFut" Then
                SegmentCode = "U"
                Dim symbol As String = txtSymbol.Text.Trim + " " + cmbExpiry.Text.Trim
            ElseIf cmbExchType.Text = "CurrOpt" Then
                SegmentCode = "U"
                Dim symbol As String = txtSymbol.Text.Trim + " " + cmbExpiry.Text.Trim + " " + cmbOptType.Text.Trim + " " + cmbStrikePrice.Text.Trim
            End If

            ' And binds tighter than Or, so the second branch means (N and X) or (M and D). Any
            ' other pair leaves IsValid False, and the order is not added and no message is shown.
            ' IsValid is set only when a validator returns True with an empty sMsg.
            If (ExchangeCode = "N" Or ExchangeCode = "B") And (SegmentCode = "D" Or SegmentCode = "U" Or SegmentCode = "C") Then
                If IsValidOrder(0, ExchangeCode, SegmentCode, cmbValidity.Text, txtSymbol.Text, txtScripCode.Text.Trim, quavotraValidUpTo.Value, sMsg) Then
                    If sMsg <> "" Then
                        MsgBox(sMsg, MsgBoxStyle.Exclamation, "Required fields for the order")
                        Exit Sub
                    End If
                    IsValid = True
                End If
            ElseIf ExchangeCode = "N" And SegmentCode = "X" Or (ExchangeCode = "M" And SegmentCode = "D") Then
                If IsValidOrderMCX(0, ExchangeCode, SegmentCode, cmbValidity.Text, txtSymbol.Text, txtScripCode.Text.Trim, quavotraValidUpTo.Value, cmbExpiry.Text, sMsg) Then
                    If sMsg <> "" Then
                        MsgBox(sMsg, MsgBoxStyle.Exclamation, "Required fields for the order")
                        Exit Sub
                    End If
                    IsValid = True
                End If
            End If

            If IsValid Then
                ' The arguments are: a price above zero marks a limit price, "SL" sets the
                ' stop-loss flag, buy is 0 and sell is 1, there is an IOC flag, the first letter
                ' of the exchange, and m_iTickSize. The add is stopped here only when the call
                ' returns True and leaves a message in sMsg.
                If objOrder.ValidationOnPrice(txtPrice, txtTriggerPrice, IIf(MyFunc.TextToDouble(txtPrice.Text) > 0, True, False), IIf(cmbOrderType.Text = "SL", True, False), IIf(cmbBuySell.SelectedIndex = 0, 0, 1), IIf(cmbValidity.Text = "IOC", True, False), cmbExch.Text.Substring(0, 1), txtScripCode.Text, m_iTickSize, sMsg, SegmentCode) Then
                    If sMsg <> "" Then
                        MsgBox(sMsg, MsgBoxStyle.Exclamation, "Required fields for the order")

                        Exit Sub
                    End If
                End If
                ' m_LotSize comes from FillOrderDetail. The add is stopped only when the result is
                ' None and sMsg holds a message.
                If objOrder.ValidationOnQty(0, m_LotSize, cmbValidity.Text, MyFunc.TextToDouble(quavotraTotalQty.Text), MyFunc.TextToDouble(txtDiscQty.Text), 0, 0, 0, 0, ExchangeCode, SegmentCode, sMsg, "") = OrderSender.ValidationFlag.None Then
                    If sMsg <> "" Then
                        MsgBox(sMsg, MsgBoxStyle.Exclamation, "Required fields for the order")

                        Exit Sub
                    End If
                End If
                bChecksPassed = True
            End If
            If bChecksPassed Then
                FillOrderInGrid()
                cmbExch.Focus()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the basket grid in grpOrderDetails with one column per basket field, in the order of the
    ''' 19 comma fields of a basket file, so that FillOrderInGridFromFile can fill the cells by
    ''' position and the sending loop read them by name.
    ''' </summary>
    Private Sub CreateOrderGrid()
        Try
            ' The columns are cleared first, so calling this again rebuilds the grid instead of
            ' doubling the columns.
            grdOrderData.Columns.Clear()
            For Each sCol As String In New String() {m_ClientCode, m_Exch, m_ExchType, m_ScripCode, m_Name, m_Series, m_OptType, m_Expiry, m_StrikePrice, m_BuySell, m_Rate, m_Qty, m_DiscQty, m_AtMarket, m_WithSL, m_TriggerRate, m_OrderFor, m_Validity, m_ValidityDate}
                grdOrderData.Columns.Add(sCol, sCol)
            Next
            ' With the new-row line turned off, Rows.Count equals the number of orders, which
            ' lblOrdCount reports.
            grdOrderData.AllowUserToAddRows = False
            grdOrderData.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            grdOrderData.Dock = DockStyle.Fill
            grpOrderDetails.Controls.Add(grdOrderData)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the order on the form as a basket row (exchange and segment as in btnAdd_Click).
    ''' </summary>
    Private Sub FillOrderInGrid()
        ' The segment defaults to "D". Equity gives "C", and CurrFut or CurrOpt give "U". NCDEX
        ' gives "X" only when no exchange type is selected, so NCDEX with "Futures" selected stays
        ' "D".
        Dim sExchType As String = "D"
        Try
            If cmbExchType.Text = "Equity" Then
                sExchType = "C"
            ElseIf cmbExchType.Text = "CurrFut" Or cmbExchType.Text = "CurrOpt" Then
                sExchType = "U"
            ElseIf cmbExch.Text = "NCDEX" And cmbExchType.Text = "" Then
                sExchType = "X"
            End If
            ' The values follow the column order of CreateOrderGrid. The exchange is stored as its
            ' first letter, so both NSE and NCDEX store "N". AtMarket is "Y" when the price is 0,
            ' and only the date part of the valid-up-to value is kept. An empty exchange or
            ' OrderFor text makes Substring throw, and the error is logged.
            grdOrderData.Rows.Add(quavotraClientCode.Text.Trim.ToUpper, cmbExch.Text.Substring(0, 1), sExchType, txtScripCode.Text.Trim, txtSymbol.Text.Trim, cmbSeries.Text, cmbOptType.Text, cmbExpiry.Text, cmbStrikePrice.Text,
                                  IIf(cmbBuySell.SelectedIndex = 0, "B", "S"), MyFunc.TextToDouble(txtPrice.Text), CInt(quavotraTotalQty.Value), CInt(MyFunc.TextToDouble(txtDiscQty.Text)),
                                  IIf(MyFunc.TextToDouble(txtPrice.Text) = 0, "Y", "N"), IIf(cmbOrderType.Text = "SL", "Y", "N"), MyFunc.TextToDouble(txtTriggerPrice.Text), cmbOrderFor.Text.Substring(0, 1), cmbValidity.Text, quavotraValidUpTo.Value.Date)
            lblOrdCount.Text = "Total orders : " & grdOrderData.Rows.Count
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the quantity box for the scrip in txtScripCode from its market lot: cash and F&amp;O step
    ''' by one lot, while on MCX and NCDEX the box counts lots and txtTotalLot shows the quantity.
    ''' </summary>
    Private Sub FillOrderDetail()
        Try
            If txtScripCode.Text.Trim = "" Then Exit Sub
            ' The scrip is looked up by exchange letter and scrip code. If no row matches, the
            ' quantity settings are left unchanged.
            Dim dr() As DataRow = GetDataRow(g_DSScripMaster, "Exch='" & cmbExch.Text.Substring(0, 1) & "' AND ScripCode='" & txtScripCode.Text.Trim & "'", "")
            If dr.GetUpperBound(0) < 0 Then Exit Sub
            ' The lot size is clamped to at least 1, so a zero mktLot still gives a positive
            ' minimum and step.
            m_LotSize = Math.Max(1, CInt(dr(0)("mktLot")))
            If cmbExch.Text.Trim = "MCX" Or cmbExch.Text.Trim = "NCDEX" Then
                quavotraTotalQty.Minimum = 1
                quavotraTotalQty.Increment = 1
                quavotraTotalQty.Value = 1
                ' The quantity box holds 1 lot, so txtTotalLot shows the matching quantity, which
                ' is one lot size.
                txtTotalLot.Text = m_LotSize
            Else
                ' Maximum is raised before Minimum and Value are set, so the lot size always falls
                ' inside the range. A lot of 50 gives a maximum of at least 50000 and a minimum,
                ' step and starting value of 50. Maximum never shrinks here; ResetControlls brings
                ' it back to 1000.
                quavotraTotalQty.Maximum = Math.Max(quavotraTotalQty.Maximum, m_LotSize * 1000)
                quavotraTotalQty.Minimum = m_LotSize
                quavotraTotalQty.Increment = m_LotSize
                quavotraTotalQty.Value = m_LotSize
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
