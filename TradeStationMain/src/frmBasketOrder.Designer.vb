<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBasketOrder
    Inherits System.Windows.Forms.Form

    Private Const m_ClientCode As String = "Client Code"
    Private Const m_Exch As String = "Exch"
    Private Const m_ExchType As String = "Exch Type"
    Private Const m_ScripCode As String = "Scrip Code"
    Private Const m_Name As String = "Name"
    Private Const m_Series As String = "Series"
    Private Const m_BuySell As String = "BuySell"
    Private Const m_Qty As String = "Qty"
    Private Const m_OrderRequesterCode As String = "Order Requester"
    Private Const m_AtMarket As String = "AtMarket"
    Private Const m_OrderFor As String = "Product"
    Private Const m_Rate As String = "Rate"
    Private Const m_WithSL As String = "With SL"
    Private Const m_TriggerRate As String = "Trigger Rate"
    Private Const m_OptType As String = "Options Type"
    Private Const m_StrikePrice As String = "Strike Price"
    Private Const m_Expiry As String = "Expiry Date"
    Private Const m_DiscQty As String = "Disc. Qty."
    Private Const m_Validity As String = "Validity"
    Private Const m_ValidityDate As String = "Valid UpTo"

    Private TypedName As String
    Private m_MarketLot As Integer
    Private WithEvents grdOrderData As DataGridView = New DataGridView()
    Private m_bInCondition As Boolean = False
    Private m_FileImported As Boolean = False
    Private m_BulkOrderCnt As Integer = -1
    Private m_IsTradeToTrade As String
    Private m_iTickSize As Integer
    Private m_LotSize As Short
    Private m_Categeory As String
    Private lExpiryDt As Long
    Private m_PriceNumDnum As Double
    Private m_GenNumDNum As Double
    Private m_LastStrikeFillSQL As String
    Private m_LastExpiryFillSQL As String
    Private m_OrderCount As Integer = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbExchType As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbExch As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbOrderType As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbBuySell As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbStrikePrice As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbExpiry As System.Windows.Forms.ComboBox
    Friend WithEvents cmbOptType As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbSeries As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents lblQty As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents cmbValidity As ComboBox
    Friend WithEvents lblDiscLot As Label
    Friend WithEvents lblDiscQty As Label
    Friend WithEvents txtDiscLot As TextBox
    Friend WithEvents txtTotalLot As TextBox
    Friend WithEvents lblLot As Label
    Friend WithEvents btnAdd As Button
    Friend WithEvents Label20 As Label
    Friend WithEvents cmbOrderFor As ComboBox
    Friend WithEvents Label19 As Label
    Private WithEvents quavotraClientCode As QUAVOTRA
    Friend WithEvents txtScripCode As TextBox
    Friend WithEvents lblMsg As Label
    Friend WithEvents grpOrderDetails As GroupBox
    Friend WithEvents btnReset As Button
    Friend WithEvents btnExport As Button
    Friend WithEvents btnPlace As Button
    Friend WithEvents btnBrowse As Button
    Friend WithEvents txtUploadFile As TextBox
    Friend WithEvents OpenFileDlg As OpenFileDialog
    Friend WithEvents SaveFileDlg As SaveFileDialog
    Friend WithEvents lblOrdCount As Label
    Friend WithEvents lblBulkOrdrLimit As Label
    Private WithEvents txtTriggerPrice As QUAVOTRA
    Private WithEvents txtPrice As QUAVOTRA
    Friend WithEvents txtSymbol As QUAVOTRA
    Friend WithEvents txtDiscQty As QUAVOTRA
    Friend WithEvents lblCount As Label
    Friend WithEvents lblErrorCount As Label
    Friend WithEvents quavotraValidUpTo As DateTimePicker
    Friend WithEvents quavotraTotalQty As NumericUpDown
End Class
