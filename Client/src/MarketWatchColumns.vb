' Lets the user tick which watch columns are shown, editing the ColumnHeaders array in place:
' column 0 holds each name and column 1 holds "1" for shown or "0" for hidden. The caller must set
' ColumnHeaders before the form loads; Load fills the checked list in array order, and Accept
' writes the checks back by the same index and raises UpdateMWHeader with the updated array.
Option Explicit On
Public Class MarketWatchColumns
    Public ColumnHeaders(,) As String
    Public Event UpdateMWHeader(ByVal ColHeaders(,) As String)

    Private Sub MarketWatchColumns_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            PopulateListBox()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub CmdAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAccept.Click
        Try
            PopulateHeaderArray()
            RaiseEvent UpdateMWHeader(ColumnHeaders)
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub PopulateListBox()
        Try
            For iCount As Short = 0 To ColumnHeaders.GetUpperBound(0)
                ' An item starts ticked only when its flag is exactly "1"; any other value starts
                ' unticked.
                lstColumnName.Items.Add(ColumnHeaders(iCount, 0), IIf(ColumnHeaders(iCount, 1) = "1", True, False))
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub PopulateHeaderArray()
        Try
            For iCount As Short = 0 To ColumnHeaders.GetUpperBound(0)
                ColumnHeaders(iCount, 1) = CStr(IIf(lstColumnName.GetItemChecked(iCount) = True, "1", "0"))
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
