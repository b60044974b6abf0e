' Shows a tree of group headers and their groups, built from global datasets, with two list views
' of the scrips in the selected group: ListView1 in Details view with the bare scrip code as item
' text, and ListView2 in icon or list views with "code-name" text. Selecting a node runs
' LoadScrips, which clears and refills both lists and m_ScripMaster in step. Scrips reach a group
' by dragging list items onto a tree node, by copy and paste through SelectedList, or through the
' AddScrips event of a shared frmNewScrip. Adds, renames and deletes change the global group
' tables and then write the user-defined tables through MyXMLHandler. CheckClick decides which
' AfterSelect events load scrips, and CheckGroupValidation limits edits to groups under the first
' top-level node.
Imports System.ComponentModel

Public Class GroupExplore

    ' For Listview update
    Private CheckClick As Boolean = True
    ''' <summary>
    ''' Selected items of the list a drag started from; TV1_DragDrop reads them and clears them once
    ''' the drop is handled.
    ''' </summary>
    Private m_DraggedItems As ListView.SelectedListViewItemCollection
    ''' <summary>
    ''' Texts kept by CopyScrips for PasteScrips, in the format of the list they came from: bare
    ''' codes from ListView1, "code-name" from ListView2.
    ''' </summary>
    Private SelectedList() As String
    ''' <summary>
    ''' Node whose scrips are on show; TV1_DragDrop refuses a drop onto a node with the same text,
    ''' and LastSelectNo selects it again after a drop.
    ''' </summary>
    Private LastSelectNode As TreeNode
    Private CheckMnuItem As Boolean = False
    ''' <summary>
    ''' One frmNewScrip reused across menu clicks; WithEvents lets this form handle its AddScrips
    ''' and Disposed events, and Disposed sets it back to Nothing.
    ''' </summary>
    Private WithEvents objAddScrip1 As frmNewScrip
    Private MarketWatch As MarketWatch


    ''' <summary>
    ''' Scrip codes now listed, one string per PopulateListView or PopulateListView4Hash call;
    ''' PrepareListView clears it together with both lists, so it mirrors what is shown.
    ''' </summary>
    Private m_ScripMaster As New ArrayList


    ''' <summary>
    ''' Window handle of the market watch that a double-clicked group is added to; 0 means a new
    ''' MarketWatch is opened.
    ''' </summary>
    Private mMWhWnd As Integer

    ''' <summary>
    ''' Saved bounds from the setters below; Load applies all four only when the saved height is
    ''' above 10.
    ''' </summary>
    Private m_iLeft As Integer = 0
    Private m_iTop As Integer = 0
    Private m_iHeight As Integer = 0
    Private m_iWidth As Integer = 0

    ''' <summary>
    ''' These write-only setters convert with CInt, so a value that can't convert to Integer throws
    ''' in the caller; they take effect at the next Load and not at once.
    ''' </summary>
    Public WriteOnly Property pLeft() As Object
        Set(ByVal Value As Object)
            m_iLeft = CInt(Value)
        End Set
    End Property

    Public WriteOnly Property pTop() As Object
        Set(ByVal Value As Object)
            m_iTop = CInt(Value)
        End Set
    End Property

    Public WriteOnly Property pHeight() As Object
        Set(ByVal Value As Object)
            m_iHeight = CInt(Value)
        End Set
    End Property

    Public WriteOnly Property pWidth() As Object
        Set(ByVal Value As Object)
            m_iWidth = CInt(Value)
        End Set
    End Property

    ''' <summary>
    ''' Set by the caller before the form is shown and read by TV1_DoubleClick to find the target
    ''' market watch.
    ''' </summary>
    Public Property MWhWnd() As Integer
        Get
            MWhWnd = mMWhWnd
        End Get
        Set(ByVal Value As Integer)
            mMWhWnd = Value
        End Set
    End Property

    ''' <summary>
    ''' The window shown from the main menu is hidden instead of closed, so the instance, its tree
    ''' and its selection survive and Load runs only on the first show. The modal copy of a market
    ''' watch (Load / Append from Group) closes, which ends its ShowDialog.
    ''' </summary>
    Private Sub GroupExplore_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If Me.Modal Then Exit Sub
            e.Cancel = True
            Me.Hide()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub GroupExplore_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Escape goes through Close and so through FormClosing.
            If e.KeyCode = Keys.Escape Then Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub GroupExplore_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' A zero-length array has GetUpperBound(0) = -1, so a paste before any copy adds
            ' nothing.
            ReDim SelectedList(-1)
            PopulateGroup()
            ' Hidden until CMS2_Opening shows them for an editable group.
            mnuModify.Visible = False
            mnuDelete.Visible = False
            Me.WindowState = FormWindowState.Normal

            ' The form opens in the Details list; ListView2 is shown only by the icon and list
            ' menu items.
            ListView1.Visible = True
            ListView1.View = View.Details
            ListView2.Visible = False
            ' A height of 10 or less, including the initial 0 when pHeight was never set, keeps
            ' the designer bounds.
            If m_iHeight > 10 Then
                Me.Height = m_iHeight
                Me.Width = m_iWidth
                Me.Left = m_iLeft
                Me.Top = m_iTop
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Lets PopulateGroup marshal itself onto the form's UI thread.
    ''' </summary>
    Private Delegate Sub cpopulategroup()

    ''' <summary>
    ''' Rebuilds the tree: node 0 is "User Defined", then for each header row the groups whose
    ''' HeaderID matches and whose client is 'ALL' or the current code go under the node keyed by
    ''' HeaderName. Without a header table, only groups with HeaderID '0' are listed, under "User
    ''' Defined".
    ''' </summary>
    Public Sub PopulateGroup()
        Dim drGroupMaster() As DataRow
        Dim m_sCriteria As String = ""
        Dim ExchNode As New TreeNode
        Try
            ' Invoke is synchronous, and the early return keeps the body from running again on the
            ' calling thread.
            If Me.InvokeRequired Then
                Dim cpopulate As New cpopulategroup(AddressOf PopulateGroup)
                Me.Invoke(cpopulate)
                Exit Sub
            End If
            TV1.Nodes.Clear()
            ' The key equals the text, so the Nodes(name) lookups below find this node; it is
            ' added first, so it has index 0, the only parent CheckGroupValidation treats as
            ' editable.
            TV1.Nodes.Add("User Defined", "User Defined")
            ' This add code for Group Based on Exchange Hedder
            If g_DSGHMaster.Tables.Count >= 1 Then
                Dim iExchCnt As Short
                For iExchCnt = 0 To g_DSGHMaster.Tables(0).Rows.Count - 1
                    m_sCriteria = "HeaderID=" & g_DSGHMaster.Tables(0).Rows(iExchCnt)("HeaderID")
                    ' Rows with client 'ALL' are shared groups shown to everyone; the other branch
                    ' adds the current user's own groups.
                    m_sCriteria = m_sCriteria & " AND (ClientCode = 'ALL' OR ClientCode = '" & g_OrderRequestCode & "')"
                    drGroupMaster = GetDataRow(g_DSGroupMaster, m_sCriteria, "")

                    ' A header named "User Defined" puts its groups under the node added above and
                    ' adds no second node.
                    If g_DSGHMaster.Tables(0).Rows(iExchCnt)("HeaderName") <> "User Defined" Then
                        TV1.Nodes.Add(g_DSGHMaster.Tables(0).Rows(iExchCnt)("HeaderName"), g_DSGHMaster.Tables(0).Rows(iExchCnt)("HeaderName"))
                    End If
                    ExchNode = TV1.Nodes(g_DSGHMaster.Tables(0).Rows(iExchCnt)("HeaderName"))
                    ' An empty match has upper bound -1, so no groups are added under that header.
                    For i As Short = 0 To drGroupMaster.GetUpperBound(0)
                        ExchNode.Nodes.Add(drGroupMaster(i)("GroupName"), drGroupMaster(i)("GroupName"))
                    Next
                Next
            Else
                drGroupMaster = GetDataRow(g_DSGroupMaster, "HeaderID='0'", "")
                ExchNode = TV1.Nodes("User Defined")
                For i As Short = 0 To drGroupMaster.GetUpperBound(0)
                    ExchNode.Nodes.Add(drGroupMaster(i)("GroupName"), drGroupMaster(i)("GroupName"))
                Next
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False with nothing changed when the current client already has a group named
    ''' NewName. Otherwise it renames the first matching row in each master table and every matching
    ''' row in both detail tables, writes the user-defined tables, and returns True. Only rows whose
    ''' ClientCode equals the current code are touched, so 'ALL' groups keep their names.
    ''' </summary>
    Private Function RenameGroup(ByVal OldName As String, ByVal NewName As String) As Boolean
        Me.Cursor = Cursors.WaitCursor
        Dim i As Integer = 0
        Try
            With g_DSGroupMaster.Tables(0)
                For i = 0 To .Rows.Count - 1
                    ' The whole table is checked for a clash before any row changes.
                    If .Rows(i)("GroupName") = NewName And .Rows(i)("ClientCode") = g_OrderRequestCode Then Return False
                Next i
                For i = 0 To .Rows.Count - 1
                    If .Rows(i)("GroupName") = OldName And .Rows(i)("ClientCode") = g_OrderRequestCode Then
                        .Rows(i).Item("GroupName") = NewName
                        ' A master table holds one row per group and client, so the search stops
                        ' at the first match.
                        Exit For
                    End If
                Next i
            End With

            With g_DSUserDefineGroupMaster.Tables(0)
                For i = 0 To .Rows.Count - 1
                    If .Rows(i)("GroupName") = OldName And .Rows(i)("ClientCode") = g_OrderRequestCode Then
                        .Rows(i).Item("GroupName") = NewName
                        Exit For
                    End If
                Next i
            End With

            ' Detail tables hold one row per scrip in the group, so every match is renamed and the
            ' loop runs to the end.
            With g_DSGroupDetails.Tables(0)
                For i = 0 To .Rows.Count - 1
                    If .Rows(i)("GroupName") = OldName And .Rows(i)("ClientCode") = g_OrderRequestCode Then
                        .Rows(i).Item("GroupName") = NewName

                    End If
                Next i
            End With

            With g_DSUserDefineDetail.Tables(0)
                For i = 0 To .Rows.Count - 1
                    If .Rows(i)("GroupName") = OldName And .Rows(i)("ClientCode") = g_OrderRequestCode Then
                        .Rows(i).Item("GroupName") = NewName

                    End If
                Next i
            End With
            'Update Server Dataset
            MyXMLHandler.WriteInGroupMaster(g_DSUserDefineGroupMaster)
            ' Only the user-defined master and detail sets are written; g_DSGroupMaster and
            ' g_DSGroupDetails are changed only in memory.
            MyXMLHandler.WriteInUserDefineGroupDetails(g_DSUserDefineDetail)

            Me.Cursor = Cursors.Default
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        Finally
            ' Runs on every exit, including the early Return False inside the Try.
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Loads scrips only while CheckClick is True, then clears it; during a drag, DragOver changes
    ''' the selection with CheckClick False, so hovering over groups doesn't reload the lists.
    ''' </summary>
    Private Sub TV1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TV1.AfterSelect
        Try
            Me.Cursor = Cursors.WaitCursor
            If CheckClick = True Then
                ' LoadScrips clears the lists and stops for a top-level header node.
                LoadScrips(TV1.SelectedNode.Text)
                CheckClick = False
                LastSelectNode = TV1.SelectedNode
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' m_DraggedItems is taken before DoDragDrop, which blocks until the drop ends. The drop
    ''' handler uses m_DraggedItems, that is, every selected item, not just e.Item.
    ''' </summary>
    Private Sub ListView1_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles ListView1.ItemDrag
        Try
            If e.Button = MouseButtons.Left Then
                m_DraggedItems = ListView1.SelectedItems
                ' Keeps the selection changes made by TV1_DragOver, and by LastSelectNo after the
                ' drop, from loading another group.
                CheckClick = False
                Me.DoDragDrop(e.Item, DragDropEffects.Move)
                CheckClick = True
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub ListView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListView1.KeyDown, ListView2.KeyDown
        Try
            ' Serves both lists; PasteScrips and the delete path check that the selected group is
            ' editable themselves.
            If e.Control = True And e.KeyValue = Keys.C Then
                CopyScrips()
            ElseIf e.Control = True And e.KeyValue = Keys.V Then
                PasteScrips()
            ElseIf e.KeyCode = Keys.Delete Then
                ' The key event args are passed on as plain EventArgs, so Delete follows the same
                ' path as the context menu item.
                mnuDeleteScrip_Click(sender, e)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the ListView1 drag; these items carry "code-name" text, which TV1_DragDrop splits
    ''' because ListView1 is hidden when ListView2 is shown.
    ''' </summary>
    Private Sub ListView2_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles ListView2.ItemDrag
        Try
            If e.Button = MouseButtons.Left Then
                m_DraggedItems = ListView2.SelectedItems
                CheckClick = False
                Me.DoDragDrop(e.Item, DragDropEffects.Move)
                CheckClick = True
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub LargeIconToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LargeIconToolStripMenuItem.Click
        Try
            ' ListView2 holds the Large Icon, Small Icon and List views, and ListView1 keeps
            ' Details, so which list is visible also sets how item texts are parsed throughout the
            ' form.
            ListView2.View = View.LargeIcon
            ListView2.Visible = True
            ListView1.Visible = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub SmallIconsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SmallIconsToolStripMenuItem.Click
        Try
            ListView2.View = View.SmallIcon
            ListView2.Visible = True
            ListView1.Visible = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub ListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListToolStripMenuItem.Click
        Try
            ListView2.View = View.List
            ListView2.Visible = True
            ListView1.Visible = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub DetailsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DetailsToolStripMenuItem.Click
        Try
            ' ListView1 was set to Details in Load; ListView2 keeps its last view for the next
            ' switch.
            ListView1.Visible = True
            ListView2.Visible = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub TV1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TV1.Click
        Try
            ' Arms CheckClick so that an AfterSelect handled while it stays True loads the
            ' selected group.
            CheckClick = True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ' Double click the scrip on Group Explore form, add all scrips of the selected group 
    ' (sub group will be ignored) to marketwatch window and bring this window to front
    Private Sub TV1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TV1.DoubleClick
        Dim oChild As System.Windows.Forms.Form
        Dim CurrentActiveMDIWindow As MarketWatch
        Dim lFoundPrevious As Boolean = False
        Try
            ' Guest users cannot send a group to a market watch.
            If g_OrderRequestCode.ToUpper = "GUEST" Then Exit Sub

            ' The wait cursor shows only for an editable group; the Finally resets it on every
            ' path.
            If CheckGroupValidation() Then Me.Cursor = Cursors.WaitCursor
            ' Header nodes are not groups, so nothing is sent for them.
            If TV1.SelectedNode.Level = 0 Then Exit Sub
            If TV1.SelectedNode.Text <> "" Then
                ' Create a new instance of the child form.
                If mMWhWnd = 0 Then
                    CurrentActiveMDIWindow = New MarketWatch
                Else
                    ' Looks for an MDI child named "MarketWatch" whose hWnd equals the stored
                    ' handle.
                    For Each oChild In frmMDI.MdiChildren
                        If oChild.Name = "MarketWatch" Then
                            CurrentActiveMDIWindow = oChild
                            If CurrentActiveMDIWindow.hWnd = mMWhWnd Then
                                lFoundPrevious = True
                                Exit For
                            End If
                        End If
                    Next
                    ' No match opens a new window yet sets the flag True, so this form closes and
                    ' IsGroupSelect is True; only the zero-handle path leaves it False.
                    If lFoundPrevious = False Then
                        CurrentActiveMDIWindow = New MarketWatch
                        lFoundPrevious = True
                    End If
                End If

                CurrentActiveMDIWindow.GrpNmDataBeingAdded = TV1.SelectedNode.Text
                CurrentActiveMDIWindow.MdiParent = frmMDI
                CurrentActiveMDIWindow.IsGroupSelect = lFoundPrevious

                ' Make sure that child window is a child of group's parent group not the main group
                CurrentActiveMDIWindow.ParentGroupName = TV1.SelectedNode.Parent.Text
                CurrentActiveMDIWindow.Show()
                ' Close goes through FormClosing, which hides the main menu's window and closes a modal one.
                If lFoundPrevious = True Then Me.Close()
            End If


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Adds the dragged scrips to the node DragOver selected, unless it has the same text as the
    ''' group on show. Codes already in that group for the current client are skipped; the rest go
    ''' through GroupHandler.AddScrip with empty exchange and type, and the details are written.
    ''' Unlike LoadScrips, this lookup ignores 'ALL' rows.
    ''' </summary>
    Private Sub TV1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TV1.DragDrop
        Dim i As Integer
        Dim j As Integer
        Dim drDetails() As DataRow
        Dim sScripCode() As String
        Dim ScripCode As String
        Dim ScripExist As Boolean = False
        Try
            If Not CheckGroupValidation() Then Exit Sub
            ' This code Restrict user to drop scrip in same group
            If TV1.SelectedNode.Text <> LastSelectNode.Text Then
                drDetails = g_DSGroupDetails.Tables(0).Select("ClientCode='" & g_OrderRequestCode & "' AND GroupName='" & TV1.SelectedNode.Text & "'")
                ' An empty result has upper bound -1, which gives a zero-length array.
                ReDim sScripCode(drDetails.GetUpperBound(0))
                For i = 0 To drDetails.GetUpperBound(0)
                    sScripCode(i) = drDetails(i)("ScripCode")
                Next
                For j = 0 To m_DraggedItems.Count - 1
                    If ListView1.Visible = True Then
                        ScripCode = Trim(m_DraggedItems(j).Text)
                    Else
                        ' The code is the text before the first hyphen: "1234-ABC" gives "1234".
                        ScripCode = Split(Trim(m_DraggedItems(j).Text), "-")(0)
                    End If
                    If Array.IndexOf(sScripCode, ScripCode) >= 0 Then
                        ScripExist = True
                    End If
                    ' CInt needs a numeric code; a text that won't convert throws and the handler
                    ' only logs it.
                    If ScripExist = False Then GroupHandler.AddScrip(CInt(ScripCode), TV1.SelectedNode.Text, "", "")
                    ' Reset for each item, so one existing code doesn't block the items after it.
                    ScripExist = False
                Next j
                MyXMLHandler.WriteInUserDefineGroupDetails(g_DSUserDefineDetail)
            End If
            ' DragOver moved the selection, so the shown group is selected again; CheckClick is
            ' still False inside the drop, so no reload follows.
            LastSelectNo()
            m_DraggedItems.Clear()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Any drag is accepted as a move whatever its data; the drop handler reads m_DraggedItems,
    ''' not the drag data.
    ''' </summary>
    Private Sub TV1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TV1.DragEnter
        Try
            e.Effect = DragDropEffects.Move
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub TV1_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TV1.DragOver
        Try
            ' Drag coordinates are screen-based and are converted to the tree's client area before
            ' the hit test.
            Dim clientPoint As Point = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
            Dim dragToNode As TreeNode = TV1.GetNodeAt(clientPoint)
            ' Over empty space GetNodeAt returns Nothing, which leaves no node selected.
            TV1.SelectedNode = dragToNode
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Selects LastSelectNode again only when it is still in the tree, either as a top-level node
    ''' or as a direct child of one; a removed group is not selected again.
    ''' </summary>
    Private Sub LastSelectNo()
        Dim i As Integer
        Try
            For i = 0 To TV1.Nodes.Count - 1
                If TV1.Nodes(i) Is LastSelectNode OrElse TV1.Nodes(i).Nodes.Contains(LastSelectNode) Then
                    TV1.SelectedNode = LastSelectNode
                End If
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub TV1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TV1.KeyDown
        Try
            If e.Control = True And e.KeyValue = Keys.C Then
                CopyScrips()
            ElseIf e.Control = True And e.KeyValue = Keys.V Then
                ' Paste and Delete work only on an editable group; Copy reads the visible list and
                ' needs no group check.
                If Not CheckGroupValidation() Then Exit Sub
                PasteScrips()
            ElseIf e.KeyCode = Keys.Delete Then
                If Not CheckGroupValidation() Then Exit Sub
                mnuDelete_Click(sender, e)
            ElseIf e.KeyCode = Keys.Enter Then
                ' Enter acts like a double-click on the node.
                TV1_DoubleClick(sender, e)
            End If
            ' Runs before the tree handles the key itself, so a selection change caused by that
            ' key, such as an arrow key, loads the group.
            CheckClick = True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub TV1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TV1.NodeMouseClick
        Try
            ' A right-click selects the node first, so the context menu acts on the clicked node
            ' and not on the previous one.
            If e.Button = MouseButtons.Right Then
                TV1.SelectedNode = e.Node
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub CMS2_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMS2.Opening
        Try
            ' Delete and Modify show only for a group under the first header.
            mnuDelete.Visible = CheckGroupValidation()
            mnuModify.Visible = CheckGroupValidation()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Renames the selected group to the dialog's text, upper-cased and trimmed (" grp a " becomes
    ''' "GRP A"). On success the node's Name and Text both change so later key lookups match, and
    ''' the group is reloaded and recorded as shown.
    ''' </summary>
    Private Sub mnuModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuModify.Click
        Dim mNode As TreeNode
        Dim mDlg As New frmNewGroup
        Try
            If Not CheckGroupValidation() Then Exit Sub
            mNode = TV1.SelectedNode
            If mNode Is Nothing Then Exit Sub
            mDlg.EditGroupName = mNode.Text
            If mDlg.ShowDialog() = DialogResult.OK Then
                If Not RenameGroup(mNode.Text, mDlg.quavotraGroupName.Text.ToUpper.Trim) Then
                    MsgBox("Unable to update the Group Or Group already exists", MsgBoxStyle.Information, "Trade Station")
                Else
                    mNode.Name = mDlg.quavotraGroupName.Text.ToUpper.Trim
                    mNode.Text = mDlg.quavotraGroupName.Text.ToUpper.Trim
                    LoadScrips(TV1.SelectedNode.Text)
                    LastSelectNode = TV1.SelectedNode
                    ' The reload is done here, so the AfterSelect that follows doesn't repeat it.
                    CheckClick = False
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' True only for a second-level node whose parent is node 0, the "User Defined" header; False
    ''' for header nodes, for groups under any other header, and for an empty tree.
    ''' </summary>
    Private Function CheckGroupValidation() As Boolean
        Try
            If TV1.Nodes.Count > 0 Then
                If TV1.SelectedNode.Level = 0 Then Return False
                If TV1.SelectedNode.Parent.Index > 0 Then Return False
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Adds a group under node 0 after the dialog returns OK; the name is upper-cased and trimmed,
    ''' and GroupExists returning 1 stops it as a duplicate. The private option gives segment "V"
    ''' and any other choice "P". The new node is selected, which fires AfterSelect.
    ''' </summary>
    Private Sub mnuCreateNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCreateNew.Click
        Dim mNode As New TreeNode("")
        Dim mDlg As New frmNewGroup
        Dim nGroupName As String
        Dim sSeg As String
        Try
            If mDlg.ShowDialog() = DialogResult.OK Then
                nGroupName = Trim(mDlg.quavotraGroupName.Text.ToUpper.Trim)
                If GroupHandler.GroupExists(nGroupName) = 1 Then
                    MsgBox("Sorry, group already exists", MsgBoxStyle.Exclamation, "Trade Station")
                    Exit Sub
                End If
                If mDlg.optPrivate.Checked = True Then
                    sSeg = "V"
                Else
                    sSeg = "P"
                End If
                GroupHandler.AddGroup(nGroupName, "", sSeg)
                TV1.Nodes(0).Nodes.Add(mNode)
                mNode.Name = nGroupName
                mNode.Text = nGroupName
                ' Image 0 is drawn normally and image 1 while selected.
                mNode.SelectedImageIndex = 1
                mNode.ImageIndex = 0
                TV1.SelectedNode = mNode
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Picked scrips come back through the AddScrips event and are added to the group selected at
    ''' that moment, which may differ from the one selected here.
    ''' </summary>
    Private Sub NewScripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewScripMenuItem.Click
        Try
            If Not CheckGroupValidation() Then Exit Sub
            If objAddScrip1 Is Nothing Then
                objAddScrip1 = New frmNewScrip
                objAddScrip1.MdiParent = frmMDI
                objAddScrip1.MultiSelect = True
                objAddScrip1.Show()
            Else
                ' A reused form is cleared before it is shown again.
                objAddScrip1.clearBuffer()
                objAddScrip1.Show()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Tests whether a code is among the listed scrips; the result stays False if the lookup
    ''' throws.
    ''' </summary>
    Private Function CheckScrips(ByVal ScripName As String) As Boolean
        Try
            If m_ScripMaster.IndexOf(ScripName) >= 0 Then
                CheckScrips = True
            Else
                CheckScrips = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        Try
            CopyScrips()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub PastToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        Try
            PasteScrips()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub CopyScrips()
        Try
            Dim ObjList As System.Windows.Forms.ListView
            Dim i As Integer
            ' Copies from the visible list, so the texts keep that list's format.
            If ListView1.Visible Then
                ObjList = ListView1
            Else
                ObjList = ListView2
            End If
            Erase SelectedList
            ' With nothing selected this gives a zero-length array, so a later paste adds nothing.
            ReDim SelectedList(ObjList.SelectedItems.Count - 1)
            If ObjList.SelectedItems.Count > 0 Then
                For i = 0 To ObjList.SelectedItems.Count - 1
                    SelectedList(i) = ObjList.SelectedItems(i).Text
                Next i
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try
    End Sub
    ''' <summary>
    ''' Adds each copied code to the selected editable group, skipping codes already listed, which
    ''' are those in the group on show, then writes the details and reloads the group. Each text is
    ''' parsed by the format of the list visible at paste time, with the text before the first
    ''' hyphen used when ListView2 is shown.
    ''' </summary>
    Private Sub PasteScrips()
        Dim i As Integer
        Dim ScripExist As Boolean = False
        Dim ScripCode As String
        Try
            If Not CheckGroupValidation() Then
                MsgBox("You cannot make any changes to system specified Groups", MsgBoxStyle.Exclamation, "Trade Station")
                Exit Sub
            End If
            For i = 0 To SelectedList.GetUpperBound(0)
                If ListView1.Visible Then
                    ScripCode = SelectedList(i)
                Else
                    ScripCode = Split(SelectedList(i), "-")(0)
                End If
                If m_ScripMaster.IndexOf(ScripCode) >= 0 Then ScripExist = True
                If ScripExist = False Then GroupHandler.AddScrip(CInt(ScripCode), TV1.SelectedNode.Text, "", "")
                ScripExist = False
            Next i
            MyXMLHandler.WriteInGroupDetails(g_DSUserDefineDetail, False)
            ' Reloading rebuilds both lists and m_ScripMaster from the updated group rows.
            LoadScrips(TV1.SelectedNode.Text)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        Try
            If Not CheckGroupValidation() Then Exit Sub
            ' The node is removed only when DeleteGroup reports success.
            If MsgBox("Do you want to delete the group?", vbYesNo + MsgBoxStyle.Information, "Trade Station") = MsgBoxResult.Yes Then
                If Not DeleteGroup(TV1.SelectedNode.Text) Then
                    MsgBox("Unable to delete the group", MsgBoxStyle.Information, "Trade Station")
                Else
                    TV1.SelectedNode.Remove()
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the current client's rows for the group: the first match in each master table and
    ''' every match in both detail tables, writing the user-defined tables after each pair. Any
    ''' exception returns False with nothing logged. 'ALL' rows are never removed.
    ''' </summary>
    Private Function DeleteGroup(ByVal GroupName As String) As Boolean
        Dim i As Integer = 0
        Me.Cursor = Cursors.WaitCursor
        Try

            With g_DSGroupMaster.Tables(0)
                ' Delete followed by AcceptChanges takes the row out of Rows and shifts the later
                ' indices down; walking backwards keeps the indices still to be visited valid.
                For i = .Rows.Count - 1 To 0 Step -1
                    If .Rows(i)("GroupName") = GroupName And g_OrderRequestCode = .Rows(i)("ClientCode") Then
                        .Rows(i).Delete()
                        .AcceptChanges()
                        Exit For
                    End If
                Next i
            End With

            ' Now update Usrdeine GM also


            With g_DSUserDefineGroupMaster.Tables(0)
                For i = .Rows.Count - 1 To 0 Step -1
                    If .Rows(i)("GroupName") = GroupName And g_OrderRequestCode = .Rows(i)("ClientCode") Then
                        .Rows(i).Delete()
                        .AcceptChanges()
                        Exit For
                    End If
                Next i
            End With

            'Update Server Dataset
            MyXMLHandler.WriteInGroupMaster(g_DSUserDefineGroupMaster)

            ' now update dsgroupdetails
            With g_DSGroupDetails.Tables(0)
                For i = .Rows.Count - 1 To 0 Step -1
                    If .Rows(i)("GroupName") = GroupName And g_OrderRequestCode = .Rows(i)("ClientCode") Then
                        .Rows(i).Delete()
                        .AcceptChanges()
                    End If
                Next i
            End With

            With g_DSUserDefineDetail.Tables(0)
                For i = .Rows.Count - 1 To 0 Step -1
                    If .Rows(i)("GroupName") = GroupName And g_OrderRequestCode = .Rows(i)("ClientCode") Then
                        .Rows(i).Delete()
                        .AcceptChanges()
                    End If
                Next i
            End With
            'update in server dataset
            MyXMLHandler.WriteInUserDefineGroupDetails(g_DSUserDefineDetail)
            Return True
        Catch ex As Exception
            Return False
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    Private Sub mnuDeleteScrip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDeleteScrip.Click
        Try
            DeleteScripFromGroup()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected scrips from the selected editable group after a Yes/No prompt. Each one
    ''' deleted by GroupHandler.DeleteScrip also leaves m_ScripMaster, the visible list and the
    ''' other list, and the details are written at the end.
    ''' </summary>
    Private Sub DeleteScripFromGroup()
        Try
            Dim ObjList As System.Windows.Forms.ListView
            Dim ArrlstSelItem() As ListViewItem
            Dim i As Integer, J As Integer
            Dim strScripCode As String
            If ListView1.Visible = True Then
                ObjList = ListView1
            Else
                ObjList = ListView2
            End If

            If Not CheckGroupValidation() Then
                MsgBox("Sorry, you can not change the scrip detail", MsgBoxStyle.Exclamation, "Trade Station")
                Exit Sub
            End If

            ' The selection is copied into an array first because removing items changes
            ' SelectedItems; with nothing selected the array is empty but the prompt is still
            ' shown.
            ReDim ArrlstSelItem(ObjList.SelectedItems.Count - 1)
            For i = 0 To ObjList.SelectedItems.Count - 1
                ArrlstSelItem(i) = ObjList.SelectedItems(i)
            Next i

            'Update at server
            If MsgBox("Do you want to delete the selected scrips?", vbYesNo + MsgBoxStyle.Information, "Trade Station") = MsgBoxResult.No Then
                Exit Sub
            Else
                For J = ArrlstSelItem.GetUpperBound(0) To 0 Step -1
                    i = ObjList.Items.Count - 1
                    ' Scans from the end so that removing item i leaves the indices below it
                    ' unchanged.
                    Do While i >= 0
                        If ObjList.Items(i).Text = ArrlstSelItem(J).Text Then
                            If ListView1.Visible = True Then
                                strScripCode = ArrlstSelItem(J).Text
                            Else
                                strScripCode = Split(ArrlstSelItem(J).Text, "-")(0)
                            End If
                            If GroupHandler.DeleteScrip(strScripCode, TV1.SelectedNode.Text) Then
                                m_ScripMaster.RemoveAt(m_ScripMaster.IndexOf(strScripCode))
                                ObjList.Items(i).Remove()
                                ' Keeps the hidden list the same as the visible one.
                                RemoveFromOtherList(ObjList, strScripCode)
                            End If
                        End If
                        i = i - 1
                    Loop
                Next
                'update in server dataset
                MyXMLHandler.WriteInUserDefineGroupDetails(g_DSUserDefineDetail)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Removes from the list not passed in the last item whose text before the first hyphen equals
    ''' the code; a bare ListView1 code has no hyphen, so its whole text is compared.
    ''' </summary>
    Private Sub RemoveFromOtherList(ByVal ObjList As ListView, ByVal strScripCode As String)
        Dim OtherList As ListView
        If ObjList Is ListView1 Then
            OtherList = ListView2
        Else
            OtherList = ListView1
        End If
        For k As Integer = OtherList.Items.Count - 1 To 0 Step -1
            If Split(OtherList.Items(k).Text, "-")(0) = strScripCode Then
                OtherList.Items(k).Remove()
                Exit For
            End If
        Next k
    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        Try
            ' Copy is enabled from the selection of the visible list.
            If (ListView1.Visible And ListView1.SelectedItems.Count > 0) Or (Not ListView1.Visible And ListView2.SelectedItems.Count > 0) Then
                CopyToolStripMenuItem.Enabled = True
                ' Deleting needs a selection just as copying does; Paste is always left enabled
                ' and checks the group itself.
                mnuDeleteScrip.Enabled = True
            Else
                CopyToolStripMenuItem.Enabled = False
                mnuDeleteScrip.Enabled = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ' Remove Duplicates from Listview based on to find duplicate scripcode, exchange and
    ' ExchType in a listview
    Public Function RemoveDuplicates(ByVal lstView As ListView) As Boolean
        'Declare variable 
        Dim iRemoveCnt As Integer
        ' Removes later items that match an earlier item on subitems 0, 2 and 3 (code, exchange,
        ' exchange type); name and category are ignored.
        Dim oMainItem As ListViewItem, oDupItem As ListViewItem
        Dim iMainIndex As Integer, iDupIndex As Integer
        'Get total items    
        Dim iTotItems As Integer = lstView.Items.Count
        ' The outer loop goes down and only items after iItemIndex are removed, so iItemIndex
        ' stays valid. For A, B, A2 with A2 matching A: index 2 has nothing after it, index 1
        ' matches nothing, and index 0 finds A2 and removes it.
        For iItemIndex As Integer = lstView.Items.Count - 1 To 0 Step -1
            'Get the item to verify duplicate
            oMainItem = lstView.Items(iItemIndex)
            iMainIndex = iMainIndex + 1
            For iDupIndex = iItemIndex + 1 To lstView.Items.Count - 1
                'Get next item to check duplicate    
                oDupItem = lstView.Items(iDupIndex)
                'Match the calue with Column1    
                If oMainItem.SubItems.Item(0).Text = oDupItem.SubItems.Item(0).Text And _
                       oMainItem.SubItems.Item(2).Text = oDupItem.SubItems.Item(2).Text And _
                         oMainItem.SubItems.Item(3).Text = oDupItem.SubItems.Item(3).Text Then

                    'Remove the duplicate row
                    lstView.Items.Remove(oDupItem)
                    ' After one removal the inner loop stops, and a third copy is caught when the
                    ' outer loop reaches the second one.
                    iRemoveCnt = iRemoveCnt + 1
                    'If any other column is involved use AND     
                    'and match other column also before removing row    
                    Exit For
                End If
            Next
        Next
    End Function

    ''' <summary>
    ''' Clears both lists and refills them with the group's rows for client 'ALL' or the current
    ''' code, looked up in g_ScripInHash. For a header node it stops after clearing. The title shows
    ''' the ListView1 count after duplicates are removed.
    ''' </summary>
    Private Sub LoadScrips(ByVal sGroupName As String)
        Dim sCriteria As String = ""
        Dim drGD() As DataRow
        Dim drDetails() As DataRow
        Dim OScripData As New ScripMasterForHashTbl
        Try

            ' Quotes in the group name are doubled so the filter string stays valid.
            sCriteria = "GroupName='" & sGroupName.Replace("'", "''") & "'"
            sCriteria = sCriteria & " AND (ClientCode = 'ALL' OR ClientCode = '" & g_OrderRequestCode & "')"
            drGD = GetDataRow(g_DSGroupDetails, sCriteria, "")
            PrepareListView()
            If TV1.SelectedNode.Level = 0 Then Exit Sub
            If drGD.GetUpperBound(0) >= 0 Then
                For i = 0 To drGD.GetUpperBound(0)

                    drDetails = New DataRow() {}
                    ' Both sides are upper-cased, so "NearFuture" also takes this branch, keyed by
                    ' "ND" and the code.
                    If (sGroupName.ToUpper = "NEARFUTURE".ToUpper) Or (sGroupName.ToUpper = "NEXTFUTURE".ToUpper) Or (sGroupName.ToUpper = "FARFUTURE".ToUpper) Then
                        If g_ScripInHash.ContainsKey("ND" & drGD(i)("ScripCode")) Then
                            OScripData = g_ScripInHash("ND" & drGD(i)("ScripCode"))
                        End If
                    Else
                        ' Other groups use exchange, type and code joined with no separator:
                        ' exchange "N", type "C" and code 22 give "NC22".
                        If g_ScripInHash.ContainsKey(drGD(i)("Exch") & drGD(i)("ExchType") & drGD(i)("ScripCode")) Then
                            OScripData = g_ScripInHash(drGD(i)("Exch") & drGD(i)("ExchType") & drGD(i)("ScripCode"))
                        End If
                    End If
                    If Not OScripData Is Nothing Then PopulateListView4Hash(OScripData)
                Next i
            End If
            ' Only ListView1 is deduplicated; ListView2 and m_ScripMaster keep every added entry.
            RemoveDuplicates(ListView1)
            Text = "Group Explorer --  " & ListView1.Items.Count & " No of scrip in group"
            TV1.Refresh()
            ListView1.Refresh()
            ListView2.Refresh()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub PrepareListView()
        Try
            ' ListView.Clear removes the columns as well as the items, so the Details columns are
            ' added again on every load.
            ListView1.Clear()
            If ListView1.View = View.Details Then
                ' The column order matches the subitem order of the populate methods and the 0, 2,
                ' 3 indices in RemoveDuplicates.
                ListView1.Columns.Add("Scrip")
                ListView1.Columns.Add("Scrip Name", 120)
                ListView1.Columns.Add("Exchange")
                ListView1.Columns.Add("Exchange Type")
                ListView1.Columns.Add("Category")
            End If
            ListView2.Clear()
            m_ScripMaster.Clear()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds one scrip-master row to both lists and its code to m_ScripMaster: subitems are code,
    ''' name, exchange, type and category (DBNull becomes ""), and ListView2 gets "code-name" with
    ''' image 2.
    ''' </summary>
    Private Sub PopulateListView(ByVal dr As DataRow)
        Dim ScripCode As String = ""
        Dim strExch As String
        Dim strExchType As String
        Dim itm As System.Windows.Forms.ListViewItem
        Try
            m_ScripMaster.Add(CStr(dr("scripcode")))
            ScripCode = dr("scripcode")
            itm = New System.Windows.Forms.ListViewItem(ScripCode)
            itm.SubItems.Add(dr("name").ToString.Trim)
            itm.SubItems.Add(dr("exch"))
            itm.SubItems.Add(dr("exchtype"))
            itm.SubItems.Add(IIf(IsDBNull(dr("wirecat")), "", dr("wirecat")))

            ListView1.Items.AddRange(New System.Windows.Forms.ListViewItem() {itm})
            ListView2.Items.Add(dr("scripcode") & "-" & dr("name").ToString.Trim, 2)
        Catch exarg As ArgumentException
            ErrorLog(exarg.StackTrace, exarg.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same as PopulateListView, but reads the fields of a ScripMasterForHashTbl object.
    ''' </summary>
    Private Sub PopulateListView4Hash(ByVal HashScrips As ScripMasterForHashTbl)
        Dim ScripCode As String = ""
        Dim strExch As String
        Dim strExchType As String
        Dim itm As System.Windows.Forms.ListViewItem
        Try
            m_ScripMaster.Add(HashScrips.ScripCode)
            ScripCode = HashScrips.ScripCode
            itm = New System.Windows.Forms.ListViewItem(ScripCode)
            itm.SubItems.Add(HashScrips.Name.ToString.Trim)
            itm.SubItems.Add(HashScrips.Exch)
            itm.SubItems.Add(HashScrips.Exchtype)
            itm.SubItems.Add(IIf(IsDBNull(HashScrips.Category), "", HashScrips.Category))
            ListView1.Items.AddRange(New System.Windows.Forms.ListViewItem() {itm})
            ListView2.Items.Add(HashScrips.ScripCode & "-" & HashScrips.Name.ToString.Trim, 2)
        Catch exarg As ArgumentException
            ErrorLog(exarg.StackTrace, exarg.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Each entry is "code|exch|exchtype". Entries already in the selected group for this client
    ''' are removed from the caller's list; the rest are added with their exchange and type,
    ''' written, and then listed. For "10|N|C" and "11|B|C" with 10/N/C already in the group, only
    ''' 11 is added and shown.
    ''' </summary>
    Private Sub objAddScrip1_AddScrip(ByVal aScripCodes As System.Collections.ArrayList) Handles objAddScrip1.AddScrips
        Dim sGroupName As String = TV1.SelectedNode.Text
        Dim sScripCode As String = ""
        Dim sCriteria As String
        Dim iFoundScrip As Short = -1

        If Not CheckGroupValidation() Then Exit Sub

        Try
            Dim drArr() As DataRow

            For i As Integer = 0 To aScripCodes.Count - 1
                sScripCode = sScripCode + aScripCodes(i).ToString.Split("|")(0) & ", "
            Next
            ' No entries leaves an empty string, so nothing is looked up.
            If sScripCode.Length <= 2 Then Exit Sub
            sScripCode = sScripCode.Substring(0, sScripCode.Length - 2)

            sCriteria = "ScripCode IN(" & sScripCode & ") AND groupname='" & sGroupName & "'"
            sCriteria = sCriteria & " AND clientcode='" & g_OrderRequestCode & "'"
            If g_DSGroupDetails.Tables.Count >= 1 Then
                drArr = g_DSGroupDetails.Tables(0).Select(sCriteria)
                For i As Short = 0 To drArr.GetUpperBound(0)
                    ' Only an exact "code|exch|exchtype" match is removed, so the same code on
                    ' another exchange is still added.
                    iFoundScrip = CShort(aScripCodes.IndexOf(drArr(i)("scripcode") & "|" & drArr(i)("Exch") & "|" & drArr(i)("ExchType")))
                    If iFoundScrip >= 0 Then
                        aScripCodes.RemoveAt(iFoundScrip)
                    End If
                Next
            End If

            For j As Short = 0 To aScripCodes.Count - 1
                GroupHandler.AddScrip(CInt(aScripCodes(j).ToString.Split("|")(0)), sGroupName, aScripCodes(j).ToString.Split("|")(1), aScripCodes(j).ToString.Split("|")(2))
            Next
            MyXMLHandler.WriteInUserDefineGroupDetails(g_DSUserDefineDetail)
            ReDim drArr(-1)
            sScripCode = ""
            For i As Integer = 0 To aScripCodes.Count - 1
                sScripCode = sScripCode + aScripCodes(i).ToString.Split("|")(0) & ", "
            Next
            ' If every entry was already in the group, there is nothing new to list.
            If sScripCode.Length <= 2 Then Exit Sub
            sScripCode = sScripCode.Substring(0, sScripCode.Length - 2)

            sCriteria = "ScripCode IN(" & sScripCode & ") "
            ' Matches on code alone, so every scrip-master row with a given code is listed.
            drArr = g_DSScripMaster.Tables(0).Select(sCriteria)
            For i As Integer = 0 To drArr.GetUpperBound(0)
                PopulateListView(drArr(i))
            Next

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Private Sub objAddScrip1_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles objAddScrip1.Disposed
        Try
            ' The next New Scrip click then builds a fresh form.
            objAddScrip1 = Nothing
        Catch ex As Exception
        End Try
    End Sub

    Private Sub GroupExplore_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Try
            ' Passes the current bounds; ResizeEnd is also raised when a move ends, so a moved
            ' window is recorded too.
            GroupExpWindowPosition(Me.Left, Me.Top, Me.Height, Me.Width)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Drops the reference to the frmNewScrip form without closing or disposing it, so the next New
    ''' Scrip click creates a new one.
    ''' </summary>
    Public Sub UpdateScripMaster()
        Try
            If Not objAddScrip1 Is Nothing Then
                objAddScrip1 = Nothing
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
