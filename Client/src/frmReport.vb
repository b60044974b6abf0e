' Builds the Reports window: a TabControl fills the whole client area with six pages for orders,
' trades, net positions, margin, an activity log and holdings. It also sets up a 1 ms timer, a
' save-file dialog and an image list read from the form's resources. Grids, buttons, labels, combo
' boxes and two QUAVOTRA objects are created by field initializers, next to shared text constants
' and Short code sets for the rest of the class. Dispose releases the designer container, and with
' it the timer and image list.
Imports System.Data.SqlClient


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' By the time InitializeComponent runs here, the instance field initializers have already run,
    ''' so the New-created grids, buttons and labels exist before the designer layout is applied.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed parts are released only on an explicit Dispose (disposing True). Timer1 and
        ' ImageList1 were constructed with components, so disposing it stops the timer and frees
        ' the images. On the finalizer path nothing managed is touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths so that the window handle and the Form's own resources
        ' are released.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReport))
        Me.TabCtrl = New System.Windows.Forms.TabControl
        Me.TabOrders = New System.Windows.Forms.TabPage
        Me.TabTrades = New System.Windows.Forms.TabPage
        Me.tabNetPositions = New System.Windows.Forms.TabPage
        Me.tabMargin = New System.Windows.Forms.TabPage
        Me.tabActivityLog = New System.Windows.Forms.TabPage
        Me.tabHoldings = New System.Windows.Forms.TabPage
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.TabCtrl.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabCtrl
        '
        Me.TabCtrl.Controls.Add(Me.TabOrders)
        Me.TabCtrl.Controls.Add(Me.TabTrades)
        Me.TabCtrl.Controls.Add(Me.tabNetPositions)
        Me.TabCtrl.Controls.Add(Me.tabMargin)
        Me.TabCtrl.Controls.Add(Me.tabActivityLog)
        Me.TabCtrl.Controls.Add(Me.tabHoldings)
        Me.TabCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabCtrl.Location = New System.Drawing.Point(0, 0)
        Me.TabCtrl.Name = "TabCtrl"
        Me.TabCtrl.SelectedIndex = 0
        Me.TabCtrl.Size = New System.Drawing.Size(1000, 320)
        Me.TabCtrl.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabCtrl.TabIndex = 0
        '
        'TabOrders
        '
        Me.TabOrders.Location = New System.Drawing.Point(4, 22)
        Me.TabOrders.Name = "TabOrders"
        Me.TabOrders.Padding = New System.Windows.Forms.Padding(3)
        Me.TabOrders.Size = New System.Drawing.Size(992, 294)
        Me.TabOrders.TabIndex = 0
        Me.TabOrders.Text = "Orders"
        Me.TabOrders.UseVisualStyleBackColor = True
        '
        'TabTrades
        '
        Me.TabTrades.Location = New System.Drawing.Point(4, 22)
        Me.TabTrades.Name = "TabTrades"
        Me.TabTrades.Padding = New System.Windows.Forms.Padding(3)
        Me.TabTrades.Size = New System.Drawing.Size(992, 294)
        Me.TabTrades.TabIndex = 1
        Me.TabTrades.Text = "Trades"
        Me.TabTrades.UseVisualStyleBackColor = True
        '
        'tabNetPositions
        '
        Me.tabNetPositions.Location = New System.Drawing.Point(4, 22)
        Me.tabNetPositions.Name = "tabNetPositions"
        Me.tabNetPositions.Size = New System.Drawing.Size(992, 294)
        Me.tabNetPositions.TabIndex = 2
        Me.tabNetPositions.Text = "Net Positions"
        Me.tabNetPositions.UseVisualStyleBackColor = True
        '
        'tabMargin
        '
        Me.tabMargin.Location = New System.Drawing.Point(4, 22)
        Me.tabMargin.Name = "tabMargin"
        Me.tabMargin.Size = New System.Drawing.Size(992, 294)
        Me.tabMargin.TabIndex = 3
        Me.tabMargin.Text = "Margin"
        Me.tabMargin.UseVisualStyleBackColor = True
        '
        'tabActivityLog
        '
        Me.tabActivityLog.Location = New System.Drawing.Point(4, 22)
        Me.tabActivityLog.Name = "tabActivityLog"
        Me.tabActivityLog.Size = New System.Drawing.Size(992, 294)
        Me.tabActivityLog.TabIndex = 5
        Me.tabActivityLog.Text = "Activitiy Log"
        Me.tabActivityLog.UseVisualStyleBackColor = True
        '
        'tabHoldings
        '
        Me.tabHoldings.Location = New System.Drawing.Point(4, 22)
        Me.tabHoldings.Name = "tabHoldings"
        Me.tabHoldings.Size = New System.Drawing.Size(992, 294)
        Me.tabHoldings.TabIndex = 6
        Me.tabHoldings.Text = "Holdings"
        Me.tabHoldings.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "images.gif")
        Me.ImageList1.Images.SetKeyName(2, "images3.jpg")
        '
        'frmReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1000, 320)
        Me.Controls.Add(Me.TabCtrl)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmReport"
        Me.ShowIcon = False
        Me.Text = "Reports"
        Me.TabCtrl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#Region "Variable Section"

    ''' <summary>
    ''' TabCtrl is docked Fill with Fixed size mode, so it resizes with the form and every tab
    ''' header gets the same width. KeyPreview is on, so the form sees key events before the focused
    ''' control does.
    ''' </summary>
    Friend WithEvents TabCtrl As System.Windows.Forms.TabControl
    ''' <summary>
    ''' Tab position comes from the order in which pages are added to TabCtrl, not from TabIndex,
    ''' which jumps from 3 to 5 and only affects focus order. Each page is 992 by 294: the 1000 by
    ''' 320 client area less 4 px on each side, 22 px of tab strip at the top and 4 px at the
    ''' bottom.
    ''' </summary>
    Friend WithEvents TabOrders As System.Windows.Forms.TabPage
    Friend WithEvents TabTrades As System.Windows.Forms.TabPage
    Friend WithEvents tabNetPositions As System.Windows.Forms.TabPage
    Friend WithEvents tabMargin As System.Windows.Forms.TabPage
    Friend WithEvents tabActivityLog As System.Windows.Forms.TabPage
    Friend WithEvents tabHoldings As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Enabled with Interval 1, so it starts ticking once the form's thread pumps messages. A
    ''' Windows Forms timer cannot fire faster than the system timer resolution, so 1 means as often
    ''' as it can.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents SDialog1 As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' Images are loaded from the ImageStream resource, and the entries at indices 1 and 2 are
    ''' given the keys "images.gif" and "images3.jpg".
    ''' </summary>
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    ''' <summary>
    ''' Not created here; it stays Nothing until some member assigns a frmwebBrowser, and only then
    ''' can its events be handled.
    ''' </summary>
    Private WithEvents ObjWeb As frmwebBrowser
    ''' <summary>
    ''' Public and untyped, so code outside the form can read or change entries, and every value
    ''' comes back as Object and needs a cast.
    ''' </summary>
    Public m_ContainScrip As New ArrayList
    Public arrScripCode As New ArrayList
    Public arrCurrentRate As New ArrayList

    Private m_TradeButtonStatus As Short = 70
    Private m_HoldingBtnStatus As Short = 70
    Private m_getRatebtnStatus As Short = 70
    Private m_MarginbtnStatus As Short = 30

    ''' <summary>
    ''' Created when the form is constructed. Only the grids declared WithEvents can be named in
    ''' Handles clauses, and grOrderDetail is the one kept Private.
    ''' </summary>
    Public WithEvents grOrders As New System.Windows.Forms.DataGridView
    Public grTrades As New System.Windows.Forms.DataGridView
    Public WithEvents grNetPos As New System.Windows.Forms.DataGridView
    Public grMargin As New System.Windows.Forms.DataGridView
    Public WithEvents grHoldings As New System.Windows.Forms.DataGridView
    Public WithEvents grHoldingsComm As New System.Windows.Forms.DataGridView
    Private grOrderDetail As New System.Windows.Forms.DataGridView
    Private DisFrombottom As Short = 50
    ''' <summary>
    ''' Declared As Object, so the 5 is stored boxed and any arithmetic with it is late-bound and
    ''' resolved at run time.
    ''' </summary>
    Private DisFromLeft As Object = 5
    Private IsLoadComplete As Boolean = False
    Private m_bSortNetPos As Boolean = False
    Private m_GridRow As DataGridViewRow

    ''' <summary>
    ''' Text constants kept in one place so every lookup by the same name matches. m_Status and
    ''' m_LocalOrderID are the only Public ones, so code outside the class can use those two.
    ''' </summary>
    Private Const m_Exch As String = "Exch"
    Private Const m_ExchType As String = "Exch Type"
    Private Const m_ScripCode As String = "Scrip Code"
    Private Const m_Name As String = "Name"
    Private Const m_BuySell As String = "BuySell"
    Private Const m_Qty As String = "Qty"
    Private Const m_OrderRequesterCode As String = "Order Requester"
    Private Const m_AtMarket As String = "AtMarket"
    Private Const m_OrderFor As String = "OrderFor"
    Private Const m_Rate As String = "Rate"
    Private Const m_WithSL As String = "With SL"
    Private Const m_TriggerRate As String = "Trigger Rate"
    Private Const m_SLTriggered As String = "SL Triggered"
    Private Const m_TradedQty As String = "Traded Qty"
    Private Const m_AvgTradedRate As String = "AvgTraded Rate"
    Private Const m_BrokerOrderID As String = "Broker OrderID"
    Private Const m_ExchangeOrderID As String = "Exchange OrderID"
    Private Const m_LastExchangeTime As String = "Last Exchange Time"
    Public Const m_Status As String = "Status"
    Private Const m_PendingQty As String = "Pending Qty"
    Private Const m_ExchTradeID As String = "Exch TradeID"
    Private Const m_TradeTime As String = "Trade Time"

    Private Const m_TT As String = "TT"

    Private Const m_BuyQty As String = "Buy Qty"
    Private Const m_BoughtQty As String = "Bought Qty"
    Private Const m_AvgBuyRate As String = "Avg Buy Rate"
    Private Const m_BuyValue As String = "Buy Value"
    Private Const m_SellQty As String = "Sell Qty"
    Private Const m_AvgSellRate As String = "Avg Sell Rate"
    Private Const m_SellValue As String = "Sell Value"
    Private Const m_NetQty As String = "Net Qty"
    Private Const m_BookedPL As String = "Booked PL"
    Private Const m_MtmPL As String = "MtmPL"
    Private Const m_CurrRate As String = "Current Rate"
    Private Const m_Description As String = "Description"
    Private Const m_Amount As String = "Amount"
    Private Const m_ExchTime As String = "Exchange Time"
    Private Const m_ExchangeOrderTime As String = "Exchange Order Time"
    Private Const m_OldOrderQty As String = "Old Order Qty"
    Private Const m_BseCode As String = "Bse Code"
    Private Const m_NseCode As String = "Nse Code"
    Private Const m_Haircut As String = "%Haircut"
    Private Const m_TotalQty As String = "Total Qty"
    Private Const m_SoldQty As String = "Sold Qty"
    Private Const m_QtyToSell As String = "Qty To Sell"
    Private Const m_SellInBse As String = "Square Off In Bse"
    Private Const m_SellInNse As String = "Square Off In Nse"
    Private Const m_value As String = "Value"
    Private Const m_AtMkt As String = "AtMkt"
    Private Const m_ColExercise As String = "Exercise"
    Private Const m_NseRate As String = "NSERate"
    Private Const m_BseRate As String = "BSERate"
    Public Const m_LocalOrderID As String = "LocalOrderID"
    Private Const m_PL As String = "P/L"
    Private Const m_ClsRate As String = "Cls Rate"
    Private Const m_TradeType As String = "Trade Type"
    Private Const m_EIcon As String = "Information"
    Private Const m_HistoricalChart As String = "Chart"
    Private Const m_OpenQty As String = "Open Qty"
    Private Const m_AvgOpenRate As String = "Avg. Open Rate"
    Private Const m_UniqueOrderID As String = "UniqueOrderID"
    Private Const m_OrderValidity As String = "OrderValidity"
    Private Const m_OrderValidityDate As String = "OrderValidityDate"

    ''' <summary>
    ''' Consecutive Short codes from 0 to 10, with 0 named as the all-statuses choice, so a status
    ''' value stays within that range.
    ''' </summary>
    Private Const m_OSAll As Short = 0
    Private Const m_OSSendTo5P As Short = 1
    Private Const m_RecvBy5P As Short = 2
    Private Const m_RejectedBy5P As Short = 3
    Private Const m_SendToExch As Short = 4
    Private Const m_RecvByExch As Short = 5
    Private Const m_RejectedByExch As Short = 6
    Private Const m_OSPartly As Short = 7
    Private Const m_OSFully As Short = 8
    Private Const m_OSCancelled As Short = 9
    Private Const m_OSFrozen As Short = 10

    ''' <summary>
    ''' Exchange codes run 0 to 3 and share values with the instrument codes below, so a bare Short
    ''' does not show which set it belongs to.
    ''' </summary>
    Private Const m_ExchangeAll As Short = 0
    Private Const m_ExchangeNSE As Short = 1
    Private Const m_ExchangeBSE As Short = 2
    Private Const m_ExchangeMCX As Short = 3

    Private Const m_InstrumentAll As Short = 0
    Private Const m_InstrumentCash As Short = 1
    Private Const m_InstrumentDrvi As Short = 2
    Private Const m_InstrumentCurrency As Short = 3

