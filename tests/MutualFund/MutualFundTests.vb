' Exercises the Mutual_Fund library from outside: group files, the group explorer, order checks,
' holdings reports, the DataSet codec and exchange confirmations, mostly by setting Module1's
' shared DataSets and calling private handlers by reflection. A second class starts the in-process
' BrokerServer once, points the library's MF web reference at it, and drives the report, order and
' watch windows as a logged-in CLIENT1 would. Both classes change the same shared globals, so
' tests that replace a global put it back in a Finally block. Windows run on the test thread, and
' a Pump loop processes messages while they wait on replies.
Imports Xunit
Imports Mutual_Fund

''' <summary>
''' xUnit runs tests in one collection one after another, so this class and the one below never
''' touch Module1's shared state at the same time.
''' </summary>
<Collection("Mutual_Fund.Module1")>
Public Class MutualFundTests

    ' A scheme master of one NSE scheme, as SchemeMasterMF.bin holds it.
    Private Shared Sub LoadSchemeMaster()
        ' The columns match a real scheme master. Only Exch, Symbol and Name are strings, and the
        ' codes, decimal indicators and minimum amounts are Doubles.
        Dim t As New DataTable
        For Each c As String In {"SchemeCode", "Exch", "Symbol", "Name", "NAVDate", "QtyDecIndicator", "ValDecIndicator", "MinSubscrFresh", "MinSubscrAddl"}
            t.Columns.Add(c, If(c = "Exch" OrElse c = "Symbol" OrElse c = "Name", GetType(String), GetType(Double)))
        Next
        ' Scheme 101 on "N" requires at least 5000 for a fresh purchase and 1000 for an additional
        ' one. OrderFormChecksTheAmount tests against that 5000.
        t.Rows.Add(101, "N", "HDFCTOP", "Top 100 Fund", 0, 3, 2, 5000, 1000)
        Module1.g_DSSchemeMaster = New DataSet
        Module1.g_DSSchemeMaster.Tables.Add(t)
    End Sub

    <Fact>
    Public Sub SchemeGroupIsSavedAndReadBack()
        ' Saved groups are filtered by this client code when they are read back.
        Module1.g_OrderRequestCode = "C1"
        For Each f As String In {"UserDefineGroupMasterMF.xml", "UserDefineGroupDetailsMF.xml"}
            ' Deleting the XML files first means the read-back finds only what this test wrote,
            ' not groups left by an earlier run.
            IO.File.Delete(Application.StartupPath & "\" & f)
        Next
        Dim gh As Type = GetType(Module1).Assembly.GetType("Mutual_Fund.GroupHandler")
        gh.GetMethod("AddGroup").Invoke(Nothing, {"G1", "", "V"})
        gh.GetMethod("AddGroup").Invoke(Nothing, {"G2", "", "P"})
        ' Schemes are keyed "code,exch". Scheme 202 is not in any loaded master, yet it is still
        ' stored, so G1 ends with two detail rows.
        gh.GetMethod("AddScheme").Invoke(Nothing, {"101,N", "G1"})
        gh.GetMethod("AddScheme").Invoke(Nothing, {"202,B", "G1"})
        ' Only the details are written here. The master read-back below expects AddGroup itself to
        ' have saved the master file.
        Module1.MyXMLHandler.WriteInUserDefineGroupDetails(Module1.g_DSUserDefineDetailMF)

        ' A fresh XMLHandler reads from disk, not from the in-memory DataSets.
        Dim xml As New XMLHandler
        Dim groups = xml.ReadFromUserDefineGroupMaster().Tables(0).Select("ClientCode='C1'")
        Assert.Equal({"G1", "G2"}, groups.Select(Function(r) r("GroupName").ToString()))
        ' Each group's scope letter must come back in the same order the groups were added.
        Assert.Equal({"V", "P"}, groups.Select(Function(r) r("Scope").ToString()))
        Assert.Equal(2, xml.ReadFromUserDefineGroupDetails().Tables(0).Select("GroupName='G1' AND ClientCode='C1'").Length)
    End Sub

    ' New Scheme in the group explorer: a scheme picked ("code,exch") for a user group is added to
    ' the group and listed.
    <Fact>
    Public Sub GroupExplorerAddsThePickedScheme()
        LoadSchemeMaster()
        ' The group explorer reads these four globals, so they are saved now and restored in
        ' Finally for the rest of the collection.
        Dim saved() As DataSet = {Module1.g_DSGHMaster, Module1.g_DSGroupMaster, Module1.g_DSGroupDetailsMF, Module1.g_DSUserDefineDetailMF}
        Module1.g_OrderRequestCode = "C7"
        ' Builds a one-table DataSet whose columns are all untyped strings, with an optional
        ' single row. A row of Nothing gives an empty table.
        Dim Table = Function(cols As String, row() As Object)
                        Dim ds As New DataSet, t As DataTable = ds.Tables.Add()
                        For Each c As String In cols.Split(","c) : t.Columns.Add(c) : Next
                        If row IsNot Nothing Then t.Rows.Add(row)
                        Return ds
                    End Function
        Try
            Module1.g_DSGHMaster = New DataSet
            Module1.g_DSGroupMaster = Table("HeaderID,GroupName,ClientCode", {"0", "PICKS", "C7"})
            Module1.g_DSGroupDetailsMF = Table("ClientCode,GroupName,SchemeCode,AddDate", Nothing)
            ' A detail row for another group of the same client is added, so the list below must
            ' show only the selected group's schemes.
            Module1.g_DSUserDefineDetailMF = Table("ClientCode,GroupName,SchemeCode,AddDate", {"C7", "OTHER", "202,B", ""})
            Using ge As New frmGroupExplore
                ge.Show()
                Dim tv As TreeView = CType(ge.Controls.Find("TV1", True)(0), TreeView)
                ' The first child of the first root node is taken to be the PICKS group, which is
                ' the only group in the master.
                tv.SelectedNode = tv.Nodes(0).Nodes(0)
                ' This is the handler the scheme picker raises. It gets the picked keys and a
                ' Short set to 0.
                ge.GetType.GetMethod("objAddSchemeCode1_AddScheme", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ge, {New ArrayList From {"101,N"}, CShort(0)})
                Assert.Equal(1, Module1.g_DSUserDefineDetailMF.Tables(0).Select("GroupName='PICKS' AND SchemeCode='101,N'").Length)
                Dim lv As ListView = CType(ge.Controls.Find("ListView1", True)(0), ListView)
                ' The list shows the scheme code without its exchange part, and the OTHER group's
                ' 202 does not appear.
                Assert.Equal({"101"}, lv.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
            End Using
        Finally
            Module1.g_DSGHMaster = saved(0) : Module1.g_DSGroupMaster = saved(1) : Module1.g_DSGroupDetailsMF = saved(2) : Module1.g_DSUserDefineDetailMF = saved(3)
        End Try
    End Sub

    ' A fresh purchase below the scheme's minimum, or with no amount, is refused; a good one passes.
    <Theory>
    <InlineData(0, False)>
    <InlineData(4999, False)>
    <InlineData(5000, True)>
    Public Sub OrderFormChecksTheAmount(ByVal amount As Decimal, ByVal valid As Boolean)
        LoadSchemeMaster()
        Dim frm As New frmOrderMF
        frm.OrderType = Module1.OrderBuySell.BUY
        Dim msg As String = ""
        ' The scheme master requires 5000 for a fresh purchase. So 0 and 4999 must fail and 5000
        ' must pass, and msg is filled exactly when the check fails.
        Assert.Equal(valid, frm.IsValidOrder(0, "HDFCTOP", 101, "NSE", 0D, amount, "Fresh", "0", msg))
        Assert.Equal(valid, msg = "")
    End Sub

    <Fact>
    Public Sub ReportFillsHoldingsFromTheMFWebReply()
        LoadSchemeMaster()
        Dim t As New DataTable
        For Each c As String In {"NSESchemeCode", "BSESchemeCode", "NSESymbol", "BSESymbol", "NSESeries", "BSESeries", "schemename", "units", "currentnav", "currentvalue", "ISIN"}
            ' Columns ending in "Code" are Integer, units and current* are Double, and the rest
            ' are strings, like a web reply's holdings table.
            t.Columns.Add(c, If(c.EndsWith("Code"), GetType(Integer), If(c.StartsWith("u") OrElse c.StartsWith("current"), GetType(Double), GetType(String))))
        Next
        t.Rows.Add(101, 202, "HDFCTOP", "HDFCT", "GR", "G", "Top 100 Fund", 12.5, 80, 1000, "INF179K01BB8")
        Dim ds As New DataSet
        ds.Tables.Add(t)
        ' the reply travels as a compressed DataSet
        Dim bytes As Byte() = DSCompression.DataSetCodec.CompressDataSet(ds)
        ' The reply goes through a compress-and-decompress round trip, so the report reads a
        ' DataSet rebuilt by the codec.
        Dim reply As DataSet = DSCompression.DataSetCodec.DecompressDataSet(bytes, bytes.Length)

        Dim rpt As New frmMFReport
        rpt.Show()
        rpt.HoldingReport(reply.Tables(0).Select())
        Dim row As DataGridViewRow = rpt.grHoldings.Rows(0)
        Assert.Equal(1, rpt.grHoldings.Rows.Count)
        ' The cell holds a Long, not the Integer the table carried, so the report converts the
        ' code itself.
        Assert.Equal(101L, row.Cells("NSE Code").Value)
        Assert.Equal("Top 100 Fund", row.Cells("Scheme Name").Value)
        ' Units are shown as text with four decimals, for example 12.5 becomes "12.5000".
        Assert.Equal("12.5000", row.Cells("Units").Value)
        ' The row has an NSE code, and it is reported under NSE.
        Assert.Equal("NSE", row.Cells("Exchange").Value)
        rpt.Dispose()
    End Sub

    ' A compressed DataSet reads back whole; one that carries an object of another type (here in
    ' its extended properties) is refused, none of it built, and reads as no DataSet.
    <Fact>
    Public Sub CodecReadsBackOnlyADataSet()
        Dim ds As New DataSet
        ds.Tables.Add("T").Columns.Add("Name")
        ds.Tables(0).Rows.Add("Top 100 Fund")
        Dim bytes As Byte() = DSCompression.DataSetCodec.CompressDataSet(ds)
        Assert.Equal("Top 100 Fund", DSCompression.DataSetCodec.DecompressDataSet(bytes, bytes.Length).Tables(0).Rows(0)(0))

        ' An extended property that holds a non-DataSet object is enough to make the whole payload
        ' refused.
        ds.ExtendedProperties("Note") = New Text.StringBuilder("not a DataSet's")
        bytes = DSCompression.DataSetCodec.CompressDataSet(ds)
        ' The refusal comes back as Nothing, not as an exception.
        Assert.Null(DSCompression.DataSetCodec.DecompressDataSet(bytes, bytes.Length))
    End Sub

    ' An exchange confirmation marks only the order it names (client, scheme, side, quantity) as
    ' placed at its price; another order waiting in the history keeps its status and rate.
    <Fact>
    Public Sub ExchangeConfirmationMarksOnlyItsOwnOrder()
        Dim saved As DataSet = Module1.g_DSOrderHistory
        Dim t As New DataTable
        For Each c As String In {"ClientCode", "ScripName", "BuySell", "Status"}
            t.Columns.Add(c)
        Next
        t.Columns.Add("Qty", GetType(Long)) : t.Columns.Add("Rate", GetType(Double)) : t.Columns.Add("ExchReplyCode", GetType(Integer))
        ' This order differs from the confirmation in client, scrip, side and quantity, so its
        ' status and rate of 12.5 must stay as they are.
        t.Rows.Add("C2", "OTHER FUND", "S", OrdStatusPrepforExch, 40L, 12.5, 0)
        ' This row matches the confirmation: C1, the same scrip name, side B and 100 units. It
        ' waits at rate 0.
        t.Rows.Add("C1", "TOP 100 FUND", "B", OrdStatusPrepforExch, 100L, 0.0, 0)
        Dim conf As New Custom.OrderEntryRequest
        conf.MsgHeader.MsgCd = Custom.MessageCodes.OrderPlaceExchConf
        conf.ClientCode = "C1" : conf.OrderRequestorCode = "C1" : conf.Symbol = "HDFCTOP" : conf.ScripName = "TOP 100 FUND"
        conf.Series = "GR" : conf.InstrumentName = "MF"
        ' BuySell carries the character code of "B", which is 66. The price of 12345 must land in
        ' the history as rate 123.45, that is, divided by 100.
        conf.BuySell = Asc("B") : conf.Volume = 100 : conf.Price = 12345
        Try
            Module1.g_DSOrderHistory = New DataSet
            Module1.g_DSOrderHistory.Tables.Add(t)
            ' The confirmation is serialized to its byte form and fed in as if it arrived from the
            ' interactive source.
            Call New TcpReceiver().ProcessBytesRes(Functions.MyFunc.BuildByteArr(Nothing, conf), TcpReceiver.ByteResSource.InterActive)
            Assert.Equal({OrdStatusPrepforExch, "12.5"}, {CStr(t.Rows(0)("Status")), CStr(t.Rows(0)("Rate"))})
            Assert.Equal({OrdStatusConfByExch, "123.45"}, {CStr(t.Rows(1)("Status")), CStr(t.Rows(1)("Rate"))})
        Finally
            Module1.g_DSOrderHistory = saved
        End Try
    End Sub
End Class

' The MF windows against the broker stand-in (run in-process), joined as the hosts join the library at login.
<Collection("Mutual_Fund.Module1")>
Public Class MutualFundStandInTests

    ''' <summary>
    ''' A shared initializer, so the broker starts and the scheme master downloads only once for all
    ''' tests in this class.
    ''' </summary>
    Private Shared ReadOnly Master As DataSet = StartBroker()

    Private Shared Function StartBroker() As DataSet
        ' Binding to port 0 makes the OS pick a free port. The listener is stopped so the broker
        ' can take that port.
        Dim t As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        t.Start()
        Dim port As Integer = CType(t.LocalEndpoint, Net.IPEndPoint).Port
        t.Stop()
        BrokerServer.Program.Start(port, IO.Path.Combine(IO.Path.GetTempPath, "MutualFundTests" & port))
        ' The broker gets a session for CLIENT1, so web calls made for that client get answers.
        BrokerServer.Program.Data.OpenSession(BrokerServer.Program.Data.FindUser("CLIENT1"))
        Dim web As Object = GetType(Module1).Assembly.GetType("Mutual_Fund.WebSerMethod").GetProperty("WebRefMF").GetValue(Nothing)
        ' The library's shared MF web reference now points at the local broker, so every window's
        ' calls go there.
        web.Url = "http://127.0.0.1:" & port & "/MFWeb/Service.asmx"
        Dim bytes() As Byte = New Net.WebClient().DownloadData("http://127.0.0.1:" & port & "/Download/TTADVClient/SchemeMasterMF.bin")
        Module1.MyMess = New MyMessage
        ' The downloaded master is itself a compressed DataSet. Report() installs it as the scheme
        ' master.
        Return DSCompression.DataSetCodec.DecompressDataSet(bytes, bytes.Length)
    End Function

    ''' <summary>Waits, pumping the window messages, until the condition holds (30 s at most).</summary>
    Private Shared Function Pump(ByVal until As Func(Of Boolean), Optional ByVal iSeconds As Integer = 30) As Boolean
        ' The condition is checked once more after the loop, so a condition that becomes true at
        ' the deadline still counts as success.
        Dim t As Date = Now.AddSeconds(iSeconds)
        While Not until() AndAlso Now < t
            ' DoEvents lets timers, BeginInvoke callbacks and grid updates run on this thread
            ' while the test waits.
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return until()
    End Function

    Private Shared Sub Click(ByVal f As Form, ByVal sHandler As String)
        ' The form itself is passed as sender, with empty event args, the same way a real click
        ' reaches the handler.
        f.GetType.GetMethod(sHandler, Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f, EventArgs.Empty})
    End Sub

    ''' <summary>CLIENT1 logged in, with the stand-in's scheme master; the MF report book open.</summary>
    Private Shared Function Report() As frmMFReport
        Module1.g_DSSchemeMaster = Master
        Module1.g_ClientCode = "CLIENT1" : Module1.g_OrderRequestCode = "CLIENT1"
        ' Client type 1 is set before the report opens, so the report works as the client's own
        ' book.
        GlobalParam.iClientType = 1
        Dim rpt As New frmMFReport
        rpt.Show()
        ' The module sets up the report the same way the host does at login, and only after that
        ' is the client code box filled.
        Module1.ShowMFReport11(rpt)
        rpt.quavotraClientCode.Text = "CLIENT1"
        Return rpt
    End Function

    ' Holding > Update: the stand-in's reply for CLIENT1 (250.5 units of an NSE scheme that has no
    ' BSE code) fills the holdings with its values.
    <Fact>
    Public Sub HoldingUpdateListsTheHoldingWithItsValue()
        Using rpt As frmMFReport = Report()
            Click(rpt, "btnUpdateHoldings_Click")
            Assert.Equal(1, rpt.grHoldings.Rows.Count)
            Dim row As DataGridViewRow = rpt.grHoldings.Rows(0)
            ' The NSE scheme has no BSE code, so the BSE cell shows 0.
            Assert.Equal({101L, 0L}, {row.Cells("NSE Code").Value, row.Cells("BSE Code").Value})
            ' Current value is units times NAV: 250.5 × 58.42 = 14634.21, shown with four
            ' decimals.
            Assert.Equal({"250.5000", "58.4200", "14634.2100"}, {row.Cells("Units").Value, row.Cells("Current NAV").Value, row.Cells("Current Value").Value})
        End Using
    End Sub

    ''' <summary>The host's order window for a modify or cancel: the order's values, 1000 more to
    ''' invest, sent with the order's exchange id.</summary>
    Private Sub Host_MFOrderModifyCancelBSE(ByVal RequestType As Short, ByVal OrderType As Short, ByVal Exch As String, ByVal ScripCode As Long, ByVal ScripName As String, ByVal PurchaseAmt As Double, ByVal OldPurcvhaseAmt As Double, ByVal RedeemQty As Double, ByVal OldReDeemQty As Double, ByVal Pur_Type As String, ByVal ClientCode As String, ByVal ExchOrderID As Long, ByVal ExchOrderTime As Long, ByRef Callingfrm As Form, ByVal Folio As String, ByVal NAV As Double, ByVal NAV_DATE As String, ByVal SchemeName As String, ByVal Series As String)
        ' The request goes out as a buy from CLIENT1 with the order's exchange id and time. The
        ' amount is raised by 1000, so a 6000 order becomes 7000.
        Call New OrderSender().CreateAndSendFOOrder(ClientCode, "CLIENT1", Exch, ScripCode, ScripName, "B", Pur_Type, RedeemQty, ExchOrderID, OldReDeemQty, NAV, PurchaseAmt + 1000, OldPurcvhaseAmt, Folio, RequestType, Date.Today, ExchOrderTime)
    End Sub

    ' A purchase is placed on the exchange at the first confirmation poll; Modify and Cancel in the
    ' report then hand the host the order's exchange id, and the host's requests (as its order
    ' window sends them) modify and cancel it; the refreshed book shows the order's values.
    <Fact>
    Public Sub PlacedOrderIsModifiedThenCancelled()
        Using rpt As frmMFReport = Report()
            Dim sender As New OrderSender
            ' Modify and Cancel in the report raise this event instead of opening the host's order
            ' window.
            AddHandler rpt.MFOrderModifyCancelBSE, AddressOf Host_MFOrderModifyCancelBSE
            ' The purchase is 6000 of scheme 102 at NAV 4890.1234, with no quantity and no order
            ' id yet.
            sender.CreateAndSendFOOrder("CLIENT1", "CLIENT1", "NSE", 102, "HDFCLIQUID", "B", "Fresh", 0, 0, 0, 4890.1234, 6000, 0, "0", 0, Date.Today, 0)
            Dim row As DataGridViewRow = rpt.grOrders.Rows(0)
            ' The broker places the order at its first confirmation poll, and the grid row then
            ' shows the confirmed status.
            Assert.True(Pump(Function() CStr(row.Cells("Status").Value) = OrdStatusConfByExch))
            For Each sButton As String In {"btnModifyOrder_Click", "btnCancelOrder_Click"}
                ' The buttons act on the current row, so it is selected again before each press.
                rpt.grOrders.CurrentCell = row.Cells(0)
                Click(rpt, sButton)
                ' After Modify the status must read "Modified". After Cancel it must read the
                ' cancelled status.
                Dim sWant As String = If(sButton.Contains("Modify"), "Modified", OrdStatusCanceled)
                Assert.True(Pump(Function() CStr(row.Cells("Status").Value) = sWant), CStr(row.Cells("Status").Value))
            Next
            ' The modify request added 1000 to 6000.
            Assert.Equal("7000.0000", row.Cells("Amount").Value)
            ' Orders > Refresh: the book's row with the values the stand-in keeps
            rpt.grOrders.Rows.Clear()
            ' Clearing the grid first proves that this refresh refills the book from the broker,
            ' not from rows left over.
            Click(rpt, "btnUpdateNetPosition_Click")
            Assert.True(Pump(Function() rpt.grOrders.RowCount = 1))
            row = rpt.grOrders.Rows(0)
            ' The refreshed row shows units with three decimals and the amount with two, unlike
            ' the four used in the live row.
            Assert.Equal({"HDFCLIQUID", "0.000", "4890.1234", "7000.00", OrdStatusCanceled}, {row.Cells("Symbol").Value, row.Cells("Units").Value, row.Cells("Current NAV").Value, row.Cells("Amount").Value, row.Cells("Status").Value})
        End Using
    End Sub

    ' Place in the MF order window: a new purchase, once confirmed, is sent and reaches the book,
    ' placed on the exchange at the first confirmation poll.
    <Fact>
    Public Sub OrderWindowPlacesTheConfirmedPurchase()
        Using rpt As frmMFReport = Report(), frm As New frmOrderMF
            frm.RequestType = 0 : frm.OrderType = Module1.OrderBuySell.BUY
            frm.Show()
            For Each box As String() In {({"quavotraSymbol", "HDFCLIQUID"}), ({"cmbPur_Type", "Fresh"}), ({"nudQty", "0"}), ({"nudValueLimit", "6000"}), ({"quavotraLimitPrice", "4890.1234"})}
                frm.Controls.Find(box(0), True)(0).Text = box(1)
            Next
            ' btnSubmit_Click shows frm_Confirm modally and blocks until it closes. This timer
            ' runs inside that modal loop and presses Confirm.
            Dim tm As New Timer With {.Interval = 50}
            AddHandler tm.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray
                                        If TypeOf f Is frm_Confirm AndAlso f.Visible Then Click(f, "btnConfirm_Click")
                                    Next
                                End Sub
            tm.Start()
            Try
                Click(frm, "btnSubmit_Click")
            Finally
                ' The timer is stopped, so no later confirmation dialog in another test gets
                ' pressed by it.
                tm.Dispose()
            End Try
            ' The row must both appear and reach the confirmed status before the check times out.
            Assert.True(Pump(Function() rpt.grOrders.RowCount = 1 AndAlso CStr(rpt.grOrders.Rows(0).Cells("Status").Value) = OrdStatusConfByExch))
            Assert.Equal({"HDFCLIQUID", "6000.0000"}, {rpt.grOrders.Rows(0).Cells("Symbol").Value, rpt.grOrders.Rows(0).Cells("Amount").Value})
        End Using
    End Sub

    ' Add Scheme in the MF watch: the picker's OK adds the scheme and ends the modal picker, leaving
    ' the watch usable (a picker still up 10 s later is closed by force and counted); closing the
    ' watch then disposes it without a message.
    <Fact>
    Public Sub AddSchemeEndsThePickerAndTheWatchClosesQuietly()
        ' Opening a report sets the globals: scheme master, client codes and client type. The form
        ' itself is not needed.
        Report().Dispose()
        Dim mw As New frmMarketWatch
        mw.Show()
        Dim shown As New List(Of String)
        ' Date.MaxValue means no scheme has been picked yet. bForced records a picker that had to
        ' be closed by force.
        Dim dtPicked As Date = Date.MaxValue, bForced As Boolean
        Dim tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                    ' Only the first visible picker is answered. It selects scheme
                                    ' 102's row and calls OK as a click from the grid.
                                    If TypeOf f Is frmNewScheme AndAlso dtPicked = Date.MaxValue AndAlso f.Visible Then
                                        Dim g As DataGridView = f.Controls.OfType(Of DataGridView).First
                                        Dim r As DataGridViewRow = g.Rows.Cast(Of DataGridViewRow).First(Function(x) CStr(x.Cells("SchemeCode").Value) = "102")
                                        g.CurrentCell = r.Cells(0) : r.Selected = True
                                        dtPicked = Now
                                        f.GetType.GetMethod("cmdOk_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {g, EventArgs.Empty})
                                    ElseIf TypeOf f Is frmNewScheme AndAlso Now > dtPicked.AddSeconds(10) Then
                                        ' A picker still open 10 seconds after OK means OK did not
                                        ' end the modal loop. The test fails on this flag.
                                        bForced = True : f.Close()
                                    ElseIf f.Modal AndAlso Not TypeOf f Is frmNewScheme Then
                                        ' Any other modal window is a message. Its text is read
                                        ' from its private msgbox_text field, if there is one, and
                                        ' then the window is closed.
                                        shown.Add(CStr(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(f)))
                                        f.Close()
                                    End If
                                Next
                            End Sub
        tm.Start()
        Try
            ' This call returns only when the picker's modal loop ends, so the asserts run after
            ' the scheme was added.
            mw.GetType.GetMethod("mnuAddScrip_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(mw, {Nothing, EventArgs.Empty})
            Assert.False(bForced)
            Assert.True(mw.Enabled)
            ' Rows.Count includes the grid's fixed rows, so the added scheme is one of the two
            ' rows counted.
            Assert.Equal(2, CType(mw.Controls.Find("Grid", True)(0), C1.Win.C1FlexGrid.C1FlexGrid).Rows.Count)
            mw.Close()
            Assert.True(Pump(Function() mw.IsDisposed))
            ' A failing dispose would show this text in a message, which the timer records in
            ' shown.
            Assert.DoesNotContain("Problem in dispose", shown)
        Finally
            tm.Dispose()
        End Try
    End Sub

End Class
