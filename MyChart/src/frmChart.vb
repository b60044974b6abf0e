' Declares a Windows Forms window. Its WithEvents fields hold the menu items, labels, dialogs and
' picture box, and its private fields hold the drawing state, price arrays and study lists that
' the rest of the partial class shares. The constructor runs InitializeComponent, which creates
' those controls, so the control fields are Nothing until it returns. Dispose releases the
' designer-owned component container and then hands off to the base form. Database and RecordSet
' are used unqualified, so they resolve through the imported namespaces, including TASDK.
Imports TASDK

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmChart
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit dispose, when disposing is True. The
        ' Nothing check covers a form whose container was never created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths, so the form's own handle and child controls are
        ' released even when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets the rest of the partial class attach handlers through Handles clauses.
    ''' Assigning a new object to one of these fields moves its handlers to that object.
    ''' </summary>
    Friend WithEvents ShowTicklistingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoreToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZOOMUNZOOMToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTrendLines As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuClearDrawings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuZoomPlus As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuZoomMinus As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuZoomReset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lValue As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Save As System.Windows.Forms.SaveFileDialog
    Friend WithEvents picTMP As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tsmModifyStudy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmRemoveStudy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDateCriteria As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDailyPeriods As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWeeklyPeriods As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMonthly As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuQuarterlyPerioda As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHalfYearlyperiods As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveSetting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuApplySetting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Open As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblTickInfo As System.Windows.Forms.Label

#Region "Declatation"
#Region "Chart Developer Declaration"
    'Declare controls
    Private TADb1 As New Database
    ''' <summary>
    ''' These New initializers run when the form is constructed, before the constructor body. Each
    ''' chart form therefore owns its own Database and RecordSet for its whole lifetime.
    ''' </summary>
    Private TARs1 As New RecordSet
    Public Symbol As String
    ''' <summary>
    ''' The tick list form is created once per chart form, at construction time, rather than when it
    ''' is first shown.
    ''' </summary>
    Private frmTick As New frmTickList
    Private m_DontReDraw As Boolean
    Private m_iLeft As Integer
    Private m_iTop As Integer
    Private m_bStopProcess As Boolean = False
    ' to not interrupt getting data from server
    Private m_PreviousDay As Integer
    Private m_BottumStCount As Integer
    'Variables for chart
    Public ChartType As Integer
    Private Interval As Integer = 0
    Public ChartStyle As Integer = 0
    Private High As Double = 0
    Private Low As Double = 0
    Private HighVol As Double = 0
    Private LowVol As Double = 0
    ''' <summary>
    ''' Trendlines starts as Nothing. It must be ReDim'd, or checked for Nothing, before any element
    ''' is read.
    ''' </summary>
    Private Trendlines() As sTrendLines
    Private StepVal As Long
    Private X1Tmp As Long
    Private ActiveText As String = ""
    Private TrendLine As Boolean = False
    Private ShowLines As Boolean = True
    Private Best5Offers As Best5Offer
    Private Best5Bids As Best5Bid
    ''' <summary>
    ''' Dim at class level declares a Private field, so each form instance gets its own pair of
    ''' fonts.
    ''' </summary>
    Dim chartFont As New System.Drawing.Font("Arial", 8, FontStyle.Bold)
    Dim chartFont1 As New System.Drawing.Font("Arial", 9, FontStyle.Regular)
    Private ShowVolume As Boolean = False
    Private ShowTickList As Boolean = False
    Private RedrawAlready As Boolean = False
    Private m_OpenRate As Single = 0
    Private UpdateChart As Boolean = True
    Private ShowHGrid As Boolean = False
    Private ShowVGrid As Boolean = False
    Private ShowCrossHair As Boolean = False
    Private ShowBidOffer As Boolean = False
    Private ShowStudy As Boolean = False

    Private StartX As Single

    Private StartY As Single
    Private StartY1 As Single
    Private EndX As Single
    Private EndY As Single
    Private EndY1 As Single
    Private EndYV As Single
    Private DrawYWidth As Single
    Private DrawYWidthStudy As Single
    Private DrawXWidth As Single
    Private DrawYWidthV As Single
    Private OriginY As Single
    Private dDisplayLow As Double

#End Region

    ''' <summary>
    ''' EODList and IntradayList are Public arrays that stay Nothing until some code assigns them.
    ''' Other code can fill them directly.
    ''' </summary>
    Public EODList() As EOD   'Structure that stores historical data
    Private FinalEODList() As EOD  'Remanied EOD data
    Public IntradayList() As Intraday
    ''' <summary>
    ''' This starts at 1 rather than at the array's default lower bound of 0.
    ''' </summary>
    Private DataStartRec As Integer = 1   ' only for tick charts
    Private ZoomInfo As String = ""
    Private mATP As Single = 0.0
    Private mPClose As Single = 0.0
    Public ScripToken As Long = 0
    ''' <summary>
    ''' ArrayList stores items as Object, so anything read back from these lists needs a cast to its
    ''' real type.
    ''' </summary>
    Private m_DisplayStudy As New ArrayList
    Private StudyName As New ArrayList
    Private MyStudyVal As New ArrayList
    Private MyStudy As modSettings.StudyValues
    Private tmpDataArray() As Double
    Private tmpDataArray1() As Double


#End Region

    ''' <summary>
    ''' InitializeComponent must stay the first call here. Any setup added later belongs after it,
    ''' because the control fields are not yet created before it runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
