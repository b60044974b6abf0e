' Sets up a two-leg order form on load: after a server check, it fills clients, both legs'
' exchange, buy/sell, validity and order-type choices, defaulting each leg to Buy.
Partial Public Class SimultaneousOrder
    Inherits System.Windows.Forms.Form

    Private Sub SimultaneousOrder_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Any failure of the server check is swallowed, so loading continues regardless.
            Call WebSerMethod.CheckServer()
        Catch ex As Exception

        End Try

        ' An exception in any step skips the remaining setup and is only logged.
        Try

            FillClients()

            Call CreateScripSelectiontool()
            Call FillExchType("BSE", 1)
            Call FillExchType("BSE", 2)

            cmbBuySell1.Items.Add("Buy")
            cmbBuySell1.Items.Add("Sell")
            cmbBuySell1.SelectedIndex = 0

            cmbBuySell2.Items.Add("Buy")
            cmbBuySell2.Items.Add("Sell")

            Call FillValidity(1)
            Call FillValidity(2)
            cmbBuySell2.SelectedIndex = 0

            cmbOrderType1.SelectedIndex = 0
            cmbOrderType2.SelectedIndex = 0
            UpdateonMasterDownload(1)
            UpdateonMasterDownload(2)

            ' Pressing Enter on the form clicks btnPlace.
            AcceptButton = btnPlace


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    Private Sub CreateScripSelectiontool()
        Try
            cmbExch.Items.Add("NSE")
            cmbExch.Items.Add("BSE")
            cmbExch.Items.Add("MCX")
            cmbExch.Items.Add("NCDEX")

            ' Index 1 selects BSE in the order just added, matching the BSE passed to FillExchType
            ' for both legs.
            cmbExch.SelectedIndex = 1

            cmbExch2.Items.Add("NSE")
            cmbExch2.Items.Add("BSE")
            cmbExch2.Items.Add("MCX")
            cmbExch2.Items.Add("NCDEX")

            cmbExch2.SelectedIndex = 1

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
End Class
