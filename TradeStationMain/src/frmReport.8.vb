' Builds the trades tab and fills it and the net-position grid for the current client code.
' CreateTradesGrid lays out the trades grid, its filter combos and its buttons, and names the
' instrument label so FillTradeData can find it later. FillTradeData turns the exchange and
' instrument combo choices into a row filter over g_DSTradesEquity and copies the matching rows
' into grTrades. FillNetPositionDataAPI picks netwise or daywise data by combo index, appends a
' totals row and requests rates. Both fill methods do nothing until IsLoadComplete is set.
Imports C1.Win.C1FlexGrid

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    '-----Start Column Names----------------------------

    '-----Stop Column Names----------------------------

    'For Trades

    'For Net Position

#Region "TRADE"


    ''' <summary>
    ''' Returns help text describing the four order states, with OrdStatusPrepforExch inserted
    ''' wherever the exchange-ready status name is needed; if building the text throws, the error is
    ''' logged and an empty string is returned.
    ''' </summary>
    Private Function getMessage() As String
        Try
            Return "1- SENT TO evrera -: Order has been prepared and sent to the server. After this you should " &
                    "receive the message 'Received by evrera'. if you receive no message, Please refresh the order" &
                    " book. If order disapperrs from the order book than you can be sure that the order never " &
                    "reached the server and hence will not be executed" & vbCrLf &
                    "2- RECEIVED BY evrera -: Order has reached the server and is waiting for RMS validation." &
                    " Order can now be rejected by RMS or can be " & OrdStatusPrepforExch & vbCrLf &
                    "3- REJECTED BY evrera -: Order has been rejected by RMS either for margin requirment or" &
                    " some other reason which you can see in the message window." & vbCrLf &
                    "4- " & OrdStatusPrepforExch & " -: Order has passed RMS and has been prepared to be sent to exchange." &
                    " If the order remains " & OrdStatusPrepforExch & " for a long time, Please refresh the order book for updated status."
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Rebuilds grTrades from scratch on every call; rows are cleared before the matching rows are
    ''' written.
    ''' </summary>
    Private Sub FillTradeData()
        Dim Filter As String = ""
        If IsLoadComplete = False Then Exit Sub
        Try
            ' Single quotes are doubled so the client code stays one string literal in the filter,
            ' e.g. AB'C becomes ClientCode='AB''C'.
            Filter = "ClientCode='" & Replace(g_ClientCode, "'", "''") & "'"
            ' Exchange combo indices 1 to 6 add exchange conditions; any other index, including 0,
            ' adds none. For indices 3 to 6 the instrument combo is reset to 0 and hidden, so only
            ' an instrument constant equal to 0 can still add a condition below.
            If cmbTradesExchange.SelectedIndex = 2 Then
                Filter = Filter & " AND Exch='B'"
                TabTrades.Controls("lblInstrument").Visible = True
                cmbTradesInstrument.Visible = True
            ElseIf cmbTradesExchange.SelectedIndex = 1 Then
                Filter = Filter & " AND Exch='N' AND Exchtype<>'X'"
                TabTrades.Controls("lblInstrument").Visible = True
                cmbTradesInstrument.Visible = True
            ElseIf cmbTradesExchange.SelectedIndex = 3 Then
                Filter = Filter & " AND Exch='M'"
                cmbTradesInstrument.SelectedIndex = 0
                TabTrades.Controls("lblInstrument").Visible = False
                cmbTradesInstrument.Visible = False
            ElseIf cmbTradesExchange.SelectedIndex = 4 Then
                Filter = Filter & " AND Exch='N' AND ExchType='X'"
                cmbTradesInstrument.SelectedIndex = 0
                TabTrades.Controls("lblInstrument").Visible = False
                cmbTradesInstrument.Visible = False
            ElseIf cmbTradesExchange.SelectedIndex = 5 Then
                Filter = Filter & " AND Exch='M' AND ExchType='U'"
                cmbTradesInstrument.SelectedIndex = 0
                TabTrades.Controls("lblInstrument").Visible = False
                cmbTradesInstrument.Visible = False
            ElseIf cmbTradesExchange.SelectedIndex = 6 Then
                Filter = Filter & " AND Exch='N' AND ExchType='S'"
                cmbTradesInstrument.SelectedIndex = 0
                TabTrades.Controls("lblInstrument").Visible = False
                cmbTradesInstrument.Visible = False
            Else
                TabTrades.Controls("lblInstrument").Visible = True
                cmbTradesInstrument.Visible = True
            End If
            ' For example, exchange index 2 with the cash instrument gives ClientCode='X' AND
            ' Exch='B' AND ExchType='C'.
            If cmbTradesInstrument.SelectedIndex = m_InstrumentCash Then
                Filter = Filter & " AND ExchType='C'"
            ElseIf cmbTradesInstrument.SelectedIndex = m_InstrumentDrvi Then
                ' This inner branch runs only when m_InstrumentDrvi is 0. Index 0 then limits the
                ' rows to N and B derivatives, which leaves out M derivatives.
                If cmbTradesInstrument.SelectedIndex = 0 Then
                    Filter = Filter & " AND (Exch='N' OR Exch='B') AND ExchType='D'"
                Else
                    Filter = Filter & " AND ExchType='D'"
                End If
            ElseIf cmbTradesInstrument.SelectedIndex = m_InstrumentCurrency Then
                Filter = Filter & " AND ExchType='U'"
            End If

            Dim dr As DataRow() = GetDataRow(g_DSTradesEquity, Filter, "")
            grTrades.Rows.Clear()
            ' GetUpperBound(0) is -1 for an empty array, so no rows leaves the grid empty.
            If dr.GetUpperBound(0) >= 0 Then
                ' Lets pending UI messages run before the bulk row fill.
                Application.DoEvents()
                ' Sizing the grid once up front lets each row be addressed by the same index i as
                ' the data row.
                grTrades.RowCount = dr.GetUpperBound(0) + 1
                For i As Int32 = 0 To dr.GetUpperBound(0)
                    ' Rows whose ScripCode is not above 0 stay blank except for the series cell,
                    ' which is written for every row.
                    If dr(i)("ScripCode") > 0 Then
                        grTrades.Rows(i).Cells(m_Exch).Value = dr(i)(m_Exch) 'exch
                        grTrades.Rows(i).Cells(m_ExchType).Value = dr(i)("ExchType") 'exch
                        grTrades.Rows(i).Cells(m_ScripCode).Value = CDbl(dr(i)("ScripCode"))
                        grTrades.Rows(i).Cells(m_Name).Value = dr(i)("ScripName")
                        grTrades.Rows(i).Cells(m_BuySell).Value = dr(i)(m_BuySell)
                        grTrades.Rows(i).Cells(m_Qty).Value = CLng(dr(i)(m_Qty)) 'Qty
                        grTrades.Rows(i).Cells("MTFFlag").Value = dr(i)("MTFFlag")
                        ' Rates for ExchType U keep four decimals and all others keep two, e.g.
                        ' 82.5 shows as 82.5000 or 82.50.
                        If dr(i)("ExchType") = "U" Then
                            grTrades.Rows(i).Cells(m_Rate).Value = Format(CDbl(dr(i)(m_Rate)), "#0.0000")
                        Else
                            grTrades.Rows(i).Cells(m_Rate).Value = Format(CDbl(dr(i)(m_Rate)), "#0.00")
                        End If
                        grTrades.Rows(i).Cells(m_ExchangeOrderID).Value = CLng(dr(i)("ExchangeOrderID"))
                        grTrades.Rows(i).Cells(m_ExchTradeID).Value = CLng(dr(i)("ExchangeTradeID"))
                        ' The stored trade time is a count of seconds, converted here to a date
                        ' and time by SecondsFrom1980ToDt.
                        grTrades.Rows(i).Cells(m_TradeTime).Value = Functions.MyFunc.SecondsFrom1980ToDt(CUInt(dr(i)("ExchangeTradeTime")))
                        ' Only the codes ON and OF are mapped. Any other code leaves the cell
                        ' empty, and offline trades are also shaded light blue.
                        If dr(i)("TradeType") = "ON" Then
                            grTrades.Rows(i).Cells(m_TradeType).Value = "Online"
                        ElseIf dr(i)("TradeType") = "OF" Then
                            grTrades.Rows(i).Cells(m_TradeType).Value = "Offline"
                            grTrades.Rows(i).DefaultCellStyle.BackColor = Color.LightBlue
                        End If
                        ' A non-null MTFFlag of Y shows Paylater; otherwise the row's delvIntra
                        ' value is shown.
                        grTrades.Rows(i).Cells("Product").Value = IIf(IsDBNull(dr(i)("MTFFlag")) = False AndAlso dr(i)("MTFFlag").ToString = "Y", "Paylater", dr(i)("delvIntra"))
                    End If
                    ' The series lookup key joins the exchange character, the exchange-type
                    ' character and the scrip code, e.g. N, C and 2885 give NC2885. A code beyond
                    ' the Int32 range throws and is logged by the handler.
                    Dim m_Segment As String = GetSeriesType(CChar(dr(i)(m_Exch)) & CChar(dr(i)("ExchType")) & CInt(CLng(dr(i)("ScripCode"))))
                    grTrades.Rows(i).Cells(m_Series).Value = m_Segment
                Next
            End If
            TabCtrl.SelectedTab.Tag = 0
            LabelPosition(GridType.TradeGrid)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Must run before FillTradeData, which looks up the lblInstrument control on TabTrades by the
    ''' name set here.
    ''' </summary>
    Private Sub CreateTradesGrid()
        Dim NumColNames As String
        Dim lblExch As New System.Windows.Forms.Label
        Dim lblInstrument As New System.Windows.Forms.Label
        Try
            lblExch.AutoSize = True
            lblInstrument.AutoSize = True
            lblExch.Text = m_Exchange
            lblInstrument.Text = "Instrument"
            ' The name is what lets FillTradeData find this label through TabTrades.Controls,
            ' because only the local variable refers to it here.
            lblInstrument.Name = "lblInstrument"

            lblTradeTotRow.Text = "Tot Rows : 0"
            btnUpdateTrades.Text = "&Refresh"
            btnSaveTReport.Text = "&Save"
            btnTradesConvert.Text = "Convert"

            btnTradesConvert.Name = "btnTradesConvert"
            lblTradeTotRow.AutoSize = True
            lblTradeTotRow.BorderStyle = BorderStyle.FixedSingle

            grTrades.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.[False]
            grTrades.DefaultCellStyle.WrapMode = DataGridViewTriState.[False]
            grTrades.SelectionMode = DataGridViewSelectionMode.FullRowSelect

            SetExchComboBox(cmbTradesExchange)

            cmbTradesInstrument.Items.Clear()
            SetInstrumentComboBox(cmbTradesInstrument)

            SetGridCommon(grTrades)

            ' Selecting TabTrades first makes every Controls.Add below land on that tab.
            TabCtrl.SelectTab("TabTrades")
            TabCtrl.SelectedTab.Controls.Add(grTrades)
            TabCtrl.SelectedTab.Controls.Add(lblExch)
            TabCtrl.SelectedTab.Controls.Add(lblInstrument)
            TabCtrl.SelectedTab.Controls.Add(btnUpdateTrades)
            TabCtrl.SelectedTab.Controls.Add(btnSaveTReport)
            TabCtrl.SelectedTab.Controls.Add(btnTradesConvert)
            TabCtrl.SelectedTab.Controls.Add(cmbTradesExchange)
            TabCtrl.SelectedTab.Controls.Add(cmbTradesInstrument)
            TabCtrl.SelectedTab.Controls.Add(lblTradeTotRow)

            grTrades.AllowUserToOrderColumns = True

            ' Only the trade-specific columns are added here. FillTradeData also writes cells such
            ' as m_Exch, m_Name and m_Series, which this method does not add.
            grTrades.Columns.Add(m_BuySell, m_BuySell)
            grTrades.Columns.Add(m_Qty, m_Qty)
            grTrades.Columns.Add(m_Rate, m_Rate)
            grTrades.Columns.Add(m_ExchangeOrderID, m_ExchangeOrderID)
            grTrades.Columns.Add(m_ExchTradeID, m_ExchTradeID)
            grTrades.Columns.Add(m_TradeTime, m_TradeTime)
            grTrades.Columns.Add(m_TradeType, m_TradeType)
            grTrades.Columns.Add("Product", "Product")
            grTrades.Columns.Add("MTFFlag", "MTFFlag")

            grTrades.Columns(m_TradeTime).DefaultCellStyle.Format = "hh-mm-ss tt dd/MM/yyyy"
            grTrades.Columns(m_TradeType).Width = 70
            grTrades.Columns(m_Qty).Width = 50
            grTrades.Columns(m_Rate).Width = 50
            grTrades.Columns(m_ExchangeOrderID).Width = 120
            grTrades.Columns(m_ExchTradeID).Width = 90

            grTrades.Columns("MTFFlag").Width = 30
            grTrades.Columns("MTFFlag").ReadOnly = True
            ' MTFFlag is kept as a hidden column because FillTradeData stores the raw flag in it
            ' next to the derived Product text.
            grTrades.Columns("MTFFlag").Visible = False

            NumColNames = m_ExchangeOrderID & "," & m_ExchTradeID
            gridColorSetting(grTrades, NumColNames, "#0")

            ' With FormatedColumnOfReport set, quantities and rates get thousands separators, e.g.
            ' 1234567 shows as 1,234,567.
            If Not GeneralSetting.FormatedColumnOfReport Then
                gridColorSetting(grTrades, m_Qty, "#0")
            Else
                gridColorSetting(grTrades, m_Qty, "#,##0")
            End If

            NumColNames = m_Rate
            If Not GeneralSetting.FormatedColumnOfReport Then
                gridColorSetting(grTrades, NumColNames, "#0.00")
            Else
                gridColorSetting(grTrades, NumColNames, "#,##0.00")
            End If

            cmbTradesExchange.Width = 60
            cmbTradesInstrument.Width = 60

            ' The filter controls sit 5 pixels below the grid with the combos under their labels.
            ' The buttons are placed from the tab's right edge leftward with 5-pixel gaps.
            lblExch.Left = DisFromLeft
            lblExch.Top = grTrades.Height + 5
            cmbTradesExchange.Left = lblExch.Left
            cmbTradesExchange.Top = lblExch.Top + lblExch.Height + 2
            lblInstrument.Left = cmbTradesExchange.Left + cmbTradesExchange.Width + 3
            lblInstrument.Top = lblExch.Top
            cmbTradesInstrument.Left = lblInstrument.Left
            cmbTradesInstrument.Top = cmbTradesExchange.Top
            btnUpdateTrades.Left = TabCtrl.Width - btnUpdateTrades.Width - 10
            btnUpdateTrades.Top = cmbTradesInstrument.Top
            btnSaveTReport.Left = btnUpdateTrades.Left - btnSaveTReport.Width - 5
            btnSaveTReport.Top = btnUpdateTrades.Top
            btnTradesConvert.Left = btnSaveTReport.Left - btnTradesConvert.Width - 5
            btnTradesConvert.Top = btnSaveTReport.Top
            lblTradeTotRow.Left = btnUpdateTrades.Left
            lblTradeTotRow.Top = lblExch.Top

            lblExch.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            lblInstrument.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            lblTradeTotRow.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            ' A saved TradesGrid.XML is loaded last, so its settings are applied after the default
            ' widths and formats above.
            If My.Computer.FileSystem.FileExists(SettingsFolder & "\TradesGrid.XML") Then
                LoadConfiguration(grTrades, SettingsFolder & "\TradesGrid.XML")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns early without touching the grid when loading is incomplete or the client code is
    ''' blank.
    ''' </summary>
    Private Sub FillNetPositionDataAPI()
        Dim Filter As String = ""
        Dim nameProgress As New List(Of String)
        Dim TotalBuyValue As Double = 0
        Dim TotalSellVale As Double = 0
        Dim TotalBookedPl As Double = 0
        Dim TotalMtmPl As Double = 0
        If IsLoadComplete = False Then Exit Sub
        Try
            If g_ClientCode.Trim = "" Then Exit Sub

            Filter = "ClientCode='" & g_ClientCode & "'"
            ' Type index 0 is netwise and shows the BOD quantity and previous rate columns; index
            ' 1 is daywise and hides them. m_NetPosDropdownText records N or D to match.
            If cmbNetPosType.SelectedIndex = 1 Then
                grNetPos.Columns(m_BodQty).Visible = False
                grNetPos.Columns(m_PrevRate).Visible = False
                m_NetPosDropdownText = "D"
            ElseIf cmbNetPosType.SelectedIndex = 0 Then
                grNetPos.Columns(m_BodQty).Visible = True
                grNetPos.Columns(m_PrevRate).Visible = True
                m_NetPosDropdownText = "N"
            End If

            If cmbNetPosSegment.SelectedIndex = 1 Then
                Filter = Filter & " AND ExchType='C'"
            ElseIf cmbNetPosSegment.SelectedIndex = 2 Then
                Filter = Filter & " AND (Exch='N' OR Exch='B') AND ExchType='D'"
            ElseIf cmbNetPosSegment.SelectedIndex = 3 Then
                Filter = Filter & " AND ExchType='U'"
            ElseIf cmbNetPosSegment.SelectedIndex = 4 Then
                Filter = Filter & " AND Exch='M' AND ExchType='D'"
            End If

            ' The netwise path clears the grid before fetching, so a Nothing result leaves it
            ' empty. The daywise path clears only after data arrives, so a Nothing result keeps
            ' the old rows.
            If cmbNetPosType.SelectedIndex = 0 Then
                grNetPos.Rows.Clear()
                Dim DsPos As DataSet = NetpositionDataAPInewNetwise()
                If DsPos Is Nothing Then Exit Sub
                NetwiseFill(DsPos)
            Else
                Dim DsPos As DataSet = NetpositionDataDaywise()
                If DsPos Is Nothing Then Exit Sub
                grNetPos.Rows.Clear()
                NetDayFill(DsPos)
            End If


            ' The last row is left out of the sums because it receives the totals below.
            For i As Int32 = 0 To grNetPos.Rows.Count - 2
                TotalBuyValue = TotalBuyValue + grNetPos.Rows(i).Cells(m_BuyValue).Value
                TotalSellVale = TotalSellVale + grNetPos.Rows(i).Cells(m_SellValue).Value
                TotalBookedPl = TotalBookedPl + grNetPos.Rows(i).Cells(m_BookedPL).Value
                TotalMtmPl = TotalMtmPl + grNetPos.Rows(i).Cells(m_MtmPL).Value
            Next

            ' With no rows the index here is -1, and the exception goes to the handler. The format
            ' has no leading zero, e.g. 1234.5 gives 1234.5000 and 0.5 gives .5000.
            grNetPos.Rows(grNetPos.Rows.Count - 1).Cells(m_BuyValue).Value = Format(TotalBuyValue, "#.0000")
            grNetPos.Rows(grNetPos.Rows.Count - 1).Cells(m_SellValue).Value = Format(TotalSellVale, "#.0000")
            grNetPos.Rows(grNetPos.Rows.Count - 1).Cells(m_BookedPL).Value = Format(TotalBookedPl, "#.0000")
            grNetPos.Rows(grNetPos.Rows.Count - 1).Cells(m_MtmPL).Value = Format(TotalMtmPl, "#.0000")
            grNetPos.Rows(grNetPos.Rows.Count - 1).DefaultCellStyle.BackColor = clrDARKRED
            grNetPos.Rows(grNetPos.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.White
            ' Rates are requested only after the grid is filled and totalled.
            RequestForRate(GridType.NetPositionGrid)
            TabCtrl.SelectedTab.Tag = 0
            LabelPosition(GridType.NetPositionGrid)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


#End Region

End Class
