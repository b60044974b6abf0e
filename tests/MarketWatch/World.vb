Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The program as it stands after a client login: main window, the scrip master of the broker
' stand-in (downloaded and read by the program's ReadMasters), and helpers to reach handlers.
Friend Module World
    Friend ReadOnly Dir As String = Start()

    Private Function Start() As String
        Dim t As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        t.Start()
        Dim port As Integer = CType(t.LocalEndpoint, Net.IPEndPoint).Port
        t.Stop()
        Dim sDir As String = Path.Combine(Path.GetTempPath, "MarketWatchTests" & port)
        If Directory.Exists(sDir) Then Directory.Delete(sDir, True)
        BrokerServer.Program.Start(port, sDir)
        Dim names() As String = {"NseCash", "NseFO", "BseCash", "BseFO", "Currency", "MDCommFNO", "BseCurrency"}
        For Each n As String In names
            Dim gz As String = Path.Combine(sDir, "ScripMaster" & n & ".gz")
            Assert.True(New Functions.HttpFileTrf().Download("http://127.0.0.1:" & port & "/Download/TTADVClient/ScripMaster" & n & ".gz", gz, 90000000))
            Using z As New Compression.GZipStream(File.OpenRead(gz), Compression.CompressionMode.Decompress), f As FileStream = File.Create(Path.ChangeExtension(gz, ".bin"))
                z.CopyTo(f)
            End Using
        Next
        ' A first session: the user's group, index and grid files start empty in this run's folder (the
        ' program's "\" paths are no folder to Mono, and the XML reader would not find them again).
        For Each f As String In {"FUserDefineGroupMaster", "FUserDefineGroupDetails"}
            GetType(XMLHandler).GetField(f, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(MyXMLHandler, Path.Combine(sDir, f & ".xml"))
        Next
        For Each f As String In {"MWGridSetting", "INDICESSETTING"}
            Type.GetType("TradeStationMain.GroupHandler, TradeStationMain").GetField(f, BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, Path.Combine(sDir, f))
        Next
        g_gridcolPositions = Path.Combine(sDir, "Settings", "GridColPositions.gsc") ' (no Settings folder yet, as on a fresh install)
        g_OrderRequestCode = "CLIENT1"
        Type.GetType("TradeStationMain.GlobalParam, TradeStationMain").GetField("UserRole").SetValue(Nothing, UserRole.Client)
        g_ClientCode = "CLIENT1"
        GenSetting(1)
        GenMWSetting()
        AddHandler Application.ThreadException, Sub(s, e) g_ErrorLog25.Add(e.Exception.ToString) ' no error dialog to block the run
        frmMDI = New MainMDI
        frmMDI.Show()
        Pump(Function() GlobalParam_ScripMasterProcess())
        Dim p() As String = names.Select(Function(n) Path.Combine(sDir, "ScripMaster" & n & ".bin")).ToArray
        Assert.True(ReadMasters(p(0), p(1), p(2), p(4), p(5), "", False, p(3), p(6)))
        frmMDI.FillScripDataInHash()
        Dim web As Type = GetType(MainMDI).Assembly.GetType("TradeStationMain.WebSerMethod")
        ' what the main and login windows start on threads of their own: the scrip lookup, the
        ' web-service connection (its last step adds the certificate) and the groups
        Assert.True(Pump(Function() g_ScripInHash.Count >= g_DSScripMaster.Tables(0).Rows.Count), "scrip lookup")
        Assert.True(Pump(Function() web.GetProperty("WebRefTTAdv").GetValue(Nothing) IsNot Nothing AndAlso web.GetProperty("WebRefTTAdv").GetValue(Nothing).ClientCertificates.Count > 0), "web-service connection")
        Assert.True(Pump(Function() Field(Win("frmLogin"), "m_GroupLoad")), "groups")
        Dim sUrl As String = "http://127.0.0.1:" & port & "/Tservice/"
        web.GetProperty("WebRefTTAdv").SetValue(Nothing, New JalriMex.Service With {.Url = sUrl & "service.asmx", .CookieContainer = New Net.CookieContainer})
        web.GetProperty("webRefReports").SetValue(Nothing, New RealReports.Equity With {.Url = sUrl & "Equity.asmx", .CookieContainer = New Net.CookieContainer})
        g_ErrorLog25.Clear()
        Return sDir
    End Function

    ''' <summary>Runs a handler (private or not) of a form or object by name.</summary>
    Friend Function Run(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Dim m As MethodInfo = target.GetType.GetMethods(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).First(Function(x) x.Name = name AndAlso x.GetParameters.Length = args.Length)
        Return m.Invoke(target, args)
    End Function

    Friend Function Click(ByVal target As Object, ByVal name As String) As Object
        Return Run(target, name, target, EventArgs.Empty)
    End Function

    Friend Function Field(ByVal target As Object, ByVal name As String) As Object
        Dim t As Type = target.GetType
        Do
            Dim f As FieldInfo = t.GetField(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
            If f IsNot Nothing Then Return f.GetValue(target)
            t = t.BaseType
        Loop
    End Function

    ''' <summary>Lets the window thread work until the condition holds (or a minute passes).</summary>
    Friend Function Pump(ByVal until As Func(Of Boolean)) As Boolean
        Dim t As Date = Now.AddSeconds(60)
        While Not until() AndAlso Now < t
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Return until()
    End Function

    ''' <summary>A new market watch as the F4 handler opens it.</summary>
    Friend Function NewWatch() As MarketWatch
        Click(frmMDI, "MnuMarketWatch_Click")
        Return frmMarketWatch
    End Function

    Friend Function Rows(ByVal mw As MarketWatch) As List(Of String)
        Dim l As New List(Of String)
        For i As Integer = Grid(mw).Rows.Fixed To Grid(mw).Rows.Count - 1
            l.Add(CStr(Grid(mw).Rows(i)(MarketWatch.cSYMBOL)))
        Next
        Return l
    End Function

    Friend Function Scrips(ParamArray codes() As String) As ArrayList
        Return New ArrayList(codes)
    End Function

    Friend Sub NoErrors()
        ' (The C1 stand-in cannot size rows with an empty image cell under Mono: reported, not ours.)
        Dim errs As String = String.Join(vbLf, g_ErrorLog25.Cast(Of String).Where(Function(s) Not s.Contains("DataGridViewImageCell.GetPreferredSize")))
        g_ErrorLog25.Clear()
        Assert.True(errs = "", errs)
    End Sub
End Module

Friend Module Access
    Friend Function Grid(ByVal mw As Object) As C1.Win.C1FlexGrid.C1FlexGrid
        Return Prop(mw, "Grid")
    End Function

    ''' <summary>A Friend control or property of a form.</summary>
    Friend Function Prop(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType.GetProperty(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).GetValue(target)
    End Function
End Module

Friend Module Globals
    Friend Function GlobalParam_ScripMasterProcess() As Boolean
        Return Type.GetType("TradeStationMain.GlobalParam, TradeStationMain").GetField("ScripMasterProcess").GetValue(Nothing)
    End Function
End Module

Friend Module Modal
    Private Current As Timer

    ''' <summary>Answers the next modal windows (dialogs, message boxes) in turn, as a user would.</summary>
    Friend Sub Answer(ParamArray acts() As Action(Of Form))
        Dim before As List(Of Form) = Application.OpenForms.Cast(Of Form).ToList
        Dim queue As New Queue(Of Action(Of Form))(acts)
        If Current IsNot Nothing Then Current.Dispose() ' an earlier test's unanswered dialogs are not this one's
        Dim t As New Timer With {.Interval = 100}
        Dim until As Date = Now.AddSeconds(60)
        Current = t
        AddHandler t.Tick, Sub()
                               If Now > until Then t.Dispose() : Exit Sub
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If Not before.Contains(f) AndAlso f.Modal AndAlso f.Visible Then
                                       before.Add(f)
                                       ' a file dialog's own question (overwrite ...) is agreed to
                                       If f.GetType.Name = "MessageBoxForm" AndAlso {"Save", "Open"}.Contains(f.Text) Then f.BeginInvoke(Sub() Press("OK")(f)) : Exit For
                                       Dim act As Action(Of Form) = queue.Dequeue()
                                       f.BeginInvoke(Sub()
                                                         Try
                                                             act(f)
                                                         Catch ex As Exception ' a failed answer must not leave the dialog open
                                                             g_ErrorLog25.Add(ex.ToString)
                                                             f.Close()
                                                         End Try
                                                     End Sub)
                                       If queue.Count = 0 Then t.Dispose()
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
    End Sub

    ''' <summary>Presses the button with this caption (message box Yes/No/OK, dialog buttons).</summary>
    Friend Function Press(ByVal caption As String) As Action(Of Form)
        Return Sub(f As Form) Buttons(f).First(Function(b) b.Text.Replace("&", "") = caption).PerformClick()
    End Function

    Private Function Buttons(ByVal c As Control) As IEnumerable(Of Button)
        Dim l As New List(Of Button)
        For Each x As Control In c.Controls
            If TypeOf x Is Button Then l.Add(x)
            l.AddRange(Buttons(x))
        Next
        Return l
    End Function

    ''' <summary>Types a file name into a file dialog and accepts it.</summary>
    Friend Function FileName(ByVal path As String) As Action(Of Form)
        Return Sub(f As Form)
                   ' Mono's dialog, reopened on a folder that is gone (~/.mono/mwf_config), starts on its own Desktop,
                   ' where Save never returns: the Personal folder is taken first
                   Dim home As Control = All(f).First(Function(x) x.GetType.Name = "PopupButton" AndAlso x.Text = "Personal")
                   GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(home, {EventArgs.Empty})
                   Dim box As Control = All(f).First(Function(x) TypeOf x Is ComboBox AndAlso CType(x, ComboBox).DropDownStyle = ComboBoxStyle.DropDown)
                   box.Text = path
                   Buttons(f).First(Function(b) {"Save", "Open"}.Contains(b.Text.Replace("&", ""))).PerformClick()
               End Sub
    End Function

    Friend Function All(ByVal c As Control) As List(Of Control)
        Dim l As New List(Of Control)
        For Each x As Control In c.Controls
            l.Add(x)
            l.AddRange(All(x))
        Next
        Return l
    End Function
End Module
Friend Module Groups
    Friend Function GroupHandler_Indices() As String(,)
        Return Type.GetType("TradeStationMain.GroupHandler, TradeStationMain").GetMethod("GetIndices").Invoke(Nothing, Nothing)
    End Function

    Friend Function GroupHandler_Get(ByVal g As String) As String
        Return Type.GetType("TradeStationMain.GroupHandler, TradeStationMain").GetMethod("GetScripDetailsForGroup").Invoke(Nothing, {g, ""})
    End Function
End Module
Friend Module Windows
    ''' <summary>A window the program keeps in modWindows (frmMarketDep, frmLogin ...).</summary>
    Friend Function Win(ByVal name As String) As Object
        Dim t As Type = GetType(MainMDI).Assembly.GetType("TradeStationMain.modWindows")
        Dim f As Reflection.FieldInfo = t.GetField(name, Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
        If f IsNot Nothing Then Return f.GetValue(Nothing)
        Return t.GetProperty(name, Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).GetValue(Nothing)
    End Function
End Module
