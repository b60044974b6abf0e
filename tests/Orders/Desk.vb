Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The program after CLIENT1's password login against the broker stand-in: main window, scrip
' master read by the program's ReadMasters, and helpers that answer the order dialogs.
Friend Module Desk
    Friend Url As String
    Friend Shown As New List(Of String)
    Friend ReadOnly Dir As String = Start()

    Private Function Start() As String
        Dim t As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        t.Start()
        Dim port As Integer = CType(t.LocalEndpoint, Net.IPEndPoint).Port
        t.Stop()
        Dim sDir As String = Path.Combine(Path.GetTempPath, "OrdersTests" & port)
        BrokerServer.Program.Start(port, sDir)
        Url = "http://127.0.0.1:" & port
        TradeStationMain.My.MySettings.Default("WebServiceURL") = Url & "/Tservice/"
        TradeStationMain.My.MySettings.Default("MServiceURLOC") = Url & "/brokingcommonapi/api/BrokeageCalAPI/"
        AppUserRights.AppRights.MyLoginVia = AppUserRights.AppRights.LoginVia.TTPRO
        SetUrls()
        Login("CLIENT1", "Pass@1234")
        g_DSTradesEquity = MyXMLHandler.getTradesEquityDS() ' the trade book the login's CreateDS makes
        ' a first login's default settings, as OnLoginDone makes them
        GenSetting(GlobalParam.iClientType)
        frmMDI = New MainMDI
        frmMDI.Show()
        SetUrls()
        Dim names() As String = {"NseCash", "NseFO", "BseCash", "BseFO", "Currency", "MDCommFNO", "BseCurrency"}
        For Each n As String In names
            Using z As New Compression.GZipStream(New Net.WebClient().OpenRead(Url & "/Download/TTADVClient/ScripMaster" & n & ".gz"), Compression.CompressionMode.Decompress), f As FileStream = File.Create(Path.Combine(sDir, n & ".bin"))
                z.CopyTo(f)
            End Using
        Next
        Dim p() As String = names.Select(Function(n) Path.Combine(sDir, n & ".bin")).ToArray
        ' The arguments leave the array's order: Currency (4) and MDCommFNO (5) come fourth and
        ' fifth, while BseFO (3) and BseCurrency (6) come last.
        Assert.True(ReadMasters(p(0), p(1), p(2), p(4), p(5), "", False, p(3), p(6)))
        frmMDI.FillScripDataInHash()
        ' Waits until the hash has at least one entry per master row; the result is not checked.
        Pump(Function() g_ScripInHash.Count >= g_DSScripMaster.Tables(0).Rows.Count)
        GlobalParam.AppLoginStatus = True
        Return sDir
    End Function

    Private Sub SetUrls()
        WebSerMethod.WebRefTTAdv = New JalriMex.Service With {.Url = Url & "/Tservice/service.asmx", .CookieContainer = New Net.CookieContainer}
        WebSerMethod.webRefReports = New RealReports.Equity With {.Url = Url & "/Tservice/Equity.asmx", .CookieContainer = New Net.CookieContainer}
        WebSerMethod.MServiceURL = Url & "/Mob/Service1.svc"
        WebSerMethod.MServiceURLJWT = Url & "/PreOrderMargin/Service1.svc"
    End Sub

    ''' <summary>
    ''' The user name is sent as the e-mail id with no client code, then becomes the client and
    ''' order-request code.
    ''' </summary>
    Friend Sub Login(ByVal sUser As String, ByVal sPassword As String)
        GlobalParam.stLogin.EmailID = sUser
        GlobalParam.stLogin.ClientCode = ""
        GlobalParam.stLogin.Password = sPassword
        GlobalParam.stLogin.MACAddress = "NotFound"
        WebSerMethod.GetLoginResponce(GetLoingBytes(0), "")
        g_ClientCode = sUser : g_OrderRequestCode = sUser
        GlobalParam.UserRole = UserRole.Client : GlobalParam.iClientType = 1
    End Sub

    Friend Function Run(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        ' Takes the first instance method, public or not, with that name and argument count;
        ' parameter types are not compared.
        Dim m As MethodInfo = target.GetType.GetMethods(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).First(Function(x) x.Name = name AndAlso x.GetParameters.Length = args.Length)
        Return m.Invoke(target, args)
    End Function

    Friend Function Field(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType.GetProperty(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(target)
    End Function

    ''' <summary>The texts of a dialog's text boxes, joined by "~".</summary>
    Private Function Texts(ByVal c As Control) As String
        ' Text boxes give their text and other controls give their children's, with empties
        ' dropped, so boxes "3" and "" plus a panel holding "2800" give "3~2800".
        Return String.Join("~", c.Controls.Cast(Of Control).Select(Function(x) If(TypeOf x Is TextBoxBase, x.Text, Texts(x))).Where(Function(t) t <> ""))
    End Function

    ''' <summary>Clicks a button handler, answering OK to every dialog the click opens.</summary>
    Friend Sub Submit(ByVal target As Form, ByVal handler As String)
        ' This Windows Forms timer ticks on the window thread, so it fires inside a dialog's modal
        ' loop; each tick logs every modal form and sets DialogResult OK to close it.
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray
                                    If Not f.Modal Then Continue For
                                    Dim text As FieldInfo = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                    Shown.Add(If(text Is Nothing, f.Name & ":" & Texts(f), CStr(text.GetValue(f))))
                                    f.DialogResult = DialogResult.OK
                                Next
                            End Sub
        tm.Start()
        Run(target, handler, target, EventArgs.Empty)
        tm.Stop()
    End Sub

    Friend Function Pump(ByVal until As Func(Of Boolean)) As Boolean
        Dim t As Date = Now.AddSeconds(60)
        While Not until() AndAlso Now < t
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        ' Checked again so the caller learns whether the condition held, even past the deadline.
        Return until()
    End Function

    ''' <summary>The stand-in's book: the client's orders of a scrip, newest last.</summary>
    Friend Function Book(ByVal code As Long) As DataRow()
        ' Rows sort by BrokerOrderId, so Last is the newest order.
        Return BrokerServer.Program.Data.Orders.Select("ClientCode='" & g_ClientCode & "' AND ScripCode=" & code, "BrokerOrderId")
    End Function

    ' The Confirmations pane's lines, copied under the lock that the receivers add them under.
    Friend Function Confirmations() As String()
        SyncLock g_arrConQueue
            Return g_arrConQueue.Cast(Of String).ToArray
        End SyncLock
    End Function

    Friend Function Errors() As String
        Dim s As String = String.Join(vbLf, g_ErrorLog25.Cast(Of String))
        ' Clearing makes each call return only the errors logged since the last one.
        g_ErrorLog25.Clear()
        Return s
    End Function
End Module
