' Shared helpers of the terminal's main module: error and agent logs, a session clock built from
' the login time, per-header high-water dates kept in an XML file, DataSet filtering, the colour
' scheme and saved grid layouts, scrip lookups through the scrip cache, client-code checks and
' mark-to-market sums. Most methods catch their own exceptions, log them through ErrorLog and
' return a neutral value (empty string, 1, True or False), so callers on the UI and broadcast
' paths keep running. Scrip lookups go through ScripFromHash, which reads g_ScripInHash and falls
' back to the scrip master DataSet when no exchange is given. The MtM helpers share getMtM and
' scale its result by ContractMultiplier.
Partial Public Module Module1

#Region "Date, log and message helpers"

    ''' <summary>
    ''' Appends the error to the day's error log (LogsFolder\ErrLogyyyyMMdd.txt, the file the
    ''' clean-up of old logs looks for) and keeps it in g_ErrorLog25.
    ''' </summary>
    Public Function ErrorLog(ByVal ClassNameFunctionName As String, ByVal ErrMessage As String) As Boolean
        Dim sErrMsg As String
        Try
            ' The entry is stamped with the session clock (GetDate), while the file name below
            ' uses the system clock, so the two dates can differ around midnight.
            sErrMsg = vbCrLf + Format(GetDate, "dd-MMM-yyyy hh:mm:ss tt")
            sErrMsg = sErrMsg + ": " + Trim(ClassNameFunctionName) + " ---- " + vbCrLf
            sErrMsg = sErrMsg + ErrMessage + vbCrLf
            ' g_ErrorLog25 is a ring of the latest 25 entries: adding the 26th drops the oldest at
            ' index 0. The lock matters because errors are logged from broadcast and connector
            ' threads as well as the UI thread.
            SyncLock g_ErrorLog25
                g_ErrorLog25.Add(sErrMsg)
                If g_ErrorLog25.Count > 25 Then g_ErrorLog25.RemoveAt(0)
            End SyncLock
            ' The folder is made on demand, so the first error of a fresh install still lands in a
            ' file.
            If Not IO.Directory.Exists(LogsFolder) Then IO.Directory.CreateDirectory(LogsFolder)
            Return Functions.MyFileIO.WriteToFile(LogsFolder & "\ErrLog" & Format(Now, "yyyyMMdd") & ".txt", sErrMsg, False)
        Catch ex As Exception
            ' Logging never throws back into the caller; a failure only shows as a False result.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Current time is the login time plus the stopwatch's elapsed seconds, not the system clock.
    ''' </summary>
    Public Function GetDate() As Date
        Try
            ' The stopwatch runs from login, so if the login was at 09:15:00 and 90.5 seconds have
            ' elapsed the result is 09:16:30.5, whatever the PC clock says.
            GetDate = DateAdd(DateInterval.Second, g_StopWatch.Elapsed.TotalSeconds, LoginDt)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    Public Function GetTimeF() As String
        ' HH gives a 24-hour time, unlike the 12-hour hh with AM/PM used by GetDateTimeF and
        ' ErrorLog.
        GetTimeF = Format(GetDate(), "HH:mm:ss")
    End Function

    Public Function GetDateTimeF() As String
        GetDateTimeF = Format(GetDate(), "yyyy-MMM-dd hh:mm:ss tt")
    End Function

    Public Function DispMsg(ByVal sMsg As String, ByVal objQUAVOTRA As Control) As Boolean
        Try
            MsgBox(sMsg, MsgBoxStyle.Exclamation, "Trade Station")
            ' Focus goes back to the control passed in, so the user lands on the field the message
            ' was about.
            objQUAVOTRA.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    Public Sub DisplayMessage(ByVal sMsg As String, ByVal sCaption As String)
        MsgBox(sMsg, MsgBoxStyle.Information, sCaption)
    End Sub

    ''' <summary>
    ''' Drops control characters and the padding NULs of fixed-length exchange texts.
    ''' </summary>
    Public Function CleanString(ByVal sText As String) As String
        Dim sb As New System.Text.StringBuilder
        For Each c As Char In sText
            ' Char.IsControl covers NUL as well as CR, LF and tab, so "ABC" followed by padding
            ' NULs becomes "ABC"; the final Trim then removes surrounding spaces.
            If Not Char.IsControl(c) Then sb.Append(c)
        Next
        Return sb.ToString.Trim
    End Function

    Public Function IsEmail(ByVal sEmail As String) As Boolean
        Return System.Text.RegularExpressions.Regex.IsMatch(sEmail, "^[^@\s]+@[^@\s]+\.[^@\s]+$")
    End Function

    Public Function ComputeSha256HashHex(ByVal sText As String) As String
        Using sha As System.Security.Cryptography.SHA256 = System.Security.Cryptography.SHA256.Create()
            ' BitConverter writes "AB-01-..."; removing the dashes and lowering gives the
            ' 64-character lowercase hex form.
            Return BitConverter.ToString(sha.ComputeHash(System.Text.Encoding.UTF8.GetBytes(sText))).Replace("-", "").ToLower
        End Using
    End Function

    ''' <summary>
    ''' The API key of a login request: the SHA-256 of the login id.
    ''' </summary>
    Public Function APIKeyValue(ByVal sLoginId As String) As String
        ' Trimming and upper-casing first means " abc " and "ABC" give the same key.
        Return ComputeSha256HashHex(sLoginId.Trim.ToUpper)
    End Function

    Public Function Encrypt(ByVal data() As Byte, ByRef EncData() As Byte) As Integer
        Return MySecurity.Encrypt(data, EncData)
    End Function

    Public Sub InitializeConfig(ByVal ConfigFile As String)
        ConfigOpt.InitializeConfig(ConfigFile)
    End Sub

    ''' <summary>
    ''' The public address the terminal reports: the one the server saw at login, else the local one.
    ''' </summary>
    Public Function GetIPAddress() As String
        Try
            ' A blank or missing login address falls through to the local address lookup.
            If Trim(GlobalParam.stLogin.PublicIP) <> "" Then Return Trim(GlobalParam.stLogin.PublicIP)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return GETlocalip()
    End Function

    Public Function GETlocalip() As String
        Try
            For Each ip As Net.IPAddress In Net.Dns.GetHostAddresses(Net.Dns.GetHostName())
                ' Only the first IPv4 address of the host is taken; IPv6 entries are skipped.
                If ip.AddressFamily = Net.Sockets.AddressFamily.InterNetwork Then Return ip.ToString
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' Reached both when the host has no IPv4 address and when the lookup fails.
        Return "127.0.0.1"
    End Function

    Public Sub WriteAgentMessage(ByVal sMsg As String)
        Functions.MyFileIO.WriteToFile(LogsFolder & "\AgentLog" & Format(Now, "yyyyMMdd") & ".txt", GetTimeF() & " : " & sMsg & vbCrLf, False)
    End Sub

    ' The portal's events come on the connector's threads: a caller's number starts the caller
    ' lookup (CallerLoginID) on the UI thread; a call's end clears the caller's client.
    Private Sub g_TLlogin_UADScreenPop(ByVal ANI As String) Handles g_TLlogin.UADScreenPop
        WriteAgentMessage("Incoming call : " & ANI)
        ' BeginInvoke posts the caller lookup to the UI thread and returns at once, so the
        ' connector's thread is not held while the lookup runs.
        frmMDI.BeginInvoke(New Action(Of String)(AddressOf WebSerMethod.CallerLoginID), ANI)
    End Sub

    Private Sub g_TLlogin_UADCallEnded() Handles g_TLlogin.UADCallEnded
        WriteAgentMessage("Call ended")
        ' g_AgentLogin may not exist yet when a call ends, hence the check.
        If g_AgentLogin IsNot Nothing Then g_AgentLogin.TLlogin_UADCallEnded()
    End Sub

    Private Sub g_TLlogin_UADRegistered() Handles g_TLlogin.UADRegistered
        WriteAgentMessage("Agent registered")
    End Sub

    Private Sub g_TLlogin_UADUnRegistered() Handles g_TLlogin.UADUnRegistered
        WriteAgentMessage("Agent unregistered")
    End Sub

    Private Sub g_TLlogin_UADCallError(ByVal Error_ID As Integer, ByVal Error_Message As String) Handles g_TLlogin.UADCallError
        WriteAgentMessage("Call error " & Error_ID & " : " & Error_Message)
    End Sub

    ''' <summary>
    ''' Write errors and keep-alive errors of the connector both go to the error log only.
    ''' </summary>
    Private Sub g_TLlogin_WriteError(ByVal ex As Exception) Handles g_TLlogin.WriteError, g_TLlogin.UADKeepAliveError
        ErrorLog(ex.StackTrace, ex.ToString)
    End Sub

    Public Sub SetMaxDate(ByVal valueHeader As String, ByVal dValue As Date)
        ' Keeps, per Header, the latest date seen in the max-date XML, so a later session can ask
        ' only for what is newer.
        Dim sSQL As String = "", DRow() As DataRow = Nothing
        Try
            sSQL = "Header='" & valueHeader & "'"
            ' The DataSet is loaded from the file lazily on first use.
            If g_DSMaxDate.Tables.Count = 0 Then g_DSMaxDate = MyXMLHandler.ReadFromMaxDate()
            DRow = GetDataRow(g_DSMaxDate, sSQL)
            If DRow.GetUpperBound(0) >= 0 Then
                ' The stored value only moves forward: with 10:00 stored, a call with 09:00
                ' changes nothing and writes nothing, while 10:05 replaces it and rewrites the
                ' file.
                If DRow(0)("DateValue") < dValue Then
                    DRow(0)("DateValue") = dValue
                    g_DSMaxDate.AcceptChanges()
                    MyXMLHandler.WriteInMaxDate(g_DSMaxDate)
                End If
            Else
                Dim ndatarow As DataRow = g_DSMaxDate.Tables(0).NewRow
                ndatarow("Header") = valueHeader
                ndatarow("DateValue") = dValue
                g_DSMaxDate.Tables(0).Rows.Add(ndatarow)
                g_DSMaxDate.Tables(0).AcceptChanges()
                MyXMLHandler.WriteInMaxDate(g_DSMaxDate)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString & valueHeader & " - " & dValue)
        End Try
    End Sub

    Public Function GetMaxDate(ByVal ValueHeader As String) As Date
        Try
            If g_DSMaxDate.Tables.Count = 0 Then g_DSMaxDate = MyXMLHandler.ReadFromMaxDate()
            Dim DRow() As DataRow = GetDataRow(g_DSMaxDate, "Header='" & ValueHeader & "'")
            ' A header with no row yields a day before now, so a first request covers roughly the
            ' last day.
            If DRow.GetUpperBound(0) >= 0 Then Return Convert.ToDateTime(DRow(0)("DateValue")) Else Return GetDate.AddDays(-1)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            ' After an error the header is recorded with the current time, so the next call finds
            ' a row instead of failing the same way.
            SetMaxDate(ValueHeader, GetDate)
            Return GetDate.AddDays(-1)
        End Try
    End Function

#End Region

#Region "Data helpers"

    ''' <summary>
    ''' Rows of the first table of DS that match the filter, in the given sort order; an empty
    ''' array when DS has no table or the filter fails.
    ''' </summary>
    Public Function GetDataRow(ByVal DS As DataSet, Optional ByVal sSQL As String = "", Optional ByVal sSort As String = "") As DataRow()
        ' DR(-1) is an empty array, the result when DS has no table or Select fails; callers test
        ' GetUpperBound(0) >= 0.
        Dim DR(-1) As DataRow
        Try
            If DS.Tables.Count > 0 Then DR = DS.Tables(0).Select(sSQL, sSort)
            Return DR
        Catch ex As Exception
            ErrorLog("GetDataRow", ex.ToString & vbCrLf & sSQL)
            ' A failing filter on the trades or order history table reloads that DataSet from its
            ' XML file, replacing the global in place.
            If DS.Tables(0).TableName = "Trade" Then g_DSTradesEquity = MyXMLHandler.ReadFromTradesEquity()
            If DS.Tables(0).TableName = "Order" Then g_DSOrderHistory = MyXMLHandler.ReadFromOrderHistory()
            Return DR
        End Try
    End Function

    ''' <summary>
    ''' A copy of the rows of DT that match the filter (same columns, possibly empty).
    ''' </summary>
    Public Function FilterTable(ByVal DT As DataTable, ByVal sFilter As String, ByVal sSort As String) As DataTable
        ' Clone copies the columns and constraints but no rows, so the result has DT's schema even
        ' when nothing matches.
        Dim dtResult As DataTable = DT.Clone()
        Try
            ' ImportRow copies each row, so edits to the result do not touch DT.
            For Each dr As DataRow In DT.Select(sFilter, sSort)
                dtResult.ImportRow(dr)
            Next
        Catch ex As Exception
            ' A bad filter or sort is logged and the rows copied so far are returned.
            ErrorLog("FilterTable", ex.ToString & vbCrLf & sFilter)
        End Try
        Return dtResult
    End Function

    ''' <summary>
    ''' A table with one column per public field or property of T and one row per item.
    ''' </summary>
    Public Function ConvertToDataTable(Of T)(ByVal items As IEnumerable(Of T)) As DataTable
        ' The table is named after T, and fields come before properties in the column order.
        Dim dt As New DataTable(GetType(T).Name)
        Dim fields As System.Reflection.FieldInfo() = GetType(T).GetFields(System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Instance)
        Dim props As System.Reflection.PropertyInfo() = GetType(T).GetProperties(System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Instance)
        For Each f As System.Reflection.FieldInfo In fields
            ' DataTable columns cannot be Nullable(Of X), so a nullable member gets a column of
            ' its underlying type X.
            dt.Columns.Add(f.Name, If(Nullable.GetUnderlyingType(f.FieldType), f.FieldType))
        Next
        For Each p As System.Reflection.PropertyInfo In props
            dt.Columns.Add(p.Name, If(Nullable.GetUnderlyingType(p.PropertyType), p.PropertyType))
        Next
        ' Nothing for items still gives the full set of columns, with no rows.
        If items Is Nothing Then Return dt
        For Each item As T In items
            Dim row As DataRow = dt.NewRow()
            For Each f As System.Reflection.FieldInfo In fields
                ' A null member value is stored as DBNull, which a DataRow needs for a missing
                ' value.
                row(f.Name) = If(f.GetValue(item), DBNull.Value)
            Next
            For Each p As System.Reflection.PropertyInfo In props
                row(p.Name) = If(p.GetValue(item, Nothing), DBNull.Value)
            Next
            dt.Rows.Add(row)
        Next
        Return dt
    End Function

#End Region

#Region "Grid helpers"

    ''' <summary>
    ''' The terminal's red colour scheme for a form and its buttons, group boxes, grids and tabs.
    ''' </summary>
    Public Sub ClrElm(ByRef frm As Form)
        Try
            frm.ForeColor = clrDARKRED
            frm.BackColor = clrLIGHTRED
            For Each ctl As Control In frm.Controls
                MakeColor(ctl)
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Only buttons, grids, group boxes, tab pages and tab controls are styled; other controls, and
    ''' the children of containers other than those three, are left as they are.
    ''' </summary>
    Private Sub MakeColor(ByVal ctl As Control)
        If TypeOf ctl Is Button Then
            ctl.ForeColor = clrLIGHTRED
            ctl.BackColor = Color.FromArgb(255, 178, 39, 62)
        ElseIf TypeOf ctl Is DataGridView Then
            With CType(ctl, DataGridView)
                .ColumnHeadersDefaultCellStyle.BackColor = clrDARKRED
                .ColumnHeadersDefaultCellStyle.ForeColor = clrLIGHTRED
                .DefaultCellStyle.ForeColor = Color.Black
                .DefaultCellStyle.BackColor = clrLIGHTRED
            End With
        ElseIf TypeOf ctl Is GroupBox Or TypeOf ctl Is TabPage Or TypeOf ctl Is TabControl Then
            ' A TabControl keeps its own colours but its pages and their children are still styled
            ' through the recursion below.
            If Not TypeOf ctl Is TabControl Then ctl.ForeColor = clrDARKRED : ctl.BackColor = clrLIGHTRED
            For Each child As Control In ctl.Controls
                MakeColor(child)
            Next
        End If
    End Sub

    ''' <summary>
    ''' NoOfColumn is a comma list of column indexes or names, such as "2,Rate"; those columns get
    ''' right alignment and the number format sFormat.
    ''' </summary>
    Public Sub gridColorSetting(ByRef Grid As DataGridView, Optional ByVal NoOfColumn As String = "", Optional ByVal sFormat As String = "#0.00")
        Dim sColumns() As String
        Try
            With Grid
                .ColumnHeadersDefaultCellStyle.BackColor = clrDARKRED
                .ColumnHeadersDefaultCellStyle.ForeColor = Color.White
                ' With no column list only the header colours are set.
                If NoOfColumn = "" Then Exit Try
                sColumns = Split(NoOfColumn, ",")
                For icount As Short = 0 To sColumns.GetUpperBound(0)
                    ' Empty entries, as from a trailing comma in "1,2,", are skipped.
                    If sColumns(icount) = "" Then Continue For
                    ' A numeric entry picks the column by index, any other entry by name; a name
                    ' that matches no column gives Nothing and is skipped below.
                    Dim col As DataGridViewColumn = IIf(IsNumeric(sColumns(icount)), .Columns(CInt(Val(sColumns(icount)))), .Columns(sColumns(icount)))
                    If col Is Nothing Then Continue For
                    col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    col.DefaultCellStyle.Format = sFormat
                    col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                Next
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Restores the saved column layout (order, width, visibility) of a report grid from its XML
    ''' file: one row per column with Name, DisplayIndex, Width and Visible.
    ''' </summary>
    Public Sub LoadConfiguration(ByVal Grid As DataGridView, ByVal sFile As String)
        Try
            Dim ds As New DataSet
            ds.ReadXml(sFile)
            If ds.Tables.Count = 0 Then Exit Sub
            For Each dr As DataRow In ds.Tables(0).Rows
                ' Saved columns that no longer exist in the grid are skipped, so an older layout
                ' file still loads.
                Dim col As DataGridViewColumn = Grid.Columns(CStr(dr("Name")))
                If col Is Nothing Then Continue For
                ' DisplayIndex is capped at the last position, because setting an index beyond the
                ' grid's column count throws; with 5 columns a saved 7 becomes 4.
                If ds.Tables(0).Columns.Contains("DisplayIndex") Then col.DisplayIndex = Math.Min(CInt(dr("DisplayIndex")), Grid.Columns.Count - 1)
                If ds.Tables(0).Columns.Contains("Width") Then col.Width = CInt(dr("Width"))
                If ds.Tables(0).Columns.Contains("Visible") Then col.Visible = CBool(dr("Visible"))
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString & " " & sFile)
        End Try
    End Sub

