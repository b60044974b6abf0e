Partial Public Module Module1

    Private m_bScripMasterLoading As Boolean = False

    ''' <summary>
    ''' The main window as MDI_Load records it; the same window as frmMDI.
    ''' </summary>
    Public Property MainMdi() As MainMDI
        Get
            Return frmMDI
        End Get
        Set(ByVal value As MainMDI)
            frmMDI = value
        End Set
    End Property

#Region "Login and logoff"

    ''' <summary>
    ''' Fills stLogin's MAC address, which the login waits for, on a thread of its own;
    ''' "NotFound" when the machine reports none.
    ''' </summary>
    Public Sub ForMACAddress()
        Dim th As New Threading.Thread(AddressOf FillMACAddress)
        th.IsBackground = True
        th.Start()
    End Sub

    Public Sub FillMACAddress()
        Try
            GlobalParam.stLogin.MACAddress = Functions.MyFunc.MACAddress()
            If Trim(GlobalParam.stLogin.MACAddress) = "" Then GlobalParam.stLogin.MACAddress = "NotFound"
        Catch ex As Exception
            GlobalParam.stLogin.MACAddress = "NotFound"
        End Try
    End Sub

    ''' <summary>
    ''' Shows the one login window inside the main window. The first call also starts loading the
    ''' scrip master, which the login waits for (ScripMasterProcess).
    ''' </summary>
    Public Sub ShowLogin()
        Try
            If Not m_bScripMasterLoading Then
                m_bScripMasterLoading = True
                Threading.ThreadPool.QueueUserWorkItem(AddressOf LoadScripMaster)
            End If
            If frmLogin Is Nothing OrElse frmLogin.IsDisposed Then
                frmLogin = New frmLoginNew
                frmLogin.MdiParent = frmMDI
                frmLogin.StartPosition = FormStartPosition.CenterScreen
                frmLogin.Show()
                frmLogin.TopMost = True
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The spread and scheme masters and the scrip master from their XML files (the scrip master
    ''' from the downloaded master files when its file is missing); the symbol auto-complete lists
    ''' are filled on the UI thread without waiting for it, since the login waits for
    ''' ScripMasterProcess there.
    ''' </summary>
    Private Sub LoadScripMaster(ByVal state As Object)
        Try
            g_DSSpreadScripMaster = MyXMLHandler.ReadFromSpreadScripMaster()
            g_DSSchemeMaster = MyXMLHandler.ReadFromScripMasterMF()
            If g_DSSpreadScripMaster Is Nothing Then g_DSSpreadScripMaster = New DataSet
            If g_DSSchemeMaster Is Nothing Then g_DSSchemeMaster = New DataSet
            g_DSScripMaster = MyXMLHandler.ReadFromScripMaster()
            If g_DSScripMaster Is Nothing OrElse g_DSScripMaster.Tables.Count = 0 Then
                Dim sPath As String = Application.StartupPath & "\"
                ReadMasters(sPath & "ScripMasterNseCash.bin", sPath & "ScripMasterNseFO.bin", sPath & "ScripMasterBseCash.bin", sPath & "ScripMasterCurrency.bin", sPath & "ScripMasterMDCommFNO.bin", sPath & "ScripMasterNcdexFNO.bin", False, sPath & "ScripMasterBseFO.bin", sPath & "ScripMasterBseCurrency.bin")
            Else
                FillAllScripAutoComplete()
                SetExpiries()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        If g_DSScripMaster Is Nothing Then g_DSScripMaster = New DataSet
        GlobalParam.ScripMasterProcess = True
    End Sub

    ''' <summary>
    ''' Builds the scrip master from the downloaded master files (each a compressed DataSet) and
    ''' keeps it in ScripMaster.xml. A missing file is skipped (not every segment is served); bShowMessage reports finding none.
    ''' </summary>
    Public Function ReadMasters(ByVal sFileNseCash As String, ByVal sFileNseFO As String, ByVal sFileBseCash As String, ByVal sFileCurrency As String, ByVal sFileMCX As String, ByVal sFileNCDEX As String, ByVal bShowMessage As Boolean, ByVal sFileBseFO As String, ByVal sFileBseCurrency As String) As Boolean
        Dim DSMaster As New DataSet
        Dim iLen As Integer
        Try
            For Each sFile As String In New String() {sFileNseCash, sFileNseFO, sFileBseCash, sFileCurrency, sFileMCX, sFileNCDEX, sFileBseFO, sFileBseCurrency}
                If IO.File.Exists(sFile) Then
                    Dim DS As DataSet = DSCompression.DataSetCodec.DecompressDataSet(IO.File.ReadAllBytes(sFile), iLen)
                    If DS IsNot Nothing Then DSMaster.Merge(DS)
                End If
            Next
            If DSMaster.Tables.Count = 0 Then
                If bShowMessage Then MsgBox("Could not find masters to upload at the client terminal!..", MsgBoxStyle.Information, "Trade Station")
                Return False
            End If
            SyncLock g_DSScripMaster
                g_DSScripMaster = DSMaster
            End SyncLock
            MyXMLHandler.Thread_WriteInScripMaster(g_DSScripMaster)
            FillAllScripAutoComplete()
            SetExpiries()
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' The near, next and far expiries (the derivative filters) are those of the NSE NIFTY futures not
    ''' yet expired, in order; one the master lacks keeps its earlier value.
    ''' </summary>
    Private Sub SetExpiries()
        Dim FOMaster() As DataRow = GetDataRow(g_DSScripMaster, "[Name] LIKE 'NIFTY %' AND CpType='XX' AND Exch='N' AND ExchType='D' AND Expiry>=" & Functions.MyFunc.SecondsFrom01011980(Today), "Expiry Asc")
        If FOMaster.Length > 0 Then g_lNearExpiry = FOMaster(0)("Expiry")
        If FOMaster.Length > 1 Then g_lNextExpiry = FOMaster(1)("Expiry")
        If FOMaster.Length > 2 Then g_lFarExpiry = FOMaster(2)("Expiry")
    End Sub

    Private Sub FillAllScripAutoComplete()
        If g_DSScripMaster.Tables.Count = 0 Then Exit Sub
        For Each sSegment As String In New String() {"Exch='N' AND ExchType='C'", "Exch='N' AND ExchType='D'", "Exch='B' AND ExchType='C'", "Exch='B' AND ExchType='D'", "Exch='M' AND ExchType='D'", "Exch='N' AND ExchType='X'", "Exch='N' AND ExchType='U'", "Exch='B' AND ExchType='U'"}
            FillScripAutoComplete(g_DSScripMaster.Tables(0).Select(sSegment))
        Next
    End Sub

    ''' <summary>
    ''' Adds the scrips' names to the symbol auto-complete list of their segment.
    ''' </summary>
    Public Sub FillScripAutoComplete(ByVal DR() As DataRow)
        If frmMDI Is Nothing OrElse DR Is Nothing OrElse DR.Length = 0 Then Exit Sub
        If frmMDI.InvokeRequired Then
            frmMDI.BeginInvoke(New Action(Of DataRow())(AddressOf frmMDI.AddScripInAutoComplete1_NonInvoke), New Object() {DR})
        Else
            frmMDI.AddScripInAutoComplete1_NonInvoke(DR)
        End If
    End Sub

    ''' <summary>
    ''' The encrypted login request (ClientLoginRequestWraper) of stLogin; ConnectionType 0 is the
    ''' first connection, which also records the machine's addresses.
    ''' </summary>
    Public Function GetLoingBytes(ByVal ConnectionType As Integer) As Byte()
        Try
            If ConnectionType = 0 Then
                GlobalParam.stLogin.LocalIP = GETlocalip()
                GlobalParam.stLogin.PublicIP = GetIPAddress()
            End If
            GlobalParam.stLogin.RequestNo = ConnectionType + 1
            Dim data As Byte() = Nothing, dataEn As Byte() = Nothing
            data = Functions.MyFunc.BuildByteArr(data, GlobalParam.stLogin)
            MySecurity.Encrypt(data, dataEn)
            Dim stLoginReq As Custom.ClientLoginRequestWraper
            ReDim Preserve dataEn(191)
            stLoginReq.MsgHeader.MsgCd = Custom.MessageCodes.LoginRequest
            stLoginReq.MsgHeader.MsgLen = Runtime.InteropServices.Marshal.SizeOf(stLoginReq)
            stLoginReq.Data = dataEn
            Dim bytReq As Byte() = Nothing
            Return Functions.MyFunc.BuildByteArr(bytReq, stLoginReq)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            MsgBox("Unable to build the login detail", MsgBoxStyle.OkOnly, "Trade Station")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Logs off: sends the order-time trace, drops the VSAT scrips, saves the windows (when the
    ''' session completed) and sends the logoff request.
    ''' </summary>
    Sub ApplicationClose(ByVal bProcessComplete As Boolean)
        Try
            WebSerMethod.SendOrderTraceLog()
            g_ApplicationClosing = True
            If GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then WebSerMethod.RemoveAll_UDP_Scrip()
            If bProcessComplete Then
                frmMDI.SaveWindows()
                frmMDI.UpdatePriceAlert()
            End If
            Dim LogoffRequest As Custom.ClientLogOffRequest
            LogoffRequest.MsgHeader.MsgCd = Custom.MessageCodes.LogOffRequest
            LogoffRequest.MsgHeader.MsgLen = Runtime.InteropServices.Marshal.SizeOf(LogoffRequest)
            LogoffRequest.ClientCode = g_OrderRequestCode
            Dim bytLogoffRequest() As Byte = Nothing
            bytLogoffRequest = Functions.MyFunc.BuildByteArr(bytLogoffRequest, LogoffRequest)
            TCPWraper.SendDisconnectMessage(bytLogoffRequest, True)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Default settings of a client without saved ones.
    ''' </summary>
    Public Sub GenSetting(ByVal ClientType As Int32)
        Try
            GeneralSetting = New GeneralPublicSetting
            GeneralSetting.UpPriceColor = Color.Blue
            GeneralSetting.DownPriceColor = Color.Red
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub GenMWSetting()
        Try
            Dim sColumns() As String = Split(GetColumnsName, ",")
            Dim sVisible(sColumns.GetUpperBound(0)) As String, sWidth(sColumns.GetUpperBound(0)) As String
            For i As Integer = 0 To sColumns.GetUpperBound(0)
                sVisible(i) = IIf(i <= 23 And sColumns(i) <> MarketWatch.cCATEGORY And sColumns(i) <> MarketWatch.cTOKEN And sColumns(i) <> MarketWatch.cIndicator, "1", "0")
                sWidth(i) = IIf(sColumns(i) = MarketWatch.cSYMBOL, "90", "60")
            Next
            GeneralMWSetting = New GeneralMarketWatchSetting
            GeneralMWSetting.ColumnName = Join(sColumns, ",")
            GeneralMWSetting.ColVisible = Join(sVisible, ",")
            GeneralMWSetting.ColWidth = Join(sWidth, ",")
            GeneralMWSetting.GridBColor = Color.Black
            GeneralMWSetting.GridAlterColor = Color.FromArgb(255, 33, 33, 33)
            GeneralMWSetting.GridFcolor = Color.White
            GeneralMWSetting.GridFont = New Font("Arial", 8, FontStyle.Regular)
            GeneralMWSetting.HeaderBColor = Color.FromArgb(255, 214, 221, 223)
            GeneralMWSetting.HeaderFColor = Color.FromArgb(255, 79, 82, 82)
            GeneralMWSetting.HeaderFont = New Font("Arial", 8, FontStyle.Bold)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The market watch columns in their default order.
    ''' </summary>
    Private Function GetColumnsName() As String
        Return Join(New String() {MarketWatch.cCATEGORY, MarketWatch.cEXCH, MarketWatch.cEXCHTYPE, MarketWatch.cTOKEN, MarketWatch.cSYMBOL, MarketWatch.cSERIES, MarketWatch.cIndicator,
            MarketWatch.cLASTRATE, MarketWatch.cTIME, MarketWatch.cPCHG, MarketWatch.cCHANGE, MarketWatch.cLASTQTY, MarketWatch.cBIDQTY, MarketWatch.cBIDRATE, MarketWatch.cOFFQTY, MarketWatch.cOFFRATE,
            MarketWatch.cOPEN, MarketWatch.cHIGH, MarketWatch.cLOW, MarketWatch.cPRCLOSE, MarketWatch.cWAVGRATE, MarketWatch.cTOTQTY, MarketWatch.cVALUE, MarketWatch.cOpenInterest,
            MarketWatch.cTotalBidQty, MarketWatch.cTotalOffQty, MarketWatch.cPremium, MarketWatch.cExpiry, MarketWatch.cLotSize, MarketWatch.cINSTRUMENT, MarketWatch.cSCRIPNAME,
            MarketWatch.cHIGHOPENINTEREST, MarketWatch.cLOWOPENINTEREST, MarketWatch.cPRICEUNIT, MarketWatch.cChart}, ",")
    End Function

    ''' <summary>
    ''' Brings a saved market watch layout up to the current column list: columns it lacks are
    ''' added (visible, narrow) at the end, columns no longer known are dropped.
    ''' </summary>
    Public Sub CheckNewColumns(ByRef MyMWGridSetting As CMWGridSetting)
        Try
            Dim sActual() As String = Split(GetColumnsName, ",")
            Dim sNames() As String = Split(MyMWGridSetting.ColumnName, ",")
            Dim sCols() As String = Split(MyMWGridSetting.Col, ",")
            Dim sWidths() As String = Split(MyMWGridSetting.ColWidth, ",")
            Dim lstNames As New List(Of String), lstCols As New List(Of String), lstWidths As New List(Of String)
            For i As Integer = 0 To sNames.GetUpperBound(0)
                If Array.IndexOf(sActual, sNames(i)) >= 0 And i <= sCols.GetUpperBound(0) And i <= sWidths.GetUpperBound(0) Then
                    lstNames.Add(sNames(i)) : lstCols.Add(sCols(i)) : lstWidths.Add(sWidths(i))
                End If
            Next
            For Each sName As String In sActual
                If Not lstNames.Contains(sName) Then lstNames.Add(sName) : lstCols.Add("1") : lstWidths.Add("30")
            Next
            MyMWGridSetting.ColumnName = String.Join(",", lstNames)
            MyMWGridSetting.Col = String.Join(",", lstCols)
            MyMWGridSetting.ColWidth = String.Join(",", lstWidths)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub SaveMyGeneralSetting()
        Try
            Dim objSavegen As New SaveGeneralSetting
            objSavegen.ClientCode = g_OrderRequestCode
            objSavegen.GenMWSetting = GeneralMWSetting
            objSavegen.GenPublicsetting = GeneralSetting
            GroupHandler.SetGeneralSetting(objSavegen)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

#Region "Day start"

    ''' <summary>
    ''' First work of a trading day: removes logs older than 30 days, opens the day's activity log,
    ''' clears the house calls and news of earlier days and drops expired contracts.
    ''' </summary>
    Public Sub MorningProcess2()
        Try
            If GlobalParam.ClearedInSession Then Exit Sub
            Dim dtOld As Date = DateAdd(DateInterval.Day, -30, GlobalParam.ClearDt)
            For Each sOld As String In New String() {"ActivityLog" & Format(dtOld, "yyyyMMdd") & ".xml", "UserActions" & Format(dtOld, "yyyyMMdd") & ".txt", "OrderLog" & Format(dtOld, "yyyyMMdd") & ".csv", "ErrLog" & Format(dtOld, "yyyyMMdd") & ".txt"}
                If IO.File.Exists(LogsFolder & "\" & sOld) Then IO.File.Delete(LogsFolder & "\" & sOld)
            Next
            MyXMLHandler.FActivityLog = LogsFolder & "\ActivityLog" & Format(GlobalParam.ClearDt, "yyyyMMdd") & ".xml"
            If IO.File.Exists(MyXMLHandler.FActivityLog) Then g_DSActivityLog = MyXMLHandler.ReadFromActivityLog()
            If GetMaxDate("CallsDT") < GlobalParam.ClearDt Then
                For Each sFile As String In New String() {g_HoEquityCalls, g_HoCommodityCalls, g_HoCurrencyCalls, g_MarketNews}
                    Functions.MyFileIO.DeleteFile(sFile)
                Next
            End If
            If g_DSScripMaster.Tables.Count > 0 Then
                Dim DR() As DataRow = GetDataRow(g_DSScripMaster, "ExchType IN ('D','U','X') AND Expiry>0 AND Expiry<" & Functions.MyFunc.SecondsFrom01011980(GlobalParam.ClearDt))
                For Each dr1 As DataRow In DR
                    g_DSScripMaster.Tables(0).Rows.Remove(dr1)
                Next
                If DR.Length > 0 Then
                    MyXMLHandler.Thread_WriteInScripMaster(g_DSScripMaster)
                    frmMDI.WriteSys("Expired contracts removed.", False, False)
                End If
            End If
            GlobalParam.ClearedInSession = True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The house calls, market news and message files of the message board, read on a pool thread.
    ''' </summary>
    Public Sub FiilMessageOnThread()
        Threading.ThreadPool.QueueUserWorkItem(AddressOf FillMessageFiles)
    End Sub

    Private Sub FillMessageFiles(ByVal state As Object)
        Dim arFiles() As String = {g_HoEquityCalls, g_MarketNews, g_HoCommodityCalls, g_HoCurrencyCalls}
        For iType As Integer = 0 To arFiles.GetUpperBound(0)
            Try
                If IO.File.Exists(arFiles(iType)) Then frmMDI.FillMessages(iType, New System.Text.StringBuilder(IO.File.ReadAllText(arFiles(iType))))
            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' The scrips of the saved price alerts (keyed Exch &amp; ExchType &amp; token) are taken into
    ''' the requested scrips, so their broadcast comes in.
    ''' </summary>
    Public Sub AddPriceAlrtScripCode()
        Try
            For Each sKey As String In g_PriceAlertDetail.Keys
                Dim sToken As String = sKey.Substring(2)
                If Not g_RequestedScrip1.ContainsKey(sToken) Then g_RequestedScrip1.Add(sToken, sToken)
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

#Region "Downloads"

    Public Sub DownloadWindow()
        Try
            Dim frmMastersDownload As New MastersDownload()
            frmMastersDownload.StartPosition = FormStartPosition.CenterParent
            frmMastersDownload.ShowDialog(frmMDI)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' First login of a day: downloads today's scrip masters.
    ''' </summary>
    Public Sub AutoDownloadMaster()
        Try
            Dim frmMastersDownload As New MastersDownload()
            frmMastersDownload.Enqueueadd()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the scrips added since the last update into the loaded scrip master.
    ''' </summary>
    Public Sub AutoDownloadInvoke(ByVal lLastLogin As Long)
        Try
            If frmMDI.InvokeRequired Then
                frmMDI.BeginInvoke(New Action(Of Long)(AddressOf AutoDownloadInvoke), lLastLogin)
                Exit Sub
            End If
            Dim frmIncDownload As New frmIncrementalDownload
            frmIncDownload.m_lLastLogin = lLastLogin
            frmIncDownload.MdiParent = frmMDI
            frmIncDownload.Show()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Downloads the default group masters (GroupHeaderMaster, GroupMaster, GroupDetails) from the
    ''' scrip-master download site and loads them.
    ''' </summary>
    Public Sub DownloadDefaultGroup()
        Try
            For Each sFile As String In New String() {FGroupHeaderMaster, FGroupMaster, FGroupDetails}
                If Not HttpDnld.Download(WebSerMethod.ScripMasterFileURL & IO.Path.GetFileName(sFile), sFile, 90000000UI) Then
                    frmMDI.WriteSys("Error in downloading " & IO.Path.GetFileName(sFile), False, False)
                    Exit Sub
                End If
                frmMDI.WriteSys(IO.Path.GetFileNameWithoutExtension(sFile) & " Download Complete", False, False)
            Next
            g_DSGHMaster = MyXMLHandler.ReadFromGHMaster()
            g_DSGroupMaster = MyXMLHandler.ReadFromGroupMaster()
            g_DSGroupDetails = MyXMLHandler.ReadFromGroupDetails()
            If frmMDI.ObjScript IsNot Nothing Then frmMDI.ObjScript.PopulateGroup()
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Downloads a file over the one in use: the running copy is kept as name.old (a running
    ''' program or loaded DLL can be renamed) and the new one takes its name. False when the
    ''' download fails.
    ''' </summary>
    Private Function ReplaceFile(ByVal sUrl As String, ByVal sPath As String) As Boolean
        If Not HttpDnld.Download(sUrl, sPath & ".dat", 90000000UI) Then Return False
        If IO.File.Exists(sPath & ".old") Then IO.File.Delete(sPath & ".old")
        If IO.File.Exists(sPath) Then IO.File.Move(sPath, sPath & ".old")
        IO.File.Move(sPath & ".dat", sPath)
        Return True
    End Function

    ''' <summary>
    ''' Replaces the terminal by its new version, then ends it so that it is restarted.
    ''' </summary>
    Public Sub Handel_ExeDownload(ByVal sExeDownloadPath As String)
        Try
            frmMDI.WriteSys("Downloading new exe", False, False)
            If ReplaceFile(sExeDownloadPath, Application.ExecutablePath) Then
                MsgBox("New exe has been downloaded. Please restart Trade Station", MsgBoxStyle.OkOnly)
                End
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Brings the terminal's supporting files up to date after login: missing ones are
    ''' downloaded, and the DLLs the server reports out of date ("F" at their place in the reply to
    ''' their versions) are replaced. When anything was replaced and no newer exe is on its way
    ''' (0 or 2), the terminal ends so that it restarts with the new files.
    ''' </summary>
    Public Sub Download_OtherSupportingFile(ByVal iExeVersion As Integer)
        Dim bFileDownloaded As Boolean = False
        Try
            Dim aryDlls() As String = {"Functions.dll", "TcpWraper.dll", "Mutual_Fund.dll", "Surveillance.dll", "TSChart.dll", "UDPWraper.dll", "Bidder.dll"}
            For Each sFile As String In New String() {g_BellFileName, g_WaitSign}
                If Not IO.File.Exists(Application.StartupPath & "\" & sFile) Then bFileDownloaded = ReplaceFile(GlobalParam.SupportingFile & sFile, Application.StartupPath & "\" & sFile) Or bFileDownloaded
            Next
            Dim sVersions(aryDlls.GetUpperBound(0)) As String
            For i As Integer = 0 To aryDlls.GetUpperBound(0)
                Dim sPath As String = Application.StartupPath & "\" & aryDlls(i)
                sVersions(i) = IIf(IO.File.Exists(sPath), FileVersionInfo.GetVersionInfo(sPath).FileVersion, "0")
            Next
            Dim sDllVersion As String = WebSerMethod.CheckTradeLineDll(Join(sVersions, ","))
            If sDllVersion Is Nothing Then sDllVersion = ""
            For i As Integer = 0 To Math.Min(sDllVersion.Length, aryDlls.Length) - 1
                If sDllVersion.Substring(i, 1) = "F" Then bFileDownloaded = ReplaceFile(GlobalParam.SupportingFile & aryDlls(i), Application.StartupPath & "\" & aryDlls(i)) Or bFileDownloaded
            Next
            If bFileDownloaded And (iExeVersion = 0 Or iExeVersion = 2) Then
                MsgBox("New supporting files have been downloaded. Please restart Trade Station", MsgBoxStyle.OkOnly)
                End
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

#End Region

End Module
