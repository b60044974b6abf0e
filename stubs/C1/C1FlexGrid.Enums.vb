' Stands in for the enums and event-argument classes of ComponentOne C1.Win.C1FlexGrid
' (only those the market watches and surveillance screens name).
Namespace C1.Win.C1FlexGrid

    Public Enum AllowResizingEnum
        None
        Columns
        Rows
        Both
        ColumnsUniform
        RowsUniform
        BothUniform
    End Enum

    Public Enum AllowDraggingEnum
        None
        Columns
        Rows
        Both
    End Enum

    Public Enum AllowSortingEnum
        None
        SingleColumn
        MultiColumn
    End Enum

    Public Enum AutoSearchEnum
        None
        FromTop
        FromCursor
    End Enum

    Public Enum KeyActionEnum
        None
        MoveDown
        MoveAcross
    End Enum

    Public Enum SelectionModeEnum
        [Default]
        Cell
        CellRange
        Row
        RowRange
        Column
        ColumnRange
        ListBox
    End Enum

    Public Enum TextAlignEnum
        LeftTop
        LeftCenter
        LeftBottom
        CenterTop
        CenterCenter
        CenterBottom
        RightTop
        RightCenter
        RightBottom
        GeneralTop
        GeneralCenter
        GeneralBottom
    End Enum

    Public Enum BorderStyleEnum
        None
        Flat
        [Double]
        Raised
        Inset
    End Enum

    Public Enum BorderDirEnum
        Both
        Horizontal
        Vertical
    End Enum

    Public Enum SortFlags
        None = 0
        Ascending = 1
        Descending = 2
    End Enum

    <Flags()> Public Enum FileFlags
        None = 0
        IncludeFixedCells = 1
        AsDisplayed = 2
        VisibleOnly = 4
    End Enum

    <Flags()> Public Enum EditFlags
        None = 0
        AutoSearch = 1
    End Enum

    <Flags()> Public Enum AutoSizeFlags
        None = 0
        IgnoreHidden = 1
    End Enum

    ''' <summary>A block of cells: r1/c1 is the cursor cell, r2/c2 the other end of the selection.</summary>
    Public Structure CellRange
        Public r1 As Integer
        Public c1 As Integer
        Public r2 As Integer
        Public c2 As Integer
        Public Sub New(ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer)
            r1 = row1 : c1 = col1 : r2 = row2 : c2 = col2
        End Sub
        ''' <summary>
        ''' Only the row edges are normalised here. ComponentOne's CellRange also offers LeftCol,
        ''' RightCol and helpers such as IsValid.
        ''' </summary>
        Public ReadOnly Property TopRow() As Integer
            Get
                Return Math.Min(r1, r2)
            End Get
        End Property
        Public ReadOnly Property BottomRow() As Integer
            Get
                Return Math.Max(r1, r2)
            End Get
        End Property
    End Structure

    Public Class RowColEventArgs
        Inherits EventArgs
        Public ReadOnly Row As Integer
        Public ReadOnly Col As Integer
        Public Cancel As Boolean
        Public Sub New(ByVal row As Integer, ByVal col As Integer)
            Me.Row = row : Me.Col = col
        End Sub
    End Class

    Public Class RangeEventArgs
        Inherits EventArgs
        Public ReadOnly OldRange As CellRange
        Public ReadOnly NewRange As CellRange
        Public Cancel As Boolean
        Public Sub New(ByVal oldRange As CellRange, ByVal newRange As CellRange)
            Me.OldRange = oldRange : Me.NewRange = newRange
        End Sub
    End Class

    ''' <summary>Raised after a row or column was dragged: Row/Col is where it came from, Position where it went.</summary>
    Public Class DragRowColEventArgs
        Inherits EventArgs
        Public ReadOnly Row As Integer
        Public ReadOnly Col As Integer
        Public ReadOnly Position As Integer
        Public Cancel As Boolean
        Public Sub New(ByVal row As Integer, ByVal col As Integer, ByVal position As Integer)
            Me.Row = row : Me.Col = col : Me.Position = position
        End Sub
    End Class

    Public Class SortColEventArgs
        Inherits EventArgs
        Public ReadOnly Col As Integer
        Public Order As SortFlags
        Public Cancel As Boolean
        Public Handled As Boolean
        Public Sub New(ByVal col As Integer, ByVal order As SortFlags)
            Me.Col = col : Me.Order = order
        End Sub
    End Class

    ''' <summary>Declared by TradeStationMain's spread order book and never used there.</summary>
    Public Class GridTree
    End Class

End Namespace

Namespace C1.Win.C1FlexGrid.Util.BaseControls
    Public Enum BorderStyleEnum
        None
        FixedSingle
        Fixed3D
        Light3D
        XpThemes
    End Enum
End Namespace
