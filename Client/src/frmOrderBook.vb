' Shows either an order book or a trade book in one list view, filled from in-memory order-history
' or trade rows that are filtered by the combo boxes on the form. On load it builds the grid
' columns for the chosen window type, applies any saved column order and widths, and posts the
' report fill to the UI thread. Enter in a filter control, the refresh path and outside callers
' all rebuild the grid through UpdateOrderBookReport. Order-book rows can be opened for modify or
' cancel, and column reorder or the hide/unhide dialog saves the layout that ResetColumns reads
' back.
Imports AppUserRights
Imports Functions
Public Class frmOrderBook
    ''' <summary>
    ''' Open puts lblWaitSign over the grid; Close removes it again through CloseWaitSign.
    ''' </summary>
    Enum WaitSignCloseStatus
        Open
        Close
    End Enum
    ' Column names of the both screen 
    Public Const m_ClientCode As String = "ClientCode"
    ''' <summary>
    ''' Besides naming grid columns, several of these strings (ClientCode, ScripCode, Qty, Rate,
    ''' Status, OrgQty, OrderValidity, UniqueOrderID, TradeType) also index the DataRow columns in
    ''' the report fills, and the alignment list and saved layouts refer to columns by these texts.
    ''' Renaming one changes the data lookup and orphans any saved layout entry. m_WithSL is only a
    ''' grid key and header; the row value is read with the literal "WithSL".
    ''' </summary>
    Public Const m_Exch As String = "Exchange"
    Public Const m_ExchType As String = "Exchange Type"
    Public Const m_ScripCode As String = "ScripCode"
    Public Const m_Name As String = "Name"
    Public Const m_BuySell As String = "B/S"
    Public Const m_Qty As String = "Qty"
    Public Const m_OrgQty As String = "OrgQty"
    Public Const m_Rate As String = "Rate"
    Public Const m_AtMarket As String = "At Market"
    Public Const m_OrderFor As String = "Order For"
    Public Const m_WithSL As String = "WtihSL"
    Public Const m_TriggerRate As String = "Trigger Rate"
    Public Const m_SLTriggered As String = "SL Triggered"
    Public Const m_TradedQty As String = "Traded Qty"
    Public Const m_Status As String = "Status"
    Public Const m_PendingQty As String = "Pending Qty"
    Public Const m_BrokerOrderID As String = "Broker OrderID"
    Public Const m_ExchangeOrderID As String = "Exchange OrderID"
    Public Const m_ExchTradeID As String = "Trade ID"
    Public Const m_LastExchangeTime As String = "Exchange Time"
    Public Const m_OrderValidity As String = "OrderValidity"
    Public Const m_OrderValidityDate As String = "OrderValidityDate"
    Public Const m_LocalOrderID As String = "LocalOrderID"
    Public Const m_UniqueOrderID As String = "UniqueOrderID"
    Public Const m_TradeType As String = "TradeType"


    ''' <summary>
    ''' Shared by every instance of this form; each window removes itself from it in
    ''' frmOrderBook_Disposed.
    ''' </summary>
    Public Shared ActiveOrderBook As New ArrayList
    ''' <summary>
    ''' Declared WithEvents so m_frmHideUnhide_FormClosing runs. It is created on demand in
    ''' mnuHideUnhide_Click and set back to Nothing when it closes, so every opening builds a fresh
    ''' dialog.
    ''' </summary>
    Private WithEvents m_frmHideUnhide As Form

    ''' <summary>
    ''' Lets CloseWaitSign re-enter itself on the UI thread.
    ''' </summary>
    Private Delegate Sub cCloseWaitSign()
    ''' <summary>
    ''' Control.Invoke waits until the UI thread has run the call, so the label is gone when this
    ''' returns on any thread.
    ''' </summary>
    Private Sub CloseWaitSign()
        Try
            If Me.InvokeRequired() = True Then
                Dim l_cb As New cCloseWaitSign(AddressOf CloseWaitSign)
                Me.Invoke(l_cb)
            Else
                ' The key matches the Name "Wait" that WaitSignForOrderTrade gives the label; when
                ' no such control is present nothing is removed.
                Me.Controls.RemoveByKey("Wait")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Only the Close branch marshals to the UI thread; the Open branch touches controls directly,
    ''' so it must be set from the UI thread. Any exception is caught and dropped without logging.
    ''' </summary>
    WriteOnly Property WaitSignForOrderTrade() As WaitSignCloseStatus
        Set(ByVal WS As WaitSignCloseStatus)
            Try
                ' The image is loaded only once, the first time the sign opens and the file under
                ' the startup folder exists; later openings reuse it.
                If WS = WaitSignCloseStatus.Open Then
                    lblWaitSign.BackColor = clrLIGHTRED
                    If lblWaitSign.Image Is Nothing AndAlso My.Computer.FileSystem.FileExists(Application.StartupPath & "\" & g_WaitSign) Then
                        lblWaitSign.Image = Image.FromFile(Application.StartupPath & "\" & g_WaitSign)
                    End If
                    lblWaitSign.Width = 35
                    lblWaitSign.Height = 35
                    lblWaitSign.BorderStyle = BorderStyle.FixedSingle
                    ' This name is the key CloseWaitSign removes by; changing it leaves the label
                    ' on the form.
                    lblWaitSign.Name = "Wait"
                    lblWaitSign.BringToFront()
                    Me.Controls.Add(lblWaitSign)
                    ' Sending the grid back keeps the label drawn on top of it whatever order the
                    ' controls were added in.
                    lstvGrid.SendToBack()
                    ' Centres the 35-pixel square over the grid. With a grid 600 wide, 300 high
                    ' and at Top 40: Left = 300 - 17.5 = 282.5 and Top = 40 + 150 - 17.5 = 172.5;
                    ' converting to Integer rounds half to even, giving 282 and 172.
                    lblWaitSign.Left = lstvGrid.Width / 2 - lblWaitSign.Width / 2
                    lblWaitSign.Top = lstvGrid.Top + lstvGrid.Height / 2 - lblWaitSign.Height / 2
                Else
                    CloseWaitSign()
                End If

            Catch ex As Exception

            End Try
        End Set
    End Property
   
    Private m_bIsValueChange As Boolean = False
    Property IsValueChange() As Boolean
        Get
            Return m_bIsValueChange
        End Get
        Set(ByVal value As Boolean)
            m_bIsValueChange = value
        End Set
    End Property
    ''' <summary>
    ''' Must be set before the form loads: Load, CreateGridColumns, ResetColumns, the report choice
    ''' and the ScripName title all branch on it.
    ''' </summary>
    Dim m_WindowType As OdinOrderOrTradeWin         ' Window type is used for the OrderBook or TradeBook
    Public Property WindowType() As OdinOrderOrTradeWin
        Get
            Return m_WindowType
        End Get
        Set(ByVal value As OdinOrderOrTradeWin)
            m_WindowType = value
        End Set
    End Property
    ''' <summary>
    ''' Setting cmbExch.SelectedIndex raises cmbExch_SelectedIndexChanged, which rebuilds
    ''' cmbInstrType, so Exchange has to be set before ExchangeType.
    ''' </summary>
    Dim m_sExch As String                           'Default Exchenge for the  
    Public Property Exchange() As String
        Get
            Return m_sExch
        End Get
        Set(ByVal value As String)
            m_sExch = value
            ' When index 0 is already selected no change event fires, so the instrument list is
            ' rebuilt to "ALL" here by hand.
            If m_sExch = "ALL" Then
                cmbExch.SelectedIndex = 0
                cmbInstrType.Items.Clear()
                cmbInstrType.Items.Add("ALL")
                cmbInstrType.SelectedIndex = 0
            Else
                ' "N" selects the "NSE" item and every other code selects "BSE"; both rely on
                ' those texts being present in cmbExch.
                If m_sExch = "N" Then
                    cmbExch.SelectedIndex = cmbExch.Items.IndexOf("NSE")
                Else
                    cmbExch.SelectedIndex = cmbExch.Items.IndexOf("BSE")
                End If
            End If
        End Set
    End Property
    Dim m_sExchType As String
    Public Property ExchangeType() As String
        Get
            Return m_sExchType
        End Get
        Set(ByVal value As String)
            ' The branch below reads m_sExch, so with Exchange not yet set the choice is made from
            ' whatever exchange was stored before.
            m_sExchType = value
            ' Relies on the NSE list built in cmbExch_SelectedIndexChanged: index 1 is "E",
            ' index 2 is "F+O" and index 3 is "Currency". "C" or "E" picks index 1, "U" picks
            ' index 3 and any other type picks index 2. For a
            ' non-NSE exchange the list holds only "ALL".
            If m_sExch = "N" Then
                If m_sExchType = "ALL" Then
                    cmbInstrType.SelectedIndex = 0
                Else
                    If m_sExchType = "C" Or m_sExchType = "E" Then
                        cmbInstrType.SelectedIndex = 1
                    ElseIf m_sExchType = "U" Then
                        cmbInstrType.SelectedIndex = 3
                    Else
                        cmbInstrType.SelectedIndex = 2
                    End If
                End If
            Else
                cmbInstrType.SelectedIndex = 0
            End If
        End Set
    End Property
    ''' <summary>
    ''' The name also appears in the criteria text built by getStatus.
    ''' </summary>
    Dim m_sScripName As String
    Public Property ScripName() As String
        Get
            Return m_sScripName
        End Get
        Set(ByVal value As String)
            m_sScripName = value
            ' Set WindowType first, since the title is chosen from it.
            If m_WindowType = OdinOrderOrTradeWin.OrderBook Then
                Me.Text = "Order Book [" & m_sScripName & "]"
            Else
                Me.Text = "Trade Book [" & m_sScripName & "]"
            End If
        End Set
    End Property
    ''' <summary>
    ''' A value above zero adds a ScripCode clause in CommanCondition and stops Load from resetting
    ''' the exchange and instrument combos to index 0.
    ''' </summary>
    Dim m_lScripCode As Long = 0                       'Default Scrip code for the 
    Public Property ScripCode() As Long
        Get
            Return m_lScripCode
        End Get
        Set(ByVal value As Long)
            m_lScripCode = value
        End Set
    End Property
    ''' <summary>
    ''' One handler for Enter in every filter control: it validates the inputs and rebuilds the
    ''' report; other keys are ignored.
    ''' </summary>
    Private Sub cmbExch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
    cmbClientCode.KeyDown, dtpToTime.KeyDown, dtpFromTime.KeyDown, cmbBS.KeyDown, cmbOrdType.KeyDown, cmbOrderStatus.KeyDown, cmbInstrType.KeyDown, cmbExch.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' With iClientType 1 the logged-in code is used and the client combo is ignored;
                ' otherwise the combo text is upper-cased and trimmed in place first.
                Dim sClientCode As String = g_ClientCode
                If iClientType <> 1 Then
                    Me.cmbClientCode.Text = Me.cmbClientCode.Text.ToUpper.Trim
                    sClientCode = Me.cmbClientCode.Text
                End If
                ' When From is after To, both pickers go back to ClearDt and ClearDt plus 12
                ' hours, and no rebuild happens.
                If dtpFromTime.Value.CompareTo(dtpToTime.Value) > 0 Then
                    MsgBox("From date can not be greater than To date", MsgBoxStyle.Exclamation, "Message")
                    dtpFromTime.Value = ClearDt
                    dtpToTime.Value = DateAdd(DateInterval.Hour, 12, ClearDt)
                    Exit Sub
                End If
                ' The criteria text is refreshed before the client check, so it changes even when
                ' the rebuild is then refused.
                getStatus()
                ' For iClientType 5 and above a specific client code must pass CheckClient; "ALL"
                ' skips the check. A failed check returns focus to the client combo and skips the
                ' rebuild.
                If (sClientCode <> "ALL" AndAlso iClientType >= 5) AndAlso CheckClient(sClientCode, True) = False Then
                    If iClientType <> 1 Then
                        Me.cmbClientCode.Focus()
                    End If
                    Exit Sub
                End If
                UpdateOrderBookReport()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The list order matters: CommanCondition turns index 1 into ExchType 'C', 2 into 'D' and 3
    ''' into 'U', and the ExchangeType setter selects by the same indexes.
    ''' </summary>
    Private Sub cmbExch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbExch.SelectedIndexChanged
        Try
            cmbInstrType.Items.Clear()
            cmbInstrType.Items.Add("ALL")
            ' Only an exchange whose text starts with "N" gets the extra types. An empty exchange
            ' text makes Substring throw; the error is logged and the list keeps just "ALL" with
            ' nothing selected.
            If cmbExch.Text.Substring(0, 1) = "N" Then
                cmbInstrType.Items.Add("E")
                cmbInstrType.Items.Add("F+O")
                cmbInstrType.Items.Add("Currency")
            End If
            cmbInstrType.SelectedIndex = 0
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Removes this window from the shared ActiveOrderBook list; if it is not in the list nothing
    ''' changes.
    ''' </summary>
    Private Sub frmOrderBook_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Dim index As Integer = -1
        Try
            ' IndexOf compares with Equals, which for a form is reference equality, so only this
            ' instance matches.
            index = ActiveOrderBook.IndexOf(Me)
            If index >= 0 Then
                ActiveOrderBook.RemoveAt(index)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Escape closes the window; closing a non-modal form disposes it, which runs
    ''' frmOrderBook_Disposed.
    ''' </summary>
    Private Sub frmOrderBook_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.Escape Then
                Me.Close()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Order matters: columns must exist before ResetColumns and before the fill looks them up by
    ''' key, and the combos are set to their defaults before getStatus and the report read them.
    ''' </summary>
    Private Sub frmOrderBook_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim index As Integer = 0
            FillOrderStatus(cmbOrderStatus)
            ' Below iClientType 5 the client filter is hidden; otherwise the combo holds "ALL"
            ' first, then each entry of CTCLClientList.
            If iClientType < 5 Then
                lblClientCode.Visible = False
                cmbClientCode.Visible = False
            Else
                cmbClientCode.Items.Add("ALL")
                For index = 0 To CTCLClientList.Count - 1
                    cmbClientCode.Items.Add(CTCLClientList(index))
                Next
                cmbClientCode.SelectedIndex = 0
            End If
            ' Builds the columns for the current WindowType and then applies the saved layout.
            CreateGridColumns()
            dtpFromTime.Value = ClearDt
            dtpToTime.Value = DateAdd(DateInterval.Hour, 12, ClearDt)
            cmbBS.SelectedIndex = 0
            cmbOrderStatus.SelectedIndex = 0
            cmbOrdType.SelectedIndex = 0
            ' When the window was opened for one scrip the caller's Exchange and ExchangeType
            ' selections are kept.
            If m_lScripCode <= 0 Then
                cmbExch.SelectedIndex = 0
                cmbInstrType.SelectedIndex = 0
            End If
            ' The report call only posts the fill with BeginInvoke, so the grid is filled after
            ' Load returns.
            getStatus()
            If m_WindowType = OdinOrderOrTradeWin.OrderBook Then
                GenerateOrderReport()
            Else
                GenerateTrateReport()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the one-line filter summary in the status strip. With every combo at index 0 and no
    ''' scrip name it reads "All Orders for All Scrip for All OrderType for NSE+BSE+MCX".
    ''' </summary>
    Private Sub getStatus()
        Try
            Dim sMess As String = ""
            sMess = "All"
            ' Index 0 is the all-sides entry, so the side text is added only when a specific side
            ' is chosen.
            If cmbBS.SelectedIndex > 0 Then
                sMess = sMess & " " & cmbBS.Text
            End If
            If m_sScripName <> "" Then
                sMess = sMess & " Orders for " & m_sScripName & " for "
            Else
                sMess = sMess & " Orders for All Scrip for "
            End If
            If cmbOrdType.SelectedIndex = 0 Then
                sMess = sMess & "All"
            Else
                sMess = sMess & cmbOrdType.Text
            End If
            sMess = sMess & " OrderType for "
            ' Index 0 of cmbExch stands for every exchange and is written out as "NSE+BSE+MCX".
            If cmbExch.SelectedIndex = 0 Then
                sMess = sMess & "NSE+BSE+MCX"
            Else
                sMess = sMess & cmbExch.Text
            End If
            tslblCriteriaMess.Text = sMess
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Public entry used to rebuild the grid. Both reports post their fill with BeginInvoke, so it
    ''' can be called from a worker thread once the window handle exists.
    ''' </summary>
    Public Sub UpdateOrderBookReport()
        Try
            If m_WindowType = OdinOrderOrTradeWin.OrderBook Then
                GenerateOrderReport()
            Else
                GenerateTrateReport()
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Builds the column set for the window type. The report fills look columns up by key, and a
    ''' missing key gives Nothing, so each fill may only touch the columns added here for its window
    ''' type. Key and header text are always the same string, which the hide/unhide dialog relies
    ''' on.
    ''' </summary>
    Private Sub CreateGridColumns()
        Dim strAlignment As String
        Try
            strAlignment = ""
            lstvGrid.Columns.Add(m_ClientCode, m_ClientCode, 80)
            lstvGrid.Columns.Add(m_Exch, m_Exch, 20)
            lstvGrid.Columns.Add(m_ExchType, m_ExchType, 20)
            lstvGrid.Columns.Add(m_ScripCode, m_ScripCode, 50)
            lstvGrid.Columns.Add(m_Name, m_Name, 100)
            lstvGrid.Columns.Add(m_BuySell, m_BuySell, 20)
            lstvGrid.Columns.Add(m_Qty, m_Qty, 70)
            lstvGrid.Columns.Add(m_Rate, m_Rate, 70)
            ' Order-book-only columns; the trade book instead gets OrgQty here and Trade ID and
            ' TradeType further down, and hides the order-status filter.
            If m_WindowType = OdinOrderOrTradeWin.OrderBook Then
                lstvGrid.Columns.Add(m_AtMarket, m_AtMarket, 20)
                ' Only iClientType 15 or 16 gets the Order For column; GenerateOrderReport_thread
                ' checks the same values before filling it.
                If iClientType = 15 Or iClientType = 16 Then
                    lstvGrid.Columns.Add(m_OrderFor, m_OrderFor, 20)
                End If
                lstvGrid.Columns.Add(m_WithSL, m_WithSL, 20)
                lstvGrid.Columns.Add(m_TriggerRate, m_TriggerRate, 70)
                lstvGrid.Columns.Add(m_SLTriggered, m_SLTriggered, 20)
                lstvGrid.Columns.Add(m_TradedQty, m_TradedQty, 70)
                lstvGrid.Columns.Add(m_Status, m_Status, 100)
                ' strAlignment is a comma list of header texts handed to ListViewAlinment. For a
                ' trade book it ends as "OrgQty,Trade ID,ScripCode,Qty,Rate,Pending Qty,Exchange
                ' OrderID"; for an order book it starts with "Trigger Rate,Traded Qty,Broker
                ' OrderID".
                strAlignment = "Trigger Rate,Traded Qty"
                tslblBuyAvgPric.Visible = True : tslblSellAvgPric.Visible = True
            Else
                lstvGrid.Columns.Add(m_OrgQty, m_OrgQty, 60)
                lblOrderStatus.Visible = False : cmbOrderStatus.Visible = False
                cmbOrdType.Enabled = False
                tslblbuyVal.Visible = True
                tslblSellVal.Visible = True
                tslblBuyAvgPric.Visible = False : tslblSellAvgPric.Visible = False
                strAlignment = m_OrgQty
            End If
            ' Pending Qty is shared by both window types and sits between the type-specific
            ' blocks.
            lstvGrid.Columns.Add(m_PendingQty, m_PendingQty, 60)
            If m_WindowType = OdinOrderOrTradeWin.OrderBook Then
                lstvGrid.Columns.Add(m_BrokerOrderID, m_BrokerOrderID, 70)
                strAlignment = strAlignment & ",Broker OrderID"
            End If
            lstvGrid.Columns.Add(m_ExchangeOrderID, m_ExchangeOrderID, 80)
            lstvGrid.Columns.Add(m_LastExchangeTime, m_LastExchangeTime, 70)
            If m_WindowType = OdinOrderOrTradeWin.OrderBook Then
                lstvGrid.Columns.Add(m_OrderValidity, m_OrderValidity, 60)
                lstvGrid.Columns.Add(m_OrderValidityDate, m_OrderValidityDate, 80)
                ' Width 0 keeps these ID columns out of sight while their values stay available;
                ' the hide/unhide dialog lists them unchecked because it treats width 0 or less as
                ' hidden.
                lstvGrid.Columns.Add(m_LocalOrderID, m_LocalOrderID, 0)
                lstvGrid.Columns.Add(m_UniqueOrderID, m_UniqueOrderID, 0)
            Else
                lstvGrid.Columns.Add(m_ExchTradeID, m_ExchTradeID, 70)
                lstvGrid.Columns.Add(m_TradeType, m_TradeType, 70)
                strAlignment = strAlignment & ",Trade ID"
            End If
            ' The shared numeric columns are appended last so the list covers both window types.
            strAlignment = strAlignment & ",ScripCode,Qty,Rate,"
            strAlignment = strAlignment & "Pending Qty,Exchange OrderID"
            lstvGrid.AllowColumnReorder = True
            ' Column reordering by dragging is enabled, and each drag is saved by
            ' lstvGrid_ColumnReordered.
            ListViewAlinment(lstvGrid, strAlignment)
            ' Runs last so any saved order and widths replace the defaults given above.
            ResetColumns()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Applies the saved layout for this window type and g_OrderRequestCode, the same key
    ''' SaveOrderTradeColSetting writes. ColumnName is a comma list of keys; ColumnValues has one
    ''' "name|width|position" entry per key in the same order. An entry "Qty|90|3" moves the Qty
    ''' column to position 3 and sets its width to 90. Keys that no longer exist in the grid are
    ''' skipped.
    ''' </summary>
    Private Sub ResetColumns()
        Dim RS As ReportWinSetting
        Dim indi As Short
        Dim ColCount As Integer
        Dim NewIndex As Integer, NewWidth As Integer
        Dim arrColumnName() As String
        Dim arrColumnValues() As String
        Dim CH As ColumnHeader

        Try
            If m_WindowType = OdinOrderOrTradeWin.OrderBook Then
                RS = getReportWinSetting(g_OrderRequestCode, ReportWinType.OdinOrderWin)
            Else
                RS = getReportWinSetting(g_OrderRequestCode, ReportWinType.OdinTradeWin)
            End If
            ' With no saved setting the default order and widths stay.
            If RS Is Nothing Then Exit Sub
            ' The two lists are read by the same index, so each name needs a matching value entry
            ' with at least three parts; otherwise the index throws and the error is logged,
            ' leaving the remaining entries unapplied.
            arrColumnName = Split(RS.ColumnName, ",")
            arrColumnValues = Split(RS.ColumnValues, ",")
            For ColCount = 0 To arrColumnName.GetUpperBound(0)
                indi = lstvGrid.Columns.IndexOfKey(arrColumnName(ColCount))
                If indi >= 0 Then
                    ' The third part is the position and the second the width; the first repeats
                    ' the name and is not read.
                    NewIndex = Split(arrColumnValues(ColCount), "|")(2)
                    NewWidth = Split(arrColumnValues(ColCount), "|")(1)
                    ' The column is removed and reinserted so its position in the Columns
                    ' collection changes; columns are then reached by that new position.
                    If indi <> NewIndex Then
                        CH = lstvGrid.Columns(indi)
                        lstvGrid.Columns.RemoveAt(indi)
                        lstvGrid.Columns.Insert(NewIndex, CH)
                        lstvGrid.Columns(NewIndex).Width = NewWidth
                    Else
                        lstvGrid.Columns(NewIndex).Width = NewWidth
                    End If
                End If
            Next
            lstvGrid.Refresh()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a filter expression for GetDataRow from the combos and the scrip code. Every clause
    ''' but the exchange one starts with " AND ", so when no exchange is chosen the string begins
    ''' with " AND" and callers cut the first 5 characters. With exchange index 0, instrument index
    ''' 2 and the rest at defaults it returns " AND ExchType='D'", which becomes "ExchType='D'". All
    ''' defaults give "".
    ''' </summary>
    Private Function CommanCondition() As String
        Dim l_sCondition As String = ""
        Try
            If cmbExch.SelectedIndex > 0 Then
                ' Only the first letter of the exchange text is used, for example "N" from "NSE".
                l_sCondition = l_sCondition & "Exch='" & cmbExch.Text.Substring(0, 1) & "'"
            End If
            ' Index 1 filters on 'C', 2 on 'D' and 3 on 'U'; index 0 adds nothing.
            If cmbInstrType.SelectedIndex = 1 Then
                l_sCondition = l_sCondition & " AND ExchType='C'"
            ElseIf cmbInstrType.SelectedIndex = 2 Then
                l_sCondition = l_sCondition & " AND ExchType='D'"
            ElseIf cmbInstrType.SelectedIndex = 3 Then
                l_sCondition = l_sCondition & " AND ExchType='U'"
            End If
            If cmbBS.SelectedIndex > 0 Then
                l_sCondition = l_sCondition & " AND BuySell='" & cmbBS.Text.Substring(0, 1) & "'"
            End If
            ' Single quotes in the client code are doubled so the quoted value stays one literal
            ' in the filter expression.
            If iClientType <> 1 AndAlso cmbClientCode.Text.ToUpper <> "ALL" And cmbClientCode.Text.Trim <> "" Then
                l_sCondition = l_sCondition & " AND ClientCode='" & cmbClientCode.Text.Replace("'", "''") & "'"
            End If
            ' The scrip code is compared as a quoted value.
            If m_lScripCode > 0 Then
                l_sCondition = l_sCondition & " AND ScripCode='" & m_lScripCode & "'"
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' After an exception the part built so far is returned.
        Return l_sCondition
    End Function

    ''' <summary>
    ''' The fill is posted to the UI thread with BeginInvoke, and this call returns before the fill
    ''' is done. (A thread that marshalled back only if InvokeRequired filled the grid itself where
    ''' Mono answered False as the window was shown, alongside the UI thread's fill: orders twice.)
    ''' </summary>
    Public Sub GenerateOrderReport()
        Try
            ' BeginInvoke throws when the window handle does not exist yet; that is logged and no
            ' fill is posted.
            BeginInvoke(New cGenerateOrderReport_thread(AddressOf GenerateOrderReport_thread))
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        
    End Sub
    Private Delegate Sub cGenerateOrderReport_thread()
    ''' <summary>
    ''' Runs on the UI thread through BeginInvoke. It adds the status and stop-loss filters to
    ''' CommanCondition, reads matching rows from g_DSOrderHistory, rebuilds the grid, sums buy and
    ''' sell quantities, and collects the exchange order IDs of orders with traded quantity for the
    ''' average-price labels.
    ''' </summary>
    Private Sub GenerateOrderReport_thread()
        Try
            Dim lOpenBuy As Long = 0, lOpenSell As Long = 0
            Dim drReport() As DataRow
            Dim sCommanCondition As String = ""
            Dim sListView() As String
            Dim i As Integer = 0
            Dim NewIt As ListViewItem
            Dim sExchOrderID As String = ""

            sCommanCondition = CommanCondition()
            ' Choosing the confirmed-by-exchange status also matches rows stored as "Modified" or
            ' "Placed", because the grid shows "Placed" rows under that status text.
            If cmbOrderStatus.SelectedIndex > 0 Then
                If cmbOrderStatus.Text = OrdStatusConfByExch Then
                    sCommanCondition = sCommanCondition & " AND (Status='" & OrdStatusConfByExch & "' OR Status='Modified' OR Status='Placed')"
                Else
                    sCommanCondition = sCommanCondition & " AND Status='" & cmbOrderStatus.Text.Trim & "'"
                End If
            End If
            If cmbOrdType.SelectedIndex = 1 Then
                sCommanCondition = sCommanCondition & " AND WithSL='N'"
            ElseIf cmbOrdType.SelectedIndex = 2 Then
                sCommanCondition = sCommanCondition & " AND WithSL='Y'"
            End If
            ' Strips the leading " AND " left when no exchange is chosen; for " AND WithSL='Y'" it
            ' leaves "WithSL='Y'".
            If sCommanCondition.IndexOf(" AND") = 0 Then
                sCommanCondition = sCommanCondition.Substring(5)
            End If
            ' An empty result is an array with upper bound -1, so the loop below is skipped and
            ' the labels show zero totals.
            drReport = GetDataRow(g_DSOrderHistory, sCommanCondition)

            lstvGrid.Items.Clear()
            ' Every new item starts with one empty cell per column, so each cell can then be set
            ' by its column's index.
            ReDim sListView(0 To lstvGrid.Columns.Count - 1)
            For i = 0 To lstvGrid.Columns.Count - 1
                sListView(i) = ""
            Next
            lstvGrid.Font = GeneralSetting.OrdReportFont
            If drReport.GetUpperBound(0) >= 0 Then
                ' Rows are added from last to first, so the grid lists them in reverse of the
                ' returned order and the last item added, row 0, is selected.
                For i = drReport.GetUpperBound(0) To 0 Step -1
                    With drReport(i)
                        NewIt = New ListViewItem(sListView)
                        lstvGrid.Items.AddRange(New ListViewItem() {NewIt})

                        ' Cells are reached by column key, so they land correctly whatever order
                        ' the saved layout put the columns in.
                        NewIt.SubItems(lstvGrid.Columns(m_ClientCode).Index).Text = .Item(m_ClientCode)
                        NewIt.SubItems(lstvGrid.Columns(m_Exch).Index).Text = .Item("Exch")
                        NewIt.SubItems(lstvGrid.Columns(m_ExchType).Index).Text = .Item("ExchType")
                        NewIt.SubItems(lstvGrid.Columns(m_ScripCode).Index).Text = CLng(.Item(m_ScripCode))
                        NewIt.SubItems(lstvGrid.Columns(m_Name).Index).Text = .Item("ScripName")
                        NewIt.SubItems(lstvGrid.Columns(m_BuySell).Index).Text = .Item("BuySell")

                        ' Totals count the full order Qty per side; rows with any other side value
                        ' are not counted.
                        If .Item("BuySell") = "B" Then
                            lOpenBuy = lOpenBuy + CLng(.Item(m_Qty))
                        ElseIf .Item("BuySell") = "S" Then
                            lOpenSell = lOpenSell + CLng(.Item(m_Qty))
                        End If
                        ' With formatting on, 1234.5 shows as "1,234.50" for rates and 1500 as
                        ' "1,500" for quantities, using the culture's separators; otherwise the
                        ' raw number is shown.
                        If GeneralSetting.FormatedColumnOfReport = True Then
                            NewIt.SubItems(lstvGrid.Columns(m_Rate).Index).Text = Format(CDbl(.Item(m_Rate)), "#,##0.00")
                            NewIt.SubItems(lstvGrid.Columns(m_TriggerRate).Index).Text = Format(CDbl(.Item("SLTriggerRate")), "#,##0.00")
                            NewIt.SubItems(lstvGrid.Columns(m_Qty).Index).Text = Format(CLng(.Item(m_Qty)), "#,##0")
                            NewIt.SubItems(lstvGrid.Columns(m_TradedQty).Index).Text = Format(CLng(.Item("TradedQty")), "#,##0")
                            NewIt.SubItems(lstvGrid.Columns(m_PendingQty).Index).Text = Format(CLng(.Item("PendingQty")), "#,##0")
                        Else
                            NewIt.SubItems(lstvGrid.Columns(m_Rate).Index).Text = CDbl(.Item(m_Rate))
                            NewIt.SubItems(lstvGrid.Columns(m_TriggerRate).Index).Text = CDbl(.Item("SLTriggerRate"))
                            NewIt.SubItems(lstvGrid.Columns(m_Qty).Index).Text = CLng(.Item(m_Qty))
                            NewIt.SubItems(lstvGrid.Columns(m_TradedQty).Index).Text = CLng(.Item("TradedQty"))
                            NewIt.SubItems(lstvGrid.Columns(m_PendingQty).Index).Text = CLng(.Item("PendingQty"))
                        End If
                        NewIt.SubItems(lstvGrid.Columns(m_AtMarket).Index).Text = .Item("AtMarket")
                        If iClientType = 15 Or iClientType = 16 Then
                            NewIt.SubItems(lstvGrid.Columns(m_OrderFor).Index).Text = .Item("OrderFor")
                        End If
                        NewIt.SubItems(lstvGrid.Columns(m_WithSL).Index).Text = .Item("WithSL")
                        NewIt.SubItems(lstvGrid.Columns(m_SLTriggered).Index).Text = .Item("SLTriggered")
                        ' Only orders with traded quantity contribute their exchange order ID,
                        ' quoted and followed by a comma, for example "'A1','B2',".
                        If CLng(.Item("TradedQty")) > 0 Then
                            sExchOrderID = sExchOrderID & "'" & CStr(.Item("ExchOrderId")) & "',"
                        End If

                        ' A stored "Placed" status is shown as the confirmed-by-exchange status
                        ' text.
                        If (Trim(.Item(m_Status)) = "Placed") Then
                            NewIt.SubItems(lstvGrid.Columns(m_Status).Index).Text = OrdStatusConfByExch
                        Else
                            NewIt.SubItems(lstvGrid.Columns(m_Status).Index).Text = .Item(m_Status)
                        End If
                        ' RowStatus and RowColor are parallel arrays: the index found for a status
                        ' text gives its back colour, and a status not in the list leaves the
                        ' default back colour.
                        If GeneralSetting.OrdReqColorSetting = True Then
                            Dim statusIndex As Integer
                            ' Open statuses share one colour per side, found under "PENDINGB" for
                            ' buys and "PENDINGS" for every other side; all other statuses are
                            ' looked up by their upper-cased text.
                            If NewIt.SubItems(lstvGrid.Columns(m_Status).Index).Text = OrdStatusConfByExch Or NewIt.SubItems(lstvGrid.Columns(m_Status).Index).Text = OrdStatusPartlyExec Or NewIt.SubItems(lstvGrid.Columns(m_Status).Index).Text = "Modified" Or NewIt.SubItems(lstvGrid.Columns(m_Status).Index).Text = OrdStatusAHPlaced Or NewIt.SubItems(lstvGrid.Columns(m_Status).Index).Text = OrdStatusAHModified Or NewIt.SubItems(lstvGrid.Columns(m_Status).Index).Text = OrdStatusSLTriggred Then
                                If NewIt.SubItems(lstvGrid.Columns(m_BuySell).Index).Text.Trim = "B" Then
                                    statusIndex = Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, "PENDINGB")
                                    If statusIndex >= 0 Then
                                        NewIt.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(statusIndex)
                                    End If
                                Else
                                    statusIndex = Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, "PENDINGS")
                                    If statusIndex >= 0 Then
                                        NewIt.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(statusIndex)
                                    End If
                                End If
                                NewIt.ForeColor = Color.White
                            Else
                                NewIt.ForeColor = Color.White
                                statusIndex = Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, NewIt.SubItems(lstvGrid.Columns(m_Status).Index).Text.ToUpper)
                                If statusIndex >= 0 Then
                                    NewIt.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(statusIndex)
                                End If
                            End If
                        End If
                        NewIt.SubItems(lstvGrid.Columns(m_BrokerOrderID).Index).Text = CLng(.Item("BrokerOrderId"))
                        NewIt.SubItems(lstvGrid.Columns(m_ExchangeOrderID).Index).Text = .Item("ExchOrderId")
                        ' The value is seconds counted from 1980. "HH" is the 24-hour clock.
                        NewIt.SubItems(lstvGrid.Columns(m_LastExchangeTime).Index).Text = Format(MyFunc.SecondsFrom1980ToDt(.Item("ExchOrderTime")), "HH:mm:ss")
                        ' A null validity leaves both validity cells empty. Only GTD shows a date,
                        ' taken as stored from OrderValidityUpTo; the other validities clear the
                        ' date cell.
                        If Not IsDBNull(.Item(m_OrderValidity)) Then
                            If .Item(m_OrderValidity) = Custom.OrderValidity.Day Then
                                NewIt.SubItems(lstvGrid.Columns(m_OrderValidity).Index).Text = "DAY"
                                NewIt.SubItems(lstvGrid.Columns(m_OrderValidityDate).Index).Text = ""
                            ElseIf .Item(m_OrderValidity) = Custom.OrderValidity.EOS Then
                                NewIt.SubItems(lstvGrid.Columns(m_OrderValidity).Index).Text = "EOS"
                                NewIt.SubItems(lstvGrid.Columns(m_OrderValidityDate).Index).Text = ""
                            ElseIf .Item(m_OrderValidity) = Custom.OrderValidity.GTC Then
                                NewIt.SubItems(lstvGrid.Columns(m_OrderValidity).Index).Text = "GTC"
                                NewIt.SubItems(lstvGrid.Columns(m_OrderValidityDate).Index).Text = ""
                            ElseIf .Item(m_OrderValidity) = Custom.OrderValidity.GTD Then
                                NewIt.SubItems(lstvGrid.Columns(m_OrderValidity).Index).Text = "GTD"
                                NewIt.SubItems(lstvGrid.Columns(m_OrderValidityDate).Index).Text = .Item("OrderValidityUpTo")
                            ElseIf .Item(m_OrderValidity) = Custom.OrderValidity.IOC Then
                                NewIt.SubItems(lstvGrid.Columns(m_OrderValidity).Index).Text = "IOC"
                                NewIt.SubItems(lstvGrid.Columns(m_OrderValidityDate).Index).Text = ""
                            End If
                        End If
                        ' These values go into the zero-width columns, so they are kept with each
                        ' item but not shown unless the user unhides them.
                        NewIt.SubItems(lstvGrid.Columns(m_LocalOrderID).Index).Text = CLng(.Item("LocalOrderId"))
                        If Not IsDBNull(.Item(m_UniqueOrderID)) Then
                            NewIt.SubItems(lstvGrid.Columns(m_UniqueOrderID).Index).Text = (.Item(m_UniqueOrderID))
                        End If
                        If i = 0 Then
                            NewIt.Selected = True
                        End If
                    End With
                Next
            End If
            ' Called even when no order traded; DisplayAvgBuySellPrice then returns without
            ' touching its labels.
            DisplayAvgBuySellPrice(sExchOrderID)

            tslblBuyQty.Text = "Buy Qty : " & lOpenBuy
            tslblSellQty.Text = "Sell Qty : " & lOpenSell
            ' Upper bound plus one is the row count, 0 for an empty result.
            tslblRowNo.Text = "Total No of Rows : " & drReport.GetUpperBound(0) + 1
            lstvGrid.Select() 'for keeping the focus on the Control Grid
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds through UpdateOrderBookReport, which picks the report for the window type.
    ''' </summary>
    Public Sub ChangeGridSetting()
        Try
            UpdateOrderBookReport()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Recomputes the average prices from the grid rather than the data set, gathering the exchange
    ''' order ID of every row whose Traded Qty is above zero. It needs the order-book columns; in a
    ''' trade book the Traded Qty lookup gives Nothing and the error is logged.
    ''' </summary>
    Public Sub DisAvgBuySellAfterTradeComplete()
        Try
            Dim iIndex As Integer
            Dim sExchOrderID As String = ""
            Dim TradedQty As Integer = lstvGrid.Columns(m_TradedQty).Index
            Dim ExchOrderID As Integer = lstvGrid.Columns(m_ExchangeOrderID).Index
            For iIndex = 0 To lstvGrid.Items.Count - 1
                ' The cell text is parsed back to a number here, whether or not it was shown with
                ' group separators.
                If CDbl(lstvGrid.Items(iIndex).SubItems(TradedQty).Text) > 0 Then
                    sExchOrderID = sExchOrderID & "'" & lstvGrid.Items(iIndex).SubItems(ExchOrderID).Text & "',"
                End If
            Next
            DisplayAvgBuySellPrice(sExchOrderID)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Takes a list such as "'A1','B2'," and shows the quantity-weighted average buy and sell price
    ''' from the matching trades in g_DSTradesEquity. Buys of 100 at 10 and 50 at 13 give (1000 +
    ''' 650) / 150 = 11.00. Rows whose side is not "B" count as sells.
    ''' </summary>
    Public Sub DisplayAvgBuySellPrice(ByVal sExchOrderID As String)
        Dim drReports() As DataRow
        Dim i As Integer = 0
        Dim dBuyAvgRate As Object = 0
        Dim dSellAvgRate As Double = 0
        Dim iBSQty As Integer
        Dim iSellQty As Integer
        Dim sCriteria As String
        Try
            ' The shortest usable list, one quoted ID and its comma, is 3 characters; anything
            ' shorter returns early and leaves the labels with their previous text.
            If sExchOrderID.Trim.Length < 3 Then Exit Sub
            ' Drops the trailing comma so the list fits the IN clause, giving ExchangeOrderID IN
            ' ('A1','B2').
            sExchOrderID = sExchOrderID.Substring(0, sExchOrderID.Length - 1)
            sCriteria = "ExchangeOrderID IN (" & sExchOrderID & ")"

            drReports = GetDataRow(g_DSTradesEquity, sCriteria)
            If drReports.GetUpperBound(0) >= 0 Then
                For i = 0 To drReports.GetUpperBound(0)
                    ' Running sums of quantity and rate times quantity per side; dividing them
                    ' after the loop gives the average.
                    If drReports(i)("BuySell") = "B" Then
                        iBSQty += drReports(i).Item(m_Qty)
                        dBuyAvgRate += drReports(i).Item(m_Rate) * drReports(i).Item(m_Qty)
                    Else
                        iSellQty += drReports(i).Item(m_Qty)
                        dSellAvgRate += drReports(i).Item(m_Rate) * drReports(i).Item(m_Qty)
                    End If
                Next
            End If
            ' The division runs only when a side has a positive total value, so a side with no
            ' trades stays 0.
            If dBuyAvgRate > 0 Then
                dBuyAvgRate = dBuyAvgRate / iBSQty
            End If
            If dSellAvgRate > 0 Then
                dSellAvgRate = dSellAvgRate / iSellQty
            End If

            ' The "#,#00.00" pattern keeps at least two integer digits, so 5.5 shows as "05.50"
            ' and 0 as "00.00".
            tslblBuyAvgPric.Text = "Avg. Buy Price : " & Format(dBuyAvgRate, "#,#00.00")
            tslblSellAvgPric.Text = "Avg. Sell Price : " & Format(dSellAvgRate, "#,#00.00")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Same as GenerateOrderReport: the fill is posted to the UI thread.
    ''' </summary>
    Public Sub GenerateTrateReport()
        Try
            BeginInvoke(New cGenerateTrateReport_Thread(AddressOf GenerateTrateReport_Thread))
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        
    End Sub
    Private Delegate Sub cGenerateTrateReport_Thread()
    ''' <summary>
    ''' Runs on the UI thread through BeginInvoke. Only the CommanCondition filters apply; the rows
    ''' from g_DSTradesEquity are added in returned order, and per-side quantity and value totals
    ''' fill the status strip.
    ''' </summary>
    Private Sub GenerateTrateReport_Thread()
        Try
            Dim lOpenBuy As Long = 0, lOpenSell As Long = 0
            Dim drReport() As DataRow
            Dim dNetValue As Double = 0
            Dim dSellNetValue As Double = 0
            Dim sCommanCondition As String = ""
            Dim sListView() As String
            Dim i As Integer = 0
            Dim NewIt As ListViewItem

            sCommanCondition = CommanCondition()
            ' Removes the leading " AND " left when no exchange is chosen, as in the order report.
            If sCommanCondition.IndexOf(" AND") = 0 Then
                sCommanCondition = sCommanCondition.Substring(5)
            End If

            drReport = GetDataRow(g_DSTradesEquity, sCommanCondition)
            lstvGrid.Items.Clear()
            If drReport.GetUpperBound(0) >= 0 Then
                ReDim sListView(0 To lstvGrid.Columns.Count - 1)
                For i = 0 To lstvGrid.Columns.Count - 1
                    sListView(i) = ""
                Next
                ' Unlike the order report, rows keep their returned order and no item is selected.
                For i = 0 To drReport.GetUpperBound(0)
                    With drReport(i)
                        NewIt = New ListViewItem(sListView)
                        lstvGrid.Items.AddRange(New ListViewItem() {NewIt})

                        NewIt.SubItems(lstvGrid.Columns(m_ClientCode).Index).Text = .Item(m_ClientCode)
                        NewIt.SubItems(lstvGrid.Columns(m_Exch).Index).Text = .Item("Exch")
                        NewIt.SubItems(lstvGrid.Columns(m_ExchType).Index).Text = .Item("ExchType")
                        NewIt.SubItems(lstvGrid.Columns(m_ScripCode).Index).Text = CLng(.Item(m_ScripCode))
                        NewIt.SubItems(lstvGrid.Columns(m_Name).Index).Text = .Item("ScripName")
                        NewIt.SubItems(lstvGrid.Columns(m_BuySell).Index).Text = .Item("BuySell")
                        If .Item("BuySell") = "B" Then
                            lOpenBuy = lOpenBuy + CLng(.Item(m_Qty))
                            ' Value per side is the sum of rate times quantity; 100 at 10.5 plus
                            ' 20 at 12 gives 1050 + 240 = 1290.
                            dNetValue = dNetValue + (CDbl(.Item(m_Rate)) * CDbl(.Item(m_Qty)))
                        ElseIf .Item("BuySell") = "S" Then
                            lOpenSell = lOpenSell + CLng(.Item(m_Qty))
                            dSellNetValue = dSellNetValue + (CDbl(.Item(m_Rate)) * CDbl(.Item(m_Qty)))
                        End If
                        If GeneralSetting.FormatedColumnOfReport = True Then
                            NewIt.SubItems(lstvGrid.Columns(m_Qty).Index).Text = Format(CLng(.Item(m_Qty)), "#,##0")
                            NewIt.SubItems(lstvGrid.Columns(m_Rate).Index).Text = Format(CDbl(.Item(m_Rate)), "#,##0.00")
                            NewIt.SubItems(lstvGrid.Columns(m_OrgQty).Index).Text = Format(CLng(.Item(m_OrgQty)), "#,##0")
                            NewIt.SubItems(lstvGrid.Columns(m_PendingQty).Index).Text = Format(CLng(.Item("PendingQty")), "#,##0")
                        Else
                            NewIt.SubItems(lstvGrid.Columns(m_Qty).Index).Text = CStr(CLng(.Item(m_Qty)))
                            NewIt.SubItems(lstvGrid.Columns(m_Rate).Index).Text = CDbl(.Item(m_Rate))
                            NewIt.SubItems(lstvGrid.Columns(m_OrgQty).Index).Text = CLng(.Item(m_OrgQty))
                            NewIt.SubItems(lstvGrid.Columns(m_PendingQty).Index).Text = CLng(.Item("PendingQty"))
                        End If
                        NewIt.SubItems(lstvGrid.Columns(m_ExchangeOrderID).Index).Text = CLng(.Item("ExchangeOrderID"))
                        ' The exchange time is turned into text as a date, so the cell shows the
                        ' culture's general date format.
                        NewIt.SubItems(lstvGrid.Columns(m_LastExchangeTime).Index).Text = MyFunc.SecondsFrom1980ToDt(.Item("ExchangeTradeTime"))
                        NewIt.SubItems(lstvGrid.Columns(m_ExchTradeID).Index).Text = CLng(.Item("ExchangeTradeID"))
                        ' Any trade type other than "ON" is shown as "Offline" with a light blue
                        ' row.
                        If .Item(m_TradeType) = "ON" Then
                            NewIt.SubItems(lstvGrid.Columns(m_TradeType).Index).Text = "Online"
                        Else
                            NewIt.SubItems(lstvGrid.Columns(m_TradeType).Index).Text = "Offline"
                            NewIt.BackColor = Color.LightBlue
                        End If
                    End With
                Next
            End If
            tslblBuyQty.Text = "Buy Qty : " & lOpenBuy
            tslblSellQty.Text = "Sell Qty : " & lOpenSell
            ' After a completed For loop i is one past the upper bound, so it equals the row
            ' count; with no rows the loop is skipped and i stays 0.
            tslblRowNo.Text = "Total No of Rows : " & i
            ' CLng rounds halves to even, so 1234.5 shows 1234 and 1235.5 shows 1236.
            tslblbuyVal.Text = "Buy Value : " & CLng(dNetValue)
            tslblSellVal.Text = "Sell Value : " & CLng(dSellNetValue)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Each label that receives focus passes it to the input it captions, so tabbing or a mnemonic
    ''' onto a label lands in the matching control; the handlers below follow the same pattern.
    ''' </summary>
    Private Sub lblExch_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblExch.GotFocus
        Try
            cmbExch.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub lblInstrType_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblInstrType.GotFocus
        Try
            cmbInstrType.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub lblOrdType_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblOrdType.GotFocus
        Try
            cmbOrdType.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub lblBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblBS.GotFocus
        Try
            cmbBS.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub lblClientCode_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblClientCode.GotFocus
        Try
            cmbClientCode.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub lblOrderStatus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblOrderStatus.GotFocus
        Try
            cmbOrderStatus.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The date labels pass focus to their pickers in the same way.
    ''' </summary>
    Private Sub lblFromTime_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblFromTime.GotFocus
        Try
            dtpFromTime.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub lblToTime_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblToTime.GotFocus
        Try
            dtpToTime.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Clicking the same column again flips the direction; a different column starts ascending. The
    ''' comparer is then chosen by the column's kind of data, and the header arrow image follows the
    ''' direction.
    ''' </summary>
    Private Sub lstvGrid_ColumnClick(ByVal sender As Object, _
        ByVal e As ColumnClickEventArgs) Handles lstvGrid.ColumnClick
        Dim i As Short
        ' Static keeps the last clicked column between calls; it starts at 0, so the first click
        ' on column 0 is treated as a repeat and moves an unsorted grid to ascending.
        Static m_iColumn As Short
        Try
            If e.Column = lstvGrid.Columns(m_LastExchangeTime).Index Then
            End If
            'adding Sorting
            If Not e.Column = m_iColumn Then
                m_iColumn = e.Column
                ' Sort the items in the list in ascending order.
                lstvGrid.Sorting = SortOrder.Ascending
            Else
                If lstvGrid.Sorting = System.Windows.Forms.SortOrder.Ascending Then
                    lstvGrid.Sorting = System.Windows.Forms.SortOrder.Descending
                Else
                    lstvGrid.Sorting = System.Windows.Forms.SortOrder.Ascending
                End If
            End If
            lstvGrid.Sort()
            If m_WindowType = OdinOrderOrTradeWin.OrderBook Then
                ' Or evaluates every term, so each column named here must exist in this window
                ' type; these lists only name columns CreateGridColumns adds for the type being
                ' checked.
                If e.Column = lstvGrid.Columns(m_ScripCode).Index Or e.Column = lstvGrid.Columns(m_Qty).Index Or e.Column = lstvGrid.Columns(m_Rate).Index Or e.Column = lstvGrid.Columns(m_TriggerRate).Index Or e.Column = lstvGrid.Columns(m_TradedQty).Index Or e.Column = lstvGrid.Columns(m_PendingQty).Index Or _
                    e.Column = lstvGrid.Columns(m_BrokerOrderID).Index Or e.Column = lstvGrid.Columns(m_ExchangeOrderID).Index Then
                    lstvGrid.ListViewItemSorter = New ListViewNumericSort(e.Column, _
                        lstvGrid.Sorting)
                ElseIf e.Column = lstvGrid.Columns(m_LastExchangeTime).Index Then
                    lstvGrid.ListViewItemSorter = New ListViewDateSort(e.Column, _
                        lstvGrid.Sorting)
                Else
                    lstvGrid.ListViewItemSorter = New ListViewItemComparer(e.Column, _
                        lstvGrid.Sorting)
                End If
            ElseIf m_WindowType = OdinOrderOrTradeWin.TradeBook Then
                If e.Column = lstvGrid.Columns(m_ScripCode).Index Or e.Column = lstvGrid.Columns(m_Qty).Index Or e.Column = lstvGrid.Columns(m_Rate).Index Or e.Column = lstvGrid.Columns(m_PendingQty).Index Or _
                    e.Column = lstvGrid.Columns(m_ExchangeOrderID).Index Or e.Column = lstvGrid.Columns(m_OrgQty).Index Or e.Column = lstvGrid.Columns(m_ExchTradeID).Index Then
                    lstvGrid.ListViewItemSorter = New ListViewNumericSort(e.Column, _
                        lstvGrid.Sorting)
                ElseIf e.Column = lstvGrid.Columns(m_LastExchangeTime).Index Then
                    lstvGrid.ListViewItemSorter = New ListViewDateSort(e.Column, _
                        lstvGrid.Sorting)
                Else
                    lstvGrid.ListViewItemSorter = New ListViewItemComparer(e.Column, _
                        lstvGrid.Sorting)
                End If
            End If
            ' Clears the arrow from every header before marking the clicked one: image 0 for
            ' ascending, 1 for descending.
            For i = 0 To lstvGrid.Columns.Count - 1
                lstvGrid.Columns(i).ImageIndex = -1
            Next i
            If lstvGrid.Sorting = SortOrder.Ascending Then
                lstvGrid.Columns(e.Column).ImageIndex = 0
            Else
                lstvGrid.Columns(e.Column).ImageIndex = 1
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the layout after a drag. The event is raised before the grid updates DisplayIndex, so
    ''' the new index of every column is worked out here from the old and new positions, then saved
    ''' as "name|width|index" entries in collection order.
    ''' </summary>
    Private Sub lstvGrid_ColumnReordered(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnReorderedEventArgs) Handles lstvGrid.ColumnReordered
        Dim cnt As Integer
        Dim ExistIndex As Integer = -1
        Dim sColumnNames As String
        Dim sColumnValues As String
        Try
            sColumnNames = ""
            sColumnValues = ""
            Me.Cursor = Cursors.WaitCursor
            ' For a move from display 2 to 5, the moved column gets 5, columns shown at 3 to 5
            ' move down by one, and the rest keep their index.
            For cnt = 0 To lstvGrid.Columns.Count - 1
                sColumnNames = sColumnNames & lstvGrid.Columns(cnt).Name & ","
                sColumnValues = sColumnValues & lstvGrid.Columns(cnt).Name & "|" & lstvGrid.Columns(cnt).Width & "|"
                ' For a move from display 5 to 2, columns shown at 2 to 5 move up by one; the
                ' moved column itself is matched by name first and gets 2.
                If e.NewDisplayIndex > e.OldDisplayIndex Then
                    If e.Header.Name = lstvGrid.Columns(cnt).Name Then
                        sColumnValues = sColumnValues & e.NewDisplayIndex & ","
                    Else
                        If e.NewDisplayIndex >= lstvGrid.Columns(cnt).DisplayIndex And e.OldDisplayIndex < lstvGrid.Columns(cnt).DisplayIndex Then
                            sColumnValues = sColumnValues & lstvGrid.Columns(cnt).DisplayIndex - 1 & ","
                        Else
                            sColumnValues = sColumnValues & lstvGrid.Columns(cnt).DisplayIndex & ","
                        End If
                    End If
                Else
                    If e.Header.Name = lstvGrid.Columns(cnt).Name Then
                        sColumnValues = sColumnValues & e.NewDisplayIndex & ","
                    Else
                        ' The moved column also meets this range test, but the name check above
                        ' catches it first.
                        If e.NewDisplayIndex <= lstvGrid.Columns(cnt).DisplayIndex And e.OldDisplayIndex >= lstvGrid.Columns(cnt).DisplayIndex Then
                            sColumnValues = sColumnValues & lstvGrid.Columns(cnt).DisplayIndex + 1 & ","
                        Else
                            sColumnValues = sColumnValues & lstvGrid.Columns(cnt).DisplayIndex & ","
                        End If
                    End If
                End If
            Next
            ' Trailing commas are cut before saving; ResetColumns splits on the commas.
            If sColumnNames.Trim <> "" Then
                sColumnNames = sColumnNames.Substring(0, sColumnNames.Length - 1)
                sColumnValues = sColumnValues.Substring(0, sColumnValues.Length - 1)
                SaveOrderTradeColSetting(sColumnNames, sColumnValues)
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' Sets the cursor back here as well, so it is restored even after an exception.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Writes the layout under g_OrderRequestCode and the window type, the same key ResetColumns
    ''' reads.
    ''' </summary>
    Public Sub SaveOrderTradeColSetting(ByVal p_sColumnNames As String, ByVal p_sColumnValues As String)
        Try
            Dim RS As New ReportWinSetting
            RS.ClientCode = g_OrderRequestCode
            If m_WindowType = OdinOrderOrTradeWin.OrderBook Then
                RS.ReportWin = ReportWinType.OdinOrderWin
            Else
                RS.ReportWin = ReportWinType.OdinTradeWin
            End If
            RS.ColumnName = p_sColumnNames
            RS.ColumnValues = p_sColumnValues
            setReportWinSetting(RS)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Delete or Shift+F1 opens the selected order for cancel and Shift+F2 for modify; Delete
    ''' matches the first test with or without Shift.
    ''' </summary>
    Private Sub lstvGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstvGrid.KeyDown
        Try
            If e.KeyCode = Keys.Delete Then
                OpenSelectedOrderWindow(OrderChangeStatus.Cancel)
            ElseIf e.Shift = True And e.KeyCode = Keys.F1 Then
                OpenSelectedOrderWindow(OrderChangeStatus.Cancel)
            ElseIf e.Shift = True And e.KeyCode = Keys.F2 Then
                OpenSelectedOrderWindow(OrderChangeStatus.Modify)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Collects the focused row's details, looks up the scrip master and order history, checks the
    ''' action with CheckValidModifyOrCancelOrder and opens the order window for the row's exchange.
    ''' Exchange "N" or "B" opens the equity, derivative and currency window with the pending
    ''' quantity; "M" opens the commodity window with the order quantity and validity; any other
    ''' exchange opens nothing.
    ''' </summary>
    Private Sub OpenSelectedOrderWindow(ByVal OrderStatus As OrderChangeStatus)
        Dim l_sSelectdScripCode As String
        Dim l_dSelectedRate As Double
        Dim l_drList() As DataRow
        Dim l_iBrokerOrderID As Integer = 0
        Dim l_sClientCode As String = ""
        Dim l_lOrderEntryTime As Long
        Dim l_sSearchCondition As String
        Dim l_bToSquare As Boolean = False
        Dim l_bPropOrder As String

        Dim b_Disc_Qty As Integer
        Dim l_sInstrumentType As String
        Dim l_sExpiry As String
        Dim l_dStrikeRate As Double
        Dim l_sCPType As String
        Dim l_lTerminalID As Long

        Dim l_bAtMarketStatus As Boolean
        Dim l_iWireCat As String
        Dim l_sBS As String
        Dim l_iBS As Short
        Dim l_bWithSL As Boolean
        Dim l_bValidAfterHrsOrder As Boolean
        Dim l_bSLTriggered As Boolean
        Dim l_dSLTriggerRate As Double
        Dim l_bAHExecutedQty As Boolean
        Dim l_sStatus As String

        Dim l_EntryType As String
        Try
            ' Does nothing when the application is not logged in.
            If Not AppLoginStatus Then
                Exit Sub
            End If
            ' With no focused item FocusedItem is Nothing and reading its Index throws; the inner
            ' Try turns that into a quiet exit.
            Try
                If lstvGrid.FocusedItem.Index < 0 Then
                    Exit Sub
                End If
            Catch
                Exit Sub
            End Try
            ' Every detail below is read from the grid cell text, so formatted cells pass their
            ' formatted text on.
            With lstvGrid.Items(lstvGrid.FocusedItem.Index)
                l_dSLTriggerRate = 0
                l_bSLTriggered = False
                l_iWireCat = ""
                l_sBS = "D"
                l_iBS = 0
                l_sInstrumentType = ""
                l_bWithSL = .SubItems(lstvGrid.Columns(m_WithSL).Index).Text = "Y"
                l_bSLTriggered = .SubItems(lstvGrid.Columns(m_SLTriggered).Index).Text = "Y"
                l_bAtMarketStatus = .SubItems(lstvGrid.Columns(m_AtMarket).Index).Text = "Y"
                l_sExpiry = ""
                l_dStrikeRate = 0
                l_lTerminalID = 0
                l_bValidAfterHrsOrder = False
                l_sCPType = ""
                ' Cancelling an order still in the prepared-for-exchange status sets the
                ' square-off flag passed to the order window.
                If OrderStatus = OrderChangeStatus.Cancel AndAlso .SubItems(lstvGrid.Columns(m_Status).Index).Text = OrdStatusPrepforExch Then
                    l_bToSquare = True
                End If
                ' Side is 0 for "B" and 1 for every other value.
                l_iBS = IIf(.SubItems(lstvGrid.Columns(m_BuySell).Index).Text = "B", 0, 1)
                l_sSelectdScripCode = .SubItems(lstvGrid.Columns(m_ScripCode).Index).Text
                l_sSearchCondition = "ScripCode='" & l_sSelectdScripCode & "'"
                l_drList = GetDataRow(g_DSScripMaster, l_sSearchCondition)
                If l_drList.GetUpperBound(0) >= 0 Then
                    l_iWireCat = l_drList(0)("WireCat")
                End If
                ' When the scrip master has no row or a blank WireCat, "Z" is used.
                If l_iWireCat.Trim = "" Then
                    l_iWireCat = "Z"
                End If

                l_sStatus = .SubItems(lstvGrid.Columns(m_Status).Index).Text
                If l_sStatus = OrdStatusExec Then
                    l_bAHExecutedQty = True
                End If
                ' CheckValidModifyOrCancelOrder decides from the action, status and WireCat
                ' whether to go on; a refusal ends here.
                If Not CheckValidModifyOrCancelOrder(OrderStatus, l_sStatus, l_iWireCat) Then
                    Exit Sub
                End If

                ' For derivatives ("D") expiry is formatted as ddMMMyyyy from the seconds value,
                ' and an option type starting with "C" becomes "CALL", one starting with "P"
                ' becomes "PUT", and any other value is passed as stored.
                If .SubItems(lstvGrid.Columns(m_ExchType).Index).Text = "D" Then

                    If l_drList.GetUpperBound(0) >= 0 Then
                        l_sExpiry = Format(MyFunc.SecondsFrom1980ToDt(l_drList(0)("Expiry")), "ddMMMyyyy")
                        l_dStrikeRate = l_drList(0)("StrikeRate")
                    End If
                    If l_drList(0)("CPType").ToString.Substring(0, 1) = "C" Then
                        l_sCPType = "CALL"
                    ElseIf l_drList(0)("CPType").ToString.Substring(0, 1) = "P" Then
                        l_sCPType = "PUT"
                    Else
                        l_sCPType = l_drList(0)("CPType")
                    End If
                    l_sInstrumentType = l_drList(0)("Series")
                Else
                    If l_drList.GetUpperBound(0) >= 0 Then
                        l_sInstrumentType = l_drList(0)("Series")
                        l_iWireCat = l_drList(0)("WireCat")
                    End If
                End If
                If .SubItems(lstvGrid.Columns(m_Status).Index).Text = OrdStatusAHPlaced Or _
                    .SubItems(lstvGrid.Columns(m_Status).Index).Text = OrdStatusAHModified Then
                    l_bValidAfterHrsOrder = True
                Else
                    l_bValidAfterHrsOrder = False
                End If
                ' The order history is looked up by the Broker OrderID cell text for fields the
                ' grid does not show.
                l_sSearchCondition = "BrokerOrderId ='" & .SubItems(lstvGrid.Columns(m_BrokerOrderID).Index).Text & "'"
                l_drList = GetDataRow(g_DSOrderHistory, l_sSearchCondition)

                l_dSelectedRate = getCurrentRate(.SubItems(lstvGrid.Columns(m_ScripCode).Index).Text, IIf(l_iBS = 0, OrderBuySell.BUY, OrderBuySell.SELL), .SubItems(lstvGrid.Columns(m_Exch).Index).Text, .SubItems(lstvGrid.Columns(m_ExchType).Index).Text)
                l_sClientCode = .SubItems(lstvGrid.Columns(m_ClientCode).Index).Text
                ' Expects at least one order-history row; with none the index throws, the error is
                ' logged and no window opens.
                l_lOrderEntryTime = l_drList(0)("exchordertime")
                l_bPropOrder = l_drList(0)("PropriteryOrd")
                l_lTerminalID = l_drList(0)("TerminalID")
                b_Disc_Qty = l_drList(0)("DisclosedQty")
                l_EntryType = l_drList(0)("OrderFor")
                ' Both branches pass the trigger rate from the grid; the equity window gets 0
                ' unless the order is with stop-loss.
                If .SubItems(lstvGrid.Columns(m_Exch).Index).Text = "N" Or .SubItems(lstvGrid.Columns(m_Exch).Index).Text = "B" Then
                    OpenOrderWindowODIN_EQ_Deriv_Curr(OrderStatus, l_iBS, Trim(.SubItems(lstvGrid.Columns(m_Exch).Index).Text), .SubItems(lstvGrid.Columns(m_ExchType).Index).Text, .SubItems(lstvGrid.Columns(m_ScripCode).Index).Text, .SubItems(lstvGrid.Columns(m_Name).Index).Text, l_sInstrumentType, .SubItems(lstvGrid.Columns(m_Rate).Index).Text, l_dSelectedRate, .SubItems(lstvGrid.Columns(m_PendingQty).Index).Text, b_Disc_Qty, l_bWithSL, l_sClientCode, IIf(l_bWithSL = True, .SubItems(lstvGrid.Columns(m_TriggerRate).Index).Text, 0), False, l_bAtMarketStatus, getInstrumentType(.SubItems(lstvGrid.Columns(m_ScripCode).Index).Text), l_sExpiry, l_dStrikeRate, l_sCPType, .SubItems(lstvGrid.Columns(m_ExchangeOrderID).Index).Text, .SubItems(lstvGrid.Columns(m_Qty).Index).Text, .SubItems(lstvGrid.Columns(m_TradedQty).Index).Text, l_lOrderEntryTime, l_bValidAfterHrsOrder, .SubItems(lstvGrid.Columns(m_BrokerOrderID).Index).Text, False, l_bPropOrder, l_lTerminalID, l_iWireCat, l_EntryType, l_bAHExecutedQty, l_bToSquare, False, l_bSLTriggered)
                ' The commodity window also takes validity and validity date straight from the
                ' order-history row.
                ElseIf .SubItems(lstvGrid.Columns(m_Exch).Index).Text = "M" Then
                    OpenOrderWindowForCommodity(OrderStatus, l_iBS, Trim(.SubItems(lstvGrid.Columns(m_Exch).Index).Text), .SubItems(lstvGrid.Columns(m_ExchType).Index).Text, .SubItems(lstvGrid.Columns(m_ScripCode).Index).Text, .SubItems(lstvGrid.Columns(m_Name).Index).Text, .SubItems(lstvGrid.Columns(m_Rate).Index).Text, l_dSelectedRate, .SubItems(lstvGrid.Columns(m_Qty).Index).Text, b_Disc_Qty, .SubItems(lstvGrid.Columns(m_WithSL).Index).Text = "Y", l_sClientCode, .SubItems(lstvGrid.Columns(m_TriggerRate).Index).Text, l_bAtMarketStatus, l_sExpiry, .SubItems(lstvGrid.Columns(m_ExchangeOrderID).Index).Text, .SubItems(lstvGrid.Columns(m_Qty).Index).Text, .SubItems(lstvGrid.Columns(m_TradedQty).Index).Text, l_lOrderEntryTime, l_bValidAfterHrsOrder, .SubItems(lstvGrid.Columns(m_BrokerOrderID).Index).Text, False, l_bPropOrder, l_lTerminalID, l_EntryType, l_bAHExecutedQty, l_bToSquare, CType(l_drList(0)(m_OrderValidity), Custom.OrderValidity), l_drList(0)("OrderValidityUpTo"), .SubItems(lstvGrid.Columns(m_SLTriggered).Index).Text = "Y")
                End If
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A width of -1 sizes each column to its longest item, which also makes zero-width hidden
    ''' columns visible again.
    ''' </summary>
    Private Sub mnuSizeToFit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSizeToFit.Click
        Dim l_CH As ColumnHeader
        Try
            For Each l_CH In lstvGrid.Columns
                l_CH.Width = -1
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the grid as tab-separated text: a header line, then one line per item. Columns follow
    ''' collection order, not display order, hidden columns included, and every line ends with a
    ''' tab.
    ''' </summary>
    Private Sub mnuCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        Dim sCopyText As String
        Dim iCol, iRow As Integer
        Dim l_CH As ColumnHeader
        Try
            sCopyText = ""
            For Each l_CH In lstvGrid.Columns
                sCopyText = sCopyText & l_CH.Text & vbTab
            Next
            ' The newline is written before each row, so the text has no trailing newline.
            For iRow = 0 To lstvGrid.Items.Count - 1
                sCopyText = sCopyText & vbNewLine
                For iCol = 0 To lstvGrid.Columns.Count - 1
                    sCopyText = sCopyText & lstvGrid.Items(iRow).SubItems(iCol).Text & vbTab
                Next
            Next
            My.Computer.Clipboard.SetText(sCopyText)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles grid lines and keeps the menu check mark in step with them.
    ''' </summary>
    Private Sub mnuGrid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGrid.Click
        Try
            mnuGrid.Checked = Not (mnuGrid.Checked)
            lstvGrid.GridLines = Not (lstvGrid.GridLines)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one line per open order (confirmed, partly executed, Modified, SL triggered or
    ''' Placed) from the grid text, for example "Exch : N Order Type : Buy Scrip Code : ...
    ''' ExchangeOrderTime ...". Any side other than "B" is written as Sell. Returns "" when no row
    ''' matches or on error.
    ''' </summary>
    Private Function CreateConfirmationMess() As String
        Dim sConfirMess As String = ""
        Dim i As Integer = 0
        Try
            For i = 0 To lstvGrid.Items.Count - 1
                With lstvGrid.Items(i)
                    ' Status is compared as shown in the grid.
                    If (.SubItems(lstvGrid.Columns(m_Status).Index).Text = OrdStatusConfByExch) Or _
                        (.SubItems(lstvGrid.Columns(m_Status).Index).Text = OrdStatusPartlyExec) Or _
                        (.SubItems(lstvGrid.Columns(m_Status).Index).Text = "Modified") Or _
                        (.SubItems(lstvGrid.Columns(m_Status).Index).Text = OrdStatusSLTriggred) Or (.SubItems(lstvGrid.Columns(m_Status).Index).Text = "Placed") Then
                        sConfirMess = sConfirMess & "Exch : " & .SubItems(lstvGrid.Columns(m_Exch).Index).Text
                        sConfirMess = sConfirMess & " Order Type : " & IIf(.SubItems(lstvGrid.Columns(m_BuySell).Index).Text = "B", "Buy", "Sell")
                        sConfirMess = sConfirMess & " Scrip Code : " & .SubItems(lstvGrid.Columns(m_ScripCode).Index).Text
                        sConfirMess = sConfirMess & " Scrip Name : " & .SubItems(lstvGrid.Columns(m_Name).Index).Text
                        sConfirMess = sConfirMess & " Quantity : " & .SubItems(lstvGrid.Columns(m_Qty).Index).Text
                        sConfirMess = sConfirMess & " Rate : " & .SubItems(lstvGrid.Columns(m_Rate).Index).Text
                        sConfirMess = sConfirMess & " BrokerOrderID : " & .SubItems(lstvGrid.Columns(m_BrokerOrderID).Index).Text
                        sConfirMess = sConfirMess & " ExchangeOrderID : " & .SubItems(lstvGrid.Columns(m_ExchangeOrderID).Index).Text
                        sConfirMess = sConfirMess & " ExchangeOrderTime " & .SubItems(lstvGrid.Columns(m_LastExchangeTime).Index).Text
                        sConfirMess = sConfirMess & vbNewLine
                    End If
                End With
            Next
            Return sConfirMess
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Writes the same tab-separated text as mnuCopy_Click to the chosen file; the .xls filter sets
    ''' only the offered file name, the content is plain text.
    ''' </summary>
    Private Sub mnuSaveToFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSaveToFile.Click
        Dim sCopyText As String
        Dim iCol, iRow As Integer
        Dim l_CH As ColumnHeader
        Try
            With SaveFileDialog1
                ' Nothing is written when the dialog is cancelled.
                .Filter = "Excel (*.xls)|*.xls"
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    sCopyText = ""
                    For Each l_CH In lstvGrid.Columns
                        sCopyText = sCopyText & l_CH.Text & vbTab
                    Next
                    For iRow = 0 To lstvGrid.Items.Count - 1
                        sCopyText = sCopyText & vbNewLine
                        For iCol = 0 To lstvGrid.Columns.Count - 1
                            sCopyText = sCopyText & lstvGrid.Items(iRow).SubItems(iCol).Text() & vbTab
                        Next
                    Next
                    MyFileIO.WriteToFile(.FileName, sCopyText, True)
                End If
            End With
            
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Menu route to the same modify path as Shift+F2.
    ''' </summary>
    Private Sub mnuModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuModify.Click
        Try
            OpenSelectedOrderWindow(OrderChangeStatus.Modify)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCancel.Click
        Try
            OpenSelectedOrderWindow(OrderChangeStatus.Cancel)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Requests fresh orders and trades. For client types other than 15 and 16 the button is
    ''' disabled and Timer1 re-enables it later. For iClientType 5 and above an empty client text
    ''' requests nothing, a specific client must pass CheckClient, and "ALL" or index 0 requests
    ''' every client; lower types request their own code.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Dim sTempStr As String = ""
        Dim iCnt As Integer = 0
        Try

            ' m_iButtonTime is reset before the timer starts so the delay always counts from this
            ' click.
            If iClientType <> 15 And iClientType <> 16 Then
                m_iButtonTime = 0
                btnRefresh.Enabled = False
                Timer1.Enabled = True
            End If

            ' Index 0 of cmbClientCode is "ALL", added first in frmOrderBook_Load.
            If iClientType >= 5 Then
                If cmbClientCode.Text.Trim <> "" Then

                    If Not cmbClientCode.SelectedIndex = 0 And Not cmbClientCode.Text.ToUpper = "ALL" Then
                        If CheckClient(cmbClientCode.Text.Trim, True) = False Then
                            Exit Sub
                        Else
                            RequestForOrderAndTrade(cmbClientCode.Text.Trim, False)
                        End If
                    ElseIf cmbClientCode.SelectedIndex = 0 Or cmbClientCode.Text.ToUpper = "ALL" Then
                        btnRefresh.Enabled = False
                        ' The button is disabled only for the duration of this call and then
                        ' enabled, which ends the timer's delay early.
                        RequestOrderForAllClient()
                        btnRefresh.Enabled = True
                    End If
                End If
            Else
                RequestForOrderAndTrade(g_ClientCode, False)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            ' On an error the wait sign is closed so it does not stay over the grid.
            WaitSignForOrderTrade = WaitSignCloseStatus.Close
        End Try
    End Sub
    ''' <summary>
    ''' Ticks counted since the last refresh click.
    ''' </summary>
    Private m_iButtonTime As Integer
    ''' <summary>
    ''' The count rises from 0 to 16 over the first 16 ticks, and the 17th tick stops the timer and
    ''' enables the button.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            ' The test is inclusive, so a count of 15 still increments once more before the button
            ' comes back.
            If m_iButtonTime <= 15 Then
                m_iButtonTime += 1
            Else
                Timer1.Enabled = False
                btnRefresh.Enabled = True
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a modal dialog for choosing which columns are visible. The form is created here when
    ''' needed and filled by CreateHideUnhideform; closing it disposes it and clears the field, so
    ''' each opening builds it again.
    ''' </summary>
    Private Sub mnuHideUnhide_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHideUnhide.Click
        Try
            If m_frmHideUnhide Is Nothing Then
                m_frmHideUnhide = New Form
            End If
            ' The icon comes from the CommanForm resources.
            Dim objResources As New System.ComponentModel.ComponentResourceManager(GetType(CommanForm))
            CreateHideUnhideform()
            m_frmHideUnhide.Text = "Hide/Unhide Columns"
            m_frmHideUnhide.Icon = CType(objResources.GetObject("$this.Icon"), System.Drawing.Icon)
            m_frmHideUnhide.ShowDialog()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the dialog with a checked list of header texts in display order plus Accept and Cancel
    ''' buttons. An item is checked when its column's width is above 0.
    ''' </summary>
    Private Sub CreateHideUnhideform()
        Try
            If m_frmHideUnhide Is Nothing Then Exit Sub
            Dim ClsChkLBox As New CheckedListBox
            Dim btnAccept As New Button, btnCancel As New Button
            Dim index1 As Integer, index2 As Integer
            m_frmHideUnhide.Height = 331
            m_frmHideUnhide.Width = 168
            m_frmHideUnhide.Controls.Add(ClsChkLBox)
            m_frmHideUnhide.Controls.Add(btnAccept)
            m_frmHideUnhide.Controls.Add(btnCancel)
            ClsChkLBox.Width = 158
            ClsChkLBox.Height = 274
            ClsChkLBox.Name = "ColumnName"
            ClsChkLBox.Location = New Point(1, 2)
            ClsChkLBox.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Right
            btnAccept.Location = New Point(41, 280)
            btnAccept.Width = 59 : btnAccept.Height = 21
            btnCancel.Width = 59 : btnCancel.Height = 21
            btnCancel.Location = New Point(100, 280)
            btnAccept.Anchor = AnchorStyles.Right Or AnchorStyles.Bottom
            btnCancel.Anchor = AnchorStyles.Right Or AnchorStyles.Bottom
            btnAccept.Text = "Accept"
            btnCancel.Text = "Cancel"
            AddHandler btnAccept.Click, AddressOf HideUnhideColumns
            AddHandler btnCancel.Click, AddressOf CloseHideUnhideColumn
            Dim strColName() As String

            ' Header texts are read first in collection order, then each is moved to its
            ' DisplayIndex, so the list ends up in on-screen order. This relies on header texts
            ' being unique.
            ReDim strColName(0 To lstvGrid.Columns.Count - 1)
            For index1 = 0 To lstvGrid.Columns.Count - 1
                strColName(index1) = lstvGrid.Columns(index1).Text
            Next
            ClsChkLBox.Items.AddRange(strColName)
            ' Each pass removes one text and reinserts it at its column's display index, so
            ' columns placed earlier can shift while later ones are moved.
            For index1 = 0 To lstvGrid.Columns.Count - 1
                index2 = ClsChkLBox.Items.IndexOf(lstvGrid.Columns(index1).Text)
                ClsChkLBox.Items.RemoveAt(index2)
                ClsChkLBox.Items.Insert(lstvGrid.Columns(index1).DisplayIndex, lstvGrid.Columns(index1).Text)
                ClsChkLBox.SelectedIndex = lstvGrid.Columns(index1).DisplayIndex
                ' Width 0 or less counts as hidden, which also covers the zero-width ID columns.
                If lstvGrid.Columns(index1).Width <= 0 Then
                    ClsChkLBox.SetItemChecked(lstvGrid.Columns(index1).DisplayIndex, False)
                Else
                    ClsChkLBox.SetItemChecked(lstvGrid.Columns(index1).DisplayIndex, True)
                End If
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Applies the dialog's choices, then saves every column's key, width and current DisplayIndex.
    ''' Items hold header texts but columns are looked up by key; this works because
    ''' CreateGridColumns gives each column the same key and text.
    ''' </summary>
    Private Sub HideUnhideColumns(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim index As Integer
        Dim clChkLBox As CheckedListBox
        Dim sColumnNames, sColumnValues As String
        Try
            sColumnNames = ""
            sColumnValues = ""
            clChkLBox = CType(m_frmHideUnhide.Controls("ColumnName"), CheckedListBox)
            For index = 0 To clChkLBox.Items.Count - 1
                ' A checked hidden column is sized to its content, a checked visible one keeps its
                ' width, and an unchecked one is set to width 0.
                If clChkLBox.GetItemChecked(index) = True Then
                    If lstvGrid.Columns(clChkLBox.Items(index).ToString).Width <= 0 Then
                        lstvGrid.Columns(clChkLBox.Items(index).ToString).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
                    End If
                Else
                    lstvGrid.Columns(clChkLBox.Items(index).ToString).Width = 0
                End If
            Next
            ' Saved in the same "name|width|index" form that ResetColumns reads back.
            For index = 0 To lstvGrid.Columns.Count - 1
                sColumnNames = sColumnNames & lstvGrid.Columns(index).Name & ","
                sColumnValues = sColumnValues & lstvGrid.Columns(index).Name & "|" & lstvGrid.Columns(index).Width & "|"
                sColumnValues = sColumnValues & lstvGrid.Columns(index).DisplayIndex & ","
            Next
            If sColumnNames.Trim <> "" Then
                sColumnNames = sColumnNames.Substring(0, sColumnNames.Length - 1)
                sColumnValues = sColumnValues.Substring(0, sColumnValues.Length - 1)
                SaveOrderTradeColSetting(sColumnNames, sColumnValues)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            ' The dialog closes after Accept even when an error was logged.
            m_frmHideUnhide.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Cancel closes the dialog without saving.
    ''' </summary>
    Private Sub CloseHideUnhideColumn(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            m_frmHideUnhide.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Disposing and clearing the field here makes the next Hide/Unhide click create a new form.
    ''' </summary>
    Private Sub m_frmHideUnhide_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles m_frmHideUnhide.FormClosing
        Try
            m_frmHideUnhide.Dispose()
            m_frmHideUnhide = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' One label per window, reused each time the wait sign opens; CloseWaitSign only removes it
    ''' from the Controls, so it stays usable.
    ''' </summary>
    Dim WithEvents lblWaitSign As New Label

    Private Sub lblWaitSign_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles lblWaitSign.Paint
        Try

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
