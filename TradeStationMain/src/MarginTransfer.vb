' Lets a client choose depository holdings for a margin transfer, posts the chosen ISINs and
' quantities to a web service, and opens the page that comes back in a browser form. GetDPHolding
' fills grdauthorize from a holdings call. For the "mnuMargint" menu it then runs calculateMargin,
' which sets IsMargintrnfer1 or IsMargintrnfer2 from the total holding value and shows the form.
' The Load handler lays the form out from those flags, so one of them must be set before Show. In
' the second mode the grid handlers keep updatedvalue and lblvalidation up to date, and
' btnAuthorizeNow only posts while lblvalidation is empty.
Imports System.Net
Imports System.Text
Imports System.IO
Imports System.Web.Script.Serialization
Public Class MarginTransfer
    ''' <summary>
    ''' Set by calculateMargin when the total MarginQty × Rate is 200000 or more. In this mode the
    ''' user ticks rows and edits TransferQty, and only ticked rows with a quantity above zero are
    ''' sent.
    ''' </summary>
    Public Property IsMargintrnfer2 As Boolean = False
    ''' <summary>
    ''' Running total of TransferQty × Rate over the ticked rows, shown in lblmrgnval.
    ''' CellValueChanged changes it one row at a time, and CellEndEdit rebuilds it from every ticked
    ''' row. Because it is a Long, each stored sum is rounded to a whole number.
    ''' </summary>
    Public updatedvalue As Long
    ''' <summary>
    ''' Starts True, so CellValueChanged and CellEndEdit ignore the grid events raised while
    ''' GetDPHolding fills rows before the form loads. It is cleared only at the end of Load.
    ''' </summary>
    Dim m_IsFormLoading As Boolean = True
    Public CellOldValue As String = ""
    ''' <summary>
    ''' Set by calculateMargin when the total holding value is under 200000. The whole available
    ''' quantity of every row is then sent, and the grid is hidden.
    ''' </summary>
    Public Property IsMargintrnfer1 As Boolean = False


    Private Sub MarginTransfer_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            m_IsFormLoading = True


            ' Second mode: only Label3 is hidden, and the grid stays visible for ticking and
            ' editing. If neither flag is set, the layout is left as designed.
            If (IsMargintrnfer2) Then

                Label3.Visible = False

            ElseIf (IsMargintrnfer1) Then
                ' First mode: the user picks nothing, so the grid is hidden, lblmrgnval is moved
                ' up to carry the authorization notice, Panel1 is moved just below it, and the
                ' form is shortened to 340.
                pnlgrid.Visible = False
                lblmrgnval.Text = ""
                lblmrgnval.Location = New Point(8, 56)
                lblmrgnval.Text = "Your Authorization will be required to complete this transaction                                                                 " & vbCrLf & "Authorization is a mandatory requirement by regulator "
                Panel1.Location = New Point(4, 115)
                lblvalidation.Visible = False
                Me.Height = 340

            End If


        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            ' Runs even when an exception was logged, so the grid handlers always start working
            ' once Load ends.
            m_IsFormLoading = False
        End Try
    End Sub

    ''' <summary>
    ''' Works with CurrentCellDirtyStateChanged, which commits each checkbox click at once, so this
    ''' runs on every tick or untick rather than when the cell is left.
    ''' </summary>
    Private Sub grdauthorize_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles grdauthorize.CellValueChanged
        Dim Total
        Dim TotalValue
        Try
            If m_IsFormLoading Then Return
            ' Column 0 is treated as the "All" tick box. Header clicks (row index -1) are ignored.
            If e.ColumnIndex = 0 And e.RowIndex >= 0 Then
                ' TotalValue is summed over every ticked row, including the row just changed,
                ' because its value is already committed. For example, ticked rows 100 × 1500 and
                ' 50 × 1200 give 150000 + 60000 = 210000, which is over the limit.
                For Each row As DataGridViewRow In grdauthorize.Rows
                    If Convert.ToBoolean(row.Cells("All").Value) = True Then
                        Total += row.Cells("TransferQty").Value
                        TotalValue += row.Cells("TransferQty").Value * row.Cells("Rate").Value
                    End If
                Next
                ' Copies the displayed checkbox state into Value, so the branch below reads the
                ' same boolean the user sees.
                grdauthorize.Rows.Item(e.RowIndex).Cells("All").Value = Convert.ToBoolean(grdauthorize.Rows.Item(e.RowIndex).Cells("All").EditedFormattedValue)
                If Convert.ToBoolean(grdauthorize.Rows.Item(e.RowIndex).Cells("All").Value) = True Then
                    ' Adds only this row's value instead of re-summing the grid. Ticking a row of
                    ' 100 at 250.5 adds 25050.
                    updatedvalue += grdauthorize.Rows.Item(e.RowIndex).Cells("TransferQty").Value * grdauthorize.Rows.Item(e.RowIndex).Cells("Rate").Value
                    lblmrgnval.Text = "Total Margin transfer value " + Format(Math.Round(updatedvalue, 2), "#,##0.00") & vbCrLf & "You can only authorise upto 2Lacs value at a time"

                    ' lblvalidation stays hidden, but its non-empty text is what blocks
                    ' btnAuthorizeNow_Click. A zero quantity therefore stops the post until the
                    ' text is cleared.
                    If grdauthorize.Rows.Item(e.RowIndex).Cells("TransferQty").Value = 0 Then

                        lblvalidation.Visible = False
                        lblvalidation.Text = ""
                        lblvalidation.Text = "Quantity cannot be zero"
                        MsgBox("Quantity cannot be zero")

                    End If

                    ' Setting the text after the message box keeps authorization blocked while the
                    ' ticked total is over 200000.
                    If TotalValue > 200000 Then

                        lblvalidation.Visible = False
                        MsgBox("You can only authorise upto 2Lacs value at a time")
                        lblvalidation.Text = ""
                        lblvalidation.Text = "You can only authorise upto 2Lacs value at a time"
                    End If

                Else
                    ' Unticking subtracts this row's value. The validation text is cleared only
                    ' when the remaining ticked total is 200000 or less, and clearing it also
                    ' removes a zero-quantity message.
                    updatedvalue -= grdauthorize.Rows.Item(e.RowIndex).Cells("TransferQty").Value * grdauthorize.Rows.Item(e.RowIndex).Cells("Rate").Value
                    If TotalValue > 200000 Then
                        lblvalidation.Text = "You can only authorise upto 2Lacs value at a time"
                    Else
                        lblvalidation.Text = ""
                    End If
                    lblmrgnval.Text = "Total Margin transfer value " + Format(Math.Round(updatedvalue, 2), "#,##0.00") & vbCrLf & "You can only authorise upto 2Lacs value at a time"


                End If
            End If
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Column 4 is treated as the TransferQty column. The edited quantity is held between 1 and
    ''' AvailQty, and the totals are rebuilt.
    ''' </summary>
    Private Sub grdauthorize_Cellendedit(sender As Object, e As DataGridViewCellEventArgs) Handles grdauthorize.CellEndEdit
        Dim updatedvalue1
        If m_IsFormLoading Then Return
        Try
            If e.ColumnIndex = 4 And e.RowIndex >= 0 Then
                ' A negative or non-numeric cell value cannot convert to UInteger. That conversion
                ' throws, and the inner Catch then resets the cell to the full available quantity.
                Dim intValueAvailQty As UInteger = 0
                Dim intValueRun As UInteger = 0
                intValueAvailQty = grdauthorize.Rows.Item(e.RowIndex).Cells("AvailQty").Value
                ' With nothing available, lblvalidation is made visible with whatever text it
                ' already holds.
                If intValueAvailQty = 0 Then
                    lblvalidation.Visible = True
                End If
                Try
                    intValueRun = grdauthorize.Rows.Item(e.RowIndex).Cells("TransferQty").Value
                Catch excp As Exception
                    grdauthorize.Rows.Item(e.RowIndex).Cells("TransferQty").Value = intValueAvailQty
                    intValueRun = intValueAvailQty
                End Try

                If Not IsNumeric(intValueRun) Then
                    grdauthorize.Rows.Item(e.RowIndex).Cells("TransferQty").Value = intValueAvailQty
                ElseIf intValueRun = 0 Or intValueRun > intValueAvailQty Then
                    grdauthorize.Rows.Item(e.RowIndex).Cells("TransferQty").Value = intValueAvailQty
                ElseIf intValueRun > 0 Or intValueRun <= intValueAvailQty Then
                    grdauthorize.Rows.Item(e.RowIndex).Cells("TransferQty").Value = intValueRun
                    grdauthorize.Rows.Item(e.RowIndex).Cells("AuthorizeValue").Value = Format((intValueRun * grdauthorize.Rows.Item(e.RowIndex).Cells("Rate").Value), "#,##0.00")
                    updatedvalue = 0
                    For Each dr As DataGridViewRow In grdauthorize.Rows
                        If Convert.ToBoolean(dr.Cells("All").Value) = True Then
                            updatedvalue1 += dr.Cells("TransferQty").Value * dr.Cells("Rate").Value
                            updatedvalue += dr.Cells("TransferQty").Value * dr.Cells("Rate").Value
                            lblmrgnval.Text = "Total Margin transfer value " + Format(Math.Round(updatedvalue, 2), "#,##0.00") & vbCrLf & "You can only authorise upto 2Lacs value at a time"
                        End If
                    Next
                    ' Cleared before the limit check, so an earlier zero-quantity or over-limit
                    ' message goes away once the rebuilt ticked total is 200000 or less.
                    lblvalidation.Text = ""
                    If updatedvalue1 > 200000 Then

                        lblvalidation.Visible = False
                        MsgBox("You can only authorise upto 2Lacs value at a time")
                        lblvalidation.Text = ""
                        lblvalidation.Text = "You can only authorise upto 2Lacs value at a time"
                    End If

                End If

            End If
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Not bound to a control event; btnAuthorizeNow_Click calls it directly. It builds one
    ''' "ISIN|quantity" string per row to be sent and passes the list to PostDataToCDSL.
    ''' </summary>
    Private Sub btnsellauth_Click(sender As Object, e As EventArgs)
        Try
            Dim totdps As Integer = 0
            Dim topaddvalue As Long
            Dim isin As String
            Dim intRun As Integer = 0
            Dim delqty As Object = 0
            Dim NewList As New List(Of String)

            ' First mode: ticks are ignored. Every row with AvailQty above zero is sent with its
            ' full AvailQty, for example "ISIN|25".
            If (IsMargintrnfer1) Then
                For intRun = 0 To grdauthorize.RowCount - 1
                    topaddvalue += grdauthorize.Rows.Item(intRun).Cells("AvailQty").Value * grdauthorize.Rows.Item(intRun).Cells("Rate").Value
                    delqty = grdauthorize.Rows.Item(intRun).Cells("AvailQty").Value
                    isin = grdauthorize.Rows.Item(intRun).Cells("ISIN").Value
                    If delqty > 0 Then
                        NewList.Add(isin + "|" & delqty)
                    End If
                Next
                ' The list is posted even when it is empty.
                PostDataToCDSL(NewList)
            ElseIf (IsMargintrnfer2) Then
                ' Second mode: only ticked rows are read, and each is sent with its edited
                ' TransferQty. Rows whose quantity is zero are left out.
                For intRun = 0 To grdauthorize.RowCount - 1
                    If Convert.ToBoolean(grdauthorize.Rows.Item(intRun).Cells("All").Value) = True Then
                        totdps = totdps + 1

                        topaddvalue += grdauthorize.Rows.Item(intRun).Cells("AvailQty").Value * grdauthorize.Rows.Item(intRun).Cells("Rate").Value
                        delqty = grdauthorize.Rows.Item(intRun).Cells("TransferQty").Value
                        isin = grdauthorize.Rows.Item(intRun).Cells("ISIN").Value
                        If delqty > 0 Then
                            NewList.Add(isin + "|" & delqty)
                        End If
                    End If


                Next
                PostDataToCDSL(NewList)
            End If
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the request header and body, adds one detail entry per "ISIN|quantity" string, posts
    ''' it as JSON, and opens the browser form when the reply status is 0.
    ''' </summary>
    Public Sub PostDataToCDSL(list As List(Of String))
        Try
            ' Sets TLS 1.2 for the whole process before the request is created.
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
            Dim URI As HttpWebRequest = WebRequest.Create(WebSerMethod.MServiceURL & "/PostDataToCDSL")
            Dim PostDataToCDSLReq As New Custom.PostDataToCDSLReq

            PostDataToCDSLReq.head.appName = "5PTRADE"
            PostDataToCDSLReq.head.appVer = "1.0"
            PostDataToCDSLReq.head.key = WebSerMethod.HeaderKey
            PostDataToCDSLReq.head.requestCode = "5PPostDataToCDSL"
            PostDataToCDSLReq.head.osName = "WINDOWS"

            PostDataToCDSLReq.body.ClientCode = g_ClientCode
            PostDataToCDSLReq.body.ReqType = "F"c
            PostDataToCDSLReq.body.IPaddress = GlobalParam.stLogin.LocalIP
            PostDataToCDSLReq.body.SourceApp = "4"


            'Validate Payin
            Dim strARR(1) As String
            For i As Integer = 0 To list.Count - 1
                Dim pdcdata As New Custom.GetReturnURLDataReqBodydtls
                ' Element 0 becomes the ISIN and element 1 is parsed with CLng. An entry without
                ' "|", or with a non-numeric quantity, throws, and the Catch below shows the
                ' failure message.
                strARR = list(i).ToString.Split("|"c)
                pdcdata.ISIN = strARR(0)
                pdcdata.Quantity = CLng(strARR(1))
                PostDataToCDSLReq.body.ReturnURLDataReqdtls.Add(pdcdata)
            Next


            ' Credentials are added as "Name:value" header lines, and the shared cookie container
            ' carries the session cookies.
            URI.Headers.Clear()
            URI.ContentType = "application/json; charset=utf-8"
            URI.Method = "POST"
            URI.Accept = "text/JSON"
            URI.Headers.Add("UserID:" + WebSerMethod.MUserID)
            URI.Headers.Add("Password:" + WebSerMethod.MPassword)
            URI.CookieContainer = WebSerMethod.CookieToken

            ' The body is serialized with Newtonsoft and sent as UTF-8. ContentLength must be set
            ' before GetRequestStream is opened.
            Dim BreadCrumb As Object = Newtonsoft.Json.JsonConvert.SerializeObject(PostDataToCDSLReq)
            Dim encoding As New System.Text.UTF8Encoding()
            Dim byteData() As Byte = encoding.GetBytes(BreadCrumb)
            URI.ContentLength = byteData.Length
            Using newStream As Stream = URI.GetRequestStream()
                newStream.Write(byteData, 0, byteData.Length)
                newStream.Close()
            End Using
            Dim Response As String
            Using Httpresponse As HttpWebResponse = URI.GetResponse()
                ' The reply is decoded with code page 1252 and deserialized with
                ' JavaScriptSerializer, not Newtonsoft.
                Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(1252)
                Using loResponseStream As StreamReader = New StreamReader(Httpresponse.GetResponseStream, enc)
                    Response = loResponseStream.ReadToEnd
                End Using
            End Using
            Dim js As New JavaScriptSerializer()
            Dim objResp As Custom.PostDataToCDSLRes = js.Deserialize(Of Custom.PostDataToCDSLRes)(Response)
            Dim frmwebBrowser As New frmwebBrowser
            Dim result As String
            ' Only Status 0 opens the depository page in an MDI child browser. Any other status,
            ' or an empty reply, shows the user a message.
            If objResp IsNot Nothing AndAlso objResp.body.Status = 0 Then
                ' PostURL and the whole reply go to the MainMDI method. Its string result is
                ' handed to the browser form, which is shown as a child of frmMDI.
                result = My.Forms.MainMDI.RedirectAndPOSTPostDataToCDSL(objResp.body.PostURL, objResp)
                frmwebBrowser.MdiParent = frmMDI
                frmwebBrowser.Show()
                frmwebBrowser.thrOpenPostFormeDIS(result)
            Else
                MsgBox("Unable to process your authorization request.Please try later.")
            End If

        Catch ex As Exception
            ' Any exception, including a WebException from GetResponse, is logged and gives the
            ' user the same message as a non-zero status.
            Call ErrorLog(ex.StackTrace, ex.ToString)
            MsgBox("Unable to process your authorization request.Please try later.")
        End Try
    End Sub


    ''' <summary>
    ''' An empty lblvalidation.Text is the only gate. Any zero-quantity or over-limit text left by
    ''' the grid handlers stops the post without a message.
    ''' </summary>
    Private Sub btnAuthorizeNow_Click(sender As Object, e As EventArgs) Handles btnAuthorizeNow.Click
        Try
            If lblvalidation.Text = "" Then
                If IsMargintrnfer1 OrElse IsMargintrnfer2 Then
                    btnsellauth_Click(sender, e)


                End If
            End If

        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the client's holdings, fills one grid row per holding, and for the "mnuMargint" menu
    ''' decides whether the form closes or goes on to calculateMargin.
    ''' </summary>
    Public Sub GetDPHolding(menu As String)
        Dim intRun As Integer = 0
        Try
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
            Dim URI As HttpWebRequest = WebRequest.Create(WebSerMethod.MServiceURL & "/GetDPHolding")
            Dim DPHoldingReq As New Custom.DPHoldingReq

            DPHoldingReq.head.appName = "5PTRADE"
            DPHoldingReq.head.appVer = "1.0"
            DPHoldingReq.head.key = WebSerMethod.HeaderKey
            DPHoldingReq.head.requestCode = "5PDPHolding"
            DPHoldingReq.head.osName = "WINDOWS"

            DPHoldingReq.body.ClientCode = g_ClientCode
            URI.Headers.Clear()
            URI.ContentType = "application/json; charset=utf-8"
            URI.Method = "POST"
            URI.Accept = "text/JSON"
            URI.Headers.Add("UserID:" + WebSerMethod.MUserID)
            URI.Headers.Add("Password:" + WebSerMethod.MPassword)
            URI.CookieContainer = WebSerMethod.CookieToken


            Dim BreadCrumb As Object = Newtonsoft.Json.JsonConvert.SerializeObject(DPHoldingReq)
            Dim encoding As New System.Text.UTF8Encoding()
            Dim byteData() As Byte = encoding.GetBytes(BreadCrumb)
            URI.ContentLength = byteData.Length
            Using newStream As Stream = URI.GetRequestStream()
                newStream.Write(byteData, 0, byteData.Length)
                newStream.Close()
            End Using
            Dim Response As String
            Using Httpresponse As HttpWebResponse = URI.GetResponse()
                Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(1252)
                Using loResponseStream As StreamReader = New StreamReader(Httpresponse.GetResponseStream, enc)
                    Response = loResponseStream.ReadToEnd
                End Using
            End Using
            Dim js As New JavaScriptSerializer()
            Dim objResp As Custom.DPHoldingRes = js.Deserialize(Of Custom.DPHoldingRes)(Response)
            If objResp IsNot Nothing Then
                ' The reply list is also stored in g_NonPoaHoldingList for use outside this form.
                g_NonPoaHoldingList = objResp.body.Data

                ' Rows.Add appends a row and index intRun is then filled, so the indexes line up
                ' only while the grid starts out empty.
                For intRun = 0 To objResp.body.Data.Count - 1
                    grdauthorize.Rows.Add()
                    grdauthorize.Rows(intRun).Cells("Symbol").Value = objResp.body.Data(intRun).ScripName
                    grdauthorize.Rows(intRun).Cells("ISIN").Value = objResp.body.Data(intRun).ISIN
                    ' AvailQty, MarginQty and TransferQty all start at MarginQty, so every row
                    ' defaults to its full quantity. AuthorizeValue is MarginQty × Rate, so 120 at
                    ' 415.25 shows "49,830.00".
                    grdauthorize.Rows(intRun).Cells("AvailQty").Value = objResp.body.Data(intRun).MarginQty
                    grdauthorize.Rows(intRun).Cells("Rate").Value = objResp.body.Data(intRun).Rate
                    grdauthorize.Rows(intRun).Cells("MarginQty").Value = objResp.body.Data(intRun).MarginQty
                    grdauthorize.Columns("AuthorizeValue").Visible = True
                    grdauthorize.Columns("TransferQty").Visible = True
                    grdauthorize.Rows(intRun).Cells("AuthorizeValue").Value = Format(CDbl(objResp.body.Data(intRun).MarginQty * objResp.body.Data(intRun).Rate), "#,##0.00")
                    grdauthorize.Rows(intRun).Cells("TransferQty").Value = objResp.body.Data(intRun).MarginQty

                Next
            End If
            ' Only this menu name leads to the limit check and to calculateMargin, which shows the
            ' form. Other callers get a filled grid and no Show from here.
            If (menu = "mnuMargint") Then
                ' If the reply is null, a message is shown and the form is not shown. A
                ' count above 5 neither closes the form nor shows it.
                If objResp Is Nothing Then
                    MsgBox("Unable to fetch your holdings.Please try later.")
                ElseIf objResp.body.NoOfTimeTrans = 5 Then
                    MsgBox("You have exceeded maximum limit of 5 transactions a day set by CDSL.Please try to transfer tomorrow.")
                    Me.Close()

                ElseIf objResp.body.NoOfTimeTrans < 5 Then
                    calculateMargin()

                End If


            End If

        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Sums MarginQty, and MarginQty × Rate, over every grid row. The sums are late-bound Objects,
    ''' so the cell values are added as numbers.
    ''' </summary>
    Public Sub calculateMargin()
        Try


            Dim intRun As Integer = 0
            Dim totmargqty As Object = 0
            Dim TopMargandrate As Object = 0


            For intRun = 0 To grdauthorize.RowCount - 1

                totmargqty += grdauthorize.Rows.Item(intRun).Cells("MarginQty").Value

                TopMargandrate += grdauthorize.Rows.Item(intRun).Cells("MarginQty").Value * grdauthorize.Rows.Item(intRun).Cells("Rate").Value

            Next
            ' With no quantity at all, the form is closed and neither mode flag is set.
            If totmargqty <= 0 Then
                MsgBox("Authorisation not required.You don’t have any stocks in your DEMAT account to authorise")

                Me.Close()
                Return
            End If
            ' Picks the mode before Show fires Load. A total of 150000 gives the first mode, and
            ' exactly 200000 gives the second.
            If TopMargandrate < 200000 Then
                IsMargintrnfer1 = True
                Me.Show()
            Else
                IsMargintrnfer2 = True
                Me.Show()
            End If

        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Commits a dirty cell straight away, so a checkbox click raises CellValueChanged at once.
    ''' </summary>
    Private Sub grdauthorize_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles grdauthorize.CurrentCellDirtyStateChanged
        Try
            If grdauthorize.IsCurrentCellDirty Then
                grdauthorize.CommitEdit(DataGridViewDataErrorContexts.Commit)
            End If
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub grdauthorize_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdauthorize.CellClick

    End Sub

    Private Sub lnkForgotPin_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)


    End Sub

    ''' <summary>
    ''' Shows a fixed explanation and changes no state.
    ''' </summary>
    Private Sub btninfo_Click(sender As Object, e As EventArgs) Handles btninfo.Click
        Try

            MsgBox("Margin transfer allows you to place a request to move your shares from your DEMAT A/C to evrera Capital beneficiary account." & vbCrLf & _
                   "On successful margin transfer you will be getting additional margin benefits, thus you can trade on high volumes." & vbCrLf & _
                   "Margin transfer helps you To avoids daily sell authorization required For selling stocks." & vbCrLf & _
                   "The Authorization Is done on CDSL website by entering CDSL PIN And it's a mandatory requirement by regulator to safeguard investor’s interest." & vbCrLf & _
                   "You can avail margin benefits for all stocks except for Z category stocks.", MsgBoxStyle.OkOnly, "Margin Transfer ")

        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Asks the service to generate a new PIN, using request flag "G" and the same JSON POST
    ''' pattern. Unlike the other calls, the request headers are not cleared first. A null reply
    ''' throws in the inner Try and is only logged, with no message to the user.
    ''' </summary>
    Private Sub lnkForgotPin_LinkClicked_1(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkForgotPin.LinkClicked
        Try
            Try
                System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
                Dim URI As HttpWebRequest = WebRequest.Create(WebSerMethod.MServiceURL & "/GenerateBOPin")
                Dim GenerateBOPinReq As New Custom.GenerateBOPinReq

                GenerateBOPinReq.head.appName = "5PTRADE"
                GenerateBOPinReq.head.appVer = "1.0"
                GenerateBOPinReq.head.key = WebSerMethod.HeaderKey
                GenerateBOPinReq.head.requestCode = "5PGenerateBOPin"
                GenerateBOPinReq.head.osName = "WINDOWS"

                GenerateBOPinReq.body.ClientCode = g_ClientCode
                GenerateBOPinReq.body.ReqFlag = "G"


                URI.ContentType = "application/json; charset=utf-8"
                URI.Method = "POST"
                URI.Accept = "text/JSON"
                URI.Headers.Add("UserID:" + WebSerMethod.MUserID)
                URI.Headers.Add("Password:" + WebSerMethod.MPassword)
                URI.CookieContainer = WebSerMethod.CookieToken


                Dim BreadCrumb As Object = Newtonsoft.Json.JsonConvert.SerializeObject(GenerateBOPinReq)
                Dim encoding As New System.Text.UTF8Encoding()
                Dim byteData() As Byte = encoding.GetBytes(BreadCrumb)
                URI.ContentLength = byteData.Length
                Using newStream As Stream = URI.GetRequestStream()
                    newStream.Write(byteData, 0, byteData.Length)
                    newStream.Close()
                End Using
                Dim Response As String
                Using Httpresponse As HttpWebResponse = URI.GetResponse()
                    Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(1252)
                    Using loResponseStream As StreamReader = New StreamReader(Httpresponse.GetResponseStream, enc)
                        Response = loResponseStream.ReadToEnd
                    End Using
                End Using
                Dim js As New JavaScriptSerializer()

                Dim objResp As Custom.GenerateBOPinRes = js.Deserialize(Of Custom.GenerateBOPinRes)(Response)
                If objResp.body.Status = 0 Then
                    MsgBox("Your CDSL PIN has been generated successfully.New PIN has been sent on your email ID and mobile number registered with CDSL")
                Else
                    MsgBox("Unable to generate your CDSL PIN.Please try later.")
                End If

            Catch ex As Exception
                Call ErrorLog(ex.StackTrace, ex.ToString)
            End Try

        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Hides the pnlauthclick panel and nothing else.
    ''' </summary>
    Private Sub btngtit_Click_1(sender As Object, e As EventArgs) Handles btngtit.Click
        Try
            pnlauthclick.Visible = False
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub grdauthorize_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles grdauthorize.CellBeginEdit

    End Sub
End Class
