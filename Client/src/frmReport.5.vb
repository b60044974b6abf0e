' Builds the controls on several tabs of the report form at runtime. These are a net-position grid
' with buttons and exchange and instrument filters, a fixed fourteen-row margin summary, a
' read-only activity log box, and an equity holdings grid with a hidden commodity grid in the same
' place. Each builder calls TabCtrl.SelectTab and then adds controls to TabCtrl.SelectedTab, so
' selection must come first and each call leaves its own tab selected. Grids get shared setup from
' SetGridCommon, columns keyed by shared name fields, and number formats from gridColorSetting
' using comma-separated lists. Controls are placed in chains from the right or bottom edge of the
' control before them, and any exception is passed to ErrorLog, leaving the rest of that tab
' unset.
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lays out the net-position tab: the grid, three buttons in a row under it, Exchange and
    ''' Instrument captions with their combos to the right, and a row counter under the buttons. The
    ''' two captions are local labels that live only as children of the tab page.
    ''' </summary>
    Private Sub CreateNetPositionGrid()
        Dim str As String
        Dim lblExch As New Label
        Dim lblScripCode As New Label
        Dim lblInstrument As New Label
        Try
            lblExch.AutoSize = True
            lblScripCode.AutoSize = True
            lblInstrument.AutoSize = True
            lblExch.Text = "Exchange"
            lblInstrument.Name = "lblInstrument"
            lblInstrument.Text = "Instrument"
            ' The ampersands make R, Q and S the access keys of the three buttons.
            btnUpdateNetPosition.Text = "&Refresh" : btnSquareOff.Text = "S&quare Off" : btnSaveNetPReport.Text = "&Save"
            lblNetTotRow.Text = "Tot Rows : 0"
            lblNetTotRow.AutoSize = True
            lblNetTotRow.BorderStyle = BorderStyle.FixedSingle
            SetGridCommon(grNetPos)
            ' Set after SetGridCommon, so this value holds over whatever the shared setup chose,
            ' and the grid keeps its blank new-row line at the bottom.
            grNetPos.AllowUserToAddRows = True

            ' The filter combos get their items from the shared helpers; this method only sizes
            ' and places them.
            SetExchComboBox(cmbNetPosExchange)
            SetInstrumentComboBox(cmbNetPosInstrument)

            grNetPos.ColumnHeadersDefaultCellStyle.WrapMode = Windows.Forms.DataGridViewTriState.False
            grNetPos.DefaultCellStyle.WrapMode = Windows.Forms.DataGridViewTriState.False
            ' SelectTab must run before the Adds below, because each control goes to whichever
            ' page is selected at that moment.
            TabCtrl.SelectTab("TabNetPositions")
            TabCtrl.SelectedTab.Controls.Add(grNetPos)
            TabCtrl.SelectedTab.Controls.Add(btnUpdateNetPosition)
            TabCtrl.SelectedTab.Controls.Add(btnSquareOff)
            TabCtrl.SelectedTab.Controls.Add(btnSaveNetPReport)
            TabCtrl.SelectedTab.Controls.Add(lblExch)
            TabCtrl.SelectedTab.Controls.Add(lblInstrument)
            TabCtrl.SelectedTab.Controls.Add(cmbNetPosExchange)
            TabCtrl.SelectedTab.Controls.Add(cmbNetPosInstrument)
            TabCtrl.SelectedTab.Controls.Add(lblNetTotRow)

            grNetPos.AllowUserToOrderColumns = True
            grNetPos.MultiSelect = False
            ' Each column uses one string as both name and header, so grNetPos.Columns(m_TT) and
            ' the similar lookups below find it by that name.
            grNetPos.Columns.Add(m_TT, m_TT)
            grNetPos.Columns.Add(m_BuyQty, m_BuyQty)
            grNetPos.Columns.Add(m_AvgBuyRate, m_AvgBuyRate)
            grNetPos.Columns.Add(m_BuyValue, m_BuyValue)
            grNetPos.Columns.Add(m_SellQty, m_SellQty)
            grNetPos.Columns.Add(m_AvgSellRate, m_AvgSellRate)
            grNetPos.Columns.Add(m_SellValue, m_SellValue)
            grNetPos.Columns.Add(m_NetQty, m_NetQty)
            grNetPos.Columns.Add(m_BookedPL, m_BookedPL)
            grNetPos.Columns.Add(m_MtmPL, m_MtmPL)
            grNetPos.Columns.Add(m_CurrRate, m_CurrRate)
            ' Widths are in pixels and looked up by name, so their order need not match the Add
            ' order, as the sell value and average sell rate lines show.
            grNetPos.Columns(m_TT).Width = 20
            grNetPos.Columns(m_BuyQty).Width = 60
            grNetPos.Columns(m_AvgBuyRate).Width = 60
            grNetPos.Columns(m_BuyValue).Width = 60
            grNetPos.Columns(m_SellQty).Width = 50
            grNetPos.Columns(m_SellValue).Width = 60
            grNetPos.Columns(m_AvgSellRate).Width = 60
            grNetPos.Columns(m_NetQty).Width = 60
            grNetPos.Columns(m_BookedPL).Width = 60
            grNetPos.Columns(m_MtmPL).Width = 60
            grNetPos.Columns(m_CurrRate).Width = 60
            ' Buttons start five pixels past the grid's height and the Exchange caption one pixel
            ' past it, so the caption sits slightly above the buttons and its combo just under the
            ' caption.
            btnUpdateNetPosition.Top = grNetPos.Height + 5
            lblExch.Top = grNetPos.Height + 1

            ' Quantities and values use the format #,##0, so 12345.4 shows as 12,345. Rates and
            ' profit and loss use #,##0.00, so 12345.5 shows as 12,345.50.
            str = "Buy Qty,Sell Qty,Net Qty,Buy Value,Sell Value"
            gridColorSetting(grNetPos, str, "#,##0")
            str = "Avg Buy Rate,Avg Sell Rate"
            str = str & ",Booked PL,MtmPL,Current Rate"
            gridColorSetting(grNetPos, str, "#,##0.00")

            ' Buttons chain left to right with two-pixel gaps. If DisFromLeft were 10 and each
            ' button 75 wide, Refresh sits at 10, Square Off at 87 and Save at 164.
            btnUpdateNetPosition.Left = DisFromLeft
            btnSquareOff.Top = btnUpdateNetPosition.Top
            btnSquareOff.Left = btnUpdateNetPosition.Left + btnUpdateNetPosition.Width + 2
            btnSaveNetPReport.Top = btnSquareOff.Top
            btnSaveNetPReport.Left = btnSquareOff.Left + btnSquareOff.Width + 2
            ' The Exchange caption and the Exchange combo both start 180 pixels past Save's right
            ' edge, so they share a left edge. In the example that is 164 + 75 + 180 = 419.
            lblExch.Left = btnSaveNetPReport.Width + btnSaveNetPReport.Left + 180
            lblInstrument.Top = lblExch.Top
            lblInstrument.Left = lblExch.Left + lblExch.Width + 15
            ' Both combos are 60 wide. The Instrument combo then starts at 419 + 60 + 7 = 486 in
            ' the example, while the Instrument caption is placed from the Exchange caption's
            ' width plus 15.
            cmbNetPosExchange.Width = 60 : cmbNetPosInstrument.Width = 60
            cmbNetPosExchange.Top = lblExch.Top + lblExch.Height + 1
            cmbNetPosExchange.Left = btnSaveNetPReport.Width + btnSaveNetPReport.Left + 180
            cmbNetPosInstrument.Top = cmbNetPosExchange.Top
            cmbNetPosInstrument.Left = cmbNetPosExchange.Left + cmbNetPosExchange.Width + 7
            lblNetTotRow.Left = btnUpdateNetPosition.Left
            lblNetTotRow.Top = btnUpdateNetPosition.Top + btnUpdateNetPosition.Height + 3
            ' Left and bottom anchoring keeps these labels at a fixed distance from the tab's
            ' bottom edge when the form is resized.
            lblScripCode.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            lblExch.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            lblInstrument.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            lblNetTotRow.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the margin tab: a description and amount grid with fourteen fixed rows whose captions
    ''' are written here. The amount cells are not set here.
    ''' </summary>
    Private Sub CreateMarginGrid()
        Try
            btnUpdateMargin.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            btnUpdateMargin.BackColor = Color.Gainsboro
            btnUpdateMargin.Text = "&Update"
            SetGridCommon(grMargin)
            TabCtrl.SelectTab("TabMargin")
            TabCtrl.SelectedTab.Controls.Add(grMargin)
            TabCtrl.SelectedTab.Controls.Add(btnUpdateMargin)

            grMargin.ColumnHeadersDefaultCellStyle.WrapMode = Windows.Forms.DataGridViewTriState.False
            grMargin.DefaultCellStyle.WrapMode = Windows.Forms.DataGridViewTriState.False
            grMargin.Columns.Add(m_Description, m_Description)
            grMargin.Columns.Add(m_Amount, m_Amount)

            ' Adds fourteen rows at once, giving indices 0 to 13 that the captions and bold rows
            ' below address directly. Inserting or reordering a row means updating every index.
            grMargin.Rows.Add(14)
            grMargin.Rows(0).Cells(0).Value = "Ledger Balance"
            grMargin.Rows(1).Cells(0).Value = "Uncleared Cheques"
            grMargin.Rows(2).Cells(0).Value = "Undelivered Value"
            grMargin.Rows(3).Cells(0).Value = "No delivery Debit"
            grMargin.Rows(4).Cells(0).Value = "Options MtoM Loss"
            grMargin.Rows(5).Cells(0).Value = "Adjusted Ledger Balance(ALB)"
            grMargin.Rows(6).Cells(0).Value = "Cash received from customer"
            grMargin.Rows(7).Cells(0).Value = "Cash payout done to customer"
            grMargin.Rows(8).Cells(0).Value = "Additional Limits given"
            grMargin.Rows(9).Cells(0).Value = "Adjusted Holdings Value (AHV) Beginning Of Day (BoD)"
            grMargin.Rows(10).Cells(0).Value = "Gross Margin"
            grMargin.Rows(11).Cells(0).Value = "Mark To Market (MTM) profit/ loss on open positions"
            grMargin.Rows(12).Cells(0).Value = "Margin Blocked for Pending Orders"
            grMargin.Rows(13).Cells(0).Value = "Available margin for trading"

            ' A bold style built from the grid's own font goes to rows 5, 10 and 13: adjusted
            ' ledger balance, gross margin and available margin.
            Dim obCellStyle As New DataGridViewCellStyle
            obCellStyle.Font = New Drawing.Font(grMargin.Font, FontStyle.Bold)
            grMargin.Rows(5).DefaultCellStyle = obCellStyle
            grMargin.Rows(10).DefaultCellStyle = obCellStyle
            grMargin.Rows(13).DefaultCellStyle = obCellStyle

            ' Columns size to their displayed cells, and sorting is off on both columns, so a
            ' header click cannot reorder the rows the fixed indices rely on.
            grMargin.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
            grMargin.Columns(m_Description).SortMode = DataGridViewColumnSortMode.NotSortable
            grMargin.Columns(m_Amount).SortMode = DataGridViewColumnSortMode.NotSortable
            grMargin.BorderStyle = BorderStyle.None

            ' Amounts use #0.00, so 1500 shows as 1500.00 with no thousands separator.
            Dim str As String = "Amount,"
            gridColorSetting(grMargin, str, "#0.00")
            ' The button is placed DisFrombottom pixels above the height of tabMargin, not of
            ' TabCtrl, and ten pixels from the left.
            btnUpdateMargin.Top = tabMargin.Height - DisFrombottom
            btnUpdateMargin.Left = 10
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the activity-log tab: a read-only multi-line text box filling most of the tab, a
    ''' Refresh button under it, and a From Date label that is placed and then hidden.
    ''' </summary>
    Private Sub CreateActivityLogGrid()
        Dim lblFromDate As New Label
        Try
            lblFromDate.AutoSize = True
            lblFromDate.Text = "From Date :"
            TabCtrl.SelectTab("TabActivityLog")
            TabCtrl.SelectedTab.Controls.Add(TxtHistoricalMessage)
            TabCtrl.SelectedTab.Controls.Add(lblFromDate)
            TabCtrl.SelectedTab.Controls.Add(btnShow)

            TxtHistoricalMessage.Top = 0 : TxtHistoricalMessage.Left = 0
            ' The box is 80 pixels shorter and 10 narrower than the tab control, which leaves room
            ' for the button below it.
            TxtHistoricalMessage.Height = TabCtrl.Height - 80
            TxtHistoricalMessage.Width = TabCtrl.Width - 10

            TxtHistoricalMessage.Multiline = True
            ' Read-only with a white background, so the box keeps the look of an editable field
            ' while blocking typing.
            TxtHistoricalMessage.ReadOnly = True
            TxtHistoricalMessage.BackColor = Color.White
            lblFromDate.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            btnShow.Text = "&Refresh"

            ' The button goes five pixels below the box, which puts it at TabCtrl.Height - 75 from
            ' the top of the page.
            btnShow.Top = TxtHistoricalMessage.Height + 5
            lblFromDate.Top = btnShow.Top : lblFromDate.Left = btnShow.Left + btnShow.Width + 10
            ' The RichTextBoxScrollBars value means TxtHistoricalMessage is a RichTextBox. Both
            ' horizontal and vertical bars are requested when the text needs them.
            btnShow.Left = DisFromLeft : TxtHistoricalMessage.ScrollBars = RichTextBoxScrollBars.Both
            ' The label gets its position but stays hidden until other code shows it.
            lblFromDate.Hide()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the commodity holdings grid on the page passed in, then copies grHoldings' size and
    ''' location. It must therefore run after grHoldings has its final top and height, which
    ''' CreateHoldingGrid arranges.
    ''' </summary>
    Private Sub CreateCommodityHoldingGrid(ByVal ActiveTabPage As TabPage)
        Dim str As String
        Try
            ' Every cell of this button column shows Square Off, because
            ' UseColumnTextForButtonValue uses the column Text rather than cell values. The
            ' buttons are dark red with white text.
            Dim objSquareOffColumn As New DataGridViewButtonColumn()
            objSquareOffColumn.Name = "SquareOff" : objSquareOffColumn.HeaderText = "Square Off" : objSquareOffColumn.Text = "Square Off"
            objSquareOffColumn.UseColumnTextForButtonValue = True
            objSquareOffColumn.DefaultCellStyle.BackColor = clrDARKRED : objSquareOffColumn.DefaultCellStyle.ForeColor = Color.White

            grHoldingsComm.Name = "grHoldingsComm"
            ActiveTabPage.Controls.Add(grHoldingsComm)

            grHoldingsComm.ColumnHeadersDefaultCellStyle.WrapMode = Windows.Forms.DataGridViewTriState.False
            grHoldingsComm.DefaultCellStyle.WrapMode = Windows.Forms.DataGridViewTriState.False
            grHoldingsComm.MultiSelect = False
            SetGridCommon(grHoldingsComm)

            grHoldingsComm.Columns.Add(m_ScripCode, m_ScripCode)
            grHoldingsComm.Columns.Add(m_Exch, m_Exch)
            grHoldingsComm.Columns.Add(m_Name, m_Name)
            ' The column keyed m_TotalQty is headed BOD Quantity, and the one keyed m_QtyToSell is
            ' headed with m_NetQty. Code must find these columns by key, not by header.
            grHoldingsComm.Columns.Add(m_TotalQty, "BOD Quantity")
            grHoldingsComm.Columns.Add(m_BoughtQty, m_BoughtQty)
            grHoldingsComm.Columns.Add(m_SoldQty, m_SoldQty)
            grHoldingsComm.Columns.Add(m_QtyToSell, m_NetQty)
            grHoldingsComm.Columns.Add(objSquareOffColumn)
            grHoldingsComm.Columns.Add(m_value, m_value)
            grHoldingsComm.Columns.Add(m_CurrRate, m_CurrRate)

            grHoldingsComm.Columns(m_ScripCode).Width = 75
            grHoldingsComm.Columns(m_Exch).Width = 25
            grHoldingsComm.Columns(m_Name).Width = 170
            grHoldingsComm.Columns(m_TotalQty).Width = 80
            grHoldingsComm.Columns(m_BoughtQty).Width = 60
            grHoldingsComm.Columns(m_SoldQty).Width = 60
            grHoldingsComm.Columns(m_value).Width = 100
            ' The button column is looked up by its Name, SquareOff, because it was added as an
            ' object rather than by name.
            grHoldingsComm.Columns(objSquareOffColumn.Name).Width = 75
            grHoldingsComm.Columns(m_CurrRate).Width = 80

            ' Quantities, code and value use #0, so 1234.6 shows as 1235. Only the current rate
            ' keeps two decimals.
            str = "Total Qty,Sold Qty,Bought Qty"
            str = str & ",Qty To Sell,Scrip Code,Value"
            gridColorSetting(grHoldingsComm, str, "#0")
            str = "Current Rate,"
            gridColorSetting(grHoldingsComm, str, "#0.00")

            ' Taking the equity grid's size and position makes the two grids overlay exactly, so
            ' either can be shown in the other's place.
            grHoldingsComm.Size = grHoldings.Size
            grHoldingsComm.Location = grHoldings.Location
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the holdings tab: a Holding For combo with Equity and Commodity, the equity grid with
    ''' square-off, info and chart columns, the overlaid commodity grid, and buttons and value
    ''' fields below.
    ''' </summary>
    Private Sub CreateHoldingGrid()
        Dim str As String = ""

        Try
            Dim objSquareOffColumnBse As New DataGridViewButtonColumn()
            Dim objSquareOffColumnNse As New DataGridViewButtonColumn()
            Dim objEInfoColumn As New DataGridViewImageColumn()
            Dim objHistoricalChartcolumn As New DataGridViewImageColumn()
            Dim objAtMktCheck As New DataGridViewCheckBoxColumn()

            ' Both items are appended on each call, and index 0 makes Equity the starting choice.
            ' DropDownList prevents typing other values.
            cmbHoldingExch.Name = "cmbHoldingExch" : cmbHoldingExch.Items.Add("Equity")
            cmbHoldingExch.Items.Add("Commodity") : cmbHoldingExch.DropDownStyle = ComboBoxStyle.DropDownList : cmbHoldingExch.SelectedIndex = 0

            ' A new button is assigned to btnExternalHolding each time this runs.
            btnExternalHolding = New Button : btnExternalHolding.Name = "btnExternalHolding"
            btnExternalHolding.Text = "External DP Details" : btnExternalHolding.Width = 120

            Dim lblCashShortHolding As New Label
            Dim lblCashLongHolding As New Label
            Dim lblDeriLongHolding As New Label
            Dim lblDeriShortHolding As New Label
            Dim lblTotHoldingValue As New Label
            Dim lblHoldFor As New Label
            lblTotHoldingValue.AutoSize = True : lblCashShortHolding.AutoSize = True : lblDeriLongHolding.AutoSize = True
            lblCashLongHolding.AutoSize = True : lblDeriShortHolding.AutoSize = True
            lblCashLongHolding.Name = "lblCashLongHolding" : lblCashShortHolding.Name = "lblCashShortHolding" : lblDeriLongHolding.Name = "lblDeriLongHolding"
            lblDeriShortHolding.Name = "lblDeriShortHolding" : lblCashLongHolding.Text = "Cash Long Value :" : lblCashShortHolding.Text = "Cash Short Value :"
            ' A doubled ampersand shows a literal & on a label, so the caption reads F&O instead
            ' of making O an access key.
            lblDeriShortHolding.Text = "F&&O Short Value :" : lblDeriLongHolding.Text = "F&&O Long Value :" : lblTotHoldingValue.Text = "Total Holding Value :"
            lblHoldTotRow.Text = "Tot Rows :0" : lblHoldFor.Text = "Holding For :" : lblHoldFor.AutoSize = True : lblHoldTotRow.AutoSize = True
            lblHoldTotRow.BorderStyle = BorderStyle.FixedSingle
            btnUpdateHoldings.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            btnUpdateHoldings.BackColor = Color.Gainsboro : btnUpdateHoldings.Text = "&Update" : btnSaveHReport.Text = "&Save"

            SetGridCommon(grHoldings)

            TabCtrl.SelectTab("TabHoldings")
            grHoldings.ColumnHeadersDefaultCellStyle.WrapMode = Windows.Forms.DataGridViewTriState.False
            grHoldings.DefaultCellStyle.WrapMode = Windows.Forms.DataGridViewTriState.False

            ' The two square-off columns share the header Square Off In. They differ by Name and
            ' by the BSE or NSE text on their buttons.
            objSquareOffColumnBse.Name = m_SellInBse : objSquareOffColumnBse.HeaderText = "Square Off In" : objSquareOffColumnBse.Text = "BSE"
            objSquareOffColumnNse.Name = m_SellInNse : objSquareOffColumnNse.HeaderText = "Square Off In" : objSquareOffColumnNse.Text = "NSE"
            objSquareOffColumnBse.UseColumnTextForButtonValue = True : objSquareOffColumnNse.UseColumnTextForButtonValue = True
            objSquareOffColumnBse.DefaultCellStyle.BackColor = clrDARKRED : objSquareOffColumnBse.DefaultCellStyle.ForeColor = Color.White
            objSquareOffColumnNse.DefaultCellStyle.BackColor = clrDARKRED : objSquareOffColumnNse.DefaultCellStyle.ForeColor = Color.White
            ' Each image column shows one ImageList1 image (index 1 or 2) in every row. ImageList1
            ' needs at least three images, or this line throws and the rest of the tab is skipped.
            objEInfoColumn.Name = m_EIcon : objEInfoColumn.HeaderText = m_EIcon : objEInfoColumn.Image = ImageList1.Images.Item(1)
            objHistoricalChartcolumn.Name = m_HistoricalChart : objHistoricalChartcolumn.HeaderText = m_HistoricalChart : objHistoricalChartcolumn.Image = ImageList1.Images.Item(2)
            ' A checked cell in this column holds 1 rather than True. The column is hidden further
            ' down, but its values can still be read in code.
            objAtMktCheck.Name = m_AtMkt : objAtMktCheck.HeaderText = m_AtMkt : objAtMktCheck.TrueValue = 1
            TabCtrl.SelectedTab.Controls.Add(lblHoldFor)
            TabCtrl.SelectedTab.Controls.Add(cmbHoldingExch)
            TabCtrl.SelectedTab.Controls.Add(grHoldings)
            TabCtrl.SelectedTab.Controls.Add(btnUpdateHoldings)
            TabCtrl.SelectedTab.Controls.Add(btnGetRates)
            TabCtrl.SelectedTab.Controls.Add(btnSaveHReport)
            TabCtrl.SelectedTab.Controls.Add(lblTotHoldingValue)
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
            ' The order of these Adds is the display order. The m_QtyToSell column is headed with
            ' m_NetQty and the m_TotalQty column with BOD Qty, so look them up by key.
            grHoldings.Columns.Add(m_BseCode, m_BseCode) : grHoldings.Columns.Add(m_NseCode, m_NseCode) : grHoldings.Columns.Add(m_Name, m_Name)
            grHoldings.Columns.Add(m_Haircut, m_Haircut) : grHoldings.Columns.Add(m_TotalQty, "BOD Qty") : grHoldings.Columns.Add(m_BoughtQty, m_BoughtQty)
            grHoldings.Columns.Add(m_SoldQty, m_SoldQty) : grHoldings.Columns.Add(m_QtyToSell, m_NetQty) : grHoldings.Columns.Add(objSquareOffColumnBse)
            grHoldings.Columns.Add(objSquareOffColumnNse) : grHoldings.Columns.Add(m_value, m_value) : grHoldings.Columns.Add(objAtMktCheck)
            grHoldings.Columns.Add(m_BseRate, m_BseRate) : grHoldings.Columns.Add(m_NseRate, m_NseRate) : grHoldings.Columns.Add(objEInfoColumn) : grHoldings.Columns.Add(objHistoricalChartcolumn)
            grHoldings.Columns(m_BseCode).Width = 60 : grHoldings.Columns(m_NseCode).Width = 60 : grHoldings.Columns(m_Name).Width = 100
            grHoldings.Columns(m_Haircut).Width = 40 : grHoldings.Columns(m_TotalQty).Width = 60 : grHoldings.Columns(m_BoughtQty).Width = 60 : grHoldings.Columns(m_SoldQty).Width = 60
            grHoldings.Columns(m_QtyToSell).Width = 60 : grHoldings.Columns(m_SellInBse).Width = 75 : grHoldings.Columns(m_SellInNse).Width = 75 : grHoldings.Columns(m_value).Width = 60
            grHoldings.Columns(m_AtMkt).Width = 40 : grHoldings.Columns(m_BseRate).Width = 60 : grHoldings.Columns(m_NseRate).Width = 60 : grHoldings.Columns(m_EIcon).Width = 50
            grHoldings.Columns(m_HistoricalChart).Width = 50 : grHoldings.Columns(m_AtMkt).Visible = False
            grHoldings.MultiSelect = False
            str = "Total Qty,Sold Qty,Bought Qty"
            str = str & ",Qty To Sell,Nse Code,Bse Code,Value"
            gridColorSetting(grHoldings, str, "#0")
            ' BSE and NSE rates use #0.00, while quantities, codes and value above use whole
            ' numbers.
            str = "BSERate,NSERate,"
            gridColorSetting(grHoldings, str, "#0.00")
            btnGetRates.Text = "&Get Rates"
            ' Assigning the number 0 to Text relies on implicit conversion to the string 0. The
            ' total holding box is read-only, so users cannot edit it.
            atbholding.Text = 0 : mlblCashShortHolding.Text = 0 : mlblCashLongHolding.Text = 0 : mlblDeriShortHolding.Text = 0 : mlblDeriLongHolding.Text = 0
            atbholding.ReadOnly = True
            ' The Holding For caption sits at 2,5, and the 80-pixel combo sits two pixels to its
            ' right near the top of the tab.
            lblHoldFor.Top = 5 : lblHoldFor.Left = 2 : cmbHoldingExch.Top = 2 : cmbHoldingExch.Left = lblHoldFor.Width + lblHoldFor.Left + 2 : cmbHoldingExch.Width = 80
            ' The grid moves below the combo and shrinks by the same amount. With the combo at Top
            ' 2 and 21 high, the grid moves to 25 and loses 25 pixels of height, so its bottom
            ' edge does not move further down.
            grHoldings.Top = cmbHoldingExch.Top + cmbHoldingExch.Height + 2
            grHoldings.Height = grHoldings.Height - (cmbHoldingExch.Top + cmbHoldingExch.Height + 2)
            ' Called only at this point so the commodity grid copies the shifted grid's size and
            ' location. It then starts hidden, matching the Equity selection.
            CreateCommodityHoldingGrid(TabCtrl.SelectedTab)
            grHoldingsComm.Visible = False
            ' Update sits two pixels under the grid at left 25, Get Rates 8 pixels to its right,
            ' Save under Get Rates, and the row counter under Update.
            btnUpdateHoldings.Top = grHoldings.Height + grHoldings.Top + 2
            btnUpdateHoldings.Left = 25
            lblHoldTotRow.Left = btnUpdateHoldings.Left
            lblHoldTotRow.Top = btnUpdateHoldings.Top + btnUpdateHoldings.Height + 4
            btnGetRates.Top = btnUpdateHoldings.Top : btnGetRates.Left = btnUpdateHoldings.Left + btnUpdateHoldings.Width + 8
            btnSaveHReport.Top = btnGetRates.Top + btnGetRates.Height + 2
            btnSaveHReport.Left = btnGetRates.Left
            ' The value fields form two lines to the right of Get Rates. Cash short and long are
            ' on the first line, and F&O short and long, total holding and the external button are
            ' on the second, 12 pixels lower. Each caption is followed 3 pixels later by its value
            ' control.
            lblCashShortHolding.Top = grHoldings.Height + grHoldings.Top + 4
            lblCashShortHolding.Left = btnGetRates.Left + btnGetRates.Width + 6
            mlblCashShortHolding.Top = lblCashShortHolding.Top : mlblCashShortHolding.Left = lblCashShortHolding.Left + lblCashShortHolding.Width + 3 : mlblCashShortHolding.Width = 80
            lblCashLongHolding.Top = lblCashShortHolding.Top : lblCashLongHolding.Left = mlblCashShortHolding.Left + mlblCashShortHolding.Width + 8
            mlblCashLongHolding.Top = lblCashLongHolding.Top : mlblCashLongHolding.Left = lblCashLongHolding.Left + lblCashLongHolding.Width + 3 : mlblCashLongHolding.Width = 85
            lblDeriShortHolding.Top = lblCashShortHolding.Top + lblCashShortHolding.Height + 12 : lblDeriShortHolding.Left = lblCashShortHolding.Left
            mlblDeriShortHolding.Top = lblDeriShortHolding.Top : mlblDeriShortHolding.Left = lblDeriShortHolding.Left + lblDeriShortHolding.Width + 3 : mlblDeriShortHolding.Width = 85
            lblDeriLongHolding.Top = lblDeriShortHolding.Top : lblDeriLongHolding.Left = mlblDeriShortHolding.Left + mlblDeriShortHolding.Width + 8
            mlblDeriLongHolding.Top = lblDeriLongHolding.Top : mlblDeriLongHolding.Left = lblDeriLongHolding.Left + lblDeriLongHolding.Width + 3 : mlblDeriLongHolding.Width = 85
            mlblCashShortHolding.BackColor = Color.Transparent : mlblCashLongHolding.BackColor = Color.Transparent : mlblDeriLongHolding.BackColor = Color.Transparent
            mlblDeriShortHolding.BackColor = Color.Transparent : atbholding.BackColor = Color.White
            lblTotHoldingValue.Top = lblDeriLongHolding.Top : lblTotHoldingValue.Left = mlblDeriLongHolding.Left + mlblDeriLongHolding.Width + 8 : atbholding.Width = 85
            atbholding.Left = lblTotHoldingValue.Left + lblTotHoldingValue.Width + 3 : atbholding.Top = lblTotHoldingValue.Top - 2
            btnExternalHolding.Left = atbholding.Left + atbholding.Width + 10 : btnExternalHolding.Top = atbholding.Top
            ' Left and bottom anchoring keeps the captions, row counter and external button at
            ' their distance from the tab's bottom when the form is resized.
            lblTotHoldingValue.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom : lblHoldTotRow.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            lblCashShortHolding.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom : lblDeriLongHolding.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            lblDeriShortHolding.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom : lblCashLongHolding.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            btnExternalHolding.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
