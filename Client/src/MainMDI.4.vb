' Runs the main MDI window: it confirms exit on close, records key presses, keeps a picture pinned
' to the indices strip, and updates the title, menus and open windows. Background callers
' (broadcast time, client-code changes, index quotes) are routed onto the UI thread through Invoke
' before any control is touched. The indices strip is built by SetIndices or
' objAddIndices_SetIndices from rows of (name, text) pairs whose names follow a "group-slot" key
' such as "99-1". updateIndiceStrip later finds labels by those keys, so both sides must use the
' same naming. SaveWindows gathers positions of open child windows and passes them to
' GroupHandler.
Imports Functions.MyFunc

Partial Public Class MainMDI
    Inherits System.Windows.Forms.Form

#Region "Declaration"

#Region "Controls"
#End Region
#End Region

#Region "Forms Event"
    ''' <summary>
    ''' Exit is only confirmed when an order request code is set; with a blank code the process ends
    ''' at once without a prompt. On Yes, ApplicationClose runs before End stops the process, and
    ''' any exception is logged and also ends the process.
    ''' </summary>
    Private Sub MainMDI_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Changed on 2009.05.19 For changes to improve application closing.  i.e. Logout/close application
        Dim sTempStr As String = ""
        If Trim(g_OrderRequestCode) = "" Then End
        Me.Cursor = Cursors.WaitCursor
        Try
            'Check if the client want to Exit Application
            If MsgBox("Do you want to exit", MsgBoxStyle.Information Or MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes Then
                'Close Application if Yes
                ApplicationClose(True)
                End
            Else
                ' Cancelling the event keeps the form, and so the session, open when the user
                ' answers No.
                e.Cancel = True
            End If
        Catch excp As Exception
            ErrorLog(excp.StackTrace, excp.ToString)
            End
        Finally
            ' Puts back the normal cursor once the handler returns, for example after a No answer.
            Me.Cursor = Cursors.Default
        End Try

    End Sub

#Region "Forms Key Down/Up"
    ''' <summary>
    ''' Copies the Ctrl state into the shared Control flag and stamps g_LastKPressTime with GetDate,
    ''' recording the latest keyboard activity; any error is ignored.
    ''' </summary>
    Private Sub MainMDI_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control = True Then
                'Check For CTRL + KEY and set some flags
                Control = True
            Else
                Control = False
            End If
            g_LastKPressTime = GetDate()
        Catch excp As Exception
        End Try
    End Sub
#End Region

#Region "Forms Resize"
    ''' <summary>
    ''' Pins PictureBox1 to the right end of the indices strip, 2 pixels in from the edge: a strip
    ''' width of 800 and a picture width of 40 give Left = 758.
    ''' </summary>
    Private Sub MainMDI_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            PictureBox1.Top = MyIndiceStrip.Top
            PictureBox1.Left = MyIndiceStrip.Width - PictureBox1.Width - 2
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "TS Label Click Event"
    ''' <summary>
    ''' Each status-label click handler here only shows frmMsg and swallows any exception, so a
    ''' failure does nothing visible.
    ''' </summary>
    Private Sub TSLblTCPIndicator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            frmMsg.Show()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub TSLblBcastIndicator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            frmMsg.Show()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub TSLblMsg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            frmMsg.Show()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub TSLblMsgSeRe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try 'if control is not found then  nothing
            frmMsg.Show()
        Catch ex As Exception
        End Try
    End Sub
#End Region

#End Region

#Region "Events Method For Controls"
    '*****************************************************************************************************************
    'A public method to show back cast receiving value in munTextTime
    '*****************************************************************************************************************
    Public Sub BcastReceiving(ByVal iTime As UInteger)
        Try

            ' Off the UI thread the method re-invokes itself through frmMDI with the same value,
            ' so the label is written only on the UI thread.
            If Me.InvokeRequired Then
                Dim d As New cbBcastReceiving(AddressOf BcastReceiving)
                frmMDI.Invoke(d, New Object() {iTime})

            Else

                ' A zero value leaves the displayed time unchanged.
                If iTime = 0 Then
                    Exit Sub
                End If
                ' The text comes from SecondsFrom6AMToDt, given the received value and the current
                ' date from GetDate.
                mnuTxtTime.Text = SecondsFrom6AMToDt(iTime, GetDate())
            End If
        Catch excp As Exception
            ErrorLog(excp.StackTrace, excp.ToString)
        End Try
    End Sub

    Public Sub ChangeManagerMapping(Optional ByVal ClientCode As String = "")
        Try

            ' Marshals the call to the UI thread through frmMDI, carrying the same client code.
            If Me.InvokeRequired Then
                Dim d As New dChangeManagerMapping(AddressOf ChangeManagerMapping)
                frmMDI.Invoke(d, New Object() {ClientCode})
            Else

                ' The title is refreshed before the early exits, so it reflects ClientCode even
                ' when that code is unchanged or blank.
                HeaderText(ClientCode)
                'We handle Own Client
                If ClientCode = g_ClientCode Then Exit Sub
                ' A blank code stops here after the title refresh, so g_ClientCode keeps its
                ' previous value.
                If ClientCode.Trim() = "" Then
                    Exit Sub
                End If
                ' The global code is stored before the windows are updated, so a later call with
                ' the same code exits at the equality check.
                g_ClientCode = ClientCode
                ' The reports window is reset for the new client: code shown, tab refreshed with
                ' -1, holdings rows emptied, the four cash and derivative totals and atbholding
                ' set to 0, and the margin grid cleared, so the previous client's figures don't
                ' remain.
                If fReports IsNot Nothing Then
                    fReports.quavotraClientCode.Text = ClientCode
                    fReports.RefreshSelTab(-1)
                    fReports.grHoldings.RowCount = 0
                    fReports.mlblCashLongHolding.Text = 0
                    fReports.mlblCashShortHolding.Text = 0
                    fReports.mlblDeriLongHolding.Text = 0
                    fReports.mlblDeriShortHolding.Text = 0
                    fReports.atbholding.Text = 0
                    fReports.MarginGridClear()
                End If
                If OrderFOOdinWin IsNot Nothing Then
                    ' Order windows take the new code only when RequestType is 0; any other
                    ' request type keeps its current code.
                    If OrderFOOdinWin.RequestType = 0 Then OrderFOOdinWin.quavotraClientCode.Text = ClientCode
                End If
                If objOdinBuySell IsNot Nothing Then
                    If objOdinBuySell.RequestType = 0 Then objOdinBuySell.quavotraClientCode.Text = ClientCode
                End If
                If objHaggingWin IsNot Nothing Then
                    objHaggingWin.ChangeClientCode(ClientCode)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Builds the main title from GlobalParam.iClientType and g_OrderRequestCode, mapping 5 to
    ''' Manager, 1 to Client, 15 to Super User and anything else to Dealer. For types above 3 a
    ''' non-empty client code is appended. Type 1 gets a fixed suffix instead, and a locked terminal
    ''' adds a lock notice last. Example: type 5 with code "C01" ends in "for Manager Code -
    ''' &lt;request code&gt; And  Client Code - C01".
    ''' </summary>
    Private Sub HeaderText(ByVal ClientCode As String)
        Try
            Dim iClienType As Int16 = GlobalParam.iClientType
            Dim sClientType As String = ""
            ' Marshals to the UI thread, since the title belongs to frmMDI.
            If Me.InvokeRequired Then
                Dim d As New dHeaderText(AddressOf HeaderText)
                frmMDI.Invoke(d, New Object() {ClientCode})
            Else
                sClientType = IIf(iClienType = 5, "Manager", _
                                     IIf(iClienType = 1, "Client", _
                                     IIf(iClienType = 15, "Super User", "Dealer")))
                frmMDI.Text = "BELDAVEX Trader Terminal " & My.Application.Info.Version.ToString() & " for " & sClientType & " Code - " & g_OrderRequestCode
                If (iClienType > 3) And (ClientCode <> "") Then
                    frmMDI.Text = frmMDI.Text + " And  Client Code - " + ClientCode
                ElseIf (iClienType = 1) Then
                    frmMDI.Text += " :: India Ellevex Ltd."
                End If
                If g_IsLock Then
                    frmMDI.Text += " :: Your terminal is locked"
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Removes alert rows whose Executed column is 1 from the first table of g_PriceAlertDS, then
    ''' writes the whole dataset back through MyXMLHandler. With no tables, nothing is removed or
    ''' written.
    ''' </summary>
    Public Sub UpdatePriceAlert()
        Try
            'remove All Alert which are executed
            If g_PriceAlertDS.Tables.Count > 0 Then
                ' Select returns a separate array, so rows can be removed from the table while the
                ' loop walks that array by index.
                Dim dr() As DataRow = g_PriceAlertDS.Tables(0).Select("Executed=1")
                For i As Integer = 0 To dr.GetUpperBound(0)
                    g_PriceAlertDS.Tables(0).Rows.Remove(dr(i))
                Next
                MyXMLHandler.WriteInPriceAlert(g_PriceAlertDS)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Each MarketWatch child is wrapped in a MarketWatchWindow and collected. For market depth and
    ''' chart children, positions are captured through modWindows and ShouldOpen is set to False.
    ''' Names are compared case-insensitively by upper-casing both sides. The fixed position records
    ''' are then appended under the current request code, and both lists go to GroupHandler.
    ''' </summary>
    Public Sub SaveWindows()
        Dim ListOfMW As New ArrayList()
        Dim tempFOrm As Form
        Dim Mw As MarketWatch
        Dim objMWWindow As Object
        Try
            For Each tempFOrm In MdiChildren
                If tempFOrm.Name.ToUpper = "MarketWatch".ToUpper Then
                    objMWWindow = New MarketWatchWindow
                    Mw = tempFOrm
                    objMWWindow.CraeteMyObject(Mw)
                    ListOfMW.Add(objMWWindow)
                ElseIf tempFOrm.Name.ToUpper = "frmMarketDepth".ToUpper Then
                    modWindows.MarketDepthPosition(True)
                    g_marketDepthPos.ShouldOpen = False
                ElseIf tempFOrm.Name.ToUpper = "frmchart".ToUpper Then
                    modWindows.CharPosition(True)
                    g_ChartPos.ShouldOpen = False
                End If
            Next
            g_SaveAllOtherWindowPos.ClientCode = g_OrderRequestCode
            ' Add appends to whatever ArrLitOfWindow already holds, so each call adds these nine
            ' records to the same list.
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_marketDepthPos)
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_ChartPos)
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_OrderWindowPos)
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_marketAnalyser)
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_MessageWin)
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_ReportWin)
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_PriceAlertWin)
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_GroupExplorWin)
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_IndicesWin)
            ' Lets pending UI messages run before the collected positions are handed to
            ' GroupHandler.
            Application.DoEvents()
            GroupHandler.setOtherWinPosition(g_SaveAllOtherWindowPos)
            GroupHandler.setMWPosition(ListOfMW)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Enables or disables every top-level menu except mnuFile and mnuHelp, and their direct
    ''' menu-item children except mnuBind, plus mnuDownloadMasters. Separators and other item types
    ''' fail the exact-type check and are skipped, and submenus below the first level are not
    ''' touched. ObjMenu and ObjMenuItm are created only to supply the type for that comparison.
    ''' </summary>
    Public Sub MDIMenuStatus(ByVal Status As Boolean)
        Dim ObjMenu As New ToolStripMenuItem
        Dim ObjMenuItm As New ToolStripMenuItem
        Dim objSenderMnu As Object
        Dim i As Integer
        Try
            For Each objSenderMnu In MenuStrip.Items
                If objSenderMnu.GetType Is ObjMenu.GetType Then
                    ObjMenu = objSenderMnu
                    If Not (ObjMenu.Name.ToUpper = "mnuFile".ToUpper Or ObjMenu.Name.ToUpper = "mnuHelp".ToUpper) Then
                        ObjMenu.Enabled = Status
                        For i = 0 To ObjMenu.DropDownItems.Count - 1
                            If ObjMenu.DropDownItems(i).GetType Is ObjMenuItm.GetType Then
                                ObjMenuItm = ObjMenu.DropDownItems(i)
                                If ObjMenuItm.Name.ToUpper <> "mnuBind".ToUpper Then
                                    ObjMenuItm.Enabled = Status
                                End If
                            End If
                        Next
                    End If
                End If
            Next
            mnuDownloadMasters.Enabled = Status

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

#Region "Indices"

    ''' <summary>
    ''' Builds the strip's labels from GroupHandler.GetIndices, a two-column array of (name, text)
    ''' whose name is "group-slot". A label is added per row, with two separators whenever the group
    ''' number changes from the row before.
    ''' </summary>
    Private Sub SetIndices()
        Dim i As Short
        Dim temp() As String
        Dim prevID As Integer = -1
        Dim indices As String(,)
        Dim iLabel As ToolStripLabel
        ' This font is used only for the initial labels; UpdateIndicesFont later replaces it with
        ' GeneralSetting.IndiceFont.
        Dim ifont As Object = New Font("Arial", 9, FontStyle.Bold Or FontStyle.Regular, GraphicsUnit.Point)
        Try
            indices = GroupHandler.GetIndices
            ' With an empty array, the built-in defaults in the Else branch are used instead.
            If indices.GetUpperBound(0) >= 0 Then
                For i = 0 To indices.GetUpperBound(0)
                    iLabel = New ToolStripLabel()
                    iLabel.Name = indices(i, 0)
                    ' A Nothing name ends the build at that row, leaving the labels added so far.
                    If indices(i, 0) Is Nothing Then Exit Sub
                    temp = Split(indices(i, 0), "-")
                    ' prevID starts at -1, so no separators come before the first group.
                    If prevID > -1 And prevID <> CInt(temp(0)) Then
                        Dim Separator1 As ToolStripSeparator = New ToolStripSeparator()
                        Dim Separator2 As ToolStripSeparator = New ToolStripSeparator()
                        MyIndiceStrip.Items.Add(Separator1)
                        MyIndiceStrip.Items.Add(Separator2)
                    End If
                    prevID = CInt(temp(0))
                    If IsNumeric(indices(i, 1)) Then
                        ' Numeric text is shown with two decimals, for example "17500.5" becomes
                        ' "17500.50".
                        iLabel.Text = Format(CDbl(indices(i, 1)), "##.00")
                    Else
                        iLabel.Text = indices(i, 1)
                    End If

                    iLabel.Font = ifont
                    MyIndiceStrip.Items.Add(iLabel)
                Next
            Else
                ' Defaults form two groups, 0 and 99, with three labels each. Separators go before
                ' index 3, "99-0", the first label of the second group.
                Dim defaultIndices(,) As String = {{"0-0", "SP CNX Nifty"}, {"0-1", "0"}, {"0-2", "0"}, {"99-0", "Sensex"}, {"99-1", "0"}, {"99-2", "0"}}
                For i = 0 To defaultIndices.GetUpperBound(0)
                    iLabel = New ToolStripLabel()
                    iLabel.Name = defaultIndices(i, 0)
                    If i = 3 Then
                        Dim Separator1 As ToolStripSeparator = New ToolStripSeparator()
                        Dim Separator2 As ToolStripSeparator = New ToolStripSeparator()
                        MyIndiceStrip.Items.Add(Separator1)
                        MyIndiceStrip.Items.Add(Separator2)
                    End If
                    If IsNumeric(defaultIndices(i, 1)) Then
                        iLabel.Text = Format(CDbl(defaultIndices(i, 1)), "##.00")
                    Else
                        iLabel.Text = defaultIndices(i, 1)
                    End If

                    iLabel.Font = ifont
                    MyIndiceStrip.Items.Add(iLabel)
                Next
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Applies GeneralSetting.IndiceFont to every label, lets the strip auto-size once to measure
    ''' the new height, then fixes it at that height minus 5; a measured 30 becomes 25.
    ''' </summary>
    Public Sub UpdateIndicesFont()
        Dim i, t As Integer
        Try
            For i = 0 To MyIndiceStrip.Items.Count - 1
                If MyIndiceStrip.Items(i).GetType Is GetType(ToolStripLabel) Then
                    MyIndiceStrip.Items(i).Font = GeneralSetting.IndiceFont
                End If
            Next
            MyIndiceStrip.AutoSize = True
            t = MyIndiceStrip.Height
            ' Processes pending messages before auto-sizing is turned off and the reduced height
            ' is set.
            Application.DoEvents()
            MyIndiceStrip.AutoSize = False
            MyIndiceStrip.Height = t - 5
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    Public Sub UpdateIndices(ByVal objIndiceData As IndicesData)
        Try
            ' Marshals the update onto the UI thread with the same data object.
            If Me.InvokeRequired Then
                Dim d As New cbUpdateIndices(AddressOf UpdateIndices)
                Me.Invoke(d, New Object() {objIndiceData})
            Else
                With objIndiceData
                    ' ID 8 is renamed 99 to match label names such as "99-1"; updateIndiceStrip
                    ' maps 99 back to slot 8 for BIndex.
                    If .IndicesID = 8 Then .IndicesID = 99
                    updateIndiceStrip(.IndexValue, .Change, .PChange, .IndicesID)
                End With
            End If
        Catch excp As Exception
            ErrorLog(excp.StackTrace, excp.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Finds the label named "&lt;id&gt;-1" and writes the new value, coloured by direction against
    ''' its old text: one colour when the value fell, another when it rose or held. Labels
    ''' "&lt;id&gt;-2" and "&lt;id&gt;-3", when present, get the change and percent change. Then the
    ''' matching BIndex entry is updated.
    ''' </summary>
    Private Sub updateIndiceStrip(ByVal IndexValue As Double, ByVal Change As Double, ByVal ChangePer As Double, ByVal IndiceID As Short)
        Dim OldVal As Double
        Dim temp As String
        Dim TLabel As New ToolStripLabel
        Try
            temp = IndexValue
            For Each itm As Object In MyIndiceStrip.Items
                If itm.GetType Is TLabel.GetType Then
                    If itm.Name = IndiceID & "-1" Then
                        OldVal = itm.Text
                        itm.Text = Format(CType(temp, Double), "#0.00")
                        If OldVal > temp Then
                            itm.ForeColor = Color.FromArgb(255, 183, 5, 5)
                        Else
                            itm.ForeColor = Color.FromArgb(255, 1, 171, 13)
                        End If
                        If MyIndiceStrip.Items.ContainsKey(IndiceID & "-2") Then
                            MyIndiceStrip.Items(IndiceID & "-2").Text = Format(Change, "#0.00")
                        End If
                        If MyIndiceStrip.Items.ContainsKey(IndiceID & "-3") Then
                            ' The % format multiplies by 100, so a ChangePer of 0.0125 shows as
                            ' "1.25%".
                            MyIndiceStrip.Items(IndiceID & "-3").Text = Format(ChangePer, "#0.00%")
                        End If
                    End If
                End If
            Next
            Dim mIndex As Short
            ' ID 99 goes back to slot 8; IDs of 9 and above update only the strip, not BIndex.
            mIndex = IIf(IndiceID = 99, 8, IndiceID)
            If mIndex >= 9 Then Exit Sub 'when index is greater then Gindices  we will onely update market Strip

            ' UPDownFlag is 0 when the new value is not below the stored one, and 1 when it fell.
            BIndex(mIndex).UPDownFlag = IIf(BIndex(mIndex).IndexValue <= IndexValue, 0, 1)
            BIndex(mIndex).IndexValue = IndexValue
            BIndex(mIndex).Change = Change
            BIndex(mIndex).PChange = ChangePer


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Add Selected Indices screen"
    ''' <summary>
    ''' Rebuilds the strip from the add-indices screen's selection: clears all items, then adds a
    ''' label for each non-null row, with a Nothing text shown as "". A key ending in "-0" after the
    ''' first row starts a new group preceded by two separators. Height is then adjusted as in
    ''' UpdateIndicesFont.
    ''' </summary>
    Private Sub objAddIndices_SetIndices(ByVal Indices(,) As String) Handles objAddIndices.SetIndices
        Dim IndexChanged As Boolean = False
        Dim iLabel As ToolStripLabel
        Try
            MyIndiceStrip.Items.Clear()
            For i As Integer = 0 To Indices.GetUpperBound(0)
                If Indices(i, 0) IsNot Nothing Then
                    If Indices(i, 0).EndsWith("-0") And i > 0 Then
                        Dim Separator1 As ToolStripSeparator = New ToolStripSeparator()
                        Dim Separator2 As ToolStripSeparator = New ToolStripSeparator()
                        MyIndiceStrip.Items.Add(Separator1)
                        MyIndiceStrip.Items.Add(Separator2)
                    End If
                    iLabel = New ToolStripLabel()
                    iLabel.Name = Indices(i, 0)
                    iLabel.Text = IIf(Indices(i, 1) Is Nothing, "", Indices(i, 1))
                    iLabel.Font = GeneralSetting.IndiceFont
                    MyIndiceStrip.Items.Add(iLabel)
                End If
            Next
            MyIndiceStrip.AutoSize = True
            Dim t As Integer = MyIndiceStrip.Height
            Application.DoEvents()
            MyIndiceStrip.AutoSize = False
            MyIndiceStrip.Height = t - 5
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    Private Sub objAddIndices_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles objAddIndices.Disposed
        Try
            ' Drops the reference once the add-indices screen is disposed, so the field no longer
            ' points at a disposed form.
            objAddIndices = Nothing
        Catch ex As Exception
        End Try
    End Sub
#End Region

End Class
