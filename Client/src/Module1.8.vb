' Refreshes group master data from a server, tracks requested scrip tokens and alias codes in
' shared module lists, opens previous-day chart windows, builds per-feature web addresses and
' decides which features VSAT connections may use. It also marks orders as rejected or failed in
' the open order grids. Several handlers set a module-level form reference back to Nothing when
' that form is disposed or closed, so other code can test the reference and create a new form.
' Every routine catches its exceptions and passes them to ErrorLog rather than rethrowing, so
' callers get a default result instead of an error.
Imports System.Runtime.InteropServices
Imports System.Reflection

Partial Public Module Module1


    ''' <summary>
    ''' Downloads three XML files in a fixed order: header master, group master, then details. The
    ''' first failure shows a message and exits, so later files are left alone and the in-memory
    ''' group datasets keep their old contents. The datasets are reloaded and the groups rebuilt
    ''' only after all three downloads succeed.
    ''' </summary>
    Public Sub DownloadDefaultGroup()
        Dim blnStatus As Boolean
        Try
            ' The old file is removed before the download, so if the download then fails the
            ' routine exits with this file already gone.
            System.IO.File.Delete(FGroupHeaderMaster)
            blnStatus = HttpDnld.Download(My.Settings.DefaultGroupURL & "GroupHeaderMaster.xml", FGroupHeaderMaster, 90000000UI)
            If blnStatus = False Then
                MsgBox("Error in downloading master file from server", MsgBoxStyle.Critical, "Trader Terminal")
                Exit Sub
            Else
                frmMsg.WriteSys("GroupHeaderMaster Download Complete", False, False)
                ' DoEvents lets the status window repaint between the long-running downloads.
                Application.DoEvents()
            End If

            System.IO.File.Delete(FGroupMaster)
            blnStatus = HttpDnld.Download(My.Settings.DefaultGroupURL & "GroupMaster.xml", FGroupMaster, 90000000UI)
            If blnStatus = False Then
                MsgBox("Error in downloading master file from server", MsgBoxStyle.Critical, "Trader Terminal")
                Exit Sub
            Else
                frmMsg.WriteSys("GroupMaster Download Complete", False, False)
                Application.DoEvents()
            End If

            System.IO.File.Delete(FGroupDetails)
            blnStatus = HttpDnld.Download(My.Settings.DefaultGroupURL & "GroupDetails.xml", FGroupDetails, 90000000UI)
            If blnStatus = False Then
                MsgBox("Error in downloading master file from server", MsgBoxStyle.Critical, "Trader Terminal")
                Exit Sub
            Else
                frmMsg.WriteSys("GroupDetails Download Complete", False, False)
                Application.DoEvents()

            End If

            'add new group
            g_DSGHMaster = Nothing
            ' Clearing all three datasets first means that if a reader throws, the remaining
            ' globals stay Nothing rather than mixing old and new data.
            g_DSGroupMaster = Nothing
            g_DSGroupDetails = Nothing

            Application.DoEvents()
            g_DSGHMaster = MyXMLHandler.ReadFromGHMaster()
            g_DSGroupMaster = MyXMLHandler.ReadFromGroupMaster()
            g_DSGroupDetails = MyXMLHandler.ReadFromGroupDetails()
            Application.DoEvents()

            ' The groups are rebuilt from the freshly read datasets, equity first and then F&O.
            ' The script window's group list is refreshed only if that window exists.
            CreateFOGroups()
            MergeGroups(True) 'equity
            MergeGroups(False) 'fno
            If Not (frmMDI.ObjScript Is Nothing) Then
                frmMDI.ObjScript.PopulateGroup()
            End If

        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the tokens of the first NoOfScrips entries to g_RequestedScrip as strings. Tokens of
    ''' zero or less are skipped, and so are duplicates. Example: tokens 500, 0, 500 add only "500",
    ''' once.
    ''' </summary>
    Public Sub AddRequestedScripCode(ByVal stReq As Custom.ScripDetailRequest)
        Dim sCode As Integer
        Try

            For sCode = 0 To stReq.NoOfScrips - 1

                If CLng(stReq.ScripMktDetails(sCode).Token) > 0 Then
                    If g_RequestedScrip.IndexOf(CStr(stReq.ScripMktDetails(sCode).Token)) < 0 Then
                        g_RequestedScrip.Add(CStr(stReq.ScripMktDetails(sCode).Token))
                    End If
                End If
            Next sCode

        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub RemoveRequestedScrip(ByVal sScripCode As String)

        Dim iPos As Short
        Try
            iPos = g_RequestedScrip.IndexOf(sScripCode)
            If iPos >= 0 Then
                ' g_Rem_AllScrip is True only while RemoveAt runs. The catch block resets it too,
                ' so an exception cannot leave it set.
                g_Rem_AllScrip = True
                g_RequestedScrip.RemoveAt(iPos)
                g_Rem_AllScrip = False
            End If
        Catch ex As Exception
            g_Rem_AllScrip = False
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Routes errors raised by the trade-line reader into the same error log as the rest of the
    ''' module.
    ''' </summary>
    Private Sub objTradeLineRead_ReceiveErrorMess(ByVal MyException As System.Exception) Handles objTradeLineRead.ReceiveErrorMess
        Try
            Call ErrorLog(MyException.StackTrace, MyException.ToString)
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Messages arrive as "tag|value" and need at least two fields. Tag "C", in any case, maps the
    ''' client in the value; any other tag resets the manager mapping. Example: "c|AB12" maps client
    ''' AB12, "X|AB12" sets "No Client", and a bare "C" is ignored.
    ''' </summary>
    Private Sub objTradeLineRead_ReceiveMessage(ByVal sMessage As String) Handles objTradeLineRead.ReceiveMessage
        Try
            If sMessage.Length <= 0 Then Exit Sub
            Dim strParts() As String
            strParts = Split(sMessage, "|")
            If strParts.GetUpperBound(0) < 1 Then Exit Sub
            Select Case strParts(0).ToUpper
                Case "C"
                    frmMDI.ChangeManagerMapping(strParts(1))
                    frmMDI.UpdateClientMapping(strParts(1))
                Case Else
                    frmMDI.ChangeManagerMapping("No Client")
            End Select
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' A previous-day chart is keyed by scrip token and day. If a type-2 chart for the same token
    ''' and day is already open, nothing happens and that window is not activated. Otherwise a
    ''' window is chosen and loaded, either from the cache or by sending a server request.
    ''' </summary>
    Public Sub SendPreDayChartReq(ByVal lScripCode As Long, ByVal sExch As String, ByVal sExchType As String, ByVal iDay As Integer, ByVal IsCtrlPress As Boolean, ByVal sScripName As String)
        Dim iCount As Integer = 0
        Dim sPos As Short
        Dim PrvExistData() As MyChart.frmChart.Intraday
        Try

            If MyChart.frmChart.ActivePreChartList.Count > 0 Then
                'check existing window
                For iCount = 0 To MyChart.frmChart.ActivePreChartList.Count - 1
                    MyPreviousChart = MyChart.frmChart.ActivePreChartList.Item(iCount)
                    ' A window counts as a duplicate only when the chart type, token and day all
                    ' match.
                    If MyPreviousChart.ChartType = 2 And MyPreviousChart.ScripToken = lScripCode And MyPreviousChart.PreviousDayValue = iDay Then
                        Exit Sub
                    End If
                Next iCount


            Else ' first 
                MyPreviousChart = New MyChart.frmChart
                MyChart.frmChart.ActivePreChartList.Add(MyPreviousChart)
            End If

            'add new window with CTRL key
            If IsCtrlPress = True And iCount > 0 Then
                ' iCount is non-zero only after the scan loop has run, and it ends equal to the
                ' list's count. So Ctrl opens an extra window only when charts already existed.
                ' Without Ctrl, the last window scanned is cleared and reused for the new scrip.
                MyPreviousChart = New MyChart.frmChart
                MyChart.frmChart.ActivePreChartList.Add(MyPreviousChart)
            End If

            MyPreviousChart.MdiParent = frmMDI
            MyPreviousChart.ClearChart()
            MyPreviousChart.PreviousDayValue = iDay
            MyPreviousChart.OpenChartIntraday(lScripCode, sScripName, "", 2)

            ' The cache key is "token,day". For example, token 500123 with day 2 gives "500123,2".
            ' g_preChartDetail at the same index holds that key's Intraday array.
            sPos = g_PreChartScripCode.IndexOf(CStr(lScripCode) & "," & CStr(iDay))

            If sPos < 0 Then


                frmMsg.WriteSys("Previous Chart data request for :" & CStr(lScripCode) & " and day :-" & CStr(iDay), False, False)

                ' On a cache miss, a request is sent through the web service and the window stays
                ' open, already cleared.
                WebSerMethod.GetPreviousChartReq(lScripCode, sExch, sExchType, iDay)
            Else

                ''open existing chart
                PrvExistData = DirectCast(g_preChartDetail(sPos), MyChart.frmChart.Intraday())
                MyPreviousChart.OpenChartIntraDayExist(lScripCode, sScripName, PrvExistData, 2)

            End If

            MyPreviousChart.Show()
            If GeneralSetting.PreIntraChartOnTop Then
                ' The window is brought to the front only when the on-top setting is enabled.
                ' Otherwise Show leaves focus where it is.
                MyPreviousChart.Activate()
            End If

        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Returns the web address for a menu display name. The result is the empty string for unknown
    ''' names, for a blocked DP request, or when an exception is caught.
    ''' </summary>
    Public Function getDynamicURL(ByVal sDisplayName As String) As String
        Dim objRandom As System.Random
        Dim sEnscodeURL As String
        Try
            getDynamicURL = ""
            If sDisplayName = "My DP" Then

                objRandom = New System.Random
                ' For VSAT users whose DP flag blocks the request, the routine exits here with the
                ' empty string, after BlockRequest_VSAT has shown its message.
                If BlockRequest_VSAT(VSAT_Block_Req.DP) = False Then Exit Function

                sEnscodeURL = EncodeURL(g_ClientCode)
                getDynamicURL = "http://portal.example/EstroWeb/MyDPLogin.asp?pst=" & sEnscodeURL & "&PBC="

                ' The PBC value is built from a random four-digit number, a digit for an
                ' Internet-public connection, a digit for VSAT, and a second random four-digit
                ' number. Random.Next gives values from 1000 to 9998. Example: 1234, then a VSAT
                ' connection, then 5678 gives "1234015678".
                getDynamicURL = getDynamicURL & objRandom.Next(1000, 9999)
                If GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.InternetPublic Then
                    getDynamicURL = getDynamicURL & 1
                Else
                    getDynamicURL = getDynamicURL & 0
                End If

                If GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then
                    getDynamicURL = getDynamicURL & 1
                Else
                    getDynamicURL = getDynamicURL & 0
                End If
                getDynamicURL = getDynamicURL & objRandom.Next(1000, 9999)
                getDynamicURL = getDynamicURL & "&LDB=" & GlobalParam.stLogin.LocalIP

            ElseIf sDisplayName = "Client Activation" Then
                sEnscodeURL = EncodeURL(g_OrderRequestCode)
                getDynamicURL = "http://portal.example/JalriMexWire/frmnewcustID.aspx?EID=" & sEnscodeURL
            ElseIf sDisplayName = "Gurukul" Then
                ' Employee codes beginning with "Own" or "Man" get the trainer page, and everyone
                ' else gets the survey page with their code. A code shorter than three characters
                ' throws inside Substring, and the function returns the empty string it already
                ' assigned.
                If EmpCode.Substring(0, 3) = "Own" Or EmpCode.Substring(0, 3) = "Man" Then
                    getDynamicURL = "http://reports.example/Gurukul.aspx" 'For trainers/senior traders/trainees
                Else
                    getDynamicURL = "http://survey.example/surveytest/TraineeWelcome.aspx?UserId=" & EmpCode  'For Incentive
                End If
            ElseIf sDisplayName = "BAQT Test" Then
                ' Here an empty EmpCode is tested first, and OrElse stops before Substring, so it
                ' goes to the trainer page instead of throwing.
                If EmpCode = "" OrElse EmpCode.Substring(0, 3) = "Own" OrElse EmpCode.Substring(0, 3) = "Man" Then
                    getDynamicURL = "http://reports.example/Gurukul.aspx" 'For trainers/senior traders/trainees
                Else  ' For Trainees
                    getDynamicURL = "http://survey.example/surveytest/onlinelogin.aspx"

                End If
            End If



        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Shows a notice and returns True for VSAT connections. For other connections, and if an
    ''' exception is caught, it returns False.
    ''' </summary>
    Public Function IsVSATClient() As Boolean
        Try
            If GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then
                MsgBox("Since you are VSat Client,You can not change your server.", MsgBoxStyle.Information, "Trader Terminal")
                Return True
            End If
            Return False
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Clearing the reference when the form is disposed lets later code test for Nothing and create
    ''' a new window.
    ''' </summary>
    Private Sub g_RealTimeClientPos_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles g_RealTimeClientPos.Disposed
        Try
            g_RealTimeClientPos = Nothing
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Marks the first order-history row matching the client and local order id with the rejected
    ''' status. It then pushes that row to the reports grid, if open, and to the order window. Both
    ''' calls narrow the id with CShort, so ids above 32767 overflow and the overflow is logged.
    ''' </summary>
    Public Sub Update_ServiceRejectedOrder(ByVal p_sClientCode As String, ByVal p_iLocalOrderID As Integer)
        Dim drOrdHistory() As DataRow
        Dim sFilter As String
        Try


            ' Single quotes in the client code are doubled to keep the filter valid. Example:
            ' client O'Neil with id 42 gives "ClientCode='O''Neil' AND LocalOrderId='42'".
            sFilter = "ClientCode='" & Replace(p_sClientCode, "'", "''") & "' AND " & "LocalOrderId='" & CStr(p_iLocalOrderID) & "'"
            drOrdHistory = GetDataRow(g_DSOrderHistory, sFilter)
            ' An empty result array has an upper bound of -1, so the update runs only when at
            ' least one row matched.
            If drOrdHistory.GetUpperBound(0) >= 0 Then
                drOrdHistory(0).BeginEdit()
                drOrdHistory(0).Item("Status") = OrdStatusRejBy5p
                g_DSOrderHistory.Tables(0).AcceptChanges()
                drOrdHistory(0).EndEdit()

                'update order request window 
                If Not (fReports Is Nothing) Then
                    fReports.AddRecordInOrderGrid(drOrdHistory(0), True, 0, 0, CShort(p_iLocalOrderID))
                End If

                frmMDI.UpdateConfirmationInOrderWidow(drOrdHistory(0), True, 0, 0, CShort(p_iLocalOrderID))
            End If

        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' As with the other Disposed handlers, clearing the reference marks the window as closed.
    ''' </summary>
    Private Sub g_ShortClient_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles g_ShortClient.Disposed
        Try
            g_ShortClient = Nothing
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub g_Wire_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles g_Wire.Disposed
        Try
            g_Wire = Nothing
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub g_ClientAtivation_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles g_ClientAtivation.Disposed
        Try
            g_ClientAtivation = Nothing
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Closing the diagnosis tool also resets TCPWraper's StartProcessForDiTool flag before the
    ''' reference is dropped.
    ''' </summary>
    Private Sub ObjAppDiagnosisT_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles ObjAppDiagnosisT.FormClosing
        Try
            TCPWraper.StartProcessForDiTool = False
            ObjAppDiagnosisT = Nothing
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True, meaning the feature is allowed, for any connection other than VSAT. For VSAT,
    ''' the feature's flag must equal "N" to be allowed, and features not listed are allowed.
    ''' Example: VSAT with the DP flag set to "Y" shows the blocked message and returns False.
    ''' </summary>
    Public Function BlockRequest_VSAT(ByVal p_iFlag As VSAT_Block_Req) As Boolean
        Try
            Dim bFlag As Boolean = True
            If GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then
                Select Case p_iFlag
                    Case VSAT_Block_Req.BSE
                        bFlag = (VSAT_Block_Req_Flag.BSE = "N")
                    Case VSAT_Block_Req.ClientActivation
                        bFlag = (VSAT_Block_Req_Flag.ClientActivation = "N")
                    Case VSAT_Block_Req.DP
                        bFlag = (VSAT_Block_Req_Flag.DP = "N")
                    Case VSAT_Block_Req.HistoricalChart
                        bFlag = (VSAT_Block_Req_Flag.HistoricalChart = "N")
                    Case VSAT_Block_Req.IntraDayChart
                        bFlag = (VSAT_Block_Req_Flag.IntraDayChart = "N")
                    Case VSAT_Block_Req.IPOOnline
                        bFlag = (VSAT_Block_Req_Flag.IPOOnline = "N")
                    Case VSAT_Block_Req.MutualFunds
                        bFlag = (VSAT_Block_Req_Flag.MutualFunds = "N")
                    Case VSAT_Block_Req.MyAccount
                        bFlag = (VSAT_Block_Req_Flag.MyAccount = "N")
                    Case VSAT_Block_Req.NSE
                        bFlag = (VSAT_Block_Req_Flag.NSE = "N")
                    Case VSAT_Block_Req.NSESymbolList
                        bFlag = (VSAT_Block_Req_Flag.NSESymbolList = "N")
                    Case VSAT_Block_Req.PLSummary
                        bFlag = (VSAT_Block_Req_Flag.PLSummary = "N")
                    Case VSAT_Block_Req.SEBI
                        bFlag = (VSAT_Block_Req_Flag.SEBI = "N")
                    Case VSAT_Block_Req.ShortClient
                        bFlag = (VSAT_Block_Req_Flag.ShortClient = "N")
                    Case VSAT_Block_Req.SpanMarginDetails
                        bFlag = (VSAT_Block_Req_Flag.SpanMarginDetails = "N")
                    Case VSAT_Block_Req.sRealTimeClientPos
                        bFlag = (VSAT_Block_Req_Flag.sRealTimeClientPos = "N")
                    Case VSAT_Block_Req.Wire
                        bFlag = (VSAT_Block_Req_Flag.Wire = "N")
                    Case VSAT_Block_Req.ZeroTerminal
                        bFlag = (VSAT_Block_Req_Flag.ZeroTerminal = "N")
                    Case Else
                        bFlag = True
                End Select
                If bFlag = False Then
                    MsgBox("This facility is blocked for VSAT users during market hours", MsgBoxStyle.Critical, "Trader Terminal")
                    Return False
                End If


            End If
            Return True
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
            ' Any error while checking is treated as blocked, so the caller stops just as it would
            ' for a blocked flag.
            MsgBox("This facility is blocked for VSAT users during market hours - (Error)", MsgBoxStyle.Critical, "Trader Terminal")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adds the trimmed alias code to the autofill list once. Blank codes are ignored. Because the
    ''' check runs after trimming, " AB1" and "AB1 " both match "AB1".
    ''' </summary>
    Public Sub AddALIASCode(ByVal p_sALIASCode As String)
        Try
            If p_sALIASCode.Trim = "" Then Exit Sub
            p_sALIASCode = p_sALIASCode.Trim
            If g_ALIASCodeForAutoFill.IndexOf(p_sALIASCode) < 0 Then
                g_ALIASCodeForAutoFill.Add(p_sALIASCode)
            End If
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub WriteBroadCastData(ByVal lScripCode As Long, ByVal dLastRate As Double, ByVal dBidRate As Double, _
ByVal lBidQty As Long, ByVal dOffRate As Double, ByVal lOffQty As Long, ByVal dLow As Double, ByVal dHigh As Double, _
ByVal dOpen As Double, ByVal dClose As Double, ByVal lTotalQty As Long, ByVal dtTickTime As Date, ByVal dPreBidRate As Double, _
ByVal lPreBidQty As Long, ByVal dPreOffRate As Double, ByVal lPreOffQty As Long, _
ByVal lTotalBidQty As Long, ByVal lTotalOffQty As Long)

        Dim sMessage As String
        Try

            sMessage = ""

            ' The field order differs from the parameter order: token, last rate, bid qty, bid
            ' rate, offer qty, offer rate, then the previous bid and offer pairs, the total bid
            ' and offer quantities, low, high, open, close, total qty and time. Each line ends
            ' with a comma before CRLF.
            sMessage = lScripCode & "," & dLastRate & "," & lBidQty & "," & dBidRate & "," & lOffQty & "," & dOffRate & ","
            sMessage = sMessage & lPreBidQty & "," & dPreBidRate & "," & lPreOffQty & "," & dPreOffRate & ","
            sMessage = sMessage & lTotalBidQty & "," & lTotalOffQty & "," & dLow & "," & dHigh & ","
            ' The "hh" format gives a 12-hour hour, so a tick at 14:05:09 is written as 02:05:09.
            sMessage = sMessage & dOpen & "," & dClose & "," & lTotalQty & "," & Format(dtTickTime, "hh:mm:ss") & ","
            sMessage = sMessage & vbCrLf

            ' One file is written per day, named TickData followed by the date as yyyyMMdd. Each
            ' call adds one line.
            Functions.MyFileIO.WriteToFile(Application.StartupPath & "\Logs\TickData" & Format(GetDate(), "yyyyMMdd") & ".txt", sMessage, False)
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the failed-to-send status for the local order id, first in the reports grid and then in
    ''' every order-book list window. Each part has its own handler, so an error in one part does
    ''' not stop the other.
    ''' </summary>
    Public Sub FailedToSendOrder(ByVal iLocalOrderID As String)
        Dim iCount As Integer
        Dim iPos As Short
        Dim oListView As ListViewItem
        Dim iOrdID As Integer

        Try
            Try

                If Not fReports Is Nothing Then
                    For iCount = 0 To fReports.grOrders.Rows.Count - 1
                        ' Only the first grid row whose LocalOrderID cell equals the id is
                        ' updated.
                        If fReports.grOrders.Rows(iCount).Cells("LocalOrderID").Value = iLocalOrderID Then


                            fReports.grOrders.Rows(iCount).Cells("Status").Value = OrdStatusFailedToSend
                            Exit For
                        End If
                    Next
                End If

            Catch ex As Exception
                Call ErrorLog(ex.StackTrace, ex.ToString)
            End Try

            Try

                Dim frmOrderB As frmOrderBook
                For iCount = 0 To frmOrderBook.ActiveOrderBook.Count - 1
                    frmOrderB = frmOrderBook.ActiveOrderBook.Item(iCount)
                    If frmOrderB.WindowType = OdinOrderOrTradeWin.OrderBook Then

                        ' An empty order book list is skipped, so order book windows after it in
                        ' ActiveOrderBook are still updated.
                        If frmOrderB.lstvGrid.Items.Count <= 0 Then Continue For
                        ' The LocalOrderID column index is looked up by key for each window,
                        ' because column order can differ between windows.
                        iOrdID = frmOrderB.lstvGrid.Columns.Item("LocalOrderID").Index
                        For iPos = 0 To frmOrderB.lstvGrid.Items.Count - 1
                            If frmOrderB.lstvGrid.Items.Item(iPos).SubItems(iOrdID).Text = iLocalOrderID Then
                                oListView = frmOrderB.lstvGrid.Items.Item(iPos)
                                Exit For
                            End If
                        Next iPos
                        If Not oListView Is Nothing Then

                            With frmOrderB.lstvGrid
                                ' The Status sub-item is found by column key in the same way as
                                ' the LocalOrderID column.
                                oListView.SubItems(.Columns.Item("Status").Index).Text = OrdStatusFailedToSend

                            End With
                        End If
                    End If
                Next iCount
            Catch ex As Exception
                Call ErrorLog(ex.StackTrace, ex.ToString)
            End Try
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub OrderWinComm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles OrderWinComm.Disposed
        Try
            OrderWinComm = Nothing
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmGlobalBuySell_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles frmGlobalBuySell.Disposed
        Try
            frmGlobalBuySell = Nothing
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the default open command for the htmlfile class from HKEY_CLASSES_ROOT and starts that
    ''' program with the URL as its argument. The first character is dropped and the path is cut at
    ''' the next quote. Example: a value of "C:\App\viewer.exe" -- "%1", quoted, yields
    ''' C:\App\viewer.exe. A value that does not start with a quoted path throws in Substring, and
    ''' the error is logged.
    ''' </summary>
    Public Sub OpenSeparateWebPage(ByVal sURL As String)
        Try
            Dim pathKey As String = "htmlfile\shell\open\command"
            Dim drive As String = pathKey.Substring(0, 1)
            Dim commandKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(pathKey, False)
            Dim val As Object = commandKey.GetValue(Nothing, Nothing)
            commandKey.Close()

            Dim fullname As String = CStr(val)

            fullname = fullname.Substring(1, fullname.Length - 1)

            fullname = fullname.Substring(0, fullname.IndexOf(""""))

            Process.Start(fullname, sURL)
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Module
