' Declares the state of the main MDI window: designer-created controls, menus, timers, dialogs and
' docking tab pages, plus private fields for window position, menu text, message lists and a few
' settings forms. No methods are defined here, so every value below keeps its type default until
' another member of MainMDI assigns it. Control fields are declared WithEvents so that event
' handlers can bind to them through Handles clauses, and plain Dim fields are private storage
' shared by all members of the class.
Imports BOBrokerWrapper.libLogging
Imports C1.Win.C1Command
Imports System.Threading
Imports TradeExpress.libCompression
Imports System.Runtime.InteropServices
Imports CefSharp.WinForms
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Web.Script.Serialization
Imports System.Data.Common
Imports TradeStationMain.Order
Imports System.Runtime.InteropServices.Marshal
Imports System.Management
Imports System.Web
Imports AppUserRights
Imports BOBrokerWrapper

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
<ComVisible(True)>
Partial Public Class MainMDI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The Windows Forms designer pattern uses this container to hold non-visual components such as
    ''' timers, tool tips and image lists, so that disposing the form can also dispose them as a
    ''' group.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes these controls reachable from any code in the same assembly, not only from this
    ''' form. WithEvents means that assigning a new instance to one of these fields detaches its
    ''' Handles-bound handlers from the old object and attaches them to the new one. Assigning
    ''' Nothing leaves the handlers attached to no object.
    ''' </summary>
    Friend WithEvents NewWindowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CascadeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TileVerticalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TileHorizontalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ArrangeIconsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' These are System.Windows.Forms timers, so each Tick event is raised on the UI thread. Tick
    ''' handlers can update labels and text boxes directly without Invoke, but a slow handler stalls
    ''' the whole window while it runs.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents lblLoginMessages As System.Windows.Forms.Label
    Friend WithEvents grbMessageBox As System.Windows.Forms.GroupBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    ''' <summary>
    ''' The open and save dialogs are kept as fields so the same instance, and whatever folder or
    ''' filter it last used, can be reused across calls.
    ''' </summary>
    Friend WithEvents OFDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents LblUserName As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' C1DockingTabPage objects are pages of a C1DockingTab, and C1CommandDock is the docking host
    ''' that C1DockingTab controls sit in. The tab-page fields that follow are therefore expected to
    ''' live inside C1DockingTab1, not directly on the form.
    ''' </summary>
    Friend WithEvents C1CommandDock1 As C1.Win.C1Command.C1CommandDock
    Friend WithEvents C1DockingTab1 As C1.Win.C1Command.C1DockingTab
    Friend WithEvents tbsysmessage As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents TbConfirmation As C1.Win.C1Command.C1DockingTabPage
    ''' <summary>
    ''' RichTextBox, unlike the plain TextBox fields near it, can hold colored and formatted runs of
    ''' text. Code that writes to it can therefore style individual lines.
    ''' </summary>
    Friend WithEvents rtxtConfirmation As System.Windows.Forms.RichTextBox
    Friend WithEvents Tbiiflequitycalls As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents txt5pcalls As System.Windows.Forms.TextBox
    Friend WithEvents Tbmarketnews As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents TbExchMessage As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents txtMarketNews As System.Windows.Forms.TextBox
    Friend WithEvents txtSys As System.Windows.Forms.RichTextBox
    Friend WithEvents TbCommodityexchmessages As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents TxtCommodityCalls As System.Windows.Forms.TextBox
    Friend WithEvents TxtCurrencyCalls As System.Windows.Forms.TextBox
    Friend WithEvents SDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents tbCurrencyExchMessage As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents rtxtCurrencyMessage As System.Windows.Forms.RichTextBox
    Friend WithEvents tbcallscurrency As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents txtMessage As System.Windows.Forms.RichTextBox
    Friend WithEvents TxtMessageComm As System.Windows.Forms.RichTextBox
    Friend WithEvents DJ As System.Windows.Forms.ImageList
    Friend WithEvents lblMinVersion As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ImageFind As System.Windows.Forms.ImageList
    Friend WithEvents CategoryImgList As System.Windows.Forms.ImageList
    Friend WithEvents pnlMenuPanel As System.Windows.Forms.Panel
    ''' <summary>
    ''' The field is typed as the project's ScripAdd control rather than a base class, so its own
    ''' public members can be called without a cast.
    ''' </summary>
    Friend WithEvents ScripAdd1 As ScripAdd
    Friend WithEvents pnlMarket As System.Windows.Forms.Panel
    Friend WithEvents pnlPermaSetings As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsdMyProfile As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btnPHelp As System.Windows.Forms.Button
    Friend WithEvents btnOthersSettings As System.Windows.Forms.Button
    Friend WithEvents btnMarketStatus As System.Windows.Forms.Button
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents lblSensexChange As System.Windows.Forms.Label
    Friend WithEvents lblNiftyChange As System.Windows.Forms.Label
    Friend WithEvents lblSensexLtp As System.Windows.Forms.Label
    Friend WithEvents lblNiftyLTP As System.Windows.Forms.Label
    Friend WithEvents lblSensexText As System.Windows.Forms.Label
    Friend WithEvents lblNIFTYText As System.Windows.Forms.Label
    Friend WithEvents imgNiftyIndicator As System.Windows.Forms.PictureBox
    Friend WithEvents imgSensexIndicator As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Only one MenuStrip is declared as a field. The ToolStrip and ToolStripDropDownButton fields
    ''' below are separate strips whose drop-down items are the ToolStripMenuItem fields listed
    ''' after each of them.
    ''' </summary>
    Friend WithEvents MenuStripMain As System.Windows.Forms.MenuStrip
    Friend WithEvents lblMenuHome As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblMenuMarket As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuIndiaEllevexWebsite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnIndicesChange As System.Windows.Forms.Button
    Friend WithEvents btnSnapQuotes As System.Windows.Forms.Button
    Friend WithEvents btnSpecialOrders As System.Windows.Forms.Button
    Friend WithEvents btnIPO As System.Windows.Forms.Button
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip4 As System.Windows.Forms.ToolStrip
    Friend WithEvents TSMAnalysis As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuMarketAnalyzer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSecurityInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip3 As System.Windows.Forms.ToolStrip
    Friend WithEvents TSMSpecialOrders As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BuyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SellToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BuyToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SellToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BasketOrderToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents TSmSnapQuote As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsmMarketDepth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnAnalysis As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Support5paisacomToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LogoutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents btnMyAccount As System.Windows.Forms.Button
    Friend WithEvents ToolStrip5 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsdSettings As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuGeneralSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBroadcastSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReconnectMNU As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuChangeBroadcast As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDownloadMasterLevel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLinksLevel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNSE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBSE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu5paisa As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRBILink As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSEBI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRiskDisclosureLink As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel24 As System.Windows.Forms.Panel
    Friend WithEvents Panel25 As System.Windows.Forms.Panel
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuDownloadLtVer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnucoverorder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnucoverBuy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnucoverSell As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOTB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOfferforSell As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnucommoditylink As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BtnSIP As System.Windows.Forms.Button
    Friend WithEvents BtnMutualFund As System.Windows.Forms.Button
    Friend WithEvents mnuSellauthorize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMargint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ServerAnalyserToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' A class-level Dim is Private and starts as False. Because this field is named Control,
    ''' inside this class an unqualified Control in an expression resolves to this Boolean rather
    ''' than to the Windows Forms Control type.
    ''' </summary>
    Dim Control As Boolean
    ''' <summary>
    ''' This string and sfsize further down are two distinct fields with independent values. Writing
    ''' one never changes the other.
    ''' </summary>
    Dim m_sfsize As String
#Region "Form Variables"
    ''' <summary>
    ''' The array is Nothing until assigned. Reading MenuItems.Length or indexing it before then
    ''' throws NullReferenceException, so any reader must run after the code that fills it.
    ''' </summary>
    Private MenuItems As String()
#End Region
#Region "Common Methods Used "
    ''' <summary>
    ''' Starts as False when the form is constructed.
    ''' </summary>
    Dim m_bInCondition As Boolean
    ''' <summary>
    ''' Holds at most one settings form instance at a time. It is Nothing until created, so callers
    ''' must test it before showing or focusing it.
    ''' </summary>
    Dim objMainSetting As frmMainSetting
