' Sends JSON POST and GET requests to the configured service URLs, with the user id and password
' headers from WebSerMethod, and returns the response text. SendAPIRequest starts a non-blocking
' chain: the request stream callback writes the body, then the response callback reads the reply
' and raises APIResponse with status 0, or -1 on any failure. SendSyncWebAPIRequest blocks and
' leaves its reply in m_resultData, which GetOrderHistory reads right after calling it.
' sendOrderDetails issues a blocking GET and returns the body directly.
Imports System.Net
Imports System.IO
Imports System.Text
Imports System.Web
Imports System.Web.Script.Serialization

Public Class WebAPIIntraction

    ''' <summary>
    ''' Holds the reply of the last blocking POST. Another call on the same instance overwrites it,
    ''' so read it before the next call.
    ''' </summary>
    Dim m_resultData As String
    ''' <summary>
    ''' Status 0 carries the response body. Status -1 carries a fixed error text, and the underlying
    ''' exception is discarded.
    ''' </summary>
    Public Event APIResponse(Status As Integer, responseData As String)

    Public Sub SendAPIRequest(ByVal MethodName As String, ByVal postData As String)

        Try
            ' Sets the process-wide protocol to TLS 1.2 only, which affects every later request in
            ' the process.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

            Dim request As HttpWebRequest = DirectCast(WebRequest.Create(New Uri(WebSerMethod.MServiceURL & "/" & MethodName)), HttpWebRequest)

            request.Headers("UserID") = WebSerMethod.MUserID
            request.Headers("Password") = WebSerMethod.MPassword
            request.ContentType = "application/json"

            request.UserAgent = "Mozilla/5.0 (compatible; MSIE 10.0; Windows NT 6.2; WOW64; Trident/6.0; Touch)"
            request.Method = "POST"

            ' The state object is a single Object, so the request and the body travel together in
            ' a Tuple to the callback. This method returns before any network I/O completes.
            request.BeginGetRequestStream(New AsyncCallback(AddressOf GetAPIStreamCallback), Tuple.Create(request, postData))
        Catch ex As Exception
            RaiseEvent APIResponse(-1, "Error While fetching Data")
        End Try

    End Sub



    Private Sub GetAPIStreamCallback(ByVal asynchronousResult As IAsyncResult)
        Try
            Dim state As Tuple(Of HttpWebRequest, String) = DirectCast(asynchronousResult.AsyncState, Tuple(Of HttpWebRequest, String))
            Dim request As HttpWebRequest = state.Item1

            ' Ends the asynchronous stream request. A connection failure surfaces here as an
            ' exception and is reported as status -1.
            Dim postStream As Stream = request.EndGetRequestStream(asynchronousResult)

            Dim byteArray() As Byte = Encoding.UTF8.GetBytes(state.Item2)

            postStream.Write(byteArray, 0, byteArray.Length)

            postStream.Flush()
            postStream.Close()
            ' Only the request is passed on, because the response callback needs nothing else.
            request.BeginGetResponse(New AsyncCallback(AddressOf GetResponsetStreamCallback), request)
        Catch ex As Exception
            RaiseEvent APIResponse(-1, "Error While fetching Data")
        End Try
    End Sub

    ''' <summary>
    ''' Callbacks of the Begin/End pattern may run on a thread other than the caller's, so
    ''' APIResponse handlers may need to marshal to the UI thread.
    ''' </summary>
    Sub GetResponsetStreamCallback(ByVal callbackResult As IAsyncResult)
        Try
            Dim request As HttpWebRequest = DirectCast(callbackResult.AsyncState, HttpWebRequest)
            ' HttpWebRequest throws WebException for error HTTP statuses, so a 4xx or 5xx reply
            ' becomes status -1 and its body is lost.
            Dim response As HttpWebResponse = DirectCast(request.EndGetResponse(callbackResult), HttpWebResponse)

            Dim result As String = ""
            Using streamReader As New StreamReader(response.GetResponseStream())
                result = streamReader.ReadToEnd()
            End Using

            RaiseEvent APIResponse(0, result)
        Catch ex As Exception
            RaiseEvent APIResponse(-1, "Error While fetching Data")
        End Try
    End Sub


    Function sendOrderDetails(ByVal ClientCode As String, Exch As String, ExchType As String, ExchOrderID As String) As String

        Dim ResultData As String
        ' Builds the URL as path segments with each part trimmed, for example "ABC" "N" "C" "123"
        ' becomes /OrderHistory/ABC/N/C/123. Values are not escaped, and a Nothing argument throws
        ' here, outside the Try block.
        Dim url As String = WebSerMethod.MServiceURLOrderCore & "/Core/Order/V2/OrderHistory/" & ClientCode.Trim & "/" & Exch.Trim & "/" & ExchType.Trim & "/" & ExchOrderID.Trim

        Dim cookieContainer As New CookieContainer()

        Dim request As HttpWebRequest = HttpWebRequest.Create(url)
        request.Method = "GET"
        request.Headers.Add("UserID", WebSerMethod.MUserID)
        request.Headers.Add("Password", WebSerMethod.MPassword)
        request.Headers.Add("Authorization", $"Bearer {g_AuthTokenValueloginJWT}")
        request.CookieContainer = cookieContainer

        ' Sends the login token as a cookie scoped to the domain named in settings. The cookie
        ' container only sends it if that domain matches the request host.
        Dim c1 As New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
        c1.Domain = My.Settings.CookieDomain
        cookieContainer.Add(c1)

        Try

            Using response As HttpWebResponse = DirectCast(request.GetResponse(), HttpWebResponse)

                Using reader As New StreamReader(response.GetResponseStream())
                    ' Blocks on the async read, so this method stays synchronous end to end.
                    ResultData = reader.ReadToEndAsync().Result
                End Using

            End Using

        Catch ex As WebException
            ' The Catch only rethrows, so WebException and every other exception reach the caller
            ' unchanged.
            Throw
        End Try

        Return ResultData

    End Function


    Sub SendSyncWebAPIRequest(ByVal MethodName As String, ByVal postData As String, clientcode As String)
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

        Dim request As HttpWebRequest = DirectCast(WebRequest.Create(New Uri(WebSerMethod.MServiceURL & "/" & MethodName)), HttpWebRequest)

        request.Headers("UserID") = WebSerMethod.MUserID
        request.Headers("Password") = WebSerMethod.MPassword
        Dim m_ReturnSite As String = String.Empty

        ' Client users reuse the shared cookie container. Other roles get a cookie built from the
        ' per-client entry in clientReturnSite, and when no entry exists the request is sent with
        ' no cookies.
        If GlobalParam.UserRole = UserRole.Client Then
            request.CookieContainer = WebSerMethod.CookieToken
        Else
            If clientReturnSite.ContainsKey(clientcode) Then
                clientReturnSite.TryGetValue(clientcode, m_ReturnSite)
                Dim cookies As New CookieContainer()
                cookies.Add(New Cookie("5paisacookie", m_ReturnSite, "/", ".tradingservice.example"))
                request.CookieContainer = cookies
            End If
        End If

        request.ContentType = "application/json"

        request.UserAgent = "Mozilla/5.0 (compatible; MSIE 10.0; Windows NT 6.2; WOW64; Trident/6.0; Touch)"
        request.Method = "POST"

        Dim byteArray() As Byte = New UTF8Encoding().GetBytes(postData)
        ' ContentLength is the UTF-8 byte count, not the character count, so non-ASCII bodies
        ' still match.
        request.ContentLength = byteArray.Length
        Using dataStream As Stream = request.GetRequestStream()
            dataStream.Write(byteArray, 0, byteArray.Length)
            dataStream.Close()
        End Using

        Using response As HttpWebResponse = DirectCast(request.GetResponse(), HttpWebResponse)
            ' The reply is always decoded as Windows-1252, whatever the response headers declare.
            Dim enc As Encoding = Encoding.GetEncoding(1252)
            Using loResponseStream As StreamReader = New StreamReader(response.GetResponseStream(), enc)
                Dim Result As String = loResponseStream.ReadToEnd()
                m_resultData = Result
            End Using
        End Using
    End Sub

    Function GetOrderHistory(ByVal ClientCode As String, Exch As String, ExchType As String, ExchOrderID As String) As String
        Try
            Dim ordHistReq As New Custom.OrderHistoryRequest
            ' The body takes the global g_ClientCode. The ClientCode argument is used only to pick
            ' the cookie in SendSyncWebAPIRequest.
            ordHistReq.ClientCode = g_ClientCode
            ' CChar keeps only the first character, so "NSE" would become 'N'. CLng on the next
            ' lines throws on non-numeric order ids.
            ordHistReq.Exch = CChar(Exch)
            ordHistReq.ExchType = CChar(ExchType)
            ordHistReq.ExchOrderID = CLng(ExchOrderID)
            ' Turns off the Expect: 100-continue handshake for every request in the process, so
            ' bodies are sent without waiting for an interim reply.
            System.Net.ServicePointManager.Expect100Continue = False
            Dim serializer As New JavaScriptSerializer()
            Dim strSerilize As String = serializer.Serialize(ordHistReq)
            SendSyncWebAPIRequest("V1/OrderHistory", strSerilize, ClientCode)
            ' Valid only because SendSyncWebAPIRequest finished synchronously and stored the reply
            ' just before this line.
            Return m_resultData
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
