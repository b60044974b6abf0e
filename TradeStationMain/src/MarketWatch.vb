' Declares the controls and form-level state of a Windows Forms window whose class is split across
' partial declarations; the attributes mark it as designer-generated and make it visible to COM.
' The controls are WithEvents fields, so handlers in other parts of the class can bind to their
' events through Handles clauses. The other fields hold grid cell styles, row and key-press
' tracking, timestamps and group names for the class's methods to share, and each starts at its
' type's default value.
Imports System.Threading
Imports System.Data.SqlClient
Imports System.Web.Script.Serialization
Imports System.Timers

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.Runtime.InteropServices.ComVisible(True)> _
Partial Public Class MarketWatch
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend lets other code in the same assembly reach each control directly, and WithEvents lets
    ''' Handles clauses attach to its events.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lblLargeView As System.Windows.Forms.Label
    Friend WithEvents lblWaitSine As System.Windows.Forms.Label
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents pctExpend As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents lbldetail As System.Windows.Forms.Label
    Friend WithEvents mnuBuySM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSellSM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuUpdateInExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PicAddScrip As System.Windows.Forms.PictureBox
    Friend WithEvents PicOptionCalc As System.Windows.Forms.PictureBox
    Friend WithEvents PicExcel As System.Windows.Forms.PictureBox
    Friend WithEvents PicChart As System.Windows.Forms.PictureBox
    Friend WithEvents PicMarketDepth As System.Windows.Forms.PictureBox
    Friend WithEvents PicAddMktWatch As System.Windows.Forms.PictureBox
    Friend WithEvents PicLoadGroup As System.Windows.Forms.PictureBox
    Friend WithEvents PicSave As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents DJ As System.Windows.Forms.ImageList
    Friend WithEvents FindImages As System.Windows.Forms.ImageList
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents tltView As System.Windows.Forms.ToolTip
    Friend WithEvents PHMap As System.Windows.Forms.PictureBox
    Friend WithEvents ImageList5 As System.Windows.Forms.ImageList
    Friend WithEvents mnuCombinedSnapWindow As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' These six use the bare type name; no Imports in this file covers System.Windows.Forms, so
    ''' the name resolves through a project-level import.
    ''' </summary>
    Friend WithEvents mnucover As ToolStripMenuItem
    Friend WithEvents mnucoverbuy As ToolStripMenuItem
    Friend WithEvents mnucoversell As ToolStripMenuItem
    Friend WithEvents mnufittoheader As ToolStripMenuItem
    Friend WithEvents mnuFittosize As ToolStripMenuItem
    Friend WithEvents mnuticklistnew As ToolStripMenuItem

    ''' <summary>
    ''' Dim at class level makes these fields Private; the numeric ones start at zero.
    ''' </summary>
    Dim ViewTop As Integer
    Dim SplitterCurrentLoc As Integer
    Dim oMyColor As Color
    ''' <summary>
    ''' These Public Booleans start False and can be set from outside the form.
    ''' </summary>
    Public rowEven As Boolean
    Public rowOdd As Boolean
    Public singleUpdate As Boolean
    ''' <summary>
    ''' One statement declares both Integer fields, and each starts at zero.
    ''' </summary>
    Private iRowMove1, iRowMove2 As Integer
    'did this for removing Duplicacy
    ''' <summary>
    ''' Short again: counting past 32767 throws OverflowException under the default checks, so the
    ''' counter's range is capped there.
    ''' </summary>
    Dim nIDNo As Short
    ''' <summary>
    ''' Declared without bounds, the array is Nothing until ReDim or assignment, so indexing it
    ''' before then throws NullReferenceException.
    ''' </summary>
    Dim nIndex() As Short
    Dim mGroupName As String
    Dim mGrpNmDataBeingAdded As String
    Dim mhWnd As Integer
    Dim m_IsRowHightChang As Boolean
    Dim m_RowHeight As Integer
    Dim m_IsFontChange As Boolean
    ''' <summary>
    ''' An unset Date field holds Date.MinValue, so an elapsed-time check against it sees a very
    ''' large gap before the first assignment.
    ''' </summary>
    Dim m_dtLastGridActionT1 As Date
    Dim m_dtLastGridActionT2 As Date
    Dim m_dtLastScripUpdate As Date
    Dim SearchStr As String
    ''' <summary>
    ''' Each CellStyle reference is Nothing until it is assigned, so using one before it is created
    ''' throws.
    ''' </summary>
    Dim MyHeaderStyle As C1.Win.C1FlexGrid.CellStyle
    Dim MyCellStyle As C1.Win.C1FlexGrid.CellStyle
    Dim MyRedStyle As C1.Win.C1FlexGrid.CellStyle
    Dim MyGreenStyle As C1.Win.C1FlexGrid.CellStyle
    Dim MyBlackStyle As C1.Win.C1FlexGrid.CellStyle
    Dim MyBlackStyle1 As C1.Win.C1FlexGrid.CellStyle
    ''' <summary>
    ''' Like nIndex, this Public array is Nothing until it is assigned, and code outside the form
    ''' can replace it.
    ''' </summary>
    Public m_DR() As DataRow
    Dim PreviousRowNo As Integer
    Dim CurrentRowNo As Integer
    Dim RowMoveFlage As Boolean
    Dim bCtrlIsPress As Boolean
    Dim bAltIsPress As Boolean
    Dim bShiftIsPress As Boolean
    Dim m_IsExtended As Boolean
    Dim p_bExtend As Boolean
    ''' <summary>
    ''' Short caps this stored height at 32767.
    ''' </summary>
    Dim h_PreviousHeight As Short
    Dim m_GroupSelect As Boolean
    Dim m_bSearch As Boolean
    Public m_ChartDataFill As Boolean
    Private m_ExtendScrip As String

End Class