#End Region
#Region "Common Methods Used "
#End Region

    ''' <summary>
    ''' Declared as the base Form type so that it can hold any form class. Members specific to a
    ''' subclass need a cast before they can be used.
    ''' </summary>
    Dim frmMessageForm As Form

    ''' <summary>
    ''' Public, so code outside this form can read or replace the customer-care window reference
    ''' directly.
    ''' </summary>
    Public objCustomerServiceUs As frmCustomerCare

#Region " Change Against Dashboard GUI   "
    ''' <summary>
    ''' These window buttons are WithEvents fields like the designer controls above, so their Click
    ''' handlers can be wired with Handles clauses.
    ''' </summary>
    Friend WithEvents BtnClose As Button
    Friend WithEvents BtnMin As Button
    Friend WithEvents BtnMax As Button

    ''' <summary>
    ''' Point is a structure, so this starts at (0, 0) rather than Nothing, and copying it copies
    ''' the coordinates.
    ''' </summary>
    Private MdiLocation As Point
    ''' <summary>
    ''' These are non-generic ArrayLists, so items are stored as Object and must be cast when they
    ''' are read back. Both are Nothing until a New ArrayList is assigned.
    ''' </summary>
    Dim _ObjWriteFindNew As ArrayList
    Dim _ObjWriteDowJonedNew As ArrayList

    ''' <summary>
    ''' These four lists are also Nothing until constructed. ArrayList is not thread-safe on its
    ''' own, so any access from more than one thread needs outside locking.
    ''' </summary>
    Dim m_SynLoc5pMarketCall As ArrayList
    Dim m_SynLoc5pCall As ArrayList
    Dim m_SynLocCommCalls As ArrayList
    Dim m_SynLocCurrCall As ArrayList

    ''' <summary>
    ''' All of these coordinates start at 0. The X values and RightEdge are separate integers from
    ''' the Y values and topEdge, so horizontal and vertical positions can be tracked independently.
    ''' </summary>
    Dim winPosX As Integer
    Dim CurrPosX As Integer
    Dim RightEdge As Integer
    Dim currPosY As Integer
    Dim winPosY As Integer
    Dim topEdge As Integer
    Dim sfsize As String

    ''' <summary>
    ''' Short holds -32768 to 32767. Assigning a wider value, for example a left edge of 40000 on a
    ''' large multi-monitor desktop, raises OverflowException under Visual Basic's default checked
    ''' conversion.
    ''' </summary>
    Private m_Left As Short ' forms left
    Private m_Top As Short ' forms top

    ''' <summary>
    ''' Nothing until assigned, which is different from an empty string. String.IsNullOrEmpty treats
    ''' both cases alike.
    ''' </summary>
    Dim mGroupName As String
    ''' <summary>
    ''' A Date field starts at Date.MinValue. Any elapsed time measured from it to Now before it is
    ''' first set comes out enormous, so interval checks should assign it before comparing against
    ''' it.
    ''' </summary>
    Dim m_PreviousTime As Date

#End Region

End Class