#End Region

#Region "Controls Objects Variable"

    ''' <summary>
    ''' InitializeComponent adds none of these to the tab pages, so each starts with default size,
    ''' text and position and no parent.
    ''' </summary>
    Friend WithEvents btnSaveOReport As New System.Windows.Forms.Button
    Friend WithEvents btnSaveTReport As New System.Windows.Forms.Button
    Friend WithEvents btnSaveHReport As New System.Windows.Forms.Button
    Friend WithEvents btnSaveNetPReport As New System.Windows.Forms.Button
    Friend WithEvents btnModifyOrder As New System.Windows.Forms.Button
    Friend WithEvents btnCancelOrder As New System.Windows.Forms.Button
    Friend WithEvents btnCancelAll As New System.Windows.Forms.Button
    Friend WithEvents btnSquareOff As New System.Windows.Forms.Button
    Friend WithEvents btnUpdateMargin As New System.Windows.Forms.Button
    Friend WithEvents btnUpdateHoldings As New System.Windows.Forms.Button
    Friend WithEvents btnUpdateOrders As New System.Windows.Forms.Button
    Friend WithEvents btnUpdateTrades As New System.Windows.Forms.Button
    Friend WithEvents btnUpdateNetPosition As New System.Windows.Forms.Button
    Friend WithEvents btnGetRates As New System.Windows.Forms.Button
    Friend WithEvents btnShow As New System.Windows.Forms.Button
    Friend WithEvents btnCloseOrderDetail As New System.Windows.Forms.Button

    Friend WithEvents lblOrderWait As New System.Windows.Forms.Label
    Friend WithEvents lblTradeWait As New System.Windows.Forms.Label
    Friend WithEvents lblNetPositionWait As New System.Windows.Forms.Label
    Friend WithEvents lblHoldingWait As New System.Windows.Forms.Label
    Private grbOrderDetail As New System.Windows.Forms.GroupBox

    Friend WithEvents cmbOrderStatus As New System.Windows.Forms.ComboBox
    Friend WithEvents cmbOrderExchange As New System.Windows.Forms.ComboBox
    Friend WithEvents cmbOrderInstrument As New System.Windows.Forms.ComboBox
    Friend WithEvents cmbTradesExchange As New System.Windows.Forms.ComboBox
    Friend WithEvents cmbTradesInstrument As New System.Windows.Forms.ComboBox
    Friend WithEvents cmbNetPosExchange As New System.Windows.Forms.ComboBox
    Friend WithEvents cmbNetPosInstrument As New System.Windows.Forms.ComboBox
    Friend WithEvents cmbHoldingExch As New System.Windows.Forms.ComboBox

    Friend WithEvents quavotraClientCode As New QUAVOTRA
    Friend WithEvents atbholding As New QUAVOTRA

    Friend WithEvents TxtHistoricalMessage As New System.Windows.Forms.RichTextBox
    Dim lblclient As New System.Windows.Forms.Label
    Friend WithEvents lblHelp As New System.Windows.Forms.Label
    Dim lblMessage As New System.Windows.Forms.Label
    ''' <summary>
    ''' Public so that code outside the form can set the row-count and holding totals these labels
    ''' show.
    ''' </summary>
    Public lblOrderTotRow As New Label
    Public lblTradeTotRow As New Label
    Public lblNetTotRow As New Label
    Public lblHoldTotRow As New Label
    Public lblExeriseTotRow As New Label
    Public mlblCashShortHolding As New Label
    Public mlblCashLongHolding As New Label
    Public mlblDeriShortHolding As New Label
    Public mlblDeriLongHolding As New Label

    ''' <summary>
    ''' Kept Private, so other classes reach it only through members of this class.
    ''' </summary>
    Private m_ClientCode As String
    Private m_bReturnValue As Boolean = False


    ''' <summary>
    ''' Position and size values all start at zero.
    ''' </summary>
    Private m_iLeft As Integer = 0
    Private m_iTop As Integer = 0
    Private m_iHeight As Integer = 0
    Private m_iwidth As Integer = 0

#End Region

End Class
