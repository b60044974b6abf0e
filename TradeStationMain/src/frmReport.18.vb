' Builds the report form's Holdings tab in code and runs the form's lifetime events.
' CreateHoldingGrid selects the Holdings page, adds the caption labels, the buttons, the value
' labels and grHoldings to it, and adds typed columns that are looked up later by their Name
' constants. It then places every control relative to the one before it, and builds the commodity
' and Non-POA grids hidden on the same page. The Load handler builds all tabs through other
' builders, sets IsLoadComplete, fills orders, trades and net positions, and then calls
' OtherSetting to anchor and colour buttons that the builders already created. Closing by the user
' and pressing Escape only hide the form, so one instance and its grid state persist.
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports Bidder.Bidder
Imports System.Web
Imports Newtonsoft.Json
Imports System.Net.Http
Imports CefSharp.WinForms.ChromiumWebBrowser
Imports CefSharp.WinForms
Imports ExcelFeed

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

#Region "Holding Constant"

#End Region


    'for holding grid
    Private Sub CreateHoldingGrid()
        ' Holds comma-separated header lists handed to gridColorSetting. It is reused for two
        ' passes with different number formats.
        Dim sMainCol As String = ""

        ' These six caption labels are locals. Later code can reach them only through the tab's
        ' Controls collection, which is why each is given a Name below. Their value counterparts
        ' (mlbl...) are form fields.
        Dim lblCashLongHolding As New Label
        Dim lblCashShortHolding As New Label
        Dim lblDeriLongHolding As New Label
        Dim lblDeriShortHolding As New Label
        Dim lblCurrLongHolding As New Label
        Dim lblCurrShortHolding As New Label

        Dim lblHoldingfor As New Label

        ' Special column types are built here and added to grHoldings as objects. Later lookups
        ' such as Columns(m_Exchange) work because each gets its Name from the matching constant.
        Dim exchcol As New DataGridViewButtonColumn
        Dim cmbexchange As New DataGridViewComboBoxColumn
        Dim mcm As New DataGridViewImageColumn
        Dim mChart As New DataGridViewImageColumn
        Dim Atmkt As New DataGridViewCheckBoxColumn

        Try
            cmbHoldingExch.Name = "cmbHoldingExch"
            cmbHoldingExch.Items.Add("Equity")
            cmbHoldingExch.Items.Add("Commodity")
            ' The "Non POA" entry exists only for a client-role user with g_IsNONPOAClient set;
            ' everyone else gets two entries. Items.Add appends, so running this method a second
            ' time would list each entry twice.
            If GlobalParam.UserRole = Module1.UserRole.Client AndAlso g_IsNONPOAClient = True Then cmbHoldingExch.Items.Add("Non POA")
            cmbHoldingExch.DropDownStyle = ComboBoxStyle.DropDownList
            ' Index 0 selects "Equity". DropDownList stops the user from typing a value outside
            ' these entries.
            cmbHoldingExch.SelectedIndex = 0


            btnExternalHolding = New Button
            btnExternalHolding.Name = "btnExternalHolding"
            btnExternalHolding.Text = "External DP Details"
            btnExternalHolding.Width = 120

            Dim lbltotalholding As New Label
            lbltotalholding.AutoSize = True

            lblCashLongHolding.AutoSize = True
            lblCashShortHolding.AutoSize = True
            lblDeriLongHolding.AutoSize = True
            lblDeriShortHolding.AutoSize = True
            lblCurrLongHolding.AutoSize = True
            lblCurrShortHolding.AutoSize = True
            lblCashLongHolding.Name = "lblCashLongHolding"
            lblCashShortHolding.Name = "lblCashShortHolding"
            lblDeriLongHolding.Name = "lblDeriLongHolding"
            lblDeriShortHolding.Name = "lblDeriShortHolding"
            lblCurrLongHolding.Name = "lblCurrLongHolding"
            lblCurrShortHolding.Name = "lblCurrShortHolding"
            lblCashLongHolding.Text = "Cash Long Value       :"
            lblCashShortHolding.Text = "Cash Short Value       :"
            ' In label text a single & marks a mnemonic, so "&&" is needed to show a literal
            ' ampersand ("F&O").
            lblDeriShortHolding.Text = "F&&O Short Value        :"
            lblDeriLongHolding.Text = "F&&O Long Value        :"
            lblCurrLongHolding.Text = "Currency Long Value :"
            lblCurrShortHolding.Text = "Currency Short Value :"
            lbltotalholding.Name = "lbltotalholding"
            lbltotalholding.Text = "Total Holding Value :"
            lblHoldTotRow.Text = "Tot Rows :0"
            lblHoldingfor.Text = "Holding For :"
            lblHoldingfor.AutoSize = True

            lblHoldTotRow.AutoSize = True
            lblHoldTotRow.BorderStyle = BorderStyle.FixedSingle

            ' AnchorStyles values are separate bit flags, so + here gives the same result as Or.
            btnUpdateHoldings.Anchor = AnchorStyles.Bottom + AnchorStyles.Left
            btnUpdateHoldings.BackColor = Color.Gainsboro
            btnUpdateHoldings.Text = "&Update"
            btnSaveHReport.Text = "&Save"

            btnTransfer.Anchor = AnchorStyles.Bottom + AnchorStyles.Left
            btnTransfer.BackColor = Color.Gainsboro
            btnTransfer.Text = "&Pledge"


            ' SelectTab makes TabCtrl.SelectedTab the Holdings page. Every
            ' SelectedTab.Controls.Add below depends on this and must stay after it.
            SetGridCommon(grHoldings)
            TabCtrl.SelectTab("TabHoldings")
            ' EditOnEnter lets the exchange combo and button cells respond on the first click
            ' instead of needing a click to enter edit mode.
            grHoldings.EditMode = DataGridViewEditMode.EditOnEnter
            grHoldings.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.False
            grHoldings.DefaultCellStyle.WrapMode = DataGridViewTriState.False
            cmbexchange.Name = m_Exchange
            cmbexchange.HeaderText = m_Exchange
            exchcol.Name = m_SellIn
            exchcol.HeaderText = "Square Off In"
            ' With UseColumnTextForButtonValue every row's button shows the same m_SquareOff
            ' caption, whatever the cell value is.
            exchcol.Text = m_SquareOff
            exchcol.UseColumnTextForButtonValue = True
            exchcol.DefaultCellStyle.BackColor = clrDARKRED
            exchcol.DefaultCellStyle.ForeColor = Color.White

            mcm.Name = m_EIcon
            mcm.HeaderText = m_EIcon
            ' Both images are read by fixed index. A missing index throws into the Catch below and
            ' leaves the page only partly built.
            mcm.Image = ImageList2.Images(0)

            mChart.Name = m_HistoricalChart
            mChart.HeaderText = m_HistoricalChart
            mChart.Image = ImageList1.Images(1)

            Atmkt.Name = m_AtMkt
            Atmkt.HeaderText = m_AtMkt
            ' A checked At Mkt cell reports the value 1 rather than True.
            Atmkt.TrueValue = 1
            TabCtrl.SelectedTab.Controls.Add(lblHoldingfor)
            TabCtrl.SelectedTab.Controls.Add(cmbHoldingExch)
            TabCtrl.SelectedTab.Controls.Add(grHoldings)
            TabCtrl.SelectedTab.Controls.Add(btnUpdateHoldings)
            TabCtrl.SelectedTab.Controls.Add(btnGetRates)
            TabCtrl.SelectedTab.Controls.Add(btnSaveHReport)
            TabCtrl.SelectedTab.Controls.Add(lbltotalholding)
            TabCtrl.SelectedTab.Controls.Add(atbholding)
            TabCtrl.SelectedTab.Controls.Add(lblHoldTotRow)
            TabCtrl.SelectedTab.Controls.Add(lblCashShortHolding)
            TabCtrl.SelectedTab.Controls.Add(lblCashLongHolding)
            TabCtrl.SelectedTab.Controls.Add(mlblCashShortHolding)
            TabCtrl.SelectedTab.Controls.Add(mlblCashLongHolding)
            TabCtrl.SelectedTab.Controls.Add(lblDeriShortHolding)
            TabCtrl.SelectedTab.Controls.Add(mlblDeriShortHolding)
            TabCtrl.SelectedTab.Controls.Add(lblDeriLongHolding)
            TabCtrl.SelectedTab.Controls.Add(mlblDeriLongHolding)
            TabCtrl.SelectedTab.Controls.Add(btnExternalHolding)
            TabCtrl.SelectedTab.Controls.Add(lblCurrShortHolding)
            TabCtrl.SelectedTab.Controls.Add(lblCurrLongHolding)
            TabCtrl.SelectedTab.Controls.Add(mlblCurrShortHolding)
            TabCtrl.SelectedTab.Controls.Add(mlblCurrLongHolding)
            TabCtrl.SelectedTab.Controls.Add(btnTransfer)
            ' Columns appear in the order they are added. Each is keyed by its Name constant, and
            ' the header text may differ from that key.
            grHoldings.Columns.Add(m_ScripCode, m_ScripCode)
            grHoldings.Columns(m_ScripCode).ReadOnly = True
            grHoldings.Columns(m_ScripCode).SortMode = DataGridViewColumnSortMode.NotSortable
            grHoldings.Columns.Add(m_ExchType, m_ExchType)
            grHoldings.Columns(m_ExchType).ReadOnly = True
            grHoldings.Columns.Add(m_Name, m_Name)
            grHoldings.Columns(m_Name).ReadOnly = True
            grHoldings.Columns.Add(m_Haircut, m_Haircut)
            grHoldings.Columns(m_Haircut).ReadOnly = True
            ' This column is keyed m_TotalQty but headed "BOD Qty". Likewise m_QtyToSell is headed
            ' with m_NetQty, so code must use the key constants, not the captions.
            grHoldings.Columns.Add(m_TotalQty, "BOD Qty")
            grHoldings.Columns(m_TotalQty).ReadOnly = True
            grHoldings.Columns(m_TotalQty).SortMode = DataGridViewColumnSortMode.NotSortable
            grHoldings.Columns.Add(m_BoughtQty, m_BoughtQty)
            grHoldings.Columns(m_BoughtQty).ReadOnly = True
            grHoldings.Columns(m_BoughtQty).SortMode = DataGridViewColumnSortMode.NotSortable
            grHoldings.Columns.Add(m_SoldQty, m_SoldQty)
            grHoldings.Columns(m_SoldQty).ReadOnly = True
            grHoldings.Columns(m_SoldQty).SortMode = DataGridViewColumnSortMode.NotSortable
            grHoldings.Columns.Add(m_QtyToSell, m_NetQty)
            grHoldings.Columns(m_QtyToSell).ReadOnly = True
            grHoldings.Columns(m_QtyToSell).SortMode = DataGridViewColumnSortMode.NotSortable
            grHoldings.Columns.Add(cmbexchange)
            grHoldings.Columns.Add(exchcol)
            grHoldings.Columns.Add(m_value, m_value)
            grHoldings.Columns(m_value).ReadOnly = True
            grHoldings.Columns.Add(Atmkt)
            grHoldings.Columns.Add(m_BseRate, m_BseRate)
            grHoldings.Columns(m_BseRate).ReadOnly = True
            grHoldings.Columns(m_BseRate).SortMode = DataGridViewColumnSortMode.NotSortable
            grHoldings.Columns.Add(m_NseRate, m_NseRate)
            grHoldings.Columns(m_NseRate).ReadOnly = True
            grHoldings.Columns(m_NseRate).SortMode = DataGridViewColumnSortMode.NotSortable
            grHoldings.Columns.Add(m_McxSxRate, m_McxSxRate)
            grHoldings.Columns(m_McxSxRate).ReadOnly = True
            grHoldings.Columns(m_McxSxRate).SortMode = DataGridViewColumnSortMode.NotSortable
            ' Hidden columns still exist, so their widths, set below, and any cell access by name
            ' keep working.
            grHoldings.Columns(m_McxSxRate).Visible = False
            grHoldings.Columns.Add(mcm)
            grHoldings.Columns(m_EIcon).Visible = False
            grHoldings.Columns.Add(mChart)


            grHoldings.Columns.Add(m_pledge, m_pledge)
            grHoldings.Columns(m_pledge).ReadOnly = True
            grHoldings.Columns(m_pledge).SortMode = DataGridViewColumnSortMode.NotSortable


            grHoldings.Columns(m_ScripCode).Width = 60
            grHoldings.Columns(m_ExchType).Width = 60
            grHoldings.Columns(m_Name).Width = 100
            grHoldings.Columns(m_Haircut).Width = 40
            grHoldings.Columns(m_TotalQty).Width = 60
            grHoldings.Columns(m_BoughtQty).Width = 60
            grHoldings.Columns(m_SoldQty).Width = 60
            grHoldings.Columns(m_QtyToSell).Width = 60
            grHoldings.Columns(m_Exchange).Width = 75
            grHoldings.Columns(m_SellIn).Width = 100
            grHoldings.Columns(m_value).Width = 60
            grHoldings.Columns(m_AtMkt).Width = 40
            grHoldings.Columns(m_BseRate).Width = 60
            grHoldings.Columns(m_NseRate).Width = 60
            grHoldings.Columns(m_McxSxRate).Width = 60
            grHoldings.Columns(m_EIcon).Width = 50
            grHoldings.Columns(m_HistoricalChart).Width = 50
            ' At Mkt is hidden only after its width is set. Its column stays in the grid for code
            ' that reads the 1/unchecked value.
            grHoldings.Columns(m_AtMkt).Visible = False

            btnSellAuthorize.Visible = False
            grHoldings.MultiSelect = False

            ' "#0" formats quantities and value with no decimals. The second pass uses "#0.00" for
            ' the exchange rates.
            sMainCol = "Total Qty,Traded/Total Sold Qty,Traded/Total Bought Qty"
            sMainCol = sMainCol & ",Qty To Sell,Scrip Code,Value"
            gridColorSetting(grHoldings, sMainCol, "#0")


            sMainCol = "BSERate,NSERate,Mcx-SxRate,"
            gridColorSetting(grHoldings, sMainCol, "#0.00")

            btnGetRates.Text = "&Get Rates"


            ' Assigning the number 0 to Text stores the string "0". All totals start at zero until
            ' data is loaded.
            atbholding.Text = 0
            mlblCashShortHolding.Text = 0
            mlblCashLongHolding.Text = 0
            mlblDeriShortHolding.Text = 0
            mlblDeriLongHolding.Text = 0
            mlblCurrLongHolding.Text = 0
            mlblCurrShortHolding.Text = 0

            atbholding.ReadOnly = True

            ' Layout flows from this label: each control is placed at the previous control's edge
            ' plus a small gap. For example, the combo's Left is the label's Width plus 2 plus 2.
            lblHoldingfor.Top = 5
            lblHoldingfor.Left = 2

            cmbHoldingExch.Top = 2
            cmbHoldingExch.Left = lblHoldingfor.Width + lblHoldingfor.Left + 2
            cmbHoldingExch.Width = 80

            ' The grid starts just under the combo and loses the combo's bottom plus 15 in height.
            ' For example, with a combo 21 high at Top 2, the grid's Top becomes 25 and its height
            ' drops by 38.
            grHoldings.Top = cmbHoldingExch.Top + cmbHoldingExch.Height + 2
            grHoldings.Height = grHoldings.Height - ((cmbHoldingExch.Top + cmbHoldingExch.Height) + 15)
            ' The commodity grid is placed on the same page and hidden, so the equity grid
            ' matching SelectedIndex 0 is the one seen first.
            CreateCommodityHoldingGrid(TabCtrl.SelectedTab)
            grHoldingsComm.Visible = False

            ' The summary forms two columns under the grid. Short values are at Left 5, with rows
            ' 10 pixels apart, and long values sit 100 pixels to the right of the short captions.
            lblCashShortHolding.Left = 5
            lblCashShortHolding.Top = grHoldings.Height + grHoldings.Top + 3
            mlblCashShortHolding.Left = lblCashShortHolding.Left + lblCashShortHolding.Width + 2
            mlblCashShortHolding.Top = lblCashShortHolding.Top
            lblDeriShortHolding.Left = lblCashShortHolding.Left
            lblDeriShortHolding.Top = lblCashShortHolding.Top + lblCashShortHolding.Height + 10
            mlblDeriShortHolding.Left = lblDeriShortHolding.Width + lblDeriShortHolding.Left
            mlblDeriShortHolding.Top = lblDeriShortHolding.Top

            lblCurrShortHolding.Left = lblCashShortHolding.Left
            lblCurrShortHolding.Top = lblDeriShortHolding.Top + lblDeriShortHolding.Height + 10
            mlblCurrShortHolding.Left = lblCurrShortHolding.Width + lblCurrShortHolding.Left
            mlblCurrShortHolding.Top = lblCurrShortHolding.Top

            ' Long captions start 100 pixels right of the short caption. For example, a short
            ' caption at Left 5 that is 130 wide puts the long column at 235.
            lblCashLongHolding.Left = lblCashShortHolding.Width + lblCashShortHolding.Left + 100
            lblCashLongHolding.Top = lblCashShortHolding.Top
            mlblCashLongHolding.Left = lblCashLongHolding.Left + lblCashLongHolding.Width + 2
            mlblCashLongHolding.Top = lblCashLongHolding.Top
            lblDeriLongHolding.Left = lblCashLongHolding.Left
            lblDeriLongHolding.Top = lblDeriShortHolding.Top
            mlblDeriLongHolding.Left = lblDeriLongHolding.Left + lblDeriLongHolding.Width + 2
            mlblDeriLongHolding.Top = lblDeriLongHolding.Top

            lblCurrLongHolding.Left = lblCashLongHolding.Left
            lblCurrLongHolding.Top = lblDeriLongHolding.Top + lblDeriLongHolding.Height + 10
            mlblCurrLongHolding.Left = lblCurrLongHolding.Left + lblCurrLongHolding.Width + 2
            mlblCurrLongHolding.Top = lblCurrLongHolding.Top

            ' The total sits another 100 pixels right of the long column, on the F&O row.
            lbltotalholding.Left = lblDeriLongHolding.Width + lblDeriLongHolding.Left + 100
            lbltotalholding.Top = lblDeriLongHolding.Top
            atbholding.Left = lbltotalholding.Left + lbltotalholding.Width + 2
            atbholding.Top = lbltotalholding.Top


            btnUpdateHoldings.Width = 120

            ' Positions count back from the tab's right edge. The row counter is 10 pixels inside
            ' it, and the Get Rates button sits 5 pixels to its left.
            lblHoldTotRow.Left = TabCtrl.Width - lblHoldTotRow.Width - 10
            lblHoldTotRow.Top = lblCashShortHolding.Top

            btnGetRates.Left = lblHoldTotRow.Left - btnGetRates.Width - 5
            btnGetRates.Top = lblCashShortHolding.Top

            btnSaveHReport.Left = btnGetRates.Left
            btnSaveHReport.Top = lblDeriShortHolding.Top

            ' This first placement uses the total caption's width. It is replaced further down by
            ' a second pass that uses the button's own width.
            btnUpdateHoldings.Left = btnGetRates.Left - lbltotalholding.Width - 5
            btnUpdateHoldings.Top = btnGetRates.Top

            btnExternalHolding.Left = btnUpdateHoldings.Left
            btnExternalHolding.Top = btnSaveHReport.Top


            mlblCashShortHolding.BackColor = Color.Transparent
            mlblCashLongHolding.BackColor = Color.Transparent
            mlblDeriLongHolding.BackColor = Color.Transparent
            mlblDeriShortHolding.BackColor = Color.Transparent
            mlblCurrShortHolding.BackColor = Color.Transparent
            mlblCurrLongHolding.BackColor = Color.Transparent
            atbholding.BackColor = Color.White


            ' Second right-to-left pass. For example, with TabCtrl 1000 wide, a row counter 70
            ' wide and Get Rates 75 wide, positions are 920 and 840, and Update goes to 840 − 120
            ' − 5 = 715. External DP then lines up under Update.
            lblHoldTotRow.Left = TabCtrl.Width - lblHoldTotRow.Width - 10
            btnGetRates.Left = lblHoldTotRow.Left - btnGetRates.Width - 5
            btnSaveHReport.Left = btnGetRates.Left
            btnUpdateHoldings.Left = btnGetRates.Left - btnUpdateHoldings.Width - 5
            btnExternalHolding.Left = btnUpdateHoldings.Left

            ' The Pledge button is shown only for the client role.
            If GlobalParam.UserRole = Module1.UserRole.Client Then
                btnTransfer.Visible = True
            Else
                btnTransfer.Visible = False
            End If

            btnTransfer.Width = 120

            ' The client code caption sits 65 pixels left of and 18 pixels above the total box,
            ' and the code box follows just to its right.
            lblclient.Left = atbholding.Left - 65
            lblclient.Top = atbholding.Top - 18
            quavotraClientCode.Top = lblclient.Top - 4
            quavotraClientCode.Left = lblclient.Width + lblclient.Left + 4
            ' Anchoring bottom-left keeps the summary captions at the bottom edge as the tab
            ' resizes. Their value labels are anchored in OtherSetting.
            lbltotalholding.Anchor = AnchorStyles.Bottom + AnchorStyles.Left
            lblHoldTotRow.Anchor = AnchorStyles.Bottom + AnchorStyles.Left
            lblCashShortHolding.Anchor = AnchorStyles.Bottom + AnchorStyles.Left
            lblDeriLongHolding.Anchor = AnchorStyles.Bottom + AnchorStyles.Left
            lblDeriShortHolding.Anchor = AnchorStyles.Bottom + AnchorStyles.Left
            lblCashLongHolding.Anchor = AnchorStyles.Bottom + AnchorStyles.Left
            lblCurrShortHolding.Anchor = AnchorStyles.Bottom + AnchorStyles.Left
            lblCurrLongHolding.Anchor = AnchorStyles.Bottom + AnchorStyles.Left
            btnExternalHolding.Anchor = AnchorStyles.Bottom + AnchorStyles.Left
            ' The commodity and Non-POA grids are built on this page and hidden right away, so
            ' only grHoldings is visible when the method ends.
            CreateCommodityHoldingGrid(TabCtrl.SelectedTab)
            grHoldingsComm.Visible = False
            CreateNonPOAHoldingGrid(TabCtrl.SelectedTab)
            grHoldingsNonPOA.Visible = False
            btnSellAuthorize.Visible = False
            btnTransfer.Width = 120
            If GlobalParam.UserRole = Module1.UserRole.Client Then
                btnTransfer.Visible = True
            Else
                btnTransfer.Visible = False
            End If
            ' Only the last Left assignment takes effect. The Pledge button ends up at x = 593, on
            ' the same row as Update.
            btnTransfer.Left = btnUpdateHoldings.Top + btnUpdateHoldings.Right
            btnTransfer.Top = btnUpdateHoldings.Top
            btnTransfer.Left = 593

        Catch ex As Exception
            ' Exceptions are logged and swallowed. Controls added before the failing step stay on
            ' the page with whatever layout they had reached.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Anchors and colours buttons from the order, trade, net position, holding and history tabs.
    ''' It runs from Load after every builder, because it touches controls those builders add to
    ''' their pages.
    ''' </summary>
    Private Sub OtherSetting()
        Try
            ' The total holding value reads right-aligned, like the numeric grid columns.
            atbholding.TextAlign = HorizontalAlignment.Right

            btnModifyOrder.Anchor = AnchorStyles.Bottom + AnchorStyles.Left
            btnCancelOrder.Anchor = AnchorStyles.Bottom + AnchorStyles.Left
            btnSaveOReport.Anchor = AnchorStyles.Bottom + AnchorStyles.Left
            btnUpdateOrders.Anchor = AnchorStyles.Bottom + AnchorStyles.Left
            btnUpdateTrades.Anchor = AnchorStyles.Bottom + AnchorStyles.Left
            btnSaveTReport.Anchor = AnchorStyles.Bottom + AnchorStyles.Left
            btnUpdateNetPosition.Anchor = AnchorStyles.Bottom + AnchorStyles.Left
            btnCancelAll.Anchor = AnchorStyles.Bottom + AnchorStyles.Left
            btnPositionConvert.Anchor = AnchorStyles.Bottom + AnchorStyles.Left
            btnSquareOffAll.Anchor = AnchorStyles.Bottom + AnchorStyles.Left
            btnTradesConvert.Anchor = AnchorStyles.Bottom + AnchorStyles.Left
            btnGetRates.Anchor = AnchorStyles.Bottom + AnchorStyles.Left
            btnSaveHReport.Anchor = AnchorStyles.Bottom + AnchorStyles.Left
            btnSaveNetPReport.Anchor = AnchorStyles.Bottom + AnchorStyles.Left
            atbholding.Anchor = AnchorStyles.Bottom + AnchorStyles.Left
            mlblCashShortHolding.Anchor = AnchorStyles.Bottom + AnchorStyles.Left
            mlblCashLongHolding.Anchor = AnchorStyles.Bottom + AnchorStyles.Left
            mlblDeriLongHolding.Anchor = AnchorStyles.Bottom + AnchorStyles.Left
            mlblDeriShortHolding.Anchor = AnchorStyles.Bottom + AnchorStyles.Left
            mlblCurrLongHolding.Anchor = AnchorStyles.Bottom + AnchorStyles.Left
            mlblCurrShortHolding.Anchor = AnchorStyles.Bottom + AnchorStyles.Left

            ' Anchored on all four sides, the history message box stretches with the tab, while
            ' the buttons stay pinned bottom-left.
            TxtHistoricalMessage.Anchor = AnchorStyles.Top + AnchorStyles.Bottom + AnchorStyles.Left + AnchorStyles.Right
            btnShow.Anchor = AnchorStyles.Bottom + AnchorStyles.Left

            btnModifyOrder.BackColor = Color.Gainsboro
            btnSaveOReport.BackColor = Color.Gainsboro
            btnUpdateOrders.BackColor = Color.Gainsboro
            btnUpdateTrades.BackColor = Color.Gainsboro
            btnSaveTReport.BackColor = Color.Gainsboro
            btnUpdateNetPosition.BackColor = Color.Gainsboro
            btnCancelOrder.BackColor = Color.Gainsboro
            btnCancelAll.BackColor = Color.Gainsboro
            btnGetRates.BackColor = Color.Gainsboro
            btnShow.BackColor = Color.Gainsboro

            btnSaveHReport.BackColor = Color.Gainsboro

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmReport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' A close by the user only hides the window; application exit or shutdown closes it.
            ' The hidden instance, with its grids and data, stays alive and can be shown again.
            If e.CloseReason = CloseReason.UserClosing Then
                e.Cancel = True
                Hide()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds every tab (each builder selects its own tab), then shows the books already in
    ''' memory and the broker's net positions; the fills wait for IsLoadComplete, so they run only
    ''' once the grids exist.
    ''' </summary>
    Private Sub frmReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Client mapping is refreshed before any grid is built or filled.
            UpdateMappClientInfo(g_ClientCode)
            IsLoadComplete = False
            CreateOrderGrid()
            CreateTradesGrid()
            CreateNetPositionGrid()
            CreateMarginGrid()
            CreateMarginGridForComm()
            CreateActivityLogGrid()
            CreateHoldingGridNewAPI()
            CreateOrderGridVTTandSIP()
            IsLoadComplete = True

            ' Orders, trades and net positions are filled here. The holding grid built above is
            ' not filled by this handler.
            FillOrderData()
            FillTradeData()
            FillNetPositionDataAPI()
            ' Runs last, so every button it anchors already exists on its tab.
            OtherSetting()
            ' Shows the global client code in the box placed beside the total holding value.
            quavotraClientCode.Text = g_ClientCode
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Escape closes the order detail box first and hides the window on the next press.
    ''' </summary>
    Private Sub frmReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' The form receives this only while it holds focus, or when KeyPreview is set;
            ' otherwise a focused child control takes the key.
            If e.KeyCode = Keys.Escape Then
                If grbOrderDetail.Visible = True Then
                    grbOrderDetail.Visible = False
                Else
                    Me.Hide()
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
