' Checks and refreshes the application's local files, then starts TradeStationMain.exe and closes
' itself. The load handler reads the command line, creates the working folders, and downloads any
' missing supporting files. It then sends the local file versions to WebMethods.CheckTradeLineDll
' and replaces each file the reply flags. Next it fetches missing scrip master archives and
' decompresses them, prunes one old log, and launches the main executable. m_CMDParameter_Version
' is read and may be rewritten by the update step before it is passed on. All downloads share
' HttpDnld, whose events drive ProgressBar1, and most failures are swallowed so that startup
' continues.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports System.Math
Imports TradeStation.DSCompression
Imports AppUserRights

Public NotInheritable Class SplashScreen2
    ''' <summary>
    ''' Holds "QUALITY" or "" and is forwarded unchanged as an argument to TradeStationMain.exe.
    ''' </summary>
    Private m_CMDParameter_quality As String
    ''' <summary>
    ''' Holds "NEWVERSION" or "". It is set from the command line and then may be set or cleared by
    ''' the index 11 reply handling in Download_OtherSupportingFile, so its final value is what the
    ''' launched process receives.
    ''' </summary>
    Private m_CMDParameter_Version As String
    ''' <summary>
    ''' Built after the downloads as Logs\ErrLog&lt;yyyyMMdd&gt;.txt for today. Nothing else in this
    ''' class reads it.
    ''' </summary>
    Private m_ErrLog As String

    ''' <summary>
    ''' Bare file names. Each is checked under Application.StartupPath and downloaded to that
    ''' folder, and the URL is the settings prefix followed by the same name.
    ''' </summary>
    Private m_BellFileName As String = "TTBell.wav"
    Private m_WaitSign As String = "wait.gif"
    Private m_Functions As String = "Functions.dll"
    Private m_TCPConnection As String = "TcpClientConnector.dll"
    Private m_IPWorkDLL1 As String = "nsoftware.IPWorks.dll"
    Private m_IPWorkDLL2 As String = "nsoftware.System.dll"
    Private m_MutualFund As String = "Mutual_Fund.dll"
    Private m_MFLibrary As String = "ControlLibrary1.dll"
    Private m_TCPWraper As String = "TcpWraper.dll"
    Private m_ChartDllName As String = "TSChart.dll"
    Private m_UDPWraper As String = "UDPWraper.dll"
    Private m_ExcelFeed As String = "ExcelFeed.dll"
    Private m_SurveillanceDllName As String = "Surveillance.dll"
    Private m_RemoteLib As String = "RemoteLib.dll"
    Private m_RemoteServer As String = "RemoteServer.dll"
    Private m_AdityaDLL32 As String = "Aditya32.dll"
    Private m_AdityaDLL32manifest As String = "Aditya.dll.manifest"
    Private m_msvcr100dDLL As String = "msvcr100d.dll"
    Private m_SupportingChartDll1 As String = "AxInterop.STOCKCHARTXLib.dll"
    Private m_SupportingChartDll2 As String = "Interop.STOCKCHARTXLib.dll"
    Private m_MachineDLL As String = "MachineID.dll"
    Private m_AppuserRightDll As String = "AppUserRights.dll"
    Private m_TradeStationMain As String = "TradeStationMain.exe"
    Private m_TradeStation As String = "TradeStation.exe"
    Private m_XceedDLL As String = "Xceed.Compression.dll"
    Private m_libzmq As String = "libzmq.dll"
    Private m_clrzmq As String = "clrzmq.dll"
    Private m_ZalteRix As String = "ZalteRix.dll"
    Private m_Bidder As String = "Bidder.dll"

    ''' <summary>
    ''' Base names without extension. The code appends ".gz" for the downloaded archive and ".bin"
    ''' for the decompressed copy.
    ''' </summary>
    Public Const MasterFile_NSECash As String = "ScripMasterNseCash"
    Public Const MasterFile_NSEFO As String = "ScripMasterNseFO"
    Public Const MasterFile_BSEFO As String = "ScripMasterBseFO"
    Public Const MasterFile_BSECash As String = "ScripMasterBseCash"
    Public Const MasterFile_BSECurrency As String = "ScripMasterBseCurrency"
    Public Const MasterFile_Currency As String = "ScripMasterCurrency"
    Public Const MasterFile_MCX As String = "ScripMasterMDCommFNO"

    ''' <summary>
    ''' Filled by CreateRequiredFolders. They stay Nothing until it runs, so RemoveOldErrorLogs and
    ''' m_ErrLog depend on that call coming first.
    ''' </summary>
    Private LogsFolder As String
    Private SettingsFolder As String
    Private ScripMastersFolder As String
    Private MessagesFolder As String

    ''' <summary>
    ''' One downloader is shared by every file fetch. Its events update ProgressBar1 for whichever
    ''' download is running.
    ''' </summary>
    Dim WithEvents HttpDnld As New HttpFileTrf
    ''' <summary>
    ''' These prefixes are concatenated directly with file names, with no separator added. Each
    ''' setting must therefore already end with the path separator its URL needs.
    ''' </summary>
    Public SupportingFile As String = My.Settings.SupportingFile
    Public ExeFile As String = My.Settings.ExeFile
    Public m_ScripMasterFiles As String = My.Settings.ScripMasterFiles


    ''' <summary>
    ''' Everything runs on the UI thread inside Load. The repeated DoEvents calls let the label and
    ''' progress bar repaint between blocking steps.
    ''' </summary>
    Private Sub SplashScreen2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Show()
            m_CMDParameter_quality = ""
            m_CMDParameter_Version = ""

            Me.Cursor = Cursors.WaitCursor
            WebMethods.WebConnection()
            System.Windows.Forms.Application.DoEvents()

            Version.Text = System.Windows.Forms.Application.ProductVersion

            ' A rights level of 5 or more labels the build "Manager", and anything lower labels it
            ' "Client". The same threshold later decides whether ZalteRix.dll is handled.
            If AppRights.MyRights >= 5 Then
                Version.Text = "Manager : " & System.Windows.Forms.Application.ProductVersion
            Else
                Version.Text = "Client : " & System.Windows.Forms.Application.ProductVersion
            End If

            Label2.Text = "Please wait while Trade Station resources are being checked..."
            System.Windows.Forms.Application.DoEvents()

            ' Arguments are matched without regard to case. Unrecognised arguments are ignored,
            ' and a repeated argument just sets the same value again.
            If My.Application.CommandLineArgs.Count > 0 Then
                Dim i As Short
                For i = 0 To My.Application.CommandLineArgs.Count - 1
                    If My.Application.CommandLineArgs(i).ToUpper = "QUALITY" Then
                        m_CMDParameter_quality = "QUALITY"
                    ElseIf My.Application.CommandLineArgs(i).ToUpper = "NEWVERSION" Then
                        m_CMDParameter_Version = "NEWVERSION" 'Pass this command when You want to overwrite tradestationmain
                    End If
                Next
            End If

            ' The order matters here. Folders must exist and LogsFolder must be set before the log
            ' steps, and the update step must run after argument parsing because it may change
            ' m_CMDParameter_Version.
            CreateRequiredFolders()
            Download_OtherSupportingFile()
            DownloadScripMaster()

            ' This runs after the downloads, so the log folder is pruned even when an update fails
            ' silently.
            RemoveOldErrorLogs()
            m_ErrLog = LogsFolder & "\ErrLog" & Format(Now, "yyyyMMdd") & ".txt"
            ' The executable path is quoted so a StartupPath with spaces still works. The fixed
            ' first argument is followed by the two parameters, and when either is empty an extra
            ' space is left in the command line.
            Shell("""" & Path.Combine(Application.StartupPath, "TradeStationMain.exe") & """ MyNameIsTraderStationAndIAmNotGoogle " & m_CMDParameter_quality & " " & m_CMDParameter_Version, AppWinStyle.MaximizedFocus)
            System.Windows.Forms.Application.DoEvents()
            ' The splash form is disposed right after starting the main program. GC.Collect below
            ' still runs after the Try block.
            Me.Dispose()

        Catch ex As Exception
            ' Any exception that escapes the load steps is shown and then ends the whole process,
            ' so TradeStationMain.exe is not started.
            MsgBox("On Load :" & ex.ToString, MsgBoxStyle.OkOnly)
            End
        End Try
        GC.Collect()
    End Sub

    ''' <summary>
    ''' Each of the six exchange archives is downloaded only when its .gz file is missing. All six
    ''' are then passed to UnCompressMasterFile, and any exception ends this step without a message.
    ''' </summary>
    Private Sub DownloadScripMaster()
        Try
            If My.Computer.FileSystem.FileExists("ScripMasterNseCash.gz") = False Then
                Me.Label2.Text = "Please wait while NSE Cash Scripmaster is being downloaded..."
                System.Windows.Forms.Application.DoEvents()
                ' The local name matches the remote name, for example prefix +
                ' "ScripMasterNseCash.gz" saved as StartupPath\ScripMasterNseCash.gz. A false
                ' return only shows a message, and the remaining archives are still tried.
                Dim bDownLoad As Boolean = HttpDnld.Download(m_ScripMasterFiles & "ScripMasterNseCash.gz", Application.StartupPath & "\ScripMasterNseCash.gz", 90000000)
                If bDownLoad = False Then
                    MsgBox("Problem in downloading NSE Cash Scripmaster", MsgBoxStyle.OkOnly, "Trade Station")
                End If
            End If

            If My.Computer.FileSystem.FileExists("ScripMasterNseFO.gz") = False Then
                Me.Label2.Text = "Please wait while NSE FO Scripmaster is being downloaded..."
                System.Windows.Forms.Application.DoEvents()
                Dim bDownLoad As Boolean = HttpDnld.Download(m_ScripMasterFiles & "ScripMasterNseFO.gz", Application.StartupPath & "\ScripMasterNseFO.gz", 90000000)
                If bDownLoad = False Then
                    MsgBox("Problem in downloading NSE FO Scripmaster", MsgBoxStyle.OkOnly, "Trade Station")
                End If
            End If

            If My.Computer.FileSystem.FileExists("ScripMasterBseCash.gz") = False Then
                Me.Label2.Text = "Please wait while BSE Cash Scripmaster is being downloaded..."
                System.Windows.Forms.Application.DoEvents()
                Dim bDownLoad As Boolean = HttpDnld.Download(m_ScripMasterFiles & "ScripMasterBseCash.gz", Application.StartupPath & "\ScripMasterBseCash.gz", 90000000)
                If bDownLoad = False Then
                    MsgBox("Problem in downloading BSE Cash Scripmaster", MsgBoxStyle.OkOnly, "Trade Station")
                End If
            End If

            If My.Computer.FileSystem.FileExists("ScripMasterBseFO.gz") = False Then
                Me.Label2.Text = "Please wait while BSE FO Scripmaster is being downloaded..."
                System.Windows.Forms.Application.DoEvents()
                Dim bDownLoad As Boolean = HttpDnld.Download(m_ScripMasterFiles & "ScripMasterBseFO.gz", Application.StartupPath & "\ScripMasterBseFO.gz", 90000000)
                If bDownLoad = False Then
                    MsgBox("Problem in downloading BSE FO Scripmaster", MsgBoxStyle.OkOnly, "Trade Station")
                End If
            End If

            If My.Computer.FileSystem.FileExists("ScripMasterCurrency.gz") = False Then
                Me.Label2.Text = "Please wait while NSE Currency Scripmaster is being downloaded..."
                System.Windows.Forms.Application.DoEvents()
                Dim bDownLoad As Boolean = HttpDnld.Download(m_ScripMasterFiles & "ScripMasterCurrency.gz", Application.StartupPath & "\ScripMasterCurrency.gz", 90000000)
                If bDownLoad = False Then
                    MsgBox("Problem in downloading NSE Currency Scripmaster", MsgBoxStyle.OkOnly, "Trade Station")
                End If
            End If

            If My.Computer.FileSystem.FileExists("ScripMasterMDCommFNO.gz") = False Then
                Me.Label2.Text = "Please wait while MCX Scripmaster is being downloaded..."
                System.Windows.Forms.Application.DoEvents()
                Dim bDownLoad As Boolean = HttpDnld.Download(m_ScripMasterFiles & "ScripMasterMDCommFNO.gz", Application.StartupPath & "\ScripMasterMDCommFNO.gz", 90000000)
                If bDownLoad = False Then
                    MsgBox("Problem in downloading MCX Scripmaster", MsgBoxStyle.OkOnly, "Trade Station")
                End If
            End If

            ' The full path plus the constant gives the base name, for example
            ' StartupPath\ScripMasterNseCash. UnCompressMasterFile adds the extensions itself.
            UnCompressMasterFile(Application.StartupPath & "\" & MasterFile_NSECash, Application.StartupPath & "\" & MasterFile_NSEFO, Application.StartupPath & "\" & MasterFile_BSECash, Application.StartupPath & "\" & MasterFile_BSEFO, Application.StartupPath & "\" & MasterFile_Currency, Application.StartupPath & "\" & MasterFile_MCX)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The first five masters are decompressed only when the .gz exists and the .bin does not, so
    ''' an existing .bin is reused even if a newer archive arrives later. The MCX master is handled
    ''' differently, as noted below.
    ''' </summary>
    Sub UnCompressMasterFile(ByVal sFileNseCash As String, ByVal sFileNseFO As String, ByVal sFileBseCash As String, ByVal sFileBseFO As String, ByVal sCurrencyFile As String, ByVal sFileMCX As String)
        Try
            'NSE Cash Masters
            If My.Computer.FileSystem.FileExists(sFileNseCash & ".gz") = True And My.Computer.FileSystem.FileExists(sFileNseCash & ".bin") = False Then
                DataUnCompress.DecompressFile(sFileNseCash & ".gz", sFileNseCash & ".bin")
            End If

            'NSE FO Masters
            If My.Computer.FileSystem.FileExists(sFileNseFO & ".gz") = True And My.Computer.FileSystem.FileExists(sFileNseFO & ".bin") = False Then
                DataUnCompress.DecompressFile(sFileNseFO & ".gz", sFileNseFO & ".bin")
            End If

            'BSE Cash Masters
            If My.Computer.FileSystem.FileExists(sFileBseCash & ".gz") = True And My.Computer.FileSystem.FileExists(sFileBseCash & ".bin") = False Then
                DataUnCompress.DecompressFile(sFileBseCash & ".gz", sFileBseCash & ".bin")
            End If

            'BSE FO Masters
            If My.Computer.FileSystem.FileExists(sFileBseFO & ".gz") = True And My.Computer.FileSystem.FileExists(sFileBseFO & ".bin") = False Then
                DataUnCompress.DecompressFile(sFileBseFO & ".gz", sFileBseFO & ".bin")
            End If

            'NSE Currency Masters
            If My.Computer.FileSystem.FileExists(sCurrencyFile & ".gz") = True And My.Computer.FileSystem.FileExists(sCurrencyFile & ".bin") = False Then
                DataUnCompress.DecompressFile(sCurrencyFile & ".gz", sCurrencyFile & ".bin")
            End If

            'MCX Masters
            If My.Computer.FileSystem.FileExists(sFileMCX & ".gz") = True Then
                DataUnCompress.DecompressFile(sFileMCX & ".gz", sFileMCX & ".bin")
            End If

        Catch exf As FileNotFoundException
            ' A missing archive stops the remaining decompressions at that point. Other exceptions
            ' stop them silently.
            MsgBox("Could not find masters to upload at the client terminal!..", MsgBoxStyle.OkOnly, "Trade Station")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' This step has two phases. First, any listed file absent from StartupPath is downloaded.
    ''' Second, local versions are reported to the server, and each file whose reply character is
    ''' "F" is set aside and downloaded again.
    ''' </summary>
    Private Sub Download_OtherSupportingFile()
        Dim ilast As Short = 0
        Try
            ' Order in this list only sets download order for missing files. The server reply
            ' positions follow the separate version string built below.
            Dim Supportingdll() As String = {"C1.Common.dll", "C1.Win.C1FlexGrid.dll", "C1.Win.C1Command.2.DLL", m_msvcr100dDLL _
            , m_SurveillanceDllName, m_ChartDllName, m_IPWorkDLL1, m_IPWorkDLL2, m_BellFileName, m_WaitSign, m_Functions _
            , m_TCPConnection, m_MutualFund, m_AdityaDLL32manifest, m_MFLibrary, m_TCPWraper, m_AdityaDLL32 _
            , m_SupportingChartDll1, m_SupportingChartDll2, m_MachineDLL, m_AppuserRightDll, m_UDPWraper, m_ExcelFeed _
            , m_RemoteLib, m_RemoteServer, m_TradeStationMain, m_XceedDLL, m_clrzmq, m_libzmq, m_ZalteRix, m_Bidder}

            For ilast = 0 To Supportingdll.GetUpperBound(0)
                ' ZalteRix.dll is fetched only for rights level 5 or more. Lower levels skip it
                ' even when it is absent.
                If Supportingdll(ilast) = m_ZalteRix Then
                    If AppRights.MyRights >= 5 Then
                        If File.Exists(Application.StartupPath & "\" & Supportingdll(ilast)) = False Then
                            Call DownLoadFile(Supportingdll(ilast), "")
                        End If
                    End If
                Else
                    If File.Exists(Application.StartupPath & "\" & Supportingdll(ilast)) = False Then
                        Call DownLoadFile(Supportingdll(ilast), "")
                    End If
                End If
            Next

            ' This value is sent as the first field, position 0. No reply character at index 0 is
            ' examined.
            Dim OrignalVer As String = "1.0.0.0"

            Dim strChartDllversion As String = CheckVersion(m_ChartDllName)
            Dim strSurveillDllversion As String = CheckVersion(m_SurveillanceDllName)
            Dim strFunctionsDLLversion As String = CheckVersion(m_Functions)
            Dim TcpClientConnectordllversion As String = CheckVersion(m_TCPConnection)
            Dim MutualFunddllversion As String = CheckVersion(m_MutualFund)
            Dim TcpWraperdllversion As String = CheckVersion(m_TCPWraper)
            Dim AppUserRightdllversion As String = CheckVersion(m_AppuserRightDll)
            Dim UDPWraperdllversion As String = CheckVersion(m_UDPWraper)
            Dim ExcelFeeddllversion As String = CheckVersion(m_ExcelFeed)
            Dim RemoteServerdllversion As String = CheckVersion(m_RemoteServer)
            Dim TradeStationMainexeversion As String = CheckVersion(m_TradeStationMain)
            Dim TradeStationExeversion As String = CheckVersion(m_TradeStation)
            Dim AdityaDLLversion As String = CheckVersion(m_AdityaDLL32)
            Dim Clrzmqversion As String = CheckVersion(m_clrzmq)
            ' Below rights level 5 an empty field is still sent, which keeps ZalteRix at position
            ' 15 and Bidder at position 16.
            Dim ZalteRixversion As String
            If AppRights.MyRights >= 5 Then
                ZalteRixversion = CheckVersion(m_ZalteRix)
            Else
                ZalteRixversion = ""
            End If

            Dim BidderVersion As String = CheckVersion(m_Bidder)
            ' The reply is read one character per field, where index n answers the nth
            ' comma-separated value sent. For example, 17 fields run from index 0 to 16. Indexes 1
            ' to 12 are read unconditionally, so a reply shorter than 13 characters throws. The
            ' empty Catch then skips all remaining checks and startup continues.
            Dim TradelineDllresponse As String = WebMethods.CheckTradeLineDll(OrignalVer & "," & strChartDllversion & "," & strSurveillDllversion & "," & strFunctionsDLLversion _
            & "," & TcpClientConnectordllversion & "," & MutualFunddllversion & "," & TcpWraperdllversion & "," & AppUserRightdllversion _
            & "," & UDPWraperdllversion & "," & ExcelFeeddllversion & "," & RemoteServerdllversion _
            & "," & TradeStationMainexeversion & "," & TradeStationExeversion _
            & "," & AdityaDLLversion & "," & Clrzmqversion & "," & ZalteRixversion & "," & BidderVersion)

            ' An "F" sets the current DLL aside through DeleteSelectedFile and downloads a fresh
            ' copy under the original name. The same pattern repeats for indexes 2 to 10.
            If TradelineDllresponse.Substring(1, 1) = "F" Then
                Call DeleteSelectedFile(m_ChartDllName)
                Call DownLoadFile(m_ChartDllName, strChartDllversion)
            End If

            If TradelineDllresponse.Substring(2, 1) = "F" Then
                Call DeleteSelectedFile(m_SurveillanceDllName)
                Call DownLoadFile(m_SurveillanceDllName, strSurveillDllversion)
            End If

            If TradelineDllresponse.Substring(3, 1) = "F" Then
                Call DeleteSelectedFile(m_Functions)
                Call DownLoadFile(m_Functions, strFunctionsDLLversion)
            End If

            If TradelineDllresponse.Substring(4, 1) = "F" Then
                Call DeleteSelectedFile(m_TCPConnection)
                Call DownLoadFile(m_TCPConnection, TcpClientConnectordllversion)
            End If

            If TradelineDllresponse.Substring(5, 1) = "F" Then
                Call DeleteSelectedFile(m_MutualFund)
                Call DownLoadFile(m_MutualFund, MutualFunddllversion)
            End If

            If TradelineDllresponse.Substring(6, 1) = "F" Then
                Call DeleteSelectedFile(m_TCPWraper)
                Call DownLoadFile(m_TCPWraper, TcpWraperdllversion)
            End If

            If TradelineDllresponse.Substring(7, 1) = "F" Then
                Call DeleteSelectedFile(m_AppuserRightDll)
                Call DownLoadFile(m_AppuserRightDll, AppUserRightdllversion)
            End If

            If TradelineDllresponse.Substring(8, 1) = "F" Then
                Call DeleteSelectedFile(m_UDPWraper)
                Call DownLoadFile(m_UDPWraper, UDPWraperdllversion)
            End If

            If TradelineDllresponse.Substring(9, 1) = "F" Then
                Call DeleteSelectedFile(m_ExcelFeed)
                Call DownLoadFile(m_ExcelFeed, ExcelFeeddllversion)
            End If

            If TradelineDllresponse.Substring(10, 1) = "F" Then
                Call DeleteSelectedFile(m_RemoteServer)
                Call DownLoadFile(m_RemoteServer, RemoteServerdllversion)
            End If

            ' For an "O" reply this branch is taken only when the process was started with
            ' NEWVERSION. The current TradeStationMain.exe is renamed to TradeStationMainOld.exe,
            ' a fresh copy is downloaded, and the flag is cleared so the launched program does not
            ' receive NEWVERSION.
            If TradelineDllresponse.Substring(11, 1) = "O" And m_CMDParameter_Version = "NEWVERSION" Then
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Application.DoEvents()

                If My.Computer.FileSystem.FileExists("TradeStationMainOld.exe") Then
                    My.Computer.FileSystem.DeleteFile("TradeStationMainOld.exe")
                End If
                My.Computer.FileSystem.RenameFile(m_TradeStationMain, "TradeStationMainOld.exe")


                Call DownLoadFile(m_TradeStationMain, m_TradeStationMain)
                m_CMDParameter_Version = ""
            ElseIf TradelineDllresponse.Substring(11, 1) = "O" Then
                ' For an "O" reply without NEWVERSION, nothing is downloaded. The flag is set
                ' instead, so TradeStationMain.exe is launched with NEWVERSION.
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Application.DoEvents()
                m_CMDParameter_Version = "NEWVERSION"
            ElseIf TradelineDllresponse.Substring(11, 1) = "F" Then
                ' An "F" replaces TradeStationMain.exe whatever the command line says. Any older
                ' backup is deleted first, because RenameFile fails when the target name already
                ' exists.
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Application.DoEvents()
                If My.Computer.FileSystem.FileExists("TradeStationMainOld.exe") Then
                    My.Computer.FileSystem.DeleteFile("TradeStationMainOld.exe")
                End If
                My.Computer.FileSystem.RenameFile(m_TradeStationMain, "TradeStationMainOld.exe")
                Call DownLoadFile(m_TradeStationMain, m_TradeStationMain)
            End If

            ' When TradeStation.exe is flagged, it is backed up and re-downloaded only if it
            ' exists locally. In either case the user is told to restart and the process ends, so
            ' TradeStationMain.exe is not launched on this run.
            If TradelineDllresponse.Substring(12, 1) = "F" Then
                If My.Computer.FileSystem.FileExists(m_TradeStation) Then
                    If My.Computer.FileSystem.FileExists("TradeStationOld.exe") Then
                        My.Computer.FileSystem.DeleteFile("TradeStationOld.exe")
                    End If
                    My.Computer.FileSystem.RenameFile(m_TradeStation, "TradeStationOld.exe")
                    Call DownLoadFile(m_TradeStation, m_TradeStation)
                End If
                MsgBox("Trade Station has been updated to latest version, please restart it.", MsgBoxStyle.Information, "Trader Station")
                End
            End If

            ' Indexes 13 to 16 are each guarded by a length check, so a shorter reply just skips
            ' those files. The manifest is paired with Aditya32.dll and replaced whenever the DLL
            ' is.
            If TradelineDllresponse.Length >= 14 Then
                If TradelineDllresponse.Substring(13, 1) = "F" Then
                    Call DeleteSelectedFile(m_AdityaDLL32)
                    Call DownLoadFile(m_AdityaDLL32, AdityaDLLversion)

                    Call DeleteSelectedFile(m_AdityaDLL32manifest)
                    Call DownLoadFile(m_AdityaDLL32manifest, AdityaDLLversion)
                End If
            End If

            If TradelineDllresponse.Length >= 15 Then
                If TradelineDllresponse.Substring(14, 1) = "F" Then
                    Call DeleteSelectedFile(m_clrzmq)
                    Call DownLoadFile(m_clrzmq, Clrzmqversion)
                End If
            End If

            ' ZalteRix is checked here for any rights level if the reply flags it. This differs
            ' from the missing-file pass above, which fetches it only at level 5 or more.
            If TradelineDllresponse.Length >= 16 Then
                If TradelineDllresponse.Substring(15, 1) = "F" Then
                    Call DeleteSelectedFile(m_ZalteRix)
                    Call DownLoadFile(m_ZalteRix, m_ZalteRix)
                End If
            End If

            If TradelineDllresponse.Length >= 17 Then
                If TradelineDllresponse.Substring(16, 1) = "F" Then
                    Call DeleteSelectedFile(m_Bidder)
                    Call DownLoadFile(m_Bidder, m_Bidder)
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Returns the file's version resource string if the file exists, "" if it is missing, and "."
    ''' if reading the version throws. A file without a version resource gives Nothing, which
    ''' appears as an empty field when concatenated.
    ''' </summary>
    Private Function CheckVersion(ByVal sFileName As String) As String
        Try
            If File.Exists(sFileName) = True Then
                Return FileVersionInfo.GetVersionInfo(sFileName).FileVersion
            End If
        Catch ex As Exception
            Return "."
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' An .exe name anywhere past the first character selects the ExeFile prefix, and any other
    ''' name uses SupportingFile. The file is always saved under StartupPath with its own name,
    ''' replacing whatever is there.
    ''' </summary>
    Private Function DownLoadFile(ByVal sFileName As String, ByVal sVersionNo As String) As Boolean
        Try
            Me.Label2.Text = "Please wait while downloading the latest version of " & sFileName
            System.Windows.Forms.Application.DoEvents()
            Dim strPath As String
            If sFileName.IndexOf(".exe") > 0 Then
                strPath = ExeFile & sFileName
            Else
                strPath = SupportingFile & sFileName
            End If
            ' This turns off the Expect: 100-continue handshake for HTTP requests made through
            ' ServicePointManager in the process. It is set again before each download.
            System.Net.ServicePointManager.Expect100Continue = False
            Dim bDownLoad As Boolean = HttpDnld.Download(strPath, Application.StartupPath & "\" & sFileName, 90000000)
            If bDownLoad = False Then
                MsgBox("Problem in downloading " & sFileName, MsgBoxStyle.OkOnly, "Trade Station")
            End If
            ' The result is True even when the download reported failure, since that case is only
            ' shown in a message box. False is returned only when an exception escapes.
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Moves the named file out of the way by renaming it to Temp.dll, so the following download
    ''' can write the original name. Only one Temp.dll is kept.
    ''' </summary>
    Private Sub DeleteSelectedFile(ByVal sFilePath As String)
        Try
            If My.Computer.FileSystem.FileExists("Temp.dll") Then
                My.Computer.FileSystem.DeleteFile("Temp.dll")
            End If

            ' Each call first removes the previous Temp.dll. For example, replacing TSChart.dll
            ' and then Surveillance.dll leaves only the old Surveillance.dll as Temp.dll. Any
            ' failure here is ignored, and the download still proceeds.
            My.Computer.FileSystem.RenameFile(sFilePath, "Temp.dll")

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The four folder paths are assigned before any directory call. So even if creating a folder
    ''' fails, later code still sees the path fields set.
    ''' </summary>
    Private Sub CreateRequiredFolders()
        Try
            LogsFolder = Application.StartupPath & "\Logs"
            SettingsFolder = Application.StartupPath & "\Settings"
            ScripMastersFolder = Application.StartupPath & "\ScripMasters"
            MessagesFolder = Application.StartupPath & "\Messages"

            If My.Computer.FileSystem.DirectoryExists(LogsFolder) = False Then
                My.Computer.FileSystem.CreateDirectory(LogsFolder)
            End If

            If My.Computer.FileSystem.DirectoryExists(SettingsFolder) = False Then
                My.Computer.FileSystem.CreateDirectory(SettingsFolder)
            End If

            If My.Computer.FileSystem.DirectoryExists(ScripMastersFolder) = False Then
                My.Computer.FileSystem.CreateDirectory(ScripMastersFolder)
            End If

            If My.Computer.FileSystem.DirectoryExists(MessagesFolder) = False Then
                My.Computer.FileSystem.CreateDirectory(MessagesFolder)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub RemoveOldErrorLogs()
        Try
            Dim strFileName As String = ""
            ' Only the log dated exactly 30 days before today is removed. Logs older than that
            ' stay unless the program ran on the matching day.
            strFileName = LogsFolder & "\ErrLog" & Format(DateAdd(DateInterval.Day, -30, Now), "yyyyMMdd") & ".txt"
            If My.Computer.FileSystem.FileExists(strFileName) Then
                My.Computer.FileSystem.DeleteFile(strFileName)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub HttpDnld_DownloadFileSize(ByVal lFileSize As Long) Handles HttpDnld.DownloadFileSize
        Try
            ' The maximum is clamped to at least 1, so a reported size of 0 or less becomes 1.
            ' ProgressBar.Maximum is an Integer, so a size above Integer.MaxValue throws, and that
            ' exception is swallowed.
            ProgressBar1.Maximum = IIf(lFileSize > 0, lFileSize, 1)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub HttpDnld_DownloadProgress(ByVal Progress As Integer, ByVal BytesRead As Long) Handles HttpDnld.DownloadProgress
        Try
            ' ProgressBar rejects a value above Maximum, for example when the reported size was 0
            ' and became 1. Those updates are silently dropped by the empty Catch.
            ProgressBar1.Value = BytesRead
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Errors raised by the downloader are shown here. Separately, the calling method still gets
    ''' the Download return value and may show its own message.
    ''' </summary>
    Private Sub HttpDnld_MyError(ByVal ex As System.Exception) Handles HttpDnld.MyError
        Try
            MsgBox("Error in downloading file." & vbNewLine & "Message: " & ex.ToString, MsgBoxStyle.Critical, "Trade Station")
        Catch ex1 As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Completion needs no handling, because each caller acts on the value returned by Download.
    ''' </summary>
    Private Sub HttpDnld_ProcessComplete() Handles HttpDnld.ProcessComplete
    End Sub

End Class
