' Declares a Windows Forms market-watch window's menu items, labels, buttons, chart, market-depth
' control, dialogs and resize timer, plus text constants for grid columns and per-window state for
' row moves, key modifiers, row height, font changes, search and FlexGrid cell styles. The
' constructor runs InitializeComponent before anything else, and the control fields are used only
' after that. Dispose releases the components container first and then lets the base form finish
' its own cleanup.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MarketWatch
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the container that Dispose releases. It stays Nothing unless something assigns it,
    ''' which is why Dispose checks it before calling.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls. Assigning a new instance to one of
    ''' these fields moves its handlers from the old object to the new one.
    ''' </summary>
    Friend WithEvents ChangeGridColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowColumnLine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowRowLine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAddScrip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddFOScrip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddCommodityScrip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddBankRow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOptionChain As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemoveScrip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemoveAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuOptionPricing As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSnapQuoteEquity As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSnapQuoteDrivative As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents lblLastTradeInfo As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblToken As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblCategory As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblLastTrade As System.Windows.Forms.Label
    Friend WithEvents btnSell1 As System.Windows.Forms.Button
    Friend WithEvents btnBuy1 As System.Windows.Forms.Button
    Friend WithEvents lblScripDetail As System.Windows.Forms.Label
    Friend WithEvents lblScripName As System.Windows.Forms.Label
    Friend WithEvents lblPriceChange As System.Windows.Forms.Label
    Friend WithEvents lblLastRate As System.Windows.Forms.Label
    Friend WithEvents btnBuy As System.Windows.Forms.Button
    Friend WithEvents GroupBox19 As System.Windows.Forms.GroupBox
    Friend WithEvents btnSell As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ODialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents pctExpend As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox18 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents FDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents SDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents TimerResizeForm As System.Windows.Forms.Timer
    Friend WithEvents CtlChart1 As TTChart.ctlChart
    Friend WithEvents tltScripDetail As System.Windows.Forms.ToolTip
    Friend WithEvents MyMarketDpth As MarketDepthControl
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

#Region "Member variable declarations"

    Private ViewTop As Integer

    Private oMyColor As System.Drawing.Color

    ''' <summary>
    ''' Created with the form, so it is never Nothing at construction. Being an ArrayList, it holds
    ''' Object items that callers must cast back.
    ''' </summary>
    Public m_ScripCodes1 As New ArrayList

    ''' <summary>
    ''' Both variables are Integer under this one As clause and start at 0.
    ''' </summary>
    Private iRowMove1, iRowMove2 As Integer

