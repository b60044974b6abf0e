''' <summary>
''' Shows the current client's scheme groups in a tree, with header nodes under the editable "User
''' Defined" root, which always comes first. The schemes of the selected group appear in two list
''' views, a details view and an icon or list view, both filled in the same order. Selecting a group
''' runs LoadSchemes, which clears both views and m_SchemeMaster and refills them from the shared
''' group-detail and scheme-master datasets. CheckClick decides whether a selection change triggers
''' that reload, so drags and code can move the selection without replacing the list. Group and
''' scheme edits are allowed only for children of the first root, as CheckGroupValidation decides,
''' and each edit changes the shared DataSets before MyXMLHandler writes them out. Double-clicking a
''' group passes it to a market watch window, reusing the one whose handle was set through MWhWnd.
''' </summary>
Public Class frmGroupExplore

    ''' <summary>
    ''' When True, the next AfterSelect reloads the list from the selected group. It is cleared
    ''' after each load and during drags, so moving the tree selection by code or while dragging
    ''' keeps the current list.
    ''' </summary>
    Private CheckClick As Boolean = True
    ''' <summary>
    ''' Selected items of the list the drag started from. TV1_DragDrop reads them and then clears
    ''' them.
    ''' </summary>
    Private lt As ListView.SelectedListViewItemCollection 'Hold Items to be dragged 
    ''' <summary>
    ''' Copy buffer holding the item texts taken by CopySchemes. It is an empty array, not Nothing,
    ''' until the first copy, so PasteSchemes' loop is skipped.
    ''' </summary>
    Private SelectedList() As String
    ''' <summary>
    ''' The group whose schemes are on show. TV1_DragDrop compares the drop target with it, and
    ''' LastSelectNo moves the selection back to it.
    ''' </summary>
    Private LastSelectNode As TreeNode ''hold  the last selected node
    Private CheckMnuItem As Boolean = False
    ''' <summary>
    ''' Declared WithEvents so the AddScheme and Disposed events of the add-scheme form are handled
    ''' here. Kept between uses and reset to Nothing when that form is disposed.
    ''' </summary>
    Private WithEvents objAddScheme1 As frmNewScheme 'Form object
    Private MarketWatch As frmMarketWatch
    ''' <summary>
    ''' "SchemeCode,Exch" strings for the schemes on show, in the same order as the items in both
    ''' list views. PrepareListView empties it and PopulateListView appends to it.
    ''' </summary>
    Private m_SchemeMaster As New ArrayList
    ''' <summary>
    ''' Window handle of the market watch that double-clicked groups should be sent to. Zero means a
    ''' new market watch is created each time.
    ''' </summary>
    Private mMWhWnd As Integer
    Private m_iLeft As Integer = 0
    Private m_iTop As Integer = 0
    Private m_iHeight As Integer = 0
    Private m_iWidth As Integer = 0
    ''' <summary>
    ''' The four position setters convert with CInt, so each value must convert to an integer. Load
    ''' applies them only when the height is above 10.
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

    Public Property MWhWnd() As Integer
        Get
            MWhWnd = mMWhWnd
        End Get
        Set(ByVal Value As Integer)
            mMWhWnd = Value
        End Set
    End Property
    ''' <summary>
    ''' A close by the user is cancelled and the form only hidden. The same instance keeps its copied
    ''' schemes, selection and scheme list across shows, and Escape or opening a market watch only
    ''' hides it.
    ''' </summary>
    Private Sub GroupExplore_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub
    ''' <summary>
    ''' Escape calls Close, which the FormClosing handler turns into a hide.
    ''' </summary>
    Private Sub GroupExplore_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Windows.Forms.Keys.Escape Then
                Me.Close()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub GroupExplore_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' An empty array, not Nothing, so a paste before any copy loops zero times.
            ReDim SelectedList(-1)
            ' Builds the tree before the list is shown. No group is selected yet, so the lists
            ' stay empty until the first selection.
            Call PopulateGroup()
            mnuModify.Visible = False
            mnuDelete.Visible = False

            Me.WindowState = FormWindowState.Normal
            ListView1.Visible = True
            ListView1.View = View.Details
            ListView2.Visible = False

            ' The saved bounds are used only when a height above 10 was supplied, so a form with
            ' no saved position keeps its designer size.
            If Me.m_iHeight > 10 Then
                Me.Height = Me.m_iHeight
                Me.Width = Me.m_iWidth
                Me.Left = Me.m_iLeft
                Me.Top = Me.m_iTop
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the whole tree from the header and group datasets, so nodes held before the call no
    ''' longer belong to it. It can be called from another thread: it then re-enters itself on the
    ''' UI thread through the cpopulategroup delegate.
    ''' </summary>
    Public Sub PopulateGroup()
        Dim SearchString As String = ""
        Dim sGroupRowArr() As DataRow = Nothing
        Dim Nd As New TreeNode
        Try
            If Me.InvokeRequired Then
                Dim d As New cpopulategroup(AddressOf PopulateGroup)
                Me.Invoke(d, New Object() {})
            Else
                TV1.Nodes.Clear()
                ' Added first so "User Defined" is always root index 0. CheckGroupValidation uses
                ' index 0 to tell editable groups from the others.
                TV1.Nodes.Add("User Defined", "User Defined")

                If g_DSGHMaster.Tables.Count >= 1 Then
                    For SelectPosition As Short = 0 To g_DSGHMaster.Tables(0).Rows.Count - 1
                        ' Matches groups under this header that belong to every client ('ALL') or
                        ' to the current client.
                        SearchString = "HeaderID=" & g_DSGHMaster.Tables(0).Rows(SelectPosition)("HeaderID")
                        SearchString &= " AND (ClientCode = 'ALL' OR ClientCode = '" & g_OrderRequestCode & "')"
                        sGroupRowArr = GetDataRow(g_DSGroupMaster, SearchString)
                        ' A header that is also named "User Defined" is not added again. Its
                        ' groups go under the root made above, because node lookup is by name.
                        If g_DSGHMaster.Tables(0).Rows(SelectPosition)("HeaderName") <> "User Defined" Then
                            TV1.Nodes.Add(g_DSGHMaster.Tables(0).Rows(SelectPosition)("HeaderName"), g_DSGHMaster.Tables(0).Rows(SelectPosition)("HeaderName"))
                        End If
                        Nd = TV1.Nodes.Item(g_DSGHMaster.Tables(0).Rows(SelectPosition)("HeaderName"))
                        ' GetUpperBound is -1 for an empty result, so a header with no groups
                        ' keeps no children.
                        For Pos As Short = 0 To sGroupRowArr.GetUpperBound(0)
                            Nd.Nodes.Add(sGroupRowArr(Pos)("GroupName"), sGroupRowArr(Pos)("GroupName"))
                        Next
                    Next
                Else
                    ' With no header table, only groups with HeaderID '0' are shown, all under
                    ' "User Defined".
                    sGroupRowArr = GetDataRow(g_DSGroupMaster, "HeaderID='0'")
                    Nd = TV1.Nodes.Item("User Defined")
                    For Pos As Short = 0 To sGroupRowArr.GetUpperBound(0)
                        Nd.Nodes.Add(sGroupRowArr(Pos)("GroupName"), sGroupRowArr(Pos)("GroupName"))
                    Next
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when the group was renamed and saved. It returns False when the current client
    ''' already has a group named NewName, or when an exception occurs.
    ''' </summary>
    Private Function RenameGroup(ByVal OldName As String, ByVal NewName As String) As Boolean
        Me.Cursor = Cursors.WaitCursor
        Dim I As Integer = 0
        Try
            Dim DbGroup As DataTable = g_DSGroupMaster.Tables(0)
            For I = 0 To DbGroup.Rows.Count - 1
                ' Exit Function here leaves the return value at its default of False, which
                ' mnuModify_Click reports as a failure. The Finally block still restores the
                ' cursor.
                If DbGroup.Rows(I)("GroupName") = NewName And DbGroup.Rows(I)("ClientCode") = g_OrderRequestCode Then
                    Exit Function
                End If
            Next
            ' Only the first matching row in each master table is renamed. In the two detail
            ' tables below, every row of the group is renamed, so its schemes follow it.
            For I = 0 To DbGroup.Rows.Count - 1
                If DbGroup.Rows(I)("GroupName") = OldName And DbGroup.Rows(I)("ClientCode") = g_OrderRequestCode Then
                    DbGroup.Rows(I)("GroupName") = NewName
                    Exit For
                End If
            Next
            DbGroup = Nothing

            Dim Dbgm As DataTable = g_DSUserDefineGroupMasterMF.Tables(0)
            For I = 0 To Dbgm.Rows.Count - 1
                If Dbgm.Rows(I)("GroupName") = OldName And Dbgm.Rows(I)("ClientCode") = g_OrderRequestCode Then
                    Dbgm.Rows(I)("GroupName") = NewName
                    Exit For
                End If
            Next
            Dbgm = Nothing
            Dim DbDetail As DataTable = g_DSGroupDetailsMF.Tables(0)

            For I = 0 To DbDetail.Rows.Count - 1
                If DbDetail.Rows(I)("GroupName") = OldName And DbDetail.Rows(I)("ClientCode") = g_OrderRequestCode Then
                    DbDetail.Rows(I)("GroupName") = NewName
                End If
            Next
            DbDetail = Nothing

            Dim dw As DataTable = g_DSUserDefineDetailMF.Tables(0)
            For I = 0 To dw.Rows.Count - 1
                If dw.Rows(I)("GroupName") = OldName And dw.Rows(I)("ClientCode") = g_OrderRequestCode Then
                    dw.Rows(I)("GroupName") = NewName
                End If
            Next
            dw = Nothing
            ' Only the user-defined master and detail sets are written to XML. The in-memory
            ' g_DSGroupMaster and g_DSGroupDetailsMF tables are changed but not written here.
            MyXMLHandler.WriteInGroupMaster(g_DSUserDefineGroupMasterMF)
            MyXMLHandler.WriteInUserDefineGroupDetails(g_DSUserDefineDetailMF)
            Me.Cursor = Cursors.Default
            RenameGroup = True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            RenameGroup = False
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Function
    ''' <summary>
    ''' Loads a group's schemes only while CheckClick is set, then clears the flag. Drag-over and
    ''' LastSelectNo can then change the selection without reloading the list.
    ''' </summary>
    Private Sub TV1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TV1.AfterSelect
        Try
            Me.Cursor = Cursors.WaitCursor
            If CheckClick Then
                LoadSchemes(TV1.SelectedNode.Text)
                CheckClick = False
                ' Remembers the group now on show, so drops and pastes can tell it apart from the
                ' target node.
                LastSelectNode = TV1.SelectedNode
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub
    Private Sub ListView1_ItemDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles ListView1.ItemDrag
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ' The live SelectedItems collection is kept, so the drop handler reads whatever is
                ' still selected in this list.
                lt = ListView1.SelectedItems
                ' DoDragDrop blocks until the drop finishes. While it runs, CheckClick stays False
                ' so DragOver's selection changes do not reload the list, and it is set back
                ' afterwards.
                CheckClick = False
                Me.DoDragDrop(e.Item, DragDropEffects.Move)
                CheckClick = True
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Shared by both list views. Ctrl+C and Ctrl+V copy and paste scheme texts, and Delete removes
    ''' the selected schemes from the group.
    ''' </summary>
    Private Sub ListView1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListView1.KeyDown, ListView2.KeyDown
        Try
            If e.Control And e.KeyValue = Keys.C Then ' Copy 
                Call CopySchemes()
            ElseIf e.Control And e.KeyValue = Keys.V Then ' Paste
                Call PasteSchemes()
            ElseIf e.KeyCode = Windows.Forms.Keys.Delete Then ' Delete            
                mnuDeleteScrip_Click(sender, e)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same as ListView1_ItemDrag for the icon/list view, whose item texts are "code-name".
    ''' </summary>
    Private Sub ListView2_ItemDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles ListView2.ItemDrag

        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                lt = ListView2.SelectedItems
                CheckClick = False
                Me.DoDragDrop(e.Item, DragDropEffects.Move)
                CheckClick = True
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The three icon and list modes share ListView2 and hide ListView1. The visible list decides
    ''' how item texts are read elsewhere: a bare code in ListView1, "code-name" in ListView2.
    ''' </summary>
    Private Sub LargeIconToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LargeIconToolStripMenuItem.Click
        Try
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
    ''' <summary>
    ''' Switches back to ListView1, which is kept in details view.
    ''' </summary>
    Private Sub DetailsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DetailsToolStripMenuItem.Click
        Try
            ListView1.Visible = True
            ListView2.Visible = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Re-arms CheckClick so the next AfterSelect loads the chosen group.
    ''' </summary>
    Private Sub TV1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TV1.Click
        CheckClick = True
    End Sub
    Private Sub TV1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TV1.DoubleClick
        Dim objChildMDI As Form
        Dim m_Marketwatch As frmMarketWatch
        Dim bIsGroupSelect As Boolean = False
        Try
            ' Guest users can't open groups in a market watch.
            If g_OrderRequestCode.ToUpper = "GUEST" Then Exit Sub
            ' CheckGroupValidation only sets the wait cursor here; groups of every header may be
            ' opened.
            If CheckGroupValidation() Then Me.Cursor = Cursors.WaitCursor
            ' Headers (level 0) and unnamed nodes are not groups and are ignored.
            If TV1.SelectedNode.Level = 0 Then Exit Sub
            If TV1.SelectedNode.Text = "" Then Exit Sub
            If mMWhWnd = 0 Then
                m_Marketwatch = New frmMarketWatch
            Else

                ' Looks through the MDI children for a market watch whose hWnd matches mMWhWnd. If
                ' none matches, a new one is created below.
                For Each objChildMDI In frmMDI.MdiChildren
                    If objChildMDI.Name = "MarketWatch" Then
                        m_Marketwatch = objChildMDI
                        If m_Marketwatch.hWnd = mMWhWnd Then
                            bIsGroupSelect = True
                            Exit For
                        End If
                    End If
                Next
                If bIsGroupSelect = False Then
                    m_Marketwatch = New frmMarketWatch
                    bIsGroupSelect = True
                End If
            End If
            ' Sets the group name and MDI parent before Show, so the market watch has them when it
            ' loads.
            m_Marketwatch.GrpNmDataBeingAdded = TV1.SelectedNode.Text
            m_Marketwatch.MdiParent = frmMDI
            ' bIsGroupSelect is True on every path except the first one, where mMWhWnd is 0.
            m_Marketwatch.IsGroupSelect = bIsGroupSelect
            m_Marketwatch.Show()
            ' Close is turned into a hide by the FormClosing handler.
            If bIsGroupSelect Then Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Adds the dragged schemes to the group under the pointer, skipping codes that group already
    ''' holds. If the drop lands on the group already on show, nothing is added. In every case the
    ''' selection then goes back to that group.
    ''' </summary>
    Private Sub TV1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TV1.DragDrop
        Dim iCtr As Integer
        Dim CodeRow() As DataRow
        Dim Schemes() As String
        Dim Scheme As String
        Dim lstSelection As Integer
        Dim SchemeExist As Boolean = False

        Try
            ' TV1.SelectedNode is the drop target here, because DragOver moved the selection with
            ' the pointer.
            If Not CheckGroupValidation() Then Exit Sub
            If (TV1.SelectedNode.Text <> LastSelectNode.Text) Then
                ' Detail rows keep SchemeCode as "code,exch", so only the part before the comma is
                ' compared. For example, "ABC,1" becomes "ABC".
                CodeRow = g_DSGroupDetailsMF.Tables(0).Select("ClientCode='" & g_OrderRequestCode & "' AND GroupName='" & TV1.SelectedNode.Text & "'")
                ReDim Schemes(CodeRow.GetUpperBound(0))
                For iCtr = 0 To CodeRow.GetUpperBound(0)
                    Schemes(iCtr) = Split(CType(CodeRow(iCtr)("SchemeCode"), String), ",")(0)
                Next

                For lstSelection = 0 To lt.Count - 1
                    If ListView1.Visible Then
                        ' Details items hold the bare code. Icon and list items hold "code-name",
                        ' so "ABC-Growth" gives "ABC".
                        Scheme = Trim(lt(lstSelection).Text)
                    Else
                        Scheme = Split(Trim(lt(lstSelection).Text), "-")(0)
                    End If
                    If Array.IndexOf(Schemes, Scheme) >= 0 Then SchemeExist = True
                    If Not SchemeExist Then
                        GroupHandler.AddScheme(Scheme, TV1.SelectedNode.Text)
                    End If
                    SchemeExist = False
                Next

                ' Saves the detail set once after all additions rather than once per scheme.
                MyXMLHandler.WriteInUserDefineGroupDetails(g_DSUserDefineDetailMF)
            End If
            ' Selects the last loaded group again. CheckClick is still False, so its list is not
            ' reloaded.
            LastSelectNo()
            lt.Clear()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub TV1_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TV1.DragEnter
        ' Any drag over the tree is accepted as a move, whatever data it carries.
        e.Effect = DragDropEffects.Move
    End Sub
    Private Sub TV1_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TV1.DragOver
        ' e.X and e.Y are screen coordinates, so they are converted to tree client coordinates
        ' first. GetNodeAt returns Nothing over empty space, which leaves no node selected.
        Dim pt As Point
        Try
            With CType(sender, TreeView)
                pt = .PointToClient(New Point(e.X, e.Y))
                TV1.SelectedNode = TV1.GetNodeAt(pt)
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Moves the selection back to LastSelectNode when it is a root or the child of a root in the
    ''' current tree. A node left from an earlier PopulateGroup matches none, and the selection is
    ''' left alone.
    ''' </summary>
    Private Sub LastSelectNo()
        Try
            For iCtr As Integer = 0 To TV1.Nodes.Count - 1
                If LastSelectNode Is TV1.Nodes(iCtr) OrElse LastSelectNode.Parent Is TV1.Nodes(iCtr) Then TV1.SelectedNode = LastSelectNode
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The tree's own Ctrl+V and Delete act only on editable groups, and Delete here removes the
    ''' whole group. Enter opens the group the same way a double-click does.
    ''' </summary>
    Private Sub TV1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TV1.KeyDown
        Try
            If e.Control And e.KeyValue = Keys.C Then 'Copy
                Call CopySchemes()
            ElseIf e.Control And e.KeyValue = Keys.V Then ' Paste
                If Not CheckGroupValidation() Then Exit Sub
                Call PasteSchemes()
            ElseIf e.KeyCode = Windows.Forms.Keys.Delete Then
                If Not CheckGroupValidation() Then Exit Sub
                mnuDelete_Click(sender, e)
            ElseIf e.KeyCode = Windows.Forms.Keys.Enter Then
                TV1_DoubleClick(sender, e)
            End If
            ' Set after every key, so the selection that follows a keyboard move reloads the list.
            CheckClick = True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub TV1_NodeMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TV1.NodeMouseClick
        Try
            ' A right-click selects the node first, so the context menu's actions apply to it.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                TV1.SelectedNode = e.Node
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub CMS2_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMS2.Opening
        Try
            ' Rename and delete appear only for children of "User Defined".
            mnuDelete.Visible = CheckGroupValidation()
            mnuModify.Visible = CheckGroupValidation()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub mnuModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuModify.Click
        Dim SelectedNode As TreeNode
        ' The group dialog opens with the current name. The name it returns is upper-cased and
        ' trimmed before it is used.
        Dim objModify As New frmNewGroup
        Try
            If Not CheckGroupValidation() Then
                Exit Sub
            End If
            SelectedNode = TV1.SelectedNode
            If SelectedNode Is Nothing Then Exit Sub
            objModify.EditGroupName = SelectedNode.Text
            If objModify.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The tree node is renamed only after the datasets are, so a clash or failure
                ' leaves the node as it was.
                If RenameGroup(SelectedNode.Text, objModify.quavotraGroupName.Text.ToUpper.Trim()) = False Then ' rename
                    MsgBox("Unable to update the Group Or Group already exist", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If
                SelectedNode.Name = objModify.quavotraGroupName.Text.ToUpper.Trim()
                SelectedNode.Text = objModify.quavotraGroupName.Text.ToUpper.Trim()
                ' Reloads under the new name, because detail rows now carry it, and marks this as
                ' the group on show.
                Call LoadSchemes(TV1.SelectedNode.Text)
                LastSelectNode = TV1.SelectedNode
                CheckClick = False
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' True only when a node is selected under the first root ("User Defined"). It is False for
    ''' root nodes, for groups under other headers and for an empty tree. An exception, such as no
    ''' selected node, is logged and the function returns its default, False.
    ''' </summary>
    Private Function CheckGroupValidation() As Boolean
        Try
            If TV1.Nodes.Count > 0 Then
                If TV1.SelectedNode.Level = 0 Then
                    Return False
                Else
                    ' Index 0 is the root that PopulateGroup always adds first.
                    If TV1.SelectedNode.Parent.Index > 0 Then
                        Return False
                    Else
                        Return True
                    End If
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
    Private Sub mnuCreateNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCreateNew.Click
        Dim NewNode As New TreeNode("")
        Dim objlNewGroup As New frmNewGroup
        Try

            If objlNewGroup.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Names are stored upper-cased and trimmed, so "my funds " and "MY FUNDS" give the
                ' same group.
                Dim sGroupName As String = Trim$(objlNewGroup.quavotraGroupName.Text.ToUpper.Trim())
                ' GroupExists returns 1 when the name is already taken.
                If GroupHandler.GroupExists(sGroupName) = 1 Then
                    MsgBox("Sorry group already exists", MsgBoxStyle.Exclamation, "Message")
                    Exit Sub
                End If
                Dim GroupType As String
                ' A private group is stored as type "V"; any other choice is stored as "P".
                If objlNewGroup.optPrivate.Checked = True Then
                    GroupType = "V"
                Else
                    GroupType = "P"
                End If

                GroupHandler.AddGroup(sGroupName, "", GroupType) ' Insert Operation in Group Master MF 
                ' New groups always go under the first root, where CheckGroupValidation allows
                ' editing.
                TV1.Nodes(0).Nodes.Add(NewNode)
                NewNode.Name = sGroupName
                NewNode.Text = sGroupName
                NewNode.SelectedImageIndex = 1
                NewNode.ImageIndex = 0
                ' Selecting the new node raises AfterSelect, which loads its empty list only if
                ' CheckClick is set.
                TV1.SelectedNode = NewNode
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    Private Sub NewSchemeMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewSchemeMenuItem.Click
        Try
            If Not CheckGroupValidation() Then
                Exit Sub
            End If
            ' The add-scheme form is created once and reused: later opens clear its buffer and
            ' show it again. Disposed resets the field, so a closed form is created anew.
            If objAddScheme1 Is Nothing Then
                objAddScheme1 = New frmNewScheme()
                objAddScheme1.MdiParent = frmMDI
                objAddScheme1.MultiSelect = True
                objAddScheme1.Show()
            Else
                objAddScheme1.clearBuffer()
                objAddScheme1.Show()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Exact match against the full "code,exch" entries of the group on show.
    ''' </summary>
    Private Function CheckSchemes(ByVal SchemeName As String) As Boolean
        Try
            If m_SchemeMaster.IndexOf(SchemeName) >= 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Returns the index of the first shown scheme whose code, the part before the comma, equals
    ''' sCode, or -1. Because of the same ordering rule, that index also names the item in each list
    ''' view.
    ''' </summary>
    Private Function SchemeIndex(ByVal sCode As String) As Integer
        For i As Integer = 0 To m_SchemeMaster.Count - 1
            If Split(CType(m_SchemeMaster(i), String), ",")(0) = sCode Then Return i
        Next
        Return -1
    End Function
    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        Try
            Call CopySchemes()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub PastToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        Try
            Call PasteSchemes()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Fills SelectedList from whichever list view is visible. With nothing selected, ReDim(-1)
    ''' leaves an empty array, so a later paste adds nothing.
    ''' </summary>
    Private Sub CopySchemes()
        Dim iCtr As Integer
        Dim obj As ListView
        Try
            If ListView1.Visible Then
                obj = ListView1
            Else
                obj = ListView2
            End If
            SelectedList = Nothing
            ReDim SelectedList(obj.SelectedItems.Count - 1)
            If obj.SelectedItems.Count > 0 Then
                For iCtr = 0 To obj.SelectedItems.Count - 1
                    SelectedList(iCtr) = obj.SelectedItems(iCtr).Text
                Next
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Adds copied schemes to the selected group, skipping codes already on show. The copied texts
    ''' are read by the view visible at paste time, not at copy time, so texts copied in one view
    ''' are split by the other's format when pasted.
    ''' </summary>
    Private Sub PasteSchemes()
        Dim Schemes As String
        Dim iCtr As Integer
        Dim bAlreadyListed As Boolean = False
        Try
            If Not CheckGroupValidation() Then
                MsgBox("You cannot make any changes to system specified Groups", MsgBoxStyle.Exclamation, "Message")
                Exit Sub
            End If
            For iCtr = 0 To SelectedList.GetUpperBound(0)
                If ListView1.Visible Then
                    Schemes = SelectedList(iCtr)
                Else
                    Schemes = Split(SelectedList(iCtr), "-")(0)
                End If

                ' The duplicate check uses m_SchemeMaster, which holds the schemes of the group
                ' last loaded, not those of the target group.
                If SchemeIndex(Schemes) >= 0 Then
                    bAlreadyListed = True
                End If
                If bAlreadyListed = False Then
                    GroupHandler.AddScheme(Schemes, TV1.SelectedNode.Text)
                End If
                bAlreadyListed = False

            Next

            MyXMLHandler.WriteInGroupDetails(g_DSUserDefineDetailMF, False)
            ' Reloading rebuilds both views and m_SchemeMaster from the datasets, so the pasted
            ' schemes appear.
            Call LoadSchemes(TV1.SelectedNode.Text) ' Reload
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        Try
            If Not CheckGroupValidation() Then Exit Sub
            ' The tree node is removed only when the confirmation is accepted and DeleteGroup
            ' succeeds.
            If MsgBox("Do you want to delete the Group?", MsgBoxStyle.Information Or MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes Then
                If DeleteGroup(TV1.SelectedNode.Text) = False Then
                    MsgBox("Unable to delete the Group", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If
                TV1.SelectedNode.Remove()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    ' Delete All The Scheme In a Group
    Private Function DeleteGroup(ByVal GroupName As String) As Boolean
        ' Returns True after the group and all of its scheme rows are removed and saved. Any
        ' exception returns False without logging, and the cursor is reset in Finally.
        Dim I As Integer = 0
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim DbGroup As DataTable = g_DSGroupMaster.Tables(0)
            ' Loops run from the end because Delete followed by AcceptChanges takes the row out of
            ' Rows. Going backward keeps the rows not yet visited at their indexes.
            For I = DbGroup.Rows.Count - 1 To 0 Step -1
                If DbGroup.Rows(I)("GroupName") = GroupName And g_OrderRequestCode = DbGroup.Rows(I)("ClientCode") Then
                    DbGroup.Rows(I).Delete()
                    DbGroup.AcceptChanges()
                    Exit For
                End If
            Next
            DbGroup = Nothing
            Dim Dbgm As DataTable = g_DSUserDefineGroupMasterMF.Tables(0)
            For I = Dbgm.Rows.Count - 1 To 0 Step -1
                If Dbgm.Rows(I)("GroupName") = GroupName And g_OrderRequestCode = Dbgm.Rows(I)("ClientCode") Then
                    Dbgm.Rows(I).Delete()
                    Dbgm.AcceptChanges()
                    Exit For
                End If
            Next
            Dbgm = Nothing
            ' The master set is saved before the detail rows are removed, so a failure later on
            ' still leaves the group deleted from the master XML.
            MyXMLHandler.WriteInGroupMaster(g_DSUserDefineGroupMasterMF)
            Dim DbDetail As DataTable = g_DSGroupDetailsMF.Tables(0)

            For I = DbDetail.Rows.Count - 1 To 0 Step -1
                If DbDetail.Rows(I)("GroupName") = GroupName And g_OrderRequestCode = DbDetail.Rows(I)("ClientCode") Then
                    DbDetail.Rows(I).Delete()
                    DbDetail.AcceptChanges()
                End If
            Next
            DbDetail = Nothing
            Dim dw As DataTable = g_DSUserDefineDetailMF.Tables(0)
            For I = dw.Rows.Count - 1 To 0 Step -1
                If dw.Rows(I)("GroupName") = GroupName And g_OrderRequestCode = dw.Rows(I)("ClientCode") Then
                    dw.Rows(I).Delete()
                    dw.AcceptChanges()
                End If
            Next
            dw = Nothing
            MyXMLHandler.WriteInUserDefineGroupDetails(g_DSUserDefineDetailMF)
            Return True
        Catch ex As Exception
            Return False
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Function

    Private Sub mnuDeleteScrip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteScheme.Click
        Call DeleteSchemeFromGroup()
    End Sub
    ''' <summary>
    ''' Removes the selected schemes of the visible view from the group, keeping both views and
    ''' m_SchemeMaster in step.
    ''' </summary>
    Private Sub DeleteSchemeFromGroup()
        Dim obj As ListView
        Dim schemecode As String
        Dim ctr As Integer
        Dim iCtr As Integer
        Dim itmSelected() As ListViewItem
        Try
            If ListView1.Visible Then
                obj = ListView1
            Else
                obj = ListView2
            End If
            If Not CheckGroupValidation() Then
                MsgBox("Sorry you can not change the Scheme detail", MsgBoxStyle.Exclamation, "Message")
                Exit Sub
            End If
            ' The selection is copied before the confirm dialog and before any removal, because
            ' removing items changes SelectedItems.
            ReDim itmSelected(obj.SelectedItems.Count - 1)
            For ctr = 0 To obj.SelectedItems.Count - 1
                itmSelected(ctr) = obj.SelectedItems(ctr)
            Next
            If MsgBox("Do you want to delete the selected schemes?", MsgBoxStyle.Information Or MsgBoxStyle.YesNo, "Message") = MsgBoxResult.No Then
                Exit Sub
            End If
            For ctr = itmSelected.GetUpperBound(0) To 0 Step -1
                ' Scans from the end so removing an item does not shift the ones still to be
                ' checked.
                For iCtr = obj.Items.Count - 1 To 0 Step -1

                    If obj.Items(iCtr).Text = itmSelected(ctr).Text Then
                        If ListView1.Visible Then
                            schemecode = itmSelected(ctr).Text
                        Else
                            schemecode = Split(itmSelected(ctr).Text, "-")(0)
                        End If
                        If GroupHandler.DeleteScheme(schemecode, TV1.SelectedNode.Text) Then
                            ' Both views are filled in the same order by PopulateListView, so iCtr
                            ' names the same scheme in ListView1 and ListView2. m_SchemeMaster's
                            ' entry is found by code.
                            m_SchemeMaster.RemoveAt(SchemeIndex(schemecode))
                            ListView1.Items(iCtr).Remove()
                            ListView2.Items(iCtr).Remove()
                        End If
                    End If

                Next

            Next
            ' One save after all removals. Failed DeleteScheme calls leave their items in the
            ' list.
            MyXMLHandler.WriteInUserDefineGroupDetails(g_DSUserDefineDetailMF)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

        Try
            ' Only ListView1's selection is checked, and Delete is enabled but never disabled
            ' here.
            If ListView1.SelectedItems.Count > 0 Then
                CopyToolStripMenuItem.Enabled = True
                mnuDeleteScheme.Enabled = True
            Else
                CopyToolStripMenuItem.Enabled = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Clears both views and m_SchemeMaster, then adds one item for each detail row of the group
    ''' that has a matching scheme-master row. Details from every client ('ALL') and from the
    ''' current client are included.
    ''' </summary>
    Private Sub LoadSchemes(ByVal sGroupName As String)
        Dim SearchString As String = ""
        Dim rrSearch() As DataRow
        Dim rr() As DataRow
        Dim Exch() As String
        Try
            ' Quotes in the group name are doubled so the DataTable filter stays valid.
            SearchString = "GroupName='" & sGroupName.Replace("'", "''") & "'"
            SearchString = SearchString & " AND (ClientCode = 'ALL' OR ClientCode = '" & g_OrderRequestCode & "')"

            rrSearch = GetDataRow(g_DSGroupDetailsMF, SearchString)
            PrepareListView()
            If rrSearch.GetUpperBound(0) >= 0 Then

                For Pos As Integer = 0 To rrSearch.GetUpperBound(0)
                    ReDim rr(-1)
                    ' Detail SchemeCode holds "code,exch". Both parts are needed to pick one
                    ' scheme-master row, for example "ABC,1" looks up Schemecode 'ABC' and Exch
                    ' '1'.
                    Exch = Split(CType(rrSearch(Pos)("Schemecode"), String), ",")
                    rr = GetDataRow(g_DSSchemeMaster, "Schemecode='" & Exch(0).ToString & "' and Exch='" & Exch(1).ToString & "' ")
                    ' Detail rows with no scheme-master match are skipped, and only the first
                    ' match is shown.
                    If rr.GetUpperBound(0) >= 0 Then
                        PopulateListView(rr(0))
                    End If
                Next
            End If
            ' The count is of detail rows found, so skipped rows still count. For example, 5 rows
            ' with one unmatched show "5" while 4 items are listed.
            Me.Text = "Group Explorer --  " & rrSearch.GetUpperBound(0) + 1 & " No of schemes in group"
            TV1.Refresh()
            ListView1.Refresh()
            ListView2.Refresh()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub PrepareListView()
        Try
            ''############################ Add Headers ###################################
            ListView1.Clear()
            If ListView1.View = View.Details Then
                ListView1.Columns.Add("Scheme")
                ListView1.Columns.Add("Exchange")
                ListView1.Columns.Add("Scheme Name")
            End If
            ListView2.Clear()
            m_SchemeMaster.Clear()
            ''############################################################################
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Appends one scheme to m_SchemeMaster and to both views in one step; the shared order depends
    ''' on this. ListView1 gets code, exchange and name; ListView2 gets "code-name" with image index
    ''' 2.
    ''' </summary>
    Private Sub PopulateListView(ByVal dr As DataRow)
        Dim sCaption As String = ""
        Try

            m_SchemeMaster.Add(CType(dr("SchemeCode") & "," & dr("Exch"), String))
            sCaption = CType(dr("SchemeCode"), String)
            Dim itm As New ListViewItem(sCaption)
            itm.SubItems.Add(dr("exch"))
            itm.SubItems.Add(dr("name"))
            ListView1.Items.AddRange(New ListViewItem() {itm})
            ListView2.Items.Add(dr("SchemeCode") & "-" & dr("name"), 2)
        Catch ex As ArgumentException
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Receives schemes chosen in the add-scheme form and adds to the selected group those it
    ''' lacks. It then shows the added ones without a full reload. It does nothing unless an
    ''' editable group is selected.
    ''' </summary>
    Private Sub objAddSchemeCode1_AddScheme(ByVal aSchemeCodes As System.Collections.ArrayList, ByVal Exch As Short) Handles objAddScheme1.AddScheme
        Dim sGroupName As String = TV1.SelectedNode.Text
        Dim Code As String = ""
        Dim sSearchString As String = ""
        Dim GrpIndx As Short = -1

        If CheckGroupValidation() Then
            Try
                For i As Integer = 0 To aSchemeCodes.Count - 1
                    ' Builds a quoted IN list; for codes A and B it gives "'A', 'B', " and the cut
                    ' below makes "'A', 'B'". An empty input stays "", and the check of two or
                    ' fewer characters exits.
                    Code = Code & "'" & aSchemeCodes(i) & "', "
                Next
                If Code.Length <= 2 Then Exit Sub
                Code = Code.Substring(0, Code.Length - 2)
                sSearchString = "SchemeCode IN(" & Code & ") AND groupname='" & sGroupName & "'"
                sSearchString = sSearchString & " AND clientcode='" & g_OrderRequestCode & "'"
                Dim ExistedCodes() As DataRow
                If g_DSGroupDetailsMF.Tables.Count >= 1 Then
                    ' Codes the group already holds for this client are taken out of aSchemeCodes,
                    ' so only new ones are added and shown.
                    ExistedCodes = g_DSGroupDetailsMF.Tables(0).Select(sSearchString)
                    For i As Short = 0 To ExistedCodes.GetUpperBound(0)
                        ' IndexOf gives -1 when the existing code is absent from the list, and the
                        ' entry is then left in place.
                        GrpIndx = aSchemeCodes.IndexOf(ExistedCodes(i)("Schemecode"))
                        If GrpIndx >= 0 Then
                            aSchemeCodes.RemoveAt(GrpIndx)
                        End If
                    Next
                End If

                For i As Short = 0 To aSchemeCodes.Count - 1
                    GroupHandler.AddScheme(aSchemeCodes.Item(i), sGroupName)
                Next
                MyXMLHandler.WriteInUserDefineGroupDetails(g_DSUserDefineDetailMF)
                ReDim ExistedCodes(-1)
                Code = ""
                For i As Integer = 0 To aSchemeCodes.Count - 1
                    ' The second list is unquoted and uses only the part before any comma. With
                    ' nothing left to add, the length check exits before the query.
                    Code = Code & Split(aSchemeCodes(i), ",")(0) & ", "
                Next
                If Code.Length <= 2 Then Exit Sub
                Code = Code.Substring(0, Code.Length - 2)
                sSearchString = "Schemecode IN(" & Code & ") "
                ' Matching scheme-master rows are appended to the views. A code matching rows on
                ' several exchanges adds an item for each.
                ExistedCodes = g_DSSchemeMaster.Tables(0).Select(sSearchString)
                For i As Integer = 0 To ExistedCodes.GetUpperBound(0)
                    PopulateListView(ExistedCodes(i))
                Next

            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Clearing the field makes NewSchemeMenuItem create a fresh add-scheme form next time.
    ''' </summary>
    Private Sub objAddsSchemeCodes1_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles objAddScheme1.Disposed
        Try
            objAddScheme1 = Nothing
        Catch ex As Exception

        End Try
    End Sub
    Private Sub GroupExplore_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Try
            ' Passes the new bounds to modWindows after each move or resize.
            modWindows.GroupExpWindowPosition(Me.Left, Me.Top, Me.Height, Me.Width)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Lets PopulateGroup call itself again through Invoke when it is run off the UI thread.
    ''' </summary>
    Private Delegate Sub cpopulategroup()
    ''' <summary>
    ''' Drops the reference to the add-scheme form without closing it, so the next NewSchemeMenuItem
    ''' click creates a new one.
    ''' </summary>
    Sub UpdateSchemeMaster()
        Try
            If Not objAddScheme1 Is Nothing Then
                objAddScheme1 = Nothing
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
