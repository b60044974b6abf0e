' Part of the report form: delegates for marshalling calls onto the form's thread, a tab refresh
' dispatcher, enums for wait-sign states and grid kinds, and a class that totals quantities for
' one buy or sell group. RefreshSelTab calls itself again through Invoke when it runs off the UI
' thread, then picks fill routines by tab number. TradeBookSummary reads its group late-bound, so
' the group's shape is checked only at run time.
#Region "Imports"
Imports C1.Win.C1FlexGrid
Imports Common.Functions
Imports System.Runtime.Serialization.Formatters.Binary
Imports CefSharp
Imports CefSharp.WinForms
Imports System.Web.Script.Serialization
Imports System.Web
Imports System.Drawing.Printing
Imports System.Data
Imports BOExcelDownload
Imports AppUserRights
Imports Newtonsoft.Json
#End Region


Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each delegate's signature must match the method it wraps when that method is passed to
    ''' Invoke from a worker thread.
    ''' </summary>
    Private Delegate Sub cCloseWaitSign(Value As WaitSignCloseStatus)
    Private Delegate Sub cEnableOrderTrade(status As Boolean)
    Private Delegate Sub cbRefreshSelTab(nTab As Short)
    Private Delegate Sub cAddRecordInOrderGrid(DR As DataRow, bForModify As Boolean, ExchOrderID As Long, BrokerOrderID As Integer, LocalOrderID As Int16)
    Private Delegate Sub cbFillOrdReqCode()
    Private Delegate Sub cbUpdateMarginInfo(stRes As Custom.MarginInfoResponse)
    Private Delegate Sub cLabelPosition(MyGrid As GridType)
    Private Delegate Sub cUpdateMarginInfoForComm(stRes As Custom.MarginInfoResponse)
    Private Delegate Sub cUpdateMarginInfoForCommNew(p_Ds As DataSet)
    Private Delegate Sub cUpdateTradeConfirmation(sClientCode As String, lScripCode As Long, lExchTradeID As Long, lExchOrderID As Long, lTradedQty As Long, lRemainingVol As Long, dTradedRate As Double, sOrderType As String, Exch As Char, ExchType As Char, OrderFor As Char)
    Private Delegate Function cUpdateCurrentRate(ByVal iScripCode As UInteger,
                                                 ByVal Exch As Char,
                                                 ByVal ExchType As Char,
                                                 ByVal LastRate As Double,
                                                 ByVal PrevClose As Double) As Boolean

    ''' <summary>
    ''' Refills a tab from the books in memory, the net position from the broker's service: -1
    ''' orders, trades and net position; 0 orders, 1 trades, 2 net position, 4 activity log, 6 and
    ''' 8 VTT orders, 7 trades into holdings.
    ''' Other values (margin, holdings) reload only through their own buttons.
    ''' </summary>
    Public Sub RefreshSelTab(Optional ByVal nTab As Short = -1)
        Try
            ' Off the UI thread, the same tab number is passed back through Invoke, which waits
            ' for the UI thread to finish; the Else branch does the work.
            If Me.InvokeRequired Then
                Me.Invoke(New cbRefreshSelTab(AddressOf RefreshSelTab), New Object() {nTab})
            Else
                Select Case nTab
                    ' The default -1 runs the fills in order: orders, then trades, then net
                    ' position.
                    Case -1
                        FillOrderData()
                        FillTradeData()
                        FillNetPositionDataAPI()
                    Case 0
                        FillOrderData()
                    Case 1
                        FillTradeData()
                    Case 2
                        FillNetPositionDataAPI()
                    Case 4
                        FillActivityLog()
                    Case 6, 8
                        fillorderdataVTTSIP()
                    Case 7
                        UpdateTradesInHolding()
                End Select
            End If
        Catch ex As Exception
            ' Errors from any fill routine are logged and swallowed, so callers, including those
            ' going through Invoke, get no exception.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    '--------------Close Wait sign ---
    Public Enum WaitSignCloseStatus
        Start
        CloseForOrder
        CloseForTrade
        CloseForNetPosition
        StartForHolding
        CloseForHolding
    End Enum

    Public Enum ConversionType
        Trades
        Position
    End Enum

    ''' <summary>
    ''' Values are explicit, so members convert to and from numbers; 4 and 5 are not assigned.
    ''' </summary>
    Public Enum GridType
        OrderGrid = 0
        TradeGrid = 1
        NetPositionGrid = 2
        Exercise = 3
        HoldingGrid = 6
        HoldingGridComm = 7
        HoldingGridCurr = 8
        PLSummary = 9
        HoldingsNonPOA = 10
        OrderGridVTT = 11
    End Enum

End Class

Public Class TradeBookSummary
    Public BuySell As String
    Public UniqueKey As String
    Public TotQty As Long
    Public TradedBuyQty As Long
    Public TradedSellQty As Long
    ''' <summary>
    ''' Neither constructor sets this, so it stays False unless other code changes it.
    ''' </summary>
    Public MergeFlag As Boolean = False

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Totals one Buy or Sell group of order-history or trade rows (Key.BuySell, g = the rows) as
    ''' the other holding summaries do: orders count only OrderFor "D" (a RequestType "C" order its
    ''' TradedQty), trades only "Delivery".
    ''' </summary>
    Public Sub New(ByVal grp As Object)
        ' grp must expose Key.BuySell and an enumerable g of DataRow, as a LINQ Group By with Into
        ' g gives; any other shape fails at run time.
        BuySell = grp.Key.BuySell
        For Each dr As DataRow In grp.g
            If dr.Table.Columns.Contains("OrderFor") Then
                ' With OrderFor "D", RequestType "C", TradedQty 40 and Qty 100, this adds 40;
                ' another RequestType adds 100; another OrderFor adds 0. IIf evaluates every
                ' argument, so the columns are read even when they are not chosen.
                TotQty += CInt(IIf(dr("OrderFor") = "D", IIf(dr("RequestType") = "C", dr("TradedQty"), dr("Qty")), 0))
            Else
                TotQty += CInt(IIf(dr("DelvIntra") = "Delivery", dr("Qty"), 0))
            End If
            ' Each row overwrites this, so the last row's key remains; an empty group leaves it
            ' Nothing and TotQty 0.
            UniqueKey = dr("UniqueKey").ToString
        Next
    End Sub
End Class
