' Lets the user pick exchanges and segments, queues one master-file download per pick, and fetches
' each over HTTP into the application startup folder. btnDownload_Click fills DnldQueue and calls
' DownloadStart, which takes the head entry, downloads it with a backup of the old file, records a
' date through SetMaxDate and hands off to DownloadComplete1. DownloadComplete1 calls
' DownloadStart again while entries remain; once the queue is empty it reads every master file and
' refreshes the scrip master on frmMDI and on each open MarketWatch child. Option Strict Off lets
' the boxed queue items and the MDI child forms be assigned without explicit casts.
Option Strict Off

Public Class MastersDownload

    ''' <summary>
    ''' Its DownloadFileSize and DownloadProgress events are handled at the end of this class to
    ''' drive ProgressBar1.
    ''' </summary>
    Public WithEvents m_HttpDnld As New HttpFileTrf()
    ''' <summary>
    ''' Set by DownloadStart from the queue head; it picks the local path, URL and update type for
    ''' that download.
    ''' </summary>
    Dim CurrentDnld As CommandTypesEnum
    Dim stSMReq As Custom.ScripMasterRequest
    ''' <summary>
    ''' Running total shown by DownloadProgress; reset to 0 only after the whole queue has finished.
    ''' </summary>
    Dim BytesDownloaded As Long
    ''' <summary>
    ''' Holds boxed CommandTypesEnum values; adding order is download order and index 0 is always
    ''' the next to run.
    ''' </summary>
    Dim DnldQueue As New ArrayList()


    ''' <summary>
    ''' Each value has exactly one branch in DownloadStart mapping it to a master file name and an
    ''' update-type string.
    ''' </summary>
    Private Enum CommandTypesEnum
        DownloadNseCash
        DownloadNseFO
        DownloadBseCash
        DownloadMCX
        DownloadNCDEX
        DownloadCurrency
        DownloadMF
    End Enum

#Region " Queue management"

    Private Sub Enqueue(ByVal Com As CommandTypesEnum)

        Try
            DnldQueue.Add(Com)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' ArrayList.Remove drops only the first matching item and does nothing if none matches;
    ''' btnDownload_Click adds each value at most once, so this removes the head.
    ''' </summary>
    Private Sub Dequeue(ByVal Com As CommandTypesEnum)

        Try
            DnldQueue.Remove(Com)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Disabling the selection groups and btnDownload keeps the queue from being rebuilt while a
    ''' chain of downloads is running; btnClose is not touched here.
    ''' </summary>
    Private Sub EnableDisableControls(ByVal Status As Boolean)
        Me.GroupBoxExch.Enabled = Status
        Me.GroupBoxExchType.Enabled = Status
        Me.btnClientMap.Enabled = Status
        Me.btnDownLoadMaster.Enabled = Status
        Me.btnDownload.Enabled = Status
        Me.btnClientMap.Enabled = Status
    End Sub

    Private Sub btnDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownload.Click


        Label1.Text = "Download Start"
        Me.Cursor = Cursors.WaitCursor
        Try
            ' After a failed download the remaining entries stay queued, so clearing here stops
            ' them mixing with the new selection.
            DnldQueue.Clear()
            ' Both NSE and BSE cash depend on chkCash, F&O only on NSE, and the other exchanges
            ' ignore the segment boxes; e.g. NSE, BSE and Cash checked with FO unchecked queues
            ' NseCash then BseCash.
            If chkNSE.Checked And chkCash.Checked Then Enqueue(CommandTypesEnum.DownloadNseCash)
            If chkNSE.Checked And chkFO.Checked Then Enqueue(CommandTypesEnum.DownloadNseFO)
            If chkBSE.Checked And chkCash.Checked Then Enqueue(CommandTypesEnum.DownloadBseCash)
            If chkMCX.Checked Then Enqueue(CommandTypesEnum.DownloadMCX)
            If chkNCDEX.Checked Then Enqueue(CommandTypesEnum.DownloadNCDEX)
            If chkCurrency.Checked Then Enqueue(CommandTypesEnum.DownloadCurrency)
            If chkMF.Checked Then Enqueue(CommandTypesEnum.DownloadMF)
            ' The queue is empty when, for example, only NSE is checked with neither Cash nor FO.
            If DnldQueue.Count > 0 Then
                DownloadStart()
            Else
                MsgBox("Invalid selection")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            ' DownloadStart and DownloadComplete1 call each other for every entry inside this
            ' handler, so the cursor resets only after the whole chain has returned.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Handles one queue entry per call; both callers check that DnldQueue is non-empty first.
    ''' </summary>
    Private Sub DownloadStart()

        Dim blnReturn As Boolean = False
        Dim strFileName, Startup, FileUpdateType As String

        Startup = ""
        strFileName = ""
        FileUpdateType = ""
        Dim SettlementDate As Date
        Dim blnBackup As Boolean = False

        Try
            Call EnableDisableControls(False)

            ' DnldQueue(0) is an Object; the implicit conversion to the enum relies on Option
            ' Strict Off.
            CurrentDnld = DnldQueue(0)
            Call Dequeue(CurrentDnld)

            ' Startup is the local target, strFileName is the configured base URL plus the same
            ' file name, and FileUpdateType is the key later passed to SetMaxDate.
            If CurrentDnld = CommandTypesEnum.DownloadNseCash Then
                ' Lets the form repaint between steps, since the whole chain runs on the UI
                ' thread.
                Application.DoEvents()
                ''***********  First for New Master **************''
                Startup = Application.StartupPath & "\" & MasterFile_NSECash
                strFileName = My.Settings.MastersDownloadURL & MasterFile_NSECash
                FileUpdateType = "UpDateNCScrip"
            End If


            If CurrentDnld = CommandTypesEnum.DownloadNseFO Then
                Application.DoEvents()
                ''***********  First for New Master **************''
                Startup = Application.StartupPath & "\" & MasterFile_NSEFO
                strFileName = My.Settings.MastersDownloadURL & MasterFile_NSEFO
                FileUpdateType = "UpDateNDScrip"
            End If

            If CurrentDnld = CommandTypesEnum.DownloadBseCash Then
                Application.DoEvents()
                ''***********  First for New Master **************''
                Startup = Application.StartupPath & "\" & MasterFile_BSECash
                strFileName = My.Settings.MastersDownloadURL & MasterFile_BSECash
                FileUpdateType = "UpDateBCScrip"
            End If

            If CurrentDnld = CommandTypesEnum.DownloadMCX Then
                Application.DoEvents()
                ''***********  First for New Master **************''
                Startup = Application.StartupPath & "\" & MasterFile_MCX
                strFileName = My.Settings.MastersDownloadURL & MasterFile_MCX
                FileUpdateType = "UpDateMCXScrip"
            End If

            If CurrentDnld = CommandTypesEnum.DownloadNCDEX Then
                Application.DoEvents()
                ''***********  First for New Master **************''
                Startup = Application.StartupPath & "\" & MasterFile_NCDEX
                strFileName = My.Settings.MastersDownloadURL & MasterFile_NCDEX
                FileUpdateType = "UpDateNCDEXScrip"
            End If

            If CurrentDnld = CommandTypesEnum.DownloadCurrency Then
                Application.DoEvents()
                ''***********  First for New Master **************''
                Startup = Application.StartupPath & "\" & MasterFile_Currency
                strFileName = My.Settings.MastersDownloadURL & MasterFile_Currency
                FileUpdateType = "UpDateCurrencyScrip"
            End If

            If CurrentDnld = CommandTypesEnum.DownloadMF Then
                Application.DoEvents()
                ''***********  First for New Master **************''
                Startup = Application.StartupPath & "\" & MasterFile_MF
                strFileName = My.Settings.MastersDownloadURL & MasterFile_MF
                FileUpdateType = "UpDateMutualFund"
            End If

            ' Any older copy is removed first, so the file read after the download comes only from
            ' this download. A copy is kept aside and put back if the download fails.
            If System.IO.File.Exists(Startup) Then
                ' Overwrite is True so that a .bak left over from an earlier run does not make the
                ' copy fail.
                System.IO.File.Copy(Startup, Startup & ".bak", True)
                blnBackup = True
                System.IO.File.Delete(Startup)
            End If

            ' A False result restores the backup, shows an error, re-enables controls and ends the
            ' chain; entries still queued wait until the next click clears them.
            blnReturn = m_HttpDnld.Download(strFileName, Startup, 90000000UI)
            Application.DoEvents()
            If blnReturn = False Then
                If blnBackup Then
                    System.IO.File.Copy(Startup & ".bak", Startup, True)
                    System.IO.File.Delete(Startup & ".bak")
                End If
                MsgBox("Error in downloading master file from server", MsgBoxStyle.Critical)
                Call EnableDisableControls(True)
                Exit Sub
            End If
            ' On success the backup is removed so only the fresh file remains.
            If blnBackup Then
                System.IO.File.Delete(Startup & ".bak")
                blnBackup = False
            End If

            ' The date is recorded against this entry's update type before the next entry or the
            ' master build starts.
            SettlementDate = GetDate()
            Call SetMaxDate(FileUpdateType, SettlementDate)
            DownloadComplete1()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            ' An exception also ends the chain, leaving any remaining entries in DnldQueue.
            Call EnableDisableControls(True)
        End Try

    End Sub

    ''' <summary>
    ''' Recursion depth through DownloadStart equals the queue length, which is at most seven.
    ''' </summary>
    Private Sub DownloadComplete1()
        Try

            If DnldQueue.Count = 0 Then
                Me.BytesDownloaded = 0
                ProgressBar1.Value = 0
                Me.Label1.Text = "Download completed. Creating masters, please wait ..."
                Application.DoEvents()
                ' btnClose stays disabled while ReadMasters runs, which also makes
                ' MastersDownload_FormClosing cancel any close attempt.
                btnClose.Enabled = False
                btnUpdateDownload.Enabled = False
                btnDownLoadMaster.Enabled = False
                ' All seven paths are passed whichever exchanges were downloaded this run, so
                ' files from earlier runs are read too.
                ReadMasters(Application.StartupPath & "\" & MasterFile_NSECash, _
                Application.StartupPath & "\" & MasterFile_NSEFO, _
                Application.StartupPath & "\" & MasterFile_BSECash, _
                Application.StartupPath & "\" & MasterFile_Currency, _
                Application.StartupPath & "\" & MasterFile_MCX, _
                Application.StartupPath & "\" & MasterFile_NCDEX, _
                Application.StartupPath & "\" & MasterFile_MF, True)
                btnClose.Enabled = True
                btnUpdateDownload.Enabled = False
                btnDownLoadMaster.Enabled = True
                Me.Label1.Text = "Masters downloaded and created"
                EnableDisableControls(True)

                ' Both names go through ToUpper, so the match is case-insensitive; assigning frm
                ' to mw relies on Option Strict Off.
                frmMDI.UpdateScripMaster()
                Dim frm As Form
                For Each frm In frmMDI.MdiChildren
                    If frm.Name.ToUpper = "MarketWatch".ToUpper Then
                        Dim mw As MarketWatch
                        mw = frm
                        mw.UpdateScripMaster()
                    End If
                Next
            Else
                DownloadStart()
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Lets DownloadProgress re-invoke itself on the UI thread with the same arguments.
    ''' </summary>
    Private Delegate Sub cbDownloadProgress(ByVal Progress As Integer, ByVal BytesRead As Long, ByVal Compleated As Boolean)

    ''' <summary>
    ''' Called from another thread, it uses Invoke to marshal onto the UI thread and returns once
    ''' the UI call has run. BytesRead is added to the total, so each call counts as a new chunk;
    ''' calls with 4096 then 2048 show 6144.
    ''' </summary>
    Public Sub DownloadProgress(ByVal Progress As Integer, ByVal BytesRead As Long, ByVal Compleated As Boolean)
        Try
            If Me.InvokeRequired Then
                Dim myDelegate As New cbDownloadProgress(AddressOf DownloadProgress)
                Me.Invoke(myDelegate, New Object() {Progress, BytesRead, Compleated})
            Else

                Functions.MyFunc.RunMarquee(ProgressBar1)
                BytesDownloaded = BytesDownloaded + BytesRead
                Label1.Text = "Bytes downloaded: " & Me.BytesDownloaded
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        HttpDnld.ContinueProcess = False
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' ContinueProcess is set to False even when the close is then cancelled because btnClose is
    ''' disabled.
    ''' </summary>
    Private Sub MastersDownload_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        HttpDnld.ContinueProcess = False
        If btnClose.Enabled = False Then
            e.Cancel = True
        End If
    End Sub

    Private Sub btnUpdateDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateDownload.Click
    End Sub

    Private Sub MastersDownload_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Client types 1, 14, 15 and 16 hide the client-map button.
            If GlobalParam.iClientType = 1 Or GlobalParam.iClientType = 15 Or GlobalParam.iClientType = 16 Or GlobalParam.iClientType = 14 Then
                Me.btnClientMap.Visible = False
            End If

            Me.Label1.Text = ""
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all six exchange boxes; chkCash and chkFO are not listed, so changing
    ''' them does not re-run this check.
    ''' </summary>
    Private Sub chkNSE_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNSE.CheckedChanged, chkBSE.CheckedChanged, chkMCX.CheckedChanged, chkNCDEX.CheckedChanged, chkCurrency.CheckedChanged, chkMF.CheckedChanged
        Try
            ' Download and the segment boxes stay enabled only while at least one exchange is
            ' checked.
            Dim blnChecked As Boolean = chkNSE.Checked Or chkBSE.Checked Or chkMCX.Checked Or chkNCDEX.Checked Or chkCurrency.Checked Or chkMF.Checked
            btnDownload.Enabled = blnChecked
            chkCash.Enabled = blnChecked
            chkFO.Enabled = blnChecked

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Private Sub btnDownLoadMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownLoadMaster.Click
        Call EnableDisableControls(False)

        Try
            Me.Cursor = Cursors.WaitCursor
            Call DownloadDefaultGroup()
            Me.Cursor = Cursors.Default
            frmMsg.WriteSys("Group masters requested", False, False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' The form closes whether or not DownloadDefaultGroup threw.
        Call EnableDisableControls(False)
        Me.Close()
        Exit Sub
    End Sub

    Private Sub btnClientMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClientMap.Click
        Try
            WebSerMethod.MappClientRequest(g_OrderRequestCode)
            Me.btnClientMap.Enabled = False
            frmMsg.WriteSys("Client masters requested", False, False)
            ' Reached only when the request did not throw; on an exception the form stays open
            ' with the button still enabled.
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub m_HttpDnld_DownloadFileSize(ByVal lFileSize As Long) Handles m_HttpDnld.DownloadFileSize
        Try
            Me.ProgressBar1.Minimum = 0
            ' CInt throws OverflowException for sizes above Int32.MaxValue; it is caught and
            ' logged, and the previous Maximum stays.
            Me.ProgressBar1.Maximum = CInt(lFileSize)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub m_HttpDnld_DownloadProgress(ByVal Progress As Integer, ByVal BytesRead As Long) Handles m_HttpDnld.DownloadProgress
        Try
            Application.DoEvents()

            ' ProgressBar.Value throws outside Minimum to Maximum; with Maximum 1000 and BytesRead
            ' 1200 the exception is logged and the bar keeps its old value.
            ProgressBar1.Value = CInt(BytesRead)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    
End Class
