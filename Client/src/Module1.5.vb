' Keeps the client's program files current and wires common screens to shared module state. The
' main exe is replaced by downloading to a side file, moving the running file aside under a backup
' name, renaming the download into place and ending the process. Missing or outdated DLLs are
' fetched one at a time through DownLoadFile, driven by a per-file flag string from the web
' service. The other routines open or reuse forms held in module-level variables, build order
' confirmation text, add placed orders to the shared order-history dataset, merge user-defined
' groups into the global group datasets, and send the logoff sequence on close.
#Region " Imports "

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections
Imports Microsoft.VisualBasic
Imports System.IO
Imports System.Diagnostics
Imports System.Text.RegularExpressions
Imports System.Math
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports Custom
Imports Functions

Imports DataObjects
Imports Connection
Imports DBConnection
Imports System.Management
Imports Microsoft.Win32

#End Region

Partial Public Module Module1

#Region "Variables declaration"

#End Region

#Region "Handel_ExeDownload -- Download TTManager.exe "

    ''' <summary>
    ''' Downloads the new main exe and swaps it in by rename; on success the process ends, so the
    ''' panel reset at the bottom only runs when the download fails or an exception is logged.
    ''' </summary>
    Public Sub Handel_ExeDownload()
        Dim filename As String, ExeName As String = ""

        Try

            filename = Path.GetFileName(Application.ExecutablePath)
            frmMsg.WriteSys("Downloading new exe", False, False)

            ' The download is saved under a non-exe name first, so the running exe is not
            ' overwritten while the transfer is in progress.
            ExeName = "TTManager.dat"

            ' Enlarges the message panel and shows the progress bar for the transfer; DoEvents
            ' repaints the form before the blocking download starts.
            frmMDI.grbMessageBox.Height = 85
            Application.DoEvents()
            frmMDI.ProgressBar1.Visible = True

            If HttpDnld.Download(GlobalParam.ExeDownloadPath, Application.StartupPath & "\" & ExeName, 90000000) Then
                ' The branch depends on the running assembly's name. When it is "Client", the
                ' replacement keeps the current executable's own file name; otherwise it always
                ' becomes TTManager.exe.
                If System.Reflection.Assembly.GetExecutingAssembly.GetName().Name.ToUpper = "Client".ToUpper() Then
                    ' RenameFile throws if the target name already exists, so any earlier backup
                    ' is deleted before the current exe is renamed to the backup name.
                    If My.Computer.FileSystem.FileExists(Application.StartupPath & "\TTManagerOLD.exe") = True Then
                        My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\TTManagerOLD.exe")
                    End If
                    If My.Computer.FileSystem.FileExists(Application.StartupPath & "\" & filename) = True Then
                        My.Computer.FileSystem.RenameFile(Application.StartupPath & "\" & filename, "TTManagerOLD.exe")
                    End If

                    ' The downloaded file takes the running exe's file name, so the next launch
                    ' starts the new build; the statement after the message box ends the process
                    ' at once.
                    My.Computer.FileSystem.RenameFile(Application.StartupPath & "\" & ExeName, filename)
                    MsgBox("New exe has been downloaded. Please restart Trader Terminal", MsgBoxStyle.OkOnly)
                    End
                Else
                    ' Same backup-then-rename sequence, but aimed at the fixed exe name instead of
                    ' the running file's name.
                    If My.Computer.FileSystem.FileExists(Application.StartupPath & "\TTManagerOLD.exe") = True Then
                        My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\TTManagerOLD.exe")
                    End If
                    If My.Computer.FileSystem.FileExists(Application.StartupPath & "\TTManager.exe") = True Then
                        My.Computer.FileSystem.RenameFile(Application.StartupPath & "\TTManager.exe", "TTManagerOLD.exe")
                    End If
                    My.Computer.FileSystem.RenameFile(Application.StartupPath & "\" & ExeName, "TTManager.exe")
                    MsgBox("New exe has been downloaded. Please restart Trader Terminal", MsgBoxStyle.OkOnly)
                    End
                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try

        ' Restores the panel to its normal height, the same value that DownLoadFile restores.
        frmMDI.grbMessageBox.Height = 38
        frmMDI.ProgressBar1.Visible = False
    End Sub

#End Region

#Region "Download other supporting file"

    ''' <summary>
    ''' Makes sure supporting DLLs exist and match the server's versions, then ends the process if
    ''' anything was fetched and iExeVersion is 0 or 2, so the new files load on the next start.
    ''' </summary>
    Public Sub Download_OtherSupportingFile(ByVal iExeVersion As Integer)
        Dim iCnt As Int16 = 0
        Dim bFileDownloaded As Boolean = False
        Dim sDllVersion As String = ""

        Dim sVersionNo As String
        ' Eleven names, since New String(10) gives an upper bound of 10; the last six come from
        ' module-level name variables.
        Dim aryFiles() As String = New String(10) {"tasdk.dll", "C1.Win.dll", "Surveillance.dll", "ReadMSMQ.dll", "MyChart.dll", g_BellFileName, g_WaitSign, g_Functions, g_TCPConnection, g_MutualFund, g_TCPWraper}

        Try

            ' Any listed file missing from the startup folder is fetched with an empty version
            ' string, so its prompt shows no version number.
            For iCnt = 0 To aryFiles.GetUpperBound(0)
                If Not File.Exists(Application.StartupPath & "\" & aryFiles(iCnt)) = True Then

                    DownLoadFile(aryFiles(iCnt), "")
                    bFileDownloaded = True

                End If
            Next

            ' Local versions of seven DLLs, in a fixed order that the server reply must follow
            ' position by position; a missing file contributes an empty string.
            Dim SRMSMQ As String = CheckVersion(g_MSMQDllName)
            Dim SRChart As String = CheckVersion(g_ChartDllName)
            Dim SRSurv As String = CheckVersion(g_SurveillanceDllName)
            Dim SRFunc As String = CheckVersion(g_Functions)

            Dim SRTCPConnection As String = CheckVersion(g_TCPConnection)

            Dim SRMutualFund As String = CheckVersion(g_MutualFund)

            Dim TCPWraper As String = CheckVersion(g_TCPWraper)

            ' Example: versions 1.0, 2.1, an absent file, then four more give "1.0,2.1,,x,x,x,x";
            ' the empty slot still keeps its comma so positions line up.
            sVersionNo = SRMSMQ & "," & SRChart & "," & SRSurv & "," & SRFunc & "," & SRTCPConnection & "," & SRMutualFund & "," & TCPWraper

            ' The reply is read one character per DLL in the same order; "F" at a position means
            ' that DLL is moved aside to Temp.dll and downloaded again.
            sDllVersion = WebSerMethod.CheckTradeLineDll(sVersionNo)

            ' Positions 0 to 5 are read without a length check, so a reply shorter than six
            ' characters throws here; the catch logs it, and any checks not yet made are skipped.
            If sDllVersion.Substring(0, 1) = "F" Then
                DeleteSelectedFile(g_MSMQDllName)
                DownLoadFile("ReadMSMQ.dll", SRMSMQ)
                bFileDownloaded = True
            End If
            If sDllVersion.Substring(1, 1) = "F" Then
                DeleteSelectedFile(g_ChartDllName)
                DownLoadFile("MyChart.dll", SRChart)
                bFileDownloaded = True
            End If
            If sDllVersion.Substring(2, 1) = "F" Then
                DeleteSelectedFile(g_SurveillanceDllName)
                DownLoadFile("Surveillance.dll", SRSurv)
                bFileDownloaded = True
            End If

            If sDllVersion.Substring(3, 1) = "F" Then
                DeleteSelectedFile(g_Functions)
                DownLoadFile(g_Functions, SRFunc)
                bFileDownloaded = True
            End If

            If sDllVersion.Substring(4, 1) = "F" Then
                DeleteSelectedFile(g_TCPConnection)
                DownLoadFile(g_TCPConnection, SRTCPConnection)
                bFileDownloaded = True
            End If

            If sDllVersion.Substring(5, 1) = "F" Then
                DeleteSelectedFile(g_MutualFund)
                DownLoadFile(g_MutualFund, SRMutualFund)
                bFileDownloaded = True
            End If

            ' Only the seventh flag is guarded by length, so a six-character reply is accepted and
            ' simply leaves that DLL alone. Example: "TTFTTT" re-downloads only the third DLL.
            If sDllVersion.Length >= 7 Then
                If sDllVersion.Substring(6, 1) = "F" Then
                    DeleteSelectedFile(g_TCPWraper)
                    DownLoadFile(g_TCPWraper, TCPWraper)
                    bFileDownloaded = True
                End If
            End If

            ' Both the missing-file loop and the version checks feed bFileDownloaded. For other
            ' iExeVersion values the app keeps running with whatever is on disk.
            If bFileDownloaded = True And (iExeVersion = 0 Or iExeVersion = 2) Then
                End
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try

        frmMDI.grbMessageBox.Height = 38
        frmMDI.ProgressBar1.Visible = False
    End Sub

    ''' <summary>
    ''' Returns the file's FileVersion string, "" when the file does not exist, or "." when reading
    ''' the version throws. That value is then sent to the server like any other version.
    ''' </summary>
    Private Function CheckVersion(ByVal sFileName As String) As String

        Try

            ' File.Exists takes the name as given, so a bare file name is resolved against the
            ' current directory rather than the startup folder.
            If File.Exists(sFileName) Then

                Dim fv As FileVersionInfo = FileVersionInfo.GetVersionInfo(sFileName)

                CheckVersion = fv.FileVersion

            Else
                Return ""
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            CheckVersion = "."

        End Try

    End Function

    ''' <summary>
    ''' Moves the named file out of the way by renaming it to Temp.dll, so the fresh download can be
    ''' written under the original name.
    ''' </summary>
    Private Sub DeleteSelectedFile(ByVal sFilePath As String)
        Try
            ' Only one Temp.dll is kept; the previous one is deleted so RenameFile does not fail
            ' on an existing target.
            If My.Computer.FileSystem.FileExists("Temp.dll") = True Then
                My.Computer.FileSystem.DeleteFile("Temp.dll")
            End If
            My.Computer.FileSystem.RenameFile(sFilePath, "Temp.dll")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Tells the user which file is missing, then downloads it from the supporting-file base URL
    ''' into the startup folder. Returns the download result, or False if an exception is logged.
    ''' </summary>
    Public Function DownLoadFile(ByVal sFileName As String, ByVal sVersionNo As String) As Boolean
        Dim strMessage As String = ""
        Try

            strMessage = "All the required file are not available."
            strMessage = strMessage & vbNewLine & "Missing file(s): "
            strMessage = strMessage & sFileName

            ' The version is added to the message only when the caller passed one; the
            ' missing-file loop passes "".
            If sVersionNo.Trim <> "" Then
                strMessage = strMessage & " version no. " & sVersionNo
            End If

            strMessage = strMessage & vbNewLine & "These files will be updated automatically after this message box."
            strMessage = strMessage & vbNewLine & "If you have a problem while auto updating your DLL then use the following link to dow" & _
                            "nload the setup www.tradeterminal.example/setup/TTAdvance.exe"

            ' The modal message box blocks until the user dismisses it, so the download never
            ' starts before that.
            MsgBox(strMessage)

            ' This panel height differs from the exe download's, and both are reset to 38
            ' afterwards.
            frmMDI.grbMessageBox.Height = 61
            Application.DoEvents()

            frmMsg.WriteSys("Downloading Supporting file " & sFileName, False, False)

            frmMDI.ProgressBar1.Visible = True
            ' The remote path is the base URL with the file name appended directly, so the base
            ' value must already end with a separator.
            Dim bDownloaded As Boolean = HttpDnld.Download(GlobalParam.SupportingFile & sFileName, Application.StartupPath & "\" & sFileName, 90000000)
            If bDownloaded = False Then
                MsgBox("Problem in downloading " & sFileName)
            End If

            frmMDI.grbMessageBox.Height = 38
            frmMDI.ProgressBar1.Visible = False

            ' The caller only marks bFileDownloaded; it does not check this result.
            Return bDownloaded
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            Return False
        End Try

    End Function

#End Region

#Region " Open Scrip Selection "

    ''' <summary>
    ''' Form is ByRef so a newly created picker is stored back in the caller's variable and reused
    ''' on later calls.
    ''' </summary>
    Public Sub OpenScripSelection(ByRef Form As frmNewScrip, ByVal bMultiSelection As Boolean)
        Try
            ' MDI parent and single-select mode are set only when the form is first created; later
            ' calls reuse the existing instance as it is.
            If Form Is Nothing Then
                Form = New frmNewScrip()
                Form.MdiParent = frmMDI
                Form.MultiSelect = False
            End If
            ' On every call the exchange is reset to the default value and the buffer is cleared,
            ' so the picker never carries over a previous selection.
            Form.Exch = frmNewScrip.enumExch.NSE
            Form.clearBuffer()
            Form.Show()
            ' Mono shows a hidden child again under the windows opened since, yet lists it first,
            ' so BringToFront alone does nothing: sent back first, the picker is raised above them.
            Form.SendToBack()
            Form.BringToFront()
            Form.Select()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

#End Region

#Region "Open Chart Window"

    ''' <summary>
    ''' Opens EOD chart for scrip
    ''' </summary>
    ''' <param name="ScripCode">Scrip code of scrip</param>
    ''' <param name="Exchange">Exchange of scrip</param>
    ''' <param name="Symbol">Scrip name, will be displayed on chart title</param>
    ''' <param name="bCtrlKey">if ctrl key is pressed with the chart open request then should it 
    ''' open scrip in new chart window</param>
    Public Sub OpenHistoricalChart(ByVal ScripCode As Long, ByVal Exchange As String, ByVal Symbol As String, ByVal bCtrlKey As Boolean)
        ' Either requests a year of EOD data from the server or, if that scrip's data is already
        ' cached, shows it in a chart window.
        Dim bytMessage() As Byte
        Dim EODRequest As RequestEOD
        Dim WaitingMessage As String = ""
        Dim EODSerIndex As Int16
        Dim iCnt As Integer
        Dim bChartOpen As Boolean = False
        Dim MyfrmChartTemp As MyChart.frmChart = New MyChart.frmChart

        iCnt = 0

        Try

            ' If a historical chart (ChartType 0) is already open for this token, the call returns
            ' and nothing is requested or shown.
            For iCnt = 0 To MyChart.frmChart.ActiveHisChartList.Count - 1
                MyfrmChartTemp = MyChart.frmChart.ActiveHisChartList(iCnt)
                If MyfrmChartTemp.ChartType = 0 And MyfrmChartTemp.ScripToken = ScripCode Then
                    Exit Sub
                End If
            Next

            ' The position in g_EODScripCode also indexes g_EODDetail, so both lists must stay
            ' aligned.
            EODSerIndex = g_EODScripCode.IndexOf(CInt(ScripCode))

            '''Sending EOD Request for whole year to server
            If EODSerIndex < 0 Then
                ' Not cached yet: a request covering one year back from GetDate up to today is
                ' sent. The chart is not opened here; this routine must be called again once the
                ' data is in the cache.
                frmMsg.WriteSys("EOD Chart data request for :" & Symbol, False, False)

                EODRequest.MsgHeader.MsgCd = MessageCodes.EODRequest
                EODRequest.ScripCode = CInt(ScripCode)
                EODRequest.DayFrom = GetDate.AddYears(-1)
                EODRequest.DayTo = GetDate
                ' The exchange is sent as the character code of its first letter.
                EODRequest.Exch = Asc(Exchange)
                WebSerMethod.EODRequest(MyFunc.BuildByteArr(bytMessage, EODRequest))
            Else
                MyfrmChart = New MyChart.frmChart

                ' Without Ctrl the first open historical chart is reused and cleared. With Ctrl,
                ' or when none is open, the new form is added to the list, so later plain calls
                ' reuse the first chart in the list.
                If MyChart.frmChart.ActiveHisChartList.Count > 0 And bCtrlKey = False Then
                    MyfrmChart = MyChart.frmChart.ActiveHisChartList(0)
                Else
                    MyChart.frmChart.ActiveHisChartList.Add(MyfrmChart)
                End If

                MyfrmChart.MdiParent = frmMDI

                MyfrmChart.ClearChart()
                WaitingMessage = g_EODDetail(EODSerIndex)
                ' The cached detail string loses its last character before it is passed to the
                ' chart; an empty cached string would make Substring throw.
                WaitingMessage = WaitingMessage.Substring(0, WaitingMessage.Length - 1)

                MyfrmChart.OpenChartEOD(ScripCode, Symbol, WaitingMessage)
                MyfrmChart.Show()
                MyfrmChart.Activate()
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

#End Region

#Region "User Define Group Handling"

    ''' <summary>
    ''' Adds a group with id 0 to the user-defined group master. When the dataset has no tables or
    ''' no rows, the XML file is created and the dataset reloaded from it; otherwise the group is
    ''' added in memory.
    ''' </summary>
    Public Function AddNewUserDefineGroup(ByVal GroupName As String, ByVal Scope As String) As Boolean
        Dim TempString As String = ""
        Try

            ' Record passed to CreateGroupMaster: the fixed id 0, a comma, then the group name.
            TempString = 0 & "," & GroupName

            If g_DSUserDefineGroupMaster.Tables.Count <= 0 Then
                MyXMLHandler.CreateGroupMaster(TempString, Scope, True)
                g_DSUserDefineGroupMaster = MyXMLHandler.ReadFromUserDefineGroupMaster
            ElseIf g_DSUserDefineGroupMaster.Tables(0).Rows.Count <= 0 Then
                MyXMLHandler.CreateGroupMaster(TempString, Scope, True)
                g_DSUserDefineGroupMaster = MyXMLHandler.ReadFromUserDefineGroupMaster
            Else
                GroupHandler.AddGroupInDS(g_DSUserDefineGroupMaster, 0, GroupName, Scope, True)
            End If
            ' True on success; when an exception is logged, execution falls out of the function
            ' and returns the default False.
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Function

    ''' <summary>
    ''' Same create-or-append pattern for group details. The first scrip creates the XML detail file
    ''' from "GroupName,ScripCode"; later scrips are added in memory by GroupHandler.
    ''' </summary>
    Public Function AddScripInUserDefineGroup(ByVal GroupName As String, ByVal ScripCode As Long) As Boolean
        Dim TempString As String = ""
        Try

            TempString = GroupName & "," & ScripCode
            If g_DSUserDefineDetail.Tables.Count <= 0 Then
                MyXMLHandler.CreateGroupDetail(TempString, True)
                g_DSUserDefineDetail = MyXMLHandler.ReadFromUserDefineGroupDetails
                Return True
            End If

            If g_DSUserDefineDetail.Tables(0).Rows.Count <= 0 Then
                MyXMLHandler.CreateGroupDetail(TempString, True)
                g_DSUserDefineDetail = MyXMLHandler.ReadFromUserDefineGroupDetails
                Return True
            End If

            GroupHandler.AddScripInDS(g_DSUserDefineDetail, GroupName, ScripCode)
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Function

    ''' <summary>
    ''' Merges the user-defined master or detail dataset into the matching global dataset, then
    ''' refreshes any open group-explorer and market-watch windows so they show the merged groups.
    ''' </summary>
    Public Sub MergeGroups(ByVal IsGroupMaster As Boolean)
        Dim frmTemp As Form
        Dim frmGrpExp As GroupExplore
        Dim frmMW As MarketWatch

        Try
            If IsGroupMaster = True Then
                g_DSGroupMaster.Merge(g_DSUserDefineGroupMaster)
            Else
                g_DSGroupDetails.Merge(g_DSUserDefineDetail)
            End If

            Application.DoEvents()

            ' Child windows are matched by their Name property, compared case-insensitively.
            For Each frmTemp In frmMDI.MdiChildren
                If frmTemp.Name.ToUpper = "GroupExplore".ToUpper Then
                    frmGrpExp = frmTemp
                    frmGrpExp.PopulateGroup()
                ElseIf frmTemp.Name.ToUpper = "MarketWatch".ToUpper Then
                    frmMW = frmTemp
                    frmMW.UpdateGroupExp()
                End If
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try

    End Sub


#End Region

#Region " Application Close "

    ''' <summary>
    ''' Closes the applicaton and sends logout request to server
    ''' </summary>
    ''' <param name="bProcessComplete">if license has expired then false otherwise true</param>
    ''' <remarks>After this function closing form will set the closing property to true which 
    ''' will result in disabling all the windows in the application</remarks>
    Sub ApplicationClose(ByVal bProcessComplete As Boolean)
        Dim bytLogoffRequest() As Byte
        Dim LogoffRequest As ClientLogOffRequest

        Try

            ' The trace log is sent first, while the connection is still up.
            WebSerMethod.SendOrderTraceLog()

            ' The closing flag is set before any teardown, so other code that checks it can stop
            ' work during shutdown.
            g_ApplicationClosing = True

            If GlobalParam.stLogin.ConnectionType = ClientConnectionTypes.VSAT Then
                WebSerMethod.RemoveAll_UDP_Scrip()
            End If

            ' Windows, price alerts and index settings are saved only when bProcessComplete is
            ' True. The summary ties False to an expired license.
            If bProcessComplete = True Then
                frmMDI.SaveWindows()
                frmMDI.UpdatePriceAlert()
                frmMDI.getIndiceSetting()
            End If

            '''send a logout request to server
            With LogoffRequest
                .MsgHeader.MsgCd = MessageCodes.LogOffRequest
                ' MsgLen is the marshalled size of the whole structure, header included.
                .MsgHeader.MsgLen = Marshal.SizeOf(LogoffRequest)
                .ClientCode = g_OrderRequestCode
                bytLogoffRequest = MyFunc.BuildByteArr(bytLogoffRequest, LogoffRequest)
            End With

            ' For VSAT the broadcast link is closed first; the logoff bytes then go out through
            ' the TCP wrapper in every case.
            If GlobalParam.stLogin.ConnectionType = ClientConnectionTypes.VSAT Then
                BCVSATConnect.Disconnect()
            End If
            TCPWraper.SendDisconnectMessage(bytLogoffRequest, True)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

#End Region

#Region " Download Window "

    ''' <summary>
    ''' Updates new files on the system if version available is newer than those of the files on 
    ''' the system.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DownloadWindow()
        Try
            ' The form is created lazily; the FormClosing handler below sets the variable to
            ' Nothing, so each call after a close builds a new form.
            If frmMastersDownload Is Nothing Then
                frmMastersDownload = New MastersDownload()
            End If
            frmMastersDownload.TopLevel = True
            frmMastersDownload.StartPosition = FormStartPosition.CenterParent
            ' Modal, owned by the main window, so this call returns only after the download window
            ' closes.
            frmMastersDownload.ShowDialog(frmMDI)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Handles the Master download window closing event for showing the download window 
    ''' after the updating is complete.
    ''' </summary>
    ''' <param name="sender">Sender of the event</param>
    ''' <param name="e">Argument containing the event status</param>
    ''' <remarks></remarks>
    Private Sub frmMastersDownload_FormClosing(ByVal sender As Object, ByVal e As Windows.Forms.FormClosingEventArgs) Handles frmMastersDownload.FormClosing
        Try
            ' Releasing the reference makes DownloadWindow build a new form next time instead of
            ' reusing a closed one.
            frmMastersDownload = Nothing
        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region "Show Order Confirmation Message"

    ''' <summary>
    ''' Function generates a message containg order details
    ''' </summary>
    ''' <param name="Exch">Exchange of the order N or B</param>
    ''' <param name="OrderFor">Order for B/S</param>
    ''' <param name="ScripCode">Scrip code of the scrip</param>
    ''' <param name="Symbol">Scrip name</param>
    ''' <param name="Qty">Order quantity</param>
    ''' <param name="LimitPrice">Price at which order to be placed</param>
    ''' <param name="TrigerPirce">Trigger price</param>
    ''' <param name="AtMarket">Order is MBO or not</param>
    ''' <returns>Return Order details in string form</returns>
    ''' <remarks> This function is used by SaveplaceOrder1 function </remarks>
    Function OrderConfirmationMessage(ByVal Exch As String, ByVal OrderFor As String, ByVal ScripCode As Long, ByVal Symbol As String, ByVal Qty As Long, ByVal LimitPrice As Double, ByVal TrigerPirce As Double, ByVal AtMarket As Boolean, ByVal OldTradedQty As Long, ByVal CurrentRate As Double) As String
        ' Any exchange value other than "N" is shown as the second exchange name.
        Dim sExchNodeCd As String = IIf(Exch = "N", "NSE", "BSE")
        Dim strConfirmation As String

        Try
            strConfirmation = "Client Code    : " & g_ClientCode & vbNewLine
            strConfirmation = strConfirmation & "Exch           : " & sExchNodeCd & vbNewLine
            strConfirmation = strConfirmation & "Order Type     : " & OrderFor & vbNewLine
            strConfirmation = strConfirmation & "Scrip Code     : " & ScripCode & vbNewLine
            strConfirmation = strConfirmation & "Scrip Name     : " & Symbol.ToUpper & vbNewLine
            strConfirmation = strConfirmation & "Quantity       : " & Qty & vbNewLine
            strConfirmation = strConfirmation & "Price (Rs.)    : "
            If AtMarket = False Then
                strConfirmation = strConfirmation & Format(LimitPrice, "#,##0.00") & vbNewLine
            Else
                strConfirmation = strConfirmation & "At Market" & vbNewLine
            End If
            ' Value is shown only when a current rate is known. Example: Qty 10 at 125.5 gives
            ' "1,255.00".
            If CurrentRate > 0.0 Then
                strConfirmation = strConfirmation & "Value          : " & Format(Qty * CurrentRate, "#,##0.00") & vbNewLine
            End If
            If TrigerPirce > 0.0 Then
                strConfirmation = strConfirmation & "Trigger Pr(Rs) : " & Format(TrigerPirce, "#,##0.00") & vbNewLine
            End If
            ' This last line has no trailing newline, so the text ends without a blank line.
            If OldTradedQty > 0 Then
                strConfirmation = strConfirmation & "Traded Qty     : " & OldTradedQty
            End If
            Return strConfirmation
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            Return ""
        End Try

    End Function

    Function OrderConfirmationMessageComm(ByVal Exch As String, ByVal OrderFor As String, ByVal ScripCode As Long, ByVal Symbol As String, ByVal Qty As Long, ByVal LimitPrice As Double, ByVal TrigerPirce As Double, ByVal AtMarket As Boolean, ByVal OldTradedQty As Long, ByVal CurrentRate As Double, ByVal LotSize As Long) As String
        ' Commodity version: any exchange value other than "M" maps to the second name.
        Dim sExchNodeCd As String = IIf(Exch = "M", "MCX", "NCDEX")
        Dim strConfirmation As String

        Try
            strConfirmation = "Client Code    : " & g_ClientCode & vbNewLine
            strConfirmation = strConfirmation & "Exch           : " & sExchNodeCd & vbNewLine
            strConfirmation = strConfirmation & "Order Type     : " & OrderFor & vbNewLine
            strConfirmation = strConfirmation & "Scrip Code     : " & ScripCode & vbNewLine
            strConfirmation = strConfirmation & "Scrip Name     : " & Symbol.ToUpper & vbNewLine
            strConfirmation = strConfirmation & "Quantity       : " & Qty & vbNewLine
            strConfirmation = strConfirmation & "Price (Rs.)    : "
            If AtMarket = False Then
                strConfirmation = strConfirmation & Format(LimitPrice, "#,##0.00") & vbNewLine
            Else
                strConfirmation = strConfirmation & "At Market" & vbNewLine
            End If
            If CurrentRate > 0.0 Then
                ' Value includes the lot size. Example: Qty 2 at 100 with lot 50 gives 2×100×50 =
                ' "10,000.00".
                strConfirmation = strConfirmation & "Value          : " & Format(Qty * CurrentRate * LotSize, "#,##0.00") & vbNewLine
            End If
            If TrigerPirce > 0.0 Then
                strConfirmation = strConfirmation & "Trigger Pr(Rs) : " & Format(TrigerPirce, "#,##0.00") & vbNewLine
            End If
            If OldTradedQty > 0 Then
                strConfirmation = strConfirmation & "Traded Qty     : " & OldTradedQty
            End If
            Return strConfirmation
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            Return ""
        End Try

    End Function

#End Region

#Region "Save Tab order details"

    ''' <summary>
    ''' Function adds new placed normal order to the dataset and update the dataset
    ''' </summary>
    ''' <param name="LocalOrderID">Local order id to distibgush the local order</param>
    ''' <param name="AtMarket">Order is MBO or not</param>
    ''' <param name="StopLoss">If order is placed as SL order then true</param>
    ''' <param name="ScripCode">Scrip code of the order</param>
    ''' <param name="ReqType">Request type of the message</param>
    ''' <param name="Symbol">Name of the scrip</param>
    ''' <param name="OrderFor">Order for B/S</param>
    ''' <param name="Qty">Quantity of the order</param>
    ''' <param name="Price">Price at which order has to be placed</param>
    ''' <param name="TriggerPrice">Trigger price of SL order</param>
    ''' <param name="ExchType">Exch type=c/d</param>
    ''' <param name="DisQty">Disclose qty of the order</param>
    ''' <param name="Exch">Exchnage to order is placed N or B</param>
    ''' <returns>True after adding the reocrd into database</returns>
    ''' <remarks></remarks>
    Public Function SavePlaceOrder1(ByVal LocalOrderID As Integer, ByVal AtMarket As Boolean, ByVal StopLoss As Boolean, ByVal ScripCode As Long, ByVal ReqType As String, ByVal Symbol As String, ByVal OrderFor As String, ByVal Qty As Long, ByVal Price As Double, ByVal TriggerPrice As Double, ByVal ExchType As String, ByVal DisQty As Long, ByVal Exch As String, ByVal bPropriteryOrd As Boolean, ByVal sOrderFor As String, ByVal UniqueOrderID As String, ByVal p_iOrderValidity As OrderValidity, ByVal p_dtOrderValidUpTo As Date) As Boolean
        Dim drAddNewRow As DataRow

        Dim sAtMarket As String = IIf(AtMarket = True, "Y", "N")
        Dim sStopLoss As String = IIf(StopLoss = True, "Y", "N")
        Dim sPropriteryOrd As String = IIf(bPropriteryOrd = True, "Y", "N")

        Try
            ' Builds a new order-history row with the order as sent. Broker and exchange fields
            ' start at 0 or the current time, the status is the sent value, and the pending
            ' quantity equals the full quantity.
            drAddNewRow = g_DSOrderHistory.Tables(0).NewRow
            drAddNewRow.BeginEdit()

            ' For proprietary orders the row carries the proprietary id instead of the client
            ' code.
            If bPropriteryOrd = False Then
                drAddNewRow.Item("ClientCode") = g_ClientCode
            Else
                drAddNewRow.Item("ClientCode") = g_PropriteryID
            End If
            drAddNewRow.Item("OrderRequesterCode") = g_OrderRequestCode
            drAddNewRow.Item("LocalOrderId") = LocalOrderID
            drAddNewRow.Item("LocalOrderTime") = GetDate()
            drAddNewRow.Item("BrokerOrderId") = 0
            drAddNewRow.Item("BrokerOrderTime") = GetDate()
            drAddNewRow.Item("BrokerConfirmationTime") = GetDate()
            drAddNewRow.Item("ExchRecvTime") = GetDate()
            drAddNewRow.Item("RequestType") = ReqType
            ' Only the first character of Exch and of OrderFor is stored; an empty string makes
            ' Substring throw, and the function then returns False.
            drAddNewRow.Item("Exch") = Exch.Substring(0, 1)
            drAddNewRow.Item("ExchType") = ExchType
            drAddNewRow.Item("ScripCode") = ScripCode
            drAddNewRow.Item("ScripName") = Trim$(Symbol.ToUpper)
            drAddNewRow.Item("BuySell") = OrderFor.Substring(0, 1)
            drAddNewRow.Item("Qty") = Qty
            drAddNewRow.Item("DisclosedQty") = DisQty
            drAddNewRow.Item("Rate") = Price
            drAddNewRow.Item("AtMarket") = sAtMarket
            drAddNewRow.Item("WithSL") = sStopLoss
            drAddNewRow.Item("SLTriggerRate") = TriggerPrice
            drAddNewRow.Item("SLTriggered") = "N"
            drAddNewRow.Item("TradedQty") = 0
            drAddNewRow.Item("PendingQty") = Qty
            drAddNewRow.Item("OldOrderQty") = 0
            drAddNewRow.Item("ExchOrderId") = 0
            drAddNewRow.Item("ExchOrderTime") = 0
            drAddNewRow.Item("Status") = OrdStatusSent25p
            drAddNewRow.Item("Reason") = ""
            drAddNewRow.Item("ExchReplyCode") = 0
            drAddNewRow.Item("ExchErrorCode") = 0
            drAddNewRow.Item("ExchReasonCode") = 0
            drAddNewRow.Item("AfterHours") = "N"
            drAddNewRow.Item("AHProcess") = "N"
            drAddNewRow.Item("PropriteryOrd") = sPropriteryOrd
            drAddNewRow.Item("TerminalID") = 0
            drAddNewRow.Item("OrderFor") = sOrderFor
            drAddNewRow.Item("UniqueOrderID") = UniqueOrderID
            drAddNewRow.Item("OrderValidity") = CInt(p_iOrderValidity)
            drAddNewRow.Item("OrderValidityUpTo") = p_dtOrderValidUpTo

            drAddNewRow.EndEdit()
            g_DSOrderHistory.Tables(0).Rows.Add(drAddNewRow)
            ' AcceptChanges right after Add marks the row as unchanged, so it does not show up as
            ' a pending insert in later change tracking.
            g_DSOrderHistory.Tables(0).AcceptChanges()
            ' The reports grid is updated only while that form exists; the main window's order
            ' view is always updated.
            If Not fReports Is Nothing Then

                fReports.AddRecordInOrderGrid(drAddNewRow, False, 0, 0, 0)

            End If
            Application.DoEvents()
            frmMDI.UpdateConfirmationInOrderWidow(drAddNewRow, False, 0, 0, 0)
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            Return False
        End Try
    End Function

#End Region


    ''' <summary>
    ''' Clears the module's reference once the order form is disposed, so a later open creates a new
    ''' instance.
    ''' </summary>
    Private Sub OrderFOOdinWin_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles OrderFOOdinWin.Disposed
        Try
            OrderFOOdinWin = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Also cleared on FormClosing, so the reference is gone even before disposal finishes.
    ''' </summary>
    Private Sub OrderFOOdinWin_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles OrderFOOdinWin.FormClosing
        Try
            OrderFOOdinWin = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Packages the market-watch and general settings under the order-request client code and hands
    ''' them to GroupHandler to save.
    ''' </summary>
    Public Sub SaveMyGeneralSetting()
        Dim objSavegen As New SaveGeneralSetting
        Try
            objSavegen.ClientCode = g_OrderRequestCode
            objSavegen.GenMWSetting = GeneralMWSetting
            objSavegen.GenPublicsetting = GeneralSetting
            GroupHandler.SetGeneralSetting(objSavegen)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
End Module
