' Pushes each incoming trade record into every open order book, trade book, net position and
' integrated net position window, and handles a few MDI menu and server-message actions.
' TradeConfirmationForOdinBooks first moves itself onto the UI thread and then walks three window
' lists in turn. Within each window, rows are found by scanning list view cells for matching
' codes. Server-unavailable messages take one of two paths: broadcast failures open a single modal
' dialog whose three buttons share one handler, and other failures show a Yes/No box that
' reconnects the interactive link. The form fields objMapClient, fBulkUpload and frmMessageForm
' each hold at most one live child window and are cleared when it goes away.
Imports Client.BusinessLogic
Imports System.Security.Permissions
Imports System.Management
Imports Microsoft.Win32
Imports System.Data.SqlClient


Partial Public Class MainMDI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' DR must carry the columns ClientCode, Exch, ExchType, ScripCode, ScripName, BuySell, Qty,
    ''' Rate, OrgQty, PendingQty, ExchangeOrderID, ExchangeTradeTime and ExchangeTradeID. A failure
    ''' partway through is logged and swallowed, so windows already handled keep their update and
    ''' later ones get none.
    ''' </summary>
    Public Sub TradeConfirmationForOdinBooks(ByVal DR As DataRow)
        Try

            ' List views may only be touched on the form's thread, so a call from another thread
            ' re-enters this method through Invoke, which blocks the caller until the update
            ' finishes.
            If Me.InvokeRequired Then

                Dim d As New dTradeConfirmationForOdinBooks(AddressOf TradeConfirmationForOdinBooks)
                Me.Invoke(d, New Object(0) {DR})
            Else
                Dim lvwItem As ListViewItem
                Dim lvwOrdItem As ListViewItem
                Dim ClientCol As Integer
                Dim iCnt As Integer
                Dim i As Integer
                Dim Value As Long
                Dim sOrdID As String
                Dim tvnSelectedNode As TreeNode

                Dim frmIntOrdBk As frmIntegratedNet
                Dim frmNetPos As frmOdinNetposition
                Dim TradeBk As frmOrderBook

                ClientCol = 0
                sOrdID = ""

                ' Trade book windows gain a new row when OdinBookCondition accepts the record.
                ' Every other book window is treated as an order book, and the rows for the same
                ' exchange order ID are updated.
                For lCount As Integer = 0 To frmOrderBook.ActiveOrderBook.Count - 1

                    TradeBk = DirectCast(frmOrderBook.ActiveOrderBook(lCount), frmOrderBook)
                    If TradeBk.WindowType = OdinOrderOrTradeWin.TradeBook Then
                        If modWindows.OdinBookCondition(TradeBk, DR) = True Then
                            lvwItem = New ListViewItem

                            ' A new ListViewItem already holds one subitem for the first column,
                            ' so adding Count - 1 blanks gives one cell per column. For example,
                            ' 16 columns gives 15 added plus 1 existing, and the cells below can
                            ' then be indexed by column index.
                            For i = 0 To TradeBk.lstvGrid.Columns.Count - 2
                                lvwItem.SubItems.Add("")
                            Next

                            TradeBk.lstvGrid.Items.AddRange(New ListViewItem() {lvwItem})

                            With TradeBk.lstvGrid
                                lvwItem.SubItems(.Columns("ClientCode").Index).Text = DR("ClientCode")
                                lvwItem.SubItems(.Columns("Exchange").Index).Text = DR("Exch")
                                lvwItem.SubItems(.Columns("Exchange Type").Index).Text = DR("ExchType")
                                lvwItem.SubItems(.Columns("ScripCode").Index).Text = CLng(DR("ScripCode"))
                                lvwItem.SubItems(.Columns("Name").Index).Text = DR("ScripName")
                                lvwItem.SubItems(.Columns("B/S").Index).Text = DR("BuySell")
                                If GeneralSetting.FormatedColumnOfReport Then
                                    lvwItem.SubItems(.Columns("Qty").Index).Text = Format(CLng(DR("Qty")), "#,##0")
                                    lvwItem.SubItems(.Columns("Rate").Index).Text = Format(CDbl(DR("Rate")), "#,##0.00")
                                    lvwItem.SubItems(.Columns("OrgQty").Index).Text = Format(CLng(DR("OrgQty")), "#,##0")
                                    lvwItem.SubItems(.Columns("Pending Qty").Index).Text = Format(CLng(DR("PendingQty")), "#,##0")
                                Else
                                    lvwItem.SubItems(.Columns("Qty").Index).Text = CLng(DR("Qty"))
                                    lvwItem.SubItems(.Columns("Rate").Index).Text = CDbl(DR("Rate"))
                                    lvwItem.SubItems(.Columns("OrgQty").Index).Text = CLng(DR("OrgQty"))
                                    lvwItem.SubItems(.Columns("Pending Qty").Index).Text = CLng(DR("PendingQty"))
                                End If

                                lvwItem.SubItems(.Columns("Exchange OrderID").Index).Text = DR("ExchangeOrderID")
                                ' The trade time arrives as an unsigned seconds count, and the
                                ' helper turns it into display text.
                                lvwItem.SubItems(.Columns("Exchange Time").Index).Text = Functions.MyFunc.SecondsFrom1980ToDt(CUInt(DR("ExchangeTradeTime")))
                                lvwItem.SubItems(.Columns("Trade ID").Index).Text = CLng(DR("ExchangeTradeID"))

                                lvwItem.SubItems(.Columns("TradeType").Index).Text = "Online"

                                ' Buy and sell totals are kept only as status label text. The
                                ' number after the colon is parsed, Qty * Rate is added, and the
                                ' label is rewritten. Example: "Buy Value : 1000" plus 10 at 25.5
                                ' gives 1000 + 255, shown as "Buy Value : 1,255". A label without
                                ' a parsable number after the colon throws and ends the whole
                                ' update.
                                If DR("BuySell") = "B" Then
                                    Value = CLng(TradeBk.tslblbuyVal.Text.Substring(TradeBk.tslblbuyVal.Text.IndexOf(":") + 1, TradeBk.tslblbuyVal.Text.Length - TradeBk.tslblbuyVal.Text.IndexOf(":") - 1))
                                    TradeBk.tslblbuyVal.Text = "Buy Value : " & Format(Value + (DR("Qty") * DR("Rate")), "#,##0")
                                Else
                                    Value = CLng(TradeBk.tslblSellVal.Text.Substring(TradeBk.tslblSellVal.Text.IndexOf(":") + 1, TradeBk.tslblSellVal.Text.Length - TradeBk.tslblSellVal.Text.IndexOf(":") - 1))
                                    TradeBk.tslblSellVal.Text = "Sell Value : " & Format(Value + (DR("Qty") * DR("Rate")), "#,##0")
                                End If
                            End With
                        End If
                    Else

                        ' ClientCol is reused here to hold the exchange order ID column index, and
                        ' later rows are matched against it.
                        ClientCol = TradeBk.lstvGrid.Columns("Exchange OrderID").Index
                        Dim TradeQtyIndex As Integer
                        TradeQtyIndex = TradeBk.lstvGrid.Columns("Traded Qty").Index
                        For i = 0 To TradeBk.lstvGrid.Items.Count - 1
                            If TradeBk.lstvGrid.Items(i).SubItems(ClientCol).Text = DR("ExchangeOrderID") Then
                                lvwOrdItem = TradeBk.lstvGrid.Items(i)

                                With TradeBk.lstvGrid
                                    If GeneralSetting.FormatedColumnOfReport Then
                                        ' Quantity moves from the pending cell to the traded cell.
                                        ' Example: pending 100, traded 0 and a trade of 40 become
                                        ' pending 60, traded 40.
                                        lvwOrdItem.SubItems(.Columns("Pending Qty").Index).Text = Format(CLng(lvwOrdItem.SubItems(.Columns("Pending Qty").Index).Text) - DR("Qty"), "#,##0")
                                        lvwOrdItem.SubItems(.Columns("Traded Qty").Index).Text = Format(CLng(lvwOrdItem.SubItems(.Columns("Traded Qty").Index).Text) + DR("Qty"), "#,##0")
                                    Else
                                        lvwOrdItem.SubItems(.Columns("Pending Qty").Index).Text = CLng(lvwOrdItem.SubItems(.Columns("Pending Qty").Index).Text) - DR("Qty")
                                        lvwOrdItem.SubItems(.Columns("Traded Qty").Index).Text = CLng(lvwOrdItem.SubItems(.Columns("Traded Qty").Index).Text) + DR("Qty")
                                    End If

                                    ' Status follows the record's own PendingQty, not the
                                    ' recomputed cell: 0 means executed, and any other value means
                                    ' partly executed.
                                    If DR("PendingQty") = 0 Then
                                        lvwOrdItem.SubItems(.Columns("Status").Index).Text = OrdStatusExec
                                    Else
                                        lvwOrdItem.SubItems(.Columns("Status").Index).Text = OrdStatusPartlyExec
                                    End If


                                    ' RowStatus and RowColor are read as parallel arrays. The
                                    ' upper-cased status text finds an index in RowStatus, and
                                    ' that index picks the back colour from RowColor. When no
                                    ' entry matches, the row colours stay as they are.
                                    If GeneralSetting.OrdReqColorSetting Then
                                        Dim index As Integer
                                        index = Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, lvwOrdItem.SubItems(.Columns("Status").Index).Text.ToUpper)
                                        If index >= 0 Then
                                            lvwOrdItem.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(index)
                                            lvwOrdItem.ForeColor = Color.White
                                        End If
                                    End If

                                End With
                            End If


                            ' This check runs for every row, matched or not. Each order with
                            ' traded quantity above zero adds its ID in the form 'ID', so two
                            ' orders yield "'A1','B2',". sOrdID is declared outside the window
                            ' loop, so the list keeps growing across order book windows.
                            If CLng(TradeBk.lstvGrid.Items(i).SubItems(TradeQtyIndex).Text) > 0 Then
                                sOrdID = sOrdID & "'" & TradeBk.lstvGrid.Items(i).SubItems(ClientCol).Text & "',"
                            End If
                        Next

                        TradeBk.DisplayAvgBuySellPrice(sOrdID)

                    End If
                Next

                ' Each net position window first gets a tree node for client, exchange and "Name
                ' Code". Its grid is then refreshed according to the selected tree level and
                ' whether the parent node groups by client or by scrip.
                For iCnt = 0 To frmOdinNetposition.ActiveNetPostion.Count - 1
                    frmNetPos = CType(frmOdinNetposition.ActiveNetPostion(iCnt), frmOdinNetposition)
                    frmNetPos.AddNode(Trim(DR("ClientCode")), Trim(DR("Exch")), Trim(DR("ScripName")) & " " & Trim(DR("ScripCode")))
                    If frmNetPos.m_lSelectedLevel = 1 Then


                        ' The first character of the parent node's name is compared with the
                        ' trade's exchange code, so only windows showing that exchange are
                        ' refreshed.
                        If frmNetPos.trvHeader.SelectedNode.Parent.Name.Substring(0, 1) = DR("Exch") Then


                            ' At level 1 with client grouping, the row holding the trade's client
                            ' code is found and passed to AllClient. When no row holds that code,
                            ' -1 is passed and the selected tree node goes with it.
                            If frmNetPos.m_sSelectedPerentType = frmOdinNetposition.NoteType.ClientWise Then

                                ClientCol = frmNetPos.lsvGrid.Columns("Client Code").Index
                                For i = 0 To frmNetPos.lsvGrid.Items.Count - 1
                                    If DR("ClientCode") = frmNetPos.lsvGrid.Items(i).SubItems(ClientCol).Text Then
                                        frmNetPos.AllClient(tvnSelectedNode, DR("ClientCode"), DR("Exch"), i)
                                        Exit For
                                    End If
                                Next

                                ' A For loop left without Exit For ends with i equal to
                                ' Items.Count, which marks "not found". An empty grid gives 0 = 0.
                                If i = frmNetPos.lsvGrid.Items.Count Then
                                    tvnSelectedNode = frmNetPos.trvHeader.SelectedNode
                                    frmNetPos.AllClient(tvnSelectedNode, DR("ClientCode"), DR("Exch"), -1)

                                End If

                            Else

                                ' With scrip grouping at level 1, rows are matched on scrip code,
                                ' and AllScrip gets the row index, or -1 when no row matches.
                                ClientCol = frmNetPos.lsvGrid.Columns("ScripCode").Index
                                For i = 0 To frmNetPos.lsvGrid.Items.Count - 1
                                    If DR("ScripCode") = frmNetPos.lsvGrid.Items(i).SubItems(ClientCol).Text Then
                                        frmNetPos.AllScrip(CLng(DR("ScripCode")), i)
                                        Exit For
                                    End If
                                Next
                                If i = frmNetPos.lsvGrid.Items.Count Then
                                    frmNetPos.AllScrip(CLng(DR("ScripCode")), -1)
                                End If
                            End If
                        End If
                    ElseIf frmNetPos.m_lSelectedLevel = 2 Then

                        ' At level 2, a refresh happens only when the selected client name equals
                        ' the trade's client code. With client grouping, rows are keyed by scrip
                        ' code and passed to SingleClient. Otherwise, rows are keyed by client
                        ' code and passed to SingleScrip. Not found again passes -1.
                        If frmNetPos.trvHeader.SelectedNode.Parent.Name.Substring(0, 1) = DR("Exch") Then
                            If frmNetPos.m_sSelectedPerentType = frmOdinNetposition.NoteType.ClientWise Then
                                If frmNetPos.m_sSelectedClientName = DR("ClientCode") Then
                                    ClientCol = frmNetPos.lsvGrid.Columns("ScripCode").Index
                                    For i = 0 To frmNetPos.lsvGrid.Items.Count - 1
                                        If DR("ScripCode") = frmNetPos.lsvGrid.Items(i).SubItems(ClientCol).Text Then
                                            frmNetPos.SingleClient(DR("ClientCode"), DR("Exch"), i, CLng(DR("ScripCode")))
                                            Exit For
                                        End If
                                    Next
                                    If i = frmNetPos.lsvGrid.Items.Count Then
                                        frmNetPos.SingleClient(DR("ClientCode"), DR("Exch"), -1, CLng(DR("ScripCode")))
                                    End If
                                End If

                            Else
                                If frmNetPos.m_sSelectedClientName = DR("ClientCode") Then
                                    ClientCol = frmNetPos.lsvGrid.Columns("Client Code").Index
                                    For i = 0 To frmNetPos.lsvGrid.Items.Count - 1
                                        If DR("ClientCode") = frmNetPos.lsvGrid.Items(i).SubItems(ClientCol).Text Then
                                            frmNetPos.SingleScrip(CLng(DR("ScripCode")), i, DR("ClientCode"))
                                            Exit For
                                        End If
                                    Next
                                    If i = frmNetPos.lsvGrid.Items.Count Then
                                        frmNetPos.SingleScrip(CLng(DR("ScripCode")), -1, DR("ClientCode"))
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next

                ' Only the first combo with a selection above 0 filters, checked in the order
                ' exchange, exchange type, client, symbol; index 0 means no filter. Exchange type
                ' index 1 keeps "C" and index 2 keeps "D".
                For iCnt = 0 To frmIntegratedNet.ArrActiveIntNetpostion.Count - 1
                    frmIntOrdBk = CType(frmIntegratedNet.ArrActiveIntNetpostion(iCnt), frmIntegratedNet)

                    If frmIntOrdBk.cmbExch.SelectedIndex > 0 Then
                        If DR("Exch") <> frmIntOrdBk.cmbExch.Text.Substring(0, 1) Then Continue For

                    ElseIf frmIntOrdBk.cmbExchType.SelectedIndex > 0 Then
                        If frmIntOrdBk.cmbExchType.SelectedIndex = 1 Then
                            If DR("ExchType") <> "C" Then Continue For
                        ElseIf frmIntOrdBk.cmbExchType.SelectedIndex = 2 Then
                            If DR("ExchType") <> "D" Then Continue For
                        End If

                    ElseIf frmIntOrdBk.cmbClient.SelectedIndex > 0 Then
                        If DR("ClientCode") <> frmIntOrdBk.cmbClient.Text Then Continue For

                    ElseIf frmIntOrdBk.cmbSymbol.SelectedIndex > 0 Then
                        ' The last space-separated token of the symbol text ("Name Code"; a name
                        ' may hold spaces) is taken as the scrip code.
                        If DR("ScripCode") <> frmIntOrdBk.cmbSymbol.Text.Substring(frmIntOrdBk.cmbSymbol.Text.LastIndexOf(" ") + 1) Then Continue For
                    End If

                    ' The last two grid rows are never searched. A row is matched when both its
                    ' scrip code and its client code equal the trade's, and its index goes to
                    ' CreateNetPosition.
                    For i = 0 To frmIntOrdBk.lsvGrid.Items.Count - 3
                        With frmIntOrdBk.lsvGrid.Items(i)

                            If DR("ScripCode") = .SubItems(frmIntOrdBk.lsvGrid.Columns("Scrip Code").Index).Text And DR("ClientCode") = .SubItems(frmIntOrdBk.lsvGrid.Columns("Client Code").Index).Text Then
                                frmIntOrdBk.CreateNetPosition(DR("ClientCode"), CLng(DR("ScripCode")), i)

                                Exit For
                            End If
                        End With
                    Next

                    ' With no match, the loop leaves i at Count - 2, which is greater than Count -
                    ' 3, so Items.Count is passed as the row index. Example: 5 rows searches 0..2
                    ' and leaves i = 3. With 2 or fewer rows the loop never runs, and i = 0 still
                    ' passes the test.
                    If i > frmIntOrdBk.lsvGrid.Items.Count - 3 Then
                        frmIntOrdBk.CreateNetPosition(DR("ClientCode"), CLng(DR("ScripCode")), frmIntOrdBk.lsvGrid.Items.Count)
                    End If
                Next

            End If

        Catch ex As Exception
            ' Exceptions are logged and not rethrown, so neither a direct caller nor a thread
            ' waiting on Invoke sees them.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuClientMapView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClientMapView.Click
        Try
            ' An earlier mapped-client window is closed first, so each click opens a fresh one.
            If Not (Me.objMapClient Is Nothing) Then
                Me.objMapClient.Close()
                Me.objMapClient = Nothing
            End If
            ' The window is put into mapped-client mode before it is shown as an MDI child of this
            ' form.
            Me.objMapClient = New frmNewGroup
            Me.objMapClient.WindowType = NewGroupWindowType.ForMappedClient

            Me.objMapClient.MdiParent = Me
            Me.objMapClient.Show()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Both branches differ only in g_AliasCode, which is True when the Control flag was set and
    ''' False otherwise. Control is then reset to False, so alias mode lasts for one opening only. A
    ''' locked terminal exits early and leaves Control as it was. ShowDialog blocks until the upload
    ''' form closes.
    ''' </summary>
    Private Sub mnuUploadOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Control = True Then
                If CheckTerminalLock() = True Then Exit Sub

                If Not (Me.fBulkUpload Is Nothing) Then
                    Me.fBulkUpload = Nothing
                End If

                Control = False

                g_AliasCode = True

                Me.fBulkUpload = New frmBulkUpload

                Me.fBulkUpload.ShowDialog()
            Else
                If CheckTerminalLock() = True Then Exit Sub

                If Not (Me.fBulkUpload Is Nothing) Then
                    Me.fBulkUpload = Nothing
                End If

                Control = False

                g_AliasCode = False

                Me.fBulkUpload = New frmBulkUpload

                Me.fBulkUpload.ShowDialog()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub fBulkUpload_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles fBulkUpload.Disposed
        Try
            ' The field is cleared once the upload form is disposed, so the next click starts from
            ' Nothing. The Handles clause ties this handler to whatever form the WithEvents field
            ' holds.
            Me.fBulkUpload = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Marshals onto the UI thread like the trade handler. Broadcast failures get the custom
    ''' dialog. For any other receiver, a Yes answer reconnects to the interactive IP and port.
    ''' </summary>
    Public Sub ServerNotAvlbMag(ByVal RecvType As ReceiverType, ByVal sMsg As String)
        Try
            If Me.InvokeRequired Then
                Dim d As New cServerNotAvlbMag(AddressOf ServerNotAvlbMag)
                Me.Invoke(d, New Object() {RecvType, sMsg})
            Else
                If RecvType = ReceiverType.Bcast Then
                    CreateBcaseMessage(sMsg)
                Else
                    Dim retval = MsgBox(sMsg, MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.Critical, "Trader Terminal")
                    If retval = MsgBoxResult.Yes Then
                        TCPWraper.MakeReConnection("Reconnect", GlobalParam.InteractiveIP, GlobalParam.InteractivePort)
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Private Sub CreateBcaseMessage(ByVal sMessage As String)
        Try
            ' frmMessageForm acts as a guard: while one message dialog exists, further calls
            ' return at once. Repeated broadcast failures therefore show only one window.
            If frmMessageForm Is Nothing Then
                frmMessageForm = New Form
            ElseIf Not frmMessageForm Is Nothing Then
                Return
            End If

            Dim objLabel As New Label
            Dim btnChange As New Button
            Dim btnReconnect As New Button
            Dim btnClose As New Button

            frmMessageForm.Name = "frmReconnectBServer"
            frmMessageForm.Controls.Add(objLabel)
            objLabel.AutoSize = True
            frmMessageForm.Controls.Add(btnReconnect)
            frmMessageForm.Controls.Add(btnChange)
            frmMessageForm.Controls.Add(btnClose)

            objLabel.Text = sMessage
            objLabel.Left = 10
            objLabel.Top = 10

            btnChange.Name = "btnChange"
            btnReconnect.Name = "btnReConnect"
            btnClose.Name = "btnClose"

            btnChange.Text = "&Change Broadcast Server"
            btnReconnect.Text = "&Re-Connect"
            btnClose.Text = "&Close"
            btnChange.AutoSize = True
            btnReconnect.AutoSize = True
            btnClose.AutoSize = True

            btnReconnect.Left = 50
            ' Buttons sit in one row 20 px below the label with 40 px gaps between them. Each Left
            ' is taken from the previous button's Width after AutoSize is set.
            btnReconnect.Top = objLabel.Top + objLabel.Height + 20
            btnChange.Left = btnReconnect.Left + btnReconnect.Width + 40
            btnChange.Top = btnReconnect.Top
            btnClose.Left = btnChange.Left + btnChange.Width + 40
            btnClose.Top = btnChange.Top

            ' All three buttons share MyAction, which dispatches on Name, so the names set above
            ' must match its strings exactly, including the casing of "btnReConnect".
            AddHandler btnChange.Click, AddressOf MyAction
            AddHandler btnReconnect.Click, AddressOf MyAction
            AddHandler btnClose.Click, AddressOf MyAction

            frmMessageForm.MinimizeBox = False
            frmMessageForm.MaximizeBox = False
            frmMessageForm.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
            frmMessageForm.Width = 460
            frmMessageForm.Height = 160
            frmMessageForm.Text = "Message"
            frmMessageForm.StartPosition = FormStartPosition.CenterScreen

            ' The dialog is modal. Disposing it and clearing the field afterwards lets the next
            ' broadcast failure open a new one.
            frmMessageForm.ShowDialog()
            frmMessageForm.Dispose()
            frmMessageForm = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Change and Re-Connect run their action and then the dialog closes, because frmMsg is still
    ''' set at the end. Close closes it directly and clears frmMsg so it is not closed twice.
    ''' Re-Connect uses the broadcast IP and port, unlike the interactive reconnect in
    ''' ServerNotAvlbMag.
    ''' </summary>
    Private Sub MyAction(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frmMsg As Form
        Try
            Dim btnSentSender As Button
            btnSentSender = CType(sender, Button)
            frmMsg = CType(btnSentSender.Parent, Form)

            If btnSentSender.Name = "btnChange" Then
                ChangeBroadCastServer()
            ElseIf btnSentSender.Name = "btnReConnect" Then
                TCPWraper.MakeReConnection("Reconnect", GlobalParam.BroadCIP, GlobalParam.BroadCPort)
            ElseIf btnSentSender.Name = "btnClose" Then
                frmMsg.Close()
                frmMsg = Nothing
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' This check sits outside the Try, so the dialog also closes when the chosen action threw.
        ' If the sender cast failed, frmMsg is Nothing and nothing is closed.
        If Not frmMsg Is Nothing Then
            frmMsg.Close()
            frmMsg = Nothing
        End If

    End Sub
End Class
