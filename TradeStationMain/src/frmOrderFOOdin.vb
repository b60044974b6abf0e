' Declares a Windows Forms window made of labels, combo boxes, numeric spinners, a date picker, a
' check box, buttons and QUAVOTRA input controls, together with private per-instance fields, some
' of which start with preset values. The constructor calls InitializeComponent to create the
' controls and assign them to the WithEvents fields. The Dispose override releases the components
' container and then passes control to the base form, which releases the form itself.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmOrderFOOdin
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control is declared WithEvents, so any Handles clause on these fields stays bound to
    ''' the control currently in the field: assigning a new control detaches the handlers from the
    ''' old one and attaches them to the new one.
    ''' </summary>
    Friend WithEvents lblExchange As System.Windows.Forms.Label
    Friend WithEvents cmbExchange As System.Windows.Forms.ComboBox
    Friend WithEvents lblOrderType As System.Windows.Forms.Label
    Friend WithEvents cmbOrderType As System.Windows.Forms.ComboBox
    Friend WithEvents lblInstrumentName As System.Windows.Forms.Label
    Friend WithEvents quavotraInstrument As TradeStationMain.QUAVOTRA
    Friend WithEvents quavotraSymbol As TradeStationMain.QUAVOTRA
    Friend WithEvents lblSymbol As System.Windows.Forms.Label
    Friend WithEvents lblExpirydate As System.Windows.Forms.Label
    Friend WithEvents cmbExpiry As System.Windows.Forms.ComboBox
    Friend WithEvents cmbStrikePrice As System.Windows.Forms.ComboBox
    Friend WithEvents cmbOptType As System.Windows.Forms.ComboBox
    Friend WithEvents quavotraLimitPrice As TradeStationMain.QUAVOTRA
    Friend WithEvents quavotraDisQty As TradeStationMain.QUAVOTRA
    Friend WithEvents cmbProCli As System.Windows.Forms.ComboBox
    Friend WithEvents quavotraClientCode As TradeStationMain.QUAVOTRA
    Friend WithEvents quavotraTriggerPrice As TradeStationMain.QUAVOTRA
    Friend WithEvents cmbValidity As System.Windows.Forms.ComboBox
    Friend WithEvents quavotraUserRemarks As TradeStationMain.QUAVOTRA
    Friend WithEvents btnSubmit As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblStrikePrice As System.Windows.Forms.Label
    Friend WithEvents lblOptType As System.Windows.Forms.Label
    Friend WithEvents lblTotalQty As System.Windows.Forms.Label
    Friend WithEvents lblPrice As System.Windows.Forms.Label
    Friend WithEvents lblDisQty As System.Windows.Forms.Label
    Friend WithEvents lblProCli As System.Windows.Forms.Label
    Friend WithEvents lblClientCode As System.Windows.Forms.Label
    Friend WithEvents lblTrigPrice As System.Windows.Forms.Label
    Friend WithEvents lblValidity As System.Windows.Forms.Label
    Friend WithEvents lblUserRemarks As System.Windows.Forms.Label
    ''' <summary>
    ''' A NumericUpDown keeps Value as a Decimal between Minimum and Maximum, and setting Value
    ''' outside that range throws ArgumentOutOfRangeException instead of clamping it.
    ''' </summary>
    Friend WithEvents nudQty As System.Windows.Forms.NumericUpDown
    Friend WithEvents QuavotraAliasCode As TradeStationMain.QUAVOTRA
    Friend WithEvents lblAliasCode As System.Windows.Forms.Label

    Friend WithEvents cmbCommIntraDel As System.Windows.Forms.ComboBox
    Friend WithEvents lblCommIntDel As System.Windows.Forms.Label

    Friend WithEvents lblvalidUpTo As System.Windows.Forms.Label
    ''' <summary>
    ''' As with the spinners, assigning a date outside MinDate and MaxDate throws instead of
    ''' clamping.
    ''' </summary>
    Friend WithEvents dtValidUpTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblTotLot As System.Windows.Forms.Label
    Friend WithEvents lblDisLot As System.Windows.Forms.Label
    Friend WithEvents quavotraDisLot As TradeStationMain.QUAVOTRA
    ''' <summary>
    ''' Unlike the other quavotra fields, this one is a NumericUpDown, so its number is read through
    ''' Value as a Decimal rather than through Text.
    ''' </summary>
    Friend WithEvents quavotraTotLot As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblNoteFO As System.Windows.Forms.Label
    Friend WithEvents lbltrail As System.Windows.Forms.Label
    Friend WithEvents QuavotraTrail As TradeStationMain.QUAVOTRA
    Friend WithEvents ChkSlicingByLot As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel

    ''' <summary>
    ''' Dim at class level declares Private instance fields, so each open form keeps its own copies
    ''' of these values.
    ''' </summary>
    Dim SliceEnable As Boolean = False
    Dim Qtylimit As Int64 = 0
    Dim Maxlot As Int32 = 0
    Dim Slot As String = ""

    '-------------------------------------------
#Region "Variables Declaration "
    ''' <summary>
    ''' Each window instance keeps its own copy of these fields, so two open windows never overwrite
    ''' each other's values. String fields with no initializer, such as m_ExchType and m_Series,
    ''' stay Nothing rather than an empty string until something assigns them, so comparisons and
    ''' string calls on them need to allow for Nothing.
    ''' </summary>
    Private m_ScripCode As Int32
    Private m_Exch As String = "N"
    Private m_ExchType As String
    Private m_Series As String
    Private m_Instrument As String
    Private m_OptionType As String

    ''' <summary>
    ''' Numeric fields without an initializer start at zero, and Boolean fields start False.
    ''' </summary>
    Private m_OldOrderNumber As Int64
    Private m_OldOrderVolume As Int32
    Private m_OldTradedQty As Int32
    Private m_PreviousTradeQty As Int32
    Private m_ExchOrderTime As Int64
    Private m_RequestType As Int16 = 0
    Private m_MarketLot As Integer
    Private m_GenNumDNum As Double
    Private m_PriceNumDnum As Double
    Private m_StrikePrice As Double
    Private m_ExpiryDt As String
    Private lExpiryDt As Int64

    'Client Code
    Private m_sClientCode As String
    ''' <summary>
    ''' Like m_Exch, this flag starts as "N" rather than Nothing.
    ''' </summary>
    Private m_AfterHours As String = "N"
    Private m_Left As Short
    Private m_Top As Short
    Private m_BuySell As OrderBuySell
    Private m_OldBrokerOrderID As Int64 = 0
    ''' <summary>
    ''' Long is the same 64-bit type as Int64.
    ''' </summary>
    Private m_lTerminalID As Long

    'Pre flag for Exch
    Private m_PreForExch As Boolean = False

    Private m_bSLTriggered As Boolean = False
    Private m_TickSize As Integer = 5

    'Multiple Orders Window
    Private m_bIsALIASWindow As Boolean = False

    'Multiple Orders Window
    Private m_IsFormLoading As Boolean = False

    Private m_IsCommFullyExecuted As Boolean
