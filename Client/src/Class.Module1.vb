' Window layout and grid appearance settings are kept in serializable setting classes, and
' comparers sort ListView rows as text, decimals or dates with footer rows pinned below the data.
' MarketWatchWindow stores a market watch window: CraeteMyObject takes its group name, geometry,
' grid setting and comma-separated token list. SetMaketWatch later applies these to a fresh
' MarketWatch and rebuilds the grid through PopulateGrid. PopulateGrid fills each row from
' Client.g_DSScripMaster and the cached broadcast rates in Client.alBCastScripCodes and
' Client.alBCastdata, keeping MarketWatch.m_ScripCodes1 matched to the grid rows. The remaining
' classes are plain holders for exchange status flags, index values and order confirmation times.
Imports System.IO.IOException
Imports System.Drawing.Color
Imports System.Web.HttpServerUtility
Imports System.Data
Imports System.Data.SqlClient
Imports Surveillance
Imports AppUserRights
Imports System.Management
Imports System.ComponentModel
Imports System.Security.Cryptography
Imports CUI_Prototype_2
Imports TTCHART
Imports System.Data.OleDb
Imports BaseClass.Custom

#Region "List View Sorting"
''' <summary>
''' Orders ListView items by the text of one column, with tagged footer rows kept after the data
''' rows.
''' </summary>
Public Class ListViewItemComparer
    Implements IComparer
    Private col As Integer
    Private order As Windows.Forms.SortOrder
    ''' <summary>
    ''' With no arguments it sorts column 0 ascending.
    ''' </summary>
    Public Sub New()
        col = 0
        order = Windows.Forms.SortOrder.Ascending
    End Sub

    Public Sub New(ByVal column As Integer, ByVal order As Windows.Forms.SortOrder)
        col = column
        Me.order = order
    End Sub

    ''' <summary>
    ''' Both arguments must be ListViewItems, and the item must have a subitem at the chosen column.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim returnVal As Integer = -1
        ' Footer rows, tagged with their place (frmIntegratedNet's separator 1, totals 2), stay below
        ' the untagged data rows and in that order, whichever way the column sorts.
        If Not Equals(CType(x, ListViewItem).Tag, CType(y, ListViewItem).Tag) Then Return Val(CType(x, ListViewItem).Tag & "").CompareTo(Val(CType(y, ListViewItem).Tag & ""))
        ' String.Compare orders the text as words, not numbers, so "10" sorts before "9";
        ' ListViewNumericSort handles numeric columns.
        returnVal = [String].Compare(CType(x, ListViewItem).SubItems(col).Text, CType(y, ListViewItem).SubItems(col).Text)
        ' Only Descending flips the result; Ascending and None both keep ascending order.
        If (order = Windows.Forms.SortOrder.Descending) Then
            returnVal *= -1
        End If
        Return returnVal
    End Function
End Class

''' <summary>
''' Orders ListView items by the decimal value of one column's text.
''' </summary>
Public Class ListViewNumericSort
    Implements System.Collections.IComparer
    Private mSortColumn As Integer
    Private mSortOrder As System.Windows.Forms.SortOrder

    Public Sub New(ByVal sortColumn As Integer, ByVal sortOrder As System.Windows.Forms.SortOrder)
        mSortColumn = sortColumn
        mSortOrder = sortOrder
    End Sub

    ''' <summary>
    ''' Each compared cell's text must convert with CDec, or the cast throws and the sort stops.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
     Implements System.Collections.IComparer.Compare
        ' Cast the objects to be compared to ListViewItem objects
        Dim itemX As ListViewItem
        itemX = CType(x, ListViewItem)
        Dim itemY As ListViewItem
        itemY = CType(y, ListViewItem)

        Dim result As Integer
        ' Column 0 reads the item's own Text, which is the text of its first subitem.
        If (mSortColumn = 0) Then
            ' Compare the two items
            result = [Decimal].Compare(CDec(itemX.Text), CDec(itemY.Text))
        Else
            ' Compare the two items
            result = [Decimal].Compare(CDec(itemX.SubItems(mSortColumn).Text), CDec(itemY.SubItems(mSortColumn).Text))
        End If

        ' Subtracting from 0 reverses the order, so Decimal.Compare's -1 becomes 1.
        If (mSortOrder = SortOrder.Descending) Then
            result = 0 - result
        End If

        Return result
    End Function
