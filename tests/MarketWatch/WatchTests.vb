' Tests of market-watch windows that run the application's own menu and event handlers by name,
' then check the rows, titles, columns and windows that result. Most tests open a fresh watch with
' NewWatch, add scrips as "code|exch|type" strings, select a grid row and click a handler. A
' dialog that the handler opens is answered by a callback registered beforehand with Answer.
' Several tests swap shared state, such as scrip master rows, the spread master dataset or the
' group XML paths, and put it back in a Finally block.
Imports System.IO

' Market-watch jobs through the program's own handlers.
Public Class WatchTests

    ''' <summary>
    ''' xUnit builds a new instance for each fact, so this runs before every test: it checks that
    ''' the shared world directory exists and empties g_ErrorLog25, so that the NoErrors at a test's
    ''' end sees only that test's errors.
    ''' </summary>
    Public Sub New()
        Assert.NotNull(World.Dir)
        g_ErrorLog25.Clear()
    End Sub

    <Fact>
    Public Sub NewWatchOpensEmptyWithDefaultColumns()
        Dim mw As MarketWatch = NewWatch()
        Assert.Equal("Market Watch ::  :: [0 Scrips] ", mw.Text)
        Assert.True(Grid(mw).Cols(MarketWatch.cSYMBOL).Visible)
        NoErrors()
    End Sub

    <Fact>
    Public Sub AddedScripsShowFromTheMaster()
        Dim mw As MarketWatch = NewWatch()
        mw.objAddScrip1_AddScrip(Scrips("1594|N|C", "35001|N|D"))
        ' The future's expected name is read from the broker's master, so the test does not depend
        ' on how that name is spelled.
        Assert.Equal({"INFY", CStr(BrokerServer.Program.Data.FindScrip("N", "D", 35001)("Name"))}, Rows(mw).ToArray)
        Assert.Equal("Market Watch ::  :: [2 Scrips] ", mw.Text)
        NoErrors()
    End Sub

    <Fact>
    Public Sub OptionChainOpensTheContractsOfTheSymbol()
        Dim mw As MarketWatch = NewWatch()
        mw.objAddScrip1_AddScrip(Scrips("1594|N|C"))
        Grid(mw).Select(1, 5)
        ' The new row copies the row of 35001 field for field and differs only in code and name.
        ' Since only 36001 shows in the chain, the chain must pick contracts by a name that starts
        ' with the selected symbol.
        Dim r As DataRow = g_DSScripMaster.Tables(0).NewRow
        r.ItemArray = g_DSScripMaster.Tables(0).Select("ScripCode=35001")(0).ItemArray
        r("ScripCode") = 36001 : r("Name") = "INFY 24 Dec 2026"
        g_DSScripMaster.Tables(0).Rows.Add(r)
        Try
            Click(mw, "mnuOptionChain_Click")
        Finally
            ' This removes the row added above, provided the click added no rows of its own. The
            ' Finally keeps the shared master as it was even if the click throws.
            g_DSScripMaster.Tables(0).Rows.RemoveAt(g_DSScripMaster.Tables(0).Rows.Count - 1)
        End Try
        ' The chain opens as another MarketWatch child; the test takes it to be the last one in
        ' MdiChildren.
        Dim chain As MarketWatch = frmMDI.MdiChildren.OfType(Of MarketWatch).Last
        Assert.Equal({"INFY 24 Dec 2026"}, Rows(chain).ToArray)
        Assert.Equal("36001", CStr(Grid(chain).Rows(1)(MarketWatch.cTOKEN)))
        NoErrors()
    End Sub

    <Fact>
    Public Sub RemoveTakesTheSelectedRow()
        Dim mw As MarketWatch = NewWatch()
        mw.objAddScrip1_AddScrip(Scrips("1594|N|C", "2885|N|C", "11536|N|C"))
        ' Row 2 is the second scrip, so the first and third remain.
        Grid(mw).Select(2, 5)
                Click(mw, "mnuRemoveScrip_Click")
        Assert.Equal({"INFY", "TCS"}, Rows(mw).ToArray)
        NoErrors()
    End Sub

    <Fact>
    Public Sub SavedGroupLoadsIntoAnotherWatch()
        ' The clock's ticks modulo 1,000,000 give a name such as "G123456", so a rerun is unlikely
        ' to meet a group already saved.
        Dim sGroup As String = "G" & Now.Ticks Mod 1000000
        Dim mw As MarketWatch = NewWatch()
        mw.objAddScrip1_AddScrip(Scrips("2885|N|C", "500209|B|C"))
        ' The answer is registered before the click because the group-name dialog opens inside
        ' mnuSaveToGroup_Click.
        Answer(Sub(f)
                   Prop(f, "quavotraGroupName").Text = sGroup
                   Press("OK")(f)
               End Sub)
        Click(mw, "mnuSaveToGroup_Click")
        Assert.Equal("Market Watch :: " & sGroup & " :: [2 Scrips]", mw.Text)

        Dim mw2 As MarketWatch = NewWatch()
        ' The explorer's user groups are keyed by name; double-clicking the selected node loads
        ' that group into mw2.
        Answer(Sub(f)
                   Dim tv As TreeView = Prop(f, "TV1")
                   tv.SelectedNode = tv.Nodes("User Defined").Nodes(sGroup)
                   Run(f, "TV1_DoubleClick", tv, EventArgs.Empty)
               End Sub)
        Run(mw2, "mnuLoadNewGroup_Click", Prop(mw2, "mnuLoadNewGroup"), EventArgs.Empty)
        ' The rows are sorted because the order the group loads in is not part of the check.
        Assert.Equal({"INFY", "RELIANCE"}, Rows(mw2).OrderBy(Function(s) s).ToArray)
        Assert.True(frmMDI.Enabled, "the main window takes input again after the group explorer")
        NoErrors()
    End Sub

    ' A saved watch holding one spread scrip reopens with it, named from the spread master.
    <Fact>
    Public Sub SavedWatchReopensWithItsSpreadScrip()
        ' The shared spread master is kept here so the Finally can put it back.
        Dim before As DataSet = g_DSSpreadScripMaster
        g_DSSpreadScripMaster = New DataSet
        g_DSSpreadScripMaster.Tables.Add("SpreadScripMaster")
        ' Columns added by name alone hold strings, so every value below is text.
        For Each c As String In {"ScripCode", "Exch", "ExchType", "Symbol", "Expiry", "Series1", "Instrument"}
            g_DSSpreadScripMaster.Tables(0).Columns.Add(c)
        Next
        ' The expected row name "NIFTY 26Dec2026" is this row's Symbol, a space and its Expiry.
        g_DSSpreadScripMaster.Tables(0).Rows.Add("5001", "N", "P", "NIFTY", "26Dec2026", "", "FUTIDX")
        Try
            Dim saved As New MarketWatchWindow
            saved.CraeteMyObject(NewWatch())
            ' The saved set is a comma-separated list of "code|exch|type" entries: one equity
            ' scrip and the spread row above.
            saved.ScripCodesSet = "1594|N|C,5001|N|P"
            Dim mw As MarketWatch = NewWatch()
            saved.SetMaketWatch(mw)
            Assert.Equal({"INFY", "NIFTY 26Dec2026"}, Rows(mw).ToArray)
            ' Row 2 is the spread scrip, whose instrument comes from the spread row's Instrument
            ' column.
            Assert.Equal("FUTIDX", CStr(Grid(mw).Rows(2)(MarketWatch.cINSTRUMENT)))
        Finally
            g_DSSpreadScripMaster = before
        End Try
        NoErrors()
    End Sub

    <Fact>
    Public Sub GroupsSavedOverSessionsAreListedOnceAndLoad()
        Dim login As Object = Win("frmLogin")
        ' These two private fields of XMLHandler hold the paths of the user's group files; their
        ' values are kept so the Finally can restore them.
        Dim files() As Reflection.FieldInfo = {"FUserDefineGroupMaster", "FUserDefineGroupDetails"}.Select(Function(n) GetType(XMLHandler).GetField(n, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)).ToArray
        Dim before() As Object = files.Select(Function(f) f.GetValue(MyXMLHandler)).ToArray
        Dim save As Action(Of String, String) = Sub(g, scrip)
                                                    Dim mw As MarketWatch = NewWatch()
                                                    mw.objAddScrip1_AddScrip(Scrips(scrip))
                                                    Answer(Sub(f)
                                                               Prop(f, "quavotraGroupName").Text = g
                                                               Press("OK")(f)
                                                           End Sub)
                                                    Click(mw, "mnuSaveToGroup_Click")
                                                End Sub
        Try
            For Each f As Reflection.FieldInfo In files ' a user with no groups yet on a machine with no predefined ones
                ' Fresh file names built from the clock and the field name start this test with no
                ' saved user groups.
                f.SetValue(MyXMLHandler, IO.Path.Combine(World.Dir, "S" & Now.Ticks & f.Name & ".xml"))
            Next
            ' Running Create_DS_Group between the saves stands for separate logins, so the groups
            ' are saved across three sessions: three, then one, then none.
            Run(login, "Create_DS_Group") ' the first login reads the saved groups
            For Each g As String In {"SA", "SB", "SC"}
                save(g, "1594|N|C")
            Next
            Run(login, "Create_DS_Group") ' a new login
            save("SD", "11536|N|C")
            Run(login, "Create_DS_Group") ' the next one
            Dim mw2 As MarketWatch = NewWatch()
            Dim listed As String = Nothing
            Answer(Sub(f)
                       Dim tv As TreeView = Prop(f, "TV1")
                       listed = String.Join(",", tv.Nodes("User Defined").Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
                       tv.SelectedNode = tv.Nodes("User Defined").Nodes("SD")
                       ' When the node is missing, the explorer is closed without loading
                       ' anything, and the asserts below then report what was listed.
                       If tv.SelectedNode Is Nothing Then f.Close() Else Run(f, "TV1_DoubleClick", tv, EventArgs.Empty)
                   End Sub)
            Run(mw2, "mnuLoadNewGroup_Click", Prop(mw2, "mnuLoadNewGroup"), EventArgs.Empty)
            ' Each of the four groups must be listed exactly once, in the order it was saved.
            Assert.Equal("SA,SB,SC,SD", listed)
            Assert.Equal({"TCS"}, Rows(mw2).ToArray)
        Finally
            ' Both paths are restored and the groups read again, so later tests see the files that
            ' were in use before.
            For i As Integer = 0 To 1
                files(i).SetValue(MyXMLHandler, before(i))
            Next
            Run(login, "Create_DS_Group")
        End Try
        NoErrors()
    End Sub

    <Fact>
    Public Sub BrokersPredefinedGroupOpensInAWatch()
        Dim web As Type = GetType(MainMDI).Assembly.GetType("TradeStationMain.WebSerMethod")
        ' The leading slash makes the relative path replace the service address's whole path, so
        ' the scrip-master URL keeps only the scheme, host and port of WebRefTTAdv's Url.
        web.GetField("ScripMasterFileURL").SetValue(Nothing, New Uri(New Uri(web.GetProperty("WebRefTTAdv").GetValue(Nothing).Url), "/Download/TTADVClient/").ToString)
        ' The three predefined-group files are pointed into the world directory; these globals are
        ' not restored afterwards.
        FGroupHeaderMaster = Path.Combine(World.Dir, "GroupHeaderMaster.xml") : FGroupMaster = Path.Combine(World.Dir, "GroupMaster.xml") : FGroupDetails = Path.Combine(World.Dir, "GroupDetails.xml")
        DownloadDefaultGroup() ' as the login does where they are missing
        Dim mw As MarketWatch = NewWatch()
        Answer(Sub(f)
                   Dim tv As TreeView = Prop(f, "TV1")
                   ' The node for the predefined group sits under a parent node of the same name.
                   tv.SelectedNode = tv.Nodes("NSE Cash").Nodes("NSE Cash")
                   If tv.SelectedNode Is Nothing Then f.Close() Else Run(f, "TV1_DoubleClick", tv, EventArgs.Empty)
               End Sub)
        Run(mw, "mnuLoadNewGroup_Click", Prop(mw, "mnuLoadNewGroup"), EventArgs.Empty)
        Assert.Equal({"INFY", "RELIANCE", "TCS"}, Rows(mw).OrderBy(Function(s) s).ToArray)
    End Sub

    <Fact>
    Public Sub DeleteKeyRemovesTheSelectedRow()
        Dim mw As MarketWatch = NewWatch()
        mw.objAddScrip1_AddScrip(Scrips("1594|N|C", "2885|N|C", "11536|N|C"))
        Grid(mw).Select(2, 5)
        Grid(mw).Focus()
        Run(Grid(mw), "OnClick", EventArgs.Empty) ' the click on the row (the watch's Click handler activates its window)
        ' the key as the window loop hands it to the control with the focus
        Dim focused As Control = All(mw).Single(Function(c) c.Focused)
        ' A window message carrying Keys.Delete is built for the focused control's handle and
        ' passed to PreProcessControlMessage. The key therefore goes through keyboard
        ' preprocessing rather than a direct call to a handler.
        focused.PreProcessControlMessage(Message.Create(focused.Handle, &H100, New IntPtr(Keys.Delete), IntPtr.Zero))
        Assert.Equal({"INFY", "TCS"}, Rows(mw).ToArray)
        NoErrors()
    End Sub

    <Fact>
    Public Sub CombinedSnapOfAnFORowOpens()
        Dim mw As MarketWatch = NewWatch()
        mw.objAddScrip1_AddScrip(Scrips("35001|N|D"))
        Grid(mw).Select(1, 5)
        Click(mw, "mnuCombinedSnapWindow_Click")
        Assert.NotNull(Win("frmCombinedSnapWindow"))
        ' The snap window must hold the token of the selected future row.
        Assert.Equal("35001", CStr(Win("frmCombinedSnapWindow").TokenNo))
        NoErrors()
    End Sub

    <Fact>
    Public Sub ExportedListImportsIntoAWatch()
        ' The same file path answers both the export dialog and the import dialog, so the import
        ' reads what the export wrote.
        Dim sFile As String = Path.Combine(World.Dir, "list.gsc")
        Dim mw As MarketWatch = NewWatch()
        mw.objAddScrip1_AddScrip(Scrips("11536|N|C", "4001|M|D"))
        Answer(FileName(sFile))
        Click(mw, "mnuExportScripList_Click")
        Dim mw2 As MarketWatch = NewWatch()
        Answer(FileName(sFile))
        Click(mw2, "mnuImportScripList_Click")
        ' The rows are sorted, and the commodity's expected name is read from the master.
        Assert.Equal({CStr(BrokerServer.Program.Data.FindScrip("M", "D", 4001)("Name")), "TCS"}, Rows(mw2).OrderBy(Function(s) s).ToArray)
        Dim sCsv As String = Path.Combine(World.Dir, "watch.csv")
        Answer(FileName(sCsv))
        Click(mw, "mnuSendToCsv_Click")
        ' The commas on both sides make the symbol match only as a whole CSV field.
        Assert.Contains(",TCS,", File.ReadAllText(sCsv))
        NoErrors()
    End Sub

    ' Cancelling the import's file dialog leaves the watch as it was.
    <Fact>
    Public Sub CancelledImportKeepsTheWatch()
        Dim mw As MarketWatch = NewWatch()
        mw.objAddScrip1_AddScrip(Scrips("11536|N|C"))
        Answer(Press("Cancel"))
        Click(mw, "mnuImportScripList_Click")
        Assert.Equal({"TCS"}, Rows(mw).ToArray)
        NoErrors()
    End Sub

    <Fact>
    Public Sub HiddenColumnStaysHiddenForTheGroup()
        Dim mw As MarketWatch = NewWatch()
        Answer(Sub(f)
                   ' The first checked list in the column dialog is taken as the column list;
                   ' unchecking the Open column and accepting should hide it.
                   Dim lst As CheckedListBox = All(f).OfType(Of CheckedListBox).First
                   lst.SetItemChecked(lst.Items.IndexOf(MarketWatch.cOPEN), False)
                   Click(f, "CmdAccept_Click")
               End Sub)
        Click(mw, "mnuHideUnhideCol_Click")
        Assert.False(Grid(mw).Cols(MarketWatch.cOPEN).Visible)
        NoErrors()
    End Sub

    <Fact>
    Public Sub ScripDialogAddsTheTickedScrip()
        Dim mw As MarketWatch = NewWatch()
        Click(mw, "mnuAddScrip_Click")
        Dim f As Form = Prop(mw, "objAddScrip1")
        CType(Prop(f, "chkNSECash"), CheckBox).Checked = True
        Dim grid As DataGridView = Prop(f, "Grid1")
        ' The first grid row with any cell equal to the symbol is ticked through its column 0.
        ' If(c.Value, "") turns empty cells into text, so CStr never meets Nothing.
        grid.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells.Cast(Of DataGridViewCell).Any(Function(c) CStr(If(c.Value, "")) = "TCS")).Cells(0).Value = True
        Click(f, "cmdOk_Click")
        ' (Not NoErrors: the stand-in serves no spread master, which the dialog also lists.)
        Assert.Equal({"TCS"}, Rows(mw).ToArray)
    End Sub

    ' The dialog's Name box, then Enter, ticks the scrip the box found, not the grid's first row; a name that
    ' matches nothing, then Enter, ticks nothing.
    <Fact>
    Public Sub ScripDialogEnterTicksTheScripTheNameBoxFound()
        Dim mw As MarketWatch = NewWatch()
        Click(mw, "mnuAddScrip_Click")
        Dim f As Form = Prop(mw, "objAddScrip1")
        Dim box As TextBox = Prop(f, "quavotraCompName")
        For Each sName As String In {"REL", "TATA", "XYZ"}
            box.Text = sName
            ' Each name is typed and followed by Enter; the three names together must add exactly
            ' two rows, so one of them ticks nothing.
            Run(f, "quavotraCompName_KeyUp", box, New KeyEventArgs(Keys.Enter))
        Next
        Click(f, "cmdOk_Click")
        Assert.Equal({"RELIANCE", "TCS"}, Rows(mw).ToArray)
    End Sub

    <Fact>
    Public Sub GroupExplorerCreatesAGroup()
        Dim sGroup As String = "N" & Now.Ticks Mod 1000000
        Click(frmMDI, "MnuGroup_Click")
        Dim f As Form = frmMDI.ObjScript
        Answer(Sub(d)
                   Prop(d, "quavotraGroupName").Text = sGroup
                   Press("OK")(d)
               End Sub)
        Click(f, "mnuCreateNew_Click")
        Dim tv As TreeView = Prop(f, "TV1")
        Assert.NotNull(tv.Nodes("User Defined").Nodes(sGroup))
        ' Assert.Equal compares the results as objects, so GroupExists must return a Short 1, not
        ' an Integer.
        Assert.Equal(1S, Type.GetType("TradeStationMain.GroupHandler, TradeStationMain").GetMethod("GroupExists").Invoke(Nothing, {sGroup}))
        NoErrors()
    End Sub

    <Fact>
    Public Sub TickListOfNseCurrencyUsesItsDivider()
        Dim mw As MarketWatch = NewWatch()
        mw.objAddScrip1_AddScrip(Scrips("1001|N|U"))
        Grid(mw).Select(1, 5)
        Dim head As Custom.MSG_HEADER2 ' the day's ticks as cached from the feed (none yet)
        ' A message built from a default header and no ticks is cached for the scrip, so the tick
        ' list opens on an empty day.
        g_ChatScripDetail1("1001") = Functions.MyFunc.BuildByteArr(Nothing, head)
        Click(mw, "mnuTickList_Click")
        ' The UI literal matches the divider's UInteger type for the comparison.
        Assert.Equal(10000000UI, Win("m_ObjTickList").m_NumDivider)
    End Sub

    ' A BSE currency row's tick list shows its rates in rupees (its ticks come in ten-thousandths).
    <Fact>
    Public Sub TickListOfBseCurrencyShowsRupees()
        ' A one-tick CSV for the BSE currency scrip at 90.96; the list must show it with four
        ' decimals as "90.9600".
        IO.File.WriteAllLines(IO.Path.Combine(World.Dir, "ticks.csv"), {"Time,Exch,ExchType,ScripCode,LastRate,LastQty", "00:00:00,B,U,2001,90.96,5"})
        Dim mw As MarketWatch = NewWatch()
        mw.objAddScrip1_AddScrip(Scrips("2001|B|U"))
        Grid(mw).Select(1, 5)
        ' Dropping any cached entry for the scrip keeps the list from using ticks left by another
        ' test.
        g_ChatScripDetail1.Remove("2001")
        Click(mw, "mnuTickList_Click")
        ' A Func lets each poll of Pump look the window up again by its title, "Tick List : "
        ' followed by row 1's symbol.
        Dim list As Func(Of TSChart.TickList) = Function() frmMDI.MdiChildren.OfType(Of TSChart.TickList).FirstOrDefault(Function(f) f.Text = "Tick List : " & CStr(Grid(mw).Rows(1)(MarketWatch.cSYMBOL)))
        Assert.True(Pump(Function() list() IsNot Nothing))
        ' The second column of each list item holds the rate.
        Assert.Equal({"90.9600"}, list().Controls.OfType(Of ListView).First.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
        list().Close()
        NoErrors()
    End Sub

    ' The open tick list, refilled for another scrip of the watch, comes in front of the watch.
    <Fact>
    Public Sub TickListOfAnotherScripComesToTheFront()
        Dim mw As MarketWatch = NewWatch()
        mw.objAddScrip1_AddScrip(Scrips("2885|N|C", "1594|N|C"))
        Dim head As Custom.MSG_HEADER2 ' the day's ticks as cached from the feed (none yet)
        For Each code As String In {"2885", "1594"}
            g_ChatScripDetail1(code) = Functions.MyFunc.BuildByteArr(Nothing, head)
        Next
        Grid(mw).Select(1, 5)
        Click(mw, "mnuTickList_Click")
        ' The watch is brought back to the front, so the second click must move the already open
        ' list in front of it.
        mw.Activate()
        Grid(mw).Select(2, 5)
        Click(mw, "mnuTickList_Click")
        Dim sTitle As String = "Tick List : " & CStr(Grid(mw).Rows(2)(MarketWatch.cSYMBOL))
        ' The active MDI child's title must switch to the second scrip's tick list.
        Assert.True(Pump(Function() frmMDI.ActiveMdiChild.Text = sTitle), frmMDI.ActiveMdiChild.Text)
    End Sub

    ' The watch's cursor comes back after the menu's Tick View opens.
    <Fact>
    Public Sub TickViewGivesTheCursorBack()
        Dim mw As MarketWatch = NewWatch()
        mw.objAddScrip1_AddScrip(Scrips("1594|N|C"))
        Grid(mw).Select(1, 5)
        Click(mw, "mnuticklistnew_Click")
        Assert.Equal(Cursors.Default, mw.Cursor)
        ' The Tick View is closed so it does not stay open for the tests that follow.
        frmMDI.MdiChildren.OfType(Of Tickview).First.Close()
        NoErrors()
    End Sub

    ' The scrip bar's Add takes the future of the chosen expiry, not the first one listed.
    <Fact>
    Public Sub ScripBarAddsTheFutureOfTheChosenExpiry()
        Dim mw As MarketWatch = NewWatch()
        Dim sa As ScripAdd = ScripBarOnNifty("Futures")
        ' Index 1 is the second expiry listed, so the added future must be the one at that index,
        ' not the first.
        CType(Prop(sa, "CmbExpiry"), ComboBox).SelectedIndex = 1
        Click(sa, "CmdAdd_Click")
        Assert.Equal({CStr(BrokerServer.Program.Data.FindScrip("N", "D", 35003)("Name"))}, Rows(mw).ToArray)
        NoErrors()
    End Sub

    ' ... and the option of the chosen type (the stand-in's put beside its call of the same strike).
    <Fact>
    Public Sub ScripBarAddsTheOptionOfTheChosenType()
        Dim mw As MarketWatch = NewWatch()
        Dim sa As ScripAdd = ScripBarOnNifty("Options")
        ' Picking "PE" must add the put rather than the call listed beside it.
        CType(Prop(sa, "CmbOptionType"), ComboBox).SelectedItem = "PE"
        Click(sa, "CmdAdd_Click")
        Assert.Equal({CStr(BrokerServer.Program.Data.FindScrip("N", "D", 35005)("Name"))}, Rows(mw).ToArray)
        NoErrors()
    End Sub

    ''' <summary>The scrip bar (shown at login) on NSE NIFTY of the segment, as the user types the name and leaves it.</summary>
    Private Shared Function ScripBarOnNifty(ByVal sSegment As String) As ScripAdd
        Dim sa As ScripAdd = Prop(frmMDI, "ScripAdd1") : sa.Visible = True
        CType(Prop(sa, "CmbExch"), ComboBox).SelectedItem = "NSE"
        CType(Prop(sa, "cmbExchType"), ComboBox).SelectedItem = sSegment
        Prop(sa, "TxtDerivScripName").Text = "NIFTY"
        ' The handler named for TxtScripName is run with TxtDerivScripName as its sender, which is
        ' where the derivative name was typed.
        Run(sa, "TxtScripName_LostFocus", Prop(sa, "TxtDerivScripName"), EventArgs.Empty)
        Return sa
    End Function

    ' The F&O dialog's Near filter lists the contracts of the nearest NIFTY future's expiry.
    <Fact>
    Public Sub FOScripDialogListsTheNearExpiry()
        Dim mw As MarketWatch = NewWatch()
        Click(mw, "mnuAddFOScrip_Click")
        Dim f As Form = Prop(mw, "objSelectFNO")
        CType(Prop(f, "chkExpiryFilter"), CheckBox).Checked = True
        CType(Prop(f, "chkNear"), CheckBox).Checked = True
        Click(f, "btnShow_Click")
        Dim grid As DataGridView = Prop(f, "dgvSymbols")
        ' The grid was read into a local before the form closed, and its rows are checked
        ' afterwards.
        f.Close()
        ' Cell 1 of each row holds the scrip code; the codes are sorted so their order in the grid
        ' does not matter.
        Assert.Equal({35001, 35002, 35005}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CInt(r.Cells(1).Value)).OrderBy(Function(c) c).ToArray)
        NoErrors()
    End Sub
End Class
