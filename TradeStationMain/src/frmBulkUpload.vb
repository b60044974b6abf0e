' Lets a user place many orders in one go, either from a comma-separated text file or from rows
' typed into the editable DGView grid. Load asks the web service for an order limit, keeps it in
' m_BulkOrderCnt and adds that many blank rows to DGView; preview later rejects files with more
' entries than that limit unless the client type is 15. The file path runs btnBrowse_Click, then
' btnPreview_Click (which calls IsValidFile and fills GridView), then btnSend_Click, which reads
' the file again and passes each line to modWindows.BulkUploadOrder. The grid path checks cells in
' DGView_CellEndEdit and joins rows into the same comma format in btnSave_Click or
' btnCreateNSend_Click, the latter also sending them. Both send paths append sent and failed lines
' to timestamped files under the Logs folder of the startup path, and closing the form clears the
' shared g_AliasCode flag.
Imports Functions
Public Class frmBulkUpload
    ''' <summary>
    ''' Starts at -1 and keeps that value when Load assigns nothing, which happens for a role that
    ''' is neither Dealer nor Client outside client type 15. Preview treats a negative value as
    ''' having no rights to the facility; otherwise the value is both the number of blank rows put
    ''' in DGView and the largest entry count a file may hold.
    ''' </summary>
    Dim m_BulkOrderCnt As Int32 = -1

    ''' <summary>
    ''' Clears the shared g_AliasCode flag so the alias columns start hidden at the next Load unless
    ''' the flag is set True again before it runs; an exception here is only written to the error
    ''' log.
    ''' </summary>
    Private Sub frmBulkUpload_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Try
            g_AliasCode = False
            Me.Close()
            Me.Dispose()
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Closing also clears g_AliasCode and then disposes the form, so a closed instance can't be
    ''' shown again and a new frmBulkUpload must be created for the next use.
    ''' </summary>
    Private Sub frmBulkUpload_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            g_AliasCode = False
            Me.Dispose()
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Sets up the form: checks the server, shows or hides the alias columns, writes the
    ''' file-format instructions and shapes DGView by client type and role. Everything after the
    ''' server check shares one Try, so the first failing step skips all later setup and is only
    ''' logged.
    ''' </summary>
    Private Sub frmBulkUpload_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Kept in its own Try so a failed server check is logged while the grid setup below
            ' still runs.
            Call WebSerMethod.CheckServer()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Try
            ' Alias columns in both grids show only when g_AliasCode is set and the client type is
            ' 15; in every other case the flag is forced False, so later code reading it sees the
            ' same state as the grids. For example, g_AliasCode True with client type 3 ends with
            ' the flag False and both alias columns hidden.
            If g_AliasCode = True And GlobalParam.iClientType = 15 Then
                DGView.Columns("Alias_Code").Visible = True
                GridView.Columns("AliasCode").Visible = True
            Else
                g_AliasCode = False
                DGView.Columns("Alias_Code").Visible = False
                GridView.Columns("AliasCode").Visible = False
            End If
            Dim iRow As Int16
            Dim objCodeColumn As New DataGridViewTextBoxColumn
            Dim iCnt As Integer
            Dim fntText As New Font("Arial", 9, FontStyle.Regular)

            ' The instructions describe the ten comma-separated fields that IsValidFile and
            ' btnSend_Click expect. Each sample line ends in a comma, which makes it split into
            ' eleven fields with an empty last one; both methods accept that as the eleven-field
            ' form with an empty alias.
            RTBInstr.Text = "1) File should be created with NO HEADERS FOR THE COLUMNS" + vbCrLf + _
            "2) All Parameters in File have to be in Capital Letters, but column values will be comma separated," + vbCrLf + _
            "3) File has to be a text File (i.e. FileName.txt) " + vbCrLf + _
            "4) File format should be as shown below:" + vbCrLf + _
            "   Clientcode,B/S,ScripCode (Token),Quantity,Exch, ExchType, Rate,Disclosed Quantity,Stop Loss   Rate,IOC," + vbCrLf + _
            "" + vbCrLf + _
            "  For Example:" + vbCrLf + _
            "  CLIENTID,B,8954,1,N,C,18,0,0,0,         (Buy Order with no Stop Loss)" + vbCrLf + _
            "  CLIENTID,S,8954,5,N,C,18,0,0,0,         (Sell Order with no Stop Loss)"

            RTBInstr.BackColor = Color.White
            RTBInstr.ForeColor = System.Drawing.Color.Black
            RTBInstr.Font = fntText


            btnCreateNSend.Enabled = True

            ' For client type 15 the row count comes from BulkOrderCount(5) instead of the user's
            ' own client type, and column 0 is swapped for a plain editable text column, so any
            ' client code may be typed; DGView_CellEndEdit still limits it to ten letters or
            ' digits.
            If GlobalParam.iClientType = 15 Then
                m_BulkOrderCnt = WebSerMethod.BulkOrderCount(5)
                ' Rows.Add with a count adds that many empty rows. A count below 1 makes the grid
                ' throw, and the Catch at the end of Load then skips the rest of the setup,
                ' including the label and sort settings.
                DGView.Rows.Add(m_BulkOrderCnt)
                With DGView
                    .Columns(0).Frozen = False
                    ' Removing the designer's column 0 and inserting objCodeColumn at the same
                    ' index keeps every index-based check in this form, which treats column 0 as
                    ' the client code, pointing at the new column.
                    .Columns.RemoveAt(0)
                    .Columns.Insert(0, objCodeColumn)

                    .Columns(0).Frozen = False
                    .Columns(0).Name = "Clienttype"
                    .Columns(0).HeaderText = "Client Code*"
                    .Columns(0).ToolTipText = "Client Code"
                    .Columns(0).Width = 80
                End With
            Else
                ' Dealers keep the designer's column 0 and get the ClintID drop-down filled from
                ' CTCLClientList, showing ten entries at a time.
                If GlobalParam.UserRole = Module1.UserRole.Dealer Then
                    m_BulkOrderCnt = WebSerMethod.BulkOrderCount(GlobalParam.iClientType)
                    DGView.Rows.Add(m_BulkOrderCnt)

                    Me.ClintID.MaxDropDownItems = 10
                    Me.ClintID.Items.AddRange(Module1.CTCLClientList.ToArray)
                ElseIf GlobalParam.UserRole = Module1.UserRole.Client Then
                    m_BulkOrderCnt = WebSerMethod.BulkOrderCount(GlobalParam.iClientType)
                    DGView.Rows.Add(m_BulkOrderCnt)

                    With DGView
                        .Columns.RemoveAt(0)
                        .Columns.Insert(0, objCodeColumn)

                        .Columns(0).Name = "Clienttype"
                        .Columns(0).HeaderText = "Client Code*"
                        .Columns(0).ToolTipText = "Client Code"
                        .Columns(0).Width = 80
                        For iRow = 0 To m_BulkOrderCnt - 1
                            DGView.Rows(iRow).Cells(0).Value = g_ClientCode
                        Next
                        .Columns(0).ReadOnly = True
                    End With
                End If
            End If

            ' Reports the grid's actual row count after the adds above rather than m_BulkOrderCnt
            ' itself.
            Label1.Text = "Total Orders can be placed at once: " & DGView.Rows.Count
            DGView.Focus()


            ' Indexes GridView with DGView's column indexes, so GridView must have at least as
            ' many columns as DGView; otherwise the indexer throws and the Catch below skips the
            ' scrip column colouring and the action log.
            For iCnt = 0 To DGView.ColumnCount - 1
                DGView.Columns(iCnt).SortMode = DataGridViewColumnSortMode.NotSortable
                GridView.Columns(iCnt).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            ' Colours the scrip code column, whose cells Add_Scrip_AddScrips fills from the picker
            ' opened by DGView_CellClick.
            Me.ScripCD.DefaultCellStyle.BackColor = Color.DarkRed
            Me.ScripCD.DefaultCellStyle.ForeColor = Color.White

            Call modWindows.UserActionLog("frmBulkUpload", "frmBulkUpload_Load", "")

        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Lets the user choose a .txt file and resets the error and sent counters. Picking a file
    ''' enables Preview and clears any earlier preview; Send stays disabled until btnPreview_Click
    ''' finishes and re-enables it through EnableDisableControls.
    ''' </summary>
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Try
            Call modWindows.UserActionLog("frmBulkUpload", "btnBrowse_Click", "")

            ofdOpen1.ValidateNames = True
            ' Clearing FileName first means a cancelled dialog reads back as an empty string,
            ' which sends control to the Else branch instead of reusing the last path.
            ofdOpen1.FileName = ""
            lblErrorCount.Text = "Error(s) in File: 0"
            lblCount.Text = "0"
            ofdOpen1.Filter = "Text File (*.txt)|*.txt"
            ofdOpen1.ShowDialog()
            If ofdOpen1.FileName <> "" Then
                ' Setting the path also fires txtFileLocation_TextChanged, which logs it and
                ' enables Preview.
                txtFileLocation.Text = ofdOpen1.FileName
                Call modWindows.UserActionLog("frmBulkUpload", "btnBrowse_Click", ofdOpen1.FileName)
                btnPreview.Enabled = True
                GridView.Rows.Clear()
                btnSend.Enabled = False
            Else
                ' Clearing the path fires txtFileLocation_TextChanged, which disables Preview.
                txtFileLocation.Text = ""
                GridView.Rows.Clear()
                btnSend.Enabled = False
            End If
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Switches the file-upload controls together so a long read or send can't be restarted while
    ''' it runs. DGView, btnCreateNSend and btnSave are not touched here; the send methods lock and
    ''' unlock those themselves.
    ''' </summary>
    Private Sub EnableDisableControls(ByVal Status As Boolean)
        Try
            btnBrowse.Enabled = Status
            btnClose.Enabled = Status
            btnPreview.Enabled = Status
            txtFileLocation.Enabled = Status
            btnSend.Enabled = Status
            GridView.Enabled = Status
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the whole chosen file, validates it with IsValidFile, applies the order limit and
    ''' copies each non-blank line into GridView, one field per cell. On success it restores the
    ''' controls, which enables Send, and disables Preview until the path changes.
    ''' </summary>
    Private Sub btnPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        Dim objReader As IO.StreamReader
        Dim sAllOrders As String = ""
        Try
            Call modWindows.UserActionLog("frmBulkUpload", "btnPreview_Click", "")

            GridView.Rows.Clear()

            EnableDisableControls(False)

            lblOrdCount.Text = ""
            Me.Cursor = Cursors.WaitCursor
            ' A Nothing reader ends the preview with controls restored, Send and Preview disabled
            ' and the path cleared; Exit Try jumps to the cursor reset after End Try.
            objReader = MyFileIO.ReadFile(Trim(txtFileLocation.Text))
            Call modWindows.UserActionLog("frmBulkUpload", "btnPreview_Click", txtFileLocation.Text)
            If objReader Is Nothing Then
                EnableDisableControls(True)
                Me.Cursor = Cursors.Default
                btnPreview.Enabled = False
                txtFileLocation.Text = ""

                btnSend.Enabled = False


                Exit Try
            End If
            ' The whole text is read here, but btnSend_Click opens the file again and sends what
            ' is on disk at that time, not what GridView shows.
            sAllOrders = objReader.ReadToEnd()

            ' On a rule failure IsValidFile has already run ReturnFalse, which re-enabled the file
            ' controls, disabled Send and Preview and cleared the path, so only the message,
            ' cursor and reader remain to handle here.
            If IsValidFile(sAllOrders) = False Then
                MsgBox("This is not a valid file format!", MsgBoxStyle.Critical, "Trade Station")
                Call modWindows.UserActionLog("frmBulkUpload", "btnPreview_Click", "msg shown, This is not a valid file format!")
                Me.Cursor = Cursors.Default
                objReader.Close()
                Exit Sub
            End If

            If Not sAllOrders Is Nothing Then
                Try
                    Dim line() As String
                    Dim sample() As String
                    Dim iCnt As Integer
                    Dim jj As Integer
                    ' Every CRLF-separated entry counts toward the limit, blank ones inside the
                    ' file included, but trailing line breaks are dropped first. Five orders that
                    ' each end in CRLF split into 5 entries.
                    line = Split(sAllOrders.TrimEnd(ControlChars.Cr, ControlChars.Lf), vbCrLf)

                    'TO CHECK NO OF ORDERS FOR CLIENT'S BULK UPLOAD
                    If line.Length > m_BulkOrderCnt And Not GlobalParam.iClientType = 15 Then
                        ' Splitting even an empty text yields one entry, so a negative limit
                        ' always lands in this branch for client types other than 15. It is
                        ' reported as missing rights and the form closes, which through
                        ' FormClosing also disposes it.
                        If m_BulkOrderCnt < 0 Then
                            MsgBox("You dont have rights to use this facility.", MsgBoxStyle.Critical, "Trader Station")
                            Call modWindows.UserActionLog("frmBulkUpload", "btnPreview_Click", "msg shown, You dont have rights to use this facility.")
                            txtFileLocation.Text = ""
                            Me.Close()
                            objReader.Close()
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If
                        ' Example: with a limit of 25 and a file of 30 entries the message reads
                        ' "You can upload only 25 orders ... There are 30 orders in your File";
                        ' the path is cleared and Preview disabled, so the user has to browse
                        ' again.
                        MsgBox("You can upload only " & m_BulkOrderCnt & " orders using single file." & vbCrLf & "There are " & line.Length & " orders in your File.", MsgBoxStyle.Information, "Trade Station")
                        Call modWindows.UserActionLog("frmBulkUpload", "btnPreview_Click", "msg shown, You can upload only " & m_BulkOrderCnt & " orders using single file.")
                        txtFileLocation.Text = ""
                        btnBrowse.Enabled = True
                        btnPreview.Enabled = False
                        btnSend.Enabled = False
                        btnClose.Enabled = True
                        objReader.Close()
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                    ' Sizes GridView to one row per entry, blank ones included, and to eleven
                    ' columns so the optional alias field fits. Blank entries remove a row at
                    ' their own index while filled rows are written at iRowCntr: for "A", "", "B"
                    ' the grid starts with 3 rows, row 1 is removed at the blank, and "B" fills
                    ' what is now row 1, leaving 2 rows.
                    GridView.RowCount = line.Length
                    GridView.ColumnCount = 11
                    Dim iRowCntr As Integer = 0
                    For iCnt = 0 To line.Length - 1

                        If Not line(iCnt).Trim = "" Then
                            sample = Split(line(iCnt), ",")
                            ' For the Client role the first field, trimmed and upper-cased, must
                            ' equal g_ClientCode; the first mismatch clears GridView and ends the
                            ' preview, with ReturnFalse called only for its control reset.
                            If GlobalParam.UserRole = Module1.UserRole.Client Then
                                If Not Trim(sample(0).ToUpper) = g_ClientCode Then
                                    Me.GridView.Rows.Clear()
                                    MsgBox("Kindly check the file parameters again, contains invalid Client code.", MsgBoxStyle.Critical, "Trade Station")
                                    Call modWindows.UserActionLog("frmBulkUpload", "btnPreview_Click", "msg shown, Kindly check the file parameters again, contains invalid Client code.")
                                    Me.Cursor = Cursors.Default
                                    objReader.Close()
                                    ReturnFalse()
                                    Exit Sub
                                End If
                            End If

                            ' IsValidFile has already limited each non-blank line to 10 or 11
                            ' fields, so jj stays within the eleven columns set above.
                            For jj = 0 To UBound(sample)
                                GridView.Rows(iRowCntr).Cells(jj).Value = sample(jj)
                            Next
                            iRowCntr += 1
                        Else
                            If GridView.RowCount > iCnt Then
                                GridView.Rows.RemoveAt(iCnt)
                            End If
                        End If
                        ' Pumps window messages so each filled row repaints while the file
                        ' controls are disabled.
                        System.Windows.Forms.Application.DoEvents()
                    Next

                    ' Counts filled rows only, so blank lines inside the file are left out of the
                    ' total.
                    lblOrdCount.Text = "Total orders : " & iRowCntr
                    Call modWindows.UserActionLog("frmBulkUpload", "btnPreview_Click", "Total orders : " & iRowCntr)

                Catch ex As Exception
                    ' An error while filling is logged and the method falls through to the same
                    ' reader close and control restore as a success, keeping whatever rows were
                    ' filled.
                    ErrorLog(ex.StackTrace, ex.ToString)
                    Me.Cursor = Cursors.Default
                End Try

            End If
            objReader.Close()
            EnableDisableControls(True)

            btnPreview.Enabled = False
            GridView.Focus()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' Closes the reader if one was opened and restores the controls, leaving Preview
            ' disabled.
            btnPreview.Enabled = True
            Call ErrorLog(ex.StackTrace, ex.ToString)
            If Not objReader Is Nothing Then
                objReader.Close()
            End If
            EnableDisableControls(True)
            btnPreview.Enabled = False

        End Try
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Checks every non-blank CRLF-separated line of the file text and stops at the first line that
    ''' breaks a rule, returning False through ReturnFalse, which also resets the form's file
    ''' controls. A line needs 10 or 11 comma-separated fields: client code up to ten letters or
    ''' digits, token, quantity and disclosed quantity of digits only, exchange and exchange type of
    ''' letters only, rate and stop loss numeric without a minus sign, IOC empty, 0 or 1, and an
    ''' eleventh field that is empty unless the client type is 15. Empty fields pass here;
    ''' btnSend_Click reports them later.
    ''' </summary>
    Public Function IsValidFile(ByVal Line As String) As Boolean
        Dim lines() As String
        Dim strSplitter() As String
        Dim iCnt As Int16
        Dim strCounter As Integer
        Try

            lines = Split(Line, vbCrLf)
            For iCnt = 0 To lines.Length - 1
                If Not lines(iCnt).Trim = "" Then
                    strSplitter = Split(lines(iCnt), ",")
                    ' Ten fields means the line has no trailing comma; eleven means a trailing
                    ' comma or an alias value. The instruction sample
                    ' "CLIENTID,B,8954,1,N,C,18,0,0,0," splits into eleven with an empty last
                    ' field.
                    If Not strSplitter.Length = 10 And Not strSplitter.Length = 11 Then
                        Return ReturnFalse()
                    Else
                        If Not strSplitter(0).ToString = "" Then
                            Dim re As New System.Text.RegularExpressions.Regex("[^a-zA-Z0-9]")
                            ' The pattern matches any character that is not an ASCII letter or
                            ' digit, so "AB12" passes while "AB-12" or an eleven-character code
                            ' fails.
                            If Len(strSplitter(0).ToString) > 10 Or re.IsMatch(strSplitter(0).ToString) Then
                                Return ReturnFalse()
                            End If
                        End If
                        If Not strSplitter(1).ToString = "" Then
                            For Each ch As Char In strSplitter(1).ToString
                                If Char.IsLetter(ch) = False And (Not ch.ToString.ToUpper = "B" Or Not ch.ToString.ToUpper = "S") Then
                                    'it is not a letter
                                    Return ReturnFalse()
                                End If
                            Next
                        End If
                        ' The token must be all digits, so "8954" passes and "89a4" fails.
                        If Not strSplitter(2).ToString = "" Then
                            Dim val As String = strSplitter(2).ToString
                            For strCounter = 0 To val.Length - 1
                                If Char.IsDigit(val(strCounter)) = False Then
                                    Return ReturnFalse()
                                End If
                            Next
                        End If

                        ' Quantity allows digits only, which rules out signs and decimal points
                        ' such as "2.5".
                        If Not strSplitter(3).ToString = "" Then
                            Dim val As String = strSplitter(3).ToString
                            For strCounter = 0 To val.Length - 1
                                If Char.IsDigit(val(strCounter)) = False Then
                                    Return ReturnFalse()
                                End If
                            Next
                        End If
                        ' Exchange and exchange type are checked only when both are non-empty; if
                        ' either is empty neither is checked here, and btnSend_Click reports the
                        ' blank field instead.
                        If Not strSplitter(4).ToString = "" And Not strSplitter(5).ToString = "" Then
                            Dim val As String = strSplitter(4).ToString
                            For strCounter = 0 To val.Length - 1
                                If Char.IsLetter(val(strCounter)) = False Then
                                    Return ReturnFalse()
                                End If
                            Next
                            val = strSplitter(5).ToString
                            For strCounter = 0 To val.Length - 1
                                If Char.IsLetter(val(strCounter)) = False Then
                                    Return ReturnFalse()
                                End If
                            Next
                        End If

                        ' The rate must pass IsNumeric and contain no minus sign, so "18.5" passes
                        ' and "-1" fails.
                        If Not strSplitter(6) = "" Then
                            If IsNumeric(strSplitter(6)) = False Then
                                Return ReturnFalse()
                            Else
                                Dim val As String = strSplitter(6).ToString
                                For strCounter = 0 To val.Length - 1
                                    If val(strCounter) = "-" Then
                                        Return ReturnFalse()
                                    End If
                                Next
                            End If
                        End If

                        ' Disclosed quantity follows the same digits-only rule as quantity.
                        If Not strSplitter(7).ToString = "" Then
                            Dim val As String = strSplitter(7).ToString
                            For strCounter = 0 To val.Length - 1
                                If Char.IsDigit(val(strCounter)) = False Then
                                    Return ReturnFalse()
                                End If
                            Next
                        End If

                        ' Stop loss follows the rate rule, numeric with no minus sign, so "0" for
                        ' no stop loss passes.
                        If Not strSplitter(8) = "" Then
                            If IsNumeric(strSplitter(8)) = False Then
                                Return ReturnFalse()
                            Else
                                Dim val As String = strSplitter(8).ToString
                                For strCounter = 0 To val.Length - 1
                                    If val(strCounter) = "-" Then
                                        Return ReturnFalse()
                                    End If
                                Next
                            End If
                        End If

                        ' With left-to-right evaluation the test is true only for a non-empty
                        ' value other than "0" and "1", so "", "0" and "1" pass and "2" fails.
                        If Not strSplitter(9) = "" AndAlso strSplitter(9) <> "0" And strSplitter(9) <> "1" Then
                            Return ReturnFalse()
                        End If

                        ' An eleventh field passes for any client type when empty, as the
                        ' instruction sample's trailing comma produces; a non-empty alias passes
                        ' only for client type 15.
                        If strSplitter.Length = 11 Then         'With AliasCode
                            If Not GlobalParam.iClientType = 15 And Not strSplitter(10).ToString = "" Then
                                Return ReturnFalse()
                            End If
                        End If
                    End If

                End If
            Next
            ' Reached when no line broke a rule, including text made only of blank lines.
            Return True

        Catch ex As Exception
            ' An exception returns False without ReturnFalse, so the form's controls are left as
            ' the caller set them.
            Call ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Puts the file section back to its state before a file was picked: controls enabled, Send and
    ''' Preview disabled and the path cleared. It returns False in every case so callers can write
    ''' Return ReturnFalse().
    ''' </summary>
    Private Function ReturnFalse() As Boolean
        Try
            EnableDisableControls(True)
            btnSend.Enabled = False
            txtFileLocation.Text = ""
            btnPreview.Enabled = False
            Return False

        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sends the previewed file by reading it from disk one line at a time. Each non-blank line is
    ''' split, checked and passed to modWindows.BulkUploadOrder; a line that fails a check or the
    ''' call is counted, written to the error log and skipped, while a line with the wrong field
    ''' count or an alias not allowed for the client type stops the whole run. Lines already sent
    ''' before such a stop stay sent.
    ''' </summary>
    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        Dim objReader As IO.StreamReader
        Dim line() As String
        ' Both log paths are computed once per click, so every line of one run appends to the same
        ' pair of files; the name carries the time to the second.
        Dim sUploadFilePath As String = System.Windows.Forms.Application.StartupPath & "\Logs\UploadFile" & Format(GetDate(), "yyyyMMddHHmmss") & ".txt"
        Dim sErrorFilePath As String = System.Windows.Forms.Application.StartupPath & "\Logs\UploadErrFile" & Format(GetDate(), "yyyyMMddHHmmss") & ".txt"
        Dim sRow As String = ""
        Dim sMessage As String = ""
        Dim iRowCounter As Integer = 0
        Dim lSentCounter As Long = 0
        Dim iErrorCount As Integer = 0
        Dim bIsIOC As Boolean = False
        Try
            Call modWindows.UserActionLog("frmBulkUpload", "btnSend_Click", "")

            ' Declining clears the path and preview grid, so sending again needs a new browse and
            ' preview.
            If MsgBox("Do you want to send the bulk order file?", MsgBoxStyle.Exclamation + vbYesNo, "Confirm!") = MsgBoxResult.No Then
                txtFileLocation.Text = ""
                GridView.Rows.Clear()
                Exit Sub
            End If
            btnPreview.Enabled = False

            EnableDisableControls(False)

            lblErrorCount.Text = "Error(s) in File: " & iErrorCount
            lblCount.Text = "Sent Count : " & lSentCounter

            ' With a blank path nothing is read; Preview is re-enabled and the method returns.
            If Not Trim(txtFileLocation.Text) = "" Then

                objReader = MyFileIO.ReadFile(Trim(txtFileLocation.Text))
                Call modWindows.UserActionLog("frmBulkUpload", "btnSend_Click", txtFileLocation.Text)

                ' Blank and whitespace-only lines are skipped before iRowCounter counts, so "Line
                ' No" in the logs is the position among non-blank lines: for a file of "A", "",
                ' "B", line B is logged as Line No 2.
                sRow = objReader.ReadLine()

                ' The grid-entry controls are locked as well, so a grid send can't start during a
                ' file send; every exit path below unlocks them again.
                DGView.Enabled = False
                btnCreateNSend.Enabled = False
                btnSave.Enabled = False

                While sRow IsNot Nothing
                    If sRow.Trim = "" Then
                        sRow = objReader.ReadLine()
                        Continue While
                    End If

                    iRowCounter += 1
                    Try

                        line = Split(sRow, ",")
                        ' An upper bound of 9 or 10 means 10 or 11 fields; any other count shows a
                        ' message and ends the whole run at this line, restoring the controls.
                        If line.GetUpperBound(0) <> 9 And line.GetUpperBound(0) <> 10 Then
                            MsgBox("This is not a valid file format", MsgBoxStyle.Critical, "Trade Station")
                            Call modWindows.UserActionLog("frmBulkUpload", "btnSend_Click", "msg shown, This is not a valid file format")
                            objReader.Close()
                            DGView.Enabled = True
                            btnCreateNSend.Enabled = True
                            btnSave.Enabled = True
                            EnableDisableControls(True)
                            Exit Sub
                        Else
                            ' A non-empty eleventh field from a client type other than 15 also
                            ' ends the run, logging the alias and the login's client code. The two
                            ' tests joined by And come before AndAlso, so line(10) is read only
                            ' when the client type isn't 15 and the line has eleven fields.
                            If Not GlobalParam.iClientType = 15 And line.GetUpperBound(0) = 10 AndAlso Not line(10).ToString = "" Then
                                MsgBox("This is not a valid file format, kindly check." & vbCrLf & "You may have insufficient rights to use this file format!", MsgBoxStyle.Critical, "Trade Station")
                                Call modWindows.UserActionLog("frmBulkUpload", "btnSend_Click", "msg shown, This is not a valid file format, kindly check." & vbCrLf & "You may have insufficient rights to use this file format! Alias Code (" & line(10).ToString & ") used by " & GlobalParam.stLogin.ClientCode)
                                objReader.Close()
                                DGView.Enabled = True
                                btnCreateNSend.Enabled = True
                                btnSave.Enabled = True
                                EnableDisableControls(True)
                                Exit Sub
                            Else
                                'Validating the length of AliasCode only when ClientType is 15
                                If line.GetUpperBound(0) = 10 Then
                                    ' The length check applies only to a non-empty eleventh field;
                                    ' an alias over ten characters is logged as an error for that
                                    ' line before the run moves on through k_Last.
                                    If Not Trim(line(10).ToUpper) = "" Then
                                        If Len(line(10)) > 10 Then
                                            iErrorCount += 1
                                            lblErrorCount.Text = "Error(s) in File: " & iErrorCount
                                            MyFileIO.WriteToFile(sErrorFilePath, line(8) & "|Line No " & iRowCounter & ",Length of Alias code more than 10. " & vbCrLf, False)
                                            GoTo k_Last
                                        End If
                                    End If
                                End If


                                ' Any blank field except the eleventh is an error for that line,
                                ' reported with its 1-based position: "C1,B,8954,,N,C,18,0,0,0"
                                ' logs "Parameter was blank. 4".
                                For iCnt As Int16 = 0 To line.Length - 1
                                    If Trim(line(iCnt)) = "" And Not iCnt = 10 Then
                                        iErrorCount += 1
                                        lblErrorCount.Text = "Error(s) in File: " & iErrorCount
                                        MyFileIO.WriteToFile(sErrorFilePath, line(iCnt) & "|Line No " & iRowCounter & ",Parameter was blank. " & iCnt + 1 & vbCrLf, False)
                                        GoTo k_Last
                                    End If
                                Next

                                ' The IOC field goes through CDbl: 1 sets IOC, 0 clears it,
                                ' another number is logged as an error, and non-numeric text
                                ' throws into the Catch below, where it is also counted as an
                                ' error.
                                If CDbl(line(9)) = 1 Then
                                    bIsIOC = True
                                ElseIf CDbl(line(9)) = 0 Then
                                    bIsIOC = False
                                Else
                                    iErrorCount += 1
                                    lblErrorCount.Text = "Error(s) in File: " & iErrorCount
                                    MyFileIO.WriteToFile(sErrorFilePath, line(0) & "|Line No " & iRowCounter & ",IOC flag was missing" & vbCrLf, False)
                                    GoTo k_Last
                                End If

                                ' Eleven-field lines send the trimmed, upper-cased alias and
                                ' ten-field lines send an empty one. An empty string back from
                                ' BulkUploadOrder counts as sent; any other text is taken as the
                                ' reason and written to the error log.
                                If line.GetUpperBound(0) = 10 Then
                                    sMessage = modWindows.BulkUploadOrder(Trim(line(0).ToUpper), Trim(line(1).ToUpper), line(2), line(3), Trim(line(4).ToUpper), Trim(line(5).ToUpper), CDbl(line(6)), CInt(line(7)), CDbl(line(8)), bIsIOC, Trim(line(10).ToUpper))
                                    If sMessage = "" Then

                                        lSentCounter += 1
                                        lblCount.Text = "Sent Count : " & lSentCounter
                                        ' The success line is rebuilt through CLng, CInt and CDbl,
                                        ' so logged values are normalized, for example a rate
                                        ' written "18.50" logs as "18.5"; the IOC field is copied
                                        ' as written in the file.
                                        MyFileIO.WriteToFile(sUploadFilePath, Trim(line(0).ToUpper) & "," & Trim(line(1).ToUpper) & "," & CLng(line(2)) & "," & CInt(line(3)) & "," & Trim(line(4).ToUpper) & "," & Trim(line(5).ToUpper) & "," & CDbl(line(6)) & "," & CInt(line(7)) & "," & CDbl(line(8)) & "," & line(9) & "," & Trim(line(10).ToUpper) & vbCrLf, False)
                                    Else
                                        iErrorCount += 1
                                        lblErrorCount.Text = "Error(s) in File: " & iErrorCount
                                        ' Here the IOC flag is written as the Boolean text True or
                                        ' False rather than the file's 0 or 1.
                                        MyFileIO.WriteToFile(sErrorFilePath, Trim(line(0).ToUpper) & "," & Trim(line(1).ToUpper) & "," & CLng(line(2)) & "," & CInt(line(3)) & "," & Trim(line(4).ToUpper) & "," & Trim(line(5).ToUpper) & "," & CDbl(line(6)) & "," & CInt(line(7)) & "," & CDbl(line(8)) & "," & bIsIOC & "," & Trim(line(10).ToUpper) & "," & sMessage & vbCrLf, False)
                                    End If
                                Else
                                    sMessage = modWindows.BulkUploadOrder(Trim(line(0).ToUpper), Trim(line(1).ToUpper), line(2), line(3), Trim(line(4).ToUpper), Trim(line(5).ToUpper), CDbl(line(6)), CInt(line(7)), CDbl(line(8)), bIsIOC, "")
                                    If sMessage = "" Then

                                        lSentCounter += 1
                                        lblCount.Text = "Sent Count : " & lSentCounter
                                        ' Ten-field successes log the IOC flag as True or False
                                        ' and end with ",, NOALIAS" in place of an alias.
                                        MyFileIO.WriteToFile(sUploadFilePath, Trim(line(0).ToUpper) & "," & Trim(line(1).ToUpper) & "," & CLng(line(2)) & "," & CInt(line(3)) & "," & Trim(line(4).ToUpper) & "," & Trim(line(5).ToUpper) & "," & CDbl(line(6)) & "," & CInt(line(7)) & "," & CDbl(line(8)) & "," & bIsIOC & ",, NOALIAS" & vbCrLf, False)
                                    Else
                                        iErrorCount += 1
                                        lblErrorCount.Text = "Error(s) in File: " & iErrorCount
                                        MyFileIO.WriteToFile(sErrorFilePath, Trim(line(0).ToUpper) & "," & Trim(line(1).ToUpper) & "," & CLng(line(2)) & "," & CInt(line(3)) & "," & Trim(line(4).ToUpper) & "," & Trim(line(5).ToUpper) & "," & CDbl(line(6)) & "," & CInt(line(7)) & "," & CDbl(line(8)) & "," & bIsIOC & ",, NOALIAS," & sMessage & vbCrLf, False)
                                    End If
                                End If

                            End If
                        End If
                    Catch ex As Exception
                        ' An exception on a line counts as an error for that line and the run
                        ' continues. The raw line is logged, prefixed by its first field when the
                        ' split produced more than one field.
                        iErrorCount += 1
                        lblErrorCount.Text = "Error(s) in File: " & iErrorCount
                        If line.GetUpperBound(0) > 0 Then
                            MyFileIO.WriteToFile(sErrorFilePath, line(0) & "|Line No:" & iRowCounter & ")  : " & sRow & " , " & ex.ToString & vbCrLf, False)
                        Else
                            MyFileIO.WriteToFile(sErrorFilePath, "Line No " & iRowCounter & "," & ex.ToString & vbCrLf, False)
                        End If
                    End Try
' Every per-line error jumps here, so the next line is read and the same pause applies to failed
' and sent lines alike.
k_Last:
                    sRow = objReader.ReadLine()
                    ' The pause blocks the UI thread between orders, and messages are pumped first
                    ' so the counts repaint. With BulkUploadTime at 200, a file of 50 orders takes
                    ' at least 10 seconds.
                    System.Windows.Forms.Application.DoEvents()
                    System.Threading.Thread.Sleep(GeneralSetting.BulkUploadTime)
                End While

                ' Unlocks the grid-entry controls before the summary. For 8 sent and 2 failed
                ' lines the message reads "Total 8 Order(s) Sent", "Total 2 Order(s) has Error"
                ' and asks to check the error file; with no errors those two parts are empty.
                DGView.Enabled = True
                btnCreateNSend.Enabled = True
                btnSave.Enabled = True

                objReader.Close()
                MsgBox("Bulk Orders Upload Completed!" & vbCrLf & IIf(Not lSentCounter = 0, "Total " & lSentCounter & " Order(s) Sent ", "No Orders were Sent.") & vbCrLf & IIf(Not iErrorCount = 0, "Total " & iErrorCount & " Order(s) has Error ", "") & vbCrLf & vbCrLf & IIf(Not iErrorCount = 0, "Kindly Check Error File for Errors in the Orders.", ""), MsgBoxStyle.Information, "Trade Station")

                ' Clearing the path and disabling Send and Preview means the same file can only be
                ' sent again after browsing and previewing it afresh.
                txtFileLocation.Text = ""

                btnPreview.Enabled = False
                EnableDisableControls(True)

                btnPreview.Enabled = False
                btnSend.Enabled = False

            Else
                btnPreview.Enabled = True
                Exit Sub
            End If
        Catch ex As Exception
            ' If ReadFile returned Nothing, the first ReadLine throws and lands here; the handler
            ' closes any reader and unlocks both the file and grid controls.
            btnPreview.Enabled = True
            Call ErrorLog(ex.StackTrace, ex.ToString)
            If Not objReader Is Nothing Then
                objReader.Close()
            End If
            EnableDisableControls(True)
            DGView.Enabled = True
            btnCreateNSend.Enabled = True
            btnSave.Enabled = True

        End Try
    End Sub

    ''' <summary>
    ''' Joins the filled DGView rows into the comma format used by files, makes the user save that
    ''' text to a file, then reads the file back and sends it line by line much as btnSend_Click
    ''' does. Its own logs use the CreateUpload names and its counts go to lblErrCount and
    ''' lblOrderCount. Afterwards the user may keep the rows or reset the grid.
    ''' </summary>
    Private Sub btnCreateNSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateNSend.Click
        Try
            Dim line() As String
            Dim Orders As String = ""
            Dim sAllOrder As String = ""
            Dim iRowIndex As Integer
            Dim iColIndex As Integer


            Dim iErrorCount As Integer
            Dim OrderCounter As Integer
            Dim lSentCount As Integer
            Dim bIsIOC As Boolean

            Dim objReader As IO.StreamReader

            Dim Row As String = ""
            Dim sMessage As String = ""
            Orders = "" : sAllOrder = ""

            Call modWindows.UserActionLog("frmBulkUpload", "btnCreateNSend_Click", "")

            ' Column 0 decides whether a row is used: if any of the first seven cells is empty the
            ' row is skipped before anything is appended. Otherwise empty cells become "0,", the
            ' alias cell ends the row, and a filled alias is appended without a trailing comma. A
            ' row of C1, B, 8954, 1, N, C, 18 with the rest empty gives
            ' "C1,B,8954,1,N,C,18,0,0,0,"; with alias AL1 it gives "C1,B,8954,1,N,C,18,0,0,0,AL1".
            For iRowIndex = 0 To Me.DGView.Rows.Count - 1
                For iColIndex = 0 To Me.DGView.ColumnCount - 1
                    If iColIndex = 0 AndAlso (DGView.Rows(iRowIndex).Cells(0).Value = vbNullString Or DGView.Rows(iRowIndex).Cells(1).Value = vbNullString Or _
                        DGView.Rows(iRowIndex).Cells(2).Value = vbNullString Or DGView.Rows(iRowIndex).Cells(3).Value = vbNullString Or _
                        DGView.Rows(iRowIndex).Cells(4).Value = vbNullString Or DGView.Rows(iRowIndex).Cells(5).Value = vbNullString Or _
                        DGView.Rows(iRowIndex).Cells(6).Value = vbNullString) Then      'ClientID,BS,ScripCD,Qty,Exch,ExchType,Price can't be empty
                        Exit For
                    ElseIf iColIndex = 10 Then
                        If DGView.Rows(iRowIndex).Cells(iColIndex).Value = vbNullString Then
                            Orders += ""
                            Exit For
                        Else
                            Orders &= DGView.Rows(iRowIndex).Cells(iColIndex).Value
                        End If
                    ElseIf iColIndex = 9 Then
                        If DGView.Rows(iRowIndex).Cells(iColIndex).Value = vbNullString Then
                            Orders += "0" & ","
                        Else
                            Orders &= DGView.Rows(iRowIndex).Cells(iColIndex).Value & ","
                        End If
                    Else
                        If DGView.Rows(iRowIndex).Cells(iColIndex).Value = vbNullString Then
                            Orders += "0" & ","
                        Else
                            Orders &= DGView.Rows(iRowIndex).Cells(iColIndex).Value & ","
                        End If
                    End If
                Next
                ' A skipped row leaves Orders empty and adds nothing; each kept row ends with
                ' CRLF.
                If Not Orders = "" Then
                    sAllOrder += Orders & vbCrLf
                    Orders = ""
                End If

            Next
            ' Reached when every row was skipped, for example on a fresh grid, so nothing is saved
            ' or sent.
            If sAllOrder = "" Then
                MsgBox("There are no proper orders to send!", MsgBoxStyle.Exclamation, "Trader Station")
                Call modWindows.UserActionLog("frmBulkUpload", "btnCreateNSend_Click", "There are no proper orders to send!")
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            ' Nothing is sent unless the user confirms here and then saves the file; cancelling
            ' the save dialog also ends the method.
            If MsgBox("Do you want to send the bulk orders?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Trader Station") = MsgBoxResult.No Then Exit Sub
            Dim objSaveFile As New SaveFileDialog
            Dim sDefaultName As String = "BulkUpload" & Format(GetDate(), "yyyyMMdd_HHmmss")
            Me.Cursor = Cursors.WaitCursor
            objSaveFile.Filter = "txt files (*.txt)|*.txt"
            objSaveFile.FileName = sDefaultName
            Me.Cursor = Cursors.Default
            MsgBox("Please save the orders in file before uploading!", MsgBoxStyle.Exclamation, "Trader Station")
            If objSaveFile.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            sDefaultName = objSaveFile.FileName()
            ' StreamWriter replaces an existing file of that name, and WriteLine adds one more
            ' CRLF after the last row's own, so the file ends with an empty line that the read
            ' loop skips.
            Dim iITW As New System.IO.StreamWriter(sDefaultName)
            iITW.WriteLine(sAllOrder)
            iITW.Close()
            Call modWindows.UserActionLog("frmBulkUpload", "btnCreateNSend_Click", sDefaultName)

            Me.Cursor = Cursors.Default
            iErrorCount = 0
            OrderCounter = 0
            lSentCount = 0
            bIsIOC = False
            sMessage = ""

            ' A separate pair of log files from btnSend_Click, named by the time to the second.
            Dim sUploadFilePath As String = System.Windows.Forms.Application.StartupPath & "\Logs\CreateUpload" & Format(GetDate(), "yyyyMMddHHmmss") & ".txt"
            Dim sErrorFilePath As String = System.Windows.Forms.Application.StartupPath & "\Logs\CreateUploadErr" & Format(GetDate(), "yyyyMMddHHmmss") & ".txt"

            ' Sends what was saved to disk, read back line by line, rather than the grid cells
            ' themselves.
            objReader = MyFileIO.ReadFile(Trim(sDefaultName))


            Row = objReader.ReadLine()
            DGView.Enabled = False
            btnCreateNSend.Enabled = False
            btnSave.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            GridView.Enabled = False
            EnableDisableControls(False)

            ' Stops when ReadLine returns Nothing at the end of the file: both halves are then
            ' False, since VB also treats a Nothing string as equal to "".
            While Row Is Nothing = False Or Not Row = ""
                If Row.Trim = "" Then
                    Row = objReader.ReadLine()
                    Continue While
                End If
                OrderCounter += 1
                Try
                    line = Split(Row, ",")
                    If line.GetUpperBound(0) <> 9 And line.GetUpperBound(0) <> 10 Then
                        MsgBox("This is not a valid file format", MsgBoxStyle.Critical, "Trader Station")
                        objReader.Close()
                        EnableDisableControls(True)
                        DGView.Enabled = True
                        btnCreateNSend.Enabled = True
                        btnSave.Enabled = True
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    Else
                        For iCnt As Int16 = 0 To line.Length - 1
                            ' The blank-field check runs only when the eleventh field is
                            ' non-empty, and compares fields untrimmed.
                            If Not Trim(line(10).ToUpper) = "" AndAlso line(iCnt) = "" Then
                                iErrorCount += 1
                                lblErrCount.Text = "Error Count : " & iErrorCount
                                MyFileIO.WriteToFile(sErrorFilePath, line(iCnt) & "|Line No " & OrderCounter & ",Parameter was blank. " & iCnt + 1 & vbCrLf, False)
                                GoTo k_Last
                            End If
                        Next
                        ' Same IOC parsing as btnSend_Click: 1 or 0 through CDbl, and another
                        ' number is logged as an error.
                        If CDbl(line(9)) = 1 Then
                            bIsIOC = True
                        ElseIf CDbl(line(9)) = 0 Then
                            bIsIOC = False
                        Else
                            iErrorCount += 1
                            lblErrCount.Text = "Error Count : " & iErrorCount
                            MyFileIO.WriteToFile(sErrorFilePath, line(0) & "|Line No " & OrderCounter & ",IOC flag was missing" & vbCrLf, False)
                            GoTo k_Last
                        End If

                        ' The trimmed, upper-cased eleventh field is passed as the alias on every
                        ' line, empty when the grid's alias cell was empty.
                        sMessage = modWindows.BulkUploadOrder(Trim(line(0).ToUpper), Trim(line(1).ToUpper), line(2), line(3), Trim(line(4).ToUpper), Trim(line(5).ToUpper), CDbl(line(6)), CInt(line(7)), CDbl(line(8)), bIsIOC, Trim(line(10).ToUpper))
                        If sMessage = "" Then
                            lSentCount += 1
                            lblOrderCount.Text = "Sent Count : " & lSentCount
                            ' Logs IOC as "1" or "0", so both log files of this method keep the
                            ' file's notation.
                            MyFileIO.WriteToFile(sUploadFilePath, Trim(line(0).ToUpper) & "," & Trim(line(1).ToUpper) & "," & CLng(line(2)) & "," & CInt(line(3)) & "," & Trim(line(4).ToUpper) & "," & Trim(line(5).ToUpper) & "," & CDbl(line(6)) & "," & CInt(line(7)) & "," & CDbl(line(8)) & "," & IIf(bIsIOC = True, "1", "0") & "," & Trim(line(10).ToUpper) & vbCrLf, False)
                        Else
                            iErrorCount += 1
                            lblErrCount.Text = "Error Count : " & iErrorCount
                            MyFileIO.WriteToFile(sErrorFilePath, Trim(line(0).ToUpper) & "," & Trim(line(1).ToUpper) & "," & CLng(line(2)) & "," & CInt(line(3)) & "," & Trim(line(4).ToUpper) & "," & Trim(line(5).ToUpper) & "," & CDbl(line(6)) & "," & CInt(line(7)) & "," & CDbl(line(8)) & "," & IIf(bIsIOC = True, "1", "0") & "," & Trim(line(10).ToUpper) & "," & sMessage & vbCrLf, False)
                        End If

                    End If
                Catch ex As Exception
                    iErrorCount += 1
                    lblErrCount.Text = "Error Count : " & iErrorCount
                    If line.GetUpperBound(0) > 0 Then
                        MyFileIO.WriteToFile(sErrorFilePath, line(0) & "|Line No:" & OrderCounter & ")  : " & Row & " , " & ex.ToString & vbCrLf, False)
                        Call modWindows.UserActionLog("frmBulkUpload", "btnCreateNSend_Click", sErrorFilePath)
                    Else
                        MyFileIO.WriteToFile(sErrorFilePath, "Line No " & OrderCounter & "," & ex.ToString & vbCrLf, False)
                    End If
                End Try
' Shared target of the per-line error jumps; the next line is read and the same pause as in
' btnSend_Click follows each line.
k_Last:
                Row = objReader.ReadLine()
                Application.DoEvents()
                System.Threading.Thread.Sleep(GeneralSetting.BulkUploadTime)
            End While

            ' Controls are restored before asking. Answering No clears DGView and adds
            ' m_BulkOrderCnt fresh rows; only the Client role rebuilds column 0 with its read-only
            ' prefilled code as Load did, and other roles keep whatever column 0 they had.
            EnableDisableControls(True)
            objReader.Close()
            If MsgBox("Upload complete!" & vbCrLf & "Do you wish to keep the orders in the grid?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Trader Station") = MsgBoxResult.No Then
                DGView.Rows.Clear()
                DGView.Rows.Add(m_BulkOrderCnt)
                If GlobalParam.UserRole = Module1.UserRole.Client Then

                    Dim objCodeColumn As New DataGridViewTextBoxColumn
                    Dim iRow As Integer
                    With DGView
                        .Columns.RemoveAt(0)
                        .Columns.Insert(0, objCodeColumn)

                        .Columns(0).Name = "Clienttype"
                        .Columns(0).HeaderText = "Client Code*"
                        .Columns(0).ToolTipText = "Client Code"
                        .Columns(0).Width = 80

                        For iRow = 0 To m_BulkOrderCnt - 1
                            DGView.Rows(iRow).Cells(0).Value = g_ClientCode
                        Next
                        .Columns(0).ReadOnly = True
                    End With

                End If
            End If
            DGView.Enabled = True
            btnCreateNSend.Enabled = True

            btnSave.Enabled = True
            ' The counters shown during the run are reset once the grid decision is made.
            lblErrCount.Text = "Error Count : 0"
            lblOrderCount.Text = "0"
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' Only the exception message is logged here, not its full text.
            Call ErrorLog(ex.StackTrace, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Preview is enabled exactly when the path is non-blank. This also runs whenever code clears
    ''' the path, so each clear disables Preview, and each change, typed or set, is written to the
    ''' action log.
    ''' </summary>
    Private Sub txtFileLocation_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFileLocation.TextChanged
        Try
            btnPreview.Enabled = Not Trim(Me.txtFileLocation.Text) = ""
            Call modWindows.UserActionLog("frmBulkUpload", "txtFileLocation_TextChanged", txtFileLocation.Text)
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Close raises FormClosing, which clears g_AliasCode and disposes the form.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            Me.Close()
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The scrip picker opened from DGView_CellClick; WithEvents lets Add_Scrip_AddScrips receive
    ''' its AddScrips event.
    ''' </summary>
    Private WithEvents Add_Scrip As frmNewScrip
    ''' <summary>
    ''' Raised by DGView_CellClick after the picker closes, carrying m_sSelectdCodes to any
    ''' listener.
    ''' </summary>
    Public Event AddScrips(ByVal sScripCodes As ArrayList)
    Private m_sSelectdCodes As New ArrayList

    Private WithEvents MapClient As frmNewGroup

    ''' <summary>
    ''' Builds the same comma text as btnCreateNSend_Click from the DGView rows and writes it to a
    ''' file the user picks, without sending anything. Unlike that method it trims each cell value,
    ''' so a rate typed " 18" is saved as "18". The same skip rule applies: a row missing any of its
    ''' first seven cells is left out.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            Call modWindows.UserActionLog("frmBulkUpload", "btnSave_Click", txtFileLocation.Text)

            Me.Cursor = Cursors.WaitCursor
            Dim Orders As String = ""
            Dim sAllOrder As String = ""
            Dim iRowIndex As Integer
            Dim iColIndex As Integer

            For iRowIndex = 0 To Me.DGView.Rows.Count - 1
                For iColIndex = 0 To Me.DGView.ColumnCount - 1
                    If iColIndex = 0 AndAlso (DGView.Rows(iRowIndex).Cells(0).Value = vbNullString Or DGView.Rows(iRowIndex).Cells(1).Value = vbNullString Or _
                        DGView.Rows(iRowIndex).Cells(2).Value = vbNullString Or DGView.Rows(iRowIndex).Cells(3).Value = vbNullString Or _
                        DGView.Rows(iRowIndex).Cells(4).Value = vbNullString Or DGView.Rows(iRowIndex).Cells(5).Value = vbNullString Or _
                        DGView.Rows(iRowIndex).Cells(6).Value = vbNullString) Then      'ClientID,BS,ScripCD,Qty,Exch,ExchType,Price can't be empty
                        Exit For
                    ElseIf iColIndex = 10 Then
                        If DGView.Rows(iRowIndex).Cells(iColIndex).Value = vbNullString Then
                            Orders += ""
                            Exit For
                        Else
                            Orders += DGView.Rows(iRowIndex).Cells(iColIndex).Value.ToString.Trim
                        End If
                    ElseIf iColIndex = 9 Then
                        If DGView.Rows(iRowIndex).Cells(iColIndex).Value = vbNullString Then
                            Orders += "0" & ","
                        Else
                            Orders += DGView.Rows(iRowIndex).Cells(iColIndex).Value.ToString.Trim & ","
                        End If
                    Else
                        If DGView.Rows(iRowIndex).Cells(iColIndex).Value = vbNullString Then
                            Orders += "0" & ","
                        Else
                            Orders += DGView.Rows(iRowIndex).Cells(iColIndex).Value.ToString.Trim & ","
                        End If
                    End If
                Next
                If Not Orders = "" Then
                    sAllOrder += Orders & vbCrLf
                    Orders = ""
                End If

            Next
            If sAllOrder = "" Then
                MsgBox("There are no proper orders to be saved!", MsgBoxStyle.Exclamation, "Trader Station")
                Call modWindows.UserActionLog("frmBulkUpload", "btnSave_Click", "There are no proper orders to be saved!")
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            ' The default file name carries the date and time; cancelling the dialog saves
            ' nothing.
            Dim objSaveFile As New SaveFileDialog
            Dim sDefaultName As String = "BulkUpload" & Format(GetDate(), "yyyyMMddHHmmss")
            Me.Cursor = Cursors.WaitCursor
            objSaveFile.Filter = "txt files (*.txt)|*.txt"
            objSaveFile.FileName = sDefaultName
            Me.Cursor = Cursors.Default
            If objSaveFile.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            sDefaultName = objSaveFile.FileName()
            ' Replaces any existing file of that name; the extra CRLF from WriteLine leaves an
            ' empty last line, which btnSend_Click skips if the file is uploaded later.
            Dim iITW As New System.IO.StreamWriter(sDefaultName)
            iITW.WriteLine(sAllOrder)
            iITW.Close()
            Me.Cursor = Cursors.Default
            MsgBox("Backup Completed for bulk order!", MsgBoxStyle.Information, "Bulk Order")
            Call modWindows.UserActionLog("frmBulkUpload", "btnSave_Click", sDefaultName & "    Backup Completed for bulk order!")

        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.Message)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' A click on column 2 below the header, whose row index is -1, opens the scrip picker modally;
    ''' Add_Scrip_AddScrips, wired through WithEvents, writes the chosen scrip into the current row.
    ''' </summary>
    Private Sub DGView_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGView.CellClick
        Try
            Call modWindows.UserActionLog("frmBulkUpload", "DGView_CellClick", "")

            If e.ColumnIndex = 2 And e.RowIndex <> -1 Then
                Me.Cursor = Cursors.WaitCursor
                Add_Scrip = New frmNewScrip
                Add_Scrip.MultiSelect = False
                Add_Scrip.chkBSEDeriv.Enabled = False
                Add_Scrip.btnScripMaster.Enabled = False
                Add_Scrip.ShowDialog()
                Me.Cursor = Cursors.WaitCursor
                RaiseEvent AddScrips(m_sSelectdCodes)
                Me.Cursor = Cursors.Default
                Me.Focus()
            End If
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Takes the first selected entry, split on "|" into token, exchange and exchange type, and
    ''' looks it up in g_ScripInHash under exchange, type and token joined in that order, the same
    ''' key DGView_CellEndEdit builds from the Exchange, Exch_Type and ScripCD cells. For an entry
    ''' "8954|N|C" the key is "NC8954". A match fills the scrip code, exchange, exchange type and a
    ''' default quantity; no match leaves the row unchanged.
    ''' </summary>
    Private Sub Add_Scrip_AddScrips(ByVal sScripCodes As System.Collections.ArrayList) Handles Add_Scrip.AddScrips
        Dim sScripCode() As String
        Dim lToken As Long
        Dim objScripMasterForHashTbl As New ScripMasterForHashTbl
        Try

            If sScripCodes.Count < 0 Then
                Exit Sub
            Else
                sScripCode = Split(sScripCodes(0), "|")
                lToken = CLng(sScripCode(0).Trim)
                If g_ScripInHash.ContainsKey(sScripCode(1).Trim & sScripCode(2).Trim & sScripCode(0).Trim) = True Then

                    objScripMasterForHashTbl = g_ScripInHash.Item(sScripCode(1).Trim & sScripCode(2).Trim & sScripCode(0).Trim)
                    DGView.CurrentRow.Cells("ScripCD").Value = objScripMasterForHashTbl.ScripCode

                    ' For these five exchange and type pairs the default quantity is 1; for others
                    ' it is the scrip's market lot. DGView_CellEndEdit exempts the same five pairs
                    ' from its lot-multiple check.
                    If (sScripCode(1).Trim = "N" And sScripCode(2).Trim = "U") Or (sScripCode(1).Trim = "M" And sScripCode(2).Trim = "U") Or (sScripCode(1).Trim = "M" And sScripCode(2).Trim = "D") Or (sScripCode(1).Trim = "N" And sScripCode(2).Trim = "X") Or (sScripCode(1).Trim = "N" And sScripCode(2).Trim = "S") Then
                        Me.DGView.CurrentRow.Cells("Quantity").Value = 1
                    Else
                        Me.DGView.CurrentRow.Cells("Quantity").Value = objScripMasterForHashTbl.MktLot
                    End If
                    ' Filling Exchange and Exch_Type from the master record keeps later lookups in
                    ' DGView_CellEndEdit on the same key.
                    Me.DGView.CurrentRow.Cells("Exchange").Value = objScripMasterForHashTbl.Exch
                    Me.DGView.CurrentRow.Cells("Exch_Type").Value = objScripMasterForHashTbl.Exchtype

                End If
            End If

        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub



    ''' <summary>
    ''' Validates the cell just edited, chosen by column index: 0 client code, 2, 3, 6, 7 and 8
    ''' numeric fields, 8 or 9 for IOC against stop loss, 10 alias, and 1 or 8 for the stop-loss
    ''' direction. A bad value is cleared, or the quantity reset to the lot size, mostly with a
    ''' message; several checks end with Exit Sub, which also skips the upper-casing at the end.
    ''' </summary>
    Private Sub DGView_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGView.CellEndEdit
        Try
            Dim objScripMasterForHashTbl As New ScripMasterForHashTbl

            ' Same rule as IsValidFile's first field, at most ten ASCII letters or digits; a bad
            ' code is cleared.
            If e.ColumnIndex = 0 And DGView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value <> vbNullString Then
                Dim re As New System.Text.RegularExpressions.Regex("[^a-zA-Z0-9]")
                If Len(DGView.Rows(e.RowIndex).Cells(0).Value) > 10 Or re.IsMatch(DGView.Rows(e.RowIndex).Cells(0).Value) Then
                    MsgBox("Client Code can only be alphanumeric and not more than 10 characters!", MsgBoxStyle.Critical, "Trade Station")
                    DGView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = ""
                    Exit Sub
                End If
            End If
            If e.ColumnIndex = 8 Or e.ColumnIndex = 7 Or e.ColumnIndex = 6 Or e.ColumnIndex = 3 Or e.ColumnIndex = 2 Then
                ' Non-numeric text is cleared without a message and the cell selected; an empty
                ' cell is left alone.
                If Not IsNumeric(DGView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) And Convert.ToString(DGView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) <> "" Then
                    DGView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Nothing
                    DGView.Rows(e.RowIndex).Cells(e.ColumnIndex).Selected = True
                    Exit Sub
                Else
                    ' Commas are rejected because saved rows are comma-joined: a value like
                    ' "1,000", which IsNumeric accepts where commas group thousands, would become
                    ' two fields.
                    If e.ColumnIndex = 6 Or e.ColumnIndex = 8 Or e.ColumnIndex = 3 Or e.ColumnIndex = 7 Then
                        If CType(IIf(DGView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Is Nothing, "", DGView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value), String).Trim.IndexOf(",") >= 0 Then
                            MsgBox("Invalid value ", MsgBoxStyle.Critical, "Trade Station")
                            DGView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Nothing
                        End If
                    End If
                End If
            End If
            ' Quantity and disclosed quantity can't hold a decimal point, so "2.5" is cleared.
            If e.ColumnIndex = 3 Or e.ColumnIndex = 7 Then
                If CType(IIf(DGView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Is Nothing, "", DGView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value), String).Trim.IndexOf(".") >= 0 Then
                    MsgBox("Invalid quantity ", MsgBoxStyle.Critical, "Trade Station")
                    DGView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Nothing
                End If
            End If
            ' After a rate or stop-loss edit, and when the row's exchange, type and scrip code are
            ' all set and found in g_ScripInHash, both the limit rate and the stop loss are
            ' checked against the scrip's tick size. For N with U the values are multiplied by
            ' 100000 before IsMultipleOfTick; the other pairs pass them unchanged.
            If (e.ColumnIndex = 6 Or e.ColumnIndex = 8) And DGView.Rows(e.RowIndex).Cells("ScripCD").Value <> Nothing And DGView.Rows(e.RowIndex).Cells("Exchange").Value <> Nothing And DGView.Rows(e.RowIndex).Cells("Exch_Type").Value <> Nothing AndAlso g_ScripInHash.ContainsKey(DGView.Rows(e.RowIndex).Cells("Exchange").Value & DGView.Rows(e.RowIndex).Cells("Exch_Type").Value & DGView.Rows(e.RowIndex).Cells("ScripCD").Value) = True Then

                objScripMasterForHashTbl = g_ScripInHash.Item(DGView.Rows(e.RowIndex).Cells("Exchange").Value & DGView.Rows(e.RowIndex).Cells("Exch_Type").Value & DGView.Rows(e.RowIndex).Cells("ScripCD").Value)
                Dim sExch As String = ""
                Dim sExchType As String = ""
                sExch = DGView.Rows(e.RowIndex).Cells("Exchange").Value
                sExchType = DGView.Rows(e.RowIndex).Cells("Exch_Type").Value
                Dim strTickSize As String = objScripMasterForHashTbl.TickSize


                If (sExch = "N" And sExchType = "U") Then
                    If Not Module1.IsMultipleOfTick(DGView.Rows(e.RowIndex).Cells("LRate").Value * 100000, strTickSize, sExch, sExchType) Then
                        MsgBox("Limit price should be in multiple of tick size of the scrip", MsgBoxStyle.Critical, "Trade Station")
                        DGView.Rows(e.RowIndex).Cells("LRate").Value = Nothing
                    End If
                    If Not Module1.IsMultipleOfTick(DGView.Rows(e.RowIndex).Cells("SL_Rate").Value * 100000, strTickSize, sExch, sExchType) Then
                        MsgBox("Stop loss price should be in multiple of tick size of the scrip", MsgBoxStyle.Critical, "Trade Station")
                        DGView.Rows(e.RowIndex).Cells("SL_Rate").Value = Nothing
                    End If
                ElseIf (sExch = "M" And sExchType = "U") Then
                    If Not Module1.IsMultipleOfTick(DGView.Rows(e.RowIndex).Cells("LRate").Value, strTickSize, sExch, sExchType) Then
                        MsgBox("Limit price should be in multiple of tick size of the scrip", MsgBoxStyle.Critical, "Trade Station")
                        DGView.Rows(e.RowIndex).Cells("LRate").Value = Nothing
                    End If

                    If Not Module1.IsMultipleOfTick(DGView.Rows(e.RowIndex).Cells("SL_Rate").Value, strTickSize, sExch, sExchType) Then
                        MsgBox("Stop loss price should be in multiple of tick size of the scrip", MsgBoxStyle.Critical, "Trade Station")
                        DGView.Rows(e.RowIndex).Cells("SL_Rate").Value = Nothing
                    End If
                Else
                    If Not Module1.IsMultipleOfTick(DGView.Rows(e.RowIndex).Cells("LRate").Value, strTickSize, sExch, sExchType) Then
                        MsgBox("Limit price should be in multiple of tick size of the scrip", MsgBoxStyle.Critical, "Trade Station")
                        DGView.Rows(e.RowIndex).Cells("LRate").Value = Nothing
                    End If
                    If Not Module1.IsMultipleOfTick(DGView.Rows(e.RowIndex).Cells("SL_Rate").Value, strTickSize, sExch, sExchType) Then
                        MsgBox("Stop loss price should be in multiple of tick size of the scrip", MsgBoxStyle.Critical, "Trade Station")
                        DGView.Rows(e.RowIndex).Cells("SL_Rate").Value = Nothing
                    End If
                End If
            End If
            ' Disclosed quantity may not exceed quantity and, when above 0, must be at least
            ' CashDiscQtyPercent of it: with quantity 100, disclosed 5 and a setting of 10,
            ' 5/100*100 = 5 is below 10 and the disclosed quantity is cleared.
            If e.ColumnIndex = 3 Or e.ColumnIndex = 7 Then
                If DGView.Rows(e.RowIndex).Cells("Quantity").Value <> Nothing And DGView.Rows(e.RowIndex).Cells("DisQty").Value <> Nothing Then
                    If CInt(DGView.Rows(e.RowIndex).Cells("DisQty").Value) > CInt(DGView.Rows(e.RowIndex).Cells("Quantity").Value) Then
                        MsgBox("Disclosed Quantity can not be more than the quantity!", MsgBoxStyle.Critical, "Trade Station")
                        DGView.Rows(e.RowIndex).Cells("DisQty").Value = Nothing
                    End If
                    If (CDbl(CInt(DGView.Rows(e.RowIndex).Cells("DisQty").Value) / CInt(DGView.Rows(e.RowIndex).Cells("Quantity").Value)) * 100 < GlobalParam.CashDiscQtyPercent And CInt(DGView.Rows(e.RowIndex).Cells("DisQty").Value) > 0) Then
                        MsgBox("Confirm the Quantity/Disclosed Qty!" + vbCrLf + "Disclosed Quantity should be at least " & GlobalParam.CashDiscQtyPercent & "% of order quantity", MsgBoxStyle.Critical, "Trade Station")
                        DGView.Rows(e.RowIndex).Cells("DisQty").Value = Nothing
                    End If
                End If
                ' Quantity is only kept once exchange and type are filled, normally by the scrip
                ' picker; otherwise quantity and disclosed quantity are blanked. Outside the five
                ' exempt pairs, a quantity that isn't a multiple of the market lot is reset to the
                ' lot: lot 50 and quantity 120 give 120 Mod 50 = 20, so the cell becomes 50.
                If DGView.Rows(e.RowIndex).Cells("Quantity").Value <> Nothing And DGView.Rows(e.RowIndex).Cells("Exchange").Value <> Nothing And DGView.Rows(e.RowIndex).Cells("exch_type").Value <> Nothing Then
                    Dim objExch As String = DGView.Rows(e.RowIndex).Cells("Exchange").Value
                    Dim objExchType As String = DGView.Rows(e.RowIndex).Cells("Exch_Type").Value
                    Dim strScripCd As String = DGView.Rows(e.RowIndex).Cells("ScripCD").Value.ToString
                    If g_ScripInHash.ContainsKey(objExch & objExchType & strScripCd) = True Then
                        objScripMasterForHashTbl = g_ScripInHash.Item(objExch & objExchType & strScripCd)

                        If Not ((objExch = "N" And objExchType = "U") Or (objExch = "M" And objExchType = "U") Or (objExch = "M" And objExchType = "D") Or (objExch = "N" And objExchType = "X") Or (objExch = "N" And objExchType = "S")) Then
                            If CInt(Me.DGView.Rows(e.RowIndex).Cells("Quantity").Value) Mod CInt(objScripMasterForHashTbl.MktLot) <> 0 Then
                                MsgBox("Quantity should be in multiple of lot size of the scrip, i.e." & objScripMasterForHashTbl.MktLot, MsgBoxStyle.Critical, "Trade Station")
                                DGView.Rows(e.RowIndex).Cells("Quantity").Value = objScripMasterForHashTbl.MktLot
                            End If
                            If CInt(Me.DGView.Rows(e.RowIndex).Cells("DisQty").Value) Mod CInt(objScripMasterForHashTbl.MktLot) <> 0 Then
                                MsgBox("Disclosed Quantity should be in multiple of lot size of the scrip, i.e." & objScripMasterForHashTbl.MktLot, MsgBoxStyle.Critical, "Trade Station")
                                DGView.Rows(e.RowIndex).Cells("DisQty").Value = Nothing
                            End If
                        End If
                    End If
                Else
                    DGView.Rows(e.RowIndex).Cells("Quantity").Value = ""
                    DGView.Rows(e.RowIndex).Cells("disqty").Value = ""
                    Exit Sub
                End If
            End If


            ' A non-zero stop loss blocks IOC on the same row; "0" means no stop loss.
            If (e.ColumnIndex = 8 Or e.ColumnIndex = 9) AndAlso (Val(DGView.Rows(e.RowIndex).Cells("SL_Rate").Value & "") <> 0 And DGView.Rows(e.RowIndex).Cells("ChkIOC").Value = 1) Then
                MsgBox("IOC not allowed with Stop Loss!", MsgBoxStyle.Critical, "Trade Station")
                DGView.Rows(e.RowIndex).Cells("ChkIOC").Value = Nothing
                Exit Sub
            End If

            ' Zero or negative quantity, rate and disclosed quantity are cleared; stop loss is
            ' cleared only below zero, so 0 stays as the no-stop-loss value.
            If e.ColumnIndex = 3 Or e.ColumnIndex = 6 Or e.ColumnIndex = 7 Or e.ColumnIndex = 8 Then
                If DGView.Rows(e.RowIndex).Cells("Quantity").Value <> Nothing AndAlso DGView.Rows(e.RowIndex).Cells("Quantity").Value <= 0 Then
                    DGView.Rows(e.RowIndex).Cells("Quantity").Value = Nothing
                End If
                If DGView.Rows(e.RowIndex).Cells("LRate").Value <> Nothing AndAlso DGView.Rows(e.RowIndex).Cells("LRate").Value <= 0 Then
                    DGView.Rows(e.RowIndex).Cells("LRate").Value = Nothing
                End If

                If DGView.Rows(e.RowIndex).Cells("DisQty").Value <> Nothing AndAlso DGView.Rows(e.RowIndex).Cells("DisQty").Value <= 0 Then
                    DGView.Rows(e.RowIndex).Cells("DisQty").Value = Nothing
                End If
                If DGView.Rows(e.RowIndex).Cells("SL_Rate").Value <> Nothing AndAlso DGView.Rows(e.RowIndex).Cells("SL_Rate").Value < 0 Then
                    DGView.Rows(e.RowIndex).Cells("SL_Rate").Value = Nothing
                End If
            End If

            ' The alias follows the client code rule of at most ten ASCII letters or digits.
            If e.ColumnIndex = 10 And DGView.Rows(e.RowIndex).Cells("Alias_Code").Value <> Nothing Then
                Dim re As New System.Text.RegularExpressions.Regex("[^a-zA-Z0-9]")
                If Len(DGView.Rows(e.RowIndex).Cells("Alias_Code").Value) > 10 Or re.IsMatch(DGView.Rows(e.RowIndex).Cells("Alias_Code").Value) Then
                    MsgBox("Length of Alias code exceeded OR" & vbCrLf & "Alias code is not alphanumeric", MsgBoxStyle.Critical, "Trade Station")
                    DGView.Rows(e.RowIndex).Cells("Alias_Code").Value = Nothing
                    Exit Sub
                End If
            End If
            If e.RowIndex > -1 Then
                ' A positive stop loss is compared with the limit rate: for a buy it must not be
                ' above it, and for a sell not below it. Buying at 18 with stop loss 19 clears the
                ' stop loss; selling at 18 with stop loss 17 does too.
                If e.ColumnIndex = 1 Or e.ColumnIndex = 8 Then

                    If CDbl(DGView.Rows(e.RowIndex).Cells("SL_Rate").Value) > 0 Then
                        If (DGView.Rows(e.RowIndex).Cells("B_S").Value = "B") Then
                            If CDbl(DGView.Rows(e.RowIndex).Cells("SL_Rate").Value) > CDbl(DGView.Rows(e.RowIndex).Cells("LRate").Value) Then
                                MsgBox("Invalid StopLoss Price for Buy.", MsgBoxStyle.Critical, "Trade Station")
                                DGView.Rows(e.RowIndex).Cells("SL_Rate").Value = Nothing
                                Exit Sub
                            End If
                        ElseIf (DGView.Rows(e.RowIndex).Cells("B_S").Value = "S") Then
                            If CDbl(DGView.Rows(e.RowIndex).Cells("SL_Rate").Value) < CDbl(DGView.Rows(e.RowIndex).Cells("LRate").Value) Then
                                MsgBox("Invalid StopLoss Price for Sell.", MsgBoxStyle.Critical, "Trade Station")
                                DGView.Rows(e.RowIndex).Cells("SL_Rate").Value = Nothing
                                Exit Sub
                            End If
                        End If
                    ElseIf CDbl(DGView.Rows(e.RowIndex).Cells("SL_Rate").Value) < 0 Then
                        DGView.Rows(e.RowIndex).Cells("SL_Rate").Value = Nothing
                        Exit Sub
                    End If
                End If
                ' Reached only when no check above exited early; the edited value is upper-cased
                ' so saved rows follow the capital-letter rule in the instructions.
                If DGView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value <> Nothing Then
                    DGView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = DGView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString.ToUpper
                End If
            End If
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.Message)

        End Try
    End Sub

    Private Sub DGView_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DGView.CellValidating
    End Sub

    Private Sub DGView_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DGView.CellBeginEdit
    End Sub

    ''' <summary>
    ''' Having a DataError handler attached, even an empty one, stops DataGridView from showing its
    ''' default error dialog when a cell value can't be converted or committed.
    ''' </summary>
    Private Sub DGView_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DGView.DataError

    End Sub

    ''' <summary>
    ''' Draws each tab by hand: the selected tab is filled with clrDARKRED and labelled in bold
    ''' white, the others white with bold dark red text, centred both ways. Only the brush, format
    ''' and font created here are disposed; the shared Brushes instances are not.
    ''' </summary>
    Private Sub TabControl_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles TabControl.DrawItem
        Dim rLBR As RectangleF
        Try
            rLBR = CType(e.Bounds, RectangleF)

            Dim brushBack As New SolidBrush(clrDARKRED)
            Dim drawFormat As New StringFormat
            Dim boldFont As New Font(e.Font, FontStyle.Bold)
            drawFormat.Alignment = StringAlignment.Center
            drawFormat.LineAlignment = StringAlignment.Center

            If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                e.Graphics.FillRectangle(brushBack, e.Bounds)
                e.Graphics.DrawString(Me.TabControl.TabPages(e.Index).Text, boldFont, Brushes.White, rLBR, drawFormat)
            Else
                e.Graphics.FillRectangle(Brushes.White, e.Bounds)
                e.Graphics.DrawString(Me.TabControl.TabPages(e.Index).Text, boldFont, Brushes.DarkRed, rLBR, drawFormat)
            End If
            boldFont.Dispose()
            drawFormat.Dispose()
            brushBack.Dispose()
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
