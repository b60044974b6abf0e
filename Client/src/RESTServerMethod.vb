' Sends trading orders and exchange-confirmation requests to a REST server as form-style POSTs and
' returns binary replies to the receiver code. Binary payloads travel as base64 text: Byte2Str
' encodes outgoing order bytes and Str2Byte decodes replies. SendOrderToREST_Thread packs an
' order, keeps a copy in m_OrderValues for the parameterless SendOrderToREST, and posts it on a
' new thread. Send_Request_ForExchConfirmation polls the server, calling itself again while the
' server answers with a short retry packet.
Imports System.IO
Imports System.Text.StringBuilder
Imports System.Text
Imports System.Security.Cryptography
Imports System.Net
Imports Functions

Module RESTServerMethod

    ''' <summary>
    ''' Holds the last order packed by SendOrderToREST_Thread, so that SendOrderToREST() without
    ''' arguments resends that order.
    ''' </summary>
    Private m_OrderValues As OrderPacket
    Private Structure OrderPacket
        Public sClientCode As String
        Public iLocalOrderID As Int32
        Public bByteData() As Byte
        Public bProcClient As Boolean
    End Structure

    ''' <summary>
    ''' paramVal must have at least as many entries as paramName. Names and values are appended
    ''' unencoded, so names {"A","B"} and values {"1","2"} give the body "A~1&amp;B~2". The whole
    ''' reply is returned as a string.
    ''' </summary>
    Private Function HttpPost(ByVal url As String, ByVal paramName() As String, ByVal paramVal() As String) As String
        Dim strPost As String
        Dim stRequest As StreamWriter
        Dim objRequest As HttpWebRequest
        Dim objResponse As HttpWebResponse
        Dim srReader As StreamReader
        Dim strResult As String

        'Used to build entire input
        Dim sbParams As System.Text.StringBuilder

        'The post data is a regular string.
        Dim bytes() As Byte

        'Prepare web request...
        objRequest = CType(HttpWebRequest.Create(New Uri(url)), HttpWebRequest)

        'We are using POST.
        objRequest.Method = "POST"

        'Start building our POST 
        sbParams = New StringBuilder

        For i As Integer = 0 To paramName.Length - 1
            sbParams.Append(paramName(i))
            'To get param values append with the name.
            sbParams.Append("~")
            'Append the value of the param.
            sbParams.Append(paramVal(i))
            ' The separator goes only between pairs, so the body never ends with "&".
            If i < paramName.Length - 1 Then
                sbParams.Append("&")
            End If
        Next

        '----- POST form data
        'Convert Post string to Byte Stream.
        bytes = System.Text.Encoding.UTF8.GetBytes(sbParams.ToString)
        '----- #7 Add Content Length
        objRequest.ContentLength = bytes.Length
        '----- #8 Get Request Write Stream and Write Bytes.
        Using stRequestStream As System.IO.Stream = objRequest.GetRequestStream()
            stRequestStream.Write(bytes, 0, bytes.Length)
        End Using
        strPost = Nothing
        '----- #9 Make get response.
        objResponse = CType(objRequest.GetResponse, HttpWebResponse)
        ' The Finally closes the response even when reading it throws. The exception still reaches
        ' the caller.
        Try
            srReader = New StreamReader(objResponse.GetResponseStream)
            strPost = srReader.ReadToEnd()
            srReader.Close()
        Finally
            objResponse.Close()
        End Try
        Return strPost

    End Function

    ''' <summary>
    ''' Only errors raised while building or starting the thread are logged here. Failures during
    ''' the post are handled inside SendOrderToREST on the worker thread.
    ''' </summary>
    Public Sub SendOrderToREST_Thread(ByVal p_sClientcode As String, ByVal p_iLocalOrderID As Int32, ByVal bytes() As Byte, ByVal p_bProcClient As Boolean)
        Try
            Dim oOrder As OrderPacket
            oOrder.sClientCode = p_sClientcode
            oOrder.iLocalOrderID = p_iLocalOrderID
            oOrder.bByteData = bytes
            oOrder.bProcClient = p_bProcClient
            m_OrderValues = oOrder

            ' The lambda passes the local packet, so this thread does not read m_OrderValues.
            Dim oThreadOrdToRest As New System.Threading.Thread(Sub() SendOrderToREST(oOrder))
            oThreadOrdToRest.Priority = Threading.ThreadPriority.AboveNormal
            oThreadOrdToRest.Name = "SendOrderToREST_Thread"
            oThreadOrdToRest.Start()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub SendOrderToREST()
        SendOrderToREST(m_OrderValues)
    End Sub

    ''' <summary>
    ''' Any exception, from the network or from a reply that cannot be decoded, marks the local
    ''' order as failed and shows the reject on the message board and in the confirmation window.
    ''' </summary>
    Private Sub SendOrderToREST(ByVal p_oOrder As OrderPacket)
        Try
            Dim paramNames(5) As String
            Dim paramValues(5) As String
            paramNames(0) = "ClientCode"
            paramValues(0) = p_oOrder.sClientCode
            paramNames(1) = "LocalOrderID"
            paramValues(1) = CStr(p_oOrder.iLocalOrderID)
            paramNames(2) = "OrdBytes"
            ' Raw order bytes are sent as base64 text, so the body holds only printable
            ' characters.
            paramValues(2) = Byte2Str(p_oOrder.bByteData)
            paramNames(3) = "LocalIP"
            paramValues(3) = GlobalParam.InteractiveLocalIP
            paramNames(4) = "PropriteryOrd"
            paramValues(4) = CStr(p_oOrder.bProcClient)
            paramNames(5) = "OrderRequesterType"
            paramValues(5) = CStr(GlobalParam.iClientType)

            Dim strReturn As String
            Dim bytes() As Byte

            strReturn = HttpPost("http://tradeserver.example/PubREST1/Order/", paramNames, paramValues)
            bytes = Str2Byte(strReturn)
            ' Str2Byte gives Nothing for a reply it cannot decode: the order is then reported failed, as on a network error.
            If bytes Is Nothing Then Throw New FormatException("The order reply could not be decoded")

            ' An empty reply decodes to an empty array and is dropped without reporting a failure.
            If Not bytes Is Nothing AndAlso bytes.Length > 0 Then
                Receiver.ProcessBytesRes(bytes, TcpReceiver.ByteResSource.Web)
            End If
        Catch ex As Exception
            FailedToSendOrder(p_oOrder.iLocalOrderID)
            frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", True, ConfirmationType.TradeReject, p_oOrder.sClientCode)
            frmMsg.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False, False)
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Blocks the calling thread with its sleeps. The first call waits 2000 ms and later calls wait
    ''' 1000 ms. Each post sends RequestCount as the received count plus one. Polling continues only
    ''' through recursion on a short reply, and any call with a count of 10 or more returns at once.
    ''' </summary>
    Public Sub Send_Request_ForExchConfirmation(ByVal p_lBrokerOrderID As Int64, ByVal p_iRequestCount As Int16)
        Dim oRows() As DataRow
        Try
            If p_iRequestCount >= 10 Then Exit Sub
            Dim paramNames(1) As String
            Dim paramValues(1) As String
            paramNames(0) = "BrokerOrderID"
            paramValues(0) = CStr(p_lBrokerOrderID)
            paramNames(1) = "RequestCount"
            paramValues(1) = CStr(p_iRequestCount + 1)
            If p_iRequestCount = 0 Then
                System.Threading.Thread.Sleep(2000)
            Else
                System.Threading.Thread.Sleep(1000)
            End If

            Dim sFilter As String
            sFilter = "BrokerOrderId='" & CStr(p_lBrokerOrderID) & "'"

            oRows = GetDataRow(g_DSOrderHistory, sFilter)
            ' Asks the server only while the order history row still has the prepared-for-exchange
            ' status. Once the status changes, or no row matches, polling stops.
            If oRows.GetUpperBound(0) >= 0 AndAlso oRows(0)("Status") = OrdStatusPrepforExch Then
                Dim strReturn As String
                Dim bytes() As Byte
                strReturn = HttpPost("http://tradeserver.example/PubREST1/OrderConfReq/", paramNames, paramValues)
                bytes = Str2Byte(strReturn)
                ' A reply of 0 or 1 bytes is ignored. Replies of 2 to 9 bytes are read as a retry
                ' packet, and anything longer is passed on as exchange data.
                If Not bytes Is Nothing AndAlso bytes.Length > 1 Then
                    If bytes.Length <= 9 Then
                        Dim stOrderRequest As New Custom.GetExchConfirmation
                        stOrderRequest = CType(MyFunc.BuildStru(bytes, stOrderRequest.GetType), Custom.GetExchConfirmation)
                        ' The next round uses the broker order ID and the count that the server
                        ' returned, not the values of this call.
                        Send_Request_ForExchConfirmation(stOrderRequest.BrokerOrderID, CShort(CUInt(stOrderRequest.RequestCount)))
                    Else
                        Receiver.AcceptData_UDP(bytes)
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' On any decoding error the exception is logged and the function returns Nothing.
    ''' </summary>
    Public Function Str2Byte(ByVal sData As String) As Byte()
        Try
            ' Spaces are turned back into '+', a base64 character, for text in which '+' arrived
            ' as a space.
            If InStr(sData, " ", CompareMethod.Text) > 0 Then sData = Microsoft.VisualBasic.Strings.Replace(sData, " ", "+", 1, -1, CompareMethod.Text)
            Dim oMemoryStream As New MemoryStream(0)
            ' With DoNotIgnoreWhiteSpaces, any remaining whitespace makes the transform throw.
            Dim oCryptoStream As New CryptoStream(oMemoryStream, New System.Security.Cryptography.FromBase64Transform(FromBase64TransformMode.DoNotIgnoreWhiteSpaces), CryptoStreamMode.Write)
            Dim oSWEncrypted As New StreamWriter(oCryptoStream)
            oSWEncrypted.Write(sData)

            ' Closing the writer flushes the text into the transform, and closing the crypto
            ' stream writes the final block. Only after both closes does ToArray hold every
            ' decoded byte.
            oSWEncrypted.Close()
            oCryptoStream.Close()
            Return oMemoryStream.ToArray()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' For example, bytes {1,2,3} give "AQID". On error the exception is logged and the function
    ''' returns Nothing.
    ''' </summary>
    Public Function Byte2Str(ByVal aData() As Byte) As String
        Try
            Dim oMemoryStream As New MemoryStream(aData)
            Dim oCryptoStream As New CryptoStream(oMemoryStream, New System.Security.Cryptography.ToBase64Transform(), CryptoStreamMode.Read)
            Dim oSR As New StreamReader(oCryptoStream)
            Return oSR.ReadToEnd()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

End Module
