' Builds the order, trade, net-position, holding and margin report tabs of frmReport and lets the
' user act on them. A single client-code label and text box is moved into whichever tab is
' selected. The refresh buttons send requests for the client chosen there, usually through the
' shared g_ClientCode. After a click, each button stays disabled until a per-button counter,
' advanced once per second by Timer1, reaches its threshold. The form also opens a square-off
' order window for the selected net position, exports the visible grid as CSV, and sends scrip
' rate requests in batches over VSAT UDP or TCP.
Imports System.IO
Imports Custom.Utility
Imports System.Runtime.InteropServices

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    Private n As Integer

    ''' <summary>
    ''' Moves the one lblclient/quavotraClientCode pair onto the selected tab. A WinForms control
    ''' has a single parent, so adding it to the new tab's Controls takes it off the tab it was on.
    ''' Client types up to Trader never get the pair.
    ''' </summary>
    Private Sub AddCommanControls()
        Try
            If GlobalParam.iClientType <= Custom.ClientType.Trader Then
                Exit Sub
            End If
            With TabCtrl.SelectedTab.Controls
                .Add(lblclient)
                .Add(quavotraClientCode)
            End With
            lblclient.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            quavotraClientCode.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            lblclient.AutoSize = True
            lblclient.Text = "Client Code"
            ' On tabs 0–2 the label goes 6 px right of that tab's save button, near the bottom.
            ' AcceptButton is set so that Enter triggers that tab's refresh button; tab 0 also
            ' moves focus to grOrderDetail.
            If TabCtrl.SelectedIndex = 0 Then
                lblclient.Left = btnSaveOReport.Left + btnSaveOReport.Width + 6
                lblclient.Top = TabCtrl.SelectedTab.Height - 32
                grOrderDetail.Focus()
                Me.AcceptButton = Me.btnUpdateOrders
            ElseIf TabCtrl.SelectedIndex = 1 Then
                lblclient.Left = btnSaveTReport.Left + btnSaveTReport.Width + 6
                lblclient.Top = TabCtrl.SelectedTab.Height - 32
                Me.AcceptButton = Me.btnUpdateTrades
            ElseIf TabCtrl.SelectedIndex = 2 Then
                lblclient.Left = btnSaveNetPReport.Left + btnSaveNetPReport.Width + 6
                lblclient.Top = TabCtrl.SelectedTab.Height - 34
                Me.AcceptButton = Me.btnUpdateNetPosition
            ElseIf TabCtrl.SelectedIndex = 3 Then
                lblclient.Left = btnUpdateMargin.Left + btnUpdateMargin.Width + 6
                lblclient.Top = btnUpdateMargin.Top + 3
            ElseIf TabCtrl.SelectedIndex = 4 Then
                lblclient.Left = btnShow.Left + btnShow.Width + 6
                lblclient.Top = btnShow.Top + 3

            ElseIf (TabCtrl.SelectedIndex = 6) Or (TabCtrl.SelectedIndex = 7) Or (TabCtrl.SelectedIndex = 8) Then
                lblclient.Left = 4
                lblclient.Top = 10
                lblclient.Anchor = AnchorStyles.Top Or AnchorStyles.Left
                quavotraClientCode.Anchor = AnchorStyles.Top Or AnchorStyles.Left
            Else
                lblclient.Left = 605
                lblclient.Top = TabCtrl.SelectedTab.Height - 45

            End If
            ' The box always follows the label: 4 px to its right and 4 px above its top. Because
            ' the label is AutoSize, its Width already fits the "Client Code" text.
            quavotraClientCode.Width = 100
            quavotraClientCode.Top = lblclient.Top - 4
            quavotraClientCode.Left = lblclient.Width + lblclient.Left + 4
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub TabCtrl_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabCtrl.SelectedIndexChanged
        Try
            AddCommanControls()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Leaving the box applies the typed client at once. DoEvents then processes queued window
    ''' messages, such as the button enables made by ChangeCurrentClient.
    ''' </summary>
    Private Sub quavotraClientCode_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraClientCode.LostFocus
        Try
            ChangeCurrentClient()
            Application.DoEvents()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Acts only for Manager and above, and only when the trimmed box text differs from
    ''' g_ClientCode; the untrimmed text is what goes to ChangeManagerMapping. Raising
    ''' m_HoldingBtnStatus to at least 20 makes the next Timer1 tick finish the holdings countdown.
    ''' A value already at 71 is left alone.
    ''' </summary>
    Private Sub ChangeCurrentClient()
        Try
            If g_ClientCode <> quavotraClientCode.Text.Trim And GlobalParam.iClientType >= Custom.ClientType.Manager Then
                frmMDI.ChangeManagerMapping(quavotraClientCode.Text)
                btnUpdateMargin.Enabled = True
                If m_HoldingBtnStatus < 20 Then
                    m_HoldingBtnStatus = 20
                End If
                btnUpdateHoldings.Enabled = True
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Blanks only column 1 of every margin row; the row count and other columns are kept.
    ''' </summary>
    Public Sub MarginGridClear()
        Try
            Dim i As Int16
            For i = 0 To grMargin.Rows.Count - 1
                grMargin.Rows(i).Cells(1).Value = ""
            Next

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub



    ''' <summary>
    ''' Prefills an order window that would close the selected net position: the opposite side, for
    ''' the absolute net quantity. The order is not placed here.
    ''' </summary>
    Private Sub btnSquareOff_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSquareOff.Click
        Dim iQty As Integer
        Dim rowScrips() As DataRow
        Dim iBuySell As Int16 = 0
        Dim sClientCode As String
        Dim grRow As DataGridViewRow = grNetPos.CurrentRow
        Dim IsSquareTran As String = "N"
        Dim strEquation As String
        Dim strScripName As String = ""
        Dim dblCurrRate As Double = 0
        Dim strInstr As String = ""
        Dim sExpiryDate As String = ""
        Dim strSeries As String = ""
        Dim iStrike As Integer = 0
        Dim sCPType As String = ""
        Dim strGroup As String = ""

        Try
            If Not GlobalParam.AppLoginStatus Then
                Exit Sub
            End If
            If grNetPos.CurrentRow Is Nothing Then
                Exit Sub
            End If
            If grNetPos.CurrentRow.Index < 0 Then
                Exit Sub
            End If

            ' Worked example: a net quantity of -50 gives iQty 50.
            iQty = Math.Abs(MyFunc.TextToDouble(grRow.Cells(m_NetQty).Value))
            sClientCode = quavotraClientCode.Text
            If grRow.Cells(m_NetQty).Value = 0 Then
                MsgBox("You can squareOff only open positions.", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            ' The scrip code is quoted in the filter. If no master row matches, name, series,
            ' expiry, strike and group keep their defaults ("" or 0).
            strEquation = "ScripCode='" & grRow.Cells(m_ScripCode).Value & "'"
            rowScrips = GetDataRow(g_DSScripMaster, strEquation)
            If rowScrips.GetUpperBound(0) >= 0 Then
                strScripName = rowScrips(0).Item(m_Name)
                strSeries = rowScrips(0).Item("Series")
                strInstr = getInstrumentType(grRow.Cells(m_ScripCode).Value)

                sCPType = rowScrips(0).Item("CPType")
                ' Expiry is stored as seconds since 1980 and shown as dd/MMM/yyyy.
                sExpiryDate = Format(MyFunc.SecondsFrom1980ToDt(rowScrips(0).Item("Expiry")), "dd/MMM/yyyy")
                iStrike = rowScrips(0).Item("StrikeRate")
                strGroup = rowScrips(0).Item("WireCat")
            End If
            ' The position is flagged as a square-off transaction only for MChainStr users working
            ' on the proprietary ID.
            If GlobalParam.iClientType = Custom.ClientType.MChainStr And quavotraClientCode.Text = g_PropriteryID Then
                IsSquareTran = "Y"
            End If
            ' A long position gets SELL. A short one keeps iBuySell 0, which the IIf below maps to
            ' BUY when fetching the rate: for -50 the rate is taken for BUY.
            If grRow.Cells(m_NetQty).Value > 0 Then
                iBuySell = OrderBuySell.SELL
            End If
            dblCurrRate = _
            getCurrentRate(grRow.Cells(m_ScripCode).Value, IIf(iBuySell = 0, OrderBuySell.BUY, OrderBuySell.SELL), grRow.Cells(m_Exch).Value, grRow.Cells(m_ExchType).Value)

            grNetPos.Focus()
            ' Exchanges N and B use the ODIN window with the box's client code. M uses the
            ' commodity window with g_ClientCode. Any other exchange code opens nothing.
            If grRow.Cells(m_Exch).Value = "N" Or grRow.Cells(m_Exch).Value = "B" Then
                OpenOrderWindowODIN_EQ_Deriv_Curr(0, _
                        iBuySell, _
                        grRow.Cells(m_Exch).Value, _
                        grRow.Cells(m_ExchType).Value, _
                        grRow.Cells(m_ScripCode).Value, _
                        strScripName, _
                        strSeries, _
                        grRow.Cells(m_CurrRate).Value, dblCurrRate, iQty, 0, False, sClientCode, 0, _
                        False, True, strInstr, sExpiryDate, iStrike, _
                        sCPType, 0, 0, 0, 0, False, 0, True, _
                        IsSquareTran, 0, strGroup, "D", False, False, False, False)
                Exit Sub
            End If
            If grRow.Cells(m_Exch).Value = "M" Then
                OpenOrderWindowForCommodity(0, _
                 iBuySell, _
                 grRow.Cells(m_Exch).Value, _
                 grRow.Cells(m_ExchType).Value, _
                 grRow.Cells(m_ScripCode).Value, _
                 strScripName, _
                 grRow.Cells(m_CurrRate).Value, dblCurrRate, iQty, 0, False, g_ClientCode, _
                 0, _
                 True, sExpiryDate, 0, 0, 0, 0, False, 0, True, "N", 0, "D", _
                 False, False, Custom.OrderValidity.Day, GetDate(), False)

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Private Sub btnUpdateHoldings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpdateHoldings.Click
        Try
            ' Lower client types (excluding the three admin-style types) must pass CheckClient
            ' before g_ClientCode is taken from the box, and they get the countdown lockout.
            ' Dealer and above only record the code via AddClientInSupper. Any other type keeps
            ' the current g_ClientCode.
            If Not GlobalParam.iClientType = Custom.ClientType.Trader2Admin And Not GlobalParam.iClientType = Custom.ClientType.dummyTrader And Not GlobalParam.iClientType = Custom.ClientType.DealerAdmin And GlobalParam.iClientType < Custom.ClientType.Manager Then
                If Not CheckClient(quavotraClientCode.Text, True) Then
                    Exit Sub
                End If
                g_ClientCode = quavotraClientCode.Text.ToUpper
                ' From 0, Timer1 shows "(1)" … "(20)" on the caption, one per second. The next
                ' tick re-enables the button and restores "&Update", so the lockout lasts about 21
                ' seconds.
                m_HoldingBtnStatus = 0
                btnUpdateHoldings.Enabled = False

            ElseIf GlobalParam.iClientType >= Custom.ClientType.Dealer Then
                g_ClientCode = Trim(quavotraClientCode.Text.Trim).ToUpper
                AddClientInSupper(g_ClientCode)
            End If
            ' Both holding grids are emptied and the wait state is set before the request goes
            ' out, so the reply fills empty grids.
            grHoldings.RowCount = 0
            grHoldingsComm.RowCount = 0
            frmMsg.WriteSys("Holding request sent", False, False)
            WaitSignForOrderTrade = WaitSignCloseStatus.StartForHolding
            HoldingRequestWeb(g_ClientCode)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try
    End Sub
    Private Sub btnUpdateMargin_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUpdateMargin.Click
        Try
            ' Manager and above must pass CheckClient and switch g_ClientCode to the box; lower
            ' types query the current g_ClientCode.
            If GlobalParam.iClientType >= Custom.ClientType.Manager Then
                If Not CheckClient(quavotraClientCode.Text, True) Then
                    Exit Sub
                End If
                g_ClientCode = quavotraClientCode.Text.ToUpper
                If GlobalParam.iClientType >= Custom.ClientType.Dealer Then
                    AddClientInSupper(g_ClientCode)
                End If
            End If

            ' Timer1 re-enables the button on the 11th tick after this reset.
            m_MarginbtnStatus = 0
            btnUpdateMargin.Enabled = False
            Dim bArr() As Byte
            bArr = GetMarginInfoRequest(g_ClientCode)
            ' On an invalid reply the method exits with the button still disabled; only the Timer1
            ' countdown enables it again.
            If Not CheckValidStruct(bArr) Then
                Exit Sub
            End If
            Dim objMarginInfoResponse As Custom.MarginInfoResponse
            ' BuildStru is given the target type and fills the response from the bytes; the result
            ' is applied by UpdateMarginInfo.
            objMarginInfoResponse = BuildStru(bArr, objMarginInfoResponse.GetType)
            UpdateMarginInfo(objMarginInfoResponse)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Acts as the lockout state machine for four buttons. Each counter is reset to 0 on click,
    ''' counts up each tick, and at its threshold enables its button and parks at 71. Because 71 is
    ''' above every increment limit, the counter then stays idle until the next reset. Thresholds:
    ''' trades 15 (enabled on the 16th tick), rates 39, margin 10.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            Timer1.Interval = 1000
            If m_TradeButtonStatus = 15 Then
                btnUpdateOrders.Enabled = True
                btnUpdateTrades.Enabled = True
                btnUpdateNetPosition.Enabled = True
                m_TradeButtonStatus = 71
            ElseIf m_TradeButtonStatus <= 60 Then
                m_TradeButtonStatus += 1
            End If
            ' The 20–22 window also catches the value set by ChangeCurrentClient. Below that, each
            ' tick shows the running count on the caption.
            If m_HoldingBtnStatus >= 20 And m_HoldingBtnStatus <= 22 Then
                btnUpdateHoldings.Enabled = True
                m_HoldingBtnStatus = 71
                btnUpdateHoldings.Text = "&Update"

            ElseIf m_HoldingBtnStatus <= 23 Then
                m_HoldingBtnStatus += 1
                btnUpdateHoldings.Text = "&Update" & " (" & m_HoldingBtnStatus & ")"
            End If
            If m_getRatebtnStatus = 39 Then
                btnGetRates.Enabled = True
                m_getRatebtnStatus = 71
            ElseIf m_getRatebtnStatus <= 60 Then
                m_getRatebtnStatus += 1
            End If
            If m_MarginbtnStatus = 10 Then
                btnUpdateMargin.Enabled = True
                m_MarginbtnStatus = 71
            ElseIf m_MarginbtnStatus <= 60 Then
                m_MarginbtnStatus += 1
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Shared by the order, trade and net-position refresh buttons, so one click locks all three.
    ''' </summary>
    Private Sub btnUpdateNetPosition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateOrders.Click, btnUpdateTrades.Click, btnUpdateNetPosition.Click
        Dim sclientCode As String = ""
        Try
            UserActionLog("frmReport", "RefreshOrder", sender.ToString)
            ' Every type except Client must type a code; Client users fall back to g_ClientCode
            ' below.
            If GlobalParam.iClientType <> Custom.ClientType.Client And quavotraClientCode.Text.Trim = "" Then
                MsgBox("Please enter the client code", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            If GlobalParam.iClientType >= Custom.ClientType.Manager Then
                sclientCode = quavotraClientCode.Text.Trim
            Else
                sclientCode = g_ClientCode
            End If

            If Not CheckClient(sclientCode, True) Then
                Exit Sub
            End If
            ' Admin-style types switch the global client to the checked code before requesting.
            If GlobalParam.iClientType = Custom.ClientType.Trader2Admin Or GlobalParam.iClientType = Custom.ClientType.dummyTrader Or GlobalParam.iClientType = Custom.ClientType.DealerAdmin Then
                g_ClientCode = Trim(sclientCode).ToUpper
                AddClientInSupper(g_ClientCode)
            End If
            ' Trader2Admin and dummyTrader skip the lockout, so their buttons stay enabled.
            If GlobalParam.iClientType <> Custom.ClientType.Trader2Admin And GlobalParam.iClientType <> Custom.ClientType.dummyTrader Then
                m_TradeButtonStatus = 0
                btnUpdateOrders.Enabled = False
                btnUpdateTrades.Enabled = False
                btnUpdateNetPosition.Enabled = False
            End If

            ' Runs before the request so a Manager's mapping follows the box before orders and
            ' trades are asked for.
            ChangeCurrentClient()
            RequestForOrderAndTrade(sclientCode, False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the visible grid of the current tab as CSV. For holdings, cmbHoldingExch index 0
    ''' picks the equity grid and anything else picks the commodity grid.
    ''' </summary>
    Private Sub btnSaveOReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveOReport.Click, btnSaveTReport.Click, btnSaveHReport.Click, btnSaveNetPReport.Click

        Dim grGrid As DataGridView
        Dim sValues As String = ""
        Dim iRow As Int16 = 0
        Dim iCol As Int16 = 0
        Dim rowScrips() As DataRow
        Dim sEqt As String
        Try
            If TabCtrl.SelectedIndex = enuReport.ORDERBOOK Then
                grGrid = grOrders
            ElseIf TabCtrl.SelectedIndex = enuReport.TRADEBOOK Then
                grGrid = grTrades
            ElseIf TabCtrl.SelectedIndex = enuReport.NETPOSITION Then
                grGrid = grNetPos
            ElseIf TabCtrl.SelectedIndex = enuReport.HOLDING Then
                If cmbHoldingExch.SelectedIndex = 0 Then
                    grGrid = grHoldings
                Else
                    grGrid = grHoldingsComm
                End If
            End If

            ' Outside the holdings tab, an extra "Expiry" header is inserted before the column at
            ' index DealerMaster.Expiry. Each data row adds a matching field at the same place so
            ' columns stay aligned.
            For iRow = 0 To grGrid.Columns.Count - 1
                If iRow = Custom.DealerMaster.Expiry And TabCtrl.SelectedIndex <> enuReport.HOLDING Then
                    sValues = sValues & "Expiry" & ","
                End If
                sValues = sValues & grGrid.Columns(iRow).HeaderText & ","
            Next
            sValues = sValues & vbCrLf
            For iRow = 0 To grGrid.Rows.Count - 1
                For iCol = 0 To grGrid.Columns.Count - 1
                    If grGrid.Rows(iRow).Cells(iCol).Value Is Nothing Then
                        If iCol = Custom.DealerMaster.Expiry And TabCtrl.SelectedIndex <> enuReport.HOLDING Then sValues = sValues & ","
                        sValues = sValues & ","
                    Else
                        ' The inserted field holds a date only when the row's BuySell cell is "D"
                        ' and the unquoted ScripCode filter finds a master row. Otherwise it is
                        ' left empty. A null cell at that index also writes two empty fields.
                        If iCol = Custom.DealerMaster.Expiry And TabCtrl.SelectedIndex <> enuReport.HOLDING Then
                            'Added for Expiry Date
                            If grGrid.Rows(iRow).Cells(Custom.DealerMaster.OrderInfo.BuySell).Value = "D" Then
                                sEqt = "ScripCode=" & grGrid.Rows(iRow).Cells(Custom.DealerMaster.ScripCode).Value
                                rowScrips = GetDataRow(g_DSScripMaster, sEqt)
                                If rowScrips.GetUpperBound(0) >= 0 Then
                                    sValues = sValues & MyFunc.SecondsFrom1980ToDt(rowScrips(0).Item("expiry")) & ","
                                Else
                                    sValues = sValues & ","
                                End If
                            Else
                                sValues = sValues & ","
                            End If
                        End If
                        ' Commas inside values are dropped so they cannot split fields, e.g.
                        ' "1,250.50" becomes "1250.50". Every line, header included, ends with a
                        ' trailing comma before CRLF.
                        sValues = sValues & grGrid.Rows(iRow).Cells(iCol).Value.ToString.Replace(",", "") & ","
                    End If
                Next
                sValues = sValues & vbCrLf
            Next
            SDialog1.Filter = "CSV (Comma Delimited)|*.csv"

            If SDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK AndAlso Trim(SDialog1.FileName <> "") Then
                If Not MyFileIO.WriteToFile(SDialog1.FileName, sValues, True) Then
                    MsgBox("Unable to write data into file", MsgBoxStyle.Information, "Message")
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Sends one or more ScripDetailRequest batches, each with 100 slots, for every row of the
    ''' chosen grid. Each requested code is also recorded through AddScripCodeInArr and
    ''' AddRequestedScripCode.
    ''' </summary>
    Public Sub RequestForRate(ByVal eGridType As GridType)
        Dim ObjScrips As Custom.ScripDetailRequest
        Dim bArr() As Byte
        Dim iRowLoop As Int16
        Dim iCntScrip As Int16 = 0
        Dim grTemp As DataGridView
        ReDim ObjScrips.ScripMktDetails(99)
        Dim lBseCode As Long
        Dim lNseCode As Long
        Try
            ' Holding, net-position and commodity-holding types map to their grids; any other type
            ' uses grOrders.
            grTemp = IIf(eGridType = GridType.HoldingGrid, grHoldings, IIf(eGridType = GridType.NetPositionGrid, grNetPos, IIf(eGridType = GridType.HoldingGridComm, grHoldingsComm, grOrders)))
            If Not grTemp Is Nothing Then
                ' A net-position grid holding exactly one row sends nothing.
                If eGridType = GridType.NetPositionGrid And grTemp.Rows.Count = 1 Then
                    Exit Sub
                End If
                ' MsgLen is the marshaled size of the whole structure, all 100 slots, whatever
                ' NoOfScrips is.
                ObjScrips.MsgHeader.MsgCd = Custom.MessageCodes.ScripDetailRequest
                ObjScrips.MsgHeader.MsgLen = CType(Marshal.SizeOf(ObjScrips), Int16)
                For iRowLoop = 0 To grTemp.Rows.Count - 1
                    ' This is true only while iCntScrip is below 98, which leaves room for the two
                    ' slots one holding row can fill.
                    If iCntScrip < 100 And iCntScrip + 2 < 100 Then
                        If eGridType = GridType.HoldingGrid Then
                            lBseCode = 0
                            lNseCode = 0
                            ' A holding row fills a B/C slot for a positive BSE code. When both
                            ' codes are positive, the index advances so the NSE code gets its own
                            ' slot.
                            lBseCode = grTemp.Rows(iRowLoop).Cells(m_BseCode).Value
                            lNseCode = grTemp.Rows(iRowLoop).Cells(m_NseCode).Value
                            If lBseCode > 0 Then
                                ObjScrips.ScripMktDetails(iCntScrip).Token = lBseCode
                                ObjScrips.ScripMktDetails(iCntScrip).Exch = AscW("B")
                                ObjScrips.ScripMktDetails(iCntScrip).ExchType = AscW("C")
                                AddScripCodeInArr(lBseCode, "B"c, "C"c)
                            End If
                            If lBseCode > 0 And lNseCode > 0 Then
                                iCntScrip += 1
                            End If
                            If lNseCode > 0 Then
                                ObjScrips.ScripMktDetails(iCntScrip).Token = lNseCode
                                ObjScrips.ScripMktDetails(iCntScrip).Exch = AscW("N")
                                ' An NSE name with more than one space-separated word gets
                                ' exchange type D; a single word gets C.
                                If grTemp.Rows(iRowLoop).Cells(m_Name).Value.ToString.Split(" ").GetUpperBound(0) > 0 Then
                                    ObjScrips.ScripMktDetails(iCntScrip).ExchType = AscW("D")
                                Else
                                    ObjScrips.ScripMktDetails(iCntScrip).ExchType = AscW("C")
                                End If
                                AddScripCodeInArr(lNseCode, "N"c, Chr(ObjScrips.ScripMktDetails(iCntScrip).ExchType))
                            End If
                        Else
                            ' Other grids copy code, exchange and type straight from the row; Asc
                            ' takes the first character of each.
                            ObjScrips.ScripMktDetails(iCntScrip).Token = grTemp.Rows(iRowLoop).Cells(m_ScripCode).Value
                            ObjScrips.ScripMktDetails(iCntScrip).Exch = Asc(grTemp.Rows(iRowLoop).Cells(m_Exch).Value)
                            ObjScrips.ScripMktDetails(iCntScrip).ExchType = Asc(grTemp.Rows(iRowLoop).Cells(m_ExchType).Value)
                            AddScripCodeInArr(grTemp.Rows(iRowLoop).Cells(m_ScripCode).Value, grTemp.Rows(iRowLoop).Cells(m_Exch).Value, grTemp.Rows(iRowLoop).Cells(m_ExchType).Value)
                        End If
                        iCntScrip += 1
                    Else
                        ' On a full batch (98 slots) the batch is sent as NotComplete and the
                        ' count is reset. iRowLoop is stepped back so the current row goes into
                        ' the emptied batch. Example: 200 order rows are sent as 98, 98, then 4
                        ' marked Complete.
                        System.Threading.Thread.Sleep(300)
                        ObjScrips.NoOfScrips = iCntScrip
                        ObjScrips.DownloadComplete = DownloadFlag.NotComplete
                        AddRequestedScripCode(ObjScrips)
                        bArr = BuildByteArr(bArr, ObjScrips)
                        ' VSAT logins broadcast the bytes over UDP; every other connection type
                        ' uses TCPWraper.
                        If GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then
                            UDP_BroadCast_Scrip(bArr, 1)
                        Else
                            TCPWraper.SendDataToServer(bArr, "")
                        End If
                        iCntScrip = 0
                        iRowLoop -= 1
                    End If
                Next
                ' Only the final partial batch carries DownloadFlag.Complete. An empty grid sends
                ' nothing at all.
                If iCntScrip > 0 Then
                    System.Threading.Thread.Sleep(300)
                    ObjScrips.NoOfScrips = iCntScrip
                    ObjScrips.DownloadComplete = DownloadFlag.Complete
                    AddRequestedScripCode(ObjScrips)
                    bArr = BuildByteArr(bArr, ObjScrips)
                    If GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then
                        UDP_BroadCast_Scrip(bArr, 1)
                    Else
                        TCPWraper.SendDataToServer(bArr, "")
                    End If

                    iCntScrip = 0
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Keeps each code/exchange/type combination once in m_ContainScrip. The key is the plain
    ''' concatenation, e.g. 1234, "B", "C" gives "1234BC".
    ''' </summary>
    Private Sub AddScripCodeInArr(ByVal ScripCode As Long, ByVal Exch As Char, ByVal ExchType As Char)
        Try
            If m_ContainScrip.IndexOf(ScripCode & Exch & ExchType) < 0 Then
                m_ContainScrip.Add(ScripCode & Exch & ExchType)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
