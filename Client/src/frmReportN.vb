' Builds and fills the report form's Trades and Net Position tabs from the in-memory trade dataset
' g_DSTradesEquity, plus a hidden order-detail box with an order-status help text. The Create
' methods run first to add columns, number formats and layout. The Fill methods then rebuild the
' grid rows from a DataTable filter built from g_ClientCode and the exchange and instrument combo
' selections. FillNetPositionData collects the distinct scrip codes, has getNetPosition aggregate
' each one into its own grid row, writes column totals into the last row and then requests rates.
' Both Fill methods do nothing until IsLoadComplete is True, and every method sends exceptions to
' ErrorLog instead of rethrowing.
Imports System.Data
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms.DataGridView
Imports Functions.MyFunc

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form


    'Net Position


    Private Sub CreateOrderDetailBox()

        ' Builds the order-detail group box: a read-only six-column grid, a Close button and a
        ' help label, all hidden until the box is shown.
        Dim tmpStr As String = ""
        Try
            grOrderDetail.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.[False]
            grOrderDetail.DefaultCellStyle.WrapMode = DataGridViewTriState.[False]
            ' EditProgrammatically means cells change only from code; with adding, deleting and
            ' resizing rows turned off, the grid acts as a display-only list.
            grOrderDetail.EditMode = DataGridViewEditMode.EditProgrammatically
            grOrderDetail.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            grOrderDetail.AllowUserToAddRows = False
            grOrderDetail.AllowUserToDeleteRows = False
            grOrderDetail.AllowUserToResizeRows = False
            grOrderDetail.RowHeadersVisible = False
            grOrderDetail.RowTemplate.Height = 18

            btnCloseOrderDetail.Text = "&Close"

            ' Each column's name doubles as its header text, so later lookups such as
            ' Columns(m_BuySell) depend on the same m_ constants.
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

            ' gridColorSetting takes a comma-separated list of column names plus a numeric format;
            ' whole-number columns get '#0' while the rate gets two decimals, so 12.5 shows as
            ' 12.50.
            tmpStr = "Qty,Exchange OrderID"
            gridColorSetting(grOrderDetail, tmpStr, "#0")
            tmpStr = m_Rate
            gridColorSetting(grOrderDetail, tmpStr, "#0.00")

            ' Grid, button and label are added to the group box's controls, so showing or hiding
            ' grbOrderDetail shows or hides them together.
            Me.grbOrderDetail.Controls.Add(Me.grOrderDetail)
            Me.grbOrderDetail.Controls.Add(Me.btnCloseOrderDetail)
            Me.grbOrderDetail.Controls.Add(lblMessage)

            ' Docked Fill, the label takes the whole area of the group box instead of fixed
            ' coordinates.
            lblMessage.Dock = DockStyle.Fill

            grOrderDetail.Left = 5
            grOrderDetail.Top = 7

            grbOrderDetail.Top = 10
            grbOrderDetail.Left = 20

            ' The other sizes derive from the box: at 475 x 180 the grid becomes 465 x 145, and
            ' the Close button sits at left 375, top 153 in the strip below it. Changing the box
            ' size moves them with it.
            grbOrderDetail.Height = 180
            grbOrderDetail.Width = 475

            grOrderDetail.Height = grbOrderDetail.Height - 35
            grOrderDetail.Width = grbOrderDetail.Width - 10

            btnCloseOrderDetail.Left = grbOrderDetail.Width - 100
            btnCloseOrderDetail.Top = grOrderDetail.Height + 8

            ' The box starts hidden; its help text is filled now so it is ready whenever the box
            ' is displayed.
            grbOrderDetail.Visible = False
            lblMessage.Text = getMessage()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Joins four numbered order-status explanations with CRLF. Items 2 and 4 embed
    ''' OrdStatusPrepforExch, so the help text uses the same status wording as that value.
    ''' </summary>
    Private Function getMessage() As String
        Try
            Dim tmpStr As String

            tmpStr = "1- SENT TO BELDAVEX -: Order has been prepared and sent to the server. After this you should "
            tmpStr = tmpStr & "receive the message 'Received by BELDAVEX'. if you receive no message, Please refresh the order"
            tmpStr = tmpStr & " book. If order disapperrs from the order book than you can be sure that the order never "
            tmpStr = tmpStr & "reached the server and hence will not be executed" & vbCrLf

            tmpStr = tmpStr & "2- RECEIVED BY BELDAVEX -: Order has reached the server and is waiting for RMS validation."
            tmpStr = tmpStr & " Order can now be rejected by RMS or can be " & OrdStatusPrepforExch & "" & vbCrLf

            tmpStr = tmpStr & "3- REJECTED BY BELDAVEX -: Order has been rejected by RMS either for margin requirment or"
            tmpStr = tmpStr & " some other reason which you can see in the message window." & vbCrLf

            tmpStr = tmpStr & "4- " & OrdStatusPrepforExch & " -: Order has passed RMS and has been prepared to be sent to exchange."
            tmpStr = tmpStr & " If the order remain " & OrdStatusPrepforExch & " for a long time, Please refresh the order book for update status."

            Return tmpStr

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' Reached only when building the text throws, so the caller gets an empty string instead
        ' of an exception.
        Return ""
    End Function

    ''' <summary>
    ''' Rebuilds the trades grid from g_DSTradesEquity for the current client, narrowed by the
    ''' exchange and instrument combos.
    ''' </summary>
    Private Sub FillTradeData()
        Dim strMessage As String
        Dim tmpArr() As DataRow
        strMessage = ""
        ' Until IsLoadComplete is True the grid is left untouched, so calls made while the form is
        ' still loading do nothing.
        If IsLoadComplete = False Then
            Exit Sub
        End If
        Try
            ' Builds a DataTable filter expression. Exchange indexes 1, 2 and 3 add Exch='N', 'B'
            ' and 'M'; index 0 adds nothing, so every exchange passes.
            strMessage = "ClientCode='" & g_ClientCode & "'"

            If cmbTradesExchange.SelectedIndex = 2 Then 'BSE
                strMessage = strMessage & " AND Exch='B'"
                TabTrades.Controls("lblInstrument").Visible = True
                cmbTradesInstrument.Visible = True
            ElseIf cmbTradesExchange.SelectedIndex = 1 Then 'NSE
                strMessage = strMessage & " AND Exch='N'"
                TabTrades.Controls("lblInstrument").Visible = True
                cmbTradesInstrument.Visible = True
            ElseIf cmbTradesExchange.SelectedIndex = 3 Then 'MCX
                strMessage = strMessage & " AND Exch='M'"
                ' MCX has no instrument choice: the instrument combo is forced to index 0, which
                ' adds no ExchType clause, and it is hidden together with its label.
                cmbTradesInstrument.SelectedIndex = 0
                TabTrades.Controls("lblInstrument").Visible = False
                cmbTradesInstrument.Visible = False
            Else
                ' The label is found by the Name 'lblInstrument' that CreateTradesGrid gives it,
                ' so renaming it there breaks this lookup.
                TabTrades.Controls("lblInstrument").Visible = True
                cmbTradesInstrument.Visible = True
            End If

            ' Instrument index 1 adds ExchType='C', index 3 adds 'U', and index 0 adds nothing.
            If cmbTradesInstrument.SelectedIndex = 1 Then
                strMessage = strMessage & " AND ExchType='C'"
            ElseIf cmbTradesInstrument.SelectedIndex = 2 Then ' Futures
                ' Futures under 'all exchanges' are limited to NSE. Example: exchange 0 with
                ' instrument 2 gives "ClientCode='X' AND Exch='N' AND ExchType='D'", while
                ' exchange 2 with instrument 2 gives "... AND Exch='B' AND ExchType='D'".
                If cmbTradesExchange.SelectedIndex = 0 Then
                    strMessage = strMessage & " AND Exch='N' AND ExchType='D'"
                Else
                    strMessage = strMessage & " AND ExchType='D'"
                End If
            ElseIf cmbTradesInstrument.SelectedIndex = 3 Then ' CurrencyFutures
                strMessage = strMessage & " AND ExchType='U'"
            End If

            ' GetDataRow returns the matching rows as an array; an empty result has an upper bound
            ' of -1, which the check below uses to skip filling.
            tmpArr = GetDataRow(g_DSTradesEquity, strMessage)

            '***** Make sure that previously filled grid go empty.
            grTrades.Rows.Clear()
            If tmpArr.GetUpperBound(0) >= 0 Then
                System.Windows.Forms.Application.DoEvents()
                ' RowCount is preset to the number of matches, so each source row maps to the grid
                ' row with the same index.
                grTrades.RowCount = tmpArr.GetUpperBound(0) + 1

                Dim cRow As Integer
                For cRow = 0 To tmpArr.GetUpperBound(0)
                    ' Rows with a ScripCode of zero or less are skipped, so their preset grid rows
                    ' stay blank.
                    If tmpArr(cRow)("ScripCode") > 0 Then
                        grTrades.Rows(cRow).Cells(m_Exch).Value = tmpArr(cRow)(m_Exch)
                        grTrades.Rows(cRow).Cells(m_ExchType).Value = tmpArr(cRow)("ExchType")
                        ' Numeric cells are converted with CDbl and CLng, so the '#0' and '#0.00'
                        ' column formats set in CreateTradesGrid apply to numbers rather than
                        ' text.
                        grTrades.Rows(cRow).Cells(m_ScripCode).Value = CDbl(tmpArr(cRow)("ScripCode"))
                        grTrades.Rows(cRow).Cells(m_Name).Value = tmpArr(cRow)("ScripName")
                        grTrades.Rows(cRow).Cells(m_BuySell).Value = tmpArr(cRow)(m_BuySell)
                        grTrades.Rows(cRow).Cells(m_Qty).Value = CLng(tmpArr(cRow)(m_Qty))
                        grTrades.Rows(cRow).Cells(m_Rate).Value = CDbl(tmpArr(cRow)(m_Rate))
                        grTrades.Rows(cRow).Cells(m_ExchangeOrderID).Value = CLng(tmpArr(cRow)("ExchangeOrderID"))
                        grTrades.Rows(cRow).Cells(m_ExchTradeID).Value = CLng(tmpArr(cRow)("ExchangeTradeID"))
                        ' ExchangeTradeTime holds seconds counted from 1980. SecondsFrom1980ToDt
                        ' turns it into a date, which the column shows in its 'hh-mm-ss tt
                        ' dd/MM/yyyy' format.
                        grTrades.Rows(cRow).Cells(m_TradeTime).Value = SecondsFrom1980ToDt(tmpArr(cRow)("ExchangeTradeTime"))
                        ' 'ON' becomes Online; 'OF' becomes Offline and tints the row light blue.
                        ' Any other code leaves the cell empty.
                        If tmpArr(cRow)("TradeType") = "ON" Then
                            grTrades.Rows(cRow).Cells(m_TradeType).Value = "Online"
                        ElseIf tmpArr(cRow)("TradeType") = "OF" Then
                            grTrades.Rows(cRow).Cells(m_TradeType).Value = "Offline"
                            grTrades.Rows(cRow).DefaultCellStyle.BackColor = Color.LightBlue
                        End If
                    End If
                Next
            End If

            ' After filling, the selected tab's Tag is reset to 0 and LabelPosition is called for
            ' the trade grid.
            TabCtrl.SelectedTab.Tag = 0
            LabelPosition(GridType.TradeGrid)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Creates the Trades tab: grid columns, numeric formats, the Refresh and Save buttons, and the
    ''' exchange and instrument combos that FillTradeData reads.
    ''' </summary>
    Private Sub CreateTradesGrid()
        Dim strMessage As String
        Dim lblExchange As New System.Windows.Forms.Label
        Dim lblInstrument As New System.Windows.Forms.Label
        Dim lblInstrumentT As New System.Windows.Forms.Label
        Try

            lblExchange.AutoSize = True
            lblInstrument.AutoSize = True
            lblInstrumentT.AutoSize = True

            lblExchange.Text = "Exchange"
            lblInstrumentT.Text = "Instrument"
            ' FillTradeData uses this Name in TabTrades.Controls("lblInstrument") to show or hide
            ' the label.
            lblInstrumentT.Name = "lblInstrument"

            lblTradeTotRow.Text = "Tot Rows : " & 0
            btnUpdateTrades.Text = "&Refresh"
            btnSaveTReport.Text = "&Save"

            lblTradeTotRow.AutoSize = True
            lblTradeTotRow.BorderStyle = BorderStyle.FixedSingle

            grTrades.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.[False]
            grTrades.DefaultCellStyle.WrapMode = DataGridViewTriState.[False]

            SetGridCommon(grTrades)
            SetExchComboBox(cmbTradesExchange)
            SetInstrumentComboBox(cmbTradesInstrument)

            ' The tab is selected first because the following Controls.Add calls target
            ' TabCtrl.SelectedTab.
            TabCtrl.SelectTab("TabTrades")
            TabCtrl.SelectedTab.Controls.Add(grTrades)
            TabCtrl.SelectedTab.Controls.Add(lblExchange)
            TabCtrl.SelectedTab.Controls.Add(lblInstrumentT)
            TabCtrl.SelectedTab.Controls.Add(btnUpdateTrades)
            TabCtrl.SelectedTab.Controls.Add(btnSaveTReport)
            TabCtrl.SelectedTab.Controls.Add(cmbTradesExchange)
            TabCtrl.SelectedTab.Controls.Add(cmbTradesInstrument)
            TabCtrl.SelectedTab.Controls.Add(lblTradeTotRow)

            grTrades.AllowUserToOrderColumns = True
            ' FillTradeData also writes the Exch, ExchType, ScripCode and Name cells, so those
            ' columns must already exist on grTrades before it runs.
            grTrades.Columns.Add(m_BuySell, m_BuySell)
            grTrades.Columns.Add(m_Qty, m_Qty)
            grTrades.Columns.Add(m_Rate, m_Rate)
            grTrades.Columns.Add(m_ExchangeOrderID, m_ExchangeOrderID)
            grTrades.Columns.Add(m_ExchTradeID, m_ExchTradeID)
            grTrades.Columns.Add(m_TradeTime, m_TradeTime)
            grTrades.Columns.Add(m_TradeType, m_TradeType)

            grTrades.Columns(m_TradeTime).DefaultCellStyle.Format = "hh-mm-ss tt dd/MM/yyyy"
            grTrades.Columns(m_TradeType).Width = 70
            grTrades.Columns(m_Qty).Width = 50
            grTrades.Columns(m_Rate).Width = 50
            grTrades.Columns(m_ExchangeOrderID).Width = 120
            grTrades.Columns(m_ExchTradeID).Width = 90

            btnUpdateTrades.Top = grTrades.Height + 5

            strMessage = "Exchange OrderID,Exch TradeID"
            gridColorSetting(grTrades, strMessage, "#0")

            ' FormatedColumnOfReport turns on thousands separators: 1234567 shows as '1,234,567'
            ' instead of '1234567', and a rate of 1234.5 as '1,234.50' instead of '1234.50'.
            If GeneralSetting.FormatedColumnOfReport = False Then
                gridColorSetting(grTrades, m_Qty, "#0")
            Else
                gridColorSetting(grTrades, m_Qty, "#,##0")
            End If

            strMessage = m_Rate
            If GeneralSetting.FormatedColumnOfReport = False Then
                gridColorSetting(grTrades, strMessage, "#0.00")
            Else
                gridColorSetting(grTrades, strMessage, "#,##0.00")
            End If

            ' The buttons sit below the grid at DisFromLeft, with Save 5 pixels right of Refresh.
            ' The labels start at left 350 on the buttons' top line, and the combos sit just under
            ' their labels.
            btnUpdateTrades.Left = DisFromLeft
            btnSaveTReport.Left = btnUpdateTrades.Left + btnUpdateTrades.Width + 5
            btnSaveTReport.Top = btnUpdateTrades.Top

            lblExchange.Top = btnUpdateTrades.Top
            lblExchange.Left = 350
            lblInstrumentT.Top = lblExchange.Top
            lblInstrumentT.Left = lblExchange.Left + lblExchange.Width + 20

            cmbTradesExchange.Width = 60
            cmbTradesInstrument.Width = 60

            cmbTradesExchange.Top = lblExchange.Top + lblExchange.Height + 1
            cmbTradesExchange.Left = 350

            cmbTradesInstrument.Top = cmbTradesExchange.Top
            cmbTradesInstrument.Left = cmbTradesExchange.Left + cmbTradesExchange.Width + 7

            lblTradeTotRow.Left = btnUpdateTrades.Left
            lblTradeTotRow.Top = btnUpdateTrades.Top + btnUpdateTrades.Height + 3

            ' Bottom-left anchoring keeps these labels at a fixed distance from the tab's bottom
            ' edge when it resizes.
            lblInstrument.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
            lblExchange.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
            lblInstrumentT.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
            lblTradeTotRow.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the net-position grid: one row per distinct scrip code among the filtered trades,
    ''' followed by a totals row.
    ''' </summary>
    Private Sub FillNetPositionData()
        Dim arr_ScripCode As New ArrayList

        Dim TotBuyValue As Double
        Dim TotBookedPL As Double
        Dim TotSellValue As Double
        Dim TotMTMPL As Double
        Dim MYofScrip As Double
        Dim MYofDenScrip As Double

        Dim M_Arr_DR_TradesEquity() As DataRow
        Dim Lp_Equity_Trades As Integer = 0
        Dim LP_ScripCode As Integer = 0

        Dim iGridRow As Short

        Dim Strmessage As String = ""

        Dim Strmessage1 As String = ""
        TotBuyValue = 0
        TotSellValue = 0
        TotBookedPL = 0
        TotMTMPL = 0
        MYofScrip = 0
        MYofDenScrip = 0

        ' This is the same load guard as in FillTradeData; it sits before the Try, so nothing is
        ' logged when the fill is skipped.
        If IsLoadComplete = False Then
            Exit Sub
        End If

        Try

            ' The filter rules match FillTradeData's, and getNetPosition repeats them for each
            ' scrip. All three must change together, or the scrip list and the per-scrip sums will
            ' disagree.
            Strmessage = "ClientCode='" & g_ClientCode & "'"

            If cmbNetPosExchange.SelectedIndex = 2 Then 'BSE
                Strmessage = Strmessage & " AND Exch='B'"
                tabNetPositions.Controls("lblInstrument").Visible = True
                cmbNetPosInstrument.Visible = True
            ElseIf cmbNetPosExchange.SelectedIndex = 1 Then 'NSE
                Strmessage = Strmessage & " AND Exch='N'"
                tabNetPositions.Controls("lblInstrument").Visible = True
                cmbNetPosInstrument.Visible = True
            ElseIf cmbNetPosExchange.SelectedIndex = 3 Then 'MCX

                Strmessage = Strmessage & " AND Exch='M'"
                cmbNetPosInstrument.SelectedIndex = 0
                tabNetPositions.Controls("lblInstrument").Visible = False
                cmbNetPosInstrument.Visible = False
            Else
                tabNetPositions.Controls("lblInstrument").Visible = True
                cmbNetPosInstrument.Visible = True
            End If

            If cmbNetPosInstrument.SelectedIndex = 1 Then    'Instrument=Cash
                Strmessage = Strmessage & " AND ExchType='C'"
            ElseIf cmbNetPosInstrument.SelectedIndex = 2 Then   'Instrument=Future
                If cmbNetPosExchange.SelectedIndex = 0 Then
                    Strmessage = Strmessage & " AND Exch='N' AND ExchType='D'"
                Else
                    Strmessage = Strmessage & " AND ExchType='D'"
                End If
            ElseIf cmbNetPosInstrument.SelectedIndex = 3 Then    'Instrument=Currency
                Strmessage = Strmessage & " AND ExchType='U'"
            End If

            M_Arr_DR_TradesEquity = GetDataRow(g_DSTradesEquity, Strmessage)

            ' Collects the distinct scrip codes in first-seen order. ArrayList.IndexOf compares
            ' with Equals, so repeat trades of a scrip add nothing: trades for scrips 500, 600,
            ' 500 give [500, 600].
            For Lp_Equity_Trades = 0 To M_Arr_DR_TradesEquity.GetUpperBound(0)
                If arr_ScripCode.IndexOf(M_Arr_DR_TradesEquity(Lp_Equity_Trades)("ScripCode")) < 0 Then

                    arr_ScripCode.Add(M_Arr_DR_TradesEquity(Lp_Equity_Trades)("ScripCode"))

                End If

            Next

            grNetPos.Rows.Clear()

            For LP_ScripCode = 0 To arr_ScripCode.Count - 1
                ' Rows.Add returns the new row's index, which getNetPosition then writes into.
                iGridRow = grNetPos.Rows.Add()
                getNetPosition(arr_ScripCode(LP_ScripCode), iGridRow)
            Next

            Dim CRow As Integer
            ' The final grid row is treated as the totals row: rows 0 to Count-2 are summed, and
            ' the sums go into row Count-1.
            For CRow = 0 To grNetPos.Rows.Count - 2
                TotBuyValue += grNetPos.Rows(CRow).Cells(m_BuyValue).Value
                TotSellValue += grNetPos.Rows(CRow).Cells(m_SellValue).Value
                TotBookedPL += grNetPos.Rows(CRow).Cells(m_BookedPL).Value
                TotMTMPL += grNetPos.Rows(CRow).Cells(m_MtmPL).Value
            Next

            ' Buy and sell totals are rounded to whole numbers by CLng, while the profit-and-loss
            ' totals keep their decimals.
            grNetPos.Rows(grNetPos.Rows.Count - 1).Cells(m_BuyValue).Value = CLng(TotBuyValue)
            grNetPos.Rows(grNetPos.Rows.Count - 1).Cells(m_SellValue).Value = CLng(TotSellValue)
            grNetPos.Rows(grNetPos.Rows.Count - 1).Cells(m_BookedPL).Value = TotBookedPL
            grNetPos.Rows(grNetPos.Rows.Count - 1).Cells(m_MtmPL).Value = TotMTMPL

            ' The totals row is marked with a dark red background and white text.
            grNetPos.Rows(grNetPos.Rows.Count() - 1).DefaultCellStyle.BackColor = clrDARKRED
            grNetPos.Rows(grNetPos.Rows.Count() - 1).DefaultCellStyle.ForeColor = Color.White

            ' Called once the rows exist; getNetPosition leaves each row's MtM P&L and current
            ' rate at 0.
            RequestForRate(GridType.NetPositionGrid)

            TabCtrl.SelectedTab.Tag = 0
            LabelPosition(GridType.NetPositionGrid)


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Aggregates every filtered trade of one scrip code into grid row iRowNo: buy and sell
    ''' quantities, volume-weighted average rates, trade values, net quantity and booked profit.
    ''' </summary>
    Private Sub getNetPosition(ByVal lScripCode As Long, ByVal iRowNo As Int32)
        Dim Arr_ScripCode As New ArrayList
        Dim Arr_LastSignal As DataRow()
        Dim arrScripMstr As DataRow()

        Dim Cp_Scrip As Integer = 0
        Dim iMarketLot As Int16 = 0
        Dim Sp_Scrip As Integer = 0
        Dim ScripLot As Long = 0
        Dim BQty As Long = 0
        Dim BAvgrate As Single = 0
        Dim BValue As Double = 0
        Dim SQty As Long = 0
        Dim SAvgRate As Single = 0
        Dim SValue As Double = 0
        Dim BookedPL As Double = 0
        Dim TotMTMPL As Double = 0
        Dim MYofScrip As Double = 0
        Dim DYofScrip As Double = 0
        Dim MYofDenScrip As Double = 0
        Dim DYofDenScrip As Double = 0
        Dim Exch As String = ""
        Dim ExchType As String = ""
        Dim ScripName As String = ""
        Dim Token As String = ""

        Dim Strmessage As String = ""
        Dim strMessage1 As String = ""

        Try
            strMessage = ""
            strMessage1 = ""

            strMessage1 = "ClientCode='" & g_ClientCode & "'"
            ' Client and scrip code are filtered here, together with the same exchange and
            ' instrument combo filters as FillNetPositionData.
            strMessage1 = strMessage1 & " AND ScripCode='" & lScripCode & "'"
            ' Unlike FillNetPositionData, this filter leaves control visibility and the instrument
            ' combo alone and reads their current state.
            If cmbNetPosExchange.SelectedIndex = 2 Then 'BSE
                strMessage1 = strMessage1 & " AND Exch='B'"
            ElseIf cmbNetPosExchange.SelectedIndex = 1 Then 'NSE
                strMessage1 = strMessage1 & " AND Exch='N'"
            ElseIf cmbNetPosExchange.SelectedIndex = 3 Then 'MCX
                strMessage1 = strMessage1 & " AND Exch='M'"
            End If
            If cmbNetPosInstrument.SelectedIndex = 1 Then    'Instrument=Cash
                strMessage1 = strMessage1 & " AND ExchType='C'"
            ElseIf cmbNetPosInstrument.SelectedIndex = 2 Then   'Instrument=Future
                If cmbNetPosExchange.SelectedIndex = 0 Then
                    strMessage1 = strMessage1 & " AND Exch='N' AND ExchType='D'"
                Else
                    strMessage1 = strMessage1 & " AND ExchType='D'"
                End If
            ElseIf cmbNetPosInstrument.SelectedIndex = 3 Then    'Instrument=Currency
                strMessage1 = strMessage1 & " AND ExchType='U'"
            End If

            ' Every returned row has ScripCode equal to lScripCode, so the Do loop below uses up
            ' the whole array in one pass and the outer For then ends.
            Arr_LastSignal = GetDataRow(g_DSTradesEquity, strMessage1)
            If Arr_LastSignal.GetUpperBound(0) >= 0 Then
                For Cp_Scrip = 0 To Arr_LastSignal.GetUpperBound(0)
                    ' Exchange, type and name are taken from the first row of the run.
                    Exch = Arr_LastSignal(Cp_Scrip)(m_Exch)
                    ExchType = Arr_LastSignal(Cp_Scrip)("ExchType")
                    ScripName = Trim(Arr_LastSignal(Cp_Scrip)("ScripName"))

                    ' The sums are reset at the start of each pass of the For loop.
                    BQty = 0
                    BAvgrate = 0
                    BValue = 0
                    SQty = 0
                    SAvgRate = 0
                    SValue = 0

                    ' Buy rows add their quantity and quantity x rate to the buy side, and sell
                    ' rows to the sell side. Side codes are compared upper-cased, and other codes
                    ' are ignored.
                    Do While Arr_LastSignal(Cp_Scrip)("ScripCode") = lScripCode
                        If Arr_LastSignal(Cp_Scrip)(m_BuySell).ToString.ToUpper = "B" Then
                            BQty += Arr_LastSignal(Cp_Scrip)(m_Qty)
                            BValue += Arr_LastSignal(Cp_Scrip)(m_Qty) * Arr_LastSignal(Cp_Scrip)(m_Rate)
                        ElseIf Arr_LastSignal(Cp_Scrip)(m_BuySell).ToString.ToUpper = "S" Then
                            SQty += Arr_LastSignal(Cp_Scrip)(m_Qty)
                            SValue += Arr_LastSignal(Cp_Scrip)(m_Qty) * Arr_LastSignal(Cp_Scrip)(m_Rate)
                        End If

                        ' The index advances inside the loop and is checked against the upper
                        ' bound before the next row is read. Stepping back one afterwards lets the
                        ' For's Next land on the first row not used.
                        Cp_Scrip = Cp_Scrip + 1
                        If Cp_Scrip > Arr_LastSignal.GetUpperBound(0) Then
                            Exit Do
                        End If
                    Loop
                    Cp_Scrip = Cp_Scrip - 1
                    ' Volume-weighted average: buys of 100 @ 10 and 50 @ 13 give a BValue of 1650
                    ' over a BQty of 150, so 11. IIf evaluates both branches, but Double division
                    ' by zero gives NaN or Infinity without throwing, and a zero quantity selects
                    ' 0.
                    BAvgrate = IIf(BQty = 0, 0, BValue / BQty)
                    SAvgRate = IIf(SQty = 0, 0, SValue / SQty)

                    grNetPos.Rows(iRowNo).Cells(m_Exch).Value = Exch
                    grNetPos.Rows(iRowNo).Cells(m_ExchType).Value = ExchType
                    grNetPos.Rows(iRowNo).Cells(m_ScripCode).Value = lScripCode

                    grNetPos.Rows(iRowNo).Cells(m_Name).Value = ScripName

                    ' The scrip master supplies the trade-for-trade flag, the price and general
                    ' numerator/denominator pairs and the market lot. If no master row matches,
                    ' the values set earlier in this method stay.
                    strMessage = "scripcode='" & lScripCode & "'"
                    arrScripMstr = g_DSScripMaster.Tables(0).Select(strMessage)
                    If arrScripMstr.GetUpperBound(0) >= 0 Then
                        grNetPos.Rows(iRowNo).Cells(m_TT).Value = arrScripMstr(0)("TradeForTrade")
                        MYofScrip = arrScripMstr(0)("PriceNumerator")
                        MYofDenScrip = arrScripMstr(0)("PriceDenominator")
                        DYofScrip = arrScripMstr(0)("GeneralNumerator")
                        DYofDenScrip = arrScripMstr(0)("GeneralDenumerator")
                        ScripLot = arrScripMstr(0)("MktLot")
                    End If

                    grNetPos.Rows(iRowNo).Cells(m_BuyQty).Value = BQty
                    grNetPos.Rows(iRowNo).Cells(m_AvgBuyRate).Value = CDbl(BAvgrate)
                    grNetPos.Rows(iRowNo).Cells(m_SellQty).Value = SQty
                    grNetPos.Rows(iRowNo).Cells(m_AvgSellRate).Value = CDbl(SAvgRate)

                    ' For exchange 'M', values are scaled by both ratios and stored as '#,##0'
                    ' text: a BValue of 1650 with ratios 1/1 and 100/1 becomes '165,000'. Other
                    ' exchanges store the value rounded to a Long.
                    If grNetPos.Rows(iRowNo).Cells(m_Exch).Value = "M" Then
                        grNetPos.Rows(iRowNo).Cells(m_BuyValue).Value = Format(BValue * (MYofScrip / MYofDenScrip) * (DYofScrip / DYofDenScrip), "#,##0")
                        grNetPos.Rows(iRowNo).Cells(m_SellValue).Value = Format(SValue * (MYofScrip / MYofDenScrip) * (DYofScrip / DYofDenScrip), "#,##0")

                    Else
                        grNetPos.Rows(iRowNo).Cells(m_BuyValue).Value = CLng(BValue)
                        grNetPos.Rows(iRowNo).Cells(m_SellValue).Value = CLng(SValue)
                    End If

                    ' Net quantity is buys minus sells, so a net short position shows as negative.
                    grNetPos.Rows(iRowNo).Cells(m_NetQty).Value = BQty - SQty
                    ' Booked P&L counts only the matched quantity: sells of 120 @ 12 against the
                    ' buys above give min(150, 120) x (12 - 11) = 120. For 'M' it is also
                    ' multiplied by the market lot, so a lot of 10 gives 1200.
                    If grNetPos.Rows(iRowNo).Cells(m_Exch).Value = "M" Then
                        BookedPL = Math.Min(BQty, SQty) * (SAvgRate - BAvgrate) * ScripLot
                    Else
                        BookedPL = Math.Min(BQty, SQty) * (SAvgRate - BAvgrate)
                    End If

                    grNetPos.Rows(iRowNo).Cells(m_BookedPL).Value = BookedPL
                    ' MtM P&L and current rate start at zero here; FillNetPositionData calls
                    ' RequestForRate after all rows are built.
                    grNetPos.Rows(iRowNo).Cells(m_MtmPL).Value = 0.0
                    grNetPos.Rows(iRowNo).Cells(m_CurrRate).Value = 0.0

                    ' Reset so no value carries into another pass of the For loop.
                    BookedPL = 0
                    TotMTMPL = 0

                Next
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
