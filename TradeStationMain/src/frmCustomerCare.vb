''' <summary>
''' Shows a customer-care window whose only action is the OK button, which closes the form and sends
''' any exception to ErrorLog.
''' </summary>
Public Class frmCustomerCare
    Private cRight As Color = Color.Linen
    Private cLeft As Color

    Private Sub frmAboutUs_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btnOK_Click_1(sender As Object, e As EventArgs) Handles btnOK.Click
        Try

            Me.Close()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
