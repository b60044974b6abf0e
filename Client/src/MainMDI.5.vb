' Runs work that background threads hand in on the form's UI thread, then feeds the order message
' board, the activity log, chart windows and the tick list. Each public method checks
' InvokeRequired and, when it is set, calls itself again through a delegate with the same
' arguments, so the real work always runs on the UI thread. A displayed message is trimmed and
' coloured onto the board; for client types other than 15 the text also goes to the activity log
' and, if the report window exists, to that window. The indice methods read the ToolStripLabel
' items on MyIndiceStrip, either to save them or to preselect them in the indices window. Errors
' are logged through ErrorLog and not rethrown.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports MyChart
Imports ReadMSMQ
Imports TcpWraper

Partial Public Class MainMDI
    Inherits System.Windows.Forms.Form

#Region "Delegate Use Message Board"

    '''''''''''''''''''' for invoke
    Public Sub Write2MsgBoard(ByVal sData As String, ByVal bDisplay As Boolean, ByVal OrderType As Int16, ByVal sClientCode As String)
        Try

            ' Invoke blocks the calling thread until the UI thread has run this same method, so
            ' the cbWrite2MsgBoard delegate must match this signature and the argument order.
            If Me.InvokeRequired Then
                Dim d As New cbWrite2MsgBoard(AddressOf Write2MsgBoard)
                Me.Invoke(d, New Object() {sData, bDisplay, OrderType, sClientCode})


            Else
                Dim bColor As Int16 = -1
                Dim sMessage As String = ""
                ' RemoveMessage runs before UpdateConfirmation so old lines are cut before the new
                ' one goes in. The time prefix is added only for the board.
                If bDisplay Then
                    sMessage = Format(GetDate, "HH:mm:ss") & "  " & sData
                    RemoveMessage()
                    UpdateConfirmation(sMessage)


                End If
                ' The log gets the bare text; GetDate is passed on its own, and the report window
                ' adds its own HH:mm:ss prefix.
                sMessage = sData

                If GlobalParam.iClientType <> 15 Then
                    ' While the activity log data set has no table or no rows, the entry goes
                    ' through CreateActivityLogInXML; once rows exist, it goes through
                    ' createActivitylogInDS.
                    If g_DSActivityLog.Tables.Count <= 0 Then
                        MyXMLHandler.CreateActivityLogInXML(sMessage, sClientCode, GetDate)
                    Else
                        If g_DSActivityLog.Tables(0).Rows.Count <= 0 Then
                            MyXMLHandler.CreateActivityLogInXML(sMessage, sClientCode, GetDate)
                        Else
                            MyXMLHandler.createActivitylogInDS(sMessage, sClientCode, GetDate)
                        End If
                    End If
                    ' This is skipped until OpenReportWindow has created fReports.
                    If fReports IsNot Nothing Then
                        fReports.AddActivityLog(Format(GetDate, "HH:mm:ss") & "  " & sMessage, sClientCode)
                    End If
                End If

            End If
        Catch ex As Exception
            ' An error raised while this runs on the UI thread is caught in that call, so a
            ' background caller's Invoke returns normally.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' The marshalling pattern is the same as Write2MsgBoard; the request bytes go unchanged to
    ''' CreateChart1 on the UI thread.
    ''' </summary>
    Public Sub CreateChart(ByVal BytesReq() As Byte)

        If Me.InvokeRequired Then
            Dim d As New uCreateChart(AddressOf CreateChart)
            Me.Invoke(d, New Object() {BytesReq})
        Else
            Try
                CreateChart1(BytesReq)
            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' This works like CreateChart, but the bytes go to CreatePreviousChart1.
    ''' </summary>
    Public Sub CreatePreviousChart(ByVal BytesReq() As Byte)

        If Me.InvokeRequired Then
            Dim d As New uCreatePreviousChart(AddressOf CreatePreviousChart)
            Me.Invoke(d, New Object() {BytesReq})
        Else
            Try
                CreatePreviousChart1(BytesReq)
            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
            End Try
        End If

    End Sub
    ''' <summary>
    ''' The tick is forwarded to FrmChart.UpdateTickNew. High and Low are 0 when the caller omits
    ''' them.
    ''' </summary>
    Public Sub UpdateChart(ByVal FrmChart As MyChart.frmChart, ByVal TokenNO As Long, ByVal Symbol As String, ByVal lTime As Date, ByVal LastRate As Double, ByVal LastQty As Long, ByVal AvgRate As Double, Optional ByVal Data As String = "", Optional ByVal High As Double = 0, Optional ByVal Low As Double = 0)
        If Me.InvokeRequired Then
            Dim d As New cUpdateChart(AddressOf UpdateChart)
            Me.Invoke(d, New Object() {FrmChart, TokenNO, Symbol, lTime, LastRate, LastQty, AvgRate, Data, High, Low})


        Else
            Try

                FrmChart.UpdateTickNew(TokenNO, lTime, LastRate, LastQty, AvgRate, High, Low)

            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
            End Try
        End If
    End Sub

    Public Sub UpdateEODChart(ByVal frmChart As MyChart.frmChart, ByVal TokenNO As Long, ByVal sSymbol As String, ByVal sData As String, Optional ByVal bCtrlKey As Boolean = False)
        Try


            If Me.InvokeRequired Then
                Dim d As New cUpdateEODChart(AddressOf UpdateEODChart)
                Me.Invoke(d, New Object() {frmChart, TokenNO, sSymbol, sData, bCtrlKey})
            Else

                ' The first history chart of frmChart is reused unless the list is empty or
                ' bCtrlKey is True. In those cases the new chart is added to ActiveHisChartList,
                ' so the next plain call reuses it.
                MyfrmChart = New MyChart.frmChart
                If frmChart.ActiveHisChartList.Count > 0 And bCtrlKey = False Then
                    MyfrmChart = CType(frmChart.ActiveHisChartList(0), MyChart.frmChart)

                Else
                    frmChart.ActiveHisChartList.Add(MyfrmChart)
                End If
                MyfrmChart.MdiParent = frmMDI
                ' A reused chart is cleared before OpenChartEOD, so the earlier scrip's data does
                ' not stay on it.
                MyfrmChart.ClearChart()

                ' The scrip master's Name replaces the caller's symbol when a row matches the
                ' token; with no match, the symbol passed in is kept.
                Dim drScrip As DataRow() = GetDataRow(g_DSScripMaster, "ScripCode='" & TokenNO & "'")
                If drScrip.GetUpperBound(0) >= 0 Then
                    sSymbol = drScrip(0)("Name")
                End If

                MyfrmChart.OpenChartEOD(TokenNO, sSymbol, sData)
                MyfrmChart.Show()
                ' a reused chart comes forward too (under Mono, Show raises no open MDI child)
                MyfrmChart.BringToFront()
                If GeneralSetting.HistoryChartOnTop Then MyfrmChart.Activate()

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub FullUpdateTickList(ByVal frmTickList As MyChart.frmTickList, ByVal TokenNo As Long, ByVal Symbol As String, ByVal IntraDayTick() As MyChart.frmChart.Intraday)
        Try

            If Me.InvokeRequired Then
                Dim d As New cfullUpdateTickList(AddressOf FullUpdateTickList)
                Me.Invoke(d, New Object() {frmTickList, TokenNo, Symbol, IntraDayTick})


            Else
                Dim i As Integer
                ' The day's ticks replace the rows listed so far: live ticks that came while they
                ' were asked for, which they hold.
                For i = objTickList.ListView1.Items.Count - 1 To 1 Step -1
                    objTickList.ListView1.Items.RemoveAt(i)
                Next
                ' Each tick is inserted at index 1, so the array's order is reversed under row 0.
                ' Ticks t0, t1, t2 end up as row 0, t2, t1, t0.
                For i = 0 To IntraDayTick.GetUpperBound(0)

                    objTickList.ListView1.Items.Insert(1, IntraDayTick(i).mDateTime)
                    ' Items(1) is the row that was just inserted. LTP is shown with two decimals,
                    ' so 123.5 appears as 123.50.
                    objTickList.ListView1.Items(1).SubItems.Add(Format(IntraDayTick(i).LTP, "0.00"))
                    objTickList.ListView1.Items(1).SubItems.Add(IntraDayTick(i).LTV)

                Next
                objTickList.ListView1.Refresh()

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region


#Region "Indice Settings"
    Public Sub getIndiceSetting()
        Try
            ' The arrays start with one slot, so with no labels on the strip the saved array still
            ' has one row, and both of its entries are Nothing.
            Dim aIndecis(,) As String = New String(0, 0) {}
            Dim sIname(0) As String
            Dim sIcode(0) As String
            Dim cBar As New System.Windows.Forms.ToolStripLabel
            Dim iCkt As Integer = 0
            Dim sCode As String = ""
            For Each cVal As Object In MyIndiceStrip.Items
                ' The type check is exact, so only items whose type is exactly ToolStripLabel
                ' count; derived label types and any other strip items are skipped.
                If cVal.GetType Is cBar.GetType Then
                    ReDim Preserve sIname(iCkt)
                    ReDim Preserve sIcode(iCkt)
                    sIname(iCkt) = cVal.Name
                    sIcode(iCkt) = cVal.Text
                    iCkt += 1
                End If
            Next
            ' Column 0 holds each label's Name and column 1 its Text, row for row in strip order.
            ReDim aIndecis(sIname.GetUpperBound(0), 1)
            For iCkt = 0 To sIname.GetUpperBound(0)
                aIndecis(iCkt, 0) = sIname(iCkt)
                aIndecis(iCkt, 1) = sIcode(iCkt)
            Next
            GroupHandler.SaveIndices(aIndecis)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region
#Region "Indice Window"

    Private Sub OpenIndiceWindow()


        Dim iCkt As Integer = 0
        Dim cBar As New System.Windows.Forms.ToolStripLabel
        ' The array starts empty, so with no labels the window is given an empty selection.
        Dim cName(-1) As String

        Try


            For Each cVal As Object In MyIndiceStrip.Items
                If cVal.GetType Is cBar.GetType Then
                    ReDim Preserve cName(iCkt)
                    cName(iCkt) = cVal.Name
                    iCkt += 1
                End If
            Next cVal

            ' Only a newly created window gets the saved bounds from g_IndicesWin and the current
            ' selection. An open window is just activated, and its selection is not refreshed.
            If objAddIndices Is Nothing Then
                objAddIndices = New frmIndices
                objAddIndices.pHeight = g_IndicesWin.Height
                objAddIndices.pWidth = g_IndicesWin.Width
                objAddIndices.pLeft = g_IndicesWin.Left
                objAddIndices.pTop = g_IndicesWin.Top

                objAddIndices.MdiParent = Me
                objAddIndices.SetSelection = True
                objAddIndices.SelectedIndices = cName


                objAddIndices.Show()


                objAddIndices.WindowState = FormWindowState.Normal

            End If
            objAddIndices.Activate()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

#Region "Child Windows Disposed"

    ''' <summary>
    ''' The handlers below set their field to Nothing, so the field no longer holds a disposed form.
    ''' </summary>
    Private Sub objTiker_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles objTiker.Disposed
        Try
            objTiker = Nothing
        Catch ex As Exception
        End Try
    End Sub

    Private Sub objMarketAnal_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles objMarketAnal.Disposed
        Try
            objMarketAnal = Nothing
        Catch ex As Exception
        End Try
    End Sub

    Private Sub objPriceAlert_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles objPriceAlert.Disposed
        objPriceAlert = Nothing
    End Sub

