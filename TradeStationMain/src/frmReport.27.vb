' Maps keys pressed in the orders grid to order actions: Delete or Shift+F1 opens the cancel
' window, Shift+F2 the modify window, Shift+F3 cancels all orders.
Imports System.Web.Script.Serialization
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

#Region "Keyboard Shortcut"
    Private Sub grOrders_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grOrders.KeyDown
        Try
            ' Delete is tested first, so Shift+Delete also opens the cancel window.
            If e.KeyCode = Keys.Delete Then
                OpenOrderWindowTT5(OrderChangeStatus.Cancel)
            ElseIf e.Shift And e.KeyCode = Keys.F1 Then
                OpenOrderWindowTT5(OrderChangeStatus.Cancel)
            ElseIf e.Shift And e.KeyCode = Keys.F2 Then
                OpenOrderWindowTT5(OrderChangeStatus.Modify)
            ElseIf e.Shift And e.KeyCode = Keys.F3 Then
                CancelAll()
            End If
        Catch ex As Exception
            ' Exceptions from these actions are logged here rather than raised out of the key
            ' handler.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

End Class
