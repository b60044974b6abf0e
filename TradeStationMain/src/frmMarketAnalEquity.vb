' Shows live market-analysis lists in a tabbed window. The lists are 52-week highs and lows, top
' traded, top gainers and losers, single trades by quantity and value, and an action watch.
' Callers on any thread use the public Update methods, and each one uses Invoke to run its
' _NotInvoke or _NonInvoke twin on the form's thread. That twin looks up the scrip name in
' g_ScripInHash by exchange, type and token, then writes rows by column name. Load builds every
' grid and its columns before filling them, then asks the server to start the analyzer broadcast.
' Closing sends a stop and hides the form, and VisibleChanged sends a new start when the form is
' shown again. Column widths are saved whenever they change and are reapplied through ResetColumns
' when the grids are built.
Imports System.Runtime.InteropServices
Public Class frmMarketAnalEquity

    Private m_WindowType As MarketAnalysis
    ''' <summary>
    ''' Saved window bounds, set through pLeft, pTop, pHeight and pWidth. VisibleChanged applies
    ''' them only when m_Height is above 10, so with no saved height the 400 by 200 size set in Load
    ''' stays. ResizeEnd saves bounds elsewhere and does not update these fields.
    ''' </summary>
    Private m_Left, m_Top, m_Height, m_Width As Integer
    Public WithEvents ObjMyGrid As DataGridView
    Public WithEvents txtControl As QUAVOTRA
    Private lblControl As Label
    ''' <summary>
    ''' Query text returned by the criteria builder. btnCriteriaB_Click clears it each time before
    ''' the dialog opens, so a cancelled dialog leaves it empty.
    ''' </summary>
    Public InternalQuery As String = ""
    Private WithEvents btnCriteriaB As Button
    Private Flag As Boolean = True
    ''' <summary>
    ''' Set to True once FormClosing has sent a stop request. VisibleChanged clears it and sends a
    ''' start only when the form becomes visible in that state, so a show without a prior stop sends
    ''' nothing extra.
    ''' </summary>
    Private m_bBcastStopped As Boolean = False
    ''' <summary>
    ''' Scratch holder shared by most update methods. Each one overwrites it with the entry found in
    ''' g_ScripInHash and reads only its Name within the same call. The Invoke wrappers keep those
    ''' calls on the form's thread, so they run one at a time.
    ''' </summary>
    Private objScripsInHash As New ScripMasterForHashTbl

    ''' <summary>
    ''' Column names used both when columns are created and when cells are addressed by name. If a
    ''' grid lacks a name, Cells(name) throws, and the surrounding Catch only logs it, so a row can
    ''' be left partly filled.
    ''' </summary>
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
    Private Const cWEEKHIGHON = "WeekHighOn"
    Private Const cWEEKLOWON = "WeekLowOn"
    Private Const cWEEKLOW As String = "WeekLow"
    Private Const cEXCH As String = "Exch"
    Private Const cACTIONSTATUS As String = "Status"
    Private Const cTIME As String = "Time"
    Private Const cTotalQtyTraded As String = "TotalQtyTraded"
    Private Const cTotalValueTraded As String = "TotalValueTraded"
    Private Const cLstTradePrice As String = "LstTradePrice"
    ''' <summary>
    ''' One grid per tab page, each created once here and set up by the Create methods during Load.
    ''' tabCont1_DoubleClick can pass gr52WeekHigh or gr52WeekLow to a separate window, and the
    ''' update methods here go on writing to the same instances.
    ''' </summary>
    Public WithEvents gr52WeekHigh As New DataGridView
    Public WithEvents gr52WeekLow As New DataGridView
    Public WithEvents grTopTrader As New DataGridView
    Public WithEvents grTopGainer As New DataGridView
    Public WithEvents grTopLosser As New DataGridView
    Public WithEvents grTrededQty As New DataGridView
    Public WithEvents grTrededVolum As New DataGridView
    Public WithEvents grUserDefineVolum As New DataGridView
    Public WithEvents grActionWatch As New DataGridView
    ''' <summary>
    ''' Numeric inputs and Show buttons for the single-trade thresholds and the user condition.
    ''' Diff_Request tells the two Show buttons apart by the Name that the Create methods give them.
    ''' </summary>
    Private WithEvents quavotraSingleTradedQty As New QUAVOTRA
    Private WithEvents quavotraSingleTradedVal As New QUAVOTRA
    Private WithEvents quavotraUserDefinCon As New QUAVOTRA
    Private WithEvents btnSingleTradedQty As New Button
    Private WithEvents btnSingleTradedVal As New Button
    Private WithEvents btnUserDefinCon As New Button
    Private WithEvents btnbuildCriteria As New Button
    Public m_SingleTradeQty As Long = 0 ' used to hold the single traded quantity that are given by the user
    Public m_SingleTradeValue As Long = 0 ' used to hold the single traded value that are given by the user

    ''' <summary>
    ''' Action watch filters read by getCondition. AddOtherControlsOfActionW sets every one of them
    ''' checked, so at start the entries replayed by FillActionGrid are not filtered by exchange,
    ''' type or high/low.
    ''' </summary>
    Private WithEvents chkNSE As New CheckBox
    Private WithEvents chkBSE As New CheckBox
    Private WithEvents chkMCXSX As New CheckBox
    Private WithEvents chkCash As New CheckBox
    Private WithEvents chkDeri As New CheckBox
    Private WithEvents chkCurrency As New CheckBox
    Private WithEvents chkHigh As New CheckBox
    Private WithEvents chkLow As New CheckBox

    ''' <summary>
    ''' Group boxes holding the exchange, segment and high/low filter check boxes on the action
    ''' watch page.
    ''' </summary>
    Private grbGroupExch As New GroupBox, grbGroupType As New GroupBox, grbGroupHL As New GroupBox


    ''' <summary>
    ''' The bounds properties only store values; the window does not move until the next
    ''' VisibleChanged applies them.
    ''' </summary>
    Public Property pLeft() As Integer
        Get
            Return Me.m_Left
        End Get
        Set(ByVal Value As Integer)
            Me.m_Left = Value
        End Set
    End Property
    Public Property pTop() As Integer
        Get
            Return Me.m_Top
        End Get
        Set(ByVal Value As Integer)
            Me.m_Top = Value
        End Set
    End Property

    Public Property pHeight() As Integer
        Get
            Return Me.m_Height
        End Get
        Set(ByVal Value As Integer)
            Me.m_Height = Value
        End Set
    End Property

    Public Property pWidth() As Integer
        Get
            Return Me.m_Width
        End Get
        Set(ByVal Value As Integer)
            Me.m_Width = Value
        End Set
    End Property

    ''' <summary>
    ''' Builds the 52-week-high grid on tabPage1: first the four shared columns from
    ''' AddCommanColInGrid, then the rate column. Width and height come from whichever tab is
    ''' selected during Load, but Dock Fill, set afterwards, sizes the grid to its page.
    ''' </summary>
    Private Sub Create52WeekHigh()
        Try
            tabPage1.Controls.Add(gr52WeekHigh)
            GridSetting(gr52WeekHigh)
            gr52WeekHigh.Width = tabCont1.SelectedTab.Width
            gr52WeekHigh.Height = tabCont1.SelectedTab.Height - 35

            AddCommanColInGrid(gr52WeekHigh)
            gr52WeekHigh.MultiSelect = False
            gr52WeekHigh.Columns.Add(cWEEKHIGH, "52WeekHigh")
            gr52WeekHigh.Columns(cCODE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            gr52WeekHigh.Columns(cWEEKHIGH).DefaultCellStyle.Format = "##0.00"
            gr52WeekHigh.Columns(cWEEKHIGH).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gr52WeekHigh.Columns(cWEEKHIGH).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            ' ResetColumns returns True only when a saved layout exists for this key, and then the
            ' saved widths are kept and these fallback widths are skipped. The key must match the
            ' one gr52WeekHigh_ColumnWidthChanged saves under.
            If Not ResetColumns(MarketAnalysisFormName.MarketAnalWeek52HighEQ) Then
                gr52WeekHigh.Columns(cEXCH).Width = 30
                gr52WeekHigh.Columns(cExchType).Width = 30
                gr52WeekHigh.Columns(cSYMBOL).Width = 150
                gr52WeekHigh.Columns(cCODE).Width = 60
            End If
            gr52WeekHigh.Dock = DockStyle.Fill
            ' Sorting is turned off on every column, including any that ResetColumns added, so
            ' rows stay in insertion order with the newest at the top.
            For i As Integer = 0 To gr52WeekHigh.Columns.Count - 1
                gr52WeekHigh.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the action watch page in a fixed order: filter check boxes, then its own seven
    ''' columns (not AddCommanColInGrid), then any saved layout, and last the replay of stored
    ''' entries.
    ''' </summary>
    Private Sub CreateActionWatch()
        Try

            tabPage9.Controls.Add(grActionWatch)
            GridSetting(grActionWatch)
            ' Must run before FillActionGrid, because getCondition reads these check boxes for
            ' each replayed entry.
            AddOtherControlsOfActionW()
            grActionWatch.Width = tabCont1.SelectedTab.Width - 7
            grActionWatch.Height = tabCont1.SelectedTab.Height - 40

            grActionWatch.MultiSelect = False
            grActionWatch.Columns.Add(cEXCH, "Exchange")
            grActionWatch.Columns(cEXCH).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            grActionWatch.Columns.Add(cExchType, cExchType)
            grActionWatch.Columns(cExchType).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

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
            ' Uses the layout key MarketAnalActWatchEQ, the same one
            ' grActionWatch_ColumnWidthChanged saves under.
            If Not ResetColumns(MarketAnalysisFormName.MarketAnalActWatchEQ) Then
                grActionWatch.Columns(cEXCH).Width = 30
                grActionWatch.Columns(cSYMBOL).Width = 150
                grActionWatch.Columns(cCODE).Width = 60
                grActionWatch.Columns(cACTIONSTATUS).Width = 70
                grActionWatch.Columns(cCURRENTRATE).Width = 70
            End If


            For i As Integer = 0 To grActionWatch.Columns.Count - 1
                grActionWatch.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            ' Runs last because UpdateActionWatch_NonInvoke returns at once while the grid has no
            ' columns, and it writes cells by the column names added above.
            FillActionGrid()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Lays out three group boxes side by side on tabPage9. With widths 165, 190 and 105 and
    ''' 2-pixel gaps, the boxes start at x 0, 167 and 359, all at y 1. Inside each box the check
    ''' boxes start at x 3 and are 50 pixels apart.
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
            grbGroupType.Controls.Add(chkCurrency)
            grbGroupHL.Controls.Add(chkHigh)
            grbGroupHL.Controls.Add(chkLow)

            chkNSE.Text = "NSE"
            chkBSE.Text = "BSE"
            chkCash.Text = "Cash"
            ' A single ampersand would mark a mnemonic, so the doubled one is shown as F&O.
            chkDeri.Text = "F&&O"
            chkCurrency.Text = "CURRENCY"
            chkHigh.Text = "High"
            chkLow.Text = "Low"

            chkNSE.AutoSize = True
            chkBSE.AutoSize = True
            chkCash.AutoSize = True
            chkMCXSX.AutoSize = True
            chkDeri.AutoSize = True
            chkHigh.AutoSize = True
            chkLow.AutoSize = True
            chkCurrency.AutoSize = True

            grbGroupExch.Width = 165
            grbGroupExch.Height = 26
            grbGroupType.Width = 190
            grbGroupType.Height = 26
            grbGroupHL.Width = 105
            grbGroupHL.Height = 26

            grbGroupExch.Left = 0
            grbGroupExch.Top = 1
            grbGroupType.Left = grbGroupExch.Left + grbGroupExch.Width + 2
            grbGroupType.Top = grbGroupExch.Top
            grbGroupHL.Left = grbGroupType.Left + grbGroupType.Width + 2
            grbGroupHL.Top = grbGroupExch.Top

            chkNSE.Left = 3
            chkNSE.Top = 7
            chkBSE.Left = chkNSE.Left + 50
            chkBSE.Top = chkNSE.Top
            chkMCXSX.Left = chkBSE.Left + 50
            chkMCXSX.Top = chkBSE.Top


            chkCash.Left = 3
            chkCash.Top = 7
            chkDeri.Left = chkCash.Left + 50
            chkDeri.Top = chkCash.Top
            chkCurrency.Left = chkDeri.Left + 50
            chkCurrency.Top = chkDeri.Top

            chkHigh.Left = 3
            chkHigh.Top = 7
            chkLow.Left = chkHigh.Left + 50
            chkLow.Top = chkHigh.Top

            ' Changing Checked from False to True raises CheckedChanged for the exchange boxes, so
            ' chkNSE_CheckedChanged runs here and leaves chkCurrency and chkCash enabled.
            chkNSE.Checked = True
            chkBSE.Checked = True
            chkMCXSX.Checked = True
            chkCash.Checked = True
            chkDeri.Checked = True
            chkCurrency.Checked = True
            chkHigh.Checked = True
            chkLow.Checked = True

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same shape as Create52WeekHigh, on TabPage2 with the low column. Its layout key is
    ''' Week52HighWeek52LowEQ, which gr52WeekLow_ColumnWidthChanged also uses. The Token column is
    ''' left-aligned here, while the other grids align it right.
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
            If Not ResetColumns(MarketAnalysisFormName.Week52HighWeek52LowEQ) Then
                gr52WeekLow.Columns(cEXCH).Width = 30
                gr52WeekLow.Columns(cExchType).Width = 30
                gr52WeekLow.Columns(cSYMBOL).Width = 150
                gr52WeekLow.Columns(cCODE).Width = 60
            End If
            gr52WeekLow.Columns(cCODE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            gr52WeekLow.Columns(cWEEKLOW).DefaultCellStyle.Format = "##0.00"
            gr52WeekLow.Columns(cWEEKLOW).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gr52WeekLow.Columns(cWEEKLOW).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            gr52WeekLow.Dock = DockStyle.Fill
            For i As Integer = 0 To gr52WeekLow.Columns.Count - 1
                gr52WeekLow.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Top-traded grid on TabPage3. It reads no saved layout and uses fixed widths, then adds
    ''' quantity and last-price columns. UpdateTopScrip_NonInvoke clears and refills it on each
    ''' message.
    ''' </summary>
    Private Sub CreateTopTraded()
        Dim LblTm As New Label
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
            grTopTrader.Columns.Add(cTotalQtyTraded, cTotalQtyTraded)
            grTopTrader.Columns.Add(cLstTradePrice, cLstTradePrice)

            ' UpdateTopScrip_NonInvoke writes these two cells as text it has already formatted.
            grTopTrader.Columns(cTotalQtyTraded).DefaultCellStyle.Format = "##0"
            grTopTrader.Columns(cLstTradePrice).DefaultCellStyle.Format = "##0.00"
            grTopTrader.Columns(cTotalQtyTraded).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grTopTrader.Columns(cLstTradePrice).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grTopTrader.Columns(cTotalQtyTraded).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            grTopTrader.Columns(cLstTradePrice).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            For i As Integer = 0 To grTopTrader.Columns.Count - 1
                grTopTrader.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            grTopTrader.Dock = DockStyle.Fill
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Top-gainer grid on TabPage4: the shared columns plus previous close, current rate, change
    ''' and percent. UpdateTopGainerOrLoser_NonInvoke fills it, or the losers grid, by these column
    ''' names.
    ''' </summary>
    Private Sub CreateTopGainer()
        Dim LblTm As New Label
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


            For i As Integer = 0 To grTopGainer.Columns.Count - 1
                grTopGainer.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            grTopGainer.Dock = DockStyle.Fill
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same layout as CreateTopGainer, on TabPage5; only the percent header differs.
    ''' UpdateTopGainerOrLoser_NonInvoke writes the absolute percentage, so losses show without a
    ''' minus sign.
    ''' </summary>
    Private Sub CreateTopLosser()
        Dim LblTm As New Label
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

            For i As Integer = 0 To grTopLosser.Columns.Count - 1
                grTopLosser.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            grTopLosser.Dock = DockStyle.Fill
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Puts a label, a numeric input and a Show button in one row at the top of TabPage6, each
    ''' placed to the right of the one before. The grid below is filled by
    ''' UpdateSingleTradedQtyByBroadCast_NotInvoke.
    ''' </summary>
    Private Sub CreateSingleTradeQty()
        Dim lblSingleTradedQty As New Label
        Try
            lblSingleTradedQty.Top = 6
            lblSingleTradedQty.Left = 2
            lblSingleTradedQty.AutoSize = True
            lblSingleTradedQty.Text = "Single Traded Qty >="
            btnSingleTradedQty.Text = "Show"
            quavotraSingleTradedQty.DataType = QUAVOTRA.MyStringType.Numeric
            ' The input's left edge is the label's left of 2, plus the label width, plus a
            ' 10-pixel gap. The button then sits 2 pixels past the input's right edge.
            quavotraSingleTradedQty.Left = lblSingleTradedQty.Width + lblSingleTradedQty.Left + 10
            quavotraSingleTradedQty.Top = lblSingleTradedQty.Top - 2
            btnSingleTradedQty.Left = quavotraSingleTradedQty.Width + quavotraSingleTradedQty.Left + 2
            btnSingleTradedQty.Height = quavotraSingleTradedQty.Height
            btnSingleTradedQty.Top = quavotraSingleTradedQty.Top
            ' Diff_Request checks for this exact Name to send the quantity request.
            btnSingleTradedQty.Name = "btnSingleTradedQty"
            TabPage6.Controls.Add(lblSingleTradedQty)
            TabPage6.Controls.Add(quavotraSingleTradedQty)
            TabPage6.Controls.Add(btnSingleTradedQty)

            TabPage6.Controls.Add(grTrededQty)
            GridSetting(grTrededQty)

            grTrededQty.Width = tabCont1.SelectedTab.Width
            grTrededQty.Height = tabCont1.SelectedTab.Height - 35
            AddCommanColInGrid(grTrededQty)

            grTrededQty.MultiSelect = False

            ' Quantities arrive as a Long and are shown with no decimals.
            grTrededQty.Columns.Add(cTRADEQTY, "Traded Quantity")

            grTrededQty.Columns(cEXCH).Width = 30
            grTrededQty.Columns(cExchType).Width = 30
            grTrededQty.Columns(cSYMBOL).Width = 150
            grTrededQty.Columns(cCODE).Width = 60
            grTrededQty.Columns(cTRADEQTY).DefaultCellStyle.Format = "##0"
            grTrededQty.Columns(cCODE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grTrededQty.Columns(cTRADEQTY).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grTrededQty.Columns(cCODE).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            grTrededQty.Columns(cTRADEQTY).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight


            For i As Integer = 0 To grTrededQty.Columns.Count - 1
                grTrededQty.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same row and grid layout as CreateSingleTradeQty, on TabPage7, with a 20-pixel gap after the
    ''' label. It adds a Value column that UpdateSingleTradedValueByBroadCast_NotInvoke fills.
    ''' </summary>
    Private Sub CreateSingleTradeValue()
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
            ' Diff_Request checks for this exact Name to send the value request.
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
            grTrededVolum.Columns(cCODE).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            grTrededVolum.Columns(cVALUE).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            For i As Integer = 0 To grTrededVolum.Columns.Count - 1
                grTrededVolum.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the user-defined condition page: a disabled condition box, a Show button, a Criteria
    ''' Builder button, and a grid with its own five columns. Load removes TabPage8 from the tab
    ''' control after this runs, so the page is built but not shown.
    ''' </summary>
    Private Sub CreateUserDefineCon()
        Dim lblUserDefinCon As New Label
        Try

            lblUserDefinCon.Top = 3
            lblUserDefinCon.Left = 2
            lblUserDefinCon.AutoSize = True
            lblUserDefinCon.Text = "Check If"
            btnUserDefinCon.Text = "Show"
            btnbuildCriteria.Text = "Criteria Builder"
            ' The condition box is placed relative to the label's measured width: label left 2
            ' plus its width, less 38.
            quavotraUserDefinCon.Left = lblUserDefinCon.Width + lblUserDefinCon.Left - 38
            quavotraUserDefinCon.Top = lblUserDefinCon.Top
            quavotraUserDefinCon.Width = 320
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
            TabPage8.Controls.Add(lblUserDefinCon)
            TabPage8.Controls.Add(quavotraUserDefinCon)
            TabPage8.Controls.Add(btnUserDefinCon)
            TabPage8.Controls.Add(btnbuildCriteria)

            TabPage8.Controls.Add(grUserDefineVolum)
            GridSetting(grUserDefineVolum)

            grUserDefineVolum.Width = tabCont1.SelectedTab.Width
            grUserDefineVolum.Height = tabCont1.SelectedTab.Height - 35

            grUserDefineVolum.MultiSelect = False

            ' This grid does not use AddCommanColInGrid, so it has no ExchType or Code column.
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

    Private Sub frmMarketAnalEquity_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The stop request is sent on every close attempt. The start request is sent from
            ' Load, and again from VisibleChanged when the hidden form is shown after a stop.
            RequestForBroadCast(False)
            m_bBcastStopped = True
            ' Cancelling a user's close and hiding keeps this instance and its window handle alive. The
            ' Invoke-based update methods keep working, and the grids keep their rows while
            ' hidden.
            If e.CloseReason = CloseReason.UserClosing Then
                ' Only a close by the user becomes a hide. For any other reason the close goes
                ' ahead after the stop request has been sent.
                e.Cancel = True
                Me.Hide()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on both hide and show. Each time, once m_Height is above 10, the form returns to the
    ''' bounds in m_Left, m_Top, m_Height and m_Width rather than to where it was when hidden.
    ''' </summary>
    Private Sub frmMarketAnalEquity_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        Try
            If m_Height > 10 Then
                Me.Left = m_Left
                Me.Top = m_Top
                Me.Height = m_Height
                Me.Width = m_Width
            End If
            ' Pairs with the stop sent in FormClosing: a start goes out only when the form is
            ' visible and a stop was sent earlier.
            If Me.Visible AndAlso m_bBcastStopped Then
                m_bBcastStopped = False
                RequestForBroadCast(True)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sets a 400 by 200 default size; VisibleChanged then applies saved bounds if there are any.
    ''' </summary>
    Private Sub frmMarketAnalEquity_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Width = 400
            Me.Height = 200
            grActionWatch.RowCount = 1
            ' Order matters here. CreateSingleTradeValue must run before CreateUserDefineCon,
            ' which places its Show button at quavotraSingleTradedVal.Top. The 52-week fills must
            ' follow column setup, because they write cells by column name.
            CreateActionWatch()
            Create52WeekHigh()
            Create52WeekLow()
            CreateTopTraded()
            CreateTopGainer()
            CreateTopLosser()
            CreateSingleTradeQty()
            CreateSingleTradeValue()
            CreateUserDefineCon()
            ' Fills from the global 52-week tables; Fill52WeekHighLow splits each key on | into
            ' exchange, type and token.
            Fill52WeekHighLow(g_52WeekHigh1, gr52WeekHigh, True)
            Fill52WeekHighLow(g_52WeekLow1, gr52WeekLow, False)
            ' Removing the page only detaches it from the tab control. Its controls still exist,
            ' already set up by CreateUserDefineCon.
            tabCont1.TabPages.Remove(TabPage8)
            ' The start request goes last, after every grid has its columns, so the update methods
            ' that write cells by column name have columns to write to.
            RequestForBroadCast(True)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a bare message header carrying the start or stop analyzer broadcast code, serializes
    ''' it with BuildByteArr and sends it. For any connection type other than InternetLocal or
    ''' InternetPublic, the bytes are built but not sent.
    ''' </summary>
    Private Sub RequestForBroadCast(ByVal ForStart As Boolean)
        Dim StartAnal As Custom.MSG_HEADER
        Dim bytBroadCast() As Byte
        Try
            If ForStart Then
                StartAnal.MsgCd = Custom.MessageCodes.StartAnalyzerBcast
            Else
                StartAnal.MsgCd = Custom.MessageCodes.StopAnalyzerBcast
            End If

            ' MsgLen is the marshalled size of the header alone, since this message has no body.
            StartAnal.MsgLen = Marshal.SizeOf(StartAnal)
            bytBroadCast = Functions.MyFunc.BuildByteArr(bytBroadCast, StartAnal)
            If GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.InternetLocal Or GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.InternetPublic Then
                modWindows.TCPWraper.SendDataToServer(bytBroadCast, "RequestForBroadCast")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the criteria builder modally. InternalQuery is cleared first, so it holds a value only
    ''' after an OK result. The text shown in txtControl is taken from the dialog's own query box,
    ''' not from InternalQuery.
    ''' </summary>
    Private Sub btnCriteriaB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCriteriaB.Click
        Dim frmCriteriaB As New frmCriteriaBuilder
        Try
            InternalQuery = ""
            If frmCriteriaB.ShowDialog() = Windows.Forms.DialogResult.OK Then
                InternalQuery = frmCriteriaB.m_sBuildQuery
                txtControl.Text = frmCriteriaB.txtQuery.Text
            End If
            ' Disposed explicitly because a form shown with ShowDialog is not disposed when it
            ' closes.
            frmCriteriaB.Dispose()
            frmCriteriaB = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Signature matching UpdateSingleTradedQtyByBroadCast_NotInvoke, so that method can be passed
    ''' to Control.Invoke.
    ''' </summary>
    Private Delegate Sub cUpdateSingleTradedQtyByBroadCast(ByVal iScripCode As Integer, ByVal pExch As Char, ByVal pExchType As Char, ByVal lSingleTradedQty As Long)

    ''' <summary>
    ''' Entry point for callers on any thread. Invoke runs the _NotInvoke method on the thread that
    ''' owns this form and waits for it, so the caller blocks until the row is written. If the
    ''' window handle does not exist, Invoke throws and the error is only logged.
    ''' </summary>
    Public Sub UpdateSingleTradedQtyByBroadCast(ByVal iScripCode As Integer, ByVal pExch As Char, ByVal pExchType As Char, ByVal lSingleTradedQty As Long)
        Try
            Dim myInvoker As New cUpdateSingleTradedQtyByBroadCast(AddressOf UpdateSingleTradedQtyByBroadCast_NotInvoke)
            ' The arguments are boxed into an Object array in the delegate's parameter order.
            Me.Invoke(myInvoker, New Object() {iScripCode, pExch, pExchType, lSingleTradedQty})
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds one row at the top of grTrededQty for each reported trade. The g_ScripInHash key is
    ''' exchange, type and code joined with no separator; for example N, C and 500 give NC500. A
    ''' scrip that is not in the table adds no row.
    ''' </summary>
    Public Sub UpdateSingleTradedQtyByBroadCast_NotInvoke(ByVal iScripCode As Integer, ByVal pExch As Char, ByVal pExchType As Char, ByVal lSingleTradedQty As Long)
        Try
            Dim objScrips As New ScripMasterForHashTbl
            If g_ScripInHash.ContainsKey(pExch & pExchType & iScripCode) Then
                objScrips = CType(g_ScripInHash.Item(pExch & pExchType & iScripCode), ScripMasterForHashTbl)

                ' Newest first: each new row is inserted at index 0.
                grTrededQty.Rows.Insert(0)
                grTrededQty.Rows(0).Cells(cEXCH).Value = pExch
                grTrededQty.Rows(0).Cells(cExchType).Value = pExchType
                grTrededQty.Rows(0).Cells(cCODE).Value = iScripCode
                grTrededQty.Rows(0).Cells(cSYMBOL).Value = objScrips.Name
                grTrededQty.Rows(0).Cells(cTRADEQTY).Value = lSingleTradedQty

                ' Keeps at most 100 rows. When a 101st row is inserted, the oldest one, now at
                ' index 100, is removed.
                If (grTrededQty.Rows.Count > 100) Then
                    grTrededQty.Rows.RemoveAt(100)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Delegate Sub cUpdateSingleTradedValueByBroadCast(ByVal iScripCode As Integer, ByVal pExch As Char, ByVal pExchType As Char, ByVal lSingleTradedValue As Double)

    ''' <summary>
    ''' Same Invoke pattern as UpdateSingleTradedQtyByBroadCast, carrying the traded value as a
    ''' Double.
    ''' </summary>
    Public Sub UpdateSingleTradedValueByBroadCast(ByVal iScripCode As Integer, ByVal pExch As Char, ByVal pExchType As Char, ByVal lSingleTradedValue As Double)
        Try
            Dim myInvoker As New cUpdateSingleTradedValueByBroadCast(AddressOf UpdateSingleTradedValueByBroadCast_NotInvoke)
            Me.Invoke(myInvoker, New Object() {iScripCode, pExch, pExchType, lSingleTradedValue})
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as the quantity version, applied to grTrededVolum. It keeps the scrip entry in
    ''' the shared objScripsInHash field instead of a local.
    ''' </summary>
    Public Sub UpdateSingleTradedValueByBroadCast_NotInvoke(ByVal iScripCode As Integer, ByVal pExch As Char, ByVal pExchType As Char, ByVal lSingleTradedValue As Double)
        Try
            If g_ScripInHash.ContainsKey(pExch & pExchType & iScripCode) Then
                objScripsInHash = g_ScripInHash.Item(pExch & pExchType & iScripCode)
                grTrededVolum.Rows.Insert(0)
                grTrededVolum.Rows(0).Cells(cEXCH).Value = pExch
                grTrededVolum.Rows(0).Cells(cExchType).Value = pExchType
                grTrededVolum.Rows(0).Cells(cCODE).Value = iScripCode
                grTrededVolum.Rows(0).Cells(cSYMBOL).Value = objScripsInHash.Name
                grTrededVolum.Rows(0).Cells(cVALUE).Value = lSingleTradedValue

                ' Same 100-row cap as grTrededQty.
                If (grTrededVolum.Rows.Count > 100) Then
                    grTrededVolum.Rows.RemoveAt(100)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Signature matching UpdateWeekHigh_NonInvoke for use with Invoke.
    ''' </summary>
    Private Delegate Sub cUpdateWeekHigh(ByVal stRes As Custom.Week52_Bcast, ByVal IsWeekHigh As Boolean)
    ''' <summary>
    ''' Invoke wrapper for 52-week updates; in the _NonInvoke method, IsWeekHigh picks which grid
    ''' gets the row.
    ''' </summary>
    Public Sub UpdateWeekHigh(ByVal stRes As Custom.Week52_Bcast, ByVal IsWeekHigh As Boolean)
        Try
            Dim myInvoker As New cUpdateWeekHigh(AddressOf UpdateWeekHigh_NonInvoke)
            Me.Invoke(myInvoker, New Object() {stRes, IsWeekHigh})
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Inserts one row at the top of the high or low grid for a 52-week broadcast. Exch and
    ''' ExchType arrive as byte codes and are turned into characters with Chr, and Token is appended
    ''' as text to build the g_ScripInHash key. By default the raw rate is divided by 100 and kept
    ''' to two decimals, so 123456 gives 1234.56.
    ''' </summary>
    Public Sub UpdateWeekHigh_NonInvoke(ByVal stRes As Custom.Week52_Bcast, ByVal IsWeekHigh As Boolean)
        Try
            Dim ObjGrd As DataGridView
            Dim Exch As Char, ExchType As Char
            Dim strHighLow As String
            Dim iDividend As Integer = 100
            Dim strFormat As Object = "#0.00"
            Exch = Chr(stRes.Exch)
            ExchType = Chr(stRes.ExchType)
            If g_ScripInHash.ContainsKey(Exch & ExchType & stRes.Token) Then
                objScripsInHash = CType(g_ScripInHash.Item(Exch & ExchType & stRes.Token), ScripMasterForHashTbl)
                If IsWeekHigh Then
                    ObjGrd = gr52WeekHigh
                    strHighLow = cWEEKHIGH
                Else
                    ObjGrd = gr52WeekLow
                    strHighLow = cWEEKLOW
                End If

                ' Exchange M or B with type U divides by 10000, so 12345678 gives 1234.5678. N with
                ' type U divides by 10000000, so 12345678 gives 1.2346 after rounding to four
                ' places.
                If (Exch = "M" Or Exch = "B") And ExchType = "U" Then
                    strFormat = "#0.0000"
                    iDividend = 10000
                ElseIf Exch = "N" And ExchType = "U" Then
                    strFormat = "#0.0000"
                    iDividend = 10000000
                End If
                ObjGrd.Rows.Insert(0)
                ObjGrd.Rows(0).Cells(cCODE).Value = stRes.Token
                ObjGrd.Rows(0).Cells(cSYMBOL).Value = objScripsInHash.Name
                ObjGrd.Rows(0).Cells(cEXCH).Value = Exch
                ObjGrd.Rows(0).Cells(cExchType).Value = ExchType
                ' Format rounds to the chosen number of places and CDbl turns that text back into
                ' a number, so the cell holds a Double, which the column format then displays.
                ObjGrd.Rows(0).Cells(strHighLow).Value = CDbl(Format((stRes.Rate / iDividend), strFormat))

                ' Only high rows get a colour here; low rows keep the grid's default.
                If IsWeekHigh Then
                    ObjGrd.Rows(0).DefaultCellStyle.ForeColor = GeneralSetting.UpPriceColor
                End If

            Else

                ' A scrip that is not in g_ScripInHash adds no row.
                Exit Sub
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Signature matching UpdateTopScrip_NonInvoke for use with Invoke.
    ''' </summary>
    Private Delegate Sub cUpdateTopScrip(ByVal BytesRes() As Byte)

    ''' <summary>
    ''' Invoke wrapper that passes the raw response bytes to UpdateTopScrip_NonInvoke.
    ''' </summary>
    Public Sub UpdateTopScrip(ByVal BytesRes() As Byte)
        Try
            Dim myInvoker As New cUpdateTopScrip(AddressOf UpdateTopScrip_NonInvoke)
            Me.Invoke(myInvoker, New Object() {BytesRes})
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds grTopTrader from one response. BuildStru turns the bytes into the response
    ''' structure, the grid is cleared and sized to NoOfRecords, and each record fills one row.
    ''' Exchange and type apply to the whole response, so the scaling is chosen once, with the same
    ''' rules as UpdateWeekHigh_NonInvoke.
    ''' </summary>
    Public Sub UpdateTopScrip_NonInvoke(ByVal BytesRes() As Byte)
        Dim objTop20 As Custom.MarketAnalyzerResponce1
        Dim iIndex As Integer
        Dim i As Integer
        Dim tmpTop20 As Custom.MarketAnalyzerResponce1_Data
        Try
            Dim iDividend As Integer = 100
            Dim strFormat As Object = "#0.00"
            objTop20 = Functions.MyFunc.BuildStru(BytesRes, objTop20.GetType)
            ' When NoOfRecords is zero or negative, the method returns before clearing, so the
            ' previous rows stay on screen.
            If objTop20.NoOfRecords <= 0 Then
                Exit Sub
            End If
            Dim Exch As Char = Chr(objTop20.Exch)
            Dim ExchType As Char = Chr(objTop20.ExchType)
            grTopTrader.Rows.Clear()
            ' Setting RowCount creates all the rows up front, so they are filled by index rather
            ' than inserted.
            grTopTrader.RowCount = objTop20.NoOfRecords
            If ExchType = "U" AndAlso (Exch = "M" Or Exch = "B") Then
                strFormat = "#0.0000"
                iDividend = 10000
            ElseIf ExchType = "U" AndAlso Exch = "N" Then
                strFormat = "#0.0000"
                iDividend = 10000000
            End If

            For i = 0 To objTop20.NoOfRecords - 1
                grTopTrader.Rows(i).Cells(cCODE).Value = objTop20.Data(i).Token
                ' If the token is unknown, Symbol is left empty, but the other cells are still
                ' written.
                If g_ScripInHash.ContainsKey(Exch & ExchType & objTop20.Data(i).Token.ToString.Trim) Then
                    objScripsInHash = CType(g_ScripInHash.Item(Exch & ExchType & objTop20.Data(i).Token.ToString.Trim), ScripMasterForHashTbl)
                    grTopTrader.Rows(i).Cells(cSYMBOL).Value = objScripsInHash.Name
                End If
                grTopTrader.Rows(i).Cells(cEXCH).Value = Exch
                grTopTrader.Rows(i).Cells(cExchType).Value = ExchType
                ' The price is stored as formatted text; for example, raw 98765 divided by the
                ' default 100 gives 987.65.
                grTopTrader.Rows(i).Cells(cLstTradePrice).Value = Format(CDbl(objTop20.Data(i).LastTradedPrice / iDividend), strFormat)
                grTopTrader.Rows(i).Cells(cTotalQtyTraded).Value = Format(objTop20.Data(i).QtyOrValue, "#0")
                ' iIndex grows by one record's marshalled size on each pass, and the loop ends
                ' once that total exceeds the length of BytesRes. With 100 bytes and 40-byte
                ' records, the third pass brings iIndex to 120, so the loop stops after writing
                ' that third row.
                iIndex += Marshal.SizeOf(tmpTop20)
                If (BytesRes.Length - iIndex) < 0 Then
                    Exit For
                End If
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    Private Delegate Sub cUpdateTopGainerOrLoser(ByVal BytesRes() As Byte, ByVal isTopGainer As Boolean)

    Public Sub UpdateTopGainerOrLoser(ByVal BytesRes() As Byte, ByVal isTopGainer As Boolean)
        Try
            Dim myInvoker As New cUpdateTopGainerOrLoser(AddressOf UpdateTopGainerOrLoser_NonInvoke)
            Me.Invoke(myInvoker, New Object() {BytesRes, isTopGainer})
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds the top gainer or loser grid, chosen by isTopGainer, from one response. Rates are
    ''' scaled as in UpdateTopScrip_NonInvoke. Change is the current rate minus the previous close.
    ''' The percent is that change divided by the previous close, times 100, and is stored as its
    ''' absolute value.
    ''' </summary>
    Public Sub UpdateTopGainerOrLoser_NonInvoke(ByVal BytesRes() As Byte, ByVal isTopGainer As Boolean)
        Dim objTopGainer As Custom.MarketAnalyzerResponce2
        Dim ObjGrd As DataGridView
        Dim Exch As Char, ExchType As Char
        Dim i As Integer
        Dim dChange As Double
        Dim dPerChange As Double
        Try
            Dim iDividend As Integer = 100
            Dim strFormat As Object = "#0.00"
            objTopGainer = Functions.MyFunc.BuildStru(BytesRes, objTopGainer.GetType)
            If objTopGainer.NoOfRecords <= 0 Then
                Exit Sub
            End If

            If isTopGainer Then
                ObjGrd = grTopGainer
            Else
                ObjGrd = grTopLosser
            End If

            Exch = Chr(objTopGainer.Exch)
            ExchType = Chr(objTopGainer.ExchType)
            ObjGrd.Rows.Clear()

            If ExchType = "U" AndAlso (Exch = "M" Or Exch = "B") Then
                strFormat = "#0.0000"
                iDividend = 10000
            ElseIf ExchType = "U" AndAlso Exch = "N" Then
                strFormat = "#0.0000"
                iDividend = 10000000
            End If

            ' CType to Integer because RowCount is an Integer.
            ObjGrd.RowCount = CType(objTopGainer.NoOfRecords, Integer)
            For i = 0 To objTopGainer.NoOfRecords - 1
                ObjGrd.Rows(i).Cells(cCODE).Value = objTopGainer.Data(i).Token
                If g_ScripInHash.ContainsKey(Exch & ExchType & objTopGainer.Data(i).Token.ToString.Trim) Then
                    objScripsInHash = g_ScripInHash.Item(Exch & ExchType & objTopGainer.Data(i).Token.ToString.Trim)
                    ObjGrd.Rows(i).Cells(cSYMBOL).Value = objScripsInHash.Name
                End If
                ' dPerChange holds the scaled previous close, and dChange ends up holding the
                ' percentage. With raw 10000 and 11000 at the default 100, the previous close is
                ' 100, the change 10 and the percent 10.00. With 9000 as the current rate the
                ' percent is -10, which is shown as 10.00.
                dPerChange = CDbl(objTopGainer.Data(i).PreviousClose / iDividend)
                dChange = ((CDbl(objTopGainer.Data(i).CurrentRate / iDividend)) - dPerChange)
                dChange = (dChange / dPerChange) * 100
                ObjGrd.Rows(i).Cells(cEXCH).Value = Exch
                ObjGrd.Rows(i).Cells(cExchType).Value = ExchType
                ObjGrd.Rows(i).Cells(cCURRENTRATE).Value = Format(CDbl(objTopGainer.Data(i).CurrentRate / iDividend), strFormat)
                ObjGrd.Rows(i).Cells(cPreviousClose).Value = Format(CDbl(objTopGainer.Data(i).PreviousClose / iDividend), strFormat)
                ' The Change cell keeps its sign, unlike the percent cell.
                ObjGrd.Rows(i).Cells(cCHANGE).Value = Format(CDbl(objTopGainer.Data(i).CurrentRate / iDividend - objTopGainer.Data(i).PreviousClose / iDividend), strFormat)
                ObjGrd.Rows(i).Cells(cPCHANGE).Value = Format(Math.Abs(dChange), strFormat)
            Next

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Signature matching UpdateActionWatch_NonInvoke for use with Invoke.
    ''' </summary>
    Private Delegate Sub cUpdateActionWatch(ByVal ScripCode As Long, ByVal LastRate As Double, ByVal Status As String, ByVal Time As DateTime, ByVal p_sExch As String, ByVal p_sExchtype As String)
    ''' <summary>
    ''' Invoke wrapper for action watch events. FillActionGrid also calls it during Load, when it is
    ''' already running on the form's thread.
    ''' </summary>
    Public Sub UpdateActionWatch(ByVal ScripCode As Long, ByVal LastRate As Double, ByVal Status As String, ByVal Time As DateTime, ByVal p_sExch As String, ByVal p_sExchtype As String)
        Try
            Dim myInvoker As New cUpdateActionWatch(AddressOf UpdateActionWatch_NonInvoke)
            Me.Invoke(myInvoker, New Object() {ScripCode, LastRate, Status, Time, p_sExch, p_sExchtype})
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Adds one row at the top of grActionWatch for a known scrip whose exchange, type and status
    ''' pass getCondition. LastRate is written as given, with no division applied.
    ''' </summary>
    Public Sub UpdateActionWatch_NonInvoke(ByVal ScripCode As Long, ByVal LastRate As Double, ByVal Status As String, ByVal Time As DateTime, ByVal p_sExch As String, ByVal p_sExchtype As String)
        Try
            ' Ignores calls that arrive before CreateActionWatch has added columns.
            If grActionWatch.Columns.Count <= 0 Then
                Exit Sub
            End If

            If g_ScripInHash.ContainsKey(p_sExch & p_sExchtype & CStr(ScripCode)) Then
                objScripsInHash = CType(g_ScripInHash.Item(p_sExch & p_sExchtype & CStr(ScripCode)), ScripMasterForHashTbl)

                If getCondition(p_sExch, p_sExchtype, Trim(Status)) Then ' added this to check the user's condition 
                    grActionWatch.Rows.Insert(0)

                    ' The colour check is an exact match on New High, while getCondition compares
                    ' the trimmed status in upper case; any status other than exactly New High
                    ' gets the down colour.
                    If Status = "New High" Then
                        grActionWatch.Rows(0).DefaultCellStyle.ForeColor = GeneralSetting.UpPriceColor
                    Else
                        grActionWatch.Rows(0).DefaultCellStyle.ForeColor = GeneralSetting.DownPriceColor
                    End If
                    grActionWatch.Rows(0).Cells(cCODE).Value = ScripCode
                    grActionWatch.Rows(0).Cells(cSYMBOL).Value = objScripsInHash.Name
                    grActionWatch.Rows(0).Cells(cExchType).Value = p_sExchtype
                    grActionWatch.Rows(0).Cells(cEXCH).Value = p_sExch
                    grActionWatch.Rows(0).Cells(cACTIONSTATUS).Value = Status

                    ' Currency type U is kept to four decimals as text. Other types are rounded to
                    ' two decimals and stored as a Double; for example, 123.456 becomes 123.46.
                    If p_sExchtype = "U" Then
                        grActionWatch.Rows(0).Cells(cCURRENTRATE).Value = Format(LastRate, "#0.0000")
                    Else
                        grActionWatch.Rows(0).Cells(cCURRENTRATE).Value = CDbl(Format(LastRate, "#0.00"))
                    End If

                    ' "HH" is the 24-hour clock, so 14:05:09 and 02:05:09 show distinctly.
                    grActionWatch.Rows(0).Cells(cTIME).Value = Format(Time, "HH:mm:ss")

                End If

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Clears any text that IsNumeric rejects, so the box holds either a number or nothing.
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
    ''' Handles both Show buttons. The sender's Name picks the message code, and the threshold from
    ''' that box goes into NoOfRequest. The threshold is also kept in m_SingleTradeQty or
    ''' m_SingleTradeValue. Out-of-range input stops before anything is sent.
    ''' </summary>
    Private Sub Diff_Request(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSingleTradedQty.Click, btnSingleTradedVal.Click
        Dim ReqSingleTradeQty As Custom.MarketAnalyzerRequest
        Dim bytSingleTradeQty() As Byte
        Dim objButton As New Button
        Try
            objButton = CType(sender, Button)

            If objButton.Name = "btnSingleTradedQty" Then

                ' TextToDouble converts the text for the range check. A value beyond the Integer
                ' range makes CInt throw, and the Catch only logs it, so nothing is sent.
                If Not IsValid2(CInt(Functions.MyFunc.TextToDouble(quavotraSingleTradedQty.Text))) Then Exit Sub
                ReqSingleTradeQty.MsgHeader.MsgCd = Custom.MessageCodes.SingleTradedQtyRequest
                ReqSingleTradeQty.NoOfRequest = CInt(quavotraSingleTradedQty.Text)
                m_SingleTradeQty = CLng(Functions.MyFunc.TextToDouble(quavotraSingleTradedQty.Text))

            ElseIf objButton.Name = "btnSingleTradedVal" Then

                If Not IsValid2(CInt(Functions.MyFunc.TextToDouble(quavotraSingleTradedVal.Text))) Then Exit Sub
                ReqSingleTradeQty.MsgHeader.MsgCd = Custom.MessageCodes.SingleTradedValRequest
                ReqSingleTradeQty.NoOfRequest = CInt(quavotraSingleTradedVal.Text)
                m_SingleTradeValue = CLng(Functions.MyFunc.TextToDouble(quavotraSingleTradedVal.Text))

            End If


            ' MsgLen is the marshalled size of the whole request structure.
            ReqSingleTradeQty.MsgHeader.MsgLen = Marshal.SizeOf(ReqSingleTradeQty)
            bytSingleTradeQty = Functions.MyFunc.BuildByteArr(bytSingleTradeQty, ReqSingleTradeQty)
            ' As in RequestForBroadCast, the bytes are sent only for the two Internet connection
            ' types.
            If GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.InternetLocal Or GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.InternetPublic Then
                modWindows.TCPWraper.SendDataToServer(bytSingleTradeQty, "Diff_Request")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Copies a 52-week table into a grid, one row for each key whose scrip is in g_ScripInHash.
    ''' Each key is split on | into exchange, type and token, and the parts joined without a
    ''' separator form the lookup key; for example N|C|500 becomes NC500. Rows are appended in the
    ''' Hashtable's enumeration order, which is not defined.
    ''' </summary>
    Private Sub Fill52WeekHighLow(ByVal ArrValue1 As Hashtable, ByRef Grid As DataGridView, ByVal IsWeekHigh As Boolean)
        Try
            Dim iIndex As Int16
            Dim de As DictionaryEntry
            For Each de In ArrValue1
                If g_ScripInHash.ContainsKey(de.Key.ToString.Split("|")(0) & de.Key.ToString.Split("|")(1) & de.Key.ToString.Split("|")(2)) Then
                    objScripsInHash = CType(g_ScripInHash.Item(de.Key.ToString.Split("|")(0) & de.Key.ToString.Split("|")(1) & de.Key.ToString.Split("|")(2)), ScripMasterForHashTbl)

                    iIndex = Grid.Rows.Add()
                    Grid.Rows(iIndex).Cells(cEXCH).Value = de.Key.ToString.Split("|")(0)
                    Grid.Rows(iIndex).Cells(cExchType).Value = de.Key.ToString.Split("|")(1)
                    ' The Token cell receives the token part of the key, and a drag from these
                    ' rows carries that text.
                    Grid.Rows(iIndex).Cells(cCODE).Value = de.Key.ToString.Split("|")(2)
                    Grid.Rows(iIndex).Cells(cSYMBOL).Value = objScripsInHash.Name
                    If IsWeekHigh Then
                        ' The value is stored as it comes from the table, without the division
                        ' used in UpdateWeekHigh_NonInvoke.
                        Grid.Rows(iIndex).Cells(cWEEKHIGH).Value = de.Value
                        Grid.Rows(iIndex).DefaultCellStyle.ForeColor = GeneralSetting.UpPriceColor
                    Else
                        Grid.Rows(iIndex).Cells(cWEEKLOW).Value = de.Value
                    End If
                End If
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Accepts 0 through 1000000 inclusive. Any other value shows a message box and returns False,
    ''' so Diff_Request sends nothing.
    ''' </summary>
    Private Function IsValid2(ByVal Value As Integer) As Boolean
        Try
            If Value < 0 Or Value > 1000000 Then
                MsgBox("Value should be between 0 - 1000000", MsgBoxStyle.Information, "Trade Station")
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Adds the four shared columns, Exch, ExchType, Code and Symbol, in that order, each named by
    ''' its constant so callers can write cells by name. It must run before any width or cell access
    ''' that uses these names.
    ''' </summary>
    Private Sub AddCommanColInGrid(ByRef grGrid As DataGridView)
        Try

            grGrid.Columns.Add(cEXCH, "Exchange")
            grGrid.Columns(cEXCH).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            grGrid.Columns.Add(cExchType, "Exch. Type")
            grGrid.Columns(cExchType).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            grGrid.Columns.Add(cCODE, "Token")
            grGrid.Columns(cCODE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grGrid.Columns.Add(cSYMBOL, cSYMBOL)
            grGrid.Columns(cSYMBOL).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Replays the stored action events into grActionWatch during Load. Each g_actionDetailEquity
    ''' entry is a comma list read as last rate, status, time, exchange and type. The scrip code is
    ''' the matching g_ActionScripEquity entry with its last two characters removed; for example,
    ''' 12345AB gives 12345. An entry with fewer than five fields throws, and the Catch ends the
    ''' replay there.
    ''' </summary>
    Private Sub FillActionGrid()
        Try
            Dim TmpArray() As String
            Dim MinCnt As Short
            For MinCnt = 0 To g_ActionScripEquity.Count - 1
                TmpArray = Split(g_actionDetailEquity(MinCnt), ",")
                ' CDate parses the time text using the current culture's settings.
                UpdateActionWatch(CLng(g_ActionScripEquity(MinCnt).ToString.Substring(0, Len(g_ActionScripEquity(MinCnt)) - 2)), TmpArray(0), TmpArray(1), CDate(TmpArray(2)), TmpArray(3), TmpArray(4))
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' After the user resizes or moves the form, the tab control is fitted to it with 30- and
    ''' 10-pixel margins and the new bounds are saved under frmMktAnalEQ. Left and Top pass through
    ''' CShort, so a value outside -32768 to 32767 throws and is only logged.
    ''' </summary>
    Private Sub frmMarketAnal_ResizeEnd(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Try
            tabCont1.Height = Me.Height - 30
            tabCont1.Width = Me.Width - 10
            MarketAnalyserWinPos("frmMktAnalEQ", CShort(Me.Left), CShort(Me.Top), CInt(Me.Height), CInt(Me.Width))
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the exchange boxes. Currency is enabled only while NSE is checked, and cash while
    ''' NSE or BSE is checked. Disabling a box leaves its Checked value unchanged, and getCondition
    ''' reads Checked, so a disabled box that is still checked still lets rows through.
    ''' </summary>
    Private Sub chkNSE_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNSE.CheckedChanged, chkBSE.CheckedChanged, chkMCXSX.CheckedChanged
        Try
            chkCurrency.Enabled = chkNSE.Checked
            chkCash.Enabled = (chkNSE.Checked Or chkBSE.Checked)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the exchange box, the type box and the box for the status (high or
    ''' low) are all checked. The accepted pairs are N with C, D or U; B with C; and M with U. Any
    ''' other exchange, type or status returns False. Status is compared in upper case, so New high
    ''' and NEW HIGH both match.
    ''' </summary>
    Private Function getCondition(ByVal sExch As String, ByVal sExchType As String, ByVal sStatus As String) As Boolean
        Try
            If sExch = "N" And chkNSE.Checked Then
                If sExchType = "C" And chkCash.Checked Then
                    If sStatus.ToUpper = "NEW HIGH" And chkHigh.Checked Then
                        Return True
                    ElseIf sStatus.ToUpper = "NEW LOW" And chkLow.Checked Then
                        Return True
                    Else
                        Return False
                    End If
                ElseIf sExchType = "D" And chkDeri.Checked Then
                    If sStatus.ToUpper = "NEW HIGH" And chkHigh.Checked Then
                        Return True
                    ElseIf sStatus.ToUpper = "NEW LOW" And chkLow.Checked Then
                        Return True
                    Else
                        Return False
                    End If
                ElseIf sExchType = "U" And chkCurrency.Checked Then
                    If sStatus.ToUpper = "NEW HIGH" And chkHigh.Checked Then
                        Return True
                    ElseIf sStatus.ToUpper = "NEW LOW" And chkLow.Checked Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            ElseIf sExch = "B" And chkBSE.Checked Then
                If sExchType = "C" And chkCash.Checked Then
                    If sStatus.ToUpper = "NEW HIGH" And chkHigh.Checked Then
                        Return True
                    ElseIf sStatus.ToUpper = "NEW LOW" And chkLow.Checked Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            ElseIf sExch = "M" And chkMCXSX.Checked Then
                If sExchType = "U" And chkCurrency.Checked Then
                    If sStatus.ToUpper = "NEW HIGH" And chkHigh.Checked Then
                        Return True
                    ElseIf sStatus.ToUpper = "NEW LOW" And chkLow.Checked Then
                        Return True
                    Else
                        Return False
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
    ''' On a press in a data row, starts a copy drag carrying Token|Exch|ExchType from the current
    ''' row. A press on a header has RowIndex -1 and is ignored.
    ''' </summary>
    Private Sub grActionWatch_CellMouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grActionWatch.CellMouseDown
        Try
            If e.RowIndex < 0 Then Exit Sub
            If grActionWatch.CurrentRow Is Nothing Then Exit Sub
            If grActionWatch.CurrentRow.Index >= 0 Then
                grActionWatch.DoDragDrop(CStr(grActionWatch.Rows(grActionWatch.CurrentRow.Index).Cells(cCODE).Value & "|" & grActionWatch.Rows(grActionWatch.CurrentRow.Index).Cells(cEXCH).Value & "|" & grActionWatch.Rows(grActionWatch.CurrentRow.Index).Cells(cExchType).Value), DragDropEffects.Copy)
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
    ''' <summary>
    ''' Drags only the Token text of the current row, unlike the action watch, which also adds
    ''' exchange and type.
    ''' </summary>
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
    ''' Bound to MouseDown rather than CellMouseDown, so there is no RowIndex check. A press
    ''' anywhere on the grid, headers included, drags the current row's token if there is a current
    ''' row.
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

    ''' <summary>
    ''' Same token drag as gr52WeekHigh_CellMouseDown.
    ''' </summary>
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
    ''' Same MouseDown pattern as gr52WeekLow_MouseDown.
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

    ''' <summary>
    ''' Same token drag as gr52WeekHigh_CellMouseDown.
    ''' </summary>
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

    ''' <summary>
    ''' Same token drag as gr52WeekHigh_CellMouseDown.
    ''' </summary>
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

    ''' <summary>
    ''' Same token drag as gr52WeekHigh_CellMouseDown.
    ''' </summary>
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
    ''' <summary>
    ''' Sets the window title from the selected page. The action watch and the two single-trade
    ''' pages say Market Watch; the 52-week and top pages say Market. Any other page leaves the
    ''' title unchanged.
    ''' </summary>
    Private Sub tabCont1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabCont1.Click
        Try
            If tabCont1.SelectedTab.Equals(tabPage9) Then
                Me.Text = "Market Analysis Equity (Source: Market Watch)"
            ElseIf tabCont1.SelectedTab.Equals(tabPage1) Then
                Me.Text = "Market Analysis Equity (Source: Market)"
            ElseIf tabCont1.SelectedTab.Equals(TabPage2) Then
                Me.Text = "Market Analysis Equity (Source: Market)"
            ElseIf tabCont1.SelectedTab.Equals(TabPage3) Then
                Me.Text = "Market Analysis Equity (Source: Market)"
            ElseIf tabCont1.SelectedTab.Equals(TabPage4) Then
                Me.Text = "Market Analysis Equity (Source: Market)"
            ElseIf tabCont1.SelectedTab.Equals(TabPage5) Then
                Me.Text = "Market Analysis Equity (Source: Market)"
            ElseIf tabCont1.SelectedTab.Equals(TabPage6) Then
                Me.Text = "Market Analysis Equity (Source: Market Watch)"
            ElseIf tabCont1.SelectedTab.Equals(TabPage7) Then
                Me.Text = "Market Analysis Equity (Source: Market Watch)"
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking the action watch page opens another action watch window, up to four as
    ''' counted by frmActionWatchEquity.iWinCount. Double-clicking a 52-week page passes its grid
    ''' instance to a new frmSingleMrkAnalysis, shows that window and removes the page here, so the
    ''' same page cannot be detached twice from this form.
    ''' </summary>
    Private Sub tabCont1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabCont1.DoubleClick
        Try
            If tabCont1.SelectedTab.Equals(tabPage9) Then
                Try
                    If frmActionWatchEquity.iWinCount = 4 Then MsgBox("Sorry, you can not open more than 4 action watch", MsgBoxStyle.Information, "Trade Station") : Exit Sub
                    fActionWatchEqu = New frmActionWatchEquity
                    fActionWatchEqu.MdiParent = frmMDI
                    fActionWatchEqu.Show()

                Catch ex As Exception
                    ErrorLog(ex.StackTrace, ex.ToString)
                End Try
            ElseIf tabCont1.SelectedTab.Equals(tabPage1) Then
                ' g_frmSingleMrkAna is a shared global, so each detach replaces it and it refers
                ' to the most recent window.
                g_frmSingleMrkAna = New frmSingleMrkAnalysis
                g_frmSingleMrkAna.MdiParent = frmMDI
                g_frmSingleMrkAna.FormType = "EQUITY"
                g_frmSingleMrkAna.WindowType = MarketAnalysis.Week52High
                g_frmSingleMrkAna.MyGrid = gr52WeekHigh
                g_frmSingleMrkAna.Width = tabPage1.Width
                g_frmSingleMrkAna.Show()
                tabCont1.TabPages.Remove(tabPage1)
            ElseIf tabCont1.SelectedTab.Equals(TabPage2) Then
                g_frmSingleMrkAna = New frmSingleMrkAnalysis
                g_frmSingleMrkAna.MdiParent = frmMDI
                g_frmSingleMrkAna.FormType = "EQUITY"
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
    ''' Paints each tab header with bold text centred both ways. The selected tab gets a dark red
    ''' fill with white text; the others get a white fill with dark red text.
    ''' </summary>
    Private Sub tabCont1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles tabCont1.DrawItem
        Dim TabRect As RectangleF = e.Bounds
        Dim MahaBrush As SolidBrush = New SolidBrush(clrDARKRED)
        Dim SF As StringFormat = New StringFormat()
        Dim BoldFont As New Font(e.Font, FontStyle.Bold)
        Try

            SF.Alignment = StringAlignment.Center
            SF.LineAlignment = StringAlignment.Center
            If ((e.State And DrawItemState.Selected) <> 0) Then
                e.Graphics.FillRectangle(MahaBrush, e.Bounds)
                e.Graphics.DrawString(tabCont1.TabPages(e.Index).Text, BoldFont, Brushes.White, TabRect, SF)
            Else
                e.Graphics.FillRectangle(Brushes.White, e.Bounds)
                e.Graphics.DrawString(tabCont1.TabPages(e.Index).Text, BoldFont, Brushes.DarkRed, TabRect, SF)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            ' The font, format and brush are created before the Try and disposed in Finally, so
            ' they are released even if drawing throws. The stock Brushes are shared and are not
            ' disposed.
            BoldFont.Dispose()
            SF.Dispose()
            MahaBrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Saves the action watch layout on every width change as two strings. The first holds names as
    ''' Name, and the second holds Name|Width|DisplayIndex, each entry ending in a comma, for
    ''' example Exch|30|0,. ResetColumns reads the second field as the width and the third as the
    ''' column index. Setting Width in code also raises this event.
    ''' </summary>
    Private Sub grActionWatch_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles grActionWatch.ColumnWidthChanged
        Try
            Dim RCount As Integer
            Dim p_sColumnName As String = ""
            Dim p_sColumnName_Width As String = ""
            Cursor = Cursors.WaitCursor
            For RCount = 0 To grActionWatch.Columns.Count - 1
                p_sColumnName &= grActionWatch.Columns(RCount).Name & ","
                p_sColumnName_Width &= grActionWatch.Columns(RCount).Name & "|" & grActionWatch.Columns(RCount).Width & "|" & grActionWatch.Columns(RCount).DisplayIndex & ","
            Next
            GroupHandler.SaveSMarketAnalSetting(CStr(MarketAnalysisFormName.MarketAnalActWatchEQ), p_sColumnName, p_sColumnName_Width)
            Cursor = Cursors.Default
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' Reset again after the Try so the wait cursor is cleared even if saving throws.
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same save as grActionWatch_ColumnWidthChanged, under the MarketAnalWeek52HighEQ key that
    ''' Create52WeekHigh reads.
    ''' </summary>
    Private Sub gr52WeekHigh_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles gr52WeekHigh.ColumnWidthChanged
        Try
            Dim RCount As Integer
            Dim p_sColumnName As String = ""
            Dim p_sColumnName_Width As String = ""
            Dim p_sFormName As String = CStr(MarketAnalysisFormName.MarketAnalWeek52HighEQ)
            Cursor = Cursors.WaitCursor
            For RCount = 0 To gr52WeekHigh.Columns.Count - 1
                p_sColumnName &= gr52WeekHigh.Columns(RCount).Name & ","
                p_sColumnName_Width &= gr52WeekHigh.Columns(RCount).Name & "|" & gr52WeekHigh.Columns(RCount).Width & "|" & gr52WeekHigh.Columns(RCount).DisplayIndex & ","
            Next
            GroupHandler.SaveSMarketAnalSetting(p_sFormName, p_sColumnName, p_sColumnName_Width)
            Cursor = Cursors.Default
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Saves under Week52HighWeek52LowEQ, the key that Create52WeekLow passes to ResetColumns.
    ''' </summary>
    Private Sub gr52WeekLow_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles gr52WeekLow.ColumnWidthChanged
        Try
            Dim RCount As Integer
            Dim p_sColumnName As String = ""
            Dim p_sColumnName_Width As String = ""
            Dim p_sFormName As String = CStr(MarketAnalysisFormName.Week52HighWeek52LowEQ)
            Cursor = Cursors.WaitCursor
            For RCount = 0 To gr52WeekLow.Columns.Count - 1
                p_sColumnName &= gr52WeekLow.Columns(RCount).Name & ","
                p_sColumnName_Width &= gr52WeekLow.Columns(RCount).Name & "|" & gr52WeekLow.Columns(RCount).Width & "|" & gr52WeekLow.Columns(RCount).DisplayIndex & ","
            Next
            GroupHandler.SaveSMarketAnalSetting(p_sFormName, p_sColumnName, p_sColumnName_Width)
            Cursor = Cursors.Default
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Applies a saved layout to the grid that matches m_pFormName and returns True when one is
    ''' found. False means there was no saved setting or an error occurred, and the caller then sets
    ''' its own fallback widths.
    ''' </summary>
    Private Function ResetColumns(ByVal m_pFormName As MarketAnalysisFormName) As Boolean
        Dim arrColumn, arrWidth As String()
        Dim i As Integer
        Dim iIndex, iWidth As Integer
        Try
            Dim objOtherGridSetting As OtherGridSetting
            ' Settings are looked up by g_OrderRequestCode together with the form key.
            objOtherGridSetting = GroupHandler.getotherGridSetting(g_OrderRequestCode, m_pFormName)
            If Not objOtherGridSetting Is Nothing Then
                arrColumn = Split(objOtherGridSetting.columnName, ",")
                arrWidth = Split(objOtherGridSetting.ColumnValues, ",")

                ' Both saved strings end with a comma, so Split leaves an empty last element, and
                ' the loop stops one short of the upper bound to skip it. For A,B, the split gives
                ' A, B and an empty string, the upper bound is 2, and i takes 0 and 1.
                For i = 0 To arrColumn.GetUpperBound(0) - 1
                    ' The third field, the saved DisplayIndex, is used as the column's position in
                    ' Columns; for Exch|30|0, the column at index 0 gets width 30.
                    iIndex = CInt(Split(arrWidth(i), "|")(2))
                    iWidth = CInt(Split(arrWidth(i), "|")(1))
                    If m_pFormName = MarketAnalysisFormName.MarketAnalActWatchEQ Then
                        ' A saved name that the grid lacks is added with the index text as its
                        ' name and the saved name as its header.
                        If Not grActionWatch.Columns.Contains(arrColumn(i)) Then
                            grActionWatch.Columns.Add(CStr(iIndex), arrColumn(i))
                        End If
                        grActionWatch.Columns(iIndex).Width = iWidth

                    ElseIf m_pFormName = MarketAnalysisFormName.MarketAnalWeek52HighEQ Then
                        If Not gr52WeekHigh.Columns.Contains(arrColumn(i)) Then
                            gr52WeekHigh.Columns.Add(CStr(iIndex), arrColumn(i))
                        End If
                        gr52WeekHigh.Columns(iIndex).Width = iWidth
                    ElseIf m_pFormName = MarketAnalysisFormName.Week52HighWeek52LowEQ Then
                        If Not gr52WeekLow.Columns.Contains(arrColumn(i)) Then
                            gr52WeekLow.Columns.Add(CStr(iIndex), arrColumn(i))
                        End If
                        gr52WeekLow.Columns(iIndex).Width = iWidth
                    End If
                Next
                Return True
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
        Return False
    End Function

End Class
