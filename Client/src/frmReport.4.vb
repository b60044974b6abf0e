' Builds and fills the order-book tab of the report form. CreateOrderGrid runs once to place the
' tab's buttons, filter combos, labels and named columns. FillOrderData then rebuilds the rows
' from g_DSOrderHistory, using the client code and the exchange, instrument and status combos as
' filters. For each order it computes an average traded rate from matching rows in
' g_DSTradesEquity, then calls LabelPosition to refresh the row count. Cells are addressed by
' column name, so FillOrderData depends on the columns CreateOrderGrid adds, and it does nothing
' until IsLoadComplete is True.
Option Strict Off
Option Explicit On

Imports MyChart
Imports Mutual_Fund
Imports System.Net.Sockets
Imports TcpWraper
Imports C1.Win.C1FlexGrid
Imports TTChart
Imports Surveillance
Imports Custom
Imports System.Runtime.InteropServices

Imports Functions.MyFunc
Imports AppUserRights

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rows are written in reverse order: the last matching history row goes into grid row 0. For
    ''' example, with three matches (upper bound 2), i=2 fills grid row 0 and i=0 fills grid row 2.
    ''' </summary>
    Private Sub FillOrderData()
        Dim i As Integer
        Dim TotalQty As Long
        Dim tmpRateQty As Double
        Dim k As Short
        Dim myFilter As String = ""
        Dim r As DataRow()
        Dim v As DataRow()
        Dim c As DataGridViewCellStyle
        Dim iColor As Integer

        ' Calls made before IsLoadComplete is set return at once and leave the grid untouched.
        If IsLoadComplete = False Then Exit Sub

        Try
            myFilter = myFilter & "clientcode='" & g_ClientCode & "'"

            ' Exchange combo indexes map to 0 = all, 1 = N, 2 = B, 3 = M. For M the instrument
            ' combo is reset to 0 and hidden, so the instrument block below adds no ExchType
            ' condition. The label is found by the Name that CreateOrderGrid gives it.
            If cmbOrderExchange.SelectedIndex = 2 Then
                myFilter = myFilter & " AND Exch='B'"
                Me.TabOrders.Controls("lblInstrument").Visible = True
                cmbOrderInstrument.Visible = True
            ElseIf cmbOrderExchange.SelectedIndex = 1 Then
                myFilter = myFilter & " AND Exch='N'"
                Me.TabOrders.Controls("lblInstrument").Visible = True
                cmbOrderInstrument.Visible = True
            ElseIf cmbOrderExchange.SelectedIndex = 3 Then
                myFilter = myFilter & " AND Exch='M'"
                cmbOrderInstrument.SelectedIndex = 0
                Me.TabOrders.Controls("lblInstrument").Visible = False
                cmbOrderInstrument.Visible = False
            Else
                Me.TabOrders.Controls("lblInstrument").Visible = True
                cmbOrderInstrument.Visible = True
            End If

            ' Instrument indexes map to 1 = C, 2 = D, 3 = U, and 0 adds nothing. When D is chosen
            ' with exchange "all", the filter is also pinned to Exch='N'. For example, exchange 0
            ' with instrument 2 yields "clientcode='X' AND Exch='N' AND ExchType='D'".
            If cmbOrderInstrument.SelectedIndex = 1 Then
                myFilter = myFilter & " AND ExchType='C'"
            ElseIf cmbOrderInstrument.SelectedIndex = 2 Then
                If cmbOrderExchange.SelectedIndex = 0 Then
                    myFilter = myFilter & " AND Exch='N' AND ExchType='D'"
                Else
                    myFilter = myFilter & " AND ExchType='D'"
                End If
            ElseIf cmbOrderInstrument.SelectedIndex = 3 Then
                myFilter = myFilter & " AND ExchType='U'"
            End If

            ' Status index 0 adds no status condition. Choosing OrdStatusConfByExch also matches
            ' rows stored as "Modified" or "Placed". Every other choice becomes a single equality
            ' on the combo text.
            If cmbOrderStatus.SelectedIndex > 0 Then
                If cmbOrderStatus.Text = OrdStatusConfByExch Then
                    myFilter = myFilter & " AND (Status='" & OrdStatusConfByExch & "' OR Status='Modified' OR Status='Placed') "
                ElseIf cmbOrderStatus.Text = OrdStatusPartlyExec Then
                    myFilter = myFilter & " AND Status='" & cmbOrderStatus.Text & "'"
                ElseIf cmbOrderStatus.Text = OrdStatusExec Then
                    myFilter = myFilter & " AND Status='" & OrdStatusExec & "'"
                Else
                    myFilter = myFilter & " AND Status='" & cmbOrderStatus.Text & "'"
                End If
            End If

            ' The grid is cleared and then sized to the full match count before the loop, so every
            ' index computed from the upper bound already exists as a row.
            r = GetDataRow(g_DSOrderHistory, myFilter)
            grOrders.Rows.Clear()
            If r.GetUpperBound(0) >= 0 Then
                grOrders.RowCount = r.GetUpperBound(0) + 1
                For i = r.GetUpperBound(0) To 0 Step -1
                    ' Rows with scrip code 0 are skipped, but their grid row was already allocated
                    ' by RowCount, so it stays blank and is still counted in the "Tot Rows" label.
                    If r(i)("scripCode") = 0 Then Continue For
                    grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_Exch).Value = r(i)(m_Exch)
                    grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_ExchType).Value = r(i)("ExchType")
                    grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_ScripCode).Value = CLng(r(i)("ScripCode"))
                    grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_Name).Value = Trim(CStr(r(i)("ScripName")))
                    grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_BuySell).Value = r(i)(m_BuySell)
                    grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_Qty).Value = CLng(r(i)("qty"))
                    grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_AtMarket).Value = r(i)(m_AtMarket)
                    If iClientType = ClientType.PMS Or iClientType = ClientType.ADVISORY Then
                        ' The OrderFor column exists only for PMS and ADVISORY clients, and
                        ' CreateOrderGrid uses the same condition, so this write must stay guarded
                        ' the same way.
                        grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_OrderFor).Value = r(i)(m_OrderFor)
                    End If
                    grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_Rate).Value = CDbl(r(i)(m_Rate))
                    grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_WithSL).Value = r(i)("WithSL")
                    grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_TriggerRate).Value = CDbl(r(i)("SLTriggerRate"))
                    grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_SLTriggered).Value = r(i)("SLTriggered")
                    grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_TradedQty).Value = CLng(r(i)("TradedQty"))
                    ' myFilter is reused here for the trade lookup, since the order rows are
                    ' already in r. Trades are matched to the order by exchange order id, client
                    ' code, scrip code and side.
                    myFilter = "exchangeorderid='" & r(i)("ExchOrderID") & "' AND " & _
                               "clientcode='" & Trim(r(i)("ClientCode")) & "' AND " & _
                               "scripcode='" & r(i)("ScripCode") & "' AND " & _
                               "buysell='" & r(i)(m_BuySell) & "'"
                    v = New DataRow(-1) {}

                    v = GetDataRow(g_DSTradesEquity, myFilter)
                    ' The average starts at 0 and is replaced only if at least one trade matches.
                    grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_AvgTradedRate).Value = CDbl(Format(0, "#0.00"))
                    ' The average is quantity-weighted: sum(qty*rate)/sum(qty). For example,
                    ' trades of 100 at 10 and 50 at 13 give (1000+650)/150 = 11.00. After the loop
                    ' k equals the number of trades, so k>0 means at least one trade was found.
                    For k = 0 To v.GetUpperBound(0)
                        TotalQty += v(k)(m_Qty)
                        tmpRateQty += v(k)("qty") * v(k)(m_Rate)
                    Next
                    If k > 0 Then grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_AvgTradedRate).Value = Functions.MyFunc.TextToDouble(tmpRateQty / TotalQty)
                    grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_BrokerOrderID).Value = CLng(r(i)("BrokerOrderID"))
                    grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_ExchangeOrderID).Value = r(i)("ExchOrderID")
                    ' Only a positive exchange time is converted. Zero leaves the time cell empty,
                    ' and the column displays it with the 12-hour format set in CreateOrderGrid.
                    If r(i)("ExchOrderTime") > 0 Then
                        grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_LastExchangeTime).Value = SecondsFrom1980ToDt(CUInt(r(i)("ExchOrderTime")))
                    End If

                    ' A stored "Placed" status is shown as OrdStatusConfByExch, which matches the
                    ' status filter that groups "Placed" under that choice.
                    If Trim(CStr(r(i)(m_Status))) = "Placed" Then
                        grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_Status).Value = OrdStatusConfByExch
                    Else
                        grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_Status).Value = Trim(CStr(r(i)(m_Status)))
                    End If
                    ' Pending-type statuses share one colour per side, found under the keys
                    ' "PENDINGB" or "PENDINGS". Any other status looks up its own upper-cased
                    ' text. RowStatus and RowColor are parallel arrays read at the same index. On
                    ' a pending row with no colour key, the style is still applied with white text
                    ' and no back colour. In the other branch, the style is applied only when a
                    ' key is found.
                    If GeneralSetting.OrdReqColorSetting = True Then
                        If (grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_Status).Value = OrdStatusConfByExch Or _
                            grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_Status).Value = OrdStatusPartlyExec Or _
                            grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_Status).Value = "Modified" Or _
                            grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_Status).Value = OrdStatusAHPlaced Or _
                            grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_Status).Value = OrdStatusAHModified Or _
                            grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_Status).Value = OrdStatusSLTriggred) Then
                            c = New DataGridViewCellStyle

                            c.ForeColor = Color.White
                            If grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_BuySell).Value.ToString().Trim() = "B" Then
                                iColor = Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, "PENDINGB")
                                If iColor >= 0 Then
                                    c.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(iColor)
                                End If
                            Else
                                iColor = Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, "PENDINGS")
                                If iColor >= 0 Then
                                    c.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(iColor)
                                End If
                            End If
                            grOrders.Rows(r.GetUpperBound(0) - i).DefaultCellStyle = c
                        Else
                            c = New DataGridViewCellStyle

                            c.ForeColor = Color.White
                            ' An unmatched status leaves the row's previous style in place,
                            ' because DefaultCellStyle is assigned only inside the found branch.
                            iColor = Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_Status).Value.ToString().ToUpper())
                            If iColor >= 0 Then
                                c.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(iColor)
                                grOrders.Rows(r.GetUpperBound(0) - i).DefaultCellStyle = c
                            End If

                        End If

                    End If

                    grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_PendingQty).Value = CLng(r(i)("PendingQty"))
                    grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_OrderRequesterCode).Value = r(i)("OrderRequesterCode")
                    grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_LocalOrderID).Value = r(i)("LocalOrderId")
                    ' A DBNull validity leaves the cell empty, and so does any value outside the
                    ' five listed. Only GTD also fills the validity-date column.
                    If IsDBNull(r(i)(m_OrderValidity)) = False Then
                        If r(i)(m_OrderValidity) = OrderValidity.Day Then
                            grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_OrderValidity).Value = "DAY"
                        ElseIf r(i)(m_OrderValidity) = OrderValidity.EOS Then
                            grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_OrderValidity).Value = "EOS"
                        ElseIf r(i)(m_OrderValidity) = OrderValidity.GTC Then
                            grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_OrderValidity).Value = "GTC"
                        ElseIf r(i)(m_OrderValidity) = OrderValidity.GTD Then
                            grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_OrderValidity).Value = "GTD"
                            grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_OrderValidityDate).Value = r(i)("OrderValidityUpTo")
                        ElseIf r(i)(m_OrderValidity) = OrderValidity.IOC Then
                            grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_OrderValidity).Value = "IOC"
                        End If
                    End If
                    If IsDBNull(r(i)(m_UniqueOrderID)) = False Then
                        grOrders.Rows(r.GetUpperBound(0) - i).Cells(m_UniqueOrderID).Value = r(i)(m_UniqueOrderID)
                    End If
                    ' The totals are reset at the end of each processed order, so one order's
                    ' trades are not added into the next order's average. The first order relies
                    ' on their initial zero.
                    TotalQty = 0
                    tmpRateQty = 0
                Next
            End If
            ' The row count comes from grOrders.RowCount, which includes blank skipped rows. The
            ' Tag is set on whichever tab is currently selected.
            LabelPosition(GridType.OrderGrid)
            TabCtrl.SelectedTab.Tag = 0
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Refills the grid, then applies the configured font and resizes rows so their heights fit it.
    ''' Before loading completes, FillOrderData returns at once and only the font and resize take
    ''' effect.
    ''' </summary>
    Public Sub ChangeGridSetting()
        Try
            FillOrderData()

            grOrders.Font = CType(GeneralSetting.OrdReportFont, Font)

            grOrders.AutoResizeRows()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Delegate Sub cLabelPosition(ByVal MyGrid As GridType)
    ''' <summary>
    ''' When called from a non-UI thread, it re-enters itself synchronously on the form's thread
    ''' through Invoke, passing the same grid type. Otherwise it writes the row count into the label
    ''' that belongs to that grid.
    ''' </summary>
    Public Sub LabelPosition(ByVal MyGrid As GridType)
        Dim lP As cLabelPosition
        Try
            If Me.InvokeRequired Then
                lP = New cLabelPosition(AddressOf LabelPosition)
                Me.Invoke(lP, New Object() {MyGrid})
            Else
                If MyGrid = GridType.OrderGrid Then
                    lblOrderTotRow.Text = "Tot Rows :" & CStr(grOrders.RowCount)
                ElseIf MyGrid = GridType.TradeGrid Then
                    lblTradeTotRow.Text = "Tot Rows :" & CStr(grTrades.RowCount)
                ElseIf MyGrid = GridType.NetPositionGrid Then
                    lblNetTotRow.Text = "Tot Rows :" & CStr(grNetPos.RowCount - 1) 'total row is last blank row
                ElseIf MyGrid = GridType.HoldingGrid Then
                    lblHoldTotRow.Text = "Tot Rows :" & CStr(grHoldings.RowCount)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Run once to set up the orders tab. The labels are local. Only lblInstrument gets a Name, so
    ''' that FillOrderData can later find it through TabOrders.Controls and show or hide it.
    ''' </summary>
    Private Sub CreateOrderGrid()
        Dim colorKey As String

        Dim lblOrderStatus As New System.Windows.Forms.Label
        Dim lblExchange As New System.Windows.Forms.Label
        Dim lblInstrument As New System.Windows.Forms.Label
        Try
            lblOrderStatus.AutoSize = True
            lblExchange.AutoSize = True
            lblInstrument.AutoSize = True
            lblOrderStatus.Text = "Order Status"
            lblExchange.Text = "Exchange"
            lblInstrument.Name = "lblInstrument"
            lblInstrument.Text = "Instrument"
            lblOrderTotRow.Text = "Tot Rows : 0"
            lblOrderTotRow.AutoSize = True
            lblOrderTotRow.BorderStyle = BorderStyle.FixedSingle
            grOrders.Font = CType(GeneralSetting.OrdReportFont, Font)


            btnModifyOrder.Text = "&Modify"
            btnCancelOrder.Text = "&Cancel"
            btnCancelAll.Text = "Cancel &All"

            btnUpdateOrders.Text = "&Refresh"
            btnSaveOReport.Text = "&Save"
            lblHelp.AutoSize = False
            lblHelp.Image = ImageList1.Images.Item(0)
            lblHelp.BackColor = Color.Black
            lblHelp.Width = 25
            lblHelp.Height = 25

            ' The detail box, combo contents and common grid settings are prepared before the
            ' controls are added to the tab and before the columns below are created.
            CreateOrderDetailBox()
            SetExchComboBox(cmbOrderExchange)
            SetInstrumentComboBox(cmbOrderInstrument)
            SetGridCommon(grOrders)

            grOrders.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.False
            grOrders.DefaultCellStyle.WrapMode = DataGridViewTriState.False
            FillOrderStatus(cmbOrderStatus)
            cmbOrderStatus.DropDownStyle = ComboBoxStyle.DropDownList

            ' Every Add below targets TabCtrl.SelectedTab, so selecting TabOrders first is what
            ' places these controls on the orders tab.
            TabCtrl.SelectTab("TabOrders")
            TabCtrl.SelectedTab.Controls.Add(grOrders)
            TabCtrl.SelectedTab.Controls.Add(btnUpdateOrders)
            TabCtrl.SelectedTab.Controls.Add(btnModifyOrder)
            TabCtrl.SelectedTab.Controls.Add(btnCancelOrder)
            TabCtrl.SelectedTab.Controls.Add(btnCancelAll)
            TabCtrl.SelectedTab.Controls.Add(btnSaveOReport)
            TabCtrl.SelectedTab.Controls.Add(cmbOrderStatus)
            TabCtrl.SelectedTab.Controls.Add(cmbOrderExchange)
            TabCtrl.SelectedTab.Controls.Add(cmbOrderInstrument)
            TabCtrl.SelectedTab.Controls.Add(lblOrderStatus)
            TabCtrl.SelectedTab.Controls.Add(lblExchange)
            TabCtrl.SelectedTab.Controls.Add(lblInstrument)
            TabCtrl.SelectedTab.Controls.Add(grbOrderDetail)

            TabCtrl.SelectedTab.Controls.Add(lblHelp)

            TabCtrl.SelectedTab.Controls.Add(lblOrderTotRow)


            grOrders.AllowUserToOrderColumns = True
            ' Index 0 means no status filter in FillOrderData.
            cmbOrderStatus.SelectedIndex = 0

            grOrders.MultiSelect = False

            ' Each column's name is a constant that FillOrderData uses to address cells, so
            ' renaming or dropping a column here breaks that fill.
            grOrders.Columns.Add(m_BuySell, m_BuySell)
            grOrders.Columns.Add(m_Qty, m_Qty)
            grOrders.Columns.Add(m_AtMarket, m_AtMarket)
            If iClientType = ClientType.PMS Or iClientType = ClientType.ADVISORY Then
                grOrders.Columns.Add(m_OrderFor, m_OrderFor)
                grOrders.Columns(m_OrderFor).Width = 30
            End If
            grOrders.Columns.Add(m_Rate, m_Rate)
            grOrders.Columns.Add(m_WithSL, m_WithSL)
            grOrders.Columns.Add(m_TriggerRate, m_TriggerRate)
            grOrders.Columns.Add(m_SLTriggered, m_SLTriggered)
            grOrders.Columns.Add(m_TradedQty, m_TradedQty)
            grOrders.Columns.Add(m_AvgTradedRate, m_AvgTradedRate)
            grOrders.Columns.Add(m_Status, m_Status)
            grOrders.Columns.Add(m_PendingQty, m_PendingQty)
            grOrders.Columns.Add(m_BrokerOrderID, m_BrokerOrderID)
            grOrders.Columns.Add(m_ExchangeOrderID, m_ExchangeOrderID)
            grOrders.Columns.Add(m_LastExchangeTime, m_LastExchangeTime)
            ' The "hh-mm-ss tt" format shows a 12-hour time with an AM/PM marker.
            grOrders.Columns(m_LastExchangeTime).DefaultCellStyle.Format = "hh-mm-ss tt"
            grOrders.Columns.Add(m_OrderRequesterCode, m_OrderRequesterCode)
            grOrders.Columns.Add(m_OrderValidity, m_OrderValidity)
            grOrders.Columns.Add(m_OrderValidityDate, m_OrderValidityDate)
            grOrders.Columns.Add(m_LocalOrderID, m_LocalOrderID)
            grOrders.Columns.Add(m_UniqueOrderID, m_UniqueOrderID)

            grOrders.Columns(m_BuySell).Width = 30
            grOrders.Columns(m_Qty).Width = 50
            grOrders.Columns(m_AtMarket).Width = 30
            grOrders.Columns(m_Rate).Width = 50
            grOrders.Columns(m_WithSL).Width = 40
            grOrders.Columns(m_TriggerRate).Width = 50
            grOrders.Columns(m_SLTriggered).Width = 30
            grOrders.Columns(m_TradedQty).Width = 50
            grOrders.Columns(m_AvgTradedRate).Width = 50
            grOrders.Columns(m_BrokerOrderID).Width = 90
            grOrders.Columns(m_ExchangeOrderID).Width = 120
            grOrders.Columns(m_LastExchangeTime).Width = 90
            grOrders.Columns(m_Status).Width = 100
            grOrders.Columns(m_PendingQty).Width = 40
            grOrders.Columns(m_OrderRequesterCode).Width = 50
            grOrders.Columns(m_OrderValidity).Width = 50
            grOrders.Columns(m_OrderValidityDate).Width = 50

            ' The local and unique order ids are hidden but still filled by FillOrderData, so code
            ' reading a row can get them.
            grOrders.Columns(m_LocalOrderID).Visible = False
            grOrders.Columns(m_UniqueOrderID).Visible = False


            ' The buttons form one row just below the grid, and each one's Left is the previous
            ' Left plus its Width plus 1 pixel.
            btnUpdateOrders.Top = grOrders.Height + 5

            ' Each call passes a comma-separated list of column keys and a numeric format. The ID
            ' columns always use "#0".
            colorKey = "Broker OrderID,Exchange OrderID"
            gridColorSetting(grOrders, colorKey, "#0")

            colorKey = "Qty,Traded Qty,Pending Qty"

            ' With FormatedColumnOfReport on, quantities get thousands separators, so 1234567
            ' shows as "1,234,567" instead of "1234567". Rates below likewise show 1234.5 as
            ' "1,234.50" instead of "1234.50".
            If GeneralSetting.FormatedColumnOfReport Then
                gridColorSetting(grOrders, colorKey, "#,##0")
            Else
                gridColorSetting(grOrders, colorKey, "#0")
            End If


            colorKey = "Rate,Trigger Rate,AvgTraded Rate"
            If GeneralSetting.FormatedColumnOfReport Then
                gridColorSetting(grOrders, colorKey, "#,##0.00")
            Else
                gridColorSetting(grOrders, colorKey, "#0.00")
            End If


            btnUpdateOrders.Left = DisFromLeft
            btnModifyOrder.Top = btnUpdateOrders.Top
            btnModifyOrder.Left = btnUpdateOrders.Left + btnUpdateOrders.Width + 1
            btnCancelOrder.Top = btnModifyOrder.Top
            btnCancelOrder.Left = btnModifyOrder.Left + btnModifyOrder.Width + 1
            btnCancelAll.Top = btnModifyOrder.Top
            btnCancelAll.Left = btnCancelOrder.Left + btnCancelOrder.Width + 1

            btnSaveOReport.Top = btnModifyOrder.Top
            btnSaveOReport.Left = btnCancelAll.Left + btnCancelAll.Width + 1

            lblOrderStatus.Top = btnCancelOrder.Top
            ' The status label sits 190 pixels past the Save button, and its combo sits 180 pixels
            ' past it, 10 pixels further left. The other labels and combos follow in a chain, each
            ' offset from the previous control's right edge.
            lblOrderStatus.Left = btnSaveOReport.Left + btnSaveOReport.Width + 190
            lblExchange.Top = btnCancelOrder.Top
            lblExchange.Left = lblOrderStatus.Left + lblOrderStatus.Width + 70
            lblInstrument.Top = btnCancelOrder.Top
            lblInstrument.Left = lblExchange.Left + lblExchange.Width + 15

            ' The combos sit directly under the status label, one label height below the button
            ' row.
            cmbOrderStatus.Top = lblOrderStatus.Top + lblOrderStatus.Height
            cmbOrderStatus.Left = btnSaveOReport.Left + btnSaveOReport.Width + 180
            cmbOrderStatus.Width = 140
            cmbOrderExchange.Top = cmbOrderStatus.Top
            cmbOrderExchange.Left = cmbOrderStatus.Left + cmbOrderStatus.Width + 7
            cmbOrderExchange.Width = 60
            cmbOrderInstrument.Top = cmbOrderStatus.Top
            cmbOrderInstrument.Left = cmbOrderExchange.Left + cmbOrderExchange.Width + 8
            cmbOrderInstrument.Width = 50
            lblOrderTotRow.Left = btnUpdateOrders.Left
            lblOrderTotRow.Top = btnUpdateOrders.Top + btnUpdateOrders.Height + 3

            ' lblHelp is placed near the tab's right edge (tab width minus its 25-pixel width
            ' minus 5). Its anchor is bottom-left, so on resize it keeps its distance from the
            ' left edge, not the right.
            lblHelp.Top = grOrders.Height + 15
            lblHelp.Left = TabOrders.Width - (lblHelp.Width + 5)

            ' Only these labels and cmbOrderStatus are given a bottom-left anchor here. The
            ' buttons and the exchange and instrument combos keep whatever anchoring they already
            ' had.
            lblOrderTotRow.Anchor = CType(AnchorStyles.Bottom Or AnchorStyles.Left, AnchorStyles)
            lblOrderStatus.Anchor = CType(AnchorStyles.Bottom Or AnchorStyles.Left, AnchorStyles)
            lblExchange.Anchor = CType(AnchorStyles.Bottom Or AnchorStyles.Left, AnchorStyles)
            lblInstrument.Anchor = CType(AnchorStyles.Bottom Or AnchorStyles.Left, AnchorStyles)
            lblHelp.Anchor = CType(AnchorStyles.Bottom Or AnchorStyles.Left, AnchorStyles)
            cmbOrderStatus.Anchor = CType(AnchorStyles.Bottom Or AnchorStyles.Left, AnchorStyles)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
