''' <summary>
''' Windows form that lists market indices in a grid, lets the user tick exactly two of them, saves
''' that choice and raises SetIndices with it. On load it builds one row per entry of g_HashIndexId,
''' hiding rows that are inactive or on another exchange, fills values from BIndex, re-ticks the
''' saved choice from GetIndices and then sends a subscription request for every row. Row position
''' doubles as the index id throughout: FillData, UpdateIndices, ApplyIndices and the request tokens
''' all address rows by id. Callers set the pLeft, pTop, pHeight and pWidth properties before the
''' form loads so it opens at a remembered position.
''' </summary>
Public Class frmIndices
    Public SelectedIndices() As String = {}
    ''' <summary>
    ''' Form width at the last resize, used to grow the name column by the change in width; it stays
    ''' zero until Load sets it, so Resize events raised before Load do nothing.
    ''' </summary>
    Dim LastWindowSize As Short
    'Grid Column Indexes
    Private Const cCHECKALL = 0
    Private Const cINDEXNAME = 1
    Private Const cVALUE = 2
    Private Const cCHANGE = 3
    Private Const cVALUEPER = 4
    ''' <summary>
    ''' Backing field for SetSelection.
    ''' </summary>
    Private sSelection As Boolean = False

    ''' <summary>
    ''' Raised by ApplyIndices with a 2x4 array whose rows hold "row-0", the index name, the IndexId
    ''' and the ScripCode.
    ''' </summary>
    Public Event SetIndices(ByVal Indices(,) As String)

    ''' <summary>
    ''' Stored bounds are applied in Load only when m_iHeight is above zero, so pHeight must be set
    ''' for any of the four to take effect.
    ''' </summary>
    Dim m_iLeft As Integer = 0
    Dim m_iTop As Integer = 0
    Dim m_iHeight As Integer = 0
    Dim m_iWidth As Integer = 0
    Public WriteOnly Property pLeft()
        Set(ByVal value)
            m_iLeft = value
        End Set
    End Property

    Public WriteOnly Property pTop()
        Set(ByVal value)
            m_iTop = value
        End Set
    End Property

    Public WriteOnly Property pHeight()
        Set(ByVal value)
            m_iHeight = value
        End Set
    End Property

    Public WriteOnly Property pWidth()
        Set(ByVal value)
            m_iWidth = value
        End Set
    End Property
    ''' <summary>
    ''' Setting this docks the grid to fill when False or undocks it when True, then re-ticks the
    ''' saved indices; Load sets it only after the rows exist so the ticks have somewhere to land.
    ''' </summary>
    Public Property SetSelection() As Boolean

        Get
            Return sSelection
        End Get
        Set(ByVal value As Boolean)
            sSelection = value
            SetColumns(value)
            CheckSelectedIndices()
        End Set
    End Property

    ''' <summary>
    ''' Any failure while changing the dock style is ignored.
    ''' </summary>
    Private Sub SetColumns(ByVal Visible As Boolean)
        Try
            If Visible = False Then
                Grid1.Dock = DockStyle.Fill
            Else
                Grid1.Dock = DockStyle.None

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Order matters: rows are created first, then selection, formatting and values are applied,
    ''' and the request for live values is sent last.
    ''' </summary>
    Private Sub frmIndices_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cellStyle As New DataGridViewCellStyle()
        Dim newFont As New Font("Arial", 8, FontStyle.Bold)

        Try
            cellStyle.Font = newFont
            If m_iHeight > 0 Then
                Me.Height = m_iHeight
                Me.Width = m_iWidth
                Me.Left = m_iLeft
                Me.Top = m_iTop
            End If

            Dim id As Integer

            Dim aIdxMasterHash As New IndexMasterHash
            Dim ShareNo As Short

            With Grid1
                ' Keys are the loop counter as text, so g_HashIndexId must hold keys 0 to Count-1;
                ' a row is added on both branches so row index stays equal to id.
                For id = 0 To g_HashIndexId.Count - 1
                    aIdxMasterHash = g_HashIndexId(id.ToString)
                    ' A row is shown only when the index is active ("Y") and its exchange is N, B
                    ' or M, or its IndexId is 19.
                    If aIdxMasterHash.Active = "Y" And (aIdxMasterHash.Exch = "N" Or aIdxMasterHash.Exch = "B" Or aIdxMasterHash.Exch = "M" Or aIdxMasterHash.IndexId = 19) Then

                        .Rows.Add()
                        .Rows(id).Cells(cINDEXNAME).Value = aIdxMasterHash.IndexName.Trim
                    Else
                        .Rows.Add()
                        .Rows(id).Visible = False
                    End If

                Next
                ' Triggers CheckSelectedIndices now that rows exist.
                SetSelection = True
                .Columns(cVALUE).DefaultCellStyle = cellStyle
                .Refresh()
            End With
            LastWindowSize = Me.Width
            GridFormatting()
            FillData()
            ' Sorting is switched off for every column because reordering rows would break the
            ' row-equals-id mapping used by UpdateIndices and ApplyIndices.
            For ShareNo = 0 To Grid1.ColumnCount - 1
                Grid1.Columns(ShareNo).SortMode = DataGridViewColumnSortMode.NotSortable

                Grid1.Columns(ShareNo).SortMode = DataGridViewColumnSortMode.NotSortable

            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            ' In the Finally block, so the request is sent even when loading failed partway.
            SendIndicesRquest()
        End Try
    End Sub
    ''' <summary>
    ''' Sends one token per grid row, the row index, in batches of 50 tokens per message, over UDP
    ''' broadcast for VSAT connections and over TCP otherwise; with 120 rows it sends two full
    ''' messages and then one holding the last 20.
    ''' </summary>
    Public Sub SendIndicesRquest()
        Try
            Dim ReqMsg As Custom.IndicesRequest
            Dim MsgBuffer() As Byte = Nothing

            ' Slots 0 to 49, fifty tokens per message.
            ReDim ReqMsg.IndiceDetail(49)

            ReqMsg.MsgHeader.MsgCd = Custom.MessageCodes.Indices_AddRequest
            ' Length is taken once from the structure and reused for each batch.
            ReqMsg.MsgHeader.MsgLen = Runtime.InteropServices.Marshal.SizeOf(ReqMsg)

            Dim iRowIndex As Integer
            Dim iCount As Short = 0
            With Grid1

                For iRowIndex = 0 To .Rows.Count - 1

                    ' Slots 0 to 48 just fill; when iCount reaches 49 the 50th slot is filled and
                    ' the batch is sent.
                    If iCount < 49 Then
                        ReqMsg.IndiceDetail(iCount).Token = iRowIndex
                        iCount = iCount + 1
                    Else
                        ReqMsg.IndiceDetail(iCount).Token = iRowIndex
                        iCount = iCount + 1
                        ReqMsg.NoOfScrips = iCount
                        ReqMsg.DownloadComplete = 1
                        MsgBuffer = BuildByteArr(MsgBuffer, ReqMsg)
                        If stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then
                            UDP_BroadCast_Scrip(MsgBuffer, 1)
                        Else
                            TCPWraper.SendDataToServer(MsgBuffer, "SendIndicesRquest Else")
                        End If
                        ' A fresh array so the next batch starts empty and carries no earlier
                        ' tokens.
                        ReDim ReqMsg.IndiceDetail(49)
                        iCount = 0
                    End If
                Next
            End With
            ' Sends whatever remains after the last full batch; nothing is sent when the row count
            ' is an exact multiple of 50.
            If iCount <> 0 Then
                ReqMsg.NoOfScrips = iCount
                ReqMsg.DownloadComplete = 1
                MsgBuffer = BuildByteArr(MsgBuffer, ReqMsg)
                If stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then
                    UDP_BroadCast_Scrip(MsgBuffer, 1)
                Else
                    TCPWraper.SendDataToServer(MsgBuffer, "SendIndicesRquest")
                End If

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Writes value, change and percent change for each BIndex entry into the row with the same
    ''' index, using four decimals when DecimalPlace is 4 and two otherwise, colours the value cell
    ''' by UPDownFlag (0 means up colour) and hides inactive rows. It then ticks rows from the saved
    ''' selection.
    ''' </summary>
    Private Sub FillData()
        Dim IDecimal As Integer, sFormat As String
        Dim Status As Char
        Dim aIdxMasterHash As New IndexMasterHash
        Dim vtIndices(1, 3) As String, SelectedIndex As String()
        Try


            vtIndices = GetIndices()
            For ID As Short = 0 To BIndex.GetUpperBound(0)
                aIdxMasterHash = g_HashIndexId(ID.ToString)
                IDecimal = aIdxMasterHash.DecimalPlace
                Status = aIdxMasterHash.Active
                If IDecimal = 4 Then
                    sFormat = "#0.0000"
                Else
                    sFormat = "#0.00"
                End If
                Grid1.Rows(ID).Cells(2).Value = Format(BIndex(ID).IndexValue, sFormat)
                Grid1.Rows(ID).Cells(3).Value = Format(BIndex(ID).Change, sFormat)
                Grid1.Rows(ID).Cells(4).Value = Format(BIndex(ID).PChange, sFormat)
                Dim Color As System.Drawing.Color = IIf(BIndex(ID).UPDownFlag = 0, GeneralSetting.UpPriceColor, GeneralSetting.DownPriceColor)
                Grid1.Rows(ID).Cells(2).Style.BackColor = Color
                If Status = "N" Then
                    Grid1.Rows(ID).Visible = False
                End If
            Next
            If vtIndices.GetUpperBound(0) >= 0 Then
                For j As Integer = 0 To vtIndices.GetUpperBound(0)
                    ' Saved entries look like "3-0", the row number and a flag; only a "0" flag
                    ' ticks the row, here row 3.
                    SelectedIndex = Split(vtIndices(j, 0), "-")
                    If SelectedIndex(1) = "0" Then
                        Grid1.Rows(SelectedIndex(0)).Cells(0).Value = True
                    End If
                Next
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the tick in column 0 on a single click; BeginEdit and EndEdit wrap the write so it
    ''' is committed at once.
    ''' </summary>
    Private Sub Grid1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellClick
        Try
            ' *****************************
            'Changing values of "Select All" CheckBox
            ' *****************************
            If e.ColumnIndex = 0 And e.RowIndex >= 0 Then
                Grid1.BeginEdit(True)
                With Grid1.Rows(e.RowIndex)
                    Select Case e.ColumnIndex
                        Case cCHECKALL

                            .Cells(e.ColumnIndex).Value = IIf(.Cells(e.ColumnIndex).Value = "1", False, True)
                    End Select
                End With
                Grid1.EndEdit()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Only row 0 (NIFTY) and row 8 (SENSEX) open a chart; double-clicking other rows does nothing.
    ''' </summary>
    Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
        Dim clickedRowIndex As Short = 0
        Try
            clickedRowIndex = Grid1.CurrentRow.Index
            With Grid1.Rows(clickedRowIndex)
                If clickedRowIndex = 0 Then
                    Dim dValue As Double = .Cells(cVALUE).Value
                    Dim dChange As Double = .Cells(cCHANGE).Value
                    OpenWebChart(999920000, "N", "C", "NIFTY", GeneralMWSetting.OptionForChartOpen)
                ElseIf clickedRowIndex = 8 Then
                    Dim dValue As Double = .Cells(cVALUE).Value
                    Dim dChange As Double = .Cells(cCHANGE).Value
                    OpenWebChart(999901, "B", "C", "SENSEX", GeneralMWSetting.OptionForChartOpen)

                End If


            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Called with a live update whose IndiceID is the grid row. Returns False when no such row
    ''' exists. The value cell turns the up colour when the new value is above the one shown, the
    ''' down colour when below, and keeps its colour when equal; for example 101.50 shown and 102
    ''' received gives the up colour.
    ''' </summary>
    Public Function UpdateIndices(ByVal IndiceValue As Double, ByVal IndiceID As Integer, ByVal IndiceChange As Double, ByVal IndicePChange As Double)
        Dim aIdxMasterHash As New IndexMasterHash
        Dim IDecimal As Integer
        Dim sFormat As String
        Try
            IDecimal = (CType(g_HashIndexId(IndiceID.ToString), IndexMasterHash).DecimalPlace)
            If IDecimal = 4 Then
                sFormat = "#0.0000"
            Else
                sFormat = "#0.00"
            End If
            If IndiceID > Grid1.Rows.Count - 1 Then
                Return False

            End If

            Dim BasePvsDay As Double
            With Grid1.Rows(IndiceID)
                ' The previous value is read back from the formatted text in the cell.
                BasePvsDay = .Cells(cVALUE).Value

                If IndiceValue > BasePvsDay Then
                    .Cells(cVALUE).Style.BackColor = GeneralSetting.UpPriceColor
                ElseIf IndiceValue < BasePvsDay Then
                    .Cells(cVALUE).Style.BackColor = GeneralSetting.DownPriceColor
                End If
                .Cells(cVALUE).Value = Format(IndiceValue, sFormat)
                .Cells(cCHANGE).Value = Format(IndiceChange, sFormat)
                .Cells(cVALUEPER).Value = Format(IndicePChange, sFormat & "%")
            End With
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return True
        End Try
    End Function

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        Try
            ApplyIndices()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Applies the shared colour and number formatting to the value, change and percent columns,
    ''' passed as the text "2,3,4".
    ''' </summary>
    Private Sub GridFormatting()
        Try

            Dim WholeCol As String = cVALUE & "," & cCHANGE & "," & cVALUEPER
            gridColorSetting(Grid1, WholeCol, "#0.00")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Counts ticked rows among indices not marked "N" and keeps the first two. Only exactly two
    ''' succeeds: the choice is saved, SetIndices is raised and frmMDI resubscribes. Any other count
    ''' shows a message and returns False; an exception also returns False by default.
    ''' </summary>
    Private Function ApplyIndices() As Boolean
        Dim vtIndices(-1, 3) As String, iRowCount As Short
        Dim iCnt As Short = 0
        Dim aIdxMasterHash As New IndexMasterHash
        Try
            With Grid1
                iRowCount = .Rows.Count - 1
                ' Resized from its empty declaration to two rows of four fields.
                ReDim vtIndices(1, 3)
                For iRowIndex As Integer = 0 To .Rows.Count - 1
                    aIdxMasterHash = g_HashIndexId(iRowIndex.ToString)
                    If aIdxMasterHash.Active <> "N" Then
                        If .Rows(iRowIndex).Cells(cCHECKALL).Value = True Then
                            ' Counting continues past two so that over-selection, such as three
                            ' ticks giving iCnt 3, is rejected rather than silently truncated.
                            If iCnt < 2 Then
                                vtIndices(iCnt, 0) = iRowIndex & "-0"
                                vtIndices(iCnt, 1) = .Rows(iRowIndex).Cells(1).Value
                                vtIndices(iCnt, 2) = aIdxMasterHash.IndexId.ToString
                                vtIndices(iCnt, 3) = aIdxMasterHash.ScripCode.ToString

                            End If
                            iCnt = iCnt + 1
                        End If
                    End If

                Next
                If iCnt = 2 Then
                    SaveIndices(vtIndices)
                    RaiseEvent SetIndices(vtIndices)
                    frmMDI.SendIndicesRquest()
                    Return True
                Else
                    MessageBox.Show("You can select Maximum 2 Indices")
                    Return False
                End If
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Closes only when ApplyIndices accepted the selection.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            If ApplyIndices() Then Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Ticks rows from the saved selection, the same way FillData does, but skips writing when the
    ''' grid has no rows, since SetSelection may call it before any rows are added.
    ''' </summary>
    Public Sub CheckSelectedIndices()
        Try

            Dim vtIndices(1, 3) As String, SelectedIndex As String()
            vtIndices = GetIndices()
            If vtIndices.GetUpperBound(0) >= 0 Then
                For j As Integer = 0 To vtIndices.GetUpperBound(0)
                    SelectedIndex = Split(vtIndices(j, 0), "-")
                    If SelectedIndex(1) = "0" AndAlso Grid1.RowCount > 0 Then
                        Grid1.Rows(SelectedIndex(0)).Cells(0).Value = True
                    End If
                Next
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Grows or shrinks the name column by the change in form width; widening from 400 to 450 adds
    ''' 50 pixels to column 1.
    ''' </summary>
    Private Sub frmIndices_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            If LastWindowSize > 0 Then
                Grid1.Columns(1).Width = Grid1.Columns(1).Width + (Me.Width - LastWindowSize)
                LastWindowSize = Me.Width
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Resyncs the stored width and persists the final bounds through IndicesWindowPosition once
    ''' the user stops resizing.
    ''' </summary>
    Private Sub frmIndices_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd
        Try

            LastWindowSize = Me.Width
            IndicesWindowPosition(Me.Left, Me.Top, Me.Height, Me.Width)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
