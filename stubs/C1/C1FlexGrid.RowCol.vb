' Stands in for ComponentOne C1.Win.C1FlexGrid.Row, Column, RowCollection and ColumnCollection:
' the grid's rows and columns, fixed (header) ones first, holding the cell values and cell styles.
Namespace C1.Win.C1FlexGrid

    Public Class Row
        Friend ReadOnly m_Grid As C1FlexGrid
        Friend ReadOnly m_Data As New Dictionary(Of Column, Object)
        Friend ReadOnly m_Styles As New Dictionary(Of Column, CellStyle)
        Friend m_Height As Integer = -1
        Private m_Visible As Boolean = True
        Private m_Style As CellStyle
        Private m_Format As String = ""
        Public UserData As Object

        Friend Sub New(ByVal grid As C1FlexGrid)
            m_Grid = grid
        End Sub

        ''' <summary>The number format of this row's cells; when set it is used instead of the column's.</summary>
        Public Property Format() As String
            Get
                Return m_Format
            End Get
            Set(ByVal value As String)
                m_Format = If(value, "")
                m_Grid.Invalidate()
            End Set
        End Property

        Public ReadOnly Property Index() As Integer
            Get
                Return m_Grid.Rows.IndexOf(Me)
            End Get
        End Property

        ''' <summary>The cell of this row in the column with that index.</summary>
        Default Public Property Item(ByVal col As Integer) As Object
            Get
                Return GetValue(m_Grid.Cols(col))
            End Get
            Set(ByVal value As Object)
                SetValue(m_Grid.Cols(col), value)
            End Set
        End Property

        ''' <summary>The cell of this row in the column with that name.</summary>
        Default Public Property Item(ByVal colName As String) As Object
            Get
                Return GetValue(m_Grid.Cols.Named(colName))
            End Get
            Set(ByVal value As Object)
                SetValue(m_Grid.Cols.Named(colName), value)
            End Set
        End Property

        Friend Function GetValue(ByVal col As Column) As Object
            Dim v As Object = Nothing
            m_Data.TryGetValue(col, v)
            Return v
        End Function

        Friend Sub SetValue(ByVal col As Column, ByVal value As Object)
            If value IsNot Nothing AndAlso Not IsDBNull(value) AndAlso col.DataType IsNot Nothing AndAlso col.DataType IsNot GetType(Object) AndAlso Not col.DataType.IsInstanceOfType(value) AndAlso Index >= m_Grid.Rows.Fixed Then
                Try
                    value = Convert.ChangeType(value, col.DataType)
                Catch ex As Exception
                    ' A value the column's type cannot hold is kept as given.
                End Try
            End If
            m_Data(col) = value
            m_Grid.PushCell(Me, col)
        End Sub

        Public Property Height() As Integer
            Get
                ' A row left at its default height reports Rows.DefaultSize here, whereas
                ' ComponentOne's own Row.Height gives -1 for such a row and leaves the height in
                ' use to HeightDisplay.
                Return If(m_Height < 0, m_Grid.Rows.DefaultSize, m_Height)
            End Get
            Set(ByVal value As Integer)
                m_Height = value
                m_Grid.PushRowLayout(Me)
            End Set
        End Property

        Public Property Visible() As Boolean
            Get
                Return m_Visible
            End Get
            Set(ByVal value As Boolean)
                m_Visible = value
                m_Grid.PushRowLayout(Me)
            End Set
        End Property

        Public Property Selected() As Boolean
            Get
                Return m_Grid.IsRowSelected(Me)
            End Get
            Set(ByVal value As Boolean)
                m_Grid.SelectRow(Me, value)
            End Set
        End Property

        Public Property Style() As CellStyle
            Get
                Return m_Style
            End Get
            Set(ByVal value As CellStyle)
                m_Style = value
                m_Grid.Invalidate()
            End Set
        End Property
    End Class

    Public Class Column
        Friend ReadOnly m_Grid As C1FlexGrid
        Private m_Name As String = ""
        Private m_Caption As String = ""
        Friend m_Width As Integer = -1
        Private m_Visible As Boolean = True
        Private m_DataType As Type
        Private m_Format As String = ""
        Private m_TextAlign As TextAlignEnum = TextAlignEnum.GeneralCenter
        Friend m_TextAlignSet As Boolean
        Private m_Style As CellStyle
        Private m_AllowEditing As Boolean = True
        Public UserData As Object

        Friend Sub New(ByVal grid As C1FlexGrid)
            m_Grid = grid
        End Sub

        Public ReadOnly Property Index() As Integer
            Get
                Return m_Grid.Cols.IndexOf(Me)
            End Get
        End Property

        ''' <summary>The cell of this column in the row with that index.</summary>
        Default Public Property Item(ByVal row As Integer) As Object
            Get
                Return m_Grid.Rows(row).GetValue(Me)
            End Get
            Set(ByVal value As Object)
                m_Grid.Rows(row).SetValue(Me, value)
            End Set
        End Property

        Public Property Name() As String
            Get
                Return m_Name
            End Get
            Set(ByVal value As String)
                m_Name = If(value, "")
            End Set
        End Property

        ''' <summary>The text of the column's cell in the first fixed row (its own text when no row is fixed).</summary>
        Public Property Caption() As String
            Get
                If m_Grid.Rows.Fixed > 0 AndAlso m_Grid.Rows.Count > 0 Then
                    Dim v As Object = m_Grid.Rows(0).GetValue(Me)
                    Return If(v Is Nothing, "", v.ToString())
                End If
                Return m_Caption
            End Get
            Set(ByVal value As String)
                m_Caption = value
                If m_Grid.Rows.Fixed > 0 AndAlso m_Grid.Rows.Count > 0 Then m_Grid.Rows(0).SetValue(Me, value)
            End Set
        End Property

        Public Property Width() As Integer
            Get
                ' A column left at its default width reports Cols.DefaultSize here, whereas
                ' ComponentOne's own Column.Width gives -1 for such a column and leaves the width
                ' in use to WidthDisplay.
                Return If(m_Width < 0, m_Grid.Cols.DefaultSize, m_Width)
            End Get
            Set(ByVal value As Integer)
                m_Width = value
                m_Grid.PushColLayout(Me)
            End Set
        End Property

        Public Property Visible() As Boolean
            Get
                Return m_Visible
            End Get
            Set(ByVal value As Boolean)
                m_Visible = value
                m_Grid.PushColLayout(Me)
            End Set
        End Property

        Public Property DataType() As Type
            Get
                Return m_DataType
            End Get
            Set(ByVal value As Type)
                Dim wasImage As Boolean = m_DataType Is GetType(Image)
                m_DataType = value
                If wasImage <> (value Is GetType(Image)) Then m_Grid.Rebuild()
            End Set
        End Property

        Public Property Format() As String
            Get
                Return m_Format
            End Get
            Set(ByVal value As String)
                m_Format = If(value, "")
                m_Grid.Invalidate()
            End Set
        End Property

        Public Property TextAlign() As TextAlignEnum
            Get
                Return m_TextAlign
            End Get
            Set(ByVal value As TextAlignEnum)
                m_TextAlign = value
                m_TextAlignSet = True
                m_Grid.Invalidate()
            End Set
        End Property

        Public Property Style() As CellStyle
            Get
                Return m_Style
            End Get
            Set(ByVal value As CellStyle)
                m_Style = value
                m_Grid.Invalidate()
            End Set
        End Property

        Public Property AllowEditing() As Boolean
            Get
                Return m_AllowEditing
            End Get
            Set(ByVal value As Boolean)
                m_AllowEditing = value
            End Set
        End Property
    End Class

    Public Class RowCollection
        Implements IEnumerable

        Private ReadOnly m_Grid As C1FlexGrid
        Friend ReadOnly m_List As New List(Of Row)
        Private m_Fixed As Integer = 1
        Private m_Frozen As Integer
        Private m_DefaultSize As Integer = 17

        Friend Sub New(ByVal grid As C1FlexGrid)
            m_Grid = grid
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As Row
            Get
                Return m_List(index)
            End Get
        End Property

        Public Property Count() As Integer
            Get
                Return m_List.Count
            End Get
            Set(ByVal value As Integer)
                If value > m_List.Count Then
                    Dim first As Integer = m_List.Count
                    While m_List.Count < value
                        m_List.Add(New Row(m_Grid))
                    End While
                    m_Grid.RowsInserted(first, value - first)
                ElseIf value < m_List.Count Then
                    RemoveRange(value, m_List.Count - value)
                End If
            End Set
        End Property

        ''' <summary>The number of header rows at the top.</summary>
        Public Property Fixed() As Integer
            Get
                Return m_Fixed
            End Get
            Set(ByVal value As Integer)
                m_Fixed = value
                m_Grid.Rebuild()
            End Set
        End Property

        Public Property Frozen() As Integer
            Get
                Return m_Frozen
            End Get
            Set(ByVal value As Integer)
                m_Frozen = value
                m_Grid.Rebuild()
            End Set
        End Property

        Public Property DefaultSize() As Integer
            Get
                Return m_DefaultSize
            End Get
            Set(ByVal value As Integer)
                m_DefaultSize = value
                m_Grid.Rebuild()
            End Set
        End Property

        Public Function Add() As Row
            Return Insert(m_List.Count)
        End Function

        Public Function Insert(ByVal index As Integer) As Row
            Dim r As New Row(m_Grid)
            m_List.Insert(index, r)
            m_Grid.RowsInserted(index, 1)
            Return r
        End Function

        Public Sub Remove(ByVal index As Integer)
            RemoveRange(index, 1)
        End Sub

        Public Sub Remove(ByVal row As Row)
            RemoveRange(m_List.IndexOf(row), 1)
        End Sub

        Public Sub RemoveRange(ByVal index As Integer, ByVal count As Integer)
            m_List.RemoveRange(index, count)
            m_Grid.RowsDropped(index, count)
        End Sub

        ''' <summary>Moves the row at oldIndex so that it ends up at newIndex.</summary>
        Public Sub Move(ByVal oldIndex As Integer, ByVal newIndex As Integer)
            If oldIndex = newIndex Then Return
            Dim r As Row = m_List(oldIndex)
            m_List.RemoveAt(oldIndex)
            m_List.Insert(newIndex, r)
            m_Grid.RowsMoved(Math.Min(oldIndex, newIndex), Math.Max(oldIndex, newIndex))
        End Sub

        Public Function IndexOf(ByVal row As Row) As Integer
            Return m_List.IndexOf(row)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_List.GetEnumerator()
        End Function
    End Class

    Public Class ColumnCollection
        Implements IEnumerable

        Private ReadOnly m_Grid As C1FlexGrid
        Friend ReadOnly m_List As New List(Of Column)
        Private m_Fixed As Integer = 1
        Private m_Frozen As Integer
        Private m_DefaultSize As Integer = 75

        Friend Sub New(ByVal grid As C1FlexGrid)
            m_Grid = grid
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As Column
            Get
                Return m_List(index)
            End Get
        End Property

        ''' <summary>The column with that name, or Nothing.</summary>
        Default Public ReadOnly Property Item(ByVal name As String) As Column
            Get
                Dim i As Integer = IndexOf(name)
                Return If(i < 0, Nothing, m_List(i))
            End Get
        End Property

        Friend Function Named(ByVal name As String) As Column
            Dim i As Integer = IndexOf(name)
            If i < 0 Then Throw New ArgumentException("Invalid column name: " & name)
            Return m_List(i)
        End Function

        Public Property Count() As Integer
            Get
                Return m_List.Count
            End Get
            Set(ByVal value As Integer)
                While m_List.Count < value
                    m_List.Add(New Column(m_Grid))
                End While
                If value < m_List.Count Then m_List.RemoveRange(value, m_List.Count - value)
                m_Grid.Rebuild()
            End Set
        End Property

        ''' <summary>The number of header columns at the left.</summary>
        Public Property Fixed() As Integer
            Get
                Return m_Fixed
            End Get
            Set(ByVal value As Integer)
                m_Fixed = value
                m_Grid.Rebuild()
            End Set
        End Property

        Public Property Frozen() As Integer
            Get
                Return m_Frozen
            End Get
            Set(ByVal value As Integer)
                m_Frozen = value
                m_Grid.Rebuild()
            End Set
        End Property

        Public Property DefaultSize() As Integer
            Get
                Return m_DefaultSize
            End Get
            Set(ByVal value As Integer)
                m_DefaultSize = value
                m_Grid.Rebuild()
            End Set
        End Property

        Public Function Add() As Column
            Return Insert(m_List.Count)
        End Function

        Public Function Insert(ByVal index As Integer) As Column
            Dim c As New Column(m_Grid)
            m_List.Insert(index, c)
            m_Grid.Rebuild()
            Return c
        End Function

        Public Sub Remove(ByVal index As Integer)
            RemoveRange(index, 1)
        End Sub

        Public Sub RemoveRange(ByVal index As Integer, ByVal count As Integer)
            m_List.RemoveRange(index, count)
            m_Grid.Rebuild()
        End Sub

        Public Sub Move(ByVal oldIndex As Integer, ByVal newIndex As Integer)
            Dim c As Column = m_List(oldIndex)
            m_List.RemoveAt(oldIndex)
            m_List.Insert(newIndex, c)
            m_Grid.Rebuild()
        End Sub

        Public Function IndexOf(ByVal name As String) As Integer
            For i As Integer = 0 To m_List.Count - 1
                If String.Equals(m_List(i).Name, name, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function

        Public Function IndexOf(ByVal col As Column) As Integer
            Return m_List.IndexOf(col)
        End Function

        Public Function Contains(ByVal name As String) As Boolean
            Return IndexOf(name) >= 0
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_List.GetEnumerator()
        End Function
    End Class

End Namespace