#End Region

#Region "Message First at the top"

    Private Sub RemoveMessage()
        Try


            ' Keeps the newest five lines once there are more than eight: the text from the sixth
            ' line on goes, through the box's selection (the raw RTF differs between builds).
            If rtxtOrderMess.Lines.Length > 8 Then
                rtxtOrderMess.Select(rtxtOrderMess.GetFirstCharIndexFromLine(5), rtxtOrderMess.TextLength)
                rtxtOrderMess.SelectedText = ""
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Writes each new line at the top of the board through the box's selection (the raw RTF
    ''' differs between RichTextBox builds): BUY lines in green, SELL lines in red (a line holding
    ''' both words counts as BUY), others in the box's own colour.
    ''' </summary>
    Private Sub UpdateConfirmation(ByVal sMessage As String)
        Try
            ' An empty selection at position 0 makes SelectedText insert at the top, and the
            ' colour set on the empty selection applies to the inserted text. A board line reads
            ' "HH:mm:ss  BUY 100", and the space before BUY belongs to the two-space prefix, so
            ' the line matches " BUY ".
            rtxtOrderMess.Select(0, 0)
            If sMessage.IndexOf(" BUY ") >= 0 Then
                rtxtOrderMess.SelectionColor = Color.Green
            ElseIf sMessage.IndexOf(" SELL ") >= 0 Then
                rtxtOrderMess.SelectionColor = Color.Red
            Else
                rtxtOrderMess.SelectionColor = rtxtOrderMess.ForeColor
            End If
            rtxtOrderMess.SelectedText = sMessage & vbLf
            ' Mono repaints only the new line; the lines it pushed down are drawn again here.
            rtxtOrderMess.Invalidate()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

#End Region


    Public Sub EnableParantM(ByVal ParentMenuName As String)
        Dim i As Integer = 0
        Try
            Dim menu As System.Windows.Forms.ToolStripMenuItem
            ' The search order is Contact Us, then Research, then Links, then My Account, and it
            ' stops at the first match. Only the argument is trimmed; item names are compared as
            ' they stand.
            If ParentMenuName = "Contact Us" Then
                mnuContactUs.Enabled = True
                Exit Sub
            Else

                For i = 0 To mnuResearch.DropDownItems.Count - 1
                    If Trim(ParentMenuName) = mnuResearch.DropDownItems(i).Name Then
                        Dim menuItem As System.Windows.Forms.ToolStripMenuItem
                        menuItem = mnuResearch.DropDownItems(i)
                        menuItem.Enabled = True
                        Exit Sub
                    End If
                Next

                For i = 0 To mnuLinks.DropDownItems.Count - 1
                    If Trim(ParentMenuName) = mnuLinks.DropDownItems(i).Name Then
                        Dim menuItem As System.Windows.Forms.ToolStripMenuItem
                        menuItem = mnuLinks.DropDownItems(i)
                        menuItem.Enabled = True
                        Exit Sub
                    End If
                Next

                Dim iSub As Int16
                Dim sMenu As String
                Dim menu1 As System.Windows.Forms.ToolStripMenuItem
                Dim SubMenu As System.Windows.Forms.ToolStripMenuItem
                ' For a My Account item that has its own submenu, only the submenu's children are
                ' matched, not the item itself. Every My Account entry must be a
                ' ToolStripMenuItem; any other kind throws, and the Catch ends the search.
                For i = 0 To mnuMyAccount.DropDownItems.Count - 1
                    menu = mnuMyAccount.DropDownItems(i)
                    If menu.DropDownItems.Count > 0 Then
                        For iSub = 0 To menu.DropDownItems.Count - 1
                            If Trim(ParentMenuName) = menu.DropDownItems(iSub).Name Then
                                menu1 = menu.DropDownItems(iSub)
                                menu1.Enabled = True
                                Exit Sub
                            End If
                        Next
                    Else
                        If Trim(ParentMenuName) = mnuMyAccount.DropDownItems(i).Name Then
                            SubMenu = mnuMyAccount.DropDownItems(i)
                            SubMenu.Enabled = True
                            Exit Sub
                        End If
                    End If
                Next

            End If
            ' This is reached only when no menu item matched, because every match leaves through
            ' Exit Sub.
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Private Sub OpenReportWindow(ByVal TabOrder As Int16)
        Dim Isvisible As Boolean = False
        Try
            ' A locked terminal stops the method before any window is created or shown.
            If CheckTerminalLock() Then Exit Sub
            If fReports Is Nothing Then
                fReports = New frmReport
                fReports.MdiParent = Me
                Isvisible = True
            End If
            If fReports.WindowState = FormWindowState.Minimized Then fReports.WindowState = FormWindowState.Normal
            ' The saved bounds are applied only when the stored height is above 10.
            If g_ReportWin.Height > 10 Then
                fReports.pLeft = g_ReportWin.Left
                fReports.pTop = g_ReportWin.Top
                fReports.pWidth = g_ReportWin.Width
                fReports.pHeight = g_ReportWin.Height
            End If
            fReports.Show()
            fReports.Focus()
            ' For tab 8, index 7 is selected first and then index 8.
            If TabOrder = 8 Then fReports.TabCtrl.SelectedIndex = TabOrder - 1
            fReports.TabCtrl.SelectedIndex = TabOrder
            ' DoEvents lets the tab change and the Show finish before focus moves to the client
            ' code field. That move is skipped for client type 1.
            Application.DoEvents()
            If GlobalParam.iClientType <> 1 Then fReports.quavotraClientCode.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
