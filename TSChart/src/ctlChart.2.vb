' Holds the state and public settings of a stock-chart user control built around the StockChartX1
' chart component. Callers identify a scrip and supply its intraday, three-day and historical
' chart data as byte arrays through properties, each of which stores the value in a private
' backing field. Some setters do more: loading intraday or historical data resets that view's
' interval, and historical data also clears the grouped historical list. ChartType raises
' ChartTypeChange, and NumberDivider sets the chart's ScalePrecision. Tick lists, grouped lists
' and indicator lists are fields kept alongside for the rest of the class.
Imports AxSTOCKCHARTXLib
Imports STOCKCHARTXLib

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ctlChart
    Inherits System.Windows.Forms.UserControl

    Public Event RequestForChartData As RequestForChartDataEventHandler
    Public Event ChartTypeChange As ChartTypeChangeEventHandler
    Dim ObjChartSetting As ChartSetting
    ''' <summary>
    ''' Shared, so one list serves every ctlChart instance in the process rather than one per
    ''' control.
    ''' </summary>
    Private Shared _SyncObj As System.Collections.ArrayList
    ''' <summary>
    ''' The ChartData setter resets this to 0 whenever new intraday data is supplied.
    ''' </summary>
    Private MyChartIntervalForIntraDay As Integer

    ''' <summary>
    ''' The HistoricalChart setter resets this to 1 whenever new historical data is supplied.
    ''' </summary>
    Private MyChartIntervalForHistorical As Integer
    Dim m_PeriodForHistoricalChart As Integer
    Private MainPanel As Long
    Private VolumePanel As Long
    Private lstIndicators As List(Of IndicatorDefination)
    Private ActiveIndicators As List(Of IndicatorDefination)
    Private FileGeneralTemplate As String

    Private WithEvents frmIndList As IndicatorsList
    Private frmTickList As TickList
    Private StopDeQueing As Boolean
    Private PauseDeQueing As Boolean
    ''' <summary>
    ''' A public field with no setter logic, so changing it triggers nothing by itself; it starts as
    ''' True.
    ''' </summary>
    Public LocalChartSetting As Boolean = True
    Private TstCounter As Int32

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property LocalIndicatorFilePath As String
        Get
            Return m_LocalIndicatorFilePath
        End Get
        Set(value As String)
            m_LocalIndicatorFilePath = value
        End Set
    End Property
    Private WithEvents cmiIndicator As ToolStripMenuItem

    Public Property ChartType As eChartType
        Get
            Return m_ChartType
        End Get
        Set(value As eChartType)
            m_ChartType = value
            ' Raised on every assignment, including one that repeats the current value, so
            ' handlers must tolerate being called with an unchanged type.
            RaiseEvent ChartTypeChange(m_ChartType)
        End Set
    End Property

    Public Property ScripCode As Long
        Get
            Return m_ScripCode
        End Get
        Set(value As Long)
            m_ScripCode = value
        End Set
    End Property

    Public Property ChartData As Byte()
        Get
            Return m_IntraDayChartData
        End Get
        Set(value As Byte())
            m_IntraDayChartData = value
            ' A new intraday byte array sets the interval back to 0, so any interval chosen for
            ' the old data does not carry over.
            MyChartIntervalForIntraDay = 0
        End Set
    End Property

    Public Property LastThreeDayChartData As Byte()
        Get
            Return m_LastThreeDayChart
        End Get
        Set(value As Byte())
            m_LastThreeDayChart = value
        End Set
    End Property

    Public Property HistoricalChart As Byte()
        Get
            Return m_HistoricalChartData
        End Get
        Set(value As Byte())
            m_HistoricalChartData = value
            ' New historical data sets the interval back to 1 and empties the grouped list, so
            ' groups built from the old array are not mixed with the new one.
            MyChartIntervalForHistorical = 1
            ' The list may not exist yet, so it is cleared only when already created; it is not
            ' created here.
            If DataForHistorical IsNot Nothing Then
                DataForHistorical.Clear()
            End If
        End Set
    End Property

    Public Property ScripSymbol As String
        Get
            Return m_ScripSymbol
        End Get
        Set(value As String)
            ' A Nothing value is ignored and the previous symbol is kept. Otherwise the value is
            ' trimmed, then every dot becomes a comma, so " ABC.X " is stored as "ABC,X".
            If value IsNot Nothing Then
                m_ScripSymbol = value.Trim()
                m_ScripSymbol = m_ScripSymbol.Replace(".", ",")
            End If
        End Set
    End Property

    Public Property Open As Double
        Get
            Return m_Open
        End Get
        Set(value As Double)
            m_Open = value
        End Set
    End Property

    Public Property Exchange As Char
        Get
            Return m_Exch
        End Get
        Set(value As Char)
            m_Exch = value
        End Set
    End Property

    Public Property ExchType As Char
        Get
            Return m_ExchType
        End Get
        Set(value As Char)
            m_ExchType = value
        End Set
    End Property

    Public Property NumberDivider As UInt32
        Get
            Return m_NumDivider
        End Get
        Set(value As UInt32)
            m_NumDivider = value
            ' Only a divider of exactly 100 gives 2 decimal places; any other value, including 0
            ' or 10000, gives 4. The setter reads StockChartX1, so it fails if called before that
            ' field holds a chart.
            If m_NumDivider = 100 Then
                StockChartX1.ScalePrecision = 2
            Else
                StockChartX1.ScalePrecision = 4
            End If
        End Set
    End Property

    Public Property PClose As Double
        Get
            Return m_PClose
        End Get
        Set(value As Double)
            m_PClose = value
        End Set
    End Property

    Public Property ChartDrawType As enumChartDrawType
        Get
            Return m_ChartDrawType
        End Get
        Set(value As enumChartDrawType)
            m_ChartDrawType = value
        End Set
    End Property

    Public Property ShowVolumePanel As Boolean
        Get
            Return m_ShowVolumePanel
        End Get
        Set(value As Boolean)
            m_ShowVolumePanel = value
        End Set
    End Property

    Public Property VolumePanelRemoved As Boolean
        Get
            Return m_VolumePanelRemove
        End Get
        Set(value As Boolean)
            m_VolumePanelRemove = value
        End Set
    End Property

    Private Sub ctlChart_ControlRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlRemoved

    End Sub


    Private Sub ctlChart_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

    End Sub

    ''' <summary>
    ''' Tick records, kept separate from the grouped lists below.
    ''' </summary>
    Private Data As List(Of stTickData)
    ''' <summary>
    ''' Grouped records, kept separate from the historical grouped list at DataForHistorical.
    ''' </summary>
    Private DataGr As List(Of stGroupedData)
    Private alDataReceved As List(Of stTickData)
    ''' <summary>
    ''' Cleared by the HistoricalChart setter when new historical bytes arrive.
    ''' </summary>
    Private DataForHistorical As List(Of stGroupedData)
    Private m_NewTickAddedInGroup As Boolean
    'Cosmetic Support
    Private m_Horizontalgrid As Boolean = False
    ' Object is name
    Private m_name As String
    ' ObjectType is it chart or not
    Private m_objectType As Int32
    ' Selected Series
    Private m_SelectedSeries As String
    Private m_IntraDayChartData As Byte()
    Private m_LastThreeDayChart As Byte()
    Private m_HistoricalChartData As Byte()
    Private m_ScripSymbol As String
    Private m_Open As Double
    Private m_PClose As Double
    Private m_Exch As Char
    Private m_ExchType As Char
    ''' <summary>
    ''' Defaults to 100, but a field initializer does not run the NumberDivider setter, so
    ''' ScalePrecision is not set from this default here.
    ''' </summary>
    Private m_NumDivider As UInt32 = 100
    Private m_ChartDrawType As enumChartDrawType
    Private m_ChartType As eChartType
    Private m_ShowVolumePanel As Boolean
    Private m_VolumePanelRemove As Boolean
    ''' <summary>
    ''' Declared as Int64, which is the same type as the Long exposed by ScripCode.
    ''' </summary>
    Private m_ScripCode As Int64
    Private M_StudyList As ArrayList
    Private m_LastAddIndicator As String
    Private m_IsIndicatorSave As Boolean

    ''' <summary>
    ''' The chart component is declared WithEvents, so its events can be handled with Handles
    ''' clauses. NumberDivider writes its ScalePrecision directly.
    ''' </summary>
    Friend WithEvents StockChartX1 As AxSTOCKCHARTXLib.AxStockChartX

    ''' <summary>
    ''' Declared WithEvents so that clicks on this menu item can be handled with Handles clauses.
    ''' </summary>
    Friend WithEvents DeleteIndicatorsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TickListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3Minute As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu5Minute As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOHLC As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Declared WithEvents so that its events can be handled with Handles clauses.
    ''' </summary>
    Friend WithEvents lblZoom As System.Windows.Forms.Label
    Friend WithEvents lbl1Month As System.Windows.Forms.Label
    Friend WithEvents lbl3Days As System.Windows.Forms.Label
    Friend WithEvents lbl1Day As System.Windows.Forms.Label
    Friend WithEvents lblMax As System.Windows.Forms.Label
    Friend WithEvents lbl2year As System.Windows.Forms.Label
    Friend WithEvents lbl1Year As System.Windows.Forms.Label
    Friend WithEvents lbl3Months As System.Windows.Forms.Label
    Friend WithEvents lbl5Year As System.Windows.Forms.Label
    Friend WithEvents lbl6Month As System.Windows.Forms.Label
    Friend WithEvents mnu10Minute As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu20Minute As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu30Minute As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3Days As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mnu10Days As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu5Days As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu1Month As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3Months As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu6Months As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLoadIndicator As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveIndicator As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCustomeMin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveSetting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLoadSetting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuChartColor As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A standard Windows Forms color picker, declared WithEvents so that its events can be handled
    ''' with Handles clauses.
    ''' </summary>
    Friend WithEvents CD1 As System.Windows.Forms.ColorDialog
    ''' <summary>
    ''' A pair of date pickers with lblFrom and lblTo as their labels; the From and To names suggest
    ''' a date range, but no code here reads them.
    ''' </summary>
    Friend WithEvents dtFromPeriod As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblFrom As System.Windows.Forms.Label
    Friend WithEvents dtToPeriod As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblTo As System.Windows.Forms.Label
End Class