End Class
''' <summary>
''' Orders ListView items by the date in one column's text, parsed with CDate. The text must parse
''' as a date or the cast throws.
''' </summary>
Public Class ListViewDateSort
    Implements System.Collections.IComparer
    Private mSortColumn As Integer
    Private mSortOrder As System.Windows.Forms.SortOrder

    Public Sub New(ByVal sortColumn As Integer, ByVal sortOrder As System.Windows.Forms.SortOrder)
        mSortColumn = sortColumn
        mSortOrder = sortOrder
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
     Implements System.Collections.IComparer.Compare
        ' Cast the objects to be compared to ListViewItem objects
        Dim itemX As ListViewItem
        itemX = CType(x, ListViewItem)
        Dim itemY As ListViewItem
        itemY = CType(y, ListViewItem)

        Dim result As Integer
        ' Column 0 reads the item's Text; other columns read the numbered subitem.
        If (mSortColumn = 0) Then
            ' Compare the two items
            result = Date.Compare(CDate(itemX.Text), CDate(itemY.Text))
        Else
            ' Compare the two items
            result = Date.Compare(CDate(itemX.SubItems(mSortColumn).Text), CDate(itemY.SubItems(mSortColumn).Text))
        End If

        ' For Descending the sign is flipped, which puts later dates first.
        If (mSortOrder = SortOrder.Descending) Then
            result = 0 - result
        End If

        Return result
    End Function
End Class

#End Region

#Region "Client Setting Classes"
''' <summary>
''' Grid look and column layout of one client's market watch group. The runtime can serialize it
''' because of the Serializable attribute.
''' </summary>
<Serializable()> Public Class CMWGridSetting
    Public ClientCode As String
    Public GroupName As String
    Public ColumnName As String
    Public ColHeader As Boolean
    Public RowHeader As Boolean
    Public ColLine As Boolean
    Public RowLine As Boolean
    Public RowSelect As Boolean
    Public RowResize As Boolean
    Public ColumnResize As Boolean
    Public HeaderFont As Font
    Public GridFont As Font
    Public HeaderBColor As Color
    Public HeaderFColor As Color
    Public GridBColor As Color
    ''' <summary>
    ''' Black comes from the System.Drawing.Color import; the other colours start at Color's default
    ''' value.
    ''' </summary>
    Public GridAlterColor As Color = Black
    Public GridFcolor As Color
    Public Col As String
    Public ColWidth As String
End Class
''' <summary>
''' RowStatus and RowColor are parallel arrays that start empty, not Nothing.
''' </summary>
<Serializable()> Public Class OrdReportColorSetting
    Public RowStatus() As String = New String() {}
    Public RowColor() As Color = New Color() {}
End Class
<Serializable()> Public Class ReportWinSetting
    Public ClientCode As String
    Public ReportWin As Client.ReportWinType
    Public ColumnName As String
    Public ColumnValues As String
End Class
''' <summary>
''' ArrLitOfWindow is created empty along with each instance, so callers can add to it at once.
''' </summary>
<Serializable()> Public Class SaveAllOtherWindow
    Public ClientCode As String
    Public ArrLitOfWindow As New ArrayList
End Class

<Serializable()> Public Class OpenMWWindowSetting
    Public ClientCode As String
    Public GroupName As String
    Public Left As Long
    Public Top As Long
    Public Height As Long
    Public Width As Long
