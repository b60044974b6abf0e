' A form that moves a batch of open orders for one scrip to a single new limit price. The caller
' sets the public scrip fields, pLeft, pTop and OrderType, then passes the exchange order ids to
' ModifyOrder before the form loads. Load reads the scrip's tick size from g_DsScripMaster and
' fills the labels. On Modify, the price is checked against that tick and confirmed by the user.
' Each id is then found in g_DsOrderHistory, saved as a modify record and handed to the
' OrderSender call for its exchange and segment, with the shared MxLocalOrderID counter raised
' once per id.
Imports Functions

Public Class frmBulkModify

    ''' <summary>
    ''' Declared with one element, so until ModifyOrder runs it holds a single id of 0 and the
    ''' confirm prompt counts 1 order.
    ''' </summary>
    Private ArrExchOrerIdCopy(0) As Long
    ''' <summary>
    ''' The New instance is only a starting value; each order with a matching scrip entry replaces
    ''' it with the object stored in g_ScripInHash.
    ''' </summary>
    Dim objScripsInHash As New ScripMasterForHashTbl
    Private m_Left As Short
    Private m_Top As Short
    Private m_BuySell As OrderBuySell
    Public ScripName, Exch, ExchType, BuySell As String
    Public ScripCode As Long

    ''' <summary>
    ''' Set in Load and read by both the tick check in btnModify_Click and the price key handler, so
    ''' Load must run before either.
    ''' </summary>
    Private m_Ticksize As Integer

    Public Property pLeft() As Short
        Get
            Return m_Left
        End Get
        Set(ByVal Value As Short)
            m_Left = Value
        End Set
    End Property

    Public Property pTop() As Short
        Get
            Return m_Top
        End Get
        Set(ByVal Value As Short)
            m_Top = Value
        End Set
    End Property

    Public Property OrderType() As OrderBuySell
        Get
            Return m_BuySell
        End Get
        Set(ByVal Value As OrderBuySell)
            m_BuySell = Value
            ' The setter also colours the form: green when the value is BUY and pink for any other
            ' value.
            Me.BackColor = IIf(Me.m_BuySell = OrderBuySell.BUY, Color.FromArgb(255, 208, 253, 176), Color.FromArgb(255, 255, 201, 196))
        End Set
    End Property

    ''' <summary>
    ''' Copies all elements into the form's own array, so later changes to the caller's array don't
    ''' reach the loop. An empty array has upper bound -1, giving a zero-length copy, and Modify
    ''' then sends nothing. A Nothing argument throws inside the Try, so it is logged and the
    ''' previous copy is kept.
    ''' </summary>
    Public Function ModifyOrder(ByVal ArrExchOrderId() As Long)
        Try
            ReDim ArrExchOrerIdCopy(ArrExchOrderId.GetUpperBound(0))
            Array.Copy(ArrExchOrderId, ArrExchOrerIdCopy, ArrExchOrderId.Length)


        Catch Exp As Exception
            ErrorLog(Exp.StackTrace, Exp.ToString)
        End Try
    End Function

    ''' <summary>
    ''' The button is disabled first so a second click can't start another batch while orders are
    ''' going out. Each early exit and the error path enable it again, and success closes the form.
    ''' </summary>
    Private Sub btnModify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnModify.Click
        Dim strExchOrderId As String = ""
        Dim drRows() As DataRow
        Dim iCount As Integer = 0
        Dim strExch As String
        Dim strExchType As String
        Dim objOrderSender As New OrderSender
        Dim strSeries As String
        Dim OrderRefID As String = ""
        Dim nLocalId As Long
        Dim iValidity As Custom.OrderValidity
        Dim iValidityDate As DateTime = GetDate()

        Dim strInstrument As String = ""
        Dim strExpiryDate As Long
        Dim dblStrikePrice As Double
        Dim strOptionType As String = ""

        Dim iMktLot As Integer
        Try
            btnModify.Enabled = False

            ' This value serves only the tick check below.
            Dim iPrice As Double
            If Exch = "N" And ExchType = "U" Then
                ' Only the tick check sees this scaled value. The saved record and every send call
                ' re-read QuavotraPrice.Text unscaled. For example, 74.2525 becomes 7425250 here.
                iPrice = TextToDouble(QuavotraPrice.Text) * 100000
            Else
                iPrice = TextToDouble(QuavotraPrice.Text)
            End If

            ' A price that fails the tick check stops the whole batch before the prompt, so no
            ' order is touched.
            If IsMultipleOfTick(iPrice, m_Ticksize, Exch, ExchType) = False Then
                MsgBox("Limit price should be in multiple of tick size of the scrip", MsgBoxStyle.OkOnly)
                btnModify.Enabled = True
                Exit Sub
            End If

            ' The count in the prompt is the number of ids passed in, not the number of history
            ' rows that will match.
            If MsgBox("Are you sure to Modify " & ArrExchOrerIdCopy.Length & " orders at Price " & QuavotraPrice.Text.Trim & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm!") = MsgBoxResult.No Then
                btnModify.Enabled = True
                Exit Sub
            End If

            For iCount = 0 To ArrExchOrerIdCopy.Length - 1
                strExchOrderId = ""
                strExchOrderId = "ExchOrderId=" & ArrExchOrerIdCopy(iCount)

                ' A Nothing result skips this id entirely, with no save and no send.
                drRows = GetDataRow(g_DsOrderHistory, strExchOrderId, "")

                ' The counter is raised before the row is known, so a skipped id still uses up a
                ' local id. OrderRefID joins the request code, a day-to-hundredths timestamp and
                ' the counter: code "AB" at day 05, 14:30:12.34 with counter 17 gives
                ' "AB051430123417".
                MxLocalOrderID = MxLocalOrderID + 1
                nLocalId = MxLocalOrderID
                OrderRefID = g_OrderRequestCode.Trim + Format(GetDate, "ddHHmmssff") & MxLocalOrderID

                If Not drRows Is Nothing Then
                    ' Only the first matching row is used.
                    With drRows(0)
                        ' The validity date is taken from the row only for codes 1 and 5. Otherwise
                        ' it is the current date.
                        If .Item("OrderValidity") = "1" Or .Item("OrderValidity") = "5" Then
                            iValidityDate = Date.Parse(.Item("OrderValidityUpTo"))
                        Else
                            iValidityDate = GetDate()
                        End If

                        ' Codes 0 to 5 map to Day, GTD, GTC, IOC, EOS and VTD.
                        If .Item("OrderValidity") = 1 Then
                            iValidity = Custom.OrderValidity.GTD
                        ElseIf .Item("OrderValidity") = 5 Then
                            iValidity = Custom.OrderValidity.VTD
                        ElseIf .Item("OrderValidity") = 2 Then
                            iValidity = Custom.OrderValidity.GTC
                        ElseIf .Item("OrderValidity") = 4 Then
                            iValidity = Custom.OrderValidity.EOS
                        ElseIf .Item("OrderValidity") = 3 Then
                            iValidity = Custom.OrderValidity.IOC
                        ElseIf .Item("OrderValidity") = 0 Then
                            iValidity = Custom.OrderValidity.Day
                        End If

                        ' DisclosedVol is true only for code 3. IsGtcOrGtd is true for codes 1 and
                        ' 5, the same codes that take their date from the row.
                        Dim DisclosedVol As Boolean = IIf(.Item("OrderValidity") = "3", True, False)
                        Dim IsGtcOrGtd As Boolean = IIf(.Item("OrderValidity") = "1" Or .Item("OrderValidity") = "5", True, False)
                        strExch = .Item("Exch")
                        strExchType = .Item("ExchType")

                        ' The key joins exchange, segment and scrip code, so N, C and 22 give
                        ' "NC22". Without an entry the order is neither saved nor sent.
                        If g_ScripInHash.ContainsKey(strExch & strExchType & drRows(0)("ScripCode")) Then
                            objScripsInHash = g_ScripInHash(strExch & strExchType & drRows(0)("ScripCode"))
                            strSeries = objScripsInHash.Series
                            strInstrument = objScripsInHash.Instrument
                            strExpiryDate = objScripsInHash.Expiry
                            strOptionType = objScripsInHash.CpType
                            dblStrikePrice = objScripsInHash.StrikeRate
                            iMktLot = objScripsInHash.MktLot

                            ' The modify record is saved before the send. It gets market flag "Y"
                            ' when the entered price is 0, and the stop-loss flag only when WithSL
                            ' is "Y" and the stop has not yet triggered.
                            SaveModifyOrCancelOrder(MxLocalOrderID, "M", .Item("Qty"), .Item("DisclosedQty"), TextToDouble(QuavotraPrice.Text), IIf(TextToDouble(QuavotraPrice.Text) = 0, "Y", "N"), _
                                                   IIf(.Item("WithSL") = "Y" And .Item("SLTriggered") = "N", "Y", "N"), TextToDouble(.Item("SLTriggerRate")), _
                                                   OrdStatusSent25p, .Item("ExchOrderId"), .Item("BrokerOrderId"), .Item("OrderFor").Trim, _
                                                   OrderRefID, iValidity, iValidityDate, .Item("ClientCode"), "", 0, 0, 0, 0)

                            ' Branches are tried in order: N or B with C goes to cash, with D to
                            ' F&O, and with U to currency. N with D never reaches the last branch,
                            ' so commodity gets M with D or X, and N with X. Other pairs, such as
                            ' B with X, are saved but not sent.
                            If (strExch.ToUpper() = "N" Or strExch.ToUpper() = "B") And strExchType.ToUpper() = "C" Then
                                objOrderSender.CreateAndSend_CashOrder(.Item("ClientCode"), 1, IIf(.Item("BuySell") = "B", "BUY", "SELL"), .Item("ScripName"), .Item("Qty"), .Item("ExchOrderId"), .Item("Qty"), _
                                                   .Item("TradedQty"), .Item("ExchOrderTime"), strExch, strSeries, .Item("DisclosedQty"), IIf(TextToDouble(QuavotraPrice.Text) = 0, True, False), TextToDouble(QuavotraPrice.Text), .Item("SLTriggerRate"), DisclosedVol, IsGtcOrGtd, IIf(.Item("WithSL") = "Y" And .Item("SLTriggered") = "N", True, False), .Item("ScripCode"), "N", nLocalId, False, False, IIf(.Item("PropriteryOrd") = "N", False, True), .Item("TerminalID"), .Item("OrderFor"), False, "", .Item("SLTriggered") = "Y", OrderRefID, iValidityDate)
                            ElseIf (strExch.ToUpper() = "N" Or strExch.ToUpper() = "B") And strExchType.ToUpper() = "D" Then
                                ' The F&O call also takes instrument, expiry, strike and option
                                ' type from the scrip entry.
                                objOrderSender.CreateAndSend_FOOrder(.Item("ClientCode"), 1, IIf(.Item("BuySell") = "B", "BUY", "SELL"), .Item("ScripName"), .Item("Qty"), .Item("ExchOrderId"), .Item("Qty"), _
                                                   .Item("TradedQty"), .Item("ExchOrderTime"), strExch, strExchType, strInstrument, strExpiryDate, dblStrikePrice, _
                                                   strOptionType, IIf(TextToDouble(QuavotraPrice.Text) = 0, True, False), TextToDouble(QuavotraPrice.Text), TextToDouble(.Item("SLTriggerRate")), DisclosedVol, Trim(.Item("WithSL") = "Y" And Trim(.Item("SLTriggered")) = "N"), .Item("ScripCode"), "N", nLocalId, False, False, IIf(.Item("PropriteryOrd") = "N", False, True), .Item("TerminalID"), "", .Item("SLTriggered") = "Y", OrderRefID, .Item("OrderFor"), .Item("DisclosedQty"))
                            ElseIf (strExch.ToUpper() = "N" Or strExch.ToUpper() = "B") And strExchType.ToUpper() = "U" Then
                                objOrderSender.CreateAndSend_CurrOrder(.Item("ClientCode"), 1, IIf(.Item("BuySell") = "B", "BUY", "SELL"), .Item("ScripName"), .Item("Qty"), .Item("ExchOrderId"), .Item("Qty"), _
                                                      .Item("TradedQty"), .Item("ExchOrderTime"), strExch, strExchType, strInstrument, strExpiryDate, dblStrikePrice, strOptionType, _
                                                      IIf(TextToDouble(QuavotraPrice.Text) = 0, True, False), TextToDouble(QuavotraPrice.Text), TextToDouble(.Item("SLTriggerRate")), DisclosedVol, Trim(.Item("WithSL") = "Y" And Trim(.Item("SLTriggered")) = "N"), .Item("ScripCode"), "N", nLocalId, False, False, IIf(.Item("PropriteryOrd") = "N", False, True), .Item("TerminalID"), "", .Item("SLTriggered") = "Y", OrderRefID, .Item("OrderFor"), .Item("DisclosedQty"))
                            ElseIf (strExch.ToUpper() = "M" Or strExch.ToUpper() = "N") And (strExchType.ToUpper() = "D" Or strExchType.ToUpper() = "X") Then
                                ' Only the commodity call receives the market lot and the validity
                                ' enum.
                                objOrderSender.CreateAndSend_CommOrder(.Item("ClientCode"), 1, IIf(.Item("BuySell") = "B", "BUY", "SELL"), .Item("ScripName"), .Item("Qty"), .Item("DisclosedQty"), .Item("ExchOrderId"), .Item("Qty"), _
                                                      .Item("TradedQty"), .Item("ExchOrderTime"), strExch, strExchType, strExpiryDate, IIf(TextToDouble(QuavotraPrice.Text) = 0, True, False), TextToDouble(QuavotraPrice.Text), TextToDouble(.Item("SLTriggerRate")), DisclosedVol, IIf(.Item("WithSL") = "Y" And .Item("SLTriggered") = "N", True, False), .Item("ScripCode"), "N", nLocalId, False, False, IIf(.Item("PropriteryOrd") = "N", False, True), .Item("TerminalID"), iMktLot, iValidity, iValidityDate, .Item("SLTriggered") = "Y", OrderRefID, .Item("OrderFor"))
                            End If
                        End If
                    End With
                End If
            Next
            ' The form closes once every id has been tried, including ids that were skipped.
            Me.Close()
        Catch Exp As Exception
            ' An exception stops the loop, but orders already sent stay sent. Clicking Modify
            ' again restarts from the first id with new local ids.
            ErrorLog(Exp.StackTrace, Exp.ToString)
            MsgBox("Modify could not be completed: " & Exp.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
            btnModify.Enabled = True
        End Try
    End Sub

    Private Sub frmBulkModify_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strExchName As String = ""
        Dim strExchTypeName As String = ""
        Dim strSelect As String = ""
        Dim drRow() As DataRow
        Dim ScripTickSize As Integer
        Try
            ' Any error from CheckServer is swallowed so the form still opens.
            CheckServer()
        Catch ex As Exception

        End Try

        Try
            ' Enter triggers Modify and Esc triggers Cancel.
            Me.AcceptButton = btnModify
            Me.CancelButton = btnCancel
            ' pLeft and pTop must be set before the form is shown, or it opens at 0,0.
            Me.Left = m_Left
            Me.Top = m_Top

            ' Currency prices take four decimals and all others two. The price starts at 0, which
            ' the send calls treat as a market order if left unchanged.
            If ExchType = "U" Then
                QuavotraPrice.Text = Format(0, "#0.0000")
                QuavotraPrice.DecimalPlaces = 4
            Else
                QuavotraPrice.Text = Format(0, "#0.00")
                QuavotraPrice.DecimalPlaces = 2
            End If

            ' The filter is built by concatenation, with ScripCode compared as a quoted string.
            strSelect = strSelect & " Exch='" & Exch & "'  And ExchType = '" & ExchType & "' "
            strSelect = strSelect & " AND ScripCode='" & ScripCode & "'"

            drRow = g_DsScripMaster.Tables(0).Select(strSelect)
            ' With no matching row the tick size stays 0. If a row exists but TickSize can't be
            ' read as an Integer, it falls back to 5 for exchange N and 1 for the others.
            If drRow.GetUpperBound(0) >= 0 Then
                Try
                    ScripTickSize = drRow(0)("TickSize")
                Catch ex As Exception
                    If drRow(0)("Exch") = "N" Then
                        ScripTickSize = 5
                    Else
                        ScripTickSize = 1
                    End If
                End Try
            End If
            m_Ticksize = ScripTickSize

            ' Pairs not listed here, such as B with X or an unknown exchange, leave the labels
            ' blank.
            If Exch = "N" Then
                strExchName = "NSE"
                If ExchType = "C" Then
                    strExchTypeName = "Cash"
                ElseIf ExchType = "D" Then
                    strExchTypeName = "Derivate"
                ElseIf ExchType = "U" Then
                    strExchTypeName = "Currency"
                ElseIf ExchType = "X" Then
                    strExchTypeName = "Commdoity"
                End If
            ElseIf Exch = "B" Then
                strExchName = "BSE"
                If ExchType = "C" Then
                    strExchTypeName = "Cash"
                ElseIf ExchType = "D" Then
                    strExchTypeName = "Derivate"
                ElseIf ExchType = "U" Then
                    strExchTypeName = "Currency"
                End If
            ElseIf Exch = "M" Then
                strExchName = "MCX"
                strExchTypeName = "Commodity"
            End If

            ' ScripName and BuySell must be set before Load. Nothing in either throws here, and
            ' the exception is caught, so the labels that follow stay unset.
            lblScripName.Text = ScripName.Trim.ToUpper
            lblBuySell.Text = BuySell.Trim.ToUpper
            lblExch.Text = strExchName
            lblExchType.Text = strExchTypeName


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' The action is logged under the names given here, together with the request code.
            UserActionLog("frmSpreadOrder", "btnClose_Click", g_OrderRequestCode)
            Me.Close()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmBulkModify_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Move
        Try
            ' Every move passes the new position to OrderWindowPosition.
            OrderWindowPosition(Me.Left, Me.Top)
        Catch Exp As Exception
            ErrorLog(Exp.StackTrace, Exp.ToString)
        End Try
    End Sub

    Private Sub QuavotraPrice_OnKeyDownCheck(ByVal KeyCode As Integer) Handles QuavotraPrice.OnKeyDownCheck
        Try
            ' Runs on each key-down check raised by the price control and passes along the tick
            ' size set in Load.
            ChangeQUAVOTRAValueForPrice(KeyCode, QuavotraPrice, ExchType, Exch, ScripCode, m_Ticksize)
        Catch Exp As Exception
            ErrorLog(Exp.StackTrace, Exp.ToString)
        End Try
    End Sub
End Class
