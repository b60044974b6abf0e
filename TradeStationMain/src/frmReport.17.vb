' Builds and fills the holdings views of the report form. CreateHoldingGridNewAPI lays out
' grHoldingsAPI and its buttons on the Holdings tab, then calls FillholdingAPI for g_ClientCode.
' FillholdingAPI posts a JSON holdings request to the web service, keeps the returned record list
' in g_DSHoldingAPI, and writes one grid row per record into the named columns that the layout
' created. CreateNonPOAHoldingGrid builds the columns of grHoldingsNonPOA and places the pledge
' and sell-authorize buttons, but fills no rows. Layout must come before the fill, because the
' fill addresses cells by column name and exits when the grid has no columns. Each method logs
' exceptions through ErrorLog and swallows them, so a failure leaves its grid only partly built or
' filled.
Imports System.IO
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json

Partial Class frmReport
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
#End Region


    ''' <summary>
    ''' Lays out the grid on the given tab page. The two buttons, however, go onto whichever tab is
    ''' selected after TabHoldings is selected, so they always land on the Holdings tab even when
    ''' ActiveTabPage is a different page.
    ''' </summary>
    Private Sub CreateNonPOAHoldingGrid(ByVal ActiveTabPage As TabPage)
        Try
            Dim strNSESCCode As String = ""
            Dim lblTotal As New Label
            Dim ColSellIn As New DataGridViewButtonColumn
            Dim ColExchange As New DataGridViewComboBoxColumn
            Dim ColPOA As New DataGridViewCheckBoxColumn
            Dim ColAtMkt As New DataGridViewCheckBoxColumn

            grHoldingsNonPOA.Name = "grHoldingsNonPOA"
            ActiveTabPage.Controls.Add(grHoldingsNonPOA)
            SetGridCommon(grHoldingsNonPOA)
            ' A WinForms control can have only one parent. Adding btnTransfer here therefore moves
            ' it off any tab it was on, including the Holdings tab that CreateHoldingGridNewAPI
            ' also places it on.
            TabCtrl.SelectTab("TabHoldings")
            btnTransfer.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
            btnTransfer.BackColor = Color.Gainsboro
            btnTransfer.Text = "&Pledge"
            TabCtrl.SelectedTab.Controls.Add(btnTransfer)
            btnSellAuthorize.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
            btnSellAuthorize.BackColor = Color.Gainsboro

            btnSellAuthorize.Text = "&Sell Authorize"
            TabCtrl.SelectedTab.Controls.Add(btnSellAuthorize)
            cmbHoldingExch.Width = 80
            grHoldingsNonPOA.Top = cmbHoldingExch.Top + cmbHoldingExch.Height + 2
            ' Places the grid just below the exchange combo and shrinks it by the combo's bottom
            ' edge plus 15. For example, a combo at Top 5 with Height 21 puts the grid at Top 28
            ' and makes it 41 pixels shorter.
            grHoldingsNonPOA.Height = grHoldingsNonPOA.Height - (cmbHoldingExch.Top + cmbHoldingExch.Height + 15)
            ' EditOnEnter puts a cell into edit mode as soon as it gets focus, so combo and
            ' check-box cells react on a single click.
            grHoldingsNonPOA.EditMode = DataGridViewEditMode.EditOnEnter
            grHoldingsNonPOA.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.[False]
            grHoldingsNonPOA.DefaultCellStyle.WrapMode = DataGridViewTriState.[False]
            ColExchange.Name = m_Exchange
            ColExchange.HeaderText = m_Exchange

            ColSellIn.Name = m_SellIn
            ColSellIn.HeaderText = "Square Off In"
            ColSellIn.Text = m_SquareOff
            ColSellIn.UseColumnTextForButtonValue = True
            ColSellIn.DefaultCellStyle.BackColor = clrDARKRED
            ColSellIn.DefaultCellStyle.ForeColor = Color.White

            ColAtMkt.Name = m_AtMkt
            ColAtMkt.HeaderText = m_AtMkt
            ' A checked At Mkt cell stores the integer 1, not True. Code that reads this column
            ' must therefore compare against 1, unlike the POA column, which uses True/False.
            ColAtMkt.TrueValue = 1

            ColPOA.Name = m_POA
            ColPOA.HeaderText = m_POA
            ColPOA.TrueValue = True
            ColPOA.FalseValue = False

            ' Columns are added in display order and later looked up by name. Several of them are
            ' hidden further down but still exist, so their cells can still be read and written.
            grHoldingsNonPOA.Columns.Add(m_ScripCode, m_ScripCode)
            grHoldingsNonPOA.Columns.Add(m_POAStatus, m_POAStatus)
            grHoldingsNonPOA.Columns(m_POAStatus).ReadOnly = True
            grHoldingsNonPOA.Columns(m_ScripCode).ReadOnly = True
            grHoldingsNonPOA.Columns.Add(m_ExchType, m_ExchType)
            grHoldingsNonPOA.Columns(m_ExchType).ReadOnly = True
            grHoldingsNonPOA.Columns.Add(m_Name, m_Name)
            grHoldingsNonPOA.Columns(m_Name).ReadOnly = True
            grHoldingsNonPOA.Columns.Add(m_Haircut, m_Haircut)
            grHoldingsNonPOA.Columns(m_Haircut).ReadOnly = True
            grHoldingsNonPOA.Columns.Add(m_Category, m_Category)
            grHoldingsNonPOA.Columns(m_Category).ReadOnly = True
            ' The column is keyed by m_TotalQty, so lookups use that name, but its header reads
            ' "BOD Qty".
            grHoldingsNonPOA.Columns.Add(m_TotalQty, "BOD Qty")
            grHoldingsNonPOA.Columns(m_TotalQty).ReadOnly = True

            grHoldingsNonPOA.Columns.Add(ColExchange)
            grHoldingsNonPOA.Columns.Add(ColSellIn)
            grHoldingsNonPOA.Columns.Add(m_value, m_value)
            grHoldingsNonPOA.Columns(m_value).ReadOnly = True
            grHoldingsNonPOA.Columns.Add(m_PrevRate, m_PrevRate)
            grHoldingsNonPOA.Columns(m_PrevRate).ReadOnly = True

            grHoldingsNonPOA.Columns.Add(m_ISIN, m_ISIN)
            grHoldingsNonPOA.Columns(m_ISIN).ReadOnly = True
            grHoldingsNonPOA.Columns.Add(ColAtMkt)
            grHoldingsNonPOA.Columns.Add(m_BseRate, m_BseRate)
            grHoldingsNonPOA.Columns(m_BseRate).ReadOnly = True
            grHoldingsNonPOA.Columns.Add(m_NseRate, m_NseRate)
            grHoldingsNonPOA.Columns(m_NseRate).ReadOnly = True
            grHoldingsNonPOA.Columns.Add(m_McxSxRate, m_McxSxRate)
            grHoldingsNonPOA.Columns(m_McxSxRate).ReadOnly = True
            grHoldingsNonPOA.Columns(m_McxSxRate).Visible = False
            grHoldingsNonPOA.Columns(m_ScripCode).Width = 60
            grHoldingsNonPOA.Columns(m_ExchType).Width = 60
            grHoldingsNonPOA.Columns(m_Name).Width = 100
            grHoldingsNonPOA.Columns(m_Haircut).Width = 40
            grHoldingsNonPOA.Columns(m_Category).Width = 40
            grHoldingsNonPOA.Columns(m_TotalQty).Width = 60
            grHoldingsNonPOA.Columns(m_PrevRate).Width = 80
            grHoldingsNonPOA.Columns(m_Exchange).Width = 75
            grHoldingsNonPOA.Columns(m_SellIn).Width = 100
            grHoldingsNonPOA.Columns(m_value).Width = 60
            grHoldingsNonPOA.Columns(m_AtMkt).Width = 40
            grHoldingsNonPOA.Columns(m_BseRate).Width = 60
            grHoldingsNonPOA.Columns(m_NseRate).Width = 60
            grHoldingsNonPOA.Columns(m_McxSxRate).Width = 60

            btnTransfer.Width = 120
            btnTransfer.Left = btnSaveHReport.Top + btnSaveHReport.Right
            btnTransfer.Top = btnSaveHReport.Top
            ' The later Left assignment decides the final position. btnTransfer lines up with
            ' btnUpdateHoldings' left edge and with btnSaveHReport's top, so both of those buttons
            ' need to be positioned already.
            btnTransfer.Left = btnUpdateHoldings.Left

            btnSellAuthorize.Width = 120
            btnSellAuthorize.Left = btnUpdateHoldings.Top + btnUpdateHoldings.Right
            btnSellAuthorize.Top = btnUpdateHoldings.Top
            ' btnSellAuthorize takes its Top from btnUpdateHoldings and ends at the fixed Left of
            ' 593, whatever the earlier sum gave.
            btnSellAuthorize.Left = 593

            grHoldingsNonPOA.Columns(m_AtMkt).Visible = False
            grHoldingsNonPOA.Columns(m_ScripCode).Visible = False
            grHoldingsNonPOA.Columns(m_POAStatus).Visible = False
            grHoldingsNonPOA.Columns(m_SellIn).Visible = False
            grHoldingsNonPOA.Columns(m_Exchange).Visible = False
            grHoldingsNonPOA.Columns(m_NseRate).Visible = False
            grHoldingsNonPOA.Columns(m_BseRate).Visible = False
            grHoldingsNonPOA.MultiSelect = False
            ' Passes a comma-joined list of column names along with a display format. The counts
            ' and values here use whole numbers ("#0"), and the three rate columns below use two
            ' decimals ("#0.00").
            gridColorSetting(grHoldingsNonPOA, m_TotalQty & "," + m_ScripCode & "," + m_value, "#0")

            strNSESCCode = m_BseRate & "," & m_NseRate & "," & m_McxSxRate & ","
            gridColorSetting(grHoldingsNonPOA, strNSESCCode, "#0.00")
            btnGetRates.Text = "&Get Rates"

        Catch ex As Exception
            ' Errors are only logged. A failure partway through leaves the columns and buttons
            ' added so far in place.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Fetches the holdings of one client and repopulates grHoldingsAPI row by row. It also sets
    ''' g_DSHoldingAPI to the same list the rows came from, so other code can look up the record
    ''' behind row n as item n.
    ''' </summary>
    Public Sub FillholdingAPI(ByVal clientcode As String)
        Try
            Dim dsHolding As New DataSet
            Dim strHolding As String
            Dim iLoop As Integer = 0
            Dim holdingobj As New Custom.HoldingV7Res
            Dim request = New Custom.HoldingReq()
            Dim httpWebRequest = CType(WebRequest.Create(WebSerMethod.MServiceURL & "/V7/Holding"), HttpWebRequest)
            ' The header collection is cleared before the credentials are added, so only the
            ' UserID and Password headers set here go out besides the standard ones. Add(String)
            ' parses each "Name:value" line into a header.
            httpWebRequest.Headers.Clear()
            httpWebRequest.ContentType = "application/json; charset=utf-8"
            httpWebRequest.Method = "POST"
            httpWebRequest.Accept = "text/JSON"
            httpWebRequest.Headers.Add("UserID:" + WebSerMethod.MUserID)
            httpWebRequest.Headers.Add("Password:" + WebSerMethod.MPassword)
            ' The cookie container is shared through WebSerMethod, so session cookies set by
            ' earlier service calls go out with this request and any new ones are kept for later
            ' calls.
            httpWebRequest.CookieContainer = WebSerMethod.CookieToken
            request.head.appName = "5PTRADE"
            request.head.appVer = "1.0"
            request.head.key = WebSerMethod.HeaderKey
            request.head.requestCode = "5PHoldingV7"
            request.head.osName = "WINDOWS"

            request.body.ClientCode = clientcode

            ' The request is serialized with Json.NET, but the response is parsed further down
            ' with JavaScriptSerializer. Json.NET attributes on the Custom types therefore only
            ' shape the outgoing body.
            Dim json As Object = JsonConvert.SerializeObject(request)
            Dim data As Byte() = (New UTF8Encoding).GetBytes(json)
            ' ContentLength has to be the UTF-8 byte count and has to be set before
            ' GetRequestStream is opened. Non-ASCII characters take more than one byte, so the
            ' string length would be too small.
            httpWebRequest.ContentLength = data.Length


            Using stream As Stream = httpWebRequest.GetRequestStream()
                stream.Write(data, 0, data.Length)
                stream.Close()
            End Using

            ' GetResponse throws a WebException on a non-success status. Control then goes
            ' straight to the catch, and the grid and g_DSHoldingAPI stay as they were.
            Using reader As Object = New StreamReader(CType(httpWebRequest.GetResponse(), HttpWebResponse).GetResponseStream())

                ' reader is typed As Object, so ReadToEnd is resolved by late binding at run time.
                Dim result As String = reader.ReadToEnd()
                Dim jss As New System.Web.Script.Serialization.JavaScriptSerializer()

                holdingobj = jss.Deserialize(Of Custom.HoldingV7Res)(result)

                ' A null response leaves the grid and g_DSHoldingAPI holding whatever the previous
                ' fill put there. An empty Data list clears the grid and g_DSHoldingAPI.
                If Not holdingobj Is Nothing AndAlso holdingobj.body.Data.Count > 0 Then

                    Dim holdingList As New List(Of Custom.HoldingRecordV7)

                    holdingList = holdingobj.body.Data

                    ' The stored reference is the same list object that the rows are built from,
                    ' not a copy.
                    g_DSHoldingAPI = holdingList
                    If holdingList.Count > 0 Then
                        ' The rows are cleared and the new-row placeholder is turned off, so after
                        ' each Rows.Add the row at index iLoop matches list item iLoop and the
                        ' grid shows only real holdings.
                        grHoldingsAPI.AllowUserToAddRows = False
                        grHoldingsAPI.RowHeadersVisible = False
                        grHoldingsAPI.Rows.Clear()


                        For iLoop = 0 To holdingList.Count - 1


                            ' account is Object, so every property read below is late-bound. A
                            ' property missing from the record type fails only at run time, and
                            ' the catch then leaves the rows written so far.
                            Dim account As Object = holdingList.Item(iLoop)
                            ' A grid without columns means CreateHoldingGridNewAPI has not built
                            ' the layout. The method then returns with the rows cleared and
                            ' g_DSHoldingAPI already replaced, and leaving the Using block still
                            ' disposes the reader.
                            If Not grHoldingsAPI.Columns.Count > 0 Then
                                Exit Sub
                            Else
                                grHoldingsAPI.Rows.Add()
                            End If


                            ' Cells are addressed by column name. Every name written here must
                            ' exist among the columns CreateHoldingGridNewAPI creates, or the
                            ' indexer throws and the fill stops at this record.
                            grHoldingsAPI.Rows(iLoop).Cells(m_TotalQty).Value = account.TotalQty
                            grHoldingsAPI.Rows(iLoop).Cells(m_Name).Value = account.Symbol

                            grHoldingsAPI.Rows(iLoop).Cells(m_PoolQty).Value = account.PoolQty
                            grHoldingsAPI.Rows(iLoop).Cells(m_UnsettledQty).Value = account.UnsettledQty
                            grHoldingsAPI.Rows(iLoop).Cells(m_MarginPledge).Value = account.MarginPledge
                            ' The MTFPledge value is shown in the FundingPledge column.
                            grHoldingsAPI.Rows(iLoop).Cells(m_FundingPledge).Value = account.MTFPledge
                            grHoldingsAPI.Rows(iLoop).Cells(m_DPFree).Value = account.DPQty


                            ' Both exchange codes share one hidden cell, NSE first. For example,
                            ' NseCode 100 and Bsecode 200 give "100/200".
                            grHoldingsAPI.Rows(iLoop).Cells(m_ScripCode).Value = account.NseCode & "/" & account.Bsecode

                            ' The column defines no items, so each combo cell gets its own list
                            ' with the holding's own exchange first and selected. An Exch value
                            ' other than "N" or "B" leaves that cell with no items and no value.
                            If account.Exch = "N" Then

                                Dim dgvNSE As DataGridViewComboBoxCell = grHoldingsAPI.Rows(iLoop).Cells(m_Exchange)
                                dgvNSE.Items.Add("NSE")
                                dgvNSE.Items.Add("BSE")
                                dgvNSE.Value = "NSE"

                            ElseIf account.Exch = "B" Then
                                Dim dgvBSE As DataGridViewComboBoxCell = grHoldingsAPI.Rows(iLoop).Cells(m_Exchange)
                                dgvBSE.Items.Add("BSE")
                                dgvBSE.Items.Add("NSE")
                                dgvBSE.Value = "BSE"

                            End If

                            ' ExchType goes into a hidden column, so it is kept for code that
                            ' reads the row but is not shown.
                            grHoldingsAPI.Rows(iLoop).Cells(m_ExchType).Value = account.ExchType

                        Next


                    End If
                ElseIf Not holdingobj Is Nothing Then
                    g_DSHoldingAPI = holdingobj.body.Data
                    grHoldingsAPI.Rows.Clear()
                End If
            End Using
        Catch ex As Exception
            ' Network, parsing and cell-lookup failures all end here and are only logged. The grid
            ' keeps whatever rows were written before the failure.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Adds the API holdings grid and its Update, Pledge and Save buttons to the Holdings tab, then
    ''' defines the columns that FillholdingAPI writes by name. It finishes by loading the current
    ''' client's holdings.
    ''' </summary>
    Private Sub CreateHoldingGridNewAPI()
        Try
            Dim ColSellIn As New DataGridViewButtonColumn
            Dim ColBuy As New DataGridViewButtonColumn
            Dim ColSell As New DataGridViewButtonColumn
            Dim ColExchange As New DataGridViewComboBoxColumn
            Dim ColHistoricalChart As New DataGridViewImageColumn

            TabCtrl.SelectTab("TabHoldings")
            TabCtrl.SelectedTab.Controls.Add(grHoldingsAPI)
            TabCtrl.SelectedTab.Controls.Add(btnUpdateHoldings)
            TabCtrl.SelectedTab.Controls.Add(btnTransfer)
            TabCtrl.SelectedTab.Controls.Add(btnSaveHReport)


            ColSellIn.Name = m_SellIn
            ColSellIn.HeaderText = "Square Off In"
            ColSellIn.Text = m_SquareOff
            ColSellIn.UseColumnTextForButtonValue = True
            ColSellIn.DefaultCellStyle.BackColor = clrDARKRED
            ColSellIn.DefaultCellStyle.ForeColor = Color.White
            ' The Square Off In column is created but hidden, and FillholdingAPI never writes to
            ' it.
            ColSellIn.Visible = False

            ColBuy.Name = m_BuyHolding
            ColBuy.HeaderText = "Buy Order"
            ColBuy.Text = m_BuyHolding
            ColBuy.UseColumnTextForButtonValue = True
            ColBuy.DefaultCellStyle.BackColor = Color.Green
            ColBuy.DefaultCellStyle.ForeColor = Color.White
            ColBuy.FlatStyle = FlatStyle.Flat

            ColSell.Name = m_SellHolding
            ColSell.HeaderText = "Sell Order"
            ColSell.Text = m_SellHolding
            ColSell.UseColumnTextForButtonValue = True
            ColSell.DefaultCellStyle.BackColor = Color.Red
            ColSell.DefaultCellStyle.ForeColor = Color.White
            ColSell.FlatStyle = FlatStyle.Flat

            grHoldingsAPI.EditMode = DataGridViewEditMode.EditOnEnter
            grHoldingsAPI.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.[False]
            grHoldingsAPI.DefaultCellStyle.WrapMode = DataGridViewTriState.[False]

            grHoldingsAPI.Columns.Add(m_Name, m_Name)
            grHoldingsAPI.Columns(m_Name).ReadOnly = True
            ' Text columns are made NotSortable, and the button, combo and image columns are
            ' NotSortable by default. Clicking a visible header therefore can't reorder rows away
            ' from their positions in g_DSHoldingAPI.
            grHoldingsAPI.Columns(m_Name).SortMode = DataGridViewColumnSortMode.NotSortable

            grHoldingsAPI.Columns.Add(m_TotalQty, m_TotalQty)
            grHoldingsAPI.Columns(m_TotalQty).ReadOnly = True
            grHoldingsAPI.Columns(m_TotalQty).SortMode = DataGridViewColumnSortMode.NotSortable

            grHoldingsAPI.Columns.Add(ColSellIn)
            grHoldingsAPI.Columns.Add(m_ExchType, m_ExchType)
            grHoldingsAPI.Columns(m_ExchType).ReadOnly = True
            grHoldingsAPI.Columns(m_ExchType).Visible = False

            grHoldingsAPI.Columns.Add(m_UnsettledQty, m_UnsettledQty)
            grHoldingsAPI.Columns(m_UnsettledQty).ReadOnly = True
            grHoldingsAPI.Columns(m_UnsettledQty).SortMode = DataGridViewColumnSortMode.NotSortable
            grHoldingsAPI.Columns.Add(m_PoolQty, m_PoolQty)
            grHoldingsAPI.Columns(m_PoolQty).ReadOnly = True
            grHoldingsAPI.Columns(m_PoolQty).SortMode = DataGridViewColumnSortMode.NotSortable
            grHoldingsAPI.Columns.Add(m_MarginPledge, m_MarginPledge)
            grHoldingsAPI.Columns(m_MarginPledge).ReadOnly = True
            grHoldingsAPI.Columns(m_MarginPledge).SortMode = DataGridViewColumnSortMode.NotSortable
            grHoldingsAPI.Columns.Add(m_FundingPledge, m_FundingPledge)
            grHoldingsAPI.Columns(m_FundingPledge).ReadOnly = True
            grHoldingsAPI.Columns(m_FundingPledge).SortMode = DataGridViewColumnSortMode.NotSortable

            grHoldingsAPI.Columns.Add(m_DPFree, m_DPFree)
            grHoldingsAPI.Columns(m_DPFree).ReadOnly = True
            grHoldingsAPI.Columns(m_DPFree).SortMode = DataGridViewColumnSortMode.NotSortable

            ColExchange.Name = m_Exchange
            ColExchange.HeaderText = m_Exchange
            ' The exchange column has no Items of its own. FillholdingAPI fills each cell's list
            ' per holding.
            grHoldingsAPI.Columns.Add(ColExchange)
            grHoldingsAPI.Columns(m_ExchType).Width = 60
            grHoldingsAPI.Columns.Add(m_ScripCode, m_ScripCode)
            grHoldingsAPI.Columns(m_ScripCode).ReadOnly = True
            grHoldingsAPI.Columns(m_ScripCode).SortMode = DataGridViewColumnSortMode.NotSortable
            grHoldingsAPI.Columns(m_ScripCode).Visible = False
            ColHistoricalChart.Name = m_HistoricalChart
            ColHistoricalChart.HeaderText = m_HistoricalChart
            ' ImageList1 must hold at least two images. A smaller list throws here, and the catch
            ' leaves the grid without the Buy, Sell and chart columns.
            ColHistoricalChart.Image = ImageList1.Images(1)
            grHoldingsAPI.Columns.Add(ColBuy)
            grHoldingsAPI.Columns.Add(ColSell)
            grHoldingsAPI.Columns.Add(ColHistoricalChart)

            ColExchange.Visible = True
            grHoldingsAPI.MultiSelect = False
            grHoldingsAPI.Visible = True
            grHoldingsAPI.Left = 0
            grHoldingsAPI.Top = 0
            ' This leaves an 80-pixel strip under the grid for the buttons. For example, a TabCtrl
            ' 600 high gives a grid 520 high, and with Top 0 the update button's Top becomes 530.
            grHoldingsAPI.Height = TabCtrl.Height - 80
            grHoldingsAPI.Width = TabCtrl.Width - 10
            grHoldingsAPI.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
            grHoldingsAPI.RowTemplate.Height = 20
            grHoldingsAPI.EditMode = DataGridViewEditMode.EditOnEnter
            grHoldingsAPI.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.[False]
            grHoldingsAPI.DefaultCellStyle.WrapMode = DataGridViewTriState.[False]

            grHoldingsAPI.Columns(m_HistoricalChart).Width = 50

            btnTransfer.Text = "&Pledge"
            btnUpdateHoldings.Text = "&Update"
            grHoldingsAPI.MultiSelect = False

            btnUpdateHoldings.Width = 120
            btnSaveHReport.Text = "&Save"
            btnUpdateHoldings.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            btnSaveHReport.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            btnTransfer.Width = 80
            btnSaveHReport.Width = 80
            ' With AutoSize on, a button may grow to fit its text, so the widths read below for
            ' positioning can be larger than the 120 and 80 assigned above.
            btnUpdateHoldings.AutoSize = True
            btnTransfer.AutoSize = True
            btnSaveHReport.AutoSize = True

            ' With grid Left 0, the update button lands at Left 0, 10 pixels below the grid.
            btnUpdateHoldings.Left = grHoldingsAPI.Left
            btnUpdateHoldings.Top = grHoldingsAPI.Top + grHoldingsAPI.Height + 10

            btnTransfer.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
            btnSaveHReport.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            btnTransfer.Top = btnUpdateHoldings.Top
            ' Pledge and Save are placed from the tab control's right edge. For example, if
            ' TabCtrl.Width is 900 and the widths stay at 120 and 80, Pledge goes to Left 720 and
            ' Save to Left 800.
            btnTransfer.Left = TabCtrl.Width - btnUpdateHoldings.Width - 60
            btnSaveHReport.Top = btnUpdateHoldings.Top
            btnSaveHReport.Left = TabCtrl.Width - btnTransfer.Width - 20
            ' The fill runs last because FillholdingAPI writes cells by column name and exits when
            ' the grid has no columns.
            FillholdingAPI(g_ClientCode)
        Catch ex As Exception
            ' A failure in layout is logged and skips the fill, because FillholdingAPI is the last
            ' step inside the Try.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
