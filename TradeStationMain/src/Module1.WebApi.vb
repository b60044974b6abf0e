Partial Public Module Module1

#Region "Broker REST services"

    ''' <summary>
    ''' Posts a request as JSON to a broker REST service (with the service's user and password
    ''' headers and the session cookie) and reads the JSON reply; Nothing when the call fails.
    ''' </summary>
    Private Function PostJson(Of TRes)(ByVal sUrl As String, ByVal objReq As Object) As TRes
        Try
            Dim req As Net.HttpWebRequest = CType(Net.WebRequest.Create(sUrl), Net.HttpWebRequest)
            req.ContentType = "application/json; charset=utf-8"
            req.Method = "POST"
            req.Accept = "text/JSON"
            req.Headers.Add("UserID:" & WebSerMethod.MUserID)
            req.Headers.Add("Password:" & WebSerMethod.MPassword)
            req.CookieContainer = WebSerMethod.CookieToken
            If g_AuthTokenValueloginWebAPI <> "" Then req.CookieContainer.Add(New Uri(sUrl), New Net.Cookie("5paisacookie", g_AuthTokenValueloginWebAPI))
            Dim data As Byte() = New System.Text.UTF8Encoding().GetBytes(Newtonsoft.Json.JsonConvert.SerializeObject(objReq))
            req.ContentLength = data.Length
            Using stream As IO.Stream = req.GetRequestStream()
                stream.Write(data, 0, data.Length)
            End Using
            Using reader As New IO.StreamReader(req.GetResponse().GetResponseStream())
                Return Newtonsoft.Json.JsonConvert.DeserializeObject(Of TRes)(reader.ReadToEnd())
            End Using
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString & vbCrLf & sUrl)
        End Try
        Return Nothing
    End Function

    Private Function NewReqHeader(ByVal sRequestCode As String) As Custom.ReqHeader
        Return New Custom.ReqHeader With {.appName = "5PTRADE", .appVer = "1.0", .key = WebSerMethod.HeaderKey, .requestCode = sRequestCode, .osName = "WINDOWS"}
    End Function

    ''' <summary>
    ''' The brokerage calculator: the charges of an order before it is placed.
    ''' </summary>
    Public Function Othercharges(ByVal req As Custom.OtherChargesReq) As Custom.OtherChargesRes
        Return PostJson(Of Custom.OtherChargesRes)(WebSerMethod.MServiceURLOC & "OtherCharges", req)
    End Function

    ''' <summary>
    ''' Sends the slices of a sliced order together.
    ''' </summary>
    Public Function BulkorderAPI(ByVal lstOrders As List(Of Custom.OrderReqBulkData)) As Custom.OrderResponsetBulk
        Dim objReq As New Custom.OrderRequestBulk
        objReq.head = NewReqHeader("5PBulkOrdReq")
        objReq.body.ClientCode = g_ClientCode : objReq.body.AppSource = AppSource.ODIN_WEB : objReq.body.OrderRequestData = lstOrders
        Return PostJson(Of Custom.OrderResponsetBulk)(WebSerMethod.MServiceURL & "/V1/BulkOrderRequest", objReq)
    End Function

    ''' <summary>
    ''' The client's net positions (net-wise: with the quantities brought forward), one row per
    ''' scrip and product, MTF positions included.
    ''' </summary>
    Public Function NetpositionDataAPInewNetwise() As DataSet
        Dim objReq As New Custom.NetpositionReq
        objReq.head = NewReqHeader("NetPositionNetWiseV10")
        objReq.body.ClientCode = g_ClientCode
        Dim objRes As Custom.NetPositionNetWiseV10Res = PostJson(Of Custom.NetPositionNetWiseV10Res)(WebSerMethod.MServiceURL & "/V10/NetPositionNetWise", objReq)
        If objRes Is Nothing OrElse objRes.body Is Nothing Then Return Nothing
        Dim ds As New DataSet
        ds.Tables.Add(ConvertToDataTable(objRes.body.NetPositionDetail.Concat(objRes.body.MTFNetPositionDetail)))
        Return ds
    End Function

    ''' <summary>
    ''' The client's positions of the day only.
    ''' </summary>
    Public Function NetpositionDataDaywise() As DataSet
        Dim objReq As New Custom.NetpositionReq
        objReq.head = NewReqHeader("NetPositionDayWiseV7")
        objReq.body.ClientCode = g_ClientCode
        Dim objRes As Custom.NetPositionDetailNetWiseV7Res = PostJson(Of Custom.NetPositionDetailNetWiseV7Res)(WebSerMethod.MServiceURL & "/V7/NetPositionDayWise", objReq)
        If objRes Is Nothing OrElse objRes.body Is Nothing Then Return Nothing
        Dim ds As New DataSet
        ds.Tables.Add(ConvertToDataTable(objRes.body.NetPositionDetail.Concat(objRes.body.MTFNetPositionDetail)))
        Return ds
    End Function

    ''' <summary>
    ''' The client's VTT (valid till triggered) orders.
    ''' </summary>
    Public Function VTTOrders() As Custom.GetVTTOrderRes
        Dim objReq As New Custom.GetVTTOrderReq
        objReq.head = NewReqHeader("GetVTTOrder")
        objReq.body.ClientCode = g_ClientCode
        Return PostJson(Of Custom.GetVTTOrderRes)(WebSerMethod.MServiceURL & "/V1/GetVTTOrder", objReq)
    End Function

    ''' <summary>
    ''' "Y" when the client has opted for Pay Later (the margin trading facility), else "N".
    ''' </summary>
    Public Function checkISMTF() As String
        Dim objReq As New With {.head = NewReqHeader("GetMarginPlusStatus"), .body = New Custom.ClientCodeReqBody With {.ClientCode = g_ClientCode}}
        Dim objRes As Custom.GetMarginPlusStatusRes = PostJson(Of Custom.GetMarginPlusStatusRes)(WebSerMethod.MServiceURL & "/GetMarginPlusStatus", objReq)
        If objRes IsNot Nothing AndAlso objRes.body IsNot Nothing AndAlso UCase(Trim(objRes.body.MTFOpted)) = "YES" Then Return "Y"
        Return "N"
    End Function

    ''' <summary>
    ''' Shows the exchange's warnings on a scrip (surveillance measures and the like) before an
    ''' order on it: every row of the warning table, once per message.
    ''' </summary>
    Public Sub DisplayOrderWarning(ByVal dsWarning As DataSet, ByVal sSymbol As String)
        Try
            If dsWarning Is Nothing OrElse dsWarning.Tables.Count = 0 OrElse dsWarning.Tables(0).Rows.Count = 0 Then Exit Sub
            Dim sb As New System.Text.StringBuilder
            For Each dr As DataRow In dsWarning.Tables(0).Rows
                For Each oValue As Object In dr.ItemArray
                    If Not IsDBNull(oValue) AndAlso Trim(CStr(oValue)) <> "" Then sb.AppendLine(Trim(CStr(oValue)))
                Next
            Next
            If sb.Length > 0 Then MsgBox(sb.ToString, MsgBoxStyle.Exclamation, "Warning : " & sSymbol)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

End Module
