' Lets a trader place many orders at once, either from a comma-separated text file or from rows
' typed into an entry grid, and sends each order through BulkUploadOrder one line at a time. On
' the file path, btnBrowse_Click picks the file, btnUpload_Click checks it with IsValidFile,
' enforces the per-file limit in m_BulkOrderCnt and previews it in GridView, and btnSend_Click
' rereads the same path line by line to send it. On the grid path, DGView_CellEndEdit and the
' scrip picker keep DGView cells in range, and btnSave_Click or btnCreateNSend_Click turn complete
' rows into the same file format; btnCreateNSend_Click then sends that file. Both senders write
' accepted orders to one log and rejected lines to an error log under the Logs folder, pausing
' GeneralSetting.BulkUploadTime between orders.
Imports System.IO
Imports System.Drawing
Imports System.Text.RegularExpressions
Imports Functions

''' <summary>
''' DGView is the entry grid for typed orders and GridView the read-only preview of a loaded file;
''' the limit fetched on load also decides how many blank rows DGView starts with.
''' </summary>
Public Class frmBulkUpload

    ' this varible is used to hold the max allowed count from the web service
    Dim m_BulkOrderCnt As Integer = -1

    ''' <summary>
    ''' Sets up both grids and the instruction text, then asks the web service for the order limit.
    ''' Funds clients get the eCash limit and a plain text box in place of DGView column 0; eCash
    ''' and eFO clients get the limit for their own type. For any other client type the call is
    ''' skipped, m_BulkOrderCnt stays -1 and no rows are added. Any exception is logged and the
    ''' remaining setup steps after it are skipped.
    ''' </summary>
    Private Sub frmBulkUpload_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            'Following condition will enable or disable alias column according to preference setting
            If g_AliasCode = True Then
                DGView.Columns("Alias_Code").Visible = True
                GridView.Columns("AliasCode").Visible = True
            ElseIf g_AliasCode = False Then
                DGView.Columns("Alias_Code").Visible = False
                GridView.Columns("AliasCode").Visible = False
            End If

            Dim ColVal As Integer
            Dim i As Integer


            Dim column0 As New DataGridViewTextBoxColumn


            Dim RTFont As New System.Drawing.Font("Arial", 9, FontStyle.Regular)

            ' The format described here matches the 8-or-9 field rule in IsValidFile: the first
            ' example ends in a comma, so it splits into 9 fields with an empty alias, while the
            ' second has a filled ninth field.
            RTBInstr.Text = "1) File should be created with NO HEADERS FOR THE COLUMNS" & vbCrLf _
                                    & "2) All Parameters in File have to be in Capital Letters, but column values will be comma separated," _
                                    & vbCrLf & "3) File has to be a text File (i.e. FileName.txt) " _
                                    & vbCrLf & "4) File format should be as shown below:" _
                                    & vbCrLf & "   Clientcode,B/S,ScripCode (Token),Quantity,Rate,Disclosed Quantity,Stop Loss Rate,IOC,Alias Code(optional)" _
                                    & vbCrLf + vbCrLf & "  For Example:" _
                                    & vbCrLf + "  CLIENTID,B,8954,1,18,0,0,0,         (Buy Order with no Stop Loss with no Alias Code)" _
                                    & vbCrLf & "  CLIENTID,S,8954,5,18,0,0,0,ABC123         (Sell Order with no Stop Loss with Alias Code)" & vbCrLf
            RTBInstr.BackColor = Color.White
            RTBInstr.ForeColor = Color.Red
            RTBInstr.Font = RTFont
            btnCreateNSend.Enabled = True

            ' condition is true for Funds Clients
            If GlobalParam.iClientType = ClientType.eFund Then
                m_BulkOrderCnt = WebSerMethod.BulkOrderCount(ClientType.eCash)
                ' Rows.Add with an integer adds that many empty rows, so the grid starts with
                ' m_BulkOrderCnt blank order lines and the label below reports the resulting row
                ' count.
                DGView.Rows.Add(m_BulkOrderCnt)
                With DGView
                    .Columns(0).Frozen = False
                    ' Removing and reinserting column 0 swaps its designer column type for a plain
                    ' text box column; the new column keeps the name Clienttype, while the rest of
                    ' this form reads column 0 by index only.
                    .Columns.RemoveAt(0)
                    .Columns.Insert(0, column0)
                    .Columns(0).Frozen = False
                    .Columns(0).Name = "Clienttype"
                    .Columns(0).HeaderText = "Client Code*"
                    .Columns(0).ToolTipText = "Client Code"
                    .Columns(0).Width = 80
                End With
            ElseIf GlobalParam.iClientType = ClientType.eCash Or GlobalParam.iClientType = ClientType.eFO Then
                m_BulkOrderCnt = WebSerMethod.BulkOrderCount(GlobalParam.iClientType)
                DGView.Rows.Add(m_BulkOrderCnt)
            End If
            Label1.Text = "Total Orders can be placed at once: " & DGView.Rows.Count

            DGView.Focus()
            ClintID.MaxDropDownItems = 10

            For i = 0 To CTCLClientList.Count - 1
                ClintID.Items.Add(CTCLClientList(i).ToString())
            Next

            ' The loop bound comes from DGView, so GridView must have at least as many columns as
            ' DGView; otherwise indexing GridView throws and the scrip column styling below is
            ' skipped.
            For ColVal = 0 To DGView.ColumnCount - 1
                DGView.Columns(ColVal).SortMode = DataGridViewColumnSortMode.NotSortable
                GridView.Columns(ColVal).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            ' default cell view as per the scrip cd col
            ScripCD.DefaultCellStyle.BackColor = Color.DarkRed
            ScripCD.DefaultCellStyle.ForeColor = Color.White
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub


    ''' <summary>
    ''' Both counters are cleared before the dialog opens, so counts from an earlier send disappear
    ''' even if the user cancels; only a chosen path fills txtFileLocation and enables btnUpload.
    ''' </summary>
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Try
            Dim ClntId As String
            ofdOpen1.ValidateNames = True
            ofdOpen1.FileName = ""
            lblErrorCount.Text = "Error Count : 0"
            lblCount.Text = "0"
            ofdOpen1.Filter = "Text File (*.txt)|*.txt"
            ofdOpen1.ShowDialog()
            ClntId = ofdOpen1.FileName
            If ClntId <> "" Then
                txtFileLocation.Text = ofdOpen1.FileName
                btnUpload.Enabled = True
            Else
                txtFileLocation.Text = ""
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Switches the file-tab controls on or off as one group while a file is being read or sent, so
    ''' Browse, Upload, Send and Close cannot be clicked midway; callers that need btnUpload or
    ''' btnSend in another state set them again right after calling this.
    ''' </summary>
    Private Sub EnableDisableControls(ByVal Status As Boolean)
        Try
            btnBrowse.Enabled = Status
            btnClose.Enabled = Status
            btnUpload.Enabled = Status
            txtFileLocation.Enabled = Status
            btnSend.Enabled = Status
            GridView.Enabled = Status
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the chosen file, rejects it if IsValidFile finds a line with the wrong field count,
    ''' rejects it if it has more lines than m_BulkOrderCnt (funds clients are exempt), and
    ''' otherwise shows each non-blank line in GridView, one field per cell. Nothing is sent here;
    ''' btnSend_Click rereads the same path from txtFileLocation.
    ''' </summary>
    Private Sub btnUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpload.Click
        Dim sFilePath As String
        Dim sFileData As String = ""
        Dim sDataRow As String = ""
        Dim sDataArr() As String
        Dim i As Integer = 0
        Dim a As Integer
        Dim sTempArr() As String
        Dim j As Integer
        Dim srInPutFile As StreamReader

        Try

            GridView.Rows.Clear()
            EnableDisableControls(False)
            lblOrdCount.Text = ""

            Me.Cursor = Cursors.WaitCursor
            ' A Nothing result resets the tab and leaves through Exit Try, which still reaches the
            ' cursor reset at the end of the method.
            srInPutFile = MyFileIO.ReadFile(Trim(txtFileLocation.Text))

            If srInPutFile Is Nothing Then
                EnableDisableControls(True)
                Me.Cursor = Cursors.Default
                btnUpload.Enabled = False
                txtFileLocation.Text = ""
                btnSend.Enabled = False
                Exit Try
            Else
                ' The whole file is taken into one string here, so from now on the reader is only
                ' kept so it can be closed.
                sFileData = srInPutFile.ReadToEnd
                ' IsValidFile has already reset the controls, so only the cursor is restored and the file closed here.
                If IsValidFile(sFileData) = False Then
                    MsgBox("This is not a valid file format!", MsgBoxStyle.Critical, "Trader Treminal")
                    Me.Cursor = Cursors.Default
                    srInPutFile.Close()
                    Exit Sub
                End If

            End If
            If sFileData IsNot Nothing Then
                Try
                    ' Blank lines inside the file count toward Length, but trailing line breaks
                    ' are dropped first. For example, three order lines that each end in CRLF give
                    ' 3 pieces, and all 3 are counted against m_BulkOrderCnt.
                    sDataArr = Split(sFileData.TrimEnd(ControlChars.Cr, ControlChars.Lf), vbCrLf)

                    ' Going over the limit closes the whole form, not just the preview. Example:
                    ' with a limit of 50, a file of 51 order lines shows the message and the form
                    ' closes.
                    If sDataArr.Length > m_BulkOrderCnt And GlobalParam.iClientType <> ClientType.eFund Then ' actual condition is Not FUND
                        MsgBox("Only " & m_BulkOrderCnt & " orders are allowed to be uploaded using single file." & vbCrLf & "There are " & (sDataArr.Length) & " orders in your File.", MsgBoxStyle.Information, "Trader Terminal")
                        txtFileLocation.Text = ""
                        Me.Close()
                        srInPutFile.Close()
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If

                    ' Rows are sized for every piece first, blank ones included, and blank pieces
                    ' remove a row as they are met. Example: lines A, blank, B give RowCount 3; A
                    ' fills row 0 and i becomes 1; the blank at a = 1 removes row 1, leaving 2
                    ' rows; B then fills row i = 1.
                    GridView.RowCount = sDataArr.Length
                    ' Nine columns fit the longest allowed line; an 8-field line leaves the ninth
                    ' cell empty.
                    GridView.ColumnCount = 9
                    i = 0

                    For a = 0 To sDataArr.Length - 1

                        If sDataArr(a).Trim() <> "" Then

                            sTempArr = Split(sDataArr(a), ",")
                            ' UBound here is 7 or 8 because IsValidFile already passed every
                            ' non-blank line, so j stays inside the nine columns.
                            For j = 0 To UBound(sTempArr)
                                GridView.Rows(i).Cells(j).Value = sTempArr(j)
                            Next
                            i = i + 1

                        Else
                            If GridView.RowCount > a Then
                                GridView.Rows.RemoveAt(a)
                            End If
                        End If
                        ' Pumping messages per line keeps the form painting while a long file is
                        ' loaded.
                        System.Windows.Forms.Application.DoEvents()
                    Next
                    ' i counts only the non-blank lines placed in the grid, so it can be smaller
                    ' than the piece count checked against the limit.
                    lblOrdCount.Text = "Total orders : " & i
                Catch ex As Exception
                    ErrorLog(ex.StackTrace, ex.ToString)
                    Me.Cursor = Cursors.Default
                End Try
            End If
            srInPutFile.Close()

            EnableDisableControls(True)
            btnUpload.Enabled = False
            GridView.Focus()
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ' A failure outside the inner Try closes the reader if it was opened and re-enables
            ' the tab, ending with btnUpload off.
            btnUpload.Enabled = True
            ErrorLog(ex.StackTrace, ex.ToString)
            If Not srInPutFile Is Nothing Then
                srInPutFile.Close()

            End If

            EnableDisableControls(True)
            btnUpload.Enabled = False
        End Try

        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Splits the text on CRLF and accepts it only if every non-blank line has 8 or 9
    ''' comma-separated fields; a line ending in a comma counts its empty last field, so
    ''' CLIENTID,B,8954,1,18,0,0,0, has 9. On the first bad line it resets the file tab before
    ''' returning False. The counter i is an Int16, so text of more than 32767 pieces overflows it
    ''' and the Catch logs the error and returns False.
    ''' </summary>
    Public Function IsValidFile(ByVal Line As String) As Boolean
        Dim sFileRows() As String
        Dim sColumn() As String
        Dim i As Int16
        Try

            sFileRows = Split(Line, vbCrLf)

            For i = 0 To sFileRows.Length - 1

                If sFileRows(i).Trim() <> "" Then

                    sColumn = Split(sFileRows(i), ",")
                    ' Because the split is a plain comma split, a comma inside a value adds a
                    ' field and the line fails this count.
                    If sColumn.Length <> 8 And sColumn.Length <> 9 Then
                        EnableDisableControls(True)
                        btnSend.Enabled = False
                        txtFileLocation.Text = ""
                        btnUpload.Enabled = False
                        Return False
                    End If

                End If
            Next i

            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' After the user confirms, rereads the file at txtFileLocation with ReadLine, so CR, LF and
    ''' CRLF line ends all work here, and sends each non-blank line as one order. Each line is
    ''' either passed to BulkUploadOrder and counted as sent or as an error, or rejected by the
    ''' checks below and written to the error log. A line with the wrong field count stops the run
    ''' at that point, and orders before it stay sent.
    ''' </summary>
    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        Dim lstr_DataRow As String
        Dim srInFile As StreamReader
        Dim sDataArr() As String
        Dim lb_LastFlag As Boolean
        Dim iErrCount As Int32
        Dim nCount As Long
        Dim i As Integer
        ' "HH" is the 24-hour clock, so a send at 14:05:09 gets the time part 140509.
        Dim sOrdFile As String = Application.StartupPath & "\Logs\UploadFile" & Format(GetDate(), "yyyyMMddHHmmss") & ".txt"
        ' Both log names come from GetDate at the moment of the click, so every line of one run
        ' goes to the same pair of files.
        Dim sErrlogFile As String = Application.StartupPath & "\Logs\UploadErrFile" & Format(GetDate(), "yyyyMMddHHmmss") & ".txt"
        Dim vOrdNo As String = ""
        Try
            ' Answering No clears the path and the preview, so the file has to be browsed and
            ' loaded again before it can be sent.
            If MsgBox("Do you want to send the bulk order file?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Message") = MsgBoxResult.No Then
                txtFileLocation.Text = ""
                GridView.Rows.Clear()
                Exit Sub
            Else
                btnUpload.Enabled = False
                EnableDisableControls(False)
                lblErrorCount.Text = "Error Count : " & iErrCount
                lblCount.Text = "Sent Count : " & nCount
                ' With a blank path nothing is read or sent; only btnUpload is switched back on.
                If Trim(txtFileLocation.Text) <> "" Then

                    srInFile = MyFileIO.ReadFile(Trim(txtFileLocation.Text))
                    lstr_DataRow = srInFile.ReadLine
                    DGView.Enabled = False
                    btnCreateNSend.Enabled = False
                    btnSave.Enabled = False

                    Do While lstr_DataRow IsNot Nothing

                        If lstr_DataRow.Trim() = "" Then
                            lstr_DataRow = srInFile.ReadLine
                        Else
                            ' i counts only non-blank lines, so Line No in the logs is the
                            ' position among non-blank lines; with one blank line at the top, the
                            ' third physical line is logged as Line No 2.
                            i = i + 1
                            Try
                                sDataArr = Split(lstr_DataRow, ",")
                                ' An upper bound of 7 or 8 means 8 or 9 fields, the same rule as
                                ' IsValidFile, applied again because the file is reread from disk
                                ' at send time.
                                If sDataArr.GetUpperBound(0) <> 7 And sDataArr.GetUpperBound(0) <> 8 Then
                                    MsgBox("This is not a valid file format", MsgBoxStyle.Critical, "Message")
                                    srInFile.Close()
                                    DGView.Enabled = True
                                    btnCreateNSend.Enabled = True
                                    btnSave.Enabled = True
                                    EnableDisableControls(True)
                                    Exit Sub
                                End If
                                ' When a ninth field exists and is blank, Continue For skips the
                                ' blank check for that field only, so an empty alias is allowed.
                                For j As Int16 = 0 To sDataArr.Length - 1
                                    ' This alias check sits inside the field loop, so an alias
                                    ' longer than 10 characters is caught on the first pass (j =
                                    ' 0) and the line is skipped before any other field is
                                    ' checked.
                                    If sDataArr.GetUpperBound(0) = 8 Then
                                        If Trim(sDataArr(8).ToUpper) = "" Then
                                            If j = 8 Then Continue For
                                        ElseIf Len(sDataArr(8)) > 10 Then
                                            iErrCount = iErrCount + 1

                                            lblErrorCount.Text = "Error Count : " & iErrCount
                                            MyFileIO.WriteToFile(sErrlogFile, sDataArr(8) & "|Line No " & i & ",Length of Alias code more than 10. " & j + 1 & vbCrLf, False)
                                            GoTo skipCheck
                                        End If
                                    End If
                                    ' A blank field is logged with its 1-based position and the
                                    ' line is skipped; for example a blank rate, index 4, is
                                    ' logged as parameter 5.
                                    If Trim(sDataArr(j).ToUpper) = "" Then
                                        iErrCount = iErrCount + 1

                                        lblErrorCount.Text = "Error Count : " & iErrCount
                                        MyFileIO.WriteToFile(sErrlogFile, sDataArr(j) & "|Line No " & i & ",Parameter was blank. " & j + 1 & vbCrLf, False)
                                        GoTo skipCheck
                                    End If
                                Next

                                ' The IOC text is compared with a number, so it is converted
                                ' first: "1" and "0" set the flag, another number such as 2 is
                                ' logged as missing, and non-numeric text throws a conversion
                                ' error that the Catch counts.
                                If sDataArr(7) = 1 Then
                                    lb_LastFlag = True
                                ElseIf sDataArr(7) = 0 Then
                                    lb_LastFlag = False
                                Else
                                    iErrCount = iErrCount + 1
                                    lblErrorCount.Text = "Error Count : " & iErrCount
                                    MyFileIO.WriteToFile(sErrlogFile, sDataArr(0) & "|Line No " & i & ",IOC flag was missing" & vbCrLf, False)
                                    GoTo skipCheck
                                End If
                                If sDataArr.GetUpperBound(0) = 8 Then

                                    ' Fields are converted in the call with CLng, CInt and CDbl; a
                                    ' value that does not convert throws into the Catch, which
                                    ' logs the raw line. An empty return from BulkUploadOrder
                                    ' counts as sent, and any other return is counted as an error
                                    ' and written after the fields as the reason.
                                    vOrdNo = BulkUploadOrder(Trim(sDataArr(0).ToUpper), Trim(sDataArr(1).ToUpper), CLng(sDataArr(2)), CInt(sDataArr(3)), CDbl(sDataArr(4)), CInt(sDataArr(5)), CDbl(sDataArr(6)), lb_LastFlag, Trim(sDataArr(8).ToUpper))
                                    If vOrdNo = "" Then
                                        nCount = nCount + 1
                                        lblCount.Text = "Sent Count : " & nCount
                                        MyFileIO.WriteToFile(sOrdFile, sDataArr(0) & "," & sDataArr(1) & "," & CLng(sDataArr(2)) & "," & CInt(sDataArr(3)) & "," & CDbl(sDataArr(4)) & "," _
                                        & CInt(sDataArr(5)) & "," & CDbl(sDataArr(6)) & "," & lb_LastFlag & "," & sDataArr(8) & vbCrLf, False)

                                    Else
                                        iErrCount = iErrCount + 1
                                        lblErrorCount.Text = "Error Count : " & iErrCount
                                        MyFileIO.WriteToFile(sErrlogFile, sDataArr(0) & "," & sDataArr(1) & "," & CLng(sDataArr(2)) & "," & CInt(sDataArr(3)) & "," & CDbl(sDataArr(4)) & "," _
                                        & CInt(sDataArr(5)) & "," & CDbl(sDataArr(6)) & "," & lb_LastFlag & "," & sDataArr(8) & "," & vOrdNo & vbCrLf, False)
                                    End If
                                Else

                                    ' An 8-field line is sent with an empty alias and is logged
                                    ' with NOALIAS in the ninth position.
                                    vOrdNo = BulkUploadOrder(Trim(sDataArr(0).ToUpper), Trim(sDataArr(1).ToUpper), CLng(sDataArr(2)), CInt(sDataArr(3)), CDbl(sDataArr(4)), CInt(sDataArr(5)), CDbl(sDataArr(6)), lb_LastFlag, "")

                                    If vOrdNo = "" Then
                                        nCount = nCount + 1
                                        lblCount.Text = "Sent Count : " & nCount

                                        MyFileIO.WriteToFile(sOrdFile, sDataArr(0) & "," & sDataArr(1) & "," & CLng(sDataArr(2)) & "," & CInt(sDataArr(3)) & "," & CDbl(sDataArr(4)) & "," _
                                       & CInt(sDataArr(5)) & "," & CDbl(sDataArr(6)) & "," & lb_LastFlag & ", NOALIAS" & vbCrLf, False)
                                    Else
                                        iErrCount = iErrCount + 1
                                        lblErrorCount.Text = "Error Count : " & iErrCount
                                        MyFileIO.WriteToFile(sErrlogFile, sDataArr(0) & "," & sDataArr(1) & "," & CLng(sDataArr(2)) & "," & CInt(sDataArr(3)) & "," & CDbl(sDataArr(4)) & "," _
                                      & CInt(sDataArr(5)) & "," & CDbl(sDataArr(6)) & "," & lb_LastFlag & ", NOALIAS," & vOrdNo & vbCrLf, False)
                                    End If
                                End If

                            Catch ex As Exception
                                ' The upper bound test picks the log form: a line split into more
                                ' than one piece is logged with its first field and raw text,
                                ' otherwise only the line number and the exception.
                                iErrCount = iErrCount + 1
                                lblErrorCount.Text = "Error Count : " & iErrCount
                                If sDataArr.GetUpperBound(0) > 0 Then
                                    MyFileIO.WriteToFile(sErrlogFile, sDataArr(0) & "|Line No:" & i & ")  : " & lstr_DataRow & " , " & ex.ToString & vbCrLf, False)
                                Else
                                    MyFileIO.WriteToFile(sErrlogFile, "Line No " & i & "," & ex.ToString & vbCrLf, False)
                                End If
                            End Try
