' Keeps the report form's grids in step with live market data and order updates. UpdatecurrentRate
' takes one broadcast tick and pushes its last rate into the net position, holdings and orders
' grids. AddRecordInOrderGrid inserts or rewrites order rows from a DataRow and colours them by
' status. The public entry points marshal themselves onto the UI thread through Invoke.
' UpdatecurrentRate hands its result back through the form field m_bReturnValue. SetGridCommon
' clears a grid's columns, so it has to run before any grid-specific columns are added.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports C1.Win.C1FlexGrid
Imports System.Delegate
Imports Functions

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form


#Region "Update Current Rate"
    ''' <summary>
    ''' Generalized method which will update current rate in applicable controls as per passed parameters
    ''' </summary>
    ''' <param name="iScripCode">Scrip code</param>
    ''' <param name="Exch">Exchange</param>
    ''' <param name="ExchType">Exchange segment</param>
    ''' <returns>Returns true if rate is updated in atleast one control</returns>
    ''' <remarks></remarks>
    Public Function UpdatecurrentRate(ByVal iScripCode As UInteger, ByVal Exch As Char, ByVal ExchType As Char) As Boolean

        ' BData is the cached broadcast record for the requested scrip, and its Token is what
        ' every grid row is matched against.
        Dim BData As BcastData
        Dim Index As Integer = -1
        Dim dNetMTM As Double
        Dim iNetQty As Integer
        Try
            ' Off the UI thread, the method re-runs itself through Invoke and the answer is read
            ' back from m_bReturnValue after Invoke returns. The field is reset first so a stale
            ' True from an earlier tick can't leak through.
            If InvokeRequired Then
                m_bReturnValue = False
                Dim d As New cUpdateCurrentRate(AddressOf UpdatecurrentRate)
                Invoke(d, New Object() {iScripCode, Exch, ExchType})
                Return m_bReturnValue
            End If
            m_bReturnValue = False
            Dim iCnt As Integer = 0
            Dim dAvgRate As Double = 0
            Dim dTotNetMtM As Double = 0
            ' The broadcast lists are keyed by plain string concatenation of code, exchange and
            ' segment, so code 500325 with 'B' and 'C' gives "500325BC". A missing key gives -1,
            ' Item(-1) throws, and the Catch leaves the result False.
            Index = alBCastScripCodes.IndexOf(iScripCode & Exch & ExchType)
            BData = alBCastdata.Item(Index)

            'Updating Grid Net Position
            If Not grNetPos Is Nothing Then
                ' The loop stops one short of the last row because that row holds the MTM total
                ' written below. Every row's MTM is summed, whether or not it matched this tick,
                ' so the total always reflects the whole grid.
                For iCnt = 0 To grNetPos.Rows.Count - 2
                    If CLng(grNetPos.Rows(iCnt).Cells(m_ScripCode).Value) = BData.Token Then

                        iNetQty = grNetPos.Rows(iCnt).Cells(m_NetQty).Value
                        ' A long or flat position (net quantity zero or more) takes the average
                        ' buy rate; a short position takes the average sell rate.
                        If iNetQty >= 0 Then
                            dAvgRate = grNetPos.Rows(iCnt).Cells(m_AvgBuyRate).Value
                        Else
                            dAvgRate = grNetPos.Rows(iCnt).Cells(m_AvgSellRate).Value
                        End If
                        ' Rows of exchange "M" use the commodity MTM routine, which also needs the
                        ' scrip's lot size. All other rows use the plain routine on buy/sell
                        ' quantities and average rates against the last traded rate.
                        If grNetPos.Rows(iCnt).Cells(m_Exch).Value = "M" Then
                            dNetMTM = Module1.getMtMForComm(grNetPos.Rows(iCnt).Cells(m_BuyQty).Value, grNetPos.Rows(iCnt).Cells(m_SellQty).Value, grNetPos.Rows(iCnt).Cells(m_AvgBuyRate).Value, grNetPos.Rows(iCnt).Cells(m_AvgSellRate).Value, BData.LastRate, CShort(Module1.GetLotSize(grNetPos.Rows(iCnt).Cells(m_ScripCode).Value)))
                        Else
                            dNetMTM = Module1.getMtM(grNetPos.Rows(iCnt).Cells(m_BuyQty).Value, grNetPos.Rows(iCnt).Cells(m_SellQty).Value, grNetPos.Rows(iCnt).Cells(m_AvgBuyRate).Value, grNetPos.Rows(iCnt).Cells(m_AvgSellRate).Value, BData.LastRate)
                        End If
                        grNetPos.Rows(iCnt).Cells(m_CurrRate).Value = BData.LastRate
                        grNetPos.Rows(iCnt).Cells(m_MtmPL).Value = dNetMTM
                        m_bReturnValue = True
                    End If
                    dTotNetMtM += CDbl(grNetPos.Rows(iCnt).Cells(m_MtmPL).Value)
                Next iCnt

                ' The grand total goes into the MTM cell of the final row, the one the loop above
                ' skipped.
                If grNetPos.RowCount > 0 Then
                    grNetPos.Rows(grNetPos.RowCount - 1).Cells(m_MtmPL).Value = dTotNetMtM
                End If
            End If

            'Updating Holding Grid
            If Not grHoldings Is Nothing Then
                ' bFlag records whether any equity or commodity holding row matched the token, so
                ' the value recomputation runs at most once.
                Dim bFlag As Boolean = False

                For iCnt = 0 To grHoldings.RowCount - 1

                    ' A holding row carries separate BSE and NSE codes. Both are checked
                    ' independently, so each exchange's rate column only changes when its own code
                    ' matches.
                    If CLng(grHoldings.Rows(iCnt).Cells(m_BseCode).Value) = BData.Token Then
                        grHoldings.Rows(iCnt).Cells(m_BseRate).Value = CDbl(BData.LastRate)
                        bFlag = True
                    End If
                    If CLng(grHoldings.Rows(iCnt).Cells(m_NseCode).Value) = BData.Token Then
                        grHoldings.Rows(iCnt).Cells(m_NseRate).Value = CDbl(BData.LastRate)
                        bFlag = True
                    End If
                Next

                ' The commodity holdings grid is scanned inside the grHoldings null check, so it
                ' is only updated when grHoldings exists.
                For iCnt = 0 To grHoldingsComm.RowCount - 1
                    If Convert.ToInt64(grHoldingsComm.Rows(iCnt).Cells(m_ScripCode).Value) = BData.Token Then
                        grHoldingsComm.Rows(iCnt).Cells(m_CurrRate).Value = CDbl(BData.LastRate)
                        bFlag = True
                    End If
                Next

                ' Current holding values are recomputed once, after all matching rates are
                ' written, rather than per row.
                If bFlag Then
                    UpdateCurrentValueOfHolding()
                    m_bReturnValue = True
                End If
            End If

            'Updating Orders
            If Not grOrders Is Nothing Then
                Dim bFlag As Boolean = False
                ' Orders are only searched for the token, and no cell changes. A match simply
                ' makes the method report that the rate concerns something shown on this form.
                For iCnt = 0 To grOrders.RowCount - 1
                    Dim token As Long = grOrders.Rows(iCnt).Cells(m_ScripCode).Value

                    If token = BData.Token Then

                        bFlag = True
                        Exit For
                    End If

                Next

                If bFlag Then
                    m_bReturnValue = True
                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try


        Return m_bReturnValue
    End Function