#End Region

#Region "Scrip helpers"

    Private Function ScripFromHash(ByVal ScripCode As Long, ByVal Exch As String, ByVal ExchType As String) As ScripMasterForHashTbl
        ' The cache key is Exch & ExchType & ScripCode, for example "N" & "C" & 1234 gives
        ' "NC1234".
        If Exch <> "" AndAlso g_ScripInHash.ContainsKey(Exch & ExchType & ScripCode) Then Return g_ScripInHash.Item(Exch & ExchType & ScripCode)
        ' Without an exchange the scrip master is searched by code alone, and the first matching
        ' row supplies the exchange and type for the cache key below.
        Dim rows() As DataRow = GetDataRow(g_DSScripMaster, "ScripCode='" & ScripCode & "'" & IIf(Exch <> "", " AND Exch='" & Exch & "' AND ExchType='" & ExchType & "'", ""))
        If rows.GetUpperBound(0) < 0 Then Return Nothing
        Return g_ScripInHash.Item(rows(0)("Exch") & rows(0)("ExchType") & rows(0)("ScripCode"))
    End Function

    ''' <summary>
    ''' FUTIDX, FUTSTK, OPTIDX, OPTSTK, CURRFUT or CURROPT for a derivative, from the scrip bar's
    ''' ScripAdd.getInstrumentType; "" for cash or an unknown scrip. Without an exchange the scrip is
    ''' looked up by its code alone.
    ''' </summary>
    Public Function getInstrumentType(ByVal ScripCode As Long, Optional ByVal Exch As String = "", Optional ByVal ExchType As String = "") As String
        Try
            Dim m_ScripMaster As ScripMasterForHashTbl = ScripFromHash(ScripCode, Exch, ExchType)
            If m_ScripMaster Is Nothing Then Return ""
            ' The scrip bar control does the classification; this method only resolves the
            ' exchange and type from the cache.
            Return frmMDI.ScripAdd1.getInstrumentType(ScripCode, m_ScripMaster.Exch, m_ScripMaster.Exchtype)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return ""
    End Function

    Public Function getInstrumentTypeSmo(ByVal ScripCode As Long, ByVal Exch As String, ByVal ExchType As String) As String
        Return getInstrumentType(ScripCode, Exch, ExchType)
    End Function

    ''' <summary>
    ''' The series of a scrip, keyed Exch &amp; ExchType &amp; ScripCode ("" when unknown).
    ''' </summary>
    Public Function GetSeriesType(ByVal sKey As String) As String
        If g_ScripInHash.ContainsKey(sKey) Then Return CType(g_ScripInHash.Item(sKey), ScripMasterForHashTbl).Series
        Return ""
    End Function

    Public Function GetLotSize(ByVal p_lScripCode As Long, ByVal Exch As String, ByVal ExchType As String) As Long
        Try
            Dim m_ScripMaster As ScripMasterForHashTbl = ScripFromHash(p_lScripCode, Exch, ExchType)
            ' MktLot is text; a lot of "75" returns 75, while an unknown scrip or a lot that
            ' parses to zero or less returns 1 so quantity sums never multiply by 0.
            If m_ScripMaster IsNot Nothing AndAlso Functions.MyFunc.TextToDouble(m_ScripMaster.MktLot) > 0 Then Return CLng(Functions.MyFunc.TextToDouble(m_ScripMaster.MktLot))
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return 1
    End Function

    ''' <summary>
    ''' Prices are checked in paise (x100); MCX-SX and BSE currency in 1/10000.
    ''' </summary>
    Public Function IsMultipleOfTick(ByVal p_dValue As Double, ByVal p_iTickSize As Integer, ByVal Exch As String, ByVal ExchType As String) As Boolean
        ' A tick size of zero or less accepts any price.
        If p_iTickSize <= 0 Then Return True
        ' Currency on exchanges "M" and "B" is scaled by 10000, everything else by 100. For
        ' example 101.25 becomes 10125, which is a multiple of tick 5; 82.1275 in that currency
        ' becomes 821275, a multiple of 25.
        Dim dFactor As Double = IIf((Exch = "M" Or Exch = "B") And ExchType = "U", 10000, 100)
        ' Rounding before the conversion to Long keeps floating error such as 10124.999 from
        ' failing the check.
        Return (CLng(Math.Round(p_dValue * dFactor)) Mod p_iTickSize) = 0
    End Function

    Public Function IsValidLimitRule(ByVal lQty As Long, ByVal dRate As Double) As Boolean
        Return True
    End Function

#End Region

#Region "Clients"

    ''' <summary>
    ''' Client types up to 4 trade for themselves; CTCL (5, 6) and alias/dealer (14-16) terminals
    ''' may only use the client codes mapped to them.
    ''' </summary>
    Public Function CheckClient(ByVal ClientCode As String, ByVal sMsg As String, Optional ByVal bDisplayMessage As Boolean = True) As Boolean
        Try
            ' Types up to 4 return at once, without a list check or a message.
            If iClientType <= 4 Then Return True
            ' For type 6 the proprietary equity code is always accepted even when it is not in the
            ' client list.
            If (iClientType = 6 And ClientCode = g_PropriteryIDEQ) Then Return True
            If (iClientType = 6 Or iClientType = 5) Then
                ' The list lookup uses the trimmed code and is case-sensitive.
                If CTCLClientList.IndexOf(ClientCode.Trim) < 0 Then
                    If bDisplayMessage Then MsgBox(sMsg & "This is not a valid client code. Please Check it", MsgBoxStyle.Information, "Trade Station")
                    Return False
                End If
            ElseIf (iClientType = 15 Or iClientType = 16 Or iClientType = 14) Then
                ' For types 14 to 16 the list is checked only on silent calls; with
                ' bDisplayMessage True any code passes.
                If bDisplayMessage = False AndAlso CTCLClientList.IndexOf(ClientCode.Trim) < 0 Then Return False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            ' Any error counts as an invalid client.
            Return False
        End Try
        Return True
    End Function

    Public Function CheckTLClientCode(ByVal sTLClientCode As String) As Boolean
        Try
            If (GlobalParam.UserRole = UserRole.SupperUser) And (GlobalParam.iClientType = 16) Then
                ' Only a super user of client type 16 is restricted, and an empty TL client map
                ' lets every code through.
                Return g_TLClientCode.ContainsKey(sTLClientCode) Or g_TLClientCode.Count = 0
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return True
    End Function

    Public Function AddClientInSupper(ByVal ClientCode As String) As Boolean
        Dim bExists As Boolean = False
        Try
            ' Codes are stored trimmed and upper-cased, so " ab1 " and "AB1" are the same client.
            ClientCode = Trim(ClientCode).ToUpper
            bExists = CTCLClientList.Contains(ClientCode)
            If Not bExists Then
                CTCLClientList.Add(ClientCode)
                g_ClientCodeForAutoFill.Add(ClientCode)
                If Not fReports Is Nothing Then
                    fReports.quavotraClientCode.Text = ClientCode
                    fReports.quavotraClientCode.Refresh()
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' The result is True when the code already existed and nothing was added, False when it
        ' was added now.
        Return bExists
    End Function

    Public Sub AddALIASCode(ByVal p_sALIASCode As String)
        Try
            If p_sALIASCode.Trim = "" Then Exit Sub
            ' Blank codes are ignored and duplicates are not added; the comparison is
            ' case-sensitive.
            If g_ALIASCodeForAutoFill.IndexOf(p_sALIASCode.Trim) < 0 Then g_ALIASCodeForAutoFill.Add(p_sALIASCode.Trim)
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Function IsVSATClient() As Boolean
        Try
            If GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then
                ' Returns True with a message when the login is VSAT, so callers stop the server
                ' change.
                MsgBox("Since you are VSat Client,You can not change your server.", MsgBoxStyle.Information, "Trade Station")
                Return True
            End If
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' False (after a message) when the facility is blocked for a VSAT login.
    ''' </summary>
    Public Function BlockRequest_VSAT(ByVal p_iFlag As VSAT_Block_Req) As Boolean
        Try
            ' Non-VSAT logins are never blocked.
            If GlobalParam.stLogin.ConnectionType <> Custom.ClientConnectionTypes.VSAT Then Return True
            ' CallByName reads the property of VSAT_Block_Req_Flag whose name is the enum member's
            ' name; "N" allows the facility and any other value blocks it.
            Dim sFlag As String = CallByName(VSAT_Block_Req_Flag, p_iFlag.ToString, CallType.Get)
            If sFlag <> "N" Then
                MsgBox("This facility is blocked for VSAT users during market hours", MsgBoxStyle.Critical, "Trade Station")
                Return False
            End If
            Return True
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
            MsgBox("This facility is blocked for VSAT users during market hours - (Error)", MsgBoxStyle.Critical, "Trade Station")
            ' An error while reading the flag blocks the facility rather than allowing it.
            Return False
        End Try
    End Function

