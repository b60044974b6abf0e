' Part of the MarketWatch form that requests live rates for scrips, keeps the watch grid current
' and handles grid and menu actions. Rate requests are packed into batches of up to 100 scrips and
' sent over UDP or TCP depending on the login connection type. When derivative rows are requested,
' AddPremiumScrip first reads them from the shared m_DR field and pairs each NSE derivative with
' its NSE cash scrip in two parallel global lists. m_ScripCodes1 holds one code per data row, with
' grid row 1 at index 0; drag-reordering, import and export keep it in step with the grid.
' Mouse-down and mouse-up share iRowMove1 and iRowMove2 to carry a drag, and clicks clear the
' modifier-key flags after use.
Partial Public Class MarketWatch
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Builds one ScripDetailRequest and reuses it for every packet, sending a packet each time 100
    ''' permitted rows are filled. For example, 250 permitted rows go out as packets of 100, 100 and
    ''' 50, and only the last has DownloadComplete = 1.
    ''' </summary>
    Public Sub RequestForRate_VSAT(ByVal DR() As DataRow, ByVal isFoScrip As Boolean)
        Dim ScripDetailReq As Custom.ScripDetailRequest
        ' Slots 0 to 99 give exactly 100 entries per packet. Slots are not cleared between
        ' packets, so NoOfScrips tells the receiver how many are valid.
        ReDim ScripDetailReq.ScripMktDetails(99)
        Dim MyIndex As Integer
        Dim GCtr As Short
        Dim g_byte() As Byte
        Try

            With ScripDetailReq
                .MsgHeader.MsgCd = Custom.MessageCodes.ScripDetailRequest
                ' The length comes from the marshalled size of the whole structure, including all
                ' 100 slots, whatever NoOfScrips says.
                .MsgHeader.MsgLen = System.Runtime.InteropServices.Marshal.SizeOf(ScripDetailReq)
            End With
            ' m_DR must be set before AddPremiumScrip runs, because that method reads its rows
            ' from this field rather than from a parameter.
            If isFoScrip Then
                m_DR = DR
                AddPremiumScrip(True)
            End If
            If DR.GetUpperBound(0) >= 0 Then

                GCtr = 0

                For MyIndex = 0 To DR.GetUpperBound(0)
                    With DR(MyIndex)
                        ' Asc then Chr passes only the first character of the exchange and
                        ' exchange-type values to the permission check. Rows that fail the check
                        ' are skipped and take no slot.
                        If RightsForBCast(Chr(Asc(.Item(cEXCH))), Chr(Asc(.Item("ExchType")))) Then
                            ' Slots 0 to 98 only fill. The row that lands in slot 99 makes the
                            ' hundredth entry and triggers a send.
                            If GCtr < 99 Then
                                ScripDetailReq.ScripMktDetails(GCtr).Exch = Asc(DR(MyIndex).Item(cEXCH))
                                ScripDetailReq.ScripMktDetails(GCtr).ExchType = Asc(DR(MyIndex).Item("ExchType"))
                                ScripDetailReq.ScripMktDetails(GCtr).Token = DR(MyIndex).Item("ScripCode")
                                GCtr += 1
                            Else
                                ScripDetailReq.ScripMktDetails(GCtr).Exch = Asc(DR(MyIndex).Item(cEXCH))
                                ScripDetailReq.ScripMktDetails(GCtr).ExchType = Asc(DR(MyIndex).Item("ExchType"))
                                ScripDetailReq.ScripMktDetails(GCtr).Token = DR(MyIndex).Item("ScripCode")

                                GCtr += 1
                                ScripDetailReq.NoOfScrips = GCtr
                                ' HasMoreBCastScrips looks ahead from the next row, so a full
                                ' packet is marked complete when no later permitted row will
                                ' follow it.
                                ScripDetailReq.DownloadComplete = IIf(HasMoreBCastScrips(DR, MyIndex + 1), 0, 1)
                                g_byte = Functions.MyFunc.BuildByteArr(g_byte, ScripDetailReq)
                                ' The request is recorded before it is sent. A send that fails
                                ' afterwards still leaves the codes recorded.
                                AddRequestedScripCode(ScripDetailReq)
                                If stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then
                                    UDP_BroadCast_Scrip(g_byte, 1)
                                Else
                                    TCPWraper.SendDataToServer(g_byte, "RequestForRate_VSAT MarketWatch")
                                End If
                                ' Resetting to 0 lets the next permitted row overwrite slot 0 of
                                ' the same structure.
                                GCtr = 0
                            End If
                        End If
                    End With
                Next
                ' When the eligible rows are an exact multiple of 100, the last packet sent had
                ' DownloadComplete = 1 and no further packet follows. When no row passed
                ' RightsForBCast, nothing is sent at all.
                If GCtr = 0 Then Exit Sub
                ScripDetailReq.NoOfScrips = GCtr
                ScripDetailReq.DownloadComplete = 1
                g_byte = Functions.MyFunc.BuildByteArr(g_byte, ScripDetailReq)
                AddRequestedScripCode(ScripDetailReq)
                If stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then
                    UDP_BroadCast_Scrip(g_byte, 1)
                Else
                    TCPWraper.SendDataToServer(g_byte, "RequestForRate_VSAT1")
                End If
                GCtr = 0
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Clicks on header or empty space give MouseRow &lt; 0 and are ignored. Otherwise market depth
    ''' opens with the double-click option rather than the menu's configured option.
    ''' </summary>
    Private Sub Grid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid.DoubleClick
        Try
            If Grid.MouseRow < 0 Then Exit Sub
            MarketDepth(OpenWindowOption.DoubleClick, GeneralSetting.MarketDepthOnTop)
            bAltIsPress = False
            bCtrlIsPress = False
            bShiftIsPress = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Splits the configured column list on commas and rejoins it, then drops the trailing comma;
    ''' "A,B" becomes "A,B," and then "A,B".
    ''' </summary>
    Private Function getDefaultColumns() As String

        Dim i As Short
        Dim tmpArr() As String
        Dim MyStr As String = ""

        Try
            tmpArr = Split(GeneralMWSetting.ColumnName, ",")

            For i = 0 To tmpArr.GetUpperBound(0)
                MyStr = MyStr & tmpArr(i) & ","
            Next
            MyStr = MyStr.Substring(0, MyStr.Length - 1)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return MyStr
    End Function
    ''' <summary>
    ''' Chooses the cell style from the direction of the rate change. An unchanged rate takes one of
    ''' two neutral styles by row parity: row 4 gets MyBlackStyle and row 5 gets MyBlackStyle1.
    ''' </summary>
    Private Function getBColorMW(ByVal OldValue As Double, ByVal NewValue As Double, ByVal iRowNumber As Integer) As C1.Win.C1FlexGrid.CellStyle
        Try
            If NewValue > OldValue Then
                getBColorMW = MyGreenStyle
            ElseIf NewValue < OldValue Then
                getBColorMW = MyRedStyle
            Else
                If iRowNumber Mod 2 = 0 Then
                    getBColorMW = MyBlackStyle
                Else
                    getBColorMW = MyBlackStyle1
                End If

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Picks image 0 for a rise, 1 for a fall and 2 for no change.
    ''' </summary>
    Private Function getIconMW(ByVal OldValue As Double, ByVal NewValue As Double) As Image
        Try
            If NewValue > OldValue Then
                getIconMW = ImageList2.Images(0)
            ElseIf NewValue < OldValue Then
                getIconMW = ImageList2.Images(1)
            Else
                getIconMW = ImageList2.Images(2)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
    Private Sub Grid_BeforeResizeRow(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles Grid.BeforeResizeRow
        Try
            ' The resizing mode is switched while a row is being resized and set back in
            ' Grid_AfterResizeRow. Errors here are swallowed without logging.
            Grid.AllowResizing = 6
        Catch ex As Exception

        End Try
    End Sub
    Private Sub Grid_AfterResizeRow(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles Grid.AfterResizeRow
        Try
            Grid.AllowResizing = 3 'C1.Win.C1FlexGrid.AllowResizingEnum.Both
            ' Flags the group layout for saving because a row height changed.
            m_IsSaveGroup = True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub UpdateIndiceScrip(ByVal dLastRate As Double, ByVal dPreviousClose As Double, ByVal RowNo As Integer, ByVal dChange As Double, ByVal dPerCnage As Double, ByVal dtTime As Date)
        Try
            Dim x As New cpUpdateIndiceScrip(AddressOf UpdateIndiceScrip_NoInvoke)
            ' Invoke runs the update on the form's UI thread and blocks the caller until it
            ' finishes. Any failure, including one on the UI thread, is logged here.
            Me.Invoke(x, New Object() {dLastRate, dPreviousClose, RowNo, dChange, dPerCnage, dtTime})
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub UpdateIndiceScrip_NoInvoke(ByVal dLastRate As Double, ByVal dPreviousClose As Double, ByVal RowNo As Integer, ByVal dChange As Double, ByVal dPerCnage As Double, ByVal dtTime As Date)
        Try

            If Grid Is Nothing Then Exit Sub
            With Grid
                ' The style and icon compare the rate still in the cell with the new one, so both
                ' must be set before the cell is overwritten below. Otherwise every update would
                ' look unchanged.
                .SetCellStyle(RowNo, .Cols(cLASTRATE).Index, getBColorMW(CDbl(.Rows(RowNo).Item(cLASTRATE)), dLastRate, RowNo))
                .Rows(RowNo).Item(cIndicator) = getIconMW(CDbl(.Rows(RowNo).Item(cLASTRATE)), dLastRate)
                .Rows(RowNo).Item(cLASTRATE) = CDbl(dLastRate)
                .Rows(RowNo).Item(cCHANGE) = dChange
                ' The change arrives as a fraction: 0.0123 becomes "1.23" and 0.005 becomes
                ' "0.50".
                .Rows(RowNo).Item(cPCHG) = Format(dPerCnage * 100, "#0.00")
                .Rows(RowNo).Item(cPRCLOSE) = CDbl(dPreviousClose)
                ' "HH" is a 24-hour clock, so 14:05:09 shows as 14:05:09.
                .Rows(RowNo).Item(cTIME) = Format(dtTime, "HH:mm:ss")

            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub Grid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid.Click
        Try
            ' The form is activated on any click, even one outside the data rows.
            Activate()
            If Grid.MouseRow < 0 Then Exit Sub
            If bAltIsPress = True And bCtrlIsPress = True And bShiftIsPress = True Then

            ElseIf bAltIsPress = True And bShiftIsPress = True Then

            ElseIf bAltIsPress = True And bCtrlIsPress = True Then

            ElseIf bAltIsPress = True Then

            ElseIf bAltIsPress = False And bShiftIsPress = False And bCtrlIsPress = False Then

            ElseIf bCtrlIsPress = True Then

            End If
            ' The inner handler keeps a failure in opening the chart from skipping the
            ' modifier-flag reset below.
            Try
                ' A chart opens only when the selected column is the chart column and the row's
                ' token is positive, using that row's token, exchange, exchange type and symbol.
                If Grid.Cols(Grid.Selection.c1).Name = cChart AndAlso Grid.Selection.r1 >= 0 Then
                    If Grid.Rows(Grid.Selection.r1).Item(cTOKEN) > 0 Then
                        OpenWebChart(Grid.Rows(Grid.Selection.r1).Item(cTOKEN), Grid.Rows(Grid.Selection.r1).Item(cEXCH), Grid.Rows(Grid.Selection.r1).Item(cEXCHTYPE), Grid.Rows(Grid.Selection.r1).Item(cSYMBOL), GeneralMWSetting.OptionForChartOpen)
                    End If
                End If
            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
            End Try
            bAltIsPress = False
            bCtrlIsPress = False
            bShiftIsPress = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Public Sub UpdateGroupExp()
        Try
            ' The group explorer is refreshed only if it has been created.
            If objGroupExplore IsNot Nothing Then
                objGroupExplore.PopulateGroup()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Public Sub UpdateScripMaster()
        Try

            ' Clears both references so no later code finds the old objects still set after the
            ' scrip master changes.
            objAddScrip1 = Nothing
            objSelectFNO = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub mnuMarketDepth_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMarketDepth.Click
        Try

            ' The menu uses the configured open option, while a double-click on the grid always
            ' passes DoubleClick.
            MarketDepth(GeneralMWSetting.OptionForMarketDepthOpen, GeneralSetting.MarketDepthOnTop)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuCombinedSnapWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCombinedSnapWindow.Click
        Try
            CombinedSnapWindow(GeneralMWSetting.CombinedSnapWindow, False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Pairs derivative rows in m_DR with cash rows by name and can request rates for the cash
    ''' rows. The lists are appended to without duplicate checks, so a repeated call adds the same
    ''' pair again.
    ''' </summary>
    Public Sub AddPremiumScrip(ByVal p_SendRequest As Boolean)
        Try
            Dim i As Long
            Dim ScripName As String = ""
            Dim MyScripCode As String = ""
            Dim DRCash() As DataRow
            For i = 0 To m_DR.GetUpperBound(0)
                ' Only NSE derivative rows (Exch "N", ExchType "D") are paired.
                If m_DR(i).Item("ExchType") = "D" And m_DR(i).Item(cEXCH) = "N" Then
                    ' The first space-separated word of the derivative's name must match the full
                    ' name of an NSE cash scrip. Single quotes are doubled for the filter
                    ' expression.
                    ScripName = Split(m_DR(i).Item("Name"), " ")(0)
                    DRCash = GetDataRow(g_DSScripMaster, "Name ='" & ScripName.Replace("'", "''") & "' AND Exch='N' AND Exchtype='C'", "")
                    If DRCash.GetUpperBound(0) >= 0 Then
                        ' Both lists grow together, so the same index in each holds one
                        ' derivative–cash pair. Only the first matching cash row is used.
                        g_DeriPremiumScrip.Add(CInt(m_DR(i).Item("ScripCode")))
                        g_CashPremiumScrip.Add(CInt(DRCash(0).Item("ScripCode")))
                        MyScripCode &= DRCash(0).Item("ScripCode") & ","
                    End If
                End If
            Next
            ' Codes are left unquoted in the IN list, so they must be numeric, as the CInt above
            ' expects. Passing p_SendRequest = False fills the lists without sending anything.
            If Trim(MyScripCode) <> "" And p_SendRequest Then
                MyScripCode = MyScripCode.Substring(0, MyScripCode.Length - 1)
                DRCash = GetDataRow(g_DSScripMaster, "Exch='N' AND ExchType='C' AND ScripCode in (" & MyScripCode & ")", "")
                RequestForRate(DRCash, False)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Public Function RequestForPreScrip() As DataRow()
        Try

            Dim indexVal As Integer
            Dim MyScripCode As String = ""
            Dim DRCash() As DataRow
            ' Codes are matched on NSE cash only, as AddPremiumScrip paired them. Nothing
            ' is returned when there are no pairs or when an error occurs.
            For indexVal = 0 To g_CashPremiumScrip.Count - 1
                MyScripCode &= g_CashPremiumScrip.Item(indexVal) & ","
            Next
            ' The trailing comma is dropped, so codes 101 and 202 give the filter "ScripCode in
            ' (101,202)". A code listed twice still matches a single row.
            If Trim(MyScripCode) <> "" Then
                MyScripCode = MyScripCode.Substring(0, MyScripCode.Length - 1)
                DRCash = GetDataRow(g_DSScripMaster, "Exch='N' AND ExchType='C' AND ScripCode in (" & MyScripCode & ")", "")
                RequestForPreScrip = DRCash
            Else
                RequestForPreScrip = Nothing
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            RequestForPreScrip = Nothing
        End Try
    End Function

    Private Sub Grid_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Grid.MouseDown

        Try
            ' Row 0 is the header row, left alone when import resets the grid to one row, so a
            ' drag can only start on a data row.
            If Grid.MouseRow >= 1 Then
                iRowMove1 = Grid.MouseRow
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub Grid_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Grid.MouseUp
        Try

            ' Releasing any button other than the left one cancels a drag that is in progress.
            If e.Button <> Windows.Forms.MouseButtons.Left Then iRowMove1 = 0
            ' An unfocused grid leaves iRowMove1 as it is for the next mouse-up.
            If Not Grid.Focused Then
                Exit Sub
            End If
            If iRowMove1 > 0 And Grid.RowSel >= 1 Then

                ' A release outside the rows drops the dragged row at the end of the grid.
                If Grid.MouseRow < 0 Then
                    iRowMove2 = Grid.Rows.Count - 1
                Else
                    iRowMove2 = Grid.MouseRow
                End If

                ' Dropping on the header row cancels the move.
                If iRowMove2 = 0 Then
                    iRowMove1 = 0
                    iRowMove2 = 0
                    Exit Sub
                End If
                If iRowMove1 = iRowMove2 Then
                    Grid.Row = iRowMove2
                    iRowMove1 = 0
                    iRowMove2 = 0
                    Exit Sub
                End If
                ' m_ScripCodes1 is zero-based while data rows start at 1, so grid row N maps to
                ' index N-1. The move stops if the list has no entry for the source row.
                If m_ScripCodes1.Count < iRowMove1 Then
                    Exit Sub
                End If

                ' Dragging row 2 to row 5 removes index 1 and inserts it at index 4;
                ' Rows.Move(2,5) then makes the same change in the grid, keeping export order
                ' equal to grid order.
                Dim tmpScrpCdKey As String = m_ScripCodes1(iRowMove1 - 1)
                m_ScripCodes1.RemoveAt(iRowMove1 - 1)
                m_ScripCodes1.Insert(iRowMove2 - 1, tmpScrpCdKey)
                Grid.Rows.Move(iRowMove1, iRowMove2)

                Grid.Row = iRowMove2
                iRowMove1 = 0
                iRowMove2 = 0

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub mnuImportScripList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImportScripList.Click
        Try

            Dim tmpStr As String

            Dim objDrScrip() As DataRow
            Dim arrAsc As New System.Text.ASCIIEncoding
            Dim tScripCd As String = ""

            ' The watch is emptied only once the chosen file yields scrips to load.

            ODialog.Reset()
            ' Reset clears FileName, so cancelling the dialog leaves it empty and nothing is
            ' imported.
            ODialog.Filter = "gsc (Encrypt File)|*.gsc"
            ODialog.ShowDialog()
            If ODialog.FileName.Trim <> "" Then
                ' The file is decrypted, then read as ASCII text, which is the reverse of what
                ' export writes.
                Dim bytArr() As Byte = MySecurity.Decrypt(Functions.MyFileIO.ReadFromBin(ODialog.FileName.Trim))
                tmpStr = arrAsc.GetString(bytArr)
                If tmpStr.Trim <> "" Then
                    ' GetScripFromString produces the filter expression passed straight to
                    ' GetDataRow. An empty result ends the import.
                    tScripCd = GetScripFromString(tmpStr)
                    If tScripCd.Trim = "" Then Exit Sub
                    objDrScrip = GetDataRow(g_DSScripMaster, tScripCd, "")
                    If objDrScrip.GetUpperBound(0) >= 0 Then
                        m_ScripCodes1.Clear()
                        ' A row count of 1 keeps only the header row.
                        Grid.Rows.Count = 1
                        ' Rates are requested for the imported rows before the grid is filled from
                        ' them.
                        RequestForRate(objDrScrip, True)
                        FillGridFromDS1(objDrScrip, tmpStr)
                    End If
                End If

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub OpendAddScrip()
        Try
            ' Opens the add-scrip dialog through the menu handler, passing a dummy sender and
            ' empty event arguments.
            mnuAddScrip_Click(New Object, New System.EventArgs)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Joins m_ScripCodes1 in grid order with commas and writes it encrypted. An empty watch
    ''' produces an empty string, which is still encrypted and saved.
    ''' </summary>
    Private Sub mnuExportScripList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportScripList.Click

        Try
            Dim i As Long
            Dim scrpStr As String = ""
            Dim SaveFileName As String = "Document1.gsc"
            Dim bytArr() As Byte
            Dim arrAsc As New System.Text.ASCIIEncoding
            For i = 0 To m_ScripCodes1.Count - 1
                scrpStr &= m_ScripCodes1.Item(i) & ","
            Next
            If scrpStr.Length > 0 Then
                scrpStr = scrpStr.Substring(0, scrpStr.Length - 1)
            End If
            ' The encrypted bytes come back through bytArr. This runs before the dialog, so it
            ' also happens when the user cancels.
            MySecurity.Encrypt(arrAsc.GetBytes(scrpStr), bytArr)
            SDialog1.Reset()

            SDialog1.FileName = SaveFileName
            SDialog1.Filter = "gsc (Encrypt File)|*.gsc"
            ' Only an OK result goes on to the write.
            If SDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
            If Trim(SDialog1.FileName) <> "" Then
                ' A failed write is reported to the user; exceptions are only logged.
                If Not Functions.MyFileIO.Write2Bin(SDialog1.FileName, bytArr, True) Then
                    MsgBox("Unable to write scrip list into file", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Trade Station")
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
