' Posts an order object as JSON to a remote order-request service and returns the HTTP status code
' and raw JSON body in a CommonRawResp. Both functions follow the same sequence: attach a session
' cookie scoped to the endpoint URL, add UserID and Password headers from WebSerMethod, post, then
' read the body only on success. They differ in endpoint (V3 or V4) and in where the cookie token
' comes from. The login token, service URL and per-client token dictionary are shared module state
' read here.
Imports C1.Win.C1FlexGrid
Imports Functions
Imports Newtonsoft.Json
Imports System.Data.SqlClient
Imports TradeStationMain.OrderDetailsScreenV1
Imports System.Threading
Imports System
Imports System.Net
Imports System.Text
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Threading.Tasks
Imports System.Diagnostics
Imports Custom

Partial Public Class OrderSender
    ''' <summary>
    ''' Values are fixed explicitly. None is -1 and OrderDetailNotAvailable is 99, so both sit apart
    ''' from the 0 to 2 field flags.
    ''' </summary>
    Enum ValidationFlag As Integer
        ClientCode = 0
        TotalQty = 1
        DisClosedQty = 2
        OrderDetailNotAvailable = 99
        None = -1
    End Enum

    ''' <summary>
    ''' Always uses the logged-in session token as the cookie. On a non-success status only
    ''' StatusCode is filled and JsonResponse stays unset. On an exception the error is logged and
    ''' whatever was set before the failure is returned.
    ''' </summary>
    Public Async Function SendOrderRequestV2Asyncbackup(OrdCash As Object) As Task(Of CommonRawResp)
        Dim objCommonRawResp As New CommonRawResp
        Dim handler As HttpClientHandler = New HttpClientHandler()
        handler.PreAuthenticate = True
        handler.CookieContainer = New CookieContainer()
        ' The cookie is bound to the V3 order URI, so the container sends it only on requests to
        ' that address.
        handler.CookieContainer.Add(New Uri(WebSerMethod.MServiceURL & "/V3/OrderRequest"), New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI.Trim))
        Dim client As HttpClient = New HttpClient(handler)
        Try
            client.Timeout = TimeSpan.FromMinutes(30)

            Dim authToken As String = Convert.ToBase64String(Encoding.UTF8.GetBytes(WebSerMethod.MUserID & ":" & WebSerMethod.MPassword))

            client.DefaultRequestHeaders.Accept.Clear()
            client.DefaultRequestHeaders.TryAddWithoutValidation("UserID", WebSerMethod.MUserID)
            client.DefaultRequestHeaders.TryAddWithoutValidation("Password", WebSerMethod.MPassword)
            Dim result As HttpResponseMessage = Nothing
            Dim httpContent As StringContent = Nothing

            httpContent = New StringContent(JsonConvert.SerializeObject(OrdCash), Encoding.UTF8, "application/json")
            result = Await client.PostAsync(WebSerMethod.MServiceURL & "/V3/OrderRequest", httpContent)

            ' StatusCode is recorded before the success check, so callers can still inspect a
            ' failed response.
            objCommonRawResp.StatusCode = result.StatusCode

            If result.IsSuccessStatusCode = False Then
                ErrorLog("SendRequestToAPIAsync", "StatusCode:" & result.StatusCode & " Reason: " & result.ReasonPhrase)
                Return objCommonRawResp

            End If
            objCommonRawResp.JsonResponse = result.Content.ReadAsStringAsync().Result

            Return objCommonRawResp
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            ' Runs after either Return as well, disposing the client and, by default, the handler
            ' it owns.
            client.Dispose()
        End Try

        Return objCommonRawResp
    End Function

    ''' <summary>
    ''' Same post as the V3 variant but to V4; clientcode matters only when the user is not in the
    ''' Client role.
    ''' </summary>
    Public Async Function SendOrderRequestV2Async(OrdCash As Object, clientcode As String) As Task(Of CommonRawResp)
        Dim objCommonRawResp As New CommonRawResp
        Dim handler As HttpClientHandler = New HttpClientHandler()
        handler.PreAuthenticate = True
        Dim token As String = String.Empty

        handler.CookieContainer = New CookieContainer()

        ' Client-role users send their own login token. Other roles look up a token per client
        ' code. If the code is missing, no cookie is added and the request is still sent without
        ' one.
        If GlobalParam.UserRole = UserRole.Client Then
            handler.CookieContainer.Add(New Uri(WebSerMethod.MServiceURL & "/V4/OrderRequest"), New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI.Trim))
        Else
            If clientReturnSite.ContainsKey(clientcode) = True Then
                clientReturnSite.TryGetValue(clientcode, token)
                handler.CookieContainer.Add(New Uri(WebSerMethod.MServiceURL & "/V4/OrderRequest"), New Cookie("5paisacookie", token))
            End If
        End If

        Try
            ' The Using block disposes the client on every exit path, replacing the Finally of the
            ' V3 variant.
            Using client As HttpClient = New HttpClient(handler)
                client.Timeout = TimeSpan.FromMinutes(30)

                Dim authToken As String = Convert.ToBase64String(Encoding.UTF8.GetBytes(WebSerMethod.MUserID & ":" & WebSerMethod.MPassword))

                client.DefaultRequestHeaders.Accept.Clear()
                client.DefaultRequestHeaders.TryAddWithoutValidation("UserID", WebSerMethod.MUserID)
                client.DefaultRequestHeaders.TryAddWithoutValidation("Password", WebSerMethod.MPassword)
                Dim result As HttpResponseMessage = Nothing
                Dim httpContent As StringContent = Nothing

                httpContent = New StringContent(JsonConvert.SerializeObject(OrdCash), Encoding.UTF8, "application/json")
                result = Await client.PostAsync(WebSerMethod.MServiceURL & "/V4/OrderRequest", httpContent)

                objCommonRawResp.StatusCode = result.StatusCode

                If result.IsSuccessStatusCode = False Then
                    ErrorLog("SendRequestToAPIAsync", "StatusCode:" & result.StatusCode & " Reason: " & result.ReasonPhrase)
                    Return objCommonRawResp

                End If
                objCommonRawResp.JsonResponse = result.Content.ReadAsStringAsync().Result

                Return objCommonRawResp
            End Using
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

        ' Reached only after an exception; StatusCode stays at its default if the failure came
        ' before any response.
        Return objCommonRawResp
    End Function

End Class
