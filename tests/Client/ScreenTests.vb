' What Client puts on screen under Mono: its message board and confirmations box (RichTextBox),
' a grid set up by its GridSetting (the action watch), the scrip picker of Charts > Historical and a
' market watch reopened as a login reopens it.
Partial Public Class ClientTests

    <Fact>
    Public Sub MessagesAndActionWatchShowOnScreen()
        If frmMDI Is Nothing Then frmMDI = New MainMDI
        frmMsg = New frmMessages
        frmMDI.Show()
        Dim msgs() As String = {"CLIENT1 your order to BUY INFY 5 at 1521.40 is confirmed", "CLIENT1 your order to SELL TCS 3 at 3990.90 is confirmed", "CLIENT1 your order to SELL TCS 100 is rejected: Insufficient holding"}
        For Each m As String In msgs
            frmMsg.ConfirmationsMess(m, False, False)
        Next
        For i As Integer = 0 To 2
            Assert.EndsWith(msgs(2 - i), frmMsg.rtxtConfirmation.Lines(i))
        Next
        ' The board, newest first, keeps its last lines once it holds more than eight, each whole.
        Dim board As New List(Of String)
        For k As Integer = 1 To 12
            board.Insert(0, If(k > 9, msgs(k - 10), "CLIENT1 your order " & k & " is pending"))
            frmMDI.Write2MsgBoard(board(0), True, 0, "CLIENT1")
        Next
        Dim lines() As String = frmMDI.rtxtOrderMess.Lines
        For i As Integer = 0 To lines.Length - 2
            Assert.EndsWith(board(i), lines(i))
        Next
        Assert.Equal("", lines.Last)

        Dim dt As New DataTable("ScripMaster")
        For Each c As String In {"ScripCode", "Exch", "ExchType", "Name"}
            dt.Columns.Add(c)
        Next
        dt.Rows.Add("1594", "N", "C", "INFY")
        Module1.g_DSScripMaster = New DataSet
        Module1.g_DSScripMaster.Tables.Add(dt)
        GenSetting(1)
        Dim aw As New frmActionWatch With {.MdiParent = frmMDI}
        aw.Show()
        aw.UpdateActionWatch(1594, 1521.0, "New High", Now)
        Assert.True(Ink(aw.grActionWatch, aw.grActionWatch.Columns(frmActionWatch.cSYMBOL).Index, 0) > 0)
        aw.Close()
    End Sub

    ' Share of the screen over a window's client area in the window's background colour, once the
    ' windows have drawn.
    Private Shared Function OnScreen(ByVal f As Form) As Double
        Dim dtDrawn As Date = Now.AddSeconds(1)
        Pump(Function() Now > dtDrawn)
        Dim r As Rectangle = f.RectangleToScreen(f.ClientRectangle)
        Dim bmp As New Bitmap(r.Width, r.Height)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.CopyFromScreen(r.Location, Point.Empty, r.Size)
        End Using
        Dim n As Integer = 0
        For x As Integer = 0 To r.Width - 1 Step 4
            For y As Integer = 0 To r.Height - 1 Step 4
                If bmp.GetPixel(x, y).ToArgb = f.BackColor.ToArgb Then n += 1
            Next
        Next
        Return n / (((r.Width + 3) \ 4) * ((r.Height + 3) \ 4))
    End Function

    ' Charts > Historical a second time, after OK on the picker and back in the watch: the picker
    ' shows over the watch as it did the first time.
    <Fact>
    Public Sub HistoricalPickerShowsOverTheWatchAgain()
        If frmMDI Is Nothing Then frmMDI = New MainMDI
        frmMsg = New frmMessages
        frmMDI.Show()
        InfyMaster()
        Dim mw As New MarketWatch With {.MdiParent = frmMDI}
        mw.Show()
        Dim historical As Action = Sub() GetType(MainMDI).GetMethod("mnuHistoricalChart_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frmMDI, {Nothing, EventArgs.Empty})
        historical()
        Dim picker As frmNewScrip = frmMDI.MdiChildren.OfType(Of frmNewScrip).Single
        Dim dFirst As Double = OnScreen(picker)
        Raise(Named(picker, "cmdOk"), "OnClick")
        mw.Activate()
        historical()
        Assert.True(dFirst > 0.2, dFirst.ToString)
        Assert.Equal(dFirst, OnScreen(picker), 2)
    End Sub

    ' Charts > Historical leaves the master as it was: saved afterwards (as the login saves it), every column is written.
    <Fact>
    Public Sub ScripMasterKeepsItsColumnsAfterThePicker()
        frmMDI = New MainMDI
        frmMsg = New frmMessages
        frmMDI.Show()
        InfyMaster()
        GetType(MainMDI).GetMethod("mnuHistoricalChart_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frmMDI, {Nothing, EventArgs.Empty})
        Dim saved As New DataSet
        saved.ReadXml(New IO.StringReader(g_DSScripMaster.GetXml))
        Assert.Equal(11, saved.Tables(0).Columns.Count)
    End Sub

    ' The scrip picker of Charts > Historical, over the masters Client downloads from the stand-in.
    Private Function HistoricalPicker() As frmNewScrip
        Dim sUrl As String = StartBroker()
        WebSerMethod.WebRefTTAdv = New JalriMex.Service With {.Url = sUrl}
        LoadMasters(sUrl)
        frmMDI = New MainMDI
        frmMsg = New frmMessages
        frmMDI.Show()
        GetType(MainMDI).GetMethod("mnuHistoricalChart_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frmMDI, {Nothing, EventArgs.Empty})
        Return frmMDI.MdiChildren.OfType(Of frmNewScrip).Single
    End Function

    ' That picker's Name box finds TCS by its full name (TATA CONSULTANCY SERV LT).
    <Fact>
    Public Sub PickerNameBoxFindsAScripByItsFullName()
        Dim picker As frmNewScrip = HistoricalPicker()
        Type(Named(picker, "quavotraCompName"), "TATA")
        Dim grid As DataGridView = CType(Named(picker, "Grid1"), DataGridView)
        Assert.Equal("TCS", CType(grid.SelectedRows(0).DataBoundItem, DataRowView)("Name"))
        Raise(Named(picker, "btnCancel"), "OnClick")
    End Sub

    ' ... and Enter in the Name box ticks the scrip the box found, not the grid's first row; a name that matches
    ' nothing, then Enter, ticks nothing.
    <Fact>
    Public Sub PickerEnterTicksTheScripTheNameBoxFound()
        Dim picker As frmNewScrip = HistoricalPicker()
        Dim box As Control = Named(picker, "quavotraCompName")
        Dim grid As DataGridView = CType(Named(picker, "Grid1"), DataGridView)
        Dim ticked As New List(Of String)
        For Each sName As String In {"REL", "XYZ"}
            box.Text = ""
            Type(box, sName)
            GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(box, {New KeyEventArgs(Keys.Enter)})
            ticked.Add(String.Join(",", grid.Rows.Cast(Of DataGridViewRow).Where(Function(r) CBool(If(r.Cells(0).Value, False))).Select(Function(r) CType(r.DataBoundItem, DataRowView)("Name"))))
        Next
        Raise(Named(picker, "btnCancel"), "OnClick")
        Assert.Equal({"RELIANCE", "RELIANCE"}, ticked)
    End Sub

    ' The order window on Mutual Fund, then Equity, Futures, Commodity or Currency: the fund's panel goes, so it
    ' no longer covers the panel of the segment chosen.
    <Fact>
    Public Sub OrderWindowHidesTheFundPanelForTheNextSegment()
        If frmMDI Is Nothing Then frmMDI = New MainMDI
        frmMsg = New frmMessages
        frmMDI.Show()
        g_ClientCode = "CLIENT1" : g_OrderRequestCode = "CLIENT1"
        Dim f As New GlobalBuySell With {.MdiParent = frmMDI}
        f.Show()
        Dim segment As ComboBox = CType(Named(f, "ExchType"), ComboBox)
        Dim shown As New List(Of Boolean)
        For Each i As Integer In {0, 1, 3, 4}
            segment.SelectedIndex = 5
            segment.SelectedIndex = i
            shown.Add(Named(f, "PanelMF").Visible)
        Next
        f.Dispose()
        Assert.Equal({False, False, False, False}, shown)
    End Sub

    ' CLIENT1's new watch of INFY, at the height given.
    Private Function InfyWatch(ByVal iHeight As Integer) As MarketWatch
        InfyMaster()
        g_ClientCode = "CLIENT1" : g_OrderRequestCode = "CLIENT1"
        frmMDI = New MainMDI
        frmMsg = New frmMessages
        frmMDI.Show()
        Dim mw As New MarketWatch With {.MdiParent = frmMDI}
        mw.Show()
        mw.PopulateDefaultGrid("N,C,1594")
        mw.Height = iHeight
        Return mw
    End Function

    ' The watch saved, closed and opened again from what was saved, as a logout and login do.
    Private Function Reopened(ByVal mw As MarketWatch) As MarketWatch
        Dim saved As New MarketWatchWindow
        saved.CraeteMyObject(mw)
        StopChart(mw)
        mw.Close()
        mw = New MarketWatch With {.MdiParent = frmMDI}
        mw.Show()
        saved.SetMaketWatch(mw)
        Return mw
    End Function

    ' Stops the pane's chart worker, which left running at exit holds the test host in a message box.
    Private Shared Sub StopChart(ByVal mw As MarketWatch)
        mw.CtlChart1.GetType.GetField("StopDeQueing", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(mw.CtlChart1, True)
    End Sub

    ' A watch with its detail pane out, saved and reopened twice (as each logout and login does), keeps its height;
    ' maximized, its grid shows and its Buy/Sell strip and pane keep their room; restored, grid, strip and pane are as
    ' before. Each pane's chart worker is stopped before its watch closes, and the checks come after (a worker left
    ' running at exit holds the test host in a message box).
    <Fact>
    Public Sub ReopenedWatchKeepsItsHeight()
        ' sized as a user leaves it: a watch just opened keeps Mono's first layout, its strip below its bottom edge
        Dim mw As MarketWatch = InfyWatch(600)
        mw.Grid.Select(1, 0)
        mw.ShowScripDetail(True)
        Dim heights As New List(Of Integer) From {mw.Height}
        For i As Integer = 1 To 2
            mw = Reopened(mw)
            heights.Add(mw.Height)
        Next
        ' the room below the strip, the pane's, as the watch has it unmaximized
        Dim iPane As Integer = mw.ClientSize.Height - mw.Panel1.Bottom
        Dim iBefore() As Integer = {mw.Height, mw.Grid.Height, mw.Panel1.Top, mw.Panel3.Height}
        mw.WindowState = FormWindowState.Maximized
        Dim dtLaidOut As Date = Now.AddSeconds(1)
        Pump(Function() Now > dtLaidOut)
        Dim iGrid As Integer = mw.Grid.Height, iBelow As Integer = mw.ClientSize.Height - mw.Panel1.Bottom
        mw.WindowState = FormWindowState.Normal
        dtLaidOut = Now.AddSeconds(1)
        Pump(Function() Now > dtLaidOut)
        Dim iRestored() As Integer = {mw.Height, mw.Grid.Height, mw.Panel1.Top, mw.Panel3.Height}
        StopChart(mw)
        mw.Close()
        Assert.Equal(Enumerable.Repeat(heights(0), 3), heights)
        Assert.True(iGrid > 0, iGrid.ToString)
        Assert.Equal(iPane, iBelow)
        Assert.Equal(iBefore, iRestored)
    End Sub

    ' A watch saved with its pane in reopens (the pane out, as a login opens it) 314 px taller with its grid whole;
    ' sized shorter to within 150 px of its Buy/Sell strip (as Mono sizes it when a drag ends), it collapses its pane
    ' and is back at its saved height.
    <Fact>
    Public Sub CollapsedWatchReopensWholeAndCollapsesOnADragToItsStrip()
        Dim mw As MarketWatch = InfyWatch(354)
        Dim iGrid As Integer = mw.Grid.Height
        mw = Reopened(mw)
        Dim iReopened() As Integer = {mw.Height, mw.Grid.Height}
        mw.Height = mw.Panel1.Bottom + 100
        Dim bExtended As Boolean = mw.IsExtended, iDragged As Integer = mw.Height
        StopChart(mw)
        mw.Close()
        Assert.Equal({354 + 314, iGrid}, iReopened)
        Assert.False(bExtended)
        Assert.Equal(354, iDragged)
    End Sub

    ' A watch saved as INFY, two codes no longer in the master, then TCS reopens with INFY's % change from its cached
    ' close (1521 on 1500: 1.4) and its codes in row order (as its delete and save read them).
    <Fact>
    Public Sub ReopenedWatchShowsThePerCentChangeAndKeepsItsCodesInRowOrder()
        Dim mw As MarketWatch = InfyWatch(354)
        g_DSScripMaster.Tables(0).Rows.Add("11536", "A", "N", "C", "", "TCS", "TATA CONSULTANCY SERV LT", "EQ", "", 0, 1)
        Dim i As Integer = alBCastScripCodes.IndexOf("1594NC")
        If i < 0 Then alBCastScripCodes.Add("1594NC") : alBCastdata.Add(Nothing) : i = alBCastdata.Count - 1
        alBCastdata(i) = New BcastData With {.Token = 1594, .Exch = "N"c, .ExchType = "C"c, .LastRate = 1521, .Close = 1500}
        Dim saved As New MarketWatchWindow
        saved.CraeteMyObject(mw)
        GetType(MarketWatchWindow).GetField("sScripCode", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(saved, "1594,998,999,11536")
        StopChart(mw)
        mw.Close()
        mw = New MarketWatch With {.MdiParent = frmMDI}
        mw.Show()
        saved.SetMaketWatch(mw)
        Dim dChg As Double = CDbl(mw.Grid.Rows(1)(MarketWatch.cPCHG))
        Dim rows As List(Of String) = Enumerable.Range(1, mw.Grid.Rows.Count - 1).Select(Function(r) CStr(mw.Grid.Rows(r)("Token"))).ToList
        Dim codes As List(Of String) = mw.m_ScripCodes1.Cast(Of String).ToList
        StopChart(mw)
        mw.Close()
        Assert.Equal(1.4, dChg, 2)
        Assert.Equal({"1594", "11536"}, rows)
        Assert.Equal(rows, codes)
    End Sub
End Class
