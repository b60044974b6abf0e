' Designer half of a Windows Forms order-entry form: it disposes the designer's component
' container along with the form, declares two radio buttons and the AddScrips event, and holds the
' form's order state. The state comes as two parallel sets of fields: unsuffixed ones and
' FO-suffixed ones, with the second set adding contract details such as instrument, option type,
' strike, expiry and market lot. The constructor only calls InitializeComponent.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class GlobalBuySell
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Dispose still runs even if disposing the container
        ' throws.
        Try
            ' The container is released only on explicit disposal, and the null check covers a
            ' form that never created one.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents rdbMF_BSE As System.Windows.Forms.RadioButton
    Friend WithEvents rdbMF_NSE As System.Windows.Forms.RadioButton

#Region "Declaration"
    Private m_Exch1 As enumExch
    Private m_ExchType1 As enumExchType
    Private m_OldOrderNumber As Long
    Private m_OldOrderVolume As Integer
    Private m_OldTradedQty As Integer
    Private m_PreviousTradeQty As Integer
    Private m_ExchOrderTime As Long
    Private m_RequestType As Int16 = 0
    ''' <summary>
    ''' The unsuffixed after-hours flag starts as "Y", while its FO counterpart starts as "N".
    ''' </summary>
    Private m_AfterHours As String = "Y"
    Private m_IsModifyOrCancel As Boolean = False
    Private m_CurrentRate As Double
    Private m_IsTradeToTrade As String
    Private m_Left As Int16
    Private m_Top As Int16
    Private m_OldBrokerOrderID As Long = 0
    Private m_lTerminalID As Long
    Private m_Category As String = ""
    Private m_sOrderFor As String
    Private m_bIsFullyExecuted As Boolean
    Private m_PreForExch As Boolean = False
    Private m_bSLTriggered As Boolean = False
    Public cmbOrderFor As System.Windows.Forms.ComboBox
    Private lblOrderFor As System.Windows.Forms.Label
    Private m_bIsALIASWindow As Boolean = False
    ''' <summary>
    ''' Both exchange codes start as "Z" and the token as "0" until real values are assigned.
    ''' </summary>
    Private m_sExch As String = "Z"
    Private sSymbol As String = ""
    Private sTokenNo As String = "0"
    Private m_sExchType As String = "Z"
    Private m_ScripCode As Integer
    Private m_Series As String
    Private m_Instrument As String
    Private m_OptionType As String
    ''' <summary>
    ''' The FO-suffixed fields mirror the order-tracking fields above, so the two sets keep separate
    ''' values.
    ''' </summary>
    Private m_OldOrderNumberFO As Long
    Private m_OldOrderVolumeFO As Integer
    Private m_OldTradedQtyFO As Integer
    Private m_PreviousTradeQtyFO As Integer
    Private m_ExchOrderTimeFO As Long
    Private m_RequestTypeFO As Int16 = 0
    Private m_MarketLot As Integer
    Private m_StrikePrice As Double
    Private m_ExpiryDt As String
    Private lExpiryDt As Long
    Private m_sClientCode As String
    Private m_AfterHoursFO As String = "N"
    Private m_LeftFO As Int16
    Private m_TopFO As Int16
    Private m_BuySell As Module1.OrderBuySell
    Private m_OldBrokerOrderIDFO As Long = 0
    Private m_lTerminalIDFO As Long
    Private m_PreForExchFO As Boolean = False
    Private m_bSLTriggeredFO As Boolean = False
    Private m_bIsALIASWindowFO As Boolean = False
    Public Event AddScrips As AddScripsEventHandler
    ''' <summary>
    ''' The list is created with the form, so it is never Nothing at first use.
    ''' </summary>
    Private m_sSelectdCodes As New System.Collections.ArrayList
    Private m_iTickSize As Double
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
