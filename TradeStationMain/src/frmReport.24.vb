' Event handlers and helpers for a tabbed report form. The tabs hold orders, trades, net position,
' margin, an activity log, holdings and a second order grid. A change in any filter combo rebuilds
' the dependent instrument list where needed and then reloads whichever tab is showing. A tab
' change moves the one shared client-code label and text box onto the new tab, positions them for
' it, and picks its default button. The activity log is a newest-first rich text box, filled from
' a shared data set by client code and extended live only for the current global client.
Imports TradeStationMain.modWindows
Imports TradeStationMain.WebSerMethod
Imports System.Windows.Forms.PaintEventArgs

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' One handler serves every listed filter combo, so it has to branch on sender before the
    ''' common refresh.
    ''' </summary>
    Private Sub cmbOrderStatus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles cmbOrderInstrument.SelectedIndexChanged, cmbTradesExchange.SelectedIndexChanged _
    , cmbOrderExchange.SelectedIndexChanged _
    , cmbTradesInstrument.SelectedIndexChanged _
    , cmbNetPosType.SelectedIndexChanged, cmbNetPosSegment.SelectedIndexChanged _
    , cmbOrdReqCode.SelectedIndexChanged _
    , cmbOrderStatus.SelectedIndexChanged

        ' The Finally block restores the cursor even when an exception is swallowed below.
        Me.Cursor = Cursors.WaitCursor

        Try
            ' Setting SelectedIndex to 0 after Clear raises the instrument combo's own
            ' SelectedIndexChanged, which this same method handles, so the tab is reloaded by that
            ' nested call and again further down. "Currency" is offered only when the second
            ' exchange entry (index 1) is chosen.
            If sender.Equals(Me.cmbOrderExchange) Then
                Me.cmbOrderInstrument.Items.Clear()
                Me.cmbOrderInstrument.Items.Add("All")
                Me.cmbOrderInstrument.Items.Add("Cash")
                Me.cmbOrderInstrument.Items.Add("Deriv")
                If Me.cmbOrderExchange.SelectedIndex = 1 Then Me.cmbOrderInstrument.Items.Add("Currency")
                Me.cmbOrderInstrument.SelectedIndex = 0
            End If

            If sender.Equals(Me.cmbTradesExchange) Then
                Me.cmbTradesInstrument.Items.Clear()
                Me.cmbTradesInstrument.Items.Add("All")
                Me.cmbTradesInstrument.Items.Add("Cash")
                Me.cmbTradesInstrument.Items.Add("Deriv")
                If Me.cmbTradesExchange.SelectedIndex = 1 Then Me.cmbTradesInstrument.Items.Add("Currency")
                Me.cmbTradesInstrument.SelectedIndex = 0
            End If

            ' Same rebuild for the second order grid's exchange, but it has no Currency entry.
            If sender.Equals(Me.cmbOrderVTTExch) Then
                Me.cmbOrderInstrumentVTT.Items.Clear()
                Me.cmbOrderInstrumentVTT.Items.Add("All")
                Me.cmbOrderInstrumentVTT.Items.Add("Cash")
                Me.cmbOrderInstrumentVTT.Items.Add("Deriv")
                Me.cmbOrderInstrumentVTT.SelectedIndex = 0
            End If

            ' Every filter change, whichever combo raised it, reloads the tab currently selected.
            RefreshSelTab(CShort(Me.TabCtrl.SelectedIndex))

            ' Header texts are reapplied after the reload, but only once the grid has more than
            ' five columns. The column-name constants double as header text, except the buy/sell
            ' column.
            If grOrders.ColumnCount > 5 Then
                grOrders.Columns.Item(m_Name).HeaderText = m_Name
                grOrders.Columns.Item(m_Qty).HeaderText = m_Qty
                grOrders.Columns.Item(m_Rate).HeaderText = m_Rate


                grOrders.Columns.Item(m_Status).HeaderText = m_Status
                grOrders.Columns.Item(m_BuySell).HeaderText = "Buy/Sell"
                grOrders.Columns.Item(m_OrderValidity).HeaderText = m_OrderValidity
                grOrders.Columns.Item("Product").HeaderText = "Product"
            End If


        Catch ex As Exception


        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' True only for exchange type "D" rows whose name contains " CA ", " CE ", " PA " or " PE "
    ''' past index 0. For example, "ABC CE 100" gives IndexOf 3, so it is True. An exception, such
    ''' as an empty name cell, is logged and the function returns False.
    ''' </summary>
    Private Function IsOptionScrip(ByVal dgvRow As DataGridViewRow) As Boolean

        Try

            With dgvRow
                Dim str As String = .Cells(m_Name).Value.ToString
                IsOptionScrip = ((.Cells(m_ExchType).Value = "D") And (str.IndexOf(" CA ") > 0 Or str.IndexOf(" CE ") > 0 Or str.IndexOf(" PA ") > 0 Or str.IndexOf(" PE ") > 0))

            End With

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try
    End Function
    ''' <summary>
    ''' Modify and cancel share one order window and differ only by the mode flag passed in.
    ''' </summary>
    Private Sub btnModifyOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModifyOrder.Click
        Try

            OpenOrderWindowTT5(OrderChangeStatus.Modify)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try
    End Sub
    Private Sub btnCancelOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelOrder.Click
        Try
            OpenOrderWindowTT5(OrderChangeStatus.Cancel)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The click is logged before the server check, so it is recorded even if the check or
    ''' CancelAll throws.
    ''' </summary>
    Private Sub btnCancelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelAll.Click


        Try

            UserActionLog("frmReport", "btnCancelAll_Click", sender.ToString())

            CheckServer()
            CancelAll()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Builds one CRLF-terminated line per qualifying row of grOrders, and returns an empty string
    ''' when no row qualifies.
    ''' </summary>
    Private Function CreateConfirmationMess() As String

        Dim str As String = ""
        Try
            For RowIndex As Integer = 0 To (grOrders.Rows.Count - 1)

                ' Only product "S" or "C" rows are filtered here, and those with a non-zero SMOSL
                ' trigger always go on to the status test. Other S/C rows are dropped if they have
                ' a trigger but no SMOSL limit, or only a plain rate. Example: product C, rate
                ' 100, all three other rates 0, which is skipped.
                If Not (grOrders.Rows(RowIndex).Cells(m_SMOSLTriggerRate).Value <> 0 AndAlso (grOrders.Rows(RowIndex).Cells("Product").Value = "S" Or grOrders.Rows(RowIndex).Cells("Product").Value = "C")) Then

                    If (grOrders.Rows(RowIndex).Cells(m_TriggerRate).Value <> 0 AndAlso grOrders.Rows(RowIndex).Cells(m_SMOSLLimitRate).Value = 0 AndAlso (grOrders.Rows(RowIndex).Cells("Product").Value = "S" Or grOrders.Rows(RowIndex).Cells("Product").Value = "C")) Then Continue For
                    If (grOrders.Rows(RowIndex).Cells(m_Rate).Value <> 0 AndAlso grOrders.Rows(RowIndex).Cells(m_SMOSLLimitRate).Value = 0 AndAlso grOrders.Rows(RowIndex).Cells(m_SMOSLTriggerRate).Value = 0 AndAlso grOrders.Rows(RowIndex).Cells(m_TriggerRate).Value = 0 AndAlso (grOrders.Rows(RowIndex).Cells("Product").Value = "S" Or grOrders.Rows(RowIndex).Cells("Product").Value = "C")) Then
                        Continue For
                    End If
                End If

                ' Of the rows left, only those whose status is one of these six values are listed;
                ' "Modified" is compared as a literal.
                If (grOrders.Rows(RowIndex).Cells(m_Status).Value = OrdStatusConfByExch Or grOrders.Rows(RowIndex).Cells(m_Status).Value = OrdStatusPartlyExec Or grOrders.Rows(RowIndex).Cells(m_Status).Value = "Modified" _
                Or grOrders.Rows(RowIndex).Cells(m_Status).Value = OrdStatusAHPlaced Or grOrders.Rows(RowIndex).Cells(m_Status).Value = OrdStatusAHModified Or grOrders.Rows(RowIndex).Cells(m_Status).Value = OrdStatusSLTriggred) Then

                    str = str & m_Exch & " : " & grOrders.Rows(RowIndex).Cells(m_Exch).Value
                    str = str & " Exchtype : " & grOrders.Rows(RowIndex).Cells(m_ExchType).Value
                    ' Any buy/sell value other than "B" is shown with the sell text.
                    str = str & " Order Type : " & IIf(grOrders.Rows(RowIndex).Cells(m_BuySell).Value = "B", m_BuyHolding, m_SellHolding)
                    str = str & " " & m_ScripCode & " : " & grOrders.Rows(RowIndex).Cells(m_ScripCode).Value
                    str = str & " Scrip Name : " & grOrders.Rows(RowIndex).Cells(m_Name).Value
                    str = str & " Quantity : " & grOrders.Rows(RowIndex).Cells(m_Qty).Value
                    str = str & " " & m_Rate & " : " & grOrders.Rows(RowIndex).Cells(m_Rate).Value

                    str = str & " BrokerOrderID : " & grOrders.Rows(RowIndex).Cells(m_BrokerOrderID).Value
                    str = str & " ExchangeOrderID : " & grOrders.Rows(RowIndex).Cells(m_ExchangeOrderID).Value

                    str = str & " ExchangeOrderTime " & grOrders.Rows(RowIndex).Cells(m_LastExchangeTime).Value
                    str = str & vbCrLf

                End If
            Next
            CreateConfirmationMess = str
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            ' On an error, any partly built text is discarded and an empty string is returned.
            CreateConfirmationMess = ""
        End Try

        Return CreateConfirmationMess
    End Function
    Private Sub btnShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShow.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            ' A code that fails CheckTLClientCode stops the reload. The Exit Sub still runs
            ' Finally, so the cursor is restored.
            If Not CheckTLClientCode(Trim(quavotraClientCode.Text)) Then
                MsgBox("ClientCode is Not Match")
                Exit Sub
            End If
            FillActivityLog()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the whole log for the global client code, not for the text typed in the box.
    ''' </summary>
    Private Sub FillActivityLog()
        Try
            Dim drr() As DataRow
            m_ClientCode = g_ClientCode
            ' Quotes are doubled so a code containing ' still forms a valid filter string.
            Dim sSql As String = "ClientCode='" & Replace(m_ClientCode, "'", "''") & "'"
            drr = GetDataRow(g_DSActivityLog, sSql, "")
            ' "Start" is written first, and because each entry is inserted at the top it ends up
            ' last. The final row of drr appears on top.
            TxtHistoricalMessage.Clear()
            UpdateActivitylog("Start")
            ' An empty result has upper bound -1, leaving only "Start".
            If drr.GetUpperBound(0) >= 0 Then
                For i As Long = 0 To drr.GetUpperBound(0)
                    ' Times are shown on a 12-hour clock; 14:05:09 becomes "02:05:09 PM  :
                    ' message". A value CDate cannot convert stops the loop, and the rows already
                    ' written stay.
                    Dim d As Date = CDate(drr(CInt(i))("ActivityTime"))
                    UpdateActivitylog(CStr(Format(d, "hh:mm:ss tt") & "  :  " & drr(CInt(i))("ActivityMessage")))

                Next
            End If


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub AddActivityLog(ByVal sMessage As String, ByVal sClientCode As String)
        Try


            ' An empty box is seeded with "Start" even when the message belongs to another
            ' client.
            If TxtHistoricalMessage.Text = "" Then UpdateActivitylog("Start")
            ' Compared with the global code, so after a client switch, live messages for the
            ' previous client are no longer shown.
            If g_ClientCode = sClientCode Then UpdateActivitylog(sMessage)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Writes each entry above the existing ones, so the newest is on top, through the box's
    ''' selection (the raw RTF differs between RichTextBox builds): BUY entries in green, SELL
    ''' entries in red (a message holding both words counts as BUY), others in the box's colour.
    ''' </summary>
    Private Sub UpdateActivitylog(ByVal sMessage As String)
        Try
            TxtHistoricalMessage.Select(0, 0)
            ' The spaces are part of the match: "Order BUY 10" turns green, while "BUY 10" at the
            ' very start keeps the default colour.
            If sMessage.IndexOf(" BUY ") >= 0 Then
                TxtHistoricalMessage.SelectionColor = Color.Green
            ElseIf sMessage.IndexOf(" SELL ") >= 0 Then
                TxtHistoricalMessage.SelectionColor = Color.Red
            Else
                ' Resetting the colour stops the previous entry's green or red from carrying into
                ' this one.
                TxtHistoricalMessage.SelectionColor = TxtHistoricalMessage.ForeColor
            End If
            TxtHistoricalMessage.SelectedText = sMessage & vbLf
            ' Mono repaints only the new line; the lines it pushed down are drawn again here.
            TxtHistoricalMessage.Invalidate()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Client-role users never get the code box. For other roles, Add moves the same two controls
    ''' out of whichever tab held them before.
    ''' </summary>
    Private Sub AddCommanControls()
        Try
            Dim isClient As Boolean = False
            If GlobalParam.UserRole = UserRole.Client Then
                isClient = True
            End If

            If Not isClient Then
                Dim ctlCollection As System.Windows.Forms.Control.ControlCollection
                ctlCollection = TabCtrl.SelectedTab.Controls
                ctlCollection.Add(lblclient)
                ctlCollection.Add(Me.quavotraClientCode)
                lblclient.Anchor = CType((AnchorStyles.Left Or AnchorStyles.Bottom), AnchorStyles)
                Me.quavotraClientCode.Anchor = CType((AnchorStyles.Left Or AnchorStyles.Bottom), AnchorStyles)
                lblclient.AutoSize = True
                lblclient.Text = "Client Code"
            End If

            ' Each tab index gets its own label position and default button. The text box is
            ' placed after this, relative to the label.
            If TabCtrl.SelectedIndex = 0 Then   'OrderReport
                If Not isClient Then

                    lblclient.Left = Me.cmbOrdReqCode.Left + Me.cmbOrdReqCode.Width + 5
                    lblclient.Top = Me.cmbOrdReqCode.Top - 2 - lblclient.Height

                    grOrderDetail.Focus()
                End If
                Me.AcceptButton = btnUpdateOrders
            ElseIf TabCtrl.SelectedIndex = 1 Then
                If Not isClient Then
                    lblclient.Left = Me.cmbTradesInstrument.Left + cmbTradesInstrument.Width + 5
                    lblclient.Top = cmbTradesInstrument.Top - 2 - lblclient.Height
                End If
                Me.AcceptButton = btnUpdateTrades
            ElseIf TabCtrl.SelectedIndex = 2 Then
                If Not isClient Then
                    lblclient.Left = Me.cmbNetPosInstrument.Left + Me.cmbNetPosInstrument.Width + 5
                    lblclient.Top = Me.cmbNetPosInstrument.Top - 2 - lblclient.Height
                    lblclient.Left = Me.cmbNetPosType.Left + Me.cmbNetPosType.Width + 5
                    lblclient.Top = Me.cmbNetPosType.Top - 2 - lblclient.Height
                End If
                Me.AcceptButton = btnUpdateNetPosition
            ElseIf TabCtrl.SelectedIndex = 3 Then
                If Not isClient Then
                    ' The Left|Bottom anchors set earlier are applied again on the next call, so
                    ' this Top anchoring lasts only while this tab is shown.
                    lblclient.Anchor = AnchorStyles.Top
                    quavotraClientCode.Anchor = AnchorStyles.Top
                    lblclient.Left = btnUpdateMargin.Left + btnUpdateMargin.Width + 6
                    lblclient.Top = grMargin.Height + grMargin.Top + 5
                End If
                Me.AcceptButton = btnUpdateMargin
            ElseIf TabCtrl.SelectedIndex = 4 Then
                If Not isClient Then
                    lblclient.Left = Me.btnShow.Left + Me.btnShow.Width + 6
                    lblclient.Top = TxtHistoricalMessage.Height + TxtHistoricalMessage.Top + 5
                End If
                Me.AcceptButton = btnShow
            ElseIf TabCtrl.SelectedIndex = 5 Then
                If Not isClient Then
                    ' Holdings are reloaded for the global client every time this tab is selected,
                    ' not only when its button is pressed.
                    lblclient.Left = Me.atbholding.Left - 65
                    lblclient.Top = Me.atbholding.Top - 18
                    quavotraClientCode.Top = lblclient.Top - 4

                    quavotraClientCode.Left = lblclient.Width + lblclient.Left + 4
                End If
                Me.AcceptButton = btnUpdateHoldings
                FillholdingAPI(g_ClientCode)
            End If
            If Not isClient Then
                quavotraClientCode.Width = 100
                ' From tab 5 on, the box sits to the right of the label on the same row. Earlier
                ' tabs put it under the label: with label top 200 and height 13, the box top is
                ' 215.
                If TabCtrl.SelectedIndex >= 5 Then
                    quavotraClientCode.Top = lblclient.Top - 4
                    quavotraClientCode.Left = lblclient.Width + lblclient.Left + 4
                Else
                    quavotraClientCode.Left = lblclient.Left
                    quavotraClientCode.Top = lblclient.Height + lblclient.Top + 2
                End If
            End If
            If TabCtrl.SelectedIndex = 6 Then
                ' Buttons are chained leftward from the tab's right edge with 5-pixel gaps. With
                ' tab width 800 and 75-pixel buttons, Save sits at 715 and Cancel All at 635.
                btnSaveOReportVTT.Left = TabCtrl.Width - btnSaveOReportVTT.Width - 10
                btnCancelAllVTT.Left = btnSaveOReportVTT.Left - btnCancelAllVTT.Width - 5
                btnCancelOrderVTT.Left = btnCancelAllVTT.Left - btnCancelOrderVTT.Width - 5
                btnModifyOrderVTT.Left = btnCancelOrderVTT.Left - btnModifyOrderVTT.Width - 5
                btnUpdateOrdersVTT.Left = TabCtrl.Width - btnUpdateOrdersVTT.Width - 10
                btnUpdateOrdersVTT.Top = cmbOrderVTTExch.Top
                lblOrderTotRowVTT.Left = btnSaveOReportVTT.Left
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    Private Sub TabCtrl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabCtrl.SelectedIndexChanged
        Try
            ' Every tab switch re-parents and repositions the shared client controls.
            AddCommanControls()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub quavotraClientCode_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles quavotraClientCode.LostFocus
        Try
            ChangeCurrentClient()
            ' DoEvents lets pending UI messages run straight after the client switch.
            Application.DoEvents()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub ChangeCurrentClient()
        Try
            ' Runs only for non-client roles and only when the trimmed text differs from the
            ' global code. The untrimmed text is what gets passed on.
            If ((g_ClientCode <> quavotraClientCode.Text.Trim) And (Not (GlobalParam.UserRole = UserRole.Client))) Then
                frmMDI.ChangeManagerMapping(quavotraClientCode.Text)
                btnUpdateMargin.Enabled = True
                ' The holdings status is raised to at least 20 and is never lowered here.
                If m_HoldingBtnStatus < 20 Then
                    m_HoldingBtnStatus = 20
                End If
                btnUpdateHoldings.Enabled = True
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Public Sub MarginGridClear()
        Try
            ' Only the second column (index 1) is blanked in both margin grids; the rows and their
            ' first column stay.
            For i As Int16 = 0 To CShort((grMargin.Rows.Count - 1))
                grMargin.Rows(i).Cells(1).Value = ""
            Next
            For i As Int16 = 0 To CShort((grMarginComm.Rows.Count - 1))
                grMarginComm.Rows(i).Cells(1).Value = ""
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