End Class
''' <summary>
''' Groups one client's general settings and market watch defaults for saving as one object.
''' </summary>
<Serializable()> Public Class SaveGeneralSetting
    Public ClientCode As String
    Public GenPublicsetting As GeneralPublicSetting
    Public GenMWSetting As GeneralMarketWatchSetting
End Class
''' <summary>
''' Defaults apply whenever a new instance is made, so any setting not yet saved starts with these
''' values.
''' </summary>
<Serializable()> Public Class GeneralPublicSetting
    Public WindowType As OrderWindowType = OrderWindowType.Odin
    Public UpPriceColor As Color
    Public DownPriceColor As Color
    Public TerminalLockTime As Short
    Public MsgFlag As Boolean = False
    Public ListOfConfirmationMess As New ArrayList
    Public ReportType As ReportWindowType = ReportWindowType.TT5
    Public BulkUploadTime As Integer = 300
    ''' <summary>
    ''' The three font fields are declared without As and so are typed Object, each holding a new
    ''' bold Arial 9 point Font.
    ''' </summary>
    Public IndiceFont = New Font("Arial", 9, FontStyle.Bold, GraphicsUnit.Point)
    Public OrdRepColorSetting As New OrdReportColorSetting
    Public OrdReportFont = New Font("Arial", 9, FontStyle.Bold, GraphicsUnit.Point)
    Public MessageWinFont = New Font("Arial", 9, FontStyle.Bold, GraphicsUnit.Point)
    Public OrdReqColorSetting As Boolean = True
    Public NotDisplayOtherConfirmation As Boolean = False
    Public DisPreviousClient As Boolean = False
    Public FormatedColumnOfReport As Boolean = False
    Public MarketDepthOnTop As Boolean = False
    Public IntraDayChartOnTop As Boolean = False
    Public PreIntraChartOnTop As Boolean = False
    Public HistoryChartOnTop As Boolean = False
    Public SoundOnTradeConfirmation As Boolean = False
    Public BellOnMarketStatusChange As Boolean = False
End Class

''' <summary>
''' Default market watch grid look; charts and market depth open on double click unless changed.
''' </summary>
<Serializable()> Public Class GeneralMarketWatchSetting
    Public ColumnName As String
    Public HeaderFont As Font
    Public HeaderBColor As Color
    Public HeaderFColor As Color
    Public GridFont As Font
    Public GridBColor As Color
    Public GridAlterColor As Color = Black
    Public GridFcolor As Color
    Public ColVisible As String
    Public ColWidth As String
    Public OptionForChartOpen As OpenWindowOption = OpenWindowOption.DoubleClick
    Public OptionForMarketDepthOpen As OpenWindowOption = OpenWindowOption.DoubleClick
    Public SelectedRowColor As Color = Blue
End Class
#End Region
#Region "Mcx And Ncdex Market Status Classes"
''' <summary>
''' Each flag starts False and is only set by code that sets it.
''' </summary>
Public Class MCX_Market_Status
    Public NormalMarket As Boolean = False
    Public SpecialMarket As Boolean = False
    Public PostCloseMarket As Boolean = False
    Public AuctionBuyInMarket As Boolean = False
    Public AuctionSellInMarket As Boolean = False
    Public TradingBuyInMarket As Boolean = False
    Public TradingSellInMarket As Boolean = False
End Class
Public Class NCDEX_Market_Status
    Public NormalMarket As Boolean = False
    Public SpecialMarket As Boolean = False
End Class
#End Region

#Region "Market Watch Setting Classes"
''' <summary>
''' Col is declared without a type and so holds any Object.
''' </summary>
<Serializable()> Public Class MWPublicSetting
    Public ClientCode As String
    Public Col

