' Builds a net-position view over the trades in g_DSTradesEquity. A tree lists BSE and NSE roots,
' each split into client-wise and security-wise branches whose leaves are the distinct clients or
' "ScripName ScripCode" pairs found in the trades. Selecting a tree node first makes CreateGrid
' rebuild the ListView columns for a GridType, tracked in CurrentGridType. One of AllClient,
' AllScrip, SingleClient or SingleScrip then adds rows of buy, sell and net totals with a
' mark-to-market from the ticker rate. Scrips that have no ticker rate yet are handed to
' SendScripDetail, and UpdatecurrentRate, which marshals itself onto the UI thread, later rewrites
' the rate and MTM cells of matching rows. Column order and width are saved by
' lsvGrid_ColumnReordered and reapplied by ResetColumns after every grid rebuild.
Imports Functions.MyFunc
Public Class frmOdinNetposition
    ''' <summary>
    ''' Scrip codes, as strings, of every row written by SingleClient, AllScrip and SingleScrip.
    ''' SingleClient and SingleScrip clear it themselves, while AllScrip only appends, so its
    ''' callers clear it before a fill.
    ''' </summary>
    Public m_arrContrainScrip As New ArrayList
    ''' <summary>
    ''' Result of UpdatecurrentRate. The marshalling branch returns this field after Invoke
    ''' finishes, so the value set by the run on the UI thread reaches the calling thread.
    ''' </summary>
    Dim m_bReturnValue As Boolean = False
    ''' <summary>
    ''' "B" or "N", taken from the root above the selected node whenever a branch or leaf is
    ''' selected.
    ''' </summary>
    Public m_sSelectedExch As String = ""
    ''' <summary>
    ''' Tree depth of the last branch or leaf selected: 1 for a branch, 2 for a leaf. Selecting a
    ''' root does not change it.
    ''' </summary>
    Public m_lSelectedLevel As Short = 0
    ''' <summary>
    ''' Set to -1, which matches no NoteType member, on each non-root selection, then to the
    ''' branch's Index. The Client Wise branch is added first and Security Wise second, so Index 0
    ''' and 1 line up with ClientWise and SecurityWise.
    ''' </summary>
    Public m_sSelectedPerentType As NoteType
    ''' <summary>
    ''' Text of the selected leaf, whether that is a client code or a "ScripName ScripCode" string.
    ''' It is emptied when a branch is selected.
    ''' </summary>
    Public m_sSelectedClientName As String = ""
    ''' <summary>
    ''' Column layout lsvGrid currently has. Handlers compare against it so columns are rebuilt only
    ''' when the layout changes, and the fill loops check it to stop when the layout changed during
    ''' DoEvents.
    ''' </summary>
    Public CurrentGridType As GridType
    ''' <summary>
    ''' Member values follow the order in which CreateHeaderTree adds the two branches under each
    ''' root.
    ''' </summary>
    Enum NoteType As Integer
        ClientWise
        SecurityWise
    End Enum
    ''' <summary>
    ''' Picks the column set: client rows (AllClient, SingleSecurity) or scrip rows (SingleClient,
    ''' AllSecurity). Only AllClient lacks the MTM and rate columns.
    ''' </summary>
    Enum GridType As Integer
        SingleClient
        AllClient
        SingleSecurity
        AllSecurity
    End Enum

    ''' <summary>
    ''' CreateGrid passes each of these strings as both the column key and its header text.
    ''' Columns.Item(key) lookups in the fill methods, and the names saved by
    ''' lsvGrid_ColumnReordered, therefore all use these exact strings.
    ''' </summary>
    Public Const m_Clientcode = "Client Code"
    Public Const m_Exch As String = "Exch"
    Public Const m_ExchType As String = "ExchType"
    Public Const m_ScripCode As String = "ScripCode"
    Public Const m_Name As String = "Symbol"
    Public Const m_TT As String = "TT"
    Public Const m_BuyQty As String = "Buy Qty"
    Public Const m_AvgBuyRate As String = "Avg Buy Rate"
    Public Const m_BuyValue As String = "Buy Value"
    Public Const m_SellQty As String = "Sell Qty"
    Public Const m_AvgSellRate As String = "Avg Sell Rate"
    Public Const m_SellValue As String = "Sell Value"
    Public Const m_NetQty As String = "Net Qty"
    Public Const m_NetVal As String = "Net Val"
    Public Const m_NetPrice As String = "Net Price"
    Public Const m_MTMVPos As String = "MTMV Pos"
    Public Const m_MtmPL As String = "MtmPL"
    Public Const m_CurrRate As String = "Current Rate"

    ''' <summary>
    ''' The first two are both the key and the text of the root nodes. The other four are keys of
    ''' the branch nodes, whose text is "Client Wise" or "Security Wise".
    ''' </summary>
    Public Const m_NodeBSEDaily As String = "BSE Daily"
    Public Const m_NodeNSEDaily As String = "NSE Daily"
    Public Const m_NodeBClientwise As String = "bClientWise"
    Public Const m_NodeNClientwise As String = "nClientWise"
    Public Const m_NodeBSecurityWise As String = "bSecurityWise"
    Public Const m_NodeNSecurityWise As String = "nSecurityWise"

    ''' <summary>
    ''' Shared by every instance of the form. When an instance is disposed, its Disposed handler
    ''' takes it out of this list.
    ''' </summary>
    Public Shared ActiveNetPostion As New ArrayList

    ''' <summary>
    ''' IndexOf gives -1 when the instance is not in the list, and then nothing is removed.
    ''' </summary>
    Private Sub frmCumulativeTrade_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Dim iIndex As Integer = 0
        Try
            iIndex = ActiveNetPostion.IndexOf(Me)
            If iIndex >= 0 Then
                ActiveNetPostion.RemoveAt(iIndex)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Escape closes the form, which leads on to the Disposed handler above.
    ''' </summary>
    Private Sub frmCumulativeTrade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If (e.KeyCode = Keys.Escape) Then
                Me.Close()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmCumulativeTrade_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadFunction()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The tree is built before the grid. The AllClient layout is created, but it stays without
    ''' rows until a node is selected. CurrentGridType is set to match so the first AllClient
    ''' selection does not rebuild the same columns.
    ''' </summary>
    Sub LoadFunction()
        Try
            CreateHeaderTree()
            CreateGrid(GridType.AllClient)
            CurrentGridType = GridType.AllClient
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#Region "Control"
    ''' <summary>
    ''' Clears and rebuilds the whole tree: two roots, two branches under each root, then leaves
    ''' read from the trades for each branch.
    ''' </summary>
    Private Sub CreateHeaderTree()
        Try
            ' The same variable later holds the NSE root. Both variables are reassigned before
            ' use, so the TreeNode objects created here are not used.
            Dim bseNode As New TreeNode
            Dim childNode As New TreeNode
            trvHeader.Nodes.Clear()
            trvHeader.Nodes.Add(m_NodeBSEDaily, m_NodeBSEDaily)
            trvHeader.Nodes.Add(m_NodeNSEDaily, m_NodeNSEDaily)
            bseNode = trvHeader.Nodes.Item(m_NodeBSEDaily)
            'BSE Daily ====================================================================================================
            bseNode.Nodes.Add(m_NodeBClientwise, "Client Wise")
            bseNode.Nodes.Add(m_NodeBSecurityWise, "Security Wise")
            childNode = bseNode.Nodes.Item(m_NodeBClientwise)
            ' "B" and "N" are the Exch values that AddChildNote filters on. Client leaves go under
            ' the ClientWise branch and scrip leaves under the SecurityWise branch.
            AddChildNote(childNode, NoteType.ClientWise, "B")
            childNode = bseNode.Nodes.Item(m_NodeBSecurityWise)
            AddChildNote(childNode, NoteType.SecurityWise, "B")

            'NSE Daily ====================================================================================================
            bseNode = trvHeader.Nodes.Item(m_NodeNSEDaily)
            bseNode.Nodes.Add(m_NodeNClientwise, "Client Wise")
            bseNode.Nodes.Add(m_NodeNSecurityWise, "Security Wise")

            childNode = bseNode.Nodes.Item(m_NodeNClientwise)
            AddChildNote(childNode, NoteType.ClientWise, "N")
            childNode = bseNode.Nodes.Item(m_NodeNSecurityWise)
            AddChildNote(childNode, NoteType.SecurityWise, "N")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Adds one child per distinct value among the trades of exchange sExch: client codes for
    ''' ClientWise, "ScripName ScripCode" strings for SecurityWise. For example, two trade rows with
    ''' ScripName "ABC " and code 123 give a single node with key and text "ABC 123". Other handlers
    ''' recover the code by taking the text after the last space.
    ''' </summary>
    Private Sub AddChildNote(ByRef ParentNode As TreeNode, ByVal oNodetype As NoteType, ByVal sExch As String)
        Dim sListNode As ArrayList
        Dim row() As DataRow
        Dim lRowNo As Long = 0
        Dim strFilter As String = ""
        Try
            sListNode = New ArrayList()
            lRowNo = 0
            strFilter = ""
            strFilter = "Exch='" & sExch & "'"
            ' If the filter matches nothing and an empty array comes back, its upper bound is -1
            ' and the loop adds no children.
            row = GetDataRow(g_DSTradesEquity, strFilter)
            For lRowNo = 0 To row.GetUpperBound(0)
                With row(lRowNo)
                    If oNodetype = NoteType.ClientWise Then
                        ' Duplicates are checked on the raw ClientCode value, while the node key
                        ' and text are the trimmed code.
                        If sListNode.IndexOf(.Item("ClientCode")) < 0 Then
                            sListNode.Add(.Item("ClientCode"))
                            ParentNode.Nodes.Add(Trim(CStr(.Item("ClientCode"))), Trim(CStr(.Item("ClientCode"))))
                        End If
                    Else
                        ' The same trimmed name-space-code string is used for the duplicate check,
                        ' the node key and the node text.
                        If sListNode.IndexOf(Trim(CStr(.Item("ScripName"))) & " " & Trim(CStr(.Item(m_ScripCode)))) < 0 Then
                            sListNode.Add(Trim(CStr(.Item("ScripName"))) & " " & Trim(CStr(.Item(m_ScripCode))))
                            ParentNode.Nodes.Add(Trim(CStr(.Item("ScripName"))) & " " & Trim(CStr(.Item(m_ScripCode))), Trim(CStr(.Item("ScripName"))) & " " & Trim(CStr(.Item(m_ScripCode))))
                        End If
                    End If
                End With
            Next

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds the columns for a layout. SingleClient and AllSecurity start with Exch, ExchType,
    ''' ScripCode, Symbol and TT; AllClient and SingleSecurity start with Client Code. Every layout
    ''' then gets the nine buy, sell and net columns, and every layout except AllClient adds MTMV
    ''' Pos, MtmPL and Current Rate. That gives 10 columns for AllClient, 13 for SingleSecurity and
    ''' 17 for the other two.
    ''' </summary>
    Private Sub CreateGrid(ByVal oGridType As GridType)
        Dim sCols As String

        Try
            sCols = ""
            lsvGrid.Columns.Clear()
            lsvGrid.AllowColumnReorder = True
            ' Or is not short-circuiting here, but both sides are plain enum comparisons, so the
            ' result is the same.
            If oGridType = GridType.SingleClient Or oGridType = GridType.AllSecurity Then
                lsvGrid.Columns.Add(m_Exch, m_Exch, 20)
                lsvGrid.Columns.Add(m_ExchType, m_ExchType, 20)
                lsvGrid.Columns.Add(m_ScripCode, m_ScripCode, 50)
                lsvGrid.Columns.Add(m_Name, m_Name, 100)
                lsvGrid.Columns.Add(m_TT, m_TT, 20)
                ' sCols lists the header names handed to ListViewAlinment. Exch, ExchType, Symbol,
                ' TT and Client Code are never put in it.
                sCols = "ScripCode,"
            ElseIf oGridType = GridType.AllClient Or oGridType = GridType.SingleSecurity Then
                lsvGrid.Columns.Add(m_Clientcode, m_Clientcode, 60)
            End If


            lsvGrid.Columns.Add(m_BuyQty, m_BuyQty, 70)
            lsvGrid.Columns.Add(m_BuyValue, m_BuyValue, 70)
            lsvGrid.Columns.Add(m_AvgBuyRate, m_AvgBuyRate, 70)
            lsvGrid.Columns.Add(m_SellQty, m_SellQty, 70)
            lsvGrid.Columns.Add(m_SellValue, m_SellValue, 70)
            lsvGrid.Columns.Add(m_AvgSellRate, m_AvgSellRate, 70)
            lsvGrid.Columns.Add(m_NetQty, m_NetQty, 70)
            lsvGrid.Columns.Add(m_NetVal, m_NetVal, 70)
            lsvGrid.Columns.Add(m_NetPrice, m_NetPrice, 70)


            ' The MTM columns are added after the net columns, so Current Rate is always the last
            ' column in the layouts that have it.
            If oGridType = GridType.SingleClient Or oGridType = GridType.SingleSecurity Or oGridType = GridType.AllSecurity Then
                lsvGrid.Columns.Add(m_MTMVPos, m_MTMVPos, 80)
                lsvGrid.Columns.Add(m_MtmPL, m_MtmPL, 70)
                lsvGrid.Columns.Add(m_CurrRate, m_CurrRate, 70)

                sCols = sCols & "MTMV Pos,MtmPL,Current Rate,"
            End If

            sCols = sCols & "Buy Qty,Buy Value,Avg Buy Rate,Sell Qty,"
            sCols = sCols & "Sell Value,Avg Sell Rate,Net Qty,Net Val,Net Price"


            ListViewAlinment(lsvGrid, sCols)

            ' Runs after the columns exist, so the saved order and widths apply to this new
            ' layout.
            ResetColumns()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the saved layout for g_OrderRequestCode and the OdinNetPosition window. ColumnName is
    ''' a comma list of column names, and ColumnValues is a matching comma list of
    ''' "name|width|index" entries as written by lsvGrid_ColumnReordered. For example, an entry "Buy
    ''' Qty|80|3" moves Buy Qty from collection index 1 in the AllClient layout to index 3 and sets
    ''' its width to 80.
    ''' </summary>
    Private Sub ResetColumns()
        Const c_ColumnName As Integer = 0
        Const c_ColumnWidth As Integer = 1
        Const c_ColumnIndex As Integer = 2

        Dim iColumnIndex As Short
        Dim iOldIndex As Integer
        Dim iNewIndex As Integer
        Dim iWidth As Integer
        Dim sColumns() As String
        Dim sColValue() As String
        Dim iCnt As Integer
        Dim objClm As System.Windows.Forms.ColumnHeader
        Dim arrRows As ReportWinSetting

        Try
            arrRows = GroupHandler.getReportWinSetting(g_OrderRequestCode, ReportWinType.OdinNetPosition)
            ' No saved layout means the default order and widths from CreateGrid are kept.
            If arrRows Is Nothing Then Exit Sub
            sColumns = Split(arrRows.ColumnName, ",")
            sColValue = Split(arrRows.ColumnValues, ",")
            For iCnt = 0 To sColumns.GetUpperBound(0)
                ' IndexOfKey gives -1 for a saved name that this layout lacks, for example a scrip
                ' column saved while another grid type was showing, and that entry is skipped.
                iColumnIndex = CShort(lsvGrid.Columns.IndexOfKey(sColumns(iCnt)))
                If iColumnIndex >= 0 Then
                    iOldIndex = CInt(Split(sColValue(iCnt), "|")(c_ColumnIndex))
                    iWidth = CInt(Split(sColValue(iCnt), "|")(c_ColumnWidth))
                    ' Moving only happens when the saved index fits the current column count, so
                    ' Insert stays in range. A column already at its saved index is left alone,
                    ' and its saved width is not applied either.
                    If iColumnIndex <> iOldIndex And iOldIndex < lsvGrid.Columns.Count Then
                        objClm = lsvGrid.Columns(iColumnIndex)
                        ' Remove and Insert shift the other columns, so later entries are compared
                        ' against positions that earlier moves have already changed.
                        lsvGrid.Columns.RemoveAt(iColumnIndex)
                        lsvGrid.Columns.Insert(iOldIndex, objClm)
                        lsvGrid.Columns(iOldIndex).Width = iWidth
                    End If
                End If
            Next
            lsvGrid.Refresh()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "TreeView Selection"
    ''' <summary>
    ''' A root selection changes nothing. A branch (level 1) lists every leaf under it, and a leaf
    ''' (level 2) lists one client or one scrip. Each path makes sure the matching layout is in
    ''' place before it fills rows.
    ''' </summary>
    Private Sub trvHeader_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trvHeader.AfterSelect
        Dim sClient As String
        Dim sScripNameAndCode As String
        Dim sExchange As String
        Dim nodelist As ArrayList
        Dim lClintNodeIndex As Integer
        Dim lSecurityNodeIndex As Integer
        Dim iClientWiseIndex As Integer
        Dim iSecurityWiseIndex As Integer
        Dim lScripCode As Long
        Dim lStrBeginPoint As Integer
        Try
            nodelist = New ArrayList()
            ' Selection state is reset for branches and leaves before the branches below set it
            ' again.
            If e.Node.Level > 0 Then
                m_lSelectedLevel = CShort(e.Node.Level)
                m_sSelectedPerentType = -1
                m_sSelectedClientName = ""
            End If

            If e.Node.Level = 1 Then
                ' Index 0 is the Client Wise branch and 1 is Security Wise, matching the NoteType
                ' values.
                m_sSelectedPerentType = e.Node.Index
                If e.Node.Parent.Name = m_NodeBSEDaily Then
                    m_sSelectedExch = "B"
                    If e.Node.Name = m_NodeBClientwise Then
                        If CurrentGridType <> GridType.AllClient Then
                            CreateGrid(GridType.AllClient)
                            CurrentGridType = GridType.AllClient
                        End If
                        ' AllClient is called with its default row number of -1 and only appends
                        ' rows, so old rows are removed first.
                        lsvGrid.Items.Clear()
                        For lClintNodeIndex = 0 To e.Node.Nodes.Count - 1
                            ' AllClient calls DoEvents, so the user can select another node or the
                            ' layout can change while this loop runs. This check stops adding rows
                            ' once the selection or layout no longer matches.
                            If CurrentGridType <> GridType.AllClient OrElse trvHeader.SelectedNode IsNot e.Node Then Exit For
                            ' One call per client leaf, each adding one row of that client's
                            ' totals on exchange B.
                            AllClient(e.Node, e.Node.Nodes(lClintNodeIndex).Name, "B")
                        Next

                    Else
                        If CurrentGridType <> GridType.AllSecurity Then
                            CreateGrid(GridType.AllSecurity)
                            CurrentGridType = GridType.AllSecurity
                        End If
                        lsvGrid.Items.Clear()
                        ' AllScrip only appends to m_arrContrainScrip, so it is emptied once here
                        ' before all scrips are filled.
                        m_arrContrainScrip.Clear()
                        For lSecurityNodeIndex = 0 To e.Node.Nodes.Count - 1
                            If CurrentGridType <> GridType.AllSecurity OrElse trvHeader.SelectedNode IsNot e.Node Then Exit For
                            ' The code is the key text from the last space onward, leading space
                            ' included, which CLng accepts: "ABC 123" gives " 123" and then 123.
                            ' The "code|exch|exchtype" entries AllScrip returns for scrips without
                            ' a ticker rate are gathered into nodelist.
                            nodelist.AddRange(AllScrip(CLng(e.Node.Nodes(lSecurityNodeIndex).Name.ToString.Substring(e.Node.Nodes(lSecurityNodeIndex).Name.ToString.LastIndexOf(" "))), -1))
                        Next
                        ' All gathered entries go to SendScripDetail in one call after the loop.
                        SendScripDetail(nodelist)
                    End If

                ElseIf e.Node.Parent.Name = m_NodeNSEDaily Then
                    m_sSelectedExch = "N"
                    If e.Node.Name = m_NodeNClientwise Then
                        If CurrentGridType <> GridType.AllClient Then
                            CreateGrid(GridType.AllClient)
                            CurrentGridType = GridType.AllClient
                        End If
                        lsvGrid.Items.Clear()
                        For lClintNodeIndex = 0 To e.Node.Nodes.Count - 1
                            If CurrentGridType <> GridType.AllClient OrElse trvHeader.SelectedNode IsNot e.Node Then Exit For
                            AllClient(e.Node, e.Node.Nodes(lClintNodeIndex).Name, "N")
                        Next
                    Else
                        If CurrentGridType <> GridType.AllSecurity Then
                            CreateGrid(GridType.AllSecurity)
                            CurrentGridType = GridType.AllSecurity
                        End If
                        lsvGrid.Items.Clear()
                        m_arrContrainScrip.Clear()
                        ' Same flow as the BSE branch; here the position of the last space is
                        ' stored before the code is parsed.
                        lStrBeginPoint = -1
                        For lSecurityNodeIndex = 0 To e.Node.Nodes.Count - 1
                            If CurrentGridType <> GridType.AllSecurity OrElse trvHeader.SelectedNode IsNot e.Node Then Exit For
                            lStrBeginPoint = e.Node.Nodes(lSecurityNodeIndex).Name.ToString.LastIndexOf(" ")
                            nodelist.AddRange(AllScrip(CLng(e.Node.Nodes(lSecurityNodeIndex).Name.ToString.Substring(lStrBeginPoint)), -1))
                        Next
                        SendScripDetail(nodelist)
                    End If
                End If

            ElseIf e.Node.Level = 2 Then
                ' For a leaf, the parent branch's Index gives the NoteType.
                m_sSelectedPerentType = e.Node.Parent.Index
                m_sSelectedClientName = e.Node.Text
                'Bse
                If e.Node.Parent.Parent.Name = m_NodeBSEDaily Then
                    m_sSelectedExch = "B"

                    If e.Node.Parent.Name = m_NodeBClientwise Then
                        If CurrentGridType <> GridType.SingleClient Then
                            CreateGrid(GridType.SingleClient)
                            CurrentGridType = GridType.SingleClient
                        End If
                        ' The leaf key is the client code. SingleClient clears the rows itself
                        ' before filling.
                        SingleClient(e.Node.Name.ToString(), "B")
                    Else
                        If CurrentGridType <> GridType.SingleSecurity Then
                            CreateGrid(GridType.SingleSecurity)
                            CurrentGridType = GridType.SingleSecurity
                        End If
                        ' The scrip code is parsed from the leaf key after its last space, as in
                        ' the branch case.
                        SingleScrip(CLng(e.Node.Name.ToString.Substring(e.Node.Name.ToString.LastIndexOf(" "))))
                    End If
                ElseIf e.Node.Parent.Parent.Name = m_NodeNSEDaily Then
                    m_sSelectedExch = "N"
                    If e.Node.Parent.Name = m_NodeNClientwise Then
                        If CurrentGridType <> GridType.SingleClient Then
                            CreateGrid(GridType.SingleClient)
                            CurrentGridType = GridType.SingleClient
                        End If
                        SingleClient(e.Node.Name.ToString(), "N")
                    Else
                        If CurrentGridType <> GridType.SingleSecurity Then
                            CreateGrid(GridType.SingleSecurity)
                            CurrentGridType = GridType.SingleSecurity
                        End If
                        lStrBeginPoint = -1
                        lStrBeginPoint = e.Node.Name.ToString.LastIndexOf(" ")
                        SingleScrip(CLng(e.Node.Name.ToString.Substring(lStrBeginPoint)))
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the distinct ScripCode values of the client's trades on one exchange, in the order
    ''' they first appear in the returned rows. If there are no matches, the list is empty. If an
    ''' exception occurs, it is logged and whatever was gathered so far is returned.
    ''' </summary>
    Private Function ScripListForClients(ByVal sClientCode As String, ByVal sExchange As String) As ArrayList
        Dim sListScrip As New ArrayList
        Dim row() As DataRow
        Dim strFilter As String = ""
        Dim lRowNo As Integer
        Try
            strFilter = "ClientCode='" & sClientCode & "'"
            strFilter = strFilter & " AND Exch='" & sExchange & "'"
            row = GetDataRow(g_DSTradesEquity, strFilter)
            For lRowNo = 0 To row.GetUpperBound(0)
                If sListScrip.IndexOf(row(lRowNo)(m_ScripCode)) < 0 Then
                    sListScrip.Add(row(lRowNo)(m_ScripCode))
                End If
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return sListScrip
    End Function

    ''' <summary>
    ''' Adds one row per scrip of the client, or only for lScripCode when that is non-zero. Each
    ''' scrip's row filter has no Exch term, so the sExch argument is only used by
    ''' ScripListForClients and is then overwritten from each row. With iRowNo left at -1, new rows
    ''' are appended. Otherwise every group overwrites row iRowNo.
    ''' </summary>
    Public Sub SingleClient(ByVal sClientCode As String, ByVal sExch As String, Optional ByVal iRowNo As Integer = -1, Optional ByVal lScripCode As Long = 0)
        Dim NetVal As Double
        Dim nCurrentRate As Double
        Dim CrntMtmPL As Double
        Dim rw() As DataRow
        Dim rowmst() As DataRow
        Dim lRowcnt As Integer
        Dim lScripcnt As Integer
        Dim lScrip As Long
        Dim lbuyQty As Long
        Dim AvgBuy As Single
        Dim AvgSELL As Single
        Dim strFilter As String = ""
        Dim ScripListForClient As ArrayList
        Dim sExchtype As String
        Dim sScripName As String
        Dim dNetVal As Double = 0.0
        Dim sqty As Long
        Dim dmtm As Double
        Dim lqty As Long
        Dim dNetPendingAmt As Double
        Dim SellSunQty As Long
        Dim SellSunVal As Double
        Dim SellVal As Double
        Dim sell As Double
        Dim Buy As Double
        Dim BuyVal As Double
        Dim sExch1 As String
        Dim lvItem As ListViewItem
        Dim arrScripCode As New ArrayList
        Dim iCnt As Integer
        Dim lCol As Integer
        Dim lvSubItems As ListViewItem.ListViewSubItemCollection
        Try
            strFilter = ""
            ScripListForClient = New ArrayList()
            sExchtype = ""
            sScripName = ""
            dNetVal = 0.0
            AvgBuy = 0
            AvgSELL = 0
            lScrip = 0
            ' Cleared so the list only holds the scrips written by this fill.
            m_arrContrainScrip.Clear()

            If lScripCode = 0 Then
                ScripListForClient = ScripListForClients(sClientCode, sExch)
            Else
                ScripListForClient.Add(lScripCode)
            End If

            lsvGrid.Items.Clear()
            For lScripcnt = 0 To ScripListForClient.Count - 1
                strFilter = "ClientCode='" & sClientCode & "'"
                strFilter = strFilter & " and ScripCode='" & ScripListForClient(lScripcnt) & "'"
                rw = GetDataRow(g_DSTradesEquity, strFilter)
                ' The While below consumes every following row with the same ScripCode, so each
                ' pass of this For makes one grid row for a run of rows.
                For lRowcnt = 0 To rw.GetUpperBound(0)
                    sExch = rw(lRowcnt)(m_Exch)
                    sExchtype = rw(lRowcnt)(m_ExchType)
                    sScripName = Trim(rw(lRowcnt)("ScripName"))
                    ' nCurrentRate and CrntMtmPL start as the buy and sell value totals. Later
                    ' they are reused for the ticker rate and the MTM P&L, and lqty and lScrip
                    ' hold the buy and sell quantities.
                    lqty = 0
                    AvgBuy = 0
                    nCurrentRate = 0
                    lScrip = 0
                    AvgSELL = 0
                    CrntMtmPL = 0

                    ' Example: rows B 10 at 100, S 4 at 110 and B 5 at 102 give buy qty 15, buy
                    ' value 1510, sell qty 4 and sell value 440. BuySell values other than B or S
                    ' add nothing.
                    While (rw(lRowcnt)(m_ScripCode) = ScripListForClient(lScripcnt))
                        If (rw(lRowcnt)("BuySell").ToString.ToUpper = "B") Then
                            lqty = lqty + rw(lRowcnt)("Qty")
                            nCurrentRate = nCurrentRate + rw(lRowcnt)("Qty") * rw(lRowcnt)("Rate")
                        ElseIf (rw(lRowcnt)("BuySell").ToString.ToUpper = "S") Then
                            lScrip = lScrip + rw(lRowcnt)("Qty")
                            CrntMtmPL = CrntMtmPL + rw(lRowcnt)("Qty") * rw(lRowcnt)("Rate")
                        End If
                        lRowcnt = lRowcnt + 1
                        ' Leaves the loop before the index passes the last row.
                        If (lRowcnt > rw.GetUpperBound(0)) Then Exit While
                    End While
                    ' Steps back one so the For loop's increment lands on the first row that was
                    ' not consumed.
                    lRowcnt = lRowcnt - 1
                    ' Zero quantities give an average of 0 rather than dividing by zero. With the
                    ' example, AvgBuy is 1510 / 15 = 100.67 and AvgSELL is 440 / 4 = 110. AvgBuy
                    ' is a Single, so precision is limited before it is formatted.
                    AvgBuy = IIf(lqty = 0, 0, nCurrentRate / lqty)
                    AvgSELL = IIf(lScrip = 0, 0, CrntMtmPL / lScrip)
                    If iRowNo = -1 Then

                        lvItem = New ListViewItem
                        ' The item supplies the first subitem itself, so Columns.Count - 1 blank
                        ' subitems are added to give every column an index that can be written to.
                        For lCol = 0 To lsvGrid.Columns.Count - 2
                            lvItem.SubItems.Add("")
                        Next
                        lsvGrid.Items.AddRange(New ListViewItem() {lvItem})
                    Else
                        lvItem = lsvGrid.Items.Item(iRowNo)
                    End If
                    ' Lets the UI repaint and handle input between rows. This can raise another
                    ' AfterSelect before this fill ends, which is why the branch loops recheck the
                    ' selection.
                    System.Windows.Forms.Application.DoEvents()
                    With lsvGrid
                        ' Any Exch value other than "N" is shown as BSE.
                        lvItem.SubItems(.Columns.Item(m_Exch).Index).Text = IIf(sExch = "N", "NSE", "BSE")
                        lvItem.SubItems(.Columns.Item(m_ExchType).Index).Text = sExchtype.Trim
                        lvItem.SubItems(.Columns.Item(m_ScripCode).Index).Text = ScripListForClient(lScripcnt)
                        lvItem.SubItems(.Columns.Item(m_Name).Index).Text = sScripName
                        ' Looks up the scrip master with an unquoted numeric filter. TT is written
                        ' only when a master row exists, and stays blank otherwise.
                        strFilter = "scripcode=" & ScripListForClient(lScripcnt)
                        rowmst = g_DSScripMaster.Tables(0).Select(strFilter)
                        If (rowmst.GetUpperBound(0) >= 0) Then
                            lvItem.SubItems(.Columns.Item(m_TT).Index).Text = Trim(rowmst(0)("TradeForTrade"))
                        End If
                        lvItem.SubItems(.Columns.Item(m_BuyQty).Index).Text = Format(lqty, "#0")
                        lvItem.SubItems(.Columns.Item(m_BuyValue).Index).Text = Format(nCurrentRate, "#,##0")
                        lvItem.SubItems(.Columns.Item(m_AvgBuyRate).Index).Text = Format(AvgBuy, "#,##0.00")
                        lvItem.SubItems(.Columns.Item(m_SellQty).Index).Text = Format(lScrip, "#0")
                        lvItem.SubItems(.Columns.Item(m_SellValue).Index).Text = Format(CrntMtmPL, "#,##0")
                        lvItem.SubItems(.Columns.Item(m_AvgSellRate).Index).Text = Format(AvgSELL, "#,##0.00")
                        lvItem.SubItems(.Columns.Item(m_NetQty).Index).Text = Format(lqty - lScrip, "#0")
                        ' Net value is sell value minus buy value: 440 - 1510 = -1070 in the
                        ' example, with net qty 15 - 4 = 11.
                        NetVal = CrntMtmPL - nCurrentRate
                        lvItem.SubItems(.Columns.Item(m_NetVal).Index).Text = Format(NetVal, "#,##0")
                        ' A flat position shows 0 instead of dividing by zero. Otherwise Net Price
                        ' is |net value| / |net qty|, so 1070 / 11 = 97.27.
                        If Math.Abs(lqty - lScrip) = 0 Then
                            lvItem.SubItems(.Columns.Item(m_NetPrice).Index).Text = 0
                        Else
                            lvItem.SubItems(.Columns.Item(m_NetPrice).Index).Text = Format(Math.Abs(NetVal) / Math.Abs(lqty - lScrip), "#0.00")
                        End If

                        ' The Net Qty cell text is converted back, so lqty now holds the net
                        ' quantity, 11 in the example.
                        lqty = lvItem.SubItems(.Columns.Item(m_NetQty).Index).Text
                        ' g_arrTickerScripCode and g_arrTickerDetail are read as parallel lists.
                        ' The second comma-separated field of the detail entry at the same index
                        ' is taken as the current rate.
                        If g_arrTickerScripCode.IndexOf(CInt(ScripListForClient(lScripcnt))) >= 0 Then
                            nCurrentRate = CDbl(Split(g_arrTickerDetail(g_arrTickerScripCode.IndexOf(CInt(ScripListForClient(lScripcnt)))), ",")(1))
                            lvItem.SubItems(.Columns.Item(m_CurrRate).Index).Text = Format(nCurrentRate, "#,##0.00")
                        Else
                            lvItem.SubItems(.Columns.Item(m_CurrRate).Index).Text = Format(0, "#,##0.00")
                            nCurrentRate = 0
                            ' With no ticker entry the rate is 0, and "code|exch|exchtype" is
                            ' queued for the SendScripDetail call after the loop.
                            arrScripCode.Add(ScripListForClient(lScripcnt) & "|" & sExch & "|" & sExchtype)
                        End If
                        m_arrContrainScrip.Add(CStr(ScripListForClient(lScripcnt)))

                        ' MTM P&L is net value plus net qty times the rate. With a rate of 105 in
                        ' the example, MTMV Pos is 11 * 105 = 1155 and MtmPL is -1070 + 1155 = 85.
                        ' With a rate of 0, MtmPL equals Net Val.
                        CrntMtmPL = NetVal + lqty * nCurrentRate
                        lvItem.SubItems(.Columns.Item(m_MtmPL).Index).Text = Format(CrntMtmPL, "#,##0.00").Trim
                        lvItem.SubItems(.Columns.Item(m_MTMVPos).Index).Text = Format(lqty * nCurrentRate, "#,##0.00").Trim
                    End With
                Next
            Next
            SendScripDetail(arrScripCode)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Makes sure a client leaf exists under the exchange's client-wise branch, and that security
    ''' leaves exist under its security-wise branch. If no scrip string is given, one leaf is added
    ''' for each trade row of the client. That row filter has no Exch term, so rows from either
    ''' exchange add leaves under this exchange. IndexOfKey keeps keys from being added twice.
    ''' </summary>
    Sub AddNode(ByVal sClientCode As String, ByVal sExch As String, Optional ByVal sScripNameAndCode As String = "")
        Dim row() As DataRow
        Dim lRowNo As Integer = 0
        Dim strFilter As String = ""

        Dim ParentNode As TreeNode
        Dim ChildNode As TreeNode
        Try
            If sExch = "N" Then
                ' ParentNode is the client-wise branch and ChildNode the security-wise branch of
                ' the same exchange. Any sExch other than "N" selects BSE.
                ParentNode = trvHeader.Nodes.Item(m_NodeNSEDaily).Nodes.Item(m_NodeNClientwise)
                ChildNode = trvHeader.Nodes.Item(m_NodeNSEDaily).Nodes.Item(m_NodeNSecurityWise)
            Else
                ParentNode = trvHeader.Nodes.Item(m_NodeBSEDaily).Nodes.Item(m_NodeBClientwise)
                ChildNode = trvHeader.Nodes.Item(m_NodeBSEDaily).Nodes.Item(m_NodeBSecurityWise)
            End If

            If (ParentNode.Nodes.IndexOfKey(sClientCode) < 0) Then
                ParentNode.Nodes.Add(sClientCode, sClientCode)
            End If

            If sScripNameAndCode = "" Then
                strFilter = "ClientCode='" & sClientCode & "'"
                row = GetDataRow(g_DSTradesEquity, strFilter)
                For lRowNo = 0 To row.GetUpperBound(0)
                    ' The code part is appended without trimming, while AddChildNote trims it, so
                    ' the two can build different keys for the same scrip when the stored code has
                    ' spaces.
                    sScripNameAndCode = Trim(row(lRowNo)("ScripName")) & " " & row(lRowNo)(m_ScripCode)
                    If (ChildNode.Nodes.IndexOfKey(sScripNameAndCode) < 0) Then
                        ChildNode.Nodes.Add(sScripNameAndCode, sScripNameAndCode)
                    End If
                Next
            Else
                If (ChildNode.Nodes.IndexOfKey(sScripNameAndCode) < 0) Then
                    ChildNode.Nodes.Add(sScripNameAndCode, sScripNameAndCode)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Adds or rewrites one row of a client's totals over all its trades on one exchange, whatever
    ''' the scrip. For example, buying 10 at 100 of one scrip and selling 4 at 50 of another gives
    ''' Buy Value 1000, Sell Value 200, Net Qty 6, Net Val -800 and Net Price 133.33. The AllClient
    ''' layout has no rate or MTM columns, so none are written.
    ''' </summary>
    Public Sub AllClient(ByRef ParentNode As TreeNode, ByVal sClientcode As String, ByVal sExch As String, Optional ByVal iRowNo As Integer = -1)
        Dim lBFQty As Long
        Dim nBFPrice As Double
        Dim dBFVal As Double
        Dim nSFQty As Long
        Dim nSFPrice As Double
        Dim dSFVal As Double
        Dim nCurrPrice As Double
        Dim lBsID As Double
        Dim dCurrPL As Double
        Dim row() As DataRow
        Dim strFilter As String = ""
        Dim lRowNo As Integer = 0
        Dim lqty As Long
        Dim ScripListForClient As ArrayList
        Dim bValueReturn As Boolean = False
        Dim sScripName As String
        Dim lvItem As ListViewItem
        Dim nNetQty As Double
        Dim dNetVal As Double
        Dim sSFQty As Long
        Dim lColumn As Integer
        Try


            strFilter = ""
            lRowNo = 0
            bValueReturn = False
            strFilter = "ClientCode='" & sClientcode & "'"
            strFilter = strFilter & " AND Exch='" & sExch & "'"
            row = GetDataRow(g_DSTradesEquity, strFilter)
            ' The accumulators are locals that start at zero, so each call totals from scratch.
            For lRowNo = 0 To row.GetUpperBound(0)
                ' Every row whose BuySell is not "B" is counted on the sell side here.
                If row(lRowNo)("BuySell").ToString.ToUpper = "B" Then
                    lBFQty += row(lRowNo)("Qty")
                    nBFPrice += row(lRowNo)("Qty") * row(lRowNo)("Rate")
                Else
                    nSFQty += row(lRowNo)("Qty")
                    dSFVal += row(lRowNo)("Qty") * row(lRowNo)("Rate")
                End If
            Next

            ' The average buy rate is guarded on the buy value instead of the buy quantity. The
            ' average sell rate is guarded on the sell quantity.
            nCurrPrice = IIf(nBFPrice = 0, 0, nBFPrice / lBFQty)
            nSFPrice = IIf(nSFQty = 0, 0, dSFVal / nSFQty)

            If iRowNo = -1 Then
                lvItem = New ListViewItem
                For lColumn = 0 To lsvGrid.Columns.Count - 2
                    lvItem.SubItems.Add("")
                Next
                lsvGrid.Items.AddRange(New ListViewItem() {lvItem})
            Else
                lvItem = lsvGrid.Items.Item(iRowNo)
            End If
            System.Windows.Forms.Application.DoEvents()
            With lsvGrid
                lvItem.SubItems(.Columns.Item(m_Clientcode).Index).Text = sClientcode
                ' Quantities are written as plain numbers, without the "#0" format the other fill
                ' methods use.
                lvItem.SubItems(.Columns.Item(m_BuyQty).Index).Text = lBFQty
                lvItem.SubItems(.Columns.Item(m_BuyValue).Index).Text = Format(nBFPrice, "#,##0")
                lvItem.SubItems(.Columns.Item(m_AvgBuyRate).Index).Text = Format(nCurrPrice, "#,##0.00")
                lvItem.SubItems(.Columns.Item(m_SellQty).Index).Text = nSFQty
                lvItem.SubItems(.Columns.Item(m_SellValue).Index).Text = Format(dSFVal, "#,##0")
                lvItem.SubItems(.Columns.Item(m_AvgSellRate).Index).Text = Format(nSFPrice, "#,##0.00")
                lvItem.SubItems(.Columns.Item(m_NetQty).Index).Text = CStr(lBFQty - nSFQty)
                dNetVal = dSFVal - nBFPrice
                lvItem.SubItems(.Columns.Item(m_NetVal).Index).Text = Format(dNetVal, "#,##0")
                If Math.Abs(lBFQty - nSFQty) = 0 Then
                    lvItem.SubItems(.Columns.Item(m_NetPrice).Index).Text = 0
                Else
                    lvItem.SubItems(.Columns.Item(m_NetPrice).Index).Text = Format(Math.Abs(dNetVal) / Math.Abs(lBFQty - nSFQty), "#0.00")
                End If
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Fills rows for one scrip code and returns the "code|exch|exchtype" entries that had no
    ''' ticker rate. The caller clears m_arrContrainScrip before a fill.
    ''' </summary>
    Function AllScrip(ByVal lScripCode As Long, Optional ByVal iRowNo As Integer = -1) As ArrayList
        Dim lBFQty As Long
        Dim nBFPrice As Double
        Dim dBFVal As Double
        Dim nSFQty As Long
        Dim nSFPrice As Double
        Dim dSFVal As Double
        Dim nCurrPrice As Double
        Dim lBsID As Double
        Dim dCurrPL As Double
        Dim row() As DataRow
        Dim rowmst() As DataRow
        Dim strFilter As String
        Dim lRowNo As Integer
        Dim lqty As Long
        Dim sScripName As String
        Dim sExchType As String
        Dim dNetVal As Double = 0.0
        Dim lvItem As ListViewItem
        Dim AvgBuy As Double
        Dim AvgSell As Double
        Dim nNetQty As Long
        Dim BuyValue As Double
        Dim SellValue As Double
        Dim NetVal As Double
        Dim sExch As String
        Dim lColumn As Integer
        Dim sScripNameAndCode As String

        Dim ScripListForClient As New ArrayList

        Try


            strFilter = ""
            sExch = ""
            sScripName = ""
            sExchType = ""
            sScripNameAndCode = ""
            ' Rows are filtered on ScripCode alone, so trades in this code on either exchange are
            ' totalled together. Exch and ExchType on the row come from the last row of the run.
            strFilter = strFilter & "ScripCode='" & lScripCode & "'"
            row = GetDataRow(g_DSTradesEquity, strFilter)
            For lRowNo = 0 To row.GetUpperBound(0)
                sExch = row(lRowNo)(m_Exch)
                sExchType = row(lRowNo)(m_ExchType)
                sScripName = Trim(row(lRowNo)("ScripName"))
                lBFQty = 0
                nCurrPrice = 0
                nBFPrice = 0
                nSFQty = 0
                nSFPrice = 0
                dSFVal = 0

                ' Every row here has the same code, so this While normally consumes the whole
                ' array and one row is produced. Accumulation otherwise works as in SingleClient.
                While (row(lRowNo)(m_ScripCode) = lScripCode)
                    If (row(lRowNo)("BuySell").ToString.ToUpper = "B") Then
                        lBFQty += row(lRowNo)("Qty")
                        nBFPrice += row(lRowNo)("Qty") * row(lRowNo)("Rate")

                    ElseIf (row(lRowNo)("BuySell").ToString.ToUpper = "S") Then
                        nSFQty += row(lRowNo)("Qty")
                        dSFVal += row(lRowNo)("Qty") * row(lRowNo)("Rate")
                    End If
                    lRowNo = lRowNo + 1
                    If (lRowNo > row.GetUpperBound(0)) Then Exit While
                End While
                ' Steps back one so the outer For's increment ends the loop, or resumes at the
                ' first row not consumed.
                lRowNo = lRowNo - 1
                nCurrPrice = IIf(lBFQty = 0, 0, nBFPrice / lBFQty)
                nSFPrice = IIf(nSFQty = 0, 0, dSFVal / nSFQty)

                If iRowNo = -1 Then
                    lvItem = New ListViewItem
                    For lColumn = 0 To lsvGrid.Columns.Count - 2
                        lvItem.SubItems.Add("")
                    Next
                    lsvGrid.Items.AddRange(New ListViewItem() {lvItem})
                Else
                    lvItem = lsvGrid.Items.Item(iRowNo)
                End If
                System.Windows.Forms.Application.DoEvents()

                With lsvGrid
                    lvItem.SubItems(.Columns.Item(m_Exch).Index).Text = IIf(sExch = "N", "NSE", "BSE")
                    lvItem.SubItems(.Columns.Item(m_ExchType).Index).Text = sExchType
                    lvItem.SubItems(.Columns.Item(m_ScripCode).Index).Text = lScripCode
                    lvItem.SubItems(.Columns.Item(m_Name).Index).Text = sScripName
                    strFilter = "scripcode=" & lScripCode
                    rowmst = g_DSScripMaster.Tables(0).Select(strFilter)
                    If (rowmst.GetUpperBound(0) >= 0) Then
                        lvItem.SubItems(.Columns.Item(m_TT).Index).Text = Trim(rowmst(0)("TradeForTrade"))
                    End If
                    lvItem.SubItems(.Columns.Item(m_BuyQty).Index).Text = Format(lBFQty, "#0")
                    lvItem.SubItems(.Columns.Item(m_BuyValue).Index).Text = Format(nBFPrice, "#,##0")
                    lvItem.SubItems(.Columns.Item(m_AvgBuyRate).Index).Text = Format(nCurrPrice, "#,##0.00")
                    lvItem.SubItems(.Columns.Item(m_SellQty).Index).Text = Format(nSFQty, "#0")
                    lvItem.SubItems(.Columns.Item(m_SellValue).Index).Text = Format(dSFVal, "#,##0")
                    lvItem.SubItems(.Columns.Item(m_AvgSellRate).Index).Text = Format(nSFPrice, "#,##0.00")
                    lvItem.SubItems(.Columns.Item(m_NetQty).Index).Text = Format(lBFQty - nSFQty, "#0")
                    dNetVal = dSFVal - nBFPrice
                    lvItem.SubItems(.Columns.Item(m_NetVal).Index).Text = Format(dNetVal, "#,##0")
                    If Math.Abs(lBFQty - nSFQty) = 0 Then
                        lvItem.SubItems(.Columns.Item(m_NetPrice).Index).Text = 0
                    Else
                        lvItem.SubItems(.Columns.Item(m_NetPrice).Index).Text = Format(Math.Abs(dNetVal) / Math.Abs(lBFQty - nSFQty), "#0.00")
                    End If
                    ' Net quantity is read back from its cell text. BuyValue is then reused as the
                    ' ticker rate, and SellValue as the MTM P&L.
                    nNetQty = lvItem.SubItems(.Columns.Item(m_NetQty).Index).Text
                    If g_arrTickerScripCode.IndexOf(CInt(lScripCode)) >= 0 Then
                        BuyValue = CDbl(Split(g_arrTickerDetail(g_arrTickerScripCode.IndexOf(CInt(lScripCode))), ",")(1))
                        lvItem.SubItems(.Columns.Item(m_CurrRate).Index).Text = Format(BuyValue, "#,##0.00")
                    Else
                        lvItem.SubItems(.Columns.Item(m_CurrRate).Index).Text = Format(0, "#,##0.00")
                        BuyValue = 0
                        ' Only scrips without a ticker rate are returned, for the caller to pass
                        ' to SendScripDetail.
                        ScripListForClient.Add(lScripCode & "|" & sExch & "|" & sExchType)
                    End If
                    m_arrContrainScrip.Add(CStr(lScripCode))

                    ' Same formula as SingleClient: net value + net qty * rate, so a scrip with no
                    ' rate shows MtmPL equal to Net Val.
                    SellValue = dNetVal + nNetQty * BuyValue
                    lvItem.SubItems(.Columns.Item(m_MtmPL).Index).Text = Format(SellValue, "#,##0.00")
                    lvItem.SubItems(.Columns.Item(m_MTMVPos).Index).Text = Format(nNetQty * BuyValue, "#,##0.00").Trim
                End With
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return ScripListForClient
    End Function
    ''' <summary>
    ''' Returns the distinct ClientCode values of all trades in the scrip on any exchange. No return
    ''' type is declared, so the ArrayList comes back as Object and is converted where it is
    ''' assigned.
    ''' </summary>
    Private Function ClientListForScrip(ByVal lScripCode As Long)
        Dim sClientList As New ArrayList
        Dim rw() As DataRow
        Dim strFilter As String = ""
        Dim lRowNo As Integer

        Try
            strFilter = "ScripCode='" & lScripCode & "'"
            rw = GetDataRow(g_DSTradesEquity, strFilter)
            For lRowNo = 0 To rw.GetUpperBound(0)
                If sClientList.IndexOf(rw(lRowNo)("ClientCode")) < 0 Then
                    sClientList.Add(rw(lRowNo)("ClientCode"))
                End If
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return sClientList
    End Function

    ''' <summary>
    ''' Adds one row per client holding the scrip, or only for sClientCode when that is not blank.
    ''' Each row totals the client's trades in the scrip across exchanges. The client code goes in
    ''' the Client Code column, and the scrip is identified only by the selected node.
    ''' </summary>
    Public Sub SingleScrip(ByVal lScripCode As Long, Optional ByVal iRowNo As Integer = -1, Optional ByVal sClientCode As String = "")
        Dim dNetPendingAmt As Double
        Dim SellSumQty As Long
        Dim SellSumVal As Double
        Dim BuyQty As Long
        Dim sqty As Long
        Dim nCurrentRate As Double
        Dim CrntMtmPL As Double
        Dim nNetVal As Double
        Dim rw() As DataRow
        Dim rowmst() As DataRow
        Dim lRowcnt As Integer
        Dim lClintcnt As Integer
        Dim lClint As Integer
        Dim lbuyqty As Long
        Dim AvgBuy As Single
        Dim AvgSell As Single
        Dim strFilter As String = ""
        Dim sClientCodes As ArrayList
        Dim sExch As String
        Dim sExchtype As String
        Dim sScripName As String
        Dim dNetVal As Double = 0.0
        Dim lqty As Long
        Dim dmtm As Double
        Dim sScripNameAndCode As String
        Dim lvItem As ListViewItem
        Dim dBuyValue As Double
        Dim lColumn As Integer
        Dim lvSubItem As ListViewItem.ListViewSubItemCollection
        Dim dNetQty As Object
        Dim arrScripCode As New ArrayList

        Try

            strFilter = ""
            sClientCodes = New ArrayList()
            sExch = ""
            sExchtype = ""
            sScripName = ""
            sScripNameAndCode = ""
            dNetVal = 0.0
            nCurrentRate = 0
            AvgBuy = 0
            AvgSell = 0
            SellSumQty = 0
            sqty = 0
            BuyQty = 0
            ' Cleared so the list only holds entries from this fill. The same code is added once
            ' per row.
            m_arrContrainScrip.Clear()
            If Trim(sClientCode) = "" Then
                sClientCodes = ClientListForScrip(lScripCode)
            Else
                sClientCodes.Add(sClientCode)
            End If

            lsvGrid.Items.Clear()
            For lClintcnt = 0 To sClientCodes.Count - 1
                strFilter = "ScripCode='" & lScripCode & "'"
                strFilter = strFilter & " and ClientCode='" & sClientCodes(lClintcnt) & "'"
                rw = GetDataRow(g_DSTradesEquity, strFilter)
                For lRowcnt = 0 To rw.GetUpperBound(0)
                    sExch = rw(lRowcnt)(m_Exch)
                    sExchtype = rw(lRowcnt)(m_ExchType)
                    sScripName = Trim(rw(lRowcnt)("ScripName"))
                    lbuyqty = 0
                    AvgBuy = 0
                    nCurrentRate = 0
                    sqty = 0
                    AvgSell = 0
                    CrntMtmPL = 0
                    ' Groups consecutive rows of the same client. The filter already limits rows
                    ' to one client, so this consumes the whole array.
                    While (rw(lRowcnt)("ClientCode") = sClientCodes(lClintcnt))
                        If (rw(lRowcnt)("BuySell").ToString.ToUpper = "B") Then
                            lbuyqty += rw(lRowcnt)("Qty")
                            nCurrentRate = nCurrentRate + rw(lRowcnt)("Qty") * rw(lRowcnt)("Rate")
                        ElseIf (rw(lRowcnt)("BuySell").ToString.ToUpper = "S") Then
                            sqty = sqty + rw(lRowcnt)("Qty")
                            CrntMtmPL = CrntMtmPL + rw(lRowcnt)("Qty") * rw(lRowcnt)("Rate")
                        End If
                        lRowcnt = lRowcnt + 1
                        If (lRowcnt > rw.GetUpperBound(0)) Then Exit While
                    End While
                    ' Steps back one so the For's increment resumes after the consumed rows.
                    lRowcnt = lRowcnt - 1
                    AvgBuy = IIf(lbuyqty = 0, 0, nCurrentRate / lbuyqty)
                    AvgSell = IIf(sqty = 0, 0, CrntMtmPL / sqty)
                    If iRowNo = -1 Then

                        lvItem = New ListViewItem
                        For lColumn = 0 To lsvGrid.Columns.Count - 2
                            lvItem.SubItems.Add("")
                        Next
                        lsvGrid.Items.AddRange(New ListViewItem() {lvItem})
                    Else
                        lvItem = lsvGrid.Items.Item(iRowNo)
                    End If
                    System.Windows.Forms.Application.DoEvents()
                    With lsvGrid
                        lvItem.SubItems(.Columns.Item(m_Clientcode).Index).Text = sClientCodes(lClintcnt)
                        lvItem.SubItems(.Columns.Item(m_BuyQty).Index).Text = Format(lbuyqty, "#0")
                        lvItem.SubItems(.Columns.Item(m_BuyValue).Index).Text = Format(nCurrentRate, "#,##0")
                        lvItem.SubItems(.Columns.Item(m_AvgBuyRate).Index).Text = Format(AvgBuy, "#,##0.00")
                        lvItem.SubItems(.Columns.Item(m_SellQty).Index).Text = Format(sqty, "#0")
                        lvItem.SubItems(.Columns.Item(m_SellValue).Index).Text = Format(CrntMtmPL, "#,##0")
                        lvItem.SubItems(.Columns.Item(m_AvgSellRate).Index).Text = Format(AvgSell, "#,##0.00")
                        lvItem.SubItems(.Columns.Item(m_NetQty).Index).Text = Format(lbuyqty - sqty, "#0")
                        ' Net value is sell value minus buy value, as in the other fill methods.
                        nNetVal = CrntMtmPL - nCurrentRate
                        lvItem.SubItems(.Columns.Item(m_NetVal).Index).Text = Format(nNetVal, "#,##0")
                        If Math.Abs(lbuyqty - sqty) = 0 Then
                            lvItem.SubItems(.Columns.Item(m_NetPrice).Index).Text = 0
                        Else
                            lvItem.SubItems(.Columns.Item(m_NetPrice).Index).Text = Format(Math.Abs(nNetVal) / Math.Abs(lbuyqty - sqty), "#0.00")
                        End If
                        ' dNetQty holds the Net Qty cell text as an Object. The multiplications
                        ' below convert it to a number at run time.
                        dNetQty = lvItem.SubItems(.Columns.Item(m_NetQty).Index).Text
                        If g_arrTickerScripCode.IndexOf(CInt(lScripCode)) >= 0 Then
                            dBuyValue = CDbl(Split(g_arrTickerDetail(g_arrTickerScripCode.IndexOf(CInt(lScripCode))), ",")(1))
                            lvItem.SubItems(.Columns.Item(m_CurrRate).Index).Text = Format(dBuyValue, "#,##0.00")
                        Else
                            lvItem.SubItems(.Columns.Item(m_CurrRate).Index).Text = Format(0, "#,##0.00")
                            dBuyValue = 0
                            arrScripCode.Add(lScripCode & "|" & sExch & "|" & sExchtype)
                        End If
                        m_arrContrainScrip.Add(CStr(lScripCode))
                        ' MTM P&L is net value + net qty * ticker rate, or just net value when the
                        ' scrip has no ticker entry.
                        dmtm = nNetVal + dNetQty * dBuyValue
                        lvItem.SubItems(.Columns.Item(m_MtmPL).Index).Text = Format(dmtm, "#,##0.00")
                        lvItem.SubItems(.Columns.Item(m_MTMVPos).Index).Text = Format(dNetQty * dBuyValue, "#,##0.00").Trim
                    End With
                Next
            Next


            ' Only the entries for rows with no ticker rate are sent.
            SendScripDetail(arrScripCode)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Makes sure a leaf exists for the client and for the scrip under the exchange's two branches.
    ''' "B" selects BSE, and any other value selects NSE. Client leaves match on the exact key.
    ''' Security leaves match on the number after the last space, so a leaf "ABC 123" matches
    ''' lScripCode 123 even when the name differs, and no new leaf is added.
    ''' </summary>
    Public Sub AddNewNodes(ByVal sClientCode As String, ByVal lScripCode As Long, ByVal sScripName As String, ByVal sExchange As String)
        Dim rw() As DataRow
        Dim strFilter As String = ""
        Dim lRowNo As Integer = 0
        Dim bFound As Boolean = False
        Dim ParentNode As TreeNode
        Dim ChildNode As TreeNode
        Dim nd As TreeNode
        Try
            lRowNo = 0
            bFound = False
            If sExchange = "B" Then
                ParentNode = trvHeader.Nodes.Item(m_NodeBSEDaily)
                For Each nd In ParentNode.Nodes(m_NodeBClientwise).Nodes
                    If nd.Name = sClientCode Then
                        bFound = True
                    End If
                Next

                If Not bFound Then
                    ParentNode.Nodes(m_NodeBClientwise).Nodes.Add(sClientCode, sClientCode)
                    bFound = False
                End If

                bFound = False
                For Each nd In ParentNode.Nodes(m_NodeBSecurityWise).Nodes
                    ' An existing security node matches on the code after the last space,
                    ' compared as a number.
                    If CDbl(nd.Name.Substring(nd.Name.LastIndexOf(" "))) = lScripCode Then
                        bFound = True
                    End If
                Next
                If Not bFound Then
                    ' A new security leaf uses the same "name code" key format that AddChildNote
                    ' builds.
                    ParentNode.Nodes(m_NodeBSecurityWise).Nodes.Add(Trim(sScripName) & " " & lScripCode, Trim(sScripName) & " " & lScripCode)
                    bFound = False
                End If
            Else
                ParentNode = trvHeader.Nodes.Item(m_NodeNSEDaily)
                For Each nd In ParentNode.Nodes(m_NodeNClientwise).Nodes
                    If nd.Name = sClientCode Then
                        bFound = True
                    End If
                Next
                If Not bFound Then
                    ParentNode.Nodes(m_NodeNClientwise).Nodes.Add(sClientCode, sClientCode)
                    bFound = False
                End If
                bFound = False
                For Each nd In ParentNode.Nodes(m_NodeNSecurityWise).Nodes
                    If CDbl(nd.Name.Substring(nd.Name.LastIndexOf(" "))) = lScripCode Then
                        bFound = True
                    End If
                Next
                If Not bFound Then
                    ParentNode.Nodes(m_NodeNSecurityWise).Nodes.Add(Trim(sScripName) & " " & lScripCode, Trim(sScripName) & " " & lScripCode)
                    bFound = False
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region


#Region "Update"

    ''' <summary>
    ''' Matches UpdatecurrentRate's signature so the function can pass itself to Invoke.
    ''' </summary>
    Private Delegate Function cUpdateCurrentRate(ByVal iScripCode As UInteger, ByVal Exch As Char, ByVal ExchType As Char) As Boolean
    ''' <summary>
    ''' Applies a broadcast last rate to the grid. In the SingleClient and AllSecurity layouts it
    ''' updates rows whose ScripCode equals the token. In SingleSecurity it updates every row when
    ''' the selected leaf's code equals the token. The AllClient layout is left unchanged. Example:
    ''' Net Qty 11, Net Val -1070 and LastRate 106 give MTMV Pos 1166.00 and MtmPL 96.00. Returns
    ''' True when at least one row was rewritten.
    ''' </summary>
    Public Function UpdatecurrentRate(ByVal iScripCode As UInteger, ByVal Exch As Char, ByVal ExchType As Char) As Boolean
        Dim iIndex As Integer = -1
        Dim objBCastdata As BcastData
        Dim Bcast As BcastData
        Dim lRowNo As Integer
        Dim objNewCurrentRate As cUpdateCurrentRate
        Dim nCurrentPL As Double
        '---------------------------------------------------------------------------

        Try
            ' From a non-UI thread, the call is re-run synchronously on the UI thread through
            ' Invoke, and the field that run set is returned.
            If Me.InvokeRequired Then
                m_bReturnValue = False
                objNewCurrentRate = New cUpdateCurrentRate(AddressOf UpdatecurrentRate)
                Me.Invoke(objNewCurrentRate, New Object() {iScripCode, Exch, ExchType})
                Return m_bReturnValue
            End If
            m_bReturnValue = False
            lRowNo = 0
            ' The lookup key is the code followed by the two characters, so code 123 with "N" and
            ' "C" looks for "123NC". The BcastData is taken from alBCastdata at the same index.
            iIndex = alBCastScripCodes.IndexOf(iScripCode & Exch & ExchType)
            Bcast = If(alBCastdata(iIndex) Is Nothing, objBCastdata, CType(alBCastdata(iIndex), BcastData))
            If (Not lsvGrid Is Nothing) Then
                If CurrentGridType = GridType.SingleClient Or CurrentGridType = GridType.AllSecurity Then
                    For lRowNo = 0 To lsvGrid.Items.Count - 1
                        With lsvGrid.Items.Item(lRowNo)
                            ' Blank scrip cells are skipped so CLng is not applied to an empty
                            ' string.
                            If .SubItems(lsvGrid.Columns.Item(m_ScripCode).Index).Text.Trim = "" Then Continue For
                            If CLng(.SubItems(lsvGrid.Columns.Item(m_ScripCode).Index).Text) = Bcast.Token Then
                                ' The refreshed cells use "#0.00", which has no thousands
                                ' separator, while the fill methods use "#,##0.00". Cells are read
                                ' back through TextToDouble.
                                .SubItems(lsvGrid.Columns.Item(m_CurrRate).Index).Text = Format(Bcast.LastRate, "#0.00")
                                Dim iQty As Long
                                iQty = CLng(TextToDouble(.SubItems(lsvGrid.Columns.Item(m_NetQty).Index).Text))
                                .SubItems(lsvGrid.Columns.Item(m_MTMVPos).Index).Text = Format(iQty * Bcast.LastRate, "#0.00")
                                nCurrentPL = TextToDouble(.SubItems(lsvGrid.Columns.Item(m_NetVal).Index).Text)
                                .SubItems(lsvGrid.Columns.Item(m_MtmPL).Index).Text = Format(nCurrentPL + iQty * Bcast.LastRate, "#0.00")
                                m_bReturnValue = True
                            End If
                        End With
                    Next
                ElseIf CurrentGridType = GridType.SingleSecurity Then
                    ' The SingleSecurity layout has no ScripCode column, so the code is taken from
                    ' the selected node's text after its last space.
                    If CDbl(trvHeader.SelectedNode.Text.Substring(trvHeader.SelectedNode.Text.LastIndexOf(" "))) = Bcast.Token Then
                        For lRowNo = 0 To lsvGrid.Items.Count - 1
                            With lsvGrid.Items.Item(lRowNo)
                                .SubItems(lsvGrid.Columns.Item(m_CurrRate).Index).Text = Format(Bcast.LastRate, "#0.00")
                                Dim iQty As Long
                                iQty = CLng(TextToDouble(.SubItems(lsvGrid.Columns.Item(m_NetQty).Index).Text))
                                .SubItems(lsvGrid.Columns.Item(m_MTMVPos).Index).Text = Format(iQty * Bcast.LastRate, "#0.00")
                                nCurrentPL = TextToDouble(.SubItems(lsvGrid.Columns.Item(m_NetVal).Index).Text)
                                .SubItems(lsvGrid.Columns.Item(m_MtmPL).Index).Text = Format(nCurrentPL + iQty * Bcast.LastRate, "#0.00")
                                m_bReturnValue = True
                            End With
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return m_bReturnValue
    End Function

#End Region

    ''' <summary>
    ''' Clicking a new column sorts it ascending, and clicking the same column again flips the
    ''' order. iSortColumn is Static and so keeps its value between clicks. It starts at 0, so the
    ''' first click on column 0 toggles the current order. The comparer is built from the clicked
    ''' column and the order just chosen.
    ''' </summary>
    Private Sub lsvGrid_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsvGrid.ColumnClick
        Static iSortColumn As Short
        Dim I As Short

        Try
            If e.Column <> iSortColumn Then  ' If this is a different header, set appropriate properties
                iSortColumn = CShort(e.Column)
                lsvGrid.Sorting = Windows.Forms.SortOrder.Ascending
            Else  ' Otherwise, we're resorting, so toggle the sorting order
                If lsvGrid.Sorting = Windows.Forms.SortOrder.Ascending Then
                    lsvGrid.Sorting = Windows.Forms.SortOrder.Descending
                Else
                    lsvGrid.Sorting = Windows.Forms.SortOrder.Ascending
                End If
            End If
            lsvGrid.Sort()

            lsvGrid.ListViewItemSorter = New ListViewItemComparer(e.Column, lsvGrid.Sorting)

            ' Set all column header images to the
            ' column sort image list index (which is -1)
            For I = 0 To lsvGrid.Columns.Count - 1
                ' Header images are cleared, then the sorted column shows image 2 when ascending
                ' or image 3 when descending.
                lsvGrid.Columns(I).ImageIndex = -1
            Next I

            ' Set the sort column header image to the
            ' appropriate sort image list index.
            If lsvGrid.Sorting = Windows.Forms.SortOrder.Ascending Then
                lsvGrid.Columns(e.Column).ImageIndex = 2
            Else
                lsvGrid.Columns(e.Column).ImageIndex = 3
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#Region "Menu "
    ''' <summary>
    ''' A width of -1 makes each column fit its longest item.
    ''' </summary>
    Private Sub mnuSizeToFit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSizeToFit.Click
        Dim objCol As ColumnHeader
        Try
            For Each objCol In lsvGrid.Columns
                objCol.Width = -1
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGrid.Click
        Try
            mnuGrid.Checked = Not (mnuGrid.Checked)
            lsvGrid.GridLines = Not (lsvGrid.GridLines)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the grid as tab-separated text: one header line, then one CRLF-separated line per
    ''' item in its current sorted order. Every cell, including the last, is followed by a tab.
    ''' </summary>
    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        Dim I As Integer
        Dim J As Integer
        Dim sData As String
        Dim objColms As ColumnHeader

        Try
            sData = ""
            For Each objColms In lsvGrid.Columns
                sData = sData & objColms.Text & vbTab
            Next
            For I = 0 To lsvGrid.Items.Count - 1
                sData = sData & vbCrLf
                For J = 0 To lsvGrid.Columns.Count - 1
                    sData = sData & lsvGrid.Items.Item(I).SubItems(J).Text & vbTab
                Next
            Next
            My.Computer.Clipboard.SetText(sData)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens a pre-filled order window that closes the focused row's open net quantity. It needs a
    ''' login and a focused row, and the context menu enables it only when a leaf is selected.
    ''' </summary>
    Private Sub mnuSquareOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles mnuSquareOff.Click
        Dim curRate, inOrBF As Double
        Dim iBuySell As Short = 0
        Dim iQty As Integer
        Dim CP As Double = 0
        Dim Strike As Integer = 0
        Dim coll As ListViewItem.ListViewSubItemCollection
        Dim sProduct As String
        Dim rowComp() As DataRow
        Dim strFilter As String = ""
        Dim Exch As String = ""
        Dim Exchtype As String = ""
        Dim ExpDate As String = ""
        Dim InstrumenType As String = ""
        Dim TreeNode As TreeNode
        Dim strSendersCode As String = "N"
        Dim sCPType As String = ""
        Dim sName As String = ""
        Dim sSeries As String = ""
        Dim sClientCode As String = ""
        Dim sScripCode As String = ""
        Try
            If Not GlobalParam.AppLoginStatus Then Exit Sub
            Try
                ' With no focused item, reading FocusedItem.Index throws, and the inner handler
                ' exits quietly.
                If lsvGrid.FocusedItem.Index < 0 Then Exit Sub
            Catch ex As Exception
                Exit Sub
            End Try

            TreeNode = trvHeader.SelectedNode

            With lsvGrid.Items(lsvGrid.FocusedItem.Index)
                ' Under a client node the client is the selected node and the scrip comes from the
                ' row's ScripCode column. Under a security node the grid has no scrip columns, so the
                ' client comes from the row's Client Code column and the scrip is the code after the
                ' last space of the node's key.
                If TreeNode.Parent.Name = m_NodeBClientwise Or TreeNode.Parent.Name = m_NodeNClientwise Then
                    sClientCode = TreeNode.Text
                    sScripCode = .SubItems(lsvGrid.Columns.Item(m_ScripCode).Index).Text
                Else
                    sClientCode = .SubItems(lsvGrid.Columns.Item(m_Clientcode).Index).Text.Trim
                    sScripCode = TreeNode.Name.Substring(TreeNode.Name.LastIndexOf(" ")).Trim
                End If
                ' The order quantity is the absolute net quantity. Net Qty -11 gives a buy of 11,
                ' and +11 gives a sell of 11, because iBuySell becomes 1 only for a positive net.
                iQty = CInt(Math.Abs(TextToDouble(.SubItems(lsvGrid.Columns.Item(m_NetQty).Index).Text)))
                ' Net Qty is written with "#0", with no separators, so CDbl reads it directly.
                If CDbl(.SubItems(lsvGrid.Columns.Item(m_NetQty).Index).Text) = 0 Then
                    MsgBox("You can squareOff only open positions.", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If

                strFilter = "ScripCode='" & sScripCode & "'"

                ' If the scrip is not in the master, Exch stays empty and neither order window is
                ' opened.
                rowComp = GetDataRow(g_DSScripMaster, strFilter)
                If (rowComp.GetUpperBound(0)) >= 0 Then
                    Exch = rowComp(0)(m_Exch)
                    Exchtype = rowComp(0)("Exchtype")
                    sProduct = rowComp(0)("WireCat")
                    sName = rowComp(0)("Name")
                    sSeries = rowComp(0)("Series")
                    InstrumenType = getInstrumentType(CLng(sScripCode))
                    sCPType = rowComp(0)("CPType")
                    ' The master's Expiry is treated as seconds from 1980 and formatted as
                    ' dd/MMM/yyyy.
                    ExpDate = Format(SecondsFrom1980ToDt(CUInt(rowComp(0)("Expiry"))), "dd/MMM/yyyy")
                    Strike = CInt(rowComp(0)("StrikeRate"))
                End If

                ' strSendersCode becomes "Y" only when iClientType is 6 and the client is
                ' g_PropriteryID; otherwise it stays "N".
                If GlobalParam.iClientType = 6 And sClientCode = Module1.g_PropriteryID Then
                    strSendersCode = "Y"
                End If

                If CDbl(.SubItems(lsvGrid.Columns.Item(m_NetQty).Index).Text) > 0 Then
                    iBuySell = 1
                End If
                ' Asks for the current rate on the order's side: BUY when iBuySell is 0, SELL
                ' otherwise.
                curRate = getCurrentRate(CLng(sScripCode), IIf(iBuySell = 0, OrderBuySell.BUY, OrderBuySell.SELL), Exch, Exchtype)

                ' "N" and "B" open the equity/derivative order window and "M" the commodity
                ' window. Any other exchange opens nothing.
                If Exch = "N" Or Exch = "B" Then
                    OpenOrderWindowODIN_EQ_Deriv_Curr(0, iBuySell, Exch, Exchtype, sScripCode, sName, sSeries, .SubItems(lsvGrid.Columns.Item(m_CurrRate).Index).Text, curRate, iQty, 0, False, sClientCode, 0, False, True, InstrumenType, ExpDate, Strike, sCPType, 0, 0, 0, 0, False, 0, True, strSendersCode, 0, sProduct, "D", False, False, False, False)
                ElseIf Exch = "M" Then
                    OpenOrderWindowForCommodity(0, iBuySell, Exch, Exchtype, sScripCode, sName, .SubItems(lsvGrid.Columns.Item(m_CurrRate).Index).Text, curRate, iQty, 0, False, sClientCode, 0, True, ExpDate, 0, 0, 0, 0, False, 0, True, strSendersCode, 0, "D", False, False, Custom.OrderValidity.Day, GetDate(), False)
                End If
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub PopUpMenu1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles PopUpMenu1.Opening
        Try
            ' Square Off is enabled only when a leaf is selected. If no node is selected, the
            ' exception is logged and the enabled state is left as it was.
            mnuSquareOff.Enabled = trvHeader.SelectedNode.Level = 2
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefresh.Click
        Dim sClientCode As String = ""
        Dim iColIndex As Integer = 0
        Try
            ' Columns.Item returns Nothing in layouts without a Client Code column, so only
            ' AllClient and SingleSecurity get past this line. In the other layouts the exception
            ' is logged.
            iColIndex = lsvGrid.Columns.Item(m_Clientcode).Index
            If lsvGrid.Items.Count <= 0 Then Exit Sub

            ' The client code comes from the focused row, and RequestForOrderAndTrade is called
            ' with False as its second argument.
            sClientCode = lsvGrid.FocusedItem.SubItems(iColIndex).Text
            RequestForOrderAndTrade(sClientCode, False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub


    Private Sub mnuRefreshAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefreshAll.Click
        Try
            ' The item is disabled while the request runs to block repeat clicks, and it is
            ' enabled again on both the normal path and the exception path.
            mnuRefreshAll.Enabled = False
            Call RequestOrderForAllClient()
            mnuRefreshAll.Enabled = True

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            mnuRefreshAll.Enabled = True

        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Saves the column layout as it will be after this move, under the same client code and window
    ''' type that ResetColumns reads. Each entry is "name|width|position". For example, moving a
    ''' column from position 1 to 3 records it at 3, and records the columns at 2 and 3 at 1 and 2.
    ''' </summary>
    Private Sub lsvGrid_ColumnReordered(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnReorderedEventArgs) Handles lsvGrid.ColumnReordered
        Dim i As Integer
        Dim iMaxDisplayIndex As Integer
        Dim iIndex As Integer
        Dim arrRows As ReportWinSetting = Nothing
        Dim sColVisibleIndex As String
        Dim sColName As String
        Try
            arrRows = New ReportWinSetting

            iMaxDisplayIndex = -1
            sColName = ""
            sColVisibleIndex = ""
            arrRows.ClientCode = g_OrderRequestCode

            arrRows.ReportWin = ReportWinType.OdinNetPosition
            For i = 0 To lsvGrid.Columns.Count - 1
                ' Columns are walked in collection order, and Name is the key CreateGrid gave each
                ' column.
                sColName &= lsvGrid.Columns(i).Name & ","
                sColVisibleIndex &= lsvGrid.Columns(i).Name & "|" & lsvGrid.Columns(i).Width & "|"
                ' The event fires before DisplayIndex is updated, so the moved column's new place
                ' comes from e.NewDisplayIndex. Each column between the old and new places is
                ' recorded one place toward the old place.
                If e.Header.Name = lsvGrid.Columns(i).Name Then
                    sColVisibleIndex &= e.NewDisplayIndex & ","
                    If e.NewDisplayIndex > e.OldDisplayIndex Then
                        iMaxDisplayIndex = e.NewDisplayIndex
                    End If
                Else
                    iIndex = lsvGrid.Columns(i).DisplayIndex
                    If e.NewDisplayIndex > e.OldDisplayIndex And iIndex > e.OldDisplayIndex And iIndex <= e.NewDisplayIndex Then
                        iIndex -= 1
                    ElseIf e.NewDisplayIndex < e.OldDisplayIndex And iIndex >= e.NewDisplayIndex And iIndex < e.OldDisplayIndex Then
                        iIndex += 1
                    End If
                    sColVisibleIndex &= iIndex & ","
                End If

            Next
            ' Drops the trailing commas, and saves only when at least one column was written.
            ' ResetColumns later uses each saved position as the collection index to insert the
            ' column at.
            If sColName.Trim <> "" Then
                sColName = sColName.Substring(0, sColName.Length - 1)
                sColVisibleIndex = sColVisibleIndex.Substring(0, sColVisibleIndex.Length - 1)
                arrRows.ColumnName = sColName
                arrRows.ColumnValues = sColVisibleIndex
                GroupHandler.setReportWinSetting(arrRows)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