#End Region
    '-------------------------------------------
    Private m_sOrderFor As String

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' This field sits inside the designer region but is an ordinary Boolean that starts False.
    ''' </summary>
    Private m_OrderInProgress As Boolean = False
    Friend WithEvents btnrefresh As System.Windows.Forms.Button
    Friend WithEvents lblRequiredM As System.Windows.Forms.Label
    Friend WithEvents lbllblAvailableM As System.Windows.Forms.Label
    Friend WithEvents lblavailablemargin As System.Windows.Forms.Label
    Friend WithEvents lblRequiredMargin As System.Windows.Forms.Label
    Friend WithEvents lblrefresh As System.Windows.Forms.Label
    Friend WithEvents txtslicelotsize As TradeStationMain.QUAVOTRA
    Friend WithEvents lbllot As System.Windows.Forms.Label
    Friend WithEvents btnOC As System.Windows.Forms.Button
    ''' <summary>
    ''' This field is also Private because it uses Dim at class level, and it starts at zero.
    ''' </summary>
    Dim m_CurrentRate As Double
#End Region

    ''' <summary>
    ''' Any constructor code that touches a control must come after InitializeComponent, because
    ''' until that call the control fields are still Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, not during finalization. components
        ' stays Nothing when no component needed a container, so the check prevents a
        ' NullReferenceException.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths, so the form's handle and child controls are released
        ' even when components was Nothing.
        MyBase.Dispose(disposing)
    End Sub

End Class
