' Loads a comma-separated basket file into grdOrderData, sends each row as an order, and runs the
' order-entry controls of the same form. Browse picks the file, and FillOrderInGridFromFile checks
' its format, the order limit and the client codes, looks up missing scrip codes, and packs the
' accepted lines into the grid. m_OrderCount and m_FileImported record the result of a load. Place
' walks the grid, hands each row that has a client code to UploadBasketOrder, and appends the row
' to a success log or an error log depending on the text returned, then clears the form. Export
' writes the grid back out in the same comma layout, and the remaining handlers set price
' precision, validity date and disclosed quantity for manual entry.
Imports System.IO
Imports Functions.MyFileIO
Partial Public Class frmBasketOrder

    Inherits System.Windows.Forms.Form
#Region "Private members"


    'Columns in grdOrderData

#End Region

    ''' <summary>
    ''' Reads the whole file into one string, then fills the grid with one row for each non-blank
    ''' line. Rows are filled from the top through intFillCount, so lines skipped for an unknown
    ''' scrip code leave empty rows at the bottom, and Place passes over those rows because their
    ''' client code is empty.
    ''' </summary>
    Private Sub FillOrderInGridFromFile()
        'This function Fill the Uploaded Order Data in Grid.
        'Also Validate Upload File Format.

        Dim FileReader As StreamReader = Nothing
        Dim strLine As String = ""
        Dim aryLine() As String
        Dim strScripCode As String
        Dim TotalCount As Integer = 0

        Try
            grdOrderData.Rows.Clear()
            lblOrdCount.Text = ""
            Cursor = Cursors.WaitCursor
            ' A Nothing reader ends the load silently, with the path box cleared and the grid left
            ' empty.
            FileReader = ReadFile(Trim(txtUploadFile.Text))
            UserActionLog("frmBasketUpload", "btnBrowse_Click", txtUploadFile.Text)

            Dim Arr() As String
            ' The name carries only the month and day, so every upload on the same day appends to
            ' the same reject file.
            Dim strRejFile As String = Application.StartupPath & "\Logs\ScripCodeNotFoundFile" & Format(GetDate(), "MMdd") & ".txt"

            If IsNothing(FileReader) Then
                Cursor = Cursors.Default
                txtUploadFile.Text = ""
                Exit Sub
            End If
            ' The reader is closed as soon as it has been read, and the Finally block still
            ' disposes it if an exception comes between ReadFile and here.
            strLine = FileReader.ReadToEnd
            FileReader.Close()

            ' On a bad format m_OrderCount is zeroed, the grid stays empty from the clear above,
            ' and m_FileImported keeps its earlier value.
            If Not IsValidFile(strLine) Then

                MsgBox("This is not a valid file format!", MsgBoxStyle.Critical, "Trade Station")
                UserActionLog("frmBasketUpload", "btnBrowse_Click", "msg shown, This is not a valid file format!")
                m_OrderCount = 0
                Cursor = Cursors.Default
                txtUploadFile.Text = ""
                Exit Sub

            End If

            'Fill Order in Grid
            If Not IsNothing(strLine) Then
                Try

                    '*******************************************************************************
                    aryLine = Split(strLine, vbCrLf)
                    ' Only non-empty lines are counted, so a trailing CrLf does not add an order. For
                    ' example, "a" & vbCrLf & "b" & vbCrLf splits into 3 items and gives a count
                    ' of 2.
                    TotalCount = aryLine.Count(Function(x) Not String.IsNullOrEmpty(x))

                    'Check Bulk order Count
                    If TotalCount > m_BulkOrderCnt And GlobalParam.iClientType <> 15 Then
                        ' The limit is skipped when GlobalParam.iClientType is 15. A negative
                        ' m_BulkOrderCnt refuses every file, because any count, even 0, exceeds
                        ' it, and the form closes. Otherwise, with m_BulkOrderCnt = 50 and 60
                        ' non-blank lines, the user is shown both numbers and the grid stays
                        ' empty.
                        If m_BulkOrderCnt < 0 Then
                            MsgBox("You don't have rights to use this facility.", MsgBoxStyle.Critical, "Trader Station")
                            UserActionLog("frmBasketUpload", "btnBrowse_Click", "msg shown, You dont have rights to use this facility.")
                            txtUploadFile.Text = ""
                            Close()
                            Cursor = Cursors.Default
                            Exit Sub
                        Else
                            MsgBox("You can upload only " & m_BulkOrderCnt & " orders using single file." & vbCrLf & "There are " & TotalCount & " orders in your File.", MsgBoxStyle.Information, "Trader Station")
                            UserActionLog("frmBasketUpload", "btnBrowse_Click", "msg shown, You can upload only " & m_BulkOrderCnt & " orders using single file.")
                            txtUploadFile.Text = ""
                            btnBrowse.Enabled = True
                            Cursor = Cursors.Default
                            Exit Sub
                        End If
                    Else
                        ' The grid is sized once for every line of the file. A line with more than 19
                        ' fields throws when it is written, and the inner Catch stops the fill
                        ' with m_FileImported left unset.
                        grdOrderData.RowCount = aryLine.Length
                        grdOrderData.ColumnCount = 19
                    End If

                    '*******************************************************************************

                    Dim intFillCount As Integer = 0
                    'Fill Order details in Grid.
                    For i As Integer = 0 To UBound(aryLine)

                        'Ignore Blank Lines in File.
                        If aryLine(i).Trim <> "" Then
                            ' Fields are split on bare commas with no quoting, so a comma inside a
                            ' value shifts every later field. A line with fewer than four fields
                            ' throws at the Arr(3) check and ends in the inner Catch.
                            Arr = Split(aryLine(i), ",")
                            If GlobalParam.UserRole <> UserRole.Client Then
                                ' Each distinct first field is added to client once, and
                                ' CheckClientlist uses that list after the loop for non-client
                                ' users.
                                If Not client.Contains(Arr(0)) Then
                                    client.Add(Arr(0))
                                End If
                            End If
                            If GlobalParam.UserRole = UserRole.Client Then
                                ' The file value is trimmed and upper-cased before the comparison,
                                ' so g_ClientCode must be upper case to match. A single wrong line
                                ' clears the whole grid and stops, leaving m_OrderCount and
                                ' m_FileImported as they were.
                                If Trim(Arr(0).ToUpper) <> g_ClientCode Then
                                    grdOrderData.Rows.Clear()
                                    MsgBox("Kindly check the file parameters again, contains invalid Client code.", MsgBoxStyle.Critical, "Trader Station")
                                    UserActionLog("frmBasketUpload", "btnBrowse_Click", "msg shown, Kindly check the file parameters again, contains invalid Client code.")
                                    Cursor = Cursors.Default
                                    Exit Sub
                                End If
                            End If
                            If Arr(3).ToString = "" Then
                                ' When no scrip code is given, it is looked up from the other
                                ' fields. CChar passes only the first character of fields 1 and 2.
                                strScripCode = GetScripCodeBasketOrders(CChar(Arr(1)), CChar(Arr(2)), Arr(4), Arr(5), Arr(6), Arr(7), Arr(8))
                                If strScripCode = vbNullString Then
                                    ' The rejected line is logged with an hh:mm: time prefix and
                                    ' skipped without taking a grid row, so the next accepted line
                                    ' reuses the same intFillCount.
                                    WriteToFile(strRejFile, Format(GetDate(), "hh:mm:") & " - " & aryLine(i) & vbCrLf, False)
                                    Continue For
                                Else
                                    Arr(3) = strScripCode
                                End If
                            End If
                            Dim TotalGridCols As Integer = grdOrderData.Columns.Count
                            For j As Integer = 0 To UBound(Arr)
                                ' Rows are written at intFillCount, not at i, so accepted lines
                                ' sit together at the top of the grid whatever blank or rejected
                                ' lines lie between them.
                                grdOrderData.Rows(intFillCount).Cells(j).Value = Arr(j)
                            Next
                            intFillCount += 1
                        Else
                            ' Because intFillCount never exceeds i, the row removed here is never
                            ' a filled one. For example, "a" & vbCrLf & "b" & vbCrLf sizes the
                            ' grid to 3 rows, fills rows 0 and 1, and the blank item at i = 2
                            ' removes row 2.
                            If Me.grdOrderData.RowCount > i Then
                                Me.grdOrderData.Rows.RemoveAt(i)
                            End If
                        End If
                        ' DoEvents keeps the form repainting during long files, and it also lets
                        ' other handlers run while the fill is still going on.
                        Application.DoEvents()
                    Next
                    If GlobalParam.UserRole <> UserRole.Client Then
                        CheckClientlist()
                    End If
                    lblOrdCount.Text = "Total orders : " & intFillCount
                    ' Both values are set only when the loop completes. m_OrderCount counts the
                    ' rows written, so it leaves out blank and rejected lines.
                    m_FileImported = True
                    m_OrderCount = intFillCount
                Catch ex As Exception
                    ErrorLog(ex.StackTrace, ex.ToString)
                    grdOrderData.Rows.Clear()
                    m_OrderCount = 0
                    lblOrdCount.Text = ""
                    MsgBox("Kindly check the file parameters again, a line has an invalid number of fields.", MsgBoxStyle.Critical, "Trader Station")
                    UserActionLog("frmBasketUpload", "btnBrowse_Click", "msg shown, Kindly check the file parameters again, a line has an invalid number of fields.")
                    Cursor = Cursors.Default
                End Try
            End If

            grdOrderData.Focus()
            Cursor = Cursors.Default

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            If FileReader IsNot Nothing Then
                FileReader.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Both log names carry the click time to the second, so each Place click normally starts new
    ''' files, and each row is appended to one of them.
    ''' </summary>
    Private Sub btnPlace_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPlace.Click
        'This function will upload all orders in grid to Server.

        Dim OrderStatus As String = ""
        Dim SuccessLogFile As String = Application.StartupPath & "\Logs\UploadFile" & Format(GetDate(), "yyyyMMddHHmmss") & ".txt"
        Dim ErrLogFile As String = Application.StartupPath & "\Logs\UploadErrFile" & Format(GetDate(), "yyyyMMddHHmmss") & ".txt"
        Dim sendCount As Long = 0
        Dim ErrorCount As Integer = 0
        Dim IsFromMarket As Boolean
        Dim IsAfterHour As Boolean

        Try


            ' DefaultButton2 makes No the default, so pressing Enter cancels. The prompt has its
            ' own Try, so if showing it fails the error is logged and placing goes on.
            If MsgBox("Are you sure to Place the orders?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "Confirm!") = MsgBoxResult.No Then Exit Sub
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

        Try

            UserActionLog("frmBasketUpload", "btnPlace_Click", "Place order button clicked.")

            'check order Grid Count
            If grdOrderData.RowCount = 0 Then
                MsgBox("There is no order to place.")
                Exit Sub
            End If

            If GlobalParam.UserRole <> UserRole.Client Then
                ' CheckClientlist runs again here, as well as after loading, for non-client users
                ' only.
                CheckClientlist()
            End If
            'Place Each Order
            For i As Integer = 0 To Me.grdOrderData.Rows.Count - 1

                With Me.grdOrderData

                    ' Skipping rows with an empty client code covers the unused rows that a load
                    ' leaves when lines are rejected.
                    If .Rows(i).Cells(m_ClientCode).Value Is Nothing OrElse Trim(.Rows(i).Cells(m_ClientCode).Value) = "" Then
                        Continue For
                    End If
                    ' IOC sets IsFromMarket, and VTD, GTD, EOS and GTC set IsAfterHour. Any other
                    ' validity leaves both False.
                    IsFromMarket = IIf(.Rows(i).Cells(m_Validity).Value = "IOC", True, False)
                    IsAfterHour = IIf(.Rows(i).Cells(m_Validity).Value = "VTD" Or .Rows(i).Cells(m_Validity).Value = "GTD" Or .Rows(i).Cells(m_Validity).Value = "EOS" Or .Rows(i).Cells(m_Validity).Value = "GTC", True, False)
                    ' An empty return means success. Any other text is taken as the failure reason
                    ' and becomes the last field of the error line.
                    OrderStatus = UploadBasketOrder(.Rows(i).Cells(m_ClientCode).Value, .Rows(i).Cells(m_BuySell).Value, .Rows(i).Cells(m_ScripCode).Value, .Rows(i).Cells(m_Qty).Value, .Rows(i).Cells(m_Exch).Value, .Rows(i).Cells(m_ExchType).Value, IIf(.Rows(i).Cells(m_AtMarket).Value = "Y", True, False), .Rows(i).Cells(m_Rate).Value, .Rows(i).Cells(m_DiscQty).Value, IIf(.Rows(i).Cells(m_WithSL).Value = "Y", True, False), .Rows(i).Cells(m_TriggerRate).Value, IsFromMarket, .Rows(i).Cells(m_OrderFor).Value, IsAfterHour, .Rows(i).Cells(m_Validity).Value, .Rows(i).Cells(m_ValidityDate).Value, "")

                    If OrderStatus = "" Then
                        'Write Success File
                        sendCount = sendCount + 1
                        lblCount.Visible = True
                        lblCount.Text = "Sent Count : " & sendCount
                        ' A non-numeric scrip code, quantity, rate, disclosed quantity or trigger
                        ' rate, or an empty validity date, makes these conversions throw after the
                        ' order has already been sent. The error is logged and the loop goes on to
                        ' the next row.
                        Try
                            ' The success line rebuilds the sent fields with numeric conversions
                            ' and flags turned to True/False, and ends with an empty field that
                            ' matches the empty last argument given to UploadBasketOrder.
                            WriteToFile(SuccessLogFile, .Rows(i).Cells(m_ClientCode).Value & "," & .Rows(i).Cells(m_BuySell).Value & "," & CLng(.Rows(i).Cells(m_ScripCode).Value) & "," & CInt(.Rows(i).Cells(m_Qty).Value) & "," & .Rows(i).Cells(m_Exch).Value & "," & .Rows(i).Cells(m_ExchType).Value & "," & IIf(.Rows(i).Cells(m_AtMarket).Value = "Y", True, False) & "," & CDbl(.Rows(i).Cells(m_Rate).Value) & "," & CInt(.Rows(i).Cells(m_DiscQty).Value) & "," & IIf(.Rows(i).Cells(m_WithSL).Value = "Y", True, False) & "," & CDbl(.Rows(i).Cells(m_TriggerRate).Value) & "," & IIf(.Rows(i).Cells(m_Validity).Value = "IOC", True, False) & "," & .Rows(i).Cells(m_OrderFor).Value & "," & IsAfterHour & "," & .Rows(i).Cells(m_ValidityDate).Value.ToString.Trim & "," & "" & vbCrLf, False)
                        Catch ex As Exception
                            ErrorLog(ex.StackTrace, ex.ToString)
                        End Try

                    Else
                        'write Fail file
                        ErrorCount = ErrorCount + 1
                        lblErrorCount.Visible = True
                        lblErrorCount.Text = "Error(s) in File: " & ErrorCount
                        Try
                            ' The error line has the same fields plus OrderStatus. If a conversion
                            ' fails here the row is not written, although ErrorCount has already
                            ' counted it.
                            WriteToFile(ErrLogFile, .Rows(i).Cells(m_ClientCode).Value & "," & .Rows(i).Cells(m_BuySell).Value & "," & CLng(.Rows(i).Cells(m_ScripCode).Value) & "," & CInt(.Rows(i).Cells(m_Qty).Value) & "," & .Rows(i).Cells(m_Exch).Value & "," & .Rows(i).Cells(m_ExchType).Value & "," & IIf(.Rows(i).Cells(m_AtMarket).Value = "Y", True, False) & "," & CDbl(.Rows(i).Cells(m_Rate).Value) & "," & CInt(.Rows(i).Cells(m_DiscQty).Value) & "," & IIf(.Rows(i).Cells(m_WithSL).Value = "Y", True, False) & "," & CDbl(.Rows(i).Cells(m_TriggerRate).Value) & "," & IIf(.Rows(i).Cells(m_Validity).Value = "IOC", True, False) & "," & .Rows(i).Cells(m_OrderFor).Value & "," & IsAfterHour & "," & .Rows(i).Cells(m_ValidityDate).Value.ToString.Trim & "," & "" & "," & OrderStatus & vbCrLf, False)
                        Catch ex As Exception
                            ErrorLog(ex.StackTrace, ex.ToString)
                        End Try

                    End If

                End With

            Next

            ' An exception outside the inner Try blocks, for example from UploadBasketOrder, jumps
            ' to the outer Catch, and then this summary and the reset below do not run.
            MsgBox("Basket Orders Upload Completed!" & vbCrLf _
                   & "" & IIf(sendCount <> 0, "Total " & sendCount & " Order(s) Sent ", "No Orders were Sent.") & vbCrLf & _
                   IIf(ErrorCount <> 0, "Total " & ErrorCount & " Order(s) has Error ", "") & vbCrLf & vbCrLf & _
                   IIf(ErrorCount <> 0, "Kindly Check Error File for Errors in the Orders.", ""), MsgBoxStyle.Information, "Trader Station")

            ' After every Place the grid, counters and entry fields are cleared and FillClients
            ' reloads the clients, so failed orders have to be loaded again to resend them.
            grdOrderData.Rows.Clear()
            m_OrderCount = 0
            sendCount = 0
            lblCount.Text = 0
            lblCount.Text = ""
            lblErrorCount.Text = 0
            lblErrorCount.Text = ""
            txtUploadFile.Text = ""
            lblOrdCount.Text = ""
            ErrorCount = 0

            txtSymbol.Text = ""
            cmbSeries.Text = ""
            cmbExpiry.Text = ""
            cmbOptType.Text = ""
            cmbStrikePrice.Text = ""
            quavotraClientCode.Text = ""
            FillClients()
            txtPrice.Text = ""
            txtTriggerPrice.Text = ""

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try


    End Sub
    ''' <summary>
    ''' Each time txtSymbol loses focus, the buy/sell, order-for and order-type boxes return to
    ''' their first items, the scrip is looked up again, and both price boxes are reset to zero.
    ''' </summary>
    Private Sub txtSymbol_LostFocus1(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSymbol.LostFocus
        Try
            cmbBuySell.SelectedIndex = 0
            cmbOrderFor.SelectedIndex = 0
            cmbOrderType.SelectedIndex = 0

            GetScripCode()
            FillOrderDetail()
            ' CurrFut and CurrOpt prices take four decimals and disable cmbOrderFor; all other
            ' types take two decimals and re-enable it.
            If cmbExchType.Text.Trim = "CurrFut" Or cmbExchType.Text.Trim = "CurrOpt" Then

                txtPrice.Text = "0.0000"
                txtPrice.DataType = QUAVOTRA.MyStringType.Numeric
                txtPrice.DecimalPlaces = 4
                txtTriggerPrice.Text = "0.0000"
                txtTriggerPrice.DataType = QUAVOTRA.MyStringType.Numeric
                txtTriggerPrice.DecimalPlaces = 4

                cmbOrderFor.Enabled = False
            Else
                txtPrice.Text = "0.00"
                txtPrice.DataType = QUAVOTRA.MyStringType.Numeric
                txtPrice.DecimalPlaces = 2
                txtTriggerPrice.Text = "0.00"
                txtTriggerPrice.DataType = QUAVOTRA.MyStringType.Numeric
                txtTriggerPrice.DecimalPlaces = 2
                cmbOrderFor.Enabled = True
            End If

            FillScripDetails()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the loaded basket and both import values, and the label then shows "Total orders :
    ''' 0". It calls cmbExch_SelectedIndexChanged with the same arguments, as though the exchange
    ''' had just changed, and returns focus to cmbExch.
    ''' </summary>
    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        Try
            grdOrderData.Rows.Clear()
            grdOrderData.RowCount = 0
            txtUploadFile.Text = ""
            m_OrderCount = 0
            m_FileImported = False
            lblOrdCount.Text = "Total orders : " & m_OrderCount
            cmbExch_SelectedIndexChanged(sender, e)
            cmbExch.Focus()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Try
            ' FileName is cleared so no file is preselected. Only OK loads a file; cancelling
            ' keeps the current grid.
            OpenFileDlg.FileName = ""
            OpenFileDlg.Filter = "Text File (*.txt)|*.txt|CSV File (*.csv)|*.csv"
            If OpenFileDlg.ShowDialog() = DialogResult.OK Then
                txtUploadFile.Text = OpenFileDlg.FileName
                FillOrderInGridFromFile()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the basket as a basket file, one order of 19 comma fields a line, which Browse reads
    ''' back.
    ''' </summary>
    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        Dim sData As New System.Text.StringBuilder
        Try
            If grdOrderData.Rows.Count = 0 Then
                MsgBox("There is no order to export.")
                Exit Sub
            End If
            SaveFileDlg.FileName = ""
            SaveFileDlg.Filter = "Text File (*.txt)|*.txt"
            If SaveFileDlg.ShowDialog() <> DialogResult.OK Then Exit Sub
            For Each dgRow As DataGridViewRow In grdOrderData.Rows
                ' Each row becomes its cells joined by commas in column order, and a cell with no
                ' value gives an empty field.
                sData.Append(String.Join(",", dgRow.Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value))) & vbCrLf)
            Next
            ' A False result from WriteToFile is shown to the user, while exceptions go only to
            ' the log.
            If WriteToFile(SaveFileDlg.FileName, sData.ToString, True) = False Then
                MsgBox("Unable to write data into file", MsgBoxStyle.Information, "Trade Station")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' VTD and GTD orders carry the Valid Upto date, from the next day on; every other validity
    ''' carries today. IOC orders carry no disclosed quantity.
    ''' </summary>
    Private Sub cmbValidity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbValidity.SelectedIndexChanged
        Try
            ' Choosing VTD or GTD enables the date and sets it to the day after GetDate. Any other
            ' choice disables the date and resets it to today.
            If cmbValidity.Text = "VTD" Or cmbValidity.Text = "GTD" Then
                Label19.Enabled = True
                quavotraValidUpTo.Enabled = True
                quavotraValidUpTo.Value = DateAdd(DateInterval.Day, 1, GetDate())
            Else
                Label19.Enabled = False
                quavotraValidUpTo.Enabled = False
                quavotraValidUpTo.Value = GetDate()
            End If
            ' IOC zeroes the disclosed quantity before the box is disabled, so no earlier value
            ' stays in it.
            If cmbValidity.Text = "IOC" Then txtDiscQty.Text = "0"
            txtDiscQty.Enabled = cmbValidity.Text <> "IOC"
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' On MCX and NCDEX the disclosed box counts lots, and txtDiscLot shows their quantity.
    ''' </summary>
    Private Sub txtDiscQty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDiscQty.TextChanged
        Try
            If cmbExch.Text.Trim = "MCX" Or cmbExch.Text.Trim = "NCDEX" Then
                ' For example, 3 in txtDiscQty with m_LotSize 100 shows 300. On other exchanges
                ' txtDiscLot is left as it was.
                txtDiscLot.Text = MyFunc.TextToDouble(txtDiscQty.Text) * m_LotSize
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub txtDiscLot_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDiscLot.GotFocus
        Try
            ' Selects the shown quantity so that it can be copied at once.
            txtDiscLot.Select(0, txtDiscLot.Text.Trim.Length)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
