' Builds and runs a market analysis window with nine tab pages, each holding a grid of scrips,
' plus the inputs, buttons and filter check boxes that drive them. Load builds every page, then
' seeds the action watch and 52-week grids from global lists. After that, public Update methods
' called from the broadcast side write rows into the grids. Each Update method first re-invokes
' itself on the UI thread through a matching private delegate, then looks the scrip up in
' g_DSScripMaster, and drops the update if no row matches. The top traded, gainer and loser grids
' are fixed-length ranked lists: their length is set by a Show button and is -1 until then, which
' makes their Update methods return at once. Showing the form asks the server to start the
' analyzer broadcast, and a user close asks it to stop.
Imports System.Runtime.InteropServices
Imports Functions.MyFunc

Public Class frmMarketAnal

#Region "Global variables"

    ''' <summary>
    ''' These four values are written only through pLeft, pTop, pHeight and pWidth, and are read
    ''' back in frmMarketAnal_VisibleChanged each time the form becomes visible. They start at 0, so
    ''' a form shown before the properties are set is placed at 0,0, and its size then comes only
    ''' from the minimum and maximum clamp there.
    ''' </summary>
    Dim m_Left As Integer = 0 'To set form left position
    Dim m_Top As Integer = 0 'To set form top position
    Dim m_Height As Integer = 0 'To set form height position
    Dim m_Width As Integer = 0 'To set form width position
    Public WithEvents ObjMyGrid As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Receives the criteria builder's query text in btnCriteriaB_Click. Its TextChanged handler
    ''' blanks any text that IsNumeric rejects.
    ''' </summary>
    Public WithEvents txtControl As QUAVOTRA
    Dim lblControl As System.Windows.Forms.Label
    Dim WithEvents btnCriteriaB As System.Windows.Forms.Button
    ''' <summary>
    ''' Holds the query built by frmCriteriaBuilder. It is reset to an empty string each time the
    ''' builder is opened, so a cancelled dialog leaves it empty rather than keeping the previous
    ''' query.
    ''' </summary>
    Public InternalQuery As String = ""
    Dim Flag As Boolean = True
    ''' <summary>
    ''' These constants serve as grid column names, and cEXCH and cExchType are also used as column
    ''' names when reading rows of g_DSScripMaster. Renaming one therefore changes both the grid
    ''' lookups and the master-table lookups.
    ''' </summary>
    Public Const cExchType = "ExchType"
    Public Const cCODE = "Code"
    Public Const cSYMBOL = "Symbol"
    Public Const cCURRENTRATE = "Current Rate"
    Public Const cVALUE = "Value"
    Public Const cCHANGE = "Change"
    Public Const cPCHANGE = "PChange"
    Public Const cPreviousClose = "PreviousClose"
    Public Const cTRADEQTY = "TradeQty"
    Public Const cWEEKHIGH = "WeekHigh"
    Const cWEEKHIGHON As String = "WeekHighOn"
    Const cWEEKLOWON As String = "WeekLowOn"
    Const cWEEKLOW As String = "WeekLow"
    Const cEXCH As String = "Exch"
    Const cACTIONSTATUS As String = "Status"
    Const cTIME As String = "Time"
    ''' <summary>
    ''' One grid per tab page, created with the form so that the Update methods and drag handlers
    ''' can refer to them. Their columns exist only after the matching Create method has run in
    ''' Load.
    ''' </summary>
    Public WithEvents gr52WeekHigh As System.Windows.Forms.DataGridView = New System.Windows.Forms.DataGridView
    Public WithEvents gr52WeekLow As System.Windows.Forms.DataGridView = New System.Windows.Forms.DataGridView
    Public WithEvents grTopTrader As System.Windows.Forms.DataGridView = New System.Windows.Forms.DataGridView
    Public WithEvents grTopGainer As System.Windows.Forms.DataGridView = New System.Windows.Forms.DataGridView
    Public WithEvents grTopLosser As System.Windows.Forms.DataGridView = New System.Windows.Forms.DataGridView
    Public WithEvents grTrededQty As System.Windows.Forms.DataGridView = New System.Windows.Forms.DataGridView
    Public WithEvents grTrededVolum As System.Windows.Forms.DataGridView = New System.Windows.Forms.DataGridView
    Public WithEvents grUserDefineVolum As System.Windows.Forms.DataGridView = New System.Windows.Forms.DataGridView
    Public WithEvents grActionWatch As System.Windows.Forms.DataGridView = New System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Numeric entry boxes beside each Show button. The single traded quantity and value boxes are
    ''' read again by UpdateTopScrip on every broadcast, so editing them changes the filter without
    ''' pressing Show.
    ''' </summary>
    Private WithEvents quavotraToptrade As QUAVOTRA = New QUAVOTRA
    Private WithEvents quavotraTopGainer As QUAVOTRA = New QUAVOTRA
    Private WithEvents quavotraTopLoser As QUAVOTRA = New QUAVOTRA
    Private WithEvents quavotraSingleTradedQty As QUAVOTRA = New QUAVOTRA
    Private WithEvents quavotraSingleTradedVal As QUAVOTRA = New QUAVOTRA
    Private WithEvents quavotraUserDefinCon As QUAVOTRA = New QUAVOTRA

    ''' <summary>
    ''' The shared click handlers tell these buttons apart by their Name property, which the Create
    ''' methods assign. The strings there and in the handlers must stay identical.
    ''' </summary>
    Private WithEvents btnTopTrade As System.Windows.Forms.Button = New System.Windows.Forms.Button
    Private WithEvents btnTopGainer As System.Windows.Forms.Button = New System.Windows.Forms.Button
    Private WithEvents btnTopLoser As System.Windows.Forms.Button = New System.Windows.Forms.Button
    Private WithEvents btnSingleTradedQty As System.Windows.Forms.Button = New System.Windows.Forms.Button
    Private WithEvents btnSingleTradedVal As System.Windows.Forms.Button = New System.Windows.Forms.Button
    Private WithEvents btnUserDefinCon As System.Windows.Forms.Button = New System.Windows.Forms.Button
    Private WithEvents btnbuildCriteria As System.Windows.Forms.Button = New System.Windows.Forms.Button

    ''' <summary>
    ''' Filters for the action watch grid, read by getCondition. AddOtherControlsOfActionW checks
    ''' all of them before the stored entries are loaded.
    ''' </summary>
    Private WithEvents chkNSE As System.Windows.Forms.CheckBox = New System.Windows.Forms.CheckBox
    Private WithEvents chkBSE As System.Windows.Forms.CheckBox = New System.Windows.Forms.CheckBox
    Private WithEvents chkCash As System.Windows.Forms.CheckBox = New System.Windows.Forms.CheckBox
    Private WithEvents chkDeri As System.Windows.Forms.CheckBox = New System.Windows.Forms.CheckBox
    Private WithEvents chkHigh As System.Windows.Forms.CheckBox = New System.Windows.Forms.CheckBox
    Private WithEvents chkLow As System.Windows.Forms.CheckBox = New System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Three group boxes laid out side by side across the top of the action watch page, one per
    ''' filter pair.
    ''' </summary>
    Dim grbGroupExch As System.Windows.Forms.GroupBox = New System.Windows.Forms.GroupBox
    Dim grbGroupType As System.Windows.Forms.GroupBox = New System.Windows.Forms.GroupBox
    Dim grbGroupHL As System.Windows.Forms.GroupBox = New System.Windows.Forms.GroupBox

    ''' <summary>
    ''' Length of each ranked grid. -1 means the user has not pressed Show yet. The update methods
    ''' use this value both as the number of rows to scan and as the index of the surplus last row
    ''' after an insert.
    ''' </summary>
    Public m_TopTradeNoOfRow As Short = -1
    Public m_TopGainerNoOfRow As Short = -1
    Public m_TopLoserNoOfRow As Short = -1
    ''' <summary>
    ''' Thresholds recorded when a single-trade request is sent. UpdateTopScrip filters on the
    ''' current text of the input boxes, not on these fields.
    ''' </summary>
    Public m_SingleTradeQty As Long = 0
    Public m_SingleTradeValue As Long = 0

#End Region

    ''' <summary>
    ''' The setter only stores the value and does not move the form. It takes effect the next time
    ''' VisibleChanged fires with the form visible.
    ''' </summary>
    Property pLeft() As Integer
        Get
            Return m_Left
        End Get
        Set(ByVal Value As Integer)
            m_Left = Value
        End Set
    End Property

    Property pTop() As Integer
        Get
            Return m_Top
        End Get
        Set(ByVal Value As Integer)
            m_Top = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given; VisibleChanged clamps it to the form's minimum and maximum height when
    ''' applying it.
    ''' </summary>
    Property pHeight() As Integer
        Get
            Return m_Height
        End Get
        Set(ByVal Value As Integer)
            m_Height = Value
        End Set
    End Property

    Property pWidth() As Integer
        Get
            Return m_Width
        End Get
        Set(ByVal Value As Integer)
            m_Width = Value
        End Set
    End Property

    ''' <summary>
    ''' Adds the 52-week high grid to the first tab page, with the four shared columns from
    ''' AddCommanColInGrid plus a price column named cWEEKHIGH.
    ''' </summary>
    Private Sub Create52WeekHigh()

        Try

            tabPage1.Controls.Add(gr52WeekHigh)
            GridSetting(gr52WeekHigh)
            ' Sized from whichever tab is selected during Load, not from tabPage1 itself. The Dock
            ' setting below replaces this size anyway.
            gr52WeekHigh.Width = tabCont1.SelectedTab.Width
            gr52WeekHigh.Height = tabCont1.SelectedTab.Height - 35
            AddCommanColInGrid(gr52WeekHigh)
            gr52WeekHigh.MultiSelect = False
            gr52WeekHigh.Columns.Add(cWEEKHIGH, "52WeekHigh")
            gr52WeekHigh.Columns(cEXCH).Width = 30
            gr52WeekHigh.Columns(cExchType).Width = 30
            gr52WeekHigh.Columns(cSYMBOL).Width = 150
            gr52WeekHigh.Columns(cCODE).Width = 60
            gr52WeekHigh.Columns(cCODE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gr52WeekHigh.Columns(cWEEKHIGH).DefaultCellStyle.Format = "##0.00"
            gr52WeekHigh.Columns(cWEEKHIGH).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gr52WeekHigh.Columns(cWEEKHIGH).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Fill docking makes the grid take the whole page and follow its resizing.
            gr52WeekHigh.Dock = DockStyle.Fill

            ' Every column is made unsortable so that row order stays as written: newest first
            ' here, and ranked order in the top lists that the update methods scan by position.
            For iCnt As Integer = 0 To gr52WeekHigh.Columns.Count - 1
                gr52WeekHigh.Columns(iCnt).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the action watch page. It places the filter boxes, adds six columns of its own
    ''' (without the shared ExchType column), and then loads the entries already collected globally.
    ''' </summary>
    Private Sub CreateActionWatch()

        Try

            tabPage9.Controls.Add(grActionWatch)
            GridSetting(grActionWatch)
            ' Must run before FillActionGrid below, because it checks every filter box, and
            ' UpdateActionWatch drops entries whose exchange, type or status box is unchecked.
            AddOtherControlsOfActionW()

            grActionWatch.Width = tabCont1.SelectedTab.Width
            grActionWatch.Height = tabCont1.SelectedTab.Height - 35
            grActionWatch.MultiSelect = False
            grActionWatch.Columns.Add(cEXCH, "Exchange")
            grActionWatch.Columns.Add(cCODE, "Token")
            grActionWatch.Columns.Add(cSYMBOL, "Scrip Name")
            grActionWatch.Columns.Add(cACTIONSTATUS, cACTIONSTATUS)
            grActionWatch.Columns.Add(cCURRENTRATE, "Last Rate")
            grActionWatch.Columns.Add(cTIME, cTIME)
            ' With this pattern a rate below 1 shows no leading zero, for example 0.5 displays as
            ' .50.
            grActionWatch.Columns(cCURRENTRATE).DefaultCellStyle.Format = "##.00"
            grActionWatch.Columns(cEXCH).Width = 30
            grActionWatch.Columns(cSYMBOL).Width = 150
            grActionWatch.Columns(cCODE).Width = 60
            grActionWatch.Columns(cACTIONSTATUS).Width = 70
            grActionWatch.Columns(cCODE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grActionWatch.Columns(cCURRENTRATE).Width = 70
            grActionWatch.Columns(cCURRENTRATE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            For iCnt As Integer = 0 To grActionWatch.Columns.Count - 1
                grActionWatch.Columns(iCnt).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            ' Runs only after the columns exist, because UpdateActionWatch returns without adding
            ' anything while the grid has no columns.
            FillActionGrid()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Places three 105 by 26 group boxes in a row with 2 pixel gaps, so their left edges fall at
    ''' 0, 107 and 214. Each box holds two auto-sized check boxes at x 3 and x 53.
    ''' </summary>
    Private Sub AddOtherControlsOfActionW()
        Try

            tabPage9.Controls.Add(grbGroupExch)
            tabPage9.Controls.Add(grbGroupType)
            tabPage9.Controls.Add(grbGroupHL)

            grbGroupExch.Controls.Add(chkNSE)
            grbGroupExch.Controls.Add(chkBSE)
            grbGroupType.Controls.Add(chkCash)
            grbGroupType.Controls.Add(chkDeri)
            grbGroupHL.Controls.Add(chkHigh)
            grbGroupHL.Controls.Add(chkLow)

            chkNSE.Text = "NSE"
            chkBSE.Text = "BSE"
            chkCash.Text = "Cash"
            ' The doubled ampersand shows a literal & instead of marking a mnemonic key.
            chkDeri.Text = "F&&O"
            chkHigh.Text = "High"
            chkLow.Text = "Low"

            chkNSE.AutoSize = True
            chkBSE.AutoSize = True
            chkCash.AutoSize = True
            chkDeri.AutoSize = True
            chkHigh.AutoSize = True
            chkLow.AutoSize = True

            grbGroupExch.Width = 105
            grbGroupExch.Height = 26

            grbGroupType.Width = 105
            grbGroupType.Height = 26

            grbGroupHL.Width = 105
            grbGroupHL.Height = 26

            grbGroupExch.Left = 0
            grbGroupExch.Top = 0

            grbGroupType.Left = grbGroupExch.Left + grbGroupExch.Width + 2
            grbGroupType.Top = grbGroupExch.Top

            grbGroupHL.Left = grbGroupType.Left + grbGroupType.Width + 2
            grbGroupHL.Top = grbGroupExch.Top

            chkNSE.Left = 3
            chkNSE.Top = 7
            chkBSE.Left = chkNSE.Left + 50
            chkBSE.Top = chkNSE.Top

            chkCash.Left = 3
            chkCash.Top = 7
            chkDeri.Left = chkCash.Left + 50
            chkDeri.Top = chkCash.Top

            chkHigh.Left = 3
            chkHigh.Top = 7
            chkLow.Left = chkHigh.Left + 50
            chkLow.Top = chkHigh.Top

            ' Setting Checked fires the NSE and BSE CheckedChanged handlers. Because both end up
            ' checked, the F&O box is left enabled.
            chkNSE.Checked = True
            chkBSE.Checked = True
            chkCash.Checked = True
            chkDeri.Checked = True
            chkHigh.Checked = True
            chkLow.Checked = True

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors Create52WeekHigh for the second tab page, with a cWEEKLOW price column.
    ''' </summary>
    Private Sub Create52WeekLow()

        Try

            TabPage2.Controls.Add(gr52WeekLow)
            GridSetting(gr52WeekLow)
            gr52WeekLow.Width = tabCont1.SelectedTab.Width
            gr52WeekLow.Height = tabCont1.SelectedTab.Height - 35
            AddCommanColInGrid(gr52WeekLow)
            gr52WeekLow.MultiSelect = False
            gr52WeekLow.Columns.Add(cWEEKLOW, "52WeekLow")
            gr52WeekLow.Columns(cEXCH).Width = 30
            gr52WeekLow.Columns(cExchType).Width = 30
            gr52WeekLow.Columns(cSYMBOL).Width = 150
            gr52WeekLow.Columns(cCODE).Width = 60
            gr52WeekLow.Columns(cCODE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gr52WeekLow.Columns(cWEEKLOW).DefaultCellStyle.Format = "##0.00"
            gr52WeekLow.Columns(cWEEKLOW).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gr52WeekLow.Columns(cWEEKLOW).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            gr52WeekLow.Dock = DockStyle.Fill
            For iCnt As Integer = 0 To gr52WeekLow.Columns.Count - 1
                gr52WeekLow.Columns(iCnt).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the top traded page: a label, a numeric entry box and a Show button on one row, with
    ''' the ranked grid below them. The grid stays empty until the Show button sets its row count.
    ''' </summary>
    Private Sub CreateTopTraded()
        Dim lblTopTraded As New System.Windows.Forms.Label
        Try

            'add control of Traded                     
            lblTopTraded.Top = 3
            lblTopTraded.Left = 2
            lblTopTraded.Text = "No of Top Traded Scrips"
            btnTopTrade.Text = "Show"
            quavotraToptrade.DataType = QUAVOTRA.MyStringType.Numeric
            ' Each control is placed after the previous one: the entry box 2 pixels right of the
            ' label's right edge, and the button 5 pixels right of the box at the same height and
            ' top.
            quavotraToptrade.Left = lblTopTraded.Width + lblTopTraded.Left + 2
            quavotraToptrade.Top = lblTopTraded.Top
            btnTopTrade.Left = quavotraToptrade.Width + quavotraToptrade.Left + 5
            btnTopTrade.Height = quavotraToptrade.Height
            btnTopTrade.Top = quavotraToptrade.Top
            ' quavotraToptrade_Click compares against this exact Name.
            btnTopTrade.Name = "btnTopTrade"

            TabPage3.Controls.Add(lblTopTraded)
            TabPage3.Controls.Add(quavotraToptrade)
            TabPage3.Controls.Add(btnTopTrade)
            TabPage3.Controls.Add(grTopTrader)
            GridSetting(grTopTrader)
            grTopTrader.Width = tabCont1.SelectedTab.Width
            grTopTrader.Height = tabCont1.SelectedTab.Height - 35
            AddCommanColInGrid(grTopTrader)
            grTopTrader.MultiSelect = False
            grTopTrader.Columns(cEXCH).Width = 20
            grTopTrader.Columns(cExchType).Width = 20
            grTopTrader.Columns(cSYMBOL).Width = 110
            grTopTrader.Columns(cCODE).Width = 50
            ' Receives TotalQty from tempUpdateTopTraded or QtyOrValue from UpdateTopScrip request
            ' type 0. Both methods rank rows by this column in descending order.
            grTopTrader.Columns.Add(cVALUE, "Traded Volume")
            grTopTrader.Columns(cCODE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grTopTrader.Columns(cVALUE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grTopTrader.Columns(cVALUE).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            For iCnt As Integer = 0 To grTopTrader.Columns.Count - 1
                grTopTrader.Columns(iCnt).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the top gainer page with the same label, box and button row as the top traded page,
    ''' plus previous close, change and percent change columns.
    ''' </summary>
    Private Sub CreateTopGainer()
        Dim lblTopGainer As New System.Windows.Forms.Label
        Try

            lblTopGainer.Top = 3
            lblTopGainer.Left = 2
            lblTopGainer.Text = "No of Top Gainers"
            btnTopGainer.Text = "Show"
            quavotraTopGainer.Left = lblTopGainer.Width + lblTopGainer.Left + 2
            quavotraTopGainer.Top = lblTopGainer.Top
            btnTopGainer.Left = quavotraTopGainer.Width + quavotraTopGainer.Left + 5
            btnTopGainer.Height = quavotraTopGainer.Height
            quavotraTopGainer.DataType = QUAVOTRA.MyStringType.Numeric
            btnTopGainer.Top = quavotraTopGainer.Top
            btnTopGainer.Name = "btnTopGainer"

            TabPage4.Controls.Add(lblTopGainer)
            TabPage4.Controls.Add(quavotraTopGainer)
            TabPage4.Controls.Add(btnTopGainer)
            TabPage4.Controls.Add(grTopGainer)
            GridSetting(grTopGainer)
            grTopGainer.Width = tabCont1.SelectedTab.Width
            grTopGainer.Height = tabCont1.SelectedTab.Height - 35

            AddCommanColInGrid(grTopGainer)
            grTopGainer.MultiSelect = False
            ' UpdateTopGainer ranks rows by cCHANGE, while tmpUpdateGainerLosser ranks them by
            ' cPCHANGE. The two feeds write into the same grid.
            grTopGainer.Columns.Add(cPreviousClose, "Previous Close")
            grTopGainer.Columns.Add(cCHANGE, cCHANGE)
            grTopGainer.Columns.Add(cPCHANGE, "%Change")

            grTopGainer.Columns(cPreviousClose).DefaultCellStyle.Format = "##0.00"
            grTopGainer.Columns(cCHANGE).DefaultCellStyle.Format = "##0.00"
            grTopGainer.Columns(cPCHANGE).DefaultCellStyle.Format = "##0.00"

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

            grTopGainer.Columns(cPreviousClose).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            grTopGainer.Columns(cCHANGE).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            grTopGainer.Columns(cPCHANGE).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            For iCnt As Integer = 0 To grTopGainer.Columns.Count - 1
                grTopGainer.Columns(iCnt).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same layout as CreateTopGainer, on the fifth page and bound to the loser grid and fields.
    ''' </summary>
    Private Sub CreateTopLosser()
        Dim lblTopLoser As New System.Windows.Forms.Label
        Try

            lblTopLoser.Top = 3
            lblTopLoser.Left = 2
            lblTopLoser.Text = "No of Top Losers"
            btnTopLoser.Text = "Show"
            quavotraTopLoser.DataType = QUAVOTRA.MyStringType.Numeric
            quavotraTopLoser.Left = lblTopLoser.Width + lblTopLoser.Left + 2
            quavotraTopLoser.Top = lblTopLoser.Top
            btnTopLoser.Left = quavotraTopLoser.Width + quavotraTopLoser.Left + 5
            btnTopLoser.Height = quavotraTopLoser.Height
            btnTopLoser.Top = quavotraTopLoser.Top
            btnTopLoser.Name = "btnTopLoser"

            TabPage5.Controls.Add(lblTopLoser)
            TabPage5.Controls.Add(quavotraTopLoser)
            TabPage5.Controls.Add(btnTopLoser)
            TabPage5.Controls.Add(grTopLosser)
            GridSetting(grTopLosser)
            grTopLosser.Width = tabCont1.SelectedTab.Width
            grTopLosser.Height = tabCont1.SelectedTab.Height - 35

            AddCommanColInGrid(grTopLosser)
            grTopLosser.MultiSelect = False
            grTopLosser.Columns.Add(cPreviousClose, "Previous Close")
            grTopLosser.Columns.Add(cCHANGE, cCHANGE)
            grTopLosser.Columns.Add(cPCHANGE, "%Change")
            grTopLosser.Columns(cPreviousClose).DefaultCellStyle.Format = "##0.00"
            grTopLosser.Columns(cCHANGE).DefaultCellStyle.Format = "##0.00"
            grTopLosser.Columns(cPCHANGE).DefaultCellStyle.Format = "##0.00"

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

            grTopLosser.Columns(cPreviousClose).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            grTopLosser.Columns(cCHANGE).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            grTopLosser.Columns(cPCHANGE).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            For iCnt As Integer = 0 To grTopLosser.Columns.Count - 1
                grTopLosser.Columns(iCnt).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the single traded quantity page. Rows are added to its grid by
    ''' UpdateSingleTradedQtyByBroadCast and by UpdateTopScrip request type 1.
    ''' </summary>
    Private Sub CreateSingleTradeQty()
        Dim lblSingleTrade As New System.Windows.Forms.Label
        Try

            lblSingleTrade.Top = 3
            lblSingleTrade.Left = 2
            ' AutoSize is set before the label's width is used to place the entry box, which sits
            ' 8 pixels to the right of the label.
            lblSingleTrade.AutoSize = True
            lblSingleTrade.Text = "Single Traded Qty >="
            btnSingleTradedQty.Text = "Show"
            quavotraSingleTradedQty.DataType = QUAVOTRA.MyStringType.Numeric
            quavotraSingleTradedQty.Left = lblSingleTrade.Width + lblSingleTrade.Left + 8
            quavotraSingleTradedQty.Top = lblSingleTrade.Top
            btnSingleTradedQty.Left = quavotraSingleTradedQty.Width + quavotraSingleTradedQty.Left + 5
            btnSingleTradedQty.Height = quavotraSingleTradedQty.Height
            btnSingleTradedQty.Top = quavotraSingleTradedQty.Top
            btnSingleTradedQty.Name = "btnSingleTradedQty"

            TabPage6.Controls.Add(lblSingleTrade)
            TabPage6.Controls.Add(quavotraSingleTradedQty)
            TabPage6.Controls.Add(btnSingleTradedQty)
            TabPage6.Controls.Add(grTrededQty)
            GridSetting(grTrededQty)
            grTrededQty.Width = tabCont1.SelectedTab.Width
            grTrededQty.Height = tabCont1.SelectedTab.Height - 35
            AddCommanColInGrid(grTrededQty)
            grTrededQty.MultiSelect = False
            ' No format is set on this column, so quantities show as stored.
            grTrededQty.Columns.Add(cTRADEQTY, "Traded Quantity")
            grTrededQty.Columns(cEXCH).Width = 30
            grTrededQty.Columns(cExchType).Width = 30
            grTrededQty.Columns(cSYMBOL).Width = 150
            grTrededQty.Columns(cCODE).Width = 60
            grTrededQty.Columns(cCODE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grTrededQty.Columns(cTRADEQTY).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grTrededQty.Columns(cTRADEQTY).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            For iCnt As Integer = 0 To grTrededQty.Columns.Count - 1
                grTrededQty.Columns(iCnt).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the single traded value page, fed by UpdateSingleTradedValueByBroadCast and by
    ''' UpdateTopScrip request type 2.
    ''' </summary>
    Private Sub CreateSingleTradeValue()
        Dim lblSingleTradeVal As New System.Windows.Forms.Label
        Try

            lblSingleTradeVal.Top = 3
            lblSingleTradeVal.Left = 2
            lblSingleTradeVal.AutoSize = True
            lblSingleTradeVal.Text = "Single Traded Value >="
            btnSingleTradedVal.Text = "Show"
            quavotraSingleTradedVal.DataType = QUAVOTRA.MyStringType.Numeric
            ' The gap after the label is 17 pixels here, against 8 on the quantity page.
            quavotraSingleTradedVal.Left = lblSingleTradeVal.Width + lblSingleTradeVal.Left + 17
            quavotraSingleTradedVal.Top = lblSingleTradeVal.Top
            btnSingleTradedVal.Left = quavotraSingleTradedVal.Width + quavotraSingleTradedVal.Left + 5
            btnSingleTradedVal.Height = quavotraSingleTradedVal.Height
            btnSingleTradedVal.Top = quavotraSingleTradedVal.Top
            btnSingleTradedVal.Name = "btnSingleTradedVal"

            TabPage7.Controls.Add(lblSingleTradeVal)
            TabPage7.Controls.Add(quavotraSingleTradedVal)
            TabPage7.Controls.Add(btnSingleTradedVal)
            TabPage7.Controls.Add(grTrededVolum)
            GridSetting(grTrededVolum)
            grTrededVolum.Width = tabCont1.SelectedTab.Width
            grTrededVolum.Height = tabCont1.SelectedTab.Height - 35
            AddCommanColInGrid(grTrededVolum)
            grTrededVolum.MultiSelect = False
            ' Two-decimal format. UpdateTopScrip divides the broadcast value by 100 before writing
            ' it here.
            grTrededVolum.Columns.Add(cVALUE, cVALUE)
            grTrededVolum.Columns(cVALUE).DefaultCellStyle.Format = "##0.00"
            grTrededVolum.Columns(cEXCH).Width = 30
            grTrededVolum.Columns(cExchType).Width = 30
            grTrededVolum.Columns(cSYMBOL).Width = 150
            grTrededVolum.Columns(cCODE).Width = 60
            grTrededVolum.Columns(cCODE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grTrededVolum.Columns(cVALUE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grTrededVolum.Columns(cVALUE).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            For iCnt As Integer = 0 To grTrededVolum.Columns.Count - 1
                grTrededVolum.Columns(iCnt).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the user-defined condition page: a wide entry box, a Show button, a Criteria Builder
    ''' button, and a grid with its own five columns.
    ''' </summary>
    Private Sub CreateUserDefineCon()
        Dim lblUserDefine As New System.Windows.Forms.Label
        Try

            lblUserDefine.Top = 3
            lblUserDefine.Left = 2
            lblUserDefine.AutoSize = True
            lblUserDefine.Text = "Check If"
            btnUserDefinCon.Text = "Show"
            btnbuildCriteria.Text = "Criteria Builder"
            ' The box starts 38 pixels left of the label's right edge. It is disabled, so the user
            ' cannot type into it directly.
            quavotraUserDefinCon.Left = lblUserDefine.Width + lblUserDefine.Left - 38
            quavotraUserDefinCon.Top = lblUserDefine.Top
            quavotraUserDefinCon.Width = 320
            quavotraUserDefinCon.Enabled = False
            btnUserDefinCon.Left = quavotraUserDefinCon.Width + quavotraUserDefinCon.Left + 5
            btnUserDefinCon.Height = quavotraUserDefinCon.Height
            ' Copies quavotraSingleTradedVal.Top, which CreateSingleTradeValue sets to 3. Load
            ' calls that method first, and the two must keep this order for the button to line up.
            btnUserDefinCon.Top = quavotraSingleTradedVal.Top
            btnbuildCriteria.Left = btnUserDefinCon.Left + btnUserDefinCon.Width + 1
            btnbuildCriteria.Top = btnUserDefinCon.Top
            btnbuildCriteria.Height = btnUserDefinCon.Height
            btnbuildCriteria.Width = 100

            ' Names given to the two buttons on this page.
            btnbuildCriteria.Name = "btnBuildCriteria"

            btnUserDefinCon.Name = "btnUserDefinCon"

            TabPage8.Controls.Add(lblUserDefine)
            TabPage8.Controls.Add(quavotraUserDefinCon)
            TabPage8.Controls.Add(btnUserDefinCon)
            TabPage8.Controls.Add(btnbuildCriteria)
            TabPage8.Controls.Add(grUserDefineVolum)
            GridSetting(grUserDefineVolum)
            grUserDefineVolum.Width = tabCont1.SelectedTab.Width
            grUserDefineVolum.Height = tabCont1.SelectedTab.Height - 35
            grUserDefineVolum.MultiSelect = False
            ' Unlike the other ranked grids, this one gets no shared columns and no NotSortable
            ' loop. Its text columns therefore keep the DataGridView default of automatic sorting.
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
    ''' Applies a black grid theme with dark red headers, no row headers and no user editing, and
    ''' anchors the grid on all four sides so it resizes with its page.
    ''' </summary>
    Private Sub MyGridSetting(ByRef SendGrid As System.Windows.Forms.DataGridView)
        Dim MySheetFont As Font = New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point)
        Try

            With SendGrid
                .RowTemplate.Height = 18
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToResizeRows = False
                .RowHeadersVisible = False
                ' Cells can be changed only from code, which matches the Update methods writing
                ' every cell.
                .EditMode = DataGridViewEditMode.EditProgrammatically

                .ColumnHeadersHeight = 19
                .ColumnHeadersDefaultCellStyle.Font = MySheetFont
                .ColumnHeadersDefaultCellStyle.ForeColor = Color.White
                .ColumnHeadersDefaultCellStyle.BackColor = Color.DarkRed
                .RowHeadersDefaultCellStyle.ForeColor = Color.White
                .RowHeadersDefaultCellStyle.BackColor = Color.DarkRed

                .BackgroundColor = Color.Black

                .RowsDefaultCellStyle.BackColor = Color.Black
                .RowsDefaultCellStyle.ForeColor = Color.White

                .Left = 0
                ' Puts the grid 30 pixels down, below the row of label, entry box and buttons that
                ' the Create methods place at y 3.
                .Top = 30
                .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A close by the user only hides the form and stops the analyzer broadcast; the instance is kept and
    ''' reused. VisibleChanged restarts the broadcast when the form is shown again.
    ''' </summary>
    Private Sub frmMarketAnal_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only a user close is turned into hiding. Other close reasons let the form close without
        ' sending the stop request.
        If e.CloseReason = CloseReason.UserClosing Then
            RequestForBroadCast(False)
            e.Cancel = True
            Me.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Builds every tab page, seeds the 52-week grids, then sizes the tab control once. A failure
    ''' at any step is logged and the remaining steps are skipped.
    ''' </summary>
    Private Sub frmMarketAnal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' CreateSingleTradeValue must come before CreateUserDefineCon, which copies the top of
            ' the single-trade value box.
            CreateActionWatch()
            Create52WeekHigh()
            Create52WeekLow()
            CreateTopTraded()
            CreateTopGainer()
            CreateTopLosser()
            CreateSingleTradeQty()
            CreateSingleTradeValue()
            CreateUserDefineCon()

            ' Loads the 52-week highs and lows already held in global lists. This needs the grids
            ' and columns built by the calls above.
            Fill52WeekHighLow(g_52WeekHighToken, g_52WeekHigh, gr52WeekHigh, True)
            Fill52WeekHighLow(g_52WeekLowToken, g_52WeekLow, gr52WeekLow, False)
            ' Called directly so that the tab control is sized, and the position reported, before
            ' the user ever resizes the form.
            frmMarketAnal_ResizeEnd(sender, e)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Sends a header-only message that starts or stops the analyzer broadcast. It is called with
    ''' True when the form becomes visible and with False when the user closes it.
    ''' </summary>
    Private Sub RequestForBroadCast(ByVal ForStart As Boolean)
        Dim bt() As Byte
        Dim stHead As MSG_HEADER
        If ForStart Then
            stHead.MsgCd = MessageCodes.StartAnalyzerBcast
        Else
            stHead.MsgCd = MessageCodes.StopAnalyzerBcast
        End If
        ' The length field is the marshalled size of the header structure itself, because the
        ' message has no body.
        stHead.MsgLen = Marshal.SizeOf(stHead)
        bt = BuildByteArr(bt, stHead)
        ' The request is sent only for the two internet connection types. For any other type it is
        ' built and then dropped.
        If stLogin.ConnectionType = ClientConnectionTypes.InternetLocal Or _
        stLogin.ConnectionType = ClientConnectionTypes.InternetPublic Then
            TCPWraper.SendDataToServer(bt, "")
        End If
    End Sub

    ''' <summary>
    ''' Opens the criteria builder as a modal dialog. On OK it copies the built query into
    ''' InternalQuery and the builder's text into txtControl.
    ''' </summary>
    Private Sub btnCriteriaB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCriteriaB.Click
        Dim frmCriteriaB As New frmCriteriaBuilder
        Try

            InternalQuery = ""
            If frmCriteriaB.ShowDialog() = Windows.Forms.DialogResult.OK Then
                InternalQuery = frmCriteriaB.m_sBuildQuery
                Me.txtControl.Text = frmCriteriaB.txtQuery.Text

            End If
            frmCriteriaB = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a single large trade to the top of the quantity grid. It is called from the broadcast
    ''' side; calls from another thread are re-invoked on the UI thread with the same arguments.
    ''' </summary>
    Public Sub UpdateSingleTradedQtyByBroadCast(ByVal iScripCode As Integer, ByVal lSingleTradedQty As Long)
        Dim cCall As cUpdateSingleTradedQtyByBroadCast
        Try
            ' Invoke blocks until the UI thread has run this method again with the same arguments.
            ' Exit Sub then stops the calling thread from touching the grid itself.
            If Me.InvokeRequired Then
                cCall = New cUpdateSingleTradedQtyByBroadCast(AddressOf UpdateSingleTradedQtyByBroadCast)
                Dim obj(1) As Object
                obj(0) = iScripCode
                obj(1) = lSingleTradedQty
                Me.Invoke(cCall, obj)
                Exit Sub
            End If

            Dim Swhere As String = ""
            Dim drArr() As DataRow
            ' Looks up the scrip by code only, with the code quoted as text, for example
            ' ScripCode='1234'.
            Swhere = "ScripCode='" & iScripCode & "'"
            drArr = GetDataRow(g_DSScripMaster, Swhere)
            ' GetUpperBound returns -1 for an empty array, so a code with no master row adds
            ' nothing.
            If drArr.GetUpperBound(0) >= 0 Then
                grTrededQty.Rows.Insert(0, New Object() {})
                grTrededQty.Rows(0).Cells(cEXCH).Value = Trim(drArr(0).Item(cEXCH))
                grTrededQty.Rows(0).Cells(cExchType).Value = Trim(drArr(0).Item(cExchType))
                grTrededQty.Rows(0).Cells(cCODE).Value = iScripCode
                grTrededQty.Rows(0).Cells(cSYMBOL).Value = Trim(drArr(0).Item("Name"))
                grTrededQty.Rows(0).Cells(cTRADEQTY).Value = lSingleTradedQty
                ' The newest row is always at index 0. Once a 101st row exists, index 100 (the
                ' oldest) is removed, so the grid keeps 100 rows.
                If grTrededQty.Rows.Count > 100 Then
                    grTrededQty.Rows.RemoveAt(100)
                End If
            End If


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the quantity method, for the value grid, keeping the latest 100 rows.
    ''' </summary>
    Public Sub UpdateSingleTradedValueByBroadCast(ByVal iScripCode As Integer, ByVal lSingleTradedValue As Double)

        'SingleTradedValBcast
        Dim cCall As cUpdateSingleTradedValueByBroadCast
        Try
            If Me.InvokeRequired Then
                cCall = New cUpdateSingleTradedValueByBroadCast(AddressOf UpdateSingleTradedValueByBroadCast)
                Dim obj(1) As Object
                obj(0) = iScripCode
                obj(1) = lSingleTradedValue
                Me.Invoke(cCall, obj)
                Exit Sub
            End If

            Dim Swhere As String = ""
            Dim drArr() As DataRow
            Swhere = "ScripCode='" & iScripCode & "'"
            drArr = GetDataRow(g_DSScripMaster, Swhere)
            If drArr.GetUpperBound(0) >= 0 Then
                grTrededVolum.Rows.Insert(0, New Object() {})
                grTrededVolum.Rows(0).Cells(cEXCH).Value = Trim(drArr(0).Item(cEXCH))
                grTrededVolum.Rows(0).Cells(cExchType).Value = Trim(drArr(0).Item(cExchType))
                grTrededVolum.Rows(0).Cells(cCODE).Value = iScripCode
                grTrededVolum.Rows(0).Cells(cSYMBOL).Value = Trim(drArr(0).Item("Name"))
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
    ''' Puts a new 52-week high or low at the top of the matching grid. IsWeekHigh chooses both the
    ''' grid and the price column. Rows are never removed here.
    ''' </summary>
    Public Sub UpdateWeekHigh(ByVal stRes As Week52_Bcast, ByVal IsWeekHigh As Boolean)
        'Week52Bcast
        Dim cCall As cUpdateWeekHigh
        Try
            If Me.InvokeRequired Then
                cCall = New cUpdateWeekHigh(AddressOf UpdateWeekHigh)
                Dim obj(1) As Object
                obj(0) = stRes
                obj(1) = IsWeekHigh
                Me.Invoke(cCall, obj)
                Exit Sub
            End If

            Dim GridColName As String
            Dim SWhere As String
            Dim drArr() As DataRow
            Dim myGrid As DataGridView
            If IsWeekHigh Then
                myGrid = gr52WeekHigh
                GridColName = cWEEKHIGH
            Else
                myGrid = gr52WeekLow
                GridColName = cWEEKLOW
            End If
            ' Unlike the other lookups, this one also matches exchange and exchange type. Chr
            ' turns the numeric codes in the broadcast into characters for the filter text.
            SWhere = "ScripCode='" & stRes.Token & "' AND Exch='" & Chr(stRes.Exch) & "' AND ExchType='" & Chr(stRes.ExchType) & "'"
            drArr = GetDataRow(g_DSScripMaster, SWhere)
            If drArr.GetUpperBound(0) >= 0 Then
                myGrid.Rows.Insert(0, New Object() {})
                myGrid.Rows(0).Cells(cCODE).Value = stRes.Token
                myGrid.Rows(0).Cells(cSYMBOL).Value = Trim(drArr(0).Item("Name"))
                myGrid.Rows(0).Cells(cEXCH).Value = Trim(drArr(0).Item(cEXCH))
                myGrid.Rows(0).Cells(cExchType).Value = Trim(drArr(0).Item(cExchType))
                ' The broadcast rate is held in hundredths: 12345 becomes 123.45, which is
                ' formatted to two decimals and stored as a Double.
                myGrid.Rows(0).Cells(GridColName).Value = CDbl(Format((stRes.Rate / 100), "##.00"))
                ' Only high rows get the up-price colour. Low rows keep the grid default, matching
                ' how Fill52WeekHighLow colours them.
                If IsWeekHigh Then
                    myGrid.Rows(0).DefaultCellStyle.ForeColor = GeneralSetting.UpPriceColor
                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Handles three request types. Type 0 keeps grTopTrader as a descending list of fixed length.
    ''' Types 1 and 2 push rows at or above the threshold in the entry box onto the top of the
    ''' quantity or value grid.
    ''' </summary>
    Public Sub UpdateTopScrip(ByVal stRes As MarketAnalyzerResponce1, ByVal TypeOfrequest As Short)
        'MarketAnalyzerBcast1 >> Top traded, single traded qty, single traded value
        Dim cCall As cUpdateTopScrip

        Try
            ' The branch below runs only on the UI thread. Both branches then reach the one
            ' millisecond sleep at the end.
            If Me.InvokeRequired Then
                cCall = New cUpdateTopScrip(AddressOf UpdateTopScrip)
                Dim obj(1) As Object
                obj(0) = stRes
                obj(1) = TypeOfrequest
                Me.Invoke(cCall, obj)
            Else

                Dim SWhere As String = ""
                Dim drArr() As DataRow
                Dim ValueToSearch As Double
                Dim ValueToSearch1 As String
                Dim iCnt As Short = -1
                Dim iCnt2 As Short = -1
                Dim iRow As Short = -1
                Dim GridIndex As Short = -1
                Dim GridColumn As String
                Dim myGrid As DataGridView
                Dim arrValue As String
                Dim ipValue As Double
                ' Only 0, 1 and 2 select a grid. Any other type leaves myGrid unset, and the grid
                ' access that follows fails into the Catch.
                If TypeOfrequest = 0 Then
                    myGrid = grTopTrader
                    GridColumn = cVALUE
                    ipValue = stRes.QtyOrValue
                    ' Until Show has set a length, the top traded grid has no fixed rows to rank
                    ' against, so the update is ignored.
                    If m_TopTradeNoOfRow = -1 Then
                        Exit Sub
                    End If
                    ValueToSearch1 = myGrid.Rows(m_TopTradeNoOfRow - 1).Cells(cVALUE).Value
                    ValueToSearch = IIf(ValueToSearch1 = "", 0, myGrid.Rows(m_TopTradeNoOfRow - 1).Cells(cVALUE).Value)
                ElseIf TypeOfrequest = 1 Then
                    myGrid = grTrededQty
                    GridColumn = cTRADEQTY
                    ipValue = stRes.QtyOrValue
                    ' The threshold is read from the entry box on every broadcast. If the box is
                    ' empty CDbl throws, the Catch logs it, and the update is lost.
                    ValueToSearch = CDbl(quavotraSingleTradedQty.Text)
                ElseIf TypeOfrequest = 2 Then
                    myGrid = grTrededVolum
                    GridColumn = cVALUE
                    ' Traded value arrives in hundredths and is scaled before comparing: 150000
                    ' becomes 1500.00. Traded quantity is used as it arrives.
                    ipValue = stRes.QtyOrValue / 100
                    ValueToSearch = CDbl(quavotraSingleTradedVal.Text)
                End If
                If TypeOfrequest = 0 Then
                    ' Finds iRow, the first row whose value is below the new one, and GridIndex,
                    ' the row already holding this token. Blank cells count as 0. The loop stops
                    ' once both are found; equal values do not displace a row.
                    For iCnt = 0 To myGrid.Rows.Count - 1
                        arrValue = myGrid.Rows(iCnt).Cells(GridColumn).Value
                        ValueToSearch = IIf(arrValue = "", 0, myGrid.Rows(iCnt).Cells(GridColumn).Value)
                        If TypeOfrequest = 0 And ipValue > ValueToSearch And iRow < 0 Then
                            iRow = iCnt
                        End If
                        If myGrid.Rows(iCnt).Cells(cCODE).Value = stRes.Token Then
                            GridIndex = iCnt
                        End If
                        If (TypeOfrequest <> 0 Or iRow > -1) And GridIndex > -1 Then
                            Exit For
                        End If
                    Next iCnt
                End If
                ' If no row is below the new value, the scrip does not reach the visible top list.
                If TypeOfrequest = 0 And iRow = -1 Then
                    Exit Sub
                End If
                ' For the single-trade grids, values under the threshold are dropped; a value
                ' equal to it is kept.
                If TypeOfrequest <> 0 And ipValue < ValueToSearch Then Exit Sub

                SWhere = "ScripCode='" & stRes.Token & "'"
                drArr = GetDataRow(g_DSScripMaster, SWhere)
                If drArr.GetUpperBound(0) >= 0 Then
                    ' Types 1 and 2 always insert at the top. Type 0 inserts at its ranked
                    ' position.
                    Dim RowToIns As Short = IIf(TypeOfrequest <> 0, 0, iRow)
                    ' For type 0, the row to drop is the scrip's old row, or, if it was not
                    ' listed, index m_TopTradeNoOfRow, which is the surplus last row once the
                    ' insert has made the grid one row longer.
                    Dim RowToRem As Short = IIf(TypeOfrequest <> 0, m_TopTradeNoOfRow, IIf(GridIndex > -1, GridIndex, m_TopTradeNoOfRow))
                    ' Inserting at or above the old row pushes it down by one. Example: rows 900,
                    ' 700, 500, 300 (this scrip), 100 with a new value of 800 give iRow 1 and
                    ' GridIndex 3, so row 4 is removed, leaving 900, 800, 700, 500, 100.
                    If TypeOfrequest = 0 And GridIndex > -1 And RowToIns <= GridIndex Then
                        RowToRem += 1
                    End If
                    myGrid.Rows.Insert(RowToIns, New Object() {})
                    If TypeOfrequest = 0 Then
                        myGrid.Rows.RemoveAt(RowToRem)
                        ' If the old row lay above the insert point, removing it shifts the new
                        ' row up by one. Example: old row 0 with a new value 600 inserts at 2, and
                        ' the new row ends at index 1.
                        If GridIndex > -1 And GridIndex < RowToIns Then
                            RowToIns -= 1
                        End If
                    End If
                    ' Caps the single-trade grids at 251 rows. The separate broadcast methods for
                    ' the same grids trim at 100.
                    If TypeOfrequest <> 0 And myGrid.Rows.Count = 252 Then
                        myGrid.Rows.RemoveAt(251)
                    End If

                    myGrid.Rows(RowToIns).Cells(cCODE).Value = stRes.Token
                    myGrid.Rows(RowToIns).Cells(cSYMBOL).Value = Trim(drArr(0).Item("Name"))
                    myGrid.Rows(RowToIns).Cells(cEXCH).Value = Trim(drArr(0).Item(cEXCH))
                    myGrid.Rows(RowToIns).Cells(cExchType).Value = Trim(drArr(0).Item(cExchType))
                    ' Rounds to two decimals before storing the number.
                    myGrid.Rows(RowToIns).Cells(GridColumn).Value = CDbl(Format(ipValue, "#0.00"))


                End If
            End If
            ' Pauses for one millisecond on whichever thread reaches this line, the caller as well
            ' as the UI thread.
            System.Threading.Thread.Sleep(1)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Applies a batch of gainer or loser records to a fixed-length grid. Each record is placed by
    ''' its absolute change, and the scrip's old row, or else the last row, is dropped so the length
    ''' stays unchanged.
    ''' </summary>
    Public Sub UpdateTopGainer(ByVal stRes As MarketAnalyzerResponce2, ByVal isTopGainer As Boolean)

        'MarketAnalyzerBcast2 >> Only Top Gainer, Top Loser
        Dim cCall As cUpdateTopGainer
        Try

            If Me.InvokeRequired Then
                cCall = New cUpdateTopGainer(AddressOf UpdateTopGainer)
                Dim obj(1) As Object
                obj(0) = stRes
                obj(1) = isTopGainer
                Me.Invoke(cCall, obj)
                Exit Sub
            End If

            Dim SWhere As String = ""
            Dim drArr() As DataRow
            Dim ValueChange As Double = 0
            Dim ValueToSearch As Double
            Dim GridChange As Double = 0
            Dim iCnt As Short = -1
            Dim iCnt2 As Short = -1
            Dim GridFirstIndex As Short = -1
            Dim GridLastIndex As Short = -1
            Dim PreRate As Double
            Dim myGrid As DataGridView
            Dim GridRows As Integer
            If isTopGainer Then
                myGrid = grTopGainer
                GridRows = m_TopGainerNoOfRow
            Else
                myGrid = grTopLosser
                GridRows = m_TopLoserNoOfRow
            End If
            ' Nothing is done until Show has given the grid a length.
            If GridRows = -1 Then
                Exit Sub
            End If
            For iCnt = 0 To stRes.NoOfRecords - 1
                SWhere = "ScripCode='" & stRes.Data(iCnt).Token & "'"
                drArr = GetDataRow(g_DSScripMaster, SWhere)
                ' Prices and change arrive in hundredths. A previous close of 25000 and a change
                ' of 500 give 250.00, 5.00 and a percent change of 2.00. A zero previous close
                ' makes the Double percentage infinite or NaN instead of raising an error.
                PreRate = stRes.Data(iCnt).PreviousClose / 100
                ValueChange = stRes.Data(iCnt).Change / 100
                ValueToSearch = (ValueChange / PreRate) * 100
                ' Scans only the visible rows. Gainers take the first row whose change is at or
                ' below the new one, with blank cells counted as 0. Losers take the first row
                ' whose change is at or above it, or the first blank row. So a gainer with change
                ' -1 cannot fill a blank slot, but a loser can.
                For iCnt2 = 0 To GridRows - 1
                    GridChange = IIf(myGrid.Rows(iCnt2).Cells(cCHANGE).Value = "", 0, myGrid.Rows(iCnt2).Cells(cCHANGE).Value)
                    If isTopGainer And GridChange <= ValueChange And GridFirstIndex = -1 Then
                        GridFirstIndex = iCnt2
                    ElseIf (Not isTopGainer And GridFirstIndex = -1 And (GridChange >= ValueChange Or myGrid.Rows(iCnt2).Cells(cCHANGE).Value = "")) Then
                        GridFirstIndex = iCnt2
                    End If
                    If myGrid.Rows(iCnt2).Cells(cCODE).Value = stRes.Data(iCnt).Token Then
                        GridLastIndex = iCnt2
                    End If
                    If GridFirstIndex > -1 And GridLastIndex > -1 Then
                        Exit For
                    End If
                Next

                ' A record with no place ends the whole call, so any later records in the same
                ' batch are skipped too.
                If GridFirstIndex = -1 Then
                    Exit Sub
                End If
                If drArr.GetUpperBound(0) >= 0 Then
                    ' Inserting at or above the old row shifts it down, so its index is adjusted
                    ' before the removal.
                    myGrid.Rows.Insert(GridFirstIndex, New Object() {})

                    If GridFirstIndex <= GridLastIndex Then
                        GridLastIndex += 1
                    End If
                    ' With no old row, index GridRows is the surplus last row after the insert, so
                    ' the grid returns to GridRows rows.
                    myGrid.Rows.RemoveAt(IIf(GridLastIndex = -1, GridRows, GridLastIndex))
                    ' Removing an old row above the insert point moves the new row up by one
                    ' before its cells are written.
                    If GridLastIndex > -1 And GridLastIndex < GridFirstIndex Then
                        GridFirstIndex -= 1
                    End If
                    myGrid.Rows(GridFirstIndex).Cells(cCODE).Value = stRes.Data(iCnt).Token
                    myGrid.Rows(GridFirstIndex).Cells(cSYMBOL).Value = Trim(drArr(0).Item("Name"))
                    myGrid.Rows(GridFirstIndex).Cells(cEXCH).Value = Trim(drArr(0).Item(cEXCH))
                    myGrid.Rows(GridFirstIndex).Cells(cExchType).Value = Trim(drArr(0).Item(cExchType))
                    myGrid.Rows(GridFirstIndex).Cells(cPreviousClose).Value = PreRate
                    myGrid.Rows(GridFirstIndex).Cells(cCHANGE).Value = Format((ValueChange), "#0.00")
                    myGrid.Rows(GridFirstIndex).Cells(cPCHANGE).Value = Format(ValueToSearch, "#0.00")

                End If
                ' Reset for the next record, because the scan conditions above test for -1.
                GridFirstIndex = -1
                GridLastIndex = -1
            Next

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Re-ranks one scrip in both the gainer and loser grids by percent change, using the latest
    ''' values stored in alBCastdata.
    ''' </summary>
    Public Sub tmpUpdateGainerLosser(ByVal iScripCode As UInt32, ByVal Exch As Char, ByVal ExchType As Char)

        Dim objBcast As BcastData
        Dim iIndex As Integer = -1
        Dim cCall As ctmpUpdateGainerLosser
        Try
            If Me.InvokeRequired Then
                cCall = New ctmpUpdateGainerLosser(AddressOf tmpUpdateGainerLosser)
                Dim obj(2) As Object
                obj(0) = iScripCode
                obj(1) = Exch
                obj(2) = ExchType
                Me.Invoke(cCall, obj)
                Exit Sub
            End If

            Dim NewRate As Double = 0
            Dim ValueToSearch As Double = 0
            Dim GridValue As Double = 0
            Dim SWhere As String = ""
            Dim drArr() As DataRow
            Dim iCnt As Short = -1
            Dim iCnt2 As Short = -1
            Dim GridFirstIndex As Short = -1
            Dim GridLastIndex As Short = -1

            Dim PreRate As Double

            ' The lookup key is the code followed by both characters, so code 1234 with N and C is
            ' searched as 1234NC. An unknown key ends the call.
            iIndex = alBCastScripCodes.IndexOf(iScripCode & Exch & ExchType)
            If iIndex < 0 Then Exit Sub
            objBcast = alBCastdata(iIndex)
            PreRate = objBcast.Close

            ' The change is last rate minus close: a close of 200 and a last rate of 210 give a
            ' change of 10 and a percent change of 5.
            NewRate = objBcast.LastRate - PreRate
            ValueToSearch = (NewRate / PreRate) * 100

            Dim CheckInGrid As Integer

            CheckInGrid = m_TopGainerNoOfRow
            If CheckInGrid <> -1 Then
                ' Skips the scan when the last visible gainer already has an equal or higher
                ' percent change. The losers section below still runs.
                If Not grTopGainer.Rows(CheckInGrid - 1).Cells(cPCHANGE).Value >= ValueToSearch Then
                    ' Finds the first row at or below the new percentage, with blank cells counted
                    ' as 0, and the row already holding this code.
                    For iCnt2 = 0 To CheckInGrid - 1
                        GridValue = IIf(grTopGainer.Rows(iCnt2).Cells(cPCHANGE).Value = "", 0, grTopGainer.Rows(iCnt2).Cells(cPCHANGE).Value)
                        If GridValue <= ValueToSearch And GridFirstIndex = -1 Then
                            GridFirstIndex = iCnt2
                        End If

                        If grTopGainer.Rows(iCnt2).Cells(cCODE).Value = CStr(iScripCode) Then
                            GridLastIndex = iCnt2
                        End If

                        If GridFirstIndex > -1 And GridLastIndex > -1 Then
                            Exit For
                        End If
                    Next

                    If GridFirstIndex <> -1 Then
                        SWhere = "ScripCode='" & iScripCode & "'"
                        drArr = GetDataRow(g_DSScripMaster, SWhere)
                        If drArr.GetUpperBound(0) >= 0 Then
                            ' All cells are written before the old row is removed, so the new
                            ' row's index needs no correction afterwards; only the removal index
                            ' is shifted.
                            grTopGainer.Rows.Insert(GridFirstIndex, New Object() {})
                            grTopGainer.Rows(GridFirstIndex).Cells(cCODE).Value = iScripCode

                            grTopGainer.Rows(GridFirstIndex).Cells(cSYMBOL).Value = Trim(drArr(0).Item("Name"))
                            grTopGainer.Rows(GridFirstIndex).Cells(cEXCH).Value = Trim(drArr(0).Item(cEXCH))
                            grTopGainer.Rows(GridFirstIndex).Cells(cExchType).Value = Trim(drArr(0).Item(cExchType))
                            grTopGainer.Rows(GridFirstIndex).Cells(cPreviousClose).Value = PreRate
                            grTopGainer.Rows(GridFirstIndex).Cells(cCHANGE).Value = Format((NewRate), "#0.00")
                            grTopGainer.Rows(GridFirstIndex).Cells(cPCHANGE).Value = Format(ValueToSearch, "#0.00")

                            If GridFirstIndex <= GridLastIndex Then
                                GridLastIndex += 1
                            End If
                            ' Removes the scrip's old row, or the surplus last row at index
                            ' m_TopGainerNoOfRow, which keeps the gainer list at its set length.
                            grTopGainer.Rows.RemoveAt(IIf(GridLastIndex = -1, m_TopGainerNoOfRow, GridLastIndex))
                        End If
                        GridFirstIndex = -1
                        GridLastIndex = -1
                    End If
                End If
            End If


            CheckInGrid = m_TopLoserNoOfRow
            If CheckInGrid <> -1 Then
                ' Mirror test for losers: the scan runs only when the last visible loser's
                ' percentage is above the new one.
                If Not grTopLosser.Rows(CheckInGrid - 1).Cells(cPCHANGE).Value <= ValueToSearch Then
                    For iCnt2 = 0 To CheckInGrid - 1
                        GridValue = IIf(grTopLosser.Rows(iCnt2).Cells(cPCHANGE).Value = "", 0, grTopLosser.Rows(iCnt2).Cells(cPCHANGE).Value)

                        If GridValue >= ValueToSearch And GridFirstIndex = -1 Then
                            GridFirstIndex = iCnt2
                        End If

                        If grTopLosser.Rows(iCnt2).Cells(cCODE).Value = CStr(iScripCode) Then GridLastIndex = iCnt2

                        If GridFirstIndex > -1 And GridLastIndex > -1 Then
                            Exit For
                        End If
                    Next
                    ' Here a scrip with no place ends the call. In the gainer section the same
                    ' case only skips to the loser section.
                    If GridFirstIndex = -1 Then
                        Exit Sub
                    End If

                    SWhere = "ScripCode='" & iScripCode & "'"
                    drArr = GetDataRow(g_DSScripMaster, SWhere)
                    If drArr.GetUpperBound(0) >= 0 Then
                        grTopLosser.Rows.Insert(GridFirstIndex, New Object() {})
                        grTopLosser.Rows(GridFirstIndex).Cells(cCODE).Value = iScripCode
                        grTopLosser.Rows(GridFirstIndex).Cells(cSYMBOL).Value = Trim(drArr(0).Item("Name"))
                        grTopLosser.Rows(GridFirstIndex).Cells(cEXCH).Value = Trim(drArr(0).Item(cEXCH))
                        grTopLosser.Rows(GridFirstIndex).Cells(cExchType).Value = Trim(drArr(0).Item(cExchType))
                        grTopLosser.Rows(GridFirstIndex).Cells(cPreviousClose).Value = PreRate
                        grTopLosser.Rows(GridFirstIndex).Cells(cCHANGE).Value = Format((NewRate), "#0.00")
                        grTopLosser.Rows(GridFirstIndex).Cells(cPCHANGE).Value = Format(ValueToSearch, "#0.00")

                        If GridFirstIndex <= GridLastIndex Then
                            GridLastIndex += 1
                        End If
                        grTopLosser.Rows.RemoveAt(IIf(GridLastIndex = -1, m_TopLoserNoOfRow, GridLastIndex))
                    End If
                    GridFirstIndex = -1
                    GridLastIndex = -1
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Re-ranks one scrip in grTopTrader by the TotalQty stored for it in alBCastdata. The list
    ''' length stays at m_TopTradeNoOfRow.
    ''' </summary>
    Public Sub tempUpdateTopTraded(ByVal iScripCode As UInt32, ByVal Exch As Char, ByVal ExchType As Char)

        Dim objBcast As BcastData
        Dim iIndex As Integer = -1
        Dim cCall As ctempUpdateTopTraded
        Try
            If Me.InvokeRequired Then
                cCall = New ctempUpdateTopTraded(AddressOf tempUpdateTopTraded)
                Dim obj(2) As Object
                obj(0) = iScripCode
                obj(1) = Exch
                obj(2) = ExchType
                Me.Invoke(cCall, obj)
                Exit Sub
            End If
            Dim SWhere As String = ""
            Dim drArr() As DataRow
            Dim ValueToSearch As Double
            Dim iCnt As Short = -1
            Dim iCnt2 As Short = -1
            Dim iRow As Short = -1
            Dim GridIndex As Short = -1
            Dim CheckInGrid As Integer

            CheckInGrid = m_TopTradeNoOfRow
            If CheckInGrid = -1 Then
                Exit Sub
            End If
            iIndex = alBCastScripCodes.IndexOf(iScripCode & Exch & ExchType)
            If iIndex < 0 Then Exit Sub
            objBcast = alBCastdata(iIndex)
            ' Returns early when the last visible row already holds an equal or larger quantity.
            If Not (grTopTrader.Rows(CheckInGrid - 1).Cells(cVALUE).Value >= objBcast.TotalQty) Then
                For iCnt2 = 0 To CheckInGrid - 1
                    ' Cells that are blank or not above 0 count as 0, so empty slots fill before
                    ' any listed quantity is displaced.
                    If grTopTrader.Rows(iCnt2).Cells(cVALUE).Value > 0 Then
                        ValueToSearch = grTopTrader.Rows(iCnt2).Cells(cVALUE).Value
                    Else
                        ValueToSearch = 0
                    End If
                    ' Unlike UpdateTopScrip, a row with an equal quantity is taken as the insert
                    ' point here.
                    If ValueToSearch <= objBcast.TotalQty And iRow = -1 Then
                        iRow = iCnt2
                    End If
                    If grTopTrader.Rows(iCnt2).Cells(cCODE).Value = CStr(iScripCode) Then
                        GridIndex = iCnt2
                    End If
                    If iRow > -1 And GridIndex > -1 Then
                        Exit For
                    End If
                Next
                If iRow = -1 Then
                    Exit Sub
                End If

                SWhere = "ScripCode='" & iScripCode & "'"
                drArr = GetDataRow(g_DSScripMaster, SWhere)
                If drArr.GetUpperBound(0) >= 0 Then
                    grTopTrader.Rows.Insert(iRow, New Object() {})
                    grTopTrader.Rows(iRow).Cells(cCODE).Value = iScripCode
                    grTopTrader.Rows(iRow).Cells(cSYMBOL).Value = Trim(drArr(0).Item("Name"))
                    grTopTrader.Rows(iRow).Cells(cEXCH).Value = Trim(drArr(0).Item(cEXCH))
                    grTopTrader.Rows(iRow).Cells(cExchType).Value = Trim(drArr(0).Item(cExchType))
                    grTopTrader.Rows(iRow).Cells(cVALUE).Value = objBcast.TotalQty
                    ' Inserting at or above the old row shifts it down by one before it is
                    ' removed. Cells are written first, so iRow stays correct.
                    If iRow <= GridIndex Then
                        GridIndex += 1
                    End If
                    ' With no old row, index m_TopTradeNoOfRow is the surplus last row after the
                    ' insert.
                    grTopTrader.Rows.RemoveAt(IIf(GridIndex = -1, m_TopTradeNoOfRow, GridIndex))
                End If
                iRow = -1
                GridIndex = -1
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a new high or low event to the top of the action watch grid when the filter boxes allow
    ''' it. This method never removes rows.
    ''' </summary>
    Public Sub UpdateActionWatch(ByVal ScripCode As Long, ByVal LastRate As Double, ByVal Status As String, ByVal Time As Date)
        Dim cCall As cUpdateActionWatch
        Dim drArr() As DataRow
        Dim SWhere As String = ""
        Try
            If Me.InvokeRequired Then
                cCall = New cUpdateActionWatch(AddressOf UpdateActionWatch)
                Dim obj(3) As Object
                obj(0) = ScripCode
                obj(1) = LastRate
                obj(2) = Status
                obj(3) = Time
                Me.Invoke(cCall, obj)
                Exit Sub
            End If

            ' Broadcasts can arrive before CreateActionWatch has added the columns; until then the
            ' writes below would fail, so such events are ignored.
            If grActionWatch.Columns.Count <= 0 Then
                Exit Sub
            End If

            SWhere = "ScripCode='" & ScripCode & "'"
            drArr = GetDataRow(g_DSScripMaster, SWhere)
            If drArr.GetUpperBound(0) >= 0 Then
                ' Exchange and type come from the scrip master, not from the caller.
                If (getCondition(Trim(drArr(0).Item(cEXCH)), Trim(drArr(0).Item(cExchType)), Trim(Status))) Then
                    grActionWatch.Rows.Insert(0, New Object() {})
                    ' The colour test is case-sensitive, while getCondition compares upper-cased
                    ' text, so only the exact text New High gets the up colour.
                    If Status = "New High" Then
                        grActionWatch.Rows(0).DefaultCellStyle.ForeColor = GeneralSetting.UpPriceColor
                    Else
                        grActionWatch.Rows(0).DefaultCellStyle.ForeColor = GeneralSetting.DownPriceColor
                    End If
                    grActionWatch.Rows(0).Cells(cCODE).Value = ScripCode
                    grActionWatch.Rows(0).Cells(cSYMBOL).Value = Trim(drArr(0).Item("Name"))
                    grActionWatch.Rows(0).Cells(cEXCH).Value = Trim(drArr(0).Item(cEXCH))
                    grActionWatch.Rows(0).Cells(cACTIONSTATUS).Value = Status
                    grActionWatch.Rows(0).Cells(cCURRENTRATE).Value = CDbl(Format(LastRate, "#0.00"))
                    ' Only the time of day is kept, as a 24-hour string.
                    grActionWatch.Rows(0).Cells(cTIME).Value = Format(Time, "HH:mm:ss")

                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Any text that IsNumeric rejects, including text set from code, is replaced with an empty
    ''' string.
    ''' </summary>
    Private Sub txtControl_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtControl.TextChanged
        Try
            If Not IsNumeric(Me.txtControl.Text) Then
                txtControl.Text = ""
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the single traded quantity or value threshold to the server. The sender's Name decides
    ''' which box and message code are used.
    ''' </summary>
    Private Sub Diff_Request(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSingleTradedQty.Click, btnSingleTradedVal.Click
        Dim bt() As Byte
        Dim RqMsg As MarketAnalyzerRequest
        Dim btnclick As New Button
        Try
            btnclick = CType(sender, Button)
            If btnclick.Name = "btnSingleTradedQty" Then
                ' Values outside 0 to 1000000 show a message and send nothing. TextToDouble's
                ' result is converted to Integer when passed to IsValid2.
                If Not IsValid2(TextToDouble(quavotraSingleTradedQty.Text)) Then
                    Exit Sub
                End If
                RqMsg.MsgHeader.MsgCd = MessageCodes.SingleTradedQtyRequest
                ' The threshold travels in NoOfRequest. CInt rounds a fractional entry, and an
                ' empty box throws into the Catch before anything is sent.
                RqMsg.NoOfRequest = CInt(quavotraSingleTradedQty.Text)
                m_SingleTradeQty = TextToDouble(quavotraSingleTradedQty.Text)
            ElseIf btnclick.Name = "btnSingleTradedVal" Then
                If Not IsValid2(TextToDouble(quavotraSingleTradedVal.Text)) Then
                    Exit Sub
                End If
                RqMsg.MsgHeader.MsgCd = MessageCodes.SingleTradedValRequest
                RqMsg.NoOfRequest = CInt(quavotraSingleTradedVal.Text)
                m_SingleTradeValue = TextToDouble(quavotraSingleTradedVal.Text)
            End If
            ' The length covers the whole marshalled request structure, header included.
            RqMsg.MsgHeader.MsgLen = Marshal.SizeOf(RqMsg)
            bt = BuildByteArr(bt, RqMsg)
            If stLogin.ConnectionType = ClientConnectionTypes.InternetLocal Or stLogin.ConnectionType = ClientConnectionTypes.InternetPublic Then
                TCPWraper.SendDataToServer(bt, "")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Appends one row for each token whose master row exists, taking the price at the same
    ''' position in ArrValue. The two lists must therefore stay the same length and order.
    ''' </summary>
    Private Sub Fill52WeekHighLow(ByVal ArrToken As ArrayList, ByVal ArrValue As ArrayList, ByRef Grid As DataGridView, ByVal IsWeekHigh As Boolean)
        Dim SWhere As String = ""
        Dim drArr() As DataRow
        Dim iCnt As Short
        Dim iCnt2 As Short
        Try
            For iCnt = 0 To ArrToken.Count - 1
                SWhere = "ScripCode='" & ArrToken.Item(iCnt) & "'"
                drArr = GetDataRow(g_DSScripMaster, SWhere)

                If drArr.GetUpperBound(0) >= 0 Then

                    ' Rows.Add returns the index of the appended row, which the lines below fill.
                    iCnt2 = Grid.Rows.Add()
                    Grid.Rows(iCnt2).Cells(cEXCH).Value = Trim(drArr(0).Item(cEXCH))
                    Grid.Rows(iCnt2).Cells(cExchType).Value = Trim(drArr(0).Item("Exchtype"))
                    Grid.Rows(iCnt2).Cells(cCODE).Value = ArrToken(iCnt)
                    Grid.Rows(iCnt2).Cells(cSYMBOL).Value = Trim(drArr(0).Item("Name"))
                    If IsWeekHigh Then
                        Grid.Rows(iCnt2).Cells(cWEEKHIGH).Value = ArrValue(iCnt)
                        Grid.Rows(iCnt2).DefaultCellStyle.ForeColor = GeneralSetting.UpPriceColor
                    Else
                        Grid.Rows(iCnt2).Cells(cWEEKLOW).Value = ArrValue(iCnt)
                    End If
                End If
            Next iCnt

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Sets the length of the top traded, gainer or loser list from its entry box. RowCount then
    ''' adds blank rows or cuts rows from the end, giving the update methods exactly that many rows
    ''' to scan.
    ''' </summary>
    Private Sub quavotraToptrade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTopTrade.Click, btnTopGainer.Click, btnTopLoser.Click
        Dim btnClick As New Button
        Try
            btnClick = CType(sender, Button)
            If btnClick.Name = "btnTopTrade" Then
                If Not IsValid1(TextToDouble(quavotraToptrade.Text)) Then
                    Exit Sub
                End If
                ' The text is converted implicitly to Short. The grid keeps its existing rows up
                ' to the new count, and new slots start blank.
                m_TopTradeNoOfRow = quavotraToptrade.Text

                grTopTrader.RowCount = m_TopTradeNoOfRow
            ElseIf btnClick.Name = "btnTopGainer" Then
                If Not IsValid1(TextToDouble(quavotraTopGainer.Text)) Then
                    Exit Sub
                End If
                m_TopGainerNoOfRow = quavotraTopGainer.Text
                grTopGainer.RowCount = m_TopGainerNoOfRow
            ElseIf btnClick.Name = "btnTopLoser" Then
                If Not IsValid1(TextToDouble(quavotraTopLoser.Text)) Then
                    Exit Sub
                End If
                m_TopLoserNoOfRow = quavotraTopLoser.Text
                grTopLosser.RowCount = m_TopLoserNoOfRow
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Accepts 0 through 50 inclusive. Anything else shows a message and returns False.
    ''' </summary>
    Private Function IsValid1(ByVal Value As Integer) As Boolean
        Try
            If Value < 0 Or Value > 50 Then
                MsgBox("Value should be between 0 - 50", MsgBoxStyle.OkOnly)
                Return False
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Accepts 0 through 1000000 inclusive for the single-trade thresholds.
    ''' </summary>
    Private Function IsValid2(ByVal Value As Integer) As Boolean
        Try
            If Value < 0 Or Value > 1000000 Then
                MsgBox("Value should be between 0 - 1000000", MsgBoxStyle.OkOnly)
                Return False
            End If
            Return True
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Adds exchange, exchange type, token and symbol columns, in that order, named by the shared
    ''' constants. An exception here is discarded without logging.
    ''' </summary>
    Private Sub AddCommanColInGrid(ByRef grGrid As DataGridView)
        Try
            grGrid.Columns.Add(cEXCH, "Exchange")
            grGrid.Columns.Add(cExchType, "Exch. Type")
            grGrid.Columns.Add(cCODE, "Token")
            grGrid.Columns.Add(cSYMBOL, cSYMBOL)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking a tab detaches it. The action watch tab opens a new action watch window, and
    ''' the 52-week tabs move into a separate analysis window and are removed from this tab control.
    ''' </summary>
    Private Sub tabCont1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabCont1.DoubleClick
        Try
            If tabCont1.SelectedTab.Equals(tabPage9) Then
                Try
                    ' Reads a count kept on frmActionWatch and refuses another window when it
                    ' equals 4.
                    If frmActionWatch.iWinCount = 4 Then
                        MsgBox("Sorry, you can not open more than 4 action watch")
                        Exit Sub
                    End If
                    fActionWatch = New frmActionWatch
                    fActionWatch.MdiParent = frmMDI
                    fActionWatch.Show()
                Catch ex As Exception
                    ErrorLog(ex.StackTrace, ex.ToString)
                End Try
            ElseIf tabCont1.SelectedTab.Equals(tabPage1) Then
                g_frmSingleMrkAna = New frmSingleMrkAnalysis
                g_frmSingleMrkAna.MdiParent = frmMDI
                g_frmSingleMrkAna.WindowType = MarketAnalysis.Week52High
                ' Passes this form's grid instance itself. UpdateWeekHigh keeps writing through
                ' gr52WeekHigh, so new rows reach the grid the other window holds.
                g_frmSingleMrkAna.MyGrid = gr52WeekHigh
                g_frmSingleMrkAna.Width = tabPage1.Width
                g_frmSingleMrkAna.Show()
                ' The page is removed after the window is shown, so the grid is no longer
                ' reachable from this tab control.
                tabCont1.TabPages.Remove(tabPage1)
            ElseIf tabCont1.SelectedTab.Equals(TabPage2) Then
                g_frmSingleMrkAna = New frmSingleMrkAnalysis
                g_frmSingleMrkAna.MdiParent = frmMDI
                g_frmSingleMrkAna.WindowType = MarketAnalysis.Week52Low
                g_frmSingleMrkAna.MyGrid = gr52WeekLow
                g_frmSingleMrkAna.Width = TabPage2.Width
                g_frmSingleMrkAna.Show()
                tabCont1.TabPages.Remove(TabPage2)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Draws each tab by hand: the selected tab in white bold text on dark red, and the others in
    ''' dark red on white, centred both ways.
    ''' </summary>
    Private Sub tabCont1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles tabCont1.DrawItem
        Dim ItemRect As RectangleF = CType(e.Bounds, System.Drawing.RectangleF)
        Dim sel As New SolidBrush(clrDARKRED)
        Dim StrFormat As New StringFormat()
        Dim BoldFont As New Font(e.Font, FontStyle.Bold)
        Try
            'Center align the text in the tabs
            StrFormat.Alignment = StringAlignment.Center
            StrFormat.LineAlignment = StringAlignment.Center

            'If this tab is selected, print white text, otherwise print dark red text.
            If (e.State And DrawItemState.Selected) <> 0 Then
                e.Graphics.FillRectangle(sel, e.Bounds)
                e.Graphics.DrawString(tabCont1.TabPages(e.Index).Text, BoldFont, Brushes.White, ItemRect, StrFormat)
            Else
                e.Graphics.FillRectangle(Brushes.White, e.Bounds)
                e.Graphics.DrawString(tabCont1.TabPages(e.Index).Text, BoldFont, Brushes.DarkRed, ItemRect, StrFormat)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            ' The brush, format and bold font are created for every draw and released here even if
            ' drawing fails. The stock Brushes objects are shared and are not disposed.
            BoldFont.Dispose()
            StrFormat.Dispose()
            sel.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Replays stored action watch entries. Entry i of g_ActionScrip pairs with entry i of
    ''' g_actionDetail.
    ''' </summary>
    Private Sub FillActionGrid()
        Dim iCnt As Short
        Dim str() As String
        Try
            For iCnt = 0 To g_ActionScrip.Count - 1
                ' Each detail is a comma-separated rate, status and time, such as 123.45,New
                ' High,10:15:00. A malformed entry aborts the rest of the replay.
                str = Split(g_actionDetail(iCnt), ",")
                UpdateActionWatch(g_ActionScrip(iCnt), CDbl(str(0)), str(1), CDate(str(2)))
            Next

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the tab control 30 pixels shorter and 10 pixels narrower than the form, then reports
    ''' the window's position and size.
    ''' </summary>
    Private Sub frmMarketAnal_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Try
            Me.tabCont1.Height = Me.Height - 30
            Me.tabCont1.Width = Me.Width - 10
            ' Left and Top are cast to Short, so coordinates beyond 32767 overflow and are only
            ' logged.
            MarketAnalyserWindowPosition(CShort(Me.Left), CShort(Me.Top), Me.Height, Me.Width)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Each time the form is shown it is moved back to the stored position and size, and the
    ''' analyzer broadcast is requested again.
    ''' </summary>
    Private Sub frmMarketAnal_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible = True Then
            Me.Left = m_Left
            Me.Top = m_Top
            ' Mono holds no form to its MinimumSize and MaximumSize, so the limits are applied here.
            Me.Height = Math.Min(Math.Max(m_Height, MinimumSize.Height), MaximumSize.Height)
            Me.Width = Math.Min(Math.Max(m_Width, MinimumSize.Width), MaximumSize.Width)
            ' This pairs with the stop request in FormClosing, so the server streams only while
            ' the form is visible.
            RequestForBroadCast(True)
        End If

    End Sub

    ''' <summary>
    ''' With BSE checked and NSE unchecked, F&amp;O is disabled, because getCondition has no
    ''' derivatives branch for BSE. With both unchecked it stays enabled.
    ''' </summary>
    Private Sub chkNSE_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNSE.CheckedChanged
        Try
            If chkBSE.Checked = True And chkNSE.Checked = False Then
                chkDeri.Enabled = False
            Else
                chkDeri.Enabled = True
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same rule as chkNSE_CheckedChanged, run when the other box changes.
    ''' </summary>
    Private Sub chkBSE_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBSE.CheckedChanged
        Try
            If chkBSE.Checked = True And chkNSE.Checked = False Then
                chkDeri.Enabled = False
            Else
                chkDeri.Enabled = True
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the exchange box, the type box and the high or low box for the event
    ''' are all checked. BSE has a cash branch only, so B with D is always rejected. Status text is
    ''' compared case-insensitively.
    ''' </summary>
    Private Function getCondition(ByVal sExch As String, ByVal sExchType As String, ByVal sStatus As String) As Boolean
        Try
            If sExch = "N" And chkNSE.Checked = True Then
                If sExchType = "C" And chkCash.Checked = True Then
                    If sStatus.ToUpper = "NEW HIGH" And chkHigh.Checked = True Then
                        Return True
                    ElseIf sStatus.ToUpper = "NEW LOW" And chkLow.Checked = True Then
                        Return True
                    End If
                ElseIf sExchType = "D" And chkDeri.Checked = True Then
                    If sStatus.ToUpper = "NEW HIGH" And chkHigh.Checked = True Then
                        Return True
                    ElseIf sStatus.ToUpper = "NEW LOW" And chkLow.Checked = True Then
                        Return True
                    End If
                End If
            ElseIf sExch = "B" And chkBSE.Checked = True Then
                ' For BSE only cash entries can pass; every other type falls through to False.
                If sExchType = "C" And chkCash.Checked = True Then
                    If sStatus.ToUpper = "NEW HIGH" And chkHigh.Checked = True Then
                        Return True
                    ElseIf sStatus.ToUpper = "NEW LOW" And chkLow.Checked = True Then
                        Return True
                    End If
                End If
            End If

            Return False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Starts a copy drag carrying the current row's token as text. Presses on header rows, where
    ''' RowIndex is below 0, are ignored.
    ''' </summary>
    Private Sub grActionWatch_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grActionWatch.CellMouseDown
        Try
            If e.RowIndex < 0 Then Exit Sub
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
            If grActionWatch.CurrentRow Is Nothing Then Exit Sub

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub gr52WeekHigh_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles gr52WeekHigh.CellMouseDown
        Try
            If e.RowIndex < 0 Then Exit Sub
            If gr52WeekHigh.CurrentRow Is Nothing Then Exit Sub
            If gr52WeekHigh.CurrentRow.Index >= 0 Then
                gr52WeekHigh.DoDragDrop(CStr(gr52WeekHigh.Rows(gr52WeekHigh.CurrentRow.Index).Cells(cCODE).Value), DragDropEffects.Copy)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Uses MouseDown, not CellMouseDown, so a press anywhere on this grid, headers included, drags
    ''' the current row's token.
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

    Private Sub grTopGainer_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grTopGainer.CellMouseDown
        Try
            If e.RowIndex < 0 Then Exit Sub
            If grTopGainer.CurrentRow Is Nothing Then Exit Sub
            If grTopGainer.CurrentRow.Index >= 0 Then
                grTopGainer.DoDragDrop(CStr(grTopGainer.Rows(grTopGainer.CurrentRow.Index).Cells(cCODE).Value), DragDropEffects.Copy)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same MouseDown variant as the 52-week low grid, for the loser grid.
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

    Private Sub grTopTrader_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grTopTrader.CellMouseDown
        Try
            If e.RowIndex < 0 Then Exit Sub
            If grTopTrader.CurrentRow Is Nothing Then Exit Sub
            If grTopTrader.CurrentRow.Index >= 0 Then
                grTopTrader.DoDragDrop(CStr(grTopTrader.Rows(grTopTrader.CurrentRow.Index).Cells(cCODE).Value), DragDropEffects.Copy)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub grTrededQty_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grTrededQty.CellMouseDown
        Try
            If e.RowIndex < 0 Then Exit Sub
            If grTrededQty.CurrentRow Is Nothing Then Exit Sub
            If grTrededQty.CurrentRow.Index >= 0 Then
                grTrededQty.DoDragDrop(CStr(grTrededQty.Rows(grTrededQty.CurrentRow.Index).Cells(cCODE).Value), DragDropEffects.Copy)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub grTrededVolum_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grTrededVolum.CellMouseDown
        Try
            If e.RowIndex < 0 Then Exit Sub
            If grTrededVolum.CurrentRow Is Nothing Then Exit Sub
            If grTrededVolum.CurrentRow.Index >= 0 Then
                grTrededVolum.DoDragDrop(CStr(grTrededVolum.Rows(grTrededVolum.CurrentRow.Index).Cells(cCODE).Value), DragDropEffects.Copy)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#Region "Delegates"

    ''' <summary>
    ''' Each delegate has the same parameters as the Update method it wraps. This lets that method
    ''' pass itself to Invoke along with an object array holding its own arguments.
    ''' </summary>
    Private Delegate Sub cUpdateSingleTradedQtyByBroadCast(ByVal iScripCode As Integer, ByVal lSingleTradedQty As Long)
    Private Delegate Sub cUpdateSingleTradedValueByBroadCast(ByVal iScripCode As Integer, ByVal lSingleTradedValue As Double)
    Private Delegate Sub cUpdateWeekHigh(ByVal stRes As Week52_Bcast, ByVal IsWeekHigh As Boolean)
    Private Delegate Sub cUpdateTopScrip(ByVal stRes As MarketAnalyzerResponce1, ByVal TypeOfrequest As Short)
    Private Delegate Sub cUpdateTopGainer(ByVal stRes As MarketAnalyzerResponce2, ByVal isTopGainer As Boolean)
    Private Delegate Sub ctmpUpdateGainerLosser(ByVal iScripCode As UInt32, ByVal Exch As Char, ByVal ExchType As Char)
    Private Delegate Sub ctempUpdateTopTraded(ByVal iScripCode As UInt32, ByVal Exch As Char, ByVal ExchType As Char)
    Private Delegate Sub cUpdateActionWatch(ByVal ScripCode As Long, ByVal LastRate As Double, ByVal Status As String, ByVal Time As Date)

#End Region

End Class