End Class
''' <summary>
''' Plain holder for one index's values; Change and PChange are stored as given, not computed here.
''' </summary>
Public Class IndicesData
    Public ClosingIndex As Double
    Public IndicesID As Integer
    Public IndexValue As Double
    Public NoOfDownMove As Long
    Public NoOfUpMove As Long
    Public tTime As DateTime
    Public Change As Double
    Public PChange As Double
End Class

''' <summary>
''' Serializable position and size of a window other than a market watch, with the token it shows
''' and whether it should reopen.
''' </summary>
<Serializable()> Public Class OtherWindowPosition
    Private iTokenNo As Integer
    Private sFormName As String
    Private iHeight As Integer
    Private iWidth As Integer
    Private iTop As Integer
    Private iLeft As Integer
    Private iOther As Integer
    Private bShouldOpen As Boolean

    ''' <summary>
    ''' ToeknNo is the public name for iTokenNo; code that reads or writes it must use this
    ''' spelling.
    ''' </summary>
    Public Property ToeknNo() As Integer
        Get
            Return iTokenNo
        End Get
        Set(ByVal Value As Integer)
            iTokenNo = Value
        End Set
    End Property
    Public Property FormName() As String
        Get
            Return sFormName
        End Get
        Set(ByVal Value As String)
            sFormName = Value
        End Set
    End Property
    Public Property Height() As Integer
        Get
            Return iHeight
        End Get
        Set(ByVal Value As Integer)
            iHeight = Value
        End Set
    End Property
    Public Property Width() As Integer
        Get
            Return iWidth
        End Get
        Set(ByVal Value As Integer)
            iWidth = Value
        End Set
    End Property
    Public Property Left() As Integer
        Get
            Return iLeft
        End Get
        Set(ByVal Value As Integer)
            iLeft = Value
        End Set
    End Property
    Public Property Top() As Integer
        Get
            Return iTop
        End Get
        Set(ByVal Value As Integer)
            iTop = Value
        End Set
    End Property
    Public Property Other() As Integer
        Get
            Return iOther
        End Get
        Set(ByVal Value As Integer)
            iOther = Value
        End Set
    End Property
    Public Property ShouldOpen() As Boolean
        Get
            Return bShouldOpen
        End Get
        Set(ByVal Value As Boolean)
            bShouldOpen = Value
        End Set
    End Property
End Class
''' <summary>
''' Snapshot of one market watch window. CraeteMyObject fills it from a live window, and
''' SetMaketWatch applies it to a new one.
''' </summary>
<Serializable()> Public Class MarketWatchWindow
    Private sClientCode As String
    Private sWindowName As String
    Private sScripCode As String
    Private lLeft As Long
    Private lTop As Long
    Private lHeight As Long
    Private lWidth As Long
    Private objGridSetting As CMWGridSetting

    Public Property ClientCode() As String
        Get
            Return sClientCode
        End Get
        Set(ByVal value As String)
            sClientCode = value
        End Set
    End Property
    Public Property WindowName() As String
        Get
            Return sWindowName
        End Get
        Set(ByVal value As String)
            sWindowName = value
        End Set
    End Property
    ''' <summary>
    ''' Reads Client.g_OrderRequestCode, so the saved client is whoever is logged in at the time of
    ''' saving. Any exception is logged and the snapshot keeps whatever fields were set before the
    ''' failure.
    ''' </summary>
    Public Sub CraeteMyObject(ByVal MarketWatch As MarketWatch)
        Try
            Me.sClientCode = Client.g_OrderRequestCode
            Me.sWindowName = MarketWatch.GroupName
            Me.lLeft = MarketWatch.Left
            Me.lTop = MarketWatch.Top
            ' A watch with its pane out is saved at its height without the pane's 314 pixels, which
            ' the reopen adds again when PopulateGrid opens the pane.
            Me.lHeight = MarketWatch.Height - If(MarketWatch.IsExtended, 314, 0)
            Me.lWidth = MarketWatch.Width
            ' The empty argument is passed straight to GetMyGridSetting.
            Me.objGridSetting = MarketWatch.GetMyGridSetting("")
            ' Tokens go last; if building them fails, ScripCodes logs the error and gives "".
            sScripCode = ScripCodes(MarketWatch)
        Catch ex As Exception
            Client.ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the token list in grid row order: tokens 500, empty and 22 give "500,-1,22". A grid
    ''' with no data rows gives "".
    ''' </summary>
    Private Function ScripCodes(ByVal MarketWatch As MarketWatch) As String
        Try
            Dim iCount As Short
            Dim sScrips As String = ""
            ' Row 0 is the header row, so data rows run from 1 to Rows.Count - 1.
            For iCount = 1 To MarketWatch.Grid.Rows.Count - 1
                Dim oTokenNo As Object = MarketWatch.Grid.Rows(iCount).Item("Token")
                ' A row with no token keeps its place as -1, so PopulateGrid can put an empty row
                ' back there.
                If oTokenNo Is Nothing Then
                    sScrips += -1 & ","
                Else
                    sScrips += MarketWatch.Grid.Rows(iCount).Item("Token") & ","
                End If
            Next
            ' Cuts the trailing comma, so "5," becomes "5".
            If (sScrips.Length > 1) Then
                sScrips = sScrips.Substring(0, sScrips.Length - 1)
            End If
            Return sScrips
        Catch ex As Exception
            Client.ErrorLog(ex.StackTrace, ex.ToString)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Geometry goes on first, then the columns, then the rows. Settings must be loaded before
    ''' PopulateGrid, because PopulateGrid writes cells by column name.
    ''' </summary>
    Public Sub SetMaketWatch(ByRef MarketWatch As MarketWatch)
        Try
            With MarketWatch
                .GroupName = Me.sWindowName
                .Left = Me.lLeft
                .Top = Me.lTop
                .Width = Me.lWidth
                .Height = Me.lHeight
                ' Lets the window process its pending messages after the move and resize, before
                ' the grid is built.
                Application.DoEvents()
                'Fill Grid

                Call Client.CheckNewColumns(objGridSetting)
                ' Client.CheckNewColumns runs on objGridSetting just before InitGrid builds the
                ' grid from that same setting.
                .InitGrid(objGridSetting)

                .LoadSetting(objGridSetting)

                ' Any exception on the way is logged and the rest of the restore is skipped.
                PopulateGrid(MarketWatch)
            End With
        Catch ex As Exception
            Client.ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds rows from sScripCode. Found tokens keep their saved positions, -1 placeholders stay
    ''' as empty rows, and tokens missing from the scrip master are dropped.
    ''' </summary>
    Private Sub PopulateGrid(ByRef MarketWatch As MarketWatch)
        Dim scrips As New ArrayList
        Dim AddScrips As New ArrayList
        Dim iIndex As Integer = 0
        Dim ProcessRowindx As New ArrayList
        Dim Addindex As New ArrayList
        Dim RowIndex = -1, ScripCodeInded = -1
        Dim iNewadded As Integer = 0
        Try
            ' With no saved tokens the grid keeps its current rows and only the title is set.
            If (Trim(sScripCode) = "") Then
                MarketWatch.Text = "Market Watch :: " & sWindowName & " :: [" & MarketWatch.Grid.Rows.Count - 1 & " Scrips]"
                Exit Sub
            End If
            'Create Where condition fro query
            Dim sWhereScripCodes As String = "ScripCode IN (" & sScripCode & ")"

            ' Placeholders are found first. For "500,-1,22", scrips is {"500","-1","22"}, Addindex
            ' holds grid row 2 and iNewadded is 1.
            scrips.AddRange(Split(sScripCode, ","))
            ' Addindex stores list position + 1 because grid row 0 is the header.
            iIndex = scrips.IndexOf("-1", 0)
            While (iIndex >= 0)
                iNewadded = iNewadded + 1
                Addindex.Add(iIndex + 1)
                iIndex = scrips.IndexOf("-1", iIndex + 1)
            End While
            ' The IN filter with -1 in it just matches no master row for the placeholders.
            Dim drScrips As DataRow() = Client.GetDataRow(Client.g_DSScripMaster, sWhereScripCodes)

            Application.DoEvents()
            ' Sizes the grid for the header, each master row found and each placeholder: two found
            ' and one placeholder give 1 + 2 + 1 = 4 rows.
            MarketWatch.Grid.Rows.Count = drScrips.GetUpperBound(0) + 2 + iNewadded
            ' This is the same ArrayList as scrips, so the removals below change both.
            MarketWatch.m_ScripCodes1 = scrips
            ' Master rows may come back in any order, so each one finds its saved position by its
            ' code.
            For iRowCt As Integer = 0 To drScrips.GetUpperBound(0)
                Dim bRate As New Client.BcastData

                ' The code goes through CInt and CStr to match the text entries that Split
                ' produced.
                RowIndex = scrips.IndexOf(CStr(CInt(drScrips(iRowCt)("ScripCode"))))
                If RowIndex >= 0 Then
                    ' If unfound tokens shrank the grid, a scrip whose saved row is past the end
                    ' is queued in AddScrips and appended after the cleanup.
                    If (RowIndex + 1) >= (MarketWatch.Grid.Rows.Count) Then
                        AddScrips.Add(iRowCt)
                        Continue For
                    Else
                        ProcessRowindx.Add(RowIndex + 1)
                        ' Cached rates are keyed by ScripCode, Exch and ExchType joined as one
                        ' string, and the index of the match is used in the parallel
                        ' Client.alBCastdata. With no match, bRate stays a new BcastData.
                        ScripCodeInded = Client.alBCastScripCodes.IndexOf(drScrips(iRowCt)("ScripCode") & drScrips(iRowCt)("Exch") & drScrips(iRowCt)("ExchType"))
                        If ScripCodeInded >= 0 Then
                            bRate = Client.alBCastdata.Item(ScripCodeInded)
                        End If
                        With MarketWatch.Grid.Rows(RowIndex + 1)
                            .Item("Token") = CLng(drScrips(iRowCt)("ScripCode"))
                            .Item("Instrument Name") = Trim(drScrips(iRowCt)("Instrument"))

                            'Check
                            If drScrips(iRowCt)("Exch") = "M" And drScrips(iRowCt)("Expiry") = -315532800 Then
                                ' For exchange M with this expiry value, the symbol is the first
                                ' word of Name and the Expiry cell is left as it is.
                                .Item("Symbol") = Split(Trim(drScrips(iRowCt)("Name")), " ")(0)
                            Else
                                .Item("Symbol") = Trim(drScrips(iRowCt)("Name"))
                                ' Segment D and exchange M rows show an expiry formatted as
                                ' ddMMMyyyy; other rows get an empty Expiry.
                                If drScrips(iRowCt)("ExchType") = "D" Or drScrips(iRowCt)("Exch") = "M" Then
                                    .Item("Expiry") = Format(Functions.MyFunc.SecondsFrom1980ToDt(CUInt(drScrips(iRowCt)("expiry"))), "ddMMMyyyy")
                                Else
                                    .Item("Expiry") = ""
                                End If
                            End If
                            .Item("Scrip Name") = Trim(drScrips(iRowCt)("FullName"))
                            .Item("Category") = drScrips(iRowCt)("WireCat")
                            .Item("Exch") = drScrips(iRowCt)("Exch")
                            .Item("Exch Type") = drScrips(iRowCt)("ExchType")
                            .Item("Series") = drScrips(iRowCt)("Series")
                            .Item("Lot Size") = CInt(drScrips(iRowCt)("mktlot"))

                            .Item("PClose") = bRate.Close
                            .Item("Last Rate") = bRate.LastRate
                            .Item("Open Interest") = 0
                            .Item("Last Qty") = bRate.LastQty
                            .Item("Time") = ""
                            .Item("Total Qty") = bRate.TotalQty
                            .Item("WAvgRt") = bRate.AvgRate
                            .Item("Open") = bRate.Open
                            .Item("High") = bRate.High
                            .Item("Low") = bRate.Low
                            .Item("Bid Rate") = bRate.BidRate
                            .Item("Bid Qty") = bRate.BidQty
                            .Item("Offer Rate") = bRate.OffRate
                            .Item("Offer Qty") = bRate.OffQty
                            .Item("Total Bid Qty") = bRate.TotalBidQty
                            .Item("Total Off Qty") = bRate.TotalOffQty
                            .Item("%Premium") = 0
                            ' Percent change uses the previous close: close 200 and last rate 210
                            ' give (210 - 200) / 200 * 100 = 5. A close of 0 gives 0, which avoids
                            ' dividing by zero.
                            If (bRate.Close > 0) Then
                                Dim dLastrate As Double = bRate.LastRate - bRate.Close
                                .Item("%Chg") = dLastrate / bRate.Close * 100
                            Else
                                .Item("%Chg") = 0.0
                            End If
                            .Item("Value") = 0.0
                            .Item("High Open Interest") = 0
                            .Item("Low Open Interest") = 0
                            .Item("Price Quatation Unit") = Trim(drScrips(iRowCt)("Units"))
                        End With
                    End If
                End If
            Next

            ' Filled row numbers are kept in ascending order.
            ProcessRowindx.Sort()
            'Remove Scrips 
            RowIndex = 0
            ' Walks bottom up so that removing a row never shifts a row still to be checked.
            For iRow As Integer = MarketWatch.Grid.Rows.Count - 1 To 1 Step -1
                ' A row is kept only if a scrip filled it or a -1 placeholder owns it.
                If ProcessRowindx.IndexOf(iRow) < 0 AndAlso Addindex.IndexOf(iRow) < 0 Then
                    MarketWatch.Grid.Rows.Remove(iRow)
                    ' Entry iRow - 1 in m_ScripCodes1 belongs to grid row iRow. For "500,999,22"
                    ' with 999 not in the master, row 2 goes and the list becomes {"500","22"};
                    ' the trim below leaves {"500"}, and 22 is appended next.
                    MarketWatch.m_ScripCodes1.RemoveAt(iRow - 1)
                End If
            Next
            ' Codes past the grid's end were not found or are appended below with their rows.
            If MarketWatch.m_ScripCodes1.Count >= MarketWatch.Grid.Rows.Count Then MarketWatch.m_ScripCodes1.RemoveRange(MarketWatch.Grid.Rows.Count - 1, MarketWatch.m_ScripCodes1.Count - MarketWatch.Grid.Rows.Count + 1)


            'Add new Scrips 
            For i As Integer = 0 To AddScrips.Count - 1
                ' Appended rows are filled the same way as above, with a new grid row and a new
                ' m_ScripCodes1 entry added together so the two stay in step.
                Dim bRate As New Client.BcastData
                MarketWatch.Grid.Rows.Add()
                MarketWatch.m_ScripCodes1.Add(CStr(CLng(drScrips(CInt(AddScrips(i)))("ScripCode"))))


                ' Same key as above; with no cached rate, the cells get the values of a new
                ' BcastData.
                ScripCodeInded = Client.alBCastScripCodes.IndexOf(drScrips(CInt(AddScrips(i)))("ScripCode") & drScrips(CInt(AddScrips(i)))("Exch") & drScrips(CInt(AddScrips(i)))("ExchType"))
                If ScripCodeInded >= 0 Then
                    bRate = Client.alBCastdata.Item(ScripCodeInded)
                End If

                With MarketWatch.Grid.Rows(MarketWatch.Grid.Rows.Count - 1)
                    .Item("Token") = CLng(drScrips(CInt(AddScrips(i)))("ScripCode"))
                    .Item("Instrument Name") = Trim(drScrips(CInt(AddScrips(i)))("Instrument"))

                    'Check
                    If drScrips(CInt(AddScrips(i)))("Exch") = "M" And drScrips(CInt(AddScrips(i)))("Expiry") = -315532800 Then
                        .Item("Symbol") = Split(Trim(drScrips(CInt(AddScrips(i)))("Name")), " ")(0)
                    Else
                        .Item("Symbol") = Trim(drScrips(CInt(AddScrips(i)))("Name"))
                        If drScrips(CInt(AddScrips(i)))("ExchType") = "D" Or drScrips(CInt(AddScrips(i)))("Exch") = "M" Then
                            .Item("Expiry") = Format(Functions.MyFunc.SecondsFrom1980ToDt(CUInt(drScrips(CInt(AddScrips(i)))("expiry"))), "ddMMMyyyy")
                        Else
                            .Item("Expiry") = ""
                        End If
                    End If


                    .Item("Scrip Name") = Trim(drScrips(CInt(AddScrips(i)))("FullName"))
                    .Item("Category") = drScrips(CInt(AddScrips(i)))("WireCat")
                    .Item("Exch") = drScrips(CInt(AddScrips(i)))("Exch")
                    .Item("Exch Type") = drScrips(CInt(AddScrips(i)))("ExchType")
                    .Item("Series") = drScrips(CInt(AddScrips(i)))("Series")
                    .Item("Lot Size") = CInt(drScrips(CInt(AddScrips(i)))("mktlot"))


                    .Item("PClose") = bRate.Close
                    .Item("Last Rate") = bRate.LastRate
                    .Item("Open Interest") = 0
                    .Item("Last Qty") = bRate.LastQty
                    .Item("Time") = ""
                    .Item("Total Qty") = bRate.TotalQty
                    .Item("WAvgRt") = bRate.AvgRate
                    .Item("Open") = bRate.Open
                    .Item("High") = bRate.High
                    .Item("Low") = bRate.Low
                    .Item("Bid Rate") = bRate.BidRate
                    .Item("Bid Qty") = bRate.BidQty
                    .Item("Offer Rate") = bRate.OffRate
                    .Item("Offer Qty") = bRate.OffQty
                    .Item("Total Bid Qty") = bRate.TotalBidQty
                    .Item("Total Off Qty") = bRate.TotalOffQty
                    .Item("%Premium") = 0
                    If (bRate.Close > 0) Then
                        Dim dLastrate As Double = bRate.LastRate - bRate.Close
                        .Item("%Chg") = dLastrate / bRate.Close * 100
                    Else
                        .Item("%Chg") = 0.0
                    End If

                    .Item("Value") = 0.0
                    .Item("Price Quatation Unit") = Trim(drScrips(CInt(AddScrips(i)))("Units"))

                End With
            Next
            ' Rates are requested for every master row found, including the appended ones.
            MarketWatch.RequestForRate(drScrips, True)
            ' The first data row is selected, and its scrip detail is shown only if its Exch cell
            ' is not blank, so a placeholder in row 1 shows no detail.
            If MarketWatch.Grid.Rows.Count > 1 Then
                MarketWatch.Grid.Rows(1).Selected = True
                If Not Convert.ToString(MarketWatch.Grid.Rows(1).Item("Exch")).Trim = "" Then MarketWatch.ShowScripDetail(True)
            End If
            ' The title counts every data row, including empty placeholder rows.
            MarketWatch.Text = "Market Watch :: " & sWindowName & " :: [" & MarketWatch.Grid.Rows.Count - 1 & " Scrips]"
        Catch ex As Exception
            Client.ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
