' Builds the order-report tabs of frmReport at run time. One routine lays out the TabOrders page
' around grOrders, and the other lays out the TabVTTSIPorders page around grOrdersGTTSIP, each
' with a row of filter labels and combos below the grid and action buttons on the right. Each tab
' builder first calls its detail-box routine. That routine sets a grid's basic behaviour and first
' columns. The builder then fills the combos, moves controls onto the tab page chosen by
' SelectTab, adds, sizes and formats columns, positions the filter row, and finally loads a saved
' XML layout if one exists. Every routine catches its own exceptions, logs them through ErrorLog
' and stops, so whatever was already built stays as it is.
Imports C1.Win.C1FlexGrid
Imports Newtonsoft.Json
Imports CefSharp
Imports CefSharp.WinForms
Imports TradeStationMain.modWindows
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the TabVTTSIPorders page. The four labels are locals that belong to the tab page once
    ''' added, so no field keeps a reference to them after this method returns.
    ''' </summary>
    Private Sub CreateOrderGridVTTandSIP()
        Dim FormatList As String
        Dim lblOrderStatus As New Label
        Dim lblbroker_o_id As New Label()
        Dim lblInstrument As New Label()
        Dim lblRequestorCode As New Label()
        Try
            lblOrderStatus.AutoSize = True
            lblbroker_o_id.AutoSize = True
            lblInstrument.AutoSize = True
            lblOrderStatus.Text = "Order Status"
            lblbroker_o_id.Text = m_Exchange
            ' Only this label is given a Name, which is the handle other code would need to find
            ' it among the tab page's controls.
            lblInstrument.Name = "lblInstrument"
            lblInstrument.Text = "Instrument"
            lblRequestorCode.Text = "Requestor Code"
            lblOrderTotRowVTT.Text = "Tot Rows : 0"
            lblRequestorCode.Width = 100
            lblOrderTotRowVTT.AutoSize = True
            lblOrderTotRowVTT.BorderStyle = BorderStyle.FixedSingle
            grOrdersGTTSIP.Font = GeneralSetting.OrdReportFont
            btnModifyOrderVTT.Text = "&Modify"
            btnCancelOrderVTT.Text = "&Cancel"
            btnCancelAllVTT.Text = "Cancel &All"
            btnUpdateOrdersVTT.Text = "&Refresh"
            btnSaveOReportVTT.Text = "&Save"
            ' Must run before the Columns(m_Name) lookup further down, because the m_Name column
            ' is added only by CreateOrderDetailBoxVTT. A missing name would throw and end the
            ' setup through the catch.
            CreateOrderDetailBoxVTT()

            SetExchComboBox(cmbOrderVTTExch)
            ' Clearing first leaves the combo holding only what SetExchtypeVTTComboBox adds, so
            ' running the build again does not stack duplicate entries.
            cmbOrderInstrumentVTT.Items.Clear()
            SetExchtypeVTTComboBox(cmbOrderInstrumentVTT)

            SetGridCommon(grOrdersGTTSIP)
            grOrdersGTTSIP.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.[False]
            grOrdersGTTSIP.DefaultCellStyle.WrapMode = DataGridViewTriState.[False]

            FillOrderStatusVTT(cmbOrderStatusVTT)
            fillorderrequestorcodeVTT(cmbOrdReqCodeVTT)
            ' DropDownList restricts the filter to the entries FillOrderStatusVTT put in, so the
            ' user cannot type a status.
            cmbOrderStatusVTT.DropDownStyle = ComboBoxStyle.DropDownList

            ' SelectTab is what makes SelectedTab point at TabVTTSIPorders, and every Controls.Add
            ' below depends on it. It also switches the visible tab to this page.
            TabCtrl.SelectTab("TabVTTSIPorders")
            TabCtrl.SelectedTab.Controls.Add(grOrdersGTTSIP)
            TabCtrl.SelectedTab.Controls.Add(btnUpdateOrdersVTT)
            TabCtrl.SelectedTab.Controls.Add(btnModifyOrderVTT)
            TabCtrl.SelectedTab.Controls.Add(btnCancelOrderVTT)
            TabCtrl.SelectedTab.Controls.Add(btnCancelAllVTT)
            TabCtrl.SelectedTab.Controls.Add(btnSaveOReportVTT)
            TabCtrl.SelectedTab.Controls.Add(cmbOrderStatusVTT)
            TabCtrl.SelectedTab.Controls.Add(cmbOrderVTTExch)
            TabCtrl.SelectedTab.Controls.Add(cmbOrderInstrumentVTT)
            TabCtrl.SelectedTab.Controls.Add(cmbOrdReqCodeVTT)
            TabCtrl.SelectedTab.Controls.Add(lblOrderStatus)
            TabCtrl.SelectedTab.Controls.Add(lblbroker_o_id)
            TabCtrl.SelectedTab.Controls.Add(lblInstrument)
            TabCtrl.SelectedTab.Controls.Add(lblRequestorCode)
            TabCtrl.SelectedTab.Controls.Add(lblOrderTotRowVTT)
            grOrdersGTTSIP.AllowUserToOrderColumns = True
            ' FillOrderStatusVTT must have added at least one item. Setting index 0 on an empty
            ' combo throws ArgumentOutOfRangeException, and the catch then ends setup before any
            ' column below is added.
            cmbOrderStatusVTT.SelectedIndex = 0
            grOrdersGTTSIP.MultiSelect = False
            ' In Columns.Add(name, header), the first argument is the key that Columns(...) uses
            ' below, and the second is the header text. Several headers are renamed for this view,
            ' for example m_Rate shows as "Initial Limit Price".
            grOrdersGTTSIP.Columns.Add(m_BuySell, m_BuySell)
            grOrdersGTTSIP.Columns.Add(m_Qty, m_Qty)
            grOrdersGTTSIP.Columns.Add(m_Rate, "Initial Limit Price")
            grOrdersGTTSIP.Columns.Add(m_TriggerRate, "Initial Trigger Price")
            grOrdersGTTSIP.Columns.Add(m_Status, m_Status)
            grOrdersGTTSIP.Columns.Add(m_SMOSLLimitRate, "SL Limit Price")
            grOrdersGTTSIP.Columns.Add(m_SMOSLTriggerRate, "SL Trigger Price")
            grOrdersGTTSIP.Columns.Add(m_SMOProfitRate, "Target Limit Price")
            grOrdersGTTSIP.Columns.Add(m_SMOProfitTriggerVTT, "Target Trigger price")
            grOrdersGTTSIP.Columns.Add(m_RejectReason, m_RejectReason)
            grOrdersGTTSIP.Columns.Add(m_LastExchangeTime, "Time")
            grOrdersGTTSIP.Columns.Add(m_OrderRequesterCode, m_OrderRequesterCode)
            grOrdersGTTSIP.Columns.Add(m_LocalOrderID, m_LocalOrderID)
            grOrdersGTTSIP.Columns.Add(m_UniqueOrderID, m_UniqueOrderID)

            grOrdersGTTSIP.Columns(m_BuySell).Width = 30
            grOrdersGTTSIP.Columns(m_Qty).Width = 50

            grOrdersGTTSIP.Columns(m_Rate).Width = 50
            grOrdersGTTSIP.Columns(m_TriggerRate).Width = 50
            grOrdersGTTSIP.Columns(m_LastExchangeTime).Width = 90
            grOrdersGTTSIP.Columns(m_Status).Width = 100
            grOrdersGTTSIP.Columns(m_RejectReason).Width = 100
            grOrdersGTTSIP.Columns(m_OrderRequesterCode).Width = 50
            ' These ID columns are hidden rather than left out, so rows still have cells under
            ' these names.
            grOrdersGTTSIP.Columns(m_LocalOrderID).Visible = False
            grOrdersGTTSIP.Columns(m_UniqueOrderID).Visible = False
            grOrdersGTTSIP.Columns(m_SMOSLLimitRate).Visible = True

            ' Right-clicking in these four columns opens mnuPopUp. The other columns get no
            ' column-level menu here.
            grOrdersGTTSIP.Columns(m_Name).ContextMenuStrip = mnuPopUp
            grOrdersGTTSIP.Columns(m_Qty).ContextMenuStrip = mnuPopUp
            grOrdersGTTSIP.Columns(m_BuySell).ContextMenuStrip = mnuPopUp
            grOrdersGTTSIP.Columns(m_Status).ContextMenuStrip = mnuPopUp

            ' Only Refresh stays usable on this tab. The other four buttons are on the page but
            ' hidden, and Refresh is the only one positioned below.
            btnModifyOrderVTT.Visible = False
            btnCancelOrderVTT.Visible = False
            btnCancelAllVTT.Visible = False
            btnSaveOReportVTT.Visible = False
            FormatList = m_Qty
            ' The .NET format "#,##0" groups thousands, so a quantity of 12500 shows as 12,500,
            ' while "#0" shows 12500. GeneralSetting.FormatedColumnOfReport picks which one is
            ' used.
            If GeneralSetting.FormatedColumnOfReport Then
                gridColorSetting(grOrdersGTTSIP, FormatList, "#,##0")
            Else
                gridColorSetting(grOrdersGTTSIP, FormatList, "#0")
            End If

            ' Rates get two decimals: 1234.5 shows as 1,234.50 with grouping and 1234.50 without.
            FormatList = "Rate,Trigger Rate,SMOSLLimitRate,SMOSLTriggerRate,SMOProfitRate"
            If GeneralSetting.FormatedColumnOfReport Then
                gridColorSetting(grOrdersGTTSIP, FormatList, "#,##0.00")
            Else
                gridColorSetting(grOrdersGTTSIP, FormatList, "#0.00")
            End If

            cmbOrderStatusVTT.Width = 140
            cmbOrderVTTExch.Width = 60
            cmbOrderInstrumentVTT.Width = 50
            cmbOrdReqCodeVTT.Width = 100
            lblOrderStatus.Left = CInt(DisFromLeft)

            ' The filter row sits 5 px under the grid. If the grid still has the 145 px height
            ' left by CreateOrderDetailBoxVTT, the labels land at top 150 and the combos one label
            ' height plus 2 px lower.
            lblOrderStatus.Top = grOrdersGTTSIP.Height + 5

            cmbOrderStatusVTT.Left = lblOrderStatus.Left
            cmbOrderStatusVTT.Top = lblOrderStatus.Top + lblOrderStatus.Height + 2
            ' Each label and combo pair starts right of the previous combo. With DisFromLeft at
            ' 10, the status combo spans 10 to 150, the exchange pair starts at 154, the
            ' instrument pair at 154+60+5 = 219 and the requestor pair at 219+50+5 = 274.
            lblbroker_o_id.Left = cmbOrderStatusVTT.Left + cmbOrderStatusVTT.Width + 4
            lblbroker_o_id.Top = lblOrderStatus.Top
            cmbOrderVTTExch.Left = lblbroker_o_id.Left
            cmbOrderVTTExch.Top = cmbOrderStatusVTT.Top

            lblInstrument.Left = cmbOrderVTTExch.Left + cmbOrderVTTExch.Width + 5
            lblInstrument.Top = lblOrderStatus.Top
            cmbOrderInstrumentVTT.Left = lblInstrument.Left
            cmbOrderInstrumentVTT.Top = cmbOrderVTTExch.Top

            lblRequestorCode.Left = cmbOrderInstrumentVTT.Left + cmbOrderInstrumentVTT.Width + 5
            lblRequestorCode.Top = lblOrderStatus.Top
            cmbOrdReqCodeVTT.Left = lblRequestorCode.Left
            cmbOrdReqCodeVTT.Top = cmbOrderVTTExch.Top
            cmbOrdReqCodeVTT.DropDownStyle = ComboBoxStyle.DropDownList
            ' Refresh is kept 10 px inside the tab's width and aligned with the combos. For a tab
            ' 800 px wide and a 75 px button, its left edge is 715.
            btnUpdateOrdersVTT.Left = TabCtrl.Width - btnUpdateOrdersVTT.Width - 10
            btnUpdateOrdersVTT.Top = cmbOrderVTTExch.Top
            ' Anchors are set after positions are computed, so each control keeps its current
            ' distance from the page's left and bottom edges when the tab is resized.
            lblOrderTotRowVTT.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            lblOrderStatus.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            lblbroker_o_id.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            lblInstrument.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            lblRequestorCode.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            lblHelp.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            cmbOrderStatusVTT.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            cmbOrdReqCodeVTT.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom

            ' Client users get no requestor-code filter, while every other role sees both the
            ' label and its combo.
            If GlobalParam.UserRole = UserRole.Client Then
                lblRequestorCode.Visible = False
                cmbOrdReqCodeVTT.Visible = False
            Else
                lblRequestorCode.Visible = True
                cmbOrdReqCodeVTT.Visible = True
            End If

            ' The saved column layout is loaded last, after all columns and widths are set. When
            ' the file is absent the defaults above stay in force.
            If My.Computer.FileSystem.FileExists(SettingsFolder + "\" + "OrderGridVTT" + ".XML") Then
                LoadConfiguration(grOrdersGTTSIP, SettingsFolder + "\" + "OrderGridVTT" + ".XML")

            End If
        Catch ex As Exception
            ' Any failure above lands here, and the setup already done is not undone.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Builds the TabOrders page in the same pattern as the VTT builder. It adds an "Expand" image
    ''' column, more order fields, a full row of action buttons and the hidden order-detail group
    ''' box.
    ''' </summary>
    Private Sub CreateOrderGrid()
        Dim FormatList As String
        Dim lblOrderStatus As New Label
        Dim lblbroker_o_id As New Label()
        Dim lblInstrument As New Label()
        Dim lblRequestorCode As New Label()
        Try
            lblOrderStatus.AutoSize = True
            lblbroker_o_id.AutoSize = True
            lblInstrument.AutoSize = True
            lblOrderStatus.Text = "Order Status"
            lblbroker_o_id.Text = m_Exchange
            lblInstrument.Name = "lblInstrument"
            lblInstrument.Text = "Instrument"
            lblRequestorCode.Text = "Requestor Code"
            lblOrderTotRow.Text = "Tot Rows : 0"
            lblRequestorCode.Width = 100
            lblOrderTotRow.AutoSize = True
            lblOrderTotRow.BorderStyle = BorderStyle.FixedSingle
            grOrders.Font = GeneralSetting.OrdReportFont
            btnModifyOrder.Text = "&Modify"
            btnCancelOrder.Text = "&Cancel"
            btnCancelAll.Text = "Cancel &All"
            btnUpdateOrders.Text = "&Refresh"
            btnSaveOReport.Text = "&Save"
            ' lblHelp becomes a 25×25 black square showing ImageList1's first image. If ImageList1
            ' is empty, Item(0) throws and setup stops here.
            lblHelp.AutoSize = False
            lblHelp.Image = ImageList1.Images.Item(0)
            lblHelp.BackColor = Color.Black
            lblHelp.Width = 25
            lblHelp.Height = 25

            ' Fills grbOrderDetail before the group box is added to this tab further down.
            CreateOrderDetailBox()

            SetExchComboBox(cmbOrderExchange)
            cmbOrderInstrument.Items.Clear()
            SetInstrumentComboBox(cmbOrderInstrument)

            SetGridCommon(grOrders)
            grOrders.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.[False]
            grOrders.DefaultCellStyle.WrapMode = DataGridViewTriState.[False]

            FillOrderStatus(cmbOrderStatus)
            cmbOrderStatus.DropDownStyle = ComboBoxStyle.DropDownList

            ' As on the VTT tab, the Controls.Add calls below target whichever page this SelectTab
            ' call leaves selected.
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
            TabCtrl.SelectedTab.Controls.Add(cmbOrdReqCode)
            TabCtrl.SelectedTab.Controls.Add(lblOrderStatus)
            TabCtrl.SelectedTab.Controls.Add(lblbroker_o_id)
            TabCtrl.SelectedTab.Controls.Add(lblInstrument)
            TabCtrl.SelectedTab.Controls.Add(lblRequestorCode)
            TabCtrl.SelectedTab.Controls.Add(grbOrderDetail)
            TabCtrl.SelectedTab.Controls.Add(lblOrderTotRow)
            grOrders.AllowUserToOrderColumns = True
            ' FillOrderStatus must have supplied at least one entry, or this line throws and the
            ' columns are never built.
            cmbOrderStatus.SelectedIndex = 0
            grOrders.MultiSelect = False
            ' The image column is added first, so it is the leftmost column unless a saved layout
            ' or the user reorders the columns.
            Dim newcol As New DataGridViewImageColumn()
            newcol.Name = "Expand"
            grOrders.Columns.Add(newcol)
            grOrders.Columns.Add(m_BuySell, m_BuySell)
            grOrders.Columns.Add(m_Qty, m_Qty)
            grOrders.Columns.Add(m_AtMarket, m_AtMarket)
            ' "Product" and "MTFFlag" are keyed by literal strings, so later lookups must use
            ' exactly these spellings.
            grOrders.Columns.Add("Product", "Product")
            grOrders.Columns("Product").Width = 30
            grOrders.Columns.Add(m_Rate, m_Rate)
            grOrders.Columns.Add(m_WithSL, m_WithSL)
            grOrders.Columns.Add(m_TriggerRate, m_TriggerRate)
            grOrders.Columns.Add(m_SLTriggered, m_SLTriggered)
            grOrders.Columns.Add(m_TradedQty, m_TradedQty)
            grOrders.Columns.Add(m_AvgTradedRate, m_AvgTradedRate)
            grOrders.Columns.Add(m_Status, m_Status)
            grOrders.Columns.Add(m_SMOSLLimitRate, m_SMOSLLimitRate)
            grOrders.Columns.Add(m_SMOSLTriggerRate, m_SMOSLTriggerRate)
            grOrders.Columns.Add(m_SMOProfitRate, m_SMOProfitRate)
            grOrders.Columns.Add(m_SMOTrailingSL, m_SMOTrailingSL)
            grOrders.Columns.Add(m_RejectReason, m_RejectReason)
            grOrders.Columns.Add(m_PendingQty, m_PendingQty)
            grOrders.Columns.Add(m_BrokerOrderID, m_BrokerOrderID)
            grOrders.Columns.Add(m_ExchangeOrderID, m_ExchangeOrderID)
            grOrders.Columns.Add(m_LastExchangeTime, m_LastExchangeTime)
            ' For DateTime cell values this shows 14:05:09 as "02-05-09 PM", in 12-hour form with
            ' AM/PM. A value stored as text is displayed unchanged.
            grOrders.Columns(m_LastExchangeTime).DefaultCellStyle.Format = "hh-mm-ss tt"

            grOrders.Columns.Add(m_OrderRequesterCode, m_OrderRequesterCode)
            grOrders.Columns.Add(m_OrderValidity, m_OrderValidity)
            grOrders.Columns.Add(m_OrderValidityDate, m_OrderValidityDate)
            grOrders.Columns.Add(m_LocalOrderID, m_LocalOrderID)
            grOrders.Columns.Add(m_UniqueOrderID, m_UniqueOrderID)
            ' MTFFlag is read-only and hidden, but it still carries the popup menu and can be
            ' shown through a saved layout.
            grOrders.Columns.Add("MTFFlag", "MTFFlag")
            grOrders.Columns("MTFFlag").Width = 30
            grOrders.Columns("MTFFlag").ReadOnly = True
            grOrders.Columns("MTFFlag").Visible = False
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
            grOrders.Columns(m_RejectReason).Width = 100
            grOrders.Columns(m_PendingQty).Width = 40
            grOrders.Columns(m_OrderRequesterCode).Width = 50
            grOrders.Columns(m_OrderValidity).Width = 50
            grOrders.Columns(m_OrderValidityDate).Width = 50
            grOrders.Columns(m_LocalOrderID).Visible = False
            grOrders.Columns(m_UniqueOrderID).Visible = False
            grOrders.Columns(m_SMOSLLimitRate).Visible = True
            grOrders.Columns(m_Name).ContextMenuStrip = mnuPopUp
            grOrders.Columns(m_Rate).ContextMenuStrip = mnuPopUp
            grOrders.Columns(m_Qty).ContextMenuStrip = mnuPopUp
            grOrders.Columns(m_BuySell).ContextMenuStrip = mnuPopUp
            grOrders.Columns(m_Status).ContextMenuStrip = mnuPopUp
            grOrders.Columns(m_OrderValidity).ContextMenuStrip = mnuPopUp
            grOrders.Columns("Product").ContextMenuStrip = mnuPopUp
            grOrders.Columns("MTFFlag").ContextMenuStrip = mnuPopUp
            ' Mono's grid ignores a column's menu: the grid's own shows it.
            grOrders.ContextMenuStrip = mnuPopUp

            ' IDs always use "#0", whatever the setting, so 1234567 never appears as 1,234,567.
            FormatList = "Broker OrderID,Exchange OrderID"
            gridColorSetting(grOrders, FormatList, "#0")
            FormatList = "Qty,Traded Qty,Pending Qty"
            If GeneralSetting.FormatedColumnOfReport Then
                gridColorSetting(grOrders, FormatList, "#,##0")
            Else
                gridColorSetting(grOrders, FormatList, "#0")
            End If
            FormatList = "Rate,Trigger Rate,AvgTraded Rate"
            If GeneralSetting.FormatedColumnOfReport Then
                gridColorSetting(grOrders, FormatList, "#,##0.00")
            Else
                gridColorSetting(grOrders, FormatList, "#0.00")
            End If

            cmbOrderStatus.Width = 140
            cmbOrderExchange.Width = 60
            cmbOrderInstrument.Width = 50
            cmbOrdReqCode.Width = 100
            lblOrderStatus.Left = CInt(DisFromLeft)

            lblOrderStatus.Top = grOrders.Height + 5

            cmbOrderStatus.Left = lblOrderStatus.Left
            cmbOrderStatus.Top = lblOrderStatus.Top + lblOrderStatus.Height + 2
            lblbroker_o_id.Left = cmbOrderStatus.Left + cmbOrderStatus.Width + 4
            lblbroker_o_id.Top = lblOrderStatus.Top
            cmbOrderExchange.Left = lblbroker_o_id.Left
            cmbOrderExchange.Top = cmbOrderStatus.Top

            lblInstrument.Left = cmbOrderExchange.Left + cmbOrderExchange.Width + 5
            lblInstrument.Top = lblOrderStatus.Top
            cmbOrderInstrument.Left = lblInstrument.Left
            cmbOrderInstrument.Top = cmbOrderExchange.Top

            lblRequestorCode.Left = cmbOrderInstrument.Left + cmbOrderInstrument.Width + 5
            lblRequestorCode.Top = lblOrderStatus.Top
            cmbOrdReqCode.Left = lblRequestorCode.Left
            cmbOrdReqCode.Top = cmbOrderExchange.Top
            cmbOrdReqCode.DropDownStyle = ComboBoxStyle.DropDownList

            ' The buttons are chained right to left from Save, and each Left uses the Left of the
            ' previous button, so these assignments must keep this order. With a tab 800 px wide
            ' and 75 px buttons, Save lands at 715, Cancel All at 635, Cancel at 555, Modify at
            ' 475 and Refresh at 395.
            btnSaveOReport.Left = TabCtrl.Width - btnSaveOReport.Width - 10
            ' Refresh takes the instrument combo's top, and each later button copies the top of
            ' the one before, so all five share one row.
            btnUpdateOrders.Top = cmbOrderInstrument.Top
            btnCancelAll.Left = btnSaveOReport.Left - btnCancelAll.Width - 5
            btnModifyOrder.Top = btnUpdateOrders.Top

            btnCancelOrder.Left = btnCancelAll.Left - btnCancelOrder.Width - 5
            btnCancelOrder.Top = btnModifyOrder.Top
            btnModifyOrder.Left = btnCancelOrder.Left - btnModifyOrder.Width - 5
            btnCancelAll.Top = btnCancelOrder.Top

            btnUpdateOrders.Left = btnModifyOrder.Left - btnUpdateOrders.Width - 5
            btnSaveOReport.Top = btnCancelAll.Top
            ' The row-count label starts blank on this tab, unlike the VTT tab's "Tot Rows : 0".
            ' It is right-aligned and shares the filter labels' top.
            lblOrderTotRow.Text = ""
            lblOrderTotRow.TextAlign = ContentAlignment.MiddleRight
            lblOrderTotRow.AutoSize = True
            lblOrderTotRow.Top = lblOrderStatus.Top
            lblOrderTotRow.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            lblOrderStatus.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            lblbroker_o_id.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            lblInstrument.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            lblRequestorCode.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            lblHelp.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            cmbOrderStatus.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            cmbOrdReqCode.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom

            ' Same role rule as the VTT tab: Client users get no requestor-code filter.
            If GlobalParam.UserRole = UserRole.Client Then
                lblRequestorCode.Visible = False
                cmbOrdReqCode.Visible = False
            Else
                lblRequestorCode.Visible = True
                cmbOrdReqCode.Visible = True
            End If

            ' This tab reads OrderGrid.XML, separate from the VTT tab's OrderGridVTT.XML, so the
            ' two grids keep independent saved layouts.
            If My.Computer.FileSystem.FileExists(SettingsFolder + "\" + "OrderGrid" + ".XML") Then
                LoadConfiguration(grOrders, SettingsFolder + "\" + "OrderGrid" + ".XML")

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares grOrdersGTTSIP for CreateOrderGridVTTandSIP. Users cannot edit cells or add, delete
    ''' or resize rows, row headers are off and rows are 18 px tall. It also adds the first four
    ''' columns, which the tab builder then extends.
    ''' </summary>
    Private Sub CreateOrderDetailBoxVTT()
        Dim FormatList As String = ""
        Try
            grOrdersGTTSIP.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.[False]
            grOrdersGTTSIP.DefaultCellStyle.WrapMode = DataGridViewTriState.[False]
            ' With EditProgrammatically, cells change only through code, never by the user typing
            ' into them.
            grOrdersGTTSIP.EditMode = DataGridViewEditMode.EditProgrammatically
            grOrdersGTTSIP.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            grOrdersGTTSIP.AllowUserToAddRows = False
            grOrdersGTTSIP.AllowUserToDeleteRows = False
            grOrdersGTTSIP.AllowUserToResizeRows = False
            grOrdersGTTSIP.RowHeadersVisible = False
            grOrdersGTTSIP.RowTemplate.Height = 18

            ' This is the only place the VTT grid gets its m_Name column, which the tab builder
            ' later looks up to attach mnuPopUp.
            grOrdersGTTSIP.Columns.Add(m_Name, m_Name)
            grOrdersGTTSIP.Columns.Add(m_BuySell, m_BuySell)
            grOrdersGTTSIP.Columns.Add(m_Qty, m_Qty)
            grOrdersGTTSIP.Columns.Add(m_Rate, m_Rate)
            grOrdersGTTSIP.Columns(m_BuySell).Width = 30
            grOrdersGTTSIP.Columns(m_Qty).Width = 50
            grOrdersGTTSIP.Columns(m_Rate).Width = 50
            FormatList = m_Qty
            ' Quantity and rate use the ungrouped formats here, whatever GeneralSetting says. The
            ' tab builder applies its own formats afterwards.
            gridColorSetting(grOrdersGTTSIP, FormatList, "#0")
            FormatList = m_Rate
            gridColorSetting(grOrdersGTTSIP, FormatList, "#0.00")

            ' Starting from 475×180 and then taking off 10 and 35 leaves 465×145. That matches the
            ' size CreateOrderDetailBox gives grOrderDetail inside its group box.
            grOrdersGTTSIP.Height = 180
            grOrdersGTTSIP.Width = 475
            grOrdersGTTSIP.Height = grOrdersGTTSIP.Height - 35
            grOrdersGTTSIP.Width = grOrdersGTTSIP.Width - 10

            grOrdersGTTSIP.Visible = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds grbOrderDetail, a hidden group box holding a six-column detail grid, a Close button
    ''' and a message label. CreateOrderGrid calls it before placing the box on TabOrders.
    ''' </summary>
    Private Sub CreateOrderDetailBox()
        Dim FormatList As String = ""
        Try
            grOrderDetail.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.[False]
            grOrderDetail.DefaultCellStyle.WrapMode = DataGridViewTriState.[False]
            ' As with the VTT grid, the user cannot edit or add, delete or resize rows, and rows
            ' are a fixed 18 px.
            grOrderDetail.EditMode = DataGridViewEditMode.EditProgrammatically
            grOrderDetail.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            grOrderDetail.AllowUserToAddRows = False
            grOrderDetail.AllowUserToDeleteRows = False
            grOrderDetail.AllowUserToResizeRows = False
            grOrderDetail.RowHeadersVisible = False
            grOrderDetail.RowTemplate.Height = 18
            btnCloseOrderDetail.Text = "&Close"
            grOrderDetail.Columns.Add(m_ScripCode, m_ScripCode)
            grOrderDetail.Columns.Add(m_Name, m_Name)
            grOrderDetail.Columns.Add(m_BuySell, m_BuySell)
            grOrderDetail.Columns.Add(m_Qty, m_Qty)
            grOrderDetail.Columns.Add(m_Rate, m_Rate)
            grOrderDetail.Columns.Add(m_ExchangeOrderID, m_ExchangeOrderID)
            grOrderDetail.Columns(m_BuySell).Width = 30
            grOrderDetail.Columns(m_Qty).Width = 50
            grOrderDetail.Columns(m_Rate).Width = 50
            grOrderDetail.Columns(m_ExchangeOrderID).Width = 110

            ' The quantity and exchange order ID are shown as plain integers, and the rate with
            ' two decimals, with no thousands grouping regardless of the report setting.
            FormatList = "Qty,Exchange OrderID"
            gridColorSetting(grOrderDetail, FormatList, "#0")
            FormatList = m_Rate
            gridColorSetting(grOrderDetail, FormatList, "#0.00")

            grbOrderDetail.Controls.Add(grOrderDetail)
            grbOrderDetail.Controls.Add(btnCloseOrderDetail)
            grbOrderDetail.Controls.Add(lblMessage)
            ' Dock Fill sizes lblMessage to the group box's whole client area, so the Left and Top
            ' values below do not apply to it.
            lblMessage.Dock = DockStyle.Fill
            ' The box is 475×180 at (20, 10). The grid sits at (5, 7) at 465×145, leaving 35 px
            ' beneath it for the Close button at left 375 and top 153.
            grOrderDetail.Left = 5
            grOrderDetail.Top = 7
            grbOrderDetail.Top = 10
            grbOrderDetail.Left = 20
            grbOrderDetail.Height = 180
            grbOrderDetail.Width = 475
            grOrderDetail.Height = grbOrderDetail.Height - 35
            grOrderDetail.Width = grbOrderDetail.Width - 10
            btnCloseOrderDetail.Left = grbOrderDetail.Width - 100
            btnCloseOrderDetail.Top = grOrderDetail.Height + 8

            grbOrderDetail.Visible = False
            ' The message text comes from getMessage once, when the box is built.
            lblMessage.Text = getMessage()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
