' Sets up a basket order entry form when it loads: it checks the server, fills the client code
' autocomplete, exchange, buy/sell and other lists, builds an empty order grid, and shows the
' per-basket order limit fetched from the web service. FillClients and CreateScripSelectiontool
' are helpers called only from the load handler; each logs and swallows its own errors.
Partial Public Class frmBasketOrder
    Inherits System.Windows.Forms.Form

    Private Sub frmBasketOrder_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Any failure of the server check is ignored, so the form still loads.
            WebSerMethod.CheckServer()
        Catch ex As Exception

        End Try

        ' An exception at any step here is logged and skips every later step in this block,
        ' leaving for example the limit label unset.
        Try
            FillClients()
            CreateScripSelectiontool()
            FillExchType("NSE")  ' Fill SCM For Exch 

            EnableDisableControlls()
            cmbBuySell.Items.Add("Buy")
            cmbBuySell.Items.Add("Sell")
            cmbBuySell.SelectedIndex = 0

            cmbOrderFor.SelectedIndex = 0
            cmbOrderType.SelectedIndex = 0

            cmbExch.Focus()

            FillValidity()
            CreateOrderGrid()
            grdOrderData.Rows.Clear()
            ' Pressing Enter anywhere on the form triggers btnAdd.
            Me.AcceptButton = btnAdd

            ' Client type 15 queries the limit with a fixed "5". Dealers and clients pass their
            ' own client type. Any other role leaves m_BulkOrderCnt at its earlier value.
            If GlobalParam.iClientType = 15 Then
                m_BulkOrderCnt = WebSerMethod.BulkOrderCount(CStr(5))
            ElseIf GlobalParam.UserRole = Module1.UserRole.Dealer Then
                m_BulkOrderCnt = WebSerMethod.BulkOrderCount(CStr(GlobalParam.iClientType))
            ElseIf GlobalParam.UserRole = Module1.UserRole.Client Then
                m_BulkOrderCnt = WebSerMethod.BulkOrderCount(CStr(GlobalParam.iClientType))
            End If

            lblBulkOrdrLimit.ForeColor = Color.Green
            lblBulkOrdrLimit.Text = "Maximum orders can be placed in single basket request are " & CStr(m_BulkOrderCnt)

            lblQty.Text = "Total Qty"
            lblDiscQty.Text = "Disc Qty"
            lblLot.Text = ""
            lblDiscLot.Text = ""


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())

        End Try
    End Sub

    Private Sub FillClients()
        Try
            quavotraClientCode.AutoCompleteCustomSource.Clear()
            quavotraClientCode.AutoCompleteSource = AutoCompleteSource.CustomSource
            quavotraClientCode.CaseType = QUAVOTRA.eCase.UPPER
            quavotraClientCode.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            quavotraClientCode.AutoCompleteCustomSource = g_ClientCodeForAutoFill

            ' Only client type 1 gets g_ClientCode prefilled; a client user cannot edit it, other
            ' roles can.
            If GlobalParam.iClientType = 1 Then
                quavotraClientCode.Text = g_ClientCode
                If GlobalParam.UserRole = Module1.UserRole.Client Then
                    quavotraClientCode.Enabled = False
                Else
                    quavotraClientCode.Enabled = True
                End If

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try

    End Sub

    Private Sub CreateScripSelectiontool()
        Try
            cmbExch.Items.Add("NSE")
            cmbExch.Items.Add("BSE")
            cmbExch.Items.Add("MCX")
            ' Index 0 selects NSE, matching the FillExchType("NSE") call in the load handler.
            cmbExch.SelectedIndex = 0
        Catch ex As Exception

            ErrorLog(ex.StackTrace, ex.ToString())

        End Try
    End Sub

End Class