#End Region

#Region "Enable Order and Trade Button"
    ''' <summary>
    ''' Enables or disables the three refresh buttons together, hopping to the UI thread first when
    ''' called from another thread.
    ''' </summary>
    Public Sub EnableOrderTrade(ByVal Status As Boolean)
        Try
            If InvokeRequired Then
                Dim d As New cEnableOrderTrade(AddressOf EnableOrderTrade)
                Invoke(d, New Object() {Status})
                Exit Sub
            End If
            btnUpdateOrders.Enabled = Status
            btnUpdateTrades.Enabled = Status
            btnUpdateNetPosition.Enabled = Status
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Set comman properties of gridview and its enivoriment"
    ''' <summary>
    ''' Applies the shared look and size to a report grid. Height and width are derived from
    ''' TabCtrl, for example a 500-pixel-high tab gives a 420-pixel grid. Existing columns are
    ''' wiped, so any columns added before this call are lost.
    ''' </summary>
    Private Sub SetGridCommon(ByRef Ctrl As DataGridView)
        Try
            With Ctrl
                .ColumnHeadersDefaultCellStyle.BackColor = Color.DarkRed
                .ColumnHeadersDefaultCellStyle.ForeColor = Color.White
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToResizeRows = False
                .RowHeadersVisible = False
                .Height = TabCtrl.Height - 80
                .Width = TabCtrl.Width - 10
                .Anchor = CType((AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
                ' The holdings grid keeps its default row height. All other grids get compact
                ' 18-pixel rows.
                If Not Ctrl.Equals(grHoldings) Then .RowTemplate.Height = 18
                .Columns.Clear()

                ' Holdings, margin and commodity holdings grids get none of the common leading
                ' columns and are not made visible here. Every other grid starts with exchange,
                ' segment, scrip code and name.
                If Not (Ctrl.Equals(grHoldings) Or Ctrl.Equals(grMargin) Or Ctrl.Equals(grHoldingsComm)) Then

                    .Columns.Add(m_Exch, m_Exch)
                    .Columns.Add(m_ExchType, m_ExchType)
                    .Columns.Add(m_ScripCode, m_ScripCode)
                    .Columns.Add(m_Name, m_Name)

                    .Columns(m_Exch).Width = 20
                    .Columns(m_ExchType).Width = 20
                    .Columns(m_ScripCode).Width = 70
                    .Columns(m_Name).Width = 100
                    .Visible = True
                End If
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Add Record in Order grid"
    ''' <summary>
    ''' Writes one order into grOrders. New orders are inserted at the top. For a modify, the
    ''' existing row whose ID column text equals the given ID is overwritten. The ID column is
    ''' chosen by priority: exchange order ID, then broker order ID, then local order ID, taking the
    ''' first one that is positive.
    ''' </summary>
    Public Sub AddRecordInOrderGrid(ByVal DR As DataRow, Optional ByVal bForModify As Boolean = False, Optional ByVal ExchOrderID As Long = 0, Optional ByVal BrokerOrderID As Integer = 0, Optional ByVal LocalOrderID As Short = 0)
        Dim RowIndex As Short = 0
        Dim Key As String
        Dim ID As Long
        Dim sStatus As String
        Dim iOrdStatusIndex As Integer
        Dim CellStyle As DataGridViewCellStyle
        Dim StatclrIndx As Integer


        Try

            Key = ""
            ID = 0
            sStatus = ""
            ' Rows belonging to any client other than the logged-in one are ignored.
            If DR.Item("ClientCode") <> g_ClientCode Then Exit Sub

            If (ExchOrderID > 0) Then
                Key = m_ExchangeOrderID
                ID = ExchOrderID
            ElseIf (BrokerOrderID > 0) Then
                Key = m_BrokerOrderID
                ID = BrokerOrderID
            ElseIf (LocalOrderID > 0) Then
                Key = m_LocalOrderID
                ID = LocalOrderID
            End If

            If bForModify Then
                If grOrders.Rows.Count <= 0 Then Exit Sub
                ' If no row matches, the loop ends with RowIndex equal to the row count, and the
                ' check below exits without touching the grid.
                For RowIndex = 0 To grOrders.Rows.Count - 1
                    If grOrders.Rows(RowIndex).Cells(Key).Value = CStr(ID) Then Exit For
                Next

                If RowIndex > grOrders.Rows.Count - 1 Then
                    Exit Sub
                End If

            Else
                ' New orders go in at index 0, so the newest order is always the first row.
                grOrders.Rows.Insert(0, 1)
                RowIndex = 0
            End If

            Application.DoEvents()
            With grOrders.Rows(RowIndex)
                .Cells(m_Exch).Value = DR.Item(m_Exch)
                .Cells(m_ExchType).Value = DR.Item("ExchType")
                .Cells(m_ScripCode).Value = CLng(DR.Item("ScripCode"))
                .Cells(m_Name).Value = DR.Item("ScripName")
                .Cells(m_BuySell).Value = DR.Item(m_BuySell)
                .Cells(m_Qty).Value = CLng(DR.Item(m_Qty))
                .Cells(m_AtMarket).Value = DR.Item(m_AtMarket)
                ' The order-for column is filled only for the two client types named here.
                If GlobalParam.iClientType = Protocol.Client.strClientName.OBRITIA Or GlobalParam.iClientType = Protocol.Client.strClientName.OBLERIA Then
                    .Cells(m_OrderFor).Value = DR.Item(m_OrderFor)
                End If
                .Cells(m_Rate).Value = CDbl(DR.Item(m_Rate))
                .Cells(m_WithSL).Value = DR.Item("WithSL")
                .Cells(m_TriggerRate).Value = CDbl(DR.Item("SLTriggerRate"))
                .Cells(m_SLTriggered).Value = DR.Item("SLTriggered")
                .Cells(m_TradedQty).Value = CLng(DR.Item("TradedQty"))
                .Cells(m_AvgTradedRate).Value = CDbl(MyFunc.TextToDouble(0))

                .Cells(m_Status).Value = DR.Item(m_Status)

                sStatus = DR.Item(m_Status)

                ' Colouring applies only when enabled. Pending-like statuses (confirmed, partly
                ' executed, modified, after-hours placed or modified, SL triggered) take the
                ' "PENDINGB" or "PENDINGS" colour by side. Any other status is looked up by its
                ' upper-cased text.
                If GeneralSetting.OrdReqColorSetting Then
                    If .Cells(m_Status).Value = Module1.OrdStatusConfByExch Or .Cells(m_Status).Value = Module1.OrdStatusPartlyExec Or .Cells(m_Status).Value = "Modified" _
                        Or .Cells(m_Status).Value = Module1.OrdStatusAHPlaced Or .Cells(m_Status).Value = Module1.OrdStatusAHModified Or .Cells(m_Status).Value = Module1.OrdStatusSLTriggred Then
                        CellStyle = New DataGridViewCellStyle
                        CellStyle.ForeColor = Color.White
                        If .Cells(m_BuySell).Value.ToString().Trim() = "B" Then
                            StatclrIndx = Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, "PENDINGB")
                            ' If the pending entry is missing from the colour table, the row still
                            ' gets white text on the default back colour.
                            If StatclrIndx >= 0 Then
                                CellStyle.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(StatclrIndx)
                            End If
                        Else
                            StatclrIndx = Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, "PENDINGS")
                            If StatclrIndx >= 0 Then
                                CellStyle.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(StatclrIndx)
                            End If
                        End If
                        .DefaultCellStyle = CellStyle
                    Else
                        CellStyle = New DataGridViewCellStyle
                        CellStyle.ForeColor = Color.White
                        StatclrIndx = Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, .Cells(m_Status).Value.ToString().ToUpper())
                        ' An unlisted non-pending status leaves the row's previous style in place,
                        ' which matters for rows being modified.
                        If StatclrIndx >= 0 Then
                            CellStyle.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(StatclrIndx)
                            .DefaultCellStyle = CellStyle
                        End If
                    End If
                End If


                .Cells(m_PendingQty).Value = CLng(DR.Item("PendingQty"))
                .Cells(m_BrokerOrderID).Value = CLng(DR.Item("BrokerOrderId"))
                .Cells(m_ExchangeOrderID).Value = DR.Item("ExchOrderId")
                ' The exchange time is stored as seconds since 1980 and converted to a date for
                ' display.
                .Cells(m_LastExchangeTime).Value = MyFunc.SecondsFrom1980ToDt(DR.Item("ExchOrderTime"))
                .Cells(m_OrderRequesterCode).Value = Trim(CType(DR.Item("OrderRequesterCode"), String))
                ' The validity code maps to its short text. Only GTD shows an expiry date,
                ' formatted dd/MM/yyyy. An unrecognised code leaves both validity cells as they
                ' were.
                If Not IsDBNull(DR.Item(m_OrderValidity)) Then
                    If DR.Item(m_OrderValidity) = Custom.OrderValidity.Day Then
                        .Cells(m_OrderValidity).Value = "DAY"
                        .Cells(m_OrderValidityDate).Value = ""
                    ElseIf DR.Item(m_OrderValidity) = Custom.OrderValidity.EOS Then
                        .Cells(m_OrderValidity).Value = "EOS"
                        .Cells(m_OrderValidityDate).Value = ""
                    ElseIf DR.Item(m_OrderValidity) = Custom.OrderValidity.GTC Then
                        .Cells(m_OrderValidity).Value = "GTC"
                        .Cells(m_OrderValidityDate).Value = ""
                    ElseIf DR.Item(m_OrderValidity) = Custom.OrderValidity.GTD Then
                        .Cells(m_OrderValidity).Value = "GTD"
                        .Cells(m_OrderValidityDate).Value = Format(CDate(DR.Item("OrderValidityUpTo")), "dd/MM/yyyy")
                    ElseIf DR.Item(m_OrderValidity) = Custom.OrderValidity.IOC Then
                        .Cells(m_OrderValidity).Value = "IOC"
                        .Cells(m_OrderValidityDate).Value = ""
                    End If
                End If
                .Cells(m_LocalOrderID).Value = DR.Item("LocalOrderId")

                ' A DBNull unique order ID is skipped, so a modified row keeps any value it
                ' already had.
                If Not IsDBNull(DR.Item(m_UniqueOrderID)) Then
                    .Cells(m_UniqueOrderID).Value = DR.Item(m_UniqueOrderID)
                End If
            End With

            Application.DoEvents()

            ' Repositions the order grid's labels once the row is in place.
            LabelPosition(GridType.OrderGrid)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Settings ComboBox of Exch & Instrument"
    'Set Exchange Combo Box
    Private Sub SetExchComboBox(ByRef Ctrl As ComboBox)
        Try
            Ctrl.Items.Add("All")
            Ctrl.Items.Add("NSE")
            Ctrl.Items.Add("BSE")
            Ctrl.Items.Add("MCX")
            Ctrl.DropDownStyle = ComboBoxStyle.DropDownList
            Ctrl.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
            Ctrl.SelectedIndex = 0
            Ctrl.Width = 100
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the exchange combo: "All" is preselected and the list is fixed by the
    ''' drop-down style, but this combo is 150 pixels wide.
    ''' </summary>
    Private Sub SetInstrumentComboBox(ByRef Ctrl As ComboBox)
        Try
            Ctrl.Items.Add("All")
            Ctrl.Items.Add("Cash")
            Ctrl.Items.Add("Deriv")
            Ctrl.Items.Add("Currency")
            Ctrl.DropDownStyle = ComboBoxStyle.DropDownList
            Ctrl.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Left), AnchorStyles)
            Ctrl.SelectedIndex = 0
            Ctrl.Width = 150
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

End Class
