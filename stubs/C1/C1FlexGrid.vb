' Stands in for ComponentOne C1.Win.C1FlexGrid.C1FlexGrid, drawn by a WinForms DataGridView.
' The grid's own rows and columns (Rows, Cols) hold the data; the first fixed row is shown as the
' DataGridView's column header and the first fixed column as its row header, so Rows(i)/Cols(j)
' count the fixed ones the way the code indexes them. Sorting (click on a header), resizing and
' dragging (columns by their header, rows by their row header) raise the grid's After* events.
Imports System.ComponentModel
Imports System.IO

Namespace C1.Win.C1FlexGrid

    ''' <summary>
    ''' Inherits DataGridView in this stub, whereas ComponentOne's C1FlexGrid derives from its own
    ''' grid base control, so a DataGridView member reached through this class here has no
    ''' counterpart on the real grid.
    ''' </summary>
    Public Class C1FlexGrid
        Inherits DataGridView

        Public Event AfterRowColChange As EventHandler(Of RangeEventArgs)
        Public Event AfterSort As EventHandler(Of SortColEventArgs)
        Public Event BeforeResizeRow As EventHandler(Of RowColEventArgs)
        Public Event AfterResizeRow As EventHandler(Of RowColEventArgs)
        Public Event AfterResizeColumn As EventHandler(Of RowColEventArgs)
        Public Event AfterDragColumn As EventHandler(Of DragRowColEventArgs)
        Public Event AfterDragRow As EventHandler(Of DragRowColEventArgs)
        Public Event AfterAddRow As EventHandler(Of RowColEventArgs)

        Private ReadOnly m_Rows As RowCollection
        Private ReadOnly m_Cols As ColumnCollection
        Private m_Styles As CellStyleCollection
        Private m_Pushing As Integer
        Private m_OldRange As New CellRange(-1, -1, -1, -1)
        Private m_MouseRow As Integer = -1
        Private m_MouseCol As Integer = -1
        Private m_SortCol As Integer = -1
        Private m_SortOrder As SortFlags = SortFlags.None
        Private m_ResizeRow As Integer = -1
        Private m_DragRow As Integer = -1
        Private m_DragCol As Integer = -1
        Private m_MouseIsDown As Boolean
        Private m_SkipClick As Boolean
        Private m_Search As String = ""
        Private m_SearchTime As DateTime

        Private m_AllowEditing As Boolean = True
        Private m_AllowDelete As Boolean
        Private m_AllowDragging As AllowDraggingEnum = AllowDraggingEnum.Columns
        Private m_AllowResizing As AllowResizingEnum = AllowResizingEnum.Columns
        Private m_AllowSorting As AllowSortingEnum = AllowSortingEnum.SingleColumn
        Private m_SelectionMode As SelectionModeEnum = SelectionModeEnum.Default
        Private m_BorderStyle As Util.BaseControls.BorderStyleEnum = Util.BaseControls.BorderStyleEnum.Fixed3D

        Public AutoSearch As AutoSearchEnum = AutoSearchEnum.None
        Public AutoSearchDelay As Double = 2
        Public KeyActionEnter As KeyActionEnum = KeyActionEnum.MoveDown
        Public EditOptions As EditFlags = EditFlags.AutoSearch
        Public AutoResize As Boolean = True

        Public Sub New()
            m_Rows = New RowCollection(Me)
            m_Cols = New ColumnCollection(Me)
            Styles = New CellStyleCollection()
            MyBase.AllowUserToAddRows = False
            MyBase.AllowUserToDeleteRows = False
            MyBase.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.EnableResizing
            MyBase.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
            MyBase.EnableHeadersVisualStyles = False
            MyBase.AllowUserToOrderColumns = False
            m_Cols.Count = 10
            m_Rows.Count = 50
            ApplySettings()
        End Sub

#Region "Rows, columns and cells"
        Public Shadows ReadOnly Property Rows() As RowCollection
            Get
                Return m_Rows
            End Get
        End Property

        Public ReadOnly Property Cols() As ColumnCollection
            Get
                Return m_Cols
            End Get
        End Property

        ''' <summary>The cell at (row, col), both counted with the fixed rows and columns.</summary>
        Default Public Shadows Property Item(ByVal row As Integer, ByVal col As Integer) As Object
            Get
                Return m_Rows(row)(col)
            End Get
            Set(ByVal value As Object)
                m_Rows(row)(col) = value
            End Set
        End Property

        Default Public Shadows Property Item(ByVal row As Integer, ByVal colName As String) As Object
            Get
                Return m_Rows(row)(colName)
            End Get
            Set(ByVal value As Object)
                m_Rows(row)(colName) = value
            End Set
        End Property

        Public Function GetData(ByVal row As Integer, ByVal col As Integer) As Object
            Return Me(row, col)
        End Function

        ''' <summary>
        ''' Stores the value as given and always returns True in this stub; ComponentOne's SetData
        ''' converts the value to the column's DataType and returns False when that conversion
        ''' fails.
        ''' </summary>
        Public Function SetData(ByVal row As Integer, ByVal col As Integer, ByVal value As Object) As Boolean
            Me(row, col) = value
            Return True
        End Function

        ''' <summary>The cell as it is shown: with its column's format applied.</summary>
        Public Function GetDataDisplay(ByVal row As Integer, ByVal col As Integer) As String
            Return DisplayText(m_Rows(row).GetValue(m_Cols(col)), m_Rows(row), m_Cols(col))
        End Function

        ''' <summary>Empties every cell (fixed ones too) and drops the cell styles.</summary>
        Public Sub Clear()
            For Each r As Row In m_Rows.m_List
                r.m_Data.Clear()
                r.m_Styles.Clear()
            Next
            Rebuild()
        End Sub

        Public Property ColumnInfo() As String
            Get
                ' Gives only the counts and default width followed by an empty column list, so
                ' per-column settings such as widths are not written out; ComponentOne's
                ' ColumnInfo also lists each column's settings after Columns.
                Return m_Cols.Count & "," & m_Cols.Fixed & ",0,0,0," & m_Cols.DefaultSize & ",Columns:"
            End Get
            Set(ByVal value As String)
                ' "count,fixed,0,0,0,defaultWidth,Columns:" then "n{Width:w;}" per column, tab separated
                Dim head() As String = value.Split(New String() {"Columns"}, StringSplitOptions.None)(0).Split(","c)
                m_Cols.RemoveRange(0, m_Cols.Count)
                If head.Length > 5 AndAlso Val(head(5)) > 0 Then m_Cols.DefaultSize = CInt(Val(head(5)))
                m_Cols.Count = CInt(Val(head(0)))
                If head.Length > 1 Then m_Cols.Fixed = CInt(Val(head(1)))
                Dim i As Integer = value.IndexOf("Columns")
                If i < 0 Then Return
                For Each m As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(value.Substring(i), "(\d+)\{([^}]*)\}")
                    Dim c As Integer = CInt(m.Groups(1).Value)
                    ' Only the Width of each numbered entry is read and every other key in it is
                    ' ignored in this stub, while ComponentOne's grid restores the other column
                    ' settings the string holds too.
                    Dim w As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(m.Groups(2).Value, "Width[: ]*(\d+)")
                    If c < m_Cols.Count AndAlso w.Success Then m_Cols(c).Width = CInt(w.Groups(1).Value)
                Next
            End Set
        End Property
#End Region

#Region "Styles"
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Styles() As CellStyleCollection
            Get
                Return m_Styles
            End Get
            Set(ByVal value As CellStyleCollection)
                m_Styles = value
                m_Styles.m_Grid = Me
                RestyleFrom(Nothing)
            End Set
        End Property

        Public Sub SetCellStyle(ByVal row As Integer, ByVal col As Integer, ByVal style As CellStyle)
            Dim r As Row = m_Rows(row)
            If style Is Nothing Then r.m_Styles.Remove(m_Cols(col)) Else r.m_Styles(m_Cols(col)) = style
            PushCell(r, m_Cols(col))
        End Sub

        Public Sub SetCellStyle(ByVal row As Integer, ByVal col As Integer, ByVal styleName As String)
            SetCellStyle(row, col, m_Styles(styleName))
        End Sub

        ''' <summary>The style set on that cell, or Nothing.</summary>
        Public Function GetCellStyle(ByVal row As Integer, ByVal col As Integer) As CellStyle
            Dim cs As CellStyle = Nothing
            m_Rows(row).m_Styles.TryGetValue(m_Cols(col), cs)
            Return cs
        End Function

        ''' <summary>
        ''' Only the Normal style's border reaches the drawing, as DataGridView grid lines: its
        ''' style and direction pick CellBorderStyle, while its width and colour, and the borders of
        ''' every other style, draw nothing here, unlike ComponentOne's grid, which draws each
        ''' style's borders.
        ''' </summary>
        Friend Sub RestyleFrom(ByVal cs As CellStyle)
            Dim n As CellStyle = m_Styles.Normal
            If cs Is Nothing OrElse cs Is n Then
                If n.Border.Style = BorderStyleEnum.None Then
                    MyBase.CellBorderStyle = DataGridViewCellBorderStyle.None
                ElseIf n.Border.Direction = BorderDirEnum.Horizontal Then
                    MyBase.CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal
                ElseIf n.Border.Direction = BorderDirEnum.Vertical Then
                    MyBase.CellBorderStyle = DataGridViewCellBorderStyle.SingleVertical
                Else
                    MyBase.CellBorderStyle = DataGridViewCellBorderStyle.Single
                End If
            End If
            If cs Is Nothing OrElse cs Is m_Styles.Fixed Then
                m_Styles.Fixed.ApplyTo(MyBase.ColumnHeadersDefaultCellStyle)
                m_Styles.Fixed.ApplyTo(MyBase.RowHeadersDefaultCellStyle)
            End If
            Invalidate()
        End Sub

        Friend Shared Function ToAlignment(ByVal a As TextAlignEnum) As DataGridViewContentAlignment
            Select Case a
                Case TextAlignEnum.LeftTop : Return DataGridViewContentAlignment.TopLeft
                Case TextAlignEnum.LeftBottom : Return DataGridViewContentAlignment.BottomLeft
                Case TextAlignEnum.CenterTop : Return DataGridViewContentAlignment.TopCenter
                Case TextAlignEnum.CenterCenter : Return DataGridViewContentAlignment.MiddleCenter
                Case TextAlignEnum.CenterBottom : Return DataGridViewContentAlignment.BottomCenter
                Case TextAlignEnum.RightTop : Return DataGridViewContentAlignment.TopRight
                Case TextAlignEnum.RightCenter : Return DataGridViewContentAlignment.MiddleRight
                Case TextAlignEnum.RightBottom : Return DataGridViewContentAlignment.BottomRight
                Case Else : Return DataGridViewContentAlignment.MiddleLeft
            End Select
        End Function

        Private Function DisplayText(ByVal v As Object, ByVal row As Row, ByVal col As Column) As String
            If v Is Nothing OrElse IsDBNull(v) Then Return ""
            Dim fmt As String = If(row.Format <> "", row.Format, col.Format)
            If fmt <> "" AndAlso TypeOf v Is IFormattable AndAlso Not TypeOf v Is String Then Return Microsoft.VisualBasic.Format(v, fmt)
            Return v.ToString()
        End Function

        Protected Overrides Sub OnCellFormatting(ByVal e As DataGridViewCellFormattingEventArgs)
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso e.RowIndex + HeadRows < m_Rows.Count AndAlso e.ColumnIndex + HeadCols < m_Cols.Count Then
                Dim r As Integer = e.RowIndex + HeadRows
                Dim row As Row = m_Rows(r)
                Dim col As Column = m_Cols(e.ColumnIndex + HeadCols)
                If r < m_Rows.Fixed OrElse col.Index < m_Cols.Fixed Then
                    m_Styles.Fixed.ApplyTo(e.CellStyle)
                Else
                    m_Styles.Normal.ApplyTo(e.CellStyle)
                    If (r - m_Rows.Fixed) Mod 2 = 1 Then m_Styles.Alternate.ApplyTo(e.CellStyle)
                End If
                If col.m_TextAlignSet Then e.CellStyle.Alignment = ToAlignment(col.TextAlign)
                If col.Style IsNot Nothing Then col.Style.ApplyTo(e.CellStyle)
                If row.Style IsNot Nothing Then row.Style.ApplyTo(e.CellStyle)
                Dim cs As CellStyle = Nothing
                If row.m_Styles.TryGetValue(col, cs) AndAlso cs IsNot Nothing Then cs.ApplyTo(e.CellStyle)
                ' The Focus, Frozen and Search styles are never applied in this stub;
                ' ComponentOne's grid paints the cursor cell with Focus and frozen cells with
                ' Frozen.
                Dim h As CellStyle = m_Styles.Highlight
                If Not h.BackColor.IsEmpty Then e.CellStyle.SelectionBackColor = h.BackColor
                If Not h.ForeColor.IsEmpty Then e.CellStyle.SelectionForeColor = h.ForeColor
                If h.Font IsNot Nothing AndAlso MyBase.Rows(e.RowIndex).Cells(e.ColumnIndex).Selected Then e.CellStyle.Font = h.Font
                If Not TypeOf e.Value Is Image Then
                    e.Value = DisplayText(e.Value, row, col)
                    e.FormattingApplied = True
                End If
            End If
            MyBase.OnCellFormatting(e)
        End Sub

        ''' <summary>Draws a cell's text itself, so that it also shows in rows lower than the font
        ''' with its padding (Mono's DataGridView leaves such cells blank), and in the row headers and
        ''' the corner that hold the first fixed column (Mono paints no text there).</summary>
        Protected Overrides Sub OnCellPainting(ByVal e As DataGridViewCellPaintingEventArgs)
            MyBase.OnCellPainting(e)
            Dim text As Object = If(e.RowIndex < 0 AndAlso e.ColumnIndex < 0, MyBase.TopLeftHeaderCell.Value, e.FormattedValue)
            If e.Handled OrElse (e.RowIndex < 0 AndAlso e.ColumnIndex >= 0) OrElse Not TypeOf text Is String Then Return
            ' a row header's text goes without the row pointer (Mono's content background), which covers it
            e.Paint(e.CellBounds, e.PaintParts And Not DataGridViewPaintParts.ContentForeground And Not If(e.ColumnIndex < 0 AndAlso CStr(text) <> "", DataGridViewPaintParts.ContentBackground, 0))
            Dim flags As TextFormatFlags = TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis Or TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPrefix
            Select Case e.CellStyle.Alignment
                Case DataGridViewContentAlignment.TopRight, DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.BottomRight
                    flags = flags Or TextFormatFlags.Right
                Case DataGridViewContentAlignment.TopCenter, DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.BottomCenter
                    flags = flags Or TextFormatFlags.HorizontalCenter
            End Select
            Dim selected As Boolean = (e.State And DataGridViewElementStates.Selected) <> 0
            Dim rc As New Rectangle(e.CellBounds.X + 2, e.CellBounds.Y, e.CellBounds.Width - 5, e.CellBounds.Height - 1)
            TextRenderer.DrawText(e.Graphics, CStr(text), e.CellStyle.Font, rc, If(selected, e.CellStyle.SelectionForeColor, e.CellStyle.ForeColor), flags)
            e.Handled = True
        End Sub
#End Region

#Region "Settings"
        Public Property AllowEditing() As Boolean
            Get
                Return m_AllowEditing
            End Get
            Set(ByVal value As Boolean)
                m_AllowEditing = value
                ApplySettings()
            End Set
        End Property

        Public Property AllowDelete() As Boolean
            Get
                Return m_AllowDelete
            End Get
            Set(ByVal value As Boolean)
                m_AllowDelete = value
            End Set
        End Property

        Public Property AllowDragging() As AllowDraggingEnum
            Get
                Return m_AllowDragging
            End Get
            Set(ByVal value As AllowDraggingEnum)
                m_AllowDragging = value
                ApplySettings()
            End Set
        End Property

        Public Property AllowResizing() As AllowResizingEnum
            Get
                Return m_AllowResizing
            End Get
            Set(ByVal value As AllowResizingEnum)
                m_AllowResizing = value
                ApplySettings()
            End Set
        End Property

        Public Property AllowSorting() As AllowSortingEnum
            Get
                Return m_AllowSorting
            End Get
            Set(ByVal value As AllowSortingEnum)
                m_AllowSorting = value
                ApplySettings()
            End Set
        End Property

        Public Shadows Property SelectionMode() As SelectionModeEnum
            Get
                Return m_SelectionMode
            End Get
            Set(ByVal value As SelectionModeEnum)
                m_SelectionMode = value
                ApplySettings()
            End Set
        End Property

        Public Shadows Property BorderStyle() As Util.BaseControls.BorderStyleEnum
            Get
                Return m_BorderStyle
            End Get
            Set(ByVal value As Util.BaseControls.BorderStyleEnum)
                m_BorderStyle = value
                Select Case value
                    Case Util.BaseControls.BorderStyleEnum.None : MyBase.BorderStyle = System.Windows.Forms.BorderStyle.None
                    Case Util.BaseControls.BorderStyleEnum.FixedSingle : MyBase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
                    Case Else : MyBase.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
                End Select
            End Set
        End Property

        Private Sub ApplySettings()
            MyBase.ReadOnly = Not m_AllowEditing
            MyBase.EditMode = If(AutoSearch = AutoSearchEnum.None, DataGridViewEditMode.EditOnKeystrokeOrF2, DataGridViewEditMode.EditOnF2)
            Dim rows As Boolean = m_AllowResizing = AllowResizingEnum.Rows OrElse m_AllowResizing = AllowResizingEnum.Both OrElse m_AllowResizing = AllowResizingEnum.RowsUniform OrElse m_AllowResizing = AllowResizingEnum.BothUniform
            MyBase.AllowUserToResizeRows = rows
            MyBase.AllowUserToResizeColumns = m_AllowResizing <> AllowResizingEnum.None AndAlso Not (m_AllowResizing = AllowResizingEnum.Rows OrElse m_AllowResizing = AllowResizingEnum.RowsUniform)
            Select Case m_SelectionMode
                Case SelectionModeEnum.Row, SelectionModeEnum.RowRange, SelectionModeEnum.ListBox
                    MyBase.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                Case Else
                    MyBase.SelectionMode = DataGridViewSelectionMode.CellSelect
            End Select
            MyBase.MultiSelect = m_SelectionMode <> SelectionModeEnum.Cell AndAlso m_SelectionMode <> SelectionModeEnum.Row
            For Each dc As DataGridViewColumn In MyBase.Columns
                dc.SortMode = If(m_AllowSorting = AllowSortingEnum.None, DataGridViewColumnSortMode.NotSortable, DataGridViewColumnSortMode.Programmatic)
            Next
        End Sub
#End Region

#Region "Showing the rows and columns in the DataGridView"
        ''' <summary>1 when the first row is fixed (shown as the column header), else 0.</summary>
        Private ReadOnly Property HeadRows() As Integer
            Get
                Return If(m_Rows.Fixed > 0 AndAlso m_Rows.Count > 0, 1, 0)
            End Get
        End Property

        ''' <summary>1 when the first column is fixed (shown as the row header), else 0.</summary>
        Private ReadOnly Property HeadCols() As Integer
            Get
                Return If(m_Cols.Fixed > 0 AndAlso m_Cols.Count > 0, 1, 0)
            End Get
        End Property

        ''' <summary>Shows the whole grid again from its rows and columns.</summary>
        Friend Sub Rebuild()
            If m_Rows Is Nothing OrElse m_Cols Is Nothing OrElse m_Styles Is Nothing Then Return
            Dim keep As CellRange = Selection
            m_Pushing += 1
            Try
                MyBase.Rows.Clear()
                MyBase.Columns.Clear()
                MyBase.TopLeftHeaderCell.Value = Nothing
                MyBase.ColumnHeadersVisible = HeadRows = 1
                MyBase.RowHeadersVisible = HeadCols = 1
                MyBase.RowTemplate.Height = Math.Max(2, m_Rows.DefaultSize)
                For c As Integer = HeadCols To m_Cols.Count - 1
                    Dim dc As DataGridViewColumn
                    If m_Cols(c).DataType Is GetType(Image) Then
                        dc = New DataGridViewImageColumn()
                        dc.DefaultCellStyle.NullValue = Nothing
                    Else
                        dc = New DataGridViewTextBoxColumn()
                    End If
                    dc.MinimumWidth = 2
                    dc.Frozen = c < m_Cols.Fixed + m_Cols.Frozen
                    MyBase.Columns.Add(dc)
                    PushColLayout(m_Cols(c))
                Next
                ApplySettings()
                If HeadCols = 1 Then PushColLayout(m_Cols(0))
                Dim n As Integer = m_Rows.Count - HeadRows
                If n > 0 AndAlso MyBase.Columns.Count > 0 Then MyBase.Rows.Add(n)
                For r As Integer = 0 To m_Rows.Count - 1
                    PushRow(r)
                Next
            Finally
                m_Pushing -= 1
            End Try
            If keep.r1 >= m_Rows.Fixed AndAlso keep.r1 < m_Rows.Count Then Row = keep.r1
        End Sub

        Private Sub PushRow(ByVal r As Integer)
            Dim row As Row = m_Rows(r)
            For c As Integer = 0 To m_Cols.Count - 1
                If row.m_Data.ContainsKey(m_Cols(c)) Then PushCell(row, m_Cols(c))
            Next
            PushRowLayout(row)
        End Sub

        Friend Sub PushCell(ByVal row As Row, ByVal col As Column)
            Dim r As Integer = row.Index - HeadRows
            Dim c As Integer = col.Index - HeadCols
            Dim v As Object = row.GetValue(col)
            m_Pushing += 1
            Try
                If r < 0 AndAlso c >= 0 AndAlso c < MyBase.Columns.Count Then
                    MyBase.Columns(c).HeaderText = DisplayText(v, row, col)
                ElseIf r >= 0 AndAlso r < MyBase.Rows.Count AndAlso c < 0 Then
                    MyBase.Rows(r).HeaderCell.Value = DisplayText(v, row, col)
                ElseIf r < 0 AndAlso c < 0 Then
                    MyBase.TopLeftHeaderCell.Value = DisplayText(v, row, col)
                ElseIf r >= 0 AndAlso r < MyBase.Rows.Count AndAlso c >= 0 AndAlso c < MyBase.Columns.Count Then
                    MyBase.Rows(r).Cells(c).Value = v
                    MyBase.InvalidateCell(c, r)
                End If
            Finally
                m_Pushing -= 1
            End Try
        End Sub

        Friend Sub PushRowLayout(ByVal row As Row)
            Dim r As Integer = row.Index - HeadRows
            If r < 0 Then
                If row.m_Height > 0 Then MyBase.ColumnHeadersHeight = Math.Max(4, row.m_Height)
            ElseIf r < MyBase.Rows.Count Then
                Dim dr As DataGridViewRow = MyBase.Rows(r)
                dr.MinimumHeight = 2
                dr.Height = Math.Max(2, row.Height)
                dr.Visible = row.Visible AndAlso row.Height <> 0
                dr.Frozen = row.Index < m_Rows.Fixed + m_Rows.Frozen
            End If
        End Sub

        Friend Sub PushColLayout(ByVal col As Column)
            Dim c As Integer = col.Index - HeadCols
            If c < 0 Then
                MyBase.RowHeadersWidth = Math.Max(4, col.Width)
                MyBase.RowHeadersVisible = col.Visible AndAlso col.Width <> 0
            ElseIf c < MyBase.Columns.Count Then
                Dim dc As DataGridViewColumn = MyBase.Columns(c)
                dc.Width = Math.Max(2, col.Width)
                dc.Visible = col.Visible AndAlso col.Width <> 0
                If HeadRows = 1 Then dc.HeaderText = DisplayText(m_Rows(0).GetValue(col), m_Rows(0), col)
            End If
        End Sub

        Friend Sub RowsInserted(ByVal index As Integer, ByVal count As Integer)
            If index < HeadRows OrElse index - HeadRows > MyBase.Rows.Count OrElse (HeadRows = 1 AndAlso index = 0) OrElse (m_Rows.Fixed > 0 AndAlso m_Rows.Count = count) OrElse MyBase.Columns.Count = 0 Then
                Rebuild()
                Return
            End If
            m_Pushing += 1
            Try
                MyBase.Rows.Insert(index - HeadRows, count)
                For r As Integer = index To index + count - 1
                    PushRow(r)
                Next
            Finally
                m_Pushing -= 1
            End Try
        End Sub

        Friend Sub RowsDropped(ByVal index As Integer, ByVal count As Integer)
            If index < HeadRows OrElse m_Rows.Count = 0 Then
                Rebuild()
                Return
            End If
            m_Pushing += 1
            Try
                For i As Integer = 1 To count
                    If index - HeadRows < MyBase.Rows.Count Then MyBase.Rows.RemoveAt(index - HeadRows)
                Next
            Finally
                m_Pushing -= 1
            End Try
        End Sub

        Friend Sub RowsMoved(ByVal first As Integer, ByVal last As Integer)
            If first < HeadRows Then
                Rebuild()
                Return
            End If
            m_Pushing += 1
            Try
                For r As Integer = first To last
                    For Each dc As DataGridViewCell In MyBase.Rows(r - HeadRows).Cells
                        dc.Value = Nothing
                    Next
                    PushRow(r)
                Next
            Finally
                m_Pushing -= 1
            End Try
        End Sub

        Protected Overrides Sub OnCellValueChanged(ByVal e As DataGridViewCellEventArgs)
            ' A cell the user edited keeps its new value in the grid's row.
            If m_Pushing = 0 AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                m_Rows(e.RowIndex + HeadRows).m_Data(m_Cols(e.ColumnIndex + HeadCols)) = MyBase.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            End If
            MyBase.OnCellValueChanged(e)
        End Sub
#End Region

#Region "Cursor, selection and mouse"
        ''' <summary>The cursor row (-1 when none).</summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Row() As Integer
            Get
                If MyBase.CurrentCell Is Nothing Then Return -1
                Return MyBase.CurrentCell.RowIndex + HeadRows
            End Get
            Set(ByVal value As Integer)
                [Select](value, If(Col < m_Cols.Fixed, m_Cols.Fixed, Col))
            End Set
        End Property

        ''' <summary>The cursor column (-1 when none).</summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Col() As Integer
            Get
                If MyBase.CurrentCell Is Nothing Then Return -1
                Return MyBase.CurrentCell.ColumnIndex + HeadCols
            End Get
            Set(ByVal value As Integer)
                [Select](If(Row < m_Rows.Fixed, m_Rows.Fixed, Row), value)
            End Set
        End Property

        ''' <summary>Puts the cursor on the cell (row, col); a row below 0 takes the cursor away.</summary>
        Public Overloads Sub [Select](ByVal row As Integer, ByVal col As Integer)
            If row < 0 OrElse row - HeadRows >= MyBase.Rows.Count OrElse MyBase.Columns.Count = 0 Then
                MyBase.CurrentCell = Nothing
                Return
            End If
            Dim c As Integer = Math.Max(0, Math.Min(col - HeadCols, MyBase.Columns.Count - 1))
            If Not MyBase.Columns(c).Visible Then
                Dim first As DataGridViewColumn = MyBase.Columns.GetFirstColumn(DataGridViewElementStates.Visible)
                If first Is Nothing Then Return
                c = first.Index
            End If
            Dim dr As DataGridViewRow = MyBase.Rows(Math.Max(0, row - HeadRows))
            If Not dr.Visible Then Return
            MyBase.CurrentCell = dr.Cells(c)
        End Sub

        ''' <summary>The row at the other end of the selection from the cursor.</summary>
        Public ReadOnly Property RowSel() As Integer
            Get
                Return SelectedEnd(True)
            End Get
        End Property

        Public ReadOnly Property ColSel() As Integer
            Get
                Return SelectedEnd(False)
            End Get
        End Property

        Private Function SelectedEnd(ByVal rows As Boolean) As Integer
            Dim cur As Integer = If(rows, Row, Col)
            If cur < 0 Then Return cur
            Dim lo As Integer = cur, hi As Integer = cur
            For Each dc As DataGridViewCell In MyBase.SelectedCells
                Dim v As Integer = If(rows, dc.RowIndex + HeadRows, dc.ColumnIndex + HeadCols)
                lo = Math.Min(lo, v) : hi = Math.Max(hi, v)
            Next
            Return If(hi <> cur, hi, lo)
        End Function

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property Selection() As CellRange
            Get
                Return New CellRange(Row, Col, RowSel, ColSel)
            End Get
        End Property

        Public ReadOnly Property MouseRow() As Integer
            Get
                Return m_MouseRow
            End Get
        End Property

        Public ReadOnly Property MouseCol() As Integer
            Get
                Return m_MouseCol
            End Get
        End Property

        Friend Function IsRowSelected(ByVal row As Row) As Boolean
            Dim r As Integer = row.Index - HeadRows
            Return r >= 0 AndAlso r < MyBase.Rows.Count AndAlso MyBase.Rows(r).Selected
        End Function

        Friend Sub SelectRow(ByVal row As Row, ByVal value As Boolean)
            Dim r As Integer = row.Index - HeadRows
            If r >= 0 AndAlso r < MyBase.Rows.Count Then MyBase.Rows(r).Selected = value
        End Sub

        ''' <summary>Grid row and column under the point, fixed ones counted; -1 when outside the cells.</summary>
        Private Sub HitCell(ByVal x As Integer, ByVal y As Integer, ByRef row As Integer, ByRef col As Integer)
            Dim h As DataGridView.HitTestInfo = MyBase.HitTest(x, y)
            row = -1 : col = -1
            Select Case h.Type
                Case DataGridViewHitTestType.Cell : row = h.RowIndex + HeadRows : col = h.ColumnIndex + HeadCols
                Case DataGridViewHitTestType.ColumnHeader : row = 0 : col = h.ColumnIndex + HeadCols
                Case DataGridViewHitTestType.RowHeader : row = h.RowIndex + HeadRows : col = 0
                Case DataGridViewHitTestType.TopLeftHeader : row = 0 : col = 0
            End Select
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            HitCell(e.X, e.Y, m_MouseRow, m_MouseCol)
            MyBase.OnMouseMove(e)
        End Sub

        ''' <summary>Starts a row resize (BeforeResizeRow) on a row divider, or a row or column drag on its header.</summary>
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            HitCell(e.X, e.Y, m_MouseRow, m_MouseCol)
            m_ResizeRow = -1 : m_DragRow = -1 : m_DragCol = -1
            m_MouseIsDown = True
            m_SkipClick = False
            Dim h As DataGridView.HitTestInfo = MyBase.HitTest(e.X, e.Y)
            If e.Button = MouseButtons.Left Then
                If Cursor Is Cursors.HSplit OrElse Cursor Is Cursors.SizeNS Then
                    m_ResizeRow = m_MouseRow
                    RaiseEvent BeforeResizeRow(Me, New RowColEventArgs(m_MouseRow, -1))
                    ApplySettings()
                ElseIf Cursor Is Cursors.VSplit OrElse Cursor Is Cursors.SizeWE Then
                    ' a column resize: AfterResizeColumn follows from the width change
                ElseIf h.Type = DataGridViewHitTestType.RowHeader AndAlso (m_AllowDragging = AllowDraggingEnum.Rows OrElse m_AllowDragging = AllowDraggingEnum.Both) Then
                    m_DragRow = m_MouseRow
                ElseIf h.Type = DataGridViewHitTestType.ColumnHeader AndAlso (m_AllowDragging = AllowDraggingEnum.Columns OrElse m_AllowDragging = AllowDraggingEnum.Both) Then
                    m_DragCol = m_MouseCol
                End If
            End If
            MyBase.OnMouseDown(e)
        End Sub

        ''' <summary>The grid keeps the keyboard focus a click gave it: a Click handler that activates the
        ''' grid's window (as a market watch's does) moves it, under Mono, to the window's first control.</summary>
        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            If Not Focused AndAlso CanFocus Then Focus()
        End Sub

        ''' <summary>Ends a row resize (AfterResizeRow) or moves the dragged row or column to where the
        ''' mouse was let go (AfterDragRow, AfterDragColumn).</summary>
        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            Dim r As Integer, c As Integer
            HitCell(e.X, e.Y, r, c)
            Dim rowFrom As Integer = If(m_DragRow >= m_Rows.Fixed AndAlso r >= m_Rows.Fixed AndAlso r <> m_DragRow, m_DragRow, -1)
            Dim colFrom As Integer = If(m_DragCol >= m_Cols.Fixed AndAlso c >= m_Cols.Fixed AndAlso c <> m_DragCol, m_DragCol, -1)
            m_DragRow = -1 : m_DragCol = -1
            m_SkipClick = colFrom >= 0
            MyBase.OnMouseUp(e)
            m_MouseIsDown = False
            If m_ResizeRow >= 0 AndAlso m_ResizeRow - HeadRows < MyBase.Rows.Count Then
                Dim resized As Integer = m_ResizeRow
                m_ResizeRow = -1
                Dim hgt As Integer = MyBase.Rows(Math.Max(0, resized - HeadRows)).Height
                If m_AllowResizing = AllowResizingEnum.RowsUniform OrElse m_AllowResizing = AllowResizingEnum.BothUniform Then
                    m_Rows.DefaultSize = hgt
                Else
                    m_Rows(resized).m_Height = hgt
                End If
                RaiseEvent AfterResizeRow(Me, New RowColEventArgs(resized, -1))
            End If
            If rowFrom >= 0 Then
                m_Rows.Move(rowFrom, r)
                Row = r
                RaiseEvent AfterDragRow(Me, New DragRowColEventArgs(rowFrom, -1, r))
            End If
            If colFrom >= 0 Then
                m_Cols.Move(colFrom, c)
                RaiseEvent AfterDragColumn(Me, New DragRowColEventArgs(-1, colFrom, c))
            End If
        End Sub

        Protected Overrides Sub OnColumnWidthChanged(ByVal e As DataGridViewColumnEventArgs)
            MyBase.OnColumnWidthChanged(e)
            If m_Pushing = 0 AndAlso m_MouseIsDown Then
                Dim c As Integer = e.Column.Index + HeadCols
                m_Cols(c).m_Width = e.Column.Width
                RaiseEvent AfterResizeColumn(Me, New RowColEventArgs(-1, c))
            End If
        End Sub

        Protected Overrides Sub OnCurrentCellChanged(ByVal e As EventArgs)
            MyBase.OnCurrentCellChanged(e)
            Dim now As CellRange = Selection
            If m_Pushing = 0 AndAlso (now.r1 <> m_OldRange.r1 OrElse now.c1 <> m_OldRange.c1) Then
                Dim old As CellRange = m_OldRange
                m_OldRange = now
                RaiseEvent AfterRowColChange(Me, New RangeEventArgs(old, now))
            End If
        End Sub
