' Wraps calls to two web-service proxies: WebRefTTAdv for service.asmx and webRefReports for
' Equity.asmx. Before calling, the request methods attach a cookie built from
' g_AuthTokenValueloginWebAPI to the proxy's cookie container; SendOrderTraceLog is the exception
' and attaches none. Synchronous calls return their values directly. The Async calls return at
' once, and their replies arrive in the Handles event handlers, which turn them into tick records,
' market depth, login messages and block flags. Several methods stamp dtLastWebAcc and
' g_dtLastAccessOfZalbevan, which CheckServer reads to decide whether to ping. Failures are logged
' through ErrorLog, and WebException paths also show a connection message through WebDownMess.
Imports System.ComponentModel
Imports System.Data.SqlTypes
Imports TradeStationMain.JalriMex
Imports TradeStationMain.MCastTransmit
Imports TradeStationMain.MCastTransmit.CashNSE_Trans
Imports TradeStationMain.CMCIndex
Imports System.Net
Imports System.Net.Sockets
Imports System.IO
Imports PanelServer.PanelHub
Imports System.Linq
Imports TradeStationMain.RealReports
Imports System.Web.Services
Imports System.Xml
Imports System.Runtime.InteropServices

Partial Module WebSerMethod

    ''' <summary>
    ''' Fetches scrip master rows changed since LastLoginDT and returns them as a DataTable. It
    ''' returns Nothing when the reply is missing or has no rows, and also on any exception, so a
    ''' caller cannot tell "no updates" apart from a failure.
    ''' </summary>
    Public Function GetUpdateScripMasterNew(ByVal LastLoginDT As Long) As DataTable
        Try

            Dim urls As New System.Uri(m_WebServiceURL & "Equity.asmx")

            Dim authCookie As System.Net.Cookie
            authCookie = New System.Net.Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            ' No Domain is set on this cookie, unlike the service.asmx calls, so its scope comes
            ' from the Equity.asmx URI passed to Add.
            webRefReports.CookieContainer.Add(urls, authCookie)

            Dim dsGetScripMaster As New DataSet
            Dim sResponseXml As Xml.XmlElement
            Dim sT As XmlTextReader
            Dim dt As DataTable
            ' Clone copies only the schema of g_DSScripMaster, so the reply is read into the
            ' master's table layout while the master's own rows stay untouched.
            dsGetScripMaster = g_DSScripMaster.Clone
            sResponseXml = webRefReports.GetLatestScripUpdateNew(LastLoginDT)
            If Not sResponseXml Is Nothing Then
                sT = New XmlTextReader(New StringReader(sResponseXml.OuterXml))
                dsGetScripMaster.ReadXml(sT)
                ' Only the first table is returned; any further tables in the reply are dropped.
                If dsGetScripMaster.Tables.Count > 0 AndAlso dsGetScripMaster.Tables(0).Rows.Count > 0 Then
                    dt = dsGetScripMaster.Tables(0)
                    Return dt
                End If
            End If
        Catch webEx As System.Net.WebException
            WebDownMess(webEx.Message)
            ErrorLog(webEx.StackTrace, webEx.ToString())
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())

        End Try
        Return Nothing

    End Function

    ''' <summary>
    ''' Asks the service for the login message for this client. The reply is shown later by
    ''' WebRefTTAdv_SendMsgOnLoginCompleted, not returned here.
    ''' </summary>
    Public Function ShowMsgOnLogin(ByVal ClientCode As String, ByVal ClientType As Short, ByVal ConnctivityType As Short) As String
        Try
            Dim urls As New System.Uri(m_WebServiceURL & "service.asmx")
            Dim authCookie As System.Net.Cookie
            authCookie = New System.Net.Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            authCookie.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(urls, authCookie)

            ' Stamping both access times here pushes back CheckServer's next keep-alive ping.
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            WebRefTTAdv.SendMsgOnLoginAsync(ClientCode, ClientType, ConnctivityType, GetRandomNum("ShowMsgOnLogin"))
        Catch webEx As System.Net.WebException
            WebDownMess(webEx.Message)
            ErrorLog(webEx.StackTrace, webEx.ToString())
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            ' Only non-web exceptions return text; success and the WebException path fall through
            ' and return Nothing.
            Return ex.Message
        End Try
    End Function

    Private Sub WebRefTTAdv_SendMsgOnLoginCompleted(ByVal sender As Object, ByVal e As SendMsgOnLoginCompletedEventArgs) Handles WebRefTTAdv.SendMsgOnLoginCompleted
        Try
            ' Reading e.Result rethrows any error of the failed call, which is then caught and
            ' logged below.
            DisplayMsgOnLogin(e.Result)
        Catch webEx As System.Net.WebException
            WebDownMess(webEx.Message)
            ErrorLog(webEx.StackTrace, webEx.ToString())
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())

        End Try
    End Sub

    ''' <summary>
    ''' Synchronous call that returns the service's bulk order count for the client type. Every
    ''' failure yields 0, either explicitly or through the function's default.
    ''' </summary>
    Public Function BulkOrderCount(ByVal iClienttype As String) As Integer
        Try

            Dim urls As New System.Uri(m_WebServiceURL & "service.asmx")

            Dim authCookie As System.Net.Cookie
            authCookie = New System.Net.Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            authCookie.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(urls, authCookie)

            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            Return WebRefTTAdv.BulkOrderCount(iClienttype)

        Catch webEx As System.Net.WebException
            WebDownMess(webEx.Message)
            ErrorLog(webEx.StackTrace, webEx.ToString())
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            Return 0
        End Try
    End Function


    ''' <summary>
    ''' Gunzips data in memory and returns the bytes, or Nothing on any exception, such as input
    ''' that is not valid GZip.
    ''' </summary>
    Public Function Decompress(ByVal data As Byte()) As Byte()
        Try
            ' The compressed length is passed as the read block size, so the output buffer grows
            ' in steps of that size.
            Dim deflateStream As New System.IO.Compression.GZipStream(New MemoryStream(data), System.IO.Compression.CompressionMode.Decompress)

            ' Create a byte array large enough to hold the decompressed data
            Return ExtractBytesFromStream(deflateStream, data.Length)

        Catch ex As Exception

            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads the whole stream into a new array by growing it one block at a time. For example, with
    ''' dataBlock 100 and a 150-byte stream: the array grows to 101 and takes 100 bytes, grows to
    ''' 201 and takes 50, grows to 251 and reads 0, and is then trimmed to 150.
    ''' </summary>
    Public Function ExtractBytesFromStream(ByVal stream As Stream, ByVal dataBlock As Integer) As Byte()

        Try

            Dim readData As Byte() = Nothing
            Dim ofst As Integer = 0

            Do
                'increse array size for Total Received data
                ReDim Preserve readData(ofst + dataBlock)
                'read dataBlock size of data
                Dim bytesRead As Integer = stream.Read(readData, ofst, dataBlock)

                '  read will return 0 at end of stream
                If bytesRead = 0 Then Exit Do
                'increment offset to point to next bytes block 
                ofst += bytesRead

            Loop

            ' Trims the spare tail so the length equals the bytes read. On an empty stream ofst is
            ' 0 and ReDim to -1 gives an empty array, not Nothing.
            ReDim Preserve readData(ofst - 1)

            Return readData

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Shows a modal connection warning, with the exception text appended after a blank line.
    ''' Failures while showing it are only logged.
    ''' </summary>
    Private Sub WebDownMess(ByVal p_sErrorMessage As String)
        Try
            Dim sMessageStr As String = "Please check your internet connection. May be your internet connecton is down" & vbCrLf & "Application unable to connect with server" & vbCrLf & vbCrLf & p_sErrorMessage
            MsgBox(sMessageStr, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Trade Station")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Sends an asynchronous BAQT_LinkNew request for the client. The reply goes to BAQT_Test
    ''' through the completed handler. Like ShowMsgOnLogin, it returns text only for non-web
    ''' exceptions.
    ''' </summary>
    Public Function BAQT_Link(ByVal sClientCode As String) As String

        Try
            Dim urls As New System.Uri(m_WebServiceURL & "service.asmx")
            Dim authCookie As System.Net.Cookie
            authCookie = New System.Net.Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            authCookie.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(urls, authCookie)

            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            WebRefTTAdv.BAQT_LinkNewAsync(sClientCode, GetRandomNum("GetOwnerCodeReq"))


        Catch webEx As System.Net.WebException
            WebDownMess(webEx.Message)
            ErrorLog(webEx.StackTrace, webEx.ToString())
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            Return ex.Message
        End Try
    End Function

    Private Sub WebRefTTAdv_BAQT_LinkNewCompleted(ByVal sender As Object, ByVal e As BAQT_LinkNewCompletedEventArgs) Handles WebRefTTAdv.BAQT_LinkNewCompleted
        Try
            ' Reading e.Result rethrows a failed call wrapped in TargetInvocationException, which
            ' the first catch handles.
            BAQT_Test(e.Result)

        Catch webEx As System.Reflection.TargetInvocationException
            ' This catch logs before showing the connection message, while the synchronous methods
            ' show the message first.
            ErrorLog(webEx.StackTrace, webEx.ToString())
            WebDownMess(webEx.Message)

        Catch ex As Exception

            ErrorLog(ex.StackTrace, ex.ToString())

        End Try
    End Sub

    ''' <summary>
    ''' Asks the Equity service to add or remove scrips, as selected by p_ActionFlag, for
    ''' g_OrderRequestCode. Ticks come back through the completed handler below, and this function
    ''' itself returns Nothing.
    ''' </summary>
    Public Function UDP_BroadCast_Scrip(ByVal p_stReq As Byte(), ByVal p_ActionFlag As Int32) As Byte()

        Try


            Dim urls As New System.Uri(m_WebServiceURL & "Equity.asmx")

            Dim authCookie As System.Net.Cookie
            authCookie = New System.Net.Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            webRefReports.CookieContainer.Add(urls, authCookie)

            webRefReports.Add_Remove_UDPScrips_ReturnAsync(p_stReq, p_ActionFlag, g_OrderRequestCode, GetRandomNum("ScripDetail"))

        Catch webEx As System.Reflection.TargetInvocationException
            ErrorLog(webEx.StackTrace, webEx.ToString())

        Catch ex As Exception

            ErrorLog(ex.StackTrace, ex.ToString())
        End Try

    End Function

    ''' <summary>
    ''' Splits the reply into back-to-back FullTickData records, copies each into alBCastdata1 as a
    ''' BcastData keyed by token, exchange and exchange type, and passes the raw record to
    ''' ShowBcast.UseBcast_UDP.
    ''' </summary>
    Private Sub webRefReports_Add_Remove_UDPScrips_ReturnCompleted(ByVal sender As Object, ByVal e As Add_Remove_UDPScrips_ReturnCompletedEventArgs) Handles webRefReports.Add_Remove_UDPScrips_ReturnCompleted
        Try

            Dim objUDPData As Object
            Dim stUDPData As Custom.FullTickData
            Dim stBcastData As BcastData
            Dim clsBcast As New ShowBcast
            Dim iScanUDP As Integer = 0
            Dim StrLen As Integer

            Dim data As Byte() = e.Result
            If Not data Is Nothing Then
                ' StrLen is the marshalled record size. Recdata is declared with StrLen + 1 bytes,
                ' and only its first StrLen bytes are overwritten for each record.
                StrLen = Marshal.SizeOf(stUDPData)
                Dim Recdata(StrLen) As Byte

                ' With StrLen 80 and 160 bytes, records start at offsets 0 and 80, and the loop
                ' stops at 160. If the length is not a multiple of StrLen, the last Array.Copy
                ' throws, which is logged, and the records after the failure are lost.
                While (iScanUDP + 1) < data.Length
                    Array.Copy(data, iScanUDP, Recdata, 0, StrLen)
                    objUDPData = Functions.MyFunc.BuildStru(Recdata, stUDPData.GetType)
                    If objUDPData Is Nothing Then
                        ' A record that BuildStru cannot convert becomes an all-default
                        ' FullTickData, so it is still stored and passed on.
                        stUDPData = New Custom.FullTickData
                    Else
                        stUDPData = CType(objUDPData, Custom.FullTickData)
                    End If

                    stBcastData.Exch = Chr(stUDPData.Exch)
                    stBcastData.ExchType = Chr(stUDPData.ExchType)
                    stBcastData.Token = stUDPData.Token
                    stBcastData.BidQty = stUDPData.BidQty
                    ' Rates arrive as integers in hundredths; for example, 12345 becomes 123.45.
                    ' Quantities are copied without scaling.
                    stBcastData.BidRate = stUDPData.BidRate / 100
                    stBcastData.Close = stUDPData.PClose / 100
                    stBcastData.High = stUDPData.High / 100
                    stBcastData.Low = stUDPData.Low / 100
                    stBcastData.OffQty = stUDPData.OffQty
                    stBcastData.OffRate = stUDPData.OffRate / 100
                    stBcastData.Open = stUDPData.OpenRate / 100
                    stBcastData.LastRate = stUDPData.LastRate / 100
                    stBcastData.LastQty = stUDPData.LastQty
                    stBcastData.Time = Functions.MyFunc.SecondsFrom6AMToDt(stUDPData.Time, GlobalParam.LoginDt)
                    stBcastData.TotalBidQty = stUDPData.TBidQ
                    stBcastData.TotalOffQty = stUDPData.TOffQ
                    stBcastData.TotalQty = stUDPData.TotalQty

                    stBcastData.AvgRate = stUDPData.AvgRate / 100
                    stBcastData.UseInTickList = True

                    ' The key joins the token and the two exchange characters with no separator;
                    ' for example, token 500325 with "N" and "C" gives "500325NC".
                    If Not alBCastdata1.ContainsKey(CStr(stUDPData.Token) & Chr(stUDPData.Exch) & Chr(stUDPData.ExchType)) Then
                        alBCastdata1.Add(CStr(stUDPData.Token) & Chr(stUDPData.Exch) & Chr(stUDPData.ExchType), stBcastData)
                    Else
                        Dim stOldBCast As BcastData = CType(alBCastdata1(CStr(stUDPData.Token) & Chr(stUDPData.Exch) & Chr(stUDPData.ExchType)), BcastData)
                        ' A record whose TotalQty has not risen above the stored one is kept out
                        ' of the tick list. It still replaces the stored entry.
                        If stOldBCast.TotalQty >= stBcastData.TotalQty Then
                            stBcastData.UseInTickList = False
                        End If
                        alBCastdata1(CStr(stUDPData.Token) & Chr(stUDPData.Exch) & Chr(stUDPData.ExchType)) = stBcastData
                    End If

                    ' ShowBcast receives the unscaled FullTickData, not the BcastData built above.
                    clsBcast.UseBcast_UDP(stUDPData)
                    iScanUDP = iScanUDP + StrLen
                End While

                clsBcast = Nothing
            End If

        Catch webEx As System.Reflection.TargetInvocationException
            ErrorLog(webEx.StackTrace, webEx.ToString())
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())

        End Try
    End Sub


    ''' <summary>
    ''' Sends each entry of g_arrOrderConfDetailLog to OrderTimeTrace and then empties the
    ''' collection, even if sending fails partway.
    ''' </summary>
    Public Sub SendOrderTraceLog()
        Try
            Dim objOrderTimeLog As OrderTimeLog
            Dim objDic As DictionaryEntry
            Dim iCount As Integer = 0
            objOrderTimeLog = New OrderTimeLog
            If g_arrOrderConfDetailLog.Count > 0 Then
                For Each objDic In g_arrOrderConfDetailLog
                    objOrderTimeLog = CType(objDic.Value, OrderTimeLog)
                    ' All but the last five entries go asynchronously, and the rest go
                    ' synchronously. With 8 entries, iCount 0 to 2 are async and 3 to 7 are sync.
                    ' With 5 or fewer entries, every send is synchronous.
                    If g_arrOrderConfDetailLog.Count > 2 And (g_arrOrderConfDetailLog.Count - 5) > iCount Then
                        WebRefTTAdv.OrderTimeTraceAsync(objOrderTimeLog.UniqueOrderOD, objOrderTimeLog.SendTo5PConfirmationTime, objOrderTimeLog.RMSConfirmationTime, objOrderTimeLog.ExchConfirmationTime, GetRandomNum("OrderLog"))
                    Else
                        WebRefTTAdv.OrderTimeTrace(objOrderTimeLog.UniqueOrderOD, objOrderTimeLog.SendTo5PConfirmationTime, objOrderTimeLog.RMSConfirmationTime, objOrderTimeLog.ExchConfirmationTime)
                    End If
                    iCount = iCount + 1
                Next
            End If
        Catch webEx As System.Reflection.TargetInvocationException
            ErrorLog(webEx.StackTrace, webEx.ToString())
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        Finally
            ' Clearing in Finally drops any entries that were not sent when an exception stopped
            ' the loop.
            g_arrOrderConfDetailLog.Clear()
        End Try
    End Sub

    Public Sub SendErrorLog()
        Try
            Dim strErrorLog As String()
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            ReDim strErrorLog(g_ErrorLog25.Count - 1)

        Catch webEx As System.Reflection.TargetInvocationException
            ErrorLog(webEx.StackTrace, webEx.ToString())
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        Finally
            ' Clears the order-trace collection that SendOrderTraceLog sends, whether or not the
            ' block above threw.
            g_arrOrderConfDetailLog.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' Requests market depth for the scrips in p_stReq, under g_OrderRequestCode. The reply is
    ''' handled by the completed handler below, and this function returns Nothing.
    ''' </summary>
    Public Function Market_Depth_UDPScrips(ByVal p_stReq As Byte()) As Byte()

        Try


            Dim urls As New System.Uri(m_WebServiceURL & "Equity.asmx")

            Dim authCookie As System.Net.Cookie
            authCookie = New System.Net.Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            webRefReports.CookieContainer.Add(urls, authCookie)

            webRefReports.MarketDepth_UDPScrips_ReturnAsync(p_stReq, g_OrderRequestCode, GetRandomNum("UDPScrips"))

        Catch webEx As System.Reflection.TargetInvocationException
            ErrorLog(webEx.StackTrace, webEx.ToString())

        Catch ex As Exception

            ErrorLog(ex.StackTrace, ex.ToString())
        End Try

    End Function

    ''' <summary>
    ''' Turns the reply into a CashNSE_BidOffer and hands it to ShowBcast.ShowBidOff.
    ''' </summary>
    Private Sub webRefReports_MarketDepth_UDPScrips_ReturnCompleted(ByVal sender As Object, ByVal e As MarketDepth_UDPScrips_ReturnCompletedEventArgs) Handles webRefReports.MarketDepth_UDPScrips_ReturnCompleted
        Try

            If Not e.Result Is Nothing Then
                Dim _obj_CSPidateAppln As Object
                Dim CSPTrans_update_BidOff As CashNSE_BidOffer
                ' The whole reply is read as a single record, unlike the tick handler, which walks
                ' several records.
                _obj_CSPidateAppln = Functions.MyFunc.BuildStru(e.Result, CSPTrans_update_BidOff.GetType)
                If _obj_CSPidateAppln Is Nothing Then
                    CSPTrans_update_BidOff = New CashNSE_BidOffer
                Else
                    CSPTrans_update_BidOff = CType(_obj_CSPidateAppln, CashNSE_BidOffer)
                End If
                Dim clsBcast As New ShowBcast
                clsBcast.ShowBidOff(CSPTrans_update_BidOff)
            End If

        Catch webEx As System.Reflection.TargetInvocationException
            ErrorLog(webEx.StackTrace, webEx.ToString())

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Synchronous SetPLM call for g_OrderRequestCode. It returns True only when the service
    ''' replies 1, and False for any other reply or any exception.
    ''' </summary>
    Public Function ResetPLM() As Boolean
        Try


            Dim urls As New System.Uri(m_WebServiceURL & "service.asmx")

            Dim authCookie As System.Net.Cookie
            authCookie = New System.Net.Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            authCookie.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(urls, authCookie)

            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            If WebRefTTAdv.SetPLM(g_OrderRequestCode) = 1 Then
                Return True
            Else
                Return False
            End If

        Catch webEx As System.Reflection.TargetInvocationException
            ErrorLog(webEx.StackTrace, webEx.ToString())
            Return False
        Catch ex As Exception

            ErrorLog(ex.StackTrace, ex.ToString())
            Return False

        End Try
    End Function

    ''' <summary>
    ''' Synchronous request to drop every scrip registered under g_OrderRequestCode. Failures are
    ''' only logged.
    ''' </summary>
    Public Sub RemoveAll_UDP_Scrip()

        Try
            Dim urls As New System.Uri(m_WebServiceURL & "Equity.asmx")
            Dim authCookie As System.Net.Cookie
            authCookie = New System.Net.Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            webRefReports.CookieContainer.Add(urls, authCookie)

            webRefReports.RemoveAll_UDP_Scrip(g_OrderRequestCode)

        Catch webEx As System.Reflection.TargetInvocationException
            ErrorLog(webEx.StackTrace, webEx.ToString())

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Public Sub CheckServer()
        Try
            ' The keep-alive ping is sent only when DateDiff reports more than 9 minutes since
            ' g_dtLastAccessOfZalbevan, so every call that stamps that field postpones the ping.
            If DateDiff(DateInterval.Minute, g_dtLastAccessOfZalbevan, GetDate) > 9 Then
                Dim urls As New System.Uri(m_WebServiceURL & "service.asmx")

                Dim authCookie As System.Net.Cookie
                authCookie = New System.Net.Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
                authCookie.Domain = My.Settings.CookieDomain
                WebRefTTAdv.CookieContainer.Add(urls, authCookie)

                ' The ping is asynchronous. CheckServer returns at once, and the access time is
                ' updated only in WebRefTTAdv_CheckServiceCompleted.
                WebRefTTAdv.CheckServiceAsync()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Restamps the last-access time without looking at e.Error, so the next ping waits a full
    ''' interval whether or not this one succeeded.
    ''' </summary>
    Private Sub WebRefTTAdv_CheckServiceCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles WebRefTTAdv.CheckServiceCompleted
        Try
            g_dtLastAccessOfZalbevan = GetDate()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Returns the order warning DataSet for a client and scrip, caching each answer in
    ''' g_OrderWarningMsg so that later calls skip the service and the access-time stamps.
    ''' </summary>
    Public Function GetOrderWarning(ByVal p_ClientCode As String, ByVal p_Exch As String, ByVal P_ExchType As String, ByVal p_ScripCode As Long) As DataSet
        Dim dsWarningMessage As New DataSet
        Dim sResponseXml As String
        Try
            ' The key is the four values joined directly; for example, "C1", "N", "C" and 500325
            ' give "C1NC500325".
            If g_OrderWarningMsg.ContainsKey(p_ClientCode & p_Exch & P_ExchType & CStr(p_ScripCode)) Then
                Return CType(g_OrderWarningMsg(p_ClientCode & p_Exch & P_ExchType & CStr(p_ScripCode)), DataSet)
            End If
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()

            Dim _XmlElement As Xml.XmlElement
            Dim urls As New System.Uri(m_WebServiceURL & "service.asmx")
            Dim authCookie As System.Net.Cookie
            authCookie = New System.Net.Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            authCookie.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(urls, authCookie)

            _XmlElement = WebRefTTAdv.GetOrderWarningMessage(p_ClientCode, p_Exch, P_ExchType, p_ScripCode)

            ' A Nothing reply is cached as an empty DataSet, so this scrip is not asked for again.
            If _XmlElement Is Nothing Then
                If Not g_OrderWarningMsg.ContainsKey(p_ClientCode & p_Exch & P_ExchType & CStr(p_ScripCode)) Then
                    g_OrderWarningMsg.Add(p_ClientCode & p_Exch & P_ExchType & CStr(p_ScripCode), dsWarningMessage)
                End If
                Return dsWarningMessage
            End If

            sResponseXml = _XmlElement.OuterXml
            Dim sT As New XmlTextReader(New StringReader(sResponseXml))
            dsWarningMessage.ReadXml(sT)
            ' The check guards against a duplicate-key Add. The cached DataSet is the same
            ' instance that is returned, so changes a caller makes to it also change the cache.
            If Not g_OrderWarningMsg.ContainsKey(p_ClientCode & p_Exch & P_ExchType & CStr(p_ScripCode)) Then
                g_OrderWarningMsg.Add(p_ClientCode & p_Exch & P_ExchType & CStr(p_ScripCode), dsWarningMessage)
            End If
            Return dsWarningMessage
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            ' After an exception, the DataSet is returned as far as it was filled, and it is not
            ' cached, so the next call tries the service again.
            Return dsWarningMessage

        End Try
    End Function

    Public Sub GetVSATBlocked_Request()
        Try
            Dim urls As New System.Uri(m_WebServiceURL & "Equity.asmx")
            Dim authCookie As System.Net.Cookie
            authCookie = New System.Net.Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            webRefReports.CookieContainer.Add(urls, authCookie)
            ' Sends the local IP from GlobalParam.stLogin. The block flags are set later by the
            ' completed handler.
            webRefReports.GetVSAT_BlockRequestAsync(GlobalParam.stLogin.LocalIP, GetRandomNum("VSAT"))
        Catch webEx As System.Reflection.TargetInvocationException
            ErrorLog(webEx.StackTrace, webEx.ToString())
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' The reply holds one flag per facility, comma-separated in VSAT_Block_Req order ("N" = open);
    ''' an empty reply leaves every facility open.
    ''' </summary>
    Private Sub webRefReports_GetVSAT_BlockRequestCompleted(ByVal sender As Object, ByVal e As GetVSAT_BlockRequestCompletedEventArgs) Handles webRefReports.GetVSAT_BlockRequestCompleted
        Try
            ' If the reply is empty or Nothing, Split returns one empty element, and the If below
            ' then supplies "N" without indexing arrData.
            Dim arrData() As String = Split(e.Result, ",")
            ' Held as ValueType (not Object) so every field is set on this one boxed copy.
            Dim oFlags As ValueType = VSAT_Block_Req_Flag
            ' Each enum member's numeric value is used as the index into the reply. A reply with
            ' fewer fields than members throws before the assignment below, and
            ' VSAT_Block_Req_Flag keeps its old value.
            For Each eReq As VSAT_Block_Req In [Enum].GetValues(GetType(VSAT_Block_Req))
                ' Reflection looks up the field with the same name as the enum member, so each
                ' VSAT_Block_Req member needs a field of that name in VSAT_Block_Request.
                GetType(VSAT_Block_Request).GetField(eReq.ToString).SetValue(oFlags, If(e.Result = "", "N", arrData(eReq)))
            Next
            ' The flags are written back only after every field has been set, so a failed reply
            ' never leaves them partly updated.
            VSAT_Block_Req_Flag = CType(oFlags, VSAT_Block_Request)
        Catch webEx As System.Reflection.TargetInvocationException
            ErrorLog(webEx.StackTrace, webEx.ToString())
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
End Module
