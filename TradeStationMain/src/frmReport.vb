' Declares the designer half of the report form. It holds a tab control with pages for orders,
' trades, net positions, margin, activity log, holdings and a further order page, plus a timer, a
' save dialog, two image lists and a right-click menu of filter and sizing items. The WithEvents
' fields let handlers attach through Handles clauses. It also fixes text constants used as column
' captions, and small numeric code sets for order status, exchange, segment and net-position type.
' Several code sets start at 0, so their values overlap and a number only has meaning within its
' own set.
Imports C1.Win.C1FlexGrid
Imports C1.C1Excel
Imports System.Threading
Imports System.Deployment.Internal.CodeSigning
Imports System.Net.Http
Imports C1.Win.C1Command
Imports System.Web.UI.WebControls
Imports System.Web
Imports Bidder
Imports TradeStationMain.frmchat
Imports Newtonsoft.Json.Linq
Imports System.Web.Script.Serialization

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Container for the report pages declared below; each TabPage field is one page of this
    ''' control.
    ''' </summary>
    Friend WithEvents TabCtrl As System.Windows.Forms.TabControl
    Friend WithEvents TabOrders As System.Windows.Forms.TabPage
    Friend WithEvents TabTrades As System.Windows.Forms.TabPage
    Friend WithEvents tabNetPositions As System.Windows.Forms.TabPage
    Friend WithEvents tabMargin As System.Windows.Forms.TabPage
    Friend WithEvents tabActivityLog As System.Windows.Forms.TabPage
    Friend WithEvents tabHoldings As System.Windows.Forms.TabPage
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handlers can touch these controls
    ''' directly without marshalling.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' Save dialog kept as a field so the same instance and its last-chosen settings are reused
    ''' across saves.
    ''' </summary>
    Friend WithEvents SDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    ''' <summary>
    ''' Right-click menu whose items below set the filter type (quantity, rate, status, buy/sell,
    ''' validity, product) or change how columns fit.
    ''' </summary>
    Friend WithEvents mnuPopUp As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuSetFilter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuQtyFilter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRateFilter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStatusFilter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBuySellFilter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuValidityFilter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProductFilter As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Unlike the other pages this one is Public, so code outside the assembly can reach it through
    ''' a form instance.
    ''' </summary>
    Public WithEvents TabVTTSIPorders As System.Windows.Forms.TabPage
    Friend WithEvents mnuFittosize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnufittoheader As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Declared WithEvents so the browser form's events can be handled here; it stays Nothing until
    ''' an instance is assigned.
    ''' </summary>
    Private WithEvents ObjWeb As frmwebBrowser

    ''' <summary>
    ''' Row reference that is Nothing until set; any use must check for that first.
    ''' </summary>
    Private m_GridRow As System.Windows.Forms.DataGridViewRow

    '___________ Column Names  ________'

    Private Const m_Exch As String = "Exch"
    ''' <summary>
    ''' Each caption is matched as exact text, so spaces and case inside the value are significant.
    ''' </summary>
    Private Const m_ExchType As String = "Exch Type"
    Private Const m_ScripCode As String = "Scrip Code"
    Private Const m_POAStatus As String = "POAStatus"

    Private Const m_Name As String = "Name"
    ''' <summary>
    ''' Public so other code can refer to this caption as frmReport.m_Series rather than repeating
    ''' the literal.
    ''' </summary>
    Public Const m_Series As String = "Series"

    'Order + Trades
    Private Const m_BuySell As String = "BuySell"
    Private Const m_Qty As String = "Qty"
    Private Const m_OrderRequesterCode As String = "Order Requester"
    Private Const m_AtMarket As String = "AtMarket"


    ''' <summary>
    ''' Holds the same text as m_TradeFor, so a lookup by caption alone cannot tell an order column
    ''' from a trade column.
    ''' </summary>
    Private Const m_OrderFor As String = "Product"
    ''' <summary>
    ''' Order and trade constants share the value "MTFFlag", the same situation as the product
    ''' captions.
    ''' </summary>
    Private Const m_OrderMTFFlag As String = "MTFFlag"
    Private Const m_TradeMTFFlag As String = "MTFFlag"

    'Trades
    Private Const m_TradeFor As String = "Product"
    Private Const m_key As String = "Key"

    Private Const m_Rate As String = "Rate"

    Private Const m_WithSL As String = "With SL"
    Private Const m_TriggerRate As String = "Trigger Rate"
    Private Const m_SLTriggered As String = "SL Triggered"
    Private Const m_TradedQty As String = "Traded Qty"
    Private Const m_AvgTradedRate As String = "AvgTraded Rate"

    Private Const m_BrokerOrderID As String = "Broker OrderID"
    Private Const m_ExchangeOrderID As String = "Exchange OrderID"
    Private Const m_LastExchangeTime As String = "Last Exchange Time"
    ''' <summary>
    ''' Public along with the reject reason, so code outside the form can read these captions.
    ''' </summary>
    Public Const m_Status As String = "Status"
    Public Const m_RejectReason As String = "Reject Reason"
    Private Const m_PendingQty As String = "Pending Qty"

    Private Const m_ExchTradeID As String = "Exch TradeID"
    Private Const m_TradeTime As String = "Trade Time"
    Private Const m_TT As String = "TT"

    Private Const m_BuyQty As String = "Buy Qty"
    Private Const m_AvgBuyRate As String = "Avg Buy Rate"
    Private Const m_BuyValue As String = "Buy Value"

    Private Const m_SellQty As String = "Sell Qty"
    Private Const m_AvgSellRate As String = "Avg Sell Rate"
    Private Const m_SellValue As String = "Sell Value"

    Private Const m_NetQty As String = "Net Qty"
    Private Const m_BookedPL As String = "Booked PL"
    Private Const m_MtmPL As String = "MtmPL"
    Private Const m_CurrRate As String = "Current Rate"
    Private Const m_BodQty As String = "BODQty"
    Private Const m_PrevRate As String = "Previous Close"
    Private Const m_MtmPL4Hold As String = "BODMtmPL"

    Public Const m_SMOSLLimitRate As String = "SMOSLLimitRate"
    Public Const m_SMOProfitRate As String = "SMOProfitRate"
    ''' <summary>
    ''' Unlike its SMO neighbours, whose values repeat their names, this caption is readable spaced
    ''' text, so it cannot be derived from the constant's name.
    ''' </summary>
    Public Const m_SMOProfitTriggerVTT As String = "Target trigger price"
    Public Const m_SMOSLTriggerRate As String = "SMOSLTriggerRate"
    Public Const m_SMOTrailingSL As String = "SMOTrailingSL"


    'Holdings
    Private Const m_ISIN As String = "ISIN"
    Private Const m_Description As String = "Equity Margin Description"
    ''' <summary>
    ''' The value has two spaces between "MF" and "Margin"; a text match must keep both.
    ''' </summary>
    Private Const m_DescriptionMF As String = "Equity MF  Margin Description"
    Private Const m_CommDescription As String = "Commodity Margin Description"
    Private Const m_CurrDescription As String = "Currency Margin Description"

    Private Const m_Amount As String = "Amount"

    'Order and Trades
    Private Const m_ExchTime As String = "Exchange Time"
    Private Const m_ExchangeOrderTime As String = "Exchange Order Time"
    Private Const m_OldOrderQty As String = "Old Order Qty"
    Private Const m_McxSxRate As String = "Mcx-SxRate"

    Private Const m_Haircut As String = "%Haircut"
    Private Const m_Category As String = "Category"
    Private Const m_TotalQty As String = "Total Qty"
    Private Const m_UnsettledQty As String = "Unsettled"

    Private Const m_PoolQty As String = "Pool Qty"
    Private Const m_MarginPledge As String = "Margin Pledge"
    Private Const m_FundingPledge As String = "Funding Pledge"
    Private Const m_DPFree As String = "DP Free"

    Private Const m_BoughtQty As String = "Traded/Total Bought Qty"
    Private Const m_SoldQty As String = "Traded/Total Sold Qty"
    Private Const m_QtyToSell As String = "Qty To Sell"
    Private Const m_Exchange As String = "Exchange"

    ''' <summary>
    ''' The value ends with a trailing space, so trimming it would stop an exact match.
    ''' </summary>
    Private Const m_SellIn As String = "Square Off In "
    Private Const m_SquareOff As String = "Square Off"
    Private Const m_value As String = "Value"
    Private Const m_AtMkt As String = "AtMkt"
    Private Const m_POA As String = "POA"
    Private Const m_ColExercise As String = "Exercise"
    Private Const m_NseRate As String = "NSERate"
    Private Const m_BseRate As String = "BSERate"
    ''' <summary>
    ''' Public like the status and SMO captions, giving outside code one shared spelling of this
    ''' column.
    ''' </summary>
    Public Const m_LocalOrderID As String = "LocalOrderID"
    'Net position
    Private Const m_PL As String = "P/L"
    Private Const m_ClsRate As String = "Cls Rate"

    'History
    Private Const m_TradeType As String = "Trade Type"

    'order
    Private Const m_EIcon As String = "Information"
    Private Const m_HistoricalChart As String = "Chart"

    Private Const m_BuyHolding As String = "Buy"
    Private Const m_SellHolding As String = "Sell"

    'Trades
    Private Const m_OpenQty As String = "Open Qty"
    Private Const m_AvgOpenRate As String = "Avg. Open Rate"

    Private Const m_UniqueOrderID As String = "UniqueOrderID"
    Private Const m_OrderValidity As String = "Validity"
    Private Const m_OrderValidityDate As String = "ValidityDate"

    Private Const m_pledge As String = "Pledge/Dp Qty"


    ''' <summary>
    ''' Order status codes run 0 to 10 with no gaps; 0 stands for every status rather than a real
    ''' state, and the rest follow an order from broker to exchange to fill, cancel or freeze.
    ''' </summary>
    Private Const m_OSAll As Short = 0
    Private Const m_OSSendTo5P As Short = 1          'Send To Broker
    Private Const m_RecvBy5P As Short = 2           'Received By Broker
    Private Const m_RejectedBy5P As Short = 3        'Rejected By Broker
    Private Const m_SendToExch As Short = 4         'Send to Exchange
    Private Const m_RecvByExch As Short = 5         'Received by Exchange
    Private Const m_RejectedByExch As Short = 6      'Rejected By Exchange
    Private Const m_OSPartly As Short = 7           'Partly Filled
    Private Const m_OSFully As Short = 8            'Filled Fully
    Private Const m_OSCancelled As Short = 9        'User Cancelled
    Private Const m_OSFrozen As Short = 10          'Frozen

    ''' <summary>
    ''' Exchange codes 0 to 6, where 0 again means all exchanges; values 0 to 4 and 5 to 6 are
    ''' contiguous, so a range check over 1 to 6 covers every listed exchange.
    ''' </summary>
    Private Const m_ExchangeAll As Short = 0
    Private Const m_ExchangeNSE As Short = 1
    Private Const m_ExchangeBSE As Short = 2
    Private Const m_ExchangeMCX As Short = 3
    Private Const m_ExchangeNCDEX As Short = 4

    Private Const m_ExchangeMCXSX As Short = 5
    Private Const m_ExchangeNSEL As Short = 6

    ''' <summary>
    ''' Net-position type uses 0 for net and 1 for day; 0 here also equals the "all" value of the
    ''' status, exchange and segment sets, so the codes must not be mixed.
    ''' </summary>
    Private Const m_NetposTypeDay As Short = 1
    Private Const m_NetposTypeNet As Short = 0

    ''' <summary>
    ''' Segment codes 0 to 4 with 0 for all segments, the same pattern as exchanges.
    ''' </summary>
    Private Const m_SegmentAll As Short = 0
    Private Const m_SegmentEquity As Short = 1
    Private Const m_SegmentFO As Short = 2
    Private Const m_SegmentCurrency As Short = 3
    Private Const m_SegmentCommodity As Short = 4






    'Margin + Net Position + TRADES

    Private m_ClientCode As String

    ''' <summary>
    ''' All four names take Short from the single As clause and start at 0; m_CheckWaitSine and
    ''' m_checkWaitSign differ in spelling, not only case, so they are separate fields.
    ''' </summary>
    Private m_CheckWaitSine, m_checkWaitSign, m_lblWaitSign, m_lblWaitSign1 As Short

End Class
