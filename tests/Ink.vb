Imports System.Drawing
Imports System.Windows.Forms

' Shared by the test projects that look at what a grid paints (linked into each).
Friend Module Paint

    ' Pixels of a cell, as the grid paints it, that differ from the cell's background: its text.
    Friend Function Ink(ByVal g As DataGridView, ByVal iCol As Integer, ByVal iRow As Integer) As Integer
        Dim r As Rectangle = g.GetCellDisplayRectangle(iCol, iRow, False)
        Dim bmp As New Bitmap(g.Width, g.Height)
        g.DrawToBitmap(bmp, New Rectangle(0, 0, g.Width, g.Height))
        Dim n As Integer = 0
        For x As Integer = r.Left + 1 To r.Right - 2
            For y As Integer = r.Top + 1 To r.Bottom - 2
                If bmp.GetPixel(x, y) <> bmp.GetPixel(r.Left + 1, r.Top + 1) Then n += 1
            Next
        Next
        Return n
    End Function

End Module
