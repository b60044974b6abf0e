' Handles the net position grid's square-off flow, the order grid's column sizing, the VTT order
' filters and the holdings grid's cell clicks on the report form. Ticking a net position's
' SquareOffALL checkbox is checked on the spot. Either square-off routine then splits the row's
' key into exchange, exchange type and scrip code, looks up scrip details in g_ScripInHash, and
' opens the ODIN order window only for a fixed set of exchange segments when
' GeneralSetting.WindowType is non-zero. Holdings clicks are routed by column to a sell-in
' square-off, a web chart, or a buy or sell order window. The shared flags g_IsFromSquareoff and
' g_IsFromNetSquareoff are raised only for the duration of an order window call.
Imports Custom
Imports System.Runtime.InteropServices
Imports System.Xml.XPath
Imports System.Xml.Serialization.XmlSerializer
Imports System.Net.Mail
Imports C1.Win.C1FlexGrid
Imports C1.C1Excel
Imports System.DBNull
Imports System.Net.WebRequestMethods
Imports Functions
Imports System.Diagnostics
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

#Region "NetPosition"
    ''' <summary>
    ''' Checks a tick in the SquareOffALL checkbox column as it is made, and clears the tick again
    ''' for trader multiple products (first letter S or C) or for rows whose net quantity is zero.
    ''' </summary>
    Private Sub grNetPos_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grNetPos.CellContentClick

        Try
            Dim iRow As Int32 = 0
            iRow = e.RowIndex
            If iRow = -1 Then Exit Sub
            ' The last grid row is never treated as a position, which matches the RowCount - 2
            ' loop bound in Singlesquareoff_new.
            If iRow = grNetPos.Rows.Count - 1 Then Exit Sub
            If grNetPos.Rows.Count <= 1 Then Exit Sub
            ' Commits the pending checkbox edit, so the Value read below reflects this click and
            ' not the cell's state before it.
            grNetPos.EndEdit()
            ' A blank Product keeps the default "D". Otherwise only the first character counts, so
            ' a product such as "S..." is rejected.
            Dim ProdType As String = "D"
            If CBool(grNetPos.Rows(iRow).Cells("SquareOffALL").Value) = True Then
                If grNetPos.Rows(iRow).Cells("Product").Value.ToString().Trim() = "" Then
                Else
                    ProdType = grNetPos.Rows(iRow).Cells("Product").Value.ToString().Substring(0, 1)
                    If ProdType = "S" Or ProdType = "C" Then
                        MsgBox("Sorry, You not allowed to place square off order for trader multiple product(S).", MsgBoxStyle.Information, "Message")
                        grNetPos.Rows(iRow).Cells("SquareOffAll").Value = False
                    End If
                End If

                ' This runs whether or not the product check above cleared the tick, so one click
                ' can raise both messages.
                If grNetPos.Rows(iRow).Cells(m_NetQty).Value = 0 Then
                    MsgBox("You can square off only open positions.", MsgBoxStyle.Information, "Trade Station")
                    grNetPos.Rows(iRow).Cells("SquareOffAll").Value = False
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub grNetPos_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)

    End Sub
    ''' <summary>
    ''' Asks for confirmation, then takes the scrip key, product and row rate from the first ticked
    ''' grid row. Quantity and side come from obj(0) and not from the grid. The square-off flags are
    ''' set around the order window call.
    ''' </summary>
    Private Sub Singlesquareoff_new(ByVal obj As List(Of SquareOffALL))
        Dim iBuySell As Short = 0, sIsNSEIndex As String = "N", sScripKey As String = "", dblCurrentRate As Double = 0, sName As String = "", sSeries As String = ""
        Dim sInstrument As String = "", sOptionType As String = "", sExpiry As String = "", dblStrike As Double
        Dim iQty As Int32, sCategoryIndustry As String = ""
        Dim sExch As String, sExchType As String, lScripCode As String
        Try
            ' The client code check runs before the confirmation prompt, so a mismatched code
            ' never reaches it.
            If CheckTLClientCode(Trim(quavotraClientCode.Text)) = False Then
                MsgBox("ClientCode is Not Match")
                Exit Sub
            End If
            If MessageBox.Show(Me, "You have selected Open Position for Square off. Do you wish to proceed?", "Trade Station", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then


                If AppLoginStatus = False Then Exit Sub
                If grNetPos.CurrentRow Is Nothing Then Exit Sub
                If grNetPos.CurrentRow.Index < 0 Then Exit Sub
                Dim exchangerow As Integer
                Dim dblRowRate As Double
                Dim sProduct As String

                ' The loop stops at RowCount - 2 to skip the last row, and Exit For means only the
                ' first ticked row is used even if several are ticked.
                For exchangerow = 0 To grNetPos.RowCount() - 2
                    If CBool(grNetPos.Rows(exchangerow).Cells("SquareOffAll").Value) = True Then
                        ' The passed quantity text is converted and made positive, so "-50"
                        ' becomes 50. A zero quantity aborts before any row data is read.
                        iQty = Math.Abs(TextToDouble(obj(0).lQty))
                        If iQty = 0 Then
                            MsgBox("You can square off only open positions.", MsgBoxStyle.Information, "Trade Station")
                            Exit Sub
                        End If
                        ScripKeySplit(grNetPos.Rows(exchangerow).Cells(m_key).Value, grNetPos.Rows(exchangerow).Cells(m_Exchange).Value, sExch, sExchType, lScripCode)
                        sProduct = grNetPos.Rows(exchangerow).Cells("Product").Value.ToString().Trim()
                        Dim firstdigit As String = Mid(grNetPos.Rows(exchangerow).Cells("Product").Value, 1, 1)
                        dblRowRate = grNetPos.Rows(exchangerow).Cells(m_CurrRate).Value
                        Exit For
                    End If
                Next
                ' The lookup key is the plain concatenation of the three parts, e.g. "N" & "C" &
                ' "2885" gives "NC2885".
                sScripKey = sExch & sExchType & lScripCode

                ' Scrip details are filled only when the key is present. Otherwise name, series,
                ' expiry and strike keep their empty or zero defaults and the order still
                ' proceeds.
                If g_ScripInHash.ContainsKey(sScripKey) = True Then
                    objScripsInHash = g_ScripInHash.Item(sScripKey)
                    sName = objScripsInHash.Name
                    sSeries = objScripsInHash.Series
                    sInstrument = getInstrumentType(lScripCode)
                    ' CE maps to CALL and PE to PUT. For exchange type U any other value leaves
                    ' the option type empty, while other segments pass CpType through unchanged.
                    If objScripsInHash.CpType.ToString.ToUpper() = "CE" Then
                        sOptionType = "CALL"
                    ElseIf objScripsInHash.CpType.ToString.ToUpper() = "PE" Then
                        sOptionType = "PUT"
                    Else
                        If sExchType = "U" Then
                        Else
                            sOptionType = objScripsInHash.CpType
                        End If
                    End If
                    ' The stored expiry is converted by SecondsFrom1980ToDt and formatted as
                    ' two-digit day, abbreviated month and four-digit year, separated by slashes.
                    sExpiry = Format(SecondsFrom1980ToDt(objScripsInHash.Expiry), "dd/MMM/yyyy")
                    dblStrike = objScripsInHash.StrikeRate
                    sCategoryIndustry = objScripsInHash.Category
                End If
                ' Only client type 6 trading under one of the two proprietary IDs sends "Y". Every
                ' other client keeps "N".
                If iClientType = 6 And (quavotraClientCode.Text = g_PropriteryIDEQ Or quavotraClientCode.Text = g_PropriteryIDMU) Then
                    sIsNSEIndex = "Y"
                End If

                ' Any sBuySell other than 0 is treated as side 1.
                If obj(0).sBuySell = 0 Then
                    iBuySell = 0
                Else
                    iBuySell = 1
                End If


                ' Side 0 asks for the BUY rate and side 1 for the SELL rate. CChar passes just the
                ' first character of the exchange and exchange type.
                dblCurrentRate = getCurrentRate(lScripCode, IIf(iBuySell = 0, OrderBuySell.BUY, OrderBuySell.SELL), CChar(sExch), CChar(sExchType))
                grNetPos.Focus()
                ' And binds tighter than Or, so this reads as seven exchange and type pairs (NC,
                ' BC, BD, ND, NU, MD, BU). Any other pair leaves the routine without opening a
                ' window or showing a message.
                If sExch = "N" And sExchType = "C" Or sExch = "B" And sExchType = "C" Or sExch = "B" And sExchType = "D" _
                    Or sExch = "N" And sExchType = "D" Or sExch = "N" And sExchType = "U" Or sExch = "M" And sExchType = "D" _
                        Or sExch = "B" And sExchType = "U" Then
                    Dim ProdType As String = "D"
                    If sProduct.ToString() = "" Then

                    Else
                        ProdType = sProduct.ToString.Substring(0, 1)
                        ' Repeats the cell click rule here, so a ticked S or C product cannot
                        ' reach the order window through this path either.
                        If ProdType = "S" Or ProdType = "C" Then
                            MsgBox("Sorry, You not allowed to place square off order for trader multiple product(S).", MsgBoxStyle.Information, "Message")
                            Exit Sub
                        End If

                    End If

                    ' When WindowType is 0, no order window is opened.
                    If GeneralSetting.WindowType <> 0 Then
                        ' Both flags are raised only for the duration of the call and are lowered
                        ' again once it returns.
                        g_IsFromSquareoff = True
                        g_IsFromNetSquareoff = True

                        ' The final argument is "Y" only for products starting with M or P, and
                        ' empty otherwise.
                        OpenOrderWindowForODIN(0, iBuySell, sExch, sExchType, lScripCode, sName, sSeries, dblRowRate, dblCurrentRate, CInt(iQty), 0, False, quavotraClientCode.Text, 0, False, True, sInstrument, sExpiry, dblStrike, sOptionType, 0, 0, 0, 0, False, 0, True, sIsNSEIndex, 0, sCategoryIndustry, ProdType, False, False, False, False, GetDate, OrderValidity.Day, False, True, 0, CStr(IIf(ProdType = "M" Or ProdType = "P", "Y", "")))
                        g_IsFromSquareoff = False
                        g_IsFromNetSquareoff = False
                    End If
                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Squares off the grid's current row directly, with no confirmation prompt. The side comes
    ''' from the sign of the row's net quantity and the quantity from its absolute value.
    ''' </summary>
    Private Sub Singlesquareoff()
        Dim iBuySell As Short = 0, sIsNSEIndex As String = "N", sScripKey As String = "", dblCurrentRate As Double = 0, sName As String = "", sSeries As String = ""
        ' drRow captures CurrentRow before the Nothing check below. It is only dereferenced after
        ' that check passes.
        Dim drRow As DataGridViewRow = grNetPos.CurrentRow, sInstrument As String = "", sOptionType As String = "", sExpiry As String = "", dblStrike As Double
        Dim lQty As Int32, sCategoryIndustry As String = ""
        Dim sExch As String, sExchType As String, lScripCode As String
        Try
            If CheckTLClientCode(Trim(quavotraClientCode.Text)) = False Then
                MsgBox("ClientCode is Not Match")
                Exit Sub
            End If
            If AppLoginStatus = False Then Exit Sub
            If grNetPos.CurrentRow Is Nothing Then Exit Sub
            If grNetPos.CurrentRow.Index < 0 Then Exit Sub

            ' A net quantity of -75 gives a quantity of 75. Zero is rejected just below.
            lQty = Math.Abs(TextToDouble(drRow.Cells(m_NetQty).Value))
            If drRow.Cells(m_NetQty).Value = 0 Then
                MsgBox("You can square off only open positions.", MsgBoxStyle.Information, "Trade Station")
                Exit Sub
            End If
            ScripKeySplit(drRow.Cells(m_key).Value, drRow.Cells(m_Exchange).Value, sExch, sExchType, lScripCode)
            sScripKey = sExch & sExchType & lScripCode
            If g_ScripInHash.ContainsKey(sScripKey) = True Then
                objScripsInHash = g_ScripInHash.Item(sScripKey)
                sName = objScripsInHash.Name
                sSeries = objScripsInHash.Series
                sInstrument = getInstrumentType(lScripCode)
                If objScripsInHash.CpType.ToString.ToUpper() = "CE" Then
                    sOptionType = "CALL"
                ElseIf objScripsInHash.CpType.ToString.ToUpper() = "PE" Then
                    sOptionType = "PUT"
                Else
                    If sExchType = "U" Then
                    Else
                        sOptionType = objScripsInHash.CpType
                    End If
                End If
                sExpiry = Format(SecondsFrom1980ToDt(objScripsInHash.Expiry), "dd/MMM/yyyy")
                dblStrike = objScripsInHash.StrikeRate
                sCategoryIndustry = objScripsInHash.Category
            End If
            If iClientType = 6 And (quavotraClientCode.Text = g_PropriteryIDEQ Or quavotraClientCode.Text = g_PropriteryIDMU) Then
                sIsNSEIndex = "Y"
            End If
            ' A long position (net quantity > 0) is closed with side 1, and a short or negative
            ' position keeps side 0. For example, net 100 gives side 1 with quantity 100.
            If drRow.Cells(m_NetQty).Value > 0 Then
                iBuySell = 1
            End If
            dblCurrentRate = getCurrentRate(lScripCode, IIf(iBuySell = 0, OrderBuySell.BUY, OrderBuySell.SELL), CChar(sExch), CChar(sExchType))
            grNetPos.Focus()
            ' firstdigit is computed but the product checks below read the Product cell again.
            Dim firstdigit As String = Mid(drRow.Cells("Product").Value, 1, 1)
            If sExch = "N" And sExchType = "C" Or sExch = "B" And sExchType = "C" Or sExch = "B" And sExchType = "D" _
                Or sExch = "N" And sExchType = "D" Or sExch = "N" And sExchType = "U" Or sExch = "M" And sExchType = "D" _
                    Or sExch = "B" And sExchType = "U" Then
                Dim ProdType As String = "D"

                If CStr(drRow.Cells("Product").Value.ToString().Trim()) = "" Then

                Else
                    ProdType = drRow.Cells("Product").Value.ToString.Substring(0, 1)
                    If ProdType = "S" Or ProdType = "C" Then
                        MsgBox("Sorry, You not allowed to place square off order for trader multiple product(S).", MsgBoxStyle.Information, "Message")
                        Exit Sub
                    End If
                End If
                If GeneralSetting.WindowType <> 0 Then
                    ' The row rate is read straight from the m_CurrRate cell. The square-off flags
                    ' are not set on this path, and the final argument is always empty.
                    OpenOrderWindowForODIN(0, iBuySell, sExch, sExchType, lScripCode, sName, sSeries, drRow.Cells(m_CurrRate).Value, dblCurrentRate, lQty, 0, False, quavotraClientCode.Text, 0, False, True, sInstrument, sExpiry, dblStrike, sOptionType, 0, 0, 0, 0, False, 0, True, sIsNSEIndex, 0, sCategoryIndustry, ProdType, False, False, False, False, GetDate, OrderValidity.Day, False, True, 0, "")
                End If

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Sizes the order grid's columns to their cell contents, ignoring header text.
    ''' </summary>
    Private Sub mnuFittosize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFittosize.Click
        Try
            grOrders.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCellsExceptHeader
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Sizes the order grid's columns to fit their header text only.
    ''' </summary>
    Private Sub mnufittoheader_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnufittoheader.Click
        Try
            grOrders.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.ColumnHeader
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub btnUpdateOrdersVTT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpdateOrdersVTT.Click
        Try
            fillorderdataVTTSIP()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' A change in any of the four VTT filter combos refreshes tab 8.
    ''' </summary>
    Private Sub cmbOrderStatusVTT_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOrderStatusVTT.SelectedIndexChanged, _
                                                                                                                cmbOrderVTTExch.SelectedIndexChanged, _
                                                                                                                cmbOrdReqCodeVTT.SelectedIndexChanged, _
                                                                                                                cmbOrderInstrumentVTT.SelectedIndexChanged
        Try
            RefreshSelTab(8)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' The scrip code cell holds two codes separated by "/". BSE rows take the second part, while
    ''' NSE and M rows take the first, so "2885/500325" yields 500325 for BSE and 2885 for NSE. The
    ''' clicked column then decides the action.
    ''' </summary>
    Private Sub grHoldingsAPI_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grHoldingsAPI.CellClick
        Try
            Dim iScripCode As Long = 0, iNseScripCode As Long = 0, iBseScripCode As Long = 0, dblCurrentRate As Double = 0
            Dim sExch As String, sExchType As String, lQty As Long = 0, iBuySell As Int32
            If e.RowIndex < 0 Then Exit Sub
            If grHoldingsAPI.Rows(e.RowIndex).Cells(m_Exchange).Value.ToString.ToUpper() = "BSE" Then
                ' Split("/")(1) throws when the cell has no "/", and the outer Catch logs it.
                iBseScripCode = grHoldingsAPI.Rows(e.RowIndex).Cells(m_ScripCode).Value.ToString.Split("/")(1)
                iScripCode = grHoldingsAPI.Rows(e.RowIndex).Cells(m_ScripCode).Value.ToString.Split("/")(1)
                sExch = "B"
                sExchType = grHoldingsAPI.Rows(e.RowIndex).Cells(m_ExchType).Value.ToString
                lQty = grHoldingsAPI.Rows(e.RowIndex).Cells(m_TotalQty).Value
            ElseIf grHoldingsAPI.Rows(e.RowIndex).Cells(m_Exchange).Value.ToString.ToUpper() = "NSE" Then
                iNseScripCode = grHoldingsAPI.Rows(e.RowIndex).Cells(m_ScripCode).Value.ToString.Split("/")(0)
                iScripCode = grHoldingsAPI.Rows(e.RowIndex).Cells(m_ScripCode).Value.ToString.Split("/")(0)
                sExch = "N"
                sExchType = grHoldingsAPI.Rows(e.RowIndex).Cells(m_ExchType).Value.ToString
                lQty = grHoldingsAPI.Rows(e.RowIndex).Cells(m_TotalQty).Value
            ElseIf grHoldingsAPI.Rows(e.RowIndex).Cells(m_Exchange).Value.ToString.ToUpper() = "M" Then
                iNseScripCode = grHoldingsAPI.Rows(e.RowIndex).Cells(m_ScripCode).Value.ToString.Split("/")(0)
                iScripCode = grHoldingsAPI.Rows(e.RowIndex).Cells(m_ScripCode).Value.ToString.Split("/")(0)
                sExch = "M"
                sExchType = grHoldingsAPI.Rows(e.RowIndex).Cells(m_ExchType).Value.ToString
                lQty = grHoldingsAPI.Rows(e.RowIndex).Cells(m_TotalQty).Value
            End If
            ' Only the sell-in column squares off, and a holding with zero total quantity is
            ' refused.
            If grHoldingsAPI.Columns(m_SellIn).Index = e.ColumnIndex Then
                If grHoldingsAPI.Rows(e.RowIndex).Cells(m_TotalQty).Value = 0 And grHoldingsAPI.Columns(m_SellIn).Index = e.ColumnIndex Then
                    MsgBox("There is nothing to Square Off " & Environment.NewLine & "because the Net Qty is 0 ", MsgBoxStyle.Exclamation, "Trade Station")
                    Exit Sub
                End If
                ' These branches compare the exchange against single letters, and they set the
                ' exchange and exchange type used for the rate lookup and the order window.
                If grHoldingsAPI.Columns(m_SellIn).Index = e.ColumnIndex And grHoldingsAPI.Rows(e.RowIndex).Cells(m_Exchange).Value.ToString.ToUpper() = "B" Then
                    iScripCode = iBseScripCode
                    sExch = "BSE"
                    sExchType = grHoldingsAPI.Rows(e.RowIndex).Cells(m_ExchType).Value
                ElseIf grHoldingsAPI.Columns(m_SellIn).Index = e.ColumnIndex And grHoldingsAPI.Rows(e.RowIndex).Cells(m_Exchange).Value.ToString.ToUpper() = "M" Then
                    iScripCode = iNseScripCode
                    sExch = "M"
                    sExchType = "U"
                ElseIf grHoldingsAPI.Columns(m_SellIn).Index = e.ColumnIndex And grHoldingsAPI.Rows(e.RowIndex).Cells(m_Exchange).Value.ToString.ToUpper() = "N" Then
                    iScripCode = iNseScripCode
                    sExchType = grHoldingsAPI.Rows(e.RowIndex).Cells(m_ExchType).Value
                    sExch = "NSE"
                End If
                lQty = grHoldingsAPI.Rows(e.RowIndex).Cells(m_TotalQty).Value
                ' A negative holding becomes side 0 with the SELL-side rate and a positive
                ' quantity, so -20 becomes 20. A positive holding becomes side 1 with the BUY-side
                ' rate.
                If lQty < 0 Then
                    iBuySell = 0
                    dblCurrentRate = getCurrentRate(iScripCode, OrderBuySell.SELL, CChar(sExch), CChar(sExchType))
                    lQty = Math.Abs(lQty)
                ElseIf lQty > 0 Then
                    iBuySell = 1
                    dblCurrentRate = getCurrentRate(iScripCode, OrderBuySell.BUY, CChar(sExch), CChar(sExchType))
                End If
                ' The square-off flag is true only while the order window call runs.
                g_IsFromSquareoff = True
                OrderWindowForOdin(iBuySell, iScripCode, False, sExch, sExchType, dblCurrentRate, lQty, "D", True, False)
                g_IsFromSquareoff = False
            ElseIf grHoldingsAPI.Columns(m_HistoricalChart).Index = e.ColumnIndex Then
                ' A chart opens only when the exchange-specific code parsed above is non-zero and
                ' the exchange text matches that code's exchange.
                If iNseScripCode <> 0 And grHoldingsAPI.Rows(e.RowIndex).Cells(m_Exchange).Value.ToString.ToUpper() = "NSE" Then
                    OpenWebChart(iNseScripCode, "N"c, grHoldingsAPI.Rows(e.RowIndex).Cells(m_ExchType).Value.ToString, grHoldingsAPI.Rows(e.RowIndex).Cells(m_Name).Value, GeneralMWSetting.OptionForChartOpen)
                ElseIf iBseScripCode <> 0 And grHoldingsAPI.Rows(e.RowIndex).Cells(m_Exchange).Value.ToString.ToUpper() = "BSE" Then
                    OpenWebChart(iBseScripCode, "B"c, grHoldingsAPI.Rows(e.RowIndex).Cells(m_ExchType).Value.ToString, grHoldingsAPI.Rows(e.RowIndex).Cells(m_Name).Value, GeneralMWSetting.OptionForChartOpen)
                ElseIf iNseScripCode <> 0 And grHoldingsAPI.Rows(e.RowIndex).Cells(m_Exchange).Value.ToString.ToUpper() = "M" Then
                    OpenWebChart(iNseScripCode, "M"c, grHoldingsAPI.Rows(e.RowIndex).Cells(m_ExchType).Value.ToString, grHoldingsAPI.Rows(e.RowIndex).Cells(m_Name).Value, GeneralMWSetting.OptionForChartOpen)
                End If
            ElseIf grHoldingsAPI.Columns(m_BuyHolding).Index = e.ColumnIndex Then
                ' The buy column always opens with quantity 1, while the sell column below uses
                ' the full total quantity. Both take the BUY-side rate.
                OrderWindowForOdin(0, iScripCode, False, sExch, sExchType, getCurrentRate(iScripCode, OrderBuySell.BUY, CChar(sExch), CChar(sExchType)), 1, "D", True, False)
            ElseIf grHoldingsAPI.Columns(m_SellHolding).Index = e.ColumnIndex Then
                OrderWindowForOdin(1, iScripCode, False, sExch, sExchType, getCurrentRate(iScripCode, OrderBuySell.BUY, CChar(sExch), CChar(sExchType)), lQty, "D", True, False)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
End Class
