' Pushes live price ticks into the report form's grids, enables or disables the update buttons,
' lays out DataGridView grids, and moves order-row additions onto the form's thread.
' UpdatecurrentRate_NonInvoke finds rows by scrip code, exchange and exchange type. In the net
' position grid it recomputes MTM through getMtM or getMtMForComm_Currency, writes the rate cells
' and rebuilds the total row. In the holdings grids it writes the new rate and then calls
' UpdateCurrentValueOfHolding. It reports a match in any grid by setting the shared m_bReturnValue
' flag. EnableOrderTrade and SafeAddRecordInOrderGrid use Invoke so their grid and button work
' runs on the form's thread. Option Strict Off lets grid cell values be compared and passed as
' numbers without casts.
Option Strict Off
Option Explicit On

Imports AppUserRights
Imports C1.Win.C1FlexGrid
Imports System.Linq
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Collections.Generic
Imports System.Deployment.Application
Imports Newtonsoft.Json
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports C1.C1Excel
Imports TSChartAddIn
Imports System.Media
Imports IBApi
Imports Functions
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form




    ''' <summary>
    ''' Applies one tick to every open grid and must run on the UI thread, because it writes grid
    ''' cells directly. Any exception, such as CLng failing on a non-numeric code, is logged, and
    ''' the remaining grids are skipped for this tick.
    ''' </summary>
    Public Function UpdatecurrentRate_NonInvoke(ByVal iScripCode As UInt32, ByVal Exch As Char, ByVal ExchType As Char, ByVal LastRate As Double, ByVal PrevClose As Double) As Boolean
        Try
            Dim pl As Double
            Dim btotal As Double
            Dim bHoldingUpdated As Boolean
            ' btotal is reused. Here it sums the MTM column of the net position grid; in the
            ' holdings section it holds one row's BOD MTM.
            btotal = 0

            If grNetPos IsNot Nothing Then
                ' The upper bound stops one row early, so the final total row is never matched and
                ' never added into its own sum.
                For rw As Integer = 0 To grNetPos.Rows.Count - 2 'last row is total row then -1
                    Dim ssExch As String = ""
                    Dim ssExchType As String = ""
                    Dim ssScripCode As String = ""
                    With grNetPos.Rows(rw)
                        ' ScripKeySplit fills the three ss strings from the key and exchange
                        ' cells. The comparisons below then test these strings against the Char
                        ' arguments.
                        ScripKeySplit(.Cells(m_key).Value, .Cells(m_Exchange).Value, ssExch, ssExchType, ssScripCode)

                        If CLng(ssScripCode) = iScripCode And ssExch = Exch And ssExchType = ExchType Then
                            Dim dRate As Double
                            If (CInt(.Cells(m_NetQty).Value) >= 0) Then
                                dRate = .Cells(m_AvgBuyRate).Value
                            Else
                                dRate = .Cells(m_AvgSellRate).Value
                            End If

                            Dim getmtmFilter = String.Concat(String.Concat("ClientCode='" & g_ClientCode & "' AND Exch='" & ssExch & "'", " AND ExchType='" & ssExchType & "'"), " AND ScripCode='" & CStr(iScripCode) & "'")
                            ' Rows on M/D and N/U are priced by getMtMForComm_Currency; every
                            ' other segment goes to getMtM. Both receive mode "D" when the
                            ' dropdown text is "D", and "N" otherwise.
                            If (ssExch = "M" AndAlso ssExchType = "D") OrElse (ssExch = "N" AndAlso ssExchType = "U") Then
                                If m_NetPosDropdownText = "D" Then
                                    pl = getMtMForComm_Currency(.Cells(m_BuyQty).Value, .Cells(m_SellQty).Value, .Cells(m_AvgBuyRate).Value, .Cells(m_AvgSellRate).Value, LastRate, Exch, ExchType, iScripCode, .Cells(m_BodQty).Value, "D", PrevClose)
                                ' When the row carries a BOD quantity, the PrevRate already in the
                                ' grid is passed as the reference price instead of PrevClose. The
                                ' IIf repeats the outer test, so it always yields PrevRate here.
                                ElseIf .Cells(m_BodQty).Value > 0 Then
                                    pl = getMtMForComm_Currency(.Cells(m_BuyQty).Value, .Cells(m_SellQty).Value, .Cells(m_AvgBuyRate).Value, .Cells(m_AvgSellRate).Value, LastRate, Exch, ExchType, iScripCode, .Cells(m_BodQty).Value, "N", IIf(.Cells(m_BodQty).Value > 0, .Cells(m_PrevRate).Value, PrevClose))
                                Else
                                    pl = getMtMForComm_Currency(.Cells(m_BuyQty).Value, .Cells(m_SellQty).Value, .Cells(m_AvgBuyRate).Value, .Cells(m_AvgSellRate).Value, LastRate, Exch, ExchType, iScripCode, .Cells(m_BodQty).Value, "N", PrevClose)
                                End If
                            Else
                                If m_NetPosDropdownText = "D" Then
                                    pl = getMtM(.Cells(m_BuyQty).Value, .Cells(m_SellQty).Value, .Cells(m_AvgBuyRate).Value, .Cells(m_AvgSellRate).Value, LastRate, .Cells(m_BodQty).Value, "D", PrevClose)
                                ElseIf (ssExch = "N" And ssExchType = "D") Or (ssExch = "B" And ssExchType = "D") Then
                                    ' For N/D and B/D, a positive stored PrevRate wins over the
                                    ' tick's PrevClose. For example, a stored 105.5 and a
                                    ' PrevClose of 106 price the row from 105.5.
                                    If .Cells(m_PrevRate).Value > 0 Then
                                        pl = getMtM(.Cells(m_BuyQty).Value, .Cells(m_SellQty).Value, .Cells(m_AvgBuyRate).Value, .Cells(m_AvgSellRate).Value, LastRate, .Cells(m_BodQty).Value, "N", IIf(.Cells(m_PrevRate).Value > 0, .Cells(m_PrevRate).Value, PrevClose))
                                    Else
                                        pl = getMtM(.Cells(m_BuyQty).Value, .Cells(m_SellQty).Value, .Cells(m_AvgBuyRate).Value, .Cells(m_AvgSellRate).Value, LastRate, .Cells(m_BodQty).Value, "N", PrevClose)
                                    End If
                                Else
                                    pl = getMtM(.Cells(m_BuyQty).Value, .Cells(m_SellQty).Value, .Cells(m_AvgBuyRate).Value, .Cells(m_AvgSellRate).Value, LastRate, .Cells(m_BodQty).Value, "N", PrevClose)
                                End If
                            End If

                            ' Currency rows on N or B are shown to four decimals. PrevRate is kept
                            ' while BodQty > 0 and is otherwise replaced with PrevClose. For
                            ' example, with BodQty 100, PrevRate 82.50 and PrevClose 82.70,
                            ' PrevRate stays 82.50.
                            If ((ssExch = "N" Or ssExch = "B") And (ssExchType = "U")) Then
                                .Cells(m_CurrRate).Style.Format = "#0.0000"
                                .Cells(m_PrevRate).Style.Format = "#0.0000"
                                .Cells(m_MtmPL).Style.Format = "#0.0000"
                                .Cells(m_CurrRate).Value = LastRate
                                If .Cells(m_BodQty).Value > 0 Then
                                    .Cells(m_PrevRate).Value = IIf(.Cells(m_BodQty).Value > 0, .Cells(m_PrevRate).Value, PrevClose)
                                Else
                                    .Cells(m_PrevRate).Value = PrevClose
                                End If
                                .Cells(m_MtmPL).Value = pl
                            ElseIf Exch = "M" AndAlso ExchType = "D" Then
                                .Cells(m_CurrRate).Value = LastRate
                                If .Cells(m_PrevRate).Value > 0 Then
                                    .Cells(m_PrevRate).Value = IIf(.Cells(m_PrevRate).Value > 0, .Cells(m_PrevRate).Value, PrevClose)
                                Else
                                    .Cells(m_PrevRate).Value = PrevClose
                                End If
                                .Cells(m_MtmPL).Value = pl
                            ElseIf (ssExch = "N" And ssExchType = "D") Or (ssExch = "B" And ssExchType = "D") Then
                                If .Cells(m_PrevRate).Value > 0 Then
                                    .Cells(m_PrevRate).Value = IIf(.Cells(m_PrevRate).Value > 0, .Cells(m_PrevRate).Value, PrevClose)
                                Else
                                    .Cells(m_PrevRate).Value = PrevClose
                                End If
                                .Cells(m_CurrRate).Value = LastRate
                                .Cells(m_MtmPL).Value = pl
                            Else
                                .Cells(m_CurrRate).Value = LastRate
                                .Cells(m_PrevRate).Value = PrevClose
                                .Cells(m_MtmPL).Value = pl
                            End If

                            ' Set only on a match and never cleared in this method. A caller that
                            ' reads it per tick has to reset it beforehand.
                            m_bReturnValue = True
                        End If
                        ' This runs for every non-total row, matched or not, so the total reflects
                        ' the whole grid after each tick.
                        btotal += CDbl(.Cells(m_MtmPL).Value)
                    End With
                Next
                ' The total is written only when the grid has at least one row. The loop above
                ' treats the last row as the total row.
                If grNetPos.RowCount > 0 Then
                    grNetPos.Rows(grNetPos.RowCount - 1).Cells(m_MtmPL).Value = btotal
                End If
            End If

            If grHoldings IsNot Nothing Then
                bHoldingUpdated = False
                btotal = 0
                ' And binds tighter than OrElse, so this reads as (M and D) or (N and X). Those
                ' ticks are looked up in grHoldingsComm; all other ticks are looked up in
                ' grHoldings.
                If Exch = "M" And ExchType = "D" OrElse (Exch = "N" And ExchType = "X") Then
                    For rw As Integer = 0 To grHoldingsComm.RowCount - 1
                        If Convert.ToInt64(grHoldingsComm.Rows(rw).Cells(m_ScripCode).Value) = iScripCode And grHoldingsComm.Rows(rw).Cells(m_Exch).Value = Exch And grHoldingsComm.Rows(rw).Cells(m_ExchType).Value = ExchType Then
                            ' getBODMtoMForComm values the holding's total quantity from PrevClose
                            ' to LastRate.
                            btotal = getBODMtoMForComm(grHoldingsComm.Rows(rw).Cells(m_TotalQty).Value, PrevClose, LastRate, Exch, ExchType, iScripCode)
                            grHoldingsComm.Rows(rw).Cells(m_CurrRate).Value = LastRate
                            grHoldingsComm.Rows(rw).Cells(m_PrevRate).Value = PrevClose
                            grHoldingsComm.Rows(rw).Cells(m_MtmPL4Hold).Value = btotal
                            bHoldingUpdated = True
                            ' Only the first matching commodity row is updated.
                            Exit For
                        End If
                    Next
                Else
                    Dim ssBSECodeHold As Long
                    Dim ssNSECodeHold As Long
                    For rw As Integer = 0 To grHoldings.RowCount - 1
                        ssBSECodeHold = 0
                        ssNSECodeHold = 0
                        ' A code cell such as "100/200" carries both listings: the NSE code 100
                        ' comes first and the BSE code 200 second. A single code is assigned by
                        ' the Exchange column instead.
                        If grHoldings.Rows(rw).Cells(m_ScripCode).Value.ToString.Contains("/") Then
                            ssNSECodeHold = grHoldings.Rows(rw).Cells(m_ScripCode).Value.ToString.Split("/")(0)
                            ssBSECodeHold = grHoldings.Rows(rw).Cells(m_ScripCode).Value.ToString.Split("/")(1)
                        ElseIf grHoldings.Rows(rw).Cells(m_Exchange).Value = "BSE" Or grHoldings.Rows(rw).Cells(m_Exchange).Value = "MCX-SX" Then
                            ssBSECodeHold = grHoldings.Rows(rw).Cells(m_ScripCode).Value
                        ElseIf grHoldings.Rows(rw).Cells(m_Exchange).Value = "NSE" Then
                            ssNSECodeHold = grHoldings.Rows(rw).Cells(m_ScripCode).Value
                        End If

                        ' The row matches on the code of the tick's own exchange, and for type C
                        ' only the column of that exchange is written.
                        If (ssBSECodeHold = iScripCode And Exch <> "N") Or (ssNSECodeHold = iScripCode And Exch = "N") Then
                            If grHoldings.Rows(rw).Cells(m_ExchType).Value = "C" Then
                                If ssBSECodeHold > 0 And Exch = "B" Then
                                    grHoldings.Rows(rw).Cells(m_BseRate).Value = Format(LastRate, "#0.00")
                                End If
                                If ssNSECodeHold > 0 And Exch = "N" Then
                                    grHoldings.Rows(rw).Cells(m_NseRate).Value = Format(LastRate, "#0.00")
                                End If
                            ElseIf grHoldings.Rows(rw).Cells(m_ExchType).Value = "D" Then
                                ' Type D holdings always take the raw, unformatted rate in the NSE
                                ' column.
                                grHoldings.Rows(rw).Cells(m_NseRate).Value = LastRate
                            ElseIf grHoldings.Rows(rw).Cells(m_ExchType).Value = "U" Then
                                ' For type U, the NSE column is preferred whenever an NSE code
                                ' exists, and the rate is written to four decimals.
                                If ssNSECodeHold > 0 Then
                                    grHoldings.Rows(rw).Cells(m_NseRate).Value = Format(LastRate, "#0.0000")
                                ElseIf ssBSECodeHold > 0 Then
                                    grHoldings.Rows(rw).Cells(m_McxSxRate).Value = Format(LastRate, "#0.0000")
                                End If
                            End If
                            bHoldingUpdated = True
                            ' Only the first matching holding row is updated.
                            Exit For
                        End If
                    Next
                End If

                If bHoldingUpdated Then
                    ' The holding value is recomputed only when a rate cell actually changed.
                    UpdateCurrentValueOfHolding()
                    m_bReturnValue = True
                End If
            End If

            If grOrders IsNot Nothing Then
                Dim bFound As Boolean = False
                ' The orders grid is not edited. Finding the scrip there only sets the flag, so
                ' the caller knows the tick is relevant.
                For rw As Integer = 0 To grOrders.RowCount - 1
                    If CLng(grOrders.Rows(rw).Cells(m_ScripCode).Value) = iScripCode Then
                        bFound = True
                        Exit For
                    End If
                Next
                If bFound Then
                    m_bReturnValue = True
                End If
            End If


        Catch ex As Exception
            ' The function's own return value is never assigned, so callers see False. The result
            ' is carried by m_bReturnValue.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Invoke is synchronous, so a worker-thread caller blocks until the buttons change. If the
    ''' form's handle does not exist yet, Invoke fails and the error is logged.
    ''' </summary>
    Public Sub EnableOrderTrade(Status As Boolean)
        Try
            Dim EnableOrderTradedeleg As New cEnableOrderTrade(AddressOf EnableOrderTrade_NonInvoke)

            Me.Invoke(EnableOrderTradedeleg, New Object() {Status})
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The three update buttons always switch together, so no order, trade or net position refresh
    ''' can start while they are off.
    ''' </summary>
    Public Sub EnableOrderTrade_NonInvoke(Status As Boolean)
        Try
            'disable update order, trade and outstanding
            btnUpdateOrders.Enabled = Status
            btnUpdateTrades.Enabled = Status
            btnUpdateNetPosition.Enabled = Status
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Columns are cleared first, so calling this again rebuilds a grid from scratch. Any error is
    ''' swallowed without logging.
    ''' </summary>
    Private Sub SetGridCommon(ByRef Ctrl As DataGridView)
        Try
            With Ctrl
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToResizeRows = False
                .RowHeadersVisible = False
                ' The margin grids keep their designed size and anchoring; every other grid is
                ' sized from TabCtrl and anchored on all sides.
                If Not (Ctrl.Equals(Me.grMargin) Or Ctrl.Equals(grMarginComm)) Then
                    .Height = TabCtrl.Height - 80
                    .Width = TabCtrl.Width - 10
                    .Anchor = System.Windows.Forms.AnchorStyles.Right Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Top
                End If
                ' Holdings grids keep their own row height; all other grids get 18-pixel rows.
                If Not (Ctrl.Equals(Me.grHoldings) Or Ctrl.Equals(Me.grHoldingsComm) Or Ctrl.Equals(Me.grHoldingsNonPOA)) Then   ' ## Dec 2012 - controll height for Holdings grid ##
                    .RowTemplate.Height = 18
                End If

                .Columns.Clear()
                ' Grids other than holdings and margin get the shared five identity columns, keyed
                ' by the same names the update code reads.
                If Not (Ctrl.Equals(Me.grHoldingsNonPOA) Or Ctrl.Equals(Me.grHoldings) Or Ctrl.Equals(grMargin) Or Ctrl.Equals(grHoldingsComm) Or Ctrl.Equals(grMarginComm)) Then
                    .Columns.Add(m_Exch, m_Exch)
                    .Columns.Add(m_ExchType, m_ExchType)
                    .Columns.Add(m_ScripCode, m_ScripCode)
                    .Columns.Add(m_Name, m_Name)
                    .Columns.Add(m_Series, m_Series)
                    .Columns(m_Exch).Width = 20
                    .Columns(m_ExchType).Width = 20
                    .Columns(m_ScripCode).Width = 70
                    .Columns(m_Name).Width = 100
                    .Columns(m_Series).Width = 50
                    .Visible = True
                End If
                ' The GTT/SIP orders grid keeps only Exch, ExchType and Name from those five
                ' columns.
                If Ctrl.Equals(grOrdersGTTSIP) Then
                    .Columns.Remove(m_ScripCode)
                    .Columns.Remove(m_Series)
                End If

            End With

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' When called off the UI thread, the method re-invokes itself with the same arguments.
    ''' AddRecordInOrderGrid therefore always runs on the form's thread, and the optional IDs
    ''' default to 0.
    ''' </summary>
    Public Sub SafeAddRecordInOrderGrid(ByVal DR As DataRow, Optional ByVal bForModify As Boolean = False, Optional ByVal ExchOrderID As Long = 0, Optional ByVal BrokerOrderID As Integer = 0, Optional ByVal LocalOrderID As Short = 0)
        Try
            If Me.InvokeRequired Then
                Invoke(New Action(Of DataRow, Boolean, Long, Integer, Short)(AddressOf SafeAddRecordInOrderGrid), DR, bForModify, ExchOrderID, BrokerOrderID, LocalOrderID)
            Else
                AddRecordInOrderGrid(DR, bForModify, ExchOrderID, BrokerOrderID, LocalOrderID)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


End Class
