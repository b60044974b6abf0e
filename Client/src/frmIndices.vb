' Shows a fixed list of market indices in a grid with value, change and percent change, and lets
' the user tick which of those fields to pass on for each index. At Load the rows are added in a
' fixed order. Setting SetSelection shows the tick columns and restores ticks from
' SelectedIndices, and FillData then copies the starting values from BIndex. Live ticks arrive
' through UpdateIndices and Updategrid. Apply or OK builds a two-column array of "row-field" keys
' and cell texts, raises SetIndices with it and hands it to SaveIndices. Each handler logs
' exceptions through ErrorLog, so a failure part way through a loop skips the remaining rows.
Imports System
Imports System.Windows.Forms

Public Class frmIndices
    ''' <summary>
    ''' Keys in the "row-field" form that ApplyIndices writes, read by CheckSelectedIndices. It
    ''' starts empty and must be filled before Load for ticks to be restored there.
    ''' </summary>
    Public SelectedIndices(-1) As String
    ''' <summary>
    ''' Stays zero until Load records the width, so Resize events raised before then leave the name
    ''' column alone.
    ''' </summary>
    Private LastWindowSize As Int16
    ''' <summary>
    ''' Grid column positions. cCHECKALL and cINDEXNAME are also reused in ApplyIndices as the
    ''' array's key column (0) and text column (1).
    ''' </summary>
    Private Const cCHECKALL As Integer = 0
    Private Const cINDEXNAME As Integer = 1
    Private Const cVALUE As Integer = 2
    Private Const cCHECKVALUE As Integer = 3
    Private Const cCHANGE As Integer = 4
    Private Const cCHECKVALUEPER As Integer = 5
    Private Const cVALUEPER As Integer = 6
    Private sSelection As Boolean = False

    Public Event SetIndices(ByVal Indices As String(,))

    ''' <summary>
    ''' Saved window bounds. Load applies all four only when the height is above zero.
    ''' </summary>
    Private m_iLeft As Integer = 0
    Private m_iTop As Integer = 0
    Private m_iHeight As Integer = 0
    Private m_iWidth As Integer = 0

    ''' <summary>
    ''' The Object value is converted to Integer when it is assigned, so a value that is not numeric
    ''' fails here.
    ''' </summary>
    Public WriteOnly Property pLeft() As Object
        Set(ByVal value As Object)
            m_iLeft = value
        End Set
    End Property
    Public WriteOnly Property pTop() As Object
        Set(ByVal value As Object)
            m_iTop = value
        End Set
    End Property
    Public WriteOnly Property pHeight() As Object
        Set(ByVal value As Object)
            m_iHeight = value
        End Set
    End Property
    Public WriteOnly Property pWidth() As Object
        Set(ByVal value As Object)
            m_iWidth = value
        End Set
    End Property

    ''' <summary>
    ''' The setter only ever sets ticks to True and never clears them, so setting it to False hides
    ''' the tick columns but keeps their values.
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

    Private Sub SetColumns(ByVal Visible As Boolean)
        Try
            Grid1.Columns(cCHECKALL).Visible = Visible
            Grid1.Columns(cCHECKVALUE).Visible = Visible
            Grid1.Columns(cCHECKVALUEPER).Visible = Visible
            ' With the tick columns hidden the grid fills the form. Otherwise its designer size
            ' and position are kept.
            If Visible = False Then
                Grid1.Dock = DockStyle.Fill
            Else
                Grid1.Dock = DockStyle.None
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmIndices_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim style As New DataGridViewCellStyle
        Dim valueFont As New Font("Arial", 8, FontStyle.Bold)
        Try
            style.Font = valueFont
            If m_iHeight > 0 Then
                Me.Height = m_iHeight
                Me.Width = m_iWidth
                Me.Left = m_iLeft
                Me.Top = m_iTop
            End If
            ' A row's position is the key used throughout: BIndex(ii) fills row ii, IndicesID
            ' selects the row, double-click acts on rows 0 and 8, and ApplyIndices treats row 8 as
            ' SENSEX.
            With Grid1
                .Rows.Add()
                .Rows(0).Cells(cINDEXNAME).Value = "SP CNX NIFTY"
                .Rows.Add()
                .Rows(1).Cells(cINDEXNAME).Value = "SP CNX DEFTY"
                .Rows.Add()
                .Rows(2).Cells(cINDEXNAME).Value = "SP CNX 500"
                .Rows.Add()
                .Rows(3).Cells(cINDEXNAME).Value = "CNX 100"
                .Rows.Add()
                .Rows(4).Cells(cINDEXNAME).Value = "CNX IT"
                .Rows.Add()
                .Rows(5).Cells(cINDEXNAME).Value = "BANK NIFTY"
                .Rows.Add()
                .Rows(6).Cells(cINDEXNAME).Value = "CNX MIDCAP"
                .Rows.Add()
                .Rows(7).Cells(cINDEXNAME).Value = "CNX NIFTY JUNIOR"
                .Rows.Add()
                .Rows(8).Cells(cINDEXNAME).Value = "SENSEX"
                .Rows.Add()
                .Rows(9).Cells(cINDEXNAME).Value = "MCXCOMDEX"
                .Rows.Add()
                .Rows(10).Cells(cINDEXNAME).Value = "MCXMETAL"
                .Rows.Add()
                .Rows(11).Cells(cINDEXNAME).Value = "MCXENERGY"
                .Rows.Add()
                .Rows(12).Cells(cINDEXNAME).Value = "MCXAGRI"
                .Rows.Add()
                .Rows(13).Cells(cINDEXNAME).Value = "MCXSCOMDEX"
                .Rows.Add()
                .Rows(14).Cells(cINDEXNAME).Value = "MCXSMETAL"
                .Rows.Add()
                .Rows(15).Cells(cINDEXNAME).Value = "MCXSENERGY"
                .Rows.Add()
                .Rows(16).Cells(cINDEXNAME).Value = "MCXSAGRI"
                .Rows.Add()
                .Rows(17).Cells(cINDEXNAME).Value = "MFGLOBALCI"
                ' Runs after all rows exist so that CheckSelectedIndices can tick them.
                SetSelection = True
                .Columns(cVALUE).DefaultCellStyle = style
                .Refresh()
            End With
            ' Recorded after the saved bounds are applied, so the width changes made above do not
            ' resize the name column.
            LastWindowSize = Me.Width
            GridFormatting()
            FillData()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub FillData()
        Dim ii As Int16
        Try
            ' BIndex entries are mapped to rows by position. "#.00" drops the leading zero, so 0.5
            ' shows as ".50", and "#.00%" multiplies by 100, so 0.0123 shows as "1.23%".
            For ii = 0 To BIndex.GetUpperBound(0)
                Grid1.Rows(ii).Cells(cVALUE).Value = Format(BIndex(ii).IndexValue, "#.00")
                Grid1.Rows(ii).Cells(cCHANGE).Value = Format(BIndex(ii).Change, "#.00")
                Grid1.Rows(ii).Cells(cVALUEPER).Value = Format(BIndex(ii).PChange, "#.00%")
                ' UPDownFlag 0 gives the up colour and any other value gives the down colour.
                Grid1.Rows(ii).Cells(cVALUE).Style.BackColor = IIf(BIndex(ii).UPDownFlag = 0, GeneralSetting.UpPriceColor, GeneralSetting.DownPriceColor)
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    Private Sub Grid1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellClick
        Try
            ' Only the three tick columns react, and header clicks (row -1) are ignored.
            If (e.ColumnIndex = cCHECKALL Or e.ColumnIndex = cCHECKVALUE Or e.ColumnIndex = cCHECKVALUEPER) And e.RowIndex >= 0 Then
                Grid1.BeginEdit(True)
                With Grid1.Rows(e.RowIndex)
                    If e.ColumnIndex = cCHECKVALUE Or e.ColumnIndex = cCHECKVALUEPER Then
                        If .Cells(e.ColumnIndex).Value = False Then .Cells(cCHECKALL).Value = True
                    Else
                        If e.ColumnIndex = cCHECKALL Then
                            If .Cells(cCHECKALL).Value = True Then
                                .Cells(cCHECKVALUE).Value = False
                                .Cells(cCHECKVALUEPER).Value = False
                            End If
                        End If
                    End If
                    ' The clicked cell gets the opposite of its state before the click, judged by
                    ' comparing its value with "1".
                    .Cells(e.ColumnIndex).Value = IIf(.Cells(e.ColumnIndex).Value = "1", False, True)
                    Grid1.EndEdit()
                End With
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Only NIFTY (row 0) and SENSEX (row 8) open a chart. The price passed is value minus change,
    ''' for example 5000 - 25 = 4975.
    ''' </summary>
    Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
        Dim LTP As Double
        Dim Index As Int16 = 0
        LTP = 0
        Try
            Index = Grid1.CurrentRow.Index
            With Grid1.Rows(Index)
                If Index = 0 Then
                    LTP = CType(.Cells(cVALUE).Value, Double) - CType(.Cells(cCHANGE).Value, Double)
                    OpenIntradayChart(False, 20000, "NIFTY", LTP, "N", "C", 0)
                ElseIf Index = 8 Then
                    LTP = CType(.Cells(cVALUE).Value, Double) - CType(.Cells(cCHANGE).Value, Double)
                    OpenIntradayChart(False, 999901, "SENSEX", LTP, "B", "C", 0)
                End If
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub UpdateIndices(ByVal objIndiceData As IndicesData)
        Try
            With objIndiceData
                ' Ticks for SENSEX carry ID 99 and are redirected to row 8. Every other ID is used
                ' directly as the row number.
                If .IndicesID = 99 Then .IndicesID = 8
                Updategrid(.IndexValue, .Change, .PChange, .IndicesID)
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The colour compares the new value with the cell's current one. For example, 100.50 to 100.75
    ''' gives the up colour, and an equal value leaves the colour as it is. An empty cell reads as
    ''' 0.
    ''' </summary>
    Private Sub Updategrid(ByVal IndexVal As Double, ByVal Change As Double, ByVal PerChange As Double, ByVal RowNo As Int32)
        Dim LastIndexValue As Double
        Try
            With Grid1.Rows(RowNo)
                LastIndexValue = CDbl(.Cells(cVALUE).Value)
                If IndexVal > LastIndexValue Then
                    .Cells(cVALUE).Style.BackColor = GeneralSetting.UpPriceColor
                ElseIf IndexVal < LastIndexValue Then
                    .Cells(cVALUE).Style.BackColor = GeneralSetting.DownPriceColor
                End If
                ' Value and change are stored as Doubles rounded to two places, while FillData
                ' stores text. Percent uses "#0.00%", so it keeps a leading zero, as in "0.50%".
                .Cells(cVALUE).Value = CDbl(Format(IndexVal, "#.00"))
                .Cells(cCHANGE).Value = CDbl(Format(Change, "#.00"))
                .Cells(cVALUEPER).Value = Format(PerChange, "#0.00%")
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnApply.Click
        Call ApplyIndices()
    End Sub

    Private Sub GridFormatting()
        Dim strColor As String
        Try
            ' Builds "2,4,6", the value, change and percent columns that gridColorSetting formats.
            strColor = cVALUE & "," & cCHANGE & "," & cVALUEPER
            gridColorSetting(Grid1, strColor, "#0.00")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub ApplyIndices()
        ' Column 0 holds the key "row-field" and column 1 the cell text. Field 0 is the name, 1
        ' the value, 2 the change and 3 the percent.
        Dim ArrIndices(-1, 1) As String
        Dim UBoundArray As Int16 = 0
        Dim iSensexRow As Int16 = 0
        Try
            With Grid1
                iSensexRow = 8
                ' Allows four entries per row plus one, giving 73 slots for 18 rows. Unused slots
                ' stay Nothing and are passed on as they are.
                ReDim ArrIndices(.Rows.Count * 4, 1)
                For i As Integer = 0 To .Rows.Count - 1
                    ' Rows without the main tick contribute nothing, whatever their sub-field
                    ' ticks are.
                    If .Rows(i).Cells(cCHECKALL).Value = True Then
                        ' SENSEX's row (8) is keyed 99, the ID its ticks come under, rather than its
                        ' index. Every other row uses its own index.
                        If i <> iSensexRow Then
                            ' UBoundArray always points at the next free slot. For row 5 with only
                            ' percent ticked, the entries are "5-0" name, "5-1" value and "5-3"
                            ' percent, and the counter ends three slots further on.
                            ArrIndices(UBoundArray, cCHECKALL) = i & "-0"
                            ArrIndices(UBoundArray, cINDEXNAME) = .Rows(i).Cells(cINDEXNAME).Value
                            UBoundArray += 1

                            ArrIndices(UBoundArray, cCHECKALL) = i & "-1"
                            ArrIndices(UBoundArray, cINDEXNAME) = .Rows(i).Cells(cVALUE).Value

                            If .Rows(i).Cells(cCHECKVALUE).Value = True Then
                                UBoundArray += 1
                                ArrIndices(UBoundArray, cCHECKALL) = i & "-2"
                                ArrIndices(UBoundArray, cINDEXNAME) = .Rows(i).Cells(cCHANGE).Value
                            End If
                            If .Rows(i).Cells(cCHECKVALUEPER).Value = True Then
                                UBoundArray += 1
                                ArrIndices(UBoundArray, cCHECKALL) = i & "-3"
                                ArrIndices(UBoundArray, cINDEXNAME) = .Rows(i).Cells(cVALUEPER).Value
                            End If
                            UBoundArray += 1
                        Else
                            ArrIndices(UBoundArray, cCHECKALL) = 99 & "-0"
                            ArrIndices(UBoundArray, cINDEXNAME) = .Rows(i).Cells(cINDEXNAME).Value
                            UBoundArray += 1

                            ArrIndices(UBoundArray, cCHECKALL) = 99 & "-1"
                            ArrIndices(UBoundArray, cINDEXNAME) = .Rows(i).Cells(cVALUE).Value

                            If .Rows(i).Cells(cCHECKVALUE).Value = True Then
                                UBoundArray += 1
                                ArrIndices(UBoundArray, cCHECKALL) = 99 & "-2"
                                ArrIndices(UBoundArray, cINDEXNAME) = .Rows(i).Cells(cCHANGE).Value
                            End If
                            If .Rows(i).Cells(cCHECKVALUEPER).Value = True Then
                                UBoundArray += 1
                                ArrIndices(UBoundArray, cCHECKALL) = 99 & "-3"
                                ArrIndices(UBoundArray, cINDEXNAME) = .Rows(i).Cells(cVALUEPER).Value
                            End If
                            UBoundArray += 1
                        End If
                    End If
                Next
                ' Listeners and SaveIndices receive the same array, in that order.
                RaiseEvent SetIndices(ArrIndices)
                Call SaveIndices(ArrIndices)
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' OK applies the selection before closing, while btnClose closes without applying it.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Call ApplyIndices()
        Me.Close()
    End Sub

    Private Sub CheckSelectedIndices()
        Dim ArrData() As String
        Dim i As Int32
        Try
            If SelectedIndices.GetUpperBound(0) >= 0 Then
                For i = 0 To SelectedIndices.GetUpperBound(0)
                    ' ArrData(0) is the row and ArrData(1) the field. Field "1" (value) has no
                    ' tick box and is skipped.
                    ArrData = Split(SelectedIndices(i), "-")
                    ' The row part is compared as a number. A value of 99 reaches SENSEX's row (8)
                    ' only while the grid has fewer than 100 rows.
                    If CDbl(ArrData(0)) <= Grid1.Rows.Count - 1 Then
                        If ArrData(1) = "0" Then
                            ' The row text is converted to a number to index the grid.
                            Grid1.Rows(ArrData(0)).Cells(cCHECKALL).Value = True
                        ElseIf ArrData(1) = "2" Then
                            Grid1.Rows(ArrData(0)).Cells(cCHECKVALUE).Value = True
                        ElseIf ArrData(1) = "3" Then
                            Grid1.Rows(ArrData(0)).Cells(cCHECKVALUEPER).Value = True
                        End If
                    ElseIf ArrData(0) = "99" Then
                        If ArrData(1) = "0" Then
                            Grid1.Rows(8).Cells(cCHECKALL).Value = True
                        ElseIf ArrData(1) = "2" Then
                            Grid1.Rows(8).Cells(cCHECKVALUE).Value = True
                        ElseIf ArrData(1) = "3" Then
                            Grid1.Rows(8).Cells(cCHECKVALUEPER).Value = True
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' For example, widening the form from 400 to 450 makes the name column 50 wider.
    ''' </summary>
    Private Sub frmIndices_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            If LastWindowSize > 0 Then
                ' The name column absorbs the change in window width, measured from the width
                ' recorded at Load or at the last Resize.
                Grid1.Columns(cINDEXNAME).Width += (Me.Width - LastWindowSize)
                LastWindowSize = Me.Width
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Re-syncs the stored width and reports the final bounds to IndicesWindowPosition in the order
    ''' left, top, height, width.
    ''' </summary>
    Private Sub frmIndices_ResizeEnd(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ResizeEnd
        Try
            LastWindowSize = Me.Width
            Call IndicesWindowPosition(Me.Left, Me.Top, Me.Height, Me.Width)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