#End Region

#Region "Sorting, searching, keys"
        Protected Overrides Sub OnColumnHeaderMouseClick(ByVal e As DataGridViewCellMouseEventArgs)
            MyBase.OnColumnHeaderMouseClick(e)
            Dim c As Integer = e.ColumnIndex + HeadCols
            ' a header let go of after a column drag does not sort (Mono raises the click before MouseUp)
            If m_SkipClick OrElse (m_DragCol >= 0 AndAlso m_DragCol <> c) OrElse m_AllowSorting = AllowSortingEnum.None OrElse e.Button <> MouseButtons.Left Then Return
            Dim order As SortFlags = If(c = m_SortCol AndAlso m_SortOrder = SortFlags.Ascending, SortFlags.Descending, SortFlags.Ascending)
            Sort(order, c)
            RaiseEvent AfterSort(Me, New SortColEventArgs(c, order))
        End Sub

        ''' <summary>Sorts the rows below the fixed ones by the values of column col.</summary>
        Public Overloads Sub Sort(ByVal order As SortFlags, ByVal col As Integer)
            Dim column As Column = m_Cols(col)
            Dim fixedRows As Integer = Math.Min(m_Rows.Fixed, m_Rows.Count)
            Dim body As List(Of Row) = m_Rows.m_List.GetRange(fixedRows, m_Rows.Count - fixedRows)
            Dim sorted As List(Of Row) = body.OrderBy(Function(r) r.GetValue(column), New ValueComparer()).ToList()
            If order = SortFlags.Descending Then sorted.Reverse()
            m_Rows.m_List.RemoveRange(fixedRows, body.Count)
            m_Rows.m_List.AddRange(sorted)
            m_SortCol = col : m_SortOrder = order
            Rebuild()
            If col >= HeadCols Then MyBase.Columns(col - HeadCols).HeaderCell.SortGlyphDirection = If(order = SortFlags.Descending, SortOrder.Descending, SortOrder.Ascending)
        End Sub

        ''' <summary>Numbers by value, everything else by text; empty cells first.</summary>
        Private Class ValueComparer
            Implements IComparer(Of Object)
            Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer(Of Object).Compare
                Dim xs As String = If(x Is Nothing OrElse IsDBNull(x), "", x.ToString())
                Dim ys As String = If(y Is Nothing OrElse IsDBNull(y), "", y.ToString())
                If IsNumeric(xs) AndAlso IsNumeric(ys) Then Return CDbl(xs).CompareTo(CDbl(ys))
                Return String.Compare(xs, ys, StringComparison.OrdinalIgnoreCase)
            End Function
        End Class

        ''' <summary>With AutoSearch, typed letters move the cursor to the next row of the cursor column that starts with them.</summary>
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse AutoSearch = AutoSearchEnum.None OrElse Char.IsControl(e.KeyChar) OrElse Col < 0 Then Return
            If (DateTime.Now - m_SearchTime).TotalSeconds > AutoSearchDelay Then m_Search = ""
            m_SearchTime = DateTime.Now
            m_Search &= e.KeyChar
            Dim start As Integer = If(AutoSearch = AutoSearchEnum.FromCursor AndAlso Row >= m_Rows.Fixed, Row, m_Rows.Fixed)
            For r As Integer = start To m_Rows.Count - 1
                If GetDataDisplay(r, Col).StartsWith(m_Search, StringComparison.OrdinalIgnoreCase) Then
                    Row = r
                    e.Handled = True
                    Exit For
                End If
            Next
        End Sub

        Protected Overrides Function ProcessDataGridViewKey(ByVal e As KeyEventArgs) As Boolean
            ' Only KeyActionEnum.None changes what Enter does here; every other value leaves
            ' DataGridView's own Enter handling, which moves down a row, while ComponentOne's grid
            ' also honours settings such as MoveAcross.
            If e.KeyCode = Keys.Enter AndAlso KeyActionEnter = KeyActionEnum.None Then Return True
            If e.KeyCode = Keys.Delete AndAlso m_AllowDelete AndAlso Row >= m_Rows.Fixed Then
                m_Rows.Remove(Row)
                Return True
            End If
            Return MyBase.ProcessDataGridViewKey(e)
        End Function

        ''' <summary>The shortcut keys of the grid's context menu (and its submenus) click their enabled
        ''' item while the grid has the focus, as they do on Windows; Mono's WinForms runs only the
        ''' shortcuts of menu bars.</summary>
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            If ContextMenuStrip IsNot Nothing AndAlso ClickShortcut(ContextMenuStrip.Items, keyData) Then Return True
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        Private Shared Function ClickShortcut(ByVal items As ToolStripItemCollection, ByVal keyData As Keys) As Boolean
            For Each it As ToolStripMenuItem In items.OfType(Of ToolStripMenuItem)()
                If Not it.Enabled Then Continue For
                If it.ShortcutKeys = keyData AndAlso it.DropDownItems.Count = 0 Then it.PerformClick() : Return True
                If ClickShortcut(it.DropDownItems, keyData) Then Return True
            Next
            Return False
        End Function
