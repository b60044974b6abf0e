' Shared helpers for the client's windows. Download events pass progress on to the master download
' form and the MDI progress bar. GetDate builds the session clock from LoginDt plus the time on
' g_StopWatch, and ErrorLog uses it to timestamp entries, so nearly every Catch below leads back
' to ErrorLog. MorningProcess2 does a once-per-session cleanup of old logs, expired contracts and
' stale files, keyed on ClearDt. It sets ClearedInSession so a second call skips that cleanup.
Option Explicit On
Option Strict Off

Imports Microsoft.VisualBasic
Imports System.IO
Imports Microsoft.Win32
Imports System.Management
Imports System.Runtime.InteropServices
Imports System.Drawing.Color
Imports Surveillance.frmMain
Imports Client.frmMDI
Imports System.Xml
Imports System.Threading

Partial Public Module Module1
#Region "Global Declarations"
    ''' <summary>
    ''' WithEvents lets a module-level Handles clause bind to whichever instance is currently
    ''' assigned to the variable.
    ''' </summary>
    Public WithEvents MFMarketWatch As Mutual_Fund.frmMarketWatch
    Public WithEvents MFReport As Mutual_Fund.frmMFReport
    Public WithEvents OrderWinComm As frmOrderComm
#End Region

#Region "Form Declaration - Part 2"
    Public WithEvents fLocked As frmUnlock
    Public WithEvents g_RealTimeClientPos As Surveillance.frmMain
    Public WithEvents g_Wire As Surveillance.frmWire
    Public WithEvents g_ShortClient As Surveillance.frmShort
    Public WithEvents g_ClientAtivation As Surveillance.frmClientActivation
    Public WithEvents ObjAppDiagnosisT As frmAppAnalyser
    Public WithEvents objSecurityInfo As CommanForm
    Public WithEvents objHaggingWin As CommanForm
#End Region

