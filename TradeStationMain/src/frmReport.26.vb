' Exports the report tab's grid to a comma-separated file, asks the server for rates of the scrips
' shown in a grid, and shows the trades behind a double-clicked order. The export adds an Expiry
' column, read from the scrip master DataSet for exchange types D and U. The rate request packs
' one entry per scrip into a reused ScripDetailRequest structure and sends it in batches, over UDP
' broadcast on a VSAT login and over TCP otherwise. AddScripCodeInArr records each requested scrip
' in m_ContainScrip. The order detail view filters the trades DataSet on the clicked row's scrip
' code, side and exchange order ID.
Imports System.Text
Imports Functions

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Save report to CSV file
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSaveOReport_Click(sender As Object, e As EventArgs) Handles btnSaveOReport.Click, btnSaveTReport.Click, btnSaveHReport.Click, btnSaveNetPReport.Click
        ' The whole file is built in memory first; the save dialog only opens after every row is
        ' formatted, so nothing is written if formatting throws.
        Dim mStrContBuilder As New StringBuilder
        Dim iCol As Int16 = 0
        Dim iRow As Int16 = 0

        Dim strFilter As String
        Dim rowFilter As DataRow()

        ' All four save buttons share this handler, so the grid is chosen from the selected tab
        ' and not from the sender.
        Try
            Dim gr As DataGridView

            If TabCtrl.SelectedIndex = 0 Then
                gr = grOrders
            ElseIf TabCtrl.SelectedIndex = 1 Then
                gr = grTrades
            ElseIf TabCtrl.SelectedIndex = 2 Then
                gr = grNetPos
            ElseIf TabCtrl.SelectedIndex = 5 Then
                gr = grHoldingsAPI
            End If


            '======================================== Header ========================
            For iCol = 0 To gr.Columns.Count - 1
                ' On the net positions tab (index 2), hidden columns are left out of the header,
                ' and the same test skips them in the body, so the header and data columns stay
                ' aligned.
                If TabCtrl.SelectedIndex = 2 AndAlso gr.Columns(iCol).Visible = False Then
                    Continue For
                End If
                ' An extra Expiry header goes just before grid column 4 on every tab except 5,
                ' matching the expiry value the body writes before that column's cell.
                If iCol = 4 And TabCtrl.SelectedIndex <> 5 Then
                    mStrContBuilder.Append("Expiry" & ",")
                End If
                mStrContBuilder.Append(gr.Columns(iCol).HeaderText & ",")
            Next
            ' Each header name, like each body value, is followed by a comma, so every line ends
            ' with a trailing comma before the line break.
            mStrContBuilder.AppendLine()

            '================================ Body ==================================
            For iRow = 0 To gr.Rows.Count - 1
                For iCol = 0 To gr.Columns.Count - 1
                    ' An empty cell gives just a comma, except in column 4 and in hidden
                    ' net-position columns: those fall to the Else branch, which still writes the
                    ' expiry field or skips the hidden column.
                    If gr.Rows(iRow).Cells(iCol).Value Is Nothing AndAlso iCol <> 4 AndAlso Not (TabCtrl.SelectedIndex = 2 AndAlso gr.Columns(iCol).Visible = False) Then
                        mStrContBuilder.Append(",")
                    Else
                        ' Hidden columns of the net positions tab produce no output at all, not
                        ' even an empty field.
                        If TabCtrl.SelectedIndex = 2 AndAlso gr.Columns(iCol).Visible = False Then
                            Continue For
                        End If
                        ' For column 4 the expiry value is written first, and then the cell's own
                        ' value follows at the end of this branch.
                        If iCol = 4 And TabCtrl.SelectedIndex <> 5 Then
                            Dim exch As String = ""
                            Dim exchType As String = ""
                            Dim scripcode As String = ""
                            ' Net position rows carry exchange, exchange type and scrip code
                            ' packed in the key cell, so ScripKeySplit unpacks them; the other
                            ' tabs hold the exchange type in column 1 and the scrip code in column
                            ' 2.
                            If TabCtrl.SelectedIndex = 2 Then
                                ScripKeySplit(gr.Rows(iRow).Cells(m_key).Value, gr.Rows(iRow).Cells(m_Exchange).Value, exch, exchType, scripcode)

                                ' Only exchange types D and U get an expiry; any other type leaves
                                ' an empty Expiry field.
                                If exchType = "D" Or exchType = "U" Then
                                    strFilter = "ScripCode=" + scripcode
                                    ' GetDataRow filters the scrip master on the scrip code; when
                                    ' rows match, only the first one's expiry is used.
                                    rowFilter = GetDataRow(g_DSScripMaster, strFilter, "")
                                    If rowFilter.GetUpperBound(0) >= 0 Then
                                        Dim uiExpiry As UInt32
                                        uiExpiry = CType(rowFilter(0)("expiry"), UInt32)
                                        ' The stored expiry is an unsigned count of seconds, which
                                        ' SecondsFrom1980ToDt turns into a date for the file.
                                        mStrContBuilder.Append(MyFunc.SecondsFrom1980ToDt(uiExpiry) & ",")
                                    Else
                                        mStrContBuilder.Append(",")
                                    End If
                                Else
                                    mStrContBuilder.Append(",")
                                End If

                            ElseIf gr.Rows(iRow).Cells(1).Value = "D" Or gr.Rows(iRow).Cells(1).Value = "U" Then
                                ' Same lookup as the net positions case, but the scrip code is
                                ' read straight from column 2.
                                strFilter = "ScripCode=" & gr.Rows(iRow).Cells(2).Value
                                rowFilter = GetDataRow(g_DSScripMaster, strFilter, "")
                                If rowFilter.GetUpperBound(0) >= 0 Then
                                    Dim uiExpiry As UInt32
                                    uiExpiry = CType(rowFilter(0)("expiry"), UInt32)
                                    mStrContBuilder.Append(MyFunc.SecondsFrom1980ToDt(uiExpiry) & ",")
                                Else
                                    mStrContBuilder.Append(",")
                                End If
                            Else
                                mStrContBuilder.Append(",")
                            End If
                        End If
                        ' Reached for column 4 even when the cell is empty, so the row still gets
                        ' its field after the expiry.
                        If gr.Rows(iRow).Cells(iCol).Value Is Nothing Then
                            mStrContBuilder.Append(",")
                        Else
                            ' Commas inside a value are removed, not quoted, so the value cannot
                            ' split into extra columns; for example "1,250.00" is written as
                            ' 1250.00.
                            mStrContBuilder.Append(gr.Rows(iRow).Cells(iCol).Value.ToString.Replace(",", "") & ",")
                        End If
                    End If
                Next
                ' Ends the record for this grid row; rows are written in grid order.
                mStrContBuilder.AppendLine()
            Next

            SDialog1.Filter = "CSV (Comma Delimited)|*.csv"
            ' Cancelling the dialog leaves the method without writing anything.
            If SDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub

            If Trim(SDialog1.FileName <> "") Then
                ' A False result from WriteToFile gives the user a message box; exceptions are
                ' only logged, not shown.
                If Not MyFileIO.WriteToFile(SDialog1.FileName, mStrContBuilder.ToString, True) = True Then
                    MsgBox("Unable to write data into file", MsgBoxStyle.Information, "Trade Station")
                End If
            End If
        Catch ex As Exception
            ' Any failure, such as a missing cell or a bad expiry value, is logged and the whole
            ' export is dropped.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Builds scrip detail requests from the rows of the grid picked by eGridType and sends them in
    ''' batches, skipping a row when a FetchRateFromHashTable lookup returns True for every leg.
    ''' </summary>
    Public Sub RequestForRate(ByVal eGridType As GridType)
        Dim stScripDetailReq As New Custom.ScripDetailRequest
        ' The details array gets 100 slots, indices 0 to 99; the loop below starts a new batch
        ' before it can overflow them.
        ReDim stScripDetailReq.ScripMktDetails(99)
        Dim iRowCounter As Int16 = 0
        Dim iColCounter As Int16 = 0
        Dim bSendFlag1 As Boolean = False
        Dim bSendFlag2 As Boolean = False
        Dim bytArrScripDetailsReq() As Byte
        Dim r As New ArrayList
        'A request is sent when the scrip codes collected from the grid fill one request,
        'and once more at the end for the pending scrip codes, with the last segment flag set.
        Try

            Dim gr As DataGridView
            ' HoldingGrid, HoldingsNonPOA, NetPositionGrid and HoldingGridComm map to their own
            ' grids; every other type, including OrderGrid and HoldingGridCurr, reads grOrders.
            gr = IIf(eGridType = GridType.HoldingGrid, grHoldings, IIf(eGridType = GridType.HoldingsNonPOA, grHoldingsNonPOA, IIf(eGridType = GridType.NetPositionGrid, grNetPos, IIf(eGridType = GridType.HoldingGridComm, grHoldingsComm, grOrders))))

            If Not gr Is Nothing Then
                ' A net positions grid with a single row sends nothing.
                If eGridType = GridType.NetPositionGrid And gr.Rows.Count = 1 Then
                    Return
                End If
                stScripDetailReq.MsgHeader.MsgCd = Custom.MessageCodes.ScripDetailRequest
                ' The header length is the marshalled size of the whole request structure,
                ' whatever number of scrips a batch holds.
                stScripDetailReq.MsgHeader.MsgLen = Runtime.InteropServices.Marshal.SizeOf(stScripDetailReq)
                Dim m, ExchType, scripcode As String
                For iRowCounter = 0 To gr.Rows.Count - 1
                    ' The test reduces to iColCounter < 98, which keeps two slots free because one
                    ' holding row can fill a BSE and an NSE slot in the same pass.
                    If iColCounter < 100 And iColCounter + 2 < 100 Then
                        'Pending ScripCodes = Scrip to be activated
                        If eGridType = GridType.HoldingGrid Then
                            ' Holding exchange names become one letter: "NSE" gives "N" and any
                            ' other name gives "B".
                            m = IIf(gr.Rows(iRowCounter).Cells(m_Exchange).Value = "NSE", "N", "B")
                            scripcode = gr.Rows(iRowCounter).Cells(m_ScripCode).Value
                            ExchType = gr.Rows(iRowCounter).Cells(m_ExchType).Value
                        ElseIf eGridType = GridType.HoldingsNonPOA Then
                            m = IIf(gr.Rows(iRowCounter).Cells(m_Exchange).Value = "NSE", "N", "B")
                            scripcode = gr.Rows(iRowCounter).Cells(m_ScripCode).Value
                            ExchType = gr.Rows(iRowCounter).Cells(m_ExchType).Value
                        ElseIf eGridType = GridType.HoldingGridCurr Then
                            m = "N"
                            ExchType = "U"
                            scripcode = gr.Rows(iRowCounter).Cells(m_ScripCode).Value
                        ElseIf eGridType = GridType.OrderGrid Then
                            m = gr.Rows(iRowCounter).Cells(m_Exch).Value
                            ExchType = gr.Rows(iRowCounter).Cells(m_ExchType).Value
                            scripcode = gr.Rows(iRowCounter).Cells(m_ScripCode).Value
                        ElseIf eGridType = GridType.NetPositionGrid Then
                            ' Net position rows with no key, such as a row with no data, are
                            ' skipped without using a slot.
                            If gr.Rows(iRowCounter).Cells(m_key).Value Is Nothing Then
                                Continue For
                            End If
                            ScripKeySplit(gr.Rows(iRowCounter).Cells(m_key).Value, gr.Rows(iRowCounter).Cells(m_Exchange).Value, m, ExchType, scripcode)
                        Else
                            ' The remaining grid types derive the exchange type from the exchange
                            ' letter: "N" maps to X and any other letter to D.
                            If gr.Rows(iRowCounter).Cells(m_Exch).Value = "N" Then ' For TradeGrid and HoldingGrid
                                ExchType = "X"
                            Else
                                ExchType = "D"
                            End If
                            m = gr.Rows(iRowCounter).Cells(m_Exch).Value
                            scripcode = gr.Rows(iRowCounter).Cells(m_ScripCode).Value
                        End If

                        ' Both flags start True, so a row with an empty scrip code asks for
                        ' nothing, and a single-exchange code only depends on the first flag.
                        bSendFlag1 = True
                        bSendFlag2 = True

                        If Not scripcode Is Nothing AndAlso scripcode <> "" Then
                            ' A code with a slash holds an NSE code before the slash and a BSE
                            ' code after it, and each part is looked up on its own exchange.
                            If scripcode.Contains("/") Then
                                If FetchRateFromHashTable("N", ExchType, scripcode.Split("/")(0)) Then
                                    bSendFlag1 = True
                                Else
                                    bSendFlag1 = False
                                End If
                                If FetchRateFromHashTable("B", ExchType, scripcode.Split("/")(1)) Then
                                    bSendFlag2 = True
                                Else
                                    bSendFlag2 = False
                                End If
                            Else
                                If FetchRateFromHashTable(m, ExchType, scripcode) Then
                                    bSendFlag1 = True
                                Else
                                    bSendFlag1 = False
                                End If
                            End If
                        End If

                        ' An entry is built when a lookup for any leg returned False.
                        If Not (bSendFlag1 = True And bSendFlag2 = True) Then
                            ' Token is reset to 0 so that the count at the end of this block only
                            ' moves when one of the branches below writes a token.
                            stScripDetailReq.ScripMktDetails(iColCounter).Token = 0

                            ' For holdings the exchange is read again as its full name;
                            ' RightsForBCast gets its first letter, and the name decides which
                            ' exchange a plain code belongs to.
                            If eGridType = GridType.HoldingGrid Then
                                m = gr.Rows(iRowCounter).Cells(m_Exchange).Value
                                If RightsForBCast(m.Substring(0, 1), ExchType) = True Then
                                    Dim lBSEScripCode As Long = 0
                                    Dim lNSEScripCode As Long = 0
                                    ' For example, "123/456" gives NSE code 123 and BSE code 456,
                                    ' while a plain "456" on BSE or MCX-SX fills only the BSE
                                    ' code.
                                    If scripcode.Contains("/") Then
                                        lNSEScripCode = CLng(scripcode.Split("/")(0))
                                        lBSEScripCode = CLng(scripcode.Split("/")(1))
                                    Else
                                        If m = "BSE" Or m = "MCX-SX" Then
                                            lBSEScripCode = CLng(scripcode)
                                        ElseIf m = "NSE" Then
                                            lNSEScripCode = CLng(scripcode)
                                        End If
                                    End If

                                    ' For cash scrips the BSE entry goes in the current slot; when
                                    ' an NSE code exists as well, the counter moves on so that the
                                    ' NSE entry takes the next slot.
                                    If ExchType = "C" Then
                                        If lBSEScripCode > 0 Then
                                            stScripDetailReq.ScripMktDetails(iColCounter).Token = lBSEScripCode
                                            stScripDetailReq.ScripMktDetails(iColCounter).Exch = Asc("B")
                                            stScripDetailReq.ScripMktDetails(iColCounter).ExchType = Asc("C")
                                            AddScripCodeInArr(lBSEScripCode, "B", ExchType)
                                        End If

                                        ' With both codes present the row uses two slots: one
                                        ' counted here and one by the token check after the
                                        ' branches.
                                        If lBSEScripCode > 0 And lNSEScripCode > 0 Then
                                            iColCounter += 1
                                        End If
                                        If lNSEScripCode > 0 Then
                                            stScripDetailReq.ScripMktDetails(iColCounter).Token = lNSEScripCode
                                            stScripDetailReq.ScripMktDetails(iColCounter).Exch = Asc("N")
                                            ' An NSE name with more than one word is requested as
                                            ' exchange type D, and a one-word name as C.
                                            If gr.Rows(iRowCounter).Cells(m_Name).Value.ToString.Split(" ").GetUpperBound(0) > 0 Then
                                                stScripDetailReq.ScripMktDetails(iColCounter).ExchType = Asc("D")
                                            Else
                                                stScripDetailReq.ScripMktDetails(iColCounter).ExchType = Asc("C")
                                            End If
                                            AddScripCodeInArr(lNSEScripCode, "N", Chr(stScripDetailReq.ScripMktDetails(iColCounter).ExchType))
                                        End If
                                    ElseIf ExchType = "D" Then
                                        ' For type D the NSE code is written even when it is 0,
                                        ' and such a slot is not counted.
                                        stScripDetailReq.ScripMktDetails(iColCounter).Token = lNSEScripCode
                                        stScripDetailReq.ScripMktDetails(iColCounter).Exch = Asc("N")
                                        stScripDetailReq.ScripMktDetails(iColCounter).ExchType = Asc(ExchType)
                                        AddScripCodeInArr(lNSEScripCode, "N", ExchType)
                                    ElseIf ExchType = "U" Then
                                        ' Currency scrips prefer the NSE code and fall back to BSE
                                        ' only when there is no NSE code.
                                        If lNSEScripCode > 0 Then
                                            stScripDetailReq.ScripMktDetails(iColCounter).Token = lNSEScripCode
                                            stScripDetailReq.ScripMktDetails(iColCounter).Exch = Asc("N")
                                            stScripDetailReq.ScripMktDetails(iColCounter).ExchType = Asc(ExchType)
                                            AddScripCodeInArr(lNSEScripCode, "N", ExchType)
                                        ElseIf lBSEScripCode > 0 Then
                                            stScripDetailReq.ScripMktDetails(iColCounter).Token = lBSEScripCode
                                            stScripDetailReq.ScripMktDetails(iColCounter).Exch = Asc("B")
                                            stScripDetailReq.ScripMktDetails(iColCounter).ExchType = Asc(ExchType)
                                            AddScripCodeInArr(lBSEScripCode, "B", ExchType)
                                        End If
                                    End If
                                End If
                            ElseIf eGridType = GridType.HoldingsNonPOA Then
                                '2nd Bradcast
                                m = gr.Rows(iRowCounter).Cells(m_Exchange).Value
                                ' Same slot filling as the holdings branch, and in addition each
                                ' entry records a text key in r built from exchange letter,
                                ' exchange type, code and the suffix OIB.
                                If RightsForBCast(m.Substring(0, 1), ExchType) = True Then
                                    Dim lBSEScripCode As Long = 0
                                    Dim lNSEScripCode As Long = 0
                                    If scripcode.Contains("/") Then
                                        lNSEScripCode = CLng(scripcode.Split("/")(0))
                                        lBSEScripCode = CLng(scripcode.Split("/")(1))
                                    Else
                                        If m = "BSE" Or m = "MCX-SX" Then
                                            lBSEScripCode = CLng(scripcode)
                                        ElseIf m = "NSE" Then
                                            lNSEScripCode = CLng(scripcode)
                                        End If
                                    End If

                                    If ExchType = "C" Then
                                        If lBSEScripCode > 0 Then
                                            stScripDetailReq.ScripMktDetails(iColCounter).Token = lBSEScripCode
                                            stScripDetailReq.ScripMktDetails(iColCounter).Exch = Asc("B")
                                            stScripDetailReq.ScripMktDetails(iColCounter).ExchType = Asc("C")
                                            r.Add("BC" & lBSEScripCode & "OIB")
                                            AddScripCodeInArr(lBSEScripCode, "B", ExchType)
                                        End If

                                        If lBSEScripCode > 0 And lNSEScripCode > 0 Then
                                            iColCounter += 1
                                        End If
                                        If lNSEScripCode > 0 Then
                                            stScripDetailReq.ScripMktDetails(iColCounter).Token = lNSEScripCode
                                            stScripDetailReq.ScripMktDetails(iColCounter).Exch = Asc("N")
                                            If gr.Rows(iRowCounter).Cells(m_Name).Value.ToString.Split(" ").GetUpperBound(0) > 0 Then
                                                stScripDetailReq.ScripMktDetails(iColCounter).ExchType = Asc("D")
                                                r.Add("ND" & lNSEScripCode & "OIB")
                                            Else
                                                stScripDetailReq.ScripMktDetails(iColCounter).ExchType = Asc("C")
                                                r.Add("NC" & lNSEScripCode & "OIB")
                                            End If
                                            AddScripCodeInArr(lNSEScripCode, "N", Chr(stScripDetailReq.ScripMktDetails(iColCounter).ExchType))
                                        End If
                                    ElseIf ExchType = "D" Then
                                        stScripDetailReq.ScripMktDetails(iColCounter).Token = lNSEScripCode
                                        stScripDetailReq.ScripMktDetails(iColCounter).Exch = Asc("N")
                                        stScripDetailReq.ScripMktDetails(iColCounter).ExchType = Asc(ExchType)
                                        r.Add("N" & ExchType & lNSEScripCode & "OIB")
                                        AddScripCodeInArr(lNSEScripCode, "N", ExchType)
                                    ElseIf ExchType = "U" Then
                                        If lNSEScripCode > 0 Then
                                            stScripDetailReq.ScripMktDetails(iColCounter).Token = lNSEScripCode
                                            stScripDetailReq.ScripMktDetails(iColCounter).Exch = Asc("N")
                                            stScripDetailReq.ScripMktDetails(iColCounter).ExchType = Asc(ExchType)
                                            r.Add("N" & ExchType & lNSEScripCode & "OIB")
                                            AddScripCodeInArr(lNSEScripCode, "N", ExchType)
                                        ElseIf lBSEScripCode > 0 Then
                                            stScripDetailReq.ScripMktDetails(iColCounter).Token = lBSEScripCode
                                            stScripDetailReq.ScripMktDetails(iColCounter).Exch = Asc("B")
                                            stScripDetailReq.ScripMktDetails(iColCounter).ExchType = Asc(ExchType)
                                            r.Add("B" & ExchType & lNSEScripCode & "OIB")
                                            AddScripCodeInArr(lBSEScripCode, "B", ExchType)
                                        End If
                                    End If
                                End If
                                ' 3rd Bradcast
                            Else
                                ' Order, net position, currency holding and other grids send one
                                ' slot per row.
                                Dim scripKey As String = ""
                                Dim scripKeyExch As String = ""
                                Dim scripKeyScripCode As String = ""
                                If eGridType = GridType.NetPositionGrid Then
                                    ' The key is split again into exchange letter, exchange type
                                    ' and scrip code, which are used for the rights check and the
                                    ' entry.
                                    ScripKeySplit(gr.Rows(iRowCounter).Cells(m_key).Value, gr.Rows(iRowCounter).Cells(m_Exchange).Value, scripKey, scripKeyExch, scripKeyScripCode)
                                End If

                                ' The exchange type is set before the rights check, so it stays on
                                ' the slot even when the rights check fails.
                                If eGridType = GridType.HoldingGridCurr Then
                                    stScripDetailReq.ScripMktDetails(iColCounter).ExchType = Asc("U")
                                ElseIf eGridType = GridType.OrderGrid Then
                                    stScripDetailReq.ScripMktDetails(iColCounter).ExchType = Asc(gr.Rows(iRowCounter).Cells(m_ExchType).Value)
                                ElseIf eGridType = GridType.NetPositionGrid Then
                                    stScripDetailReq.ScripMktDetails(iColCounter).ExchType = Asc(scripKeyExch)
                                Else
                                    If gr.Rows(iRowCounter).Cells(m_Exch).Value = "N" Then
                                        stScripDetailReq.ScripMktDetails(iColCounter).ExchType = Asc("X")
                                    Else
                                        stScripDetailReq.ScripMktDetails(iColCounter).ExchType = Asc("D")
                                    End If
                                End If

                                ' Net position entries take their token and exchange from the
                                ' split key; the other grids read them from the scrip code and
                                ' exchange cells.
                                If RightsForBCast(scripKey, scripKeyExch) = True Then
                                    If eGridType = GridType.NetPositionGrid Then
                                        stScripDetailReq.ScripMktDetails(iColCounter).Token = Convert.ToUInt32(scripKeyScripCode)
                                        stScripDetailReq.ScripMktDetails(iColCounter).Exch = Asc(scripKey)
                                        AddScripCodeInArr(CLng(scripKeyScripCode), CChar(scripKey), CChar(scripKeyExch))
                                    Else
                                        stScripDetailReq.ScripMktDetails(iColCounter).Token = gr.Rows(iRowCounter).Cells(m_ScripCode).Value
                                        stScripDetailReq.ScripMktDetails(iColCounter).Exch = Asc(gr.Rows(iRowCounter).Cells(m_Exch).Value)
                                        AddScripCodeInArr(CLng(gr.Rows(iRowCounter).Cells(m_ScripCode).Value), CChar(gr.Rows(iRowCounter).Cells(m_Exch).Value), Chr(stScripDetailReq.ScripMktDetails(iColCounter).ExchType))
                                    End If
                                Else
                                    ' Without broadcast rights no token is written, so the slot is not counted. An
                                    ' exchange type of 0 marks that slot in the request.
                                    stScripDetailReq.ScripMktDetails(iColCounter).ExchType = 0
                                End If
                            End If

                            ' Only slots with a token advance the counter, so an unrequested or
                            ' refused row is overwritten by the next row.
                            If stScripDetailReq.ScripMktDetails(iColCounter).Token <> 0 Then iColCounter += 1
                        End If

                    Else 'only 100 scrips can be sent in one request
                        ' Batch send: NoOfScrips tells the receiver how many leading slots are
                        ' valid, and DownloadComplete 0 marks that more batches follow.
                        stScripDetailReq.NoOfScrips = iColCounter
                        stScripDetailReq.DownloadComplete = 0
                        AddRequestedScripCode(stScripDetailReq)
                        ' AddRequestedScripCode records the batch before BuildByteArr serialises
                        ' the structure into the byte array that is sent.
                        bytArrScripDetailsReq = MyFunc.BuildByteArr(bytArrScripDetailsReq, stScripDetailReq)
                        ' A VSAT login sends the bytes as a UDP scrip broadcast; any other
                        ' connection type sends them to the server over TCP.
                        If GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then
                            WebSerMethod.UDP_BroadCast_Scrip(bytArrScripDetailsReq, 1)
                        Else
                            TCPWraper.SendDataToServer(bytArrScripDetailsReq, "RequestForRate Reports")
                        End If
                        ' The counter restarts at 0 and the same structure is reused, so older
                        ' entries past NoOfScrips stay in the array but are not counted.
                        iColCounter = 0
                        ' This pass only sent the batch, so the row index is stepped back and the
                        ' For loop processes the same row again with empty slots.
                        iRowCounter -= 1

                    End If
                Next

                ' The last batch goes out only if it holds entries, so a grid that yields no
                ' entries sends no message with DownloadComplete set to 1.
                If iColCounter > 0 Then
                    stScripDetailReq.NoOfScrips = iColCounter
                    ' For example, 150 requested rows go out as one batch of 98 with flag 0 and
                    ' then one of 52 with flag 1.
                    stScripDetailReq.DownloadComplete = 1 'if this is last request for that particular screen
                    AddRequestedScripCode(stScripDetailReq)
                    bytArrScripDetailsReq = MyFunc.BuildByteArr(bytArrScripDetailsReq, stScripDetailReq)
                    If GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then
                        WebSerMethod.UDP_BroadCast_Scrip(bytArrScripDetailsReq, 1)
                    Else
                        TCPWraper.SendDataToServer(bytArrScripDetailsReq, "RequestForRate Reports1")
                    End If
                    iColCounter = 0
                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Records a requested scrip in m_ContainScrip as one string key, so the same code on another
    ''' exchange or exchange type is kept apart.
    ''' </summary>
    Private Sub AddScripCodeInArr(ByVal ScripCode As Long, ByVal Exch As Char, ByVal ExchType As Char)

        Try
            ' The key is code, exchange and type joined, for example 456 with "B" and "C" gives
            ' "456BC"; the IndexOf check keeps each key only once however many rows repeat it.
            If m_ContainScrip.IndexOf(ScripCode & Exch & ExchType) < 0 Then
                m_ContainScrip.Add(ScripCode & Exch & ExchType)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the equity trades matching the double-clicked order in the order detail grid, which is
    ''' laid over the report.
    ''' </summary>
    Private Sub grOrders_DoubleClick(sender As Object, e As EventArgs) Handles grOrders.DoubleClick
        Dim strFilter As String
        Dim rowFilter As DataRow()
        Dim iCount As Int16 = 0
        Try
            Dim selRow As DataGridViewRow = grOrders.CurrentRow
            ' A double click with no current row, for example on an empty grid, does nothing.
            If selRow Is Nothing Then Exit Sub
            With selRow
                ' The three values are quoted as strings in the DataTable filter, so a trade must
                ' match scrip code, buy/sell side and exchange order ID all at once.
                strFilter = "ScripCode='" & .Cells(m_ScripCode).Value & "' AND Buysell='" & .Cells(m_BuySell).Value & "'"
                strFilter &= " AND ExchangeOrderID='" & .Cells(m_ExchangeOrderID).Value & "'"
            End With


            ' Clearing RowCount first means the loop below can write rows by index 0, 1, 2 in step
            ' with the matching trades.
            grOrderDetail.RowCount = 0

            ' When no trade matches, GetUpperBound gives -1, the loop does not run, and the detail
            ' panel still opens with an empty grid.
            rowFilter = GetDataRow(g_DSTradesEquity, strFilter, "")
            For iCount = 0 To rowFilter.GetUpperBound(0)
                grOrderDetail.Rows.Add()
                grOrderDetail.Rows(iCount).Cells(m_ScripCode).Value = rowFilter(iCount)("ScripCode")
                grOrderDetail.Rows(iCount).Cells(m_Name).Value = rowFilter(iCount)("ScripName")
                grOrderDetail.Rows(iCount).Cells(m_BuySell).Value = rowFilter(iCount)(m_BuySell)
                grOrderDetail.Rows(iCount).Cells(m_Qty).Value = rowFilter(iCount)(m_Qty)

                ' Trades of exchange type U show four decimals and all others two, so 12.5 shows
                ' as 12.5000 or as 12.50.
                If rowFilter(iCount)("ExchType") = "U" Then
                    grOrderDetail.Rows(iCount).Cells(m_Rate).Value = Format(CDbl(rowFilter(iCount)(m_Rate)), "##0.0000")
                Else
                    grOrderDetail.Rows(iCount).Cells(m_Rate).Value = Format(CDbl(rowFilter(iCount)(m_Rate)), "##0.00")
                End If

                grOrderDetail.Rows(iCount).Cells(m_ExchangeOrderID).Value = rowFilter(iCount)("ExchangeOrderID")
            Next

            ' The detail group box is brought to the front so it covers the report grid until the
            ' close button is used.
            grbOrderDetail.Visible = True
            lblMessage.Visible = False
            grOrderDetail.Visible = True
            btnCloseOrderDetail.Visible = True
            grbOrderDetail.BringToFront()

        Catch e1 As Exception
            ErrorLog(e1.StackTrace, e1.ToString())
        End Try
    End Sub
End Class