skipCheck:
                            lstr_DataRow = srInFile.ReadLine
                            ' The thread sleeps on the UI thread between orders, and messages are
                            ' pumped first so the counts on the labels repaint between orders.
                            System.Windows.Forms.Application.DoEvents()
                            System.Threading.Thread.Sleep(GeneralSetting.BulkUploadTime)
                        End If
                    Loop
                    ' After the last line the grid tab is re-enabled and btnUpload and btnSend are
                    ' left off, so the same file has to be loaded again before another send.
                    DGView.Enabled = True
                    btnCreateNSend.Enabled = True
                    btnSave.Enabled = True
                    srInFile.Close()

                    MsgBox("Upload complete", MsgBoxStyle.OkOnly, "Trader Terminal")
                    txtFileLocation.Text = ""
                    btnUpload.Enabled = False

                    EnableDisableControls(True)
                    btnUpload.Enabled = False
                    btnSend.Enabled = False

                Else
                    btnUpload.Enabled = True
                End If
            End If
        Catch ex As Exception
            ' A failure outside the per-line Try closes the reader if it was opened and re-enables
            ' both tabs.
            btnUpload.Enabled = True
            ErrorLog(ex.StackTrace, ex.ToString)

            If Not srInFile Is Nothing Then srInFile.Close()
            EnableDisableControls(True)
            DGView.Enabled = True
            btnCreateNSend.Enabled = True
            btnSave.Enabled = True

        End Try

    End Sub

    ''' <summary>
    ''' Builds the comma-separated order text from complete DGView rows, saves it to a file the user
    ''' picks, then reads that file back and sends each line much as btnSend_Click does, counting on
    ''' lblOrderCount and lblErrCount. The row-building loop is the same as in btnSave_Click, so a
    ''' change to the format has to be made in both.
    ''' </summary>
    Private Sub btnCreateNSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateNSend.Click
        Dim sDataArr() As String
        Dim nCol As Int32
        Dim RowCnt As Integer
        Dim sMsg As String
        Dim sDataRow As String

        Try
            sDataRow = ""
            sMsg = ""
            RowCnt = 0
            nCol = 0
            While RowCnt <= DGView.Rows.Count - 1
                For nCol = 0 To DGView.ColumnCount - 1
                    If nCol = 0 Then
                        ' A row is taken only when cells 0 to 4 all have values; otherwise Exit
                        ' For leaves sDataRow empty and the row is dropped.
                        If DGView.Rows(RowCnt).Cells(0).Value = Nothing Or DGView.Rows(RowCnt).Cells(1).Value = Nothing Or DGView.Rows(RowCnt).Cells(2).Value = Nothing Or DGView.Rows(RowCnt).Cells(3).Value = Nothing Or DGView.Rows(RowCnt).Cells(4).Value = Nothing Then
                            Exit For
                        End If
                    End If
                    If nCol = 8 Then
                        ' An empty alias ends the row right after the comma that follows field 7,
                        ' so the line still splits into 9 fields with a blank last one. Example: a
                        ' row with only C1, B, 8954, 1 and 18 entered becomes
                        ' C1,B,8954,1,18,0,0,0, with each empty optional cell written as 0.
                        If DGView.Rows(RowCnt).Cells(nCol).Value = Nothing Then
                            sDataRow = sDataRow & ""
                            Exit For
                        Else
                            sDataRow = sDataRow & (DGView.Rows(RowCnt).Cells(nCol).Value)
                        End If

                    ElseIf nCol = 7 Then
                        If DGView.Rows(RowCnt).Cells(nCol).Value = Nothing Then
                            sDataRow = sDataRow & "0" & ","
                        Else
                            sDataRow = sDataRow & (DGView.Rows(RowCnt).Cells(nCol).Value) & ","
                        End If
                    Else
                        If DGView.Rows(RowCnt).Cells(nCol).Value = Nothing Then
                            sDataRow = sDataRow & "0" & ","
                        Else
                            sDataRow = sDataRow & (DGView.Rows(RowCnt).Cells(nCol).Value) & ","
                        End If
                    End If
                Next nCol

                ' Kept rows are joined with CRLF; dropped rows leave no blank line behind.
                If sDataRow <> "" Then
                    sMsg = sMsg & sDataRow & vbCrLf
                    sDataRow = ""
                End If
                RowCnt = RowCnt + 1
            End While

            If sMsg = "" Then
                MsgBox("There are no proper orders to send!", MsgBoxStyle.Exclamation, "Trader terminal")
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            ' Declining here leaves the grid as it is, and no file is written.
            If MsgBox("Do you want to send the bulk orders?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Message") = vbNo Then Exit Sub


            Dim lSFD As SaveFileDialog
            Dim FileName As String
            Dim sFileName As String = "BulkUpload" & Format(GetDate(), "yyyyMMdd_HHmmss")

            Me.Cursor = Cursors.WaitCursor
            lSFD = New SaveFileDialog()
            lSFD.Filter = "txt files (*.txt)|*.txt"
            lSFD.FileName = sFileName
            Me.Cursor = Cursors.Default
            MsgBox("Please save the orders in file before uploading!", MsgBoxStyle.Exclamation, "Trader Terminal")
            If lSFD.ShowDialog() = DialogResult.Cancel Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            sFileName = lSFD.FileName
            ' A StreamWriter opened with only a path overwrites an existing file. WriteLine adds
            ' one more line break after the last CRLF, so the file ends in a blank line, which the
            ' read loop skips.
            Dim sw3 As New System.IO.StreamWriter(sFileName)
            sw3.WriteLine(sMsg)
            sw3.Close()
            Me.Cursor = Cursors.Default
            Dim lb_LastFlag As Boolean
            Dim iErrCount As Int32
            Dim nCount As Int32
            Dim i As Integer
            Dim sOrdFile As String = Application.StartupPath & "\Logs\CreateUpload" & Format(GetDate(), "yyyyMMddHHmmss") & ".txt"
            Dim sErrlogFile As String = Application.StartupPath & "\Logs\CreateUploadErr" & Format(GetDate(), "yyyyMMddHHmmss") & ".txt"
            Dim srInfile As StreamReader
            Dim Str_Row As String
            Dim vOrd_No As String = ""

            srInfile = MyFileIO.ReadFile(Trim(sFileName))
            Str_Row = srInfile.ReadLine
            DGView.Enabled = False
            btnCreateNSend.Enabled = False
            btnSave.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            GridView.Enabled = False
            EnableDisableControls(False)
            ' At end of file ReadLine returns Nothing; Nothing also compares equal to an empty
            ' string, so both tests are false and the loop stops.
            While Str_Row IsNot Nothing Or Str_Row <> ""
                If Str_Row.Trim() = "" Then
                    Str_Row = srInfile.ReadLine
                Else
                    i = i + 1

                    Try
                        sDataArr = Split(Str_Row, ",")
                        If sDataArr.GetUpperBound(0) <> 7 And sDataArr.GetUpperBound(0) <> 8 Then
                            MsgBox("This is not a valid file format", MsgBoxStyle.Critical, "Message")
                            srInfile.Close()
                            EnableDisableControls(True)
                            DGView.Enabled = True
                            btnCreateNSend.Enabled = True
                            btnSave.Enabled = True
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If

                        For j As Int16 = 0 To sDataArr.Length - 1
                            ' Field 8 is read on every pass, so an 8-field line throws here and is
                            ' counted by the catch. A blank alias skips the blank check for the
                            ' whole line.
                            If Trim(sDataArr(8).ToUpper) = "" Then
                                Continue For
                            End If

                            ' Unlike the file send, this test has no Trim, so only an exactly
                            ' empty field is caught; a field of spaces goes on to the conversions,
                            ' where a numeric field throws into the Catch.
                            If sDataArr(j) = "" Then
                                iErrCount = iErrCount + 1

                                lblErrCount.Text = "Error Count : " & iErrCount
                                MyFileIO.WriteToFile(sErrlogFile, sDataArr(j) & "|Line No " & i & ",Parameter was blank. " & j + 1 & vbCrLf, False)
                                GoTo SkipError
                            End If
                        Next
                        If sDataArr(7) = 1 Then
                            lb_LastFlag = True
                        ElseIf sDataArr(7) = 0 Then
                            lb_LastFlag = False
                        Else

                            iErrCount = iErrCount + 1
                            lblErrCount.Text = "Error Count : " & iErrCount
                            MyFileIO.WriteToFile(sErrlogFile, sDataArr(0) & "|Line No " & i & ",IOC flag was missing" & vbCrLf, False)
                            GoTo SkipError
                        End If

                        ' The alias is always taken from field 8; rows built from the grid without
                        ' an alias pass an empty string here.
                        vOrd_No = BulkUploadOrder(Trim(sDataArr(0).ToUpper), Trim(sDataArr(1).ToUpper), CLng(sDataArr(2)), CInt(sDataArr(3)), CDbl(sDataArr(4)), CInt(sDataArr(5)), CDbl(sDataArr(6)), lb_LastFlag, Trim(sDataArr(8).ToUpper))
                        If vOrd_No = "" Then
                            nCount = nCount + 1
                            lblOrderCount.Text = "Sent Count : " & nCount
                            MyFileIO.WriteToFile(sOrdFile, sDataArr(0) & "," & sDataArr(1) & "," & CLng(sDataArr(2)) & "," & CInt(sDataArr(3)) & "," & CDbl(sDataArr(4)) & "," _
                            & CInt(sDataArr(5)) & "," & CDbl(sDataArr(6)) & "," & lb_LastFlag & "," & sDataArr(8) & vbCrLf, False)

                        Else
                            iErrCount = iErrCount + 1
                            lblErrCount.Text = "Error Count : " & iErrCount
                            MyFileIO.WriteToFile(sErrlogFile, sDataArr(0) & "," & sDataArr(1) & "," & CLng(sDataArr(2)) & "," & CInt(sDataArr(3)) & "," & CDbl(sDataArr(4)) & "," _
                            & CInt(sDataArr(5)) & "," & CDbl(sDataArr(6)) & "," & lb_LastFlag & "," & sDataArr(8) & "," & vOrd_No & vbCrLf, False)
                        End If

                    Catch ex As Exception
                        iErrCount = iErrCount + 1
                        lblErrCount.Text = "Error Count : " & iErrCount
                        If sDataArr.GetUpperBound(0) > 0 Then
                            MyFileIO.WriteToFile(sErrlogFile, sDataArr(0) & "|Line No:" & i & ")  : " & Str_Row & " , " & ex.ToString & vbCrLf, False)
                        Else
                            MyFileIO.WriteToFile(sErrlogFile, "Line No " & i & "," & ex.ToString & vbCrLf, False)
                        End If
                    End Try
