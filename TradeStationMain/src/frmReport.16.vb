' Builds the report form's Net Positions, Margin, Activity Log and commodity holdings views at run
' time, using controls the form already holds. Each builder either selects a tab by name through
' TabCtrl, so that TabCtrl.SelectedTab is the page it fills, or takes the page as an argument. It
' then adds the controls, defines the grid columns with their widths, read-only flags and number
' formats, and lays out the buttons and labels relative to the grid. Every builder catches any
' exception and hands it to ErrorLog, so a failure leaves its page half built rather than stopping
' the form. The two margin grids sit side by side, and the commodity holdings grid copies its size
' and position from grHoldings.
Imports Newtonsoft.Json
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lays out the Net Positions tab: a position grid filling most of the page, and in the strip
    ''' below it the segment and position-type filters, a row-count label and the Refresh, Save,
    ''' Square Off and Convert buttons, finishing with any saved grid layout.
    ''' </summary>
    Private Sub CreateNetPositionGrid()
        Try

            Dim lblSegment As New Label
            Dim lblNetType As New Label

            lblSegment.AutoSize = True
            lblNetType.AutoSize = True

            lblSegment.Text = "Segment"
            lblNetType.Text = "Position"
            btnUpdateNetPosition.Text = "&Refresh"
            btnSaveNetPReport.Text = "&Save"
            btnPositionConvert.Text = "Convert"
            btnPositionConvert.Name = "btnPositionConvert"
            btnSquareOffAll.Text = "S&quare Off"
            btnSquareOffAll.Name = "btnSquareOffAll"
            lblNetTotRow.Text = "Tot Rows : 0"
            lblNetTotRow.AutoSize = True
            lblNetTotRow.BorderStyle = BorderStyle.FixedSingle

            cmbNetPosSegment.Name = "cmbNetPosSegment"
            cmbNetPosSegment.DropDownStyle = ComboBoxStyle.DropDownList
            cmbNetPosSegment.Items.Add("All")
            cmbNetPosSegment.Items.Add("Equity")
            cmbNetPosSegment.Items.Add("F&O")
            cmbNetPosSegment.Items.Add("Currency")
            cmbNetPosSegment.Items.Add("Commodity")
            ' SelectedIndex 0 starts the filter on All, the first of the five entries just added,
            ' and the drop-down list style allows no free text.
            cmbNetPosSegment.SelectedIndex = 0

            SetNetPositionTypeComboBox(cmbNetPosType)
            ' The tab must be selected first, because every Controls.Add that follows targets
            ' whichever page is selected at that moment.
            TabCtrl.SelectTab("TabNetPositions")

            TabCtrl.SelectedTab.Controls.Add(grNetPos)
            TabCtrl.SelectedTab.Controls.Add(btnUpdateNetPosition)
            TabCtrl.SelectedTab.Controls.Add(btnSaveNetPReport)
            TabCtrl.SelectedTab.Controls.Add(btnPositionConvert)
            TabCtrl.SelectedTab.Controls.Add(btnSquareOffAll)
            TabCtrl.SelectedTab.Controls.Add(lblSegment)
            TabCtrl.SelectedTab.Controls.Add(lblNetType)
            TabCtrl.SelectedTab.Controls.Add(cmbNetPosSegment)
            TabCtrl.SelectedTab.Controls.Add(lblNetTotRow)
            TabCtrl.SelectedTab.Controls.Add(cmbNetPosType)

            grNetPos.AllowUserToOrderColumns = True
            grNetPos.MultiSelect = False
            grNetPos.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            grNetPos.AllowUserToAddRows = True
            grNetPos.AllowUserToDeleteRows = False
            grNetPos.AllowUserToResizeRows = False
            grNetPos.RowHeadersVisible = False

            grNetPos.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.[False]
            grNetPos.DefaultCellStyle.WrapMode = DataGridViewTriState.[False]
            grNetPos.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' The grid takes the tab's size less 80 pixels of height, which is the strip the
            ' filters and buttons are placed in below. Anchoring on all four sides makes the grid
            ' grow with the tab while that strip stays beneath it.
            grNetPos.Height = TabCtrl.Height - 80
            grNetPos.Width = TabCtrl.Width - 10
            grNetPos.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            grNetPos.RowTemplate.Height = 20
            grNetPos.Visible = True
            ' Clearing first means a second run rebuilds the same column set instead of appending
            ' a duplicate set after the first.
            grNetPos.Columns.Clear()

            ' Column 0 is an unbound check-box column named SquareOffAll. Column 1 is a combo-box
            ' column named and headed by m_Exchange, and it is explicitly left editable at the end
            ' of the read-only block below.
            Dim chk As DataGridViewCheckBoxColumn = New DataGridViewCheckBoxColumn()
            chk.FlatStyle = FlatStyle.Standard
            chk.Name = "SquareOffAll"


            Dim cmbColumn As New DataGridViewComboBoxColumn()
            cmbColumn.Name = m_Exchange
            cmbColumn.HeaderText = m_Exchange

            grNetPos.Columns.Add(chk)
            grNetPos.Columns.Add(cmbColumn)
            grNetPos.Columns.Add(m_Name, m_Name)
            grNetPos.Columns.Add(m_Series, m_Series)
            grNetPos.Columns.Add("Product", "Product")
            grNetPos.Columns.Add(m_TT, m_TT)
            grNetPos.Columns.Add(m_BodQty, m_BodQty)
            grNetPos.Columns.Add(m_Exch, m_Exch)
            ' The m_PrevRate column is headed BODRate, while the widths, flags and formats below
            ' still address it by its name m_PrevRate.
            grNetPos.Columns.Add(m_PrevRate, "BODRate")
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
            grNetPos.Columns.Add(m_segment, m_segment)
            grNetPos.Columns.Add(m_key, m_key)

            ' Product is given 60 here and 40 further down, and the later assignment is the one
            ' that takes effect.
            grNetPos.Columns.Item(m_Name).Width = 100
            grNetPos.Columns.Item(m_Series).Width = 40
            grNetPos.Columns.Item("Product").Width = 60
            grNetPos.Columns.Item(m_TT).Width = 30
            grNetPos.Columns.Item(m_BodQty).Width = 60
            grNetPos.Columns.Item(m_PrevRate).Width = 60
            grNetPos.Columns.Item(m_BuyQty).Width = 60
            grNetPos.Columns.Item(m_AvgBuyRate).Width = 60
            grNetPos.Columns.Item(m_BuyValue).Width = 60
            grNetPos.Columns.Item(m_SellQty).Width = 50
            grNetPos.Columns.Item(m_SellValue).Width = 60
            grNetPos.Columns.Item(m_AvgSellRate).Width = 60
            grNetPos.Columns.Item(m_NetQty).Width = 60
            grNetPos.Columns.Item(m_BookedPL).Width = 60
            grNetPos.Columns.Item(m_MtmPL).Width = 60
            grNetPos.Columns.Item(m_CurrRate).Width = 60
            grNetPos.Columns.Item("Product").Width = 40
            grNetPos.Columns.Item(m_segment).Width = 60
            grNetPos.Columns.Item(m_key).Width = 60

            grNetPos.Columns.Item(m_Exchange).Width = 60

            grNetPos.Columns.Item(m_Name).ReadOnly = True
            grNetPos.Columns.Item(m_Series).ReadOnly = True
            grNetPos.Columns.Item(m_TT).ReadOnly = True
            grNetPos.Columns.Item(m_BodQty).ReadOnly = True
            grNetPos.Columns.Item(m_PrevRate).ReadOnly = True
            grNetPos.Columns.Item(m_BuyQty).ReadOnly = True
            grNetPos.Columns.Item(m_AvgBuyRate).ReadOnly = True
            grNetPos.Columns.Item(m_BuyValue).ReadOnly = True
            grNetPos.Columns.Item(m_SellQty).ReadOnly = True
            grNetPos.Columns.Item(m_SellValue).ReadOnly = True
            grNetPos.Columns.Item(m_AvgSellRate).ReadOnly = True
            grNetPos.Columns.Item(m_NetQty).ReadOnly = True
            grNetPos.Columns.Item(m_BookedPL).ReadOnly = True
            grNetPos.Columns.Item(m_MtmPL).ReadOnly = True
            grNetPos.Columns.Item(m_CurrRate).ReadOnly = True
            grNetPos.Columns.Item("Product").ReadOnly = True
            grNetPos.Columns.Item(m_segment).ReadOnly = True
            ' The segment and key columns are read-only and hidden, so they hold per-row values in
            ' the grid without showing them.
            grNetPos.Columns.Item(m_segment).Visible = False
            grNetPos.Columns.Item(m_key).ReadOnly = True
            grNetPos.Columns.Item(m_key).Visible = False
            grNetPos.Columns.Item(m_Exchange).ReadOnly = False

            ' #0.00 prints at least one integer digit and exactly two decimals: 1234.5 shows as
            ' 1234.50 and 0.456 as 0.46. A cell format only applies to numeric values, not to text
            ' stored in the cell.
            grNetPos.Columns.Item(m_AvgBuyRate).DefaultCellStyle.Format = "#0.00"
            grNetPos.Columns.Item(m_BuyValue).DefaultCellStyle.Format = "#0.00"
            grNetPos.Columns.Item(m_AvgSellRate).DefaultCellStyle.Format = "#0.00"
            grNetPos.Columns.Item(m_SellValue).DefaultCellStyle.Format = "#0.00"
            grNetPos.Columns.Item(m_BookedPL).DefaultCellStyle.Format = "#0.00"
            grNetPos.Columns.Item(m_MtmPL).DefaultCellStyle.Format = "#0.00"
            grNetPos.Columns.Item(m_CurrRate).DefaultCellStyle.Format = "#0.00"
            grNetPos.Columns.Item(m_PrevRate).DefaultCellStyle.Format = "#0.00"

            grNetPos.Columns.Item(m_AvgBuyRate).ValueType = GetType(Double)

            ' gridColorSetting is called once per format, each time with a comma-separated list of
            ' column names and the format for them. Quantities and values get #,##0, so 1234567
            ' shows as 1,234,567, and rates and profit figures get #,##0.00.
            Dim strcolumn As String = "Buy Qty,Sell Qty,Net Qty,Buy Value,Sell Value,BODQty"
            gridColorSetting(grNetPos, strcolumn, "#,##0")
            strcolumn = "Avg Buy Rate,Avg Sell Rate"
            strcolumn = strcolumn & ",Booked PL,MtmPL,Current Rate,Previous Close"
            gridColorSetting(grNetPos, strcolumn, "#,##0.00")

            cmbNetPosSegment.Width = 60
            cmbNetPosSegment.Width = 60
            ' The filter controls start 5 pixels under the grid's bottom edge, each label sitting
            ' above its combo box with a 2-pixel gap. The position-type pair starts 8 pixels to
            ' the right of the segment combo.
            lblSegment.Left = DisFromLeft
            lblSegment.Top = grNetPos.Height + 5
            cmbNetPosSegment.Left = lblSegment.Left
            cmbNetPosSegment.Top = lblSegment.Top + lblSegment.Height + 2
            lblNetType.Left = cmbNetPosSegment.Left + cmbNetPosSegment.Width + 8
            lblNetType.Top = lblSegment.Top
            cmbNetPosType.Left = lblNetType.Left
            cmbNetPosType.Top = cmbNetPosSegment.Top
            ' The buttons are placed right to left from the tab's right edge, all on the combo
            ' row. Refresh is 10 pixels in, Save 5 pixels left of it, Square Off 5 left of Save
            ' and Convert 10 left of Square Off, so each position depends on the one computed
            ' before it.
            btnUpdateNetPosition.Left = TabCtrl.Width - btnUpdateNetPosition.Width - 10
            btnUpdateNetPosition.Top = cmbNetPosSegment.Top
            btnSaveNetPReport.Left = btnUpdateNetPosition.Left - btnSaveNetPReport.Width - 5
            btnSaveNetPReport.Top = btnUpdateNetPosition.Top

            btnSquareOffAll.Left = btnSaveNetPReport.Left - btnSquareOffAll.Width - 5
            btnSquareOffAll.Top = btnSaveNetPReport.Top

            btnPositionConvert.Left = btnSquareOffAll.Left - btnPositionConvert.Width - 10
            btnPositionConvert.Top = btnSquareOffAll.Top

            ' The row-count label shares the label row and lines up with Convert's left edge,
            ' above the buttons.
            lblNetTotRow.Top = lblSegment.Top
            lblNetTotRow.Left = btnPositionConvert.Left

            ' The tooltip names two ways to square off everything: Ctrl+A, and the check-box
            ' column named SquareOffAll.
            Dim toolTip2 As New ToolTip
            Dim strTooltip = ""
            strTooltip = "To Square Off All open positions at once "
            strTooltip = strTooltip & "Hit Ctrl+A "
            strTooltip = strTooltip & "OR"
            strTooltip = strTooltip & " Click on SquareOffAll"
            toolTip2.SetToolTip(btnSquareOffAll, strTooltip)

            ' Bottom-left anchoring keeps these controls in the strip under the grid when the tab
            ' resizes and the grid stretches.
            lblSegment.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            lblNetType.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            lblNetTotRow.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            cmbNetPosSegment.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left

            ' LoadConfiguration runs only when NetPosGrid.XML exists in SettingsFolder, and only
            ' after every column is built, so it is handed the finished grid. With no file, the
            ' settings above stand.
            If My.Computer.FileSystem.FileExists(SettingsFolder & "\NetPosGrid.XML") Then
                LoadConfiguration(grNetPos, SettingsFolder & "\NetPosGrid.XML")
            End If

        Catch Ex As Exception
            ' The exception is logged with its stack trace and swallowed, so the form still opens
            ' with whatever part of the tab was already built.
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Disables both Convert buttons together. Application.DoEvents lets pending window messages,
    ''' including the repaint of the greyed buttons, run before the caller continues with its own
    ''' work.
    ''' </summary>
    Public Sub DisableConvertButtons()
        btnTradesConvert.Enabled = False
        btnPositionConvert.Enabled = False
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Re-enables the same two buttons that DisableConvertButtons switches off, so the pair always
    ''' change state together.
    ''' </summary>
    Public Sub EnableConvertButtons()
        btnTradesConvert.Enabled = True
        btnPositionConvert.Enabled = True
    End Sub

    ''' <summary>
    ''' Builds the fixed 14-row margin summary on the Margin tab, with descriptions in column 0 and
    ''' amounts in column 1, and also decides where grMarginComm sits beside it.
    ''' </summary>
    Private Sub CreateMarginGrid()
        Try
            grMargin.Width = 350
            grMargin.Height = 247
            grMargin.Left = 0
            grMargin.Top = 0
            ' grMarginComm takes this grid's width here, and CreateMarginGridForComm also sets it
            ' to 350, so the two agree whichever runs first.
            grMarginComm.Width = grMargin.Width
            btnUpdateMargin.BackColor = Color.Gainsboro
            btnUpdateMargin.Text = "&Update"
            TabCtrl.SelectTab("TabMargin")
            TabCtrl.SelectedTab.Controls.Add(grMargin)
            TabCtrl.SelectedTab.Controls.Add(btnUpdateMargin)
            SetGridCommon(grMargin)
            grMargin.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.[False]
            grMargin.DefaultCellStyle.WrapMode = DataGridViewTriState.[False]

            grMargin.Columns.Add(m_Description, m_Description)
            grMargin.Columns.Add(m_Amount, m_Amount)
            ' Rows.Add(14) creates all rows up front so the labels can be written by index 0 to
            ' 13. Amounts written by row index must follow this same order.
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
            grMargin.Rows(11).Cells(0).Value = "Margin Blocked for Open Position"
            grMargin.Rows(12).Cells(0).Value = "Margin Blocked for Pending Orders"
            grMargin.Rows(13).Cells(0).Value = "Available margin for trading"

            ' One bold style object is shared by rows 5, 10 and 13: the Adjusted Ledger Balance,
            ' Gross Margin and Available margin lines. Changing that object changes all three
            ' rows.
            Dim style As New DataGridViewCellStyle()
            style.Font = New Font(grMargin.Font, FontStyle.Bold)
            grMargin.Rows(5).DefaultCellStyle = style
            grMargin.Rows(10).DefaultCellStyle = style
            grMargin.Rows(13).DefaultCellStyle = style

            grMargin.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
            ' The description takes the width the amounts leave: Mono widens no autosized column
            ' once its values come, and scrolls no grid sideways.
            grMargin.Columns.Item(m_Description).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            ' Sorting is switched off on both columns so a header click cannot reorder the fixed
            ' label rows.
            grMargin.Columns.Item(m_Description).SortMode = DataGridViewColumnSortMode.NotSortable
            grMargin.Columns.Item(m_Amount).SortMode = DataGridViewColumnSortMode.NotSortable
            grMargin.BorderStyle = BorderStyle.None
            Dim strcolumn As String
            strcolumn = "Amount,"
            gridColorSetting(grMargin, strcolumn, "#0.00")
            ' grMarginComm sits at the same top and 5 pixels to the right. With grMargin at Left 0
            ' and Width 350, its Left becomes 355.
            grMarginComm.Top = grMargin.Top
            grMarginComm.Left = grMargin.Left + grMargin.Width + 5

            grMargin.ForeColor = Color.DimGray

            ' The Update button goes 15 pixels below the grid, at Top 0 + 247 + 15 = 262, and 10
            ' pixels from the left.
            btnUpdateMargin.Top = grMargin.Height + grMargin.Top + 15
            btnUpdateMargin.Left = 10

        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the commodity margin grid with the same 14 labels and bold rows as grMargin. It sets
    ''' the grid's size but not its position, which comes only from CreateMarginGrid.
    ''' </summary>
    Private Sub CreateMarginGridForComm()
        Try
            SetGridCommon(grMarginComm)
            grMarginComm.Width = 350
            grMarginComm.Height = 247
            TabCtrl.SelectTab("TabMargin")

            TabCtrl.SelectedTab.Controls.Add(grMarginComm)

            grMarginComm.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.[False]
            grMarginComm.DefaultCellStyle.WrapMode = DataGridViewTriState.[False]
            ' The first column is named m_CommDescription rather than m_Description. Unlike
            ' grMargin, its description column is left to the grid-wide DisplayedCells autosizing.
            grMarginComm.Columns.Add(m_CommDescription, m_CommDescription)
            grMarginComm.Columns.Add(m_Amount, m_Amount)
            grMarginComm.Rows.Add(14)
            grMarginComm.Rows(0).Cells(0).Value = "Ledger Balance"
            grMarginComm.Rows(1).Cells(0).Value = "Uncleared Cheques"
            grMarginComm.Rows(2).Cells(0).Value = "Undelivered Value"
            grMarginComm.Rows(3).Cells(0).Value = "No delivery Debit"
            grMarginComm.Rows(4).Cells(0).Value = "Options MtoM Loss"
            grMarginComm.Rows(5).Cells(0).Value = "Adjusted Ledger Balance(ALB)"
            grMarginComm.Rows(6).Cells(0).Value = "Cash received from customer"
            grMarginComm.Rows(7).Cells(0).Value = "Cash payout done to customer"
            grMarginComm.Rows(8).Cells(0).Value = "Additional Limits given"
            grMarginComm.Rows(9).Cells(0).Value = "Adjusted Holdings Value (AHV) Beginning Of Day (BoD)"
            grMarginComm.Rows(10).Cells(0).Value = "Gross Margin"
            grMarginComm.Rows(11).Cells(0).Value = "Margin Blocked for Open Position"
            grMarginComm.Rows(12).Cells(0).Value = "Margin Blocked for Pending Orders"
            grMarginComm.Rows(13).Cells(0).Value = "Available margin for trading"
            Dim style As New DataGridViewCellStyle()
            style.Font = New Font(grMarginComm.Font, FontStyle.Bold)
            grMarginComm.Rows(5).DefaultCellStyle = style
            grMarginComm.Rows(10).DefaultCellStyle = style
            grMarginComm.Rows(13).DefaultCellStyle = style
            grMarginComm.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
            grMarginComm.Columns.Item(m_CommDescription).SortMode = DataGridViewColumnSortMode.NotSortable
            grMarginComm.Columns.Item(m_Amount).SortMode = DataGridViewColumnSortMode.NotSortable
            grMarginComm.BorderStyle = BorderStyle.None
            Dim strcolumn As String
            strcolumn = "Amount,"
            grMarginComm.ForeColor = Color.DimGray
            gridColorSetting(grMarginComm, strcolumn, "#0.00")
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Sets up the Activity Log tab as a read-only, scrollable message box filling the page above a
    ''' Refresh button.
    ''' </summary>
    Private Sub CreateActivityLogGrid()
        Try

            Dim lblFromDate As New Label
            lblFromDate.AutoSize = True
            lblFromDate.Text = "From Date :"
            TabCtrl.SelectTab("TabActivityLog")
            TabCtrl.SelectedTab.Controls.Add(TxtHistoricalMessage)
            TabCtrl.SelectedTab.Controls.Add(lblFromDate)
            TabCtrl.SelectedTab.Controls.Add(btnShow)
            TxtHistoricalMessage.Top = 0
            TxtHistoricalMessage.Left = 0
            ' The box leaves the same 80-pixel strip at the bottom as the net position grid, and
            ' that strip holds the button.
            TxtHistoricalMessage.Height = TabCtrl.Height - 80
            TxtHistoricalMessage.Width = TabCtrl.Width - 10
            TxtHistoricalMessage.Multiline = True
            TxtHistoricalMessage.ReadOnly = True
            TxtHistoricalMessage.BackColor = Color.White
            lblFromDate.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            btnShow.Text = "&Refresh"
            ' The button's Top is the box height plus the button's own height less 5, which places
            ' it inside the strip below the box.
            btnShow.Top = TxtHistoricalMessage.Height + btnShow.Height - 5
            lblFromDate.Top = btnShow.Top
            ' lblFromDate takes its Left from btnShow before btnShow is moved to DisFromLeft. The
            ' label is hidden at the end, so only the button shows.
            lblFromDate.Left = btnShow.Left + btnShow.Width + 10
            btnShow.Left = DisFromLeft

            ' RichTextBoxScrollBars.Both lets both horizontal and vertical scroll bars appear as
            ' the text needs them.
            TxtHistoricalMessage.ScrollBars = RichTextBoxScrollBars.Both
            lblFromDate.Hide()
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Builds the commodity holdings grid on the page passed in, without changing TabCtrl's
    ''' selection, and gives every row a square-off button. It takes grHoldings's size and location,
    ''' so grHoldings must already be laid out when this runs.
    ''' </summary>
    Private Sub CreateCommodityHoldingGrid(ByVal ActiveTabPage As TabPage)

        Try
            ' UseColumnTextForButtonValue shows the column text on every button instead of a
            ' per-cell value, and the dark red back color with white text sets the action apart
            ' from the data.
            Dim btnSquareOff As New DataGridViewButtonColumn()
            btnSquareOff.Name = m_SquareOff
            btnSquareOff.HeaderText = m_SquareOff
            btnSquareOff.Text = m_SquareOff
            btnSquareOff.UseColumnTextForButtonValue = True
            btnSquareOff.DefaultCellStyle.BackColor = clrDARKRED
            btnSquareOff.DefaultCellStyle.ForeColor = Color.White
            grHoldingsComm.Name = "grHoldingsComm"
            ActiveTabPage.Controls.Add(grHoldingsComm)
            grHoldingsComm.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.[False]
            grHoldingsComm.DefaultCellStyle.WrapMode = DataGridViewTriState.[False]
            grHoldingsComm.MultiSelect = False
            SetGridCommon(grHoldingsComm)
            grHoldingsComm.Columns.Add(m_ScripCode, m_ScripCode)
            grHoldingsComm.Columns.Add(m_Exch, m_Exch)
            grHoldingsComm.Columns.Add(m_ExchType, m_ExchType)
            grHoldingsComm.Columns.Add(m_Name, m_Name)
            ' Two columns carry headers that differ from their names: m_TotalQty shows as BOD
            ' Quantity, and m_QtyToSell shows the m_NetQty text. The widths below use the names.
            grHoldingsComm.Columns.Add(m_TotalQty, "BOD Quantity")
            grHoldingsComm.Columns.Add(m_BoughtQty, m_BoughtQty)
            grHoldingsComm.Columns.Add(m_SoldQty, m_SoldQty)
            grHoldingsComm.Columns.Add(m_QtyToSell, m_NetQty)
            ' The button column comes right after the net quantity column, so it sits between the
            ' quantities and the value and rate columns.
            grHoldingsComm.Columns.Add(btnSquareOff)
            grHoldingsComm.Columns.Add(m_value, m_value)
            grHoldingsComm.Columns.Add(m_CurrRate, m_CurrRate)
            grHoldingsComm.Columns.Add(m_PrevRate, m_PrevRate)
            grHoldingsComm.Columns.Add(m_MtmPL4Hold, m_MtmPL4Hold)

            grHoldingsComm.Columns.Item(m_ScripCode).Width = 75
            grHoldingsComm.Columns.Item(m_Exch).Width = 25
            grHoldingsComm.Columns.Item(m_ExchType).Width = 25
            grHoldingsComm.Columns.Item(m_Name).Width = 170
            grHoldingsComm.Columns.Item(m_TotalQty).Width = 80
            grHoldingsComm.Columns.Item(m_BoughtQty).Width = 60
            grHoldingsComm.Columns.Item(m_SoldQty).Width = 60
            grHoldingsComm.Columns.Item(m_value).Width = 100
            grHoldingsComm.Columns.Item(btnSquareOff.Name).Width = 75
            grHoldingsComm.Columns.Item(m_CurrRate).Width = 80
            grHoldingsComm.Columns.Item(m_PrevRate).Width = 80
            grHoldingsComm.Columns.Item(m_MtmPL4Hold).Width = 80

            Dim strcolumn As String
            strcolumn = "Total Qty,Traded/Total Sold Qty,Traded/Total Bought Qty"
            strcolumn = strcolumn & ",Qty To Sell,Scrip Code,Value"
            ' Counts, the scrip code and the value get #0, which gives whole numbers with no
            ' separators, so 1234.6 shows as 1235. Rates and MTM profit get #0.00 through three
            ' single-column calls.
            gridColorSetting(grHoldingsComm, strcolumn, "#0")
            strcolumn = "Current Rate,"
            gridColorSetting(grHoldingsComm, strcolumn, "#0.00")
            strcolumn = "Previous Close,"
            gridColorSetting(grHoldingsComm, strcolumn, "#0.00")
            strcolumn = "BODMtmPL,"
            gridColorSetting(grHoldingsComm, strcolumn, "#0.00")

            ' Copying size and location makes this grid occupy exactly the area of grHoldings.
            grHoldingsComm.Size = grHoldings.Size
            grHoldingsComm.Location = grHoldings.Location
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub

End Class
