' Partial code for the market watch form that subscribes rows to rates, applies rate updates to
' the grid, and handles grid clicks, row dragging and scrip-list import. RequestForRate packs rows
' into request batches of up to 100. It sends each batch by UDP broadcast on VSAT connections and
' by TCP otherwise. When asked, it also hands the rows through the shared field m_DR to a worker
' thread. That thread pairs derivative rows with their cash scrips, records the pairs in
' g_DeriPremiumScrip and g_CashPremiumScrip, and requests those rates too. Click handlers read the
' modifier flags bAltIsPress, bCtrlIsPress and bShiftIsPress and clear them after each use, and
' row dragging keeps m_ScripCodes1 in the same order as the grid rows.
Option Strict Off
Option Explicit On

Imports Custom
Imports Functions

Partial Public Class MarketWatch
    Inherits System.Windows.Forms.Form

#Region "Declaration"

#End Region

    ''' <summary>
    ''' Builds one ScripDetailRequest and reuses it for every batch. Rows are copied into its fixed
    ''' array, and a batch goes out each time 100 slots are full. Whatever remains is sent after the
    ''' loop. An empty DR sends nothing, though the premium worker still starts if isFoScrip is set.
    ''' </summary>
    Public Sub RequestForRate(ByVal DR() As DataRow, ByVal isFoScrip As Boolean)
        Try

            Dim Cnt As Short
            Dim I As Integer
            Dim BuildArr() As Byte

            Dim ObjScripDetailrequest As New ScripDetailRequest
            ' ReDim to 99 gives 100 slots, indices 0 to 99, which is the batch size used below.
            ReDim ObjScripDetailrequest.ScripMktDetails(99)

            ObjScripDetailrequest.MsgHeader.MsgCd = MessageCodes.ScripDetailRequest
            ' MsgLen is set once, from the marshalled size of the whole request, and is not
            ' changed per batch or by NoOfScrips.
            ObjScripDetailrequest.MsgHeader.MsgLen = System.Runtime.InteropServices.Marshal.SizeOf(ObjScripDetailrequest)

            'broadcast the premium scrips only when the option is selected
            If isFoScrip Then
                ' m_DR must be set before the worker starts, because AddPremiumScrip reads it
                ' instead of taking a parameter.
                m_DR = DR
                TrreadAddPremiumScrip()
            End If

            If DR.GetUpperBound(0) >= 0 Then
                Cnt = 0
                For I = 0 To DR.GetUpperBound(0)

                    ' Rows fill slots 0 to 98 here. The row that lands in slot 99 takes the Else
                    ' branch, which completes a batch of 100 and sends it.
                    If Cnt < 99 Then
                        ObjScripDetailrequest.ScripMktDetails(Cnt).Token = DR(I)("ScripCode")
                        ObjScripDetailrequest.ScripMktDetails(Cnt).Exch = Asc(DR(I)("Exch"))

                        ' A row on exchange "M" is always requested with exchange type "D",
                        ' whatever its own ExchType column holds.
                        If DR(I)("Exch") = "M" Then
                            ObjScripDetailrequest.ScripMktDetails(Cnt).ExchType = CShort(Asc("D"))
                        Else
                            ObjScripDetailrequest.ScripMktDetails(Cnt).ExchType = Asc(DR(I)("ExchType"))
                        End If
                        Cnt += 1
                    Else
                        ObjScripDetailrequest.ScripMktDetails(Cnt).Token = DR(I)("ScripCode")
                        ObjScripDetailrequest.ScripMktDetails(Cnt).Exch = Asc(DR(I)(cEXCH))

                        If DR(I)(cEXCH) = "M" Then
                            ObjScripDetailrequest.ScripMktDetails(Cnt).ExchType = CShort(Asc("D"))
                        Else
                            ObjScripDetailrequest.ScripMktDetails(Cnt).ExchType = Asc(DR(I)("ExchType"))
                        End If
                        Cnt += 1

                        ' Each send waits 100 ms first, so consecutive batches leave at least that
                        ' far apart.
                        System.Threading.Thread.Sleep(100)

                        ObjScripDetailrequest.NoOfScrips = Cnt
                        ' 0 marks a batch that is not the last one. For 250 rows: 100 and 100 go
                        ' with 0, then the remaining 50 go with 1. When the count is an exact
                        ' multiple of 100, the last full batch goes out with 1.
                        ObjScripDetailrequest.DownloadComplete = IIf(I = DR.GetUpperBound(0), 1, 0)

                        BuildArr = MyFunc.BuildByteArr(BuildArr, ObjScripDetailrequest)

                        AddRequestedScripCode(ObjScripDetailrequest)

                        If stLogin.ConnectionType = ClientConnectionTypes.VSAT Then
                            WebSerMethod.UDP_BroadCast_Scrip(BuildArr, 1)

                        Else
                            TCPWraper.SendDataToServer(BuildArr, "")

                        End If

                        ' A new zeroed array replaces the sent one, so a shorter later batch
                        ' carries no tokens left over from the previous one.
                        ReDim ObjScripDetailrequest.ScripMktDetails(99)
                        Cnt = 0
                    End If
                Next
                ' Rows left over after the last full batch, fewer than 100, go out here and are
                ' always marked as the final batch.
                If Cnt <> 0 Then

                    System.Threading.Thread.Sleep(100)

                    ObjScripDetailrequest.NoOfScrips = Cnt
                    ObjScripDetailrequest.DownloadComplete = 1

                    BuildArr = MyFunc.BuildByteArr(BuildArr, ObjScripDetailrequest)
                    AddRequestedScripCode(ObjScripDetailrequest)

                    If stLogin.ConnectionType = ClientConnectionTypes.VSAT Then
                        WebSerMethod.UDP_BroadCast_Scrip(BuildArr, 1)
                    Else
                        TCPWraper.SendDataToServer(BuildArr, "")
                    End If

                    Cnt = 0
                End If
            End If
        Catch ex As Exception
            ' Errors are logged, not rethrown, so a failure midway leaves the batches already sent
            ' in place.
            Client.Module1.ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A double-click on a grid row opens market depth and the chart with the DoubleClick option.
    ''' It then clears the modifier flags so the next click starts unmodified.
    ''' </summary>
    Private Sub Grid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid.DoubleClick
        Try
            If Grid.MouseRow >= 0 Then
                MarketDepth(OpenWindowOption.DoubleClick, GeneralSetting.MarketDepthOnTop)

                OpenChart(Grid.Selection.r1, OpenWindowOption.DoubleClick)
                bAltIsPress = False
                bCtrlIsPress = False
                bShiftIsPress = False
            End If
        Catch ex As Exception
            Client.Module1.ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Splits the configured column list on commas and joins it again, dropping the trailing comma
    ''' added by the loop. The result has the same entries in the same order.
    ''' </summary>
    Private Function getDefaultColumns() As String
        Dim A() As String
        Dim I As Short
        Dim Result As String

        Result = ""

        Try
            A = Split(GeneralMWSetting.ColumnName, ",")

            For I = 0 To A.GetUpperBound(0)
                Result = Result & A(I) & ","
            Next
            ' With an empty setting, Split yields one empty entry, Result becomes ",", and this
            ' line returns "".
            Result = Result.Substring(0, Result.Length - 1)

        Catch ex As Exception
            Client.Module1.ErrorLog(ex.StackTrace, ex.ToString)
        End Try

        Return Result
    End Function

    ''' <summary>
    ''' Picks the cell style from the direction of the price change: green for a rise, red for a
    ''' fall. An unchanged price alternates two neutral styles by row, so even rows get MyBlackStyle
    ''' and odd rows MyBlackStyle1.
    ''' </summary>
    Private Function getBColorMW(ByVal OldValue As Double, ByVal NewValue As Double, ByVal iRowNumber As Integer) As C1.Win.C1FlexGrid.CellStyle
        If NewValue > OldValue Then
            Return MyGreenStyle
        ElseIf NewValue < OldValue Then
            Return MyRedStyle
        Else
            If iRowNumber Mod 2 = 0 Then
                Return MyBlackStyle
            Else
                Return MyBlackStyle1
            End If
        End If
    End Function

    ''' <summary>
    ''' Picks the indicator image the same way: index 0 for a rise, 1 for a fall, 2 for no change.
    ''' </summary>
    Private Function getIconMW(ByVal OldValue As Double, ByVal NewValue As Double) As System.Drawing.Image
        If NewValue > OldValue Then
            Return ImageList1.Images(0)
        ElseIf NewValue < OldValue Then
            Return ImageList1.Images(1)
        Else
            Return ImageList1.Images(2)
        End If
    End Function

    ''' <summary>
    ''' While a row is dragged to a new height, resizing switches to uniform rows so every row takes
    ''' that height. AfterResizeRow then restores free resizing of rows and columns.
    ''' </summary>
    Private Sub Grid_BeforeResizeRow(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles Grid.BeforeResizeRow
        Grid.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.RowsUniform
    End Sub

    Private Sub Grid_AfterResizeRow(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles Grid.AfterResizeRow
        Grid.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Both
    End Sub

    Private Sub mnuSnapQuoteEquity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSnapQuoteEquity.Click
        Try
            OpenSnapQuote()
        Catch ex As Exception
            Client.Module1.ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        sender = Nothing
    End Sub

    ''' <summary>
    ''' Opens a snap quote for the selected row, reusing one cached form for cash scrips (ExchType
    ''' "C") and another for all other types. Each form is created on first use and reused after
    ''' that.
    ''' </summary>
    Private Sub OpenSnapQuote()
        Try
            Dim strFilterString As String = ""
            Dim Exch As String = ""
            Dim ExchType As String = ""
            Dim Value As Object
            Dim objSnapQuote1 As frmSnapQuote

            Value = Grid.Rows(Grid.Selection.r1).Item(cTOKEN)

            If Value Is Nothing Then Exit Sub

            ' Rows on exchange "M" get no snap quote.
            If Grid.Rows(Grid.Selection.r1).Item(cEXCH) = "M" Then Exit Sub
            Exch = Grid.Rows(Grid.Selection.r1).Item(cEXCH)
            ExchType = Grid.Rows(Grid.Selection.r1).Item(cEXCHTYPE)

            If ExchType = "C" Then
                If objSnapQuoteEquity Is Nothing Then objSnapQuoteEquity = New frmSnapQuote
                objSnapQuote1 = objSnapQuoteEquity
            Else
                If objSnapQuoteDerivativ Is Nothing Then objSnapQuoteDerivativ = New frmSnapQuote
                objSnapQuote1 = objSnapQuoteDerivativ
            End If

            ' The filter matches the scrip master on token, exchange and trimmed exchange type,
            ' and the chosen form is filled from it below.
            strFilterString = "[ScripCode] = '" & Grid.Rows(Grid.Selection.r1).Item(cTOKEN) & "'"
            strFilterString = strFilterString & " AND Exch='" & Exch & "'"
            strFilterString = strFilterString & " AND ExchType='" & Trim(ExchType) & "'"

            objSnapQuote1.MdiParent = frmMDI
            objSnapQuote1.ScripCode = CInt(Grid.Rows(Grid.Selection.r1).Item(cTOKEN))
            objSnapQuote1.Text = "Snap Quote (Equity)"
            objSnapQuote1.ExchType = ExchType

            objSnapQuote1.Show()

            ' Exchange "B" (either case) selects the second exchange entry; any other exchange
            ' selects the first.
            If Exch.ToUpper() = "B" Then
                objSnapQuote1.cmbExch.SelectedIndex = 1
            Else
                objSnapQuote1.cmbExch.SelectedIndex = 0
            End If

            If ExchType = "C" Then
                objSnapQuote1.FillEquityData(strFilterString)
            Else
                ' Derivative forms default to the first expiry. Strike and option type are chosen
                ' only when the strike list was filled, because selecting index 0 in an empty list
                ' throws.
                objSnapQuote1.FillDriData(strFilterString)
                objSnapQuote1.cmbExpiry.SelectedIndex = 0
                objSnapQuote1.quavotraInstrument.Text = getInstrumentType(CLng(Grid.Rows(Grid.Selection.r1).Item(cTOKEN)))
                If objSnapQuote1.cmbStrikPrice.Items.Count > 0 Then
                    objSnapQuote1.cmbStrikPrice.SelectedIndex = 0
                    objSnapQuote1.cmbOptionType.SelectedIndex = 0
                End If
            End If

            objSnapQuote1.quavotraName.Focus()
            objSnapQuote1.Select()
        Catch ex As Exception
            Client.Module1.ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same path as the equity menu item, so the form used depends on the selected row's
    ''' exchange type, not on which menu item was clicked.
    ''' </summary>
    Private Sub mnuSnapQuoteDrivative_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSnapQuoteDrivative.Click

        Try
            OpenSnapQuote()
        Catch ex As Exception

        End Try
        sender = Nothing
    End Sub

    ''' <summary>
    ''' Writes an index's new last rate, change and close into grid row RowNo. It colours the rate
    ''' cell and sets the indicator icon from the rate's move against the value still in the grid.
    ''' </summary>
    Public Sub UpdateIndiceScrip(ByVal dLastRate As Double, ByVal dPreviousClose As Double, ByVal RowNo As Integer, ByVal dPerCnage As Double, ByVal dtTime As DateTime)
        Dim MyDelegate As cpUpdateIndiceScrip
        Try
            ' Calls from other threads are re-run on the form's UI thread through Invoke, and that
            ' call then exits.
            If InvokeRequired = True Then
                MyDelegate = New cpUpdateIndiceScrip(AddressOf UpdateIndiceScrip)
                Invoke(MyDelegate, New Object() {dLastRate, dPreviousClose, RowNo, dPerCnage, dtTime})
                Exit Sub
            End If

            If Grid Is Nothing Then Exit Sub
            ' Style and icon must be computed before the rate cell is overwritten. For example, an
            ' old 100 and a new 101 give the green style and image 0, but after the write both
            ' values would read 101 and show no change.
            Grid.SetCellStyle(RowNo, Grid.Cols(cLASTRATE).Index, getBColorMW(Grid.Rows(RowNo).Item(cLASTRATE), dLastRate, RowNo))
            Grid.Rows(RowNo).Item(cIndicator) = getIconMW(Grid.Rows(RowNo).Item(cLASTRATE), dLastRate)

            Grid.Rows(RowNo).Item(cLASTRATE) = dLastRate
            Grid.Rows(RowNo).Item(cPCHG) = dPerCnage
            Grid.Rows(RowNo).Item(cPRCLOSE) = dPreviousClose
            ' "HH" is the 24-hour clock, so morning and afternoon times differ.
            Grid.Rows(RowNo).Item(cTIME) = Format(dtTime, "HH:mm:ss")
        Catch ex As Exception
            Client.Module1.ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Chooses how dependent windows open from the held modifier keys, optionally shows scrip
    ''' detail, then opens market depth and the chart for the selected row before clearing the
    ''' flags.
    ''' </summary>
    Private Sub Grid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid.Click
        Try
            Me.Activate()
            If Grid.MouseRow >= 0 Then
                Dim oWindowOpen As OpenWindowOption
                ' Order matters because later checks are looser. Alt with Ctrl and Shift is tested
                ' before Alt with Shift, and Ctrl with or without Shift falls to the configured
                ' chart option. Shift alone matches no branch, so oWindowOpen keeps its default
                ' enum value.
                If bAltIsPress = True And bCtrlIsPress = True And bShiftIsPress = True Then
                    oWindowOpen = OpenWindowOption.AltShiftCtrlClick
                ElseIf bAltIsPress = True And bShiftIsPress = True Then
                    oWindowOpen = OpenWindowOption.AltShiftClick
                ElseIf bAltIsPress = True And bCtrlIsPress = True Then
                    oWindowOpen = OpenWindowOption.AltCtrlClick
                ElseIf bAltIsPress = True Then
                    oWindowOpen = OpenWindowOption.AltClick
                ElseIf bAltIsPress = False And bShiftIsPress = False And bCtrlIsPress = False Then
                    oWindowOpen = OpenWindowOption.Click
                ElseIf bCtrlIsPress = True Then
                    oWindowOpen = GeneralMWSetting.OptionForChartOpen
                End If

                If m_IsExtended Then
                    Call ShowScripDetail(True)
                End If

                Call MarketDepth(oWindowOpen, GeneralSetting.MarketDepthOnTop)

                OpenChart(Grid.Selection.r1, oWindowOpen)

                bAltIsPress = False
                bCtrlIsPress = False
                bShiftIsPress = False
            End If

        Catch ex As Exception
            Client.Module1.ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Sub UpdateGroupExp()
        Try
            If objGroupExplore IsNot Nothing Then
                objGroupExplore.PopulateGroup()
            End If
        Catch ex As Exception
            Client.Module1.ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the references to the cached add-scrip and F&amp;O selection forms.
    ''' </summary>
    Sub UpdateScripMaster()
        Try
            objAddScrip1 = Nothing
            objSelectFNO = Nothing
        Catch ex As Exception
            Client.Module1.ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuMarketDepth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMarketDepth.Click
        Try
            MarketDepth(GeneralMWSetting.OptionForMarketDepthOpen, True)
        Catch ex As Exception
            Client.Module1.ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread started by TrreadAddPremiumScrip. For each derivative row in m_DR,
    ''' it looks up the cash scrip on exchange "N" whose Name equals the first word of the
    ''' derivative's name, and records both codes. It then requests rates for all matched cash
    ''' scrips.
    ''' </summary>
    Private Sub AddPremiumScrip()
        Try
            Dim DR() As DataRow
            Dim i As Long
            Dim ScripName As String = ""
            Dim strScriptoken As String = ""

            ScripName = ""
            For i = 0 To m_DR.GetUpperBound(0)
                If m_DR(i).Item("ExchType") = "D" Then
                    ' For example, a derivative named "XYZ FUT" is matched to the cash scrip named
                    ' "XYZ". Single quotes are doubled so the name stays valid inside the filter.
                    ScripName = Split(m_DR(i).Item("Name"), " ")(0)
                    DR = GetDataRow(g_DSScripMaster, "Name ='" & ScripName.Replace("'", "''") & "' AND Exch='N' AND Exchtype='C'")

                    If DR.GetUpperBound(0) >= 0 Then
                        ' The two lists grow together, so the same index pairs a derivative code
                        ' with its cash code. Derivatives sharing an underlying add that cash code
                        ' once per derivative.
                        g_DeriPremiumScrip.Add(CInt(m_DR(i).Item("ScripCode")))
                        g_CashPremiumScrip.Add(CInt(DR(0).Item("ScripCode")))

                        strScriptoken = strScriptoken & DR(0).Item("ScripCode") & ","
                    End If
                End If
            Next

            If (Trim(strScriptoken) <> "") Then
                strScriptoken = strScriptoken.Substring(0, strScriptoken.Length - 1)
                DR = GetDataRow(g_DSScripMaster, "Exch='N' AND ExchType='C' AND ScripCode in (" & strScriptoken & ")")
                ' False stops this request from starting another premium worker.
                RequestForRate(DR, False)
            End If
        Catch ex As Exception
            Client.Module1.ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Starts AddPremiumScrip on a new thread and returns without waiting, so the caller's batches
    ''' are sent while the pairing runs. The thread is not marked as background, so it keeps running
    ''' to the end even if the form closes.
    ''' </summary>
    Private Sub TrreadAddPremiumScrip()
        Try
            Dim thdProces As System.Threading.Thread

            thdProces = New System.Threading.Thread(AddressOf AddPremiumScrip)
            thdProces.Priority = Threading.ThreadPriority.Normal
            thdProces.Start()
        Catch ex As Exception
            Client.Module1.ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Requests rates again for every cash code collected in g_CashPremiumScrip. An empty list
    ''' sends nothing.
    ''' </summary>
    Sub RequestForPreScrip()
        Try

            Dim Str As String = ""
            Dim I As Integer
            Dim DR() As DataRow

            Str = ""
            For I = 0 To g_CashPremiumScrip.Count - 1
                Str = Str & g_CashPremiumScrip(I) & ","
            Next
            If Trim(Str) <> "" Then
                Str = Str.Substring(0, Str.Length - 1)
                DR = GetDataRow(g_DSScripMaster, "Exch='N' AND ExchType='C' AND ScripCode in (" & Str & ")")
                RequestForRate(DR, False)
            End If
        Catch ex As Exception
            Client.Module1.ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Records the row where a press starts, for the drag handled on MouseUp. Row 0 is ignored
    ''' because it is the row left in place when the grid is cleared.
    ''' </summary>
    Private Sub Grid_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Grid.MouseDown
        Try
            If Grid.MouseRow >= 1 Then
                iRowMove1 = Grid.MouseRow
            End If
        Catch ex As Exception
            Client.Module1.ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Completes a row drag. Grid row n is entry n - 1 of m_ScripCodes1, so the list entry is moved
    ''' first and then the grid row, keeping both in the same order.
    ''' </summary>
    Private Sub Grid_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Grid.MouseUp
        Try

            ' Any button other than left cancels the pending drag.
            If e.Button <> Windows.Forms.MouseButtons.Left Then
                iRowMove1 = 0
            End If

            If iRowMove1 > 0 Then
                If Grid.RowSel >= 1 Then
                    iRowMove2 = Grid.RowSel

                    If iRowMove1 <> iRowMove2 Then
                        If m_ScripCodes1.Count < iRowMove1 Then Exit Sub

                        Dim scripc1 As String
                        ' For example, dragging row 3 onto row 1 removes list index 2 and
                        ' reinserts it at index 0, then moves grid row 3 to row 1.
                        scripc1 = m_ScripCodes1.Item(iRowMove1 - 1)
                        m_ScripCodes1.RemoveAt(iRowMove1 - 1)
                        m_ScripCodes1.Insert(iRowMove2 - 1, scripc1)

                        Grid.Rows.Move(iRowMove1, iRowMove2)

                        Grid.Row = iRowMove2
                        iRowMove1 = 0
                        iRowMove2 = 0

                    End If
                End If

            End If
        Catch ex As Exception
            Client.Module1.ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Loads a saved scrip list from a .gsc file. It reads the file, decrypts it, and treats the
    ''' ASCII text as the comma-separated token list of an IN filter against the scrip master.
    ''' </summary>
    Private Sub mnuImportScripList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImportScripList.Click
        Try

            Dim ASCII1 As New System.Text.ASCIIEncoding
            Dim bytString() As Byte
            Dim bytString1() As Byte
            Dim Str As String

            Dim DR() As DataRow

            ' The watch is emptied only once the chosen file yields scrips to load.

            ODialog.Reset()
            ODialog.Filter = "gsc (Encrypt File)|*.gsc"
            ODialog.ShowDialog()

            If ODialog.FileName.Trim <> "" Then

                bytString = MyFileIO.ReadFromBin(ODialog.FileName.Trim)
                bytString1 = MySecurity.Decrypt(bytString)

                Str = ASCII1.GetString(bytString1)

                If Str.Trim <> "" Then
                    DR = GetDataRow(g_DSScripMaster, "ScripCode in(" & Str & ")")
                    If DR.GetUpperBound(0) >= 0 Then
                        m_ScripCodes1.Clear()
                        ' Setting the row count to 1 removes every scrip row and keeps only the
                        ' first row.
                        Grid.Rows.Count = 1

                        ' True also starts the premium pairing for derivative scrips in the
                        ' imported list, before the grid is filled.
                        RequestForRate(DR, True)
                        FillGridFromDS1(DR, Str)

                    End If
                End If


            End If
        Catch ex As Exception
            Module1.ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the add-scrip screen from outside the form by calling its menu handler with
    ''' placeholder sender and event arguments.
    ''' </summary>
    Public Sub OpendAddScrip()
        Try
            Dim sender As Object = New Object()
            Dim e As EventArgs = New EventArgs()
            mnuAddScrip_Click(sender, e)
        Catch ex As Exception
            Module1.ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
