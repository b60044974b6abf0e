' Holds the application-wide state of the mutual fund client that its forms share: session flags,
' broadcast and chart buffers kept as ArrayLists, window position holders, the DataSets for
' schemes, groups, order history and saved dates, and the paths of log and setting files. Most
' lookups go through GetDataRow, which runs a filter expression against the first table of a
' DataSet. Order, tick, activity and error lines are written through MyFileIO.WriteToFile. Every
' time stamp that GetDate produces comes from the login time plus g_StopWatch, so log lines and
' order rows share one clock. Most routines catch their own exceptions and pass them to ErrorLog
' rather than raising them to the caller.
Imports System.IO
Imports Functions
Public Module Module1
    Public g_AliasCode As Boolean = False
    Public PWDTryCount As Integer = 1

#Region "Start Login Variables"
    Public EmpCode As String = ""

#End Region


#Region "Variables used in receiving broadcast"
    'These all used to receive BCAST data coming from the server
    Public alBCastScripCodes As New ArrayList
    Public alBCastdata As New ArrayList
    Private m_sPublicIP As String = ""
#End Region

    Public MyMess As MyMessage
    Public bSaveMFMarketW As Boolean = False
    Public g_IsLock As Boolean

#Region "Variables for Define colores"
    ''' <summary>
    ''' clrDARKRED colours the grid headers in gridColorSetting and marks a falling value in
    ''' getBColor. clr5PRED holds the same ARGB value but is a separate field, so changing one does
    ''' not change the other.
    ''' </summary>
    Public clr5PRED As Color = Color.FromArgb(255, 5, 27, 173)
    Public clrDARKRED As Color = Color.FromArgb(255, 5, 27, 173)
    Public clrLIGHTRED As Color = Color.FromArgb(255, 222, 228, 254)
    Public clrFORMBCOLOR As Color = Color.FromArgb(255, 230, 232, 247)
    Public clrBUTTONBCOLOR As Color = Color.Silver
    ''' <summary>
    ''' Per-window position holders. SaveWindows adds only g_OrderWindowPos, g_MessageWin,
    ''' g_ReportWin and g_GroupExplorWin to g_SaveAllOtherWindowPos before handing it to
    ''' GroupHandler.
    ''' </summary>
    Public g_marketDepthPos As New OtherWindowPosition
    Public g_ChartPos As New OtherWindowPosition
    Public g_OrderWindowPos As New OtherWindowPosition
    Public g_marketAnalyser As New OtherWindowPosition
    Public g_MessageWin As New OtherWindowPosition
    Public g_ReportWin As New OtherWindowPosition
    Public g_PriceAlertWin As New OtherWindowPosition
    Public g_GroupExplorWin As New OtherWindowPosition
    Public g_IndicesWin As New OtherWindowPosition
#End Region

