' Designer-generated partial form class that declares two parallel sets of order-entry controls,
' suffixed 1 and 2, plus one client code and one disclosed quantity shared by both. Matching
' private fields keep per-leg values such as scrip code, market lot, tick size, lot size, category
' and expiry. The constructor builds the controls through InitializeComponent. Dispose releases
' the components container before handing off to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SimultaneousOrder
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The unsuffixed cmbExchType belongs to the first set of controls and pairs with cmbExchType2
    ''' in the second.
    ''' </summary>
    Friend WithEvents cmbExchType As System.Windows.Forms.ComboBox
    Friend WithEvents txtSymbol1 As TradeStationMain.QUAVOTRA
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbOptType1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbStrikePrice1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbExpiry1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSeries1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtTriggerPrice1 As TradeStationMain.QUAVOTRA
    Friend WithEvents txtPrice1 As TradeStationMain.QUAVOTRA
    ''' <summary>
    ''' This is a NumericUpDown, not an QUAVOTRA, so its Value is a Decimal and is clamped to the
    ''' control's Minimum and Maximum.
    ''' </summary>
    Friend WithEvents quavotraTotalQty1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblTotalQty As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbOrderType1 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTriggerPrice2 As TradeStationMain.QUAVOTRA
    Friend WithEvents txtPrice2 As TradeStationMain.QUAVOTRA
    ''' <summary>
    ''' Like quavotraTotalQty1, the second quantity is a NumericUpDown, so its Value is a Decimal
    ''' clamped to its own Minimum and Maximum.
    ''' </summary>
    Friend WithEvents quavotraTotalQty2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmbOrderType2 As System.Windows.Forms.ComboBox
    Friend WithEvents txtSymbol2 As TradeStationMain.QUAVOTRA
    Friend WithEvents cmbOptType2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbStrikePrice2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbExpiry2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSeries2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbExchType2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbExch2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBuySell2 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Each leg pairs a validity combo with a DateTimePicker for its valid-up-to date.
    ''' </summary>
    Friend WithEvents quavotraValidUpTo1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents cmbValidity1 As System.Windows.Forms.ComboBox
    Friend WithEvents quavotraValidUpTo2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmbValidity2 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' The client code and disclosed quantity have no suffix, so a single value serves both sets of
    ''' controls.
    ''' </summary>
    Friend WithEvents quavotraClientCode As TradeStationMain.QUAVOTRA
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtDiscQty As TradeStationMain.QUAVOTRA
    Friend WithEvents lblDiscQty As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnPlace As System.Windows.Forms.Button
    Friend WithEvents lblTotalQty2 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button

#Region "Constants"
    ''' <summary>
    ''' TypedName holds text for the first set and TypedName2 for the second.
    ''' </summary>
    Private TypedName As String
    Private TypedName2 As String

    ''' <summary>
    ''' Despite the region name, none of these fields is declared Const, so each can be reassigned
    ''' at run time. Unsuffixed fields belong to the first set and "2" fields to the second.
    ''' </summary>
    Private m_scripCode1 As Long
    Private m_scripCode2 As Long
    Private m_MarketLot As Integer
    Private m_MarketLot2 As Integer
    ''' <summary>
    ''' Starts False and has no second copy, so one flag is shared by both sets.
    ''' </summary>
    Dim m_bInCondition As Boolean = False
    Dim m_IsTradeToTrade As String
    Dim m_iTickSize As Integer
    ''' <summary>
    ''' Int16 limits the lot size to 32767, while m_MarketLot is an Integer.
    ''' </summary>
    Dim m_LotSize As Int16
    Dim m_Categeory As String
    Dim lExpiryDt As Long

    Dim m_IsTradeToTrade2 As String
    Dim m_iTickSize2 As Integer
    Dim m_LotSize2 As Int16
    Dim m_Categeory2 As String
    Dim lExpiryDt2 As Long

    Private m_PriceNumDnum As Double
    Private m_GenNumDNum As Double
    Private m_PriceNumDnum2 As Double
    Private m_GenNumDNum2 As Double
#End Region

    ''' <summary>
    ''' InitializeComponent must run first, because the WithEvents control fields are Nothing until
    ''' it assigns them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base form's Dispose run even if disposing the components throws.
        Try
            ' When disposing is False, managed components are skipped. The Nothing check covers a
            ' form that never created the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
