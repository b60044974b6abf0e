' Talks to a remote web service and updates shared application state around client selection,
' order slicing, client sites, login cookies and chart position. CheckForSlicing builds a request
' that GetIsSliceEnableDS posts as JSON and turns back into a DataSet, then reads the slicing
' settings from its head and body tables. CheckClientlist and ClientCookies post their own
' requests and parse the JSON replies directly. Several helpers fill combo boxes with order
' filters, and a nested class shows a server message on a background thread. Errors in every
' routine are logged and swallowed, so callers see unchanged outputs rather than exceptions.
Imports System.Text.RegularExpressions
Imports System.Web.Script.Serialization
Partial Module modWindows

    ''' <summary>
    ''' When validation succeeds, the trimmed code becomes the current client, is added to
    ''' g_TLClientCode with an empty value, remaps the manager on the MDI form and, if an agent
    ''' login exists, pops up that client. When it fails, only the form reference is released.
    ''' </summary>
    Private Sub frmZalteRix_ValidateClient(ClientCode As String, IsValidate As Boolean) Handles frmZalteRix.ValidateClient
        Try
            If IsValidate Then

                g_ClientCode = Trim(ClientCode)
                g_TLClientCode.Add(g_ClientCode, "")
                frmMDI.ChangeManagerMapping(g_ClientCode)
                If g_AgentLogin IsNot Nothing Then
                    g_AgentLogin.PopUpCallientOfCaller(g_ClientCode)
                End If

            Else
                frmZalteRix = Nothing
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Results come back only through the ByRef parameters. Each one is written only when both the
    ''' head status and the body status are 0; otherwise it keeps the value the caller passed in.
    ''' </summary>
    Public Function CheckForSlicing(ByVal Exch As String, ByVal ExchType As String, ByVal ScripCode As Integer, ByRef SliceEnable As Boolean, ByRef Qtylimit As Long, ByRef Slot As String)

        Try
            Dim objIsSlicingEnableReq As New Custom.IsSlicingEnableReq()

            objIsSlicingEnableReq.head.appName = "5PTRADE"
            objIsSlicingEnableReq.head.appVer = My.Application.Info.Version.ToString()
            objIsSlicingEnableReq.head.key = WebSerMethod.HeaderKey
            objIsSlicingEnableReq.head.osName = "WINDOWS"
            objIsSlicingEnableReq.head.requestCode = "5PRQCheckIsSliceEnableV1"
            objIsSlicingEnableReq.body.Exch = Exch
            objIsSlicingEnableReq.body.ExchType = ExchType
            objIsSlicingEnableReq.body.ScripCode = ScripCode
            Dim objDs As New DataSet
            objDs = GetIsSliceEnableDS(objIsSlicingEnableReq)
            ' GetIsSliceEnableDS returns an empty DataSet on failure, so Tables.Count is 0 and
            ' every assignment below is skipped.
            If Not objDs Is Nothing Then
                If objDs.Tables.Count > 0 Then
                    If objDs.Tables("head").Rows.Count > 0 Then
                        If objDs.Tables("head").Rows(0)("status") = 0 Then
                            If objDs.Tables("body").Rows(0)("status") = 0 Then
                                ' Only the text "Y", in any case, enables slicing. For example,
                                ' "y" gives True, and "N" or an empty value gives False.
                                SliceEnable = IIf(objDs.Tables("body").Rows(0)("SliceEnable").ToString().ToUpper() = "Y", True, False)
                                Qtylimit = objDs.Tables("body").Rows(0)("Qtylimit")
                                ' A blank or whitespace-only slot is normalised to an empty
                                ' string.
                                Slot = IIf(String.IsNullOrWhiteSpace(objDs.Tables("body").Rows(0)("Slot")), "", objDs.Tables("body").Rows(0)("Slot"))
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Function
    ''' <summary>
    ''' The DataSet is created before the Try, so a network or parse failure still returns an empty
    ''' DataSet instead of Nothing.
    ''' </summary>
    Private Function GetIsSliceEnableDS(objIsSlicingEnableReq As Custom.IsSlicingEnableReq) As DataSet
        Dim objRet As New DataSet
        Try
            ' This sets the protocols for the whole process, so it also affects every later
            ' request made anywhere in the application.
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls Or Net.SecurityProtocolType.Tls11 Or Net.SecurityProtocolType.Tls12
            Dim request As System.Net.HttpWebRequest = CType(System.Net.HttpWebRequest.Create(WebSerMethod.MServiceURL & "/V1/CheckIsSliceEnable"), System.Net.HttpWebRequest)

            request.Headers.Clear()

            request.ContentType = "application/json; charset=utf-8"
            request.Method = "POST"
            request.Accept = "text/JSON"
            request.Headers.Add("UserID:" & WebSerMethod.MUserID)
            request.Headers.Add("Password:" & WebSerMethod.MPassword)
            ' The shared cookie container sends the session cookies held by WebSerMethod with this
            ' request.
            request.CookieContainer = WebSerMethod.CookieToken

            Dim json = Newtonsoft.Json.JsonConvert.SerializeObject(objIsSlicingEnableReq)

            Dim data As Byte() = New System.Text.UTF8Encoding().GetBytes(json)
            request.ContentLength = data.Length

            Using stream As System.IO.Stream = request.GetRequestStream()
                stream.Write(data, 0, data.Length)
                stream.Close()
            End Using
            Using dataStream As New System.IO.StreamReader(CType(request.GetResponse(), System.Net.HttpWebResponse).GetResponseStream())
                Dim XmlResponse As String = dataStream.ReadToEnd()
                ' The JSON reply is wrapped under a "Root" element. Its nested objects, such as
                ' head and body, become XML elements, which ReadXml loads as tables of the same
                ' names.
                Dim doc As Xml.XmlDocument = Newtonsoft.Json.JsonConvert.DeserializeXmlNode(XmlResponse, "Root")
                Dim doReq = New Xml.XmlDocument()
                Dim reader As New Xml.XmlNodeReader(doc)
                Dim dt = New DataTable()
                objRet.ReadXml(reader)
            End Using
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return objRet
    End Function

    Public Sub ChartPosition(p_Height As Long, p_Width As Long, p_Left As Long, p_Top As Long)
        Try
            g_ChartPos.FormName = "FrmWebChart"
            If p_Height > 150 AndAlso p_Width > 200 Then
                g_ChartPos.Height = p_Height
                g_ChartPos.Width = p_Width
                g_ChartPos.Left = p_Left
                g_ChartPos.Top = p_Top
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Public Function CheckClientlist()
        Dim objRes As New Custom.GetClientSiteRes
        Try
            ' The site prefix is built only once. Later calls reuse the stored value until it is
            ' reset elsewhere.
            If g_AuthTokenValuelogin_Site = "" Then
                g_AuthTokenValuelogin_Site = g_AuthTokenValueloginWebAPI
                ' The last character of the copied token is dropped before the token is used as
                ' the prefix for site values. For example, "abc/" would be stored as "abc".
                g_AuthTokenValuelogin_Site = g_AuthTokenValuelogin_Site.Remove(g_AuthTokenValuelogin_Site.Length - 1)
            End If

            Dim objReq As New Custom.GetClientSiteReq
            objReq.head.appName = "5PTRADE"
            objReq.head.appVer = My.Application.Info.Version.ToString()
            objReq.head.key = WebSerMethod.HeaderKey
            objReq.head.osName = "WINDOWS"
            objReq.head.requestCode = "ClientSite"
            objReq.body.ClientCode = client
            Dim request As System.Net.HttpWebRequest = CType(System.Net.HttpWebRequest.Create(WebSerMethod.MServiceURL & "/GetClientSite"), System.Net.HttpWebRequest)

            request.Headers.Clear()

            request.ContentType = "application/json; charset=utf-8"
            request.Method = "POST"
            request.Accept = "text/JSON"
            request.Headers.Add("UserID:" & WebSerMethod.MUserID)
            request.Headers.Add("Password:" & WebSerMethod.MPassword)
            request.CookieContainer = WebSerMethod.CookieToken
            Dim Json = Newtonsoft.Json.JsonConvert.SerializeObject(objReq)
            Dim data As Byte() = New System.Text.UTF8Encoding().GetBytes(Json)
            request.ContentLength = data.Length

            Using stream As System.IO.Stream = request.GetRequestStream()
                stream.Write(data, 0, data.Length)
                stream.Close()
            End Using
            Using dataStream As New System.IO.StreamReader(CType(request.GetResponse(), System.Net.HttpWebResponse).GetResponseStream())
                Dim Jsonresponse As String = dataStream.ReadToEnd()
                Dim serializer As JavaScriptSerializer = New JavaScriptSerializer()
                objRes = serializer.Deserialize(Of Custom.GetClientSiteRes)(Jsonresponse)
                If Not objRes Is Nothing Then
                    If objRes.head.status = 0 Then
                        ' The list must be non-empty and the body status must be 0. Because `And`
                        ' does not short-circuit, both conditions are always evaluated.
                        If objRes.body.lstClientSite.Count > 0 And objRes.body.Status = 0 Then
                            For index As Integer = 0 To objRes.body.lstClientSite.Count - 1
                                ' Only the first site seen for each client code is stored. Codes
                                ' already in clientReturnSite, from this reply or an earlier call,
                                ' are skipped.
                                If Not clientReturnSite.ContainsKey(objRes.body.lstClientSite(index).ClientCode) Then
                                    ' The stored value is the token prefix followed by the site
                                    ' text returned for that client.
                                    clientReturnSite.Add(objRes.body.lstClientSite(index).ClientCode, g_AuthTokenValuelogin_Site + objRes.body.lstClientSite(index).Site)
                                End If

                            Next
                        End If
                    End If
                End If
            End Using
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
    Public Function ClientCookies(clientcode As String, ByRef cookie As String, ByRef cookiejwt As String)


        Dim _objLoginresponse As New Custom.ClientLoginResponseV1
        Try
            Dim request As System.Net.HttpWebRequest = CType(System.Net.WebRequest.Create(WebSerMethod.MServiceURL + "/V1/ClientLoginRequest"), System.Net.HttpWebRequest)

            request.Headers.Clear()

            request.ContentType = "application/json; charset=utf-8"
            request.Method = "POST"
            request.Accept = "text/JSON"
            request.Headers.Add("UserID:" & WebSerMethod.MUserID)
            request.Headers.Add("Password:" & WebSerMethod.MPassword)
            ' Only the client code string is serialised, so the request body is a JSON string
            ' literal, such as "ABC" with its quotes.
            Dim Json = Newtonsoft.Json.JsonConvert.SerializeObject(clientcode)
            Dim data As Byte() = New System.Text.UTF8Encoding().GetBytes(Json)
            request.ContentLength = data.Length

            Using stream As System.IO.Stream = request.GetRequestStream()
                stream.Write(data, 0, data.Length)
                stream.Close()
            End Using

            Dim container = New System.Net.CookieContainer()
            Dim httpresponse As System.Net.HttpWebResponse = request.GetResponse()



            Using dataStream As New System.IO.StreamReader(httpresponse.GetResponseStream())

                Dim jsonresponse As String = dataStream.ReadToEnd()
                Dim serializer As JavaScriptSerializer = New JavaScriptSerializer()

                _objLoginresponse = serializer.Deserialize(Of Custom.ClientLoginResponseV1)(jsonresponse)

                ' If the reply has no Set-Cookie header, the Split below throws, and the exception
                ' is logged by the Catch.
                Dim newSetCookieHeaders As String = httpresponse.Headers("Set-cookie")

                Dim separator() As Char
                ' The separator array is never assigned, so Split breaks the header on whitespace
                ' and drops empty pieces.
                Dim cookieEntries As String() = newSetCookieHeaders.Split(separator, StringSplitOptions.RemoveEmptyEntries)
                For Each val As String In cookieEntries
                    If val.Contains("5paisacookie") Then
                        ' The lazy pattern takes the text between the first "=" and the first ";".
                        ' For example, "name=xyz; path=/" yields "xyz" in group 2. An entry with
                        ' no ";" does not match and leaves the output unchanged.
                        Dim mc As Match = Regex.Match(val, "(.+?)=(.+?);")
                        If mc.Captures.Count > 0 Then
                            cookie = mc.Groups(2).Value
                        End If
                    Else : If val.Contains("JwtToken") Then
                            Dim mc As Match = Regex.Match(val, "(.+?)=(.+?);")
                            If mc.Captures.Count > 0 Then
                                cookiejwt = mc.Groups(2).Value
                            End If
                        End If

                    End If
                Next

            End Using
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try


    End Function
#Region "Fill Order status for VTT "
    ''' <summary>
    ''' Items are appended without clearing the list, so calling this twice on the same combo
    ''' repeats every entry.
    ''' </summary>
    Public Sub FillOrderStatusVTT(ByRef cmbCombo As ComboBox)
        Try
            cmbCombo.Items.Add("All")
            cmbCombo.Items.Add(OrdStatusVTT)
            cmbCombo.Items.Add(OrdStatusVTTSL)
            cmbCombo.Items.Add(OrdStatusVTTProfit)
            cmbCombo.Items.Add(OrdStatusVTTModify)
            cmbCombo.Items.Add(OrdStatusConfByExch)
            cmbCombo.Items.Add(OrdStatusCanceled)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Add Order Requesty by for all orders / main orders / orders from vtt screen "
    Public Sub fillorderrequestorcodeVTT(ByRef cmbCombo As ComboBox)
        Try
            cmbCombo.Items.Clear()
            cmbCombo.Items.Add("All")
            ' The selection is set while "All" is the only item, so it stays on "All" after "VTT
            ' Orders" is added.
            cmbCombo.SelectedIndex = 0
            cmbCombo.Items.Add("VTT Orders")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

    ' New class that has non-shared state built in
    Private Class MsgBoxOnThread
        ''' <summary>
        ''' Both fields must be set before DisplayMsg is called, because the new thread reads them
        ''' when it runs.
        ''' </summary>
        Public RT As ReceiverType
        Public sMsg As String
        Public Sub DisplayMsg()
            Try
                Dim thrSymbol As New Threading.Thread(AddressOf CallerOnThread)
                ' The receiver type is appended to the thread name, so each receiver's message
                ' thread can be told apart.
                thrSymbol.Name = "BcastReceiver_Receive" & RT
                ' As a background thread, it does not keep the process alive if the application
                ' exits while the message is showing.
                thrSymbol.IsBackground = True
                thrSymbol.Start()
            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
            End Try
        End Sub

        Private Sub CallerOnThread()
            Try
                ' Running this on a separate thread means whatever ServerNotAvlbMag does cannot
                ' block the thread that called DisplayMsg.
                frmMDI.ServerNotAvlbMag(RT, sMsg)
            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
            End Try
        End Sub

    End Class
End Module