#End Region

''' <summary>
''' Holds one order's unique id and the times it was confirmed at three stages; times never set keep
''' DateTime's default value.
''' </summary>
Public Class OrderTimeLog


    Private _UniqueOrderID As String
    Private _SendTo5PConfirmationTime, _RMSConfirmationTime, _ExchConfirmationTime As DateTime

    ''' <summary>
    ''' UniqueOrderOD is the public name for _UniqueOrderID and is spelled as it stands.
    ''' </summary>
    Public Property UniqueOrderOD() As String
        Get
            Return Me._UniqueOrderID
        End Get
        Set(ByVal value As String)
            Me._UniqueOrderID = value
        End Set
    End Property

    Public Property SendTo5PConfirmationTime() As DateTime
        Get
            Return Me._SendTo5PConfirmationTime
        End Get
        Set(ByVal value As DateTime)
            Me._SendTo5PConfirmationTime = value
        End Set
    End Property

    Public Property RMSConfirmationTime() As DateTime
        Get
            Return Me._RMSConfirmationTime
        End Get
        Set(ByVal value As DateTime)
            Me._RMSConfirmationTime = value
        End Set
    End Property

    Public Property ExchConfirmationTime() As DateTime
        Get
            Return Me._ExchConfirmationTime
        End Get
        Set(ByVal value As DateTime)
            Me._ExchConfirmationTime = value
        End Set
    End Property

End Class