SkipError:
                    Str_Row = srInfile.ReadLine
                    ' This loop pumps messages, so the counts repaint between orders.
                    System.Windows.Forms.Application.DoEvents()
                    System.Threading.Thread.Sleep(GeneralSetting.BulkUploadTime)
                End If
            End While
            EnableDisableControls(True)
            srInfile.Close()
            ' Answering No clears DGView and adds m_BulkOrderCnt blank rows again, the same count
            ' the form started with.
            If MsgBox("Upload complete!" & vbCrLf & "Do you wish to keep the orders in the grid?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Trader Terminal") = MsgBoxResult.No Then
                DGView.Rows.Clear()
                DGView.Rows.Add(m_BulkOrderCnt)
            End If


            DGView.Enabled = True
            btnCreateNSend.Enabled = True
            btnSave.Enabled = True
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Keeps btnUpload in step with the path box, so any code that clears txtFileLocation.Text also
    ''' disables upload through this handler.
    ''' </summary>
    Private Sub txtFileLocation_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFileLocation.TextChanged
        Try
            If Trim(txtFileLocation.Text) <> "" Then
                btnUpload.Enabled = True
            Else
                btnUpload.Enabled = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.Message)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Raised by DGView_CellClick after the scrip picker closes, with m_sSelectdCodes as its
    ''' argument.
    ''' </summary>
    Event AddScrips(ByVal sScripCodes As ArrayList)
    ''' <summary>
    ''' WithEvents lets Add_Scrip_AddScrips receive the picker's AddScrips event; each new
    ''' frmNewScrip assigned here moves that handler to the new instance.
    ''' </summary>
    Private WithEvents Add_Scrip As frmNewScrip
    Private m_sSelectdCodes As New ArrayList
    Private WithEvents MapClient As frmNewGroup

    ''' <summary>
    ''' Builds the same text as btnCreateNSend_Click from complete DGView rows and only writes it to
    ''' a chosen file, without sending anything.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim sDataArr() As String
        Dim nCol As Int32
        Dim RowCnt As Integer
        Dim sMsg As String
        Dim sDataRow As String

        Try
            Me.Cursor = Cursors.WaitCursor
            sDataRow = ""
            sMsg = ""
            RowCnt = 0
            nCol = 0
            While RowCnt <= DGView.Rows.Count - 1
                For nCol = 0 To DGView.ColumnCount - 1
                    If nCol = 0 Then
                        If DGView.Rows(RowCnt).Cells(0).Value = Nothing Or DGView.Rows(RowCnt).Cells(1).Value = Nothing Or DGView.Rows(RowCnt).Cells(2).Value = Nothing Or DGView.Rows(RowCnt).Cells(3).Value = Nothing Or DGView.Rows(RowCnt).Cells(4).Value = Nothing Then
                            Exit For
                        End If
                    End If
                    If nCol = 8 Then
                        If DGView.Rows(RowCnt).Cells(nCol).Value = Nothing Then
                            sDataRow = sDataRow & ""
                            Exit For
                        Else
                            sDataRow = sDataRow & (DGView.Rows(RowCnt).Cells(nCol).Value)
                        End If

                    ElseIf nCol = 7 Then
                        If DGView.Rows(RowCnt).Cells(nCol).Value = Nothing Then
                            sDataRow = sDataRow & "0" & ","
                        Else
                            sDataRow = sDataRow & (DGView.Rows(RowCnt).Cells(nCol).Value) & ","
                        End If
                    Else
                        If DGView.Rows(RowCnt).Cells(nCol).Value = Nothing Then
                            sDataRow = sDataRow & "0" & ","
                        Else
                            sDataRow = sDataRow & (DGView.Rows(RowCnt).Cells(nCol).Value) & ","
                        End If
                    End If
                Next nCol
                If sDataRow <> "" Then
                    sMsg = sMsg & sDataRow & vbCrLf
                    sDataRow = ""
                End If
                RowCnt = RowCnt + 1
            End While
            If sMsg = "" Then
                MsgBox("There are no proper orders to be saved!", MsgBoxStyle.Exclamation, "Trader terminal")
                Me.Cursor = Cursors.Default
                Exit Sub
            End If


            Dim lSFD As SaveFileDialog
            Dim FileName As String
            ' The default name uses yyyyMMddHHmmss with no underscore, unlike the name offered by
            ' btnCreateNSend_Click.
            Dim sFileName As String = "BulkUpload" & Format(GetDate(), "yyyyMMddHHmmss")

            Me.Cursor = Cursors.WaitCursor
            lSFD = New SaveFileDialog()
            lSFD.Filter = "txt files (*.txt)|*.txt"
            lSFD.FileName = sFileName
            Me.Cursor = Cursors.Default

            If lSFD.ShowDialog() = DialogResult.Cancel Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            sFileName = lSFD.FileName
            Dim sw3 As New System.IO.StreamWriter(sFileName)
            sw3.WriteLine(sMsg)
            sw3.Close()
            Me.Cursor = Cursors.Default
            MsgBox("Backup Completed for bulk order!", MsgBoxStyle.Information, "Bulk Order")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Clicking column 2 on a data row (RowIndex -1 is the header) opens the scrip picker modally
    ''' with one choice allowed; the pick is written into DGView.CurrentRow, the row just clicked,
    ''' by Add_Scrip_AddScrips.
    ''' </summary>
    Private Sub DGView_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGView.CellClick
        Try
            If e.ColumnIndex = 2 And Not e.RowIndex = -1 Then
                Me.Cursor = Cursors.WaitCursor
                Add_Scrip = New frmNewScrip
                Add_Scrip.MultiSelect = False
                Add_Scrip.ShowDialog()
                Me.Cursor = Cursors.WaitCursor
                RaiseEvent AddScrips(m_sSelectdCodes)
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Uses only the first code in the list and looks it up in g_DSScripMaster; when a row matches,
    ''' its columns 2 and 16 are copied into cells 2 and 3 of the current DGView row. No match
    ''' leaves the row unchanged, and an empty list fails at sScripCodes(0), which the Catch logs.
    ''' </summary>
    Private Sub Add_Scrip_AddScrips(ByVal sScripCodes As System.Collections.ArrayList) Handles Add_Scrip.AddScrips
        Dim lstr_Filter As String = ""
        Dim nScripCode As Long = 0
        Dim ldr_DataRows() As DataRow = {}
        Try
            If sScripCodes.Count < 0 Then Exit Sub
            nScripCode = sScripCodes(0)
            ' The code is quoted in the filter, so code 8954 gives ScripCode ='8954'.
            lstr_Filter = "ScripCode ='" & nScripCode & "'"
            ldr_DataRows = GetDataRow(g_DSScripMaster, lstr_Filter)
            If ldr_DataRows.GetUpperBound(0) >= 0 Then
                DGView.CurrentRow.Cells(2).Value = ldr_DataRows(0)(2).ToString
                DGView.CurrentRow.Cells(3).Value = ldr_DataRows(0)(16).ToString
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the row just edited and clears any cell that breaks a rule, so the row builders in
    ''' btnSave_Click and btnCreateNSend_Click later treat it as empty or as 0. The checks run in a
    ''' fixed order and each reads the current cell values, so a cell cleared by one check is seen
    ''' as empty by the checks after it.
    ''' </summary>
    Private Sub DGView_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGView.CellEndEdit
        Try
            If e.ColumnIndex = 6 Or e.ColumnIndex = 5 Or e.ColumnIndex = 4 Or e.ColumnIndex = 3 Or e.ColumnIndex = 2 Then
                ' Columns 2 to 6 accept only numbers; an empty cell is left alone.
                If IsNumeric(DGView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) = False And DGView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value <> "" Then
                    DGView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Nothing
                    MsgBox("Only numeric value can be entered!", MsgBoxStyle.Critical, "Trader Terminal")
                    DGView.Rows(e.RowIndex).Cells(e.ColumnIndex).Selected = True
                End If
            End If

            If e.ColumnIndex = 3 Or e.ColumnIndex = 5 Then
                If DGView.Rows(e.RowIndex).Cells("Quantity").Value <> Nothing Or DGView.Rows(e.RowIndex).Cells("DisQty").Value <> Nothing Then
                    ' MinDiscQty is 10% of the disclosed quantity, stored as an Integer with
                    ' round-half-to-even, so 25 gives 2.5 and then 2. A disclosed quantity above
                    ' the quantity is cleared: with Quantity 100, DisQty 150 fails and DisQty 50
                    ' passes.
                    Dim MinDiscQty As Integer = (DGView.Rows(e.RowIndex).Cells("DisQty").Value / 100) * 10
                    If (DGView.Rows(e.RowIndex).Cells("DisQty").Value > 0 Or DGView.Rows(e.RowIndex).Cells("Quantity").Value < 0) AndAlso _
                                                (CDbl(DGView.Rows(e.RowIndex).Cells("DisQty").Value) > CDbl(DGView.Rows(e.RowIndex).Cells("Quantity").Value) Or MinDiscQty > DGView.Rows(e.RowIndex).Cells("DisQty").Value) Then
                        MsgBox("Confirm the Quantity/Disclosed Qty!", MsgBoxStyle.Critical, "Trader Terminal")
                        DGView.Rows(e.RowIndex).Cells("DisQty").Value = Nothing
                    End If
                End If
            End If
            If e.ColumnIndex = 6 Or e.ColumnIndex = 7 Then
                ' Appending an empty string lets Val read an empty stop-loss cell as 0 instead of
                ' failing.
                If Val(DGView.Rows(e.RowIndex).Cells(6).Value & "") <> 0 And DGView.Rows(e.RowIndex).Cells(7).Value = 1 Then
                    MsgBox("IOC not allowed with Stop Loss!", MsgBoxStyle.Critical, "Trader Terminal")
                    DGView.Rows(e.RowIndex).Cells(7).Value = Nothing
                End If
            End If
            ' Cells 3, 4 and 5 (quantity, rate and disclosed quantity in file order) must be above
            ' zero and cell 6 zero or above. An empty cell compares as 0 here and is simply set to
            ' Nothing again; a disclosed quantity of 0 is cleared, and the row builders then write
            ' it back as 0.
            If e.ColumnIndex = 3 Or e.ColumnIndex = 4 Or e.ColumnIndex = 5 Or e.ColumnIndex = 6 Then
                If DGView.Rows(e.RowIndex).Cells(3).Value <= 0 Then
                    DGView.Rows(e.RowIndex).Cells(3).Value = Nothing
                End If
                If DGView.Rows(e.RowIndex).Cells(4).Value <= 0 Then
                    DGView.Rows(e.RowIndex).Cells(4).Value = Nothing
                End If
                If DGView.Rows(e.RowIndex).Cells(5).Value <= 0 Then
                    DGView.Rows(e.RowIndex).Cells(5).Value = Nothing
                End If
                If DGView.Rows(e.RowIndex).Cells(6).Value < 0 Then
                    DGView.Rows(e.RowIndex).Cells(6).Value = Nothing
                End If

            End If

            If e.ColumnIndex = 8 And DGView.Rows(e.RowIndex).Cells(8).Value <> Nothing Then
                Dim r As New Regex("[^a-zA-Z0-9]")
                ' The pattern matches any character outside ASCII letters and digits, so AB-12 is
                ' cleared for the dash and an 11-character alias for its length.
                If Len(DGView.Rows(e.RowIndex).Cells(8).Value) > 10 Or r.IsMatch(DGView.Rows(e.RowIndex).Cells(8).Value) Then
                    MsgBox("Length of Alias code exceeded OR" & vbCrLf & "Alias code is not alphanumeric", MsgBoxStyle.Critical, "Trader terminal")
                    DGView.Rows(e.RowIndex).Cells(8).Value = Nothing
                End If
            End If
            If e.RowIndex > -1 Then
                If e.ColumnIndex = 1 Or e.ColumnIndex = 6 Then  ' only in case of column flag changed or sl rate changed
                    ' For a Buy the stop loss may not exceed LRate, and for a Sell it may not be
                    ' below it; a Buy at LRate 18 with stop loss 20 is cleared. CDbl of an empty
                    ' cell gives 0, so an empty stop loss skips these checks.
                    If CDbl(DGView.Rows(e.RowIndex).Cells("SL_Rate").Value) > 0 Then
                        If DGView.Rows(e.RowIndex).Cells("B_S").Value = "B" Then
                            If CDbl(DGView.Rows(e.RowIndex).Cells("SL_Rate").Value) > CDbl(DGView.Rows(e.RowIndex).Cells("LRate").Value) Then
                                MsgBox("Invalid StopLoss Price for Buy.", MsgBoxStyle.Critical, "Trader terminal")
                                DGView.Rows(e.RowIndex).Cells("SL_Rate").Value = Nothing
                            End If
                        ElseIf DGView.Rows(e.RowIndex).Cells("B_S").Value = "S" Then
                            If CDbl(DGView.Rows(e.RowIndex).Cells("SL_Rate").Value) < CDbl(DGView.Rows(e.RowIndex).Cells("LRate").Value) Then
                                MsgBox("Invalid StopLoss Price for Sell.", MsgBoxStyle.Critical, "Trader terminal")
                                DGView.Rows(e.RowIndex).Cells("SL_Rate").Value = Nothing
                            End If
                        End If
                    ElseIf CDbl(DGView.Rows(e.RowIndex).Cells("SL_Rate").Value) < 0 Then
                        DGView.Rows(e.RowIndex).Cells("SL_Rate").Value = Nothing
                    End If
                End If
            Else : Exit Sub
            End If

            ' Upper-casing runs last, after the checks above, so those checks see the value as
            ' typed; a B/S entry of b becomes B only here.
            If DGView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value <> Nothing Then
                DGView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = DGView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString().ToUpper()
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.Message)
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Having a handler at all stops DataGridView from showing its default error dialog for a bad
    ''' cell value; the empty Try means the error is neither shown nor logged.
    ''' </summary>
    Private Sub DGView_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DGView.DataError
        Try
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Owner-draws each tab header: the selected tab is filled with clrDARKRED and gets white bold
    ''' text, the others are white with dark red bold text, both centred in e.Bounds.
    ''' </summary>
    Private Sub TabControl_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles TabControl.DrawItem
        Try
            ' code modified on 23042010 to add new style apporach for the States
            Dim ltrec_Rect As RectangleF = e.Bounds
            ' code added on 23042010
            Dim bhSelected As New SolidBrush(clrDARKRED)
            Dim fntBold As New Font(e.Font, FontStyle.Bold)
            Dim sfAligntext As New StringFormat
            sfAligntext.Alignment = StringAlignment.Center
            sfAligntext.LineAlignment = StringAlignment.Center

            If (e.State And DrawItemState.Selected) <> 0 Then
                e.Graphics.FillRectangle(bhSelected, e.Bounds)
                e.Graphics.DrawString(TabControl.TabPages(e.Index).Text, _
                    fntBold, Brushes.White, _
                    e.Bounds, sfAligntext)
            Else
                e.Graphics.FillRectangle(Brushes.White, e.Bounds)
                e.Graphics.DrawString(TabControl.TabPages(e.Index).Text, _
                     fntBold, Brushes.DarkRed, _
                     e.Bounds, sfAligntext)
            End If
            ' The font and brush are made again on every repaint, so they are disposed before the
            ' handler returns.
            fntBold.Dispose()
            bhSelected.Dispose()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
