''' <summary>
''' A form for browsing and editing scrip groups. TV1 shows the groups in a tree, with one root node
''' per header and one child node per group. The scrips of the selected group appear in two list
''' views: ListView1 shows plain codes in five columns, and ListView2 shows "code-name" items as
''' icons or a list. All group and scrip data lives in the shared global DataSets, and edits to the
''' user-defined sets are written out through MyXMLHandler. PopulateGroup builds the tree. A
''' selection change calls LoadScrips, which uses PrepareListView and PopulateListView and keeps
''' m_ScripMaster in step with the lists. CheckGroupValidation allows edits only to groups under the
''' first root node, and the CheckClick flag stops drag-driven selection changes from reloading the
''' lists.
''' </summary>
Public Class GroupExplore
    ''' <summary>
    ''' One-shot gate for TV1_AfterSelect. Tree clicks and keys set it True. It is set False after a
    ''' load and for the length of a drag, so selection changes made by TV1_DragOver or LastSelectNo
    ''' do not reload the lists.
    ''' </summary>
    Private CheckClick As Boolean = True
    ''' <summary>
    ''' List items selected when a drag started. TV1_DragDrop reads them as the scrips to add and
    ''' then clears the collection.
    ''' </summary>
    Private lt As ListView.SelectedListViewItemCollection
    ''' <summary>
    ''' Texts copied by CopyScrips. Each entry is a bare scrip code, whichever list was visible at
    ''' copy time.
    ''' </summary>
    Private SelectedList() As String
    ''' <summary>
    ''' The group whose scrips are shown in the lists. TV1_DragDrop compares the drop target with it
    ''' so that dropping on the source group does nothing, and LastSelectNo reselects it after the
    ''' drag has moved the selection.
    ''' </summary>
    Private LastSelectNode As TreeNode
    Private CheckMnuItem As Boolean = False
    ''' <summary>
    ''' Scrip picker window, reused between openings. Its AddScrips event is handled by
    ''' objAddScrip1_AddScrip, and its Disposed handler sets this field back to Nothing so the next
    ''' opening builds a new picker.
    ''' </summary>
    Private WithEvents objAddScrip1 As frmNewScrip
    Private MarketWatch As MarketWatch
    
    ''' <summary>
    ''' Codes of the scrips now in the list views, in the same order as their items. PrepareListView
    ''' clears it, PopulateListView appends to it, PasteScrips checks it for duplicates, and
    ''' DeleteScripFromGroup removes from it.
    ''' </summary>
    Dim m_ScripMaster As New ArrayList()
    ''' <summary>
    ''' Lets PopulateGroup call itself again through Invoke on the UI thread.
    ''' </summary>
    Private Delegate Sub cpopulategroup()
    ''' <summary>
    ''' Handle of a MarketWatch window that TV1_DoubleClick should reuse. Zero means a new
    ''' MarketWatch is always created.
    ''' </summary>
    Private mMWhWnd As Integer
    ''' <summary>
    ''' Stored window bounds, set through the write-only properties below. GroupExplore_Load applies
    ''' them only when the stored height is above 10.
    ''' </summary>
    Private m_iLeft As Integer = 0
    Private m_iTop As Integer = 0
    Private m_iHeight As Integer = 0
    Private m_iWidth As Integer = 0
    Public WriteOnly Property pLeft()
        Set(ByVal Value)
            m_iLeft = Value
        End Set
    End Property
    Public WriteOnly Property pTop()
        Set(ByVal Value)
            m_iTop = Value
        End Set
    End Property

    Public WriteOnly Property pHeight()
        Set(ByVal Value)
            m_iHeight = Value
        End Set
    End Property

    Public WriteOnly Property pWidth()
        Set(ByVal Value)
            m_iWidth = Value
        End Set
    End Property
    ''' <summary>
    ''' Handle of the MarketWatch window that a double-clicked group is loaded into. See
    ''' TV1_DoubleClick.
    ''' </summary>
    Public Property MWhWnd() As Integer
        Get
            MWhWnd = mMWhWnd
        End Get
        Set(ByVal RHS As Integer)
            mMWhWnd = RHS
        End Set
    End Property

    Private Sub GroupExplore_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' When the user closes the form, cancelling and hiding keeps this instance alive. Escape
        ' and TV1_DoubleClick both call Me.Close and so only hide the form.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

    Private Sub GroupExplore_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Close here only hides the form, because GroupExplore_FormClosing cancels user
            ' closes.
            If e.KeyCode = System.Windows.Forms.Keys.Escape Then
                Me.Close()
            End If
            
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    Private Sub GroupExplore_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' An empty array has upper bound -1, so a paste before any copy runs its loop zero
            ' times.
            ReDim SelectedList(-1)
            PopulateGroup()
            mnuModify.Visible = False
            mnuDelete.Visible = False
            Me.WindowState = FormWindowState.Normal
            ListView1.Visible = True
            ListView1.View = View.Details
            ListView2.Visible = False
            ' A height of 10 or less counts as no stored position, so the designer size and
            ' location are kept. GroupExplore_ResizeEnd reports the current bounds through
            ' GroupExpWindowPosition.
            If m_iHeight > 10 Then
                Me.Height = m_iHeight
                Me.Width = m_iWidth
                Me.Left = m_iLeft
                Me.Top = m_iTop
            End If
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub
    
    ''' <summary>
    ''' Rebuilds the whole tree from g_DSGHMaster headers and g_DSGroupMaster groups. Only groups
    ''' whose ClientCode is 'ALL' or the current client are included.
    ''' </summary>
    Public Sub PopulateGroup()
        Dim myRow As DataRow()
        Dim myTreeNode As New TreeNode
        Dim sSQL As String = ""
        Dim GroupProvider As String
        Dim msgstring As String
        GroupProvider = ""
        Dim i, j, k As Short
        Try
            ' When called from another thread, the method runs itself synchronously on the UI
            ' thread and returns.
            If Me.InvokeRequired Then
                Dim d As New CPopulateGroup(AddressOf PopulateGroup)
                Me.Invoke(d, New Object() {})
                Exit Sub
            End If
            TV1.Nodes.Clear()
            ' "User Defined" is always added first, so it is TV1.Nodes(0). CheckGroupValidation
            ' and mnuCreateNew_Click depend on that position.
            Me.TV1.Nodes.Add("User Defined", "User Defined")
            If g_DSGHMaster.Tables.Count >= 1 Then
                For i = 0 To g_DSGHMaster.Tables(0).Rows.Count - 1
                    ' Filter for the groups of this header. For example, HeaderID 3 gives
                    ' "HeaderID=3 AND (ClientCode = 'ALL' OR ClientCode = '<client>')".
                    sSQL = "HeaderID=" & g_DSGHMaster.Tables(0).Rows(i).Item("HeaderID")
                    sSQL = sSQL & " AND (ClientCode = 'ALL' OR ClientCode = '" & g_OrderRequestCode & "')"
                    myRow = GetDataRow(g_DSGroupMaster, sSQL)
                    ' The "User Defined" header already has its node, so its groups are attached
                    ' to that node through the key lookup below.
                    If g_DSGHMaster.Tables(0).Rows(i).Item("HeaderName") <> "User Defined" Then

                        Me.TV1.Nodes.Add(g_DSGHMaster.Tables(0).Rows(i).Item("HeaderName"), g_DSGHMaster.Tables(0).Rows(i).Item("HeaderName"))
                    End If
                    ' Nodes.Item looks a node up by its Name key, which was set to the header name
                    ' when the node was added.
                    myTreeNode = Me.TV1.Nodes.Item(g_DSGHMaster.Tables(0).Rows(i).Item("HeaderName"))
                    For j = 0 To myRow.GetUpperBound(0)
                        myTreeNode.Nodes.Add(myRow(j).Item("GroupName"), myRow(j).Item("GroupName"))
                    Next
                Next i
            Else
                ' With no header table, only groups with HeaderID '0' are listed, all under "User
                ' Defined".
                myRow = GetDataRow(g_DSGroupMaster, "HeaderID='0'")
                myTreeNode = TV1.Nodes.Item("User Defined")
                For k = 0 To myRow.GetUpperBound(0)
                    myTreeNode.Nodes.Add(myRow(k).Item("GroupName"), myRow(k).Item("GroupName"))
                Next k
            End If

        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Returns False without changing anything if NewName already exists for this client in
    ''' g_DSGroupMaster. Otherwise it renames the first matching row in each master table and every
    ''' matching row in each detail table, then writes the two user-defined sets to XML.
    ''' </summary>
    Private Function RenameGroup(ByVal OldName As String, ByVal NewName As String) As Boolean
        Me.Cursor = Cursors.WaitCursor
        Dim iLoop As Integer = 0
        Try
            With g_DSGroupMaster.Tables(0)
                For iLoop = 0 To .Rows.Count - 1
                    ' The duplicate check covers only rows owned by the current client. Rows with
                    ' ClientCode 'ALL' do not block a new name.
                    If (.Rows(iLoop).Item("GroupName") = NewName And .Rows(iLoop).Item("ClientCode") = g_OrderRequestCode) Then Return False
                Next

                For iLoop = 0 To .Rows.Count - 1
                    If (.Rows(iLoop).Item("GroupName") = OldName And .Rows(iLoop).Item("ClientCode") = g_OrderRequestCode) Then
                        .Rows(iLoop).Item("GroupName") = NewName
                        ' A group has one master row per client, so the search stops at the first
                        ' match. The detail loops below have no Exit For because a group has one
                        ' detail row per scrip.
                        Exit For
                    End If
                Next
            End With
            With g_DSUserDefineGroupMaster.Tables(0)
                For iLoop = 0 To .Rows.Count - 1
                    If (.Rows(iLoop).Item("GroupName") = OldName And .Rows(iLoop).Item("ClientCode") = g_OrderRequestCode) Then
                        .Rows(iLoop).Item("GroupName") = NewName
                        Exit For
                    End If
                Next
            End With
            With g_DSGroupDetails.Tables(0)
                For iLoop = 0 To .Rows.Count - 1
                    If (.Rows(iLoop).Item("GroupName") = OldName And .Rows(iLoop).Item("ClientCode") = g_OrderRequestCode) Then
                        .Rows(iLoop).Item("GroupName") = NewName
                    End If
                Next
            End With

            With g_DSUserDefineDetail.Tables(0)
                For iLoop = 0 To .Rows.Count - 1
                    If (.Rows(iLoop).Item("GroupName") = OldName And .Rows(iLoop).Item("ClientCode") = g_OrderRequestCode) Then
                        .Rows(iLoop).Item("GroupName") = NewName
                    End If
                Next
            End With
            ' Only the user-defined sets are persisted here. The renames in g_DSGroupMaster and
            ' g_DSGroupDetails stay in memory.
            MyXMLHandler.WriteInGroupMaster(g_DSUserDefineGroupMaster)
            MyXMLHandler.WriteInUserDefineGroupDetails(g_DSUserDefineDetail)
            Me.Cursor = Cursors.Default
            Return True
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
            Return False
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    Private Sub TV1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TV1.AfterSelect
        Try
            Me.Cursor = Cursors.WaitCursor

            If CheckClick Then
                LoadScrips(TV1.SelectedNode.Text)
                ' Clearing the gate means later selection changes do not reload the lists until
                ' TV1_Click or TV1_KeyDown sets it again.
                CheckClick = False
                LastSelectNode = TV1.SelectedNode
            End If
           
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Captures the selection for TV1_DragDrop and holds CheckClick False while the drag runs.
    ''' ListView2_ItemDrag does the same for the icon view.
    ''' </summary>
    Private Sub ListView1_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles ListView1.ItemDrag
        Try

            If e.Button = MouseButtons.Left Then
                lt = ListView1.SelectedItems
                CheckClick = False
                ' DoDragDrop does not return until the drop or cancel is finished, so CheckClick
                ' is restored only after TV1_DragDrop has run.
                Me.DoDragDrop(e.Item, DragDropEffects.Move)
                CheckClick = True
            End If
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Shared by both list views. Ctrl+C copies, Ctrl+V pastes (PasteScrips shows its own message
    ''' for groups that cannot be edited), and Delete removes the selected scrips from the group.
    ''' </summary>
    Private Sub ListView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListView1.KeyDown, ListView2.KeyDown
        Try
            If e.Control And e.KeyValue = Keys.C Then
                Call CopyScrips()
            ElseIf e.Control And e.KeyValue = Keys.V Then
                Call PasteScrips()
            ElseIf e.KeyCode = Keys.Delete Then
                Call mnuDeleteScrip_Click(sender, e)
            End If
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub
    Private Sub ListView2_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles ListView2.ItemDrag
        Try
            If e.Button = MouseButtons.Left Then
                lt = ListView2.SelectedItems
                CheckClick = False
                Me.DoDragDrop(e.Item, DragDropEffects.Move)
                CheckClick = True
            End If
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The icon and list views all use ListView2 and hide ListView1. Other methods use
    ''' ListView1.Visible to decide whether item text is a plain code or "code-name".
    ''' </summary>
    Private Sub LargeIconToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LargeIconToolStripMenuItem.Click
        Try
            ListView2.View = View.LargeIcon
            ListView2.Visible = True
            ListView1.Visible = False
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    Private Sub SmallIconsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SmallIconsToolStripMenuItem.Click
        Try
            ListView2.View = View.SmallIcon
            ListView2.Visible = True
            ListView1.Visible = False
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    Private Sub ListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListToolStripMenuItem.Click
        Try
            ListView2.View = View.List
            ListView2.Visible = True
            ListView1.Visible = False
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' ListView1 keeps the Details view set in GroupExplore_Load, so only visibility changes here.
    ''' </summary>
    Private Sub DetailsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DetailsToolStripMenuItem.Click
        Try
            ListView1.Visible = True
            ListView2.Visible = False
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    Private Sub TV1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TV1.Click
        ' Re-arms the gate so that the next selection change in the tree loads that group's
        ' scrips.
        CheckClick = True
    End Sub



    ''' <summary>
    ''' Opens the double-clicked group in a MarketWatch window. Guests are refused and header nodes
    ''' are ignored. The handler reuses the MDI child whose hWnd equals mMWhWnd, or creates a new
    ''' MarketWatch when none matches.
    ''' </summary>
    Private Sub TV1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TV1.DoubleClick
        
        Dim blnGroupSelect As Boolean = False
        Dim objForm As Form
        Dim objMarketWatch As MarketWatch
        Try
            If g_OrderRequestCode.ToUpper = "GUEST" Then Exit Sub

            ' Only the wait cursor depends on validation here. Groups under any header can still
            ' be opened.
            If CheckGroupValidation() Then Me.Cursor = Cursors.WaitCursor
            If TV1.SelectedNode.Level = 0 Then Exit Sub
            If Not (TV1.SelectedNode.Text = "") Then
                ' With no stored handle, the new window gets IsGroupSelect False and this form
                ' stays visible. With a stored handle, blnGroupSelect ends up True in both
                ' branches, so the form hides itself after Show.
                If mMWhWnd = 0 Then
                    objMarketWatch = New MarketWatch
                Else
                    With frmMDI
                        ' Candidates are matched first by form Name, then by window handle.
                        For Each objForm In .MdiChildren
                            If objForm.Name = "MarketWatch" Then
                                objMarketWatch = objForm
                                If objMarketWatch.hWnd = mMWhWnd Then
                                    blnGroupSelect = True
                                    Exit For
                                End If
                            End If
                        Next
                    End With
                    If blnGroupSelect = False Then
                        objMarketWatch = New MarketWatch
                        blnGroupSelect = True
                    End If
                End If

                With objMarketWatch
                    .GrpNmDataBeingAdded = TV1.SelectedNode.Text
                    .MdiParent = frmMDI
                    .IsGroupSelect = blnGroupSelect
                    .Show()
                    If blnGroupSelect Then
                        Me.Close()
                    End If
                End With
            End If
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Adds the dragged scrips to the group under the drop point, which TV1_DragOver made the
    ''' selected node. Codes already in that group for this client are skipped. The selection is
    ''' then restored to the source group and the drag collection is cleared.
    ''' </summary>
    Private Sub TV1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TV1.DragDrop
        Dim objRowScripD() As DataRow
        Dim blnExists As Boolean = False
        Try
            If Not CheckGroupValidation() Then Exit Sub
            If Not (TV1.SelectedNode.Text = LastSelectNode.Text) Then
                ' Only this client's rows are checked for duplicates. Rows owned by 'ALL' are not
                ' included.
                objRowScripD = g_DSGroupDetails.Tables(0).Select("ClientCode='" & g_OrderRequestCode & "' AND GroupName='" & TV1.SelectedNode.Text & "'")
                ' An empty result has upper bound -1, which declares an empty array, so IndexOf
                ' finds nothing.
                Dim strScripCodes(objRowScripD.GetUpperBound(0)) As String
                Dim j, i As Integer
                Dim strScripCode As String
                For j = 0 To objRowScripD.GetUpperBound(0)
                    strScripCodes(j) = objRowScripD(j).Item("ScripCode")
                Next
                For i = 0 To lt.Count - 1
                    If ListView1.Visible = True Then
                        strScripCode = Trim(lt.Item(i).Text)
                    Else
                        ' ListView2 items read "code-name", so the text before the first '-' is
                        ' taken. For example, "ABC-ABC LTD" gives "ABC".
                        strScripCode = Split(Trim(lt.Item(i).Text), "-")(0)
                    End If

                    ' A scrip already in the target group is skipped, and the loop goes on with
                    ' the rest.
                    If Array.IndexOf(strScripCodes, strScripCode) >= 0 Then
                        blnExists = True
                    Else
                        If Not (blnExists) Then
                            GroupHandler.AddScrip(strScripCode, TV1.SelectedNode.Text)
                        End If
                    End If
                    blnExists = False
                Next
                MyXMLHandler.WriteInUserDefineGroupDetails(g_DSUserDefineDetail)
            End If
            ' TV1_DragOver moved the selection to the drop target, so the source group is
            ' reselected. CheckClick is still False here, so this does not reload the lists.
            LastSelectNo()
            lt.Clear()


        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    Private Sub TV1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TV1.DragEnter
        ' Every drag entering the tree is accepted as a move, whatever data it carries.
        e.Effect = DragDropEffects.Move
    End Sub
    ''' <summary>
    ''' Converts the screen coordinates of the drag into tree coordinates and selects the node under
    ''' the cursor. Over empty space GetNodeAt returns Nothing, and that becomes the selection.
    ''' </summary>
    Private Sub TV1_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TV1.DragOver
        Try
            Dim recTV1 As System.Windows.Forms.TreeView = CType(sender, System.Windows.Forms.TreeView)
            Dim p As Point = New Point(e.X, e.Y)
            Dim targetLocn As Point = recTV1.PointToClient(p)
            Dim destNode As TreeNode = TV1.GetNodeAt(targetLocn)
            ' CheckClick is False during a drag, so this selection change does not reload the
            ' lists.
            TV1.SelectedNode = destNode
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Called after a drop to put the selection back on the group the drag started from.
    ''' </summary>
    Private Sub LastSelectNo()
        Try
            For i As Integer = 0 To TV1.Nodes.Count - 1
                ' LastSelectNode is reselected when it is a top-level node or a group under one.
                If LastSelectNode Is TV1.Nodes(i) OrElse LastSelectNode.Parent Is TV1.Nodes(i) Then
                    TV1.SelectedNode = LastSelectNode
                End If
            Next
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Ctrl+V and Delete are checked by CheckGroupValidation first. Delete on the tree removes the
    ''' whole group, while Delete in a list view removes only scrips. Enter acts like a
    ''' double-click, and CheckClick is re-armed so that arrow-key moves load the newly selected
    ''' group.
    ''' </summary>
    Private Sub TV1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TV1.KeyDown
        Try
            If e.Control And e.KeyValue = Keys.C Then
                Call CopyScrips()
            ElseIf e.Control And e.KeyValue = Keys.V Then
                If Not CheckGroupValidation() Then Exit Sub
                Call PasteScrips()
            ElseIf e.KeyCode = Keys.Delete Then
                If Not CheckGroupValidation() Then Exit Sub
                Call mnuDelete_Click(sender, e)
            ElseIf e.KeyCode = Keys.Enter Then
                Call TV1_DoubleClick(sender, e)
            End If
            CheckClick = True
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    Private Sub TV1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TV1.NodeMouseClick
        Try
            If e.Button = MouseButtons.Right Then
                ' Selecting the node on a right-click makes the context menu act on the node under
                ' the mouse.
                TV1.SelectedNode = e.Node
            End If
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub


    Private Sub CMS2_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMS2.Opening
        Try
            ' Modify and Delete are shown only for groups under "User Defined".
            mnuDelete.Visible = CheckGroupValidation()
            mnuModify.Visible = CheckGroupValidation()
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Renames the selected user-defined group through the frmNewGroup dialog. The new name is
    ''' upper-cased and trimmed.
    ''' </summary>
    Private Sub mnuModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuModify.Click
        Dim frmModify As New frmNewGroup
        Try
            If Not (CheckGroupValidation()) Then Exit Sub
            Dim nodSel As TreeNode = TV1.SelectedNode
            If nodSel Is Nothing Then Exit Sub
            frmModify.EditGroupName = nodSel.Text
            If frmModify.ShowDialog() = Windows.Forms.DialogResult.OK Then
                If Not RenameGroup(nodSel.Text, frmModify.quavotraGroupName.Text.ToUpper.Trim) Then
                    MsgBox("Unable to update the Group Or Group already exist", MsgBoxStyle.Information, "Message")
                    Exit Sub
                Else
                    ' Name is updated as well as Text because nodes are looked up by Name as their
                    ' key.
                    nodSel.Name = frmModify.quavotraGroupName.Text.ToUpper.Trim
                    nodSel.Text = frmModify.quavotraGroupName.Text.ToUpper.Trim
                    LoadScrips(TV1.SelectedNode.Text)
                    LastSelectNode = TV1.SelectedNode
                    ' Matches the state TV1_AfterSelect leaves after a load, since the list was
                    ' just reloaded here.
                    CheckClick = False
                End If

            End If

        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' True only when the selected node is a group under TV1.Nodes(0), "User Defined". Header nodes
    ''' return False, and so does a group under the second header, because its parent has Index 1.
    ''' If an exception occurs, the function falls off its end and returns the default False.
    ''' </summary>
    Private Function CheckGroupValidation() As Boolean
        Try
            If TV1.Nodes.Count > 0 Then
                If TV1.SelectedNode.Level = 0 Then Return False
                Dim nodSel As TreeNode = TV1.SelectedNode.Parent
                If nodSel.Index > 0 Then
                    Return False
                Else : Return True
                End If
            Else : Return False
            End If
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Creates a group under "User Defined". GroupHandler.GroupExists returning 1 means the name is
    ''' taken. Private groups get status "V" and others get "P".
    ''' </summary>
    Private Sub mnuCreateNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCreateNew.Click
        Dim nodElem As New TreeNode("")
        Dim frmCrNew As New frmNewGroup
        Dim iExist As Short = -1
        Dim Status As String
        Dim strGroupName As String
        Try
            If frmCrNew.ShowDialog = Windows.Forms.DialogResult.OK Then
                strGroupName = Trim(frmCrNew.quavotraGroupName.Text.ToUpper.Trim)
                iExist = GroupHandler.GroupExists(strGroupName)
                If iExist = 1 Then
                    MsgBox("Sorry group already exists", MsgBoxStyle.Exclamation, "Message")
                    Exit Sub
                End If
                If frmCrNew.optPrivate.Checked Then
                    Status = "V"
                Else : Status = "P"
                End If
                GroupHandler.AddGroup(strGroupName, "", Status)
                ' The node is added under the "User Defined" root, then given its Name key and
                ' text. Selecting it loads it only if CheckClick is True.
                TV1.Nodes(0).Nodes.Add(nodElem)
                nodElem.Name = strGroupName
                nodElem.Text = strGroupName
                nodElem.SelectedImageIndex = 1
                nodElem.ImageIndex = 0
                TV1.SelectedNode = nodElem
            End If
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
            
        End Try
    End Sub

    Private Sub NewScripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewScripMenuItem.Click
        Try
            ' Scrips can be added only to user-defined groups. A picker that already exists is
            ' cleared and shown again, not rebuilt.
            If Not CheckGroupValidation() Then Exit Sub
            If objAddScrip1 Is Nothing Then
                objAddScrip1 = New frmNewScrip
                objAddScrip1.MdiParent = frmMDI
                objAddScrip1.MultiSelect = True
                objAddScrip1.Show()
            Else
                objAddScrip1.clearBuffer()
                objAddScrip1.Show()
            End If
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' True when the code is among the scrips now shown. ArrayList.IndexOf compares with Equals, so
    ''' the text must match exactly.
    ''' </summary>
    Private Function CheckScrips(ByVal ScripName As String) As Boolean
        Try
            If m_ScripMaster.IndexOf(ScripName) >= 0 Then
                Return True
            Else : Return False
            End If
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
            
        End Try
    End Function

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        Try
            CopyScrips()
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub
    Private Sub PastToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        Try
            PasteScrips()
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces SelectedList with the selected items of whichever list view is visible. ListView2
    ''' text is cut at the first '-' to get the bare code.
    ''' </summary>
    Private Sub CopyScrips()
        Dim lstView As ListView
        Dim i As Integer
        Try
            If ListView1.Visible = True Then
                lstView = ListView1
            Else : lstView = ListView2
            End If
            SelectedList = Nothing
            ' With no selection, this becomes ReDim(-1), an empty array, so a later paste adds
            ' nothing.
            ReDim SelectedList(lstView.SelectedItems.Count - 1)
            If lstView.SelectedItems.Count > 0 Then
                For i = 0 To lstView.SelectedItems.Count - 1
                    If lstView Is ListView2 Then
                        SelectedList(i) = Split(lstView.SelectedItems(i).Text, "-")(0)
                    Else : SelectedList(i) = lstView.SelectedItems(i).Text
                    End If
                Next
            End If
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Adds the copied codes to the selected group, skipping codes already in m_ScripMaster, which
    ''' holds the scrips loaded in the lists. It then saves and reloads the group.
    ''' </summary>
    Private Sub PasteScrips()
        Dim ScripExists As Boolean = False
        Dim i As Integer
        Dim ScripName As String
        Try
            If Not CheckGroupValidation() Then
                MsgBox("You cannot make any changes to system specified Groups", MsgBoxStyle.Exclamation, "Message")
                Exit Sub
            End If
            For i = 0 To SelectedList.GetUpperBound(0)
                If ListView1.Visible = True Then
                    ScripName = SelectedList(i)
                Else : ScripName = Split(SelectedList(i), "-")(0)
                End If
                If m_ScripMaster.IndexOf(ScripName) >= 0 Then
                    ScripExists = True
                End If
                If Not ScripExists Then
                    GroupHandler.AddScrip(ScripName, TV1.SelectedNode.Text)
                End If
                ScripExists = False
            Next
            MyXMLHandler.WriteInGroupDetails(g_DSUserDefineDetail, False)
            ' The reload rebuilds both lists and m_ScripMaster so that the pasted scrips appear.
            LoadScrips(TV1.SelectedNode.Text)
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)

        End Try
    End Sub
    ''' <summary>
    ''' Deletes the selected group after confirmation. The tree node is removed only when
    ''' DeleteGroup returns True.
    ''' </summary>
    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        Dim Resp As Integer
        Try
            If Not (CheckGroupValidation()) Then Exit Sub
            Resp = MsgBox("Do you want to delete the Group?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Message")
            If ((Resp = MsgBoxResult.Yes)) Then
                If Not DeleteGroup(TV1.SelectedNode.Text) Then
                    MsgBox("Unable to delete the Group", MsgBoxStyle.Information, "Message")
                Else
                    TV1.SelectedNode.Remove()
                End If

            End If
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the group's rows for this client from both master tables and both detail tables, and
    ''' writes the user-defined sets after each stage. Any exception returns False without logging.
    ''' Rows already deleted before the exception stay deleted.
    ''' </summary>
    Private Function DeleteGroup(ByVal GroupName As String) As Boolean
        Dim i As Integer = 0
        Me.Cursor = Cursors.WaitCursor
        Try
            With g_DSGroupMaster.Tables(0)
                ' Delete followed by AcceptChanges removes the row at once, which shifts the rows
                ' after it. Walking from the end keeps the unvisited indexes valid. For example,
                ' with rows 0 to 4, deleting row 3 moves row 4 down, but row 2 is visited next and
                ' has not moved.
                For i = .Rows.Count - 1 To 0 Step -1
                    If (.Rows(i).Item("GroupName") = GroupName And g_OrderRequestCode = .Rows(i).Item("ClientCode")) Then
                        .Rows(i).Delete()
                        .AcceptChanges()
                        Exit For
                    End If
                Next
            End With
            With g_DSUserDefineGroupMaster.Tables(0)
                For i = .Rows.Count - 1 To 0 Step -1
                    If (.Rows(i).Item("GroupName") = GroupName And g_OrderRequestCode = .Rows(i).Item("ClientCode")) Then
                        .Rows(i).Delete()
                        .AcceptChanges()
                        Exit For
                    End If
                Next
            End With
            ' The group master is written before the detail tables are touched.
            MyXMLHandler.WriteInGroupMaster(g_DSUserDefineGroupMaster)
            With g_DSGroupDetails.Tables(0)
                For i = .Rows.Count - 1 To 0 Step -1
                    If (.Rows(i).Item("GroupName") = GroupName And g_OrderRequestCode = .Rows(i).Item("ClientCode")) Then
                        .Rows(i).Delete()
                        .AcceptChanges()
                    End If
                Next
            End With
            With g_DSUserDefineDetail.Tables(0)
                For i = .Rows.Count - 1 To 0 Step -1
                    If (.Rows(i).Item("GroupName") = GroupName And g_OrderRequestCode = .Rows(i).Item("ClientCode")) Then
                        .Rows(i).Delete()
                        .AcceptChanges()
                    End If
                Next
            End With
            MyXMLHandler.WriteInUserDefineGroupDetails(g_DSUserDefineDetail)
            Return True
        Catch exp As Exception
            Return False
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    Private Sub mnuDeleteScrip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteScrip.Click
        DeleteScripFromGroup()
    End Sub
    ''' <summary>
    ''' Removes the selected scrips of the visible list from the selected group. The selection is
    ''' copied to an array first, because removing items changes SelectedItems.
    ''' </summary>
    Private Sub DeleteScripFromGroup()
        Dim i As Integer, j As Integer
        Dim scripname As String
        Dim objlvSelectedItm() As ListViewItem
        Dim lstView As ListView
        Try
            If ListView1.Visible = True Then
                lstView = ListView1
            Else : lstView = ListView2
            End If
            If CheckGroupValidation() = False Then
                MsgBox("Sorry you can not change the scrip detail", MsgBoxStyle.Exclamation, "Message")
                Exit Sub
            End If
            ' With nothing selected the array is empty. The confirmation is still shown, but the
            ' loops do nothing.
            ReDim objlvSelectedItm(lstView.SelectedItems.Count - 1)
            For i = 0 To lstView.SelectedItems.Count - 1
                objlvSelectedItm(i) = lstView.SelectedItems.Item(i)
            Next
            Dim cnfrm As Integer = MsgBox("Do you want to delete the selected scrips?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Message")
            If cnfrm = MsgBoxResult.No Then Exit Sub
            For j = objlvSelectedItm.GetUpperBound(0) To 0 Step -1
                ' The visible list is scanned from the end, so removing item i leaves lower
                ' indexes in place.
                For i = lstView.Items.Count - 1 To 0 Step -1
                    If lstView.Items(i).Text = objlvSelectedItm(j).Text Then
                        If ListView1.Visible = True Then
                            scripname = objlvSelectedItm(j).Text
                        Else : scripname = Split(objlvSelectedItm(j).Text, "-")(0)
                        End If
                        If Not (GroupHandler.DeleteScrip(scripname, TV1.SelectedNode.Text)) Then
                            ' If GroupHandler.DeleteScrip fails, the scrip stays in the lists and
                            ' the scan moves on to the next item.
                            Continue For
                        Else
                            ' PopulateListView adds each scrip to m_ScripMaster and to both lists
                            ' in the same order, so index i refers to the same scrip in both list
                            ' views.
                            m_ScripMaster.RemoveAt(m_ScripMaster.IndexOf(scripname))
                            ListView1.Items.Item(i).Remove()
                            ListView2.Items.Item(i).Remove()
                        End If
                    End If
                    
                Next
            Next
            MyXMLHandler.WriteInUserDefineGroupDetails(g_DSUserDefineDetail)
            
           
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        Try
            ' Copy needs a selection in the visible list view.
            If (ListView1.Visible AndAlso ListView1.SelectedItems.Count > 0) OrElse (ListView2.Visible AndAlso ListView2.SelectedItems.Count > 0) Then
                CopyToolStripMenuItem.Enabled = True
                mnuDeleteScrip.Enabled = True
            Else : CopyToolStripMenuItem.Enabled = False
                mnuDeleteScrip.Enabled = False
            End If


        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Fills both lists with the scrips of the named group owned by 'ALL' or this client. Each
    ''' detail row is looked up in g_DSScripMaster, and only rows found there are shown.
    ''' </summary>
    Private Sub LoadScrips(ByVal sGroupName As String)
        Dim sSQL As String = ""
        Dim Provider As String = ""
        Dim myRowDet As DataRow()
        Dim myRowScrip As DataRow()
        Try

            ' Single quotes are doubled for the filter syntax. For example, A'B becomes 'A''B'.
            sSQL = "GroupName='" & sGroupName.Replace("'", "''") & "'"
            sSQL = sSQL & " AND (ClientCode = 'ALL' OR ClientCode = '" & g_OrderRequestCode & "')"
            myRowDet = GetDataRow(g_DSGroupDetails, sSQL)

            ' Clears both lists and m_ScripMaster together, so that the fill below leaves them in
            ' step.
            PrepareListView()

            If myRowDet.GetUpperBound(0) >= 0 Then
                For i As Integer = 0 To myRowDet.GetUpperBound(0)
                    myRowScrip = New DataRow() {}
                    myRowScrip = GetDataRow(g_DSScripMaster, "ScripCode='" & myRowDet(i).Item("ScripCode") & "'")
                    If myRowScrip.GetUpperBound(0) >= 0 Then
                        PopulateListView(myRowScrip(0))
                    End If
                Next
            End If
            ' The count is taken from the detail rows, not from the items shown. If 5 detail rows
            ' are found but only 4 of them exist in the scrip master, the title says 5 and the
            ' lists show 4.
            Me.Text = "Group Explorer --  " & myRowDet.GetUpperBound(0) + 1 & " No of scrip in group"
            TV1.Refresh()
            ListView1.Refresh()
            ListView2.Refresh()
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    Private Sub PrepareListView()
        Try
            ' ListView.Clear removes the columns as well as the items, so the Details columns are
            ' added again each time.
            ListView1.Clear()
            If ListView1.View = View.Details Then
                ListView1.Columns.Add("Scrip")
                ListView1.Columns.Add("Scrip Name")
                ListView1.Columns.Add("Exchange")
                ListView1.Columns.Add("Exchange Type")
                ListView1.Columns.Add("Category")
            End If
            
            ListView2.Clear()
            m_ScripMaster.Clear()
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Appends one scrip master row to m_ScripMaster, to ListView1 as five columns, and to
    ''' ListView2 as "code-name" with image index 2.
    ''' </summary>
    Private Sub PopulateListView(ByVal dr As DataRow)
        Dim ScripName As String = ""
        Dim lvi As ListViewItem

        Try

            m_ScripMaster.Add(CStr(dr.Item("scripcode")))

            ScripName = CStr(dr.Item("scripcode"))

            lvi = New ListViewItem(ScripName)
            lvi.SubItems.Add(dr.Item("name"))
            lvi.SubItems.Add(dr.Item("exch"))
            lvi.SubItems.Add(dr.Item("exchtype"))
            ' A DBNull category is shown as empty text.
            lvi.SubItems.Add(IIf(IsDBNull(dr.Item("wirecat")), "", dr.Item("wirecat")))
            ListView1.Items.AddRange(New ListViewItem() {lvi})
            ListView2.Items.Add(dr.Item("scripcode") & "-" & dr.Item("name"), 2)
        Catch ex As ArgumentException
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Handles codes picked in frmNewScrip. Codes already in the selected group for this client are
    ''' dropped, the rest are added and saved, and the scrip master rows for them are appended to
    ''' the lists. For example, if 101 and 102 are picked and 102 is already in the group, only 101
    ''' is added and shown.
    ''' </summary>
    Private Sub objAddScrip1_AddScrip(ByVal aScripCodes As System.Collections.ArrayList) Handles objAddScrip1.AddScrips
        Dim ScripName As String = TV1.SelectedNode.Text
        Dim strCodes As String = ""
        Dim Index As Short = -1
        Dim myRowCheckScrip() As DataRow
        Dim strFilter As String
        ' This check runs outside the Try block, so an exception here is not caught by this
        ' handler.
        If Not CheckGroupValidation() Then Exit Sub
        Try
            Dim i, k As Integer
            Dim j, iRow As Short
            For i = 0 To aScripCodes.Count - 1
                strCodes &= aScripCodes(i) & ", "
            Next
            ' No codes give an empty string, so the handler returns before any filter is built.
            If strCodes.Length <= 2 Then Exit Sub
            ' Trims the trailing ", ". For example, "101, 102, " becomes "101, 102".
            strCodes = strCodes.Substring(0, strCodes.Length - 2)

            strFilter = "ScripCode IN(" & strCodes & ") AND groupname='" & ScripName & "'"
            strFilter = strFilter & " AND clientcode='" & g_OrderRequestCode & "'"

            If g_DSGroupDetails.Tables.Count >= 1 Then
                myRowCheckScrip = g_DSGroupDetails.Tables(0).Select(strFilter)
                For iRow = 0 To myRowCheckScrip.GetUpperBound(0)

                    Index = aScripCodes.IndexOf(myRowCheckScrip(iRow).Item("scripcode"))

                    ' A matched code is taken out of the picked list so that only new codes reach
                    ' AddScrip.
                    If Index >= 0 Then aScripCodes.RemoveAt(Index)
                Next
            End If

            For j = 0 To aScripCodes.Count - 1
                GroupHandler.AddScrip(aScripCodes(j), ScripName)
            Next
            
            MyXMLHandler.WriteInUserDefineGroupDetails(g_DSUserDefineDetail)
            
            Dim objRow() As DataRow
            ReDim objRow(-1)
            strCodes = ""
            For i = 0 To aScripCodes.Count - 1
                strCodes &= aScripCodes(i) & ", "
            Next
            ' When every picked code was already in the group, nothing was added, so the lists are
            ' left as they are.
            If strCodes.Length <= 2 Then Exit Sub

            strCodes = strCodes.Substring(0, strCodes.Length - 2)
            strFilter = "ScripCode IN(" & strCodes & ") "

            objRow = g_DSScripMaster.Tables(0).Select(strFilter)

            For k = 0 To objRow.GetUpperBound(0)
                PopulateListView(objRow(k))
            Next
            
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)

        End Try
    End Sub

    Private Sub objAddScrip1_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles objAddScrip1.Disposed
        Try
            ' Releases the disposed picker so that NewScripMenuItem_Click creates a new one.
            objAddScrip1 = Nothing
        Catch exp As Exception

        End Try
    End Sub

    Private Sub GroupExplore_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd
        Try
            ' Reports the new bounds through GroupExpWindowPosition. On load they come back
            ' through pLeft, pTop, pHeight and pWidth.
            GroupExpWindowPosition(Me.Left, Me.Top, Me.Height, Me.Width)
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Drops the reference to the picker without closing it, so the next NewScripMenuItem_Click
    ''' creates a new frmNewScrip.
    ''' </summary>
    Public Sub UpdateScripMaster()
        Try
            If Not objAddScrip1 Is Nothing Then

                objAddScrip1 = Nothing
            End If
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

End Class
