' Windows Forms user control that declares the controls it hosts (per-exchange scrip name boxes,
' expiry, exchange-type and contract-type combos, a market tools menu) along with private
' selection state and three public events. The constructor builds those controls through
' InitializeComponent, and Dispose releases the designer's component container before the base
' control is torn down.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ScripAdd
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are declared WithEvents, any handler written with a Handles clause for
    ''' one of them is attached automatically when the field is assigned, and detached if it is
    ''' reassigned.
    ''' </summary>
    Friend WithEvents TxtDerivScripName As System.Windows.Forms.TextBox
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents LblMsg As System.Windows.Forms.Label
    Friend WithEvents TxtMFScripNameNse As System.Windows.Forms.TextBox
    Friend WithEvents TxtScripNameComm As System.Windows.Forms.TextBox
    Friend WithEvents TxtScripNameNSEL As System.Windows.Forms.TextBox
    Friend WithEvents TxtScriNameCurr As System.Windows.Forms.TextBox
    Friend WithEvents TxtMfScripnameBse As System.Windows.Forms.TextBox
    Friend WithEvents TxtScripNameBse As System.Windows.Forms.TextBox
    Friend WithEvents CmbExpiry As System.Windows.Forms.ComboBox
    Friend WithEvents TxtScripNameNcdex As System.Windows.Forms.TextBox
    Friend WithEvents TxtScripNameMcxSx As System.Windows.Forms.TextBox
    Friend WithEvents txtBSEDeriv As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MenuStripMktTool As System.Windows.Forms.MenuStrip
    Friend WithEvents NewsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MarketToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LiveTVToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FnoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmbExchType As System.Windows.Forms.ComboBox
    Friend WithEvents MarketStatisticsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txtScripNameBseCurr As System.Windows.Forms.TextBox
    Friend WithEvents cmbContractType As System.Windows.Forms.ComboBox
    Friend WithEvents txtFOSpreadScripName As System.Windows.Forms.TextBox

    ''' <summary>
    ''' The $ suffix types this field as String, so it starts as Nothing rather than an empty
    ''' string.
    ''' </summary>
    Dim ScripFullName$
    Dim m_bInCondition As Boolean = False
    Dim expiry As Integer
    Dim TypedName As String
    Dim CallingFromMDnChart As Boolean = False
    ''' <summary>
    ''' Both fields are Strings through the $ type character and start as Nothing.
    ''' </summary>
    Dim m_StrkRate$, m_Expiry$
    ''' <summary>
    ''' Each event is typed by its delegate, so a subscriber's handler must match that delegate's
    ''' signature.
    ''' </summary>
    Public Event OnScripAdd As OnScripAddEventHandler
    Public Event OnExchChange As OnExchChangeEventHandler
    Public Event OnExchTypeChange As OnExchTypeChangeEventHandler
    Dim m_OnLoad As Boolean

    Dim m_LastStrikeFillSQL As String
    Dim m_LastExpiryFillSQL As String

    ''' <summary>
    ''' InitializeComponent must run before any control field is touched, since until then every
    ''' WithEvents field is Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if disposing the container throws.
        Try
            ' The container is disposed only on an explicit Dispose call (disposing True) and only
            ' if one was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
