' This form downloads the compressed scrip master files for chosen exchange segments over HTTP,
' one segment at a time, and then rebuilds the masters from them. A click on btnDownload, or a
' call to Enqueueadd, fills DnldQueue with segment commands. DownloadStart takes the head of the
' queue, downloads its file through m_HttpDnld and hands off to DownloadComplete1.
' DownloadComplete1 either starts the next item or, once the queue is empty, decompresses and
' reads the masters and refreshes the open windows. The shared FrmDownload window shows progress
' from the downloader's events, and the form's controls stay disabled while work runs.
Imports Functions.HttpFileTrf
Imports Functions.MyFileIO

Public Class MastersDownload

    ''' <summary>
    ''' Same signature as DownloadProgress, so the call can be re-sent to the UI thread through
    ''' Invoke.
    ''' </summary>
    Private Delegate Sub cbDownloadProgress(ByVal Progress As Integer, ByVal BytesRead As Long, ByVal Compleated As Boolean)
    ''' <summary>
    ''' Each queued value picks a local file name, a server file name and a SetMaxDate task name in
    ''' DownloadStart.
    ''' </summary>
    Private Enum CommandTypesEnum
        DownloadNseCash
        DownloadNseFO
        DownloadBseCash
        DownloadMCX
        DownloadNCDEX
        DownloadCurrency
        DownloadMF
        DownloadBSEFO
        DownloadBSECurrency
        DownloadFOSpread
    End Enum
    
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below receive its DownloadFileSize,
    ''' DownloadProgress and MyError events.
    ''' </summary>
    Public WithEvents m_HttpDnld As New Functions.HttpFileTrf
    ''' <summary>
    ''' The segment being transferred now, taken from the head of DnldQueue.
    ''' </summary>
    Private CurrentDnld As CommandTypesEnum
    Private stSMReq As Custom.ScripMasterRequest
    ''' <summary>
    ''' Added to by DownloadProgress and reset to zero once the queue has drained.
    ''' </summary>
    Private BytesDownloaded As Long
    ''' <summary>
    ''' Used as a first-in, first-out queue of boxed CommandTypesEnum values: items are added at the
    ''' end and read at index 0.
    ''' </summary>
    Private DnldQueue As New ArrayList
    Private Sub Enqueue(ByVal Com As CommandTypesEnum)
        Try
            DnldQueue.Add(Com)
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' ArrayList.Remove drops the first equal value and does nothing if none is found.
    ''' DownloadStart passes the head value and a button click adds each segment once, so this
    ''' removes the head.
    ''' </summary>
    Private Sub Dequeue(ByVal Com As CommandTypesEnum)
        Try
            DnldQueue.Remove(Com)
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Only the Dealer role is affected: each segment checkbox is enabled from its view right. For
    ''' other roles the checkboxes are left as they are.
    ''' </summary>
    Private Sub SetSegmentDownloadRights()
        Try
            If GlobalParam.UserRole = Module1.UserRole.Dealer Then
                chkNSECash.Enabled = ViewRightsNSECash
                ChkNSEFO.Enabled = ViewRightsNSEFO
                chkBSECash.Enabled = ViewRightsBSECash
                ChkBseFO.Enabled = ViewRightsBSEFO
                chkNSECurrency.Enabled = ViewRightsNSECurrency
                chkBSECurrency.Enabled = ViewRightsBSECurrency
                chkMCX.Enabled = ViewRightsMCX
                chkNCDEX.Enabled = ViewRightsNCDEX
            End If
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Switches the segment group boxes and the action buttons together, so nothing can be started
    ''' while a download is running.
    ''' </summary>
    Private Sub EnableDisableControls(ByVal Status As Boolean)
        Try
            grbCash.Enabled = Status
            grbFO.Enabled = Status
            grbCurrency.Enabled = Status
            grbCommodity.Enabled = Status
            grbMF.Enabled = Status

            btnClientMap.Enabled = Status
            btnDownLoadMaster.Enabled = Status
            btnDownload.Enabled = Status
            btnClientMap.Enabled = Status
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The order of the checks below sets the order of the downloads: NSE cash first and BSE
    ''' currency last.
    ''' </summary>
    Private Sub btnDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownload.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            DnldQueue.Clear()

            If chkNSECash.Checked = True Then
                Enqueue(CommandTypesEnum.DownloadNseCash)
            End If
            If ChkNSEFO.Checked = True Then
                Enqueue(CommandTypesEnum.DownloadNseFO)
            End If
            If chkBSECash.Checked = True Then
                Enqueue(CommandTypesEnum.DownloadBseCash)
            End If
            If ChkBseFO.Checked = True Then
                Enqueue(CommandTypesEnum.DownloadBSEFO)
            End If
            If chkMCX.Checked Then
                Enqueue(CommandTypesEnum.DownloadMCX)
            End If
            If chkNSECurrency.Checked Then
                Enqueue(CommandTypesEnum.DownloadCurrency)
            End If
            If chkBSECurrency.Checked Then
                Enqueue(CommandTypesEnum.DownloadBSECurrency)
            End If

            ' The progress window is shared and created only when missing, so a window that
            ' already exists is reused.
            If DnldQueue.Count > 0 Then
                ' Download started. Disable everything.
                If FrmDownload Is Nothing Then
                    FrmDownload = New frmDownloadProgress
                End If
                FrmDownload.FormType = DownLoadFrmType.DownLoadScripMaster
                FrmDownload.Show()
                DownloadStart()
            Else
                MsgBox("Invalid selection", MsgBoxStyle.Exclamation, "Trade Station")
            End If
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Handles one queue item per call. The next item is reached through DownloadComplete1, which
    ''' calls back here.
    ''' </summary>
    Private Sub DownloadStart()
        Try
            Dim frmCaption As String = ""
            Dim strFilename As String = ""
            Dim TaskName As String = ""
            EnableDisableControls(False)
            ' Item(0) would throw on an empty queue. Every caller checks Count > 0 first, or calls
            ' from the branch where Count is not zero.
            CurrentDnld = DnldQueue.Item(0)
            ' The item is removed before the transfer, so the Count = 0 test in DownloadComplete1
            ' sees only the items still waiting.
            Dequeue(CurrentDnld)
            FrmDownload.StartDownloading()

            ' Each branch uses the same name for the local file under StartupPath and for the
            ' server file. For example, NSE cash becomes StartupPath\ScripMasterNseCash.gz,
            ' fetched from ScripMasterFileURL & "ScripMasterNseCash.gz".
            If CurrentDnld = CommandTypesEnum.DownloadNseCash Then
                Application.DoEvents()
                strFilename = Application.StartupPath & "\ScripMasterNseCash.gz"
                frmCaption = ScripMasterFileURL & "ScripMasterNseCash.gz"
                TaskName = "UpDateNCScrip"
                FrmDownload.LblTopMsg1.Text = "Downloading ScripMaster for Nse Cash"
            ElseIf CurrentDnld = CommandTypesEnum.DownloadNseFO Then
                Application.DoEvents()
                strFilename = Application.StartupPath & "\ScripMasterNseFO.gz"
                frmCaption = ScripMasterFileURL & "ScripMasterNseFO.gz"
                TaskName = "UpDateNDScrip"
                FrmDownload.LblTopMsg1.Text = "Downloading ScripMaster for Nse Derivatives"
            ElseIf CurrentDnld = CommandTypesEnum.DownloadBseCash Then
                Application.DoEvents()
                strFilename = Application.StartupPath & "\ScripMasterBseCash.gz"
                frmCaption = ScripMasterFileURL & "ScripMasterBseCash.gz"
                TaskName = "UpDateBCScrip"
                FrmDownload.LblTopMsg1.Text = "Downloading ScripMaster for Bse Cash"
            ElseIf CurrentDnld = CommandTypesEnum.DownloadBSEFO Then
                Application.DoEvents()
                strFilename = Application.StartupPath & "\ScripMasterBseFO.gz"
                frmCaption = ScripMasterFileURL & "ScripMasterBseFO.gz"
                TaskName = "UpDateBCSFOcrip"
                FrmDownload.LblTopMsg1.Text = "Downloading ScripMaster for Bse Derivatives"
            ElseIf CurrentDnld = CommandTypesEnum.DownloadMCX Then
                Application.DoEvents()
                strFilename = Application.StartupPath & "\ScripMasterMDCommFNO.gz"
                frmCaption = ScripMasterFileURL & "ScripMasterMDCommFNO.gz"
                TaskName = "UpDateMCXScrip"
                FrmDownload.LblTopMsg1.Text = "Downloading ScripMaster for MCX"
            ElseIf CurrentDnld = CommandTypesEnum.DownloadCurrency Then
                Application.DoEvents()
                strFilename = Application.StartupPath & "\ScripMasterCurrency.gz"
                frmCaption = ScripMasterFileURL & "ScripMasterCurrency.gz"
                TaskName = "UpDateCurrencyScrip"
                FrmDownload.LblTopMsg1.Text = "Downloading ScripMaster for Currency"
            ElseIf CurrentDnld = CommandTypesEnum.DownloadBSECurrency Then
                Application.DoEvents()
                strFilename = Application.StartupPath & "\ScripMasterBseCurrency.gz"
                frmCaption = ScripMasterFileURL & "ScripMasterBseCurrency.gz"
                TaskName = "UpDateBSECurrencyScrip"
                FrmDownload.LblTopMsg1.Text = "Downloading ScripMaster for BSE Currency"
            End If
            ' Deletes an earlier copy so that an old file is not left at this path.
            If IO.File.Exists(strFilename) = True Then
                IO.File.Delete(strFilename)
            End If
            Dim RetVal As Boolean
            ' The Boolean result is taken as the outcome of the whole transfer. Progress events
            ' update FrmDownload while the transfer runs.
            RetVal = m_HttpDnld.Download(frmCaption, strFilename, 90000000UI)
            Application.DoEvents()

            ' On failure the error is logged to the daily message file, the progress window is
            ' hidden and the controls come back. Items still queued are not processed, and the
            ' next click clears them.
            If RetVal = False Then
                WriteToFile(g_DailyMessage, GetTimeF() & ": Error in downloading master file from server" & frmCaption & vbCrLf, False)
                MsgBox("Error in downloading master file from server", MsgBoxStyle.Critical, "Trade Station")
                FrmDownload.StopDownloading()
                FrmDownload.FormType = DownLoadFrmType.MessageWindowScrip
                FrmDownload.Visible = False
                EnableDisableControls(True)

                Exit Sub
            End If
            ' The time is stored under TaskName only after a successful download.
            Dim currentTime As DateTime = GetDate()
            SetMaxDate(TaskName, currentTime)
            ' Each item leads to one more nested DownloadStart/DownloadComplete1 pair, so the
            ' nesting depth grows with the number of queued segments.
            DownloadComplete1()
        Catch exp As Exception
            ' The same cleanup as the failure path, but without a message box.
            EnableDisableControls(True)
            FrmDownload.StopDownloading()
            FrmDownload.FormType = DownLoadFrmType.MessageWindowScrip
            FrmDownload.Visible = False
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    Private Sub DownloadComplete1()
        Try
            Dim ScripUpDate As ScripAdd = New ScripAdd
            ' An empty queue means the last file has arrived, so the install phase begins.
            ' Otherwise the Else branch starts the next download.
            If DnldQueue.Count = 0 Then
                FrmDownload.StopDownloading()
                BytesDownloaded = 0

                FrmDownload.StartInstalling()
                FrmDownload.LblTopMsg1.Text = "Download completed. Creating masters, please wait..."
                Application.DoEvents()
                ' With btnClose disabled, MastersDownload_FormClosing cancels any close while the
                ' masters are being built.
                btnClose.Enabled = False
                btnDownLoadMaster.Enabled = False
                Dim scripMast As New ScripMaster
                ' Base paths without an extension are passed for all eight segments, not only for
                ' the ones just downloaded. ReadMasters then reads the matching .bin files.
                scripMast.UnCompressMasterFile(Application.StartupPath & "\ScripMasterNseCash", Application.StartupPath & "\ScripMasterNseFO", Application.StartupPath & "\ScripMasterBseCash", Application.StartupPath & "\ScripMasterCurrency", Application.StartupPath & "\ScripMasterMDCommFNO", Application.StartupPath & "\ScripMasterNcdexFNO", Application.StartupPath & "\ScripMasterBseFO", Application.StartupPath & "\ScripMasterBseCurrency")

                ReadMasters(Application.StartupPath & "\ScripMasterNseCash.bin", Application.StartupPath & "\ScripMasterNseFO.bin", Application.StartupPath & "\ScripMasterBseCash.bin", Application.StartupPath & "\ScripMasterCurrency.bin", Application.StartupPath & "\ScripMasterMDCommFNO.bin", Application.StartupPath & "\ScripMasterNcdexFNO.bin", True, Application.StartupPath & "\ScripMasterBseFO.bin", Application.StartupPath & "\ScripMasterBseCurrency.bin")
                btnClose.Enabled = True
                Application.DoEvents()
                btnDownLoadMaster.Enabled = True
                EnableDisableControls(True)

                ' Refreshes the main window, then each MarketWatch child, found by comparing form
                ' names without regard to case.
                frmMDI.UpdateScripMaster()
                Dim objFrm As Form
                For Each objFrm In frmMDI.MdiChildren
                    If (objFrm.Name.ToUpper = "MarketWatch".ToUpper) Then
                        CType(objFrm, MarketWatch).UpdateScripMaster()
                    End If
                Next

                FrmDownload.StopInstalling()
                ' A new window: under Mono the one first shown inside the login's modal dialog stays disabled when shown modal again.
                FrmDownload.Dispose()
                ' The new window is shown modally as a message window. ShowDialog blocks, so the
                ' scrip hash is filled and this form closes only after that window is dismissed.
                FrmDownload = New frmDownloadProgress
                FrmDownload.FormType = DownLoadFrmType.MessageWindowScrip
                FrmDownload.Visible = False
                FrmDownload.ShowDialog()
                MainMDI.FillScripDataInHash()
                ' btnClose was enabled again above, so FormClosing lets this close go through.
                Me.Close()

            Else
                DownloadStart()
            End If

        Catch exp As Exception

            ErrorLog(exp.StackTrace, exp.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' When called from a worker thread, it re-sends itself to the UI thread through Invoke. On the
    ''' UI thread it adds BytesRead to the running total.
    ''' </summary>
    Public Sub DownloadProgress(ByVal Progress As Integer, ByVal BytesRead As Long, ByVal Compleated As Boolean)
        Try
            If Me.InvokeRequired Then
                Dim d As New cbDownloadProgress(AddressOf DownloadProgress)
                Me.Invoke(d, New Object() {Progress, BytesRead, Compleated})
            Else
                BytesDownloaded += BytesRead
            End If
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Setting ContinueProcess through the HttpDnld type name asks any transfer in progress to stop
    ''' before the form is disposed.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            HttpDnld.ContinueProcess = False
            Me.Dispose()
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Every close attempt stops the transfer. The close is refused while btnClose is disabled,
    ''' which is during the master build.
    ''' </summary>
    Private Sub MastersDownload_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            HttpDnld.ContinueProcess = False

            If btnClose.Enabled = False Then
                e.Cancel = True
            End If
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Client and SupperUser roles do not get the client mapping button.
    ''' </summary>
    Private Sub MastersDownload_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If GlobalParam.UserRole = Module1.UserRole.Client Or GlobalParam.UserRole = Module1.UserRole.SupperUser Then
                btnClientMap.Visible = False
            End If

        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Requests the group masters and closes the form. The controls are left disabled, since the
    ''' form is closing anyway.
    ''' </summary>
    Private Sub btnDownLoadMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownLoadMaster.Click
        EnableDisableControls(False)
        Try
            Me.Cursor = Cursors.WaitCursor
            DownloadDefaultGroup()
            Me.Cursor = Cursors.Default
            frmMDI.WriteSys("Group masters requested", False, False)
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
        EnableDisableControls(False)
        Me.Close()

    End Sub

    ''' <summary>
    ''' Sends the client mapping request with g_OrderRequestCode, and disables the button before the
    ''' form closes.
    ''' </summary>
    Private Sub btnClientMap_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClientMap.Click
        Try
            MappClientRequest(g_OrderRequestCode)
            btnClientMap.Enabled = False
            frmMDI.WriteSys("Client masters requested", False, False)
            Me.Close()
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A file size of zero or less becomes a Maximum of 1; for example, a reported size of 0 sets
    ''' Minimum 0 and Maximum 1.
    ''' </summary>
    Private Sub m_HttpDnld_DownloadFileSize(ByVal lFileSize As Long) Handles m_HttpDnld.DownloadFileSize
        Try
            If FrmDownload Is Nothing Then
                FrmDownload = New frmDownloadProgress
            End If
            FrmDownload.ProgressBar1.Minimum = 0
            FrmDownload.ProgressBar1.Maximum = IIf(lFileSize > 0, lFileSize, 1)
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' BytesRead is used as the bar position against a Maximum of the file size. DoEvents keeps the
    ''' UI painting during the transfer. A value the bar rejects raises an error that is logged
    ''' here.
    ''' </summary>
    Private Sub m_HttpDnld_DownloadProgress(ByVal Progress As Integer, ByVal BytesRead As Long) Handles m_HttpDnld.DownloadProgress
        Try
            If FrmDownload Is Nothing Then
                FrmDownload = New frmDownloadProgress
            End If
            FrmDownload.ProgressBar1.Value = BytesRead
            Application.DoEvents()
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Only logs the error. Whether the transfer succeeded is still decided by the return value of
    ''' Download.
    ''' </summary>
    Private Sub m_HttpDnld_MyError(ByVal ex As System.Exception) Handles m_HttpDnld.MyError
        Try
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Queues all seven segments in the same order as btnDownload_Click, without looking at the
    ''' checkboxes or rights, and starts at once without the empty-selection message.
    ''' </summary>
    Public Sub Enqueueadd()
        Try
            DnldQueue.Clear()

            Enqueue(CommandTypesEnum.DownloadNseCash)

            Enqueue(CommandTypesEnum.DownloadNseFO)
            Enqueue(CommandTypesEnum.DownloadBseCash)
            Enqueue(CommandTypesEnum.DownloadBSEFO)
            Enqueue(CommandTypesEnum.DownloadMCX)
            Enqueue(CommandTypesEnum.DownloadCurrency)
            Enqueue(CommandTypesEnum.DownloadBSECurrency)

            If DnldQueue.Count > 0 Then
                If FrmDownload Is Nothing Then
                    FrmDownload = New frmDownloadProgress
                End If
                FrmDownload.FormType = DownLoadFrmType.DownLoadScripMaster
                FrmDownload.Show()
                DownloadStart()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
