Partial Class frmReport
    Inherits System.Windows.Forms.Form

    Public WithEvents grTrades As System.Windows.Forms.DataGridView
    Public WithEvents grNetPos As System.Windows.Forms.DataGridView
    Public WithEvents grHoldingsAPI As System.Windows.Forms.DataGridView
    Public WithEvents grHoldings As System.Windows.Forms.DataGridView
    Public WithEvents grHoldingsNonPOA As System.Windows.Forms.DataGridView
    Public WithEvents grHoldingsComm As System.Windows.Forms.DataGridView
    Private WithEvents cmbOrderStatus As System.Windows.Forms.ComboBox
    Private WithEvents cmbOrderStatusVTT As System.Windows.Forms.ComboBox
    Private WithEvents cmbOrderExchange As System.Windows.Forms.ComboBox
    Private WithEvents cmbOrderVTTExch As System.Windows.Forms.ComboBox
    Private WithEvents cmbOrderInstrument As System.Windows.Forms.ComboBox
    Private WithEvents cmbOrderInstrumentVTT As System.Windows.Forms.ComboBox
    Private WithEvents cmbOrdReqCode As System.Windows.Forms.ComboBox
End Class
