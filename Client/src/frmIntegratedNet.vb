' Builds a net-position grid from the trade rows in g_DSTradesEquity, one row per client and
' scrip, filtered by the exchange, exchange type, client and symbol combos. Load fills the combos,
' creates the columns and restores the saved column order. CreateNetPosition then sums each
' group's buy and sell rows, derives average rates, net quantity, net value and the MTM figures,
' and appends two footer rows of totals. UpdatecurrentRate later rewrites the current rate and MTM
' cells for one scrip from broadcast data and recomputes the footer MTM totals. Grid cells are
' found by column key, so lookups keep working after the user reorders columns, which
' ColumnReordered saves and ResetColumns replays.
Imports System
Imports System.Collections
Imports System.Data

Imports Microsoft.VisualBasic

Imports Functions
Imports Functions.MyFunc
Imports Functions.MyFileIO
Imports AppUserRights.AppRights

Public Class frmIntegratedNet

    ''' <summary>
    ''' Has the same signature as UpdatecurrentRate so that method can run itself again on the UI
    ''' thread through Control.Invoke.
    ''' </summary>
    Private Delegate Function cUpdateCurrentRate(ByVal iScripCode As UInt32, ByVal Exch As Char, ByVal ExchType As Char) As Boolean

    ''' <summary>
    ''' Shared by every instance of the form; the Disposed handler takes this form out of it, so a
    ''' disposed form does not stay listed.
    ''' </summary>
    Public Shared ArrActiveIntNetpostion As New ArrayList

    ''' <summary>
    ''' Gets each scrip code written to a grid row by CreateNetPosition, as a string; entries are
    ''' appended on every build and duplicates are not checked.
    ''' </summary>
    Public m_ArrSelectedScrip As New ArrayList

    ''' <summary>
    ''' Each constant is both the key and the header text of a column, so code finds a cell with
    ''' Columns.Item(key).Index rather than a fixed position and still hits the right cell after
    ''' columns are moved.
    ''' </summary>
    Public Const m_Exch As String = "Exchange"
    Public Const m_ScripCode As String = "Scrip Code"
    Public Const m_ClientCode As String = "Client Code"
    Public Const m_ExchType As String = "Exchange Type"
    Public Const m_ScripName As String = "Scrip Name"
    Public Const m_BuyQty As String = "Buy Qty"
    Public Const m_BuyValue As String = "Buy Value"
    Public Const m_AvgBuyRate As String = "Avg Buy Rate"
    Public Const m_SellQty As String = "Sell Qty"
    Public Const m_SellValue As String = "Sell Value"
    Public Const m_AvgSellRate As String = "Avg Sell Rate"
    Public Const m_NetQty As String = "Net Qty"
    Public Const m_NetVal As String = "Net Val"
    Public Const m_NetPrice As String = "Net Price"
    Public Const m_CurrRate As String = "Current Rate"
    Public Const m_MTMVPos As String = "MTMV Pos"
    Public Const m_MTMGL As String = "MTM GL"

    Private m_sExchange As String
    Private m_sExchType As String
    Private m_lScripCode As Long
    Private m_sScripName As String
    ''' <summary>
    ''' Result of the latest UpdatecurrentRate run; it is a field because a call marshalled through
    ''' Invoke sets it on the UI thread, and the calling thread then returns it.
    ''' </summary>
    Private m_bReturnValue As Boolean = False

    ''' <summary>
    ''' Column last clicked for sorting; a second click on the same column flips the order instead
    ''' of starting again at ascending.
    ''' </summary>
    Dim m_iSortColumn As Short

    ''' <summary>
    ''' Setting this selects "NSE" in cmbExch for "N" and "BSE" for any other value; the selection
    ''' change fires cmbExch_SelectedIndexChanged, which rebuilds the exchange-type list.
    ''' </summary>
    Public Property Exchange() As String
        Get
            Return m_sExchange
        End Get
        Set(ByVal Value As String)
            m_sExchange = Value
            If m_sExchange = "N" Then
                'NSE 
                cmbExch.SelectedIndex = cmbExch.Items.IndexOf("NSE")
            Else
                cmbExch.SelectedIndex = cmbExch.Items.IndexOf("BSE")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Index 1 and 2 of cmbExchType exist only after the type list was rebuilt for an exchange
    ''' starting with "N"; CreateNetPosition maps index 1 to type C and index 2 to type D.
    ''' </summary>
    Public Property ExchType() As String
        Get
            Return m_sExchType
        End Get
        Set(ByVal Value As String)
            m_sExchType = Value
            If m_sExchange = "C" Or _
            m_sExchange = "E" Then
                cmbExchType.SelectedIndex = 1
            Else
                cmbExchType.SelectedIndex = 2
            End If
        End Set
    End Property

    ''' <summary>
    ''' Load treats a non-zero value as preset: it then keeps the exchange combos as they are and
    ''' tries to preselect the matching symbol entry.
    ''' </summary>
    Public Property ScripCode() As Long
        Get
            Return m_lScripCode
        End Get
        Set(ByVal Value As Long)
            m_lScripCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds all seventeen columns in their default order, keyed by the header constants, then
    ''' lets ResetColumns apply any saved layout on top.
    ''' </summary>
    Private Sub CreateGrid()
        Try
            Dim sColWidth As String = ""
            lsvGrid.Columns.Clear()
            lsvGrid.AllowColumnReorder = True

            lsvGrid.Columns.Add(m_Exch, m_Exch)
            lsvGrid.Columns.Add(m_ExchType, m_ExchType)
            lsvGrid.Columns.Add(m_ClientCode, m_ClientCode)
            lsvGrid.Columns.Add(m_ScripCode, m_ScripCode)
            lsvGrid.Columns.Add(m_ScripName, m_ScripName)
            lsvGrid.Columns.Add(m_BuyQty, m_BuyQty)
            lsvGrid.Columns.Add(m_BuyValue, m_BuyValue)
            lsvGrid.Columns.Add(m_AvgBuyRate, m_AvgBuyRate)
            lsvGrid.Columns.Add(m_SellQty, m_SellQty)
            lsvGrid.Columns.Add(m_SellValue, m_SellValue)
            lsvGrid.Columns.Add(m_AvgSellRate, m_AvgSellRate)
            lsvGrid.Columns.Add(m_NetQty, m_NetQty)
            lsvGrid.Columns.Add(m_NetVal, m_NetVal)
            lsvGrid.Columns.Add(m_NetPrice, m_NetPrice)
            lsvGrid.Columns.Add(m_CurrRate, m_CurrRate)
            lsvGrid.Columns.Add(m_MTMVPos, m_MTMVPos)
            lsvGrid.Columns.Add(m_MTMGL, m_MTMGL)

            ' Comma-separated keys of the twelve numeric columns handed to ListViewAlinment; each
            ' name has to match a column key exactly.
            sColWidth = "Buy Qty,Buy Value,Avg Buy Rate,Sell Qty,"
            sColWidth &= "Sell Value,Avg Sell Rate,Net Qty,Net Val,"
            sColWidth &= "Net Price,Current Rate,MTMV Pos,MTM GL"
            ListViewAlinment(lsvGrid, sColWidth)
            lsvGrid.AllowColumnReorder = True
            ' Runs only after every column exists, because saved positions refer to the full set
            ' of columns.
            ResetColumns()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Replays the layout saved by lsvGrid_ColumnReordered, where each value reads
    ''' "name|width|displayIndex". A column whose current index differs from its saved index is
    ''' removed and reinserted there with the saved width; e.g. "Net Qty|60|2" moves Net Qty from
    ''' index 11 to 2 at width 60. Columns already in place keep their current width.
    ''' </summary>
    Private Sub ResetColumns()
        Try
            Dim iLoop As Integer
            Dim sColumnNames() As String
            Dim sColValue() As String
            Dim OtherColumnIndex As Short
            Dim DestIndex As Integer
            Dim ColWidth As Integer
            Dim colsetting As ReportWinSetting

            ' Settings are looked up by g_OrderRequestCode and this report type; when none exist
            ' the default order from CreateGrid stays.
            colsetting = GroupHandler.getReportWinSetting(g_OrderRequestCode, ReportWinType.OdinIntegNetPosition)

            If colsetting Is Nothing Then
                Exit Sub
            End If

            sColumnNames = Split(colsetting.ColumnName, ",")
            sColValue = Split(colsetting.ColumnValues, ",")

            For iLoop = 0 To sColumnNames.GetUpperBound(0)
                ' A saved name that matches no column key gives -1 and is skipped.
                OtherColumnIndex = lsvGrid.Columns.IndexOfKey(sColumnNames(iLoop))
                If OtherColumnIndex >= 0 Then
                    ' Part 2 is the target index and part 1 the width, both converted implicitly
                    ' from text; a malformed entry raises an exception that is logged below and
                    ' leaves the remaining columns unmoved.
                    DestIndex = Split(sColValue(iLoop), "|")(2)
                    ColWidth = Split(sColValue(iLoop), "|")(1)

                    If OtherColumnIndex <> DestIndex Then
                        Dim tmpCol As ColumnHeader = lsvGrid.Columns(OtherColumnIndex)
                        lsvGrid.Columns.RemoveAt(OtherColumnIndex)
                        lsvGrid.Columns.Insert(DestIndex, tmpCol)
                        lsvGrid.Columns(DestIndex).Width = ColWidth
                    End If
                End If
            Next
            lsvGrid.Refresh()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmIntegratedNet_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Try
            Dim iIndex As Integer = -1

            ' IndexOf gives -1 when this form is not in the shared list, in which case nothing is
            ' removed.
            iIndex = ArrActiveIntNetpostion.IndexOf(Me)
            If iIndex >= 0 Then
                ArrActiveIntNetpostion.RemoveAt(iIndex)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmIntegratedNet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Windows.Forms.Keys.Escape Then
                Me.Close()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here: the combos are filled and selected before CreateNetPosition runs,
    ''' because ClientList and ScripListForClient read those selections while the grid is built.
    ''' </summary>
    Private Sub frmIntegratedNet_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim iIndex As Integer = -1

            ' For the PropFutureOption client type the client combo is not filled; the build below
            ' is limited to g_ClientCode and the client controls and Refresh All are hidden.
            If GlobalParam.iClientType <> Custom.ClientType.PropFutureOption Then
                AddClientCode()
                cmbClient.SelectedIndex = 0
            End If

            AddScripName()

            CreateGrid()
            ' Exchange and type are reset to ALL only when no scrip code was preset; otherwise the
            ' selections made through the Exchange and ExchType properties are kept.
            If m_lScripCode = 0 Then
                cmbExch.SelectedIndex = 0
                cmbExchType.SelectedIndex = 0
            End If
            cmbSymbol.SelectedIndex = 0

            If m_lScripCode <> 0 And m_sScripName <> "" Then
                ' Symbol entries read "name code", so the lookup builds the same text; when it is
                ' not found the symbol stays on ALL.
                iIndex = cmbSymbol.Items.IndexOf(m_sScripName & " " & m_lScripCode)
                If iIndex >= 0 Then cmbSymbol.SelectedIndex = iIndex
            End If

            ' Passing no client code makes CreateNetPosition clear the grid, build rows for every
            ' listed client and add the footer.
            If GlobalParam.iClientType <> Custom.ClientType.PropFutureOption Then
                CreateNetPosition()
            Else
                lblClient.Visible = False
                cmbClient.Visible = False
                mnuRefreshAll.Visible = False
                CreateNetPosition(g_ClientCode)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Index 0 "ALL" is added for every exchange; only an exchange text starting with "N" also gets
    ''' E, F+O and Currency, which CreateNetPosition maps by index to C, D and U. The selection goes
    ''' back to ALL so it never points past the new list.
    ''' </summary>
    Private Sub cmbExch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbExch.SelectedIndexChanged
        Try
            cmbExchType.Items.Clear()
            cmbExchType.Items.Add("ALL")
            If cmbExch.Text.Substring(0, 1) = "N" Then
                'NSE 
                cmbExchType.Items.Add("E")
                cmbExchType.Items.Add("F+O")
                cmbExchType.Items.Add("Currency")
            End If
            cmbExchType.SelectedIndex = 0
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub AddClientCode()
        Try
            Dim iLoop As Integer = 0
            Dim dtClientCode As DataTable
            cmbClient.Items.Clear()
            ' "ALL" sits at index 0, which ClientList reads as no client filter; each distinct
            ' ClientCode of the first trades table follows in row order.
            cmbClient.Items.Add("ALL")
            dtClientCode = g_DSTradesEquity.Tables(0)
            For iLoop = 0 To dtClientCode.Rows.Count - 1
                If cmbClient.Items.IndexOf(dtClientCode.Rows(iLoop).Item("ClientCode")) < 0 Then
                    cmbClient.Items.Add(dtClientCode.Rows(iLoop).Item("ClientCode"))
                End If
            Next
            dtClientCode = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub AddScripName()
        Try
            Dim iLoop As Integer = 0
            Dim dtScrip As DataTable

            cmbSymbol.Items.Clear()
            ' "ALL" at index 0 means no scrip filter in both ScripListForClient and ClientList.
            cmbSymbol.Items.Add("ALL")

            dtScrip = g_DSTradesEquity.Tables(0)
            For iLoop = 0 To dtScrip.Rows.Count - 1
                ' Entries are "name code" and appear once each. Other code takes the text after the
                ' last space as the code.
                If cmbSymbol.Items.IndexOf(dtScrip.Rows(iLoop).Item("ScripName") & " " & dtScrip.Rows(iLoop).Item("ScripCode")) < 0 Then
                    cmbSymbol.Items.Add(dtScrip.Rows(iLoop).Item("ScripName") & " " & dtScrip.Rows(iLoop).Item("ScripCode"))
                End If
            Next
            dtScrip = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' With no client code it clears the grid and rebuilds every row for the clients from
    ''' ClientList; with a client code it only adds or rewrites that client's rows. iRowNo -1
    ''' appends each row, iRowNo equal to the item count inserts above the two footer rows, and any
    ''' other value overwrites the row at that index. A non-zero lScripCode limits the build to that
    ''' scrip instead of the symbol combo's choice.
    ''' </summary>
    Public Sub CreateNetPosition(Optional ByVal sClientCode As String = "", Optional ByVal lScripCode As Long = 0, Optional ByVal iRowNo As Integer = -1)
        Dim dr() As DataRow
        Dim iLoop As Integer = 0
        Dim iInnerLoop As Integer = 0
        Dim alClientCode As New ArrayList
        Dim alScripCode As New ArrayList
        Dim alScrip2ndDetail As New ArrayList
        Dim sCriteria As String
        Dim dBuyAvgRate As Double
        Dim dSellAvgRate As Double
        Dim dCurrenMktRate As Double
        Dim dBuyVal As Double
        Dim dSellVal As Double
        Dim lBuyQty As Long
        Dim lSellQty As Long
        Dim lNetQty As Long
        Dim dNetVal As Double
        Dim dTotMTMVP As Double
        Dim dTotMTMGL As Double
        Dim lTotBuyQty As Long
        Dim lTotSellQty As Long
        Dim lTotNetQty As Long
        Dim dTotBuyVal As Double
        Dim dTotSellVal As Double
        Dim dTotNetVal As Double
        Dim dMTMGL As Double
        Dim sExchange As String
        Dim sExchType As String
        Dim sScripName As String
        Dim lItemno As Long
        Dim sExch As String
        Dim sExchTyp As String
        Dim iLItemLoop As Integer
        Dim iRItemLoop As Integer
        Dim bAddFooter As Boolean
        Try

            ' Decided before the grid is cleared: a full rebuild or a first build into an empty
            ' grid needs new footer rows, while a partial update reuses the existing ones.
            bAddFooter = (sClientCode = "" Or lsvGrid.Items.Count = 0)
            sExchange = ""
            sExchType = ""
            sExch = ""
            sExchTyp = ""
            sScripName = ""

            ' 1st Criteria  i.e.Exchange
            '---------------------------
            If cmbExch.SelectedIndex > 0 Then
                ' Index 0 is ALL and leaves the filter empty; any other entry contributes its
                ' first letter, "N" for NSE or "B" for BSE.
                sExch = cmbExch.Text.Substring(0, 1)
            End If

            ' 2nd Criteria i.e.Exchange Type
            '------------------------------------
            If cmbExchType.SelectedIndex = 1 Then
                ' Follows the list built in cmbExch_SelectedIndexChanged; e.g. F+O at index 2
                ' filters on ExchType 'D'.
                sExchTyp = "C"
            ElseIf cmbExchType.SelectedIndex = 2 Then
                sExchTyp = "D"
            ElseIf cmbExchType.SelectedIndex = 3 Then
                sExchTyp = "U"
            End If

            ' 3rd Criteria i.e.Client
            '--------------------------
            If sClientCode = "" Then
                ' The client list already applies the exchange filters and the symbol combo, so
                ' only clients with matching trades are visited.
                alClientCode = ClientList(sExch, sExchTyp)
            Else
                alClientCode.Add(sClientCode)
            End If

            ' Only a full rebuild clears the grid, footer rows included; a call for one client
            ' keeps the rows already shown.
            If sClientCode = "" Then lsvGrid.Items.Clear()

            'For Client Code 
            '---------------
            For lItemno = 0 To alClientCode.Count - 1
                '--------------------------
                ' 4th Criteria i.e. ScripCode
                '---------------------------------
                If lScripCode = 0 Then
                    ' Per client, either the scrip codes that client traded under the current
                    ' filters or the single code passed in.
                    alScripCode = ScripListForClient(alClientCode.Item(lItemno), sExch, sExchTyp)
                Else
                    alScripCode.Add(lScripCode)
                End If

                For iInnerLoop = 0 To alScripCode.Count - 1
                    ' Both values are quoted as text in the filter, which picks this client's
                    ' trade rows for this scrip.
                    sCriteria = "ClientCode='" & alClientCode.Item(lItemno) & "'"
                    sCriteria &= " And ScripCode='" & alScripCode.Item(iInnerLoop) & "'"

                    dr = GetDataRow(g_DSTradesEquity, sCriteria)

                    'If the scrip is matched then it will transfer date from dr to row item 

                    For iLoop = 0 To dr.GetUpperBound(0)
                        sExchange = dr(iLoop).Item("Exch")
                        sExchType = dr(iLoop).Item("ExchType")
                        sScripName = Trim(dr(iLoop).Item("ScripName"))
                        lBuyQty = 0
                        dBuyAvgRate = 0
                        dSellVal = 0
                        dNetVal = 0
                        lSellQty = 0
                        dSellAvgRate = 0
                        dBuyVal = 0
                        lNetQty = 0
                        ' Sums consecutive rows whose ScripCode equals the current code. Buy rows
                        ' add to lBuyQty and, as Qty * Rate, to dSellVal, which fills the Buy
                        ' Value column; sell rows add to lSellQty and dBuyVal, which fills Sell
                        ' Value. Rows with any other BuySell text are passed over.
                        While dr(iLoop).Item("ScripCode") = alScripCode.Item(iInnerLoop)
                            If dr(iLoop).Item("BuySell").ToString.ToUpper = "B" Then
                                lBuyQty += dr(iLoop).Item("Qty")
                                dSellVal += dr(iLoop).Item("Qty") * dr(iLoop).Item("Rate")
                            ElseIf dr(iLoop).Item("BuySell").ToString.ToUpper = "S" Then
                                lSellQty += dr(iLoop).Item("Qty")
                                dBuyVal += dr(iLoop).Item("Qty") * dr(iLoop).Item("Rate")
                            End If

                            iLoop += 1
                            If iLoop > dr.GetUpperBound(0) Then Exit While
                        End While
                        ' Steps back one so the For loop's own increment lands on the first row
                        ' the While did not consume; without it that row would be skipped.
                        iLoop = iLoop - 1

                        'Calculating of Avg rate and net values
                        '----------------------------------------

                        dBuyAvgRate = IIf(lBuyQty = 0, 0, dSellVal / lBuyQty)
                        ' Each side's value is divided by its quantity, with 0 when that side has
                        ' no quantity; e.g. buys of 10 at 100 give 1000 / 10 = 100.
                        dSellAvgRate = IIf(lSellQty = 0, 0, dBuyVal / lSellQty)
                        ' Running totals over every row built in this call, used only when new
                        ' footer rows are added.
                        lTotBuyQty += lBuyQty
                        lTotSellQty += lSellQty
                        dTotBuyVal += dSellVal
                        dTotSellVal += dBuyVal

                        lNetQty = lBuyQty - lSellQty

                        'Insert Row In to listview
                        '--------------------------
                        Dim kItem As New ListViewItem
                        ' -1 appends a fresh row; the loop adds one subitem per column after the
                        ' first, since a new item already holds the first cell.
                        If iRowNo = -1 Then
                            For iLItemLoop = 0 To lsvGrid.Columns.Count - 2
                                kItem.SubItems.Add("")
                            Next iLItemLoop
                            lsvGrid.Items.AddRange(New ListViewItem() {kItem})
                        Else
                            If lsvGrid.Items.Count = iRowNo Then
                                For iRItemLoop = 0 To lsvGrid.Columns.Count - 2
                                    kItem.SubItems.Add("")
                                Next iRItemLoop
                                ' iRowNo - 2 puts the row just above the separator and totals
                                ' rows; e.g. 3 data rows plus 2 footer rows give 5 items, so
                                ' iRowNo 5 inserts at 3. The client and "name code" are also
                                ' appended to the combos without a duplicate check.
                                lsvGrid.Items.Insert(iRowNo - 2, kItem)
                                cmbClient.Items.Add(sClientCode)
                                cmbSymbol.Items.Add(sScripName & " " & lScripCode)
                            Else
                                ' Any other iRowNo reuses the existing item, so its cells are
                                ' overwritten in place.
                                kItem = lsvGrid.Items(iRowNo)
                            End If
                        End If
                        With lsvGrid
                            ' Any exchange code other than "N" is shown as BSE.
                            kItem.SubItems(.Columns.Item(m_Exch).Index).Text = IIf(sExchange = "N", "NSE", "BSE")
                            kItem.SubItems(.Columns.Item(m_ExchType).Index).Text = sExchType
                            kItem.SubItems(.Columns.Item(m_ClientCode).Index).Text = alClientCode.Item(lItemno)
                            kItem.SubItems(.Columns.Item(m_ScripCode).Index).Text = alScripCode.Item(iInnerLoop)
                            kItem.SubItems(.Columns.Item(m_ScripName).Index).Text = sScripName
                            kItem.SubItems(.Columns.Item(m_BuyQty).Index).Text = Format(lBuyQty, "#0")
                            kItem.SubItems(.Columns.Item(m_BuyValue).Index).Text = Format(dSellVal, "#,##0")
                            kItem.SubItems(.Columns.Item(m_AvgBuyRate).Index).Text = Format(dBuyAvgRate, "#,##0.00")
                            kItem.SubItems(.Columns.Item(m_SellQty).Index).Text = Format(lSellQty, "#0")
                            kItem.SubItems(.Columns.Item(m_SellValue).Index).Text = Format(dBuyVal, "#,##0")
                            kItem.SubItems(.Columns.Item(m_AvgSellRate).Index).Text = Format(dSellAvgRate, "#,##0.00")
                            kItem.SubItems(.Columns.Item(m_NetQty).Index).Text = Format(lNetQty, "#0")

                            lTotNetQty += (lBuyQty - lSellQty)
                            ' Net value is the Sell Value cell minus the Buy Value cell. Example:
                            ' buys of 10 at 100 and sells of 4 at 110 give Buy Value 1000, Sell
                            ' Value 440, Net Qty 6 and Net Val -560.
                            dNetVal = dBuyVal - dSellVal
                            dTotNetVal += dNetVal
                            kItem.SubItems(.Columns.Item(m_NetVal).Index).Text = Format(dNetVal, "#,##0")
                            ' A flat position shows 0 instead of dividing by zero; otherwise |Net
                            ' Val| / |Net Qty|, e.g. 560 / 6 = 93.33.
                            If (Math.Abs(lBuyQty - lSellQty) = 0) Then
                                kItem.SubItems(.Columns.Item(m_NetPrice).Index).Text = "0"
                            Else
                                kItem.SubItems(.Columns.Item(m_NetPrice).Index).Text = Format(Math.Abs(dNetVal) / Math.Abs(lBuyQty - lSellQty), "#0.00")
                            End If
                            ' The ticker lists are parallel: the position of the code in
                            ' g_arrTickerScripCode selects the entry in g_arrTickerDetail, whose
                            ' second comma field is the rate. A scrip without a ticker entry gets
                            ' rate 0 and is queued as "code|exch|type" for SendScripDetail.
                            If g_arrTickerScripCode.IndexOf(CInt(alScripCode.Item(iInnerLoop))) >= 0 Then
                                dCurrenMktRate = Split(g_arrTickerDetail(g_arrTickerScripCode.IndexOf(CInt(alScripCode.Item(iInnerLoop)))), ",")(1)
                                kItem.SubItems(.Columns.Item(m_CurrRate).Index).Text = Format(dCurrenMktRate, "#,##0.00")
                            Else
                                kItem.SubItems(.Columns.Item(m_CurrRate).Index).Text = "0"
                                dCurrenMktRate = 0
                                alScrip2ndDetail.Add(alScripCode.Item(iInnerLoop) & "|" & sExchange & "|" & sExchType)
                            End If

                            m_ArrSelectedScrip.Add(CStr(alScripCode.Item(iInnerLoop)))

                            'MTM-GL Calculating
                            '--------------------
                            dMTMGL = (dNetVal + lNetQty * dCurrenMktRate)
                            kItem.SubItems(.Columns.Item(m_MTMGL).Index).Text = Format(dMTMGL, "#,##0.00")
                            dTotMTMGL += dMTMGL


                            'MTMV-Positon
                            '----------------
                            kItem.SubItems(.Columns.Item(m_MTMVPos).Index).Text = Format(lNetQty * dCurrenMktRate, "#,##0.00").Trim
                            dTotMTMVP += lNetQty * dCurrenMktRate

                        End With

                    Next
                Next
            Next

            ' AddFooter runs after a full rebuild or a build into an empty grid. Partial updates
            ' must keep the two footer rows last for UpdateFooter to work.
            If bAddFooter Then
                'Putting Footer at the end of list view
                AddFooter(lTotBuyQty, lTotSellQty, dTotBuyVal, dTotSellVal, lTotNetQty, dTotNetVal, dTotMTMVP, dTotMTMGL)
            Else
                ' UpdateFooter re-sums every data row from its cell text, so its totals also cover
                ' rows not touched by this call.
                UpdateFooter()
            End If

            ' Called once per build with every scrip that had no ticker rate, so the list can be
            ' empty.
            SendScripDetail(alScrip2ndDetail)


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the two footer rows: a dashed separator, then the totals. UpdateFooter and
    ''' UpdatecurrentRate rely on them being the last two items. Their Tags (1 and 2) keep them last
    ''' when a column header sorts the grid (ListViewItemComparer).
    ''' </summary>
    Private Sub AddFooter(ByVal lBuyQty As Long, ByVal lSellQty As Long, ByVal dBuyVal As Double, ByVal dSellVal As Double, ByVal lNetQty As Long, ByVal dNetVal As Double, ByVal dMTMVPos As Double, ByVal dMTMPL As Double)
        Try
            Dim iLoop As Integer
            Dim kItem As New ListViewItem

            For iLoop = 0 To lsvGrid.Columns.Count - 2
                kItem.SubItems.Add("---------------")
            Next iLoop
            ' SubItems(0) is the item's own text, which the loop does not reach, so the first
            ' column gets its dashes separately.
            kItem.SubItems(0).Text = "---------------"
            kItem.Tag = 1
            lsvGrid.Items.AddRange(New ListViewItem() {kItem})

            kItem = New ListViewItem
            kItem.Tag = 2
            For iLoop = 0 To lsvGrid.Columns.Count - 2
                kItem.SubItems.Add("")
            Next iLoop
            lsvGrid.Items.AddRange(New ListViewItem() {kItem})
            With lsvGrid
                ' Quantities are written as plain numbers, values with thousands grouping and MTM
                ' totals with two decimals and no grouping.
                kItem.SubItems(.Columns.Item(m_BuyQty).Index).Text = lBuyQty
                kItem.SubItems(.Columns.Item(m_SellQty).Index).Text = lSellQty
                kItem.SubItems(.Columns.Item(m_BuyValue).Index).Text = Format(dBuyVal, "#,##0")
                kItem.SubItems(.Columns.Item(m_SellValue).Index).Text = Format(dSellVal, "#,##0")
                kItem.SubItems(.Columns.Item(m_NetQty).Index).Text = lNetQty
                kItem.SubItems(.Columns.Item(m_NetVal).Index).Text = Format(dNetVal, "#,##0")
                kItem.SubItems(.Columns.Item(m_MTMVPos).Index).Text = Format(dMTMVPos, "#0.00")
                kItem.SubItems(.Columns.Item(m_MTMGL).Index).Text = Format(dMTMPL, "#0.00")
            End With

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Re-sums every row except the last two by reading the cell text back into numbers, then
    ''' writes the totals into the last item. It depends on the separator and totals rows being the
    ''' last two items; a data row placed after them would be left out of the sums.
    ''' </summary>
    Private Sub UpdateFooter()
        Dim dTotNetVal As Double
        Dim dTotBuyVal As Double
        Dim dTotSellVal As Double
        Dim dTotMTMVP As Double
        Dim dTotMTMGL As Double
        Dim iRowLoop As Integer
        Dim kItem As ListViewItem
        Dim lTotBuyQty As Long
        Dim lTotSellQty As Long
        Dim lTotNetQty As Long

        Try

            kItem = New ListViewItem

            For iRowLoop = 0 To lsvGrid.Items.Count - 3
                With lsvGrid.Items(iRowLoop)
                    lTotBuyQty += CLng(.SubItems(lsvGrid.Columns(m_BuyQty).Index).Text)
                    lTotSellQty += CLng(.SubItems(lsvGrid.Columns(m_SellQty).Index).Text)
                    lTotNetQty += CLng(.SubItems(lsvGrid.Columns(m_NetQty).Index).Text)

                    dTotBuyVal += .SubItems(lsvGrid.Columns(m_BuyValue).Index).Text
                    dTotSellVal += .SubItems(lsvGrid.Columns(m_SellValue).Index).Text
                    dTotNetVal += .SubItems(lsvGrid.Columns(m_NetVal).Index).Text
                    dTotMTMVP += .SubItems(lsvGrid.Columns(m_MTMVPos).Index).Text
                    dTotMTMGL += .SubItems(lsvGrid.Columns(m_MTMGL).Index).Text

                End With

            Next iRowLoop

            ' Only the totals row is written; the separator row above it is left as it is.
            kItem = lsvGrid.Items(lsvGrid.Items.Count - 1)
            kItem.SubItems(lsvGrid.Columns(m_BuyQty).Index).Text = lTotBuyQty
            kItem.SubItems(lsvGrid.Columns(m_SellQty).Index).Text = lTotSellQty
            kItem.SubItems(lsvGrid.Columns(m_NetQty).Index).Text = lTotNetQty

            kItem.SubItems(lsvGrid.Columns(m_BuyValue).Index).Text = Format(dTotBuyVal, "#,##0")
            kItem.SubItems(lsvGrid.Columns(m_SellValue).Index).Text = Format(dTotSellVal, "#,##0")
            kItem.SubItems(lsvGrid.Columns(m_NetVal).Index).Text = Format(dTotNetVal, "#,##0")

            ' The MTM totals are written unformatted here, unlike the two-decimal format AddFooter
            ' uses.
            kItem.SubItems(lsvGrid.Columns(m_MTMVPos).Index).Text = dTotMTMVP
            kItem.SubItems(lsvGrid.Columns(m_MTMGL).Index).Text = dTotMTMGL

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' With the symbol combo on ALL it returns the distinct ScripCode values of this client's trade
    ''' rows under the exchange filters, in first-seen order. With a symbol chosen it returns only
    ''' the text after the last space of that entry, as a string, without checking that the client
    ''' traded it.
    ''' </summary>
    Private Function ScripListForClient(ByVal sClientCode As String, Optional ByVal sExch As String = "", Optional ByVal sExchType As String = "") As ArrayList
        Dim alScripList As New ArrayList
        Dim rowFilter As DataRow()
        Dim rowCount As Integer
        Dim sCriteria As String = ""
        rowCount = 0
        Try
            If cmbSymbol.SelectedIndex = 0 Then
                sCriteria = "ClientCode='" & sClientCode & "'"
                If sExch <> "" Then
                    sCriteria &= " AND Exch='" & sExch & "'"
                End If
                If sExchType <> "" Then
                    sCriteria &= " AND ExchType='" & sExchType & "'"
                End If
                rowFilter = GetDataRow(g_DSTradesEquity, sCriteria)

                For rowCount = 0 To rowFilter.GetUpperBound(0)
                    If alScripList.IndexOf(rowFilter(rowCount).Item("ScripCode")) < 0 Then
                        alScripList.Add(rowFilter(rowCount).Item("ScripCode"))
                    End If
                Next
            Else
                alScripList.Add(cmbSymbol.Text.Substring(cmbSymbol.Text.LastIndexOf(" ") + 1))
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return alScripList
    End Function

    ''' <summary>
    ''' With the client combo on ALL it returns the distinct ClientCode values of trade rows
    ''' matching the chosen symbol and exchange filters, in first-seen order; otherwise it returns
    ''' only the selected client.
    ''' </summary>
    Private Function ClientList(Optional ByVal sExch As String = "", Optional ByVal sExchType As String = "") As ArrayList
        Dim alClientList As New ArrayList
        Dim rowFilter As DataRow()
        Dim rowCount As Integer
        Dim sCriteria As String = ""
        rowCount = 0
        Try
            If cmbClient.SelectedIndex = 0 Then
                If cmbSymbol.SelectedIndex > 0 Then
                    ' The scrip code is the text after the last space, following the "name code"
                    ' entries built in AddScripName.
                    sCriteria = "ScripCode='" & cmbSymbol.Text.Substring(cmbSymbol.Text.LastIndexOf(" ") + 1) & "'"
                End If
                If sExch <> "" Then
                    sCriteria &= " AND Exch='" & sExch & "'"
                End If
                If sExchType <> "" Then
                    sCriteria &= " AND ExchType='" & sExchType & "'"
                End If
                ' Without a symbol clause the filter starts with " AND ", five characters that are
                ' cut off; e.g. " AND Exch='N'" becomes "Exch='N'".
                If sCriteria.IndexOf(" AND") = 0 Then
                    sCriteria = sCriteria.Substring(5)
                End If

                rowFilter = GetDataRow(g_DSTradesEquity, sCriteria)

                For rowCount = 0 To rowFilter.GetUpperBound(0)
                    If alClientList.IndexOf(rowFilter(rowCount).Item("ClientCode")) < 0 Then
                        alClientList.Add(rowFilter(rowCount).Item("ClientCode"))
                    End If
                Next
            Else
                alClientList.Add(cmbClient.Text)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return alClientList
    End Function

    Private Sub btnShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShow.Click
        Try
            ' Unlike Load, this passes no client code for any client type, so the whole grid is
            ' rebuilt from the current filters.
            CreateNetPosition()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Clicking a new column sorts it ascending; clicking the same column again toggles the order.
    ''' Header image 0 marks ascending and 1 descending, and every other header loses its image.
    ''' </summary>
    Private Sub lsvGrid_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsvGrid.ColumnClick
        Dim iLoop As Short
        Try
            If m_iSortColumn <> e.Column Then
                m_iSortColumn = e.Column
                lsvGrid.Sorting = SortOrder.Ascending
            Else
                If lsvGrid.Sorting = SortOrder.Ascending Then
                    lsvGrid.Sorting = SortOrder.Descending
                Else
                    lsvGrid.Sorting = SortOrder.Ascending
                End If
            End If

            lsvGrid.Sort()
            ' Setting ListViewItemSorter makes the ListView sort again with this comparer, which
            ' keeps the footer rows last by their Tags.
            lsvGrid.ListViewItemSorter = New ListViewItemComparer(e.Column, lsvGrid.Sorting)

            For iLoop = 0 To lsvGrid.Columns.Count - 1
                lsvGrid.Columns(iLoop).ImageIndex = -1
            Next

            If lsvGrid.Sorting = SortOrder.Ascending Then
                lsvGrid.Columns(e.Column).ImageIndex = 0
            Else
                lsvGrid.Columns(e.Column).ImageIndex = 1
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Updates the rows of one broadcast scrip. The key joins code, exchange and type, e.g. 500,
    ''' "N", "C" gives "500NC"; its position in alBCastScripCodes selects the matching entry in
    ''' alBCastdata. Returns True only when at least one grid row had that token.
    ''' </summary>
    Public Function UpdatecurrentRate(ByVal iScripCode As UInt32, ByVal Exch As Char, ByVal ExchType As Char) As Boolean
        Dim dMTMVP As Double
        Dim dMTMGL As Double
        Dim iIndex As Integer = -1
        Dim iLoop As Integer
        Dim iScrip As Long
        Dim dmnumberQTY As Double
        Dim BcastInfo As BcastData

        Try

            ' Off the UI thread the method runs itself again through Invoke, which waits for it;
            ' the inner run sets m_bReturnValue, and this outer run then returns that same value.
            If Me.InvokeRequired Then
                m_bReturnValue = False
                Dim d As New cUpdateCurrentRate(AddressOf UpdatecurrentRate)
                Me.Invoke(d, New Object() {iScripCode, Exch, ExchType})
            Else
                m_bReturnValue = False
                iLoop = 0

                iIndex = alBCastScripCodes.IndexOf(iScripCode & Exch & ExchType)
                If iIndex >= 0 Then
                    BcastInfo = alBCastdata(iIndex)

                    If Not (lsvGrid Is Nothing) Then
                        ' Stops before the separator and totals rows; rows whose scrip-code cell
                        ' is empty or not numeric are skipped.
                        For iLoop = 0 To lsvGrid.Items.Count - 3
                            With lsvGrid.Items(iLoop)
                                If IsNumeric(.SubItems(lsvGrid.Columns(m_ScripCode).Index).Text.Trim) Then
                                    If .SubItems(lsvGrid.Columns(m_ScripCode).Index).Text.Trim <> "" Then
                                        If CLng(.SubItems(lsvGrid.Columns(m_ScripCode).Index).Text) = BcastInfo.Token Then
                                            .SubItems(lsvGrid.Columns(m_CurrRate).Index).Text = Format(BcastInfo.LastRate, "#0.00")
                                            ' Net Qty and Net Val are read back from their cells,
                                            ' then MTMV Pos = net qty * last rate and MTM GL = net
                                            ' value + that product, the same formulas
                                            ' CreateNetPosition uses.
                                            iScrip = CLng(TextToDouble(.SubItems(lsvGrid.Columns(m_NetQty).Index).Text))
                                            .SubItems(lsvGrid.Columns(m_MTMVPos).Index).Text = Format(iScrip * BcastInfo.LastRate, "#0.00")
                                            dmnumberQTY = TextToDouble(.SubItems(lsvGrid.Columns(m_NetVal).Index).Text)
                                            .SubItems(lsvGrid.Columns(m_MTMGL).Index).Text = Format(dmnumberQTY + iScrip * BcastInfo.LastRate, "#0.00")

                                            m_bReturnValue = True
                                        End If
                                        ' Summed for every numeric row, matched or not, so the
                                        ' footer reflects the whole grid.
                                        dMTMVP += .SubItems(lsvGrid.Columns(m_MTMVPos).Index).Text
                                        dMTMGL += .SubItems(lsvGrid.Columns(m_MTMGL).Index).Text
                                    End If
                                End If
                            End With
                        Next
                        ' Only the MTM totals of the last row change; its quantity and value
                        ' totals stay as they were.
                        With lsvGrid.Items(lsvGrid.Items.Count - 1)
                            .SubItems(lsvGrid.Columns(m_MTMVPos).Index).Text = dMTMVP
                            .SubItems(lsvGrid.Columns(m_MTMGL).Index).Text = dMTMGL
                        End With
                    End If
                Else
                    ' An unknown key leaves the grid untouched and the result False.
                    Exit Function
                End If

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return m_bReturnValue
    End Function

    Private Sub mnuSizeToFit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSizeToFit.Click
        Try
            Dim Ncol As ColumnHeader
            For Each Ncol In lsvGrid.Columns
                ' A width of -1 sizes each column to its longest item text.
                Ncol.Width = -1
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens an order window prefilled to close the focused row's position: the opposite side, the
    ''' absolute Net Qty as quantity, and scrip details from g_DSScripMaster.
    ''' </summary>
    Private Sub mnuSquareOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSquareOff.Click
        Dim dFOPrice As Double = 0
        Dim kSide As Short = 0

        Dim iTradeQty As Integer
        Dim sCriteria As String = ""
        Dim drGetRecords() As DataRow

        Dim sScripName As String = ""
        Dim sSeries As String = ""
        Dim sInstType As String = ""
        Dim sWireCat As String
        Dim sOptType As String = ""
        Dim lExpDate As String = ""
        Dim lStrikePrice As Integer = 0
        Dim sExchange1 As String = ""
        Dim sExchangeType As String = ""
        Dim sPropFlag As String = "N"

        Dim sTrade_ClientID As String

        Try
            sTrade_ClientID = ""

            If Not GlobalParam.AppLoginStatus Then Return

            Try
                ' A missing focused item throws here, and the inner handler turns that into a
                ' quiet exit.
                If lsvGrid.FocusedItem.Index < 0 Then Exit Sub
            Catch ex As Exception
                Exit Sub
            End Try

            With lsvGrid.Items(lsvGrid.FocusedItem.Index)
                sTrade_ClientID = .SubItems(lsvGrid.Columns(m_ClientCode).Index).Text
                iTradeQty = Math.Abs(TextToDouble(.SubItems(lsvGrid.Columns(m_NetQty).Index).Text))
                ' A row with Net Qty 0 has nothing to close, so the user is told and no window
                ' opens.
                If .SubItems(lsvGrid.Columns(m_NetQty).Index).Text = 0 Then
                    'No squareoff possible
                    MsgBox("You can squareOff only open positions.", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If

                ' The first scrip-master row for the code supplies the details; when none is found
                ' the exchange stays empty and neither order window opens.
                sCriteria = "ScripCode='" & .SubItems(lsvGrid.Columns(m_ScripCode).Index).Text & "'"
                drGetRecords = GetDataRow(g_DSScripMaster, sCriteria)

                If drGetRecords.GetUpperBound(0) >= 0 Then
                    sExchange1 = drGetRecords(0).Item("Exch")
                    sExchangeType = drGetRecords(0).Item("ExchType")
                    sWireCat = drGetRecords(0).Item("WireCat")
                    sScripName = drGetRecords(0).Item("Name")
                    sSeries = drGetRecords(0).Item("Series")
                    sInstType = getInstrumentType(.SubItems(lsvGrid.Columns(m_ScripCode).Index).Text)
                    sOptType = drGetRecords(0).Item("CPType")
                    lExpDate = Format(SecondsFrom1980ToDt(drGetRecords(0).Item("Expiry")), "dd/MMM/yyyy")
                    lStrikePrice = drGetRecords(0).Item("StrikeRate")
                End If


                ' Only for client type 6 with the proprietary ID is the flag "Y"; every other case
                ' passes "N".
                If GlobalParam.iClientType = 6 And sTrade_ClientID = g_PropriteryID Then 'prop open positon flag 
                    sPropFlag = "Y"
                End If

                ' A long position (Net Qty above 0) gives kSide 1 and a SELL price lookup; a short
                ' one keeps 0 and uses BUY.
                If .SubItems(lsvGrid.Columns(m_NetQty).Index).Text > 0 Then kSide = 1

                dFOPrice = getCurrentRate(.SubItems(lsvGrid.Columns(m_ScripCode).Index).Text, IIf(kSide = 0, OrderBuySell.BUY, OrderBuySell.SELL), sExchange1, sExchangeType)

                ' The exchange from the scrip master picks the window: "N" or "B" opens the equity
                ' and derivative window, "M" the commodity one, and any other code does nothing.
                If sExchange1 = "N" Or sExchange1 = "B" Then
                    OpenOrderWindowODIN_EQ_Deriv_Curr(0, kSide, .SubItems(lsvGrid.Columns(m_Exch).Index).Text, .SubItems(lsvGrid.Columns(m_ExchType).Index).Text, .SubItems(lsvGrid.Columns(m_ScripCode).Index).Text, sScripName, sSeries, .SubItems(lsvGrid.Columns(m_CurrRate).Index).Text, dFOPrice, iTradeQty, 0, False, sTrade_ClientID, 0, False, True, sInstType, lExpDate, lStrikePrice, sOptType, 0, 0, 0, 0, False, 0, True, sPropFlag, 0, sWireCat, "D", False, False, False, False)
                ElseIf sExchange1 = "M" Then
                    OpenOrderWindowForCommodity(0, kSide, .SubItems(lsvGrid.Columns(m_Exch).Index).Text, .SubItems(lsvGrid.Columns(m_ExchType).Index).Text, .SubItems(lsvGrid.Columns(m_ScripCode).Index).Text, sScripName, .SubItems(lsvGrid.Columns(m_CurrRate).Index).Text, dFOPrice, iTradeQty, 0, False, sTrade_ClientID, 0, True, lExpDate, 0, 0, 0, 0, False, 0, True, sPropFlag, 0, "D", False, False, Custom.OrderValidity.Day, GetDate(), False)
                End If

            End With

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds tab-separated text, the header line and then one line per item, footer rows included,
    ''' with a tab after every cell.
    ''' </summary>
    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        Dim Ncol As ColumnHeader
        Dim sText As String
        Dim iCC As Integer, iRc As Integer

        Try
            sText = ""
            For Each Ncol In lsvGrid.Columns
                sText = sText & Ncol.Text
                sText = sText & vbTab
            Next
            For iRc = 0 To lsvGrid.Items.Count - 1
                sText = sText & vbCrLf
                For iCC = 0 To lsvGrid.Columns.Count - 1
                    sText = sText & lsvGrid.Items(iRc).SubItems(iCC).Text
                    sText = sText & vbTab
                Next
            Next

            My.Computer.Clipboard.SetText(sText)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGrid.Click
        Try
            mnuGrid.Checked = Not mnuGrid.Checked
            lsvGrid.GridLines = Not lsvGrid.GridLines
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the same tab-separated text as Copy to the chosen file; the .xls filter only sets the
    ''' offered extension.
    ''' </summary>
    Private Sub mnuSaveToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveToFile.Click
        Dim Ncol As ColumnHeader
        Dim sText As String
        Dim iCC As Integer, iRc As Integer

        Try
            With SaveFileDialog1

                .Filter = "Excel (*.xls)|*.xls"

                If .ShowDialog() = Windows.Forms.DialogResult.OK Then

                    sText = ""
                    For Each Ncol In lsvGrid.Columns
                        sText = sText & Ncol.Text
                        sText = sText & vbTab
                    Next
                    For iRc = 0 To lsvGrid.Items.Count - 1
                        sText = sText & vbCrLf
                        For iCC = 0 To lsvGrid.Columns.Count - 1
                            sText = sText & lsvGrid.Items(iRc).SubItems(iCC).Text
                            sText = sText & vbTab
                        Next
                    Next

                    WriteToFile(.FileName, sText, True)
                End If

            End With

        Catch ex As Exception
            ErrorLog(ex.StackTrace(), ex.ToString)
        End Try
    End Sub

    Private Sub mnuRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefresh.Click
        Dim sClientcode As String = ""
        Dim iColumnIndex As Integer = 0
        Try

            ' For PropFutureOption the request always uses g_ClientCode; otherwise the client of
            ' the focused row is used, and a missing focused item raises an exception that is
            ' logged.
            iColumnIndex = lsvGrid.Columns(m_ClientCode).Index
            If GlobalParam.iClientType = ClientType.PropFutureOption Then
                RequestForOrderAndTrade(g_ClientCode, False)
            Else
                If lsvGrid.Items.Count <= 0 Then Exit Sub
                sClientcode = lsvGrid.FocusedItem.SubItems(iColumnIndex).Text

                RequestForOrderAndTrade(sClientcode, False)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuRefreshAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefreshAll.Click
        Try
            ' The item stays disabled while the request runs and is enabled again on both the
            ' normal and the error path.
            mnuRefreshAll.Enabled = False
            RequestOrderForAllClient()
            mnuRefreshAll.Enabled = True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            mnuRefreshAll.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Saves the layout in the form ResetColumns reads: ColumnName lists the keys in collection
    ''' order and ColumnValues holds one "name|width|displayIndex" entry per column.
    ''' </summary>
    Private Sub lsvGrid_ColumnReordered(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnReorderedEventArgs) Handles lsvGrid.ColumnReordered
        Dim iCounter As Integer
        Dim IndexOfChangedColumn As Integer
        Dim sColWidth As String
        Dim ColumnNames As String
        Dim objWindowColListIntg As ReportWinSetting
        Try

            objWindowColListIntg = New ReportWinSetting()
            IndexOfChangedColumn = -1
            ColumnNames = ""
            sColWidth = ""
            objWindowColListIntg.ClientCode = g_OrderRequestCode
            objWindowColListIntg.ReportWin = ReportWinType.OdinIntegNetPosition

            For iCounter = 0 To lsvGrid.Columns.Count - 1
                ColumnNames = ColumnNames & lsvGrid.Columns(iCounter).Name & ","
                sColWidth = sColWidth & lsvGrid.Columns(iCounter).Name _
                    & "|" & lsvGrid.Columns(iCounter).Width & "|"
                ' This event is raised before DisplayIndex values change, so the moved column is
                ' stored with NewDisplayIndex. Columns between its old and new places are stored
                ' one place toward its old place.
                If e.Header.Name = lsvGrid.Columns(iCounter).Name Then
                    sColWidth = sColWidth & e.NewDisplayIndex & ","
                    If e.NewDisplayIndex > e.OldDisplayIndex Then
                        IndexOfChangedColumn = e.NewDisplayIndex
                    End If
                Else
                    ' Example: moving a column from display 2 to 5 stores it at 5 and the columns
                    ' now at 3, 4 and 5 at 2, 3 and 4; moving one from 5 to 2 stores those at 2, 3
                    ' and 4 as 3, 4 and 5.
                    If e.NewDisplayIndex > e.OldDisplayIndex And lsvGrid.Columns(iCounter).DisplayIndex > e.OldDisplayIndex And lsvGrid.Columns(iCounter).DisplayIndex <= e.NewDisplayIndex Then
                        sColWidth = sColWidth & (lsvGrid.Columns(iCounter).DisplayIndex - 1) & ","
                    ElseIf e.NewDisplayIndex < e.OldDisplayIndex And lsvGrid.Columns(iCounter).DisplayIndex >= e.NewDisplayIndex And lsvGrid.Columns(iCounter).DisplayIndex < e.OldDisplayIndex Then
                        sColWidth = sColWidth & (lsvGrid.Columns(iCounter).DisplayIndex + 1) & ","
                    Else
                        sColWidth = sColWidth & lsvGrid.Columns(iCounter).DisplayIndex & ","
                    End If
                End If
            Next
            ' The trailing comma of both lists is cut off, and nothing is saved when the grid has
            ' no columns.
            If ColumnNames.Trim <> "" Then
                ColumnNames = ColumnNames.Substring(0, ColumnNames.Length - 1)
                sColWidth = sColWidth.Substring(0, sColWidth.Length - 1)

                objWindowColListIntg.ColumnName = ColumnNames
                objWindowColListIntg.ColumnValues = sColWidth
                GroupHandler.setReportWinSetting(objWindowColListIntg)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
