' Checks the grid and docking-tab controls through the behaviour the forms rely on: rows keep
' their cells through add, insert, move and remove; cell styles and column formats apply; sort
' runs below the fixed row; Excel export handles fixed cells; and tab order survives a layout save
' and restore. The grid is also read as a DataGridView, which leaves out the grid's fixed rows and
' columns.
Imports System.IO
Imports C1.Win.C1Command
Imports C1.Win.C1FlexGrid
Imports Xunit

Public Class C1FlexGridTests

    Private Shared Function NewGrid() As C1FlexGrid
        Dim g As New C1FlexGrid()
        ' The tests need column 0 fixed and column 2 present: the DataGridView's first column
        ' shows Scrip, and values are put in column 2.
        g.ColumnInfo = "3,1,0,0,0,85,Columns:"
        ' Only the fixed header row is left, so rows added later start at index 1.
        g.Rows.Count = 1
        g.Cols(1).Name = "Scrip"
        g.Cols(1).Caption = "Scrip"
        Return g
    End Function

    Private Shared Function Shown(ByVal g As C1FlexGrid, ByVal row As Integer, ByVal col As Integer) As Object
        ' Shifts grid indexes past the fixed rows and columns. With one of each, grid cell (3,1)
        ' is DataGridView row 2, cell 0.
        Return CType(g, DataGridView).Rows(row - g.Rows.Fixed).Cells(col - g.Cols.Fixed).Value
    End Function

    <Fact>
    Public Sub RowsAddedFilledMovedAndRemovedKeepTheirCells()
        Dim g As C1FlexGrid = NewGrid()
        For Each s As String In {"A", "B", "C"}
            Dim r As Row = g.Rows.Add()
            r("Scrip") = s
            g(r.Index, 2) = r.Index * 10
        Next
        ' The rows were fixed, A, B, C. Inserting N at 1, moving C from 4 to 1 and removing row 3
        ' (A) leaves fixed, C, N, B, so the count is 4 and B keeps its 20.
        g.Rows.Insert(1)("Scrip") = "N"
        g.Rows.Move(4, 1)
        g.Rows.Remove(3)
        Assert.Equal(4, g.Rows.Count)
        Assert.Equal({"C", "N", "B"}, {g(1, 1), g(2, "Scrip"), g.Rows(3)(1)})
        Assert.Equal(20, g(3, 2))
        Assert.Equal("B", Shown(g, 3, 1))
        Assert.Equal(30, Shown(g, 1, 2))
        Assert.Equal("Scrip", CType(g, DataGridView).Columns(0).HeaderText)
    End Sub

    <Fact>
    Public Sub CellStyleIsReadBackAndShown()
        Dim g As C1FlexGrid = NewGrid()
        g.Rows.Count = 3
        g(2, 2) = 1.5
        g.Cols(2).Format = "#0.00"
        Dim red As CellStyle = g.Styles.Add("MyRed")
        red.BackColor = Color.Red
        g.SetCellStyle(2, 2, red)
        Assert.Same(red, g.GetCellStyle(2, 2))
        Assert.Null(g.GetCellStyle(1, 2))
        Dim back As Color
        AddHandler CType(g, DataGridView).CellFormatting, Sub(s As Object, e As DataGridViewCellFormattingEventArgs) back = e.CellStyle.BackColor
        ' Reading FormattedValue raises CellFormatting, which captures the back colour from the
        ' style and applies the column's format to 1.5.
        Dim text As Object = CType(g, DataGridView).Rows(1).Cells(1).FormattedValue
        Assert.Equal(Color.Red, back)
        Assert.Equal("1.50", text)
    End Sub

    <Fact>
    Public Sub SortOrdersBodyRowsByNumberBelowTheFixedRow()
        Dim g As C1FlexGrid = NewGrid()
        g.Rows.Count = 4
        g(1, 1) = "10" : g(2, 1) = "9" : g(3, 1) = "100"
        ' Compared as numbers, descending order gives 100, 10, 9; compared as text it would give
        ' 9, 100, 10. Row 0 keeps its caption.
        g.Sort(SortFlags.Descending, 1)
        Assert.Equal({"Scrip", "100", "10", "9"}, {g(0, 1), g(1, 1), g(2, 1), g(3, 1)})
    End Sub

    <Fact>
    Public Sub SaveExcelWritesBodyCellsOnlyUnlessFixedAsked()
        Dim g As C1FlexGrid = NewGrid()
        g.Rows.Count = 2
        g(1, 1) = "ABC" : g(1, 0) = "fixedcol"
        Dim f As String = Path.GetTempFileName()
        ' Both saves use the same temp file, so each save's text is read before the next one
        ' overwrites it.
        g.SaveExcel(f, "1", FileFlags.AsDisplayed)
        Dim body As String = File.ReadAllText(f)
        g.SaveExcel(f, "1", FileFlags.IncludeFixedCells)
        Dim all As String = File.ReadAllText(f)
        File.Delete(f)
        Assert.Contains(">ABC<", body)
        Assert.DoesNotContain("Scrip", body)
        Assert.DoesNotContain("fixedcol", body)
        Assert.Contains(">Scrip<", all)
        Assert.Contains(">fixedcol<", all)
    End Sub

End Class

Public Class C1DockingTabTests

    <Fact>
    Public Sub LayoutSavedAndRestoredBringsPagesBackInOrder()
        Dim f As New Form()
        Dim dock As New C1CommandDock With {.Id = 1, .Dock = DockStyle.Bottom, .Height = 100}
        Dim tab As New C1DockingTab With {.Name = "C1DockingTab1"}
        For Each n As String In {"tbA", "tbB", "tbC"}
            tab.Controls.Add(New C1DockingTabPage With {.Name = n, .Text = n})
        Next
        dock.Controls.Add(tab)
        f.Controls.Add(dock)
        Dim pages As List(Of TabPage) = tab.TabPages.Cast(Of TabPage)().ToList()
        tab.TabPages.Clear()
        tab.TabPages.AddRange({pages(2), pages(0), pages(1)})
        Dim ms As New MemoryStream()
        C1DockingTab.SaveLayout(f, ms)
        tab.TabPages.Clear()
        tab.TabPages.AddRange(pages.ToArray())
        ' A new stream over the saved bytes starts at position 0, while ms is left at its end
        ' after saving. The restore must undo the A, B, C order set just before.
        C1DockingTab.RestoreLayout(f, New MemoryStream(ms.ToArray()))
        Assert.Equal({"tbC", "tbA", "tbB"}, tab.TabPages.Cast(Of TabPage)().Select(Function(p) p.Name).ToArray())
    End Sub

End Class
