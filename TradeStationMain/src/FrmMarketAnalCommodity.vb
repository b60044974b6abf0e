' Builds and runs a tabbed commodity market-analysis window with grids for 52-week highs and lows,
' top traded, top gainers and losers, single-trade quantity and value alerts, and an action watch
' of new highs and lows. The Load handler builds each tab's grid in a fixed order, seeds the
' 52-week and action grids from global collections, then asks the server to start analyzer
' broadcasts. Visibility changes and closing start or stop those broadcasts, and closing only
' hides the form. Broadcast entry points called from other threads move onto the UI thread with
' Invoke, resolve scrip details through g_ScripInHash or g_DSScripMaster, and insert or rebuild
' grid rows. Three grids save their column layout on every width change, and ResetColumns reads it
' back when those grids are built.
Imports System.Runtime.InteropServices
Imports Functions.MyFunc
Imports AppUserRights.UserRightsFunc

Public Class FrmMarketAnalCommodity
    ' The MarketAnalyzer window will be moved and resized in MarketAnal_maximized form.It will receive the parameter of window position
    ' which will be used to set the window position when it is brought to normal state.
    Private m_Left As Integer = 0
    Private m_Top As Integer = 0
    Private m_Height As Integer = 0
    Private m_Width As Integer = 0

    ''' <summary>
    ''' Kept for the window's analysis type and form name; nothing in the methods shown here reads
    ''' or writes these two fields.
    ''' </summary>
    Private m_WindowType As MarketAnalysis            'as it will get used at various place
    Private m_Form As MarketAnalysisFormName
    Public WithEvents ObjMyGrid As DataGridView
    ''' <summary>
    ''' txtControl is never created here, so its TextChanged handler only runs if outside code
    ''' assigns a control; btnCriteriaB_Click also writes the built query text into it.
    ''' </summary>
    Public WithEvents txtControl As QUAVOTRA
    Public WithEvents gr52WeekHigh As New DataGridView, gr52WeekLow As New DataGridView, grTopTrader As New DataGridView
    Public WithEvents grTopGainer As New DataGridView, grTopLosser As New DataGridView, grTrededQty As New DataGridView
    Public WithEvents grTrededVolum As New DataGridView, grUserDefineVolum As New DataGridView, grActionWatch As New DataGridView
    Private WithEvents quavotraSingleTradedQty As New QUAVOTRA, quavotraSingleTradedVal As New QUAVOTRA, quavotraUserDefinCon As New QUAVOTRA
    Private WithEvents btnSingleTradedQty As New Button, btnSingleTradedVal As New Button, btnUserDefinCon As New Button
    ''' <summary>
    ''' btnCriteriaB is declared without New, so its Click handler fires only once some other code
    ''' assigns a button to it.
    ''' </summary>
    Private WithEvents btnCriteriaB As Button, btnbuildCriteria As New Button
    ''' <summary>
    ''' Exchange and High/Low filter boxes for the action watch; UpdateActionWatch reads their
    ''' Checked state on every update, so clearing a box stops matching rows from being added but
    ''' leaves existing rows in place.
    ''' </summary>
    Private WithEvents chkMCX As New CheckBox, chkNCDEX As New CheckBox, chkNSEL As New CheckBox
    Private WithEvents chkHigh As New CheckBox, chkLow As New CheckBox
    Private lblControl As Label
    ''' <summary>
    ''' Receives the query built by frmCriteriaBuilder; reset to empty each time the builder opens,
    ''' so a cancelled dialog leaves it blank.
    ''' </summary>
    Public InternalQuery As String = ""                 'Save string
    Dim Flag As Boolean = True
    ' global variable to use in analyzer grid 
    Public Const cExchType As String = "ExchType"
    Public Const cCODE As String = "Code"
    Public Const cSYMBOL As String = "Symbol"
    Public Const cCURRENTRATE As String = "Current Rate"
    Public Const cVALUE As String = "Value"
    Public Const cCHANGE As String = "Change"
    Public Const cPCHANGE As String = "PChange"
    Public Const cPreviousClose As String = "PreviousClose"
    Public Const cTRADEQTY As String = "TradeQty"
    Public Const cWEEKHIGH As String = "WeekHigh"
    Private Const cWEEKHIGHON As String = "WeekHighOn"
    Private Const cWEEKLOWON As String = "WeekLowOn"
    Private Const cWEEKLOW As String = "WeekLow"
    Private Const cEXCH As String = "Exch"
    Private Const cACTIONSTATUS As String = "Status"
    Private Const cTIME As String = "Time"
    Private Const cTotalQtyTraded As String = "TotalQtyTraded"
    Private Const cTotalValueTraded As String = "TotalValueTraded"
    Private Const cLstTradePrice As String = "LstTradePrice"

    ''' <summary>
    ''' Group boxes that hold the action watch's exchange and High/Low check boxes across the top of
    ''' tabPage9.
    ''' </summary>
    Private grbGroupHL As New GroupBox
    Private grbGroupHLExch As New GroupBox

    ''' <summary>
    ''' 'This is used to store single traded Qty and value
    ''' </summary>
    ''' <remarks></remarks>
    Public m_SingleTradeQty As Long = 0
    Public m_SingleTradeValue As Long = 0
    ''' <summary>
    ''' The four position properties are written by outside code; FrmMarketAnal_VisibleChanged
    ''' copies them back onto the form whenever m_Height is greater than 10, so a height of 10 or
    ''' less means no stored position is applied.
    ''' </summary>
    Public Property pLeft() As Integer
        Get
            pLeft = m_Left
        End Get
        Set(ByVal pValue As Integer)
            m_Left = pValue
        End Set
    End Property
    Public Property pTop() As Integer
        Get
            pTop = m_Top
        End Get
        Set(ByVal pValue As Integer)
            m_Top = pValue
        End Set
    End Property
    Public Property pHeight() As Integer
        Get
            pHeight = m_Height
        End Get
        Set(ByVal pValue As Integer)
            m_Height = pValue
        End Set
    End Property
    Public Property pWidth() As Integer
        Get
            pWidth = m_Width
        End Get
        Set(ByVal pValue As Integer)
            m_Width = pValue
        End Set
    End Property
    ''' <summary>
    ''' Builds the 52-week-high tab: common columns, then the 52WeekHigh value column. Saved widths
    ''' are applied if present; otherwise fixed defaults are used.
    ''' </summary>
    Private Sub Create52WeekHigh()
        Dim i As Integer
        Try
            tabPage1.Controls.Add(gr52WeekHigh)
            GridSetting(gr52WeekHigh)
            gr52WeekHigh.Width = tabCont1.SelectedTab.Width
            gr52WeekHigh.Height = tabCont1.SelectedTab.Height - 35
            AddCommanColInGrid(gr52WeekHigh)
            gr52WeekHigh.MultiSelect = False
            gr52WeekHigh.Columns.Add(cWEEKHIGH, "52WeekHigh")
            ' ResetColumns returns False when no saved layout exists or loading it failed, so only
            ' then are the hard-coded widths applied; with a saved layout the saved widths win.
            If ResetColumns(MarketAnalysisFormName.MarketAnalWeek52HighComm) = False Then
                gr52WeekHigh.Columns(cEXCH).Width = 30
                gr52WeekHigh.Columns(cExchType).Width = 30
                gr52WeekHigh.Columns(cSYMBOL).Width = 150
                gr52WeekHigh.Columns(cCODE).Width = 60
            End If


            gr52WeekHigh.Columns(cCODE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gr52WeekHigh.Columns(cWEEKHIGH).DefaultCellStyle.Format = "##0.00"
            gr52WeekHigh.Columns(cWEEKHIGH).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gr52WeekHigh.Columns(cWEEKHIGH).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Docking to Fill overrides the Width and Height set above, so the grid tracks the tab
            ' page's size.
            gr52WeekHigh.Dock = DockStyle.Fill
            ' Sorting is turned off for every column, including any added by ResetColumns, which
            ' runs before this loop.
            For i = 0 To gr52WeekHigh.Columns.Count - 1
                gr52WeekHigh.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ' This is main function which handles the action watch grid structure,which will be used to show img action.
    Private Sub CreateActionWatch()
        Dim i As Integer
        Try
            ' Builds the action-watch tab. The filter check boxes sit above the grid, which is why
            ' its height is the tab height less 35. The grid has no ExchType column, so it adds
            ' its own columns instead of calling AddCommanColInGrid.
            tabPage9.Controls.Add(grActionWatch)
            GridSetting(grActionWatch)
            AddOtherControlsOfActionW()                                                 'adding some contrtols into action watch
            grActionWatch.Width = tabCont1.SelectedTab.Width
            grActionWatch.Height = tabCont1.SelectedTab.Height - 35
            grActionWatch.MultiSelect = False
            grActionWatch.Columns.Add(cEXCH, "Exchange")
            grActionWatch.Columns(cEXCH).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            grActionWatch.Columns.Add(cCODE, "Token")
            grActionWatch.Columns(cCODE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grActionWatch.Columns(cCODE).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            grActionWatch.Columns.Add(cSYMBOL, "Scrip Name")
            grActionWatch.Columns(cSYMBOL).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            grActionWatch.Columns.Add(cACTIONSTATUS, cACTIONSTATUS)
            grActionWatch.Columns(cACTIONSTATUS).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            grActionWatch.Columns.Add(cCURRENTRATE, "Last Rate")
            grActionWatch.Columns(cCURRENTRATE).DefaultCellStyle.Format = "##0.00"
            grActionWatch.Columns(cCURRENTRATE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grActionWatch.Columns(cCURRENTRATE).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            grActionWatch.Columns.Add(cTIME, cTIME)

            ' ResetColumns runs after all six columns exist, so a saved layout can resize them;
            ' the defaults apply only when nothing was saved.
            If ResetColumns(MarketAnalysisFormName.MarketAnalActWatchComm) = False Then
                grActionWatch.Columns(cEXCH).Width = 30
                grActionWatch.Columns(cSYMBOL).Width = 150
                grActionWatch.Columns(cCODE).Width = 60
                grActionWatch.Columns(cACTIONSTATUS).Width = 70
                grActionWatch.Columns(cCURRENTRATE).Width = 70
            End If

            For i = 0 To grActionWatch.Columns.Count - 1
                grActionWatch.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable      'to avoid grid column sorting
            Next
            ' Replaying stored actions must come after the columns are added, because
            ' UpdateActionWatch exits without doing anything while the grid has no columns.
            FillActionGrid()                                                        ' This function is used to fill the action watch grid.
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Lays out the two filter group boxes side by side and checks every filter box, so by default
    ''' all High and Low actions on all listed exchanges are shown.
    ''' </summary>
    Private Sub AddOtherControlsOfActionW()
        Try
            tabPage9.Controls.Add(grbGroupHLExch)
            tabPage9.Controls.Add(grbGroupHL)

            grbGroupHLExch.Controls.Add(chkMCX)
            grbGroupHLExch.Controls.Add(chkNCDEX)
            grbGroupHL.Controls.Add(chkHigh)
            grbGroupHL.Controls.Add(chkLow)

            grbGroupHLExch.Width = 130
            grbGroupHLExch.Height = 26
            grbGroupHLExch.Left = 1
            grbGroupHLExch.Top = 0

            grbGroupHL.Width = 105
            grbGroupHL.Height = 26
            ' The High/Low group starts 5 pixels right of the exchange group: 1 + 130 + 5 = 136.
            grbGroupHL.Left = grbGroupHLExch.Left + grbGroupHLExch.Width + 5
            grbGroupHL.Top = grbGroupHLExch.Top

            chkHigh.Text = "High"
            chkLow.Text = "Low"

            chkMCX.Text = "MCX"
            chkNCDEX.Text = "NCDEX"

            chkMCX.AutoSize = True
            chkNCDEX.AutoSize = True
            chkNSEL.AutoSize = True
            chkHigh.AutoSize = True
            chkLow.AutoSize = True

            chkMCX.Left = 4
            chkMCX.Top = 7

            chkNCDEX.Left = chkMCX.Left + chkMCX.Width + 5
            chkNCDEX.Top = chkMCX.Top

            ' chkNSEL is positioned and checked here but is not added to either group box in this
            ' method; UpdateActionWatch still reads its Checked state for the N/S exchange pair.
            chkNSEL.Left = chkNCDEX.Left + chkNCDEX.Width + 5
            chkNSEL.Top = chkMCX.Top


            chkMCX.Checked = True
            chkNCDEX.Checked = True
            chkNSEL.Checked = True

            chkHigh.Left = 4
            chkHigh.Top = 7

            ' chkLow is placed at a fixed 50-pixel offset rather than after chkHigh's measured
            ' width: 4 + 50 = 54.
            chkLow.Left = chkHigh.Left + 50
            chkLow.Top = chkHigh.Top

            chkHigh.Checked = True
            chkLow.Checked = True

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the 52-week-low tab the same way as Create52WeekHigh, with a 52WeekLow value column
    ''' and its own saved-layout key.
    ''' </summary>
    Private Sub Create52WeekLow()
        Dim i As Integer
        Try
            TabPage2.Controls.Add(gr52WeekLow)
            GridSetting(gr52WeekLow)
            gr52WeekLow.Width = tabCont1.SelectedTab.Width               'getting 52 weeklow information
            gr52WeekLow.Height = tabCont1.SelectedTab.Height - 35        'getting 52 weeklow information 
            AddCommanColInGrid(gr52WeekLow)
            gr52WeekLow.MultiSelect = False
            gr52WeekLow.Columns.Add(cWEEKLOW, "52WeekLow")
            If ResetColumns(MarketAnalysisFormName.Week52HighWeek52LowComm) = False Then
                gr52WeekLow.Columns(cEXCH).Width = 30
                gr52WeekLow.Columns(cExchType).Width = 30
                gr52WeekLow.Columns(cSYMBOL).Width = 150
                gr52WeekLow.Columns(cCODE).Width = 60
            End If


            gr52WeekLow.Columns(cCODE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gr52WeekLow.Columns(cWEEKLOW).DefaultCellStyle.Format = "##0.00"
            gr52WeekLow.Columns(cWEEKLOW).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gr52WeekLow.Columns(cWEEKLOW).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            gr52WeekLow.Dock = DockStyle.Fill
            For i = 0 To gr52WeekLow.Columns.Count - 1
                gr52WeekLow.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable      'to avoid grid column sorting
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the top-traded grid. It takes the full tab height because this tab has no input row
    ''' above it, and its widths are fixed because no saved layout is read for it.
    ''' </summary>
    Private Sub CreateTopTraded()
        Dim i As Integer
        Dim lblTopTrader As New Label
        Try
            TabPage3.Controls.Add(grTopTrader)
            GridSetting(grTopTrader)
            grTopTrader.Top = 0

            grTopTrader.Width = tabCont1.SelectedTab.Width
            grTopTrader.Height = tabCont1.SelectedTab.Height

            AddCommanColInGrid(grTopTrader)
            grTopTrader.MultiSelect = False
            grTopTrader.Columns(cEXCH).Width = 20
            grTopTrader.Columns(cExchType).Width = 20
            grTopTrader.Columns(cSYMBOL).Width = 110
            grTopTrader.Columns(cCODE).Width = 50

            ' These three columns are filled by UpdateTopScrip_NonInvoke, which writes already
            ' formatted strings into them.
            grTopTrader.Columns.Add(cTotalQtyTraded, cTotalQtyTraded)
            grTopTrader.Columns.Add(cTotalValueTraded, cTotalValueTraded)
            grTopTrader.Columns.Add(cLstTradePrice, cLstTradePrice)

            grTopTrader.Columns(cTotalQtyTraded).DefaultCellStyle.Format = "##0"
            grTopTrader.Columns(cLstTradePrice).DefaultCellStyle.Format = "##0.00"
            grTopTrader.Columns(cTotalValueTraded).DefaultCellStyle.Format = "##0.00"

            grTopTrader.Columns(cCODE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grTopTrader.Columns(cTotalQtyTraded).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grTopTrader.Columns(cLstTradePrice).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grTopTrader.Columns(cTotalValueTraded).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            grTopTrader.Columns(cCODE).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            grTopTrader.Columns(cTotalQtyTraded).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            grTopTrader.Columns(cLstTradePrice).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            grTopTrader.Columns(cTotalValueTraded).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            For i = 0 To grTopTrader.Columns.Count - 1
                grTopTrader.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable                        'to avoid grid column sorting
            Next

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the top-gainer grid: the common columns plus previous close, current rate, absolute
    ''' change and percentage columns that UpdateTopGainerOrLoser fills.
    ''' </summary>
    Private Sub CreateTopGainer()
        Dim i As Integer
        Dim lblTopGainer As New Label

        Try
            TabPage4.Controls.Add(grTopGainer)
            GridSetting(grTopGainer)
            grTopGainer.Top = 0
            grTopGainer.Width = tabCont1.SelectedTab.Width
            grTopGainer.Height = tabCont1.SelectedTab.Height

            AddCommanColInGrid(grTopGainer)
            grTopGainer.MultiSelect = False

            grTopGainer.Columns.Add(cPreviousClose, "Previous Close")
            grTopGainer.Columns.Add(cCURRENTRATE, cCURRENTRATE)
            grTopGainer.Columns.Add(cCHANGE, cCHANGE)
            grTopGainer.Columns.Add(cPCHANGE, "%Gained")

            grTopGainer.Columns(cPreviousClose).DefaultCellStyle.Format = "##0.00"
            grTopGainer.Columns(cCHANGE).DefaultCellStyle.Format = "##0.00"
            grTopGainer.Columns(cPCHANGE).DefaultCellStyle.Format = "##0.00"
            grTopGainer.Columns(cCURRENTRATE).DefaultCellStyle.Format = "##0.00"

            grTopGainer.Columns(cEXCH).Width = 20
            grTopGainer.Columns(cExchType).Width = 20
            grTopGainer.Columns(cSYMBOL).Width = 100
            grTopGainer.Columns(cCODE).Width = 50
            grTopGainer.Columns(cPreviousClose).Width = 90
            grTopGainer.Columns(cCHANGE).Width = 80
            grTopGainer.Columns(cPCHANGE).Width = 70

            grTopGainer.Columns(cCODE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grTopGainer.Columns(cPreviousClose).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grTopGainer.Columns(cCHANGE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grTopGainer.Columns(cPCHANGE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grTopGainer.Columns(cCURRENTRATE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            grTopGainer.Columns(cCODE).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            grTopGainer.Columns(cPreviousClose).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            grTopGainer.Columns(cCHANGE).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            grTopGainer.Columns(cPCHANGE).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            grTopGainer.Columns(cCURRENTRATE).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            For i = 0 To grTopGainer.Columns.Count - 1
                grTopGainer.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable        'to avoid grid column sorting
            Next

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the top-loser grid with the same columns as the gainer grid; only the percentage
    ''' header differs. UpdateTopGainerOrLoser shows the percentage as an absolute value, so losses
    ''' appear positive here.
    ''' </summary>
    Private Sub CreateTopLosser()
        Dim i As Integer
        Dim lblTopLoser As New Label

        Try
            TabPage5.Controls.Add(grTopLosser)
            GridSetting(grTopLosser)
            grTopLosser.Top = 0
            grTopLosser.Width = tabCont1.SelectedTab.Width
            grTopLosser.Height = tabCont1.SelectedTab.Height

            AddCommanColInGrid(grTopLosser)
            grTopLosser.MultiSelect = False
            grTopLosser.Columns.Add(cPreviousClose, "Previous Close")
            grTopLosser.Columns.Add(cCURRENTRATE, cCURRENTRATE)
            grTopLosser.Columns.Add(cCHANGE, cCHANGE)
            grTopLosser.Columns.Add(cPCHANGE, "%Loss")

            grTopLosser.Columns(cPreviousClose).DefaultCellStyle.Format = "##0.00"
            grTopLosser.Columns(cCHANGE).DefaultCellStyle.Format = "##0.00"
            grTopLosser.Columns(cPCHANGE).DefaultCellStyle.Format = "##0.00"
            grTopLosser.Columns(cCURRENTRATE).DefaultCellStyle.Format = "##0.00"

            grTopLosser.Columns(cEXCH).Width = 20
            grTopLosser.Columns(cExchType).Width = 20
            grTopLosser.Columns(cSYMBOL).Width = 100
            grTopLosser.Columns(cCODE).Width = 50
            grTopLosser.Columns(cPreviousClose).Width = 90
            grTopLosser.Columns(cCHANGE).Width = 80
            grTopLosser.Columns(cPCHANGE).Width = 70

            grTopLosser.Columns(cCODE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grTopLosser.Columns(cPreviousClose).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grTopLosser.Columns(cCHANGE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grTopLosser.Columns(cPCHANGE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grTopLosser.Columns(cCURRENTRATE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            grTopLosser.Columns(cCODE).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            grTopLosser.Columns(cPreviousClose).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            grTopLosser.Columns(cCHANGE).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            grTopLosser.Columns(cPCHANGE).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            grTopLosser.Columns(cCURRENTRATE).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            For i = 0 To grTopLosser.Columns.Count - 1
                grTopLosser.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable                    'to avoid grid column sorting
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the single-traded-quantity tab: a label, a numeric input and a Show button across the
    ''' top, with the grid below them.
    ''' </summary>
    Private Sub CreateSingleTradeQty()
        Dim i As Integer
        Dim lblSingleTradeQty As New Label
        Try
            lblSingleTradeQty.Top = 6
            lblSingleTradeQty.Left = 2
            lblSingleTradeQty.AutoSize = True
            lblSingleTradeQty.Text = "Single Traded Qty >="
            btnSingleTradedQty.Text = "Show"
            quavotraSingleTradedQty.DataType = QUAVOTRA.MyStringType.Numeric
            ' Controls are chained left to right: the input starts 10 pixels after the label's
            ' right edge, and the button 2 pixels after the input.
            quavotraSingleTradedQty.Left = lblSingleTradeQty.Width + lblSingleTradeQty.Left + 10
            quavotraSingleTradedQty.Top = lblSingleTradeQty.Top - 2
            btnSingleTradedQty.Left = quavotraSingleTradedQty.Width + quavotraSingleTradedQty.Left + 2
            btnSingleTradedQty.Height = quavotraSingleTradedQty.Height
            btnSingleTradedQty.Top = quavotraSingleTradedQty.Top
            ' Diff_Request tells its two buttons apart by this Name, so the string must match the
            ' one tested there.
            btnSingleTradedQty.Name = "btnSingleTradedQty"
            TabPage6.Controls.Add(lblSingleTradeQty)
            TabPage6.Controls.Add(quavotraSingleTradedQty)
            TabPage6.Controls.Add(btnSingleTradedQty)
            TabPage6.Controls.Add(grTrededQty)
            GridSetting(grTrededQty)
            grTrededQty.Width = tabCont1.SelectedTab.Width
            grTrededQty.Height = tabCont1.SelectedTab.Height - 35
            AddCommanColInGrid(grTrededQty)

            grTrededQty.MultiSelect = False
            ' Quantity has no display format, so UpdateSingleTradedQtyByBroadCast_NotInvoke shows
            ' the Long value as it is.
            grTrededQty.Columns.Add(cTRADEQTY, "Traded Quantity")
            grTrededQty.Columns(cEXCH).Width = 30
            grTrededQty.Columns(cExchType).Width = 30
            grTrededQty.Columns(cSYMBOL).Width = 150
            grTrededQty.Columns(cCODE).Width = 60
            grTrededQty.Columns(cCODE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grTrededQty.Columns(cTRADEQTY).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grTrededQty.Columns(cTRADEQTY).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            For i = 0 To grTrededQty.Columns.Count - 1
                grTrededQty.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable            'to avoid grid column sorting
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the single-traded-value tab; the layout matches the quantity tab, except the label is
    ''' longer and the input sits 20 pixels after it.
    ''' </summary>
    Private Sub CreateSingleTradeValue()
        Dim i As Integer
        Dim lblSingleTradedVal As New Label
        Try
            lblSingleTradedVal.Top = 6
            lblSingleTradedVal.Left = 2
            lblSingleTradedVal.AutoSize = True
            lblSingleTradedVal.Text = "Single Traded Value >="
            btnSingleTradedVal.Text = "Show"
            quavotraSingleTradedVal.DataType = QUAVOTRA.MyStringType.Numeric
            quavotraSingleTradedVal.Left = lblSingleTradedVal.Width + lblSingleTradedVal.Left + 20
            quavotraSingleTradedVal.Top = lblSingleTradedVal.Top - 2
            btnSingleTradedVal.Left = quavotraSingleTradedVal.Width + quavotraSingleTradedVal.Left + 2
            btnSingleTradedVal.Height = quavotraSingleTradedVal.Height
            btnSingleTradedVal.Top = quavotraSingleTradedVal.Top
            ' Must match the name Diff_Request compares against.
            btnSingleTradedVal.Name = "btnSingleTradedVal"
            TabPage7.Controls.Add(lblSingleTradedVal)
            TabPage7.Controls.Add(quavotraSingleTradedVal)
            TabPage7.Controls.Add(btnSingleTradedVal)
            TabPage7.Controls.Add(grTrededVolum)

            GridSetting(grTrededVolum)
            grTrededVolum.Width = tabCont1.SelectedTab.Width
            grTrededVolum.Height = tabCont1.SelectedTab.Height - 35
            AddCommanColInGrid(grTrededVolum)
            grTrededVolum.MultiSelect = False

            grTrededVolum.Columns.Add(cVALUE, cVALUE)
            grTrededVolum.Columns(cVALUE).DefaultCellStyle.Format = "##0.00"
            grTrededVolum.Columns(cEXCH).Width = 30
            grTrededVolum.Columns(cExchType).Width = 30
            grTrededVolum.Columns(cSYMBOL).Width = 150
            grTrededVolum.Columns(cCODE).Width = 60
            grTrededVolum.Columns(cCODE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grTrededVolum.Columns(cVALUE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grTrededVolum.Columns(cVALUE).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            For i = 0 To grTrededVolum.Columns.Count - 1
                grTrededVolum.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable          'to avoid grid column sorting
            Next

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the user-defined condition tab: a disabled query box, a Show button and a
    ''' criteria-builder button, above a grid with its own column order. The Load handler later
    ''' removes this tab from tabCont1, so the controls are built but not shown.
    ''' </summary>
    Private Sub CreateUserDefineCon()
        Dim lblControl As New Label
        Try
            lblControl.Top = 3
            lblControl.Left = 2
            lblControl.AutoSize = True
            lblControl.Text = "Check If"
            btnUserDefinCon.Text = "Show"
            btnbuildCriteria.Text = "Criteria Builder"
            quavotraUserDefinCon.Left = lblControl.Width + lblControl.Left - 38
            quavotraUserDefinCon.Top = lblControl.Top
            quavotraUserDefinCon.Width = 320
            ' The query box is disabled, so its text can only be set from code.
            quavotraUserDefinCon.Enabled = False
            btnUserDefinCon.Left = quavotraUserDefinCon.Width + quavotraUserDefinCon.Left + 5
            btnUserDefinCon.Height = quavotraUserDefinCon.Height
            btnUserDefinCon.Top = quavotraSingleTradedVal.Top

            btnbuildCriteria.Left = btnUserDefinCon.Left + btnUserDefinCon.Width + 1
            btnbuildCriteria.Top = btnUserDefinCon.Top
            btnbuildCriteria.Height = btnUserDefinCon.Height
            btnbuildCriteria.Width = 100
            btnbuildCriteria.Name = "btnBuildCriteria"
            btnUserDefinCon.Name = "btnUserDefinCon"
            TabPage8.Controls.Add(lblControl)
            TabPage8.Controls.Add(quavotraUserDefinCon)
            TabPage8.Controls.Add(btnUserDefinCon)
            TabPage8.Controls.Add(btnbuildCriteria)



            TabPage8.Controls.Add(grUserDefineVolum)
            GridSetting(grUserDefineVolum)
            grUserDefineVolum.Width = tabCont1.SelectedTab.Width
            grUserDefineVolum.Height = tabCont1.SelectedTab.Height - 35
            grUserDefineVolum.MultiSelect = False

            ''Changing columns orders
            grUserDefineVolum.Columns.Add(cSYMBOL, cSYMBOL)
            grUserDefineVolum.Columns.Add(cCHANGE, cCHANGE)
            grUserDefineVolum.Columns.Add(cPCHANGE, "%Change")
            grUserDefineVolum.Columns.Add(cTRADEQTY, "Traded Qty")
            grUserDefineVolum.Columns.Add(cEXCH, cEXCH)
            grUserDefineVolum.Columns(cCHANGE).DefaultCellStyle.Format = "##0.00"
            grUserDefineVolum.Columns(cPCHANGE).DefaultCellStyle.Format = "##0.00"
            grUserDefineVolum.Columns(cTRADEQTY).DefaultCellStyle.Format = "##0.00"
            grUserDefineVolum.Columns(cEXCH).Width = 30
            grUserDefineVolum.Columns(cSYMBOL).Width = 150
            grUserDefineVolum.Columns(cCHANGE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grUserDefineVolum.Columns(cPCHANGE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grUserDefineVolum.Columns(cTRADEQTY).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grUserDefineVolum.Columns(cCHANGE).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            grUserDefineVolum.Columns(cPCHANGE).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            grUserDefineVolum.Columns(cTRADEQTY).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Closing only hides the window; the close is cancelled so the form and its grids survive for
    ''' reuse, and broadcasts are stopped first.
    ''' </summary>
    Private Sub FrmMarketAnal_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            RequestForBroadCast(False)
            e.Cancel = True
            Me.Hide()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sets a small initial size, builds every tab, fills the 52-week grids, drops the user-defined
    ''' tab, and then starts broadcasts. The start request is sent last, so broadcast updates arrive
    ''' only after the grids have their columns.
    ''' </summary>
    Private Sub frmMarketAnalCommodity_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Width = 400
            Me.Height = 200
            ' CreateActionWatch runs first; it also replays stored actions into its grid through
            ' FillActionGrid.
            CreateActionWatch()
            Create52WeekHigh()
            Create52WeekLow()
            CreateTopTraded()
            CreateTopGainer()
            CreateTopLosser()
            CreateSingleTradeQty()
            CreateSingleTradeValue()
            ' CreateUserDefineCon must follow CreateSingleTradeValue, because it takes its
            ' button's Top from quavotraSingleTradedVal.
            CreateUserDefineCon()

            ' The 52-week grids are seeded from the global hashtables of scrip code to rate; later
            ' broadcasts insert new rows above these through UpdateWeekHigh.
            Fill52WeekHighLow(g_52WeekHigh1, gr52WeekHigh, True)

            Fill52WeekHighLow(g_52WeekLow1, gr52WeekLow, False)
            ' Ensures the action grid has at least one row even when no stored actions matched the
            ' filters.
            If grActionWatch.RowCount < 1 Then grActionWatch.RowCount = 1
            ' The user-defined condition tab is removed after it is built, so no path shown here
            ' makes it visible.
            tabCont1.TabPages.Remove(TabPage8)

            RequestForBroadCast(True)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sends a header-only start or stop message for analyzer broadcasts. For any connection type
    ''' other than InternetLocal or InternetPublic, nothing is sent.
    ''' </summary>
    Private Sub RequestForBroadCast(ByVal ForStart As Boolean)
        Try
            Dim stMsgHeader As Custom.MSG_HEADER
            Dim MyByteArray() As Byte

            Select Case ForStart
                Case True
                    stMsgHeader.MsgCd = Custom.MessageCodes.StartAnalyzerBcast
                Case False
                    stMsgHeader.MsgCd = Custom.MessageCodes.StopAnalyzerBcast
            End Select
            ' MsgLen is the marshalled size of the header alone, since the message carries no
            ' body.
            stMsgHeader.MsgLen = CShort(Marshal.SizeOf(stMsgHeader))

            ' BuildByteArr turns the header structure into the bytes handed to SendDataToServer.
            MyByteArray = BuildByteArr(MyByteArray, stMsgHeader)
            If GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.InternetLocal Or GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.InternetPublic Then
                modWindows.TCPWraper.SendDataToServer(MyByteArray, "RequestForBroadCast")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    'this is click event of btncriteria builder when clicked a form will be opened.
    Private Sub btnCriteriaB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCriteriaB.Click
        ' Opens the criteria builder modally. Only an OK result copies its query into
        ' InternalQuery and its display text into txtControl.
        Dim objFrmCriteriaBuilder As New frmCriteriaBuilder
        Try
            InternalQuery = ""
            If objFrmCriteriaBuilder.ShowDialog = Windows.Forms.DialogResult.OK Then
                InternalQuery = objFrmCriteriaBuilder.m_sBuildQuery
                txtControl.Text = objFrmCriteriaBuilder.txtQuery.Text
            End If
            objFrmCriteriaBuilder = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Called from the broadcast side; always goes through Me.Invoke so the grid is changed only on
    ''' the form's UI thread. The call blocks until the row is added.
    ''' </summary>
    Public Sub UpdateSingleTradedQtyByBroadCast(ByVal iScripCode As Integer, ByVal lSingleTradedQty As Long)
        Try
            Dim del As New cUpdateSingleTradedQtyByBroadCast(AddressOf UpdateSingleTradedQtyByBroadCast_NotInvoke)
            Me.Invoke(del, New Object() {iScripCode, lSingleTradedQty})
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Delegate Sub cUpdateSingleTradedQtyByBroadCast(ByVal iScripCode As Integer, ByVal lSingleTradedQty As Long)
    ''' <summary>
    ''' Adds one alert row at the top of the quantity grid. Scrip codes not found in g_DSScripMaster
    ''' are dropped without a row.
    ''' </summary>
    Public Sub UpdateSingleTradedQtyByBroadCast_NotInvoke(ByVal iScripCode As Integer, ByVal lSingleTradedQty As Long)
        Dim drCol() As DataRow
        Dim strFindQuery As String = ""
        Try
            ' The code is quoted as text in the DataTable filter, e.g. code 1234 gives
            ' ScripCode='1234'.
            strFindQuery = "ScripCode='" & iScripCode & "'"
            drCol = GetDataRow(g_DSScripMaster, strFindQuery, "")
            If drCol.GetUpperBound(0) >= 0 Then
                ' Newest alerts go to row 0, so the grid reads newest first.
                grTrededQty.Rows.Insert(0)
                grTrededQty.Rows(0).Cells(cEXCH).Value = Trim(drCol(0).Item(cEXCH))
                grTrededQty.Rows(0).Cells(cExchType).Value = Trim(drCol(0).Item(cExchType))
                grTrededQty.Rows(0).Cells(cCODE).Value = iScripCode
                grTrededQty.Rows(0).Cells(cSYMBOL).Value = Trim(drCol(0).Item("Name"))
                grTrededQty.Rows(0).Cells(cTRADEQTY).Value = lSingleTradedQty
                ' Caps the list at 100 rows: once an insert makes 101, the row at index 100, which
                ' is the oldest, is removed.
                If grTrededQty.Rows.Count > 100 Then
                    grTrededQty.Rows.RemoveAt(100)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Same UI-thread hand-off as the quantity version, but for a Double traded value.
    ''' </summary>
    Public Sub UpdateSingleTradedValueByBroadCast(ByVal iScripCode As Integer, ByVal lSingleTradedValue As Double)
        Try
            Dim del As New cUpdateSingleTradedValueByBroadCast(AddressOf UpdateSingleTradedValueByBroadCast_NotInvoke)
            Me.Invoke(del, New Object() {iScripCode, lSingleTradedValue})
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Delegate Sub cUpdateSingleTradedValueByBroadCast(ByVal iScripCode As Integer, ByVal lSingleTradedValue As Double)
    ''' <summary>
    ''' Adds one value alert at the top of the value grid, with the same scrip lookup and 100-row
    ''' cap as the quantity grid.
    ''' </summary>
    Public Sub UpdateSingleTradedValueByBroadCast_NotInvoke(ByVal iScripCode As Integer, ByVal lSingleTradedValue As Double)
        Dim drCol() As DataRow
        Dim strFindQuery As String = ""
        Try
            strFindQuery = "ScripCode='" & iScripCode & "'"
            drCol = GetDataRow(g_DSScripMaster, strFindQuery, "")
            If drCol.GetUpperBound(0) >= 0 Then
                grTrededVolum.Rows.Insert(0)
                grTrededVolum.Rows(0).Cells(cEXCH).Value = Trim(drCol(0).Item(cEXCH))
                grTrededVolum.Rows(0).Cells(cExchType).Value = Trim(drCol(0).Item(cExchType))
                grTrededVolum.Rows(0).Cells(cCODE).Value = iScripCode
                grTrededVolum.Rows(0).Cells(cSYMBOL).Value = Trim(drCol(0).Item("Name"))
                grTrededVolum.Rows(0).Cells(cVALUE).Value = lSingleTradedValue
                If grTrededVolum.Rows.Count > 100 Then
                    grTrededVolum.Rows.RemoveAt(100)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Adds one 52-week high or low broadcast to the top of the matching grid. A call from another
    ''' thread re-invokes this same method on the UI thread.
    ''' </summary>
    Public Sub UpdateWeekHigh(ByVal stRes As Custom.Week52_Bcast, ByVal IsWeekHigh As Boolean)
        Dim del As cUpdateWeekHigh, sWeek As String
        Dim tempScripMaster As New ScripMasterForHashTbl
        Try
            If Me.InvokeRequired Then
                del = New cUpdateWeekHigh(AddressOf UpdateWeekHigh)
                Me.Invoke(del, New Object() {stRes, IsWeekHigh})
            Else
                Dim analyzerGroup As DataGridView
                If IsWeekHigh = True Then
                    analyzerGroup = gr52WeekHigh
                    sWeek = cWEEKHIGH
                Else
                    analyzerGroup = gr52WeekLow
                    sWeek = cWEEKLOW
                End If
                ' Scrips are keyed by exchange character, exchange-type character and token, e.g.
                ' Exch 77, ExchType 68 and token 1234 give "MD1234". Broadcasts for unknown keys
                ' are ignored.
                If g_ScripInHash.ContainsKey(Chr(stRes.Exch) & Chr(stRes.ExchType) & stRes.Token) Then
                    tempScripMaster = g_ScripInHash(Chr(stRes.Exch) & Chr(stRes.ExchType) & stRes.Token)
                    analyzerGroup.Rows.Insert(0)
                    analyzerGroup.Rows(0).Cells(cSYMBOL).Value = tempScripMaster.Name
                    analyzerGroup.Rows(0).Cells(cCODE).Value = stRes.Token
                    analyzerGroup.Rows(0).Cells(cEXCH).Value = Chr(stRes.Exch)
                    analyzerGroup.Rows(0).Cells(cExchType).Value = Chr(stRes.ExchType)
                    ' Rates arrive in hundredths: 12345 becomes 123.45, is rounded to two decimals
                    ' by Format, and is stored back as a Double.
                    analyzerGroup.Rows(0).Cells(sWeek).Value = CDbl(Format((stRes.Rate / 100), "##.00"))
                    ' Only high rows are coloured; low rows keep the grid's default colour. Unlike
                    ' the alert grids, these grids have no row cap.
                    If IsWeekHigh Then analyzerGroup.Rows(0).DefaultCellStyle.ForeColor = GeneralSetting.UpPriceColor
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Delegate Sub cUpdateWeekHigh(ByVal stRes As Custom.Week52_Bcast, ByVal IsWeekHigh As Boolean)
    ''' <summary>
    ''' Hands the raw top-traded packet to the UI thread and waits for the grid rebuild to finish.
    ''' </summary>
    Public Sub UpdateTopScrip(ByVal BytesRes() As Byte)
        Try
            Dim del As New cUpdateTopScrip(AddressOf UpdateTopScrip_NonInvoke)
            Me.Invoke(del, New Object() {BytesRes})
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Delegate Sub cUpdateTopScrip(ByVal BytesRes() As Byte)
    ''' <summary>
    ''' Rebuilds the top-traded grid from a packet: a FullMarketAnalyser header followed by
    ''' RecordCount fixed-size MostActiveInstrument records.
    ''' </summary>
    Public Sub UpdateTopScrip_NonInvoke(ByVal BytesRes() As Byte)
        Dim iRowIndex As Integer
        Dim stMktAnalHeader As Custom.FullMarketAnalyser
        Dim ielement As Integer
        Dim stMostActiveStocks As Custom.MostActiveInstrument
        Dim Bytes() As Byte
        Dim locGrid As DataGridView = grTopTrader
        Try
            Dim tempScripMaster As New ScripMasterForHashTbl
            stMktAnalHeader = CType(BuildStru(BytesRes, stMktAnalHeader.GetType), Custom.FullMarketAnalyser)
            ' An empty packet returns before the grid is cleared, so the previous list stays on
            ' screen.
            If stMktAnalHeader.RecordCount <= 0 Then Exit Sub
            ' The offset starts right after the header, so record k begins at header size + k ×
            ' record size.
            iRowIndex = Marshal.SizeOf(stMktAnalHeader)
            ReDim Bytes((Marshal.SizeOf(stMostActiveStocks) - 1))
            ' Rows are cleared and then the row count is set to RecordCount, so each record has a
            ' row by index before the loop writes to it.
            grTopTrader.Rows.Clear()
            With locGrid
                .RowCount = stMktAnalHeader.RecordCount
                For ielement = 0 To (stMktAnalHeader.RecordCount - 1)
                    ' Copies one record's bytes into the reusable buffer and decodes it into the
                    ' structure.
                    Array.Copy(BytesRes, iRowIndex, Bytes, 0, Marshal.SizeOf(stMostActiveStocks))
                    stMostActiveStocks = CType(BuildStru(Bytes, stMostActiveStocks.GetType), Custom.MostActiveInstrument)
                    .Rows(ielement).Cells(cCODE).Value = stMostActiveStocks.InstrId
                    ' Exchange and type come from the header, so every record in one packet
                    ' belongs to the same exchange pair; the symbol stays blank when the scrip is
                    ' not in g_ScripInHash.
                    If g_ScripInHash.ContainsKey(Chr(stMktAnalHeader.Exch) & Chr(stMktAnalHeader.ExchType) & stMostActiveStocks.InstrId) Then
                        tempScripMaster = g_ScripInHash(Chr(stMktAnalHeader.Exch) & Chr(stMktAnalHeader.ExchType) & stMostActiveStocks.InstrId)
                        .Rows(ielement).Cells(cSYMBOL).Value = tempScripMaster.Name
                    End If
                    .Rows(ielement).Cells(cEXCH).Value = Chr(stMktAnalHeader.Exch)
                    .Rows(ielement).Cells(cExchType).Value = Chr(stMktAnalHeader.ExchType)
                    ' Prices and traded value are in hundredths and stored as formatted strings,
                    ' e.g. 250075 becomes "2500.75"; quantity is not scaled.
                    .Rows(ielement).Cells(cLstTradePrice).Value = Format((stMostActiveStocks.LstTradePrice / 100), "#0.00")
                    .Rows(ielement).Cells(cTotalValueTraded).Value = Format((stMostActiveStocks.TotalValueTraded / 100), "#0.00")
                    .Rows(ielement).Cells(cTotalQtyTraded).Value = Format((stMostActiveStocks.TotalQtyTraded), "#0")
                    iRowIndex = iRowIndex + Marshal.SizeOf(stMostActiveStocks)
                    ' The loop stops once the advanced offset passes the end of the packet.
                    If (BytesRes.Length - iRowIndex) < 0 Then Exit For
                Next ielement
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds either the gainer or the loser grid from a packet of TopGainLoseInstrInfo records,
    ''' chosen by isTopGainer. A call from another thread re-invokes this method on the UI thread.
    ''' </summary>
    Public Sub UpdateTopGainerOrLoser(ByVal BytesRes() As Byte, ByVal isTopGainer As Boolean)
        Dim del As cUpdateTopGainerOrLoser
        Dim iRowIndex As Integer
        Dim stMktAnalHeader As Custom.FullMarketAnalyser
        Dim ielement As Integer
        Dim stGaierLossStk As Custom.TopGainLoseInstrInfo
        Dim Bytes() As Byte
        Dim locGrid As DataGridView
        Try
            If Me.InvokeRequired Then
                del = New cUpdateTopGainerOrLoser(AddressOf UpdateTopGainerOrLoser)
                Me.Invoke(del, New Object() {BytesRes, isTopGainer})
            Else
                Dim tempScripMaster As New ScripMasterForHashTbl
                ReDim Bytes((Marshal.SizeOf(stGaierLossStk) - 1))
                Dim dLastRate As Double, dValue As Double
                stMktAnalHeader = CType(Functions.MyFunc.BuildStru(BytesRes, stMktAnalHeader.GetType), Custom.FullMarketAnalyser)
                ' An empty packet leaves the chosen grid unchanged, because the check comes before
                ' Rows.Clear.
                If stMktAnalHeader.RecordCount <= 0 Then Exit Sub
                iRowIndex = Marshal.SizeOf(stMktAnalHeader)
                If isTopGainer = True Then
                    locGrid = grTopGainer
                Else
                    locGrid = grTopLosser
                End If
                locGrid.Rows.Clear()
                With locGrid
                    .RowCount = stMktAnalHeader.RecordCount
                    For ielement = 0 To (stMktAnalHeader.RecordCount - 1)
                        Array.Copy(BytesRes, iRowIndex, Bytes, 0, Marshal.SizeOf(stGaierLossStk))
                        stGaierLossStk = CType(BuildStru(Bytes, stGaierLossStk.GetType), Custom.TopGainLoseInstrInfo)
                        .Rows(ielement).Cells(cCODE).Value = stGaierLossStk.InstrId
                        If g_ScripInHash.ContainsKey(Chr(stMktAnalHeader.Exch) & Chr(stMktAnalHeader.ExchType) & stGaierLossStk.InstrId) Then
                            tempScripMaster = g_ScripInHash(Chr(stMktAnalHeader.Exch) & Chr(stMktAnalHeader.ExchType) & stGaierLossStk.InstrId)
                            .Rows(ielement).Cells(cSYMBOL).Value = tempScripMaster.Name
                        End If
                        ' Percentage change is (last − previous close) / previous close × 100. For
                        ' example, a previous close of 10000 and a last price of 10500 give 100.00
                        ' and 105.00, so the change is 5.00 and the percentage is 5.00.
                        dValue = stGaierLossStk.PClosePrice / 100
                        dLastRate = stGaierLossStk.LstTradePrice / 100 - dValue
                        dLastRate = dLastRate / dValue * 100
                        .Rows(ielement).Cells(cEXCH).Value = Chr(stMktAnalHeader.Exch)
                        .Rows(ielement).Cells(cCURRENTRATE).Value = Format((stGaierLossStk.LstTradePrice / 100), "#0.00")
                        .Rows(ielement).Cells(cPreviousClose).Value = Format((stGaierLossStk.PClosePrice / 100), "#0.00")
                        ' Change keeps its sign: for a loser with a close of 100.00 and a last
                        ' price of 95.00 it shows -5.00.
                        .Rows(ielement).Cells(cCHANGE).Value = Format((stGaierLossStk.LstTradePrice / 100 - stGaierLossStk.PClosePrice / 100), "#0.00")
                        ' The percentage is shown without sign, so the same loser shows 5.00 in
                        ' the %Loss column.
                        .Rows(ielement).Cells(cPCHANGE).Value = Format((Math.Abs(dLastRate)), "#0.00")
                        iRowIndex = iRowIndex + Marshal.SizeOf(stGaierLossStk)
                        ' Records are read back to back from the header's end, and the loop ends
                        ' early once the offset passes the packet length.
                        If (BytesRes.Length - iRowIndex) < 0 Then Exit For
                    Next
                End With
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Delegate Sub cUpdateTopGainerOrLoser(ByVal BytesRes() As Byte, ByVal isTopGainer As Boolean)
    ''' <summary>
    ''' Adds a New High or New Low action at the top of the action grid, but only when the scrip's
    ''' exchange pair and the status pass the check-box filters. A call from another thread
    ''' re-invokes this method on the UI thread.
    ''' </summary>
    Public Sub UpdateActionWatch(ByVal ScripCode As Long, ByVal LastRate As Double, ByVal Status As String, ByVal Time As DateTime)
        Dim del As cUpdateActionWatch
        Try
            If Me.InvokeRequired Then
                del = New cUpdateActionWatch(AddressOf UpdateActionWatch)
                Me.Invoke(del, New Object() {ScripCode, LastRate, Status, Time})
            Else
                Dim strFile As String = "", drCol() As DataRow
                ' Before the columns are built there is nothing to write to, so the update is
                ' dropped.
                If grActionWatch.Columns.Count <= 0 Then Exit Sub
                strFile = "ScripCode='" & ScripCode & "'"
                drCol = GetDataRow(g_DSScripMaster, strFile, "")
                ' Codes not present in g_DSScripMaster produce no row.
                If drCol.GetUpperBound(0) >= 0 Then
                    ' And binds tighter than Or, so each line is one complete case: the status
                    ' matches a checked High or Low box, and the row's exchange and type match a
                    ' checked exchange box. The pairs are M/D for MCX, N/X for NCDEX and N/S for
                    ' NSEL.
                    If (Status = "New High" And chkHigh.Checked = True And Trim(drCol(0).Item(cEXCH) = "M") And Trim(drCol(0).Item(cExchType) = "D")) And chkMCX.Checked = True Or
                        (Status = "New Low" And chkLow.Checked = True And Trim(drCol(0).Item(cEXCH) = "M") And Trim(drCol(0).Item(cExchType) = "D")) And chkMCX.Checked = True Or
                        (Status = "New High" And chkHigh.Checked = True And Trim(drCol(0).Item(cEXCH) = "N") And Trim(drCol(0).Item(cExchType) = "X")) And chkNCDEX.Checked = True Or
                        (Status = "New Low" And chkLow.Checked = True And Trim(drCol(0).Item(cEXCH) = "N") And Trim(drCol(0).Item(cExchType) = "X")) And chkNCDEX.Checked = True Or
                        (Status = "New High" And chkHigh.Checked = True And Trim(drCol(0).Item(cEXCH) = "N") And Trim(drCol(0).Item(cExchType) = "S")) And chkNSEL.Checked = True Or
                        (Status = "New Low" And chkLow.Checked = True And Trim(drCol(0).Item(cEXCH) = "N") And Trim(drCol(0).Item(cExchType) = "S")) And chkNSEL.Checked = True Then
                        ' getCondition tests the status and the High/Low boxes again, this time
                        ' ignoring case.
                        If getCondition(Trim(Status)) = True Then
                            ' Newest actions go on top; highs use the up-price colour and lows the
                            ' down-price colour.
                            grActionWatch.Rows.Insert(0)
                            If Status = "New High" Then
                                grActionWatch.Rows(0).DefaultCellStyle.ForeColor = GeneralSetting.UpPriceColor
                            Else
                                grActionWatch.Rows(0).DefaultCellStyle.ForeColor = GeneralSetting.DownPriceColor
                            End If

                            grActionWatch.Rows(0).Cells(cCODE).Value = ScripCode
                            grActionWatch.Rows(0).Cells(cSYMBOL).Value = Trim(drCol(0).Item("Name"))
                            grActionWatch.Rows(0).Cells(cEXCH).Value = Trim(drCol(0).Item(cEXCH))
                            grActionWatch.Rows(0).Cells(cACTIONSTATUS).Value = Status
                            ' LastRate is already in rupee units here, unlike the broadcast
                            ' structures, so it is only rounded to two decimals and not divided by
                            ' 100.
                            grActionWatch.Rows(0).Cells(cCURRENTRATE).Value = CDbl(Format((LastRate), "#0.00"))
                            ' "HH" is the 24-hour clock, so 14:05:09 and 02:05:09 show
                            ' distinctly.
                            grActionWatch.Rows(0).Cells(cTIME).Value = Format(Time, "HH:mm:ss")
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Delegate Sub cUpdateActionWatch(ByVal ScripCode As Long, ByVal LastRate As Double, ByVal Status As String, ByVal Time As DateTime)
    ''' <summary>
    ''' Any non-numeric text, including text mixing digits and letters, clears the box, so the box
    ''' only ever holds numeric text or nothing.
    ''' </summary>
    Private Sub txtControl_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtControl.TextChanged
        Try
            If Not IsNumeric(txtControl.Text) Then
                txtControl.Text = ""
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Shared by both Show buttons: it sends a single-trade quantity or value threshold request,
    ''' with the button's Name choosing the message code.
    ''' </summary>
    Private Sub Diff_Request(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles btnSingleTradedQty.Click, _
                                 btnSingleTradedVal.Click
        Dim Ctrl As New Button
        Dim MktAnalRequest As Custom.MarketAnalyzerRequest
        Dim MyByteArray() As Byte
        Try
            Ctrl = CType(sender, Button)
            If (Ctrl.Name = "btnSingleTradedQty") Then
                ' The text goes through TextToDouble and then into an Integer parameter, so a
                ' threshold outside 0 to 1000000 shows a message and sends nothing.
                If IsValid2(TextToDouble(quavotraSingleTradedQty.Text)) = False Then Exit Sub
                MktAnalRequest.MsgHeader.MsgCd = Custom.MessageCodes.SingleTradedQtyRequest
                ' The threshold travels in NoOfRequest and is also kept in m_SingleTradeQty for
                ' other code to read.
                MktAnalRequest.NoOfRequest = CInt(quavotraSingleTradedQty.Text)
                m_SingleTradeQty = TextToDouble(quavotraSingleTradedQty.Text)
            ElseIf (Ctrl.Name = "btnSingleTradedVal") Then
                If IsValid2(TextToDouble(quavotraSingleTradedVal.Text)) = False Then Exit Sub
                MktAnalRequest.MsgHeader.MsgCd = Custom.MessageCodes.SingleTradedValRequest
                MktAnalRequest.NoOfRequest = CInt(quavotraSingleTradedVal.Text)
                m_SingleTradeValue = TextToDouble(quavotraSingleTradedVal.Text)
            End If

            ' MsgLen is the marshalled size of the whole request structure, header included.
            MktAnalRequest.MsgHeader.MsgLen = CShort(Marshal.SizeOf(MktAnalRequest))
            MyByteArray = BuildByteArr(MyByteArray, MktAnalRequest)
            ' As in RequestForBroadCast, the request goes out only on the two Internet connection
            ' types.
            If GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.InternetLocal Or _
               GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.InternetPublic Then
                modWindows.TCPWraper.SendDataToServer(MyByteArray, "Diff_Request")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a grid row for each entry of a hashtable whose key is a scrip code and whose value is
    ''' the 52-week rate. Entries with no match in g_DSScripMaster are skipped, and rows follow the
    ''' hashtable's unspecified enumeration order.
    ''' </summary>
    Private Sub Fill52WeekHighLow(ByVal ArrValue1 As Hashtable, ByRef Grid As DataGridView, ByVal IsWeekHigh As Boolean)
        Dim iRowIndex As Short, drCol() As DataRow
        Dim MyDict As DictionaryEntry, strFindQuery As String = ""
        Try
            Dim MyEnum As IDictionaryEnumerator = ArrValue1.GetEnumerator()
            While MyEnum.MoveNext
                MyDict = CType(MyEnum.Current, DictionaryEntry)
                strFindQuery = "ScripCode='" & MyDict.Key & "'"
                drCol = GetDataRow(g_DSScripMaster, strFindQuery, "")
                If drCol.GetUpperBound(0) >= 0 Then
                    ' Rows.Add returns the new row's index, which is used for all the cell writes
                    ' that follow.
                    iRowIndex = Grid.Rows.Add()
                    Grid.Rows(iRowIndex).Cells(cEXCH).Value = Trim(drCol(0).Item(cEXCH))
                    Grid.Rows(iRowIndex).Cells(cExchType).Value = Trim(drCol(0).Item("Exchtype"))
                    Grid.Rows(iRowIndex).Cells(cCODE).Value = MyDict.Key
                    Grid.Rows(iRowIndex).Cells(cSYMBOL).Value = Trim(drCol(0).Item("Name"))
                    If IsWeekHigh = True Then
                        ' The hashtable value is written as it is, without the divide-by-100 that
                        ' UpdateWeekHigh applies to broadcast rates.
                        Grid.Rows(iRowIndex).Cells(cWEEKHIGH).Value = MyDict.Value
                        Grid.Rows(iRowIndex).DefaultCellStyle.ForeColor = GeneralSetting.UpPriceColor
                    Else
                        Grid.Rows(iRowIndex).Cells(cWEEKLOW).Value = MyDict.Value
                    End If
                End If
            End While
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Accepts 0 through 1000000 inclusive; for example, 1000001 shows the message and returns
    ''' False.
    ''' </summary>
    Private Function IsValid2(ByVal Value As Integer) As Boolean
        Try
            If Value < 0 Or Value > 1000000 Then
                MsgBox("Value should be between 0 - 1000000", MsgBoxStyle.Information, "Trade Station")
                IsValid2 = False
                Exit Function
            End If
            IsValid2 = True
        Catch ex As Exception
            IsValid2 = False
        End Try
    End Function
    ''' <summary>
    ''' Adds the Exchange, Exch. Type, Token and Symbol columns. The grid builders call it before
    ''' setting widths or alignment on those four columns.
    ''' </summary>
    Private Sub AddCommanColInGrid(ByRef grGrid As DataGridView)
        Try
            grGrid.Columns.Add(cEXCH, "Exchange")
            grGrid.Columns.Add(cExchType, "Exch. Type")
            grGrid.Columns.Add(cCODE, "Token")
            grGrid.Columns.Add(cSYMBOL, cSYMBOL)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the window caption to the data source of the clicked tab: Market Watch for the action
    ''' and single-trade tabs, Market for the exchange-wide tabs.
    ''' </summary>
    Private Sub tabCont1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabCont1.Click
        Try
            If tabCont1.SelectedTab.Equals(tabPage9) Then
                Me.Text = "Market Analysis Commodity (Source: Market Watch)"
                Exit Sub
            ElseIf tabCont1.SelectedTab.Equals(tabPage1) Then
                Me.Text = "Market Analysis Commodity (Source: Market)"
                Exit Sub
            ElseIf tabCont1.SelectedTab.Equals(TabPage2) Then
                Me.Text = "Market Analysis Commodity (Source: Market)"
                Exit Sub
            ElseIf tabCont1.SelectedTab.Equals(TabPage3) Then
                Me.Text = "Market Analysis Commodity (Source: Market)"
                Exit Sub
            ElseIf tabCont1.SelectedTab.Equals(TabPage4) Then
                Me.Text = "Market Analysis Commodity (Source: Market)"
                Exit Sub
            ElseIf tabCont1.SelectedTab.Equals(TabPage5) Then
                Me.Text = "Market Analysis Commodity (Source: Market)"
                Exit Sub
            ElseIf tabCont1.SelectedTab.Equals(TabPage6) Then
                Me.Text = "Market Analysis Commodity (Source: Market Watch)"
                Exit Sub
            ElseIf tabCont1.SelectedTab.Equals(TabPage7) Then
                Me.Text = "Market Analysis Commodity (Source: Market Watch)"
                Exit Sub
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Double-clicking a tab either opens a separate window or detaches the tab's grid; other tabs
    ''' only update the caption.
    ''' </summary>
    Private Sub tabCont1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabCont1.DoubleClick
        Try
            If tabCont1.SelectedTab.Equals(tabPage9) Then
                Try
                    Me.Text = "Market Analysis Commodity (Action Watch is shown for scrips added in market watch"
                    ' Opening stops once the action-watch window count reaches 4.
                    If FrmActionWatchCommodity.iWinCount = 4 Then
                        MsgBox("Sorry, you cannot open more than 4 action watch", MsgBoxStyle.Information, "Trade Station")
                        Exit Sub
                    End If
                    fActionWatchComm = New FrmActionWatchCommodity()
                    fActionWatchComm.MdiParent = frmMDI
                    fActionWatchComm.Show()
                Catch ex As Exception
                    ErrorLog(ex.StackTrace, ex.ToString)
                End Try

            ElseIf tabCont1.SelectedTab.Equals(tabPage1) Then
                Me.Text = "Market Analysis Commodity (52Week High is shown for available scrips in exchange)"
                ' The 52-week grid itself is handed to a standalone MDI child, and the tab page is
                ' then removed, so the grid lives in that window from here on.
                g_frmSingleMrkAna = New frmSingleMrkAnalysis
                g_frmSingleMrkAna.MdiParent = frmMDI
                g_frmSingleMrkAna.FormType = "COMMODITY"
                g_frmSingleMrkAna.WindowType = MarketAnalysis.Week52High
                g_frmSingleMrkAna.MyGrid = gr52WeekHigh
                g_frmSingleMrkAna.Width = tabPage1.Width
                g_frmSingleMrkAna.Show()
                tabCont1.TabPages.Remove(tabPage1)
            ElseIf tabCont1.SelectedTab.Equals(TabPage2) Then
                Me.Text = "Market Analysis Commodity (52Week Low is shown for available scrips in exchange)"
                g_frmSingleMrkAna = New frmSingleMrkAnalysis
                g_frmSingleMrkAna.MdiParent = frmMDI
                g_frmSingleMrkAna.FormType = "COMMODITY"
                g_frmSingleMrkAna.WindowType = MarketAnalysis.Week52Low
                g_frmSingleMrkAna.MyGrid = gr52WeekLow
                g_frmSingleMrkAna.Width = TabPage2.Width
                g_frmSingleMrkAna.Show()
                tabCont1.TabPages.Remove(TabPage2)
            ElseIf tabCont1.SelectedTab.Equals(TabPage3) Then
                Me.Text = "Market Analysis Commodity (Top Traded is shown for available scrips in exchange)"
            ElseIf tabCont1.SelectedTab.Equals(TabPage4) Then
                Me.Text = "Market Analysis Commodity (Top Gainer is shown for available scrips in exchange)"
            ElseIf tabCont1.SelectedTab.Equals(TabPage5) Then
                Me.Text = "Market Analysis Commodity (Top Looser is shown for available scrips in exchange)"
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Owner-draws each tab header: the selected tab is filled dark red with white bold text, and
    ''' the others are white with dark red bold text.
    ''' </summary>
    Private Sub tabCont1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles tabCont1.DrawItem
        Dim tabrect As RectangleF = e.Bounds
        Dim Brush As New SolidBrush(clrDARKRED)
        Dim sf As New StringFormat
        Dim boldFont As New Font(e.Font, FontStyle.Bold)
        Try
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Center

            If ((e.State And DrawItemState.Selected) <> 0) Then
                e.Graphics.FillRectangle(Brush, e.Bounds)
                e.Graphics.DrawString(tabCont1.TabPages(e.Index).Text, _
                    boldFont, Brushes.White, tabrect, sf)
            Else
                e.Graphics.FillRectangle(Brushes.White, e.Bounds)
                e.Graphics.DrawString(tabCont1.TabPages(e.Index).Text, _
                        boldFont, Brushes.DarkRed, tabrect, sf)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            ' The font, format and brush are created for every tab drawn, so they are disposed in
            ' Finally, including when drawing throws.
            boldFont.Dispose()
            sf.Dispose()
            Brush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Replays stored commodity actions into the action grid through UpdateActionWatch, so the same
    ''' filters apply to them as to live updates.
    ''' </summary>
    Private Sub FillActionGrid()
        Dim i As Short
        Dim arrActionValue() As String
        Try
            For i = 0 To g_ActionScripCommodity.Count - 1
                ' The entry at each index of g_actionDetailCommodity matches the scrip at the same
                ' index of g_ActionScripCommodity and holds rate, status and time separated by
                ' commas, e.g. "123.45,New High,10:15:00".
                arrActionValue = Split(g_actionDetailCommodity(i), ",")
                ' The three string parts are converted to Double, String and DateTime by the call
                ' itself, so a part that does not convert throws and ends the replay in the Catch.
                UpdateActionWatch(g_ActionScripCommodity.Item(i), arrActionValue(0), arrActionValue(1), arrActionValue(2))
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' After a user resize, the tab control is fitted inside the form with fixed margins of 30
    ''' pixels in height and 10 in width, and the new position is saved under the key
    ''' frmMktAnalComm.
    ''' </summary>
    Private Sub FrmMarketAnal_ResizeEnd(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Try
            tabCont1.Height = Me.Height - 30
            tabCont1.Width = Me.Width - 10
            MarketAnalyserWinPos("frmMktAnalComm", Me.Left, Me.Top, Me.Height, Me.Width)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Showing the form starts broadcasts and hiding it stops them; when a stored position exists,
    ''' it is applied each time visibility changes.
    ''' </summary>
    Private Sub FrmMarketAnal_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        Try
            RequestForBroadCast(Me.Visible)
            If m_Height > 10 Then
                Me.Left = m_Left
                Me.Top = m_Top
                Me.Height = m_Height
                Me.Width = m_Width
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only for a New High status with chkHigh checked or a New Low status with chkLow
    ''' checked, ignoring case; any other status returns False.
    ''' </summary>
    Private Function getCondition(ByVal sStatus As String) As Boolean
        'if chkHigh is checked & status is new high return true
        'if chkLow is checked & status is new low return true
        Try
            If sStatus.ToUpper = "NEW HIGH" And chkHigh.Checked = True Then
                Return True
            End If
            If sStatus.ToUpper = "NEW LOW" And chkLow.Checked = True Then
                Return True
            End If
            Return False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Starts a copy drag of the current row's token as a string, so another window can accept it
    ''' as a dropped scrip.
    ''' </summary>
    Private Sub grActionWatch_CellMouseDown(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grActionWatch.CellMouseDown
        Try
            ' A click on the column header gives RowIndex -1 and starts no drag.
            If e.RowIndex < 0 Then
                Exit Sub
            End If
            If grActionWatch.CurrentRow Is Nothing Then Exit Sub
            If grActionWatch.CurrentRow.Index >= 0 Then
                grActionWatch.DoDragDrop(CStr(grActionWatch.Rows(grActionWatch.CurrentRow.Index).Cells(cCODE).Value), DragDropEffects.Copy)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub grActionWatch_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grActionWatch.DoubleClick
        Try
            Dim curRow As DataGridViewRow = grActionWatch.CurrentRow

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub gr52WeekHigh_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles gr52WeekHigh.CellMouseDown
        Try
            If e.RowIndex < 0 Then
                Exit Sub
            End If
            If gr52WeekHigh.CurrentRow Is Nothing Then Exit Sub
            If gr52WeekHigh.CurrentRow.Index >= 0 Then
                gr52WeekHigh.DoDragDrop(CStr(gr52WeekHigh.Rows(gr52WeekHigh.CurrentRow.Index).Cells(cCODE).Value), DragDropEffects.Copy)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' MouseEventArgs has no row index, so this handler relies on CurrentRow alone and also starts
    ''' a drag when the header is pressed while a row is current.
    ''' </summary>
    Private Sub gr52WeekLow_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gr52WeekLow.MouseDown
        Try
            If gr52WeekLow.CurrentRow Is Nothing Then Exit Sub
            If gr52WeekLow.CurrentRow.Index >= 0 Then
                gr52WeekLow.DoDragDrop(CStr(gr52WeekLow.Rows(gr52WeekLow.CurrentRow.Index).Cells(cCODE).Value), DragDropEffects.Copy)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub grTopGainer_CellMouseDown(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grTopGainer.CellMouseDown
        Try
            If e.RowIndex < 0 Then
                Exit Sub
            End If
            If grTopGainer.CurrentRow Is Nothing Then Exit Sub
            If grTopGainer.CurrentRow.Index >= 0 Then
                grTopGainer.DoDragDrop(CStr(grTopGainer.Rows(grTopGainer.CurrentRow.Index).Cells(cCODE).Value), DragDropEffects.Copy)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same drag as gr52WeekLow_MouseDown, using the current loser row's token.
    ''' </summary>
    Private Sub grTopLosser_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grTopLosser.MouseDown
        Try
            If grTopLosser.CurrentRow Is Nothing Then Exit Sub
            If grTopLosser.CurrentRow.Index >= 0 Then
                grTopLosser.DoDragDrop(CStr(grTopLosser.Rows(grTopLosser.CurrentRow.Index).Cells(cCODE).Value), DragDropEffects.Copy)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub grTopTrader_CellMouseDown(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grTopTrader.CellMouseDown
        Try
            If e.RowIndex < 0 Then
                Exit Sub
            End If
            If grTopTrader.CurrentRow Is Nothing Then Exit Sub
            If grTopTrader.CurrentRow.Index >= 0 Then
                grTopTrader.DoDragDrop(CStr(grTopTrader.Rows(grTopTrader.CurrentRow.Index).Cells(cCODE).Value), DragDropEffects.Copy)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub grTrededQty_CellMouseDown(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grTrededQty.CellMouseDown
        Try
            If e.RowIndex < 0 Then
                Exit Sub
            End If
            If grTrededQty.CurrentRow Is Nothing Then Exit Sub
            If grTrededQty.CurrentRow.Index >= 0 Then
                grTrededQty.DoDragDrop(CStr(grTrededQty.Rows(grTrededQty.CurrentRow.Index).Cells(cCODE).Value), DragDropEffects.Copy)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub grTrededVolum_CellMouseDown(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grTrededVolum.CellMouseDown
        Try
            If e.RowIndex < 0 Then
                Exit Sub
            End If
            If grTrededVolum.CurrentRow Is Nothing Then Exit Sub
            If grTrededVolum.CurrentRow.Index >= 0 Then
                grTrededVolum.DoDragDrop(CStr(grTrededVolum.Rows(grTrededVolum.CurrentRow.Index).Cells(cCODE).Value), DragDropEffects.Copy)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Saves the 52-week-low grid layout. It runs on every width change, including widths set while
    ''' the grid is built and by ResetColumns.
    ''' </summary>
    Private Sub gr52WeekLow_ColumnWidthChanged(sender As Object, e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles gr52WeekLow.ColumnWidthChanged
        Try
            Dim i As Integer, SColWidth As String = "", SColHead As String = ""
            ' Each grid passes its own SFormat value to SaveSMarketAnalSetting: 5 here, 4 for
            ' 52-week high and 3 for the action watch.
            Dim SFormat As String = 5
            Me.Cursor = Cursors.WaitCursor
            For i = 0 To gr52WeekLow.Columns.Count - 1
                SColHead = SColHead & gr52WeekLow.Columns(i).Name & ","
                ' Each column is saved as name|width|display index followed by a comma, e.g.
                ' "Exch|30|0,". ResetColumns reads fields 1 and 2 of each entry back.
                SColWidth = SColWidth & gr52WeekLow.Columns(i).Name & "|" & gr52WeekLow.Columns(i).Width & "|" & gr52WeekLow.Columns(i).DisplayIndex & ","
            Next
            GroupHandler.SaveSMarketAnalSetting(SFormat, SColHead, SColWidth)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Saves the 52-week-high grid layout in the same name|width|display index format.
    ''' </summary>
    Private Sub gr52WeekHigh_ColumnWidthChanged(sender As Object, e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles gr52WeekHigh.ColumnWidthChanged
        Try
            Dim i As Integer, SColWidth As String = "", SColHead As String = ""
            Dim SFormat As String = 4
            Me.Cursor = Cursors.WaitCursor
            For i = 0 To gr52WeekHigh.Columns.Count - 1
                SColHead = SColHead & gr52WeekHigh.Columns(i).Name & ","
                SColWidth = SColWidth & gr52WeekHigh.Columns(i).Name & "|" & gr52WeekHigh.Columns(i).Width & "|" & gr52WeekHigh.Columns(i).DisplayIndex & ","
            Next
            GroupHandler.SaveSMarketAnalSetting(SFormat, SColHead, SColWidth)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Saves the action-watch grid layout in the same format, so ResetColumns can restore it the
    ''' next time the tab is built.
    ''' </summary>
    Private Sub grActionWatch_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles grActionWatch.ColumnWidthChanged
        Try
            Dim i As Integer, SColWidth As String = "", SColHead As String = ""
            Dim SFormat As String = 3
            Me.Cursor = Cursors.WaitCursor
            For i = 0 To grActionWatch.Columns.Count - 1
                SColHead = SColHead & grActionWatch.Columns(i).Name & ","
                SColWidth = SColWidth & grActionWatch.Columns(i).Name & "|" & grActionWatch.Columns(i).Width & "|" & grActionWatch.Columns(i).DisplayIndex & ","
            Next
            GroupHandler.SaveSMarketAnalSetting(SFormat, SColHead, SColWidth)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Applies a saved column layout to the grid chosen by m_pFormName. It returns True when a
    ''' layout was found and applied, and False when none exists or reading it fails, so the caller
    ''' then falls back to its default widths.
    ''' </summary>
    Private Function ResetColumns(ByVal m_pFormName As MarketAnalysisFormName) As Boolean
        Try
            Dim obj As OtherGridSetting = GroupHandler.getotherGridSetting(g_OrderRequestCode, m_pFormName)
            If obj Is Nothing Then
                GoTo ErrHand
            Else
                Dim i As Integer
                Dim arrColumns() As String = Split(obj.columnName, ",")
                Dim arrColumnValue() As String = Split(obj.ColumnValues, ",")
                Dim displayIndex As Integer, colWidth As Integer
                ' The saved string ends with a comma, so Split leaves an empty last element;
                ' stopping one short of the upper bound skips it. For "A,B," the bound is 2 and
                ' the loop reads indexes 0 and 1.
                For i = 0 To arrColumns.GetUpperBound(0) - 1
                    ' In an entry such as "Exch|30|0", field 2 is the display index (0) and field
                    ' 1 is the width (30).
                    displayIndex = Split(arrColumnValue(i), "|")(2)
                    colWidth = Split(arrColumnValue(i), "|")(1)
                    If m_pFormName = MarketAnalysisFormName.MarketAnalActWatchComm Then
                        If grActionWatch.Columns.Contains(arrColumns(i)) = False Then
                            ' A saved column the grid lacks is added under that name, and the
                            ' width is then set on the column at the saved display-index position.
                            grActionWatch.Columns.Add(displayIndex, arrColumns(i))
                        End If
                        grActionWatch.Columns(displayIndex).Width = colWidth
                    ElseIf m_pFormName = MarketAnalysisFormName.MarketAnalWeek52HighComm Then
                        If gr52WeekHigh.Columns.Contains(arrColumns(i)) = False Then
                            gr52WeekHigh.Columns.Add(displayIndex, arrColumns(i))
                        End If
                        gr52WeekHigh.Columns(displayIndex).Width = colWidth
                    ElseIf m_pFormName = MarketAnalysisFormName.Week52HighWeek52LowComm Then
                        If gr52WeekLow.Columns.Contains(arrColumns(i)) = False Then
                            gr52WeekLow.Columns.Add(displayIndex, arrColumns(i))
                        End If
                        gr52WeekLow.Columns(displayIndex).Width = colWidth
                    End If
                Next
            End If
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            GoTo ErrHand
        End Try
        Exit Function
' Reached when no layout is stored or when reading it throws; the caller then keeps or sets its
' hard-coded widths.
ErrHand:
        Return False
    End Function
End Class
