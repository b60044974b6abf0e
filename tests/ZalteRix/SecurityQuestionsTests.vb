' Tests drive the SecurityQuestions dialog against a local HttpListener that plays the TLService
' SOAP endpoint. StartService serves the question DataSet to a question request and answers any
' other request by checking each posted ID|answer pair against the table. Each test builds the
' table, starts the service, installs a WinForms synchronization context and a timer that closes
' message boxes, then shows the dialog and points WebRefTL at the service before clicking
' anything. WaitFor pumps messages so replies reach the dialog, and the test asserts on what the
' ValidateClient event reported.
Imports System.Net
Imports System.Text.RegularExpressions
Imports Xunit

Public Class SecurityQuestionsTests

    ' A port no socket holds now, as the system hands out for port 0.
    Friend Shared Function FreePort() As Integer
        ' Port 0 lets the system pick an unused port; the listener is stopped at once so only the
        ' number is kept.
        Dim free As New Sockets.TcpListener(IPAddress.Loopback, 0)
        free.Start()
        FreePort = CType(free.LocalEndpoint, IPEndPoint).Port
        free.Stop()
    End Function

    ' Answers the two TLService calls the dialog makes: the questions as a "Question" DataSet, and
    ' the check, True only when every answer sent is the right one.
    Private Shared Function StartService(ByVal ds As DataSet, ByRef url As String) As HttpListener
        Dim port As Integer = FreePort()
        url = "http://127.0.0.1:" & port & "/TLService/Service.asmx"
        Dim l As New HttpListener
        ' The prefix is the root, so the Service.asmx path in url and any other path on this port
        ' reach the listener.
        l.Prefixes.Add("http://127.0.0.1:" & port & "/")
        l.Start()
        ' GetContext blocks until a request arrives; once the test calls Stop it throws, the catch
        ' swallows it, and IsListening being False ends the loop.
        Dim t As New Threading.Thread(Sub()
            While l.IsListening
                Try
                    Dim c = l.GetContext()
                    Dim body As String = New IO.StreamReader(c.Request.InputStream).ReadToEnd()
                    Dim op As String, res As String
                    ' A request counts as a question request only if its body holds a
                    ' TLSecurityQuestion start tag; every other body is treated as a check.
                    If body.Contains("<TLSecurityQuestion ") Then
                        op = "TLSecurityQuestion"
                        Dim sw As New IO.StringWriter
                        ' The schema is written ahead of the DiffGram so the client can rebuild
                        ' the table's columns from the reply.
                        ds.WriteXmlSchema(sw) : ds.WriteXml(sw, XmlWriteMode.DiffGram)
                        ' The XML declaration is dropped because the text sits inside the
                        ' envelope, and each "<Question>" start tag, the DataSet root and the
                        ' Question column alike, gets xmlns="" so it is not pulled into the
                        ' namespace declared on the response element.
                        res = Regex.Replace(sw.ToString(), "<\?xml[^>]*\?>", "").Replace("<Question>", "<Question xmlns="""">")
                    Else
                        op = "TLSecurityCheck"
                        Dim ok As Boolean = True
                        ' Each <string>ID|answer</string> pair is checked, e.g. "2|Delhi" selects
                        ' row ID=2, whose Answer "Pune" differs, so ok becomes False; a body with
                        ' no pairs leaves ok True.
                        For Each m As Match In Regex.Matches(body, "<string>(\d+)\|([^<]*)</string>")
                            ok = ok AndAlso ds.Tables(0).Select("ID=" & m.Groups(1).Value)(0)("Answer") = m.Groups(2).Value
                        Next
                        ' Lowercased to give the "true"/"false" form of an XML boolean.
                        res = ok.ToString().ToLower()
                    End If
                    Dim b = Text.Encoding.UTF8.GetBytes("<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body><" & op & "Response xmlns=""http://tradeservice.example/""><" & op & "Result>" & res & "</" & op & "Result></" & op & "Response></soap:Body></soap:Envelope>")
                    c.Response.ContentType = "text/xml; charset=utf-8"
                    c.Response.OutputStream.Write(b, 0, b.Length)
                    c.Response.Close()
                Catch
                End Try
            End While
        End Sub)
        ' A background thread does not keep the test process alive.
        t.IsBackground = True
        t.Start()
        Return l
    End Function

    ''' <summary>
    ''' Polls for up to 20 seconds, running DoEvents so replies posted to the WinForms context are
    ''' handled; a timeout returns quietly and leaves failure to the assertions.
    ''' </summary>
    Private Shared Sub WaitFor(ByVal cond As Func(Of Boolean))
        Dim t0 As Date = Now
        While Not cond() AndAlso (Now - t0).TotalSeconds < 20
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>
    ''' Checks whichever of the four option buttons shows the given text; if none does, nothing is
    ''' checked.
    ''' </summary>
    Private Shared Sub Choose(ByVal dlg As Form, ByVal text As String)
        For Each n As String In {"rdbopt1", "rdbopt2", "rdbopt3", "rdbopt4"}
            Dim r = CType(dlg.Controls.Find(n, True)(0), RadioButton)
            If r.Text = text Then r.Checked = True
        Next
    End Sub

    ' Two questions, answered and submitted; the dialog reports the client verified only when
    ' the chosen answers are the right ones.
    <Theory>
    <InlineData("Pune", True)>
    <InlineData("Delhi", False)>
    Public Sub DialogVerifiesTheClientOnlyOnRightAnswers(ByVal secondAnswer As String, ByVal verified As Boolean)
        Dim ds As New DataSet("Question")
        Dim q = ds.Tables.Add("Q")
        For Each c As String In {"ID", "Question", "Answer", "Option1", "Option2", "Option3", "ClientCode"}
            q.Columns.Add(c)
        Next
        q.Rows.Add("1", "Colour?", "Blue", "Red", "Green", "Black", "C1")
        q.Rows.Add("2", "City?", "Pune", "Delhi", "Agra", "Goa", "C1")
        Dim url As String = ""
        Dim svc = StartService(ds, url)
        ' Stays Nothing unless ValidateClient is raised.
        Dim result As Boolean? = Nothing
        ' replies come back through the WinForms message loop, as in the program
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        ' the dialog's message boxes are answered at once
        Dim closer As New Timer With {.Interval = 50, .Enabled = True}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                        If f.GetType().Name.Contains("MessageBox") Then f.Close()
                                    Next
                                End Sub
        Dim dlg As New ZalteRix.SecurityQuestions
        AddHandler dlg.ValidateClient, Sub(code, ok) result = ok
        dlg.TLVerifiedCli = New Hashtable
        dlg.Show()
        dlg.WebRefTL.Url = url
        ' A client code per case, "CPune" or "CDelhi".
        dlg.Controls.Find("txtClientCode", True)(0).Text = "C" & secondAnswer
        CType(dlg.Controls.Find("btnClientcode", True)(0), Button).PerformClick()
        WaitFor(Function() dlg.Controls.Find("lblQuestions", True)(0).Text = "Colour?")
        Choose(dlg, "Blue")
        CType(dlg.Controls.Find("btnNext", True)(0), Button).PerformClick()
        Choose(dlg, secondAnswer)
        CType(dlg.Controls.Find("btnsubmit", True)(0), Button).PerformClick()
        ' With a wrong answer no event is expected, so the wait also ends once the dialog shows a
        ' verification count of 1 and is back at question 1.
        WaitFor(Function() result.HasValue OrElse (Not verified AndAlso dlg.m_Verificationcount = 1 AndAlso dlg.Controls.Find("lblQnumber", True)(0).Text = "1"))
        svc.Stop()
        If verified Then Assert.True(result) Else Assert.False(result.HasValue)
    End Sub

    ' One question only: Submit is offered at once, and the right answer verifies the client.
    <Fact>
    Public Sub DialogWithOneQuestionOffersSubmit()
        Dim ds As New DataSet("Question")
        Dim q = ds.Tables.Add("Q")
        For Each c As String In {"ID", "Question", "Answer", "Option1", "Option2", "Option3", "ClientCode"}
            q.Columns.Add(c)
        Next
        q.Rows.Add("1", "Colour?", "Blue", "Red", "Green", "Black", "C1")
        Dim url As String = ""
        Dim svc = StartService(ds, url)
        Dim result As Boolean? = Nothing
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Dim closer As New Timer With {.Interval = 50, .Enabled = True}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                        If f.GetType().Name.Contains("MessageBox") Then f.Close()
                                    Next
                                End Sub
        Dim dlg As New ZalteRix.SecurityQuestions
        AddHandler dlg.ValidateClient, Sub(code, ok) result = ok
        dlg.TLVerifiedCli = New Hashtable
        dlg.Show()
        dlg.WebRefTL.Url = url
        ' With a single question, Submit is clicked straight after the choice, with no Next in
        ' between.
        dlg.Controls.Find("txtClientCode", True)(0).Text = "CONE"
        CType(dlg.Controls.Find("btnClientcode", True)(0), Button).PerformClick()
        WaitFor(Function() dlg.Controls.Find("lblQuestions", True)(0).Text = "Colour?")
        Choose(dlg, "Blue")
        CType(dlg.Controls.Find("btnsubmit", True)(0), Button).PerformClick()
        WaitFor(Function() result.HasValue)
        svc.Stop()
        Assert.True(result)
    End Sub

End Class