#End Region

#Region "Sizing and saving"
        ''' <summary>Fits every row's height to its cells' text.</summary>
        Public Sub AutoSizeRows()
            m_Pushing += 1
            Try
                MyBase.AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
            Finally
                m_Pushing -= 1
            End Try
        End Sub

        Public Sub AutoSizeCols()
            AutoSizeCols(0, 0, m_Rows.Count - 1, m_Cols.Count - 1, 0, AutoSizeFlags.None)
        End Sub

        ''' <summary>Fits the widths of columns c1..c2 to the text of rows r1..r2, plus extra pixels.</summary>
        Public Sub AutoSizeCols(ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer, ByVal extraSpace As Integer, ByVal flags As AutoSizeFlags)
            For c As Integer = c1 To Math.Min(c2, m_Cols.Count - 1)
                Dim w As Integer = 0
                For r As Integer = r1 To Math.Min(r2, m_Rows.Count - 1)
                    w = Math.Max(w, TextRenderer.MeasureText(GetDataDisplay(r, c), Me.Font).Width)
                Next
                If w > 0 Then m_Cols(c).Width = w + extraSpace
            Next
        End Sub

        ''' <summary>Writes the grid as an Excel (SpreadsheetML) workbook with one sheet.</summary>
        Public Sub SaveExcel(ByVal fileName As String, ByVal sheetName As String, ByVal flags As FileFlags)
            Dim withFixed As Boolean = (flags And FileFlags.IncludeFixedCells) <> 0
            Dim shown As Boolean = (flags And FileFlags.AsDisplayed) <> 0
            Dim sb As New System.Text.StringBuilder()
            sb.AppendLine("<?xml version=""1.0""?><?mso-application progid=""Excel.Sheet""?>")
            sb.AppendLine("<Workbook xmlns=""urn:schemas-microsoft-com:office:spreadsheet"" xmlns:ss=""urn:schemas-microsoft-com:office:spreadsheet"">")
            sb.AppendLine("<Worksheet ss:Name=""" & Security.SecurityElement.Escape(If(sheetName, "Sheet1")) & """><Table>")
            For r As Integer = If(withFixed, 0, m_Rows.Fixed) To m_Rows.Count - 1
                If Not m_Rows(r).Visible Then Continue For
                sb.Append("<Row>")
                For c As Integer = If(withFixed, 0, m_Cols.Fixed) To m_Cols.Count - 1
                    If Not m_Cols(c).Visible Then Continue For
                    Dim v As Object = m_Rows(r).GetValue(m_Cols(c))
                    Dim text As String = If(shown, GetDataDisplay(r, c), If(v Is Nothing OrElse IsDBNull(v), "", v.ToString()))
                    Dim number As Boolean = Not shown AndAlso v IsNot Nothing AndAlso Not TypeOf v Is String AndAlso IsNumeric(v)
                    sb.Append("<Cell><Data ss:Type=""" & If(number, "Number", "String") & """>" & Security.SecurityElement.Escape(text) & "</Data></Cell>")
                Next
                sb.AppendLine("</Row>")
            Next
            sb.AppendLine("</Table></Worksheet></Workbook>")
            File.WriteAllText(fileName, sb.ToString())
        End Sub
#End Region

    End Class

End Namespace
