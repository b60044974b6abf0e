' Declares the frmReport state shared by its partial files, then builds the form's fixed layout.
' Grids, buttons, labels and combo boxes are created by field initializers but not placed on any
' tab here. InitializeComponent fills the form with a tab control of seven pages. It also adds a
' save dialog and a nine-item context menu, seven of them filters and two for fitting, and enables
' Timer1 at a 1 ms interval, so it ticks as soon as the message loop runs. Option Strict On covers
' only this file, so the other partial files keep their own setting.
Option Explicit On
Option Strict On

Imports System.Threading.Thread
Imports System.ComponentModel
Imports C1.Win.C1FlexGrid
Imports System.Collections.Generic
Imports System.Data.DataTableExtensions
Imports System.Threading
Imports Newtonsoft.Json
Imports System.Net.Http

Imports System.IO.File
Imports Newtonsoft.Json.Linq


Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

#Region "Var"

    ''' <summary>
    ''' A class-level Dim declares a Private field, so these are reachable from every partial file
    ''' of frmReport but not from other classes.
    ''' </summary>
    Dim SliceEnable As Boolean = False
    Dim Qtylimit As Long = 0
    Dim Slot As String = ""
    ''' <summary>
    ''' Being Public and untouched here, loadcount starts at 0 until another part of the program
    ''' sets it.
    ''' </summary>
    Public loadcount As Integer
    ''' <summary>
    ''' ArrayList holds Object, so with Option Strict On every read from these lists needs an
    ''' explicit cast.
    ''' </summary>
    Public m_ContainScrip As Collections.ArrayList = New Collections.ArrayList
    ''' <summary>
    ''' Each list is created with the form, so it starts empty rather than Nothing and can be added
    ''' to at once.
    ''' </summary>
    Public arrScripCode As Collections.ArrayList = New Collections.ArrayList
    Public arrCurrentRate As Collections.ArrayList = New Collections.ArrayList
    Public arrOrdReqCode As Collections.ArrayList = New Collections.ArrayList
    Public arrFilter As New ArrayList
    Public sfsize As String = ""

    ''' <summary>
    ''' The initial status values are 70 for the trade, holding and rate buttons and 30 for the
    ''' margin button.
    ''' </summary>
    Private m_TradeButtonStatus As Integer = 70
    Private m_HoldingBtnStatus As Integer = 70
    Private m_getRatebtnStatus As Integer = 70
    Private m_MarginbtnStatus As Integer = 30
    ''' <summary>
    ''' WithEvents binds any Handles clauses to whichever grid the field holds, so assigning a new
    ''' grid moves those handlers to it. grTrades, grNetPos and the other plain grid fields need
    ''' AddHandler instead.
    ''' </summary>
    Public WithEvents grOrders As DataGridView = New DataGridView()

    ''' <summary>
    ''' Like grOrders, this grid uses WithEvents, so a Handles clause anywhere in the class stays
    ''' bound when a different grid is assigned to the field.
    ''' </summary>
    Public WithEvents grOrdersGTTSIP As DataGridView = New DataGridView()


    Public WithEvents grTrades As DataGridView = New DataGridView()
    Public WithEvents grNetPos As DataGridView = New DataGridView()
    ''' <summary>
    ''' These two margin grids lack WithEvents, so no Handles clause can name them, and any event
    ''' wiring for them has to go through AddHandler.
    ''' </summary>
    Public grMargin As DataGridView = New DataGridView()
    Public grMarginComm As DataGridView = New DataGridView()
    'EQUITY CHANGES START
    Public WithEvents grHoldingsAPI As DataGridView = New DataGridView()
    'EQUITY CHANGES END
    Public WithEvents grHoldings As DataGridView = New DataGridView()
    Public WithEvents grHoldingsNonPOA As DataGridView = New DataGridView()
    Public WithEvents grHoldingsComm As DataGridView = New DataGridView()
    Protected WithEvents grOrderDetail As DataGridView = New DataGridView()
    Public WithEvents btnSaveOReportVTT As Button = New Button()
    Public WithEvents btnSaveOReport As Button = New Button()
    Public WithEvents btnSaveTReport As Button = New Button()
    Public WithEvents btnSaveHReport As Button = New Button()
    Public WithEvents btnSaveNetPReport As Button = New Button()
    Public WithEvents btnModifyOrder As Button = New Button()
    Public WithEvents btnModifyOrderVTT As Button = New Button()
    Public WithEvents btnCancelOrderVTT As Button = New Button()
    Public WithEvents btnCancelOrder As Button = New Button()
    Public WithEvents btnCancelAllVTT As Button = New Button()
    Public WithEvents btnCancelAll As Button = New Button()
    Public WithEvents btnSquareOffAll As Button = New Button()
    Public WithEvents btnUpdateMargin As Button = New Button()
    Public WithEvents btnUpdateHoldings As Button = New Button()
    Public WithEvents btnTransfer As Button = New Button()
    Public WithEvents btnSellAuthorize As Button = New Button()
    Public WithEvents btnUpdateOrdersVTT As Button = New Button()
    Public WithEvents btnUpdateOrders As Button = New Button()
    Public WithEvents btnUpdateTrades As Button = New Button()
    Public WithEvents btnUpdateNetPosition As Button = New Button()
    Public WithEvents btnGetRates As Button = New Button()
    Public WithEvents btnShow As Button = New Button()
    Public WithEvents btnCloseOrderDetail As Button = New Button()
    Public WithEvents btnExternalHolding As Button = New Button()
    Public WithEvents btnTradesConvert As Button = New Button()
    Public WithEvents btnPositionConvert As Button = New Button()

    Public WithEvents lblOrderWait As Label = New Label()
    Public WithEvents lblTradeWait As Label = New Label()
    Public WithEvents lblNetPositionWait As Label = New Label()
    Public WithEvents lblHoldingWait As Label = New Label()

    Public WithEvents grbOrderDetail As System.Windows.Forms.GroupBox = New GroupBox()
    Dim DisFrombottom As Integer = 50
    Dim DisFromLeft As Integer = 5
    Public WithEvents cmbOrderStatus As ComboBox = New ComboBox()
    Public WithEvents cmbOrderStatusVTT As ComboBox = New ComboBox()
    Public WithEvents cmbOrderExchange As ComboBox = New ComboBox()
    Public WithEvents cmbOrderVTTExch As ComboBox = New ComboBox()
    Public WithEvents cmbOrderInstrument As ComboBox = New ComboBox()
    Public WithEvents cmbOrderInstrumentVTT As ComboBox = New ComboBox()
    Public WithEvents cmbOrdReqCode As ComboBox = New ComboBox()
    Public WithEvents cmbOrdReqCodeVTT As ComboBox = New ComboBox()
    Public WithEvents cmbTradesExchange As ComboBox = New ComboBox()
    Public WithEvents cmbTradesInstrument As ComboBox = New ComboBox()
    Public WithEvents cmbNetPosExchange As ComboBox = New ComboBox()
    Public WithEvents cmbNetPosInstrument As ComboBox = New ComboBox()
    Public WithEvents cmbHoldingExch As ComboBox = New ComboBox()
    Public WithEvents cmbNetPosType As ComboBox = New ComboBox()
    Public WithEvents cmbNetPosSegment As ComboBox = New ComboBox()
    ''' <summary>
    ''' Both fields hold separate QUAVOTRA instances. As New and = New() create them the same way,
    ''' each when the form is constructed.
    ''' </summary>
    Public WithEvents quavotraClientCode As QUAVOTRA = New QUAVOTRA()
    Public WithEvents atbholding As New QUAVOTRA
    Public WithEvents TxtHistoricalMessage As System.Windows.Forms.RichTextBox = New RichTextBox()
    ''' <summary>
    ''' Apart from lblHelp, the labels from here on are plain fields, so a Handles clause cannot
    ''' bind their events.
    ''' </summary>
    Public lblclient As Label = New Label()
    Public WithEvents lblHelp As Label = New Label()
    Public lblMessage As Label = New Label()
    Public lblOrderTotRow As Label = New Label()
    Public lblOrderTotRowVTT As Label = New Label()
    Public lblTradeTotRow As Label = New Label()
    Public lblNetTotRow As Label = New Label()
    Public lblHoldTotRow As Label = New Label()
    Public lblExeriseTotRow As Label = New Label()
    'EQUITY CHANGES START
    Public mlblCashShortHolding As Label = New Label
    ''' <summary>
    ''' New Label without parentheses calls the same parameterless constructor as New Label().
    ''' </summary>
    Public mlblCashLongHolding As Label = New Label
    Public mlblCurrShortHolding As Label = New Label
    Public mlblCurrLongHolding As Label = New Label
    Public mlblDeriShortHolding As Label = New Label
    Public mlblDeriLongHolding As Label = New Label
    'EQUITY CHANGES END
    Dim IsLoadComplete As Boolean = False
    ''' <summary>
    ''' Every Boolean flag here starts False, and each Integer position and size field starts at 0
    ''' until the form's layout code sets it.
    ''' </summary>
    Dim m_bReturnValue As Boolean = False
    Dim m_bSortNetPos As Boolean = False
    Dim m_iLeft As Integer = 0
    Dim m_iTop As Integer = 0
    Dim m_iHeight As Integer = 0
    Dim m_iwidth As Integer = 0
    ''' <summary>
    ''' The five instrument values are distinct and run from 0 to 4. They are writable fields rather
    ''' than Const.
    ''' </summary>
    Dim m_InstrumentAll As Integer = 0
    Dim m_InstrumentCash As Integer = 1
    Dim m_InstrumentDrvi As Integer = 2
    Dim m_InstrumentCurrency As Integer = 3
    Dim m_InstrumentComm As Integer = 4
    Dim m_NetPosDropdownText As String = ""
    ''' <summary>
    ''' One ScripMasterForHashTbl instance is created per form and shared by every method that uses
    ''' this field.
    ''' </summary>
    Dim objScripsInHash As ScripMasterForHashTbl = New ScripMasterForHashTbl()
    Dim nBodQty As Long = 0
