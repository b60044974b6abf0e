' Supplies three IComparer classes for WinForms ListView sorting, which compare column text as
' strings, as Decimals or as Dates. Each stores a column index and a SortOrder and compares two
' ListViewItems by that column's text. Descending order is produced by negating the ascending
' result. Any exception during a comparison is logged, and the function then returns its default
' of 0, so that pair counts as equal.
Imports System.Windows.Forms
Imports System.Collections

Public Class ListViewItemComparer
    Implements IComparer
    ''' <summary>
    ''' Index into SubItems; index 0 is the item's own text.
    ''' </summary>
    Private col As Integer
    Private order As SortOrder

    Public Sub New()
        Try

            col = 0
            order = SortOrder.Ascending
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub New(ByVal column As Integer, ByVal order As SortOrder)
        Try

            col = column
            Me.order = order
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' String.Compare is culture-aware text comparison, so numbers sort as text: "12" comes before
    ''' "5". A missing sub-item or an object that is not a ListViewItem throws, is logged, and gives
    ''' 0.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Try

            Dim returnVal As Integer = -1
            returnVal = [String].Compare(DirectCast(x, ListViewItem).SubItems(col).Text, DirectCast(y, ListViewItem).SubItems(col).Text)
            ' Any order other than Descending, None included, keeps the ascending result.
            If order = SortOrder.Descending Then
                returnVal *= -1
            End If
            Return returnVal
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
End Class

Public Class ListViewNumericSort
    Implements IComparer
    Private mSortColumn As Integer
    Private mSortOrder As System.Windows.Forms.SortOrder

    Public Sub New(ByVal sortColumn As Integer, ByVal sortOrder As SortOrder)
        Try
            mSortColumn = sortColumn
            mSortOrder = sortOrder
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Try
            Dim result As Integer
            Dim item1 As ListViewItem = CType(x, ListViewItem)
            Dim item2 As ListViewItem = CType(y, ListViewItem)
            If mSortColumn = 0 Then
                ' CDec parses with the current culture; text that is not a number throws, is
                ' logged, and the pair compares as equal.
                result = Decimal.Compare(CDec(item1.Text), CDec(item2.Text))
            Else
                result = Decimal.Compare(CDec(item1.SubItems(mSortColumn).Text), CDec(item2.SubItems(mSortColumn).Text))
            End If
            If mSortOrder = SortOrder.Descending Then
                ' Example: "5" vs "12" gives -1 from Decimal.Compare, flipped to 1, so "12" is
                ' listed first when descending.
                result = -result
            End If
            Return result
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
End Class

Public Class ListViewDateSort
    Implements IComparer
    Private mSortColumn As Integer
    Private mSortOrder As System.Windows.Forms.SortOrder

    Public Sub New(ByVal sortColumn As Integer, ByVal sortOrder As SortOrder)
        Try
            mSortColumn = sortColumn
            mSortOrder = sortOrder
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Try
            Dim result As Integer
            Dim item1 As ListViewItem = CType(x, ListViewItem)
            Dim item2 As ListViewItem = CType(y, ListViewItem)
            If mSortColumn = 0 Then
                ' CDate parses with the current culture; unparseable text is logged and the pair
                ' counts as equal.
                result = Date.Compare(CDate(item1.Text), CDate(item2.Text))
            Else
                result = Date.Compare(CDate(item1.SubItems(mSortColumn).Text), CDate(item2.SubItems(mSortColumn).Text))
            End If
            If mSortOrder = SortOrder.Descending Then
                result = -result
            End If
            Return result
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
End Class
