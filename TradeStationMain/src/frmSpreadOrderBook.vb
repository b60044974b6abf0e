' Shows the spread order book in two grids: the upper grid lists spread orders selected from
' g_DSSpreadOrderHistory, and the lower grid lists the legs of one order taken from
' g_DSSpreadOrderDetails, matched on BrokerOrderId. FillOrderGrid rebuilds the upper grid from a
' DataTable filter made from the requester, exchange and status combos and the current client,
' then loads the legs of its top row. AddRecordInOrderGrid inserts or updates one row and loads
' its legs the same way. Clicking or moving through the upper grid reloads the legs for the
' current row, and Modify and Cancel read that row's visible and hidden cells to open the spread
' order window. InitGrid has to build both grids' columns before any fill, because every cell is
' addressed by the column-name constants.
Imports Functions

Public Class frmSpreadOrderBook

    Private m_iLeft As Integer = 0
    Private m_iTop As Integer = 0
    Private m_iHeight As Integer = 0
    Private m_iwidth As Integer = 0

    ''' <summary>
    ''' Distinct, sorted order requester codes that FillSpreadOrdReqCode rebuilds from scratch each
    ''' time it runs and then copies into cmbReqcode after the leading "All" entry.
    ''' </summary>
    Private arrOrdReqCode As New ArrayList()

    ''' <summary>
    ''' Each constant is both the name and the header text of a grid column, and cells are looked up
    ''' by it. m_Exch, m_Symbol, m_Qty and m_Status are also used as DataRow column names, so their
    ''' text must match the order tables' columns as well.
    ''' </summary>
    Public Const m_BrokerOrderId As String = "Broker OrderId"
    Public Const m_Exch As String = "Exch"
    Public Const m_ClientCode As String = "Client Code"
    Public Const m_BuySell As String = "Buy/Sell"
    Public Const m_Product As String = "Product"
    Public Const m_Symbol As String = "Symbol"
    Public Const m_Price As String = "Price"
    Public Const m_Qty As String = "Qty"
    Public Const m_TradedQty As String = "Traded Qty"
    Public Const m_Status As String = "Status"
    Public Const m_PendingQty As String = "Pending Qty"
    Public Const m_ExchOrderId As String = "Exch OrderId"
    Public Const m_ExchOrderTime As String = "Last Exchange Time"
    Public Const m_OrdRequesterCode As String = "Order Requester"
    Public Const m_Validity As String = "Validity"
    Public Const m_ValidUpTodate As String = "Valid UpTo date"
    Public Const m_LocalOrderID As String = "Local OrderID"
    Public Const m_SpreadScripCode As String = "Scrip Code"
    Public Const m_ExchType As String = "Exch Type"
    Public Const m_ExchOrderTimeToSend As String = "Exch Order Time"
    ''' <summary>
    ''' Counts Timer1 ticks while the Refresh button is disabled. Disable_RefreshButton resets it to
    ''' 0, and Timer1_Tick re-enables the button when the count reaches 9.
    ''' </summary>
    Dim m_DisableCounter As Integer = 0

    Public WithEvents tb As C1.Win.C1FlexGrid.GridTree

    ''' <summary>
    ''' ColumnName, GridColWidth and GridColVisible are parallel arrays read by the same index in
    ''' InitGrid. Adding or moving a column means editing all three at the same position, or widths
    ''' and visibility shift onto the wrong columns.
    ''' </summary>
    Private ColumnName() As String = {m_BrokerOrderId, m_Exch, m_SpreadScripCode, m_ClientCode, m_BuySell, m_Product, m_Symbol, m_Price, m_Qty, m_TradedQty, m_Status, m_PendingQty, m_ExchOrderId, m_ExchOrderTime, m_OrdRequesterCode, m_Validity, m_ValidUpTodate, m_LocalOrderID, m_ExchType, m_ExchOrderTimeToSend}
    ''' <summary>
    ''' Widths are kept as strings and are converted to integers when they are assigned to
    ''' Column.Width.
    ''' </summary>
    Private GridColWidth() As String = {"80", "40", "80", "60", "40", "40", "140", "80", "80", "40", "60", "40", "100", "80", "60", "50", "80", "80", "40", "40"}
    ''' <summary>
    ''' "1" shows a column and "0" hides it. The last four entries (Valid UpTo date, Local OrderID,
    ''' Exch Type, Exch Order Time) are hidden but still hold the values that modify, cancel and row
    ''' matching read back.
    ''' </summary>
    Private GridColVisible() As String = {"1", "1", "1", "1", "1", "1", "1", "1", "1", "1", "1", "1", "1", "1", "1", "1", "0", "0", "0", "0"}

    WriteOnly Property pLeft() As Object
        Set(ByVal Value As Object)
            ' CInt converts whatever is assigned. A value that cannot be converted throws an
            ' exception, and no handler here catches it.
            m_iLeft = CInt(Value)
        End Set
    End Property

    WriteOnly Property pTop() As Object
        Set(ByVal Value As Object)
            m_iTop = CInt(Value)
        End Set
    End Property

    WriteOnly Property pHeight() As Object
        Set(ByVal Value As Object)
            m_iHeight = CInt(Value)
        End Set
    End Property

    WriteOnly Property pWidth() As Object
        Set(ByVal Value As Object)
            m_iwidth = CInt(Value)
        End Set
    End Property

    ''' <summary>
    ''' Closing is cancelled and the form is only hidden, so the same instance, with its grids and
    ''' combo state, can be shown again later.
    ''' </summary>
    Private Sub frmSpreadOrderBook_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            e.Cancel = True
            Hide()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub frmSpreadOrderBook_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Escape hides the form in the same way a close does, rather than disposing it.
            If e.KeyCode = Keys.Escape Then
                Hide()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub frmSpreadOrderBook_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try


            ' Setting these indexes raises the shared SelectedIndexChanged handler, so
            ' FillOrderGrid also runs at this point, before InitGrid has built the columns.
            cmbExch.SelectedIndex = 0
            FillOrderStatus(cmbOrderStatus)
            cmbOrderStatus.SelectedIndex = 0
            ' The layout depends on the role. Client users cannot change the client code, so its
            ' box and the all-clients check are hidden, and the status combo and buttons are moved
            ' left by fixed 8- and 7-pixel gaps to close the space.
            If GlobalParam.UserRole = UserRole.Client Then
                lblClientCode.Visible = False
                QuavotraClientCode.Visible = False
                chkAllClients.Checked = False
                chkAllClients.Visible = False
                lblOrderStatus.Left = cmbReqcode.Right + 8
                cmbOrderStatus.Left = cmbReqcode.Right + 8
                btnRefresh.Left = cmbOrderStatus.Right + 7
                btnModify.Left = btnRefresh.Right + 7
                btnCancel.Left = btnModify.Right + 7
                cmbReqcode.Items.Add("All")
                cmbReqcode.SelectedIndex = 0

            ElseIf GlobalParam.UserRole = UserRole.SupperUser Then

                lblClientCode.Visible = True
                QuavotraClientCode.Visible = True
                chkAllClients.Checked = False
                chkAllClients.Visible = False
                cmbReqcode.Items.Add("All")
                cmbReqcode.SelectedIndex = 0
                lblOrderStatus.Left = QuavotraClientCode.Right + 8
                cmbOrderStatus.Left = QuavotraClientCode.Right + 8
                btnRefresh.Left = cmbOrderStatus.Right + 7
                btnModify.Left = btnRefresh.Right + 7
                btnCancel.Left = btnModify.Right + 7
            Else
                lblClientCode.Visible = True
                QuavotraClientCode.Visible = True
                chkAllClients.Checked = True
                chkAllClients.Visible = True
                cmbReqcode.Items.Add("All")
                cmbReqcode.SelectedIndex = 0
            End If

            Call InitGrid()
            Call FillClients()
            ' g_ClientCode is written into the box after FillClients, so the box always starts on
            ' the current global client, whatever the client type.
            QuavotraClientCode.Text = g_ClientCode

            ' Only Client users request their spread book automatically on load. Dealers and super
            ' users have to press Refresh.
            If GlobalParam.UserRole <> UserRole.Dealer Then
                If GlobalParam.UserRole = UserRole.Client Then
                    RequestForSpreadOrderBook(g_ClientCode)
                End If

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds identical column sets on the main grid and the detail grid from the parallel arrays,
    ''' then applies the numeric display formats. Each grid is set up in its own Try, so a failure
    ''' on the main grid still lets the detail grid be built.
    ''' </summary>
    Private Sub InitGrid()
        Dim i As Short
        Dim strMultiFormat As String
        Dim iColumnCount As Short

        Try
            OrderDataGridvw.Font = GeneralSetting.OrdReportFont
            OrderDataGridvw.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.False
            OrderDataGridvw.DefaultCellStyle.WrapMode = DataGridViewTriState.False
            OrderDataGridvw.AllowUserToOrderColumns = True
            OrderDataGridvw.MultiSelect = False
            OrderDataGridvw.Columns.Clear()
            ' GetUpperBound gives the last index (19 for 20 names), so the loop below runs
            ' inclusively from 0.
            iColumnCount = ColumnName.GetUpperBound(0)


            For i = 0 To iColumnCount
                OrderDataGridvw.Columns.Add(ColumnName(i), ColumnName(i))
                OrderDataGridvw.Columns(ColumnName(i)).Width = GridColWidth(i)
                ' The string "1" is compared with the number 1 under VB's loose conversion, so
                ' only entries equal to 1 make a column visible.
                If GridColVisible(i) = 1 Then
                    OrderDataGridvw.Columns(ColumnName(i)).Visible = True
                Else
                    OrderDataGridvw.Columns(ColumnName(i)).Visible = False
                End If
            Next i

            ' Column names are passed to gridColorSetting as one comma-separated list. These
            ' literals must match the ColumnName constants exactly.
            strMultiFormat = "Broker OrderId,Exch OrderId"
            gridColorSetting(OrderDataGridvw, strMultiFormat, "#0")

            strMultiFormat = "Qty,Traded Qty,Pending Qty"
            ' With FormatedColumnOfReport on, quantities get thousands separators, for example
            ' 1234567 shows as "1,234,567" instead of "1234567".
            If GeneralSetting.FormatedColumnOfReport Then
                gridColorSetting(OrderDataGridvw, strMultiFormat, "#,##0")
            Else
                gridColorSetting(OrderDataGridvw, strMultiFormat, "#0")
            End If

            strMultiFormat = m_Price
            ' Prices always show two decimals. For example, 1234.5 becomes "1,234.50" with
            ' formatting on and "1234.50" with it off.
            If GeneralSetting.FormatedColumnOfReport Then
                gridColorSetting(OrderDataGridvw, strMultiFormat, "#,##0.00")
            Else
                gridColorSetting(OrderDataGridvw, strMultiFormat, "#0.00")
            End If

            ' The time column shows a 12-hour clock with an AM/PM marker, for example 02-05-09 PM.
            ' Only the main grid gets this format.
            OrderDataGridvw.Columns(m_ExchOrderTime).DefaultCellStyle.Format = "hh-mm-ss tt"
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        '
        Try

            orderDetailsDGV.Font = GeneralSetting.OrdReportFont
            orderDetailsDGV.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.False
            orderDetailsDGV.DefaultCellStyle.WrapMode = DataGridViewTriState.False
            orderDetailsDGV.AllowUserToOrderColumns = True
            orderDetailsDGV.MultiSelect = False
            For i = 0 To ColumnName.GetUpperBound(0)

                orderDetailsDGV.Columns.Add(ColumnName(i), ColumnName(i))
                orderDetailsDGV.Columns(ColumnName(i)).Width = GridColWidth(i)
                If GridColVisible(i) = 1 Then
                    orderDetailsDGV.Columns(ColumnName(i)).Visible = True
                Else
                    orderDetailsDGV.Columns(ColumnName(i)).Visible = False
                End If
            Next i
            strMultiFormat = "Broker OrderId,Exch OrderId"
            gridColorSetting(orderDetailsDGV, strMultiFormat, "#0")

            strMultiFormat = "Qty,Traded Qty,Pending Qty"
            If GeneralSetting.FormatedColumnOfReport Then
                gridColorSetting(orderDetailsDGV, strMultiFormat, "#,##0")
            Else
                gridColorSetting(orderDetailsDGV, strMultiFormat, "#0")
            End If

            strMultiFormat = m_Price
            If GeneralSetting.FormatedColumnOfReport Then
                gridColorSetting(orderDetailsDGV, strMultiFormat, "#,##0.00")
            Else
                gridColorSetting(orderDetailsDGV, strMultiFormat, "#0.00")
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Used to marshal FillOrderGrid onto the UI thread.
    ''' </summary>
    Private Delegate Sub cbFillOrderGrid()

    ''' <summary>
    ''' Clears and rebuilds the main grid from the spread order history, then loads the legs of the
    ''' row that ends up at the top. Combo changes, a change of client and callers on other threads
    ''' all reach it, and a call from another thread re-enters itself through Invoke so that
    ''' controls are only touched on their owning thread.
    ''' </summary>
    Public Sub FillOrderGrid()

        Dim dr() As DataRow
        Dim drDetail() As DataRow
        Dim strFilter As String = ""
        Dim pDT As New DataTable

        Try
            If InvokeRequired Then
                Dim d As New cbFillOrderGrid(AddressOf FillOrderGrid)
                Invoke(d, New Object() {})
            Else
                OrderDataGridvw.Rows.Clear()

                ' A Dealer with all-clients ticked gets no client clause, so rows for every client
                ' in the history table qualify. Every other case is limited to g_ClientCode, not
                ' to the text in the client box.
                If chkAllClients.Checked And GlobalParam.UserRole = UserRole.Dealer Then
                    If cmbReqcode.SelectedIndex > 0 Then
                        strFilter += "OrderRequesterCode='" & cmbReqcode.Text & "'"
                    Else
                        strFilter = strFilter & ""
                    End If
                Else
                    If cmbReqcode.SelectedIndex > 0 Then
                        strFilter += "OrderRequesterCode='" & cmbReqcode.Text & "' AND clientcode='" & g_ClientCode & "'"
                    Else
                        strFilter += "clientcode='" & g_ClientCode & "'"
                    End If
                End If

                ' Exchange index 0 adds no clause, index 1 adds Exch='N' and index 2 adds
                ' Exch='B'. " AND " is added only when a clause already exists, to keep the
                ' expression valid.
                If cmbExch.SelectedIndex = 1 Then
                    If strFilter = "" Then
                        strFilter = strFilter & "Exch='N'"
                    Else
                        strFilter = strFilter & " AND Exch='N'"
                    End If
                ElseIf cmbExch.SelectedIndex = 2 Then
                    If strFilter = "" Then
                        strFilter = strFilter & "Exch='B'"
                    Else
                        strFilter = strFilter & " AND Exch='B'"
                    End If
                End If

                ' Index 0 of the status combo adds no status clause. Choosing OrdStatusConfByExch
                ' widens the match to that status, "Modified" or "Placed".
                If cmbOrderStatus.SelectedIndex > 0 Then
                    If cmbOrderStatus.Text = OrdStatusConfByExch Then
                        ' This test is true exactly when the filter is still empty (Dealer, all
                        ' clients, no requester, all exchanges), so the status clause is appended
                        ' without "AND". Example: a non-dealer picking requester R1 and exchange
                        ' index 1 builds "OrderRequesterCode='R1' AND clientcode='<client>' AND
                        ' Exch='N' AND Status='<chosen status>'".
                        If chkAllClients.Checked And GlobalParam.UserRole = UserRole.Dealer And cmbExch.SelectedIndex = 0 And cmbReqcode.SelectedIndex = 0 Then
                            strFilter = strFilter & " Status=" & Chr(39) & OrdStatusConfByExch & Chr(39) & " OR " & "Status=" & Chr(39) & "Modified" & Chr(39) & " OR " & "Status=" & Chr(39) & "Placed" & Chr(39)
                        Else
                            strFilter = strFilter & " AND" & " (Status=" & Chr(39) & OrdStatusConfByExch & Chr(39) & " OR " & "Status=" & Chr(39) & "Modified" & Chr(39) & " OR " & "Status=" & Chr(39) & "Placed" & Chr(39) & ")" & " "
                        End If
                    ElseIf cmbOrderStatus.Text = OrdStatusPartlyExec Then
                        If chkAllClients.Checked And GlobalParam.UserRole = UserRole.Dealer And cmbExch.SelectedIndex = 0 And cmbReqcode.SelectedIndex = 0 Then
                            strFilter = strFilter & " Status=" & Chr(39) & cmbOrderStatus.Text & Chr(39)
                        Else
                            strFilter = strFilter & " AND Status=" & Chr(39) & cmbOrderStatus.Text & Chr(39)
                        End If
                    ElseIf cmbOrderStatus.Text = OrdStatusExec Then
                        If chkAllClients.Checked And GlobalParam.UserRole = UserRole.Dealer And cmbExch.SelectedIndex = 0 And cmbReqcode.SelectedIndex = 0 Then
                            strFilter = strFilter & " Status=" & Chr(39) & OrdStatusExec & Chr(39)
                        Else
                            strFilter = strFilter & " AND Status=" & Chr(39) & OrdStatusExec & Chr(39)
                        End If

                    Else
                        If chkAllClients.Checked And GlobalParam.UserRole = UserRole.Dealer And cmbExch.SelectedIndex = 0 And cmbReqcode.SelectedIndex = 0 Then
                            strFilter = strFilter & " Status=" & Chr(39) & cmbOrderStatus.Text & Chr(39)
                        Else
                            strFilter = strFilter & " AND Status=" & Chr(39) & cmbOrderStatus.Text & Chr(39)
                        End If
                    End If
                End If

                dr = Nothing
                ' GetDataRow applies the built filter to the history DataSet. Its result is used
                ' as an array of the matching order rows.
                dr = GetDataRow(g_DSSpreadOrderHistory, strFilter, "")
                If Not dr Is Nothing And dr.GetUpperBound(0) >= 0 Then
                    ' RowCount is set in advance to the number of matches. A row whose scripCode
                    ' is 0 is skipped below, and its grid row keeps empty cells.
                    OrderDataGridvw.RowCount = dr.GetUpperBound(0) + 1

                    ' The rows are walked backwards and written to grid row (upper bound - i), so
                    ' the list is reversed. With three matches, dr(2) goes to grid row 0, dr(1) to
                    ' row 1 and dr(0) to row 2.
                    For i As Int32 = dr.GetUpperBound(0) To 0 Step -1
                        If dr(i)("scripCode") <> 0 Then
                            ' The legs of this spread are looked up by BrokerOrderId. The first
                            ' leg (drDetail(0)) supplies the side, quantity, rate and pending
                            ' quantity shown for the whole spread.
                            drDetail = GetDataRow(g_DSSpreadOrderDetails, "BrokerOrderId=" & Chr(39) & dr(i)("BrokerOrderId") & Chr(39), "")

                            OrderDataGridvw.Rows(dr.GetUpperBound(0) - i).Cells(m_Exch).Value = dr(i)(m_Exch)
                            OrderDataGridvw.Rows(dr.GetUpperBound(0) - i).Cells(m_ClientCode).Value = dr(i)("ClientCode")
                            OrderDataGridvw.Rows(dr.GetUpperBound(0) - i).Cells(m_ExchType).Value = "P"
                            OrderDataGridvw.Rows(dr.GetUpperBound(0) - i).Cells(m_SpreadScripCode).Value = CLng(dr(i)("ScripCode"))
                            ' Symbol and expiry are joined with a space. FillSpredOrderDetail
                            ' later keeps only the text before the first space and appends each
                            ' leg's own expiry.
                            OrderDataGridvw.Rows(dr.GetUpperBound(0) - i).Cells(m_Symbol).Value = dr(i)(m_Symbol) & " " & dr(i)("Expiry")
                            ' If the first leg's BuySell is "B" the spread shows "Buy-Sell",
                            ' otherwise "Sell-Buy". OpenSpreadOrderWindowForModifyCancel maps
                            ' these texts back to side 0 or 1.
                            OrderDataGridvw.Rows(dr.GetUpperBound(0) - i).Cells(m_BuySell).Value = IIf(drDetail(0)("BuySell") = "B", "Buy-Sell", "Sell-Buy")
                            OrderDataGridvw.Rows(dr.GetUpperBound(0) - i).Cells(m_Qty).Value = CLng(drDetail(0)(m_Qty))
                            OrderDataGridvw.Rows(dr.GetUpperBound(0) - i).Cells(m_Product).Value = "D"
                            ' Traded quantity is the first leg's quantity minus its pending
                            ' quantity. For example, Qty 100 with PendingQty 40 shows 60 traded.
                            OrderDataGridvw.Rows(dr.GetUpperBound(0) - i).Cells(m_TradedQty).Value = CLng(CInt(drDetail(0)(m_Qty)) - CInt(drDetail(0)("PendingQty")))
                            OrderDataGridvw.Rows(dr.GetUpperBound(0) - i).Cells(m_Price).Value = Format(CDbl(drDetail(0)("Rate")), "#0.00")
                            OrderDataGridvw.Rows(dr.GetUpperBound(0) - i).Cells(m_BrokerOrderId).Value = CLng(dr(i)("BrokerOrderID"))
                            OrderDataGridvw.Rows(dr.GetUpperBound(0) - i).Cells(m_ExchOrderId).Value = dr(i)("ExchOrderID")
                            ' The readable time is filled only for a positive seconds value, while
                            ' the hidden column below always keeps the raw number that modify and
                            ' cancel send back.
                            If (dr(i)("ExchOrderTime")) > 0 Then
                                OrderDataGridvw.Rows(dr.GetUpperBound(0) - i).Cells(m_ExchOrderTime).Value = MyFunc.SecondsFrom1980ToDt(dr(i)("ExchOrderTime"))
                            End If
                            OrderDataGridvw.Rows(dr.GetUpperBound(0) - i).Cells(m_ExchOrderTimeToSend).Value = dr(i)("ExchOrderTime")
                            OrderDataGridvw.Rows(dr.GetUpperBound(0) - i).Cells(m_Status).Value = dr(i)(m_Status)

                            ' Statuses that count as working orders are coloured by side, using
                            ' the "PENDINGB" or "PENDINGS" entry. Any other status is looked up by
                            ' its upper-cased, trimmed text. RowStatus and RowColor are parallel
                            ' arrays read at the same index.
                            If GeneralSetting.OrdReqColorSetting Then
                                If OrderDataGridvw.Rows(dr.GetUpperBound(0) - i).Cells(m_Status).Value = OrdStatusConfByExch Or OrderDataGridvw.Rows(dr.GetUpperBound(0) - i).Cells(m_Status).Value = OrdStatusPartlyExec Or OrderDataGridvw.Rows(dr.GetUpperBound(0) - i).Cells(m_Status).Value = "Modified" Or OrderDataGridvw.Rows(dr.GetUpperBound(0) - i).Cells(m_Status).Value = OrdStatusAHPlaced Or OrderDataGridvw.Rows(dr.GetUpperBound(0) - i).Cells(m_Status).Value = OrdStatusAHModified Or OrderDataGridvw.Rows(dr.GetUpperBound(0) - i).Cells(m_Status).Value = OrdStatusSLTriggred Then
                                    Dim rowStyleOrder As DataGridViewCellStyle = New DataGridViewCellStyle
                                    rowStyleOrder.ForeColor = Drawing.Color.White
                                    If drDetail(0)("BuySell").ToString.Trim = "B" Then

                                        Dim indx As Integer = Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, "PENDINGB")
                                        If indx >= 0 Then
                                            rowStyleOrder.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(indx)
                                        End If
                                    Else

                                        Dim indx As Integer = Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, "PENDINGS")
                                        If indx >= 0 Then
                                            rowStyleOrder.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(indx)
                                        End If
                                    End If
                                    ' The working-order style, with white text, is applied even if
                                    ' no PENDING entry exists; then only the fore colour changes.
                                    OrderDataGridvw.Rows(dr.GetUpperBound(0) - i).DefaultCellStyle = rowStyleOrder
                                Else
                                    Dim rowStyleOrder As DataGridViewCellStyle = New DataGridViewCellStyle

                                    rowStyleOrder.ForeColor = Drawing.Color.White
                                    Dim indx As Integer = Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, OrderDataGridvw.Rows(dr.GetUpperBound(0) - i).Cells(m_Status).Value.ToString.ToUpper.Trim)
                                    ' A status with no matching colour entry leaves the row's
                                    ' style unchanged.
                                    If indx >= 0 Then
                                        rowStyleOrder.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(indx)
                                        OrderDataGridvw.Rows(dr.GetUpperBound(0) - i).DefaultCellStyle = rowStyleOrder
                                    End If
                                End If
                            End If

                            OrderDataGridvw.Rows(dr.GetUpperBound(0) - i).Cells(m_PendingQty).Value = CLng(drDetail(0)("PendingQty"))
                            OrderDataGridvw.Rows(dr.GetUpperBound(0) - i).Cells(m_OrdRequesterCode).Value = dr(i)("OrderRequesterCode")
                            OrderDataGridvw.Rows(dr.GetUpperBound(0) - i).Cells(m_LocalOrderID).Value = dr(i)("UniqueOrderId")
                            ' OrderValidity 0 shows "Day" and 1 shows "IOC". Any other value
                            ' leaves the cell blank.
                            If dr(i)("OrderValidity") = 0 Then
                                OrderDataGridvw.Rows(dr.GetUpperBound(0) - i).Cells(m_Validity).Value = "Day"
                            ElseIf dr(i)("OrderValidity") = 1 Then
                                OrderDataGridvw.Rows(dr.GetUpperBound(0) - i).Cells(m_Validity).Value = "IOC"
                            End If
                        End If

                    Next

                    lblTotalOrders.Text = "Orders: " & OrderDataGridvw.RowCount
                    ' Loads the detail grid for the last DataRow, which the reversed fill placed
                    ' in grid row 0, so the legs shown match the top row. The time is passed
                    ' already converted to a date, so FillSpredOrderDetail shows it as-is.
                    FillSpredOrderDetail(dr(dr.GetUpperBound(0))("BrokerOrderID"), dr(dr.GetUpperBound(0))(m_Exch), dr(dr.GetUpperBound(0))("ExchOrderId"), MyFunc.SecondsFrom1980ToDt(dr(dr.GetUpperBound(0))("ExchOrderTime")), _
                                            dr(dr.GetUpperBound(0))(m_Symbol), CInt(dr(dr.GetUpperBound(0))("OrderValidity")), dr(dr.GetUpperBound(0))("ClientCode"), _
                                            dr(dr.GetUpperBound(0))(m_Status), dr(dr.GetUpperBound(0))("OrderRequesterCode"))

                Else
                    ' When nothing matches, both grids are emptied, so no legs of an earlier order
                    ' stay visible.
                    OrderDataGridvw.RowCount = 0
                    orderDetailsDGV.RowCount = 0
                    lblTotalOrders.Text = "Orders: 0 "
                End If

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Used to marshal FillSpreadOrdReqCode onto the UI thread.
    ''' </summary>
    Private Delegate Sub cbFillOrdReqCode()

    ''' <summary>
    ''' Rebuilds the requester combo from the current client's spread orders. Requester codes are
    ''' read from the second column (ItemArray(1)) of each matching row, de-duplicated, sorted and
    ''' listed after "All".
    ''' </summary>
    Public Sub FillSpreadOrdReqCode()
        Dim strFilter As String
        Dim dr() As DataRow
        Try
            If Me.InvokeRequired Then
                Dim d As New cbFillOrdReqCode(AddressOf FillSpreadOrdReqCode)
                Invoke(d, New Object() {})
            Else

                strFilter = ""
                strFilter += "clientcode='" & g_ClientCode & "'"
                ' If the history DataSet is missing or has no tables, dr stays Nothing and the
                ' combo ends up holding only "All".
                If Not g_DSSpreadOrderHistory Is Nothing AndAlso g_DSSpreadOrderHistory.Tables.Count > 0 Then

                    dr = GetDataRow(g_DSSpreadOrderHistory, strFilter, "")
                End If
                arrOrdReqCode.Clear()
                cmbReqcode.Items.Clear()
                cmbReqcode.Items.Add("All")
                If dr IsNot Nothing AndAlso dr.Length > 0 Then
                    For i As Integer = 0 To dr.GetUpperBound(0)
                        '' Fill Order Requester Code
                        If arrOrdReqCode.Count = 0 Then
                            arrOrdReqCode.Add(dr(i).ItemArray(1).ToString.Trim)
                        Else
                            ' ArrayList.Contains compares the trimmed strings, so codes that
                            ' differ only in surrounding spaces count as one entry.
                            If arrOrdReqCode.Contains(dr(i).ItemArray(1).ToString.Trim) = False Then
                                arrOrdReqCode.Add(dr(i).ItemArray(1).ToString.Trim)
                            End If
                        End If
                    Next
                    If arrOrdReqCode.Count > 0 Then
                        arrOrdReqCode.Sort()
                        For i As Integer = 0 To arrOrdReqCode.Count - 1
                            cmbReqcode.Items.Add(arrOrdReqCode(i))
                        Next
                    End If
                End If
                ' Items.Clear resets the selection to -1, so selecting index 0 raises
                ' SelectedIndexChanged and the grid is refilled with no requester filter.
                cmbReqcode.SelectedIndex = 0
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Writes one spread order into the main grid. It updates an existing row when bForModify is
    ''' set and otherwise inserts a new row at the top, then loads that order's legs. Orders for any
    ''' client other than g_ClientCode are ignored.
    ''' </summary>
    Public Sub AddRecordInOrderGrid(ByVal DR As DataRow, Optional ByVal bForModify As Boolean = False, Optional ByVal ExchOrderID As Long = 0, Optional ByVal BrokerOrderID As Integer = 0, Optional ByVal LocalOrderID As String = "P")
        Dim i As Short = 0
        Dim strMatchingColumn As String = ""
        Dim strMatchingValue As String = ""
        Dim drDetail() As DataRow
        Try
            If DR("ClientCode").ToString.Trim <> g_ClientCode Then Exit Sub
            ' The row to update is found by the first usable key: exchange order id if positive,
            ' else broker order id if positive, else local order id unless it still holds its
            ' default "P".
            If ExchOrderID > 0 Then
                strMatchingColumn = m_ExchOrderId
                strMatchingValue = ExchOrderID
            ElseIf BrokerOrderID > 0 Then
                strMatchingColumn = m_BrokerOrderId
                strMatchingValue = BrokerOrderID
            ElseIf LocalOrderID <> "P" Then
                strMatchingColumn = m_LocalOrderID
                strMatchingValue = LocalOrderID
            End If
            If bForModify Then
                If OrderDataGridvw.Rows.Count <= 0 Then Exit Sub
                ' Linear search comparing the cell value with the key string under VB loose
                ' comparison. If nothing matches, the loop leaves i equal to Rows.Count and the
                ' next check exits without changing anything.
                For i = 0 To OrderDataGridvw.Rows.Count - 1
                    If OrderDataGridvw.Rows(i).Cells(strMatchingColumn).Value = strMatchingValue Then
                        Exit For
                    End If
                Next i
                If i > OrderDataGridvw.Rows.Count - 1 Then Exit Sub
            Else
                ' New orders go into row 0, which matches the newest-first order that
                ' FillOrderGrid produces.
                OrderDataGridvw.Rows.Insert(0, 1)
                i = 0
            End If

            drDetail = GetDataRow(g_DSSpreadOrderDetails, "BrokerOrderId=" & Chr(39) & DR("BrokerOrderId") & Chr(39), "")

            With OrderDataGridvw.Rows(i)
                .Cells(m_BrokerOrderId).Value = DR("BrokerOrderId")
                .Cells(m_Exch).Value = DR(m_Exch)
                .Cells(m_ClientCode).Value = DR("ClientCode")
                .Cells(m_OrdRequesterCode).Value = DR("OrderRequesterCode")
                .Cells(m_BuySell).Value = IIf(drDetail(0)("BuySell") = "B", "Buy-Sell", "Sell-Buy")
                .Cells(m_Price).Value = drDetail(0)("Rate")
                .Cells(m_Qty).Value = drDetail(0)(m_Qty)
                ' Unlike FillOrderGrid, Product here comes from the row's OrderFor value, and
                ' Symbol is written without the expiry.
                .Cells(m_Product).Value = DR("OrderFor")
                .Cells(m_Symbol).Value = DR(m_Symbol)
                .Cells(m_TradedQty).Value = drDetail(0)(m_Qty) - drDetail(0)("PendingQty")
                ' The status shown comes from the first leg. Pending 0 shows executed. Pending
                ' above 0 but below the full quantity shows partly executed unless the order is
                ' "Cancelled". Otherwise the stored status is kept. Example: Qty 50 with
                ' PendingQty 20 shows partly executed, and PendingQty 50 shows the row's own
                ' status.
                If CInt(drDetail(0)("PendingQty")) = 0 Then
                    .Cells(m_Status).Value = OrdStatusExec
                Else
                    If DR(m_Status) <> "Cancelled" And CInt(drDetail(0)("PendingQty")) > 0 And CInt(drDetail(0)("PendingQty")) <> CInt(drDetail(0)(m_Qty)) Then
                        .Cells(m_Status).Value = OrdStatusPartlyExec
                    Else
                        .Cells(m_Status).Value = DR(m_Status)
                    End If
                End If
                .Cells(m_PendingQty).Value = drDetail(0)("PendingQty")
                .Cells(m_ExchOrderId).Value = DR("ExchOrderId")
                ' When ExchOrderTime is 0, both time cells keep their earlier values. For a
                ' modified row these may be the old order's times.
                If DR("ExchOrderTime") <> 0 Then
                    .Cells(m_ExchOrderTime).Value = MyFunc.SecondsFrom1980ToDt(DR("ExchOrderTime"))
                    .Cells(m_ExchOrderTimeToSend).Value = DR("ExchOrderTime")
                End If

                If DR("OrderValidity") = 0 Then
                    .Cells(m_Validity).Value = "Day"
                ElseIf DR("OrderValidity") = 1 Then
                    .Cells(m_Validity).Value = "IOC"
                End If
                .Cells(m_LocalOrderID).Value = DR("UniqueOrderID")
                .Cells(m_SpreadScripCode).Value = DR("ScripCode")
                ' Same colour rules as in FillOrderGrid, applied to the status just derived rather
                ' than to the stored one.
                If GeneralSetting.OrdReqColorSetting Then

                    If .Cells(m_Status).Value = OrdStatusConfByExch Or .Cells(m_Status).Value = OrdStatusPartlyExec Or .Cells(m_Status).Value = "Modified" Or .Cells(m_Status).Value = OrdStatusAHPlaced Or .Cells(m_Status).Value = OrdStatusAHModified Or .Cells(m_Status).Value = OrdStatusSLTriggred Then
                        Dim rowStyleOrder As DataGridViewCellStyle = New DataGridViewCellStyle
                        rowStyleOrder.ForeColor = Drawing.Color.White
                        If drDetail(0)("BuySell").ToString.Trim = "B" Then

                            Dim indx As Integer = Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, "PENDINGB")
                            If indx >= 0 Then
                                rowStyleOrder.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(indx)
                            End If
                        Else

                            Dim indx As Integer = Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, "PENDINGS")
                            If indx >= 0 Then
                                rowStyleOrder.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(indx)
                            End If
                        End If
                        .DefaultCellStyle = rowStyleOrder
                    Else
                        Dim rowStyleOrder As DataGridViewCellStyle = New DataGridViewCellStyle
                        rowStyleOrder.ForeColor = Drawing.Color.White
                        Dim indx As Integer = Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, .Cells(m_Status).Value.ToString.ToUpper.Trim)
                        If indx >= 0 Then
                            rowStyleOrder.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(indx)
                            .DefaultCellStyle = rowStyleOrder
                        End If
                    End If
                End If
            End With

            lblTotalOrders.Text = "Orders: " & OrderDataGridvw.RowCount

            ' The raw seconds value is passed here, so FillSpredOrderDetail sees a number and
            ' converts it itself.
            FillSpredOrderDetail(DR("BrokerOrderID"), DR(m_Exch), DR("ExchOrderId"), DR("ExchOrderTime"), DR(m_Symbol), CInt(DR("OrderValidity")), DR("ClientCode"), DR(m_Status), DR("OrderRequesterCode"))

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Disables Refresh and starts Timer1. Timer1_Tick turns the button back on after ten ticks.
    ''' </summary>
    Private Sub Disable_RefreshButton()
        Try
            m_DisableCounter = 0
            btnRefresh.Enabled = False
            Me.Timer1.Enabled = True


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Checks the typed client code, chooses the code to request by role, and sends the spread
    ''' order book request. Client and Dealer users then have the button throttled. For a super
    ''' user, a code not yet in CTCLClientList is also made the current client and added.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Dim iPropritaryIDEQ As String = ""
        Try
            If CheckTLClientCode(Trim(QuavotraClientCode.Text)) = False Then
                MsgBox("ClientCode is Not Match")
                Exit Sub
            End If
            ' Non-client roles use the typed code. A Client always uses g_ClientCode, whatever the
            ' box holds.
            If GlobalParam.UserRole <> UserRole.Client Then
                iPropritaryIDEQ = QuavotraClientCode.Text.Trim
            Else
                iPropritaryIDEQ = g_ClientCode
                Call Disable_RefreshButton()
            End If
            If GlobalParam.UserRole = UserRole.Dealer Then
                Call Disable_RefreshButton()
                ' With all-clients ticked, one request covers every client and the client box is
                ' not validated.
                If chkAllClients.Checked Then

                    RequestForSpreadOrderAllClient(False)

                Else
                    If iPropritaryIDEQ = "" Then
                        MsgBox("Client Code can not be blank", MsgBoxStyle.Information, "TT")
                        Exit Sub
                    Else
                        ' A code is accepted if it is in CTCLClientList, or if the client type is
                        ' 6 and the code equals the proprietary id g_PropriteryIDEQ.
                        If Not (GlobalParam.iClientType = 6 And iPropritaryIDEQ = g_PropriteryIDEQ) AndAlso CTCLClientList.IndexOf(iPropritaryIDEQ.Trim) < 0 Then
                            MsgBox("This is not a valid client code. Please Check it", MsgBoxStyle.Information, "Trade Station")
                            Exit Sub
                        End If
                        RequestForSpreadOrderBook(iPropritaryIDEQ)
                    End If
                End If
            Else
                If iPropritaryIDEQ = "" Then
                    MsgBox("ClientCode can not be blanck", MsgBoxStyle.Information, "TT")
                    Exit Sub
                Else
                    RequestForSpreadOrderBook(iPropritaryIDEQ)
                End If

            End If
            ' The proprietary id under client type 6 needs no list handling after the request.
            If GlobalParam.iClientType = 6 And iPropritaryIDEQ = g_PropriteryIDEQ Then
                Exit Sub
            End If
            If GlobalParam.UserRole = UserRole.Dealer Then
                If CTCLClientList.IndexOf(iPropritaryIDEQ.Trim) < 0 Then
                    MsgBox("This is not a valid client code. Please Check it", MsgBoxStyle.Information, "Trade Station")
                    Exit Sub
                End If

            ElseIf GlobalParam.UserRole = UserRole.SupperUser Then
                ' A super user's unknown code becomes the global client, upper-cased, and is
                ' registered through AddClientInSupper after its book has been requested.
                If CTCLClientList.IndexOf(iPropritaryIDEQ.Trim) < 0 Then
                    g_ClientCode = iPropritaryIDEQ.Trim.ToUpper
                    AddClientInSupper(g_ClientCode)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' this function is used to show the legs of the selected spread order from the spread order details
    ''' </summary>
    Private Sub FillSpredOrderDetail(ByVal BrokerOrderId As String, ByVal Exch As String, ByVal ExchOrderId As String, ByVal ExchangeOrderTime As String, ByVal Symbol As String, ByVal OrderValidity As Integer, ByVal ClientCode As String, ByVal Status As String, ByVal OrderRequesterCode As String)

        Try
            Dim dr() As DataRow = Nothing
            dr = GetDataRow(g_DSSpreadOrderDetails, "BrokerOrderId=" & Chr(39) & BrokerOrderId & Chr(39), "")
            ' RowCount follows the number of legs found. No legs gives an upper bound of -1 and a
            ' row count of 0, which empties the detail grid.
            orderDetailsDGV.RowCount = dr.GetUpperBound(0) + 1
            If dr.GetUpperBound(0) >= 0 Then
                For i = 0 To dr.GetUpperBound(0)
                    With orderDetailsDGV.Rows(i)
                        ' Unlike the main grid, the leg's BuySell code is shown as stored rather
                        ' than turned into "Buy-Sell" or "Sell-Buy".
                        .Cells(m_BrokerOrderId).Value = CInt(dr(i)("BrokerOrderId"))
                        .Cells(m_Exch).Value = Exch
                        .Cells(m_ClientCode).Value = ClientCode
                        .Cells(m_OrdRequesterCode).Value = OrderRequesterCode
                        .Cells(m_BuySell).Value = dr(i)("BuySell")
                        .Cells(m_Price).Value = dr(i)("Rate")
                        .Cells(m_Qty).Value = dr(i)(m_Qty)
                        .Cells(m_Product).Value = "D"
                        ' The first word of the spread symbol is taken and the leg's expiry
                        ' appended. For example, "ABC E1" becomes "ABC " followed by this leg's
                        ' Expiry value.
                        .Cells(m_Symbol).Value = Symbol.Split(" ")(0) & " " & dr(i)("Expiry")
                        .Cells(m_TradedQty).Value = CInt(dr(i)(m_Qty)) - CInt(dr(i)("PendingQty"))
                        ' Each leg's status is derived from its own quantities with the same rules
                        ' AddRecordInOrderGrid uses for the spread, so legs of one order can show
                        ' different statuses.
                        If CInt(dr(i)("PendingQty")) = 0 Then
                            .Cells(m_Status).Value = OrdStatusExec
                        ElseIf Status <> "Cancelled" And CInt(dr(i)("PendingQty")) > 0 And CInt(dr(i)("PendingQty")) <> CInt(dr(i)(m_Qty)) Then
                            .Cells(m_Status).Value = OrdStatusPartlyExec
                        Else
                            .Cells(m_Status).Value = Status
                        End If
                        .Cells(m_PendingQty).Value = dr(i)("PendingQty")
                        .Cells(m_ExchOrderId).Value = ExchOrderId
                        ' Callers pass either raw seconds (AddRecordInOrderGrid) or an already
                        ' converted date taken from a grid cell (FillOrderGrid and the row
                        ' handlers). Only a numeric value is converted here.
                        If IsNumeric(ExchangeOrderTime) Then
                            .Cells(m_ExchOrderTime).Value = MyFunc.SecondsFrom1980ToDt(ExchangeOrderTime)
                        Else
                            .Cells(m_ExchOrderTime).Value = ExchangeOrderTime
                        End If
                        If OrderValidity = 0 Then
                            .Cells(m_Validity).Value = "Day"
                        ElseIf OrderValidity = 1 Then
                            .Cells(m_Validity).Value = "IOC"
                        End If
                        .Cells(m_LocalOrderID).Value = dr(i)("UniqueOrderID")
                        .Cells(m_SpreadScripCode).Value = dr(i)("ScripCode")

                        ' Row colouring follows the same status and side rules as the main grid,
                        ' applied per leg.
                        If GeneralSetting.OrdReqColorSetting Then
                            If .Cells(m_Status).Value = OrdStatusConfByExch Or .Cells(m_Status).Value = OrdStatusPartlyExec Or .Cells(m_Status).Value = "Modified" Or .Cells(m_Status).Value = OrdStatusAHPlaced Or .Cells(m_Status).Value = OrdStatusAHModified Or .Cells(m_Status).Value = OrdStatusSLTriggred Then
                                Dim rowStyleOrder As DataGridViewCellStyle = New DataGridViewCellStyle

                                rowStyleOrder.ForeColor = Drawing.Color.White
                                If dr(i)("BuySell").ToString.Trim = "B" Then

                                    Dim indx As Integer = Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, "PENDINGB")
                                    If indx >= 0 Then
                                        rowStyleOrder.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(indx)
                                    End If
                                Else

                                    Dim indx As Integer = Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, "PENDINGS")
                                    If indx >= 0 Then
                                        rowStyleOrder.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(indx)
                                    End If
                                End If
                                .DefaultCellStyle = rowStyleOrder
                            Else
                                Dim rowStyleOrder As DataGridViewCellStyle = New DataGridViewCellStyle

                                rowStyleOrder.ForeColor = Drawing.Color.White
                                Dim indx As Integer = Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, .Cells(m_Status).Value.ToString.ToUpper.Trim)
                                If indx >= 0 Then
                                    rowStyleOrder.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(indx)
                                    .DefaultCellStyle = rowStyleOrder
                                End If
                            End If
                        End If
                    End With
                Next i
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
      
    End Sub
    ''' <summary>
    ''' Reads the selected spread row, checks through CheckValidModifyOrCancelOrder that its status
    ''' allows the requested change, and opens the spread order window with the row's values.
    ''' </summary>
    Private Sub OpenSpreadOrderWindowForModifyCancel(ByVal OrderStatus As OrderChangeStatus)
        Dim drv As DataGridViewRow = OrderDataGridvw.CurrentRow

        Try
            Dim rowState As String = drv.Cells(m_Status).Value
            If CheckValidModifyOrCancelOrder(OrderStatus, rowState, "") = False Then Exit Sub
            Dim RequestType As Integer
            Dim Side As Short
            Dim ScripCode As Long
            Dim Exch As String
            Dim ClientCode As String
            Dim Qty As Long
            Dim LPrice As Double
            Dim ExchOrderID As Long
            Dim TradedQty As Integer
            Dim ExchOrderTime As Integer


            RequestType = OrderStatus
            ' "Buy-Sell" maps to side 0 and any other text, including "Sell-Buy", maps to 1.
            Side = IIf(drv.Cells(m_BuySell).Value = "Buy-Sell", 0, 1)
            ScripCode = CLng(drv.Cells(m_SpreadScripCode).Value)
            Exch = drv.Cells(m_Exch).Value.ToString
            ClientCode = drv.Cells(m_ClientCode).Value.ToString
            Qty = CLng(drv.Cells(m_Qty).Value)
            LPrice = CDbl(drv.Cells(m_Price).Value)
            ExchOrderID = CLng(drv.Cells(m_ExchOrderId).Value)
            TradedQty = CInt(drv.Cells(m_TradedQty).Value)
            ' Taken from the hidden raw column, not from the displayed date, so the window gets
            ' the numeric value.
            ExchOrderTime = CInt(drv.Cells(m_ExchOrderTimeToSend).Value) 'seconds since 1980
            Dim iBrokerOrderID As Long = CInt(drv.Cells(m_BrokerOrderId).Value)
            OpenSpreadOrderWindow(RequestType, Side, ScripCode, Exch, ClientCode, Qty, LPrice, ExchOrderID, TradedQty, ExchOrderTime, iBrokerOrderID)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnModify_Click(sender As Object, e As EventArgs) Handles btnModify.Click
        Try
            ' Modify and Cancel refuse to act when CheckTLClientCode rejects the code in the
            ' client box.
            If CheckTLClientCode(Trim(QuavotraClientCode.Text)) = False Then
                MsgBox("ClientCode is Not Match")
                Exit Sub
            End If
            OpenSpreadOrderWindowForModifyCancel(OrderChangeStatus.Modify)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Try
            If CheckTLClientCode(Trim(QuavotraClientCode.Text)) = False Then
                MsgBox("ClientCode is Not Match")
                Exit Sub
            End If
            OpenSpreadOrderWindowForModifyCancel(OrderChangeStatus.Cancel)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Sets up upper-case autocomplete on the client box from g_ClientCodeForAutoFill. For client
    ''' type 1 it also fills in the current client and locks the box for Client users.
    ''' </summary>
    Private Sub FillClients()
        Try
            QuavotraClientCode.AutoCompleteSource = AutoCompleteSource.CustomSource
            QuavotraClientCode.CaseType = QUAVOTRA.eCase.UPPER
            QuavotraClientCode.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            QuavotraClientCode.AutoCompleteCustomSource = g_ClientCodeForAutoFill
            If GlobalParam.iClientType = 1 Then
                QuavotraClientCode.Text = g_ClientCode
                QuavotraClientCode.Enabled = If(GlobalParam.UserRole = UserRole.Client, False, True)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Runs when the client box loses focus. For any role except Client, a code different from
    ''' g_ClientCode is passed to frmMDI.ChangeManagerMapping and the grid is refilled;
    ''' FillOrderGrid filters on g_ClientCode, so it shows whichever client that global holds
    ''' afterwards.
    ''' </summary>
    Private Sub ChangeCurrentClient()
        Try
            If g_ClientCode <> QuavotraClientCode.Text.Trim And GlobalParam.UserRole <> UserRole.Client Then
                frmMDI.ChangeManagerMapping(QuavotraClientCode.Text)
                FillOrderGrid()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub QuavotraClientCode_LostFocus(sender As Object, e As EventArgs) Handles QuavotraClientCode.LostFocus
        Try
            Call ChangeCurrentClient()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub chkAllClients_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllClients.CheckedChanged
        Try
            ' With all clients selected the single-client box is disabled, since its code is not
            ' used for that request.
            If chkAllClients.Checked Then
                QuavotraClientCode.Enabled = False
            Else
                QuavotraClientCode.Enabled = True
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Passes the clicked row's values to FillSpredOrderDetail so that the detail grid shows that
    ''' spread's legs. The time passed is the displayed date, so it is shown without conversion.
    ''' </summary>
    Private Sub OrderDataGridvw_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles OrderDataGridvw.CellClick
        Dim drv As DataGridViewRow = OrderDataGridvw.CurrentRow
        Dim BrokerOrderId As String
        Dim Exch As String
        Dim ExchOrderId As String
        Dim ExchangeOrderTime As String
        Dim Symbol As String
        Dim OrderValidity As Integer
        Dim ClientCode As String
        Dim Status As String
        Dim OrderRequesterCode As String
        Try
            BrokerOrderId = drv.Cells(m_BrokerOrderId).Value
            Exch = drv.Cells(m_Exch).Value
            ExchOrderId = drv.Cells(m_ExchOrderId).Value
            ExchangeOrderTime = drv.Cells(m_ExchOrderTime).Value
            Symbol = drv.Cells(m_Symbol).Value
            ClientCode = drv.Cells(m_ClientCode).Value
            Status = drv.Cells(m_Status).Value
            OrderRequesterCode = drv.Cells(m_OrdRequesterCode).Value

            ' Turns the validity text back into the 0 (Day) or 1 (IOC) code that
            ' FillSpredOrderDetail expects.
            If drv.Cells(m_Validity).Value = "Day" Then
                OrderValidity = 0
            ElseIf drv.Cells(m_Validity).Value.ToString.ToUpper = "IOC" Then
                OrderValidity = 1
            End If

            Call FillSpredOrderDetail(BrokerOrderId, Exch, ExchOrderId, ExchangeOrderTime, Symbol, OrderValidity, ClientCode, Status, OrderRequesterCode)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Handles both KeyDown and KeyUp, so the detail grid follows the current row during keyboard
    ''' navigation. Delete or Shift+F1 opens a cancel and Shift+F2 opens a modify.
    ''' </summary>
    Private Sub OrderDataGridvw_KeyUp(sender As Object, e As KeyEventArgs) Handles OrderDataGridvw.KeyUp, OrderDataGridvw.KeyDown
        Dim dgrved As DataGridViewRow = OrderDataGridvw.CurrentRow
        Dim BrokerOrderId As String
        Dim Exch As String
        Dim ExchOrderId As String
        Dim ExchangeOrderTime As String
        Dim Symbol As String
        Dim OrderValidity As Integer
        Dim ClientCode As String
        Dim Status As String
        Dim OrderRequesterCode As String
        Try
            BrokerOrderId = dgrved.Cells(m_BrokerOrderId).Value
            Exch = dgrved.Cells(m_Exch).Value
            ExchOrderId = dgrved.Cells(m_ExchOrderId).Value
            ExchangeOrderTime = dgrved.Cells(m_ExchOrderTime).Value
            Symbol = dgrved.Cells(m_Symbol).Value
            ClientCode = dgrved.Cells(m_ClientCode).Value
            Status = dgrved.Cells(m_Status).Value
            OrderRequesterCode = dgrved.Cells(m_OrdRequesterCode).Value

            If dgrved.Cells(m_Validity).Value = "Day" Then
                OrderValidity = 0
            ElseIf dgrved.Cells(m_Validity).Value.ToString.ToUpper = "IOC" Then
                OrderValidity = 1
            End If

            Call FillSpredOrderDetail(BrokerOrderId, Exch, ExchOrderId, ExchangeOrderTime, Symbol, OrderValidity, ClientCode, Status, OrderRequesterCode)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

        Try
            If e.KeyCode = Keys.Delete Then
                OpenSpreadOrderWindowForModifyCancel(OrderChangeStatus.Cancel)
            ElseIf e.Shift And e.KeyCode = Keys.F1 Then
                OpenSpreadOrderWindowForModifyCancel(OrderChangeStatus.Cancel)
            ElseIf e.Shift And e.KeyCode = Keys.F2 Then
                OpenSpreadOrderWindowForModifyCancel(OrderChangeStatus.Modify)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' One handler for all three filter combos: changing any of them rebuilds the grid with the new
    ''' filter.
    ''' </summary>
    Private Sub cmbReqcode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbReqcode.SelectedIndexChanged, cmbOrderStatus.SelectedIndexChanged, cmbExch.SelectedIndexChanged
        Try
            FillOrderGrid()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            ' The counter starts at 0 and is checked before it is incremented, so the button comes
            ' back on the tenth tick. The real delay depends on Timer1's interval.
            If m_DisableCounter = 9 Then
                Timer1.Enabled = False
                btnRefresh.Enabled = True
            End If
            m_DisableCounter += 1

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