#End Region

    ''' <summary>
    ''' Field initializers run before this body, so every grid, button, label and combo box declared
    ''' above already exists when InitializeComponent runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over Dispose when Just My Code is enabled.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only Timer1, the two image lists and mnuPopUp are created on this container, so only
        ' they are released here. When disposing is False this runs from finalization and must not
        ' touch managed objects.
        If disposing AndAlso components IsNot Nothing Then
            ' Disposing the container also stops Timer1, so its Tick no longer fires once the form
            ' is disposed.
            components.Dispose()
        End If
        ' The base call comes last so the form's own handle and child controls are released after
        ' the container.
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReport))
        Me.TabCtrl = New System.Windows.Forms.TabControl()
        Me.TabOrders = New System.Windows.Forms.TabPage()
        Me.TabTrades = New System.Windows.Forms.TabPage()
        Me.tabNetPositions = New System.Windows.Forms.TabPage()
        Me.tabMargin = New System.Windows.Forms.TabPage()
        Me.tabActivityLog = New System.Windows.Forms.TabPage()
        Me.tabHoldings = New System.Windows.Forms.TabPage()
        Me.TabVTTSIPorders = New System.Windows.Forms.TabPage()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.mnuPopUp = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuSetFilter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuQtyFilter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRateFilter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStatusFilter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBuySellFilter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuValidityFilter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProductFilter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFittosize = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnufittoheader = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabCtrl.SuspendLayout()
        Me.mnuPopUp.SuspendLayout()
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
        Me.TabCtrl.Controls.Add(Me.TabVTTSIPorders)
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
        Me.TabOrders.BackColor = System.Drawing.Color.Transparent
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
        Me.TabTrades.BackColor = System.Drawing.Color.Transparent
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
        Me.tabNetPositions.BackColor = System.Drawing.Color.Transparent
        Me.tabNetPositions.Location = New System.Drawing.Point(4, 22)
        Me.tabNetPositions.Name = "tabNetPositions"
        Me.tabNetPositions.Size = New System.Drawing.Size(992, 294)
        Me.tabNetPositions.TabIndex = 2
        Me.tabNetPositions.Text = "Net Positions"
        Me.tabNetPositions.UseVisualStyleBackColor = True
        '
        'tabMargin
        '
        Me.tabMargin.BackColor = System.Drawing.Color.Transparent
        Me.tabMargin.Location = New System.Drawing.Point(4, 22)
        Me.tabMargin.Name = "tabMargin"
        Me.tabMargin.Size = New System.Drawing.Size(992, 294)
        Me.tabMargin.TabIndex = 3
        Me.tabMargin.Text = "Margin"
        Me.tabMargin.UseVisualStyleBackColor = True
        '
        'tabActivityLog
        '
        Me.tabActivityLog.BackColor = System.Drawing.Color.Transparent
        Me.tabActivityLog.Location = New System.Drawing.Point(4, 22)
        Me.tabActivityLog.Name = "tabActivityLog"
        Me.tabActivityLog.Size = New System.Drawing.Size(992, 294)
        Me.tabActivityLog.TabIndex = 5
        Me.tabActivityLog.Text = "Activitiy Log"
        Me.tabActivityLog.UseVisualStyleBackColor = True
        '
        'tabHoldings
        '
        Me.tabHoldings.BackColor = System.Drawing.Color.Transparent
        Me.tabHoldings.Location = New System.Drawing.Point(4, 22)
        Me.tabHoldings.Name = "tabHoldings"
        Me.tabHoldings.Size = New System.Drawing.Size(992, 294)
        Me.tabHoldings.TabIndex = 6
        Me.tabHoldings.Text = "Holdings"
        Me.tabHoldings.UseVisualStyleBackColor = True
        '
        'TabVTTSIPorders
        '
        Me.TabVTTSIPorders.Location = New System.Drawing.Point(4, 22)
        Me.TabVTTSIPorders.Name = "TabVTTSIPorders"
        Me.TabVTTSIPorders.Size = New System.Drawing.Size(992, 294)
        Me.TabVTTSIPorders.TabIndex = 7
        Me.TabVTTSIPorders.Text = "VTT "
        Me.TabVTTSIPorders.UseVisualStyleBackColor = True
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
        Me.ImageList1.Images.SetKeyName(1, "icon-graph.gif")
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList2.Images.SetKeyName(0, "icon-info.gif")
        '
        'mnuPopUp
        '
        Me.mnuPopUp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSetFilter, Me.mnuQtyFilter, Me.mnuRateFilter, Me.mnuStatusFilter, Me.mnuBuySellFilter, Me.mnuValidityFilter, Me.mnuProductFilter, Me.mnuFittosize, Me.mnufittoheader})
        Me.mnuPopUp.Name = "mnuPopUp1"
        Me.mnuPopUp.Size = New System.Drawing.Size(147, 202)
        '
        'mnuSetFilter
        '
        Me.mnuSetFilter.Name = "mnuSetFilter"
        Me.mnuSetFilter.Size = New System.Drawing.Size(146, 22)
        Me.mnuSetFilter.Text = "Name Filter"
        '
        'mnuQtyFilter
        '
        Me.mnuQtyFilter.Name = "mnuQtyFilter"
        Me.mnuQtyFilter.Size = New System.Drawing.Size(146, 22)
        Me.mnuQtyFilter.Text = "Qty Filter"
        '
        'mnuRateFilter
        '
        Me.mnuRateFilter.Name = "mnuRateFilter"
        Me.mnuRateFilter.Size = New System.Drawing.Size(146, 22)
        Me.mnuRateFilter.Text = "Rate Filter"
        '
        'mnuStatusFilter
        '
        Me.mnuStatusFilter.Name = "mnuStatusFilter"
        Me.mnuStatusFilter.Size = New System.Drawing.Size(146, 22)
        Me.mnuStatusFilter.Text = "Status Filter"
        '
        'mnuBuySellFilter
        '
        Me.mnuBuySellFilter.Name = "mnuBuySellFilter"
        Me.mnuBuySellFilter.Size = New System.Drawing.Size(146, 22)
        Me.mnuBuySellFilter.Text = "Buy/Sell Filter"
        '
        'mnuValidityFilter
        '
        Me.mnuValidityFilter.Name = "mnuValidityFilter"
        Me.mnuValidityFilter.Size = New System.Drawing.Size(146, 22)
        Me.mnuValidityFilter.Text = "Validity Filter"
        '
        'mnuProductFilter
        '
        Me.mnuProductFilter.Name = "mnuProductFilter"
        Me.mnuProductFilter.Size = New System.Drawing.Size(146, 22)
        Me.mnuProductFilter.Text = "Product Filter"
        '
        'mnuFittosize
        '
        Me.mnuFittosize.Name = "mnuFittosize"
        Me.mnuFittosize.Size = New System.Drawing.Size(146, 22)
        Me.mnuFittosize.Text = "Fit To Size"
        '
        'mnufittoheader
        '
        Me.mnufittoheader.Name = "mnufittoheader"
        Me.mnufittoheader.Size = New System.Drawing.Size(146, 22)
        Me.mnufittoheader.Text = "Fit to Header"
        '
        'frmReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(1000, 320)
        Me.Controls.Add(Me.TabCtrl)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(905, 200)
        Me.Name = "frmReport"
        Me.ShowIcon = False
        Me.Text = "Reports"
        Me.TabCtrl.ResumeLayout(False)
        Me.mnuPopUp.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

#Region "Screen"
#End Region


End Class
