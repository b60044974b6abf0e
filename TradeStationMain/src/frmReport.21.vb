' Clears grid grHoldingsNonPOA, then passes the shared g_NonPoaHoldingList to
' UpdateHodingPOADetailAPI; any exception is logged, not rethrown.
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    Public Sub FillNonPOAHoldingGrid()
        Try
            grHoldingsNonPOA.Rows.Clear()

            UpdateHodingPOADetailAPI(g_NonPoaHoldingList)


        Catch ex As Exception
            ' The caller gets no signal of failure, and the grid may stay empty.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