#Region "Public msub ShowLogin()"
    ''' <summary>
    ''' Creates the login form only when none exists, so repeated calls never open a second one.
    ''' </summary>
    Public Sub ShowLogin()
        Try
            If frmLogin Is Nothing = True Then
                frmLogin = New frmLoginNew
                frmLogin.MdiParent = frmMDI
                frmLogin.StartPosition = FormStartPosition.CenterScreen
                frmLogin.Show()
                ' TopMost is set after Show, which keeps the login window above the other MDI
                ' children.
                frmLogin.TopMost = True
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "HttpDnld Functions Handling"
    ''' <summary>
    ''' The size is applied only while the MDI progress bar is visible; a size event raised while it
    ''' is hidden is dropped.
    ''' </summary>
    Private Sub HttpDnld_DownloadFileSize(ByVal lFileSize As Long) Handles HttpDnld.DownloadFileSize
        Try
            If frmMDI.ProgressBar1.Visible = True Then
                frmMDI.SetProgressBarSize(lFileSize)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub FTPDnld_DownloadProgress(ByVal Progress As Integer, ByVal BytesRead As Long) Handles HttpDnld.DownloadProgress
        Try
            ' Pumps pending window messages so the progress displays can repaint while the
            ' download keeps raising events.
            Application.DoEvents()
            ' False marks this as an intermediate update; FTPDnld_ProcessComplete sends True
            ' through the same method to signal completion.
            If frmMastersDownload Is Nothing = False Then frmMastersDownload.DownloadProgress(Progress, BytesRead, False)
            If frmMDI.ProgressBar1.Visible = True Then frmMDI.DownloadProgress(BytesRead)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub HttpDnld_MyError(ByVal ex As Exception) Handles HttpDnld.MyError
        ' There is no Try here, so an exception from MsgBox or ErrorLog goes back to whatever
        ' raised MyError.
        MsgBox("Error in downloading file." & vbCrLf & "Message: " & ex.ToString, MsgBoxStyle.Critical, "Trader Terminal")
        ErrorLog(ex.StackTrace, ex.ToString)
    End Sub

    Private Sub FTPDnld_ProcessComplete() Handles HttpDnld.ProcessComplete
        Try
            ' Completion uses zero progress and zero bytes with the finished flag set.
            If frmMastersDownload Is Nothing = False Then frmMastersDownload.DownloadProgress(0, 0, True)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Function Get Date"
    Public Function GetDate() As Date
        Try
            ' The clock is LoginDt moved forward by the stopwatch's elapsed seconds, not the PC
            ' clock. For example, a login at 09:15:00 plus 125 seconds gives 09:17:05. If this
            ' fails, the function returns the default Date.
            GetDate = DateAdd(DateInterval.Second, g_StopWatch.Elapsed.TotalSeconds, LoginDt)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    Public Function GetDateTimeF() As String
        ' A 12-hour clock with AM/PM, while GetTimeF below uses a 24-hour clock without a date.
        GetDateTimeF = Format(GetDate(), "yyyy-MMM-dd hh:mm:ss tt")
    End Function

    Public Function GetTimeF() As String
        GetTimeF = Format(GetDate(), "HH:mm:ss")
    End Function
#End Region

#Region "Display Chart & MarketDepth"
    Public Sub DisplayMarketDepth(ByRef MD As FrmNewMarketDepth)
        Try
            ' A positive Other is used as the font size, and it also decides whether any saved
            ' placement is applied at all.
            If g_marketDepthPos.Other > 0 Then
                MD.MarketDepth.FontSize = g_marketDepthPos.Other
                ' Keeps the window on the primary screen using the saved width, not the form's
                ' current width. Screen width 1920, saved Width 600 and Left 1500 give a right
                ' edge of 2100, so Left becomes 1320.
                If g_marketDepthPos.Width + g_marketDepthPos.Left > Screen.PrimaryScreen.Bounds.Width Then
                    MD.Left = Screen.PrimaryScreen.Bounds.Width - g_marketDepthPos.Width
                Else
                    MD.Left = g_marketDepthPos.Left
                End If
                If g_marketDepthPos.Height + g_marketDepthPos.Top > Screen.PrimaryScreen.Bounds.Height Then
                    MD.Top = Screen.PrimaryScreen.Bounds.Height - g_marketDepthPos.Height
                Else
                    MD.Top = g_marketDepthPos.Top
                End If
            End If
            ' Cleared even when no saved placement was applied.
            g_marketDepthPos.ShouldOpen = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub DisplayChart(ByRef mChar As MyChart.frmChart)
        Try
            ' With no saved chart position, the sub returns without touching ShouldOpen.
            If g_ChartPos Is Nothing Then Exit Sub
            ' Either a saved width or a saved height above zero is enough to apply all four
            ' values.
            If g_ChartPos.Width > 0 Or g_ChartPos.Height > 0 Then
                ' DontReDraw is raised while the size and position are set one by one, then
                ' lowered after all four are assigned.
                mChar.DontReDraw = True
                mChar.Height = g_ChartPos.Height
                mChar.Width = g_ChartPos.Width
                mChar.MeLeft = g_ChartPos.Left
                mChar.MeTop = g_ChartPos.Top
                mChar.DontReDraw = False
            End If
            g_ChartPos.ShouldOpen = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Private Sub gridColorSetting()"
    ''' <summary>
    ''' NoOfColumn is a comma list that can mix column indexes and column names. For example,
    ''' "2,,Qty" right-aligns and formats column 2 and the column named Qty, and skips the empty
    ''' entry.
    ''' </summary>
    Public Sub gridColorSetting(ByRef Grid As DataGridView, Optional ByVal NoOfColumn As String = "", Optional ByVal sFormat As String = "#0.00")
        Dim sColumns() As String
        Try
            With Grid
                .ColumnHeadersDefaultCellStyle.BackColor = clrDARKRED
                .ColumnHeadersDefaultCellStyle.ForeColor = Color.White

                ' The header colours are already applied when an empty list leaves the Try here.
                If NoOfColumn = "" Then Exit Try
                sColumns = Split(NoOfColumn, ",")
                For icount As Short = 0 To sColumns.GetUpperBound(0)
                    If sColumns(icount) = "" Then Continue For
                    ' A numeric entry is treated as a column index, anything else as a column
                    ' name. A column that does not exist throws, which is logged, and the rest of
                    ' the list is skipped.
                    If IsNumeric(sColumns(icount)) Then
                        .Columns(CInt(sColumns(icount))).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                        .Columns(CInt(sColumns(icount))).DefaultCellStyle.Format = sFormat
                        .Columns(CInt(sColumns(icount))).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    Else
                        .Columns(sColumns(icount)).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                        .Columns(sColumns(icount)).DefaultCellStyle.Format = sFormat
                        .Columns(sColumns(icount)).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    End If
                Next
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Color Making Function"
    ''' <summary>
    ''' Only the form's direct controls are passed on; deeper controls are reached through the
    ''' recursion in MakeColor.
    ''' </summary>
    Public Sub ClrElm(ByRef frm As Form)
        Try
            Dim key As Object
            frm.ForeColor = clrDARKRED
            frm.BackColor = clrLIGHTRED
            For Each key In frm.Controls
                MakeColor(key)
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub MakeColor(ByVal Obj As Object)
        Try
            ' The checks compare exact types, so a subclass of Button or DataGridView is not
            ' recoloured. Controls of other types, such as panels, are skipped together with their
            ' children.
            If Obj.GetType Is GetType(Button) Then
                Dim btn As Button = Obj
                btn.ForeColor = clrLIGHTRED
                btn.BackColor = clr5PRED
            ElseIf Obj.GetType Is GetType(GroupBox) Then
                Dim grpbox As GroupBox = Obj
                grpbox.ForeColor = clrDARKRED
                grpbox.BackColor = clrLIGHTRED
                For i As Short = 0 To grpbox.Controls.Count - 1
                    Dim objKey As Object
                    objKey = grpbox.Controls(i)
                    MakeColor(objKey)
                Next
            ElseIf Obj.GetType Is GetType(DataGridView) Then
                Dim grd As DataGridView = Obj
                grd.ColumnHeadersDefaultCellStyle.BackColor = clrDARKRED
                grd.ColumnHeadersDefaultCellStyle.ForeColor = clrLIGHTRED
                grd.DefaultCellStyle.ForeColor = Color.Black
                grd.DefaultCellStyle.BackColor = clrLIGHTRED
            ElseIf Obj.GetType Is GetType(TabControl) Then
                Dim tabcntrl As TabControl = Obj
                For i As Short = 0 To tabcntrl.Controls.Count - 1
                    Dim objKey As Object
                    objKey = tabcntrl.Controls(i)
                    MakeColor(objKey)
                Next
            ElseIf Obj.GetType Is GetType(TabPage) Then
                Dim tabpge As TabPage = Obj
                tabpge.ForeColor = clrDARKRED
                tabpge.BackColor = clrLIGHTRED
                For i As Short = 0 To tabpge.Controls.Count - 1
                    Dim objKey As Object
                    objKey = tabpge.Controls(i)
                    MakeColor(objKey)
                Next
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub MorningProcess2()
        Dim DR() As DataRow
        Dim MaxD As Date
        Dim i As Integer
        Dim sLogFile As String = ""
        Try
            ' The whole cleanup runs once per session. This matters because g_OrderLog and
            ' g_TradeLog are appended to rather than replaced, so a second run would stack another
            ' file name on them.
            If Not ClearedInSession Then
                ' Only the files stamped exactly 30 days before ClearDt are deleted; files from
                ' any other earlier day are left alone.
                sLogFile = Subdirectory & "\" & "ActivityLog" & Format(DateAdd(DateInterval.Day, -30, ClearDt), "yyyyMMdd") & ".xml"
                If File.Exists(sLogFile) Then File.Delete(sLogFile)
                sLogFile = Subdirectory & "\" & "UserActions" & Format(DateAdd(DateInterval.Day, -30, ClearDt), "yyyyMMdd") & ".txt"
                If File.Exists(sLogFile) Then File.Delete(sLogFile)
                sLogFile = Subdirectory & "\" & "OrderLog" & Format(DateAdd(DateInterval.Day, -30, ClearDt), "yyyyMMdd") & ".txt"
                If File.Exists(sLogFile) Then File.Delete(sLogFile)
                sLogFile = Subdirectory & "\" & "TradeLog" & Format(DateAdd(DateInterval.Day, -30, ClearDt), "yyyyMMdd") & ".txt"
                If File.Exists(sLogFile) Then File.Delete(sLogFile)
                g_OrderLog = g_OrderLog & "OrderLog" & Format(ClearDt, "yyyyMMdd") & ".csv"
                g_TradeLog = g_TradeLog & "TradeLog" & Format(ClearDt, "yyyyMMdd") & ".csv"
                sLogFile = Subdirectory & "\" & "ActivityLog" & Format(ClearDt, "yyyyMMdd") & ".xml"
                ' The activity log path must be set on MyXMLHandler before ReadFromActivityLog,
                ' which reads from it.
                MyXMLHandler.FActivityLog = sLogFile
                If File.Exists(sLogFile) Then g_DSActivityLog = MyXMLHandler.ReadFromActivityLog()

                MaxD = GetMaxDate("CallsDT")
                ' If the latest CallsDT is older than ClearDt, the saved calls and news files
                ' belong to an earlier day, so they are deleted and the message window is cleared.
                If MaxD < ClearDt Then
                    Functions.MyFileIO.DeleteFile(g_HoEquityCalls)
                    Functions.MyFileIO.DeleteFile(g_HoFOCalls)
                    Functions.MyFileIO.DeleteFile(g_MarketNews)
                    frmMsg.ClearMessage()
                End If

                ReDim DR(-1)
                ' Selects exchange 'N' derivative contracts whose Expiry is below ClearDt
                ' converted by SecondsFrom01011980.
                sLogFile = "Exch='N' AND ExchType='D' AND Expiry<" & Functions.MyFunc.SecondsFrom01011980(ClearDt)
                DR = GetDataRow(g_DSScripMaster, sLogFile)
                i = 0
                ' After the loop, i equals the number of rows removed. With an empty result the
                ' upper bound is -1, the body never runs and i stays 0.
                For i = 0 To DR.GetUpperBound(0)
                    g_DSScripMaster.Tables(0).Rows.Remove(DR(i))
                Next
                frmMsg.WriteSys("Expired contracts removed.", False, False)
                ' The scrip master is written back and the FO groups rebuilt only when at least
                ' one contract was removed.
                If i > 0 Then MyXMLHandler.WriteInScripMaster(g_DSScripMaster) : CreateFOGroups()
                ' Only the first row of the order history and the first row of the equity trades
                ' are deleted, and AcceptChanges then drops them from each table.
                If g_DSOrderHistory.Tables(0).Rows.Count > 0 Then g_DSOrderHistory.Tables(0).Rows(0).Delete() : g_DSOrderHistory.Tables(0).AcceptChanges()
                If g_DSTradesEquity.Tables(0).Rows.Count > 0 Then g_DSTradesEquity.Tables(0).Rows(0).Delete() : g_DSTradesEquity.Tables(0).AcceptChanges()
                ClearedInSession = True
            End If
            ' The group merge runs on every call while g_bMeger is set, whether or not the cleanup
            ' ran.
            If g_bMeger Then
                MergeGroups(True)
                MergeGroups(False)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' Placed outside the Try, so it runs even after a failure above, and its own exceptions
        ' reach the caller.
        SetExpiries()
    End Sub