#Region "Order Status"
    ''' <summary>
    ''' These captions are stored as plain text in the Status column of g_DSOrderHistory rows, so
    ''' any code that matches on status must compare against these exact strings. SavePlaceOrder1
    ''' starts every new row at OrdStatusSent25p.
    ''' </summary>
    Public OrdStatusSent25p As String = "Sent To evrera"
    Public OrdStatusRecvBy5p As String = "Received By evrera"
    Public OrdStatusRejBy5p As String = "Rejected By evrera"
    Public OrdStatusPrepforExch As String = "Xmitted"
    Public OrdStatusSentToExch As String = "Sent to Exch"
    Public OrdStatusRejByExch As String = "Rejected By Exch"
    Public OrdStatusConfByExch As String = "Placed"
    Public OrdStatusPartlyExec As String = "Partly Executed"
    Public OrdStatusExec As String = "Fully Executed"
    Public OrdStatusCanceled As String = "Cancelled"
    Public OrdStatusFrozen As String = "Frozen"
    Public OrdStatusAHPlaced As String = "AH Placed"
    Public OrdStatusAHModified As String = "AH Modified"
    Public OrdStatusAHCancelled As String = "AH Cancelled"
    Public OrdStatusSLTriggred As String = "SL Triggered"
    Public OrdStatusFailedToSend As String = "Failed To Send"
#End Region


#Region " Order Window variable declaration"
    ''' <summary>
    ''' CheckTLClientCode compares GlobalParam.UserRole against SupperUser, so these numeric values
    ''' must match whatever GlobalParam stores.
    ''' </summary>
    Public Enum UserRole As Integer
        Client = 1
        Dealer = 2
        SupperUser = 3
    End Enum
    Private m_sCurrentChartData() As Byte
    Private m_lCurrentChartScripCode As Long
    Private m_sHistoricalChartData As String = ""
    Private m_lhistoricalChartScripCode As Long
    Public g_Rem_AllScrip As Boolean = False
    Public g_BCasstReconnectionCount As Short
#End Region

#Region " For addinf no. of column in grid"
    Public Const g_cXLITECOLS As Short = 18
    Public Const g_cLITECOLS As Short = 22
    Public Const g_cFULLCOLS As Short = 24
    Public Const g_cXLBCAST As Short = 0
    Public Const g_cLBCAST As Short = 1
    Public Const g_cFBCAST As Short = 2
#End Region

#Region "to read messages from msmq"
    Public g_TotalBytesRecv As Long
    ''' <summary>
    ''' GetDate adds this stopwatch's elapsed time to the login time. Restarting or resetting it
    ''' would shift every time stamp the module writes.
    ''' </summary>
    Public g_StopWatch As Stopwatch = Stopwatch.StartNew()

#End Region
#Region "Define and initialize index variable"
    ''' <summary>
    ''' BIndex(8) declares nine entries, indices 0 through 8, because a VB array bound gives the
    ''' highest index rather than the count.
    ''' </summary>
    Public Structure MyIndex
        Dim IndexValue As Double
        Dim Change As Double
        Dim PChange As Double
        Dim UPDownFlag As Byte
    End Structure
    Public BIndex(8) As MyIndex
#End Region

    Public g_LastOrderTime As DateTime
    Public WithEvents Receiver As New TcpReceiver
    Public WithEvents HttpDnld As New HttpFileTrf
#Region "Background request variables (Feed,OrderUpdate Condition,Exch Con"
    Public BGReqQueue As New ArrayList
#End Region

#Region "Odin related code"
    Public CTCLClientList As New Collections.ArrayList
    Public g_EODScripCode As New ArrayList
    Public g_EODDetail As New ArrayList
    Public g_PreChartScripCode As New ArrayList
    Public g_preChartDetail As New ArrayList


#End Region

    Public g_52WeekHighToken As New ArrayList
    Public g_52WeekHigh As New ArrayList
    Public g_52WeekLowToken As New ArrayList
    Public g_52WeekLow As New ArrayList

    ''' <summary>
    ''' g_ChatScripCode and g_ChatScripDetail are parallel lists: the detail at index i belongs to
    ''' the code at index i. RemoveFromChartBuffer removes both at the same index to keep them
    ''' aligned, and it looks codes up as strings.
    ''' </summary>
    Public g_ChatScripCode As New ArrayList
    Public g_ChatScripDetail As New ArrayList
    Public g_ChartTotScripCode As New ArrayList
    Public g_RequestedScrip As New ArrayList
    Public g_ActionScrip As New ArrayList
    Public g_actionDetail As New ArrayList
    Public g_AfterReqCurrentChartTick As String = ""

    Public g_arrConQueue As New ArrayList
    Public g_arrExchConfirmation_Index As New ArrayList
    Public g_arrExchConfirmation_Data As New ArrayList
    Public g_lBidOfferScrip As Long

    ''' <summary>
    ''' Declared with upper bound 0, so each array starts with one empty slot. It must be ReDim'd
    ''' before it can hold more than one entry.
    ''' </summary>
    Public g_SecurityInfoScripCode(0) As String
    Public g_SecurityInfo(0) As String
    Public g_LastMW_Setting As MarketWatchWindow
    Public frmMDI As MDIParent1
    Public WithEvents fMarketWatch As frmMarketWatch
    Public WithEvents fReports As frmMFReport
    Public WithEvents OrderFOOdinWin As frmOrderMF


    Public GeneralSetting As GeneralPublicSetting
    Public GeneralMWSetting As GeneralMarketWatchSetting

    Public g_SaveAllOtherWindowPos As New SaveAllOtherWindow

    Public MyXMLHandler As New XMLHandler

    ''' <summary>
    ''' Code in this module reads and writes these DataSets only through their first table,
    ''' Tables(0).
    ''' </summary>
    Public g_PriceAlertDS As DataSet = New DataSet
    Public g_DSSchemeMaster As DataSet = New DataSet
    Public g_DSGHMaster As DataSet = New DataSet
    Public g_DSGroupMaster As DataSet = New DataSet
    Public g_DSGroupDetailsMF As DataSet = New DataSet
    Public g_DSUserDefineGroupMasterMF As DataSet = New DataSet
    Public g_DSUserDefineDetailMF As DataSet = New DataSet

    Public g_DSActivityLog As DataSet = New DataSet
    Public g_DSOrderHistory As DataSet = New DataSet
    Public g_DSTradesEquity As DataSet = New DataSet
    Public g_DSMaxDate As DataSet = New DataSet
    Public g_DSExerciseHistory As DataSet = New DataSet

    Public Event abc(ByRef a As String)
    Public Enum OrderChangeStatus
        Modify = 1
        Cancel = 2
    End Enum

    Public Enum OrderType
        Place = 0
        Modify = 1
        Cancel = 2
    End Enum

    Public Enum OrderWindowType
        TT5 = 0
        Odin = 1
    End Enum

    Public Enum ReportWinType
        TT5OrderWin = 0
        TT5TradeWin = 1
        TT3NetPosition = 3
        OdinOrderWin = 4
        OdinTradeWin = 5
        OdinIntegNetPosition = 6
        OdinNetPosition = 7
    End Enum

    Public Enum OdinOrderOrTradeWin
        OrderBook
        TradeBook
    End Enum

    Public Enum NewGroupWindowType
        ForNewGroup = 0
        ForMappedClient = 1
    End Enum

    Public Enum OrderBuySell
        BUY = 0
        SELL = 1
    End Enum

    Public Enum ReportWindowType
        TT5 = 0
        Odin = 1
    End Enum

    Public Enum DataSender
        Web = 0
        TCP = 1
    End Enum

    Public Enum OpenFormType
        ForgetPassword = 0
        ChangePassword = 1
        SecurityInfoWind = 2
        HaggingWindow = 3
    End Enum

    Public Enum OpenWindowOption
        NULL = 0
        Click = 1
        DoubleClick = 2
        AltClick = 3
        AltShiftClick = 4
        AltCtrlClick = 5
        AltShiftCtrlClick = 6
    End Enum

    Public Enum ReceiverType
        Normal = 0
        Bcast = 1
        Background = 3
        Auth = 4
    End Enum
    Public g_ClientCode As String
    Public g_OrderRequestCode As String
    ''' <summary>
    ''' Used as a set: CheckTLClientCode looks only at its keys and its Count, never at the values.
    ''' </summary>
    Public g_TLClientCode As Hashtable = New Hashtable
    Public g_LoginUserType As Short
    Public g_nNew As Short
    Public g_LastSelectScripCode As String
    Public g_LastKPressTime As DateTime
    Public g_bMeger As Boolean = True
    Public g_RemoveScripFMw As Long = -1
    ''' <summary>
    ''' Declared As Object, so the Add call in AddClientInSupper is resolved late-bound at run time
    ''' against the AutoCompleteStringCollection stored here.
    ''' </summary>
    Public g_ClientCodeForAutoFill As Object = New Windows.Forms.AutoCompleteStringCollection
    Public g_ALIASCodeForAutoFill As New Windows.Forms.AutoCompleteStringCollection

    Public g_ApplicationClosing As Boolean = False

    Public Function GetDate() As DateTime
        Try
            ' Session time is the login time from GlobalParam plus the time measured by
            ' g_StopWatch, so it does not follow changes to the PC clock. Example: LoginDt
            ' 10:00:00 and 90 seconds elapsed gives 10:01:30. The stopwatch starts when the host
            ' first hands its login values to this module.
            GetDate = DateAdd(DateInterval.Second, g_StopWatch.Elapsed.TotalSeconds, GlobalParam.LoginDt)
        Catch ex As Exception
            ' If the addition throws, the function result is never assigned, and callers receive
            ' DateTime.MinValue.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Uses a 12-hour clock with an AM/PM marker and the abbreviated month name. For example, a
    ''' session time of 14:05:09 prints its time part as 02:05:09 PM.
    ''' </summary>
    Public Function GetDateTimeF() As String
        GetDateTimeF = Format(GetDate(), "yyyy-MMM-dd hh:mm:ss tt")
    End Function

    ''' <summary>
    ''' The hour is on a 12-hour clock with no AM/PM marker, so 14:05:09 and 02:05:09 both print as
    ''' 02:05:09.
    ''' </summary>
    Public Function GetTimeF() As String
        GetTimeF = Format(GetDate(), "hh:mm:ss")
    End Function

    ''' <summary>
    ''' Header colours are always applied. NoOfColumn is an optional comma-separated list of columns
    ''' to right-align and format with sFormat. For example, "3,Rate," formats column index 3 and
    ''' the column named Rate so that 12.5 shows as 12.50. The empty entry after the trailing comma
    ''' is skipped.
    ''' </summary>
    Public Sub gridColorSetting(ByRef Grid As DataGridView, Optional ByVal NoOfColumn As String = "", Optional ByVal sFormat As String = "#0.00")
        Try
            Dim sColumns() As String
            With Grid
                .ColumnHeadersDefaultCellStyle.BackColor = clrDARKRED
                .ColumnHeadersDefaultCellStyle.ForeColor = Color.White
                If NoOfColumn <> "" Then
                    sColumns = Split(NoOfColumn, ",")
                    For iCol As Short = 0 To sColumns.GetUpperBound(0)
                        If sColumns(iCol) <> "" Then
                            If IsNumeric(sColumns(iCol)) Then
                                ' A numeric entry is taken as an index into Columns and any other
                                ' entry as a column Name. A missing index or name throws, and
                                ' because the whole loop shares one Try, every column listed after
                                ' it stays unformatted.
                                .Columns(CInt(sColumns(iCol))).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                                .Columns(CInt(sColumns(iCol))).DefaultCellStyle.Format = sFormat
                                .Columns(CInt(sColumns(iCol))).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                            Else
                                .Columns(sColumns(iCol)).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                                .Columns(sColumns(iCol)).DefaultCellStyle.Format = sFormat
                                .Columns(sColumns(iCol)).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                            End If
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The price is scaled by 100 so the tick size is counted in hundredths. For example, 10.05
    ''' with tick 5 gives 1005 Mod 5 = 0, which is True, while 10.03 gives 1003 Mod 5 = 3, which is
    ''' False. A tick size of zero raises DivideByZeroException straight to the caller, since there
    ''' is no handler here.
    ''' </summary>
    Public Function IsMultipleOfTick(ByVal p_dValue As Double, ByVal p_iTickSize As Short) As Boolean
        Return CInt(p_dValue * 100) Mod p_iTickSize = 0
    End Function

    ''' <summary>
    ''' A report form is created only while fReports is Nothing; otherwise the existing instance is
    ''' given the passed form as its MDI parent and shown again.
    ''' </summary>
    Public Sub ShowMFReport(ByRef frmMyReport As Form)
        Try
            If fReports Is Nothing Then
                fReports = New frmMFReport
            End If
            fReports.MdiParent = frmMyReport
            fReports.Show()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The cast from Form to frmMFReport happens at run time; passing any other form type throws,
    ''' which is caught and logged. After assigning fReports, the method switches its tab control to
    ''' the tab named TabOrders.
    ''' </summary>
    Public Sub ShowMFReport11(ByRef frmMyReport As Form)
        Try
            fReports = frmMyReport
            fReports.TabCtrl.SelectTab("TabOrders")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Each call opens a separate market watch form. fMarketWatch is not set here;
    ''' ShowMFMarketWatch1 does that.
    ''' </summary>
    Public Sub ShowMFMarketWatch(ByRef frmMDI As Form)
        Try
            Dim frmNewMW As New frmMarketWatch
            frmNewMW.Show()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Because fMarketWatch is declared WithEvents, assigning a form here wires that form's
    ''' Disposed event to fMarketWatch_Disposed.
    ''' </summary>
    Public Sub ShowMFMarketWatch1(ByRef frmMarketWatch As Form)
        Try
            fMarketWatch = frmMarketWatch
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#Region "File for Bin & log"

    ''' <summary>
    ''' Names without a folder, such as the scheme master, bell sound and DLL names, are relative.
    ''' UpdateAddScripDS joins MFSchemeMaster to the startup folder before reading it.
    ''' </summary>
    Public Subdirectory As String = Application.StartupPath & "\Logs"
    ' equity
    Public MFSchemeMaster As String = "SchemeMasterMF.bin"
    Public MasterFile_NSECash As String = "ScripMasterNseCash.bin"
    Public MasterFile_NSEFO As String = "ScripMasterNseFO.bin"
    Public MasterFile_BSECash As String = "ScripMasterBseCash.bin"
    Public MasterFile_Login As String = Application.StartupPath & "\Login.cfg"
    Public g_OtherWinPosition As String = Application.StartupPath & "\OpenedOtherWindowMF"
    Public g_MWPosition As String = Application.StartupPath & "\OpenMW"
    Public g_ErrLog As String = Application.StartupPath & "\Logs"
    Public g_ActivityLog As String = Application.StartupPath & "\LRep.txt"
    Public g_GeneralSetting As String = Application.StartupPath & "\MainSettingMF"
    Public g_sReportWinSetting As String = Application.StartupPath & "\Logs\Rwsetting.gsc"
    Public g_BindingSetting As String = Application.StartupPath & "\Logs\Bind"
    Public g_HoEquityCalls As String = System.Windows.Forms.Application.StartupPath & "\EquityCalls.txt"
    Public g_HoFOCalls As String = System.Windows.Forms.Application.StartupPath & "\FOCalls.txt"
    Public g_MarketNews As String = System.Windows.Forms.Application.StartupPath & "\MarketNews.txt"
    Public g_MachineFile As String = System.Windows.Forms.Application.StartupPath & "\mneu.gsc"
    Public g_MSMQDllName As String = System.Windows.Forms.Application.StartupPath & "\ReadMSMQ.dll"
    Public g_ChartDllName As String = System.Windows.Forms.Application.StartupPath & "\MyChart.dll"
    Public g_SurveillanceDllName As String = System.Windows.Forms.Application.StartupPath & "\Surveillance.dll"
    Public g_BellFileName As String = "TTBell.wav"
    Public g_WaitSign As String = "wait.gif"
    Public g_Functions As String = "Functions.dll"
    Public g_TCPConnection As String = "TCPConnection.dll"

    Public g_DailyAtivityLow As String = "\ActivityLog.txt"
    Public FGroupHeaderMaster As String = Application.StartupPath & "\GroupHeaderMaster.xml"
    Public FGroupMaster As String = Application.StartupPath & "\GroupMaster.xml"
    Public FGroupDetails As String = Application.StartupPath & "\GroupDesc.xml"
    Public g_OrderLog As String = System.Windows.Forms.Application.StartupPath & "\Logs\"
    Public g_TradeLog As String = Application.StartupPath & "\Logs\"
    Public UserDefineSchemeDetails As String = Application.StartupPath & "\SchemeDetailsMF.txt"

    ''' <summary>
    ''' Restricts the client code only when the user role is SupperUser and GlobalParam.iClientType
    ''' is 16. In that case the code passes if it is a key of g_TLClientCode, or if the table is
    ''' empty. For example, with only "A1" loaded, "A1" passes and "B2" fails. Every other user
    ''' passes, and an error also returns True.
    ''' </summary>
    Public Function CheckTLClientCode(ByVal sTLClientCode As String) As Boolean
        Try
            If (GlobalParam.UserRole = UserRole.SupperUser) And (GlobalParam.iClientType = 16) Then
                If g_TLClientCode.ContainsKey(sTLClientCode) = True Then
                    Return True

                ElseIf g_TLClientCode.Count = 0 Then
                    Return True

                Else
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return True
        End Try
    End Function

    ''' <summary>
    ''' A blank or non-numeric text gives 0, and " 7 " gives 7. A Nothing argument trims to an empty
    ''' string and so also gives 0. If CDbl throws, the result is left unassigned and is therefore
    ''' 0.
    ''' </summary>
    Public Function TextToDouble(ByVal sValue As String) As Double
        Try
            If Trim(sValue) = "" Or Trim(sValue).Length = 0 Or Not IsNumeric(sValue) Then
                TextToDouble = 0
            Else
                Return CDbl(sValue)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Shows the warning under the fixed title, then moves focus back to the control named in the
    ''' message so the user can correct it straight away.
    ''' </summary>
    Public Function DispMsg(ByVal sMsg As String, ByRef objQUAVOTRA As QUAVOTRA) As Boolean
        Try
            MsgBox(sMsg, MsgBoxStyle.Exclamation, "Online Mutual Fund")
            objQUAVOTRA.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    Public Function DispMsg(ByVal sMsg As String, ByRef objNUD As NumericUpDown) As Boolean
        Try
            MsgBox(sMsg, MsgBoxStyle.Exclamation, "Online Mutual Fund")
            objNUD.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Picks a cell colour from the direction of change: 100 to 101 gives green, 101 to 100 gives
    ''' clrDARKRED, and an unchanged value gives white.
    ''' </summary>
    Public Function getBColor(ByVal OldValue As Double, ByVal NewValue As Double) As Color


        Try
            If NewValue > OldValue Then
                getBColor = System.Drawing.Color.Green
            ElseIf NewValue < OldValue Then
                getBColor = clrDARKRED
            Else
                getBColor = System.Drawing.Color.White
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

#End Region

#Region "Function For Error log and Change Variables "


    ''' <summary>
    ''' ThreadStatic gives each thread its own copy of this flag. It lets a failed log write trigger
    ''' exactly one nested attempt on that thread; without it, a lasting write failure would make
    ''' ErrorLog call itself until the stack overflows.
    ''' </summary>
    <ThreadStatic> Private m_InErrorLogRetry As Boolean

    ''' <summary>
    ''' Each entry is a blank line, then a line holding the session time in dd-MMM-yyyy hh:mm:ss tt
    ''' form, a colon, the trimmed first argument and " ---- ", then the message text. Callers
    ''' usually pass ex.StackTrace as the first argument and ex.ToString as the message.
    ''' </summary>
    Public Function ErrorLog(ByVal ClassNameFunctionName As String, ByVal ErrMessage As String) As Boolean
        Try
            Dim sData As String = vbCrLf + Format(GetDate(), "dd-MMM-yyyy hh:mm:ss tt")
            sData = sData & ": " & Trim(ClassNameFunctionName) & " ---- " & vbCrLf
            sData = sData & ErrMessage & vbCrLf
            MyFileIO.WriteToFile(g_ErrLog, sData, False)
        Catch ex As Exception
            ' The nested call logs the write failure itself. If that write fails too, the flag
            ' makes the inner catch do nothing, and Finally clears the flag so later errors can be
            ' logged again.
            If Not m_InErrorLogRetry Then
                m_InErrorLogRetry = True
                Try
                    ErrorLog(ex.StackTrace, ex.ToString)
                Finally
                    m_InErrorLogRetry = False
                End Try
            End If
        End Try
    End Function
    ''' <summary>
    ''' The text is passed on unchanged, so the caller must supply any line breaks.
    ''' </summary>
    Public Function Activitylog(ByVal sData As String) As Boolean
        Try
            MyFileIO.WriteToFile(g_ActivityLog, sData, False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
#End Region

#Region "SnappingBottom  Window"

    ''' <summary>
    ''' Snaps a child form to the MDI frame when it is dragged near an edge. frmMDI must already be
    ''' set, otherwise the NullReferenceException is only logged.
    ''' </summary>
    Public Sub SnappingBottom(ByRef MyForm As Form)
        Try

            If MyForm.Left <= 14 Then
                MyForm.Left = frmMDI.Left + 4
            End If
            If MyForm.Top <= 10 Then
                MyForm.Top = 0
            End If
            ' Right-edge example: an MDI width of 1000 and a form width of 300 at Left 690 gives
            ' 990 >= 978, so Left becomes 1000 - 300 - 12 = 688.
            If MyForm.Left + MyForm.Width >= frmMDI.Width - 22 Then
                MyForm.Left = frmMDI.Width - MyForm.Width - 12
            End If
            ' Bottom-edge example: an MDI height of 800 and a form height of 200 at Top 470 gives
            ' 670 >= 660, so Top becomes 800 - 200 - 118 = 482.
            If MyForm.Top + MyForm.Height >= frmMDI.Height - 140 Then
                MyForm.Top = frmMDI.Height - MyForm.Height - 118
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region " For add data from  "
    ''' <summary>
    ''' Returns as soon as the thread starts, so code that reads g_DSSchemeMaster right afterwards
    ''' may see the old or an empty DataSet. The thread is a foreground thread, so it keeps the
    ''' process alive until the load finishes.
    ''' </summary>
    Public Sub LoadForMDI()
        Dim t As System.Threading.Thread

        Try
            t = New System.Threading.Thread(AddressOf UpdateAddScripDS)
            t.Priority = Threading.ThreadPriority.AboveNormal
            t.Start()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub UpdateAddScripDS()
        Try


            ' Clear empties the current DataSet object first, so any other variable still holding
            ' that object sees empty tables before the replacement is assigned.
            If g_DSSchemeMaster.Tables.Count > 0 Then g_DSSchemeMaster.Clear()
            g_DSSchemeMaster = MyXMLHandler.ReadFromScripMaster()
            ' When the XML copy yields no tables, the compressed master file in the startup folder
            ' is decoded instead. ReadMasters also writes the result back to XML, so the next
            ' start can read the XML copy.
            If g_DSSchemeMaster.Tables.Count <= 0 Then
                ReadMasters(Application.StartupPath & "\" & MFSchemeMaster)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region
    ''' <summary>
    ''' Filters only the first table of the DataSet. It always returns an array, never Nothing, so
    ''' callers can test GetUpperBound(0) &gt;= 0; an empty array has upper bound -1.
    ''' </summary>
    Public Function GetDataRow(ByVal DS As DataSet, ByVal sSQL As String) As DataRow()

        Dim dr As DataRow() = New DataRow() {}
        Try

            If DS.Tables.Count > 0 Then

                Try

                    dr = DS.Tables(0).Select(sSQL)
                Catch ex As Exception
                    ' An invalid filter expression is logged together with the filter text, and
                    ' the empty array is returned.
                    ErrorLog("GetDataRow", ex.ToString & vbCrLf & sSQL)

                End Try


            End If
            GetDataRow = dr
        Catch ex As Exception
            ErrorLog("GetDataRow", ex.ToString & vbCrLf & sSQL)
            GetDataRow = dr
        End Try

    End Function

#Region "for modify and cancel update in Database "
    ''' <summary>
    ''' Finds the order row by exchange order id, broker order id and the current g_ClientCode, not
    ''' by a parameter. It copies each changed value into its Old* column before overwriting it,
    ''' which is what OrderRejectedby5P later restores from. If no row matches, nothing is changed.
    ''' </summary>
    Public Function SaveModifyOrCancelOrder(ByVal LocalOrderID As Integer, ByVal ReqType As String, ByVal Qty As Long, ByVal DisQty As Long, ByVal Rate As Double, ByVal atMarket As String, ByVal withSL As String, ByVal triggerPrice As Double, ByVal Status As String, ByVal OldOrderNumber As Long, ByVal OldBrokerOrderID As Long, ByVal sOrderFor As String) As Boolean
        Try
            Dim sCondition As String = ""
            ' Write Code with oldorderNumber as ExchOrderId
            Dim dr As DataRow()
            Dim ModQty As Double = 0


            sCondition = "ExchOrderId='" & OldOrderNumber & "' AND ClientCode='" & g_ClientCode & "'"
            sCondition = sCondition & " AND BrokerOrderID='" & OldBrokerOrderID & "'"
            dr = GetDataRow(g_DSOrderHistory, sCondition)
            If dr.GetUpperBound(0) >= 0 Then
                dr(0).BeginEdit()


                ' The pending quantity moves by the change in order quantity. For example, an old
                ' Qty of 100 with 60 pending, modified to Qty 150, gives ModQty 50 and a new
                ' PendingQty of 110.
                ModQty = CDbl(Qty - dr(0)("Qty"))
                Dim BrokerOrderID As Long
                BrokerOrderID = dr(0)("BrokerOrderId")

                dr(0)("LocalOrderId") = LocalOrderID
                dr(0)("LocalOrderTime") = GetDate()
                dr(0)("RequestType") = ReqType
                ' These Old* copies must be taken before the new values are written; otherwise the
                ' old and new columns would end up identical.
                dr(0)("OldOrderQty") = dr(0)("Qty")
                dr(0)("Qty") = Qty

                dr(0)("OldDisclosedQty") = dr(0)("DisclosedQty")
                dr(0)("DisclosedQty") = DisQty

                dr(0)("OldRate") = dr(0)("Rate")
                dr(0)("Rate") = Rate

                dr(0)("OldPendingQty") = dr(0)("PendingQty")
                dr(0)("PendingQty") += ModQty

                dr(0)("AtMarket") = atMarket

                dr(0)("OldWithSL") = dr(0)("WithSL")
                dr(0)("WithSL") = withSL

                dr(0)("OldSLTriggerRate") = dr(0)("SLTriggerRate")
                dr(0)("SLTriggerRate") = triggerPrice

                dr(0)("OldOrderStatus") = dr(0)("Status")
                dr(0)("OldBrokerOrderId") = BrokerOrderID
                dr(0)("Status") = Status

                dr(0)("OldOrderFor") = dr(0)("OrderFor")
                dr(0)("OrderFor") = sOrderFor

                dr(0).EndEdit()
                ' AcceptChanges commits the edit so the row is no longer marked as Modified.
                dr(0).AcceptChanges()
                g_DSOrderHistory.Tables(0).AcceptChanges()

            End If


        Catch ex As Exception
            Return False

        End Try
    End Function
#End Region

#Region "Function For SaveGTCInfoInDatabase"
    ''' <summary>
    ''' Passes the row's columns to OrderLog in its fixed field order, with 0 as the average trade
    ''' rate. The receive time comes from the PC clock through Now, not from GetDate. The row must
    ''' contain every named column; a missing one throws, and no line is written.
    ''' </summary>
    Public Sub CreateOrderDetail(ByVal OrderType As String, ByVal DR As DataRow, ByVal sStatus As String)
        Try

            OrderLog(OrderType, DR("ClientCode"), Format(Now, "hh:mm:ss"), DR("Exch"), DR("ExchType"), DR("ScripCode"), DR("BuySell"), DR("Qty"), DR("AtMarket"), DR("Rate"), DR("WithSL"), DR("SLTriggerRate"), DR("TradedQty"), 0, sStatus, DR("PendingQty"), DR("BrokerOrderId"), DR("ExchOrderId"), DR("ExchOrderTime"))
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Returns the stored date for the header, or one day before the current session time when the
    ''' header is absent. On an error, it first stores the current session time for that header
    ''' through SetMaxDate and then returns the previous day.
    ''' </summary>
    Public Function GetMaxDate(ByVal ValueHeader As String) As DateTime
        Dim dtSett As Date
        Dim sCondition As String = "", dr As DataRow()
        Try
            sCondition = "Header='" & ValueHeader & "'"
            dr = GetDataRow(g_DSMaxDate, sCondition)
            If dr.GetUpperBound(0) >= 0 Then
                dtSett = Convert.ToDateTime(dr(0)("DateValue"))
            Else
                dtSett = GetDate.AddDays(-1)
            End If

            Return dtSett
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            SetMaxDate(ValueHeader, GetDate())
            Return GetDate.AddDays(-1)
        End Try
    End Function
    ''' <summary>
    ''' Stored dates only move forward: an existing value is replaced only when it is older than
    ''' dValue, and a header seen for the first time gets a new row. After either change, the whole
    ''' DataSet is written back to XML.
    ''' </summary>
    Public Sub SetMaxDate(ByVal valueHeader As String, ByVal dValue As Date)
        Dim dr As DataRow()
        Dim sCondition As String = ""

        Dim dt As Date

        Dim format() As String = {"MM/dd/yyyy hh:mm:ss tt", "MM/dd/yy", "ddMMMyyyy", "dMMMyyyy", "dd/MM/yyyy h:mm:ss tt"}
        Try
            sCondition = "Header='" & valueHeader & "'"

            ' Loads the XML copy the first time it is needed, when no table is present yet.
            If g_DSMaxDate.Tables.Count = 0 Then
                g_DSMaxDate = MyXMLHandler.ReadFromMaxDate()
            End If

            dr = GetDataRow(g_DSMaxDate, sCondition)
            If dr.GetUpperBound(0) >= 0 Then
                ' DateValue is an Object column, so this comparison is made late-bound at run
                ' time.
                If dr(0)("DateValue") < dValue Then
                    dr(0)("DateValue") = dValue
                    g_DSMaxDate.AcceptChanges()
                    MyXMLHandler.WriteInMaxDate(g_DSMaxDate)
                End If
            Else
                Dim DRow As DataRow = g_DSMaxDate.Tables(0).NewRow
                DRow("Header") = valueHeader
                DRow("DateValue") = dValue
                g_DSMaxDate.Tables(0).Rows.Add(DRow)
                g_DSMaxDate.Tables(0).AcceptChanges()
                MyXMLHandler.WriteInMaxDate(g_DSMaxDate)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString & valueHeader & " - " & dValue)
            dr(0)("DateValue") = GetDate()
            g_DSMaxDate.AcceptChanges()
            MyXMLHandler.WriteInMaxDate(g_DSMaxDate)
        End Try
    End Sub
#Region "Function for send request in app server for order report and trade report"
    ''' <summary>
    ''' A StatusType of 1 requests the order report and 2 the trade report; any other value sends
    ''' nothing. The request id is "Order" or "Trade" followed by the session time in dd/MM/yyyy
    ''' hh:mm:ss tt form and a random number from 1 to 69999, since the upper bound of Random.Next
    ''' is exclusive.
    ''' </summary>
    Public Sub SendOrderOrTradeReportReq(ByVal StatusType As Short, ByVal sClientCode As String)
        Dim rnd As New Random

        Try
            Dim RandomID As String = Format(GetDate(), "dd/MM/yyyy hh:mm:ss tt") & rnd.Next(1, 70000)
            ' DoEvents lets the UI process pending messages before the web call runs.
            Application.DoEvents()

            If StatusType = 1 Then
                WebSerMethod.SendOrderRequest(sClientCode, 0, 0, "Order" & RandomID)
            ElseIf StatusType = 2 Then
                WebSerMethod.SendTradeRequest(sClientCode, 0, 0, "Trade" & RandomID)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region
#Region "Function to get order report after every 10 second / Function Specially for commodity"
    ''' <summary>
    ''' Returns the trimmed Series of the scheme whose SchemeCode matches. An unknown code or an
    ''' error gives an empty string.
    ''' </summary>
    Public Function getSeries(ByVal ScripCode As Long) As String
        Dim sCondition As String = ""
        Dim dr As DataRow()

        Dim sSeries As String = ""

        Try
            sCondition = "SchemeCode='" & ScripCode & "'"
            dr = GetDataRow(g_DSSchemeMaster, sCondition)
            If dr.GetUpperBound(0) >= 0 Then
                Dim sSymbol As String, sTempSeries As String = ""
                sSymbol = Trim(dr(0)("Symbol"))
                sSeries = Trim(dr(0)("Series"))

                sTempSeries = Split(sSymbol, " ")(0).ToUpper


                getSeries = sSeries
            Else
                getSeries = sSeries
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            getSeries = ""
        End Try
    End Function

#End Region

#Region "Upload the Master Files at client "

    ''' <summary>
    ''' Reads the whole file into a byte array, decompresses it into a DataSet, merges that into a
    ''' new g_DSSchemeMaster, and saves the result to XML. If the file does not exist, the new
    ''' DataSet stays empty and is still written. A FileNotFoundException returns False; other
    ''' errors are logged and the method returns True.
    ''' </summary>
    Public Function ReadMasters(ByVal sFileNseCash As String) As Boolean
        Dim bytestemp, ByteSchemeMaster As Byte()
        Dim DSNseCash, DSBseCash As New DataSet
        Dim iMsgCount As Integer

        Try

            ' A new DataSet object replaces the old one, so any variable elsewhere that still
            ' holds the old object is not updated.
            If Not g_DSSchemeMaster Is Nothing Then g_DSSchemeMaster = Nothing

            g_DSSchemeMaster = New DataSet

            If My.Computer.FileSystem.FileExists(sFileNseCash) Then
                Dim my_fs As New FileStream(sFileNseCash, FileMode.Open, FileAccess.Read)
                ' ReDim takes the highest index, so Length - 1 gives an array of exactly Length
                ' bytes.
                ReDim bytestemp(my_fs.Length - 1)     ' resizes the array
                my_fs.Read(bytestemp, 0, bytestemp.Length)
                my_fs.Close()
                DSNseCash = DSCompression.DataSetCodec.DecompressDataSet(bytestemp, iMsgCount)
                g_DSSchemeMaster.Merge(DSNseCash)
            End If

            MyXMLHandler.WriteInScripMaster(g_DSSchemeMaster)
        Catch e As FileNotFoundException

            MsgBox("Could not find masters to upload at the client terminal!")
            Return False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return True
    End Function
#End Region

#Region "for Load general setting "
    ''' <summary>
    ''' Replaces GeneralSetting with a new object holding fixed defaults, discarding any settings
    ''' held before.
    ''' </summary>
    Public Sub GenSetting(ByVal ClientType As Int32)
        Try
            GeneralSetting = New GeneralPublicSetting

            GeneralSetting.TerminalLockTime = 10
            GeneralSetting.WindowType = OrderWindowType.Odin
            GeneralSetting.MsgFlag = False
            GeneralSetting.FormatedColumnOfReport = False

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "for Load Generalmarketwatch setting When New LogIn "
    Public Sub GenMWSetting()
        Dim FontMWGrid As Font
        Dim FontMWHead As Font
        Try
            GeneralMWSetting = New GeneralMarketWatchSetting
            FontMWGrid = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Regular)
            FontMWHead = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Bold)

            GeneralMWSetting.ColumnName = GetColumnsName()
            ' Both lists have 12 entries that match the 12 names from GetColumnsName by position.
            ' The third entry, Token, is hidden by its 0 but still keeps its width of 70.
            GeneralMWSetting.ColVisible = "1,1,0,1,1,1,1,1,1,1,1,1" 'Visible Property
            GeneralMWSetting.ColWidth = "20,60,70,50,100,130,70,90,100,50,70,100"
            GeneralMWSetting.GridBColor = System.Drawing.Color.Black
            GeneralMWSetting.GridAlterColor = System.Drawing.Color.FromArgb(255, 33, 33, 33)
            GeneralMWSetting.GridFcolor = System.Drawing.Color.White
            GeneralMWSetting.GridFont = FontMWGrid
            GeneralMWSetting.HeaderBColor = System.Drawing.Color.FromArgb(255, 214, 221, 223)
            GeneralMWSetting.HeaderFColor = System.Drawing.Color.FromArgb(255, 79, 82, 82)
            GeneralMWSetting.HeaderFont = FontMWHead
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
#End Region

#Region "if New Column added"

    ''' <summary>
    ''' The canonical column order. CheckNewColumns and GetMarketWatchColumn split this text and
    ''' realign saved layouts to it, so a name added here appears in old layouts as visible ("1")
    ''' with a width of 30.
    ''' </summary>
    Public Function GetColumnsName() As String
        Dim sStr As String = ""
        Try
            sStr = "Exch,Category,Token,Series,"
            sStr = sStr & "Symbol,Scheme Name,NAV Price(Rs.),"
            sStr = sStr & "NAV Date,"
            sStr = sStr & "Min Buy Price,Addl Pur Price,"
            sStr = sStr & "Min Sell Units,"
            sStr = sStr & "ISIN"
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return sStr
    End Function

#End Region

    ''' <summary>
    ''' The code is trimmed and upper-cased before comparing, so " ab1 " and "AB1" count as the same
    ''' client. A new code is added to CTCLClientList and the auto-complete list, and is shown in
    ''' the report form if one is open.
    ''' </summary>
    Public Function AddClientInSupper(ByVal ClientCode As String) As Boolean

        Dim bExists As Boolean = False

        Try
            ClientCode = Trim(ClientCode).ToUpper
            For i As Short = 0 To CTCLClientList.Count - 1
                If ClientCode = CTCLClientList(i) Then
                    bExists = True
                    Exit For
                End If
            Next

            If Not bExists Then
                CTCLClientList.Add(ClientCode)
                g_ClientCodeForAutoFill.add(ClientCode)
                If Not fReports Is Nothing Then
                    fReports.quavotraClientCode.Text = ClientCode
                    fReports.quavotraClientCode.Refresh()
                End If

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' Returns True when the code was already listed and False when it has just been added.
        Return bExists
    End Function

    ''' <summary>
    ''' Only raises g_ApplicationClosing; other code must read that flag to react to shutdown.
    ''' </summary>
    Public Sub ApplicationClose(ByVal bProcessComplete As Boolean)
        Try
            g_ApplicationClosing = True

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Snapshots every MDI child whose Name is "MarketWatch", ignoring case, into a
    ''' MarketWatchWindow. It then hands those snapshots and the shared position object to
    ''' GroupHandler.
    ''' </summary>
    Public Sub SaveWindows()
        Dim arr As New ArrayList
        Dim MWAdd As MarketWatchWindow
        Dim arr1 As New ArrayList
        Try
            Dim frmMW As frmMarketWatch

            For Each MDIChild As Form In frmMDI.MdiChildren
                If MDIChild.Name.ToUpper = "MarketWatch".ToUpper Then
                    MWAdd = New MarketWatchWindow
                    ' The assignment casts Form to frmMarketWatch at run time, so a child with
                    ' that name but a different type throws, which is caught and logged.
                    frmMW = MDIChild
                    MWAdd.CreateMyObject(frmMW)
                    arr.Add(MWAdd)
                End If
            Next

            ' Set Value for Exch trade order win and net positon win 
            g_SaveAllOtherWindowPos.ClientCode = g_OrderRequestCode

            ' These Add calls append to whatever ArrLitOfWindow already holds; the list is not
            ' cleared first.
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_OrderWindowPos)
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_MessageWin)
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_ReportWin)
            g_SaveAllOtherWindowPos.ArrLitOfWindow.Add(g_GroupExplorWin)
            Application.DoEvents()

            GroupHandler.setOtherWinPosition(g_SaveAllOtherWindowPos)
            GroupHandler.setMWPosition(arr)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#Region "Functions And Subs For Charting"
    ''' <summary>
    ''' The code is converted with CStr before searching because the list holds strings; a Long
    ''' would never match. There is no Try here, so an error reaches the caller.
    ''' </summary>
    Public Sub RemoveFromChartBuffer(ByVal ScripCode As Long)
        Dim ix As Short
        ix = g_ChatScripCode.IndexOf(CStr(ScripCode))
        If ix >= 0 Then
            g_ChatScripCode.RemoveAt(ix)

            g_ChatScripDetail.RemoveAt(ix)
        End If
    End Sub
#End Region

#Region "Functions for show MessageBox"

    ''' <summary>
    ''' Builds a filter for cash-segment rows of one exchange. A Caller of 0 filters by scrip code,
    ''' 1 by name prefix and 2 by exact name plus series. For example, Exch "N", Caller 1 and name
    ''' "ABC" give Exch='N' AND ExchType='C' AND [Name] like'ABC%'. It returns an empty string when
    ''' the selected filter has no value, so callers can tell that no filter applies.
    ''' </summary>
    Public Function CreateEquityCondition1(ByVal Caller As Short, ByVal Exch As String, Optional ByVal ScripCode As Long = 0, Optional ByVal ScripName As String = "", Optional ByVal Series As String = "") As String

        Dim sSQLCondition As String = "", bFilterApply As Boolean = False

        Try
            sSQLCondition = "Exch='" & Exch & "'"


            sSQLCondition += " AND ExchType='C'"


            If Caller = 0 Then
                If ScripCode <> 0 Then
                    sSQLCondition = sSQLCondition & " AND [ScripCode] = '" & Trim(CStr(ScripCode)) & "'"
                    bFilterApply = True
                End If
            ElseIf Caller = 1 Then
                If Trim(ScripName) <> "" Then
                    sSQLCondition = sSQLCondition & " AND [Name] like'" & Trim(ScripName) & "%'"
                    bFilterApply = True
                End If
            ElseIf Caller = 2 Then

                If (Trim(ScripName) <> "") And Trim(Series) <> "" Then

                    ' The name is not trimmed in this branch, so leading or trailing spaces become
                    ' part of the LIKE pattern.
                    sSQLCondition = sSQLCondition & " AND [Name] like '" & ScripName & "' AND Series='" & Trim(Series) & "'"
                    bFilterApply = True

                End If
            End If

            If bFilterApply = True Then
                Return sSQLCondition
            End If


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' For client types 5 and 6, an unknown code only appends a message to ValidationMsg, and the
    ''' function still returns True, so callers must check ValidationMsg. For types 14, 15 and 16,
    ''' it returns False only when bDisplayMessage is False and the code is not in CTCLClientList.
    ''' Every other type returns True.
    ''' </summary>
    Public Function CheckClient(ByVal ClientCode As String, ByRef ValidationMsg As String, Optional ByVal bDisplayMessage As Boolean = True) As Boolean

        If ((GlobalParam.iClientType = 6) Or (GlobalParam.iClientType = 5)) Then
            If CTCLClientList.IndexOf(ClientCode.Trim) < 0 Then
                If bDisplayMessage Then ValidationMsg = ValidationMsg & "This is not a valid client code. Please Check it" & vbCrLf
            End If
        ElseIf (GlobalParam.iClientType = 15 Or GlobalParam.iClientType = 16 Or GlobalParam.iClientType = 14) Then
            If bDisplayMessage = False Then
                If CTCLClientList.IndexOf(ClientCode.Trim) < 0 Then Return False
            End If

        End If

        Return True
    End Function

#End Region

    ' Function to check if the price and qty are permissible as per the limits set by the broker
    Public Function IsValidLimitRule(ByVal lQty As Long, ByVal dRate As Double) As Boolean
        Try
#If Not REMISIER Then
            Select Case GlobalParam.iClientType
                Case 2, 6, 11, 8, 9, 12
            End Select
#End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return True
        End Try

        Return True
    End Function


#Region "checlk Column added or not"

    ''' <summary>
    ''' Rebuilds the saved ColumnName, Col and ColWidth lists to match the canonical set. Saved
    ''' columns keep their saved position, and missing canonical columns fill slots from the end.
    ''' For example, canonical A,B,C and saved A,C give A at 0, B placed at slot 2, and C at its
    ''' saved index 1, which results in A,C,B. Saved names that are not canonical are dropped.
    ''' </summary>
    Public Sub CheckNewColumns(ByRef MyMWGridSetting As CMWGridSetting)

        Dim CColumnName(), CCol(), CColWidth() As String
        Dim ix, iy, iz As Short
        Dim sCName As String = ""
        Dim iFrom As Short = 0
        Dim iFromLine As Short = 0
        Dim iToLine As Short = 0

        ' Changes Made
        Dim s(), stempName, delStr(0) As String

        Dim ArrNewCol As New ArrayList

        'This blog checks if new column is introduces in the system then it creates the new setting object with the
        'New columnname,Colnumber and width array, else it initializes it with the old object values.

        'For Bothe the condition when NewcolumnIntroduced or column removed Columnname, Col and ColWidth fields are empty
        Dim tempColumnNo(), tempColWidth() As String
        Dim iNewColSlot As Integer = -1


        Try

            Dim sColName = Split(GetColumnsName, ",")
            ReDim CColumnName(sColName.GetUpperBound(0))
            ReDim CCol(sColName.GetUpperBound(0))
            ReDim CColWidth(sColName.GetUpperBound(0))

            s = Split(MyMWGridSetting.ColumnName, ",")

            ' Slots for newly introduced columns are handed out from the last index downwards.
            iNewColSlot = sColName.GetUpperBound(0)

            tempColumnNo = Split(MyMWGridSetting.Col, ",")
            tempColWidth = Split(MyMWGridSetting.ColWidth, ",")
            MyMWGridSetting.ColumnName = ""
            MyMWGridSetting.Col = ""
            MyMWGridSetting.ColWidth = ""

            For iy = 0 To sColName.GetUpperBound(0)
                If Array.IndexOf(s, sColName(iy)) >= 0 Then
                    iFrom = Array.IndexOf(s, sColName(iy))
                    iz = iFrom
                    ' A saved position beyond the slots still free goes to the first empty slot.
                    ' delStr(0) was never assigned, so it is Nothing, and IndexOf finds the first
                    ' entry that is still Nothing. For example, canonical A,B and saved X,Y,A put
                    ' A at 0, then B at 1.
                    If iFrom > iNewColSlot Then
                        iz = Array.IndexOf(CColumnName, delStr(0))
                    End If

                    CColumnName(iz) = s(iFrom)
                    CCol(iz) = tempColumnNo(iFrom)
                    CColWidth(iz) = tempColWidth(iFrom)
                Else
                    CColumnName(iNewColSlot) = sColName(iy)
                    CCol(iNewColSlot) = "1"
                    CColWidth(iNewColSlot) = "30"
                    iNewColSlot -= 1
                End If
            Next iy


            For iy = 0 To CColumnName.GetUpperBound(0)
                MyMWGridSetting.ColumnName += CColumnName(iy) & ","
                MyMWGridSetting.Col += CCol(iy) & ","
                MyMWGridSetting.ColWidth += CColWidth(iy) & ","
            Next

            ' Drops the trailing comma that the loop above adds after each entry.
            If MyMWGridSetting.ColumnName.Length > 0 Then
                MyMWGridSetting.ColumnName = MyMWGridSetting.ColumnName.Substring(0, MyMWGridSetting.ColumnName.Length - 1)
                MyMWGridSetting.Col = MyMWGridSetting.Col.Substring(0, MyMWGridSetting.Col.Length - 1)
                MyMWGridSetting.ColWidth = MyMWGridSetting.ColWidth.Substring(0, MyMWGridSetting.ColWidth.Length - 1)
            End If


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
#End Region

#Region "Function Get works on equity "
    ''' <summary>
    ''' Unlike CheckNewColumns, the canonical order always wins here. Each canonical name goes to
    ''' its canonical index, taking its Col and width from the saved entry when present, or "1" and
    ''' "30" otherwise. For example, saved B,A with widths 50,20 becomes A,B with widths 20,50.
    ''' </summary>
    Public Function GetMarketWatchColumn(ByRef MyMWGridSetting As CMWGridSetting) As String()


        Dim iColIndex, iY As Short, iFrom As Short = 0

        Dim CColumnName(), CCol(), CColWidth() As String

        Try


            Dim sColName = Split(GetColumnsName, ",")

            ReDim CColumnName(sColName.GetUpperBound(0))
            ReDim CCol(sColName.GetUpperBound(0))
            ReDim CColWidth(sColName.GetUpperBound(0))


            Dim GSColName As String = ""
            Dim s() As String = Split(MyMWGridSetting.ColumnName, ",")
            Dim c() As String = Split(MyMWGridSetting.Col, ",")
            Dim w() As String = Split(MyMWGridSetting.ColWidth, ",")
            MyMWGridSetting.ColumnName = ""
            MyMWGridSetting.Col = ""
            MyMWGridSetting.ColWidth = ""
            For iY = 0 To sColName.GetUpperBound(0)

                If Array.IndexOf(s, sColName(iY)) >= 0 Then
                    iColIndex = Array.IndexOf(s, sColName(iY))
                    CColumnName(iY) = s(iColIndex)
                    CCol(iY) = c(iColIndex)
                    CColWidth(iY) = w(iColIndex)

                Else

                    CColumnName(iY) = sColName(iY)
                    CCol(iY) = "1"
                    CColWidth(iY) = "30"
                End If
            Next
            For iY = 0 To CColumnName.GetUpperBound(0)
                MyMWGridSetting.ColumnName += CColumnName(iY) & ","
                MyMWGridSetting.Col += CCol(iY) & ","
                MyMWGridSetting.ColWidth += CColWidth(iY) & ","
            Next

            MyMWGridSetting.ColumnName = MyMWGridSetting.ColumnName.Substring(0, MyMWGridSetting.ColumnName.Length - 1)
            MyMWGridSetting.Col = MyMWGridSetting.Col.Substring(0, MyMWGridSetting.Col.Length - 1)
            MyMWGridSetting.ColWidth = MyMWGridSetting.ColWidth.Substring(0, MyMWGridSetting.ColWidth.Length - 1)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try


    End Function
#End Region

    ''' <summary>
    ''' Compares a resent order with the history row of the same local order id. A duplicate needs
    ''' the same scrip, side, quantity and client, plus either both at market or both limit orders
    ''' at the same rate. A non-positive local id, a positive IsNewOrder or an error all give False.
    ''' </summary>
    Public Function CheckForDuplicateOrder(ByVal iLocalOrderId As Int32, ByVal lScripCode As Long, ByVal sBuySell As String, ByVal lQty As Long, ByVal bAtMarket As Boolean, ByVal dRate As Double, ByVal sClientCode As String, ByVal IsNewOrder As Integer) As Boolean
        Dim strCond As String, dr As DataRow(), bDuplicate As Boolean

        Try
            strCond = ""
            bDuplicate = False

            If IsNewOrder > 0 Then Return False

            If iLocalOrderId > 0 Then
                strCond = "LocalOrderId ='" & CStr(iLocalOrderId) & "'"

                dr = GetDataRow(g_DSOrderHistory, strCond)

                If dr.GetUpperBound(0) >= 0 Then

                    If dr(0)("ScripCode") = lScripCode And dr(0)("BuySell") = sBuySell And dr(0)("qty") = lQty And dr(0)("ClientCode") = sClientCode Then
                        strCond = CStr(IIf(bAtMarket, "Y", "N"))

                        ' For example, a stored limit order of 10 units at 25.5 is a duplicate of
                        ' a new limit order of 10 at 25.5. It is not a duplicate of a market order
                        ' or of a limit order at 26.
                        If (dr(0)("atmarket") = strCond And strCond = "Y") Then
                            bDuplicate = True

                        ElseIf dr(0)("Rate") = dRate And dr(0)("atmarket") <> "Y" And strCond = "N" Then
                            bDuplicate = True
                        End If
                    End If
                End If
            End If


            Return bDuplicate
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

#Region "Check version of any dll file at Installation"
    ''' <summary>
    ''' Returns the file's version text, an empty string when the file does not exist, and "." when
    ''' reading the version fails.
    ''' </summary>
    Private Function CheckVersion(ByVal sFileName As String) As String
        Dim sVersion As String

        Try
            If System.IO.File.Exists(sFileName) Then
                sVersion = System.Diagnostics.FileVersionInfo.GetVersionInfo(sFileName).FileVersion
                Return sVersion
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return "."
        End Try

        Return ""
    End Function

    ''' <summary>
    ''' An existing Temp.dll is deleted first because RenameFile fails when the new name is already
    ''' taken.
    ''' </summary>
    Private Sub DeleteSelectedFile(ByVal sFilePath As String)
        Try
            If My.Computer.FileSystem.FileExists("Temp.dll") Then
                My.Computer.FileSystem.DeleteFile("Temp.dll")
            End If
            My.Computer.FileSystem.RenameFile(sFilePath, "Temp.dll")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try
    End Sub

#End Region

#Region "Order Check"

    ''' <summary>
    ''' Form is passed ByRef so the caller's variable receives a newly created selector. MultiSelect
    ''' is set to False only at creation, while clearBuffer runs on every call so each opening
    ''' starts empty.
    ''' </summary>
    Public Sub OpenScripSelection(ByRef Form As frmNewScheme, ByVal bMultiSelection As Boolean)
        Try
            If Form Is Nothing Then
                Form = New frmNewScheme
                Form.MdiParent = frmMDI
                Form.MultiSelect = False
            End If
            Form.clearBuffer()
            Form.Show()
            Form.Select()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Setting for Group and Other window postion"

    ''' <summary>
    ''' DataSet.Merge updates rows whose primary keys already exist and appends the rest, so
    ''' user-defined groups or details are layered over the main set.
    ''' </summary>
    Public Sub MergeGroups(ByVal IsGroupMaster As Boolean)
        Try
            If IsGroupMaster Then
                g_DSGroupMaster.Merge(g_DSUserDefineGroupMasterMF)
            Else
                g_DSGroupDetailsMF.Merge(g_DSUserDefineDetailMF)
            End If
            Application.DoEvents()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Load  From DB for placeOrder "

    ''' <summary>
    ''' Builds the multi-line confirmation text. An Exch of "N" shows as NSE and any other value as
    ''' BSE. For example, a SELL order shows "Units : 12.5", while any other order type shows the
    ''' Value amount instead.
    ''' </summary>
    Public Function OrderConfirmationMessage(ByVal Exch As String, ByVal OrderFor As String, ByVal ScripCode As Long, ByVal Symbol As String, ByVal Qty As Decimal, ByVal LimitPrice As Double, ByVal OldTradedQty As Long, ByVal PurType As String, ByVal iFolio_Number As String, ByVal iValue As Decimal, ByVal Client_Code As String, ByVal SchemeName As String) As String
        Dim str As String, OrdConfLine As String


        Dim sExchName As String = IIf(Exch = "N", "NSE", "BSE")
        Try


            OrdConfLine = "Client Code    : " & Client_Code & vbCrLf
            OrdConfLine &= "Exch           : " & sExchName & vbCrLf
            OrdConfLine &= "Order Type     : " & OrderFor & vbCrLf
            OrdConfLine &= "Scheme Code    : " & Symbol.ToUpper & vbCrLf
            OrdConfLine &= "Scheme Name    : " & SchemeName & vbCrLf
            If OrderFor = "SELL" Then
                OrdConfLine &= "Units          : " & Qty & vbCrLf
            Else
                OrdConfLine &= "Value          : " & iValue & vbCrLf
            End If

            Return OrdConfLine

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Adds a new order-history row with broker and exchange ids of 0, a traded quantity of 0 and
    ''' the full quantity pending, marked as sent. The time columns are all stamped with the same
    ''' GetDate clock.
    ''' </summary>
    Public Function SavePlaceOrder1(ByVal LocalOrderID As Integer, ByVal AtMarket As Boolean, ByVal PurType As String, ByVal ScripCode As Long, ByVal ReqType As String, ByVal Symbol As String, ByVal OrderFor As String, ByVal Qty As Long, ByVal Price As Double, ByVal TriggerPrice As Double, ByVal ExchType As String, ByVal DisQty As Long, ByVal Exch As String, ByVal bPropriteryOrd As Boolean, ByVal sOrderFor As String) As Boolean
        Dim DRow As DataRow, sAtMarket As String = CStr(IIf(AtMarket, "Y", "N"))
        Dim sWithSL As String = "", sProOrd As String = CStr(IIf(bPropriteryOrd, "Y", "N"))

        Try

            DRow = g_DSOrderHistory.Tables(0).NewRow
            DRow.BeginEdit()
            DRow("OrderRequesterCode") = g_OrderRequestCode
            DRow("LocalOrderId") = LocalOrderID
            DRow("LocalOrderTime") = GetDate()
            DRow("BrokerOrderId") = 0
            DRow("BrokerOrderTime") = GetDate()
            DRow("BrokerConfirmationTime") = GetDate()
            DRow("ExchRecvTime") = GetDate()
            DRow("RequestType") = ReqType
            DRow("Exch") = Exch
            DRow("ExchType") = ExchType
            DRow("ScripCode") = ScripCode
            DRow("ScripName") = Trim(Symbol.ToUpper)
            ' BuySell keeps only the first character, so "BUY" is stored as "B". An empty OrderFor
            ' makes Substring throw, and the function returns False without adding the row.
            DRow("BuySell") = OrderFor.Substring(0, 1)
            DRow("Qty") = Qty
            DRow("DisclosedQty") = DisQty
            DRow("Rate") = Price
            DRow("AtMarket") = sAtMarket ' Change Made
            DRow("WithSL") = sWithSL ' Change Made
            DRow("SLTriggerRate") = TriggerPrice
            DRow("SLTriggered") = "N"
            DRow("TradedQty") = 0
            DRow("PendingQty") = Qty
            DRow("OldOrderQty") = 0
            DRow("ExchOrderId") = 0
            DRow("ExchOrderTime") = 0
            DRow("Status") = OrdStatusSent25p
            DRow("Reason") = ""
            DRow("ExchReplyCode") = 0
            DRow("ExchErrorCode") = 0
            DRow("ExchReasonCode") = 0
            DRow("AfterHours") = "N"
            DRow("AHProcess") = "N"
            DRow("PropriteryOrd") = sProOrd
            DRow("TerminalID") = 0
            DRow("OrderFor") = sOrderFor
            DRow.EndEdit()

            g_DSOrderHistory.Tables(0).Rows.Add(DRow)
            ' AcceptChanges leaves the new row in the Unchanged state rather than Added.
            g_DSOrderHistory.Tables(0).AcceptChanges()
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

#End Region

#Region "Save General Setting "
    ''' <summary>
    ''' Collects the order requester code and the two current setting objects into a
    ''' SaveGeneralSetting instance.
    ''' </summary>
    Public Sub SaveMyGeneralSetting()
        Dim objSaveGenSett As New SaveGeneralSetting

        Try
            objSaveGenSett.ClientCode = g_OrderRequestCode

            objSaveGenSett.GenMWSetting = GeneralMWSetting

            objSaveGenSett.GenPublicsetting = GeneralSetting
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region


#Region " Messge"
    ''' <summary>
    ''' Builds RTF colour-table entries for green, red and black in that order. Color.Green is
    ''' 0,128,0, so the first entry is \red0\green128\blue0;.
    ''' </summary>
    Public Function GetColorTextString() As String
        Dim cs As String = ""
        Try
            cs = "\red" & System.Drawing.Color.Green.R & "\green" & System.Drawing.Color.Green.G & "\blue" & System.Drawing.Color.Green.B & ";"
            cs = cs & "\red" & System.Drawing.Color.Red.R & "\green" & System.Drawing.Color.Red.G & "\blue" & System.Drawing.Color.Red.B & ";"
            cs = cs & "\red" & System.Drawing.Color.Black.R & "\green" & System.Drawing.Color.Black.G & "\blue" & System.Drawing.Color.Black.B & ";"

            Return cs
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
    ' Changes Made
    ' This function is called when an order is rejected by Exchange
    ' We need to show the previous values in the grid
    Public Sub OrderRejectedby5P(ByRef DR As DataRow, ByVal sMessage As String)
        Try

            ' Restores each value that SaveModifyOrCancelOrder saved into an Old* column. AtMarket
            ' and LocalOrderId have no Old* copy, so they keep the values from the modification.
            ' No AcceptChanges is called, so the row stays marked as Modified.
            With DR
                .Item("Status") = .Item("OldOrderStatus")
                .Item("OrderFor") = .Item("OldOrderFor")
                .Item("Qty") = .Item("OldOrderQty")
                .Item("DisclosedQty") = .Item("OldDisclosedQty")
                .Item("Rate") = .Item("OldRate")
                .Item("PendingQty") = .Item("OldPendingQty")
                .Item("WithSL") = .Item("OldWithSL")
                .Item("SLTriggerRate") = .Item("OldSLTriggerRate")
                .Item("BrokerOrderId") = .Item("OldBrokerOrderId")
                .Item("Reason") = sMessage
            End With

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Writes one comma-separated line of 19 fields in parameter order, ending with the exchange
    ''' order time.
    ''' </summary>
    Public Sub OrderLog(ByVal sOrderFor As String, ByVal sClientCode As String, ByVal dReceiveTime As DateTime, ByVal Exch As String, ByVal ExchType As String, ByVal lScripCode As Long, ByVal sBS As String, ByVal lQty As Long, ByVal sAtMarket As String, ByVal dRate As Double, ByVal sWithSL As String, ByVal dSLTriggerRate As Double, ByVal lTradedQty As Long, ByVal dAvgTradeRate As Double, ByVal sStatus As String, ByVal lPendingQty As Long, ByVal lBrokerOrderID As Long, ByVal lExchOrderID As Double, ByVal lExchOrderTime As Long)
        Try

            Dim sData As String = ""

            sData = sOrderFor.ToUpper & ","
            ' Only the first character of the side is kept, so "SELL" logs as S. An empty side
            ' throws, which is logged, and no line is written.
            sData = sData & sClientCode & "," & dReceiveTime & "," & Exch & "," & ExchType & "," & lScripCode & "," & sBS.Substring(0, 1) & ","
            sData = sData & lQty & "," & sAtMarket & "," & dRate & "," & sWithSL & "," & dSLTriggerRate & "," & lTradedQty & ","
            sData = sData & dAvgTradeRate & "," & sStatus & "," & lPendingQty & "," & lBrokerOrderID & "," & lExchOrderID & ","
            sData = sData & lExchOrderTime & vbCrLf


            MyFileIO.WriteToFile(g_OrderLog, sData, False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


#Region "Function For Sqaure up Position "
    ''' <summary>
    ''' Marks the net open quantity to the current rate. For example, buying 100 and selling 40 at
    ''' an average buy of 50 with a current rate of 55 gives 5 × 60 = 300. Buying 10 and selling 30
    ''' at an average sell of 20 with a current rate of 18 gives 2 × 20 = 40. Equal quantities give
    ''' 0.
    ''' </summary>
    Public Function getMtM(ByVal iBuyQty As Integer, ByVal iSellQty As Integer, ByVal dAvgBuyRate As Double, ByVal dAvgSellRate As Double, ByVal CurrRt As Double) As Double

        Try


            If iBuyQty > iSellQty Then
                Return (CurrRt - dAvgBuyRate) * (Math.Abs(iBuyQty - iSellQty))
            Else
                Return (dAvgSellRate - CurrRt) * (Math.Abs(iBuyQty - iSellQty))
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return 0
        End Try
    End Function
#End Region

#Region "Function to set last Active Cell "
    ''' <summary>
    ''' Re-activates the active MDI child and puts focus back on its active control.
    ''' </summary>
    Public Sub LastActiveForm()
        Dim MyCrrForm As Form
        Dim ControlName As String
        Try
            If frmMDI.ActiveMdiChild Is Nothing Then Exit Sub
            MyCrrForm = frmMDI.ActiveMdiChild
            MyCrrForm.Activate()
            MyCrrForm.Focus()
            If MyCrrForm.ActiveControl Is Nothing Then Exit Sub
            ControlName = MyCrrForm.ActiveControl.Name
            ' Controls(name) searches only the form's own top-level controls and gives Nothing
            ' when none matches, so a control inside a panel is not found and the method stops
            ' here.
            If MyCrrForm.Controls(ControlName) Is Nothing Then Exit Sub
            MyCrrForm.Controls(ControlName).Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region


#Region "Remover Scrip From Buffer before Closing MarketWatch "

    Public Sub RemoveRequestedScrip(ByVal sScripCode As String)

        Dim ix As Short

        Try

            ix = g_RequestedScrip.IndexOf(sScripCode)
            If ix >= 0 Then
                ' The flag is raised only while RemoveAt runs, and it is also reset in the error
                ' path.
                g_Rem_AllScrip = True
                g_RequestedScrip.RemoveAt(ix)
                g_Rem_AllScrip = False
            End If
        Catch ex As Exception
            g_Rem_AllScrip = False
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Function Related to Group "
    ''' <summary>
    ''' With no table, or a table without rows, the group is written to XML through
    ''' CreateGroupMaster as "0,GroupName", and the DataSet is reloaded from that XML. Otherwise,
    ''' the row is added only in memory through GroupHandler with code 0.
    ''' </summary>
    Public Function AddNewUserDefineGroup(ByVal GroupName As String, ByVal Scope As String) As Boolean
        Dim sGrCode As String = ""

        Try
            sGrCode = "0" & "," & GroupName

            If g_DSUserDefineGroupMasterMF.Tables.Count <= 0 Then
                MyXMLHandler.CreateGroupMaster(sGrCode, Scope, True)
                g_DSUserDefineGroupMasterMF = MyXMLHandler.ReadFromUserDefineGroupMaster()
            Else
                If g_DSUserDefineGroupMasterMF.Tables(0).Rows.Count <= 0 Then
                    MyXMLHandler.CreateGroupMaster(sGrCode, Scope, True)
                    g_DSUserDefineGroupMasterMF = MyXMLHandler.ReadFromUserDefineGroupMaster()
                Else
                    GroupHandler.AddGroupInDS(g_DSUserDefineGroupMasterMF, (0), GroupName, Scope, True)
                End If

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as AddNewUserDefineGroup: the first detail is written to XML as
    ''' "GroupName,ScripCode" and reloaded, while later ones are added in memory through
    ''' GroupHandler.
    ''' </summary>
    Public Function AddSchemeInUserDefineGroup(ByVal GroupName As String, ByVal ScripCode As String) As Boolean

        Dim sData As String = ""

        Try
            sData = GroupName & "," & ScripCode


            If g_DSUserDefineDetailMF.Tables.Count <= 0 Then
                MyXMLHandler.CreateGroupDetail(sData, True)
                g_DSUserDefineDetailMF = MyXMLHandler.ReadFromUserDefineGroupDetails()
            Else
                If g_DSUserDefineDetailMF.Tables(0).Rows.Count <= 0 Then
                    MyXMLHandler.CreateGroupDetail(sData, True)
                    g_DSUserDefineDetailMF = MyXMLHandler.ReadFromUserDefineGroupDetails()
                Else
                    GroupHandler.AddShemeInDS(g_DSUserDefineDetailMF, GroupName, ScripCode)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Blank codes are ignored and others are trimmed, so a code is added to the auto-complete list
    ''' only once.
    ''' </summary>
    Public Sub AddALIASCode(ByVal p_sALIASCode As String)
        Try
            If p_sALIASCode.Trim = "" Then Exit Sub
            p_sALIASCode = p_sALIASCode.Trim
            If g_ALIASCodeForAutoFill.IndexOf(p_sALIASCode) < 0 Then
                g_ALIASCodeForAutoFill.Add(p_sALIASCode)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try

    End Sub

#End Region

#Region "WriteBroadCastData"

    Public Sub WriteBroadCastData(ByVal lScripCode As Long, ByVal dLastRate As Double, ByVal dBidRate As Double, ByVal lBidQty As Long, ByVal dOffRate As Double, ByVal lOffQty As Long, ByVal dLow As Double, ByVal dHigh As Double, ByVal dOpen As Double, ByVal dClose As Double, ByVal lTotalQty As Long, ByVal dtTickTime As DateTime, ByVal dPreBidRate As Double, ByVal lPreBidQty As Long, ByVal dPreOffRate As Double, ByVal lPreOffQty As Long, ByVal lTotalBidQty As Long, ByVal lTotalOffQty As Long)

        Try
            Dim sData As String = ""

            ' The field order differs from the parameter order: each quantity comes before its
            ' rate, and the line ends with a comma before the line break.
            sData = lScripCode & "," & dLastRate & "," & lBidQty & "," & dBidRate & "," & lOffQty & "," & dOffRate & ","
            sData = sData & lPreBidQty & "," & dPreBidRate & "," & lPreOffQty & "," & dPreOffRate & ","
            sData = sData & lTotalBidQty & "," & lTotalOffQty & "," & dLow & "," & dHigh & ","
            sData = sData & dOpen & "," & dClose & "," & lTotalQty & "," & Format(dtTickTime, "hh:mm:ss") & ","

            sData = sData & vbCrLf

            ' The file name takes the session date from GetDate, so each session day writes to its
            ' own TickData file in the Logs folder.
            MyFileIO.WriteToFile(Application.StartupPath & "\Logs\" & "TickData" & Format(GetDate(), "yyyyMMdd") & ".txt", sData, False)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try



    End Sub


#End Region
    Private Sub OrderFOOdinWin_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles OrderFOOdinWin.Disposed
        Try
            ' Clearing the reference when the form is disposed lets later code find Nothing and
            ' create a new order window, instead of using a disposed one.
            OrderFOOdinWin = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub fMarketWatch_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles fMarketWatch.Disposed

    End Sub
End Module
