' Shows a per-client surveillance summary for the user in gEmpId. BindGrid calls GetClientData,
' which downloads three compressed data sets from the web service: clients with their scrip rates,
' start-of-day holdings, and today's trades. For each client it calls CalculateSingle, which
' rebuilds the shared table dtClientScripSingle in DsClientScrip with one row of real-time figures
' per scrip, and the results are summed into one row per client. BindGrid then filters those rows
' by the ALB and M2M boxes, fills the grid and colours the risk cells. Double-clicking a row
' re-runs CalculateSingle for that client and lists its scrips in objFmrScripwise. Which grid
' columns are shown is kept in Sett.dat through the checked list.
Option Explicit On

Public Class frmMain
    ''' <summary>
    ''' Delegate that CalcDisplay uses to call itself again on the UI thread when it is invoked from
    ''' another thread.
    ''' </summary>
    Private Delegate Sub cCalcDisplay(ByVal sMsg As String)
    Dim arrClients() As String

    Dim byteDs() As Byte
    ''' <summary>
    ''' Each of these is passed as the second argument to DecompressDataSet together with its
    ''' matching data set. BindGrid resets iDsClients to 0 before each bind.
    ''' </summary>
    Dim iDsClients As Integer
    Dim iDsTrades As Integer
    Dim iDsScrip As Integer
    Dim iDsBOD As Integer
    Dim iDsGroups As Integer


    ''' <summary>
    ''' Grid column indexes stay 0 until CreateGrid sets them to 1 through 24. BindGrid and
    ''' Grid_DblClick both read them, so CreateGrid has to run before any cell is written by index.
    ''' </summary>
    Dim colClientCode As Integer
    Dim colGroup As Integer
    Dim colALB As Integer

    Dim colGHV As Integer
    Dim colZHV As Integer
    Dim colSPAN As Integer
    Dim colNetworth As Integer

    Dim colRTALB As Integer
    Dim colRTGHV As Integer
    Dim colRTThv As Integer

    Dim colAGHvc As Integer
    Dim colRTNetworth As Integer
    Dim colBuyVal As Integer
    Dim colSellVal As Integer
    Dim colNetVal As Integer

    Dim colRTSpan As Integer
    Dim colOptPrem As Integer
    Dim colOPTSpanMrg As Integer

    Dim colOPTM2M As Integer
    Dim colM2M As Integer
    Dim colM2Mp As Integer

    Dim colNvalTimes As Integer
    Dim colGHVC As Integer
    Dim colRecePay As Integer

    ''' <summary>
    ''' Holds the formulas that CalculateSingle applies to each scrip: M2M, real-time ALB, GHV and
    ''' THV, span, option premium, option span and option M2M.
    ''' </summary>
    Dim Calc As New CalculateData

    ''' <summary>
    ''' The setter writes the same value to gEmpId and gEmpName. gEmpId is the key that
    ''' GetClientData sends to every web service call.
    ''' </summary>
    Public Property UserID() As String
        Get
            Return gEmpId
        End Get
        Set(ByVal Value As String)
            gEmpId = Value
            gEmpName = gEmpId
        End Set
    End Property
    ''' <summary>
    ''' Each click downloads all the data again and rebuilds the grid from scratch.
    ''' </summary>
    Private Sub btnBind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBind.Click
        BindGrid()
    End Sub
    ''' <summary>
    ''' Saves the checked state of the columns to Sett.dat. It then replaces the global objFrmMain
    ''' with a new instance, so that reference no longer points at the disposed form.
    ''' </summary>
    Private Sub frmMain_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Try
            SaveGridSettings()
            objFrmMain = New frmMain
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly, Nothing)
        End Try
    End Sub
    Private Sub frmMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.Escape Then

            End If
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' True only while frmMain_Load runs. During that time the ItemCheck handler ignores the check
    ''' changes that DefaultGridSetting makes while it fills the list from Sett.dat.
    ''' </summary>
    Private bFormLoad As Boolean
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            bFormLoad = True
            Me.Show()
            Me.Text = "Survelliance : Clientwise Summary"
            lbStatus.Text = ""

            ' Index 0 selects the first comparison operator in each combo. BindGrid puts the
            ' selected text between the column name and the typed value.
            comALB.SelectedIndex = 0
            ComM2M.SelectedIndex = 0
            comNval.SelectedIndex = 0
            ' Fits the grid to the form's current size before any data arrives.
            frmMain_Resize(sender, e)
            ' Loads the column list and its check states from Sett.dat. CreateGrid later reads
            ' these states to hide columns, so this has to run before the first bind.
            DefaultGridSetting()
            bFormLoad = False
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly, Nothing)

        End Try
    End Sub
    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            ' Resizes only when more than 50 pixels are left, keeping a 40 pixel bottom margin.
            ' With Height 600 and Grid.Top 100, the grid becomes 460 high.
            If Me.Height - Grid.Top > 50 Then
                Grid.Height = Me.Height - Grid.Top - 40
            End If

            If Me.Width - Grid.Left > 50 Then
                Grid.Width = Me.Width - Grid.Left - 10
            End If
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the scrip-wise form with one row per scrip of the double-clicked client. Which rows
    ''' and columns appear depends on the column that was clicked.
    ''' </summary>
    Private Sub Grid_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid.DoubleClick
        Try
            If Not objFmrScripwise.IsDisposed Then objFmrScripwise.Show()
            If Grid Is Nothing Then
                Exit Sub
            End If
            With objFmrScripwise
                .gridInfo.Clear()
                .gridInfo.AllowEditing = False
                ' Column 0 is the fixed row-header column, kept 1 pixel wide. Columns 1 to 17 hold
                ' the data.
                .gridInfo.Cols.Count = 18
                .gridInfo.Rows(0).Item(1) = "ClientCode"
                .gridInfo.Rows(0).Item(2) = "ScripName"
                .gridInfo.Rows(0).Item(3) = "BODQty"
                .gridInfo.Rows(0).Item(4) = "Buy"
                .gridInfo.Rows(0).Item(5) = "Sell"
                .gridInfo.Rows(0).Item(6) = "Net"
                .gridInfo.Rows(0).Item(7) = "M2M"
                .gridInfo.Rows(0).Item(8) = "Calc"
                .gridInfo.Rows(0).Item(9) = "BseCode"
                .gridInfo.Rows(0).Item(10) = "NseCode"
                .gridInfo.Rows(0).Item(11) = "RTALB"
                .gridInfo.Rows(0).Item(12) = "RTGHV"
                .gridInfo.Rows(0).Item(13) = "RTTHV"
                .gridInfo.Rows(0).Item(14) = "RTSpan"
                .gridInfo.Rows(0).Item(15) = "RTOptPrem"
                .gridInfo.Rows(0).Item(16) = "RTOptSp"
                .gridInfo.Rows(0).Item(17) = "RTOptM2M"
                .gridInfo.Cols(0).Width = 1
                .gridInfo.Cols(1).Width = 80
                .gridInfo.Cols(2).Width = 100
                .gridInfo.Cols(3).Width = 50
                .gridInfo.Cols(4).Width = 50
                .gridInfo.Cols(5).Width = 50
                .gridInfo.Cols(6).Width = 50
                .gridInfo.Cols(7).Width = 50
                .gridInfo.Cols(8).Width = 50
                .gridInfo.Cols(9).Width = 50
                .gridInfo.Cols(10).Width = 50
                .gridInfo.Cols(11).Width = 50
                .gridInfo.Cols(12).Width = 50
                .gridInfo.Cols(13).Width = 50
                .gridInfo.Cols(14).Width = 50
                .gridInfo.Cols(15).Width = 50
                .gridInfo.Cols(16).Width = 50
                .gridInfo.Cols(17).Width = 50

                .gridInfo.Cols.Frozen = 1
                .gridInfo.Cols(11).Width = 0
                .gridInfo.Cols(11).Visible = True
                .gridInfo.Cols(12).Visible = True
                .gridInfo.Cols(13).Visible = True
                .gridInfo.Cols(14).Visible = True
                .gridInfo.Cols(15).Visible = True
                .gridInfo.Cols(16).Visible = True
                .gridInfo.Cols(17).Visible = True
                Dim i As Integer = 0
                Dim dsRowCS() As DataRow
                Dim sExch As String = ""
                ' Clicking a buy, sell or net value column lists only rows with Exch C and shows
                ' the ALB, GHV and THV columns. Clicking a span or option column lists only Exch D
                ' rows and shows the option columns instead. Any other column leaves sExch empty,
                ' so Select returns every row and all seven real-time columns stay visible.
                If Grid.Col = colBuyVal Or Grid.Col = colSellVal Or Grid.Col = colNetVal Then
                    sExch &= " Exch='C' "
                    .gridInfo.Cols(11).Visible = True
                    .gridInfo.Cols(12).Visible = True
                    .gridInfo.Cols(13).Visible = True

                    .gridInfo.Cols(14).Visible = False
                    .gridInfo.Cols(15).Visible = False
                    .gridInfo.Cols(16).Visible = False
                    .gridInfo.Cols(17).Visible = False
                ElseIf Grid.Col = colRTSpan Or Grid.Col = colOPTM2M Or Grid.Col = colOptPrem Or Grid.Col = colOPTSpanMrg Then
                    sExch &= " Exch='D' "
                    .gridInfo.Cols(11).Visible = False
                    .gridInfo.Cols(12).Visible = False
                    .gridInfo.Cols(13).Visible = False

                    .gridInfo.Cols(14).Visible = True
                    .gridInfo.Cols(15).Visible = True
                    .gridInfo.Cols(16).Visible = True
                    .gridInfo.Cols(17).Visible = True
                End If

                ' Column 1 is the client code column. This rebuilds dtClientScripSingle for that
                ' client alone, using the data sets loaded by the last GetClientData call.
                CalculateSingle(Grid.Item(Grid.Row, 1))
                dsRowCS = DsClientScrip.Tables("dtClientScripSingle").Select(sExch)
                ' One header row plus one row per match. With no matches UBound is -1, so only the
                ' header row is left.
                .gridInfo.Rows.Count = UBound(dsRowCS) + 2
                If UBound(dsRowCS) >= 0 Then
                    For i = 0 To UBound(dsRowCS)
                        Dim dr As DataRow = dsRowCS(i)
                        objFmrScripwise.gridInfo.Rows(i + 1).Item(1) = dr("ClientCode")
                        objFmrScripwise.gridInfo.Rows(i + 1).Item(2) = dr("ScripName")
                        objFmrScripwise.gridInfo.Rows(i + 1).Item(3) = dr("BodQty")
                        objFmrScripwise.gridInfo.Rows(i + 1).Item(4) = dr("Buy")
                        objFmrScripwise.gridInfo.Rows(i + 1).Item(5) = dr("Sell")
                        objFmrScripwise.gridInfo.Rows(i + 1).Item(6) = dr("Net")
                        ' The "######0.00" pattern always prints two decimals and at least one
                        ' integer digit. For example, 1234.5 becomes "1234.50" and 0.4 becomes
                        ' "0.40".
                        objFmrScripwise.gridInfo.Rows(i + 1).Item(7) = Format(CDbl(dr("M2M")), "######0.00")
                        objFmrScripwise.gridInfo.Rows(i + 1).Item(8) = dr("Calc")
                        objFmrScripwise.gridInfo.Rows(i + 1).Item(9) = dr("BseCode")
                        objFmrScripwise.gridInfo.Rows(i + 1).Item(10) = dr("NseCode")
                        objFmrScripwise.gridInfo.Rows(i + 1).Item(11) = Format(CDbl(dr("RTALB")), "######0.00")
                        objFmrScripwise.gridInfo.Rows(i + 1).Item(12) = Format(CDbl(dr("RTGHV")), "######0.00")
                        objFmrScripwise.gridInfo.Rows(i + 1).Item(13) = Format(CDbl(dr("RTTHV")), "######0.00")
                        ' A DBNull value is shown as "0.00" instead of being passed to CDbl, which
                        ' would fail on it.
                        objFmrScripwise.gridInfo.Rows(i + 1).Item(14) = IIf(IsDBNull(dr("RTSpan")), "0.00", Format(CDbl(dr("RTSpan")), "######0.00"))
                        objFmrScripwise.gridInfo.Rows(i + 1).Item(15) = IIf(IsDBNull(dr("RTOPTPrem")), "0.00", Format(CDbl(dr("RTOPTPrem")), "######0.00"))
                        objFmrScripwise.gridInfo.Rows(i + 1).Item(16) = IIf(IsDBNull(dr("RTOPTSp")), "0.00", Format(CDbl(dr("RTOPTSp")), "######0.00"))
                        objFmrScripwise.gridInfo.Rows(i + 1).Item(17) = IIf(IsDBNull(dr("RTOPTM2M")), "0.00", Format(CDbl(dr("RTOPTM2M")), "######0.00"))
                    Next
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the client summary grid. Each call first adds its named cell styles, then fetches and
    ''' computes the data, applies the typed filters, writes one formatted row per client and marks
    ''' rows that cross the net value, networth or M2M thresholds.
    ''' </summary>
    Private Sub BindGrid()
        Try
            Dim fnt As New Font("Verdhana", "8", FontStyle.Bold, GraphicsUnit.Point)
            Dim cs As C1.Win.C1FlexGrid.CellStyle = Grid.Styles.Add("styWhite")
            Dim cs1 As C1.Win.C1FlexGrid.CellStyle = Grid.Styles.Add("styRed")
            Dim cs2 As C1.Win.C1FlexGrid.CellStyle = Grid.Styles.Add("styBrown")
            Dim cs3 As C1.Win.C1FlexGrid.CellStyle = Grid.Styles.Add("styLightBlue")
            Dim cs4 As C1.Win.C1FlexGrid.CellStyle = Grid.Styles.Add("styYellow")
            Dim csHead As C1.Win.C1FlexGrid.CellStyle = Grid.Styles.Add("styBold")
            cs.ForeColor = Color.White
            cs.BackColor = Color.Red

            cs1.BackColor = Color.Red
            cs2.BackColor = Color.Brown
            cs3.BackColor = Color.LightBlue
            cs4.BackColor = Color.Yellow

            csHead.Font = fnt

            ' This returns an empty DataSet when any download failed. The check on Tables.Count
            ' below then ends the bind without touching the grid.
            Dim dsTemp As DataSet = GetClientData()


            Dim rowFilterTemp As String
            lbInfo.Text = "Getting data......"
            If dsTemp.Tables.Count <= 0 Then
                Exit Sub
            End If
            lbInfo.Text = "Binding Started"
            Application.DoEvents()

            ' This must come before the loops below, because it assigns the column indexes and
            ' hides the unchecked columns.
            CreateGrid()

            iDsClients = 0
            rowFilterTemp = "1 = 1"

            Dim x As Integer
            Dim iClient As Integer
            ' Applies the bold header style to row 0 across columns 0 to 24, since colNvalTimes is
            ' the highest column index.
            For x = 0 To colNvalTimes
                Grid.SetCellStyle(0, x, csHead)
            Next

            ' The "1 = 1" seed lets every clause start with AND. For example, with ">" chosen and
            ' 1000 typed, the filter becomes "1 = 1 AND Real_ALB > 1000". The typed text goes in
            ' unchanged, so non-numeric text makes Select raise an error, which is shown by the
            ' generic handler.
            If txtALB.Text.Trim <> "" Then
                rowFilterTemp = rowFilterTemp & " AND Real_ALB " & comALB.SelectedItem.ToString.Trim & " " & txtALB.Text.Trim & " "
            End If
            If txtM2M.Text.Trim <> "" Then
                rowFilterTemp = rowFilterTemp & " AND M2M " & ComM2M.SelectedItem.ToString.Trim & " " & txtM2M.Text.Trim & " "
            End If

            Dim dsRow() As DataRow = dsTemp.Tables("dtClient").Select(rowFilterTemp)
            If UBound(dsRow) < 0 Then
                MsgBox("No records found.....", MsgBoxStyle.Information, Nothing)
                Exit Sub
            Else
                ' Sets one header row, one row per matching client and one trailing empty row.
                ' Three clients give 5 rows, with rows 1 to 3 filled.
                Grid.Rows.Count = UBound(dsRow) + 3
            End If

            ProBar.Visible = True
            ProBar.Minimum = 0
            ProBar.Value = 0
            ProBar.Maximum = Grid.Rows.Count

            For iClient = 0 To UBound(dsRow)
                ProBar.Value = ProBar.Value + 1
                Dim drClient As DataRow = dsRow(iClient)


                Grid.Rows(iClient + 1).Item(colClientCode) = drClient("ClientCode")
                Grid.Rows(iClient + 1).Item(colGroup) = drClient("Group")
                Grid.Rows(iClient + 1).Item(colALB) = Format(CDbl(drClient("ALB")), "######0.00")
                Grid.Rows(iClient + 1).Item(colGHV) = Format(CDbl(drClient("GHV")), "######0.00")
                Grid.Rows(iClient + 1).Item(colZHV) = Format(CDbl(drClient("ZHV")), "######0.00")
                Grid.Rows(iClient + 1).Item(colSPAN) = Format(CDbl(drClient("SPAN")), "######0.00")
                Grid.Rows(iClient + 1).Item(colNetworth) = Format(CDbl(drClient("NETWORTH")), "######0.00")
                ' When the trimmed GHVC text equals this fixed code, the cell shows "Cr".
                ' Otherwise it shows the raw value without formatting.
                Grid.Rows(iClient + 1).Item(colGHVC) = IIf(drClient("GHVC").ToString.Trim = "123456", "Cr", drClient("GHVC"))
                Grid.Rows(iClient + 1).Item(colRecePay) = Format(CDbl(drClient("RecePay")), "######0.00")
                Grid.Rows(iClient + 1).Item(colRTALB) = Format(CDbl(drClient("Real_ALB")), "######0.00")
                Grid.Rows(iClient + 1).Item(colRTGHV) = Format(CDbl(drClient("Real_GHV")), "######0.00")
                Grid.Rows(iClient + 1).Item(colRTThv) = Format(CDbl(drClient("Real_THV")), "######0.00")
                Grid.Rows(iClient + 1).Item(colAGHvc) = Format(CDbl(drClient("Real_AGHVC")), "######0.00")
                Grid.Rows(iClient + 1).Item(colRTNetworth) = Format(CDbl(drClient("Real_Networth")), "######0.00")
                Grid.Rows(iClient + 1).Item(colBuyVal) = Format(CDbl(drClient("BuyValue")), "######0.00")
                Grid.Rows(iClient + 1).Item(colSellVal) = Format(CDbl(drClient("SellValue")), "######0.00")
                Grid.Rows(iClient + 1).Item(colNetVal) = Format(CDbl(drClient("NetValue")), "######0.00")
                Grid.Rows(iClient + 1).Item(colRTSpan) = Format(CDbl(drClient("Real_Span")), "######0.00")
                Grid.Rows(iClient + 1).Item(colOptPrem) = Format(CDbl(drClient("OPT Prem")), "######0.00")
                Grid.Rows(iClient + 1).Item(colOPTSpanMrg) = Format(CDbl(drClient("OPT SpanMrg")), "######0.00")
                Grid.Rows(iClient + 1).Item(colOPTM2M) = Format(CDbl(drClient("OPT M2M")), "######0.00")
                Grid.Rows(iClient + 1).Item(colM2M) = Format(CDbl(drClient("M2M")), "######0.00")
                Grid.Rows(iClient + 1).Item(colM2Mp) = Format(CDbl(drClient("M2M %")), "######0.00")
                Grid.Rows(iClient + 1).Item(colNvalTimes) = Format(CDbl(drClient("Nvalue_Times")), "######0.00")
                ' Marks the client code red when the absolute net traded value is more than eight
                ' times the absolute networth. NetValue 900 against NETWORTH 100 is marked, since
                ' 900 > 800. A NetValue of zero is never marked.
                If Math.Abs(CDbl(drClient("NetValue"))) > 8 * Math.Abs(CDbl(drClient("NETWORTH"))) And CDbl(drClient("NetValue")) <> 0 Then
                    Grid.SetCellStyle(iClient + 1, colClientCode, cs1)
                End If
                ' Marks networth brown when it is negative and the client traded at least once
                ' today on either side.
                If CDbl(drClient("NETWORTH")) < 0 And (CDbl(drClient("BuyValue")) <> 0 Or CDbl(drClient("SellValue")) <> 0) Then
                    Grid.SetCellStyle(iClient + 1, colNetworth, cs2)

                End If
                ' Marks M2M yellow when the loss is larger than half the absolute networth. With
                ' NETWORTH 1000 and M2M -600, 500 - 600 = -100, so the cell turns yellow. An M2M
                ' of -400 gives +100 and is not marked.
                If Math.Abs(CDbl(drClient("NETWORTH"))) / 2 + CDbl(drClient("M2M")) < 0 And CDbl(drClient("M2M")) < 0 Then
                    Grid.SetCellStyle(iClient + 1, colM2M, cs4)
                End If
            Next
            ProBar.Visible = False
            lbInfo.Text = "Binding Done"
            Application.DoEvents()
        Catch ex As System.Web.Services.Protocols.SoapException
            MsgBox("There are no clients mapped under this manager or there is problem in retriving the data ", MsgBoxStyle.OkOnly)
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the manager's clients (Tables(0), with the scrip rates and margins as Tables(1)), the
    ''' start-of-day holdings and today's trades of those clients, and builds dtClient: one row per
    ''' client with its start-of-day figures and the real-time ones summed over the scrip rows that
    ''' CalculateSingle works out.
    ''' </summary>
    Private Function GetClientData() As DataSet
        Dim dsTemp As New DataSet
        ' The manager id selects the clients. DsClients, DsBOD, DsTrades and DsScrip are shared
        ' with CalculateSingle and GetCurrRateSingle, which read them rather than taking them as
        ' parameters.
        DsClients = DecompressDataSet(wserWire.GetClientsLocalSingleNew(gEmpId), iDsClients)
        DsBOD = DecompressDataSet(wserWire.GetHoldLocalNew(gEmpId), iDsBOD)
        DsTrades = DecompressDataSet(wserWire.GetTradeLocalNew(gEmpId), iDsTrades)
        ' Returns a DataSet with no tables if any download is missing or the client data has no
        ' rate table. BindGrid checks for exactly this empty case.
        If DsClients Is Nothing OrElse DsBOD Is Nothing OrElse DsTrades Is Nothing OrElse DsClients.Tables.Count < 2 Then Return dsTemp
        ' A new DsScrip holding a copy of the rate table, so GetCurrRateSingle can always read
        ' rates from DsScrip.Tables(0).
        DsScrip = New DataSet
        DsScrip.Tables.Add(DsClients.Tables(1).Copy())
        Dim dtClient As DataTable = dsTemp.Tables.Add("dtClient")
        dtClient.Columns.Add("ClientCode")
        dtClient.Columns.Add("Group")
        ' These columns are typed as Double so that the filter in BindGrid, such as "Real_ALB >
        ' 1000", compares numbers and not text.
        For Each sCol As String In New String() {"ALB", "GHV", "ZHV", "SPAN", "NETWORTH", "GHVC", "RecePay", "Real_ALB", "Real_GHV", "Real_THV", "Real_AGHVC", "Real_Networth", "BuyValue", "SellValue", "NetValue", "Real_Span", "OPT Prem", "OPT SpanMrg", "OPT M2M", "M2M", "M2M %", "Nvalue_Times"}
            dtClient.Columns.Add(sCol, GetType(Double))
        Next
        For Each drBOD As DataRow In DsClients.Tables(0).Rows
            Dim sClient As String = drBOD("ClientCode").ToString.Trim
            Dim dr As DataRow = dtClient.NewRow
            ' Copies the start-of-day figures unchanged. Every name in this list must exist as a
            ' column of the client table.
            For Each sCol As String In New String() {"ClientCode", "Group", "ALB", "GHV", "ZHV", "SPAN", "NETWORTH", "GHVC", "RecePay"}
                dr(sCol) = drBOD(sCol)
            Next
            ' CalculateSingle replaces dtClientScripSingle on every call, so its rows have to be
            ' summed here, before the next client is computed.
            CalculateSingle(sClient)
            ' Slots 0 to 6 total RTALB, RTGHV, RTTHV, RTSpan, RTOPTPrem, RTOPTSp and RTOPTM2M.
            ' Slot 7 totals the scrip M2M.
            Dim dSum(7) As Double
            For Each drScrip As DataRow In DsClientScrip.Tables("dtClientScripSingle").Rows
                dSum(0) += CDbl(drScrip("RTALB")) : dSum(1) += CDbl(drScrip("RTGHV")) : dSum(2) += CDbl(drScrip("RTTHV")) : dSum(3) += CDbl(drScrip("RTSpan"))
                dSum(4) += CDbl(drScrip("RTOPTPrem")) : dSum(5) += CDbl(drScrip("RTOPTSp")) : dSum(6) += CDbl(drScrip("RTOPTM2M"))
                dSum(7) += CDbl(drScrip("M2M"))
            Next
            Dim dBuy As Double = 0, dSell As Double = 0
            ' Single quotes are doubled so that a client code containing an apostrophe still gives
            ' a valid filter literal. For example, A'B becomes 'A''B'.
            For Each drTrade As DataRow In DsTrades.Tables(0).Select(" ClientCode = '" & sClient.Replace("'", "''") & "'")
                ' Any BuySell value other than "B" counts as a sell here. CalculateSingle, by
                ' contrast, counts only "S" rows as sells.
                If drTrade("BuySell").ToString.Trim = "B" Then dBuy += CDbl(drTrade("Qty")) * CDbl(drTrade("Rate")) Else dSell += CDbl(drTrade("Qty")) * CDbl(drTrade("Rate"))
            Next
            Dim dNW As Double = Math.Abs(CDbl(dr("NETWORTH")))
            dr("M2M") = dSum(7)
            dr("Real_ALB") = CDbl(dr("ALB")) + dSum(0)
            dr("Real_GHV") = dSum(1)
            dr("Real_THV") = dSum(2)
            ' Example: GHV total 200 and Real_ALB -50 give (200 - 50) / 200 * 100 = 75. A zero GHV
            ' total gives 0 instead of dividing by zero.
            dr("Real_AGHVC") = IIf(dSum(1) = 0, 0, (dSum(1) + dr("Real_ALB")) / dSum(1) * 100)
            ' Real networth is the real-time GHV plus the real ALB plus the start-of-day SPAN.
            dr("Real_Networth") = dSum(1) + dr("Real_ALB") + dr("SPAN")
            dr("BuyValue") = dBuy
            dr("SellValue") = dSell
            dr("NetValue") = dBuy - dSell
            dr("Real_Span") = dSum(3)
            dr("OPT Prem") = dSum(4)
            dr("OPT SpanMrg") = dSum(5)
            dr("OPT M2M") = dSum(6)
            ' Both ratios use the absolute networth. With NETWORTH -2000, an M2M of -100 gives -5,
            ' and buys of 9000 against sells of 3000 give an Nvalue_Times of 3.
            dr("M2M %") = IIf(dNW = 0, 0, dr("M2M") / dNW * 100)
            dr("Nvalue_Times") = IIf(dNW = 0, 0, Math.Abs(dBuy - dSell) / dNW)
            dtClient.Rows.Add(dr)
        Next
        Return dsTemp
    End Function
    ''' <summary>
    ''' Writes a status message to lbStatus and can be called from any thread. Off the UI thread it
    ''' uses Invoke, so the same method runs again on the UI thread and takes the Else branch.
    ''' </summary>
    Public Sub CalcDisplay(ByVal sMsg As String)
        Try
            If Me.InvokeRequired Then
                Dim d As New cCalcDisplay(AddressOf CalcDisplay)
                Me.Invoke(d, New Object() {sMsg})
            Else
                lbStatus.Text = sMsg
                lbStatus.Refresh()
            End If
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Builds dtClientScripSingle for one client in two passes. The first pass covers each
    ''' start-of-day holding, joined to the trades whose ScripCode equals its BSE or NSE code. The
    ''' second pass covers traded scrips that have no holding row. Each pass feeds quantities and
    ''' quantity-weighted average rates to Calc and stores one rounded result row per scrip.
    ''' </summary>
    Public Sub CalculateSingle(ByVal p_sClientCode As String)
        Try
            Dim iRowClient As Integer = 0
            Dim iTradeRows As Integer = 0
            Dim iBODRow As Integer = 1

            Dim dALB As Double
            Dim dGHV As Double
            Dim dZHV As Double
            Dim dSpan As Double
            Dim dNW As Double
            Dim dScripM2M As Double
            Dim dMtM As Double
            Dim dAction As Double
            Dim dSTHV As Double

            Dim dREAL_ALB As Double
            Dim dREAL_GHV As Double
            Dim dREAL_THV As Double
            Dim dREAL_OPTM2M As Double
            Dim dREAL_SPAN As Double
            Dim dREAL_OPTPREM As Double
            Dim dREAL_OPTSP As Double

            Dim ds As DataSet = DsBOD
            Dim dsTB As DataSet = DsTrades
            Dim dsRow() As DataRow

            Dim iPos As Integer

            Dim DS_Bal() As DataRow
            Dim ds_Trades() As DataRow

            Dim dCurrRate As Double

            Dim iScripCode As Integer
            Dim sExch As String
            Dim dPrevPrice As Double
            Dim dTotBuyTraded As Double
            Dim dTotSellTraded As Double
            Dim dTotBuyVal As Double
            Dim dTotSellVal As Double
            Dim iBuyQty As Integer
            Dim iSellQty As Integer

            Dim sScripName As String
            Dim sM2MMTM As String
            Dim iBodQty As Integer
            Dim iTotPrevQty As Integer
            Dim iBseCode As Integer
            Dim iNseCode As Integer
            Dim sClientCode As String
            Dim sGroupCode As String

            Dim iBuyCount As Integer
            Dim iSellCount As Integer
            Dim dSpanMgn As Double
            Dim dExposureMGN As Double
            Dim dNetTraded As Double
            Dim dStrikeRate As Double
            Dim dTotalTradedValue As Double
            Dim dTotalTradedQty As Double
            Dim sWireCat As String
            Dim iCountTrade As Integer

            Dim sCLientFilter As String = " ClientCode = '" & p_sClientCode & "'"

            ' The table is rebuilt before the lookup, so rows from the previous client never
            ' remain. For an unknown client code the method exits and leaves the table empty.
            CreateClientScripTableSingle()
            dsRow = DsClients.Tables(0).Select(sCLientFilter)
            If UBound(dsRow) < 0 Then
                Exit Sub
            End If
            sClientCode = dsRow(iRowClient).Item("ClientCode").ToString.Trim

            sGroupCode = dsRow(iRowClient).Item("Group").ToString.Trim
            dALB = CDbl(dsRow(iRowClient).Item("ALB").ToString.Trim)
            dGHV = CDbl(dsRow(iRowClient).Item("GHV").ToString.Trim)
            dZHV = CDbl(dsRow(iRowClient).Item("ZHV").ToString.Trim)
            dSpan = CDbl(dsRow(iRowClient).Item("SPAN").ToString.Trim)

            dNW = CDbl(dsRow(iRowClient).Item("NETWORTH").ToString.Trim)
            dREAL_ALB = 0
            dREAL_GHV = 0
            dREAL_THV = 0
            dSTHV = 0
            dREAL_SPAN = 0
            dREAL_OPTPREM = 0
            dREAL_OPTSP = 0
            dREAL_OPTM2M = 0
            sScripName = ""
            iBseCode = 0
            iNseCode = 0
            iBodQty = 0
            dPrevPrice = 0
            iTotPrevQty = 0
            dScripM2M = 0
            dMtM = 0
            dAction = 0
            dCurrRate = 0
            dStrikeRate = 0
            dTotBuyVal = 0
            dTotSellVal = 0
            dNetTraded = 0
            dTotalTradedValue = 0
            dTotalTradedQty = 0
            DS_Bal = ds.Tables(0).Select(sCLientFilter)
            ds_Trades = dsTB.Tables(0).Select(sCLientFilter)
            ' arrBseCodes records every code the holdings pass has covered, and slot 0 holds 0.
            ' With iPos starting at 2, the first holding fills slots 1 and 2, the next one fills 3
            ' and 4, and so on.
            iPos = 2
            sM2MMTM = ""
            sExch = ""
            Dim arrBseCodes(0) As Integer
            arrBseCodes(0) = 0
            If UBound(DS_Bal) >= 0 Then

                For iRowBal = 0 To UBound(DS_Bal)
                    iBuyQty = 0
                    iSellQty = 0
                    dTotBuyTraded = 0
                    dTotSellTraded = 0

                    iBseCode = CInt(DS_Bal(iRowBal).Item("BseCode").ToString.Trim)
                    iNseCode = CInt(DS_Bal(iRowBal).Item("NseCode").ToString.Trim)
                    sScripName = DS_Bal(iRowBal).Item("ScripName").ToString.Trim

                    iBodQty = CInt(DS_Bal(iRowBal).Item("BodQty").ToString.Trim)
                    dPrevPrice = CDbl(DS_Bal(iRowBal).Item("PreviousClose").ToString.Trim)
                    iTotPrevQty = 0
                    dScripM2M = 0
                    dMtM = 0
                    dAction = 0
                    iCountTrade = 0
                    iBuyCount = 0
                    iSellCount = 0
                    ' "D" is the default category. GetCurrRateSingle replaces it with the scrip's
                    ' WireCat when it finds a rate row.
                    sWireCat = "D"
                    For iTrdScrp = 0 To UBound(ds_Trades)
                        ' A trade belongs to this holding when its ScripCode equals either the BSE
                        ' or the NSE code of the holding.
                        If CDbl(ds_Trades(iTrdScrp).Item("ScripCode").ToString.Trim) = iBseCode Or CDbl(ds_Trades(iTrdScrp).Item("ScripCode").ToString.Trim) = iNseCode Then

                            If ds_Trades(iTrdScrp).Item("BuySell").ToString.Trim = "B" Then
                                iBuyCount += 1
                                iBuyQty += CDbl(ds_Trades(iTrdScrp).Item("Qty").ToString.Trim.Trim)
                                dTotBuyTraded += CDbl(ds_Trades(iTrdScrp).Item("Qty").ToString.Trim.Trim) * CDbl(ds_Trades(iTrdScrp).Item("Rate").ToString.Trim.Trim)

                            ElseIf ds_Trades(iTrdScrp).Item("BuySell").ToString.Trim = "S" Then
                                iSellCount += 1
                                iSellQty += CDbl(ds_Trades(iTrdScrp).Item("Qty").ToString.Trim.Trim)
                                dTotSellTraded += CDbl(ds_Trades(iTrdScrp).Item("Qty").ToString.Trim.Trim) * CDbl(ds_Trades(iTrdScrp).Item("Rate").ToString.Trim.Trim)
                            End If
                        End If
                    Next
                    ' dTotBuyTraded and dTotSellTraded now hold the mean of the trade rates
                    ' weighted by quantity. Buys of 10 at 100 and 90 at 110 give 109. A side
                    ' with no trades gets 0 instead of dividing by zero.
                    dTotBuyTraded = IIf(iBuyCount <= 0, 0, dTotBuyTraded / iBuyQty)
                    dTotSellTraded = IIf(iSellCount <= 0, 0, dTotSellTraded / iSellQty)


                    ' Apart from the rate, this fills dStrikeRate, sWireCat, sExch, dSpanMgn and
                    ' dExposureMGN by reference from the scrip's rate row. All of these feed the
                    ' Calc calls below.
                    dCurrRate = GetCurrRateSingle(iBseCode, iNseCode, dStrikeRate, sWireCat, sExch, dSpanMgn, dExposureMGN)
                    ' Net quantity after today's trades. For example, a start-of-day quantity of
                    ' 100 plus 50 bought minus 30 sold gives 120.
                    iTotPrevQty = iBodQty + iBuyQty - iSellQty

                    dScripM2M = Calc.CalcM2M(iBodQty, iBuyQty, dTotBuyTraded, iSellQty, dTotSellTraded, dCurrRate, dPrevPrice, sExch)
                    dREAL_ALB = Calc.CalcRTALB(iBuyQty, dTotBuyTraded, iSellQty, dTotSellTraded, sExch)
                    dREAL_GHV = Calc.CalcRtGHV(iBodQty, iBuyQty, dTotBuyTraded, iSellQty, dTotSellTraded, dCurrRate, sExch, sWireCat)

                    dREAL_THV = Calc.CalcRtTHV(iBodQty, iBuyQty, dTotBuyTraded, iSellQty, dTotSellTraded, dCurrRate, sExch)

                    dREAL_SPAN = Calc.CalcRTSpan(iBodQty, iBuyQty, iSellQty, iTotPrevQty, sExch, dStrikeRate, dSpanMgn, dExposureMGN)
                    dREAL_OPTPREM = Calc.CalcRTOptPrem(iBodQty, iBuyQty, dTotBuyTraded, iSellQty, iTotPrevQty, sExch, dStrikeRate, dSpanMgn, dExposureMGN)
                    dREAL_OPTSP = Calc.CalcRTOPTsp(iBodQty, iBuyQty, iSellQty, iTotPrevQty, sExch, dStrikeRate, dSpanMgn, dExposureMGN)
                    dREAL_OPTM2M = Calc.CalcRTOPTM2M(iBodQty, iBuyQty, iSellQty, dTotSellTraded, iTotPrevQty, sExch, dStrikeRate, dSpanMgn, dExposureMGN)

                    ' Each figure is rounded to two decimals before it is stored. The per-client
                    ' totals in GetClientData are sums of these rounded values.
                    dREAL_ALB = Math.Round(dREAL_ALB, 2)
                    dREAL_GHV = Math.Round(dREAL_GHV, 2)
                    dREAL_THV = Math.Round(dREAL_THV, 2)
                    dREAL_SPAN = Math.Round(dREAL_SPAN, 2)
                    dREAL_OPTPREM = Math.Round(dREAL_OPTPREM, 2)
                    dREAL_OPTSP = Math.Round(dREAL_OPTSP, 2)
                    dREAL_OPTM2M = Math.Round(dREAL_OPTM2M, 2)
                    ' iTotPrevQty fills the Net column. sM2MMTM is always empty, so the Calc
                    ' column is blank.
                    ClientScripAddRowSingle(sClientCode, iBseCode, iNseCode, sScripName, iBodQty, dPrevPrice, iTotPrevQty, iBuyQty, iSellQty, dScripM2M, sM2MMTM, sExch, dREAL_ALB, dREAL_GHV, dREAL_THV, dREAL_SPAN, dREAL_OPTPREM, dREAL_OPTSP, dREAL_OPTM2M)
                    ReDim Preserve arrBseCodes(iPos)
                    arrBseCodes(iPos - 1) = iBseCode
                    arrBseCodes(iPos) = iNseCode
                    iPos += 2

                Next
            End If

            If UBound(ds_Trades) >= 0 Then
                For iTradesRow = 0 To UBound(ds_Trades)
                    iScripCode = CInt(ds_Trades(iTradesRow).Item("ScripCode").ToString.Trim)
                    ' Skips codes already covered by a holding or by an earlier trade of the same
                    ' scrip. Each traded scrip is therefore added only once, however many trades
                    ' it has.
                    If Array.IndexOf(arrBseCodes, iScripCode) < 0 Then
                        iBuyQty = 0
                        iSellQty = 0
                        dTotBuyTraded = 0
                        dTotSellTraded = 0
                        ' A trade from exchange "N" supplies the NSE code. Any other exchange
                        ' supplies the BSE code, and the other code is left at 0.
                        If ds_Trades(iTradesRow).Item("Exch") = "N" Then
                            iNseCode = iScripCode
                            iBseCode = 0
                        Else
                            iNseCode = 0
                            iBseCode = iScripCode
                        End If
                        sScripName = ds_Trades(iTradesRow).Item("ScripName").ToString.Trim
                        iBodQty = 0
                        dPrevPrice = 0
                        iTotPrevQty = 0
                        dScripM2M = 0
                        dMtM = 0
                        dAction = 0
                        iCountTrade = 0

                        iBuyCount = 0
                        iSellCount = 0

                        sWireCat = "D"
                        For iTrdScrp = 0 To UBound(ds_Trades)
                            If CDbl(ds_Trades(iTrdScrp).Item("ScripCode").ToString.Trim) = iBseCode Or CDbl(ds_Trades(iTrdScrp).Item("ScripCode").ToString.Trim) = iNseCode Then

                                If ds_Trades(iTrdScrp).Item("BuySell").ToString.Trim = "B" Then
                                    iBuyCount += 1
                                    iBuyQty += CDbl(ds_Trades(iTrdScrp).Item("Qty").ToString.Trim.Trim)
                                    dTotBuyTraded += CDbl(ds_Trades(iTrdScrp).Item("Qty").ToString.Trim.Trim) * CDbl(ds_Trades(iTrdScrp).Item("Rate").ToString.Trim.Trim)

                                ElseIf ds_Trades(iTrdScrp).Item("BuySell").ToString.Trim = "S" Then
                                    iSellCount += 1
                                    iSellQty += CDbl(ds_Trades(iTrdScrp).Item("Qty").ToString.Trim.Trim)
                                    dTotSellTraded += CDbl(ds_Trades(iTrdScrp).Item("Qty").ToString.Trim.Trim) * CDbl(ds_Trades(iTrdScrp).Item("Rate").ToString.Trim.Trim)
                                End If
                            End If
                        Next
                        dTotBuyTraded = IIf(iBuyCount <= 0, 0, dTotBuyTraded / iBuyQty)
                        dTotSellTraded = IIf(iSellCount <= 0, 0, dTotSellTraded / iSellQty)


                        dCurrRate = GetCurrRateSingle(iBseCode, iNseCode, dStrikeRate, sWireCat, sExch, dSpanMgn, dExposureMGN)
                        ' There is no start-of-day quantity here, so the net quantity is simply
                        ' bought minus sold.
                        iTotPrevQty = iBodQty + iBuyQty - iSellQty

                        dScripM2M = Calc.CalcM2M(iBodQty, iBuyQty, dTotBuyTraded, iSellQty, dTotSellTraded, dCurrRate, dPrevPrice, sExch)
                        dREAL_ALB = Calc.CalcRTALB(iBuyQty, dTotBuyTraded, iSellQty, dTotSellTraded, sExch)
                        dREAL_GHV = Calc.CalcRtGHV(iBodQty, iBuyQty, dTotBuyTraded, iSellQty, dTotSellTraded, dCurrRate, sExch, sWireCat)

                        dREAL_THV = Calc.CalcRtTHV(iBodQty, iBuyQty, dTotBuyTraded, iSellQty, dTotSellTraded, dCurrRate, sExch)

                        dREAL_SPAN = Calc.CalcRTSpan(iBodQty, iBuyQty, iSellQty, iTotPrevQty, sExch, dStrikeRate, dSpanMgn, dExposureMGN)
                        dREAL_OPTPREM = Calc.CalcRTOptPrem(iBodQty, iBuyQty, dTotBuyTraded, iSellQty, iTotPrevQty, sExch, dStrikeRate, dSpanMgn, dExposureMGN)
                        dREAL_OPTSP = Calc.CalcRTOPTsp(iBodQty, iBuyQty, iSellQty, iTotPrevQty, sExch, dStrikeRate, dSpanMgn, dExposureMGN)
                        dREAL_OPTM2M = Calc.CalcRTOPTM2M(iBodQty, iBuyQty, iSellQty, dTotSellTraded, iTotPrevQty, sExch, dStrikeRate, dSpanMgn, dExposureMGN)
                        ' Only scrips that appear in trades alone have their real ALB reduced by
                        ' their span and option premium. The holdings pass does not apply this
                        ' reduction.
                        dREAL_ALB += -dREAL_SPAN - dREAL_OPTPREM


                        dREAL_ALB = Math.Round(dREAL_ALB, 2)
                        dREAL_GHV = Math.Round(dREAL_GHV, 2)
                        dREAL_THV = Math.Round(dREAL_THV, 2)
                        dREAL_SPAN = Math.Round(dREAL_SPAN, 2)
                        dREAL_OPTPREM = Math.Round(dREAL_OPTPREM, 2)
                        dREAL_OPTSP = Math.Round(dREAL_OPTSP, 2)
                        dREAL_OPTM2M = Math.Round(dREAL_OPTM2M, 2)
                        ClientScripAddRowSingle(sClientCode, iBseCode, iNseCode, sScripName, iBodQty, dPrevPrice, iTotPrevQty, iBuyQty, iSellQty, dScripM2M, sM2MMTM, sExch, dREAL_ALB, dREAL_GHV, dREAL_THV, dREAL_SPAN, dREAL_OPTPREM, dREAL_OPTSP, dREAL_OPTM2M)
                        ' Adds one slot for this scrip's code. Any slot skipped while iPos moves
                        ' on stays 0.
                        ReDim Preserve arrBseCodes(iPos)
                        arrBseCodes(iPos) = iScripCode

                        iPos += 1

                    End If

                Next
            End If

        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Drops and recreates dtClientScripSingle in DsClientScrip. The key is ClientCode, BseCode and
    ''' NseCode, so a second row with the same codes replaces the first. All the columns are
    ''' untyped, which is why readers convert values back with CDbl.
    ''' </summary>
    Private Sub CreateClientScripTableSingle()
        Try
            If DsClientScrip.Tables.Contains("dtClientScripSingle") Then
                DsClientScrip.Tables.Remove("dtClientScripSingle")
            End If
            Dim dt As New DataTable
            Dim PrimaryKeyColumn(2) As DataColumn
            dt.TableName = "dtClientScripSingle"
            dt.Columns.Add("ClientCode")
            dt.Columns.Add("BseCode")
            dt.Columns.Add("NseCode")
            dt.Columns.Add("ScripName")
            dt.Columns.Add("BodQty")
            dt.Columns.Add("PrevPrice")
            dt.Columns.Add("Buy")
            dt.Columns.Add("Sell")
            dt.Columns.Add("Net")
            dt.Columns.Add("M2M")
            dt.Columns.Add("Calc")
            dt.Columns.Add("Exch")

            dt.Columns.Add("RTALB")
            dt.Columns.Add("RTGHV")
            dt.Columns.Add("RTTHV")
            dt.Columns.Add("RTSpan")
            dt.Columns.Add("RTOPTPrem")
            dt.Columns.Add("RTOPTSp")
            dt.Columns.Add("RTOPTM2M")

            PrimaryKeyColumn(0) = dt.Columns("ClientCode")
            PrimaryKeyColumn(1) = dt.Columns("BseCode")
            PrimaryKeyColumn(2) = dt.Columns("NseCode")
            dt.PrimaryKey = PrimaryKeyColumn
            DsClientScrip.Tables.Add(dt)
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The array order must follow the column order set in CreateClientScripTableSingle. That is
    ''' why dNet, which comes before dBuy in the parameters, goes into slot 8 (Net), after Buy and
    ''' Sell. LoadDataRow with True updates any existing row with the same three key values and
    ''' accepts the change.
    ''' </summary>
    Private Sub ClientScripAddRowSingle(ByVal sClient As String, ByVal iBseCode As Integer, ByVal iNseCode As Integer, ByVal sScrip As String, ByVal iBodQty As Integer, ByVal dPrevPrice As Double, ByVal dNet As Double, ByVal dBuy As Double, ByVal dSell As Double, ByVal dM2M As Double, ByVal sCalc As String, ByVal sExchType As String, ByVal dRTAlb As Double, ByVal dRTGHV As Double, ByVal dRTTHV As Double, ByVal dRTSpan As Double, ByVal dRTOptPrem As Double, ByVal dRTOPTSp As Double, ByVal dRToptM2M As Double)
        Try
            Dim dr(18) As Object
            dr(0) = sClient
            dr(1) = iBseCode
            dr(2) = iNseCode
            dr(3) = sScrip
            dr(4) = iBodQty
            dr(5) = dPrevPrice
            dr(6) = dBuy
            dr(7) = dSell
            dr(8) = dNet
            dr(9) = dM2M
            dr(10) = sCalc
            dr(11) = sExchType
            dr(12) = dRTAlb
            dr(13) = dRTGHV
            dr(14) = dRTTHV
            dr(15) = dRTSpan
            dr(16) = dRTOptPrem
            dr(17) = dRTOPTSp
            dr(18) = dRToptM2M
            DsClientScrip.Tables("dtClientScripSingle").BeginLoadData()
            DsClientScrip.Tables("dtClientScripSingle").LoadDataRow(dr, True)
            DsClientScrip.Tables("dtClientScripSingle").EndLoadData()
            dr = Nothing
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Looks the scrip up by its NSE code first. That match is used only when the code is nonzero
    ''' and the LastRate is nonzero. Otherwise the BSE code is tried. A negative rate is returned as
    ''' 0. When neither code is found the result is 0 and the ByRef outputs keep the values they
    ''' came in with.
    ''' </summary>
    Private Function GetCurrRateSingle(ByVal iBSECode As Integer, ByVal iNSECode As Integer, ByRef dStrikeRate As String, ByRef sWireCat As String, ByRef sExchType As String, ByRef dSpanMgn As Double, ByRef dExposureMgn As Double) As Double
        Try
            GetCurrRateSingle = 0
            If DsScrip Is Nothing Or DsScrip.Tables.Count = 0 Then
            End If
            Dim Ds_R() As DataRow
            Ds_R = DsScrip.Tables(0).Select("ScripCode='" & iNSECode & "'")
            If UBound(Ds_R) >= 0 AndAlso iNSECode <> 0 AndAlso Ds_R(0).Item("LastRate") <> 0 Then
                GetCurrRateSingle = CDbl(Ds_R(0).Item("LastRate").ToString)

                dStrikeRate = Ds_R(0).Item("StrikeRate").ToString
                sWireCat = Ds_R(0).Item("WireCat").ToString
                sExchType = Ds_R(0).Item("Exchtype").ToString

                dSpanMgn = CDbl(Ds_R(0).Item("SpanMgn").ToString)
                dExposureMgn = CDbl(Ds_R(0).Item("ExposureMgn").ToString)

                If GetCurrRateSingle < 0 Then GetCurrRateSingle = 0
            Else
                Ds_R = DsScrip.Tables(0).Select("ScripCode='" & iBSECode & "'")
                If UBound(Ds_R) >= 0 Then
                    GetCurrRateSingle = CDbl(Ds_R(0).Item("LastRate").ToString)

                    dStrikeRate = Ds_R(0).Item("StrikeRate").ToString
                    sWireCat = Ds_R(0).Item("WireCat").ToString
                    sExchType = Ds_R(0).Item("Exchtype").ToString

                    dSpanMgn = CDbl(Ds_R(0).Item("SpanMgn").ToString)
                    dExposureMgn = CDbl(Ds_R(0).Item("ExposureMgn").ToString)

                    If GetCurrRateSingle < 0 Then GetCurrRateSingle = 0
                End If
            End If
            Return GetCurrRateSingle
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Clears the grid and lays out 25 columns with a narrow fixed column 0. It assigns the column
    ''' index fields, the headers, widths and alignment, then hides every column whose entry in the
    ''' checked list is unchecked.
    ''' </summary>
    Public Sub CreateGrid()
        Try
            Grid.Clear()
            Grid.AllowEditing = False
            Grid.Cols.Count = 25
            colClientCode = 1
            colGroup = 2
            colALB = 3
            colGHV = 4
            colZHV = 5
            colSPAN = 6
            colNetworth = 7
            colGHVC = 8
            colRecePay = 9
            colRTALB = 10
            colRTGHV = 11
            colRTThv = 12
            colAGHvc = 13
            colRTNetworth = 14
            colBuyVal = 15
            colSellVal = 16
            colNetVal = 17
            colRTSpan = 18
            colOptPrem = 19
            colOPTSpanMrg = 20
            colOPTM2M = 21
            colM2M = 22
            colM2Mp = 23
            colNvalTimes = 24
            Grid.Rows(0).Item(colClientCode) = "ClientCode"
            Grid.Rows(0).Item(colGroup) = "Group"
            Grid.Rows(0).Item(colALB) = "Alb"
            Grid.Rows(0).Item(colGHV) = "Ghv"
            Grid.Rows(0).Item(colZHV) = "Zhv"
            Grid.Rows(0).Item(colSPAN) = "Span"
            Grid.Rows(0).Item(colNetworth) = "Networth"
            Grid.Rows(0).Item(colGHVC) = "Ghvc"
            Grid.Rows(0).Item(colRecePay) = "RecePay"
            Grid.Rows(0).Item(colRTALB) = "Real_Alb"
            Grid.Rows(0).Item(colRTGHV) = "Real_Ghv"
            Grid.Rows(0).Item(colRTThv) = "Real_Thv"
            Grid.Rows(0).Item(colAGHvc) = "Real_Ghvc"
            Grid.Rows(0).Item(colRTNetworth) = "Real_Networth"
            Grid.Rows(0).Item(colBuyVal) = "BuyValue"
            Grid.Rows(0).Item(colSellVal) = "SellValue"
            Grid.Rows(0).Item(colNetVal) = "NetValue"
            Grid.Rows(0).Item(colRTSpan) = "Real_Span"
            Grid.Rows(0).Item(colOptPrem) = "Opt Prem"
            Grid.Rows(0).Item(colOPTSpanMrg) = "Opt SpanMrg"
            Grid.Rows(0).Item(colOPTM2M) = "Opt M2M"

            Grid.Rows(0).Item(colM2M) = "M2M"
            Grid.Rows(0).Item(colM2Mp) = "M2M %"
            Grid.Rows(0).Item(colNvalTimes) = "Nval_Times"

            Grid.Cols(0).Width = 5
            Grid.Cols(colClientCode).Width = 80
            Grid.Cols(colGroup).Width = 80
            Grid.Cols(colALB).Width = 50
            Grid.Cols(colGHV).Width = 50
            Grid.Cols(colZHV).Width = 50
            Grid.Cols(colSPAN).Width = 50
            Grid.Cols(colNetworth).Width = 50
            Grid.Cols(colGHVC).Width = 50
            Grid.Cols(colRecePay).Width = 50
            Grid.Cols(colRTALB).Width = 50
            Grid.Cols(colRTGHV).Width = 50
            Grid.Cols(colRTThv).Width = 50
            Grid.Cols(colAGHvc).Width = 50
            Grid.Cols(colRTNetworth).Width = 50
            Grid.Cols(colBuyVal).Width = 50
            Grid.Cols(colSellVal).Width = 50
            Grid.Cols(colNetVal).Width = 50
            Grid.Cols(colRTSpan).Width = 50
            Grid.Cols(colOptPrem).Width = 50
            Grid.Cols(colOPTSpanMrg).Width = 50
            Grid.Cols(colOPTM2M).Width = 50
            Grid.Cols(colM2M).Width = 50
            Grid.Cols(colM2Mp).Width = 50
            Grid.Cols(colNvalTimes).Width = 50

            Grid.Cols(colClientCode).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            Grid.Cols(colGroup).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            Grid.Cols(colALB).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            Grid.Cols(colGHV).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            Grid.Cols(colZHV).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            Grid.Cols(colSPAN).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            Grid.Cols(colNetworth).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            Grid.Cols(colGHVC).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            Grid.Cols(colRecePay).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            Grid.Cols(colRTALB).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            Grid.Cols(colRTGHV).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            Grid.Cols(colRTThv).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            Grid.Cols(colAGHvc).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            Grid.Cols(colRTNetworth).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            Grid.Cols(colBuyVal).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            Grid.Cols(colSellVal).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            Grid.Cols(colNetVal).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            Grid.Cols(colRTSpan).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            Grid.Cols(colOptPrem).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            Grid.Cols(colOPTSpanMrg).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            Grid.Cols(colOPTM2M).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            Grid.Cols(colM2M).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            Grid.Cols(colM2Mp).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            Grid.Cols(colNvalTimes).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter

            ' Freezes the client code column so it stays in view while scrolling sideways.
            Grid.Cols.Frozen = 1

            Dim i As Integer
            ' Entry i of the checked list maps to grid column i + 1. The entries in Sett.dat must
            ' therefore follow the grid column order, starting with ClientCode.
            For i = 0 To chkLstClientWise.Items.Count - 1
                If chkLstClientWise.GetItemChecked(i) = False Then
                    Grid.Cols(i + 1).Visible = False
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the column list from Sett.dat. Each entry has the form "name,1,flag", and entries are
    ''' separated by ";". A flag of 1 makes the column checked.
    ''' </summary>
    Private Sub DefaultGridSetting()
        Try
            chkLstClientWise.Items.Clear()
            Dim sData As String
            Dim sRows() As String
            Dim sCols() As String
            Dim i As Integer
            sData = ""
            sData = ReadLog(Application.StartupPath & "\Sett.dat")
            If Len(sData) > 0 Then
                sRows = Split(sData, ";")
                ' A file with one entry still splits into two parts because of its trailing ";".
                ' The empty last part is then skipped by the field count check below.
                If UBound(sRows) > 0 Then
                    For i = 0 To UBound(sRows)
                        sCols = Split(sRows(i), ",")
                        If UBound(sCols) > 0 Then
                            chkLstClientWise.Items.Add(sCols(0).Trim, IIf(CDbl(sCols(2).Trim) = 1, True, False))
                        End If
                    Next
                End If
            End If
        Catch ex As System.IO.FileNotFoundException
            WriteToFile(Application.StartupPath & "\Sett.dat", DefaultGridSettingStr(), True)
            DefaultGridSetting()
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Writes each column back as "name,1,flag;", with the middle field always 1. A checked
    ''' ClientCode and an unchecked Group give "ClientCode,1,1;Group,1,0;".
    ''' </summary>
    Private Sub SaveGridSettings()
        Try
            Dim i As Integer = 0
            Dim sVal As String = ""
            For i = 0 To chkLstClientWise.Items.Count - 1
                sVal &= chkLstClientWise.Items.Item(i).ToString.Trim & ",1," & IIf(chkLstClientWise.GetItemChecked(i) = True, 1, 0) & ";"
            Next
            WriteToFile(Application.StartupPath & "\Sett.dat", sVal, True)
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' The list expands to 100 pixels while it has focus and collapses to 20 when focus leaves.
    ''' </summary>
    Private Sub chkLstClientwise_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLstClientWise.GotFocus
        chkLstClientWise.Height = 100
    End Sub
    ''' <summary>
    ''' Entry 0 is the client code column. Unchecking it is reverted at once. Any other entry shows
    ''' or hides grid column e.Index + 1 immediately, without a rebind.
    ''' </summary>
    Private Sub chkLstClientwise_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles chkLstClientWise.ItemCheck
        Try
            If bFormLoad = True Then Exit Sub
            If e.Index = 0 Then
                e.NewValue = CheckState.Checked
            Else
                Grid.Cols(e.Index + 1).Visible = IIf(e.NewValue = CheckState.Checked, True, False)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly, Nothing)
        End Try
    End Sub
    Private Sub chkLstClientWise_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLstClientWise.LostFocus
        chkLstClientWise.Height = 20
    End Sub
    ''' <summary>
    ''' An empty file name means the dialog was cancelled. IncludeFixedCells exports the header row
    ''' and the fixed column along with the data.
    ''' </summary>
    Private Sub btnExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcel.Click
        SFD.FileName = ""
        SFD.DefaultExt = ".xls"
        SFD.Title = "Save file"
        SFD.ShowDialog()
        If SFD.FileName <> "" Then
            Grid.SaveExcel(SFD.FileName, 1, C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            MsgBox("File Created at " & SFD.FileName & " ", MsgBoxStyle.Information, Nothing)
        End If
    End Sub
    Private Sub Grid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid.Click

    End Sub
End Class
