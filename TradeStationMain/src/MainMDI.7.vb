' Part of the main MDI form. It saves the layout of open child windows and the shared
' window-position records through GroupHandler, and it switches menu items on or off for login
' state and per-item grants. It also fills the index ticker labels and opens the indices and
' report windows. Methods that can be reached from other threads route themselves back through
' Me.Invoke before touching controls. Message-board text takes a longer path: a thread-pool work
' item, then Invoke, then parsing into the activity log and the report window. Window geometry
' lives in shared g_ records that SaveWindows collects and the Open methods apply.
Imports TradeStationMain.UIEventCollection
Imports TradeStationMain.selectiveEvents
Imports System.Threading
Imports TradeStationMain.SelectiveData
Imports System.Net.Sockets
Imports UDPWraper
Imports System.Management
Imports System.Net.Mail
Imports TradeStationMain.UTPClient
Partial Public Class MainMDI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one MarketWatchWindow record for each open MarketWatch child and refreshes the market
    ''' depth and chart position records from their open forms. It then passes everything to
    ''' GroupHandler. Errors are logged, not rethrown, so a failure part-way skips every
    ''' GroupHandler call after it.
    ''' </summary>
    Sub SaveWindows()
        Dim objArrLit As New ArrayList
        Dim MWArrLit As New ArrayList

        Try
            Dim objfrm As Form
            Dim objMktWin As MarketWatch
            Dim objMw As Object
            IsSaveMWValid()
            Dim forms As Form() = Me.MdiChildren
            For Each objfrm In forms
                ' Names are compared case-insensitively by upper-casing both sides. A child form
                ' with any other Name adds nothing here.
                If objfrm.Name.ToUpper = "MarketWatch".ToUpper Then
                    objMw = New MarketWatchWindow
                    objMktWin = objfrm
                    objMw.CraeteMyObject(objMktWin)
                    ' One record is added per MarketWatch child, so two open watch windows give
                    ' two entries in the list passed to setMWPosition.
                    objArrLit.Add(objMw)
                ElseIf [objfrm].Name.ToUpper = "frmMarketDepth".ToUpper Then
                    MarketDepthPosition(True)
                    g_marketDepthPos.ShouldOpen = False
                ElseIf [objfrm].Name.ToUpper = "frmchart".ToUpper Then
                    ' Takes the chart's current size and location, as MarketDepthPosition does for
                    ' depth just above. Each then clears ShouldOpen on its record.
                    CharPosition(objfrm.Height, objfrm.Width, objfrm.Left, objfrm.Top)
                    g_ChartPos.ShouldOpen = False
                End If
            Next
            g_SaveAllOtherWindowPos.ClientCode = g_OrderRequestCode
            ' The 22 records are appended to ArrLitOfWindow in a fixed order, and this method does
            ' not clear the list first. GroupHandler receives them in this order.
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_marketDepthPos)
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_ChartPos)
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_OrderWindowPos)
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_marketAnalyser)
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_MessageWin)
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_ReportWin)
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_PriceAlertWin)
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_GroupExplorWin)
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_IndicesWin)
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_OrderBook2WinPos)
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_TradeBook2WinPos)
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_NetPostion2WinPos)
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_MarketAnalyzerEQ)
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_MarketAnalyzerComm)
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_FrmActionWatchEQ)
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_FrmActionWatchComm)
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_FrmSinMrkAnalAWEQ)
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_FrmSinMrkAnalW52HEQ)
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_FrmSinMrkAnalW52LEQ)
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_FrmSinMrkAnalAWComm)
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_FrmSinMrkAnalW52HComm)
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_FrmSinMrkAnalW52LComm)
            ' Lets pending UI messages run before the records are handed to GroupHandler.
            System.Windows.Forms.Application.DoEvents()
            GroupHandler.setOtherWinPosition(g_SaveAllOtherWindowPos)
            GroupHandler.setMWPosition(objArrLit)
            GroupHandler.setNewsIds(g_Uniqueid)


        Catch ex As Exception
            ErrorLog(ex.StackTrace & "", ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Enables or disables every top-level menu except File and Help, plus their direct
    ''' ToolStripMenuItem children except mnuBind. With Status True, Logout shows and Login hides;
    ''' False reverses both. Unlock is hidden either way.
    ''' </summary>
    Sub MDIMenuStatus(ByVal Status As Boolean)
        Dim objToolStripMenu As New ToolStripMenuItem
        Dim objToolStripSubMenu As New ToolStripMenuItem

        Try
            For Each item In MenuStrip.Items
                ' Items that are not ToolStripMenuItem, such as separators, are skipped. The type
                ' test compares against a throwaway instance's type.
                If item.GetType Is objToolStripMenu.GetType Then
                    objToolStripMenu = item
                    If objToolStripMenu.Name.ToUpper = "mnuFile".ToUpper Or objToolStripMenu.Name.ToUpper = "mnuHelp".ToUpper Then
                        Continue For
                    Else
                        objToolStripMenu.Enabled = Status
                        ' Only the first level of drop-down items is changed. Deeper items keep
                        ' their own Enabled value, but they cannot be reached while their parent
                        ' menu is disabled.
                        For Item1 = 0 To objToolStripMenu.DropDownItems.Count - 1
                            If objToolStripMenu.DropDownItems(Item1).GetType Is objToolStripSubMenu.GetType Then
                                objToolStripSubMenu = objToolStripMenu.DropDownItems(Item1)
                                ' mnuBind is left untouched in both directions.
                                If objToolStripSubMenu.Name.ToUpper = "mnuBind".ToUpper Then
                                Else
                                    objToolStripSubMenu.Enabled = Status
                                End If
                            Else
                                Continue For
                            End If
                        Next
                    End If
                Else
                    Continue For
                End If
            Next
            MnuChangeBastServer.Enabled = Status
            MnuLogout.Visible = Status
            MnuLock.Enabled = Status
            MnuChangePwd.Enabled = Status
            mnuDownloadMasters.Enabled = Status

            mnuLogin.Visible = Not Status
            mnuLogin.Enabled = Not Status
            MnuUnlock.Visible = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace & "", ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Reads index rows from GroupHandler.GetIndices. Row 0 fills the NIFTY labels and row 1 the
    ''' Sensex labels, with column 2 going to the ID label and column 1 to the name label. The array
    ''' needs at least two rows and three columns; otherwise the index error is caught and logged.
    ''' </summary>
    Public Sub SetIndices()
        Dim objIndices As New IndexMasterHash
        Dim Indices(,) As String
        Try
            ' An off-thread call re-enters this method through Invoke, which blocks the caller
            ' until the UI thread has finished.
            If Me.InvokeRequired() Then
                Dim SetIND As New cbSetIndices(AddressOf SetIndices)
                Me.Invoke(SetIND)
            Else
                Indices = GroupHandler.GetIndices()
                lblIndiceID1.Text = Indices(0, 2)
                lblNIFTYText.Text = Indices(0, 1)
                lblIndiceID2.Text = Indices(1, 2)
                lblSensexText.Text = Indices(1, 1)
                lblNiftyLTP.Text = "0.00"
                ' Formatting zero with "#0.00" gives "0.00", so the label reads "0.00(0.00%)"
                ' until real values arrive.
                lblNiftyChange.Text = String.Format("{0:#0.00}", 0) & "(" & String.Format("{0:#0.00}", 0) & "%)"
                lblNiftyChange.ForeColor = ColorTranslator.FromHtml("#5fb000")
                imgNiftyIndicator.Image = My.Resources.uparrow
                lblSensexLtp.Text = "0.00"
                lblSensexChange.Text = String.Format("{0:#0.00}", 0) & "(" & String.Format("{0:#0.00}", 0) & "%)"
                lblSensexChange.ForeColor = ColorTranslator.FromHtml("#5fb000")
                imgSensexIndicator.Image = My.Resources.uparrow
                ' Labels are reset to zero with a green up arrow before live values are requested,
                ' so a placeholder shows until updates come in.
                frmMDI.SendIndicesRquest()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace & "", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Handles the frmIndices SetIndices event with the same label layout as SetIndices. It takes
    ''' the array from the event and does not send an indices request.
    ''' </summary>
    Private Sub objAddIndices_SetIndices(ByVal Indices(,) As String) Handles objAddIndices.SetIndices
        Dim objIndices As New IndexMasterHash
        Try
            ' Raised off the UI thread, the call goes to SetIndices instead. That method reloads
            ' rows from GroupHandler and sends a request, rather than using the passed array.
            If Me.InvokeRequired() Then
                Dim SetIND As New cbSetIndices(AddressOf SetIndices)
                Me.Invoke(SetIND)
            Else
                lblIndiceID1.Text = Indices(0, 2)
                lblNIFTYText.Text = Indices(0, 1)
                lblIndiceID2.Text = Indices(1, 2)
                lblSensexText.Text = Indices(1, 1)

                lblNiftyLTP.Text = "0.00"
                lblNiftyChange.Text = String.Format("{0:#0.00}", 0) & "(" & String.Format("{0:#0.00}", 0) & "%)"
                lblNiftyChange.ForeColor = ColorTranslator.FromHtml("#5fb000")
                imgNiftyIndicator.Image = My.Resources.uparrow
                lblSensexLtp.Text = "0.00"
                lblSensexChange.Text = String.Format("{0:#0.00}", 0) & "(" & String.Format("{0:#0.00}", 0) & "%)"
                lblSensexChange.ForeColor = ColorTranslator.FromHtml("#5fb000")
                imgSensexIndicator.Image = My.Resources.uparrow
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace & "", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Enables the single menu item named by ParentMenuName and never disables anything, so
    ''' repeated calls add up. "Contact Us" is a literal match and mnuIPO matches by Name. The
    ''' search then runs through Research, Links, Risk Disclosure, My Account, Manager and the two
    ''' margin items, and the first match wins.
    ''' </summary>
    Sub EnableParantM(ByVal ParentMenuName As String)
        Dim k As Integer = 0
        Dim j As Int16
        Try
            If ParentMenuName = "Contact Us" Then
                mnuContactUs.Enabled = True
            ElseIf ParentMenuName = mnuIPO.Name Then
                mnuIPO.Enabled = True

            Else

                For k = 0 To mnuResearch.DropDownItems.Count - 1
                    ' Only the argument is trimmed; the item Name is compared as stored, and the
                    ' match is case-sensitive.
                    If Trim(ParentMenuName) = mnuResearch.DropDownItems.Item(k).Name Then
                        DirectCast(mnuResearch.DropDownItems.Item(k), ToolStripMenuItem).Enabled = True
                        Exit Sub
                    End If
                Next
                Dim objSubmnuMyacnt As ToolStripMenuItem
                For k = 0 To mnuLinks.DropDownItems.Count - 1
                    If Trim(ParentMenuName) = mnuLinks.DropDownItems.Item(k).Name Then
                        DirectCast(mnuLinks.DropDownItems.Item(k), ToolStripMenuItem).Enabled = True
                        Exit Sub
                    End If
                Next
                For k = 0 To mnuRiskDisclosure.DropDownItems.Count - 1
                    If Trim(ParentMenuName) = mnuRiskDisclosure.DropDownItems.Item(k).Name Then
                        DirectCast(mnuRiskDisclosure.DropDownItems.Item(k), ToolStripMenuItem).Enabled = True
                        Exit Sub
                    End If
                Next
                For k = 0 To mnuMyAccount.DropDownItems.Count - 1
                    objSubmnuMyacnt = mnuMyAccount.DropDownItems.Item(k)
                    ' A My Account entry with children is searched only among its children, not by
                    ' its own name. For example, passing that entry's own Name finds nothing here,
                    ' and the search moves on to Manager.
                    If objSubmnuMyacnt.DropDownItems.Count > 0 Then
                        For j = 0 To objSubmnuMyacnt.DropDownItems.Count - 1
                            If Trim(ParentMenuName) = objSubmnuMyacnt.DropDownItems.Item(j).Name Then
                                DirectCast(objSubmnuMyacnt.DropDownItems.Item(j), ToolStripMenuItem).Enabled = True
                                Exit Sub
                            End If
                        Next
                    Else
                        If Trim(ParentMenuName) = mnuMyAccount.DropDownItems.Item(k).Name Then
                            Dim subitem = DirectCast(mnuMyAccount.DropDownItems.Item(k), ToolStripMenuItem)
                            subitem.Enabled = True
                            Exit Sub
                        End If
                    End If
                Next
                For k = 0 To mnuManager.DropDownItems.Count - 1
                    If Trim(ParentMenuName) = mnuManager.DropDownItems.Item(k).Name Then
                        Dim subitem = DirectCast(mnuManager.DropDownItems.Item(k), ToolStripMenuItem)
                        subitem.Enabled = True
                        Exit Sub
                    End If

                Next
                ' Here the item Name is trimmed too, unlike the loops above.
                If Trim(ParentMenuName) = mnuCommManagerMargin.Name.Trim Then
                    mnuCommManagerMargin.Enabled = True
                    Exit Sub
                ElseIf Trim(ParentMenuName) = mnuEQManagerMargin.Name.Trim Then
                    mnuEQManagerMargin.Enabled = True
                End If

            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace & "", ex.ToString)
        End Try
    End Sub

    Private Sub objTiker_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles objTiker.Disposed
        Try
            ' Drops the reference once the form is disposed, so later checks against Nothing see
            ' it as gone.
            objTiker = Nothing
        Catch ex As Exception

        End Try
    End Sub

    Private Sub objMarketAnal_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles objMarketAnalEqu.Disposed
        Try
            objMarketAnalEqu = Nothing
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Moves the request bytes onto the UI thread, where CreateChart1 does the work. Exceptions
    ''' there are logged, not passed back to the caller.
    ''' </summary>
    Sub CreateChart(ByVal BytesReq() As Byte)
        If Me.InvokeRequired() Then
            Dim objCreateChart As New uCreateChart(AddressOf CreateChart)
            Me.Invoke(objCreateChart, New Object() {BytesReq})
        Else
            Try
                CreateChart1(BytesReq)
            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString())
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same marshalling as CreateChart, handing the bytes to CreateLastThreeDayChart1.
    ''' </summary>
    Sub CreateLastThreeDayChart(ByVal BytesReq() As Byte)
        If Me.InvokeRequired() Then
            Dim objCreateLastThreeDayChart As New uCreateLastThreeDayChart(AddressOf CreateLastThreeDayChart)
            Me.Invoke(objCreateLastThreeDayChart, New Object() {BytesReq})
        Else
            Try
                CreateLastThreeDayChart1(BytesReq)
            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString())
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Called off the UI thread, this re-invokes itself on the UI thread with the same bytes.
    ''' </summary>
    Sub CreatePreviousChart(ByVal BytesReq() As Byte)
        If Me.InvokeRequired() Then
            Dim objCreatePreviousChart As New uCreatePreviousChart(AddressOf CreatePreviousChart)
            Me.Invoke(objCreatePreviousChart, New Object() {BytesReq})
        End If
    End Sub

    ''' <summary>
    ''' Creates a new frmIndices on each call as an MDI child, placed from the saved g_IndicesWin
    ''' geometry.
    ''' </summary>
    Private Sub OpenIndiceWindow()
        Dim TLAddIndices As New ToolStripLabel
        ' The bound of -1 declares a zero-length array. After CheckSelectedIndices has run, the
        ' form is given an empty selection.
        Dim ArrSelectdIndices(-1) As String
        Try
            objAddIndices = New frmIndices
            objAddIndices.pHeight = g_IndicesWin.Height
            objAddIndices.pWidth = g_IndicesWin.Width
            objAddIndices.pLeft = g_IndicesWin.Left
            objAddIndices.pTop = g_IndicesWin.Top
            objAddIndices.MdiParent = Me
            objAddIndices.SetSelection = True
            objAddIndices.CheckSelectedIndices()
            objAddIndices.SelectedIndices = ArrSelectdIndices
            objAddIndices.Show()
            objAddIndices.WindowState = FormWindowState.Normal
            objAddIndices.Activate()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Returns at once and leaves the logging to a thread-pool work item. Text and client code
    ''' travel as one string joined with "|".
    ''' </summary>
    Public Sub Write2MsgBoard(ByVal p_sData As String, ByVal p_sClientCode As String)
        Try
            ' The message text must not contain "|", because the receiver takes the second piece
            ' after splitting as the client code.
            ThreadPool.QueueUserWorkItem(AddressOf Write2MsgBoard111, p_sData + "|" + p_sClientCode)
        Catch ex As Exception
            ErrorLog(ex.StackTrace & "", ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Runs on a pool thread. Invoke blocks only that pool thread until the UI thread finishes, not
    ''' the original caller.
    ''' </summary>
    Public Sub Write2MsgBoard111(ByVal sMyData As String)
        Try
            Dim Write2MsgBoard As New cbWrite2MsgBoard111(AddressOf Write2MsgBoard111_NonInvoke)
            Me.Invoke(Write2MsgBoard, New Object() {sMyData})
        Catch ex As Exception
            ErrorLog(ex.StackTrace & "", ex.ToString)
        End Try
    End Sub

    Public Sub Write2MsgBoard111_NonInvoke(ByVal sMyData As String)
        Try
            Dim sSplittedData() As String
            Dim str As String = ""
            sSplittedData = sMyData.Split("|")
            ' At least two pieces are needed; a string without "|" logs nothing.
            If sSplittedData.GetUpperBound(0) > 0 Then
                str = sSplittedData(0)

                ' A super user with client type 15 skips logging entirely.
                If GlobalParam.UserRole = UserRole.SupperUser And GlobalParam.iClientType = 15 Then
                Else
                    ' When the dataset has no tables or an empty first table, the log goes through
                    ' CreateActivityLogInXML; otherwise the entry is added with
                    ' createActivitylogInDS.
                    If g_DSActivityLog.Tables.Count <= 0 Then
                        MyXMLHandler.CreateActivityLogInXML(str, sSplittedData(1), Now)
                    ElseIf g_DSActivityLog.Tables(0).Rows.Count <= 0 Then
                        MyXMLHandler.CreateActivityLogInXML(str, sSplittedData(1), Now)
                    Else
                        MyXMLHandler.createActivitylogInDS(str, sSplittedData(1), Now)
                    End If
                    ' The report window gets a time-stamped line only if it is already open.
                    If Not fReports Is Nothing Then
                        ' "HH" is a 24-hour clock, so 01:05:00 and 13:05:00 name different
                        ' halves of the day.
                        fReports.AddActivityLog(Format(GetDate(), "HH:mm:ss") & "  " & str, sSplittedData(1))
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace & "", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps one shared frmReport, creating it on first use and restoring it if minimized. Saved
    ''' geometry is applied only when g_ReportWin.Height is above 10. For example, a stored height
    ''' of 0 leaves the form at its own size and position.
    ''' </summary>
    Public Sub OpenReportWindow(ByVal TabOrder As Int16, ByVal p_SendOrderDataReqFlag As Boolean)
        Try
            If fReports Is Nothing Then
                fReports = New frmReport
                fReports.MdiParent = Me
            End If

            If fReports.WindowState = FormWindowState.Minimized Then
                fReports.WindowState = FormWindowState.Normal
            End If
            If g_ReportWin.Height > 10 Then
                fReports.pLeft = g_ReportWin.Left
                fReports.pTop = g_ReportWin.Top
                fReports.pWidth = g_ReportWin.Width
                fReports.pHeight = g_ReportWin.Height
            End If
            Application.DoEvents()
            fReports.Show()
            fReports.Activate()
            ' The TabControl raises its selection change only when SelectedIndex actually differs.
            ' Selecting 7 first makes the switch to 8 count as a change even when tab 8 was
            ' already showing.
            If TabOrder = 8 Then
                fReports.TabCtrl.SelectedIndex = TabOrder - 1
            End If
            fReports.TabCtrl.SelectedIndex = TabOrder
            Application.DoEvents()

            ' Orders and trades are requested only when the flag is set and the client type is 16.
            If p_SendOrderDataReqFlag Then
                If GlobalParam.iClientType = 16 Then
                    RequestForOrderAndTrade(g_ClientCode, False)

                End If
            End If
            ' Users in any role other than Client get focus placed in the client code box.
            If GlobalParam.UserRole <> UserRole.Client Then
                fReports.quavotraClientCode.Focus()
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try

    End Sub
End Class