#Region "Grid Column Index"

    ''' <summary>
    ''' Despite the region title, each value is a caption string, not a numeric index. Code that
    ''' finds a column by name must use exactly these texts, spaces and symbols included, for
    ''' example "%Chg" for cPCHG.
    ''' </summary>
    Public Const cCATEGORY As String = "Category"
    Public Const cEXCH As String = "Exch"
    Public Const cEXCHTYPE As String = "Exch Type"
    Public Const cTOKEN As String = "Token"
    Public Const cSYMBOL As String = "Symbol"
    Public Const cSERIES As String = "Series"
    Public Const cIndicator As String = "Indicator"
    Public Const cLASTRATE As String = "Last Rate"
    Public Const cOpenInterest As String = "Open Interest"
    Public Const cTIME As String = "Time"
    Public Const cPCHG As String = "%Chg"
    Public Const cCHANGE As String = "Change"
    Public Const cLASTQTY As String = "Last Qty"
    Public Const cBIDQTY As String = "Bid Qty"
    Public Const cBIDRATE As String = "Bid Rate"
    Public Const cOFFQTY As String = "Offer Qty"
    Public Const cOFFRATE As String = "Offer Rate"
    Public Const cOPEN As String = "Open"
    Public Const cHIGH As String = "High"
    Public Const cLOW As String = "Low"
    Public Const cPRCLOSE As String = "PClose"
    Public Const cWAVGRATE As String = "WAvgRt"
    Public Const cTOTQTY As String = "Total Qty"
    Public Const cVALUE As String = "Value"

    ''' <summary>
    ''' "Total Off Qty" differs from cOFFQTY's "Offer Qty", so these two constants name separate
    ''' columns and must not be swapped.
    ''' </summary>
    Public Const cTotalBidQty As String = "Total Bid Qty"
    Public Const cTotalOffQty As String = "Total Off Qty"
    Public Const cPremium As String = "%Premium"
    Public Const cExpiry As String = "Expiry"
    Public Const cLotSize As String = "Lot Size"


    Public Const cINSTRUMENT As String = "Instrument Name"
    Public Const cSCRIPNAME As String = "Scrip Name"
    Public Const cHIGHOPENINTEREST As String = "High Open Interest"
    Public Const cLOWOPENINTEREST As String = "Low Open Interest"
    ''' <summary>
    ''' The text is matched exactly as written, so editing it changes every lookup built from this
    ''' constant.
    ''' </summary>
    Public Const cPRICEUNIT As String = "Price Quatation Unit"

#End Region

#End Region

    ''' <summary>
    ''' An Int16 holds only -32768 to 32767. Checked Visual Basic arithmetic past that range throws
    ''' OverflowException instead of wrapping.
    ''' </summary>
    Private nIDNo As Int16

    ''' <summary>
    ''' Declared without bounds, so it is Nothing until a ReDim or assignment gives it elements.
    ''' </summary>
    Private nIndex() As Int16

    ''' <summary>
    ''' Starts as an empty string rather than Nothing, unlike mGrpNmDataBeingAdded below, which
    ''' stays Nothing until assigned.
    ''' </summary>
    Private mGroupName As String = ""

    Private mGrpNmDataBeingAdded As String

    ' added for window message W_CHECKKEYACTIVATION

    Private mhWnd As Integer

    ''' <summary>
    ''' Paired with m_RowHeight below. The flag starts False and the height starts at 20.
    ''' </summary>
    Private m_IsRowHightChang As Boolean = False

    Private m_RowHeight As Integer = 20

    Private m_IsFontChange As Boolean = False

    ''' <summary>
    ''' Both timestamps hold DateTime.MinValue until first assigned, so any elapsed-time comparison
    ''' before then sees a very large gap.
    ''' </summary>
    Private m_dtLastGridActionT1 As DateTime
    Private m_dtLastGridActionT2 As DateTime

    ''' <summary>
    ''' Nothing until assigned. String members called on it before then throw
    ''' NullReferenceException.
    ''' </summary>
    Private SearchStr As String

#Region "Member Control Declarations"

    Private objGroupExplore As GroupExplore


    ''' <summary>
    ''' Public and created with the form, like g_CashPremiumScrip below, so outside code can add to
    ''' either list right after construction.
    ''' </summary>
    Public g_DeriPremiumScrip As New ArrayList

    Public g_CashPremiumScrip As New ArrayList


    ''' <summary>
    ''' An unsized DataRow array, Nothing until an assignment supplies rows.
    ''' </summary>
    Private m_DR() As DataRow


#End Region

    ''' <summary>
    ''' Both row numbers start at 0 until code records a selection.
    ''' </summary>
    Private PreviousRowNo As Integer
    Private CurrentRowNo As Integer

    Private RowMoveFlage As Boolean = False

    ''' <summary>
    ''' Modifier-key flags all start False, so code reading them before any key event treats no
    ''' modifier as held.
    ''' </summary>
    Private bCtrlIsPress As Boolean = False
    Private bAltIsPress As Boolean = False
    Private bShiftIsPress As Boolean = False
    Private m_IsExtended As Boolean = False

    Private m_GroupSelect As Boolean = False
    Private m_bSearch As Boolean = False

    ''' <summary>
    ''' A 64-bit Long, public so code outside the form can read or set it directly.
    ''' </summary>
    Public m_ChartToken As Long

    ''' <summary>
    ''' These styles are Nothing until created, and applying one before that throws
    ''' NullReferenceException.
    ''' </summary>
    Private MyHeaderStyle As C1.Win.C1FlexGrid.CellStyle
    Private MyCellStyle As C1.Win.C1FlexGrid.CellStyle
    Private MyRedStyle As C1.Win.C1FlexGrid.CellStyle
    Private MyGreenStyle As C1.Win.C1FlexGrid.CellStyle
    Private MyBlackStyle As C1.Win.C1FlexGrid.CellStyle
    Private MyBlackStyle1 As C1.Win.C1FlexGrid.CellStyle

    Public m_ChartDataFill As Boolean = False

    Private m_ExtendScrip As String

    ''' <summary>
    ''' InitializeComponent must run first, because the WithEvents fields above are Nothing until it
    ''' creates the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso skips components.Dispose when disposing is False, as during finalization, or
        ' when no container was ever assigned.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in every case, after this form's own components are released, so the base form
        ' finishes the teardown.
        MyBase.Dispose(disposing)
    End Sub

End Class