#End Region

#Region "Public Function IsMultipleOfTick(ByVal p_dValue As Double, ByVal p_iTickSize As Short) As Boolean"
    Public Function IsMultipleOfTick(ByVal p_dValue As Double, ByVal p_iTickSize As Short) As Boolean
        ' The price is scaled by 100 and rounded by CInt before the Mod. For example, 101.35
        ' becomes 10135, which is a multiple of tick 5. A tick of 0 throws DivideByZeroException,
        ' which is not caught here.
        Return (CInt((p_dValue * 100)) Mod p_iTickSize) = 0
    End Function
#End Region

#Region "Public Function DispMsg(ByVal sMsg As String, ByVal objQUAVOTRA As QUAVOTRA) As Boolean"
    ''' <summary>
    ''' Neither overload assigns a result, so both always return False. The focus call sends the
    ''' user back to the field that was rejected.
    ''' </summary>
    Public Function DispMsg(ByVal sMsg As String, ByRef objQUAVOTRA As QUAVOTRA) As Boolean
        Try
            MsgBox(sMsg, MsgBoxStyle.Exclamation, "Trader Terminal")

            objQUAVOTRA.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    Public Function DispMsg(ByVal sMsg As String, ByRef objNUD As NumericUpDown) As Boolean
        Try
            MsgBox(sMsg, MsgBoxStyle.Exclamation, "Trader Terminal")
            objNUD.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