#End Region

#Region "Mark to market"

    ''' <summary>
    ''' Mark to market of the open quantity at CurrRt. In net-wise mode ("N") the quantity brought
    ''' forward (BodQty) is valued from the previous close as well.
    ''' </summary>
    Public Function getMtM(ByVal iBuyQty As Integer, ByVal iSellQty As Integer, ByVal dAvgBuyRate As Double, ByVal dAvgSellRate As Double, ByVal CurrRt As Double, Optional ByVal BodQty As Integer = 0, Optional ByVal sMode As String = "D", Optional ByVal PrevClose As Double = 0) As Double
        Try
            If iBuyQty > iSellQty Then
                ' Only the net open quantity is valued. For example, buy 100 at 50 and sell 40 at
                ' 52 with the current rate at 55 gives (55 - 50) * 60 = 300. Equal buy and sell
                ' quantities give 0.
                getMtM = (CurrRt - dAvgBuyRate) * Math.Abs(iBuyQty - iSellQty)
            Else
                getMtM = (dAvgSellRate - CurrRt) * Math.Abs(iBuyQty - iSellQty)
            End If
            ' In net mode the brought-forward quantity adds its move from the previous close: with
            ' BodQty 10 and PrevClose 53 the 300 above becomes 320. A zero BodQty or PrevClose
            ' adds nothing.
            If sMode = "N" And BodQty <> 0 And PrevClose > 0 Then getMtM += (CurrRt - PrevClose) * BodQty
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            getMtM = 0
        End Try
    End Function

    ''' <summary>
    ''' Commodity and currency contracts: getMtM times the contract multiplier of the scrip.
    ''' </summary>
    Public Function getMtMForComm_Currency(ByVal iBuyQty As Integer, ByVal iSellQty As Integer, ByVal dAvgBuyRate As Double, ByVal dAvgSellRate As Double, ByVal CurrRt As Double, ByVal Exch As String, ByVal ExchType As String, ByVal ScripCode As Long, Optional ByVal BodQty As Integer = 0, Optional ByVal sMode As String = "D", Optional ByVal PrevClose As Double = 0) As Double
        Return getMtM(iBuyQty, iSellQty, dAvgBuyRate, dAvgSellRate, CurrRt, BodQty, sMode, PrevClose) * ContractMultiplier(Exch, ExchType, ScripCode)
    End Function

    Public Function getBODMtoMForComm(ByVal TotalQty As Integer, ByVal PrevClose As Double, ByVal LastRate As Double, ByVal Exch As String, ByVal ExchType As String, ByVal ScripCode As Long) As Double
        ' With quantity 10, previous close 100, last rate 102 and multiplier 1, the result is 20.
        Return (LastRate - PrevClose) * TotalQty * ContractMultiplier(Exch, ExchType, ScripCode)
    End Function

    Private Function ContractMultiplier(ByVal Exch As String, ByVal ExchType As String, ByVal ScripCode As Long) As Double
        Try
            Dim m_ScripMaster As ScripMasterForHashTbl = ScripFromHash(ScripCode, Exch, ExchType)
            ' An unknown scrip uses a multiplier of 1.
            If m_ScripMaster Is Nothing Then Return 1
            Dim dMul As Double = Functions.MyFunc.TextToDouble(m_ScripMaster.Multiplier)
            Dim dNum As Double = Functions.MyFunc.TextToDouble(m_ScripMaster.PriceNumerator)
            Dim dDen As Double = Functions.MyFunc.TextToDouble(m_ScripMaster.PriceDenominator)
            ' A missing or non-positive Multiplier counts as 1.
            If dMul <= 0 Then dMul = 1
            ' Price numerator and denominator scale it further only when both are positive:
            ' Multiplier 10 with 1/100 gives 0.1.
            If dNum > 0 And dDen > 0 Then dMul = dMul * dNum / dDen
            Return dMul
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return 1
        End Try
    End Function

#End Region

End Module
