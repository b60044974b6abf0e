' Shared helpers for the mutual fund windows. They store window positions into global position
' structures, step quantity and price controls from arrow keys, fill and format combos, list views
' and grids, and write user actions to the daily activity log. For one client,
' RequestForOrderAndTrade removes that client's order and trade rows from the global datasets,
' then sends a new report request. The module also holds a 13-place character rotation and a
' Base64 codec, keeps order-report colours in step with a default table, trims the working set and
' queues exchange confirmations. Every routine catches its own exceptions and passes them to
' ErrorLog, so callers never see a failure.
Imports Functions
Imports System.Runtime.InteropServices

Module modWindows
#Region "Global Variable"
    Dim m_sCurrentOrderData As Byte()
    Dim m_sCurrentTradeData As Byte()
    Dim m_tempString As String ' This is for to store Order Data for Applet.
    Private m_ClientCode As String
    Private m_RequestFor As RequestFor
    ' for trimming memory
    <DllImport("kernel32.dll", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Private Function SetProcessWorkingSetSize(ByVal procHandle As IntPtr, ByVal min As Integer, ByVal max As Integer) As Boolean
    End Function

    Public g_lNearExpiry As Long = 99
    Public g_lNextExpiry As Long = 99
    Public g_lFarExpiry As Long = 99

    Public g_arrTickerScripCode As New ArrayList
    Public g_arrTickerDetail As New ArrayList

    Public _syncObj As New ArrayList

    ''' <summary>
    ''' Selects between the order book and the trade book; the value is kept in m_RequestFor.
    ''' </summary>
    Public Enum RequestFor
        Order
        Trades

    End Enum

#End Region

    ''' <summary>
    ''' Stores only the position of the order window; its size is never recorded here.
    ''' </summary>
    Public Sub OrderWindowPosition(ByVal LeftPosition As Short, ByVal TopPosition As Short)
        Try
            g_OrderWindowPos.FormName = "OrderWindow"
            g_OrderWindowPos.Left = LeftPosition
            g_OrderWindowPos.Top = TopPosition


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    Public Sub ReportWindowPosition(ByVal LeftPosition As Short, ByVal TopPosition As Short, ByVal Height As Integer, ByVal Width As Integer)
        Try
            g_ReportWin.FormName = "frmReport"
            g_ReportWin.Left = LeftPosition
            g_ReportWin.Top = TopPosition
            ' Height and Width are applied together only when Height is over 100, so a collapsed
            ' or unset height (0, say) keeps the last saved size.
            If Height > 100 Then
                g_ReportWin.Height = Height
                g_ReportWin.Width = Width
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike ReportWindowPosition, size is always stored, even when Height or Width is zero.
    ''' </summary>
    Public Sub GroupExpWindowPosition(ByVal LeftPosition As Short, ByVal TopPosition As Short, ByVal Height As Integer, ByVal Width As Integer)
        Try
            g_GroupExplorWin.FormName = "GroupExplore"
            g_GroupExplorWin.Height = Height
            g_GroupExplorWin.Width = Width
            g_GroupExplorWin.Left = LeftPosition
            g_GroupExplorWin.Top = TopPosition
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Function UserActionLog(ByVal ClassName As String, ByVal FunctionName As String, ByVal sMessage As String) As Boolean
        Try
            Dim sLogMessage As String
            ' A line looks like "dd/MM/yyyy hh:mm:ss : Class,--> Function, --> message" ending in
            ' CRLF; "hh" is a 12-hour clock with no AM/PM marker, so 01:00 and 13:00 print the
            ' same.
            sLogMessage = (Format(GetDate, "dd/MM/yyyy hh:mm:ss") + " : " + ClassName + ",--> " + FunctionName) + ", --> "
            sLogMessage += sMessage & vbCrLf


            MyFileIO.WriteToFile(g_DailyAtivityLow, sLogMessage, False)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' The value is written back unformatted, so "3" becomes "4"; TextToDouble reads the control's
    ''' text as a number.
    ''' </summary>
    Public Sub ChangeQUAVOTRAValueForQty(ByVal KeyCode As Integer, ByRef QUAVOTRACntrol As QUAVOTRA)
        Try
            ' Down stops at 1, so 2 becomes 1 and 1 stays 1.
            If KeyCode = Keys.Up Then
                QUAVOTRACntrol.Text = TextToDouble(QUAVOTRACntrol.Text) + 1
            ElseIf KeyCode = Keys.Down Then
                If TextToDouble(QUAVOTRACntrol.Text) - 1 > 0 Then
                    QUAVOTRACntrol.Text = TextToDouble(QUAVOTRACntrol.Text) - 1
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Steps by 0.05 and always writes two decimals, so "10" and Up gives "10.05". Down is refused
    ''' when the result would not be above zero, so "0.05" stays "0.05".
    ''' </summary>
    Public Sub ChangeQUAVOTRAValueForPrice(ByVal KeyCode As Integer, ByRef QUAVOTRACntrol As QUAVOTRA)
        Try
            If KeyCode = Keys.Up Then
                QUAVOTRACntrol.Text = Format(TextToDouble(QUAVOTRACntrol.Text) + 0.05, "#0.00")
            ElseIf KeyCode = Keys.Down Then
                If TextToDouble(QUAVOTRACntrol.Text) - 0.05 > 0 Then
                    QUAVOTRACntrol.Text = Format(TextToDouble(QUAVOTRACntrol.Text) - 0.05, "#0.00")
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds "All" and then ten status strings, 11 items in all. The combo is not cleared first, so
    ''' a second call adds every entry again.
    ''' </summary>
    Public Sub FillOrderStatus(ByRef cmbCombo As ComboBox)
        Try
            cmbCombo.Items.Add("All")
            cmbCombo.Items.Add(OrdStatusSent25p)
            cmbCombo.Items.Add(OrdStatusRejBy5p)
            cmbCombo.Items.Add(OrdStatusPrepforExch)
            cmbCombo.Items.Add(OrdStatusSentToExch)
            cmbCombo.Items.Add(OrdStatusRejByExch)
            cmbCombo.Items.Add(OrdStatusConfByExch)
            cmbCombo.Items.Add(OrdStatusPartlyExec)
            cmbCombo.Items.Add(OrdStatusExec)
            cmbCombo.Items.Add(OrdStatusCanceled)
            cmbCombo.Items.Add(OrdStatusFrozen)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' sColumnName is a comma-separated list of column keys; each named column is right-aligned.
    ''' </summary>
    Public Sub ListViewAlinment(ByRef oListView As ListView, ByVal sColumnName As String)
        Try
            Dim lIndex As Short = 0
            Dim sSplit As String()
            Dim oColumeIndex As New ArrayList
            sSplit = Split(sColumnName, ",")
            Dim lCount As Short = CShort(sSplit.GetUpperBound(0))
            For lIndex = 0 To lCount
                With oListView
                    ' Columns.Item(key) gives Nothing for an unknown key, and reading .Index then
                    ' throws. The catch ends the loop, so names after a missing one stay
                    ' unaligned. Names are not trimmed, so "A, B" looks up " B".
                    If .Columns.Item(sSplit(lIndex)).Index >= 0 Then
                        .Columns.Item(.Columns.Item(sSplit(lIndex)).Index).TextAlign = System.Windows.Forms.HorizontalAlignment.Right
                    End If
                End With
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The result depends on CurrentOrderStatus alone. It is True for the seven listed statuses,
    ''' compared exactly and case-sensitively, and False for every other status,
    ''' prepared-for-exchange included.
    ''' </summary>
    Public Function CheckValidModifyOrCancelOrder(ByVal Status As OrderChangeStatus, _
                            ByVal CurrentOrderStatus As String, _
                            ByVal sScripCategory As String) As Boolean
        Try
            If CurrentOrderStatus = OrdStatusConfByExch Or CurrentOrderStatus = OrdStatusPartlyExec Or CurrentOrderStatus = "Modified" Or CurrentOrderStatus = "Placed" Or CurrentOrderStatus = OrdStatusSLTriggred Or CurrentOrderStatus = OrdStatusAHPlaced Or CurrentOrderStatus = OrdStatusAHModified Then
                Return True
            ElseIf CurrentOrderStatus = OrdStatusPrepforExch And (Status = OrderChangeStatus.Modify Or Status = OrderChangeStatus.Cancel) Then
                Return False
            Else
                Return False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Removes the client's cached orders and trades, refreshes the report form, asks for the order
    ''' and trade report again, and then blocks the calling thread for half a second.
    ''' </summary>
    Public Sub RequestForOrderAndTrade(ByVal sClientCode As String, Optional ByVal bIsBulkRequest As Boolean = False)
        Try
            ' The inner Try lets a failure while removing rows be logged without stopping the new
            ' report request below.
            Try
                Dim strFilter As String
                Dim rows() As DataRow
                Dim i As Integer

                ' The client code is put inside single quotes in a DataTable filter expression, so
                ' it must not itself contain a quote.
                strFilter = "ClientCode='" & sClientCode & "'"

                ' The rows are first gathered through GetDataRow and then removed one by one, so
                ' no row is removed while the table is being searched.
                rows = GetDataRow(g_DSOrderHistory, strFilter)
                For i = 0 To rows.GetUpperBound(0)
                    g_DSOrderHistory.Tables(0).Rows.Remove(rows(i))
                Next

                ' Empties the array before it is reused for the trades table.
                ReDim rows(-1)
                rows = GetDataRow(g_DSTradesEquity, strFilter)
                For i = 0 To rows.GetUpperBound(0)
                    g_DSTradesEquity.Tables(0).Rows.Remove(rows(i))
                Next

            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
            End Try

            ' Removing Records for which bad day Sent to Reports.
            If Not fReports Is Nothing Then fReports.RefreshSelTab(-1)

            ' Called after the rows are removed and the report tab is refreshed, so old rows do
            ' not stay on screen next to the newly requested ones.
            SendOrderOrTradeReportReq(1, sClientCode)
            Application.DoEvents()

            ' Sleep blocks the calling thread, the UI thread when called from a form; DoEvents
            ' just before it lets pending window messages run first.
            System.Threading.Thread.Sleep(500)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The grid is set up for code-driven display. Users cannot edit, add, delete or resize rows,
    ''' and no row headers show.
    ''' </summary>
    Public Sub GridSetting(ByRef Grid As DataGridView)
        Try

            Grid.RowCount = 1
            Grid.ColumnCount = 0
            Grid.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.[False]
            Grid.DefaultCellStyle.WrapMode = DataGridViewTriState.[False]
            Grid.ColumnHeadersDefaultCellStyle.BackColor = Color.DarkRed
            Grid.ColumnHeadersDefaultCellStyle.ForeColor = Color.White
            Grid.EditMode = DataGridViewEditMode.EditProgrammatically
            Grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.[None]
            Grid.AllowUserToAddRows = False
            Grid.AllowUserToDeleteRows = False
            Grid.AllowUserToResizeRows = False
            Grid.RowHeadersVisible = False
            ' Anchored on all four sides and placed 30 pixels from the top of its parent, so it
            ' stretches with the parent and leaves a 30-pixel band above.
            Grid.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top Or AnchorStyles.Bottom
            Grid.RowTemplate.Height = 16
            Grid.Left = 0
            Grid.Top = 30
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces each letter or digit with the one 13 places further on in a 62-character map (A–Z,
    ''' a–z, 0–9) and passes every other character through unchanged. DecodeURL undoes it.
    ''' </summary>
    Public Function EncodeURL(ByVal sIn As String) As String
        Dim LibID As String = ""
        Dim i As Integer
        Dim k As Integer
        Dim CharMap As String = ""
        For i = 0 To 25
            CharMap = CharMap & Chr(65 + i) ' Capital
        Next
        For i = 0 To 25
            CharMap = CharMap & Chr(97 + i) ' Lowercase
        Next
        For i = 0 To 9
            CharMap = CharMap & i ' Digits

        Next
        Dim CharMap64 As String
        ' CharMap64 is CharMap rotated left by 13. Position 1 then holds 'N', so 'A' maps to 'N',
        ' 'Z' (26) to 'm', 'a' (27) to 'n', and '0' (53) wraps round to 'D'.
        CharMap64 = Mid(CharMap, 14, Len(CharMap) - 13) + CharMap.Substring(0, 13)
        k = Len(sIn)
        For i = 1 To k
            Dim SrcChar As Integer
            ' InStr is 1-based and returns 0 when the character is not in the map, which the next
            ' test uses to copy the character unchanged.
            SrcChar = InStr(CharMap, Mid(sIn, i, 1))
            If SrcChar = 0 Then
                LibID = LibID & Mid(sIn, i, 1)
            Else
                LibID = LibID & Mid(CharMap64, SrcChar, 1)
            End If
        Next
        Return LibID
    End Function

    ''' <summary>
    ''' Looks each character up in the rotated map and returns the character at that position in the
    ''' plain map, so 'N' gives 'A' and 'D' gives '0'.
    ''' </summary>
    Public Function DecodeURL(ByVal sIn) As String
        Dim LibID As String = ""
        Dim i As Integer
        Dim k As Integer
        Dim CharMap As String = ""

        For i = 0 To 25
            CharMap = CharMap & Chr(65 + i) ' Capital
        Next
        For i = 0 To 25
            CharMap = CharMap & Chr(97 + i) ' Lowercase
        Next
        For i = 0 To 9
            CharMap = CharMap & i ' Digits

        Next
        Dim CharMap64 As String
        CharMap64 = Mid(CharMap, 14, Len(CharMap) - 13) + CharMap.Substring(0, 13)
        k = Len(sIn)
        For i = 1 To k
            Dim SrcChar As Integer
            SrcChar = InStr(CharMap64, Mid(sIn, i, 1))

            If SrcChar = 0 Then
                LibID = LibID & Mid(sIn, i, 1)
            Else
                LibID = LibID & Mid(CharMap, SrcChar, 1)
            End If
        Next
        Return LibID
    End Function

    ''' <summary>
    ''' Decodes standard Base64 letters four at a time into three characters, for example "TWFu" to
    ''' "Man". It expects unpadded input such as Encode64 produces. Empty input leaves LibID unset,
    ''' so Nothing is returned.
    ''' </summary>
    Public Function Decode64(ByVal Mapped64) As String
        Dim LibID As String
        Try
            Dim i, Blob As Object
            ' Handles only the whole groups of four. After the loop, i points at the first
            ' leftover character, which the Select below reads.
            For i = 1 To (Len(Mapped64) \ 4) * 4 Step 4
                Blob = (InStr(1, ("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/"), Mid(Mapped64, i, 1)) - 1) * &H40000 + (InStr(1, ("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/"), Mid(Mapped64, i + 1, 1)) - 1) * &H1000 + (InStr(1, ("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/"), Mid(Mapped64, i + 2, 1)) - 1) * &H40 + (InStr(1, ("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/"), Mid(Mapped64, i + 3, 1)) - 1)
                ' Each letter is worth 0 to 63, and four of them make a 24-bit value: 19, 22, 5
                ' and 46 give 0x4D616E, which splits into 0x4D, 0x61 and 0x6E, that is "M", "a"
                ' and "n".
                LibID = LibID & Chr(Blob \ &H10000) & Chr((Blob And &HFF00) \ &H100) & Chr(Blob And &HFF)

            Next

            ' One leftover letter yields one character. Two or three leftover letters yield up to
            ' one or two, with a trailing zero byte left out.
            Select Case Len(Mapped64) Mod 4
                Case 1
                    Blob = (InStr(1, ("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/"), Mid(Mapped64, i, 1)) - 1) * &H40000
                    LibID = LibID & Chr(Blob \ &H10000)
                Case 2
                    Blob = (InStr(1, ("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/"), Mid(Mapped64, i, 1)) - 1) * &H40000 + (InStr(1, ("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/"), Mid(Mapped64, i + 1, 1)) - 1) * &H1000
                    LibID = LibID & Chr(Blob \ &H10000) & IIf((Blob And &HFF00) \ &H100 > 0, Chr((Blob And &HFF00) \ &H100), "")
                Case 3
                    Blob = (InStr(1, ("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/"), Mid(Mapped64, i, 1)) - 1) * &H40000 + (InStr(1, ("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/"), Mid(Mapped64, i + 1, 1)) - 1) * &H1000 + (InStr(1, ("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/"), Mid(Mapped64, i + 2, 1)) - 1) * &H40
                    LibID = LibID & Chr(Blob \ &H10000) & Chr((Blob And &HFF00) \ &H100) & IIf((Blob And &HFF) > 0, Chr(Blob And &HFF), "")
            End Select
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return LibID
    End Function
    ''' <summary>
    ''' Encodes text as standard Base64 three characters at a time, with no '=' padding, so "Ma"
    ''' becomes "TWE". Empty text leaves the function result unset, so Nothing is returned.
    ''' </summary>
    Public Function Encode64(ByVal Text As String) As String
        Try
            Dim i, Blob As Object

            For i = 1 To (Len(Text) \ 3) * 3 Step 3
                ' Packs three character codes into 24 bits; "Man" gives 0x4D616E, which splits
                ' into four 6-bit indexes, 19, 22, 5 and 46, that is "TWFu".
                Blob = Asc(Mid(Text, i, 1)) * &H10000 + Asc(Mid(Text, i + 1, 1)) * &H100L + Asc(Mid(Text, i + 2, 1))
                Encode64 = Encode64 & Mid(("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/"), (Blob \ &H40000) + 1, 1) & Mid(("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/"), ((Blob And &H3F000) \ &H1000) + 1, 1) & Mid(("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/"), ((Blob And &HFC0) \ &H40) + 1, 1) & Mid(("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/"), (Blob And &H3F) + 1, 1)
            Next

            ' i is now just past the last full group. One leftover character gives two output
            ' letters and two leftover give three.
            Select Case Len(Text) Mod 3
                Case 1

                    Blob = Asc(Mid(Text, i, 1)) * &H10000
                    Encode64 = Encode64 & Mid(("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/"), (Blob \ &H40000) + 1, 1) & Mid(("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/"), ((Blob And &H3F000) \ &H1000) + 1, 1)
                Case 2
                    Blob = Asc(Mid(Text, i, 1)) * &H10000 + Asc(Mid(Text, i + 1, 1)) * &H100L
                    Encode64 = Encode64 & Mid(("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/"), (Blob \ &H40000) + 1, 1) & Mid(("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/"), ((Blob And &H3F000) \ &H1000) + 1, 1) & Mid(("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/"), ((Blob And &HFC0) \ &H40) + 1, 1)

            End Select
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Builds the default order-report colours as two parallel arrays, RowStatus(i) and
    ''' RowColor(i), with 12 entries indexed 0 to 11. Statuses are uppercased so that lookups match
    ''' regardless of the case they were stored in.
    ''' </summary>
    Public Function DefultSettingForOrdRepColor() As OrdReportColorSetting
        Dim oOrderReportSetting As New OrdReportColorSetting
        Try

            ReDim oOrderReportSetting.RowStatus(11)
            ReDim oOrderReportSetting.RowColor(11)

            oOrderReportSetting.RowStatus(0) = OrdStatusSent25p.ToUpper
            oOrderReportSetting.RowStatus(1) = OrdStatusRecvBy5p.ToUpper
            oOrderReportSetting.RowStatus(2) = OrdStatusRejBy5p.ToUpper
            oOrderReportSetting.RowStatus(3) = OrdStatusPrepforExch.ToUpper
            oOrderReportSetting.RowStatus(4) = OrdStatusSentToExch.ToUpper
            oOrderReportSetting.RowStatus(5) = OrdStatusRejByExch.ToUpper
            ' A status confirmed by the exchange is split into "B" and "S" variants, shown in blue
            ' and red.
            oOrderReportSetting.RowStatus(6) = (OrdStatusConfByExch & "B").ToUpper
            oOrderReportSetting.RowStatus(7) = (OrdStatusConfByExch & "S").ToUpper
            oOrderReportSetting.RowStatus(8) = OrdStatusExec.ToUpper
            oOrderReportSetting.RowStatus(9) = OrdStatusCanceled.ToUpper
            oOrderReportSetting.RowStatus(10) = OrdStatusFrozen.ToUpper
            oOrderReportSetting.RowStatus(11) = OrdStatusAHCancelled.ToUpper


            oOrderReportSetting.RowColor(0) = System.Drawing.Color.Chocolate
            oOrderReportSetting.RowColor(1) = System.Drawing.Color.Pink
            oOrderReportSetting.RowColor(2) = System.Drawing.Color.DarkOliveGreen
            oOrderReportSetting.RowColor(3) = System.Drawing.Color.Orchid
            oOrderReportSetting.RowColor(4) = System.Drawing.Color.Olive
            oOrderReportSetting.RowColor(5) = System.Drawing.Color.DarkKhaki
            oOrderReportSetting.RowColor(6) = System.Drawing.Color.Blue
            oOrderReportSetting.RowColor(7) = System.Drawing.Color.Red
            oOrderReportSetting.RowColor(8) = System.Drawing.Color.Peru
            oOrderReportSetting.RowColor(9) = System.Drawing.Color.CadetBlue
            oOrderReportSetting.RowColor(10) = System.Drawing.Color.DarkSlateGray
            oOrderReportSetting.RowColor(11) = System.Drawing.Color.CadetBlue
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return oOrderReportSetting
    End Function

    ''' <summary>
    ''' Brings a saved colour setting in line with the defaults. Missing default statuses are
    ''' appended with their default colours, and saved statuses that are not in the defaults are
    ''' removed, while each RowColor stays paired with its RowStatus.
    ''' </summary>
    Public Sub UpdateOrderColorSetting(ByRef p_oOrderColor As OrdReportColorSetting)
        Dim oColorSettingByDefault As New OrdReportColorSetting
        Try

            oColorSettingByDefault = DefultSettingForOrdRepColor()
            Dim i As Integer
            Dim NewItem As Boolean
            For i = 0 To oColorSettingByDefault.RowStatus.GetUpperBound(0)
                ' The comparison is exact, so a saved status in another case counts as missing and
                ' is appended.
                If Array.IndexOf(p_oOrderColor.RowStatus, oColorSettingByDefault.RowStatus(i)) < 0 Then
                    NewItem = True
                    ReDim Preserve p_oOrderColor.RowStatus(p_oOrderColor.RowStatus.GetUpperBound(0) + 1)
                    ReDim Preserve p_oOrderColor.RowColor(p_oOrderColor.RowColor.GetUpperBound(0) + 1)
                    p_oOrderColor.RowStatus(p_oOrderColor.RowStatus.GetUpperBound(0)) = oColorSettingByDefault.RowStatus(i)
                    p_oOrderColor.RowColor(p_oOrderColor.RowColor.GetUpperBound(0)) = oColorSettingByDefault.RowColor(i)
                End If
            Next


            ' For Deleting item
            If NewItem Or p_oOrderColor.RowStatus.GetUpperBound(0) <> oColorSettingByDefault.RowStatus.GetUpperBound(0) Then
                Dim j As Integer
                Dim DeleteItem As Short
                ' Walks backward so that shifting the entries above i down never moves an entry
                ' that has not been checked yet. Example: [A, X, Y] with X and Y obsolete gives
                ' [A, Y, Y] after the shifts, and trimming two entries leaves [A].
                For i = p_oOrderColor.RowStatus.GetUpperBound(0) To 0 Step -1
                    If Array.IndexOf(oColorSettingByDefault.RowStatus, p_oOrderColor.RowStatus(i)) < 0 Then
                        DeleteItem += 1
                        For j = i + 1 To p_oOrderColor.RowStatus.GetUpperBound(0)
                            ' Row Status
                            p_oOrderColor.RowColor(j - 1) = p_oOrderColor.RowColor(j)
                            p_oOrderColor.RowStatus(j - 1) = p_oOrderColor.RowStatus(j)
                        Next
                    End If
                Next

                ' Both arrays are shrunk by the same count, so they keep the same length.
                If DeleteItem > 0 Then
                    ReDim Preserve p_oOrderColor.RowColor(p_oOrderColor.RowColor.GetUpperBound(0) - DeleteItem)
                    ReDim Preserve p_oOrderColor.RowStatus(p_oOrderColor.RowStatus.GetUpperBound(0) - DeleteItem)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Passing -1 for both sizes asks Windows to trim the process working set as far as it can; the
    ''' returned flag is not checked.
    ''' </summary>
    Public Sub ProcessWorkingSetSize()
        Try
            Dim ret As Boolean
            ret = SetProcessWorkingSetSize(Process.GetCurrentProcess.Handle, -1, -1)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' The broker order ID and its data are appended to two parallel lists, so entry n of the index
    ''' list belongs to entry n of the data list.
    ''' </summary>
    Public Sub Add_ExchConfirmation(ByVal sBrokerOrderID As String, ByVal sData As String)
        Try
            ' Both appends happen under one lock on the index list, so any reader that locks the
            ' same list always sees the two lists the same length.
            SyncLock g_arrExchConfirmation_Index
                g_arrExchConfirmation_Index.Add(sBrokerOrderID)
                g_arrExchConfirmation_Data.Add(sData)
            End SyncLock
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing while the report form is not open. A start request takes priority over
    ''' bIsOrderBook.
    ''' </summary>
    Public Sub CloseWaitSignForOdinBooks(ByVal bIsOrderBook As Boolean, _
                               ByVal bIsStartWaitSign As Boolean)
        Try
            If Not fReports Is Nothing Then
                If bIsStartWaitSign Then
                    fReports.WaitSignForOrderTrade = frmMFReport.WaitSignCloseStatus.Start
                Else
                    If bIsOrderBook Then
                        fReports.WaitSignForOrderTrade = frmMFReport.WaitSignCloseStatus.CloseForOrder
                    Else
                        ' The trade-book path sets the property twice in a row, so its final value
                        ' is CloseForNetPosition.
                        fReports.WaitSignForOrderTrade = frmMFReport.WaitSignCloseStatus.CloseForTrade
                        fReports.WaitSignForOrderTrade = frmMFReport.WaitSignCloseStatus.CloseForNetPosition
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Module