#End Region

#Region "Function getBColor"
    ''' <summary>
    ''' Returns green for a rise, clrDARKRED for a fall and white when unchanged. For example,
    ''' 101.50 to 101.25 gives clrDARKRED.
    ''' </summary>
    Public Function getBColor(ByVal OldValue As Double, ByVal NewValue As Double) As Color

        Try
            If NewValue > OldValue Then
                getBColor = Color.Green
            ElseIf NewValue < OldValue Then
                getBColor = clrDARKRED
            Else
                getBColor = Color.White
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
#End Region

#Region "Public Function ErrorLog(), ActivityLogger()"
    ''' <summary>
    ''' Set for each thread so that a failure while logging is itself logged at most once, instead
    ''' of recursing without end.
    ''' </summary>
    <ThreadStatic> Private m_InErrorLogRetry As Boolean

    Public Function ErrorLog(ByVal ClassNameFunctionName As String, ByVal ErrMessage As String) As Boolean
        Dim sErrMsg As String
        Try
            ' The entry time comes from GetDate, but the file name below uses Now, so near
            ' midnight the two can disagree on the day.
            sErrMsg = vbCrLf + Format(GetDate, "dd-MMM-yyyy hh:mm:ss tt")
            sErrMsg = sErrMsg + ": " + Trim(ClassNameFunctionName) + " ---- " + vbCrLf
            sErrMsg = sErrMsg + ErrMessage + vbCrLf

            Functions.MyFileIO.WriteToFile(g_ErrLog & "\ErrLog" & Format(Now, "yyyyMMdd") & ".txt", sErrMsg, False)

        Catch ex As Exception
            ' The retry goes through this same method with the flag set; if the retry fails too,
            ' that failure is dropped. Finally clears the flag for the next call.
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

    Public Function Activitylog(ByVal sData As String) As Boolean
        Try
            Functions.MyFileIO.WriteToFile(g_ActivityLog, sData, False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
#End Region

#Region "Public Sub SnappingBottom"
    ''' <summary>
    ''' Snaps a child window to the MDI edges when it comes within a margin of them. With an MDI
    ''' height of 800, a form height of 300 and Top 400, the bottom edge 700 reaches the 660
    ''' threshold, so Top becomes 382.
    ''' </summary>
    Public Sub SnappingBottom(ByRef MyForm As Form)
        Try
            If MyForm.Left <= 14 Then MyForm.Left = frmMDI.Left + 4
            If MyForm.Top <= 10 Then MyForm.Top = 0
            If MyForm.Left + MyForm.Width >= frmMDI.Width - 22 Then MyForm.Left = frmMDI.Width - MyForm.Width - 12
            If MyForm.Top + MyForm.Height >= frmMDI.Height - 140 Then MyForm.Top = frmMDI.Height - MyForm.Height - 118
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

    Private Sub objBlackScholes_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles objBlackScholes.Disposed
        Try
            ' Dropping the reference means an Is Nothing check treats the disposed window as gone.
            objBlackScholes = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Private Sub objTickList_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles objTickList.Disposed
        Try
            ' Same reasoning as objBlackScholes: the reference is cleared once the tick list
            ' window is disposed.
            objTickList = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Public Sub LoadForMDI()
        Try
            ' UpdateAddScripDS runs on a new foreground thread at the highest priority. This call
            ' returns before that work finishes, and the thread keeps the process alive until it
            ' ends.
            Dim t As New Thread(AddressOf UpdateAddScripDS)
            t.Priority = ThreadPriority.Highest
            t.Start()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Module
