' A Windows Forms main window whose class body declares menu items, header labels, window buttons
' and a few private state fields, then builds itself in the constructor and frees its component
' container in Dispose. The fields declared WithEvents can have their events bound through Handles
' clauses in this class. The remaining private fields keep their default values (False, 0 or
' Nothing) until code assigns them.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainMDI
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Holds components that need disposing along with the form; it may stay Nothing, which is why
    ''' Dispose checks it first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    
#Region "Declaration"

#End Region

#Region " Main Menu "

    ''' <summary>
    ''' Declared WithEvents so that assigning a menu item to the field connects any handler that
    ''' names it in a Handles clause.
    ''' </summary>
    Friend WithEvents mnuIndiaEllevexWebsite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddNewScrip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuScripDetail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuApplicationDiagonosisTool As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSetControlKeys As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCustomizeTT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuResearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMarketMantra As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuResearchReports As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWeeklyWrap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBELDAVEXCalls As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuManager As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWire As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuRealTimeClientPosition As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShortClient As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClientActivation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClientMapView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuGurukul As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBAQTTest As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindows As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWinAboutUS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWinTTHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCascade As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTileVertical As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTileHorizontal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCloseAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuArrangeIcons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuContactUs As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' These two are ToolStripTextBox entries rather than menu items, so they show editable text
    ''' inside the menu strip.
    ''' </summary>
    Friend WithEvents mnuTxtTime As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents mnuSbiNo As System.Windows.Forms.ToolStripTextBox

#End Region

#Region "User Declaration"

    ''' <summary>
    ''' Header controls, also WithEvents, so their Click and other events can be handled by Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents LblWelcome As System.Windows.Forms.Label
    Friend WithEvents LblUserName As System.Windows.Forms.Label
    Friend WithEvents LblLogout As System.Windows.Forms.Label
    Friend WithEvents LblLock As System.Windows.Forms.Label
    Friend WithEvents LblChangepassword As System.Windows.Forms.Label
    Friend WithEvents lblhelp As System.Windows.Forms.Label

#End Region

#Region "New Declaration For ParentWin"

#End Region

    ''' <summary>
    ''' Inside this class the unqualified name Control refers to this Boolean field, not to the
    ''' Windows Forms Control type, so that type must be written fully qualified here.
    ''' </summary>
    Private Control As Boolean = False

    ''' <summary>
    ''' The array is Nothing until assigned, so check it before indexing.
    ''' </summary>
    Private MenuItems() As String

    Private m_bInCondition As Boolean = False
    Private objMainSetting As frmMainSetting

    Private frmMessageForm As Form

    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents BtnMin As System.Windows.Forms.Button
    Friend WithEvents BtnMax As System.Windows.Forms.Button


    ''' <summary>
    ''' Point is a structure, so this starts at (0, 0) rather than Nothing.
    ''' </summary>
    Private MdiLocation As Point

    ''' <summary>
    ''' A Dim at class level declares a private field, starting at 0.
    ''' </summary>
    Dim winPosX As Integer

    Dim CurrPosX As Integer
    Dim RightEdge As Integer

    Dim currPosY As Integer
    Dim winPosY As Integer
    Dim topEdge As Integer

    ''' <summary>
    ''' InitializeComponent runs first, so any code added after it in this constructor can rely on
    ''' what it sets up.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The debugger steps over this method by default.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose call (disposing True), not during
        ' finalization, and only if the container exists.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call always runs, so the form's own resources are released whichever path is
        ' taken.
        MyBase.Dispose(disposing)
    End Sub

End Class
