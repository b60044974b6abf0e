' Downloads the mutual fund scheme master file over HTTP into the application's startup folder,
' then builds the masters from it. The download button clears the queue and calls DownloadStart.
' DownloadStart enqueues the NSE cash command, takes the front entry back off, replaces the local
' file through a blocking m_HttpDnld.Download call, and hands off to DownloadComplete1.
' DownloadComplete1 reads the masters when the queue is empty, or else calls DownloadStart again.
' Events from m_HttpDnld drive ProgressBar1, and the form cannot be closed while btnClose is
' disabled.
Imports Functions

Public Class SchemeDownload
    ''' <summary>
    ''' Declared WithEvents so that the DownloadFileSize and DownloadProgress handlers near the end
    ''' of the form are wired to this instance.
    ''' </summary>
    Public WithEvents m_HttpDnld As New HttpFileTrf
    ''' <summary>
    ''' Has the same signature as DownloadProgress, so that method can marshal a call to itself onto
    ''' the UI thread.
    ''' </summary>
    Private Delegate Sub cbDownloadProgress(ByVal Progress As Integer, ByVal BytesRead As Long, ByVal Compleated As Boolean)
    ''' <summary>
    ''' Holds the command taken off the queue for the current pass; DownloadStart picks its branch
    ''' from this value.
    ''' </summary>
    Private CurrentDnld As CommandTypesEnum
    ''' <summary>
    ''' Running total kept by DownloadProgress for its label; DownloadComplete1 resets it to 0.
    ''' </summary>
    Private BytesDownloaded As Long
    Private Enum CommandTypesEnum
        DownloadNseCash = 0
        DownloadNseFO = 1
        DownloadBseCash = 2
    End Enum
    ''' <summary>
    ''' Pending commands, stored as boxed enum values in insertion order.
    ''' </summary>
    Private DnldQueue As New ArrayList
    Private Sub Enqueue(ByVal Com As CommandTypesEnum)
        Try
            DnldQueue.Add(Com)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' ArrayList.Remove drops only the first matching value, wherever it is, and does nothing if no
    ''' entry matches.
    ''' </summary>
    Private Sub Dequeue(ByVal Com As CommandTypesEnum)
        Try
            DnldQueue.Remove(Com)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Called with False when the master download button is pressed and with True once the masters
    ''' have been created.
    ''' </summary>
    Private Sub EnableDisableControls(ByVal Status As Boolean)
        GroupBoxExch.Enabled = Status
        GroupBoxExchType.Enabled = Status
        btnClientMap.Enabled = Status
        btnDownLoadMaster.Enabled = Status
        btnDownload.Enabled = Status
        btnClientMap.Enabled = Status
    End Sub

    Private Sub btnDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownload.Click
        Label1.Text = "Download Start"
        Cursor = Cursors.WaitCursor
        Try
            DnldQueue.Clear()
            ' At least one exchange must be checked, otherwise nothing is downloaded.
            If chkNSE.Checked Or chkBSE.Checked Then
                DownloadStart()
            Else
                MsgBox("Invalid selection")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Public Sub DownloadStart()
        Try
            Dim D2 As DateTime
            Enqueue(CommandTypesEnum.DownloadNseCash)
            ' Item(0) is the oldest entry; after the Clear in btnDownload_Click, that is the NSE
            ' cash command just added. Dequeue then puts the queue back to its earlier length.
            CurrentDnld = DnldQueue.Item(0)
            Dequeue(CurrentDnld)
            If CurrentDnld = CommandTypesEnum.DownloadNseCash Then
                Application.DoEvents()
                ' The old copy is deleted first, so any file at this path afterwards comes from
                ' this download.
                If System.IO.File.Exists(Application.StartupPath & "\" & MFSchemeMaster) Then
                    System.IO.File.Delete(Application.StartupPath & "\" & MFSchemeMaster)
                End If
                ' The Boolean result is checked at once, so the call finishes the transfer before
                ' returning; DoEvents before and after lets the form repaint.
                Dim Downloaded As Boolean = m_HttpDnld.Download(My.Settings.SchemeDownloadURL & MFSchemeMaster, Application.StartupPath & "\" & MFSchemeMaster, 90000000)
                Application.DoEvents()
                ' On failure the method exits without reaching DownloadComplete1, so the masters
                ' are not rebuilt.
                If Not Downloaded Then
                    MsgBox("Error in downloading master file from server", MsgBoxStyle.Critical, "Online Mutual Fund")
                    Exit Sub
                End If
                ' The cash branch fetches the date but, unlike the two branches below, does not
                ' pass it to SetMaxDate.
                D2 = GetDate()
            End If

            ' Same delete, download and check pattern with a different master file; the date is
            ' then stored under its own key through SetMaxDate.
            If CurrentDnld = CommandTypesEnum.DownloadNseFO Then
                Application.DoEvents()
                If System.IO.File.Exists(Application.StartupPath & "\" & MasterFile_NSEFO) Then
                    System.IO.File.Delete(Application.StartupPath & "\" & MasterFile_NSEFO)
                End If
                Dim Downloaded As Boolean = m_HttpDnld.Download(My.Settings.SchemeDownloadURL & MasterFile_NSEFO, Application.StartupPath & "\" & MasterFile_NSEFO, 90000000)
                Application.DoEvents()
                If Not Downloaded Then
                    MsgBox("Error in downloading master file from server", MsgBoxStyle.Critical)
                    Exit Sub
                End If
                D2 = GetDate()
                SetMaxDate("UpDateNDScrip", D2)
            End If

            If CurrentDnld = CommandTypesEnum.DownloadBseCash Then
                Application.DoEvents()
                If System.IO.File.Exists(Application.StartupPath & "\" & MasterFile_BSECash) Then
                    System.IO.File.Delete(Application.StartupPath & "\" & MasterFile_BSECash)
                End If
                Dim Downloaded As Boolean = m_HttpDnld.Download(My.Settings.SchemeDownloadURL & MasterFile_BSECash, Application.StartupPath & "\" & MasterFile_BSECash, 90000000)
                Application.DoEvents()
                If Not Downloaded Then
                    MsgBox("Error in downloading master file from server", MsgBoxStyle.Critical)
                    Exit Sub
                End If
                D2 = GetDate()
                SetMaxDate("UpDateBCScrip", D2)
            End If
            ' Reached only when no branch exited early.
            DownloadComplete1()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub DownloadComplete1()
        Try
            ' An empty queue means every queued command has been handled; otherwise the next pass
            ' starts.
            If DnldQueue.Count = 0 Then
                BytesDownloaded = 0
                ProgressBar1.Value = 0
                Label1.Text = "Download completed. Creating masters, please wait ..."
                Application.DoEvents()
                ' While btnClose is disabled, the FormClosing handler cancels any close, so the
                ' form stays open during ReadMasters.
                btnClose.Enabled = False
                btnUpdateDownload.Enabled = False
                btnDownLoadMaster.Enabled = False
                ' Only the cash scheme master path is parsed here.
                ReadMasters(Application.StartupPath & "\" & MFSchemeMaster)
                btnClose.Enabled = True
                btnUpdateDownload.Enabled = False
                btnDownLoadMaster.Enabled = True
                Label1.Text = "Masters downloaded and created"
                EnableDisableControls(True)
            Else
                DownloadStart()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub DownloadProgress(ByVal Progress As Integer, ByVal BytesRead As Long, ByVal Compleated As Boolean)
        Try
            ' When called from a worker thread, the same arguments are re-sent through the
            ' delegate so that the controls are touched only on the UI thread.
            If Me.InvokeRequired Then
                Dim D As New cbDownloadProgress(AddressOf DownloadProgress)
                Me.Invoke(D, New Object() {Progress, BytesRead, Compleated})
            Else
                MyFunc.RunMarquee(ProgressBar1)
                BytesDownloaded += BytesRead
                Label1.Text = "Bytes downloaded: " & BytesDownloaded
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' ContinueProcess is cleared on HttpDnld before the form is disposed.
        HttpDnld.ContinueProcess = False
        Dispose()
    End Sub

    Private Sub MastersDownload_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        HttpDnld.ContinueProcess = False
        ' Closing is refused while btnClose is disabled, which is the span in which the masters
        ' are being built.
        If Not btnClose.Enabled Then
            e.Cancel = True
        End If

    End Sub

    Private Sub btnUpdateDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateDownload.Click
    End Sub

    Private Sub MastersDownload_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Client types 1, 14, 15 and 16 do not get the client map button.
            If iClientType = 1 Or iClientType = 15 Or iClientType = 16 Or iClientType = 14 Then
                btnClientMap.Visible = False
            End If
            Label1.Text = ""
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Handles both exchange boxes. The download button and the segment boxes are enabled only
    ''' while either exchange is checked.
    ''' </summary>
    Private Sub chkNSE_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNSE.CheckedChanged, chkBSE.CheckedChanged
        Try
            Dim Status As Boolean
            Status = (chkNSE.Checked Or chkBSE.Checked)
            btnDownload.Enabled = Status
            chkCash.Enabled = Status
            chkFO.Enabled = Status
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Disables the controls and closes the form.
    ''' </summary>
    Private Sub btnDownLoadMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownLoadMaster.Click
        EnableDisableControls(False)
        Try
            Cursor = Cursors.WaitCursor
            Cursor = Cursors.Default
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        EnableDisableControls(False)
        Close()
    End Sub

    Private Sub btnClientMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClientMap.Click
        Try
            btnClientMap.Enabled = False
            Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The Long size is converted to the Integer Maximum; a size beyond Integer range throws, and
    ''' the exception is logged.
    ''' </summary>
    Private Sub m_HttpDnld_DownloadFileSize(ByVal lFileSize As Long) Handles m_HttpDnld.DownloadFileSize
        Try
            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = lFileSize
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' BytesRead must lie between Minimum and Maximum. For example, with a size of 5000 and
    ''' BytesRead of 6000, the assignment throws, the error is logged and the bar keeps its old
    ''' value.
    ''' </summary>
    Private Sub m_HttpDnld_DownloadProgress(ByVal Progress As Integer, ByVal BytesRead As Long) Handles m_HttpDnld.DownloadProgress
        Try
            Application.DoEvents()
            ProgressBar1.Value = BytesRead
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
